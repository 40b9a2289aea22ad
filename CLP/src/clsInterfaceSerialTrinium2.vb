' Holds the serial, RF and Ethernet interface settings and the CPU memory sizes for several CPU
' product lines, so they can be edited in a property grid and saved. The ComponentModel attributes
' group the properties under COM1 and COM2 and supply a baud-rate list converter. Serializable and
' XmlInclude let binary and XML serializers handle the objects and their Object-typed fields.
' clsCPU_FentumII owns one clsInterfaceSerialFentumII in InterfaceSerial and sixteen module slots,
' each with a matching bus-type field. Every Clone is a MemberwiseClone, so a copy shares every
' referenced object with the original.
#Region "Classe para cada linha de produto (CPU)"

''' <summary>
''' COM1 and COM2 settings for the Trinium line. Each property reads and writes a private field
''' directly, with no checks, so any enum or byte value is accepted as it is.
''' </summary>
<Serializable()> Public Class clsInterfaceSerialTrinium2
    ''' <summary>
    ''' These I/O counts are constants, so they belong to the type rather than to an instance, and
    ''' instance serialization does not write them.
    ''' </summary>
    Public Const Entradas_Digitais As Integer = 0
    Public Const Entradas_Analogicas As Integer = 0
    Public Const Saidas_Digitais As Integer = 0
    Public Const Saidas_Analogicas As Integer = 0

    'Liga a interface Serial COM1 do TrNIum
    Public InterfaceCOM1_ As enuInterface_Serial

    ''' <summary>
    ''' Both COM1 and COM2 start at 57600 baud, so a new object is usable before the grid sets a
    ''' speed.
    ''' </summary>
    Private Velocidade1_ As enuVelocidade = enuVelocidade.BAUD_57600
    ''' <summary>
    ''' Unlike Protocolo2_ and Protocolo3_, this field has no initializer, so COM1 starts at the
    ''' enum's zero value and not at Modbus_Escravo.
    ''' </summary>
    Private Protocolo1_ As enuPortocolo
    Private Endereco1_ As Byte = 1

    'Liga a interface Serial COM2 do TrNIum
    Public InterfaceCOM2_ As enuInterface_Serial

    Private Velocidade2_ As enuVelocidade = enuVelocidade.BAUD_57600
    Private Protocolo2_ As enuPortocolo = enuPortocolo.Modbus_Escravo

    Private Endereco2_ As Byte = 1

    'Liga a interface Serial COM3 do TrNIum
    Private InterfaceCOM3_ As enuInterface_Serial
    ''' <summary>
    ''' The COM3 fields are private and no property exposes them, so they keep their initial values.
    ''' A binary serializer writes private fields, but XmlSerializer skips them.
    ''' </summary>
    Private Velocidade3_ As enuVelocidade
    Private Protocolo3_ As enuPortocolo = enuPortocolo.Modbus_Escravo
    Private Endereco3_ As Byte = 1

    ''' <summary>
    ''' Declared without a type, this field is Object and stays Nothing unless assigned from
    ''' outside.
    ''' </summary>
    Public InterfaceRF
    ''' <summary>
    ''' Created with the object. Clone copies only this reference, so a copy and its original share
    ''' one Ethernet settings object.
    ''' </summary>
    Public InterfaceEth As New clsInterfaceEthernetTrinium

    <System.ComponentModel.Description("Configura o tipo de protocolo de hardware da interface serial da porta COM1."), _
    System.ComponentModel.Category("COM1")> _
    Public Property InterfaceCOM1() As enuInterface_Serial
        Get
            Return InterfaceCOM1_
        End Get
        Set(ByVal value As enuInterface_Serial)
            InterfaceCOM1_ = value
        End Set
    End Property

    ''' <summary>
    ''' The speed is exposed as a String so that the ListaDeBaudRate converter can offer a list in
    ''' the grid, while it is stored as the enum.
    ''' </summary>
    <System.ComponentModel.TypeConverter(GetType(ListaDeBaudRate)), _
        System.ComponentModel.Browsable(True), _
        System.ComponentModel.Category("COM1"), _
        System.ComponentModel.DisplayName("Velocidade COM1"), _
        System.ComponentModel.Description("Velocidade da comunicação.")> _
    Public Property VelocidadeCOM1() As String
        Get
            ' The enum is converted implicitly to the String return type. The setter below turns
            ' that text back into the same enum value, so a read followed by a write keeps the
            ' value.
            Return Velocidade1_
        End Get
        Set(ByVal value As String)
            ' CType converts the text to enuVelocidade. Text that the conversion cannot turn into
            ' the enum's value makes this assignment throw, so callers should pass values taken
            ' from the converter or from the getter.
            Velocidade1_ = CType(value, enuVelocidade)
        End Set
    End Property
    <System.ComponentModel.Description("Configura o tipo de protocolo de software da interface serial."), _
        System.ComponentModel.Category("COM1")> _
    Public Property ProtocoloCOM1() As enuPortocolo
        Get
            Return Protocolo1_
        End Get
        Set(ByVal value As enuPortocolo)
            Protocolo1_ = value
        End Set
    End Property

    <System.ComponentModel.Description("Configura o endereço da interface serial."), _
        System.ComponentModel.Category("COM1")> _
    Public Property EnderecoCOM1() As Byte
        Get
            Return Endereco1_
        End Get
        Set(ByVal value As Byte)
            Endereco1_ = value
        End Set
    End Property

    <System.ComponentModel.Description("Configura o tipo de protocolo de hardware da interface serial da porta COM2."), _
        System.ComponentModel.Category("COM2")> _
    Public Property InterfaceCOM2() As enuInterface_Serial
        Get
            Return InterfaceCOM2_
        End Get
        Set(ByVal value As enuInterface_Serial)
            InterfaceCOM2_ = value
        End Set
    End Property
    <System.ComponentModel.TypeConverter(GetType(ListaDeBaudRate)), _
    System.ComponentModel.Browsable(True), _
    System.ComponentModel.Category("COM2"), _
    System.ComponentModel.DisplayName("Velocidade COM2"), _
    System.ComponentModel.Description("Velocidade da comunicação.")> _
    Public Property VelocidadeCOM2() As String
        Get
            Return Velocidade2_
        End Get
        Set(ByVal value As String)
            ' Same conversion as VelocidadeCOM1, applied to the COM2 field.
            Velocidade2_ = CType(value, enuVelocidade)
        End Set
    End Property

    <System.ComponentModel.Description("Configura o tipo de protocolo de software da interface serial."), _
        System.ComponentModel.Category("COM2")> _
    Public Property ProtocoloCOM2() As enuPortocolo
        Get
            Return Protocolo2_
        End Get
        Set(ByVal value As enuPortocolo)
            Protocolo2_ = value
        End Set
    End Property

    <System.ComponentModel.Description("Configura o endereço da interface serial."), _
        System.ComponentModel.Category("COM2")> _
    Public Property EnderecoCOM2() As Byte
        Get
            Return Endereco2_
        End Get
        Set(ByVal value As Byte)
            Endereco2_ = value
        End Set
    End Property

    ''' <summary>
    ''' MemberwiseClone returns Object, which is narrowed here to the class type. Value fields are
    ''' copied, while InterfaceEth and InterfaceRF keep pointing at the same objects as the
    ''' original.
    ''' </summary>
    Function Clone() As clsInterfaceSerialTrinium2
        Return MemberwiseClone()
    End Function

End Class


''' <summary>
''' COM1 and COM2 settings for the Fentum line. The fields are public, so the serializer and other
''' code may set them directly, while the properties shape what the grid shows. XmlInclude names
''' clsRF and clsInterfaceEthernetConnFlex so that the XML serializer accepts those concrete types.
''' </summary>
<Serializable(),
Xml.Serialization.XmlInclude(GetType(clsRF)),
Xml.Serialization.XmlInclude(GetType(clsInterfaceEthernetConnFlex))> Public Class clsInterfaceSerialFentum
#Region "Listas de opções"
    Public Const Entradas_Digitais As Integer = 0
    Public Const Entradas_Analogicas As Integer = 0
    Public Const Saidas_Digitais As Integer = 0
    Public Const Saidas_Analogicas As Integer = 0
