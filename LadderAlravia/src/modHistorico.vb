Imports CLP

''' <summary>
''' Histórico: uma thread lê, a cada TempoAmostragemHistorico segundos, as variáveis marcadas para
''' histórico ou gráfico (pelo mapa Modbus de modMonitor.LerVariavel) e guarda cada amostra na
''' tabela Historico.
''' </summary>
Public Module modHistorico
    Public TempoAmostragemHistorico As Integer = 1 'Período de amostragem em segundos
    Public Amostras As Long = 100 'Número de linhas da tabela
    Public Timeout As Integer = 100 'ms, escrito pela janela de configurações de monitoramento

    ''' <summary>
    ''' Historico(coluna, linha): coluna 0 é a data/hora e a coluna k+1 a k-ésima variável de
    ''' CabecalhoHistorico; a linha 0 é a amostra mais nova. Linhas ainda vazias têm " ". A tabela
    ''' é trocada inteira a cada amostra, nunca alterada no lugar.
    ''' </summary>
    Public Historico(,) As String
    ''' <summary>
    ''' As variáveis com Historico ou Grafico quando o registro começou, na ordem das colunas.
    ''' </summary>
    Public CabecalhoHistorico As New Collection
    ''' <summary>
    ''' False só enquanto o registro está em andamento.
    ''' </summary>
    Public FinalizarThread As Boolean = True

    ''' <summary>
    ''' Disparado pela thread de registro, uma vez por amostra em que alguma leitura falhou.
    ''' </summary>
    Public Event ErroMonitoramento(ByVal Erro As String)

    ''' <summary>
    ''' Como em modMonitor: cada Monitorar ou PararDeMonitorar muda a geração, e a thread de uma
    ''' geração anterior termina sem gravar amostras.
    ''' </summary>
    Private Geracao As Integer

    ''' <summary>
    ''' Começa um histórico novo com a porta já aberta em ModMaster e retorna.
    ''' </summary>
    Public Sub Monitorar(ByVal ModMaster As ClassLibrary1.clsModbus, ByVal Variaveis As Collection)
        Dim Cabecalho As New Collection
        For Each Var As clsVariavel In Variaveis
            If Var.Historico Or Var.Grafico Then Cabecalho.Add(Var)
        Next

        Dim Linhas As Integer = CInt(Amostras)
        Dim Tabela(Cabecalho.Count, Linhas - 1) As String
        For Coluna As Integer = 0 To Cabecalho.Count
            For Linha As Integer = 0 To Linhas - 1
                Tabela(Coluna, Linha) = " "
            Next
        Next
        CabecalhoHistorico = Cabecalho
        Historico = Tabela
        FinalizarThread = False

        Dim MinhaGeracao As Integer = Threading.Interlocked.Increment(Geracao)
        Dim thrHistorico As New Threading.Thread(Sub() Registrar(MinhaGeracao, ModMaster, Cabecalho, Linhas))
        thrHistorico.IsBackground = True
        thrHistorico.Start()
    End Sub

    Public Sub PararDeMonitorar()
        FinalizarThread = True
        Threading.Interlocked.Increment(Geracao)
    End Sub

    Private Sub Registrar(ByVal MinhaGeracao As Integer, ByVal ModMaster As ClassLibrary1.clsModbus, ByVal Cabecalho As Collection, ByVal Linhas As Integer)
        Do While Threading.Volatile.Read(Geracao) = MinhaGeracao
            Dim Anterior(,) As String = Historico
            Dim Tabela(Cabecalho.Count, Linhas - 1) As String
            Dim Erro As String = ""

            'as amostras anteriores descem uma linha e a mais antiga sai
            For Linha As Integer = Linhas - 1 To 1 Step -1
                For Coluna As Integer = 0 To Cabecalho.Count
                    Tabela(Coluna, Linha) = Anterior(Coluna, Linha - 1)
                Next
            Next

            Tabela(0, 0) = Date.Now.ToString
            Dim k As Integer = 1
            For Each Var As clsVariavel In Cabecalho
                'tipo sem endereço Modbus fica com -1, como uma variável não lida
                Dim Valor As Integer = -1
                If modMonitor.LerVariavel(ModMaster, Var, Valor) AndAlso Valor = -1 AndAlso Erro = "" Then
                    Erro = "Erro de comunicação na leitura de " & Var.Endereco & "."
                End If
                Tabela(k, 0) = CStr(Valor)
                k += 1
            Next

            If Threading.Volatile.Read(Geracao) <> MinhaGeracao Then Exit Do
            Historico = Tabela
            If Erro <> "" Then RaiseEvent ErroMonitoramento(Erro)
            Threading.Thread.Sleep(TempoAmostragemHistorico * 1000)
        Loop
    End Sub

    ''' <summary>
    ''' Marca a variável com este nome para histórico e gráfico; retorna True quando a encontra.
    ''' </summary>
    Public Function Adicionar_var(ByVal Nome As String) As Boolean
        For Each Var As clsVariavel In CLP.modVariaveis.Variaveis
            If Var.Nome = Nome Then
                Var.Historico = True
                Var.Grafico = True
                Return True
            End If
        Next
        Return False
    End Function

    Public Function Remover_var(ByVal Nome As String) As Boolean
        For Each Var As clsVariavel In CLP.modVariaveis.Variaveis
            If Var.Nome = Nome Then
                Var.Historico = False
                Var.Grafico = False
                Return True
            End If
        Next
        Return False
    End Function
End Module
