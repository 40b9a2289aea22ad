' Serializes a Trinium CPU's configuration into one flat byte frame whose fields are found only by
' their position. FrameTrinium walks the CPU object in a fixed order with a single write cursor.
' It writes sixteen bus bytes, three on-board serial ports, a 24-byte area for the ports of up to
' three ICO01 expansion modules, a 128-byte Ethernet area taken from one ICO02 module, and sixteen
' analog filter bytes. These sections have fixed sizes, so the first 200 bytes always sit at the
' same offsets. Analog input scales and analog output modes follow with module-dependent lengths,
' and the buffer is then trimmed to the bytes actually written.
Partial Public Module modFrameDeConfiguracao
#Region "Métodos"
    ''' <summary>
    ''' Builds the frame in a zero-filled 1001-byte buffer and returns it cut to the written length,
    ''' so the result is a Byte array typed as Array. CPU is only read: nothing here assigns to the
    ''' parameter or changes its modules. Every field is written in a set order, and each write is
    ''' followed by a cursor increment. Inserting, removing or reordering any write therefore shifts
    ''' every later offset in the frame.
    ''' </summary>
    Private Function FrameTrinium(ByRef CPU As clsCPU_Trinium) As Array
        ' An upper bound of 1000 gives 1001 slots, all starting at 0, which is why a slot skipped
        ' by a write still holds 0. The fixed part uses 200 of them. The variable analog sections
        ' (two bytes per analog input plus one byte per analog output, summed over all modules)
        ' must fit in the remaining 801. A write past index 1000 raises IndexOutOfRangeException.
        Dim V(1000) As Byte
        ' Index of the next free byte; after the last write it equals the frame length and is used
        ' for the final trim.
        Dim i As Integer = 0

        ' Bytes 0 to 15 hold one value per bus slot, slot 0 first, copied from Barramento0_
        ' through Barramento15_; each value must lie in 0 to 255 to be stored in a byte.
        V(i) = CPU.Barramento0_ : i += 1 'Barramento0_
        V(i) = CPU.Barramento1_ : i += 1 'Barramento1_
        V(i) = CPU.Barramento2_ : i += 1 'Barramento2_
        V(i) = CPU.Barramento3_ : i += 1 'Barramento3_
        V(i) = CPU.Barramento4_ : i += 1 'Barramento4_
        V(i) = CPU.Barramento5_ : i += 1 'Barramento5_
        V(i) = CPU.Barramento6_ : i += 1 'Barramento6_
        V(i) = CPU.Barramento7_ : i += 1 'Barramento7_
        V(i) = CPU.Barramento8_ : i += 1 'Barramento8_
        V(i) = CPU.Barramento9_ : i += 1 'Barramento9_
        V(i) = CPU.Barramento10_ : i += 1 'Barramento10_
        V(i) = CPU.Barramento11_ : i += 1 'Barramento11_
        V(i) = CPU.Barramento12_ : i += 1 'Barramento12_
        V(i) = CPU.Barramento13_ : i += 1 'Barramento13_
        V(i) = CPU.Barramento14_ : i += 1 'Barramento14_
        V(i) = CPU.Barramento15_ : i += 1 'Barramento15_

        ' Bytes 16 to 19 describe the CPU's first serial port in the order interface, address,
        ' rate code, protocol; the second and third ports below use the same four-byte layout.
        V(i) = CPU.InterfaceSerial.InterfaceCOM1_ : i += 1 'InterfaceCOM1_
        ' The address is copied unchanged into one byte, so it must already be in 0 to 255.
        V(i) = CPU.InterfaceSerial.EnderecoCOM1 : i += 1  'EnderecoCOM1
        ' The rate is matched against the text forms of seven baud rates and stored as a code from
        ' 0 to 6 in ascending order, so 19200 becomes 4 and 57600 becomes 6. A value that matches
        ' none of the cases writes nothing, so the slot keeps the buffer's initial 0, the same
        ' byte that 1200 yields.
        Select Case CPU.InterfaceSerial.VelocidadeCOM1 'VelocidadeCOM1
            Case CStr(1200)
                V(i) = 0
            Case CStr(2400)
                V(i) = 1
            Case CStr(4800)
                V(i) = 2
            Case CStr(9600)
                V(i) = 3
            Case CStr(19200)
                V(i) = 4
            Case CStr(38400)
                V(i) = 5
            Case CStr(57600)
                V(i) = 6
        End Select
        ' The cursor advances outside the Select, so the rate slot is consumed whether or not a
        ' case matched; this keeps the protocol byte and everything after it at fixed offsets.
        i += 1
        ' The protocol byte closes the first port's four bytes at offset 19.
        V(i) = CPU.InterfaceSerial.ProtocoloCOM1 : i += 1  'ProtocoloCOM1

        ' The CPU's second serial port occupies bytes 20 to 23.
        V(i) = CPU.InterfaceSerial.InterfaceCOM2_ : i += 1 'InterfaceCOM2_
        V(i) = CPU.InterfaceSerial.EnderecoCOM2 : i += 1  'EnderecoCOM2
        ' This is the same rate table as the first port; every copy of the table in this method
        ' must be kept in step if a rate is added or renumbered.
        Select Case CPU.InterfaceSerial.VelocidadeCOM2 'VelocidadeCOM2
            Case CStr(1200)
                V(i) = 0
            Case CStr(2400)
                V(i) = 1
            Case CStr(4800)
                V(i) = 2
            Case CStr(9600)
                V(i) = 3
            Case CStr(19200)
                V(i) = 4
            Case CStr(38400)
                V(i) = 5
            Case CStr(57600)
                V(i) = 6
        End Select
        ' As with the first port, the rate slot at 22 is consumed even when nothing matched, so
        ' the protocol lands at 23.
        i += 1
        V(i) = CPU.InterfaceSerial.ProtocoloCOM2 : i += 1  'ProtocoloCOM2

        ' Four zero bytes at 24 to 27 sit between the second and third ports. Dropping them would
        ' move the third port away from byte 28 and shift the whole rest of the frame by four.
        V(i) = 0 : i += 1 'Reserva
        V(i) = 0 : i += 1 'Reserva
        V(i) = 0 : i += 1 'Reserva
        V(i) = 0 : i += 1 'Reserva

        ' The CPU's third serial port occupies bytes 28 to 31; after its protocol byte the cursor
        ' is at 32, where the expansion port area begins.
        V(i) = CPU.InterfaceSerial.InterfaceCOM3_ : i += 1 'InterfaceCOM3_
        V(i) = CPU.InterfaceSerial.EnderecoCOM3 : i += 1  'EnderecoCOM3
        Select Case CPU.InterfaceSerial.VelocidadeCOM3 'VelocidadeCOM3
            Case CStr(1200)
                V(i) = 0
            Case CStr(2400)
                V(i) = 1
            Case CStr(4800)
                V(i) = 2
            Case CStr(9600)
                V(i) = 3
            Case CStr(19200)
                V(i) = 4
            Case CStr(38400)
                V(i) = 5
            Case CStr(57600)
                V(i) = 6
        End Select
        ' The third port's rate slot at 30 is always consumed; its protocol follows at 31.
        i += 1
        V(i) = CPU.InterfaceSerial.ProtocoloCOM3 : i += 1 'ProtocoloCOM3

        ' Counts the expansion serial ports written so far, two per ICO01 module. It caps the area
        ' at three modules and tells the padding loop how many empty four-byte port slots to add.
        ' The next module's first byte is therefore always at 32 plus 4 times t.
        Dim t As Integer
        t = 0

        ' Slot 0 needs no cap test because t is still 0 here; a matching module writes eight
        ' bytes, covering both of its ports.
        If CPU.Barramento_00 = enuTipoDeModulo.ICO01 Then
            ' CType to clsICO1 requires Modulo0 to hold that class or a subclass, otherwise it
            ' raises InvalidCastException. If Modulo0 holds Nothing the cast succeeds, and the
            ' first property read fails with NullReferenceException.
            Dim Aux As clsICO1 = CType(CPU.Modulo0, clsICO1)
            ' Module ports use the same order as the CPU ports (interface, address, rate code,
            ' protocol), first port then second.
            V(i) = Aux.InterfaceCOM1 : i += 1 'InterfaceCOM1
            V(i) = Aux.EnderecoCOM1 : i += 1  'EnderecoCOM1
            ' This uses the same seven-entry rate table, with 0 left in the slot when no rate
            ' matches.
            Select Case Aux.VelocidadeCOM1 'VelocidadeCOM1
                Case CStr(1200)
                    V(i) = 0
                Case CStr(2400)
                    V(i) = 1
                Case CStr(4800)
                    V(i) = 2
                Case CStr(9600)
                    V(i) = 3
                Case CStr(19200)
                    V(i) = 4
                Case CStr(38400)
                    V(i) = 5
                Case CStr(57600)
                    V(i) = 6
            End Select
            i += 1
            ' After the first port's protocol, the second port's four bytes follow directly with
            ' no separator.
            V(i) = Aux.ProtocoloCOM1 : i += 1  'ProtocoloCOM1
            V(i) = Aux.InterfaceCOM2 : i += 1 'InterfaceCOM2_
            V(i) = Aux.EnderecoCOM2 : i += 1  'EnderecoCOM2
            Select Case Aux.VelocidadeCOM2 'VelocidadeCOM2
                Case CStr(1200)
                    V(i) = 0
                Case CStr(2400)
                    V(i) = 1
                Case CStr(4800)
                    V(i) = 2
                Case CStr(9600)
                    V(i) = 3
                Case CStr(19200)
                    V(i) = 4
                Case CStr(38400)
                    V(i) = 5
                Case CStr(57600)
                    V(i) = 6
            End Select
            ' The cursor moves past the second rate slot regardless of a match, so a module block
            ' is always exactly eight bytes.
            i += 1
            V(i) = Aux.ProtocoloCOM2 : i += 1  'ProtocoloCOM2

            ' Two ports are recorded here. With modules only in slots 0 and 2, t goes from 0 to 2
            ' to 4, and their bytes occupy 32 to 39 and 40 to 47.
            t += 2
        End If

        ' Slot 1 also skips the cap test, since t is at most 2 when it is reached.
        If CPU.Barramento_01 = enuTipoDeModulo.ICO01 Then
            ' This cast has the same class requirement as slot 0, applied to Modulo1.
            Dim Aux As clsICO1 = CType(CPU.Modulo1, clsICO1)
            V(i) = Aux.InterfaceCOM1 : i += 1 'InterfaceCOM1
            V(i) = Aux.EnderecoCOM1 : i += 1  'EnderecoCOM1
            Select Case Aux.VelocidadeCOM1 'VelocidadeCOM1
                Case CStr(1200)
                    V(i) = 0
                Case CStr(2400)
                    V(i) = 1
                Case CStr(4800)
                    V(i) = 2
                Case CStr(9600)
                    V(i) = 3
                Case CStr(19200)
                    V(i) = 4
                Case CStr(38400)
                    V(i) = 5
                Case CStr(57600)
                    V(i) = 6
            End Select
            i += 1
            V(i) = Aux.ProtocoloCOM1 : i += 1  'ProtocoloCOM1
            V(i) = Aux.InterfaceCOM2 : i += 1 'InterfaceCOM2_
            V(i) = Aux.EnderecoCOM2 : i += 1  'EnderecoCOM2
            Select Case Aux.VelocidadeCOM2 'VelocidadeCOM2
                Case CStr(1200)
                    V(i) = 0
                Case CStr(2400)
                    V(i) = 1
                Case CStr(4800)
                    V(i) = 2
                Case CStr(9600)
                    V(i) = 3
                Case CStr(19200)
                    V(i) = 4
                Case CStr(38400)
                    V(i) = 5
                Case CStr(57600)
                    V(i) = 6
            End Select
            i += 1
            V(i) = Aux.ProtocoloCOM2 : i += 1  'ProtocoloCOM2

            ' If slots 0 and 1 both hold ICO01 modules, t is 4 here and this module's bytes sat at
            ' 40 to 47.
            t += 2
        End If

        ' Slot 2 is reached with t at most 4, so even three modules in slots 0 to 2 stay within
        ' the six-port area.
        If CPU.Barramento_02 = enuTipoDeModulo.ICO01 Then
            Dim Aux As clsICO1 = CType(CPU.Modulo2, clsICO1)
            V(i) = Aux.InterfaceCOM1 : i += 1 'InterfaceCOM1
            V(i) = Aux.EnderecoCOM1 : i += 1  'EnderecoCOM1
            Select Case Aux.VelocidadeCOM1 'VelocidadeCOM1
                Case CStr(1200)
                    V(i) = 0
                Case CStr(2400)
                    V(i) = 1
                Case CStr(4800)
                    V(i) = 2
                Case CStr(9600)
                    V(i) = 3
                Case CStr(19200)
                    V(i) = 4
                Case CStr(38400)
                    V(i) = 5
                Case CStr(57600)
                    V(i) = 6
            End Select
            i += 1
            V(i) = Aux.ProtocoloCOM1 : i += 1  'ProtocoloCOM1
            V(i) = Aux.InterfaceCOM2 : i += 1 'InterfaceCOM2_
            V(i) = Aux.EnderecoCOM2 : i += 1  'EnderecoCOM2
            Select Case Aux.VelocidadeCOM2 'VelocidadeCOM2
                Case CStr(1200)
                    V(i) = 0
                Case CStr(2400)
                    V(i) = 1
                Case CStr(4800)
                    V(i) = 2
                Case CStr(9600)
                    V(i) = 3
                Case CStr(19200)
                    V(i) = 4
                Case CStr(38400)
                    V(i) = 5
                Case CStr(57600)
                    V(i) = 6
            End Select
            i += 1
            V(i) = Aux.ProtocoloCOM2 : i += 1  'ProtocoloCOM2

            ' After this increment t can be 6, the value that blocks every later slot.
            t += 2
        End If

        ' From slot 3 on, a module is written only while t is below 5, that is while t is 0, 2 or
        ' 4. Because t grows by 2, only the first three ICO01 modules in slot order are written.
        ' For example, with modules in slots 1, 4, 9 and 12, the first three are serialized and
        ' slot 12 adds nothing.
        If CPU.Barramento_03 = enuTipoDeModulo.ICO01 And t < 5 Then
            Dim Aux As clsICO1 = CType(CPU.Modulo3, clsICO1)
            V(i) = Aux.InterfaceCOM1 : i += 1 'InterfaceCOM1
            V(i) = Aux.EnderecoCOM1 : i += 1  'EnderecoCOM1
            Select Case Aux.VelocidadeCOM1 'VelocidadeCOM1
                Case CStr(1200)
                    V(i) = 0
                Case CStr(2400)
                    V(i) = 1
                Case CStr(4800)
                    V(i) = 2
                Case CStr(9600)
                    V(i) = 3
                Case CStr(19200)
                    V(i) = 4
                Case CStr(38400)
                    V(i) = 5
                Case CStr(57600)
                    V(i) = 6
            End Select
            i += 1
            V(i) = Aux.ProtocoloCOM1 : i += 1  'ProtocoloCOM1
            V(i) = Aux.InterfaceCOM2 : i += 1 'InterfaceCOM2_
            V(i) = Aux.EnderecoCOM2 : i += 1  'EnderecoCOM2
            Select Case Aux.VelocidadeCOM2 'VelocidadeCOM2
                Case CStr(1200)
                    V(i) = 0
                Case CStr(2400)
                    V(i) = 1
                Case CStr(4800)
                    V(i) = 2
                Case CStr(9600)
                    V(i) = 3
                Case CStr(19200)
                    V(i) = 4
                Case CStr(38400)
                    V(i) = 5
                Case CStr(57600)
                    V(i) = 6
            End Select
            i += 1
            V(i) = Aux.ProtocoloCOM2 : i += 1  'ProtocoloCOM2

            ' Once a module counted here brings t to 6, the tests for slots 4 to 15 all fail.
            t += 2
        End If

        ' Slot 4 uses the same eight-byte block and cap; with one module already written it lands
        ' at bytes 40 to 47.
        If CPU.Barramento_04 = enuTipoDeModulo.ICO01 And t < 5 Then
            Dim Aux As clsICO1 = CType(CPU.Modulo4, clsICO1)
            V(i) = Aux.InterfaceCOM1 : i += 1 'InterfaceCOM1
            V(i) = Aux.EnderecoCOM1 : i += 1  'EnderecoCOM1
            Select Case Aux.VelocidadeCOM1 'VelocidadeCOM1
                Case CStr(1200)
                    V(i) = 0
                Case CStr(2400)
                    V(i) = 1
                Case CStr(4800)
                    V(i) = 2
                Case CStr(9600)
                    V(i) = 3
                Case CStr(19200)
                    V(i) = 4
                Case CStr(38400)
                    V(i) = 5
                Case CStr(57600)
                    V(i) = 6
            End Select
            i += 1
            V(i) = Aux.ProtocoloCOM1 : i += 1  'ProtocoloCOM1
            V(i) = Aux.InterfaceCOM2 : i += 1 'InterfaceCOM2_
            V(i) = Aux.EnderecoCOM2 : i += 1  'EnderecoCOM2
            Select Case Aux.VelocidadeCOM2 'VelocidadeCOM2
                Case CStr(1200)
                    V(i) = 0
                Case CStr(2400)
                    V(i) = 1
                Case CStr(4800)
                    V(i) = 2
                Case CStr(9600)
                    V(i) = 3
                Case CStr(19200)
                    V(i) = 4
                Case CStr(38400)
                    V(i) = 5
                Case CStr(57600)
                    V(i) = 6
            End Select
            i += 1
            V(i) = Aux.ProtocoloCOM2 : i += 1  'ProtocoloCOM2

            ' The count rises only after both ports are written, so the cap test for the next slot
            ' sees this module.
            t += 2
        End If

        ' Slot 5 follows the same rule; if t is 4 on arrival, this module goes to bytes 48 to 55,
        ' the last room in the area.
        If CPU.Barramento_05 = enuTipoDeModulo.ICO01 And t < 5 Then
            Dim Aux As clsICO1 = CType(CPU.Modulo5, clsICO1)
            V(i) = Aux.InterfaceCOM1 : i += 1 'InterfaceCOM1
            V(i) = Aux.EnderecoCOM1 : i += 1  'EnderecoCOM1
            Select Case Aux.VelocidadeCOM1 'VelocidadeCOM1
                Case CStr(1200)
                    V(i) = 0
                Case CStr(2400)
                    V(i) = 1
                Case CStr(4800)
                    V(i) = 2
                Case CStr(9600)
                    V(i) = 3
                Case CStr(19200)
                    V(i) = 4
                Case CStr(38400)
                    V(i) = 5
                Case CStr(57600)
                    V(i) = 6
            End Select
            i += 1
            V(i) = Aux.ProtocoloCOM1 : i += 1  'ProtocoloCOM1
            V(i) = Aux.InterfaceCOM2 : i += 1 'InterfaceCOM2_
            V(i) = Aux.EnderecoCOM2 : i += 1  'EnderecoCOM2
            Select Case Aux.VelocidadeCOM2 'VelocidadeCOM2
                Case CStr(1200)
                    V(i) = 0
                Case CStr(2400)
                    V(i) = 1
                Case CStr(4800)
                    V(i) = 2
                Case CStr(9600)
                    V(i) = 3
                Case CStr(19200)
                    V(i) = 4
                Case CStr(38400)
                    V(i) = 5
                Case CStr(57600)
                    V(i) = 6
            End Select
            i += 1
            V(i) = Aux.ProtocoloCOM2 : i += 1  'ProtocoloCOM2

            t += 2
        End If

        ' For slot 6, the cast and reads run only when the bus type is ICO01 and fewer than three
        ' modules have been written.
        If CPU.Barramento_06 = enuTipoDeModulo.ICO01 And t < 5 Then
            Dim Aux As clsICO1 = CType(CPU.Modulo6, clsICO1)
            V(i) = Aux.InterfaceCOM1 : i += 1 'InterfaceCOM1
            V(i) = Aux.EnderecoCOM1 : i += 1  'EnderecoCOM1
            Select Case Aux.VelocidadeCOM1 'VelocidadeCOM1
                Case CStr(1200)
                    V(i) = 0
                Case CStr(2400)
                    V(i) = 1
                Case CStr(4800)
                    V(i) = 2
                Case CStr(9600)
                    V(i) = 3
                Case CStr(19200)
                    V(i) = 4
                Case CStr(38400)
                    V(i) = 5
                Case CStr(57600)
                    V(i) = 6
            End Select
            i += 1
            V(i) = Aux.ProtocoloCOM1 : i += 1  'ProtocoloCOM1
            V(i) = Aux.InterfaceCOM2 : i += 1 'InterfaceCOM2_
            V(i) = Aux.EnderecoCOM2 : i += 1  'EnderecoCOM2
            Select Case Aux.VelocidadeCOM2 'VelocidadeCOM2
                Case CStr(1200)
                    V(i) = 0
                Case CStr(2400)
                    V(i) = 1
                Case CStr(4800)
                    V(i) = 2
                Case CStr(9600)
                    V(i) = 3
                Case CStr(19200)
                    V(i) = 4
                Case CStr(38400)
                    V(i) = 5
                Case CStr(57600)
                    V(i) = 6
            End Select
            i += 1
            V(i) = Aux.ProtocoloCOM2 : i += 1  'ProtocoloCOM2

            t += 2
        End If

        ' For slot 7, a module beyond the third is not read at all and leaves t unchanged.
        If CPU.Barramento_07 = enuTipoDeModulo.ICO01 And t < 5 Then
            Dim Aux As clsICO1 = CType(CPU.Modulo7, clsICO1)
            V(i) = Aux.InterfaceCOM1 : i += 1 'InterfaceCOM1
            V(i) = Aux.EnderecoCOM1 : i += 1  'EnderecoCOM1
            Select Case Aux.VelocidadeCOM1 'VelocidadeCOM1
                Case CStr(1200)
                    V(i) = 0
                Case CStr(2400)
                    V(i) = 1
                Case CStr(4800)
                    V(i) = 2
                Case CStr(9600)
                    V(i) = 3
                Case CStr(19200)
                    V(i) = 4
                Case CStr(38400)
                    V(i) = 5
                Case CStr(57600)
                    V(i) = 6
            End Select
            i += 1
            V(i) = Aux.ProtocoloCOM1 : i += 1  'ProtocoloCOM1
            V(i) = Aux.InterfaceCOM2 : i += 1 'InterfaceCOM2_
            V(i) = Aux.EnderecoCOM2 : i += 1  'EnderecoCOM2
            Select Case Aux.VelocidadeCOM2 'VelocidadeCOM2
                Case CStr(1200)
                    V(i) = 0
                Case CStr(2400)
                    V(i) = 1
                Case CStr(4800)
                    V(i) = 2
                Case CStr(9600)
                    V(i) = 3
                Case CStr(19200)
                    V(i) = 4
                Case CStr(38400)
                    V(i) = 5
                Case CStr(57600)
                    V(i) = 6
            End Select
            i += 1
            V(i) = Aux.ProtocoloCOM2 : i += 1  'ProtocoloCOM2

            t += 2
        End If

        ' Slot 8's bytes begin at 32, 40 or 48, depending on how many modules were written in
        ' lower slots.
        If CPU.Barramento_08 = enuTipoDeModulo.ICO01 And t < 5 Then
            Dim Aux As clsICO1 = CType(CPU.Modulo8, clsICO1)
            V(i) = Aux.InterfaceCOM1 : i += 1 'InterfaceCOM1
            V(i) = Aux.EnderecoCOM1 : i += 1  'EnderecoCOM1
            Select Case Aux.VelocidadeCOM1 'VelocidadeCOM1
                Case CStr(1200)
                    V(i) = 0
                Case CStr(2400)
                    V(i) = 1
                Case CStr(4800)
                    V(i) = 2
                Case CStr(9600)
                    V(i) = 3
                Case CStr(19200)
                    V(i) = 4
                Case CStr(38400)
                    V(i) = 5
                Case CStr(57600)
                    V(i) = 6
            End Select
            i += 1
            V(i) = Aux.ProtocoloCOM1 : i += 1  'ProtocoloCOM1
            V(i) = Aux.InterfaceCOM2 : i += 1 'InterfaceCOM2_
            V(i) = Aux.EnderecoCOM2 : i += 1  'EnderecoCOM2
            Select Case Aux.VelocidadeCOM2 'VelocidadeCOM2
                Case CStr(1200)
                    V(i) = 0
                Case CStr(2400)
                    V(i) = 1
                Case CStr(4800)
                    V(i) = 2
                Case CStr(9600)
                    V(i) = 3
                Case CStr(19200)
                    V(i) = 4
                Case CStr(38400)
                    V(i) = 5
                Case CStr(57600)
                    V(i) = 6
            End Select
            i += 1
            V(i) = Aux.ProtocoloCOM2 : i += 1  'ProtocoloCOM2

            t += 2
        End If

        ' Slot 9 uses the same eight-byte block and cap test.
        If CPU.Barramento_09 = enuTipoDeModulo.ICO01 And t < 5 Then
            Dim Aux As clsICO1 = CType(CPU.Modulo9, clsICO1)
            V(i) = Aux.InterfaceCOM1 : i += 1 'InterfaceCOM1
            V(i) = Aux.EnderecoCOM1 : i += 1  'EnderecoCOM1
            Select Case Aux.VelocidadeCOM1 'VelocidadeCOM1
                Case CStr(1200)
                    V(i) = 0
                Case CStr(2400)
                    V(i) = 1
                Case CStr(4800)
                    V(i) = 2
                Case CStr(9600)
                    V(i) = 3
                Case CStr(19200)
                    V(i) = 4
                Case CStr(38400)
                    V(i) = 5
                Case CStr(57600)
                    V(i) = 6
            End Select
            i += 1
            V(i) = Aux.ProtocoloCOM1 : i += 1  'ProtocoloCOM1
            V(i) = Aux.InterfaceCOM2 : i += 1 'InterfaceCOM2_
            V(i) = Aux.EnderecoCOM2 : i += 1  'EnderecoCOM2
            Select Case Aux.VelocidadeCOM2 'VelocidadeCOM2
                Case CStr(1200)
                    V(i) = 0
                Case CStr(2400)
                    V(i) = 1
                Case CStr(4800)
                    V(i) = 2
                Case CStr(9600)
                    V(i) = 3
                Case CStr(19200)
                    V(i) = 4
                Case CStr(38400)
                    V(i) = 5
                Case CStr(57600)
                    V(i) = 6
            End Select
            i += 1
            V(i) = Aux.ProtocoloCOM2 : i += 1  'ProtocoloCOM2

            t += 2
        End If

        ' For slot 10, Modulo10 must be a clsICO1 whenever its bus type reads ICO01 and the cap
        ' allows it.
        If CPU.Barramento_10 = enuTipoDeModulo.ICO01 And t < 5 Then
            Dim Aux As clsICO1 = CType(CPU.Modulo10, clsICO1)
            V(i) = Aux.InterfaceCOM1 : i += 1 'InterfaceCOM1
            V(i) = Aux.EnderecoCOM1 : i += 1  'EnderecoCOM1
            Select Case Aux.VelocidadeCOM1 'VelocidadeCOM1
                Case CStr(1200)
                    V(i) = 0
                Case CStr(2400)
                    V(i) = 1
                Case CStr(4800)
                    V(i) = 2
                Case CStr(9600)
                    V(i) = 3
                Case CStr(19200)
                    V(i) = 4
                Case CStr(38400)
                    V(i) = 5
                Case CStr(57600)
                    V(i) = 6
            End Select
            i += 1
            V(i) = Aux.ProtocoloCOM1 : i += 1  'ProtocoloCOM1
            V(i) = Aux.InterfaceCOM2 : i += 1 'InterfaceCOM2_
            V(i) = Aux.EnderecoCOM2 : i += 1  'EnderecoCOM2
            Select Case Aux.VelocidadeCOM2 'VelocidadeCOM2
                Case CStr(1200)
                    V(i) = 0
                Case CStr(2400)
                    V(i) = 1
                Case CStr(4800)
                    V(i) = 2
                Case CStr(9600)
                    V(i) = 3
                Case CStr(19200)
                    V(i) = 4
                Case CStr(38400)
                    V(i) = 5
                Case CStr(57600)
                    V(i) = 6
            End Select
            i += 1
            V(i) = Aux.ProtocoloCOM2 : i += 1  'ProtocoloCOM2

            t += 2
        End If

        ' Slot 11 uses the same block; its position depends only on how many ICO01 modules precede
        ' it.
        If CPU.Barramento_11 = enuTipoDeModulo.ICO01 And t < 5 Then
            Dim Aux As clsICO1 = CType(CPU.Modulo11, clsICO1)
            V(i) = Aux.InterfaceCOM1 : i += 1 'InterfaceCOM1
            V(i) = Aux.EnderecoCOM1 : i += 1  'EnderecoCOM1
            Select Case Aux.VelocidadeCOM1 'VelocidadeCOM1
                Case CStr(1200)
                    V(i) = 0
                Case CStr(2400)
                    V(i) = 1
                Case CStr(4800)
                    V(i) = 2
                Case CStr(9600)
                    V(i) = 3
                Case CStr(19200)
                    V(i) = 4
                Case CStr(38400)
                    V(i) = 5
                Case CStr(57600)
                    V(i) = 6
            End Select
            i += 1
            V(i) = Aux.ProtocoloCOM1 : i += 1  'ProtocoloCOM1
            V(i) = Aux.InterfaceCOM2 : i += 1 'InterfaceCOM2_
            V(i) = Aux.EnderecoCOM2 : i += 1  'EnderecoCOM2
            Select Case Aux.VelocidadeCOM2 'VelocidadeCOM2
                Case CStr(1200)
                    V(i) = 0
                Case CStr(2400)
                    V(i) = 1
                Case CStr(4800)
                    V(i) = 2
                Case CStr(9600)
                    V(i) = 3
                Case CStr(19200)
                    V(i) = 4
                Case CStr(38400)
                    V(i) = 5
                Case CStr(57600)
                    V(i) = 6
            End Select
            i += 1
            V(i) = Aux.ProtocoloCOM2 : i += 1  'ProtocoloCOM2

            t += 2
        End If

        ' Slot 12 uses the same block and cap test.
        If CPU.Barramento_12 = enuTipoDeModulo.ICO01 And t < 5 Then
            Dim Aux As clsICO1 = CType(CPU.Modulo12, clsICO1)
            V(i) = Aux.InterfaceCOM1 : i += 1 'InterfaceCOM1
            V(i) = Aux.EnderecoCOM1 : i += 1  'EnderecoCOM1
            Select Case Aux.VelocidadeCOM1 'VelocidadeCOM1
                Case CStr(1200)
                    V(i) = 0
                Case CStr(2400)
                    V(i) = 1
                Case CStr(4800)
                    V(i) = 2
                Case CStr(9600)
                    V(i) = 3
                Case CStr(19200)
                    V(i) = 4
                Case CStr(38400)
                    V(i) = 5
                Case CStr(57600)
                    V(i) = 6
            End Select
            i += 1
            V(i) = Aux.ProtocoloCOM1 : i += 1  'ProtocoloCOM1
            V(i) = Aux.InterfaceCOM2 : i += 1 'InterfaceCOM2_
            V(i) = Aux.EnderecoCOM2 : i += 1  'EnderecoCOM2
            Select Case Aux.VelocidadeCOM2 'VelocidadeCOM2
                Case CStr(1200)
                    V(i) = 0
                Case CStr(2400)
                    V(i) = 1
                Case CStr(4800)
                    V(i) = 2
                Case CStr(9600)
                    V(i) = 3
                Case CStr(19200)
                    V(i) = 4
                Case CStr(38400)
                    V(i) = 5
                Case CStr(57600)
                    V(i) = 6
            End Select
            i += 1
            V(i) = Aux.ProtocoloCOM2 : i += 1  'ProtocoloCOM2

            t += 2
        End If

        ' Slot 13 uses the same block and cap test.
        If CPU.Barramento_13 = enuTipoDeModulo.ICO01 And t < 5 Then
            Dim Aux As clsICO1 = CType(CPU.Modulo13, clsICO1)
            V(i) = Aux.InterfaceCOM1 : i += 1 'InterfaceCOM1
            V(i) = Aux.EnderecoCOM1 : i += 1  'EnderecoCOM1
            Select Case Aux.VelocidadeCOM1 'VelocidadeCOM1
                Case CStr(1200)
                    V(i) = 0
                Case CStr(2400)
                    V(i) = 1
                Case CStr(4800)
                    V(i) = 2
                Case CStr(9600)
                    V(i) = 3
                Case CStr(19200)
                    V(i) = 4
                Case CStr(38400)
                    V(i) = 5
                Case CStr(57600)
                    V(i) = 6
            End Select
            i += 1
            V(i) = Aux.ProtocoloCOM1 : i += 1  'ProtocoloCOM1
            V(i) = Aux.InterfaceCOM2 : i += 1 'InterfaceCOM2_
            V(i) = Aux.EnderecoCOM2 : i += 1  'EnderecoCOM2
            Select Case Aux.VelocidadeCOM2 'VelocidadeCOM2
                Case CStr(1200)
                    V(i) = 0
                Case CStr(2400)
                    V(i) = 1
                Case CStr(4800)
                    V(i) = 2
                Case CStr(9600)
                    V(i) = 3
                Case CStr(19200)
                    V(i) = 4
                Case CStr(38400)
                    V(i) = 5
                Case CStr(57600)
                    V(i) = 6
            End Select
            i += 1
            V(i) = Aux.ProtocoloCOM2 : i += 1  'ProtocoloCOM2

            t += 2
        End If

        ' Slot 14 uses the same block and cap test.
        If CPU.Barramento_14 = enuTipoDeModulo.ICO01 And t < 5 Then
            Dim Aux As clsICO1 = CType(CPU.Modulo14, clsICO1)
            V(i) = Aux.InterfaceCOM1 : i += 1 'InterfaceCOM1
            V(i) = Aux.EnderecoCOM1 : i += 1  'EnderecoCOM1
            Select Case Aux.VelocidadeCOM1 'VelocidadeCOM1
                Case CStr(1200)
                    V(i) = 0
                Case CStr(2400)
                    V(i) = 1
                Case CStr(4800)
                    V(i) = 2
                Case CStr(9600)
                    V(i) = 3
                Case CStr(19200)
                    V(i) = 4
                Case CStr(38400)
                    V(i) = 5
                Case CStr(57600)
                    V(i) = 6
            End Select
            i += 1
            V(i) = Aux.ProtocoloCOM1 : i += 1  'ProtocoloCOM1
            V(i) = Aux.InterfaceCOM2 : i += 1 'InterfaceCOM2_
            V(i) = Aux.EnderecoCOM2 : i += 1  'EnderecoCOM2
            Select Case Aux.VelocidadeCOM2 'VelocidadeCOM2
                Case CStr(1200)
                    V(i) = 0
                Case CStr(2400)
                    V(i) = 1
                Case CStr(4800)
                    V(i) = 2
                Case CStr(9600)
                    V(i) = 3
                Case CStr(19200)
                    V(i) = 4
                Case CStr(38400)
                    V(i) = 5
                Case CStr(57600)
                    V(i) = 6
            End Select
            i += 1
            V(i) = Aux.ProtocoloCOM2 : i += 1  'ProtocoloCOM2

            t += 2
        End If

        ' Slot 15 is the last candidate; if it is written, t reaches 6 and the padding loop below
        ' adds nothing.
        If CPU.Barramento_15 = enuTipoDeModulo.ICO01 And t < 5 Then
            Dim Aux As clsICO1 = CType(CPU.Modulo15, clsICO1)
            V(i) = Aux.InterfaceCOM1 : i += 1 'InterfaceCOM1
            V(i) = Aux.EnderecoCOM1 : i += 1  'EnderecoCOM1
            Select Case Aux.VelocidadeCOM1 'VelocidadeCOM1
                Case CStr(1200)
                    V(i) = 0
                Case CStr(2400)
                    V(i) = 1
                Case CStr(4800)
                    V(i) = 2
                Case CStr(9600)
                    V(i) = 3
                Case CStr(19200)
                    V(i) = 4
                Case CStr(38400)
                    V(i) = 5
                Case CStr(57600)
                    V(i) = 6
            End Select
            i += 1
            V(i) = Aux.ProtocoloCOM1 : i += 1  'ProtocoloCOM1
            V(i) = Aux.InterfaceCOM2 : i += 1 'InterfaceCOM2_
            V(i) = Aux.EnderecoCOM2 : i += 1  'EnderecoCOM2
            Select Case Aux.VelocidadeCOM2 'VelocidadeCOM2
                Case CStr(1200)
                    V(i) = 0
                Case CStr(2400)
                    V(i) = 1
                Case CStr(4800)
                    V(i) = 2
                Case CStr(9600)
                    V(i) = 3
                Case CStr(19200)
                    V(i) = 4
                Case CStr(38400)
                    V(i) = 5
                Case CStr(57600)
                    V(i) = 6
            End Select
            i += 1
            V(i) = Aux.ProtocoloCOM2 : i += 1  'ProtocoloCOM2

            t += 2
        End If

        ' Pads the area to six four-byte port slots by running 6 minus t times. With t = 2 it runs
        ' four times, giving 8 module bytes plus 16 zeros; with t = 6 the range 6 To 5 is empty.
        ' Either way the area is 24 bytes and the cursor ends at 56.
        For p As Integer = t To 5
            ' The buffer already holds 0 here, so these writes serve to advance the cursor by one
            ' empty port slot.
            V(i) = 0 : i += 1
            V(i) = 0 : i += 1
            V(i) = 0 : i += 1
            V(i) = 0 : i += 1
        Next

        'Configura‡äes Comuns ethernet
        Dim EthernetAux As clsInterfaceEthernetConnFlex
        '--------------------------------------------------------------------------------------------------------
        If CPU.Barramento_00 = enuTipoDeModulo.ICO02 Then
            ' EthernetAux starts as Nothing, and each slot whose bus type is ICO02 overwrites it.
            ' With several such modules, the one in the highest slot is used. The cast requires
            ' the module to be a clsInterfaceEthernetConnFlex.
            EthernetAux = CType(CPU.Modulo0, clsInterfaceEthernetConnFlex) : End If
        If CPU.Barramento_01 = enuTipoDeModulo.ICO02 Then
            EthernetAux = CType(CPU.Modulo1, clsInterfaceEthernetConnFlex) : End If
        If CPU.Barramento_02 = enuTipoDeModulo.ICO02 Then
            EthernetAux = CType(CPU.Modulo2, clsInterfaceEthernetConnFlex) : End If
        If CPU.Barramento_03 = enuTipoDeModulo.ICO02 Then
            EthernetAux = CType(CPU.Modulo3, clsInterfaceEthernetConnFlex) : End If
        If CPU.Barramento_04 = enuTipoDeModulo.ICO02 Then
            EthernetAux = CType(CPU.Modulo4, clsInterfaceEthernetConnFlex) : End If
        If CPU.Barramento_05 = enuTipoDeModulo.ICO02 Then
            EthernetAux = CType(CPU.Modulo5, clsInterfaceEthernetConnFlex) : End If
        If CPU.Barramento_06 = enuTipoDeModulo.ICO02 Then
            EthernetAux = CType(CPU.Modulo6, clsInterfaceEthernetConnFlex) : End If
        If CPU.Barramento_07 = enuTipoDeModulo.ICO02 Then
            EthernetAux = CType(CPU.Modulo7, clsInterfaceEthernetConnFlex) : End If
        If CPU.Barramento_08 = enuTipoDeModulo.ICO02 Then
            EthernetAux = CType(CPU.Modulo8, clsInterfaceEthernetConnFlex) : End If
        If CPU.Barramento_09 = enuTipoDeModulo.ICO02 Then
            EthernetAux = CType(CPU.Modulo9, clsInterfaceEthernetConnFlex) : End If
        If CPU.Barramento_10 = enuTipoDeModulo.ICO02 Then
            EthernetAux = CType(CPU.Modulo10, clsInterfaceEthernetConnFlex) : End If
        If CPU.Barramento_11 = enuTipoDeModulo.ICO02 Then
            EthernetAux = CType(CPU.Modulo11, clsInterfaceEthernetConnFlex) : End If
        If CPU.Barramento_12 = enuTipoDeModulo.ICO02 Then
            EthernetAux = CType(CPU.Modulo12, clsInterfaceEthernetConnFlex) : End If
        If CPU.Barramento_13 = enuTipoDeModulo.ICO02 Then
            EthernetAux = CType(CPU.Modulo13, clsInterfaceEthernetConnFlex) : End If
        If CPU.Barramento_14 = enuTipoDeModulo.ICO02 Then
            EthernetAux = CType(CPU.Modulo14, clsInterfaceEthernetConnFlex) : End If
        If CPU.Barramento_15 = enuTipoDeModulo.ICO02 Then
            ' Slot 15 is tested last, so an ICO02 module here takes precedence over any earlier
            ' one.
            EthernetAux = CType(CPU.Modulo15, clsInterfaceEthernetConnFlex) : End If
        '--------------------------------------------------------------------------------------------------------

        If Not IsNothing(EthernetAux) Then
            ' The Ethernet area starts at byte 56; bytes 56 to 59 hold the local IPv4 address, one
            ' octet per byte, first octet first.
            V(i) = EthernetAux.Local_IP1 : i += 1
            V(i) = EthernetAux.Local_IP2 : i += 1
            V(i) = EthernetAux.Local_IP3 : i += 1
            V(i) = EthernetAux.Local_IP4 : i += 1
            ' Ports are split into two bytes, high byte first: integer division by 256 gives the
            ' high byte and masking with 255 gives the low byte. For 8080, 8080 \ 256 = 31 and
            ' 8080 And 255 = 144, written at bytes 60 and 61. A port above 65535 would produce a
            ' high byte that does not fit.
            V(i) = EthernetAux.Porta_Local \ &H100 : i += 1
            V(i) = EthernetAux.Porta_Local And &HFF : i += 1
            ' The gateway occupies 62 to 65 and the subnet mask 66 to 69, each octet in its own
            ' byte.
            V(i) = EthernetAux.Gateway_IP1 : i += 1
            V(i) = EthernetAux.Gateway_IP2 : i += 1
            V(i) = EthernetAux.Gateway_IP3 : i += 1
            V(i) = EthernetAux.Gateway_IP4 : i += 1
            V(i) = EthernetAux.Mascara_IP1 : i += 1
            V(i) = EthernetAux.Mascara_IP2 : i += 1
            V(i) = EthernetAux.Mascara_IP3 : i += 1
            V(i) = EthernetAux.Mascara_IP4 : i += 1
            ' Four single-byte settings occupy 70 to 73 and are copied unchanged, so each must
            ' already be in 0 to 255.
            V(i) = EthernetAux.Metodo_IP : i += 1
            V(i) = EthernetAux.Modo_TCP : i += 1
            V(i) = EthernetAux.Protocolo_Ethernet : i += 1
            V(i) = EthernetAux.DNS : i += 1
            ' The server address occupies 74 to 77 and its port 78 and 79, split as above. The DNS
            ' server address then fills 80 to 83, ending the 28 fixed bytes of the area.
            V(i) = EthernetAux.Servidor_IP1 : i += 1
            V(i) = EthernetAux.Servidor_IP2 : i += 1
            V(i) = EthernetAux.Servidor_IP3 : i += 1
            V(i) = EthernetAux.Servidor_IP4 : i += 1
            V(i) = EthernetAux.Porta_Servidor \ &H100 : i += 1
            V(i) = EthernetAux.Porta_Servidor And &HFF : i += 1
            V(i) = EthernetAux.DNS_IP1 : i += 1
            V(i) = EthernetAux.DNS_IP2 : i += 1
            V(i) = EthernetAux.DNS_IP3 : i += 1
            V(i) = EthernetAux.DNS_IP4 : i += 1
            ' The domain fills 84 to 123 as a fixed 40-byte field, one Asc code per character.
            ' Text longer than 40 characters is cut, and shorter text is padded with zeros, so
            ' "abc" gives three codes and 37 zeros. Domínio must not be Nothing, since its Length
            ' is read, and every code must fit in a byte.
            For p As Integer = 0 To 39
                If p < EthernetAux.Domínio.Length Then
                    V(i) = Asc(EthernetAux.Domínio.Substring(p, 1)) : i += 1
                Else
                    V(i) = 0 : i += 1
                End If
            Next
            ' The PPPoE identity fills a 30-byte field at 124 to 153, cut and padded in the same
            ' way.
            For p As Integer = 0 To 29
                If p < EthernetAux.PPPoE_ID.Length Then
                    V(i) = Asc(EthernetAux.PPPoE_ID.Substring(p, 1)) : i += 1
                Else
                    V(i) = 0 : i += 1
                End If
            Next
            ' The PPPoE password fills a 30-byte field at 154 to 183 under the same rules, ending
            ' the Ethernet area.
            For p As Integer = 0 To 29
                If p < EthernetAux.Senha_PPPoE.Length Then
                    V(i) = Asc(EthernetAux.Senha_PPPoE.Substring(p, 1)) : i += 1
                Else
                    V(i) = 0 : i += 1
                End If
            Next
        Else
            ' Without an ICO02 module the area is still written in full, with 28 zeros for the
            ' fixed fields here, so the filter section starts at 184 in both branches.
            V(i) = 0 : i += 1
            V(i) = 0 : i += 1
            V(i) = 0 : i += 1
            V(i) = 0 : i += 1
            V(i) = 0 : i += 1
            V(i) = 0 : i += 1
            V(i) = 0 : i += 1
            V(i) = 0 : i += 1
            V(i) = 0 : i += 1
            V(i) = 0 : i += 1
            V(i) = 0 : i += 1
            V(i) = 0 : i += 1
            V(i) = 0 : i += 1
            V(i) = 0 : i += 1
            V(i) = 0 : i += 1
            V(i) = 0 : i += 1
            V(i) = 0 : i += 1
            V(i) = 0 : i += 1
            V(i) = 0 : i += 1
            V(i) = 0 : i += 1
            V(i) = 0 : i += 1
            V(i) = 0 : i += 1
            V(i) = 0 : i += 1
            V(i) = 0 : i += 1
            V(i) = 0 : i += 1
            V(i) = 0 : i += 1
            V(i) = 0 : i += 1
            V(i) = 0 : i += 1
            ' Zeros for the 40-, 30- and 30-byte text fields match the loop bounds of the other
            ' branch; changing one branch's sizes without the other would shift every later
            ' section by the difference.
            For p As Integer = 0 To 39
                V(i) = 0 : i += 1
            Next
            For p As Integer = 0 To 29
                V(i) = 0 : i += 1
            Next
            For p As Integer = 0 To 29
                V(i) = 0 : i += 1
            Next
        End If

        'Entradas Analigicas ---------------------------------------------------------------------------------
        If Not IsNothing(CPU.Modulo0) Then
            ' Bytes 184 to 199 hold one filter byte per slot. In a single-line If, the statements
            ' after Then up to Else belong to Then, and those after Else belong to Else. Each
            ' branch therefore writes one byte and advances once. A present module with no analog
            ' inputs gets 0, and Filtro must fit in a byte.
            If CPU.Modulo0.Entradas_Analogicas > 0 Then V(i) = CPU.Modulo0.Filtro : i += 1 Else V(i) = 0 : i += 1
        Else
            ' An empty slot also writes 0, so a zero filter byte does not distinguish an empty
            ' slot from a module without analog inputs.
            V(i) = 0 : i += 1
        End If

        ' Slot 1's filter byte is at 185; each slot adds exactly one byte whatever it holds.
        If Not IsNothing(CPU.Modulo1) Then
            If CPU.Modulo1.Entradas_Analogicas > 0 Then V(i) = CPU.Modulo1.Filtro : i += 1 Else V(i) = 0 : i += 1
        Else
            V(i) = 0 : i += 1
        End If
        ' Slot 2's filter byte is at 186.
        If Not IsNothing(CPU.Modulo2) Then
            If CPU.Modulo2.Entradas_Analogicas > 0 Then V(i) = CPU.Modulo2.Filtro : i += 1 Else V(i) = 0 : i += 1
        Else
            V(i) = 0 : i += 1
        End If
        If Not IsNothing(CPU.Modulo3) Then
            If CPU.Modulo3.Entradas_Analogicas > 0 Then V(i) = CPU.Modulo3.Filtro : i += 1 Else V(i) = 0 : i += 1
        Else
            V(i) = 0 : i += 1
        End If
        If Not IsNothing(CPU.Modulo4) Then
            If CPU.Modulo4.Entradas_Analogicas > 0 Then V(i) = CPU.Modulo4.Filtro : i += 1 Else V(i) = 0 : i += 1
        Else
            V(i) = 0 : i += 1
        End If
        If Not IsNothing(CPU.Modulo5) Then
            If CPU.Modulo5.Entradas_Analogicas > 0 Then V(i) = CPU.Modulo5.Filtro : i += 1 Else V(i) = 0 : i += 1
        Else
            V(i) = 0 : i += 1
        End If
        If Not IsNothing(CPU.Modulo6) Then
            If CPU.Modulo6.Entradas_Analogicas > 0 Then V(i) = CPU.Modulo6.Filtro : i += 1 Else V(i) = 0 : i += 1
        Else
            V(i) = 0 : i += 1
        End If
        If Not IsNothing(CPU.Modulo7) Then
            If CPU.Modulo7.Entradas_Analogicas > 0 Then V(i) = CPU.Modulo7.Filtro : i += 1 Else V(i) = 0 : i += 1
        Else
            V(i) = 0 : i += 1
        End If
        If Not IsNothing(CPU.Modulo8) Then
            If CPU.Modulo8.Entradas_Analogicas > 0 Then V(i) = CPU.Modulo8.Filtro : i += 1 Else V(i) = 0 : i += 1
        Else
            V(i) = 0 : i += 1
        End If
        If Not IsNothing(CPU.Modulo9) Then
            If CPU.Modulo9.Entradas_Analogicas > 0 Then V(i) = CPU.Modulo9.Filtro : i += 1 Else V(i) = 0 : i += 1
        Else
            V(i) = 0 : i += 1
        End If
        If Not IsNothing(CPU.Modulo10) Then
            If CPU.Modulo10.Entradas_Analogicas > 0 Then V(i) = CPU.Modulo10.Filtro : i += 1 Else V(i) = 0 : i += 1
        Else
            V(i) = 0 : i += 1
        End If
        If Not IsNothing(CPU.Modulo11) Then
            If CPU.Modulo11.Entradas_Analogicas > 0 Then V(i) = CPU.Modulo11.Filtro : i += 1 Else V(i) = 0 : i += 1
        Else
            V(i) = 0 : i += 1
        End If
        If Not IsNothing(CPU.Modulo12) Then
            If CPU.Modulo12.Entradas_Analogicas > 0 Then V(i) = CPU.Modulo12.Filtro : i += 1 Else V(i) = 0 : i += 1
        Else
            V(i) = 0 : i += 1
        End If
        If Not IsNothing(CPU.Modulo13) Then
            If CPU.Modulo13.Entradas_Analogicas > 0 Then V(i) = CPU.Modulo13.Filtro : i += 1 Else V(i) = 0 : i += 1
        Else
            V(i) = 0 : i += 1
        End If
        If Not IsNothing(CPU.Modulo14) Then
            If CPU.Modulo14.Entradas_Analogicas > 0 Then V(i) = CPU.Modulo14.Filtro : i += 1 Else V(i) = 0 : i += 1
        Else
            V(i) = 0 : i += 1
        End If
        ' Slot 15's filter byte lands at 199, leaving the cursor at 200, the last offset that does
        ' not depend on the modules.
        If Not IsNothing(CPU.Modulo15) Then
            If CPU.Modulo15.Entradas_Analogicas > 0 Then V(i) = CPU.Modulo15.Filtro : i += 1 Else V(i) = 0 : i += 1
        Else
            V(i) = 0 : i += 1
        End If

        'Escala para Entradas Analigicas Modulo0 ------------------------------------------------------------------
        If Not IsNothing(CPU.Modulo0) Then
            ' From here the frame grows by two bytes per analog input, modules in slot order. No
            ' count or separator is written between modules. FEADs must hold at least
            ' Entradas_Analogicas entries, otherwise indexing raises IndexOutOfRangeException.
            Dim j As Integer = CPU.Modulo0.Entradas_Analogicas
            If j > 0 Then
                Dim Escalas() As UShort = CPU.Modulo0.FEADs
                For p As Integer = 0 To j - 1
                    ' Each scale is written high byte first, using integer division by 256 and
                    ' then a mask of 255, so 1000 becomes 3 and 232.
                    V(i) = Escalas(p) \ CInt(&H100) : i += 1
                    V(i) = Escalas(p) And &HFF : i += 1
                Next
            End If
        End If

        'Escala para Entradas Analigicas Modulo1 ------------------------------------------------------------------
        If Not IsNothing(CPU.Modulo1) Then
            ' Module 1's scales start right after module 0's, so their offset moves with module
            ' 0's input count; four inputs there put module 1's first scale at 208.
            Dim j As Integer = CPU.Modulo1.Entradas_Analogicas
            If j > 0 Then
                Dim Escalas() As UShort = CPU.Modulo1.FEADs
                For p As Integer = 0 To j - 1
                    V(i) = Escalas(p) \ CInt(&H100) : i += 1
                    V(i) = Escalas(p) And &HFF : i += 1
                Next
            End If
        End If
        'Escala para Entradas Analigicas Modulo2 ------------------------------------------------------------------
        If Not IsNothing(CPU.Modulo2) Then
            ' Absent modules and modules with zero inputs add no bytes here, unlike the filter
            ' section, which writes a byte for every slot.
            Dim j As Integer = CPU.Modulo2.Entradas_Analogicas
            If j > 0 Then
                Dim Escalas() As UShort = CPU.Modulo2.FEADs
                For p As Integer = 0 To j - 1
                    V(i) = Escalas(p) \ CInt(&H100) : i += 1
                    V(i) = Escalas(p) And &HFF : i += 1
                Next
            End If
        End If
        'Escala para Entradas Analigicas Modulo3 ------------------------------------------------------------------
        If Not IsNothing(CPU.Modulo3) Then
            Dim j As Integer = CPU.Modulo3.Entradas_Analogicas
            If j > 0 Then
                Dim Escalas() As UShort = CPU.Modulo3.FEADs
                For p As Integer = 0 To j - 1
                    V(i) = Escalas(p) \ CInt(&H100) : i += 1
                    V(i) = Escalas(p) And &HFF : i += 1
                Next
            End If
        End If
        'Escala para Entradas Analigicas Modulo4 ------------------------------------------------------------------
        If Not IsNothing(CPU.Modulo4) Then
            ' Module 4's scales follow whatever the earlier modules wrote, using the same two-byte
            ' encoding.
            Dim j As Integer = CPU.Modulo4.Entradas_Analogicas
            If j > 0 Then
                Dim Escalas() As UShort = CPU.Modulo4.FEADs
                For p As Integer = 0 To j - 1
                    V(i) = Escalas(p) \ CInt(&H100) : i += 1
                    V(i) = Escalas(p) And &HFF : i += 1
                Next
            End If
        End If
        'Escala para Entradas Analigicas Modulo5 ------------------------------------------------------------------
        If Not IsNothing(CPU.Modulo5) Then
            Dim j As Integer = CPU.Modulo5.Entradas_Analogicas
            If j > 0 Then
                Dim Escalas() As UShort = CPU.Modulo5.FEADs
                For p As Integer = 0 To j - 1
                    V(i) = Escalas(p) \ CInt(&H100) : i += 1
                    V(i) = Escalas(p) And &HFF : i += 1
                Next
            End If
        End If
        'Escala para Entradas Analigicas Modulo6 ------------------------------------------------------------------
        If Not IsNothing(CPU.Modulo6) Then
            Dim j As Integer = CPU.Modulo6.Entradas_Analogicas
            If j > 0 Then
                Dim Escalas() As UShort = CPU.Modulo6.FEADs
                For p As Integer = 0 To j - 1
                    V(i) = Escalas(p) \ CInt(&H100) : i += 1
                    V(i) = Escalas(p) And &HFF : i += 1
                Next
            End If
        End If
        'Escala para Entradas Analigicas Modulo7 ------------------------------------------------------------------
        If Not IsNothing(CPU.Modulo7) Then
            Dim j As Integer = CPU.Modulo7.Entradas_Analogicas
            If j > 0 Then
                Dim Escalas() As UShort = CPU.Modulo7.FEADs
                For p As Integer = 0 To j - 1
                    V(i) = Escalas(p) \ CInt(&H100) : i += 1
                    V(i) = Escalas(p) And &HFF : i += 1
                Next
            End If
        End If
        'Escala para Entradas Analigicas Modulo8 ------------------------------------------------------------------
        If Not IsNothing(CPU.Modulo8) Then
            ' Module 8's scales start at 200 plus twice the total input count of modules 0 to 7.
            Dim j As Integer = CPU.Modulo8.Entradas_Analogicas
            If j > 0 Then
                Dim Escalas() As UShort = CPU.Modulo8.FEADs
                For p As Integer = 0 To j - 1
                    V(i) = Escalas(p) \ CInt(&H100) : i += 1
                    V(i) = Escalas(p) And &HFF : i += 1
                Next
            End If
        End If
        'Escala para Entradas Analigicas Modulo9 ------------------------------------------------------------------
        If Not IsNothing(CPU.Modulo9) Then
            Dim j As Integer = CPU.Modulo9.Entradas_Analogicas
            If j > 0 Then
                Dim Escalas() As UShort = CPU.Modulo9.FEADs
                For p As Integer = 0 To j - 1
                    V(i) = Escalas(p) \ CInt(&H100) : i += 1
                    V(i) = Escalas(p) And &HFF : i += 1
                Next
            End If
        End If
        'Escala para Entradas Analigicas Modulo10 ------------------------------------------------------------------
        If Not IsNothing(CPU.Modulo10) Then
            Dim j As Integer = CPU.Modulo10.Entradas_Analogicas
            If j > 0 Then
                Dim Escalas() As UShort = CPU.Modulo10.FEADs
                For p As Integer = 0 To j - 1
                    V(i) = Escalas(p) \ CInt(&H100) : i += 1
                    V(i) = Escalas(p) And &HFF : i += 1
                Next
            End If
        End If
        'Escala para Entradas Analigicas Modulo11 ------------------------------------------------------------------
        If Not IsNothing(CPU.Modulo11) Then
            Dim j As Integer = CPU.Modulo11.Entradas_Analogicas
            If j > 0 Then
                Dim Escalas() As UShort = CPU.Modulo11.FEADs
                For p As Integer = 0 To j - 1
                    V(i) = Escalas(p) \ CInt(&H100) : i += 1
                    V(i) = Escalas(p) And &HFF : i += 1
                Next
            End If
        End If
        'Escala para Entradas Analigicas Modulo12 ------------------------------------------------------------------
        If Not IsNothing(CPU.Modulo12) Then
            ' Module 12's scales start at 200 plus twice the total input count of modules 0 to 11.
            Dim j As Integer = CPU.Modulo12.Entradas_Analogicas
            If j > 0 Then
                Dim Escalas() As UShort = CPU.Modulo12.FEADs
                For p As Integer = 0 To j - 1
                    V(i) = Escalas(p) \ CInt(&H100) : i += 1
                    V(i) = Escalas(p) And &HFF : i += 1
                Next
            End If
        End If
        'Escala para Entradas Analigicas Modulo13 ------------------------------------------------------------------
        If Not IsNothing(CPU.Modulo13) Then
            Dim j As Integer = CPU.Modulo13.Entradas_Analogicas
            If j > 0 Then
                Dim Escalas() As UShort = CPU.Modulo13.FEADs
                For p As Integer = 0 To j - 1
                    V(i) = Escalas(p) \ CInt(&H100) : i += 1
                    V(i) = Escalas(p) And &HFF : i += 1
                Next
            End If
        End If
        'Escala para Entradas Analigicas Modulo14 ------------------------------------------------------------------
        If Not IsNothing(CPU.Modulo14) Then
            Dim j As Integer = CPU.Modulo14.Entradas_Analogicas
            If j > 0 Then
                Dim Escalas() As UShort = CPU.Modulo14.FEADs
                For p As Integer = 0 To j - 1
                    V(i) = Escalas(p) \ CInt(&H100) : i += 1
                    V(i) = Escalas(p) And &HFF : i += 1
                Next
            End If
        End If
        'Escala para Entradas Analigicas Modulo15 ------------------------------------------------------------------
        If Not IsNothing(CPU.Modulo15) Then
            ' Module 15's scales close the section; the analog output modes begin wherever the
            ' cursor has reached.
            Dim j As Integer = CPU.Modulo15.Entradas_Analogicas
            If j > 0 Then
                Dim Escalas() As UShort = CPU.Modulo15.FEADs
                For p As Integer = 0 To j - 1
                    V(i) = Escalas(p) \ CInt(&H100) : i += 1
                    V(i) = Escalas(p) And &HFF : i += 1
                Next
            End If
        End If

        '//////////////////////////////////////////////////////////////////////////////////////////////////////

        'Saídas Analigicas ---------------------------------------------------------------------------------
        'Modo DA Modulo0 ------------------------------------------------------------------------------------
        If Not IsNothing(CPU.Modulo0) Then
            ' Each present module then contributes one byte per analog output, in slot order,
            ' taken from ModoDAs. The array holds UShort values, so each mode must be at most 255
            ' to fit its byte. ModoDAs also needs at least Saidas_Analogicas entries.
            Dim j As Integer = CPU.Modulo0.Saidas_Analogicas
            If j > 0 Then
                Dim Modos() As UShort = CPU.Modulo0.ModoDAs
                For p As Integer = 0 To j - 1
                    V(i) = Modos(p) : i += 1
                Next
            End If
        End If
        'Modo DA Modulo1 ------------------------------------------------------------------------------------
        If Not IsNothing(CPU.Modulo1) Then
            ' Module 1's modes directly follow module 0's; with two outputs on module 0, they
            ' start two bytes after the section's first byte.
            Dim j As Integer = CPU.Modulo1.Saidas_Analogicas
            If j > 0 Then
                Dim Modos() As UShort = CPU.Modulo1.ModoDAs
                For p As Integer = 0 To j - 1
                    V(i) = Modos(p) : i += 1
                Next
            End If
        End If
        'Modo DA Modulo2 ------------------------------------------------------------------------------------
        If Not IsNothing(CPU.Modulo2) Then
            Dim j As Integer = CPU.Modulo2.Saidas_Analogicas
            If j > 0 Then
                Dim Modos() As UShort = CPU.Modulo2.ModoDAs
                For p As Integer = 0 To j - 1
                    V(i) = Modos(p) : i += 1
                Next
            End If
        End If
        'Modo DA Modulo3 ------------------------------------------------------------------------------------
        If Not IsNothing(CPU.Modulo3) Then
            Dim j As Integer = CPU.Modulo3.Saidas_Analogicas
            If j > 0 Then
                Dim Modos() As UShort = CPU.Modulo3.ModoDAs
                For p As Integer = 0 To j - 1
                    V(i) = Modos(p) : i += 1
                Next
            End If
        End If
        'Modo DA Modulo4 ------------------------------------------------------------------------------------
        If Not IsNothing(CPU.Modulo4) Then
            Dim j As Integer = CPU.Modulo4.Saidas_Analogicas
            If j > 0 Then
                Dim Modos() As UShort = CPU.Modulo4.ModoDAs
                For p As Integer = 0 To j - 1
                    V(i) = Modos(p) : i += 1
                Next
            End If
        End If
        'Modo DA Modulo5 ------------------------------------------------------------------------------------
        If Not IsNothing(CPU.Modulo5) Then
            Dim j As Integer = CPU.Modulo5.Saidas_Analogicas
            If j > 0 Then
                Dim Modos() As UShort = CPU.Modulo5.ModoDAs
                For p As Integer = 0 To j - 1
                    V(i) = Modos(p) : i += 1
                Next
            End If
        End If
        'Modo DA Modulo6 ------------------------------------------------------------------------------------
        If Not IsNothing(CPU.Modulo6) Then
            ' Modules without analog outputs, and empty slots, add nothing here.
            Dim j As Integer = CPU.Modulo6.Saidas_Analogicas
            If j > 0 Then
                Dim Modos() As UShort = CPU.Modulo6.ModoDAs
                For p As Integer = 0 To j - 1
                    V(i) = Modos(p) : i += 1
                Next
            End If
        End If
        'Modo DA Modulo7 ------------------------------------------------------------------------------------
        If Not IsNothing(CPU.Modulo7) Then
            Dim j As Integer = CPU.Modulo7.Saidas_Analogicas
            If j > 0 Then
                Dim Modos() As UShort = CPU.Modulo7.ModoDAs
                For p As Integer = 0 To j - 1
                    V(i) = Modos(p) : i += 1
                Next
            End If
        End If
        'Modo DA Modulo8 ------------------------------------------------------------------------------------
        If Not IsNothing(CPU.Modulo8) Then
            Dim j As Integer = CPU.Modulo8.Saidas_Analogicas
            If j > 0 Then
                Dim Modos() As UShort = CPU.Modulo8.ModoDAs
                For p As Integer = 0 To j - 1
                    V(i) = Modos(p) : i += 1
                Next
            End If
        End If
        'Modo DA Modulo9 ------------------------------------------------------------------------------------
        If Not IsNothing(CPU.Modulo9) Then
            Dim j As Integer = CPU.Modulo9.Saidas_Analogicas
            If j > 0 Then
                Dim Modos() As UShort = CPU.Modulo9.ModoDAs
                For p As Integer = 0 To j - 1
                    V(i) = Modos(p) : i += 1
                Next
            End If
        End If
        'Modo DA Modulo10 ------------------------------------------------------------------------------------
        If Not IsNothing(CPU.Modulo10) Then
            Dim j As Integer = CPU.Modulo10.Saidas_Analogicas
            If j > 0 Then
                Dim Modos() As UShort = CPU.Modulo10.ModoDAs
                For p As Integer = 0 To j - 1
                    V(i) = Modos(p) : i += 1
                Next
            End If
        End If
        'Modo DA Modulo11 ------------------------------------------------------------------------------------
        If Not IsNothing(CPU.Modulo11) Then
            Dim j As Integer = CPU.Modulo11.Saidas_Analogicas
            If j > 0 Then
                Dim Modos() As UShort = CPU.Modulo11.ModoDAs
                For p As Integer = 0 To j - 1
                    V(i) = Modos(p) : i += 1
                Next
            End If
        End If
        'Modo DA Modulo12 ------------------------------------------------------------------------------------
        If Not IsNothing(CPU.Modulo12) Then
            Dim j As Integer = CPU.Modulo12.Saidas_Analogicas
            If j > 0 Then
                Dim Modos() As UShort = CPU.Modulo12.ModoDAs
                For p As Integer = 0 To j - 1
                    V(i) = Modos(p) : i += 1
                Next
            End If
        End If
        'Modo DA Modulo13 ------------------------------------------------------------------------------------
        If Not IsNothing(CPU.Modulo13) Then
            Dim j As Integer = CPU.Modulo13.Saidas_Analogicas
            If j > 0 Then
                Dim Modos() As UShort = CPU.Modulo13.ModoDAs
                For p As Integer = 0 To j - 1
                    V(i) = Modos(p) : i += 1
                Next
            End If
        End If
        'Modo DA Modulo14 ------------------------------------------------------------------------------------
        If Not IsNothing(CPU.Modulo14) Then
            Dim j As Integer = CPU.Modulo14.Saidas_Analogicas
            If j > 0 Then
                Dim Modos() As UShort = CPU.Modulo14.ModoDAs
                For p As Integer = 0 To j - 1
                    V(i) = Modos(p) : i += 1
                Next
            End If
        End If
        'Modo DA Modulo15 ------------------------------------------------------------------------------------
        If Not IsNothing(CPU.Modulo15) Then
            ' Module 15's modes are the last bytes of the frame.
            Dim j As Integer = CPU.Modulo15.Saidas_Analogicas
            If j > 0 Then
                Dim Modos() As UShort = CPU.Modulo15.ModoDAs
                For p As Integer = 0 To j - 1
                    V(i) = Modos(p) : i += 1
                Next
            End If
        End If

        ' ReDim Preserve cuts the buffer to indices 0 through i minus 1, keeping the written bytes
        ' and dropping the unused zeros; a 230-byte frame ends with i at 230 and an upper bound of
        ' 229.
        ReDim Preserve V(i - 1)
        ' The trimmed buffer is returned through the Array return type, and its elements remain
        ' Bytes.
        Return V
    End Function

#End Region
End Module
