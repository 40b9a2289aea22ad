' Chooses the frame builder that matches the CPU type in the given settings, passes it the
' selected CPU, and returns the bytes that builder produces.
Partial Public Module modFrameDeConfiguracao

    ''' <summary>
    ''' The return type is Array, so callers get the Byte() back as a general Array and must cast it
    ''' to use it as bytes.
    ''' </summary>
    Public Function FrameConfiguracao(ByRef CPU As clsConfiguracoes) As Array
        Dim Retorno As Byte()

        If (CPU.CPU = enuTipoCPU.Trinium_CPU1A) Then
            Retorno = FrameTrinium(CPU.CPU_Selecionada)
        ElseIf (CPU.CPU = enuTipoCPU.Trinium_CPU1B) Then
            ' CPU1B uses the second Trinium builder.
            Retorno = FrameTrinium2(CPU.CPU_Selecionada)
        ElseIf (CPU.CPU = enuTipoCPU.ConnFLEX) Then
            ' Every listed model except the Trinium CPUs shares the FrameConflex layout.
            Retorno = FrameConflex(CPU.CPU_Selecionada)
        ElseIf (CPU.CPU = enuTipoCPU.Acti) Then
            Retorno = FrameConflex(CPU.CPU_Selecionada)
        ElseIf (CPU.CPU = enuTipoCPU.Fentum_I) Then
            Retorno = FrameConflex(CPU.CPU_Selecionada)
        ElseIf (CPU.CPU = enuTipoCPU.Fentum_II) Then
            Retorno = FrameConflex(CPU.CPU_Selecionada)
        ElseIf (CPU.CPU = enuTipoCPU.Fentum_III) Then
            Retorno = FrameConflex(CPU.CPU_Selecionada)
        End If

        ' Retorno holds Nothing when CPU.CPU matches none of the listed types.
        Return Retorno
    End Function

End Module
