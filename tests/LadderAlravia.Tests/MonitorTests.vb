''' <summary>
''' [monitor] Online monitor, variable monitor and forcing against the stand-in PLC over Ethernet.
''' </summary>
Public Class MonitorTests

    ''' <summary>
    ''' Main window monitoring the stand-in on Porta, with a contact on SD1 (%Q0) in its ladder.
    ''' </summary>
    Friend Shared Function Abrir(ByVal Porta As Integer, ByRef Contato As clsOperando) As LadderAlravia.frmPrincipal
        Dim Janela = AbrirJanelaPrincipal()
        Dim Config As clsConfiguracoes = Campo(Janela, "Config")
        Config.PC.Interface_de_Monitoramento = enuInterface.Ethernet
        Config.PC.PortaEthernet.strIP = "127.0.0.1"
        Config.PC.PortaEthernet.Porta = Porta
        Dim Grid As Ladder.Ladder = Campo(Janela, "Grid")
        ' An NA contact is placed at column 1 of row 0; Operandos is a 1-based Collection, so item
        ' 1 is the first operand.
        Grid.Seleciona_Simbolo(0, 1) : Grid.Novo_Simbolo(enuTipo_de_simbolo.NA, enuClasse_do_simbolo.Contato)
        Contato = Grid.Simbolos(0, 1).Operandos(1)
        Contato.Valor = "SD1"
        ' Validation turns the name SD1 into the operand's address, which is %Q0 as the read-error
        ' text of the stopped-PLC test shows.
        Ladder.modValidacao.ValidaOperando(Contato)
        Responder()
        Return Janela
    End Function

    ''' <summary>
    ''' Stops monitoring and history as the user does (their error handlers go with them), then closes.
    ''' </summary>
    Friend Shared Sub Fechar(ByVal Janela As LadderAlravia.frmPrincipal)
        ' Each tool button is clicked only when checked, because clicking an unchecked one would
        ' start monitoring or history instead of stopping it.
        If Janela.tsbMonitorarPrograma.Checked Then Janela.tsbMonitorarPrograma.PerformClick()
        If Janela.tsbHistorico.Checked Then Janela.tsbHistorico.PerformClick()
        Programa.Fechar(Janela)
    End Sub

    <Fact>
    Public Sub Monitor_shows_a_forced_output_on_its_contact_and_a_word_in_the_variable_monitor()
        Using CLP As New CLPSimulado()
            Dim Contato As clsOperando = Nothing
            Dim Janela = Abrir(CLP.Porta, Contato)
            Try
                Janela.tsbMonitorarPrograma.PerformClick()
                Janela.MonitorDeVariaveisToolStripMenuItem.PerformClick()
                Dim Monitor = Application.OpenForms.OfType(Of LadderAlravia.frmMonitor).Single()
                Monitor.cmbVar.SelectedIndex = Monitor.cmbVar.Items.IndexOf("MW0")
                Monitor.btnAdicionar.PerformClick()

                ' Writes go through the window's own Modbus master, the same one that carries the
                ' monitor's reads.
                Dim ModMaster As ClassLibrary1.clsModbus = Campo(Janela, "ModMaster")
                ' Bit 0 drives the SD1 contact: writing 1 and then 0 must show up as 1 and then 0
                ' in its monitored value.
                Assert.True(ModMaster.EscreverBit(0, True))
                CLPSimulado.Esperar(Function() Contato.ValorMonitorado = 1)
                Assert.True(ModMaster.EscreverBit(0, False))
                CLPSimulado.Esperar(Function() Contato.ValorMonitorado = 0)
                Assert.True(ModMaster.EscreverWord(9000, 42))
                ' Holding register 9000 is read back as MW0; the grid shows the name in column 2
                ' and the value in column 3.
                CLPSimulado.Esperar(Function() Monitor.dtgTAgs.Rows.Cast(Of DataGridViewRow).Any(Function(R) R.Cells(2).Value = "MW0" AndAlso CStr(R.Cells(3).Value) = "42"))
                Monitor.Close()
            Finally
                Fechar(Janela)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub Stopped_PLC_raises_the_monitor_error_and_monitoring_stops_cleanly()
        Dim CLP As New CLPSimulado()
        Dim Contato As clsOperando = Nothing
        Dim Janela = Abrir(CLP.Porta, Contato)
        Try
            Janela.tsbMonitorarPrograma.PerformClick()
            CLP.Dispose()
            CLPSimulado.Esperar(Function() Janela.txtLogMonitor.Text.Contains("Erro de comunicação na leitura de %Q0."))
            ' -1 is the monitored value a contact holds after a failed read.
            Assert.Equal(-1, Contato.ValorMonitorado)
            Janela.tsbMonitorarPrograma.PerformClick()
            Dim Log = Janela.txtLogMonitor.Text
            Assert.EndsWith("monitoramento encerrado.", Log)
            Assert.True(Janela.mnuEditar.Enabled)
            ' After 1.5 s of waiting and pumping messages, the log must be unchanged, meaning no
            ' timer or error handler is still adding lines after the stop.
            Threading.Thread.Sleep(1500) : Application.DoEvents()
            Assert.Equal(Log, Janela.txtLogMonitor.Text)
        Finally
            CLP.Dispose()
            Fechar(Janela)
        End Try
    End Sub

    <Fact>
    Public Sub Values_forced_while_monitoring_do_not_mix_with_the_monitor_frames()
        Using CLP As New CLPSimulado()
            Dim Contato As clsOperando = Nothing
            Dim Janela = Abrir(CLP.Porta, Contato)
            ' TempoAmostragemMonitor is shared module state, so its value is saved here and
            ' restored in Finally to keep it from affecting other tests.
            Dim Tempo = LadderAlravia.modMonitor.TempoAmostragemMonitor
            Try
                LadderAlravia.modMonitor.TempoAmostragemMonitor = 2
                Janela.tsbMonitorarPrograma.PerformClick()
                Dim ModMaster As ClassLibrary1.clsModbus = Campo(Janela, "ModMaster")
                ' A hundred alternating writes, each followed by DoEvents so that monitor polls
                ' run in between; every write must still get its own successful reply.
                For i = 1 To 100
                    Assert.True(ModMaster.EscreverBit(0, i Mod 2 = 1))
                    Application.DoEvents()
                Next
            Finally
                LadderAlravia.modMonitor.TempoAmostragemMonitor = Tempo
                Fechar(Janela)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub Forcing_a_block_with_a_constant_lists_and_writes_its_variables()
        Using CLP As New CLPSimulado()
            Dim Contato As clsOperando = Nothing
            Dim Janela = Abrir(CLP.Porta, Contato)
            Try
                Dim Grid As Ladder.Ladder = Campo(Janela, "Grid")
                ' The ADD block's three operands are MW0, the constant 5 and MW0 again.
                Grid.Seleciona_Simbolo(0, 3) : Grid.Novo_Simbolo(enuTipo_de_simbolo.ADD, enuClasse_do_simbolo.Bloco)
                Dim Ops As Collection = Grid.Simbolos(1, 3).Operandos
                Dim Valores = {"MW0", "5", "MW0"}
                For k = 1 To 3
                    Dim Op As clsOperando = Ops(k)
                    Op.Valor = Valores(k - 1)
                    Ladder.modValidacao.ValidaOperando(Op)
                Next
                Janela.ForcarVar(Ops)
                Dim Forcar = Application.OpenForms.OfType(Of LadderAlravia.frmForcarVarivel).Single()
                ' Only variable operands are listed, so the constant is left out, and MW0 appears
                ' twice because it fills two operands.
                Assert.Equal({"%MW0", "%MW0"}, Forcar.dtgSetVar.Rows.Cast(Of DataGridViewRow).Select(Function(R) CStr(R.Cells(1).Value)))
                Forcar.dtgSetVar(2, 0).Value = "42"
                ' The value typed in column 2 is sent by calling the private handler for a click
                ' on column 3 of row 0, as a click on that cell would.
                GetType(LadderAlravia.frmForcarVarivel).GetMethod("dtgSetVar_CellContentClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Forcar, {Nothing, New DataGridViewCellEventArgs(3, 0)})
                CLPSimulado.Esperar(Function() CLP.Saida().Contains("MODBUS WRITE REGISTER 9000 = 42"))
                Assert.Equal(42, Variaveis("%MW0").ValorMonitorado)
                Forcar.Close()
            Finally
                Fechar(Janela)
            End Try
        End Using
    End Sub

End Class
