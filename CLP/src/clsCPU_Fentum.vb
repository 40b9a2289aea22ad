' Holds the editable configuration of another CPU model with the same shape as the Trinium class:
' a serial-interface settings object, sixteen Object-typed module slots, sixteen bus type codes
' and a set of memory-area sizes. Its constructor preloads slot 0 with a hybrid module object and
' the matching bus code, and clears the other fifteen slots. The size fields here take their
' starting values from the IO_Acti table, and the bus codes are plain public fields with no
' attributed properties around them. Clone returns a shallow copy.
Option Explicit On
Option Strict On
Imports CLP.modGlobals
Imports System.Xml.Serialization

''' <summary>
''' Besides the module classes registered by the Trinium configuration, clsHibridoFentumI is listed,
''' because the constructor stores an instance of it in the Object-typed slot 0 and XmlSerializer
''' could not write that slot otherwise.
''' </summary>
<System.Serializable(), _
XmlInclude(GetType(clsModuloED1)), _
XmlInclude(GetType(clsModuloESA1)), _
XmlInclude(GetType(clsModuloSD1)), _
XmlInclude(GetType(clsHibrido1)), _
XmlInclude(GetType(clsHibrido2)), _
XmlInclude(GetType(clsHibridoFentumI))> _
Public Class clsCPU_Fentum

#Region "Configurações da CPU"
    ''' <summary>
    ''' Created by the field initializer, so every instance has its own serial-interface object;
    ''' Clone shares it between copies.
    ''' </summary>
    Public InterfaceSerial As New clsInterfaceSerialFentum
#End Region

#Region "Declaração dos módulos"
    ' Declaração dos módulos de IO
    Public Modulo0 As New Object()
    ''' <summary>
    ''' As in the Trinium class, each Modulo initializer creates a plain Object that the constructor
    ''' then replaces, so after construction slot 0 holds the hybrid module and the rest are
    ''' Nothing.
    ''' </summary>
    Public Modulo1 As New Object()
    Public Modulo2 As New Object()
    Public Modulo3 As New Object()
    Public Modulo4 As New Object()
    Public Modulo5 As New Object()
    Public Modulo6 As New Object()
    Public Modulo7 As New Object()
    Public Modulo8 As New Object()
    Public Modulo9 As New Object()
    Public Modulo10 As New Object()
    Public Modulo11 As New Object()
    Public Modulo12 As New Object()
    Public Modulo13 As New Object()
    Public Modulo14 As New Object()
    Public Modulo15 As New Object()

#End Region


