Imports System.Reflection

''' <summary>
''' [editor] Editing the ladder of the selected routine (Ladder.Ladder) from the main window:
''' symbols, rows and columns, operands, copy and paste, undo and redo, zoom and find.
''' </summary>
Public Class EditorTests

    ''' <summary>
    ''' Mensagens is shared across tests, so it is cleared; Responder with no buttons only starts
    ''' the answering timer, so any box gets its first button.
    ''' </summary>
    Private Shared Function Abrir() As LadderAlravia.frmPrincipal
        Dim Janela = AbrirJanelaPrincipal()
        Mensagens.Clear()
        Responder()
        Janela.tabPrincipal.SelectedTab = Janela.tabLadder
        Return Janela
    End Function

    ''' <summary>
    ''' Raises a control's key event as Windows Forms does (OnKeyPress, OnKeyDown).
    ''' </summary>
    Private Shared Sub Evento(ByVal C As Control, ByVal Nome As String, ByVal Args As EventArgs)
        GetType(Control).GetMethod("On" & Nome, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(C, {Args})
    End Sub

    ''' <summary>
    ''' Types an operand into edit box N and presses Enter.
    ''' </summary>
    Private Shared Sub Digitar(ByVal G As Ladder.Ladder, ByVal N As Integer, ByVal Texto As String)
        Dim Caixa As TextBox = G.Caixas(N)
        Caixa.Text = Texto
        ' Enter commits the text; the box's handler then accepts it into the operand or refuses it
        ' with a message.
        Evento(Caixa, "KeyDown", New KeyEventArgs(Keys.Enter))
    End Sub

    Private Shared Function Celula(ByVal G As Ladder.Ladder, ByVal C As Integer, ByVal L As Integer) As String
        Dim S = G.Simbolos(C, L)
        ' Gives the type name, then each operand's Valor joined directly to its Endereco: an NF
        ' holding M0 gives "NF M0%M0", an unset NF gives "NF ?", and an empty cell, which has no
        ' operands, gives just "NOP".
        Return String.Join(" ", {S.Tipo.ToString}.Concat(S.Operandos.Cast(Of clsOperando).Select(Function(O) O.Valor & O.Endereco)))
    End Function

    <Fact>
    Public Sub Every_symbol_is_inserted_from_the_Inserir_menu_the_toolbars_and_the_grid_context_menu()
        Dim J = Abrir()
        Try
            Dim G As Ladder.Ladder = Campo(J, "Grid")
            Dim Ordem = "NA NF SAIDA Linha_H Comentario ADD SUBB MUL DIV CTU CTD TON TOF MOVX MOVE RSD WSD RS EQ GT LT BIT PID IHM REDE PULSO CAL"
            ' Three sources must each give every symbol: the Inserir menu without its four row and
            ' link items, the toolbar buttons plus the blocks strip, and the grid's context menu
            ' in its own order.
            Dim Entradas = {
                (J.mnuInserir.DropDownItems.OfType(Of ToolStripMenuItem).Except({J.LinhaToolStripMenuItem1, J.NovaLinhaToolStripMenuItem, J.ConexãoVerticalParaCimaToolStripMenuItem, J.ConexãoVerticalParaBaixoToolStripMenuItem}).Cast(Of ToolStripItem), Ordem),
                ({J.tsbNA, J.tsbNF, J.tsbBobina, J.tsbLinha, J.tsbInsCometario}.Concat(J.tsmBlocos.Items.OfType(Of ToolStripButton)), Ordem),
                (G.ContextMenuStrip.Items.OfType(Of ToolStripMenuItem).Cast(Of ToolStripItem), "NA NF SAIDA Linha_H ADD SUBB DIV MUL CTU CTD TON TOF BIT RS EQ GT LT MOVX MOVE RSD WSD PID IHM REDE PULSO CAL")}
            For Each E In Entradas
                Dim Tipos = E.Item2.Split(" "c)
                ' Checking the count first means no item is left without an expected type.
                Assert.Equal(Tipos.Length, E.Item1.Count)
                For i = 0 To Tipos.Length - 1
                    ' Each click starts from a cleared grid on the same cell, (2, 3).
                    G.Inicializar()
                    G.Seleciona_Simbolo(2, 3)
                    E.Item1(i).PerformClick()
                    Dim S = G.Simbolos(2, 3)
                    ' The class follows from position, since all three lists start with NA NF
                    ' SAIDA Linha_H; Comentario is matched by name, and everything else is a
                    ' block.
                    Dim Classe = If(i < 2, "Contato", If(i = 2, "Saida", If(i = 3, "Linha", If(Tipos(i) = "Comentario", "Comentario", "Bloco"))))
                    ' The item name is on both sides, so a failure names the item that inserted
                    ' the wrong symbol.
                    Assert.Equal(E.Item1(i).Name & " " & Tipos(i) & " " & Classe, E.Item1(i).Name & " " & S.Tipo.ToString & " " & S.Classe.ToString)
                    ' Symbols with operands open their first box with "?" at once; blocks reserve the rows below.
                    Assert.Equal(S.Operandos.Count > 0, CType(G.Caixas(1), TextBox).Visible)
                    Assert.All(S.Operandos.Cast(Of clsOperando), Sub(O) Assert.Equal("?", O.Valor))
                    If Classe = "Bloco" Then Assert.Equal(enuTipo_de_simbolo.Parte_De_Bloco, G.Simbolos(2, 4).Tipo)
                Next
            Next
        Finally
            Fechar(J)
        End Try
    End Sub

    <Fact>
    Public Sub Keys_c_and_b_open_the_grid_lists_Enter_inserts_the_choice_Esc_gives_the_keys_back_and_L_links_down()
        Dim J = Abrir()
        Try
            Dim G As Ladder.Ladder = Campo(J, "Grid")
            Dim Painel = G.Controls.Find("Panel1", True)(0)
            Dim Contatos As ComboBox = G.Controls.Find("cmbContatos", True)(0)
            Dim Blocos As ComboBox = G.Controls.Find("cmbBlocos", True)(0)
            ' _Timer1 is the grid's key scanner, read through its private field; it must stop
            ' while a list is open and restart afterwards.
            Dim Teclado As Timer = Campo(G, "_Timer1")
            G.Seleciona_Simbolo(0, 1)
            ' "c" typed on the grid is the grid's, not the mnemonic of the Copy button.
            Assert.False(Painel.PreProcessMessage(Message.Create(Painel.Handle, &H102, New IntPtr(AscW("c"c)), IntPtr.Zero)))
            ' "c" shows the contact list; index 1 plus Enter inserts an NF, whose first operand
            ' box then opens for M0.
            Evento(Painel, "KeyPress", New KeyPressEventArgs("c"c))
            Contatos.SelectedIndex = 1
            Evento(Contatos, "KeyDown", New KeyEventArgs(Keys.Enter))
            Digitar(G, 1, "M0")
            Assert.Equal("NF M0%M0", Celula(G, 0, 1))
            ' L on an empty cell, read by the key scanner while the window is active, links it down.
            G.Seleciona_Simbolo(3, 6)
            Evento(Painel, "KeyDown", New KeyEventArgs(Keys.L))
            Evento(Painel, "KeyPress", New KeyPressEventArgs("l"c))
            Evento(Painel, "KeyUp", New KeyEventArgs(Keys.L))
            ' The scanner acts on its own timer, so the test waits until the link under cell (3,
            ' 6), pair 64–74, appears.
            CLPSimulado.Esperar(Function() G.Grupos.Any(Function(N) N.No1 = 64 And N.No2 = 74))
            G.Seleciona_Simbolo(1, 1)
            Evento(Painel, "KeyPress", New KeyPressEventArgs("b"c))
            Assert.True(Blocos.Visible)
            ' The key scanner is off while the block list is open.
            Assert.False(Teclado.Enabled)
            Evento(Blocos, "KeyDown", New KeyEventArgs(Keys.Escape))
            Assert.False(Blocos.Visible)
            Assert.True(Teclado.Enabled)
            Evento(Painel, "KeyPress", New KeyPressEventArgs("b"c))
            ' The block is chosen by text, so the test does not depend on the list order; the new
            ' TON shows four unset operands.
            Blocos.SelectedIndex = Blocos.Items.IndexOf("TON")
            Evento(Blocos, "KeyDown", New KeyEventArgs(Keys.Enter))
            Assert.Equal("TON ? ? ? ?", Celula(G, 1, 1))
            Assert.True(Teclado.Enabled)
        Finally
            Fechar(J)
        End Try
    End Sub

    <Fact>
    Public Sub An_operand_is_checked_against_the_project_variables_refused_with_the_message_or_stored()
        Dim J = Abrir()
        Try
            Dim G As Ladder.Ladder = Campo(J, "Grid")
            Dim Caixa As TextBox = G.Caixas(1)
            G.Seleciona_Simbolo(0, 1)
            J.tsbNF.PerformClick()
            Digitar(G, 1, "MW0") ' a 16-bit memory: not a bit, refused
            ' Single holds because Abrir cleared Mensagens, so this refusal is the only box so
            ' far.
            Assert.StartsWith("Erro: Tipo de variável não compatível.", Mensagens.Single())
            ' After a refusal, the operand stays "?", its box stays open and the selection does
            ' not move on.
            Assert.Equal("NF ?", Celula(G, 0, 1))
            Assert.True(Caixa.Visible)
            Assert.Equal(0, G.Coluna)
            Digitar(G, 1, "M0")
            ' Once the operand is accepted, the box closes and the selection steps to the next
            ' column.
            Assert.Equal("NF M0%M0", Celula(G, 0, 1))
            Assert.False(Caixa.Visible)
            Assert.Equal(1, G.Coluna)
            ' A constant past the Integer range is refused as out of range.
            G.Seleciona_Simbolo(1, 3)
            J.tsbADD.PerformClick()
            Digitar(G, 1, "MW0")
            ' 99999999999 is above Integer.MaxValue, 2147483647.
            Digitar(G, 2, "99999999999")
            Assert.StartsWith("Erro: Valor inválido.", Mensagens.Last())
        Finally
            Fechar(J)
        End Try
    End Sub

    <Fact>
    Public Sub A_comment_typed_on_its_row_survives_a_repaint_and_is_kept()
        Dim J = Abrir()
        Try
            Dim G As Ladder.Ladder = Campo(J, "Grid")
            Dim Caixa As TextBox = G.Caixas(9)
            G.Seleciona_Simbolo(0, 2)
            J.tsbInsCometario.PerformClick()
            ' A printable key on the grid starts the comment text with that letter; the rest is
            ' appended to the box as typing would add it.
            Evento(G.Controls.Find("Panel1", True)(0), "KeyPress", New KeyPressEventArgs("P"c))
            Caixa.AppendText("artida")
            ' The repaint must leave the typed text in the box.
            G.RedesenhaTela()
            Assert.Equal("Partida", Caixa.Text)
            ' After the selection leaves row 2, the text is found in the comment symbol's Valor.
            G.Seleciona_Simbolo(0, 3)
            Assert.Equal("Partida", G.Simbolos(0, 2).Valor)
        Finally
            Fechar(J)
        End Try
    End Sub

    <Fact>
    Public Sub Rows_columns_vertical_links_and_deletions_from_the_menus_and_toolbar()
        Dim J = Abrir()
        Try
            Dim G As Ladder.Ladder = Campo(J, "Grid")
            ' Liga checks for link pair 21–31, which both the down link and the up link drawn
            ' below produce.
            Dim Liga = Function() G.Grupos.Any(Function(N) N.No1 = 21 And N.No2 = 31)
            G.Seleciona_Simbolo(0, 1)
            J.tsbNA.PerformClick()
            Digitar(G, 1, "ED1")
            G.Seleciona_Simbolo(0, 1)
            ' The two items add a row each, taking the grid from 20 rows to 22, and the contact
            ' ends up on row 2 with row 1 empty.
            J.LinhaToolStripMenuItem1.PerformClick()
            J.NovaLinhaToolStripMenuItem.PerformClick()
            Assert.Equal(22, G.Linhas)
            Assert.Equal("NOP NA ED1%I0", Celula(G, 0, 1) & " " & Celula(G, 0, 2))
            G.Seleciona_Simbolo(0, 2)
            ' A down link is drawn at (8, 2) so that the column insert below has a link at the
            ' right edge to handle.
            G.Seleciona_Simbolo(8, 2)
            J.ConexãoVerticalParaBaixoToolStripMenuItem.PerformClick()
            G.Seleciona_Simbolo(0, 2)
            ' Inserting a column at (0, 2) moves the contact to column 1.
            J.tbsInserirColuna.PerformClick()
            Assert.Equal("NOP NA ED1%I0", Celula(G, 0, 2) & " " & Celula(G, 1, 2))
            ' The link at the right of column 8 has no column to move to: it goes, and does not
            ' wrap to node 30 of the next row.
            Assert.DoesNotContain(G.Grupos, Function(N) N.No1 = 29 Or N.No1 = 30)
            J.ConexãoVerticalParaBaixoToolStripMenuItem.PerformClick()
            Assert.True(Liga())
            J.ApagarToolStripMenuItem.PerformClick() ' on the empty cell: its link goes
            Assert.False(Liga())
            G.Seleciona_Simbolo(0, 3)
            ' The up link from (0, 3) makes the same pair as the down link from the row above.
            J.tsbLigVUp.PerformClick()
            Assert.True(Liga())
            J.ApagarLigaçãoAcimaToolStripMenuItem.PerformClick()
            Assert.False(Liga())
            G.Seleciona_Simbolo(1, 2)
            J.ApagarToolStripMenuItem.PerformClick()
            G.Seleciona_Simbolo(0, 4)
            J.ComentárioToolStripMenuItem.PerformClick()
            Assert.Equal("Comentario", Celula(G, 0, 4))
            J.ApagarComentárioToolStripMenuItem.PerformClick()
            ' Both the contact and the comment are gone, leaving empty cells.
            Assert.Equal("NOP NOP", Celula(G, 1, 2) & " " & Celula(G, 0, 4))
            ' Removes one row, taking the grid from 22 rows to 21.
            J.tsbExcluirLinha.PerformClick()
            Assert.Equal(21, G.Linhas)
        Finally
            Fechar(J)
        End Try
    End Sub

    <Fact>
    Public Sub A_line_copied_in_the_one_line_mode_is_pasted_with_its_links_on_a_clean_line()
        Dim J = Abrir()
        Try
            Dim G As Ladder.Ladder = Campo(J, "Grid")
            G.Seleciona_Simbolo(0, 1)
            J.tsbNA.PerformClick()
            Digitar(G, 1, "ED1")
            ' Accepting the operand moved the selection to column 1, so the coil lands at (1, 1).
            J.tsbBobina.PerformClick()
            Digitar(G, 1, "SD1")
            G.Seleciona_Simbolo(0, 1)
            ' Draws the down link at (0, 1), which must travel with the copied line.
            J.tsbLigVDown.PerformClick()
            J.cmbCopiar.SelectedIndex = 2 ' "1 linha"
            J.tsbCopiar.PerformClick()
            G.Seleciona_Simbolo(0, 3)
            J.ColarToolStripMenuItem.PerformClick()
            ' The paste adds a row, taking the grid from 20 rows to 21.
            Assert.Equal(21, G.Linhas)
            Assert.Equal("NA ED1%I0 SAIDA SD1%Q0", Celula(G, 0, 3) & " " & Celula(G, 1, 3))
            ' The link copied from row 1 reappears on the pasted line as pair 31–41.
            Assert.Contains(G.Grupos, Function(N) N.No1 = 31 And N.No2 = 41)
        Finally
            Fechar(J)
        End Try
    End Sub

    <Fact>
    Public Sub Undo_and_redo_from_the_Editar_menu_restore_the_grid()
        Dim J = Abrir()
        Try
            Dim G As Ladder.Ladder = Campo(J, "Grid")
            G.Seleciona_Simbolo(0, 1)
            J.tsbNA.PerformClick()
            Digitar(G, 1, "ED1")
            G.Seleciona_Simbolo(0, 1)
            J.ApagarToolStripMenuItem.PerformClick()
            G.Seleciona_Simbolo(0, 2)
            ' Three steps are made to be undone in reverse order: the insert, the symbol deletion,
            ' and the row deletion (20 to 19).
            J.ApagarLinhaToolStripMenuItem.PerformClick()
            Assert.Equal(19, G.Linhas)
            ' The first undo restores the row and the second the contact; the redo then repeats
            ' the deletion of the contact.
            J.DesafToolStripMenuItem.PerformClick()
            Assert.Equal(20, G.Linhas)
            J.DesafToolStripMenuItem.PerformClick()
            Assert.Equal("NA ED1%I0", Celula(G, 0, 1))
            J.RefazerShiftCtrlzToolStripMenuItem.PerformClick()
            Assert.Equal("NOP", Celula(G, 0, 1))
        Finally
            Fechar(J)
        End Try
    End Sub

    <Fact>
    Public Sub Zoom_in_and_out_from_the_Exibir_menu_and_the_toolbar()
        Dim J = Abrir()
        Try
            Dim G As Ladder.Ladder = Campo(J, "Grid")
            J.LadderToolStripMenuItem.PerformClick()
            J.ToolStripButton7.PerformClick()
            Assert.Equal(New Size(110, 45), G.Celula.Size)
            J.TagsToolStripMenuItem.PerformClick()
            J.ToolStripButton8.PerformClick()
            Assert.Equal(New Size(70, 35), G.Celula.Size)
        Finally
            Fechar(J)
        End Try
    End Sub

    <Fact>
    Public Sub Scrolling_up_from_the_second_row_stops_at_the_first()
        Dim J = Abrir()
        Try
            Dim G As Ladder.Ladder = Campo(J, "Grid")
            G.PrimeiraLinha = 1
            ' OnScroll is protected, so it is invoked by reflection with old value 3 and new value
            ' 0; from row 1, a small decrement must land on row 0 and go no lower.
            GetType(ScrollableControl).GetMethod("OnScroll", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(G, {New ScrollEventArgs(ScrollEventType.SmallDecrement, 3, 0, ScrollOrientation.VerticalScroll)})
            Assert.Equal(0, G.PrimeiraLinha)
        Finally
            Fechar(J)
        End Try
    End Sub

    <Fact>
    Public Sub Find_from_the_Editar_menu_selects_each_symbol_that_holds_the_variable_in_turn()
        Dim J = Abrir()
        Try
            Dim G As Ladder.Ladder = Campo(J, "Grid")
            G.Seleciona_Simbolo(0, 1)
            J.tsbNA.PerformClick()
            Digitar(G, 1, "ED1")
            G.Seleciona_Simbolo(3, 4)
            J.tsbNF.PerformClick()
            Digitar(G, 1, "ED1")
            G.Seleciona_Simbolo(6, 6)
            ' The search starts from (6, 6), which lies after both matches in row order.
            J.LocalizarToolStripMenuItem.PerformClick()
            ' loc is a private field of the window.
            Dim Loc As LadderAlravia.frmLocalizar = Campo(J, "loc")
            Assert.True(Loc.Visible)
            ' Before rdbNome is checked, %I0 is matched against the address that the ED1 operands
            ' resolved to.
            Loc.txtValor.Text = "%I0"
            ' Nothing follows (6, 6), so the search wraps to the first match, (0, 1), and the next
            ' press goes on to (3, 4).
            Loc.btnProximo.PerformClick()
            Assert.Equal("0,1", G.Coluna & "," & G.Linha)
            Loc.btnProximo.PerformClick()
            Assert.Equal("3,4", G.Coluna & "," & G.Linha)
            Loc.rdbNome.Checked = True
            Loc.txtValor.Text = "ED1"
            ' Searching by the name ED1, the next match after (3, 4) wraps back to (0, 1).
            Loc.btnProximo.PerformClick()
            Assert.Equal("0,1", G.Coluna & "," & G.Linha)
        Finally
            Fechar(J)
        End Try
    End Sub

End Class
