' Holds the editable hardware configuration of one CPU: a serial-interface settings object,
' sixteen module slots typed as Object, sixteen bus-slot type codes and a set of memory-area
' sizes. The bus codes are exposed through attributed properties so a property grid can show and
' edit them under one category, while the module slots and sizes are plain public fields. Nested
' enums hold fixed size tables for several CPU families, and the size fields take their starting
' values from the IO_Trinium table. With XmlSerializer every public field and public read/write
' property of the class is written, and Clone gives a shallow copy.
Option Explicit On
Option Strict On
Imports CLP.modGlobals
Imports System.ComponentModel
Imports System.Xml.Serialization

''' <summary>
''' XmlSerializer only knows the declared type of a member, and the module slots below are declared
''' as Object, so each concrete module class that may be stored in them must be listed here;
''' serializing a slot that holds an unlisted type makes the serializer throw instead of writing the
''' file.
''' </summary>
<Serializable(), _
XmlInclude(GetType(clsModuloED1)), _
XmlInclude(GetType(clsModuloESA1)), _
XmlInclude(GetType(clsModuloSD1)), _
XmlInclude(GetType(clsHibrido1)), _
XmlInclude(GetType(clsHibrido2))> _
Public Class clsCPU2_Trinium

#Region "Declaração dos módulos"

    ' Declaração dos módulos de IO
    Public InterfaceSerial As New clsInterfaceSerialTrinium2

    ''' <summary>
    ''' Sixteen module slots, numbered like the bus properties below. They are typed as Object so
    ''' any module class can sit in a slot, and code that reads one has to test or cast its runtime
    ''' type. The New Object() initializers run before the constructor body, which then sets every
    ''' slot to Nothing, so a new instance starts with all slots empty.
    ''' </summary>
    Public Modulo0 As New Object()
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
        ''' Members assigned Nothing take the Integer default, so these four counts are 0 in every
        ''' table of this class; the same value 0 also backs the other members set to Nothing.
        ''' </summary>
        Entradas_Digitais = Nothing
        Saidas_Digitais = Nothing
        Entradas_Analogicas = Nothing
        Saidas_Analogicas = Nothing
        ''' <summary>
        ''' The remaining members are element counts per memory area. Enum members may share values,
        ''' so converting a number back to a name is ambiguous: in this table 90 backs four members,
        ''' and ToString on such a value may return any of them.
        ''' </summary>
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
        ''' <summary>
        ''' IO_Trinium is the only table here with counts above 1600, e.g. 32768 bit memories
        ''' against 1600 in the other tables, and the only one that gives nonzero retentive 8-bit,
        ''' 16-bit and 32-bit areas.
        ''' </summary>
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
        ''' <summary>
        ''' System bits are 12 here while the other five tables give 16; system bytes and text
        ''' blocks match the others.
        ''' </summary>
        Bits_do_sistema = 12
        Bytes_do_sistema = 12
        Blocos_de_texto = 20
    End Enum

    ''' <summary>
    ''' Stored type code for each of the sixteen bus addresses. None is set in the constructor, so
    ''' each starts as the enum's zero value. They are public as well as wrapped by the
    ''' Barramento_NN properties, so writing the field or the property changes the same value.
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
    Public Entradas_Digitais As Integer = IO_Trinium.Entradas_Digitais
    ''' <summary>
    ''' Each size field is a per-instance copy of its IO_Trinium member, converted to Integer when
    ''' the object is built; editing a field changes only this object, and deserialization assigns
    ''' saved values over these defaults. Worked values: the digital and analog I/O counts start at
    ''' 0 because those members are Nothing, while Memorias_bits starts at 32768.
    ''' </summary>
    Public Saidas_Digitais As Integer = IO_Trinium.Saidas_Digitais
    Public Memorias_bits As Integer = IO_Trinium.Memorias_bits
    Public Memorias_bits_retentivos As Integer = IO_Trinium.Memorias_bits_retentivos
    Public Memorias_8_bits As Integer = IO_Trinium.Memorias_8_bits
    Public Memorias_8_bits_retentivos As Integer =
                    IO_Trinium.Memorias_8_bits_retentivos
    Public Memorias_16_bits As Integer = IO_Trinium.Memorias_16_bits
    Public Memorias_retentivas_16_bits As Integer =
                    IO_Trinium.Memorias_retentivas_16_bits
    Public Memorias_32_bits_unsigned As Integer =
                    IO_Trinium.Memorias_32_bits_unsigned
    Public Memorias_retentivas_32_bits_unsigned As Integer =
                    IO_Trinium.Memorias_retentivas_32_bits_unsigned
    Public Acumulador_timers As Integer = IO_Trinium.Acumulador_timers
    Public Preset_dos_Timers As Integer = IO_Trinium.Preset_dos_Timers
    Public Acumulador_contador As Integer = IO_Trinium.Acumulador_contador
    Public Preset_Contador As Integer = IO_Trinium.Preset_Contador
    Public Entradas_Analogicas As Integer = IO_Trinium.Entradas_Analogicas
    Public Saidas_Analogicas As Integer = IO_Trinium.Saidas_Analogicas
    ''' <summary>
    ''' Bits_do_sistema starts at 12 here, taken from IO_Trinium rather than the 16 used by the
    ''' other tables.
    ''' </summary>
    Public Bits_do_sistema As Integer = IO_Trinium.Bits_do_sistema
    Public Bytes_do_sistema As Integer = IO_Trinium.Bytes_do_sistema
    Public Blocos_de_texto As Integer = IO_Trinium.Blocos_de_texto

#End Region

#Region "Módulos de IO"

#Region "Barramento00"
    ''' <summary>
    ''' Category groups this property with the other fifteen bus properties under one heading in a
    ''' property grid, and the Description text shows in the grid's help pane; the grid lists it by
    ''' the property name, since no DisplayName is given.
    ''' </summary>
    <Category("Módulos de expansão"),
    DescriptionAttribute("Configura qual módulo de expansão está conectado no barramento endereço 0 (zero).")>
    Public Property Barramento_00() As modEnum.enuTipoDeModulo
        Get
            Return Barramento0_
        End Get
        Set(ByVal value As modEnum.enuTipoDeModulo)
            ' Any value is stored as given: the setter checks nothing and raises no change
            ' notification, so other objects see the new code only when they read it again.
            Barramento0_ = value
        End Set
    End Property
