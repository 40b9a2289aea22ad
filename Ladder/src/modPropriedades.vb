''' <summary>
''' Places, fills and checks the in-place text boxes used to edit the operands of the ladder symbol
''' in the grid's current cell, and writes the accepted text back into that symbol's operands.
''' Habilita_Propriedade first turns the current cell into a pixel corner in the shared Ponto, then
''' picks a Habilita_* routine by symbol type. That routine lays out Grid.Caixas around the symbol's
''' frame, loads each operand's Valor and builds autocomplete suggestions. When a box is confirmed,
''' Propriedade_Editada sends the box number, with 0 meaning cancel, to an *_editado routine that
''' validates it, moves focus on or hides the boxes, and reports whether the symbol is finished.
''' AtualizaNomeDeVariaveis separately relabels every operand that holds a given address.
''' </summary>
Module modPropriedades
    ''' <summary>
    ''' Pixel position shared by every Habilita_* routine. Habilita_Propriedade sets it to the
    ''' top-left corner of the current cell, and each layout routine then overwrites it box by box.
    ''' Its value is therefore only meaningful straight after Habilita_Propriedade has set it, and
    ''' no Habilita_* routine should be called on its own.
    ''' </summary>
    Dim Ponto As Point
    ''' <summary>
    ''' True while an operand edit opened by Habilita_Propriedade is in progress.
    ''' Propriedade_Editada clears it on a cancel or when a symbol's last box is accepted. NOP, CAL,
    ''' BIT, MOVX and PULSO symbols are opened without setting it.
    ''' </summary>
    Dim Em_Edicao As Boolean
    ''' <summary>
    ''' Entry point for opening an edit on the cell at (Grid.Coluna, Grid.Linha). It resets Ponto to
    ''' that cell's pixel corner before dispatching, and every layout routine builds on that corner.
    ''' The symbol type chooses how many boxes appear and where. A type with no case here, such as
    ''' Linha_H, opens no box, but Ponto is still updated.
    ''' </summary>
    Public Sub Habilita_Propriedade(ByRef Grid As Ladder)
        ' Column index times cell width, plus the left margin. Example: Celula.Width 100, Coluna 2
        ' and Margem_E 10 give X = 210.
        Ponto.X = Grid.Celula.Width * Grid.Coluna + Grid.Margem_E
        ' Same calculation for rows, with Margem_S as the top offset. Celula.Height 45, Linha 3
        ' and Margem_S 5 give Y = 140. The block examples further down start from this corner
        ' (210, 140) and a 100 by 45 cell.
        Ponto.Y = Grid.Celula.Height * Grid.Linha + Grid.Margem_S
        ' Simbolos is indexed column first, then row, everywhere in this module.
        Select Case Grid.Simbolos(Grid.Coluna, Grid.Linha).tipo
            ' Each block case opens the boxes its layout routine shows, then marks the edit as
            ' open.
            Case CLP.modEnum.enuTipo_de_simbolo.ADD
                Habilita_BlocoADD(Grid)
                Em_Edicao = True
            Case CLP.modEnum.enuTipo_de_simbolo.CTU
                Habilita_BlocoCTU(Grid)
                Em_Edicao = True
            Case CLP.modEnum.enuTipo_de_simbolo.CTD
                Habilita_BlocoCTD(Grid)
                Em_Edicao = True
            Case CLP.modEnum.enuTipo_de_simbolo.DIV
                Habilita_BlocoDIV(Grid)
                Em_Edicao = True
            Case CLP.modEnum.enuTipo_de_simbolo.EQ
                Habilita_BlocoEQ(Grid)
                Em_Edicao = True
            Case CLP.modEnum.enuTipo_de_simbolo.GT
                Habilita_BlocoGT(Grid)
                Em_Edicao = True
            Case CLP.modEnum.enuTipo_de_simbolo.LT
                Habilita_BlocoLT(Grid)
                Em_Edicao = True
            Case CLP.modEnum.enuTipo_de_simbolo.MOVE
                Habilita_BlocoMOVE(Grid)
                Em_Edicao = True
            Case CLP.modEnum.enuTipo_de_simbolo.MUL
                Habilita_BlocoMUL(Grid)
                Em_Edicao = True
            ' REDE uses the network layout, whose frame is three cells tall instead of two.
            Case CLP.modEnum.enuTipo_de_simbolo.REDE
                Habilita_BlocoNetwork(Grid)
                Em_Edicao = True
            Case CLP.modEnum.enuTipo_de_simbolo.PID
                Habilita_BlocoPID(Grid)
                Em_Edicao = True
            ' RSD maps to Habilita_BlocoLESD and WSD to Habilita_BlocoGRAVASD. The routine names
            ' do not follow the enum names, so search by case when tracing a type.
            Case CLP.modEnum.enuTipo_de_simbolo.RSD
                Habilita_BlocoLESD(Grid)
                Em_Edicao = True
            Case CLP.modEnum.enuTipo_de_simbolo.RS
                Habilita_BlocoRS(Grid)
                Em_Edicao = True
            Case CLP.modEnum.enuTipo_de_simbolo.IHM
                Habilita_BlocoIHM(Grid)
                Em_Edicao = True
            Case CLP.modEnum.enuTipo_de_simbolo.SUBB
                Habilita_BlocoSUB(Grid)
                Em_Edicao = True
            Case CLP.modEnum.enuTipo_de_simbolo.TOF
                Habilita_BlocoTOF(Grid)
                Em_Edicao = True
            Case CLP.modEnum.enuTipo_de_simbolo.TON
                Habilita_BlocoTON(Grid)
                Em_Edicao = True
            Case CLP.modEnum.enuTipo_de_simbolo.WSD
                Habilita_BlocoGRAVASD(Grid)
                Em_Edicao = True
            Case CLP.modEnum.enuTipo_de_simbolo.SAIDA
                Habilita_BOBINA(Grid)
                Em_Edicao = True
            ' A comment edits a whole row, so it uses box 9, not the operand boxes 1 to 8.
            Case CLP.modEnum.enuTipo_de_simbolo.Comentario
                Habilita_Comentario(Grid)
                Em_Edicao = True
            ' Here the flag is set before the box opens, unlike the other cases; Habilita_NA does
            ' not read the flag, so the order has no effect.
            Case CLP.modEnum.enuTipo_de_simbolo.NA
                Em_Edicao = True
                Habilita_NA(Grid)
            Case CLP.modEnum.enuTipo_de_simbolo.NF
                Habilita_NF(Grid)
                Em_Edicao = True
            ' From NOP down, the cases open their boxes but leave Em_Edicao unchanged.
            Case CLP.modEnum.enuTipo_de_simbolo.NOP
                Habilita_NOP(Grid)
            Case CLP.modEnum.enuTipo_de_simbolo.CAL
                Habilita_BlocoCALL(Grid)
            Case CLP.modEnum.enuTipo_de_simbolo.BIT
                Habilita_BlocoBIT(Grid)
            Case CLP.modEnum.enuTipo_de_simbolo.MOVX
                Habilita_BlocoMovX(Grid)
            Case CLP.modEnum.enuTipo_de_simbolo.PULSO
                Habilita_BlocoPULSO(Grid)

        End Select
    End Sub
    ''' <summary>
    ''' Opens the single box for a normally open contact. The box is centred horizontally in the
    ''' cell just below its top edge, filled with operand 1's current text, given suggestions for
    ''' that operand's allowed data types, and then focused so typing starts at once. NA_editada
    ''' reads the box back when it is confirmed.
    ''' </summary>
    Private Sub Habilita_NA(ByRef Grid As Ladder)
        Dim mCAIXA As TextBox = Grid.Caixas(1)
        Dim mCOL As New Collection
        Dim mOPERANDO As New CLP.clsOperando
        ' Integer division centres the box. With a cell width of 100 and a box width of 80, the
        ' offset is (20 \ 2) + 1 = 11, so a corner X of 210 places the box at 221.
        Ponto.X += ((Grid.Celula.Width - mCAIXA.Width) \ 2) + 1
        ' Drops the box 3 pixels below the cell's top edge, for example from 140 to 143.
        Ponto.Y += 3
        mCAIXA.Location = Ponto
        ' The fresh instance created by the declaration is replaced by the symbol's own first
        ' operand, so its Valor and Tipos_De_Dados are what get shown.
        mOPERANDO = Grid.Simbolos(Grid.Coluna, Grid.Linha).Operandos(1)
        ' Rebuilds box 1's suggestion list and tooltip from the data types this operand accepts;
        ' see Auto_Completar.
        Auto_Completar(1, mOPERANDO.Tipos_De_Dados, Grid)
        ' Starts the edit from the stored value rather than from an empty box.
        mCAIXA.Text = mOPERANDO.Valor
        mCAIXA.Visible = True
        mCAIXA.Focus()
    End Sub
    ''' <summary>
    ''' Same layout and loading as Habilita_NA, for a normally closed contact. Operand 1 fills the
    ''' box, and NF_editada reads it back when the box is confirmed.
    ''' </summary>
    Private Sub Habilita_NF(ByRef Grid As Ladder)
        Dim mCAIXA As TextBox = Grid.Caixas(1)
        Dim mOPERANDO As New CLP.clsOperando
        ' Same centring as the open contact: (cell width minus box width) \ 2, plus 1 pixel.
        Ponto.X += ((Grid.Celula.Width - mCAIXA.Width) \ 2) + 1
        Ponto.Y += 3
        mCAIXA.Location = Ponto
        mOPERANDO = Grid.Simbolos(Grid.Coluna, Grid.Linha).Operandos(1)
        Auto_Completar(1, mOPERANDO.Tipos_De_Dados, Grid)
        mCAIXA.Text = mOPERANDO.Valor
        mCAIXA.Visible = True
        mCAIXA.Focus()
    End Sub
    ''' <summary>
    ''' Same single centred box as the contacts, used for an output coil. Bobina_editada receives
    ''' the confirmed text and validates it.
    ''' </summary>
    Private Sub Habilita_BOBINA(ByRef Grid As Ladder)
        Dim mCAIXA As TextBox = Grid.Caixas(1)
        Dim mOPERANDO As New CLP.clsOperando
        Ponto.X += ((Grid.Celula.Width - mCAIXA.Width) \ 2) + 1
        Ponto.Y += 3
        mCAIXA.Location = Ponto
        ' A coil also has exactly one operand, read from index 1.
        mOPERANDO = Grid.Simbolos(Grid.Coluna, Grid.Linha).Operandos(1)
        Auto_Completar(1, mOPERANDO.Tipos_De_Dados, Grid)
        mCAIXA.Text = mOPERANDO.Valor
        mCAIXA.Visible = True
        mCAIXA.Focus()
    End Sub
    ''' <summary>
    ''' Hides operand boxes 1 to 5 so that no editor stays visible over the link. A horizontal link
    ''' has no operand to type.
    ''' </summary>
    Private Sub Habilita_Ligacao_H(ByRef Grid As Ladder)
        'Versão atual só tem uma ligação horizontal.
        Grid.Caixas(1).visible = False
        Grid.Caixas(2).visible = False
        Grid.Caixas(3).visible = False
        Grid.Caixas(4).visible = False
        Grid.Caixas(5).visible = False
    End Sub
    ''' <summary>
    ''' A NOP cell has no operands, so opening it only hides boxes 1 to 5 that an earlier edit may
    ''' have left visible. NOP_editado does the same when the cell is confirmed.
    ''' </summary>
    Private Sub Habilita_NOP(ByRef Grid As Ladder)
        Grid.Caixas(1).visible = False
        Grid.Caixas(2).visible = False
        Grid.Caixas(3).visible = False
        Grid.Caixas(4).visible = False
        Grid.Caixas(5).visible = False
    End Sub
    ''' <summary>
    ''' Opens the comment editor, box 9. It is one cell high, as wide as Panel1 and placed at the
    ''' cell's corner, because a comment spans the row rather than a single cell.
    ''' </summary>
    Private Sub Habilita_Comentario(ByRef Grid As Ladder)
        Dim mCAIXA As TextBox = Grid.Caixas(9)
        mCAIXA.Height = Grid.Celula.Height
        mCAIXA.Width = Grid.Panel1.Width
        ' Ponto is still the untouched cell corner here, since no offset is added for a comment.
        mCAIXA.Location = Ponto
        mCAIXA.Visible = True
        mCAIXA.Focus()
        ' The comment text is stored in column 0 of the row, whichever column was clicked.
        ' Comentario_editado writes it back to the same place.
        mCAIXA.Text = Grid.Simbolos(0, Grid.Linha).Valor
    End Sub
    ''' <summary>
    ''' Layout for a three-operand block: boxes 1 and 2 sit outside the left edge of the frame and
    ''' box 3 outside the right edge. The frame is the cell inset by 15 pixels on each side and 5 at
    ''' the top, and it is two cells tall minus 10. Each box is centred on a fixed fraction of the
    ''' frame's height. Only box 1 takes focus.
    ''' </summary>
    Private Sub Habilita_BlocoADD(ByRef Grid As Ladder)
        Dim mCAIXA1 As TextBox = Grid.Caixas(1)
        Dim mCAIXA2 As TextBox = Grid.Caixas(2)
        Dim mCAIXA3 As TextBox = Grid.Caixas(3)
        Dim mOPERANDO As CLP.clsOperando
        ' With Ponto at (210, 140) and a 100 by 45 cell, the frame is at (225, 145) with width 70
        ' and height 80. Every position below is measured from it.
        Dim mEspaco As Rectangle 'Posição da moldura.
        'Dimensão da moldura do bloco
        mEspaco = New Rectangle(Ponto.X + 15,
                                Ponto.Y + 5,
                                Grid.Celula.Width - 30,
                                Grid.Celula.Height * 2 - 10)
        'Carrega Operando1
        mOPERANDO = Grid.Simbolos(Grid.Coluna, Grid.Linha).Operandos(1)
        ' Left boxes end 3 pixels before the frame: with a box width of 60, X = 225 - 3 - 60 =
        ' 162.
        Ponto.X = mEspaco.X - 3 - mCAIXA1.Width
        ' Centres box 1 on the 65% line: 145 + 80 * 0.65 - 20 / 2 = 145 + 52 - 10 = 187 for a box
        ' 20 high. The result is converted to the integer coordinate of Point.
        Ponto.Y = mEspaco.Y + (mEspaco.Height * 0.65) - (mCAIXA1.Height / 2)
        mCAIXA1.Location = Ponto
        ' Right alignment keeps the typed text against the frame side of a left box.
        mCAIXA1.TextAlign = HorizontalAlignment.Right
        mCAIXA1.Text = mOPERANDO.Valor
        Auto_Completar(1, mOPERANDO.Tipos_De_Dados, Grid)
        mCAIXA1.Visible = True
        ' Only the first box is focused. The later boxes receive focus from the *_editado routines
        ' once the previous box validates.
        mCAIXA1.Focus()
        'Carrega Operando2
        mOPERANDO = Grid.Simbolos(Grid.Coluna, Grid.Linha).Operandos(2)
        ' X is taken from box 1's width, so boxes 1 and 2 start at the same X.
        Ponto.X = mEspaco.X - 3 - mCAIXA1.Width
        ' 80% line: 145 + 64 - 10 = 199, which is 12 pixels below box 1.
        Ponto.Y = mEspaco.Y + (mEspaco.Height * 0.8) - (mCAIXA2.Height / 2)
        mCAIXA2.Location = Ponto
        mCAIXA2.TextAlign = HorizontalAlignment.Right
        mCAIXA2.Text = mOPERANDO.Valor
        Auto_Completar(2, mOPERANDO.Tipos_De_Dados, Grid)
        mCAIXA2.Visible = True
        'Carrega Operando3
        mOPERANDO = Grid.Simbolos(Grid.Coluna, Grid.Linha).Operandos(3)
        ' Right boxes start 3 pixels after the frame's right edge: 225 + 70 + 3 = 298.
        Ponto.X = mEspaco.X + mEspaco.Width + 3
        Ponto.Y = mEspaco.Y + (mEspaco.Height * 0.65) - (mCAIXA3.Height / 2)
        mCAIXA3.Location = Ponto
        ' Left alignment keeps the text against the frame on the right side.
        mCAIXA3.TextAlign = HorizontalAlignment.Left
        mCAIXA3.Text = mOPERANDO.Valor
        Auto_Completar(3, mOPERANDO.Tipos_De_Dados, Grid)
        mCAIXA3.Visible = True
    End Sub
    ''' <summary>
    ''' Same three-box layout as Habilita_BlocoADD for a DIV block: two boxes on the left at 65% and
    ''' 80% of the frame height and one on the right at 65%. Propriedade_Editada commits it through
    ''' Bloco_Editado with a count of 3.
    ''' </summary>
    Private Sub Habilita_BlocoDIV(ByRef Grid As Ladder)
        Dim mCAIXA1 As TextBox = Grid.Caixas(1)
        Dim mCAIXA2 As TextBox = Grid.Caixas(2)
        Dim mCAIXA3 As TextBox = Grid.Caixas(3)
        Dim mOPERANDO As CLP.clsOperando
        Dim mEspaco As Rectangle 'Posição da moldura.
        'Dimensão da moldura do bloco
        mEspaco = New Rectangle(Ponto.X + 15,
                                Ponto.Y + 5,
                                Grid.Celula.Width - 30,
                                Grid.Celula.Height * 2 - 10)
        'Carrega Operando1
        mOPERANDO = Grid.Simbolos(Grid.Coluna, Grid.Linha).Operandos(1)
        Ponto.X = mEspaco.X - 3 - mCAIXA1.Width
        ' Same 65% line as ADD, Y = 187 in the running example.
        Ponto.Y = mEspaco.Y + (mEspaco.Height * 0.65) - (mCAIXA1.Height / 2)
        mCAIXA1.Location = Ponto
        mCAIXA1.TextAlign = HorizontalAlignment.Right
        mCAIXA1.Text = mOPERANDO.Valor
        Auto_Completar(1, mOPERANDO.Tipos_De_Dados, Grid)
        mCAIXA1.Visible = True
        mCAIXA1.Focus()
        'Carrega Operando2
        mOPERANDO = Grid.Simbolos(Grid.Coluna, Grid.Linha).Operandos(2)
        Ponto.X = mEspaco.X - 3 - mCAIXA1.Width
        Ponto.Y = mEspaco.Y + (mEspaco.Height * 0.8) - (mCAIXA2.Height / 2)
        mCAIXA2.Location = Ponto
        mCAIXA2.TextAlign = HorizontalAlignment.Right
        mCAIXA2.Text = mOPERANDO.Valor
        Auto_Completar(2, mOPERANDO.Tipos_De_Dados, Grid)
        mCAIXA2.Visible = True
        'Carrega Operando3
        mOPERANDO = Grid.Simbolos(Grid.Coluna, Grid.Linha).Operandos(3)
        ' The single right-hand box lines up with box 1 on the 65% line.
        Ponto.X = mEspaco.X + mEspaco.Width + 3
        Ponto.Y = mEspaco.Y + (mEspaco.Height * 0.65) - (mCAIXA3.Height / 2)
        mCAIXA3.Location = Ponto
        mCAIXA3.TextAlign = HorizontalAlignment.Left
        mCAIXA3.Text = mOPERANDO.Valor
        Auto_Completar(3, mOPERANDO.Tipos_De_Dados, Grid)
        mCAIXA3.Visible = True
    End Sub
    ''' <summary>
    ''' Same three-box layout for a MUL block: boxes 1 and 2 on the left at 65% and 80%, box 3 on
    ''' the right at 65%. Bloco_Editado is called with a count of 3, so box 3 is treated as last.
    ''' </summary>
    Private Sub Habilita_BlocoMUL(ByRef Grid As Ladder)
        Dim mCAIXA1 As TextBox = Grid.Caixas(1)
        Dim mCAIXA2 As TextBox = Grid.Caixas(2)
        Dim mCAIXA3 As TextBox = Grid.Caixas(3)
        Dim mOPERANDO As CLP.clsOperando
        Dim mEspaco As Rectangle 'Posição da moldura.
        'Dimensão da moldura do bloco
        mEspaco = New Rectangle(Ponto.X + 15,
                                Ponto.Y + 5,
                                Grid.Celula.Width - 30,
                                Grid.Celula.Height * 2 - 10)
        'Carrega Operando1
        mOPERANDO = Grid.Simbolos(Grid.Coluna, Grid.Linha).Operandos(1)
        Ponto.X = mEspaco.X - 3 - mCAIXA1.Width
        ' Vertical centring subtracts half the box height, so the 65% line runs through the middle
        ' of the box.
        Ponto.Y = mEspaco.Y + (mEspaco.Height * 0.65) - (mCAIXA1.Height / 2)
        mCAIXA1.Location = Ponto
        mCAIXA1.TextAlign = HorizontalAlignment.Right
        mCAIXA1.Text = mOPERANDO.Valor
        Auto_Completar(1, mOPERANDO.Tipos_De_Dados, Grid)
        mCAIXA1.Visible = True
        mCAIXA1.Focus()
        'Carrega Operando2
        mOPERANDO = Grid.Simbolos(Grid.Coluna, Grid.Linha).Operandos(2)
        Ponto.X = mEspaco.X - 3 - mCAIXA1.Width
        Ponto.Y = mEspaco.Y + (mEspaco.Height * 0.8) - (mCAIXA2.Height / 2)
        mCAIXA2.Location = Ponto
        mCAIXA2.TextAlign = HorizontalAlignment.Right
        mCAIXA2.Text = mOPERANDO.Valor
        Auto_Completar(2, mOPERANDO.Tipos_De_Dados, Grid)
        mCAIXA2.Visible = True
        'Carrega Operando3
        mOPERANDO = Grid.Simbolos(Grid.Coluna, Grid.Linha).Operandos(3)
        ' Right side: 3 pixels past the frame, X = 298 in the running example.
        Ponto.X = mEspaco.X + mEspaco.Width + 3
        Ponto.Y = mEspaco.Y + (mEspaco.Height * 0.65) - (mCAIXA3.Height / 2)
        mCAIXA3.Location = Ponto
        mCAIXA3.TextAlign = HorizontalAlignment.Left
        mCAIXA3.Text = mOPERANDO.Valor
        Auto_Completar(3, mOPERANDO.Tipos_De_Dados, Grid)
        mCAIXA3.Visible = True
    End Sub
    ''' <summary>
    ''' Same three-box layout for a SUBB block. Unlike MUL and DIV, its confirmation goes through
    ''' BlocoSUB_editado, and Propriedade_Editada clears the edit flag when box 3 or a cancel
    ''' arrives.
    ''' </summary>
    Private Sub Habilita_BlocoSUB(ByRef Grid As Ladder)
        Dim mCAIXA1 As TextBox = Grid.Caixas(1)
        Dim mCAIXA2 As TextBox = Grid.Caixas(2)
        Dim mCAIXA3 As TextBox = Grid.Caixas(3)
        Dim mOPERANDO As CLP.clsOperando
        Dim mEspaco As Rectangle 'Posição da moldura.
        'Dimensão da moldura do bloco
        mEspaco = New Rectangle(Ponto.X + 15,
                                Ponto.Y + 5,
                                Grid.Celula.Width - 30,
                                Grid.Celula.Height * 2 - 10)
        'Carrega Operando1
        mOPERANDO = Grid.Simbolos(Grid.Coluna, Grid.Linha).Operandos(1)
        Ponto.X = mEspaco.X - 3 - mCAIXA1.Width
        ' The 65% line puts box 1 at Y = 187 for a frame at Y 145 and height 80.
        Ponto.Y = mEspaco.Y + (mEspaco.Height * 0.65) - (mCAIXA1.Height / 2)
        mCAIXA1.Location = Ponto
        mCAIXA1.TextAlign = HorizontalAlignment.Right
        mCAIXA1.Text = mOPERANDO.Valor
        Auto_Completar(1, mOPERANDO.Tipos_De_Dados, Grid)
        mCAIXA1.Visible = True
        mCAIXA1.Focus()
        'Carrega Operando2
        mOPERANDO = Grid.Simbolos(Grid.Coluna, Grid.Linha).Operandos(2)
        Ponto.X = mEspaco.X - 3 - mCAIXA1.Width
        ' Box 2 is 16% of the frame height lower than box 1 (80% against 65%), which is 12 pixels
        ' for a height of 80.
        Ponto.Y = mEspaco.Y + (mEspaco.Height * 0.8) - (mCAIXA2.Height / 2)
        mCAIXA2.Location = Ponto
        mCAIXA2.TextAlign = HorizontalAlignment.Right
        mCAIXA2.Text = mOPERANDO.Valor
        Auto_Completar(2, mOPERANDO.Tipos_De_Dados, Grid)
        mCAIXA2.Visible = True
        'Carrega Operando3
        mOPERANDO = Grid.Simbolos(Grid.Coluna, Grid.Linha).Operandos(3)
        Ponto.X = mEspaco.X + mEspaco.Width + 3
        Ponto.Y = mEspaco.Y + (mEspaco.Height * 0.65) - (mCAIXA3.Height / 2)
        mCAIXA3.Location = Ponto
        mCAIXA3.TextAlign = HorizontalAlignment.Left
        mCAIXA3.Text = mOPERANDO.Valor
        Auto_Completar(3, mOPERANDO.Tipos_De_Dados, Grid)
        mCAIXA3.Visible = True
    End Sub
    ''' <summary>
    ''' Two-operand layout for a MOVE block: box 1 on the left and box 2 on the right, both on the
    ''' 65% line so they sit level across the frame. Bloco_Editado is called with a count of 2.
    ''' </summary>
    Private Sub Habilita_BlocoMOVE(ByRef Grid As Ladder)
        Dim mCAIXA1 As TextBox = Grid.Caixas(1)
        Dim mCAIXA2 As TextBox = Grid.Caixas(2)
        Dim mOPERANDO As CLP.clsOperando
        Dim mEspaco As Rectangle 'Posição da moldura.
        'Dimensão da moldura do bloco
        mEspaco = New Rectangle(Ponto.X + 15,
                                Ponto.Y + 5,
                                Grid.Celula.Width - 30,
                                Grid.Celula.Height * 2 - 10)
        'Carrega Operando1
        mOPERANDO = Grid.Simbolos(Grid.Coluna, Grid.Linha).Operandos(1)
        ' Left box X = 225 - 3 - width, for example 162 for a box 60 wide.
        Ponto.X = mEspaco.X - 3 - mCAIXA1.Width
        Ponto.Y = mEspaco.Y + (mEspaco.Height * 0.65) - (mCAIXA1.Height / 2)
        mCAIXA1.Location = Ponto
        mCAIXA1.TextAlign = HorizontalAlignment.Right
        mCAIXA1.Text = mOPERANDO.Valor
        Auto_Completar(1, mOPERANDO.Tipos_De_Dados, Grid)
        mCAIXA1.Visible = True
        mCAIXA1.Focus()
        'Carrega Operando2
        mOPERANDO = Grid.Simbolos(Grid.Coluna, Grid.Linha).Operandos(2)
        ' Right box X = 225 + 70 + 3 = 298, at the same height as box 1.
        Ponto.X = mEspaco.X + mEspaco.Width + 3
        Ponto.Y = mEspaco.Y + (mEspaco.Height * 0.65) - (mCAIXA2.Height / 2)
        mCAIXA2.Location = Ponto
        mCAIXA2.TextAlign = HorizontalAlignment.Left
        mCAIXA2.Text = mOPERANDO.Valor
        Auto_Completar(2, mOPERANDO.Tipos_De_Dados, Grid)
        mCAIXA2.Visible = True
    End Sub
    ''' <summary>
    ''' Three-box layout for an RS block, identical to ADD: two boxes on the left and one on the
    ''' right. Confirmation uses BlocoRS_editado, and the flag clears on box 3 or a cancel.
    ''' </summary>
    Private Sub Habilita_BlocoRS(ByRef Grid As Ladder)
        Dim mCAIXA1 As TextBox = Grid.Caixas(1)
        Dim mCAIXA2 As TextBox = Grid.Caixas(2)
        Dim mCAIXA3 As TextBox = Grid.Caixas(3)
        Dim mOPERANDO As CLP.clsOperando
        Dim mEspaco As Rectangle 'Posição da moldura.
        'Dimensão da moldura do bloco
        mEspaco = New Rectangle(Ponto.X + 15,
                                Ponto.Y + 5,
                                Grid.Celula.Width - 30,
                                Grid.Celula.Height * 2 - 10)
        'Carrega Operando1
        mOPERANDO = Grid.Simbolos(Grid.Coluna, Grid.Linha).Operandos(1)
        Ponto.X = mEspaco.X - 3 - mCAIXA1.Width
        Ponto.Y = mEspaco.Y + (mEspaco.Height * 0.65) - (mCAIXA1.Height / 2)
        mCAIXA1.Location = Ponto
        mCAIXA1.TextAlign = HorizontalAlignment.Right
        mCAIXA1.Text = mOPERANDO.Valor
        Auto_Completar(1, mOPERANDO.Tipos_De_Dados, Grid)
        mCAIXA1.Visible = True
        mCAIXA1.Focus()
        'Carrega Operando2
        mOPERANDO = Grid.Simbolos(Grid.Coluna, Grid.Linha).Operandos(2)
        Ponto.X = mEspaco.X - 3 - mCAIXA1.Width
        ' 80% line, 12 pixels under box 1 in the running example.
        Ponto.Y = mEspaco.Y + (mEspaco.Height * 0.8) - (mCAIXA2.Height / 2)
        mCAIXA2.Location = Ponto
        mCAIXA2.TextAlign = HorizontalAlignment.Right
        mCAIXA2.Text = mOPERANDO.Valor
        Auto_Completar(2, mOPERANDO.Tipos_De_Dados, Grid)
        mCAIXA2.Visible = True
        'Carrega Operando3
        mOPERANDO = Grid.Simbolos(Grid.Coluna, Grid.Linha).Operandos(3)
        ' Box 3 is the only box on the right.
        Ponto.X = mEspaco.X + mEspaco.Width + 3
        Ponto.Y = mEspaco.Y + (mEspaco.Height * 0.65) - (mCAIXA3.Height / 2)
        mCAIXA3.Location = Ponto
        mCAIXA3.TextAlign = HorizontalAlignment.Left
        mCAIXA3.Text = mOPERANDO.Valor
        Auto_Completar(3, mOPERANDO.Tipos_De_Dados, Grid)
        mCAIXA3.Visible = True
    End Sub
    ''' <summary>
    ''' Layout for an EQ comparison: only boxes 1 and 2 are placed, both on the left, at 65% and 80%
    ''' of the frame height. Nothing appears on the right. Bloco_Editado is called with a count of
    ''' 2.
    ''' </summary>
    Private Sub Habilita_BlocoEQ(ByRef Grid As Ladder)
        Dim mCAIXA1 As TextBox = Grid.Caixas(1)
        Dim mCAIXA2 As TextBox = Grid.Caixas(2)
        Dim mCAIXA3 As TextBox = Grid.Caixas(3)
        Dim mOPERANDO As CLP.clsOperando
        Dim mEspaco As Rectangle 'Posição da moldura.
        'Dimensão da moldura do bloco
        mEspaco = New Rectangle(Ponto.X + 15,
                                Ponto.Y + 5,
                                Grid.Celula.Width - 30,
                                Grid.Celula.Height * 2 - 10)
        'Carrega Operando1
        mOPERANDO = Grid.Simbolos(Grid.Coluna, Grid.Linha).Operandos(1)
        Ponto.X = mEspaco.X - 3 - mCAIXA1.Width
        ' Y = 145 + 52 - 10 = 187 for a 20-pixel box in the running example.
        Ponto.Y = mEspaco.Y + (mEspaco.Height * 0.65) - (mCAIXA1.Height / 2)
        mCAIXA1.Location = Ponto
        mCAIXA1.TextAlign = HorizontalAlignment.Right
        mCAIXA1.Text = mOPERANDO.Valor
        Auto_Completar(1, mOPERANDO.Tipos_De_Dados, Grid)
        mCAIXA1.Visible = True
        mCAIXA1.Focus()
        'Carrega Operando2
        mOPERANDO = Grid.Simbolos(Grid.Coluna, Grid.Linha).Operandos(2)
        Ponto.X = mEspaco.X - 3 - mCAIXA1.Width
        ' Y = 145 + 64 - 10 = 199.
        Ponto.Y = mEspaco.Y + (mEspaco.Height * 0.8) - (mCAIXA2.Height / 2)
        mCAIXA2.Location = Ponto
        mCAIXA2.TextAlign = HorizontalAlignment.Right
        mCAIXA2.Text = mOPERANDO.Valor
        Auto_Completar(2, mOPERANDO.Tipos_De_Dados, Grid)
        mCAIXA2.Visible = True
    End Sub
    ''' <summary>
    ''' Same two left-side boxes as EQ, for a GT comparison, at 65% and 80% of the frame height,
    ''' committed with a count of 2.
    ''' </summary>
    Private Sub Habilita_BlocoGT(ByRef Grid As Ladder)
        Dim mCAIXA1 As TextBox = Grid.Caixas(1)
        Dim mCAIXA2 As TextBox = Grid.Caixas(2)
        Dim mCAIXA3 As TextBox = Grid.Caixas(3)
        Dim mOPERANDO As CLP.clsOperando
        Dim mEspaco As Rectangle 'Posição da moldura.
        'Dimensão da moldura do bloco
        mEspaco = New Rectangle(Ponto.X + 15,
                                Ponto.Y + 5,
                                Grid.Celula.Width - 30,
                                Grid.Celula.Height * 2 - 10)
        'Carrega Operando1
        mOPERANDO = Grid.Simbolos(Grid.Coluna, Grid.Linha).Operandos(1)
        Ponto.X = mEspaco.X - 3 - mCAIXA1.Width
        ' Box 1 on the 65% line.
        Ponto.Y = mEspaco.Y + (mEspaco.Height * 0.65) - (mCAIXA1.Height / 2)
        mCAIXA1.Location = Ponto
        mCAIXA1.TextAlign = HorizontalAlignment.Right
        mCAIXA1.Text = mOPERANDO.Valor
        Auto_Completar(1, mOPERANDO.Tipos_De_Dados, Grid)
        mCAIXA1.Visible = True
        mCAIXA1.Focus()
        'Carrega Operando2
        mOPERANDO = Grid.Simbolos(Grid.Coluna, Grid.Linha).Operandos(2)
        Ponto.X = mEspaco.X - 3 - mCAIXA1.Width
        ' Box 2 on the 80% line, directly below box 1.
        Ponto.Y = mEspaco.Y + (mEspaco.Height * 0.8) - (mCAIXA2.Height / 2)
        mCAIXA2.Location = Ponto
        mCAIXA2.TextAlign = HorizontalAlignment.Right
        mCAIXA2.Text = mOPERANDO.Valor
        Auto_Completar(2, mOPERANDO.Tipos_De_Dados, Grid)
        mCAIXA2.Visible = True
    End Sub
    ''' <summary>
    ''' Same two left-side boxes for an LT comparison; the layout and box count match EQ and GT.
    ''' </summary>
    Private Sub Habilita_BlocoLT(ByRef Grid As Ladder)
        Dim mCAIXA1 As TextBox = Grid.Caixas(1)
        Dim mCAIXA2 As TextBox = Grid.Caixas(2)
        Dim mCAIXA3 As TextBox = Grid.Caixas(3)
        Dim mOPERANDO As CLP.clsOperando
        Dim mEspaco As Rectangle 'Posição da moldura.
        'Dimensão da moldura do bloco
        mEspaco = New Rectangle(Ponto.X + 15,
                                Ponto.Y + 5,
                                Grid.Celula.Width - 30,
                                Grid.Celula.Height * 2 - 10)
        'Carrega Operando1
        mOPERANDO = Grid.Simbolos(Grid.Coluna, Grid.Linha).Operandos(1)
        Ponto.X = mEspaco.X - 3 - mCAIXA1.Width
        ' The 65% line, as for the other comparisons.
        Ponto.Y = mEspaco.Y + (mEspaco.Height * 0.65) - (mCAIXA1.Height / 2)
        mCAIXA1.Location = Ponto
        mCAIXA1.TextAlign = HorizontalAlignment.Right
        mCAIXA1.Text = mOPERANDO.Valor
        Auto_Completar(1, mOPERANDO.Tipos_De_Dados, Grid)
        mCAIXA1.Visible = True
        mCAIXA1.Focus()
        'Carrega Operando2
        mOPERANDO = Grid.Simbolos(Grid.Coluna, Grid.Linha).Operandos(2)
        Ponto.X = mEspaco.X - 3 - mCAIXA1.Width
        ' The 80% line.
        Ponto.Y = mEspaco.Y + (mEspaco.Height * 0.8) - (mCAIXA2.Height / 2)
        mCAIXA2.Location = Ponto
        mCAIXA2.TextAlign = HorizontalAlignment.Right
        mCAIXA2.Text = mOPERANDO.Valor
        Auto_Completar(2, mOPERANDO.Tipos_De_Dados, Grid)
        mCAIXA2.Visible = True
    End Sub
    ''' <summary>
    ''' Five-box layout for a CTU counter. Boxes 1 to 3 sit on the left on the 60%, 75% and 90%
    ''' lines; boxes 4 and 5 sit on the right on the 60% and 75% lines. Bloco_Editado is called with
    ''' a count of 5, so focus moves through boxes 1 to 4 and box 5 finishes the edit.
    ''' </summary>
    Private Sub Habilita_BlocoCTU(ByRef Grid As Ladder)
        Dim mCAIXA1 As TextBox = Grid.Caixas(1)
        Dim mCAIXA2 As TextBox = Grid.Caixas(2)
        Dim mCAIXA3 As TextBox = Grid.Caixas(3)
        Dim mCAIXA4 As TextBox = Grid.Caixas(4)
        Dim mCAIXA5 As TextBox = Grid.Caixas(5)
        Dim mOPERANDO As CLP.clsOperando
        Dim mEspaco As Rectangle 'Posição da moldura.
        'Dimensão da moldura do bloco
        mEspaco = New Rectangle(Ponto.X + 15,
                                Ponto.Y + 5,
                                Grid.Celula.Width - 30,
                                Grid.Celula.Height * 2 - 10)
        'Carrega Operando1
        mOPERANDO = Grid.Simbolos(Grid.Coluna, Grid.Linha).Operandos(1)
        Ponto.X = mEspaco.X - 3 - mCAIXA1.Width
        ' With a frame height of 80 and a box height of 20, the three left boxes land at 145 + 48
        ' - 10 = 183, then 195 and 207.
        Ponto.Y = mEspaco.Y + (mEspaco.Height * 0.6) - (mCAIXA1.Height / 2)
        mCAIXA1.Location = Ponto
        mCAIXA1.TextAlign = HorizontalAlignment.Right
        mCAIXA1.Text = mOPERANDO.Valor
        Auto_Completar(1, mOPERANDO.Tipos_De_Dados, Grid)
        mCAIXA1.Visible = True
        mCAIXA1.Focus()
        'Carrega Operando2
        mOPERANDO = Grid.Simbolos(Grid.Coluna, Grid.Linha).Operandos(2)
        ' Box 2's X uses its own width, unlike box 3 below, which uses box 1's width.
        Ponto.X = mEspaco.X - 3 - mCAIXA2.Width
        Ponto.Y = mEspaco.Y + (mEspaco.Height * 0.75) - (mCAIXA2.Height / 2)
        mCAIXA2.Location = Ponto
        mCAIXA2.TextAlign = HorizontalAlignment.Right
        mCAIXA2.Text = mOPERANDO.Valor
        Auto_Completar(2, mOPERANDO.Tipos_De_Dados, Grid)
        mCAIXA2.Visible = True
        'Carrega Operando3
        mOPERANDO = Grid.Simbolos(Grid.Coluna, Grid.Linha).Operandos(3)
        Ponto.X = mEspaco.X - 3 - mCAIXA1.Width
        Ponto.Y = mEspaco.Y + (mEspaco.Height * 0.9) - (mCAIXA3.Height / 2)
        mCAIXA3.Location = Ponto
        mCAIXA3.TextAlign = HorizontalAlignment.Right
        mCAIXA3.Text = mOPERANDO.Valor
        Auto_Completar(3, mOPERANDO.Tipos_De_Dados, Grid)
        mCAIXA3.Visible = True
        'Carrega Operando4
        mOPERANDO = Grid.Simbolos(Grid.Coluna, Grid.Linha).Operandos(4)
        ' The right column starts at 298 in the running example; box 4 is level with box 1.
        Ponto.X = mEspaco.X + mEspaco.Width + 3
        Ponto.Y = mEspaco.Y + (mEspaco.Height * 0.6) - (mCAIXA4.Height / 2)
        mCAIXA4.Location = Ponto
        mCAIXA4.TextAlign = HorizontalAlignment.Left
        mCAIXA4.Text = mOPERANDO.Valor
        Auto_Completar(4, mOPERANDO.Tipos_De_Dados, Grid)
        mCAIXA4.Visible = True

        'Carrega Operando5
        mOPERANDO = Grid.Simbolos(Grid.Coluna, Grid.Linha).Operandos(5)
        ' Box 5 is level with box 2 on the 75% line.
        Ponto.X = mEspaco.X + mEspaco.Width + 3
        Ponto.Y = mEspaco.Y + (mEspaco.Height * 0.75) - (mCAIXA5.Height / 2)
        mCAIXA5.Location = Ponto
        mCAIXA5.TextAlign = HorizontalAlignment.Left
        mCAIXA5.Text = mOPERANDO.Valor
        Auto_Completar(5, mOPERANDO.Tipos_De_Dados, Grid)
        mCAIXA5.Visible = True
    End Sub
    ''' <summary>
    ''' Same five-box layout as CTU for a CTD counter: three left boxes at 60/75/90% and two right
    ''' boxes at 60/75%. It is committed through Bloco_Editado with a count of 5.
    ''' </summary>
    Private Sub Habilita_BlocoCTD(ByRef Grid As Ladder)
        Dim mCAIXA1 As TextBox = Grid.Caixas(1)
        Dim mCAIXA2 As TextBox = Grid.Caixas(2)
        Dim mCAIXA3 As TextBox = Grid.Caixas(3)
        Dim mCAIXA4 As TextBox = Grid.Caixas(4)
        Dim mCAIXA5 As TextBox = Grid.Caixas(5)
        Dim mOPERANDO As CLP.clsOperando
        Dim mEspaco As Rectangle 'Posição da moldura.
        'Dimensão da moldura do bloco
        mEspaco = New Rectangle(Ponto.X + 15,
                                Ponto.Y + 5,
                                Grid.Celula.Width - 30,
                                Grid.Celula.Height * 2 - 10)
        'Carrega Operando1
        mOPERANDO = Grid.Simbolos(Grid.Coluna, Grid.Linha).Operandos(1)
        Ponto.X = mEspaco.X - 3 - mCAIXA1.Width
        ' 60% line: Y = 183 in the running example.
        Ponto.Y = mEspaco.Y + (mEspaco.Height * 0.6) - (mCAIXA1.Height / 2)
        mCAIXA1.Location = Ponto
        mCAIXA1.TextAlign = HorizontalAlignment.Right
        mCAIXA1.Text = mOPERANDO.Valor
        Auto_Completar(1, mOPERANDO.Tipos_De_Dados, Grid)
        mCAIXA1.Visible = True
        mCAIXA1.Focus()
        'Carrega Operando2
        mOPERANDO = Grid.Simbolos(Grid.Coluna, Grid.Linha).Operandos(2)
        Ponto.X = mEspaco.X - 3 - mCAIXA2.Width
        Ponto.Y = mEspaco.Y + (mEspaco.Height * 0.75) - (mCAIXA2.Height / 2)
        mCAIXA2.Location = Ponto
        mCAIXA2.TextAlign = HorizontalAlignment.Right
        mCAIXA2.Text = mOPERANDO.Valor
        Auto_Completar(2, mOPERANDO.Tipos_De_Dados, Grid)
        mCAIXA2.Visible = True
        'Carrega Operando3
        mOPERANDO = Grid.Simbolos(Grid.Coluna, Grid.Linha).Operandos(3)
        ' 90% line: Y = 207, the lowest box.
        Ponto.X = mEspaco.X - 3 - mCAIXA1.Width
        Ponto.Y = mEspaco.Y + (mEspaco.Height * 0.9) - (mCAIXA3.Height / 2)
        mCAIXA3.Location = Ponto
        mCAIXA3.TextAlign = HorizontalAlignment.Right
        mCAIXA3.Text = mOPERANDO.Valor
        Auto_Completar(3, mOPERANDO.Tipos_De_Dados, Grid)
        mCAIXA3.Visible = True
        'Carrega Operando4
        mOPERANDO = Grid.Simbolos(Grid.Coluna, Grid.Linha).Operandos(4)
        ' First right box, level with box 1.
        Ponto.X = mEspaco.X + mEspaco.Width + 3
        Ponto.Y = mEspaco.Y + (mEspaco.Height * 0.6) - (mCAIXA4.Height / 2)
        mCAIXA4.Location = Ponto
        mCAIXA4.TextAlign = HorizontalAlignment.Left
        mCAIXA4.Text = mOPERANDO.Valor
        Auto_Completar(4, mOPERANDO.Tipos_De_Dados, Grid)
        mCAIXA4.Visible = True
        'Carrega Operando5
        mOPERANDO = Grid.Simbolos(Grid.Coluna, Grid.Linha).Operandos(5)
        Ponto.X = mEspaco.X + mEspaco.Width + 3
        Ponto.Y = mEspaco.Y + (mEspaco.Height * 0.75) - (mCAIXA5.Height / 2)
        mCAIXA5.Location = Ponto
        mCAIXA5.TextAlign = HorizontalAlignment.Left
        mCAIXA5.Text = mOPERANDO.Valor
        Auto_Completar(5, mOPERANDO.Tipos_De_Dados, Grid)
        mCAIXA5.Visible = True
    End Sub
    ''' <summary>
    ''' Four-box layout for a TON timer, two boxes per side. Boxes 1 and 2 are on the left and boxes
    ''' 3 and 4 on the right, on the 65% and 80% lines. Bloco_Editado is called with a count of 4,
    ''' and only box 1 takes focus.
    ''' </summary>
    Private Sub Habilita_BlocoTON(ByRef Grid As Ladder)
        Dim mCAIXA1 As TextBox = Grid.Caixas(1) 'Número do timer. Especial.
        Dim mCAIXA2 As TextBox = Grid.Caixas(2) 'Base de Tempo...
        Dim mCAIXA3 As TextBox = Grid.Caixas(3) 'Preset
        Dim mCAIXA4 As TextBox = Grid.Caixas(4) 'Acumulador...
        Dim mOPERANDO As CLP.clsOperando
        Dim mEspaco As Rectangle 'Posição da moldura.
        'Dimensão da moldura do bloco
        mEspaco = New Rectangle(Ponto.X + 15,
                                Ponto.Y + 5,
                                Grid.Celula.Width - 30,
                                Grid.Celula.Height * 2 - 10)
        'Carrega Operando1
        mOPERANDO = Grid.Simbolos(Grid.Coluna, Grid.Linha).Operandos(1)
        Ponto.X = mEspaco.X - 3 - mCAIXA1.Width
        ' Box 1 at Y = 187 in the running example.
        Ponto.Y = mEspaco.Y + (mEspaco.Height * 0.65) - (mCAIXA1.Height / 2)
        mCAIXA1.Location = Ponto
        mCAIXA1.TextAlign = HorizontalAlignment.Right
        mCAIXA1.Text = mOPERANDO.Valor
        Auto_Completar(1, mOPERANDO.Tipos_De_Dados, Grid)
        mCAIXA1.Visible = True
        mCAIXA1.Focus()
        'Carrega Operando2
        mOPERANDO = Grid.Simbolos(Grid.Coluna, Grid.Linha).Operandos(2)
        Ponto.X = mEspaco.X - 3 - mCAIXA1.Width
        Ponto.Y = mEspaco.Y + (mEspaco.Height * 0.8) - (mCAIXA2.Height / 2)
        mCAIXA2.Location = Ponto
        mCAIXA2.TextAlign = HorizontalAlignment.Right
        mCAIXA2.Text = mOPERANDO.Valor
        Auto_Completar(2, mOPERANDO.Tipos_De_Dados, Grid)
        mCAIXA2.Visible = True
        'Carrega Operando3
        mOPERANDO = Grid.Simbolos(Grid.Coluna, Grid.Linha).Operandos(3)
        ' Box 3 goes to the right column at X = 298, level with box 1.
        Ponto.X = mEspaco.X + mEspaco.Width + 3
        Ponto.Y = mEspaco.Y + (mEspaco.Height * 0.65) - (mCAIXA3.Height / 2)
        mCAIXA3.Location = Ponto
        mCAIXA3.TextAlign = HorizontalAlignment.Left
        mCAIXA3.Text = mOPERANDO.Valor
        Auto_Completar(3, mOPERANDO.Tipos_De_Dados, Grid)
        mCAIXA3.Visible = True
        'Carrega Operando4
        mOPERANDO = Grid.Simbolos(Grid.Coluna, Grid.Linha).Operandos(4)
        ' Box 4 is placed on the 80% line of the right column, below box 3.
        Ponto.X = mEspaco.X + mEspaco.Width + 3
        Ponto.Y = mEspaco.Y + (mEspaco.Height * 0.8) - (mCAIXA3.Height / 2)
        mCAIXA4.Location = Ponto
        mCAIXA4.TextAlign = HorizontalAlignment.Left
        mCAIXA4.Text = mOPERANDO.Valor
        Auto_Completar(4, mOPERANDO.Tipos_De_Dados, Grid)
        mCAIXA4.Visible = True
    End Sub
    ''' <summary>
    ''' Same four-box timer layout for TOF: two left boxes and two right boxes on the 65% and 80%
    ''' lines. It is confirmed through Bloco_Editado with a count of 4.
    ''' </summary>
    Private Sub Habilita_BlocoTOF(ByRef Grid As Ladder)
        Dim mCAIXA1 As TextBox = Grid.Caixas(1) 'Número do timer. Especial.
        Dim mCAIXA2 As TextBox = Grid.Caixas(2) 'Base de Tempo...
        Dim mCAIXA3 As TextBox = Grid.Caixas(3) 'Preset
        Dim mCAIXA4 As TextBox = Grid.Caixas(4) 'Acumulador...
        Dim mOPERANDO As CLP.clsOperando
        Dim mEspaco As Rectangle 'Posição da moldura.
        'Dimensão da moldura do bloco
        mEspaco = New Rectangle(Ponto.X + 15,
                                Ponto.Y + 5,
                                Grid.Celula.Width - 30,
                                Grid.Celula.Height * 2 - 10)
        'Carrega Operando1
        mOPERANDO = Grid.Simbolos(Grid.Coluna, Grid.Linha).Operandos(1)
        Ponto.X = mEspaco.X - 3 - mCAIXA1.Width
        ' 65% line for the first left box.
        Ponto.Y = mEspaco.Y + (mEspaco.Height * 0.65) - (mCAIXA1.Height / 2)
        mCAIXA1.Location = Ponto
        mCAIXA1.TextAlign = HorizontalAlignment.Right
        mCAIXA1.Text = mOPERANDO.Valor
        Auto_Completar(1, mOPERANDO.Tipos_De_Dados, Grid)
        mCAIXA1.Visible = True
        mCAIXA1.Focus()
        'Carrega Operando2
        mOPERANDO = Grid.Simbolos(Grid.Coluna, Grid.Linha).Operandos(2)
        Ponto.X = mEspaco.X - 3 - mCAIXA1.Width
        Ponto.Y = mEspaco.Y + (mEspaco.Height * 0.8) - (mCAIXA2.Height / 2)
        mCAIXA2.Location = Ponto
        mCAIXA2.TextAlign = HorizontalAlignment.Right
        mCAIXA2.Text = mOPERANDO.Valor
        Auto_Completar(2, mOPERANDO.Tipos_De_Dados, Grid)
        mCAIXA2.Visible = True
        'Carrega Operando3
        mOPERANDO = Grid.Simbolos(Grid.Coluna, Grid.Linha).Operandos(3)
        ' Right column, level with box 1.
        Ponto.X = mEspaco.X + mEspaco.Width + 3
        Ponto.Y = mEspaco.Y + (mEspaco.Height * 0.65) - (mCAIXA3.Height / 2)
        mCAIXA3.Location = Ponto
        mCAIXA3.TextAlign = HorizontalAlignment.Left
        mCAIXA3.Text = mOPERANDO.Valor
        Auto_Completar(3, mOPERANDO.Tipos_De_Dados, Grid)
        mCAIXA3.Visible = True
        'Carrega Operando4
        mOPERANDO = Grid.Simbolos(Grid.Coluna, Grid.Linha).Operandos(4)
        Ponto.X = mEspaco.X + mEspaco.Width + 3
        Ponto.Y = mEspaco.Y + (mEspaco.Height * 0.8) - (mCAIXA3.Height / 2)
        mCAIXA4.Location = Ponto
        mCAIXA4.TextAlign = HorizontalAlignment.Left
        mCAIXA4.Text = mOPERANDO.Valor
        Auto_Completar(4, mOPERANDO.Tipos_De_Dados, Grid)
        mCAIXA4.Visible = True
    End Sub
    ''' <summary>
    ''' Three-box layout for a BIT block with every box on the left, on the 55%, 70% and 85% lines.
    ''' With a frame height of 80 and boxes 20 high, the Y values are 145 + 44 - 10 = 179, then 191
    ''' and 203. Bloco_Editado is called with a count of 3.
    ''' </summary>
    Private Sub Habilita_BlocoBIT(ByRef Grid As Ladder)
        Dim mCAIXA1 As TextBox = Grid.Caixas(1)
        Dim mCAIXA2 As TextBox = Grid.Caixas(2)
        Dim mCAIXA3 As TextBox = Grid.Caixas(3)
        Dim mOPERANDO As CLP.clsOperando
        Dim mEspaco As Rectangle 'Posição da moldura.
        'Dimensão da moldura do bloco
        mEspaco = New Rectangle(Ponto.X + 15,
                                Ponto.Y + 5,
                                Grid.Celula.Width - 30,
                                Grid.Celula.Height * 2 - 10)
        'Carrega Operando1
        mOPERANDO = Grid.Simbolos(Grid.Coluna, Grid.Linha).Operandos(1)
        Ponto.X = mEspaco.X - 3 - mCAIXA1.Width
        Ponto.Y = mEspaco.Y + (mEspaco.Height * 0.55) - (mCAIXA1.Height / 2)
        mCAIXA1.Location = Ponto
        mCAIXA1.TextAlign = HorizontalAlignment.Right
        mCAIXA1.Text = mOPERANDO.Valor
        Auto_Completar(1, mOPERANDO.Tipos_De_Dados, Grid)
        mCAIXA1.Visible = True
        mCAIXA1.Focus()
        'Carrega Operando2
        mOPERANDO = Grid.Simbolos(Grid.Coluna, Grid.Linha).Operandos(2)
        ' Box 2 uses its own width for X; box 3 uses box 1's width.
        Ponto.X = mEspaco.X - 3 - mCAIXA2.Width
        Ponto.Y = mEspaco.Y + (mEspaco.Height * 0.7) - (mCAIXA2.Height / 2)
        mCAIXA2.Location = Ponto
        mCAIXA2.TextAlign = HorizontalAlignment.Right
        mCAIXA2.Text = mOPERANDO.Valor
        Auto_Completar(2, mOPERANDO.Tipos_De_Dados, Grid)
        mCAIXA2.Visible = True
        'Carrega Operando3
        mOPERANDO = Grid.Simbolos(Grid.Coluna, Grid.Linha).Operandos(3)
        ' The lowest of the three left boxes.
        Ponto.X = mEspaco.X - 3 - mCAIXA1.Width
        Ponto.Y = mEspaco.Y + (mEspaco.Height * 0.85) - (mCAIXA3.Height / 2)
        mCAIXA3.Location = Ponto
        mCAIXA3.TextAlign = HorizontalAlignment.Right
        mCAIXA3.Text = mOPERANDO.Valor
        Auto_Completar(3, mOPERANDO.Tipos_De_Dados, Grid)
        mCAIXA3.Visible = True
    End Sub
    ''' <summary>
    ''' Four-box layout for a MOVX block, all on the left, on the 45%, 60%, 75% and 90% lines. With
    ''' a frame height of 80 the centres are 36, 48, 60 and 72 pixels down, giving Y values of 171,
    ''' 183, 195 and 207 for boxes 20 high. Bloco_Editado is called with a count of 4.
    ''' </summary>
    Private Sub Habilita_BlocoMovX(ByRef Grid As Ladder)
        Dim mCAIXA1 As TextBox = Grid.Caixas(1)
        Dim mCAIXA2 As TextBox = Grid.Caixas(2)
        Dim mCAIXA3 As TextBox = Grid.Caixas(3)
        Dim mCAIXA4 As TextBox = Grid.Caixas(4)
        Dim mOPERANDO As CLP.clsOperando
        Dim mEspaco As Rectangle 'Posição da moldura.
        'Dimensão da moldura do bloco
        mEspaco = New Rectangle(Ponto.X + 15,
                                Ponto.Y + 5,
                                Grid.Celula.Width - 30,
                                Grid.Celula.Height * 2 - 10)
        'Carrega Operando1
        mOPERANDO = Grid.Simbolos(Grid.Coluna, Grid.Linha).Operandos(1)
        Ponto.X = mEspaco.X - 3 - mCAIXA1.Width
        ' 45% is the highest starting line of the two-cell blocks, which makes room for four
        ' boxes.
        Ponto.Y = mEspaco.Y + (mEspaco.Height * 0.45) - (mCAIXA1.Height / 2)
        mCAIXA1.Location = Ponto
        mCAIXA1.TextAlign = HorizontalAlignment.Right
        mCAIXA1.Text = mOPERANDO.Valor
        Auto_Completar(1, mOPERANDO.Tipos_De_Dados, Grid)
        mCAIXA1.Visible = True
        mCAIXA1.Focus()
        'Carrega Operando2
        mOPERANDO = Grid.Simbolos(Grid.Coluna, Grid.Linha).Operandos(2)
        Ponto.X = mEspaco.X - 3 - mCAIXA2.Width
        Ponto.Y = mEspaco.Y + (mEspaco.Height * 0.6) - (mCAIXA2.Height / 2)
        mCAIXA2.Location = Ponto
        mCAIXA2.TextAlign = HorizontalAlignment.Right
        mCAIXA2.Text = mOPERANDO.Valor
        Auto_Completar(2, mOPERANDO.Tipos_De_Dados, Grid)
        mCAIXA2.Visible = True
        'Carrega Operando3
        mOPERANDO = Grid.Simbolos(Grid.Coluna, Grid.Linha).Operandos(3)
        ' Boxes 3 and 4 take their X from box 1's width.
        Ponto.X = mEspaco.X - 3 - mCAIXA1.Width
        Ponto.Y = mEspaco.Y + (mEspaco.Height * 0.75) - (mCAIXA3.Height / 2)
        mCAIXA3.Location = Ponto
        mCAIXA3.TextAlign = HorizontalAlignment.Right
        mCAIXA3.Text = mOPERANDO.Valor
        Auto_Completar(3, mOPERANDO.Tipos_De_Dados, Grid)
        mCAIXA3.Visible = True
        'Carrega Operando4
        mOPERANDO = Grid.Simbolos(Grid.Coluna, Grid.Linha).Operandos(4)
        Ponto.X = mEspaco.X - 3 - mCAIXA1.Width
        Ponto.Y = mEspaco.Y + (mEspaco.Height * 0.9) - (mCAIXA4.Height / 2)
        mCAIXA4.Location = Ponto
        mCAIXA4.TextAlign = HorizontalAlignment.Right
        mCAIXA4.Text = mOPERANDO.Valor
        Auto_Completar(4, mOPERANDO.Tipos_De_Dados, Grid)
        mCAIXA4.Visible = True
    End Sub
    ''' <summary>
    ''' Six-box layout for the REDE (network) block. Its frame is three cells tall, and all six
    ''' boxes sit on the left on lines from 40% to 90% in 10% steps. Bloco_Editado is called with a
    ''' count of 6.
    ''' </summary>
    Private Sub Habilita_BlocoNetwork(ByRef Grid As Ladder)
        Dim mCAIXA1 As TextBox = Grid.Caixas(1)
        Dim mCAIXA2 As TextBox = Grid.Caixas(2)
        Dim mCAIXA3 As TextBox = Grid.Caixas(3)
        Dim mCAIXA4 As TextBox = Grid.Caixas(4)
        Dim mCAIXA5 As TextBox = Grid.Caixas(5)
        Dim mCAIXA6 As TextBox = Grid.Caixas(6)
        Dim mOPERANDO As CLP.clsOperando
        ' For a 45-pixel cell the frame height is 45 * 3 - 10 = 125, so the 10% steps are 12.5
        ' pixels apart.
        Dim mEspaco As Rectangle 'Posição da moldura.
        'Dimensão da moldura do bloco
        mEspaco = New Rectangle(Ponto.X + 15,
                                Ponto.Y + 5,
                                Grid.Celula.Width - 30,
                                Grid.Celula.Height * 3 - 10)
        'Carrega Operando1
        mOPERANDO = Grid.Simbolos(Grid.Coluna, Grid.Linha).Operandos(1)
        Ponto.X = mEspaco.X - 3 - mCAIXA1.Width
        ' Box 1: 145 + 125 * 0.4 - 10 = 185.
        Ponto.Y = mEspaco.Y + (mEspaco.Height * 0.4) - (mCAIXA1.Height / 2)
        mCAIXA1.Location = Ponto
        mCAIXA1.TextAlign = HorizontalAlignment.Right
        mCAIXA1.Text = mOPERANDO.Valor
        Auto_Completar(1, mOPERANDO.Tipos_De_Dados, Grid)
        mCAIXA1.Visible = True
        mCAIXA1.Focus()
        'Carrega Operando2
        mOPERANDO = Grid.Simbolos(Grid.Coluna, Grid.Linha).Operandos(2)
        Ponto.X = mEspaco.X - 3 - mCAIXA2.Width
        ' Box 2: 145 + 62.5 - 10 = 197.5, rounded when stored in the integer coordinate.
        Ponto.Y = mEspaco.Y + (mEspaco.Height * 0.5) - (mCAIXA2.Height / 2)
        mCAIXA2.Location = Ponto
        mCAIXA2.TextAlign = HorizontalAlignment.Right
        mCAIXA2.Text = mOPERANDO.Valor
        Auto_Completar(2, mOPERANDO.Tipos_De_Dados, Grid)
        mCAIXA2.Visible = True
        'Carrega Operando3
        mOPERANDO = Grid.Simbolos(Grid.Coluna, Grid.Linha).Operandos(3)
        Ponto.X = mEspaco.X - 3 - mCAIXA3.Width
        Ponto.Y = mEspaco.Y + (mEspaco.Height * 0.6) - (mCAIXA3.Height / 2)
        mCAIXA3.Location = Ponto
        mCAIXA3.TextAlign = HorizontalAlignment.Right
        mCAIXA3.Text = mOPERANDO.Valor
        Auto_Completar(3, mOPERANDO.Tipos_De_Dados, Grid)
        mCAIXA3.Visible = True
        'Carrega Operando4
        mOPERANDO = Grid.Simbolos(Grid.Coluna, Grid.Linha).Operandos(4)
        Ponto.X = mEspaco.X - 3 - mCAIXA4.Width
        Ponto.Y = mEspaco.Y + (mEspaco.Height * 0.7) - (mCAIXA4.Height / 2)
        mCAIXA4.Location = Ponto
        mCAIXA4.TextAlign = HorizontalAlignment.Right
        mCAIXA4.Text = mOPERANDO.Valor
        Auto_Completar(4, mOPERANDO.Tipos_De_Dados, Grid)
        mCAIXA4.Visible = True
        'Carrega Operando5
        mOPERANDO = Grid.Simbolos(Grid.Coluna, Grid.Linha).Operandos(5)
        Ponto.X = mEspaco.X - 3 - mCAIXA5.Width
        Ponto.Y = mEspaco.Y + (mEspaco.Height * 0.8) - (mCAIXA5.Height / 2)
        mCAIXA5.Location = Ponto
        mCAIXA5.TextAlign = HorizontalAlignment.Right
        mCAIXA5.Text = mOPERANDO.Valor
        Auto_Completar(5, mOPERANDO.Tipos_De_Dados, Grid)
        mCAIXA5.Visible = True
        'Carrega Operando6
        mOPERANDO = Grid.Simbolos(Grid.Coluna, Grid.Linha).Operandos(6)
        Ponto.X = mEspaco.X - 3 - mCAIXA6.Width
        ' Box 6 on the 90% line: 145 + 112.5 - 10 = 247.5 before rounding.
        Ponto.Y = mEspaco.Y + (mEspaco.Height * 0.9) - (mCAIXA6.Height / 2)
        mCAIXA6.Location = Ponto
        mCAIXA6.TextAlign = HorizontalAlignment.Right
        mCAIXA6.Text = mOPERANDO.Valor
        Auto_Completar(6, mOPERANDO.Tipos_De_Dados, Grid)
        mCAIXA6.Visible = True
    End Sub
    ''' <summary>
    ''' Three-box layout with every box on the left of a two-cell frame, on the 50%, 65% and 80%
    ''' lines, each loaded from the operand with the same index.
    ''' </summary>
    Private Sub Habilita_Conf_AD(ByRef Grid As Ladder)
        'Configuração de decisão do protocolo do conversor A/D
        Dim mCAIXA1 As TextBox = Grid.Caixas(1)
        Dim mCAIXA2 As TextBox = Grid.Caixas(2)
        Dim mCAIXA3 As TextBox = Grid.Caixas(3)
        Dim mOPERANDO As CLP.clsOperando
        Dim mEspaco As Rectangle 'Posição da moldura.
        'Dimensão da moldura do bloco
        mEspaco = New Rectangle(Ponto.X + 15,
                                Ponto.Y + 5,
                                Grid.Celula.Width - 30,
                                Grid.Celula.Height * 2 - 10)
        'Carrega Operando1
        mOPERANDO = Grid.Simbolos(Grid.Coluna, Grid.Linha).Operandos(1)
        Ponto.X = mEspaco.X - 3 - mCAIXA1.Width
        ' 50% line: 145 + 40 - 10 = 175 in the running example.
        Ponto.Y = mEspaco.Y + (mEspaco.Height * 0.5) - (mCAIXA1.Height / 2)
        mCAIXA1.Location = Ponto
        mCAIXA1.TextAlign = HorizontalAlignment.Right
        mCAIXA1.Text = mOPERANDO.Valor
        Auto_Completar(1, mOPERANDO.Tipos_De_Dados, Grid)
        mCAIXA1.Visible = True
        mCAIXA1.Focus()
        'Carrega Operando2
        mOPERANDO = Grid.Simbolos(Grid.Coluna, Grid.Linha).Operandos(2)
        Ponto.X = mEspaco.X - 3 - mCAIXA1.Width
        ' 65% line, Y = 187.
        Ponto.Y = mEspaco.Y + (mEspaco.Height * 0.65) - (mCAIXA2.Height / 2)
        mCAIXA2.Location = Ponto
        mCAIXA2.TextAlign = HorizontalAlignment.Right
        mCAIXA2.Text = mOPERANDO.Valor
        Auto_Completar(2, mOPERANDO.Tipos_De_Dados, Grid)
        mCAIXA2.Visible = True
        'Carrega Operando3
        mOPERANDO = Grid.Simbolos(Grid.Coluna, Grid.Linha).Operandos(3)
        Ponto.X = mEspaco.X - 3 - mCAIXA1.Width
        ' 80% line, Y = 199.
        Ponto.Y = mEspaco.Y + (mEspaco.Height * 0.8) - (mCAIXA3.Height / 2)
        mCAIXA3.Location = Ponto
        mCAIXA3.TextAlign = HorizontalAlignment.Right
        mCAIXA3.Text = mOPERANDO.Valor
        Auto_Completar(3, mOPERANDO.Tipos_De_Dados, Grid)
        mCAIXA3.Visible = True
    End Sub
    ''' <summary>
    ''' Eight-box layout for a PID block on a frame three cells tall. Boxes 1 to 7 run down the left
    ''' side from the 35% to the 95% line in 10% steps, and box 8 sits alone on the right, level
    ''' with box 1. Bloco_Editado is called with a count of 8, so box 8 finishes the edit.
    ''' </summary>
    Private Sub Habilita_BlocoPID(ByRef Grid As Ladder)
        Dim mCAIXA1 As TextBox = Grid.Caixas(1)
        Dim mCAIXA2 As TextBox = Grid.Caixas(2)
        Dim mCAIXA3 As TextBox = Grid.Caixas(3)
        Dim mCAIXA4 As TextBox = Grid.Caixas(4)
        Dim mCAIXA5 As TextBox = Grid.Caixas(5)
        Dim mCAIXA6 As TextBox = Grid.Caixas(6)
        Dim mCAIXA7 As TextBox = Grid.Caixas(7)
        Dim mCAIXA8 As TextBox = Grid.Caixas(8)
        Dim mOPERANDO As CLP.clsOperando
        Dim mEspaco As Rectangle 'Posição da moldura.
        'Dimensão da moldura do bloco
        mEspaco = New Rectangle(Ponto.X + 15,
                                Ponto.Y + 5,
                                Grid.Celula.Width - 30,
                                Grid.Celula.Height * 3 - 10)
        'Carrega Operando1
        mOPERANDO = Grid.Simbolos(Grid.Coluna, Grid.Linha).Operandos(1)
        Ponto.X = mEspaco.X - 3 - mCAIXA1.Width
        ' Box 1: 145 + 43.75 - 10 = 178.75, which becomes 179.
        Ponto.Y = mEspaco.Y + (mEspaco.Height * 0.35) - (mCAIXA1.Height / 2)
        mCAIXA1.Location = Ponto
        mCAIXA1.TextAlign = HorizontalAlignment.Right
        mCAIXA1.Text = mOPERANDO.Valor
        Auto_Completar(1, mOPERANDO.Tipos_De_Dados, Grid)
        mCAIXA1.Visible = True
        mCAIXA1.Focus()
        'Carrega Operando2
        mOPERANDO = Grid.Simbolos(Grid.Coluna, Grid.Linha).Operandos(2)
        Ponto.X = mEspaco.X - 3 - mCAIXA2.Width
        Ponto.Y = mEspaco.Y + (mEspaco.Height * 0.45) - (mCAIXA2.Height / 2)
        mCAIXA2.Location = Ponto
        mCAIXA2.TextAlign = HorizontalAlignment.Right
        mCAIXA2.Text = mOPERANDO.Valor
        Auto_Completar(2, mOPERANDO.Tipos_De_Dados, Grid)
        mCAIXA2.Visible = True
        'Carrega Operando3
        mOPERANDO = Grid.Simbolos(Grid.Coluna, Grid.Linha).Operandos(3)
        ' From box 3 on, X comes from box 1's width, so boxes 3 to 7 start where box 1 starts.
        Ponto.X = mEspaco.X - 3 - mCAIXA1.Width
        Ponto.Y = mEspaco.Y + (mEspaco.Height * 0.55) - (mCAIXA3.Height / 2)
        mCAIXA3.Location = Ponto
        mCAIXA3.TextAlign = HorizontalAlignment.Right
        mCAIXA3.Text = mOPERANDO.Valor
        Auto_Completar(3, mOPERANDO.Tipos_De_Dados, Grid)
        mCAIXA3.Visible = True
        'Carrega Operando4
        mOPERANDO = Grid.Simbolos(Grid.Coluna, Grid.Linha).Operandos(4)
        Ponto.X = mEspaco.X - 3 - mCAIXA1.Width
        Ponto.Y = mEspaco.Y + (mEspaco.Height * 0.65) - (mCAIXA4.Height / 2)
        mCAIXA4.Location = Ponto
        mCAIXA4.TextAlign = HorizontalAlignment.Right
        mCAIXA4.Text = mOPERANDO.Valor
        Auto_Completar(4, mOPERANDO.Tipos_De_Dados, Grid)
        mCAIXA4.Visible = True
        'Carrega Operando5
        mOPERANDO = Grid.Simbolos(Grid.Coluna, Grid.Linha).Operandos(5)
        Ponto.X = mEspaco.X - 3 - mCAIXA1.Width
        Ponto.Y = mEspaco.Y + (mEspaco.Height * 0.75) - (mCAIXA5.Height / 2)
        mCAIXA5.Location = Ponto
        mCAIXA5.TextAlign = HorizontalAlignment.Right
        mCAIXA5.Text = mOPERANDO.Valor
        Auto_Completar(5, mOPERANDO.Tipos_De_Dados, Grid)
        mCAIXA5.Visible = True
        'Carrega Operando6
        mOPERANDO = Grid.Simbolos(Grid.Coluna, Grid.Linha).Operandos(6)
        Ponto.X = mEspaco.X - 3 - mCAIXA1.Width
        Ponto.Y = mEspaco.Y + (mEspaco.Height * 0.85) - (mCAIXA6.Height / 2)
        mCAIXA6.Location = Ponto
        mCAIXA6.TextAlign = HorizontalAlignment.Right
        mCAIXA6.Text = mOPERANDO.Valor
        Auto_Completar(6, mOPERANDO.Tipos_De_Dados, Grid)
        mCAIXA6.Visible = True
        'Carrega Operando7
        mOPERANDO = Grid.Simbolos(Grid.Coluna, Grid.Linha).Operandos(7)
        Ponto.X = mEspaco.X - 3 - mCAIXA1.Width
        ' 95% line: the bottom box sits close to the frame's lower edge.
        Ponto.Y = mEspaco.Y + (mEspaco.Height * 0.95) - (mCAIXA7.Height / 2)
        mCAIXA7.Location = Ponto
        mCAIXA7.TextAlign = HorizontalAlignment.Right
        mCAIXA7.Text = mOPERANDO.Valor
        Auto_Completar(7, mOPERANDO.Tipos_De_Dados, Grid)
        mCAIXA7.Visible = True
        'Carrega Operando8
        mOPERANDO = Grid.Simbolos(Grid.Coluna, Grid.Linha).Operandos(8)
        ' The only right-hand box, at X = 298 in the running example.
        Ponto.X = mEspaco.X + mEspaco.Width + 3
        Ponto.Y = mEspaco.Y + (mEspaco.Height * 0.35) - (mCAIXA8.Height / 2)
        mCAIXA8.Location = Ponto
        mCAIXA8.TextAlign = HorizontalAlignment.Left
        mCAIXA8.Text = mOPERANDO.Valor
        Auto_Completar(8, mOPERANDO.Tipos_De_Dados, Grid)
        mCAIXA8.Visible = True
    End Sub
    ''' <summary>
    ''' Two-box layout for RSD: one box on each side of a two-cell frame, both on the 65% line.
    ''' Bloco_Editado is called with a count of 2.
    ''' </summary>
    Private Sub Habilita_BlocoLESD(ByRef Grid As Ladder)
        Dim mCAIXA1 As TextBox = Grid.Caixas(1)
        Dim mCAIXA2 As TextBox = Grid.Caixas(2)
        Dim mOPERANDO As CLP.clsOperando
        Dim mEspaco As Rectangle 'Posição da moldura.
        'Dimensão da moldura do bloco
        mEspaco = New Rectangle(Ponto.X + 15,
                                Ponto.Y + 5,
                                Grid.Celula.Width - 30,
                                Grid.Celula.Height * 2 - 10)
        'Carrega Operando1
        mOPERANDO = Grid.Simbolos(Grid.Coluna, Grid.Linha).Operandos(1)
        Ponto.X = mEspaco.X - 3 - mCAIXA1.Width
        ' Left box at Y = 187 in the running example.
        Ponto.Y = mEspaco.Y + (mEspaco.Height * 0.65) - (mCAIXA1.Height / 2)
        mCAIXA1.Location = Ponto
        mCAIXA1.TextAlign = HorizontalAlignment.Right
        mCAIXA1.Text = mOPERANDO.Valor
        Auto_Completar(1, mOPERANDO.Tipos_De_Dados, Grid)
        mCAIXA1.Visible = True
        mCAIXA1.Focus()
        'Carrega Operando2
        mOPERANDO = Grid.Simbolos(Grid.Coluna, Grid.Linha).Operandos(2)
        ' Right box at X = 298, level with box 1.
        Ponto.X = mEspaco.X + mEspaco.Width + 3
        Ponto.Y = mEspaco.Y + (mEspaco.Height * 0.65) - (mCAIXA2.Height / 2)
        mCAIXA2.Location = Ponto
        mCAIXA2.TextAlign = HorizontalAlignment.Left
        mCAIXA2.Text = mOPERANDO.Valor
        Auto_Completar(2, mOPERANDO.Tipos_De_Dados, Grid)
        mCAIXA2.Visible = True
    End Sub
    ''' <summary>
    ''' Two-box layout for WSD, both on the left, on the 65% and 80% lines of a two-cell frame. It
    ''' is committed through Bloco_Editado with a count of 2.
    ''' </summary>
    Private Sub Habilita_BlocoGRAVASD(ByRef Grid As Ladder)
        Dim mCAIXA1 As TextBox = Grid.Caixas(1)
        Dim mCAIXA2 As TextBox = Grid.Caixas(2)
        Dim mOPERANDO As CLP.clsOperando
        Dim mEspaco As Rectangle 'Posição da moldura.
        'Dimensão da moldura do bloco
        mEspaco = New Rectangle(Ponto.X + 15,
                                Ponto.Y + 5,
                                Grid.Celula.Width - 30,
                                Grid.Celula.Height * 2 - 10)
        'Carrega Operando1
        mOPERANDO = Grid.Simbolos(Grid.Coluna, Grid.Linha).Operandos(1)
        Ponto.X = mEspaco.X - 3 - mCAIXA1.Width
        ' Y = 187 for box 1.
        Ponto.Y = mEspaco.Y + (mEspaco.Height * 0.65) - (mCAIXA1.Height / 2)
        mCAIXA1.Location = Ponto
        mCAIXA1.TextAlign = HorizontalAlignment.Right
        mCAIXA1.Text = mOPERANDO.Valor
        Auto_Completar(1, mOPERANDO.Tipos_De_Dados, Grid)
        mCAIXA1.Visible = True
        mCAIXA1.Focus()
        'Carrega Operando2
        mOPERANDO = Grid.Simbolos(Grid.Coluna, Grid.Linha).Operandos(2)
        Ponto.X = mEspaco.X - 3 - mCAIXA1.Width
        ' Y = 199 for box 2.
        Ponto.Y = mEspaco.Y + (mEspaco.Height * 0.8) - (mCAIXA2.Height / 2)
        mCAIXA2.Location = Ponto
        mCAIXA2.TextAlign = HorizontalAlignment.Right
        mCAIXA2.Text = mOPERANDO.Valor
        Auto_Completar(2, mOPERANDO.Tipos_De_Dados, Grid)
        mCAIXA2.Visible = True
    End Sub
    ''' <summary>
    ''' Four-box layout for the IHM block on a frame three cells tall, with every box on the left on
    ''' the 50%, 60%, 70% and 80% lines. With a height of 125 the centres are 62.5, 75, 87.5 and 100
    ''' pixels down. Bloco_Editado is called with a count of 4.
    ''' </summary>
    Private Sub Habilita_BlocoIHM(ByRef Grid As Ladder)
        Dim mCAIXA1 As TextBox = Grid.Caixas(1)
        Dim mCAIXA2 As TextBox = Grid.Caixas(2)
        Dim mCAIXA3 As TextBox = Grid.Caixas(3)
        Dim mCAIXA4 As TextBox = Grid.Caixas(4)
        Dim mOPERANDO As CLP.clsOperando
        Dim mEspaco As Rectangle 'Posição da moldura.
        'Dimensão da moldura do bloco
        mEspaco = New Rectangle(Ponto.X + 15,
                                Ponto.Y + 5,
                                Grid.Celula.Width - 30,
                                Grid.Celula.Height * 3 - 10)
        'Carrega Operando1
        mOPERANDO = Grid.Simbolos(Grid.Coluna, Grid.Linha).Operandos(1)
        Ponto.X = mEspaco.X - 3 - mCAIXA1.Width
        ' Box 1: 145 + 62.5 - 10 = 197.5 before integer conversion.
        Ponto.Y = mEspaco.Y + (mEspaco.Height * 0.5) - (mCAIXA1.Height / 2)
        mCAIXA1.Location = Ponto
        mCAIXA1.TextAlign = HorizontalAlignment.Right
        mCAIXA1.Text = mOPERANDO.Valor
        Auto_Completar(1, mOPERANDO.Tipos_De_Dados, Grid)
        mCAIXA1.Visible = True
        mCAIXA1.Focus()
        'Carrega Operando2
        mOPERANDO = Grid.Simbolos(Grid.Coluna, Grid.Linha).Operandos(2)
        Ponto.X = mEspaco.X - 3 - mCAIXA1.Width
        Ponto.Y = mEspaco.Y + (mEspaco.Height * 0.6) - (mCAIXA2.Height / 2)
        mCAIXA2.Location = Ponto
        mCAIXA2.TextAlign = HorizontalAlignment.Right
        mCAIXA2.Text = mOPERANDO.Valor
        Auto_Completar(2, mOPERANDO.Tipos_De_Dados, Grid)
        mCAIXA2.Visible = True
        'Carrega Operando3
        mOPERANDO = Grid.Simbolos(Grid.Coluna, Grid.Linha).Operandos(3)
        Ponto.X = mEspaco.X - 3 - mCAIXA1.Width
        Ponto.Y = mEspaco.Y + (mEspaco.Height * 0.7) - (mCAIXA3.Height / 2)
        mCAIXA3.Location = Ponto
        mCAIXA3.TextAlign = HorizontalAlignment.Right
        mCAIXA3.Text = mOPERANDO.Valor
        Auto_Completar(3, mOPERANDO.Tipos_De_Dados, Grid)
        mCAIXA3.Visible = True
        'Carrega Operando4
        mOPERANDO = Grid.Simbolos(Grid.Coluna, Grid.Linha).Operandos(4)
        ' Box 4: 145 + 100 - 10 = 235.
        Ponto.X = mEspaco.X - 3 - mCAIXA1.Width
        Ponto.Y = mEspaco.Y + (mEspaco.Height * 0.8) - (mCAIXA4.Height / 2)
        mCAIXA4.Location = Ponto
        mCAIXA4.TextAlign = HorizontalAlignment.Right
        mCAIXA4.Text = mOPERANDO.Valor
        Auto_Completar(4, mOPERANDO.Tipos_De_Dados, Grid)
        mCAIXA4.Visible = True
    End Sub
    ''' <summary>
    ''' Single-box layout for a CAL block: box 1 on the left on the 65% line, focused.
    ''' BlocoCALL_editado commits it, and this path leaves Em_Edicao unchanged in both directions.
    ''' </summary>
    Private Sub Habilita_BlocoCALL(ByRef Grid As Ladder)
        Dim mCAIXA1 As TextBox = Grid.Caixas(1)
        Dim mOPERANDO As CLP.clsOperando
        Dim mEspaco As Rectangle 'Posição da moldura.
        'Dimensão da moldura do bloco
        mEspaco = New Rectangle(Ponto.X + 15,
                                Ponto.Y + 5,
                                Grid.Celula.Width - 30,
                                Grid.Celula.Height * 2 - 10)
        'Carrega Operando1
        mOPERANDO = Grid.Simbolos(Grid.Coluna, Grid.Linha).Operandos(1)
        Ponto.X = mEspaco.X - 3 - mCAIXA1.Width
        ' Y = 187 in the running example.
        Ponto.Y = mEspaco.Y + (mEspaco.Height * 0.65) - (mCAIXA1.Height / 2)
        mCAIXA1.Location = Ponto
        mCAIXA1.TextAlign = HorizontalAlignment.Right
        mCAIXA1.Text = mOPERANDO.Valor
        Auto_Completar(1, mOPERANDO.Tipos_De_Dados, Grid)
        mCAIXA1.Visible = True
        mCAIXA1.Focus()
    End Sub
    ''' <summary>
    ''' Same single left box as CALL, for a PULSO block. It is committed through Bloco_Editado with
    ''' a count of 1, so box 1 is at once the last box.
    ''' </summary>
    Private Sub Habilita_BlocoPULSO(ByRef Grid As Ladder)
        Dim mCAIXA1 As TextBox = Grid.Caixas(1)
        Dim mOPERANDO As CLP.clsOperando
        Dim mEspaco As Rectangle 'Posição da moldura.
        'Dimensão da moldura do bloco
        mEspaco = New Rectangle(Ponto.X + 15, _
                                Ponto.Y + 5, _
                                Grid.Celula.Width - 30, _
                                Grid.Celula.Height * 2 - 10)
        'Carrega Operando1
        mOPERANDO = Grid.Simbolos(Grid.Coluna, Grid.Linha).Operandos(1)
        Ponto.X = mEspaco.X - 3 - mCAIXA1.Width
        ' 65% line, like the other single-box blocks.
        Ponto.Y = mEspaco.Y + (mEspaco.Height * 0.65) - (mCAIXA1.Height / 2)
        mCAIXA1.Location = Ponto
        mCAIXA1.TextAlign = HorizontalAlignment.Right
        mCAIXA1.Text = mOPERANDO.Valor
        Auto_Completar(1, mOPERANDO.Tipos_De_Dados, Grid)
        mCAIXA1.Visible = True
        mCAIXA1.Focus()
    End Sub
    ''' <summary>
    ''' Called when box Numero_da_caixa of the symbol at (Coluna_, Linha_) is confirmed, or with 0
    ''' when the edit is cancelled. It returns True when the symbol is finished or cancelled. False
    ''' means the edit continues, either because focus moved to the next box or because validation
    ''' failed. A type with no case returns False.
    ''' </summary>
    Public Function Propriedade_Editada(ByVal Coluna_ As Short, _
                                         ByVal Linha_ As Short, _
                                         ByVal Numero_da_caixa As Short, _
                                         ByRef Grid As Ladder) As Boolean
        ' Starts False, which is the result for unmatched types and for a failed or middle box.
        Dim mOK As Boolean
        ' The type selects the routine. For Bloco_Editado it also sets the box count, which must
        ' equal the number of boxes the matching Habilita_* routine shows. Otherwise the true last
        ' box would be handled as a middle one, or the reverse.
        Select Case Grid.Simbolos(Coluna_, Linha_).tipo
            Case CLP.modEnum.enuTipo_de_simbolo.ADD
                mOK = BlocoADD_editado(Coluna_, Linha_, Numero_da_caixa, Grid)
                ' For ADD the flag drops on box 3 or a cancel even if box 3 failed validation; the
                ' routine's own result still decides mOK.
                If Numero_da_caixa = 3 Or Numero_da_caixa = 0 Then Em_Edicao = False
            Case CLP.modEnum.enuTipo_de_simbolo.CTU
                ' Counters have five boxes. Bloco_Editado returns True only for a cancel or a
                ' valid box 5, which is also when the flag clears.
                If Bloco_Editado(Coluna_, Linha_, 5, Numero_da_caixa, Grid) Then
                    mOK = True
                    Em_Edicao = False
                End If
            Case CLP.modEnum.enuTipo_de_simbolo.CTD
                If Bloco_Editado(Coluna_, Linha_, 5, Numero_da_caixa, Grid) Then
                    mOK = True
                    Em_Edicao = False
                End If
            Case CLP.modEnum.enuTipo_de_simbolo.DIV
                ' DIV: three boxes.
                If Bloco_Editado(Coluna_, Linha_, 3, Numero_da_caixa, Grid) Then
                    mOK = True
                    Em_Edicao = False
                End If
            Case CLP.modEnum.enuTipo_de_simbolo.EQ
                ' EQ: two boxes, both on the left.
                If Bloco_Editado(Coluna_, Linha_, 2, Numero_da_caixa, Grid) Then
                    mOK = True
                    Em_Edicao = False
                End If
            Case CLP.modEnum.enuTipo_de_simbolo.GT
                ' GT: two boxes.
                If Bloco_Editado(Coluna_, Linha_, 2, Numero_da_caixa, Grid) Then
                    mOK = True
                    Em_Edicao = False
                End If
            Case CLP.modEnum.enuTipo_de_simbolo.LT
                ' LT: two boxes.
                If Bloco_Editado(Coluna_, Linha_, 2, Numero_da_caixa, Grid) Then
                    mOK = True
                    Em_Edicao = False
                End If
            Case CLP.modEnum.enuTipo_de_simbolo.MOVE
                ' MOVE: two boxes, one on each side.
                If Bloco_Editado(Coluna_, Linha_, 2, Numero_da_caixa, Grid) Then
                    mOK = True
                    Em_Edicao = False
                End If
            Case CLP.modEnum.enuTipo_de_simbolo.MUL
                ' MUL: three boxes.
                If Bloco_Editado(Coluna_, Linha_, 3, Numero_da_caixa, Grid) Then
                    mOK = True
                    Em_Edicao = False
                End If
            Case CLP.modEnum.enuTipo_de_simbolo.REDE
                ' REDE: six boxes.
                If Bloco_Editado(Coluna_, Linha_, 6, Numero_da_caixa, Grid) Then
                    mOK = True
                    Em_Edicao = False
                End If
            Case CLP.modEnum.enuTipo_de_simbolo.BIT
                ' BIT: three boxes, although opening it never set the flag.
                If Bloco_Editado(Coluna_, Linha_, 3, Numero_da_caixa, Grid) Then
                    mOK = True
                    Em_Edicao = False
                End If
            Case CLP.modEnum.enuTipo_de_simbolo.MOVX
                ' MOVX: four boxes.
                If Bloco_Editado(Coluna_, Linha_, 4, Numero_da_caixa, Grid) Then
                    mOK = True
                    Em_Edicao = False
                End If
            Case CLP.modEnum.enuTipo_de_simbolo.PID
                ' PID: eight boxes; box 8 is the right-hand one.
                If Bloco_Editado(Coluna_, Linha_, 8, Numero_da_caixa, Grid) Then
                    mOK = True
                    Em_Edicao = False
                End If
            Case CLP.modEnum.enuTipo_de_simbolo.RSD
                ' RSD: two boxes.
                If Bloco_Editado(Coluna_, Linha_, 2, Numero_da_caixa, Grid) Then
                    mOK = True
                    Em_Edicao = False
                End If
            Case CLP.modEnum.enuTipo_de_simbolo.RS
                ' RS uses its dedicated routine, which follows the same three-box pattern as ADD.
                mOK = BlocoRS_editado(Coluna_, Linha_, Numero_da_caixa, Grid)
                If Numero_da_caixa = 3 Or Numero_da_caixa = 0 Then
                    Em_Edicao = False
                End If
            Case CLP.modEnum.enuTipo_de_simbolo.IHM
                ' IHM: four boxes.
                If Bloco_Editado(Coluna_, Linha_, 4, Numero_da_caixa, Grid) Then
                    mOK = True
                    Em_Edicao = False
                End If
            Case CLP.modEnum.enuTipo_de_simbolo.SUBB
                ' SUBB uses its dedicated routine; the flag rule matches ADD and RS.
                mOK = BlocoSUB_editado(Coluna_, Linha_, Numero_da_caixa, Grid)
                If Numero_da_caixa = 3 Or Numero_da_caixa = 0 Then
                    Em_Edicao = False
                End If
            Case CLP.modEnum.enuTipo_de_simbolo.TOF
                ' Timers have four boxes, two per side.
                If Bloco_Editado(Coluna_, Linha_, 4, Numero_da_caixa, Grid) Then
                    mOK = True
                    Em_Edicao = False
                End If
            Case CLP.modEnum.enuTipo_de_simbolo.TON
                If Bloco_Editado(Coluna_, Linha_, 4, Numero_da_caixa, Grid) Then
                    mOK = True
                    Em_Edicao = False
                End If
            Case CLP.modEnum.enuTipo_de_simbolo.WSD
                ' WSD: two boxes.
                If Bloco_Editado(Coluna_, Linha_, 2, Numero_da_caixa, Grid) Then
                    mOK = True
                    Em_Edicao = False
                End If
            Case CLP.modEnum.enuTipo_de_simbolo.SAIDA
                ' For coils the flag clears on every call, even when validation fails and False
                ' comes back.
                mOK = Bobina_editada(Coluna_, Linha_, Numero_da_caixa, Grid)
                Em_Edicao = False
            Case CLP.modEnum.enuTipo_de_simbolo.Comentario
                ' Comments are always accepted, so the edit always ends here.
                mOK = Comentario_editado(Coluna_, Linha_, Grid)
                Em_Edicao = False
            Case CLP.modEnum.enuTipo_de_simbolo.Linha_H
                ' Links and NOP cells only hide boxes and return True; the flag is left as it was.
                mOK = LigacaoH_editada(Numero_da_caixa, Grid)
            Case CLP.modEnum.enuTipo_de_simbolo.NA
                mOK = NA_editada(Coluna_, Linha_, Numero_da_caixa, Grid)
                Em_Edicao = False
            Case CLP.modEnum.enuTipo_de_simbolo.NF
                mOK = NF_editada(Coluna_, Linha_, Numero_da_caixa, Grid)
                Em_Edicao = False
            Case CLP.modEnum.enuTipo_de_simbolo.NOP
                mOK = NOP_editado(Numero_da_caixa, Grid)
            Case CLP.modEnum.enuTipo_de_simbolo.CAL
                ' CAL returns its routine's result without touching the flag.
                mOK = BlocoCALL_editado(Coluna_, Linha_, Numero_da_caixa, Grid)
            Case CLP.modEnum.enuTipo_de_simbolo.PULSO
                ' A count of 1 makes box 1 the last box, so one valid entry finishes PULSO.
                If Bloco_Editado(Coluna_, Linha_, 1, Numero_da_caixa, Grid) Then
                    mOK = True
                    Em_Edicao = False
                End If
        End Select
        ' A True result means the symbol is complete or cancelled.
        Return mOK
    End Function
    ''' <summary>
    ''' Hides operand boxes 1 to 6 and empties their suggestion lists, whatever symbol was open.
    ''' Operand values, Em_Edicao, text alignment and boxes 7 to 9 are left unchanged.
    ''' </summary>
    Public Function Cancelar_Edicao(ByRef Grid As Ladder) As Boolean
        Grid.Caixas(1).visible = False
        ' Each hidden box also loses its autocomplete entries, so the next symbol starts from an
        ' empty list.
        Limpa_Auto_Completar(1, Grid)

        Grid.Caixas(2).visible = False
        Limpa_Auto_Completar(2, Grid)
        Grid.Caixas(3).visible = False
        Limpa_Auto_Completar(3, Grid)

        Grid.Caixas(4).visible = False
        Limpa_Auto_Completar(4, Grid)
        Grid.Caixas(5).visible = False
        Limpa_Auto_Completar(5, Grid)
        Grid.Caixas(6).visible = False
        Limpa_Auto_Completar(6, Grid)
    End Function
    ''' <summary>
    ''' Confirmation handler for a normally open contact. Box 0 cancels: box 1 is hidden and True is
    ''' returned. Box 1 stores the typed text in operand 1, validates it, and either closes the box
    ''' with True or shows the error with False. Any other box number returns False without changing
    ''' anything.
    ''' </summary>
    Private Function NA_editada(ByVal Coluna_ As Short, _
                                ByVal Linha_ As Short, _
                                ByVal NumeroCaixa As Integer, _
                                ByRef Grid As Ladder) As Boolean
        'Esta rotina apenas recebe as informações da caixa de edição.
        Dim mTeste As String
        ' On a cancel the operand keeps whatever value it already had.
        If NumeroCaixa = 0 Then ' O operador cancelou a edição.
            Grid.Caixas(1).visible = False
            Limpa_Auto_Completar(1, Grid)
            Return True
        ElseIf NumeroCaixa = 1 Then
            Dim mOPERANDO As New CLP.clsOperando
            mOPERANDO = Grid.Simbolos(Coluna_, Linha_).Operandos(1)
            ' The text is stored before validation, so ValidaOperando checks the operand as it
            ' would be kept.
            mOPERANDO.Valor = Grid.Caixas(NumeroCaixa).text 'Retorna o texto editado.
            ' An empty message means the operand passed; any other text is the error shown to the
            ' user.
            mTeste = ValidaOperando(mOPERANDO)
            If mTeste = "" Then ' Não houve erro.
                ' On success the box is hidden and its suggestions emptied, which ends the edit of
                ' this one-box symbol.
                Grid.Caixas(NumeroCaixa).visible = False
                Limpa_Auto_Completar(NumeroCaixa, Grid)
                Return True
            Else ' Há erro.
                ' On failure the stored value becomes "?", while the box stays visible with the
                ' rejected text so the user can correct it. Returning False keeps the edit open.
                mOPERANDO.Valor = "?"
                MsgBox(mTeste, MsgBoxStyle.Information, "Erro")
                Return False
            End If
        End If
    End Function
    ''' <summary>
    ''' Same flow as NA_editada, for a normally closed contact: 0 cancels, 1 stores, validates and
    ''' closes on success, any other number returns False.
    ''' </summary>
    Private Function NF_editada(ByVal Coluna_ As Short, _
                                ByVal Linha_ As Short, _
                                ByVal NumeroCaixa As Integer, _
                                ByRef Grid As Ladder) As Boolean
        'Esta rotina apenas recebe as informações da caixa de edição.
        Dim mTeste As String
        If NumeroCaixa = 0 Then ' O operador cancelou a edição.
            Grid.Caixas(1).visible = False
            Limpa_Auto_Completar(1, Grid)
            Return True
        ElseIf NumeroCaixa = 1 Then
            Dim mOPERANDO As New CLP.clsOperando
            mOPERANDO = Grid.Simbolos(Coluna_, Linha_).Operandos(1)
            ' Operand 1 takes the raw box text before it is validated.
            mOPERANDO.Valor = Grid.Caixas(NumeroCaixa).text 'Retorna o texto editado.
            mTeste = ValidaOperando(mOPERANDO)
            If mTeste = "" Then ' Não houve erro.
                Grid.Caixas(NumeroCaixa).visible = False
                Limpa_Auto_Completar(NumeroCaixa, Grid)
                Return True
            Else
                ' A rejected entry leaves "?" in the operand until the box is confirmed again with
                ' valid text.
                mOPERANDO.Valor = "?"
                MsgBox(mTeste, MsgBoxStyle.Information, "Erro")
                Return False
            End If
        End If
    End Function
    ''' <summary>
    ''' Same flow as the contacts, for an output coil. The caller clears Em_Edicao whatever this
    ''' returns.
    ''' </summary>
    Private Function Bobina_editada(ByVal Coluna_ As Short, _
                                ByVal Linha_ As Short, _
                                ByVal NumeroCaixa As Integer, _
                                ByRef Grid As Ladder) As Boolean
        'Esta rotina apenas recebe as informações da caixa de edição.
        Dim mTeste As String
        If NumeroCaixa = 0 Then ' O operador cancelou a edição.
            Grid.Caixas(1).visible = False
            Limpa_Auto_Completar(1, Grid)
            Return True
        ElseIf NumeroCaixa = 1 Then
            Dim mOPERANDO As New CLP.clsOperando
            mOPERANDO = Grid.Simbolos(Coluna_, Linha_).Operandos(1)
            ' Stores the typed text into the coil's only operand before validation.
            mOPERANDO.Valor = Grid.Caixas(NumeroCaixa).text 'Retorna o texto editado.
            mTeste = ValidaOperando(mOPERANDO)
            If mTeste = "" Then ' Não houve erro.
                Grid.Caixas(NumeroCaixa).visible = False
                Limpa_Auto_Completar(NumeroCaixa, Grid)
                Return True
            Else ' Há erro.
                ' A rejected coil operand becomes "?" and the box stays open.
                mOPERANDO.Valor = "?"
                MsgBox(mTeste, MsgBoxStyle.Information, "Erro")
                Return False
            End If
        End If
    End Function
    ''' <summary>
    ''' Hides boxes 1 to 5 and always returns True; NumeroCaixa is not consulted, because a NOP has
    ''' nothing to store.
    ''' </summary>
    Private Function NOP_editado(ByVal NumeroCaixa As Integer, _
                                ByRef Grid As Ladder) As Boolean
        'Esta rotina apenas recebe as informações da caixa de edição.
        Grid.Caixas(1).visible = False
        Grid.Caixas(2).visible = False
        Grid.Caixas(3).visible = False
        Grid.Caixas(4).visible = False
        Grid.Caixas(5).visible = False
        Return True
    End Function
    ''' <summary>
    ''' Same as NOP_editado: hides boxes 1 to 5 and reports the link as finished, whatever box
    ''' number arrives.
    ''' </summary>
    Private Function LigacaoH_editada(ByVal NumeroCaixa As Integer, _
                            ByRef Grid As Ladder) As Boolean
        'Esta rotina apenas recebe as informações da caixa de edição.
        Grid.Caixas(1).visible = False
        Grid.Caixas(2).visible = False
        Grid.Caixas(3).visible = False
        Grid.Caixas(4).visible = False
        Grid.Caixas(5).visible = False
        Return True

    End Function
    ''' <summary>
    ''' Copies box 9's text into the Valor of column 0 of row Linha_, the cell Habilita_Comentario
    ''' loaded it from, then hides the box. No validation is done, so any text, including an empty
    ''' one, is accepted and True is returned.
    ''' </summary>
    Private Function Comentario_editado(ByVal Coluna_ As Short, _
                                        ByVal Linha_ As Short, _
                                        ByRef Grid As Ladder) As Boolean
        Grid.Simbolos(0, Linha_).Valor = Grid.Caixas(9).text
        Grid.Caixas(9).visible = False
        Return True
    End Function
    ''' <summary>
    ''' Three-step confirmation for ADD. Box 1 valid: focus box 2, return False. Box 2 valid: focus
    ''' box 3, return False. Box 3 valid: hide the three boxes, return True. A failed box shows the
    ''' error and returns False. Box 0 cancels: all three boxes are hidden, their suggestions
    ''' cleared and centred alignment restored.
    ''' </summary>
    Private Function BlocoADD_editado(ByVal Coluna_ As Short, _
                                     ByVal Linha_ As Short, _
                                     ByVal NumeroCaixa As Integer, _
                                     ByRef Grid As Ladder) As Boolean
        Dim mOPERANDO As New CLP.clsOperando
        Dim mTeste As String
        If NumeroCaixa = 0 Then ' O operador cancelou a edição.
            Dim mCAIXA1 As TextBox = Grid.Caixas(1)
            Dim mCAIXA2 As TextBox = Grid.Caixas(2)
            Dim mCAIXA3 As TextBox = Grid.Caixas(3)
            Limpa_Auto_Completar(1, Grid)
            Limpa_Auto_Completar(2, Grid)
            Limpa_Auto_Completar(3, Grid)
            mCAIXA1.visible = False
            mCAIXA2.visible = False
            mCAIXA3.visible = False
            ' Restores centred text after the block layout set right and left alignment. The
            ' single-box contact layouts do not set alignment themselves.
            mCAIXA1.TextAlign = HorizontalAlignment.Center
            mCAIXA2.TextAlign = HorizontalAlignment.Center
            mCAIXA3.TextAlign = HorizontalAlignment.Center
            Return True
        ElseIf NumeroCaixa < 3 Then 'Houve algum dado digitado.
            ' Box n edits operand n, since both are numbered from 1.
            mOPERANDO = Grid.Simbolos(Coluna_, Linha_).Operandos(NumeroCaixa)
            mOPERANDO.Valor = Grid.Caixas(NumeroCaixa).text 'Retorna o texto editado.
            ' An empty string from ValidaOperando means no error.
            mTeste = ValidaOperando(mOPERANDO)
            If mTeste = "" Then ' Não há erro.
                'Abre a caixa de edição do próximo operando, no caso de um bloco
                Grid.Caixas(NumeroCaixa + 1).focus()
                'Retorne "False" para que não se efetive os dados.
                BlocoADD_editado = False
            Else ' Há erro.
                ' The failed operand becomes "?". Focus is not moved, so the user stays on the
                ' same box.
                mOPERANDO.Valor = "?"
                MsgBox(mTeste, MsgBoxStyle.Information, "Erro")
            End If
        Else 'A última caixa.
            ' Box 3, or any higher number, is treated as the last box.
            mOPERANDO = Grid.Simbolos(Coluna_, Linha_).Operandos(NumeroCaixa)
            mOPERANDO.Valor = Grid.Caixas(NumeroCaixa).text 'Retorna o texto editado.
            mTeste = ValidaOperando(mOPERANDO)
            If mTeste = "" Then ' Não há erro.
                ' Finishes the block by hiding all three boxes. This path does not restore centred
                ' alignment.
                Grid.Caixas(1).visible = False
                Grid.Caixas(2).visible = False
                Grid.Caixas(3).visible = False
                BlocoADD_editado = True
            Else ' Há erro.
                mOPERANDO.Valor = "?"
                MsgBox(mTeste, MsgBoxStyle.Information, "Erro")
            End If
        End If
        ' Runs after every outcome except a cancel. It empties the suggestions of the box just
        ' handled, even when validation failed and that box stays open.
        Limpa_Auto_Completar(NumeroCaixa, Grid)
    End Function
    ''' <summary>
    ''' Same three-box flow as BlocoADD_editado for DIV. Boxes 1 and 2 move focus on and return
    ''' False, box 3 finishes with True, and 0 cancels. Propriedade_Editada sends DIV to
    ''' Bloco_Editado with a count of 3, which follows the same steps.
    ''' </summary>
    Private Function BlocoDIV_editado(ByVal Coluna_ As Short, _
                                     ByVal Linha_ As Short, _
                                     ByVal NumeroCaixa As Integer, _
                                     ByRef Grid As Ladder) As Boolean
        Dim mOPERANDO As New CLP.clsOperando
        Dim mTeste As String
        If NumeroCaixa = 0 Then ' O operador cancelou a edição.
            Dim mCAIXA1 As TextBox = Grid.Caixas(1)
            Dim mCAIXA2 As TextBox = Grid.Caixas(2)
            Dim mCAIXA3 As TextBox = Grid.Caixas(3)
            Limpa_Auto_Completar(1, Grid)
            Limpa_Auto_Completar(2, Grid)
            Limpa_Auto_Completar(3, Grid)
            mCAIXA1.visible = False
            mCAIXA2.visible = False
            mCAIXA3.visible = False
            mCAIXA1.TextAlign = HorizontalAlignment.Center
            mCAIXA2.TextAlign = HorizontalAlignment.Center
            mCAIXA3.TextAlign = HorizontalAlignment.Center
            Return True
        ElseIf NumeroCaixa < 3 Then 'Houve algum dado digitado.
            mOPERANDO = Grid.Simbolos(Coluna_, Linha_).Operandos(NumeroCaixa)
            mOPERANDO.Valor = Grid.Caixas(NumeroCaixa).text 'Retorna o texto editado.
            mTeste = ValidaOperando(mOPERANDO)
            If mTeste = "" Then ' Não há erro.
                'Abre a caixa de edição do próximo operando, no caso de um bloco
                Grid.Caixas(NumeroCaixa + 1).focus()
                'Retorne "False" para que não se efetive os dados.
                BlocoDIV_editado = False
            Else ' Há erro.
                mOPERANDO.Valor = "?"
                MsgBox(mTeste, MsgBoxStyle.Information, "Erro")
            End If
        Else 'A última caixa.
            ' Box 3 finishes the block.
            mOPERANDO = Grid.Simbolos(Coluna_, Linha_).Operandos(NumeroCaixa)
            mOPERANDO.Valor = Grid.Caixas(NumeroCaixa).text 'Retorna o texto editado.
            mTeste = ValidaOperando(mOPERANDO)
            If mTeste = "" Then ' Não há erro.
                Grid.Caixas(1).visible = False
                Grid.Caixas(2).visible = False
                Grid.Caixas(3).visible = False
                ' True only when the last operand validated.
                BlocoDIV_editado = True
            Else ' Há erro.
                mOPERANDO.Valor = "?"
                MsgBox(mTeste, MsgBoxStyle.Information, "Erro")
            End If
        End If
        ' Clears the suggestions of the handled box.
        Limpa_Auto_Completar(NumeroCaixa, Grid)
    End Function
    ''' <summary>
    ''' Same three-box flow for MUL: boxes 1 and 2 validate and pass focus on, box 3 finishes, 0
    ''' cancels and restores centred alignment.
    ''' </summary>
    Private Function BlocoMUL_editado(ByVal Coluna_ As Short, _
                                     ByVal Linha_ As Short, _
                                     ByVal NumeroCaixa As Integer, _
                                     ByRef Grid As Ladder) As Boolean
        Dim mOPERANDO As New CLP.clsOperando
        Dim mTeste As String
        If NumeroCaixa = 0 Then ' O operador cancelou a edição.
            Dim mCAIXA1 As TextBox = Grid.Caixas(1)
            Dim mCAIXA2 As TextBox = Grid.Caixas(2)
            Dim mCAIXA3 As TextBox = Grid.Caixas(3)
            Limpa_Auto_Completar(1, Grid)
            Limpa_Auto_Completar(2, Grid)
            Limpa_Auto_Completar(3, Grid)
            mCAIXA1.visible = False
            mCAIXA2.visible = False
            mCAIXA3.visible = False
            mCAIXA1.TextAlign = HorizontalAlignment.Center
            mCAIXA2.TextAlign = HorizontalAlignment.Center
            mCAIXA3.TextAlign = HorizontalAlignment.Center
            Return True
        ElseIf NumeroCaixa < 3 Then 'Houve algum dado digitado.
            mOPERANDO = Grid.Simbolos(Coluna_, Linha_).Operandos(NumeroCaixa)
            mOPERANDO.Valor = Grid.Caixas(NumeroCaixa).text 'Retorna o texto editado.
            mTeste = ValidaOperando(mOPERANDO)
            If mTeste = "" Then ' Não há erro.
                'Abre a caixa de edição do próximo operando, no caso de um bloco
                Grid.Caixas(NumeroCaixa + 1).focus()
                'Retorne "False" para que não se efetive os dados.
                BlocoMUL_editado = False
            Else ' Há erro.
                mOPERANDO.Valor = "?"
                MsgBox(mTeste, MsgBoxStyle.Information, "Erro")
            End If
        Else 'A última caixa.
            mOPERANDO = Grid.Simbolos(Coluna_, Linha_).Operandos(NumeroCaixa)
            mOPERANDO.Valor = Grid.Caixas(NumeroCaixa).text 'Retorna o texto editado.
            mTeste = ValidaOperando(mOPERANDO)
            ' The last box finishes the block by hiding boxes 1 to 3.
            If mTeste = "" Then ' Não há erro.
                Grid.Caixas(1).visible = False
                Grid.Caixas(2).visible = False
                Grid.Caixas(3).visible = False
                BlocoMUL_editado = True
            Else ' Há erro.
                mOPERANDO.Valor = "?"
                MsgBox(mTeste, MsgBoxStyle.Information, "Erro")
            End If
        End If
        Limpa_Auto_Completar(NumeroCaixa, Grid)
    End Function
    ''' <summary>
    ''' Same three-box flow for SUBB, reached from Propriedade_Editada, which clears the edit flag
    ''' on box 3 or a cancel regardless of this result.
    ''' </summary>
    Private Function BlocoSUB_editado(ByVal Coluna_ As Short, _
                                     ByVal Linha_ As Short, _
                                     ByVal NumeroCaixa As Integer, _
                                     ByRef Grid As Ladder) As Boolean
        Dim mOPERANDO As New CLP.clsOperando
        Dim mTeste As String
        If NumeroCaixa = 0 Then ' O operador cancelou a edição.
            Dim mCAIXA1 As TextBox = Grid.Caixas(1)
            Dim mCAIXA2 As TextBox = Grid.Caixas(2)
            Dim mCAIXA3 As TextBox = Grid.Caixas(3)
            Limpa_Auto_Completar(1, Grid)
            Limpa_Auto_Completar(2, Grid)
            Limpa_Auto_Completar(3, Grid)
            mCAIXA1.visible = False
            mCAIXA2.visible = False
            mCAIXA3.visible = False
            mCAIXA1.TextAlign = HorizontalAlignment.Center
            mCAIXA2.TextAlign = HorizontalAlignment.Center
            mCAIXA3.TextAlign = HorizontalAlignment.Center
            Return True
        ElseIf NumeroCaixa < 3 Then 'Houve algum dado digitado.
            mOPERANDO = Grid.Simbolos(Coluna_, Linha_).Operandos(NumeroCaixa)
            mOPERANDO.Valor = Grid.Caixas(NumeroCaixa).text 'Retorna o texto editado.
            mTeste = ValidaOperando(mOPERANDO)
            If mTeste = "" Then ' Não há erro.
                'Abre a caixa de edição do próximo operando, no caso de um bloco
                Grid.Caixas(NumeroCaixa + 1).focus()
                'Retorne "False" para que não se efetive os dados.
                BlocoSUB_editado = False
            Else ' Há erro.
                mOPERANDO.Valor = "?"
                MsgBox(mTeste, MsgBoxStyle.Information, "Erro")
            End If
        Else 'A última caixa.
            ' Box 3 finishes the block when its operand validates.
            mOPERANDO = Grid.Simbolos(Coluna_, Linha_).Operandos(NumeroCaixa)
            mOPERANDO.Valor = Grid.Caixas(NumeroCaixa).text 'Retorna o texto editado.
            mTeste = ValidaOperando(mOPERANDO)
            If mTeste = "" Then ' Não há erro.
                Grid.Caixas(1).visible = False
                Grid.Caixas(2).visible = False
                Grid.Caixas(3).visible = False
                BlocoSUB_editado = True
            Else ' Há erro.
                mOPERANDO.Valor = "?"
                MsgBox(mTeste, MsgBoxStyle.Information, "Erro")
            End If
        End If
        Limpa_Auto_Completar(NumeroCaixa, Grid)
    End Function
    ''' <summary>
    ''' Two-box variant for MOVE. Box 1 validates and passes focus to box 2, box 2 finishes with
    ''' True, and 0 hides both boxes and restores centred alignment.
    ''' </summary>
    Private Function BlocoMOVE_editado(ByVal Coluna_ As Short, _
                                     ByVal Linha_ As Short, _
                                     ByVal NumeroCaixa As Integer, _
                                     ByRef Grid As Ladder) As Boolean
        Dim mOPERANDO As New CLP.clsOperando
        Dim mTeste As String
        If NumeroCaixa = 0 Then ' O operador cancelou a edição.
            Dim mCAIXA1 As TextBox = Grid.Caixas(1)
            Dim mCAIXA2 As TextBox = Grid.Caixas(2)
            Limpa_Auto_Completar(1, Grid)
            Limpa_Auto_Completar(2, Grid)
            mCAIXA1.visible = False
            mCAIXA2.visible = False
            mCAIXA1.TextAlign = HorizontalAlignment.Center
            mCAIXA2.TextAlign = HorizontalAlignment.Center
            Return True
        ElseIf NumeroCaixa < 2 Then 'Houve algum dado digitado.
            mOPERANDO = Grid.Simbolos(Coluna_, Linha_).Operandos(NumeroCaixa)
            mOPERANDO.Valor = Grid.Caixas(NumeroCaixa).text 'Retorna o texto editado.
            mTeste = ValidaOperando(mOPERANDO)
            If mTeste = "" Then ' Não há erro.
                'Abre a caixa de edição do próximo operando, no caso de um bloco
                Grid.Caixas(NumeroCaixa + 1).focus()
                'Retorne "False" para que não se efetive os dados.
                BlocoMOVE_editado = False
            Else ' Há erro.
                mOPERANDO.Valor = "?"
                MsgBox(mTeste, MsgBoxStyle.Information, "Erro")
            End If
        Else 'A última caixa.
            ' Box 2, or any higher number, is the last box.
            mOPERANDO = Grid.Simbolos(Coluna_, Linha_).Operandos(NumeroCaixa)
            mOPERANDO.Valor = Grid.Caixas(NumeroCaixa).text 'Retorna o texto editado.
            mTeste = ValidaOperando(mOPERANDO)
            If mTeste = "" Then ' Não há erro.
                Grid.Caixas(1).visible = False
                Grid.Caixas(2).visible = False
                BlocoMOVE_editado = True
            Else ' Há erro.
                mOPERANDO.Valor = "?"
                MsgBox(mTeste, MsgBoxStyle.Information, "Erro")
            End If
        End If
        Limpa_Auto_Completar(NumeroCaixa, Grid)
    End Function
    ''' <summary>
    ''' Three-box flow for RS: boxes 1 and 2 validate and pass focus on, box 3 finishes, 0 cancels.
    ''' Propriedade_Editada returns this result directly.
    ''' </summary>
    Private Function BlocoRS_editado(ByVal Coluna_ As Short, _
                                     ByVal Linha_ As Short, _
                                     ByVal NumeroCaixa As Integer, _
                                     ByRef Grid As Ladder) As Boolean
        Dim mOPERANDO As New CLP.clsOperando
        Dim mTeste As String
        If NumeroCaixa = 0 Then ' O operador cancelou a edição.
            Dim mCAIXA1 As TextBox = Grid.Caixas(1)
            Dim mCAIXA2 As TextBox = Grid.Caixas(2)
            Dim mCAIXA3 As TextBox = Grid.Caixas(3)
            Limpa_Auto_Completar(1, Grid)
            Limpa_Auto_Completar(2, Grid)
            Limpa_Auto_Completar(3, Grid)
            mCAIXA1.visible = False
            mCAIXA2.visible = False
            mCAIXA3.visible = False
            mCAIXA1.TextAlign = HorizontalAlignment.Center
            mCAIXA2.TextAlign = HorizontalAlignment.Center
            mCAIXA3.TextAlign = HorizontalAlignment.Center
            Return True
        ElseIf NumeroCaixa < 3 Then 'Houve algum dado digitado.
            mOPERANDO = Grid.Simbolos(Coluna_, Linha_).Operandos(NumeroCaixa)
            mOPERANDO.Valor = Grid.Caixas(NumeroCaixa).text 'Retorna o texto editado.
            mTeste = ValidaOperando(mOPERANDO)
            If mTeste = "" Then ' Não há erro.
                'Abre a caixa de edição do próximo operando, no caso de um bloco
                Grid.Caixas(NumeroCaixa + 1).focus()
                'Retorne "False" para que não se efetive os dados.
                BlocoRS_editado = False
            Else ' Há erro.
                mOPERANDO.Valor = "?"
                MsgBox(mTeste, MsgBoxStyle.Information, "Erro")
            End If
        Else 'A última caixa.
            ' Box 3 ends the edit.
            mOPERANDO = Grid.Simbolos(Coluna_, Linha_).Operandos(NumeroCaixa)
            mOPERANDO.Valor = Grid.Caixas(NumeroCaixa).text 'Retorna o texto editado.
            mTeste = ValidaOperando(mOPERANDO)
            If mTeste = "" Then ' Não há erro.
                Grid.Caixas(1).visible = False
                Grid.Caixas(2).visible = False
                Grid.Caixas(3).visible = False
                BlocoRS_editado = True
            Else ' Há erro.
                mOPERANDO.Valor = "?"
                MsgBox(mTeste, MsgBoxStyle.Information, "Erro")
            End If
        End If
        Limpa_Auto_Completar(NumeroCaixa, Grid)
    End Function
    ''' <summary>
    ''' Two-box variant for EQ. Box 1 passes focus to box 2 and box 2 finishes. A cancel hides and
    ''' clears only boxes 1 and 2, since the EQ layout shows no box 3.
    ''' </summary>
    Private Function BlocoEQ_editado(ByVal Coluna_ As Short, _
                                     ByVal Linha_ As Short, _
                                     ByVal NumeroCaixa As Integer, _
                                     ByRef Grid As Ladder) As Boolean
        Dim mOPERANDO As New CLP.clsOperando
        Dim mTeste As String
        If NumeroCaixa = 0 Then ' O operador cancelou a edição.
            Dim mCAIXA1 As TextBox = Grid.Caixas(1)
            Dim mCAIXA2 As TextBox = Grid.Caixas(2)
            Dim mCAIXA3 As TextBox = Grid.Caixas(3)
            Limpa_Auto_Completar(1, Grid)
            Limpa_Auto_Completar(2, Grid)
            mCAIXA1.visible = False
            mCAIXA2.visible = False
            mCAIXA1.TextAlign = HorizontalAlignment.Center
            mCAIXA2.TextAlign = HorizontalAlignment.Center
            Return True
        ElseIf NumeroCaixa < 2 Then 'Houve algum dado digitado.
            mOPERANDO = Grid.Simbolos(Coluna_, Linha_).Operandos(NumeroCaixa)
            mOPERANDO.Valor = Grid.Caixas(NumeroCaixa).text 'Retorna o texto editado.
            mTeste = ValidaOperando(mOPERANDO)
            If mTeste = "" Then ' Não há erro.
                'Abre a caixa de edição do próximo operando, no caso de um bloco
                Grid.Caixas(NumeroCaixa + 1).focus()
                'Retorne "False" para que não se efetive os dados.
                BlocoEQ_editado = False
            Else ' Há erro.
                mOPERANDO.Valor = "?"
                MsgBox(mTeste, MsgBoxStyle.Information, "Erro")
            End If
        Else 'A última caixa.
            ' Box 2 finishes the comparison.
            mOPERANDO = Grid.Simbolos(Coluna_, Linha_).Operandos(NumeroCaixa)
            mOPERANDO.Valor = Grid.Caixas(NumeroCaixa).text 'Retorna o texto editado.
            mTeste = ValidaOperando(mOPERANDO)
            If mTeste = "" Then ' Não há erro.
                Grid.Caixas(1).visible = False
                Grid.Caixas(2).visible = False
                BlocoEQ_editado = True
            Else ' Há erro.
                mOPERANDO.Valor = "?"
                MsgBox(mTeste, MsgBoxStyle.Information, "Erro")
            End If
        End If
        Limpa_Auto_Completar(NumeroCaixa, Grid)
    End Function
    ''' <summary>
    ''' Same two-box flow for GT: box 1 moves on, box 2 finishes, 0 hides boxes 1 and 2.
    ''' </summary>
    Private Function BlocoGT_editado(ByVal Coluna_ As Short, _
                                     ByVal Linha_ As Short, _
                                     ByVal NumeroCaixa As Integer, _
                                     ByRef Grid As Ladder) As Boolean
        Dim mOPERANDO As New CLP.clsOperando
        Dim mTeste As String
        If NumeroCaixa = 0 Then ' O operador cancelou a edição.
            Dim mCAIXA1 As TextBox = Grid.Caixas(1)
            Dim mCAIXA2 As TextBox = Grid.Caixas(2)
            Dim mCAIXA3 As TextBox = Grid.Caixas(3)
            Limpa_Auto_Completar(1, Grid)
            Limpa_Auto_Completar(2, Grid)
            mCAIXA1.visible = False
            mCAIXA2.visible = False
            mCAIXA1.TextAlign = HorizontalAlignment.Center
            mCAIXA2.TextAlign = HorizontalAlignment.Center
            Return True
        ElseIf NumeroCaixa < 2 Then 'Houve algum dado digitado.
            mOPERANDO = Grid.Simbolos(Coluna_, Linha_).Operandos(NumeroCaixa)
            mOPERANDO.Valor = Grid.Caixas(NumeroCaixa).text 'Retorna o texto editado.
            mTeste = ValidaOperando(mOPERANDO)
            If mTeste = "" Then ' Não há erro.
                'Abre a caixa de edição do próximo operando, no caso de um bloco
                Grid.Caixas(NumeroCaixa + 1).focus()
                'Retorne "False" para que não se efetive os dados.
                BlocoGT_editado = False
            Else ' Há erro.
                mOPERANDO.Valor = "?"
                MsgBox(mTeste, MsgBoxStyle.Information, "Erro")
            End If
        Else 'A última caixa.
            ' Last box: validate, then hide both boxes.
            mOPERANDO = Grid.Simbolos(Coluna_, Linha_).Operandos(NumeroCaixa)
            mOPERANDO.Valor = Grid.Caixas(NumeroCaixa).text 'Retorna o texto editado.
            mTeste = ValidaOperando(mOPERANDO)
            If mTeste = "" Then ' Não há erro.
                Grid.Caixas(1).visible = False
                Grid.Caixas(2).visible = False
                BlocoGT_editado = True
            Else ' Há erro.
                mOPERANDO.Valor = "?"
                MsgBox(mTeste, MsgBoxStyle.Information, "Erro")
            End If
        End If
        Limpa_Auto_Completar(NumeroCaixa, Grid)
    End Function
    ''' <summary>
    ''' Same two-box flow for LT, matching EQ and GT.
    ''' </summary>
    Private Function BlocoLT_editado(ByVal Coluna_ As Short, _
                                     ByVal Linha_ As Short, _
                                     ByVal NumeroCaixa As Integer, _
                                     ByRef Grid As Ladder) As Boolean
        Dim mOPERANDO As New CLP.clsOperando
        Dim mTeste As String
        If NumeroCaixa = 0 Then ' O operador cancelou a edição.
            Dim mCAIXA1 As TextBox = Grid.Caixas(1)
            Dim mCAIXA2 As TextBox = Grid.Caixas(2)
            Dim mCAIXA3 As TextBox = Grid.Caixas(3)
            Limpa_Auto_Completar(1, Grid)
            Limpa_Auto_Completar(2, Grid)
            mCAIXA1.visible = False
            mCAIXA2.visible = False
            mCAIXA1.TextAlign = HorizontalAlignment.Center
            mCAIXA2.TextAlign = HorizontalAlignment.Center
            Return True
        ElseIf NumeroCaixa < 2 Then 'Houve algum dado digitado.
            mOPERANDO = Grid.Simbolos(Coluna_, Linha_).Operandos(NumeroCaixa)
            mOPERANDO.Valor = Grid.Caixas(NumeroCaixa).text 'Retorna o texto editado.
            mTeste = ValidaOperando(mOPERANDO)
            If mTeste = "" Then ' Não há erro.
                'Abre a caixa de edição do próximo operando, no caso de um bloco
                Grid.Caixas(NumeroCaixa + 1).focus()
                'Retorne "False" para que não se efetive os dados.
                BlocoLT_editado = False
            Else ' Há erro.
                mOPERANDO.Valor = "?"
                MsgBox(mTeste, MsgBoxStyle.Information, "Erro")
            End If
        Else 'A última caixa.
            ' Box 2 finishes.
            mOPERANDO = Grid.Simbolos(Coluna_, Linha_).Operandos(NumeroCaixa)
            mOPERANDO.Valor = Grid.Caixas(NumeroCaixa).text 'Retorna o texto editado.
            mTeste = ValidaOperando(mOPERANDO)
            If mTeste = "" Then ' Não há erro.
                Grid.Caixas(1).visible = False
                Grid.Caixas(2).visible = False
                BlocoLT_editado = True
            Else ' Há erro.
                mOPERANDO.Valor = "?"
                MsgBox(mTeste, MsgBoxStyle.Information, "Erro")
            End If
        End If
        Limpa_Auto_Completar(NumeroCaixa, Grid)
    End Function
    ''' <summary>
    ''' General confirmation routine used for most block types, where Caixas is the number of boxes
    ''' the symbol shows. Boxes below Caixas validate and pass focus on with False, and box Caixas
    ''' or higher finishes with True. Example with Caixas 4 (TON): boxes 1 to 3 step forward and box
    ''' 4 hides every box. A failed box returns False after showing the error.
    ''' </summary>
    Private Function Bloco_Editado(ByVal Coluna_ As Short, _
                                   ByVal Linha_ As Short, _
                                   ByVal Caixas As Integer, _
                                   ByVal NumeroCaixa As Integer, _
                                   ByRef Grid As Ladder) As Boolean
        Dim mOPERANDO As New CLP.clsOperando
        Dim mTeste As String
        ' A cancel resets all eight operand boxes whatever the count, which also clears boxes a
        ' smaller block never showed.
        If NumeroCaixa = 0 Then ' O operador cancelou a edição.
            Dim mCAIXA1 As TextBox = Grid.Caixas(1)
            Dim mCAIXA2 As TextBox = Grid.Caixas(2)
            Dim mCAIXA3 As TextBox = Grid.Caixas(3)
            Dim mCAIXA4 As TextBox = Grid.Caixas(4)
            Dim mCAIXA5 As TextBox = Grid.Caixas(5)
            Dim mCAIXA6 As TextBox = Grid.Caixas(6)
            Dim mCAIXA7 As TextBox = Grid.Caixas(7)
            Dim mCAIXA8 As TextBox = Grid.Caixas(8)
            Limpa_Auto_Completar(1, Grid)
            Limpa_Auto_Completar(2, Grid)
            Limpa_Auto_Completar(3, Grid)
            Limpa_Auto_Completar(4, Grid)
            Limpa_Auto_Completar(5, Grid)
            Limpa_Auto_Completar(6, Grid)
            Limpa_Auto_Completar(7, Grid)
            Limpa_Auto_Completar(8, Grid)
            mCAIXA1.visible = False
            mCAIXA2.visible = False
            mCAIXA3.visible = False
            mCAIXA4.visible = False
            mCAIXA5.visible = False
            mCAIXA6.visible = False
            mCAIXA7.visible = False
            mCAIXA8.visible = False
            ' Centred alignment is restored for all eight boxes, undoing the left and right
            ' alignment set by the layout routines.
            mCAIXA1.TextAlign = HorizontalAlignment.Center
            mCAIXA2.TextAlign = HorizontalAlignment.Center
            mCAIXA3.TextAlign = HorizontalAlignment.Center
            mCAIXA4.TextAlign = HorizontalAlignment.Center
            mCAIXA5.TextAlign = HorizontalAlignment.Center
            mCAIXA6.TextAlign = HorizontalAlignment.Center
            mCAIXA7.TextAlign = HorizontalAlignment.Center
            mCAIXA8.TextAlign = HorizontalAlignment.Center
            ' True makes the caller end the edit.
            Return True
        ElseIf NumeroCaixa < Caixas Then 'Houve algum dado digitado.
            ' Operand n is read and written through box n.
            mOPERANDO = Grid.Simbolos(Coluna_, Linha_).Operandos(NumeroCaixa)
            mOPERANDO.Valor = Grid.Caixas(NumeroCaixa).text 'Retorna o texto editado.
            mTeste = ValidaOperando(mOPERANDO)
            If mTeste = "" Then ' Não há erro.
                'Abre a caixa de edição do próximo operando, no caso de um bloco
                Grid.Caixas(NumeroCaixa + 1).focus()
                'Retorne "False" para que não se efetive os dados.
                Bloco_Editado = False
            Else ' Há erro.
                ' The failing operand is set to "?" and the function's result stays False, so the
                ' caller keeps the edit open.
                mOPERANDO.Valor = "?"
                MsgBox(mTeste, MsgBoxStyle.Information, "Erro")
            End If
        Else 'A última caixa.
            ' Reached for box Caixas or higher. With Caixas 1, box 1 lands here straight away.
            mOPERANDO = Grid.Simbolos(Coluna_, Linha_).Operandos(NumeroCaixa)
            mOPERANDO.Valor = Grid.Caixas(NumeroCaixa).text 'Retorna o texto editado.
            mTeste = ValidaOperando(mOPERANDO)
            If mTeste = "" Then ' Não há erro.
                ' All eight boxes are hidden whatever the count, so no box from this or an earlier
                ' symbol stays visible.
                Grid.Caixas(1).visible = False
                Grid.Caixas(2).visible = False
                Grid.Caixas(3).visible = False
                Grid.Caixas(4).visible = False
                Grid.Caixas(5).visible = False
                Grid.Caixas(6).visible = False
                Grid.Caixas(7).visible = False
                Grid.Caixas(8).visible = False
                Bloco_Editado = True
            Else ' Há erro.
                mOPERANDO.Valor = "?"
                MsgBox(mTeste, MsgBoxStyle.Information, "Erro")
            End If
        End If
        ' Empties the handled box's suggestion list after any outcome other than a cancel.
        Limpa_Auto_Completar(NumeroCaixa, Grid)
    End Function
    ''' <summary>
    ''' Confirmation for the one-box CAL block. Box 0 cancels: box 1 is hidden and centred alignment
    ''' restored. Any other number is treated as the last box: it validates that operand, then hides
    ''' box 1 and returns True, or shows the error and returns False.
    ''' </summary>
    Private Function BlocoCALL_editado(ByVal Coluna_ As Short, _
                            ByVal Linha_ As Short, _
                            ByVal NumeroCaixa As Integer, _
                            ByRef Grid As Ladder) As Boolean
        Dim mOPERANDO As New CLP.clsOperando
        Dim mTeste As String
        If NumeroCaixa = 0 Then ' O operador cancelou a edição.
            Dim mCAIXA1 As TextBox = Grid.Caixas(1)
            Limpa_Auto_Completar(1, Grid)
            mCAIXA1.visible = False
            mCAIXA1.TextAlign = HorizontalAlignment.Center
            Return True
        Else 'A última caixa.
            ' There is no middle step, so the operand with the same number as the box is stored
            ' directly.
            mOPERANDO = Grid.Simbolos(Coluna_, Linha_).Operandos(NumeroCaixa)
            mOPERANDO.Valor = Grid.Caixas(NumeroCaixa).text 'Retorna o texto editado.
            mTeste = ValidaOperando(mOPERANDO)
            If mTeste = "" Then ' Não há erro.
                Grid.Caixas(1).visible = False
                BlocoCALL_editado = True
            Else ' Há erro.
                ' A rejected entry becomes "?" and box 1 stays open.
                mOPERANDO.Valor = "?"
                MsgBox(mTeste, MsgBoxStyle.Information, "Erro")
            End If
        End If
        ' Clears the handled box's suggestions after a commit or a failure.
        Limpa_Auto_Completar(NumeroCaixa, Grid)
    End Function
    ''' <summary>
    ''' Fills box NumeroCaixa's autocomplete list with the name of every variable or routine whose
    ''' type appears in Tipos_de_Arg. It also sets a balloon tooltip listing the accepted types and
    ''' a short sample of matching names. Each Habilita_* routine calls it once per box it shows,
    ''' and Limpa_Auto_Completar empties the list when the box closes.
    ''' </summary>
    Private Sub Auto_Completar(ByVal NumeroCaixa As Short, _
                                ByRef Tipos_de_Arg As Collection, _
                                ByRef Grid As Ladder)
        Dim mCaixa As TextBox = Grid.Caixas(NumeroCaixa)
        ' Clears first so names from a previously edited symbol do not stay in the list.
        mCaixa.AutoCompleteCustomSource.Clear()
        ' Suggest mode offers a drop-down list without completing the text inline, and
        ' CustomSource limits the offers to the names added below.
        mCaixa.AutoCompleteMode = AutoCompleteMode.Suggest
        mCaixa.AutoCompleteSource = AutoCompleteSource.CustomSource
        Dim mVar As CLP.clsVariavel
        Dim mTipoVar As CLP.modEnum.enuTipos_De_Dados
        Dim mTipos_De_Dados As String
        Dim mVariaveis As String
        Dim mAux As Integer
        ' Each permitted type is added to the tooltip's type list, and names are matched to it by
        ' exact type.
        For Each mTipoVar In Tipos_de_Arg
            mTipos_De_Dados += mTipoVar.ToString + vbNewLine
            ' Operands of type Rotina take their names from the routine list rather than the
            ' variable list. Every matching routine is listed in the tooltip, with no limit.
            If mTipoVar = CLP.modEnum.enuTipos_De_Dados.Rotina Then
                For Each mVar In CLP.modVariaveis.Rotinas
                    ' Entries with an empty name are skipped, both for suggestions and for the
                    ' tooltip.
                    If (mVar.Tipo = mTipoVar) And (mVar.Nome <> "") Then
                        mCaixa.AutoCompleteCustomSource.Add(mVar.Nome)
                        mVariaveis += mVar.Nome + vbNewLine
                    End If
                Next
            Else
                For Each mVar In CLP.modVariaveis.Variaveis
                    If (mVar.Tipo = mTipoVar) And (mVar.Nome <> "") Then
                        ' Every matching name goes into the suggestion list; only the tooltip is
                        ' shortened.
                        mCaixa.AutoCompleteCustomSource.Add(mVar.Nome)
                        ' mAux counts matching variables across all types in the collection, not
                        ' per type.
                        mAux += 1
                        ' Example with 12 matching variables: names 1 to 9 are listed in the
                        ' tooltip, the 10th adds only "...", and the 11th and 12th appear only in
                        ' the suggestion list.
                        If mAux < 10 Then
                            mVariaveis += mVar.Nome + vbNewLine
                        ElseIf mAux = 10 Then
                            mVariaveis += "..."
                        End If
                    End If
                Next
            End If
        Next

        ' A zero delay shows the balloon as soon as the pointer rests on the box.
        Grid.ToolTip1.InitialDelay = 0
        Grid.ToolTip1.IsBalloon = True
        ' Tooltip text: the heading and the types, a blank line, then the heading and the sampled
        ' names.
        Grid.ToolTip1.SetToolTip(mCaixa, _
        "Tipos de dados:" + vbNewLine + _
        mTipos_De_Dados + vbNewLine + _
        "Variáveis:" + vbNewLine + _
        mVariaveis)
    End Sub
    ''' <summary>
    ''' Empties the suggestion list of one box. The tooltip set by Auto_Completar is left in place.
    ''' </summary>
    Private Sub Limpa_Auto_Completar(ByVal NumeroCaixa As Short, _
                                    ByRef Grid As Ladder)
        Dim mCaixa As TextBox = Grid.Caixas(NumeroCaixa)
        mCaixa.AutoCompleteCustomSource.Clear()
    End Sub
    ''' <summary>
    ''' Searches every cell of the grid for operands whose Endereco equals Endereco and sets their
    ''' Valor to NomeVar. One address used in many cells is therefore relabelled in all of them at
    ''' once.
    ''' </summary>
    Public Sub AtualizaNomeDeVariaveis(ByVal Endereco As String, _
                                       ByVal NomeVar As String, _
                                       ByRef grid As Ladder)
        'Esta rotina procura o endereço e atualiza o nome no grid.
        'Caso o programa seja o principal ou rotina externa
        Dim mLinha_, mColuna_ As Integer 'Variáveis temporárias para contagem no objeto Grid.
        Dim mContaO As Integer 'Contador de operandos
        Dim mOperando As CLP.clsOperando 'Variável temporária para operando
        ' Rows are the outer loop and columns the inner one; Simbolos is still indexed (column,
        ' row).
        For mLinha_ = 0 To grid.Linhas - 1
            For mColuna_ = 0 To grid.Colunas - 1
                ' Every operand of every symbol is checked, including symbols whose operand list
                ' is empty, which add nothing.
                For Each mOperando In grid.Simbolos(mColuna_, mLinha_).Operandos
                    ' Exact string comparison: an address written differently will not match.
                    If mOperando.Endereco = Endereco Then
                        ' Valor is the text the edit boxes load, so the new name appears the next
                        ' time that operand is opened.
                        mOperando.Valor = NomeVar
                    End If
                Next
            Next
        Next
    End Sub
End Module
