''' <summary>
''' Builds and removes the symbols of a ladder diagram stored in a Ladder grid, whose Simbolos array
''' is indexed by column then row and whose Coluna and Linha fields act as the cursor. Cria_bloco
''' checks the block's size and free space through VerificaAreaBloco. When needed it moves the
''' cursor right by one or two columns, lays horizontal links in the cells it skips, and then calls
''' Cria_Simbolo. Cria_Simbolo dispatches on the symbol type to a Cria routine and redraws the cell.
''' The creators fill Tipo, Classe, the node pair and usually a fresh 1-based Operandos collection,
''' and multi-row blocks mark the rows below with CriaParteDeBloco. Excluir_Simbolo chooses what to
''' undo from Classe, turning cells back into NOP and clearing related node groups; class NOP is the
''' only class the area test treats as free.
''' </summary>
Module modCriaSimbolos
    ''' <summary>
    ''' Cria blocos de vários tamanhos
    ''' </summary>
    Public Function Cria_bloco(ByVal Tipo As CLP.enuTipo_de_simbolo, ByVal Altura As Short, ByRef Grid As Ladder) As Boolean
        'Verifica se está na última coluna ou se tem espaço,
        'e insere uma colula caso seja possível
        'Return True se inseriu o bloco e False caso contrário
        Cria_bloco = False
        ' The block needs at least one column to its right, so it is refused when the cursor is
        ' already in the last column.
        If Grid.Coluna < Grid.Colunas - 1 Then
            ' Rows Linha to Linha + Altura - 1 must exist. With Linhas = 10 and Altura = 3, Linha
            ' must be below 8, so the block fills rows 7, 8 and 9 at most.
            If Grid.Linha < (Grid.Linhas - (Altura - 1)) Then
                ' só pode inserir um símbolo na primeira coluna se estiver tiver um adicional
                If Grid.Coluna = 0 Then
                    ' The move comes before the check because VerificaAreaBloco reads Coluna - 1,
                    ' which does not exist at column 0. In column 1 that neighbour is column 0.
                    Grid.Coluna += 1
                    ' At this point the test covers column 1 on the cursor row and columns 0, 1
                    ' and 2 on each lower row, because VerificaAreaBloco reads one column on each
                    ' side of the cursor on every row below. For Altura 2 at Linha 4 it reads
                    ' (1,4), (1,5), (0,5) and (2,5). Any one of them holding a class other than
                    ' NOP sends control to the Else branch and refuses the insert.
                    If VerificaAreaBloco(Altura, Grid) Then
                        ' Step back so the horizontal filler goes in column 0 and the block in
                        ' column 1.
                        Grid.Coluna -= 1
                        'cria uma ligação horizontal antes do símbolo
                        CriaLinhaH(Grid.Coluna, Grid.Linha, Grid)
                        ' Ligacao_Horizontal works on the grid's current cursor, so Grid.Coluna
                        ' has to point at the filler cell when it is called, not at the block
                        ' cell.
                        Ligacao_Horizontal(Grid)
                        ' On success Grid.Coluna is left on the block's column, so the caller sees
                        ' the cursor one column to the right of where it started.
                        Grid.Coluna += 1
                        'cria o símbolo
                        Cria_Simbolo(Tipo, Grid)
                        ' This is the only path of the column-0 branch that returns True. The
                        ' filler at (0, Linha) gets No2 = Linha * Colunas + 1, which equals the
                        ' block head's No1 at (1, Linha), so the two cells share a node and the
                        ' block is joined to the start of the rung.
                        Cria_bloco = True
                    Else
                        ' não há espaço para criar o símbolo
                        Grid.Coluna -= 1
                        ' On failure the cursor is put back where it was, so a refused insert does
                        ' not move the selection.
                        MsgBox("Não há espaço para criar o bloco. Ele utiliza " & Altura & " linhas de altura e 3 colunas de largura.", , "Aviso")
                    End If
                Else
                    'Se não estiver na primeria coluna, verifica se é possível a criação do bloco na coluna atual
                    If VerificaAreaBloco(Altura, Grid) Then
                        ' First choice: the block goes where the cursor is, with no filler.
                        Cria_Simbolo(Tipo, Grid)
                        ' The cursor does not move on this path. The head goes into the original
                        ' cell, which the area test has just shown to be NOP, and the function
                        ' returns True with Grid.Coluna unchanged.
                        Cria_bloco = True
                    Else
                        ' se não, tenta verificar se é possível criar o bloco sem sobrescrever a posição do retângulo
                        Grid.Coluna += 1
                        ' Second attempt, one column to the right. The block column must stay
                        ' below Colunas - 1 so that the cell to its right still exists.
                        If Grid.Coluna < (Grid.Colunas - 1) AndAlso VerificaAreaBloco(Altura, Grid) Then
                            ' The block fits one column to the right, so the original column
                            ' becomes the filler. CriaLinhaH overwrites that cell whatever it
                            ' held, including a contact and its operand collection. The first test
                            ' that failed does not say which checked cell was occupied, so the
                            ' original cell is not known to be free.
                            Grid.Coluna -= 1
                            'cria uma ligação horizontal antes do símbolo
                            CriaLinhaH(Grid.Coluna, Grid.Linha, Grid)
                            ' The cursor is on the filler column when this runs and moves to the
                            ' block column only afterwards. Swapping this call with the increment
                            ' below would run it with the cursor on the block's column instead.
                            Ligacao_Horizontal(Grid)
                            ' The cursor returns to the column that passed VerificaAreaBloco, the
                            ' original column plus one. It stays there after return, so the caller
                            ' sees Grid.Coluna one greater than before.
                            Grid.Coluna += 1
                            'cria o símbolo
                            Cria_Simbolo(Tipo, Grid)
                            ' Example with Colunas = 10, cursor at (4, 2) and Altura 2. Cell (4,2)
                            ' holds a contact, so the first test fails. With Coluna = 5 the test
                            ' reads (5,2), (5,3), (4,3) and (6,3). If all four are NOP, (4,2)
                            ' becomes Linha_H, (5,2) the block head and (5,3) its Parte_De_Bloco
                            ' marker, and the function returns True.
                            Cria_bloco = True
                        Else
                            ' Third and last attempt, two columns to the right of the original
                            ' cursor, with two horizontal fillers in front of the block.
                            Grid.Coluna += 1
                            ' Grid.Coluna is now two past the start. The bound is tested first,
                            ' and AndAlso stops there, so VerificaAreaBloco does not read a column
                            ' beyond the grid. With Colunas = 10 and a start at column 7, the
                            ' second attempt tests column 8 and the third tests column 9, which
                            ' fails 9 < 9, so the insert is refused.
                            If Grid.Coluna < (Grid.Colunas - 1) AndAlso VerificaAreaBloco(Altura, Grid) Then
                                ' Go back to the original column, which receives the first filler.
                                ' The next column receives the second filler and the one after it
                                ' gets the block.
                                Grid.Coluna -= 2
                                'cria uma ligação horizontal antes do símbolo
                                CriaLinhaH(Grid.Coluna, Grid.Linha, Grid)
                                ' Both fillers take consecutive node pairs from their positions.
                                ' With Colunas = 10, row 2 and a start at column 4, they hold
                                ' 24–25 and 25–26, and the head placed at column 6 starts at node
                                ' 26, so the chain of shared nodes runs unbroken from the original
                                ' cell to the block.
                                Ligacao_Horizontal(Grid)
                                ' The second filler goes in the cell one column right of the
                                ' start. Like the first, it is written whatever that cell held,
                                ' because the failed second attempt may have been caused by this
                                ' very cell.
                                Grid.Coluna += 1
                                'cria uma ligação horizontal antes do símbolo
                                CriaLinhaH(Grid.Coluna, Grid.Linha, Grid)
                                Ligacao_Horizontal(Grid)
                                ' After this increment the cursor is two columns right of where
                                ' the call began, and it is left there when the function returns
                                ' True.
                                Grid.Coluna += 1
                                ' cria o símbolo
                                Cria_Simbolo(Tipo, Grid)
                                ' This path leaves three cells changed on the cursor row: two
                                ' Linha_H fillers and the block head. Each row below the head also
                                ' gets a Parte_De_Bloco marker.
                                Cria_bloco = True
                            Else
                                ' não há espaço para criar o símbolo
                                Grid.Coluna -= 2
                                ' Grid.Coluna has been put back to the original column before this
                                ' message.
                                MsgBox("Não há espaço para criar o bloco. Ele utiliza " & Altura & " linhas de altura e 3 colunas de largura.", , "Aviso")
                            End If
                        End If
                    End If
                End If
            Else
                ' Reached when rows Linha to Linha + Altura - 1 do not all exist. No cell or
                ' cursor value has changed yet, and the function returns its initial False.
                MsgBox("Não é possível iserir um bloco na última linha.", , "Aviso")
            End If
        Else
            ' The last-column refusal comes before any row test. With Colunas = 10, a cursor at
            ' column 9 lands here; nothing is written and the result stays False.
            MsgBox("Não é possível iserir um bloco na última coluna.", , "Aviso")
        End If
    End Function
    ''' <summary>
    ''' Returns True only when every cell the block uses has class NOP. Only Altura 2 and 3 are tested.
    ''' Any other height falls through with the default False, so such a block is always refused.
    ''' </summary>
    Private Function VerificaAreaBloco(ByVal Altura As Short, ByRef grid As Ladder) As Boolean
        'Verifica se é possível inserir um bloco na posição atual
        'Verifica se as linhas abaixo já ocupadas
        'Obs. verifica apenas a largura referente à posição fixa do símbolo e seu valor
        If Altura = 2 Then
            ' On the top row only the block's own cell is tested, because the cells to its left
            ' and right are its input and output links on the rung. On the lower row the cells at
            ' Coluna - 1, Coluna and Coluna + 1 must all be free. This is the "3 colunas de
            ' largura" in the message.
            If grid.Simbolos(grid.Coluna, grid.Linha).Classe = CLP.enuClasse_do_simbolo.NOP AndAlso grid.Simbolos(grid.Coluna, grid.Linha + 1).Classe = CLP.enuClasse_do_simbolo.NOP AndAlso grid.Simbolos(grid.Coluna - 1, grid.Linha + 1).Classe = CLP.enuClasse_do_simbolo.NOP AndAlso grid.Simbolos(grid.Coluna + 1, grid.Linha + 1).Classe = CLP.enuClasse_do_simbolo.NOP Then
                ' AndAlso works left to right and stops at the first cell that is not NOP. If the
                ' head cell already holds a contact, none of the three cells on the lower row is
                ' read.
                VerificaAreaBloco = True
            Else
                ' False for any other class on those four cells, such as a Linha_H filler, a
                ' contact, a comment cell or a Parte_De_Bloco marker left by a neighbouring block.
                VerificaAreaBloco = False
            End If
        ElseIf Altura = 3 Then
            ' Same rule as height 2, extended to the third row: the top row tests one cell and
            ' each lower row tests three.
            If grid.Simbolos(grid.Coluna, grid.Linha).Classe = CLP.enuClasse_do_simbolo.NOP AndAlso grid.Simbolos(grid.Coluna, grid.Linha + 1).Classe = CLP.enuClasse_do_simbolo.NOP AndAlso grid.Simbolos(grid.Coluna, grid.Linha + 2).Classe = CLP.enuClasse_do_simbolo.NOP AndAlso grid.Simbolos(grid.Coluna - 1, grid.Linha + 1).Classe = CLP.enuClasse_do_simbolo.NOP AndAlso grid.Simbolos(grid.Coluna + 1, grid.Linha + 1).Classe = CLP.enuClasse_do_simbolo.NOP AndAlso grid.Simbolos(grid.Coluna - 1, grid.Linha + 2).Classe = CLP.enuClasse_do_simbolo.NOP AndAlso grid.Simbolos(grid.Coluna + 1, grid.Linha + 2).Classe = CLP.enuClasse_do_simbolo.NOP Then
                VerificaAreaBloco = True
            Else
                ' Rows Linha + 1 and Linha + 2 are read here without a bound of their own. The row
                ' test in Cria_bloco runs before this, so with Linhas = 8 and Altura 3 only Linha
                ' values up to 5 reach this branch, and rows 6 and 7 are the last ones read.
                VerificaAreaBloco = False
            End If
        End If
    End Function
    ''' <summary>
    ''' Fills the cell at the grid cursor according to Tipo and then redraws it. A Tipo that is not
    ''' listed leaves the cell unchanged.
    ''' </summary>
    Public Sub Cria_Simbolo(ByVal Tipo As CLP.enuTipo_de_simbolo, ByRef Grid As Ladder)
        'Cria os nós e o símbolo
        Select Case Tipo
            ' Each case passes the cursor cell, and the creator writes the head there. Block
            ' creators also write the rows below. No area test is made in this routine, so any
            ' caller that places a block needs to check the space first, as Cria_bloco does with
            ' VerificaAreaBloco.
            Case CLP.enuTipo_de_simbolo.NA
                ' NA and NF fill one cell and mark nothing below, so they can go in any column,
                ' including column 0.
                CriaNA(Grid.Coluna, Grid.Linha, Grid)
            Case CLP.enuTipo_de_simbolo.NF
                CriaNf(Grid.Coluna, Grid.Linha, Grid)
            Case CLP.enuTipo_de_simbolo.SAIDA
                ' A coil in column 0 would have nothing to its left to drive it, so it is refused
                ' here. The message is the only result.
                If Grid.Coluna > 0 Then
                    CriaBobina(Grid.Coluna, Grid.Linha, Grid)
                Else
                    MsgBox("Este símbolo não pode ser inserido na primeira coluna. Você deve inserir um símbolo antes.", MsgBoxStyle.Information, "Aviso")
                End If
            Case CLP.enuTipo_de_simbolo.Comentario
                ' A comment takes the whole row, so only the row is passed.
                CriaComnetario(Grid.Linha, Grid)
            ' Most block creators set Altura 2 and mark Linha + 1. REDE, PID and IHM set Altura 3
            ' and mark two rows, and ENDD marks none. The Altura the caller passed to Cria_bloco
            ' needs to match, or the area that was tested differs from the rows that get marked.
            Case CLP.enuTipo_de_simbolo.ADD
                CriaBlocoADD(Grid.Coluna, Grid.Linha, Grid)
            Case CLP.enuTipo_de_simbolo.CTU
                CriaBlocoCTU(Grid.Coluna, Grid.Linha, Grid)
            Case CLP.enuTipo_de_simbolo.CTD
                CriaBlocoCTD(Grid.Coluna, Grid.Linha, Grid)
            Case CLP.enuTipo_de_simbolo.DIV
                CriaBlocoDIV(Grid.Coluna, Grid.Linha, Grid)
            Case CLP.enuTipo_de_simbolo.EQ
                CriaBlocoEQ(Grid.Coluna, Grid.Linha, Grid)
            Case CLP.enuTipo_de_simbolo.GT
                CriaBlocoGT(Grid.Coluna, Grid.Linha, Grid)
            Case CLP.enuTipo_de_simbolo.LT
                CriaBlocoLT(Grid.Coluna, Grid.Linha, Grid)
            Case CLP.enuTipo_de_simbolo.MOVE
                CriaBlocoMOVE(Grid.Coluna, Grid.Linha, Grid)
            Case CLP.enuTipo_de_simbolo.MUL
                CriaBlocoMUL(Grid.Coluna, Grid.Linha, Grid)
            Case CLP.enuTipo_de_simbolo.REDE
                ' One of the three types whose creator marks both Linha + 1 and Linha + 2. The
                ' other two are PID and IHM.
                CriaBlocoNET(Grid.Coluna, Grid.Linha, Grid)
            Case CLP.enuTipo_de_simbolo.PID
                CriaBlocoPID(Grid.Coluna, Grid.Linha, Grid)
            Case CLP.enuTipo_de_simbolo.RSD
                CriaBlocoLeSD(Grid.Coluna, Grid.Linha, Grid)
            Case CLP.enuTipo_de_simbolo.RS
                CriaBlocoRS(Grid.Coluna, Grid.Linha, Grid)
            Case CLP.enuTipo_de_simbolo.IHM
                CriaBlocoIHM(Grid.Coluna, Grid.Linha, Grid)
            Case CLP.enuTipo_de_simbolo.SUBB
                CriaBlocoSUB(Grid.Coluna, Grid.Linha, Grid)
            Case CLP.enuTipo_de_simbolo.TOF
                CriaBlocoTOFF(Grid.Coluna, Grid.Linha, Grid)
            Case CLP.enuTipo_de_simbolo.TON
                CriaBlocoTON(Grid.Coluna, Grid.Linha, Grid)
            Case CLP.enuTipo_de_simbolo.WSD
                CriaBlocoGravaSD(Grid.Coluna, Grid.Linha, Grid)
            Case CLP.enuTipo_de_simbolo.CAL
                CriaBlocoCALL(Grid.Coluna, Grid.Linha, Grid)
            Case CLP.enuTipo_de_simbolo.ENDD
                ' ENDD is the only block here with Altura 1. Nothing below it is marked, and
                ' deleting it later goes through ApagaBloco_UmaLinha.
                CriaBlocoEND(Grid.Coluna, Grid.Linha, Grid)
            Case CLP.enuTipo_de_simbolo.BIT
                CriaBlocoBIT(Grid.Coluna, Grid.Linha, Grid)
            Case CLP.enuTipo_de_simbolo.MOVX
                CriaBlocoMoveX(Grid.Coluna, Grid.Linha, Grid)
            Case CLP.enuTipo_de_simbolo.PULSO
                ' PULSO has a single operand but still takes two rows, so the cell under the
                ' cursor must be free before this runs.
                CriaBlocoPULSO(Grid.Coluna, Grid.Linha, Grid)
        End Select
        'Desenha os nós e o símbolo
        Desenha_Uma_Ligacao(Grid.Coluna, Grid.Linha, Grid)
        ' Only the cursor cell is passed to the drawing calls. The Parte_De_Bloco rows below a
        ' block are not drawn by this routine.
        Desenha_simbolo(Grid.Coluna, Grid.Linha, Grid)
        ' This call and the two drawing calls above it run for every Tipo, including when the
        ' Select did not change the cell.
        Habilita_Propriedade(Grid)
    End Sub
