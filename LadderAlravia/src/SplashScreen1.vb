''' <summary>
''' Shown by the application framework while frmPrincipal is being built (MyApplication).
''' </summary>
Public NotInheritable Class SplashScreen1

    Private Sub SplashScreen1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        lblTitulo.Text = My.Application.Info.Title
        lblVersao.Text = "Versão " & My.Application.Info.Version.ToString(3)
    End Sub

End Class
