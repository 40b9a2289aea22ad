Partial Public Module modFrameDeConfiguracao
    ''' <summary>
    ''' Builds the configuration frame of the ConnFLEX, Acti and Fentum I, II and III CPUs. Their
    ''' classes share no base type, so CPU is read late-bound. The sections follow FrameTrinium2,
    ''' whose Ethernet settings also belong to the CPU: bus types at 0 to 15, COM1 at 16 to 19, COM2
    ''' at 20 to 23, zeros at 24 to 31, the communication module block at 32 to 59 (all zeros, as
    ''' these CPUs take no ICO01), Ethernet at 60 to 187 from InterfaceSerial.InterfaceEth (zeros
    ''' when it is Nothing), analog filters at 188 to 203, then the analog input values and the
    ''' analog output modes.
    ''' </summary>
    Private Function FrameConflex(ByVal CPU As Object) As Byte()
        Dim R(1000) As Byte
        Dim I, J, II As Integer
        Dim Modulos() As Object = {CPU.Modulo0, CPU.Modulo1, CPU.Modulo2, CPU.Modulo3, CPU.Modulo4, CPU.Modulo5, CPU.Modulo6, CPU.Modulo7,
                                   CPU.Modulo8, CPU.Modulo9, CPU.Modulo10, CPU.Modulo11, CPU.Modulo12, CPU.Modulo13, CPU.Modulo14, CPU.Modulo15}

        ' Determina os Tipos de Barramento, dos campos Barramento0_ a Barramento15_.
        For Each Tipo As Object In New Object() {CPU.Barramento0_, CPU.Barramento1_, CPU.Barramento2_, CPU.Barramento3_,
                                                 CPU.Barramento4_, CPU.Barramento5_, CPU.Barramento6_, CPU.Barramento7_,
                                                 CPU.Barramento8_, CPU.Barramento9_, CPU.Barramento10_, CPU.Barramento11_,
                                                 CPU.Barramento12_, CPU.Barramento13_, CPU.Barramento14_, CPU.Barramento15_}
            R(I) = CByte(Tipo)
            I = I + 1
        Next

        ' COM1 and COM2: interface, address, speed code, protocol. The speed code is the position
        ' in this list (1200=0 ... 57600=6); any other speed gives 0, as in the Trinium frames.
        Dim Serial As Object = CPU.InterfaceSerial
        Dim Velocidades() As Integer = {1200, 2400, 4800, 9600, 19200, 38400, 57600}
        R(I) = CByte(Serial.InterfaceCOM1_)
        R(I + 1) = CByte(Serial.EnderecoCOM1)
        R(I + 2) = Math.Max(0, Array.IndexOf(Velocidades, CInt(Serial.VelocidadeCOM1)))
        R(I + 3) = CByte(Serial.ProtocoloCOM1)
        R(I + 4) = CByte(Serial.InterfaceCOM2_)
        R(I + 5) = CByte(Serial.EnderecoCOM2)
        R(I + 6) = Math.Max(0, Array.IndexOf(Velocidades, CInt(Serial.VelocidadeCOM2)))
        R(I + 7) = CByte(Serial.ProtocoloCOM2)
        ' 8 bytes of ports, 8 zero bytes and the 28-byte module block, left at zero.
        I = I + 8 + 8 + 28

        ' Ethernet: 28 bytes of fields, then the domain (40), PPPoE ID (30) and PPPoE password
        ' (30), cut or zero-padded. With no Ethernet object the 128 bytes stay zero.
        Dim Eth As Object = Serial.InterfaceEth
        If Not IsNothing(Eth) Then
            For Each Valor As Object In New Object() {Eth.Local_IP1, Eth.Local_IP2, Eth.Local_IP3, Eth.Local_IP4,
                                                      Eth.Porta_Local \ 256, Eth.Porta_Local And 255,
                                                      Eth.Gateway_IP1, Eth.Gateway_IP2, Eth.Gateway_IP3, Eth.Gateway_IP4,
                                                      Eth.Mascara_IP1, Eth.Mascara_IP2, Eth.Mascara_IP3, Eth.Mascara_IP4,
                                                      Eth.Metodo_IP, Eth.Modo_TCP, Eth.Protocolo_Ethernet, Eth.DNS,
                                                      Eth.Servidor_IP1, Eth.Servidor_IP2, Eth.Servidor_IP3, Eth.Servidor_IP4,
                                                      Eth.Porta_Servidor \ 256, Eth.Porta_Servidor And 255,
                                                      Eth.DNS_IP1, Eth.DNS_IP2, Eth.DNS_IP3, Eth.DNS_IP4}
                R(I) = CByte(Valor)
                I = I + 1
            Next
            Dim Textos() As String = {Eth.Domínio, Eth.PPPoE_ID, Eth.Senha_PPPoE}
            Dim Tamanhos() As Integer = {40, 30, 30}
            For II = 0 To 2
                For J = 0 To Tamanhos(II) - 1
                    If J < Textos(II).Length Then R(I) = Asc(Textos(II).Substring(J, 1))
                    I = I + 1
                Next
            Next
        Else
            I = I + 128
        End If

        ' Filtros: one byte per slot, 0 when the slot is empty or has no analog inputs.
        For Each Modulo As Object In Modulos
            If Not IsNothing(Modulo) Then
                If Modulo.Entradas_Analogicas > 0 Then R(I) = CByte(Modulo.Filtro)
            End If
            I = I + 1
        Next

        ' Fundos de escala: 2 bytes per analog input, high byte first, in slot order.
        For Each Modulo As Object In Modulos
            If Not IsNothing(Modulo) Then
                J = Modulo.Entradas_Analogicas
                If J > 0 Then
                    Dim VL As UInt16() = Modulo.FEADs
                    For II = 0 To J - 1
                        R(I) = VL(II) \ 256
                        I = I + 1
                        R(I) = VL(II) And 255
                        I = I + 1
                    Next
                End If
            End If
        Next

        ' Modos das saídas analógicas: 1 byte per analog output, in slot order.
        For Each Modulo As Object In Modulos
            If Not IsNothing(Modulo) Then
                J = Modulo.Saidas_Analogicas
                If J > 0 Then
                    Dim VL As UInt16() = Modulo.ModoDAs
                    For II = 0 To J - 1
                        R(I) = VL(II)
                        I = I + 1
                    Next
                End If
            End If
        Next

        ReDim Preserve R(I - 1)
        Return R
    End Function

End Module
