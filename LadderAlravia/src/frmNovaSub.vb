Public Class frmNovaSub

    Private Nome As String

    ''' <summary>
    ''' Asks for a routine name, starting from valorInicial, and blocks until the form closes.
    ''' Returns the text typed, or "-1" when the user cancels or closes the window (ValidaNomeSub,
    ''' CriaSub and RenomeiaSub then leave without a message).
    ''' </summary>
    Public Function NomeRotina(ByVal titulo As String, ByVal valorInicial As String) As String
        Text = titulo
        txtNome.Text = valorInicial
        Nome = "-1"
        ShowDialog()
        Return Nome
    End Function

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Nome = txtNome.Text
        Close()
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Nome = "-1"
        Close()
    End Sub
End Class
