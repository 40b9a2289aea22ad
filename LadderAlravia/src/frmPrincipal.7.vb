' Drives the configuration side of the main form. Choosing a tree node binds the matching
' configuration object or bus slot module to the property grid, and selecting or changing a grid
' item shows a description of the chosen CPU, module or ports in txtComentario. Changing the CPU
' or a bus module refreshes the bus, the tree and the I/O totals that ContabilizaIO stores on the
' selected CPU. btnEditarConfiguracao brackets editing: the first click snapshots Config and locks
' the rest of the form, and the second either restores that snapshot or regenerates the variables.
' The validation functions gather errors from every ladder tab into dtgDebug, and clicking a row
' there leads back to the symbol it refers to.
Partial Public Class frmPrincipal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Description texts shown in txtComentario for each CPU type. Both grid handlers pick one by
    ''' comparing Config.CPU, so a new CPU type needs a constant and a branch in each handler.
    ''' </summary>
    Const TextoConnFlex As String = "8MB memória usuário, 1,2MB memória SO, 64KB memória RAM, 2 portas serias, Modbus Mestre/Escravo, Relógio e Calendário."
    Const TextoFentumI As String = "8MB memória usuário, 1,2MB memória SO, 64KB memória RAM, 2 portas serias, Modbus Mestre/Escravo, Relógio e Calendário. 12 entradas digitais, 8 saídas digitais, 2 entradas analógicas."
    Const TextoFentumII As String = "8MB memória usuário, 1,2MB memória SO, 64KB memória RAM, 1 porta serial RS-485, 1 porta Ethernet, Modbus Mestre/Escravo. 8 entradas digitais, 4 saídas digitais, 2 entradas analógicas, 2 saídas analógicas."
    Const TextoFentumIII As String = "8MB memória usuário, 1,2MB memória SO, 64KB memória RAM, 1 porta serial RS-485, interface de RF 915MHz/500mW e 9600bps, Modbus Mestre/Escravo. 8 entradas digitais, 4 saídas digitais, 2 entradas analógicas, 2 saídas analógicas."
    Const TextoTriniumCP1 As String = "32MB FLASH usuário, 2MB Sistema Operacional, 8MB NVSRAM, COM1 Ethernet, COM2 RS232, COM3 RS485, Modbus Mestre/Escravo, Relógio e Calendário. Até 320 entradas digitais, 256 saídas digitais, 256 entradas analógicas e 192 saídas analógicas."
    Const TextoTriniumCP2 As String = "32MB FLASH Usuario, 2MB SO, 8MB RAM, 2 Seriais, 1 Ehternet, Modbus Mestre/Escravo, Relógio e Calendário."

    ''' <summary>
    ''' Descriptions of the bus expansion modules. The texts for the two hybrid modules are written
    ''' inline in the handlers instead.
    ''' </summary>
    Const TextoModuloSD01 As String = "16 saídas digitais a relé"
    Const TextoModuloED01 As String = "32 entradas digitais 24Vcc"
    Const TextoModuloESA01 As String = "12 entradas analogicas 4-20mA, 8 saídas analógicas 4-20mA"

    ''' <summary>
    ''' Runs after the user commits a value in the grid. Items are told apart only by the first
    ''' three letters of their label: "CPU" for the CPU choice, "Bar" for a bus slot module, and
    ''' anything else clears the description.
    ''' </summary>
    Private Sub PropertyGrid_PropertyValueChanged(ByVal s As Object, ByVal e As System.Windows.Forms.PropertyValueChangedEventArgs) Handles PropertyGrid.PropertyValueChanged
        ' Every grid label must be at least three characters long, or Substring throws before any
        ' branch is reached.
        Dim strTag As String = e.ChangedItem.Label.Substring(0, 3)

        If strTag = "CPU" Then
            ' The box offers only OK, so dismissing it leads into the refresh. The branches below
            ' read the CPU value the grid has just written into Config.
            If MsgBox("Atenção. A alteração da CPU pode mudar o número de entradas e saídas do CLP e também afetar as variávies.", MsgBoxStyle.Critical, "Aviso") = MsgBoxResult.Ok Then
                ' A CPU type with no branch here leaves the previous description in place rather
                ' than clearing it.
                If Config.CPU = CLP.modEnum.enuTipoCPU.ConnFLEX Then
                    txtComentario.Text = TextoConnFlex
                ElseIf Config.CPU = CLP.modEnum.enuTipoCPU.Trinium_CPU1A Then
                    txtComentario.Text = TextoTriniumCP1
                ElseIf Config.CPU = CLP.modEnum.enuTipoCPU.Trinium_CPU1B Then
                    txtComentario.Text = TextoTriniumCP2
                ElseIf Config.CPU = CLP.modEnum.enuTipoCPU.Fentum_I Then
                    txtComentario.Text = TextoFentumI
                ElseIf Config.CPU = CLP.modEnum.enuTipoCPU.Fentum_II Then
                    txtComentario.Text = TextoFentumII
                ElseIf Config.CPU = CLP.modEnum.enuTipoCPU.Fentum_III Then
                    txtComentario.Text = TextoFentumIII
                End If
                ' Order matters. The bus and tree are rebuilt for the new CPU first, so that
                ' ContabilizaIO then sums the modules as they now stand.
                AtualizaModulosBarramento()
                AtualizaModulosTreeView()
                ContabilizaIO()
            End If
        ElseIf strTag = "Bar" Then

            ' Value is an Object holding the chosen module type. Any type without a branch clears
            ' the description, but the refresh below still runs.
            If e.ChangedItem.Value = CLP.modEnum.enuTipoDeModulo.ED01 Then
                txtComentario.Text = TextoModuloED01
            ElseIf e.ChangedItem.Value = CLP.modEnum.enuTipoDeModulo.SD01 Then
                txtComentario.Text = TextoModuloSD01
            ElseIf e.ChangedItem.Value = CLP.modEnum.enuTipoDeModulo.ESA01 Then
                txtComentario.Text = TextoModuloESA01
            ElseIf e.ChangedItem.Value = CLP.modEnum.enuTipoDeModulo.HIBRIDO_1 Then
                ' Both hybrid types show identical text.
                txtComentario.Text = "8 entradas digitais 24Vcc, 8 saídas digitais a relé, 6 entradas analógicas 4-20mA, 2 saídas analógicas 4-20mA."
            ElseIf e.ChangedItem.Value = CLP.modEnum.enuTipoDeModulo.HIBRIDO_2 Then
                txtComentario.Text = "8 entradas digitais 24Vcc, 8 saídas digitais a relé, 6 entradas analógicas 4-20mA, 2 saídas analógicas 4-20mA."
            Else
                txtComentario.Text = ""
            End If

            ' This is the same refresh sequence as for a CPU change, but it runs without a
            ' confirmation prompt.
            AtualizaModulosBarramento()
            AtualizaModulosTreeView()
            ContabilizaIO()
        Else
            txtComentario.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Sums the I/O channels of the modules fitted in slots 0 to 15 into the selected CPU's counts,
    ''' which the variable table reads to offer I/O addresses. Empty slots are Nothing.
    ''' </summary>
    Private Sub ContabilizaIO()
        ' Totals start at zero on each call and overwrite the CPU's counts, so removed modules
        ' stop counting. Example: slot 0 reporting 32 digital inputs and slot 3 reporting 8 give
        ' Entradas_Digitais = 40, whatever the CPU held before.
        Dim ED, SD, EA, SA As Integer
        Dim Modulo As Object
        For i As Integer = 0 To 15
            ' Late-bound read of the properties Modulo0 to Modulo15 by name. The selected CPU
            ' object must expose all sixteen, or CallByName throws.
            Modulo = CallByName(Config.CPU_Selecionada, "Modulo" & i, CallType.Get)
            If Not IsNothing(Modulo) Then
                ' These fields are also read late-bound, so each module object must expose all
                ' four I/O count properties.
                ED += Modulo.Entradas_Digitais
                SD += Modulo.Saidas_Digitais
                EA += Modulo.Entradas_Analogicas
                SA += Modulo.Saidas_Analogicas
            End If
        Next
        Config.CPU_Selecionada.Entradas_Digitais = ED
        Config.CPU_Selecionada.Saidas_Digitais = SD
        Config.CPU_Selecionada.Entradas_Analogicas = EA
        Config.CPU_Selecionada.Saidas_Analogicas = SA
    End Sub

    ''' <summary>
    ''' Passes both the node text and its Tag. Fixed nodes are recognised by their text and bus slot
    ''' nodes by their Tag.
    ''' </summary>
    Private Sub trvConfig_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles trvConfig.AfterSelect
        SelecionaObjetoPropertyGrid(e.Node.Text, e.Node.Tag)
    End Sub

    ''' <summary>
    ''' Only shows descriptions. Unlike the value-changed handler, it triggers no refresh and asks
    ''' nothing, so moving through the grid never alters the configuration.
    ''' </summary>
    Private Sub PropertyGrid_SelectedGridItemChanged(sender As Object, e As System.Windows.Forms.SelectedGridItemChangedEventArgs) Handles PropertyGrid.SelectedGridItemChanged
        Dim strTag As String = e.NewSelection.Label.Substring(0, 3)

        If strTag = "CPU" Then
            If Config.CPU = CLP.modEnum.enuTipoCPU.ConnFLEX Then
                txtComentario.Text = TextoConnFlex
            ElseIf Config.CPU = CLP.modEnum.enuTipoCPU.Trinium_CPU1A Then
                txtComentario.Text = TextoTriniumCP1
            ElseIf Config.CPU = CLP.modEnum.enuTipoCPU.Trinium_CPU1B Then
                txtComentario.Text = TextoTriniumCP2
            ElseIf Config.CPU = CLP.modEnum.enuTipoCPU.Fentum_I Then
                txtComentario.Text = TextoFentumI
            ElseIf Config.CPU = CLP.modEnum.enuTipoCPU.Fentum_II Then
                txtComentario.Text = TextoFentumII
            ElseIf Config.CPU = CLP.modEnum.enuTipoCPU.Fentum_III Then
                txtComentario.Text = TextoFentumIII
            End If
        ElseIf strTag = "Bar" Then
            If e.NewSelection.Value = CLP.modEnum.enuTipoDeModulo.ED01 Then
                txtComentario.Text = TextoModuloED01
            ElseIf e.NewSelection.Value = CLP.modEnum.enuTipoDeModulo.SD01 Then
                txtComentario.Text = TextoModuloSD01
            ElseIf e.NewSelection.Value = CLP.modEnum.enuTipoDeModulo.ESA01 Then
                txtComentario.Text = TextoModuloESA01
            ElseIf e.NewSelection.Value = CLP.modEnum.enuTipoDeModulo.HIBRIDO_1 Then
                txtComentario.Text = "8 entradas digitais 24Vcc, 8 saídas digitais a relé, 6 entradas analógicas 4-20mA, 2 saídas analógicas 4-20mA."
            ElseIf e.NewSelection.Value = CLP.modEnum.enuTipoDeModulo.HIBRIDO_2 Then
                txtComentario.Text = "8 entradas digitais 24Vcc, 8 saídas digitais a relé, 6 entradas analógicas 4-20mA, 2 saídas analógicas 4-20mA."
            Else
                txtComentario.Text = ""
            End If

        ElseIf strTag = "Por" Then
            ' Labels beginning with "Por" show the available ports taken from StrPortas.
            txtComentario.Text = "Portas de comunicação disponíveis:" & StrPortas & "."
        Else
            txtComentario.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Chooses what the property grid edits. The text match runs first and the Tag match second, so
    ''' a node matched by both ends up showing the slot module. A node matched by neither leaves the
    ''' grid on its previous object. Tags "Barramento_00" to "Barramento_15" map one to one onto
    ''' modulo0 to modulo15.
    ''' </summary>
    Private Sub SelecionaObjetoPropertyGrid(ByVal NodeText As String, ByVal NodeTag As String)
        Select Case NodeText
            Case "Configurações do CLP"
                PropertyGrid.SelectedObject = Config
            Case "Adicionar módulos de expansão"
                PropertyGrid.SelectedObject = Config.CPU_Selecionada
            Case "Configurar comunicação"
                PropertyGrid.SelectedObject = Config.CPU_Selecionada.interfaceserial
            Case "Configurar RF"
                PropertyGrid.SelectedObject = Config.CPU_Selecionada.InterfaceSerial.interfacerf
            Case "Configurar Ethernet"
                PropertyGrid.SelectedObject = Config.CPU_Selecionada.InterfaceSerial.interfaceeth
            Case "Configurações do PC"
                PropertyGrid.SelectedObject = Config.PC
            Case "Serial"
                PropertyGrid.SelectedObject = Config.PC.PortaSerial
            Case "Ethernet"
                PropertyGrid.SelectedObject = Config.PC.PortaEthernet
            ' Selecting this node clears the grid, so nothing can be edited until a slot is
            ' chosen.
            Case "Configurar módulos de expansão"
                PropertyGrid.SelectedObject = Nothing
        End Select
        Select Case NodeTag
            Case "Barramento_00"
                ' An empty slot holds Nothing, so selecting it also leaves the grid empty.
                PropertyGrid.SelectedObject = Config.CPU_Selecionada.modulo0
            Case "Barramento_01"
                PropertyGrid.SelectedObject = Config.CPU_Selecionada.modulo1
            Case "Barramento_02"
                PropertyGrid.SelectedObject = Config.CPU_Selecionada.modulo2
            Case "Barramento_03"
                PropertyGrid.SelectedObject = Config.CPU_Selecionada.modulo3
            Case "Barramento_04"
                PropertyGrid.SelectedObject = Config.CPU_Selecionada.modulo4
            Case "Barramento_05"
                PropertyGrid.SelectedObject = Config.CPU_Selecionada.modulo5
            Case "Barramento_06"
                PropertyGrid.SelectedObject = Config.CPU_Selecionada.modulo6
            Case "Barramento_07"
                PropertyGrid.SelectedObject = Config.CPU_Selecionada.modulo7
            Case "Barramento_08"
                PropertyGrid.SelectedObject = Config.CPU_Selecionada.modulo8
            Case "Barramento_09"
                PropertyGrid.SelectedObject = Config.CPU_Selecionada.modulo9
            Case "Barramento_10"
                PropertyGrid.SelectedObject = Config.CPU_Selecionada.modulo10
            Case "Barramento_11"
                PropertyGrid.SelectedObject = Config.CPU_Selecionada.modulo11
            Case "Barramento_12"
                PropertyGrid.SelectedObject = Config.CPU_Selecionada.modulo12
            Case "Barramento_13"
                PropertyGrid.SelectedObject = Config.CPU_Selecionada.modulo13
            Case "Barramento_14"
                PropertyGrid.SelectedObject = Config.CPU_Selecionada.modulo14
            Case "Barramento_15"
                PropertyGrid.SelectedObject = Config.CPU_Selecionada.modulo15
        End Select
    End Sub

    ''' <summary>
    ''' Toggles between editing and normal mode based on the button caption. The caption is the only
    ''' record of which mode is active, so the comparison must match the literal exactly.
    ''' </summary>
    Private Sub btnEditarConfiguracao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditarConfiguracao.Click
        ' Declared Static so that the snapshot taken on the first click survives until the second
        ' click of the same edit.
        Static g As New CLP.clsConfiguracoes

        If btnEditarConfiguracao.Text = "Alterar Configuração" Then
            lstTiposDeTag.Items(15).Selected = True

            dtgTAgs.CurrentCell = dtgTAgs.Rows(0).Cells(1)

            ' The snapshot taken here is what a No answer restores.
            g = Config.Clone

            ' Everything except the property grid is locked, so the user must finish with this
            ' button before touching tags or the ladder.
            ToolStrip2.Enabled = False
            MenuStrip1.Enabled = False
            TreeView1.Enabled = False
            dtgTAgs.Enabled = False
            lstTiposDeTag.Enabled = False
            tabLadder.Hide()
            PropertyGrid.Enabled = True
            btnEditarConfiguracao.Text = "Concluir Configuração"
        Else
            btnEditarConfiguracao.Text = "Alterar Configuração"


            ' This question is asked on every finish, even if nothing was changed.
            If MsgBox("Atenção. A alteração da CPU pode mudar o número de entradas e saídas do CLP e também afetar as variávies.", MsgBoxStyle.YesNo, "Aviso") = MsgBoxResult.No Then
                'NÃO:   VOLTA CONFIGURAÇÃO ANTERIOR
                Config = g.Clone
                ' The restored Config may have a different CPU, so the memory type list is
                ' reloaded from it.
                Carrega_List_Tipos_de_Memoria(lstTiposDeTag, Config)
                ' Rebinds the grid to the current node's object in the restored Config rather than
                ' the one it was showing.
                SelecionaObjetoPropertyGrid(trvConfig.SelectedNode.Text, trvConfig.SelectedNode.Tag)
                ' The tree follows the restored modules; rebuilding a module node drops the
                ' selection, so the first node is selected again, as after opening a project.
                AtualizaModulosTreeView()
                trvConfig.SelectedNode = trvConfig.Nodes(0)
            Else
                'SIM:   CRIAS VARIÁVEIS DEFAULT
                Carrega_List_Tipos_de_Memoria(lstTiposDeTag, Config)

                ' Passes False as NovoProj, so variables are regenerated for an existing project
                ' and the tag grid is then refreshed.
                CriaVariaveis(False)
            End If

            ToolStrip2.Enabled = True
            MenuStrip1.Enabled = True
            TreeView1.Enabled = True
            dtgTAgs.Enabled = True
            lstTiposDeTag.Enabled = True
            tabLadder.Show()
            PropertyGrid.Enabled = False

            ' The same list item is selected as on entry, so the tag view returns to where editing
            ' started.
            lstTiposDeTag.Items(15).Selected = True

        End If
    End Sub

    ''' <summary>
    ''' Regenerates the variables for the selected CPU, then refreshes the tag grid for the selected
    ''' memory type. With no type selected, only the variables are rebuilt.
    ''' </summary>
    Private Sub CriaVariaveis(ByVal NovoProj As Boolean)
        CLP.modVariaveis.Cria_CriaVariaveis(Config.CPU_Selecionada, NovoProj)

        If lstTiposDeTag.SelectedItems.Count > 0 Then
            Dim ColecaoDeLadders As Collection

            Dim pgTab As TabPage

            ColecaoDeLadders = New Collection

            For Each pgTab In tabPrograma.TabPages
                ' Takes the first control of each program tab as that tab's ladder, so every tab
                ' page must hold its ladder at index 0.
                ColecaoDeLadders.Add(pgTab.Controls(0))
            Next

            Carrega_DataView_Tags(dtgTAgs, lstTiposDeTag.SelectedItems(0).Tag, ColecaoDeLadders)
        End If
    End Sub

    Private Sub dtgTAgs_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dtgTAgs.KeyDown
    End Sub

    Private Sub btnAtualizarPrograma_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' Runs variable validation on every ladder of every program tab, lists each error in dtgDebug,
    ''' and returns True only when no ladder reported any.
    ''' </summary>
    Private Function ValidaVariaveis() As Boolean
        Dim ColecaoDeErros As New Collection

        Dim pgTab As TabPage

        For Each pgTab In tabPrograma.TabPages
            ' A For Each with a typed variable casts each control, so a tab holding any control
            ' other than a Ladder makes the loop throw.
            For Each c As Ladder.Ladder In pgTab.Controls
                Dim ListaErros As New Collection

                ListaErros = Ladder.modValidacao.ValidaTodasAsVariaveis(c)

                If ListaErros.Count > 0 Then
                    ColecaoDeErros.Add(ListaErros)
                End If
            Next
        Next

        Dim msgErro As New CLP.clsErro
        For Each l As Collection In ColecaoDeErros
            For Each msgErro In l
                dtgDebug.Rows.Add("Localizar", msgErro.Erro, msgErro.SunRotina.Substring(3), msgErro.Coluna + 1, msgErro.Linha + 1, msgErro.Simbolo, msgErro.OpNome)
            Next
        Next
        If ColecaoDeErros.Count > 0 Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Lists already collected errors in dtgDebug. Unlike the Valida functions, it returns True
    ''' when there were errors. The routine name goes in unchanged, without dropping its first three
    ''' characters.
    ''' </summary>
    Private Function AdicionaErros(ByRef ListaErros As Collection) As Boolean
        For Each msgErro As CLP.clsErro In ListaErros
            dtgDebug.Rows.Add("Localizar", msgErro.Erro, msgErro.SunRotina, msgErro.Coluna + 1, msgErro.Linha + 1, msgErro.Simbolo, msgErro.OpNome)

        Next
        If ListaErros.Count > 0 Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Follows the same flow as ValidaVariaveis, but checks the connections of each ladder and
    ''' returns True only when none failed.
    ''' </summary>
    Private Function ValidaConexoes() As Boolean
        Dim ColecaoDeErros As New Collection

        Dim pgTab As TabPage

        For Each pgTab In tabPrograma.TabPages
            For Each c As Ladder.Ladder In pgTab.Controls
                Dim ListaErros As New Collection

                ListaErros = Ladder.modValidacao.ValidaTodasAsConexoes(c)

                If ListaErros.Count > 0 Then
                    ColecaoDeErros.Add(ListaErros)
                End If
            Next
        Next

        Dim msgErro As New CLP.clsErro
        For Each l As Collection In ColecaoDeErros
            For Each msgErro In l
                dtgDebug.Rows.Add("Localizar", msgErro.Erro, msgErro.SunRotina.Substring(3), msgErro.Coluna + 1, msgErro.Linha + 1, msgErro.Simbolo, msgErro.OpNome)
            Next
        Next
        If ColecaoDeErros.Count > 0 Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Fires when a cell's content is clicked. The row index check excludes the header row, whose
    ''' index is -1.
    ''' </summary>
    Private Sub dtgDebug_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dtgDebug.CellContentClick
        Dim ColecaoDeErros As New Collection

        If e.RowIndex >= 0 And e.RowIndex < dtgDebug.Rows.Count Then

            ' Switches to the ladder tab, then selects the program page whose name is "tab" plus
            ' the text in column 2.
            tabPrincipal.SelectTab(tabLadder)

            For Each pgTab As TabPage In tabPrograma.TabPages
                If pgTab.Name = "tab" & dtgDebug.Item(2, e.RowIndex).Value Then
                    tabPrograma.SelectedTab = pgTab
                    For Each l As Ladder.Ladder In pgTab.Controls
                        ' Columns 3 and 4 hold the 1-based column and line, so 1 is subtracted to
                        ' get back the indexes the ladder uses. Exit Sub stops after the first
                        ' ladder on the page.
                        l.Seleciona_Simbolo(dtgDebug.Item(3, e.RowIndex).Value - 1, dtgDebug.Item(4, e.RowIndex).Value - 1)
                        Exit Sub
                    Next
                End If
            Next

        End If

    End Sub

    ''' <summary>
    ''' Sending to the PLC is done entirely by GravarCLP.
    ''' </summary>
    Private Sub tsbEnviar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbEnviar.Click
        GravarCLP()
    End Sub


End Class
