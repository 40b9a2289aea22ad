' Fills the tag-editor, monitor and history grids and the memory-type pickers from the global
' Variaveis collection and the selected CPU's limits, and writes grid edits back to the matching
' variable. Each grid finds its variable by the address string held in a fixed column: 0 in the
' tag grid, 1 in the monitor grid and 3 in the history grid. The Carrega_ loaders and the
' Tag_Editado handlers must therefore agree on column layout. VariaveisParaExibir caps how many
' rows of a type are shown, and ExibirNovaLinha appends the next one. The system bytes %B0 to %B10
' are turned into clock, scan-time and serial status texts, and helpers validate names and flatten
' named variables into an array.
Imports System.ComponentModel
Imports System.Math
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Collections.ObjectModel
Imports CLP

Module modForm

    ''' <summary>
    ''' Rebuilds the memory-type picker with one entry per data type, each labelled with the
    ''' selected CPU's count for that type. Clear runs first, so Items(i) is always the entry just
    ''' added. The Tag holds the enum value a caller reads back to learn which type was picked,
    ''' while the key string and image index 0 are fixed per entry.
    ''' </summary>
    Public Sub Carrega_List_Tipos_de_Memoria(ByRef Lista As ListView, ByVal CPU As clsConfiguracoes)

        Lista.Clear()

        Lista.Items.Add("1", "Entradas Digitais : " & CPU.CPU_Selecionada.entradas_digitais, 0)
        Lista.Items(0).Tag = enuTipos_De_Dados.Entradas_Digitais
        Lista.Items.Add("2", "Saidas Digitais : " & CPU.CPU_Selecionada.Saidas_Digitais, 0)
        Lista.Items(1).Tag = enuTipos_De_Dados.Saidas_Digitais

        Lista.Items.Add("3", "Memórias bits : " & CPU.CPU_Selecionada.Memorias_bits, 0)
        Lista.Items(2).Tag = enuTipos_De_Dados.Memorias_bits
        Lista.Items.Add("4", "Memórias bits retentivas : " & CPU.CPU_Selecionada.Memorias_bits_retentivos, 0)
        Lista.Items(3).Tag = enuTipos_De_Dados.Memorias_bits_retentivos

        Lista.Items.Add("5", "Memórias 8 bits : " & CPU.CPU_Selecionada.Memorias_8_bits, 0)
        Lista.Items(4).Tag = enuTipos_De_Dados.Memorias_8_bits
        Lista.Items.Add("6", "Memórias 8 bits retentivas : " & CPU.CPU_Selecionada.Memorias_8_bits_retentivos, 0)
        Lista.Items(5).Tag = enuTipos_De_Dados.Memorias_8_bits_retentivos

        Lista.Items.Add("7", "Memórias 16 bits : " & CPU.CPU_Selecionada.Memorias_16_bits, 0)
        Lista.Items(6).Tag = enuTipos_De_Dados.Memorias_16_bits
        Lista.Items.Add("8", "Memórias 16 bits retentivas : " & CPU.CPU_Selecionada.Memorias_retentivas_16_bits, 0)
        Lista.Items(7).Tag = enuTipos_De_Dados.Memorias_retentivas_16_bits

        Lista.Items.Add("9", "Memórias 32 bits unsigned : " & CPU.CPU_Selecionada.Memorias_32_bits_unsigned, 0)
        Lista.Items(8).Tag = enuTipos_De_Dados.Memorias_32_bits_unsigned
        Lista.Items.Add("10", "Memórias 32 bits unsigned retentivas : " & CPU.CPU_Selecionada.Memorias_retentivas_32_bits_unsigned, 0)
        Lista.Items(9).Tag = enuTipos_De_Dados.Memorias_retentivas_32_bits_unsigned

        Lista.Items.Add("11", "Acumulador Timers : " & CPU.CPU_Selecionada.Acumulador_timers, 0)
        Lista.Items(10).Tag = enuTipos_De_Dados.Acumulador_timers
        Lista.Items.Add("12", "Acumulador contador : " & CPU.CPU_Selecionada.Acumulador_contador, 0)
        Lista.Items(11).Tag = enuTipos_De_Dados.Acumulador_Contador

        Lista.Items.Add("13", "Entrada Analógica : " & CPU.CPU_Selecionada.Entradas_Analogicas, 0)
        Lista.Items(12).Tag = enuTipos_De_Dados.Entradas_Analogicas
        Lista.Items.Add("14", "Saida Analógica : " & CPU.CPU_Selecionada.Saidas_Analogicas, 0)
        Lista.Items(13).Tag = enuTipos_De_Dados.Saidas_Analogicas


        Lista.Items.Add("15", "Bits do sistema : " & CPU.CPU_Selecionada.Bits_do_sistema, 0)
        Lista.Items(14).Tag = enuTipos_De_Dados.Bits_do_sistema
        Lista.Items.Add("16", "Bytes do sistema : " & CPU.CPU_Selecionada.Bytes_do_sistema, 0)
        Lista.Items(15).Tag = enuTipos_De_Dados.Bytes_do_sistema
        Lista.Items.Add("17", "Bloco de Texto : " & CPU.CPU_Selecionada.blocos_de_texto, 0)
        Lista.Items(16).Tag = enuTipos_De_Dados.Texto

    End Sub

    ''' <summary>
    ''' Collects the names the monitor may offer: only named variables, excluding digital and analog
    ''' inputs, system bits and bytes, text blocks and both 32-bit types. The result is an empty
    ''' collection when nothing qualifies.
    ''' </summary>
    Public Function Lista_Nome_Das_Variaveis_Para_Monitor() As Collection

        Dim c As New Collection
        For Each var As clsVariavel In Variaveis
            If var.Nome <> "" And
            var.Tipo <> enuTipos_De_Dados.Entradas_Digitais And
            var.Tipo <> enuTipos_De_Dados.Entradas_Analogicas And
            var.Tipo <> enuTipos_De_Dados.Bytes_do_sistema And
            var.Tipo <> enuTipos_De_Dados.Bits_do_sistema And
            var.Tipo <> enuTipos_De_Dados.Texto And
            var.Tipo <> enuTipos_De_Dados.Memorias_32_bits_unsigned And
            var.Tipo <> enuTipos_De_Dados.Memorias_retentivas_32_bits_unsigned Then

                c.Add(var.Nome)

            End If

        Next
        Return c

    End Function


    ''' <summary>
    ''' Same picker as Carrega_List_Tipos_de_Memoria without the 32-bit and text types. Keys keep
    ''' the full list's numbering, jumping from 8 to 11, so a key names the same type in both lists.
    ''' The Items indexes are renumbered, so each Tag line must use the index of the item added just
    ''' before it.
    ''' </summary>
    Public Sub Carrega_List_Tipos_de_Memoria_Monitoramento(ByRef Lista As ListView, ByVal CPU As clsConfiguracoes)

        Lista.Clear()

        Lista.Items.Add("1", "Entradas Digitais : " & CPU.CPU_Selecionada.entradas_digitais, 0)
        Lista.Items(0).Tag = enuTipos_De_Dados.Entradas_Digitais
        Lista.Items.Add("2", "Saidas Digitais : " & CPU.CPU_Selecionada.Saidas_Digitais, 0)
        Lista.Items(1).Tag = enuTipos_De_Dados.Saidas_Digitais

        Lista.Items.Add("3", "Memórias bits : " & CPU.CPU_Selecionada.Memorias_bits, 0)
        Lista.Items(2).Tag = enuTipos_De_Dados.Memorias_bits
        Lista.Items.Add("4", "Memórias bits retentivas : " & CPU.CPU_Selecionada.Memorias_bits_retentivos, 0)
        Lista.Items(3).Tag = enuTipos_De_Dados.Memorias_bits_retentivos

        Lista.Items.Add("5", "Memórias 8 bits : " & CPU.CPU_Selecionada.Memorias_8_bits, 0)
        Lista.Items(4).Tag = enuTipos_De_Dados.Memorias_8_bits
        Lista.Items.Add("6", "Memórias 8 bits retentivas : " & CPU.CPU_Selecionada.Memorias_8_bits_retentivos, 0)
        Lista.Items(5).Tag = enuTipos_De_Dados.Memorias_8_bits_retentivos

        Lista.Items.Add("7", "Memórias 16 bits : " & CPU.CPU_Selecionada.Memorias_16_bits, 0)
        Lista.Items(6).Tag = enuTipos_De_Dados.Memorias_16_bits
        Lista.Items.Add("8", "Memórias 16 bits retentivas : " & CPU.CPU_Selecionada.Memorias_retentivas_16_bits, 0)
        Lista.Items(7).Tag = enuTipos_De_Dados.Memorias_retentivas_16_bits

        Lista.Items.Add("11", "Acumulador Timers : " & CPU.CPU_Selecionada.Acumulador_timers, 0)
        Lista.Items(8).Tag = enuTipos_De_Dados.Acumulador_timers
        Lista.Items.Add("12", "Acumulador contador : " & CPU.CPU_Selecionada.Acumulador_contador, 0)
        Lista.Items(9).Tag = enuTipos_De_Dados.Acumulador_Contador

        Lista.Items.Add("13", "Entrada Analógica : " & CPU.CPU_Selecionada.Entradas_Analogicas, 0)
        Lista.Items(10).Tag = enuTipos_De_Dados.Entradas_Analogicas
        Lista.Items.Add("14", "Saida Analógica : " & CPU.CPU_Selecionada.Saidas_Analogicas, 0)
        Lista.Items(11).Tag = enuTipos_De_Dados.Saidas_Analogicas
        Lista.Items.Add("15", "Bits do sistema : " & CPU.CPU_Selecionada.Bits_do_sistema, 0)
        Lista.Items(12).Tag = enuTipos_De_Dados.Bits_do_sistema
        Lista.Items.Add("16", "Bytes do sistema : " & CPU.CPU_Selecionada.Bytes_do_sistema, 0)
        Lista.Items(13).Tag = enuTipos_De_Dados.Bytes_do_sistema


    End Sub

    ''' <summary>
    ''' Loads the tag-editor grid with address, name and comment for variables of one type, in
    ''' collection order. Rows are capped by VariaveisParaExibir, which hides trailing variables
    ''' that have neither name nor comment. The name cell turns aqua when any program in Ladders
    ''' references the address, and stays white otherwise.
    ''' </summary>
    Public Sub Carrega_DataView_Tags(ByRef Data As DataGridView, Tipo As enuTipos_De_Dados, ByRef Ladders As collection)

        Dim VarCount As Integer = VariaveisParaExibir(Tipo)
        Dim Indice As Integer
        Dim linha As Integer
        Data.Rows.Clear()

        For Each var As clsVariavel In Variaveis


            If var.Tipo = Tipo Then

                ' Indice counts rows added so far; once it reaches the cap, the outer loop stops
                ' instead of scanning the rest of the collection.
                Indice += 1
                linha = Data.Rows.Add(var.Endereco, var.Nome, var.Comentario)

                ' White is set first so only referenced tags stand out; the search below changes
                ' the colour at most once.
                Data.Rows(linha).Cells(1).Style.BackColor = Color.White


                'Verifica se o tag é referenciado em algum programa
                For Each Ladder As Ladder.Ladder In Ladders

                    ' The first program containing the address is enough, so the inner loop exits
                    ' there.
                    If Ladder.LocalizarVariavel(var.Endereco) Then

                        Data.Rows(linha).Cells(1).Style.BackColor = Color.Aqua
                        Exit For
                    End If

                Next

            End If

            If Indice = VarCount Then Exit For

        Next

    End Sub

    ''' <summary>
    ''' Refills the monitor grid while keeping the user's scroll position and sort. With Todas false
    ''' it lists named variables of the given type, up to the VariaveisParaExibir cap. With Todas
    ''' true it lists every named variable flagged Monitorar, of any type. Column 0 receives the
    ''' literal x and column 1 the address, which Tag_Editado_Monitor uses as the lookup key.
    ''' </summary>
    Public Sub Carrega_DataView_Tags_Monitor(ByRef Data As DataGridView, Tipo As enuTipos_De_Dados, Todas As Boolean)
        Dim Primeiralinha As Integer

        ' The top visible row is saved before Rows.Clear discards the rows; with an empty grid it
        ' stays 0.
        If Data.RowCount > 0 Then
            Primeiralinha = Data.FirstDisplayedScrollingRowIndex
        End If

        ' When nothing is sorted yet, only the ascending glyph is set on column 1; no sort is
        ' performed here.
        If IsNothing(Data.SortedColumn) Then
            Data.Columns.Item(1).HeaderCell.SortGlyphDirection = SortOrder.Ascending
        End If


        Data.Rows.Clear()

        If Not Todas Then


            Dim VarCount As Integer = VariaveisParaExibir(Tipo)
            Dim Indice As Integer

            For Each var As clsVariavel In Variaveis


                ' Indice counts only named rows, while the cap counts positions among all
                ' variables of the type. The early exit therefore fires only when the two
                ' coincide; otherwise the loop runs to the end.
                If var.Tipo = Tipo And var.Nome <> "" Then

                    Indice += 1
                    Data.Rows.Add("x", var.Endereco, var.Nome, var.ValorMonitorado, var.Comentario)

                End If

                If Indice = VarCount Then Exit For

            Next

        Else
            For Each var As clsVariavel In Variaveis

                If var.Monitorar And var.Nome <> "" Then
                    Data.Rows.Add("x", var.Endereco, var.Nome, var.ValorMonitorado, var.Comentario)
                End If


            Next

        End If

        ' Rows are added in collection order, so an active sort is reapplied in the direction the
        ' grid last used.
        If Not IsNothing(Data.SortedColumn) Then

            If Data.SortOrder = SortOrder.Ascending Then
                Data.Sort(Data.SortedColumn, ListSortDirection.Ascending)
            Else
                Data.Sort(Data.SortedColumn, ListSortDirection.Descending)
            End If

        End If

        ' Restores the saved top row, clamped when the list shrank: a saved 40 with 12 rows left
        ' gives 11.
        If Data.RowCount > 0 Then
            Data.FirstDisplayedScrollingRowIndex = Min(Primeiralinha, Data.RowCount - 1)

        End If
    End Sub

    ''' <summary>
    ''' Builds the controller clock text from system bytes. %B4, %B5 and %B6 are joined with
    ''' slashes, %B3 gives the weekday, and %B2, %B1 and %B0 are joined with colons. Each lookup is
    ''' by address key.
    ''' </summary>
    Public Function Carrega_DataHora_Monitor() As String
        Dim Aux As String
        Dim DiaSemana As String

        Dim Var1 As clsVariavel
        Dim Var2 As clsVariavel
        Dim Var3 As clsVariavel


        Var1 = Variaveis("%B4")
        Var2 = Variaveis("%B5")
        Var3 = Variaveis("%B6")

        Aux = Format(Var1.ValorMonitorado, "00") & "/" & Format(Var2.ValorMonitorado, "00") & "/" & Format(Var3.ValorMonitorado, "2000") & " "

        Var1 = Variaveis("%B3")

        ' Codes 1 to 7 map to Sunday through Saturday. Any other value matches no case, so
        ' DiaSemana stays Nothing and the text starts directly with the date.
        Select Case Var1.ValorMonitorado

            Case 1
                DiaSemana = "domingo, "
            Case 2
                DiaSemana = "segunda-feira, "
            Case 3
                DiaSemana = "terça-feira, "
            Case 4
                DiaSemana = "quarta-feira, "
            Case 5
                DiaSemana = "quinta-feira, "
            Case 6
                DiaSemana = "sexta-feira, "
            Case 7
                DiaSemana = "sábado, "

        End Select

        Var1 = Variaveis("%B2")
        Var2 = Variaveis("%B1")
        Var3 = Variaveis("%B0")

        ' Each part is padded to two digits, so %B2 = 9, %B1 = 5 and %B0 = 7 give 09:05:07, placed
        ' after the space that already ends Aux.
        Aux += Format(Var1.ValorMonitorado, "00") & ":" & Format(Var2.ValorMonitorado, "00") & ":" & Format(Var3.ValorMonitorado, "00")

        Return DiaSemana & Aux

    End Function

    ''' <summary>
    ''' Scan time is %B7 times 10 in milliseconds, so a value of 3 yields 30ms.
    ''' </summary>
    Public Function Carrega_Varredura_Monitor() As String
        Dim Var As clsVariavel
        Var = Variaveis("%B7")
        Return Var.ValorMonitorado * 10 & "ms"
    End Function

    ''' <summary>
    ''' Translates status byte %B8 for the first serial port: 0 idle, 1 ok, 2 time-out, 3 CRC error,
    ''' 4 address mismatch, and anything else the indeterminate text. Com2 and Com3 repeat this
    ''' table for %B9 and %B10, so a new code must be added to all three.
    ''' </summary>
    Public Function Carrega_Status_Com1() As String
        Dim Var As clsVariavel

        Var = Variaveis("%B8")

        Select Case Var.ValorMonitorado
            Case 0
                Return "Sem atividade."
            Case 1
                Return "Comunicação ok."
            Case 2
                Return "Time-out."
            Case 3
                Return "Erro CRC."
            Case 4
                Return "Endereço diferente."
            Case Else
                Return "Indeterminado."
        End Select

    End Function

    Public Function Carrega_Status_Com2() As String
        Dim Var As clsVariavel

        Var = Variaveis("%B9")

        Select Case Var.ValorMonitorado
            Case 0
                Return "Sem atividade."
            Case 1
                Return "Comunicação ok."
            Case 2
                Return "Time-out."
            Case 3
                Return "Erro CRC."
            Case 4
                Return "Endereço diferente."
            Case Else
                Return "Indeterminado."
        End Select

    End Function

    Public Function Carrega_Status_Com3() As String
        Dim Var As clsVariavel

        Var = Variaveis("%B10")

        Select Case Var.ValorMonitorado
            Case 0
                Return "Sem atividade."
            Case 1
                Return "Comunicação ok."
            Case 2
                Return "Time-out."
            Case 3
                Return "Erro CRC."
            Case 4
                Return "Endereço diferente."
            Case Else
                Return "Indeterminado."
        End Select

    End Function

    ''' <summary>
    ''' Lists every variable flagged for history or chart. Columns are x, history flag, chart flag,
    ''' address, name and comment. Tag_Editado_Historico reads the address from column 3, so the two
    ''' must change together.
    ''' </summary>
    Public Sub Carrega_DataView_Tags_Historico(ByRef Data As DataGridView)

        Data.Rows.Clear()

        For Each var As clsVariavel In Variaveis


            If var.Historico Or var.Grafico Then

                Data.Rows.Add("x", var.Historico, var.Grafico, var.Endereco, var.Nome, var.Comentario)

            End If


        Next

    End Sub

    ''' <summary>
    ''' Decides how many entries of a type the grids show: the 1-based position, among that type's
    ''' variables in collection order, of the last one with a name or comment. Ten variables of a
    ''' type with only the 3rd and 7th named give 7, hiding rows 8 to 10. When none is named or
    ''' commented it returns 5, so an untouched type still shows up to five rows.
    ''' </summary>
    Private Function VariaveisParaExibir(TipoVar As enuTipos_De_Dados) As Integer

        Dim VarCount As Integer
        Dim Imprimivel As Integer

        For Each var As clsVariavel In Variaveis

            If var.Tipo = TipoVar Then

                VarCount += 1


                If var.Nome <> "" Or var.Comentario <> "" Then

                    Imprimivel = VarCount

                End If


            End If

        Next

        If Imprimivel = 0 Then Imprimivel = 5

        Return Imprimivel

    End Function

    ''' <summary>
    ''' Appends one more memory of the given type and shows it as a new grid row. The address after
    ''' the highest one of that type (the grid hides trailing unnamed ones) is passed as the next
    ''' index and the CPU limit as the cap. On success the new row is read from
    ''' the last item of Variaveis, so each Cria_ function must add its variable at the end. Types
    ''' without a case, such as the system bits and bytes, add nothing. CPU is late bound, so each
    ''' member name must exist on the object passed.
    ''' </summary>
    Public Sub ExibirNovaLinha(ByRef Data As DataGridView, Tipo As enuTipos_De_Dados, CPU As Object)

        ' The next free index is one past the highest EnderecoAbsoluto of this type: addresses 0,
        ' 1 and 4 give 5, and no variable of the type gives 0.
        Dim Indice As Integer
        For Each var As clsVariavel In Variaveis
            If var.Tipo = Tipo AndAlso var.EnderecoAbsoluto >= Indice Then Indice = var.EnderecoAbsoluto + 1
        Next

        Select Case Tipo

            Case enuTipos_De_Dados.Acumulador_Contador

                If Cria_Memorias_Acumulador_Contador(Indice, CPU.Acumulador_contador) Then
                    ' Variaveis.Count is the index of the last item because the collection is
                    ' indexed from 1.
                    Data.Rows.Add(Variaveis.Item(Variaveis.Count).Endereco, Variaveis.Item(Variaveis.Count).Nome, Variaveis.Item(Variaveis.Count).Comentario)
                End If

            Case enuTipos_De_Dados.Acumulador_timers

                If Cria_Memorias_Acumulador_Timers(Indice, CPU.Acumulador_timers) Then
                    Data.Rows.Add(Variaveis.Item(Variaveis.Count).Endereco, Variaveis.Item(Variaveis.Count).Nome, Variaveis.Item(Variaveis.Count).Comentario)
                End If

            Case enuTipos_De_Dados.Entradas_Analogicas

                If Cria_Memorias_Entrada_Analogica(Indice, CPU.Entradas_Analogicas) Then
                    Data.Rows.Add(Variaveis.Item(Variaveis.Count).Endereco, Variaveis.Item(Variaveis.Count).Nome, Variaveis.Item(Variaveis.Count).Comentario)
                End If

            Case enuTipos_De_Dados.Entradas_Digitais

                If Cria_Entradas_Digitais(Indice, CPU.Entradas_Digitais) Then
                    Data.Rows.Add(Variaveis.Item(Variaveis.Count).Endereco, Variaveis.Item(Variaveis.Count).Nome, Variaveis.Item(Variaveis.Count).Comentario)
                End If

            Case enuTipos_De_Dados.Memorias_16_bits

                If Cria_Memorias_16bits(Indice, CPU.Memorias_16_bits) Then
                    Data.Rows.Add(Variaveis.Item(Variaveis.Count).Endereco, Variaveis.Item(Variaveis.Count).Nome, Variaveis.Item(Variaveis.Count).Comentario)
                End If

            Case enuTipos_De_Dados.Memorias_32_bits_unsigned

                If Cria_Memorias_32bits_Unsigned(Indice, CPU.Memorias_32_bits_unsigned) Then
                    Data.Rows.Add(Variaveis.Item(Variaveis.Count).Endereco, Variaveis.Item(Variaveis.Count).Nome, Variaveis.Item(Variaveis.Count).Comentario)
                End If

            Case enuTipos_De_Dados.Memorias_8_bits

                If Cria_Memorias_8bits(Indice, CPU.Memorias_8_bits) Then
                    Data.Rows.Add(Variaveis.Item(Variaveis.Count).Endereco, Variaveis.Item(Variaveis.Count).Nome, Variaveis.Item(Variaveis.Count).Comentario)
                End If

            Case enuTipos_De_Dados.Memorias_8_bits_retentivos

                If Cria_Memorias_8bits_Retentivos(Indice, CPU.Memorias_8_bits_retentivos) Then
                    Data.Rows.Add(Variaveis.Item(Variaveis.Count).Endereco, Variaveis.Item(Variaveis.Count).Nome, Variaveis.Item(Variaveis.Count).Comentario)
                End If

            Case enuTipos_De_Dados.Memorias_bits

                If Cria_Memorias_Bits(Indice, CPU.Memorias_bits) Then
                    Data.Rows.Add(Variaveis.Item(Variaveis.Count).Endereco, Variaveis.Item(Variaveis.Count).Nome, Variaveis.Item(Variaveis.Count).Comentario)
                End If

            Case enuTipos_De_Dados.Memorias_bits_retentivos

                If Cria_Memorias_Bits_Retentivos(Indice, CPU.Memorias_bits_retentivos) Then
                    Data.Rows.Add(Variaveis.Item(Variaveis.Count).Endereco, Variaveis.Item(Variaveis.Count).Nome, Variaveis.Item(Variaveis.Count).Comentario)
                End If

            Case enuTipos_De_Dados.Memorias_retentivas_16_bits

                If Cria_Memorias_16bits_Retentivos(Indice, CPU.Memorias_retentivas_16_bits) Then
                    Data.Rows.Add(Variaveis.Item(Variaveis.Count).Endereco, Variaveis.Item(Variaveis.Count).Nome, Variaveis.Item(Variaveis.Count).Comentario)
                End If

            Case enuTipos_De_Dados.Memorias_retentivas_32_bits_unsigned

                If Cria_Memorias_32bits_Unsigned_Retentiva(Indice, CPU.Memorias_retentivas_32_bits_unsigned) Then
                    Data.Rows.Add(Variaveis.Item(Variaveis.Count).Endereco, Variaveis.Item(Variaveis.Count).Nome, Variaveis.Item(Variaveis.Count).Comentario)
                End If

            Case enuTipos_De_Dados.Saidas_Analogicas

                If Cria_Memorias_Saida_Analogica(Indice, CPU.Saidas_Analogicas) Then
                    Data.Rows.Add(Variaveis.Item(Variaveis.Count).Endereco, Variaveis.Item(Variaveis.Count).Nome, Variaveis.Item(Variaveis.Count).Comentario)
                End If

            Case enuTipos_De_Dados.Saidas_Digitais

                If Cria_Saidas_Digitais(Indice, CPU.Saidas_Digitais) Then
                    Data.Rows.Add(Variaveis.Item(Variaveis.Count).Endereco, Variaveis.Item(Variaveis.Count).Nome, Variaveis.Item(Variaveis.Count).Comentario)
                End If

            Case enuTipos_De_Dados.Texto
                If Cria_Blocos_de_Texto(Indice, CPU.Blocos_de_texto) Then
                    Data.Rows.Add(Variaveis.Item(Variaveis.Count).Endereco, Variaveis.Item(Variaveis.Count).Nome, Variaveis.Item(Variaveis.Count).Comentario)
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Writes one edited tag-grid cell back into its variable and returns the stored value as text.
    ''' Wrapping the cell in empty strings forces a string argument, so Variaveis is searched by key
    ''' rather than by position. A cell holding an empty string also compares equal to Nothing, so
    ''' clearing a name stores an empty string. Empty-cell branches fall through, and the function
    ''' then returns Nothing.
    ''' </summary>
    Public Function Tag_Editado(ByRef Data As DataGridView, ByVal Linha As Short, ByVal Coluna As Short) As String

        Dim var As clsVariavel
        'Pega a pelo endereco
        var = Variaveis("" & Data(0, Linha).Value & "")

        Select Case Coluna

            Case 0
                If Data(Coluna, Linha).Value <> Nothing Then
                    ' The Boolean comes back as True or False text because the function returns
                    ' String.
                    Dim monitorar As Boolean = Data(Coluna, Linha).Value
                    var.Monitorar = monitorar
                    Return monitorar
                Else
                    var.Monitorar = False
                End If

            Case 1
                If Data(Coluna, Linha).Value <> Nothing Then

                    Dim nome As String = Data(Coluna, Linha).Value.ToString
                    nome = nome.Replace(" ", "_") 'Não aceita espaços em branco, sendo assim substitui por "_"
                    var.Nome = nome 'Cadastra o nome na memória
                    Return nome
                Else
                    var.Nome = ""
                End If

            Case 2
                ' Text-block comments keep at most 20 characters: a 25-character entry stores only
                ' the first 20. The stored value is returned so the caller can show the shortened
                ' text.
                If var.Tipo = enuTipos_De_Dados.Texto Then
                    If Data(Coluna, Linha).Value <> Nothing Then
                        If Data(Coluna, Linha).Value.ToString.Length > 20 Then
                            var.Comentario = Data(Coluna, Linha).Value.ToString.Substring(0, 20)


                        Else
                            var.Comentario = Data(Coluna, Linha).Value.ToString


                        End If
                    Else
                        var.Comentario = ""
                    End If
                Else
                    ' Other types store the cell value as it is, with no length limit.
                    var.Comentario = Data(Coluna, Linha).Value

                End If

                Return var.Comentario


        End Select

    End Function

    ''' <summary>
    ''' Monitor-grid counterpart: the address comes from column 1, and only column 0, the monitor
    ''' flag, is written back. Edits to any other column change nothing and return Nothing.
    ''' </summary>
    Public Function Tag_Editado_Monitor(ByRef Data As DataGridView, ByVal Linha As Short, ByVal Coluna As Short) As String

        Dim var As clsVariavel
        'Pega a pelo endereco
        var = Variaveis("" & Data(1, Linha).Value & "")
        Dim coluna1 As Short = Coluna
        Dim monitorar As Boolean
        Select Case coluna1


            Case 0
                If Data(Coluna, Linha).Value <> Nothing Then

                    monitorar = Data(Coluna, Linha).Value
                    var.Monitorar = monitorar
                    Return monitorar
                Else
                    var.Monitorar = False
                End If

        End Select

    End Function
    ''' <summary>
    ''' History-grid counterpart, keyed by the address in column 3. Column 0 sets Monitorar, 1 sets
    ''' Historico and 2 sets Grafico, and each flag is cleared to False when its cell is empty. The
    ''' return is True only when the edited flag was set to True.
    ''' </summary>
    Public Function Tag_Editado_Historico(ByRef Data As DataGridView, ByVal Linha As Short, ByVal Coluna As Short) As Boolean

        Dim var As clsVariavel
        'Pega a pelo endereco
        var = Variaveis("" & Data(3, Linha).Value & "")

        Select Case Coluna


            Case 0
                If Data(Coluna, Linha).Value <> Nothing Then
                    Dim monitorar As Boolean = Data(Coluna, Linha).Value
                    var.Monitorar = monitorar
                    Return monitorar
                Else
                    var.Monitorar = False
                End If

            Case 1
                If Data(Coluna, Linha).Value <> Nothing Then
                    Dim historico As Boolean = Data(Coluna, Linha).Value
                    var.Historico = historico
                    Return historico
                Else
                    var.Historico = False
                End If

            Case 2
                If Data(Coluna, Linha).Value <> Nothing Then
                    Dim grafico As Boolean = Data(Coluna, Linha).Value
                    var.Grafico = grafico

                    Return grafico
                Else
                    var.Grafico = False
                End If

        End Select

    End Function

    ''' <summary>
    ''' Returns the serial port names the operating system reports, in the order GetPortNames gives
    ''' them; the collection is empty when there are none. The result is built in the implicit
    ''' return variable named after the function.
    ''' </summary>
    Public Function ListarPortas() As Collection

        ListarPortas = New Collection

        Dim porta As Array = System.IO.Ports.SerialPort.GetPortNames

        For i As Integer = 0 To porta.Length - 1
            ListarPortas.Add(porta(i))
        Next


    End Function

    ''' <summary>
    ''' Returns an error message for an invalid name, or Nothing when it is acceptable; an empty
    ''' name always passes. The duplicate test skips the variable at Endereco itself, so re-saving a
    ''' variable under its own name is allowed, while the same name at another address is rejected.
    ''' </summary>
    Public Function ValidaVariavel(Nome As String, Endereco As String) As String

        If Nome <> "" Then
            If Not IsLetterOrDigit_(Nome) Then
                Return "O nome da variável não pode conter os caracteres: '@#$%¨&*-+=|\/´`^~?;:.><,"
            End If


            For Each var As clsVariavel In Variaveis
                If var.Nome = Nome And var.Endereco <> Endereco Then

                    Return "Já existe uma variável com este nome."

                End If
            Next

        End If

    End Function

    ''' <summary>
    ''' Despite its name, it does not check that each character is a letter or digit. It returns
    ''' True only when none of the characters tested in the chain below appear, so any other
    ''' character, a space included, passes. Forbidding another character means adding one more
    ''' nested level before the assignment to True.
    ''' </summary>
    Public Function IsLetterOrDigit_(Nome As String) As Boolean

        IsLetterOrDigit_ = False

        If Nome.IndexOf("'") = -1 Then
            If Nome.IndexOf(Chr(34)) = -1 Then
                If Nome.IndexOf("!") = -1 Then
                    If Nome.IndexOf("@") = -1 Then
                        If Nome.IndexOf("#") = -1 Then
                            If Nome.IndexOf("$") = -1 Then
                                If Nome.IndexOf("%") = -1 Then
                                    If Nome.IndexOf("¨") = -1 Then
                                        If Nome.IndexOf("&") = -1 Then
                                            If Nome.IndexOf("*") = -1 Then
                                                If Nome.IndexOf("-") = -1 Then
                                                    If Nome.IndexOf("+") = -1 Then
                                                        If Nome.IndexOf("=") = -1 Then
                                                            If Nome.IndexOf("´") = -1 Then
                                                                If Nome.IndexOf("`") = -1 Then
                                                                    If Nome.IndexOf("^") = -1 Then
                                                                        If Nome.IndexOf("~") = -1 Then
                                                                            If Nome.IndexOf("?") = -1 Then
                                                                                If Nome.IndexOf("/") = -1 Then
                                                                                    If Nome.IndexOf(";") = -1 Then
                                                                                        If Nome.IndexOf(":") = -1 Then
                                                                                            If Nome.IndexOf(".") = -1 Then
                                                                                                If Nome.IndexOf(",") = -1 Then
                                                                                                    If Nome.IndexOf("<") = -1 Then
                                                                                                        If Nome.IndexOf(">") = -1 Then
                                                                                                            IsLetterOrDigit_ = True
                                                                                                        End If
                                                                                                    End If
                                                                                                End If
                                                                                            End If
                                                                                        End If
                                                                                    End If
                                                                                End If
                                                                            End If
                                                                        End If
                                                                    End If
                                                                End If
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If


    End Function

    ''' <summary>
    ''' Flattens the named variables of the given collection into a String array of 5 rows by N
    ''' columns, one column per variable: name, address, type, comment and absolute address. The
    ''' parameter hides the global Variaveis, so callers may pass any collection.
    ''' </summary>
    Public Function VarList(ByRef Variaveis As Collection) As System.Array

        Dim N As Integer
        Dim Var As clsVariavel = New clsVariavel
        Dim aux(4, 0) As String

        For Each Var In Variaveis

            If Var.Nome <> "" Then
                ' ReDim Preserve can resize only the last dimension, which is why variables run
                ' along the second index; N is the column being filled.
                ReDim Preserve aux(4, N)
                aux(0, N) = Var.Nome
                aux(1, N) = Var.Endereco
                ' Converting the enum to String stores its numeric value as text.
                aux(2, N) = Var.Tipo
                aux(3, N) = Var.Comentario
                aux(4, N) = Var.EnderecoAbsoluto
                N += 1
            End If

        Next

        ' With no named variable the array keeps its single unfilled column, so callers get a
        ' 5-by-1 array of Nothing rather than an empty one.
        Return aux

    End Function


End Module
