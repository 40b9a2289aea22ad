' Implements a ladder-diagram editor control: a grid of Simbolo cells, indexed (column, row) and
' drawn on Panel1, that the user fills with contacts, outputs, links and function blocks through
' the keyboard, the mouse, two drop-down lists and context-menu items. Keyboard commands take two
' steps: a worker thread (VarreTeclado) polls key state and posts one code in TeclaPressiona, and
' Timer1_Tick acts on that code on the UI thread and clears it, which lets the worker post the
' next one. Editing routines refuse to act in monitoring mode, most take an undo snapshot with
' GuardarAcao first, and they hand the grid to module routines that receive Me and redraw.
' Selection changes go through Seleciona_Simbolo, which commits a pending edit on the old cell and
' scrolls with Exibe_Simbolo. Up to three snapshots of Simbolos and Grupos feed DesfazerAcao and
' RefazerAcao.
Imports CLP
Imports CLP.modEstrutura
Imports CLP.modEnum
''' <summary>
''' Serializar and Deserializar move the grid in and out through a Collection rather than the
''' control as a whole.
''' </summary>
<Serializable()> _
Public Class Ladder

#Region "Variáveis"
    ''' <summary>
    ''' Cell size in pixels, used for every pixel-to-cell conversion: with the 80 x 40 default, cell
    ''' (2, 3) starts at x = 2 * 80 + Margem_E = 190 and y = 3 * 40 + Margem_S = 140.
    ''' </summary>
    Public Celula As New Rectangle(0, 0, 80, 40) 'Medidas de cada célula
    ''' <summary>
    ''' Margem_E and Margem_S offset the grid inside Panel1 for clicks and for placing the drop-down
    ''' lists; all four margins add to the panel size, so 10 columns give 10 * 80 + 30 + 20 = 850
    ''' pixels of width.
    ''' </summary>
    Public Margem_E As Short = 30 'Margens de cada sub-rotina
    Public Margem_D As Short = 20
    Public Margem_S As Short = 20
    Public Margem_I As Short = 20
    Public FontePequena As New Font("arial", 7, FontStyle.Regular, GraphicsUnit.Point, 1) 'Para simbolos pequenos
    Public FonteMedia As New Font("arial", 8, FontStyle.Regular, GraphicsUnit.Point, 1) 'Para os símbolos
    Public FonteGrande As New Font("arial", 9, FontStyle.Regular, GraphicsUnit.Point, 1) 'Para comentário'
    Public Traco As New Pen(Color.Black, 2) 'Pincel para o desenho das linhas
    Public Zoom As Byte = 2 'Fator de escala 2,4,8
    ''' <summary>
    ''' Top-left visible cell; Exibe_Simbolo, the scroll handlers and Panel1_GotFocus turn it into
    ''' AutoScrollPosition by multiplying by the cell size.
    ''' </summary>
    Public PrimeiraLinha As Short 'Primeira Linha da tela
    Public PrimeiraColuna As Short 'Primeira Coluna da tela
    ''' <summary>
    ''' The selected cell. Inicializar also uses these two fields as its loop counters, which is why
    ''' it resets them afterwards.
    ''' </summary>
    Public Linha As Short 'Linha do item Selecionado
    Public Coluna As Short 'Coluna do item selecionado
    ''' <summary>
    ''' Previous selection, set by Seleciona_Simbolo so the old cell can be committed and redrawn
    ''' after Linha and Coluna already point at the new one.
    ''' </summary>
    Public Linha_ant As Short
    Public Coluna_ant As Short
    ''' <summary>
    ''' These counts are used as upper bounds: the grid array is declared with them, so it is one
    ''' larger in each dimension (11 x 21 by default), while loops run from 0 to Linhas - 1 and
    ''' Colunas - 1.
    ''' </summary>
    Public Linhas As Short = 20 'Número de linhas da Sub-rotina
    Public Colunas As Short = 10 'nº de Colunas da sub-rotina
    ''' <summary>
    ''' Filled by Inicializar and AbrirDiagramaSalvo with keys "1" to "8" for the operand boxes and
    ''' "9" for the comment box; keys 1 to 8 match the index each box passes to Propriedade_Editada
    ''' on Enter.
    ''' </summary>
    Public Caixas As New Microsoft.VisualBasic.Collection 'Conjunto de textbox utilizadps na edição dos símbolos
    ''' <summary>
    ''' While set, the scanner posts only Esc, mouse moves leave the cursor alone, zoom is refused,
    ''' and the next change of selected cell commits the edit.
    ''' </summary>
    Private Em_Edicao As Boolean 'True se estiver sendo editado algum símbolo
    ''' <summary>
    ''' Replaced as a whole by AbrirDiagramaSalvo, Deserializar and the undo routines, so other code
    ''' should read it through this field rather than keep the array.
    ''' </summary>
    Public Simbolos(Colunas, Linhas) As Simbolo 'Matriz de símbolos, representação gráfica da Sub-rotina
    ''' <summary>
    ''' Slots 1 to 3 hold the grids from before the last three recorded edits, newest in 1; slot 0
    ''' holds the live grid saved by the first undo, for redo. Each slot starts as a 1 x 1 array,
    ''' which DesfazerAcao takes to mean it was never filled.
    ''' </summary>
    Private Simbolos0(0, 0) As Simbolo 'Variável onde será guardado o estado da Sub-rotina antes da ação
    Private Simbolos1(0, 0) As Simbolo
    Private Simbolos2(0, 0) As Simbolo
    Private Simbolos3(0, 0) As Simbolo
    ''' <summary>
    ''' Number of undo steps taken since the last GuardarAcao, from 0 to 3.
    ''' </summary>
    Private Desfazer As Integer = 0
    ''' <summary>
    ''' Kept in step with Simbolos: every snapshot, undo and redo copies the matching Grupos slot
    ''' along with the grid.
    ''' </summary>
    Public Grupos(0) As MesmoNó 'Variável guarda os nós que devem apresentar o mesmo valor
    Public Grupos0(0) As MesmoNó 'Variável guarda os nós que devem apresentar o mesmo valor
    Public Grupos1(0) As MesmoNó
    Public Grupos2(0) As MesmoNó
    Public Grupos3(0) As MesmoNó
    ''' <summary>
    ''' Hand-off between the scanner thread and the UI thread, where 0 means free. VarreTeclado
    ''' writes a code only while it is 0 and then waits; Timer1_Tick reads it and writes 0 back.
    ''' </summary>
    Public TeclaPressiona As Int32 = 0 'Usado como código de representação da tecla sendo pressionada
    Private thrTeclado As Threading.Thread 'Variável usada para executar um processo paralelo ao programa
    ''' <summary>
    ''' Stop flag for VarreTeclado's loop. It is checked between sleeps, so the thread leaves its
    ''' loop within about 80 + 50 ms after it is set.
    ''' </summary>
    Private FinalizarThread As Boolean 'Utilizado para parar o Thread
    ''' <summary>
    ''' Pixel offset of the mouse inside its cell, computed by Panel1_MouseMove.
    ''' </summary>
    Private Modulo As Int32 'Módulo conta que será usado mais a frente
    ''' <summary>
    ''' Chooses what Ctrl_C copies and whether Ctrl_V needs an empty cell or a clean row.
    ''' </summary>
    Private Modo_Copia As enuModo_Copiar 'Modo de cópia de símbolos
    ''' <summary>
    ''' Loaded from liga_v.cur in the application folder when the control is built. MouseMove shows
    ''' it near a cell's right edge, and MouseClick compares Me.Cursor against this same instance to
    ''' decide on a vertical link.
    ''' </summary>
    Private CursorV As New Cursor(My.Application.Info.DirectoryPath & "\liga_v.cur")
    ''' <summary>
    ''' When set, the editing routines do nothing, and a double click raises ForcarVariavel instead
    ''' of opening the property boxes.
    ''' </summary>
    Private Monitoramento As Boolean
    Private ForcarVar As EventHandler
    ''' <summary>
    ''' Raised by a double click in monitoring mode, carrying the operand collection of the selected
    ''' symbol.
    ''' </summary>
    Public Event ForcarVariavel(ByVal var As Collection)
#End Region

