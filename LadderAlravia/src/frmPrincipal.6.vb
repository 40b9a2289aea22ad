Imports LadderAlravia.SyntaxHighlighter
Imports LadderAlravia.modPrincipal
Imports System.CodeDom.Compiler
Imports System.Drawing.Printing
Imports System.Windows.Forms
Imports CLP.modEnum
Imports CLP.Config
Imports CLP.CLP


Partial Public Class frmPrincipal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the slot entries under the third root node of trvConfig from the sixteen slot
    ''' properties of CPU_Selecionada, Barramento0_ to Barramento15_. Each slot owns at most one
    ''' child node, whose key and Tag are "Barramento_" plus the slot number padded to two digits,
    ''' from "Barramento_00" to "Barramento_15". CPU_Selecionada is read with no check, so it must
    ''' be set before this runs. trvConfig must have at least three root nodes, or indexing Nodes(2)
    ''' throws. Children of that root with other keys are never touched here.
    ''' </summary>
    Private Sub AtualizaModulosTreeView()
        ' A slot whose value is Nothing is skipped entirely, so whatever node it had before stays
        ' in the tree unchanged. Only a non-Nothing value clears or rebuilds the slot's entry.
        If Not IsNothing(Config.CPU_Selecionada.Barramento0_) Then
            ' Each Case tests for one module type with an equality test. Any value with no
            ' matching Case falls to Case Else, which clears the slot. A new module type therefore
            ' shows nothing until it gets its own Case in every slot block that should show it.
            Select Case Config.CPU_Selecionada.Barramento0_
                ' An empty slot removes its node and adds nothing. ExpandAll is not called on this
                ' path, so the tree keeps its current expansion state.
                Case Is = enuTipoDeModulo.Nenhum
                    ' RemoveByKey does nothing when no child has this key, so clearing a slot that
                    ' was already empty is harmless.
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_00")
                ' Every module case removes before it adds. TreeNodeCollection.Add does not reject
                ' a repeated key, so adding without removing would leave one extra node for this
                ' slot on every refresh. Removing first also means a slot that changes module type
                ' ends up with only the new entry.
                Case Is = enuTipoDeModulo.HIBRIDO_1
                    ' RemoveByKey finds the child through its Name, which Add fills from the key
                    ' argument, and the match ignores letter case, so a child named
                    ' "barramento_00" would be removed as well. Only the first matching child is
                    ' taken out, and all of its own child nodes go with it. Anything other code
                    ' hangs beneath a slot node is therefore lost each time that slot is
                    ' refreshed.
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_00")
                    ' The key passed here is what RemoveByKey looks up on the next refresh, so the
                    ' key text must match the removal strings in this block exactly. The display
                    ' text is "Módulo " plus the module code plus " - " plus the key. For HibridoI
                    ' in slot 0 that gives "Módulo HIBRIDO1 - Barramento_00".
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_00", "Módulo HIBRIDO1 - Barramento_00")
                    ' Add appends at the end of the collection, so index Count - 1 is the node
                    ' just added. If there were 4 children after the removal, the new node is the
                    ' 5th and sits at index 4. The Tag is set to the same text as the key, so code
                    ' that reads the Tag gets the slot key, not the module type.
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_00"
                    ' ExpandAll opens every node in the whole tree, not just the slot root. It
                    ' runs once per fitted slot, so a full refresh can call it up to sixteen
                    ' times.
                    Me.trvConfig.ExpandAll()

                ' Select Case tries the Cases from the top and runs only the first one whose
                ' equality test holds; the later Cases are not evaluated. If two members of
                ' enuTipoDeModulo ever shared one underlying value, the Case written first would
                ' decide which text the slot shows. The order of the Cases matters as well as
                ' their values.
                Case Is = enuTipoDeModulo.HIBRIDO_2
                    ' The node is replaced even when slot 0 already showed HIBRIDO2 on the last
                    ' refresh. Because nothing is compared with the tree's current state, the
                    ' method keeps no memory of earlier passes: the tree is made to match the
                    ' current value whatever it showed before. The cost is that the node moves to
                    ' the end of the root's children each time.
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_00")
                    ' Slot 0 with HibridoII: key "Barramento_00", text "Módulo HIBRIDO2 -
                    ' Barramento_00", Tag "Barramento_00".
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_00", "Módulo HIBRIDO2 - Barramento_00")
                    ' This index depends on Add having appended. If trvConfig had its Sorted
                    ' property set, the new node would be placed by its text instead of at the
                    ' end. Count - 1 could then tag some other child, and the new node would keep
                    ' an empty Tag.
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_00"
                    ' ExpandAll walks every root of trvConfig, not only the one at index 2. Any
                    ' branch the user collapsed under the first root, the second root or any later
                    ' root is opened again each time a slot holding a module is refreshed.
                    Me.trvConfig.ExpandAll()

                ' The display codes pair with the enum members as follows. Entrada_I/II show
                ' ED01/ED02, Saida_I/II show SD01/SD02, EntradaSaidaRS485_I/II show ESA01/ESA02,
                ' EntradaAnalogica_I/II show EA01/EA02, SaidaAnalogica_I/II show SA01/SA02, and
                ' InterfaceContadorDeAlta_I/II show ICO01/ICO02.
                Case Is = enuTipoDeModulo.ED01
                    ' Worked order: say the root's children are Barramento_00 then Barramento_01,
                    ' and slot 0 now holds ED01. Removal leaves Barramento_01 alone, and Add then
                    ' gives Barramento_01, Barramento_00. The slot 1 block later removes and
                    ' re-adds its own node, which gives Barramento_00, Barramento_01 again. That
                    ' only happens if Barramento1_ is not Nothing; otherwise the slot 1 node stays
                    ' ahead of slot 0.
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_00")
                    ' No step in this method reads the display text back. Removal and tagging work
                    ' through the key and the index only, so the text can be reworded freely. The
                    ' key argument, however, must stay identical to the string given to
                    ' RemoveByKey just above.
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_00", "Módulo ED01 - Barramento_00")
                    ' The Tag holds a string, not the enuTipoDeModulo value. Code that reads the
                    ' Tag later learns which slot the node stands for, but must go back to
                    ' CPU_Selecionada to find the module type.
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_00"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.ED02
                    ' ED02 in slot 0 gives the text "Módulo ED02 - Barramento_00". That is 7
                    ' characters for "Módulo ", 4 for the code, 3 for " - " and 13 for the key, 27
                    ' in all. Every key is 13 characters long, because "Barramento_" is 11
                    ' characters and the padded slot number adds 2.
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_00")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_00", "Módulo ED02 - Barramento_00")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_00"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.SD01
                    ' Each module branch runs four steps in a fixed order: remove, add, tag,
                    ' expand. The tag step must follow the add. Before the add, the last child is
                    ' whatever node happened to end the collection, possibly another slot's node,
                    ' and that node would then receive this slot's Tag.
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_00")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_00", "Módulo SD01 - Barramento_00")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_00"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.SD02
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_00")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_00", "Módulo SD02 - Barramento_00")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_00"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.ESA01
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_00")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_00", "Módulo ESA01 - Barramento_00")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_00"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.ESA02
                    ' Nenhum, Case Else and every module branch all begin with the same
                    ' RemoveByKey. As long as no more than one Barramento_00 child existed before
                    ' the pass, a non-Nothing Barramento0_ therefore always ends with zero or one
                    ' such child: zero for Nenhum and unmatched values, one for a listed module.
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_00")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_00", "Módulo ESA02 - Barramento_00")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_00"
                    Me.trvConfig.ExpandAll()

                ' Here, as for the ED, SD, ESA, SA and ICO members, the code in the text is the
                ' enum member name unchanged. Only the HIBRIDO members differ: they lose their
                ' underscore, so HIBRIDO_1 shows as "HIBRIDO1" and HIBRIDO_2 as "HIBRIDO2".
                Case Is = enuTipoDeModulo.EA01
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_00")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_00", "Módulo EA01 - Barramento_00")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_00"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.EA02
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_00")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_00", "Módulo EA02 - Barramento_00")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_00"
                    Me.trvConfig.ExpandAll()

                ' RemoveByKey on Nodes(2).Nodes searches only the direct children of the third
                ' root. A node named Barramento_00 under another root, or deeper under a slot
                ' node, is never matched. The same key can therefore exist elsewhere in trvConfig
                ' without being removed here.
                Case Is = enuTipoDeModulo.SA01
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_00")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_00", "Módulo SA01 - Barramento_00")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_00"
                    Me.trvConfig.ExpandAll()

                ' Case Is = compares with the equality operator, so each Case matches one exact
                ' value; there is no range or bit test. A value built by combining two members
                ' would match none of the listed Cases and would end in Case Else.
                Case Is = enuTipoDeModulo.SA02
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_00")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_00", "Módulo SA02 - Barramento_00")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_00"
                    Me.trvConfig.ExpandAll()

                ' With ICO01 the text is "Módulo ICO01 - Barramento_00", 28 characters. That is
                ' one more than for a four-character code such as EA01 and the same as for ESA01,
                ' ESA02 and ICO02.
                Case Is = enuTipoDeModulo.ICO01
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_00")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_00", "Módulo ICO01 - Barramento_00")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_00"
                    Me.trvConfig.ExpandAll()

                ' Splitting any text made here at " - " gives two parts. For ICO02 in slot 0 these
                ' are "Módulo ICO02" and "Barramento_00", and the second part always equals the
                ' node's key and Tag.
                Case Is = enuTipoDeModulo.ICO02
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_00")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_00", "Módulo ICO02 - Barramento_00")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_00"
                    Me.trvConfig.ExpandAll()

                ' The three Fentum cases appear only in the slot 0 block. In slots 1 to 15, a
                ' Fentum value reaches Case Else, so that slot's node is removed and none is
                ' added.
                Case Is = enuTipoDeModulo.HIBRIDO_FENTUM_I
                    ' Among the nodes this method creates, only the Barramento_00 child can carry
                    ' a Fentum text. Code that looks for a Fentum module in these slot entries
                    ' needs to check only that one child.
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_00")
                    ' The Fentum texts use Roman numerals, "FentumI", "FentumII" and "FentumIII".
                    ' They are the only codes here not written with two digits.
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_00", "Módulo FentumI - Barramento_00")
                    ' The Tag is the same key that any other module in slot 0 receives. The Tag
                    ' alone therefore cannot tell a FentumI node from, for example, an ED01 node
                    ' in the same slot; only the text differs.
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_00"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.HIBRIDO_FENTUM_II
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_00")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_00", "Módulo FentumII - Barramento_00")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_00"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.HIBRIDO_FENTUM_III
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_00")
                    ' "FentumIII" is 9 characters, so this text is 7 + 9 + 3 + 13 = 32 characters,
                    ' the longest this method produces. The texts for HIBRIDO1 and FentumII come
                    ' to 31.
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_00", "Módulo FentumIII - Barramento_00")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_00"
                    Me.trvConfig.ExpandAll()

                ' Any value not listed above, including one added to enuTipoDeModulo later, clears
                ' slot 0 the same way Nenhum does.
                Case Else
                    ' Like the Nenhum branch, this does not call ExpandAll. A pass in which every
                    ' non-Nothing slot ends here or in Nenhum therefore leaves the tree's
                    ' expansion exactly as the user left it.
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_00")
            End Select
        End If

        ' Slot 1 follows the same rules as slot 0, using key and Tag "Barramento_01". Because
        ' every fitted slot is removed and appended again in ascending order, after a full pass
        ' the slot nodes sit in slot order, behind any other children of the root. Slots skipped
        ' for Nothing keep their old position.
        If Not IsNothing(Config.CPU_Selecionada.Barramento1_) Then
            ' The Select expression is evaluated once, and every Case compares that one result.
            ' Barramento1_ is still read twice in this block, once by the IsNothing test and once
            ' here. Both reads go through the same property, so they must agree for the test and
            ' the Select to concern the same value.
            Select Case Config.CPU_Selecionada.Barramento1_
                ' An empty slot 1 drops "Barramento_01" if it is present.
                Case Is = enuTipoDeModulo.Nenhum
                    ' A caller that wants the slot 1 entry gone from the tree must set Nenhum, or
                    ' another value that ends in Case Else. Leaving Barramento1_ as Nothing has
                    ' the opposite effect: the entry is kept as it was.
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_01")
                Case Is = enuTipoDeModulo.HIBRIDO_1
                    ' Worked move: say the children are Barramento_00, Barramento_01,
                    ' Barramento_02, slot 0 is Nothing and slot 1 still holds HIBRIDO_1. Removal
                    ' and Add give Barramento_00, Barramento_02, Barramento_01. If the slot 2
                    ' block then refits its node, the order becomes Barramento_00, Barramento_01,
                    ' Barramento_02 again.
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_01")
                    ' Slot 1 with HibridoI: key "Barramento_01", text "Módulo HIBRIDO1 -
                    ' Barramento_01".
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_01", "Módulo HIBRIDO1 - Barramento_01")
                    ' Count - 1 is correct only because Add appends. Inserting at another position
                    ' would put the Tag on the wrong node.
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_01"
                    ' After the first ExpandAll of a pass, the slot root is already open when
                    ' later calls reach it. These calls change nothing visible there, but each one
                    ' still walks the whole tree again.
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.HIBRIDO_2
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_01")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_01", "Módulo HIBRIDO2 - Barramento_01")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_01"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.ED01
                    ' Add takes the key first and the text second. With the two swapped, the
                    ' node's Name would be the display text, and the next
                    ' RemoveByKey("Barramento_01") would not find it. A second node for slot 1
                    ' would then appear on the following refresh.
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_01")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_01", "Módulo ED01 - Barramento_01")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_01"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.ED02
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_01")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_01", "Módulo ED02 - Barramento_01")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_01"
                    Me.trvConfig.ExpandAll()

                ' Each module branch writes the slot number in four literals: the RemoveByKey
                ' argument, the Add key, the end of the Add text and the Tag. Copying a branch
                ' into another slot block means changing "01" in all four places. Missing the
                ' RemoveByKey or Add key would stop the node being replaced on the next pass.
                Case Is = enuTipoDeModulo.SD01
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_01")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_01", "Módulo SD01 - Barramento_01")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_01"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.SD02
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_01")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_01", "Módulo SD02 - Barramento_01")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_01"
                    Me.trvConfig.ExpandAll()

                ' Worked index: say the root holds three other children ahead of the slot nodes,
                ' and slot 0 was just re-added as the fourth child, index 3. After the old slot 1
                ' node is removed, Add places this node at index 4, and Count - 1 is 5 - 1 = 4.
                Case Is = enuTipoDeModulo.ESA01
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_01")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_01", "Módulo ESA01 - Barramento_01")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_01"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.ESA02
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_01")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_01", "Módulo ESA02 - Barramento_01")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_01"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.EA01
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_01")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_01", "Módulo EA01 - Barramento_01")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_01"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.EA02
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_01")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_01", "Módulo EA02 - Barramento_01")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_01"
                    Me.trvConfig.ExpandAll()

                ' Name and Tag hold the same string for every node made here, so a search by
                ' either gives the same answer. The last two characters of that string are the
                ' padded slot number, "01" for this node, which converts to 1.
                Case Is = enuTipoDeModulo.SA01
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_01")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_01", "Módulo SA01 - Barramento_01")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_01"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.SA02
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_01")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_01", "Módulo SA02 - Barramento_01")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_01"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.ICO01
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_01")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_01", "Módulo ICO01 - Barramento_01")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_01"
                    Me.trvConfig.ExpandAll()

                ' Slot 1 names fourteen module members, from HIBRIDO_1 to ICO02, so it can show
                ' fourteen different texts. Slot 0 can show seventeen, because it also lists the
                ' three Fentum members.
                Case Is = enuTipoDeModulo.ICO02
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_01")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_01", "Módulo ICO02 - Barramento_01")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_01"
                    Me.trvConfig.ExpandAll()

                ' Catches every other type for slot 1, including the three Fentum types, and
                ' leaves the slot with no node.
                Case Else
                    ' Removal leaves the other slot nodes where they are. With children
                    ' Barramento_00, Barramento_01, Barramento_02, the result is Barramento_00,
                    ' Barramento_02. Nothing is shifted or renamed to fill the gap in slot
                    ' numbers.
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_01")
            End Select
        End If

        ' Slot 2, key and Tag "Barramento_02". A Nothing value leaves any existing slot 2 node as
        ' it was.
        If Not IsNothing(Config.CPU_Selecionada.Barramento2_) Then
            ' No error handling surrounds these blocks. If a call throws, for example a property
            ' getter of CPU_Selecionada for a later slot, the slots already handled keep their new
            ' nodes and every later slot keeps what it showed before. The tree is then left partly
            ' refreshed.
            Select Case Config.CPU_Selecionada.Barramento2_
                ' An empty slot 2 only removes. No node is added and the tree is not expanded.
                Case Is = enuTipoDeModulo.Nenhum
                    ' A slot that changes from a module to Nenhum loses its node with no
                    ' replacement. The child count under the slot root then drops by one, for
                    ' example from 5 to 4. If slot 2 had no node, the count stays at 5.
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_02")
                Case Is = enuTipoDeModulo.HIBRIDO_1
                    ' RemoveByKey takes out only the first child named Barramento_02. If two such
                    ' children existed, one would survive this call, and after the Add below there
                    ' would still be two. A single refresh does not reduce a repeated slot entry
                    ' to one.
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_02")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_02", "Módulo HIBRIDO1 - Barramento_02")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_02"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.HIBRIDO_2
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_02")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_02", "Módulo HIBRIDO2 - Barramento_02")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_02"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.ED01
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_02")
                    ' Slot 2 with Entrada_I: key "Barramento_02", text "Módulo ED01 -
                    ' Barramento_02".
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_02", "Módulo ED01 - Barramento_02")
                    ' The Tag "Barramento_02" stands for the third property read, Barramento2_.
                    ' Slot numbers in keys and property names both start at 0, so Barramento0_
                    ' maps to Barramento_00.
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_02"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.ED02
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_02")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_02", "Módulo ED02 - Barramento_02")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_02"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.SD01
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_02")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_02", "Módulo SD01 - Barramento_02")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_02"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.SD02
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_02")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_02", "Módulo SD02 - Barramento_02")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_02"
                    Me.trvConfig.ExpandAll()

                ' Only the value of Barramento2_ decides what slot 2 shows; the values in other
                ' slots have no effect on it. Two slots can therefore show the same module code,
                ' for example "Módulo ESA01" under both Barramento_02 and Barramento_05.
                Case Is = enuTipoDeModulo.ESA01
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_02")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_02", "Módulo ESA01 - Barramento_02")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_02"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.ESA02
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_02")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_02", "Módulo ESA02 - Barramento_02")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_02"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.EA01
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_02")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_02", "Módulo EA01 - Barramento_02")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_02"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.EA02
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_02")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_02", "Módulo EA02 - Barramento_02")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_02"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.SA01
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_02")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_02", "Módulo SA01 - Barramento_02")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_02"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.SA02
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_02")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_02", "Módulo SA02 - Barramento_02")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_02"
                    Me.trvConfig.ExpandAll()

                ' ICO01 in slot 2 gives "Módulo ICO01 - Barramento_02", 28 characters. Only the
                ' last two digits differ from the slot 0 text for the same module.
                Case Is = enuTipoDeModulo.ICO01
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_02")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_02", "Módulo ICO01 - Barramento_02")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_02"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.ICO02
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_02")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_02", "Módulo ICO02 - Barramento_02")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_02"
                    Me.trvConfig.ExpandAll()

                ' The Fentum types and any unlisted value clear slot 2.
                Case Else
                    ' An enuTipoDeModulo value converted from a number that matches none of the
                    ' listed members also arrives here. An unexpected number in Barramento2_
                    ' therefore removes the slot 2 entry instead of raising an error.
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_02")
            End Select
        End If

        ' Slot 3, key and Tag "Barramento_03". The key string appears in every Case of this block
        ' and must be the same in all of them, or the removal would miss the added node.
        If Not IsNothing(Config.CPU_Selecionada.Barramento3_) Then
            ' If the property is a plain enumeration rather than a nullable one, IsNothing
            ' receives a boxed value and returns False. In that case this block always runs, and
            ' only Nenhum or Case Else can clear the slot.
            Select Case Config.CPU_Selecionada.Barramento3_
                ' An empty slot 3 only removes its node.
                Case Is = enuTipoDeModulo.Nenhum
                    ' A slot cleared this way does not add to the ExpandAll calls. For example,
                    ' with slots 0 to 2 holding modules and slots 3 to 15 set to Nenhum, a full
                    ' pass expands the tree three times.
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_03")
                Case Is = enuTipoDeModulo.HIBRIDO_1
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_03")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_03", "Módulo HIBRIDO1 - Barramento_03")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_03"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.HIBRIDO_2
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_03")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_03", "Módulo HIBRIDO2 - Barramento_03")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_03"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.ED01
                    ' Each block touches only the node keyed for its own slot. Running the blocks
                    ' in another order would change the order of the slot nodes but not which
                    ' nodes exist after the pass.
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_03")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_03", "Módulo ED01 - Barramento_03")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_03"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.ED02
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_03")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_03", "Módulo ED02 - Barramento_03")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_03"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.SD01
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_03")
                    ' Slot 3 with Saida_I: key "Barramento_03", text "Módulo SD01 -
                    ' Barramento_03", Tag "Barramento_03".
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_03", "Módulo SD01 - Barramento_03")
                    ' Swapping slot 3 between SD01 and SD02 from one pass to the next leaves the
                    ' Tag "Barramento_03" unchanged. Only the text changes, and the node object is
                    ' a new one each time.
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_03"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.SD02
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_03")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_03", "Módulo SD02 - Barramento_03")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_03"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.ESA01
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_03")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_03", "Módulo ESA01 - Barramento_03")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_03"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.ESA02
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_03")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_03", "Módulo ESA02 - Barramento_03")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_03"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.EA01
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_03")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_03", "Módulo EA01 - Barramento_03")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_03"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.EA02
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_03")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_03", "Módulo EA02 - Barramento_03")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_03"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.SA01
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_03")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_03", "Módulo SA01 - Barramento_03")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_03"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.SA02
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_03")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_03", "Módulo SA02 - Barramento_03")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_03"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.ICO01
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_03")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_03", "Módulo ICO01 - Barramento_03")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_03"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.ICO02
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_03")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_03", "Módulo ICO02 - Barramento_03")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_03"
                    Me.trvConfig.ExpandAll()

                ' The Fentum types and any unlisted value clear slot 3.
                Case Else
                    ' After this removal, no node keyed Barramento_03 exists until a later pass
                    ' finds a listed module in Barramento3_. Nothing else in this method recreates
                    ' it.
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_03")
            End Select
        End If

        ' Slot 4, key and Tag "Barramento_04". The property name has no padding (Barramento4_),
        ' while the key is padded to two digits.
        If Not IsNothing(Config.CPU_Selecionada.Barramento4_) Then
            ' The only link between Barramento4_ and the Barramento_04 node is this block: no loop
            ' or index connects a property to its key. Renaming the property changes only this
            ' block's If and Select lines, and the key literals stay as they are.
            Select Case Config.CPU_Selecionada.Barramento4_
                ' An empty slot 4 only removes its node.
                Case Is = enuTipoDeModulo.Nenhum
                    ' A node removed here leaves the tree. Any reference to it held elsewhere,
                    ' such as a remembered selection, points to a detached node afterwards. The
                    ' same holds in module branches, because each one replaces the node with a new
                    ' object.
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_04")
                Case Is = enuTipoDeModulo.HIBRIDO_1
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_04")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_04", "Módulo HIBRIDO1 - Barramento_04")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_04"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.HIBRIDO_2
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_04")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_04", "Módulo HIBRIDO2 - Barramento_04")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_04"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.ED01
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_04")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_04", "Módulo ED01 - Barramento_04")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_04"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.ED02
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_04")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_04", "Módulo ED02 - Barramento_04")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_04"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.SD01
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_04")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_04", "Módulo SD01 - Barramento_04")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_04"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.SD02
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_04")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_04", "Módulo SD02 - Barramento_04")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_04"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.ESA01
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_04")
                    ' Slot 4 with EntradaSaidaRS485_I: key "Barramento_04", text "Módulo ESA01 -
                    ' Barramento_04".
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_04", "Módulo ESA01 - Barramento_04")
                    ' Worked index: if the root holds 6 children after the removal above, Add
                    ' makes it 7 and this line tags index 6, the new node.
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_04"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.ESA02
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_04")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_04", "Módulo ESA02 - Barramento_04")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_04"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.EA01
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_04")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_04", "Módulo EA01 - Barramento_04")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_04"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.EA02
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_04")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_04", "Módulo EA02 - Barramento_04")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_04"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.SA01
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_04")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_04", "Módulo SA01 - Barramento_04")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_04"
                    Me.trvConfig.ExpandAll()

                ' SA02 in slot 4 produces "Módulo SA02 - Barramento_04", 27 characters, the same
                ' length as the text for every four-character code.
                Case Is = enuTipoDeModulo.SA02
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_04")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_04", "Módulo SA02 - Barramento_04")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_04"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.ICO01
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_04")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_04", "Módulo ICO01 - Barramento_04")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_04"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.ICO02
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_04")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_04", "Módulo ICO02 - Barramento_04")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_04"
                    Me.trvConfig.ExpandAll()

                ' The Fentum types and any unlisted value clear slot 4.
                Case Else
                    ' This method only reads CPU_Selecionada and never writes to it. Clearing the
                    ' node here leaves the stored value of Barramento4_ unchanged, so for values
                    ' that end in Case Else the tree shows no entry while the configuration still
                    ' holds a value.
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_04")
            End Select
        End If

        ' Slot 5, key and Tag "Barramento_05". A Nothing value leaves slot 5 as it was.
        If Not IsNothing(Config.CPU_Selecionada.Barramento5_) Then
            ' Blocks for slots 5 to 15 run whatever earlier slots held. A Nenhum or Nothing in
            ' slot 4 does not stop the pass, so modules in slots 5 and above are still shown.
            Select Case Config.CPU_Selecionada.Barramento5_
                ' An empty slot 5 only removes its node.
                Case Is = enuTipoDeModulo.Nenhum
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_05")
                Case Is = enuTipoDeModulo.HIBRIDO_1
                    ' Add also returns the node it created, and that is the same object the Count
                    ' - 1 lookup below reaches. The index lookup is what this method uses to set
                    ' the Tag.
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_05")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_05", "Módulo HIBRIDO1 - Barramento_05")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_05"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.HIBRIDO_2
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_05")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_05", "Módulo HIBRIDO2 - Barramento_05")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_05"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.ED01
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_05")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_05", "Módulo ED01 - Barramento_05")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_05"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.ED02
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_05")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_05", "Módulo ED02 - Barramento_05")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_05"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.SD01
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_05")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_05", "Módulo SD01 - Barramento_05")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_05"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.SD02
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_05")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_05", "Módulo SD02 - Barramento_05")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_05"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.ESA01
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_05")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_05", "Módulo ESA01 - Barramento_05")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_05"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.ESA02
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_05")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_05", "Módulo ESA02 - Barramento_05")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_05"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.EA01
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_05")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_05", "Módulo EA01 - Barramento_05")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_05"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.EA02
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_05")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_05", "Módulo EA02 - Barramento_05")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_05"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.SA01
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_05")
                    ' Slot 5 with SaidaAnalogica_I: key "Barramento_05", text "Módulo SA01 -
                    ' Barramento_05".
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_05", "Módulo SA01 - Barramento_05")
                    ' Worked index: if the root holds only slot nodes and slots 0 to 5 all hold
                    ' modules, this node is the sixth child and its index is 6 - 1 = 5.
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_05"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.SA02
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_05")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_05", "Módulo SA02 - Barramento_05")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_05"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.ICO01
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_05")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_05", "Módulo ICO01 - Barramento_05")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_05"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.ICO02
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_05")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_05", "Módulo ICO02 - Barramento_05")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_05"
                    Me.trvConfig.ExpandAll()

                ' The Fentum types and any unlisted value clear slot 5.
                Case Else
                    ' Whatever reaches this branch leaves slot 5 without an entry and the tree's
                    ' expansion unchanged.
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_05")
            End Select
        End If

        ' Slot 6, key and Tag "Barramento_06".
        If Not IsNothing(Config.CPU_Selecionada.Barramento6_) Then
            ' The IsNothing test and this Select both go through Config.CPU_Selecionada. That
            ' reference must not change between the two reads, or the test would check one CPU and
            ' the Select would read another.
            Select Case Config.CPU_Selecionada.Barramento6_
                ' An empty slot 6 only removes its node.
                Case Is = enuTipoDeModulo.Nenhum
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_06")
                Case Is = enuTipoDeModulo.HIBRIDO_1
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_06")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_06", "Módulo HIBRIDO1 - Barramento_06")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_06"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.HIBRIDO_2
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_06")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_06", "Módulo HIBRIDO2 - Barramento_06")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_06"
                    Me.trvConfig.ExpandAll()

                ' ED01 in slot 6 gives "Módulo ED01 - Barramento_06". The text carries the padded
                ' key, not the property name Barramento6_.
                Case Is = enuTipoDeModulo.ED01
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_06")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_06", "Módulo ED01 - Barramento_06")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_06"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.ED02
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_06")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_06", "Módulo ED02 - Barramento_06")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_06"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.SD01
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_06")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_06", "Módulo SD01 - Barramento_06")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_06"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.SD02
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_06")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_06", "Módulo SD02 - Barramento_06")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_06"
                    Me.trvConfig.ExpandAll()

                ' The texts begin with "Módulo", spelled with an accented ó. A search for the
                ' plain spelling "Modulo" would not match any node made here.
                Case Is = enuTipoDeModulo.ESA01
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_06")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_06", "Módulo ESA01 - Barramento_06")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_06"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.ESA02
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_06")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_06", "Módulo ESA02 - Barramento_06")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_06"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.EA01
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_06")
                    ' Slot 6 with EntradaAnalogica_I: key "Barramento_06", text "Módulo EA01 -
                    ' Barramento_06".
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_06", "Módulo EA01 - Barramento_06")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_06"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.EA02
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_06")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_06", "Módulo EA02 - Barramento_06")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_06"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.SA01
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_06")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_06", "Módulo SA01 - Barramento_06")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_06"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.SA02
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_06")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_06", "Módulo SA02 - Barramento_06")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_06"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.ICO01
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_06")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_06", "Módulo ICO01 - Barramento_06")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_06"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.ICO02
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_06")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_06", "Módulo ICO02 - Barramento_06")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_06"
                    Me.trvConfig.ExpandAll()

                ' The Fentum types and any unlisted value clear slot 6.
                Case Else
                    ' An unmatched value in slot 6 removes only Barramento_06. Slots 5 and 7 keep
                    ' whatever their own blocks set.
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_06")
            End Select
        End If

        ' Slot 7, key and Tag "Barramento_07".
        If Not IsNothing(Config.CPU_Selecionada.Barramento7_) Then
            ' Worked order with a Nothing slot: say the children are Barramento_06, Barramento_07,
            ' Barramento_08, slot 7 is Nothing, and slots 6 and 8 hold modules. Slot 6 moves to
            ' the end, giving 07, 08, 06. Slot 7 is skipped. Slot 8 then moves to the end, giving
            ' 07, 06, 08, so slot 7 ends up ahead of slot 6.
            Select Case Config.CPU_Selecionada.Barramento7_
                ' An empty slot 7 only removes its node.
                Case Is = enuTipoDeModulo.Nenhum
                    ' With Barramento7_ at Nenhum, the block costs one lookup by key and creates
                    ' nothing. A CPU with most slots empty gives a short list under the slot root.
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_07")
                Case Is = enuTipoDeModulo.HIBRIDO_1
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_07")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_07", "Módulo HIBRIDO1 - Barramento_07")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_07"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.HIBRIDO_2
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_07")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_07", "Módulo HIBRIDO2 - Barramento_07")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_07"
                    Me.trvConfig.ExpandAll()

                ' The Case list is checked in order. ED01 is the fourth Case, so it matches after
                ' three failed comparisons: Nenhum, HIBRIDO_1 and HIBRIDO_2.
                Case Is = enuTipoDeModulo.ED01
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_07")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_07", "Módulo ED01 - Barramento_07")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_07"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.ED02
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_07")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_07", "Módulo ED02 - Barramento_07")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_07"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.SD01
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_07")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_07", "Módulo SD01 - Barramento_07")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_07"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.SD02
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_07")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_07", "Módulo SD02 - Barramento_07")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_07"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.ESA01
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_07")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_07", "Módulo ESA01 - Barramento_07")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_07"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.ESA02
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_07")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_07", "Módulo ESA02 - Barramento_07")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_07"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.EA01
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_07")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_07", "Módulo EA01 - Barramento_07")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_07"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.EA02
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_07")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_07", "Módulo EA02 - Barramento_07")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_07"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.SA01
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_07")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_07", "Módulo SA01 - Barramento_07")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_07"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.SA02
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_07")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_07", "Módulo SA02 - Barramento_07")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_07"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.ICO01
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_07")
                    ' Slot 7 with InterfaceContadorDeAlta_I: key "Barramento_07", text "Módulo
                    ' ICO01 - Barramento_07".
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_07", "Módulo ICO01 - Barramento_07")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_07"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.ICO02
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_07")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_07", "Módulo ICO02 - Barramento_07")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_07"
                    Me.trvConfig.ExpandAll()

                ' The Fentum types and any unlisted value clear slot 7.
                Case Else
                    ' Removal here keeps the other slot nodes in place. For example, with children
                    ' Barramento_06, Barramento_07, Barramento_08, the result is Barramento_06,
                    ' Barramento_08.
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_07")
            End Select
        End If

        ' Slot 8, key and Tag "Barramento_08". A Nothing value leaves slot 8 as it was.
        If Not IsNothing(Config.CPU_Selecionada.Barramento8_) Then
            ' As in every block, Barramento8_ is read once for the Nothing test and once here. All
            ' the Case comparisons that follow use the value from this single read.
            Select Case Config.CPU_Selecionada.Barramento8_
                ' An empty slot 8 only removes its node.
                Case Is = enuTipoDeModulo.Nenhum
                    ' Nenhum is the first Case, so an empty slot is recognised after one
                    ' comparison. None of the module Cases below are tested for it.
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_08")
                Case Is = enuTipoDeModulo.HIBRIDO_1
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_08")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_08", "Módulo HIBRIDO1 - Barramento_08")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_08"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.HIBRIDO_2
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_08")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_08", "Módulo HIBRIDO2 - Barramento_08")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_08"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.ED01
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_08")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_08", "Módulo ED01 - Barramento_08")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_08"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.ED02
                    ' ED02 is the fifth Case in this list, so a slot holding it is matched after
                    ' four failed comparisons.
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_08")
                    ' Slot 8 with Entrada_II: key "Barramento_08", text "Módulo ED02 -
                    ' Barramento_08".
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_08", "Módulo ED02 - Barramento_08")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_08"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.SD01
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_08")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_08", "Módulo SD01 - Barramento_08")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_08"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.SD02
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_08")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_08", "Módulo SD02 - Barramento_08")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_08"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.ESA01
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_08")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_08", "Módulo ESA01 - Barramento_08")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_08"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.ESA02
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_08")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_08", "Módulo ESA02 - Barramento_08")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_08"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.EA01
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_08")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_08", "Módulo EA01 - Barramento_08")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_08"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.EA02
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_08")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_08", "Módulo EA02 - Barramento_08")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_08"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.SA01
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_08")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_08", "Módulo SA01 - Barramento_08")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_08"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.SA02
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_08")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_08", "Módulo SA02 - Barramento_08")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_08"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.ICO01
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_08")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_08", "Módulo ICO01 - Barramento_08")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_08"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.ICO02
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_08")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_08", "Módulo ICO02 - Barramento_08")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_08"
                    Me.trvConfig.ExpandAll()

                ' The Fentum types and any unlisted value clear slot 8.
                Case Else
                    ' An unmatched value in slot 8 reaches this branch only after fifteen failed
                    ' comparisons: Nenhum and the fourteen module members from HIBRIDO_1 to ICO02.
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_08")
            End Select
        End If

        ' Slot 9, key and Tag "Barramento_09". This is the last key with a leading zero; slot 10
        ' onward uses two plain digits.
        If Not IsNothing(Config.CPU_Selecionada.Barramento9_) Then
            ' If Barramento9_ is Nothing, any old Barramento_09 node keeps its text, Tag and
            ' position. Its text can then name a module that CPU_Selecionada no longer reports for
            ' slot 9, until a pass finds a non-Nothing value here.
            Select Case Config.CPU_Selecionada.Barramento9_
                ' An empty slot 9 only removes its node.
                Case Is = enuTipoDeModulo.Nenhum
                    ' Clearing slot 9 leaves slots 10 to 15 to their own blocks. Their nodes are
                    ' not renumbered to close the gap at slot 9.
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_09")
                Case Is = enuTipoDeModulo.HIBRIDO_1
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_09")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_09", "Módulo HIBRIDO1 - Barramento_09")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_09"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.HIBRIDO_2
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_09")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_09", "Módulo HIBRIDO2 - Barramento_09")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_09"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.ED01
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_09")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_09", "Módulo ED01 - Barramento_09")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_09"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.ED02
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_09")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_09", "Módulo ED02 - Barramento_09")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_09"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.SD01
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_09")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_09", "Módulo SD01 - Barramento_09")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_09"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.SD02
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_09")
                    ' Slot 9 with Saida_II: key "Barramento_09", text "Módulo SD02 -
                    ' Barramento_09".
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_09", "Módulo SD02 - Barramento_09")
                    ' The Tag "Barramento_09" ends in "09", which converts to 9, the same number
                    ' as in the property Barramento9_.
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_09"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.ESA01
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_09")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_09", "Módulo ESA01 - Barramento_09")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_09"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.ESA02
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_09")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_09", "Módulo ESA02 - Barramento_09")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_09"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.EA01
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_09")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_09", "Módulo EA01 - Barramento_09")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_09"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.EA02
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_09")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_09", "Módulo EA02 - Barramento_09")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_09"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.SA01
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_09")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_09", "Módulo SA01 - Barramento_09")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_09"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.SA02
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_09")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_09", "Módulo SA02 - Barramento_09")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_09"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.ICO01
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_09")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_09", "Módulo ICO01 - Barramento_09")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_09"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.ICO02
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_09")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_09", "Módulo ICO02 - Barramento_09")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_09"
                    Me.trvConfig.ExpandAll()

                ' The Fentum types and any unlisted value clear slot 9.
                Case Else
                    ' Whatever reaches this branch leaves slot 9 without an entry, as Nenhum does.
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_09")
            End Select
        End If

        ' Slot 10, key and Tag "Barramento_10". This is the first key without a zero pad.
        If Not IsNothing(Config.CPU_Selecionada.Barramento10_) Then
            ' Padding keeps string order and slot order the same. "Barramento_09" sorts before
            ' "Barramento_10" as a string, whereas an unpadded "Barramento_9" would sort after
            ' "Barramento_10". Anything that sorts these keys as text gets them in slot order.
            Select Case Config.CPU_Selecionada.Barramento10_
                ' An empty slot 10 only removes its node.
                Case Is = enuTipoDeModulo.Nenhum
                    ' An empty slot 10 leaves the node count of slots 0 to 9 untouched. Only the
                    ' Barramento_10 child, if present, is removed.
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_10")
                Case Is = enuTipoDeModulo.HIBRIDO_1
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_10")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_10", "Módulo HIBRIDO1 - Barramento_10")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_10"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.HIBRIDO_2
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_10")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_10", "Módulo HIBRIDO2 - Barramento_10")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_10"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.ED01
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_10")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_10", "Módulo ED01 - Barramento_10")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_10"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.ED02
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_10")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_10", "Módulo ED02 - Barramento_10")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_10"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.SD01
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_10")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_10", "Módulo SD01 - Barramento_10")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_10"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.SD02
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_10")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_10", "Módulo SD02 - Barramento_10")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_10"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.ESA01
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_10")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_10", "Módulo ESA01 - Barramento_10")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_10"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.ESA02
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_10")
                    ' Slot 10 with EntradaSaidaRS485_II: key "Barramento_10", text "Módulo ESA02 -
                    ' Barramento_10".
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_10", "Módulo ESA02 - Barramento_10")
                    ' Worked index: if the root holds 11 children after the slot 10 node is
                    ' removed, Add makes 12 and this line tags index 11.
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_10"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.EA01
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_10")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_10", "Módulo EA01 - Barramento_10")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_10"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.EA02
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_10")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_10", "Módulo EA02 - Barramento_10")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_10"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.SA01
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_10")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_10", "Módulo SA01 - Barramento_10")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_10"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.SA02
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_10")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_10", "Módulo SA02 - Barramento_10")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_10"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.ICO01
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_10")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_10", "Módulo ICO01 - Barramento_10")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_10"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.ICO02
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_10")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_10", "Módulo ICO02 - Barramento_10")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_10"
                    Me.trvConfig.ExpandAll()

                ' The Fentum types and any unlisted value clear slot 10.
                Case Else
                    ' An unmatched value in slot 10 is treated the same as Nenhum: no entry and no
                    ' ExpandAll.
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_10")
            End Select
        End If

        ' Slot 11, key and Tag "Barramento_11". A Nothing value leaves slot 11 as it was.
        If Not IsNothing(Config.CPU_Selecionada.Barramento11_) Then
            ' Slot 11 follows the same Case list. Its node's text, key and Tag all end in "11",
            ' taken from the literals in this block rather than computed from the property.
            Select Case Config.CPU_Selecionada.Barramento11_
                ' An empty slot 11 only removes its node.
                Case Is = enuTipoDeModulo.Nenhum
                    ' Clearing slot 11 with Nenhum takes one comparison, since Nenhum is the first
                    ' Case tested.
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_11")
                Case Is = enuTipoDeModulo.HIBRIDO_1
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_11")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_11", "Módulo HIBRIDO1 - Barramento_11")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_11"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.HIBRIDO_2
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_11")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_11", "Módulo HIBRIDO2 - Barramento_11")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_11"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.ED01
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_11")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_11", "Módulo ED01 - Barramento_11")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_11"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.ED02
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_11")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_11", "Módulo ED02 - Barramento_11")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_11"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.SD01
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_11")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_11", "Módulo SD01 - Barramento_11")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_11"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.SD02
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_11")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_11", "Módulo SD02 - Barramento_11")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_11"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.ESA01
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_11")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_11", "Módulo ESA01 - Barramento_11")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_11"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.ESA02
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_11")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_11", "Módulo ESA02 - Barramento_11")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_11"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.EA01
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_11")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_11", "Módulo EA01 - Barramento_11")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_11"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.EA02
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_11")
                    ' Slot 11 with EntradaAnalogica_II: key "Barramento_11", text "Módulo EA02 -
                    ' Barramento_11".
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_11", "Módulo EA02 - Barramento_11")
                    ' The Tag "Barramento_11" is the same as the key used by RemoveByKey in this
                    ' block. Code that removes a node through its Tag would therefore hit the same
                    ' child.
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_11"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.SA01
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_11")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_11", "Módulo SA01 - Barramento_11")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_11"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.SA02
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_11")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_11", "Módulo SA02 - Barramento_11")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_11"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.ICO01
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_11")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_11", "Módulo ICO01 - Barramento_11")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_11"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.ICO02
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_11")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_11", "Módulo ICO02 - Barramento_11")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_11"
                    Me.trvConfig.ExpandAll()

                ' The Fentum types and any unlisted value clear slot 11.
                Case Else
                    ' An unmatched value in slot 11 drops only the Barramento_11 child. Every
                    ' other slot node stays where it is.
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_11")
            End Select
        End If

        ' Slot 12, key and Tag "Barramento_12".
        If Not IsNothing(Config.CPU_Selecionada.Barramento12_) Then
            ' Barramento12_ decides only the Barramento_12 entry. Its Case list has fourteen
            ' module members, each written with "Barramento_12" in four literals.
            Select Case Config.CPU_Selecionada.Barramento12_
                ' An empty slot 12 only removes its node.
                Case Is = enuTipoDeModulo.Nenhum
                    ' Removing the slot 12 entry when it is absent leaves the child count
                    ' unchanged, for example at 9 if there were 9 children before.
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_12")
                Case Is = enuTipoDeModulo.HIBRIDO_1
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_12")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_12", "Módulo HIBRIDO1 - Barramento_12")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_12"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.HIBRIDO_2
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_12")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_12", "Módulo HIBRIDO2 - Barramento_12")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_12"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.ED01
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_12")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_12", "Módulo ED01 - Barramento_12")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_12"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.ED02
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_12")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_12", "Módulo ED02 - Barramento_12")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_12"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.SD01
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_12")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_12", "Módulo SD01 - Barramento_12")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_12"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.SD02
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_12")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_12", "Módulo SD02 - Barramento_12")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_12"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.ESA01
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_12")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_12", "Módulo ESA01 - Barramento_12")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_12"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.ESA02
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_12")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_12", "Módulo ESA02 - Barramento_12")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_12"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.EA01
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_12")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_12", "Módulo EA01 - Barramento_12")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_12"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.EA02
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_12")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_12", "Módulo EA02 - Barramento_12")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_12"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.SA01
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_12")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_12", "Módulo SA01 - Barramento_12")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_12"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.SA02
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_12")
                    ' Slot 12 with SaidaAnalogica_II: key "Barramento_12", text "Módulo SA02 -
                    ' Barramento_12".
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_12", "Módulo SA02 - Barramento_12")
                    ' Worked index: with the root holding only slot nodes and slots 0 to 12 all
                    ' holding modules, this node is the thirteenth child, at index 12.
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_12"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.ICO01
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_12")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_12", "Módulo ICO01 - Barramento_12")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_12"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.ICO02
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_12")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_12", "Módulo ICO02 - Barramento_12")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_12"
                    Me.trvConfig.ExpandAll()

                ' The Fentum types and any unlisted value clear slot 12.
                Case Else
                    ' Whatever reaches this branch leaves slot 12 without an entry.
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_12")
            End Select
        End If

        ' Slot 13, key and Tag "Barramento_13".
        If Not IsNothing(Config.CPU_Selecionada.Barramento13_) Then
            ' Slot 13 reads Barramento13_. As in the other blocks, no conversion is applied before
            ' the Cases compare it with enuTipoDeModulo members.
            Select Case Config.CPU_Selecionada.Barramento13_
                ' An empty slot 13 only removes its node.
                Case Is = enuTipoDeModulo.Nenhum
                    ' An empty slot 13 makes the pass call ExpandAll once fewer. For example, 16
                    ' minus the number of slots set to Nenhum or unmatched values, provided no
                    ' slot is Nothing.
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_13")
                Case Is = enuTipoDeModulo.HIBRIDO_1
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_13")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_13", "Módulo HIBRIDO1 - Barramento_13")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_13"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.HIBRIDO_2
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_13")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_13", "Módulo HIBRIDO2 - Barramento_13")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_13"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.ED01
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_13")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_13", "Módulo ED01 - Barramento_13")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_13"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.ED02
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_13")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_13", "Módulo ED02 - Barramento_13")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_13"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.SD01
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_13")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_13", "Módulo SD01 - Barramento_13")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_13"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.SD02
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_13")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_13", "Módulo SD02 - Barramento_13")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_13"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.ESA01
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_13")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_13", "Módulo ESA01 - Barramento_13")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_13"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.ESA02
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_13")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_13", "Módulo ESA02 - Barramento_13")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_13"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.EA01
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_13")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_13", "Módulo EA01 - Barramento_13")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_13"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.EA02
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_13")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_13", "Módulo EA02 - Barramento_13")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_13"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.SA01
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_13")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_13", "Módulo SA01 - Barramento_13")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_13"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.SA02
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_13")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_13", "Módulo SA02 - Barramento_13")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_13"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.ICO01
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_13")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_13", "Módulo ICO01 - Barramento_13")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_13"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.ICO02
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_13")
                    ' Slot 13 with InterfaceContadorDeAlta_II: key "Barramento_13", text "Módulo
                    ' ICO02 - Barramento_13".
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_13", "Módulo ICO02 - Barramento_13")
                    ' ICO02 is the last named Case. A slot holding it is matched after fourteen
                    ' failed comparisons, Nenhum and the thirteen modules listed before it.
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_13"
                    Me.trvConfig.ExpandAll()

                ' The Fentum types and any unlisted value clear slot 13.
                Case Else
                    ' Whatever reaches this branch leaves slot 13 without an entry and the tree's
                    ' expansion unchanged.
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_13")
            End Select
        End If

        ' Slot 14, key and Tag "Barramento_14". A Nothing value leaves slot 14 as it was.
        If Not IsNothing(Config.CPU_Selecionada.Barramento14_) Then
            ' Only slot 15 comes after this block. A node refitted here is therefore followed, at
            ' most, by the slot 15 node among the entries appended in this pass.
            Select Case Config.CPU_Selecionada.Barramento14_
                ' An empty slot 14 only removes its node.
                Case Is = enuTipoDeModulo.Nenhum
                    ' Clearing slot 14 does not change the slot 15 node. That node is handled
                    ' entirely by the next block.
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_14")
                Case Is = enuTipoDeModulo.HIBRIDO_1
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_14")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_14", "Módulo HIBRIDO1 - Barramento_14")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_14"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.HIBRIDO_2
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_14")
                    ' Slot 14 with HibridoII: key "Barramento_14", text "Módulo HIBRIDO2 -
                    ' Barramento_14".
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_14", "Módulo HIBRIDO2 - Barramento_14")
                    ' HIBRIDO2 in slot 14 gives "Módulo HIBRIDO2 - Barramento_14", 7 + 8 + 3 + 13
                    ' = 31 characters.
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_14"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.ED01
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_14")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_14", "Módulo ED01 - Barramento_14")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_14"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.ED02
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_14")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_14", "Módulo ED02 - Barramento_14")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_14"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.SD01
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_14")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_14", "Módulo SD01 - Barramento_14")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_14"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.SD02
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_14")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_14", "Módulo SD02 - Barramento_14")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_14"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.ESA01
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_14")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_14", "Módulo ESA01 - Barramento_14")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_14"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.ESA02
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_14")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_14", "Módulo ESA02 - Barramento_14")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_14"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.EA01
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_14")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_14", "Módulo EA01 - Barramento_14")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_14"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.EA02
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_14")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_14", "Módulo EA02 - Barramento_14")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_14"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.SA01
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_14")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_14", "Módulo SA01 - Barramento_14")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_14"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.SA02
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_14")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_14", "Módulo SA02 - Barramento_14")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_14"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.ICO01
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_14")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_14", "Módulo ICO01 - Barramento_14")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_14"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.ICO02
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_14")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_14", "Módulo ICO02 - Barramento_14")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_14"
                    Me.trvConfig.ExpandAll()

                ' The Fentum types and any unlisted value clear slot 14.
                Case Else
                    ' Whatever reaches this branch leaves slot 14 without an entry.
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_14")
            End Select
        End If

        ' Slot 15 is the last slot, key and Tag "Barramento_15". No seventeenth slot is read, so a
        ' key above "Barramento_15" is never added or removed here.
        If Not IsNothing(Config.CPU_Selecionada.Barramento15_) Then
            ' This is the last block. The method ends after it, with no extra ExpandAll or other
            ' call of its own, so the tree's final state is whatever the sixteen blocks left.
            Select Case Config.CPU_Selecionada.Barramento15_
                ' An empty slot 15 only removes its node.
                Case Is = enuTipoDeModulo.Nenhum
                    ' If slot 15 is Nenhum, the last ExpandAll of the pass, if any, came from an
                    ' earlier slot. The removal here does not collapse anything.
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_15")
                Case Is = enuTipoDeModulo.HIBRIDO_1
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_15")
                    ' Slot 15 with HibridoI: key "Barramento_15", text "Módulo HIBRIDO1 -
                    ' Barramento_15".
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_15", "Módulo HIBRIDO1 - Barramento_15")
                    ' As in every block, the new node is the last child, so Count - 1 addresses
                    ' it. With 16 fitted slots and no other children of the root, that index is
                    ' 15.
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_15"
                    ' If slot 15 is fitted, this is the final ExpandAll of the pass, so the whole
                    ' tree is left fully open.
                    Me.trvConfig.ExpandAll()

                ' HIBRIDO2 is the third Case and matches after two failed comparisons, Nenhum and
                ' HIBRIDO_1.
                Case Is = enuTipoDeModulo.HIBRIDO_2
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_15")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_15", "Módulo HIBRIDO2 - Barramento_15")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_15"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.ED01
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_15")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_15", "Módulo ED01 - Barramento_15")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_15"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.ED02
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_15")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_15", "Módulo ED02 - Barramento_15")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_15"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.SD01
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_15")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_15", "Módulo SD01 - Barramento_15")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_15"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.SD02
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_15")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_15", "Módulo SD02 - Barramento_15")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_15"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.ESA01
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_15")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_15", "Módulo ESA01 - Barramento_15")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_15"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.ESA02
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_15")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_15", "Módulo ESA02 - Barramento_15")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_15"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.EA01
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_15")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_15", "Módulo EA01 - Barramento_15")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_15"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.EA02
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_15")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_15", "Módulo EA02 - Barramento_15")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_15"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.SA01
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_15")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_15", "Módulo SA01 - Barramento_15")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_15"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.SA02
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_15")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_15", "Módulo SA02 - Barramento_15")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_15"
                    Me.trvConfig.ExpandAll()

                Case Is = enuTipoDeModulo.ICO01
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_15")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_15", "Módulo ICO01 - Barramento_15")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_15"
                    Me.trvConfig.ExpandAll()

                ' ICO02 in slot 15 gives "Módulo ICO02 - Barramento_15", 28 characters. This text
                ' and its key "Barramento_15" are the last a full pass can add.
                Case Is = enuTipoDeModulo.ICO02
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_15")
                    Me.trvConfig.Nodes(2).Nodes.Add("Barramento_15", "Módulo ICO02 - Barramento_15")
                    Me.trvConfig.Nodes(2).Nodes(Me.trvConfig.Nodes(2).Nodes.Count - 1).Tag = "Barramento_15"
                    Me.trvConfig.ExpandAll()

                ' The Fentum types and any unlisted value clear slot 15. Without this branch, an
                ' unlisted value would leave the old slot 15 node showing.
                Case Else
                    ' As in every block, this removal leaves the tree's expansion as it is, and
                    ' the value stored in Barramento15_ is not changed.
                    Me.trvConfig.Nodes(2).Nodes.RemoveByKey("Barramento_15")
            End Select
        End If
    End Sub

End Class
