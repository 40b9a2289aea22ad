''' <summary>
''' Pairs a byte array result with a Boolean flag that marks an error.
''' </summary>
Public Class clsLeitura
  Public Valor() As Byte
  Public Erro As Boolean
End Class
