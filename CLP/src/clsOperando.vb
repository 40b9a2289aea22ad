''' <summary>
''' Um operando de um símbolo do ladder (guardado em Simbolo.Operandos e salvo com o ladder).
''' </summary>
<Serializable()>
Public Class clsOperando
    Public Nome As String = ""
    Public Valor As String = ""
    Public Endereco As String = ""
    Public EnderecoAbsoluto As Integer
    Public Tipo As modEnum.enuTipos_De_Dados
    Public Tipos_De_Dados As New Collection
    Public ValorTexto As String = ""
    Public VMax As Integer
    Public VMin As Integer
    Public Erro As Boolean
    ''' <summary>
    ''' Escrito pelo monitoramento: 1 ligado, 0 desligado, -1 erro de leitura.
    ''' </summary>
    Public ValorMonitorado As Integer

    Public Sub New()

    End Sub
End Class