#End Region

    ''' <summary>
    ''' These public fields hold the real state. The constructor gives them their defaults, and the
    ''' String properties only read them or convert them.
    ''' </summary>
    Public InterfaceCOM1_ As enuInterface_Serial
    Public Velocidade1_ As enuVelocidade
    Public Protocolo1_ As enuPortocolo
    Public Endereco1_ As Byte
    Public InterfaceCOM2_ As enuInterface_Serial
    Public Velocidade2_ As enuVelocidade
    Public Protocolo2_ As enuPortocolo
    Public Endereco2_ As Byte

    ''' <summary>
    ''' Untyped, and set to Nothing in the constructor. The RF and Ethernet objects actually created
    ''' live in the underscore fields below.
    ''' </summary>
    Public InterfaceRF ' Item não usado por esta linha de CPU.
    Public InterfaceRF_ As clsRF 'Não é para ser visualizado.

    Public InterfaceEth ' Item não usado por esta linha de CPU.
    Public InterfaceEth_ As clsInterfaceEthernetConnFlex 'Não é para ser visualizado.


#Region "Propriedades"

#Region "COM1"

    ''' <summary>
    ''' Shown as text in the grid, but the setter is empty, so any edit is discarded and
    ''' InterfaceCOM1_ keeps the value from the constructor or from direct field access.
    ''' </summary>
    <System.ComponentModel.Description("Configura o tipo de protocolo de hardware da interface serial da porta COM1."), _
    System.ComponentModel.Category("COM1")> _
    Public Property InterfaceCOM1() As String
        Get
            Return InterfaceCOM1_.ToString
        End Get
        Set(ByVal value As String)
        End Set
    End Property

    <System.ComponentModel.TypeConverter(GetType(ListaDeBaudRate)), _
        System.ComponentModel.Browsable(True), _
        System.ComponentModel.Category("COM1"), _
        System.ComponentModel.DisplayName("Velocidade COM1"), _
        System.ComponentModel.Description("Velocidade da comunicação.")> _
    Public Property VelocidadeCOM1() As String
        Get
            ' Reading the speed also normalizes it. Each listed RS-485 variant is replaced by its
            ' plain baud member and written back into the field before returning. For example,
            ' BAUD_300_Pro_485_I_4 becomes BAUD_4800, and the field then holds BAUD_4800. Values
            ' not listed here are returned unchanged. Because a get changes state, merely showing
            ' the object in a grid can change what is later saved.
            Select Case Velocidade1_
                Case enuVelocidade.BAUD_300_Pro_485_I_1
                    Velocidade1_ = enuVelocidade.BAUD_1200
                Case enuVelocidade.BAUD_300_Pro_485_I_3
                    Velocidade1_ = enuVelocidade.BAUD_2400
                Case enuVelocidade.BAUD_300_Pro_485_I_4
                    Velocidade1_ = enuVelocidade.BAUD_4800
                Case enuVelocidade.BAUD_300_Pro_485_I_5
                    Velocidade1_ = enuVelocidade.BAUD_9600
                Case enuVelocidade.BAUD_300_Pro_485_I_6
                    Velocidade1_ = enuVelocidade.BAUD_19200
                Case enuVelocidade.BAUD_300_Pro_485_I_7
                    Velocidade1_ = enuVelocidade.BAUD_38400
                Case enuVelocidade.BAUD_57600_Pro_485_I_8
                    Velocidade1_ = enuVelocidade.BAUD_57600
            End Select
            Return Velocidade1_
        End Get
        Set(ByVal value As String)
            ' Stores the converted text directly with no mapping. A stored RS-485 variant is only
            ' replaced on the next read.
            Velocidade1_ = CType(value, enuVelocidade)
        End Set
    End Property

    <System.ComponentModel.Description("Configura o tipo de protocolo de software da interface serial."), _
        System.ComponentModel.Category("COM1")> _
    Public Property ProtocoloCOM1() As enuPortocolo
        Get
            Return Protocolo1_
        End Get
        Set(ByVal value As enuPortocolo)
            Protocolo1_ = value
        End Set
    End Property

    <System.ComponentModel.Description("Configura o endereço da interface serial."), _
        System.ComponentModel.Category("COM1")> _
    Public Property EnderecoCOM1() As Byte
        Get
            Return Endereco1_
        End Get
        Set(ByVal value As Byte)
            Endereco1_ = value
        End Set
    End Property

