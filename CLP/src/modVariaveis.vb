''' <summary>
''' Keeps the shared tables of controller variables. Variaveis holds one clsVariavel per memory-area
''' entry, keyed by its address text such as "%MW3", and Rotinas holds one entry per routine, keyed
''' "Rot" plus its address. Cria_CriaVariaveis either rebuilds Variaveis from nothing by calling the
''' Cria_* builders in a fixed order, system bits and bytes first, or hands over to
''' AtualizarVariaveis. AtualizarVariaveis copies the surviving entries into a new collection and
''' swaps it in. Atualizar and MaiorIndice depend on the insertion order of Variaveis, because they
''' count 1-based positions across the whole collection rather than per type, and every builder and
''' copier adds by address key.
''' </summary>
Public Module modVariaveis

    Public NomeArq As String
    ''' <summary>
    ''' Keys are the Endereco strings of the entries. AtualizarVariaveis clears this instance and
    ''' then assigns a new collection to the field, so code that kept a reference to the old
    ''' instance is left holding an empty collection.
    ''' </summary>
    Public Variaveis As New Collection 'Coleção para guardar as variáveis

    ''' <summary>
    ''' Coleção estática para as variáveis dos blocos Main, Program e Function Blocks
    ''' </summary>
    ''' <remarks></remarks>
    Public Rotinas As New Collection


    ''' <summary>
    ''' Cria uma coleção com variáveis
    ''' </summary>
    ''' <param name="CPU"></param>
    ''' <param name="NovoProj"></param>
    ''' <remarks></remarks>
    Public Sub Cria_CriaVariaveis(ByRef CPU As Object, NovoProj As Boolean)

        Dim Saida As New Collection

        ' When NovoProj is True the table is rebuilt from nothing; otherwise the existing entries
        ' are kept and trimmed to the counts the CPU object now reports. CPU is typed Object, so
        ' each property such as CPU.Memorias_bits is looked up at run time and a missing one
        ' throws.
        If NovoProj = True Then

            ' Clearing first is required because every builder adds by address key, and an
            ' existing "%I0" would make Collection.Add throw on the duplicate.
            Variaveis.Clear()


            ' The order of these calls fixes the order of Variaveis, which MaiorIndice later
            ' counts through. System bits and bytes are created over their whole range here. Each
            ' builder after them is given index 0 and adds the single entry at that index when the
            ' CPU count is above zero.
            Cria_Memorias_Bits_Do_Sistema(CPU.Bits_do_sistema)
            Cria_Memorias_Bytes_Do_Sistema(CPU.Bytes_do_sistema)
            Cria_Entradas_Digitais(0, CPU.Entradas_Digitais)
            Cria_Saidas_Digitais(0, CPU.Saidas_Digitais)
            Cria_Memorias_Bits(0, CPU.Memorias_bits)
            Cria_Memorias_Bits_Retentivos(0, CPU.Memorias_bits_retentivos)
            Cria_Memorias_8bits(0, CPU.Memorias_8_bits)
            Cria_Memorias_8bits_Retentivos(0, CPU.Memorias_8_bits_retentivos)
            Cria_Memorias_16bits(0, CPU.Memorias_16_bits)
            Cria_Memorias_16bits_Retentivos(0, CPU.Memorias_retentivas_16_bits)
            Cria_Memorias_32bits_Unsigned(0, CPU.Memorias_32_bits_unsigned)
            Cria_Memorias_32bits_Unsigned_Retentiva(0, CPU.Memorias_retentivas_32_bits_unsigned)
            Cria_Memorias_Acumulador_Timers(0, CPU.Acumulador_timers)
            Cria_Memorias_Acumulador_Contador(0, CPU.Acumulador_contador)
            Cria_Memorias_Entrada_Analogica(0, CPU.Entradas_Analogicas)
            Cria_Memorias_Saida_Analogica(0, CPU.Saidas_Analogicas)
            Cria_Blocos_de_Texto(0, CPU.blocos_de_texto)

        Else

            ' AtualizarVariaveis handles its own errors and reports them in a message box; its
            ' Boolean result is not used here.
            AtualizarVariaveis(CPU)

        End If



    End Sub

    ''' <summary>
    ''' Cria a coleção com as variáveis das rotinas (functions blocks e program) com base em um vetor
    ''' </summary>
    ''' <param name="Rot"></param>
    ''' <remarks></remarks>
    Public Sub CriaVarRotinas(Rot As Array)

        ' Rotinas is emptied first so that rebuilding it does not collide with keys left by a
        ' previous call.
        Rotinas.Clear()

        ' Rot is read as a two-row table: row 0 holds the routine names, row 1 their addresses,
        ' with one column per routine. UBound on dimension 2 therefore gives the last column.
        For i = 0 To UBound(Rot, 2)

            ' The "Main" column is skipped, so Rotinas contains only the other routines.
            If Rot(0, i) <> "Main" Then

                Dim Var As New clsVariavel

                Var.Tipo = enuTipos_De_Dados.Rotina
                Var.Nome = Rot(0, i)
                Var.Valor = 0
                Var.Endereco = Rot(1, i)
                Var.EnderecoAbsoluto = Rot(1, i)
                ' The key is "Rot" followed by the address, so address 3 gives "Rot3". Two
                ' routines with the same address make Add throw, and since there is no error
                ' handler here the exception reaches the caller with Rotinas only partly filled.
                Rotinas.Add(Var, "Rot" & Var.Endereco)

            End If

        Next

    End Sub
    
    ''' <summary>
    ''' Exclui uma variável com um determinado endereço absoluto
    ''' </summary>
    ''' <param name="Endereco"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ExcluirVar(Endereco As String) As Boolean
        ' Remove with a key that is not in the collection throws, which sends control to the label
        ' below.
        On Error GoTo errotrap
        ' The key must be the Endereco text the entry was stored under, such as "%MW3", not the
        ' bare absolute number.
        Variaveis.Remove(Endereco)
        Return True
