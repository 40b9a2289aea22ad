''' <summary>
''' Shows a log window with a progress bar during communication steps. ExibirStatus resets the bar
''' and, when the form lacks focus, shows it topmost and starts Timer. It then appends a timestamped
''' line. Timer_Tick moves the bar to random higher values to suggest progress, and NovaLinha
''' appends further lines. OpOk and OpErro paste an icon from ImageList1 through the clipboard,
''' which replaces whatever the clipboard held. FecharStatus stops the timer. It then fills the bar,
''' or on error leaves it at a random 40–69 with the error icon. It can clear and hide the form, and
''' it re-enables Button1, which also clears and hides the form.
''' </summary>
Public Class fmrRelatorioComm
	Dim Valor As Integer
	Dim Rnd As New System.Random
	Public Sub ExibirStatus(ByVal Texto As String)
		Valor = 0
		ProgressBar1.Value = 0
		If Not Me.Focused Then
			Timer.Interval = 300
			Timer.Enabled = True
			Me.TopMost = True
			Me.Show()
		End If
		If (Texto <> "") Then
			TextBox1.AppendText(vbCrLf & vbCrLf & Date.Now.ToLongTimeString & " " & Texto & " ")
			TextBox1.Refresh()
			Me.Refresh()
		End If
		Application.DoEvents()
		Button1.Enabled = False
	End Sub

	Public Sub NovaLinha(ByVal Texto As String)
		TextBox1.AppendText(vbCrLf & vbCrLf & Date.Now.ToLongTimeString & " " & Texto & " ")
		TextBox1.Refresh()
		Me.Refresh()
		Application.DoEvents()
	End Sub
	Public Sub OpErro()
		Clipboard.SetDataObject(ImageList1.Images.Item(0))
		TextBox1.Paste()
	End Sub
	Public Sub OpOk()
		Clipboard.SetDataObject(ImageList1.Images.Item(1))
		TextBox1.Paste()
	End Sub
	Public Sub FecharStatus(ByVal Fechar As Boolean, ByVal Erro As Boolean)
		Timer.Enabled = False
		If Not Erro Then
			ProgressBar1.Value = 100
			ProgressBar1.Refresh()
			Me.Refresh()
			Dim I As Integer
			For I = 0 To 50
				Application.DoEvents()
				System.Threading.Thread.Sleep(10)
			Next
		Else
			Randomize()
			Valor = Rnd.Next(40, 70)
			ProgressBar1.Value = Valor
			OpErro()
		End If
		If Fechar Then
			Dim I As Integer
			For I = 0 To 25
				Application.DoEvents()
				System.Threading.Thread.Sleep(10)
			Next
			TextBox1.Clear()
			Me.Hide()
		End If
		Button1.Enabled = True
	End Sub
	Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
		TextBox1.Clear()
		Me.Hide()
	End Sub

	Private Sub Timer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer.Tick
		If Valor > 99 Then
			Valor = 0
		Else
			Randomize()
			Valor = Rnd.Next(Valor, 101)
		End If
		ProgressBar1.Value = Valor
		Me.Refresh()
	End Sub

	Private Sub fmrRelatorioComm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

	End Sub
End Class
