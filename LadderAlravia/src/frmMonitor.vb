''' <summary>
''' Shows a periodically refreshed monitor of PLC variables: a timer reloads the tag grid, the
''' date/time box, the scan box and three communication status boxes, while a combo box offers
''' variables that can be added. Adding (button or Enter) and removing (clicking column 0 of a row)
''' go through modMonitor and, on success, rebuild both the combo list and the grid. Because each
''' reload rewrites the grid, the tick handler and the add paths save the scroll position, selected
''' row and combo focus/selection before reloading and re-apply them afterwards. The timer is
''' started by MonitorarVariaveis or Load and stopped when the form closes.
''' </summary>
Public Class frmMonitor
    Public Sub MonitorarVariaveis(ByVal Config As CLP.clsConfiguracoes)
        ' The refresh period is TempoAmostragemMonitor, so the first tick arrives one period after
        ' the form is shown.
        Timer1.Interval = TempoAmostragemMonitor
        Timer1.Enabled = True
        Show()
    End Sub

    Private Sub lstTiposDeTag_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub dtgTAgs_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dtgTAgs.CellDoubleClick

    End Sub

    Private Sub dtgTAgs_CellEndEdit(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dtgTAgs.CellEndEdit

    End Sub

    ''' <summary>
    ''' These fields carry state from the start of a tick to its end. The first holds the grid's
    ''' first displayed row, or -1 when nothing was saved.
    ''' </summary>
    Dim IgnorarEfeitoSelecaoPelaVarTickFirstRow As Integer
    Dim ComboBoxVarIsFocused As Boolean
    Dim ComboBoxVarTickSelectionStart As Integer
    Dim ComboBoxVarTickSelectionLength As Integer
    Dim DtgSelectedRow As Integer

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ''carrega a data e hora do CLP gravados na última varredura do mesmo
        If cmbVar.Focused Then

            ' When the combo has focus, only its caret and selection are kept; the grid's scroll
            ' and selection are not saved in this branch.
            ComboBoxVarIsFocused = True
            ComboBoxVarTickSelectionStart = cmbVar.SelectionStart
            ComboBoxVarTickSelectionLength = cmbVar.SelectionLength
        Else
            ComboBoxVarIsFocused = False
            ' Grid state is saved only with more than one row; -1 marks that nothing was saved,
            ' and the restore below skips it.
            If dtgTAgs.RowCount > 1 Then
                IgnorarEfeitoSelecaoPelaVarTickFirstRow = dtgTAgs.FirstDisplayedScrollingRowIndex
                If dtgTAgs.SelectedRows.Count > 0 Then
                    DtgSelectedRow = dtgTAgs.SelectedRows(0).Index
                Else
                    DtgSelectedRow = 0
                End If
            Else
                IgnorarEfeitoSelecaoPelaVarTickFirstRow = -1
            End If
        End If
        ' The reload sits between the save and the restore, so any scroll, selection or focus it
        ' changes is put back below.
        Carrega_DataView_Tags_Monitor(dtgTAgs, CLP.modEnum.enuTipos_De_Dados.Memorias_bits, True)
        TextBox1.Text = Carrega_DataHora_Monitor()
        TextBox2.Text = Carrega_Varredura_Monitor()
        TextBox3.Text = Carrega_Status_Com1()
        TextBox4.Text = Carrega_Status_Com2()
        TextBox5.Text = Carrega_Status_Com3()


        If ComboBoxVarIsFocused Then
            cmbVar.Focus()
            cmbVar.SelectionStart = ComboBoxVarTickSelectionStart
            cmbVar.SelectionLength = ComboBoxVarTickSelectionLength
        Else
            dtgTAgs.Focus()
            If dtgTAgs.RowCount > 1 AndAlso IgnorarEfeitoSelecaoPelaVarTickFirstRow >= 0 Then
                ' Both indices are clamped to the current row count, since the reload may have
                ' shortened the grid. For example, saved first row 12 and selected row 15 with 10
                ' rows now gives Min(12,9)=9 for both.
                dtgTAgs.FirstDisplayedScrollingRowIndex = Math.Min(IgnorarEfeitoSelecaoPelaVarTickFirstRow, dtgTAgs.RowCount - 1)
                dtgTAgs.Rows(Math.Min(DtgSelectedRow, dtgTAgs.RowCount - 1)).Selected = True
            End If

        End If

    End Sub

    Private Sub chkTodasVar_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
        Timer1.Enabled = False
    End Sub

    Private Sub frmMonitor_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Stopping the timer here covers every way of closing, including Button1, so no tick runs
        ' after the form starts closing.
        Timer1.Enabled = False
    End Sub

    Private Sub frmMonitor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The combo is filled once on load; afterwards it is rebuilt only after a successful add
        ' or remove.
        CarregaVar()
        Timer1.Enabled = True
    End Sub

    Sub CarregaVar()
        cmbVar.Items.Clear()
        cmbVar.AutoCompleteCustomSource.Clear()
        For Each xvar As CLP.clsVariavel In CLP.modVariaveis.Variaveis
            ' Only named variables whose Monitorar flag is False are offered, and the same names
            ' feed the autocomplete source, so typing completes against the list itself.
            If xvar.Monitorar = False And xvar.Nome <> "" Then
                cmbVar.Items.Add(xvar.Nome)
                cmbVar.AutoCompleteCustomSource.Add(xvar.Nome)
            End If
        Next
    End Sub

    Private Sub dtgTAgs_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dtgTAgs.CellContentClick
        ' Column 0 acts as the remove control, and header clicks (RowIndex -1) are ignored. A row
        ' with an empty column 1 is skipped, and the value passed to Remover_var comes from column
        ' 2.
        If e.RowIndex >= 0 And e.ColumnIndex = 0 Then
            If dtgTAgs.Item(1, e.RowIndex).Value <> "" Then
                If modMonitor.Remover_var(dtgTAgs.Item(2, e.RowIndex).Value) Then
                    CarregaVar()
                    Carrega_DataView_Tags_Monitor(dtgTAgs, CLP.modEnum.enuTipos_De_Dados.Memorias_bits, True)
                    ' After the rebuild, the combo shows the first remaining candidate, or empty
                    ' text when none remain.
                    If cmbVar.Items.Count > 0 Then
                        cmbVar.Text = CStr(cmbVar.Items(0))
                    Else
                        cmbVar.Text = ""
                    End If
                End If
            End If
        End If

    End Sub

    Private Sub btnAdicionar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdicionar.Click
        ' With no item picked (SelectedIndex -1), nothing is added.
        If cmbVar.SelectedIndex >= 0 Then
            If modMonitor.Adicionar_var(CStr(cmbVar.Items(cmbVar.SelectedIndex))) Then
                Dim VarRowIndexPOS As Integer
                Dim DtgSelectedRowPOS As Integer
                ' This is the same save as in Timer1_Tick but kept in locals. With at most one
                ' row, VarRowIndexPOS is -1 and DtgSelectedRowPOS keeps its default of 0.
                If dtgTAgs.RowCount > 1 Then
                    VarRowIndexPOS = dtgTAgs.FirstDisplayedScrollingRowIndex
                    If dtgTAgs.SelectedRows.Count > 0 Then 'selecionar o grid para qdo "adicionar" não deixar de selecionar alguma linha do cmbvar
                        DtgSelectedRowPOS = dtgTAgs.SelectedRows(0).Index
                    Else
                        DtgSelectedRowPOS = 0

                    End If

                Else
                    VarRowIndexPOS = -1
                End If

                CarregaVar()
                ' This reload passes Bits_do_sistema, while the tick and the remove path pass
                ' Memorias_bits, so the next tick reloads with Memorias_bits.
                Carrega_DataView_Tags_Monitor(dtgTAgs, CLP.modEnum.enuTipos_De_Dados.Bits_do_sistema, True)
                If cmbVar.Items.Count > 0 Then
                    cmbVar.Text = CStr(cmbVar.Items(0))
                Else
                    cmbVar.Text = ""
                End If
                ' The whole text is selected so that the next keystrokes replace the proposed
                ' name.
                cmbVar.SelectionStart = 0
                cmbVar.SelectionLength = cmbVar.Text.Length

                ' Scroll is restored only for a saved index above 0. Both 0 and -1 leave the grid
                ' where the reload put it.
                If VarRowIndexPOS > 0 Then

                    dtgTAgs.FirstDisplayedScrollingRowIndex = VarRowIndexPOS
                End If
                ' The row is reselected by its saved index, so after the reload it marks whatever
                ' variable now sits at that position.
                dtgTAgs.Rows(DtgSelectedRowPOS).Selected = True
            End If
        End If
    End Sub

    Private Sub cmbVar_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbVar.KeyUp
        ' Enter with no modifier keys runs the same add sequence as btnAdicionar_Click, so any
        ' change there must be repeated here.
        If e.KeyData = Keys.Enter Then
            If cmbVar.SelectedIndex >= 0 Then
                If modMonitor.Adicionar_var(CStr(cmbVar.Items(cmbVar.SelectedIndex))) Then
                    Dim VarRowIndexPOS As Integer
                    Dim DtgSelectedRowPOS As Integer
                    If dtgTAgs.RowCount > 1 Then
                        VarRowIndexPOS = dtgTAgs.FirstDisplayedScrollingRowIndex
                        If dtgTAgs.SelectedRows.Count > 0 Then 'selecionar o grid para qdo "adicionar" não deixar de selecionar alguma linha do cmbvar
                            DtgSelectedRowPOS = dtgTAgs.SelectedRows(0).Index
                        Else
                            DtgSelectedRowPOS = 0

                        End If

                    Else
                        VarRowIndexPOS = -1
                    End If

                    CarregaVar()
                    Carrega_DataView_Tags_Monitor(dtgTAgs, CLP.modEnum.enuTipos_De_Dados.Bits_do_sistema, True)
                    If cmbVar.Items.Count > 0 Then
                        cmbVar.Text = CStr(cmbVar.Items(0))
                    Else
                        cmbVar.Text = ""
                    End If
                    cmbVar.SelectionStart = 0
                    cmbVar.SelectionLength = cmbVar.Text.Length
                    If VarRowIndexPOS > 0 Then

                        dtgTAgs.FirstDisplayedScrollingRowIndex = VarRowIndexPOS
                    End If
                    dtgTAgs.Rows(DtgSelectedRowPOS).Selected = True
                End If
            End If
        End If
    End Sub

    Private Sub cmbVar_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmbVar.MouseDoubleClick
    End Sub

    Private Sub cmbVar_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbVar.SelectedIndexChanged
    End Sub
End Class
