Partial Public Module modFrameDeConfiguracao
    ''' <summary>
    ''' Builds the configuration frame as a byte sequence with a fixed section order. Bus types are
    ''' at 0 to 15, COM1 at 16 to 19, COM2 at 20 to 23, zeros at 24 to 31, and communication modules
    ''' at 32 to 59. Ethernet fields are at 60 to 87, the domain at 88 to 127, the PPPoE ID at 128
    ''' to 157, and the PPPoE password at 158 to 187. Analog filters are at 188 to 203, followed by
    ''' the analog input values and then the analog output modes. Changing the byte count of any
    ''' section shifts every section after it.
    ''' </summary>
    Private Function FrameTrinium2(ByRef CPU As clsCPU2_Trinium) As Array
        ' The buffer holds 1001 bytes (indices 0 to 1000). The fixed sections take 204 bytes,
        ' which leaves 797 for the analog data: 2 bytes per analog input plus 1 byte per analog
        ' output over all slots. Writing past index 1000 throws IndexOutOfRangeException.
        Dim R(1000) As Byte
        Dim I, J As Integer

        ' Starting the cursor at zero puts the slot 0 bus type at offset 0. Every fixed offset in
        ' the layout comments counts from this point, so any byte added ahead of the bus types
        ' would move all of them.
        I = 0

        ' Determina os Tipos de Barramento
        R(I) = CByte(CPU.Barramento0_)
        I = I + 1
        R(I) = CByte(CPU.Barramento1_)
        I = I + 1
        R(I) = CByte(CPU.Barramento2_)
        I = I + 1
        R(I) = CByte(CPU.Barramento3_)
        I = I + 1
        R(I) = CByte(CPU.Barramento4_)
        I = I + 1
        R(I) = CByte(CPU.Barramento5_)
        I = I + 1
        R(I) = CByte(CPU.Barramento6_)
        I = I + 1
        R(I) = CByte(CPU.Barramento7_)
        I = I + 1
        R(I) = CByte(CPU.Barramento8_)
        I = I + 1
        R(I) = CByte(CPU.Barramento9_)
        I = I + 1
        R(I) = CByte(CPU.Barramento10_)
        I = I + 1
        R(I) = CByte(CPU.Barramento11_)
        I = I + 1
        R(I) = CByte(CPU.Barramento12_)
        I = I + 1
        R(I) = CByte(CPU.Barramento13_)
        I = I + 1
        R(I) = CByte(CPU.Barramento14_)
        I = I + 1
        R(I) = CByte(CPU.Barramento15_)
        I = I + 1


        ' The COM1 record is 4 bytes at offsets 16 to 19: interface, address, speed code,
        ' protocol. COM2 and every module port use the same 4-byte layout. CPU.InterfaceSerial
        ' must not be Nothing. Each value must fit in a byte, or the assignment throws
        ' OverflowException.
        R(I) = CPU.InterfaceSerial.InterfaceCOM1
        ' InterfaceCOM1 has just gone to offset 16. The address follows at offset 17.
        I = I + 1
        R(I) = CPU.InterfaceSerial.EnderecoCOM1
        ' The cursor now points at offset 18, the speed code byte of COM1.
        I = I + 1

        ' Speed code mapping: 1200=0, 2400=1, 4800=2, 9600=3, 19200=4, 38400=5, 57600=6. Any other
        ' speed leaves this byte at the 0 it got when the array was created, which is the same
        ' code as 1200. The same mapping is repeated for every port below.
        Select Case CPU.InterfaceSerial.VelocidadeCOM1
            ' Each case compares the stored speed exactly, with no ranges. For example, 115200
            ' matches no case and the byte keeps its initial 0. The frame then reads as 1200,
            ' because the code gives no separate value for an unknown speed.
            Case 1200
                R(I) = 0
            Case 2400
                R(I) = 1
            Case 4800
                R(I) = 2
            Case 9600
                R(I) = 3
            Case 19200
                R(I) = 4
            Case 38400
                R(I) = 5
            Case 57600
                R(I) = 6
        End Select
        ' The increment sits after End Select rather than inside the cases, so the speed byte
        ' keeps its slot even when no case matched. If it moved into the cases, an unlisted speed
        ' would pull the protocol byte and every later section back by one.
        I = I + 1

        R(I) = CPU.InterfaceSerial.ProtocoloCOM1
        I = I + 1

        ' The COM2 record is at offsets 20 to 23 and uses the same layout as COM1.
        R(I) = CPU.InterfaceSerial.InterfaceCOM2
        I = I + 1
        ' COM2's interface byte has gone to offset 20, and its address goes to offset 21.
        R(I) = CPU.InterfaceSerial.EnderecoCOM2
        I = I + 1
        ' This is the same speed table as COM1, writing offset 22. An unlisted COM2 speed likewise
        ' leaves 0 there.
        Select Case CPU.InterfaceSerial.VelocidadeCOM2
            Case 1200
                R(I) = 0
            Case 2400
                R(I) = 1
            Case 4800
                R(I) = 2
            Case 9600
                R(I) = 3
            Case 19200
                R(I) = 4
            Case 38400
                R(I) = 5
            Case 57600
                R(I) = 6
        End Select
        ' As with COM1, advancing after End Select keeps the COM2 record at exactly four bytes.
        I = I + 1
        R(I) = CPU.InterfaceSerial.ProtocoloCOM2
        I = I + 1

        ' Eight zero bytes fill offsets 24 to 31, so the communication module block starts at
        ' offset 32. Removing or adding bytes here would shift every section after it.
        R(I) = 0
        I = I + 1
        R(I) = 0
        I = I + 1
        R(I) = 0
        I = I + 1
        R(I) = 0
        I = I + 1
        R(I) = 0
        I = I + 1
        R(I) = 0
        I = I + 1
        R(I) = 0
        I = I + 1
        R(I) = 0
        I = I + 1

        ' II counts the serial ports written for communication modules, adding 2 per module. The
        ' slot limit below and the padding loop after the slots both depend on it.
        Dim II As Integer
        ' Starting II at zero means a configuration with no ICO01 slots gets all seven padding
        ' rounds. That is the full 28-byte zero block.
        II = 0
        ' When a slot's type is ICO01, the matching ModuloN must hold a clsICO1. If it is Nothing,
        ' reading its properties throws. Each module writes 8 bytes: a COM1 record, then a COM2
        ' record.
        If CPU.Barramento_00 = modEnum.enuTipoDeModulo.ICO01 Then
            ' Each If block declares its own ICO1, scoped to that block. The same name can appear
            ' in every slot, and no module object carries over from one slot to the next.
            Dim ICO1 As clsICO1
            ' Slot 0 is checked first, so when it is ICO01 its record is always the first in the
            ' module block, at offset 32.
            ICO1 = CPU.Modulo0
            ' A module's record uses the same field order as the CPU ports: interface, address,
            ' speed code, protocol. It covers COM1 first and then COM2.
            R(I) = ICO1.InterfaceCOM1
            I = I + 1
            R(I) = ICO1.EnderecoCOM1
            I = I + 1
            ' This is the same exact-match speed table as the CPU ports. An unlisted module speed
            ' also leaves 0, which reads as the 1200 code.
            Select Case ICO1.VelocidadeCOM1
                Case 1200
                    R(I) = 0
                Case 2400
                    R(I) = 1
                Case 4800
                    R(I) = 2
                Case 9600
                    R(I) = 3
                Case 19200
                    R(I) = 4
                Case 38400
                    R(I) = 5
                Case 57600
                    R(I) = 6
            End Select
            ' Advancing after End Select keeps the module's COM1 half at four bytes whether or not
            ' a case matched.
            I = I + 1
            R(I) = ICO1.ProtocoloCOM1
            I = I + 1
            ' The module's COM2 half starts four bytes after its COM1 half. For slot 0 that is
            ' offset 36.
            R(I) = ICO1.InterfaceCOM2
            I = I + 1
            R(I) = ICO1.EnderecoCOM2
            I = I + 1
            Select Case ICO1.VelocidadeCOM2
                Case 1200
                    R(I) = 0
                Case 2400
                    R(I) = 1
                Case 4800
                    R(I) = 2
                Case 9600
                    R(I) = 3
                Case 19200
                    R(I) = 4
                Case 38400
                    R(I) = 5
                Case 57600
                    R(I) = 6
            End Select
            I = I + 1
            R(I) = ICO1.ProtocoloCOM2
            I = I + 1

            ' Each module carries two ports. That is why II moves in steps of 2, taking only the
            ' values 0, 2, 4 and 6.
            II = II + 2

        End If
        ' Slot 1 is not limited by II. With ICO01 in both slot 0 and slot 1, this record lands at
        ' offset 40 and II becomes 4.
        If CPU.Barramento_01 = modEnum.enuTipoDeModulo.ICO01 Then
            Dim ICO1 As clsICO1
            ' Slot 1's record is read from Modulo1. Every slot below uses the same pairing: the
            ' test reads Barramento_NN and the data comes from ModuloN with the same number.
            ICO1 = CPU.Modulo1
            R(I) = ICO1.InterfaceCOM1
            I = I + 1
            R(I) = ICO1.EnderecoCOM1
            I = I + 1
            Select Case ICO1.VelocidadeCOM1
                Case 1200
                    R(I) = 0
                Case 2400
                    R(I) = 1
                Case 4800
                    R(I) = 2
                Case 9600
                    R(I) = 3
                Case 19200
                    R(I) = 4
                Case 38400
                    R(I) = 5
                Case 57600
                    R(I) = 6
            End Select
            I = I + 1
            R(I) = ICO1.ProtocoloCOM1
            I = I + 1
            R(I) = ICO1.InterfaceCOM2
            I = I + 1
            R(I) = ICO1.EnderecoCOM2
            I = I + 1
            Select Case ICO1.VelocidadeCOM2
                Case 1200
                    R(I) = 0
                Case 2400
                    R(I) = 1
                Case 4800
                    R(I) = 2
                Case 9600
                    R(I) = 3
                Case 19200
                    R(I) = 4
                Case 38400
                    R(I) = 5
                Case 57600
                    R(I) = 6
            End Select
            I = I + 1
            R(I) = ICO1.ProtocoloCOM2
            I = I + 1
            II = II + 2
        End If
        ' Slot 2 is not limited either. With ICO01 in slots 0, 1 and 2, the records sit at offsets
        ' 32, 40 and 48 and II reaches 6. That value fails every II < 5 test below, so no later
        ' slot is written.
        If CPU.Barramento_02 = modEnum.enuTipoDeModulo.ICO01 Then
            Dim ICO1 As clsICO1
            ICO1 = CPU.Modulo2
            R(I) = ICO1.InterfaceCOM1
            I = I + 1
            R(I) = ICO1.EnderecoCOM1
            I = I + 1
            Select Case ICO1.VelocidadeCOM1
                Case 1200
                    R(I) = 0
                Case 2400
                    R(I) = 1
                Case 4800
                    R(I) = 2
                Case 9600
                    R(I) = 3
                Case 19200
                    R(I) = 4
                Case 38400
                    R(I) = 5
                Case 57600
                    R(I) = 6
            End Select
            I = I + 1
            R(I) = ICO1.ProtocoloCOM1
            I = I + 1
            R(I) = ICO1.InterfaceCOM2
            I = I + 1
            R(I) = ICO1.EnderecoCOM2
            I = I + 1
            Select Case ICO1.VelocidadeCOM2
                Case 1200
                    R(I) = 0
                Case 2400
                    R(I) = 1
                Case 4800
                    R(I) = 2
                Case 9600
                    R(I) = 3
                Case 19200
                    R(I) = 4
                Case 38400
                    R(I) = 5
                Case 57600
                    R(I) = 6
            End Select
            I = I + 1
            R(I) = ICO1.ProtocoloCOM2
            I = I + 1
            ' After slot 2, II can only be 0, 2, 4 or 6. This is where the limited checks from
            ' slot 3 on take over.
            II = II + 2
        End If
        ' From slot 3 on, a module is written only while II < 5, meaning fewer than three modules
        ' have been written so far. Slots 0 to 2 have no such check, and together they can raise
        ' II to 6 at most. Either way no more than three modules (six ports) reach the frame,
        ' which keeps the padding loop below at zero or more rounds. Further ICO01 slots are
        ' skipped without any error. For example, with ICO01 in slots 1, 4, 7 and 9, slots 1, 4
        ' and 7 are written and slot 9 is dropped.
        If CPU.Barramento_03 = modEnum.enuTipoDeModulo.ICO01 And II < 5 Then
            ' A module's record always starts at 32 + 4 × II, taking II before this block adds 2.
            ' For example, with ICO01 only in slot 3, II is 0, the record starts at 32, and II
            ' becomes 2.
            Dim ICO1 As clsICO1
            ICO1 = CPU.Modulo3
            R(I) = ICO1.InterfaceCOM1
            I = I + 1
            R(I) = ICO1.EnderecoCOM1
            I = I + 1
            Select Case ICO1.VelocidadeCOM1
                Case 1200
                    R(I) = 0
                Case 2400
                    R(I) = 1
                Case 4800
                    R(I) = 2
                Case 9600
                    R(I) = 3
                Case 19200
                    R(I) = 4
                Case 38400
                    R(I) = 5
                Case 57600
                    R(I) = 6
            End Select
            I = I + 1
            R(I) = ICO1.ProtocoloCOM1
            I = I + 1
            R(I) = ICO1.InterfaceCOM2
            I = I + 1
            R(I) = ICO1.EnderecoCOM2
            I = I + 1
            Select Case ICO1.VelocidadeCOM2
                Case 1200
                    R(I) = 0
                Case 2400
                    R(I) = 1
                Case 4800
                    R(I) = 2
                Case 9600
                    R(I) = 3
                Case 19200
                    R(I) = 4
                Case 38400
                    R(I) = 5
                Case 57600
                    R(I) = 6
            End Select
            I = I + 1
            R(I) = ICO1.ProtocoloCOM2
            I = I + 1
            ' After this addition II is at most 6, because the test above only let the block run
            ' with II at 0, 2 or 4.
            II = II + 2
        End If
        ' VB's And evaluates both operands, but both are plain comparisons, so nothing depends on
        ' their order. Once II is 6 the condition is False and the slot is passed over, even when
        ' its bus type is ICO01.
        If CPU.Barramento_04 = modEnum.enuTipoDeModulo.ICO01 And II < 5 Then
            Dim ICO1 As clsICO1
            ICO1 = CPU.Modulo4
            R(I) = ICO1.InterfaceCOM1
            I = I + 1
            R(I) = ICO1.EnderecoCOM1
            I = I + 1
            Select Case ICO1.VelocidadeCOM1
                Case 1200
                    R(I) = 0
                Case 2400
                    R(I) = 1
                Case 4800
                    R(I) = 2
                Case 9600
                    R(I) = 3
                Case 19200
                    R(I) = 4
                Case 38400
                    R(I) = 5
                Case 57600
                    R(I) = 6
            End Select
            I = I + 1
            R(I) = ICO1.ProtocoloCOM1
            I = I + 1
            R(I) = ICO1.InterfaceCOM2
            I = I + 1
            R(I) = ICO1.EnderecoCOM2
            I = I + 1
            Select Case ICO1.VelocidadeCOM2
                Case 1200
                    R(I) = 0
                Case 2400
                    R(I) = 1
                Case 4800
                    R(I) = 2
                Case 9600
                    R(I) = 3
                Case 19200
                    R(I) = 4
                Case 38400
                    R(I) = 5
                Case 57600
                    R(I) = 6
            End Select
            I = I + 1
            R(I) = ICO1.ProtocoloCOM2
            I = I + 1
            II = II + 2
        End If
        ' For example, with ICO01 in slots 2, 4 and 5 and in no others, slot 2 writes at 32, slot
        ' 4 at 40 and slot 5 at 48, and II ends at 6.
        If CPU.Barramento_05 = modEnum.enuTipoDeModulo.ICO01 And II < 5 Then
            Dim ICO1 As clsICO1
            ICO1 = CPU.Modulo5
            R(I) = ICO1.InterfaceCOM1
            I = I + 1
            R(I) = ICO1.EnderecoCOM1
            I = I + 1
            Select Case ICO1.VelocidadeCOM1
                Case 1200
                    R(I) = 0
                Case 2400
                    R(I) = 1
                Case 4800
                    R(I) = 2
                Case 9600
                    R(I) = 3
                Case 19200
                    R(I) = 4
                Case 38400
                    R(I) = 5
                Case 57600
                    R(I) = 6
            End Select
            I = I + 1
            R(I) = ICO1.ProtocoloCOM1
            I = I + 1
            R(I) = ICO1.InterfaceCOM2
            I = I + 1
            R(I) = ICO1.EnderecoCOM2
            I = I + 1
            Select Case ICO1.VelocidadeCOM2
                Case 1200
                    R(I) = 0
                Case 2400
                    R(I) = 1
                Case 4800
                    R(I) = 2
                Case 9600
                    R(I) = 3
                Case 19200
                    R(I) = 4
                Case 38400
                    R(I) = 5
                Case 57600
                    R(I) = 6
            End Select
            I = I + 1
            R(I) = ICO1.ProtocoloCOM2
            I = I + 1
            II = II + 2
        End If
        ' Slot 6 can be written only if at most two earlier ICO01 slots were taken. Its record
        ' would start at 32, 40 or 48.
        If CPU.Barramento_06 = modEnum.enuTipoDeModulo.ICO01 And II < 5 Then
            Dim ICO1 As clsICO1
            ICO1 = CPU.Modulo6
            R(I) = ICO1.InterfaceCOM1
            I = I + 1
            R(I) = ICO1.EnderecoCOM1
            I = I + 1
            Select Case ICO1.VelocidadeCOM1
                Case 1200
                    R(I) = 0
                Case 2400
                    R(I) = 1
                Case 4800
                    R(I) = 2
                Case 9600
                    R(I) = 3
                Case 19200
                    R(I) = 4
                Case 38400
                    R(I) = 5
                Case 57600
                    R(I) = 6
            End Select
            I = I + 1
            R(I) = ICO1.ProtocoloCOM1
            I = I + 1
            R(I) = ICO1.InterfaceCOM2
            I = I + 1
            R(I) = ICO1.EnderecoCOM2
            I = I + 1
            Select Case ICO1.VelocidadeCOM2
                Case 1200
                    R(I) = 0
                Case 2400
                    R(I) = 1
                Case 4800
                    R(I) = 2
                Case 9600
                    R(I) = 3
                Case 19200
                    R(I) = 4
                Case 38400
                    R(I) = 5
                Case 57600
                    R(I) = 6
            End Select
            I = I + 1
            R(I) = ICO1.ProtocoloCOM2
            I = I + 1
            II = II + 2
        End If
        ' Order in the frame follows slot number alone. The block carries no slot numbers, so a
        ' reader of the frame learns which module a record belongs to only from the bus type bytes
        ' at offsets 0 to 15.
        If CPU.Barramento_07 = modEnum.enuTipoDeModulo.ICO01 And II < 5 Then
            Dim ICO1 As clsICO1
            ICO1 = CPU.Modulo7
            R(I) = ICO1.InterfaceCOM1
            I = I + 1
            R(I) = ICO1.EnderecoCOM1
            I = I + 1
            Select Case ICO1.VelocidadeCOM1
                Case 1200
                    R(I) = 0
                Case 2400
                    R(I) = 1
                Case 4800
                    R(I) = 2
                Case 9600
                    R(I) = 3
                Case 19200
                    R(I) = 4
                Case 38400
                    R(I) = 5
                Case 57600
                    R(I) = 6
            End Select
            I = I + 1
            R(I) = ICO1.ProtocoloCOM1
            I = I + 1
            R(I) = ICO1.InterfaceCOM2
            I = I + 1
            R(I) = ICO1.EnderecoCOM2
            I = I + 1
            Select Case ICO1.VelocidadeCOM2
                Case 1200
                    R(I) = 0
                Case 2400
                    R(I) = 1
                Case 4800
                    R(I) = 2
                Case 9600
                    R(I) = 3
                Case 19200
                    R(I) = 4
                Case 38400
                    R(I) = 5
                Case 57600
                    R(I) = 6
            End Select
            I = I + 1
            R(I) = ICO1.ProtocoloCOM2
            I = I + 1
            II = II + 2
        End If
        ' The same II < 5 rule holds for slot 8. An ICO01 here is dropped silently when three
        ' records are already in the block.
        If CPU.Barramento_08 = modEnum.enuTipoDeModulo.ICO01 And II < 5 Then
            Dim ICO1 As clsICO1
            ICO1 = CPU.Modulo8
            R(I) = ICO1.InterfaceCOM1
            I = I + 1
            R(I) = ICO1.EnderecoCOM1
            I = I + 1
            Select Case ICO1.VelocidadeCOM1
                Case 1200
                    R(I) = 0
                Case 2400
                    R(I) = 1
                Case 4800
                    R(I) = 2
                Case 9600
                    R(I) = 3
                Case 19200
                    R(I) = 4
                Case 38400
                    R(I) = 5
                Case 57600
                    R(I) = 6
            End Select
            I = I + 1
            R(I) = ICO1.ProtocoloCOM1
            I = I + 1
            R(I) = ICO1.InterfaceCOM2
            I = I + 1
            R(I) = ICO1.EnderecoCOM2
            I = I + 1
            Select Case ICO1.VelocidadeCOM2
                Case 1200
                    R(I) = 0
                Case 2400
                    R(I) = 1
                Case 4800
                    R(I) = 2
                Case 9600
                    R(I) = 3
                Case 19200
                    R(I) = 4
                Case 38400
                    R(I) = 5
                Case 57600
                    R(I) = 6
            End Select
            I = I + 1
            R(I) = ICO1.ProtocoloCOM2
            I = I + 1
            II = II + 2
        End If
        ' Slot 9 follows the same limit and writes the same 8-byte record shape.
        If CPU.Barramento_09 = modEnum.enuTipoDeModulo.ICO01 And II < 5 Then
            Dim ICO1 As clsICO1
            ICO1 = CPU.Modulo9
            R(I) = ICO1.InterfaceCOM1
            I = I + 1
            R(I) = ICO1.EnderecoCOM1
            I = I + 1
            Select Case ICO1.VelocidadeCOM1
                Case 1200
                    R(I) = 0
                Case 2400
                    R(I) = 1
                Case 4800
                    R(I) = 2
                Case 9600
                    R(I) = 3
                Case 19200
                    R(I) = 4
                Case 38400
                    R(I) = 5
                Case 57600
                    R(I) = 6
            End Select
            I = I + 1
            R(I) = ICO1.ProtocoloCOM1
            I = I + 1
            R(I) = ICO1.InterfaceCOM2
            I = I + 1
            R(I) = ICO1.EnderecoCOM2
            I = I + 1
            Select Case ICO1.VelocidadeCOM2
                Case 1200
                    R(I) = 0
                Case 2400
                    R(I) = 1
                Case 4800
                    R(I) = 2
                Case 9600
                    R(I) = 3
                Case 19200
                    R(I) = 4
                Case 38400
                    R(I) = 5
                Case 57600
                    R(I) = 6
            End Select
            I = I + 1
            R(I) = ICO1.ProtocoloCOM2
            I = I + 1
            II = II + 2
        End If
        ' Slot 10 follows the same limit and offset formula, 32 + 4 × II.
        If CPU.Barramento_10 = modEnum.enuTipoDeModulo.ICO01 And II < 5 Then
            Dim ICO1 As clsICO1
            ICO1 = CPU.Modulo10
            R(I) = ICO1.InterfaceCOM1
            I = I + 1
            R(I) = ICO1.EnderecoCOM1
            I = I + 1
            Select Case ICO1.VelocidadeCOM1
                Case 1200
                    R(I) = 0
                Case 2400
                    R(I) = 1
                Case 4800
                    R(I) = 2
                Case 9600
                    R(I) = 3
                Case 19200
                    R(I) = 4
                Case 38400
                    R(I) = 5
                Case 57600
                    R(I) = 6
            End Select
            I = I + 1
            R(I) = ICO1.ProtocoloCOM1
            I = I + 1
            R(I) = ICO1.InterfaceCOM2
            I = I + 1
            R(I) = ICO1.EnderecoCOM2
            I = I + 1
            Select Case ICO1.VelocidadeCOM2
                Case 1200
                    R(I) = 0
                Case 2400
                    R(I) = 1
                Case 4800
                    R(I) = 2
                Case 9600
                    R(I) = 3
                Case 19200
                    R(I) = 4
                Case 38400
                    R(I) = 5
                Case 57600
                    R(I) = 6
            End Select
            I = I + 1
            R(I) = ICO1.ProtocoloCOM2
            I = I + 1
            II = II + 2
        End If
        ' Slot 11 follows the same limit and the same record layout.
        If CPU.Barramento_11 = modEnum.enuTipoDeModulo.ICO01 And II < 5 Then
            Dim ICO1 As clsICO1
            ICO1 = CPU.Modulo11
            R(I) = ICO1.InterfaceCOM1
            I = I + 1
            R(I) = ICO1.EnderecoCOM1
            I = I + 1
            Select Case ICO1.VelocidadeCOM1
                Case 1200
                    R(I) = 0
                Case 2400
                    R(I) = 1
                Case 4800
                    R(I) = 2
                Case 9600
                    R(I) = 3
                Case 19200
                    R(I) = 4
                Case 38400
                    R(I) = 5
                Case 57600
                    R(I) = 6
            End Select
            I = I + 1
            R(I) = ICO1.ProtocoloCOM1
            I = I + 1
            R(I) = ICO1.InterfaceCOM2
            I = I + 1
            R(I) = ICO1.EnderecoCOM2
            I = I + 1
            Select Case ICO1.VelocidadeCOM2
                Case 1200
                    R(I) = 0
                Case 2400
                    R(I) = 1
                Case 4800
                    R(I) = 2
                Case 9600
                    R(I) = 3
                Case 19200
                    R(I) = 4
                Case 38400
                    R(I) = 5
                Case 57600
                    R(I) = 6
            End Select
            I = I + 1
            R(I) = ICO1.ProtocoloCOM2
            I = I + 1
            II = II + 2
        End If
        ' Slot 12 follows the same limit and the same record layout.
        If CPU.Barramento_12 = modEnum.enuTipoDeModulo.ICO01 And II < 5 Then
            Dim ICO1 As clsICO1
            ICO1 = CPU.Modulo12
            R(I) = ICO1.InterfaceCOM1
            I = I + 1
            R(I) = ICO1.EnderecoCOM1
            I = I + 1
            Select Case ICO1.VelocidadeCOM1
                Case 1200
                    R(I) = 0
                Case 2400
                    R(I) = 1
                Case 4800
                    R(I) = 2
                Case 9600
                    R(I) = 3
                Case 19200
                    R(I) = 4
                Case 38400
                    R(I) = 5
                Case 57600
                    R(I) = 6
            End Select
            I = I + 1
            R(I) = ICO1.ProtocoloCOM1
            I = I + 1
            R(I) = ICO1.InterfaceCOM2
            I = I + 1
            R(I) = ICO1.EnderecoCOM2
            I = I + 1
            Select Case ICO1.VelocidadeCOM2
                Case 1200
                    R(I) = 0
                Case 2400
                    R(I) = 1
                Case 4800
                    R(I) = 2
                Case 9600
                    R(I) = 3
                Case 19200
                    R(I) = 4
                Case 38400
                    R(I) = 5
                Case 57600
                    R(I) = 6
            End Select
            I = I + 1
            R(I) = ICO1.ProtocoloCOM2
            I = I + 1
            II = II + 2
        End If
        ' Slot 13 follows the same limit and the same record layout.
        If CPU.Barramento_13 = modEnum.enuTipoDeModulo.ICO01 And II < 5 Then
            Dim ICO1 As clsICO1
            ICO1 = CPU.Modulo13
            R(I) = ICO1.InterfaceCOM1
            I = I + 1
            R(I) = ICO1.EnderecoCOM1
            I = I + 1
            Select Case ICO1.VelocidadeCOM1
                Case 1200
                    R(I) = 0
                Case 2400
                    R(I) = 1
                Case 4800
                    R(I) = 2
                Case 9600
                    R(I) = 3
                Case 19200
                    R(I) = 4
                Case 38400
                    R(I) = 5
                Case 57600
                    R(I) = 6
            End Select
            I = I + 1
            R(I) = ICO1.ProtocoloCOM1
            I = I + 1
            R(I) = ICO1.InterfaceCOM2
            I = I + 1
            R(I) = ICO1.EnderecoCOM2
            I = I + 1
            Select Case ICO1.VelocidadeCOM2
                Case 1200
                    R(I) = 0
                Case 2400
                    R(I) = 1
                Case 4800
                    R(I) = 2
                Case 9600
                    R(I) = 3
                Case 19200
                    R(I) = 4
                Case 38400
                    R(I) = 5
                Case 57600
                    R(I) = 6
            End Select
            I = I + 1
            R(I) = ICO1.ProtocoloCOM2
            I = I + 1
            II = II + 2
        End If
        ' Slot 14 follows the same limit and the same record layout.
        If CPU.Barramento_14 = modEnum.enuTipoDeModulo.ICO01 And II < 5 Then
            Dim ICO1 As clsICO1
            ICO1 = CPU.Modulo14
            R(I) = ICO1.InterfaceCOM1
            I = I + 1
            R(I) = ICO1.EnderecoCOM1
            I = I + 1
            Select Case ICO1.VelocidadeCOM1
                Case 1200
                    R(I) = 0
                Case 2400
                    R(I) = 1
                Case 4800
                    R(I) = 2
                Case 9600
                    R(I) = 3
                Case 19200
                    R(I) = 4
                Case 38400
                    R(I) = 5
                Case 57600
                    R(I) = 6
            End Select
            I = I + 1
            R(I) = ICO1.ProtocoloCOM1
            I = I + 1
            R(I) = ICO1.InterfaceCOM2
            I = I + 1
            R(I) = ICO1.EnderecoCOM2
            I = I + 1
            Select Case ICO1.VelocidadeCOM2
                Case 1200
                    R(I) = 0
                Case 2400
                    R(I) = 1
                Case 4800
                    R(I) = 2
                Case 9600
                    R(I) = 3
                Case 19200
                    R(I) = 4
                Case 38400
                    R(I) = 5
                Case 57600
                    R(I) = 6
            End Select
            I = I + 1
            R(I) = ICO1.ProtocoloCOM2
            I = I + 1
            II = II + 2
        End If
        ' Slot 15 is the last candidate. Its record can appear only if fewer than three earlier
        ' slots wrote one, and it would start at 32 + 4 × II.
        If CPU.Barramento_15 = modEnum.enuTipoDeModulo.ICO01 And II < 5 Then
            Dim ICO1 As clsICO1
            ICO1 = CPU.Modulo15
            R(I) = ICO1.InterfaceCOM1
            I = I + 1
            R(I) = ICO1.EnderecoCOM1
            I = I + 1
            Select Case ICO1.VelocidadeCOM1
                Case 1200
                    R(I) = 0
                Case 2400
                    R(I) = 1
                Case 4800
                    R(I) = 2
                Case 9600
                    R(I) = 3
                Case 19200
                    R(I) = 4
                Case 38400
                    R(I) = 5
                Case 57600
                    R(I) = 6
            End Select
            I = I + 1
            R(I) = ICO1.ProtocoloCOM1
            I = I + 1
            R(I) = ICO1.InterfaceCOM2
            I = I + 1
            R(I) = ICO1.EnderecoCOM2
            I = I + 1
            Select Case ICO1.VelocidadeCOM2
                Case 1200
                    R(I) = 0
                Case 2400
                    R(I) = 1
                Case 4800
                    R(I) = 2
                Case 9600
                    R(I) = 3
                Case 19200
                    R(I) = 4
                Case 38400
                    R(I) = 5
                Case 57600
                    R(I) = 6
            End Select
            I = I + 1
            R(I) = ICO1.ProtocoloCOM2
            I = I + 1
            II = II + 2
        End If

        ' The padding loop runs 7 - II times and writes 4 zero bytes each time, so the
        ' communication module block is always 28 bytes, whatever the number of modules. With no
        ' modules, II = 0 gives 7 rounds of 4, which is 28 zero bytes. With two modules, II = 4
        ' gives 16 data bytes plus 3 rounds of 4, which is 28. With three modules, II = 6 gives 24
        ' data bytes plus 1 round of 4, which is 28. The block covers offsets 32 to 59, so the
        ' Ethernet section always starts at offset 60.
        For Jj As Integer = II To 6
            ' The block has room for seven 4-byte port records. II of them came from modules, and
            ' each round here fills one of the rest. So 4 × II data bytes plus 4 × (7 − II) zeros
            ' always adds up to 28.
            R(I) = 0
            I = I + 1
            R(I) = 0
            I = I + 1
            R(I) = 0
            I = I + 1
            R(I) = 0
            I = I + 1
        Next Jj

        ' Ethernet
        Dim EthTri As clsInterfaceEthernetTrinium
        ' If InterfaceEth is Nothing, the Else branch writes the same number of zero bytes. Both
        ' branches produce 128 bytes: 28 bytes of fields plus 40 + 30 + 30 bytes of text.
        EthTri = CPU.InterfaceSerial.InterfaceEth
        ' Only InterfaceEth is tested for Nothing. CPU.InterfaceSerial was already dereferenced
        ' for the COM1 and COM2 records, so it must be set before this point.
        If Not IsNothing(EthTri) Then
            ' The Ethernet fields, in order, take 28 bytes: local IP 4, local port 2, gateway 4,
            ' mask 4, then one byte each for IP method, TCP mode, protocol and DNS, server IP 4,
            ' server port 2, DNS IP 4. Each single value must fit in a byte.
            R(I) = EthTri.Local_IP1
            ' The local IP takes offsets 60 to 63, one octet per byte, in the order IP1, IP2, IP3,
            ' IP4.
            I = I + 1
            R(I) = EthTri.Local_IP2
            I = I + 1
            R(I) = EthTri.Local_IP3
            I = I + 1
            R(I) = EthTri.Local_IP4
            I = I + 1
            ' Ports are written high byte first. For example, 502 gives 1 then 246, since 1 × 256
            ' + 246 = 502. The port must be between 0 and 65535, or the high byte exceeds 255 and
            ' the assignment overflows.
            R(I) = EthTri.Porta_Local \ 256
            ' The backslash is integer division and drops the remainder, giving the high byte at
            ' offset 64. And 255 keeps only the low 8 bits, giving the low byte at offset 65.
            I = I + 1
            R(I) = EthTri.Porta_Local And 255
            I = I + 1
            ' The gateway octets take offsets 66 to 69.
            R(I) = EthTri.Gateway_IP1
            I = I + 1
            R(I) = EthTri.Gateway_IP2
            I = I + 1
            R(I) = EthTri.Gateway_IP3
            I = I + 1
            R(I) = EthTri.Gateway_IP4
            I = I + 1
            ' The mask octets take offsets 70 to 73.
            R(I) = EthTri.Mascara_IP1
            I = I + 1
            R(I) = EthTri.Mascara_IP2
            I = I + 1
            R(I) = EthTri.Mascara_IP3
            I = I + 1
            R(I) = EthTri.Mascara_IP4
            I = I + 1
            ' Four single-byte settings follow at offsets 74 to 77: IP method, TCP mode, Ethernet
            ' protocol and the DNS byte, in that order.
            R(I) = EthTri.Metodo_IP
            I = I + 1
            R(I) = EthTri.Modo_TCP
            I = I + 1
            R(I) = EthTri.Protocolo_Ethernet
            I = I + 1
            R(I) = EthTri.DNS
            I = I + 1
            ' The server IP octets take offsets 78 to 81.
            R(I) = EthTri.Servidor_IP1
            I = I + 1
            R(I) = EthTri.Servidor_IP2
            I = I + 1
            R(I) = EthTri.Servidor_IP3
            I = I + 1
            R(I) = EthTri.Servidor_IP4
            I = I + 1
            ' The server port is written high byte first, the same way as the local port.
            R(I) = EthTri.Porta_Servidor \ 256
            ' The server port goes to offsets 82 (high byte) and 83 (low byte).
            I = I + 1
            R(I) = EthTri.Porta_Servidor And 255
            I = I + 1
            R(I) = EthTri.DNS_IP1
            I = I + 1
            R(I) = EthTri.DNS_IP2
            I = I + 1
            R(I) = EthTri.DNS_IP3
            I = I + 1
            R(I) = EthTri.DNS_IP4
            I = I + 1

            ' The domain is a fixed 40-byte field at offsets 88 to 127. Longer text is cut at 40
            ' characters, and shorter text is padded with zeros. A domain of exactly 40 characters
            ' has no terminating zero. An empty string gives 40 zeros, while Nothing throws on
            ' .Length. Asc maps characters through the system ANSI code page, so the bytes for
            ' non-ASCII characters depend on the machine.
            For J = 0 To 39
                ' The loop always runs 40 times, and the test chooses between a character and a
                ' zero. For example, "abc" fills offsets 88 to 90 with its three character codes
                ' and 91 to 127 with zeros.
                If J < EthTri.Domínio.Length Then
                    ' Each character becomes one byte. On a double-byte code page, Asc can return
                    ' a value outside 0 to 255 for some characters, and the implicit narrowing
                    ' into R then throws OverflowException.
                    R(I) = Asc(EthTri.Domínio.Substring(J, 1))
                    I = I + 1
                Else
                    R(I) = 0
                    I = I + 1
                End If
            Next

            ' The PPPoE ID is a fixed 30-byte field at offsets 128 to 157. It follows the same
            ' truncation, padding and Nothing rules as the domain.
            For J = 0 To 29
                ' The field starts at offset 128. For example, a 35-character ID keeps its first
                ' 30 characters and the last 5 are left out.
                If J < EthTri.PPPoE_ID.Length Then
                    ' The same one-byte-per-character Asc mapping as the domain applies, with the
                    ' same code page dependence.
                    R(I) = Asc(EthTri.PPPoE_ID.Substring(J, 1))
                    I = I + 1
                Else
                    R(I) = 0
                    I = I + 1
                End If
            Next

            ' The PPPoE password is a fixed 30-byte field at offsets 158 to 187. It follows the
            ' same truncation and padding rules, and is written character by character as it is
            ' stored.
            For J = 0 To 29
                If J < EthTri.Senha_PPPoE.Length Then
                    ' The same Asc mapping applies here as for the domain.
                    R(I) = Asc(EthTri.Senha_PPPoE.Substring(J, 1))
                    I = I + 1
                Else
                    R(I) = 0
                    I = I + 1
                End If
            Next
        Else
            ' These 28 zero bytes match, one for one, the 28 Ethernet field bytes in the other
            ' branch.
            R(I) = 0
            ' This branch starts at offset 60, as the other one does, and must end at 188 so the
            ' filter section keeps its place.
            I = I + 1
            R(I) = 0
            I = I + 1
            R(I) = 0
            I = I + 1
            R(I) = 0
            I = I + 1
            R(I) = 0
            I = I + 1
            R(I) = 0
            I = I + 1
            R(I) = 0
            I = I + 1
            R(I) = 0
            I = I + 1
            R(I) = 0
            I = I + 1
            R(I) = 0
            I = I + 1
            R(I) = 0
            I = I + 1
            R(I) = 0
            I = I + 1
            R(I) = 0
            I = I + 1
            R(I) = 0
            I = I + 1
            R(I) = 0
            I = I + 1
            R(I) = 0
            I = I + 1
            R(I) = 0
            I = I + 1
            R(I) = 0
            I = I + 1
            R(I) = 0
            I = I + 1
            R(I) = 0
            I = I + 1
            R(I) = 0
            I = I + 1
            R(I) = 0
            I = I + 1
            R(I) = 0
            I = I + 1
            R(I) = 0
            I = I + 1
            R(I) = 0
            I = I + 1
            R(I) = 0
            I = I + 1
            R(I) = 0
            I = I + 1
            R(I) = 0
            I = I + 1
            ' Zeros for the 40-byte domain field and the two 30-byte PPPoE fields, so this branch
            ' keeps the same 128-byte size.
            For J = 0 To 39
                ' The loop bounds 40, 30 and 30 mirror the domain, ID and password field lengths.
                ' A change to any of those fields must be made in both branches.
                R(I) = 0
                I = I + 1
            Next

            ' The 30 zeros here take the PPPoE ID's place, at offsets 128 to 157.
            For J = 0 To 29
                R(I) = 0
                I = I + 1
            Next

            For J = 0 To 29
                R(I) = 0
                I = I + 1
            Next

        End If

        ' The filter section is one byte per bus slot, in order 0 to 15. It is always 16 bytes at
        ' offsets 188 to 203, because an empty slot or a module with no analog inputs still writes
        ' a 0. A count of zero or below counts as no inputs. CByte throws if Filtro is outside 0
        ' to 255.
        If Not IsNothing(CPU.Modulo0) Then
            ' The filter section tests whether ModuloN is set and looks at its input count. The
            ' bus type bytes are not consulted here. Slot 0's filter lands at offset 188.
            If CPU.Modulo0.Entradas_Analogicas > 0 Then
                ' Filtro is converted with CByte only when the slot has inputs. A slot without
                ' inputs never has its Filtro read.
                R(I) = CByte(CPU.Modulo0.Filtro)
                I = I + 1
            Else
                R(I) = 0
                I = I + 1
            End If
        Else
            R(I) = 0
            I = I + 1
        End If
        ' Slot 1's filter byte is at offset 189. In general slot N's is at 188 + N.
        If Not IsNothing(CPU.Modulo1) Then
            If CPU.Modulo1.Entradas_Analogicas > 0 Then
                R(I) = CByte(CPU.Modulo1.Filtro)
                I = I + 1
            Else
                R(I) = 0
                I = I + 1
            End If
        Else
            R(I) = 0
            I = I + 1
        End If
        If Not IsNothing(CPU.Modulo2) Then
            If CPU.Modulo2.Entradas_Analogicas > 0 Then
                R(I) = CByte(CPU.Modulo2.Filtro)
                I = I + 1
            Else
                R(I) = 0
                I = I + 1
            End If
        Else
            R(I) = 0
            I = I + 1
        End If
        If Not IsNothing(CPU.Modulo3) Then
            If CPU.Modulo3.Entradas_Analogicas > 0 Then
                R(I) = CByte(CPU.Modulo3.Filtro)
                I = I + 1
            Else
                R(I) = 0
                I = I + 1
            End If
        Else
            R(I) = 0
            I = I + 1
        End If
        If Not IsNothing(CPU.Modulo4) Then
            If CPU.Modulo4.Entradas_Analogicas > 0 Then
                R(I) = CByte(CPU.Modulo4.Filtro)
                I = I + 1
            Else
                R(I) = 0
                I = I + 1
            End If
        Else
            R(I) = 0
            I = I + 1
        End If

        ' For example, slot 5's filter byte is at 193, whether or not slots 0 to 4 hold modules.
        If Not IsNothing(CPU.Modulo5) Then
            If CPU.Modulo5.Entradas_Analogicas > 0 Then
                R(I) = CByte(CPU.Modulo5.Filtro)
                I = I + 1
            Else
                R(I) = 0
                I = I + 1
            End If
        Else
            R(I) = 0
            I = I + 1
        End If
        If Not IsNothing(CPU.Modulo6) Then
            If CPU.Modulo6.Entradas_Analogicas > 0 Then
                R(I) = CByte(CPU.Modulo6.Filtro)
                I = I + 1
            Else
                R(I) = 0
                I = I + 1
            End If
        Else
            R(I) = 0
            I = I + 1
        End If
        If Not IsNothing(CPU.Modulo7) Then
            If CPU.Modulo7.Entradas_Analogicas > 0 Then
                R(I) = CByte(CPU.Modulo7.Filtro)
                I = I + 1
            Else
                R(I) = 0
                I = I + 1
            End If
        Else
            R(I) = 0
            I = I + 1
        End If
        If Not IsNothing(CPU.Modulo8) Then
            If CPU.Modulo8.Entradas_Analogicas > 0 Then
                R(I) = CByte(CPU.Modulo8.Filtro)
                I = I + 1
            Else
                R(I) = 0
                I = I + 1
            End If
        Else
            R(I) = 0
            I = I + 1
        End If
        ' Slot 9's filter byte is at offset 197.
        If Not IsNothing(CPU.Modulo9) Then
            If CPU.Modulo9.Entradas_Analogicas > 0 Then
                R(I) = CByte(CPU.Modulo9.Filtro)
                I = I + 1
            Else
                R(I) = 0
                I = I + 1
            End If
        Else
            R(I) = 0
            I = I + 1
        End If
        If Not IsNothing(CPU.Modulo10) Then
            If CPU.Modulo10.Entradas_Analogicas > 0 Then
                R(I) = CByte(CPU.Modulo10.Filtro)
                I = I + 1
            Else
                R(I) = 0
                I = I + 1
            End If
        Else
            R(I) = 0
            I = I + 1
        End If
        If Not IsNothing(CPU.Modulo11) Then
            If CPU.Modulo11.Entradas_Analogicas > 0 Then
                R(I) = CByte(CPU.Modulo11.Filtro)
                I = I + 1
            Else
                R(I) = 0
                I = I + 1
            End If
        Else
            R(I) = 0
            I = I + 1
        End If
        If Not IsNothing(CPU.Modulo12) Then
            If CPU.Modulo12.Entradas_Analogicas > 0 Then
                R(I) = CByte(CPU.Modulo12.Filtro)
                I = I + 1
            Else
                R(I) = 0
                I = I + 1
            End If
        Else
            R(I) = 0
            I = I + 1
        End If
        If Not IsNothing(CPU.Modulo13) Then
            If CPU.Modulo13.Entradas_Analogicas > 0 Then
                R(I) = CByte(CPU.Modulo13.Filtro)
                I = I + 1
            Else
                R(I) = 0
                I = I + 1
            End If
        Else
            R(I) = 0
            I = I + 1
        End If
        If Not IsNothing(CPU.Modulo14) Then
            If CPU.Modulo14.Entradas_Analogicas > 0 Then
                R(I) = CByte(CPU.Modulo14.Filtro)
                I = I + 1
            Else
                R(I) = 0
                I = I + 1
            End If
        Else
            R(I) = 0
            I = I + 1
        End If
        If Not IsNothing(CPU.Modulo15) Then
            If CPU.Modulo15.Entradas_Analogicas > 0 Then
                R(I) = CByte(CPU.Modulo15.Filtro)
                I = I + 1
            Else
                R(I) = 0
                I = I + 1
            End If
        Else
            R(I) = 0
            I = I + 1
        End If


        ' This section has a variable length. Each slot with a module and at least one analog
        ' input writes 2 bytes per input, in slot order. Slots without inputs write nothing.
        ' Nothing in the frame marks which slot a value belongs to, so a value's position depends
        ' on the input counts of all earlier slots. FEADs must hold at least Entradas_Analogicas
        ' entries. II is reused here as the loop index, because the port count is no longer needed
        ' after the padding loop.
        If Not IsNothing(CPU.Modulo0) Then
            ' J takes the slot's input count. The For bound J − 1 is computed once when the loop
            ' starts.
            J = CPU.Modulo0.Entradas_Analogicas
            If J > 0 Then
                Dim VL As UInt16()
                ' With J above zero, a FEADs of Nothing throws NullReferenceException at the first
                ' VL(II) read.
                VL = CPU.Modulo0.FEADs
                ' This loop overwrites II on every use, which is why the communication module
                ' count above has to be finished before this point.
                For II = 0 To J - 1
                    ' Each input value is written high byte first. For example, 4095 gives 15 then
                    ' 255, since 15 × 256 + 255 = 4095.
                    R(I) = VL(II) \ 256
                    I = I + 1
                    ' A UInt16 is at most 65535, so the high byte from \ 256 is at most 255 and
                    ' these two stores cannot overflow.
                    R(I) = VL(II) And 255
                    I = I + 1
                Next

            End If
        End If
        ' For example, if Modulo0 has 2 inputs and Modulo1 has 3, slot 0's values take offsets 204
        ' to 207 and slot 1's take 208 to 213.
        If Not IsNothing(CPU.Modulo1) Then
            J = CPU.Modulo1.Entradas_Analogicas
            If J > 0 Then
                Dim VL As UInt16()
                VL = CPU.Modulo1.FEADs
                For II = 0 To J - 1
                    R(I) = VL(II) \ 256
                    I = I + 1
                    R(I) = VL(II) And 255
                    I = I + 1
                Next

            End If
        End If
        If Not IsNothing(CPU.Modulo2) Then
            J = CPU.Modulo2.Entradas_Analogicas
            If J > 0 Then
                Dim VL As UInt16()
                VL = CPU.Modulo2.FEADs
                For II = 0 To J - 1
                    R(I) = VL(II) \ 256
                    I = I + 1
                    R(I) = VL(II) And 255
                    I = I + 1
                Next

            End If
        End If
        If Not IsNothing(CPU.Modulo3) Then
            J = CPU.Modulo3.Entradas_Analogicas
            If J > 0 Then
                Dim VL As UInt16()
                VL = CPU.Modulo3.FEADs
                For II = 0 To J - 1
                    R(I) = VL(II) \ 256
                    I = I + 1
                    R(I) = VL(II) And 255
                    I = I + 1
                Next

            End If
        End If
        If Not IsNothing(CPU.Modulo4) Then
            J = CPU.Modulo4.Entradas_Analogicas
            If J > 0 Then
                Dim VL As UInt16()
                VL = CPU.Modulo4.FEADs
                For II = 0 To J - 1
                    R(I) = VL(II) \ 256
                    I = I + 1
                    R(I) = VL(II) And 255
                    I = I + 1
                Next

            End If
        End If
        ' Slot 5's values start wherever the inputs of slots 0 to 4 ended, which is 204 plus twice
        ' their combined input count.
        If Not IsNothing(CPU.Modulo5) Then
            J = CPU.Modulo5.Entradas_Analogicas
            If J > 0 Then
                Dim VL As UInt16()
                VL = CPU.Modulo5.FEADs
                For II = 0 To J - 1
                    R(I) = VL(II) \ 256
                    I = I + 1
                    R(I) = VL(II) And 255
                    I = I + 1
                Next

            End If
        End If
        If Not IsNothing(CPU.Modulo6) Then
            J = CPU.Modulo6.Entradas_Analogicas
            If J > 0 Then
                Dim VL As UInt16()
                VL = CPU.Modulo6.FEADs
                For II = 0 To J - 1
                    R(I) = VL(II) \ 256
                    I = I + 1
                    R(I) = VL(II) And 255
                    I = I + 1
                Next

            End If
        End If
        If Not IsNothing(CPU.Modulo7) Then
            J = CPU.Modulo7.Entradas_Analogicas
            If J > 0 Then
                Dim VL As UInt16()
                VL = CPU.Modulo7.FEADs
                For II = 0 To J - 1
                    R(I) = VL(II) \ 256
                    I = I + 1
                    R(I) = VL(II) And 255
                    I = I + 1
                Next

            End If
        End If
        If Not IsNothing(CPU.Modulo8) Then
            J = CPU.Modulo8.Entradas_Analogicas
            If J > 0 Then
                Dim VL As UInt16()
                VL = CPU.Modulo8.FEADs
                For II = 0 To J - 1
                    R(I) = VL(II) \ 256
                    I = I + 1
                    R(I) = VL(II) And 255
                    I = I + 1
                Next

            End If
        End If
        If Not IsNothing(CPU.Modulo9) Then
            J = CPU.Modulo9.Entradas_Analogicas
            If J > 0 Then
                Dim VL As UInt16()
                VL = CPU.Modulo9.FEADs
                For II = 0 To J - 1
                    R(I) = VL(II) \ 256
                    I = I + 1
                    R(I) = VL(II) And 255
                    I = I + 1
                Next

            End If
        End If
        If Not IsNothing(CPU.Modulo10) Then
            J = CPU.Modulo10.Entradas_Analogicas
            If J > 0 Then
                Dim VL As UInt16()
                VL = CPU.Modulo10.FEADs
                For II = 0 To J - 1
                    R(I) = VL(II) \ 256
                    I = I + 1
                    R(I) = VL(II) And 255
                    I = I + 1
                Next

            End If
        End If
        If Not IsNothing(CPU.Modulo11) Then
            J = CPU.Modulo11.Entradas_Analogicas
            If J > 0 Then
                Dim VL As UInt16()
                VL = CPU.Modulo11.FEADs
                For II = 0 To J - 1
                    R(I) = VL(II) \ 256
                    I = I + 1
                    R(I) = VL(II) And 255
                    I = I + 1
                Next

            End If
        End If
        If Not IsNothing(CPU.Modulo12) Then
            J = CPU.Modulo12.Entradas_Analogicas
            If J > 0 Then
                Dim VL As UInt16()
                VL = CPU.Modulo12.FEADs
                For II = 0 To J - 1
                    R(I) = VL(II) \ 256
                    I = I + 1
                    R(I) = VL(II) And 255
                    I = I + 1
                Next

            End If
        End If
        If Not IsNothing(CPU.Modulo13) Then
            J = CPU.Modulo13.Entradas_Analogicas
            If J > 0 Then
                Dim VL As UInt16()
                VL = CPU.Modulo13.FEADs
                For II = 0 To J - 1
                    R(I) = VL(II) \ 256
                    I = I + 1
                    R(I) = VL(II) And 255
                    I = I + 1
                Next

            End If
        End If
        If Not IsNothing(CPU.Modulo14) Then
            J = CPU.Modulo14.Entradas_Analogicas
            If J > 0 Then
                Dim VL As UInt16()
                VL = CPU.Modulo14.FEADs
                For II = 0 To J - 1
                    R(I) = VL(II) \ 256
                    I = I + 1
                    R(I) = VL(II) And 255
                    I = I + 1
                Next

            End If
        End If
        ' The input section ends at 204 + 2 × (total inputs). Together with the outputs it must
        ' fit in 797 bytes. For example, 390 inputs take 780 bytes, which leaves room for at most
        ' 17 output bytes.
        If Not IsNothing(CPU.Modulo15) Then
            J = CPU.Modulo15.Entradas_Analogicas
            If J > 0 Then
                Dim VL As UInt16()
                VL = CPU.Modulo15.FEADs
                For II = 0 To J - 1
                    R(I) = VL(II) \ 256
                    I = I + 1
                    R(I) = VL(II) And 255
                    I = I + 1
                Next

            End If
        End If
        ' Analog output modes come after all input values, with one byte per output in slot order.
        ' As with the inputs, slots with no outputs write nothing, and ModoDAs must hold at least
        ' Saidas_Analogicas entries. Filters, input values and output modes are each grouped for
        ' all slots rather than per slot, so moving a section changes every offset after it.
        If Not IsNothing(CPU.Modulo0) Then
            ' J now holds the output count. It is read separately from the input count, so a
            ' module can contribute outputs here while having no inputs above.
            J = CPU.Modulo0.Saidas_Analogicas
            If J > 0 Then
                Dim VL As UInt16()
                ' With J above zero, a ModoDAs of Nothing throws NullReferenceException when the
                ' loop reads its first element.
                VL = CPU.Modulo0.ModoDAs
                For II = 0 To J - 1
                    ' The UInt16 value is narrowed to a Byte. A mode above 255 throws
                    ' OverflowException.
                    R(I) = VL(II)
                    I = I + 1
                Next

            End If
        End If
        ' Continuing the earlier example, if Modulo0 and Modulo1 each have one output, their modes
        ' land at offsets 214 and 215.
        If Not IsNothing(CPU.Modulo1) Then
            J = CPU.Modulo1.Saidas_Analogicas
            If J > 0 Then
                Dim VL As UInt16()
                VL = CPU.Modulo1.ModoDAs
                For II = 0 To J - 1
                    R(I) = VL(II)
                    I = I + 1
                Next

            End If
        End If
        If Not IsNothing(CPU.Modulo2) Then
            J = CPU.Modulo2.Saidas_Analogicas
            If J > 0 Then
                Dim VL As UInt16()
                VL = CPU.Modulo2.ModoDAs
                For II = 0 To J - 1
                    R(I) = VL(II)
                    I = I + 1
                Next

            End If
        End If
        If Not IsNothing(CPU.Modulo3) Then
            J = CPU.Modulo3.Saidas_Analogicas
            If J > 0 Then
                Dim VL As UInt16()
                VL = CPU.Modulo3.ModoDAs
                For II = 0 To J - 1
                    R(I) = VL(II)
                    I = I + 1
                Next

            End If
        End If
        If Not IsNothing(CPU.Modulo4) Then
            J = CPU.Modulo4.Saidas_Analogicas
            If J > 0 Then
                Dim VL As UInt16()
                VL = CPU.Modulo4.ModoDAs
                For II = 0 To J - 1
                    R(I) = VL(II)
                    I = I + 1
                Next

            End If
        End If
        If Not IsNothing(CPU.Modulo5) Then
            J = CPU.Modulo5.Saidas_Analogicas
            If J > 0 Then
                Dim VL As UInt16()
                VL = CPU.Modulo5.ModoDAs
                For II = 0 To J - 1
                    R(I) = VL(II)
                    I = I + 1
                Next

            End If
        End If
        If Not IsNothing(CPU.Modulo6) Then
            J = CPU.Modulo6.Saidas_Analogicas
            If J > 0 Then
                Dim VL As UInt16()
                VL = CPU.Modulo6.ModoDAs
                For II = 0 To J - 1
                    R(I) = VL(II)
                    I = I + 1
                Next

            End If
        End If
        If Not IsNothing(CPU.Modulo7) Then
            J = CPU.Modulo7.Saidas_Analogicas
            If J > 0 Then
                Dim VL As UInt16()
                VL = CPU.Modulo7.ModoDAs
                For II = 0 To J - 1
                    R(I) = VL(II)
                    I = I + 1
                Next

            End If
        End If
        If Not IsNothing(CPU.Modulo8) Then
            J = CPU.Modulo8.Saidas_Analogicas
            If J > 0 Then
                Dim VL As UInt16()
                VL = CPU.Modulo8.ModoDAs
                For II = 0 To J - 1
                    R(I) = VL(II)
                    I = I + 1
                Next

            End If
        End If
        If Not IsNothing(CPU.Modulo9) Then
            J = CPU.Modulo9.Saidas_Analogicas
            If J > 0 Then
                Dim VL As UInt16()
                VL = CPU.Modulo9.ModoDAs
                For II = 0 To J - 1
                    R(I) = VL(II)
                    I = I + 1
                Next

            End If
        End If
        If Not IsNothing(CPU.Modulo10) Then
            J = CPU.Modulo10.Saidas_Analogicas
            If J > 0 Then
                Dim VL As UInt16()
                VL = CPU.Modulo10.ModoDAs
                For II = 0 To J - 1
                    R(I) = VL(II)
                    I = I + 1
                Next

            End If
        End If
        If Not IsNothing(CPU.Modulo11) Then
            J = CPU.Modulo11.Saidas_Analogicas
            If J > 0 Then
                Dim VL As UInt16()
                VL = CPU.Modulo11.ModoDAs
                For II = 0 To J - 1
                    R(I) = VL(II)
                    I = I + 1
                Next

            End If
        End If
        If Not IsNothing(CPU.Modulo12) Then
            J = CPU.Modulo12.Saidas_Analogicas
            If J > 0 Then
                Dim VL As UInt16()
                VL = CPU.Modulo12.ModoDAs
                For II = 0 To J - 1
                    R(I) = VL(II)
                    I = I + 1
                Next

            End If
        End If
        If Not IsNothing(CPU.Modulo13) Then
            J = CPU.Modulo13.Saidas_Analogicas
            If J > 0 Then
                Dim VL As UInt16()
                VL = CPU.Modulo13.ModoDAs
                For II = 0 To J - 1
                    R(I) = VL(II)
                    I = I + 1
                Next

            End If
        End If
        If Not IsNothing(CPU.Modulo14) Then
            J = CPU.Modulo14.Saidas_Analogicas
            If J > 0 Then
                Dim VL As UInt16()
                VL = CPU.Modulo14.ModoDAs
                For II = 0 To J - 1
                    R(I) = VL(II)
                    I = I + 1
                Next

            End If
        End If
        If Not IsNothing(CPU.Modulo15) Then
            J = CPU.Modulo15.Saidas_Analogicas
            If J > 0 Then
                Dim VL As UInt16()
                VL = CPU.Modulo15.ModoDAs
                For II = 0 To J - 1
                    R(I) = VL(II)
                    I = I + 1
                Next

            End If
        End If


        ReDim Preserve R(I - 1)

        ' The array is a Byte() returned through the Array type. Callers need to cast it to Byte()
        ' to index it as bytes.
        Return R
    End Function

End Module
