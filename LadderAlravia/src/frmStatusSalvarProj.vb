''' <summary>
''' Shows a progress window while a project is saved. On load a 50 ms timer starts with the bar at
''' 10, and each tick moves the bar to a random value between the current one and 100, starting over
''' from 1 after reaching 100. Fechar stops the timer, fills the bar, pauses briefly and hides the
''' form.
''' </summary>
Public Class frmStatusSalvarProj
    Dim Valor As Integer
    Dim rnd As New Random

    Private Sub frmStatusAbrirProj_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Timer1.Interval = 50
        Me.Timer1.Enabled = True
        Valor = 10
        ProgressBar1.Value = 10
        Me.Refresh()
        Application.DoEvents()

        System.Threading.Thread.Sleep(300)
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Randomize()

        Valor = rnd.Next(Valor, 101)
        ProgressBar1.Value = Valor
        Me.Refresh()
        Application.DoEvents()

        If Valor = 100 Then
            Valor = 1
        End If

    End Sub

    Public Sub Fechar()
        Timer1.Enabled = False
        ProgressBar1.Value = 100
        Me.Refresh()
        Application.DoEvents()
        System.Threading.Thread.Sleep(300)
        Me.Refresh()

        Me.Hide()
    End Sub

End Class
