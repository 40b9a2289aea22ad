' Runs the main form's project and runtime actions: opening, creating, saving and printing ladder
' projects, loading a configuration file or single routines, inserting blocks into the current
' ladder, and switching online monitoring and history over serial or Ethernet. The form-level
' state Grid (the active Ladder control), Config, Projeto, Variaveis, Subrotinas and the tabs of
' tabPrograma are shared by all of these handlers. Before a project is replaced, every ladder is
' finalized and Grid is cleared. After a load, ListaSubrotinas and CriaVarRotinas(Subrotinas) run
' before the trees, I/O count and memory-type list are refreshed. Monitoring is split between a
' CheckedChanged handler, which opens the port and starts polling, and a Click handler, which
' locks or unlocks the editing UI.
Imports CLP

Partial Public Class frmPrincipal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads a .prj file chosen by the user into Config, tabPrograma, Variaveis and Projeto, then
    ''' rebuilds every view that depends on them; if the dialog is cancelled or loading fails, it
    ''' only puts Grid back on the selected tab.
    ''' </summary>
    Private Sub AbrirProjeto()
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.Filter = "Projeto|*.prj"
        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then

            ' Needs at least 16 items in lstTiposDeTag and at least two rows and columns in
            ' dtgTAgs; with fewer, these indexers throw before anything is loaded.
            lstTiposDeTag.Items(15).Selected = True
            dtgTAgs.CurrentCell = dtgTAgs.Rows(1).Cells(1)

            ' The Projeto tab is shown and given the focus first: Mono throws when the program tabs
            ' are removed while one of their ladders has the focus.
            tabPrincipal.SelectedTab = tabProjeto
            trvConfig.Focus()

            ' The status form is shown and DoEvents lets it paint before the load, which runs on
            ' the UI thread and would otherwise leave it blank.
            Dim formStatus As New frmStatusSalvarProj
            formStatus.Show()
            Application.DoEvents()

            ' When this returns False, nothing below runs except closing the status form, so the
            ' views keep whatever state the callers left.
            If AbirProjeto(Config, tabPrograma, Variaveis, Projeto, OpenFileDialog1.FileName) Then

                Application.DoEvents()
                If tabPrograma.TabPages.Count > 0 Then
                    ' Each control on a program tab is cast to Ladder.Ladder by the For Each, so a
                    ' tab holding any other control type throws InvalidCastException here.
                    For Each ltb As TabPage In tabPrograma.TabPages
                        For Each lad As Ladder.Ladder In ltb.Controls
                            AddHandler lad.ForcarVariavel, AddressOf ForcarVar
                        Next
                    Next
                End If

                ' The routine list under the first child of the root is rebuilt from
                ' Projeto.Rotinas, without the main routine, and the first three characters are
                ' dropped from each name; for example "ladMotor" is shown as "Motor".
                TreeView1.Nodes(0).Nodes(0).Nodes.Clear()
                For Each sub_ As String In Projeto.Rotinas
                    If sub_ <> "ladMain" Then
                        TreeView1.Nodes(0).Nodes(0).Nodes.Add(sub_.Substring(3))
                        Application.DoEvents()
                    End If
                Next

                TreeView1.ExpandAll()


                If tabPrograma.TabPages.Count > 0 Then
                    ' Grid becomes the first control of the first tab, which is the ladder that
                    ' later toolbar and menu actions operate on.
                    Grid = tabPrograma.TabPages(0).Controls(0)
                End If

                Application.DoEvents()
                ' ListaSubrotinas is called before the Subrotinas array is handed to
                ' CriaVarRotinas, and this order is kept in every path in this file that changes
                ' the routines.
                ListaSubrotinas()
                Application.DoEvents()
                modVariaveis.CriaVarRotinas(Subrotinas)
                Application.DoEvents()
                AtualizaModulosTreeView()
                Application.DoEvents()
                ContabilizaIO()
                Application.DoEvents()
                Carrega_List_Tipos_de_Memoria(lstTiposDeTag, Config)
                Application.DoEvents()
                txtNome.Text = Projeto.Nome
                txtLocal.Text = Projeto.Local
                cmbCopiar.SelectedIndex = 0
                trvConfig.ExpandAll()
                ' The selection is moved to the last root node and then back to node 0, so a
                ' selection change is raised for node 0 even when it was already selected.
                trvConfig.SelectedNode = trvConfig.Nodes(trvConfig.Nodes.Count - 1)
                trvConfig.SelectedNode = trvConfig.Nodes(0)

                lstTiposDeTag.Items(0).Selected = True
            End If
            ' Runs whether or not the load succeeded, so the status form never stays open.
            formStatus.Fechar()
        End If
        ' The callers cleared Grid and finalized the ladders; when nothing was loaded the open
        ' project stays in use.
        If IsNothing(Grid) AndAlso tabPrograma.TabPages.Count > 0 Then
            Grid = tabPrograma.SelectedTab.Controls(0)
            Grid.Selecionar()
        End If
    End Sub

    ''' <summary>
    ''' After confirmation, a .cfg file replaces the contents of Config; the module tree, the I/O
    ''' count and the memory-type list are rebuilt from it, and the property grid shows the Tag of
    ''' the first configuration node.
    ''' </summary>
    Private Sub ArquivoDeConfiguraçãoToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles ArquivoDeConfiguraçãoToolStripMenuItem2.Click
        If MsgBox("Suas configurações atuais serão sobrescritas. Deseja continuar?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Atenção") = vbYes Then
            OpenFileDialog1.FileName = ""
            OpenFileDialog1.Filter = "Arquivo de configuração|*.cfg"
            If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                AbreConfiguracao(Config, OpenFileDialog1.FileName)
                AtualizaModulosTreeView()
                ContabilizaIO()
                Carrega_List_Tipos_de_Memoria(lstTiposDeTag, Config)
                trvConfig.ExpandAll()
                trvConfig.SelectedNode = trvConfig.Nodes(0)
                SelecionaObjetoPropertyGrid(trvConfig.SelectedNode.Text, trvConfig.SelectedNode.Tag)

            End If
        End If

    End Sub

    Private Sub NovaRotinaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NovaRotinaToolStripMenuItem.Click
        AdicionarSub()
    End Sub

    ''' <summary>
    ''' Adds a .lad routine to the current project; AbreUmaRotina opens it into a new tab, and only
    ''' a file other than LADMAIN.LAD is registered in Projeto.Rotinas and in the tree.
    ''' </summary>
    Private Sub RotinaExistenteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RotinaExistenteToolStripMenuItem.Click
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.Filter = "Rotinas Ladder|*.lad"

        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            If AbreUmaRotina(tabPrograma, OpenFileDialog1.FileName, False) Then
                If Not OpenFileDialog1.SafeFileName.ToUpper = "LADMAIN.LAD" Then
                    ' For "ladMotor.lad", the item is "ladMotor" and the key is "keyladMotor"; the
                    ' tree entry below is Substring(3, 12 - 7), which gives "Motor".
                    Projeto.Rotinas.Add(OpenFileDialog1.SafeFileName.Substring(0, OpenFileDialog1.SafeFileName.Length - 4), "key" & OpenFileDialog1.SafeFileName.Substring(0, OpenFileDialog1.SafeFileName.Length - 4))
                    TreeView1.Nodes(0).Nodes(0).Nodes.Add(OpenFileDialog1.SafeFileName.Substring(3, OpenFileDialog1.SafeFileName.Length - 7))
                    TreeView1.ExpandAll()
                    ' Assumes AbreUmaRotina appended its tab last, so the new ladder is the first
                    ' control of the last tab and receives the ForcarVar handler.
                    Dim Nova As Ladder.Ladder = tabPrograma.TabPages(tabPrograma.TabPages.Count - 1).Controls(0)
                    AddHandler Nova.ForcarVariavel, AddressOf ForcarVar
                End If
                ' Grid always goes back to the first tab's ladder after an import, not to the
                ' imported routine.
                If tabPrograma.TabPages.Count > 0 Then
                    Grid = tabPrograma.TabPages(0).Controls(0)
                Else
                    Grid = Nothing
                End If

                ListaSubrotinas()
                modVariaveis.CriaVarRotinas(Subrotinas)
                cmbCopiar.SelectedIndex = 0
            End If
        End If

    End Sub

    ''' <summary>
    ''' Yes saves first and stops if the save fails, Cancel stops, and No goes on without saving.
    ''' </summary>
    Private Sub ToolStripButton1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbAbrir.Click
        Dim ret As MsgBoxResult = MsgBox("Salvar o projeto?", CType(MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question, MsgBoxStyle), "Sion")
        If ret = MsgBoxResult.Yes Then
            If SalvarProjeto(False) = False Then
                Exit Sub
            End If
        ElseIf ret = MsgBoxResult.Cancel Then
            Exit Sub
        End If

        ' Grid is cleared and every ladder is finalized before another project is opened;
        ' AbrirProjeto takes them back if the user cancels the file dialog.
        Grid = Nothing

        For Each ltb As TabPage In tabPrograma.TabPages
            For Each lad As Ladder.Ladder In ltb.Controls
                lad.Finalizar()
            Next
        Next

        AbrirProjeto()
    End Sub

    ''' <summary>
    ''' Grid must be set here, because it is deselected around the save and selected again
    ''' afterwards.
    ''' </summary>
    Private Sub ToolStripButton6_Click(sender As Object, e As EventArgs) Handles tsbSalvar.Click
        Grid.DeSelecionar()
        SalvarProjeto(False)
        Grid.Selecionar()
    End Sub

    ''' <summary>
    ''' Does the same as the Rotina existente menu item: it opens the routine, registers it, wires
    ''' ForcarVar and resets Grid.
    ''' </summary>
    Private Sub AdicionarRotinaExistenteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AdicionarRotinaExistenteToolStripMenuItem.Click
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.Filter = "Rotinas Ladder|*.lad"

        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then

            If AbreUmaRotina(tabPrograma, OpenFileDialog1.FileName, False) Then
                If Not OpenFileDialog1.SafeFileName.ToUpper = "LADMAIN.LAD" Then
                    Projeto.Rotinas.Add(OpenFileDialog1.SafeFileName.Substring(0, OpenFileDialog1.SafeFileName.Length - 4), "key" & OpenFileDialog1.SafeFileName.Substring(0, OpenFileDialog1.SafeFileName.Length - 4))
                    TreeView1.Nodes(0).Nodes(0).Nodes.Add(OpenFileDialog1.SafeFileName.Substring(3, OpenFileDialog1.SafeFileName.Length - 7))
                    TreeView1.ExpandAll()
                    Dim Nova As Ladder.Ladder = tabPrograma.TabPages(tabPrograma.TabPages.Count - 1).Controls(0)
                    AddHandler Nova.ForcarVariavel, AddressOf ForcarVar
                End If
                If tabPrograma.TabPages.Count > 0 Then
                    Grid = tabPrograma.TabPages(0).Controls(0)
                Else
                    Grid = Nothing
                End If

                ListaSubrotinas()
                modVariaveis.CriaVarRotinas(Subrotinas)
                cmbCopiar.SelectedIndex = 0
            End If

        End If

    End Sub

    Private Sub NovoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NovoToolStripMenuItem.Click
        NovoProjeto(True)
    End Sub

    ''' <summary>
    ''' Salvar decides whether the user is first asked to save; Cancel, or a failed save, leaves the
    ''' current project untouched.
    ''' </summary>
    Private Sub NovoProjeto(Optional ByVal Salvar As Boolean = True)
        If Salvar Then
            Dim ret As MsgBoxResult = MsgBox("Salvar o projeto?", CType(MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question, MsgBoxStyle), "Sion")
            If ret = MsgBoxResult.Yes Then
                If SalvarProjeto(False) = False Then
                    Exit Sub
                End If
            ElseIf ret = MsgBoxResult.Cancel Then
                Exit Sub
            End If
        End If

        ' The property grid is detached first so that it does not keep showing the Config object
        ' that is about to be discarded.
        PropertyGrid.SelectedObject = Nothing

        For Each ltb As TabPage In tabPrograma.TabPages
            For Each lad As Ladder.Ladder In ltb.Controls
                lad.Finalizar()
            Next
        Next
        ' Grid is cleared only after every ladder is finalized, so no handler reaches a finalized
        ' ladder through it.
        Grid = Nothing

        Config = Nothing
        Projeto = Nothing

        Config = New clsConfiguracoes
        Projeto = New clsProjeto
        trvConfig.SelectedNode = trvConfig.Nodes(0)

        NomeAntigoSub = ""
        ' Subrotinas starts as a 2-by-1 array: indices 0 and 1 in the first dimension and a single
        ' index 0 in the second.
        Subrotinas = New String(1, 0) {}

        ' The tabs are cleared before CriaMain so that the main routine's tab is the only one when
        ' ListaSubrotinas and CriaVarRotinas run; the Projeto tab is shown and focused first (see AbrirProjeto).
        tabPrincipal.SelectedTab = tabProjeto
        trvConfig.Focus()
        tabPrograma.TabPages.Clear()

        CriaMain()
        ListaSubrotinas()

        modVariaveis.CriaVarRotinas(Subrotinas)
        AtualizaModulosBarramento()
        AtualizaModulosTreeView()
        ContabilizaIO()

        ' A new project has no subroutines, so the routine list in the tree is emptied.
        TreeView1.Nodes(0).Nodes(0).Nodes.Clear()
        TreeView1.ExpandAll()
        trvConfig.ExpandAll()
        trvConfig.SelectedNode = trvConfig.Nodes(0)
        dtgDebug.Rows.Clear()

        Carrega_List_Tipos_de_Memoria(lstTiposDeTag, Config)
        CriaVariaveis(True)

        txtNome.Text = "Sem Nome"
        txtLocal.Text = "Sem Local"

        ' The routine buttons stay disabled until a routine is selected elsewhere.
        btnAddSub.Enabled = False
        btnRemoveSub.Enabled = False
        btnRenomear.Enabled = False

        trvConfig.ExpandAll()
        trvConfig.SelectedNode = trvConfig.Nodes(0)
        lstTiposDeTag.Items(0).Selected = True

        CarregaPortas()


        ' Config is shown last, after CarregaPortas and the other setup steps have run.
        PropertyGrid.SelectedObject = Config
    End Sub

    ''' <summary>
    ''' If NovoProjeto returns early on Cancel or on a failed save, Selecionar re-activates the same
    ''' ladder that was deselected.
    ''' </summary>
    Private Sub ToolStripButton5_Click_1(sender As Object, e As EventArgs) Handles tsbNovo.Click
        Grid.DeSelecionar()
        NovoProjeto(True)
        Grid.Selecionar()

    End Sub

    Private Sub SalvarComoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SalvarComoToolStripMenuItem.Click
        Grid.DeSelecionar()
        SalvarProjeto(True)
        Grid.Selecionar()

    End Sub

    Private Sub ImprimirToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImprimirToolStripMenuItem.Click
        Grid.DeSelecionar()
        Impressao()
        Grid.Selecionar()

    End Sub

    Private Sub ToolStripButton9_Click(sender As Object, e As EventArgs) Handles ToolStripButton9.Click
        Grid.DeSelecionar()
        Impressao()
        Grid.Selecionar()

    End Sub

    ''' <summary>
    ''' Builds one Collection per program tab from the serialized first Ladder on that tab, with the
    ''' project name appended as its last item, and passes the collection of these to frmImpressao
    ''' with Variaveis.
    ''' </summary>
    Private Sub Impressao()
        Dim frmImp As New frmImpressao
        Dim col As New Collection
        Dim lad As Ladder.Ladder
        ' Enumerating the Controls of the TabControl yields its TabPages.
        For Each cont As TabPage In tabPrograma.Controls
            For Each lad In cont.Controls
                Dim col2 As Collection = lad.Serializar
                col2.Add(Projeto.Nome)
                col.Add(col2)
                ' Exit For keeps only the first ladder of each tab.
                Exit For
            Next
        Next
        frmImp.Imprimir(col, Variaveis)

    End Sub

    Private Sub PropertyGrid_Click(sender As Object, e As EventArgs) Handles PropertyGrid.Click

    End Sub

    Private Sub ConfigurToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConfigurToolStripMenuItem.Click
        ConfiguraRF()
    End Sub

    Private Sub EviarDataHoraToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EviarDataHoraToolStripMenuItem.Click
        ConfiguraDataHora()
    End Sub

    Private Sub tsbConfiguraRF_Click(sender As Object, e As EventArgs) Handles tsbConfiguraRF.Click
        ConfiguraRF()
    End Sub

    Private Sub tsbEnviarDataHora_Click(sender As Object, e As EventArgs) Handles tsbEnviarDataHora.Click
        ConfiguraDataHora()
    End Sub

    Private Sub ManualControladorCOnToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ManualControladorCOnToolStripMenuItem.Click
        Process.Start(Application.StartupPath & "\Manual Controlador Programável Conn-FLEX.pdf")
    End Sub

    Private Sub ManualIHMToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ManualIHMToolStripMenuItem.Click
        Process.Start(Application.StartupPath & "\Manual Interface Homem Máquina IHM Easy View.pdf")
    End Sub

    ''' <summary>
    ''' An empty result from Compilar means the program has errors. Otherwise, item 1 is a message
    ''' and item 2 is a collection of byte collections; each byte is written in decimal on its own
    ''' line, so the bytes {16, 255} become "16", newline, "255", newline, in txtDebug2.
    ''' </summary>
    Private Sub CompilarDebugToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CompilarDebugToolStripMenuItem.Click
        Dim retorn As Collection = Compilar()
        If retorn.Count > 0 Then
            Dim mensagem As String = retorn(1)
            Dim IL As Collection = retorn(2)
            Dim b As New Byte
            Dim cod As String
            Dim contIl As Integer
            For Each col As Collection In IL
                For Each b In col
                    cod &= b.ToString & vbCrLf
                Next
                contIl += col.Count
            Next
            Dim frm As New frmDebubIL
            frm.txtDubug1.Text = mensagem
            frm.txtDebug2.Text = cod
            frm.Show()
        Else
            MsgBox("O programa contém erros que estão listados abaixo.", MsgBoxStyle.Information, "Erro")
        End If

    End Sub

    Private Sub dtgTAgs_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dtgTAgs.CellContentClick

    End Sub


    ''' <summary>
    ''' These four handlers are a menu item and a toolbar button each for MOVX and BIT; each inserts
    ''' a block-class symbol into the active ladder through Grid.
    ''' </summary>
    Private Sub MOVEXToolStripMenuItem5_Click(sender As Object, e As EventArgs) Handles MOVEXToolStripMenuItem5.Click
        Grid.Novo_Simbolo(CLP.modEnum.enuTipo_de_simbolo.MOVX, CLP.modEnum.enuClasse_do_simbolo.Bloco)
    End Sub

    Private Sub BlocoBITToolStripMenuItem5_Click(sender As Object, e As EventArgs) Handles BlocoBITToolStripMenuItem5.Click
        Grid.Novo_Simbolo(CLP.modEnum.enuTipo_de_simbolo.BIT, CLP.modEnum.enuClasse_do_simbolo.Bloco)

    End Sub

    Private Sub tsbMoveX_Click(sender As Object, e As EventArgs) Handles tsbMoveX.Click
        Grid.Novo_Simbolo(CLP.modEnum.enuTipo_de_simbolo.MOVX, CLP.modEnum.enuClasse_do_simbolo.Bloco)

    End Sub

    Private Sub tsbBit_Click(sender As Object, e As EventArgs) Handles tsbBit.Click
        Grid.Novo_Simbolo(CLP.modEnum.enuTipo_de_simbolo.BIT, CLP.modEnum.enuClasse_do_simbolo.Bloco)
    End Sub


    ''' <summary>
    ''' When checked, this opens the port of the configured interface, puts every ladder into
    ''' monitoring mode and starts modMonitor on Grid. When the port is already open, neither branch
    ''' starts monitoring. When the port fails to open, setting Checked back to False raises this
    ''' handler again and runs the stop branch.
    ''' </summary>
    Private Sub ToolStripButton2_CheckStateChanged(ByVal sender As Object, ByVal e As EventArgs) Handles tsbMonitorarPrograma.CheckedChanged
        If tsbMonitorarPrograma.Checked Then
            Dim colBitsForçados As New Collection

            If Config.PC.Interface_de_Monitoramento = enuInterface.Serial Then
                If Not ModMaster.PortaSerialAberta() Then
                    If ModMaster.AbrirPotaSerial(Config.PC.Endereco_CLP, Config.PC.PortaSerial.Porta_COM, Config.PC.PortaSerial.Velocidade, 400) Then

                        ' Monitoramento_ is set on every ladder before polling starts, so no
                        ' ladder is still in editing mode when values arrive.
                        For Each ltb As TabPage In tabPrograma.Controls
                            For Each lad As Ladder.Ladder In ltb.Controls
                                lad.Monitoramento_ = True
                            Next
                        Next

                        modMonitor.Monitorar(ModMaster, Grid, Variaveis)
                    Else
                        tsbMonitorarPrograma.Checked = False
                    End If

                End If

            ElseIf Config.PC.Interface_de_Monitoramento = enuInterface.Ethernet Then
                If Not ModMaster.PortaEthernetAberta() Then
                    If ModMaster.AbrirPotaEthernet(Config.PC.Endereco_CLP, Config.PC.PortaEthernet.Porta, Config.PC.PortaEthernet.strIP(), 400) Then

                        For Each ltb As TabPage In tabPrograma.Controls
                            For Each lad As Ladder.Ladder In ltb.Controls
                                lad.Monitoramento_ = True
                            Next
                        Next

                        modMonitor.Monitorar(ModMaster, Grid, Variaveis)
                    Else
                        tsbMonitorarPrograma.Checked = False
                    End If
                End If
            End If

        ElseIf tsbMonitorarPrograma.Checked = False Then
            Dim colBitsDefocar As New Collection

            ' Polling is stopped before the port is closed, and only then are the ladders taken
            ' out of monitoring mode and Grid re-selected.
            modMonitor.PararDeMonitorar()
            Grid.RedesenhaTela()
            ModMaster.FecharPorta()
            For Each ltb As TabPage In tabPrograma.Controls
                For Each lad As Ladder.Ladder In ltb.Controls
                    lad.Monitoramento_ = False
                Next
            Next
            Grid.Selecionar()
            tsbMonitorarPrograma.Image = ImageList1.Images(0)
        End If
    End Sub

    ''' <summary>
    ''' Does the same for history logging: modHistorico polls over the open port, and a failed open
    ''' sets Checked back to False, which re-enters this handler and runs the stop branch.
    ''' </summary>
    Private Sub ToolStripButton3_CheckStateChanged(ByVal sender As Object, ByVal e As EventArgs) Handles tsbHistorico.CheckedChanged
        If tsbHistorico.Checked Then

            If Config.PC.Interface_de_Monitoramento = enuInterface.Serial Then
                If Not ModMaster.PortaSerialAberta() Then
                    If ModMaster.AbrirPotaSerial(Config.PC.Endereco_CLP, Config.PC.PortaSerial.Porta_COM, Config.PC.PortaSerial.Velocidade, 400) Then
                        modHistorico.Monitorar(ModMaster, Variaveis)
                    Else
                        tsbHistorico.Checked = False
                    End If

                End If

            ElseIf Config.PC.Interface_de_Monitoramento = enuInterface.Ethernet Then
                If Not ModMaster.PortaEthernetAberta() Then
                    If ModMaster.AbrirPotaEthernet(Config.PC.Endereco_CLP, Config.PC.PortaEthernet.Porta, Config.PC.PortaEthernet.strIP(), 400) Then
                        modHistorico.Monitorar(ModMaster, Variaveis)
                    Else
                        tsbHistorico.Checked = False
                    End If
                End If
            End If

        ElseIf tsbHistorico.Checked = False Then
            modHistorico.PararDeMonitorar()
            ModMaster.FecharPorta()
            tsbHistorico.Image = ImageList1.Images(2)
        End If

    End Sub

    Private Sub MonitorDeVariáveisToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MonitorDeVariaveisToolStripMenuItem.Click
        frmMonitor.TopMost = True
        frmMonitor.MonitorarVariaveis(Config)
    End Sub

    Private Sub DataLoggerToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles mnuConf.Click
        Grid.DeSelecionar()
        frmConfigHistorico.Configurar(Config, Me)
        Grid.Selecionar()
    End Sub


    Private Sub VisualizarHistóricoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VisualizarHistoricoToolStripMenuItem.Click
        Dim frm As New frmHistorico
        frm.Show(Me)

    End Sub

    Private Sub VisualizarGráficoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VisualizarGraficoToolStripMenuItem.Click
        Dim frm As New frmGrafico
        frm.Show(Me)
    End Sub

    ''' <summary>
    ''' Both monitoring handlers react to the same Checked value. While it is checked, every action
    ''' that edits, saves, opens, creates or sends a program is disabled, and only the variable
    ''' monitor is enabled; unchecking restores them.
    ''' </summary>
    Private Sub tsbMonitor_Click(sender As Object, e As EventArgs) Handles tsbMonitorarPrograma.Click
        Me.Cursor = Cursors.Default

        If tsbMonitorarPrograma.Checked Then
            tsbHistorico.Enabled = False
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
            tsbConfigurarMonitoramento.Enabled = False
            tsbMonitorarVariaveis.Enabled = True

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
            tsbLerModelo.Enabled = False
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
            MonitorDeVariaveisToolStripMenuItem.Enabled = True
            ' The timer interval is taken from modMonitor.TempoAmostragemMonitor each time
            ' monitoring starts.
            tmrMonitor.Interval = modMonitor.TempoAmostragemMonitor
            tmrMonitor.Enabled = True
            ' ErroMonitoramento is subscribed on start and removed on stop, so alternate toggles
            ' keep a single subscription per session.
            AddHandler modMonitor.ErroMonitoramento, AddressOf Me.ErroMonitor
            txtLogMonitor.Text = Date.Now.ToLongTimeString & " - em monitoramento. "
        ElseIf tsbMonitorarPrograma.Checked = False Then
            RemoveHandler modMonitor.ErroMonitoramento, AddressOf Me.ErroMonitor
            tsbMonitorarPrograma.Image = ImageList1.Images(0)
            tsbHistorico.Enabled = True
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
            tsbLerModelo.Enabled = True
            tsbConfigurarMonitoramento.Enabled = True
            tsbMonitorarVariaveis.Enabled = False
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
            MonitorDeVariaveisToolStripMenuItem.Enabled = False
            tmrMonitor.Enabled = False
            txtLogMonitor.AppendText(vbCrLf & Date.Now.ToLongTimeString & " - monitoramento encerrado.")
            ' Redraws the ladder after the monitoring values have stopped and the editing controls
            ' are enabled again.
            Grid.RedesenhaTela_Monitoramento()
        End If
    End Sub

    ''' <summary>
    ''' Runs when modMonitor reports an error; ChangeButton handles the case where this is not on
    ''' the UI thread.
    ''' </summary>
    Private Sub ErroMonitor(ByVal Erro As String)
        ChangeButton(tsbMonitorarPrograma)
        ChangeStatus(Erro)
    End Sub

    Private Sub ErroHistorico(ByVal Erro As String)
        ChangeButton(tsbHistorico)
        ChangeStatus(Erro)
    End Sub

    ''' <summary>
    ''' When called from another thread, it re-invokes itself on the form's thread through
    ''' ChangeButtonDelegate. On the UI thread, it picks the icon from the button Text and its
    ''' CheckState: "Histórico" gets image 3 when checked and 2 otherwise, "Monitor" gets 1 or 0,
    ''' and any other text leaves the image unchanged.
    ''' </summary>
    Private Sub ChangeButton(ByVal Item As ToolStripButton)
        If ToolStrip2.InvokeRequired Then
            Dim botaoD As New ChangeButtonDelegate(AddressOf ChangeButton)
            Me.Invoke(botaoD, New Object() {Item})
        Else

            If Item.Text = "Histórico" Then
                If Item.CheckState = CheckState.Checked Then
                    Item.Image = ImageList1.Images(3)
                Else
                    Item.Image = ImageList1.Images(2)
                End If

            ElseIf Item.Text = "Monitor" AndAlso Not ToolStrip2.InvokeRequired Then

                If Item.CheckState = CheckState.Checked Then
                    Item.Image = ImageList1.Images(1)
                Else
                    Item.Image = ImageList1.Images(0)
                End If
            End If
        End If
    End Sub


End Class