#Region "Cria nós, simbolos e linhas verticais"
    ''' <summary>
    ''' Writes an NA contact into one cell: class Contato, one operand and height 1. Only the fields
    ''' assigned here are replaced; Valor, which this routine does not set, keeps whatever the cell
    ''' held before.
    ''' </summary>
    Public Sub CriaNA(ByVal Coluna_ As Short, ByVal Linha_ As Short, ByRef Grid As Ladder)
        'Criar um Nó Auxiliar e seu símbolo
        With Grid
            ' Símbolo
            .Simbolos(Coluna_, Linha_).Tipo = CLP.enuTipo_de_simbolo.NA
            ' Classe Contato sends this cell to the Contato, Saida and NOP branch of
            ' Excluir_Simbolo, where it is turned back into NOP in place.
            .Simbolos(Coluna_, Linha_).Classe = CLP.enuClasse_do_simbolo.Contato
            .Simbolos(Coluna_, Linha_).NaoConecta = False
            ' Declarações de nós
            .Simbolos(Coluna_, Linha_).No1 = (Linha_ * .Colunas) + Coluna_
            ' With Colunas = 10, cell (3, 2) gets No1 = 23 and No2 = 24, and its right neighbour
            ' (4, 2) starts at 24, so neighbouring cells on a row share a node. At the last column
            ' No2 runs into the next row: (9, 2) ends at 30, which is the No1 of (0, 3).
            .Simbolos(Coluna_, Linha_).No2 = (Linha_ * .Colunas) + Coluna_ + 1
            .Simbolos(Coluna_, Linha_).Altura = 1
            ' Operandos
            Dim op As New CLP.clsOperando
            ' A contact has a single operand. It accepts the same data types for NA and NF.
            op.Nome = "Op1"
            ' The five allowed types are added in this order. CriaNf uses the same list, while the
            ' coil operand lacks Entradas_Digitais and Bits_do_sistema.
            op.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Entradas_Digitais, Nothing, Nothing, Nothing)
            op.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Saidas_Digitais, Nothing, Nothing, Nothing)
            op.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_bits, Nothing, Nothing, Nothing)
            op.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_bits_retentivos, Nothing, Nothing, Nothing)
            op.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Bits_do_sistema, Nothing, Nothing, Nothing)
            ' Every operand created in this module starts with Valor "?" and gets no other
            ' default.
            op.Valor = "?"
            ' Assigning a new Collection discards any operands the cell held before, so creating a
            ' symbol over an old one drops its operand values.
            .Simbolos(Coluna_, Linha_).Operandos = New Collection
            ' Collection.Add appends, so this operand is item 1 of the 1-based collection.
            .Simbolos(Coluna_, Linha_).Operandos.Add(op)
        End With
    End Sub
    ''' <summary>
    ''' Same as CriaNA except for Tipo. Node numbering and operand types are identical.
    ''' </summary>
    Public Sub CriaNf(ByVal Coluna_ As Short, ByVal Linha_ As Short, ByRef Grid As Ladder)
        'Criar um Nó Auxiliar Invertido e seu símbolo  |/|
        With Grid
            ' Símbolo
            .Simbolos(Coluna_, Linha_).Tipo = CLP.enuTipo_de_simbolo.NF
            ' Classe is Contato, as in CriaNA, so Excluir_Simbolo handles NA and NF cells the same
            ' way. Only Tipo tells them apart.
            .Simbolos(Coluna_, Linha_).Classe = CLP.enuClasse_do_simbolo.Contato
            .Simbolos(Coluna_, Linha_).NaoConecta = False
            ' Declarações de nós
            .Simbolos(Coluna_, Linha_).No1 = (Linha_ * .Colunas) + Coluna_
            ' Same formula as CriaNA, so replacing an NA with an NF in the same cell keeps the
            ' nodes the rung already uses.
            .Simbolos(Coluna_, Linha_).No2 = (Linha_ * .Colunas) + Coluna_ + 1
            .Simbolos(Coluna_, Linha_).Altura = 1
            ' Operandos
            Dim op As New CLP.clsOperando
            op.Nome = "Op1"
            op.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Entradas_Digitais, Nothing, Nothing, Nothing)
            op.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Saidas_Digitais, Nothing, Nothing, Nothing)
            op.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_bits, Nothing, Nothing, Nothing)
            op.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_bits_retentivos, Nothing, Nothing, Nothing)
            op.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Bits_do_sistema, Nothing, Nothing, Nothing)
            op.Valor = "?"
            .Simbolos(Coluna_, Linha_).Operandos = New Collection
            .Simbolos(Coluna_, Linha_).Operandos.Add(op)
        End With
    End Sub
    ''' <summary>
    ''' Same layout as a contact, but the operand excludes Q1 and bit_de_registro_de_status, so a
    ''' coil cannot write to them.
    ''' </summary>
    Public Sub CriaBobina(ByVal Coluna_ As Short, ByVal Linha_ As Short, ByRef Grid As Ladder)
        'Criar um Nó de Bobina e seu símbolo  ( )
        With Grid
            ' Símbolo
            .Simbolos(Coluna_, Linha_).Tipo = CLP.enuTipo_de_simbolo.SAIDA
            ' Classe Saida differs from the contacts, but Excluir_Simbolo lists Saida with Contato
            ' and turns either into NOP in place.
            .Simbolos(Coluna_, Linha_).Classe = CLP.enuClasse_do_simbolo.Saida
            .Simbolos(Coluna_, Linha_).NaoConecta = False
            ' Declarações de nós
            .Simbolos(Coluna_, Linha_).No1 = (Linha_ * .Colunas) + Coluna_
            .Simbolos(Coluna_, Linha_).No2 = (Linha_ * .Colunas) + Coluna_ + 1
            .Simbolos(Coluna_, Linha_).Altura = 1
            ' Operandos
            Dim op As New CLP.clsOperando
            op.Nome = "Op1"
            ' Only three types are allowed here. Entradas_Digitais and Bits_do_sistema, which a
            ' contact operand lists, are not among them.
            op.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Saidas_Digitais, Nothing, Nothing, Nothing)
            op.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_bits, Nothing, Nothing, Nothing)
            op.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_bits_retentivos, Nothing, Nothing, Nothing)
            op.Valor = "?"
            .Simbolos(Coluna_, Linha_).Operandos = New Collection
            .Simbolos(Coluna_, Linha_).Operandos.Add(op)
        End With
    End Sub
    ''' <summary>
    ''' Cria espaço em modo Nós de Passagem
    ''' </summary>
    Public Sub CriaNOP(ByVal Coluna_ As Short, ByVal Linha_ As Short, ByRef Grid As Ladder)
        ' A pass-through cell keeps its node pair, so the rung stays connected through it.
        With Grid
            ' Used both for empty cells and to undo a symbol. A former Parte_De_Bloco cell gets
            ' its own position nodes back instead of the head's No1 and the 0 in No2.
            .Simbolos(Coluna_, Linha_).Tipo = CLP.enuTipo_de_simbolo.NOP
            ' Class NOP is what VerificaAreaBloco treats as free, so NOP cells can be covered by
            ' a new block.
            .Simbolos(Coluna_, Linha_).Classe = CLP.enuClasse_do_simbolo.NOP
            .Simbolos(Coluna_, Linha_).NaoConecta = False
            .Simbolos(Coluna_, Linha_).No1 = (Linha_ * .Colunas) + Coluna_
            .Simbolos(Coluna_, Linha_).No2 = (Linha_ * .Colunas) + Coluna_ + 1
            ' Valor goes back to 0. When Excluir_Simbolo resets a comment row, this also replaces
            ' the text that CriaComnetario stored in column 0.
            .Simbolos(Coluna_, Linha_).Valor = 0
            .Simbolos(Coluna_, Linha_).Altura = 1
            ' An empty collection, so a NOP cell has zero operands.
            .Simbolos(Coluna_, Linha_).Operandos = New Collection
        End With
    End Sub
    ''' <summary>
    ''' Writes a horizontal link into one cell, with no operands. Cria_bloco places these as fillers
    ''' before a shifted block. Excluir_Simbolo reads their No1 and No2 to find the matching node
    ''' group before turning the cell back into NOP.
    ''' </summary>
    Public Sub CriaLinhaH(ByVal Coluna_ As Short, ByVal Linha_ As Short, ByRef Grid As Ladder)
        'Criar a linha horizontal (sem operandos)
        With Grid
            ' Símbolo
            .Simbolos(Coluna_, Linha_).NaoConecta = False
            ' Class Linha is not NOP, so a filler link placed by Cria_bloco blocks later
            ' block inserts on that cell.
            .Simbolos(Coluna_, Linha_).Tipo = CLP.enuTipo_de_simbolo.Linha_H
            .Simbolos(Coluna_, Linha_).Classe = CLP.enuClasse_do_simbolo.Linha
            ' Same position formula as the one-cell symbols, so a filler at (4, 2) with Colunas =
            ' 10 spans nodes 24 and 25 and meets the No1 of the cell to its right.
            .Simbolos(Coluna_, Linha_).No1 = (Linha_ * .Colunas) + Coluna_
            .Simbolos(Coluna_, Linha_).No2 = (Linha_ * .Colunas) + Coluna_ + 1
            .Simbolos(Coluna_, Linha_).Altura = 1
            .Simbolos(Coluna_, Linha_).Operandos = New Collection
        End With
    End Sub
    ''' <summary>
    ''' A comment covers every column of the row, so VerificaAreaBloco refuses any block whose lower
    ''' rows would reach this row.
    ''' </summary>
    Public Sub CriaComnetario(ByVal Linha_ As Short, ByRef Grid As Ladder)
        ' i is a Byte, so this loop works only while Colunas is at most 256.
        For i As Byte = 0 To Grid.Colunas - 1
            ' NaoConecta True and nodes 0 keep comment cells out of the rung.
            Grid.Simbolos(i, Linha_).NaoConecta = True
            ' Tipo and Classe are set on every column of the row. A delete from any column
            ' therefore finds class Comentario and clears the whole row.
            Grid.Simbolos(i, Linha_).Tipo = CLP.enuTipo_de_simbolo.Comentario
            Grid.Simbolos(i, Linha_).Classe = CLP.enuClasse_do_simbolo.Comentario
            ' Both nodes are 0 on every comment cell, the same values a block marker stores in
            ' No2. A node search for 0 matches these cells.
            Grid.Simbolos(i, Linha_).No1 = 0
            Grid.Simbolos(i, Linha_).No2 = 0
            Grid.Simbolos(i, Linha_).Altura = 1
            Grid.Simbolos(i, Linha_).Operandos = New Collection
        Next
        ' The comment text is kept only in column 0. The other cells of the row only reserve
        ' space.
        Grid.Simbolos(0, Linha_).Valor = "Comentário"
    End Sub
