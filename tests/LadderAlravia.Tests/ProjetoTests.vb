Imports System.Reflection
Imports LadderAlravia

''' <summary>
''' [project] Save, open, routines and variables of a project, through the main window's own
''' menus and buttons. Modal windows are answered by a UI timer (Quando).
''' </summary>
Public Class ProjetoTests

    ''' <summary>
    ''' Runs Acao once on the first visible open window that Achar accepts.
    ''' </summary>
    Private Shared Sub Quando(ByVal Achar As Func(Of Form, Boolean), ByVal Acao As Action(Of Form))
        ' This UI timer is run by any modal loop, so it can answer a dialog that the next click
        ' opens and blocks on; Quando must therefore be called before that click.
        Dim Relogio As New Timer With {.Interval = 100}
        AddHandler Relogio.Tick, Sub()
                                     Dim F = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(X) X.Visible AndAlso Achar(X))
                                     If F Is Nothing Then Exit Sub
                                     ' The timer is disposed before Acao runs so that the action
                                     ' runs at most once, even if Acao itself opens a modal loop.
                                     Relogio.Dispose()
                                     Acao(F)
                                 End Sub
        Relogio.Start()
    End Sub

    Private Shared Sub NomeDaRotina(ByVal Nome As String)
        Quando(Function(F) TypeOf F Is frmNovaSub, Sub(F)
                                                        CType(F, frmNovaSub).txtNome.Text = Nome
                                                        CType(F, frmNovaSub).btnOK.PerformClick()
                                                    End Sub)
    End Sub

    Private Shared Function Diagrama(ByVal Janela As frmPrincipal, ByVal Aba As Integer) As Ladder.Ladder
        ' The ladder is the first control of each routine tab; Aba 0 is Main.
        Return Janela.tabPrograma.TabPages(Aba).Controls(0)
    End Function

    ''' <summary>
    ''' A right click on a node of the routine tree, as the TreeView raises it.
    ''' </summary>
    Private Shared Sub Direito(ByVal Janela As frmPrincipal, ByVal No As TreeNode)
        ' Calling the protected OnNodeMouseClick raises NodeMouseClick with the right button for
        ' No, whatever node is selected.
        GetType(TreeView).GetMethod("OnNodeMouseClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Janela.TreeView1, {New TreeNodeMouseClickEventArgs(No, MouseButtons.Right, 1, 0, 0)})
    End Sub

    <Fact>
    Public Sub Saved_project_opens_in_a_new_window_with_its_routines_variables_and_configuration()
        Dim Pasta = IO.Path.Combine(IO.Path.GetTempPath(), "projeto" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(Pasta)
        ' Mensagens is cleared so that the error checks later on see only this test's messages.
        Mensagens.Clear()
        Dim Janela = AbrirJanelaPrincipal()
        Try
            NomeDaRotina("Conta")
            Janela.NovaRotinaToolStripMenuItem.PerformClick()
            ' Both contacts land at (0, 1) of their routine with no explicit selection, as the
            ' asserts after reopening confirm.
            Diagrama(Janela, 0).Novo_Simbolo(enuTipo_de_simbolo.NA, enuClasse_do_simbolo.Contato)
            Diagrama(Janela, 0).Simbolos(0, 1).Operandos(1).Endereco = "%I0"
            Diagrama(Janela, 1).Novo_Simbolo(enuTipo_de_simbolo.NF, enuClasse_do_simbolo.Contato)
            Diagrama(Janela, 1).Simbolos(0, 1).Operandos(1).Endereco = "%Q0"
            ' Column 1 of the first row is the name of %I0, which the reopened project must show
            ' as Partida.
            Janela.dtgTAgs.CurrentCell = Janela.dtgTAgs(1, 0)
            Janela.dtgTAgs.BeginEdit(True)
            Janela.dtgTAgs.EditingControl.Text = "Partida"
            Janela.dtgTAgs.EndEdit()
            ' The configuration button is clicked twice, the second time with Yes queued for its
            ' prompt; the port and CPU set on Config are what the reopened project must hold.
            Janela.btnEditarConfiguracao.PerformClick()
            Dim Config As clsConfiguracoes = Campo(Janela, "Config")
            Config.PC.PortaEthernet.Porta = 5020
            Responder("Yes")
            Janela.btnEditarConfiguracao.PerformClick()
            Config.CPU = enuTipoCPU.Trinium_CPU1A
            Quando(Function(F) TypeOf F Is frmSalvaProjeto, Sub(F)
                                                                 Dim S As frmSalvaProjeto = F
                                                                 S.txtNomeProjeto.Text = "Teste" : S.txtLocal.Text = Pasta : S.btnSalvar.PerformClick()
                                                             End Sub)
            Janela.tsbSalvar.PerformClick()
            ' Saving writes a folder named after the project holding .cfg, .prj and .var files
            ' plus one .lad per routine, named after its tab; ordinal order puts uppercase T
            ' before lowercase l.
            Assert.Equal({"Teste.cfg", "Teste.prj", "Teste.var", "ladConta.lad", "ladMain.lad"},
                         IO.Directory.GetFiles(IO.Path.Combine(Pasta, "Teste")).Select(Function(A) IO.Path.GetFileName(A)).OrderBy(Function(A) A, StringComparer.Ordinal))
            ' New from the Arquivo menu after the save, which left the focus in the ladder.
            Responder("No")
            ' New, answered No to saving, leaves only Main and the name "Sem Nome".
            Janela.NovoToolStripMenuItem.PerformClick()
            Assert.Equal({"tabMain"}, Janela.tabPrograma.TabPages.Cast(Of TabPage).Select(Function(T) T.Name))
            Assert.Equal("Sem Nome", Janela.txtNome.Text)
        Finally
            Fechar(Janela)
        End Try

        Janela = AbrirJanelaPrincipal()
        Try
            Janela.tabPrincipal.SelectedTab = Janela.tabLadder
            ' The queued No answers the save prompt that comes before the open dialog.
            Responder("No")
            ResponderArquivo(IO.Path.Combine(Pasta, "Teste", "Teste.prj"))
            Janela.tsbAbrir.PerformClick()
            Assert.Equal({"tabMain", "tabConta"}, Janela.tabPrograma.TabPages.Cast(Of TabPage).Select(Function(T) T.Name))
            Assert.Equal(enuTipo_de_simbolo.NA, Diagrama(Janela, 0).Simbolos(0, 1).Tipo)
            Assert.Equal("%I0", Diagrama(Janela, 0).Simbolos(0, 1).Operandos(1).Endereco)
            Assert.Equal("%Q0", Diagrama(Janela, 1).Simbolos(0, 1).Operandos(1).Endereco)
            ' The routine node sits two levels below the tree's root node.
            Assert.Equal("Conta", Janela.TreeView1.Nodes(0).Nodes(0).Nodes(0).Text)
            Assert.Equal("Partida", modVariaveis.Variaveis("%I0").Nome)
            Dim Config As clsConfiguracoes = Campo(Janela, "Config")
            Assert.Equal(enuTipoCPU.Trinium_CPU1A, Config.CPU)
            Assert.Equal(5020, CInt(Config.PC.PortaEthernet.Porta))
            Assert.Equal("Teste", Janela.txtNome.Text)
            Assert.DoesNotContain(Mensagens, Function(M) M.StartsWith("Erro"))

            ' A project file that holds an object of a type that no file of the program holds is
            ' refused before that object is built.
            Using Arquivo As New IO.FileStream(IO.Path.Combine(Pasta, "Teste", "Teste.prj"), IO.FileMode.Create)
                ' A BinaryFormatter stream holding an ArrayList replaces the project file.
                Dim Formatador As New Runtime.Serialization.Formatters.Binary.BinaryFormatter
                Formatador.Serialize(Arquivo, New ArrayList)
            End Using
            ' No answers the save prompt and OK the error box; the last message must name the
            ' refused type.
            Responder("No", "OK")
            ResponderArquivo(IO.Path.Combine(Pasta, "Teste", "Teste.prj"))
            Janela.tsbAbrir.PerformClick()
            Assert.Equal("Erro: Tipo não permitido no arquivo: System.Collections.ArrayList", Mensagens.Last())
        Finally
            Fechar(Janela)
            IO.Directory.Delete(Pasta, True)
        End Try
    End Sub

    <Fact>
    Public Sub A_routine_file_that_cannot_be_written_fails_the_save()
        Dim Pasta = IO.Path.Combine(IO.Path.GetTempPath(), "projeto" & Guid.NewGuid().ToString("N"))
        ' A directory created where ladMain.lad must be written makes the routine file impossible
        ' to write.
        IO.Directory.CreateDirectory(IO.Path.Combine(Pasta, "Teste", "ladMain.lad"))
        Mensagens.Clear()
        Dim Janela = AbrirJanelaPrincipal()
        Try
            Quando(Function(F) TypeOf F Is frmSalvaProjeto, Sub(F)
                                                                 Dim S As frmSalvaProjeto = F
                                                                 S.txtNomeProjeto.Text = "Teste" : S.txtLocal.Text = Pasta : S.btnSalvar.PerformClick()
                                                             End Sub)
            Responder("OK")
            Janela.tsbSalvar.PerformClick()
            ' Exactly one message, an error, and no .prj is left behind.
            Assert.StartsWith("Erro", Mensagens.Single())
            Assert.False(IO.File.Exists(IO.Path.Combine(Pasta, "Teste", "Teste.prj")))
        Finally
            Fechar(Janela)
            IO.Directory.Delete(Pasta, True)
        End Try
    End Sub

    <Fact>
    Public Sub Tree_menu_renames_and_removes_the_routine_clicked()
        Dim Janela = AbrirJanelaPrincipal()
        Try
            NomeDaRotina("A")
            Janela.NovaRotinaToolStripMenuItem.PerformClick()
            NomeDaRotina("B")
            Janela.NovaRotinaToolStripMenuItem.PerformClick()
            Dim Nos = Janela.TreeView1.Nodes(0).Nodes(0).Nodes
            ' Node 0 is selected but node 1 is right-clicked, so rename must act on the node that
            ' was clicked.
            Janela.TreeView1.SelectedNode = Nos(0)

            Direito(Janela, Nos(1))
            NomeDaRotina("C d")
            ' "C d" is stored as ladCd and tabCd, without the space.
            Janela.RenomearToolStripMenuItem.PerformClick()
            ' A routine renamed before another keeps its place, which gives its CAL index.
            Direito(Janela, Nos(0))
            NomeDaRotina("E")
            Janela.RenomearToolStripMenuItem.PerformClick()
            Dim Projeto As clsProjeto = Campo(Janela, "Projeto")
            Assert.Equal({"ladMain", "ladE", "ladCd"}, Projeto.Rotinas.Cast(Of String))
            ' The context menu opened by the right click is closed after the delete, and Yes
            ' answers the confirmation prompt.
            Direito(Janela, Nos(0))
            Responder("Yes")
            Janela.ExcliuirToolStripMenuItem.PerformClick()
            Janela.mnuRenExclirSub.Close()

            Assert.Equal({"tabMain", "tabCd"}, Janela.tabPrograma.TabPages.Cast(Of TabPage).Select(Function(T) T.Name))
            Assert.Equal({"Cd"}, Nos.Cast(Of TreeNode).Select(Function(N) N.Text))
            ' Deleting E leaves Main and Cd, in their order, across the tabs, the tree and
            ' Projeto.Rotinas.
            Assert.Equal({"ladMain", "ladCd"}, Projeto.Rotinas.Cast(Of String))
        Finally
            Fechar(Janela)
        End Try
    End Sub

    <Fact>
    Public Sub Variable_added_after_hidden_unnamed_ones_takes_a_free_address_and_can_be_deleted()
        Dim Janela = AbrirJanelaPrincipal()
        Try
            ' Tag holds the data type, so this finds the memory-bit entry of the type list.
            Dim Tipo = Janela.lstTiposDeTag.Items.Cast(Of ListViewItem).First(Function(I) I.Tag = enuTipos_De_Dados.Memorias_bits)
            Tipo.Selected = True
            For i = 1 To 7
                Janela.btnAdicionarVar.PerformClick()
            Next
            For i = 5 To 7
                modVariaveis.Variaveis("%M" & i).Nome = ""
            Next
            Tipo.Selected = False
            ' Selecting the type again rebuilds the grid, which leaves out variables whose names
            ' are empty.
            Tipo.Selected = True
            Assert.Equal(5, Janela.dtgTAgs.Rows.Count)

            ' The new variable skips %M5 to %M7, which still exist though hidden, so it becomes
            ' %M8, is named after its address without %, and goes in grid row 5.
            Janela.btnAdicionarVar.PerformClick()
            Assert.Equal("%M8", Janela.dtgTAgs(0, 5).Value)
            Assert.Equal("M8", modVariaveis.Variaveis("%M8").Nome)

            ' The current cell is set on the new row and focus is moved to the delete button
            ' before the click, so the delete acts on %M8.
            Janela.dtgTAgs.CurrentCell = Janela.dtgTAgs(1, 5)
            Janela.btnExcluirVar.Focus()
            Janela.btnExcluirVar.PerformClick()
            Assert.Equal(5, Janela.dtgTAgs.Rows.Count)
            Assert.False(modVariaveis.Variaveis.Contains("%M8"))
        Finally
            Fechar(Janela)
        End Try
    End Sub

    <Fact>
    Public Sub Cancel_on_open_keeps_the_project_editable()
        Dim Janela = AbrirJanelaPrincipal()
        Try
            Responder("No")
            ' Nothing as the file answer cancels the open dialog; after that, the NA button must
            ' still place a contact in Main.
            ResponderArquivo(Nothing)
            Janela.tsbAbrir.PerformClick()
            Janela.tsbNA.PerformClick()
            Assert.Equal(enuTipo_de_simbolo.NA, Diagrama(Janela, 0).Simbolos(0, 1).Tipo)
        Finally
            Fechar(Janela)
        End Try
    End Sub

End Class
