' Adds an empty-bodied startup handler method to the partial application class.
Namespace My

    Partial Friend Class MyApplication

        Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs)

        End Sub

    End Class

End Namespace
