''' <summary>
''' Declares a form class that adds no members or handlers in this code.
''' </summary>
Public Class frmDebubIL

End Class