#End Region

#Region "COM2"

    ''' <summary>
    ''' Read-only in effect, like InterfaceCOM1: the empty setter ignores the grid's edits to the
    ''' COM2 hardware type.
    ''' </summary>
    <System.ComponentModel.Description("Configura o tipo de protocolo de hardware da interface serial da porta COM2."), _
        System.ComponentModel.Category("COM2")> _
    Public Property InterfaceCOM2() As String
        Get
            Return InterfaceCOM2_.ToString
        End Get
        Set(ByVal value As String)
        End Set
    End Property
    <System.ComponentModel.TypeConverter(GetType(ListaDeBaudRate)), _
    System.ComponentModel.Browsable(True), _
    System.ComponentModel.Category("COM2"), _
    System.ComponentModel.DisplayName("Velocidade COM2"), _
    System.ComponentModel.Description("Velocidade da comunicação.")> _
    Public Property VelocidadeCOM2() As String
        Get
            ' Same in-place normalization as COM1, applied to Velocidade2_. For example,
            ' BAUD_57600_Pro_485_I_8 is stored and returned as BAUD_57600.
            Select Case Velocidade2_
                Case enuVelocidade.BAUD_300_Pro_485_I_1
                    Velocidade2_ = enuVelocidade.BAUD_1200
                Case enuVelocidade.BAUD_300_Pro_485_I_3
                    Velocidade2_ = enuVelocidade.BAUD_2400
                Case enuVelocidade.BAUD_300_Pro_485_I_4
                    Velocidade2_ = enuVelocidade.BAUD_4800
                Case enuVelocidade.BAUD_300_Pro_485_I_5
                    Velocidade2_ = enuVelocidade.BAUD_9600
                Case enuVelocidade.BAUD_300_Pro_485_I_6
                    Velocidade2_ = enuVelocidade.BAUD_19200
                Case enuVelocidade.BAUD_300_Pro_485_I_7
                    Velocidade2_ = enuVelocidade.BAUD_38400
                Case enuVelocidade.BAUD_57600_Pro_485_I_8
                    Velocidade2_ = enuVelocidade.BAUD_57600
            End Select
            Return Velocidade2_
        End Get
        Set(ByVal value As String)
            Velocidade2_ = CType(value, enuVelocidade)
        End Set
    End Property
    <System.ComponentModel.Description("Configura o tipo de protocolo de software da interface serial."), _
        System.ComponentModel.Category("COM2")> _
    Public Property ProtocoloCOM2() As enuPortocolo
        Get
            Return Protocolo2_
        End Get
        Set(ByVal value As enuPortocolo)
            Protocolo2_ = value
        End Set
    End Property

    <System.ComponentModel.Description("Configura o endereço da interface serial."), _
        System.ComponentModel.Category("COM2")> _
    Public Property EnderecoCOM2() As Byte
        Get
            Return Endereco2_
        End Get
        Set(ByVal value As Byte)
            Endereco2_ = value
        End Set
    End Property

