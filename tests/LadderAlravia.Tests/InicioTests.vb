''' <summary>
''' [start] The main window opens with a new, empty project.
''' </summary>
Public Class InicioTests

    <Fact>
    Public Sub Main_window_opens_with_routine_Main_and_a_new_configuration()
        Dim Janela = AbrirJanelaPrincipal()
        Try
            ' A new project has a single routine tab, tabMain, whose first control is the window's
            ' Grid field, and it starts with the ConnFLEX CPU.
            Assert.Equal(1, Janela.tabPrograma.TabPages.Count)
            Assert.Equal("tabMain", Janela.tabPrograma.TabPages(0).Name)
            Dim Grid As Ladder.Ladder = Campo(Janela, "Grid")
            Assert.Same(Grid, Janela.tabPrograma.TabPages(0).Controls(0))
            Dim Config As clsConfiguracoes = Campo(Janela, "Config")
            Assert.Equal(enuTipoCPU.ConnFLEX, Config.CPU)
        Finally
            Fechar(Janela)
        End Try
    End Sub

    <Fact>
    Public Sub Ports_tooltip_lists_each_serial_port_once()
        Dim Janela = AbrirJanelaPrincipal()
        Try
            Dim Portas = IO.Ports.SerialPort.GetPortNames()
            ' The expected text lists the port names separated by ", ", or gives a fixed message
            ' when none exist; the prefix has no space after its colon.
            Dim Esperado = If(Portas.Length > 0, String.Join(", ", Portas), "Não existem portas seriais disponíveis")
            Assert.Equal("Portas de comunicação disponíveis:" & Esperado & ".", Janela.ToolTip1.GetToolTip(Janela.PropertyGrid))
        Finally
            Fechar(Janela)
        End Try
    End Sub

End Class
