' Holds settings for a device with two serial ports, COM1 and COM2, each with a hardware interface
' type, a baud rate, a protocol and a one-byte address, all shown under per-port categories in a
' property grid. Baud rates are edited as text and stored as enum codes, while the RF and Ethernet
' interfaces are untyped fields left as Nothing.
Option Explicit On
Option Strict On
Imports System.ComponentModel

<System.Serializable()>
Public Class clsICO1

    ''' <summary>
    ''' These counts are constants equal to 0 (Nothing as Integer); being Const, they belong to the
    ''' type rather than to an instance and are not part of serialized data.
    ''' </summary>
    Public Const Entradas_Digitais As Integer = Nothing
    Public Const Entradas_Analogicas As Integer = Nothing
    Public Const Saidas_Digitais As Integer = Nothing
    Public Const Saidas_Analogicas As Integer = Nothing

#Region "Propriedades"
    Private InterfaceCOM1_ As modEnum.enuInterface_Serial
    ''' <summary>
    ''' Both ports start at BAUD_57600 and address 1; only COM2 has a starting protocol, so
    ''' Protocolo1_ and both interface types start at their enums' zero value.
    ''' </summary>
    Private Velocidade1_ As modEnum.enuVelocidade = modEnum.enuVelocidade.BAUD_57600
    Private Protocolo1_ As modEnum.enuPortocolo
    Private Endereco1_ As Byte = 1
    Private InterfaceCOM2_ As modEnum.enuInterface_Serial
    Private Velocidade2_ As modEnum.enuVelocidade = modEnum.enuVelocidade.BAUD_57600
    Private Protocolo2_ As modEnum.enuPortocolo = modEnum.enuPortocolo.Modbus_Escravo
    Private Endereco2_ As Byte = 1

#End Region

#Region "Configurações da Serial"
    <Category("COM1"), _
    Description("Configura o tipo de protocolo de hardware da interface serial da porta COM1.")> _
    Public Property InterfaceCOM1() As modEnum.enuInterface_Serial
        Get
            Return InterfaceCOM1_
        End Get
        Set(ByVal value As modEnum.enuInterface_Serial)
            InterfaceCOM1_ = value
        End Set
    End Property

    <Category("COM1"),
    Browsable(True),
    TypeConverter(GetType(ListaDeBaudRate)),
    DisplayName("Velocidade COM1"),
    Description("Velocidade da comunicação.")>
    Public Property VelocidadeCOM1() As String
        Get
            ' CStr on an enum gives its underlying number as text rather than the member name, and
            ' the setter parses that number back with CInt; text that is not a number throws a
            ' conversion error, and an integer that matches no member is still stored.
            Return CStr(Velocidade1_)
        End Get
        Set(ByVal value As String)
            Velocidade1_ = CType(CInt(value), modEnum.enuVelocidade)
        End Set
    End Property

    <Category("COM1"), _
    Description("Configura o tipo de protocolo de software da interface serial.")> _
    Public Property ProtocoloCOM1() As modEnum.enuPortocolo
        Get
            Return Protocolo1_
        End Get
        Set(ByVal value As modEnum.enuPortocolo)
            Protocolo1_ = value
        End Set
    End Property

    <Category("COM1"), _
    Description("Configura o endereço da interface serial.")> _
    Public Property EnderecoCOM1() As Byte
        Get
            Return Endereco1_
        End Get
        Set(ByVal value As Byte)
            ' Byte limits the address to 0 to 255; the setter stores any such value.
            Endereco1_ = value
        End Set
    End Property

    <Category("COM2"), _
    Description("Configura o tipo de protocolo de hardware da interface serial da porta COM2.")> _
    Public Property InterfaceCOM2() As modEnum.enuInterface_Serial
        Get
            Return InterfaceCOM2_
        End Get
        Set(ByVal value As modEnum.enuInterface_Serial)
            InterfaceCOM2_ = value
        End Set
    End Property

    <Category("COM2"), _
    Browsable(True), _
    TypeConverter(GetType(ListaDeBaudRate)), _
    DisplayName("Velocidade COM2"), _
    Description("Velocidade da comunicação.")> _
    Public Property VelocidadeCOM2() As String
        Get
            Return CStr(Velocidade2_)
        End Get
        Set(ByVal value As String)
            Velocidade2_ = CType(CInt(value), modEnum.enuVelocidade)
        End Set
    End Property

    <Category("COM2"), _
    Description("Configura o tipo de protocolo de software da interface serial.")> _
    Public Property ProtocoloCOM2() As modEnum.enuPortocolo
        Get
            Return Protocolo2_
        End Get
        Set(ByVal value As modEnum.enuPortocolo)
            Protocolo2_ = value
        End Set
    End Property

    <Category("COM2"), _
    Description("Configura o endereço da interface serial.")> _
    Public Property EnderecoCOM2() As Byte
        Get
            Return Endereco2_
        End Get
        Set(ByVal value As Byte)
            Endereco2_ = value
        End Set
    End Property
#End Region

    Public InterfaceRF As Object
    Public InterfaceEth As Object
End Class
