Imports System.Reflection

''' <summary>
''' Opens the main window as the program does at start-up, behind its registration check: the
''' registration is written first through clsRegistro.Registra, the program's own path.
''' </summary>
Public Module Programa

    Public Function AbrirJanelaPrincipal() As LadderAlravia.frmPrincipal
        Dim Arquivo As String = Application.StartupPath & "\reginfo"
        Dim Reg As New LadderAlravia.clsRegistro
        Reg.Nome = "Teste"
        Reg.HD = LadderAlravia.GetDriveSerialNumber(Application.StartupPath.Substring(0, 3))
        Reg.Registra(Reg, Arquivo)

        Dim Janela As New LadderAlravia.frmPrincipal
        Janela.Show()
        Application.DoEvents()
        Return Janela
    End Function

    ''' <summary>
    ''' Closes the main window, answering No to "Salvar o projeto?".
    ''' </summary>
    Public Sub Fechar(ByVal Janela As Form)
        Responder("No")
        Janela.Close()
        Janela.Dispose()
    End Sub

    ''' <summary>
    ''' Reads a private field of the main window (Grid, Config, Projeto).
    ''' </summary>
    Public Function Campo(ByVal Janela As Object, ByVal Nome As String) As Object
        Return Janela.GetType().GetField(Nome, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).GetValue(Janela)
    End Function

End Module
