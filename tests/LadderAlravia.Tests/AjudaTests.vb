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
        ' The system viewer is replaced for this test by a recorder of its arguments.
        Dim Pasta = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), "visualizador")).FullName
        Dim Registro = IO.Path.Combine(Pasta, "abertos")
        IO.File.Delete(Registro)
        IO.File.WriteAllText(IO.Path.Combine(Pasta, "xdg-open"), "#!/bin/sh" & vbLf & "echo ""$1"" >> '" & Registro & "'" & vbLf)
        Process.Start("chmod", "+x """ & IO.Path.Combine(Pasta, "xdg-open") & """").WaitForExit()
        Environment.SetEnvironmentVariable("PATH", Pasta & ":" & Environment.GetEnvironmentVariable("PATH"))
        Dim Janela = AbrirJanelaPrincipal()
        Try
            Dim Manuais = {Janela.ManualToolStripMenuItem, Janela.ManualControladorCOnToolStripMenuItem, Janela.ManualControladorToolStripMenuItem, Janela.ManualControladorTriniumToolStripMenuItem, Janela.ManualIHMToolStripMenuItem}
            For Each Item In Manuais
                Item.PerformClick()
            Next
            CLPSimulado.Esperar(Function() IO.File.Exists(Registro) AndAlso IO.File.ReadAllLines(Registro).Length = Manuais.Length)
            Assert.Equal(Nomes.Where(Function(N) N.EndsWith(".pdf")).OrderBy(Function(N) N), IO.File.ReadAllLines(Registro).Select(AddressOf IO.Path.GetFileName).OrderBy(Function(N) N))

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