#Region "Variáveis"

    ' Enumeração dos parâmetros de entradas e saídas digitais.
    Public Enum IO_Acti As Integer
        ''' <summary>
        ''' These six tables repeat the Trinium class's nested tables value for value, but they are
        ''' separate types, so with Option Strict on, clsCPU_Fentum.IO_Acti and
        ''' clsCPU2_Trinium.IO_Acti cannot be assigned to each other without a cast.
        ''' </summary>
        Entradas_Digitais = Nothing
        Saidas_Digitais = Nothing
        Entradas_Analogicas = Nothing
        Saidas_Analogicas = Nothing
        Memorias_bits = 1600
        Memorias_bits_retentivos = 20
        Memorias_8_bits = 600
        Memorias_8_bits_retentivos = Nothing
        Memorias_16_bits = 800
        Memorias_retentivas_16_bits = Nothing
        Memorias_32_bits_unsigned = 80
        Memorias_retentivas_32_bits_unsigned = Nothing
        Acumulador_timers = 90
        Preset_dos_Timers = 90
        Acumulador_contador = 90
        Preset_Contador = 90
        Bits_do_sistema = 16
        Bytes_do_sistema = 12
        Blocos_de_texto = 20
    End Enum
    Public Enum IO_ConFlex As Integer
        Entradas_Digitais = Nothing
        Saidas_Digitais = Nothing
        Entradas_Analogicas = Nothing
        Saidas_Analogicas = Nothing
        Memorias_bits = 1600
        Memorias_bits_retentivos = 20
        Memorias_8_bits = 600
        Memorias_8_bits_retentivos = Nothing
        Memorias_16_bits = 800
        Memorias_retentivas_16_bits = Nothing
        Memorias_32_bits_unsigned = 80
        Memorias_retentivas_32_bits_unsigned = Nothing
        Acumulador_timers = 90
        Preset_dos_Timers = 90
        Acumulador_contador = 90
        Preset_Contador = 90
        Bits_do_sistema = 16
        Bytes_do_sistema = 12
        Blocos_de_texto = 20
    End Enum
    Public Enum IO_Fentum As Integer
        Entradas_Digitais = Nothing
        Saidas_Digitais = Nothing
        Entradas_Analogicas = Nothing
        Saidas_Analogicas = Nothing
        Memorias_bits = 1600
        Memorias_bits_retentivos = 20
        Memorias_8_bits = 600
        Memorias_8_bits_retentivos = Nothing
        Memorias_16_bits = 800
        Memorias_retentivas_16_bits = Nothing
        Memorias_32_bits_unsigned = 80
        Memorias_retentivas_32_bits_unsigned = Nothing
        Acumulador_timers = 90
        Preset_dos_Timers = 90
        Acumulador_contador = 90
        Preset_Contador = 90
        Bits_do_sistema = 16
        Bytes_do_sistema = 12
        Blocos_de_texto = 20
    End Enum
    Public Enum IO_FentumII As Integer
        Entradas_Digitais = Nothing
        Saidas_Digitais = Nothing
        Entradas_Analogicas = Nothing
        Saidas_Analogicas = Nothing
        Memorias_bits = 1600
        Memorias_bits_retentivos = 20
        Memorias_8_bits = 600
        Memorias_8_bits_retentivos = Nothing
        Memorias_16_bits = 800
        Memorias_retentivas_16_bits = Nothing
        Memorias_32_bits_unsigned = 80
        Memorias_retentivas_32_bits_unsigned = Nothing
        Acumulador_timers = 90
        Preset_dos_Timers = 90
        Acumulador_contador = 90
        Preset_Contador = 90
        Bits_do_sistema = 16
        Bytes_do_sistema = 12
        Blocos_de_texto = 20
    End Enum
    Public Enum IO_FentumIII As Integer
        Entradas_Digitais = Nothing
        Saidas_Digitais = Nothing
        Entradas_Analogicas = Nothing
        Saidas_Analogicas = Nothing
        Memorias_bits = 1600
        Memorias_bits_retentivos = 20
        Memorias_8_bits = 600
        Memorias_8_bits_retentivos = Nothing
        Memorias_16_bits = 800
        Memorias_retentivas_16_bits = Nothing
        Memorias_32_bits_unsigned = 80
        Memorias_retentivas_32_bits_unsigned = Nothing
        Acumulador_timers = 90
        Preset_dos_Timers = 90
        Acumulador_contador = 90
        Preset_Contador = 90
        Bits_do_sistema = 16
        Bytes_do_sistema = 12
        Blocos_de_texto = 20
    End Enum
    Public Enum IO_Trinium As Integer
        Entradas_Digitais = Nothing
        Saidas_Digitais = Nothing
        Entradas_Analogicas = Nothing
        Saidas_Analogicas = Nothing
        Memorias_bits = 32768
        Memorias_bits_retentivos = 32768
        Memorias_8_bits = 4096
        Memorias_8_bits_retentivos = 4096
        Memorias_16_bits = 32768
        Memorias_retentivas_16_bits = 32768
        Memorias_32_bits_unsigned = 4096
        Memorias_retentivas_32_bits_unsigned = 4096
        Acumulador_timers = 4096
        Preset_dos_Timers = 4096
        Acumulador_contador = 4096
        Preset_Contador = 4096
        Bits_do_sistema = 12
        Bytes_do_sistema = 12
        Blocos_de_texto = 20
    End Enum

    ''' <summary>
    ''' Bus type codes start at the enum's zero value except Barramento0_, which the constructor
    ''' sets. This class exposes no property over them, so a property grid shows no bus entries for
    ''' it and callers set the fields directly.
    ''' </summary>
    Public Barramento0_ As modEnum.enuTipoDeModulo
    Public Barramento1_ As modEnum.enuTipoDeModulo
    Public Barramento2_ As modEnum.enuTipoDeModulo
    Public Barramento3_ As modEnum.enuTipoDeModulo
    Public Barramento4_ As modEnum.enuTipoDeModulo
    Public Barramento5_ As modEnum.enuTipoDeModulo
    Public Barramento6_ As modEnum.enuTipoDeModulo
    Public Barramento7_ As modEnum.enuTipoDeModulo
    Public Barramento8_ As modEnum.enuTipoDeModulo
    Public Barramento9_ As modEnum.enuTipoDeModulo
    Public Barramento10_ As modEnum.enuTipoDeModulo
    Public Barramento11_ As modEnum.enuTipoDeModulo
    Public Barramento12_ As modEnum.enuTipoDeModulo
    Public Barramento13_ As modEnum.enuTipoDeModulo
    Public Barramento14_ As modEnum.enuTipoDeModulo
    Public Barramento15_ As modEnum.enuTipoDeModulo

    ' Propriedades de acesso à quantidade de elementos.
    Public Entradas_Digitais As Integer = IO_Acti.Entradas_Digitais
    ''' <summary>
    ''' Sizes are copied from IO_Acti, whose numbers equal those of IO_ConFlex, IO_Fentum,
    ''' IO_FentumII and IO_FentumIII, so picking any of those tables gives the same result:
    ''' Memorias_bits starts at 1600, Memorias_16_bits at 800, Bits_do_sistema at 16, and every
    ''' retentive area except retentive bits (20) at 0.
    ''' </summary>
    Public Saidas_Digitais As Integer = IO_Acti.Saidas_Digitais
    Public Memorias_bits As Integer = IO_Acti.Memorias_bits
    Public Memorias_bits_retentivos As Integer = IO_Acti.Memorias_bits_retentivos
    Public Memorias_8_bits As Integer = IO_Acti.Memorias_8_bits
    Public Memorias_8_bits_retentivos As Integer = IO_Acti.Memorias_8_bits_retentivos
    Public Memorias_16_bits As Integer = IO_Acti.Memorias_16_bits
    Public Memorias_retentivas_16_bits As Integer =
                    IO_Acti.Memorias_retentivas_16_bits
    Public Memorias_32_bits_unsigned As Integer =
                    IO_Acti.Memorias_32_bits_unsigned
    Public Memorias_retentivas_32_bits_unsigned As Integer =
                    IO_Acti.Memorias_retentivas_32_bits_unsigned
    Public Acumulador_timers As Integer = IO_Acti.Acumulador_timers
    Public Preset_dos_Timers As Integer = IO_Acti.Preset_dos_Timers
    Public Acumulador_contador As Integer = IO_Acti.Acumulador_contador
    Public Preset_Contador As Integer = IO_Acti.Preset_Contador
    Public Entradas_Analogicas As Integer = IO_Acti.Entradas_Analogicas
    Public Saidas_Analogicas As Integer = IO_Acti.Saidas_Analogicas
    Public Bits_do_sistema As Integer = IO_Acti.Bits_do_sistema
    Public Bytes_do_sistema As Integer = IO_Acti.Bytes_do_sistema
    Public Blocos_de_texto As Integer = IO_Acti.Blocos_de_texto

