Imports System.ComponentModel

''' <summary>
''' [help] The Ajuda manuals and Ferramentas > Ethernet Config start the file of their name beside
''' the program (Application.StartupPath, here the runner's folder: the files built beside the tests
''' are copied there for the test).
''' </summary>
Public Class AjudaTests

    <Fact>
    Public Sub Each_item_starts_the_file_of_its_name_beside_the_program()
        Dim Origem = AppDomain.CurrentDomain.BaseDirectory
        Dim Nomes = IO.Directory.GetFiles(Origem, "*.pdf").Select(AddressOf IO.Path.GetFileName).Append("Ethernet Config.EXE").ToList()
        For Each N In Nomes
            IO.File.Copy(IO.Path.Combine(Origem, N), IO.Path.Combine(Application.StartupPath, N), True)
        Next
        Dim Janela = AbrirJanelaPrincipal()
        Try
            ' Mono 6.8 opens no document with the system's viewer: it finds the file and refuses
            ' it as not executable (error 5, access denied); a missing file gives 2.
            For Each Item In {Janela.ManualToolStripMenuItem, Janela.ManualControladorCOnToolStripMenuItem, Janela.ManualControladorToolStripMenuItem, Janela.ManualControladorTriniumToolStripMenuItem, Janela.ManualIHMToolStripMenuItem}
                Dim Erro = Record.Exception(Sub() Item.PerformClick())
                If Erro IsNot Nothing Then Assert.Equal(5, Assert.IsType(Of Win32Exception)(Erro).NativeErrorCode)
            Next

            ' A managed .EXE is run by mono: the stand-in's process shows the path in its command line.
            Janela.EthernetConfigToolStripMenuItem.PerformClick()
            Dim Ferramenta As Process = Nothing
            CLPSimulado.Esperar(Function()
                                    Ferramenta = Process.GetProcesses().FirstOrDefault(Function(P) Linha(P).Contains(Application.StartupPath & "\Ethernet Config.EXE"))
                                    Return Ferramenta IsNot Nothing
                                End Function)
            Ferramenta.Kill()
            Ferramenta.WaitForExit()
        Finally
            Fechar(Janela)
            Nomes.ForEach(Sub(N) IO.File.Delete(IO.Path.Combine(Application.StartupPath, N)))
        End Try
    End Sub

    Private Shared Function Linha(ByVal P As Process) As String
        Try
            Return IO.File.ReadAllText("/proc/" & P.Id & "/cmdline")
        Catch ex As IO.IOException
            Return ""
        End Try
    End Function

End Class
