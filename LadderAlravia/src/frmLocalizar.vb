Public Class frmLocalizar

    Private grid_ As Ladder.Ladder
    ' Index (row * Colunas + column) of the last hit; the next search starts after it, and 0 after
    ' "not found" starts again from the top.
    Private Inicio As Integer

    ''' <summary>
    ''' Ladder searched; frmPrincipal points it at the grid of the selected tab.
    ''' </summary>
    Public Property grid() As Ladder.Ladder
        Get
            Return grid_
        End Get
        Set(ByVal value As Ladder.Ladder)
            grid_ = value
            Inicio = 0
        End Set
    End Property

    ''' <summary>
    ''' Shows the find box (modeless, above the main window) for this ladder.
    ''' </summary>
    Public Sub Localizar(ByVal grid As Ladder.Ladder)
        Me.grid = grid
        If IsNothing(Owner) Then Owner = grid.FindForm()
        Show()
        Activate()
        txtValor.Focus()
    End Sub

    Private Sub btnProximo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProximo.Click
        If IsNothing(grid_) Or txtValor.Text = "" Then Exit Sub
        Inicio = grid_.Localizar(txtValor.Text, rdbEndereco.Checked, Inicio)
    End Sub

    Private Sub txtValor_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtValor.TextChanged, rdbEndereco.CheckedChanged
        Inicio = 0
    End Sub

    Private Sub btnFechar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFechar.Click
        Hide()
    End Sub

    ' The same instance serves every search, so closing by the user only hides it.
    Private Sub frmLocalizar_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Hide()
        End If
    End Sub
End Class