#End Region

#Region "Barramento01"
    <Category("Módulos de expansão"),
    DescriptionAttribute("Configura qual módulo de expansão está conectado no barramento endereço 1.")>
    Public Property Barramento_01() As modEnum.enuTipoDeModulo
        Get
            Return Barramento1_
        End Get
        Set(ByVal value As modEnum.enuTipoDeModulo)
            Barramento1_ = value
        End Set
    End Property
#End Region

#Region "Barramento02"
    <Category("Módulos de expansão"),
    DescriptionAttribute("Configura qual módulo de expansão está conectado no barramento endereço 2.")>
    Public Property Barramento_02() As modEnum.enuTipoDeModulo
        Get
            Return Barramento2_
        End Get
        Set(ByVal value As modEnum.enuTipoDeModulo)
            Barramento2_ = value
        End Set
    End Property
#End Region

#Region "Barramento03"
    <Category("Módulos de expansão"),
    DescriptionAttribute("Configura qual módulo de expansão está conectado no barramento endereço 3.")>
    Public Property Barramento_03() As modEnum.enuTipoDeModulo
        Get
            Return Barramento3_
        End Get
        Set(ByVal value As modEnum.enuTipoDeModulo)
            Barramento3_ = value
        End Set
    End Property
#End Region

#Region "Barramento04"
    <Category("Módulos de expansão"),
    DescriptionAttribute("Configura qual módulo de expansão está conectado no barramento endereço 4.")>
    Public Property Barramento_04() As modEnum.enuTipoDeModulo
        Get
            Return Barramento4_
        End Get
        Set(ByVal value As modEnum.enuTipoDeModulo)
            Barramento4_ = value
        End Set
    End Property
#End Region

#Region "Barramento05"
    <Category("Módulos de expansão"),
    DescriptionAttribute("Configura qual módulo de expansão está conectado no barramento endereço 5.")>
    Public Property Barramento_05() As modEnum.enuTipoDeModulo
        Get
            Return Barramento5_
        End Get
        Set(ByVal value As modEnum.enuTipoDeModulo)
            Barramento5_ = value
        End Set
    End Property
#End Region

#Region "Barramento06"
    <Category("Módulos de expansão"),
    DescriptionAttribute("Configura qual módulo de expansão está conectado no barramento endereço 6.")>
    Public Property Barramento_06() As modEnum.enuTipoDeModulo
        Get
            Return Barramento6_
        End Get
        Set(ByVal value As modEnum.enuTipoDeModulo)
            Barramento6_ = value
        End Set
    End Property
#End Region

#Region "Barramento07"
    <Category("Módulos de expansão"),
    DescriptionAttribute("Configura qual módulo de expansão está conectado no barramento endereço 7.")>
    Public Property Barramento_07() As modEnum.enuTipoDeModulo
        Get
            Return Barramento7_
        End Get
        Set(ByVal value As modEnum.enuTipoDeModulo)
            Barramento7_ = value
        End Set
    End Property
#End Region

#Region "Barramento08"
    <Category("Módulos de expansão"),
    DescriptionAttribute("Configura qual módulo de expansão está conectado no barramento endereço 8.")>
    Public Property Barramento_08() As modEnum.enuTipoDeModulo
        Get
            Return Barramento8_
        End Get
        Set(ByVal value As modEnum.enuTipoDeModulo)
            Barramento8_ = value
        End Set
    End Property
