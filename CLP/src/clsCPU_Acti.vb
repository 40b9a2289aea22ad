''' <summary>
''' Define o tamanho da memória total da CPU Acti, limite de módulos de expansão e também os endereços dos módulos de expansão.
''' Mesmo formato de clsCPU_ConnFLEX, com a interface serial Acti.
''' </summary>
<Serializable()>
Public Class clsCPU_Acti
    ''' <summary>
    ''' Each instance creates its own serial settings object, which Clone shares with the copy
    ''' instead of duplicating it.
    ''' </summary>
    Public InterfaceSerial As New clsInterfaceSerialActi
    ''' <summary>
    ''' These Object slots have no initializer and the constructor sets none, so all sixteen start
    ''' as Nothing.
    ''' </summary>
    Public Modulo0 As Object
    Public Modulo1 As Object
    Public Modulo2 As Object
    Public Modulo3 As Object
    Public Modulo4 As Object
    Public Modulo5 As Object
    Public Modulo6 As Object
    Public Modulo7 As Object
    Public Modulo8 As Object
    Public Modulo9 As Object
    Public Modulo10 As Object
    Public Modulo11 As Object
    Public Modulo12 As Object
    Public Modulo13 As Object
    Public Modulo14 As Object
    Public Modulo15 As Object
    ''' <summary>
    ''' Nothing here assigns these, so each starts at enuTipoDeModulo's zero value.
    ''' </summary>
    Public Barramento0_ As enuTipoDeModulo
    Public Barramento1_ As enuTipoDeModulo
    Public Barramento2_ As enuTipoDeModulo
    Public Barramento3_ As enuTipoDeModulo
    Public Barramento4_ As enuTipoDeModulo
    Public Barramento5_ As enuTipoDeModulo
    Public Barramento6_ As enuTipoDeModulo
    Public Barramento7_ As enuTipoDeModulo
    Public Barramento8_ As enuTipoDeModulo
    Public Barramento9_ As enuTipoDeModulo
    Public Barramento10_ As enuTipoDeModulo
    Public Barramento11_ As enuTipoDeModulo
    Public Barramento12_ As enuTipoDeModulo
    Public Barramento13_ As enuTipoDeModulo
    Public Barramento14_ As enuTipoDeModulo
    Public Barramento15_ As enuTipoDeModulo

    ''' <summary>
    ''' Seven members are 0, four are 90 and two are 20. Converting such a value back to a name
    ''' returns only one of those names, so the members are meaningful only as numbers.
    ''' </summary>
    Public Enum IO_Acti
        Entradas_Digitais = 0
        Saidas_Digitais = 0
        Memorias_bits = 1600
        Memorias_bits_retentivos = 20
        Memorias_8_bits = 600
        Memorias_8_bits_retentivos = 0
        Memorias_16_bits = 800
        Memorias_retentivas_16_bits = 0
        Memorias_32_bits_unsigned = 80
        Memorias_retentivas_32_bits_unsigned = 0
        Acumulador_timers = 90
        Preset_dos_Timers = 90
        Acumulador_contador = 90
        Preset_Contador = 90
        Entradas_Analogicas = 0
        Saidas_Analogicas = 0
        Bits_do_sistema = 16
        Bytes_do_sistema = 12
        Blocos_de_texto = 20
    End Enum

    ''' <summary>
    ''' Each field copies its enum value once, when the object is built; for example, Memorias_bits
    ''' starts at 1600. Changing the field later affects only this instance and leaves IO_Acti as it
    ''' is.
    ''' </summary>
    Public Entradas_Digitais As Integer = IO_Acti.Entradas_Digitais
    Public Saidas_Digitais As Integer = IO_Acti.Saidas_Digitais
    Public Memorias_bits As Integer = IO_Acti.Memorias_bits
    Public Memorias_bits_retentivos As Integer = IO_Acti.Memorias_bits_retentivos
    Public Memorias_8_bits As Integer = IO_Acti.Memorias_8_bits
    Public Memorias_8_bits_retentivos As Integer = IO_Acti.Memorias_8_bits_retentivos
    Public Memorias_16_bits As Integer = IO_Acti.Memorias_16_bits
    Public Memorias_retentivas_16_bits As Integer = IO_Acti.Memorias_retentivas_16_bits
    Public Memorias_32_bits_unsigned As Integer = IO_Acti.Memorias_32_bits_unsigned
    Public Memorias_retentivas_32_bits_unsigned As Integer = IO_Acti.Memorias_retentivas_32_bits_unsigned
    Public Acumulador_timers As Integer = IO_Acti.Acumulador_timers
    Public Preset_dos_Timers As Integer = IO_Acti.Preset_dos_Timers
    Public Acumulador_contador As Integer = IO_Acti.Acumulador_contador
    Public Preset_Contador As Integer = IO_Acti.Preset_Contador
    Public Entradas_Analogicas As Integer = IO_Acti.Entradas_Analogicas
    Public Saidas_Analogicas As Integer = IO_Acti.Saidas_Analogicas
    Public Bits_do_sistema As Integer = IO_Acti.Bits_do_sistema
    Public Bytes_do_sistema As Integer = IO_Acti.Bytes_do_sistema
    Public Blocos_de_texto As Integer = IO_Acti.Blocos_de_texto

    ''' <summary>
    ''' MemberwiseClone is shallow. The Integer and enum fields are copied, but InterfaceSerial and
    ''' every Modulo object are shared, so editing one through the clone changes the original too.
    ''' </summary>
    Public Function Clone() As clsCPU_Acti
        Return MemberwiseClone()
    End Function

    ''' <summary>
    ''' Unlike clsCPU_FentumII, this constructor places no module, so every slot stays empty until
    ''' it is assigned from outside.
    ''' </summary>
    Public Sub New()

    End Sub
End Class