#End Region
#Region "Cria blocos "
    ''' <summary>
    ''' Cria o bloco de soma com alguns operandos
    ''' </summary>
    Public Sub CriaBlocoADD(ByVal Coluna_ As Short, ByVal Linha_ As Short, ByRef Grid As Ladder)
        ' ADD block, 2 rows high: Op1 and Op2 are the inputs and Op3 the result. The Collection is
        ' 1-based, so Op1 is item 1.
        With Grid
            ' Símbolo
            .Simbolos(Coluna_, Linha_).Tipo = CLP.enuTipo_de_simbolo.ADD
            ' Classe Bloco sends this cell to the Altura switch in Excluir_Simbolo, and the Altura
            ' set below decides how many rows are cleared.
            .Simbolos(Coluna_, Linha_).Classe = CLP.enuClasse_do_simbolo.Bloco
            .Simbolos(Coluna_, Linha_).NaoConecta = False
            ' Declarações de nós
            .Simbolos(Coluna_, Linha_).No1 = (Linha_ * .Colunas) + Coluna_
            .Simbolos(Coluna_, Linha_).No2 = (Linha_ * .Colunas) + Coluna_ + 1
            .Simbolos(Coluna_, Linha_).Valor = 0
            ' Altura must match the number of rows marked below by CriaParteDeBloco.
            ' Excluir_Simbolo also reads it to know how many rows to clear.
            .Simbolos(Coluna_, Linha_).Altura = 2
            ' Operandos
            Dim op1 As New CLP.clsOperando
            ' The order of the Add calls further down gives the operand indexes: Op1 is item 1,
            ' Op2 item 2 and Op3 item 3.
            op1.Nome = "Op1"
            op1.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_8_bits, Nothing, Nothing, Nothing)
            op1.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_8_bits_retentivos, Nothing, Nothing, Nothing)
            op1.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_16_bits, Nothing, Nothing, Nothing)
            op1.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_retentivas_16_bits, Nothing, Nothing, Nothing)
            op1.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_32_bits_unsigned, Nothing, Nothing, Nothing)
            op1.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_retentivas_32_bits_unsigned, Nothing, Nothing, Nothing)
            op1.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Entradas_Analogicas, Nothing, Nothing, Nothing)
            op1.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Saidas_Analogicas, Nothing, Nothing, Nothing)
            op1.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Constante, Nothing, Nothing, Nothing)
            ' 2 ^ 16 is computed as a Double: VMax = 65536 and VMin = -65536.
            op1.VMax = 2 ^ 16
            op1.VMin = -(2 ^ 16)
            op1.Valor = "?"
            Dim op2 As New CLP.clsOperando
            op2.Nome = "Op2"
            op2.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_8_bits, Nothing, Nothing, Nothing)
            op2.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_8_bits_retentivos, Nothing, Nothing, Nothing)
            op2.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_16_bits, Nothing, Nothing, Nothing)
            op2.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_retentivas_16_bits, Nothing, Nothing, Nothing)
            op2.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_32_bits_unsigned, Nothing, Nothing, Nothing)
            op2.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_retentivas_32_bits_unsigned, Nothing, Nothing, Nothing)
            op2.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Entradas_Analogicas, Nothing, Nothing, Nothing)
            op2.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Saidas_Analogicas, Nothing, Nothing, Nothing)
            op2.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Constante, Nothing, Nothing, Nothing)
            op2.VMax = 2 ^ 16
            op2.VMin = -(2 ^ 16)
            op2.Valor = "?"
            ' Op3 accepts neither acumulador nor indice_de_tabela_de_comandos, and gets no VMax or
            ' VMin.
            Dim op3 As New CLP.clsOperando
            ' Op3 drops Entradas_Analogicas and Constante from the input list and keeps the six
            ' memory types and Saidas_Analogicas, so a constant or an analog input cannot be
            ' chosen as the result.
            op3.Nome = "Op3"
            op3.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_8_bits, Nothing, Nothing, Nothing)
            op3.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_8_bits_retentivos, Nothing, Nothing, Nothing)
            op3.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_16_bits, Nothing, Nothing, Nothing)
            op3.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_retentivas_16_bits, Nothing, Nothing, Nothing)
            op3.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_32_bits_unsigned, Nothing, Nothing, Nothing)
            op3.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_retentivas_32_bits_unsigned, Nothing, Nothing, Nothing)
            op3.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Saidas_Analogicas, Nothing, Nothing, Nothing)
            op3.Valor = "?"
            .Simbolos(Coluna_, Linha_).Operandos = New Collection
            ' Inside With Grid, the Grid.Simbolos and .Simbolos forms name the same array, so all
            ' three Adds go to the collection created on the line above.
            Grid.Simbolos(Coluna_, Linha_).Operandos.Add(op1)
            Grid.Simbolos(Coluna_, Linha_).Operandos.Add(op2)
            Grid.Simbolos(Coluna_, Linha_).Operandos.Add(op3)
            ' The row below is marked as part of this block and points back to its No1, so area
            ' checks see it as occupied.
            CriaParteDeBloco(Coluna_, Linha_ + 1, Grid.Simbolos(Coluna_, Linha_).No1, Grid)
        End With
    End Sub
    ''' <summary>
    ''' DIV block, same layout as ADD. Here Op3 also accepts acumulador.
    ''' </summary>
    Public Sub CriaBlocoDIV(ByVal Coluna_ As Short, ByVal Linha_ As Short, ByRef Grid As Ladder)
        'Criar um bloco DIV
        With Grid
            ' Símbolo
            .Simbolos(Coluna_, Linha_).Tipo = CLP.enuTipo_de_simbolo.DIV
            ' Same head fields as ADD: class Bloco, Altura 2 and nodes from position. Only Tipo
            ' and the Op3 list set DIV apart.
            .Simbolos(Coluna_, Linha_).Classe = CLP.enuClasse_do_simbolo.Bloco
            .Simbolos(Coluna_, Linha_).NaoConecta = False
            ' Declarações de nós
            .Simbolos(Coluna_, Linha_).No1 = (Linha_ * .Colunas) + Coluna_
            .Simbolos(Coluna_, Linha_).No2 = (Linha_ * .Colunas) + Coluna_ + 1
            .Simbolos(Coluna_, Linha_).Valor = 0
            .Simbolos(Coluna_, Linha_).Altura = 2
            ' Operandos
            Dim op1 As New CLP.clsOperando
            op1.Nome = "Op1"
            op1.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_8_bits, Nothing, Nothing, Nothing)
            op1.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_8_bits_retentivos, Nothing, Nothing, Nothing)
            op1.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_16_bits, Nothing, Nothing, Nothing)
            op1.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_retentivas_16_bits, Nothing, Nothing, Nothing)
            op1.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_32_bits_unsigned, Nothing, Nothing, Nothing)
            op1.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_retentivas_32_bits_unsigned, Nothing, Nothing, Nothing)
            op1.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Entradas_Analogicas, Nothing, Nothing, Nothing)
            op1.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Saidas_Analogicas, Nothing, Nothing, Nothing)
            op1.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Constante, Nothing, Nothing, Nothing)
            op1.VMax = 2 ^ 16
            op1.VMin = -(2 ^ 16)
            op1.Valor = "?"
            Dim op2 As New CLP.clsOperando
            op2.Nome = "Op2"
            op2.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_8_bits, Nothing, Nothing, Nothing)
            op2.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_8_bits_retentivos, Nothing, Nothing, Nothing)
            op2.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_16_bits, Nothing, Nothing, Nothing)
            op2.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_retentivas_16_bits, Nothing, Nothing, Nothing)
            op2.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_32_bits_unsigned, Nothing, Nothing, Nothing)
            op2.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_retentivas_32_bits_unsigned, Nothing, Nothing, Nothing)
            op2.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Entradas_Analogicas, Nothing, Nothing, Nothing)
            op2.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Saidas_Analogicas, Nothing, Nothing, Nothing)
            op2.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Constante, Nothing, Nothing, Nothing)
            op2.VMax = 2 ^ 16
            op2.VMin = -(2 ^ 16)
            op2.Valor = "?"
            Dim op3 As New CLP.clsOperando
            op3.Nome = "Op3"
            op3.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_8_bits, Nothing, Nothing, Nothing)
            op3.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_8_bits_retentivos, Nothing, Nothing, Nothing)
            op3.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_16_bits, Nothing, Nothing, Nothing)
            op3.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_retentivas_16_bits, Nothing, Nothing, Nothing)
            op3.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_32_bits_unsigned, Nothing, Nothing, Nothing)
            op3.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_retentivas_32_bits_unsigned, Nothing, Nothing, Nothing)
            ' Op3 here also lists Entradas_Analogicas, which the ADD, MUL and SUB results do not
            ' accept.
            op3.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Entradas_Analogicas, Nothing, Nothing, Nothing)
            op3.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Saidas_Analogicas, Nothing, Nothing, Nothing)
            op3.Valor = "?"
            .Simbolos(Coluna_, Linha_).Operandos = New Collection
            .Simbolos(Coluna_, Linha_).Operandos.Add(op1)
            Grid.Simbolos(Coluna_, Linha_).Operandos.Add(op2)
            Grid.Simbolos(Coluna_, Linha_).Operandos.Add(op3)
            ' Writes the marker at (Coluna_, Linha_ + 1) with no bounds check. When Cria_bloco is
            ' the caller, its row test has already made sure that row exists.
            CriaParteDeBloco(Coluna_, Linha_ + 1, Grid.Simbolos(Coluna_, Linha_).No1, Grid)
        End With
    End Sub
    ''' <summary>
    ''' MUL block, same operands as ADD. Op3 accepts neither acumulador nor
    ''' indice_de_tabela_de_comandos.
    ''' </summary>
    Public Sub CriaBlocoMUL(ByVal Coluna_ As Short, ByVal Linha_ As Short, ByRef Grid As Ladder)
        'Criar um bloco MUL
        With Grid
            ' Símbolo
            .Simbolos(Coluna_, Linha_).Tipo = CLP.enuTipo_de_simbolo.MUL
            ' Same class, nodes and height as ADD. The operand lists match ADD entry for entry.
            .Simbolos(Coluna_, Linha_).Classe = CLP.enuClasse_do_simbolo.Bloco
            .Simbolos(Coluna_, Linha_).NaoConecta = False
            ' Declarações de nós
            .Simbolos(Coluna_, Linha_).No1 = (Linha_ * .Colunas) + Coluna_
            .Simbolos(Coluna_, Linha_).No2 = (Linha_ * .Colunas) + Coluna_ + 1
            .Simbolos(Coluna_, Linha_).Valor = 0
            .Simbolos(Coluna_, Linha_).Altura = 2
            ' Operandos
            Dim op1 As New CLP.clsOperando
            op1.Nome = "Op1"
            op1.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_8_bits, Nothing, Nothing, Nothing)
            op1.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_8_bits_retentivos, Nothing, Nothing, Nothing)
            op1.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_16_bits, Nothing, Nothing, Nothing)
            op1.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_retentivas_16_bits, Nothing, Nothing, Nothing)
            op1.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_32_bits_unsigned, Nothing, Nothing, Nothing)
            op1.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_retentivas_32_bits_unsigned, Nothing, Nothing, Nothing)
            op1.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Entradas_Analogicas, Nothing, Nothing, Nothing)
            op1.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Saidas_Analogicas, Nothing, Nothing, Nothing)
            op1.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Constante, Nothing, Nothing, Nothing)
            op1.VMax = 2 ^ 16
            op1.VMin = -(2 ^ 16)
            op1.Valor = "?"
            Dim op2 As New CLP.clsOperando
            op2.Nome = "Op2"
            op2.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_8_bits, Nothing, Nothing, Nothing)
            op2.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_8_bits_retentivos, Nothing, Nothing, Nothing)
            op2.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_16_bits, Nothing, Nothing, Nothing)
            op2.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_retentivas_16_bits, Nothing, Nothing, Nothing)
            op2.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_32_bits_unsigned, Nothing, Nothing, Nothing)
            op2.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_retentivas_32_bits_unsigned, Nothing, Nothing, Nothing)
            op2.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Entradas_Analogicas, Nothing, Nothing, Nothing)
            op2.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Saidas_Analogicas, Nothing, Nothing, Nothing)
            op2.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Constante, Nothing, Nothing, Nothing)
            op2.VMax = 2 ^ 16
            op2.VMin = -(2 ^ 16)
            op2.Valor = "?"
            Dim op3 As New CLP.clsOperando
            op3.Nome = "Op3"
            op3.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_8_bits, Nothing, Nothing, Nothing)
            op3.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_8_bits_retentivos, Nothing, Nothing, Nothing)
            op3.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_16_bits, Nothing, Nothing, Nothing)
            op3.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_retentivas_16_bits, Nothing, Nothing, Nothing)
            op3.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_32_bits_unsigned, Nothing, Nothing, Nothing)
            op3.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_retentivas_32_bits_unsigned, Nothing, Nothing, Nothing)
            ' As in ADD and SUB, the result list ends with Saidas_Analogicas and has no Constante.
            op3.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Saidas_Analogicas, Nothing, Nothing, Nothing)
            op3.Valor = "?"
            .Simbolos(Coluna_, Linha_).Operandos = New Collection
            .Simbolos(Coluna_, Linha_).Operandos.Add(op1)
            Grid.Simbolos(Coluna_, Linha_).Operandos.Add(op2)
            Grid.Simbolos(Coluna_, Linha_).Operandos.Add(op3)
            CriaParteDeBloco(Coluna_, Linha_ + 1, Grid.Simbolos(Coluna_, Linha_).No1, Grid)
        End With
    End Sub
    ''' <summary>
    ''' SUB block, same operands as ADD.
    ''' </summary>
    Public Sub CriaBlocoSUB(ByVal Coluna_ As Short, ByVal Linha_ As Short, ByRef Grid As Ladder)
        'Criar um bloco SUB
        With Grid
            ' Símbolo
            .Simbolos(Coluna_, Linha_).Tipo = CLP.enuTipo_de_simbolo.SUBB
            ' Only Tipo separates this head from ADD. Any change to the shared operand lists has
            ' to be repeated in all four arithmetic creators.
            .Simbolos(Coluna_, Linha_).Classe = CLP.enuClasse_do_simbolo.Bloco
            .Simbolos(Coluna_, Linha_).NaoConecta = False
            ' Declarações de nós
            .Simbolos(Coluna_, Linha_).No1 = (Linha_ * .Colunas) + Coluna_
            .Simbolos(Coluna_, Linha_).No2 = (Linha_ * .Colunas) + Coluna_ + 1
            .Simbolos(Coluna_, Linha_).Valor = 0
            .Simbolos(Coluna_, Linha_).Altura = 2
            ' Operandos
            Dim op1 As New CLP.clsOperando
            op1.Nome = "Op1"
            op1.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_8_bits, Nothing, Nothing, Nothing)
            op1.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_8_bits_retentivos, Nothing, Nothing, Nothing)
            op1.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_16_bits, Nothing, Nothing, Nothing)
            op1.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_retentivas_16_bits, Nothing, Nothing, Nothing)
            op1.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_32_bits_unsigned, Nothing, Nothing, Nothing)
            op1.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_retentivas_32_bits_unsigned, Nothing, Nothing, Nothing)
            op1.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Entradas_Analogicas, Nothing, Nothing, Nothing)
            op1.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Saidas_Analogicas, Nothing, Nothing, Nothing)
            op1.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Constante, Nothing, Nothing, Nothing)
            op1.VMax = 2 ^ 16
            op1.VMin = -(2 ^ 16)
            op1.Valor = "?"
            Dim op2 As New CLP.clsOperando
            op2.Nome = "Op2"
            op2.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_8_bits, Nothing, Nothing, Nothing)
            op2.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_8_bits_retentivos, Nothing, Nothing, Nothing)
            op2.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_16_bits, Nothing, Nothing, Nothing)
            op2.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_retentivas_16_bits, Nothing, Nothing, Nothing)
            op2.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_32_bits_unsigned, Nothing, Nothing, Nothing)
            op2.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_retentivas_32_bits_unsigned, Nothing, Nothing, Nothing)
            op2.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Entradas_Analogicas, Nothing, Nothing, Nothing)
            op2.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Saidas_Analogicas, Nothing, Nothing, Nothing)
            op2.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Constante, Nothing, Nothing, Nothing)
            op2.VMax = 2 ^ 16
            op2.VMin = -(2 ^ 16)
            op2.Valor = "?"
            Dim op3 As New CLP.clsOperando
            op3.Nome = "Op3"
            op3.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_8_bits, Nothing, Nothing, Nothing)
            op3.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_8_bits_retentivos, Nothing, Nothing, Nothing)
            op3.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_16_bits, Nothing, Nothing, Nothing)
            op3.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_retentivas_16_bits, Nothing, Nothing, Nothing)
            op3.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_32_bits_unsigned, Nothing, Nothing, Nothing)
            op3.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_retentivas_32_bits_unsigned, Nothing, Nothing, Nothing)
            op3.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Saidas_Analogicas, Nothing, Nothing, Nothing)
            op3.Valor = "?"
            .Simbolos(Coluna_, Linha_).Operandos = New Collection
            .Simbolos(Coluna_, Linha_).Operandos.Add(op1)
            Grid.Simbolos(Coluna_, Linha_).Operandos.Add(op2)
            Grid.Simbolos(Coluna_, Linha_).Operandos.Add(op3)
            ' The marker stores the head's No1, so with Colunas = 10 a SUB head at (2, 4) gives
            ' node 42 to both cells.
            CriaParteDeBloco(Coluna_, Linha_ + 1, Grid.Simbolos(Coluna_, Linha_).No1, Grid)
        End With
    End Sub
    ''' <summary>
    ''' MOVE block with two operands, In then Out. Only In accepts pointer types and gets a range.
    ''' </summary>
    Public Sub CriaBlocoMOVE(ByVal Coluna_ As Short, ByVal Linha_ As Short, ByRef Grid As Ladder)
        'Criar um bloco MOVE
        With Grid
            ' Símbolo
            .Simbolos(Coluna_, Linha_).Tipo = CLP.enuTipo_de_simbolo.MOVE
            .Simbolos(Coluna_, Linha_).Classe = CLP.enuClasse_do_simbolo.Bloco
            .Simbolos(Coluna_, Linha_).NaoConecta = False
            ' Declarações de nós
            .Simbolos(Coluna_, Linha_).No1 = Linha_ * .Colunas + Coluna_
            .Simbolos(Coluna_, Linha_).No2 = Linha_ * .Colunas + Coluna_ + 1
            .Simbolos(Coluna_, Linha_).Valor = 0
            .Simbolos(Coluna_, Linha_).Altura = 2
            ' Operandos
            Dim In_ As New CLP.clsOperando
            ' In is item 1 and Out item 2 in Operandos.
            In_.Nome = "In"
            In_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_8_bits, Nothing, Nothing, Nothing)
            In_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_8_bits_retentivos, Nothing, Nothing, Nothing)
            In_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_16_bits, Nothing, Nothing, Nothing)
            In_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_retentivas_16_bits, Nothing, Nothing, Nothing)
            In_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_32_bits_unsigned, Nothing, Nothing, Nothing)
            In_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_retentivas_32_bits_unsigned, Nothing, Nothing, Nothing)
            In_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Entradas_Analogicas, Nothing, Nothing, Nothing)
            In_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Saidas_Analogicas, Nothing, Nothing, Nothing)
            In_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Constante, Nothing, Nothing, Nothing)
            ' Besides the arithmetic input types, In also takes Bytes_do_sistema and the counter
            ' and timer accumulators. Out lists none of these three, so an accumulator can be a
            ' MOVE source but not its destination.
            In_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Bytes_do_sistema, Nothing, Nothing, Nothing)
            In_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Acumulador_contador, Nothing, Nothing, Nothing)
            In_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Acumulador_timers, Nothing, Nothing, Nothing)
            In_.VMax = 2 ^ 16
            In_.VMin = -(2 ^ 16)
            In_.Valor = "?"
            Dim Out_ As New CLP.clsOperando
            Out_.Nome = "Out"
            Out_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_8_bits, Nothing, Nothing, Nothing)
            Out_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_8_bits_retentivos, Nothing, Nothing, Nothing)
            Out_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_16_bits, Nothing, Nothing, Nothing)
            Out_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_retentivas_16_bits, Nothing, Nothing, Nothing)
            Out_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_32_bits_unsigned, Nothing, Nothing, Nothing)
            Out_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_retentivas_32_bits_unsigned, Nothing, Nothing, Nothing)
            ' Out has seven types and no VMax or VMin, since Constante is not among them.
            Out_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Saidas_Analogicas, Nothing, Nothing, Nothing)
            Out_.Valor = "?"
            .Simbolos(Coluna_, Linha_).Operandos = New Collection
            .Simbolos(Coluna_, Linha_).Operandos.Add(In_)
            .Simbolos(Coluna_, Linha_).Operandos.Add(Out_)
            CriaParteDeBloco(Coluna_, Linha_ + 1, Grid.Simbolos(Coluna_, Linha_).No1, Grid)
        End With
    End Sub
    ''' <summary>
    ''' RS block. The variable names are reused from other blocks; Nome gives the pin: At_ is S, In_
    ''' is R and Out_ is Q.
    ''' </summary>
    Public Sub CriaBlocoRS(ByVal Coluna_ As Short, ByVal Linha_ As Short, ByRef Grid As Ladder)
        'Criar um bloco RS
        With Grid
            ' Símbolo
            .Simbolos(Coluna_, Linha_).Tipo = CLP.enuTipo_de_simbolo.RS
            .Simbolos(Coluna_, Linha_).Classe = CLP.enuClasse_do_simbolo.Bloco
            .Simbolos(Coluna_, Linha_).NaoConecta = False
            ' Declarações de nós
            .Simbolos(Coluna_, Linha_).No1 = Linha_ * .Colunas + Coluna_
            .Simbolos(Coluna_, Linha_).No2 = Linha_ * .Colunas + Coluna_ + 1
            .Simbolos(Coluna_, Linha_).Valor = 0
            .Simbolos(Coluna_, Linha_).Altura = 2
            ' Operandos
            Dim At_ As New CLP.clsOperando
            ' S is item 1, R item 2 and Q item 3. Nome gives the pin label that goes with each
            ' item.
            At_.Nome = "S"
            At_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_bits, Nothing, Nothing, Nothing)
            At_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_bits_retentivos, Nothing, Nothing, Nothing)
            At_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Entradas_Digitais, Nothing, Nothing, Nothing)
            At_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Saidas_Digitais, Nothing, Nothing, Nothing)
            At_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Bits_do_sistema, Nothing, Nothing, Nothing)
            At_.Valor = "?"
            Dim In_ As New CLP.clsOperando
            In_.Nome = "R"
            In_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_bits, Nothing, Nothing, Nothing)
            In_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_bits_retentivos, Nothing, Nothing, Nothing)
            In_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Entradas_Digitais, Nothing, Nothing, Nothing)
            In_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Saidas_Digitais, Nothing, Nothing, Nothing)
            In_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Bits_do_sistema, Nothing, Nothing, Nothing)
            In_.Valor = "?"
            Dim Out_ As New CLP.clsOperando
            ' Q takes only the two bit-memory types and Saidas_Digitais, while S and R also accept
            ' digital inputs and system bits.
            Out_.Nome = "Q"
            Out_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_bits, Nothing, Nothing, Nothing)
            Out_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_bits_retentivos, Nothing, Nothing, Nothing)
            ' Q excludes Q1 and bit_de_registro_de_status, like the coil operand.
            Out_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Saidas_Digitais, Nothing, Nothing, Nothing)
            Out_.Valor = "?"
            .Simbolos(Coluna_, Linha_).Operandos = New Collection
            .Simbolos(Coluna_, Linha_).Operandos.Add(At_)
            .Simbolos(Coluna_, Linha_).Operandos.Add(In_)
            .Simbolos(Coluna_, Linha_).Operandos.Add(Out_)
            CriaParteDeBloco(Coluna_, Linha_ + 1, Grid.Simbolos(Coluna_, Linha_).No1, Grid)
        End With
    End Sub
    ''' <summary>
    ''' EQ block. Only In1 also accepts apontador_de_funcao_lógica.
    ''' </summary>
    Public Sub CriaBlocoEQ(ByVal Coluna_ As Short, ByVal Linha_ As Short, ByRef Grid As Ladder)
        'Criar um bloco EQ
        With Grid
            ' Símbolo
            .Simbolos(Coluna_, Linha_).Tipo = CLP.enuTipo_de_simbolo.EQ
            ' Class Bloco with Altura 2, like the arithmetic blocks, so an EQ needs the same free
            ' area as an ADD.
            .Simbolos(Coluna_, Linha_).Classe = CLP.enuClasse_do_simbolo.Bloco
            .Simbolos(Coluna_, Linha_).NaoConecta = False
            ' Declarações de nós
            .Simbolos(Coluna_, Linha_).No1 = Linha_ * .Colunas + Coluna_
            .Simbolos(Coluna_, Linha_).No2 = Linha_ * .Colunas + Coluna_ + 1
            .Simbolos(Coluna_, Linha_).Valor = 0
            .Simbolos(Coluna_, Linha_).Altura = 2
            ' Operandos
            Dim In1 As New CLP.clsOperando
            In1.Nome = "In1"
            In1.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_8_bits, Nothing, Nothing, Nothing)
            In1.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_8_bits_retentivos, Nothing, Nothing, Nothing)
            In1.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_16_bits, Nothing, Nothing, Nothing)
            In1.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_retentivas_16_bits, Nothing, Nothing, Nothing)
            In1.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_32_bits_unsigned, Nothing, Nothing, Nothing)
            In1.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_retentivas_32_bits_unsigned, Nothing, Nothing, Nothing)
            In1.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Entradas_Analogicas, Nothing, Nothing, Nothing)
            In1.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Saidas_Analogicas, Nothing, Nothing, Nothing)
            In1.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Constante, Nothing, Nothing, Nothing)
            ' Bytes_do_sistema is accepted for In1 only. In2's list ends at Constante.
            In1.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Bytes_do_sistema, Nothing, Nothing, Nothing)
            In1.VMax = 2 ^ 16
            In1.VMin = -(2 ^ 16)
            In1.Valor = "?"
            Dim In2 As New CLP.clsOperando
            In2.Nome = "In2"
            In2.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_8_bits, Nothing, Nothing, Nothing)
            In2.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_8_bits_retentivos, Nothing, Nothing, Nothing)
            In2.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_16_bits, Nothing, Nothing, Nothing)
            In2.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_retentivas_16_bits, Nothing, Nothing, Nothing)
            In2.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_32_bits_unsigned, Nothing, Nothing, Nothing)
            In2.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_retentivas_32_bits_unsigned, Nothing, Nothing, Nothing)
            In2.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Entradas_Analogicas, Nothing, Nothing, Nothing)
            In2.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Saidas_Analogicas, Nothing, Nothing, Nothing)
            In2.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Constante, Nothing, Nothing, Nothing)
            In2.VMax = 2 ^ 16
            In2.VMin = -(2 ^ 16)
            In2.Valor = "?"
            .Simbolos(Coluna_, Linha_).Operandos = New Collection
            .Simbolos(Coluna_, Linha_).Operandos.Add(In1)
            Grid.Simbolos(Coluna_, Linha_).Operandos.Add(In2)
            ' The compare blocks store two operands and no result operand.
            CriaParteDeBloco(Coluna_, Linha_ + 1, Grid.Simbolos(Coluna_, Linha_).No1, Grid)
        End With
    End Sub
    ''' <summary>
    ''' GT block, same operands as EQ.
    ''' </summary>
    Public Sub CriaBlocoGT(ByVal Coluna_ As Short, ByVal Linha_ As Short, ByRef Grid As Ladder)
        'Criar um bloco "Maior que"
        With Grid
            ' Símbolo
            .Simbolos(Coluna_, Linha_).Tipo = CLP.enuTipo_de_simbolo.GT
            ' GT, LT and EQ are built the same way. Only Tipo differs among the three.
            .Simbolos(Coluna_, Linha_).Classe = CLP.enuClasse_do_simbolo.Bloco
            .Simbolos(Coluna_, Linha_).NaoConecta = False
            ' Declarações de nós
            .Simbolos(Coluna_, Linha_).No1 = Linha_ * .Colunas + Coluna_
            .Simbolos(Coluna_, Linha_).No2 = Linha_ * .Colunas + Coluna_ + 1
            .Simbolos(Coluna_, Linha_).Valor = 0
            .Simbolos(Coluna_, Linha_).Altura = 2
            ' Operandos
            Dim In1 As New CLP.clsOperando
            In1.Nome = "In1"
            In1.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_8_bits, Nothing, Nothing, Nothing)
            In1.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_8_bits_retentivos, Nothing, Nothing, Nothing)
            In1.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_16_bits, Nothing, Nothing, Nothing)
            In1.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_retentivas_16_bits, Nothing, Nothing, Nothing)
            In1.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_32_bits_unsigned, Nothing, Nothing, Nothing)
            In1.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_retentivas_32_bits_unsigned, Nothing, Nothing, Nothing)
            In1.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Entradas_Analogicas, Nothing, Nothing, Nothing)
            In1.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Saidas_Analogicas, Nothing, Nothing, Nothing)
            In1.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Constante, Nothing, Nothing, Nothing)
            In1.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Bytes_do_sistema, Nothing, Nothing, Nothing)
            In1.VMax = 2 ^ 16
            In1.VMin = -(2 ^ 16)
            In1.Valor = "?"
            Dim In2 As New CLP.clsOperando
            In2.Nome = "In2"
            In2.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_8_bits, Nothing, Nothing, Nothing)
            In2.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_8_bits_retentivos, Nothing, Nothing, Nothing)
            In2.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_16_bits, Nothing, Nothing, Nothing)
            In2.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_retentivas_16_bits, Nothing, Nothing, Nothing)
            In2.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_32_bits_unsigned, Nothing, Nothing, Nothing)
            In2.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_retentivas_32_bits_unsigned, Nothing, Nothing, Nothing)
            In2.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Entradas_Analogicas, Nothing, Nothing, Nothing)
            In2.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Saidas_Analogicas, Nothing, Nothing, Nothing)
            In2.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Constante, Nothing, Nothing, Nothing)
            In2.VMax = 2 ^ 16
            In2.VMin = -(2 ^ 16)
            In2.Valor = "?"
            .Simbolos(Coluna_, Linha_).Operandos = New Collection
            .Simbolos(Coluna_, Linha_).Operandos.Add(In1)
            Grid.Simbolos(Coluna_, Linha_).Operandos.Add(In2)
            CriaParteDeBloco(Coluna_, Linha_ + 1, Grid.Simbolos(Coluna_, Linha_).No1, Grid)
        End With
    End Sub
    ''' <summary>
    ''' LT block, same operands as EQ.
    ''' </summary>
    Public Sub CriaBlocoLT(ByVal Coluna_ As Short, ByVal Linha_ As Short, ByRef Grid As Ladder)
        'Criar um bloco "Menor que"
        With Grid
            ' Símbolo
            .Simbolos(Coluna_, Linha_).Tipo = CLP.enuTipo_de_simbolo.LT
            ' Same operand lists as EQ and GT, so a change to one compare block needs the same
            ' edit in the other two.
            .Simbolos(Coluna_, Linha_).Classe = CLP.enuClasse_do_simbolo.Bloco
            .Simbolos(Coluna_, Linha_).NaoConecta = False
            ' Declarações de nós
            .Simbolos(Coluna_, Linha_).No1 = Linha_ * .Colunas + Coluna_
            .Simbolos(Coluna_, Linha_).No2 = Linha_ * .Colunas + Coluna_ + 1
            .Simbolos(Coluna_, Linha_).Valor = 0
            .Simbolos(Coluna_, Linha_).Altura = 2
            ' Operandos
            Dim In1 As New CLP.clsOperando
            In1.Nome = "In1"
            In1.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_8_bits, Nothing, Nothing, Nothing)
            In1.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_8_bits_retentivos, Nothing, Nothing, Nothing)
            In1.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_16_bits, Nothing, Nothing, Nothing)
            In1.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_retentivas_16_bits, Nothing, Nothing, Nothing)
            In1.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_32_bits_unsigned, Nothing, Nothing, Nothing)
            In1.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_retentivas_32_bits_unsigned, Nothing, Nothing, Nothing)
            In1.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Entradas_Analogicas, Nothing, Nothing, Nothing)
            In1.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Saidas_Analogicas, Nothing, Nothing, Nothing)
            In1.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Constante, Nothing, Nothing, Nothing)
            In1.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Bytes_do_sistema, Nothing, Nothing, Nothing)
            In1.VMax = 2 ^ 16
            In1.VMin = -(2 ^ 16)
            In1.Valor = "?"
            Dim In2 As New CLP.clsOperando
            In2.Nome = "In2"
            In2.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_8_bits, Nothing, Nothing, Nothing)
            In2.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_8_bits_retentivos, Nothing, Nothing, Nothing)
            In2.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_16_bits, Nothing, Nothing, Nothing)
            In2.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_retentivas_16_bits, Nothing, Nothing, Nothing)
            In2.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_32_bits_unsigned, Nothing, Nothing, Nothing)
            In2.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_retentivas_32_bits_unsigned, Nothing, Nothing, Nothing)
            In2.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Entradas_Analogicas, Nothing, Nothing, Nothing)
            In2.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Saidas_Analogicas, Nothing, Nothing, Nothing)
            In2.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Constante, Nothing, Nothing, Nothing)
            In2.VMax = 2 ^ 16
            In2.VMin = -(2 ^ 16)
            In2.Valor = "?"
            .Simbolos(Coluna_, Linha_).Operandos = New Collection
            .Simbolos(Coluna_, Linha_).Operandos.Add(In1)
            Grid.Simbolos(Coluna_, Linha_).Operandos.Add(In2)
            CriaParteDeBloco(Coluna_, Linha_ + 1, Grid.Simbolos(Coluna_, Linha_).No1, Grid)
        End With
    End Sub
    ''' <summary>
    ''' Counter block with five operands in this order: CU, R, PV, Q, CV.
    ''' </summary>
    Public Sub CriaBlocoCTU(ByVal Coluna_ As Short, ByVal Linha_ As Short, ByRef Grid As Ladder)
        'Criar um bloco
        With Grid
            ' Símbolo
            .Simbolos(Coluna_, Linha_).Tipo = CLP.enuTipo_de_simbolo.CTU
            .Simbolos(Coluna_, Linha_).Classe = CLP.enuClasse_do_simbolo.Bloco
            .Simbolos(Coluna_, Linha_).NaoConecta = False
            ' Declarações de nós
            .Simbolos(Coluna_, Linha_).No1 = Linha_ * .Colunas + Coluna_
            .Simbolos(Coluna_, Linha_).No2 = Linha_ * .Colunas + Coluna_ + 1
            .Simbolos(Coluna_, Linha_).Valor = 0
            .Simbolos(Coluna_, Linha_).Altura = 2
            ' Operandos
            Dim At_ As New CLP.clsOperando
            ' The variable names here repeat those of other creators. The indexes come from the
            ' Add order below: CU 1, R 2, PV 3, Q 4 and CV 5.
            At_.Nome = "CU"
            At_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Entradas_Digitais, Nothing, Nothing, Nothing)
            At_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Saidas_Digitais, Nothing, Nothing, Nothing)
            At_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_bits, Nothing, Nothing, Nothing)
            At_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_bits_retentivos, Nothing, Nothing, Nothing)
            At_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Bits_do_sistema, Nothing, Nothing, Nothing)
            At_.Valor = "?"
            Dim In_ As New CLP.clsOperando
            In_.Nome = "R"
            In_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Entradas_Digitais, Nothing, Nothing, Nothing)
            In_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Saidas_Digitais, Nothing, Nothing, Nothing)
            In_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_bits, Nothing, Nothing, Nothing)
            In_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_bits_retentivos, Nothing, Nothing, Nothing)
            In_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Bits_do_sistema, Nothing, Nothing, Nothing)
            In_.Valor = "?"
            Dim Pv_ As New CLP.clsOperando
            Pv_.Nome = "PV"
            Pv_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_8_bits, Nothing, Nothing, Nothing)
            Pv_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_8_bits_retentivos, Nothing, Nothing, Nothing)
            Pv_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_16_bits, Nothing, Nothing, Nothing)
            Pv_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_retentivas_16_bits, Nothing, Nothing, Nothing)
            ' PV takes no 32-bit memory types, unlike the arithmetic operands, yet it gets the
            ' same ±65536 range.
            Pv_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Constante, Nothing, Nothing, Nothing)
            Pv_.VMax = 2 ^ 16
            Pv_.VMin = -(2 ^ 16)
            Pv_.Valor = "?"
            Dim Q_ As New CLP.clsOperando
            Q_.Nome = "Q"
            ' Q lists Bits_do_sistema in addition to the three coil types.
            Q_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Saidas_Digitais, Nothing, Nothing, Nothing)
            Q_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_bits, Nothing, Nothing, Nothing)
            Q_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_bits_retentivos, Nothing, Nothing, Nothing)
            Q_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Bits_do_sistema, Nothing, Nothing, Nothing)
            Q_.Valor = "?"
            Dim Cv_ As New CLP.clsOperando
            Cv_.Nome = "CV"
            ' CV accepts only Ponteiro and has no range.
            Cv_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Acumulador_contador, Nothing, Nothing, Nothing)
            ' CV's single type is Acumulador_contador, the same type that MOVE lists for its In
            ' operand.
            Cv_.Valor = "?"

            .Simbolos(Coluna_, Linha_).Operandos = New Collection
            .Simbolos(Coluna_, Linha_).Operandos.Add(At_)
            .Simbolos(Coluna_, Linha_).Operandos.Add(In_)
            .Simbolos(Coluna_, Linha_).Operandos.Add(Pv_)
            .Simbolos(Coluna_, Linha_).Operandos.Add(Q_)
            .Simbolos(Coluna_, Linha_).Operandos.Add(Cv_)
            CriaParteDeBloco(Coluna_, Linha_ + 1, Grid.Simbolos(Coluna_, Linha_).No1, Grid)
        End With
    End Sub
    ''' <summary>
    ''' Same layout as CTU. The second pin is named LD, and the first keeps the name CU.
    ''' </summary>
    Public Sub CriaBlocoCTD(ByVal Coluna_ As Short, ByVal Linha_ As Short, ByRef Grid As Ladder)
        'Criar um bloco
        With Grid
            ' Símbolo
            .Simbolos(Coluna_, Linha_).Tipo = CLP.enuTipo_de_simbolo.CTD
            ' Apart from Tipo and the second pin's Nome, every field, type list and range below
            ' matches CriaBlocoCTU.
            .Simbolos(Coluna_, Linha_).Classe = CLP.enuClasse_do_simbolo.Bloco
            .Simbolos(Coluna_, Linha_).NaoConecta = False
            ' Declarações de nós
            .Simbolos(Coluna_, Linha_).No1 = Linha_ * .Colunas + Coluna_
            .Simbolos(Coluna_, Linha_).No2 = Linha_ * .Colunas + Coluna_ + 1
            .Simbolos(Coluna_, Linha_).Valor = 0
            .Simbolos(Coluna_, Linha_).Altura = 2
            ' Operandos
            Dim At_ As New CLP.clsOperando
            At_.Nome = "CU"
            At_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Entradas_Digitais, Nothing, Nothing, Nothing)
            At_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Saidas_Digitais, Nothing, Nothing, Nothing)
            At_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_bits, Nothing, Nothing, Nothing)
            At_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_bits_retentivos, Nothing, Nothing, Nothing)
            At_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Bits_do_sistema, Nothing, Nothing, Nothing)
            At_.Valor = "?"
            Dim In_ As New CLP.clsOperando
            ' LD takes the same five bit types as R does in the counter created by CriaBlocoCTU.
            In_.Nome = "LD"
            In_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Entradas_Digitais, Nothing, Nothing, Nothing)
            In_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Saidas_Digitais, Nothing, Nothing, Nothing)
            In_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_bits, Nothing, Nothing, Nothing)
            In_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_bits_retentivos, Nothing, Nothing, Nothing)
            In_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Bits_do_sistema, Nothing, Nothing, Nothing)
            In_.Valor = "?"
            Dim Pv_ As New CLP.clsOperando
            Pv_.Nome = "PV"
            Pv_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_8_bits, Nothing, Nothing, Nothing)
            Pv_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_8_bits_retentivos, Nothing, Nothing, Nothing)
            Pv_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_16_bits, Nothing, Nothing, Nothing)
            Pv_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_retentivas_16_bits, Nothing, Nothing, Nothing)
            Pv_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Constante, Nothing, Nothing, Nothing)
            Pv_.VMax = 2 ^ 16
            Pv_.VMin = -(2 ^ 16)
            Pv_.Valor = "?"
            Dim Q_ As New CLP.clsOperando
            Q_.Nome = "Q"
            Q_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Saidas_Digitais, Nothing, Nothing, Nothing)
            Q_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_bits, Nothing, Nothing, Nothing)
            Q_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_bits_retentivos, Nothing, Nothing, Nothing)
            Q_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Bits_do_sistema, Nothing, Nothing, Nothing)
            Q_.Valor = "?"
            Dim Cv_ As New CLP.clsOperando
            Cv_.Nome = "CV"
            Cv_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Acumulador_contador, Nothing, Nothing, Nothing)
            Cv_.Valor = "?"

            .Simbolos(Coluna_, Linha_).Operandos = New Collection
            .Simbolos(Coluna_, Linha_).Operandos.Add(At_)
            .Simbolos(Coluna_, Linha_).Operandos.Add(In_)
            .Simbolos(Coluna_, Linha_).Operandos.Add(Pv_)
            .Simbolos(Coluna_, Linha_).Operandos.Add(Q_)
            .Simbolos(Coluna_, Linha_).Operandos.Add(Cv_)
            CriaParteDeBloco(Coluna_, Linha_ + 1, Grid.Simbolos(Coluna_, Linha_).No1, Grid)
        End With
    End Sub
    ''' <summary>
    ''' Timer block with four operands in this order: IN, PT, Q, ET. ET accepts only
    ''' Ponteiro_de_temporizador.
    ''' </summary>
    Public Sub CriaBlocoTOFF(ByVal Coluna_ As Short, ByVal Linha_ As Short, ByRef Grid As Ladder)
        'Criar um bloco
        With Grid
            ' Símbolo
            .Simbolos(Coluna_, Linha_).Tipo = CLP.enuTipo_de_simbolo.TOF
            ' Class Bloco with Altura 2, so Excluir_Simbolo clears the head and one row below it.
            .Simbolos(Coluna_, Linha_).Classe = CLP.enuClasse_do_simbolo.Bloco
            .Simbolos(Coluna_, Linha_).NaoConecta = False
            ' Declarações de nós
            .Simbolos(Coluna_, Linha_).No1 = Linha_ * .Colunas + Coluna_
            .Simbolos(Coluna_, Linha_).No2 = Linha_ * .Colunas + Coluna_ + 1
            .Simbolos(Coluna_, Linha_).Valor = 0
            .Simbolos(Coluna_, Linha_).Altura = 2
            ' Operandos
            Dim In_ As New CLP.clsOperando
            In_.Nome = "IN"
            ' IN lists Bits_do_sistema first; the other four types are the bit types used by the
            ' counter pins.
            In_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Bits_do_sistema, Nothing, Nothing, Nothing)
            In_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Entradas_Digitais, Nothing, Nothing, Nothing)
            In_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Saidas_Digitais, Nothing, Nothing, Nothing)
            In_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_bits, Nothing, Nothing, Nothing)
            In_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_bits_retentivos, Nothing, Nothing, Nothing)
            In_.Valor = "?"
            Dim Pt_ As New CLP.clsOperando
            Pt_.Nome = "PT"
            Pt_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_8_bits, Nothing, Nothing, Nothing)
            Pt_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_8_bits_retentivos, Nothing, Nothing, Nothing)
            Pt_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_16_bits, Nothing, Nothing, Nothing)
            Pt_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_retentivas_16_bits, Nothing, Nothing, Nothing)
            Pt_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Constante, Nothing, Nothing, Nothing)
            Pt_.VMax = 2 ^ 16
            Pt_.VMin = -(2 ^ 16)
            Pt_.Valor = "?"
            Dim Q_ As New CLP.clsOperando
            Q_.Nome = "Q"
            ' Q here has no Bits_do_sistema, while the counters' Q does.
            Q_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Saidas_Digitais, Nothing, Nothing, Nothing)
            Q_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_bits, Nothing, Nothing, Nothing)
            Q_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_bits_retentivos, Nothing, Nothing, Nothing)
            Q_.Valor = "?"
            Dim Et_ As New CLP.clsOperando
            Et_.Nome = "ET"
            ' ET's single type is Acumulador_timers, which MOVE lists for In, so the elapsed-time
            ' accumulator can feed a MOVE.
            Et_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Acumulador_timers, Nothing, Nothing, Nothing)
            Et_.Valor = "?"

            .Simbolos(Coluna_, Linha_).Operandos = New Collection
            .Simbolos(Coluna_, Linha_).Operandos.Add(In_)
            .Simbolos(Coluna_, Linha_).Operandos.Add(Pt_)
            .Simbolos(Coluna_, Linha_).Operandos.Add(Q_)
            .Simbolos(Coluna_, Linha_).Operandos.Add(Et_)
            CriaParteDeBloco(Coluna_, Linha_ + 1, Grid.Simbolos(Coluna_, Linha_).No1, Grid)
        End With
    End Sub
    ''' <summary>
    ''' Same operands as TOF. Only Tipo differs.
    ''' </summary>
    Public Sub CriaBlocoTON(ByVal Coluna_ As Short, ByVal Linha_ As Short, ByRef Grid As Ladder)
        'Criar um bloco
        With Grid
            ' Símbolo
            .Simbolos(Coluna_, Linha_).Tipo = CLP.enuTipo_de_simbolo.TON
            ' Same structure as TOF, so edits to either timer's operands need the same change in
            ' the other.
            .Simbolos(Coluna_, Linha_).Classe = CLP.enuClasse_do_simbolo.Bloco
            .Simbolos(Coluna_, Linha_).NaoConecta = False
            ' Declarações de nós
            .Simbolos(Coluna_, Linha_).No1 = Linha_ * .Colunas + Coluna_
            .Simbolos(Coluna_, Linha_).No2 = Linha_ * .Colunas + Coluna_ + 1
            .Simbolos(Coluna_, Linha_).Valor = 0
            .Simbolos(Coluna_, Linha_).Altura = 2
            'Operandos
            Dim In_ As New CLP.clsOperando
            In_.Nome = "IN"
            In_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Bits_do_sistema, Nothing, Nothing, Nothing)
            In_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Entradas_Digitais, Nothing, Nothing, Nothing)
            In_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Saidas_Digitais, Nothing, Nothing, Nothing)
            In_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_bits, Nothing, Nothing, Nothing)
            In_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_bits_retentivos, Nothing, Nothing, Nothing)
            In_.Valor = "?"
            Dim Pt_ As New CLP.clsOperando
            Pt_.Nome = "PT"
            Pt_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_8_bits, Nothing, Nothing, Nothing)
            Pt_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_8_bits_retentivos, Nothing, Nothing, Nothing)
            Pt_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_16_bits, Nothing, Nothing, Nothing)
            Pt_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_retentivas_16_bits, Nothing, Nothing, Nothing)
            Pt_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Constante, Nothing, Nothing, Nothing)
            Pt_.VMax = 2 ^ 16
            Pt_.VMin = -(2 ^ 16)
            Pt_.Valor = "?"
            Dim Q_ As New CLP.clsOperando
            Q_.Nome = "Q"
            ' Q allows three types: Saidas_Digitais and the two bit-memory types.
            Q_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Saidas_Digitais, Nothing, Nothing, Nothing)
            Q_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_bits, Nothing, Nothing, Nothing)
            Q_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_bits_retentivos, Nothing, Nothing, Nothing)
            Q_.Valor = "?"
            Dim Et_ As New CLP.clsOperando
            Et_.Nome = "ET"
            Et_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Acumulador_timers, Nothing, Nothing, Nothing)
            Et_.Valor = "?"

            .Simbolos(Coluna_, Linha_).Operandos = New Collection
            .Simbolos(Coluna_, Linha_).Operandos.Add(In_)
            .Simbolos(Coluna_, Linha_).Operandos.Add(Pt_)
            .Simbolos(Coluna_, Linha_).Operandos.Add(Q_)
            .Simbolos(Coluna_, Linha_).Operandos.Add(Et_)
            CriaParteDeBloco(Coluna_, Linha_ + 1, Grid.Simbolos(Coluna_, Linha_).No1, Grid)
        End With
    End Sub
    ''' <summary>
    ''' NET block, 3 rows high, so two lower rows are marked. Ranges: COM 1 to 32, FUN 1 to 16, TAM
    ''' 1 to 255, VRE 0 to 65535, EQ 0 to 255.
    ''' </summary>
    Public Sub CriaBlocoNET(ByVal Coluna_ As Short, ByVal Linha_ As Short, ByRef Grid As Ladder)
        ' Six operands go in, in this order: COM, FUN, VLO, TAM, VRE and EQ. COM, FUN and EQ take
        ' only Constante.
        With Grid
            ' Símbolo
            .Simbolos(Coluna_, Linha_).Tipo = CLP.enuTipo_de_simbolo.REDE
            .Simbolos(Coluna_, Linha_).Classe = CLP.enuClasse_do_simbolo.Bloco
            .Simbolos(Coluna_, Linha_).NaoConecta = False
            ' Declarações de nós
            .Simbolos(Coluna_, Linha_).No1 = Linha_ * .Colunas + Coluna_
            .Simbolos(Coluna_, Linha_).No2 = Linha_ * .Colunas + Coluna_ + 1
            .Simbolos(Coluna_, Linha_).Valor = 0
            ' Altura 3 must match the Altura 3 passed to Cria_bloco for REDE, and the two
            ' CriaParteDeBloco calls below mark the two lower rows it covers.
            .Simbolos(Coluna_, Linha_).Altura = 3
            'Operandos
            Dim Com_ As New CLP.clsOperando
            ' Nome is set after the type and range here. Assignment order inside an operand does
            ' not matter; only the Add order below fixes the index.
            Com_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Constante, Nothing, Nothing, Nothing)
            Com_.VMax = 32
            Com_.VMin = 1
            Com_.Nome = "COM"
            Com_.Valor = "?"
            Dim Fun_ As New CLP.clsOperando
            Fun_.Nome = "FUN"
            Fun_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Constante, Nothing, Nothing, Nothing)
            Fun_.VMax = 16
            Fun_.VMin = 1
            Fun_.Valor = "?"
            Dim Vlo As New CLP.clsOperando
            Vlo.Nome = "VLO"
            Vlo.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_bits, Nothing, Nothing, Nothing)
            Vlo.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_bits_retentivos, Nothing, Nothing, Nothing)
            Vlo.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_8_bits, Nothing, Nothing, Nothing)
            Vlo.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_8_bits_retentivos, Nothing, Nothing, Nothing)
            Vlo.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_16_bits, Nothing, Nothing, Nothing)
            Vlo.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_retentivas_16_bits, Nothing, Nothing, Nothing)
            Vlo.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Constante, Nothing, Nothing, Nothing)
            ' VLO is the only signed operand here, at ±65536. VRE runs from 0 to 65535.
            Vlo.VMax = 2 ^ 16
            Vlo.VMin = -(2 ^ 16)
            Vlo.Valor = "?"
            Dim Tam_ As New CLP.clsOperando
            Tam_.Nome = "TAM"
            Tam_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_8_bits, Nothing, Nothing, Nothing)
            Tam_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_8_bits_retentivos, Nothing, Nothing, Nothing)
            Tam_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_16_bits, Nothing, Nothing, Nothing)
            Tam_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_retentivas_16_bits, Nothing, Nothing, Nothing)
            Tam_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Constante, Nothing, Nothing, Nothing)
            Tam_.VMax = 255
            Tam_.VMin = 1
            Tam_.Valor = "?"
            Dim Vre_ As New CLP.clsOperando
            Vre_.Nome = "VRE"
            Vre_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_bits, Nothing, Nothing, Nothing)
            Vre_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_bits_retentivos, Nothing, Nothing, Nothing)
            Vre_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_8_bits, Nothing, Nothing, Nothing)
            Vre_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_8_bits_retentivos, Nothing, Nothing, Nothing)
            Vre_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_16_bits, Nothing, Nothing, Nothing)
            Vre_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_retentivas_16_bits, Nothing, Nothing, Nothing)
            Vre_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Constante, Nothing, Nothing, Nothing)
            Vre_.VMax = 65535
            Vre_.VMin = 0
            Vre_.Valor = "?"
            Dim Eq_ As New CLP.clsOperando
            Eq_.Nome = "EQ"
            Eq_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Constante, Nothing, Nothing, Nothing)
            Eq_.VMax = 255
            Eq_.VMin = 0
            Eq_.Valor = "?"

            .Simbolos(Coluna_, Linha_).Operandos = New Collection
            .Simbolos(Coluna_, Linha_).Operandos.Add(Com_)
            .Simbolos(Coluna_, Linha_).Operandos.Add(Fun_)
            .Simbolos(Coluna_, Linha_).Operandos.Add(Vlo)
            .Simbolos(Coluna_, Linha_).Operandos.Add(Tam_)
            .Simbolos(Coluna_, Linha_).Operandos.Add(Vre_)
            .Simbolos(Coluna_, Linha_).Operandos.Add(Eq_)
            ' One marker for each row below the head. Both point to the head's No1.
            CriaParteDeBloco(Coluna_, Linha_ + 1, Grid.Simbolos(Coluna_, Linha_).No1, Grid)
            ' Linha_ + 2 must exist. Cria_bloco's test with Altura 3 ensures that before
            ' Cria_Simbolo reaches this creator.
            CriaParteDeBloco(Coluna_, Linha_ + 2, Grid.Simbolos(Coluna_, Linha_).No1, Grid)
        End With
    End Sub
    ''' <summary>
    ''' BIT block: R/W is limited to 0 or 1 and POS to 0 to 31.
    ''' </summary>
    Public Sub CriaBlocoBIT(ByVal Coluna_ As Short, ByVal Linha_ As Short, ByRef Grid As Ladder)
        'Criar um bloco
        With Grid
            ' Símbolo
            .Simbolos(Coluna_, Linha_).Tipo = CLP.enuTipo_de_simbolo.BIT
            .Simbolos(Coluna_, Linha_).Classe = CLP.enuClasse_do_simbolo.Bloco
            .Simbolos(Coluna_, Linha_).NaoConecta = False
            ' Declarações de nós
            .Simbolos(Coluna_, Linha_).No1 = Linha_ * .Colunas + Coluna_
            .Simbolos(Coluna_, Linha_).No2 = Linha_ * .Colunas + Coluna_ + 1
            .Simbolos(Coluna_, Linha_).Valor = 0
            .Simbolos(Coluna_, Linha_).Altura = 2
            'Operandos
            Dim rw_ As New CLP.clsOperando
            rw_.Nome = "R/W"
            ' R/W takes only Constante, so its value is typed in directly and checked against the
            ' 0 to 1 range.
            rw_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Constante, Nothing, Nothing, Nothing)
            rw_.VMax = 1
            rw_.VMin = 0
            rw_.Valor = "?"
            Dim var_ As New CLP.clsOperando
            var_.Nome = "VAR"
            var_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_8_bits, Nothing, Nothing, Nothing)
            var_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_8_bits_retentivos, Nothing, Nothing, Nothing)
            var_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_16_bits, Nothing, Nothing, Nothing)
            var_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_retentivas_16_bits, Nothing, Nothing, Nothing)
            var_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Entradas_Analogicas, Nothing, Nothing, Nothing)
            var_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Saidas_Analogicas, Nothing, Nothing, Nothing)
            ' VAR has no Constante and no range, so it must name a memory or analog location.
            var_.Valor = "?"
            Dim pos_ As New CLP.clsOperando
            pos_.Nome = "POS"
            pos_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_8_bits, Nothing, Nothing, Nothing)
            pos_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_8_bits_retentivos, Nothing, Nothing, Nothing)
            pos_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_16_bits, Nothing, Nothing, Nothing)
            pos_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_retentivas_16_bits, Nothing, Nothing, Nothing)
            pos_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Bytes_do_sistema, Nothing, Nothing, Nothing)
            pos_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Constante, Nothing, Nothing, Nothing)
            ' POS accepts 32 values, 0 through 31, whether it is given as a constant or through
            ' one of the memory types listed above.
            pos_.VMax = 31
            pos_.VMin = 0
            pos_.Valor = "?"

            .Simbolos(Coluna_, Linha_).Operandos = New Collection
            .Simbolos(Coluna_, Linha_).Operandos.Add(rw_)
            .Simbolos(Coluna_, Linha_).Operandos.Add(var_)
            .Simbolos(Coluna_, Linha_).Operandos.Add(pos_)
            CriaParteDeBloco(Coluna_, Linha_ + 1, Grid.Simbolos(Coluna_, Linha_).No1, Grid)
        End With
    End Sub
    ''' <summary>
    ''' MOVEX block: DIR is 0 or 1; IND and VAR 0 to 65535. MAT gets no range.
    ''' </summary>
    Public Sub CriaBlocoMoveX(ByVal Coluna_ As Short, ByVal Linha_ As Short, ByRef Grid As Ladder)
        'Criar um bloco
        With Grid
            ' Símbolo
            .Simbolos(Coluna_, Linha_).Tipo = CLP.enuTipo_de_simbolo.MOVX
            .Simbolos(Coluna_, Linha_).Classe = CLP.enuClasse_do_simbolo.Bloco
            .Simbolos(Coluna_, Linha_).NaoConecta = False
            ' Declarações de nós
            .Simbolos(Coluna_, Linha_).No1 = Linha_ * .Colunas + Coluna_
            .Simbolos(Coluna_, Linha_).No2 = Linha_ * .Colunas + Coluna_ + 1
            .Simbolos(Coluna_, Linha_).Valor = 0
            .Simbolos(Coluna_, Linha_).Altura = 2
            'Operandos
            Dim dir_ As New CLP.clsOperando
            dir_.Nome = "DIR"
            ' DIR is constant-only, like R/W in the BIT block, with the range 0 to 1.
            dir_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Constante, Nothing, Nothing, Nothing)
            dir_.VMax = 1
            dir_.VMin = 0
            dir_.Valor = "?"
            Dim Mat_ As New CLP.clsOperando
            Mat_.Nome = "MAT"
            Mat_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_8_bits, Nothing, Nothing, Nothing)
            Mat_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_8_bits_retentivos, Nothing, Nothing, Nothing)
            Mat_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_16_bits, Nothing, Nothing, Nothing)
            Mat_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_retentivas_16_bits, Nothing, Nothing, Nothing)
            ' MAT takes only the four 8-bit and 16-bit memory types and has no Constante, so it
            ' gets no range.
            Mat_.Valor = "?"
            Dim ind_ As New CLP.clsOperando
            ind_.Nome = "IND"
            ind_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_8_bits, Nothing, Nothing, Nothing)
            ind_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_8_bits_retentivos, Nothing, Nothing, Nothing)
            ind_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_16_bits, Nothing, Nothing, Nothing)
            ind_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_retentivas_16_bits, Nothing, Nothing, Nothing)
            ind_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Bytes_do_sistema, Nothing, Nothing, Nothing)
            ind_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Constante, Nothing, Nothing, Nothing)
            ' IND and VAR share the same six types and the 0 to 65535 range.
            ind_.VMax = 65535
            ind_.VMin = 0
            ind_.Valor = "?"
            Dim var_ As New CLP.clsOperando
            var_.Nome = "VAR"
            var_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_8_bits, Nothing, Nothing, Nothing)
            var_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_8_bits_retentivos, Nothing, Nothing, Nothing)
            var_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_16_bits, Nothing, Nothing, Nothing)
            var_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_retentivas_16_bits, Nothing, Nothing, Nothing)
            var_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Bytes_do_sistema, Nothing, Nothing, Nothing)
            var_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Constante, Nothing, Nothing, Nothing)
            var_.VMax = 65535
            var_.VMin = 0
            var_.Valor = "?"

            .Simbolos(Coluna_, Linha_).Operandos = New Collection
            .Simbolos(Coluna_, Linha_).Operandos.Add(dir_)
            .Simbolos(Coluna_, Linha_).Operandos.Add(Mat_)
            .Simbolos(Coluna_, Linha_).Operandos.Add(ind_)
            .Simbolos(Coluna_, Linha_).Operandos.Add(var_)
            CriaParteDeBloco(Coluna_, Linha_ + 1, Grid.Simbolos(Coluna_, Linha_).No1, Grid)
        End With
    End Sub
    ''' <summary>
    ''' PID block, 3 rows high, with eight operands in this order: Id, Var, SP, GP, GI, GD, Tam,
    ''' Out.
    ''' </summary>
    Public Sub CriaBlocoPID(ByVal Coluna_ As Short, ByVal Linha_ As Short, ByRef Grid As Ladder)
        'Criar um bloco
        With Grid
            ' Símbolo
            .Simbolos(Coluna_, Linha_).Tipo = CLP.enuTipo_de_simbolo.PID
            .Simbolos(Coluna_, Linha_).Classe = CLP.enuClasse_do_simbolo.Bloco
            .Simbolos(Coluna_, Linha_).NaoConecta = False
            ' Declarações de nós
            .Simbolos(Coluna_, Linha_).No1 = Linha_ * .Colunas + Coluna_
            .Simbolos(Coluna_, Linha_).No2 = Linha_ * .Colunas + Coluna_ + 1
            .Simbolos(Coluna_, Linha_).Valor = 0
            .Simbolos(Coluna_, Linha_).Altura = 3
            'Operandos
            Dim id_ As New CLP.clsOperando
            ' Id is constant-only with the range 0 to 255. It is item 1 in Operandos.
            id_.Nome = "Id"
            id_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Constante, Nothing, Nothing, Nothing)
            id_.VMax = 255
            id_.VMin = 0
            id_.Valor = "?"
            Dim var_ As New CLP.clsOperando
            var_.Nome = "Var"
            var_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_8_bits, Nothing, Nothing, Nothing)
            var_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_8_bits_retentivos, Nothing, Nothing, Nothing)
            var_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_16_bits, Nothing, Nothing, Nothing)
            var_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_retentivas_16_bits, Nothing, Nothing, Nothing)
            var_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Entradas_Analogicas, Nothing, Nothing, Nothing)
            ' Var has no Constante and no range; of the analog types it allows only
            ' Entradas_Analogicas.
            var_.Valor = "?"
            Dim sp_ As New CLP.clsOperando
            sp_.Nome = "SP"
            sp_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_8_bits, Nothing, Nothing, Nothing)
            sp_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_8_bits_retentivos, Nothing, Nothing, Nothing)
            sp_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_16_bits, Nothing, Nothing, Nothing)
            sp_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_retentivas_16_bits, Nothing, Nothing, Nothing)
            sp_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Entradas_Analogicas, Nothing, Nothing, Nothing)
            sp_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Constante, Nothing, Nothing, Nothing)
            ' SP and Out range from 0 to 65536.
            sp_.VMax = 2 ^ 16
            ' VMin is 0 here, unlike the arithmetic inputs, so negative set points are outside the
            ' range.
            sp_.VMin = 0
            sp_.Valor = "?"
            Dim gp_ As New CLP.clsOperando
            gp_.Nome = "GP"
            gp_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_8_bits, Nothing, Nothing, Nothing)
            gp_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_8_bits_retentivos, Nothing, Nothing, Nothing)
            gp_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_16_bits, Nothing, Nothing, Nothing)
            gp_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_retentivas_16_bits, Nothing, Nothing, Nothing)
            gp_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Constante, Nothing, Nothing, Nothing)
            ' 2 ^ 8 gives VMax = 256 for GP, GI, GD and Tam.
            gp_.VMax = 2 ^ 8
            gp_.VMin = 0
            gp_.Valor = "?"
            Dim gi_ As New CLP.clsOperando
            gi_.Nome = "GI"
            gi_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_8_bits, Nothing, Nothing, Nothing)
            gi_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_8_bits_retentivos, Nothing, Nothing, Nothing)
            gi_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_16_bits, Nothing, Nothing, Nothing)
            gi_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_retentivas_16_bits, Nothing, Nothing, Nothing)
            gi_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Constante, Nothing, Nothing, Nothing)
            gi_.VMax = 2 ^ 8
            gi_.VMin = 0
            gi_.Valor = "?"
            Dim gd_ As New CLP.clsOperando
            gd_.Nome = "GD"
            gd_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_8_bits, Nothing, Nothing, Nothing)
            gd_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_8_bits_retentivos, Nothing, Nothing, Nothing)
            gd_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_16_bits, Nothing, Nothing, Nothing)
            gd_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_retentivas_16_bits, Nothing, Nothing, Nothing)
            gd_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Constante, Nothing, Nothing, Nothing)
            gd_.VMax = 2 ^ 8
            gd_.VMin = 0
            gd_.Valor = "?"
            Dim Tam_ As New CLP.clsOperando
            Tam_.Nome = "Tam"
            Tam_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Constante, Nothing, Nothing, Nothing)
            Tam_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_8_bits, Nothing, Nothing, Nothing)
            Tam_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_8_bits_retentivos, Nothing, Nothing, Nothing)
            Tam_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_16_bits, Nothing, Nothing, Nothing)
            Tam_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_retentivas_16_bits, Nothing, Nothing, Nothing)
            Tam_.VMax = 2 ^ 8
            Tam_.VMin = 0
            Tam_.Valor = "?"
            Dim Out_ As New CLP.clsOperando
            Out_.Nome = "Out"
            ' Out allows only 16-bit memories and Saidas_Analogicas, with the same 0 to 65536
            ' range as SP.
            Out_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_16_bits, Nothing, Nothing, Nothing)
            Out_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_retentivas_16_bits, Nothing, Nothing, Nothing)
            Out_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Saidas_Analogicas, Nothing, Nothing, Nothing)
            Out_.VMax = 2 ^ 16
            Out_.VMin = 0
            Out_.Valor = "?"

            .Simbolos(Coluna_, Linha_).Operandos = New Collection
            .Simbolos(Coluna_, Linha_).Operandos.Add(id_)
            .Simbolos(Coluna_, Linha_).Operandos.Add(var_)
            .Simbolos(Coluna_, Linha_).Operandos.Add(sp_)
            .Simbolos(Coluna_, Linha_).Operandos.Add(gp_)
            .Simbolos(Coluna_, Linha_).Operandos.Add(gi_)
            .Simbolos(Coluna_, Linha_).Operandos.Add(gd_)
            .Simbolos(Coluna_, Linha_).Operandos.Add(Tam_)
            .Simbolos(Coluna_, Linha_).Operandos.Add(Out_)
            CriaParteDeBloco(Coluna_, Linha_ + 1, Grid.Simbolos(Coluna_, Linha_).No1, Grid)
            ' Marks the third row with the same head No1, so both markers under the PID head carry
            ' one value.
            CriaParteDeBloco(Coluna_, Linha_ + 2, Grid.Simbolos(Coluna_, Linha_).No1, Grid)
        End With
    End Sub
    ''' <summary>
    ''' Two operands, END and DES, with the same type list and no range.
    ''' </summary>
    Public Sub CriaBlocoLeSD(ByVal Coluna_ As Short, ByVal Linha_ As Short, ByRef Grid As Ladder)
        'Criar um bloco
        With Grid
            ' Símbolo
            .Simbolos(Coluna_, Linha_).Tipo = CLP.enuTipo_de_simbolo.RSD
            ' Two rows with two operands, END and DES, in that order; neither gets a range.
            .Simbolos(Coluna_, Linha_).Classe = CLP.enuClasse_do_simbolo.Bloco
            .Simbolos(Coluna_, Linha_).NaoConecta = False
            ' Declarações de nós
            .Simbolos(Coluna_, Linha_).No1 = Linha_ * .Colunas + Coluna_
            .Simbolos(Coluna_, Linha_).No2 = Linha_ * .Colunas + Coluna_ + 1
            .Simbolos(Coluna_, Linha_).Valor = 0
            .Simbolos(Coluna_, Linha_).Altura = 2
            'Operandos
            Dim end_ As New CLP.clsOperando
            end_.Nome = "END"
            end_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_8_bits, Nothing, Nothing, Nothing)
            end_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_8_bits_retentivos, Nothing, Nothing, Nothing)
            end_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_16_bits, Nothing, Nothing, Nothing)
            end_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_retentivas_16_bits, Nothing, Nothing, Nothing)
            end_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Entradas_Analogicas, Nothing, Nothing, Nothing)
            end_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Saidas_Analogicas, Nothing, Nothing, Nothing)
            end_.Valor = "?"
            Dim des_ As New CLP.clsOperando
            des_.Nome = "DES"
            des_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_8_bits, Nothing, Nothing, Nothing)
            des_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_8_bits_retentivos, Nothing, Nothing, Nothing)
            des_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_16_bits, Nothing, Nothing, Nothing)
            des_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_retentivas_16_bits, Nothing, Nothing, Nothing)
            des_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Entradas_Analogicas, Nothing, Nothing, Nothing)
            des_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Saidas_Analogicas, Nothing, Nothing, Nothing)
            ' DES has the same six types as END. There is no Constante in either list.
            des_.Valor = "?"
            .Simbolos(Coluna_, Linha_).Operandos = New Collection
            .Simbolos(Coluna_, Linha_).Operandos.Add(end_)
            .Simbolos(Coluna_, Linha_).Operandos.Add(des_)
            CriaParteDeBloco(Coluna_, Linha_ + 1, Grid.Simbolos(Coluna_, Linha_).No1, Grid)
        End With
    End Sub
    ''' <summary>
    ''' Same layout as LeSD, with DADO in place of DES.
    ''' </summary>
    Public Sub CriaBlocoGravaSD(ByVal Coluna_ As Short, ByVal Linha_ As Short, ByRef Grid As Ladder)
        'Criar um bloco
        With Grid
            ' Símbolo
            .Simbolos(Coluna_, Linha_).Tipo = CLP.enuTipo_de_simbolo.WSD
            ' WSD mirrors RSD: the same height, the same END operand and a second operand with the
            ' same six types.
            .Simbolos(Coluna_, Linha_).Classe = CLP.enuClasse_do_simbolo.Bloco
            .Simbolos(Coluna_, Linha_).NaoConecta = False
            ' Declarações de nós
            .Simbolos(Coluna_, Linha_).No1 = Linha_ * .Colunas + Coluna_
            .Simbolos(Coluna_, Linha_).No2 = Linha_ * .Colunas + Coluna_ + 1
            .Simbolos(Coluna_, Linha_).Valor = 0
            .Simbolos(Coluna_, Linha_).Altura = 2
            'Operandos
            Dim end_ As New CLP.clsOperando
            end_.Nome = "END"
            end_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_8_bits, Nothing, Nothing, Nothing)
            end_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_8_bits_retentivos, Nothing, Nothing, Nothing)
            end_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_16_bits, Nothing, Nothing, Nothing)
            end_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_retentivas_16_bits, Nothing, Nothing, Nothing)
            end_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Entradas_Analogicas, Nothing, Nothing, Nothing)
            end_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Saidas_Analogicas, Nothing, Nothing, Nothing)
            end_.Valor = "?"
            Dim dado_ As New CLP.clsOperando
            dado_.Nome = "DADO"
            dado_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_8_bits, Nothing, Nothing, Nothing)
            dado_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_8_bits_retentivos, Nothing, Nothing, Nothing)
            dado_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_16_bits, Nothing, Nothing, Nothing)
            dado_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_retentivas_16_bits, Nothing, Nothing, Nothing)
            dado_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Entradas_Analogicas, Nothing, Nothing, Nothing)
            dado_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Saidas_Analogicas, Nothing, Nothing, Nothing)
            dado_.Valor = "?"
            .Simbolos(Coluna_, Linha_).Operandos = New Collection
            .Simbolos(Coluna_, Linha_).Operandos.Add(end_)
            ' DADO is item 2 and END item 1, the same positions as DES and END in the RSD block.
            .Simbolos(Coluna_, Linha_).Operandos.Add(dado_)
            CriaParteDeBloco(Coluna_, Linha_ + 1, Grid.Simbolos(Coluna_, Linha_).No1, Grid)
        End With
    End Sub
    ''' <summary>
    ''' IHM block, 3 rows high. Ranges: CONT 0 to 65536, LIN 0 to 16, COL 0 to 64. VALOR 0 to 65536.
    ''' </summary>
    Public Sub CriaBlocoIHM(ByVal Coluna_ As Short, ByVal Linha_ As Short, ByRef Grid As Ladder)
        ' Three rows with four operands: CONT, LIN, COL and VALOR. The first three are
        ' constant-only.
        With Grid
            ' Símbolo
            .Simbolos(Coluna_, Linha_).Tipo = CLP.enuTipo_de_simbolo.IHM
            .Simbolos(Coluna_, Linha_).Classe = CLP.enuClasse_do_simbolo.Bloco
            .Simbolos(Coluna_, Linha_).NaoConecta = False
            ' Declarações de nós
            .Simbolos(Coluna_, Linha_).No1 = Linha_ * .Colunas + Coluna_
            .Simbolos(Coluna_, Linha_).No2 = Linha_ * .Colunas + Coluna_ + 1
            .Simbolos(Coluna_, Linha_).Valor = 0
            .Simbolos(Coluna_, Linha_).Altura = 3
            'Operandos
            Dim cont_ As New CLP.clsOperando
            cont_.Nome = "CONT"
            cont_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Constante, Nothing, Nothing, Nothing)
            cont_.VMax = 2 ^ 16
            cont_.VMin = 0
            cont_.Valor = "?"
            Dim lin_ As New CLP.clsOperando
            lin_.Nome = "LIN"
            lin_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Constante, Nothing, Nothing, Nothing)
            lin_.VMax = 16
            lin_.VMin = 0
            lin_.Valor = "?"
            Dim col_ As New CLP.clsOperando
            col_.Nome = "COL"
            col_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Constante, Nothing, Nothing, Nothing)
            col_.VMax = 64
            col_.VMin = 0
            col_.Valor = "?"
            Dim valor_ As New CLP.clsOperando
            valor_.Nome = "VALOR"
            valor_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_8_bits, Nothing, Nothing, Nothing)
            valor_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_8_bits_retentivos, Nothing, Nothing, Nothing)
            valor_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_16_bits, Nothing, Nothing, Nothing)
            valor_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_retentivas_16_bits, Nothing, Nothing, Nothing)
            valor_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Entradas_Digitais, Nothing, Nothing, Nothing)
            valor_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Saidas_Digitais, Nothing, Nothing, Nothing)
            valor_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Entradas_Analogicas, Nothing, Nothing, Nothing)
            valor_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Saidas_Analogicas, Nothing, Nothing, Nothing)
            ' VALOR is the only operand in this module that lists Texto, and it also accepts
            ' digital and analog inputs and outputs.
            valor_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Texto, Nothing, Nothing, Nothing)
            valor_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Constante, Nothing, Nothing, Nothing)
            valor_.VMax = 2 ^ 16
            valor_.VMin = 0
            valor_.Valor = "?"

            .Simbolos(Coluna_, Linha_).Operandos = New Collection
            .Simbolos(Coluna_, Linha_).Operandos.Add(cont_)
            .Simbolos(Coluna_, Linha_).Operandos.Add(lin_)
            .Simbolos(Coluna_, Linha_).Operandos.Add(col_)
            .Simbolos(Coluna_, Linha_).Operandos.Add(valor_)
            CriaParteDeBloco(Coluna_, Linha_ + 1, Grid.Simbolos(Coluna_, Linha_).No1, Grid)
            CriaParteDeBloco(Coluna_, Linha_ + 2, Grid.Simbolos(Coluna_, Linha_).No1, Grid)
        End With
    End Sub
    ''' <summary>
    ''' Writes a CAL block, two rows high, with a single operand ROT whose only allowed type is
    ''' Rotina.
    ''' </summary>
    Public Sub CriaBlocoCALL(ByVal Coluna_ As Short, ByVal Linha_ As Short, ByRef Grid As Ladder)
        'Criar um bloco
        With Grid
            ' Símbolo
            .Simbolos(Coluna_, Linha_).Tipo = CLP.enuTipo_de_simbolo.CAL
            .Simbolos(Coluna_, Linha_).Classe = CLP.enuClasse_do_simbolo.Bloco
            .Simbolos(Coluna_, Linha_).NaoConecta = False
            ' Declarações de nós
            .Simbolos(Coluna_, Linha_).No1 = Linha_ * .Colunas + Coluna_
            .Simbolos(Coluna_, Linha_).No2 = Linha_ * .Colunas + Coluna_ + 1
            .Simbolos(Coluna_, Linha_).Valor = 0
            .Simbolos(Coluna_, Linha_).Altura = 2
            ' Operandos
            Dim rot_ As New CLP.clsOperando
            rot_.Nome = "ROT"
            ' The only operand in this module with Tipo preset. It has a single allowed type, so
            ' nothing is left to choose.
            rot_.Tipo = CLP.enuTipos_De_Dados.Rotina
            ' The list holds the same single type assigned to Tipo above, so the operand's type
            ' and its allowed list agree.
            rot_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Rotina, Nothing, Nothing, Nothing)
            rot_.Valor = "?"

            .Simbolos(Coluna_, Linha_).Operandos = New Collection
            .Simbolos(Coluna_, Linha_).Operandos.Add(rot_)
            CriaParteDeBloco(Coluna_, Linha_ + 1, Grid.Simbolos(Coluna_, Linha_).No1, Grid)
        End With
    End Sub
    ''' <summary>
    ''' A one-row block: nothing is marked below it. Operandos is not replaced, so the cell keeps
    ''' the collection it already held.
    ''' </summary>
    Public Sub CriaBlocoEND(ByVal Coluna_ As Short, ByVal Linha_ As Short, ByRef Grid As Ladder)
        'Criar um bloco END
        With Grid
            ' Símbolo
            .Simbolos(Coluna_, Linha_).Tipo = CLP.enuTipo_de_simbolo.ENDD
            ' Class Bloco with Altura 1, so Excluir_Simbolo sends it to ApagaBloco_UmaLinha and
            ' clears just this cell.
            .Simbolos(Coluna_, Linha_).Classe = CLP.enuClasse_do_simbolo.Bloco
            .Simbolos(Coluna_, Linha_).NaoConecta = False
            ' Declarações de nós
            .Simbolos(Coluna_, Linha_).No1 = Linha_ * .Colunas + Coluna_
            .Simbolos(Coluna_, Linha_).No2 = Linha_ * .Colunas + Coluna_ + 1
            .Simbolos(Coluna_, Linha_).Valor = 0
            ' No CriaParteDeBloco call follows, which matches Altura 1.
            .Simbolos(Coluna_, Linha_).Altura = 1
        End With
    End Sub
    ''' <summary>
    ''' One-row content on two rows. The lower row is only reserved.
    ''' </summary>
    Public Sub CriaBlocoPULSO(ByVal Coluna_ As Short, ByVal Linha_ As Short, ByRef Grid As Ladder)
        ' Two rows with one operand, PUL, which accepts only bit memories and system bits.
        With Grid
            ' Símbolo
            .Simbolos(Coluna_, Linha_).Tipo = CLP.enuTipo_de_simbolo.PULSO
            .Simbolos(Coluna_, Linha_).Classe = CLP.enuClasse_do_simbolo.Bloco
            .Simbolos(Coluna_, Linha_).NaoConecta = False
            ' Declarações de nós
            .Simbolos(Coluna_, Linha_).No1 = Linha_ * .Colunas + Coluna_
            .Simbolos(Coluna_, Linha_).No2 = Linha_ * .Colunas + Coluna_ + 1
            .Simbolos(Coluna_, Linha_).Valor = 0
            .Simbolos(Coluna_, Linha_).Altura = 2
            ' Operandos
            Dim Pul_ As New CLP.clsOperando
            Pul_.Nome = "PUL"
            Pul_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_bits, Nothing, Nothing, Nothing)
            Pul_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Memorias_bits_retentivos, Nothing, Nothing, Nothing)
            Pul_.Tipos_De_Dados.Add(CLP.enuTipos_De_Dados.Bits_do_sistema, Nothing, Nothing, Nothing)
            ' PUL gets no range and has no Constante type.
            Pul_.Valor = "?"
            .Simbolos(Coluna_, Linha_).Operandos = New Collection
            .Simbolos(Coluna_, Linha_).Operandos.Add(Pul_)
            ' Cria outra linha com aparencia de nó porém com conteudo nulo --- Outra linha
            CriaParteDeBloco(Coluna_, Linha_ + 1, Grid.Simbolos(Coluna_, Linha_).No1, Grid)
        End With
    End Sub

    ''' <summary>
    ''' Cria espaço em modo "Parte de bloco"
    ''' </summary>
    ''' <param name="No_ref">No_ref aponta para o Nó 1 do primordial</param>
    Public Sub CriaParteDeBloco(ByVal Coluna_ As Integer, ByVal Linha_ As Integer, ByVal No_ref As Short, ByRef Grid As Ladder)
        ' Class Bloco makes the cell count as occupied in VerificaAreaBloco. NaoConecta True and
        ' No2 = 0 keep it out of the rung.
        Grid.Simbolos(Coluna_, Linha_).Tipo = CLP.enuTipo_de_simbolo.Parte_De_Bloco
        Grid.Simbolos(Coluna_, Linha_).Classe = CLP.enuClasse_do_simbolo.Bloco
        ' NaoConecta True is shared with comment cells; CriaNOP sets it back to False when the
        ' block is deleted.
        Grid.Simbolos(Coluna_, Linha_).NaoConecta = True
        ' No1 holds the head cell's No1, not this cell's own node. Altura and Operandos are left
        ' as they were.
        Grid.Simbolos(Coluna_, Linha_).No1 = No_ref
        ' Because No1 is copied from the head, two cells hold one No1 value. With Colunas = 10 an
        ' ADD head at (5, 2) has No1 25, and its marker at (5, 3) also reads 25 rather than its
        ' own 35.
        Grid.Simbolos(Coluna_, Linha_).No2 = 0
        Grid.Simbolos(Coluna_, Linha_).Valor = 0
    End Sub
