Imports System.Net
Imports System.Net.Sockets

''' <summary>
''' Starts the stand-in PLC (stubs/PlcStandIn) on a free local port and collects the lines it
''' prints; Dispose stops it.
''' </summary>
Public Class CLPSimulado
    Implements IDisposable

    ''' <summary>
    ''' Chosen by the constructor from a free loopback port; tests hand it to Abrir so the window
    ''' connects to PlcStandIn.
    ''' </summary>
    Public ReadOnly Porta As Integer
    Public ReadOnly Linhas As New List(Of String)
    Private ReadOnly Processo As Process

    Public Sub New(Optional ByVal Modelo As Integer = 1, Optional ByVal Endereco As Integer = 1)
        ' Binding port 0 lets the system pick a free loopback port, which is released at once so
        ' PlcStandIn can bind the same number.
        Dim L As New TcpListener(IPAddress.Loopback, 0)
        L.Start()
        Porta = CType(L.LocalEndpoint, IPEndPoint).Port
        L.Stop()
        Dim Exe As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "PlcStandIn.exe")
        ' PlcStandIn.exe must sit beside the test assembly; mono runs it with port, model and
        ' address as arguments, and its stdout is redirected.
        Processo = Process.Start(New ProcessStartInfo("mono", """" & Exe & """ " & Porta & " " & Modelo & " " & Endereco) With {
            .UseShellExecute = False, .RedirectStandardOutput = True})
        AddHandler Processo.OutputDataReceived, Sub(s, e)
                                                    ' Output arrives on another thread while tests read
                                                    ' through Saida, so both lock Linhas; a null Data
                                                    ' marks end of stream and is dropped.
                                                    If e.Data IsNot Nothing Then SyncLock Linhas : Linhas.Add(e.Data) : End SyncLock
                                                End Sub
        Processo.BeginOutputReadLine()
        ' The constructor returns only after PlcStandIn prints LISTENING, so a test may connect at
        ' once.
        Esperar(Function() Linhas.Any(Function(x) x.StartsWith("LISTENING")))
    End Sub

    ''' <summary>
    ''' Waits up to 10 s for a condition, keeping the UI responsive.
    ''' </summary>
    Public Shared Sub Esperar(ByVal Condicao As Func(Of Boolean))
        Dim Fim = Date.Now.AddSeconds(10)
        ' Polls every 20 ms and pumps the message loop, so the window under test keeps handling
        ' its events while the test waits.
        While Not Condicao() AndAlso Date.Now < Fim
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
        ' The condition is checked once more so that a 10 s timeout fails the test rather than
        ' returning quietly.
        Assert.True(Condicao())
    End Sub

    Public Function Saida() As String
        SyncLock Linhas
            Return String.Join(vbLf, Linhas)
        End SyncLock
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not Processo.HasExited Then Processo.Kill()
        Processo.WaitForExit()
    End Sub
End Class
