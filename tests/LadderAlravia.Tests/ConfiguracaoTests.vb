''' <summary>
''' [config] The configuration pane: the tree selects what the PropertyGrid edits, and a row changed in
''' the grid runs the program's own PropertyValueChanged handler.
''' </summary>
Public Class ConfiguracaoTests

    ''' <summary>
    ''' Searches every level of the tree for a node whose text or name matches; First throws when
    ''' none does, and setting SelectedNode is what points the grid at the object.
    ''' </summary>
    Private Shared Sub Selecionar(ByVal Janela As LadderAlravia.frmPrincipal, ByVal Texto As String)
        Janela.trvConfig.SelectedNode = Todos(Janela.trvConfig.Nodes).First(Function(N) N.Text = Texto OrElse N.Name = Texto)
    End Sub

    Private Shared Function Todos(ByVal Nos As TreeNodeCollection) As IEnumerable(Of TreeNode)
        ' Yields each node followed by all its descendants, depth first.
        Return Nos.Cast(Of TreeNode)().SelectMany(Function(N) {N}.Concat(Todos(N.Nodes)))
    End Function

    ''' <summary>
    ''' Changes a row of the grid as a user does: the grid entry's SetValue raises PropertyValueChanged.
    ''' </summary>
    Private Shared Sub Definir(ByVal Janela As LadderAlravia.frmPrincipal, ByVal Rotulo As String, ByVal Valor As Object)
        ' The grid's rows sit under category entries, so the search climbs to the root and then
        ' looks exactly two levels down.
        Dim Item As GridItem = Janela.PropertyGrid.SelectedGridItem
        While Item.Parent IsNot Nothing : Item = Item.Parent : End While
        Item = Item.GridItems.Cast(Of GridItem)().SelectMany(Function(C) C.GridItems.Cast(Of GridItem)()).First(Function(G) G.Label = Rotulo)
        ' GridItem's Value has no setter, so SetValue is found by name on the entry's runtime
        ' type; going through it raises PropertyValueChanged as an edit does.
        Item.GetType().GetMethod("SetValue").Invoke(Item, {Valor, Nothing})
    End Sub

    ''' <summary>
    ''' ConnFLEX keeps its hybrid module in slot 0 and gets HIBRIDO_2 in slot 1; Trinium_CPU1A has
    ''' an empty slot 0 and gets ESA01.
    ''' </summary>
    <Theory>
    <InlineData(enuTipoCPU.ConnFLEX, enuTipoDeModulo.HIBRIDO_2, GetType(clsHibrido2), 16, 16, 12, 4, enuTipoDeModulo.HIBRIDO_1)>
    <InlineData(enuTipoCPU.Trinium_CPU1A, enuTipoDeModulo.ESA01, GetType(clsModuloESA1), 0, 0, 8, 4, enuTipoDeModulo.Nenhum)>
    Public Sub Module_in_slot_1_is_created_listed_counted_and_framed(Modelo As enuTipoCPU, Tipo As enuTipoDeModulo, Classe As Type, ED As Integer, SD As Integer, EA As Integer, SA As Integer, Slot0 As enuTipoDeModulo)
        Dim Janela = AbrirJanelaPrincipal()
        Try
            Janela.btnEditarConfiguracao.PerformClick()
            Selecionar(Janela, "Configurações do CLP")
            If Modelo <> enuTipoCPU.ConnFLEX Then Responder("OK") ' an unchanged row raises no event
            Definir(Janela, "CPU", Modelo)
            Selecionar(Janela, "Adicionar módulos de expansão")
            Definir(Janela, "Barramento_01", Tipo)
            Selecionar(Janela, "Configurar comunicação")
            Definir(Janela, "Velocidade COM2", "4800")
            Definir(Janela, "Velocidade COM1", "9600")
            Definir(Janela, "EnderecoCOM1", CByte(7))
            ' Queues Yes for the box that the second click of the edit button raises on leaving
            ' edit mode, keeping the changes; the next test answers No instead.
            Responder("Yes")
            Janela.btnEditarConfiguracao.PerformClick()

            Dim Config As clsConfiguracoes = Campo(Janela, "Config")
            Dim CPU = Config.CPU_Selecionada
            Assert.IsType(Classe, CPU.Modulo1)
            Assert.Equal({ED, SD, EA, SA}, {CPU.Entradas_Digitais, CPU.Saidas_Digitais, CPU.Entradas_Analogicas, CPU.Saidas_Analogicas})
            Selecionar(Janela, "Barramento_01")
            Assert.Same(CPU.Modulo1, Janela.PropertyGrid.SelectedObject)
            ' Bytes 0 to 2 are the module types of slots 0 to 2.
            Dim Frame As Byte() = FrameConfiguracao(Config)
            Assert.Equal({CByte(Slot0), CByte(Tipo), CByte(enuTipoDeModulo.Nenhum)}, Frame.Take(3))
            Assert.Equal({CByte(7), CByte(3)}, Frame.Skip(17).Take(2)) ' COM1 address 7, 9600 is rate index 3
            Assert.Equal(CByte(2), Frame(22)) ' COM2 4800 is rate index 2
        Finally
            Fechar(Janela)
        End Try
    End Sub

    <Fact>
    Public Sub Answering_No_gives_back_the_configuration_and_tree_of_before()
        Dim Janela = AbrirJanelaPrincipal()
        Try
            Janela.btnEditarConfiguracao.PerformClick()
            Selecionar(Janela, "Barramento_00")
            ' Edits are made in three places (a module filter, the CPU, and a slot of
            ' Trinium_CPU1A), and answering No must undo all of them.
            Definir(Janela, "Filtro", CUShort(9))
            Selecionar(Janela, "Configurações do CLP")
            Responder("OK")
            Definir(Janela, "CPU", enuTipoCPU.Trinium_CPU1A)
            Selecionar(Janela, "Adicionar módulos de expansão")
            Definir(Janela, "Barramento_00", enuTipoDeModulo.SD01)
            Selecionar(Janela, "Barramento_00")
            Responder("No")
            Janela.btnEditarConfiguracao.PerformClick()

            Dim Config As clsConfiguracoes = Campo(Janela, "Config")
            Assert.Same(Config.CPUConnFlex, Config.CPU_Selecionada)
            Assert.Equal(0, CInt(Config.CPU_Selecionada.Modulo0.Filtro))
            Assert.Equal(enuTipoDeModulo.Nenhum, Config.CPU1Trinium.Barramento_00)
            ' The third top-level node again lists only the ConnFLEX slot-0 module, with no node
            ' for the discarded SD01.
            Assert.Equal({"Módulo HIBRIDO1 - Barramento_00"}, Janela.trvConfig.Nodes(2).Nodes.Cast(Of TreeNode)().Select(Function(N) N.Text))
            Janela.btnEditarConfiguracao.PerformClick()
            Responder("No")
            Janela.btnEditarConfiguracao.PerformClick() ' a node is still selected to point the grid from
        Finally
            Fechar(Janela)
        End Try
    End Sub

End Class