#End Region

#End Region

    ''' <summary>
    ''' A shallow copy, so the clone shares the InterfaceRF_ and InterfaceEth_ objects with the
    ''' original. Changing the RF or Ethernet settings through one copy is visible through the
    ''' other.
    ''' </summary>
    Function Clone() As clsInterfaceSerialFentum
        Return MemberwiseClone()
    End Function

    ''' <summary>
    ''' Sets the factory defaults: COM1 as RS232 and COM2 as RS485, both at 57600 baud, as Modbus
    ''' slaves, at address 1.
    ''' </summary>
    Public Sub New()
        ' Default IO config. do Fentum/Módulo IO
        InterfaceCOM1_ = enuInterface_Serial.RS232
        Velocidade1_ = enuVelocidade.BAUD_57600
        Protocolo1_ = enuPortocolo.Modbus_Escravo
        Endereco1_ = 1

        InterfaceCOM2_ = enuInterface_Serial.RS485
        Velocidade2_ = enuVelocidade.BAUD_57600
        Protocolo2_ = enuPortocolo.Modbus_Escravo
        Endereco2_ = 1

        ' The RF and Ethernet objects are always created, so code that uses the underscore fields
        ' never finds them Nothing on a newly constructed object.
        InterfaceRF_ = New clsRF
        InterfaceEth_ = New clsInterfaceEthernetConnFlex

        ' The untyped fields are cleared after creation, so anything that reads InterfaceRF or
        ' InterfaceEth for this line gets Nothing.
        InterfaceRF = Nothing
        InterfaceEth = Nothing
    End Sub
End Class

''' <summary>
''' CPU model with fixed capacity tables, one serial interface object and sixteen bus slots.
''' XmlInclude names every module class a slot may hold, so the XML serializer can write the
''' Object-typed Modulo fields.
''' </summary>
<Serializable(), Xml.Serialization.XmlInclude(GetType(clsModuloED1)), Xml.Serialization.XmlInclude(GetType(clsModuloESA1)), Xml.Serialization.XmlInclude(GetType(clsModuloSD1)), Xml.Serialization.XmlInclude(GetType(clsHibrido1)), Xml.Serialization.XmlInclude(GetType(clsHibrido2)), Xml.Serialization.XmlInclude(GetType(clsHibridoFentumII))> Public Class clsCPU_FentumII
#Region "Listas de opções"

    ''' <summary>
    ''' Each enum lists a product line's capacities. Several members share the value 0, which VB
    ''' allows, but Enum.ToString on 0 cannot tell those names apart, so only the numeric value is
    ''' meaningful. The Fentum II, Fentum III, ConFlex, Acti and Fentum tables hold identical
    ''' numbers.
    ''' </summary>
    Enum IO_FentumII
        Entradas_Digitais = 0
        Saidas_Digitais = 0
        Entradas_Analogicas = 0
        Saidas_Analogicas = 0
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
        Bits_do_sistema = 16
        Bytes_do_sistema = 12
        Blocos_de_texto = 20
    End Enum
    Enum IO_FentumIII
        Entradas_Digitais = 0
        Saidas_Digitais = 0
        Entradas_Analogicas = 0
        Saidas_Analogicas = 0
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
        Bits_do_sistema = 16
        Bytes_do_sistema = 12
        Blocos_de_texto = 20
    End Enum

    Enum IO_ConFlex
        Entradas_Digitais = 0
        Saidas_Digitais = 0
        Entradas_Analogicas = 0
        Saidas_Analogicas = 0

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
        Bits_do_sistema = 16
        Bytes_do_sistema = 12
        Blocos_de_texto = 20
    End Enum
    Enum IO_Acti
        Entradas_Digitais = 0
        Saidas_Digitais = 0
        Entradas_Analogicas = 0
        Saidas_Analogicas = 0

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
        Bits_do_sistema = 16
        Bytes_do_sistema = 12
        Blocos_de_texto = 20
    End Enum
    Enum IO_Fentum
        Entradas_Digitais = 0
        Saidas_Digitais = 0
        Entradas_Analogicas = 0
        Saidas_Analogicas = 0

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
        Bits_do_sistema = 16
        Bytes_do_sistema = 12
        Blocos_de_texto = 20
    End Enum
    ''' <summary>
    ''' The only table with different sizes. Most memory areas are 4096 or 32768 here, against 80 to
    ''' 1600 in the other tables, and Bits_do_sistema is 12 instead of 16.
    ''' </summary>
    Enum IO_Trinium
        Entradas_Digitais = 0
        Saidas_Digitais = 0
        Entradas_Analogicas = 0
        Saidas_Analogicas = 0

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
#End Region

    ''' <summary>
    ''' Created with the CPU, so each CPU starts with the Fentum II serial defaults. Clone shares
    ''' this object between the copy and the original.
    ''' </summary>
    Public InterfaceSerial As New clsInterfaceSerialFentumII

    ''' <summary>
    ''' Untyped, so each slot is Object. The initializer runs before the constructor body, and the
    ''' constructor then replaces these placeholder objects.
    ''' </summary>
    Public Modulo0 = New Object
    Public Modulo1 = New Object
    Public Modulo2 = New Object
    Public Modulo3 = New Object
    Public Modulo4 = New Object
    Public Modulo5 = New Object
    Public Modulo6 = New Object
    Public Modulo7 = New Object
    Public Modulo8 = New Object
    Public Modulo9 = New Object
    Public Modulo10 = New Object
    Public Modulo11 = New Object
    Public Modulo12 = New Object
    Public Modulo13 = New Object
    Public Modulo14 = New Object
    Public Modulo15 = New Object

    ''' <summary>
    ''' Bus type for the slot with the same number. Only Barramento0_ is set in the constructor. The
    ''' rest keep the enum's zero value, and keeping each one consistent with its Modulo slot is
    ''' left to the code that fills the slots.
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
    ''' Configuração do fabricante
    ''' </summary>
    Public Entradas_Digitais As Integer = 0
    ''' <summary>
    ''' Instance copies of the IO_FentumII numbers, so each CPU object can carry and serialize its
    ''' own sizes. Nothing here keeps them in step with the enum tables.
    ''' </summary>
    Public Saidas_Digitais As Integer = 0
    Public Memorias_bits As Integer = 1600
    Public Memorias_bits_retentivos As Integer = 20
    Public Memorias_8_bits As Integer = 600
    Public Memorias_8_bits_retentivos As Integer = 0
    Public Memorias_16_bits As Integer = 800
    Public Memorias_retentivas_16_bits As Integer = 0
    Public Memorias_32_bits_unsigned As Integer = 80
    Public Memorias_retentivas_32_bits_unsigned As Integer = 0
    Public Acumulador_timers As Integer = 90
    Public Preset_dos_Timers As Integer = 90
    Public Acumulador_contador As Integer = 90
    Public Preset_Contador As Integer = 90
    Public Entradas_Analogicas As Integer = 0
    Public Saidas_Analogicas As Integer = 0
    Public Bits_do_sistema As Integer = 16
    Public Bytes_do_sistema As Integer = 12
    Public Blocos_de_texto As Integer = 20

