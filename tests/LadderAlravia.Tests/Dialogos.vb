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

    ''' <summary>
    ''' Answers the next file dialog, through the controls of Mono's FileDialog, with Caminho and,
    ''' when Tipo is given, that filter; Cancel when Caminho is Nothing. Mono's dialog starts in
    ''' the folder it last saw (kept in ~/.mono) or, when that folder is gone, on the Desktop; it
    ''' accepts no typed path while the folder it shows does not exist, so the Desktop folder is made.
    ''' </summary>
    Public Sub ResponderArquivo(ByVal Caminho As String, Optional ByVal Tipo As Integer = -1)
        IO.Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.Desktop))
        Dim Privado = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        Dim Controle = Function(D As FileDialog, Nome As String) GetType(FileDialog).GetField(Nome, Privado).GetValue(D)
        Dim RelogioArquivo As New Timer With {.Interval = 100}
        AddHandler RelogioArquivo.Tick, Sub()
                                            For Each F As Form In Application.OpenForms
                                                Dim Dono = F.GetType().GetField("owner", Privado)
                                                Dim D = If(F.Visible AndAlso Dono IsNot Nothing, TryCast(Dono.GetValue(F), FileDialog), Nothing)
                                                If D Is Nothing Then Continue For
                                                RelogioArquivo.Dispose()
                                                If Caminho Is Nothing Then CType(Controle(D, "cancelButton"), Button).PerformClick() : Exit Sub
                                                If Tipo >= 0 Then CType(Controle(D, "fileTypeComboBox"), ComboBox).SelectedIndex = Tipo
                                                CType(Controle(D, "fileNameComboBox"), ComboBox).Text = Caminho
                                                CType(Controle(D, "openSaveButton"), Button).PerformClick()
                                                Exit Sub
                                            Next
                                        End Sub
        RelogioArquivo.Start()
    End Sub

End Module
