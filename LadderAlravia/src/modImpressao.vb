' Draws a ladder diagram with GDI+: page and variable-list headers, the left rail with rung
' numbers, contacts, coils and function blocks, all placed inside rectangles held in module
' fields. Ajusta_Zoom must run before any drawing, because it creates the three fonts and sets the
' cell size and the stroke width that every routine reads. ImprimeLinha drives one rung: it draws
' the rail segment and the rung number, passes each column to Desenha_simbolo, and then calls
' DesenhaLigacoesDaLinha. The element routines keep no state of their own. They read AreaDes or
' AreaDesBloco and the shared Celula, reuse the ponto1 and ponto2 scratch points, and take operand
' text from Simbolos(Col, Lin).Operandos at fixed indexes.
Imports CLP
Imports CLP.modEstrutura

Partial Module modImpressao
    ''' <summary>
    ''' Scratch points shared by almost every drawing routine, including Coluna_Inicial. Each
    ''' routine sets both coordinates before drawing, so a value left over from one call means
    ''' nothing to the next.
    ''' </summary>
    Private ponto1, ponto2 As Point
    ''' <summary>
    ''' Drawing area of the current contact, coil or wire cell. The element routines read it but
    ''' never change it, so it must already hold the right cell before any of them is called. Block
    ''' routines also take their EN and ENO leads from it.
    ''' </summary>
    Private AreaDes As Rectangle
    ''' <summary>
    ''' Cell rectangle. Ajusta_Zoom sets its Width and Height, and NOP sets its X and Y from a
    ''' column and row. Endereco_Do_Contato, Comentario, Coluna_Inicial and Cabecalho read it, so
    ''' its size depends on the zoom last applied.
    ''' </summary>
    Public Celula As Rectangle
    ''' <summary>
    ''' Outer frame of a function block. Each block routine draws its box inset 15 px on the left
    ''' and right and 5 px at the top and bottom of this frame, and keeps the gaps for pin stubs and
    ''' operand text.
    ''' </summary>
    Private AreaDesBloco As Rectangle
    ''' <summary>
    ''' Ajusta_Zoom does not write this field; its parameter of the same name hides it inside that
    ''' method.
    ''' </summary>
    Public Zoom As Byte
    ''' <summary>
    ''' FontePequena is used for pin labels, operand values, titles and rung numbers. FonteMedia is
    ''' used for rung comments, and FonteGrande for page headers and the variable-table header.
    ''' Ajusta_Zoom recreates all three.
    ''' </summary>
    Public FontePequena, FonteMedia, FonteGrande As Font
    ''' <summary>
    ''' Shared stroke for every contact, coil and block outline. Ajusta_Zoom changes only its Width,
    ''' so the routines here never dispose it.
    ''' </summary>
    Public Traco As New Pen(Color.Black, 2)
    ''' <summary>
    ''' Pixel offsets. Margem_E is the X of the left rail, Margem_S is added to every row's Y, and
    ''' Margem_D is subtracted from the page width to find where header rules and the page number
    ''' end.
    ''' </summary>
    Public Margem_E, Margem_D, Margem_S, Margem_I As Short
    ''' <summary>
    ''' Number of cells drawn per rung by ImprimeLinha, and the width, in cells, of the comment band
    ''' drawn by Comentario.
    ''' </summary>
    Public Colunas As Integer

    ''' <summary>
    ''' Sets fonts, cell size and stroke width for one of three zoom levels. Every level keeps the
    ''' cell at twice as wide as tall: 60x30, 80x40 or 100x50. Zoom 2 gives 7, 8 and 9 pt fonts and
    ''' a 2 px stroke.
    ''' </summary>
    Public Sub Ajusta_Zoom(ByVal Zoom As Byte)
        ' A value other than 1, 2 or 3 matches no case. Fonts, Celula and Traco then keep their
        ' previous values, or stay unset if no level was ever applied.
        Select Case Zoom
            Case 1
                ' The old fonts are disposed before new ones are assigned, so repeated zoom
                ' changes release each previous set of GDI+ font resources.
                LiberaFontes()
                FontePequena = New Font("arial", 4, FontStyle.Regular, GraphicsUnit.Point, 1)
                FonteMedia = New Font("arial", 5, FontStyle.Regular, GraphicsUnit.Point, 1)
                FonteGrande = New Font("arial", 7, FontStyle.Regular, GraphicsUnit.Point, 1)
                ' Only Width and Height change. Celula's X and Y stay as NOP last left them.
                Celula.Width = 60
                Celula.Height = 30
                ' The thinnest stroke is used at the smallest cell size, so lines stay in
                ' proportion to the 60x30 cell.
                Traco.Width = 1
            Case 2
                LiberaFontes()
                FontePequena = New Font("arial", 7, FontStyle.Regular, GraphicsUnit.Point, 1)
                FonteMedia = New Font("arial", 8, FontStyle.Regular, GraphicsUnit.Point, 1)
                FonteGrande = New Font("arial", 9, FontStyle.Regular, GraphicsUnit.Point, 1)
                Celula.Width = 80
                Celula.Height = 40
                Traco.Width = 2
            ' Zoom 3 keeps the 2 px stroke of zoom 2 but enlarges cells by 25% and each font by
            ' one point.
            Case 3
                LiberaFontes()
                FontePequena = New Font("arial", 8, FontStyle.Regular, GraphicsUnit.Point, 1)
                FonteMedia = New Font("arial", 9, FontStyle.Regular, GraphicsUnit.Point, 1)
                FonteGrande = New Font("arial", 10, FontStyle.Regular, GraphicsUnit.Point, 1)
                Celula.Width = 100
                Celula.Height = 50
                Traco.Width = 2
        End Select

    End Sub

    ''' <summary>
    ''' Disposes whichever fonts exist and skips fields that are still Nothing, as on the first
    ''' call. The fields keep pointing at the disposed fonts, and in this file every call is
    ''' followed at once by new assignments.
    ''' </summary>
    Private Sub LiberaFontes()
        If FontePequena IsNot Nothing Then FontePequena.Dispose()
        If FonteMedia IsNot Nothing Then FonteMedia.Dispose()
        If FonteGrande IsNot Nothing Then FonteGrande.Dispose()
    End Sub

    ''' <summary>
    ''' Draws a contact as two horizontal leads at mid-height and two full-height bars. The bars
    ''' stand 10% of the width either side of the centre. With AreaDes at X=0, 80 wide and 40 tall,
    ''' the leads run 0–32 and 48–80 at Y=20, and the bars stand at X=32 and X=48 from Y=0 to 40.
    ''' </summary>
    Private Sub NA(ByVal Col As Short, ByVal Lin As Short, ByRef GR As Graphics)

        ponto1.X = AreaDes.X
        ' Height / 2 is a Double, and assigning it to the Integer field rounds half to even. A
        ' height of 25 gives 12.5, which becomes 12.
        ponto1.Y = AreaDes.Y + AreaDes.Height / 2
        ' The lead stops exactly where the left bar is drawn below, so the lead and the bar meet
        ' without a gap.
        ponto2.X = AreaDes.X + (AreaDes.Width / 2 - AreaDes.Width * 0.1)
        ponto2.Y = ponto1.Y

        GR.DrawLine(Traco, ponto1, ponto2)

        ' The right lead starts at the second bar's X, mirroring the left lead about the centre.
        ponto1.X = AreaDes.X + (AreaDes.Width / 2 + AreaDes.Width * 0.1)
        ponto1.Y = AreaDes.Y + AreaDes.Height / 2
        ponto2.X = AreaDes.X + AreaDes.Width
        ponto2.Y = ponto1.Y

        GR.DrawLine(Traco, ponto1, ponto2)

        ' The left bar spans the whole AreaDes height, from its top to its bottom.
        ponto1.X = AreaDes.X + (AreaDes.Width / 2 - AreaDes.Width * 0.1)
        ponto1.Y = AreaDes.Y
        ponto2.X = ponto1.X
        ponto2.Y = AreaDes.Y + AreaDes.Height

        GR.DrawLine(Traco, ponto1, ponto2)

        ponto1.X = AreaDes.X + (AreaDes.Width / 2 + AreaDes.Width * 0.1)
        ponto1.Y = AreaDes.Y
        ponto2.X = ponto1.X
        ponto2.Y = AreaDes.Y + AreaDes.Height

        GR.DrawLine(Traco, ponto1, ponto2)

    End Sub

    ''' <summary>
    ''' Draws the same two leads and two bars as NA, then adds a diagonal across the gap between the
    ''' bars.
    ''' </summary>
    Private Sub NF(ByVal Col As Short, ByVal Lin As Short, ByRef GR As Graphics)

        ' These first four strokes match NA point for point, so any change to the contact outline
        ' must be made in both routines.
        ponto1.X = AreaDes.X
        ponto1.Y = AreaDes.Y + AreaDes.Height / 2
        ponto2.X = AreaDes.X + (AreaDes.Width / 2 - AreaDes.Width * 0.1)
        ponto2.Y = ponto1.Y

        GR.DrawLine(Traco, ponto1, ponto2)

        ponto1.X = AreaDes.X + (AreaDes.Width / 2 + AreaDes.Width * 0.1)
        ponto1.Y = AreaDes.Y + AreaDes.Height / 2
        ponto2.X = AreaDes.X + AreaDes.Width
        ponto2.Y = ponto1.Y

        GR.DrawLine(Traco, ponto1, ponto2)

        ponto1.X = AreaDes.X + (AreaDes.Width / 2 - AreaDes.Width * 0.1)
        ponto1.Y = AreaDes.Y
        ponto2.X = ponto1.X
        ponto2.Y = AreaDes.Y + AreaDes.Height

        GR.DrawLine(Traco, ponto1, ponto2)

        ponto1.X = AreaDes.X + (AreaDes.Width / 2 + AreaDes.Width * 0.1)
        ponto1.Y = AreaDes.Y
        ponto2.X = ponto1.X
        ponto2.Y = AreaDes.Y + AreaDes.Height

        GR.DrawLine(Traco, ponto1, ponto2)

        ' The diagonal runs from the left bar at 90% of the height up to the right bar at 10%.
        ' With X=0, 80 wide and 40 tall, it goes from (32, 36) to (48, 4).
        ponto1.X = AreaDes.X + (AreaDes.Width / 2 - AreaDes.Width * 0.1)
        ponto1.Y = AreaDes.Y + AreaDes.Height - 0.1 * AreaDes.Height

        ponto2.X = AreaDes.X + (AreaDes.Width / 2 + AreaDes.Width * 0.1)
        ponto2.Y = AreaDes.Y + (0.1 * AreaDes.Height)

        GR.DrawLine(Traco, ponto1, ponto2)


    End Sub

    ''' <summary>
    ''' Draws a coil as a left lead and two arcs that open toward each other, like "( )". The arcs
    ''' are 6 px wide and span the full height. The coil's edges sit 15% of the width either side of
    ''' the centre.
    ''' </summary>
    Private Sub SAIDA(ByVal Col As Short, ByVal Lin As Short, ByRef GR As Graphics)
        ' Only the arc's width and height matter here. Its X is replaced before each of the two
        ' DrawArc calls.
        Dim Arco As New Rectangle(0, AreaDes.Y, 6, AreaDes.Height)

        ponto1.X = AreaDes.X
        ponto1.Y = AreaDes.Y + AreaDes.Height / 2
        ' The lead ends at 35% of the width, which is the left edge of the first arc.
        ponto2.X = AreaDes.X + (AreaDes.Width / 2 - AreaDes.Width * 0.15)
        ponto2.Y = ponto1.Y

        GR.DrawLine(Traco, ponto1, ponto2)



        ' GDI+ measures angles clockwise from the positive X axis. Starting at 90° (bottom) and
        ' sweeping +180° passes through the left side to the top, which gives the "(" half. With
        ' X=0 and width 80, the arc box starts at 28, where the lead ends.
        Arco.X = (AreaDes.X + (AreaDes.Width / 2 - AreaDes.Width * 0.15))
        GR.DrawArc(Traco, Arco, 90, 180)

        ' The box is placed so that its right edge is at 65% of the width. A sweep of −180° from
        ' the bottom passes through the right side, which gives ")". With width 80, the box spans
        ' 46–52.
        Arco.X = (AreaDes.X + (AreaDes.Width / 2 + AreaDes.Width * 0.15)) - Arco.Width
        GR.DrawArc(Traco, Arco, 90, -180)

    End Sub

    ''' <summary>
    ''' Draws a single horizontal line across the full AreaDes width at mid-height. Its ends meet
    ''' the leads of neighbouring cells, which are drawn at the same relative height.
    ''' </summary>
    Private Sub Ligacao_H(ByRef GR As Graphics)

        ponto1.X = AreaDes.X
        ponto1.Y = AreaDes.Y + AreaDes.Height / 2
        ponto2.X = AreaDes.X + AreaDes.Width
        ponto2.Y = ponto1.Y

        GR.DrawLine(Traco, ponto1, ponto2)

    End Sub

    ''' <summary>
    ''' Moves the shared Celula to the given column and row, which routines such as
    ''' Endereco_Do_Contato then rely on. In column 0 it also draws a short gray stub off the left
    ''' rail.
    ''' </summary>
    Private Sub NOP(ByVal Col As Short, ByVal Lin As Short, ByRef GR As Graphics)
        Dim Re As Rectangle
        Dim p3, p4 As Point

        ' With an 80x40 cell, Margem_E=50 and Col=2, X becomes 210. With Margem_S=60 and Lin=3, Y
        ' becomes 180.
        Celula.X = (Celula.Width * Col) + Margem_E
        Celula.Y = (Celula.Height * Lin) + Margem_S

        ' Only Re.Height is used below: the cell height minus 20, the same value Coluna_Inicial
        ' gets from Re2.
        Re = New Rectangle(Celula.X, Celula.Y + 15, Celula.Width, Celula.Height - 20)

        If Col = 0 Then
            p3.X = Margem_E - 1
            ' The stub's Y uses the same formula as the rung number in Coluna_Inicial, so the stub
            ' and the number line up. With height 40, Margem_S=60 and Lin=2, the stub is at
            ' 80+15+10+60 = 165.
            p3.Y = Lin * Celula.Height + 15 + Re.Height / 2 + Margem_S
            ' The stub starts 1 px left of Margem_E, on the rail drawn by Coluna_Inicial, and
            ' reaches 10 px to the right.
            p4.X = Margem_E + 10
            p4.Y = p3.Y
            GR.DrawLine(Pens.DarkGray, p3, p4)
        End If
    End Sub

    ''' <summary>
    ''' Draws a two-input arithmetic block titled ADD. The box has a title rule, EN and ENO leads,
    ''' IN1 and IN2 pins on the left, and OUT on the right. Operand values are drawn in blue outside
    ''' the box: inputs right-aligned to the stub, the output starting past its stub. The routines
    ''' from DIV through BIT repeat this skeleton, so a layout change has to be made in each of
    ''' them.
    ''' </summary>
    Private Sub ADD(ByVal Col As Short, ByVal Lin As Short, ByRef GR As Graphics, ByRef Simbolos(,) As Simbolo)
        Dim op As clsOperando

        ' The box is inset from AreaDesBloco to leave 15 px for the enable leads and operand text.
        ' A frame at (0, 0, 160, 80) gives Re1 = (15, 5, 130, 70).
        Dim Re1 As New Rectangle(AreaDesBloco.X + 15, AreaDesBloco.Y + 5, AreaDesBloco.Width - 30, AreaDesBloco.Height - 10)

        GR.DrawRectangle(Traco, Re1)

        ' The title rule sits at 17% of the box height. In the 70 px box, CInt(11.9) = 12, so the
        ' rule is at Y=17.
        GR.DrawLine(Traco, Re1.X, Re1.Y + CInt(Re1.Height * 0.17), Re1.X + Re1.Width, Re1.Y + CInt(Re1.Height * 0.17))

        Dim NomeBloco = GR.MeasureString("ADD", FontePequena)
        ' The title is centred on the whole frame, not on Re1; the 15 px insets are equal, so the
        ' result matches. CLng rounds the Single gap before the integer division: with frame width
        ' 160 and a text width of 21.7, the gap 138.3 becomes 138, and 138 \ 2 gives an offset of
        ' 69.
        GR.DrawString("ADD", FontePequena, Brushes.Black, AreaDesBloco.X + CInt(CLng(AreaDesBloco.Width - NomeBloco.Width) \ 2), AreaDesBloco.Y + 6)


        ' The EN lead uses AreaDes, not AreaDesBloco. Its 15 px length reaches the box only when
        ' both rectangles share a left edge.
        ponto1.X = AreaDes.X
        ponto1.Y = AreaDes.Y + AreaDes.Height / 2
        ponto2.X = AreaDes.X + 15
        ponto2.Y = ponto1.Y
        GR.DrawLine(Traco, ponto1, ponto2)
        ' The EN label is drawn just under the title rule, at 18.5% of the box height. In a 70 px
        ' box, that is CInt(12.95) = 13 px down.
        GR.DrawString("EN", FontePequena, Brushes.Black, Re1.X, Re1.Y + CInt(Re1.Height * 0.185))


        ' The ENO lead mirrors the EN lead on the right: the last 15 px of AreaDes at mid-height.
        ponto1.X = AreaDes.X + AreaDes.Width - 15
        ponto1.Y = AreaDes.Y + AreaDes.Height / 2
        ponto2.X = AreaDes.X + AreaDes.Width
        ponto2.Y = ponto1.Y
        GR.DrawLine(Traco, ponto1, ponto2)

        NomeBloco = GR.MeasureString("ENO", FontePequena)
        ' The ENO label is right-aligned to the box's inner edge. With Re1 at X=115 and width 130,
        ' a 22.4 px label gives 222.6, which rounds to 223.
        GR.DrawString("ENO", FontePequena, Brushes.Black, CInt(Re1.X + Re1.Width - NomeBloco.Width), Re1.Y + CInt(Re1.Height * 0.185))

        ' The IN1 stub is 3 px long, ending on the box's left edge at 65% of the box height. In a
        ' box at Y=5 that is 70 px tall, 5 + 45.5 = 50.5 rounds half to even, to 50.
        ponto1.X = Re1.X - 3
        ponto1.Y = Re1.Y + Re1.Height * 0.65
        ponto2.X = Re1.X
        ponto2.Y = ponto1.Y

        GR.DrawLine(Traco, ponto1, ponto2)
        ' NomeBloco still holds the "ENO" measurement. Only its Height is used to centre the
        ' label, and that matches other single-line text in the same font.
        GR.DrawString("IN1", FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - NomeBloco.Height / 2)

        ' Simbolos is indexed column first, and this block takes IN1 from Operandos(1), IN2 from
        ' Operandos(2) and OUT from Operandos(3).
        op = Simbolos(Col, Lin).Operandos(1)
        Dim Texto1 As String = op.Valor

        NomeBloco = GR.MeasureString(Texto1, FontePequena)
        ' This moves the point to the left by the text width, so the value ends at the stub's
        ' start. With the stub at 112 and a width of 20.3, 91.7 rounds to 92, and the text is
        ' drawn from 91.
        ponto1.X = ponto1.X - NomeBloco.Width
        GR.DrawString(Texto1, FontePequena, Brushes.Blue, ponto1.X - 1, ponto1.Y - NomeBloco.Height / 2)


        ' The IN2 pin sits at 80% of the box height. In a box at Y=5 that is 70 px tall, it lands
        ' at 61, 11 px below IN1.
        ponto1.X = Re1.X - 3
        ponto1.Y = Re1.Y + Re1.Height * 0.8
        ponto2.X = Re1.X
        ponto2.Y = ponto1.Y

        GR.DrawLine(Traco, ponto1, ponto2)
        ' NomeBloco now measures the IN1 value, not a label. The Height is all that is used, and
        ' it is the same for any single line in FontePequena.
        GR.DrawString("IN2", FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - NomeBloco.Height / 2)

        op = Simbolos(Col, Lin).Operandos(2)
        Texto1 = op.Valor

        NomeBloco = GR.MeasureString(Texto1, FontePequena)
        ponto1.X = ponto1.X - NomeBloco.Width
        GR.DrawString(Texto1, FontePequena, Brushes.Blue, ponto1.X - 1, ponto1.Y - NomeBloco.Height / 2)


        ' The output stub starts on the box's right edge, at the same 65% height as IN1, and runs
        ' 3 px outward.
        ponto1.X = Re1.X + Re1.Width
        ponto1.Y = Re1.Y + Re1.Height * 0.65
        ponto2.X = Re1.X + Re1.Width + 3
        ponto2.Y = ponto1.Y

        GR.DrawLine(Traco, ponto1, ponto2)

        NomeBloco = GR.MeasureString("OUT", FontePequena)
        ' Subtracting the extra 3 px from the stub end makes the label end exactly on the box's
        ' right edge.
        GR.DrawString("OUT", FontePequena, Brushes.Black, ponto2.X - NomeBloco.Width - 3, ponto2.Y - NomeBloco.Height / 2)

        op = Simbolos(Col, Lin).Operandos(3)
        Texto1 = op.Valor

        NomeBloco = GR.MeasureString(Texto1, FontePequena)
        ' The output value starts at ponto1.X + 3, the outer end of the stub. It grows to the
        ' right, unlike the input values, which grow to the left.
        GR.DrawString(Texto1, FontePequena, Brushes.Blue, ponto1.X + 3, ponto1.Y - NomeBloco.Height / 2)

    End Sub

    ''' <summary>
    ''' Same layout as ADD with the title DIV. IN1 and IN2 at 65% and 80% come from operands 1 and
    ''' 2, and OUT at 65% comes from operand 3.
    ''' </summary>
    Private Sub DIV(ByVal Col As Short, ByVal Lin As Short, ByRef GR As Graphics, ByRef Simbolos(,) As Simbolo)
        Dim op As clsOperando

        ' With a frame of (0, 0, 200, 100), Re1 is (15, 5, 170, 90). The rule falls at 5 +
        ' CInt(15.3) = 20, and the IN1 pin at 5 + 58.5 = 63.5, which rounds to 64.
        Dim Re1 As New Rectangle(AreaDesBloco.X + 15, AreaDesBloco.Y + 5, AreaDesBloco.Width - 30, AreaDesBloco.Height - 10)

        GR.DrawRectangle(Traco, Re1)

        GR.DrawLine(Traco, Re1.X, Re1.Y + CInt(Re1.Height * 0.17), Re1.X + Re1.Width, Re1.Y + CInt(Re1.Height * 0.17))

        Dim NomeBloco = GR.MeasureString("DIV", FontePequena)
        ' The title position depends on its measured width. A shorter or longer name shifts it,
        ' but it stays centred on the frame.
        GR.DrawString("DIV", FontePequena, Brushes.Black, AreaDesBloco.X + CInt(CLng(AreaDesBloco.Width - NomeBloco.Width) \ 2), AreaDesBloco.Y + 6)


        ponto1.X = AreaDes.X
        ponto1.Y = AreaDes.Y + AreaDes.Height / 2
        ponto2.X = AreaDes.X + 15
        ponto2.Y = ponto1.Y
        GR.DrawLine(Traco, ponto1, ponto2)
        GR.DrawString("EN", FontePequena, Brushes.Black, Re1.X, Re1.Y + CInt(Re1.Height * 0.185))


        ponto1.X = AreaDes.X + AreaDes.Width - 15
        ponto1.Y = AreaDes.Y + AreaDes.Height / 2
        ponto2.X = AreaDes.X + AreaDes.Width
        ponto2.Y = ponto1.Y
        GR.DrawLine(Traco, ponto1, ponto2)

        NomeBloco = GR.MeasureString("ENO", FontePequena)
        GR.DrawString("ENO", FontePequena, Brushes.Black, CInt(Re1.X + Re1.Width - NomeBloco.Width), Re1.Y + CInt(Re1.Height * 0.185))

        ponto1.X = Re1.X - 3
        ponto1.Y = Re1.Y + Re1.Height * 0.65
        ponto2.X = Re1.X
        ponto2.Y = ponto1.Y

        GR.DrawLine(Traco, ponto1, ponto2)
        GR.DrawString("IN1", FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - NomeBloco.Height / 2)

        ' If the operand order in Simbolos changes, these indexes must follow it. Each pin reads
        ' one fixed slot.
        op = Simbolos(Col, Lin).Operandos(1)
        Dim Texto1 As String = op.Valor

        NomeBloco = GR.MeasureString(Texto1, FontePequena)
        ponto1.X = ponto1.X - NomeBloco.Width
        GR.DrawString(Texto1, FontePequena, Brushes.Blue, ponto1.X - 1, ponto1.Y - NomeBloco.Height / 2)


        ponto1.X = Re1.X - 3
        ' In the 90 px example box, IN2 lands at 5 + 72 = 77.
        ponto1.Y = Re1.Y + Re1.Height * 0.8
        ponto2.X = Re1.X
        ponto2.Y = ponto1.Y

        GR.DrawLine(Traco, ponto1, ponto2)
        GR.DrawString("IN2", FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - NomeBloco.Height / 2)

        op = Simbolos(Col, Lin).Operandos(2)
        Texto1 = op.Valor

        NomeBloco = GR.MeasureString(Texto1, FontePequena)
        ponto1.X = ponto1.X - NomeBloco.Width
        GR.DrawString(Texto1, FontePequena, Brushes.Blue, ponto1.X - 1, ponto1.Y - NomeBloco.Height / 2)


        ponto1.X = Re1.X + Re1.Width
        ponto1.Y = Re1.Y + Re1.Height * 0.65
        ponto2.X = Re1.X + Re1.Width + 3
        ponto2.Y = ponto1.Y

        GR.DrawLine(Traco, ponto1, ponto2)

        NomeBloco = GR.MeasureString("OUT", FontePequena)
        GR.DrawString("OUT", FontePequena, Brushes.Black, ponto2.X - NomeBloco.Width - 3, ponto2.Y - NomeBloco.Height / 2)

        ' The output value comes from the third operand slot, after both inputs.
        op = Simbolos(Col, Lin).Operandos(3)
        Texto1 = op.Valor

        NomeBloco = GR.MeasureString(Texto1, FontePequena)
        GR.DrawString(Texto1, FontePequena, Brushes.Blue, ponto1.X + 3, ponto1.Y - NomeBloco.Height / 2)

    End Sub

    ''' <summary>
    ''' Same layout as ADD with the title MUL: operands 1 and 2 on IN1 and IN2, operand 3 on OUT.
    ''' </summary>
    Private Sub MUL(ByVal Col As Short, ByVal Lin As Short, ByRef GR As Graphics, ByRef Simbolos(,) As Simbolo)
        Dim op As clsOperando

        Dim Re1 As New Rectangle(AreaDesBloco.X + 15, AreaDesBloco.Y + 5, AreaDesBloco.Width - 30, AreaDesBloco.Height - 10)

        GR.DrawRectangle(Traco, Re1)

        GR.DrawLine(Traco, Re1.X, Re1.Y + CInt(Re1.Height * 0.17), Re1.X + Re1.Width, Re1.Y + CInt(Re1.Height * 0.17))

        Dim NomeBloco = GR.MeasureString("MUL", FontePequena)
        ' In a 160 px frame, a title measured at 25.1 px leaves 134.9, which CLng rounds to 135.
        ' Integer division gives an offset of 67.
        GR.DrawString("MUL", FontePequena, Brushes.Black, AreaDesBloco.X + CInt(CLng(AreaDesBloco.Width - NomeBloco.Width) \ 2), AreaDesBloco.Y + 6)


        ponto1.X = AreaDes.X
        ponto1.Y = AreaDes.Y + AreaDes.Height / 2
        ponto2.X = AreaDes.X + 15
        ponto2.Y = ponto1.Y
        GR.DrawLine(Traco, ponto1, ponto2)
        GR.DrawString("EN", FontePequena, Brushes.Black, Re1.X, Re1.Y + CInt(Re1.Height * 0.185))


        ponto1.X = AreaDes.X + AreaDes.Width - 15
        ponto1.Y = AreaDes.Y + AreaDes.Height / 2
        ponto2.X = AreaDes.X + AreaDes.Width
        ponto2.Y = ponto1.Y
        GR.DrawLine(Traco, ponto1, ponto2)

        NomeBloco = GR.MeasureString("ENO", FontePequena)
        GR.DrawString("ENO", FontePequena, Brushes.Black, CInt(Re1.X + Re1.Width - NomeBloco.Width), Re1.Y + CInt(Re1.Height * 0.185))

        ponto1.X = Re1.X - 3
        ponto1.Y = Re1.Y + Re1.Height * 0.65
        ponto2.X = Re1.X
        ponto2.Y = ponto1.Y

        GR.DrawLine(Traco, ponto1, ponto2)
        GR.DrawString("IN1", FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - NomeBloco.Height / 2)

        ' The first operand feeds the upper input pin at 65% of the box height.
        op = Simbolos(Col, Lin).Operandos(1)
        Dim Texto1 As String = op.Valor

        NomeBloco = GR.MeasureString(Texto1, FontePequena)
        ponto1.X = ponto1.X - NomeBloco.Width
        GR.DrawString(Texto1, FontePequena, Brushes.Blue, ponto1.X - 1, ponto1.Y - NomeBloco.Height / 2)


        ponto1.X = Re1.X - 3
        ponto1.Y = Re1.Y + Re1.Height * 0.8
        ponto2.X = Re1.X
        ponto2.Y = ponto1.Y

        GR.DrawLine(Traco, ponto1, ponto2)
        GR.DrawString("IN2", FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - NomeBloco.Height / 2)

        op = Simbolos(Col, Lin).Operandos(2)
        Texto1 = op.Valor

        NomeBloco = GR.MeasureString(Texto1, FontePequena)
        ' Each value is measured separately, so the two inputs are right-aligned to the same stub
        ' X whatever their lengths.
        ponto1.X = ponto1.X - NomeBloco.Width
        GR.DrawString(Texto1, FontePequena, Brushes.Blue, ponto1.X - 1, ponto1.Y - NomeBloco.Height / 2)


        ponto1.X = Re1.X + Re1.Width
        ponto1.Y = Re1.Y + Re1.Height * 0.65
        ponto2.X = Re1.X + Re1.Width + 3
        ponto2.Y = ponto1.Y

        GR.DrawLine(Traco, ponto1, ponto2)

        NomeBloco = GR.MeasureString("OUT", FontePequena)
        GR.DrawString("OUT", FontePequena, Brushes.Black, ponto2.X - NomeBloco.Width - 3, ponto2.Y - NomeBloco.Height / 2)

        ' The output value is left-aligned at the stub end, so it is not shifted by its own width.
        op = Simbolos(Col, Lin).Operandos(3)
        Texto1 = op.Valor

        NomeBloco = GR.MeasureString(Texto1, FontePequena)
        GR.DrawString(Texto1, FontePequena, Brushes.Blue, ponto1.X + 3, ponto1.Y - NomeBloco.Height / 2)

    End Sub

    ''' <summary>
    ''' Same layout as ADD, drawn with the title "SUB". Operands 1 and 2 go on IN1 and IN2, and
    ''' operand 3 on OUT.
    ''' </summary>
    Private Sub SUBB(ByVal Col As Short, ByVal Lin As Short, ByRef GR As Graphics, ByRef Simbolos(,) As Simbolo)
        Dim op As clsOperando

        Dim Re1 As New Rectangle(AreaDesBloco.X + 15, AreaDesBloco.Y + 5, AreaDesBloco.Width - 30, AreaDesBloco.Height - 10)

        GR.DrawRectangle(Traco, Re1)

        GR.DrawLine(Traco, Re1.X, Re1.Y + CInt(Re1.Height * 0.17), Re1.X + Re1.Width, Re1.Y + CInt(Re1.Height * 0.17))

        Dim NomeBloco = GR.MeasureString("SUB", FontePequena)
        ' The name of the routine and the title it prints differ. Only the drawn string decides
        ' what the printout shows.
        GR.DrawString("SUB", FontePequena, Brushes.Black, AreaDesBloco.X + CInt(CLng(AreaDesBloco.Width - NomeBloco.Width) \ 2), AreaDesBloco.Y + 6)


        ponto1.X = AreaDes.X
        ponto1.Y = AreaDes.Y + AreaDes.Height / 2
        ponto2.X = AreaDes.X + 15
        ponto2.Y = ponto1.Y
        GR.DrawLine(Traco, ponto1, ponto2)
        GR.DrawString("EN", FontePequena, Brushes.Black, Re1.X, Re1.Y + CInt(Re1.Height * 0.185))


        ponto1.X = AreaDes.X + AreaDes.Width - 15
        ponto1.Y = AreaDes.Y + AreaDes.Height / 2
        ponto2.X = AreaDes.X + AreaDes.Width
        ponto2.Y = ponto1.Y
        GR.DrawLine(Traco, ponto1, ponto2)

        NomeBloco = GR.MeasureString("ENO", FontePequena)
        GR.DrawString("ENO", FontePequena, Brushes.Black, CInt(Re1.X + Re1.Width - NomeBloco.Width), Re1.Y + CInt(Re1.Height * 0.185))

        ponto1.X = Re1.X - 3
        ponto1.Y = Re1.Y + Re1.Height * 0.65
        ponto2.X = Re1.X
        ponto2.Y = ponto1.Y

        GR.DrawLine(Traco, ponto1, ponto2)
        GR.DrawString("IN1", FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - NomeBloco.Height / 2)

        ' The first operand goes on IN1 at 65%, as in the other arithmetic blocks.
        op = Simbolos(Col, Lin).Operandos(1)
        Dim Texto1 As String = op.Valor

        NomeBloco = GR.MeasureString(Texto1, FontePequena)
        ponto1.X = ponto1.X - NomeBloco.Width
        GR.DrawString(Texto1, FontePequena, Brushes.Blue, ponto1.X - 1, ponto1.Y - NomeBloco.Height / 2)


        ponto1.X = Re1.X - 3
        ponto1.Y = Re1.Y + Re1.Height * 0.8
        ponto2.X = Re1.X
        ponto2.Y = ponto1.Y

        GR.DrawLine(Traco, ponto1, ponto2)
        GR.DrawString("IN2", FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - NomeBloco.Height / 2)

        op = Simbolos(Col, Lin).Operandos(2)
        Texto1 = op.Valor

        NomeBloco = GR.MeasureString(Texto1, FontePequena)
        ponto1.X = ponto1.X - NomeBloco.Width
        GR.DrawString(Texto1, FontePequena, Brushes.Blue, ponto1.X - 1, ponto1.Y - NomeBloco.Height / 2)


        ponto1.X = Re1.X + Re1.Width
        ponto1.Y = Re1.Y + Re1.Height * 0.65
        ponto2.X = Re1.X + Re1.Width + 3
        ponto2.Y = ponto1.Y

        GR.DrawLine(Traco, ponto1, ponto2)

        NomeBloco = GR.MeasureString("OUT", FontePequena)
        GR.DrawString("OUT", FontePequena, Brushes.Black, ponto2.X - NomeBloco.Width - 3, ponto2.Y - NomeBloco.Height / 2)

        ' OUT uses operand 3 and the 3 px label offset shared by ADD, DIV and MUL.
        op = Simbolos(Col, Lin).Operandos(3)
        Texto1 = op.Valor

        NomeBloco = GR.MeasureString(Texto1, FontePequena)
        GR.DrawString(Texto1, FontePequena, Brushes.Blue, ponto1.X + 3, ponto1.Y - NomeBloco.Height / 2)

    End Sub

    ''' <summary>
    ''' Single-input block titled MOVE: an IN pin from operand 1 and an OUT pin from operand 2, both
    ''' at 65% of the box height, so the input and output values face each other across the box.
    ''' </summary>
    Private Sub MOVE(ByVal Col As Short, ByVal Lin As Short, ByRef GR As Graphics, ByRef Simbolos(,) As Simbolo)
        Dim op As clsOperando

        Dim Re1 As New Rectangle(AreaDesBloco.X + 15, AreaDesBloco.Y + 5, AreaDesBloco.Width - 30, AreaDesBloco.Height - 10)

        GR.DrawRectangle(Traco, Re1)

        GR.DrawLine(Traco, Re1.X, Re1.Y + CInt(Re1.Height * 0.17), Re1.X + Re1.Width, Re1.Y + CInt(Re1.Height * 0.17))

        Dim NomeBloco = GR.MeasureString("MOVE", FontePequena)
        ' "MOVE" is the widest of the arithmetic titles, but it is still centred by the same
        ' measured-width rule.
        GR.DrawString("MOVE", FontePequena, Brushes.Black, AreaDesBloco.X + CInt(CLng(AreaDesBloco.Width - NomeBloco.Width) \ 2), AreaDesBloco.Y + 6)


        ponto1.X = AreaDes.X
        ponto1.Y = AreaDes.Y + AreaDes.Height / 2
        ponto2.X = AreaDes.X + 15
        ponto2.Y = ponto1.Y
        GR.DrawLine(Traco, ponto1, ponto2)
        GR.DrawString("EN", FontePequena, Brushes.Black, Re1.X, Re1.Y + CInt(Re1.Height * 0.185))


        ponto1.X = AreaDes.X + AreaDes.Width - 15
        ponto1.Y = AreaDes.Y + AreaDes.Height / 2
        ponto2.X = AreaDes.X + AreaDes.Width
        ponto2.Y = ponto1.Y
        GR.DrawLine(Traco, ponto1, ponto2)

        NomeBloco = GR.MeasureString("ENO", FontePequena)
        GR.DrawString("ENO", FontePequena, Brushes.Black, CInt(Re1.X + Re1.Width - NomeBloco.Width), Re1.Y + CInt(Re1.Height * 0.185))

        ponto1.X = Re1.X - 3
        ponto1.Y = Re1.Y + Re1.Height * 0.65
        ponto2.X = Re1.X
        ponto2.Y = ponto1.Y

        GR.DrawLine(Traco, ponto1, ponto2)
        ' The label here is "IN", without a number, because the block has only one input.
        GR.DrawString("IN", FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - NomeBloco.Height / 2)

        op = Simbolos(Col, Lin).Operandos(1)
        Dim Texto1 As String = op.Valor

        NomeBloco = GR.MeasureString(Texto1, FontePequena)
        ponto1.X = ponto1.X - NomeBloco.Width
        GR.DrawString(Texto1, FontePequena, Brushes.Blue, ponto1.X - 1, ponto1.Y - NomeBloco.Height / 2)


        ponto1.X = Re1.X + Re1.Width
        ponto1.Y = Re1.Y + Re1.Height * 0.65
        ponto2.X = Re1.X + Re1.Width + 3
        ponto2.Y = ponto1.Y

        GR.DrawLine(Traco, ponto1, ponto2)

        NomeBloco = GR.MeasureString("OUT", FontePequena)
        GR.DrawString("OUT", FontePequena, Brushes.Black, ponto2.X - NomeBloco.Width - 3, ponto2.Y - NomeBloco.Height / 2)

        ' The output reads operand slot 2, not 3, because there is no second input.
        op = Simbolos(Col, Lin).Operandos(2)
        Texto1 = op.Valor

        NomeBloco = GR.MeasureString(Texto1, FontePequena)
        GR.DrawString(Texto1, FontePequena, Brushes.Blue, ponto1.X + 3, ponto1.Y - NomeBloco.Height / 2)

    End Sub

    ''' <summary>
    ''' Set/reset block: S from operand 1 at 65%, R from operand 2 at 80%, and Q from operand 3 at
    ''' 65% on the right.
    ''' </summary>
    Private Sub RS(ByVal Col As Short, ByVal Lin As Short, ByRef GR As Graphics, ByRef Simbolos(,) As Simbolo)
        Dim op As clsOperando

        ' Of all the blocks, only RS paints its frame white before drawing, hiding anything
        ' already drawn in AreaDesBloco, such as a wire passing underneath.
        GR.FillRectangle(Brushes.White, AreaDesBloco)
        Dim Re1 As New Rectangle(AreaDesBloco.X + 15, AreaDesBloco.Y + 5, AreaDesBloco.Width - 30, AreaDesBloco.Height - 10)

        GR.DrawRectangle(Traco, Re1)

        GR.DrawLine(Traco, Re1.X, Re1.Y + CInt(Re1.Height * 0.17), Re1.X + Re1.Width, Re1.Y + CInt(Re1.Height * 0.17))

        Dim NomeBloco = GR.MeasureString("RS", FontePequena)
        GR.DrawString("RS", FontePequena, Brushes.Black, AreaDesBloco.X + CInt(CLng(AreaDesBloco.Width - NomeBloco.Width) \ 2), AreaDesBloco.Y + 6)


        ponto1.X = AreaDes.X
        ponto1.Y = AreaDes.Y + AreaDes.Height / 2
        ponto2.X = AreaDes.X + 15
        ponto2.Y = ponto1.Y
        GR.DrawLine(Traco, ponto1, ponto2)
        GR.DrawString("EN", FontePequena, Brushes.Black, Re1.X, Re1.Y + CInt(Re1.Height * 0.185))


        ponto1.X = AreaDes.X + AreaDes.Width - 15
        ponto1.Y = AreaDes.Y + AreaDes.Height / 2
        ponto2.X = AreaDes.X + AreaDes.Width
        ponto2.Y = ponto1.Y
        GR.DrawLine(Traco, ponto1, ponto2)

        NomeBloco = GR.MeasureString("ENO", FontePequena)
        GR.DrawString("ENO", FontePequena, Brushes.Black, CInt(Re1.X + Re1.Width - NomeBloco.Width), Re1.Y + CInt(Re1.Height * 0.185))

        ponto1.X = Re1.X - 3
        ponto1.Y = Re1.Y + Re1.Height * 0.65
        ponto2.X = Re1.X
        ponto2.Y = ponto1.Y

        GR.DrawLine(Traco, ponto1, ponto2)
        ' The single-letter pin labels are placed with the same 1 px offset from the box edge as
        ' IN1 and IN2.
        GR.DrawString("S", FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - NomeBloco.Height / 2)

        op = Simbolos(Col, Lin).Operandos(1)
        Dim Texto1 As String = op.Valor

        NomeBloco = GR.MeasureString(Texto1, FontePequena)
        ponto1.X = ponto1.X - NomeBloco.Width
        GR.DrawString(Texto1, FontePequena, Brushes.Blue, ponto1.X - 1, ponto1.Y - NomeBloco.Height / 2)


        ponto1.X = Re1.X - 3
        ponto1.Y = Re1.Y + Re1.Height * 0.8
        ponto2.X = Re1.X
        ponto2.Y = ponto1.Y

        GR.DrawLine(Traco, ponto1, ponto2)
        ' R sits at 80%, 15% of the box height below S, the same spacing as IN2 below IN1.
        GR.DrawString("R", FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - NomeBloco.Height / 2)

        op = Simbolos(Col, Lin).Operandos(2)
        Texto1 = op.Valor

        NomeBloco = GR.MeasureString(Texto1, FontePequena)
        ponto1.X = ponto1.X - NomeBloco.Width
        GR.DrawString(Texto1, FontePequena, Brushes.Blue, ponto1.X - 1, ponto1.Y - NomeBloco.Height / 2)


        ponto1.X = Re1.X + Re1.Width
        ponto1.Y = Re1.Y + Re1.Height * 0.65
        ponto2.X = Re1.X + Re1.Width + 3
        ponto2.Y = ponto1.Y

        GR.DrawLine(Traco, ponto1, ponto2)

        NomeBloco = GR.MeasureString("Q", FontePequena)
        ' Q is right-aligned to the box edge, like OUT in the arithmetic blocks.
        GR.DrawString("Q", FontePequena, Brushes.Black, ponto2.X - NomeBloco.Width - 3, ponto2.Y - NomeBloco.Height / 2)

        op = Simbolos(Col, Lin).Operandos(3)
        Texto1 = op.Valor

        NomeBloco = GR.MeasureString(Texto1, FontePequena)
        GR.DrawString(Texto1, FontePequena, Brushes.Blue, ponto1.X + 3, ponto1.Y - NomeBloco.Height / 2)

    End Sub

    ''' <summary>
    ''' Comparison block titled EQ. It has two inputs, IN1 and IN2 from operands 1 and 2 at 65% and
    ''' 80%, and no output pin. Its right side shows only the ENO lead and label.
    ''' </summary>
    Private Sub EQ(ByVal Col As Short, ByVal Lin As Short, ByRef GR As Graphics, ByRef Simbolos(,) As Simbolo)
        Dim op As clsOperando

        Dim Re1 As New Rectangle(AreaDesBloco.X + 15, AreaDesBloco.Y + 5, AreaDesBloco.Width - 30, AreaDesBloco.Height - 10)

        GR.DrawRectangle(Traco, Re1)

        GR.DrawLine(Traco, Re1.X, Re1.Y + CInt(Re1.Height * 0.17), Re1.X + Re1.Width, Re1.Y + CInt(Re1.Height * 0.17))

        Dim NomeBloco = GR.MeasureString("EQ", FontePequena)
        ' The title is centred by the same rule as the other blocks. A two-letter name leaves a
        ' wide, even margin.
        GR.DrawString("EQ", FontePequena, Brushes.Black, AreaDesBloco.X + CInt(CLng(AreaDesBloco.Width - NomeBloco.Width) \ 2), AreaDesBloco.Y + 6)


        ponto1.X = AreaDes.X
        ponto1.Y = AreaDes.Y + AreaDes.Height / 2
        ponto2.X = AreaDes.X + 15
        ponto2.Y = ponto1.Y
        GR.DrawLine(Traco, ponto1, ponto2)
        GR.DrawString("EN", FontePequena, Brushes.Black, Re1.X, Re1.Y + CInt(Re1.Height * 0.185))


        ponto1.X = AreaDes.X + AreaDes.Width - 15
        ponto1.Y = AreaDes.Y + AreaDes.Height / 2
        ponto2.X = AreaDes.X + AreaDes.Width
        ponto2.Y = ponto1.Y
        GR.DrawLine(Traco, ponto1, ponto2)

        NomeBloco = GR.MeasureString("ENO", FontePequena)
        GR.DrawString("ENO", FontePequena, Brushes.Black, CInt(Re1.X + Re1.Width - NomeBloco.Width), Re1.Y + CInt(Re1.Height * 0.185))

        ponto1.X = Re1.X - 3
        ponto1.Y = Re1.Y + Re1.Height * 0.65
        ponto2.X = Re1.X
        ponto2.Y = ponto1.Y

        GR.DrawLine(Traco, ponto1, ponto2)
        GR.DrawString("IN1", FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - NomeBloco.Height / 2)

        ' Only operand slots 1 and 2 are read. This routine does not touch any higher slot.
        op = Simbolos(Col, Lin).Operandos(1)
        Dim Texto1 As String = op.Valor

        NomeBloco = GR.MeasureString(Texto1, FontePequena)
        ponto1.X = ponto1.X - NomeBloco.Width
        GR.DrawString(Texto1, FontePequena, Brushes.Blue, ponto1.X - 1, ponto1.Y - NomeBloco.Height / 2)


        ponto1.X = Re1.X - 3
        ponto1.Y = Re1.Y + Re1.Height * 0.8
        ponto2.X = Re1.X
        ponto2.Y = ponto1.Y

        GR.DrawLine(Traco, ponto1, ponto2)
        GR.DrawString("IN2", FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - NomeBloco.Height / 2)

        op = Simbolos(Col, Lin).Operandos(2)
        Texto1 = op.Valor

        NomeBloco = GR.MeasureString(Texto1, FontePequena)
        ' After the second input value is drawn, nothing else is drawn on the right, which keeps
        ' the block narrower in content than the arithmetic ones.
        ponto1.X = ponto1.X - NomeBloco.Width
        GR.DrawString(Texto1, FontePequena, Brushes.Blue, ponto1.X - 1, ponto1.Y - NomeBloco.Height / 2)

    End Sub

    ''' <summary>
    ''' Same two-input layout as EQ with the title GT: operands 1 and 2 on IN1 and IN2, and no
    ''' output pin.
    ''' </summary>
    Private Sub GT(ByVal Col As Short, ByVal Lin As Short, ByRef GR As Graphics, ByRef Simbolos(,) As Simbolo)
        Dim op As clsOperando

        Dim Re1 As New Rectangle(AreaDesBloco.X + 15, AreaDesBloco.Y + 5, AreaDesBloco.Width - 30, AreaDesBloco.Height - 10)

        GR.DrawRectangle(Traco, Re1)

        GR.DrawLine(Traco, Re1.X, Re1.Y + CInt(Re1.Height * 0.17), Re1.X + Re1.Width, Re1.Y + CInt(Re1.Height * 0.17))

        Dim NomeBloco = GR.MeasureString("GT", FontePequena)
        GR.DrawString("GT", FontePequena, Brushes.Black, AreaDesBloco.X + CInt(CLng(AreaDesBloco.Width - NomeBloco.Width) \ 2), AreaDesBloco.Y + 6)


        ponto1.X = AreaDes.X
        ponto1.Y = AreaDes.Y + AreaDes.Height / 2
        ponto2.X = AreaDes.X + 15
        ponto2.Y = ponto1.Y
        GR.DrawLine(Traco, ponto1, ponto2)
        GR.DrawString("EN", FontePequena, Brushes.Black, Re1.X, Re1.Y + CInt(Re1.Height * 0.185))


        ponto1.X = AreaDes.X + AreaDes.Width - 15
        ponto1.Y = AreaDes.Y + AreaDes.Height / 2
        ponto2.X = AreaDes.X + AreaDes.Width
        ponto2.Y = ponto1.Y
        GR.DrawLine(Traco, ponto1, ponto2)

        NomeBloco = GR.MeasureString("ENO", FontePequena)
        GR.DrawString("ENO", FontePequena, Brushes.Black, CInt(Re1.X + Re1.Width - NomeBloco.Width), Re1.Y + CInt(Re1.Height * 0.185))

        ponto1.X = Re1.X - 3
        ponto1.Y = Re1.Y + Re1.Height * 0.65
        ponto2.X = Re1.X
        ponto2.Y = ponto1.Y

        GR.DrawLine(Traco, ponto1, ponto2)
        GR.DrawString("IN1", FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - NomeBloco.Height / 2)

        ' IN1 at 65% takes the first operand, matching EQ and LT, so all three comparison blocks
        ' share one operand order.
        op = Simbolos(Col, Lin).Operandos(1)
        Dim Texto1 As String = op.Valor

        NomeBloco = GR.MeasureString(Texto1, FontePequena)
        ponto1.X = ponto1.X - NomeBloco.Width
        GR.DrawString(Texto1, FontePequena, Brushes.Blue, ponto1.X - 1, ponto1.Y - NomeBloco.Height / 2)


        ponto1.X = Re1.X - 3
        ponto1.Y = Re1.Y + Re1.Height * 0.8
        ponto2.X = Re1.X
        ponto2.Y = ponto1.Y

        GR.DrawLine(Traco, ponto1, ponto2)
        GR.DrawString("IN2", FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - NomeBloco.Height / 2)

        op = Simbolos(Col, Lin).Operandos(2)
        Texto1 = op.Valor

        NomeBloco = GR.MeasureString(Texto1, FontePequena)
        ' The value ends where the stub begins: the stub X minus the measured width, rounded to an
        ' Integer.
        ponto1.X = ponto1.X - NomeBloco.Width
        GR.DrawString(Texto1, FontePequena, Brushes.Blue, ponto1.X - 1, ponto1.Y - NomeBloco.Height / 2)

    End Sub

    ''' <summary>
    ''' Same two-input layout as EQ and GT with the title LT. Operands 1 and 2 feed IN1 and IN2.
    ''' </summary>
    Private Sub LT(ByVal Col As Short, ByVal Lin As Short, ByRef GR As Graphics, ByRef Simbolos(,) As Simbolo)

        Dim op As clsOperando

        Dim Re1 As New Rectangle(AreaDesBloco.X + 15, AreaDesBloco.Y + 5, AreaDesBloco.Width - 30, AreaDesBloco.Height - 10)

        GR.DrawRectangle(Traco, Re1)

        GR.DrawLine(Traco, Re1.X, Re1.Y + CInt(Re1.Height * 0.17), Re1.X + Re1.Width, Re1.Y + CInt(Re1.Height * 0.17))

        Dim NomeBloco = GR.MeasureString("LT", FontePequena)
        ' As in the other blocks, the title Y is a fixed 6 px below the frame top, 1 px below the
        ' box's top edge.
        GR.DrawString("LT", FontePequena, Brushes.Black, AreaDesBloco.X + CInt(CLng(AreaDesBloco.Width - NomeBloco.Width) \ 2), AreaDesBloco.Y + 6)


        ponto1.X = AreaDes.X
        ponto1.Y = AreaDes.Y + AreaDes.Height / 2
        ponto2.X = AreaDes.X + 15
        ponto2.Y = ponto1.Y
        GR.DrawLine(Traco, ponto1, ponto2)
        GR.DrawString("EN", FontePequena, Brushes.Black, Re1.X, Re1.Y + CInt(Re1.Height * 0.185))


        ponto1.X = AreaDes.X + AreaDes.Width - 15
        ponto1.Y = AreaDes.Y + AreaDes.Height / 2
        ponto2.X = AreaDes.X + AreaDes.Width
        ponto2.Y = ponto1.Y
        GR.DrawLine(Traco, ponto1, ponto2)

        NomeBloco = GR.MeasureString("ENO", FontePequena)
        GR.DrawString("ENO", FontePequena, Brushes.Black, CInt(Re1.X + Re1.Width - NomeBloco.Width), Re1.Y + CInt(Re1.Height * 0.185))

        ponto1.X = Re1.X - 3
        ponto1.Y = Re1.Y + Re1.Height * 0.65
        ponto2.X = Re1.X
        ponto2.Y = ponto1.Y

        GR.DrawLine(Traco, ponto1, ponto2)
        GR.DrawString("IN1", FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - NomeBloco.Height / 2)

        op = Simbolos(Col, Lin).Operandos(1)
        Dim Texto1 As String = op.Valor

        NomeBloco = GR.MeasureString(Texto1, FontePequena)
        ponto1.X = ponto1.X - NomeBloco.Width
        GR.DrawString(Texto1, FontePequena, Brushes.Blue, ponto1.X - 1, ponto1.Y - NomeBloco.Height / 2)


        ponto1.X = Re1.X - 3
        ponto1.Y = Re1.Y + Re1.Height * 0.8
        ponto2.X = Re1.X
        ponto2.Y = ponto1.Y

        GR.DrawLine(Traco, ponto1, ponto2)
        GR.DrawString("IN2", FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - NomeBloco.Height / 2)

        ' The second input reads slot 2. There is no output slot for this block.
        op = Simbolos(Col, Lin).Operandos(2)
        Texto1 = op.Valor

        NomeBloco = GR.MeasureString(Texto1, FontePequena)
        ponto1.X = ponto1.X - NomeBloco.Width
        GR.DrawString(Texto1, FontePequena, Brushes.Blue, ponto1.X - 1, ponto1.Y - NomeBloco.Height / 2)

    End Sub

    ''' <summary>
    ''' Count-up block with three inputs and two outputs. CU, R and PV from operands 1 to 3 sit at
    ''' 60%, 75% and 90% of the box height. Q and CV from operands 4 and 5 sit at 60% and 75%. The
    ''' pins are spaced 15% apart, starting lower than the 65% of two-pin blocks, to fit the third
    ''' input.
    ''' </summary>
    Private Sub CTU(ByVal Col As Short, ByVal Lin As Short, ByRef GR As Graphics, ByRef Simbolos(,) As Simbolo)

        Dim op As clsOperando

        Dim Re1 As New Rectangle(AreaDesBloco.X + 15, AreaDesBloco.Y + 5, AreaDesBloco.Width - 30, AreaDesBloco.Height - 10)

        GR.DrawRectangle(Traco, Re1)

        GR.DrawLine(Traco, Re1.X, Re1.Y + CInt(Re1.Height * 0.17), Re1.X + Re1.Width, Re1.Y + CInt(Re1.Height * 0.17))

        Dim NomeBloco = GR.MeasureString("CTU", FontePequena)
        GR.DrawString("CTU", FontePequena, Brushes.Black, AreaDesBloco.X + CInt(CLng(AreaDesBloco.Width - NomeBloco.Width) \ 2), AreaDesBloco.Y + 6)


        ponto1.X = AreaDes.X
        ponto1.Y = AreaDes.Y + AreaDes.Height / 2
        ponto2.X = AreaDes.X + 15
        ponto2.Y = ponto1.Y
        GR.DrawLine(Traco, ponto1, ponto2)
        GR.DrawString("EN", FontePequena, Brushes.Black, Re1.X, Re1.Y + CInt(Re1.Height * 0.185))


        ponto1.X = AreaDes.X + AreaDes.Width - 15
        ponto1.Y = AreaDes.Y + AreaDes.Height / 2
        ponto2.X = AreaDes.X + AreaDes.Width
        ponto2.Y = ponto1.Y
        GR.DrawLine(Traco, ponto1, ponto2)

        NomeBloco = GR.MeasureString("ENO", FontePequena)
        GR.DrawString("ENO", FontePequena, Brushes.Black, CInt(Re1.X + Re1.Width - NomeBloco.Width), Re1.Y + CInt(Re1.Height * 0.185))

        ponto1.X = Re1.X - 3
        ' In a 70 px box at Y=5, the three inputs land at 47, 57.5 → 58 (rounded half to even) and
        ' 68.
        ponto1.Y = Re1.Y + Re1.Height * 0.6
        ponto2.X = Re1.X
        ponto2.Y = ponto1.Y

        GR.DrawLine(Traco, ponto1, ponto2)
        GR.DrawString("CU", FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - NomeBloco.Height / 2)

        op = Simbolos(Col, Lin).Operandos(1)
        Dim Texto1 As String = op.Valor

        NomeBloco = GR.MeasureString(Texto1, FontePequena)
        ponto1.X = ponto1.X - NomeBloco.Width
        GR.DrawString(Texto1, FontePequena, Brushes.Blue, ponto1.X - 1, ponto1.Y - NomeBloco.Height / 2)


        ponto1.X = Re1.X - 3
        ponto1.Y = Re1.Y + Re1.Height * 0.75
        ponto2.X = Re1.X
        ponto2.Y = ponto1.Y

        GR.DrawLine(Traco, ponto1, ponto2)
        GR.DrawString("R", FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - NomeBloco.Height / 2)

        op = Simbolos(Col, Lin).Operandos(2)
        Texto1 = op.Valor

        NomeBloco = GR.MeasureString(Texto1, FontePequena)
        ponto1.X = ponto1.X - NomeBloco.Width
        GR.DrawString(Texto1, FontePequena, Brushes.Blue, ponto1.X - 1, ponto1.Y - NomeBloco.Height / 2)


        ponto1.X = Re1.X - 3
        ponto1.Y = Re1.Y + Re1.Height * 0.9
        ponto2.X = Re1.X
        ponto2.Y = ponto1.Y

        GR.DrawLine(Traco, ponto1, ponto2)
        GR.DrawString("PV", FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - NomeBloco.Height / 2)

        ' PV is the third input, at 90%, close to the bottom edge: 68 in a box whose bottom is at
        ' 75.
        op = Simbolos(Col, Lin).Operandos(3)
        Texto1 = op.Valor

        NomeBloco = GR.MeasureString(Texto1, FontePequena)
        ponto1.X = ponto1.X - NomeBloco.Width
        GR.DrawString(Texto1, FontePequena, Brushes.Blue, ponto1.X - 1, ponto1.Y - NomeBloco.Height / 2)


        ponto1.X = Re1.X + Re1.Width
        ponto1.Y = Re1.Y + Re1.Height * 0.6
        ponto2.X = Re1.X + Re1.Width + 3
        ponto2.Y = ponto1.Y

        GR.DrawLine(Traco, ponto1, ponto2)

        NomeBloco = GR.MeasureString("Q", FontePequena)
        ' Q and CV use a 4 px offset instead of 3, so their labels end 1 px inside the box edge
        ' rather than on it.
        GR.DrawString("Q", FontePequena, Brushes.Black, ponto2.X - NomeBloco.Width - 4, ponto2.Y - NomeBloco.Height / 2)

        ' The outputs read slots 4 and 5, after the three inputs.
        op = Simbolos(Col, Lin).Operandos(4)
        Texto1 = op.Valor

        NomeBloco = GR.MeasureString(Texto1, FontePequena)
        GR.DrawString(Texto1, FontePequena, Brushes.Blue, ponto1.X + 3, ponto1.Y - NomeBloco.Height / 2)


        ponto1.X = Re1.X + Re1.Width
        ponto1.Y = Re1.Y + Re1.Height * 0.75
        ponto2.X = Re1.X + Re1.Width + 3
        ponto2.Y = ponto1.Y

        GR.DrawLine(Traco, ponto1, ponto2)

        NomeBloco = GR.MeasureString("CV", FontePequena)
        GR.DrawString("CV", FontePequena, Brushes.Black, ponto2.X - NomeBloco.Width - 4, ponto2.Y - NomeBloco.Height / 2)

        ' CV sits at 75%, level with the R input on the other side.
        op = Simbolos(Col, Lin).Operandos(5)
        Texto1 = op.Valor

        NomeBloco = GR.MeasureString(Texto1, FontePequena)
        GR.DrawString(Texto1, FontePequena, Brushes.Blue, ponto1.X + 3, ponto1.Y - NomeBloco.Height / 2)

    End Sub

    ''' <summary>
    ''' Same layout as CTU, in the editor's operand order: inputs CD, LD and PV at 60%, 75% and 90%
    ''' from operands 1 to 3, outputs Q and CV at 60% and 75% from operands 4 and 5.
    ''' </summary>
    Private Sub CTD(ByVal Col As Short, ByVal Lin As Short, ByRef GR As Graphics, ByRef Simbolos(,) As Simbolo)

        Dim op As clsOperando

        Dim Re1 As New Rectangle(AreaDesBloco.X + 15, AreaDesBloco.Y + 5, AreaDesBloco.Width - 30, AreaDesBloco.Height - 10)

        GR.DrawRectangle(Traco, Re1)

        GR.DrawLine(Traco, Re1.X, Re1.Y + CInt(Re1.Height * 0.17), Re1.X + Re1.Width, Re1.Y + CInt(Re1.Height * 0.17))

        Dim NomeBloco = GR.MeasureString("CTD", FontePequena)
        GR.DrawString("CTD", FontePequena, Brushes.Black, AreaDesBloco.X + CInt(CLng(AreaDesBloco.Width - NomeBloco.Width) \ 2), AreaDesBloco.Y + 6)


        ponto1.X = AreaDes.X
        ponto1.Y = AreaDes.Y + AreaDes.Height / 2
        ponto2.X = AreaDes.X + 15
        ponto2.Y = ponto1.Y
        GR.DrawLine(Traco, ponto1, ponto2)
        GR.DrawString("EN", FontePequena, Brushes.Black, Re1.X, Re1.Y + CInt(Re1.Height * 0.185))

        ponto1.X = AreaDes.X + AreaDes.Width - 15
        ponto1.Y = AreaDes.Y + AreaDes.Height / 2
        ponto2.X = AreaDes.X + AreaDes.Width
        ponto2.Y = ponto1.Y
        GR.DrawLine(Traco, ponto1, ponto2)

        NomeBloco = GR.MeasureString("ENO", FontePequena)
        GR.DrawString("ENO", FontePequena, Brushes.Black, CInt(Re1.X + Re1.Width - NomeBloco.Width), Re1.Y + CInt(Re1.Height * 0.185))

        ponto1.X = Re1.X - 3
        ' As in CTU, the first input pin sits at 60%, 5% higher than in the two-input blocks, to
        ' leave room for three pins.
        ponto1.Y = Re1.Y + Re1.Height * 0.6
        ponto2.X = Re1.X
        ponto2.Y = ponto1.Y

        GR.DrawLine(Traco, ponto1, ponto2)
        GR.DrawString("CD", FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - NomeBloco.Height / 2)

        op = Simbolos(Col, Lin).Operandos(1)
        Dim Texto1 As String = op.Valor

        NomeBloco = GR.MeasureString(Texto1, FontePequena)
        ponto1.X = ponto1.X - NomeBloco.Width
        GR.DrawString(Texto1, FontePequena, Brushes.Blue, ponto1.X - 1, ponto1.Y - NomeBloco.Height / 2)


        ponto1.X = Re1.X - 3
        ponto1.Y = Re1.Y + Re1.Height * 0.75
        ponto2.X = Re1.X
        ponto2.Y = ponto1.Y

        GR.DrawLine(Traco, ponto1, ponto2)
        GR.DrawString("LD", FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - NomeBloco.Height / 2)

        op = Simbolos(Col, Lin).Operandos(2)
        Texto1 = op.Valor

        NomeBloco = GR.MeasureString(Texto1, FontePequena)
        ponto1.X = ponto1.X - NomeBloco.Width
        GR.DrawString(Texto1, FontePequena, Brushes.Blue, ponto1.X - 1, ponto1.Y - NomeBloco.Height / 2)


        ponto1.X = Re1.X - 3
        ponto1.Y = Re1.Y + Re1.Height * 0.9
        ponto2.X = Re1.X
        ponto2.Y = ponto1.Y

        GR.DrawLine(Traco, ponto1, ponto2)
        GR.DrawString("PV", FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - NomeBloco.Height / 2)

        op = Simbolos(Col, Lin).Operandos(3)
        Texto1 = op.Valor

        NomeBloco = GR.MeasureString(Texto1, FontePequena)
        ponto1.X = ponto1.X - NomeBloco.Width
        GR.DrawString(Texto1, FontePequena, Brushes.Blue, ponto1.X - 1, ponto1.Y - NomeBloco.Height / 2)


        ponto1.X = Re1.X + Re1.Width
        ponto1.Y = Re1.Y + Re1.Height * 0.6
        ponto2.X = Re1.X + Re1.Width + 3
        ponto2.Y = ponto1.Y

        GR.DrawLine(Traco, ponto1, ponto2)

        NomeBloco = GR.MeasureString("Q", FontePequena)
        ' The 4 px offset puts the Q label 1 px inside the right edge, as in CTU.
        GR.DrawString("Q", FontePequena, Brushes.Black, ponto2.X - NomeBloco.Width - 4, ponto2.Y - NomeBloco.Height / 2)

        op = Simbolos(Col, Lin).Operandos(4)
        Texto1 = op.Valor

        NomeBloco = GR.MeasureString(Texto1, FontePequena)
        GR.DrawString(Texto1, FontePequena, Brushes.Blue, ponto1.X + 3, ponto1.Y - NomeBloco.Height / 2)


        ponto1.X = Re1.X + Re1.Width
        ponto1.Y = Re1.Y + Re1.Height * 0.75
        ponto2.X = Re1.X + Re1.Width + 3
        ponto2.Y = ponto1.Y

        GR.DrawLine(Traco, ponto1, ponto2)

        NomeBloco = GR.MeasureString("CV", FontePequena)
        GR.DrawString("CV", FontePequena, Brushes.Black, ponto2.X - NomeBloco.Width - 4, ponto2.Y - NomeBloco.Height / 2)

        op = Simbolos(Col, Lin).Operandos(5)
        Texto1 = op.Valor

        NomeBloco = GR.MeasureString(Texto1, FontePequena)
        GR.DrawString(Texto1, FontePequena, Brushes.Blue, ponto1.X + 3, ponto1.Y - NomeBloco.Height / 2)


    End Sub

    ''' <summary>
    ''' Off-delay timer block: IN and PT from operands 1 and 2 at 65% and 80% on the left, Q and ET
    ''' from operands 3 and 4 at the same heights on the right. TON uses the identical layout.
    ''' </summary>
    Private Sub TOF(ByVal Col As Short, ByVal Lin As Short, ByRef GR As Graphics, ByRef Simbolos(,) As Simbolo)

        Dim op As clsOperando

        Dim Re1 As New Rectangle(AreaDesBloco.X + 15, AreaDesBloco.Y + 5, AreaDesBloco.Width - 30, AreaDesBloco.Height - 10)

        GR.DrawRectangle(Traco, Re1)

        GR.DrawLine(Traco, Re1.X, Re1.Y + CInt(Re1.Height * 0.17), Re1.X + Re1.Width, Re1.Y + CInt(Re1.Height * 0.17))

        Dim NomeBloco = GR.MeasureString("TOF", FontePequena)
        ' The title is centred on the frame by the shared measured-width rule.
        GR.DrawString("TOF", FontePequena, Brushes.Black, AreaDesBloco.X + CInt(CLng(AreaDesBloco.Width - NomeBloco.Width) \ 2), AreaDesBloco.Y + 6)


        ponto1.X = AreaDes.X
        ponto1.Y = AreaDes.Y + AreaDes.Height / 2
        ponto2.X = AreaDes.X + 15
        ponto2.Y = ponto1.Y
        GR.DrawLine(Traco, ponto1, ponto2)
        GR.DrawString("EN", FontePequena, Brushes.Black, Re1.X, Re1.Y + CInt(Re1.Height * 0.185))


        ponto1.X = AreaDes.X + AreaDes.Width - 15
        ponto1.Y = AreaDes.Y + AreaDes.Height / 2
        ponto2.X = AreaDes.X + AreaDes.Width
        ponto2.Y = ponto1.Y
        GR.DrawLine(Traco, ponto1, ponto2)

        NomeBloco = GR.MeasureString("ENO", FontePequena)
        GR.DrawString("ENO", FontePequena, Brushes.Black, CInt(Re1.X + Re1.Width - NomeBloco.Width), Re1.Y + CInt(Re1.Height * 0.185))

        ponto1.X = Re1.X - 3
        ponto1.Y = Re1.Y + Re1.Height * 0.65
        ponto2.X = Re1.X
        ponto2.Y = ponto1.Y

        GR.DrawLine(Traco, ponto1, ponto2)
        GR.DrawString("IN", FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - NomeBloco.Height / 2)

        op = Simbolos(Col, Lin).Operandos(1)
        Dim Texto1 As String = op.Valor

        NomeBloco = GR.MeasureString(Texto1, FontePequena)
        ponto1.X = ponto1.X - NomeBloco.Width
        GR.DrawString(Texto1, FontePequena, Brushes.Blue, ponto1.X - 1, ponto1.Y - NomeBloco.Height / 2)


        ponto1.X = Re1.X - 3
        ponto1.Y = Re1.Y + Re1.Height * 0.8
        ponto2.X = Re1.X
        ponto2.Y = ponto1.Y

        GR.DrawLine(Traco, ponto1, ponto2)
        ' PT lines up at 80%, level with the ET output drawn later.
        GR.DrawString("PT", FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - NomeBloco.Height / 2)

        op = Simbolos(Col, Lin).Operandos(2)
        Texto1 = op.Valor

        NomeBloco = GR.MeasureString(Texto1, FontePequena)
        ponto1.X = ponto1.X - NomeBloco.Width
        GR.DrawString(Texto1, FontePequena, Brushes.Blue, ponto1.X - 1, ponto1.Y - NomeBloco.Height / 2)


        ponto1.X = Re1.X + Re1.Width
        ponto1.Y = Re1.Y + Re1.Height * 0.65
        ponto2.X = Re1.X + Re1.Width + 3
        ponto2.Y = ponto1.Y

        GR.DrawLine(Traco, ponto1, ponto2)

        NomeBloco = GR.MeasureString("Q", FontePequena)
        GR.DrawString("Q", FontePequena, Brushes.Black, ponto2.X - NomeBloco.Width - 3, ponto2.Y - NomeBloco.Height / 2)

        ' Q reads slot 3, the first slot after the two inputs.
        op = Simbolos(Col, Lin).Operandos(3)
        Texto1 = op.Valor

        NomeBloco = GR.MeasureString(Texto1, FontePequena)
        GR.DrawString(Texto1, FontePequena, Brushes.Blue, ponto1.X + 3, ponto1.Y - NomeBloco.Height / 2)


        ponto1.X = Re1.X + Re1.Width
        ponto1.Y = Re1.Y + Re1.Height * 0.8
        ponto2.X = Re1.X + Re1.Width + 3
        ponto2.Y = ponto1.Y

        GR.DrawLine(Traco, ponto1, ponto2)

        NomeBloco = GR.MeasureString("ET", FontePequena)
        ' ET is right-aligned 3 px short of the stub end, so it ends on the box edge.
        GR.DrawString("ET", FontePequena, Brushes.Black, ponto2.X - NomeBloco.Width - 3, ponto2.Y - NomeBloco.Height / 2)

        op = Simbolos(Col, Lin).Operandos(4)
        Texto1 = op.Valor

        NomeBloco = GR.MeasureString(Texto1, FontePequena)
        GR.DrawString(Texto1, FontePequena, Brushes.Blue, ponto1.X + 3, ponto1.Y - NomeBloco.Height / 2)

    End Sub

    ''' <summary>
    ''' Block titled "REDE" with six inputs, COM, FUN, VLO, TAM, VRE and END, at 40% to 90% in 10%
    ''' steps, from operands 1 to 6. It has no output pins. The title rule moves up to 13% to make
    ''' room; in an 80-pixel box the pins fall at 32, 40, 48, 56, 64 and 72.
    ''' </summary>
    Private Sub Bloco_Network(ByVal Col As Short, ByVal Lin As Short, ByRef GR As Graphics, ByRef Simbolos(,) As Simbolo)

        Dim op As clsOperando

        Dim Re1 As New Rectangle(AreaDesBloco.X + 15, AreaDesBloco.Y + 5, AreaDesBloco.Width - 30, AreaDesBloco.Height - 10)

        GR.DrawRectangle(Traco, Re1)

        ' The title rule is higher here, at 13% instead of 17%. In a 70 px box that is CInt(9.1) =
        ' 9 px down.
        GR.DrawLine(Traco, Re1.X, Re1.Y + CInt(Re1.Height * 0.13), Re1.X + Re1.Width, Re1.Y + CInt(Re1.Height * 0.13))

        Dim NomeBloco = GR.MeasureString("REDE", FontePequena)
        GR.DrawString("REDE", FontePequena, Brushes.Black, AreaDesBloco.X + CInt(CLng(AreaDesBloco.Width - NomeBloco.Width) \ 2), AreaDesBloco.Y + 6)


        ponto1.X = AreaDes.X
        ponto1.Y = AreaDes.Y + AreaDes.Height / 2
        ponto2.X = AreaDes.X + 15
        ponto2.Y = ponto1.Y
        GR.DrawLine(Traco, ponto1, ponto2)
        ' The EN and ENO labels move up with the rule, to 13.5%, keeping them just below it.
        GR.DrawString("EN", FontePequena, Brushes.Black, Re1.X, Re1.Y + CInt(Re1.Height * 0.135))


        ponto1.X = AreaDes.X + AreaDes.Width - 15
        ponto1.Y = AreaDes.Y + AreaDes.Height / 2
        ponto2.X = AreaDes.X + AreaDes.Width
        ponto2.Y = ponto1.Y
        GR.DrawLine(Traco, ponto1, ponto2)

        NomeBloco = GR.MeasureString("ENO", FontePequena)
        GR.DrawString("ENO", FontePequena, Brushes.Black, CInt(Re1.X + Re1.Width - NomeBloco.Width), Re1.Y + CInt(Re1.Height * 0.135))

        ponto1.X = Re1.X - 3
        ponto1.Y = Re1.Y + Re1.Height * 0.4
        ponto2.X = Re1.X
        ponto2.Y = ponto1.Y

        GR.DrawLine(Traco, ponto1, ponto2)
        GR.DrawString("COM", FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - NomeBloco.Height / 2)

        op = Simbolos(Col, Lin).Operandos(1)
        Dim Texto1 As String = op.Valor

        NomeBloco = GR.MeasureString(Texto1, FontePequena)
        ' Each input value is right-aligned to its own stub. Six values stacked 10% apart can
        ' overlap vertically if the box is short, since nothing here checks the text height.
        ponto1.X = ponto1.X - NomeBloco.Width
        GR.DrawString(Texto1, FontePequena, Brushes.Blue, ponto1.X - 1, ponto1.Y - NomeBloco.Height / 2)


        ponto1.X = Re1.X - 3
        ponto1.Y = Re1.Y + Re1.Height * 0.5
        ponto2.X = Re1.X
        ponto2.Y = ponto1.Y

        GR.DrawLine(Traco, ponto1, ponto2)
        GR.DrawString("FUN", FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - NomeBloco.Height / 2)

        op = Simbolos(Col, Lin).Operandos(2)
        Texto1 = op.Valor

        NomeBloco = GR.MeasureString(Texto1, FontePequena)
        ponto1.X = ponto1.X - NomeBloco.Width
        GR.DrawString(Texto1, FontePequena, Brushes.Blue, ponto1.X - 1, ponto1.Y - NomeBloco.Height / 2)


        ponto1.X = Re1.X - 3
        ponto1.Y = Re1.Y + Re1.Height * 0.6
        ponto2.X = Re1.X
        ponto2.Y = ponto1.Y

        GR.DrawLine(Traco, ponto1, ponto2)
        GR.DrawString("VLO", FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - NomeBloco.Height / 2)

        op = Simbolos(Col, Lin).Operandos(3)
        Texto1 = op.Valor

        NomeBloco = GR.MeasureString(Texto1, FontePequena)
        ponto1.X = ponto1.X - NomeBloco.Width
        GR.DrawString(Texto1, FontePequena, Brushes.Blue, ponto1.X - 1, ponto1.Y - NomeBloco.Height / 2)


        ponto1.X = Re1.X - 3
        ponto1.Y = Re1.Y + Re1.Height * 0.7
        ponto2.X = Re1.X
        ponto2.Y = ponto1.Y

        GR.DrawLine(Traco, ponto1, ponto2)
        GR.DrawString("TAM", FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - NomeBloco.Height / 2)

        op = Simbolos(Col, Lin).Operandos(4)
        Texto1 = op.Valor

        NomeBloco = GR.MeasureString(Texto1, FontePequena)
        ponto1.X = ponto1.X - NomeBloco.Width
        GR.DrawString(Texto1, FontePequena, Brushes.Blue, ponto1.X - 1, ponto1.Y - NomeBloco.Height / 2)


        ponto1.X = Re1.X - 3
        ponto1.Y = Re1.Y + Re1.Height * 0.8
        ponto2.X = Re1.X
        ponto2.Y = ponto1.Y

        GR.DrawLine(Traco, ponto1, ponto2)
        GR.DrawString("VRE", FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - NomeBloco.Height / 2)

        op = Simbolos(Col, Lin).Operandos(5)
        Texto1 = op.Valor

        NomeBloco = GR.MeasureString(Texto1, FontePequena)
        ponto1.X = ponto1.X - NomeBloco.Width
        GR.DrawString(Texto1, FontePequena, Brushes.Blue, ponto1.X - 1, ponto1.Y - NomeBloco.Height / 2)


        ponto1.X = Re1.X - 3
        ponto1.Y = Re1.Y + Re1.Height * 0.9
        ponto2.X = Re1.X
        ponto2.Y = ponto1.Y

        GR.DrawLine(Traco, ponto1, ponto2)
        GR.DrawString("END", FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - NomeBloco.Height / 2)

        op = Simbolos(Col, Lin).Operandos(6)
        Texto1 = op.Valor

        NomeBloco = GR.MeasureString(Texto1, FontePequena)
        ponto1.X = ponto1.X - NomeBloco.Width
        GR.DrawString(Texto1, FontePequena, Brushes.Blue, ponto1.X - 1, ponto1.Y - NomeBloco.Height / 2)

    End Sub

    ''' <summary>
    ''' On-delay timer block with the TOF layout: IN and PT from operands 1 and 2 on the left, Q and
    ''' ET from operands 3 and 4 on the right, at 65% and 80%.
    ''' </summary>
    Private Sub TON(ByVal Col As Short, ByVal Lin As Short, ByRef GR As Graphics, ByRef Simbolos(,) As Simbolo)

        Dim op As clsOperando

        Dim Re1 As New Rectangle(AreaDesBloco.X + 15, AreaDesBloco.Y + 5, AreaDesBloco.Width - 30, AreaDesBloco.Height - 10)

        GR.DrawRectangle(Traco, Re1)

        GR.DrawLine(Traco, Re1.X, Re1.Y + CInt(Re1.Height * 0.17), Re1.X + Re1.Width, Re1.Y + CInt(Re1.Height * 0.17))

        Dim NomeBloco = GR.MeasureString("TON", FontePequena)
        ' Only the title string differs from TOF; every position and operand slot is the same.
        GR.DrawString("TON", FontePequena, Brushes.Black, AreaDesBloco.X + CInt(CLng(AreaDesBloco.Width - NomeBloco.Width) \ 2), AreaDesBloco.Y + 6)


        ponto1.X = AreaDes.X
        ponto1.Y = AreaDes.Y + AreaDes.Height / 2
        ponto2.X = AreaDes.X + 15
        ponto2.Y = ponto1.Y
        GR.DrawLine(Traco, ponto1, ponto2)
        GR.DrawString("EN", FontePequena, Brushes.Black, Re1.X, Re1.Y + CInt(Re1.Height * 0.185))


        ponto1.X = AreaDes.X + AreaDes.Width - 15
        ponto1.Y = AreaDes.Y + AreaDes.Height / 2
        ponto2.X = AreaDes.X + AreaDes.Width
        ponto2.Y = ponto1.Y
        GR.DrawLine(Traco, ponto1, ponto2)

        NomeBloco = GR.MeasureString("ENO", FontePequena)
        GR.DrawString("ENO", FontePequena, Brushes.Black, CInt(Re1.X + Re1.Width - NomeBloco.Width), Re1.Y + CInt(Re1.Height * 0.185))

        ponto1.X = Re1.X - 3
        ponto1.Y = Re1.Y + Re1.Height * 0.65
        ponto2.X = Re1.X
        ponto2.Y = ponto1.Y

        GR.DrawLine(Traco, ponto1, ponto2)
        GR.DrawString("IN", FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - NomeBloco.Height / 2)

        ' IN reads slot 1, the top input at 65%.
        op = Simbolos(Col, Lin).Operandos(1)
        Dim Texto1 As String = op.Valor

        NomeBloco = GR.MeasureString(Texto1, FontePequena)
        ponto1.X = ponto1.X - NomeBloco.Width
        GR.DrawString(Texto1, FontePequena, Brushes.Blue, ponto1.X - 1, ponto1.Y - NomeBloco.Height / 2)


        ponto1.X = Re1.X - 3
        ponto1.Y = Re1.Y + Re1.Height * 0.8
        ponto2.X = Re1.X
        ponto2.Y = ponto1.Y

        GR.DrawLine(Traco, ponto1, ponto2)
        GR.DrawString("PT", FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - NomeBloco.Height / 2)

        op = Simbolos(Col, Lin).Operandos(2)
        Texto1 = op.Valor

        NomeBloco = GR.MeasureString(Texto1, FontePequena)
        ponto1.X = ponto1.X - NomeBloco.Width
        GR.DrawString(Texto1, FontePequena, Brushes.Blue, ponto1.X - 1, ponto1.Y - NomeBloco.Height / 2)


        ponto1.X = Re1.X + Re1.Width
        ponto1.Y = Re1.Y + Re1.Height * 0.65
        ponto2.X = Re1.X + Re1.Width + 3
        ponto2.Y = ponto1.Y

        GR.DrawLine(Traco, ponto1, ponto2)

        NomeBloco = GR.MeasureString("Q", FontePequena)
        GR.DrawString("Q", FontePequena, Brushes.Black, ponto2.X - NomeBloco.Width - 3, ponto2.Y - NomeBloco.Height / 2)

        op = Simbolos(Col, Lin).Operandos(3)
        Texto1 = op.Valor

        NomeBloco = GR.MeasureString(Texto1, FontePequena)
        GR.DrawString(Texto1, FontePequena, Brushes.Blue, ponto1.X + 3, ponto1.Y - NomeBloco.Height / 2)


        ponto1.X = Re1.X + Re1.Width
        ponto1.Y = Re1.Y + Re1.Height * 0.8
        ponto2.X = Re1.X + Re1.Width + 3
        ponto2.Y = ponto1.Y

        GR.DrawLine(Traco, ponto1, ponto2)

        NomeBloco = GR.MeasureString("ET", FontePequena)
        GR.DrawString("ET", FontePequena, Brushes.Black, ponto2.X - NomeBloco.Width - 3, ponto2.Y - NomeBloco.Height / 2)

        ' ET, the last output, reads slot 4.
        op = Simbolos(Col, Lin).Operandos(4)
        Texto1 = op.Valor

        NomeBloco = GR.MeasureString(Texto1, FontePequena)
        GR.DrawString(Texto1, FontePequena, Brushes.Blue, ponto1.X + 3, ponto1.Y - NomeBloco.Height / 2)

    End Sub

    ''' <summary>
    ''' PID block in the editor's operand order: seven inputs, ID, VAR, SP, GP, GI, GD and TAM, at
    ''' 35% to 95% from operands 1 to 7, and output OUT at 35% from operand 8. The title rule sits at
    ''' 13%, as in the network block.
    ''' </summary>
    Private Sub PID(ByVal Col As Short, ByVal Lin As Short, ByRef GR As Graphics, ByRef Simbolos(,) As Simbolo)

        Dim op As clsOperando

        Dim Re1 As New Rectangle(AreaDesBloco.X + 15, AreaDesBloco.Y + 5, AreaDesBloco.Width - 30, AreaDesBloco.Height - 10)

        GR.DrawRectangle(Traco, Re1)

        GR.DrawLine(Traco, Re1.X, Re1.Y + CInt(Re1.Height * 0.13), Re1.X + Re1.Width, Re1.Y + CInt(Re1.Height * 0.13))

        Dim NomeBloco = GR.MeasureString("PID", FontePequena)
        GR.DrawString("PID", FontePequena, Brushes.Black, AreaDesBloco.X + CInt(CLng(AreaDesBloco.Width - NomeBloco.Width) \ 2), AreaDesBloco.Y + 6)


        ponto1.X = AreaDes.X
        ponto1.Y = AreaDes.Y + AreaDes.Height / 2
        ponto2.X = AreaDes.X + 15
        ponto2.Y = ponto1.Y
        GR.DrawLine(Traco, ponto1, ponto2)
        ' EN and ENO follow the raised title rule, at 13.5%, as in the network block.
        GR.DrawString("EN", FontePequena, Brushes.Black, Re1.X, Re1.Y + CInt(Re1.Height * 0.135))


        ponto1.X = AreaDes.X + AreaDes.Width - 15
        ponto1.Y = AreaDes.Y + AreaDes.Height / 2
        ponto2.X = AreaDes.X + AreaDes.Width
        ponto2.Y = ponto1.Y
        GR.DrawLine(Traco, ponto1, ponto2)

        NomeBloco = GR.MeasureString("ENO", FontePequena)
        GR.DrawString("ENO", FontePequena, Brushes.Black, CInt(Re1.X + Re1.Width - NomeBloco.Width), Re1.Y + CInt(Re1.Height * 0.135))

        ponto1.X = Re1.X - 3
        ' The first of seven inputs sits at 35%, with 10% steps down to 95%. In a 70 px box at
        ' Y=5, the pins land at 29.5 → 30, 36.5 → 36, 43.5 → 44, 50.5 → 50, 57.5 → 58, 64.5 → 64
        ' and 71.5 → 72, each rounded half to even.
        ponto1.Y = Re1.Y + Re1.Height * 0.35
        ponto2.X = Re1.X
        ponto2.Y = ponto1.Y

        GR.DrawLine(Traco, ponto1, ponto2)
        GR.DrawString("ID", FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - NomeBloco.Height / 2)

        op = Simbolos(Col, Lin).Operandos(1)
        Dim Texto1 As String = op.Valor

        NomeBloco = GR.MeasureString(Texto1, FontePequena)
        ponto1.X = ponto1.X - NomeBloco.Width
        GR.DrawString(Texto1, FontePequena, Brushes.Blue, ponto1.X - 1, ponto1.Y - NomeBloco.Height / 2)


        ponto1.X = Re1.X - 3
        ponto1.Y = Re1.Y + Re1.Height * 0.45
        ponto2.X = Re1.X
        ponto2.Y = ponto1.Y

        GR.DrawLine(Traco, ponto1, ponto2)
        GR.DrawString("VAR", FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - NomeBloco.Height / 2)

        op = Simbolos(Col, Lin).Operandos(2)
        Texto1 = op.Valor

        NomeBloco = GR.MeasureString(Texto1, FontePequena)
        ponto1.X = ponto1.X - NomeBloco.Width
        GR.DrawString(Texto1, FontePequena, Brushes.Blue, ponto1.X - 1, ponto1.Y - NomeBloco.Height / 2)


        ponto1.X = Re1.X - 3
        ponto1.Y = Re1.Y + Re1.Height * 0.55
        ponto2.X = Re1.X
        ponto2.Y = ponto1.Y

        GR.DrawLine(Traco, ponto1, ponto2)
        GR.DrawString("SP", FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - NomeBloco.Height / 2)

        op = Simbolos(Col, Lin).Operandos(3)
        Texto1 = op.Valor

        NomeBloco = GR.MeasureString(Texto1, FontePequena)
        ponto1.X = ponto1.X - NomeBloco.Width
        GR.DrawString(Texto1, FontePequena, Brushes.Blue, ponto1.X - 1, ponto1.Y - NomeBloco.Height / 2)


        ponto1.X = Re1.X - 3
        ponto1.Y = Re1.Y + Re1.Height * 0.65
        ponto2.X = Re1.X
        ponto2.Y = ponto1.Y

        GR.DrawLine(Traco, ponto1, ponto2)
        GR.DrawString("GP", FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - NomeBloco.Height / 2)

        op = Simbolos(Col, Lin).Operandos(4)
        Texto1 = op.Valor

        NomeBloco = GR.MeasureString(Texto1, FontePequena)
        ponto1.X = ponto1.X - NomeBloco.Width
        GR.DrawString(Texto1, FontePequena, Brushes.Blue, ponto1.X - 1, ponto1.Y - NomeBloco.Height / 2)


        ponto1.X = Re1.X - 3
        ponto1.Y = Re1.Y + Re1.Height * 0.75
        ponto2.X = Re1.X
        ponto2.Y = ponto1.Y

        GR.DrawLine(Traco, ponto1, ponto2)
        GR.DrawString("GI", FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - NomeBloco.Height / 2)

        op = Simbolos(Col, Lin).Operandos(5)
        Texto1 = op.Valor

        NomeBloco = GR.MeasureString(Texto1, FontePequena)
        ponto1.X = ponto1.X - NomeBloco.Width
        GR.DrawString(Texto1, FontePequena, Brushes.Blue, ponto1.X - 1, ponto1.Y - NomeBloco.Height / 2)


        ponto1.X = Re1.X - 3
        ponto1.Y = Re1.Y + Re1.Height * 0.85
        ponto2.X = Re1.X
        ponto2.Y = ponto1.Y

        GR.DrawLine(Traco, ponto1, ponto2)
        GR.DrawString("GD", FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - NomeBloco.Height / 2)

        op = Simbolos(Col, Lin).Operandos(6)
        Texto1 = op.Valor

        NomeBloco = GR.MeasureString(Texto1, FontePequena)
        ponto1.X = ponto1.X - NomeBloco.Width
        GR.DrawString(Texto1, FontePequena, Brushes.Blue, ponto1.X - 1, ponto1.Y - NomeBloco.Height / 2)


        ponto1.X = Re1.X - 3
        ' At 95% the TAM pin is 3 px above the bottom edge of a 70 px box at Y=5, whose bottom is
        ' at 75.
        ponto1.Y = Re1.Y + Re1.Height * 0.95
        ponto2.X = Re1.X
        ponto2.Y = ponto1.Y

        GR.DrawLine(Traco, ponto1, ponto2)
        GR.DrawString("TAM", FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - NomeBloco.Height / 2)

        op = Simbolos(Col, Lin).Operandos(7)
        Texto1 = op.Valor

        NomeBloco = GR.MeasureString(Texto1, FontePequena)
        ponto1.X = ponto1.X - NomeBloco.Width
        GR.DrawString(Texto1, FontePequena, Brushes.Blue, ponto1.X - 1, ponto1.Y - NomeBloco.Height / 2)


        ponto1.X = Re1.X + Re1.Width
        ' The single output sits at 35%, level with the first input, and reads slot 8 below.
        ponto1.Y = Re1.Y + Re1.Height * 0.35
        ponto2.X = Re1.X + Re1.Width + 3
        ponto2.Y = ponto1.Y

        GR.DrawLine(Traco, ponto1, ponto2)

        NomeBloco = GR.MeasureString("OUT", FontePequena)
        GR.DrawString("OUT", FontePequena, Brushes.Black, ponto2.X - NomeBloco.Width - 3, ponto2.Y - NomeBloco.Height / 2)

        op = Simbolos(Col, Lin).Operandos(8)
        Texto1 = op.Valor

        NomeBloco = GR.MeasureString(Texto1, FontePequena)
        GR.DrawString(Texto1, FontePequena, Brushes.Blue, ponto1.X + 3, ponto1.Y - NomeBloco.Height / 2)

    End Sub

    ''' <summary>
    ''' Block titled "LE SD": one input END from operand 1 and one output DES from operand 2, both
    ''' at 65%. The DES label uses the 4 px offset, so it ends 1 px inside the box.
    ''' </summary>
    Private Sub Bloco_LeSD(ByVal Col As Short, ByVal Lin As Short, ByRef GR As Graphics, ByRef Simbolos(,) As Simbolo)
        Dim op As clsOperando

        Dim Re1 As New Rectangle(AreaDesBloco.X + 15, AreaDesBloco.Y + 5, AreaDesBloco.Width - 30, AreaDesBloco.Height - 10)

        GR.DrawRectangle(Traco, Re1)

        GR.DrawLine(Traco, Re1.X, Re1.Y + CInt(Re1.Height * 0.17), Re1.X + Re1.Width, Re1.Y + CInt(Re1.Height * 0.17))

        Dim NomeBloco = GR.MeasureString("LE SD", FontePequena)
        ' The title includes a space. MeasureString includes it in the width used for centring.
        GR.DrawString("LE SD", FontePequena, Brushes.Black, AreaDesBloco.X + CInt(CLng(AreaDesBloco.Width - NomeBloco.Width) \ 2), AreaDesBloco.Y + 6)


        ponto1.X = AreaDes.X
        ponto1.Y = AreaDes.Y + AreaDes.Height / 2
        ponto2.X = AreaDes.X + 15
        ponto2.Y = ponto1.Y
        GR.DrawLine(Traco, ponto1, ponto2)
        GR.DrawString("EN", FontePequena, Brushes.Black, Re1.X, Re1.Y + CInt(Re1.Height * 0.185))


        ponto1.X = AreaDes.X + AreaDes.Width - 15
        ponto1.Y = AreaDes.Y + AreaDes.Height / 2
        ponto2.X = AreaDes.X + AreaDes.Width
        ponto2.Y = ponto1.Y
        GR.DrawLine(Traco, ponto1, ponto2)

        NomeBloco = GR.MeasureString("ENO", FontePequena)
        GR.DrawString("ENO", FontePequena, Brushes.Black, CInt(Re1.X + Re1.Width - NomeBloco.Width), Re1.Y + CInt(Re1.Height * 0.185))

        ponto1.X = Re1.X - 3
        ponto1.Y = Re1.Y + Re1.Height * 0.65
        ponto2.X = Re1.X
        ponto2.Y = ponto1.Y

        GR.DrawLine(Traco, ponto1, ponto2)
        ' The input label here is "END", the same text as the sixth pin of the network block.
        GR.DrawString("END", FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - NomeBloco.Height / 2)

        op = Simbolos(Col, Lin).Operandos(1)
        Dim Texto1 As String = op.Valor

        NomeBloco = GR.MeasureString(Texto1, FontePequena)
        ponto1.X = ponto1.X - NomeBloco.Width
        GR.DrawString(Texto1, FontePequena, Brushes.Blue, ponto1.X - 1, ponto1.Y - NomeBloco.Height / 2)


        ponto1.X = Re1.X + Re1.Width
        ponto1.Y = Re1.Y + Re1.Height * 0.65
        ponto2.X = Re1.X + Re1.Width + 3
        ponto2.Y = ponto1.Y

        GR.DrawLine(Traco, ponto1, ponto2)

        NomeBloco = GR.MeasureString("DES", FontePequena)
        GR.DrawString("DES", FontePequena, Brushes.Black, ponto2.X - NomeBloco.Width - 4, ponto2.Y - NomeBloco.Height / 2)

        ' DES reads operand slot 2 and is drawn to the right of its stub.
        op = Simbolos(Col, Lin).Operandos(2)
        Texto1 = op.Valor

        NomeBloco = GR.MeasureString(Texto1, FontePequena)
        GR.DrawString(Texto1, FontePequena, Brushes.Blue, ponto1.X + 3, ponto1.Y - NomeBloco.Height / 2)
    End Sub

    ''' <summary>
    ''' Block titled "GRAVA SD": inputs END from operand 1 at 65% and DADO from operand 2 at 80%,
    ''' with no output pin.
    ''' </summary>
    Private Sub Bloco_GravaSD(ByVal Col As Short, ByVal Lin As Short, ByRef GR As Graphics, ByRef Simbolos(,) As Simbolo)
        Dim op As clsOperando

        Dim Re1 As New Rectangle(AreaDesBloco.X + 15, AreaDesBloco.Y + 5, AreaDesBloco.Width - 30, AreaDesBloco.Height - 10)

        GR.DrawRectangle(Traco, Re1)

        GR.DrawLine(Traco, Re1.X, Re1.Y + CInt(Re1.Height * 0.17), Re1.X + Re1.Width, Re1.Y + CInt(Re1.Height * 0.17))

        Dim NomeBloco = GR.MeasureString("GRAVA SD", FontePequena)
        ' This title is the longest of the blocks. In a narrow frame the measured width can exceed
        ' the frame width. The centring offset then goes negative, and the title starts left of
        ' the frame.
        GR.DrawString("GRAVA SD", FontePequena, Brushes.Black, AreaDesBloco.X + CInt(CLng(AreaDesBloco.Width - NomeBloco.Width) \ 2), AreaDesBloco.Y + 6)


        ponto1.X = AreaDes.X
        ponto1.Y = AreaDes.Y + AreaDes.Height / 2
        ponto2.X = AreaDes.X + 15
        ponto2.Y = ponto1.Y
        GR.DrawLine(Traco, ponto1, ponto2)
        GR.DrawString("EN", FontePequena, Brushes.Black, Re1.X, Re1.Y + CInt(Re1.Height * 0.185))


        ponto1.X = AreaDes.X + AreaDes.Width - 15
        ponto1.Y = AreaDes.Y + AreaDes.Height / 2
        ponto2.X = AreaDes.X + AreaDes.Width
        ponto2.Y = ponto1.Y
        GR.DrawLine(Traco, ponto1, ponto2)

        NomeBloco = GR.MeasureString("ENO", FontePequena)
        GR.DrawString("ENO", FontePequena, Brushes.Black, CInt(Re1.X + Re1.Width - NomeBloco.Width), Re1.Y + CInt(Re1.Height * 0.185))

        ponto1.X = Re1.X - 3
        ponto1.Y = Re1.Y + Re1.Height * 0.65
        ponto2.X = Re1.X
        ponto2.Y = ponto1.Y

        GR.DrawLine(Traco, ponto1, ponto2)
        GR.DrawString("END", FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - NomeBloco.Height / 2)

        op = Simbolos(Col, Lin).Operandos(1)
        Dim Texto1 As String = op.Valor

        NomeBloco = GR.MeasureString(Texto1, FontePequena)
        ponto1.X = ponto1.X - NomeBloco.Width
        GR.DrawString(Texto1, FontePequena, Brushes.Blue, ponto1.X - 1, ponto1.Y - NomeBloco.Height / 2)


        ponto1.X = Re1.X - 3
        ponto1.Y = Re1.Y + Re1.Height * 0.8
        ponto2.X = Re1.X
        ponto2.Y = ponto1.Y

        GR.DrawLine(Traco, ponto1, ponto2)
        ' The DADO pin uses the same 80% height as the second input in the two-input blocks.
        GR.DrawString("DADO", FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - NomeBloco.Height / 2)

        op = Simbolos(Col, Lin).Operandos(2)
        Texto1 = op.Valor

        NomeBloco = GR.MeasureString(Texto1, FontePequena)
        ponto1.X = ponto1.X - NomeBloco.Width
        GR.DrawString(Texto1, FontePequena, Brushes.Blue, ponto1.X - 1, ponto1.Y - NomeBloco.Height / 2)

    End Sub

    ''' <summary>
    ''' Block titled IHM with the raised 13% title rule and four inputs: CONT, LIN, COL and TEX/VAR
    ''' from operands 1 to 4, at 50% to 80% in 10% steps. No output pins.
    ''' </summary>
    Private Sub IHM(ByVal Col As Short, ByVal Lin As Short, ByRef GR As Graphics, ByRef Simbolos(,) As Simbolo)

        Dim op As clsOperando

        Dim Re1 As New Rectangle(AreaDesBloco.X + 15, AreaDesBloco.Y + 5, AreaDesBloco.Width - 30, AreaDesBloco.Height - 10)

        GR.DrawRectangle(Traco, Re1)

        GR.DrawLine(Traco, Re1.X, Re1.Y + CInt(Re1.Height * 0.13), Re1.X + Re1.Width, Re1.Y + CInt(Re1.Height * 0.13))

        Dim NomeBloco = GR.MeasureString("IHM", FontePequena)
        GR.DrawString("IHM", FontePequena, Brushes.Black, AreaDesBloco.X + CInt(CLng(AreaDesBloco.Width - NomeBloco.Width) \ 2), AreaDesBloco.Y + 6)


        ponto1.X = AreaDes.X
        ponto1.Y = AreaDes.Y + AreaDes.Height / 2
        ponto2.X = AreaDes.X + 15
        ponto2.Y = ponto1.Y
        GR.DrawLine(Traco, ponto1, ponto2)
        GR.DrawString("EN", FontePequena, Brushes.Black, Re1.X, Re1.Y + CInt(Re1.Height * 0.135))


        ponto1.X = AreaDes.X + AreaDes.Width - 15
        ponto1.Y = AreaDes.Y + AreaDes.Height / 2
        ponto2.X = AreaDes.X + AreaDes.Width
        ponto2.Y = ponto1.Y
        GR.DrawLine(Traco, ponto1, ponto2)

        NomeBloco = GR.MeasureString("ENO", FontePequena)
        GR.DrawString("ENO", FontePequena, Brushes.Black, CInt(Re1.X + Re1.Width - NomeBloco.Width), Re1.Y + CInt(Re1.Height * 0.135))

        ponto1.X = Re1.X - 3
        ' The inputs start at 50%, lower than in the network block, because there are only four of
        ' them.
        ponto1.Y = Re1.Y + Re1.Height * 0.5
        ponto2.X = Re1.X
        ponto2.Y = ponto1.Y

        GR.DrawLine(Traco, ponto1, ponto2)
        GR.DrawString("CONT", FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - NomeBloco.Height / 2)

        op = Simbolos(Col, Lin).Operandos(1)
        Dim Texto1 As String = op.Valor

        NomeBloco = GR.MeasureString(Texto1, FontePequena)
        ponto1.X = ponto1.X - NomeBloco.Width
        GR.DrawString(Texto1, FontePequena, Brushes.Blue, ponto1.X - 1, ponto1.Y - NomeBloco.Height / 2)


        ponto1.X = Re1.X - 3
        ponto1.Y = Re1.Y + Re1.Height * 0.6
        ponto2.X = Re1.X
        ponto2.Y = ponto1.Y

        GR.DrawLine(Traco, ponto1, ponto2)
        GR.DrawString("LIN", FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - NomeBloco.Height / 2)

        op = Simbolos(Col, Lin).Operandos(2)
        Texto1 = op.Valor

        NomeBloco = GR.MeasureString(Texto1, FontePequena)
        ponto1.X = ponto1.X - NomeBloco.Width
        GR.DrawString(Texto1, FontePequena, Brushes.Blue, ponto1.X - 1, ponto1.Y - NomeBloco.Height / 2)


        ponto1.X = Re1.X - 3
        ponto1.Y = Re1.Y + Re1.Height * 0.7
        ponto2.X = Re1.X
        ponto2.Y = ponto1.Y

        GR.DrawLine(Traco, ponto1, ponto2)
        GR.DrawString("COL", FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - NomeBloco.Height / 2)

        op = Simbolos(Col, Lin).Operandos(3)
        Texto1 = op.Valor

        NomeBloco = GR.MeasureString(Texto1, FontePequena)
        ponto1.X = ponto1.X - NomeBloco.Width
        GR.DrawString(Texto1, FontePequena, Brushes.Blue, ponto1.X - 1, ponto1.Y - NomeBloco.Height / 2)

        ponto1.X = Re1.X - 3
        ponto1.Y = Re1.Y + Re1.Height * 0.8
        ponto2.X = Re1.X
        ponto2.Y = ponto1.Y

        GR.DrawLine(Traco, ponto1, ponto2)
        ' "TEX/VAR" is the widest pin label and extends furthest into the box from its left edge.
        GR.DrawString("TEX/VAR", FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - NomeBloco.Height / 2)

        op = Simbolos(Col, Lin).Operandos(4)
        Texto1 = op.Valor

        NomeBloco = GR.MeasureString(Texto1, FontePequena)
        ponto1.X = ponto1.X - NomeBloco.Width
        GR.DrawString(Texto1, FontePequena, Brushes.Blue, ponto1.X - 1, ponto1.Y - NomeBloco.Height / 2)

    End Sub

    ''' <summary>
    ''' Call block: EN lead and label on the left and a single ROT input from operand 1 at 65%. It
    ''' draws no ENO lead or label, so nothing marks its right side.
    ''' </summary>
    Private Sub Bloco_Call(ByVal Col As Short, ByVal Lin As Short, ByRef GR As Graphics, ByRef Simbolos(,) As Simbolo)

        Dim op As clsOperando

        Dim Re1 As New Rectangle(AreaDesBloco.X + 15, AreaDesBloco.Y + 5, AreaDesBloco.Width - 30, AreaDesBloco.Height - 10)

        GR.DrawRectangle(Traco, Re1)

        GR.DrawLine(Traco, Re1.X, Re1.Y + CInt(Re1.Height * 0.17), Re1.X + Re1.Width, Re1.Y + CInt(Re1.Height * 0.17))

        Dim NomeBloco = GR.MeasureString("CALL", FontePequena)
        GR.DrawString("CALL", FontePequena, Brushes.Black, AreaDesBloco.X + CInt(CLng(AreaDesBloco.Width - NomeBloco.Width) \ 2), AreaDesBloco.Y + 6)


        ponto1.X = AreaDes.X
        ponto1.Y = AreaDes.Y + AreaDes.Height / 2
        ponto2.X = AreaDes.X + 15
        ponto2.Y = ponto1.Y
        GR.DrawLine(Traco, ponto1, ponto2)
        GR.DrawString("EN", FontePequena, Brushes.Black, Re1.X, Re1.Y + CInt(Re1.Height * 0.185))


        ponto1.X = Re1.X - 3
        ponto1.Y = Re1.Y + Re1.Height * 0.65
        ponto2.X = Re1.X
        ponto2.Y = ponto1.Y

        GR.DrawLine(Traco, ponto1, ponto2)
        ' ROT is the only pin; its value is right-aligned to the stub like every other input
        ' value.
        GR.DrawString("ROT", FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - NomeBloco.Height / 2)

        op = Simbolos(Col, Lin).Operandos(1)
        Dim Texto1 As String = op.Valor

        NomeBloco = GR.MeasureString(Texto1, FontePequena)
        ponto1.X = ponto1.X - NomeBloco.Width
        GR.DrawString(Texto1, FontePequena, Brushes.Blue, ponto1.X - 1, ponto1.Y - NomeBloco.Height / 2)
    End Sub

    ''' <summary>
    ''' Block titled PULSO with EN and ENO leads and a single PUL input from operand 1 at 65%. No
    ''' output pin.
    ''' </summary>
    Private Sub Bloco_PULSO(ByVal Col As Short, ByVal Lin As Short, ByRef GR As Graphics, ByRef Simbolos(,) As Simbolo)

        Dim op As clsOperando

        Dim Re1 As New Rectangle(AreaDesBloco.X + 15, AreaDesBloco.Y + 5, AreaDesBloco.Width - 30, AreaDesBloco.Height - 10)

        GR.DrawRectangle(Traco, Re1)

        GR.DrawLine(Traco, Re1.X, Re1.Y + CInt(Re1.Height * 0.17), Re1.X + Re1.Width, Re1.Y + CInt(Re1.Height * 0.17))

        Dim NomeBloco = GR.MeasureString("PULSO", FontePequena)
        GR.DrawString("PULSO", FontePequena, Brushes.Black, AreaDesBloco.X + CInt(CLng(AreaDesBloco.Width - NomeBloco.Width) \ 2), AreaDesBloco.Y + 6)


        ponto1.X = AreaDes.X
        ponto1.Y = AreaDes.Y + AreaDes.Height / 2
        ponto2.X = AreaDes.X + 15
        ponto2.Y = ponto1.Y
        GR.DrawLine(Traco, ponto1, ponto2)
        GR.DrawString("EN", FontePequena, Brushes.Black, Re1.X, Re1.Y + CInt(Re1.Height * 0.185))


        ponto1.X = AreaDes.X + AreaDes.Width - 15
        ponto1.Y = AreaDes.Y + AreaDes.Height / 2
        ponto2.X = AreaDes.X + AreaDes.Width
        ponto2.Y = ponto1.Y
        GR.DrawLine(Traco, ponto1, ponto2)

        NomeBloco = GR.MeasureString("ENO", FontePequena)
        GR.DrawString("ENO", FontePequena, Brushes.Black, CInt(Re1.X + Re1.Width - NomeBloco.Width), Re1.Y + CInt(Re1.Height * 0.185))

        ponto1.X = Re1.X - 3
        ponto1.Y = Re1.Y + Re1.Height * 0.65
        ponto2.X = Re1.X
        ponto2.Y = ponto1.Y

        GR.DrawLine(Traco, ponto1, ponto2)
        ' The label is placed 1 px inside the box, as in every other block.
        GR.DrawString("PUL", FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - NomeBloco.Height / 2)

        op = Simbolos(Col, Lin).Operandos(1)
        Dim Texto1 As String = op.Valor

        NomeBloco = GR.MeasureString(Texto1, FontePequena)
        ponto1.X = ponto1.X - NomeBloco.Width
        GR.DrawString(Texto1, FontePequena, Brushes.Blue, ponto1.X - 1, ponto1.Y - NomeBloco.Height / 2)
    End Sub

    ''' <summary>
    ''' Block titled BIT with three inputs and no outputs: R/W, VAR and POS from operands 1 to 3, at
    ''' 55%, 70% and 85%. In a 70 px box at Y=5 they land at 43.5 → 44, 54 and 64.5 → 64.
    ''' </summary>
    Private Sub Bloco_BIT(ByVal Col As Short, ByVal Lin As Short, ByRef GR As Graphics, ByRef Simbolos(,) As Simbolo)

        Dim op As clsOperando

        Dim Re1 As New Rectangle(AreaDesBloco.X + 15, AreaDesBloco.Y + 5, AreaDesBloco.Width - 30, AreaDesBloco.Height - 10)

        GR.DrawRectangle(Traco, Re1)

        GR.DrawLine(Traco, Re1.X, Re1.Y + CInt(Re1.Height * 0.17), Re1.X + Re1.Width, Re1.Y + CInt(Re1.Height * 0.17))

        Dim NomeBloco = GR.MeasureString("BIT", FontePequena)
        GR.DrawString("BIT", FontePequena, Brushes.Black, AreaDesBloco.X + CInt(CLng(AreaDesBloco.Width - NomeBloco.Width) \ 2), AreaDesBloco.Y + 6)


        ponto1.X = AreaDes.X
        ponto1.Y = AreaDes.Y + AreaDes.Height / 2
        ponto2.X = AreaDes.X + 15
        ponto2.Y = ponto1.Y
        GR.DrawLine(Traco, ponto1, ponto2)
        GR.DrawString("EN", FontePequena, Brushes.Black, Re1.X, Re1.Y + CInt(Re1.Height * 0.185))


        ponto1.X = AreaDes.X + AreaDes.Width - 15
        ponto1.Y = AreaDes.Y + AreaDes.Height / 2
        ponto2.X = AreaDes.X + AreaDes.Width
        ponto2.Y = ponto1.Y
        GR.DrawLine(Traco, ponto1, ponto2)

        NomeBloco = GR.MeasureString("ENO", FontePequena)
        GR.DrawString("ENO", FontePequena, Brushes.Black, CInt(Re1.X + Re1.Width - NomeBloco.Width), Re1.Y + CInt(Re1.Height * 0.185))

        ponto1.X = Re1.X - 3
        ' The first pin starts at 55%, between the 50% of IHM and the 60% of the counters, with
        ' 15% steps after it.
        ponto1.Y = Re1.Y + Re1.Height * 0.55
        ponto2.X = Re1.X
        ponto2.Y = ponto1.Y

        GR.DrawLine(Traco, ponto1, ponto2)
        GR.DrawString("R/W", FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - NomeBloco.Height / 2)

        op = Simbolos(Col, Lin).Operandos(1)
        Dim Texto1 As String = op.Valor

        NomeBloco = GR.MeasureString(Texto1, FontePequena)
        ponto1.X = ponto1.X - NomeBloco.Width
        GR.DrawString(Texto1, FontePequena, Brushes.Blue, ponto1.X - 1, ponto1.Y - NomeBloco.Height / 2)


        ponto1.X = Re1.X - 3
        ponto1.Y = Re1.Y + Re1.Height * 0.7
        ponto2.X = Re1.X
        ponto2.Y = ponto1.Y

        GR.DrawLine(Traco, ponto1, ponto2)
        GR.DrawString("VAR", FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - NomeBloco.Height / 2)

        op = Simbolos(Col, Lin).Operandos(2)
        Texto1 = op.Valor

        NomeBloco = GR.MeasureString(Texto1, FontePequena)
        ponto1.X = ponto1.X - NomeBloco.Width
        GR.DrawString(Texto1, FontePequena, Brushes.Blue, ponto1.X - 1, ponto1.Y - NomeBloco.Height / 2)


        ponto1.X = Re1.X - 3
        ponto1.Y = Re1.Y + Re1.Height * 0.85
        ponto2.X = Re1.X
        ponto2.Y = ponto1.Y

        GR.DrawLine(Traco, ponto1, ponto2)
        GR.DrawString("POS", FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - NomeBloco.Height / 2)

        op = Simbolos(Col, Lin).Operandos(3)
        Texto1 = op.Valor

        NomeBloco = GR.MeasureString(Texto1, FontePequena)
        ' As with the other inputs, the value ends at the stub's start X.
        ponto1.X = ponto1.X - NomeBloco.Width

        GR.DrawString(Texto1, FontePequena, Brushes.Blue, ponto1.X - 1, ponto1.Y - NomeBloco.Height / 2)


    End Sub

    ''' <summary>
    ''' Prints the first operand's Valor and Endereco as "Valor:Endereco" in blue, centred across
    ''' the top of the current cell, 2 px below its top edge. Celula's X and Y must already point at
    ''' this cell, for example through NOP. Values "A" and "B" print as "A:B".
    ''' </summary>
    Private Sub Endereco_Do_Contato(ByVal Coluna_ As Short, ByVal Linha_ As Short, ByRef Gr As Graphics, ByRef simbolos(,) As Simbolo)
        Dim Operando As New clsOperando
        Dim Texto1 As String

        Operando = simbolos(Coluna_, Linha_).Operandos(1)
        ' An operand with an empty Endereco still prints the colon after Valor.
        Texto1 = Operando.Valor & ":" & Operando.Endereco
        Dim img = Gr.MeasureString(Texto1, FontePequena)

        ' With an 80 px cell and text 40.6 wide, CLng(39.4) = 39 and 39 \ 2 = 19, so the text
        ' starts 19 px right of Celula.X.
        Gr.DrawString(Texto1, FontePequena, Brushes.Blue, CInt(CLng(Celula.Width - img.Width) \ 2) + Celula.X, Celula.Y + 2)
    End Sub

    ''' <summary>
    ''' Draws the rung comment as a PowderBlue band that is Colunas cells wide, starting at Celula,
    ''' with up to two lines of the comment text in dark green. The text is read from the symbol in
    ''' column 0 of the row.
    ''' </summary>
    Private Sub Comentario(ByVal Coluna_ As Short, ByVal Linha_ As Short, ByRef Gr As Graphics, ByRef Simbolos(,) As Simbolo)
        ' Calls for any column other than 0 return at once, so the band is drawn once per row,
        ' starting from the first cell.
        If Coluna_ > 0 Then Exit Sub

        Dim re As Rectangle
        Dim Linha As Short
        Dim texto As String
        ' The band's width is Celula.Width times Colunas. With 80 px cells and 10 columns it
        ' covers 800 px, one cell tall.
        re = New Rectangle(Celula.X, Celula.Y, Celula.Width * Colunas, Celula.Height)

        ' A TextBox is used only to split the comment into lines through its Lines property; it is
        ' never shown.
        Dim Caixa As New TextBox

        Gr.FillRectangle(Brushes.PowderBlue, re)


        Caixa.Text = Simbolos(0, Linha_).Valor



        ' Lines beyond the second are skipped, because two lines fill the band's height at the
        ' given font sizes.
        For Linha = 0 To Caixa.Lines.GetLength(0) - 1
            If Linha < 2 Then
                texto = Caixa.Lines(Linha).ToString

                Dim tam = Gr.MeasureString(texto, FonteMedia)

                ' The line's Y is (index + 0.4) times the measured line height. With a height of
                ' 14, the first line sits 5.6 px and the second 19.6 px below the top of the cell.
                Gr.DrawString(texto, FonteMedia, Brushes.DarkGreen, Celula.X + 5, Celula.Y + ((Linha + 0.4) * tam.Height))
            End If
        Next


    End Sub

    ''' <summary>
    ''' Draws the left rail for one row and the rung number to its left. Linha is the rung number
    ''' that is printed, and Posicao is the row's slot on the page, which sets its Y. The number is
    ''' padded to three digits, so rung 0 prints "001" and rung 1234 prints "1235".
    ''' </summary>
    Public Sub Coluna_Inicial(ByVal Linha As Integer, ByVal Posicao As Short, ByVal GR As Graphics)

        Dim Re2 As Rectangle
        Dim p3, p4 As Point

        p3 = New Point
        p4 = New Point
        p3.X = Margem_E
        ' The rail segment spans exactly one cell height. With height 40, Margem_S=60 and Posicao
        ' 3, it runs from Y=180 to 220, joining the segments of the rows above and below.
        p3.Y = Posicao * Celula.Height + Margem_S
        p4.X = Margem_E

        p4.Y = (Posicao + 1) * Celula.Height + Margem_S

        ' Only Re2.Height (the cell height minus 20) is used. It places the number at the same Y
        ' as the column-0 stub in NOP.
        Re2 = New Rectangle(0, 15, Celula.Width, Celula.Height - 20)

        Using Caneta As New Pen(Color.DarkGray, 2)
            ' The rail is drawn 1 px left of Margem_E with its own 2 px gray pen, created and
            ' disposed here. Its width does not follow the zoom's Traco.
            GR.DrawLine(Caneta, Margem_E - 1, p3.Y, Margem_E - 1, p4.Y)
        End Using

        ponto1.X = Margem_E - 1
        ' This overwrites the shared ponto1. With height 40, Margem_S=60 and Posicao 3, the Y is
        ' 120+15+10+60 = 205.
        ponto1.Y = Posicao * Celula.Height + 15 + (Re2.Height / 2) + Margem_S


        Dim Texto As String = Format(Linha + 1, "000")
        Dim Tamanho_Texto As SizeF = GR.MeasureString(Texto, FontePequena)
        ' The number is right-aligned to end 1 px left of the rail and centred vertically on
        ' ponto1.Y.
        GR.DrawString(Texto, FontePequena, Brushes.Blue, Margem_E - Tamanho_Texto.Width - 1, ponto1.Y - (Tamanho_Texto.Height / 2))

    End Sub

    ''' <summary>
    ''' Writes the header row of the variable table: "Endereço", "Nome" and "Comentário" in the
    ''' large font. The columns are at Margem_E and 100 and 200 px right of it. The row's Y is Linha
    ''' times the large font's line height, plus Margem_S.
    ''' </summary>
    Public Sub CabecalhoVariavel(ByVal Linha As Short, ByVal LarguraPagina As Short, ByVal GR As Graphics)

        Dim p1, p2 As Point
        p1 = New Point
        p2 = New Point

        p1.X = Margem_E
        ' Rows are spaced by FonteGrande.Height. If that height is 15 px, row 2 starts 30 px below
        ' Margem_S.
        p1.Y = (Linha * FonteGrande.Height) + Margem_S

        p2.X = LarguraPagina - Margem_D
        p2.Y = (Linha * FonteGrande.Height) + Margem_S

        ' The header is lifted by 20% of the font height. A 15 px height lifts it 3 px.
        p1.Y = p1.Y - FonteGrande.Height * 0.2
        p2.Y = p2.Y - FonteGrande.Height * 0.2

        GR.DrawString("Endereço", FonteGrande, Brushes.Black, p1.X, p1.Y)
        GR.DrawString("Nome", FonteGrande, Brushes.Black, p1.X + 100, p1.Y)
        GR.DrawString("Comentário", FonteGrande, Brushes.Black, p1.X + 200, p1.Y)

    End Sub

    ''' <summary>
    ''' Writes one variable row: a thin rule across the page, then the variable's address, name and
    ''' comment in the small font. The columns use the same 0, 100 and 200 px offsets as
    ''' CabecalhoVariavel, so the two must change together.
    ''' </summary>
    Public Sub ImprimeVariavel(ByVal Linha As Short, ByVal LarguraPagina As Short, ByVal Var As clsVariavel, ByVal GR As Graphics)

        Dim p1, p2 As Point
        p1 = New Point
        p2 = New Point

        Dim Caneta As New Pen(Color.Black, 1)

        p1.X = Margem_E
        ' The row pitch is FonteGrande.Height, the same as the header, but each row's rule is
        ' pushed down by one small-font line height so it falls below the header row's text.
        p1.Y = (Linha * FonteGrande.Height) + Margem_S + FontePequena.Height

        p2.X = LarguraPagina - Margem_D
        p2.Y = (Linha * FonteGrande.Height) + Margem_S + FontePequena.Height

        ' The 1 px pen is created for this rule and disposed right after, so it does not use the
        ' zoom-dependent Traco.
        GR.DrawLine(Caneta, p1, p2)
        Caneta.Dispose()

        ' The text starts 20% of the small font height below the rule, leaving a small gap under
        ' it.
        p1.Y = p1.Y + FontePequena.Height * 0.2
        p2.Y = p2.Y + FontePequena.Height * 0.2

        GR.DrawString(Var.Endereco, FontePequena, Brushes.Black, p1.X, p1.Y)
        GR.DrawString(Var.Nome, FontePequena, Brushes.Black, p1.X + 100, p1.Y)
        GR.DrawString(Var.Comentario, FontePequena, Brushes.Black, p1.X + 200, p1.Y)

    End Sub

    ''' <summary>
    ''' Draws the page header: a 2 px rule across the page above the first row, the title 20 px
    ''' above the rule at the left margin, and the page number padded to three digits at the right.
    ''' Page 7 prints "007".
    ''' </summary>
    Public Sub Cabecalho(ByVal Cabecalho As String, ByVal Pagina As Integer, ByVal LarguraPagina As Short, ByVal GR As Graphics)
        Dim Caneta As New Pen(Color.Black, 2)
        Dim p1, p2 As Point
        p1 = New Point
        p2 = New Point

        p1.X = Margem_E
        ' The rule sits 80% of a cell height above Margem_S, so it moves with the zoom. With a 40
        ' px cell and Margem_S=100 it is at Y=68, and the text at Y=48.
        p1.Y = Margem_S - (Celula.Height * 0.8)

        p2.X = LarguraPagina - Margem_D
        p2.Y = Margem_S - (Celula.Height * 0.8)

        GR.DrawLine(Caneta, p1, p2)
        Caneta.Dispose()

        p1.Y = p1.Y - 20

        GR.DrawString(Cabecalho, FonteGrande, Brushes.Black, p1)

        Dim Texto As String = Format(Pagina, "000")
        Dim Tamanho_Texto As SizeF = GR.MeasureString(Texto, FonteGrande)
        ' The page number is right-aligned so that it ends at the right margin, level with the
        ' title.
        GR.DrawString(Texto, FonteGrande, Brushes.Black, p2.X - Tamanho_Texto.Width, p2.Y - 20)
    End Sub

    ''' <summary>
    ''' Draws one whole rung at page slot Posicao. The rail segment and rung number come first, then
    ''' each of the Colunas cells in column order through Desenha_simbolo, and last the links
    ''' through DesenhaLigacoesDaLinha, which are drawn over the symbols.
    ''' </summary>
    Public Sub ImprimeLinha(ByVal Linha_ As Integer, ByVal Posicao As Integer, ByRef gr As Graphics, ByRef Simbolos(,) As Simbolo, ByRef Grupos() As MesmoNó)
        ' The rail is drawn before the symbols, so the column-0 stub from NOP lands on an existing
        ' rail.
        Coluna_Inicial(Linha_, Posicao, gr)

        For Col = 0 To Colunas - 1
            Desenha_simbolo(Col, Linha_, Posicao, Simbolos, Grupos, gr)

        Next
        ' The links are drawn after every column's symbol, so the connections for the whole row
        ' are drawn on top of every symbol in it.
        DesenhaLigacoesDaLinha(Linha_, gr, Grupos)
    End Sub

End Module
