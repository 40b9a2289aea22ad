Imports CLP

''' <summary>
''' This module holds the clipboard, shared by every Ladder passed in. Throughout, a cell's left
''' node is Linha * Colunas + Coluna and its right node is one more.
''' </summary>
Module modDiagrama

    ' Símbolos que estão sendo copiados.
    Public Copiados(,) As Simbolo = New Simbolo(10, 0) {}
    ''' <summary>
    ''' This starts with a single blank slot; each add fills the last slot and appends a new one.
    ''' </summary>
    Public GruposCopiados() As MesmoNó = New MesmoNó(0) {}

    ''' <summary>
    ''' Empurra todos os elementos para a próxima coluna
    ''' a partir da coluna de inserção.
    ''' </summary>
    ''' <param name="ColunaInicial">
    ''' Coluna a partir da qual os elementos serão deslocados.
    ''' </param>
    ''' <param name="Linha_"></param>
    ''' <remarks>
    ''' As linhas no topo e na base do segmento que será deslocado serão
    ''' determinadas em função dos elementos.
    ''' </remarks>
    Public Sub Inserir_Coluna(ByVal ColunaInicial As Integer, ByVal Linha_ As Integer, _
        ByRef Grid As Ladder)

        ' Contador de linhas.
        Dim Linha As Short

        ' Contador de colunas.
        Dim Coluna As Short

        ' Propriedades do ciruito.
        Dim Cima As Integer
        Dim Baixo As Integer

        ' Salva as primeiras linhas.
        Cima = Linha_
        Baixo = Linha_

        ' Verifica elementos anteriores à coluna selecionada.
        Linha = CShort(Linha_)
        ' The range grows upward while a vertical link joins the row above to this one at or right
        ' of the column. The condition keeps Linha - 1 at 1 or more, so the scan never adds row 0.
        Do While Linha - 1 > 0 And Busca_grupo( _
            ColunaInicial, Linha - 1, Grid)

            Linha -= 1S
            Cima = Linha
        Loop

        ' Verifica os elementos posteriores à coluna selecionada.
        Linha = CShort(Linha_)
        ' The range grows downward while a link leaves the current row toward the next.
        Do While Linha + 1 < Grid.Linhas And Busca_grupo( _
            ColunaInicial, Linha, Grid)

            Linha += 1S
            Baixo = Linha
        Loop

        ' Passa por todas as linhas a serem movidas.
        For Linha = CShort(Cima) To CShort(Baixo)

            ' Verifica elementos altos.
            For Coluna = CShort(ColunaInicial) To CShort(Grid.Colunas - 1)
                ' Tall blocks extend the range to their last row. The For bound was fixed at
                ' entry, so rows added to Baixo here are not scanned themselves.
                If Grid.Simbolos(Coluna, Linha).Classe = enuClasse_do_simbolo.Bloco Then

                    ' Atualiza a última linha, se necessário.
                    If Grid.Simbolos(Coluna, Linha).Altura + (Linha - 1) > Baixo Then
                        ' For example, a block of Altura 3 at row 4 ends at row 6.
                        Baixo = Grid.Simbolos(Coluna, Linha).Altura + Linha - 1
                    End If
                End If
            Next

        Next

        ' Movimenta uma linha de cada vez.
        For Linha = CShort(Cima) To CShort(Baixo)
            ' For each row, the symbols move one column right, then the links of that row do.
            Rola_Coluna(ColunaInicial, Linha, Grid)
            Rola_Ligacoes_Coluna(ColunaInicial, Linha, Grid)
        Next

        ' Symbols moved by Rola_Coluna keep their old numbers. This gives each its new cell's
        ' numbers before the parts are rebuilt from them.
        Refaz_Noz_Da_Coluna(ColunaInicial, Cima, Baixo, Grid)

        Refaz_As_Partes_Dos_Blocos(Cima, Baixo, Grid)

    End Sub

    ''' <summary>
    ''' Confere se há uma ligação vertical a partir da linha.
    ''' </summary>
    ''' <param name="ColunaInicial"></param>
    ''' <param name="Linha_"></param>
    ''' <returns>
    '''     True: Há ligação.
    '''     False: Não há ligação.
    ''' </returns>
    Private Function Busca_grupo(ByVal ColunaInicial As Integer, _
        ByVal Linha_ As Integer, _
        ByRef Grid As Ladder) As Boolean

        Dim No_1 As Integer
        Dim No_2 As Integer
        Dim Coluna As Integer
        Dim Achei As Integer

        Busca_grupo = False

        ' Verifica elementos posteriores à coluna selecionada.
        For Coluna = ColunaInicial To Grid.Colunas - 1
            ' A vertical link joins the right node of a cell to the right node of the cell below,
            ' so its two nodes differ by Colunas. With 10 columns, row 2, column 3 gives 24 and
            ' 34.
            No_1 = Linha_ * Grid.Colunas + Coluna + 1
            No_2 = (Linha_ + 1) * Grid.Colunas + Coluna + 1
            For Achei = 0 To Grid.Grupos.GetLength(0) - 1
                If Grid.Grupos(Achei).No1 = No_1 And Grid.Grupos(Achei).No2 = No_2 Then
                    Busca_grupo = True
                    Exit Function
                End If
            Next
        Next

        Return Busca_grupo
    End Function

    ''' <summary>
    ''' Faz a renumeração dos elementos da coluna.
    ''' </summary>
    ''' <param name="ColunaInicial"></param>
    ''' <param name="LinhaInicial"></param>
    ''' <param name="LinhaFinal"></param>
    ''' <remarks></remarks>
    Private Sub Refaz_Noz_Da_Coluna(ByVal ColunaInicial As Integer, _
        ByVal LinhaInicial As Integer, _
        ByVal LinhaFinal As Integer, _
        ByRef Grid As Ladder)

        Dim Coluna As Integer
        Dim Linha As Integer

        Dim No1 As Integer
        Dim No2 As Integer

        ' Passa por todas as linhas dentro do intervalo.
        For Linha = LinhaFinal To LinhaInicial Step -1
            For Coluna = Grid.Colunas - 1 To ColunaInicial Step -1
                ' Block parts and empty cells keep their numbers; a part's No1 is read elsewhere
                ' as its block's top cell.
                If Grid.Simbolos(Coluna, Linha).Tipo <> enuTipo_de_simbolo.Parte_De_Bloco And Grid.Simbolos(Coluna, Linha).Tipo <> 0 Then

                    ' Determina os valores de No1 e No2 do símbolo.
                    No1 = Linha * Grid.Colunas + Coluna
                    No2 = Linha * Grid.Colunas + Coluna + 1

                    ' Atualiza o No1 do símbolo, se necessário.
                    If Grid.Simbolos(Coluna, Linha).No1 <> No1 Then
                        Grid.Simbolos(Coluna, Linha).No1 = No1
                    End If

                    ' Atualiza o No2 do símbolo, se necessário.
                    If Grid.Simbolos(Coluna, Linha).No2 <> No2 Then
                        Grid.Simbolos(Coluna, Linha).No2 = No2
                    End If
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Rola as ligações de uma coluna para a direita.
    ''' </summary>
    ''' <param name="ColunaInicial"></param>
    ''' <param name="Linha"></param>
    Private Sub Rola_Ligacoes_Coluna( _
        ByVal ColunaInicial As Integer, _
        ByVal Linha As Integer, _
        ByRef Grid As Ladder)

        Dim No_ As Integer
        Dim Coluna As Integer
        Dim Contador As Integer

        ' Verifica todos grupos.
        For Contador = Grid.Grupos.GetLength(0) - 1 To 0 Step -1
            ' This is the column part of the link's second node, which equals the link's column
            ' plus one.
            No_ = Grid.Grupos(Contador).No2 Mod Grid.Colunas

            ' Only links starting in this row at or right of ColunaInicial move. With 10 columns
            ' and ColunaInicial 3, link 24 to 34 gives 4 and becomes 25 to 35.
            If CShort(Grid.Grupos(Contador).No1 \ Grid.Colunas) = Linha And No_ > ColunaInicial Then

                ' Verifica se a ligação está na coluna de origem.
                If No_ = Grid.Colunas - 1 Then

                    ' Não rola o nó, apenas à exclui.
                    Exclui_No_Por_Indice(Contador, Grid)
                Else

                    ' Rola o nó.
                    Grid.Grupos(Contador).No1 += 1S
                    Grid.Grupos(Contador).No2 += 1S
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Faz uma coluna passar para a próxima.
    ''' </summary>
    ''' <param name="ColunaInicial"></param>
    ''' <param name="Linha"></param>
    Private Sub Rola_Coluna(ByVal ColunaInicial As Integer, _
        ByVal Linha As Integer, _
        ByRef Grid As Ladder)

        ' Cells are copied from right to left so each is read before it is overwritten. The last
        ' column's content is overwritten and dropped.
        Dim Coluna As Short

        ' Percorre todos os símbolos a partir da coluna selecionada.
        For Coluna = CShort(Grid.Colunas - 1) To CShort(ColunaInicial + 1) Step -1

            ' Muda o símbolo para o próximo.
            Copia_Simbolo(Grid.Simbolos(Coluna, Linha), Grid.Simbolos(Coluna - 1, Linha))
        Next

        ' Cria um espaço em branco na coluna selecionada.
        CriaNOP(ColunaInicial, Linha, Grid)
    End Sub

    ''' <summary>
    ''' Adiciona uma linha ao diagrama.
    ''' </summary>
    ''' <param name="LinhaInicial">Linha sobre a qual a linha será inserida.</param>
    Public Sub Inserir_Linha(ByVal LinhaInicial As Integer, _
        ByRef Grid As Ladder)

        Dim Coluna As Short
        Dim Linha As Short
        Dim Contador As Byte

        ' Row 0 stays in place: when there is more than one row, an insert at 0 goes in at row 1.
        If LinhaInicial = 0 And Grid.Linhas > 1 Then LinhaInicial = 1

        ' Cria mais uma linha.
        ReDim Preserve _
            Grid.Simbolos(Grid.Colunas, Grid.Linhas + 1)
        ' ReDim Preserve can change only the last dimension, which is why rows are the second
        ' index. The row upper bound ends equal to Linhas, one spare row past the last used one.
        ' Calls that pass Grid.Linhas as the last row read that spare row.
        Grid.Linhas += 1S

        ' Cria uma linha de espaços vazios
        ' no fim da matriz.
        For Coluna = 0S To CShort(Grid.Colunas - 1)
            CriaNOP(Coluna, CShort(Grid.Linhas - 1S), Grid)
        Next

        ' Rows are copied from the bottom up, so each row is read before the copy into it
        ' overwrites it. The bottom row was just blanked.
        If LinhaInicial > 0 Then

            ' Move cada uma das linhas, começando de baixo.
            For Linha = CShort(Grid.Linhas - 1S) To CShort(LinhaInicial) Step -1
                For Coluna = 0S To CShort(Grid.Colunas - 1S)
                    Copia_Simbolo(Grid.Simbolos(Coluna, Linha), _
                        Grid.Simbolos(Coluna, Linha - 1S))
                Next
            Next

            ' Esvazia a linha de inserção.
            For Contador = 0 To 9
                CriaNOP(Contador, LinhaInicial, Grid)
            Next

        End If

        Refaz_Noz_Das_Linhas(LinhaInicial, Grid.Linhas - 1, Grid)
        ' Parts are rebuilt after renumbering because each part takes the No1 of its block's top
        ' cell. Links move last; they are held by node number in Grupos and do not depend on the
        ' symbols.
        Refaz_As_Partes_Dos_Blocos(LinhaInicial, Grid.Linhas - 1, Grid)

        ' Move as ligações.
        If LinhaInicial > 0 Then Rola_Ligacoes_Para_Baixo(LinhaInicial, Grid)

    End Sub

    ''' <summary>
    ''' Move as ligações do diagram para baixo.
    ''' </summary>
    ''' <param name="LinhaInicial">
    ''' A partir de qual linha as ligações serão movidas.
    ''' </param>
    ''' <remarks></remarks>
    Private Sub Rola_Ligacoes_Para_Baixo( _
        ByVal LinhaInicial As Integer, _
        ByRef Grid As Ladder)

        Dim Grupo As Integer
        For Grupo = 0 To Grid.Grupos.GetLength(0) - 1

            ' Links whose first node is at or below the inserted row move one row down. With 10
            ' columns and an insert at row 3, 34 to 44 becomes 44 to 54.
            If Grid.Grupos(Grupo).No1 >= (LinhaInicial * Grid.Colunas) Then
                Grid.Grupos(Grupo).No1 = CShort(Grid.Grupos(Grupo).No1 + Grid.Colunas)
                Grid.Grupos(Grupo).No2 = CShort(Grid.Grupos(Grupo).No2 + Grid.Colunas)
            End If

        Next

    End Sub

    ''' <summary>
    ''' Importa os dados de um símbolo na estrutura memória
    ''' para outro.
    ''' </summary>
    ''' <param name="Destino">
    ''' Símbolo no qual os dados serão escritos.
    ''' </param>
    ''' <param name="Origem">
    ''' Símbolo do qual os dados serão extraídos.
    ''' </param>
    Private Sub Copia_Simbolo(ByRef Destino As Simbolo, _
        ByRef Origem As Simbolo)

        Destino.Classe = Origem.Classe
        Destino.Altura = Origem.Altura
        Destino.NaoConecta = Origem.NaoConecta
        Destino.No1 = Origem.No1
        Destino.No2 = Origem.No2

        ' Recria a lista de operandos.
        Destino.Operandos = New Collection
        ' The destination gets a new collection with new operand objects, so it shares no operand
        ' with the source. A Nothing source leaves it empty.
        Copia_Operando(Destino.Operandos, Origem.Operandos)

        Destino.Tipo = Origem.Tipo
        Destino.Valor = Origem.Valor

    End Sub

    ''' <summary>
    ''' Move os dados dos objetos para outra coleção.
    ''' </summary>
    ''' <param name="Destino">
    ''' Coleção de destino.
    ''' </param>
    ''' <param name="Origem">
    ''' Coleção de origem.
    ''' </param>
    Private Sub Copia_Operando( _
        ByRef Destino As Collection, _
        ByRef Origem As Collection)

        Dim Operando As clsOperando
        Dim Operando_Novo As clsOperando
        Dim EventoInterno As enuTipos_De_Dados
        Dim EventoInterno_ As Integer

        ' If either collection is Nothing, nothing is copied.
        If IsNothing(Origem) = False AndAlso _
           IsNothing(Destino) = False Then

            For Each Operando In Origem

                Operando_Novo = New clsOperando

                ' Passa os valores típicos do operando.
                Operando_Novo.Endereco = Operando.Endereco
                Operando_Novo.EnderecoAbsoluto = Operando.EnderecoAbsoluto
                Operando_Novo.Erro = Operando.Erro
                Operando_Novo.Nome = Operando.Nome
                Operando_Novo.Tipo = Operando.Tipo

                ' Replica os tipos de dados.
                For Each EventoInterno_ In Operando.Tipos_De_Dados
                    EventoInterno = New enuTipos_De_Dados
                    EventoInterno = CType(EventoInterno_, enuTipos_De_Dados)
                    Operando_Novo.Tipos_De_Dados.Add(EventoInterno)
                Next

                ' Coloca os valores numéricos
                ' e de erro.
                Operando_Novo.Valor = Operando.Valor
                Operando_Novo.ValorTexto = Operando.ValorTexto
                Operando_Novo.VMax = Operando.VMax
                Operando_Novo.VMin = Operando.VMin

                ' Copia o operando.
                Destino.Add(Operando_Novo)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Excluir a linha, caso ela não seja a primeira.
    ''' </summary>
    ''' <param name="Linha_">
    ''' Linha para ser excluída.
    ''' </param>
    Public Sub Excluir_Linha(ByVal Linha_ As Integer, _
        ByRef Grid As Ladder)

        ' Row 0 and a single-row diagram are left untouched. The deleted row's links are removed
        ' first; after the upward shift below they would land in the row above and could no longer
        ' be told apart.
        Dim Linha As Short
        Dim Coluna As Short

            ' Não exclui as linhas de entrada e de saída.
            If Grid.Linhas > 1 And Linha_ > 0 Then

                ' Apaga os nós de saída, que precisam
                ' ser refeitos.
                Exclui_Noz(Linha_, Grid)

                ' Sobrepõe uma linha sobre a outra.
                For Linha = CShort(Linha_) To CShort(Grid.Linhas - 2S)
                    For Coluna = 0S To CShort(Grid.Colunas - 1S)

                        Copia_Simbolo(Grid.Simbolos(Coluna, Linha), _
                            Grid.Simbolos(Coluna, Linha + 1S))

                    Next
                Next

                ' Exclui a última linha.
                ReDim Preserve _
                    Grid.Simbolos(Grid.Colunas, Grid.Linhas - 1S)
                ' After this decrement the row upper bound again equals Linhas, as in
                ' Inserir_Linha.
                Grid.Linhas -= 1S

                ' Ajusta as linhas.
                If Linha_ >= Grid.Linhas Then Grid.Linha -= 1S

                Refaz_Noz_Das_Linhas(Linha_, _
                    Grid.Linhas - 1, Grid)

                ' Move as ligações.
                Rola_Ligacoes_Para_Cima(Linha_, Grid)

                ' Parts are rebuilt over the whole diagram, since a block starting above the
                ' deleted row may have had parts in it.
                Refaz_As_Partes_Dos_Blocos(0, _
                    Grid.Linhas - 1, Grid)
            End If
    End Sub

    ''' <summary>
    ''' Move as ligações do diagram para cima.
    ''' </summary>
    ''' <param name="LinhaInicial">
    ''' A partir de qual linha as conexões serão movidas.
    ''' </param>
    ''' <remarks></remarks>
    Private Sub Rola_Ligacoes_Para_Cima( _
        ByVal LinhaInicial As Integer, _
        ByRef Grid As Ladder)

        Dim Grupo As Integer

        For Grupo = 0 To Grid.Grupos.GetLength(0) - 1

            ' Links from the deleted row onward move one row up. With 10 columns and row 3
            ' deleted, 44 to 54 becomes 34 to 44.
            If Grid.Grupos(Grupo).No1 >= (LinhaInicial * Grid.Colunas) Then
                Grid.Grupos(Grupo).No1 = CShort(Grid.Grupos(Grupo).No1 - Grid.Colunas)
                Grid.Grupos(Grupo).No2 = CShort(Grid.Grupos(Grupo).No2 - Grid.Colunas)
            End If

        Next

    End Sub

    ''' <summary>
    ''' Exclui todas as ligações verticais na linha.
    ''' </summary>
    ''' <param name="Linha_">Número da linha (ínicio em 0)</param>
    Private Sub Exclui_Noz( _
        ByVal Linha_ As Integer, _
        ByRef Grid As Ladder)

        Dim Grupo As Integer
        For Grupo = 0 To Grid.Grupos.GetLength(0) - 1
            ' This matches every link whose first node lies in the row: vertical links going down
            ' from it and horizontal links inside it. With 10 columns, No1 45 is row 4.
            If CShort(Grid.Grupos(Grupo).No1 \ Grid.Colunas) = Linha_ Then
                ' Deleting shifts Grupos and shortens it, but the For bound was fixed at entry. So
                ' the search restarts from index 0 after each removal, and the recursion depth
                ' equals the number of links removed.
                Exclui_No_Por_Indice(Grupo, Grid)

                ' O laço precisa ser refeito!
                Exclui_Noz(Linha_, Grid)
                Return
            End If
        Next
    End Sub

    ''' <summary>
    ''' Exclui o grupo a partir do nó (branch).
    ''' Cada grupo possui, no máximo, uma ligação
    ''' vertical (linha par) e uma ligação igual
    ''' com os dois nós acima (linha ímpar).
    ''' </summary>
    ''' <param name="No">Número no qual o grupo precisa ser apagado.</param>
    Private Sub Exclui_No(ByVal No As Integer, _
        ByRef Grid As Ladder)

        Dim Contador As Integer '  Contador laço Grupos.
        Dim Contador_ As Integer ' Contador de iteração
        Dim Conta As Byte

        For Contador = 0 To Grid.Grupos.GetLength(0) - 1
            If Grid.Grupos(Contador).No1 = No Or _
                Grid.Grupos(Contador).No2 = No Then
                Conta += 1

                ' Exclui o grupo.
                For Contador_ = Contador To Grid.Grupos.GetLength(0) - 2
                    Grid.Grupos(Contador) = Grid.Grupos(Contador + 1)
                Next
                ReDim Preserve Grid.Grupos(Grid.Grupos.GetLength(0) - 1)
            End If
            If Conta = 4 Then Exit For ' Apenas 2 são necessários, mas garante.

        Next

    End Sub

    ''' <summary>
    ''' Reorganiza as partes dos blocos que compõem a linha.
    ''' </summary>
    ''' <param name="LinhaInicial"></param>
    Private Sub Refaz_As_Partes_Dos_Blocos( _
        ByVal LinhaInicial As Integer, _
        ByVal LinhaFinal As Integer, _
        ByRef Grid As Ladder)

        Dim Linha As Integer
        Dim Coluna As Integer
        Dim No_ As Integer

        ' Exclui todas as partes de blocos.
        For Linha = LinhaInicial To LinhaFinal
            For Coluna = 0 To Grid.Colunas - 1
                ' All parts in the range are cleared first and then recreated from the tall
                ' blocks, so a moved block leaves no stale parts. New parts go to the rows below
                ' the top, which may lie past LinhaFinal.
                If Grid.Simbolos(Coluna, Linha).Tipo = enuTipo_de_simbolo.Parte_De_Bloco Then
                    CriaNOP(Coluna, _
                        Linha, Grid)
                End If
            Next
        Next

        ' Cria as peças de bloco
        ' conforme necessário.
        For Linha = LinhaInicial To LinhaFinal
            For Coluna = 0 To Grid.Colunas - 1

                ' É um bloco de alta ou dupla altura?
                If Grid.Simbolos(Coluna, Linha).Classe = enuClasse_do_simbolo.Bloco And _
                    Grid.Simbolos(Coluna, Linha).Tipo <> enuTipo_de_simbolo.Parte_De_Bloco Then

                    ' Parte inferior de um bloco de altura 2.
                    If Grid.Simbolos(Coluna, Linha).Altura = 2 Then

                        ' Cria a parte de baixo dele.
                        No_ = Grid.Simbolos(Coluna, Linha).No1
                        ' Parts get the top cell's No1, so callers renumber before this runs.
                        CriaParteDeBloco(Coluna, _
                            Linha + 1, _
                            No_, Grid)
                    ElseIf Grid.Simbolos(Coluna, Linha).Altura = 3 Then

                        ' Cria a parte de baixo dele.
                        No_ = Grid.Simbolos(Coluna, Linha).No1
                        CriaParteDeBloco(Coluna, _
                            Linha + 1, _
                            No_, Grid)

                        ' Cria a terceira parte dele.
                        CriaParteDeBloco(Coluna, _
                            Linha + 2, _
                            No_, Grid)

                    End If

                End If
            Next
        Next

    End Sub

    ''' <summary>
    ''' Atualiza os nós (branch) das linhas.
    ''' </summary>
    ''' <param name="LinhaInicial"></param>
    Private Sub Refaz_Noz_Das_Linhas( _
        ByVal LinhaInicial As Integer, _
        ByVal LinhaFinal As Integer, _
        ByRef Grid As Ladder)

        Dim Coluna As Integer
        Dim Linha As Integer
        Dim No1 As Integer
        Dim No2 As Integer

        ' Refaz os nós (branch) do diagrama.
        For Linha = LinhaFinal To LinhaInicial Step -1
            ' Every cell, block parts included, gets No1 = Linha * Colunas + Coluna and No2 one
            ' more. With 10 columns, row 2, column 3 gives 23 and 24.
            For Coluna = Grid.Colunas - 1 To 0 Step -1

                ' Determina os valores de No1 e No2 do símbolo.
                No1 = Linha * Grid.Colunas + Coluna
                No2 = Linha * Grid.Colunas + Coluna + 1

                ' Atualiza o No1 do símbolo, se necessário.
                If Grid.Simbolos(Coluna, Linha).No1 <> No1 Then
                    Grid.Simbolos(Coluna, Linha).No1 = CShort(No1)
                End If

                ' Atualiza o No2 do símbolo, se necessário.
                If Grid.Simbolos(Coluna, Linha).No2 <> No2 Then
                    Grid.Simbolos(Coluna, Linha).No2 = CShort(No2)
                End If

            Next
        Next
    End Sub

    ''' <summary>
    ''' Inclui mais uma linha ao diagrama.
    ''' </summary>
    Public Sub Nova_Linha(ByRef Grid As Ladder)

        ' The grid grows by one row without setting up the new cells or renumbering, unlike
        ' Inserir_Linha.
        ReDim Preserve _
            Grid.Simbolos(Grid.Colunas, Grid.Linhas + 1)
        Grid.Linhas += 1S

    End Sub

    ''' <summary>
    ''' Liga ou desliga um nó vertical, seja na posição (Down)
    ''' índice linha, ou para cima (not Down).
    ''' </summary>
    ''' <param name="Down">
    '''     True -> Down
    '''     False -> Up
    ''' </param>
    Public Sub Ligacao_Vertical(ByVal Down As Boolean, _
        ByRef Grid As Ladder)

        ' Liga para baixo.
        If Down Then

            ' Evita deslocamento da caneta fora do Grid.
            If Grid.Linha < Grid.Linhas - 1 And _
               Grid.Coluna < Grid.Colunas - 1 Then

                ' Liga, se não há ligação para baixo
                ' e se pode conectar.
                If Excluir_Ligacao_Vertical_Abaixo( _
                    Grid.Coluna, Grid.Linha, Grid) = False Then
                    ' A link is added only when none was removed, making each call a toggle. The
                    ' current cell must connect, and at least one of the two cells below must too.
                    ' The bounds above keep Linha + 1 and Coluna + 1 inside the grid.
                    If Grid.Simbolos(Grid.Coluna, Grid.Linha).NaoConecta = False AndAlso _
                        (Grid.Simbolos(Grid.Coluna, Grid.Linha + 1).NaoConecta = False Or _
                        Grid.Simbolos(Grid.Coluna + 1, Grid.Linha + 1).NaoConecta = False) Then

                        ' Cria o espaço para adicionar o novo grupo.
                        Dim Tamanho As Integer = Grid.Grupos.GetLength(0)
                        ' Grupos grows by one and the new link is written at index Tamanho - 1,
                        ' the slot that was last before the resize. The new last slot stays blank,
                        ' so every add keeps one blank entry at the end. With 10 columns, row 2,
                        ' column 3 gives the link 24 to 34.
                        ReDim Preserve Grid.Grupos(Tamanho)

                        ' Adiona o nó.
                        Grid.Grupos(Tamanho - 1).No1 = CShort((CShort((Grid.Linha * Grid.Colunas)) + Grid.Coluna) + 1S)
                        Grid.Grupos(Tamanho - 1).No2 = CShort((Grid.Linha + 1) * Grid.Colunas + Grid.Coluna + 1S)

                    End If
                End If
            End If
        Else
            ' Evita deslocamento da caneta fora do Grid.
            If Grid.Linha > 0 And Grid.Coluna < Grid.Colunas - 1 Then

                ' Liga, se não há ligação para cima
                ' e se pode conectar.
                If Excluir_Ligacao_Vertical_Acima( _
                    Grid.Coluna, Grid.Linha, Grid) = False Then
                    ' The same rule applies upward, checking the two cells above.
                    If Grid.Simbolos(Grid.Coluna, Grid.Linha).NaoConecta = False AndAlso _
                        (Grid.Simbolos(Grid.Coluna, Grid.Linha - 1).NaoConecta = False Or _
                        Grid.Simbolos(Grid.Coluna + 1, Grid.Linha - 1).NaoConecta = False) Then

                        ' Cria o espaço para adicionar o novo grupo.
                        Dim Tamanho As Integer = Grid.Grupos.GetLength(0)
                        ReDim Preserve Grid.Grupos(Tamanho)

                        ' Adiona o nó.
                        Grid.Grupos(Tamanho - 1).No1 = CShort(((Grid.Linha - 1) * Grid.Colunas + Grid.Coluna + 1S))
                        Grid.Grupos(Tamanho - 1).No2 = CShort((CShort((Grid.Linha * Grid.Colunas)) + Grid.Coluna) + 1S)

                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Liga ou desliga um nó vertical para baixo, na posição
    ''' Coluna_ índice linha.
    ''' </summary>
    ''' <param name="Coluna_">Coluna do nó.</param>
    ''' <param name="Linha_">Linha do nó.</param>
    Public Sub Liga_Des_Vert(ByVal Coluna_ As Integer, _
        ByVal Linha_ As Integer, _
        ByRef Grid As Ladder)

        ' Evita não deslocamento da caneta fora do Grid.
        If Linha_ < Grid.Linhas - 1 And
            Coluna_ < Grid.Colunas - 1 Then

            ' Não exclui se há ligação já. E se há conexão.
            If Excluir_Ligacao_Vertical_Abaixo(Coluna_, Linha_, Grid) = False AndAlso _
                (Grid.Simbolos(Coluna_, Linha_).NaoConecta = False And _
                Grid.Simbolos(Coluna_, Linha_ + 1).NaoConecta = False And _
                Grid.Simbolos(Coluna_ + 1, Linha_ + 1).NaoConecta = False) Then

                ' Cria tamanho.
                Dim Tamanho As Integer = Grid.Grupos.GetLength(0)

                ' No caso de uma caneta erroneamente mandar um nó duplicado
                If Tamanho > 0 Then

                    ' Cria o espaço para adicionar o novo grupo.
                    ReDim Preserve Grid.Grupos(Tamanho)

                    ' Adiona o nó.
                    Grid.Grupos(Tamanho - 1).No1 = CShort(Linha_ * Grid.Colunas + Coluna_ + 1S)
                    ' Unlike Ligacao_Vertical, all three cells must connect here. The Tamanho > 0
                    ' guard keeps index Tamanho - 1 from being -1, so with an empty Grupos no link
                    ' is added.
                    Grid.Grupos(Tamanho - 1).No2 = CShort((Linha_ + 1) * Grid.Colunas + Coluna_ + 1S)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Exclui a ligação vertical para baixo, caso exista.
    ''' </summary>
    ''' <param name="Coluna_">Coluna a ser verificada.</param>
    ''' <param name="Linha_">Linha a ser verificada.</param>
    ''' <returns>
    '''     True: Ligação excluída.
    '''     False: Não há, portanto não exclui.
    ''' </returns>
    Public Function Excluir_Ligacao_Vertical_Abaixo( _
        ByVal Coluna_ As Integer, _
        ByVal Linha_ As Integer, _
        ByRef Grid As Ladder) As Boolean

        'Determina o nó a verificar.
        Dim No_ As Integer = Linha_ * Grid.Colunas + Coluna_ + 1

        ' Verifica todos nós
        For Contador As Integer = 0 To Grid.Grupos.GetLength(0) - 1

            ' Compara se o primeiro nó é o procurado,
            ' e se a corda descreve uma ligação vertical.
            If Grid.Grupos(Contador).No1 = No_ And _
              (Grid.Grupos(Contador).No2 - Grid.Grupos(Contador).No1) = Grid.Colunas Then

                ' Exclui o nó, caso seja.
                Exclui_No_Por_Indice(Contador, Grid)

                ' Informa que foi excluido.
                Return True

            End If
        Next

        ' Não há nó, retorna falso.
        Return False
    End Function

    ''' <summary>
    ''' Exclui a ligação vertical para cima, caso exista.
    ''' </summary>
    ''' <param name="Coluna_">Coluna a ser verificada.</param>
    ''' <param name="Linha_">Linha a ser verificada.</param>
    ''' <returns>
    '''     True: Ligação excluída.
    '''     False: Não há, portanto não exclui.
    ''' </returns>
    Public Function Excluir_Ligacao_Vertical_Acima( _
        ByVal Coluna_ As Integer, _
        ByVal Linha_ As Integer, _
        ByRef Grid As Ladder) As Boolean

        'Determina o nó a verificar.
        Dim No_ As Integer = (Linha_ - 1S) * Grid.Colunas + Coluna_ + 1S

        ' Verifica todos nós
        For Contador As Integer = 0 To Grid.Grupos.GetLength(0) - 1

            ' Compara se o primeiro nó é o procurado.
            If Grid.Grupos(Contador).No1 = No_ And _
              (Grid.Grupos(Contador).No2 - Grid.Grupos(Contador).No1) = Grid.Colunas Then

                ' Exclui o nó, caso seja.
                Exclui_No_Por_Indice(Contador, Grid)

                ' Informa que foi excluido.
                Return True

            End If
        Next

        ' Não há nó, retorna falso.
        Return Nothing
    End Function

    ''' <summary>
    ''' Exclui o nó da lista de nós (=grupos).
    ''' </summary>
    ''' <param name="Indice">Índice do nó a remover na lista de nós.</param>
    Public Sub Exclui_No_Por_Indice(ByVal Indice As Integer, _
        ByRef Grid As Ladder)

        ' Exclui o grupo.
        For Contador_ As Integer = Indice To Grid.Grupos.GetLength(0) - 2
            ' The later entries shift left over Indice and keep their order.
            Grid.Grupos(Contador_) = Grid.Grupos(Contador_ + 1)
        Next
        ' ReDim to Length - 2 leaves Length - 1 elements. A one-element array becomes empty with
        ' upper bound -1. At least one element is required.
        ReDim Preserve Grid.Grupos(Grid.Grupos.GetLength(0) - 2)

    End Sub

    ''' <summary>
    ''' Liga ou desliga um nó horizontal.
    ''' </summary>
    Public Sub Ligacao_Horizontal(ByRef Grid As Ladder)

        ' Evita deslocamento da caneta fora do Grid.
        If Grid.Linha < Grid.Linhas And _
           Grid.Coluna < Grid.Colunas - 1 Then

            ' Cria o espaço para adicionar o novo grupo.
            Dim Tamanho As Integer = Grid.Grupos.GetLength(0)
            ' A horizontal link joins a cell's own two nodes, so they differ by one. With 10
            ' columns, row 1, column 0 gives 10 and 11.
            ReDim Preserve Grid.Grupos(Tamanho)

            ' Adiona o nó.
            Grid.Grupos(Tamanho - 1).No1 = CShort((CShort((Grid.Linha * Grid.Colunas)) + Grid.Coluna))
            Grid.Grupos(Tamanho - 1).No2 = CShort((CShort((Grid.Linha * Grid.Colunas)) + Grid.Coluna) + 1S)
        End If
    End Sub

    ''' <summary>
    ''' Confere se uma linha está vazia.
    ''' </summary>
    ''' <param name="Linha_">
    ''' Linha que será verificada.
    ''' </param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Linha_Limpa(ByVal Linha_ As Integer, _
        ByRef Grid As Ladder) As Boolean

        For Coluna As Integer = 0 To Grid.Colunas - 1
            ' A row counts as clean only when every cell is NOP.
            If Grid.Simbolos(Coluna, Linha_).Tipo <> enuTipo_de_simbolo.NOP Then Return False
        Next

        Return True
    End Function

    ''' <summary>
    ''' Confere se uma linha possui parte de bloco.
    ''' </summary>
    ''' <param name="Linha_">
    ''' Linha que será verificada.
    ''' </param>
    ''' <returns>
    '''     -1: Não possui.
    '''     >-1: Número da linha com o bloco.
    ''' </returns>
    ''' <remarks></remarks>
    Public Function Linha_Com_Parte_de_Bloco(ByVal Linha_ As Integer, _
        ByRef Grid As Ladder) As Integer

        Dim Coluna_ As Short

        ' Procura as partes na linha.
        For Coluna As Integer = 0 To Grid.Colunas - 1
            If Grid.Simbolos(Coluna, Linha_).Tipo = enuTipo_de_simbolo.Parte_De_Bloco Then
                Coluna_ = CShort(Grid.Simbolos(Coluna, Linha_).No1 Mod Grid.Colunas)
                ' The row is decoded from the part's No1. With 10 columns, 42 gives row 4.
                Return CShort(Grid.Simbolos(Coluna, Linha_).No1 \ Grid.Colunas)
            End If
        Next

        ' Não há, retorna -1.
        Return -1
    End Function

    ''' <summary>
    ''' Exclui blocos da linha.
    ''' </summary>
    ''' <param name="Linha_">
    ''' Linha que será verificada.
    ''' </param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Exclui_Blocos_da_Linha(ByVal Linha_ As Integer, _
        ByRef Grid As Ladder)

        Dim Coluna As Integer
        Dim Coluna_ As Integer
        Dim Linha As Integer
        Dim LinhaBloco As Integer

        ' Procura as partes na linha.
        For Coluna = 0 To Grid.Colunas - 1

            ' Compara se é uma parte de bloco.
            If Grid.Simbolos(Coluna, Linha_).Tipo = enuTipo_de_simbolo.Parte_De_Bloco Then

                ' Compara se é o primeiro símbolo
                ' deste bloco.
                Coluna_ = CShort(Grid.Simbolos(Coluna, Linha_).No1 Mod Grid.Colunas)
                Linha = CShort(Grid.Simbolos(Coluna, Linha_).No1 \ Grid.Colunas)
                ' The loop bound is read once at entry, so resetting Altura to 1 in the first pass
                ' does not shorten the loop. The whole block column is blanked, top included.
                For LinhaBloco = Linha To Linha + Grid.Simbolos(Coluna_, Linha).Altura - 1
                    Grid.Simbolos(Coluna_, LinhaBloco).Tipo = 0
                    Grid.Simbolos(Coluna_, LinhaBloco).Classe = enuClasse_do_simbolo.NOP
                    Grid.Simbolos(Coluna_, LinhaBloco).NaoConecta = True
                    Grid.Simbolos(Coluna_, LinhaBloco).No1 = CShort(LinhaBloco * Grid.Colunas + Coluna_)
                    Grid.Simbolos(Coluna_, LinhaBloco).No2 = CShort(LinhaBloco * Grid.Colunas + Coluna_ + 1S)
                    Grid.Simbolos(Coluna_, LinhaBloco).Valor = CStr(0)
                    Grid.Simbolos(Coluna_, LinhaBloco).Altura = 1
                    Grid.Simbolos(Coluna_, LinhaBloco).Operandos = New Collection
                Next
            End If
        Next
    End Function

    Public Sub CTRL_C(ByVal Modo As enuModo_Copiar, _
        ByVal Coluna_ As Integer, _
        ByVal Linha_ As Integer, _
        ByRef Grid As Ladder)

        Select Case Modo

            ' Copia todas as linhas após a linha selecionada.
            Case enuModo_Copiar.Ate_o_fim
                CtrlC_Linhas(Linha_, Grid.Linhas - 1, Grid)

            Case enuModo_Copiar.Circuito
                ' This mode ignores Linha_ and starts from the cursor row.
                CtrlC_Circuito(Grid.Linha, Grid)

            Case enuModo_Copiar.Símbolo
                CtrlC_Simbolo(Coluna_, Linha_, Grid)

            Case enuModo_Copiar.Uma_Linha
                CtrlC_Linhas(Linha_, Linha_, Grid)

            Case enuModo_Copiar.Duas_Linhas
                CtrlC_Linhas(Linha_, Linha_ + 1, Grid)

            Case enuModo_Copiar.Tres_Linhas
                CtrlC_Linhas(Linha_, Linha_ + 2, Grid)

            Case enuModo_Copiar.Quatro_Linhas
                CtrlC_Linhas(Linha_, Linha_ + 3, Grid)

            Case enuModo_Copiar.Cinco_Linhas
                CtrlC_Linhas(Linha_, Linha_ + 4, Grid)

        End Select

    End Sub

    ''' <summary>
    ''' Copia um símbolo para a área de transferência.
    ''' </summary>
    ''' <param name="Coluna_">Coluna do símbolo</param>
    ''' <param name="Linha_">Número da linha</param>
    Private Sub CtrlC_Simbolo(ByVal Coluna_ As Integer, _
        ByVal Linha_ As Integer, _
        ByRef Grid As Ladder)

        ' Seta como objeto de cópia.
        ReDim Copiados(Grid.Colunas, 1)

        ' Reinicia com um símbolo em branco.
        Copiados(0, 0).Tipo = 0
        Copiados(0, 0).Classe = enuClasse_do_simbolo.NOP
        Copiados(0, 0).NaoConecta = False
        Copiados(0, 0).No1 = 0
        Copiados(0, 0).No2 = 0
        Copiados(0, 0).Valor = CStr(0)
        Copiados(0, 0).Altura = 0

        ' Copiados gets two rows and the symbol goes to (0, 0). GruposCopiados is left as it was.
        Copia_Simbolo(Copiados(0, 0), Grid.Simbolos(Coluna_, Linha_))

    End Sub

    ''' <summary>
    ''' Copia linhas para a àrea de transferência a partir
    ''' da linha inicial selecionada.
    ''' </summary>
    ''' <param name="LinhaInicial">Linha sobre a qual se começa.</param>
    ''' <param name="LinhaFinal">Linha  final da cópia.</param>
    ''' <remarks></remarks>
    Private Sub CtrlC_Linhas(ByVal LinhaInicial As Integer, _
        ByVal LinhaFinal As Integer, _
        ByRef Grid As Ladder)

        Dim Coluna As Integer
        Dim Linha As Integer

        ' Define o tamanho das linhas a serem copiadas.
        ReDim _
        Copiados(Grid.Colunas, _
            LinhaFinal - LinhaInicial)

        ' The clipboard starts again from one blank slot, which CopiaGruposDaLinha fills before
        ' appending the next.
        ReDim GruposCopiados(0)

        ' Copia as linhas de acordo com a quantidade selecionada.
        For Linha = LinhaInicial To LinhaFinal

            ' Confere se não passou do fim do diagrama.
            If Linha >= Grid.Linhas Then
                ' Rows past the diagram end keep their default values in Copiados.
                Exit For
            End If

            ' Percorre todas as colunas da linha.
            For Coluna = 0 To Grid.Colunas - 1

                ' Configura uma linha em branco no diagrama de cps
                Copiados(Coluna, _
                    Linha - LinhaInicial).Tipo = 0
                Copiados(Coluna, _
                        Linha - LinhaInicial).Classe = enuClasse_do_simbolo.NOP
                Copiados(Coluna, _
                        Linha - LinhaInicial).NaoConecta = False
                Copiados(Coluna, _
                        Linha - LinhaInicial).No1 = 0
                Copiados(Coluna, _
                        Linha - LinhaInicial).No2 = 0
                Copiados(Coluna, _
                        Linha - LinhaInicial).Valor = CStr(0)
                Copiados(Coluna, _
                    Linha - LinhaInicial).Altura = 1

                ' Copia_Simbolo keeps the source No1 and No2. Colar reads column 0's No1 to
                ' recover which row each copied line came from.
                Copia_Simbolo(Copiados(Coluna, _
                            Linha - LinhaInicial), _
                        Grid.Simbolos(Coluna, Linha))

            Next

            ' Copia os grupos de nós da linha.
            CopiaGruposDaLinha(Linha, Grid)

        Next
    End Sub

    ''' <summary>
    ''' Copia os grupos de nós de uma linha para
    ''' área de transferência de grupos.
    ''' </summary>
    ''' <param name="Linha_">Linha do diagrama possivelmente
    ''' com grupos.</param>
    ''' <remarks></remarks>
    Private Sub CopiaGruposDaLinha(ByVal Linha_ As Integer, _
        ByRef Grid As Ladder)

        Dim Grupo As Integer

        For Grupo = 0 To Grid.Grupos.GetLength(0) - 1
            ' Copia os grupos para a área de transferência
            ' de grupos.
            If CShort(Grid.Grupos(Grupo).No1 \ Grid.Colunas) = Linha_ Then
                ' This follows the same trailing-slot scheme as Grupos. After the resize, index
                ' Length - 2 is the old blank slot, and it receives the link.
                ReDim Preserve _
                    GruposCopiados(GruposCopiados.GetLength(0))

                GruposCopiados(GruposCopiados.GetLength(0) - 2). _
                    No1 = Grid.Grupos(Grupo).No1
                GruposCopiados(GruposCopiados.GetLength(0) - 2).No2 = Grid.Grupos(Grupo).No2

            End If
        Next

    End Sub

    ''' <summary>
    ''' Cola o conteúdo da área de transferência no diagrama.
    ''' </summary>
    ''' <param name="Coluna_">Coluna sobre a qual o símbolo
    ''' será inserido.</param>
    ''' <param name="Linha_">Linha sobre a qual o símbolo
    '''  será itserido.</param>
    Public Function Colar( _
        ByVal Coluna_ As Integer, _
        ByVal Linha_ As Integer, _
        ByVal Modo As enuModo_Copiar, _
        ByRef Grid As Ladder) As Boolean

        Dim Linha As Integer
        Dim Coluna As Integer

        Dim LinhaCopiada As Integer
        Dim GrupoCopiado As Integer
        Dim LinhaOriginal As Integer
        Dim LinhaGrupo As Integer
        Dim ColunaGrupo As Integer

        ' Symbol mode pastes Copiados(0, 0); an empty copied symbol with Tipo 0 changes nothing. A
        ' tall block needs Altura rows from the cursor down: with 8 rows and Altura 3, Grid.Linha
        ' must be 5 or less.
        If Modo = enuModo_Copiar.Símbolo Then

            ' Copia para o diagrama apenas se o símbolo não for vazio.
            If Copiados(0, 0).Tipo <> 0 Then

                ' Caso seja compatível com bloco.
                If Copiados(0, 0).Classe = enuClasse_do_simbolo.Bloco Then

                    ' Garante de não ultrapassar os limites da tabela.
                    If Grid.Linha < Grid.Linhas - (Copiados(0, 0).Altura - 1) Then

                        ' Coluna válida.
                        If Grid.Coluna < Grid.Colunas - 1 Then

                            ' Grid está sobre o fim da ligação horizontal.
                            ' É necessário desloca para dentro do laço do bloco de única
                            ' coluna de altura=1.
                            If Grid.Coluna = 0 Then

                                ' Cria a ligação de único elemento para dentro dela.
                                CriaLinhaH(Grid.Coluna, Grid.Linha, Grid)

                                ' Atualiza a ligação horizontal.
                                Ligacao_Horizontal(Grid)

                                ' Reconfigura a coluna de inserção.
                                Grid.Coluna = 1
                                ' VerificaAreaBloco reads column Coluna - 1, so a block at column
                                ' 0 moves to column 1, with a horizontal link drawn in column 0.
                                ' Coluna_ follows so the copy lands where the check was made.
                                Coluna_ = 1
                            End If

                            ' Confere se há espaço suficiente para inserir o
                            ' bloco.
                            If VerificaAreaBloco(Copiados(0, 0).Altura, Grid) Then

                                ' Completa com o conteúdo do símbolo.
                                Copia_Simbolo(Grid.Simbolos(Coluna_, Linha_), _
                                        Copiados(0, 0))

                                ' The pasted symbol still carries the numbers of the cell it was
                                ' copied from. Renumbering the row makes No1 and No2 match its new
                                ' position.
                                Refaz_Noz_Das_Linhas(Linha_, Linha_, _
                                    Grid)

                                ' Atualiza partes de bloco
                                Refaz_As_Partes_Dos_Blocos(0, Grid.Linhas, Grid)

                            Else

                                ' Coloca o bloco na próxima coluna, se houver espaço.
                                Grid.Coluna += 1S

                                ' Se não há espaço ainda, passa para a ligação horizontal
                                ' original.
                                If VerificaAreaBloco(Copiados(0, 0).Altura, Grid) And Grid.Coluna < Grid.Colunas - 1 Then

                                    ' Coloca o bloco normalmente.
                                    Grid.Coluna -= 1S

                                    ' Cria a ligação de único elemento para dentro dela.
                                    CriaLinhaH(Grid.Coluna, Grid.Linha, Grid)

                                    ' Atualiza a ligação horizontal.
                                    Ligacao_Horizontal(Grid)

                                    ' Completa com o conteúdo do símbolo.
                                    Grid.Coluna += 1S
                                    ' The block goes one column right, after a horizontal link in
                                    ' the original column.
                                    Copia_Simbolo(Grid.Simbolos(Grid.Coluna, Grid.Linha), _
                                            Copiados(0, 0))

                                    ' Renumbering gives the pasted symbol the numbers of its new
                                    ' cell.
                                    Refaz_Noz_Das_Linhas(Linha_, Linha_, _
                                        Grid)

                                    ' Atualiza partes de bloco
                                    Refaz_As_Partes_Dos_Blocos(0, Grid.Linhas, Grid)

                                    ' Atualiza as variáveis locais.
                                    Coluna_ = Grid.Coluna

                                Else
                                    ' Mostra mensagem de erro.
                                    MsgBox("Não há espaço para criar o bloco. Ele utiliza " & _
                                        Copiados(0, 0).Altura & " linhas de altura e 3 colunas de largura.", , "Aviso")
                                End If

                            End If
                        Else
                            ' Não é possível colocar nesta posição (última coluna).
                            MsgBox("Não é possível iserir um bloco na última coluna.", ,
                                "Aviso")
                        End If
                    Else
                        ' Não é possível colocar nesta posição (última linha)
                        MsgBox("Não é possível iserir um bloco na última linha.", ,
                            "Aviso")
                    End If
                Else

                    ' Completa com o conteúdo do símbolo.
                    Copia_Simbolo(Grid.Simbolos(Coluna_, Linha_), _
                            Copiados(0, 0))

                    ' The pasted symbol carries its source numbers until this renumbering.
                    Refaz_Noz_Das_Linhas(Linha_, Linha_, _
                        Grid)

                End If
            End If

        Else
            ' Copia as linhas
            ' Row 0 stays in place, as in Inserir_Linha.
            If Linha_ = 0 And Grid.Linhas > 1 Then Linha_ = 1
            For Linha = Linha_ To Linha_ + Copiados.GetLength(1) - 1

                ' Each copied row first gets a blank row. Its links are added after this call. The
                ' next iteration's insertion only moves links whose No1 lies in a later row, so
                ' links already pasted stay in place.
                Inserir_Linha(Linha, Grid)

                ' Copiados was sized with upper bound Grid.Colunas, so GetLength(0) - 1 equals the
                ' column count. This recovers the source row from the kept No1 of column 0. With
                ' 10 columns, No1 40 gives row 4.
                LinhaOriginal = Copiados(0, Linha - Linha_).No1 \ (Copiados.GetLength(0) - 1)

                ' Copia os símbolos.
                For Coluna = 0 To Grid.Colunas - 1
                    Copia_Simbolo(Grid.Simbolos(Coluna, Linha), _
                            Copiados(Coluna, Linha - Linha_))
                Next

                ' Copia os grupos de nós da linha.
                For LinhaCopiada = 0 To GruposCopiados.GetLength(0) - 1

                    ' This uses the same decoding as LinhaOriginal, so only links from this copied
                    ' line's source row are pasted with it.
                    LinhaGrupo = GruposCopiados(LinhaCopiada).No1 \ (Copiados.GetLength(0) - 1)
                    ColunaGrupo = GruposCopiados(LinhaCopiada).No1 Mod (Copiados.GetLength(0) - 1)

                    ' Se está na mesma linha.
                    If LinhaGrupo = LinhaOriginal Then

                        ' Cria um novo grupo.
                        ReDim Preserve _
                            Grid.Grupos(Grid.Grupos.GetLength(0))

                        ' Resgata a linha de origem do grupo e transfere para a nova linha.
                        If Linha >= LinhaOriginal Then
                            ' The link moves by whole rows from its source row to the paste row.
                            ' With 10 columns, link 24 to 34 copied from row 2 and pasted at row 5
                            ' gains 30 and becomes 54 to 64. Both branches give No + Colunas *
                            ' (Linha - LinhaOriginal).
                            Grid.Grupos(Grid.Grupos.GetLength(0) - 2).No1 = _
                                CShort(GruposCopiados(LinhaCopiada).No1 + (Grid.Colunas * (Linha - LinhaOriginal)))
                            Grid.Grupos(Grid.Grupos.GetLength(0) - 2).No2 = _
                                CShort(GruposCopiados(LinhaCopiada).No2 + (Grid.Colunas * (Linha - LinhaOriginal)))
                        Else
                            Grid.Grupos(Grid.Grupos.GetLength(0) - 2).No1 = _
                                CShort(GruposCopiados(LinhaCopiada).No1 - (Grid.Colunas * (LinhaOriginal - Linha)))
                            Grid.Grupos(Grid.Grupos.GetLength(0) - 2).No2 = _
                                CShort(GruposCopiados(LinhaCopiada).No2 - (Grid.Colunas * (LinhaOriginal - Linha)))
                        End If

                    End If
                Next

            Next

            ' Atualiza as linhas criadas.
            Refaz_Noz_Das_Linhas(Linha_, Linha_ + Copiados.GetLength(1) - 1, Grid)
            ' Parts are rebuilt over the whole diagram because pasted blocks can reach rows past
            ' the pasted range.
            Refaz_As_Partes_Dos_Blocos(0, Grid.Linhas, Grid)
        End If

        ' Nothing converts to False for a Boolean return, so the result is always False.
        Return Nothing
    End Function

    ''' <summary>
    ''' Verifica se há região clara para inserir um blcoo de determinada altura.
    ''' </summary>
    ''' <param name="Altura">Altura do novo bloco (2 ou 3)</param>
    ''' <param name="grid">Grid a ser checado</param>
    ''' <returns>True: Há região clara</returns>
    Private Function VerificaAreaBloco(ByVal Altura As Short, ByRef grid As Ladder) As Boolean

        ' The check runs around the cursor Grid.Coluna and Grid.Linha, not the paste arguments.
        ' The top cell must be free, and every lower row must be free in the columns on both
        ' sides, a width of three. Any height other than 2 or 3 falls through and returns False,
        ' the Boolean default.
        If Altura = 2 Then
            If grid.Simbolos(grid.Coluna, grid.Linha).Classe = enuClasse_do_simbolo.NOP AndAlso _
                grid.Simbolos(grid.Coluna, grid.Linha + 1S).Classe = enuClasse_do_simbolo.NOP AndAlso _
                grid.Simbolos(grid.Coluna - 1S, grid.Linha + 1S).Classe = enuClasse_do_simbolo.NOP AndAlso _
                grid.Simbolos(grid.Coluna + 1S, grid.Linha + 1S).Classe = enuClasse_do_simbolo.NOP Then
                Return True
            Else
                Return False
            End If

        ElseIf Altura = 3 Then
            If grid.Simbolos(grid.Coluna, grid.Linha).Classe = enuClasse_do_simbolo.NOP AndAlso _
                grid.Simbolos(grid.Coluna, grid.Linha + 1S).Classe = enuClasse_do_simbolo.NOP AndAlso _
                grid.Simbolos(grid.Coluna, grid.Linha + 2S).Classe = enuClasse_do_simbolo.NOP AndAlso _
                grid.Simbolos(grid.Coluna - 1S, grid.Linha + 1S).Classe = enuClasse_do_simbolo.NOP AndAlso _
                grid.Simbolos(grid.Coluna + 1S, grid.Linha + 1S).Classe = enuClasse_do_simbolo.NOP AndAlso _
                grid.Simbolos(grid.Coluna - 1S, grid.Linha + 2S).Classe = enuClasse_do_simbolo.NOP AndAlso _
                grid.Simbolos(grid.Coluna + 1S, grid.Linha + 2S).Classe = enuClasse_do_simbolo.NOP Then
                Return True
            Else
                Return False
            End If

        End If

    End Function


    ''' <summary>
    ''' This uses the same range rule as Inserir_Coluna, but searches links from column 0, so any
    ''' vertical link in a row counts.
    ''' </summary>
    Public Sub CtrlC_Circuito(ByVal Linha_ As Integer, _
        ByRef Grid As Ladder)

        Dim Coluna As Short
        Dim Linha As Short

        Dim Cima As Integer
        Dim Baixo As Integer

        ' Salva as primeiras linhas.
        Cima = Linha_
        ' Baixo starts at the cursor row; CTRL_C passes that same row as Linha_.
        Baixo = Grid.Linha

        ' Verifica a linha de partida.
        Linha = CShort(Linha_)
        Do While Linha - 1 > 0 And Busca_grupo(0, _
            Linha - 1, Grid)

            Linha -= 1S
            Cima = Linha
        Loop

        ' Verifica a última linha.
        Linha = CShort(Linha_)
        Do While Linha + 1 < Grid.Linhas And Busca_grupo(0, _
            Linha, Grid)

            Linha += 1S
            Baixo = Linha
        Loop

        ' Passa por todas as linhas a serem movidas.
        For Linha = CShort(Cima) To CShort(Baixo)

            ' Verifica elementos altos.
            For Coluna = 0 To Grid.Colunas - 1S
                If Grid.Simbolos(Coluna, Linha).Classe = enuClasse_do_simbolo.Bloco Then

                    ' Atualiza a última linha, se necessário.
                    If Grid.Simbolos(Coluna, Linha).Altura + (Linha - 1) > Baixo Then
                        Baixo = Grid.Simbolos(Coluna, Linha).Altura + Linha - 1
                    End If
                End If
            Next

        Next

        ' The copy covers the rows from the top of the circuit to the end of its tallest block.
        CtrlC_Linhas(Cima, Baixo, Grid)

    End Sub

    ''' <summary>
    ''' Blank rows are deleted from the bottom up, stopping at the first row with content; row 0 is
    ''' never removed.
    ''' </summary>
    Public Sub DescartaUltimasLinhas(ByRef Grid As Ladder)

        Dim LinhaOriginal As Integer = Grid.Linha

        ' Exclui quaisquer linhas ao fim.
        For Linha_ As Integer = Grid.Linhas - 1 To 1 Step -1
            ' Grid.Excluir_Linha takes no row argument, so the cursor row is set first.
            If Linha_Limpa(Linha_, Grid) = True Then

                ' Muda para realizar a deleção.
                Grid.Linha = CShort(Linha_)

                ' Apaga a linha.
                Grid.Excluir_Linha()

            Else
                Return
            End If
        Next

        ' Volta para sua posição original.
        Grid.Linha = CShort(LinhaOriginal)
    End Sub

End Module