#Region "propriedades"
    ''' <summary>
    ''' Setting the mode in either direction also raises FinalizarThread, which stops the keyboard
    ''' scanner; Selecionar restarts it only when monitoring is off.
    ''' </summary>
    Public Property Monitoramento_() As Boolean
        Get
            Return Monitoramento
        End Get
        Set(ByVal Valor As Boolean)
            Monitoramento = Valor
            FinalizarThread = True
        End Set
    End Property
    Public Property Modo_Copia_() As enuModo_Copiar
        Get
            Return Modo_Copia
        End Get
        Set(ByVal Valor As enuModo_Copiar)
            Modo_Copia = Valor
        End Set
    End Property
    ''' <summary>
    ''' Microsoft.VisualBasic.Collection is 1-based, so item 1 is the symbol grid, item 2 the groups
    ''' and item 3 the control name; Deserializar relies on this order.
    ''' </summary>
    Function Serializar() As Microsoft.VisualBasic.Collection
        Return New Microsoft.VisualBasic.Collection From {Simbolos, Grupos, Me.Name}
    End Function
    ''' <summary>
    ''' Whole rows that fit in the control's height: 400 pixels / 40 gives 10.
    ''' </summary>
    Public Property LinhasPorTela As Integer
        Get

            Return Me.Height / Celula.Height
        End Get
        Set(ByVal Valor As Integer)

        End Set
    End Property

#End Region

#Region "Métodos"

    ''' <summary>
    ''' Reads items 1 and 2 in Serializar's order and ignores the name. Unlike AbrirDiagramaSalvo,
    ''' it leaves Linhas, Colunas and the panel size as they are.
    ''' </summary>
    Sub Deserializar(ByVal Dados As Microsoft.VisualBasic.Collection)
        Simbolos = Dados(1)
        Grupos = Dados(2)
    End Sub

    ''' <summary>
    ''' Stops the scanner loop and Timer1, as Finalizar does, so the worker thread leaves its loop
    ''' and no tick acts on a disposed control.
    ''' </summary>
    Private Sub Grid_ladder_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        FinalizarThread = True
        Timer1.Enabled = False
    End Sub

    ''' <summary>
    ''' Typed letters and digits start an edit on the selected cell. Outside monitoring mode every
    ''' other character is swallowed; in monitoring mode the handler does nothing.
    ''' </summary>
    Private Sub Panel1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Panel1.KeyPress
        If Not Monitoramento Then
            If Char.IsLetter(e.KeyChar) Or Char.IsNumber(e.KeyChar) Then
                ' C on an empty (NOP) cell opens the contacts list over the cell. DeSelecionar
                ' stops the scanner while the list is open, and the list handlers restart it
                ' through Selecionar.
                If (e.KeyChar = "c" Or e.KeyChar = "C") And Simbolos(Coluna, Linha).Classe = enuClasse_do_simbolo.NOP Then
                    Em_Edicao = True
                    Dim localizacao As New Drawing.Point
                    cmbContatos.Width = Celula.Width - 4

                    Call Desenha_Coluna_Linha(Coluna, Linha, Me)
                    ' Centres the list vertically in the cell: for cell (2, 3), X is 2 * 80 + 30 +
                    ' 2 = 192 and Y is 3 * 40 + 20 plus half the difference between the cell and
                    ' list heights.
                    localizacao.X = Coluna * Celula.Width + Margem_E + 2
                    localizacao.Y = Linha * Celula.Height + Margem_S + (Celula.Height / 2 - cmbContatos.Height / 2)
                    Call DeSelecionar()
                    cmbContatos.Location = localizacao
                    cmbContatos.MaxDropDownItems = cmbContatos.Items.Count
                    cmbContatos.Visible = True
                    ' Opening the list at once with no item chosen means a DropDownClosed with no
                    ' choice inserts nothing, because of the SelectedIndex >= 0 test there.
                    cmbContatos.DroppedDown = True
                    cmbContatos.SelectedIndex = -1
                    cmbContatos.Focus()
                ElseIf (e.KeyChar = "B" Or e.KeyChar = "b") And Simbolos(Coluna, Linha).Classe = enuClasse_do_simbolo.NOP Then
                    Em_Edicao = True
                    Dim localizacao As New Drawing.Point
                    cmbContatos.Width = Celula.Width - 4
                    localizacao.X = Coluna * Celula.Width + Margem_E + 2
                    localizacao.Y = Linha * Celula.Height + Margem_S + (Celula.Height / 2 - cmbContatos.Height / 2)
                    Call DeSelecionar()
                    cmbBlocos.Location = localizacao
                    cmbBlocos.MaxDropDownItems = cmbBlocos.Items.Count
                    cmbBlocos.Visible = True
                    cmbBlocos.DroppedDown = True
                    cmbBlocos.SelectedIndex = -1
                    cmbBlocos.Focus()
                ElseIf Simbolos(Coluna, Linha).Classe <> enuClasse_do_simbolo.NOP And Simbolos(Coluna, Linha).Classe <> enuClasse_do_simbolo.Comentario Then
                    Call Habilita_Propriedade(Me)
                    Em_Edicao = True
                    TextBox1.SelectionStart = 0
                    TextBox1.SelectionLength = TextBox1.TextLength
                ElseIf Simbolos(Coluna, Linha).Classe = enuClasse_do_simbolo.Comentario Then
                    Call Habilita_Propriedade(Me)
                    Em_Edicao = True
                    txtComent.Text = e.KeyChar
                    txtComent.SelectionStart = txtComent.TextLength
                End If

            Else
                ' Marking the character handled discards it. The key's state for the scanner was
                ' already recorded by Panel1_KeyDown.
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Letters and digits typed on the grid belong to Panel1_KeyPress, not to the form's mnemonics:
    ''' Mono's tool strips answer their mnemonics (Copy, Save...) without Alt, so "c" would copy.
    ''' </summary>
    Protected Overrides Function ProcessDialogChar(ByVal charCode As Char) As Boolean
        If Panel1.Focused And (Char.IsLetter(charCode) Or Char.IsNumber(charCode)) Then Return False
        Return MyBase.ProcessDialogChar(charCode)
    End Function

    ''' <summary>
    ''' The key state modKeyState.GetKeyState answers from for the scanner: a key is down from its
    ''' KeyDown to its KeyUp, and every key is up once the panel loses the focus (its KeyUp then
    ''' goes elsewhere). Arrow keys are input keys here, so they reach KeyDown.
    ''' </summary>
    Private Sub Panel1_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles Panel1.PreviewKeyDown
        If e.KeyCode >= Keys.Left And e.KeyCode <= Keys.Down Then e.IsInputKey = True
    End Sub

    Private Sub Panel1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Panel1.KeyDown
        ' KeyValue is masked to its low byte so that it indexes the key-state arrays.
        ' TeclasNaoLidas is not cleared by KeyUp, so a press shorter than a poll is still recorded
        ' after the key is released; in this class only LostFocus clears it.
        TeclasPressionadas(e.KeyValue And 255) = True
        TeclasNaoLidas(e.KeyValue And 255) = True
    End Sub

    ''' <summary>
    ''' The comment box has no Esc handler of its own: Esc there ends the edit through the scanner
    ''' (Timer1_Tick case 27), so the key state it reads must see that key too.
    ''' </summary>
    Private Sub txtComent_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtComent.KeyDown
        If e.KeyCode = Keys.Escape Then TeclasNaoLidas(27) = True
    End Sub

    Private Sub Panel1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Panel1.KeyUp
        TeclasPressionadas(e.KeyValue And 255) = False
    End Sub

    Private Sub Panel1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel1.LostFocus
        Array.Clear(TeclasPressionadas, 0, TeclasPressionadas.Length)
        Array.Clear(TeclasNaoLidas, 0, TeclasNaoLidas.Length)
    End Sub

    Private Sub Panel1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel1.GotFocus
        ' Re-applies the scroll position kept in PrimeiraColuna and PrimeiraLinha each time the
        ' panel takes the focus.
        Me.AutoScrollPosition = New Drawing.Point(PrimeiraColuna * Celula.Width, PrimeiraLinha * Celula.Height)
    End Sub

    Private Sub Panel1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel1.MouseClick
        ' Integer division maps pixels to a cell: a click at (195, 105) gives column (195 - 30) \
        ' 80 = 2 and row (105 - 20) \ 40 = 2. The \ operator truncates toward zero, so a click in
        ' the left or top margin still maps to column or row 0.
        Dim coluna_ As Integer = (e.X - Margem_E) \ Celula.Width
        Dim linha_ As Integer = (e.Y - Margem_S) \ Celula.Height


        ' A click toggles a vertical link only when MouseMove has shown the link cursor, outside
        ' edit and monitoring modes, and away from the margins.
        If Not Monitoramento And Not Em_Edicao Then
            If e.X > Margem_E And e.Y > Margem_S Then
                If Me.Cursor = CursorV Then
                    Call Liga_Des_Vert(coluna_, linha_, Me)
                    Call Redesenha_regiao(linha_, Me)
                    Call Cancelar_Edicao(Me)
                End If
            End If
        End If

        ' The click then selects the cell, which commits an open edit on a different cell before
        ' Em_Edicao is cleared.
        Call Seleciona_Simbolo(coluna_, linha_)
        Em_Edicao = False
        Panel1.Focus()

    End Sub

    ''' <summary>
    ''' A double click follows the MouseClick that already selected the cell, so Coluna and Linha
    ''' name the clicked symbol in both branches.
    ''' </summary>
    Private Sub Panel1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel1.MouseDoubleClick
        If Not Monitoramento Then
            Call Habilita_Propriedade(Me)
            Em_Edicao = True
        Else
            RaiseEvent ForcarVariavel(Simbolos(Coluna, Linha).Operandos)
        End If
    End Sub

    Private Sub Panel1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel1.MouseMove
        If Not Monitoramento And Not Em_Edicao Then
            ' The cursor switches when the mouse is within 8% of the cell width (6.4 pixels at 80)
            ' of a cell's right edge. For x = 105 the offset is 75 and 80 - 75 = 5 < 6.4, so
            ' CursorV is shown; for x = 100 the offset is 70, leaving 10, and the default cursor
            ' returns.
            Modulo = (e.X - Margem_E) Mod Celula.Width
            If Celula.Width - Modulo < Celula.Width * 0.08 Then
                Me.Cursor = CursorV
            Else
                Me.Cursor = Cursors.Default
            End If
        End If
    End Sub

    Private Sub Panel1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        ' Every paint redraws from the first visible row and then draws the selection frame on
        ' top.
        Call Redesenha_Tela(PrimeiraLinha, Me)
        Call Desenha_Selecao(Coluna, Linha, Me)
    End Sub


    Private Sub Ladder_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseWheel
        ' The scroll value as a fraction of its maximum picks the first row: a value of 10 out of
        ' 20, with 20 rows, gives row 10, which then becomes the selection at column 0.
        PrimeiraLinha = (Me.VerticalScroll.Value / Me.VerticalScroll.Maximum) * Linhas  ' Determina a primeira linha da janela
        Call Seleciona_Simbolo(0, PrimeiraLinha)
    End Sub

    Private Sub Ladder_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles MyBase.Scroll

        If e.ScrollOrientation = ScrollOrientation.VerticalScroll Then
            ' Scrolling down adds three rows at a time while the first row is not past the
            ' proportional position plus one; scrolling up removes three at a time, but never
            ' below 0.
            If e.OldValue < e.NewValue Then
                If PrimeiraLinha < (Me.VerticalScroll.Value / Me.VerticalScroll.Maximum) * Linhas + 1 Then PrimeiraLinha += 3
            Else
                If PrimeiraLinha > 0 Then PrimeiraLinha = Math.Max(PrimeiraLinha - 3, 0)
            End If
        Else
            ' Horizontal scrolling is proportional: NewValue 400 of a maximum 800, with 10
            ' columns, makes column 5 the first visible one.
            PrimeiraColuna = (e.NewValue / Me.HorizontalScroll.Maximum) * Colunas
        End If
        ' Selecting the top-left visible cell makes the selection follow the view.
        Call Seleciona_Simbolo(PrimeiraColuna, PrimeiraLinha)
    End Sub

#Region "Contatos"
    Private Sub TextBox1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.GotFocus
        ' Selecting all the text on focus means the first key typed replaces the old operand;
        ' boxes 2 to 8 do the same.
        TextBox1.Select(0, TextBox1.Text.Length)
    End Sub

    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        ' Enter commits box 1, whose index matches its Caixas key. Only when Propriedade_Editada
        ' accepts the value does the selection move one cell right and the edit end; otherwise
        ' Em_Edicao stays set.
        If e.KeyCode = Keys.Enter Then
            If Propriedade_Editada(Coluna, Linha, 1, Me) Then
                Call Seleciona_Simbolo(Coluna + 1, Linha)
                Em_Edicao = False
            End If
        ElseIf e.KeyCode = Keys.Escape Then
            Call Cancelar_Edicao(Me)
            Call Seleciona_Simbolo(Coluna, Linha)
            Em_Edicao = False
        End If
    End Sub
    ''' <summary>
    ''' Boxes 2 to 8 repeat box 1's handlers, each passing its own index to Propriedade_Editada.
    ''' </summary>
    Private Sub TextBox2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.GotFocus
        TextBox2.Select(0, TextBox2.Text.Length)
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown

        If e.KeyCode = Keys.Enter Then
            If Propriedade_Editada(Coluna, Linha, 2, Me) Then
                Call Seleciona_Simbolo(Coluna + 1, Linha)
                Em_Edicao = False
            End If
        ElseIf e.KeyCode = Keys.Escape Then
            Call Cancelar_Edicao(Me)
            Call Seleciona_Simbolo(Coluna, Linha)
            Em_Edicao = False
        End If
    End Sub
    Private Sub TextBox3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.GotFocus
        TextBox3.Select(0, TextBox3.Text.Length)
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Propriedade_Editada(Coluna, Linha, 3, Me) Then
                Call Seleciona_Simbolo(Coluna + 1, Linha)
                Em_Edicao = False
            End If
        ElseIf e.KeyCode = Keys.Escape Then
            Call Cancelar_Edicao(Me)
            Call Seleciona_Simbolo(Coluna, Linha)
            Em_Edicao = False
        End If
    End Sub
    Private Sub TextBox4_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.GotFocus
        TextBox4.Select(0, TextBox4.Text.Length)
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Propriedade_Editada(Coluna, Linha, 4, Me) Then
                Call Seleciona_Simbolo(Coluna + 1, Linha)
                Em_Edicao = False
            End If
        ElseIf e.KeyCode = Keys.Escape Then
            Call Cancelar_Edicao(Me)
            Call Seleciona_Simbolo(Coluna, Linha)
            Em_Edicao = False
        End If
    End Sub
    Private Sub TextBox5_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.GotFocus
        TextBox5.Select(0, TextBox5.Text.Length)
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Propriedade_Editada(Coluna, Linha, 5, Me) Then
                Call Seleciona_Simbolo(Coluna + 1, Linha)
                Em_Edicao = False
            End If
        ElseIf e.KeyCode = Keys.Escape Then
            Call Cancelar_Edicao(Me)
            Call Seleciona_Simbolo(Coluna, Linha)
            Em_Edicao = False
        End If
    End Sub
    Private Sub TextBox6_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.GotFocus
        TextBox6.Select(0, TextBox6.Text.Length)
    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Propriedade_Editada(Coluna, Linha, 6, Me) Then
                Call Seleciona_Simbolo(Coluna + 1, Linha)
                Em_Edicao = False
            End If
        ElseIf e.KeyCode = Keys.Escape Then
            Call Cancelar_Edicao(Me)
            Call Seleciona_Simbolo(Coluna, Linha)
            Em_Edicao = False
        End If
    End Sub
    Private Sub TextBox7_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.GotFocus
        TextBox7.Select(0, TextBox7.Text.Length)
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Propriedade_Editada(Coluna, Linha, 7, Me) Then
                Call Seleciona_Simbolo(Coluna + 1, Linha)
                Em_Edicao = False
            End If
        ElseIf e.KeyCode = Keys.Escape Then
            Call Cancelar_Edicao(Me)
            Call Seleciona_Simbolo(Coluna, Linha)
            Em_Edicao = False
        End If
    End Sub
    Private Sub TextBox8_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.GotFocus
        TextBox8.Select(0, TextBox8.Text.Length)
    End Sub

    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Propriedade_Editada(Coluna, Linha, 8, Me) Then
                Call Seleciona_Simbolo(Coluna + 1, Linha)
                Em_Edicao = False
            End If
        ElseIf e.KeyCode = Keys.Escape Then
            Call Cancelar_Edicao(Me)
            Call Seleciona_Simbolo(Coluna, Linha)
            Em_Edicao = False
        End If
    End Sub

#End Region
#Region "Contatos"

    ''' <summary>
    ''' The Visible test makes the insert happen once: whichever of this event and
    ''' cmbContatos_KeyDown runs first hides the list, and the other then does nothing.
    ''' </summary>
    Private Sub cmbContatos_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbContatos.DropDownClosed
        If cmbContatos.SelectedIndex >= 0 And cmbContatos.Visible Then
            cmbContatos.Visible = False
            ' Restarts the scanner that was stopped when the list opened, before the insert so
            ' that the new symbol's operand box keeps the focus.
            Call Selecionar()
            ' Index 0 inserts an NA contact, 1 an NF contact, 2 a SAIDA output and 3 a horizontal
            ' link; the order of the list's items must stay in step with these numbers.
            Select Case cmbContatos.SelectedIndex
                Case 0
                    Call Novo_Simbolo(enuTipo_de_simbolo.NA, enuClasse_do_simbolo.Contato)
                Case 1
                    Call Novo_Simbolo(enuTipo_de_simbolo.NF, enuClasse_do_simbolo.Contato)
                Case 2
                    Call Novo_Simbolo(enuTipo_de_simbolo.SAIDA, enuClasse_do_simbolo.Saida)
                Case 3
                    Call Ligacao_Horizontal()
                ' Any other index ends the edit without inserting anything.
                Case Else
                    Em_Edicao = False
            End Select
        End If
    End Sub

    Private Sub cmbContatos_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbContatos.KeyDown
        If e.KeyCode = Keys.Enter Then

            ' Where DropDownClosed comes first (Mono), it has already inserted and hidden the list.
            If cmbContatos.SelectedIndex >= 0 And cmbContatos.Visible Then

                cmbContatos.Visible = False
                ' Restarts the scanner stopped when the list opened, before the insert so that
                ' the new symbol's operand box keeps the focus.
                Call Selecionar()
                Select Case cmbContatos.SelectedIndex
                    Case 0
                        Call Novo_Simbolo(enuTipo_de_simbolo.NA, enuClasse_do_simbolo.Contato)
                    Case 1
                        Call Novo_Simbolo(enuTipo_de_simbolo.NF, enuClasse_do_simbolo.Contato)
                    Case 2
                        Call Novo_Simbolo(enuTipo_de_simbolo.SAIDA, enuClasse_do_simbolo.Saida)
                    Case 3
                        Call Ligacao_Horizontal()
                End Select
            End If
        ElseIf e.KeyCode = Keys.Escape Then
            ' Esc hides the list and gives the focus back to the panel, where the restarted
            ' scanner reads the keys.
            cmbContatos.Visible = False
            Panel1.Focus()
            Em_Edicao = False
            ' Esc leaves the list without a choice; the scanner it stopped starts again.
            Call Selecionar()
        End If

    End Sub


    ''' <summary>
    ''' Unlike the contacts list, the choice here is made by the item's text, so reordering the list
    ''' is harmless, but the texts must match these labels exactly; "SUB" maps to SUBB and "CALL" to
    ''' CAL.
    ''' </summary>
    Private Sub cmbBlocos_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbBlocos.DropDownClosed
        If cmbBlocos.SelectedIndex >= 0 And cmbBlocos.Visible Then
            cmbBlocos.Visible = False
            Call Selecionar()
            Select Case cmbBlocos.Items.Item(cmbBlocos.SelectedIndex)
                Case "ADD"
                    Novo_Simbolo(enuTipo_de_simbolo.ADD, enuClasse_do_simbolo.Bloco)
                Case "SUB"
                    Novo_Simbolo(enuTipo_de_simbolo.SUBB, enuClasse_do_simbolo.Bloco)
                Case "MUL"
                    Novo_Simbolo(enuTipo_de_simbolo.MUL, enuClasse_do_simbolo.Bloco)
                Case "DIV"
                    Novo_Simbolo(enuTipo_de_simbolo.DIV, enuClasse_do_simbolo.Bloco)
                Case "CTD"
                    Novo_Simbolo(enuTipo_de_simbolo.CTD, enuClasse_do_simbolo.Bloco)
                Case "CTU"
                    Novo_Simbolo(enuTipo_de_simbolo.CTU, enuClasse_do_simbolo.Bloco)
                Case "TON"
                    Novo_Simbolo(enuTipo_de_simbolo.TON, enuClasse_do_simbolo.Bloco)
                Case "TOF"
                    Novo_Simbolo(enuTipo_de_simbolo.TOF, enuClasse_do_simbolo.Bloco)
                Case "RS"
                    Novo_Simbolo(enuTipo_de_simbolo.RS, enuClasse_do_simbolo.Bloco)
                Case "EQ"
                    Novo_Simbolo(enuTipo_de_simbolo.EQ, enuClasse_do_simbolo.Bloco)
                Case "GT"
                    Novo_Simbolo(enuTipo_de_simbolo.GT, enuClasse_do_simbolo.Bloco)
                Case "LT"
                    Novo_Simbolo(enuTipo_de_simbolo.LT, enuClasse_do_simbolo.Bloco)
                Case "MOVE"
                    Novo_Simbolo(enuTipo_de_simbolo.MOVE, enuClasse_do_simbolo.Bloco)
                Case "RSD"
                    Novo_Simbolo(enuTipo_de_simbolo.RSD, enuClasse_do_simbolo.Bloco)
                Case "WSD"
                    Novo_Simbolo(enuTipo_de_simbolo.WSD, enuClasse_do_simbolo.Bloco)
                Case "PID"
                    Novo_Simbolo(enuTipo_de_simbolo.PID, enuClasse_do_simbolo.Bloco)
                Case "IHM"
                    Novo_Simbolo(enuTipo_de_simbolo.IHM, enuClasse_do_simbolo.Bloco)
                Case "REDE"
                    Novo_Simbolo(enuTipo_de_simbolo.REDE, enuClasse_do_simbolo.Bloco)
                Case "CALL"
                    Novo_Simbolo(enuTipo_de_simbolo.CAL, enuClasse_do_simbolo.Bloco)
                Case "PULSO"
                    Novo_Simbolo(enuTipo_de_simbolo.PULSO, enuClasse_do_simbolo.Bloco)
                ' Text with no match ends the edit without inserting anything.
                Case Else
                    Em_Edicao = False
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Same mapping as DropDownClosed, and each Exit Sub ends the handler right after the insert.
    ''' Text with no match here leaves Em_Edicao as the key press set it.
    ''' </summary>
    Private Sub cmbBlocos_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbBlocos.KeyDown
        If e.KeyCode = Keys.Enter Then
            If cmbBlocos.SelectedIndex >= 0 And cmbBlocos.Visible Then
                cmbBlocos.Visible = False
                ' The list is hidden before inserting, so the later DropDownClosed event does
                ' nothing. The scanner is restarted here instead, as for cmbContatos.
                Call Selecionar()
                Select Case cmbBlocos.Items.Item(cmbBlocos.SelectedIndex)
                    Case "ADD"
                        Novo_Simbolo(enuTipo_de_simbolo.ADD, enuClasse_do_simbolo.Bloco)
                        Exit Sub
                    Case "SUB"
                        Novo_Simbolo(enuTipo_de_simbolo.SUBB, enuClasse_do_simbolo.Bloco)
                        Exit Sub
                    Case "MUL"
                        Novo_Simbolo(enuTipo_de_simbolo.MUL, enuClasse_do_simbolo.Bloco)
                        Exit Sub
                    Case "DIV"
                        Novo_Simbolo(enuTipo_de_simbolo.DIV, enuClasse_do_simbolo.Bloco)
                        Exit Sub
                    Case "CTD"
                        Novo_Simbolo(enuTipo_de_simbolo.CTD, enuClasse_do_simbolo.Bloco)
                        Exit Sub
                    Case "CTU"
                        Novo_Simbolo(enuTipo_de_simbolo.CTU, enuClasse_do_simbolo.Bloco)
                        Exit Sub
                    Case "TON"
                        Novo_Simbolo(enuTipo_de_simbolo.TON, enuClasse_do_simbolo.Bloco)
                        Exit Sub
                    Case "TOF"
                        Novo_Simbolo(enuTipo_de_simbolo.TOF, enuClasse_do_simbolo.Bloco)
                        Exit Sub
                    Case "RS"
                        Novo_Simbolo(enuTipo_de_simbolo.RS, enuClasse_do_simbolo.Bloco)
                        Exit Sub
                    Case "EQ"
                        Novo_Simbolo(enuTipo_de_simbolo.EQ, enuClasse_do_simbolo.Bloco)
                        Exit Sub
                    Case "GT"
                        Novo_Simbolo(enuTipo_de_simbolo.GT, enuClasse_do_simbolo.Bloco)
                        Exit Sub
                    Case "LT"
                        Novo_Simbolo(enuTipo_de_simbolo.LT, enuClasse_do_simbolo.Bloco)
                        Exit Sub
                    Case "MOVE"
                        Novo_Simbolo(enuTipo_de_simbolo.MOVE, enuClasse_do_simbolo.Bloco)
                        Exit Sub
                    Case "RSD"
                        Novo_Simbolo(enuTipo_de_simbolo.RSD, enuClasse_do_simbolo.Bloco)
                        Exit Sub
                    Case "WSD"
                        Novo_Simbolo(enuTipo_de_simbolo.WSD, enuClasse_do_simbolo.Bloco)
                        Exit Sub
                    Case "PID"
                        Novo_Simbolo(enuTipo_de_simbolo.PID, enuClasse_do_simbolo.Bloco)
                        Exit Sub
                    Case "IHM"
                        Novo_Simbolo(enuTipo_de_simbolo.IHM, enuClasse_do_simbolo.Bloco)
                        Exit Sub
                    Case "REDE"
                        Novo_Simbolo(enuTipo_de_simbolo.REDE, enuClasse_do_simbolo.Bloco)
                        Exit Sub
                    Case "CALL"
                        Novo_Simbolo(enuTipo_de_simbolo.CAL, enuClasse_do_simbolo.Bloco)
                        Exit Sub
                    Case "PULSO"
                        Novo_Simbolo(enuTipo_de_simbolo.PULSO, enuClasse_do_simbolo.Bloco)
                        Exit Sub
                End Select
            End If
        ElseIf e.KeyCode = Keys.Escape Then
            ' Esc closes the list with no choice; Selecionar also gives the focus back to the
            ' panel.
            cmbBlocos.Visible = False
            Em_Edicao = False
            Call Selecionar()
        End If

    End Sub
#End Region
    ''' <summary>
    ''' Builds an empty diagram: every cell becomes NOP, row 0 becomes the header comment, and the
    ''' edit boxes are registered in Caixas.
    ''' </summary>
    Sub Inicializar()
        ' Linha and Coluna are the selection fields, used here as counters; after the loops they
        ' hold Linhas and Colunas, hence the reset below.
        For Linha = 0 To Linhas - 1
            For Coluna = 0 To Colunas - 1
                Call CriaNOP(Coluna, Linha, Me)
            Next

        Next
        Coluna = 0
        Linha = 0
        Call CriaComnetario(Linha, Me)
        ' Cell (0, 0) carries the text of the header comment.
        Simbolos(0, 0).Valor = "Cabeçalho"
        Caixas.Clear()
        Caixas.Add(TextBox1, "1")
        Caixas.Add(TextBox2, "2")
        Caixas.Add(TextBox3, "3")
        Caixas.Add(TextBox4, "4")
        Caixas.Add(TextBox5, "5")
        Caixas.Add(TextBox6, "6")
        Caixas.Add(TextBox7, "7")
        Caixas.Add(TextBox8, "8")
        Caixas.Add(txtComent, "9")
        ' Panel size from the grid: 10 * 80 + 30 + 20 = 850 wide and 20 * 40 + 20 + 20 = 840 high
        ' with the defaults.
        Panel1.Width = Colunas * Celula.Width + Margem_E + Margem_D
        Panel1.Height = Linhas * Celula.Height + Margem_S + Margem_I
        Me.VerticalScroll.Maximum = Linhas
        txtComent.Height = Celula.Height + 4
        txtComent.Width = Colunas * Celula.Width + Margem_E + Margem_D
        txtComent.Text = "Cabeçalho"
        ' The selection is already (0, 0) here, so this call only scrolls; setting Linha to 1
        ' afterwards moves the selection to the first row below the header without a redraw.
        Call Seleciona_Simbolo(Coluna, Linha)
        Linha = 1
        Coluna = 0
        Monitoramento = False
    End Sub

    ''' <summary>
    ''' Loads a saved grid: the caller's arrays become the live grid by reference, and Linhas and
    ''' Colunas come from their upper bounds, so an array dimensioned (10, 20) gives 10 columns and
    ''' 20 rows.
    ''' </summary>
    Sub AbrirDiagramaSalvo(ByRef simbolos_(,) As Simbolo, ByRef grupos_() As MesmoNó)
        Caixas.Clear()
        Caixas.Add(TextBox1, "1")
        Caixas.Add(TextBox2, "2")
        Caixas.Add(TextBox3, "3")
        Caixas.Add(TextBox4, "4")
        Caixas.Add(TextBox5, "5")
        Caixas.Add(TextBox6, "6")
        Caixas.Add(TextBox7, "7")
        Caixas.Add(TextBox8, "8")
        Caixas.Add(txtComent, "9")
        Simbolos = simbolos_
        Grupos = grupos_
        Linhas = UBound(Simbolos, 2)
        Colunas = UBound(Simbolos, 1)
        Panel1.Width = Colunas * Celula.Width + Margem_E + Margem_D
        Panel1.Height = Linhas * Celula.Height + Margem_S + Margem_I
        Me.VerticalScroll.Maximum = Linhas
        ' The copy mode goes back to single symbols on each load.
        Modo_Copia = enuModo_Copiar.Símbolo
        Linha = 1
        Coluna = 0
        Monitoramento = False
    End Sub

    Sub Finalizar()
        FinalizarThread = True
        Timer1.Enabled = False
    End Sub

    ''' <summary>
    ''' Starts a new scanner thread on each call. VarreTeclado holds a lock on Me for its whole
    ''' loop, so a thread started while another is running waits at the lock, and only one loop
    ''' polls at a time.
    ''' </summary>
    Sub Selecionar()
        If Not Monitoramento_ Then
            FinalizarThread = False
            thrTeclado = New System.Threading.Thread(AddressOf VarreTeclado)
            thrTeclado.Start()
            Timer1.Enabled = True
            Panel1.Focus()
            ' Scrolls the selected cell into view.
            Exibe_Simbolo(Coluna, Linha)
        End If
    End Sub

    ''' <summary>
    ''' The flag ends VarreTeclado's loop at its next check. With Timer1 disabled, any code already
    ''' posted stays unread until the timer runs again.
    ''' </summary>
    Sub DeSelecionar()
        FinalizarThread = True
        Timer1.Enabled = False
    End Sub

    Sub Redimensiona_Painel(ByVal Altura As Integer)
        Panel1.Height = Altura
    End Sub

    ''' <summary>
    ''' Inserts a row at the selection after an undo snapshot. The panel height and the scroll
    ''' maximum are then recomputed from the new Linhas, and the screen and all links are redrawn.
    ''' </summary>
    Public Sub Inserir_Linha()
        If Not Monitoramento Then
            Call GuardarAcao()
            Call modDiagrama.Inserir_Linha(Linha, Me)
            Call Redimensiona_Painel(Linhas * Celula.Height + Margem_S + Margem_I)
            Me.VerticalScroll.Maximum = Linhas
            Me.AutoScrollPosition = New Drawing.Point(PrimeiraColuna * Celula.Width, PrimeiraLinha * Celula.Height)
            Call Redesenha_Tela(Linha, Me)
            Call Redesenha_Todas_As_Ligacoesa(Me)
            Call Desenha_Selecao(Coluna, Linha, Me)
        End If
    End Sub
    ''' <summary>
    ''' Appends a row at index Linhas, the end of the grid. No GuardarAcao snapshot is taken, so the
    ''' append is not in the undo history.
    ''' </summary>
    Public Sub Nova_Linha()
        If Not Monitoramento Then
            Call modDiagrama.Inserir_Linha(Linhas, Me)
            Call Redimensiona_Painel(Linhas * Celula.Height + Margem_S + Margem_I)
            Me.AutoScrollPosition = New Drawing.Point(PrimeiraColuna * Celula.Width, PrimeiraLinha * Celula.Height)
            Call Redesenha_Tela(Linha, Me)
            Call Desenha_Selecao(Coluna, Linha, Me)
        End If
    End Sub

    ''' <summary>
    ''' Deleting the last row also calls Exclui_Blocos_da_Linha first, while other rows go straight
    ''' to modDiagrama. Both paths take a snapshot and resize the panel from the new Linhas.
    ''' </summary>
    Public Sub Excluir_Linha()
        If Not Monitoramento Then
            If Linha = Linhas - 1 Then
                Call GuardarAcao()
                Call Exclui_Blocos_da_Linha(Linha, Me)
                Call modDiagrama.Excluir_Linha(Linha, Me)
                Call Redimensiona_Painel(Linhas * Celula.Height + Margem_S + Margem_I)
                Call Redesenha_Tela(Linha, Me)

            Else
                Call GuardarAcao()
                Call modDiagrama.Excluir_Linha(Linha, Me)
                Call Redimensiona_Painel(Linhas * Celula.Height + Margem_S + Margem_I)
                Call Redesenha_Tela(Linha, Me)
            End If
            ' Pulls the view up one row, then scrolls to and reselects the unchanged Linha and
            ' Coluna.
            If PrimeiraLinha > 0 Then PrimeiraLinha -= 1
            Call Exibe_Simbolo(Coluna, Linha)
            Call Seleciona_Simbolo(Coluna, Linha)
            Call Desenha_Selecao(Coluna, Linha, Me)
        End If
    End Sub


    ''' <summary>
    ''' False asks for a link above and True for one below; only the selected row's region is
    ''' redrawn, and no undo snapshot is taken.
    ''' </summary>
    Public Sub Ligacao_Vertical_Acima()
        If Not Monitoramento Then
            Call Ligacao_Vertical(False, Me)
            Call Redesenha_regiao(Linha, Me)
            Call Desenha_Selecao(Coluna, Linha, Me)
        End If
    End Sub

    Public Sub Ligacao_Vertical_Abaixo()
        If Not Monitoramento Then
            Call Ligacao_Vertical(True, Me)
            Call Redesenha_regiao(Linha, Me)
            Call Desenha_Selecao(Coluna, Linha, Me)
        End If
    End Sub

    ''' <summary>
    ''' Removing a vertical link, like adding one, takes no undo snapshot.
    ''' </summary>
    Public Sub Excluir_Ligacao_Vertical_Abaixo()
        If Not Monitoramento Then
            Call modDiagrama.Excluir_Ligacao_Vertical_Abaixo(Coluna, Linha, Me)
            Call Redesenha_regiao(Linha, Me)
            Call Desenha_Selecao(Coluna, Linha, Me)
        End If
    End Sub

    Public Sub Excluir_Ligacao_Vertical_Acima()
        If Not Monitoramento Then
            Call modDiagrama.Excluir_Ligacao_Vertical_Acima(Coluna, Linha, Me)
            Call Redesenha_regiao(Linha, Me)
            Call Desenha_Selecao(Coluna, Linha, Me)
        End If
    End Sub
    ''' <summary>
    ''' Deletes through modCriaSimbolos after a snapshot, then redraws from the first visible row
    ''' rather than only the cell.
    ''' </summary>
    Public Sub Excluir_Simbolo()
        If Not Monitoramento Then
            Call GuardarAcao()
            Call modCriaSimbolos.Excluir_Simbolo(Coluna, Linha, Me)
            Call RedesenhaTela()
        End If
    End Sub
    ''' <summary>
    ''' Works only on an empty cell that is not in the last column: with 10 columns, columns 0 to 8
    ''' accept a link and column 9 is ignored with no message. Selecting the next cell afterwards
    ''' lets repeated presses of "-" draw a line along the rung. No snapshot is taken.
    ''' </summary>
    Public Sub Ligacao_Horizontal()
        If Not Monitoramento Then
            If Simbolos(Coluna, Linha).Tipo <> enuTipo_de_simbolo.NOP Then
                MsgBox("Só é possível inserir novos símbolos em espaços vazios.", MsgBoxStyle.Information, "Aviso")
            Else
                If Coluna < Colunas - 1 Then
                    Call CriaLinhaH(Coluna, Linha, Me)
                    Call modDiagrama.Ligacao_Horizontal(Me)
                    Call Desenha_Uma_Ligacao(Coluna, Linha, Me)
                    Call Seleciona_Simbolo(Coluna + 1, Linha)

                End If
            End If


        End If
    End Sub

    ''' <summary>
    ''' Passes both the selected column and the selected row to modDiagrama, after a snapshot.
    ''' </summary>
    Public Sub Inserir_Coluna()
        If Not Monitoramento Then
            Call GuardarAcao()
            Call modDiagrama.Inserir_Coluna(Coluna, Linha, Me)
            Call Redesenha_Tela(Linha, Me)
            Call Desenha_Selecao(Coluna, Linha, Me)
        End If
    End Sub

    ''' <summary>
    ''' A comment needs a row with no symbols, as reported by Linha_Limpa; the comment box is filled
    ''' with the default text before the comment row is created.
    ''' </summary>
    Public Sub Inserir_Comentario()
        If Not Monitoramento Then
            If Not Linha_Limpa(Linha, Me) Then
                MsgBox("A linha já contém símbolos. Insira uma nova linha.", MsgBoxStyle.Information, "Aviso")
            Else
                Call GuardarAcao()
                txtComent.Text = "Comentário"
                Call CriaComnetario(Linha, Me)
                Call Redimensiona_Painel(Linhas * Celula.Height + Margem_S + Margem_I)
                Call Redesenha_Tela(Linha, Me)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Zoom is refused while a symbol is being edited; after the scale changes, the screen is
    ''' redrawn and the selection is scrolled back into view.
    ''' </summary>
    Sub Mais_Zoom()
        If Not Em_Edicao Then
            Call modDesenho.Mais_Zoom(Me)
            Call Redesenha_Tela(PrimeiraLinha, Me)
            Call Exibe_Simbolo(Coluna, Linha)
            Call Desenha_Selecao(Coluna, Linha, Me)
        End If
    End Sub

    Sub Menos_Zoom()
        If Not Em_Edicao Then
            Call modDesenho.Menos_Zoom(Me)
            Call Redesenha_Tela(PrimeiraLinha, Me)
            Call Exibe_Simbolo(Coluna, Linha)
            Call Desenha_Selecao(Coluna, Linha, Me)
        End If
    End Sub

    ''' <summary>
    ''' The snapshot is taken before the creation attempt, so a block type outside both ranges
    ''' below, or a Cria_bloco that returns False, still records an undo step.
    ''' </summary>
    Sub Novo_Simbolo(ByVal tipo As enuTipo_de_simbolo, ByVal classe As enuClasse_do_simbolo)
        If Not Monitoramento Then
            If Simbolos(Coluna, Linha).Tipo <> enuTipo_de_simbolo.NOP Then
                MsgBox("Só é possível inserir novos símbolos em espaços vazios.", MsgBoxStyle.Information, "Aviso")
            Else
                Call GuardarAcao()
                If classe <> enuClasse_do_simbolo.Bloco Then
                    Call Cria_Simbolo(tipo, Me)
                    Em_Edicao = True
                ElseIf classe = enuClasse_do_simbolo.Bloco Then
                    ' And binds tighter than Or: types 9 to 25, types 29 to 30 and PULSO pass 2 to
                    ' Cria_bloco, while types 26 to 28 pass 3. Em_Edicao is set only when
                    ' Cria_bloco returns True.
                    If tipo >= 9 And tipo <= 25 Or _
                        tipo >= 29 And tipo <= 30 Or _
                        tipo = enuTipo_de_simbolo.PULSO Then
                        If Cria_bloco(tipo, 2, Me) Then
                            Em_Edicao = True
                        End If
                    ElseIf tipo >= 26 And tipo <= 28 Then
                        If Cria_bloco(tipo, 3, Me) Then
                            Em_Edicao = True
                        End If
                    End If
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Copying follows Modo_Copia, takes no undo snapshot and redraws from the selected row.
    ''' </summary>
    Public Sub Ctrl_C()
        If Not Monitoramento Then
            Call modDiagrama.CTRL_C(Modo_Copia, Coluna, Linha, Me)
            Call Redesenha_Tela(Linha, Me)
            Call Desenha_Selecao(Coluna, Linha, Me)
        End If
    End Sub

    Public Sub Ctrl_V()
        If Not Monitoramento Then
            ' And binds tighter than Or, so pasting needs either (copy mode Símbolo And an empty
            ' cell) Or a clean row. For example, in a row copy mode with an empty cell on a row
            ' that already holds symbols, the paste is refused with the "linha" message.
            If Modo_Copia = enuModo_Copiar.Símbolo And Simbolos(Coluna, Linha).Tipo = enuTipo_de_simbolo.NOP Or Linha_Limpa(Linha, Me) Then
                Call GuardarAcao()
                Call Colar(Coluna, Linha, Modo_Copia, Me)
                Call Redimensiona_Painel(Linhas * Celula.Height + Margem_S + Margem_I)
                Call Redesenha_Tela(Linha, Me)
                Call Exibe_Simbolo(Coluna, Linha)
                Call Desenha_Selecao(Coluna, Linha, Me)
            Else
                If Modo_Copia = enuModo_Copiar.Símbolo Then
                    MsgBox("A célula selecionada deve estar limpa.", MsgBoxStyle.Information, "Aviso")
                Else
                    MsgBox("A linha selecionada deve estar limpa.", MsgBoxStyle.Information, "Aviso")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Any open drop-down list is closed with no choice, and the scanner it stopped starts again.
    ''' A pending edit is committed on the old cell (index 0) before the old cell is redrawn. The
    ''' screen is always scrolled to the selection, even when the cell is unchanged.
    ''' </summary>
    Public Sub Seleciona_Simbolo(ByVal Coluna_ As Short, ByVal Linha_ As Short)
        If cmbBlocos.Visible Then
            cmbBlocos.SelectedIndex = -1
            cmbBlocos.Visible = False
            Call Selecionar()
        End If
        If cmbContatos.Visible Then
            cmbContatos.SelectedIndex = -1
            cmbContatos.Visible = False
            Call Selecionar()
        End If
        If Coluna_ <> Coluna Or Linha_ <> Linha Then

            Linha_ant = Linha
            Coluna_ant = Coluna
            Linha = Linha_
            Coluna = Coluna_
            ' Linha and Coluna already point at the new cell here, so the commit, with index 0, is
            ' addressed to the old cell explicitly.
            If Em_Edicao Then Call Propriedade_Editada(Coluna_ant, Linha_ant, 0, Me)

            Call Desenha_simbolo(Coluna_ant, Linha_ant, Me)
            Call Desenha_Uma_Ligacao(Coluna_ant, Linha_ant, Me)

            Select Case Simbolos(Coluna_, Linha_).Tipo
                ' Landing on a Linha_V_Down cell moves the selection to column 0 of the target
                ' row.
                Case enuTipo_de_simbolo.Linha_V_Down

                    Coluna = 0
                    Call Desenha_Selecao(Coluna, Linha, Me)
                Case enuTipo_de_simbolo.Parte_De_Bloco
                    ' A block's lower part points back to its owner cell. No1 encodes linha *
                    ' Colunas + coluna; for example, No1 = 23 with Colunas = 10 gives column 3,
                    ' row 2.
                    Coluna = Simbolos(Coluna_, Linha_).No1 Mod Colunas
                    Linha = Simbolos(Coluna_, Linha_).No1 \ Colunas
                    Call Desenha_Selecao(Coluna, Linha, Me)
                    Call Desenha_Uma_Ligacao(Coluna, Linha, Me)
                Case Else
                    Call Desenha_Selecao(Coluna, Linha, Me)
                    Call Desenha_Uma_Ligacao(Coluna, Linha, Me)

            End Select

            Panel1.Focus()
        End If
        Call Exibe_Simbolo(Coluna, Linha)

    End Sub
    Public Sub RedesenhaSimbolo(ByVal Coluna_ As Integer, ByVal Linha_ As Integer)
        Call Desenha_simbolo(Coluna_, Linha_, Me)
    End Sub

    Public Sub RedesenhaTela()
        Call Redesenha_Tela(PrimeiraLinha, Me)
    End Sub

    Public Sub RedesenhaTela_Monitoramento()
        Call Redesenha_Tela_Monitoramento(PrimeiraLinha, Me)
    End Sub

    ''' <summary>
    ''' Searches operands from the cell after InicioBusca, row by row, for an address (endereco
    ''' True) or for a value. InicioBusca is row * Colunas + column: 23 with 10 columns resumes at
    ''' row 2, column 4. A hit is selected and returned in the same encoding, so passing it back
    ''' finds the next hit. A miss shows a message and returns 0, and a call with 0 starts at row 0,
    ''' column 1.
    ''' </summary>
    Public Function Localizar(ByVal Valor As String, ByVal endereco As Boolean, ByVal InicioBusca As Integer) As Integer
        Dim li_linha As Integer
        Dim linha_inicio As Integer
        Dim col_coluna As Integer
        Dim coluna_inicio As Integer
        linha_inicio = InicioBusca \ Colunas
        ' When the previous hit was in the last column, coluna_inicio equals Colunas, so the inner
        ' loop runs zero times and the search continues at column 0 of the next row.
        coluna_inicio = InicioBusca Mod Colunas + 1
        If endereco Then

            For li_linha = linha_inicio To Linhas - 1
                For col_coluna = coluna_inicio To Colunas - 1
                    For Each k As clsOperando In Simbolos(col_coluna, li_linha).Operandos
                        If k.Endereco = Valor Then
                            Call Exibe_Simbolo(col_coluna, li_linha)
                            Call Seleciona_Simbolo(col_coluna, li_linha)
                            Return li_linha * Colunas + col_coluna
                        End If
                    Next
                Next
                coluna_inicio = 0
            Next
        Else
            For li_linha = linha_inicio To Linhas - 1
                For col_coluna = coluna_inicio To Colunas - 1
                    For Each k As clsOperando In Simbolos(col_coluna, li_linha).Operandos
                        If k.Valor = Valor Then
                            Call Exibe_Simbolo(col_coluna, li_linha)
                            Call Seleciona_Simbolo(col_coluna, li_linha)
                            Return li_linha * Colunas + col_coluna
                        End If
                    Next
                Next
                coluna_inicio = 0
            Next
        End If
        MsgBox("Variável ou endereço não localizado")
        Return 0

    End Function
    ''' <summary>
    ''' Reports whether any cell uses the address, without selecting it; the scan starts at row 0,
    ''' column 1, like Localizar called with 0.
    ''' </summary>
    Public Function LocalizarVariavel(ByVal Endereco As String) As Boolean
        Dim linha_inicio As Integer = 0
        Dim coluna_inicio As Integer = 1
        For li_linha As Integer = linha_inicio To Linhas - 1
            For col_coluna As Integer = coluna_inicio To Colunas - 1
                For Each k As clsOperando In Simbolos(col_coluna, li_linha).Operandos
                    If k.Endereco = Endereco Then
                        Return True
                    End If
                Next
            Next
            coluna_inicio = 0
        Next
        Return False
    End Function
    ''' <summary>
    ''' Scrolls only as far as needed to bring the cell into view, keeping two cells of slack: at a
    ''' height of 400, 8 rows count as visible, so row 15 seen from first row 0 makes row 7 the
    ''' first.
    ''' </summary>
    Private Sub Exibe_Simbolo(ByVal Coluna_ As Integer, ByVal Linha_ As Integer)
        Dim Linhas_na_Tela As Integer
        Dim Colunas_na_Tela As Integer
        Linhas_na_Tela = Me.Height / Celula.Height - 2
        Colunas_na_Tela = Me.Width / Celula.Width - 2
        If Linha_ - PrimeiraLinha > Linhas_na_Tela Then
            PrimeiraLinha = Linha_ - Linhas_na_Tela
        ElseIf Linha_ < PrimeiraLinha Then
            PrimeiraLinha = Linha
        End If
        If Coluna_ - PrimeiraColuna > Colunas_na_Tela Then
            PrimeiraColuna = Coluna_ - Colunas_na_Tela
        ElseIf Coluna_ < PrimeiraColuna Then
            PrimeiraColuna = Coluna_
        End If
        ' The scroll offsets are given as positive values here; WinForms reports
        ' AutoScrollPosition back negated.
        Me.AutoScrollPosition = New Drawing.Point(PrimeiraColuna * Celula.Width, PrimeiraLinha * Celula.Height)
        Panel1.Focus()
    End Sub


    ''' <summary>
    ''' Runs on the worker thread started by Selecionar. It polls key states and posts one code in
    ''' TeclaPressiona, which Timer1_Tick consumes on the UI thread. While Em_Edicao is set, only
    ''' Esc (27) is posted, so typing into the edit boxes is not taken as grid navigation. C, V and
    ''' L with Ctrl held and Shift up give 1084, 1103 and 1093; L alone gives 76 (vertical link
    ''' below); Z with Ctrl gives 1107 (undo), or 66643 (redo) with Shift too, as the Editar menu shows.
    ''' </summary>
    Private Sub VarreTeclado()

        ' The Keyboard object from Microsoft.VisualBasic.Devices supplies the Ctrl and Shift
        ' states.
        Dim tcl As New Microsoft.VisualBasic.Devices.Keyboard
        SyncLock Me
            Do Until FinalizarThread
                ' No Application.DoEvents here: this thread owns no window, and under Mono it would
                ' pump the UI thread's one X11 queue at the same time as the UI thread.
                If TeclaPressiona = 0 Then
                    ' Keys are tested in the fixed order of this chain, arrows first, and only the
                    ' first one found down is posted in a pass.
                    If Em_Edicao Then
                        If (GetKeyState(27) And 4096) <> 0 Then TeclaPressiona = 27
                    ElseIf (GetKeyState(38) And 4096) <> 0 Then
                        TeclaPressiona = 38
                    ElseIf (GetKeyState(40) And 4096) <> 0 Then
                        TeclaPressiona = 40
                    ElseIf (GetKeyState(39) And 4096) <> 0 Then
                        TeclaPressiona = 39
                    ElseIf (GetKeyState(37) And 4096) <> 0 Then
                        TeclaPressiona = 37
                    ElseIf (GetKeyState(67) And 4096) <> 0 Then
                        ' If C is down without Ctrl, or with Shift, nothing is posted, and the
                        ' keys later in the chain are not tested in this pass.
                        If tcl.CtrlKeyDown And tcl.ShiftKeyDown = False Then TeclaPressiona = 1084
                    ElseIf (GetKeyState(86) And 4096) <> 0 Then
                        If tcl.CtrlKeyDown And tcl.ShiftKeyDown = False Then TeclaPressiona = 1103
                    ElseIf (GetKeyState(76) And 4096) <> 0 Then
                        ' L is refused only when Ctrl and Shift are both down.
                        If Not (tcl.CtrlKeyDown And tcl.ShiftKeyDown) Then TeclaPressiona = If(tcl.CtrlKeyDown, 1093, 76)
                    ElseIf (GetKeyState(90) And 4096) <> 0 Then
                        ' Z without Ctrl posts nothing.
                        If tcl.CtrlKeyDown Then TeclaPressiona = If(tcl.ShiftKeyDown, 66643, 1107)
                    ElseIf (GetKeyState(46) And 4096) <> 0 Then
                        TeclaPressiona = 46
                    ElseIf (GetKeyState(8) And 4096) <> 0 Then
                        TeclaPressiona = 8
                    ElseIf (GetKeyState(69) And 4096) <> 0 Then
                        TeclaPressiona = 69
                    ElseIf (GetKeyState(189) And 4096) <> 0 Then
                        TeclaPressiona = 189
                    ElseIf (GetKeyState(34) And 4096) <> 0 Then
                        TeclaPressiona = 34
                    ElseIf (GetKeyState(33) And 4096) <> 0 Then
                        TeclaPressiona = 33
                    End If
                End If
                ' After posting, the thread waits in 80 ms steps until Timer1_Tick clears the code
                ' or the stop flag is set, so a code is handled before the next poll; the 50 ms
                ' pause then spaces out the polls.
                Do While TeclaPressiona <> 0 And FinalizarThread = False
                    Threading.Thread.Sleep(80)
                Loop
                Threading.Thread.Sleep(50)
            Loop
        End SyncLock
    End Sub
    ''' <summary>
    ''' Runs on the UI thread, acts on the code VarreTeclado posted, and then clears it, which
    ''' releases the worker from its wait loop.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim Tp As Int32
        ' When no form of the application is active, the scanner and the timer stop, and nothing
        ' in Timer1_Tick runs until Selecionar starts them again.
        If Form.ActiveForm Is Nothing Then
            Call DeSelecionar()
            Exit Sub
        End If
        If TeclaPressiona <> Tp And TeclaPressiona <> 0 Then 'evita a repetição do evento
            Select Case TeclaPressiona
                Case 38 'seta pra cima
                    If Linha > 0 Then
                        Call Seleciona_Simbolo(Coluna, Linha - 1)
                    End If
                Case 40 'seta pra baixo
                    If Linha < Linhas - 1 Then
                        ' Moves down by the current cell's Altura, so a block taller than one row
                        ' is stepped over as a whole, but never past the last row.
                        Call Seleciona_Simbolo(Coluna, Math.Min(Simbolos(Coluna, Linha).Altura + Linha, Linhas - 1))
                    End If
                Case 37 'seta pra esquerda
                    ' At column 0 the same cell is reselected, which only scrolls it into view.
                    If Coluna > 0 Then
                        Call Seleciona_Simbolo(Coluna - 1, Linha)
                    Else
                        Call Seleciona_Simbolo(Coluna, Linha)
                    End If
                Case 39 'seta pra Direita
                    If Coluna < Colunas - 1 Then
                        Call Seleciona_Simbolo(Coluna + 1, Linha)
                    End If
                Case 33 'Pageup
                    If Linha > 0 Then
                        ' A page is the number of whole cell rows in the control's height, minus
                        ' one: 400 \ 40 - 1 = 9. From row 12, Page Up goes to row 3, and from row
                        ' 5 to row 0; the selection lands in column 0.
                        Dim linhas_ As Integer = (Me.Height \ Celula.Height) - 1
                        If Linha - linhas_ > 0 Then
                            Call Seleciona_Simbolo(0, Linha - linhas_)
                        Else
                            Call Seleciona_Simbolo(0, 0)
                        End If
                    End If
                Case 34 'pageDown
                    If Linha < Linhas - 1 Then
                        Dim linhas_ As Integer = (Me.Height \ Celula.Height) - 1
                        ' Page Down from row 12 with 9 rows per page and 20 rows stays at row 21
                        ' or below only if that row exists; since 21 is not below 20, it stops at
                        ' row 19.
                        If Linha + linhas_ < Linhas Then
                            Call Seleciona_Simbolo(0, Linha + linhas_)
                        Else
                            Call Seleciona_Simbolo(0, Linhas - 1)
                        End If
                    End If
                ' Delete takes a snapshot, removes the symbol and redraws the screen; Backspace
                ' does the same without the full redraw and then steps one cell left.
                Case 46 'delete
                    Call GuardarAcao()
                    Call modCriaSimbolos.Excluir_Simbolo(Coluna, Linha, Me)
                    Call RedesenhaTela()
                    Call Desenha_Selecao(Coluna, Linha, Me)
                Case 8 'backspace
                    Call GuardarAcao()
                    Call modCriaSimbolos.Excluir_Simbolo(Coluna, Linha, Me)
                    If Coluna > 0 Then
                        Call Seleciona_Simbolo(Coluna - 1, Linha)
                    End If
                ' Ctrl+C, Ctrl+V and Ctrl+L go through the public routines and their monitoring
                ' checks; undo and redo have no such check.
                Case 1084 'ctrl+c
                    Call Ctrl_C()
                Case 1103 'ctrl+v
                    Call Ctrl_V()
                Case 1093 'ctrl +l
                    Call Nova_Linha()
                Case 1107 'Crtl+z
                    Call DesfazerAcao()
                Case 66643 'shift+ctrl+z
                    Call RefazerAcao()
                Case 27 'esc
                    ' Esc matters only while editing, where it commits with index 0, the same
                    ' commit Seleciona_Simbolo makes on a change of cell.
                    If Em_Edicao Then
                        Em_Edicao = False
                        Call Propriedade_Editada(Coluna, Linha, 0, Me)
                        ' The hidden box gave up the focus; the keys are read on the panel.
                        Panel1.Focus()
                    End If
                Case 189 '-
                    ' The "-" key adds a horizontal link only on an empty cell, so
                    ' Ligacao_Horizontal shows no message box here.
                    If Simbolos(Coluna, Linha).Tipo = enuTipo_de_simbolo.NOP Then Ligacao_Horizontal()
                Case 76
                    Call Ligacao_Vertical_Abaixo()
            End Select
        End If
        Tp = TeclaPressiona
        ' The code is cleared on every tick, handled or not, which frees VarreTeclado to post the
        ' next key.
        TeclaPressiona = 0
    End Sub

    ''' <summary>
    ''' Each symbol menu item goes through Novo_Simbolo, which refuses occupied cells and does
    ''' nothing in monitoring mode.
    ''' </summary>
    Private Sub NAToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NAToolStripMenuItem.Click
        Call Novo_Simbolo(enuTipo_de_simbolo.NA, enuClasse_do_simbolo.Contato)
    End Sub
    Private Sub NFToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NFToolStripMenuItem.Click
        Call Novo_Simbolo(enuTipo_de_simbolo.NF, enuClasse_do_simbolo.Contato)
    End Sub

    Private Sub OUTToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OUTToolStripMenuItem.Click
        Call Novo_Simbolo(enuTipo_de_simbolo.SAIDA, enuClasse_do_simbolo.Saida)
    End Sub
    Private Sub LINHAToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LINHAToolStripMenuItem.Click
        Call Ligacao_Horizontal()
    End Sub

    ''' <summary>
    ''' Block items pass their type with the Bloco class; Novo_Simbolo chooses the Cria_bloco
    ''' argument from the type's numeric range.
    ''' </summary>
    Private Sub ADDToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ADDToolStripMenuItem.Click
        Call Novo_Simbolo(enuTipo_de_simbolo.ADD, enuClasse_do_simbolo.Bloco)
    End Sub

    Private Sub SUBToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SUBToolStripMenuItem.Click
        Call Novo_Simbolo(enuTipo_de_simbolo.SUBB, enuClasse_do_simbolo.Bloco)
    End Sub

    Private Sub DIVToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DIVToolStripMenuItem.Click
        Call Novo_Simbolo(enuTipo_de_simbolo.DIV, enuClasse_do_simbolo.Bloco)
    End Sub

    Private Sub MULToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MULToolStripMenuItem.Click
        Call Novo_Simbolo(enuTipo_de_simbolo.MUL, enuClasse_do_simbolo.Bloco)
    End Sub

    Private Sub CTDToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CTDToolStripMenuItem.Click
        Call Novo_Simbolo(enuTipo_de_simbolo.CTD, enuClasse_do_simbolo.Bloco)
    End Sub

    Private Sub CTUToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CTUToolStripMenuItem.Click
        Call Novo_Simbolo(enuTipo_de_simbolo.CTU, enuClasse_do_simbolo.Bloco)
    End Sub

    Private Sub LTToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LTToolStripMenuItem.Click
        Call Novo_Simbolo(enuTipo_de_simbolo.LT, enuClasse_do_simbolo.Bloco)
    End Sub

    Private Sub GTToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GTToolStripMenuItem.Click
        Call Novo_Simbolo(enuTipo_de_simbolo.GT, enuClasse_do_simbolo.Bloco)
    End Sub
    Private Sub EQToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EQToolStripMenuItem.Click
        Call Novo_Simbolo(enuTipo_de_simbolo.EQ, enuClasse_do_simbolo.Bloco)
    End Sub

    Private Sub RSToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RSToolStripMenuItem.Click
        Call Novo_Simbolo(enuTipo_de_simbolo.RS, enuClasse_do_simbolo.Bloco)
    End Sub
    Private Sub TOFToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TOFToolStripMenuItem.Click
        Call Novo_Simbolo(enuTipo_de_simbolo.TOF, enuClasse_do_simbolo.Bloco)
    End Sub

    Private Sub TONToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TONToolStripMenuItem.Click
        Call Novo_Simbolo(enuTipo_de_simbolo.TON, enuClasse_do_simbolo.Bloco)
    End Sub

    Private Sub CALLToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CALLToolStripMenuItem.Click
        Call Novo_Simbolo(enuTipo_de_simbolo.CAL, enuClasse_do_simbolo.Bloco)
    End Sub

    Private Sub REDEToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles REDEToolStripMenuItem.Click
        Call Novo_Simbolo(enuTipo_de_simbolo.REDE, enuClasse_do_simbolo.Bloco)
    End Sub
    Private Sub IHMToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IHMToolStripMenuItem.Click
        Call Novo_Simbolo(enuTipo_de_simbolo.IHM, enuClasse_do_simbolo.Bloco)
    End Sub

    Private Sub PIDToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PIDToolStripMenuItem.Click
        Call Novo_Simbolo(enuTipo_de_simbolo.PID, enuClasse_do_simbolo.Bloco)
    End Sub

    Private Sub WSDToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WSDToolStripMenuItem.Click
        Call Novo_Simbolo(enuTipo_de_simbolo.WSD, enuClasse_do_simbolo.Bloco)
    End Sub

    Private Sub RSDToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RSDToolStripMenuItem.Click
        Call Novo_Simbolo(enuTipo_de_simbolo.RSD, enuClasse_do_simbolo.Bloco)
    End Sub

    Private Sub MOVEToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MOVEToolStripMenuItem.Click
        Call Novo_Simbolo(enuTipo_de_simbolo.MOVE, enuClasse_do_simbolo.Bloco)
    End Sub
    ''' <summary>
    ''' The block list handlers have no case for BIT or MOVX, so these two can be inserted only from
    ''' the menu.
    ''' </summary>
    Private Sub BITToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BITToolStripMenuItem.Click
        Call Novo_Simbolo(enuTipo_de_simbolo.BIT, enuClasse_do_simbolo.Bloco)
    End Sub

    Private Sub MOVXToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MOVXToolStripMenuItem.Click
        Call Novo_Simbolo(enuTipo_de_simbolo.MOVX, enuClasse_do_simbolo.Bloco)
    End Sub

    Private Sub PULSOToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PULSOToolStripMenuItem.Click
        Call Novo_Simbolo(enuTipo_de_simbolo.PULSO, enuClasse_do_simbolo.Bloco)
    End Sub

#End Region


#Region "Teste"
    ''' <summary>
    ''' Draws each group's No1 and No2 pair straight on the panel at (300, 50); the text is drawn
    ''' once and is not part of Panel1_Paint. The parameter hides the Grupos field.
    ''' </summary>
    Sub MostraNos(ByVal Grupos() As MesmoNó)
        Dim vlnos As String
        For i As Integer = 0 To Grupos.Length - 1
            vlnos &= vbCrLf & "No1:" & Grupos(i).No1.ToString & "  No2:" & Grupos(i).No2.ToString
        Next
        Panel1.CreateGraphics.DrawString(vlnos, FonteGrande, Brushes.Black, 300, 50)

    End Sub

    ''' <summary>
    ''' Hands the address and its new name to AtualizaNomeDeVariaveis together with this control.
    ''' </summary>
    Public Sub AtualizaNomeVariaveis(ByVal Endereco As String, ByVal NomeVar As String)

        Call AtualizaNomeDeVariaveis(Endereco, NomeVar, Me)
    End Sub

    Private Sub mnuGeral_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles mnuGeral.Opening

    End Sub
#Region "Desfazer e Refazer"
    ''' <summary>
    ''' Shifts the history one step, oldest first: slot 2 goes to 3, slot 1 to 2 and the live grid
    ''' to 1, dropping the old slot 3. Copying in the reverse order would overwrite a slot before it
    ''' is moved. Resetting Desfazer to 0 drops any redo steps.
    ''' </summary>
    Private Sub GuardarAcao()

        Call CopiaSimbolos(Simbolos2, Simbolos3)
        Call CopiaGrupos(Grupos2, Grupos3)

        Call CopiaSimbolos(Simbolos1, Simbolos2)
        Call CopiaGrupos(Grupos1, Grupos2)
        Call CopiaSimbolos(Simbolos, Simbolos1)
        Call CopiaGrupos(Grupos, Grupos1)
        Desfazer = 0
    End Sub
    ''' <summary>
    ''' Each call steps one slot further back: 0→1→2→3. The first undo also saves the live grid into
    ''' slot 0 so redo can return to it. At Desfazer = 3, or when the next slot was never filled by
    ''' GuardarAcao (it is still the 1 x 1 array it starts as), nothing is restored.
    ''' </summary>
    Public Sub DesfazerAcao()
        ' The array literal picks the slot the next undo would restore: Desfazer 0 looks at slot
        ' 1, 1 at slot 2 and 2 at slot 3.
        If Desfazer = 3 OrElse {Simbolos1, Simbolos2, Simbolos3}(Desfazer).Length = 1 Then Exit Sub
        Select Case Desfazer

            Case 0
                ' Saving the live grid into slot 0 first is what RefazerAcao returns to from
                ' Desfazer = 1.
                Call CopiaSimbolos(Simbolos, Simbolos0)
                Call CopiaGrupos(Grupos, Grupos0)
                Call CopiaGrupos(Grupos1, Grupos)
                Call CopiaSimbolos(Simbolos1, Simbolos)
                Desfazer = 1
            Case 1
                Call CopiaGrupos(Grupos2, Grupos)
                Call CopiaSimbolos(Simbolos2, Simbolos)
                Desfazer = 2
            Case 2
                Call CopiaGrupos(Grupos3, Grupos)
                Call CopiaSimbolos(Simbolos3, Simbolos)
                Desfazer = 3
        End Select
        ' The restored snapshot may have a different row count after row inserts or deletes.
        ' Linhas (the array's upper bound, as everywhere else) and the panel height follow it.
        If Linhas <> Simbolos.GetLength(1) - 1 Then
            Linhas = Simbolos.GetLength(1) - 1
            Call Redimensiona_Painel(Linhas * Celula.Height + Margem_S + Margem_I)
        End If

        ' Keeps the selection inside the restored grid: with Linhas at 15, a selected row 18
        ' becomes row 14.
        If Linha >= Linhas Then
            Linha = Linhas - 1
        End If
        ' If the first visible row lies past the restored grid, every symbol is redrawn instead of
        ' the screen from that row.
        If PrimeiraLinha < Linhas Then
            Call Redesenha_Tela(PrimeiraLinha, Me)
        Else
            Call Redesenha_Todos_os_Simbolos(Me)
        End If

    End Sub
    ''' <summary>
    ''' Walks back toward the newest state: Desfazer 2 restores slot 1 and becomes 1, and Desfazer 1
    ''' restores slot 0, the grid saved by the first undo, and becomes 0. At 0 nothing is restored,
    ''' but the size checks and the redraw still run.
    ''' </summary>
    Public Sub RefazerAcao()
        Select Case Desfazer
            Case 1
                Call CopiaGrupos(Grupos0, Grupos)
                Call CopiaSimbolos(Simbolos0, Simbolos)
                Desfazer = 0
            Case 2
                Call CopiaGrupos(Grupos1, Grupos)
                Call CopiaSimbolos(Simbolos1, Simbolos)
                Desfazer = 1
            Case 3
                Call CopiaGrupos(Grupos2, Grupos)
                Call CopiaSimbolos(Simbolos2, Simbolos)
                Desfazer = 2
            Case 4
                Call CopiaGrupos(Grupos3, Grupos)
                Call CopiaSimbolos(Simbolos3, Simbolos)
                Desfazer = 3
        End Select
        If Linhas <> Simbolos.GetLength(1) - 1 Then
            Linhas = Simbolos.GetLength(1) - 1
            Call Redimensiona_Painel(Linhas * Celula.Height + Margem_S + Margem_I)
        End If

        If Linha >= Linhas Then
            Linha = Linhas - 1
        End If
        If PrimeiraLinha < Linhas Then
            Call Redesenha_Tela(PrimeiraLinha, Me)
        Else
            Call Redesenha_Todos_os_Simbolos(Me)
        End If
    End Sub


    Private Sub CopiaSimbolos(ByRef Origem(,) As Simbolo, ByRef Destino(,) As Simbolo)

        ' Destino is ByRef because ReDim gives it a new array that the caller's field must
        ' receive; the new array has Origem's shape, so a snapshot keeps its own row and column
        ' counts.
        ReDim Destino(Origem.GetLength(0) - 1, Origem.GetLength(1) - 1)

        For i = 0 To Origem.GetLength(1) - 1
            For j = 0 To Origem.GetLength(0) - 1
                ' i runs over rows (dimension 1) and j over columns (dimension 0), matching the
                ' Simbolos(column, row) layout.
                Copia_Simbolo(Destino(j, i), Origem(j, i))
            Next
        Next
    End Sub
    Private Sub CopiaGrupos(ByRef Origem() As MesmoNó, ByRef Destino() As MesmoNó)
        ' Same pattern for the group list: resized to Origem's length, then each entry is copied
        ' field by field.
        ReDim Destino(Origem.GetLength(0) - 1)
        For i = 0 To Origem.GetLength(0) - 1
            Call Copia_Nó(Destino(i), Origem(i))
        Next
    End Sub
    Private Sub Copia_Simbolo(ByRef Destino As Simbolo, ByRef Origem As Simbolo)

        Destino.Classe = Origem.Classe
        Destino.Altura = Origem.Altura
        Destino.NaoConecta = Origem.NaoConecta
        Destino.No1 = Origem.No1
        Destino.No2 = Origem.No2
        ' Each copy gets its own operand collection and new clsOperando objects, so later edits to
        ' live operands do not reach the snapshot.
        Destino.Operandos = New Microsoft.VisualBasic.Collection
        Call Copia_Operando(Destino.Operandos, Origem.Operandos)
        Destino.Tipo = Origem.Tipo
        Destino.Valor = Origem.Valor
    End Sub
    Private Sub Copia_Nó(ByRef Destino As MesmoNó, ByRef Origem As MesmoNó)
        With Destino
            .No1 = Origem.No1
            .No2 = Origem.No2
            .Ref = Origem.Ref
        End With
    End Sub
    Private Sub Copia_Operando(ByRef Destino As Collection, ByRef Origem As Collection)
        ' If the source collection is Nothing, the copy keeps the empty collection Copia_Simbolo
        ' just made, so Nothing becomes an empty collection after one snapshot round-trip.
        If Not (IsNothing(Origem)) AndAlso Not (IsNothing(Destino)) Then
            For Each operando As clsOperando In Origem

                Dim operando_copia As New clsOperando
                With operando_copia
                    .Endereco = operando.Endereco
                    .EnderecoAbsoluto = operando.EnderecoAbsoluto
                    .Erro = operando.Erro
                    .Nome = operando.Nome
                    .Tipo = operando.Tipo
                    ' The data types are copied one by one into the new operand's own
                    ' Tipos_De_Dados list; the New value in tdc is replaced at once by the CType
                    ' result.
                    For Each tipo_de_dados As Integer In operando.Tipos_De_Dados
                        Dim tdc As enuTipos_De_Dados
                        tdc = New enuTipos_De_Dados
                        tdc = CType(tipo_de_dados, enuTipos_De_Dados)
                        .Tipos_De_Dados.Add(tdc)
                    Next
                    .Valor = operando.Valor
                    .ValorTexto = operando.ValorTexto
                    .VMax = operando.VMax
                    .VMin = operando.VMin
                End With
                Destino.Add(operando_copia)

            Next
        End If
    End Sub
#End Region
#End Region

End Class