#End Region

    ''' <summary>
    ''' Deletion depends on Classe. On an empty cell (class NOP) it removes the cell's vertical link.
    ''' </summary>
    Public Sub Excluir_Simbolo(ByVal Coluna_ As Integer, ByVal Linha_ As Integer, ByRef Grid As Ladder)
        ' Dispatch is on Classe, so a Parte_De_Bloco marker, whose class is Bloco, also enters the
        ' block branch with its own Altura. CriaParteDeBloco leaves Altura as it was, so a marker
        ' laid over a cell made by CriaNOP has Altura 1, and only that one cell is reset.
        Select Case Grid.Simbolos(Coluna_, Linha_).Classe
            Case CLP.enuClasse_do_simbolo.Bloco
                ' Altura decides how many rows of the block are cleared. A value outside 1 to 3
                ' deletes nothing.
                Select Case Grid.Simbolos(Coluna_, Linha_).Altura
                    ' Altura 1 is set by CriaBlocoEND among the block creators.
                    Case 1
                        ApagaBloco_UmaLinha(Coluna_, Linha_, Grid)
                    Case 2
                        ApagaBloco_DuasLinhas(Coluna_, Linha_, Grid)
                    Case 3
                        ApagaBloco_TresLinhas(Coluna_, Linha_, Grid)
                End Select
            ' Contacts, coils and empty cells share this branch. Tipo decides whether the cell is
            ' emptied or only its node group is removed.
            Case CLP.enuClasse_do_simbolo.Contato, CLP.enuClasse_do_simbolo.Saida, CLP.enuClasse_do_simbolo.NOP
                Select Case Grid.Simbolos(Coluna_, Linha_).Tipo
                        ' Se for um bloco NOP
                    Case CLP.enuTipo_de_simbolo.NOP
                        ' The node pair comes from the cell position, with the same formula used
                        ' when the symbol was created.
                        Dim Apaga_No1 As Integer = (Linha_ * Grid.Colunas + Coluna_)
                        ' Example: Colunas = 10 and cell (3, 2) give nodes 23 and 24.
                        Dim Apaga_No2 As Integer = (Linha_ * Grid.Colunas + Coluna_ + 1)
                        ' The cell itself is not changed on this path. Only one node group
                        ' touching 23, or failing that 24, is cleared from Grid.Grupos.
                        Apaga_Grupo_Nós_V(Apaga_No1, Apaga_No2, Grid)
                        Redesenha_regiao(Linha_, Grid)
                        Desenha_Selecao(Coluna_, Linha_, Grid)
                    Case Else
                        ' The contact or coil becomes a pass-through with the same nodes, so the
                        ' rung stays connected across the gap.
                        CriaNOP(Coluna_, Linha_, Grid)
                        ' The whole row is redrawn before the single cell's link, so the link
                        ' drawing comes last for this cell.
                        Redesenha_regiao(Linha_, Grid)
                        Desenha_Uma_Ligacao(Coluna_, Linha_, Grid)
                        Desenha_Selecao(Coluna_, Linha_, Grid)
                End Select
            Case CLP.enuClasse_do_simbolo.Linha
                ' The nodes are read before CriaNOP rewrites the cell, so the matching group can
                ' still be found afterwards.
                Dim Apaga_No1 As Short = Grid.Simbolos(Coluna_, Linha_).No1
                ' No1 is read into a Short and No2 into an Integer, and both are passed on as
                ' Integer to Apaga_Grupo_Nós_H.
                Dim Apaga_No2 As Integer = Grid.Simbolos(Coluna_, Linha_).No2
                CriaNOP(Coluna_, Linha_, Grid)
                ' Only a group with exactly this pair is removed. For a filler at (4, 2) with
                ' Colunas = 10, that is the pair 24 and 25.
                Apaga_Grupo_Nós_H(Apaga_No1, Apaga_No2, Grid)
                Redesenha_regiao(Linha_, Grid)
                Desenha_Uma_Ligacao(Coluna_, Linha_, Grid)
                Desenha_Selecao(Coluna_, Linha_, Grid)
            Case CLP.enuClasse_do_simbolo.Comentario
                ' A comment on row 0 is never deleted.
                If Linha_ > 0 Then
                    ' CriaNOP on every column restores position nodes and resets NaoConecta and
                    ' Valor, so the row returns to the grid as empty cells.
                    For i As Integer = 0 To Grid.Colunas - 1
                        CriaNOP(i, Linha_, Grid)
                    Next
                    Redesenha_regiao(Linha_, Grid)
                    Desenha_Selecao(Coluna_, Linha_, Grid)
                End If
        End Select
    End Sub
    ''' <summary>
    ''' A block of height 1 only needs its own cell turned back into NOP.
    ''' </summary>
    Private Sub ApagaBloco_UmaLinha(ByVal Coluna_ As Integer, ByVal Linha_ As Integer, ByRef Grid As Ladder)
        ' Unlike the contact path, no link is redrawn here; the cell is redrawn with
        ' Desenha_simbolo and then the selection is drawn.
        CriaNOP(Coluna_, Linha_, Grid)
        Desenha_simbolo(Coluna_, Linha_, Grid)
        Desenha_Selecao(Coluna_, Linha_, Grid)
    End Sub
    ''' <summary>
    ''' Head row and lower row both become NOP, which frees them for new blocks. The selection is
    ''' redrawn on the head.
    ''' </summary>
    Private Sub ApagaBloco_DuasLinhas(ByVal Coluna_ As Integer, ByVal Linha_ As Integer, ByRef Grid As Ladder)
        CriaNOP(Coluna_, Linha_, Grid)
        Desenha_simbolo(Coluna_, Linha_, Grid)
        ' The lower row is reset in the head's column. This covers the block's rows when Coluna_
        ' and Linha_ name the head cell, since the markers lie straight below it.
        CriaNOP(Coluna_, Linha_ + 1, Grid)
        Desenha_simbolo(Coluna_, Linha_ + 1, Grid)
        Desenha_Selecao(Coluna_, Linha_, Grid)
    End Sub
    ''' <summary>
    ''' Same as the two-row case, with a third row.
    ''' </summary>
    Private Sub ApagaBloco_TresLinhas(ByVal Coluna_ As Integer, ByVal Linha_ As Integer, ByRef Grid As Ladder)
        CriaNOP(Coluna_, Linha_, Grid)
        Desenha_simbolo(Coluna_, Linha_, Grid)
        CriaNOP(Coluna_, Linha_ + 1, Grid)
        Desenha_simbolo(Coluna_, Linha_ + 1, Grid)
        ' Each row is reset and then redrawn in turn, top to bottom, before the selection is drawn
        ' on the head.
        CriaNOP(Coluna_, Linha_ + 2, Grid)
        Desenha_simbolo(Coluna_, Linha_ + 2, Grid)
        Desenha_Selecao(Coluna_, Linha_, Grid)
    End Sub
    ''' <summary>
    ''' Removes only the first group whose No1 and No2 both match, then stops.
    ''' </summary>
    Private Sub Apaga_Grupo_Nós_H(ByVal Nó1 As Integer, ByVal Nó2 As Integer, ByRef Grid As Ladder)
        ' Verifica toda a matriz de nós, e se estiver ocupada, checa se pertence ao grupo
        For i As Integer = 0 To Grid.Grupos.GetLength(0) - 1
            ' And evaluates both comparisons. The first index where both match is passed to
            ' Exclui_No_Por_Indice and the loop ends, so a later entry with the same pair stays.
            If Grid.Grupos(i).No1 = Nó1 And Grid.Grupos(i).No2 = Nó2 Then Exclui_No_Por_Indice(i, Grid) : Exit For
        Next

    End Sub
    ''' <summary>
    ''' Clears one node group linked to a cell's nodes, where Nó1 is the cell's left node and Nó2
    ''' its right, both computed from position in Excluir_Simbolo.
    ''' </summary>
    Private Sub Apaga_Grupo_Nós_V(ByVal Nó1 As Integer, ByVal Nó2 As Integer, ByRef Grid As Ladder)
        For i As Integer = 0 To Grid.Grupos.GetLength(0) - 1
            ' Array.Clear resets this entry to its default value and keeps the array length. At
            ' most one entry is cleared by this routine.
            If Grid.Grupos(i).No1 = (Nó1) Or Grid.Grupos(i).No2 = (Nó1) Then System.Array.Clear(Grid.Grupos, i, 1) : Exit Sub
        Next
        ' Nó2 is searched only when no group touches Nó1.
        For i As Integer = 0 To Grid.Grupos.GetLength(0) - 1
            ' Reached only when no entry has Nó1 at either end. Exit Sub after the first match
            ' means at most one entry is cleared per call.
            If Grid.Grupos(i).No1 = (Nó2) Or Grid.Grupos(i).No2 = Nó2 Then System.Array.Clear(Grid.Grupos, i, 1) : Exit Sub
        Next
    End Sub
    ''' <summary>
    ''' True on the first cell that uses Nó as No1 or No2. False when none does. With Nó = 0 it
    ''' matches block lower rows and comment cells, which store 0.
    ''' </summary>
    Private Function Busca_Simbolo(ByVal Nó As Integer, ByRef Grid As Ladder) As Boolean
        ' The first dimension of Simbolos is the column and the second the row, matching
        ' Simbolos(Coluna, Linha) elsewhere, so the scan walks down column 0 first.
        For i As Integer = 0 To Grid.Simbolos.GetLength(0) - 1
            For ii As Integer = 0 To Grid.Simbolos.GetLength(1) - 1
                ' Or evaluates both sides. A cell matches whether the node is its left or its
                ' right end; (0, 0) has No1 = 0 from the position formula.
                If Grid.Simbolos(i, ii).No1 = (Nó) Or Grid.Simbolos(i, ii).No2 = (Nó) Then
                    ' Returns at the first match. If the loops finish without one, the function
                    ' returns its default False.
                    Busca_Simbolo = True
                    Exit Function
                End If
            Next
        Next
    End Function
End Module
