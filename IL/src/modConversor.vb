' Converts a ladder diagram, given as a grid of symbols and a list of connected node pairs, into
' instruction-list expressions and then into text or byte frames. Ladder_IL copies both inputs
' into the module-level Simbolos and Nos arrays, which the conversion steps read and rewrite, so
' each new conversion replaces the state of the previous one. RelacionaNos first renumbers nodes
' so that joined points share one number. LadderToIL then makes one expression per contact, output
' or block, repeatedly folds parallel and series pairs together, attaches outputs, turns leading
' contacts into loads and validates the result, and Cabecalho wraps it in ROT and END. IL_To_Texto
' and Frame_IL resolve operands against variable and routine tables, and EderecaRotinas runs on
' Frame_IL's frames to fill in routine addresses.
Option Strict Off

Public Module modConversor

    ''' <summary>
    ''' Working copy of the ladder grid, indexed (x, y), where x = 0 is the column ZeraLinhaDeForca
    ''' clears; RelacionaNos, SubstituiNo and CriaExpressoes read and renumber its No1/No2 fields.
    ''' </summary>
    Private Simbolos(,) As CLP.modEstrutura.Simbolo = New CLP.modEstrutura.Simbolo(0, 0) {}
    ''' <summary>
    ''' Node pairs plus the group label Ref that RelacionaNos assigns; Ladder_IL sizes it one
    ''' element larger than the input, and loops that stop at GetLength(0) - 2 skip that spare last
    ''' entry.
    ''' </summary>
    Private Nos() As CLP.modEstrutura.MesmoNó = New CLP.modEstrutura.MesmoNó(0) {}

    ''' <summary>
    ''' Returns a Collection whose item 1 is the expression Collection (ROT, the merged expressions,
    ''' END) and whose item 2 is the error Collection from ValidaConexoes.
    ''' </summary>
    Public Function Ladder_IL(ByVal NomeSub As String, ByRef Ladder As System.Array, ByRef Nos_ As System.Array) As Collection
        ' Same bounds as the input, so Array.Copy, which walks both arrays in row-major order,
        ' puts every symbol at the same (x, y).
        ReDim Simbolos(Ladder.GetLength(0) - 1, Ladder.GetLength(1) - 1)
        Array.Copy(Ladder, Simbolos, Ladder.Length)
        ' ReDim Nos(n) creates n + 1 elements, so after the n inputs are copied one default entry
        ' remains at the end.
        ReDim Nos(Nos_.Length)
        Array.Copy(Nos_, Nos, Nos_.Length)
        ' Rail nodes are collapsed to 0 before RelacionaNos, so every pair touching column 0
        ' shares endpoint 0 and lands in the same group.
        ZeraLinhaDeForca()

        ' Must run before LadderToIL because CriaExpressoes takes each expression's nodes from the
        ' renumbered grid.
        RelacionaNos()
        Dim IL As New Collection
        IL = LadderToIL(NomeSub)
        ' IL.Item(1) is the expression Collection, so ROT and END go around the expressions while
        ' the error Collection in item 2 is left alone.
        Cabecalho(NomeSub, IL.Item(1))
        Return IL
    End Function

    ''' <summary>
    ''' Gives every set of node pairs linked through shared endpoints one common node number, in
    ''' both Nos and Simbolos, so expressions whose ends touch compare equal by number later on. It
    ''' works in two passes, with a dump before, between and after them.
    ''' </summary>
    Private Sub RelacionaNos()
        Debug_Nós("DEBUG_1")
        Dim c As Integer
        Dim i As Integer
        Dim R As Integer
        Dim Mesmo_No As CLP.modEstrutura.MesmoNó

        For c = 0 To Nos.GetLength(0) - 2
            ' R rises once per outer step, so a label created while handling entry c in this pass
            ' is "R" & (c + 1); e.g. c = 2 makes "R3".
            R = R + 1
            Mesmo_No.No1 = Nos(c).No1
            Mesmo_No.No2 = Nos(c).No2
            Mesmo_No.Ref = Nos(c).Ref

            For i = 0 To Nos.GetLength(0) - 2
                ' i also takes the value c, so an entry that is still unlabelled when i reaches c
                ' labels itself through Caso 2 even if it touches nothing else.
                If Mesmo_No.No1 = Nos(i).No1 Or Mesmo_No.No1 = Nos(i).No2 Or Mesmo_No.No2 = Nos(i).No1 Or Mesmo_No.No2 = Nos(i).No2 Then
                    If Mesmo_No.Ref = "" And Nos(i).Ref <> "" Then
                        'Caso 1
                        Mesmo_No.Ref = Nos(i).Ref
                        ' Caso 1: c joins the group i already belongs to, in the local copy and in
                        ' Nos.
                        Nos(c).Ref = Nos(i).Ref
                    ElseIf Mesmo_No.Ref = "" And Nos(i).Ref = "" Then
                        'Caso 2
                        Mesmo_No.Ref = "R" & R
                        ' Both get the new label, so i is already tied to c before i's own turn as
                        ' c comes.
                        Nos(c).Ref = Mesmo_No.Ref
                        Nos(i).Ref = Mesmo_No.Ref
                    ElseIf Mesmo_No.Ref <> "" And Nos(i).Ref <> "" Then
                        'Caso 3
                        Dim RefAntiga As String = Nos(i).Ref
                        ' Caso 3 merges two groups: every entry carrying i's old label, not just
                        ' i, takes c's label, so groups that meet through a later shared node end
                        ' up with one label; equal labels change nothing.
                        For t = 0 To Nos.GetLength(0) - 2
                            If Nos(t).Ref = RefAntiga Then
                                Nos(t).Ref = Mesmo_No.Ref
                            End If
                        Next
                        Nos(i).Ref = Mesmo_No.Ref
                    End If
                End If
            Next
        Next

        Debug_Nós("DEBUG_2")
        ' Second pass: for each c, every entry with the same label, c included, has both ends
        ' renamed to c's No1 in the grid and in Nos. Once the first member of a group has run, the
        ' whole group shares that number and later members change nothing; e.g. pairs (12,13) and
        ' (13,22) in one group all become 12.
        For c = 0 To Nos.GetLength(0) - 2
            R = R + 1
            Mesmo_No.No1 = Nos(c).No1
            Mesmo_No.No2 = Nos(c).No2
            Mesmo_No.Ref = Nos(c).Ref

            For i = 0 To Nos.GetLength(0) - 2
                If Mesmo_No.Ref = Nos(i).Ref Then
                    If Mesmo_No.No1 <> Nos(i).No1 Then
                        ' The grid is renamed first because SubstituiNo searches for the old
                        ' number, which the next line overwrites in Nos.
                        SubstituiNo(Nos(i).No1, Mesmo_No.No1)
                        Nos(i).No1 = Mesmo_No.No1
                    End If
                    If Mesmo_No.No1 <> Nos(i).No2 Then
                        SubstituiNo(Nos(i).No2, Mesmo_No.No1)
                        Nos(i).No2 = Mesmo_No.No1
                    End If
                End If
            Next
        Next
        Debug_Nós("DEBUG_3")
    End Sub

    ''' <summary>
    ''' Reports whether some grid cell, other than those whose Classe is 4 or 5 or whose Tipo is 4,
    ''' runs exactly from No1 to No2; with no declared return type the result is an Object holding a
    ''' Boolean.
    ''' </summary>
    Private Function Busca_Simbolo_Paralelo(ByVal No1 As Integer, ByVal No2 As Integer)
        For y As Integer = 0 To Simbolos.GetLength(1) - 1
            For x As Integer = 0 To Simbolos.GetLength(0) - 1
                If Simbolos(x, y).Classe <> 4 And Simbolos(x, y).Classe <> 5 And Simbolos(x, y).Tipo <> 4 Then
                    If Simbolos(x, y).No1 = No1 And Simbolos(x, y).No2 = No2 Then
                        Return True
                    End If
                End If
            Next
        Next
        Return False
    End Function

    ''' <summary>
    ''' ValidaConexoes reads the column as the last digit of a node number, so this sets the x = 0
    ''' cells' No1 and every Nos No1 ending in 0 to 0, e.g. 30 becomes 0, merging the left rail into
    ''' node 0; the Nos loop skips the spare entry.
    ''' </summary>
    Public Sub ZeraLinhaDeForca()
        For c = 0 To Simbolos.GetLength(1) - 1
            Simbolos(0, c).No1 = 0
        Next
        For c = 0 To Nos.GetLength(0) - 2
            If Nos(c).No1 Mod 10 = 0 Then Nos(c).No1 = 0
        Next
    End Sub

    ''' <summary>
    ''' Renames node NoBusca to NovoNo across the whole grid; RelacionaNos calls it once per
    ''' endpoint it changes.
    ''' </summary>
    Public Sub SubstituiNo(ByVal NoBusca As Integer, ByVal NovoNo As Integer)
        For y As Integer = 0 To Simbolos.GetLength(1) - 1
            For x As Integer = 0 To Simbolos.GetLength(0) - 1
                If Simbolos(x, y).No1 = NoBusca Then
                    Simbolos(x, y).No1 = NovoNo
                ElseIf Simbolos(x, y).No2 = NoBusca Then
                    Simbolos(x, y).No2 = NovoNo
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Wraps the expressions of one routine: a ROT expression goes first and an END expression goes
    ''' last, each with the routine name as its operand so EnderecoRot can later resolve both to the
    ''' routine's id.
    ''' </summary>
    Private Sub Cabecalho(ByVal NomeSub As String, ByRef Contatos As Collection)
        Dim Rotina As New clsExpressao
        Dim Final As New clsExpressao
        Dim Inst As New clsInstrucao
        Dim Op As New CLP.clsOperando

        Inst.Intrucao = "ROT"
        Op.Valor = NomeSub
        Inst.Operandos.Add(Op)
        Rotina.Instrucoes.Add(Inst)

        Inst = New clsInstrucao
        Op = New CLP.clsOperando
        Op.Valor = NomeSub
        Inst.Intrucao = "END"
        Inst.Operandos.Add(Op)
        Final.Instrucoes.Add(Inst)

        ' Before:=1 puts ROT ahead of the first rung expression.
        Contatos.Add(Rotina, , 1)
        Contatos.Add(Final)
    End Sub

    ''' <summary>
    ''' Builds the expression list for the current grid and returns it together with its validation
    ''' errors; the steps run in a fixed order because each relies on the shape the previous one
    ''' leaves.
    ''' </summary>
    Private Function LadderToIL(ByVal NomeSub As String) As Collection
        Dim IL As New Collection
        CriaExpressoes(IL)
        Valida_Coluna_Zero(IL, NomeSub)

        Dim i As Integer
        Dim Pronto As Boolean

        ' Merges alternate until a full round finds nothing, since a parallel merge can create a
        ' series pair and vice versa; e.g. contacts A and B from node 0 to 11 and C from 11 to 12
        ' first become one expression A OR B over 0 to 11, which LigacaoSerie then extends with
        ' AND C to end at 12.
        Do Until Pronto
            Pronto = True
            Do While LigacaoParalela(IL)
                Pronto = False
            Loop
            Do While LigacaoSerie(IL)
                Pronto = False
            Loop
        Loop

        ' Outputs are attached only after all merging, so each chain is as long as it can get
        ' before its end node is matched against output starts.
        Do
        Loop While ConectaSaidas(IL)

        ' Contact expressions keep an empty mnemonic on their first instruction through the
        ' merges, so the loads can only be chosen now.
        Insere_Load(IL)
        Debug_Exp(IL, i)

        Dim Retorno As New Collection
        Retorno.Add(IL)
        ' ValidaConexoes sees the expressions before Cabecalho adds ROT and END, so those two are
        ' not validated.
        Retorno.Add(ValidaConexoes(IL, NomeSub))

        Return Retorno
    End Function

    ''' <summary>
    ''' Creates one expression per contact, output and block cell, scanning every x for each y, each
    ''' spanning its cell's two nodes and holding one instruction with the cell's operands.
    ''' </summary>
    Private Sub CriaExpressoes(ByRef Contatos As Collection)
        Dim Exp As New clsExpressao
        Dim Origem_Paralela As Boolean
        Dim Chave As Integer

        For y As Integer = 0 To Simbolos.GetLength(1) - 1
            For x As Integer = 0 To Simbolos.GetLength(0) - 1
                If Simbolos(x, y).Classe = CLP.modEnum.enuClasse_do_simbolo.Contato Then
                    ' The third NovaInst argument is True only for contacts of Tipo NF.
                    If Simbolos(x, y).Tipo = CLP.modEnum.enuTipo_de_simbolo.NF Then Origem_Paralela = True Else Origem_Paralela = False

                    Exp = New clsExpressao
                    Exp.No1 = Simbolos(x, y).No1
                    Exp.No2 = Simbolos(x, y).No2
                    Exp.Classe = CLP.modEnum.enuClasse_do_simbolo.Contato
                    ' Keys run 1, 2, 3 and so on in creation order and are unique within one call,
                    ' which the merge steps rely on when they compare and remove expressions by
                    ' Key.
                    Chave += 1
                    Exp.Key = Chave
                    Exp.NovaInst("", Simbolos(x, y).Operandos, Origem_Paralela, CLP.modEnum.enuClasse_do_simbolo.Contato)
                    Contatos.Add(Exp, Exp.Key)
                ElseIf Simbolos(x, y).Classe = CLP.modEnum.enuClasse_do_simbolo.Saida Then
                    Exp = New clsExpressao
                    Exp.No1 = Simbolos(x, y).No1
                    Exp.No2 = Simbolos(x, y).No2
                    Exp.Classe = CLP.modEnum.enuClasse_do_simbolo.Saida
                    Chave += 1
                    Exp.Key = Chave
                    Exp.NovaInst("OUT", Simbolos(x, y).Operandos, False, CLP.modEnum.enuClasse_do_simbolo.Saida)
                    Contatos.Add(Exp, Exp.Key)
                ElseIf Simbolos(x, y).Classe = CLP.modEnum.enuClasse_do_simbolo.Bloco And Simbolos(x, y).Tipo <> CLP.modEnum.enuTipo_de_simbolo.Parte_De_Bloco Then
                    Exp = New clsExpressao
                    Exp.No1 = Simbolos(x, y).No1
                    Exp.No2 = Simbolos(x, y).No2
                    Exp.Classe = CLP.modEnum.enuClasse_do_simbolo.Bloco
                    Chave += 1
                    Exp.Key = Chave
                    ' The block's mnemonic is its Tipo enum name; Numero_Instrucao maps any name
                    ' it does not list to 0.
                    Exp.NovaInst(Simbolos(x, y).Tipo.ToString, Simbolos(x, y).Operandos, False, CLP.modEnum.enuClasse_do_simbolo.Bloco)
                    Contatos.Add(Exp, Exp.Key)
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Fills the empty mnemonic of each expression's first instruction with LDI when that
    ''' instruction is Negado and LD otherwise; first instructions that already have a mnemonic,
    ''' such as OUT or the LD from Valida_Coluna_Zero, are left as they are.
    ''' </summary>
    Private Sub Insere_Load(ByRef Contatos As Collection)
        Dim op As New CLP.clsOperando
        Dim Inst As clsInstrucao

        For Each Exp As clsExpressao In Contatos
            Inst = Exp.Instrucoes.Item(1)
            If Inst.Intrucao = "" Then
                If Inst.Negado Then
                    Inst.Intrucao = "LDI"
                Else
                    Inst.Intrucao = "LD"
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Gives every block or output whose start node ends in 0, which includes the rail node 0, a
    ''' leading LD %S0 so the expression begins with a load, and reclassifies it as a contact chain
    ''' so the merge steps can extend it.
    ''' </summary>
    Private Function Valida_Coluna_Zero(ByRef Contatos As Collection, ByVal SubRotina As String) As Collection
        Dim Op As New CLP.clsOperando
        Dim Expressao As clsExpressao
        Dim Instrucao As clsInstrucao
        Dim Erros As New Collection

        For Each Expressao In Contatos
            If Expressao.No1 Mod 10 = 0 Then
                Instrucao = Expressao.Instrucoes.Item(1)

                If Instrucao.Classe = clsInstrucao.enuClasse_do_simbolo.Bloco Or Instrucao.Classe = clsInstrucao.enuClasse_do_simbolo.Saida Then
                    Dim Inst As New clsInstrucao
                    Inst.Classe = clsInstrucao.enuClasse_do_simbolo.Contato
                    Inst.Intrucao = "LD"
                    Inst.Negado = False

                    Dim Op1 As New CLP.clsOperando
                    Op1.Endereco = "%S0"
                    Op1.EnderecoAbsoluto = 0
                    Op1.Erro = False
                    Op1.Nome = "%S0"
                    Op1.Tipo = CLP.modEnum.enuTipos_De_Dados.Bits_do_sistema
                    Op1.Tipos_De_Dados.Add(CLP.modEnum.enuTipos_De_Dados.Bits_do_sistema)
                    Op1.Valor = "?"
                    Op1.ValorTexto = ""
                    Op1.VMax = 0
                    Op1.VMin = 0
                    Inst.Operandos.Add(Op1)
                    ' Before:=1 places the load ahead of the block or output instruction.
                    Expressao.Instrucoes.Add(Inst, , 1)
                    Expressao.Classe = CLP.modEnum.enuClasse_do_simbolo.Contato

                End If
            End If
        Next
        Return Erros
    End Function

    ''' <summary>
    ''' Tells whether node No2 is a branch point for the expression keyed Chave: it counts the other
    ''' expressions touching the node, at either end when Busca2Nos is True or only at their start
    ''' otherwise, splitting them into outputs and the rest. It stops with True once one non-output
    ''' meets any output or two non-outputs meet; e.g. a node shared with one contact and one coil
    ''' gives True, one shared only with two coils gives False.
    ''' </summary>
    Private Function MultConexao(ByVal No2 As Integer, ByVal Busca2Nos As Boolean, ByVal Chave As String, _
                                ByVal exp As Collection) As Boolean
        Dim Achou_Paralela As Boolean
        Dim ExpAtual As clsExpressao
        Dim Paralelas, Serie As Integer

        If Busca2Nos Then
            For Each ExpAtual In exp
                If (No2 = ExpAtual.No1 Or No2 = ExpAtual.No2) And Chave <> ExpAtual.Key Then
                    If ExpAtual.Classe = CLP.modEnum.enuClasse_do_simbolo.Saida Then
                        Paralelas += 1
                    Else
                        Serie += 1
                    End If

                    ' And binds tighter than Or, so this reads (Serie = 1 And Paralelas > 0) Or
                    ' Serie > 1.
                    If Serie = 1 And Paralelas > 0 Or Serie > 1 Then
                        Achou_Paralela = True
                        Exit For
                    End If
                End If
            Next
        Else
            For Each ExpAtual In exp
                If No2 = ExpAtual.No1 And Chave <> ExpAtual.Key Then
                    If ExpAtual.Classe = CLP.modEnum.enuClasse_do_simbolo.Saida Then
                        Paralelas += 1
                    Else
                        Serie += 1
                    End If

                    If Serie = 1 And Paralelas > 0 Or Serie > 1 Then
                        Achou_Paralela = True
                        Exit For
                    End If
                End If
            Next
        End If
        Return Achou_Paralela
    End Function

    ''' <summary>
    ''' Folds every pair of contact expressions with the same two end nodes into the first one and
    ''' removes the second; returns True if it folded any pair, which LadderToIL uses to call it
    ''' again.
    ''' </summary>
    Public Function LigacaoParalela(ByRef Exp As Collection) As Boolean
        Dim Achou_Paralela As Boolean
        Dim Exp_Compara1, Exp_Compara2 As clsExpressao
        Dim Inst As clsInstrucao
        Dim inst_cont As Integer

        For Each Exp_Compara1 In Exp
            If Exp_Compara1.Classe = CLP.modEnum.enuClasse_do_simbolo.Contato Then
                For Each Exp_Compara2 In Exp
                    If Exp_Compara2.Classe = CLP.modEnum.enuClasse_do_simbolo.Contato Then
                        If Exp_Compara1.No1 = Exp_Compara2.No1 And Exp_Compara1.No2 = Exp_Compara2.No2 _
                        And Exp_Compara1.Key <> Exp_Compara2.Key Then

                            ' A one-instruction partner becomes a plain OR or ORI on its operands;
                            ' a longer one is added as a block through NovasInstrucoes with ORB.
                            If Exp_Compara2.Instrucoes.Count = 1 Then
                                Inst = Exp_Compara2.Instrucoes.Item(1)
                                If Inst.Negado Then
                                    Exp_Compara1.NovaInst("ORI", Inst.Operandos, True, CLP.modEnum.enuClasse_do_simbolo.Contato)
                                Else
                                    Exp_Compara1.NovaInst("OR", Inst.Operandos, False, CLP.modEnum.enuClasse_do_simbolo.Contato)
                                End If
                                For inst_cont = 2 To (Exp_Compara2.Instrucoes.Count)
                                    Inst = Exp_Compara2.Instrucoes.Item(inst_cont)
                                    Exp_Compara1.NovaInst(Inst.Intrucao, Inst.Operandos, True, CLP.modEnum.enuClasse_do_simbolo.Contato)
                                Next
                            Else
                                Exp_Compara1.NovasInstrucoes(Exp_Compara2.Instrucoes, "ORB")
                            End If
                            ' Removed by Key so the partner is not folded a second time.
                            Exp.Remove(Exp_Compara2.Key)
                            Achou_Paralela = True
                        End If
                    End If
                Next
            End If
        Next

        Return Achou_Paralela
    End Function

    ''' <summary>
    ''' Appends to a contact expression whatever continues from its end node, as long as that node
    ''' is not a branch point, and moves the expression's end to the appended part's end; returns
    ''' True if it appended anything.
    ''' </summary>
    Public Function LigacaoSerie(ByRef Exp As Collection) As Boolean
        Dim Achou_Serie As Boolean
        Dim Exp_Comp1, Exp_Comp2 As clsExpressao
        Dim Inst As clsInstrucao
        Dim inst_cont As Integer

        For Each Exp_Comp1 In Exp
            If Exp_Comp1.Classe = CLP.modEnum.enuClasse_do_simbolo.Contato Then
                For Each Exp_Comp2 In Exp
                    Dim Pronto As Boolean = False
                    If Exp_Comp1.No2 = Exp_Comp2.No1 And Exp_Comp1.Key <> Exp_Comp2.Key Then
                        If Exp_Comp2.Classe = CLP.modEnum.enuClasse_do_simbolo.Bloco Then
                            ' A block is appended only when MultConexao finds no branch at the
                            ' joint; unlike the contact case, a branch here does not end the inner
                            ' scan.
                            If Not MultConexao(Exp_Comp1.No2, True, Exp_Comp1.Key, Exp) Then
                                Exp_Comp1.Instrucoes.Add(Exp_Comp2.Instrucoes.Item(1))
                                Exp_Comp1.No2 = Exp_Comp2.No2
                                Exp.Remove(Exp_Comp2.Key)
                                Achou_Serie = True
                            End If
                        ElseIf Exp_Comp2.Classe = CLP.modEnum.enuClasse_do_simbolo.Contato Then
                            If Not MultConexao(Exp_Comp1.No2, True, Exp_Comp1.Key, Exp) Then
                                ' A partner with one contact or output instruction is joined with
                                ' AND or ANI followed by its remaining instructions, such as a
                                ' block it already absorbed; a partner with more is joined as a
                                ' block with ANB.
                                If Numero_De_Instrucoes_Tipo_Contato(Exp_Comp2) = 1 Then
                                    Inst = Exp_Comp2.Instrucoes.Item(1)
                                    If Inst.Negado Then
                                        Exp_Comp1.NovaInst("ANI", Inst.Operandos, True, CLP.modEnum.enuClasse_do_simbolo.Contato)
                                    Else
                                        Exp_Comp1.NovaInst("AND", Inst.Operandos, False, CLP.modEnum.enuClasse_do_simbolo.Contato)
                                    End If
                                    For inst_cont = 2 To (Exp_Comp2.Instrucoes.Count)
                                        Inst = Exp_Comp2.Instrucoes.Item(inst_cont)
                                        Exp_Comp1.NovaInst(Inst.Intrucao, Inst.Operandos, True, CLP.modEnum.enuClasse_do_simbolo.Contato)
                                    Next
                                Else
                                    Exp_Comp1.NovasInstrucoes(Exp_Comp2.Instrucoes, "ANB")
                                End If
                                Exp_Comp1.No2 = Exp_Comp2.No2
                                Exp.Remove(Exp_Comp2.Key)
                                Achou_Serie = True
                            Else
                                ' The joint branches, so this contact stops looking for partners.
                                Pronto = True
                            End If
                        End If
                    End If
                    If Pronto Then Exit For
                Next
            End If
        Next
        Return Achou_Serie
    End Function

    ''' <summary>
    ''' Counts instructions of class Contato or Saida; Bloco instructions are not counted, so a
    ''' contact followed by a block still counts as 1.
    ''' </summary>
    Private Function Numero_De_Instrucoes_Tipo_Contato(ByRef Exp As clsExpressao) As Integer
        Dim Instr As clsInstrucao
        Dim Inst_tipo_contato_cont As Integer
        For Each Instr In Exp.Instrucoes
            If Instr.Classe = clsInstrucao.enuClasse_do_simbolo.Contato Or _
                            Instr.Classe = clsInstrucao.enuClasse_do_simbolo.Saida Then
                Inst_tipo_contato_cont += 1
            End If
        Next
        Return Inst_tipo_contato_cont
    End Function

    ''' <summary>
    ''' Moves the first instruction of every output expression starting at node No into Expressao
    ''' and removes those expressions, so several outputs on one node are all appended in collection
    ''' order; returns True if it moved any and leaves Expressao's end node as it was.
    ''' </summary>
    Public Function ConectaSaida(ByRef Contatos As Collection, ByRef Expressao As clsExpressao, ByVal No As Integer) As Boolean
        Dim Exp As clsExpressao
        Dim inst As clsInstrucao
        Dim Pronto As Boolean
        For Each Exp In Contatos
            If Exp.Classe = CLP.modEnum.enuClasse_do_simbolo.Saida Then
                If No = Exp.No1 Then
                    inst = Exp.Instrucoes.Item(1)
                    Expressao.Instrucoes.Add(inst)
                    Contatos.Remove(Exp.Key)
                    Pronto = True
                End If
            End If
        Next
        Return Pronto
    End Function

    ''' <summary>
    ''' Like ConectaSaida but for blocks, and it also moves Expressao's end to the block's end node,
    ''' so the last block moved in one scan sets the final end.
    ''' </summary>
    Public Function ConectaBloco(ByRef Contatos As Collection, ByRef Expressao As clsExpressao, ByVal No As Integer) As Boolean
        Dim Exp As clsExpressao
        Dim inst As clsInstrucao
        Dim Pronto As Boolean
        For Each Exp In Contatos
            If Exp.Classe = CLP.modEnum.enuClasse_do_simbolo.Bloco Then
                If No = Exp.No1 Then
                    inst = Exp.Instrucoes.Item(1)
                    Expressao.Instrucoes.Add(inst)
                    Expressao.No2 = Exp.No2
                    Contatos.Remove(Exp.Key)
                    Pronto = True
                End If
            End If
        Next
        Return Pronto
    End Function

    ''' <summary>
    ''' For every expression whose end node is not a branch point, attaches the outputs that start
    ''' there.
    ''' </summary>
    Public Function ConectaSaidas(ByRef Contatos As Collection) As Boolean
        Dim Exp As clsExpressao
        Dim Achou As Boolean

        For Each Exp In Contatos
            If Not MultConexao(Exp.No2, True, Exp.Key, Contatos) Then
                ConectaSaida(Contatos, Exp, Exp.No2)
            End If
        Next
        Return Achou
    End Function

    ''' <summary>
    ''' Checks each expression in turn: it must start at the rail node 0, its end must not be a
    ''' branch point, and its last instruction must be a block or output. After the first two checks
    ''' it returns as soon as any error is held, so the result has at most two errors: a third-check
    ''' error followed by the next expression's rail error.
    ''' </summary>
    Public Function ValidaConexoes(ByRef Contatos As Collection, ByVal SubRotina As String) As Collection
        Dim Erro As New Collection
        Dim Exp As clsExpressao
        Dim Inst As clsInstrucao

        For Each Exp In Contatos
            If Exp.No1 <> 0 Then
                Dim erros As New CLP.clsErro
                erros.Erro = "O circuito deve estar conectado a linha vertical esquerda."
                erros.SunRotina = SubRotina
                erros.OpNome = ""
                ' The location comes from the end node: No2 = 34 gives Linha 3 and Coluna 4.
                erros.Coluna = Exp.No2 Mod 10
                erros.Linha = Exp.No2 \ 10
                Erro.Add(erros)
            End If

            If Erro.Count > 0 Then Return Erro

            If MultConexao(Exp.No2, True, Exp.Key, Contatos) Then
                Dim erros As New CLP.clsErro
                erros.Erro = "O circuito possui saídas em pontos diferentes."
                erros.SunRotina = SubRotina
                erros.OpNome = ""
                erros.Coluna = Exp.No2 Mod 10
                erros.Linha = Exp.No2 \ 10
                Erro.Add(erros)

            End If

            If Erro.Count > 0 Then Return Erro

            ' Item(Count) is the last instruction, so a chain ending in a contact gets the third
            ' error.
            Inst = Exp.Instrucoes.Item(Exp.Instrucoes.Count)

            If Inst.Classe <> clsInstrucao.enuClasse_do_simbolo.Bloco And _
            Inst.Classe <> clsInstrucao.enuClasse_do_simbolo.Saida Then
                Dim erros As New CLP.clsErro
                erros.Erro = "O circuito não possui uma saída."
                erros.SunRotina = SubRotina
                erros.OpNome = ""
                erros.Coluna = Exp.No2 Mod 10
                erros.Linha = Exp.No2 \ 10
                Erro.Add(erros)
            End If
        Next
        Return Erro
    End Function

    ''' <summary>
    ''' Expands the branches that start at Expressao's end node into stack instructions: the first
    ''' branch is opened with LPS, each later one with LRD, and each branch's instructions follow
    ''' with its first one rewritten. Outputs at a branch's end are appended after it, and the
    ''' branch expression is removed from Contatos.
    ''' </summary>
    Public Function ConectaCircuito(ByRef Expressao As clsExpressao, ByRef Contatos As Collection) As Boolean
        Dim Inicio As Boolean = True
        Dim Exp As clsExpressao
        Dim Achou_Problema As Boolean
        Dim NumeroExp As Integer = 0
        Dim inst As clsInstrucao
        Dim inst_ant As clsInstrucao
        Dim Ligacao_dois_contatos_em_serie As Integer
        Dim Num As Integer

        For Each Exp In Contatos
            If Expressao.No2 = Exp.No1 Then
                Dim verifica_ANB As Boolean = False
                ' When this branch's own end starts more than one expression (only starts are
                ' counted here), a single leading contact becomes AND or ANI and the branches
                ' beyond it are expanded into Exp first by a recursive call.
                If MultConexao(Exp.No2, False, Exp.Key, Contatos) Then
                    If Numero_De_Instrucoes_Tipo_Contato(Exp) = 1 Then
                        Dim inst_ant2 As New clsInstrucao
                        inst_ant2 = Exp.Instrucoes.Item(1)
                        If inst_ant2.Classe = clsInstrucao.enuClasse_do_simbolo.Contato Then
                            If inst_ant2.Negado Then
                                inst_ant2.Intrucao = "ANI"
                                inst_ant2.Classe = clsInstrucao.enuClasse_do_simbolo.Contato
                            Else
                                inst_ant2.Intrucao = "AND"
                                inst_ant2.Classe = clsInstrucao.enuClasse_do_simbolo.Contato
                            End If
                            For x = 2 To Exp.Instrucoes.Count
                                inst = Exp.Instrucoes.Item(x)
                                Exp.NovaInst(inst.Intrucao, inst.Operandos, True, CLP.modEnum.enuClasse_do_simbolo.Contato)
                            Next
                        End If

                    End If
                    ConectaCircuito(Exp, Contatos)
                    verifica_ANB = True
                End If
                ' NumeroExp counts the branches handled so far: 0 gives LPS, any later one LRD,
                ' and the position of the last LRD is kept for the LPP rewrite below.
                If (NumeroExp) = 0 Then
                    Dim Inst1 As New clsInstrucao
                    Inst1.Intrucao = "LPS"
                    Inst1.Classe = clsInstrucao.enuClasse_do_simbolo.Contato
                    Expressao.Instrucoes.Add(Inst1)
                Else
                    Dim Inst1 As New clsInstrucao
                    Inst1.Intrucao = "LRD"
                    Inst1.Classe = clsInstrucao.enuClasse_do_simbolo.Contato
                    Expressao.Instrucoes.Add(Inst1)
                    Ligacao_dois_contatos_em_serie = Expressao.Instrucoes.Count
                End If

                Inicio = True
                For Each inst In Exp.Instrucoes
                    If Inicio Then
                        ' Only the first instruction of a branch is rewritten; e.g. a branch that
                        ' is one NF contact becomes ANI, while a branch of two contacts starts
                        ' with LD or LDI and gets an ANB after it.
                        If Numero_De_Instrucoes_Tipo_Contato(Exp) = 1 Then
                            If Exp.Classe = CLP.modEnum.enuClasse_do_simbolo.Contato And inst.Negado = True Then
                                inst.Intrucao = "ANI"
                                inst.Classe = clsInstrucao.enuClasse_do_simbolo.Contato
                            ElseIf Exp.Classe = CLP.modEnum.enuClasse_do_simbolo.Contato Then
                                inst.Intrucao = "AND"
                                inst.Classe = clsInstrucao.enuClasse_do_simbolo.Contato
                            End If
                        Else
                            If inst.Negado Then
                                inst.Intrucao = "LDI"
                                inst.Classe = clsInstrucao.enuClasse_do_simbolo.Contato
                            Else
                                inst.Intrucao = "LD"
                                inst.Classe = clsInstrucao.enuClasse_do_simbolo.Contato
                            End If
                        End If
                    End If

                    Inicio = False
                    Expressao.Instrucoes.Add(inst)
                Next

                Num = Exp.No2
                ' ANB joins a multi-contact branch to the stacked condition; it is left out when
                ' the recursion above already expanded this branch.
                If Numero_De_Instrucoes_Tipo_Contato(Exp) > 1 And Not verifica_ANB Then
                    Dim InstANB As New clsInstrucao
                    InstANB.Intrucao = "ANB"
                    InstANB.Classe = clsInstrucao.enuClasse_do_simbolo.Contato
                    InstANB.Operandos.Clear()
                    Expressao.Instrucoes.Add(InstANB)
                End If
                ConectaSaida(Contatos, Expressao, Exp.No2)
                NumeroExp += 1
                Contatos.Remove(Exp.Key)
                Achou_Problema = True
            End If

        Next
        ' The last LRD recorded is renamed LPP, closing the sequence that LPS opened.
        If Achou_Problema Then
            Dim InstLPP As New clsInstrucao
            inst_ant = Expressao.Instrucoes.Item(Ligacao_dois_contatos_em_serie)
            inst_ant.Intrucao = "LPP"
            inst_ant.Classe = clsInstrucao.enuClasse_do_simbolo.Contato
        End If

        ' When a branch was handled, Expressao now ends where the last handled branch ends.
        Expressao.No2 = Num
        Return Achou_Problema
    End Function

    ''' <summary>
    ''' Overwrites &lt;NomeArq&gt;.txt in the temporary folder with the grid's node pairs and the node table, spare
    ''' element included.
    ''' </summary>
    Public Sub Debug_Nós(ByVal NomeArq As String)
        Dim LogFile As String = System.IO.Path.Combine(System.IO.Path.GetTempPath(), NomeArq & ".txt")
        Dim Log As String

        Log += vbCrLf & "SIMBOLOS:" & vbCrLf
        For y As Integer = 0 To Simbolos.GetLength(1) - 1
            For x As Integer = 0 To Simbolos.GetLength(0) - 1
                If Simbolos(x, y).Tipo <> CLP.modEnum.enuTipo_de_simbolo.NOP And _
                    Simbolos(x, y).Tipo <> 7 And _
                    Simbolos(x, y).Tipo <> 4 Then
                    Log += vbCrLf & "       " & "Nó1:" & Simbolos(x, y).No1.ToString & "       " & "Nó2:" & Simbolos(x, y).No2.ToString
                End If
            Next
        Next

        Log += vbCrLf & "NÓS:" & vbCrLf
        For i As Integer = 0 To Nos.GetLength(0) - 1
            Log += vbCrLf & "       " & "Nó1:" & Nos(i).No1.ToString & "       " & "Nó2:" & Nos(i).No2.ToString & "       " & "Ref:" & Nos(i).Ref
        Next

        System.IO.File.WriteAllText(LogFile, Log)
    End Sub

    Public Sub Debug_Exp(ByRef Exp As Collection, ByVal numero As Integer)
        ' i is still 0 when LadderToIL calls this, so each conversion overwrites
        ' DegubExpresssoes0.txt in the temporary folder.
        Dim LogFile As String = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "DegubExpresssoes" & numero & ".txt")
        Dim Log As String
        Dim Op As New CLP.clsOperando
        Dim Expressao As clsExpressao
        Dim Inst As clsInstrucao

        Log += vbCrLf & "Expressões:" & vbCrLf
        For Each Expressao In Exp
            Log += vbCrLf & "Exp " & Expressao.Key & "  Nós:" & Expressao.No1 & "/" & Expressao.No2 & ":" & vbCrLf
            For Each Inst In Expressao.Instrucoes
                Log += Inst.Intrucao
                For Each Op In Inst.Operandos
                    Log += " " & Op.Valor
                Next
                Log += vbCrLf
            Next
        Next

        System.IO.File.WriteAllText(LogFile, Log)
    End Sub

    ''' <summary>
    ''' Renders the expressions as text, a blank line before each expression and one line per
    ''' instruction with its operands; EnderecoRot and EnderecoVar write what they resolve into the
    ''' operand objects themselves.
    ''' </summary>
    Public Function IL_To_Texto(ByRef IL As Collection, ByRef Variaveis As System.Array, Subrotinas As System.Array) As String
        Dim IL_String As String
        Dim Expressao As clsExpressao
        Dim Op As New CLP.clsOperando
        Dim Inst As clsInstrucao

        For Each Expressao In IL
            IL_String += vbCrLf
            For Each Inst In Expressao.Instrucoes
                IL_String += Inst.Intrucao
                ' Routine operands print the address from the routine table, or their stored
                ' Endereco if the name is not found.
                If Inst.Intrucao = "ROT" Or Inst.Intrucao = "CAL" Or Inst.Intrucao = "END" Then
                    For Each Op In Inst.Operandos
                        EnderecoRot(Subrotinas, Op)
                        IL_String += " " & Op.Endereco
                    Next
                Else
                    For Each Op In Inst.Operandos
                        EnderecoVar(Variaveis, Op)
                        ' Literals print their value, Texto variables their text from table column
                        ' 3, and everything else its address.
                        If Op.Tipo = CLP.modEnum.enuTipos_De_Dados.Constante Then
                            IL_String += " " & Op.Valor.ToString()
                        ElseIf Op.Tipo = CLP.modEnum.enuTipos_De_Dados.Texto Then
                            IL_String += " " & Op.ValorTexto
                        Else
                            IL_String += " " & Op.Endereco.ToString()
                        End If
                    Next
                End If
                IL_String += vbCrLf
            Next
        Next
        Return IL_String
    End Function

    ''' <summary>
    ''' Turns the expressions of one routine into byte frames, one Collection per expression, in
    ''' the order of IL (ROT, rungs, END). Each instruction gives its opcode (Numero_Instrucao) and
    ''' then its operands. ROT, CAL and END take six values: the negated opcode as a marker, the
    ''' routine id and four address slots that EderecaRotinas fills. Any other operand gives its type
    ''' (enuTipos_De_Dados) and four big-endian bytes, the absolute address of a variable or the
    ''' value of a literal; a Texto variable then adds the length of its text and the text
    ''' (Latin-1, at most 255 characters). Unknown names and "?" keep what the operand holds, so an
    ''' invalid program still gives values from 0 to 255.
    ''' </summary>
    Public Function Frame_IL(ByRef IL As Collection, ByRef Variaveis As System.Array, Subrotinas As System.Array) As Collection
        Dim Frames As New Collection
        Dim Expressao As clsExpressao
        Dim Op As CLP.clsOperando
        Dim Inst As clsInstrucao

        For Each Expressao In IL
            Dim Frame As New Collection
            For Each Inst In Expressao.Instrucoes
                If Inst.Intrucao = "ROT" Or Inst.Intrucao = "CAL" Or Inst.Intrucao = "END" Then
                    Dim Id As Byte = 0
                    ' Id stays 0 when there is no operand or its address is not a number from 0 to
                    ' 255, e.g. an unresolved routine name.
                    If Inst.Operandos.Count > 0 Then
                        Op = Inst.Operandos.Item(1)
                        EnderecoRot(Subrotinas, Op)
                        If IsNumeric(Op.Endereco) AndAlso CDbl(Op.Endereco) >= 0 AndAlso CDbl(Op.Endereco) <= 255 Then Id = CByte(Op.Endereco)
                    End If
                    ' The opcode is stored negated (ROT 129 as -129, CAL -130, END -131) so
                    ' EderecaRotinas and SubstituiEndereco can find these entries and restore the
                    ' positive value.
                    Frame.Add(-CInt(Numero_Instrucao(Inst.Intrucao)))
                    Frame.Add(Id)
                    ' Four zero bytes reserve the address slots that EderecaRotinas and
                    ' SubstituiEndereco overwrite.
                    AdicionaBytes(Frame, 0)
                Else
                    Frame.Add(Numero_Instrucao(Inst.Intrucao))
                    For Each Op In Inst.Operandos
                        EnderecoVar(Variaveis, Op)
                        Dim Valor As Integer = Op.EnderecoAbsoluto
                        If Op.Tipo = CLP.modEnum.enuTipos_De_Dados.Constante AndAlso IsNumeric(Op.Valor) Then
                            ' Literals are truncated toward zero and clamped to the Integer range;
                            ' e.g. "3.7" gives 3 and "-2.5" gives -2.
                            Valor = CInt(Math.Max(Integer.MinValue, Math.Min(Integer.MaxValue, Fix(CDbl(Op.Valor)))))
                        End If
                        ' Only the low byte of the type value is written.
                        Frame.Add(CByte(Op.Tipo And &HFF))
                        AdicionaBytes(Frame, Valor)
                        If Op.Tipo = CLP.modEnum.enuTipos_De_Dados.Texto Then
                            Dim Texto As String = Op.ValorTexto & ""
                            ' Cut to 255 characters so the length fits the single length byte.
                            If Texto.Length > 255 Then Texto = Texto.Substring(0, 255)
                            Frame.Add(CByte(Texto.Length))
                            For Each B As Byte In System.Text.Encoding.GetEncoding(28591).GetBytes(Texto)
                                Frame.Add(B)
                            Next
                        End If
                    Next
                End If
            Next
            Frames.Add(Frame)
        Next
        Return Frames
    End Function

    ''' <summary>
    ''' Appends Valor as four big-endian bytes, two's complement for negative values.
    ''' </summary>
    Private Sub AdicionaBytes(ByRef Frame As Collection, ByVal Valor As Integer)
        ' The arithmetic right shift keeps the sign and And &HFF keeps one byte each time; e.g.
        ' 300 gives 0, 0, 1, 44 and -2 gives 255, 255, 255, 254.
        Frame.Add(CByte((Valor >> 24) And &HFF))
        Frame.Add(CByte((Valor >> 16) And &HFF))
        Frame.Add(CByte((Valor >> 8) And &HFF))
        Frame.Add(CByte(Valor And &HFF))
    End Sub

    ''' <summary>
    ''' Resolves routine addresses across all frames: C_Rot is the zero-based position of each value
    ''' in the frames laid end to end, so a ROT marker gets its own position as its address. Each
    ''' ROT marker turns back into 129, its four slots take that position, and SubstituiEndereco
    ''' gives the same position to every CAL and END marker with the same routine id.
    ''' </summary>
    Public Sub EderecaRotinas(ByRef Frames As Collection)
        Dim Fr As Collection
        Dim Valor As Object
        Dim C_Rot As Integer
        Dim C As Integer
        For Each Fr In Frames
            C = 1
            For Each Valor In Fr
                ' Valor is an Object holding an Integer marker or a Byte; with Option Strict Off
                ' the comparison is numeric.
                If Valor = -129 Then
                    SubstituiEndereco(Frames, Fr(C + 1), C_Rot)
                    Dim Op As Object = Fr(C)
                    ' Remove at C followed by Add with Before:=C puts the new value back at the
                    ' same 1-based position; the same pattern rewrites slots C + 2 to C + 5 and
                    ' leaves the id at C + 1.
                    Fr.Remove(C)
                    Op = CByte(Valor * (-1))
                    Fr.Add(Op, , C)
                    Fr.Remove(C + 2)
                    ' For C_Rot = 300 the four address bytes are 0, 0, 1 and 44.
                    Op = CByte((C_Rot \ 16777216&))
                    Fr.Add(Op, , C + 2)
                    Fr.Remove(C + 3)
                    Op = CByte((C_Rot \ 65536&))
                    Fr.Add(Op, , C + 3)
                    Fr.Remove(C + 4)
                    Op = CByte((C_Rot \ 256&))
                    Fr.Add(Op, , C + 4)
                    Fr.Remove(C + 5)
                    Op = CByte((C_Rot And &HFF))
                    Fr.Add(Op, , C + 5)
                End If
                ' C_Rot is not reset per frame, so it keeps counting across frame boundaries.
                C_Rot += 1
                C += 1
            Next
        Next
    End Sub

    ''' <summary>
    ''' Patches every CAL or END marker in all frames whose following id byte equals End1: the
    ''' opcode becomes positive again and the four slots after the id get EndAbs, split the same way
    ''' as in EderecaRotinas.
    ''' </summary>
    Private Sub SubstituiEndereco(ByRef Frames As Collection, ByVal End1 As Byte, ByVal EndAbs As Integer)
        Dim Fr As Collection
        Dim Valor As Object
        Dim C As Integer
        For Each Fr In Frames
            C = 1
            For Each Valor In Fr
                If Valor = -130 Or Valor = -131 Then
                    ' Fr(C + 1) is the id that Frame_IL wrote right after the marker.
                    If Fr(C + 1) = End1 Then
                        Dim Op As Object = Fr(C)
                        Fr.Remove(C)
                        Op = CByte(Valor * (-1))
                        Fr.Add(Op, , C)
                        Fr.Remove(C + 2)
                        Op = CByte((EndAbs \ 16777216&))
                        Fr.Add(Op, , C + 2)
                        Fr.Remove(C + 3)
                        Op = CByte((EndAbs \ 65536&))
                        Fr.Add(Op, , C + 3)
                        Fr.Remove(C + 4)
                        Op = CByte((EndAbs \ 256&))
                        Fr.Add(Op, , C + 4)
                        Fr.Remove(C + 5)
                        Op = CByte((EndAbs And &HFF))
                        Fr.Add(Op, , C + 5)
                    End If
                End If
                C += 1
            Next
        Next
    End Sub

    ''' <summary>
    ''' Variaveis(f, i) holds field f of entry i: name (0), address (1), type (2), text (3) and
    ''' absolute address (4). The first entry whose name matches wins, and a name not found leaves
    ''' the operand unchanged.
    ''' </summary>
    Private Sub EnderecoVar(ByRef Variaveis As System.Array, ByRef Op As CLP.clsOperando)
        ' A numeric operand is a literal, typed Constante with address 0. "?" marks an unset operand
        ' and is left untouched.
        If IsNumeric(Op.Valor) Then
            Op.Tipo = CLP.modEnum.enuTipos_De_Dados.Constante
            Op.Endereco = 0
            Op.EnderecoAbsoluto = 0
            Exit Sub
        ElseIf Op.Valor = "?" Then
            Exit Sub
        End If
        For i As Integer = 0 To UBound(Variaveis, 2)
            If Variaveis(0, i) = Op.Valor Then
                ' A Texto variable keeps its previous Endereco and takes its text instead; its
                ' type and absolute address are still copied below.
                If Variaveis(2, i) = CLP.modEnum.enuTipos_De_Dados.Texto Then
                    Op.ValorTexto = Variaveis(3, i)
                Else
                    Op.Endereco = Variaveis(1, i)
                End If
                Op.Tipo = Variaveis(2, i)
                Op.EnderecoAbsoluto = Variaveis(4, i)
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>
    ''' Maps each mnemonic to its opcode, 129 to 165 in the listed order; any other mnemonic,
    ''' including an empty one, gives 0.
    ''' </summary>
    Private Function Numero_Instrucao(ByVal Inst As String) As Byte
        Select Case Inst
            Case "ROT"
                Return 129
            Case "CAL"
                Return 130
            Case "END"
                Return 131
            Case "LD"
                Return 132
            Case "LDI"
                Return 133
            Case "AND"
                Return 134
            Case "ANI"
                Return 135
            Case "OR"
                Return 136
            Case "ORI"
                Return 137
            Case "LPS"
                Return 138
            Case "LRD"
                Return 139
            Case "MPP"
                Return 140
            Case "ANB"
                Return 141
            Case "ORB"
                Return 142
            Case "OUT"
                Return 143
            Case "TON"
                Return 144
            Case "TOF"
                Return 145
            Case "CTU"
                Return 146
            Case "CTD"
                Return 147
            Case "ADD"
                Return 148
            Case "DIV"
                Return 149
            Case "MUL"
                Return 150
            Case "SUBB"
                Return 151
            Case "MOVE"
                Return 152
            Case "RS"
                Return 153
            Case "EQ"
                Return 154
            Case "GT"
                Return 155
            Case "LT"
                Return 156
            Case "REDE"
                Return 157
            Case "CEA"
                Return 158
            Case "PID"
                Return 159
            Case "RSD"
                Return 160
            Case "WSD"
                Return 161
            Case "IHM"
                Return 162
            Case "BIT"
                Return 163
            Case "MOVX"
                Return 164
            Case "PULSO"
                Return 165
            Case Else
                Return 0
        End Select
    End Function

    ''' <summary>
    ''' Looks up the routine name in Rotinas(0, i) and copies Rotinas(1, i) into Endereco; "?" and
    ''' names not found leave the operand unchanged.
    ''' </summary>
    Private Sub EnderecoRot(ByRef Rotinas As System.Array, ByRef Op As CLP.clsOperando)
        If Op.Valor = "?" Then
            Exit Sub
        End If
        For i As Integer = 0 To UBound(Rotinas, 2)
            If Rotinas(0, i) = Op.Valor Then
                Op.Endereco = Rotinas(1, i)
                Exit Sub
            End If
        Next
    End Sub

End Module
