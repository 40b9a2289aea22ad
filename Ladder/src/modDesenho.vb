' Draws a ladder diagram onto Grid.Panel1 with GDI+, one cell at a time. Desenha_simbolo turns a
' column and row into pixel rectangles, then dispatches on the symbol's Tipo to a private drawer
' for a contact, coil, wire, comment or function block. The drawers share module-level state
' instead of parameters: AreaDes, AreaDesBloco, ponto1, ponto2 and Grid.Celula, whose X and Y are
' rewritten by whichever routine ran last, so each drawer must be reached after its cell was
' positioned. Whole-screen repaints draw symbols first, then the link groups in Grid.Grupos on
' top, then the row numbers in the left margin. The zoom routines swap fonts, cell size and pen
' width and resize the panel to match.
Imports CLP
Module modDesenho
    '------------------------------------------------------------------------------------------------------------------
    '-----------------------------------------ZOOM--------------------------------------------------------------------------------

    Private ponto1 As Point                                 'Cria um objeto do tipo ponto para delinear os contatos da ladder.
    ''' <summary>
    ''' ponto1 and ponto2 are scratch endpoints shared by every drawer here. Each stroke sets both
    ''' before calling DrawLine, so their values mean nothing between calls. NOP, Coluna_Inicial and
    ''' Desenha_Grid declare locals with the same names, which hide these fields.
    ''' </summary>
    Private ponto2 As Point                                 'Segundo ponto
    ''' <summary>
    ''' Set by Desenha_simbolo and by the two link routines to the band of the current cell. The
    ''' band starts 15 pixels below the cell top and is 20 pixels shorter than the cell. Contacts,
    ''' coils and block EN/ENO wires take their mid line from it. At zoom 2 an 80 by 40 cell gives
    ''' an 80 by 20 band, whose mid line lies 25 pixels below the cell top.
    ''' </summary>
    Private AreaDes As Rectangle                            'area da que o simbolo ira ocupar
    ''' <summary>
    ''' Covers the cell's full width and Altura rows of height, so a block drawn into it reaches
    ''' down over the rows below its own. At zoom 3 a symbol with Altura 2 gives a rectangle of 110
    ''' by 90 pixels.
    ''' </summary>
    Private AreaDesBloco As Rectangle                       'area da que o simbolo ira ocupar

    ''' <summary>
    ''' Raises the zoom one level, saturating at 3, then rebuilds fonts, cell size and panel size
    ''' through Ajusta_Zoom. Calling it at level 3 simply reapplies level 3, which still disposes
    ''' and recreates the three fonts.
    ''' </summary>
    Public Sub Mais_Zoom(ByRef Grid As Ladder)

        ' Zoom is a Byte; the clamp on the next line keeps it between 1 and 3, so the increment
        ' never approaches the Byte limit of 255.
        Grid.Zoom += CByte(1)
        If Grid.Zoom > 3 Then Grid.Zoom = CByte(3)

        Ajusta_Zoom(Grid.Zoom, Grid)

    End Sub

    ''' <summary>
    ''' Lowers the zoom one level, stopping at 1. At level 1 the subtraction gives 0, and the next
    ''' line puts it back to 1 before Ajusta_Zoom runs, so the layout is rebuilt at level 1 again.
    ''' </summary>
    Public Sub Menos_Zoom(ByRef Grid As Ladder)

        ' Zoom is a Byte, so this subtraction needs Zoom to be at least 1 on entry. From 0 the
        ' result would fall below the Byte range and raise an overflow error, unless integer
        ' overflow checks are turned off.
        Grid.Zoom -= CByte(1)
        If Grid.Zoom < 1 Then Grid.Zoom = CByte(1)
        Ajusta_Zoom(Grid.Zoom, Grid)

    End Sub

    ''' <summary>
    ''' Maps a zoom level to three font sizes, a cell size and a pen width, then sizes the panel to
    ''' hold the whole grid. Levels 1, 2 and 3 give fonts of 6/7/8, 7/8/9 and 8/9/10 points. They
    ''' give cells of 70x35, 80x40 and 110x45 pixels and a pen of 1, 2 and 2 pixels. Any other level
    ''' keeps the current fonts, cell and pen, and only recomputes the panel size.
    ''' </summary>
    Private Sub Ajusta_Zoom(ByVal Zoom As Byte, ByRef Grid As Ladder)

        Select Case Zoom
            Case 1                                         '1 ZOOM
                ' Each case disposes the three current fonts before creating new ones, because the
                ' Grid holds exactly one font of each size and replaces all three together. The
                ' disposed objects are overwritten on the very next lines, so no disposed font
                ' stays referenced.
                LiberaFontes(Grid)
                ' Sizes are given in points through GraphicsUnit.Point, so their height in pixels
                ' also depends on the screen resolution. Each new Font is owned by the Grid until
                ' the next zoom change disposes it.
                Grid.FontePequena = New Font("arial", 6, System.Drawing.FontStyle.Regular, GraphicsUnit.Point, CType(1, Byte))
                Grid.FonteMedia = New Font("arial", 7, System.Drawing.FontStyle.Regular, GraphicsUnit.Point, CType(1, Byte))
                Grid.FonteGrande = New Font("arial", 8, System.Drawing.FontStyle.Regular, GraphicsUnit.Point, CType(1, Byte))
                ' Celula's Width and Height are the only source of cell size in this module. Every
                ' position drawn here is a multiple of them plus a margin, so changing them
                ' rescales the whole drawing on the next repaint.
                Grid.Celula.Width = 70
                Grid.Celula.Height = 35
                ' Grid.Traco is the pen for every symbol stroke and every link, so its width here
                ' changes all of them at once.
                Grid.Traco.Width = 1
            Case 2                                         '2 ZOOM
                LiberaFontes(Grid)
                Grid.FontePequena = New Font("arial", 7, System.Drawing.FontStyle.Regular, GraphicsUnit.Point, CType(1, Byte))
                Grid.FonteMedia = New Font("arial", 8, System.Drawing.FontStyle.Regular, GraphicsUnit.Point, CType(1, Byte))
                Grid.FonteGrande = New Font("arial", 9, System.Drawing.FontStyle.Regular, GraphicsUnit.Point, CType(1, Byte))
                Grid.Celula.Width = 80
                Grid.Celula.Height = 40
                Grid.Traco.Width = 2
            Case 3                                         '3 ZOOM
                LiberaFontes(Grid)
                Grid.FontePequena = New Font("arial", 8, System.Drawing.FontStyle.Regular, GraphicsUnit.Point, CType(1, Byte))
                Grid.FonteMedia = New Font("arial", 9, System.Drawing.FontStyle.Regular, GraphicsUnit.Point, CType(1, Byte))
                Grid.FonteGrande = New Font("arial", 10, System.Drawing.FontStyle.Regular, GraphicsUnit.Point, CType(1, Byte))
                Grid.Celula.Width = 110
                Grid.Celula.Height = 45
                Grid.Traco.Width = 2
        End Select
        ' The panel is sized to hold every column plus the left and right margins, and every row
        ' plus the top and bottom margins. With 10 columns at zoom 2 the width is 800 plus
        ' Margem_E and Margem_D. With 100 rows at zoom 2 the height is 4000 plus Margem_S and
        ' Margem_I.
        Grid.Panel1.Width = Grid.Colunas * Grid.Celula.Width + Grid.Margem_E + Grid.Margem_D
        Grid.Panel1.Height = Grid.Linhas * Grid.Celula.Height + Grid.Margem_S + Grid.Margem_I
    End Sub

    ''' <summary>
    ''' Disposes the three fonts the Grid currently holds. Each must be non-null, since calling
    ''' Dispose on Nothing raises a NullReferenceException. Its only caller assigns fresh fonts
    ''' right after, so the Grid is never left holding a disposed font.
    ''' </summary>
    Private Sub LiberaFontes(ByRef Grid As Ladder)
        Grid.FontePequena.Dispose()
        Grid.FonteMedia.Dispose()
        Grid.FonteGrande.Dispose()
    End Sub
    '------------------------------------------------------------------------------------------------------------------

    Public Sub Desenha_Coluna_Linha(ByVal Coluna_ As Short, ByVal Linha_ As Short, ByRef Grid As Ladder)
        ' Writes the 1-based column and row of a cell into a 50 by 10 box at the panel's top-left
        ' corner. The box is white with a black border, so it covers whatever is drawn there. It
        ' also overwrites the shared AreaDes with this small box, so any drawer called afterwards
        ' needs Desenha_simbolo to set AreaDes again.
        Dim Gp As Graphics = Grid.Panel1.CreateGraphics()
        AreaDes = New Rectangle(0, 0, 50, 10)

        Gp.FillRectangle(Brushes.White, AreaDes)
        Gp.DrawRectangle(Pens.Black, AreaDes)

        ' Stored columns and rows start at 0 and are shown from 1. Column 0 and row 4 display as
        ' "C:1  L:5".
        Gp.DrawString("C:" & (Coluna_ + 1) & "  L:" & (Linha_ + 1), Grid.FontePequena, Brushes.Blue, 0, 0)
        Gp.Dispose()

    End Sub

    ''' <summary>
    ''' Central entry for drawing one cell. It converts the column and row to pixels, stores the
    ''' cell in Grid.Celula and the symbol band in AreaDes, and for block-class symbols also fills
    ''' AreaDesBloco, then calls the drawer for the symbol's Tipo. Every private drawer reads those
    ''' shared values, so this must run before them. Types without a case here, such as
    ''' Parte_De_Bloco, draw nothing of their own; the block that owns those cells paints over them
    ''' through its taller AreaDesBloco.
    ''' </summary>
    Public Sub Desenha_simbolo(ByVal Coluna_ As Short, ByVal Linha_ As Short, ByRef Grid As Ladder)
        ' Example at zoom 2 with Coluna_ 3 and Linha_ 2: X = 80 * 3 + Margem_E = 240 + Margem_E,
        ' and Y = 40 * 2 + Margem_S = 80 + Margem_S.
        Grid.Celula.X = (Grid.Celula.Width * Coluna_) + Grid.Margem_E
        Grid.Celula.Y = (Grid.Celula.Height * Linha_) + Grid.Margem_S

        ' The band begins 15 pixels below the cell top and ends 5 pixels above its bottom. The
        ' operand label that Endereco_Do_Contato draws at Celula.Y + 2 sits in the 15 pixels above
        ' it.
        AreaDes = New Rectangle(Grid.Celula.X, Grid.Celula.Y + 15, Grid.Celula.Width, Grid.Celula.Height - 20)

        ' Classe, not Tipo, decides whether AreaDesBloco is refreshed. For any symbol of another
        ' class, the field keeps the rectangle of the last Bloco-class symbol drawn.
        If Grid.Simbolos(Coluna_, Linha_).Classe = enuClasse_do_simbolo.Bloco Then                                  'Caso a classe do simbolo seja Bloco
            ' Height is Altura cells tall. A block of Altura 3 at zoom 2 gets 3 * 40 = 120 pixels
            ' and covers its own row and the two below.
            AreaDesBloco = New Rectangle(Grid.Celula.X, Grid.Celula.Y, Grid.Celula.Width, Grid.Celula.Height * Grid.Simbolos(Coluna_, Linha_).Altura)
        End If


        ' Most drawers receive the column and row to fetch operands. Ligacao_H takes none, because
        ' it draws only from Grid.Celula and AreaDes as set above.
        Select Case Grid.Simbolos(Coluna_, Linha_).Tipo
            Case enuTipo_de_simbolo.Add : ADD(Coluna_, Linha_, Grid)
            Case enuTipo_de_simbolo.CTU : CTU(Coluna_, Linha_, Grid)
            Case enuTipo_de_simbolo.CTD : CTD(Coluna_, Linha_, Grid)
            Case enuTipo_de_simbolo.Div : DIV(Coluna_, Linha_, Grid)
            Case enuTipo_de_simbolo.EQ : EQ(Coluna_, Linha_, Grid)
            Case enuTipo_de_simbolo.GT : GT(Coluna_, Linha_, Grid)
            Case enuTipo_de_simbolo.LT : LT(Coluna_, Linha_, Grid)
            Case enuTipo_de_simbolo.MOVE : MOVE(Coluna_, Linha_, Grid)
            Case enuTipo_de_simbolo.MUL : MUL(Coluna_, Linha_, Grid)
            Case enuTipo_de_simbolo.REDE : Bloco_Network(Coluna_, Linha_, Grid)
            Case enuTipo_de_simbolo.PID : PID(Coluna_, Linha_, Grid)
            Case enuTipo_de_simbolo.RSD : Bloco_LeSD(Coluna_, Linha_, Grid)
            Case enuTipo_de_simbolo.RS : RS(Coluna_, Linha_, Grid)
            Case enuTipo_de_simbolo.IHM : IHM(Coluna_, Linha_, Grid)
            Case enuTipo_de_simbolo.SUBB : SUBB(Coluna_, Linha_, Grid)
            Case enuTipo_de_simbolo.TOF : TOF(Coluna_, Linha_, Grid)
            Case enuTipo_de_simbolo.TON : TON(Coluna_, Linha_, Grid)
            Case enuTipo_de_simbolo.WSD : Bloco_GravaSD(Coluna_, Linha_, Grid)
            Case enuTipo_de_simbolo.Saida : SAIDA(Coluna_, Linha_, Grid)
            Case enuTipo_de_simbolo.Comentario : Comentario(Coluna_, Linha_, Grid)
            Case enuTipo_de_simbolo.Linha_H : Ligacao_H(Grid)
            Case enuTipo_de_simbolo.NA : NA(Coluna_, Linha_, Grid)
            Case enuTipo_de_simbolo.NF : NF(Coluna_, Linha_, Grid)
            Case enuTipo_de_simbolo.NOP : NOP(Coluna_, Linha_, Grid)
            Case enuTipo_de_simbolo.CAL : Bloco_Call(Coluna_, Linha_, Grid)
            Case enuTipo_de_simbolo.ENDD : Bloco_END(Coluna_, Linha_, Grid)
            Case enuTipo_de_simbolo.BIT : Bloco_BIT(Coluna_, Linha_, Grid)
            Case enuTipo_de_simbolo.MOVX : Bloco_MoveX(Coluna_, Linha_, Grid)
            Case enuTipo_de_simbolo.PULSO : Bloco_PULSO(Coluna_, Linha_, Grid)

            Case enuTipo_de_simbolo.Conf_AD
        End Select
    End Sub


    ''' <summary>
    ''' Draws a normally open contact. Two vertical bars stand 20% of the band width apart around
    ''' its centre, with leads from the band edges to them. The operand label is then drawn above
    ''' the symbol through Endereco_Do_Contato. With a band 80 pixels wide, the bars sit at X + 32
    ''' and X + 48.
    ''' </summary>
    Private Sub NA(ByVal Col As Short, ByVal Lin As Short, ByRef Grid As Ladder)
        Dim Gp As Graphics = Grid.Panel1.CreateGraphics()
        ' Clearing the whole cell first erases any earlier symbol, highlight or label, so a
        ' contact can be redrawn in place whenever its monitored value changes.
        Gp.FillRectangle(Brushes.White, Grid.Celula)

        'Caso monitoramento_ =true, preencher o contato com cor conforme seu status (LR% de saida)
        If Grid.Monitoramento_ = True Then
            Dim ValorOp As New clsOperando
            ValorOp = CType(Grid.Simbolos(Col, Lin).Operandos(1), clsOperando)
            ' While monitoring, the first operand's ValorMonitorado picks the fill between the
            ' bars. A value of 1 gives light blue, -1 gives red, and any other value leaves it
            ' white. The fill goes down before the strokes, so the bars stay visible on top of it.
            If ValorOp.ValorMonitorado = 1 Then
                ' The fill starts at the centre minus 10% of the band width and is 20% wide. For a
                ' band of 80 that is X + 32 to X + 48, exactly between the two bars.
                Gp.FillRectangle(Brushes.LightBlue, New Rectangle(CInt(AreaDes.X + (AreaDes.Width / 2 - AreaDes.Width * 0.1)), AreaDes.Y, CInt(AreaDes.Width * 0.2), AreaDes.Height))
            ElseIf ValorOp.ValorMonitorado = -1 Then
                Gp.FillRectangle(Brushes.Red, New Rectangle(CInt(AreaDes.X + (AreaDes.Width / 2 - AreaDes.Width * 0.1)), AreaDes.Y, CInt(AreaDes.Width * 0.2), AreaDes.Height))

            End If
        End If

        ' Left lead runs from the band's left edge along its mid line to the left bar. With a
        ' 20-pixel band starting at Celula.Y + 15, that line lies at Celula.Y + 25.
        ponto1.X = AreaDes.X
        ponto1.Y = CInt(AreaDes.Y + AreaDes.Height / 2)
        ponto2.X = CInt(AreaDes.X + (AreaDes.Width / 2 - AreaDes.Width * 0.1))
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)

        ' Right lead mirrors the left one, from the right bar at the centre plus 10% to the band's
        ' right edge. There it meets the wire of the next cell at the same height.
        ponto1.X = CInt(AreaDes.X + (AreaDes.Width / 2 + AreaDes.Width * 0.1))
        ponto1.Y = CInt(AreaDes.Y + AreaDes.Height / 2)
        ponto2.X = AreaDes.X + AreaDes.Width
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)

        ' Both bars span the full band height, from AreaDes.Y to its bottom edge, so they are 20
        ' pixels tall at zoom 2.
        ponto1.X = CInt(AreaDes.X + (AreaDes.Width / 2 - AreaDes.Width * 0.1))
        ponto1.Y = AreaDes.Y
        ponto2.X = ponto1.X
        ponto2.Y = AreaDes.Y + AreaDes.Height
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)

        ponto1.X = CInt(AreaDes.X + (AreaDes.Width / 2 + AreaDes.Width * 0.1))
        ponto1.Y = AreaDes.Y
        ponto2.X = ponto1.X
        ponto2.Y = AreaDes.Y + AreaDes.Height
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)

        ' The label is drawn after all strokes. Endereco_Do_Contato opens its own Graphics on the
        ' same panel and reads the Grid.Celula set by Desenha_simbolo for this cell.
        Endereco_Do_Contato(Col, Lin, Grid)

        Gp.Dispose()

    End Sub

    ''' <summary>
    ''' Draws a normally closed contact: the same bars and leads as NA, plus a diagonal between
    ''' them. The operand label above it comes from Endereco_Do_Contato, as for NA.
    ''' </summary>
    Private Sub NF(ByVal Col As Short, ByVal Lin As Short, ByRef Grid As Ladder)

        Dim Gp As Graphics = Grid.Panel1.CreateGraphics()
        ' As in NA, the cell is wiped to white first so the diagonal and any earlier fill are
        ' replaced, not overdrawn.
        Gp.FillRectangle(Brushes.White, Grid.Celula)

        'Caso monitoramento_ =true, preencher o contato com cor conforme seu status (LR% de saida)
        If Grid.Monitoramento_ = True Then
            Dim ValorOp As New clsOperando
            ValorOp = CType(Grid.Simbolos(Col, Lin).Operandos(1), clsOperando)
            ' NF turns NA's test around. The light blue fill appears when the monitored value is
            ' 0, while -1 still shows red and any other value leaves it white.
            If ValorOp.ValorMonitorado = 0 Then
                Gp.FillRectangle(Brushes.LightBlue, New Rectangle(CInt(AreaDes.X + (AreaDes.Width / 2 - AreaDes.Width * 0.1)), AreaDes.Y, CInt(AreaDes.Width * 0.2), AreaDes.Height))
            ElseIf ValorOp.ValorMonitorado = -1 Then
                Gp.FillRectangle(Brushes.Red, New Rectangle(CInt(AreaDes.X + (AreaDes.Width / 2 - AreaDes.Width * 0.1)), AreaDes.Y, CInt(AreaDes.Width * 0.2), AreaDes.Height))

            End If
        End If

        ' Leads and bars use exactly NA's coordinates, so both kinds of contact sit on the same
        ' wire height and line up within a row.
        ponto1.X = AreaDes.X
        ponto1.Y = CInt(AreaDes.Y + AreaDes.Height / 2)
        ponto2.X = CInt(AreaDes.X + (AreaDes.Width / 2 - AreaDes.Width * 0.1))
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)

        ponto1.X = CInt(AreaDes.X + (AreaDes.Width / 2 + AreaDes.Width * 0.1))
        ponto1.Y = CInt(AreaDes.Y + AreaDes.Height / 2)
        ponto2.X = AreaDes.X + AreaDes.Width
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)

        ponto1.X = CInt(AreaDes.X + (AreaDes.Width / 2 - AreaDes.Width * 0.1))
        ponto1.Y = AreaDes.Y
        ponto2.X = ponto1.X
        ponto2.Y = AreaDes.Y + AreaDes.Height
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)

        ponto1.X = CInt(AreaDes.X + (AreaDes.Width / 2 + AreaDes.Width * 0.1))
        ponto1.Y = AreaDes.Y
        ponto2.X = ponto1.X
        ponto2.Y = AreaDes.Y + AreaDes.Height
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)

        ' The diagonal runs from the left bar at 90% of the band height up to the right bar at
        ' 10%. For an 80 by 20 band starting at Y', it goes from (X + 32, Y' + 18) to (X + 48, Y'
        ' + 2).
        ponto1.X = CInt(AreaDes.X + (AreaDes.Width / 2 - AreaDes.Width * 0.1))
        ponto1.Y = CInt(AreaDes.Y + AreaDes.Height - (0.1 * AreaDes.Height))
        ponto2.X = CInt(AreaDes.X + (AreaDes.Width / 2 + AreaDes.Width * 0.1))
        ponto2.Y = CInt(AreaDes.Y + (0.1 * AreaDes.Height))
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)

        Endereco_Do_Contato(Col, Lin, Grid)

        Gp.Dispose()

    End Sub

    ''' <summary>
    ''' Draws an output coil: a lead from the left edge, two facing half-ellipse arcs 30% of the
    ''' band width apart, then the operand label. Only the left lead is drawn; the band right of the
    ''' coil stays empty.
    ''' </summary>
    Private Sub SAIDA(ByVal Col As Short, ByVal Lin As Short, ByRef Grid As Ladder)

        ' ptos is the 6-pixel-wide box each arc is drawn in. Its Y and height are read from
        ' AreaDes at this point, so Desenha_simbolo must already have set AreaDes for this cell.
        ' Only its X changes between the two arcs.
        Dim ptos As Rectangle = New Rectangle(0, AreaDes.Y, 6, AreaDes.Height)

        Dim Gp As Graphics = Grid.Panel1.CreateGraphics()
        Gp.FillRectangle(Brushes.White, Grid.Celula)

        'Caso monitoramento_ =true, preencher o contato conforme seu status (LR% de saida)
        If Grid.Monitoramento_ = True Then
            Dim ValorOp As New clsOperando
            ValorOp = CType(Grid.Simbolos(Col, Lin).Operandos(1), clsOperando)
            If ValorOp.ValorMonitorado = 1 Then
                ' The monitored fill is an ellipse spanning the coil, 30% of the band wide. For a
                ' band of 80 it is 24 pixels wide, starting at X + 28. It uses the same 1 and -1
                ' colours as NA.
                Gp.FillEllipse(Brushes.LightBlue, New Rectangle(CInt(AreaDes.X + (AreaDes.Width / 2 - AreaDes.Width * 0.15)), AreaDes.Y, CInt(AreaDes.Width * 0.3), AreaDes.Height))
            ElseIf ValorOp.ValorMonitorado = -1 Then
                Gp.FillEllipse(Brushes.Red, New Rectangle(CInt(AreaDes.X + (AreaDes.Width / 2 - AreaDes.Width * 0.15)), AreaDes.Y, CInt(AreaDes.Width * 0.3), AreaDes.Height))

            End If
        End If

        ponto1.X = AreaDes.X
        ponto1.Y = CInt(AreaDes.Y + AreaDes.Height / 2)
        ' The lead stops where the left arc starts, at the centre minus 15% of the band width: X +
        ' 28 for a band of 80.
        ponto2.X = CInt(AreaDes.X + (AreaDes.Width / 2 - AreaDes.Width * 0.15))
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)

        ' GDI+ measures angles clockwise from the positive x-axis, so 90 degrees is the bottom of
        ' the box. Sweeping 180 degrees from there passes through the left side to the top, which
        ' draws the left half of the coil.
        ptos.X = CInt(AreaDes.X + (AreaDes.Width / 2 - AreaDes.Width * 0.15))
        Gp.DrawArc(Grid.Traco, ptos, 90, 180)
        ' The right arc's box is shifted so its right edge sits at the centre plus 15%: X + 52 - 6
        ' = X + 46 for a band of 80. The negative sweep from the bottom runs counterclockwise
        ' through the right side, which draws the right half.
        ptos.X = CInt(AreaDes.X + (AreaDes.Width / 2 + AreaDes.Width * 0.15) - ptos.Width)
        Gp.DrawArc(Grid.Traco, ptos, 90, -180)

        Endereco_Do_Contato(Col, Lin, Grid)

        Gp.Dispose()

    End Sub

    ''' <summary>
    ''' Draws a plain horizontal wire through the band's mid line, from edge to edge, after clearing
    ''' the cell. It takes no column or row and relies wholly on Grid.Celula and AreaDes as
    ''' Desenha_simbolo left them. No operand label is drawn.
    ''' </summary>
    Private Sub Ligacao_H(ByRef Grid As Ladder)
        Dim Gp As Graphics = Grid.Panel1.CreateGraphics()
        Gp.FillRectangle(Brushes.White, Grid.Celula)

        ponto1.X = AreaDes.X
        ponto1.Y = CInt(AreaDes.Y + AreaDes.Height / 2)
        ponto2.X = AreaDes.X + AreaDes.Width
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)

        Gp.Dispose()
    End Sub

    ''' <summary>
    ''' Draws an empty cell. It clears the cell, adds a short grey tick in column 0 that marks the
    ''' row on the left rail and, outside monitoring, redraws a neighbouring block when the cell
    ''' beside it is Parte_De_Bloco. A block writes its pin values into the columns beside it, so
    ''' this white fill may have just erased that text. NOP computes Grid.Celula itself because the
    ''' screen redraws call it directly, without Desenha_simbolo.
    ''' </summary>
    Private Sub NOP(ByVal Col As Short, ByVal Lin As Short, ByRef Grid As Ladder)
        Grid.Celula.X = (Grid.Celula.Width * Col) + Grid.Margem_E
        Grid.Celula.Y = (Grid.Celula.Height * Lin) + Grid.Margem_S

        ' These locals hide the module's ponto1 and ponto2, so drawing the tick leaves the shared
        ' points untouched.
        Dim ponto1, ponto2 As Point
        ' areaLinha repeats AreaDes's band formula locally, so NOP never writes the shared
        ' AreaDes.
        Dim areaLinha As New Rectangle(Grid.Celula.X, Grid.Celula.Y + 15, Grid.Celula.Width, Grid.Celula.Height - 20)

        Dim Gp As Graphics = Grid.Panel1.CreateGraphics()
        Gp.FillRectangle(Brushes.White, Grid.Celula)

        If Col = 0 Then                                      'Coluna 0, desenhar um tracinho indicando numero de linhas na ladder
            ponto1.X = Grid.Margem_E - 1
            ' The tick sits on the band's mid line: row top plus 15 plus half of Height - 20. At
            ' zoom 2, row 3 gives 3 * 40 + 15 + 10 + Margem_S = 145 + Margem_S. Coluna_Inicial
            ' uses the same Y for the row number. The tick runs from Margem_E - 1 to Margem_E +
            ' 10.
            ponto1.Y = CInt(Lin * Grid.Celula.Height + 15 + areaLinha.Height / 2 + Grid.Margem_S)
            ponto2.X = Grid.Margem_E + 10
            ponto2.Y = ponto1.Y
            ' Pens.DarkGray is a shared system pen, so it is used directly and not disposed.
            Gp.DrawLine(Pens.DarkGray, ponto1, ponto2)
        End If

        ' The neighbour redraw runs only outside monitoring. While monitoring,
        ' Redesenha_Simbolos_Da_Tela_Monitoramento draws blocks in a later pass, after all blank
        ' cells are cleared.
        If Grid.Monitoramento_ = False Then
            If Col > 0 Then
                ' The block row is recovered from the neighbour's No1, a node number of the form
                ' row * Colunas + column, so No1 \ Colunas gives the row. With 10 columns, a No1
                ' of 23 redraws row 2 in column Col - 1. Desenha_simbolo then rewrites
                ' Grid.Celula, AreaDes and AreaDesBloco for that cell.
                If Grid.Simbolos(Col - 1, Lin).Tipo = enuTipo_de_simbolo.Parte_De_Bloco Then Desenha_simbolo(CShort(Col - 1), CShort(Grid.Simbolos(Col - 1, Lin).No1 \ Grid.Colunas), Grid)                             'Caso o simbolo do da coluna anterior seja ":" redesenhar o mesmo ja que de alguma forma ele
            End If                                                       'enterno em conlito com o NOP
            If Col < Grid.Colunas Then
                If Grid.Simbolos(Col + 1, Lin).Tipo = enuTipo_de_simbolo.Parte_De_Bloco Then Desenha_simbolo(CShort(Col + 1), CShort(Grid.Simbolos(Col + 1, Lin).No1 \ Grid.Colunas), Grid)                                'Caso o simbolo do da coluna posterior seja ":" redesenhar o mesmo ja que de alguma forma ele
            End If                                                       'enterno em conlito com o NOP
        End If

        ' The Graphics is disposed only after the neighbour redraws, which open and dispose their
        ' own Graphics objects in the meantime.
        Gp.Dispose()
    End Sub

    ''' <summary>
    ''' Draws the ADD block over the whole AreaDesBloco. It has a box inset 15 pixels left and right
    ''' and 5 top and bottom, a title bar, EN and ENO wires on the symbol's own mid line, two input
    ''' pins and one output pin. Input values are right-aligned to the left of their pins and output
    ''' values left-aligned to the right, so both reach into the neighbouring columns.
    ''' </summary>
    Private Sub ADD(ByVal Col As Short, ByVal Lin As Short, ByRef Grid As Ladder)

        Dim Gp As Graphics = Grid.Panel1.CreateGraphics()
        Gp.FillRectangle(Brushes.White, AreaDesBloco)

        ' Worked example at zoom 3 with Altura 2: AreaDesBloco is 110 by 90, so the box is 80 by
        ' 80, starting 15 pixels in and 5 pixels down.
        Dim areaBloco As New Rectangle(AreaDesBloco.X + 15, AreaDesBloco.Y + 5, AreaDesBloco.Width - 30, AreaDesBloco.Height - 10)
        Gp.DrawRectangle(Grid.Traco, areaBloco)
        ' The title bar divider lies at 17% of the box height, CInt(0.17 * 80) = 14 pixels below
        ' the box top for an 80-pixel box.
        Gp.DrawLine(Grid.Traco, areaBloco.X, areaBloco.Y + CInt(areaBloco.Height * 0.17), areaBloco.X + areaBloco.Width, areaBloco.Y + CInt(areaBloco.Height * 0.17))

        ' The title is measured so it can be centred. tamanho is then reused as a scratch size by
        ' the later labels for their vertical offset.
        Dim tamanho As SizeF = Gp.MeasureString("ADD", Grid.FontePequena)
        ' The title is centred over AreaDesBloco rather than the inner box; both share one centre
        ' because the inset is 15 pixels on each side. The free width is halved with integer
        ' division, so centring is exact to within a pixel.
        Gp.DrawString("ADD", Grid.FontePequena, Brushes.Black, AreaDesBloco.X + CInt((AreaDesBloco.Width - tamanho.Width) \ 2), CSng(AreaDesBloco.Y + 6))

        ' The EN wire covers the band's first 15 pixels, from the cell edge to the box. It is
        ' drawn at AreaDes's mid line in the block's first row, so it lines up with contacts and
        ' wires on that row.
        ponto1.X = AreaDes.X
        ponto1.Y = CInt(AreaDes.Y + AreaDes.Height / 2)
        ponto2.X = AreaDes.X + 15
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        ' The EN label sits just inside the box, under the divider at 18.5% of its height:
        ' CInt(14.8) = 15 pixels down in an 80-pixel box.
        Gp.DrawString("EN", Grid.FontePequena, Brushes.Black, areaBloco.X, areaBloco.Y + CInt(areaBloco.Height * 0.185))

        ' The ENO wire mirrors EN on the right, over the band's last 15 pixels, ending at the cell
        ' edge where the next cell's wire begins.
        ponto1.X = AreaDes.X + AreaDes.Width - 15
        ponto1.Y = CInt(AreaDes.Y + AreaDes.Height / 2)
        ponto2.X = AreaDes.X + AreaDes.Width
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        ' ENO is measured so that its label can end exactly at the box's right edge.
        tamanho = Gp.MeasureString("ENO", Grid.FontePequena)
        Gp.DrawString("ENO", Grid.FontePequena, Brushes.Black, CInt(areaBloco.X + areaBloco.Width - tamanho.Width), areaBloco.Y + CInt(areaBloco.Height * 0.185))


        ' Input pin: a 3-pixel stub left of the box at 65% of its height, 52 pixels down for an
        ' 80-pixel box. The IN1 label sits just inside the box. Its vertical centring reuses
        ' tamanho from the last MeasureString, here the one for ENO.
        ponto1.X = areaBloco.X - 3
        ponto1.Y = CInt(areaBloco.Y + areaBloco.Height * 0.65)
        ponto2.X = areaBloco.X
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        Gp.DrawString("IN1", Grid.FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - tamanho.Height / 2)

        Dim conteudo_ As String

        Dim Op As clsOperando = CType(Grid.Simbolos(Col, Lin).Operandos(1), clsOperando)

        ' Monitoring shows "name=value" for every type except Constante, which shows only the
        ' name even while monitoring. Valor "X" with a monitored 42 shows "X=42".
        If Grid.Monitoramento_ = True Then
            If Op.Tipo <> enuTipos_De_Dados.Constante Then
                conteudo_ = Op.Valor & "=" & Op.ValorMonitorado
            Else
                conteudo_ = Op.Valor
            End If
        Else
            conteudo_ = Op.Valor
        End If

        tamanho = Gp.MeasureString(conteudo_, Grid.FontePequena)
        ' Moving ponto1.X left by the text width, and drawing one pixel further left, puts the
        ' text's right edge 1 pixel before the stub. With the box at cell X + 15 the stub starts
        ' at X + 12, so a 30-pixel value spans X - 19 to X + 11 and reaches into the previous
        ' column.
        ponto1.X = CInt(ponto1.X - tamanho.Width)
        Gp.DrawString(conteudo_, Grid.FontePequena, Brushes.Blue, CSng(ponto1.X - 1), ponto1.Y - tamanho.Height / 2)


        ponto1.X = areaBloco.X - 3
        ' The second input lies at 80% of the box height, 64 pixels down in an 80-pixel box, 12
        ' pixels below IN1.
        ponto1.Y = CInt(areaBloco.Y + areaBloco.Height * 0.8)
        ponto2.X = areaBloco.X
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        Gp.DrawString("IN2", Grid.FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - tamanho.Height / 2)

        Op = CType(Grid.Simbolos(Col, Lin).Operandos(2), clsOperando)
        If Grid.Monitoramento_ = True Then
            If Op.Tipo <> enuTipos_De_Dados.Constante Then
                conteudo_ = Op.Valor & "=" & Op.ValorMonitorado
            Else
                conteudo_ = Op.Valor
            End If
        Else
            conteudo_ = Op.Valor
        End If

        tamanho = Gp.MeasureString(conteudo_, Grid.FontePequena)
        ponto1.X = CInt(ponto1.X - tamanho.Width)
        Gp.DrawString(conteudo_, Grid.FontePequena, Brushes.Blue, CSng(ponto1.X - 1), ponto1.Y - tamanho.Height / 2)


        ' The output pin mirrors the inputs on the right at 65%. The OUT label is placed at
        ' ponto2.X - width - 3, which puts its right edge flush with the box edge.
        ponto1.X = areaBloco.X + areaBloco.Width
        ponto1.Y = CInt(areaBloco.Y + areaBloco.Height * 0.65)
        ponto2.X = areaBloco.X + areaBloco.Width + 3
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        tamanho = Gp.MeasureString("OUT", Grid.FontePequena)
        Gp.DrawString("OUT", Grid.FontePequena, Brushes.Black, ponto2.X - tamanho.Width - 3, ponto2.Y - tamanho.Height / 2)

        ' Operandos(3) feeds the right-hand pin. Its text follows the same monitoring rule as the
        ' inputs.
        Op = CType(Grid.Simbolos(Col, Lin).Operandos(3), clsOperando)
        If Grid.Monitoramento_ = True Then
            If Op.Tipo <> enuTipos_De_Dados.Constante Then
                conteudo_ = Op.Valor & "=" & Op.ValorMonitorado
            Else
                conteudo_ = Op.Valor
            End If
        Else
            conteudo_ = Op.Valor
        End If

        tamanho = Gp.MeasureString(conteudo_, Grid.FontePequena)
        ' Output text starts at ponto1.X + 3, the far end of the stub, and runs to the right into
        ' the next column.
        Gp.DrawString(conteudo_, Grid.FontePequena, Brushes.Blue, ponto1.X + 3, ponto1.Y - tamanho.Height / 2)


        Gp.Dispose()
    End Sub

    ''' <summary>
    ''' Draws the DIV block with ADD's layout. Operands 1 and 2 go on the left pins at 65% and 80%
    ''' of the box height, and operand 3 on the right pin at 65%. Only the title text differs.
    ''' </summary>
    Private Sub DIV(ByVal Col As Short, ByVal Lin As Short, ByRef Grid As Ladder)

        Dim Gp As Graphics = Grid.Panel1.CreateGraphics()
        Gp.FillRectangle(Brushes.White, AreaDesBloco)

        Dim areaBloco As New Rectangle(AreaDesBloco.X + 15, AreaDesBloco.Y + 5, AreaDesBloco.Width - 30, AreaDesBloco.Height - 10)
        Gp.DrawRectangle(Grid.Traco, areaBloco)
        Gp.DrawLine(Grid.Traco, areaBloco.X, areaBloco.Y + CInt(areaBloco.Height * 0.17), areaBloco.X + areaBloco.Width, areaBloco.Y + CInt(areaBloco.Height * 0.17))

        Dim tamanho As SizeF = Gp.MeasureString("DIV", Grid.FontePequena)
        ' Title centring halves the free width of AreaDesBloco with integer division and draws 6
        ' pixels below its top, above the divider.
        Gp.DrawString("DIV", Grid.FontePequena, Brushes.Black, AreaDesBloco.X + CInt((AreaDesBloco.Width - tamanho.Width) \ 2), CSng(AreaDesBloco.Y + 6))

        ponto1.X = AreaDes.X
        ponto1.Y = CInt(AreaDes.Y + AreaDes.Height / 2)
        ponto2.X = AreaDes.X + 15
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        Gp.DrawString("EN", Grid.FontePequena, Brushes.Black, areaBloco.X, areaBloco.Y + CInt(areaBloco.Height * 0.185))

        ponto1.X = AreaDes.X + AreaDes.Width - 15
        ponto1.Y = CInt(AreaDes.Y + AreaDes.Height / 2)
        ponto2.X = AreaDes.X + AreaDes.Width
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        tamanho = Gp.MeasureString("ENO", Grid.FontePequena)
        Gp.DrawString("ENO", Grid.FontePequena, Brushes.Black, CInt(areaBloco.X + areaBloco.Width - tamanho.Width), areaBloco.Y + CInt(areaBloco.Height * 0.185))


        ponto1.X = areaBloco.X - 3
        ponto1.Y = CInt(areaBloco.Y + areaBloco.Height * 0.65)
        ponto2.X = areaBloco.X
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        ' The IN1 label's vertical centring uses the height measured for ENO just before, since
        ' tamanho was last set there.
        Gp.DrawString("IN1", Grid.FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - tamanho.Height / 2)

        Dim conteudo_ As String

        Dim Op As clsOperando = CType(Grid.Simbolos(Col, Lin).Operandos(1), clsOperando)

        If Grid.Monitoramento_ = True Then
            If Op.Tipo <> enuTipos_De_Dados.Constante Then
                conteudo_ = Op.Valor & "=" & Op.ValorMonitorado
            Else
                conteudo_ = Op.Valor
            End If
        Else
            conteudo_ = Op.Valor
        End If

        tamanho = Gp.MeasureString(conteudo_, Grid.FontePequena)
        ' Right alignment against the stub makes longer operand names grow leftwards into the
        ' previous column, never into the box.
        ponto1.X = CInt(ponto1.X - tamanho.Width)
        Gp.DrawString(conteudo_, Grid.FontePequena, Brushes.Blue, CSng(ponto1.X - 1), ponto1.Y - tamanho.Height / 2)


        ponto1.X = areaBloco.X - 3
        ponto1.Y = CInt(areaBloco.Y + areaBloco.Height * 0.8)
        ponto2.X = areaBloco.X
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        Gp.DrawString("IN2", Grid.FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - tamanho.Height / 2)

        Op = CType(Grid.Simbolos(Col, Lin).Operandos(2), clsOperando)
        If Grid.Monitoramento_ = True Then
            If Op.Tipo <> enuTipos_De_Dados.Constante Then
                conteudo_ = Op.Valor & "=" & Op.ValorMonitorado
            Else
                conteudo_ = Op.Valor
            End If
        Else
            conteudo_ = Op.Valor
        End If

        tamanho = Gp.MeasureString(conteudo_, Grid.FontePequena)
        ponto1.X = CInt(ponto1.X - tamanho.Width)
        ' The second input value is measured again because its text differs from the first;
        ' reusing the old width would misplace the right edge.
        Gp.DrawString(conteudo_, Grid.FontePequena, Brushes.Blue, CSng(ponto1.X - 1), ponto1.Y - tamanho.Height / 2)


        ponto1.X = areaBloco.X + areaBloco.Width
        ponto1.Y = CInt(areaBloco.Y + areaBloco.Height * 0.65)
        ponto2.X = areaBloco.X + areaBloco.Width + 3
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        tamanho = Gp.MeasureString("OUT", Grid.FontePequena)
        Gp.DrawString("OUT", Grid.FontePequena, Brushes.Black, ponto2.X - tamanho.Width - 3, ponto2.Y - tamanho.Height / 2)

        Op = CType(Grid.Simbolos(Col, Lin).Operandos(3), clsOperando)
        If Grid.Monitoramento_ = True Then
            If Op.Tipo <> enuTipos_De_Dados.Constante Then
                conteudo_ = Op.Valor & "=" & Op.ValorMonitorado
            Else
                conteudo_ = Op.Valor
            End If
        Else
            conteudo_ = Op.Valor
        End If

        tamanho = Gp.MeasureString(conteudo_, Grid.FontePequena)
        ' The third operand's text starts 3 pixels past the box edge at the end of the OUT stub,
        ' on the same height as IN1's value.
        Gp.DrawString(conteudo_, Grid.FontePequena, Brushes.Blue, ponto1.X + 3, ponto1.Y - tamanho.Height / 2)


        Gp.Dispose()
    End Sub

    ''' <summary>
    ''' Draws the MUL block. Layout, pin heights and operand mapping match ADD, and only the title
    ''' changes.
    ''' </summary>
    Private Sub MUL(ByVal Col As Short, ByVal Lin As Short, ByRef Grid As Ladder)

        Dim Gp As Graphics = Grid.Panel1.CreateGraphics()
        Gp.FillRectangle(Brushes.White, AreaDesBloco)

        Dim areaBloco As New Rectangle(AreaDesBloco.X + 15, AreaDesBloco.Y + 5, AreaDesBloco.Width - 30, AreaDesBloco.Height - 10)
        Gp.DrawRectangle(Grid.Traco, areaBloco)
        Gp.DrawLine(Grid.Traco, areaBloco.X, areaBloco.Y + CInt(areaBloco.Height * 0.17), areaBloco.X + areaBloco.Width, areaBloco.Y + CInt(areaBloco.Height * 0.17))

        Dim tamanho As SizeF = Gp.MeasureString("MUL", Grid.FontePequena)
        ' The title is centred over AreaDesBloco and drawn 6 pixels below its top, above the
        ' divider at 17% of the inner box.
        Gp.DrawString("MUL", Grid.FontePequena, Brushes.Black, AreaDesBloco.X + CInt((AreaDesBloco.Width - tamanho.Width) \ 2), CSng(AreaDesBloco.Y + 6))

        ponto1.X = AreaDes.X
        ponto1.Y = CInt(AreaDes.Y + AreaDes.Height / 2)
        ponto2.X = AreaDes.X + 15
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        Gp.DrawString("EN", Grid.FontePequena, Brushes.Black, areaBloco.X, areaBloco.Y + CInt(areaBloco.Height * 0.185))

        ponto1.X = AreaDes.X + AreaDes.Width - 15
        ponto1.Y = CInt(AreaDes.Y + AreaDes.Height / 2)
        ponto2.X = AreaDes.X + AreaDes.Width
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        tamanho = Gp.MeasureString("ENO", Grid.FontePequena)
        Gp.DrawString("ENO", Grid.FontePequena, Brushes.Black, CInt(areaBloco.X + areaBloco.Width - tamanho.Width), areaBloco.Y + CInt(areaBloco.Height * 0.185))


        ponto1.X = areaBloco.X - 3
        ponto1.Y = CInt(areaBloco.Y + areaBloco.Height * 0.65)
        ponto2.X = areaBloco.X
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        Gp.DrawString("IN1", Grid.FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - tamanho.Height / 2)

        Dim conteudo_ As String

        Dim Op As clsOperando = CType(Grid.Simbolos(Col, Lin).Operandos(1), clsOperando)

        If Grid.Monitoramento_ = True Then
            If Op.Tipo <> enuTipos_De_Dados.Constante Then
                conteudo_ = Op.Valor & "=" & Op.ValorMonitorado
            Else
                conteudo_ = Op.Valor
            End If
        Else
            conteudo_ = Op.Valor
        End If

        ' Each displayed value is measured with the same font it is drawn in, so the right
        ' alignment against the stub matches the drawn text exactly.
        tamanho = Gp.MeasureString(conteudo_, Grid.FontePequena)
        ponto1.X = CInt(ponto1.X - tamanho.Width)
        Gp.DrawString(conteudo_, Grid.FontePequena, Brushes.Blue, CSng(ponto1.X - 1), ponto1.Y - tamanho.Height / 2)


        ponto1.X = areaBloco.X - 3
        ponto1.Y = CInt(areaBloco.Y + areaBloco.Height * 0.8)
        ponto2.X = areaBloco.X
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        Gp.DrawString("IN2", Grid.FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - tamanho.Height / 2)

        ' Operandos(2) belongs to the IN2 pin at 80% of the box height.
        Op = CType(Grid.Simbolos(Col, Lin).Operandos(2), clsOperando)
        If Grid.Monitoramento_ = True Then
            If Op.Tipo <> enuTipos_De_Dados.Constante Then
                conteudo_ = Op.Valor & "=" & Op.ValorMonitorado
            Else
                conteudo_ = Op.Valor
            End If
        Else
            conteudo_ = Op.Valor
        End If

        tamanho = Gp.MeasureString(conteudo_, Grid.FontePequena)
        ponto1.X = CInt(ponto1.X - tamanho.Width)
        Gp.DrawString(conteudo_, Grid.FontePequena, Brushes.Blue, CSng(ponto1.X - 1), ponto1.Y - tamanho.Height / 2)


        ponto1.X = areaBloco.X + areaBloco.Width
        ponto1.Y = CInt(areaBloco.Y + areaBloco.Height * 0.65)
        ponto2.X = areaBloco.X + areaBloco.Width + 3
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        tamanho = Gp.MeasureString("OUT", Grid.FontePequena)
        Gp.DrawString("OUT", Grid.FontePequena, Brushes.Black, ponto2.X - tamanho.Width - 3, ponto2.Y - tamanho.Height / 2)

        ' Operandos(3) belongs to the OUT pin on the right, level with IN1.
        Op = CType(Grid.Simbolos(Col, Lin).Operandos(3), clsOperando)
        If Grid.Monitoramento_ = True Then
            If Op.Tipo <> enuTipos_De_Dados.Constante Then
                conteudo_ = Op.Valor & "=" & Op.ValorMonitorado
            Else
                conteudo_ = Op.Valor
            End If
        Else
            conteudo_ = Op.Valor
        End If

        tamanho = Gp.MeasureString(conteudo_, Grid.FontePequena)
        Gp.DrawString(conteudo_, Grid.FontePequena, Brushes.Blue, ponto1.X + 3, ponto1.Y - tamanho.Height / 2)


        Gp.Dispose()
    End Sub

    ''' <summary>
    ''' Draws the block titled SUB with ADD's layout: two inputs from operands 1 and 2 on the left
    ''' and one output from operand 3 on the right.
    ''' </summary>
    Private Sub SUBB(ByVal Col As Short, ByVal Lin As Short, ByRef Grid As Ladder)

        Dim Gp As Graphics = Grid.Panel1.CreateGraphics()
        Gp.FillRectangle(Brushes.White, AreaDesBloco)

        ' Inner box inset is 15 pixels left and right, so the box is always 30 pixels narrower
        ' than the cell: 40, 50 or 80 pixels at zoom 1, 2 and 3.
        Dim areaBloco As New Rectangle(AreaDesBloco.X + 15, AreaDesBloco.Y + 5, AreaDesBloco.Width - 30, AreaDesBloco.Height - 10)
        Gp.DrawRectangle(Grid.Traco, areaBloco)
        Gp.DrawLine(Grid.Traco, areaBloco.X, areaBloco.Y + CInt(areaBloco.Height * 0.17), areaBloco.X + areaBloco.Width, areaBloco.Y + CInt(areaBloco.Height * 0.17))

        Dim tamanho As SizeF = Gp.MeasureString("SUB", Grid.FontePequena)
        Gp.DrawString("SUB", Grid.FontePequena, Brushes.Black, AreaDesBloco.X + CInt((AreaDesBloco.Width - tamanho.Width) \ 2), CSng(AreaDesBloco.Y + 6))

        ponto1.X = AreaDes.X
        ponto1.Y = CInt(AreaDes.Y + AreaDes.Height / 2)
        ponto2.X = AreaDes.X + 15
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        Gp.DrawString("EN", Grid.FontePequena, Brushes.Black, areaBloco.X, areaBloco.Y + CInt(areaBloco.Height * 0.185))

        ponto1.X = AreaDes.X + AreaDes.Width - 15
        ponto1.Y = CInt(AreaDes.Y + AreaDes.Height / 2)
        ponto2.X = AreaDes.X + AreaDes.Width
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        tamanho = Gp.MeasureString("ENO", Grid.FontePequena)
        Gp.DrawString("ENO", Grid.FontePequena, Brushes.Black, CInt(areaBloco.X + areaBloco.Width - tamanho.Width), areaBloco.Y + CInt(areaBloco.Height * 0.185))


        ponto1.X = areaBloco.X - 3
        ponto1.Y = CInt(areaBloco.Y + areaBloco.Height * 0.65)
        ponto2.X = areaBloco.X
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        Gp.DrawString("IN1", Grid.FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - tamanho.Height / 2)

        Dim conteudo_ As String

        Dim Op As clsOperando = CType(Grid.Simbolos(Col, Lin).Operandos(1), clsOperando)

        If Grid.Monitoramento_ = True Then
            If Op.Tipo <> enuTipos_De_Dados.Constante Then
                conteudo_ = Op.Valor & "=" & Op.ValorMonitorado
            Else
                conteudo_ = Op.Valor
            End If
        Else
            conteudo_ = Op.Valor
        End If

        ' As in ADD, the value ends one pixel left of the stub, which itself starts 3 pixels left
        ' of the box.
        tamanho = Gp.MeasureString(conteudo_, Grid.FontePequena)
        ponto1.X = CInt(ponto1.X - tamanho.Width)
        Gp.DrawString(conteudo_, Grid.FontePequena, Brushes.Blue, CSng(ponto1.X - 1), ponto1.Y - tamanho.Height / 2)

        ponto1.X = areaBloco.X - 3
        ponto1.Y = CInt(areaBloco.Y + areaBloco.Height * 0.8)
        ponto2.X = areaBloco.X
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        Gp.DrawString("IN2", Grid.FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - tamanho.Height / 2)

        Op = CType(Grid.Simbolos(Col, Lin).Operandos(2), clsOperando)
        If Grid.Monitoramento_ = True Then
            If Op.Tipo <> enuTipos_De_Dados.Constante Then
                conteudo_ = Op.Valor & "=" & Op.ValorMonitorado
            Else
                conteudo_ = Op.Valor
            End If
        Else
            conteudo_ = Op.Valor
        End If

        tamanho = Gp.MeasureString(conteudo_, Grid.FontePequena)
        ponto1.X = CInt(ponto1.X - tamanho.Width)
        Gp.DrawString(conteudo_, Grid.FontePequena, Brushes.Blue, CSng(ponto1.X - 1), ponto1.Y - tamanho.Height / 2)

        ponto1.X = areaBloco.X + areaBloco.Width
        ponto1.Y = CInt(areaBloco.Y + areaBloco.Height * 0.65)
        ponto2.X = areaBloco.X + areaBloco.Width + 3
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        tamanho = Gp.MeasureString("OUT", Grid.FontePequena)
        Gp.DrawString("OUT", Grid.FontePequena, Brushes.Black, ponto2.X - tamanho.Width - 3, ponto2.Y - tamanho.Height / 2)

        ' The output operand is read last and drawn to the right of the box, into the next column.
        Op = CType(Grid.Simbolos(Col, Lin).Operandos(3), clsOperando)
        If Grid.Monitoramento_ = True Then
            If Op.Tipo <> enuTipos_De_Dados.Constante Then
                conteudo_ = Op.Valor & "=" & Op.ValorMonitorado
            Else
                conteudo_ = Op.Valor
            End If
        Else
            conteudo_ = Op.Valor
        End If

        tamanho = Gp.MeasureString(conteudo_, Grid.FontePequena)
        Gp.DrawString(conteudo_, Grid.FontePequena, Brushes.Blue, ponto1.X + 3, ponto1.Y - tamanho.Height / 2)


        Gp.Dispose()
    End Sub

    ''' <summary>
    ''' Draws the MOVE block with one input pin, IN, at 65% from operand 1, and one output pin, OUT,
    ''' at 65% from operand 2. Both values sit on the same horizontal line on opposite sides of the
    ''' box.
    ''' </summary>
    Private Sub MOVE(ByVal Col As Short, ByVal Lin As Short, ByRef Grid As Ladder)

        Dim Gp As Graphics = Grid.Panel1.CreateGraphics()
        Gp.FillRectangle(Brushes.White, AreaDesBloco)

        Dim areaBloco As New Rectangle(AreaDesBloco.X + 15, AreaDesBloco.Y + 5, AreaDesBloco.Width - 30, AreaDesBloco.Height - 10)
        Gp.DrawRectangle(Grid.Traco, areaBloco)
        Gp.DrawLine(Grid.Traco, areaBloco.X, areaBloco.Y + CInt(areaBloco.Height * 0.17), areaBloco.X + areaBloco.Width, areaBloco.Y + CInt(areaBloco.Height * 0.17))

        Dim tamanho As SizeF = Gp.MeasureString("MOVE", Grid.FontePequena)
        Gp.DrawString("MOVE", Grid.FontePequena, Brushes.Black, AreaDesBloco.X + CInt((AreaDesBloco.Width - tamanho.Width) \ 2), CSng(AreaDesBloco.Y + 6))

        ponto1.X = AreaDes.X
        ponto1.Y = CInt(AreaDes.Y + AreaDes.Height / 2)
        ponto2.X = AreaDes.X + 15
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        Gp.DrawString("EN", Grid.FontePequena, Brushes.Black, areaBloco.X, areaBloco.Y + CInt(areaBloco.Height * 0.185))

        ponto1.X = AreaDes.X + AreaDes.Width - 15
        ponto1.Y = CInt(AreaDes.Y + AreaDes.Height / 2)
        ponto2.X = AreaDes.X + AreaDes.Width
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        tamanho = Gp.MeasureString("ENO", Grid.FontePequena)
        Gp.DrawString("ENO", Grid.FontePequena, Brushes.Black, CInt(areaBloco.X + areaBloco.Width - tamanho.Width), areaBloco.Y + CInt(areaBloco.Height * 0.185))


        ponto1.X = areaBloco.X - 3
        ponto1.Y = CInt(areaBloco.Y + areaBloco.Height * 0.65)
        ponto2.X = areaBloco.X
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        ' The IN label is centred vertically with the height of the ENO measurement, the last
        ' string measured before it.
        Gp.DrawString("IN", Grid.FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - tamanho.Height / 2)

        Dim conteudo_ As String

        Dim Op As clsOperando = CType(Grid.Simbolos(Col, Lin).Operandos(1), clsOperando)

        If Grid.Monitoramento_ = True Then
            If Op.Tipo <> enuTipos_De_Dados.Constante Then
                conteudo_ = Op.Valor & "=" & Op.ValorMonitorado
            Else
                conteudo_ = Op.Valor
            End If
        Else
            conteudo_ = Op.Valor
        End If

        tamanho = Gp.MeasureString(conteudo_, Grid.FontePequena)
        ponto1.X = CInt(ponto1.X - tamanho.Width)
        Gp.DrawString(conteudo_, Grid.FontePequena, Brushes.Blue, CSng(ponto1.X - 1), ponto1.Y - tamanho.Height / 2)


        ponto1.X = areaBloco.X + areaBloco.Width
        ponto1.Y = CInt(areaBloco.Y + areaBloco.Height * 0.65)
        ponto2.X = areaBloco.X + areaBloco.Width + 3
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        tamanho = Gp.MeasureString("OUT", Grid.FontePequena)
        Gp.DrawString("OUT", Grid.FontePequena, Brushes.Black, ponto2.X - tamanho.Width - 3, ponto2.Y - tamanho.Height / 2)

        ' Operandos(2) is the only right-hand value. It is read after the OUT label is placed, and
        ' drawn from the end of the stub.
        Op = CType(Grid.Simbolos(Col, Lin).Operandos(2), clsOperando)
        If Grid.Monitoramento_ = True Then
            If Op.Tipo <> enuTipos_De_Dados.Constante Then
                conteudo_ = Op.Valor & "=" & Op.ValorMonitorado
            Else
                conteudo_ = Op.Valor
            End If
        Else
            conteudo_ = Op.Valor
        End If

        tamanho = Gp.MeasureString(conteudo_, Grid.FontePequena)
        Gp.DrawString(conteudo_, Grid.FontePequena, Brushes.Blue, ponto1.X + 3, ponto1.Y - tamanho.Height / 2)


        Gp.Dispose()
    End Sub

    ''' <summary>
    ''' Draws the RS block. S and R sit on the left at 65% and 80% of the box height from operands 1
    ''' and 2, and Q sits on the right at 65% from operand 3. Pin positions equal ADD's; only the
    ''' labels differ.
    ''' </summary>
    Private Sub RS(ByVal Col As Short, ByVal Lin As Short, ByRef Grid As Ladder)

        Dim Gp As Graphics = Grid.Panel1.CreateGraphics()
        Gp.FillRectangle(Brushes.White, AreaDesBloco)

        Dim areaBloco As New Rectangle(AreaDesBloco.X + 15, AreaDesBloco.Y + 5, AreaDesBloco.Width - 30, AreaDesBloco.Height - 10)
        Gp.DrawRectangle(Grid.Traco, areaBloco)
        Gp.DrawLine(Grid.Traco, areaBloco.X, areaBloco.Y + CInt(areaBloco.Height * 0.17), areaBloco.X + areaBloco.Width, areaBloco.Y + CInt(areaBloco.Height * 0.17))

        Dim tamanho As SizeF = Gp.MeasureString("RS", Grid.FontePequena)
        Gp.DrawString("RS", Grid.FontePequena, Brushes.Black, AreaDesBloco.X + CInt((AreaDesBloco.Width - tamanho.Width) \ 2), CSng(AreaDesBloco.Y + 6))

        ponto1.X = AreaDes.X
        ponto1.Y = CInt(AreaDes.Y + AreaDes.Height / 2)
        ponto2.X = AreaDes.X + 15
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        Gp.DrawString("EN", Grid.FontePequena, Brushes.Black, areaBloco.X, areaBloco.Y + CInt(areaBloco.Height * 0.185))

        ponto1.X = AreaDes.X + AreaDes.Width - 15
        ponto1.Y = CInt(AreaDes.Y + AreaDes.Height / 2)
        ponto2.X = AreaDes.X + AreaDes.Width
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        tamanho = Gp.MeasureString("ENO", Grid.FontePequena)
        Gp.DrawString("ENO", Grid.FontePequena, Brushes.Black, CInt(areaBloco.X + areaBloco.Width - tamanho.Width), areaBloco.Y + CInt(areaBloco.Height * 0.185))

        ponto1.X = areaBloco.X - 3
        ponto1.Y = CInt(areaBloco.Y + areaBloco.Height * 0.65)
        ponto2.X = areaBloco.X
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        Gp.DrawString("S", Grid.FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - tamanho.Height / 2)

        Dim conteudo_ As String

        ' Operandos(1) belongs to the S pin, the upper input at 65% of the box height.
        Dim Op As clsOperando = CType(Grid.Simbolos(Col, Lin).Operandos(1), clsOperando)

        If Grid.Monitoramento_ = True Then
            If Op.Tipo <> enuTipos_De_Dados.Constante Then
                conteudo_ = Op.Valor & "=" & Op.ValorMonitorado
            Else
                conteudo_ = Op.Valor
            End If
        Else
            conteudo_ = Op.Valor
        End If

        tamanho = Gp.MeasureString(conteudo_, Grid.FontePequena)
        ponto1.X = CInt(ponto1.X - tamanho.Width)
        Gp.DrawString(conteudo_, Grid.FontePequena, Brushes.Blue, CSng(ponto1.X - 1), ponto1.Y - tamanho.Height / 2)


        ponto1.X = areaBloco.X - 3
        ponto1.Y = CInt(areaBloco.Y + areaBloco.Height * 0.8)
        ponto2.X = areaBloco.X
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        Gp.DrawString("R", Grid.FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - tamanho.Height / 2)

        ' Operandos(2) belongs to the R pin, 15% of the box height below S.
        Op = CType(Grid.Simbolos(Col, Lin).Operandos(2), clsOperando)
        If Grid.Monitoramento_ = True Then
            If Op.Tipo <> enuTipos_De_Dados.Constante Then
                conteudo_ = Op.Valor & "=" & Op.ValorMonitorado
            Else
                conteudo_ = Op.Valor
            End If
        Else
            conteudo_ = Op.Valor
        End If

        tamanho = Gp.MeasureString(conteudo_, Grid.FontePequena)
        ponto1.X = CInt(ponto1.X - tamanho.Width)
        Gp.DrawString(conteudo_, Grid.FontePequena, Brushes.Blue, CSng(ponto1.X - 1), ponto1.Y - tamanho.Height / 2)


        ponto1.X = areaBloco.X + areaBloco.Width
        ponto1.Y = CInt(areaBloco.Y + areaBloco.Height * 0.65)
        ponto2.X = areaBloco.X + areaBloco.Width + 3
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        ' Q is measured so its label ends at the box's right edge, as OUT does in ADD.
        tamanho = Gp.MeasureString("Q", Grid.FontePequena)
        Gp.DrawString("Q", Grid.FontePequena, Brushes.Black, ponto2.X - tamanho.Width - 3, ponto2.Y - tamanho.Height / 2)

        Op = CType(Grid.Simbolos(Col, Lin).Operandos(3), clsOperando)
        If Grid.Monitoramento_ = True Then
            If Op.Tipo <> enuTipos_De_Dados.Constante Then
                conteudo_ = Op.Valor & "=" & Op.ValorMonitorado
            Else
                conteudo_ = Op.Valor
            End If
        Else
            conteudo_ = Op.Valor
        End If

        tamanho = Gp.MeasureString(conteudo_, Grid.FontePequena)
        Gp.DrawString(conteudo_, Grid.FontePequena, Brushes.Blue, ponto1.X + 3, ponto1.Y - tamanho.Height / 2)

        Gp.Dispose()
    End Sub


    ''' <summary>
    ''' Draws the EQ comparison block with two inputs, IN1 at 65% and IN2 at 80% of the box height,
    ''' from operands 1 and 2. There is no right-hand operand pin; the ENO wire on the band's mid
    ''' line is the only output drawn.
    ''' </summary>
    Private Sub EQ(ByVal Col As Short, ByVal Lin As Short, ByRef Grid As Ladder)

        Dim Gp As Graphics = Grid.Panel1.CreateGraphics()
        Gp.FillRectangle(Brushes.White, AreaDesBloco)


        Dim areaBloco As New Rectangle(AreaDesBloco.X + 15, AreaDesBloco.Y + 5, AreaDesBloco.Width - 30, AreaDesBloco.Height - 10)
        Gp.DrawRectangle(Grid.Traco, areaBloco)
        Gp.DrawLine(Grid.Traco, areaBloco.X, areaBloco.Y + CInt(areaBloco.Height * 0.17), areaBloco.X + areaBloco.Width, areaBloco.Y + CInt(areaBloco.Height * 0.17))

        ' The free width is divided by 2 with integer division, so the two-letter title is centred
        ' to within a pixel.
        Dim tamanho As SizeF = Gp.MeasureString("EQ", Grid.FontePequena)
        Gp.DrawString("EQ", Grid.FontePequena, Brushes.Black, AreaDesBloco.X + CInt((AreaDesBloco.Width - tamanho.Width) \ 2), CSng(AreaDesBloco.Y + 6))

        ponto1.X = AreaDes.X
        ponto1.Y = CInt(AreaDes.Y + AreaDes.Height / 2)
        ponto2.X = AreaDes.X + 15
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        Gp.DrawString("EN", Grid.FontePequena, Brushes.Black, areaBloco.X, areaBloco.Y + CInt(areaBloco.Height * 0.185))

        ponto1.X = AreaDes.X + AreaDes.Width - 15
        ponto1.Y = CInt(AreaDes.Y + AreaDes.Height / 2)
        ponto2.X = AreaDes.X + AreaDes.Width
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        tamanho = Gp.MeasureString("ENO", Grid.FontePequena)
        Gp.DrawString("ENO", Grid.FontePequena, Brushes.Black, CInt(areaBloco.X + areaBloco.Width - tamanho.Width), areaBloco.Y + CInt(areaBloco.Height * 0.185))


        ponto1.X = areaBloco.X - 3
        ponto1.Y = CInt(areaBloco.Y + areaBloco.Height * 0.65)
        ponto2.X = areaBloco.X
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        Gp.DrawString("IN1", Grid.FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - tamanho.Height / 2)

        Dim conteudo_ As String

        ' Operandos(1) feeds IN1; its text ends one pixel left of the 3-pixel stub.
        Dim Op As clsOperando = CType(Grid.Simbolos(Col, Lin).Operandos(1), clsOperando)

        If Grid.Monitoramento_ = True Then
            If Op.Tipo <> enuTipos_De_Dados.Constante Then
                conteudo_ = Op.Valor & "=" & Op.ValorMonitorado
            Else
                conteudo_ = Op.Valor
            End If
        Else
            conteudo_ = Op.Valor
        End If

        tamanho = Gp.MeasureString(conteudo_, Grid.FontePequena)
        ponto1.X = CInt(ponto1.X - tamanho.Width)
        Gp.DrawString(conteudo_, Grid.FontePequena, Brushes.Blue, CSng(ponto1.X - 1), ponto1.Y - tamanho.Height / 2)

        ponto1.X = areaBloco.X - 3
        ponto1.Y = CInt(areaBloco.Y + areaBloco.Height * 0.8)
        ponto2.X = areaBloco.X
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        Gp.DrawString("IN2", Grid.FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - tamanho.Height / 2)

        ' Operandos(2) feeds IN2, 15% of the box height below IN1. With no output pin, this is the
        ' last operand read.
        Op = CType(Grid.Simbolos(Col, Lin).Operandos(2), clsOperando)
        If Grid.Monitoramento_ = True Then
            If Op.Tipo <> enuTipos_De_Dados.Constante Then
                conteudo_ = Op.Valor & "=" & Op.ValorMonitorado
            Else
                conteudo_ = Op.Valor
            End If
        Else
            conteudo_ = Op.Valor
        End If

        tamanho = Gp.MeasureString(conteudo_, Grid.FontePequena)
        ponto1.X = CInt(ponto1.X - tamanho.Width)
        Gp.DrawString(conteudo_, Grid.FontePequena, Brushes.Blue, CSng(ponto1.X - 1), ponto1.Y - tamanho.Height / 2)

        Gp.Dispose()
    End Sub
    ''' <summary>
    ''' Draws the GT comparison block with EQ's layout: IN1 and IN2 from operands 1 and 2 on the
    ''' left, and only the ENO wire on the right.
    ''' </summary>
    Private Sub GT(ByVal Col As Short, ByVal Lin As Short, ByRef Grid As Ladder)

        Dim Gp As Graphics = Grid.Panel1.CreateGraphics()
        Gp.FillRectangle(Brushes.White, AreaDesBloco)

        Dim areaBloco As New Rectangle(AreaDesBloco.X + 15, AreaDesBloco.Y + 5, AreaDesBloco.Width - 30, AreaDesBloco.Height - 10)
        Gp.DrawRectangle(Grid.Traco, areaBloco)
        Gp.DrawLine(Grid.Traco, areaBloco.X, areaBloco.Y + CInt(areaBloco.Height * 0.17), areaBloco.X + areaBloco.Width, areaBloco.Y + CInt(areaBloco.Height * 0.17))

        ' The title is centred over AreaDesBloco and drawn 6 pixels below its top.
        Dim tamanho As SizeF = Gp.MeasureString("GT", Grid.FontePequena)
        Gp.DrawString("GT", Grid.FontePequena, Brushes.Black, AreaDesBloco.X + CInt((AreaDesBloco.Width - tamanho.Width) \ 2), CSng(AreaDesBloco.Y + 6))

        ponto1.X = AreaDes.X
        ponto1.Y = CInt(AreaDes.Y + AreaDes.Height / 2)
        ponto2.X = AreaDes.X + 15
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        Gp.DrawString("EN", Grid.FontePequena, Brushes.Black, areaBloco.X, areaBloco.Y + CInt(areaBloco.Height * 0.185))

        ponto1.X = AreaDes.X + AreaDes.Width - 15
        ponto1.Y = CInt(AreaDes.Y + AreaDes.Height / 2)
        ponto2.X = AreaDes.X + AreaDes.Width
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        tamanho = Gp.MeasureString("ENO", Grid.FontePequena)
        Gp.DrawString("ENO", Grid.FontePequena, Brushes.Black, CInt(areaBloco.X + areaBloco.Width - tamanho.Width), areaBloco.Y + CInt(areaBloco.Height * 0.185))

        ponto1.X = areaBloco.X - 3
        ponto1.Y = CInt(areaBloco.Y + areaBloco.Height * 0.65)
        ponto2.X = areaBloco.X
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        Gp.DrawString("IN1", Grid.FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - tamanho.Height / 2)

        Dim conteudo_ As String

        ' Operandos(1) feeds IN1, drawn right-aligned left of the stub at 65% of the box height.
        Dim Op As clsOperando = CType(Grid.Simbolos(Col, Lin).Operandos(1), clsOperando)

        If Grid.Monitoramento_ = True Then
            If Op.Tipo <> enuTipos_De_Dados.Constante Then
                conteudo_ = Op.Valor & "=" & Op.ValorMonitorado
            Else
                conteudo_ = Op.Valor
            End If
        Else
            conteudo_ = Op.Valor
        End If

        tamanho = Gp.MeasureString(conteudo_, Grid.FontePequena)
        ponto1.X = CInt(ponto1.X - tamanho.Width)
        Gp.DrawString(conteudo_, Grid.FontePequena, Brushes.Blue, CSng(ponto1.X - 1), ponto1.Y - tamanho.Height / 2)

        ponto1.X = areaBloco.X - 3
        ponto1.Y = CInt(areaBloco.Y + areaBloco.Height * 0.8)
        ponto2.X = areaBloco.X
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        Gp.DrawString("IN2", Grid.FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - tamanho.Height / 2)

        ' Operandos(2) feeds IN2 at 80% of the box height. No operand is drawn to the right of the
        ' box.
        Op = CType(Grid.Simbolos(Col, Lin).Operandos(2), clsOperando)
        If Grid.Monitoramento_ = True Then
            If Op.Tipo <> enuTipos_De_Dados.Constante Then
                conteudo_ = Op.Valor & "=" & Op.ValorMonitorado
            Else
                conteudo_ = Op.Valor
            End If
        Else
            conteudo_ = Op.Valor
        End If

        tamanho = Gp.MeasureString(conteudo_, Grid.FontePequena)
        ponto1.X = CInt(ponto1.X - tamanho.Width)
        Gp.DrawString(conteudo_, Grid.FontePequena, Brushes.Blue, CSng(ponto1.X - 1), ponto1.Y - tamanho.Height / 2)

        Gp.Dispose()
    End Sub

    ''' <summary>
    ''' Draws the LT comparison block with EQ's layout: two inputs from operands 1 and 2 and no
    ''' right-hand operand pin.
    ''' </summary>
    Private Sub LT(ByVal Col As Short, ByVal Lin As Short, ByRef Grid As Ladder)

        Dim Gp As Graphics = Grid.Panel1.CreateGraphics()
        Gp.FillRectangle(Brushes.White, AreaDesBloco)

        Dim areaBloco As New Rectangle(AreaDesBloco.X + 15, AreaDesBloco.Y + 5, AreaDesBloco.Width - 30, AreaDesBloco.Height - 10)
        Gp.DrawRectangle(Grid.Traco, areaBloco)
        Gp.DrawLine(Grid.Traco, areaBloco.X, areaBloco.Y + CInt(areaBloco.Height * 0.17), areaBloco.X + areaBloco.Width, areaBloco.Y + CInt(areaBloco.Height * 0.17))

        Dim tamanho As SizeF = Gp.MeasureString("LT", Grid.FontePequena)
        Gp.DrawString("LT", Grid.FontePequena, Brushes.Black, AreaDesBloco.X + CInt((AreaDesBloco.Width - tamanho.Width) \ 2), CSng(AreaDesBloco.Y + 6))

        ponto1.X = AreaDes.X
        ponto1.Y = CInt(AreaDes.Y + AreaDes.Height / 2)
        ponto2.X = AreaDes.X + 15
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        Gp.DrawString("EN", Grid.FontePequena, Brushes.Black, areaBloco.X, areaBloco.Y + CInt(areaBloco.Height * 0.185))

        ponto1.X = AreaDes.X + AreaDes.Width - 15
        ponto1.Y = CInt(AreaDes.Y + AreaDes.Height / 2)
        ponto2.X = AreaDes.X + AreaDes.Width
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)

        ' ENO is measured so its label can be right-aligned to the box edge. The same measurement
        ' then gives the IN1 label its vertical offset.
        tamanho = Gp.MeasureString("ENO", Grid.FontePequena)
        Gp.DrawString("ENO", Grid.FontePequena, Brushes.Black, CInt(areaBloco.X + areaBloco.Width - tamanho.Width), areaBloco.Y + CInt(areaBloco.Height * 0.185))

        ponto1.X = areaBloco.X - 3
        ponto1.Y = CInt(areaBloco.Y + areaBloco.Height * 0.65)
        ponto2.X = areaBloco.X
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        Gp.DrawString("IN1", Grid.FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - tamanho.Height / 2)

        Dim conteudo_ As String

        Dim Op As clsOperando = CType(Grid.Simbolos(Col, Lin).Operandos(1), clsOperando)

        If Grid.Monitoramento_ = True Then
            If Op.Tipo <> enuTipos_De_Dados.Constante Then
                conteudo_ = Op.Valor & "=" & Op.ValorMonitorado
            Else
                conteudo_ = Op.Valor
            End If
        Else
            conteudo_ = Op.Valor
        End If

        tamanho = Gp.MeasureString(conteudo_, Grid.FontePequena)
        ponto1.X = CInt(ponto1.X - tamanho.Width)
        Gp.DrawString(conteudo_, Grid.FontePequena, Brushes.Blue, CSng(ponto1.X - 1), ponto1.Y - tamanho.Height / 2)

        ponto1.X = areaBloco.X - 3
        ponto1.Y = CInt(areaBloco.Y + areaBloco.Height * 0.8)
        ponto2.X = areaBloco.X
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        Gp.DrawString("IN2", Grid.FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - tamanho.Height / 2)

        ' Operandos(2) feeds IN2, the lower input at 80% of the box height.
        Op = CType(Grid.Simbolos(Col, Lin).Operandos(2), clsOperando)
        If Grid.Monitoramento_ = True Then
            If Op.Tipo <> enuTipos_De_Dados.Constante Then
                conteudo_ = Op.Valor & "=" & Op.ValorMonitorado
            Else
                conteudo_ = Op.Valor
            End If
        Else
            conteudo_ = Op.Valor
        End If

        tamanho = Gp.MeasureString(conteudo_, Grid.FontePequena)
        ponto1.X = CInt(ponto1.X - tamanho.Width)
        Gp.DrawString(conteudo_, Grid.FontePequena, Brushes.Blue, CSng(ponto1.X - 1), ponto1.Y - tamanho.Height / 2)

        Gp.Dispose()
    End Sub

    ''' <summary>
    ''' Draws the CTU counter block with three inputs and two outputs. CU, R and PV sit at 60%, 75%
    ''' and 90% of the box height, from operands 1 to 3. Q and CV sit on the right at 60% and 75%,
    ''' from operands 4 and 5. In an 80-pixel box, at zoom 3 with Altura 2, the inputs fall 48, 60
    ''' and 72 pixels below its top.
    ''' </summary>
    Private Sub CTU(ByVal Col As Short, ByVal Lin As Short, ByRef Grid As Ladder)

        Dim Gp As Graphics = Grid.Panel1.CreateGraphics()
        Gp.FillRectangle(Brushes.White, AreaDesBloco)

        Dim areaBloco As New Rectangle(AreaDesBloco.X + 15, AreaDesBloco.Y + 5, AreaDesBloco.Width - 30, AreaDesBloco.Height - 10)
        Gp.DrawRectangle(Grid.Traco, areaBloco)
        Gp.DrawLine(Grid.Traco, areaBloco.X, areaBloco.Y + CInt(areaBloco.Height * 0.17), areaBloco.X + areaBloco.Width, areaBloco.Y + CInt(areaBloco.Height * 0.17))

        Dim tamanho As SizeF = Gp.MeasureString("CTU", Grid.FontePequena)
        Gp.DrawString("CTU", Grid.FontePequena, Brushes.Black, AreaDesBloco.X + CInt((AreaDesBloco.Width - tamanho.Width) \ 2), CSng(AreaDesBloco.Y + 6))

        ponto1.X = AreaDes.X
        ponto1.Y = CInt(AreaDes.Y + AreaDes.Height / 2)
        ponto2.X = AreaDes.X + 15
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        Gp.DrawString("EN", Grid.FontePequena, Brushes.Black, areaBloco.X, areaBloco.Y + CInt(areaBloco.Height * 0.185))

        ponto1.X = AreaDes.X + AreaDes.Width - 15
        ponto1.Y = CInt(AreaDes.Y + AreaDes.Height / 2)
        ponto2.X = AreaDes.X + AreaDes.Width
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        tamanho = Gp.MeasureString("ENO", Grid.FontePequena)
        Gp.DrawString("ENO", Grid.FontePequena, Brushes.Black, CInt(areaBloco.X + areaBloco.Width - tamanho.Width), areaBloco.Y + CInt(areaBloco.Height * 0.185))

        ponto1.X = areaBloco.X - 3
        ' The first pin sits at 60% instead of ADD's 65%, so three inputs fit between the title
        ' bar and the box bottom with 15% between them.
        ponto1.Y = CInt(areaBloco.Y + areaBloco.Height * 0.6)
        ponto2.X = areaBloco.X
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        Gp.DrawString("CU", Grid.FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - tamanho.Height / 2)

        Dim conteudo_ As String

        Dim Op As clsOperando = CType(Grid.Simbolos(Col, Lin).Operandos(1), clsOperando)

        If Grid.Monitoramento_ = True Then
            If Op.Tipo <> enuTipos_De_Dados.Constante Then
                conteudo_ = Op.Valor & "=" & Op.ValorMonitorado
            Else
                conteudo_ = Op.Valor
            End If
        Else
            conteudo_ = Op.Valor
        End If

        tamanho = Gp.MeasureString(conteudo_, Grid.FontePequena)
        ponto1.X = CInt(ponto1.X - tamanho.Width)
        Gp.DrawString(conteudo_, Grid.FontePequena, Brushes.Blue, CSng(ponto1.X - 1), ponto1.Y - tamanho.Height / 2)

        ponto1.X = areaBloco.X - 3
        ponto1.Y = CInt(areaBloco.Y + areaBloco.Height * 0.75)
        ponto2.X = areaBloco.X
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        Gp.DrawString("R", Grid.FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - tamanho.Height / 2)

        ' Operandos(2) feeds the R pin at 75% of the box height.
        Op = CType(Grid.Simbolos(Col, Lin).Operandos(2), clsOperando)
        If Grid.Monitoramento_ = True Then
            If Op.Tipo <> enuTipos_De_Dados.Constante Then
                conteudo_ = Op.Valor & "=" & Op.ValorMonitorado
            Else
                conteudo_ = Op.Valor
            End If
        Else
            conteudo_ = Op.Valor
        End If

        tamanho = Gp.MeasureString(conteudo_, Grid.FontePequena)
        ponto1.X = CInt(ponto1.X - tamanho.Width)
        Gp.DrawString(conteudo_, Grid.FontePequena, Brushes.Blue, CSng(ponto1.X - 1), ponto1.Y - tamanho.Height / 2)

        ponto1.X = areaBloco.X - 3
        ponto1.Y = CInt(areaBloco.Y + areaBloco.Height * 0.9)
        ponto2.X = areaBloco.X
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        Gp.DrawString("PV", Grid.FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - tamanho.Height / 2)

        ' Operandos(3) feeds PV, the lowest pin at 90%, only 8 pixels above the bottom of an
        ' 80-pixel box.
        Op = CType(Grid.Simbolos(Col, Lin).Operandos(3), clsOperando)
        If Grid.Monitoramento_ = True Then
            If Op.Tipo <> enuTipos_De_Dados.Constante Then
                conteudo_ = Op.Valor & "=" & Op.ValorMonitorado
            Else
                conteudo_ = Op.Valor
            End If
        Else
            conteudo_ = Op.Valor
        End If

        tamanho = Gp.MeasureString(conteudo_, Grid.FontePequena)
        ponto1.X = CInt(ponto1.X - tamanho.Width)
        Gp.DrawString(conteudo_, Grid.FontePequena, Brushes.Blue, CSng(ponto1.X - 1), ponto1.Y - tamanho.Height / 2)

        ponto1.X = areaBloco.X + areaBloco.Width
        ponto1.Y = CInt(areaBloco.Y + areaBloco.Height * 0.6)
        ponto2.X = areaBloco.X + areaBloco.Width + 3
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        tamanho = Gp.MeasureString("Q", Grid.FontePequena)
        ' Q and CV use a -4 offset, so their labels end one pixel inside the box edge, one pixel
        ' further in than OUT in ADD.
        Gp.DrawString("Q", Grid.FontePequena, Brushes.Black, ponto2.X - tamanho.Width - 4, ponto2.Y - tamanho.Height / 2)

        Op = CType(Grid.Simbolos(Col, Lin).Operandos(4), clsOperando)
        If Grid.Monitoramento_ = True Then
            If Op.Tipo <> enuTipos_De_Dados.Constante Then
                conteudo_ = Op.Valor & "=" & Op.ValorMonitorado
            Else
                conteudo_ = Op.Valor
            End If
        Else
            conteudo_ = Op.Valor
        End If

        tamanho = Gp.MeasureString(conteudo_, Grid.FontePequena)
        ' Operandos(4) is drawn to the right of the box on the Q line, level with CU.
        Gp.DrawString(conteudo_, Grid.FontePequena, Brushes.Blue, ponto1.X + 3, ponto1.Y - tamanho.Height / 2)

        ponto1.X = areaBloco.X + areaBloco.Width
        ponto1.Y = CInt(areaBloco.Y + areaBloco.Height * 0.75)
        ponto2.X = areaBloco.X + areaBloco.Width + 3
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        tamanho = Gp.MeasureString("CV", Grid.FontePequena)
        Gp.DrawString("CV", Grid.FontePequena, Brushes.Black, ponto2.X - tamanho.Width - 4, ponto2.Y - tamanho.Height / 2)

        Op = CType(Grid.Simbolos(Col, Lin).Operandos(5), clsOperando)
        If Grid.Monitoramento_ = True Then
            If Op.Tipo <> enuTipos_De_Dados.Constante Then
                conteudo_ = Op.Valor & "=" & Op.ValorMonitorado
            Else
                conteudo_ = Op.Valor
            End If
        Else
            conteudo_ = Op.Valor
        End If

        tamanho = Gp.MeasureString(conteudo_, Grid.FontePequena)
        ' Operandos(5) is drawn to the right on the CV line, level with R.
        Gp.DrawString(conteudo_, Grid.FontePequena, Brushes.Blue, ponto1.X + 3, ponto1.Y - tamanho.Height / 2)
        Gp.Dispose()
    End Sub

    ''' <summary>
    ''' Draws the CTD counter block with CTU's layout. Inputs CD, LD and PV come from operands 1 to
    ''' 3 at 60%, 75% and 90%, and outputs Q and CV come from operands 4 and 5 at 60% and 75%.
    ''' </summary>
    Private Sub CTD(ByVal Col As Short, ByVal Lin As Short, ByRef Grid As Ladder)
        Dim Gp As Graphics = Grid.Panel1.CreateGraphics()
        Gp.FillRectangle(Brushes.White, AreaDesBloco)

        Dim areaBloco As New Rectangle(AreaDesBloco.X + 15, AreaDesBloco.Y + 5, AreaDesBloco.Width - 30, AreaDesBloco.Height - 10)
        Gp.DrawRectangle(Grid.Traco, areaBloco)
        Gp.DrawLine(Grid.Traco, areaBloco.X, areaBloco.Y + CInt(areaBloco.Height * 0.17), areaBloco.X + areaBloco.Width, areaBloco.Y + CInt(areaBloco.Height * 0.17))

        Dim tamanho As SizeF = Gp.MeasureString("CTD", Grid.FontePequena)
        Gp.DrawString("CTD", Grid.FontePequena, Brushes.Black, AreaDesBloco.X + CInt((AreaDesBloco.Width - tamanho.Width) \ 2), CSng(AreaDesBloco.Y + 6))

        ponto1.X = AreaDes.X
        ponto1.Y = CInt(AreaDes.Y + AreaDes.Height / 2)
        ponto2.X = AreaDes.X + 15
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        Gp.DrawString("EN", Grid.FontePequena, Brushes.Black, areaBloco.X, areaBloco.Y + CInt(areaBloco.Height * 0.185))

        ponto1.X = AreaDes.X + AreaDes.Width - 15
        ponto1.Y = CInt(AreaDes.Y + AreaDes.Height / 2)
        ponto2.X = AreaDes.X + AreaDes.Width
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        tamanho = Gp.MeasureString("ENO", Grid.FontePequena)
        Gp.DrawString("ENO", Grid.FontePequena, Brushes.Black, CInt(areaBloco.X + areaBloco.Width - tamanho.Width), areaBloco.Y + CInt(areaBloco.Height * 0.185))

        ponto1.X = areaBloco.X - 3
        ponto1.Y = CInt(areaBloco.Y + areaBloco.Height * 0.6)
        ponto2.X = areaBloco.X
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        ' CD is the first input at 60% of the box height, 48 pixels down in an 80-pixel box.
        Gp.DrawString("CD", Grid.FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - tamanho.Height / 2)

        Dim conteudo_ As String

        Dim Op As clsOperando = CType(Grid.Simbolos(Col, Lin).Operandos(1), clsOperando)

        If Grid.Monitoramento_ = True Then
            If Op.Tipo <> enuTipos_De_Dados.Constante Then
                conteudo_ = Op.Valor & "=" & Op.ValorMonitorado
            Else
                conteudo_ = Op.Valor
            End If
        Else
            conteudo_ = Op.Valor
        End If

        tamanho = Gp.MeasureString(conteudo_, Grid.FontePequena)
        ponto1.X = CInt(ponto1.X - tamanho.Width)
        Gp.DrawString(conteudo_, Grid.FontePequena, Brushes.Blue, CSng(ponto1.X - 1), ponto1.Y - tamanho.Height / 2)

        ponto1.X = areaBloco.X - 3
        ponto1.Y = CInt(areaBloco.Y + areaBloco.Height * 0.75)
        ponto2.X = areaBloco.X
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        Gp.DrawString("LD", Grid.FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - tamanho.Height / 2)

        Op = CType(Grid.Simbolos(Col, Lin).Operandos(2), clsOperando)
        If Grid.Monitoramento_ = True Then
            If Op.Tipo <> enuTipos_De_Dados.Constante Then
                conteudo_ = Op.Valor & "=" & Op.ValorMonitorado
            Else
                conteudo_ = Op.Valor
            End If
        Else
            conteudo_ = Op.Valor
        End If

        tamanho = Gp.MeasureString(conteudo_, Grid.FontePequena)
        ponto1.X = CInt(ponto1.X - tamanho.Width)
        Gp.DrawString(conteudo_, Grid.FontePequena, Brushes.Blue, CSng(ponto1.X - 1), ponto1.Y - tamanho.Height / 2)

        ponto1.X = areaBloco.X - 3
        ponto1.Y = CInt(areaBloco.Y + areaBloco.Height * 0.9)
        ponto2.X = areaBloco.X
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        Gp.DrawString("PV", Grid.FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - tamanho.Height / 2)

        ' Operandos(3) feeds PV at 90%, the lowest input of this block.
        Op = CType(Grid.Simbolos(Col, Lin).Operandos(3), clsOperando)
        If Grid.Monitoramento_ = True Then
            If Op.Tipo <> enuTipos_De_Dados.Constante Then
                conteudo_ = Op.Valor & "=" & Op.ValorMonitorado
            Else
                conteudo_ = Op.Valor
            End If
        Else
            conteudo_ = Op.Valor
        End If

        tamanho = Gp.MeasureString(conteudo_, Grid.FontePequena)
        ponto1.X = CInt(ponto1.X - tamanho.Width)
        Gp.DrawString(conteudo_, Grid.FontePequena, Brushes.Blue, CSng(ponto1.X - 1), ponto1.Y - tamanho.Height / 2)

        ponto1.X = areaBloco.X + areaBloco.Width
        ponto1.Y = CInt(areaBloco.Y + areaBloco.Height * 0.6)
        ponto2.X = areaBloco.X + areaBloco.Width + 3
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        tamanho = Gp.MeasureString("Q", Grid.FontePequena)
        Gp.DrawString("Q", Grid.FontePequena, Brushes.Black, ponto2.X - tamanho.Width - 4, ponto2.Y - tamanho.Height / 2)

        Op = CType(Grid.Simbolos(Col, Lin).Operandos(4), clsOperando)
        If Grid.Monitoramento_ = True Then
            If Op.Tipo <> enuTipos_De_Dados.Constante Then
                conteudo_ = Op.Valor & "=" & Op.ValorMonitorado
            Else
                conteudo_ = Op.Valor
            End If
        Else
            conteudo_ = Op.Valor
        End If

        tamanho = Gp.MeasureString(conteudo_, Grid.FontePequena)
        Gp.DrawString(conteudo_, Grid.FontePequena, Brushes.Blue, ponto1.X + 3, ponto1.Y - tamanho.Height / 2)

        ponto1.X = areaBloco.X + areaBloco.Width
        ponto1.Y = CInt(areaBloco.Y + areaBloco.Height * 0.75)
        ponto2.X = areaBloco.X + areaBloco.Width + 3
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        tamanho = Gp.MeasureString("CV", Grid.FontePequena)
        Gp.DrawString("CV", Grid.FontePequena, Brushes.Black, ponto2.X - tamanho.Width - 4, ponto2.Y - tamanho.Height / 2)

        ' Operandos(5) is the CV value, drawn from the end of the right stub level with LD.
        Op = CType(Grid.Simbolos(Col, Lin).Operandos(5), clsOperando)
        If Grid.Monitoramento_ = True Then
            If Op.Tipo <> enuTipos_De_Dados.Constante Then
                conteudo_ = Op.Valor & "=" & Op.ValorMonitorado
            Else
                conteudo_ = Op.Valor
            End If
        Else
            conteudo_ = Op.Valor
        End If

        tamanho = Gp.MeasureString(conteudo_, Grid.FontePequena)
        Gp.DrawString(conteudo_, Grid.FontePequena, Brushes.Blue, ponto1.X + 3, ponto1.Y - tamanho.Height / 2)

        Gp.Dispose()
    End Sub

    ''' <summary>
    ''' Draws the TOF timer block. Inputs IN and PT sit at 65% and 80% from operands 1 and 2, and
    ''' outputs Q and ET sit at the same heights on the right from operands 3 and 4, so each input
    ''' faces an output.
    ''' </summary>
    Private Sub TOF(ByVal Col As Short, ByVal Lin As Short, ByRef Grid As Ladder)

        Dim Gp As Graphics = Grid.Panel1.CreateGraphics()
        Gp.FillRectangle(Brushes.White, AreaDesBloco)

        Dim areaBloco As New Rectangle(AreaDesBloco.X + 15, AreaDesBloco.Y + 5, AreaDesBloco.Width - 30, AreaDesBloco.Height - 10)
        Gp.DrawRectangle(Grid.Traco, areaBloco)
        Gp.DrawLine(Grid.Traco, areaBloco.X, areaBloco.Y + CInt(areaBloco.Height * 0.17), areaBloco.X + areaBloco.Width, areaBloco.Y + CInt(areaBloco.Height * 0.17))

        Dim tamanho As SizeF = Gp.MeasureString("TOF", Grid.FontePequena)
        Gp.DrawString("TOF", Grid.FontePequena, Brushes.Black, AreaDesBloco.X + CInt((AreaDesBloco.Width - tamanho.Width) \ 2), CSng(AreaDesBloco.Y + 6))

        ponto1.X = AreaDes.X
        ponto1.Y = CInt(AreaDes.Y + AreaDes.Height / 2)
        ponto2.X = AreaDes.X + 15
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        Gp.DrawString("EN", Grid.FontePequena, Brushes.Black, areaBloco.X, areaBloco.Y + CInt(areaBloco.Height * 0.185))

        ponto1.X = AreaDes.X + AreaDes.Width - 15
        ponto1.Y = CInt(AreaDes.Y + AreaDes.Height / 2)
        ponto2.X = AreaDes.X + AreaDes.Width
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        tamanho = Gp.MeasureString("ENO", Grid.FontePequena)
        Gp.DrawString("ENO", Grid.FontePequena, Brushes.Black, CInt(areaBloco.X + areaBloco.Width - tamanho.Width), areaBloco.Y + CInt(areaBloco.Height * 0.185))


        ponto1.X = areaBloco.X - 3
        ponto1.Y = CInt(areaBloco.Y + areaBloco.Height * 0.65)
        ponto2.X = areaBloco.X
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        Gp.DrawString("IN", Grid.FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - tamanho.Height / 2)

        Dim conteudo_ As String

        Dim Op As clsOperando = CType(Grid.Simbolos(Col, Lin).Operandos(1), clsOperando)

        If Grid.Monitoramento_ = True Then
            If Op.Tipo <> enuTipos_De_Dados.Constante Then
                conteudo_ = Op.Valor & "=" & Op.ValorMonitorado
            Else
                conteudo_ = Op.Valor
            End If
        Else
            conteudo_ = Op.Valor
        End If

        tamanho = Gp.MeasureString(conteudo_, Grid.FontePequena)
        ponto1.X = CInt(ponto1.X - tamanho.Width)
        Gp.DrawString(conteudo_, Grid.FontePequena, Brushes.Blue, CSng(ponto1.X - 1), ponto1.Y - tamanho.Height / 2)


        ' PT sits at 80% of the box height, 64 pixels down in an 80-pixel box.
        ponto1.X = areaBloco.X - 3
        ponto1.Y = CInt(areaBloco.Y + areaBloco.Height * 0.8)
        ponto2.X = areaBloco.X
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        Gp.DrawString("PT", Grid.FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - tamanho.Height / 2)

        Op = CType(Grid.Simbolos(Col, Lin).Operandos(2), clsOperando)
        If Grid.Monitoramento_ = True Then
            If Op.Tipo <> enuTipos_De_Dados.Constante Then
                conteudo_ = Op.Valor & "=" & Op.ValorMonitorado
            Else
                conteudo_ = Op.Valor
            End If
        Else
            conteudo_ = Op.Valor
        End If

        tamanho = Gp.MeasureString(conteudo_, Grid.FontePequena)
        ponto1.X = CInt(ponto1.X - tamanho.Width)
        Gp.DrawString(conteudo_, Grid.FontePequena, Brushes.Blue, CSng(ponto1.X - 1), ponto1.Y - tamanho.Height / 2)

        ponto1.X = areaBloco.X + areaBloco.Width
        ponto1.Y = CInt(areaBloco.Y + areaBloco.Height * 0.65)
        ponto2.X = areaBloco.X + areaBloco.Width + 3
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        tamanho = Gp.MeasureString("Q", Grid.FontePequena)
        ' The Q label ends flush with the box edge here, as OUT does in ADD, because the offset is
        ' -3.
        Gp.DrawString("Q", Grid.FontePequena, Brushes.Black, ponto2.X - tamanho.Width - 3, ponto2.Y - tamanho.Height / 2)

        Op = CType(Grid.Simbolos(Col, Lin).Operandos(3), clsOperando)
        If Grid.Monitoramento_ = True Then
            If Op.Tipo <> enuTipos_De_Dados.Constante Then
                conteudo_ = Op.Valor & "=" & Op.ValorMonitorado
            Else
                conteudo_ = Op.Valor
            End If
        Else
            conteudo_ = Op.Valor
        End If

        tamanho = Gp.MeasureString(conteudo_, Grid.FontePequena)
        Gp.DrawString(conteudo_, Grid.FontePequena, Brushes.Blue, ponto1.X + 3, ponto1.Y - tamanho.Height / 2)

        ponto1.X = areaBloco.X + areaBloco.Width
        ponto1.Y = CInt(areaBloco.Y + areaBloco.Height * 0.8)
        ponto2.X = areaBloco.X + areaBloco.Width + 3
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        tamanho = Gp.MeasureString("ET", Grid.FontePequena)
        Gp.DrawString("ET", Grid.FontePequena, Brushes.Black, ponto2.X - tamanho.Width - 3, ponto2.Y - tamanho.Height / 2)

        ' Operandos(4) is the ET value, drawn right of the box level with PT.
        Op = CType(Grid.Simbolos(Col, Lin).Operandos(4), clsOperando)
        If Grid.Monitoramento_ = True Then
            If Op.Tipo <> enuTipos_De_Dados.Constante Then
                conteudo_ = Op.Valor & "=" & Op.ValorMonitorado
            Else
                conteudo_ = Op.Valor
            End If
        Else
            conteudo_ = Op.Valor
        End If

        tamanho = Gp.MeasureString(conteudo_, Grid.FontePequena)
        Gp.DrawString(conteudo_, Grid.FontePequena, Brushes.Blue, ponto1.X + 3, ponto1.Y - tamanho.Height / 2)

        Gp.Dispose()
    End Sub

    ''' <summary>
    ''' Draws the BIT block with three left pins and no right-hand operand. R/W, VAR and POS sit at
    ''' 55%, 70% and 85% of the box height, from operands 1 to 3. In an 80-pixel box they fall 44,
    ''' 56 and 68 pixels below its top.
    ''' </summary>
    Private Sub Bloco_BIT(ByVal Col As Short, ByVal Lin As Short, ByRef Grid As Ladder)

        Dim Gp As Graphics = Grid.Panel1.CreateGraphics()
        Gp.FillRectangle(Brushes.White, AreaDesBloco)

        Dim areabloco As New Rectangle(AreaDesBloco.X + 15, AreaDesBloco.Y + 5, AreaDesBloco.Width - 30, AreaDesBloco.Height - 10)
        Gp.DrawRectangle(Grid.Traco, areabloco)
        Gp.DrawLine(Grid.Traco, areabloco.X, areabloco.Y + CInt(areabloco.Height * 0.17), areabloco.X + areabloco.Width, areabloco.Y + CInt(areabloco.Height * 0.17))

        Dim tamanho As SizeF = Gp.MeasureString("BIT", Grid.FontePequena)
        Gp.DrawString("BIT", Grid.FontePequena, Brushes.Black, AreaDesBloco.X + CInt((AreaDesBloco.Width - tamanho.Width) \ 2), CSng(AreaDesBloco.Y + 6))

        ponto1.X = AreaDes.X
        ponto1.Y = CInt(AreaDes.Y + AreaDes.Height / 2)
        ponto2.X = AreaDes.X + 15
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        Gp.DrawString("EN", Grid.FontePequena, Brushes.Black, areabloco.X, areabloco.Y + CInt(areabloco.Height * 0.185))

        ponto1.X = AreaDes.X + AreaDes.Width - 15
        ponto1.Y = CInt(AreaDes.Y + AreaDes.Height / 2)
        ponto2.X = AreaDes.X + AreaDes.Width
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        tamanho = Gp.MeasureString("ENO", Grid.FontePequena)
        Gp.DrawString("ENO", Grid.FontePequena, Brushes.Black, CInt(areabloco.X + areabloco.Width - tamanho.Width), areabloco.Y + CInt(areabloco.Height * 0.185))

        ponto1.X = areabloco.X - 3
        ponto1.Y = CInt(areabloco.Y + areabloco.Height * 0.55)
        ponto2.X = areabloco.X
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        ' R/W is the first pin, starting just over half way down the box.
        Gp.DrawString("R/W", Grid.FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - tamanho.Height / 2)

        Dim conteudo_ As String

        Dim Op As clsOperando = CType(Grid.Simbolos(Col, Lin).Operandos(1), clsOperando)

        If Grid.Monitoramento_ = True Then
            If Op.Tipo <> enuTipos_De_Dados.Constante Then
                conteudo_ = Op.Valor & "=" & Op.ValorMonitorado
            Else
                conteudo_ = Op.Valor
            End If
        Else
            conteudo_ = Op.Valor
        End If

        tamanho = Gp.MeasureString(conteudo_, Grid.FontePequena)
        ponto1.X = CInt(ponto1.X - tamanho.Width)
        Gp.DrawString(conteudo_, Grid.FontePequena, Brushes.Blue, CSng(ponto1.X - 1), ponto1.Y - tamanho.Height / 2)

        ponto1.X = areabloco.X - 3
        ponto1.Y = CInt(areabloco.Y + areabloco.Height * 0.7)
        ponto2.X = areabloco.X
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        Gp.DrawString("VAR", Grid.FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - tamanho.Height / 2)

        ' Operandos(2) feeds the VAR pin at 70% of the box height.
        Op = CType(Grid.Simbolos(Col, Lin).Operandos(2), clsOperando)
        If Grid.Monitoramento_ = True Then
            If Op.Tipo <> enuTipos_De_Dados.Constante Then
                conteudo_ = Op.Valor & "=" & Op.ValorMonitorado
            Else
                conteudo_ = Op.Valor
            End If
        Else
            conteudo_ = Op.Valor
        End If

        tamanho = Gp.MeasureString(conteudo_, Grid.FontePequena)
        ponto1.X = CInt(ponto1.X - tamanho.Width)
        Gp.DrawString(conteudo_, Grid.FontePequena, Brushes.Blue, CSng(ponto1.X - 1), ponto1.Y - tamanho.Height / 2)

        ponto1.X = areabloco.X - 3
        ponto1.Y = CInt(areabloco.Y + areabloco.Height * 0.85)
        ponto2.X = areabloco.X
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        Gp.DrawString("POS", Grid.FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - tamanho.Height / 2)

        ' Operandos(3) feeds POS at 85%, the last value this block draws.
        Op = CType(Grid.Simbolos(Col, Lin).Operandos(3), clsOperando)
        If Grid.Monitoramento_ = True Then
            If Op.Tipo <> enuTipos_De_Dados.Constante Then
                conteudo_ = Op.Valor & "=" & Op.ValorMonitorado
            Else
                conteudo_ = Op.Valor
            End If
        Else
            conteudo_ = Op.Valor
        End If

        tamanho = Gp.MeasureString(conteudo_, Grid.FontePequena)
        ponto1.X = CInt(ponto1.X - tamanho.Width)
        Gp.DrawString(conteudo_, Grid.FontePequena, Brushes.Blue, CSng(ponto1.X - 1), ponto1.Y - tamanho.Height / 2)

        Gp.Dispose()
    End Sub

    ''' <summary>
    ''' Draws the MOVX block with four left pins and no right-hand operand. DIR, MAT, IND and VAR
    ''' sit at 45%, 60%, 75% and 90%, from operands 1 to 4. In an 80-pixel box the divider falls 14
    ''' pixels down and the pins 36, 48, 60 and 72 pixels down.
    ''' </summary>
    Private Sub Bloco_MoveX(ByVal Col As Short, ByVal Lin As Short, ByRef Grid As Ladder)

        Dim Gp As Graphics = Grid.Panel1.CreateGraphics()
        Gp.FillRectangle(Brushes.White, AreaDesBloco)

        Dim areabloco As New Rectangle(AreaDesBloco.X + 15, AreaDesBloco.Y + 5, AreaDesBloco.Width - 30, AreaDesBloco.Height - 10)
        Gp.DrawRectangle(Grid.Traco, areabloco)
        Gp.DrawLine(Grid.Traco, areabloco.X, areabloco.Y + CInt(areabloco.Height * 0.17), areabloco.X + areabloco.Width, areabloco.Y + CInt(areabloco.Height * 0.17))

        Dim tamanho As SizeF = Gp.MeasureString("MOVX", Grid.FontePequena)
        Gp.DrawString("MOVX", Grid.FontePequena, Brushes.Black, AreaDesBloco.X + CInt((AreaDesBloco.Width - tamanho.Width) \ 2), CSng(AreaDesBloco.Y + 6))

        ponto1.X = AreaDes.X
        ponto1.Y = CInt(AreaDes.Y + AreaDes.Height / 2)
        ponto2.X = AreaDes.X + 15
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        Gp.DrawString("EN", Grid.FontePequena, Brushes.Black, areabloco.X, areabloco.Y + CInt(areabloco.Height * 0.185))

        ponto1.X = AreaDes.X + AreaDes.Width - 15
        ponto1.Y = CInt(AreaDes.Y + AreaDes.Height / 2)
        ponto2.X = AreaDes.X + AreaDes.Width
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        tamanho = Gp.MeasureString("ENO", Grid.FontePequena)
        Gp.DrawString("ENO", Grid.FontePequena, Brushes.Black, CInt(areabloco.X + areabloco.Width - tamanho.Width), areabloco.Y + CInt(areabloco.Height * 0.185))


        ponto1.X = areabloco.X - 3
        ' DIR at 45% is the highest input in the 17% title layout, leaving 15% of the box between
        ' each of the four pins.
        ponto1.Y = CInt(areabloco.Y + areabloco.Height * 0.45)
        ponto2.X = areabloco.X
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        Gp.DrawString("DIR", Grid.FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - tamanho.Height / 2)

        Dim conteudo_ As String

        Dim Op As clsOperando = CType(Grid.Simbolos(Col, Lin).Operandos(1), clsOperando)

        If Grid.Monitoramento_ = True Then
            If Op.Tipo <> enuTipos_De_Dados.Constante Then
                conteudo_ = Op.Valor & "=" & Op.ValorMonitorado
            Else
                conteudo_ = Op.Valor
            End If
        Else
            conteudo_ = Op.Valor
        End If

        tamanho = Gp.MeasureString(conteudo_, Grid.FontePequena)
        ponto1.X = CInt(ponto1.X - tamanho.Width)
        Gp.DrawString(conteudo_, Grid.FontePequena, Brushes.Blue, CSng(ponto1.X - 1), ponto1.Y - tamanho.Height / 2)


        ponto1.X = areabloco.X - 3
        ponto1.Y = CInt(areabloco.Y + areabloco.Height * 0.6)
        ponto2.X = areabloco.X
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        Gp.DrawString("MAT", Grid.FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - tamanho.Height / 2)

        Op = CType(Grid.Simbolos(Col, Lin).Operandos(2), clsOperando)
        If Grid.Monitoramento_ = True Then
            If Op.Tipo <> enuTipos_De_Dados.Constante Then
                conteudo_ = Op.Valor & "=" & Op.ValorMonitorado
            Else
                conteudo_ = Op.Valor
            End If
        Else
            conteudo_ = Op.Valor
        End If

        tamanho = Gp.MeasureString(conteudo_, Grid.FontePequena)
        ponto1.X = CInt(ponto1.X - tamanho.Width)
        Gp.DrawString(conteudo_, Grid.FontePequena, Brushes.Blue, CSng(ponto1.X - 1), ponto1.Y - tamanho.Height / 2)

        ponto1.X = areabloco.X - 3
        ponto1.Y = CInt(areabloco.Y + areabloco.Height * 0.75)
        ponto2.X = areabloco.X
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        ' IND at 75% takes operand 3.
        Gp.DrawString("IND", Grid.FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - tamanho.Height / 2)

        Op = CType(Grid.Simbolos(Col, Lin).Operandos(3), clsOperando)
        If Grid.Monitoramento_ = True Then
            If Op.Tipo <> enuTipos_De_Dados.Constante Then
                conteudo_ = Op.Valor & "=" & Op.ValorMonitorado
            Else
                conteudo_ = Op.Valor
            End If
        Else
            conteudo_ = Op.Valor
        End If

        tamanho = Gp.MeasureString(conteudo_, Grid.FontePequena)
        ponto1.X = CInt(ponto1.X - tamanho.Width)
        Gp.DrawString(conteudo_, Grid.FontePequena, Brushes.Blue, CSng(ponto1.X - 1), ponto1.Y - tamanho.Height / 2)

        ponto1.X = areabloco.X - 3
        ponto1.Y = CInt(areabloco.Y + areabloco.Height * 0.9)
        ponto2.X = areabloco.X
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        Gp.DrawString("VAR", Grid.FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - tamanho.Height / 2)


        ' Operandos(4) feeds VAR at 90%, 8 pixels above the bottom of an 80-pixel box.
        Op = CType(Grid.Simbolos(Col, Lin).Operandos(4), clsOperando)
        If Grid.Monitoramento_ = True Then
            If Op.Tipo <> enuTipos_De_Dados.Constante Then
                conteudo_ = Op.Valor & "=" & Op.ValorMonitorado
            Else
                conteudo_ = Op.Valor
            End If
        Else
            conteudo_ = Op.Valor
        End If

        tamanho = Gp.MeasureString(conteudo_, Grid.FontePequena)
        ponto1.X = CInt(ponto1.X - tamanho.Width)
        Gp.DrawString(conteudo_, Grid.FontePequena, Brushes.Blue, CSng(ponto1.X - 1), ponto1.Y - tamanho.Height / 2)


        Gp.Dispose()
    End Sub

    ''' <summary>
    ''' Draws the block titled REDE with six left pins, COM, FUN, VLO, TAM, VRE and END, at 40% to
    ''' 90% of the box height in 10% steps, from operands 1 to 6. In a 110-pixel box they fall 44,
    ''' 55, 66, 77, 88 and 99 pixels below its top. The block has EN and ENO wires but no right-hand
    ''' operand.
    ''' </summary>
    Private Sub Bloco_Network(ByVal Col As Short, ByVal Lin As Short, ByRef Grid As Ladder)

        Dim Gp As Graphics = Grid.Panel1.CreateGraphics()
        Gp.FillRectangle(Brushes.White, AreaDesBloco)

        Dim areabloco As New Rectangle(AreaDesBloco.X + 15, AreaDesBloco.Y + 5, AreaDesBloco.Width - 30, AreaDesBloco.Height - 10)
        Gp.DrawRectangle(Grid.Traco, areabloco)
        ' This title bar is thinner, at 13% of the box height instead of 17%, so the first pin can
        ' sit at 40% below it. In a 110-pixel box the divider falls CInt(14.3) = 14 pixels down.
        Gp.DrawLine(Grid.Traco, areabloco.X, areabloco.Y + CInt(areabloco.Height * 0.13), areabloco.X + areabloco.Width, areabloco.Y + CInt(areabloco.Height * 0.13))

        Dim tamanho As SizeF = Gp.MeasureString("REDE", Grid.FontePequena)
        Gp.DrawString("REDE", Grid.FontePequena, Brushes.Black, AreaDesBloco.X + CInt((AreaDesBloco.Width - tamanho.Width) \ 2), CSng(AreaDesBloco.Y + 6))

        ponto1.X = AreaDes.X
        ponto1.Y = CInt(AreaDes.Y + AreaDes.Height / 2)
        ponto2.X = AreaDes.X + 15
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        ' EN and ENO labels sit at 13.5% to match the thinner title bar.
        Gp.DrawString("EN", Grid.FontePequena, Brushes.Black, areabloco.X, areabloco.Y + CInt(areabloco.Height * 0.135))

        ponto1.X = AreaDes.X + AreaDes.Width - 15
        ponto1.Y = CInt(AreaDes.Y + AreaDes.Height / 2)
        ponto2.X = AreaDes.X + AreaDes.Width
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        tamanho = Gp.MeasureString("ENO", Grid.FontePequena)
        Gp.DrawString("ENO", Grid.FontePequena, Brushes.Black, CInt(areabloco.X + areabloco.Width - tamanho.Width), areabloco.Y + CInt(areabloco.Height * 0.135))

        ponto1.X = areabloco.X - 3
        ponto1.Y = CInt(areabloco.Y + areabloco.Height * 0.4)
        ponto2.X = areabloco.X
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        Gp.DrawString("COM", Grid.FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - tamanho.Height / 2)

        Dim conteudo_ As String

        Dim Op As clsOperando = CType(Grid.Simbolos(Col, Lin).Operandos(1), clsOperando)

        If Grid.Monitoramento_ = True Then
            If Op.Tipo <> enuTipos_De_Dados.Constante Then
                conteudo_ = Op.Valor & "=" & Op.ValorMonitorado
            Else
                conteudo_ = Op.Valor
            End If
        Else
            conteudo_ = Op.Valor
        End If

        tamanho = Gp.MeasureString(conteudo_, Grid.FontePequena)
        ponto1.X = CInt(ponto1.X - tamanho.Width)
        Gp.DrawString(conteudo_, Grid.FontePequena, Brushes.Blue, CSng(ponto1.X - 1), ponto1.Y - tamanho.Height / 2)


        ponto1.X = areabloco.X - 3
        ponto1.Y = CInt(areabloco.Y + areabloco.Height * 0.5)
        ponto2.X = areabloco.X
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        Gp.DrawString("FUN", Grid.FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - tamanho.Height / 2)

        Op = CType(Grid.Simbolos(Col, Lin).Operandos(2), clsOperando)
        If Grid.Monitoramento_ = True Then
            If Op.Tipo <> enuTipos_De_Dados.Constante Then
                conteudo_ = Op.Valor & "=" & Op.ValorMonitorado
            Else
                conteudo_ = Op.Valor
            End If
        Else
            conteudo_ = Op.Valor
        End If

        tamanho = Gp.MeasureString(conteudo_, Grid.FontePequena)
        ponto1.X = CInt(ponto1.X - tamanho.Width)
        Gp.DrawString(conteudo_, Grid.FontePequena, Brushes.Blue, CSng(ponto1.X - 1), ponto1.Y - tamanho.Height / 2)

        ponto1.X = areabloco.X - 3
        ponto1.Y = CInt(areabloco.Y + areabloco.Height * 0.6)
        ponto2.X = areabloco.X
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        Gp.DrawString("VLO", Grid.FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - tamanho.Height / 2)

        Op = CType(Grid.Simbolos(Col, Lin).Operandos(3), clsOperando)
        If Grid.Monitoramento_ = True Then
            If Op.Tipo <> enuTipos_De_Dados.Constante Then
                conteudo_ = Op.Valor & "=" & Op.ValorMonitorado
            Else
                conteudo_ = Op.Valor
            End If
        Else
            conteudo_ = Op.Valor
        End If

        tamanho = Gp.MeasureString(conteudo_, Grid.FontePequena)
        ponto1.X = CInt(ponto1.X - tamanho.Width)
        Gp.DrawString(conteudo_, Grid.FontePequena, Brushes.Blue, CSng(ponto1.X - 1), ponto1.Y - tamanho.Height / 2)

        ponto1.X = areabloco.X - 3
        ponto1.Y = CInt(areabloco.Y + areabloco.Height * 0.7)
        ponto2.X = areabloco.X
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        Gp.DrawString("TAM", Grid.FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - tamanho.Height / 2)


        Op = CType(Grid.Simbolos(Col, Lin).Operandos(4), clsOperando)
        If Grid.Monitoramento_ = True Then
            If Op.Tipo <> enuTipos_De_Dados.Constante Then
                conteudo_ = Op.Valor & "=" & Op.ValorMonitorado
            Else
                conteudo_ = Op.Valor
            End If
        Else
            conteudo_ = Op.Valor
        End If

        tamanho = Gp.MeasureString(conteudo_, Grid.FontePequena)
        ponto1.X = CInt(ponto1.X - tamanho.Width)
        Gp.DrawString(conteudo_, Grid.FontePequena, Brushes.Blue, CSng(ponto1.X - 1), ponto1.Y - tamanho.Height / 2)

        ponto1.X = areabloco.X - 3
        ponto1.Y = CInt(areabloco.Y + areabloco.Height * 0.8)
        ponto2.X = areabloco.X
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        Gp.DrawString("VRE", Grid.FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - tamanho.Height / 2)

        Op = CType(Grid.Simbolos(Col, Lin).Operandos(5), clsOperando)
        If Grid.Monitoramento_ = True Then
            If Op.Tipo <> enuTipos_De_Dados.Constante Then
                conteudo_ = Op.Valor & "=" & Op.ValorMonitorado
            Else
                conteudo_ = Op.Valor
            End If
        Else
            conteudo_ = Op.Valor
        End If

        tamanho = Gp.MeasureString(conteudo_, Grid.FontePequena)
        ponto1.X = CInt(ponto1.X - tamanho.Width)
        Gp.DrawString(conteudo_, Grid.FontePequena, Brushes.Blue, CSng(ponto1.X - 1), ponto1.Y - tamanho.Height / 2)

        ponto1.X = areabloco.X - 3
        ponto1.Y = CInt(areabloco.Y + areabloco.Height * 0.9)
        ponto2.X = areabloco.X
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        Gp.DrawString("END", Grid.FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - tamanho.Height / 2)

        ' Operandos(6) feeds END at 90%, the last of the six pins.
        Op = CType(Grid.Simbolos(Col, Lin).Operandos(6), clsOperando)
        If Grid.Monitoramento_ = True Then
            If Op.Tipo <> enuTipos_De_Dados.Constante Then
                conteudo_ = Op.Valor & "=" & Op.ValorMonitorado
            Else
                conteudo_ = Op.Valor
            End If
        Else
            conteudo_ = Op.Valor
        End If

        tamanho = Gp.MeasureString(conteudo_, Grid.FontePequena)
        ponto1.X = CInt(ponto1.X - tamanho.Width)
        Gp.DrawString(conteudo_, Grid.FontePequena, Brushes.Blue, CSng(ponto1.X - 1), ponto1.Y - tamanho.Height / 2)

        Gp.Dispose()
    End Sub

    ''' <summary>
    ''' Draws the block titled CONF A/D with three left pins, ENT, FE and FIL, at 50%, 65% and 80%
    ''' of the box height, from operands 1 to 3. It has no right-hand operand pin.
    ''' </summary>
    Private Sub Bloco_Conf_AD(ByVal Col As Short, ByVal Lin As Short, ByRef Grid As Ladder)

        Dim Gp As Graphics = Grid.Panel1.CreateGraphics()
        Gp.FillRectangle(Brushes.White, AreaDesBloco)

        Dim areabloco As New Rectangle(AreaDesBloco.X + 15, AreaDesBloco.Y + 5, AreaDesBloco.Width - 30, AreaDesBloco.Height - 10)
        Gp.DrawRectangle(Grid.Traco, areabloco)
        Gp.DrawLine(Grid.Traco, areabloco.X, areabloco.Y + CInt(areabloco.Height * 0.17), areabloco.X + areabloco.Width, areabloco.Y + CInt(areabloco.Height * 0.17))

        Dim tamanho As SizeF = Gp.MeasureString("CONF A/D", Grid.FontePequena)
        Gp.DrawString("CONF A/D", Grid.FontePequena, Brushes.Black, AreaDesBloco.X + CInt((AreaDesBloco.Width - tamanho.Width) \ 2), CSng(AreaDesBloco.Y + 6))

        ponto1.X = AreaDes.X
        ponto1.Y = CInt(AreaDes.Y + AreaDes.Height / 2)
        ponto2.X = AreaDes.X + 15
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        Gp.DrawString("EN", Grid.FontePequena, Brushes.Black, areabloco.X, areabloco.Y + CInt(areabloco.Height * 0.185))

        ponto1.X = AreaDes.X + AreaDes.Width - 15
        ponto1.Y = CInt(AreaDes.Y + AreaDes.Height / 2)
        ponto2.X = AreaDes.X + AreaDes.Width
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        tamanho = Gp.MeasureString("ENO", Grid.FontePequena)
        Gp.DrawString("ENO", Grid.FontePequena, Brushes.Black, CInt(areabloco.X + areabloco.Width - tamanho.Width), areabloco.Y + CInt(areabloco.Height * 0.185))

        ponto1.X = areabloco.X - 3
        ponto1.Y = CInt(areabloco.Y + areabloco.Height * 0.5)
        ponto2.X = areabloco.X
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        ' ENT is the first input at the middle of the box, 40 pixels down in an 80-pixel box.
        Gp.DrawString("ENT", Grid.FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - tamanho.Height / 2)

        Dim conteudo_ As String

        Dim Op As clsOperando = CType(Grid.Simbolos(Col, Lin).Operandos(1), clsOperando)

        If Grid.Monitoramento_ = True Then
            If Op.Tipo <> enuTipos_De_Dados.Constante Then
                conteudo_ = Op.Valor & "=" & Op.ValorMonitorado
            Else
                conteudo_ = Op.Valor
            End If
        Else
            conteudo_ = Op.Valor
        End If

        tamanho = Gp.MeasureString(conteudo_, Grid.FontePequena)
        ponto1.X = CInt(ponto1.X - tamanho.Width)
        Gp.DrawString(conteudo_, Grid.FontePequena, Brushes.Blue, CSng(ponto1.X - 1), ponto1.Y - tamanho.Height / 2)

        ponto1.X = areabloco.X - 3
        ponto1.Y = CInt(areabloco.Y + areabloco.Height * 0.65)
        ponto2.X = areabloco.X
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        Gp.DrawString("FE", Grid.FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - tamanho.Height / 2)

        ' Operandos(2) feeds FE at 65%.
        Op = CType(Grid.Simbolos(Col, Lin).Operandos(2), clsOperando)
        If Grid.Monitoramento_ = True Then
            If Op.Tipo <> enuTipos_De_Dados.Constante Then
                conteudo_ = Op.Valor & "=" & Op.ValorMonitorado
            Else
                conteudo_ = Op.Valor
            End If
        Else
            conteudo_ = Op.Valor
        End If

        tamanho = Gp.MeasureString(conteudo_, Grid.FontePequena)
        ponto1.X = CInt(ponto1.X - tamanho.Width)
        Gp.DrawString(conteudo_, Grid.FontePequena, Brushes.Blue, CSng(ponto1.X - 1), ponto1.Y - tamanho.Height / 2)


        ponto1.X = areabloco.X - 3
        ponto1.Y = CInt(areabloco.Y + areabloco.Height * 0.8)
        ponto2.X = areabloco.X
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        Gp.DrawString("FIL", Grid.FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - tamanho.Height / 2)

        ' Operandos(3) feeds FIL at 80%, the lowest pin.
        Op = CType(Grid.Simbolos(Col, Lin).Operandos(3), clsOperando)
        If Grid.Monitoramento_ = True Then
            If Op.Tipo <> enuTipos_De_Dados.Constante Then
                conteudo_ = Op.Valor & "=" & Op.ValorMonitorado
            Else
                conteudo_ = Op.Valor
            End If
        Else
            conteudo_ = Op.Valor
        End If

        tamanho = Gp.MeasureString(conteudo_, Grid.FontePequena)
        ponto1.X = CInt(ponto1.X - tamanho.Width)
        Gp.DrawString(conteudo_, Grid.FontePequena, Brushes.Blue, CSng(ponto1.X - 1), ponto1.Y - tamanho.Height / 2)

        Gp.Dispose()
    End Sub

    ''' <summary>
    ''' Draws the TON timer block with TOF's pins. IN and PT on the left take operands 1 and 2, and
    ''' Q and ET on the right take operands 3 and 4, at 65% and 80% of the box height.
    ''' </summary>
    Private Sub TON(ByVal Col As Short, ByVal Lin As Short, ByRef Grid As Ladder)

        Dim Gp As Graphics = Grid.Panel1.CreateGraphics()
        Gp.FillRectangle(Brushes.White, AreaDesBloco)

        Dim areaBloco As New Rectangle(AreaDesBloco.X + 15, AreaDesBloco.Y + 5, AreaDesBloco.Width - 30, AreaDesBloco.Height - 10)
        Gp.DrawRectangle(Grid.Traco, areaBloco)
        Gp.DrawLine(Grid.Traco, areaBloco.X, areaBloco.Y + CInt(areaBloco.Height * 0.17), areaBloco.X + areaBloco.Width, areaBloco.Y + CInt(areaBloco.Height * 0.17))

        Dim tamanho As SizeF = Gp.MeasureString("TON", Grid.FontePequena)
        Gp.DrawString("TON", Grid.FontePequena, Brushes.Black, AreaDesBloco.X + CInt((AreaDesBloco.Width - tamanho.Width) \ 2), CSng(AreaDesBloco.Y + 6))

        ponto1.X = AreaDes.X
        ponto1.Y = CInt(AreaDes.Y + AreaDes.Height / 2)
        ponto2.X = AreaDes.X + 15
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        Gp.DrawString("EN", Grid.FontePequena, Brushes.Black, areaBloco.X, areaBloco.Y + CInt(areaBloco.Height * 0.185))

        ponto1.X = AreaDes.X + AreaDes.Width - 15
        ponto1.Y = CInt(AreaDes.Y + AreaDes.Height / 2)
        ponto2.X = AreaDes.X + AreaDes.Width
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        tamanho = Gp.MeasureString("ENO", Grid.FontePequena)
        Gp.DrawString("ENO", Grid.FontePequena, Brushes.Black, CInt(areaBloco.X + areaBloco.Width - tamanho.Width), areaBloco.Y + CInt(areaBloco.Height * 0.185))

        ponto1.X = areaBloco.X - 3
        ponto1.Y = CInt(areaBloco.Y + areaBloco.Height * 0.65)
        ponto2.X = areaBloco.X
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        Gp.DrawString("IN", Grid.FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - tamanho.Height / 2)

        Dim conteudo_ As String

        Dim Op As clsOperando = CType(Grid.Simbolos(Col, Lin).Operandos(1), clsOperando)

        If Grid.Monitoramento_ = True Then
            If Op.Tipo <> enuTipos_De_Dados.Constante Then
                conteudo_ = Op.Valor & "=" & Op.ValorMonitorado
            Else
                conteudo_ = Op.Valor
            End If
        Else
            conteudo_ = Op.Valor
        End If

        tamanho = Gp.MeasureString(conteudo_, Grid.FontePequena)
        ponto1.X = CInt(ponto1.X - tamanho.Width)
        Gp.DrawString(conteudo_, Grid.FontePequena, Brushes.Blue, CSng(ponto1.X - 1), ponto1.Y - tamanho.Height / 2)


        ' PT sits 15% of the box height below IN, 12 pixels in an 80-pixel box.
        ponto1.X = areaBloco.X - 3
        ponto1.Y = CInt(areaBloco.Y + areaBloco.Height * 0.8)
        ponto2.X = areaBloco.X
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        Gp.DrawString("PT", Grid.FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - tamanho.Height / 2)

        Op = CType(Grid.Simbolos(Col, Lin).Operandos(2), clsOperando)
        If Grid.Monitoramento_ = True Then
            If Op.Tipo <> enuTipos_De_Dados.Constante Then
                conteudo_ = Op.Valor & "=" & Op.ValorMonitorado
            Else
                conteudo_ = Op.Valor
            End If
        Else
            conteudo_ = Op.Valor
        End If

        tamanho = Gp.MeasureString(conteudo_, Grid.FontePequena)
        ponto1.X = CInt(ponto1.X - tamanho.Width)
        Gp.DrawString(conteudo_, Grid.FontePequena, Brushes.Blue, CSng(ponto1.X - 1), ponto1.Y - tamanho.Height / 2)

        ponto1.X = areaBloco.X + areaBloco.Width
        ponto1.Y = CInt(areaBloco.Y + areaBloco.Height * 0.65)
        ponto2.X = areaBloco.X + areaBloco.Width + 3
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        tamanho = Gp.MeasureString("Q", Grid.FontePequena)
        Gp.DrawString("Q", Grid.FontePequena, Brushes.Black, ponto2.X - tamanho.Width - 3, ponto2.Y - tamanho.Height / 2)

        ' Operandos(3) is drawn right of the box on the Q line, level with IN.
        Op = CType(Grid.Simbolos(Col, Lin).Operandos(3), clsOperando)
        If Grid.Monitoramento_ = True Then
            If Op.Tipo <> enuTipos_De_Dados.Constante Then
                conteudo_ = Op.Valor & "=" & Op.ValorMonitorado
            Else
                conteudo_ = Op.Valor
            End If
        Else
            conteudo_ = Op.Valor
        End If

        tamanho = Gp.MeasureString(conteudo_, Grid.FontePequena)
        Gp.DrawString(conteudo_, Grid.FontePequena, Brushes.Blue, ponto1.X + 3, ponto1.Y - tamanho.Height / 2)

        ponto1.X = areaBloco.X + areaBloco.Width
        ponto1.Y = CInt(areaBloco.Y + areaBloco.Height * 0.8)
        ponto2.X = areaBloco.X + areaBloco.Width + 3
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        tamanho = Gp.MeasureString("ET", Grid.FontePequena)
        Gp.DrawString("ET", Grid.FontePequena, Brushes.Black, ponto2.X - tamanho.Width - 3, ponto2.Y - tamanho.Height / 2)

        ' Operandos(4) is the ET value, drawn right of the box level with PT.
        Op = CType(Grid.Simbolos(Col, Lin).Operandos(4), clsOperando)
        If Grid.Monitoramento_ = True Then
            If Op.Tipo <> enuTipos_De_Dados.Constante Then
                conteudo_ = Op.Valor & "=" & Op.ValorMonitorado
            Else
                conteudo_ = Op.Valor
            End If
        Else
            conteudo_ = Op.Valor
        End If

        tamanho = Gp.MeasureString(conteudo_, Grid.FontePequena)
        Gp.DrawString(conteudo_, Grid.FontePequena, Brushes.Blue, ponto1.X + 3, ponto1.Y - tamanho.Height / 2)

        Gp.Dispose()
    End Sub

    ''' <summary>
    ''' Draws the PID block. Seven left pins, ID, VAR, SP, GP, GI, GD and TAM, sit at 35% to 95% in
    ''' 10% steps, from operands 1 to 7. One right pin, OUT, sits at 35% from operand 8, level with
    ''' ID. In an 80-pixel box the left pins fall 28, 36, 44, 52, 60, 68 and 76 pixels below its
    ''' top.
    ''' </summary>
    Private Sub PID(ByVal Col As Short, ByVal Lin As Short, ByRef Grid As Ladder)

        Dim Gp As Graphics = Grid.Panel1.CreateGraphics()
        Gp.FillRectangle(Brushes.White, AreaDesBloco)

        Dim areaBloco As New Rectangle(AreaDesBloco.X + 15, AreaDesBloco.Y + 5, AreaDesBloco.Width - 30, AreaDesBloco.Height - 10)
        Gp.DrawRectangle(Grid.Traco, areaBloco)
        ' The title bar sits at 13%, as in the REDE block, so the first pin fits at 35% below it.
        ' In an 80-pixel box the divider is CInt(10.4) = 10 pixels down.
        Gp.DrawLine(Grid.Traco, areaBloco.X, areaBloco.Y + CInt(areaBloco.Height * 0.13), areaBloco.X + areaBloco.Width, areaBloco.Y + CInt(areaBloco.Height * 0.13))

        Dim tamanho As SizeF = Gp.MeasureString("PID", Grid.FontePequena)
        Gp.DrawString("PID", Grid.FontePequena, Brushes.Black, AreaDesBloco.X + CInt((AreaDesBloco.Width - tamanho.Width) \ 2), CSng(AreaDesBloco.Y + 6))

        ponto1.X = AreaDes.X
        ponto1.Y = CInt(AreaDes.Y + AreaDes.Height / 2)
        ponto2.X = AreaDes.X + 15
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        Gp.DrawString("EN", Grid.FontePequena, Brushes.Black, areaBloco.X, areaBloco.Y + CInt(areaBloco.Height * 0.135))

        ponto1.X = AreaDes.X + AreaDes.Width - 15
        ponto1.Y = CInt(AreaDes.Y + AreaDes.Height / 2)
        ponto2.X = AreaDes.X + AreaDes.Width
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        tamanho = Gp.MeasureString("ENO", Grid.FontePequena)
        Gp.DrawString("ENO", Grid.FontePequena, Brushes.Black, CInt(areaBloco.X + areaBloco.Width - tamanho.Width), areaBloco.Y + CInt(areaBloco.Height * 0.135))

        ponto1.X = areaBloco.X - 3
        ponto1.Y = CInt(areaBloco.Y + areaBloco.Height * 0.35)
        ponto2.X = areaBloco.X
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        ' ID is the first input, level with the OUT pin on the right.
        Gp.DrawString("ID", Grid.FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - tamanho.Height / 2)

        Dim conteudo_ As String

        Dim Op As clsOperando = CType(Grid.Simbolos(Col, Lin).Operandos(1), clsOperando)

        If Grid.Monitoramento_ = True Then
            If Op.Tipo <> enuTipos_De_Dados.Constante Then
                conteudo_ = Op.Valor & "=" & Op.ValorMonitorado
            Else
                conteudo_ = Op.Valor
            End If
        Else
            conteudo_ = Op.Valor
        End If

        tamanho = Gp.MeasureString(conteudo_, Grid.FontePequena)
        ponto1.X = CInt(ponto1.X - tamanho.Width)
        Gp.DrawString(conteudo_, Grid.FontePequena, Brushes.Blue, CSng(ponto1.X - 1), ponto1.Y - tamanho.Height / 2)

        ponto1.X = areaBloco.X - 3
        ponto1.Y = CInt(areaBloco.Y + areaBloco.Height * 0.45)
        ponto2.X = areaBloco.X
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        Gp.DrawString("VAR", Grid.FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - tamanho.Height / 2)

        ' Operandos(2) feeds VAR at 45%.
        Op = CType(Grid.Simbolos(Col, Lin).Operandos(2), clsOperando)
        If Grid.Monitoramento_ = True Then
            If Op.Tipo <> enuTipos_De_Dados.Constante Then
                conteudo_ = Op.Valor & "=" & Op.ValorMonitorado
            Else
                conteudo_ = Op.Valor
            End If
        Else
            conteudo_ = Op.Valor
        End If

        tamanho = Gp.MeasureString(conteudo_, Grid.FontePequena)
        ponto1.X = CInt(ponto1.X - tamanho.Width)
        Gp.DrawString(conteudo_, Grid.FontePequena, Brushes.Blue, CSng(ponto1.X - 1), ponto1.Y - tamanho.Height / 2)

        ponto1.X = areaBloco.X - 3
        ponto1.Y = CInt(areaBloco.Y + areaBloco.Height * 0.55)
        ponto2.X = areaBloco.X
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        Gp.DrawString("SP", Grid.FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - tamanho.Height / 2)

        ' Operandos(3) feeds SP at 55%.
        Op = CType(Grid.Simbolos(Col, Lin).Operandos(3), clsOperando)
        If Grid.Monitoramento_ = True Then
            If Op.Tipo <> enuTipos_De_Dados.Constante Then
                conteudo_ = Op.Valor & "=" & Op.ValorMonitorado
            Else
                conteudo_ = Op.Valor
            End If
        Else
            conteudo_ = Op.Valor
        End If

        tamanho = Gp.MeasureString(conteudo_, Grid.FontePequena)
        ponto1.X = CInt(ponto1.X - tamanho.Width)
        Gp.DrawString(conteudo_, Grid.FontePequena, Brushes.Blue, CSng(ponto1.X - 1), ponto1.Y - tamanho.Height / 2)


        ponto1.X = areaBloco.X - 3
        ponto1.Y = CInt(areaBloco.Y + areaBloco.Height * 0.65)
        ponto2.X = areaBloco.X
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        Gp.DrawString("GP", Grid.FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - tamanho.Height / 2)

        ' Operandos(4) feeds GP at 65%.
        Op = CType(Grid.Simbolos(Col, Lin).Operandos(4), clsOperando)
        If Grid.Monitoramento_ = True Then
            If Op.Tipo <> enuTipos_De_Dados.Constante Then
                conteudo_ = Op.Valor & "=" & Op.ValorMonitorado
            Else
                conteudo_ = Op.Valor
            End If
        Else
            conteudo_ = Op.Valor
        End If

        tamanho = Gp.MeasureString(conteudo_, Grid.FontePequena)
        ponto1.X = CInt(ponto1.X - tamanho.Width)
        Gp.DrawString(conteudo_, Grid.FontePequena, Brushes.Blue, CSng(ponto1.X - 1), ponto1.Y - tamanho.Height / 2)

        ponto1.X = areaBloco.X - 3
        ponto1.Y = CInt(areaBloco.Y + areaBloco.Height * 0.75)
        ponto2.X = areaBloco.X
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        Gp.DrawString("GI", Grid.FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - tamanho.Height / 2)

        ' Operandos(5) feeds GI at 75%.
        Op = CType(Grid.Simbolos(Col, Lin).Operandos(5), clsOperando)
        If Grid.Monitoramento_ = True Then
            If Op.Tipo <> enuTipos_De_Dados.Constante Then
                conteudo_ = Op.Valor & "=" & Op.ValorMonitorado
            Else
                conteudo_ = Op.Valor
            End If
        Else
            conteudo_ = Op.Valor
        End If

        tamanho = Gp.MeasureString(conteudo_, Grid.FontePequena)
        ponto1.X = CInt(ponto1.X - tamanho.Width)
        Gp.DrawString(conteudo_, Grid.FontePequena, Brushes.Blue, CSng(ponto1.X - 1), ponto1.Y - tamanho.Height / 2)

        ponto1.X = areaBloco.X - 3
        ponto1.Y = CInt(areaBloco.Y + areaBloco.Height * 0.85)
        ponto2.X = areaBloco.X
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        Gp.DrawString("GD", Grid.FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - tamanho.Height / 2)

        ' Operandos(6) feeds GD at 85%.
        Op = CType(Grid.Simbolos(Col, Lin).Operandos(6), clsOperando)
        If Grid.Monitoramento_ = True Then
            If Op.Tipo <> enuTipos_De_Dados.Constante Then
                conteudo_ = Op.Valor & "=" & Op.ValorMonitorado
            Else
                conteudo_ = Op.Valor
            End If
        Else
            conteudo_ = Op.Valor
        End If

        tamanho = Gp.MeasureString(conteudo_, Grid.FontePequena)
        ponto1.X = CInt(ponto1.X - tamanho.Width)
        Gp.DrawString(conteudo_, Grid.FontePequena, Brushes.Blue, CSng(ponto1.X - 1), ponto1.Y - tamanho.Height / 2)


        ponto1.X = areaBloco.X - 3
        ' TAM at 95% puts its stub 4 pixels above the bottom of an 80-pixel box, the lowest pin of
        ' any block in this module.
        ponto1.Y = CInt(areaBloco.Y + areaBloco.Height * 0.95)
        ponto2.X = areaBloco.X
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        Gp.DrawString("TAM", Grid.FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - tamanho.Height / 2)

        Op = CType(Grid.Simbolos(Col, Lin).Operandos(7), clsOperando)
        If Grid.Monitoramento_ = True Then
            If Op.Tipo <> enuTipos_De_Dados.Constante Then
                conteudo_ = Op.Valor & "=" & Op.ValorMonitorado
            Else
                conteudo_ = Op.Valor
            End If
        Else
            conteudo_ = Op.Valor
        End If

        tamanho = Gp.MeasureString(conteudo_, Grid.FontePequena)
        ponto1.X = CInt(ponto1.X - tamanho.Width)
        Gp.DrawString(conteudo_, Grid.FontePequena, Brushes.Blue, CSng(ponto1.X - 1), ponto1.Y - tamanho.Height / 2)

        ponto1.X = areaBloco.X + areaBloco.Width
        ponto1.Y = CInt(areaBloco.Y + areaBloco.Height * 0.35)
        ponto2.X = areaBloco.X + areaBloco.Width + 3
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        tamanho = Gp.MeasureString("OUT", Grid.FontePequena)
        Gp.DrawString("OUT", Grid.FontePequena, Brushes.Black, ponto2.X - tamanho.Width - 3, ponto2.Y - tamanho.Height / 2)

        ' Operandos(8) is the only right-hand value. It is drawn 3 pixels past the box edge on the
        ' ID line.
        Op = CType(Grid.Simbolos(Col, Lin).Operandos(8), clsOperando)
        If Grid.Monitoramento_ = True Then
            If Op.Tipo <> enuTipos_De_Dados.Constante Then
                conteudo_ = Op.Valor & "=" & Op.ValorMonitorado
            Else
                conteudo_ = Op.Valor
            End If
        Else
            conteudo_ = Op.Valor
        End If

        tamanho = Gp.MeasureString(conteudo_, Grid.FontePequena)
        Gp.DrawString(conteudo_, Grid.FontePequena, Brushes.Blue, ponto1.X + 3, ponto1.Y - tamanho.Height / 2)

        Gp.Dispose()
    End Sub

    ''' <summary>
    ''' Draws the block titled LE SD with one left pin, END, from operand 1 and one right pin, DES,
    ''' from operand 2, both at 65% of the box height.
    ''' </summary>
    Private Sub Bloco_LeSD(ByVal Col As Short, ByVal Lin As Short, ByRef Grid As Ladder)

        Dim Gp As Graphics = Grid.Panel1.CreateGraphics()
        Gp.FillRectangle(Brushes.White, AreaDesBloco)

        Dim areaBloco As New Rectangle(AreaDesBloco.X + 15, AreaDesBloco.Y + 5, AreaDesBloco.Width - 30, AreaDesBloco.Height - 10)
        Gp.DrawRectangle(Grid.Traco, areaBloco)
        Gp.DrawLine(Grid.Traco, areaBloco.X, areaBloco.Y + CInt(areaBloco.Height * 0.17), areaBloco.X + areaBloco.Width, areaBloco.Y + CInt(areaBloco.Height * 0.17))

        Dim tamanho As SizeF = Gp.MeasureString("LE SD", Grid.FontePequena)
        Gp.DrawString("LE SD", Grid.FontePequena, Brushes.Black, AreaDesBloco.X + CInt((AreaDesBloco.Width - tamanho.Width) \ 2), CSng(AreaDesBloco.Y + 6))

        ponto1.X = AreaDes.X
        ponto1.Y = CInt(AreaDes.Y + AreaDes.Height / 2)
        ponto2.X = AreaDes.X + 15
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        Gp.DrawString("EN", Grid.FontePequena, Brushes.Black, areaBloco.X, areaBloco.Y + CInt(areaBloco.Height * 0.185))

        ponto1.X = AreaDes.X + AreaDes.Width - 15
        ponto1.Y = CInt(AreaDes.Y + AreaDes.Height / 2)
        ponto2.X = AreaDes.X + AreaDes.Width
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        tamanho = Gp.MeasureString("ENO", Grid.FontePequena)
        Gp.DrawString("ENO", Grid.FontePequena, Brushes.Black, CInt(areaBloco.X + areaBloco.Width - tamanho.Width), areaBloco.Y + CInt(areaBloco.Height * 0.185))

        ponto1.X = areaBloco.X - 3
        ponto1.Y = CInt(areaBloco.Y + areaBloco.Height * 0.65)
        ponto2.X = areaBloco.X
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        ' END is the only input, placed at the same 65% as ADD's IN1.
        Gp.DrawString("END", Grid.FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - tamanho.Height / 2)


        Dim conteudo_ As String

        Dim Op As clsOperando = CType(Grid.Simbolos(Col, Lin).Operandos(1), clsOperando)

        If Grid.Monitoramento_ = True Then
            If Op.Tipo <> enuTipos_De_Dados.Constante Then
                conteudo_ = Op.Valor & "=" & Op.ValorMonitorado
            Else
                conteudo_ = Op.Valor
            End If
        Else
            conteudo_ = Op.Valor
        End If

        tamanho = Gp.MeasureString(conteudo_, Grid.FontePequena)
        ponto1.X = CInt(ponto1.X - tamanho.Width)
        Gp.DrawString(conteudo_, Grid.FontePequena, Brushes.Blue, CSng(ponto1.X - 1), ponto1.Y - tamanho.Height / 2)


        ponto1.X = areaBloco.X + areaBloco.Width
        ponto1.Y = CInt(areaBloco.Y + areaBloco.Height * 0.65)
        ponto2.X = areaBloco.X + areaBloco.Width + 3
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        tamanho = Gp.MeasureString("DES", Grid.FontePequena)
        ' The DES label uses a -4 offset, so it ends one pixel inside the box edge.
        Gp.DrawString("DES", Grid.FontePequena, Brushes.Black, ponto2.X - tamanho.Width - 4, ponto2.Y - tamanho.Height / 2)

        ' Operandos(2) is the value drawn right of the box on the DES line.
        Op = CType(Grid.Simbolos(Col, Lin).Operandos(2), clsOperando)
        If Grid.Monitoramento_ = True Then
            If Op.Tipo <> enuTipos_De_Dados.Constante Then
                conteudo_ = Op.Valor & "=" & Op.ValorMonitorado
            Else
                conteudo_ = Op.Valor
            End If
        Else
            conteudo_ = Op.Valor
        End If

        tamanho = Gp.MeasureString(conteudo_, Grid.FontePequena)
        Gp.DrawString(conteudo_, Grid.FontePequena, Brushes.Blue, ponto1.X + 3, ponto1.Y - tamanho.Height / 2)


        Gp.Dispose()
    End Sub

    ''' <summary>
    ''' Draws the block titled GRAVA SD with two left pins, END at 65% and DADO at 80%, from
    ''' operands 1 and 2. It has no right-hand operand pin.
    ''' </summary>
    Private Sub Bloco_GravaSD(ByVal Col As Short, ByVal Lin As Short, ByRef Grid As Ladder)

        Dim Gp As Graphics = Grid.Panel1.CreateGraphics()
        Gp.FillRectangle(Brushes.White, AreaDesBloco)

        Dim areaBloco As New Rectangle(AreaDesBloco.X + 15, AreaDesBloco.Y + 5, AreaDesBloco.Width - 30, AreaDesBloco.Height - 10)
        Gp.DrawRectangle(Grid.Traco, areaBloco)
        Gp.DrawLine(Grid.Traco, areaBloco.X, areaBloco.Y + CInt(areaBloco.Height * 0.17), areaBloco.X + areaBloco.Width, areaBloco.Y + CInt(areaBloco.Height * 0.17))

        Dim tamanho As SizeF = Gp.MeasureString("GRAVA SD", Grid.FontePequena)
        Gp.DrawString("GRAVA SD", Grid.FontePequena, Brushes.Black, AreaDesBloco.X + CInt((AreaDesBloco.Width - tamanho.Width) \ 2), CSng(AreaDesBloco.Y + 6))

        ponto1.X = AreaDes.X
        ponto1.Y = CInt(AreaDes.Y + AreaDes.Height / 2)
        ponto2.X = AreaDes.X + 15
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        Gp.DrawString("EN", Grid.FontePequena, Brushes.Black, areaBloco.X, areaBloco.Y + CInt(areaBloco.Height * 0.185))

        ponto1.X = AreaDes.X + AreaDes.Width - 15
        ponto1.Y = CInt(AreaDes.Y + AreaDes.Height / 2)
        ponto2.X = AreaDes.X + AreaDes.Width
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        tamanho = Gp.MeasureString("ENO", Grid.FontePequena)
        Gp.DrawString("ENO", Grid.FontePequena, Brushes.Black, CInt(areaBloco.X + areaBloco.Width - tamanho.Width), areaBloco.Y + CInt(areaBloco.Height * 0.185))

        ponto1.X = areaBloco.X - 3
        ponto1.Y = CInt(areaBloco.Y + areaBloco.Height * 0.65)
        ponto2.X = areaBloco.X
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        Gp.DrawString("END", Grid.FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - tamanho.Height / 2)


        Dim conteudo_ As String

        Dim Op As clsOperando = CType(Grid.Simbolos(Col, Lin).Operandos(1), clsOperando)

        If Grid.Monitoramento_ = True Then
            If Op.Tipo <> enuTipos_De_Dados.Constante Then
                conteudo_ = Op.Valor & "=" & Op.ValorMonitorado
            Else
                conteudo_ = Op.Valor
            End If
        Else
            conteudo_ = Op.Valor
        End If

        tamanho = Gp.MeasureString(conteudo_, Grid.FontePequena)
        ponto1.X = CInt(ponto1.X - tamanho.Width)
        Gp.DrawString(conteudo_, Grid.FontePequena, Brushes.Blue, CSng(ponto1.X - 1), ponto1.Y - tamanho.Height / 2)

        ponto1.X = areaBloco.X - 3
        ponto1.Y = CInt(areaBloco.Y + areaBloco.Height * 0.8)
        ponto2.X = areaBloco.X
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        ' DADO is the second input, 15% of the box height below END.
        Gp.DrawString("DADO", Grid.FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - tamanho.Height / 2)

        ' Operandos(2) feeds DADO and is the last value this block draws.
        Op = CType(Grid.Simbolos(Col, Lin).Operandos(2), clsOperando)
        If Grid.Monitoramento_ = True Then
            If Op.Tipo <> enuTipos_De_Dados.Constante Then
                conteudo_ = Op.Valor & "=" & Op.ValorMonitorado
            Else
                conteudo_ = Op.Valor
            End If
        Else
            conteudo_ = Op.Valor
        End If

        tamanho = Gp.MeasureString(conteudo_, Grid.FontePequena)
        ponto1.X = CInt(ponto1.X - tamanho.Width)
        Gp.DrawString(conteudo_, Grid.FontePequena, Brushes.Blue, CSng(ponto1.X - 1), ponto1.Y - tamanho.Height / 2)

        Gp.Dispose()
    End Sub

    ''' <summary>
    ''' Draws the IHM block with four left pins, CONT, LIN, COL and TEX/VAR, at 50%, 60%, 70% and
    ''' 80% of the box height, from operands 1 to 4, under a 13% title bar. It has no right-hand
    ''' operand pin.
    ''' </summary>
    Private Sub IHM(ByVal Col As Short, ByVal Lin As Short, ByRef Grid As Ladder)

        Dim Gp As Graphics = Grid.Panel1.CreateGraphics()
        Gp.FillRectangle(Brushes.White, AreaDesBloco)

        Dim areaBloco As New Rectangle(AreaDesBloco.X + 15, AreaDesBloco.Y + 5, AreaDesBloco.Width - 30, AreaDesBloco.Height - 10)
        Gp.DrawRectangle(Grid.Traco, areaBloco)
        ' The thinner 13% divider matches the REDE and PID blocks. In an 80-pixel box it is 10
        ' pixels down, with the EN and ENO labels at CInt(10.8) = 11.
        Gp.DrawLine(Grid.Traco, areaBloco.X, areaBloco.Y + CInt(areaBloco.Height * 0.13), areaBloco.X + areaBloco.Width, areaBloco.Y + CInt(areaBloco.Height * 0.13))

        Dim tamanho As SizeF = Gp.MeasureString("IHM", Grid.FontePequena)
        Gp.DrawString("IHM", Grid.FontePequena, Brushes.Black, AreaDesBloco.X + CInt((AreaDesBloco.Width - tamanho.Width) \ 2), CSng(AreaDesBloco.Y + 6))

        ponto1.X = AreaDes.X
        ponto1.Y = CInt(AreaDes.Y + AreaDes.Height / 2)
        ponto2.X = AreaDes.X + 15
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        Gp.DrawString("EN", Grid.FontePequena, Brushes.Black, areaBloco.X, areaBloco.Y + CInt(areaBloco.Height * 0.135))

        ponto1.X = AreaDes.X + AreaDes.Width - 15
        ponto1.Y = CInt(AreaDes.Y + AreaDes.Height / 2)
        ponto2.X = AreaDes.X + AreaDes.Width
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        tamanho = Gp.MeasureString("ENO", Grid.FontePequena)
        Gp.DrawString("ENO", Grid.FontePequena, Brushes.Black, CInt(areaBloco.X + areaBloco.Width - tamanho.Width), areaBloco.Y + CInt(areaBloco.Height * 0.135))

        ponto1.X = areaBloco.X - 3
        ponto1.Y = CInt(areaBloco.Y + areaBloco.Height * 0.5)
        ponto2.X = areaBloco.X
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        ' CONT sits at the middle of the box, 40 pixels down in an 80-pixel box.
        Gp.DrawString("CONT", Grid.FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - tamanho.Height / 2)

        Dim conteudo_ As String

        Dim Op As clsOperando = CType(Grid.Simbolos(Col, Lin).Operandos(1), clsOperando)

        If Grid.Monitoramento_ = True Then
            If Op.Tipo <> enuTipos_De_Dados.Constante Then
                conteudo_ = Op.Valor & "=" & Op.ValorMonitorado
            Else
                conteudo_ = Op.Valor
            End If
        Else
            conteudo_ = Op.Valor
        End If

        tamanho = Gp.MeasureString(conteudo_, Grid.FontePequena)
        ponto1.X = CInt(ponto1.X - tamanho.Width)
        Gp.DrawString(conteudo_, Grid.FontePequena, Brushes.Blue, CSng(ponto1.X - 1), ponto1.Y - tamanho.Height / 2)

        ponto1.X = areaBloco.X - 3
        ponto1.Y = CInt(areaBloco.Y + areaBloco.Height * 0.6)
        ponto2.X = areaBloco.X
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        Gp.DrawString("LIN", Grid.FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - tamanho.Height / 2)

        ' Operandos(2) feeds LIN at 60%.
        Op = CType(Grid.Simbolos(Col, Lin).Operandos(2), clsOperando)
        If Grid.Monitoramento_ = True Then
            If Op.Tipo <> enuTipos_De_Dados.Constante Then
                conteudo_ = Op.Valor & "=" & Op.ValorMonitorado
            Else
                conteudo_ = Op.Valor
            End If
        Else
            conteudo_ = Op.Valor
        End If

        tamanho = Gp.MeasureString(conteudo_, Grid.FontePequena)
        ponto1.X = CInt(ponto1.X - tamanho.Width)
        Gp.DrawString(conteudo_, Grid.FontePequena, Brushes.Blue, CSng(ponto1.X - 1), ponto1.Y - tamanho.Height / 2)

        ponto1.X = areaBloco.X - 3
        ponto1.Y = CInt(areaBloco.Y + areaBloco.Height * 0.7)
        ponto2.X = areaBloco.X
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        Gp.DrawString("COL", Grid.FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - tamanho.Height / 2)

        ' Operandos(3) feeds COL at 70%.
        Op = CType(Grid.Simbolos(Col, Lin).Operandos(3), clsOperando)
        If Grid.Monitoramento_ = True Then
            If Op.Tipo <> enuTipos_De_Dados.Constante Then
                conteudo_ = Op.Valor & "=" & Op.ValorMonitorado
            Else
                conteudo_ = Op.Valor
            End If
        Else
            conteudo_ = Op.Valor
        End If

        tamanho = Gp.MeasureString(conteudo_, Grid.FontePequena)
        ponto1.X = CInt(ponto1.X - tamanho.Width)
        Gp.DrawString(conteudo_, Grid.FontePequena, Brushes.Blue, CSng(ponto1.X - 1), ponto1.Y - tamanho.Height / 2)


        ponto1.X = areaBloco.X - 3
        ponto1.Y = CInt(areaBloco.Y + areaBloco.Height * 0.8)
        ponto2.X = areaBloco.X
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        Gp.DrawString("TEX/VAR", Grid.FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - tamanho.Height / 2)

        Op = CType(Grid.Simbolos(Col, Lin).Operandos(4), clsOperando)

        ' The fourth operand has no monitoring branch, so its Valor is shown as stored and no "="
        ' value is appended, even while monitoring.
        conteudo_ = Op.Valor

        tamanho = Gp.MeasureString(conteudo_, Grid.FontePequena)
        ponto1.X = CInt(ponto1.X - tamanho.Width)
        Gp.DrawString(conteudo_, Grid.FontePequena, Brushes.Blue, CSng(ponto1.X - 1), ponto1.Y - tamanho.Height / 2)

        Gp.Dispose()
    End Sub

    ''' <summary>
    ''' Draws the CALL block: the EN wire, and one ROT pin at 65% showing operand 1's Valor. There
    ''' is no ENO wire, so no wire leaves the right side of the cell.
    ''' </summary>
    Private Sub Bloco_Call(ByVal Col As Short, ByVal Lin As Short, ByRef Grid As Ladder)

        Dim Gp As Graphics = Grid.Panel1.CreateGraphics()
        Gp.FillRectangle(Brushes.White, AreaDesBloco)

        Dim areaBloco As New Rectangle(AreaDesBloco.X + 15, AreaDesBloco.Y + 5, AreaDesBloco.Width - 30, AreaDesBloco.Height - 10)
        Gp.DrawRectangle(Grid.Traco, areaBloco)
        Gp.DrawLine(Grid.Traco, areaBloco.X, areaBloco.Y + CInt(areaBloco.Height * 0.17), areaBloco.X + areaBloco.Width, areaBloco.Y + CInt(areaBloco.Height * 0.17))

        Dim tamanho As SizeF = Gp.MeasureString("CALL", Grid.FontePequena)
        Gp.DrawString("CALL", Grid.FontePequena, Brushes.Black, AreaDesBloco.X + CInt((AreaDesBloco.Width - tamanho.Width) \ 2), CSng(AreaDesBloco.Y + 6))

        ponto1.X = AreaDes.X
        ponto1.Y = CInt(AreaDes.Y + AreaDes.Height / 2)
        ponto2.X = AreaDes.X + 15
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        Gp.DrawString("EN", Grid.FontePequena, Brushes.Black, areaBloco.X, areaBloco.Y + CInt(areaBloco.Height * 0.185))

        ponto1.X = areaBloco.X - 3
        ponto1.Y = CInt(areaBloco.Y + areaBloco.Height * 0.65)
        ponto2.X = areaBloco.X
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        ' The ROT label's vertical offset uses the height measured for the CALL title, the last
        ' string measured.
        Gp.DrawString("ROT", Grid.FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - tamanho.Height / 2)

        ' The value is read straight from Valor with no monitoring branch, so the same text shows
        ' in editing and monitoring.
        Dim conteudo_ As String = (CType(Grid.Simbolos(Col, Lin).Operandos(1), clsOperando)).Valor

        tamanho = Gp.MeasureString(conteudo_, Grid.FontePequena)
        ponto1.X = CInt(ponto1.X - tamanho.Width)
        Gp.DrawString(conteudo_, Grid.FontePequena, Brushes.Blue, CSng(ponto1.X - 1), ponto1.Y - tamanho.Height / 2)

        Gp.Dispose()
    End Sub

    ''' <summary>
    ''' Draws the END block: the title, a divider, an EN label and only the incoming EN wire. It
    ''' reads no operands and draws no pins.
    ''' </summary>
    Private Sub Bloco_END(ByVal Col As Short, ByVal Lin As Short, ByRef Grid As Ladder)

        Dim Gp As Graphics = Grid.Panel1.CreateGraphics()
        Gp.FillRectangle(Brushes.White, AreaDesBloco)

        Dim areaBloco As New Rectangle(AreaDesBloco.X + 15, AreaDesBloco.Y + 5, AreaDesBloco.Width - 30, AreaDesBloco.Height - 10)
        Gp.DrawRectangle(Grid.Traco, areaBloco)
        ' The divider lies at 36% of the box height, lower than other blocks', CInt(28.8) = 29
        ' pixels down in an 80-pixel box.
        Gp.DrawLine(Grid.Traco, areaBloco.X, areaBloco.Y + CInt(areaBloco.Height * 0.36), areaBloco.X + areaBloco.Width, areaBloco.Y + CInt(areaBloco.Height * 0.36))

        Dim tamanho As SizeF = Gp.MeasureString("END", Grid.FontePequena)
        ' The title is drawn 5 pixels below AreaDesBloco's top, one pixel higher than in the other
        ' blocks.
        Gp.DrawString("END", Grid.FontePequena, Brushes.Black, AreaDesBloco.X + CInt((AreaDesBloco.Width - tamanho.Width) \ 2), CSng(AreaDesBloco.Y + 5))

        ponto1.X = AreaDes.X
        ponto1.Y = CInt(AreaDes.Y + AreaDes.Height / 2)
        ponto2.X = AreaDes.X + 15
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        ' The EN label sits at 45% of the box height, below the low divider: 36 pixels down in an
        ' 80-pixel box.
        Gp.DrawString("EN", Grid.FontePequena, Brushes.Black, areaBloco.X, areaBloco.Y + CInt(areaBloco.Height * 0.45))

        Gp.Dispose()
    End Sub

    ''' <summary>
    ''' Draws the PULSO block with EN and ENO wires and one left pin, PUL, at 65% from operand 1.
    ''' Its value follows ADD's monitoring display rule.
    ''' </summary>
    Private Sub Bloco_PULSO(ByVal Col As Short, ByVal Lin As Short, ByRef Grid As Ladder)

        Dim Gp As Graphics = Grid.Panel1.CreateGraphics()
        Gp.FillRectangle(Brushes.White, AreaDesBloco)

        Dim areaBloco As New Rectangle(AreaDesBloco.X + 15, AreaDesBloco.Y + 5, AreaDesBloco.Width - 30, AreaDesBloco.Height - 10)
        Gp.DrawRectangle(Grid.Traco, areaBloco)
        Gp.DrawLine(Grid.Traco, areaBloco.X, areaBloco.Y + CInt(areaBloco.Height * 0.17), areaBloco.X + areaBloco.Width, areaBloco.Y + CInt(areaBloco.Height * 0.17))

        Dim tamanho As SizeF = Gp.MeasureString("PULSO", Grid.FontePequena)
        Gp.DrawString("PULSO", Grid.FontePequena, Brushes.Black, AreaDesBloco.X + CInt((AreaDesBloco.Width - tamanho.Width) \ 2), CSng(AreaDesBloco.Y + 6))

        ponto1.X = AreaDes.X
        ponto1.Y = CInt(AreaDes.Y + AreaDes.Height / 2)
        ponto2.X = AreaDes.X + 15
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        Gp.DrawString("EN", Grid.FontePequena, Brushes.Black, areaBloco.X, areaBloco.Y + CInt(areaBloco.Height * 0.185))

        ponto1.X = AreaDes.X + AreaDes.Width - 15
        ponto1.Y = CInt(AreaDes.Y + AreaDes.Height / 2)
        ponto2.X = AreaDes.X + AreaDes.Width
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        tamanho = Gp.MeasureString("ENO", Grid.FontePequena)
        Gp.DrawString("ENO", Grid.FontePequena, Brushes.Black, CInt(areaBloco.X + areaBloco.Width - tamanho.Width), areaBloco.Y + CInt(areaBloco.Height * 0.185))

        ponto1.X = areaBloco.X - 3
        ponto1.Y = CInt(areaBloco.Y + areaBloco.Height * 0.65)
        ponto2.X = areaBloco.X
        ponto2.Y = ponto1.Y
        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
        ' PUL is the only input, at 52 pixels down in an 80-pixel box.
        Gp.DrawString("PUL", Grid.FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - tamanho.Height / 2)

        Dim conteudo_ As String

        Dim Op As clsOperando = CType(Grid.Simbolos(Col, Lin).Operandos(1), clsOperando)

        If Grid.Monitoramento_ = True Then
            If Op.Tipo <> enuTipos_De_Dados.Constante Then
                conteudo_ = Op.Valor & "=" & Op.ValorMonitorado
            Else
                conteudo_ = Op.Valor
            End If
        Else
            conteudo_ = Op.Valor
        End If

        tamanho = Gp.MeasureString(conteudo_, Grid.FontePequena)
        ponto1.X = CInt(ponto1.X - tamanho.Width)
        Gp.DrawString(conteudo_, Grid.FontePequena, Brushes.Blue, CSng(ponto1.X - 1), ponto1.Y - tamanho.Height / 2)

        Gp.Dispose()
    End Sub
    '-----------------------------------------------------------------------------------------------------------------------------------------------------------
    '------------------------------------------LIGAÇÕES-----------------------------------------------------------------------------------------------------------

    Public Sub Desenha_Uma_Ligacao(ByVal Coluna_ As Short, ByVal Linha_ As Short, ByRef Grid As Ladder)
        'Rotina para redesenhar uma ligação em especifico. Chamada depois de desfazer/refazer alguma operação
        Dim No_ As Integer
        ' A cell's node number is row * Colunas + column, the same numbering that Grupos' No1 and
        ' No2 use. With 10 columns, row 3 and column 4 give 34; below, 34 Mod 10 = 4 and 34 \ 10 =
        ' 3 recover column and row.
        Dim ColunaNaTela As Short
        Dim ColunaNaTela1 As Short
        Dim LinhaNaTela As Short
        Dim LinhaNaTela1 As Short
        Dim Gp As Graphics = Grid.Panel1.CreateGraphics()

        No_ = CShort((Linha_ * Grid.Colunas) + Coluna_)

        ' Both this node and the next one are checked, so a link that starts or ends in the cell
        ' to the right is redrawn too. At the last column, No_ + 1 is the first cell of the next
        ' row under this numbering.
        For i As Integer = No_ To (No_ + 1)
            ' The scan stops at GetLength(0) - 2, so the final element of Grupos is not examined.
            ' A group that matches both values of i is drawn twice, once per pass, with the same
            ' result.
            For j As Integer = 0 To Grid.Grupos.GetLength(0) - 2
                If Grid.Grupos(j).No1 = i Or Grid.Grupos(j).No2 = i Then       'Testar se alguma das saidas de algum grupo no dados no= No_ ou No_+1

                    ColunaNaTela = CShort(Grid.Grupos(j).No1 Mod Grid.Colunas)           'pegar a coluna inicial
                    ColunaNaTela1 = CShort(Grid.Grupos(j).No2 Mod Grid.Colunas)          'pegar a coluna final
                    LinhaNaTela = CShort(Grid.Grupos(j).No1 \ Grid.Colunas)            'pegar a linha inicial
                    LinhaNaTela1 = CShort(Grid.Grupos(j).No2 \ Grid.Colunas)          'pegar a linha final
                    ' Grid.Celula is rewritten to the group's start cell, so after this routine it
                    ' no longer points at the cell passed in.
                    Grid.Celula.X = (Grid.Celula.Width * ColunaNaTela) + Grid.Margem_E  'Coluna na que o simbolo esta salvo
                    Grid.Celula.Y = (Grid.Celula.Height * LinhaNaTela) + Grid.Margem_S 'linha

                    ' Overwrites the shared AreaDes with the start cell's band. The wire is always
                    ' drawn in the start cell, whichever end matched.
                    AreaDes = New Rectangle(Grid.Celula.X, Grid.Celula.Y + 15, Grid.Celula.Width, Grid.Celula.Height - 20)

                    ' When start and end lie in the same row, a horizontal wire crosses the whole
                    ' width of the start cell at the band's mid line.
                    If LinhaNaTela = LinhaNaTela1 Then                                  'Caso a linha seja a mesma de saida, fazer uma ligação horizontal
                        ponto1.X = AreaDes.X                                            'Ponto 1
                        ponto1.Y = CInt(AreaDes.Y + AreaDes.Height / 2)

                        ponto2.X = AreaDes.X + AreaDes.Width                            'Ponto 2
                        ponto2.Y = ponto1.Y

                        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
                    Else                                                                      'Caso a linha seja a diferente da linha de saida, fazer uma ligação vertical
                        ' When they lie in different rows, a vertical wire runs down the start
                        ' cell's left edge by exactly one cell height. It goes from this row's mid
                        ' line to the mid line of the row below: with Height 40, from Celula.Y +
                        ' 25 to Celula.Y + 65.
                        ponto1.X = Grid.Celula.X                                        'Ponto 1
                        ponto1.Y = CInt(AreaDes.Y + AreaDes.Height / 2)

                        ponto2.X = ponto1.X                                             'Ponto 2
                        ponto2.Y = CInt(Grid.Celula.Y + Grid.Celula.Height + AreaDes.Height / 2 + 15)

                        Gp.DrawLine(Grid.Traco, ponto1, ponto2)
                    End If
                End If
            Next
        Next
        Gp.Dispose()

    End Sub

    ''' <summary>
    ''' Redraws every link group in the grid, on screen or not, with the same horizontal and
    ''' vertical rules as Desenha_Uma_Ligacao. Callers run it after the symbols, so the wires lie on
    ''' top of the white cell fills. It leaves Grid.Celula and AreaDes at the last group drawn.
    ''' </summary>
    Public Sub Redesenha_Todas_As_Ligacoesa(ByRef Grid As Ladder)
        Dim ColunaNaTela As Short
        Dim ColunaNaTela1 As Short
        Dim LinhaNaTela As Short
        Dim LinhaNaTela1 As Short
        Dim Gp As Graphics = Grid.Panel1.CreateGraphics()
        'redesenhar todos os grupos de links
        For j As Integer = 0 To Grid.Grupos.GetLength(0) - 2
            ' A group whose two nodes are equal spans nothing and is skipped; Desenha_Uma_Ligacao
            ' has no such test.
            If Grid.Grupos(j).No1 <> Grid.Grupos(j).No2 Then
                ColunaNaTela = CShort(Grid.Grupos(j).No1 Mod Grid.Colunas)           'pegar a coluna inicial
                ColunaNaTela1 = CShort(Grid.Grupos(j).No2 Mod Grid.Colunas)          'pegar a coluna final
                LinhaNaTela = CShort(Grid.Grupos(j).No1 \ Grid.Colunas)            'pegar a linha inicial
                LinhaNaTela1 = CShort(Grid.Grupos(j).No2 \ Grid.Colunas)          'pegar a linha final
                Grid.Celula.X = (Grid.Celula.Width * ColunaNaTela) + Grid.Margem_E  'Coluna na que o simbolo esta salvo
                Grid.Celula.Y = (Grid.Celula.Height * LinhaNaTela) + Grid.Margem_S 'linha

                '--------------------traçar links-----------------------------------------------
                AreaDes = New Rectangle(Grid.Celula.X, Grid.Celula.Y + 15, Grid.Celula.Width, Grid.Celula.Height - 20)

                If LinhaNaTela = LinhaNaTela1 Then                                  'Caso a linha seja a mesma de saida, fazer uma ligação horizontal
                    ponto1.X = AreaDes.X                                            'Ponto 1
                    ponto1.Y = CInt(AreaDes.Y + AreaDes.Height / 2)

                    ponto2.X = AreaDes.X + AreaDes.Width                            'Ponto 2
                    ponto2.Y = ponto1.Y

                    Gp.DrawLine(Grid.Traco, ponto1, ponto2)
                Else                                                                      'Caso a linha seja a diferente da linha de saida, fazer uma ligação vertical
                    ponto1.X = Grid.Celula.X                                        'Ponto 1
                    ponto1.Y = CInt(AreaDes.Y + AreaDes.Height / 2)

                    ponto2.X = ponto1.X                                             'Ponto 2
                    ponto2.Y = CInt(Grid.Celula.Y + Grid.Celula.Height + AreaDes.Height / 2 + 15)

                    Gp.DrawLine(Grid.Traco, ponto1, ponto2)
                End If
            End If
        Next

        Gp.Dispose()
    End Sub

    ''' <summary>
    ''' The label joins the first operand's Valor and Endereco with a colon. It is centred over
    ''' Grid.Celula and drawn 2 pixels below the cell top, in the 15 pixels above the band. It
    ''' depends on Grid.Celula having been set by Desenha_simbolo for this same cell.
    ''' </summary>
    Private Sub Endereco_Do_Contato(ByVal Coluna_ As Short, ByVal Linha_ As Short, ByRef Grid As Ladder)
        'mostra o endereço do contato acima do símbolo

        Dim Gp As Graphics = Grid.Panel1.CreateGraphics()
        Dim tamanho As SizeF
        Dim Op As New clsOperando

        Op = CType(Grid.Simbolos(Coluna_, Linha_).Operandos(1), clsOperando)

        ' The label is measured in the font it is drawn with, and the free width is halved with
        ' integer division. At zoom 2 a 50-pixel label in an 80-pixel cell starts 15 pixels in.
        tamanho = Gp.MeasureString(Op.Valor & ":" & Op.Endereco, Grid.FontePequena)
        Gp.DrawString(Op.Valor & ":" & Op.Endereco, Grid.FontePequena, Brushes.Blue, Grid.Celula.X + CInt((Grid.Celula.Width - tamanho.Width) \ 2), CSng(Grid.Celula.Y + 2))

        Gp.Dispose()
    End Sub

    ''' <summary>
    ''' Draws a comment row as one wide box across all columns, minus the right margin, with up to
    ''' two lines of dark green text. It uses Grid.Celula as Desenha_simbolo left it. The local
    ''' AreaDes declared below hides the module field, so the shared band is left unchanged.
    ''' </summary>
    Private Sub Comentario(ByVal Coluna_ As Short, ByVal Linha_ As Short, ByRef Grid As Ladder)

        ' Only column 0 draws; a call for any other column of the row returns at once, so the wide
        ' box is painted once per row.
        If Coluna_ > 0 Then Exit Sub

        Dim Gp As Graphics = Grid.Panel1.CreateGraphics()
        ' Width covers Colunas cells minus Margem_D: with 10 columns at zoom 2 that is 800 -
        ' Margem_D pixels. The light blue outline in caixa is inset 2 pixels on every side.
        Dim AreaDes As Rectangle = New Rectangle(Grid.Celula.X, Grid.Celula.Y, Grid.Celula.Width * Grid.Colunas - Grid.Margem_D, Grid.Celula.Height)
        Dim caixa As Rectangle = New Rectangle(Grid.Celula.X + 2, Grid.Celula.Y + 2, (Grid.Celula.Width * Grid.Colunas) - Grid.Margem_D - 4, Grid.Celula.Height - 4)

        Gp.FillRectangle(Brushes.White, AreaDes)
        Gp.DrawRectangle(Pens.LightBlue, caixa)


        ' The comment text always comes from the symbol in column 0 of the row. It is split into
        ' lines here, not through Caixas(9), which holds the text being typed while the row is
        ' edited and must not be overwritten by a repaint.
        Dim Linhas_() As String = Split(Replace(Grid.Simbolos(0, Linha_).Valor, vbCrLf, vbLf), vbLf)

        ' Both CRLF and bare LF end a line, because CRLF is turned into LF before the split. Text
        ' with no break gives a single line.
        Dim a As String
        Dim Tamanho As SizeF
        Dim i As Short

        ' The loop visits every line, but the test below draws only the first two.
        For i = 0 To CShort(Linhas_.GetLength(0) - 1)
            If i < 2 Then
                a = Linhas_(i)
                Tamanho = Gp.MeasureString(a.ToString, Grid.FonteMedia)
                ' Line i is drawn at Celula.Y + (i + 0.4) * text height, 5 pixels in from the
                ' left. For a text height of 12, the first line sits 4.8 pixels and the second
                ' 16.8 pixels below the row top.
                Gp.DrawString(a.ToString, Grid.FonteMedia, Brushes.DarkGreen, Grid.Celula.X + 5, Grid.Celula.Y + ((i + 0.4) * Tamanho.Height))
            End If
        Next i

        Gp.Dispose()
    End Sub


    '--------------------------SELEÇÂO-----------------------------------------------------------------------------------------------------------------
    Public Sub Desenha_Selecao(ByVal Coluna_ As Short, ByVal Linha_ As Short, ByRef Grid As Ladder)

        ' Outlines the selected cell with a 2-pixel light blue pen, inset 2 pixels, tall enough
        ' for the symbol's Altura of 1, 2 or 3 rows; any other Altura draws no outline. A comment
        ' row is outlined in blue across all columns instead, and Grid.Coluna is set to 0.
        Dim Gp As Graphics = Grid.Panel1.CreateGraphics()
        Dim Caneta As New Pen(Color.LightBlue, 2)
        ' Grid.Celula is overwritten here as well, so it points at the selected cell until the
        ' next drawer recomputes it.
        Grid.Celula.Y = CInt(Linha_ * Grid.Celula.Height + Grid.Margem_S) 'posição y inicial da celula no paintbox
        Grid.Celula.X = (Coluna_ * Grid.Celula.Width) + Grid.Margem_E          'posição x inicial da celula no paintbox
        If Grid.Simbolos(Coluna_, Linha_).Classe = enuClasse_do_simbolo.Comentario Then
            Grid.Coluna = 0
            Grid.Celula.X = CInt(Grid.Margem_E)
            Caneta.Color = Color.Blue
            ' The comment outline spans all columns minus twice Traco's width and Margem_D. At
            ' zoom 2 with 10 columns it is 800 - 4 - Margem_D pixels wide.
            Gp.DrawRectangle(Caneta, Grid.Celula.X + 2, Grid.Celula.Y + 2, (Grid.Colunas * Grid.Celula.Width) - (2 * Grid.Traco.Width) - Grid.Margem_D, Grid.Celula.Height - 4)
        ElseIf Grid.Simbolos(Coluna_, Linha_).Altura = 1 Then
            Gp.DrawRectangle(Caneta, Grid.Celula.X + 2, Grid.Celula.Y + 2, Grid.Celula.Width - 4, Grid.Celula.Height - 4)
        ElseIf Grid.Simbolos(Coluna_, Linha_).Altura = 2 Then
            ' Altura 2 spans two rows, 2 * 40 - 4 = 76 pixels at zoom 2, so a tall block is
            ' outlined down through its lower rows.
            Gp.DrawRectangle(Caneta, Grid.Celula.X + 2, Grid.Celula.Y + 2, Grid.Celula.Width - 4, (2 * Grid.Celula.Height) - 4)
        ElseIf Grid.Simbolos(Coluna_, Linha_).Altura = 3 Then
            Gp.DrawRectangle(Caneta, Grid.Celula.X + 2, Grid.Celula.Y + 2, Grid.Celula.Width - 4, (3 * Grid.Celula.Height) - 4)
        End If
        ' Only the pen created here is disposed; the stock Brushes and Pens used elsewhere are
        ' shared system objects.
        Caneta.Dispose()
        Gp.Dispose()
    End Sub

    ''' <summary>
    ''' Repaints the left margin for the rows on screen: a white fill, a 2-pixel dark grey rail at
    ''' Margem_E - 1, and right-aligned three-digit row numbers on each row's mid line. Rows are
    ''' counted from PrimeiraLinha for as many cells as fit in Grid.Height.
    ''' </summary>
    Public Sub Coluna_Inicial(ByVal PrimeiraLinha As Short, ByRef Grid As Ladder)

        Dim PrimeiraLinha_ As Integer
        Dim UltimaLinha_ As Integer

        ' CInt rounds the quotient to the nearest integer and sends halves to the even neighbour.
        ' A height of 420 with 40-pixel cells gives 10 rows, since 10.5 rounds to 10, and a height
        ' of 460 gives 12, since 11.5 rounds to 12.
        Dim LinhasNoPaintBox As Integer = CInt(Grid.Height / Grid.Celula.Height)        'numero de linhas q cabe no paintbox
        PrimeiraLinha_ = PrimeiraLinha                                 'primeira linha
        UltimaLinha_ = PrimeiraLinha + LinhasNoPaintBox                'ultima linha
        ' When the computed last row passes Grid.Linhas - 1 it is set to Grid.Linhas. With 50
        ' rows, a first row of 45 and 10 visible rows, the loop below runs from 45 to 50.
        If UltimaLinha_ > Grid.Linhas - 1 Then UltimaLinha_ = Grid.Linhas 'linha final no paintbox

        Dim ponto1 As New Point
        Dim ponto2 As New Point
        ponto1.X = 0
        ponto1.Y = PrimeiraLinha * Grid.Celula.Height + Grid.Margem_S
        ponto2.X = 0
        ponto2.Y = UltimaLinha_ * Grid.Celula.Height + Grid.Margem_S

        Dim Ponto As Point
        Dim Tamanho As SizeF
        Dim NumeroLinha As String

        Dim areaLinha As New Rectangle(0, 15, Grid.Celula.Width, Grid.Celula.Height - 20)
        Dim lapis As New Pen(Color.DarkGray, 2)

        Dim Gp As Graphics = Grid.Panel1.CreateGraphics()
        ' The margin is cleared from the first row's top to the last row's top before the rail and
        ' numbers are drawn, so numbers drawn earlier in that span are replaced, not overdrawn.
        Gp.FillRectangle(Brushes.White, 0, ponto1.Y, CInt(Grid.Margem_E), ponto2.Y - ponto1.Y)
        Gp.DrawLine(lapis, Grid.Margem_E - 1, ponto1.Y, Grid.Margem_E - 1, ponto2.Y)
        lapis.Dispose()

        ' The ByVal parameter PrimeiraLinha is reused as the loop counter; its starting value was
        ' saved in PrimeiraLinha_ first.
        For PrimeiraLinha = PrimeiraLinha_ To UltimaLinha_
            Ponto.X = Grid.Margem_E - 1
            Ponto.Y = CInt(PrimeiraLinha * Grid.Celula.Height + 15 + areaLinha.Height / 2 + Grid.Margem_S)

            'numero da linha a ser desenhado ao lado do simbolo
            NumeroLinha = Format(PrimeiraLinha + 1, "000")

            ' Format with "000" pads to three digits, so row index 0 shows as 001 and index 41 as
            ' 042; from row 1000 on, the number grows to four digits. The text's right edge sits 1
            ' pixel left of Margem_E, and its centre on the row's mid line.
            Tamanho = Gp.MeasureString(NumeroLinha, Grid.FontePequena)
            Gp.DrawString(NumeroLinha, Grid.FontePequena, Brushes.Blue, Grid.Margem_E - Tamanho.Width - 1, Ponto.Y - Tamanho.Height / 2)
        Next PrimeiraLinha

        Gp.Dispose()
    End Sub

    ''' <summary>
    ''' Draws faint WhiteSmoke cell boundaries for the rows on screen: Colunas + 1 vertical lines
    ''' and one horizontal line at the top of each visible row. It draws no symbols, and
    ''' Redesenha_Tela does not call it.
    ''' </summary>
    Public Sub Desenha_Grid(ByVal PrimeiraLinha As Short, ByRef Grid As Ladder)

        Dim PrimeiraLinha_ As Integer
        Dim UltimaLinha_ As Integer

        Dim LinhasNoPaintBox As Integer = CInt(Grid.Height / Grid.Celula.Height)        'numero de linhas q cabe no paintbox
        PrimeiraLinha_ = PrimeiraLinha                                 'primeira linha
        UltimaLinha_ = PrimeiraLinha + LinhasNoPaintBox                'ultima linha
        ' Here the last row is clamped to Grid.Linhas - 1, so the horizontal lines stop at the top
        ' of the last row.
        If UltimaLinha_ > Grid.Linhas - 1 Then UltimaLinha_ = Grid.Linhas - 1 'linha final no paintbox

        Dim ponto1 As New Point
        Dim ponto2 As New Point
        ponto1.X = 0
        ponto1.Y = PrimeiraLinha * Grid.Celula.Height + Grid.Margem_S
        ponto2.X = 0
        ponto2.Y = UltimaLinha_ * Grid.Celula.Height + Grid.Margem_S

        Dim Ponto As Point
        Dim Gp As Graphics = Grid.Panel1.CreateGraphics()

        'desenhando linhas verticais
        For Cont1 As Integer = 0 To Grid.Colunas
            ' Vertical lines start 1 pixel above the first visible row and are LinhasNoPaintBox
            ' cells long, with no clamp at the end of the grid. With 10 visible rows at zoom 2
            ' they are 400 pixels long.
            Ponto.Y = PrimeiraLinha * Grid.Celula.Height + Grid.Margem_S - 1
            Ponto.X = Cont1 * Grid.Celula.Width + Grid.Margem_E
            Gp.DrawLine(Pens.WhiteSmoke, Ponto.X, Ponto.Y, Ponto.X, Ponto.Y + LinhasNoPaintBox * Grid.Celula.Height)
        Next Cont1

        'desenhando linhas horizontais

        For PrimeiraLinha = PrimeiraLinha_ To UltimaLinha_
            Ponto.X = Grid.Margem_E - 1
            Ponto.Y = PrimeiraLinha * Grid.Celula.Height + Grid.Margem_S
            ' Horizontal lines start at Margem_E - 1 and run Panel1.Width minus both margins.
            ' After Ajusta_Zoom that length is Colunas * Celula.Width, so each line ends 1 pixel
            ' short of the last column's right edge.
            Gp.DrawLine(Pens.WhiteSmoke, Ponto.X, Ponto.Y, Ponto.X + Grid.Panel1.Width - Grid.Margem_E - Grid.Margem_D, Ponto.Y)
        Next PrimeiraLinha

        Gp.Dispose()
    End Sub

    ''' <summary>
    ''' Order matters. Symbols go first, because each drawer fills its cell white and would cover
    ''' wires drawn earlier. All link groups go on top, and the margin's white fill and numbers go
    ''' last. Symbols are redrawn only for the visible rows, links for the whole grid.
    ''' </summary>
    Public Sub Redesenha_Tela(ByVal PrimeiraLinha As Short, ByRef Grid As Ladder)
        'redesenha a tela conforme a primeira linha
        Redesenha_Simbolos_Da_Tela(PrimeiraLinha, Grid)
        Redesenha_Todas_As_Ligacoesa(Grid)
        Coluna_Inicial(PrimeiraLinha, Grid)
    End Sub

    ''' <summary>
    ''' Differs from Redesenha_Tela only in its symbol pass, which clears blank cells before drawing
    ''' any symbol. The wires and the margin follow in the same order.
    ''' </summary>
    Public Sub Redesenha_Tela_Monitoramento(ByVal PrimeiraLinha As Short, ByRef Grid As Ladder)
        'redesenha a tela conforme a primeira linha
        Redesenha_Simbolos_Da_Tela_Monitoramento(PrimeiraLinha, Grid)
        Redesenha_Todas_As_Ligacoesa(Grid)
        Coluna_Inicial(PrimeiraLinha, Grid)
    End Sub

    ''' <summary>
    ''' Repaints a five-row window centred on Linha across all columns, then every link in the grid.
    ''' Near the edges the window shrinks: Linha 0 gives rows 0 to 2, and Linha 49 in a 50-row grid
    ''' gives rows 47 to 49. The margin numbers are not redrawn.
    ''' </summary>
    Public Sub Redesenha_regiao(ByVal Linha As Integer, ByRef Grid As Ladder)
        'redesenha regiao proxima a linha
        Dim L1 As Integer
        Dim L2 As Integer

        L1 = Linha - 2
        L2 = Linha + 2

        'tratar bordas do end_ grid
        If L1 < 0 Then L1 = 0
        If L2 > Grid.Linhas - 1 Then L2 = Grid.Linhas - 1

        'redesenhar linhas acima/ bordas do grid
        For Linha1 As Integer = L1 To L2
            For Coluna1 As Integer = 0 To Grid.Colunas - 1 'redesenhar colunas
                ' Every cell goes through Desenha_simbolo, NOP cells included, so outside
                ' monitoring NOP's redraw of a neighbouring Parte_De_Bloco block applies here too.
                Desenha_simbolo(CShort(Coluna1), CShort(Linha1), Grid)
            Next Coluna1
        Next Linha1

        ' Links are redrawn after all the symbols, because the white cell fills above would
        ' otherwise cover them.
        Redesenha_Todas_As_Ligacoesa(Grid)
    End Sub

    ''' <summary>
    ''' Draws the rows visible from PrimeiraLinha, column by column, clamping the last row to
    ''' Grid.Linhas - 1. NOP cells go straight to NOP, which computes its own cell position; every
    ''' other type goes through Desenha_simbolo. Cells are drawn top to bottom and left to right,
    ''' and NOP redraws a neighbouring block whose text its white fill may have covered.
    ''' </summary>
    Private Sub Redesenha_Simbolos_Da_Tela(ByVal PrimeiraLinha As Integer, ByRef Grid As Ladder)

        ' With Grid.Height of 400 and 40-pixel cells, a first row of 5 gives rows 5 to 15, clamped
        ' if the grid is shorter.
        Dim LinhasNoPaintBox As Integer = CInt(Grid.Height / Grid.Celula.Height)
        Dim PrimeiraLinha_ As Integer = PrimeiraLinha                                 'primeira linha
        Dim UltimaLinha_ As Integer = PrimeiraLinha + LinhasNoPaintBox                'ultima linha
        If UltimaLinha_ >= Grid.Linhas Then UltimaLinha_ = Grid.Linhas - 1 'linha final no paintbox

        For Linha As Integer = PrimeiraLinha_ To UltimaLinha_ 'redesenhar linhas
            For Coluna As Integer = 0 To Grid.Colunas - 1 'redesenhar colunas
                If Grid.Simbolos(Coluna, Linha).Tipo = enuTipo_de_simbolo.NOP Then NOP(CShort(Coluna), CShort(Linha), Grid) Else Desenha_simbolo(CShort(Coluna), CShort(Linha), Grid)
            Next Coluna
        Next Linha
    End Sub

    ''' <summary>
    ''' Monitoring redraw works in two passes. Every blank cell (NOP or Parte_De_Bloco) on screen is
    ''' painted white first, and only then are the remaining symbols drawn. Block drawers write
    ''' operand values outside their own cell: input values to the left of the box, output values to
    ''' the right. A tall block also fills the rows below its own. If a blank cell were painted
    ''' after such a block, its white fill would wipe that text or the lower part of the box.
    ''' Parte_De_Bloco cells are only blanked here and are never drawn while monitoring.
    ''' </summary>
    Private Sub Redesenha_Simbolos_Da_Tela_Monitoramento(ByVal PrimeiraLinha As Integer, ByRef Grid As Ladder)

        Dim LinhasNoPaintBox As Integer = CInt(Grid.Height / Grid.Celula.Height)
        Dim PrimeiraLinha_ As Integer = PrimeiraLinha                                 'primeira linha
        Dim UltimaLinha_ As Integer = PrimeiraLinha + LinhasNoPaintBox                'ultima linha
        If UltimaLinha_ > Grid.Linhas Then UltimaLinha_ = Grid.Linhas 'linha final no paintbox

        For Linha As Integer = PrimeiraLinha_ To UltimaLinha_ 'redesenhar linhas
            For Coluna As Integer = 0 To Grid.Colunas - 1 'redesenhar colunas
                If (Grid.Simbolos(Coluna, Linha).Tipo = enuTipo_de_simbolo.NOP) Or (Grid.Simbolos(Coluna, Linha).Tipo = enuTipo_de_simbolo.Parte_De_Bloco) Then 'Desenha NOP para apagar
                    ' Monitoramento_ is True while this runs, so NOP only clears the cell and
                    ' draws the margin tick. It skips its neighbour redraw, so no block is drawn
                    ' before every blank cell in range has been cleared.
                    NOP(CShort(Coluna), CShort(Linha), Grid)
                End If
            Next Coluna
        Next Linha
        For Linha As Integer = PrimeiraLinha_ To UltimaLinha_ 'redesenhar linhas
            For Coluna As Integer = 0 To Grid.Colunas - 1 'redesenhar colunas
                If (Grid.Simbolos(Coluna, Linha).Tipo <> enuTipo_de_simbolo.NOP) And (Grid.Simbolos(Coluna, Linha).Tipo <> enuTipo_de_simbolo.Parte_De_Bloco) Then
                    ' Desenha_simbolo recomputes Grid.Celula and AreaDes for each cell, so nothing
                    ' left by the first pass carries into this one.
                    Desenha_simbolo(CShort(Coluna), CShort(Linha), Grid)
                End If
            Next Coluna
        Next Linha

    End Sub

    ''' <summary>
    ''' Draws every cell of the grid, rows top to bottom and columns left to right, all through
    ''' Desenha_simbolo, whatever is on screen. It does not redraw links or the margin, so a full
    ''' redraw also needs Redesenha_Todas_As_Ligacoesa afterwards.
    ''' </summary>
    Public Sub Redesenha_Todos_os_Simbolos(ByRef Grid As Ladder)
        Dim Cont1 As Integer
        Dim Cont2 As Integer

        For Cont2 = 0 To Grid.Linhas - 1 'redesenhar linhas
            For Cont1 = 0 To Grid.Colunas - 1 'redesenhar colunas
                Desenha_simbolo(CShort(Cont1), CShort(Cont2), Grid)
            Next Cont1
        Next Cont2
    End Sub

End Module
