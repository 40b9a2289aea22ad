Imports CLP

''' <summary>
''' Monitoramento do programa no CLP. Uma thread lê, a cada TempoAmostragemMonitor ms, as variáveis
''' dos operandos do ladder, as marcadas para monitorar e os bytes de sistema %B0-%B10 (data, hora,
''' varredura e portas do frmMonitor), e redesenha o ladder no modo de monitoramento.
''' </summary>
Public Module modMonitor
    Public TempoAmostragemMonitor As Integer = 500 'Período de leitura em ms
    Public Timeout As Integer = 100 'ms, escrito pela janela de configurações de monitoramento

    ''' <summary>
    ''' Disparado pela thread de leitura, uma vez por varredura em que alguma leitura falhou.
    ''' </summary>
    Public Event ErroMonitoramento(ByVal Erro As String)

    ''' <summary>
    ''' Monitorar e PararDeMonitorar mudam a geração; a thread de uma geração anterior termina na
    ''' próxima verificação sem gravar valores, redesenhar nem disparar eventos. Assim parar não
    ''' espera pela thread.
    ''' </summary>
    Private Geracao As Integer
    ''' <summary>
    ''' O clsModbus não é seguro entre threads: as leituras do monitor e do histórico passam uma de
    ''' cada vez.
    ''' </summary>
    Private ReadOnly TravaModbus As New Object

    ''' <summary>
    ''' Inicia a leitura em segundo plano com a porta já aberta em ModMaster e retorna.
    ''' </summary>
    Public Sub Monitorar(ByVal ModMaster As ClassLibrary1.clsModbus, ByVal Grid As Ladder.Ladder, ByVal Variaveis As Collection)
        Dim MinhaGeracao As Integer = Threading.Interlocked.Increment(Geracao)
        Dim thrMonitor As New Threading.Thread(Sub() Varredura(MinhaGeracao, ModMaster, Grid, Variaveis))
        thrMonitor.IsBackground = True
        thrMonitor.Start()
    End Sub

    Public Sub PararDeMonitorar()
        Threading.Interlocked.Increment(Geracao)
    End Sub

    Private Sub Varredura(ByVal MinhaGeracao As Integer, ByVal ModMaster As ClassLibrary1.clsModbus, ByVal Grid As Ladder.Ladder, ByVal Variaveis As Collection)
        Do While Threading.Volatile.Read(Geracao) = MinhaGeracao
            Dim Erro As String = ""
            Dim Lidas As New Collection 'Variáveis já lidas nesta varredura, por endereço

            'operandos dos símbolos do ladder; endereços numéricos são constantes
            For Linha As Integer = 0 To Grid.Linhas - 1
                For Coluna As Integer = 0 To Grid.Colunas - 1
                    If Not IsNothing(Grid.Simbolos(Coluna, Linha).Operandos) Then
                        For Each Op As clsOperando In Grid.Simbolos(Coluna, Linha).Operandos
                            If Not IsNumeric(Op.Endereco) AndAlso Variaveis.Contains(Op.Endereco) Then
                                Dim Var As clsVariavel = Variaveis(Op.Endereco)
                                If LerUmaVez(ModMaster, Var, Lidas, Erro) Then Op.ValorMonitorado = Var.ValorMonitorado
                            End If
                        Next
                    End If
                Next
                If Threading.Volatile.Read(Geracao) <> MinhaGeracao Then Exit Sub
            Next

            'variáveis do frmMonitor
            For Each Var As clsVariavel In Variaveis
                If Var.Monitorar Or (Var.Tipo = enuTipos_De_Dados.Bytes_do_sistema And Var.EnderecoAbsoluto <= 10) Then
                    LerUmaVez(ModMaster, Var, Lidas, Erro)
                End If
            Next

            If Threading.Volatile.Read(Geracao) <> MinhaGeracao Then Exit Sub
            If Grid.IsHandleCreated Then Grid.BeginInvoke(New MethodInvoker(AddressOf Grid.RedesenhaTela_Monitoramento))
            If Erro <> "" Then RaiseEvent ErroMonitoramento(Erro)
            Threading.Thread.Sleep(TempoAmostragemMonitor)
        Loop
    End Sub

    ''' <summary>
    ''' Lê a variável uma só vez por varredura e guarda o valor em ValorMonitorado. Retorna False
    ''' quando o tipo não tem endereço Modbus. A primeira falha da varredura fica em Erro.
    ''' </summary>
    Private Function LerUmaVez(ByVal ModMaster As ClassLibrary1.clsModbus, ByVal Var As clsVariavel, ByVal Lidas As Collection, ByRef Erro As String) As Boolean
        If Not Lidas.Contains(Var.Endereco) Then
            Dim Valor As Integer
            Dim Lida As Boolean = LerVariavel(ModMaster, Var, Valor)
            If Lida Then
                Var.ValorMonitorado = Valor
                If Valor = -1 And Erro = "" Then Erro = "Erro de comunicação na leitura de " & Var.Endereco & "."
            End If
            Lidas.Add(Lida, Var.Endereco)
        End If
        Return Lidas(Var.Endereco)
    End Function

    ''' <summary>
    ''' Mapa Modbus das variáveis, o mesmo em que frmAlterarValorVariavel e frmForcarVarivel
    ''' escrevem: base do tipo mais EnderecoAbsoluto, bits por LerSaidaDigital/LerEntradaDigital e
    ''' palavras por LerWord. Valor recebe o valor lido, ou -1 em erro de leitura. Retorna False, sem
    ''' ler, para um tipo sem endereço. Os bytes de sistema (registro 2000) não são escritos por
    ''' aqueles formulários; a base deles é uma escolha, pois o mapa do CLP não está no projeto.
    ''' </summary>
    Public Function LerVariavel(ByVal ModMaster As ClassLibrary1.clsModbus, ByVal Var As clsVariavel, ByRef Valor As Integer) As Boolean
        SyncLock TravaModbus
            Select Case Var.Tipo
                Case enuTipos_De_Dados.Saidas_Digitais : Valor = ModMaster.LerSaidaDigital(0 + Var.EnderecoAbsoluto)
                Case enuTipos_De_Dados.Entradas_Digitais : Valor = ModMaster.LerEntradaDigital(1000 + Var.EnderecoAbsoluto)
                Case enuTipos_De_Dados.Memorias_bits : Valor = ModMaster.LerEntradaDigital(5000 + Var.EnderecoAbsoluto)
                Case enuTipos_De_Dados.Memorias_8_bits : Valor = ModMaster.LerWord(0 + Var.EnderecoAbsoluto)
                Case enuTipos_De_Dados.Saidas_Analogicas : Valor = ModMaster.LerWord(3000 + Var.EnderecoAbsoluto)
                Case enuTipos_De_Dados.Entradas_Analogicas : Valor = ModMaster.LerWord(4000 + Var.EnderecoAbsoluto)
                Case enuTipos_De_Dados.Memorias_32_bits_unsigned : Valor = ModMaster.LerWord(7000 + Var.EnderecoAbsoluto)
                Case enuTipos_De_Dados.Acumulador_timers : Valor = ModMaster.LerWord(8500 + Var.EnderecoAbsoluto)
                Case enuTipos_De_Dados.Memorias_16_bits : Valor = ModMaster.LerWord(9000 + Var.EnderecoAbsoluto)
                Case enuTipos_De_Dados.Memorias_retentivas_16_bits : Valor = ModMaster.LerWord(9500 + Var.EnderecoAbsoluto)
                Case enuTipos_De_Dados.Bytes_do_sistema : Valor = ModMaster.LerWord(2000 + Var.EnderecoAbsoluto)
                Case Else : Return False
            End Select
        End SyncLock
        Return True
    End Function

    ''' <summary>
    ''' Marca para monitorar a variável com este nome; retorna True quando a encontra.
    ''' </summary>
    Public Function Adicionar_var(ByVal Nome As String) As Boolean
        For Each Var As clsVariavel In CLP.modVariaveis.Variaveis
            If Var.Nome = Nome Then
                Var.Monitorar = True
                Return True
            End If
        Next
        Return False
    End Function

    Public Function Remover_var(ByVal Nome As String) As Boolean
        For Each Var As clsVariavel In CLP.modVariaveis.Variaveis
            If Var.Nome = Nome Then
                Var.Monitorar = False
                Return True
            End If
        Next
        Return False
    End Function
End Module
