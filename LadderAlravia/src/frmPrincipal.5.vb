Imports System.Net.NetworkInformation
Imports LadderAlravia.Def


Partial Public Class frmPrincipal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the module object of each expansion slot of Config.CPU_Selecionada from that slot's
    ''' Barramento_NN kind. The family check reads Config.CPU, while the slot kinds and module
    ''' references belong to Config.CPU_Selecionada. Every slot this method handles gets a newly
    ''' constructed object even when its kind has not changed, and this method copies no settings
    ''' from the object the slot held before.
    ''' </summary>
    Private Sub AtualizaModulosBarramento()
        ' These two families have sixteen slots, 00 through 15, and they accept every module kind
        ' listed below. Each block reads only its own Barramento_NN and writes only its own
        ' moduloNN, so the order of the blocks does not affect the result.
        If Config.CPU = CLP.modEnum.enuTipoCPU.Trinium_CPU1A Or Config.CPU = CLP.modEnum.enuTipoCPU.Trinium_CPU1B Then
            ' Slot 0. The same case list is repeated for slots 1 to 15. When a kind is added or
            ' its class changes, edit every block alike, or the slot whose block was missed falls
            ' through to Case Else and is left empty.
            Select Case Config.CPU_Selecionada.Barramento_00
                ' An empty slot and an unlisted kind both end as Nothing, so any code that reads a
                ' modulo slot has to handle Nothing.
                Case CLP.modEnum.enuTipoDeModulo.Nenhum
                    ' Nenhum has its own Case even though Case Else below also stores Nothing, so
                    ' removing this Case would leave the result unchanged. Keeping it apart
                    ' separates the expected empty value from values that merely fall through, and
                    ' a breakpoint placed here stops only for slots marked empty.
                    Config.CPU_Selecionada.modulo0 = Nothing
                ' Select Case evaluates Barramento_00 once, runs only the first Case whose value
                ' matches, and then skips to End Select. The order of the Cases therefore does not
                ' change the result as long as no enum value appears in two Cases; if one did,
                ' only the earlier Case would ever run.
                Case CLP.modEnum.enuTipoDeModulo.HIBRIDO_1
                    ' Each Case is its own scope in Visual Basic, so declaring mod0 again in every
                    ' Case is legal. The name stays mod0 in all sixteen blocks even where the
                    ' object goes to another slot.
                    Dim mod0 As New CLP.clsHibrido1
                    ' This assignment replaces whatever reference modulo0 held before, of any
                    ' kind. For example, a slot changed from ED01 to HIBRIDO_1 loses its old
                    ' module object here and ends with the hybrid one.
                    Config.CPU_Selecionada.modulo0 = mod0
                Case CLP.modEnum.enuTipoDeModulo.HIBRIDO_2
                    ' HIBRIDO_2 pairs with clsHibrido2, so the digit after the underscore in the
                    ' enum name is the digit that ends the class name. HIBRIDO_1 and HIBRIDO_2 are
                    ' the only kinds in this table written with an underscore.
                    Dim mod0 As New CLP.clsHibrido2
                    Config.CPU_Selecionada.modulo0 = mod0
                ' The enum names and class names use different letters. modulo_DI maps to
                ' clsModuloED, modulo_DQ to clsModuloSD, modulo_DIA to clsModuloESA, modulo_AI to
                ' clsModuloEA and modulo_AQ to clsModuloSA, and each keeps its 1 or 2 suffix. Keep
                ' these pairs intact in every block.
                Case CLP.modEnum.enuTipoDeModulo.ED01
                    ' From here on the enum names carry a two-digit suffix while the class names
                    ' carry one digit, so ED01 builds clsModuloED1 and ED02 builds clsModuloED2.
                    ' For example, a Barramento_00 of ED02 skips this Case and stores a new
                    ' clsModuloED2 in modulo0 through the next one.
                    Dim mod0 As New CLP.clsModuloED1
                    ' The object is fully constructed before it is assigned, so if a constructor
                    ' throws, the assignment is never reached and modulo0 keeps the reference it
                    ' had before this call.
                    Config.CPU_Selecionada.modulo0 = mod0
                Case CLP.modEnum.enuTipoDeModulo.ED02
                    Dim mod0 As New CLP.clsModuloED2
                    Config.CPU_Selecionada.modulo0 = mod0
                Case CLP.modEnum.enuTipoDeModulo.SD01
                    ' SD01 and SD02 follow the same pairing and build clsModuloSD1 and
                    ' clsModuloSD2. The only difference between the ED and SD Cases is the two
                    ' letters, in both the enum name and the class name.
                    Dim mod0 As New CLP.clsModuloSD1
                    Config.CPU_Selecionada.modulo0 = mod0
                Case CLP.modEnum.enuTipoDeModulo.SD02
                    Dim mod0 As New CLP.clsModuloSD2
                    Config.CPU_Selecionada.modulo0 = mod0
                Case CLP.modEnum.enuTipoDeModulo.ESA01
                    ' ESA01 and ESA02 differ from EA01 and EA02 below by a single letter, in both
                    ' the enum and the class. Every one of these classes is already assigned to
                    ' the same modulo0 property, so an edit that swaps clsModuloESA1 for
                    ' clsModuloEA1 still compiles and only changes which class the slot receives.
                    Dim mod0 As New CLP.clsModuloESA1
                    Config.CPU_Selecionada.modulo0 = mod0
                Case CLP.modEnum.enuTipoDeModulo.ESA02
                    Dim mod0 As New CLP.clsModuloESA2
                    Config.CPU_Selecionada.modulo0 = mod0
                Case CLP.modEnum.enuTipoDeModulo.EA01
                    ' EA01 builds clsModuloEA1 and EA02 builds clsModuloEA2. They follow the same
                    ' two-digit to one-digit pairing as the ED, SD and ESA Cases above.
                    Dim mod0 As New CLP.clsModuloEA1
                    Config.CPU_Selecionada.modulo0 = mod0
                Case CLP.modEnum.enuTipoDeModulo.EA02
                    Dim mod0 As New CLP.clsModuloEA2
                    Config.CPU_Selecionada.modulo0 = mod0
                Case CLP.modEnum.enuTipoDeModulo.SA01
                    ' SA01 and SA02 build clsModuloSA1 and clsModuloSA2. They are the last pair
                    ' whose class names start with clsModulo; the hybrid and ICO classes use
                    ' shorter prefixes.
                    Dim mod0 As New CLP.clsModuloSA1
                    Config.CPU_Selecionada.modulo0 = mod0
                Case CLP.modEnum.enuTipoDeModulo.SA02
                    Dim mod0 As New CLP.clsModuloSA2
                    Config.CPU_Selecionada.modulo0 = mod0
                Case CLP.modEnum.enuTipoDeModulo.ICO01
                    ' ICO01 builds clsICO1 and stores that object itself. A slot set to ICO01
                    ' therefore holds a clsICO1, while a slot set to ICO02 holds whatever
                    ' InterfaceEth_ returns, so code that tests a slot's type cannot treat the two
                    ' ICO kinds alike.
                    Dim mod0 As New CLP.clsICO1
                    Config.CPU_Selecionada.modulo0 = mod0
                Case CLP.modEnum.enuTipoDeModulo.ICO02
                    ' A clsICO2 is constructed on every call that finds ICO02 in this slot, even
                    ' though only its InterfaceEth_ member is kept. Whatever its constructor does
                    ' therefore runs each time this method runs, and the local goes out of scope
                    ' at the end of the Case.
                    Dim mod0 As New CLP.clsICO2
                    ' Unlike every other kind, ICO2 puts the InterfaceEth_ member of the new
                    ' clsICO2 into the slot, not the clsICO2 object itself. Code that reads a slot
                    ' configured as ICO2 therefore gets what InterfaceEth_ holds, and this method
                    ' stores the clsICO2 nowhere. All sixteen blocks follow this same rule for
                    ' ICO2.
                    Config.CPU_Selecionada.modulo0 = mod0.InterfaceEth_
                ' Any value of enuTipoDeModulo without its own Case above clears the slot rather
                ' than keeping the object it held before.
                Case Else

                    ' Fourteen of the fifteen Cases above build an object and Nenhum clears the
                    ' slot, so this line is reached only by a value none of them lists. An enum
                    ' variable can also hold a number with no named member, and such a value lands
                    ' here as well.
                    Config.CPU_Selecionada.modulo0 = Nothing
            End Select


            ' Slot 1 uses the same table as slot 0, including the ICO2 rule.
            Select Case Config.CPU_Selecionada.Barramento_01
                ' Slot 1 reads Barramento_01 and writes modulo1. The kind property pads its index
                ' to two digits while the module property does not, so each block pairs
                ' Barramento_0N with moduloN for N below 10, and Barramento_1N with modulo1N from
                ' 10 up.
                Case CLP.modEnum.enuTipoDeModulo.Nenhum
                    Config.CPU_Selecionada.modulo1 = Nothing
                Case CLP.modEnum.enuTipoDeModulo.HIBRIDO_1
                    Dim mod0 As New CLP.clsHibrido1
                    Config.CPU_Selecionada.modulo1 = mod0
                Case CLP.modEnum.enuTipoDeModulo.HIBRIDO_2
                    Dim mod0 As New CLP.clsHibrido2
                    Config.CPU_Selecionada.modulo1 = mod0
                Case CLP.modEnum.enuTipoDeModulo.ED01
                    Dim mod0 As New CLP.clsModuloED1
                    Config.CPU_Selecionada.modulo1 = mod0
                Case CLP.modEnum.enuTipoDeModulo.ED02
                    Dim mod0 As New CLP.clsModuloED2
                    Config.CPU_Selecionada.modulo1 = mod0
                Case CLP.modEnum.enuTipoDeModulo.SD01
                    Dim mod0 As New CLP.clsModuloSD1
                    Config.CPU_Selecionada.modulo1 = mod0
                Case CLP.modEnum.enuTipoDeModulo.SD02
                    Dim mod0 As New CLP.clsModuloSD2
                    Config.CPU_Selecionada.modulo1 = mod0
                Case CLP.modEnum.enuTipoDeModulo.ESA01
                    Dim mod0 As New CLP.clsModuloESA1
                    Config.CPU_Selecionada.modulo1 = mod0
                Case CLP.modEnum.enuTipoDeModulo.ESA02
                    Dim mod0 As New CLP.clsModuloESA2
                    Config.CPU_Selecionada.modulo1 = mod0
                Case CLP.modEnum.enuTipoDeModulo.EA01
                    Dim mod0 As New CLP.clsModuloEA1
                    Config.CPU_Selecionada.modulo1 = mod0
                Case CLP.modEnum.enuTipoDeModulo.EA02
                    Dim mod0 As New CLP.clsModuloEA2
                    Config.CPU_Selecionada.modulo1 = mod0
                Case CLP.modEnum.enuTipoDeModulo.SA01
                    Dim mod0 As New CLP.clsModuloSA1
                    Config.CPU_Selecionada.modulo1 = mod0
                Case CLP.modEnum.enuTipoDeModulo.SA02
                    Dim mod0 As New CLP.clsModuloSA2
                    Config.CPU_Selecionada.modulo1 = mod0
                Case CLP.modEnum.enuTipoDeModulo.ICO01
                    Dim mod0 As New CLP.clsICO1
                    Config.CPU_Selecionada.modulo1 = mod0
                Case CLP.modEnum.enuTipoDeModulo.ICO02
                    Dim mod0 As New CLP.clsICO2
                    Config.CPU_Selecionada.modulo1 = mod0.InterfaceEth_

                ' If Barramento_01 holds a value with no Case above, modulo1 becomes Nothing here,
                ' even when modulo0 has just been given a module, because each block decides its
                ' own slot alone.
                Case Else
                    Config.CPU_Selecionada.modulo1 = Nothing
            End Select


            ' Slot 2 reads Barramento_02 and writes modulo2. When a block is edited, the Select
            ' expression and every assignment inside it must carry the same slot number. A block
            ' that read Barramento_02 but wrote modulo3 would still compile and would fill slot 3
            ' with slot 2's kind.
            Select Case Config.CPU_Selecionada.Barramento_02
                Case CLP.modEnum.enuTipoDeModulo.Nenhum
                    Config.CPU_Selecionada.modulo2 = Nothing
                Case CLP.modEnum.enuTipoDeModulo.HIBRIDO_1
                    Dim mod0 As New CLP.clsHibrido1
                    Config.CPU_Selecionada.modulo2 = mod0
                Case CLP.modEnum.enuTipoDeModulo.HIBRIDO_2
                    Dim mod0 As New CLP.clsHibrido2
                    Config.CPU_Selecionada.modulo2 = mod0
                Case CLP.modEnum.enuTipoDeModulo.ED01
                    Dim mod0 As New CLP.clsModuloED1
                    Config.CPU_Selecionada.modulo2 = mod0
                Case CLP.modEnum.enuTipoDeModulo.ED02
                    Dim mod0 As New CLP.clsModuloED2
                    Config.CPU_Selecionada.modulo2 = mod0
                Case CLP.modEnum.enuTipoDeModulo.SD01
                    Dim mod0 As New CLP.clsModuloSD1
                    Config.CPU_Selecionada.modulo2 = mod0
                Case CLP.modEnum.enuTipoDeModulo.SD02
                    Dim mod0 As New CLP.clsModuloSD2
                    Config.CPU_Selecionada.modulo2 = mod0
                Case CLP.modEnum.enuTipoDeModulo.ESA01
                    Dim mod0 As New CLP.clsModuloESA1
                    Config.CPU_Selecionada.modulo2 = mod0
                Case CLP.modEnum.enuTipoDeModulo.ESA02
                    Dim mod0 As New CLP.clsModuloESA2
                    Config.CPU_Selecionada.modulo2 = mod0
                Case CLP.modEnum.enuTipoDeModulo.EA01
                    Dim mod0 As New CLP.clsModuloEA1
                    Config.CPU_Selecionada.modulo2 = mod0
                Case CLP.modEnum.enuTipoDeModulo.EA02
                    Dim mod0 As New CLP.clsModuloEA2
                    Config.CPU_Selecionada.modulo2 = mod0
                Case CLP.modEnum.enuTipoDeModulo.SA01
                    Dim mod0 As New CLP.clsModuloSA1
                    Config.CPU_Selecionada.modulo2 = mod0
                Case CLP.modEnum.enuTipoDeModulo.SA02
                    Dim mod0 As New CLP.clsModuloSA2
                    Config.CPU_Selecionada.modulo2 = mod0
                Case CLP.modEnum.enuTipoDeModulo.ICO01
                    Dim mod0 As New CLP.clsICO1
                    Config.CPU_Selecionada.modulo2 = mod0
                Case CLP.modEnum.enuTipoDeModulo.ICO02
                    Dim mod0 As New CLP.clsICO2
                    ' For example, with Barramento_02 equal to ICO02, modulo2 ends up holding the
                    ' InterfaceEth_ value of a newly built clsICO2, whereas with ICO01 it would
                    ' hold a new clsICO1.
                    Config.CPU_Selecionada.modulo2 = mod0.InterfaceEth_

                Case Else
                    Config.CPU_Selecionada.modulo2 = Nothing
            End Select


            ' Slot 3. For example, if Barramento_03 is EA02, this block stores a new clsModuloEA2
            ' in modulo3 and touches no other slot. modulo0 to modulo2 and modulo4 to modulo15 are
            ' set only by their own blocks.
            Select Case Config.CPU_Selecionada.Barramento_03
                Case CLP.modEnum.enuTipoDeModulo.Nenhum
                    Config.CPU_Selecionada.modulo3 = Nothing
                Case CLP.modEnum.enuTipoDeModulo.HIBRIDO_1
                    Dim mod0 As New CLP.clsHibrido1
                    Config.CPU_Selecionada.modulo3 = mod0
                Case CLP.modEnum.enuTipoDeModulo.HIBRIDO_2
                    Dim mod0 As New CLP.clsHibrido2
                    Config.CPU_Selecionada.modulo3 = mod0
                Case CLP.modEnum.enuTipoDeModulo.ED01
                    Dim mod0 As New CLP.clsModuloED1
                    Config.CPU_Selecionada.modulo3 = mod0
                Case CLP.modEnum.enuTipoDeModulo.ED02
                    Dim mod0 As New CLP.clsModuloED2
                    Config.CPU_Selecionada.modulo3 = mod0
                Case CLP.modEnum.enuTipoDeModulo.SD01
                    Dim mod0 As New CLP.clsModuloSD1
                    Config.CPU_Selecionada.modulo3 = mod0
                Case CLP.modEnum.enuTipoDeModulo.SD02
                    Dim mod0 As New CLP.clsModuloSD2
                    Config.CPU_Selecionada.modulo3 = mod0
                Case CLP.modEnum.enuTipoDeModulo.ESA01
                    Dim mod0 As New CLP.clsModuloESA1
                    Config.CPU_Selecionada.modulo3 = mod0
                Case CLP.modEnum.enuTipoDeModulo.ESA02
                    Dim mod0 As New CLP.clsModuloESA2
                    Config.CPU_Selecionada.modulo3 = mod0
                Case CLP.modEnum.enuTipoDeModulo.EA01
                    Dim mod0 As New CLP.clsModuloEA1
                    Config.CPU_Selecionada.modulo3 = mod0
                Case CLP.modEnum.enuTipoDeModulo.EA02
                    Dim mod0 As New CLP.clsModuloEA2
                    Config.CPU_Selecionada.modulo3 = mod0
                Case CLP.modEnum.enuTipoDeModulo.SA01
                    Dim mod0 As New CLP.clsModuloSA1
                    Config.CPU_Selecionada.modulo3 = mod0
                Case CLP.modEnum.enuTipoDeModulo.SA02
                    Dim mod0 As New CLP.clsModuloSA2
                    Config.CPU_Selecionada.modulo3 = mod0
                Case CLP.modEnum.enuTipoDeModulo.ICO01
                    Dim mod0 As New CLP.clsICO1
                    Config.CPU_Selecionada.modulo3 = mod0
                Case CLP.modEnum.enuTipoDeModulo.ICO02
                    Dim mod0 As New CLP.clsICO2
                    Config.CPU_Selecionada.modulo3 = mod0.InterfaceEth_

                Case Else
                    Config.CPU_Selecionada.modulo3 = Nothing
            End Select


            ' Slot 4. Each of the sixteen blocks lists the same fifteen Cases, so this branch
            ' holds 240 Cases in all. Adding one module kind means adding sixteen Case pairs here,
            ' one in each block.
            Select Case Config.CPU_Selecionada.Barramento_04
                Case CLP.modEnum.enuTipoDeModulo.Nenhum
                    Config.CPU_Selecionada.modulo4 = Nothing
                Case CLP.modEnum.enuTipoDeModulo.HIBRIDO_1
                    Dim mod0 As New CLP.clsHibrido1
                    Config.CPU_Selecionada.modulo4 = mod0
                Case CLP.modEnum.enuTipoDeModulo.HIBRIDO_2
                    Dim mod0 As New CLP.clsHibrido2
                    Config.CPU_Selecionada.modulo4 = mod0
                Case CLP.modEnum.enuTipoDeModulo.ED01
                    Dim mod0 As New CLP.clsModuloED1
                    Config.CPU_Selecionada.modulo4 = mod0
                Case CLP.modEnum.enuTipoDeModulo.ED02
                    Dim mod0 As New CLP.clsModuloED2
                    Config.CPU_Selecionada.modulo4 = mod0
                Case CLP.modEnum.enuTipoDeModulo.SD01
                    Dim mod0 As New CLP.clsModuloSD1
                    Config.CPU_Selecionada.modulo4 = mod0
                Case CLP.modEnum.enuTipoDeModulo.SD02
                    Dim mod0 As New CLP.clsModuloSD2
                    Config.CPU_Selecionada.modulo4 = mod0
                Case CLP.modEnum.enuTipoDeModulo.ESA01
                    Dim mod0 As New CLP.clsModuloESA1
                    Config.CPU_Selecionada.modulo4 = mod0
                Case CLP.modEnum.enuTipoDeModulo.ESA02
                    Dim mod0 As New CLP.clsModuloESA2
                    Config.CPU_Selecionada.modulo4 = mod0
                Case CLP.modEnum.enuTipoDeModulo.EA01
                    Dim mod0 As New CLP.clsModuloEA1
                    Config.CPU_Selecionada.modulo4 = mod0
                Case CLP.modEnum.enuTipoDeModulo.EA02
                    Dim mod0 As New CLP.clsModuloEA2
                    Config.CPU_Selecionada.modulo4 = mod0
                Case CLP.modEnum.enuTipoDeModulo.SA01
                    Dim mod0 As New CLP.clsModuloSA1
                    Config.CPU_Selecionada.modulo4 = mod0
                Case CLP.modEnum.enuTipoDeModulo.SA02
                    Dim mod0 As New CLP.clsModuloSA2
                    Config.CPU_Selecionada.modulo4 = mod0
                Case CLP.modEnum.enuTipoDeModulo.ICO01
                    Dim mod0 As New CLP.clsICO1
                    Config.CPU_Selecionada.modulo4 = mod0
                Case CLP.modEnum.enuTipoDeModulo.ICO02
                    Dim mod0 As New CLP.clsICO2
                    Config.CPU_Selecionada.modulo4 = mod0.InterfaceEth_

                Case Else
                    Config.CPU_Selecionada.modulo4 = Nothing
            End Select


            ' Slot 5. For example, a Barramento_05 of SA02 matches the SA02 Case near the end of
            ' this block and stores a new clsModuloSA2 in modulo5.
            Select Case Config.CPU_Selecionada.Barramento_05
                Case CLP.modEnum.enuTipoDeModulo.Nenhum
                    Config.CPU_Selecionada.modulo5 = Nothing
                Case CLP.modEnum.enuTipoDeModulo.HIBRIDO_1
                    Dim mod0 As New CLP.clsHibrido1
                    Config.CPU_Selecionada.modulo5 = mod0
                Case CLP.modEnum.enuTipoDeModulo.HIBRIDO_2
                    Dim mod0 As New CLP.clsHibrido2
                    Config.CPU_Selecionada.modulo5 = mod0
                Case CLP.modEnum.enuTipoDeModulo.ED01
                    Dim mod0 As New CLP.clsModuloED1
                    Config.CPU_Selecionada.modulo5 = mod0
                Case CLP.modEnum.enuTipoDeModulo.ED02
                    Dim mod0 As New CLP.clsModuloED2
                    Config.CPU_Selecionada.modulo5 = mod0
                Case CLP.modEnum.enuTipoDeModulo.SD01
                    Dim mod0 As New CLP.clsModuloSD1
                    Config.CPU_Selecionada.modulo5 = mod0
                Case CLP.modEnum.enuTipoDeModulo.SD02
                    Dim mod0 As New CLP.clsModuloSD2
                    Config.CPU_Selecionada.modulo5 = mod0
                Case CLP.modEnum.enuTipoDeModulo.ESA01
                    Dim mod0 As New CLP.clsModuloESA1
                    Config.CPU_Selecionada.modulo5 = mod0
                Case CLP.modEnum.enuTipoDeModulo.ESA02
                    Dim mod0 As New CLP.clsModuloESA2
                    Config.CPU_Selecionada.modulo5 = mod0
                Case CLP.modEnum.enuTipoDeModulo.EA01
                    Dim mod0 As New CLP.clsModuloEA1
                    Config.CPU_Selecionada.modulo5 = mod0
                Case CLP.modEnum.enuTipoDeModulo.EA02
                    Dim mod0 As New CLP.clsModuloEA2
                    Config.CPU_Selecionada.modulo5 = mod0
                Case CLP.modEnum.enuTipoDeModulo.SA01
                    Dim mod0 As New CLP.clsModuloSA1
                    Config.CPU_Selecionada.modulo5 = mod0
                Case CLP.modEnum.enuTipoDeModulo.SA02
                    Dim mod0 As New CLP.clsModuloSA2
                    Config.CPU_Selecionada.modulo5 = mod0
                Case CLP.modEnum.enuTipoDeModulo.ICO01
                    Dim mod0 As New CLP.clsICO1
                    Config.CPU_Selecionada.modulo5 = mod0
                Case CLP.modEnum.enuTipoDeModulo.ICO02
                    Dim mod0 As New CLP.clsICO2
                    Config.CPU_Selecionada.modulo5 = mod0.InterfaceEth_

                Case Else
                    Config.CPU_Selecionada.modulo5 = Nothing
            End Select


            ' Slot 6 reads Barramento_06 and writes modulo6. Nothing in this block reads any other
            ' Barramento property, so a wrong kind in slot 6 affects only modulo6.
            Select Case Config.CPU_Selecionada.Barramento_06
                Case CLP.modEnum.enuTipoDeModulo.Nenhum
                    Config.CPU_Selecionada.modulo6 = Nothing
                Case CLP.modEnum.enuTipoDeModulo.HIBRIDO_1
                    Dim mod0 As New CLP.clsHibrido1
                    Config.CPU_Selecionada.modulo6 = mod0
                Case CLP.modEnum.enuTipoDeModulo.HIBRIDO_2
                    Dim mod0 As New CLP.clsHibrido2
                    Config.CPU_Selecionada.modulo6 = mod0
                Case CLP.modEnum.enuTipoDeModulo.ED01
                    Dim mod0 As New CLP.clsModuloED1
                    Config.CPU_Selecionada.modulo6 = mod0
                Case CLP.modEnum.enuTipoDeModulo.ED02
                    Dim mod0 As New CLP.clsModuloED2
                    Config.CPU_Selecionada.modulo6 = mod0
                Case CLP.modEnum.enuTipoDeModulo.SD01
                    Dim mod0 As New CLP.clsModuloSD1
                    Config.CPU_Selecionada.modulo6 = mod0
                Case CLP.modEnum.enuTipoDeModulo.SD02
                    Dim mod0 As New CLP.clsModuloSD2
                    Config.CPU_Selecionada.modulo6 = mod0
                Case CLP.modEnum.enuTipoDeModulo.ESA01
                    Dim mod0 As New CLP.clsModuloESA1
                    Config.CPU_Selecionada.modulo6 = mod0
                Case CLP.modEnum.enuTipoDeModulo.ESA02
                    Dim mod0 As New CLP.clsModuloESA2
                    Config.CPU_Selecionada.modulo6 = mod0
                Case CLP.modEnum.enuTipoDeModulo.EA01
                    Dim mod0 As New CLP.clsModuloEA1
                    Config.CPU_Selecionada.modulo6 = mod0
                Case CLP.modEnum.enuTipoDeModulo.EA02
                    Dim mod0 As New CLP.clsModuloEA2
                    Config.CPU_Selecionada.modulo6 = mod0
                Case CLP.modEnum.enuTipoDeModulo.SA01
                    Dim mod0 As New CLP.clsModuloSA1
                    Config.CPU_Selecionada.modulo6 = mod0
                Case CLP.modEnum.enuTipoDeModulo.SA02
                    Dim mod0 As New CLP.clsModuloSA2
                    Config.CPU_Selecionada.modulo6 = mod0
                Case CLP.modEnum.enuTipoDeModulo.ICO01
                    Dim mod0 As New CLP.clsICO1
                    Config.CPU_Selecionada.modulo6 = mod0
                Case CLP.modEnum.enuTipoDeModulo.ICO02
                    Dim mod0 As New CLP.clsICO2
                    Config.CPU_Selecionada.modulo6 = mod0.InterfaceEth_

                Case Else
                    Config.CPU_Selecionada.modulo6 = Nothing
            End Select


            ' Slot 7 reads Barramento_07 and writes modulo7. For example, HIBRIDO_1 here stores a
            ' new clsHibrido1 in modulo7, the same class a hybrid in slot 0 would receive, but a
            ' separate object.
            Select Case Config.CPU_Selecionada.Barramento_07
                Case CLP.modEnum.enuTipoDeModulo.Nenhum
                    Config.CPU_Selecionada.modulo7 = Nothing
                Case CLP.modEnum.enuTipoDeModulo.HIBRIDO_1
                    Dim mod0 As New CLP.clsHibrido1
                    Config.CPU_Selecionada.modulo7 = mod0
                Case CLP.modEnum.enuTipoDeModulo.HIBRIDO_2
                    Dim mod0 As New CLP.clsHibrido2
                    Config.CPU_Selecionada.modulo7 = mod0
                Case CLP.modEnum.enuTipoDeModulo.ED01
                    Dim mod0 As New CLP.clsModuloED1
                    Config.CPU_Selecionada.modulo7 = mod0
                Case CLP.modEnum.enuTipoDeModulo.ED02
                    Dim mod0 As New CLP.clsModuloED2
                    Config.CPU_Selecionada.modulo7 = mod0
                Case CLP.modEnum.enuTipoDeModulo.SD01
                    Dim mod0 As New CLP.clsModuloSD1
                    Config.CPU_Selecionada.modulo7 = mod0
                Case CLP.modEnum.enuTipoDeModulo.SD02
                    Dim mod0 As New CLP.clsModuloSD2
                    Config.CPU_Selecionada.modulo7 = mod0
                Case CLP.modEnum.enuTipoDeModulo.ESA01
                    Dim mod0 As New CLP.clsModuloESA1
                    Config.CPU_Selecionada.modulo7 = mod0
                Case CLP.modEnum.enuTipoDeModulo.ESA02
                    Dim mod0 As New CLP.clsModuloESA2
                    Config.CPU_Selecionada.modulo7 = mod0
                Case CLP.modEnum.enuTipoDeModulo.EA01
                    Dim mod0 As New CLP.clsModuloEA1
                    Config.CPU_Selecionada.modulo7 = mod0
                Case CLP.modEnum.enuTipoDeModulo.EA02
                    Dim mod0 As New CLP.clsModuloEA2
                    Config.CPU_Selecionada.modulo7 = mod0
                Case CLP.modEnum.enuTipoDeModulo.SA01
                    Dim mod0 As New CLP.clsModuloSA1
                    Config.CPU_Selecionada.modulo7 = mod0
                Case CLP.modEnum.enuTipoDeModulo.SA02
                    Dim mod0 As New CLP.clsModuloSA2
                    Config.CPU_Selecionada.modulo7 = mod0
                Case CLP.modEnum.enuTipoDeModulo.ICO01
                    Dim mod0 As New CLP.clsICO1
                    Config.CPU_Selecionada.modulo7 = mod0
                Case CLP.modEnum.enuTipoDeModulo.ICO02
                    Dim mod0 As New CLP.clsICO2
                    Config.CPU_Selecionada.modulo7 = mod0.InterfaceEth_
                Case Else
                    Config.CPU_Selecionada.modulo7 = Nothing
            End Select


            ' Slot 8 reads Barramento_08 and writes modulo8. If a constructor in this block
            ' throws, the method stops here with modulo0 to modulo7 already rebuilt and modulo8 to
            ' modulo15 still holding what they held before the call.
            Select Case Config.CPU_Selecionada.Barramento_08
                Case CLP.modEnum.enuTipoDeModulo.Nenhum
                    Config.CPU_Selecionada.modulo8 = Nothing
                Case CLP.modEnum.enuTipoDeModulo.HIBRIDO_1
                    Dim mod0 As New CLP.clsHibrido1
                    Config.CPU_Selecionada.modulo8 = mod0
                Case CLP.modEnum.enuTipoDeModulo.HIBRIDO_2
                    Dim mod0 As New CLP.clsHibrido2
                    Config.CPU_Selecionada.modulo8 = mod0
                Case CLP.modEnum.enuTipoDeModulo.ED01
                    Dim mod0 As New CLP.clsModuloED1
                    Config.CPU_Selecionada.modulo8 = mod0
                Case CLP.modEnum.enuTipoDeModulo.ED02
                    Dim mod0 As New CLP.clsModuloED2
                    Config.CPU_Selecionada.modulo8 = mod0
                Case CLP.modEnum.enuTipoDeModulo.SD01
                    Dim mod0 As New CLP.clsModuloSD1
                    Config.CPU_Selecionada.modulo8 = mod0
                Case CLP.modEnum.enuTipoDeModulo.SD02
                    Dim mod0 As New CLP.clsModuloSD2
                    Config.CPU_Selecionada.modulo8 = mod0
                Case CLP.modEnum.enuTipoDeModulo.ESA01
                    Dim mod0 As New CLP.clsModuloESA1
                    Config.CPU_Selecionada.modulo8 = mod0
                Case CLP.modEnum.enuTipoDeModulo.ESA02
                    Dim mod0 As New CLP.clsModuloESA2
                    Config.CPU_Selecionada.modulo8 = mod0
                Case CLP.modEnum.enuTipoDeModulo.EA01
                    Dim mod0 As New CLP.clsModuloEA1
                    Config.CPU_Selecionada.modulo8 = mod0
                Case CLP.modEnum.enuTipoDeModulo.EA02
                    Dim mod0 As New CLP.clsModuloEA2
                    Config.CPU_Selecionada.modulo8 = mod0
                Case CLP.modEnum.enuTipoDeModulo.SA01
                    Dim mod0 As New CLP.clsModuloSA1
                    Config.CPU_Selecionada.modulo8 = mod0
                Case CLP.modEnum.enuTipoDeModulo.SA02
                    Dim mod0 As New CLP.clsModuloSA2
                    Config.CPU_Selecionada.modulo8 = mod0
                Case CLP.modEnum.enuTipoDeModulo.ICO01
                    Dim mod0 As New CLP.clsICO1
                    Config.CPU_Selecionada.modulo8 = mod0
                Case CLP.modEnum.enuTipoDeModulo.ICO02
                    Dim mod0 As New CLP.clsICO2
                    Config.CPU_Selecionada.modulo8 = mod0.InterfaceEth_
                Case Else
                    Config.CPU_Selecionada.modulo8 = Nothing
            End Select


            ' Slot 9 reads Barramento_09 and writes modulo9. It is the last slot whose kind
            ' property carries a leading zero; from slot 10 on, both names show the same two
            ' digits, as in Barramento_10 and modulo10.
            Select Case Config.CPU_Selecionada.Barramento_09
                Case CLP.modEnum.enuTipoDeModulo.Nenhum
                    Config.CPU_Selecionada.modulo9 = Nothing
                Case CLP.modEnum.enuTipoDeModulo.HIBRIDO_1
                    Dim mod0 As New CLP.clsHibrido1
                    Config.CPU_Selecionada.modulo9 = mod0
                Case CLP.modEnum.enuTipoDeModulo.HIBRIDO_2
                    Dim mod0 As New CLP.clsHibrido2
                    Config.CPU_Selecionada.modulo9 = mod0
                Case CLP.modEnum.enuTipoDeModulo.ED01
                    Dim mod0 As New CLP.clsModuloED1
                    Config.CPU_Selecionada.modulo9 = mod0
                Case CLP.modEnum.enuTipoDeModulo.ED02
                    Dim mod0 As New CLP.clsModuloED2
                    Config.CPU_Selecionada.modulo9 = mod0
                Case CLP.modEnum.enuTipoDeModulo.SD01
                    Dim mod0 As New CLP.clsModuloSD1
                    Config.CPU_Selecionada.modulo9 = mod0
                Case CLP.modEnum.enuTipoDeModulo.SD02
                    Dim mod0 As New CLP.clsModuloSD2
                    Config.CPU_Selecionada.modulo9 = mod0
                Case CLP.modEnum.enuTipoDeModulo.ESA01
                    Dim mod0 As New CLP.clsModuloESA1
                    Config.CPU_Selecionada.modulo9 = mod0
                Case CLP.modEnum.enuTipoDeModulo.ESA02
                    Dim mod0 As New CLP.clsModuloESA2
                    Config.CPU_Selecionada.modulo9 = mod0
                Case CLP.modEnum.enuTipoDeModulo.EA01
                    Dim mod0 As New CLP.clsModuloEA1
                    Config.CPU_Selecionada.modulo9 = mod0
                Case CLP.modEnum.enuTipoDeModulo.EA02
                    Dim mod0 As New CLP.clsModuloEA2
                    Config.CPU_Selecionada.modulo9 = mod0
                Case CLP.modEnum.enuTipoDeModulo.SA01
                    Dim mod0 As New CLP.clsModuloSA1
                    Config.CPU_Selecionada.modulo9 = mod0
                Case CLP.modEnum.enuTipoDeModulo.SA02
                    Dim mod0 As New CLP.clsModuloSA2
                    Config.CPU_Selecionada.modulo9 = mod0
                Case CLP.modEnum.enuTipoDeModulo.ICO01
                    Dim mod0 As New CLP.clsICO1
                    Config.CPU_Selecionada.modulo9 = mod0
                Case CLP.modEnum.enuTipoDeModulo.ICO02
                    Dim mod0 As New CLP.clsICO2
                    Config.CPU_Selecionada.modulo9 = mod0.InterfaceEth_
                Case Else
                    Config.CPU_Selecionada.modulo9 = Nothing
            End Select


            ' Slot 10 reads Barramento_10 and writes modulo10. For example, ESA01 here stores a
            ' new clsModuloESA1 in modulo10.
            Select Case Config.CPU_Selecionada.Barramento_10
                Case CLP.modEnum.enuTipoDeModulo.Nenhum
                    Config.CPU_Selecionada.modulo10 = Nothing
                Case CLP.modEnum.enuTipoDeModulo.HIBRIDO_1
                    Dim mod0 As New CLP.clsHibrido1
                    Config.CPU_Selecionada.modulo10 = mod0
                Case CLP.modEnum.enuTipoDeModulo.HIBRIDO_2
                    Dim mod0 As New CLP.clsHibrido2
                    Config.CPU_Selecionada.modulo10 = mod0
                Case CLP.modEnum.enuTipoDeModulo.ED01
                    Dim mod0 As New CLP.clsModuloED1
                    Config.CPU_Selecionada.modulo10 = mod0
                Case CLP.modEnum.enuTipoDeModulo.ED02
                    Dim mod0 As New CLP.clsModuloED2
                    Config.CPU_Selecionada.modulo10 = mod0
                Case CLP.modEnum.enuTipoDeModulo.SD01
                    Dim mod0 As New CLP.clsModuloSD1
                    Config.CPU_Selecionada.modulo10 = mod0
                Case CLP.modEnum.enuTipoDeModulo.SD02
                    Dim mod0 As New CLP.clsModuloSD2
                    Config.CPU_Selecionada.modulo10 = mod0
                Case CLP.modEnum.enuTipoDeModulo.ESA01
                    Dim mod0 As New CLP.clsModuloESA1
                    Config.CPU_Selecionada.modulo10 = mod0
                Case CLP.modEnum.enuTipoDeModulo.ESA02
                    Dim mod0 As New CLP.clsModuloESA2
                    Config.CPU_Selecionada.modulo10 = mod0
                Case CLP.modEnum.enuTipoDeModulo.EA01
                    Dim mod0 As New CLP.clsModuloEA1
                    Config.CPU_Selecionada.modulo10 = mod0
                Case CLP.modEnum.enuTipoDeModulo.EA02
                    Dim mod0 As New CLP.clsModuloEA2
                    Config.CPU_Selecionada.modulo10 = mod0
                Case CLP.modEnum.enuTipoDeModulo.SA01
                    Dim mod0 As New CLP.clsModuloSA1
                    Config.CPU_Selecionada.modulo10 = mod0
                Case CLP.modEnum.enuTipoDeModulo.SA02
                    Dim mod0 As New CLP.clsModuloSA2
                    Config.CPU_Selecionada.modulo10 = mod0
                Case CLP.modEnum.enuTipoDeModulo.ICO01
                    Dim mod0 As New CLP.clsICO1
                    Config.CPU_Selecionada.modulo10 = mod0
                Case CLP.modEnum.enuTipoDeModulo.ICO02
                    Dim mod0 As New CLP.clsICO2
                    Config.CPU_Selecionada.modulo10 = mod0.InterfaceEth_
                Case Else
                    Config.CPU_Selecionada.modulo10 = Nothing
            End Select


            ' Slot 11 reads Barramento_11 and writes modulo11. For example, ED01 here stores a new
            ' clsModuloED1; the same kind in slot 0 produces a different object of the same class.
            Select Case Config.CPU_Selecionada.Barramento_11
                Case CLP.modEnum.enuTipoDeModulo.Nenhum
                    Config.CPU_Selecionada.modulo11 = Nothing
                Case CLP.modEnum.enuTipoDeModulo.HIBRIDO_1
                    Dim mod0 As New CLP.clsHibrido1
                    Config.CPU_Selecionada.modulo11 = mod0
                Case CLP.modEnum.enuTipoDeModulo.HIBRIDO_2
                    Dim mod0 As New CLP.clsHibrido2
                    Config.CPU_Selecionada.modulo11 = mod0
                Case CLP.modEnum.enuTipoDeModulo.ED01
                    Dim mod0 As New CLP.clsModuloED1
                    Config.CPU_Selecionada.modulo11 = mod0
                Case CLP.modEnum.enuTipoDeModulo.ED02
                    Dim mod0 As New CLP.clsModuloED2
                    Config.CPU_Selecionada.modulo11 = mod0
                Case CLP.modEnum.enuTipoDeModulo.SD01
                    Dim mod0 As New CLP.clsModuloSD1
                    Config.CPU_Selecionada.modulo11 = mod0
                Case CLP.modEnum.enuTipoDeModulo.SD02
                    Dim mod0 As New CLP.clsModuloSD2
                    Config.CPU_Selecionada.modulo11 = mod0
                Case CLP.modEnum.enuTipoDeModulo.ESA01
                    Dim mod0 As New CLP.clsModuloESA1
                    Config.CPU_Selecionada.modulo11 = mod0
                Case CLP.modEnum.enuTipoDeModulo.ESA02
                    Dim mod0 As New CLP.clsModuloESA2
                    Config.CPU_Selecionada.modulo11 = mod0
                Case CLP.modEnum.enuTipoDeModulo.EA01
                    Dim mod0 As New CLP.clsModuloEA1
                    Config.CPU_Selecionada.modulo11 = mod0
                Case CLP.modEnum.enuTipoDeModulo.EA02
                    Dim mod0 As New CLP.clsModuloEA2
                    Config.CPU_Selecionada.modulo11 = mod0
                Case CLP.modEnum.enuTipoDeModulo.SA01
                    Dim mod0 As New CLP.clsModuloSA1
                    Config.CPU_Selecionada.modulo11 = mod0
                Case CLP.modEnum.enuTipoDeModulo.SA02
                    Dim mod0 As New CLP.clsModuloSA2
                    Config.CPU_Selecionada.modulo11 = mod0
                Case CLP.modEnum.enuTipoDeModulo.ICO01
                    Dim mod0 As New CLP.clsICO1
                    Config.CPU_Selecionada.modulo11 = mod0
                Case CLP.modEnum.enuTipoDeModulo.ICO02
                    Dim mod0 As New CLP.clsICO2
                    Config.CPU_Selecionada.modulo11 = mod0.InterfaceEth_
                Case Else
                    Config.CPU_Selecionada.modulo11 = Nothing
            End Select


            ' Slot 12 reads Barramento_12 and writes modulo12. For ICO01 it stores a new clsICO1
            ' in modulo12, while ICO02 puts the InterfaceEth_ value of a new clsICO2 there.
            Select Case Config.CPU_Selecionada.Barramento_12
                Case CLP.modEnum.enuTipoDeModulo.Nenhum
                    Config.CPU_Selecionada.modulo12 = Nothing
                Case CLP.modEnum.enuTipoDeModulo.HIBRIDO_1
                    Dim mod0 As New CLP.clsHibrido1
                    Config.CPU_Selecionada.modulo12 = mod0
                Case CLP.modEnum.enuTipoDeModulo.HIBRIDO_2
                    Dim mod0 As New CLP.clsHibrido2
                    Config.CPU_Selecionada.modulo12 = mod0
                Case CLP.modEnum.enuTipoDeModulo.ED01
                    Dim mod0 As New CLP.clsModuloED1
                    Config.CPU_Selecionada.modulo12 = mod0
                Case CLP.modEnum.enuTipoDeModulo.ED02
                    Dim mod0 As New CLP.clsModuloED2
                    Config.CPU_Selecionada.modulo12 = mod0
                Case CLP.modEnum.enuTipoDeModulo.SD01
                    Dim mod0 As New CLP.clsModuloSD1
                    Config.CPU_Selecionada.modulo12 = mod0
                Case CLP.modEnum.enuTipoDeModulo.SD02
                    Dim mod0 As New CLP.clsModuloSD2
                    Config.CPU_Selecionada.modulo12 = mod0
                Case CLP.modEnum.enuTipoDeModulo.ESA01
                    Dim mod0 As New CLP.clsModuloESA1
                    Config.CPU_Selecionada.modulo12 = mod0
                Case CLP.modEnum.enuTipoDeModulo.ESA02
                    Dim mod0 As New CLP.clsModuloESA2
                    Config.CPU_Selecionada.modulo12 = mod0
                Case CLP.modEnum.enuTipoDeModulo.EA01
                    Dim mod0 As New CLP.clsModuloEA1
                    Config.CPU_Selecionada.modulo12 = mod0
                Case CLP.modEnum.enuTipoDeModulo.EA02
                    Dim mod0 As New CLP.clsModuloEA2
                    Config.CPU_Selecionada.modulo12 = mod0
                Case CLP.modEnum.enuTipoDeModulo.SA01
                    Dim mod0 As New CLP.clsModuloSA1
                    Config.CPU_Selecionada.modulo12 = mod0
                Case CLP.modEnum.enuTipoDeModulo.SA02
                    Dim mod0 As New CLP.clsModuloSA2
                    Config.CPU_Selecionada.modulo12 = mod0
                Case CLP.modEnum.enuTipoDeModulo.ICO01
                    Dim mod0 As New CLP.clsICO1
                    Config.CPU_Selecionada.modulo12 = mod0
                Case CLP.modEnum.enuTipoDeModulo.ICO02
                    Dim mod0 As New CLP.clsICO2
                    Config.CPU_Selecionada.modulo12 = mod0.InterfaceEth_
                Case Else
                    Config.CPU_Selecionada.modulo12 = Nothing
            End Select


            ' Slot 13 reads Barramento_13 and writes modulo13. For example, SD02 here stores a new
            ' clsModuloSD2 in modulo13.
            Select Case Config.CPU_Selecionada.Barramento_13
                Case CLP.modEnum.enuTipoDeModulo.Nenhum
                    Config.CPU_Selecionada.modulo13 = Nothing
                Case CLP.modEnum.enuTipoDeModulo.HIBRIDO_1
                    Dim mod0 As New CLP.clsHibrido1
                    Config.CPU_Selecionada.modulo13 = mod0
                Case CLP.modEnum.enuTipoDeModulo.HIBRIDO_2
                    Dim mod0 As New CLP.clsHibrido2
                    Config.CPU_Selecionada.modulo13 = mod0
                Case CLP.modEnum.enuTipoDeModulo.ED01
                    Dim mod0 As New CLP.clsModuloED1
                    Config.CPU_Selecionada.modulo13 = mod0
                Case CLP.modEnum.enuTipoDeModulo.ED02
                    Dim mod0 As New CLP.clsModuloED2
                    Config.CPU_Selecionada.modulo13 = mod0
                Case CLP.modEnum.enuTipoDeModulo.SD01
                    Dim mod0 As New CLP.clsModuloSD1
                    Config.CPU_Selecionada.modulo13 = mod0
                Case CLP.modEnum.enuTipoDeModulo.SD02
                    Dim mod0 As New CLP.clsModuloSD2
                    Config.CPU_Selecionada.modulo13 = mod0
                Case CLP.modEnum.enuTipoDeModulo.ESA01
                    Dim mod0 As New CLP.clsModuloESA1
                    Config.CPU_Selecionada.modulo13 = mod0
                Case CLP.modEnum.enuTipoDeModulo.ESA02
                    Dim mod0 As New CLP.clsModuloESA2
                    Config.CPU_Selecionada.modulo13 = mod0
                Case CLP.modEnum.enuTipoDeModulo.EA01
                    Dim mod0 As New CLP.clsModuloEA1
                    Config.CPU_Selecionada.modulo13 = mod0
                Case CLP.modEnum.enuTipoDeModulo.EA02
                    Dim mod0 As New CLP.clsModuloEA2
                    Config.CPU_Selecionada.modulo13 = mod0
                Case CLP.modEnum.enuTipoDeModulo.SA01
                    Dim mod0 As New CLP.clsModuloSA1
                    Config.CPU_Selecionada.modulo13 = mod0
                Case CLP.modEnum.enuTipoDeModulo.SA02
                    Dim mod0 As New CLP.clsModuloSA2
                    Config.CPU_Selecionada.modulo13 = mod0
                Case CLP.modEnum.enuTipoDeModulo.ICO01
                    Dim mod0 As New CLP.clsICO1
                    Config.CPU_Selecionada.modulo13 = mod0
                Case CLP.modEnum.enuTipoDeModulo.ICO02
                    Dim mod0 As New CLP.clsICO2
                    Config.CPU_Selecionada.modulo13 = mod0.InterfaceEth_
                Case Else
                    Config.CPU_Selecionada.modulo13 = Nothing
            End Select


            ' Slot 14 reads Barramento_14 and writes modulo14. For example, EA01 here stores a new
            ' clsModuloEA1. Only the slot 15 block follows in this branch.
            Select Case Config.CPU_Selecionada.Barramento_14
                Case CLP.modEnum.enuTipoDeModulo.Nenhum
                    Config.CPU_Selecionada.modulo14 = Nothing
                Case CLP.modEnum.enuTipoDeModulo.HIBRIDO_1
                    Dim mod0 As New CLP.clsHibrido1
                    Config.CPU_Selecionada.modulo14 = mod0
                Case CLP.modEnum.enuTipoDeModulo.HIBRIDO_2
                    Dim mod0 As New CLP.clsHibrido2
                    Config.CPU_Selecionada.modulo14 = mod0
                Case CLP.modEnum.enuTipoDeModulo.ED01
                    Dim mod0 As New CLP.clsModuloED1
                    Config.CPU_Selecionada.modulo14 = mod0
                Case CLP.modEnum.enuTipoDeModulo.ED02
                    Dim mod0 As New CLP.clsModuloED2
                    Config.CPU_Selecionada.modulo14 = mod0
                Case CLP.modEnum.enuTipoDeModulo.SD01
                    Dim mod0 As New CLP.clsModuloSD1
                    Config.CPU_Selecionada.modulo14 = mod0
                Case CLP.modEnum.enuTipoDeModulo.SD02
                    Dim mod0 As New CLP.clsModuloSD2
                    Config.CPU_Selecionada.modulo14 = mod0
                Case CLP.modEnum.enuTipoDeModulo.ESA01
                    Dim mod0 As New CLP.clsModuloESA1
                    Config.CPU_Selecionada.modulo14 = mod0
                Case CLP.modEnum.enuTipoDeModulo.ESA02
                    Dim mod0 As New CLP.clsModuloESA2
                    Config.CPU_Selecionada.modulo14 = mod0
                Case CLP.modEnum.enuTipoDeModulo.EA01
                    Dim mod0 As New CLP.clsModuloEA1
                    Config.CPU_Selecionada.modulo14 = mod0
                Case CLP.modEnum.enuTipoDeModulo.EA02
                    Dim mod0 As New CLP.clsModuloEA2
                    Config.CPU_Selecionada.modulo14 = mod0
                Case CLP.modEnum.enuTipoDeModulo.SA01
                    Dim mod0 As New CLP.clsModuloSA1
                    Config.CPU_Selecionada.modulo14 = mod0
                Case CLP.modEnum.enuTipoDeModulo.SA02
                    Dim mod0 As New CLP.clsModuloSA2
                    Config.CPU_Selecionada.modulo14 = mod0
                Case CLP.modEnum.enuTipoDeModulo.ICO01
                    Dim mod0 As New CLP.clsICO1
                    Config.CPU_Selecionada.modulo14 = mod0
                Case CLP.modEnum.enuTipoDeModulo.ICO02
                    Dim mod0 As New CLP.clsICO2
                    Config.CPU_Selecionada.modulo14 = mod0.InterfaceEth_
                Case Else
                    Config.CPU_Selecionada.modulo14 = Nothing
            End Select


            ' Slot 15 is the highest slot this branch assigns.
            Select Case Config.CPU_Selecionada.Barramento_15
                ' A Barramento_15 of Nenhum clears modulo15 here. After this block the method
                ' leaves the If and returns, with all sixteen slots of the selected CPU rebuilt.
                Case CLP.modEnum.enuTipoDeModulo.Nenhum
                    Config.CPU_Selecionada.modulo15 = Nothing
                Case CLP.modEnum.enuTipoDeModulo.HIBRIDO_1
                    Dim mod0 As New CLP.clsHibrido1
                    Config.CPU_Selecionada.modulo15 = mod0
                Case CLP.modEnum.enuTipoDeModulo.HIBRIDO_2
                    Dim mod0 As New CLP.clsHibrido2
                    Config.CPU_Selecionada.modulo15 = mod0
                Case CLP.modEnum.enuTipoDeModulo.ED01
                    Dim mod0 As New CLP.clsModuloED1
                    Config.CPU_Selecionada.modulo15 = mod0
                Case CLP.modEnum.enuTipoDeModulo.ED02
                    Dim mod0 As New CLP.clsModuloED2
                    Config.CPU_Selecionada.modulo15 = mod0
                Case CLP.modEnum.enuTipoDeModulo.SD01
                    Dim mod0 As New CLP.clsModuloSD1
                    Config.CPU_Selecionada.modulo15 = mod0
                Case CLP.modEnum.enuTipoDeModulo.SD02
                    Dim mod0 As New CLP.clsModuloSD2
                    Config.CPU_Selecionada.modulo15 = mod0
                Case CLP.modEnum.enuTipoDeModulo.ESA01
                    Dim mod0 As New CLP.clsModuloESA1
                    Config.CPU_Selecionada.modulo15 = mod0
                Case CLP.modEnum.enuTipoDeModulo.ESA02
                    Dim mod0 As New CLP.clsModuloESA2
                    Config.CPU_Selecionada.modulo15 = mod0
                Case CLP.modEnum.enuTipoDeModulo.EA01
                    Dim mod0 As New CLP.clsModuloEA1
                    Config.CPU_Selecionada.modulo15 = mod0
                Case CLP.modEnum.enuTipoDeModulo.EA02
                    Dim mod0 As New CLP.clsModuloEA2
                    Config.CPU_Selecionada.modulo15 = mod0
                Case CLP.modEnum.enuTipoDeModulo.SA01
                    Dim mod0 As New CLP.clsModuloSA1
                    Config.CPU_Selecionada.modulo15 = mod0
                Case CLP.modEnum.enuTipoDeModulo.SA02
                    Dim mod0 As New CLP.clsModuloSA2
                    Config.CPU_Selecionada.modulo15 = mod0
                Case CLP.modEnum.enuTipoDeModulo.ICO01
                    Dim mod0 As New CLP.clsICO1
                    Config.CPU_Selecionada.modulo15 = mod0
                Case CLP.modEnum.enuTipoDeModulo.ICO02
                    Dim mod0 As New CLP.clsICO2
                    Config.CPU_Selecionada.modulo15 = mod0.InterfaceEth_
                Case Else
                    Config.CPU_Selecionada.modulo15 = Nothing
            End Select
        ElseIf Config.CPU = CLP.modEnum.enuTipoCPU.ConnFLEX Then
            ' This CP886 branch sets only slots 0 and 1, and it accepts only hybrid modules there.
            ' It never assigns modulo2 to modulo15, so when the family is CP886 those slots keep
            ' whatever this method or earlier code left in them.
            Select Case Config.CPU_Selecionada.Barramento_00
                ' Only a Config.CPU equal to ConnFLEX reaches this branch, because Trinium_CPU1A
                ' and Trinium_CPU1B were taken by the first test. Nenhum clears modulo0 exactly as
                ' it does in the sixteen-slot branch.
                Case CLP.modEnum.enuTipoDeModulo.Nenhum
                    Config.CPU_Selecionada.modulo0 = Nothing
                ' The hybrid kinds build the same clsHibrido1 and clsHibrido2 classes used in the
                ' sixteen-slot branch, so a hybrid module object has the same class whichever of
                ' these families is selected.
                Case CLP.modEnum.enuTipoDeModulo.HIBRIDO_1
                    Dim mod0 As New CLP.clsHibrido1
                    Config.CPU_Selecionada.modulo0 = mod0
                Case CLP.modEnum.enuTipoDeModulo.HIBRIDO_2
                    Dim mod0 As New CLP.clsHibrido2
                    Config.CPU_Selecionada.modulo0 = mod0

                ' On CP886 any kind other than hibrido1 or hibrido2 leaves the slot as Nothing,
                ' even if Barramento_00 names it. That includes the digital, analog and ICO kinds
                ' the sixteen-slot families accept.
                Case Else
                    ' For example, a Barramento_00 of SD01 yields a new clsModuloSD1 in modulo0
                    ' under Trinium_CPU1A or Trinium_CPU1B, but Nothing here. ICO02 also lands
                    ' here, so no clsICO2 is built for this family.
                    Config.CPU_Selecionada.modulo0 = Nothing
            End Select

            ' Slot 1 follows the same hybrid-only rule as slot 0.
            Select Case Config.CPU_Selecionada.Barramento_01
                ' On this family, slot 1 reads Barramento_01 and writes modulo1. As with slot 0,
                ' Nenhum and every non-hybrid kind give the same Nothing.
                Case CLP.modEnum.enuTipoDeModulo.Nenhum
                    Config.CPU_Selecionada.modulo1 = Nothing
                Case CLP.modEnum.enuTipoDeModulo.HIBRIDO_1
                    ' The variable is named mod1 here instead of mod0. The name has no effect,
                    ' because each Case is its own scope.
                    Dim mod1 As New CLP.clsHibrido1
                    Config.CPU_Selecionada.modulo1 = mod1
                Case CLP.modEnum.enuTipoDeModulo.HIBRIDO_2
                    Dim mod1 As New CLP.clsHibrido2
                    Config.CPU_Selecionada.modulo1 = mod1

                Case Else
                    ' This is the last assignment the ConnFLEX branch makes. For example, a
                    ' Barramento_02 of ED01 has no effect on modulo2 while this family is
                    ' selected.
                    Config.CPU_Selecionada.modulo1 = Nothing
            End Select

        ElseIf Config.CPU = CLP.modEnum.enuTipoCPU.Fentum_I Then


        ElseIf Config.CPU = CLP.modEnum.enuTipoCPU.Fentum_II Then

        ElseIf Config.CPU = CLP.modEnum.enuTipoCPU.Fentum_III Then


        End If

    End Sub

End Class
