' Describes two CPU models, each holding a serial interface object, sixteen expansion-module slots
' and sixteen bus-address selectors, along with nested tables of memory sizes per model. Each
' class copies the values of one nested size enum into plain Integer fields when an instance is
' built, so the enum named in those field initializers decides the sizes the instance reports. The
' bus selectors are exposed as annotated properties that read and write the same public fields.
' The slots are typed Object, and the XmlInclude attributes tell XmlSerializer which concrete
' module classes may appear in them. Clone makes a shallow copy.
Imports System.Xml.Serialization


''' <summary>
''' Define o tamanho da memória total da CPU, limite de módulos de expansão e também os endereços dos módulos de expansão.
''' </summary>
<Serializable()>
<XmlInclude(GetType(clsModuloED1))>
<XmlInclude(GetType(clsModuloESA1))>
<XmlInclude(GetType(clsModuloSD1))>
<XmlInclude(GetType(clsHibrido1))>
<XmlInclude(GetType(clsHibrido2))>
Public Class clsCPU_Trinium
    ''' <summary>
    ''' Each instance gets its own serial interface object. Clone does not copy it, so a clone
    ''' shares this object with its source.
    ''' </summary>
    Public InterfaceSerial As New clsInterfaceSerialTrinium
    ''' <summary>
    ''' The sixteen slots are typed Object so that any of the XmlInclude module classes can be
    ''' stored in them. Field initializers run before the constructor body, so the Object created
    ''' here is replaced by Nothing in New straight away.
    ''' </summary>
    Public Modulo0 As New Object
    Public Modulo1 As New Object
    Public Modulo2 As New Object
    Public Modulo3 As New Object
    Public Modulo4 As New Object
    Public Modulo5 As New Object
    Public Modulo6 As New Object
    Public Modulo7 As New Object
    Public Modulo8 As New Object
    Public Modulo9 As New Object
    Public Modulo10 As New Object
    Public Modulo11 As New Object
    Public Modulo12 As New Object
    Public Modulo13 As New Object
    Public Modulo14 As New Object
    Public Modulo15 As New Object
    ''' <summary>
    ''' One selector per bus address, 0 to 15, matching Modulo0 to Modulo15 by number. These are
    ''' never assigned in this class, so each starts at the zero value of enuTipoDeModulo. They are
    ''' public, so callers can change them here or through the Barramento_NN properties.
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
    ''' Size table for one CPU model. Several members share a value, which VB allows, for example
    ''' Entradas_Digitais and Saidas_Digitais are both 0. Because of this, turning a number back
    ''' into a member name with ToString or Enum.GetName cannot tell those members apart.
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
    ''' Every member has the same value as in IO_Acti, but it is a separate enum type. Changing one
    ''' table does not change the other.
    ''' </summary>
    Public Enum IO_ConFlex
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
    ''' Same values as IO_Acti and IO_ConFlex. Each of these nested enums is its own type inside
    ''' this class, apart from the enum of the same name in clsCPU_ConnFLEX.
    ''' </summary>
    Public Enum IO_Fentum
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
    ''' Same values as IO_Fentum. It is declared as its own nested type.
    ''' </summary>
    Public Enum IO_FentumII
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
    ''' Same values as IO_FentumII. It is also declared as its own nested type.
    ''' </summary>
    Public Enum IO_FentumIII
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
    ''' This is the only table whose values differ from the others. The bit and 16-bit areas are
    ''' 32768, the 8-bit, 32-bit, timer and counter areas are 4096, and Bits_do_sistema is 12 where
    ''' the other tables have 16. The largest value, 32768, still fits in the Integer type these
    ''' enums use.
    ''' </summary>
    Public Enum IO_Trinium
        Entradas_Digitais = 0
        Saidas_Digitais = 0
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
        Entradas_Analogicas = 0
        Saidas_Analogicas = 0
        Bits_do_sistema = 12
        Bytes_do_sistema = 12
        Blocos_de_texto = 20
    End Enum

    ''' <summary>
    ''' Each size field is set from IO_Trinium when the object is built. To give this class another
    ''' model's sizes, change the enum named in these initializers; the other nested enums are not
    ''' read here. The fields stay writable afterwards.
    ''' </summary>
    Public Entradas_Digitais As Integer = IO_Trinium.Entradas_Digitais
    Public Saidas_Digitais As Integer = IO_Trinium.Saidas_Digitais
    ''' <summary>
    ''' Worked value: a new clsCPU_Trinium reports 32768 here. A clsCPU_ConnFLEX, whose field is set
    ''' from IO_ConFlex, reports 1600.
    ''' </summary>
    Public Memorias_bits As Integer = IO_Trinium.Memorias_bits
    Public Memorias_bits_retentivos As Integer = IO_Trinium.Memorias_bits_retentivos
    Public Memorias_8_bits As Integer = IO_Trinium.Memorias_8_bits
    Public Memorias_8_bits_retentivos As Integer = IO_Trinium.Memorias_8_bits_retentivos
    Public Memorias_16_bits As Integer = IO_Trinium.Memorias_16_bits
    Public Memorias_retentivas_16_bits As Integer = IO_Trinium.Memorias_retentivas_16_bits
    Public Memorias_32_bits_unsigned As Integer = IO_Trinium.Memorias_32_bits_unsigned
    Public Memorias_retentivas_32_bits_unsigned As Integer = IO_Trinium.Memorias_retentivas_32_bits_unsigned
    Public Acumulador_timers As Integer = IO_Trinium.Acumulador_timers
    Public Preset_dos_Timers As Integer = IO_Trinium.Preset_dos_Timers
    Public Acumulador_contador As Integer = IO_Trinium.Acumulador_contador
    Public Preset_Contador As Integer = IO_Trinium.Preset_Contador
    Public Entradas_Analogicas As Integer = IO_Trinium.Entradas_Analogicas
    Public Saidas_Analogicas As Integer = IO_Trinium.Saidas_Analogicas
    ''' <summary>
    ''' Set to 12 from IO_Trinium, while the ConnFLEX class gets 16 for the same field.
    ''' </summary>
    Public Bits_do_sistema As Integer = IO_Trinium.Bits_do_sistema
    Public Bytes_do_sistema As Integer = IO_Trinium.Bytes_do_sistema
    Public Blocos_de_texto As Integer = IO_Trinium.Blocos_de_texto

    ''' <summary>
    ''' The Description and Category attributes from System.ComponentModel are read by property
    ''' grids and designers. They place this entry under the expansion-modules group with the given
    ''' help text. The property reads and writes Barramento0_ directly, so changes made through the
    ''' field and through the property are the same change.
    ''' </summary>
    <System.ComponentModel.Description("Configura qual módulo de expansão está conectado no barramento endereço 0 (zero).")>
    <System.ComponentModel.Category("Módulos de expansão")>
    Public Property Barramento_00() As enuTipoDeModulo
        Get
            Return Barramento0_
        End Get
        Set(ByVal value As enuTipoDeModulo)
            ' The setter stores the value and nothing else. It does not replace or check the
            ' object in Modulo0, so keeping the slot in step with the selector is up to the
            ' caller.
            Barramento0_ = value
        End Set
    End Property
    <System.ComponentModel.Description("Configura qual módulo de expansão está conectado no barramento endereço 1.")>
    <System.ComponentModel.Category("Módulos de expansão")>
    Public Property Barramento_01() As enuTipoDeModulo
        Get
            Return Barramento1_
        End Get
        Set(ByVal value As enuTipoDeModulo)
            Barramento1_ = value
        End Set
    End Property
    <System.ComponentModel.Description("Configura qual módulo de expansão está conectado no barramento endereço 2.")>
    <System.ComponentModel.Category("Módulos de expansão")>
    Public Property Barramento_02() As enuTipoDeModulo
        Get
            Return Barramento2_
        End Get
        Set(ByVal value As enuTipoDeModulo)
            Barramento2_ = value
        End Set
    End Property
    <System.ComponentModel.Description("Configura qual módulo de expansão está conectado no barramento endereço 3.")>
    <System.ComponentModel.Category("Módulos de expansão")>
    Public Property Barramento_03() As enuTipoDeModulo
        Get
            Return Barramento3_
        End Get
        Set(ByVal value As enuTipoDeModulo)
            Barramento3_ = value
        End Set
    End Property
    <System.ComponentModel.Description("Configura qual módulo de expansão está conectado no barramento endereço 4.")>
    <System.ComponentModel.Category("Módulos de expansão")>
    Public Property Barramento_04() As enuTipoDeModulo
        Get
            Return Barramento4_
        End Get
        Set(ByVal value As enuTipoDeModulo)
            Barramento4_ = value
        End Set
    End Property
    <System.ComponentModel.Description("Configura qual módulo de expansão está conectado no barramento endereço 5.")>
    <System.ComponentModel.Category("Módulos de expansão")>
    Public Property Barramento_05() As enuTipoDeModulo
        Get
            Return Barramento5_
        End Get
        Set(ByVal value As enuTipoDeModulo)
            Barramento5_ = value
        End Set
    End Property
    <System.ComponentModel.Description("Configura qual módulo de expansão está conectado no barramento endereço 6.")>
    <System.ComponentModel.Category("Módulos de expansão")>
    Public Property Barramento_06() As enuTipoDeModulo
        Get
            Return Barramento6_
        End Get
        Set(ByVal value As enuTipoDeModulo)
            Barramento6_ = value
        End Set
    End Property
    <System.ComponentModel.Description("Configura qual módulo de expansão está conectado no barramento endereço 7.")>
    <System.ComponentModel.Category("Módulos de expansão")>
    Public Property Barramento_07() As enuTipoDeModulo
        Get
            Return Barramento7_
        End Get
        Set(ByVal value As enuTipoDeModulo)
            Barramento7_ = value
        End Set
    End Property
    <System.ComponentModel.Description("Configura qual módulo de expansão está conectado no barramento endereço 8.")>
    <System.ComponentModel.Category("Módulos de expansão")>
    Public Property Barramento_08() As enuTipoDeModulo
        Get
            Return Barramento8_
        End Get
        Set(ByVal value As enuTipoDeModulo)
            Barramento8_ = value
        End Set
    End Property
    <System.ComponentModel.Description("Configura qual módulo de expansão está conectado no barramento endereço 9.")>
    <System.ComponentModel.Category("Módulos de expansão")>
    Public Property Barramento_09() As enuTipoDeModulo
        Get
            Return Barramento9_
        End Get
        Set(ByVal value As enuTipoDeModulo)
            Barramento9_ = value
        End Set
    End Property

    ''' <summary>
    ''' Addresses 10 to 15 follow the same pattern: each property reads and writes only its own
    ''' numbered field.
    ''' </summary>
    <System.ComponentModel.Description("Configura qual módulo de expansão está conectado no barramento endereço 10.")>
    <System.ComponentModel.Category("Módulos de expansão")>
    Public Property Barramento_10() As enuTipoDeModulo
        Get
            Return Barramento10_
        End Get
        Set(ByVal value As enuTipoDeModulo)
            Barramento10_ = value
        End Set
    End Property
    <System.ComponentModel.Description("Configura qual módulo de expansão está conectado no barramento endereço 11.")>
    <System.ComponentModel.Category("Módulos de expansão")>
    Public Property Barramento_11() As enuTipoDeModulo
        Get
            Return Barramento11_
        End Get
        Set(ByVal value As enuTipoDeModulo)
            Barramento11_ = value
        End Set
    End Property
    <System.ComponentModel.Description("Configura qual módulo de expansão está conectado no barramento endereço 12.")>
    <System.ComponentModel.Category("Módulos de expansão")>
    Public Property Barramento_12() As enuTipoDeModulo
        Get
            Return Barramento12_
        End Get
        Set(ByVal value As enuTipoDeModulo)
            Barramento12_ = value
        End Set
    End Property
    <System.ComponentModel.Description("Configura qual módulo de expansão está conectado no barramento endereço 13.")>
    <System.ComponentModel.Category("Módulos de expansão")>
    Public Property Barramento_13() As enuTipoDeModulo
        Get
            Return Barramento13_
        End Get
        Set(ByVal value As enuTipoDeModulo)
            Barramento13_ = value
        End Set
    End Property
    <System.ComponentModel.Description("Configura qual módulo de expansão está conectado no barramento endereço 14.")>
    <System.ComponentModel.Category("Módulos de expansão")>
    Public Property Barramento_14() As enuTipoDeModulo
        Get
            Return Barramento14_
        End Get
        Set(ByVal value As enuTipoDeModulo)
            Barramento14_ = value
        End Set
    End Property
    <System.ComponentModel.Description("Configura qual módulo de expansão está conectado no barramento endereço 15.")>
    <System.ComponentModel.Category("Módulos de expansão")>
    Public Property Barramento_15() As enuTipoDeModulo
        Get
            Return Barramento15_
        End Get
        Set(ByVal value As enuTipoDeModulo)
            Barramento15_ = value
        End Set
    End Property

    ''' <summary>
    ''' MemberwiseClone copies every field by value. The Integer sizes and bus selectors become
    ''' independent copies, but InterfaceSerial and the Modulo slots still point to the same objects
    ''' as the source. Changing a module through the clone therefore changes it for the source too.
    ''' </summary>
    Public Function Clone() As clsCPU_Trinium
        ' MemberwiseClone returns Object, and the Return converts it to this class. That
        ' conversion always succeeds here, because the copy has the runtime type of the instance
        ' it was made from.
        Return MemberwiseClone()
    End Function

    ''' <summary>
    ''' After the field initializers have run, the constructor leaves all sixteen slots as Nothing.
    ''' A fresh Trinium CPU therefore has no modules, and its bus selectors keep their zero enum
    ''' value.
    ''' </summary>
    Public Sub New()
        ' Setting this to Nothing throws away the Object made by the field initializer. Code
        ' reading any slot must expect Nothing until a module is assigned.
        Modulo0 = Nothing
        Modulo1 = Nothing
        Modulo2 = Nothing
        Modulo3 = Nothing
        Modulo4 = Nothing
        Modulo5 = Nothing
        Modulo6 = Nothing
        Modulo7 = Nothing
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