#Region "Funções"

    ''' <summary>
    ''' Shallow copy: the sixteen module objects and InterfaceSerial are shared, so editing a module
    ''' or the serial settings through the clone also changes the original.
    ''' </summary>
    Function Clone() As clsCPU_FentumII
        Return MemberwiseClone()
    End Function

#End Region

    ''' <summary>
    ''' Slot 0 starts with a clsHibridoFentumII module and the matching bus type. Slots 1 to 15
    ''' start empty.
    ''' </summary>
    Public Sub New()
        ' Default IO config. do Fentum/Módulo IO
        Modulo0 = New clsHibridoFentumII
        Barramento0_ = enuTipoDeModulo.HIBRIDO_FENTUM_II
        ' Setting Nothing replaces the New Object placeholders, so an empty slot reads as Nothing
        ' rather than as a bare Object.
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
''' Serial settings for Fentum II and ConnFlex. COM2 uses enuInterface_Serial_RF_ETH because that
''' port can also act as RF or Ethernet. The property layout and the speed normalization are the
''' same as in clsInterfaceSerialFentum.
''' </summary>
<Serializable(),
Xml.Serialization.XmlInclude(GetType(clsRF)),
Xml.Serialization.XmlInclude(GetType(clsInterfaceEthernetConnFlex))> Public Class clsInterfaceSerialFentumII

