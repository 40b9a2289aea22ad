''' <summary>
''' Answers the program's message boxes and modal windows while a test runs: a UI timer keeps
''' ticking inside their modal loops, records each message box's text and clicks the button
''' queued for it (by its text), or the first button when nothing is queued.
''' </summary>
Public Module Dialogos

    Public Respostas As New Queue(Of String)
    Public Mensagens As New List(Of String)
    ' A UI timer ticks only on the thread that made it, and xunit may run each test on another one.
    <ThreadStatic> Private Relogio As Timer

    Public Sub Responder(ByVal ParamArray Botoes() As String)
        For Each B In Botoes
            Respostas.Enqueue(B)
        Next
        If Relogio Is Nothing Then
            Relogio = New Timer With {.Interval = 100}
            AddHandler Relogio.Tick, AddressOf Relogio_Tick
            Relogio.Start()
        End If
    End Sub

    Private Sub Relogio_Tick(ByVal sender As Object, ByVal e As EventArgs)
        For Each F As Form In Application.OpenForms
            If F.GetType().Name = "MessageBoxForm" AndAlso F.Visible Then
                Dim Botoes = F.Controls.OfType(Of Button)().ToList()
                Dim Texto = CStr(F.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(F))
                Mensagens.Add(F.Text & ": " & Texto)
                Dim Escolha = If(Respostas.Count > 0, Respostas.Dequeue(), Nothing)
                Dim Botao = If(Escolha Is Nothing, Botoes.FirstOrDefault(), Botoes.FirstOrDefault(Function(B) B.Text.Replace("&", "") = Escolha))
                Botao.PerformClick()
                Exit For
            End If
        Next
    End Sub

End Module
