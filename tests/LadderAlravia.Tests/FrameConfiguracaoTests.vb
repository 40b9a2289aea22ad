''' <summary>
''' Configuration frame sent to the PLC before the program (CLP.modFrameDeConfiguracao).
''' </summary>
Public Class FrameConfiguracaoTests

    <Fact>
    Public Sub Trinium_frame_holds_slot_types_and_serial_ports()
        Dim Config As New clsConfiguracoes
        Config.CPU = enuTipoCPU.Trinium_CPU1A
        Config.CPU_Selecionada.Barramento_01 = enuTipoDeModulo.ED01
        Config.CPU_Selecionada.Modulo1 = New clsModuloED1
        Config.CPU_Selecionada.InterfaceSerial.EnderecoCOM1 = 7

        Dim Frame As Byte() = FrameConfiguracao(Config)

        Assert.Equal(CByte(enuTipoDeModulo.ED01), Frame(1))
        Assert.Equal(CByte(enuTipoDeModulo.Nenhum), Frame(2))
        Assert.Equal(CByte(7), Frame(17))
        Assert.Equal(CByte(6), Frame(18)) ' 57600 is rate index 6
    End Sub

    <Fact>
    Public Sub ConnFLEX_frame_holds_its_hybrid_modules_and_serial_ports()
        Dim Config As New clsConfiguracoes
        Config.CPU = enuTipoCPU.ConnFLEX
        Config.CPU_Selecionada.Barramento_01 = enuTipoDeModulo.HIBRIDO_2
        Config.CPU_Selecionada.Modulo1 = New clsHibrido2
        Config.CPU_Selecionada.InterfaceSerial.VelocidadeCOM1 = "9600"

        Dim Frame As Byte() = FrameConfiguracao(Config)

        Assert.Equal(CByte(enuTipoDeModulo.HIBRIDO_1), Frame(0))
        Assert.Equal(CByte(enuTipoDeModulo.HIBRIDO_2), Frame(1))
        Assert.Equal(CByte(3), Frame(18)) ' 9600 is rate index 3
        Assert.Equal(CByte(6), Frame(22)) ' COM2 keeps 57600
    End Sub

End Class
