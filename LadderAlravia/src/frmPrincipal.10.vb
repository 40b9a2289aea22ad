' Handles a set of main-form events for the ladder editor: toggling history logging, refreshing
' the monitor view, find, undo and redo, inserting pulse blocks, changing variable values, reading
' the CPU model, and adding or removing tag rows. Most handlers pass the work to the shared Grid
' object. Dialogs opened from here are usually wrapped in Grid.DeSelecionar before they open and
' Grid.Selecionar after they close. Config and ModMaster are handed to child windows rather than
' being read by them here. The history toggle locks most editing controls while it runs, and it
' subscribes ErroHistorico to modHistorico.ErroMonitoramento only for the length of that session.
Imports CLP

Partial Public Class frmPrincipal
    Inherits System.Windows.Forms.Form

    'Classe usada para configurar o PLC.

    Public Delegate Sub ChangeButtonDelegate(ByVal Item As ToolStripButton)
    ''' <summary>
    ''' Its signature matches ChangeStatus, so the method can wrap itself and re-enter on the form's
    ''' thread.
    ''' </summary>
    Public Delegate Sub ChangeStatusDelegate(ByVal Erro As String)
    ''' <summary>
    ''' Appends a timestamped line to the monitor log and can be called from any thread. Off the UI
    ''' thread, Me.Invoke runs the same method synchronously on the form's thread, and there the
    ''' Else branch does the append. A call made on the UI thread appends directly.
    ''' </summary>
    Private Sub ChangeStatus(ByVal Erro As String)
        If txtLogMonitor.InvokeRequired Then
            Dim d As New ChangeStatusDelegate(AddressOf ChangeStatus)
            Me.Invoke(d, New Object() {Erro})
        Else
            ' Each entry starts with a newline and is not followed by one, so successive calls
            ' build lines such as "<long time> - message". The time format follows the current
            ' culture.
            txtLogMonitor.AppendText(vbNewLine & DateTime.Now.ToLongTimeString & " - " & Erro)
        End If
    End Sub
    ''' <summary>
    ''' The value of tsbHistorico.Checked picks the branch, so the handler assumes Checked already
    ''' reflects the new state when Click fires.
    ''' </summary>
    Private Sub tsbHistorico_Click(sender As Object, e As EventArgs) Handles tsbHistorico.Click
        Me.Cursor = Cursors.Default
        ' The two branches must stay mirror images: every control disabled here is re-enabled in
        ' the other branch, except the variable monitor, which only the program monitor feeds.
        If tsbHistorico.Checked = True Then
            tsbMonitorarPrograma.Enabled = False
            mnuConf.Enabled = False
            AbrirToolStripMenuItem.Enabled = False
            SalvarComoToolStripMenuItem.Enabled = False
            SalvarToolStripMenuItem.Enabled = False
            EviarDataHoraToolStripMenuItem.Enabled = False
            tsbRun.Enabled = False
            tsbSalvar.Enabled = False
            tsbSalvar.Enabled = False
            tsbStop.Enabled = False
            tsbNovo.Enabled = False
            menuCLP.Enabled = False
            NovoToolStripMenuItem.Enabled = False
            tsbConfiguraRF.Enabled = False
            tsbEnviarDataHora.Enabled = False
            tsbEnviar.Enabled = False
            dtgTAgs.ReadOnly = True
            btnEditarConfiguracao.Enabled = False
            btnAddSub.Enabled = False
            btnRemoveSub.Enabled = False
            btnRenomear.Enabled = False
            tsbAbrir.Enabled = False
            AdicionarToolStripMenuItem.Enabled = False
            ImportarToolStripMenuItem.Enabled = False
            mnuEditar.Enabled = False
            mnuInserir.Enabled = False
            tsbContatos.Enabled = False
            tsmBlocos.Enabled = False
            tsbConverter.Enabled = False
            mnuDebug.Enabled = False
            tsbCopiar.Enabled = False
            tsbColar.Enabled = False
            tsbLerModelo.Enabled = False
            tsbConfigurarMonitoramento.Enabled = False
            tsbMonitorarVariaveis.Enabled = False
            ' The chart button and the two view menu items are the only controls this branch
            ' enables; the other branch disables them again.
            tsbNovoGrafico.Enabled = True
            VisualizarHistoricoToolStripMenuItem.Enabled = True
            VisualizarGraficoToolStripMenuItem.Enabled = True
            ' Paired with the RemoveHandler at the start of the unchecked branch, so history
            ' errors reach ErroHistorico only while the toggle is on.
            AddHandler modHistorico.ErroMonitoramento, AddressOf ErroHistorico
            ' Replaces the whole log text, so each history session starts with a fresh log; the
            ' closing message appends to it instead.
            txtLogMonitor.Text = DateTime.Now.ToLongTimeString & " - gerando histórico. "
        ElseIf tsbHistorico.Checked = False Then
            RemoveHandler modHistorico.ErroMonitoramento, AddressOf ErroHistorico
            ' Only this branch sets the button image; the checked branch leaves the current image
            ' in place.
            tsbHistorico.Image = ImageList1.Images(2)
            tsbMonitorarPrograma.Enabled = True
            mnuConf.Enabled = True
            AbrirToolStripMenuItem.Enabled = True
            SalvarComoToolStripMenuItem.Enabled = True
            SalvarToolStripMenuItem.Enabled = True
            EviarDataHoraToolStripMenuItem.Enabled = True
            tsbRun.Enabled = True
            tsbSalvar.Enabled = True
            tsbSalvar.Enabled = True
            tsbStop.Enabled = True
            tsbNovo.Enabled = True
            menuCLP.Enabled = True
            NovoToolStripMenuItem.Enabled = True
            tsbConfiguraRF.Enabled = True
            tsbEnviarDataHora.Enabled = True
            tsbEnviar.Enabled = True
            dtgTAgs.ReadOnly = False
            btnEditarConfiguracao.Enabled = True
            btnAddSub.Enabled = True
            btnRemoveSub.Enabled = True
            btnRenomear.Enabled = True
            tsbAbrir.Enabled = True
            AdicionarToolStripMenuItem.Enabled = True
            ImportarToolStripMenuItem.Enabled = True
            mnuEditar.Enabled = True
            mnuInserir.Enabled = True
            tsbContatos.Enabled = True
            tsmBlocos.Enabled = True
            tsbConverter.Enabled = True
            mnuDebug.Enabled = True
            tsbCopiar.Enabled = True
            tsbColar.Enabled = True
            VisualizarHistoricoToolStripMenuItem.Enabled = False
            VisualizarGraficoToolStripMenuItem.Enabled = False
            tsbLerModelo.Enabled = True
            tsbConfigurarMonitoramento.Enabled = True
            tsbMonitorarVariaveis.Enabled = False
            tsbNovoGrafico.Enabled = False
            txtLogMonitor.AppendText(vbNewLine & DateTime.Now.ToLongTimeString & " - histórico encerrado.")
        End If
    End Sub

    ''' <summary>
    ''' Each tick redraws the grid in monitoring mode, so the refresh rate follows the timer's
    ''' Interval.
    ''' </summary>
    Private Sub tmrMonitor_Tick(sender As Object, e As EventArgs) Handles tmrMonitor.Tick
        Grid.RedesenhaTela_Monitoramento()
    End Sub

    Private Sub dtgTAgs_CellEnter(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dtgTAgs.CellEnter
        ' Rows.Count - 1 is the index of the last row, and only that row can turn on deletion.
        ' With 5 rows, entering RowIndex 4 may enable the button, while entering rows 0 to 3
        ' disables it.
        If e.RowIndex = dtgTAgs.Rows.Count - 1 Then
            ' With no item selected in lstTiposDeTag, or for tag types 15 and 16, the button keeps
            ' its previous state.
            If lstTiposDeTag.SelectedItems.Count > 0 AndAlso (lstTiposDeTag.SelectedItems(0).Tag <> 15 And lstTiposDeTag.SelectedItems(0).Tag <> 16) Then
                btnExcluirVar.Enabled = True
            End If
        Else
            btnExcluirVar.Enabled = False
        End If
    End Sub

    Private Sub LocalizarToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LocalizarToolStripMenuItem.Click
        ' The search only runs on the ladder tab with a Grid present; in every other case the
        ' click does nothing. The selection is cleared before loc.Localizar receives the grid.
        If tabPrincipal.SelectedTab.Name = "tabLadder" Then
            If IsNothing(Grid) Then Exit Sub
            Grid.DeSelecionar()
            loc.Localizar(Grid)
        End If
    End Sub

    ''' <summary>
    ''' Follows the same path as the Find menu item, so the toolbar and the menu behave alike.
    ''' </summary>
    Private Sub tsbLocalizar_Click(sender As Object, e As EventArgs) Handles tsbLocalizar.Click
        If tabPrincipal.SelectedTab.Name = "tabLadder" Then
            If IsNothing(Grid) Then Exit Sub
            Grid.DeSelecionar()
            loc.Localizar(Grid)
        End If
    End Sub

    Private Sub tsbContatos_ItemClicked(sender As Object, e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles tsbContatos.ItemClicked

    End Sub

    ''' <summary>
    ''' In monitoring mode the dialog opens modeless, so monitoring keeps running while it is open
    ''' and the grid stays deselected. Otherwise it is modal, and the selection is restored once it
    ''' closes.
    ''' </summary>
    Private Sub AlterarVariávelToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AlterarVariávelToolStripMenuItem.Click
        Grid.DeSelecionar()
        Dim ValorVar As New frmAlterarValorVariavel
        ValorVar.Modmaster = ModMaster
        ValorVar.Config = Config
        If Grid.Monitoramento_ Then
            ValorVar.Show()
        Else
            ValorVar.ShowDialog(Me)
            Grid.Selecionar()
        End If
    End Sub

    Private Sub BlocoPULSOToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BlocoPULSOToolStripMenuItem.Click
        ' Asks Grid to create a new symbol of type Pulso in the Bloco class; the toolbar button
        ' below sends the same request.
        Grid.Novo_Simbolo(CLP.modEnum.enuTipo_de_simbolo.Pulso, CLP.modEnum.enuClasse_do_simbolo.Bloco)
    End Sub

    Private Sub tsbPulso_Click(sender As Object, e As EventArgs) Handles tsbPulso.Click
        Grid.Novo_Simbolo(CLP.modEnum.enuTipo_de_simbolo.Pulso, CLP.modEnum.enuClasse_do_simbolo.Bloco)
    End Sub

    Private Sub DesafToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DesafToolStripMenuItem.Click
        ' Undo and redo are carried out entirely by Grid.
        Grid.DesfazerAcao()
    End Sub

    Private Sub RefazerShiftCtrlzToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RefazerShiftCtrlzToolStripMenuItem.Click
        Grid.RefazerAcao()
    End Sub

    Private Sub tabMain_Click(sender As Object, e As EventArgs) Handles tabMain.Click

    End Sub

    ''' <summary>
    ''' Each click opens a separate chart window owned by the main form, so several charts can be
    ''' open at once and they close along with the owner.
    ''' </summary>
    Private Sub ToolStripButton1_Click_1(sender As Object, e As EventArgs) Handles tsbNovoGrafico.Click
        Dim Grafico As New frmGrafico
        Grafico.Show(Me)
    End Sub

    Private Sub ToolStripButton3_Click(sender As Object, e As EventArgs) Handles tsbConfigurarMonitoramento.Click
        Grid.DeSelecionar()
        ' The grid stays deselected while the history configuration receives Config and this form
        ' as its owner.
        frmConfigHistorico.Configurar(Config, Me)
        Grid.Selecionar()
    End Sub

    ''' <summary>
    ''' A message appears only when LerModelo reports no error. Valor(0) is a model code, and codes
    ''' 1 to 6 each select one description. Any other code, or a read error, shows nothing.
    ''' </summary>
    Private Sub ToolStripButton2_Click_1(sender As Object, e As EventArgs) Handles tsbLerModelo.Click
        Dim Aux As CLP.clsLeitura
        Aux = LerModelo()
        If Aux.Erro = False Then
            If Aux.Valor(0) = 1 Then
                MsgBox("CPU Conn-Flex" & vbNewLine & "8MB memória usuário, 1,2MB memória SO, 64KB memória RAM, 2 portas serias, Modbus Mestre/Escravo, Relógio e Calendário.", MsgBoxStyle.Information, "Modelo da CPU")
            ElseIf Aux.Valor(0) = 3 Then
                MsgBox("CPU Trinium 1A" & vbNewLine & "32MB FLASH usuário, 2MB Sistema Operacional, 8MB NVSRAM, COM1 Ethernet, COM2 RS232, COM3 RS485, Modbus Mestre/Escravo, Relógio e Calendário. Até 320 entradas digitais, 256 saídas digitais, 256 entradas analógicas e 192 saídas analógicas.", MsgBoxStyle.Information, "Modelo da CPU")
            ElseIf Aux.Valor(0) = 2 Then
                MsgBox("CPU Trinium 1B" & vbNewLine & "32MB FLASH Usuario, 2MB SO, 8MB RAM, 2 Seriais, 1 Ehternet, Modbus Mestre/Escravo, Relógio e Calendário.", MsgBoxStyle.Information, "Modelo da CPU")
            ElseIf Aux.Valor(0) = 4 Then
                MsgBox("CPU Fentum I" & vbNewLine & "8MB memória usuário, 1,2MB memória SO, 64KB memória RAM, 2 portas serias, Modbus Mestre/Escravo, Relógio e Calendário. 12 entradas digitais, 8 saídas digitais, 2 entradas analógicas.", MsgBoxStyle.Information, "Modelo da CPU")
            ElseIf Aux.Valor(0) = 5 Then
                MsgBox("CPU Fentum II" & vbNewLine & "8MB memória usuário, 1,2MB memória SO, 64KB memória RAM, 1 porta serial RS-485, 1 porta Ethernet, Modbus Mestre/Escravo. 8 entradas digitais, 4 saídas digitais, 2 entradas analógicas, 2 saídas analógicas.", MsgBoxStyle.Information, "Modelo da CPU")
            ElseIf Aux.Valor(0) = 6 Then
                MsgBox("CPU Fentum III" & vbNewLine & "8MB memória usuário, 1,2MB memória SO, 64KB memória RAM, 1 porta serial RS-485, interface de RF 915MHz/500mW e 9600bps, Modbus Mestre/Escravo. 8 entradas digitais, 4 saídas digitais, 2 entradas analógicas, 2 saídas analógicas.", MsgBoxStyle.Information, "Modelo da CPU")
            End If
        End If
    End Sub

    Private Sub ToolStripButton4_Click_1(sender As Object, e As EventArgs) Handles tsbMonitorarVariaveis.Click
        ' TopMost keeps the monitor window above other windows while variables are being watched
        ' with the current Config.
        frmMonitor.TopMost = True
        frmMonitor.MonitorarVariaveis(Config)

    End Sub

    Private Sub ManualToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ManualToolStripMenuItem.Click
        ' The manuals are opened by file association from the application's startup folder. If a
        ' file is missing, Process.Start raises an exception that this handler does not catch.
        Process.Start(Application.StartupPath & "\Manual programação Sion.pdf")
    End Sub

    Private Sub ManualControladorToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ManualControladorToolStripMenuItem.Click
        Process.Start(Application.StartupPath & "\Manual Controlador Programável Fentum.pdf")
    End Sub

    Private Sub ManualControladorTriniumToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ManualControladorTriniumToolStripMenuItem.Click
        Process.Start(Application.StartupPath & "\Manual Controlador Programável Trinium.pdf")
    End Sub

    Private Sub OtimizarVariáveisToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OtimizarVariáveisToolStripMenuItem.Click
        ' Rebuilds the variables for the currently selected CPU. The success message is shown
        ' whenever AtualizarVariaveis returns.
        AtualizarVariaveis(Config.CPU_Selecionada)
        MsgBox("Variáveis atualizadas com sucesso.", MsgBoxStyle.Information, "Atualização")
    End Sub

    Private Sub btnAdicionarVar_Click(sender As Object, e As EventArgs) Handles btnAdicionarVar.Click

        ' A tag type must be selected. Its Tag value passes the type to ExibirNovaLinha together
        ' with the selected CPU, and deletion stays off until a last row is entered again.
        If lstTiposDeTag.SelectedItems.Count > 0 Then
            ExibirNovaLinha(dtgTAgs, lstTiposDeTag.SelectedItems(0).Tag, Config.CPU_Selecionada)
            btnExcluirVar.Enabled = False
        End If

    End Sub

    Private Sub btnExcluirVar_Click(sender As Object, e As EventArgs) Handles btnExcluirVar.Click
        ' Acts on the row of the first selected cell, and only when the grid has more than one
        ' row. The row is removed from the grid only if ExcluirVar, given the value in column 0,
        ' returns True. With 3 rows and a selected cell in row 1, ExcluirVar receives row 1's
        ' first-column value.
        If dtgTAgs.SelectedCells.Count > 0 Then
            If dtgTAgs.Rows.Count > 1 Then
                If ExcluirVar(dtgTAgs.Rows(dtgTAgs.SelectedCells(0).RowIndex).Cells(0).Value) Then dtgTAgs.Rows.Remove(dtgTAgs.Rows(dtgTAgs.SelectedCells(0).RowIndex))
            End If
        End If
    End Sub

    Private Sub EthernetConfigToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EthernetConfigToolStripMenuItem.Click
        ' Starts an external Ethernet configuration executable from the application's startup
        ' folder.
        Process.Start(Application.StartupPath & "\Ethernet Config.EXE")
    End Sub


End Class
