''' <summary>
''' Tabela do histórico em gravação: data/hora e uma coluna por variável de CabecalhoHistorico, a
''' amostra mais nova em cima. Recarregada a cada período de amostragem.
''' </summary>
Public Class frmHistorico

    Private Sub frmHistorico_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        dtgHistorico.Columns.Add("colDataHora", "Data/Hora")
        For Each var As CLP.clsVariavel In modHistorico.CabecalhoHistorico
            dtgHistorico.Columns.Add("col" & var.Endereco, var.Nome)
        Next
        CarregaHistorico()
        ' TempoAmostragemHistorico is in seconds and Interval is in milliseconds, so 5 becomes
        ' 5000; a value of 0 gives an Interval of 0, which the Windows Forms timer rejects with an
        ' exception.
        Timer1.Interval = modHistorico.TempoAmostragemHistorico * 1000
        Timer1.Enabled = True
    End Sub

    Private Sub CarregaHistorico()
        Dim Tabela(,) As String = modHistorico.Historico
        ' The scroll position is read before Rows.Clear resets it, so a reload on each tick keeps
        ' the user's view.
        Dim PrimeiraLinha As Integer = dtgHistorico.FirstDisplayedScrollingRowIndex

        dtgHistorico.Rows.Clear()
        If IsNothing(Tabela) Then Exit Sub
        ' Tabela is indexed (column, row), so dimension 1 counts rows and dimension 0 counts the
        ' date/time column plus one per variable.
        For Linha As Integer = 0 To Tabela.GetUpperBound(1)
            'linhas ainda sem amostra ficam de fora
            If Tabela(0, Linha) <> " " Then
                Dim Valores(Tabela.GetUpperBound(0)) As Object
                For Coluna As Integer = 0 To Tabela.GetUpperBound(0)
                    Valores(Coluna) = Tabela(Coluna, Linha)
                Next
                dtgHistorico.Rows.Add(Valores)
            End If
        Next
        ' Index 0 needs no restore, and -1 means no rows were shown; an index past the reloaded
        ' row count is skipped.
        If PrimeiraLinha > 0 And PrimeiraLinha < dtgHistorico.RowCount Then dtgHistorico.FirstDisplayedScrollingRowIndex = PrimeiraLinha
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        CarregaHistorico()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    Private Sub frmHistorico_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Stopping the timer here keeps Tick from reloading the grid while the form closes.
        Timer1.Enabled = False
    End Sub
End Class