#End Region

    ''' <summary>
    ''' Shallow copy as in the Trinium class: both copies keep the same hybrid module object in slot
    ''' 0, so changing its settings through either affects both.
    ''' </summary>
    Public Function Clone() As clsCPU_Fentum

        Return DirectCast(Me.MemberwiseClone, clsCPU_Fentum)

    End Function

    ''' <summary>
    ''' Builds the default configuration: one hybrid module on bus address 0, recorded both as the
    ''' object in Modulo0 and as its code in Barramento0_.
    ''' </summary>
    Public Sub New()

        ' Configuração padrão de fábrica da CPU
        Modulo0 = New clsHibridoFentumI
        ' Set together with Modulo0; nothing here links the slot object to its bus code, so
        ' replacing one later leaves the other unchanged.
        Barramento0_ = modEnum.enuTipoDeModulo.HIBRIDO_FENTUM_I

        ' Configuração dos módulos conectados na parte de cima da CPU.
        Modulo1 = Nothing
        Modulo2 = Nothing
        Modulo3 = Nothing

        ' Configuração dos módulos conectados na parte de baixo da CPU.
        Modulo4 = Nothing
        Modulo5 = Nothing
        Modulo6 = Nothing

        ' Configuração dos barramentos de expansão inferiores da CPU.
        Modulo7 = Nothing
        ' Slots 7 to 15 are cleared like slots 1 to 6, leaving address 0 as the only populated
        ' slot.
        Modulo8 = Nothing
        Modulo9 = Nothing
        Modulo10 = Nothing
        Modulo11 = Nothing
        Modulo12 = Nothing
        Modulo13 = Nothing
        Modulo14 = Nothing
        Modulo15 = Nothing

    End Sub
End Class
