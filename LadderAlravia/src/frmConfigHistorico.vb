' Edits the sampling settings for monitoring and history, and maintains the list of variables
' recorded in history. On load, the numeric controls are filled from modMonitor and modHistorico.
' After that, each change is written straight back to those modules, so there is no separate save
' step and closing the form keeps whatever was set. The grid of historic tags and the combo of
' candidate variables are rebuilt together after every successful add or remove.
Imports CLP.modVariaveis
Public Class frmConfigHistorico
    ''' <summary>
    ''' Stays False until Load runs, so any ValueChanged raised before then leaves the module
    ''' settings untouched; once True, every control edit is written back.
    ''' </summary>
    Private tagload As Boolean = False

    Private Sub frmHistorico_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Set before the controls are filled, so these assignments also pass through the
        ' ValueChanged handlers and write the same values back to the modules.
        tagload = True
        NumericUpDown1.Value = modMonitor.TempoAmostragemMonitor
        NumericUpDown4.Value = modHistorico.TempoAmostragemHistorico
        NumericUpDown2.Value = modHistorico.Amostras
        NumericUpDown3.Value = modHistorico.Timeout

        CarregaVar()
        modForm.Carrega_DataView_Tags_Historico(dtgTAgs)

    End Sub

    ''' <summary>
    ''' Refills the combo and its autocomplete list from CLP.modVariaveis.Variaveis. A variable is
    ''' offered when it has a non-empty name and is not flagged for both Grafico and Historico, so
    ''' one with only Grafico set still appears.
    ''' </summary>
    Public Sub CarregaVar()
        Dim var As CLP.clsVariavel
        cmbVar.Items.Clear()
        cmbVar.AutoCompleteCustomSource.Clear()

        For Each var In CLP.modVariaveis.Variaveis
            If (var.Grafico = False Or var.Historico = False) And var.Nome <> "" Then
                cmbVar.Items.Add(var.Nome)
                cmbVar.AutoCompleteCustomSource.Add(var.Nome)
            End If
        Next
    End Sub

    Public Sub Configurar(ByVal Config As CLP.clsConfiguracoes, ByVal owner As System.Windows.Forms.IWin32Window)
        ' Opens modally and returns only when the form closes.
        ShowDialog(owner)
    End Sub

    Private Sub dtgTAgs_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dtgTAgs.CellEndEdit
        ' Only edits in the first three columns are handed to modForm; other columns are left to
        ' the grid.
        If e.ColumnIndex = 0 Or e.ColumnIndex = 1 Or e.ColumnIndex = 2 Then _
            modForm.Tag_Editado_Historico(dtgTAgs, e.RowIndex, e.ColumnIndex)
    End Sub

    Private Sub NumericUpDown1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown1.ValueChanged
        If tagload = True Then modMonitor.TempoAmostragemMonitor = Convert.ToInt32(NumericUpDown1.Value)
    End Sub

    Private Sub NumericUpDown2_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown2.ValueChanged
        If tagload = True Then modHistorico.Amostras = Convert.ToInt64(NumericUpDown2.Value)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    Private Sub NumericUpDown4_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown4.ValueChanged
        If tagload = True Then modHistorico.TempoAmostragemHistorico = Convert.ToInt32(NumericUpDown4.Value)
    End Sub

    Private Sub NumericUpDown3_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown3.ValueChanged
        ' One control drives both timeouts, keeping history and monitor in step.
        If tagload = True Then
            modHistorico.Timeout = Convert.ToInt32(NumericUpDown3.Value)
            modMonitor.Timeout = Convert.ToInt32(NumericUpDown3.Value)
        End If
    End Sub

    Private Sub dtgTAgs_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dtgTAgs.CellContentClick
        If e.RowIndex >= 0 And e.ColumnIndex = 0 Then
            ' Removal is tried only for rows whose column 3 is filled, and the value passed is
            ' taken from column 4. Both lists are reloaded only when modHistorico reports success.
            If dtgTAgs.Item(3, e.RowIndex).Value <> "" Then
                If modHistorico.Remover_var(dtgTAgs.Item(4, e.RowIndex).Value) Then
                    modForm.Carrega_DataView_Tags_Historico(dtgTAgs)
                    CarregaVar()
                End If
            End If
        End If
    End Sub

    Private Sub btnAdicionar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdicionar.Click
        If cmbVar.SelectedIndex >= 0 Then
            If modHistorico.Adicionar_var(cmbVar.Items.Item(cmbVar.SelectedIndex)) Then
                Dim linhaant As Integer
                ' Remembers the top visible row so the view can be restored after the reload; with
                ' one row or none it uses -1.
                If dtgTAgs.RowCount > 1 Then linhaant = dtgTAgs.FirstDisplayedScrollingRowIndex Else linhaant = -1
                modForm.Carrega_DataView_Tags_Historico(dtgTAgs)
                CarregaVar()
                ' Preselects the first remaining candidate and highlights its text, so the next
                ' typed name replaces it.
                If cmbVar.Items.Count > 0 Then cmbVar.Text = cmbVar.Items.Item(0) Else cmbVar.Text = ""
                cmbVar.SelectionStart = 0
                cmbVar.SelectionLength = cmbVar.Text.Length
                ' Scrolls one row past the saved top: a saved top of 5 gives 6, and -1 gives 0.
                dtgTAgs.FirstDisplayedScrollingRowIndex = linhaant + 1
            End If
        End If
    End Sub

    Private Sub cmbVar_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbVar.KeyDown

    End Sub

    Private Sub cmbVar_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbVar.KeyUp
        ' Enter repeats the Add button's steps for the selected item.
        If e.KeyData = Keys.Enter Then
            If cmbVar.SelectedIndex >= 0 Then
                If modHistorico.Adicionar_var(cmbVar.Items.Item(cmbVar.SelectedIndex)) Then
                    Dim linhaant As Integer
                    If dtgTAgs.RowCount > 1 Then linhaant = dtgTAgs.FirstDisplayedScrollingRowIndex Else linhaant = -1
                    modForm.Carrega_DataView_Tags_Historico(dtgTAgs)
                    CarregaVar()
                    If cmbVar.Items.Count > 0 Then cmbVar.Text = cmbVar.Items.Item(0) Else cmbVar.Text = ""
                    cmbVar.SelectionStart = 0
                    cmbVar.SelectionLength = cmbVar.Text.Length
                    dtgTAgs.FirstDisplayedScrollingRowIndex = linhaant + 1
                End If
            End If
        End If
    End Sub

    Private Sub cmbVar_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmbVar.MouseDoubleClick

    End Sub

    Private Sub cmbVar_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbVar.SelectedIndexChanged

    End Sub

End Class