' Reached only on error, because the success path returns above it.
errotrap:
        MsgBox("Variável não encontrada.", vbOKOnly + vbInformation, "Aviso")
        Return False
    End Function

    ''' <summary>
    ''' Retira todas as variáveis do vetor de variáveis que não irá ser utilizadas pelo CLP, reindexando as suas coleções.
    ''' </summary>
    ''' <returns>True se UEB</returns>
    ''' <remarks></remarks>
    Public Function AtualizarVariaveis(ByRef CPU) As Boolean

        ' Any exception in the Atualizar calls or the loop below lands at errotrap, for example a
        ' duplicate key or a property the CPU object lacks. Variaveis is replaced only at the end,
        ' so a failure leaves the old table untouched.
        On Error GoTo errotrap

        ' Entries are copied into this new collection instead of being removed from Variaveis,
        ' because Atualizar and the loop below are still walking Variaveis with For Each.
        Dim VariaveisAtualizadas As New Collection

        ' Each call copies the entries of one type whose absolute address is below the CPU's count
        ' for that type. The order of these calls becomes the order of the type groups in the new
        ' table.
        Atualizar(enuTipos_De_Dados.Acumulador_contador, VariaveisAtualizadas, CPU.Acumulador_contador)
        Atualizar(enuTipos_De_Dados.Acumulador_timers, VariaveisAtualizadas, CPU.Acumulador_timers)
        Atualizar(enuTipos_De_Dados.Entradas_Analogicas, VariaveisAtualizadas, CPU.Entradas_Analogicas)
        Atualizar(enuTipos_De_Dados.Entradas_Digitais, VariaveisAtualizadas, CPU.Entradas_Digitais)
        Atualizar(enuTipos_De_Dados.Memorias_16_bits, VariaveisAtualizadas, CPU.Memorias_16_bits)
        Atualizar(enuTipos_De_Dados.Memorias_32_bits_unsigned, VariaveisAtualizadas, CPU.Memorias_32_bits_unsigned)
        Atualizar(enuTipos_De_Dados.Memorias_8_bits, VariaveisAtualizadas, CPU.Memorias_8_bits)
        Atualizar(enuTipos_De_Dados.Memorias_8_bits_retentivos, VariaveisAtualizadas, CPU.Memorias_8_bits_retentivos)
        Atualizar(enuTipos_De_Dados.Memorias_bits, VariaveisAtualizadas, CPU.Memorias_bits)
        Atualizar(enuTipos_De_Dados.Memorias_bits_retentivos, VariaveisAtualizadas, CPU.Memorias_bits_retentivos)
        Atualizar(enuTipos_De_Dados.Memorias_retentivas_16_bits, VariaveisAtualizadas, CPU.Memorias_retentivas_16_bits)
        Atualizar(enuTipos_De_Dados.Memorias_retentivas_32_bits_unsigned, VariaveisAtualizadas, CPU.Memorias_retentivas_32_bits_unsigned)
        Atualizar(enuTipos_De_Dados.Saidas_Analogicas, VariaveisAtualizadas, CPU.Saidas_Analogicas)
        Atualizar(enuTipos_De_Dados.Saidas_Digitais, VariaveisAtualizadas, CPU.Saidas_Digitais)
        Atualizar(enuTipos_De_Dados.Texto, VariaveisAtualizadas, CPU.Blocos_de_texto)

        'Inclui as variáveis de sistema
        For Each Var As clsVariavel In Variaveis

            If Var.Tipo = enuTipos_De_Dados.Bits_do_sistema Or Var.Tipo = enuTipos_De_Dados.Bytes_do_sistema Then

                Dim Sistema As New clsVariavel
                Sistema.Comentario = Var.Comentario
                Sistema.Forcar = Var.Forcar
                Sistema.Grafico = Var.Grafico
                Sistema.Historico = Var.Historico
                Sistema.Monitorar = Var.Monitorar
                Sistema.Nome = Var.Nome
                Sistema.Tipo = Var.Tipo
                Sistema.Valor = Var.Valor
                Sistema.ValorMonitorado = Var.ValorMonitorado
                Sistema.EnderecoAbsoluto = Var.EnderecoAbsoluto

                Select Case Var.Tipo
                    Case enuTipos_De_Dados.Bits_do_sistema
                        ' The address text is rebuilt from the prefix and the absolute address,
                        ' e.g. absolute 4 gives "%S4", so the key matches what the builders
                        ' produced.
                        Sistema.Endereco = "%S" & Var.EnderecoAbsoluto
                    Case enuTipos_De_Dados.Bytes_do_sistema
                        Sistema.Endereco = "%B" & Var.EnderecoAbsoluto
                End Select

                VariaveisAtualizadas.Add(Sistema, Sistema.Endereco)
            End If

        Next

        ' Clearing before the reassignment empties the old instance itself, not just this
        ' reference.
        Variaveis.Clear()
        Variaveis = VariaveisAtualizadas

        Return True
errotrap:
        MsgBox("Variável não encontrada.", vbOKOnly + vbInformation, "Aviso")
        Return False
    End Function

    ''' <summary>
    ''' Retorna uma coleção com todas as variáveis em um determinado intervalo que não serão utilizadas pelo CLP
    ''' </summary>
    ''' <param name="Tipovar"></param>
    ''' <param name="Atualizadas"></param>
    ''' <param name="Quantidade"></param>
    ''' <remarks></remarks>
    Private Sub Atualizar(Tipovar As enuTipos_De_Dados, ByRef Atualizadas As Collection, Quantidade As Integer)

        Dim Var As clsVariavel
        Dim Contador As Integer
        ' Maior is the 1-based position in the whole of Variaveis, counting entries of every type,
        ' of the last entry of Tipovar that has a name or a comment.
        Dim Maior = MaiorIndice(Tipovar)

        For Each Var In Variaveis

            Contador += 1
            ' Contador counts positions over all types, so the loop stops once it passes position
            ' Maior. With Maior 0 it exits on the first entry and nothing of this type is copied.
            ' If %I0 sits at position 29 and is the last named input, entries after position 29
            ' are never examined for inputs.
            If Contador > Maior Then Exit Sub

            ' An entry survives only if it has the requested type and its absolute address is
            ' below Quantidade. With Quantidade 8, %I0 to %I7 are kept and %I8 onward are dropped.
            If Var.Tipo = Tipovar And Var.EnderecoAbsoluto < Quantidade Then

                ' A new object is built field by field, so the new table does not share
                ' clsVariavel instances with the old one.
                Dim Atualizada As New clsVariavel
                Atualizada.Comentario = Var.Comentario
                Atualizada.Forcar = Var.Forcar
                Atualizada.Grafico = Var.Grafico
                Atualizada.Historico = Var.Historico
                Atualizada.Monitorar = Var.Monitorar
                Atualizada.Nome = Var.Nome
                Atualizada.Tipo = Var.Tipo
                Atualizada.Valor = Var.Valor
                Atualizada.ValorMonitorado = Var.ValorMonitorado
                Atualizada.EnderecoAbsoluto = Var.EnderecoAbsoluto

                ' The address text is rebuilt from the type's prefix and the absolute address. For
                ' example, Memorias_16_bits with absolute 3 gives "%MW3", the same key the Cria_*
                ' builders use.
                Select Case Tipovar
                    Case enuTipos_De_Dados.Acumulador_contador
                        Atualizada.Endereco = "%C" & Var.EnderecoAbsoluto
                    Case enuTipos_De_Dados.Acumulador_timers
                        Atualizada.Endereco = "%T" & Var.EnderecoAbsoluto
                    Case enuTipos_De_Dados.Bits_do_sistema
                        Atualizada.Endereco = "%S" & Var.EnderecoAbsoluto
                    Case enuTipos_De_Dados.Bytes_do_sistema
                        Atualizada.Endereco = "%B" & Var.EnderecoAbsoluto
                    Case enuTipos_De_Dados.Entradas_Analogicas
                        Atualizada.Endereco = "%IW" & Var.EnderecoAbsoluto
                    Case enuTipos_De_Dados.Entradas_Digitais
                        Atualizada.Endereco = "%I" & Var.EnderecoAbsoluto
                    Case enuTipos_De_Dados.Memorias_16_bits
                        Atualizada.Endereco = "%MW" & Var.EnderecoAbsoluto
                    Case enuTipos_De_Dados.Memorias_32_bits_unsigned
                        Atualizada.Endereco = "%MD" & Var.EnderecoAbsoluto
                    Case enuTipos_De_Dados.Memorias_8_bits
                        Atualizada.Endereco = "%MB" & Var.EnderecoAbsoluto
                    Case enuTipos_De_Dados.Memorias_8_bits_retentivos
                        Atualizada.Endereco = "%MBR" & Var.EnderecoAbsoluto
                    Case enuTipos_De_Dados.Memorias_bits
                        Atualizada.Endereco = "%M" & Var.EnderecoAbsoluto
                    Case enuTipos_De_Dados.Memorias_bits_retentivos
                        Atualizada.Endereco = "%MR" & Var.EnderecoAbsoluto
                    Case enuTipos_De_Dados.Memorias_retentivas_16_bits
                        Atualizada.Endereco = "%MWR" & Var.EnderecoAbsoluto
                    Case enuTipos_De_Dados.Memorias_retentivas_32_bits_unsigned
                        Atualizada.Endereco = "%MDR" & Var.EnderecoAbsoluto
                    Case enuTipos_De_Dados.Saidas_Analogicas
                        Atualizada.Endereco = "%QW" & Var.EnderecoAbsoluto
                    Case enuTipos_De_Dados.Saidas_Digitais
                        Atualizada.Endereco = "%Q" & Var.EnderecoAbsoluto
                    Case enuTipos_De_Dados.Texto
                        Atualizada.Endereco = "%TXT" & Var.EnderecoAbsoluto
                End Select

                ' Adding the same rebuilt address twice throws, and the exception is caught by the
                ' handler in AtualizarVariaveis.
                Atualizadas.Add(Atualizada, Atualizada.Endereco)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Determina o maior índice com uma variável válida.
    ''' </summary>
    ''' <param name="TipoVar"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function MaiorIndice(TipoVar As enuTipos_De_Dados) As Integer
        Dim Var As clsVariavel
        Dim contador As Integer
        Dim maior As Integer
        ' Walks Variaveis in insertion order and counts every entry, whatever its type.
        For Each Var In Variaveis
            contador += 1
            If Var.Tipo = TipoVar Then
                ' An entry counts as in use when either Nome or Comentario is not empty. The last
                ' such position wins, and 0 is returned when the type has no such entry.
                If Var.Nome <> "" Or Var.Comentario <> "" Then maior = contador
            End If
        Next
        Return maior
    End Function

