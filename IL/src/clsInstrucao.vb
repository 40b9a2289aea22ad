''' <summary>
''' Holds one instruction's text, its operands in a collection created empty per instance, a
''' negation flag and a symbol class.
''' </summary>
Public Class clsInstrucao
  Public Intrucao As String
  Public Operandos As New Collection()
  Public Negado As Boolean
  Public Classe As enuClasse_do_simbolo

  Sub New()


  End Sub

  ''' <summary>
  ''' Members carry explicit integer values 0 through 5.
  ''' </summary>
  Public Enum enuClasse_do_simbolo
    Linha = 0
    Contato = 1
    Saida = 2
    Bloco = 3
    Comentario = 4
    NOP = 5
  End Enum

End Class