#Region "Listas de opções"
    Public Const Entradas_Digitais As Integer = 0
    Public Const Entradas_Analogicas As Integer = 0
    Public Const Saidas_Digitais As Integer = 0
    Public Const Saidas_Analogicas As Integer = 0
#End Region

    'Liga a interface Serial COM1 do Fentum II e ConnFlex
    Public InterfaceCOM1_ As enuInterface_Serial
    Public Velocidade1_ As enuVelocidade
    Public Protocolo1_ As enuPortocolo
    Public Endereco1_ As Byte


    'Liga a interface Serial COM2 do Fentum II e ConnFlex
    'Porta compartilhada entre Serial RS-232/422/485 e Módulo RF de forma automática
    'O Módulo de RF é encaixe em canal de comunicação SD1
    Public InterfaceCOM2_ As enuInterface_Serial_RF_ETH
    Public Velocidade2_ As enuVelocidade
    Public Protocolo2_ As enuPortocolo
    Public Endereco2_ As Byte

    Public InterfaceRF  ' Item não usado por esta linha de CPU.
    ''' <summary>
    ''' The underscore fields hold the objects actually created. InterfaceRF stays Nothing, while
    ''' InterfaceEth is pointed at InterfaceEth_ in the constructor.
    ''' </summary>
    Public InterfaceRF_ As clsRF
    Public InterfaceEth  ' Item não usado por esta linha de CPU.
    Public InterfaceEth_ As clsInterfaceEthernetFentumII