''' <summary>
''' Define o tamanho da memória total da CPU, limite de módulos de expansão e também os endereços dos módulos de expansão.
''' </summary>
<Serializable()>
<XmlInclude(GetType(clsModuloED1))>
<XmlInclude(GetType(clsModuloESA1))>
<XmlInclude(GetType(clsModuloSD1))>
<XmlInclude(GetType(clsHibrido1))>
<XmlInclude(GetType(clsHibrido2))>
Public Class clsCPU_ConnFLEX
    ''' <summary>
    ''' Same layout as clsCPU_Trinium, but with a ConnFlex serial interface object. Clone shares
    ''' this object with the clone rather than copying it.
    ''' </summary>
    Public InterfaceSerial As New clsInterfaceSerialConnFlex
    ''' <summary>
    ''' As in the Trinium class, these initializer objects are replaced in New. Here Modulo0 becomes
    ''' a hybrid module and the other fifteen become Nothing.
    ''' </summary>
    Public Modulo0 As New Object
    Public Modulo1 As New Object
    Public Modulo2 As New Object
    Public Modulo3 As New Object
    Public Modulo4 As New Object
    Public Modulo5 As New Object
    Public Modulo6 As New Object
    Public Modulo7 As New Object
    Public Modulo8 As New Object
    Public Modulo9 As New Object
    Public Modulo10 As New Object
    Public Modulo11 As New Object
    Public Modulo12 As New Object
    Public Modulo13 As New Object
    Public Modulo14 As New Object
    Public Modulo15 As New Object
    ''' <summary>
    ''' Sixteen selectors are declared, but only addresses 0 and 1 have annotated properties below.
    ''' Addresses 2 to 15 can be reached only as public fields, and no property-grid entry is shown
    ''' for them.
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
    ''' These nested size tables repeat the ones in clsCPU_Trinium member for member. They are still
    ''' separate types, so clsCPU_ConnFLEX.IO_Acti cannot be used where clsCPU_Trinium.IO_Acti is
    ''' expected.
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

    Public Enum IO_ConFlex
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

    Public Enum IO_Fentum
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
    Public Enum IO_FentumII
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
    Public Enum IO_FentumIII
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
    ''' This class also declares the larger Trinium table, but none of its field initializers read
    ''' it.
    ''' </summary>
    Public Enum IO_Trinium
        Entradas_Digitais = 0
        Saidas_Digitais = 0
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
        Entradas_Analogicas = 0
        Saidas_Analogicas = 0
        Bits_do_sistema = 12
        Bytes_do_sistema = 12
        Blocos_de_texto = 20
    End Enum

    ''' <summary>
    ''' Every size field here is set from IO_ConFlex. This is what makes a ConnFLEX instance report
    ''' the smaller memory sizes.
    ''' </summary>
    Public Entradas_Digitais As Integer = IO_ConFlex.Entradas_Digitais
    Public Saidas_Digitais As Integer = IO_ConFlex.Saidas_Digitais
    ''' <summary>
    ''' Worked value: 1600 bits, 20 retentive bits, 600 eight-bit, 800 sixteen-bit and 80
    ''' thirty-two-bit memories. There are 90 of each timer and counter field, and the retentive 8,
    ''' 16 and 32-bit areas are 0.
    ''' </summary>
    Public Memorias_bits As Integer = IO_ConFlex.Memorias_bits
    Public Memorias_bits_retentivos As Integer = IO_ConFlex.Memorias_bits_retentivos
    Public Memorias_8_bits As Integer = IO_ConFlex.Memorias_8_bits
    Public Memorias_8_bits_retentivos As Integer = IO_ConFlex.Memorias_8_bits_retentivos
    Public Memorias_16_bits As Integer = IO_ConFlex.Memorias_16_bits
    Public Memorias_retentivas_16_bits As Integer = IO_ConFlex.Memorias_retentivas_16_bits
    Public Memorias_32_bits_unsigned As Integer = IO_ConFlex.Memorias_32_bits_unsigned
    Public Memorias_retentivas_32_bits_unsigned As Integer = IO_ConFlex.Memorias_retentivas_32_bits_unsigned
    Public Acumulador_timers As Integer = IO_ConFlex.Acumulador_timers
    Public Preset_dos_Timers As Integer = IO_ConFlex.Preset_dos_Timers
    Public Acumulador_contador As Integer = IO_ConFlex.Acumulador_contador
    Public Preset_Contador As Integer = IO_ConFlex.Preset_Contador
    Public Entradas_Analogicas As Integer = IO_ConFlex.Entradas_Analogicas
    Public Saidas_Analogicas As Integer = IO_ConFlex.Saidas_Analogicas
    Public Bits_do_sistema As Integer = IO_ConFlex.Bits_do_sistema
    Public Bytes_do_sistema As Integer = IO_ConFlex.Bytes_do_sistema
    Public Blocos_de_texto As Integer = IO_ConFlex.Blocos_de_texto

    ''' <summary>
    ''' Exposes bus address 0 to property grids. In a new instance it reads HIBRIDO_1, because the
    ''' constructor sets the field directly.
    ''' </summary>
    <System.ComponentModel.Description("Configura qual módulo de expansão está conectado no barramento endereço 0 (zero).")>
    <System.ComponentModel.Category("Módulos de expansão")>
    Public Property Barramento_00() As enuTipoDeModulo
        Get
            Return Barramento0_
        End Get
        Set(ByVal value As enuTipoDeModulo)
            Barramento0_ = value
        End Set
    End Property
    ''' <summary>
    ''' Address 1 is the last bus selector exposed as a property in this class. Its setter, like the
    ''' one for address 0, only stores the value and does not touch Modulo1.
    ''' </summary>
    <System.ComponentModel.Description("Configura qual módulo de expansão está conectado no barramento endereço 1.")>
    <System.ComponentModel.Category("Módulos de expansão")>
    Public Property Barramento_01() As enuTipoDeModulo
        Get
            Return Barramento1_
        End Get
        Set(ByVal value As enuTipoDeModulo)
            Barramento1_ = value
        End Set
    End Property

    ''' <summary>
    ''' This is a shallow copy, as in the Trinium class. The clone's Modulo0 is the same clsHibrido1
    ''' object as the source's, so changing it through either instance affects both.
    ''' </summary>
    Public Function Clone() As clsCPU_ConnFLEX
        Return MemberwiseClone()
    End Function

    ''' <summary>
    ''' A new ConnFLEX starts with a hybrid module fitted at address 0 and every other slot empty,
    ''' unlike the Trinium CPU, which starts with all slots empty.
    ''' </summary>
    Public Sub New()
        ' The slot object and the selector on the next line are set together, so that slot 0 and
        ' Barramento0_ agree. Changing one later leaves the other as it was.
        Modulo0 = New clsHibrido1
        ' Written straight to the field, not through Barramento_00. The property only stores the
        ' value, so the result would be the same either way.
        Barramento0_ = enuTipoDeModulo.HIBRIDO_1
        ' Slots 1 to 15 are set to Nothing, replacing the objects made by their field
        ' initializers.
        Modulo1 = Nothing
        Modulo2 = Nothing
        Modulo3 = Nothing
        Modulo4 = Nothing
        Modulo5 = Nothing
        Modulo6 = Nothing
        Modulo7 = Nothing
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
