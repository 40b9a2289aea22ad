''' <summary>
''' Declares the form class with no code of its own beyond the declaration.
''' </summary>
Public Class frmCompilando

End Class
