Imports System.Media

''' <summary>
''' Objeto que armazena os dados de uma varivel independente de sua tela, assim como dados sobre o endereo.
''' </summary>
<Serializable()>
Public Class clsVariavel

    Public Endereco As String = "?" 'Inicia endereo como "?" para indicar que est pronto
    Public Nome As String = "?" 'Inicia o nome como "?" para indicar que est pronto
    Public Valor As String = "?"
    Public ValorMonitorado As Integer = -1 'Caso a variavel no monitore nada inicia com -1, assim nao desenha o ponto na tela
    ''' <summary>
    ''' Unlike the fields above, this starts as Nothing rather than "?".
    ''' </summary>
    Public Comentario As String
    Public Tipo As modEnum.enuTipos_De_Dados
    Public EnderecoAbsoluto As Integer
    Public Monitorar As Boolean
    Public Forcar As Boolean
    Public Historico As Boolean
    Public Grafico As Boolean
    ''' <summary>
    ''' Retorna uma cpia deste objeto.
    ''' </summary>
    Public Function Clone() As clsVariavel
        ' MemberwiseClone copies every field. Strings are immutable and the rest are value types,
        ' so changing the clone never alters this object.
        Return DirectCast(Me.MemberwiseClone, clsVariavel)
    End Function

End Class
