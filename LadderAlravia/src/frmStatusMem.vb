Public Class frmStatusMem

    ''' <summary>
    ''' Shows the size of the compiled program (bytes = items of all frames) for the CPU model and,
    ''' where the model texts give the user program memory (8MB Conn-Flex and Fentum, 32MB Trinium;
    ''' LerModelo), the share of it that the program takes.
    ''' </summary>
    Public Sub ExibirStatusMemoria(ByVal CPU As CLP.enuTipoCPU, ByVal bytes As Integer)
        Dim Memoria As Long = 0
        Select Case CPU
            Case CLP.enuTipoCPU.ConnFLEX, CLP.enuTipoCPU.Fentum_I, CLP.enuTipoCPU.Fentum_II, CLP.enuTipoCPU.Fentum_III
                Memoria = 8L * 1024 * 1024
            Case CLP.enuTipoCPU.Trinium_CPU1A, CLP.enuTipoCPU.Trinium_CPU1B
                Memoria = 32L * 1024 * 1024
        End Select

        lblCPU.Text = "CPU: " & CPU.ToString
        lblTamanho.Text = "Tamanho do programa: " & bytes & " bytes"
        If Memoria > 0 Then
            lblUso.Text = "Memória de programa usada: " & Format(bytes / Memoria * 100, "0.000") & "% de " & Memoria \ (1024 * 1024) & "MB"
            pgbMemoria.Value = Math.Min(100, CInt(bytes / Memoria * 100))
        Else
            lblUso.Text = "Memória de programa do modelo não informada."
            pgbMemoria.Visible = False
        End If
        ShowDialog()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Close()
    End Sub
End Class
