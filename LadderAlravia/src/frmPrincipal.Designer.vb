Partial Class frmPrincipal
    Inherits System.Windows.Forms.Form

    'Observação: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPrincipal))
        Dim TreeNode1 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Main")
        Dim TreeNode2 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Ladder", New System.Windows.Forms.TreeNode() {TreeNode1})
        Dim TreeNode3 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Adicionar módulos de expansão")
        Dim TreeNode4 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Configurar comunicação")
        Dim TreeNode5 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Configurar RF")
        Dim TreeNode6 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Configurar Ethernet")
        Dim TreeNode7 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Configurações do CLP", New System.Windows.Forms.TreeNode() {TreeNode3, TreeNode4, TreeNode5, TreeNode6})
        Dim TreeNode8 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Serial")
        Dim TreeNode9 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Ethernet")
        Dim TreeNode10 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Configurações do PC", New System.Windows.Forms.TreeNode() {TreeNode8, TreeNode9})
        Dim TreeNode11 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Configurar módulos de expansão")
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.NovoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator25 = New System.Windows.Forms.ToolStripSeparator
        Me.AbrirToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator26 = New System.Windows.Forms.ToolStripSeparator
        Me.AdicionarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.NovaRotinaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RotinaExistenteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ImportarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ArquivoDeConfiguraçãoToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator27 = New System.Windows.Forms.ToolStripSeparator
        Me.SalvarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SalvarComoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.ImprimirToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.SairToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEditar = New System.Windows.Forms.ToolStripMenuItem
        Me.DesafToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RefazerShiftCtrlzToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator
        Me.CopiarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ColarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripSeparator
        Me.ApagarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ApagarComentárioToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ApagarLinhaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ApagarLigaçãoAcimaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ApagarLigaçãoAbaixoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem13 = New System.Windows.Forms.ToolStripSeparator
        Me.LocalizarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExibirToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.LadderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TagsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator
        Me.MToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ProjetoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuInserir = New System.Windows.Forms.ToolStripMenuItem
        Me.NAToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.NFToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SaídaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ConexãoHorizontalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator
        Me.LinhaToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.NovaLinhaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripSeparator
        Me.ConexãoVerticalParaCimaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ConexãoVerticalParaBaixoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripSeparator
        Me.ComentárioToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem9 = New System.Windows.Forms.ToolStripSeparator
        Me.BlocoADDToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.BlocoSUBToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.BlocoMULToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.BlocoDIVToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator
        Me.BlocoCTUToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.BlocoCTDToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator
        Me.BlocoTONToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.BlocoTOFToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator21 = New System.Windows.Forms.ToolStripSeparator
        Me.MOVEXToolStripMenuItem5 = New System.Windows.Forms.ToolStripMenuItem
        Me.BlocoMOVEToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.BlocoRSDToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.BlocoWSDToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator22 = New System.Windows.Forms.ToolStripSeparator
        Me.BlocoRSToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.BlocoEQToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.BlocoGTToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.BlocoLTToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.BlocoBITToolStripMenuItem5 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator23 = New System.Windows.Forms.ToolStripSeparator
        Me.BlocoPIDToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.BlocoIHMToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.BlocoREDEToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.BlocoPULSOToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator24 = New System.Windows.Forms.ToolStripSeparator
        Me.BlocoCALLToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.menuCLP = New System.Windows.Forms.ToolStripMenuItem
        Me.LerModeloToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem10 = New System.Windows.Forms.ToolStripSeparator
        Me.GavarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ApagarProgramaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem11 = New System.Windows.Forms.ToolStripSeparator
        Me.RunToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.StopToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator
        Me.ConfigurToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EviarDataHoraToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuDebug = New System.Windows.Forms.ToolStripMenuItem
        Me.CompilarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CompilarDebugToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FerramentasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuConf = New System.Windows.Forms.ToolStripMenuItem
        Me.MonitorDeVariaveisToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.VisualizarHistoricoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.VisualizarGraficoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AlterarVariávelToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem14 = New System.Windows.Forms.ToolStripSeparator
        Me.OtimizarVariáveisToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem15 = New System.Windows.Forms.ToolStripSeparator
        Me.EthernetConfigToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AjudaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ManualToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ManualControladorCOnToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ManualControladorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ManualControladorTriniumToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ManualIHMToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip
        Me.tsbNovo = New System.Windows.Forms.ToolStripButton
        Me.tsbAbrir = New System.Windows.Forms.ToolStripButton
        Me.tsbSalvar = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton9 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbCopiar = New System.Windows.Forms.ToolStripButton
        Me.cmbCopiar = New System.Windows.Forms.ToolStripComboBox
        Me.tsbColar = New System.Windows.Forms.ToolStripButton
        Me.tsbLocalizar = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripButton7 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton8 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbLerModelo = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator31 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbConverter = New System.Windows.Forms.ToolStripButton
        Me.tsbEnviar = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbRun = New System.Windows.Forms.ToolStripButton
        Me.tsbStop = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbConfiguraRF = New System.Windows.Forms.ToolStripButton
        Me.tsbEnviarDataHora = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator28 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbMonitorarPrograma = New System.Windows.Forms.ToolStripButton
        Me.tsbMonitorarVariaveis = New System.Windows.Forms.ToolStripButton
        Me.tsbNovoGrafico = New System.Windows.Forms.ToolStripButton
        Me.tsbHistorico = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator29 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbConfigurarMonitoramento = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator30 = New System.Windows.Forms.ToolStripSeparator
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.tabPrincipal = New System.Windows.Forms.TabControl
        Me.tabProjeto = New System.Windows.Forms.TabPage
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer
        Me.txtLocal = New System.Windows.Forms.TextBox
        Me.txtNome = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.TreeView1 = New System.Windows.Forms.TreeView
        Me.btnRenomear = New System.Windows.Forms.Button
        Me.btnAddSub = New System.Windows.Forms.Button
        Me.btnRemoveSub = New System.Windows.Forms.Button
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer
        Me.trvConfig = New System.Windows.Forms.TreeView
        Me.txtComentario = New System.Windows.Forms.TextBox
        Me.btnEditarConfiguracao = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.PropertyGrid = New System.Windows.Forms.PropertyGrid
        Me.btnExcluirVar = New System.Windows.Forms.Button
        Me.btnAdicionarVar = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.lstTiposDeTag = New System.Windows.Forms.ListView
        Me.dtgTAgs = New System.Windows.Forms.DataGridView
        Me.colEndereco = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colTag = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colComentario = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.tabLadder = New System.Windows.Forms.TabPage
        Me.SplitContainer4 = New System.Windows.Forms.SplitContainer
        Me.tsmBlocos = New System.Windows.Forms.ToolStrip
        Me.tsbADD = New System.Windows.Forms.ToolStripButton
        Me.tsbSUB = New System.Windows.Forms.ToolStripButton
        Me.tsbMUL = New System.Windows.Forms.ToolStripButton
        Me.tsbDIV = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbCTU = New System.Windows.Forms.ToolStripButton
        Me.tsbCTD = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbTON = New System.Windows.Forms.ToolStripButton
        Me.tsbTOF = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbMoveX = New System.Windows.Forms.ToolStripButton
        Me.tsbMove = New System.Windows.Forms.ToolStripButton
        Me.tsbReadSD = New System.Windows.Forms.ToolStripButton
        Me.tsbWriteSD = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbRS = New System.Windows.Forms.ToolStripButton
        Me.tsbEQ = New System.Windows.Forms.ToolStripButton
        Me.tsbGT = New System.Windows.Forms.ToolStripButton
        Me.tsbLT = New System.Windows.Forms.ToolStripButton
        Me.tsbBit = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbPID = New System.Windows.Forms.ToolStripButton
        Me.tsbIHM = New System.Windows.Forms.ToolStripButton
        Me.tsbRede = New System.Windows.Forms.ToolStripButton
        Me.tsbPulso = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbCall = New System.Windows.Forms.ToolStripButton
        Me.tabPrograma = New System.Windows.Forms.TabControl
        Me.tabMain = New System.Windows.Forms.TabPage
        Me.tsbContatos = New System.Windows.Forms.ToolStrip
        Me.tsbNA = New System.Windows.Forms.ToolStripButton
        Me.tsbNF = New System.Windows.Forms.ToolStripButton
        Me.tsbBobina = New System.Windows.Forms.ToolStripButton
        Me.tsbLinha = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator
        Me.tbsInserirColuna = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbInserirLinha = New System.Windows.Forms.ToolStripButton
        Me.tsbNovaLinha = New System.Windows.Forms.ToolStripButton
        Me.tsbExcluirLinha = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbLigVDown = New System.Windows.Forms.ToolStripButton
        Me.tsbLigVUp = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbInsCometario = New System.Windows.Forms.ToolStripButton
        Me.tsbApagaLinhaAcima = New System.Windows.Forms.ToolStripButton
        Me.tbsApagaLigAbaixo = New System.Windows.Forms.ToolStripButton
        Me.Button1 = New System.Windows.Forms.Button
        Me.SplitContainer5 = New System.Windows.Forms.SplitContainer
        Me.dtgDebug = New System.Windows.Forms.DataGridView
        Me.colIr = New System.Windows.Forms.DataGridViewButtonColumn
        Me.colErro = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colSub = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colColuna = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colLinha = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colSimbolo = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colOperador = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtLogMonitor = New System.Windows.Forms.TextBox
        Me.RenomearToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem12 = New System.Windows.Forms.ToolStripSeparator
        Me.ExcliuirToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuRenExclirSub = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.NovaSubrotinaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuNovaSub = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.AdicionarRotinaExistenteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.tmrMonitor = New System.Windows.Forms.Timer(Me.components)
        Me.tbsNovaColuna = New System.Windows.Forms.ToolStripButton
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ProtocoloSerial1 = New CLP.ProtocoloSerial
        Me.MenuStrip1.SuspendLayout()
        Me.ToolStrip2.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.tabPrincipal.SuspendLayout()
        Me.tabProjeto.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer3.Panel1.SuspendLayout()
        Me.SplitContainer3.Panel2.SuspendLayout()
        Me.SplitContainer3.SuspendLayout()
        CType(Me.dtgTAgs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabLadder.SuspendLayout()
        CType(Me.SplitContainer4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer4.Panel1.SuspendLayout()
        Me.SplitContainer4.Panel2.SuspendLayout()
        Me.SplitContainer4.SuspendLayout()
        Me.tsmBlocos.SuspendLayout()
        Me.tabPrograma.SuspendLayout()
        Me.tsbContatos.SuspendLayout()
        CType(Me.SplitContainer5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer5.Panel1.SuspendLayout()
        Me.SplitContainer5.Panel2.SuspendLayout()
        Me.SplitContainer5.SuspendLayout()
        CType(Me.dtgDebug, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mnuRenExclirSub.SuspendLayout()
        Me.mnuNovaSub.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 6)
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1, Me.mnuEditar, Me.ExibirToolStripMenuItem, Me.mnuInserir, Me.menuCLP, Me.mnuDebug, Me.FerramentasToolStripMenuItem, Me.AjudaToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1008, 24)
        Me.MenuStrip1.TabIndex = 15
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NovoToolStripMenuItem, Me.ToolStripSeparator25, Me.AbrirToolStripMenuItem, Me.ToolStripSeparator26, Me.AdicionarToolStripMenuItem, Me.ImportarToolStripMenuItem, Me.ToolStripSeparator27, Me.SalvarToolStripMenuItem, Me.SalvarComoToolStripMenuItem, Me.ToolStripSeparator2, Me.ImprimirToolStripMenuItem, Me.ToolStripSeparator1, Me.SairToolStripMenuItem})
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(61, 20)
        Me.ToolStripMenuItem1.Text = "Arquivo"
        '
        'NovoToolStripMenuItem
        '
        Me.NovoToolStripMenuItem.Name = "NovoToolStripMenuItem"
        Me.NovoToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.NovoToolStripMenuItem.Text = "Novo Projeto"
        '
        'ToolStripSeparator25
        '
        Me.ToolStripSeparator25.Name = "ToolStripSeparator25"
        Me.ToolStripSeparator25.Size = New System.Drawing.Size(186, 6)
        '
        'AbrirToolStripMenuItem
        '
        Me.AbrirToolStripMenuItem.Name = "AbrirToolStripMenuItem"
        Me.AbrirToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.AbrirToolStripMenuItem.Text = "Abrir Projeto..."
        '
        'ToolStripSeparator26
        '
        Me.ToolStripSeparator26.Name = "ToolStripSeparator26"
        Me.ToolStripSeparator26.Size = New System.Drawing.Size(186, 6)
        '
        'AdicionarToolStripMenuItem
        '
        Me.AdicionarToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NovaRotinaToolStripMenuItem, Me.RotinaExistenteToolStripMenuItem})
        Me.AdicionarToolStripMenuItem.Name = "AdicionarToolStripMenuItem"
        Me.AdicionarToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.AdicionarToolStripMenuItem.Text = "Adicionar"
        '
        'NovaRotinaToolStripMenuItem
        '
        Me.NovaRotinaToolStripMenuItem.Name = "NovaRotinaToolStripMenuItem"
        Me.NovaRotinaToolStripMenuItem.Size = New System.Drawing.Size(183, 22)
        Me.NovaRotinaToolStripMenuItem.Text = "Nova subrotina"
        '
        'RotinaExistenteToolStripMenuItem
        '
        Me.RotinaExistenteToolStripMenuItem.Name = "RotinaExistenteToolStripMenuItem"
        Me.RotinaExistenteToolStripMenuItem.Size = New System.Drawing.Size(183, 22)
        Me.RotinaExistenteToolStripMenuItem.Text = "Subrotina existente..."
        '
        'ImportarToolStripMenuItem
        '
        Me.ImportarToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ArquivoDeConfiguraçãoToolStripMenuItem2})
        Me.ImportarToolStripMenuItem.Name = "ImportarToolStripMenuItem"
        Me.ImportarToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.ImportarToolStripMenuItem.Text = "Importar"
        '
        'ArquivoDeConfiguraçãoToolStripMenuItem2
        '
        Me.ArquivoDeConfiguraçãoToolStripMenuItem2.Name = "ArquivoDeConfiguraçãoToolStripMenuItem2"
        Me.ArquivoDeConfiguraçãoToolStripMenuItem2.Size = New System.Drawing.Size(155, 22)
        Me.ArquivoDeConfiguraçãoToolStripMenuItem2.Text = "Configuração..."
        '
        'ToolStripSeparator27
        '
        Me.ToolStripSeparator27.Name = "ToolStripSeparator27"
        Me.ToolStripSeparator27.Size = New System.Drawing.Size(186, 6)
        '
        'SalvarToolStripMenuItem
        '
        Me.SalvarToolStripMenuItem.Name = "SalvarToolStripMenuItem"
        Me.SalvarToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.SalvarToolStripMenuItem.Text = "Salvar projeto"
        '
        'SalvarComoToolStripMenuItem
        '
        Me.SalvarComoToolStripMenuItem.Name = "SalvarComoToolStripMenuItem"
        Me.SalvarComoToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.SalvarComoToolStripMenuItem.Text = "Salvar projeto como..."
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(186, 6)
        '
        'ImprimirToolStripMenuItem
        '
        Me.ImprimirToolStripMenuItem.Name = "ImprimirToolStripMenuItem"
        Me.ImprimirToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.ImprimirToolStripMenuItem.Text = "Imprimir"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(186, 6)
        '
        'SairToolStripMenuItem
        '
        Me.SairToolStripMenuItem.Name = "SairToolStripMenuItem"
        Me.SairToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.SairToolStripMenuItem.Text = "Sair"
        '
        'mnuEditar
        '
        Me.mnuEditar.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DesafToolStripMenuItem, Me.RefazerShiftCtrlzToolStripMenuItem, Me.ToolStripMenuItem5, Me.CopiarToolStripMenuItem, Me.ColarToolStripMenuItem, Me.ToolStripMenuItem7, Me.ApagarToolStripMenuItem, Me.ApagarComentárioToolStripMenuItem, Me.ApagarLinhaToolStripMenuItem, Me.ApagarLigaçãoAcimaToolStripMenuItem, Me.ApagarLigaçãoAbaixoToolStripMenuItem, Me.ToolStripMenuItem13, Me.LocalizarToolStripMenuItem})
        Me.mnuEditar.Name = "mnuEditar"
        Me.mnuEditar.Size = New System.Drawing.Size(49, 20)
        Me.mnuEditar.Text = "Editar"
        '
        'DesafToolStripMenuItem
        '
        Me.DesafToolStripMenuItem.Name = "DesafToolStripMenuItem"
        Me.DesafToolStripMenuItem.Size = New System.Drawing.Size(190, 22)
        Me.DesafToolStripMenuItem.Text = "Desfazer (Ctrl+z)"
        '
        'RefazerShiftCtrlzToolStripMenuItem
        '
        Me.RefazerShiftCtrlzToolStripMenuItem.Name = "RefazerShiftCtrlzToolStripMenuItem"
        Me.RefazerShiftCtrlzToolStripMenuItem.Size = New System.Drawing.Size(190, 22)
        Me.RefazerShiftCtrlzToolStripMenuItem.Text = "Refazer (Shift+Ctrl+z)"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(187, 6)
        '
        'CopiarToolStripMenuItem
        '
        Me.CopiarToolStripMenuItem.Name = "CopiarToolStripMenuItem"
        Me.CopiarToolStripMenuItem.Size = New System.Drawing.Size(190, 22)
        Me.CopiarToolStripMenuItem.Text = "Copiar"
        '
        'ColarToolStripMenuItem
        '
        Me.ColarToolStripMenuItem.Name = "ColarToolStripMenuItem"
        Me.ColarToolStripMenuItem.Size = New System.Drawing.Size(190, 22)
        Me.ColarToolStripMenuItem.Text = "Colar"
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(187, 6)
        '
        'ApagarToolStripMenuItem
        '
        Me.ApagarToolStripMenuItem.Name = "ApagarToolStripMenuItem"
        Me.ApagarToolStripMenuItem.Size = New System.Drawing.Size(190, 22)
        Me.ApagarToolStripMenuItem.Text = "Apagar símbolo"
        '
        'ApagarComentárioToolStripMenuItem
        '
        Me.ApagarComentárioToolStripMenuItem.Name = "ApagarComentárioToolStripMenuItem"
        Me.ApagarComentárioToolStripMenuItem.Size = New System.Drawing.Size(190, 22)
        Me.ApagarComentárioToolStripMenuItem.Text = "Apagar comentário"
        '
        'ApagarLinhaToolStripMenuItem
        '
        Me.ApagarLinhaToolStripMenuItem.Name = "ApagarLinhaToolStripMenuItem"
        Me.ApagarLinhaToolStripMenuItem.Size = New System.Drawing.Size(190, 22)
        Me.ApagarLinhaToolStripMenuItem.Text = "Apagar linha"
        '
        'ApagarLigaçãoAcimaToolStripMenuItem
        '
        Me.ApagarLigaçãoAcimaToolStripMenuItem.Name = "ApagarLigaçãoAcimaToolStripMenuItem"
        Me.ApagarLigaçãoAcimaToolStripMenuItem.Size = New System.Drawing.Size(190, 22)
        Me.ApagarLigaçãoAcimaToolStripMenuItem.Text = "Apagar ligação acima"
        '
        'ApagarLigaçãoAbaixoToolStripMenuItem
        '
        Me.ApagarLigaçãoAbaixoToolStripMenuItem.Name = "ApagarLigaçãoAbaixoToolStripMenuItem"
        Me.ApagarLigaçãoAbaixoToolStripMenuItem.Size = New System.Drawing.Size(190, 22)
        Me.ApagarLigaçãoAbaixoToolStripMenuItem.Text = "Apagar ligação abaixo"
        '
        'ToolStripMenuItem13
        '
        Me.ToolStripMenuItem13.Name = "ToolStripMenuItem13"
        Me.ToolStripMenuItem13.Size = New System.Drawing.Size(187, 6)
        '
        'LocalizarToolStripMenuItem
        '
        Me.LocalizarToolStripMenuItem.Name = "LocalizarToolStripMenuItem"
        Me.LocalizarToolStripMenuItem.Size = New System.Drawing.Size(190, 22)
        Me.LocalizarToolStripMenuItem.Text = "Localizar"
        '
        'ExibirToolStripMenuItem
        '
        Me.ExibirToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LadderToolStripMenuItem, Me.TagsToolStripMenuItem, Me.ToolStripMenuItem4, Me.MToolStripMenuItem, Me.ProjetoToolStripMenuItem})
        Me.ExibirToolStripMenuItem.Name = "ExibirToolStripMenuItem"
        Me.ExibirToolStripMenuItem.Size = New System.Drawing.Size(47, 20)
        Me.ExibirToolStripMenuItem.Text = "Exibir"
        '
        'LadderToolStripMenuItem
        '
        Me.LadderToolStripMenuItem.Name = "LadderToolStripMenuItem"
        Me.LadderToolStripMenuItem.Size = New System.Drawing.Size(145, 22)
        Me.LadderToolStripMenuItem.Text = "Mais Zoom"
        '
        'TagsToolStripMenuItem
        '
        Me.TagsToolStripMenuItem.Name = "TagsToolStripMenuItem"
        Me.TagsToolStripMenuItem.Size = New System.Drawing.Size(145, 22)
        Me.TagsToolStripMenuItem.Text = "Menos Zoom"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(142, 6)
        '
        'MToolStripMenuItem
        '
        Me.MToolStripMenuItem.Name = "MToolStripMenuItem"
        Me.MToolStripMenuItem.Size = New System.Drawing.Size(145, 22)
        Me.MToolStripMenuItem.Text = "Ladder"
        '
        'ProjetoToolStripMenuItem
        '
        Me.ProjetoToolStripMenuItem.Name = "ProjetoToolStripMenuItem"
        Me.ProjetoToolStripMenuItem.Size = New System.Drawing.Size(145, 22)
        Me.ProjetoToolStripMenuItem.Text = "Projeto"
        '
        'mnuInserir
        '
        Me.mnuInserir.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NAToolStripMenuItem, Me.NFToolStripMenuItem, Me.SaídaToolStripMenuItem, Me.ConexãoHorizontalToolStripMenuItem, Me.ToolStripMenuItem3, Me.LinhaToolStripMenuItem1, Me.NovaLinhaToolStripMenuItem, Me.ToolStripMenuItem6, Me.ConexãoVerticalParaCimaToolStripMenuItem, Me.ConexãoVerticalParaBaixoToolStripMenuItem, Me.ToolStripMenuItem8, Me.ComentárioToolStripMenuItem, Me.ToolStripMenuItem9, Me.BlocoADDToolStripMenuItem, Me.BlocoSUBToolStripMenuItem, Me.BlocoMULToolStripMenuItem, Me.BlocoDIVToolStripMenuItem, Me.ToolStripSeparator13, Me.BlocoCTUToolStripMenuItem, Me.BlocoCTDToolStripMenuItem, Me.ToolStripSeparator14, Me.BlocoTONToolStripMenuItem, Me.BlocoTOFToolStripMenuItem, Me.ToolStripSeparator21, Me.MOVEXToolStripMenuItem5, Me.BlocoMOVEToolStripMenuItem, Me.BlocoRSDToolStripMenuItem, Me.BlocoWSDToolStripMenuItem, Me.ToolStripSeparator22, Me.BlocoRSToolStripMenuItem, Me.BlocoEQToolStripMenuItem, Me.BlocoGTToolStripMenuItem, Me.BlocoLTToolStripMenuItem, Me.BlocoBITToolStripMenuItem5, Me.ToolStripSeparator23, Me.BlocoPIDToolStripMenuItem, Me.BlocoIHMToolStripMenuItem, Me.BlocoREDEToolStripMenuItem, Me.BlocoPULSOToolStripMenuItem, Me.ToolStripSeparator24, Me.BlocoCALLToolStripMenuItem})
        Me.mnuInserir.Name = "mnuInserir"
        Me.mnuInserir.Size = New System.Drawing.Size(51, 20)
        Me.mnuInserir.Text = "Inserir"
        '
        'NAToolStripMenuItem
        '
        Me.NAToolStripMenuItem.Name = "NAToolStripMenuItem"
        Me.NAToolStripMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.NAToolStripMenuItem.Text = "NA"
        '
        'NFToolStripMenuItem
        '
        Me.NFToolStripMenuItem.Name = "NFToolStripMenuItem"
        Me.NFToolStripMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.NFToolStripMenuItem.Text = "NF"
        '
        'SaídaToolStripMenuItem
        '
        Me.SaídaToolStripMenuItem.Name = "SaídaToolStripMenuItem"
        Me.SaídaToolStripMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.SaídaToolStripMenuItem.Text = "Saída"
        '
        'ConexãoHorizontalToolStripMenuItem
        '
        Me.ConexãoHorizontalToolStripMenuItem.Name = "ConexãoHorizontalToolStripMenuItem"
        Me.ConexãoHorizontalToolStripMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.ConexãoHorizontalToolStripMenuItem.Text = "Conexão horizontal"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(215, 6)
        '
        'LinhaToolStripMenuItem1
        '
        Me.LinhaToolStripMenuItem1.Name = "LinhaToolStripMenuItem1"
        Me.LinhaToolStripMenuItem1.Size = New System.Drawing.Size(218, 22)
        Me.LinhaToolStripMenuItem1.Text = "Linha"
        '
        'NovaLinhaToolStripMenuItem
        '
        Me.NovaLinhaToolStripMenuItem.Name = "NovaLinhaToolStripMenuItem"
        Me.NovaLinhaToolStripMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.NovaLinhaToolStripMenuItem.Text = "Nova linha"
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(215, 6)
        '
        'ConexãoVerticalParaCimaToolStripMenuItem
        '
        Me.ConexãoVerticalParaCimaToolStripMenuItem.Name = "ConexãoVerticalParaCimaToolStripMenuItem"
        Me.ConexãoVerticalParaCimaToolStripMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.ConexãoVerticalParaCimaToolStripMenuItem.Text = "Conexão vertical para cima"
        '
        'ConexãoVerticalParaBaixoToolStripMenuItem
        '
        Me.ConexãoVerticalParaBaixoToolStripMenuItem.Name = "ConexãoVerticalParaBaixoToolStripMenuItem"
        Me.ConexãoVerticalParaBaixoToolStripMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.ConexãoVerticalParaBaixoToolStripMenuItem.Text = "Conexão vertical para baixo"
        '
        'ToolStripMenuItem8
        '
        Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
        Me.ToolStripMenuItem8.Size = New System.Drawing.Size(215, 6)
        '
        'ComentárioToolStripMenuItem
        '
        Me.ComentárioToolStripMenuItem.Name = "ComentárioToolStripMenuItem"
        Me.ComentárioToolStripMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.ComentárioToolStripMenuItem.Text = "Comentário"
        '
        'ToolStripMenuItem9
        '
        Me.ToolStripMenuItem9.Name = "ToolStripMenuItem9"
        Me.ToolStripMenuItem9.Size = New System.Drawing.Size(215, 6)
        '
        'BlocoADDToolStripMenuItem
        '
        Me.BlocoADDToolStripMenuItem.Name = "BlocoADDToolStripMenuItem"
        Me.BlocoADDToolStripMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.BlocoADDToolStripMenuItem.Text = "Bloco ADD"
        '
        'BlocoSUBToolStripMenuItem
        '
        Me.BlocoSUBToolStripMenuItem.Name = "BlocoSUBToolStripMenuItem"
        Me.BlocoSUBToolStripMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.BlocoSUBToolStripMenuItem.Text = "Bloco SUB"
        '
        'BlocoMULToolStripMenuItem
        '
        Me.BlocoMULToolStripMenuItem.Name = "BlocoMULToolStripMenuItem"
        Me.BlocoMULToolStripMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.BlocoMULToolStripMenuItem.Text = "Bloco MUL"
        '
        'BlocoDIVToolStripMenuItem
        '
        Me.BlocoDIVToolStripMenuItem.Name = "BlocoDIVToolStripMenuItem"
        Me.BlocoDIVToolStripMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.BlocoDIVToolStripMenuItem.Text = "Bloco DIV"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(215, 6)
        '
        'BlocoCTUToolStripMenuItem
        '
        Me.BlocoCTUToolStripMenuItem.Name = "BlocoCTUToolStripMenuItem"
        Me.BlocoCTUToolStripMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.BlocoCTUToolStripMenuItem.Text = "Bloco CTU"
        '
        'BlocoCTDToolStripMenuItem
        '
        Me.BlocoCTDToolStripMenuItem.Name = "BlocoCTDToolStripMenuItem"
        Me.BlocoCTDToolStripMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.BlocoCTDToolStripMenuItem.Text = "Bloco CTD"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(215, 6)
        '
        'BlocoTONToolStripMenuItem
        '
        Me.BlocoTONToolStripMenuItem.Name = "BlocoTONToolStripMenuItem"
        Me.BlocoTONToolStripMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.BlocoTONToolStripMenuItem.Text = "Bloco TON"
        '
        'BlocoTOFToolStripMenuItem
        '
        Me.BlocoTOFToolStripMenuItem.Name = "BlocoTOFToolStripMenuItem"
        Me.BlocoTOFToolStripMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.BlocoTOFToolStripMenuItem.Text = "Bloco TOF"
        '
        'ToolStripSeparator21
        '
        Me.ToolStripSeparator21.Name = "ToolStripSeparator21"
        Me.ToolStripSeparator21.Size = New System.Drawing.Size(215, 6)
        '
        'MOVEXToolStripMenuItem5
        '
        Me.MOVEXToolStripMenuItem5.Name = "MOVEXToolStripMenuItem5"
        Me.MOVEXToolStripMenuItem5.Size = New System.Drawing.Size(218, 22)
        Me.MOVEXToolStripMenuItem5.Text = "Bloco MOVEX"
        '
        'BlocoMOVEToolStripMenuItem
        '
        Me.BlocoMOVEToolStripMenuItem.Name = "BlocoMOVEToolStripMenuItem"
        Me.BlocoMOVEToolStripMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.BlocoMOVEToolStripMenuItem.Text = "Bloco MOVE"
        '
        'BlocoRSDToolStripMenuItem
        '
        Me.BlocoRSDToolStripMenuItem.Name = "BlocoRSDToolStripMenuItem"
        Me.BlocoRSDToolStripMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.BlocoRSDToolStripMenuItem.Text = "Bloco RSD"
        '
        'BlocoWSDToolStripMenuItem
        '
        Me.BlocoWSDToolStripMenuItem.Name = "BlocoWSDToolStripMenuItem"
        Me.BlocoWSDToolStripMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.BlocoWSDToolStripMenuItem.Text = "Bloco WSD"
        '
        'ToolStripSeparator22
        '
        Me.ToolStripSeparator22.Name = "ToolStripSeparator22"
        Me.ToolStripSeparator22.Size = New System.Drawing.Size(215, 6)
        '
        'BlocoRSToolStripMenuItem
        '
        Me.BlocoRSToolStripMenuItem.Name = "BlocoRSToolStripMenuItem"
        Me.BlocoRSToolStripMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.BlocoRSToolStripMenuItem.Text = "Bloco RS"
        '
        'BlocoEQToolStripMenuItem
        '
        Me.BlocoEQToolStripMenuItem.Name = "BlocoEQToolStripMenuItem"
        Me.BlocoEQToolStripMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.BlocoEQToolStripMenuItem.Text = "Bloco EQ"
        '
        'BlocoGTToolStripMenuItem
        '
        Me.BlocoGTToolStripMenuItem.Name = "BlocoGTToolStripMenuItem"
        Me.BlocoGTToolStripMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.BlocoGTToolStripMenuItem.Text = "Bloco GT"
        '
        'BlocoLTToolStripMenuItem
        '
        Me.BlocoLTToolStripMenuItem.Name = "BlocoLTToolStripMenuItem"
        Me.BlocoLTToolStripMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.BlocoLTToolStripMenuItem.Text = "Bloco LT"
        '
        'BlocoBITToolStripMenuItem5
        '
        Me.BlocoBITToolStripMenuItem5.Name = "BlocoBITToolStripMenuItem5"
        Me.BlocoBITToolStripMenuItem5.Size = New System.Drawing.Size(218, 22)
        Me.BlocoBITToolStripMenuItem5.Text = "Bloco BIT"
        '
        'ToolStripSeparator23
        '
        Me.ToolStripSeparator23.Name = "ToolStripSeparator23"
        Me.ToolStripSeparator23.Size = New System.Drawing.Size(215, 6)
        '
        'BlocoPIDToolStripMenuItem
        '
        Me.BlocoPIDToolStripMenuItem.Name = "BlocoPIDToolStripMenuItem"
        Me.BlocoPIDToolStripMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.BlocoPIDToolStripMenuItem.Text = "Bloco PID"
        '
        'BlocoIHMToolStripMenuItem
        '
        Me.BlocoIHMToolStripMenuItem.Name = "BlocoIHMToolStripMenuItem"
        Me.BlocoIHMToolStripMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.BlocoIHMToolStripMenuItem.Text = "Bloco IHM"
        '
        'BlocoREDEToolStripMenuItem
        '
        Me.BlocoREDEToolStripMenuItem.Name = "BlocoREDEToolStripMenuItem"
        Me.BlocoREDEToolStripMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.BlocoREDEToolStripMenuItem.Text = "Bloco REDE"
        '
        'BlocoPULSOToolStripMenuItem
        '
        Me.BlocoPULSOToolStripMenuItem.Name = "BlocoPULSOToolStripMenuItem"
        Me.BlocoPULSOToolStripMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.BlocoPULSOToolStripMenuItem.Text = "Bloco PULSO"
        '
        'ToolStripSeparator24
        '
        Me.ToolStripSeparator24.Name = "ToolStripSeparator24"
        Me.ToolStripSeparator24.Size = New System.Drawing.Size(215, 6)
        '
        'BlocoCALLToolStripMenuItem
        '
        Me.BlocoCALLToolStripMenuItem.Name = "BlocoCALLToolStripMenuItem"
        Me.BlocoCALLToolStripMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.BlocoCALLToolStripMenuItem.Text = "Bloco CALL"
        '
        'menuCLP
        '
        Me.menuCLP.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LerModeloToolStripMenuItem, Me.ToolStripMenuItem10, Me.GavarToolStripMenuItem, Me.ApagarProgramaToolStripMenuItem, Me.ToolStripMenuItem11, Me.RunToolStripMenuItem, Me.StopToolStripMenuItem, Me.ToolStripMenuItem2, Me.ConfigurToolStripMenuItem, Me.EviarDataHoraToolStripMenuItem})
        Me.menuCLP.Name = "menuCLP"
        Me.menuCLP.Size = New System.Drawing.Size(40, 20)
        Me.menuCLP.Text = "CLP"
        '
        'LerModeloToolStripMenuItem
        '
        Me.LerModeloToolStripMenuItem.Name = "LerModeloToolStripMenuItem"
        Me.LerModeloToolStripMenuItem.Size = New System.Drawing.Size(164, 22)
        Me.LerModeloToolStripMenuItem.Text = "Ler modelo"
        '
        'ToolStripMenuItem10
        '
        Me.ToolStripMenuItem10.Name = "ToolStripMenuItem10"
        Me.ToolStripMenuItem10.Size = New System.Drawing.Size(161, 6)
        '
        'GavarToolStripMenuItem
        '
        Me.GavarToolStripMenuItem.Name = "GavarToolStripMenuItem"
        Me.GavarToolStripMenuItem.Size = New System.Drawing.Size(164, 22)
        Me.GavarToolStripMenuItem.Text = "Gravar"
        '
        'ApagarProgramaToolStripMenuItem
        '
        Me.ApagarProgramaToolStripMenuItem.Name = "ApagarProgramaToolStripMenuItem"
        Me.ApagarProgramaToolStripMenuItem.Size = New System.Drawing.Size(164, 22)
        Me.ApagarProgramaToolStripMenuItem.Text = "Apagar flash"
        '
        'ToolStripMenuItem11
        '
        Me.ToolStripMenuItem11.Name = "ToolStripMenuItem11"
        Me.ToolStripMenuItem11.Size = New System.Drawing.Size(161, 6)
        '
        'RunToolStripMenuItem
        '
        Me.RunToolStripMenuItem.Name = "RunToolStripMenuItem"
        Me.RunToolStripMenuItem.Size = New System.Drawing.Size(164, 22)
        Me.RunToolStripMenuItem.Text = "Run"
        '
        'StopToolStripMenuItem
        '
        Me.StopToolStripMenuItem.Name = "StopToolStripMenuItem"
        Me.StopToolStripMenuItem.Size = New System.Drawing.Size(164, 22)
        Me.StopToolStripMenuItem.Text = "Stop"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(161, 6)
        '
        'ConfigurToolStripMenuItem
        '
        Me.ConfigurToolStripMenuItem.Name = "ConfigurToolStripMenuItem"
        Me.ConfigurToolStripMenuItem.Size = New System.Drawing.Size(164, 22)
        Me.ConfigurToolStripMenuItem.Text = "Configurar RF"
        '
        'EviarDataHoraToolStripMenuItem
        '
        Me.EviarDataHoraToolStripMenuItem.Name = "EviarDataHoraToolStripMenuItem"
        Me.EviarDataHoraToolStripMenuItem.Size = New System.Drawing.Size(164, 22)
        Me.EviarDataHoraToolStripMenuItem.Text = "Enviar Data/Hora"
        '
        'mnuDebug
        '
        Me.mnuDebug.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CompilarToolStripMenuItem, Me.CompilarDebugToolStripMenuItem})
        Me.mnuDebug.Name = "mnuDebug"
        Me.mnuDebug.Size = New System.Drawing.Size(54, 20)
        Me.mnuDebug.Text = "Debug"
        '
        'CompilarToolStripMenuItem
        '
        Me.CompilarToolStripMenuItem.Name = "CompilarToolStripMenuItem"
        Me.CompilarToolStripMenuItem.Size = New System.Drawing.Size(161, 22)
        Me.CompilarToolStripMenuItem.Text = "Compilar"
        '
        'CompilarDebugToolStripMenuItem
        '
        Me.CompilarDebugToolStripMenuItem.Name = "CompilarDebugToolStripMenuItem"
        Me.CompilarDebugToolStripMenuItem.Size = New System.Drawing.Size(161, 22)
        Me.CompilarDebugToolStripMenuItem.Text = "Compilar Debug"
        '
        'FerramentasToolStripMenuItem
        '
        Me.FerramentasToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuConf, Me.MonitorDeVariaveisToolStripMenuItem, Me.VisualizarHistoricoToolStripMenuItem, Me.VisualizarGraficoToolStripMenuItem, Me.AlterarVariávelToolStripMenuItem, Me.ToolStripMenuItem14, Me.OtimizarVariáveisToolStripMenuItem, Me.ToolStripMenuItem15, Me.EthernetConfigToolStripMenuItem})
        Me.FerramentasToolStripMenuItem.Name = "FerramentasToolStripMenuItem"
        Me.FerramentasToolStripMenuItem.Size = New System.Drawing.Size(84, 20)
        Me.FerramentasToolStripMenuItem.Text = "Ferramentas"
        '
        'mnuConf
        '
        Me.mnuConf.Name = "mnuConf"
        Me.mnuConf.Size = New System.Drawing.Size(254, 22)
        Me.mnuConf.Text = "Configurações de monitoramento"
        '
        'MonitorDeVariaveisToolStripMenuItem
        '
        Me.MonitorDeVariaveisToolStripMenuItem.Enabled = False
        Me.MonitorDeVariaveisToolStripMenuItem.Name = "MonitorDeVariaveisToolStripMenuItem"
        Me.MonitorDeVariaveisToolStripMenuItem.Size = New System.Drawing.Size(254, 22)
        Me.MonitorDeVariaveisToolStripMenuItem.Text = "Monitor"
        '
        'VisualizarHistoricoToolStripMenuItem
        '
        Me.VisualizarHistoricoToolStripMenuItem.Enabled = False
        Me.VisualizarHistoricoToolStripMenuItem.Name = "VisualizarHistoricoToolStripMenuItem"
        Me.VisualizarHistoricoToolStripMenuItem.Size = New System.Drawing.Size(254, 22)
        Me.VisualizarHistoricoToolStripMenuItem.Text = "Histórico"
        '
        'VisualizarGraficoToolStripMenuItem
        '
        Me.VisualizarGraficoToolStripMenuItem.Enabled = False
        Me.VisualizarGraficoToolStripMenuItem.Name = "VisualizarGraficoToolStripMenuItem"
        Me.VisualizarGraficoToolStripMenuItem.Size = New System.Drawing.Size(254, 22)
        Me.VisualizarGraficoToolStripMenuItem.Text = "Novo Gráfico"
        '
        'AlterarVariávelToolStripMenuItem
        '
        Me.AlterarVariávelToolStripMenuItem.Name = "AlterarVariávelToolStripMenuItem"
        Me.AlterarVariávelToolStripMenuItem.Size = New System.Drawing.Size(254, 22)
        Me.AlterarVariávelToolStripMenuItem.Text = "Forçar variáveis"
        '
        'ToolStripMenuItem14
        '
        Me.ToolStripMenuItem14.Name = "ToolStripMenuItem14"
        Me.ToolStripMenuItem14.Size = New System.Drawing.Size(251, 6)
        '
        'OtimizarVariáveisToolStripMenuItem
        '
        Me.OtimizarVariáveisToolStripMenuItem.Name = "OtimizarVariáveisToolStripMenuItem"
        Me.OtimizarVariáveisToolStripMenuItem.Size = New System.Drawing.Size(254, 22)
        Me.OtimizarVariáveisToolStripMenuItem.Text = "Atualizar variáveis"
        '
        'ToolStripMenuItem15
        '
        Me.ToolStripMenuItem15.Name = "ToolStripMenuItem15"
        Me.ToolStripMenuItem15.Size = New System.Drawing.Size(251, 6)
        '
        'EthernetConfigToolStripMenuItem
        '
        Me.EthernetConfigToolStripMenuItem.Name = "EthernetConfigToolStripMenuItem"
        Me.EthernetConfigToolStripMenuItem.Size = New System.Drawing.Size(254, 22)
        Me.EthernetConfigToolStripMenuItem.Text = "Ethernet Config"
        '
        'AjudaToolStripMenuItem
        '
        Me.AjudaToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ManualToolStripMenuItem, Me.ManualControladorCOnToolStripMenuItem, Me.ManualControladorToolStripMenuItem, Me.ManualControladorTriniumToolStripMenuItem, Me.ManualIHMToolStripMenuItem})
        Me.AjudaToolStripMenuItem.Name = "AjudaToolStripMenuItem"
        Me.AjudaToolStripMenuItem.Size = New System.Drawing.Size(50, 20)
        Me.AjudaToolStripMenuItem.Text = "Ajuda"
        '
        'ManualToolStripMenuItem
        '
        Me.ManualToolStripMenuItem.Name = "ManualToolStripMenuItem"
        Me.ManualToolStripMenuItem.Size = New System.Drawing.Size(243, 22)
        Me.ManualToolStripMenuItem.Text = "Manual Programador Sion"
        '
        'ManualControladorCOnToolStripMenuItem
        '
        Me.ManualControladorCOnToolStripMenuItem.Name = "ManualControladorCOnToolStripMenuItem"
        Me.ManualControladorCOnToolStripMenuItem.Size = New System.Drawing.Size(243, 22)
        Me.ManualControladorCOnToolStripMenuItem.Text = "Manual Controlador Conn-FLEX"
        '
        'ManualControladorToolStripMenuItem
        '
        Me.ManualControladorToolStripMenuItem.Name = "ManualControladorToolStripMenuItem"
        Me.ManualControladorToolStripMenuItem.Size = New System.Drawing.Size(243, 22)
        Me.ManualControladorToolStripMenuItem.Text = "Manual Controlador Fentum"
        '
        'ManualControladorTriniumToolStripMenuItem
        '
        Me.ManualControladorTriniumToolStripMenuItem.Name = "ManualControladorTriniumToolStripMenuItem"
        Me.ManualControladorTriniumToolStripMenuItem.Size = New System.Drawing.Size(243, 22)
        Me.ManualControladorTriniumToolStripMenuItem.Text = "Manual Controlador Trinium"
        '
        'ManualIHMToolStripMenuItem
        '
        Me.ManualIHMToolStripMenuItem.Name = "ManualIHMToolStripMenuItem"
        Me.ManualIHMToolStripMenuItem.Size = New System.Drawing.Size(243, 22)
        Me.ManualIHMToolStripMenuItem.Text = "Manual IHM Easy View"
        '
        'ToolStrip2
        '
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbNovo, Me.tsbAbrir, Me.tsbSalvar, Me.ToolStripButton9, Me.ToolStripSeparator9, Me.tsbCopiar, Me.cmbCopiar, Me.tsbColar, Me.tsbLocalizar, Me.ToolStripSeparator10, Me.ToolStripButton7, Me.ToolStripButton8, Me.ToolStripSeparator16, Me.tsbLerModelo, Me.ToolStripSeparator31, Me.tsbConverter, Me.tsbEnviar, Me.ToolStripSeparator7, Me.tsbRun, Me.tsbStop, Me.ToolStripSeparator12, Me.tsbConfiguraRF, Me.tsbEnviarDataHora, Me.ToolStripSeparator28, Me.tsbMonitorarPrograma, Me.tsbMonitorarVariaveis, Me.tsbNovoGrafico, Me.tsbHistorico, Me.ToolStripSeparator29, Me.tsbConfigurarMonitoramento, Me.ToolStripSeparator30})
        Me.ToolStrip2.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip2.Name = "ToolStrip2"
        Me.ToolStrip2.Size = New System.Drawing.Size(1008, 25)
        Me.ToolStrip2.TabIndex = 16
        Me.ToolStrip2.Text = "ToolStrip2"
        '
        'tsbNovo
        '
        Me.tsbNovo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbNovo.Image = CType(resources.GetObject("tsbNovo.Image"), System.Drawing.Image)
        Me.tsbNovo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbNovo.Name = "tsbNovo"
        Me.tsbNovo.Size = New System.Drawing.Size(23, 22)
        Me.tsbNovo.Text = "&New"
        Me.tsbNovo.ToolTipText = "Novo projeto"
        '
        'tsbAbrir
        '
        Me.tsbAbrir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbAbrir.Image = CType(resources.GetObject("tsbAbrir.Image"), System.Drawing.Image)
        Me.tsbAbrir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbAbrir.Name = "tsbAbrir"
        Me.tsbAbrir.Size = New System.Drawing.Size(23, 22)
        Me.tsbAbrir.Text = "&Open"
        Me.tsbAbrir.ToolTipText = "Abrir projeto"
        '
        'tsbSalvar
        '
        Me.tsbSalvar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSalvar.Image = CType(resources.GetObject("tsbSalvar.Image"), System.Drawing.Image)
        Me.tsbSalvar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSalvar.Name = "tsbSalvar"
        Me.tsbSalvar.Size = New System.Drawing.Size(23, 22)
        Me.tsbSalvar.Text = "&Save"
        Me.tsbSalvar.ToolTipText = "Salvar projeto"
        '
        'ToolStripButton9
        '
        Me.ToolStripButton9.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton9.Image = CType(resources.GetObject("ToolStripButton9.Image"), System.Drawing.Image)
        Me.ToolStripButton9.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton9.Name = "ToolStripButton9"
        Me.ToolStripButton9.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton9.Text = "&Print"
        Me.ToolStripButton9.ToolTipText = "Imprimir"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(6, 25)
        '
        'tsbCopiar
        '
        Me.tsbCopiar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbCopiar.Image = CType(resources.GetObject("tsbCopiar.Image"), System.Drawing.Image)
        Me.tsbCopiar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbCopiar.Name = "tsbCopiar"
        Me.tsbCopiar.Size = New System.Drawing.Size(23, 22)
        Me.tsbCopiar.Text = "&Copy"
        Me.tsbCopiar.ToolTipText = "Copiar"
        '
        'cmbCopiar
        '
        Me.cmbCopiar.Items.AddRange(New Object() {"Símbolo", "Circuito", "1 linha", "2 linhas", "3 linhas", "4 linhas", "5 linhas", "Até o fim"})
        Me.cmbCopiar.Name = "cmbCopiar"
        Me.cmbCopiar.Size = New System.Drawing.Size(75, 25)
        Me.cmbCopiar.Text = "Símbolo"
        Me.cmbCopiar.ToolTipText = "Modo de cópia (CTRL+C)"
        '
        'tsbColar
        '
        Me.tsbColar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbColar.Image = CType(resources.GetObject("tsbColar.Image"), System.Drawing.Image)
        Me.tsbColar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbColar.Name = "tsbColar"
        Me.tsbColar.Size = New System.Drawing.Size(23, 22)
        Me.tsbColar.Text = "&Paste"
        Me.tsbColar.ToolTipText = "Colar"
        '
        'tsbLocalizar
        '
        Me.tsbLocalizar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbLocalizar.Image = CType(resources.GetObject("tsbLocalizar.Image"), System.Drawing.Image)
        Me.tsbLocalizar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbLocalizar.Name = "tsbLocalizar"
        Me.tsbLocalizar.Size = New System.Drawing.Size(23, 22)
        Me.tsbLocalizar.Text = "Localizar"
        Me.tsbLocalizar.ToolTipText = "Localizar variável no programa."
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButton7
        '
        Me.ToolStripButton7.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton7.Image = CType(resources.GetObject("ToolStripButton7.Image"), System.Drawing.Image)
        Me.ToolStripButton7.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton7.Name = "ToolStripButton7"
        Me.ToolStripButton7.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton7.Text = "Mais Zoom"
        '
        'ToolStripButton8
        '
        Me.ToolStripButton8.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton8.Image = CType(resources.GetObject("ToolStripButton8.Image"), System.Drawing.Image)
        Me.ToolStripButton8.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton8.Name = "ToolStripButton8"
        Me.ToolStripButton8.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton8.Text = "Menos Zoom"
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(6, 25)
        '
        'tsbLerModelo
        '
        Me.tsbLerModelo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbLerModelo.Image = CType(resources.GetObject("tsbLerModelo.Image"), System.Drawing.Image)
        Me.tsbLerModelo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbLerModelo.Name = "tsbLerModelo"
        Me.tsbLerModelo.Size = New System.Drawing.Size(23, 22)
        Me.tsbLerModelo.Text = "ToolStripButton2"
        Me.tsbLerModelo.ToolTipText = "Ler modelo CLP"
        '
        'ToolStripSeparator31
        '
        Me.ToolStripSeparator31.Name = "ToolStripSeparator31"
        Me.ToolStripSeparator31.Size = New System.Drawing.Size(6, 25)
        '
        'tsbConverter
        '
        Me.tsbConverter.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbConverter.Image = CType(resources.GetObject("tsbConverter.Image"), System.Drawing.Image)
        Me.tsbConverter.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbConverter.Name = "tsbConverter"
        Me.tsbConverter.Size = New System.Drawing.Size(23, 22)
        Me.tsbConverter.Text = "Compilar programa."
        '
        'tsbEnviar
        '
        Me.tsbEnviar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbEnviar.Image = CType(resources.GetObject("tsbEnviar.Image"), System.Drawing.Image)
        Me.tsbEnviar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbEnviar.Name = "tsbEnviar"
        Me.tsbEnviar.Size = New System.Drawing.Size(23, 22)
        Me.tsbEnviar.Text = "Enviar programa ao CLP."
        Me.tsbEnviar.ToolTipText = "Gravar CLP"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(6, 25)
        '
        'tsbRun
        '
        Me.tsbRun.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbRun.Image = CType(resources.GetObject("tsbRun.Image"), System.Drawing.Image)
        Me.tsbRun.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbRun.Name = "tsbRun"
        Me.tsbRun.Size = New System.Drawing.Size(23, 22)
        Me.tsbRun.Text = "Run"
        Me.tsbRun.ToolTipText = "Colocar CLP em modo Run"
        '
        'tsbStop
        '
        Me.tsbStop.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbStop.Image = CType(resources.GetObject("tsbStop.Image"), System.Drawing.Image)
        Me.tsbStop.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbStop.Name = "tsbStop"
        Me.tsbStop.Size = New System.Drawing.Size(23, 22)
        Me.tsbStop.Text = "Stop"
        Me.tsbStop.ToolTipText = "Colocar CLP em modo Stop"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(6, 25)
        '
        'tsbConfiguraRF
        '
        Me.tsbConfiguraRF.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbConfiguraRF.Image = CType(resources.GetObject("tsbConfiguraRF.Image"), System.Drawing.Image)
        Me.tsbConfiguraRF.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbConfiguraRF.Name = "tsbConfiguraRF"
        Me.tsbConfiguraRF.Size = New System.Drawing.Size(23, 22)
        Me.tsbConfiguraRF.ToolTipText = "Configurar Interface RF"
        '
        'tsbEnviarDataHora
        '
        Me.tsbEnviarDataHora.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbEnviarDataHora.Image = CType(resources.GetObject("tsbEnviarDataHora.Image"), System.Drawing.Image)
        Me.tsbEnviarDataHora.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbEnviarDataHora.Name = "tsbEnviarDataHora"
        Me.tsbEnviarDataHora.Size = New System.Drawing.Size(23, 22)
        Me.tsbEnviarDataHora.ToolTipText = "Enviar Data/Hora para o CLP."
        '
        'ToolStripSeparator28
        '
        Me.ToolStripSeparator28.Name = "ToolStripSeparator28"
        Me.ToolStripSeparator28.Size = New System.Drawing.Size(6, 25)
        '
        'tsbMonitorarPrograma
        '
        Me.tsbMonitorarPrograma.CheckOnClick = True
        Me.tsbMonitorarPrograma.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbMonitorarPrograma.Image = CType(resources.GetObject("tsbMonitorarPrograma.Image"), System.Drawing.Image)
        Me.tsbMonitorarPrograma.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbMonitorarPrograma.Name = "tsbMonitorarPrograma"
        Me.tsbMonitorarPrograma.Size = New System.Drawing.Size(23, 22)
        Me.tsbMonitorarPrograma.Text = "Monitor"
        Me.tsbMonitorarPrograma.ToolTipText = "Monitorar programa"
        '
        'tsbMonitorarVariaveis
        '
        Me.tsbMonitorarVariaveis.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbMonitorarVariaveis.Enabled = False
        Me.tsbMonitorarVariaveis.Image = CType(resources.GetObject("tsbMonitorarVariaveis.Image"), System.Drawing.Image)
        Me.tsbMonitorarVariaveis.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbMonitorarVariaveis.Name = "tsbMonitorarVariaveis"
        Me.tsbMonitorarVariaveis.Size = New System.Drawing.Size(23, 22)
        Me.tsbMonitorarVariaveis.Text = "ToolStripButton4"
        Me.tsbMonitorarVariaveis.ToolTipText = "Monitorar variáveis"
        '
        'tsbNovoGrafico
        '
        Me.tsbNovoGrafico.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbNovoGrafico.Enabled = False
        Me.tsbNovoGrafico.Image = CType(resources.GetObject("tsbNovoGrafico.Image"), System.Drawing.Image)
        Me.tsbNovoGrafico.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbNovoGrafico.Name = "tsbNovoGrafico"
        Me.tsbNovoGrafico.Size = New System.Drawing.Size(23, 22)
        Me.tsbNovoGrafico.Text = "tsbNovoGrafico"
        Me.tsbNovoGrafico.ToolTipText = "Novo Gráfico"
        '
        'tsbHistorico
        '
        Me.tsbHistorico.CheckOnClick = True
        Me.tsbHistorico.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbHistorico.Image = CType(resources.GetObject("tsbHistorico.Image"), System.Drawing.Image)
        Me.tsbHistorico.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbHistorico.Name = "tsbHistorico"
        Me.tsbHistorico.Size = New System.Drawing.Size(23, 22)
        Me.tsbHistorico.Text = "Histórico"
        Me.tsbHistorico.ToolTipText = "Gerar histórico"
        '
        'ToolStripSeparator29
        '
        Me.ToolStripSeparator29.Name = "ToolStripSeparator29"
        Me.ToolStripSeparator29.Size = New System.Drawing.Size(6, 25)
        '
        'tsbConfigurarMonitoramento
        '
        Me.tsbConfigurarMonitoramento.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbConfigurarMonitoramento.Image = CType(resources.GetObject("tsbConfigurarMonitoramento.Image"), System.Drawing.Image)
        Me.tsbConfigurarMonitoramento.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbConfigurarMonitoramento.Name = "tsbConfigurarMonitoramento"
        Me.tsbConfigurarMonitoramento.Size = New System.Drawing.Size(23, 22)
        Me.tsbConfigurarMonitoramento.Text = "ToolStripButton3"
        Me.tsbConfigurarMonitoramento.ToolTipText = "Configurar monitoramento"
        '
        'ToolStripSeparator30
        '
        Me.ToolStripSeparator30.Name = "ToolStripSeparator30"
        Me.ToolStripSeparator30.Size = New System.Drawing.Size(6, 25)
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitContainer1.Location = New System.Drawing.Point(-2, 52)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.tabPrincipal)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.SplitContainer5)
        Me.SplitContainer1.Size = New System.Drawing.Size(1010, 678)
        Me.SplitContainer1.SplitterDistance = 579
        Me.SplitContainer1.TabIndex = 18
        '
        'tabPrincipal
        '
        Me.tabPrincipal.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabPrincipal.Controls.Add(Me.tabProjeto)
        Me.tabPrincipal.Controls.Add(Me.tabLadder)
        Me.tabPrincipal.HotTrack = True
        Me.tabPrincipal.Location = New System.Drawing.Point(0, 3)
        Me.tabPrincipal.Name = "tabPrincipal"
        Me.tabPrincipal.SelectedIndex = 0
        Me.tabPrincipal.ShowToolTips = True
        Me.tabPrincipal.Size = New System.Drawing.Size(1007, 573)
        Me.tabPrincipal.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.tabPrincipal.TabIndex = 9
        '
        'tabProjeto
        '
        Me.tabProjeto.Controls.Add(Me.SplitContainer2)
        Me.tabProjeto.Location = New System.Drawing.Point(4, 22)
        Me.tabProjeto.Name = "tabProjeto"
        Me.tabProjeto.Size = New System.Drawing.Size(999, 547)
        Me.tabProjeto.TabIndex = 2
        Me.tabProjeto.Text = "Projeto"
        Me.tabProjeto.UseVisualStyleBackColor = True
        '
        'SplitContainer2
        '
        Me.SplitContainer2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.txtLocal)
        Me.SplitContainer2.Panel1.Controls.Add(Me.txtNome)
        Me.SplitContainer2.Panel1.Controls.Add(Me.Label6)
        Me.SplitContainer2.Panel1.Controls.Add(Me.Label3)
        Me.SplitContainer2.Panel1.Controls.Add(Me.TreeView1)
        Me.SplitContainer2.Panel1.Controls.Add(Me.btnRenomear)
        Me.SplitContainer2.Panel1.Controls.Add(Me.btnAddSub)
        Me.SplitContainer2.Panel1.Controls.Add(Me.btnRemoveSub)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.SplitContainer3)
        Me.SplitContainer2.Size = New System.Drawing.Size(999, 547)
        Me.SplitContainer2.SplitterDistance = 188
        Me.SplitContainer2.TabIndex = 21
        '
        'txtLocal
        '
        Me.txtLocal.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLocal.Location = New System.Drawing.Point(3, 54)
        Me.txtLocal.Multiline = True
        Me.txtLocal.Name = "txtLocal"
        Me.txtLocal.ReadOnly = True
        Me.txtLocal.Size = New System.Drawing.Size(180, 38)
        Me.txtLocal.TabIndex = 45
        Me.txtLocal.Text = "Sem local"
        '
        'txtNome
        '
        Me.txtNome.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNome.Location = New System.Drawing.Point(3, 28)
        Me.txtNome.Name = "txtNome"
        Me.txtNome.ReadOnly = True
        Me.txtNome.Size = New System.Drawing.Size(180, 20)
        Me.txtNome.TabIndex = 43
        Me.txtNome.Text = "Sem Nome"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(6, 12)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(40, 13)
        Me.Label6.TabIndex = 42
        Me.Label6.Text = "Projeto"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 105)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(43, 13)
        Me.Label3.TabIndex = 41
        Me.Label3.Text = "Rotinas"
        '
        'TreeView1
        '
        Me.TreeView1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TreeView1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TreeView1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TreeView1.HideSelection = False
        Me.TreeView1.Location = New System.Drawing.Point(3, 121)
        Me.TreeView1.Name = "TreeView1"
        TreeNode1.Name = "nodMain"
        TreeNode1.Text = "Main"
        TreeNode2.Name = "nodLadder"
        TreeNode2.Text = "Ladder"
        Me.TreeView1.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode2})
        Me.TreeView1.Size = New System.Drawing.Size(180, 327)
        Me.TreeView1.TabIndex = 17
        '
        'btnRenomear
        '
        Me.btnRenomear.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRenomear.Location = New System.Drawing.Point(3, 485)
        Me.btnRenomear.Name = "btnRenomear"
        Me.btnRenomear.Size = New System.Drawing.Size(180, 23)
        Me.btnRenomear.TabIndex = 20
        Me.btnRenomear.Text = "Renomear"
        Me.btnRenomear.UseVisualStyleBackColor = True
        '
        'btnAddSub
        '
        Me.btnAddSub.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAddSub.Location = New System.Drawing.Point(3, 456)
        Me.btnAddSub.Name = "btnAddSub"
        Me.btnAddSub.Size = New System.Drawing.Size(180, 23)
        Me.btnAddSub.TabIndex = 18
        Me.btnAddSub.Text = "Adicionar Subrotina"
        Me.btnAddSub.UseVisualStyleBackColor = True
        '
        'btnRemoveSub
        '
        Me.btnRemoveSub.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRemoveSub.Location = New System.Drawing.Point(3, 514)
        Me.btnRemoveSub.Name = "btnRemoveSub"
        Me.btnRemoveSub.Size = New System.Drawing.Size(180, 23)
        Me.btnRemoveSub.TabIndex = 19
        Me.btnRemoveSub.Text = "Remover Subrotina"
        Me.btnRemoveSub.UseVisualStyleBackColor = True
        '
        'SplitContainer3
        '
        Me.SplitContainer3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SplitContainer3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer3.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer3.Name = "SplitContainer3"
        '
        'SplitContainer3.Panel1
        '
        Me.SplitContainer3.Panel1.Controls.Add(Me.trvConfig)
        Me.SplitContainer3.Panel1.Controls.Add(Me.txtComentario)
        Me.SplitContainer3.Panel1.Controls.Add(Me.btnEditarConfiguracao)
        Me.SplitContainer3.Panel1.Controls.Add(Me.Label1)
        Me.SplitContainer3.Panel1.Controls.Add(Me.PropertyGrid)
        '
        'SplitContainer3.Panel2
        '
        Me.SplitContainer3.Panel2.Controls.Add(Me.btnExcluirVar)
        Me.SplitContainer3.Panel2.Controls.Add(Me.btnAdicionarVar)
        Me.SplitContainer3.Panel2.Controls.Add(Me.Label2)
        Me.SplitContainer3.Panel2.Controls.Add(Me.lstTiposDeTag)
        Me.SplitContainer3.Panel2.Controls.Add(Me.dtgTAgs)
        Me.SplitContainer3.Size = New System.Drawing.Size(807, 547)
        Me.SplitContainer3.SplitterDistance = 297
        Me.SplitContainer3.TabIndex = 44
        '
        'trvConfig
        '
        Me.trvConfig.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.trvConfig.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trvConfig.HideSelection = False
        Me.trvConfig.Location = New System.Drawing.Point(3, 28)
        Me.trvConfig.Name = "trvConfig"
        TreeNode3.Name = "nodModExpansao"
        TreeNode3.Text = "Adicionar módulos de expansão"
        TreeNode3.ToolTipText = "Adiciona módulos de expansão ao CLP."
        TreeNode4.Name = "nodComSerial"
        TreeNode4.Text = "Configurar comunicação"
        TreeNode4.ToolTipText = "Configuração das portas seriais."
        TreeNode5.Name = "nodRF"
        TreeNode5.Text = "Configurar RF"
        TreeNode5.ToolTipText = "Configurações de rede RF."
        TreeNode6.Name = "nodEthernet"
        TreeNode6.Text = "Configurar Ethernet"
        TreeNode6.ToolTipText = "Configurações de rede Ethernet."
        TreeNode7.Name = "nodCLP"
        TreeNode7.Text = "Configurações do CLP"
        TreeNode8.Name = "nodSerial"
        TreeNode8.Text = "Serial"
        TreeNode9.Name = "nodEthernet"
        TreeNode9.Text = "Ethernet"
        TreeNode10.Name = "nodPC"
        TreeNode10.Text = "Configurações do PC"
        TreeNode11.Name = "nodModulos"
        TreeNode11.Text = "Configurar módulos de expansão"
        Me.trvConfig.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode7, TreeNode10, TreeNode11})
        Me.trvConfig.Size = New System.Drawing.Size(289, 158)
        Me.trvConfig.TabIndex = 41
        '
        'txtComentario
        '
        Me.txtComentario.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtComentario.Font = New System.Drawing.Font("MS Reference Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtComentario.Location = New System.Drawing.Point(3, 485)
        Me.txtComentario.Multiline = True
        Me.txtComentario.Name = "txtComentario"
        Me.txtComentario.Size = New System.Drawing.Size(289, 57)
        Me.txtComentario.TabIndex = 42
        '
        'btnEditarConfiguracao
        '
        Me.btnEditarConfiguracao.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEditarConfiguracao.Location = New System.Drawing.Point(194, 192)
        Me.btnEditarConfiguracao.Name = "btnEditarConfiguracao"
        Me.btnEditarConfiguracao.Size = New System.Drawing.Size(98, 22)
        Me.btnEditarConfiguracao.TabIndex = 43
        Me.btnEditarConfiguracao.Text = "Alterar Configuração"
        Me.btnEditarConfiguracao.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(0, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(75, 13)
        Me.Label1.TabIndex = 39
        Me.Label1.Text = "Configurações"
        '
        'PropertyGrid
        '
        Me.PropertyGrid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PropertyGrid.Enabled = False
        Me.PropertyGrid.Location = New System.Drawing.Point(3, 192)
        Me.PropertyGrid.Name = "PropertyGrid"
        Me.PropertyGrid.PropertySort = System.Windows.Forms.PropertySort.Categorized
        Me.PropertyGrid.Size = New System.Drawing.Size(289, 287)
        Me.PropertyGrid.TabIndex = 35
        Me.PropertyGrid.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PropertyGrid, "teste")
        Me.PropertyGrid.UseCompatibleTextRendering = True
        '
        'btnExcluirVar
        '
        Me.btnExcluirVar.Location = New System.Drawing.Point(140, 192)
        Me.btnExcluirVar.Name = "btnExcluirVar"
        Me.btnExcluirVar.Size = New System.Drawing.Size(131, 22)
        Me.btnExcluirVar.TabIndex = 45
        Me.btnExcluirVar.Text = "Excluir variável"
        Me.btnExcluirVar.UseVisualStyleBackColor = True
        '
        'btnAdicionarVar
        '
        Me.btnAdicionarVar.Location = New System.Drawing.Point(3, 192)
        Me.btnAdicionarVar.Name = "btnAdicionarVar"
        Me.btnAdicionarVar.Size = New System.Drawing.Size(131, 22)
        Me.btnAdicionarVar.TabIndex = 44
        Me.btnAdicionarVar.Text = "Adicionar variável"
        Me.btnAdicionarVar.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 12)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(50, 13)
        Me.Label2.TabIndex = 40
        Me.Label2.Text = "Variáveis"
        '
        'lstTiposDeTag
        '
        Me.lstTiposDeTag.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstTiposDeTag.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstTiposDeTag.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstTiposDeTag.GridLines = True
        Me.lstTiposDeTag.HideSelection = False
        Me.lstTiposDeTag.Location = New System.Drawing.Point(3, 26)
        Me.lstTiposDeTag.MultiSelect = False
        Me.lstTiposDeTag.Name = "lstTiposDeTag"
        Me.lstTiposDeTag.ShowItemToolTips = True
        Me.lstTiposDeTag.Size = New System.Drawing.Size(497, 160)
        Me.lstTiposDeTag.TabIndex = 37
        Me.lstTiposDeTag.UseCompatibleStateImageBehavior = False
        Me.lstTiposDeTag.View = System.Windows.Forms.View.List
        '
        'dtgTAgs
        '
        Me.dtgTAgs.AllowUserToAddRows = False
        Me.dtgTAgs.AllowUserToResizeRows = False
        Me.dtgTAgs.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dtgTAgs.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.dtgTAgs.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dtgTAgs.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colEndereco, Me.colTag, Me.colComentario})
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dtgTAgs.DefaultCellStyle = DataGridViewCellStyle5
        Me.dtgTAgs.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.dtgTAgs.Location = New System.Drawing.Point(3, 219)
        Me.dtgTAgs.MultiSelect = False
        Me.dtgTAgs.Name = "dtgTAgs"
        Me.dtgTAgs.Size = New System.Drawing.Size(497, 321)
        Me.dtgTAgs.TabIndex = 38
        '
        'colEndereco
        '
        Me.colEndereco.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.colEndereco.HeaderText = "Endereço"
        Me.colEndereco.MaxInputLength = 10
        Me.colEndereco.Name = "colEndereco"
        Me.colEndereco.ReadOnly = True
        Me.colEndereco.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colEndereco.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colEndereco.Width = 70
        '
        'colTag
        '
        Me.colTag.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.colTag.HeaderText = "Tag"
        Me.colTag.MaxInputLength = 8
        Me.colTag.Name = "colTag"
        Me.colTag.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colComentario
        '
        Me.colComentario.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colComentario.HeaderText = "Comentário"
        Me.colComentario.MaxInputLength = 150
        Me.colComentario.Name = "colComentario"
        Me.colComentario.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'tabLadder
        '
        Me.tabLadder.Controls.Add(Me.SplitContainer4)
        Me.tabLadder.Controls.Add(Me.Button1)
        Me.tabLadder.Location = New System.Drawing.Point(4, 22)
        Me.tabLadder.Name = "tabLadder"
        Me.tabLadder.Padding = New System.Windows.Forms.Padding(3)
        Me.tabLadder.Size = New System.Drawing.Size(999, 547)
        Me.tabLadder.TabIndex = 0
        Me.tabLadder.Text = "Ladder"
        Me.tabLadder.UseVisualStyleBackColor = True
        '
        'SplitContainer4
        '
        Me.SplitContainer4.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitContainer4.Location = New System.Drawing.Point(2, 2)
        Me.SplitContainer4.Name = "SplitContainer4"
        '
        'SplitContainer4.Panel1
        '
        Me.SplitContainer4.Panel1.Controls.Add(Me.tsmBlocos)
        '
        'SplitContainer4.Panel2
        '
        Me.SplitContainer4.Panel2.Controls.Add(Me.tabPrograma)
        Me.SplitContainer4.Panel2.Controls.Add(Me.tsbContatos)
        Me.SplitContainer4.Size = New System.Drawing.Size(997, 543)
        Me.SplitContainer4.SplitterDistance = 53
        Me.SplitContainer4.TabIndex = 14
        '
        'tsmBlocos
        '
        Me.tsmBlocos.AllowDrop = True
        Me.tsmBlocos.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.tsmBlocos.Dock = System.Windows.Forms.DockStyle.None
        Me.tsmBlocos.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsmBlocos.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.tsmBlocos.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbADD, Me.tsbSUB, Me.tsbMUL, Me.tsbDIV, Me.ToolStripSeparator15, Me.tsbCTU, Me.tsbCTD, Me.ToolStripSeparator17, Me.tsbTON, Me.tsbTOF, Me.ToolStripSeparator18, Me.tsbMoveX, Me.tsbMove, Me.tsbReadSD, Me.tsbWriteSD, Me.ToolStripSeparator19, Me.tsbRS, Me.tsbEQ, Me.tsbGT, Me.tsbLT, Me.tsbBit, Me.ToolStripSeparator20, Me.tsbPID, Me.tsbIHM, Me.tsbRede, Me.tsbPulso, Me.ToolStripSeparator3, Me.tsbCall})
        Me.tsmBlocos.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.VerticalStackWithOverflow
        Me.tsmBlocos.Location = New System.Drawing.Point(3, 4)
        Me.tsmBlocos.Name = "tsmBlocos"
        Me.tsmBlocos.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.tsmBlocos.Size = New System.Drawing.Size(51, 544)
        Me.tsmBlocos.Stretch = True
        Me.tsmBlocos.TabIndex = 14
        Me.tsmBlocos.Text = "ToolStrip1"
        '
        'tsbADD
        '
        Me.tsbADD.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsbADD.Image = CType(resources.GetObject("tsbADD.Image"), System.Drawing.Image)
        Me.tsbADD.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbADD.Name = "tsbADD"
        Me.tsbADD.Size = New System.Drawing.Size(49, 20)
        Me.tsbADD.Text = "ADD"
        Me.tsbADD.ToolTipText = "Insere bloco Adição."
        '
        'tsbSUB
        '
        Me.tsbSUB.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsbSUB.Image = CType(resources.GetObject("tsbSUB.Image"), System.Drawing.Image)
        Me.tsbSUB.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSUB.Name = "tsbSUB"
        Me.tsbSUB.Size = New System.Drawing.Size(49, 20)
        Me.tsbSUB.Text = "SUB"
        Me.tsbSUB.ToolTipText = "Insere bloco Subtração."
        '
        'tsbMUL
        '
        Me.tsbMUL.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsbMUL.Image = CType(resources.GetObject("tsbMUL.Image"), System.Drawing.Image)
        Me.tsbMUL.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbMUL.Name = "tsbMUL"
        Me.tsbMUL.Size = New System.Drawing.Size(49, 20)
        Me.tsbMUL.Text = "MUL"
        Me.tsbMUL.ToolTipText = "Insere bloco Multiplicação."
        '
        'tsbDIV
        '
        Me.tsbDIV.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsbDIV.Image = CType(resources.GetObject("tsbDIV.Image"), System.Drawing.Image)
        Me.tsbDIV.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDIV.Name = "tsbDIV"
        Me.tsbDIV.Size = New System.Drawing.Size(49, 20)
        Me.tsbDIV.Text = "DIV"
        Me.tsbDIV.ToolTipText = "Insere bloco Divisão."
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(49, 6)
        '
        'tsbCTU
        '
        Me.tsbCTU.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsbCTU.Image = CType(resources.GetObject("tsbCTU.Image"), System.Drawing.Image)
        Me.tsbCTU.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbCTU.Name = "tsbCTU"
        Me.tsbCTU.Size = New System.Drawing.Size(49, 20)
        Me.tsbCTU.Text = "CTU"
        Me.tsbCTU.ToolTipText = "Insere bloco Contador Crescente."
        '
        'tsbCTD
        '
        Me.tsbCTD.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsbCTD.Image = CType(resources.GetObject("tsbCTD.Image"), System.Drawing.Image)
        Me.tsbCTD.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbCTD.Name = "tsbCTD"
        Me.tsbCTD.Size = New System.Drawing.Size(49, 20)
        Me.tsbCTD.Text = "CTD"
        Me.tsbCTD.ToolTipText = "Insere bloco Contador Decrescente."
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(49, 6)
        '
        'tsbTON
        '
        Me.tsbTON.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsbTON.Image = CType(resources.GetObject("tsbTON.Image"), System.Drawing.Image)
        Me.tsbTON.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbTON.Name = "tsbTON"
        Me.tsbTON.Size = New System.Drawing.Size(49, 20)
        Me.tsbTON.Text = "TON"
        Me.tsbTON.ToolTipText = "Insere bloco Temporizador com atraso no Ligamento."
        '
        'tsbTOF
        '
        Me.tsbTOF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsbTOF.Image = CType(resources.GetObject("tsbTOF.Image"), System.Drawing.Image)
        Me.tsbTOF.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbTOF.Name = "tsbTOF"
        Me.tsbTOF.Size = New System.Drawing.Size(49, 20)
        Me.tsbTOF.Text = "TOF"
        Me.tsbTOF.ToolTipText = "Insere bloco Temporizador com atraso no Desligamento."
        '
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        Me.ToolStripSeparator18.Size = New System.Drawing.Size(49, 6)
        '
        'tsbMoveX
        '
        Me.tsbMoveX.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsbMoveX.Image = CType(resources.GetObject("tsbMoveX.Image"), System.Drawing.Image)
        Me.tsbMoveX.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbMoveX.Name = "tsbMoveX"
        Me.tsbMoveX.Size = New System.Drawing.Size(49, 20)
        Me.tsbMoveX.Text = "MOX"
        Me.tsbMoveX.ToolTipText = "Insere bloco de movimentação de dados indexados."
        '
        'tsbMove
        '
        Me.tsbMove.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsbMove.Image = CType(resources.GetObject("tsbMove.Image"), System.Drawing.Image)
        Me.tsbMove.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbMove.Name = "tsbMove"
        Me.tsbMove.Size = New System.Drawing.Size(49, 20)
        Me.tsbMove.Text = "MOV"
        Me.tsbMove.ToolTipText = "Insere bloco de Movimentação de Dados."
        '
        'tsbReadSD
        '
        Me.tsbReadSD.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsbReadSD.Image = CType(resources.GetObject("tsbReadSD.Image"), System.Drawing.Image)
        Me.tsbReadSD.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbReadSD.Name = "tsbReadSD"
        Me.tsbReadSD.Size = New System.Drawing.Size(49, 20)
        Me.tsbReadSD.Text = "RSD"
        Me.tsbReadSD.ToolTipText = "Insere bloco de Leitura de SD Card."
        '
        'tsbWriteSD
        '
        Me.tsbWriteSD.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsbWriteSD.Image = CType(resources.GetObject("tsbWriteSD.Image"), System.Drawing.Image)
        Me.tsbWriteSD.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbWriteSD.Name = "tsbWriteSD"
        Me.tsbWriteSD.Size = New System.Drawing.Size(49, 20)
        Me.tsbWriteSD.Text = "WSD"
        Me.tsbWriteSD.ToolTipText = "Insere bloco de Escrita em SD Card."
        '
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        Me.ToolStripSeparator19.Size = New System.Drawing.Size(49, 6)
        '
        'tsbRS
        '
        Me.tsbRS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsbRS.Image = CType(resources.GetObject("tsbRS.Image"), System.Drawing.Image)
        Me.tsbRS.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbRS.Name = "tsbRS"
        Me.tsbRS.Size = New System.Drawing.Size(49, 20)
        Me.tsbRS.Text = "RS"
        Me.tsbRS.ToolTipText = "Insere bloco Relé Biestável."
        '
        'tsbEQ
        '
        Me.tsbEQ.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsbEQ.Image = CType(resources.GetObject("tsbEQ.Image"), System.Drawing.Image)
        Me.tsbEQ.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbEQ.Name = "tsbEQ"
        Me.tsbEQ.Size = New System.Drawing.Size(49, 20)
        Me.tsbEQ.Text = "EQ"
        Me.tsbEQ.ToolTipText = "Insere bloco de comparação Igual."
        '
        'tsbGT
        '
        Me.tsbGT.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsbGT.Image = CType(resources.GetObject("tsbGT.Image"), System.Drawing.Image)
        Me.tsbGT.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbGT.Name = "tsbGT"
        Me.tsbGT.Size = New System.Drawing.Size(49, 20)
        Me.tsbGT.Text = "GT"
        Me.tsbGT.ToolTipText = "Insere bloco de Comparação Maior que."
        '
        'tsbLT
        '
        Me.tsbLT.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsbLT.Image = CType(resources.GetObject("tsbLT.Image"), System.Drawing.Image)
        Me.tsbLT.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbLT.Name = "tsbLT"
        Me.tsbLT.Size = New System.Drawing.Size(49, 20)
        Me.tsbLT.Text = "LT"
        Me.tsbLT.ToolTipText = "Insere bloco Comparação Menor que."
        '
        'tsbBit
        '
        Me.tsbBit.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsbBit.Image = CType(resources.GetObject("tsbBit.Image"), System.Drawing.Image)
        Me.tsbBit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbBit.Name = "tsbBit"
        Me.tsbBit.Size = New System.Drawing.Size(49, 20)
        Me.tsbBit.Text = "BIT"
        Me.tsbBit.ToolTipText = "Insere bloco BIT."
        '
        'ToolStripSeparator20
        '
        Me.ToolStripSeparator20.Name = "ToolStripSeparator20"
        Me.ToolStripSeparator20.Size = New System.Drawing.Size(49, 6)
        '
        'tsbPID
        '
        Me.tsbPID.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsbPID.Image = CType(resources.GetObject("tsbPID.Image"), System.Drawing.Image)
        Me.tsbPID.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPID.Name = "tsbPID"
        Me.tsbPID.Size = New System.Drawing.Size(49, 20)
        Me.tsbPID.Text = "PID"
        Me.tsbPID.ToolTipText = "Insere bloco de controle PID."
        '
        'tsbIHM
        '
        Me.tsbIHM.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsbIHM.Image = CType(resources.GetObject("tsbIHM.Image"), System.Drawing.Image)
        Me.tsbIHM.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbIHM.Name = "tsbIHM"
        Me.tsbIHM.Size = New System.Drawing.Size(49, 20)
        Me.tsbIHM.Text = "IHM"
        Me.tsbIHM.ToolTipText = "Insere bloco de escrita em IHM."
        '
        'tsbRede
        '
        Me.tsbRede.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsbRede.Image = CType(resources.GetObject("tsbRede.Image"), System.Drawing.Image)
        Me.tsbRede.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbRede.Name = "tsbRede"
        Me.tsbRede.Size = New System.Drawing.Size(49, 20)
        Me.tsbRede.Text = "RED"
        Me.tsbRede.ToolTipText = "Insere bloco de Comunicação em Rede."
        '
        'tsbPulso
        '
        Me.tsbPulso.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsbPulso.Image = CType(resources.GetObject("tsbPulso.Image"), System.Drawing.Image)
        Me.tsbPulso.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPulso.Name = "tsbPulso"
        Me.tsbPulso.Size = New System.Drawing.Size(49, 20)
        Me.tsbPulso.Text = "PUL"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(49, 6)
        '
        'tsbCall
        '
        Me.tsbCall.Image = CType(resources.GetObject("tsbCall.Image"), System.Drawing.Image)
        Me.tsbCall.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbCall.Name = "tsbCall"
        Me.tsbCall.Size = New System.Drawing.Size(49, 20)
        Me.tsbCall.Text = "CAL"
        Me.tsbCall.ToolTipText = "Insere bloco de chamada de subrotina."
        '
        'tabPrograma
        '
        Me.tabPrograma.Alignment = System.Windows.Forms.TabAlignment.Bottom
        Me.tabPrograma.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabPrograma.Controls.Add(Me.tabMain)
        Me.tabPrograma.Location = New System.Drawing.Point(0, 41)
        Me.tabPrograma.Name = "tabPrograma"
        Me.tabPrograma.SelectedIndex = 0
        Me.tabPrograma.Size = New System.Drawing.Size(944, 504)
        Me.tabPrograma.TabIndex = 11
        '
        'tabMain
        '
        Me.tabMain.Location = New System.Drawing.Point(4, 4)
        Me.tabMain.Name = "tabMain"
        Me.tabMain.Padding = New System.Windows.Forms.Padding(3)
        Me.tabMain.Size = New System.Drawing.Size(936, 478)
        Me.tabMain.TabIndex = 0
        Me.tabMain.Text = "Main"
        Me.tabMain.UseVisualStyleBackColor = True
        '
        'tsbContatos
        '
        Me.tsbContatos.Dock = System.Windows.Forms.DockStyle.None
        Me.tsbContatos.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsbContatos.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbNA, Me.tsbNF, Me.tsbBobina, Me.tsbLinha, Me.ToolStripSeparator11, Me.tbsInserirColuna, Me.ToolStripSeparator8, Me.tsbInserirLinha, Me.tsbNovaLinha, Me.tsbExcluirLinha, Me.ToolStripSeparator5, Me.tsbLigVDown, Me.tsbLigVUp, Me.ToolStripSeparator6, Me.tsbInsCometario, Me.tsbApagaLinhaAcima, Me.tbsApagaLigAbaixo})
        Me.tsbContatos.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.tsbContatos.Location = New System.Drawing.Point(7, 4)
        Me.tsbContatos.Name = "tsbContatos"
        Me.tsbContatos.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.tsbContatos.Size = New System.Drawing.Size(670, 36)
        Me.tsbContatos.TabIndex = 13
        Me.tsbContatos.Text = "ToolStrip1"
        '
        'tsbNA
        '
        Me.tsbNA.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsbNA.Image = CType(resources.GetObject("tsbNA.Image"), System.Drawing.Image)
        Me.tsbNA.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbNA.Name = "tsbNA"
        Me.tsbNA.Size = New System.Drawing.Size(67, 33)
        Me.tsbNA.Text = "Contato NA"
        Me.tsbNA.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsbNA.ToolTipText = "NA - Contato normalmente aberto."
        '
        'tsbNF
        '
        Me.tsbNF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsbNF.Image = CType(resources.GetObject("tsbNF.Image"), System.Drawing.Image)
        Me.tsbNF.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbNF.Name = "tsbNF"
        Me.tsbNF.Size = New System.Drawing.Size(66, 33)
        Me.tsbNF.Text = "Contato NF"
        Me.tsbNF.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsbNF.ToolTipText = "NF - Contato normalmente fechado."
        '
        'tsbBobina
        '
        Me.tsbBobina.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsbBobina.Image = CType(resources.GetObject("tsbBobina.Image"), System.Drawing.Image)
        Me.tsbBobina.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbBobina.Name = "tsbBobina"
        Me.tsbBobina.Size = New System.Drawing.Size(37, 33)
        Me.tsbBobina.Text = "Saída"
        Me.tsbBobina.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsbBobina.ToolTipText = "OUT - Bobina ou saída."
        '
        'tsbLinha
        '
        Me.tsbLinha.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsbLinha.Image = CType(resources.GetObject("tsbLinha.Image"), System.Drawing.Image)
        Me.tsbLinha.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbLinha.Name = "tsbLinha"
        Me.tsbLinha.Size = New System.Drawing.Size(54, 33)
        Me.tsbLinha.Text = "Conexão"
        Me.tsbLinha.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsbLinha.ToolTipText = "Linha horizontal."
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(6, 36)
        '
        'tbsInserirColuna
        '
        Me.tbsInserirColuna.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbsInserirColuna.Image = CType(resources.GetObject("tbsInserirColuna.Image"), System.Drawing.Image)
        Me.tbsInserirColuna.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbsInserirColuna.Name = "tbsInserirColuna"
        Me.tbsInserirColuna.Size = New System.Drawing.Size(44, 33)
        Me.tbsInserirColuna.Text = "Coluna"
        Me.tbsInserirColuna.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tbsInserirColuna.ToolTipText = "Nova Coluna."
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(6, 36)
        '
        'tsbInserirLinha
        '
        Me.tsbInserirLinha.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsbInserirLinha.Image = CType(resources.GetObject("tsbInserirLinha.Image"), System.Drawing.Image)
        Me.tsbInserirLinha.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbInserirLinha.Name = "tsbInserirLinha"
        Me.tsbInserirLinha.Size = New System.Drawing.Size(70, 33)
        Me.tsbInserirLinha.Text = "Insere Linha"
        Me.tsbInserirLinha.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsbInserirLinha.ToolTipText = "Insere uma linha no meio do programa."
        '
        'tsbNovaLinha
        '
        Me.tsbNovaLinha.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsbNovaLinha.Image = CType(resources.GetObject("tsbNovaLinha.Image"), System.Drawing.Image)
        Me.tsbNovaLinha.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbNovaLinha.Name = "tsbNovaLinha"
        Me.tsbNovaLinha.Size = New System.Drawing.Size(64, 33)
        Me.tsbNovaLinha.Text = "Nova Linha"
        Me.tsbNovaLinha.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsbNovaLinha.ToolTipText = "Nova linha no final do programa."
        '
        'tsbExcluirLinha
        '
        Me.tsbExcluirLinha.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsbExcluirLinha.Image = CType(resources.GetObject("tsbExcluirLinha.Image"), System.Drawing.Image)
        Me.tsbExcluirLinha.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbExcluirLinha.Name = "tsbExcluirLinha"
        Me.tsbExcluirLinha.Size = New System.Drawing.Size(67, 33)
        Me.tsbExcluirLinha.Text = "Apaga linha"
        Me.tsbExcluirLinha.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsbExcluirLinha.ToolTipText = "Exclui a linha atual."
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 36)
        '
        'tsbLigVDown
        '
        Me.tsbLigVDown.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsbLigVDown.Image = CType(resources.GetObject("tsbLigVDown.Image"), System.Drawing.Image)
        Me.tsbLigVDown.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbLigVDown.Name = "tsbLigVDown"
        Me.tsbLigVDown.Size = New System.Drawing.Size(54, 33)
        Me.tsbLigVDown.Text = "Conexão"
        Me.tsbLigVDown.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsbLigVDown.ToolTipText = "Conecta ou desconecta duas linhas verticalmente para baixo a frente do símbolo se" & _
            "lecionado."
        '
        'tsbLigVUp
        '
        Me.tsbLigVUp.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsbLigVUp.Image = CType(resources.GetObject("tsbLigVUp.Image"), System.Drawing.Image)
        Me.tsbLigVUp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbLigVUp.Name = "tsbLigVUp"
        Me.tsbLigVUp.Size = New System.Drawing.Size(54, 33)
        Me.tsbLigVUp.Text = "Conexão"
        Me.tsbLigVUp.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsbLigVUp.ToolTipText = "Conecta ou desconecta duas linhas verticalmente acima do símbolo selecionado."
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 36)
        '
        'tsbInsCometario
        '
        Me.tsbInsCometario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsbInsCometario.Image = CType(resources.GetObject("tsbInsCometario.Image"), System.Drawing.Image)
        Me.tsbInsCometario.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbInsCometario.Name = "tsbInsCometario"
        Me.tsbInsCometario.Size = New System.Drawing.Size(66, 33)
        Me.tsbInsCometario.Text = "Comentário"
        Me.tsbInsCometario.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsbInsCometario.ToolTipText = "Insere comentário na linha."
        '
        'tsbApagaLinhaAcima
        '
        Me.tsbApagaLinhaAcima.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsbApagaLinhaAcima.Image = CType(resources.GetObject("tsbApagaLinhaAcima.Image"), System.Drawing.Image)
        Me.tsbApagaLinhaAcima.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbApagaLinhaAcima.Name = "tsbApagaLinhaAcima"
        Me.tsbApagaLinhaAcima.Size = New System.Drawing.Size(62, 33)
        Me.tsbApagaLinhaAcima.Text = "Apaga con"
        Me.tsbApagaLinhaAcima.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsbApagaLinhaAcima.ToolTipText = "Apaga ligação vertical acima do símbolo selecionado."
        Me.tsbApagaLinhaAcima.Visible = False
        '
        'tbsApagaLigAbaixo
        '
        Me.tbsApagaLigAbaixo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbsApagaLigAbaixo.Image = CType(resources.GetObject("tbsApagaLigAbaixo.Image"), System.Drawing.Image)
        Me.tbsApagaLigAbaixo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbsApagaLigAbaixo.Name = "tbsApagaLigAbaixo"
        Me.tbsApagaLigAbaixo.Size = New System.Drawing.Size(62, 33)
        Me.tbsApagaLigAbaixo.Text = "Apaga con"
        Me.tbsApagaLigAbaixo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tbsApagaLigAbaixo.ToolTipText = "Apaga ligação abaixo a frente do símbolo selecionado."
        Me.tbsApagaLigAbaixo.Visible = False
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(643, -23)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 10
        Me.Button1.Text = "Ladder2IL"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'SplitContainer5
        '
        Me.SplitContainer5.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitContainer5.Location = New System.Drawing.Point(4, -1)
        Me.SplitContainer5.Name = "SplitContainer5"
        '
        'SplitContainer5.Panel1
        '
        Me.SplitContainer5.Panel1.Controls.Add(Me.dtgDebug)
        '
        'SplitContainer5.Panel2
        '
        Me.SplitContainer5.Panel2.Controls.Add(Me.Label4)
        Me.SplitContainer5.Panel2.Controls.Add(Me.txtLogMonitor)
        Me.SplitContainer5.Size = New System.Drawing.Size(1003, 94)
        Me.SplitContainer5.SplitterDistance = 628
        Me.SplitContainer5.TabIndex = 0
        '
        'dtgDebug
        '
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dtgDebug.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.dtgDebug.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dtgDebug.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colIr, Me.colErro, Me.colSub, Me.colColuna, Me.colLinha, Me.colSimbolo, Me.colOperador})
        Me.dtgDebug.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dtgDebug.Location = New System.Drawing.Point(0, 0)
        Me.dtgDebug.Name = "dtgDebug"
        Me.dtgDebug.Size = New System.Drawing.Size(628, 94)
        Me.dtgDebug.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.dtgDebug, "Resultado da compilação")
        '
        'colIr
        '
        Me.colIr.HeaderText = "Localizador"
        Me.colIr.MinimumWidth = 80
        Me.colIr.Name = "colIr"
        Me.colIr.Width = 80
        '
        'colErro
        '
        Me.colErro.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colErro.HeaderText = "Descrição"
        Me.colErro.MinimumWidth = 200
        Me.colErro.Name = "colErro"
        '
        'colSub
        '
        Me.colSub.HeaderText = "Rotina"
        Me.colSub.MinimumWidth = 100
        Me.colSub.Name = "colSub"
        '
        'colColuna
        '
        Me.colColuna.HeaderText = "Coluna"
        Me.colColuna.MinimumWidth = 40
        Me.colColuna.Name = "colColuna"
        Me.colColuna.Width = 40
        '
        'colLinha
        '
        Me.colLinha.HeaderText = "Linha"
        Me.colLinha.MinimumWidth = 40
        Me.colLinha.Name = "colLinha"
        Me.colLinha.Width = 40
        '
        'colSimbolo
        '
        Me.colSimbolo.HeaderText = "Simbolo"
        Me.colSimbolo.MinimumWidth = 40
        Me.colSimbolo.Name = "colSimbolo"
        Me.colSimbolo.Width = 40
        '
        'colOperador
        '
        Me.colOperador.HeaderText = "Operando"
        Me.colOperador.MinimumWidth = 60
        Me.colOperador.Name = "colOperador"
        Me.colOperador.Width = 60
        '
        'Label4
        '
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(0, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(371, 14)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "Monitor/Histórico - Log de comunicação"
        '
        'txtLogMonitor
        '
        Me.txtLogMonitor.AcceptsReturn = True
        Me.txtLogMonitor.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLogMonitor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtLogMonitor.Location = New System.Drawing.Point(0, 15)
        Me.txtLogMonitor.Multiline = True
        Me.txtLogMonitor.Name = "txtLogMonitor"
        Me.txtLogMonitor.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtLogMonitor.Size = New System.Drawing.Size(369, 79)
        Me.txtLogMonitor.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtLogMonitor, "Erros de comunicação durante o monitoramento/histórico.")
        '
        'RenomearToolStripMenuItem
        '
        Me.RenomearToolStripMenuItem.Name = "RenomearToolStripMenuItem"
        Me.RenomearToolStripMenuItem.Size = New System.Drawing.Size(128, 22)
        Me.RenomearToolStripMenuItem.Text = "Renomear"
        '
        'ToolStripMenuItem12
        '
        Me.ToolStripMenuItem12.Name = "ToolStripMenuItem12"
        Me.ToolStripMenuItem12.Size = New System.Drawing.Size(125, 6)
        '
        'ExcliuirToolStripMenuItem
        '
        Me.ExcliuirToolStripMenuItem.Name = "ExcliuirToolStripMenuItem"
        Me.ExcliuirToolStripMenuItem.Size = New System.Drawing.Size(128, 22)
        Me.ExcliuirToolStripMenuItem.Text = "Excluir"
        '
        'mnuRenExclirSub
        '
        Me.mnuRenExclirSub.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RenomearToolStripMenuItem, Me.ToolStripMenuItem12, Me.ExcliuirToolStripMenuItem})
        Me.mnuRenExclirSub.Name = "mnuRenExclirSub"
        Me.mnuRenExclirSub.Size = New System.Drawing.Size(129, 54)
        '
        'NovaSubrotinaToolStripMenuItem
        '
        Me.NovaSubrotinaToolStripMenuItem.Name = "NovaSubrotinaToolStripMenuItem"
        Me.NovaSubrotinaToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.NovaSubrotinaToolStripMenuItem.Text = "Adicionar nova subrotina"
        '
        'mnuNovaSub
        '
        Me.mnuNovaSub.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NovaSubrotinaToolStripMenuItem, Me.AdicionarRotinaExistenteToolStripMenuItem})
        Me.mnuNovaSub.Name = "mnuNovaSub"
        Me.mnuNovaSub.Size = New System.Drawing.Size(237, 48)
        '
        'AdicionarRotinaExistenteToolStripMenuItem
        '
        Me.AdicionarRotinaExistenteToolStripMenuItem.Name = "AdicionarRotinaExistenteToolStripMenuItem"
        Me.AdicionarRotinaExistenteToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.AdicionarRotinaExistenteToolStripMenuItem.Text = "Adicionar subrotina existente..."
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'tmrMonitor
        '
        Me.tmrMonitor.Interval = 1000
        '
        'tbsNovaColuna
        '
        Me.tbsNovaColuna.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbsNovaColuna.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbsNovaColuna.Image = CType(resources.GetObject("tbsNovaColuna.Image"), System.Drawing.Image)
        Me.tbsNovaColuna.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbsNovaColuna.Name = "tbsNovaColuna"
        Me.tbsNovaColuna.Size = New System.Drawing.Size(24, 22)
        Me.tbsNovaColuna.Text = "→|"
        Me.tbsNovaColuna.ToolTipText = "Nova Coluna"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "monitor.png")
        Me.ImageList1.Images.SetKeyName(1, "monitor_Erro.png")
        Me.ImageList1.Images.SetKeyName(2, "historico.png")
        Me.ImageList1.Images.SetKeyName(3, "historico_erro.png")
        '
        'ProtocoloSerial1
        '
        Me.ProtocoloSerial1.BaudRate = 9600
        Me.ProtocoloSerial1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ProtocoloSerial1.IPEthernet = Nothing
        Me.ProtocoloSerial1.Location = New System.Drawing.Point(727, 4)
        Me.ProtocoloSerial1.Name = "ProtocoloSerial1"
        Me.ProtocoloSerial1.PortaEthernet = CType(0, UShort)
        Me.ProtocoloSerial1.PortaSerial = "COM1"
        Me.ProtocoloSerial1.Size = New System.Drawing.Size(208, 20)
        Me.ProtocoloSerial1.TabIndex = 19
        Me.ProtocoloSerial1.Visible = False
        '
        'frmPrincipal
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1008, 730)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.ToolStrip2)
        Me.Controls.Add(Me.ProtocoloSerial1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.HelpButton = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmPrincipal"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sion programador ladder Alravia 1.2.4"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ToolStrip2.ResumeLayout(False)
        Me.ToolStrip2.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.tabPrincipal.ResumeLayout(False)
        Me.tabProjeto.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.PerformLayout()
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.SplitContainer3.Panel1.ResumeLayout(False)
        Me.SplitContainer3.Panel1.PerformLayout()
        Me.SplitContainer3.Panel2.ResumeLayout(False)
        Me.SplitContainer3.Panel2.PerformLayout()
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer3.ResumeLayout(False)
        CType(Me.dtgTAgs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabLadder.ResumeLayout(False)
        Me.SplitContainer4.Panel1.ResumeLayout(False)
        Me.SplitContainer4.Panel1.PerformLayout()
        Me.SplitContainer4.Panel2.ResumeLayout(False)
        Me.SplitContainer4.Panel2.PerformLayout()
        CType(Me.SplitContainer4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer4.ResumeLayout(False)
        Me.tsmBlocos.ResumeLayout(False)
        Me.tsmBlocos.PerformLayout()
        Me.tabPrograma.ResumeLayout(False)
        Me.tsbContatos.ResumeLayout(False)
        Me.tsbContatos.PerformLayout()
        Me.SplitContainer5.Panel1.ResumeLayout(False)
        Me.SplitContainer5.Panel2.ResumeLayout(False)
        Me.SplitContainer5.Panel2.PerformLayout()
        CType(Me.SplitContainer5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer5.ResumeLayout(False)
        CType(Me.dtgDebug, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mnuRenExclirSub.ResumeLayout(False)
        Me.mnuNovaSub.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