#Region "Propriedades"

#Region "COM1"

    ''' <summary>
    ''' The empty setter discards grid edits, so the COM1 hardware type can only change through the
    ''' public field.
    ''' </summary>
    <System.ComponentModel.Description("Configura o tipo de protocolo de hardware da interface serial da porta COM1."), _
    System.ComponentModel.Category("COM1")> _
    Public Property InterfaceCOM1() As String
        Get
            Return InterfaceCOM1_.ToString
        End Get
        Set(ByVal value As String)
        End Set
    End Property

    <System.ComponentModel.TypeConverter(GetType(ListaDeBaudRate)), _
        System.ComponentModel.Browsable(True), _
        System.ComponentModel.Category("COM1"), _
        System.ComponentModel.DisplayName("Velocidade COM1"), _
        System.ComponentModel.Description("Velocidade da comunicação.")> _
    Public Property VelocidadeCOM1() As String
        Get
            ' Reading the speed maps each listed RS-485 variant to its plain baud member and
            ' stores the result. For example, BAUD_300_Pro_485_I_6 becomes BAUD_19200. Other
            ' values pass through unchanged.
            Select Case Velocidade1_
                Case enuVelocidade.BAUD_300_Pro_485_I_1
                    Velocidade1_ = enuVelocidade.BAUD_1200
                Case enuVelocidade.BAUD_300_Pro_485_I_3
                    Velocidade1_ = enuVelocidade.BAUD_2400
                Case enuVelocidade.BAUD_300_Pro_485_I_4
                    Velocidade1_ = enuVelocidade.BAUD_4800
                Case enuVelocidade.BAUD_300_Pro_485_I_5
                    Velocidade1_ = enuVelocidade.BAUD_9600
                Case enuVelocidade.BAUD_300_Pro_485_I_6
                    Velocidade1_ = enuVelocidade.BAUD_19200
                Case enuVelocidade.BAUD_300_Pro_485_I_7
                    Velocidade1_ = enuVelocidade.BAUD_38400
                Case enuVelocidade.BAUD_57600_Pro_485_I_8
                    Velocidade1_ = enuVelocidade.BAUD_57600
            End Select
            Return Velocidade1_
        End Get
        Set(ByVal value As String)
            Velocidade1_ = CType(value, enuVelocidade)
        End Set
    End Property

    <System.ComponentModel.Description("Configura o tipo de protocolo de software da interface serial."), _
        System.ComponentModel.Category("COM1")> _
    Public Property ProtocoloCOM1() As enuPortocolo
        Get
            Return Protocolo1_
        End Get
        Set(ByVal value As enuPortocolo)
            Protocolo1_ = value
        End Set
    End Property

    <System.ComponentModel.Description("Configura o endereço da interface serial."), _
        System.ComponentModel.Category("COM1")> _
    Public Property EnderecoCOM1() As Byte
        Get
            Return Endereco1_
        End Get
        Set(ByVal value As Byte)
            Endereco1_ = value
        End Set
    End Property

#End Region