#Region "Cria variáveis"

    ''' <summary>
    ''' Cria as Entradas Digitais 
    ''' </summary>
    ''' <param name="Indice"></param>
    ''' <param name="Enderecos"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Cria_Entradas_Digitais(Indice As Integer, Enderecos As Integer) As Boolean

        ' Adds at most one entry, the one at Indice, and returns True. When Indice is not below
        ' Enderecos, for instance when Enderecos is 0, it adds nothing and returns False.
        If Indice < Enderecos Then
            Dim Var As New clsVariavel
            Var.Tipo = enuTipos_De_Dados.Entradas_Digitais
            ' The + binds tighter than &, so Indice 4 gives the 1-based name "ED5" while the
            ' address stays 0-based as "%I4".
            Var.Nome = "ED" & Indice + 1
            Var.Valor = 0
            Var.Endereco = "%I" & Indice
            Var.EnderecoAbsoluto = Indice
            ' The key is the address, so calling again with the same Indice throws on the
            ' duplicate key.
            Variaveis.Add(Var, Var.Endereco)
            Cria_Entradas_Digitais = True
        Else
            Cria_Entradas_Digitais = False
        End If

    End Function

    ''' <summary>
    '''  Cria as Saídas Digitais
    ''' </summary>
    ''' <param name="Indice"></param>
    ''' <param name="Enderecos"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Cria_Saidas_Digitais(Indice As Integer, Enderecos As Integer) As Boolean

        If Indice < Enderecos Then
            Dim Var As New clsVariavel
            Var.Tipo = enuTipos_De_Dados.Saidas_Digitais
            ' As with the inputs, the name is 1-based and the address 0-based: Indice 0 gives
            ' "SD1" at "%Q0".
            Var.Nome = "SD" & Indice + 1
            Var.Valor = 0
            Var.Endereco = "%Q" & Indice
            Var.EnderecoAbsoluto = Indice
            Variaveis.Add(Var, Var.Endereco)
            Cria_Saidas_Digitais = True
        Else
            Cria_Saidas_Digitais = False
        End If

    End Function

    ''' <summary>
    ''' Cria as memórias tipo bit
    ''' </summary>
    ''' <param name="Indice"></param>
    ''' <param name="Enderecos"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Cria_Memorias_Bits(Indice As Integer, Enderecos As Integer) As Boolean

        If Indice < Enderecos Then
            Dim Var As New clsVariavel
            Var.Tipo = enuTipos_De_Dados.Memorias_bits
            ' Unlike the inputs and outputs, bit memory names use the same 0-based number as the
            ' address, so Indice 5 gives "M5" at "%M5".
            Var.Nome = "M" & Indice
            Var.Valor = 0
            Var.Endereco = "%M" & Indice
            Var.EnderecoAbsoluto = Indice
            Variaveis.Add(Var, Var.Endereco)
            Cria_Memorias_Bits = True
        Else
            Cria_Memorias_Bits = False
        End If

    End Function

    ''' <summary>
    ''' Cria as memórias retentivas tipo bit
    ''' </summary>
    ''' <param name="Indice"></param>
    ''' <param name="Enderecos"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Cria_Memorias_Bits_Retentivos(Indice As Integer, Enderecos As Integer) As Boolean

        If Indice < Enderecos Then
            Dim Var As New clsVariavel
            Var.Tipo = enuTipos_De_Dados.Memorias_bits_retentivos
            ' Retentive bits follow the same 0-based naming, e.g. Indice 0 gives "MR0" at "%MR0".
            Var.Nome = "MR" & Indice
            Var.Valor = 0
            Var.Endereco = "%MR" & Indice
            Var.EnderecoAbsoluto = Indice
            Variaveis.Add(Var, Var.Endereco)
            Cria_Memorias_Bits_Retentivos = True
        Else
            Cria_Memorias_Bits_Retentivos = False
        End If

    End Function

    ''' <summary>
    ''' Cria as memórias tipo byte
    ''' </summary>
    ''' <param name="Indice"></param>
    ''' <param name="Enderecos"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Cria_Memorias_8bits(Indice As Integer, Enderecos As Integer) As Boolean

        If Indice < Enderecos Then
            Dim Var As New clsVariavel
            Var.Tipo = enuTipos_De_Dados.Memorias_8_bits
            ' Byte memories share the 0-based index between name and address, e.g. "MB2" at
            ' "%MB2".
            Var.Nome = "MB" & Indice
            Var.Valor = 0
            Var.Endereco = "%MB" & Indice
            Var.EnderecoAbsoluto = Indice
            Variaveis.Add(Var, Var.Endereco)
            Cria_Memorias_8bits = True
        Else
            Cria_Memorias_8bits = False
        End If

    End Function

    ''' <summary>
    ''' Cria as memórias retentivas tipo byte
    ''' </summary>
    ''' <param name="Indice"></param>
    ''' <param name="Enderecos"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Cria_Memorias_8bits_Retentivos(Indice As Integer, Enderecos As Integer) As Boolean

        If Indice < Enderecos Then
            Dim Var As New clsVariavel
            Var.Tipo = enuTipos_De_Dados.Memorias_8_bits_retentivos
            Var.Nome = "MBR" & Indice
            Var.Valor = 0
            Var.Endereco = "%MBR" & Indice
            Var.EnderecoAbsoluto = Indice
            Variaveis.Add(Var, Var.Endereco)
            Cria_Memorias_8bits_Retentivos = True
        Else
            Cria_Memorias_8bits_Retentivos = False
        End If

    End Function

    ''' <summary>
    ''' Cria as memórias tipo word
    ''' </summary>
    ''' <param name="Indice"></param>
    ''' <param name="Enderecos"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Cria_Memorias_16bits(Indice As Integer, Enderecos As Integer) As Boolean

        If Indice < Enderecos Then
            Dim Var As New clsVariavel
            Var.Tipo = enuTipos_De_Dados.Memorias_16_bits
            ' Word memories share the 0-based index too, e.g. "MW3" at "%MW3".
            Var.Nome = "MW" & Indice
            Var.Valor = 0
            Var.Endereco = "%MW" & Indice
            Var.EnderecoAbsoluto = Indice
            Variaveis.Add(Var, Var.Endereco)
            Cria_Memorias_16bits = True
        Else
            Cria_Memorias_16bits = False
        End If

    End Function

    ''' <summary>
    ''' Cria as memórias retentivas tipo word
    ''' </summary>
    ''' <param name="Indice"></param>
    ''' <param name="Enderecos"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Cria_Memorias_16bits_Retentivos(Indice As Integer, Enderecos As Integer) As Boolean

        If Indice < Enderecos Then
            Dim Var As New clsVariavel
            Var.Tipo = enuTipos_De_Dados.Memorias_retentivas_16_bits
            Var.Nome = "MWR" & Indice
            Var.Valor = 0
            Var.Endereco = "%MWR" & Indice
            Var.EnderecoAbsoluto = Indice
            Variaveis.Add(Var, Var.Endereco)
            Cria_Memorias_16bits_Retentivos = True
        Else
            Cria_Memorias_16bits_Retentivos = False
        End If

    End Function

    ''' <summary>
    ''' Cria memória tipo dw
    ''' </summary>
    ''' <param name="Indice"></param>
    ''' <param name="Enderecos"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Cria_Memorias_32bits_Unsigned(Indice As Integer, Enderecos As Integer) As Boolean

        If Indice < Enderecos Then
            Dim Var As New clsVariavel
            Var.Tipo = enuTipos_De_Dados.Memorias_32_bits_unsigned
            ' Double-word memories share the 0-based index, e.g. "MD1" at "%MD1".
            Var.Nome = "MD" & Indice
            Var.Valor = 0
            Var.Endereco = "%MD" & Indice
            Var.EnderecoAbsoluto = Indice
            Variaveis.Add(Var, Var.Endereco)
            Cria_Memorias_32bits_Unsigned = True
        Else
            Cria_Memorias_32bits_Unsigned = False
        End If

    End Function


    ''' <summary>
    ''' Cria as memórias retentivas tipo dw
    ''' </summary>
    ''' <param name="Indice"></param>
    ''' <param name="Enderecos"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Cria_Memorias_32bits_Unsigned_Retentiva(Indice As Integer, Enderecos As Integer) As Boolean

        If Indice < Enderecos Then
            Dim Var As New clsVariavel
            Var.Tipo = enuTipos_De_Dados.Memorias_retentivas_32_bits_unsigned
            Var.Nome = "MDR" & Indice
            Var.Valor = 0
            Var.Endereco = "%MDR" & Indice
            Var.EnderecoAbsoluto = Indice
            Variaveis.Add(Var, Var.Endereco)
            Cria_Memorias_32bits_Unsigned_Retentiva = True
        Else
            Cria_Memorias_32bits_Unsigned_Retentiva = False
        End If

    End Function

    ''' <summary>
    ''' Cria memórias tipo acumulador do Timer
    ''' </summary>
    ''' <param name="Indice"></param>
    ''' <param name="Enderecos"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Cria_Memorias_Acumulador_Timers(Indice As Integer, Enderecos As Integer) As Boolean

        If Indice < Enderecos Then
            Dim Var As New clsVariavel
            Var.Tipo = enuTipos_De_Dados.Acumulador_timers
            ' Timer accumulator names and addresses share the 0-based index, e.g. "T2" at "%T2".
            Var.Nome = "T" & Indice
            Var.Valor = 0
            Var.Endereco = "%T" & Indice
            Var.EnderecoAbsoluto = Indice
            Variaveis.Add(Var, Var.Endereco)
            Cria_Memorias_Acumulador_Timers = True
        Else
            Cria_Memorias_Acumulador_Timers = False
        End If

    End Function

    ''' <summary>
    ''' Cria as memória tipo preset do timer
    ''' </summary>
    ''' <param name="Enderecos"></param>
    ''' <remarks></remarks>
    Private Sub Cria_Memorias_Preset_Timers(Enderecos As Integer)

    End Sub

    ''' <summary>
    ''' Cria memórias acumulador para contador
    ''' </summary>
    ''' <param name="Indice"></param>
    ''' <param name="Enderecos"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Cria_Memorias_Acumulador_Contador(Indice As Integer, Enderecos As Integer) As Boolean

        If Indice < Enderecos Then
            Dim Var As New clsVariavel
            Var.Tipo = enuTipos_De_Dados.Acumulador_contador
            ' Counter accumulator names and addresses share the 0-based index, e.g. "C0" at "%C0".
            Var.Nome = "C" & Indice
            Var.Valor = 0
            Var.Endereco = "%C" & Indice
            Var.EnderecoAbsoluto = Indice
            Variaveis.Add(Var, Var.Endereco)
            Cria_Memorias_Acumulador_Contador = True
        Else
            Cria_Memorias_Acumulador_Contador = False
        End If

    End Function

    ''' <summary>
    ''' Cria memória tipo preset do contador
    ''' </summary>
    ''' <param name="Indice"></param>
    ''' <param name="Enderecos"></param>
    ''' <remarks></remarks>
    Private Sub Cria_Memorias_Preset_Contador(Indice As Integer, Enderecos As Integer)

    End Sub

    ''' <summary>
    ''' Cria as memórias tipo entrada analógica
    ''' </summary>
    ''' <param name="Indice"></param>
    ''' <param name="Enderecos"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Cria_Memorias_Entrada_Analogica(Indice As Integer, Enderecos As Integer) As Boolean

        If Indice < Enderecos Then
            Dim Var As New clsVariavel
            Var.Tipo = enuTipos_De_Dados.Entradas_Analogicas
            ' Analog input names are 1-based and addresses 0-based: Indice 0 gives "IW1" at
            ' "%IW0", so the name and address numbers differ by one.
            Var.Nome = "IW" & Indice + 1
            Var.Valor = 0
            Var.Endereco = "%IW" & Indice
            Var.EnderecoAbsoluto = Indice
            Variaveis.Add(Var, Var.Endereco)
            Cria_Memorias_Entrada_Analogica = True
        Else
            Cria_Memorias_Entrada_Analogica = False
        End If

    End Function

    ''' <summary>
    ''' Cria as saídas analógicas
    ''' </summary>
    ''' <param name="Indice"></param>
    ''' <param name="Enderecos"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Cria_Memorias_Saida_Analogica(Indice As Integer, Enderecos As Integer) As Boolean

        If Indice < Enderecos Then
            Dim Var As New clsVariavel
            Var.Tipo = enuTipos_De_Dados.Saidas_Analogicas
            ' Analog outputs use the same offset as analog inputs: Indice 0 gives "QW1" at "%QW0".
            Var.Nome = "QW" & Indice + 1
            Var.Valor = 0
            Var.Endereco = "%QW" & Indice
            Var.EnderecoAbsoluto = Indice
            Variaveis.Add(Var, Var.Endereco)
            Cria_Memorias_Saida_Analogica = True
        Else
            Cria_Memorias_Saida_Analogica = False
        End If

    End Function

    ''' <summary>
    ''' Cria as memórias tipo bits dos sistemas
    ''' </summary>
    ''' <param name="Enderecos"></param>
    ''' <remarks></remarks>
    Private Sub Cria_Memorias_Bits_Do_Sistema(Enderecos As Integer)

        ' Unlike the single-entry builders, this one creates the whole range in one call, from %S0
        ' up to Enderecos minus one. It does nothing when Enderecos is 0.
        For i = 0 To Enderecos - 1

            Dim Var As New clsVariavel
            Var.Tipo = enuTipos_De_Dados.Bits_do_sistema
            Var.Valor = 0
            Var.Endereco = "%S" & i
            Var.EnderecoAbsoluto = i

            ' Indices 0 to 11 get fixed names and comments, and 12 to 15 get an empty name and
            ' comment. Any index above 15 keeps whatever clsVariavel sets by default.
            Select Case i
                Case 0
                    Var.Nome = "S_LIG"
                    Var.Comentario = "Sempre ligado"
                Case 1
                    Var.Nome = "S_DSL"
                    Var.Comentario = "Sempre desligado"
                Case 2
                    Var.Nome = "LIG_PVAR"
                    Var.Comentario = "Ligado na primeira varredura"
                Case 3
                    Var.Nome = "DSL_PVAR"
                    Var.Comentario = "Desligado na primeira varredura"
                Case 4
                    Var.Nome = "CLK05"
                    Var.Comentario = "Clock de 0,5 segundos"
                Case 5
                    Var.Nome = "CLK30"
                    Var.Comentario = "Clock de 30 segundos"
                Case 6
                    Var.Nome = "RUN"
                    Var.Comentario = "CLP Run/Stop"
                Case 7
                    Var.Nome = "T_MAIS"
                    Var.Comentario = "Tecla <+> da IHM"
                Case 8
                    Var.Nome = "T_MENOS"
                    Var.Comentario = "Tecla <-> da IHM"
                Case 9
                    Var.Nome = "T_ENTER"
                    Var.Comentario = "Tecla <ENTER> da IHM"
                Case 10
                    Var.Nome = "T_SHIFT"
                    Var.Comentario = "Tecla <SHIFT> da IHM"
                Case 11
                    Var.Nome = "LINK"
                    Var.Comentario = "Status Link de RF         0-Sem link          1-Link OK"
                Case 12
                    Var.Nome = ""
                    Var.Comentario = ""
                Case 13
                    Var.Nome = ""
                    Var.Comentario = ""
                Case 14
                    Var.Nome = ""
                    Var.Comentario = ""
                Case 15
                    Var.Nome = ""
                    Var.Comentario = ""
            End Select

            ' AtualizarVariaveis copies these entries back on every update, whatever their name or
            ' comment.
            Variaveis.Add(Var, Var.Endereco)

        Next

    End Sub

    ''' <summary>
    ''' Cria as memórias tipo bytes do sistema
    ''' </summary>
    ''' <param name="Enderecos"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function Cria_Memorias_Bytes_Do_Sistema(Enderecos As Integer) As Boolean


        ' Creates %B0 up to Enderecos minus one in one call, and nothing when Enderecos is 0.
        For i = 0 To Enderecos - 1

            Dim Var As New clsVariavel
            Var.Tipo = enuTipos_De_Dados.Bytes_do_sistema
            Var.Valor = 0
            Var.Endereco = "%B" & i
            Var.EnderecoAbsoluto = i

            ' Indices 0 to 10 get names and comments. Index 11 gets only an empty comment, with
            ' its name left as clsVariavel sets it, and indices above 11 keep all their defaults.
            Select Case i

                Case 0
                    Var.Nome = "SEGUNDOS"
                    Var.Comentario = "Segundo"
                Case 1
                    Var.Nome = "MINUNTOS"
                    Var.Comentario = "Minuto"
                Case 2
                    Var.Nome = "HORA"
                    Var.Comentario = "Hora"
                Case 3
                    Var.Nome = "DIA_SEMA"
                    Var.Comentario = "Dia da semana"
                Case 4
                    Var.Nome = "DIA_MES"
                    Var.Comentario = "Dia"
                Case 5
                    Var.Nome = "MES"
                    Var.Comentario = "Mês"
                Case 6
                    Var.Nome = "ANO"
                    Var.Comentario = "Ano"
                Case 7
                    Var.Nome = "T_SCAN"
                    Var.Comentario = "Tempo de scan (ms)"
                Case 8
                    Var.Nome = "STA_COM1"
                    Var.Comentario = "Status Comunicação COM1   0-Ausência de com   1-Com OK    2-Time-out    3-Erro de CRC   4-Endereço diferente     5-Frame enviado"
                Case 9
                    Var.Nome = "STA_COM2"
                    Var.Comentario = "Status Comunicação COM2   0-Ausência de com   1-Com OK    2-Time-out    3-Erro de CRC   4-Endereço diferente     5-Frame enviado"
                Case 10
                    Var.Nome = "STA_COM3"
                    Var.Comentario = "Status Comunicação COM3   0-Ausência de com   1-Com OK    2-Time-out    3-Erro de CRC   4-Endereço diferente     5-Frame enviado"
                Case 11
                    Var.Comentario = ""
            End Select

            Variaveis.Add(Var, Var.Endereco)

        Next

    End Function

    ''' <summary>
    ''' Cria os blocos de variáveis de texto
    ''' </summary>
    ''' <param name="Indice"></param>
    ''' <param name="Enderecos"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Cria_Blocos_de_Texto(Indice As Integer, Enderecos As Integer) As Boolean

        ' Text blocks use the 1-based naming: Indice 0 gives "TXT1" at "%TXT0".
        If Indice < Enderecos Then
            Dim Var As New clsVariavel
            Var.Tipo = enuTipos_De_Dados.Texto
            Var.Nome = "TXT" & Indice + 1
            Var.Valor = 0
            Var.Endereco = "%TXT" & Indice
            Var.EnderecoAbsoluto = Indice
            Variaveis.Add(Var, Var.Endereco)
            Cria_Blocos_de_Texto = True
        Else
            Cria_Blocos_de_Texto = False
        End If

    End Function

#End Region


End Module
