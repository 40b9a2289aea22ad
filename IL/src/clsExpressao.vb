''' <summary>
''' Uma expressão: um degrau ou um sub-circuito do ladder, com as suas instruções em ordem.
''' Key é a chave da expressão na Collection e deve ser String: Collection.Remove com um
''' Integer remove pelo índice, não pela chave.
''' </summary>
Public Class clsExpressao
    Public No1 As Integer
    Public No2 As Integer
    Public Key As String
    Public Classe As CLP.modEnum.enuClasse_do_simbolo
    Public Instrucoes As New Collection

    ''' <summary>
    ''' Acrescenta uma instrução com os operandos dados.
    ''' </summary>
    Public Sub NovaInst(ByVal Instrucao As String, ByVal Operandos As Collection, ByVal Negado As Boolean, ByVal Classe As CLP.modEnum.enuClasse_do_simbolo)
        Dim Inst As New clsInstrucao
        Inst.Intrucao = Instrucao
        For Each Op As CLP.clsOperando In Operandos
            Inst.Operandos.Add(Op)
        Next
        Inst.Negado = Negado
        Inst.Classe = CType(Classe, clsInstrucao.enuClasse_do_simbolo)
        Instrucoes.Add(Inst)
    End Sub

    ''' <summary>
    ''' Acrescenta todas as instruções de outro sub-circuito e fecha com Fechamento (ORB ou ANB).
    ''' A primeira delas, se ainda sem mnemônico, vira LD ou LDI.
    ''' </summary>
    Public Sub NovasInstrucoes(ByVal Instrucoes As Collection, ByVal Fechamento As String)
        Dim Inicio As Boolean = True
        For Each Inst As clsInstrucao In Instrucoes
            If Inicio And Inst.Intrucao = "" Then
                If Inst.Negado Then
                    Inst.Intrucao = "LDI"
                Else
                    Inst.Intrucao = "LD"
                End If
            End If
            Inicio = False
            Me.Instrucoes.Add(Inst)
        Next

        Dim InstFecha As New clsInstrucao
        InstFecha.Intrucao = Fechamento
        InstFecha.Classe = clsInstrucao.enuClasse_do_simbolo.Contato
        Me.Instrucoes.Add(InstFecha)
    End Sub
End Class