#Region "COM2"

    ''' <summary>
    ''' Shows the name from the RF/Ethernet enum, and edits are discarded as with COM1.
    ''' </summary>
    <System.ComponentModel.Description("Configura o tipo de protocolo de hardware da interface serial da porta COM2."), _
        System.ComponentModel.Category("COM2")> _
    Public Property InterfaceCOM2() As String
        Get
            Return InterfaceCOM2_.ToString
        End Get
        Set(ByVal value As String)
        End Set
    End Property
    <System.ComponentModel.TypeConverter(GetType(ListaDeBaudRate)), _
    System.ComponentModel.Browsable(True), _
    System.ComponentModel.Category("COM2"), _
    System.ComponentModel.DisplayName("Velocidade COM2"), _
    System.ComponentModel.Description("Velocidade da comunicação.")> _
    Public Property VelocidadeCOM2() As String
        Get
            ' Same read-time mapping for COM2. For example, BAUD_300_Pro_485_I_7 is stored and
            ' returned as BAUD_38400.
            Select Case Velocidade2_
                Case enuVelocidade.BAUD_300_Pro_485_I_1
                    Velocidade2_ = enuVelocidade.BAUD_1200
                Case enuVelocidade.BAUD_300_Pro_485_I_3
                    Velocidade2_ = enuVelocidade.BAUD_2400
                Case enuVelocidade.BAUD_300_Pro_485_I_4
                    Velocidade2_ = enuVelocidade.BAUD_4800
                Case enuVelocidade.BAUD_300_Pro_485_I_5
                    Velocidade2_ = enuVelocidade.BAUD_9600
                Case enuVelocidade.BAUD_300_Pro_485_I_6
                    Velocidade2_ = enuVelocidade.BAUD_19200
                Case enuVelocidade.BAUD_300_Pro_485_I_7
                    Velocidade2_ = enuVelocidade.BAUD_38400
                Case enuVelocidade.BAUD_57600_Pro_485_I_8
                    Velocidade2_ = enuVelocidade.BAUD_57600
            End Select
            Return Velocidade2_
        End Get
        Set(ByVal value As String)
            Velocidade2_ = CType(value, enuVelocidade)
        End Set
    End Property
    <System.ComponentModel.Description("Configura o tipo de protocolo de software da interface serial."), _
        System.ComponentModel.Category("COM2")> _
    Public Property ProtocoloCOM2() As enuPortocolo
        Get
            Return Protocolo2_
        End Get
        Set(ByVal value As enuPortocolo)
            Protocolo2_ = value
        End Set
    End Property

    <System.ComponentModel.Description("Configura o endereço da interface serial."), _
        System.ComponentModel.Category("COM2")> _
    Public Property EnderecoCOM2() As Byte
        Get
            Return Endereco2_
        End Get
        Set(ByVal value As Byte)
            Endereco2_ = value
        End Set
    End Property

#End Region

#End Region

    ''' <summary>
    ''' Shallow copy. Since InterfaceEth and InterfaceEth_ hold the same reference, the clone and
    ''' the original end up sharing a single Ethernet object through both fields.
    ''' </summary>
    Function Clone() As clsInterfaceSerialFentumII
        Return MemberwiseClone()
    End Function

    ''' <summary>
    ''' Defaults for Fentum II and ConnFlex: COM1 as RS485 and COM2 as Ethernet, both at 57600 baud,
    ''' as Modbus slaves, at address 1.
    ''' </summary>
    Public Sub New()

        ' Default IO config. Fentum II / ConnFlex
        InterfaceCOM1_ = enuInterface_Serial.RS485
        Velocidade1_ = enuVelocidade.BAUD_57600
        Protocolo1_ = enuPortocolo.Modbus_Escravo
        Endereco1_ = 1

        ' COM2 defaults to Ethernet, so the Ethernet object created below is the active one for
        ' that port.
        InterfaceCOM2_ = enuInterface_Serial_RF_ETH.ETHERNET
        Velocidade2_ = enuVelocidade.BAUD_57600
        Protocolo2_ = enuPortocolo.Modbus_Escravo
        Endereco2_ = 1

        InterfaceRF_ = New clsRF
        InterfaceEth_ = New clsInterfaceEthernetFentumII

        InterfaceRF = Nothing
        ' Both fields point to one object, so changes made through InterfaceEth show up in
        ' InterfaceEth_, and the reverse. Replacing either field breaks that link.
        InterfaceEth = InterfaceEth_

    End Sub
End Class


#End Region
