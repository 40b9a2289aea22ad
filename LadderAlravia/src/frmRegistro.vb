Public Class frmRegistro

    Private Reg As clsRegistro

    ''' <summary>
    ''' Asks for the user's identification and blocks until the form closes. Returns the filled
    ''' registration, or Nothing when the user cancels or closes the window.
    ''' </summary>
    Public Function Registrar() As clsRegistro
        Reg = Nothing
        ShowDialog()
        Return Reg
    End Function

    Private Sub txtNome_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNome.TextChanged
        btnRegistrar.Enabled = txtNome.Text.Trim <> ""
    End Sub

    Private Sub btnRegistrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRegistrar.Click
        Reg = New clsRegistro
        With Reg
            .Nome = txtNome.Text.Trim
            .Empresa = txtEmpresa.Text.Trim
            .Email = txtEmail.Text.Trim
        End With
        Close()
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Reg = Nothing
        Close()
    End Sub
End Class
