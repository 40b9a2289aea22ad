Imports CLP
Imports CLP.modEstrutura

''' <summary>
''' Despacho dos desenhos de impressão: as versões para a página do Desenha_simbolo e das ligações
''' do editor (Ladder modDesenho), com as canetas, fontes e medidas deste módulo.
''' </summary>
Partial Module modImpressao

    ''' <summary>
    ''' Posiciona Celula, AreaDes e AreaDesBloco na linha Posicao da página e desenha o símbolo
    ''' Simbolos(Col, Linha_) conforme o tipo. Contatos e bobinas levam o endereço acima. Partes de
    ''' bloco e Conf_AD não desenham nada, como no editor.
    ''' </summary>
    Public Sub Desenha_simbolo(ByVal Col As Integer, ByVal Linha_ As Integer, ByVal Posicao As Integer, ByRef Simbolos(,) As Simbolo, ByRef Grupos() As MesmoNó, ByRef GR As Graphics)
        Celula.X = (Celula.Width * Col) + Margem_E
        Celula.Y = (Celula.Height * Posicao) + Margem_S
        AreaDes = New Rectangle(Celula.X, Celula.Y + 15, Celula.Width, Celula.Height - 20)

        If Simbolos(Col, Linha_).Classe = enuClasse_do_simbolo.Bloco Then
            AreaDesBloco = New Rectangle(Celula.X, Celula.Y, Celula.Width, Celula.Height * Simbolos(Col, Linha_).Altura)
        End If

        Select Case Simbolos(Col, Linha_).Tipo
            Case enuTipo_de_simbolo.ADD : ADD(Col, Linha_, GR, Simbolos)
            Case enuTipo_de_simbolo.CTU : CTU(Col, Linha_, GR, Simbolos)
            Case enuTipo_de_simbolo.CTD : CTD(Col, Linha_, GR, Simbolos)
            Case enuTipo_de_simbolo.DIV : DIV(Col, Linha_, GR, Simbolos)
            Case enuTipo_de_simbolo.EQ : EQ(Col, Linha_, GR, Simbolos)
            Case enuTipo_de_simbolo.GT : GT(Col, Linha_, GR, Simbolos)
            Case enuTipo_de_simbolo.LT : LT(Col, Linha_, GR, Simbolos)
            Case enuTipo_de_simbolo.MOVE : MOVE(Col, Linha_, GR, Simbolos)
            Case enuTipo_de_simbolo.MUL : MUL(Col, Linha_, GR, Simbolos)
            Case enuTipo_de_simbolo.REDE : Bloco_Network(Col, Linha_, GR, Simbolos)
            Case enuTipo_de_simbolo.PID : PID(Col, Linha_, GR, Simbolos)
            Case enuTipo_de_simbolo.RSD : Bloco_LeSD(Col, Linha_, GR, Simbolos)
            Case enuTipo_de_simbolo.RS : RS(Col, Linha_, GR, Simbolos)
            Case enuTipo_de_simbolo.IHM : IHM(Col, Linha_, GR, Simbolos)
            Case enuTipo_de_simbolo.SUBB : SUBB(Col, Linha_, GR, Simbolos)
            Case enuTipo_de_simbolo.TOF : TOF(Col, Linha_, GR, Simbolos)
            Case enuTipo_de_simbolo.TON : TON(Col, Linha_, GR, Simbolos)
            Case enuTipo_de_simbolo.WSD : Bloco_GravaSD(Col, Linha_, GR, Simbolos)
            Case enuTipo_de_simbolo.SAIDA
                SAIDA(Col, Linha_, GR)
                Endereco_Do_Contato(Col, Linha_, GR, Simbolos)
            Case enuTipo_de_simbolo.Comentario : Comentario(Col, Linha_, GR, Simbolos)
            Case enuTipo_de_simbolo.Linha_H : Ligacao_H(GR)
            Case enuTipo_de_simbolo.NA
                NA(Col, Linha_, GR)
                Endereco_Do_Contato(Col, Linha_, GR, Simbolos)
            Case enuTipo_de_simbolo.NF
                NF(Col, Linha_, GR)
                Endereco_Do_Contato(Col, Linha_, GR, Simbolos)
            Case enuTipo_de_simbolo.NOP : NOP(Col, Posicao, GR)
            Case enuTipo_de_simbolo.CAL : Bloco_Call(Col, Linha_, GR, Simbolos)
            Case enuTipo_de_simbolo.ENDD : Bloco_END(GR)
            Case enuTipo_de_simbolo.BIT : Bloco_BIT(Col, Linha_, GR, Simbolos)
            Case enuTipo_de_simbolo.MOVX : Bloco_MoveX(Col, Linha_, GR, Simbolos)
            Case enuTipo_de_simbolo.PULSO : Bloco_PULSO(Col, Linha_, GR, Simbolos)
        End Select
    End Sub

    ''' <summary>
    ''' Desenha as ligações dos grupos que saem (No1) da linha Linha_ do ladder, na linha da página
    ''' em que Desenha_simbolo deixou Celula.Y. O nó é linha * Colunas + coluna; num mesmo grupo na
    ''' mesma linha, uma ligação horizontal na célula de No1; senão, uma vertical na borda esquerda
    ''' da célula de No1 até o meio da linha de baixo.
    ''' </summary>
    Public Sub DesenhaLigacoesDaLinha(ByVal Linha_ As Integer, ByVal GR As Graphics, ByVal Grupos() As MesmoNó)
        For j As Integer = 0 To Grupos.GetLength(0) - 2
            If Grupos(j).No1 <> Grupos(j).No2 And Grupos(j).No1 \ Colunas = Linha_ Then
                Celula.X = (Celula.Width * (Grupos(j).No1 Mod Colunas)) + Margem_E
                AreaDes = New Rectangle(Celula.X, Celula.Y + 15, Celula.Width, Celula.Height - 20)

                ponto1.X = AreaDes.X
                ponto1.Y = AreaDes.Y + AreaDes.Height / 2
                If Grupos(j).No2 \ Colunas = Linha_ Then
                    ponto2.X = AreaDes.X + AreaDes.Width
                    ponto2.Y = ponto1.Y
                Else
                    ponto2.X = ponto1.X
                    ponto2.Y = Celula.Y + Celula.Height + AreaDes.Height / 2 + 15
                End If
                GR.DrawLine(Traco, ponto1, ponto2)
            End If
        Next
    End Sub

    ''' <summary>
    ''' MOVX: entradas DIR, MAT, IND e VAR a 45%, 60%, 75% e 90% são os operandos 1 a 4; sem saída.
    ''' </summary>
    Private Sub Bloco_MoveX(ByVal Col As Short, ByVal Lin As Short, ByRef GR As Graphics, ByRef Simbolos(,) As Simbolo)
        Dim Re1 As New Rectangle(AreaDesBloco.X + 15, AreaDesBloco.Y + 5, AreaDesBloco.Width - 30, AreaDesBloco.Height - 10)

        GR.DrawRectangle(Traco, Re1)
        GR.DrawLine(Traco, Re1.X, Re1.Y + CInt(Re1.Height * 0.17), Re1.X + Re1.Width, Re1.Y + CInt(Re1.Height * 0.17))

        Dim NomeBloco = GR.MeasureString("MOVX", FontePequena)
        GR.DrawString("MOVX", FontePequena, Brushes.Black, AreaDesBloco.X + CInt(CLng(AreaDesBloco.Width - NomeBloco.Width) \ 2), AreaDesBloco.Y + 6)

        ponto1.X = AreaDes.X
        ponto1.Y = AreaDes.Y + AreaDes.Height / 2
        ponto2.X = AreaDes.X + 15
        ponto2.Y = ponto1.Y
        GR.DrawLine(Traco, ponto1, ponto2)
        GR.DrawString("EN", FontePequena, Brushes.Black, Re1.X, Re1.Y + CInt(Re1.Height * 0.185))

        ponto1.X = AreaDes.X + AreaDes.Width - 15
        ponto2.X = AreaDes.X + AreaDes.Width
        GR.DrawLine(Traco, ponto1, ponto2)
        NomeBloco = GR.MeasureString("ENO", FontePequena)
        GR.DrawString("ENO", FontePequena, Brushes.Black, CInt(Re1.X + Re1.Width - NomeBloco.Width), Re1.Y + CInt(Re1.Height * 0.185))

        Dim Pinos() As String = {"DIR", "MAT", "IND", "VAR"}
        For i As Integer = 0 To 3
            ponto1.X = Re1.X - 3
            ponto1.Y = Re1.Y + Re1.Height * (0.45 + 0.15 * i)
            ponto2.X = Re1.X
            ponto2.Y = ponto1.Y
            GR.DrawLine(Traco, ponto1, ponto2)
            GR.DrawString(Pinos(i), FontePequena, Brushes.Black, ponto2.X + 1, ponto2.Y - NomeBloco.Height / 2)

            Dim op As clsOperando = Simbolos(Col, Lin).Operandos(i + 1)
            NomeBloco = GR.MeasureString(op.Valor, FontePequena)
            ponto1.X = ponto1.X - NomeBloco.Width
            GR.DrawString(op.Valor, FontePequena, Brushes.Blue, ponto1.X - 1, ponto1.Y - NomeBloco.Height / 2)
        Next
    End Sub

    ''' <summary>
    ''' END: só a entrada EN, sem operandos; a divisória fica a 36% e o rótulo EN a 45%.
    ''' </summary>
    Private Sub Bloco_END(ByRef GR As Graphics)
        Dim Re1 As New Rectangle(AreaDesBloco.X + 15, AreaDesBloco.Y + 5, AreaDesBloco.Width - 30, AreaDesBloco.Height - 10)

        GR.DrawRectangle(Traco, Re1)
        GR.DrawLine(Traco, Re1.X, Re1.Y + CInt(Re1.Height * 0.36), Re1.X + Re1.Width, Re1.Y + CInt(Re1.Height * 0.36))

        Dim NomeBloco = GR.MeasureString("END", FontePequena)
        GR.DrawString("END", FontePequena, Brushes.Black, AreaDesBloco.X + CInt(CLng(AreaDesBloco.Width - NomeBloco.Width) \ 2), AreaDesBloco.Y + 5)

        ponto1.X = AreaDes.X
        ponto1.Y = AreaDes.Y + AreaDes.Height / 2
        ponto2.X = AreaDes.X + 15
        ponto2.Y = ponto1.Y
        GR.DrawLine(Traco, ponto1, ponto2)
        GR.DrawString("EN", FontePequena, Brushes.Black, Re1.X, Re1.Y + CInt(Re1.Height * 0.45))
    End Sub
End Module
