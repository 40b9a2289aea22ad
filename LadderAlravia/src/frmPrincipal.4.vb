' Manages the subroutine tabs of a ladder editor and drives compilation. Each TabPage named "tab"
' plus a routine name holds one Ladder control named "lad" plus that name. Projeto.Rotinas stores
' each control name under the key "key" plus that name, in tab order, and ListaSubrotinas turns it
' into the Subrotinas table of names and indices. Toolbar clicks add blocks to the Ladder
' currently held in Grid. Compilar validates, generates IL per tab, frames it and returns an empty
' collection on any failure, which tsbCompilar_Click checks before showing memory use.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Math
Imports CLP.modVariaveis
Imports CLP
Imports CLP.modEstrutura
Imports CLP.modEnum
Imports Ladder
Imports IL


Partial Public Class frmPrincipal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Renames the routine selected in TreeView1 once ValidaNomeSub returns an empty message. A
    ''' "-1" result means the input was abandoned, so it ends without a message. The matching Ladder
    ''' is found by comparing control names case-insensitively.
    ''' </summary>
    Private Sub RenomeiaSub(ByVal Nome As String)
        Dim Msg As Object = ValidaNomeSub(Nome)
        If Msg = "" Then
            For Each C As TabPage In tabPrograma.TabPages
                For Each L As Ladder.Ladder In C.Controls
                    If UCase(L.Name) = UCase("lad" & TreeView1.SelectedNode.Text) Then
                        ' Pos is one-based to match VB Collection indexing, so the third tab gives
                        ' Pos 3.
                        Dim Pos As Integer = tabPrograma.TabPages.IndexOf(C) + 1
                        ' The old entry must go first because its key comes from the old control
                        ' name, and a Collection rejects duplicate keys.
                        Projeto.Rotinas.Remove("key" & L.Name)
                        L.Name = "lad" & Nome
                        C.Name = "tab" & Nome
                        C.Text = Nome
                        TreeView1.SelectedNode.Text = Nome
                        ' The renamed routine is inserted back at its tab position, so it keeps
                        ' its index when ListaSubrotinas rebuilds the table.
                        If Pos <= Projeto.Rotinas.Count Then
                            Projeto.Rotinas.Add(L.Name, "key" & L.Name, Pos)
                        Else
                            ' When the renamed tab is the last one, the Remove above leaves Pos
                            ' past the end: with three routines, renaming the third leaves Count 2
                            ' and Pos 3. The item is then appended, because Before must name an
                            ' existing index.
                            Projeto.Rotinas.Add(L.Name, "key" & L.Name)
                        End If
                        ' Rebuilds the name/index table before it is handed to CriaVarRotinas, so
                        ' routine variables see the new name. Exit For leaves only the inner loop.
                        ListaSubrotinas() : CriaVarRotinas(Subrotinas)
                        Exit For
                    End If
                Next
            Next
        ElseIf Msg = "-1" Then
            Exit Sub
        Else
            MsgBox("" & Msg & "", MsgBoxStyle.Information, "Aviso")
        End If
    End Sub

    ''' <summary>
    ''' Returns "" for an acceptable name, returns "-1" unchanged, and otherwise returns a warning.
    ''' The checks inside the loops run once per Ladder, and the last message assigned wins. With no
    ''' tabs, only the empty-name check applies.
    ''' </summary>
    Private Function ValidaNomeSub(ByVal Nome As String) As String

        Dim Msg As String = ""

        If Nome = "-1" Then
            Return Nome
        End If

        If Nome = "" Then
            Msg = "Você deve digitar o nome da subrotina."
        End If

        For Each C As TabPage In tabPrograma.TabPages
            For Each L As Ladder.Ladder In C.Controls
                'VALIDA NOME SUB
                If UCase(L.Name) = UCase("lad" & Nome) Or
                UCase(Nome) = UCase("Main") Then
                    ' Both comparisons ignore case, so "MAIN" or "main" is rejected just like an
                    ' existing routine's name.
                    Msg = "Já existe uma subrotina com este nome."
                ElseIf Not modForm.IsLetterOrDigit_(Nome) Then
                    ' Calls modForm.IsLetterOrDigit_, not the private function of the same name in
                    ' this class.
                    Msg = "O nome da subrotina não pode conter os caracteres: \/*;.*+-"
                End If
            Next
        Next

        Return Msg

    End Function

    'VALIDA CARACTERES DO NOME
    Private Function IsLetterOrDigit_(ByVal Nome As String) As Boolean

        ' Stops at the first character that Char.IsLetterOrDigit rejects, so "Sub_1" fails at the
        ' underscore. An empty string passes because the loop never runs.
        Dim i As Integer
        Dim Valida As Boolean = True

        For i = 0 To Nome.Length - 1
            If Not Char.IsLetterOrDigit(Nome(i)) Then
                Valida = False
                Exit For
            End If
        Next

        Return Valida

    End Function

    ''' <summary>
    ''' Creates the Main tab and its Ladder and makes that Ladder the active Grid. The
    ''' ForcarVariavel handler is wired before the control is shown. Inicializar must run before
    ''' Selecionar and before Grid copies the copy mode from cmbCopiar. Main is registered in
    ''' Projeto.Rotinas last, so it takes the next position.
    ''' </summary>
    Private Sub CriaMain()
        Dim novaguia As New TabPage
        Dim newLadder As New Ladder.Ladder
        AddHandler newLadder.ForcarVariavel, AddressOf ForcarVar

        novaguia.Name = "tabMain"
        novaguia.Text = "Main"

        newLadder.Name = "ladMain"
        novaguia.Controls.Add(newLadder)
        tabPrograma.TabPages.Add(novaguia)

        newLadder.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        newLadder.Dock = DockStyle.Fill
        newLadder.Inicializar()
        newLadder.Selecionar()
        Grid = newLadder
        Grid.Modo_Copia_ = cmbCopiar.SelectedIndex

        Projeto.Rotinas.Add(newLadder.Name, "key" & newLadder.Name)

    End Sub

    Private Sub tsbADD_Click(sender As Object, e As EventArgs) Handles tsbADD.Click
        ' Each toolbar handler in this group inserts a block-class symbol of its own type into the
        ' Ladder held in Grid. Grid must be set; FormClosing sets it to Nothing.
        Grid.Novo_Simbolo(enuTipo_de_simbolo.ADD, enuClasse_do_simbolo.Bloco)
    End Sub

    Private Sub tsbSUB_Click(sender As Object, e As EventArgs) Handles tsbSUB.Click
        Grid.Novo_Simbolo(enuTipo_de_simbolo.SUBB, enuClasse_do_simbolo.Bloco)
    End Sub

    Private Sub tsbMUL_Click(sender As Object, e As EventArgs) Handles tsbMUL.Click
        Grid.Novo_Simbolo(enuTipo_de_simbolo.MUL, enuClasse_do_simbolo.Bloco)
    End Sub

    Private Sub tsbDIV_Click(sender As Object, e As EventArgs) Handles tsbDIV.Click
        Grid.Novo_Simbolo(enuTipo_de_simbolo.DIV, enuClasse_do_simbolo.Bloco)
    End Sub

    Private Sub tsbCTU_Click(sender As Object, e As EventArgs) Handles tsbCTU.Click
        Grid.Novo_Simbolo(enuTipo_de_simbolo.CTU, enuClasse_do_simbolo.Bloco)
    End Sub

    Private Sub tsbCTD_Click(sender As Object, e As EventArgs) Handles tsbCTD.Click
        Grid.Novo_Simbolo(enuTipo_de_simbolo.CTD, enuClasse_do_simbolo.Bloco)
    End Sub

    Private Sub tsbTON_Click(sender As Object, e As EventArgs) Handles tsbTON.Click
        Grid.Novo_Simbolo(enuTipo_de_simbolo.TON, enuClasse_do_simbolo.Bloco)
    End Sub

    Private Sub tsbTOF_Click(sender As Object, e As EventArgs) Handles tsbTOF.Click
        Grid.Novo_Simbolo(enuTipo_de_simbolo.TOF, enuClasse_do_simbolo.Bloco)
    End Sub

    Private Sub tsbMove_Click(sender As Object, e As EventArgs) Handles tsbMove.Click
        Grid.Novo_Simbolo(enuTipo_de_simbolo.MOVE, enuClasse_do_simbolo.Bloco)
    End Sub

    Private Sub tsbReadSD_Click(sender As Object, e As EventArgs) Handles tsbReadSD.Click
        Grid.Novo_Simbolo(enuTipo_de_simbolo.RSD, enuClasse_do_simbolo.Bloco)
    End Sub

    Private Sub tsbWriteSD_Click(sender As Object, e As EventArgs) Handles tsbWriteSD.Click
        Grid.Novo_Simbolo(enuTipo_de_simbolo.WSD, enuClasse_do_simbolo.Bloco)
    End Sub

    Private Sub tsbRS_Click(sender As Object, e As EventArgs) Handles tsbRS.Click
        Grid.Novo_Simbolo(enuTipo_de_simbolo.RS, enuClasse_do_simbolo.Bloco)
    End Sub

    Private Sub tsbEQ_Click(sender As Object, e As EventArgs) Handles tsbEQ.Click
        Grid.Novo_Simbolo(enuTipo_de_simbolo.EQ, enuClasse_do_simbolo.Bloco)
    End Sub

    Private Sub tsbGT_Click(sender As Object, e As EventArgs) Handles tsbGT.Click
        Grid.Novo_Simbolo(enuTipo_de_simbolo.GT, enuClasse_do_simbolo.Bloco)
    End Sub

    Private Sub tsbLT_Click(sender As Object, e As EventArgs) Handles tsbLT.Click
        Grid.Novo_Simbolo(enuTipo_de_simbolo.LT, enuClasse_do_simbolo.Bloco)
    End Sub

    Private Sub tsbPID_Click_1(sender As Object, e As EventArgs) Handles tsbPID.Click
        Grid.Novo_Simbolo(enuTipo_de_simbolo.PID, enuClasse_do_simbolo.Bloco)
    End Sub

    Private Sub tsbIHM_Click_1(sender As Object, e As EventArgs) Handles tsbIHM.Click
        Grid.Novo_Simbolo(enuTipo_de_simbolo.IHM, enuClasse_do_simbolo.Bloco)
    End Sub

    Private Sub tsbRede_Click_1(sender As Object, e As EventArgs) Handles tsbRede.Click
        Grid.Novo_Simbolo(enuTipo_de_simbolo.Rede, enuClasse_do_simbolo.Bloco)
    End Sub

    Private Sub tsbCall_Click(sender As Object, e As EventArgs) Handles tsbCall.Click
        Grid.Novo_Simbolo(enuTipo_de_simbolo.CAL, enuClasse_do_simbolo.Bloco)
    End Sub

    Private Sub tsbEnd_Click(sender As Object, e As EventArgs)
        Grid.Novo_Simbolo(enuTipo_de_simbolo.ENDD, enuClasse_do_simbolo.Bloco)
    End Sub

    Private Sub ToolStripButton2_Click(sender As Object, e As EventArgs) Handles tsbCopiar.Click
        ' Copy and paste act on the active Ladder only.
        Grid.Ctrl_C()
    End Sub

    Private Sub tsbColar_Click(sender As Object, e As EventArgs) Handles tsbColar.Click
        Grid.Ctrl_V()
    End Sub

    Private Sub tsbConverter_AvailableChanged(sender As Object, e As EventArgs) Handles tsbConverter.AvailableChanged

    End Sub

    ''' <summary>
    ''' On success, Compilar returns item 1 as the IL text and item 2 as a collection of frames,
    ''' each holding byte values. IndexCount sums the values across all frames: frames of 4 and 6
    ''' values give 10. That total and Config.CPU go to the memory status window.
    ''' </summary>
    Private Sub tsbCompilar_Click(sender As Object, e As EventArgs) Handles tsbConverter.Click
        Dim Collection As Collection = Compilar()
        If Collection.Count > 0 Then

            Dim ILs_Str As String = CStr(Collection(1))
            Dim ILs As Collection = CType(Collection(2), Collection)

            Dim ILs_Byte As Byte = Nothing
            Dim Texto_ILs_Byte As String = Nothing
            Dim IndexCount As Integer

            For Each Colle_ As Collection In ILs
                For Each li As Object In Colle_
                    ' CByte raises an overflow for any value outside 0 to 255.
                    ILs_Byte = CByte(li)
                    Texto_ILs_Byte += (ILs_Byte.ToString & vbCrLf)
                Next
                IndexCount += Colle_.Count
            Next


            Dim stsMem As New frmStatusMem
            stsMem.ExibirStatusMemoria(Config.CPU, IndexCount)
        Else
            MsgBox("O programa contém erros que estão listados abaixo.", MsgBoxStyle.Information, "Erro")
        End If

    End Sub

    ''' <summary>
    ''' The status window is shown and DoEvents lets it paint before the work blocks the UI.
    ''' dtgDebug is cleared so that AdicionaErros lists only this run's errors.
    ''' </summary>
    Private Function Compilar() As Collection

        Dim ExistemErros As Boolean
        Dim ILs_Finais As New Collection

        Dim frmStatus As New frmCompilando
        frmStatus.TopMost = True
        frmStatus.Show()
        Application.DoEvents() : 'Exibir status de compilação
        dtgDebug.Rows.Clear()

        Dim Resultado As New Collection
        Dim Subrotinas_ILs As Collection
        Dim Sub_ILs As Collection
        Dim Erros As String
        Dim Texto_ILs As String = Nothing

        Dim ValidaConexao As Boolean = False
        Dim ValidaVar As Boolean = False

        ' Both validations run before IL generation, and their results are only checked at the
        ' end, so every problem is reported in one pass.
        ValidaConexao = ValidaConexoes()
        ValidaVar = ValidaVariaveis()
        Subrotinas_ILs = Gerar_ILs() : 'Main é a primeira subrotina e as demais seguem em ordem crescente
        ' Refreshes Subrotinas from Projeto.Rotinas so that IL_To_Texto and Frame_IL resolve
        ' routine names against current indices.
        Call ListaSubrotinas()

        Dim Lista_Variaveis As Array = modForm.VarList(Variaveis)

        For Each IL As Collection In Subrotinas_ILs

            ' Each entry from Gerar_ILs holds the routine's instructions at IL(1) and its errors
            ' at IL(2). Errors from every routine are collected rather than stopping at the first.
            Erros = IL_To_Texto(CType(IL(1), Collection), Lista_Variaveis, Subrotinas)
            Sub_ILs = Frame_IL(CType(IL(1), Collection), Lista_Variaveis, Subrotinas)

            If Me.AdicionaErros(CType(IL(2), Collection)) Then
                ExistemErros = True
            End If

            Texto_ILs += Erros

            For Each Sub_IL As Collection In Sub_ILs
                ILs_Finais.Add(Sub_IL)
            Next

        Next

        Resultado.Add(Texto_ILs) : 'DANDO CONTIUIDADE NO ADD (COLEÇÃO COM APENAS UM ÍNDICE, POSICIONAL 1)
        Resultado.Add(ILs_Finais)

        ' Addressing runs even when errors were found. The result is cleared afterwards, so the
        ' caller sees Count 0.
        EderecaRotinas(ILs_Finais)

        If ValidaConexao = False Or ValidaVar = False Or ExistemErros = True Then
            Resultado.Clear()
        End If

        frmStatus.Close()
        Return Resultado

    End Function

    ''' <summary>
    ''' Yes saves first and cancels the close if saving fails; Cancel keeps the form open; No closes
    ''' without saving. After that, every Ladder is finalized.
    ''' </summary>
    Private Sub frmPrincipal_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        Dim Msg As Microsoft.VisualBasic.MsgBoxResult
        Msg = MsgBox("Salvar o projeto?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel, "Sion")

        If Msg = MsgBoxResult.Yes Then
            If Not SalvarProjeto(False) Then
                e.Cancel = True
                Exit Sub
            End If
        ElseIf Msg = MsgBoxResult.Cancel Then
            e.Cancel = True
            Exit Sub
        End If

        Grid = Nothing : 'ELIMINA O EVENTO DO FORM
        For Each C As TabPage In tabPrograma.TabPages
            For Each CtrlGrid As Ladder.Ladder In C.Controls
                CtrlGrid.Finalizar()
            Next
        Next

    End Sub

    ''' <summary>
    ''' Produces one Ladder_IL result per Ladder, in tab order. The routine name is the tab name
    ''' after its "tab" prefix, so "tabMain" gives "Main".
    ''' </summary>
    Private Function Gerar_ILs() As Collection

        Dim Resultado As New Collection
        Dim Subrotinas As Collection

        For Each C As TabPage In tabPrograma.TabPages
            For Each L As Ladder.Ladder In C.Controls
                Subrotinas = Ladder_IL(C.Name.Substring(3), L.Simbolos, L.Grupos)
                Resultado.Add(Subrotinas)
            Next
        Next

        Return Resultado

    End Function

    ''' <summary>
    ''' Redimensions Subrotinas to two rows by one column per routine. Row 0 holds the name without
    ''' its "lad" prefix, and row 1 holds the zero-based index as text. For example, items "ladMain"
    ''' and "ladAlarme" give ("Main","0") and ("Alarme","1").
    ''' </summary>
    Private Sub ListaSubrotinas()

        ReDim Subrotinas(1, Projeto.Rotinas.Count - 1)
        Dim Index As Short, Key As String

        For Each Key In Projeto.Rotinas

            Subrotinas(0, Index) = Key.Substring(3) : 'Nome da subrotina
            Subrotinas(1, Index) = CStr(Index) : 'Índice da Ladder
            Index += CType(1, Short)

        Next

    End Sub

End Class
