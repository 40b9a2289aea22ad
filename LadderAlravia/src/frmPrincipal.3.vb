' Runs the main window of a ladder-diagram editor. On load it checks registration, starts a new
' project and collects the serial ports into StrPortas, also picking a default COM port. The tag
' list and tag grid reload tags by type and validate edits, and a renamed variable is passed on to
' every ladder in tabPrograma. Toolbar buttons act on Grid, which follows the selected program
' tab; if monitoring is on, it is restarted on the new grid. Each subroutine is a TabPage holding
' one Ladder named "lad" plus the name, kept in Projeto.Rotinas under "key" plus that control name
' and shown in the tree, and ListaSubrotinas and CriaVarRotinas are rerun after every add or
' remove.
Imports System.Collections.ObjectModel
Imports System.Runtime.InteropServices
Imports System.IO.Ports
Imports CLP.modVariaveis
Imports CLP.modEnum
Imports CLP.modF_
Imports CLP.modInstrucoes
Imports CLP.modForm
Imports CLP.modMason
Imports CLP.modMaster
Imports System.Drawing.Printing
Imports System.ComponentModel.TypeDescriptor
Imports System.Drawing.Drawing2D
Imports System.ComponentModel.Design
Imports ClassLibrary1
Imports System.Drawing.Imaging
Imports System.Windows.Forms.DataVisualization.Charting
Imports CLP.modInstrucoes.strucInstrucao
Imports CLP.modF_.blocoPID
Partial Public Class frmPrincipal
    Inherits System.Windows.Forms.Form


    ' Inicialização do Form
    Private Sub frmPrincipal_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The registration check runs before any project or port setup, so the registration dialog
        ' can appear before the main window is filled.
        Registro()
        NovoProjeto(False)
        ' Must run before the tooltip below, which reads StrPortas.
        CarregaPortas()

        ' The tooltip reads StrPortas, so it shows either the joined port list or the no-ports
        ' message built in CarregaPortas.
        PropertyGrid.Enabled = False
        ToolTip1.SetToolTip(PropertyGrid, "Portas de comunicação disponíveis:" & StrPortas & ".")

        ToolTip1.Active = True
        ' The form is maximized only after all setup above is done.
        Me.WindowState = FormWindowState.Maximized

    End Sub

    ''' <summary>
    ''' Looks for the reginfo file in the startup folder with Verificao; only when that returns
    ''' False does it open frmRegistro. A Nothing result from Registrar skips the rest. Otherwise
    ''' the serial of the startup drive is stored, using the first three characters of the path as
    ''' the root (for example "C:\"), and the file is written.
    ''' </summary>
    Private Function Registro() As Boolean

        Dim Registra As New clsRegistro

        'Verifica se tem arquivo de registro
        'Se não tiver arquivo, pedir identificação
        If Registra.Verificao(Application.StartupPath & "\reginfo") = False Then

            Dim FormRegistro As New frmRegistro
            Registra = FormRegistro.Registrar()

            If Not IsNothing(Registra) Then
                'Armazena serial do HD
                Registra.HD = GetDriveSerialNumber(Application.StartupPath.Substring(0, 3))

                'Grava arquivo de registro
                If Registra.Registra(Registra, Application.StartupPath & "\reginfo") Then
                    ' Shown only when Registra reports the file was written.
                    MsgBox("Software registrado!")
                End If
            End If
        End If

    End Function

    ''' <summary>
    ''' Fills StrPortas for display and sets the default port in Config.PC.PortaSerial.
    ''' </summary>
    Private Sub CarregaPortas()

        Dim Porta As Object
        Dim MPorta As New Collection

        MPorta = ListarPortas()
        StrPortas = ""

        If MPorta.Count > 0 Then
            ' For two ports P1 and P2 the loop builds "P1, P2, ", and the Remove below cuts the
            ' last two characters to give "P1, P2".
            For Each Porta In MPorta
                StrPortas &= Porta.ToString & ", "
            Next
            StrPortas = StrPortas.Remove(StrPortas.Length - 2, 2)

        Else
            StrPortas = "Não existem portas seriais disponíveis"
        End If

        If MPorta.Count > 0 Then
            ' A VB Collection is 1-based, so Item(1) is the first port listed. With no ports,
            ' Porta_COM falls back to 0.
            Config.PC.PortaSerial.Porta_COM = MPorta.Item(1)
        Else
            Config.PC.PortaSerial.Porta_COM = 0
        End If
    End Sub

    Private Sub lstTiposDeTag_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstTiposDeTag.MouseClick
        ' Foco no grid de tags
        SelectNextControl(dtgTAgs, True, True, True, True)
        dtgTAgs.Focus()

        ' The first row's tag cell is selected only when the grid has more than one row.
        If Not dtgTAgs.RowCount <= 1 Then
            dtgTAgs.CurrentCell = dtgTAgs.Rows(0).Cells(1)        ' Seleciona Tag da 1a linha
        End If

    End Sub

    Private Sub lstTiposDeTag_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstTiposDeTag.SelectedIndexChanged

        Dim Cont As Collection
        Dim tabTemp As TabPage

        ' Nothing is reloaded when no tag type is selected.
        If lstTiposDeTag.SelectedItems.Count > 0 Then

            Cont = New Collection

            ' Collects the first control of each program tab, which is that tab's ladder, so the
            ' tag grid can be filled from every subroutine.
            For Each tabTemp In tabPrograma.TabPages
                Cont.Add(tabTemp.Controls(0))
            Next

            Carrega_DataView_Tags(dtgTAgs, lstTiposDeTag.SelectedItems.Item(0).Tag, Cont)

            ' Type 17 changes column 2 into a text field limited to 20 bytes; every other type
            ' shows it as a comment.
            If lstTiposDeTag.SelectedItems.Item(0).Tag = 17 Then
                dtgTAgs.Columns(2).HeaderText = "Texto (20 bytes)"
                dtgTAgs.Columns(2).ToolTipText = "Digite o texto para exibir na IHM. Serão armazenados somente 20 caracteres."
            Else
                dtgTAgs.Columns(2).HeaderText = "Comentário"
                dtgTAgs.Columns(2).ToolTipText = "Comentário da variável."
            End If

        End If

    End Sub

    ''' <summary>
    ''' Runs only when the row's address in column 0 is not empty. Column 2 edits go through
    ''' Tag_Editado, except for tag types 15 and 16. Column 1 edits are the variable name. An empty
    ''' result from ValidaVariavel means the name is accepted; any other text is shown to the user.
    ''' </summary>
    Private Sub dtgTAgs_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dtgTAgs.CellEndEdit

        Dim sRetorno As String
        Dim obGrid As Ladder.Ladder
        Dim tabTemp As TabPage

        ' Valida endereços
        If dtgTAgs.SelectedCells.Count() > 0 Then
            If Not dtgTAgs.Rows.Item(e.RowIndex).Cells(0).Value = "" Then

                If e.ColumnIndex = 2 Then
                    If (lstTiposDeTag.SelectedItems.Count > 0) AndAlso (lstTiposDeTag.SelectedItems.Item(0).Tag <> 15) AndAlso (lstTiposDeTag.SelectedItems.Item(0).Tag <> 16) Then
                        dtgTAgs.Rows.Item(e.RowIndex).Cells(e.ColumnIndex).Value = Tag_Editado(dtgTAgs, e.RowIndex, e.ColumnIndex)
                    End If

                ElseIf e.ColumnIndex = 1 Then
                    sRetorno = ValidaVariavel(dtgTAgs.Rows.Item(e.RowIndex).Cells(e.ColumnIndex).Value, dtgTAgs.Rows.Item(e.RowIndex).Cells(0).Value)
                    If sRetorno = "" Then
                        dtgTAgs.Rows.Item(e.RowIndex).Cells(e.ColumnIndex).Value = Tag_Editado(dtgTAgs, e.RowIndex, e.ColumnIndex)
                        'Atualiza Nome de variáveis
                        For Each tabTemp In tabPrograma.TabPages
                            ' The loop treats every control on a tab as a Ladder, so each program
                            ' tab must hold only Ladder controls, as CriaSub sets up.
                            For Each obGrid In tabTemp.Controls
                                ' Here ColumnIndex is 1, so ColumnIndex - 1 is the address column:
                                ' each ladder gets the address and its new name.
                                obGrid.AtualizaNomeVariaveis(dtgTAgs.Rows(e.RowIndex).Cells(e.ColumnIndex - 1).Value, dtgTAgs.Rows(e.RowIndex).Cells(e.ColumnIndex).Value)
                            Next
                        Next

                    Else
                        MsgBox(sRetorno, MsgBoxStyle.Information, "Aviso")
                        ' A rejected name is cleared and focus goes back to the cell. The
                        ' DataGridView indexer takes the column first, then the row.
                        dtgTAgs.Rows.Item(e.RowIndex).Cells(e.ColumnIndex).Value = ""
                        dtgTAgs.CurrentCell = dtgTAgs(e.ColumnIndex, e.RowIndex)
                    End If
                End If
            End If
        End If

    End Sub


    ''' <summary>
    ''' The zoom and drawing buttons act only on Grid, the ladder of the selected tab.
    ''' </summary>
    Private Sub tsbMaisZoom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton7.Click
        Grid.Mais_Zoom()
    End Sub

    Private Sub tsbMenosZoom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton8.Click
        Grid.Menos_Zoom()
    End Sub

    Private Sub tsbNA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbNA.Click
        ' The three symbol buttons pass codes 1, 2 and 3, each with the same second argument 1.
        Grid.Novo_Simbolo(1, 1)
    End Sub

    Private Sub tsbNF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbNF.Click
        Grid.Novo_Simbolo(2, 1)
    End Sub

    Private Sub tsbBobina_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbBobina.Click
        Grid.Novo_Simbolo(3, 1)
    End Sub

    Private Sub tsbLinha_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbLinha.Click
        Grid.Ligacao_Horizontal()
    End Sub

    Private Sub tsbLigVDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbLigVDown.Click
        Grid.Ligacao_Vertical_Abaixo()
    End Sub

    Private Sub tsbLigVUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbLigVUp.Click
        Grid.Ligacao_Vertical_Acima()
    End Sub

    Private Sub tsbNovaLinha_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbNovaLinha.Click
        Grid.Nova_Linha()
    End Sub

    Private Sub tsbInserirLinha_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbInserirLinha.Click
        Grid.Inserir_Linha()
    End Sub

    Private Sub tsbExcluirLinha_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbExcluirLinha.Click
        Grid.Excluir_Linha()
    End Sub

    Private Sub tsbInsCometario_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbInsCometario.Click
        Grid.Inserir_Comentario()
    End Sub

    Private Sub tbsApagaLigAbaixo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbsApagaLigAbaixo.Click
        Grid.Excluir_Ligacao_Vertical_Abaixo()
    End Sub

    Private Sub tsbApagaLinhaAcima_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbApagaLinhaAcima.Click
        Grid.Excluir_Ligacao_Vertical_Acima()
    End Sub

    Private Sub tbsInserirColuna_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbsInserirColuna.Click
        Grid.Inserir_Coluna()
    End Sub

    Private Sub cmbCopiar_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbCopiar.SelectedIndexChanged

        Dim obGrid As Ladder.Ladder
        Dim tabTemp As TabPage

        ' A SelectedIndex of -1 (no selection) leaves the ladders unchanged. Otherwise every
        ' ladder gets the same copy mode, and CriaSub gives new ladders the current value.
        If cmbCopiar.SelectedIndex >= 0 Then

            For Each tabTemp In tabPrograma.TabPages
                For Each obGrid In tabTemp.Controls
                    obGrid.Modo_Copia_ = cmbCopiar.SelectedIndex
                Next
            Next


        End If

    End Sub


    ' Eventos da Arvore ****************************************************************************

    ' Selecionar item da arvore de subrotinas
    Private Sub TreeView1_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect

        If Not IsNothing(TreeView1.SelectedNode) Then

            ' Level 0 allows none of add, remove or rename. Level 1 allows only add. Level 2
            ' allows remove and rename. Deeper levels leave the buttons as they were.
            If TreeView1.SelectedNode.Level = 0 Then
                btnAddSub.Enabled = False
                btnRemoveSub.Enabled = False
                btnRenomear.Enabled = False

            ElseIf TreeView1.SelectedNode.Level = 1 Then
                btnAddSub.Enabled = True
                btnRemoveSub.Enabled = False
                btnRenomear.Enabled = False

            ElseIf TreeView1.SelectedNode.Level = 2 Then
                btnAddSub.Enabled = False
                btnRemoveSub.Enabled = True
                btnRenomear.Enabled = True

            End If

        End If

    End Sub

    ' Seleciona sub
    Private Sub TreeView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TreeView1.DoubleClick

        Dim tabTemp As TabPage


        If Not IsNothing(TreeView1.SelectedNode) Then

            ' Se clicar em um sub, mostra sua tab
            tabPrincipal.SelectedTab = tabLadder
            ' Picks the program tab whose caption equals the node text. If none matches, the
            ' selected program tab does not change.
            For Each tabTemp In tabPrograma.TabPages
                If tabTemp.Text = TreeView1.SelectedNode.Text Then
                    tabPrograma.SelectedTab = tabTemp
                End If
            Next
        End If

    End Sub

    ' Clique do botão para abrir menu de adição de subrotinas
    Private Sub TreeView1_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TreeView1.NodeMouseClick

        ' The node is selected first so that a right-click acts on the node under the mouse, not
        ' on the one selected before.
        TreeView1.SelectedNode = e.Node
        If Not IsNothing(TreeView1.SelectedNode) Then

            ' Para adicionar subrotinas no nivel 1
            If e.Button = Windows.Forms.MouseButtons.Right And TreeView1.SelectedNode.Level = 1 Then

                mnuNovaSub.Show(TreeView1, New Point(e.X, e.Y))

                ' Menu de renomear e excluir subrotinas
            ElseIf e.Button = Windows.Forms.MouseButtons.Right And TreeView1.SelectedNode.Level = 2 Then

                mnuRenExclirSub.Show(TreeView1, New Point(e.X, e.Y))
            End If
        End If
    End Sub

    ''' <summary>
    ''' The menu items and the side buttons call the same add, rename and remove routines.
    ''' </summary>
    Private Sub NovaSubrotinaToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles NovaSubrotinaToolStripMenuItem.Click
        AdicionarSub()
    End Sub

    Private Sub btnAddSub_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddSub.Click
        AdicionarSub()
    End Sub

    Private Sub RenomearToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RenomearToolStripMenuItem.Click
        RenomearSub()
    End Sub

    Private Sub btnRenomear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRenomear.Click
        RenomearSub()
    End Sub

    Private Sub btnRemoveSub_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveSub.Click
        RemoverSub()
    End Sub


    Private Sub ExcliuirToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExcliuirToolStripMenuItem.Click
        RemoverSub()
    End Sub

    Private Sub tabPrograma_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles tabPrograma.SelectedIndexChanged

        ' The old grid is deselected before Grid points to the first control of the newly selected
        ' tab. loc.grid is kept pointing to the same ladder.
        If Not IsNothing(Grid) Then
            Grid.DeSelecionar()
            If tabPrograma.SelectedIndex > -1 Then
                Grid = tabPrograma.SelectedTab.Controls(0)
                Grid.Selecionar()
                loc.grid = Grid

                ' While monitoring, the timer is turned off while monitoring is stopped and
                ' restarted on the new grid, and turned on again afterwards.
                If tsbMonitorarPrograma.Checked = True Then
                    tmrMonitor.Enabled = False
                    modMonitor.PararDeMonitorar()
                    modMonitor.Monitorar(ModMaster, Grid, Variaveis)
                    tmrMonitor.Enabled = True
                End If
            End If
        End If

    End Sub

    Private Sub frmPrincipal_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' traz o foco para o grid
        If Not IsNothing(Grid) Then
            ' Focus returns to the grid only when the ladder page can take it.
            If tabLadder.CanFocus Then
                Grid.Selecionar()
            End If
        End If
    End Sub

    Private Sub frmPrincipal_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate

    End Sub


    ' Foco no grid quando seleciona tab de ladder
    Private Sub tabPrincipal_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tabPrincipal.SelectedIndexChanged

        ' Pages are told apart by their Name.
        If tabPrincipal.SelectedTab.Name = "tabLadder" Then
            If Not IsNothing(Grid) Then
                Grid.Selecionar()
            End If
        Else
            If Not IsNothing(Grid) Then
                Grid.DeSelecionar()
            End If
            ' Turning the first tag type off and then on makes SelectedIndexChanged fire even if
            ' that item was already selected, so the tag grid is reloaded. This needs at least one
            ' item in lstTiposDeTag.
            lstTiposDeTag.Items.Item(0).Selected() = False
            lstTiposDeTag.Items.Item(0).Selected() = True
        End If

    End Sub

    ''' <summary>
    ''' Handles the ForcarVariavel event that CriaSub attaches to each ladder. Only operands whose
    ''' address is not numeric and is a key in Variaveis are passed on. Those entries, plus
    ''' ModMaster and Config, go to a non-modal frmForcarVariavel.
    ''' </summary>
    Public Sub ForcarVar(ByVal var As Collection)

        Dim frmForcarVar As New frmForcarVarivel

        Dim Setar As CLP.clsOperando
        Dim SR As Integer
        Dim VarSetar As Collection

        Dim VarSR As New Collection
        VarSetar = New Collection
        SR = 0

        For Each Setar In var
            If Not IsNumeric(Setar.Endereco) AndAlso Variaveis.Contains(Setar.Endereco) Then
                VarSR.Add(Variaveis.Item(Setar.Endereco))
            End If
        Next


        frmForcarVar.Modmaster = ModMaster
        frmForcarVar.Config = Config
        frmForcarVar.Variaveis = VarSR
        frmForcarVar.Show()


    End Sub

    ''' <summary>
    ''' CriaSub removes the spaces and validates the typed name, so the raw input is passed on
    ''' unchanged.
    ''' </summary>
    Private Sub AdicionarSub()

        Dim NomeSub As String

        Dim FormAddSub As New frmNovaSub
        NomeSub = FormAddSub.NomeRotina("Nome da subrotina", "")

        'Adiciona nova Sub (Nome da Sub sem espaço em branco)
        CriaSub(NomeSub)

    End Sub

    ''' <summary>
    ''' The dialog opens with the selected node's text as the default. The rename button is enabled
    ''' only for level 2 nodes.
    ''' </summary>
    Private Sub RenomearSub()
        'Renomear uma subrotina existente

        Dim NomeSub As String
        Dim FormAddSub As New frmNovaSub
        NomeSub = FormAddSub.NomeRotina("Renomar subrotina ", TreeView1.SelectedNode.Text)

        'Renomeia a Sub existente (Nome da Sub sem espaço em branco)
        RenomeiaSub(NomeSub.Replace(" ", ""))

    End Sub

    ''' <summary>
    ''' After confirmation, looks for the ladder named "lad" plus the node text, ignoring case. It
    ''' removes that ladder's "key" entry from Projeto.Rotinas and its tab, then rebuilds the
    ''' subroutine list and the variable collection.
    ''' </summary>
    Private Sub RemoverSub()

        Dim tabTemp As TabPage
        Dim obGrid As Ladder.Ladder

        If Not IsNothing(TreeView1.SelectedNode) Then
            If MsgBox("Deseja realmente remover a subrotina " & TreeView1.SelectedNode.Text & " ?", MsgBoxStyle.YesNo, "Exclir subrotina") = MsgBoxResult.Yes Then

                For Each tabTemp In tabPrograma.TabPages
                    For Each obGrid In tabTemp.Controls
                        If UCase(obGrid.Name) = UCase("lad" & TreeView1.SelectedNode.Text) Then
                            'Removendo da Collection
                            Projeto.Rotinas.Remove("key" & obGrid.Name)
                            'Removendo a Tab
                            tabPrograma.Controls.Remove(tabTemp)

                            'Lista novamente as subrotinas
                            ListaSubrotinas()

                            'Recria Collection Variáveis de Rotinas
                            CriaVarRotinas(Subrotinas)

                            Exit For
                        End If
                    Next
                Next

                ' The tree node is removed after the search, whether or not a matching tab was
                ' found.
                TreeView1.SelectedNode.Remove()
            End If
        End If


    End Sub

    ''' <summary>
    ''' ValidaNomeSub returns "" for a valid name, "-1" to cancel without a message, and any other
    ''' text as a message to show. For "Motor 1" the code builds the name "Motor1", the ladder
    ''' "ladMotor1", the tab "tabMotor1" and the collection key "keyladMotor1".
    ''' </summary>
    Private Sub CriaSub(ByVal Nome As String)

        Dim Str As Object
        Dim obGrid As Ladder.Ladder
        Dim tabTemp As TabPage

        'Retira espaço em branco Nome
        Nome = Nome.Replace(" ", "")

        'Validando Nome
        Str = ValidaNomeSub(Nome)

        If Str = "" Then
            obGrid = New Ladder.Ladder()
            tabTemp = New TabPage()
            ' Connects the new ladder's force request to ForcarVar, so it opens the force form
            ' with its operands.
            AddHandler obGrid.ForcarVariavel, AddressOf ForcarVar


            obGrid.Name = "lad" & Nome
            ' The new ladder takes the copy mode currently chosen in cmbCopiar, like the existing
            ' ones.
            obGrid.Modo_Copia_ = cmbCopiar.SelectedIndex ' Modo de cópia

            tabTemp.Name = "tab" & Nome
            tabTemp.Controls.Add(obGrid)
            tabTemp.Text = Nome
            'Add a nova Tab
            tabPrograma.TabPages.Add(tabTemp)
            'Redimensiona o novo grid
            obGrid.Width = tabTemp.Width
            ' The size is set after the tab is added, so it copies the tab's size inside
            ' tabPrograma. The anchors below then keep the ladder filling the tab.
            obGrid.Height = tabTemp.Height
            obGrid.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
            ' Inicializar is called after the ladder has been sized.
            obGrid.Inicializar()

            ' Sub na árvore
            TreeView1.Nodes.Item(0).Nodes.Item(0).Nodes.Add(Nome)

            'Add a Collection
            Projeto.Rotinas.Add(obGrid.Name, "key" & obGrid.Name)

            'Lista novamente as subrotinas
            ListaSubrotinas()

            'Recria Collection Variáveis de Rotinas
            CriaVarRotinas(Subrotinas)

        Else
            ' "-1" means the user cancelled, so no message is shown.
            If Str = "-1" Then
                Exit Sub
            Else
                MsgBox("" & Str & "", MsgBoxStyle.Information, "Aviso")
            End If
        End If

    End Sub

End Class