#End Region

#Region "Barramento09"
    <Category("Módulos de expansão"),
    DescriptionAttribute("Configura qual módulo de expansão está conectado no barramento endereço 9.")>
    Public Property Barramento_09() As modEnum.enuTipoDeModulo
        Get
            Return Barramento9_
        End Get
        Set(ByVal value As modEnum.enuTipoDeModulo)
            Barramento9_ = value
        End Set
    End Property
#End Region

#Region "Barramento10"
    <Category("Módulos de expansão"),
    DescriptionAttribute("Configura qual módulo de expansão está conectado no barramento endereço 10.")>
    Public Property Barramento_10() As modEnum.enuTipoDeModulo
        Get
            Return Barramento10_
        End Get
        Set(ByVal value As modEnum.enuTipoDeModulo)
            Barramento10_ = value
        End Set
    End Property
#End Region

#Region "Barramento11"
    <Category("Módulos de expansão"),
    DescriptionAttribute("Configura qual módulo de expansão está conectado no barramento endereço 11.")>
    Public Property Barramento_11() As modEnum.enuTipoDeModulo
        Get
            Return Barramento11_
        End Get
        Set(ByVal value As modEnum.enuTipoDeModulo)
            Barramento11_ = value
        End Set
    End Property
#End Region

#Region "Barramento12"
    <Category("Módulos de expansão"),
    DescriptionAttribute("Configura qual módulo de expansão está conectado no barramento endereço 12.")>
    Public Property Barramento_12() As modEnum.enuTipoDeModulo
        Get
            Return Barramento12_
        End Get
        Set(ByVal value As modEnum.enuTipoDeModulo)
            Barramento12_ = value
        End Set
    End Property
#End Region

#Region "Barramento13"
    <Category("Módulos de expansão"),
    DescriptionAttribute("Configura qual módulo de expansão está conectado no barramento endereço 13.")>
    Public Property Barramento_13() As modEnum.enuTipoDeModulo
        Get
            Return Barramento13_
        End Get
        Set(ByVal value As modEnum.enuTipoDeModulo)
            Barramento13_ = value
        End Set
    End Property
#End Region

#Region "Barramento14"
    <Category("Módulos de expansão"),
    DescriptionAttribute("Configura qual módulo de expansão está conectado no barramento endereço 14.")>
    Public Property Barramento_14() As modEnum.enuTipoDeModulo
        Get
            Return Barramento14_
        End Get
        Set(ByVal value As modEnum.enuTipoDeModulo)
            Barramento14_ = value
        End Set
    End Property
#End Region

#Region "Barramento15"
    ''' <summary>
    ''' Address 15 is the last bus property; the sixteen properties pair with the Barramento fields
    ''' and Modulo slots by number, although nothing here keeps a slot's object in step with its bus
    ''' code.
    ''' </summary>
    <Category("Módulos de expansão"),
    DescriptionAttribute("Configura qual módulo de expansão está conectado no barramento endereço 15.")>
    Public Property Barramento_15() As modEnum.enuTipoDeModulo
        Get
            Return Barramento15_
        End Get
        Set(ByVal value As modEnum.enuTipoDeModulo)
            Barramento15_ = value
        End Set
    End Property
#End Region


#End Region

    ''' <summary>
    ''' Returns a shallow copy made by MemberwiseClone: value fields such as the bus codes and size
    ''' counts are copied, while InterfaceSerial and the sixteen module slots still point to the
    ''' same objects as the original, so editing a module's settings through the copy also changes
    ''' the original.
    ''' </summary>
    Public Function Clone() As clsCPU2_Trinium

        ' DirectCast holds because MemberwiseClone creates an object of this instance's own
        ' runtime type.
        Return DirectCast(Me.MemberwiseClone, clsCPU2_Trinium)

    End Function

    ''' <summary>
    ''' Leaves every module slot empty and sets no bus code, so a new configuration has nothing
    ''' attached until a caller assigns slots and bus types.
    ''' </summary>
    Public Sub New()

        ' Configuração dos módulos conectados na parte de cima da CPU.
        Modulo0 = Nothing
        Modulo1 = Nothing
        Modulo2 = Nothing
        Modulo3 = Nothing

        ' Configuração dos módulos conectados na parte de baixo da CPU.
        Modulo4 = Nothing
        Modulo5 = Nothing
        Modulo6 = Nothing

        ' Configuração dos barramentos de expansão inferiores da CPU.
        Modulo7 = Nothing
        ' Slots 7 to 15 are cleared the same way; the split into upper, lower and expansion groups
        ' exists only in the comments, since every slot gets the same Nothing value.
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
