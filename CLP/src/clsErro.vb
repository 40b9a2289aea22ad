''' <summary>
''' Um erro encontrado na validação ou na conversão do ladder, listado em dtgDebug.
''' </summary>
Public Class clsErro
    Public Erro As String = ""
    Public SunRotina As String = ""
    Public OpNome As String = ""
    Public Simbolo As String = ""
    Public Coluna As Integer
    Public Linha As Integer

    Public Sub New()

    End Sub
End Class
