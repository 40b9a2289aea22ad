''' <summary>
''' Checks the operands and wiring of a ladder diagram, turning each problem into a Portuguese
''' message or a clsErro record. ValidaOperando checks a single operand, and ValidaTodasAsVariaveis
''' applies the same rules to every operand in a Ladder grid. Both look up names in
''' CLP.modVariaveis.Variaveis and CLP.modVariaveis.Rotinas, and both write the matched variable's
''' address back into the operand. ValidaTodasAsConexoes first clears out-of-range vertical wires in
''' Grid.Grupos, then uses BuscaNo and BuscaLigVert to report cell nodes and wire ends that nothing
''' else touches. An empty string or an empty Collection means no error was found.
''' </summary>
Public Module modValidacao

    ''' <summary>
    ''' Returns "" when the operand is valid, or an error message followed by the list of allowed
    ''' types. Op is ByRef and is changed on success: for a variable it receives the variable's
    ''' Endereco and Tipo, and for an in-range number its Tipo becomes Constante. The rules here
    ''' match the per-operand loop in ValidaTodasAsVariaveis, so a change in one usually needs the
    ''' same change in the other.
    ''' </summary>
    Public Function ValidaOperando(ByRef Op As CLP.clsOperando) As String

        Dim var As CLP.clsVariavel
        Dim Tipo As CLP.modEnum.enuTipos_De_Dados
        Dim ret As String

        Dim IsConst As Boolean = False
        Dim TipoFound As Boolean = False
        Dim ValorInvalido As Boolean = False
        Dim VarFound As Boolean = False
        Dim Rot As Boolean = False

        ' Routine operands hold a routine name, not a variable or a number, so they are checked
        ' only against the Rotinas list.
        If Op.Tipo = CLP.modEnum.enuTipos_De_Dados.Rotina Then
            ValidaOperando = ValidaRotina(Op)
            Exit Function
        End If
        'Determina o tipo do operando
        If Op.Valor = "?" Or Op.Valor = "" Then
            ' An empty or "?" value is a field the user has not filled in. It always ends in the
            ' "Digite o nome da variável" message, even when Constante is an allowed type.
            IsConst = True
        ElseIf IsNumeric(Op.Valor) Then
            ' Rot marks a numeric literal. A literal is accepted only when Constante is among the
            ' operand's allowed types; otherwise TipoFound stays False and the "constant not
            ' allowed" message is chosen below.
            Rot = True
            For Each Tipo In Op.Tipos_De_Dados
                If Tipo = CLP.modEnum.enuTipos_De_Dados.Constante Then
                    TipoFound = True
                End If
            Next

            If TipoFound Then
                ' The range check is inclusive: with VMin 0 and VMax 255, "255" passes and "256"
                ' fails. Any fraction that IsNumeric accepts is rounded, with halves going to the
                ' even number ("2.5" becomes 2). A value outside the Integer range is reported
                ' as invalid.
                If (Math.Round(CDbl(Op.Valor)) >= CInt(Op.VMin)) And (Math.Round(CDbl(Op.Valor)) <= CInt(Op.VMax)) Then
                    ValorInvalido = False
                Else
                    ValorInvalido = True
                End If
            End If
        Else
            ' Every variable is compared and the loop does not stop at the first hit. If two
            ' variables share a name, the last one whose type is allowed supplies Endereco and
            ' Tipo. Op.Tipo is rewritten to the variable's concrete type, so a later call sees
            ' that type rather than the original one.
            For Each var In CLP.modVariaveis.Variaveis
                If var.Nome = Op.Valor Then
                    VarFound = True
                    For Each Tipo In Op.Tipos_De_Dados
                        If Tipo = var.Tipo Then
                            Op.Endereco = var.Endereco
                            Op.Tipo = var.Tipo
                            TipoFound = True
                        End If
                    Next
                End If
            Next

        End If

        ' A constant that is in range is stamped as Constante so later code can tell it from a
        ' variable.
        If Rot And TipoFound And Not ValorInvalido Then
            'Se for uma Const_Int e se estiver entre os limites do operando
            Op.Tipo = CLP.modEnum.enuTipos_De_Dados.Constante
        End If

        ' ret is assigned only here. Each branch below that reads it requires one of these three
        ' conditions, because an unknown variable also leaves TipoFound False. Example: allowed
        ' types Constante and Const_Str, with VMin 0 and VMax 100, give the lines "Constante (0 a
        ' 100)" and "Const Str".
        If Not TipoFound Or ValorInvalido Or IsConst Then
            'Tipo de variavel não conpativel
            ret = ControlChars.NewLine & ControlChars.NewLine _
                  & "Valores permitidos para o campo: " _
                  & ControlChars.NewLine & ControlChars.NewLine

            For Each Tipo In Op.Tipos_De_Dados
                If Tipo = CLP.modEnum.enuTipos_De_Dados.Constante Then
                    ret = ret & Tipo.ToString & " (" & Op.VMin & " a " & Op.VMax & ")" & ControlChars.NewLine
                Else
                    ret = ret & Tipo.ToString & ControlChars.NewLine
                End If
                ' This turns enum names into readable text, for example Const_Str becomes "Const
                ' Str".
                ret = ret.Replace("_", " ")
            Next

        End If

        ' The empty-field case is tested first, so it wins over every other message. After that,
        ' numeric literals and names get separate message sets. Callers treat "" as success.
        If IsConst Then
            ValidaOperando = "Digite o nome da variável." & ret
        ElseIf Rot Then
            If Not TipoFound Then
                ValidaOperando = "Não é permitido valor constante para o campo. " & ret & ""
            ElseIf ValorInvalido Then
                ValidaOperando = "Valor inválido." & ret
            Else
                ValidaOperando = "" 'Sem erro
            End If
        Else
            If Not VarFound Then
                'Variavel não encontrada
                ValidaOperando = "Variável não econtrada. Crie as variáveis para poder utilizá-las. " & ret & ""
            ElseIf Not TipoFound Then
                'Tipo de variavel não conpativel
                ValidaOperando = "Tipo de variável não compatível." & ret
            Else
                ValidaOperando = "" 'Sem erro
            End If
        End If

    End Function
    ''' <summary>
    ''' Scans the whole Rotinas list with an exact comparison on Nome and does not stop at the first
    ''' match. The message embeds the name that was not found.
    ''' </summary>
    Private Function ValidaRotina(ByRef Op As CLP.clsOperando) As String

        Dim RotEncontrada As Boolean = False

        For Each RotA As CLP.clsVariavel In CLP.modVariaveis.Rotinas
            If RotA.Nome = Op.Valor Then
                RotEncontrada = True
            End If
        Next

        If RotEncontrada = False Then
            Return "Rotina " & Op.Valor & " não econtrada."
        Else
            Return ""
        End If

    End Function

    ''' <summary>
    ''' The string must not be empty, because Texto(0) would fail. Its only caller reaches it after
    ''' "" has been excluded. A value that is a single quote character passes, since its first and
    ''' last characters are the same.
    ''' </summary>
    Private Function Is_str(ByVal Texto As String) As Boolean
        If Texto(0) = """"c And Texto(Texto.Length - 1) = """"c Then
            Is_str = True
        Else
            Is_str = False
        End If
    End Function

    ''' <summary>
    ''' Walks every cell column by column, with both indices running up to Grid.Colunas and
    ''' Grid.Linhas inclusive, so Simbolos must be sized to those bounds. Returns one clsErro per
    ''' failing operand, or an empty Collection. Each record carries the parent control's name, the
    ''' operand name, the cell's column and row, and the symbol type.
    ''' </summary>
    Public Function ValidaTodasAsVariaveis(ByRef Grid As Ladder) As Collection

        Dim ColCount As Integer
        Dim RowCount As Integer
        Dim Var As CLP.modEnum.enuTipos_De_Dados
        Dim Variavel As CLP.clsVariavel
        Dim ret As String

        Dim IsConst As Boolean
        Dim TipoFound As Boolean
        Dim ValorInvalido As Boolean
        Dim VarFound As Boolean
        Dim String_Found As Boolean

        Dim Op As CLP.clsOperando
        Dim _Erro_ As New Collection
        Dim Erro As CLP.clsErro
        For ColCount = 0 To Grid.Colunas
            For RowCount = 0 To Grid.Linhas
                If Grid.Simbolos(ColCount, RowCount).Tipo = CLP.modEnum.enuTipo_de_simbolo.CAL Then
                    ' A CAL cell is checked only through Operandos(1), as a routine name. Its
                    ' other operands are not examined, and a record is added only when
                    ' ValidaRotina returns text.
                    Op = Grid.Simbolos(ColCount, RowCount).Operandos(1)
                    Erro = New CLP.clsErro
                    Erro.Erro = modValidacao.ValidaRotina(Op)
                    Erro.SunRotina = Grid.Parent.Name()
                    Erro.OpNome = Op.Nome
                    Erro.Coluna = ColCount
                    Erro.Linha = RowCount
                    Erro.Simbolo = Grid.Simbolos(ColCount, RowCount).Tipo.ToString()
                    If Not Erro.Erro = "" Then _Erro_.Add(Erro)
                ElseIf Not (Grid.Simbolos(ColCount, RowCount).Tipo = CLP.modEnum.enuTipo_de_simbolo.NOP) Then
                    ' Applies the same per-operand rules as ValidaOperando, with these
                    ' differences: all flags are reset for each operand, only Endereco is written
                    ' back, and neither Op.Tipo nor the Constante stamp is changed.
                    For Each Op In Grid.Simbolos(ColCount, RowCount).Operandos
                        IsConst = False
                        String_Found = False
                        ValorInvalido = False
                        TipoFound = False
                        VarFound = False

                        'Determina o tipo do operando
                        If Op.Valor = "" Or Op.Valor = "?" Then
                            IsConst = True
                        ElseIf IsNumeric(Op.Valor) Then
                            ' Despite its name, String_Found marks a numeric literal here, playing
                            ' the role Rot plays in ValidaOperando.
                            String_Found = True
                            For Each Var In Op.Tipos_De_Dados
                                If Var = CLP.modEnum.enuTipos_De_Dados.Constante Then
                                    TipoFound = True
                                End If
                            Next

                            If TipoFound Then
                                If (Math.Round(CDbl(Op.Valor)) >= CInt(Op.VMin)) And (Math.Round(CDbl(Op.Valor)) <= CInt(Op.VMax)) Then
                                    ValorInvalido = False
                                Else
                                    ValorInvalido = True
                                End If
                            End If
                        Else
                            For Each Variavel In CLP.modVariaveis.Variaveis
                                ' Variables with an empty Nome are skipped, so an unnamed entry
                                ' can never match an operand.
                                If Variavel.Nome <> "" Then
                                    If Variavel.Nome = Op.Valor Then
                                        VarFound = True
                                        'Procura uma variavel compatível
                                        For Each Var In Op.Tipos_De_Dados
                                            If Var = Variavel.Tipo Then
                                                Op.Endereco = Variavel.Endereco
                                                TipoFound = True
                                            End If
                                        Next

                                    End If
                                End If
                            Next

                            ' When no variable matched, a value wrapped in double quotes sets
                            ' TipoFound if Const_Str is one of the allowed types.
                            If Not VarFound Then
                                If Is_str(Op.Valor) Then
                                    For Each Var In Op.Tipos_De_Dados
                                        If Var = CLP.modEnum.enuTipos_De_Dados.Const_Str Then
                                            TipoFound = True
                                        End If
                                    Next
                                End If
                            End If
                        End If
                        ' A fresh record is made for each operand. Its location fields are filled
                        ' only when an error condition holds, and only records that are added to
                        ' _Erro_ reach the caller.
                        Erro = New CLP.clsErro
                        If Not TipoFound Or ValorInvalido Or IsConst Then
                            'Tipo de variavel não conpativel
                            Erro.SunRotina = Grid.Parent.Name()
                            Erro.OpNome = Op.Nome
                            Erro.Coluna = ColCount
                            Erro.Linha = RowCount
                            Erro.Simbolo = Grid.Simbolos(ColCount, RowCount).Tipo.ToString()

                            ret = ControlChars.NewLine & ControlChars.NewLine _
                                  & "Valores permitidos para o campo: " _
                                  & ControlChars.NewLine & ControlChars.NewLine

                            For Each Var In Op.Tipos_De_Dados
                                If Var = CLP.modEnum.enuTipos_De_Dados.Constante Then
                                    ret = ret & Var.ToString & " (" & Op.VMin & " a " & Op.VMax & ")" & ControlChars.NewLine
                                Else
                                    ' Unlike ValidaOperando, each non-Constante entry gets a
                                    ' leading space and a trailing comma, so Const_Str is listed
                                    ' as " Const Str,".
                                    ret = ret & " " & Var.ToString & "," & ControlChars.NewLine
                                End If
                                ret = ret.Replace("_", " ")
                            Next

                        End If

                        If IsConst Then
                            Erro.Erro = "Digite o nome da variável." & ret
                            _Erro_.Add(Erro)
                        ElseIf String_Found Then
                            If Not TipoFound Then
                                Erro.Erro = "Não é permitido valor constante para o campo." & ret & ""
                                _Erro_.Add(Erro)
                            ElseIf ValorInvalido Then
                                Erro.Erro = "Valor inválido." & ret
                                _Erro_.Add(Erro)
                            Else
                                Erro.Erro = "" 'Sem erro
                            End If
                        Else
                            If Not VarFound Then
                                'Variavel não encontrada
                                Erro.Erro = "Variável não econtrada. Crie as variáveis para poder utilizá-las." & ret & ""
                                _Erro_.Add(Erro)
                            ElseIf Not TipoFound Then
                                'Tipo de variavel não conpativel
                                Erro.Erro = "Tipo de variável não compatível." & ret
                                _Erro_.Add(Erro)
                            Else
                                Erro.Erro = "" 'Sem erro
                            End If
                        End If
                    Next
                End If
            Next
        Next
        Return _Erro_
    End Function

    ''' <summary>
    ''' Node numbers encode a cell position as row times ten plus column, for example 23 is row 2,
    ''' column 3. Three passes run in order: clear invalid wires, check the nodes of every cell,
    ''' then check both ends of every vertical wire. The method changes Grid.Grupos and returns the
    ''' collected clsErro records.
    ''' </summary>
    Public Function ValidaTodasAsConexoes(ByRef Grid As Ladder) As Collection

        Dim ColCount As Integer
        Dim RowCount As Integer

        Dim _Erro_ As New Collection
        Dim Erro As CLP.clsErro
        Dim GrupoCount As Integer
        Dim GrupoCount2 As Integer
        Dim SemNo As Boolean

        'Eliminar conecoes verticais para nós que não existem.
        For GrupoCount = 0 To Grid.Grupos.Length - 1
            ' Example: with Linhas 3, a wire (42, 52) has 42 \ 10 = 4, which is greater than 3, so
            ' both ends are set to 0. A zeroed wire has an end-to-end difference of 0, so the
            ' vertical-wire pass and BuscaLigVert ignore it. This is why this pass must come
            ' first.
            If Grid.Grupos(GrupoCount).No1 \ 10 > Grid.Linhas Or Grid.Grupos(GrupoCount).No2 \ 10 > Grid.Linhas Then
                Grid.Grupos(GrupoCount).No1 = 0
                Grid.Grupos(GrupoCount).No2 = 0
            End If
        Next

        For ColCount = 0 To Grid.Colunas
            For RowCount = 0 To Grid.Linhas
                ' NOP and Linha_V_Down cells have no nodes of their own to check, and BuscaNo
                ' skips them for the same reason.
                If Grid.Simbolos(ColCount, RowCount).Tipo = CLP.modEnum.enuTipo_de_simbolo.NOP Or Grid.Simbolos(ColCount, RowCount).Tipo = CLP.modEnum.enuTipo_de_simbolo.Linha_V_Down Or Grid.Simbolos(ColCount, RowCount).Tipo = CLP.modEnum.enuTipo_de_simbolo.NOP Then
                    'Célula com nenhum simbolo não testa
                Else
                    ' The Mod 10 test skips 0 and also any node in column 0, such as 30.
                    If Grid.Simbolos(ColCount, RowCount).No1 Mod 10 = 0 Then
                        'Nó1 = 0 Não testa
                    Else
                        ' Nó 1 counts as connected if another cell shares the node, or if a
                        ' vertical wire reaches it from a node other than this cell's No2. An
                        ' error is raised only when both searches fail.
                        If Not modValidacao.BuscaNo(Grid, Grid.Simbolos(ColCount, RowCount).No1, ColCount, RowCount) Then
                            If Not modValidacao.BuscaLigVert(Grid, Grid.Simbolos(ColCount, RowCount).No1, Grid.Simbolos(ColCount, RowCount).No2) Then
                                Erro = New CLP.clsErro
                                Erro.Erro = "Sem conexão"
                                Erro.SunRotina = Grid.Parent.Name
                                Erro.OpNome = "Nó 1"
                                Erro.Coluna = ColCount
                                Erro.Linha = RowCount
                                Erro.Simbolo = Grid.Simbolos(ColCount, RowCount).Tipo.ToString()
                                _Erro_.Add(Erro)
                            End If
                        End If
                    End If
                    ' Nó 2 is not checked for CAL, CTU, output-class symbols, or EQ, GT and LT.
                    ' For the symbols that are checked, there is no Mod 10 = 0 exemption on No2.
                    If Grid.Simbolos(ColCount, RowCount).Tipo = CLP.modEnum.enuTipo_de_simbolo.CAL _
                        Or Grid.Simbolos(ColCount, RowCount).Tipo = CLP.modEnum.enuTipo_de_simbolo.CTU Then
                        'Rotina não testa Nó 2
                    ElseIf Grid.Simbolos(ColCount, RowCount).Classe = CLP.modEnum.enuClasse_do_simbolo.Saida Then

                    ElseIf Grid.Simbolos(ColCount, RowCount).Tipo = CLP.modEnum.enuTipo_de_simbolo.EQ Or Grid.Simbolos(ColCount, RowCount).Tipo = CLP.modEnum.enuTipo_de_simbolo.GT Or Grid.Simbolos(ColCount, RowCount).Tipo = CLP.modEnum.enuTipo_de_simbolo.LT Then

                    ElseIf Not modValidacao.BuscaNo(Grid, Grid.Simbolos(ColCount, RowCount).No2, ColCount, RowCount) Then
                        If Not modValidacao.BuscaLigVert(Grid, Grid.Simbolos(ColCount, RowCount).No2, Grid.Simbolos(ColCount, RowCount).No1) Then
                            Erro = New CLP.clsErro
                            Erro.Erro = "Sem conexão"
                            Erro.SunRotina = Grid.Parent.Name
                            Erro.OpNome = "Nó 2"
                            Erro.Coluna = ColCount
                            Erro.Linha = RowCount
                            Erro.Simbolo = Grid.Simbolos(ColCount, RowCount).Tipo.ToString()
                            _Erro_.Add(Erro)
                        End If
                    End If
                End If
            Next
        Next

        'Fio vertical
        For GrupoCount = 0 To Grid.Grupos.Length - 1
            ' Only wires whose ends differ by exactly 10 are checked, for example (12, 22), which
            ' is the same column on adjacent rows. An end is joined if another wire continues from
            ' it; otherwise some cell must hold that node.
            If Math.Abs(Grid.Grupos(GrupoCount).No2 - Grid.Grupos(GrupoCount).No1) = 10 Then
                If Grid.Grupos(GrupoCount).No1 <> 0 Then
                    SemNo = False
                    ' The scan includes the wire itself. It never matches itself, because a
                    ' vertical wire's two ends differ by 10.
                    For GrupoCount2 = 0 To Grid.Grupos.Length - 1
                        If Grid.Grupos(GrupoCount).No1 = Grid.Grupos(GrupoCount2).No2 Then
                            SemNo = True
                            Exit For
                        End If
                    Next
                    'Se o ponto 1 for livre
                    If Not SemNo Then
                        ' Passing -1, -1 means no cell is left out of the search for a wire
                        ' end.
                        If Not modValidacao.BuscaNo(Grid, Grid.Grupos(GrupoCount).No1, -1, -1) Then
                            Erro = New CLP.clsErro
                            Erro.Erro = "Sem conexão"
                            Erro.SunRotina = Grid.Parent.Name
                            Erro.OpNome = "Nó 1"
                            ' The error location is decoded from the node, so No1 = 23 is reported
                            ' as Coluna 3, Linha 2.
                            Erro.Coluna = Grid.Grupos(GrupoCount).No1 Mod 10
                            Erro.Linha = Grid.Grupos(GrupoCount).No1 \ 10
                            Erro.Simbolo = "Conexão vertical"
                            _Erro_.Add(Erro)
                        End If
                    End If
                End If

                ' This mirrors the No1 check, except that it looks for another wire that starts at
                ' this wire's lower-end node.
                If Grid.Grupos(GrupoCount).No2 <> 0 Then
                    SemNo = False
                    For GrupoCount2 = 0 To Grid.Grupos.Length - 1
                        If Grid.Grupos(GrupoCount).No2 = Grid.Grupos(GrupoCount2).No1 Then
                            SemNo = True
                            Exit For
                        End If
                    Next
                    'Se o ponto 2 for livre
                    If Not SemNo Then
                        If Not modValidacao.BuscaNo(Grid, Grid.Grupos(GrupoCount).No2, -1, -1) Then
                            Erro = New CLP.clsErro
                            Erro.Erro = "Sem conexão"
                            Erro.SunRotina = Grid.Parent.Name
                            Erro.OpNome = "Nó 2"
                            Erro.Coluna = Grid.Grupos(GrupoCount).No2 Mod 10
                            Erro.Linha = Grid.Grupos(GrupoCount).No2 \ 10
                            Erro.Simbolo = "Conexão vertical"
                            _Erro_.Add(Erro)
                        End If
                    End If
                End If
            End If
        Next
        Return _Erro_
    End Function

    ''' <summary>
    ''' Scans every cell column by column and returns True on the first cell that is neither NOP nor
    ''' Linha_V_Down and has No in either No1 or No2. Only the cell at exactly (Col, Lin) is
    ''' excluded, so another row in the same column still counts.
    ''' </summary>
    Private Function BuscaNo(ByRef Grid As Ladder, ByVal No As Integer, ByVal Col As Integer, ByVal Lin As Integer) As Boolean

        'Retorna falso se não econtrar nenhum nó na coluna e linha informada.
        'O nó informado pode estar em qualquer outra coluna ou leinha, 
        'para qualquer outro nó dentro da coluna, da linha, ou de qualquer outra células do diagrama.
        'OBS: Não testa outro nó igual na mesma linha e coluna que não vai mais existir pois vai ser apagado.

        Dim ColCount As Integer
        Dim RowCount As Integer
        For ColCount = 0 To Grid.Colunas

            For RowCount = 0 To Grid.Linhas
                ' The exclusion holds only when both the column and the row are equal. Because the
                ' indices start at 0, passing -1 excludes nothing.
                If (Not Grid.Simbolos(ColCount, RowCount).Tipo = CLP.modEnum.enuTipo_de_simbolo.NOP) _
                    And (Not Grid.Simbolos(ColCount, RowCount).Tipo = CLP.modEnum.enuTipo_de_simbolo.Linha_V_Down) _
                    And (Not Grid.Simbolos(ColCount, RowCount).Tipo = CLP.modEnum.enuTipo_de_simbolo.NOP) _
                    And ((Grid.Simbolos(ColCount, RowCount).No1 = No Or Grid.Simbolos(ColCount, RowCount).No2 = No) _
                    And (Not ColCount = Col Or Not RowCount = Lin)) Then

                    Return True
                End If
            Next
        Next

        Return False

    End Function
    ''' <summary>
    ''' Worked trace with No1 = 12 and No2 = 22. A wire (12, 22) does not count, because its far end
    ''' is No2. A wire (2, 12) counts, because 12 equals its No2 and 22 differs from its No1 of 2,
    ''' so the method returns True.
    ''' </summary>
    Private Function BuscaLigVert(ByRef Grid As Ladder, ByVal No1 As Integer, ByVal No2 As Integer) As Boolean

        'Retorna falso se não econtrar Conexções verticais somente entre dois nós informados.
        'Não Pode haver uma conexão vertical de 3 nós.
        'ex: Entre a coluna 1 e 3 existem duas conexões verticais, entre um nó (11) coluna 1 e outro (13) coluna 3.
        '    Nesse caso os dois nós possuem uma conexão vertical, mas essa conexão vertical não é válida para um 
        '    terceiro nó (12) coluna 2. Nesse caso um nó não pode ligar com os outros dois só com o do meio.

        Dim GrupoCount As Integer

        For GrupoCount = 0 To Grid.Grupos.Length - 1
            ' AndAlso skips the node tests for wires that are not vertical. Inside each
            ' parenthesised pair, And is evaluated before the Or that joins the two alternatives.
            If (Math.Abs(Grid.Grupos(GrupoCount).No2 - Grid.Grupos(GrupoCount).No1) = 10) _
               AndAlso ((No1 = Grid.Grupos(GrupoCount).No1 And Not No2 = Grid.Grupos(GrupoCount).No2) _
               Or (No1 = Grid.Grupos(GrupoCount).No2 And Not No2 = Grid.Grupos(GrupoCount).No1)) Then

                Return True

            End If
        Next
        Return False

    End Function

End Module
