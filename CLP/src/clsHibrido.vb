' Holds the settings for several hardware modules: two hybrid I/O modules with identical code, an
' Ethernet interface, and a serial interface with two ports. Each class exposes its settings as
' properties tagged with a category and a description for a property grid. Those properties read
' and write backing fields, mostly with no other logic. The hybrid classes pack their analog
' settings into fixed-size UInt16 arrays through ModoDAs and FEADs, and their constructors set
' every full scale to 4095. The serial class also changes which of its RF and Ethernet sub-objects
' is exposed each time COM2's interface type is set.
Option Explicit On

Imports System.Xml.Serialization
Imports System.ComponentModel  ' Classe usada para a interface visual
Imports System.Drawing.Design

#Region "Módulo Híbrido1"

''' <summary>
''' Settings for a hybrid module: one filter time shared by all analog inputs, one full scale per
''' analog input and one type per analog output. Serializable lets a formatter copy every field,
''' including the private Byte fields behind the properties.
''' </summary>
<Serializable()> _
Public Class clsHibrido1

    ''' <summary>
    ''' These constants have no declared type, so they are Integer. The six full scales and two
    ''' output types below match the analog counts given here.
    ''' </summary>
    Public Const Entradas_Digitais = 8
    Public Const Entradas_Analogicas = 6
    Public Const Saidas_Digitais = 8
    Public Const Saidas_Analogicas = 2

#Region "Declarações"

    ''' <summary>
    ''' Stored as a Byte even though the Filtro property is UInt16, so only 0 to 255 fits, the same
    ''' range given in the property description.
    ''' </summary>
    Private Filtro_ As Byte
    ''' <summary>
    ''' Full scale per analog input: numbered 1 to 6 here and placed at indexes 0 to 5 by FEADs. The
    ''' 0 initializer is replaced by 4095 in the constructor.
    ''' </summary>
    Private FundoDeEscala1_ As UInt16 = 0
    Private FundoDeEscala2_ As UInt16 = 0
    Private FundoDeEscala3_ As UInt16 = 0
    Private FundoDeEscala4_ As UInt16 = 0
    Private FundoDeEscala5_ As UInt16 = 0
    Private FundoDeEscala6_ As UInt16 = 0
    ''' <summary>
    ''' Analog output types are kept as the numeric Byte code of enuTipoSaidaAnalogica. ModoDAs
    ''' exports that number, not the enum.
    ''' </summary>
    Private TipoSaida1_ As Byte
    Private TipoSaida2_ As Byte

#End Region

#Region "Métodos"

    ''' <summary>
    ''' Packs the two output type codes into a UInt16 array. Dim A(2) sets the upper bound, which
    ''' gives three elements: {type1, type2, 0}. A new instance yields {0, 0, 0}. The third slot is
    ''' always 0.
    ''' </summary>
    Public Function ModoDAs() As System.Array
        Dim A(2) As UInt16
        A(0) = TipoSaida1_
        A(1) = TipoSaida2_
        A(2) = 0
        Return A
    End Function

    ''' <summary>
    ''' Returns the six full scales in input order, from input 1 at index 0 to input 6 at index 5.
    ''' Right after construction, every element is 4095. The declared type is System.Array, so
    ''' callers get an untyped array that holds UInt16 values.
    ''' </summary>
    Public Function FEADs() As System.Array
        Dim A(5) As UInt16
        A(0) = FundoDeEscala1_
        A(1) = FundoDeEscala2_
        A(2) = FundoDeEscala3_
        A(3) = FundoDeEscala4_
        A(4) = FundoDeEscala5_
        A(5) = FundoDeEscala6_
        Return A
    End Function

#End Region

#Region "Propriedades"

    ''' <summary>
    ''' The setter narrows UInt16 to the Byte field implicitly. Setting 200 stores 200. Setting 300
    ''' does not fit, and under the default overflow checking the conversion raises an
    ''' OverflowException before anything is stored, so the old value stays.
    ''' </summary>
    <CategoryAttribute("Entrada analógica"), _
    Description("Configura o tempo de filtro em segundos (de 0-255) para todas as entradas analógicas.")> Public Property Filtro() As UInt16
        Get
            Return Filtro_
        End Get
        Set(ByVal value As UInt16)
            Filtro_ = value
        End Set
    End Property

    ''' <summary>
    ''' The setter stores any UInt16 from 0 to 65535 without a range check. The five full-scale
    ''' properties that follow behave the same way.
    ''' </summary>
    <CategoryAttribute("Entrada analógica"), _
    Description("Configura o fundo de escala para entrada analógica 1.")> Public Property Fundo_de_escala_01() As UInt16
        Get
            Return FundoDeEscala1_
        End Get
        Set(ByVal value As UInt16)
            FundoDeEscala1_ = value
        End Set
    End Property

    <CategoryAttribute("Entrada analógica"), _
    Description("Configura o fundo de escala para entrada analógica 2.")> Public Property Fundo_de_escala_02() As UInt16
        Get
            Return FundoDeEscala2_
        End Get
        Set(ByVal value As UInt16)
            FundoDeEscala2_ = value
        End Set
    End Property

    <CategoryAttribute("Entrada analógica"), _
    Description("Configura o fundo de escala para entrada analógica 3.")> Public Property Fundo_de_escala_03() As UInt16
        Get
            Return FundoDeEscala3_
        End Get
        Set(ByVal value As UInt16)
            FundoDeEscala3_ = value
        End Set
    End Property

    <CategoryAttribute("Entrada analógica"), _
    Description("Configura o fundo de escala para entrada analógica 4.")> Public Property Fundo_de_escala_04() As UInt16
        Get
            Return FundoDeEscala4_
        End Get
        Set(ByVal value As UInt16)
            FundoDeEscala4_ = value
        End Set
    End Property

    <CategoryAttribute("Entrada analógica"), _
    Description("Configura o fundo de escala para entrada analógica 5.")> Public Property Fundo_de_escala_05() As UInt16
        Get
            Return FundoDeEscala5_
        End Get
        Set(ByVal value As UInt16)
            FundoDeEscala5_ = value
        End Set
    End Property

    <CategoryAttribute("Entrada analógica"), _
    Description("Configura o fundo de escala para entrada analógica 6.")> Public Property Fundo_de_escala_06() As UInt16
        Get
            Return FundoDeEscala6_
        End Get
        Set(ByVal value As UInt16)
            FundoDeEscala6_ = value
        End Set
    End Property

    ''' <summary>
    ''' Converts between the enum and its Byte code in both directions. Reading the property turns
    ''' the stored number back into the enum, and ModoDAs reads the same Byte directly.
    ''' Tipo_Saída_02 works the same way for the second output.
    ''' </summary>
    <CategoryAttribute("Saída analógica"), _
    Description("Configura o tipo da saída analógica 1.")> Public Property Tipo_Saída_01() As enuTipoSaidaAnalogica
        Get
            Return TipoSaida1_
        End Get
        Set(ByVal value As enuTipoSaidaAnalogica)
            TipoSaida1_ = value
        End Set
    End Property

    <CategoryAttribute("Saída analógica"), _
    Description("Configura o tipo da saída analógica 2.")> Public Property Tipo_Saída_02() As enuTipoSaidaAnalogica
        Get
            Return TipoSaida2_
        End Get
        Set(ByVal value As enuTipoSaidaAnalogica)
            TipoSaida2_ = value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Sets all six full scales to 4095 through the property setters, so a new module starts at
    ''' that value on every analog input. The filter and both output types stay 0. The setters only
    ''' store the value, so writing the fields directly would give the same state.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Fundo_de_escala_01 = 4095
        Fundo_de_escala_02 = 4095
        Fundo_de_escala_03 = 4095
        Fundo_de_escala_04 = 4095
        Fundo_de_escala_05 = 4095
        Fundo_de_escala_06 = 4095
    End Sub

End Class

#End Region

#Region "Módulo Híbrido2"
''' <summary>
''' Same constants, fields, defaults and array layout as clsHibrido1. The two classes share no code,
''' so a change to one leaves the other as it was.
''' </summary>
<Serializable()> _
Public Class clsHibrido2

    Public Const Entradas_Digitais = 8
    Public Const Entradas_Analogicas = 6
    Public Const Saidas_Digitais = 8
    Public Const Saidas_Analogicas = 2

#Region "Declarações"

    ''' <summary>
    ''' Byte field behind a UInt16 property, so values above 255 do not fit, as in the first hybrid
    ''' class.
    ''' </summary>
    Private Filtro_ As Byte
    Private FundoDeEscala1_ As UInt16 = 0
    Private FundoDeEscala2_ As UInt16 = 0
    Private FundoDeEscala3_ As UInt16 = 0
    Private FundoDeEscala4_ As UInt16 = 0
    Private FundoDeEscala5_ As UInt16 = 0
    Private FundoDeEscala6_ As UInt16 = 0
    Private TipoSaida1_ As Byte
    Private TipoSaida2_ As Byte

#End Region

#Region "Métodos"

    ''' <summary>
    ''' Returns {type1, type2, 0}. The upper bound of 2 gives three elements, and the last one is
    ''' always 0.
    ''' </summary>
    Public Function ModoDAs() As System.Array
        Dim A(2) As UInt16
        A(0) = TipoSaida1_
        A(1) = TipoSaida2_
        A(2) = 0
        Return A
    End Function

    ''' <summary>
    ''' Six elements, with the full scale of input 1 at index 0 through input 6 at index 5.
    ''' </summary>
    Public Function FEADs() As System.Array
        Dim A(5) As UInt16
        A(0) = FundoDeEscala1_
        A(1) = FundoDeEscala2_
        A(2) = FundoDeEscala3_
        A(3) = FundoDeEscala4_
        A(4) = FundoDeEscala5_
        A(5) = FundoDeEscala6_
        Return A
    End Function

#End Region

#Region "Propriedades"

    ''' <summary>
    ''' Same implicit UInt16 to Byte narrowing as Filtro in clsHibrido1, so only 0 to 255 can be
    ''' stored.
    ''' </summary>
    <CategoryAttribute("Entrada analógica"), _
    Description("Configura o tempo de filtro em segundos (de 0-255) para todas as entradas analógicas.")> Public Property Filtro() As UInt16
        Get
            Return Filtro_
        End Get
        Set(ByVal value As UInt16)
            Filtro_ = value
        End Set
    End Property

    <CategoryAttribute("Entrada analógica"), _
    Description("Configura o fundo de escala para entrada analógica 1.")> Public Property Fundo_de_escala_01() As UInt16
        Get
            Return FundoDeEscala1_
        End Get
        Set(ByVal value As UInt16)
            FundoDeEscala1_ = value
        End Set
    End Property

    <CategoryAttribute("Entrada analógica"), _
    Description("Configura o fundo de escala para entrada analógica 2.")> Public Property Fundo_de_escala_02() As UInt16
        Get
            Return FundoDeEscala2_
        End Get
        Set(ByVal value As UInt16)
            FundoDeEscala2_ = value
        End Set
    End Property

    <CategoryAttribute("Entrada analógica"), _
    Description("Configura o fundo de escala para entrada analógica 3.")> Public Property Fundo_de_escala_03() As UInt16
        Get
            Return FundoDeEscala3_
        End Get
        Set(ByVal value As UInt16)
            FundoDeEscala3_ = value
        End Set
    End Property

    <CategoryAttribute("Entrada analógica"), _
    Description("Configura o fundo de escala para entrada analógica 4.")> Public Property Fundo_de_escala_04() As UInt16
        Get
            Return FundoDeEscala4_
        End Get
        Set(ByVal value As UInt16)
            FundoDeEscala4_ = value
        End Set
    End Property

    <CategoryAttribute("Entrada analógica"), _
    Description("Configura o fundo de escala para entrada analógica 5.")> Public Property Fundo_de_escala_05() As UInt16
        Get
            Return FundoDeEscala5_
        End Get
        Set(ByVal value As UInt16)
            FundoDeEscala5_ = value
        End Set
    End Property

    <CategoryAttribute("Entrada analógica"), _
    Description("Configura o fundo de escala para entrada analógica 6.")> Public Property Fundo_de_escala_06() As UInt16
        Get
            Return FundoDeEscala6_
        End Get
        Set(ByVal value As UInt16)
            FundoDeEscala6_ = value
        End Set
    End Property

    ''' <summary>
    ''' Stores the enum as its Byte code, which ModoDAs places at index 0.
    ''' </summary>
    <CategoryAttribute("Saída analógica"), _
    Description("Configura o tipo da saída analógica 1.")> Public Property Tipo_Saída_01() As enuTipoSaidaAnalogica
        Get
            Return TipoSaida1_
        End Get
        Set(ByVal value As enuTipoSaidaAnalogica)
            TipoSaida1_ = value
        End Set
    End Property

    <CategoryAttribute("Saída analógica"), _
    Description("Configura o tipo da saída analógica 2.")> Public Property Tipo_Saída_02() As enuTipoSaidaAnalogica
        Get
            Return TipoSaida2_
        End Get
        Set(ByVal value As enuTipoSaidaAnalogica)
            TipoSaida2_ = value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Sets every full scale to 4095, while the filter and both output types keep their 0 default.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Fundo_de_escala_01 = 4095
        Fundo_de_escala_02 = 4095
        Fundo_de_escala_03 = 4095
        Fundo_de_escala_04 = 4095
        Fundo_de_escala_05 = 4095
        Fundo_de_escala_06 = 4095
    End Sub

End Class
#End Region

#Region "Módulo Interface Ethernet"
''' <summary>
''' Network settings for an interface module that adds no I/O channels, so all four counts are 0.
''' Each address (local, gateway, subnet mask, server and DNS) is kept as four separate bytes, with
''' one property per byte numbered 1 to 4.
''' </summary>
<Serializable()> _
Public Class clsInterfaceEthernetActi

    Public Const Entradas_Digitais = 0
    Public Const Entradas_Analogicas = 0
    Public Const Saidas_Digitais = 0
    Public Const Saidas_Analogicas = 0

    ''' <summary>
    ''' Ports are UInt16, which covers 0 to 65535. Both ports, like every address byte, start at 0
    ''' on a new object.
    ''' </summary>
    Private Porta_ As UInt16 = 0
    Private IP1_ As Byte = 0
    Private IP2_ As Byte = 0
    Private IP3_ As Byte = 0
    Private IP4_ As Byte = 0
    Private Gat_IP1_ As Byte = 0
    Private Gat_IP2_ As Byte = 0
    Private Gat_IP3_ As Byte = 0
    Private Gat_IP4_ As Byte = 0
    Private Mas_IP1_ As Byte = 0
    Private Mas_IP2_ As Byte = 0
    Private Mas_IP3_ As Byte = 0
    Private Mas_IP4_ As Byte = 0
    ''' <summary>
    ''' The IP method, TCP mode, protocol and DNS choice are each stored as the Byte code of their
    ''' enum. The matching properties convert that code implicitly in both directions.
    ''' </summary>
    Private Metodo_IP_ As Byte = 0
    Private Modo_TCP_ As Byte = 0
    Private Protocolo_ As Byte = 0
    Private DNS_ As Byte = 0

    Private Ser_IP1_ As Byte = 0
    Private Ser_IP2_ As Byte = 0
    Private Ser_IP3_ As Byte = 0
    Private Ser_IP4_ As Byte = 0
    Private PortaServidor_ As UInt16 = 0

    Private DNS_IP1_ As Byte = 0
    Private DNS_IP2_ As Byte = 0
    Private DNS_IP3_ As Byte = 0
    Private DNS_IP4_ As Byte = 0

    ''' <summary>
    ''' The text settings start as empty strings, so on a new object their getters return "" rather
    ''' than Nothing.
    ''' </summary>
    Private Domínio_ As String = ""
    Private PPPoE_ID_ As String = ""
    Private PPPoE_Senha_ As String = ""

    <CategoryAttribute("Local"), _
    Description("Define a porta de comunicação TCP-IP.")> Public Property Porta_Local() As UInt16
        Get
            Return Porta_
        End Get
        Set(ByVal value As UInt16)
            Porta_ = value
        End Set
    End Property

    ''' <summary>
    ''' Each address byte property accepts the full range of 0 to 255 without a check. All twenty
    ''' byte properties in the local, gateway, mask, server and DNS groups follow this pattern.
    ''' </summary>
    <CategoryAttribute("Local"), _
    Description("Define o byte 1 do endereço IP.")> Public Property Local_IP1() As Byte
        Get
            Return IP1_
        End Get
        Set(ByVal value As Byte)
            IP1_ = value
        End Set
    End Property

    <CategoryAttribute("Local"), _
    Description("Define o byte 2 do endereço IP.")> Public Property Local_IP2() As Byte
        Get
            Return IP2_
        End Get
        Set(ByVal value As Byte)
            IP2_ = value
        End Set
    End Property

    <CategoryAttribute("Local"), _
    Description("Define o byte 3 do endereço IP.")> Public Property Local_IP3() As Byte
        Get
            Return IP3_
        End Get
        Set(ByVal value As Byte)
            IP3_ = value
        End Set
    End Property

    <CategoryAttribute("Local"), _
    Description("Define o byte 4 do endereço IP.")> Public Property Local_IP4() As Byte
        Get
            Return IP4_
        End Get
        Set(ByVal value As Byte)
            IP4_ = value
        End Set
    End Property

    <CategoryAttribute("Gateway"), _
    Description("Define o byte 1 do endereço Gateway.")> Public Property Gateway_IP1() As Byte
        Get
            Return Gat_IP1_
        End Get
        Set(ByVal value As Byte)
            Gat_IP1_ = value
        End Set
    End Property

    <CategoryAttribute("Gateway"), _
    Description("Define o byte 2 do endereço Gateway.")> Public Property Gateway_IP2() As Byte
        Get
            Return Gat_IP2_
        End Get
        Set(ByVal value As Byte)
            Gat_IP2_ = value
        End Set
    End Property

    <CategoryAttribute("Gateway"), _
    Description("Define o byte 3 do endereço Gateway.")> Public Property Gateway_IP3() As Byte
        Get
            Return Gat_IP3_
        End Get
        Set(ByVal value As Byte)
            Gat_IP3_ = value
        End Set
    End Property

    <CategoryAttribute("Gateway"), _
    Description("Define o byte 4 do endereço Gateway.")> Public Property Gateway_IP4() As Byte
        Get
            Return Gat_IP4_
        End Get
        Set(ByVal value As Byte)
            Gat_IP4_ = value
        End Set
    End Property

    ''' <summary>
    ''' Mask bytes are stored as given, with no check on how the four bytes combine.
    ''' </summary>
    <CategoryAttribute("Sub-rede"), _
    Description("Define o byte 1 do endereço da máscara de sub-rede.")> Public Property Mascara_IP1() As Byte
        Get
            Return Mas_IP1_
        End Get
        Set(ByVal value As Byte)
            Mas_IP1_ = value
        End Set
    End Property

    <CategoryAttribute("Sub-rede"), _
    Description("Define o byte 2 do endereço da máscara de sub-rede.")> Public Property Mascara_IP2() As Byte
        Get
            Return Mas_IP2_
        End Get
        Set(ByVal value As Byte)
            Mas_IP2_ = value
        End Set
    End Property

    <CategoryAttribute("Sub-rede"), _
    Description("Define o byte 3 do endereço da máscara de sub-rede.")> Public Property Mascara_IP3() As Byte
        Get
            Return Mas_IP3_
        End Get
        Set(ByVal value As Byte)
            Mas_IP3_ = value
        End Set
    End Property

    <CategoryAttribute("Sub-rede"), _
    Description("Define o byte 4 do endereço da máscara de sub-rede.")> Public Property Mascara_IP4() As Byte
        Get
            Return Mas_IP4_
        End Get
        Set(ByVal value As Byte)
            Mas_IP4_ = value
        End Set
    End Property

    ''' <summary>
    ''' The server port is separate from Porta_Local, and both are plain UInt16 values with no range
    ''' check.
    ''' </summary>
    <CategoryAttribute("Servidor"), _
    Description("Define a porta de comunicação do servidor.")> Public Property Porta_Servidor() As UInt16
        Get
            Return PortaServidor_
        End Get
        Set(ByVal value As UInt16)
            PortaServidor_ = value
        End Set
    End Property

    <CategoryAttribute("Servidor"), _
    Description("Define o byte 1 do endereço Servidor.")> Public Property Servidor_IP1() As Byte
        Get
            Return Ser_IP1_
        End Get
        Set(ByVal value As Byte)
            Ser_IP1_ = value
        End Set
    End Property

    <CategoryAttribute("Servidor"), _
    Description("Define o byte 2 do endereço Servidor.")> Public Property Servidor_IP2() As Byte
        Get
            Return Ser_IP2_
        End Get
        Set(ByVal value As Byte)
            Ser_IP2_ = value
        End Set
    End Property

    <CategoryAttribute("Servidor"), _
    Description("Define o byte 3 do endereço Servidor.")> Public Property Servidor_IP3() As Byte
        Get
            Return Ser_IP3_
        End Get
        Set(ByVal value As Byte)
            Ser_IP3_ = value
        End Set
    End Property

    <CategoryAttribute("Servidor"), _
    Description("Define o byte 4 do endereço Servidor.")> Public Property Servidor_IP4() As Byte
        Get
            Return Ser_IP4_
        End Get
        Set(ByVal value As Byte)
            Ser_IP4_ = value
        End Set
    End Property

    <CategoryAttribute("DNS Servidor"), _
    Description("Define o byte 1 do endereço DNS do Servidor.")> Public Property DNS_IP1() As Byte
        Get
            Return DNS_IP1_
        End Get
        Set(ByVal value As Byte)
            DNS_IP1_ = value
        End Set
    End Property

    <CategoryAttribute("DNS Servidor"), _
    Description("Define o byte 2 do endereço DNS do Servidor.")> Public Property DNS_IP2() As Byte
        Get
            Return DNS_IP2_
        End Get
        Set(ByVal value As Byte)
            DNS_IP2_ = value
        End Set
    End Property

    <CategoryAttribute("DNS Servidor"), _
    Description("Define o byte 3 do endereço DNS do Servidor.")> Public Property DNS_IP3() As Byte
        Get
            Return DNS_IP3_
        End Get
        Set(ByVal value As Byte)
            DNS_IP3_ = value
        End Set
    End Property

    <CategoryAttribute("DNS Servidor"), _
    Description("Define o byte 4 do endereço DNS do Servidor.")> Public Property DNS_IP4() As Byte
        Get
            Return DNS_IP4_
        End Get
        Set(ByVal value As Byte)
            DNS_IP4_ = value
        End Set
    End Property

    ''' <summary>
    ''' Cuts long text instead of rejecting it: Substring(0, 40) turns a 45-character name into its
    ''' first 40 characters, and 40 or fewer pass unchanged. value.Length is read first, so
    ''' assigning Nothing raises a NullReferenceException before anything is stored.
    ''' </summary>
    <CategoryAttribute("Domínio"), _
    Description("Define nome do domínio de rede (máximo 40 caracteres).")> Public Property Domínio() As String
        Get
            Return Domínio_
        End Get
        Set(ByVal value As String)
            If value.Length > 40 Then
                value = value.Substring(0, 40)
            End If
            Domínio_ = value
        End Set
    End Property

    ''' <summary>
    ''' Same truncation with a limit of 30: a 31-character ID keeps its first 30 characters. The
    ''' password property below follows the same rule, including the need for a non-Nothing value.
    ''' </summary>
    <CategoryAttribute("PPPoE"), _
    Description("Define o PPPoE ID (máximo 30 caracteres).")> Public Property PPPoE_ID() As String
        Get
            Return PPPoE_ID_
        End Get
        Set(ByVal value As String)
            If value.Length > 30 Then
                value = value.Substring(0, 30)
            End If
            PPPoE_ID_ = value
        End Set
    End Property

    <CategoryAttribute("PPPoE"), _
    Description("Define a senha PPPoE (máximo 30 caracteres).")> Public Property Senha_PPPoE() As String
        Get
            Return PPPoE_Senha_
        End Get
        Set(ByVal value As String)
            If value.Length > 30 Then
                value = value.Substring(0, 30)
            End If
            PPPoE_Senha_ = value
        End Set
    End Property

    ''' <summary>
    ''' The enum value is stored as a Byte, and the getter converts that code back to enuMetodoIP.
    ''' </summary>
    <CategoryAttribute("Configuração IP"), _
    Description("Define o método de configuração IP.")> Public Property Metodo_IP() As enuMetodoIP
        Get
            Return Metodo_IP_
        End Get
        Set(ByVal value As enuMetodoIP)
            Metodo_IP_ = value
        End Set
    End Property

    <CategoryAttribute("Configuração TCP"), _
    Description("Define o modo de operação TCP.")> Public Property Modo_TCP() As enuModoTCP
        Get
            Return Modo_TCP_
        End Get
        Set(ByVal value As enuModoTCP)
            Modo_TCP_ = value
        End Set
    End Property

    <CategoryAttribute("Protocolo"), _
    Description("Define o protocolo de comunicação Ethernet.")> Public Property Protocolo_Ethernet() As enuProtocoloTCPUDP
        Get
            Return Protocolo_
        End Get
        Set(ByVal value As enuProtocoloTCPUDP)
            Protocolo_ = value
        End Set
    End Property

    ''' <summary>
    ''' Holds only the enuDNS choice as a Byte code. It is separate from the four DNS_IP address
    ''' bytes.
    ''' </summary>
    <CategoryAttribute("Protocolo"), _
       Description("Define o protocolo de comunicação Ethernet.")> Public Property DNS() As enuDNS
        Get
            Return DNS_
        End Get
        Set(ByVal value As enuDNS)
            DNS_ = value
        End Set
    End Property

    ''' <summary>
    ''' MemberwiseClone makes a shallow copy and returns Object, which is narrowed implicitly to
    ''' this type. Every field here is a value type or an immutable String, so the copy can be
    ''' changed without affecting the original.
    ''' </summary>
    Public Function Clone() As clsInterfaceEthernetActi
        Return MemberwiseClone()
    End Function

End Class
#End Region

#Region "Módulo Interface Serial ref. Acti (Porta 1 - RF/Eth e Porta 2 - Serial)"
''' <summary>
''' Settings for a module with two communication ports and no I/O channels. COM1 and COM2 each have
''' an interface type, baud rate, protocol and address. XmlInclude registers clsRF and
''' clsInterfaceEthernetConnFlex with XmlSerializer, so it can write instances of those types found
''' in members declared As Object.
''' </summary>
<Serializable(), XmlInclude(GetType(clsRF)), XmlInclude(GetType(clsInterfaceEthernetConnFlex))> _
Public Class clsInterfaceSerialActi
    Public Const Entradas_Digitais = 0
    Public Const Entradas_Analogicas = 0
    Public Const Saidas_Digitais = 0
    Public Const Saidas_Analogicas = 0

    ''' <summary>
    ''' These fields are public and also wrapped by properties, so code can write them directly.
    ''' Writing InterfaceCOM2_ that way skips the switching done in the InterfaceCOM2 setter.
    ''' Defaults: COM1 uses Ethernet and COM2 uses RF, both at 57600 baud, as Modbus slave, at
    ''' address 1.
    ''' </summary>
    Public InterfaceCOM1_ As enuInterface_Serial_RF_ETH = enuInterface_Serial_RF_ETH.ETHERNET
    Public Velocidade1_ As enuVelocidade = enuVelocidade.BAUD_57600
    Public Protocolo1_ As enuPortocolo = enuPortocolo.Modbus_Escravo
    Public Endereco1_ As Byte = 1
    Public InterfaceCOM2_ As enuInterface_Serial_RF_ETH = enuInterface_Serial_RF_ETH.RF
    Public Velocidade2_ As enuVelocidade = enuVelocidade.BAUD_57600
    Public Protocolo2_ As enuPortocolo = enuPortocolo.Modbus_Escravo
    Public Endereco2_ As Byte = 1

    ''' <summary>
    ''' The two sub-objects are created once per instance and kept. InterfaceRF and InterfaceEth
    ''' only refer to them or hold Nothing, so settings entered in either one survive switching COM2
    ''' away and back.
    ''' </summary>
    Public InterfaceRF_ As New clsRF
    Public InterfaceEth_ As New clsInterfaceEthernetActi
    ''' <summary>
    ''' The starting state matches COM2 set to RF: InterfaceRF refers to InterfaceRF_ and
    ''' InterfaceEth is Nothing, which is the same result the InterfaceCOM2 setter produces for RF.
    ''' </summary>
    Public InterfaceRF As Object = InterfaceRF_
    Public InterfaceEth As Object = Nothing

    ''' <summary>
    ''' Stores the COM1 type only. Unlike the COM2 setter, it leaves InterfaceRF and InterfaceEth
    ''' unchanged.
    ''' </summary>
    <CategoryAttribute("COM1"), _
    Description("Configura o tipo de protocolo de hardware da interface serial da porta COM1.")> Public Property InterfaceCOM1() As enuInterface_Serial_RF_ETH
        Get
            Return InterfaceCOM1_
        End Get
        Set(ByVal value As enuInterface_Serial_RF_ETH)
            InterfaceCOM1_ = value
        End Set
    End Property



    <CategoryAttribute("COM2"), _
    Description("Configura o tipo de protocolo de hardware da interface serial da porta COM2.")> Public Property InterfaceCOM2() As enuInterface_Serial_RF_ETH
        Get
            Return InterfaceCOM2_
        End Get
        Set(ByVal value As enuInterface_Serial_RF_ETH)
            InterfaceCOM2_ = value
            ' After this block, at most one of InterfaceRF and InterfaceEth is set. Setting
            ' ETHERNET points InterfaceEth at InterfaceEth_ and clears InterfaceRF. Setting RF
            ' again brings back the same InterfaceRF_ instance with its earlier values. Any other
            ' type clears both.
            If value = enuInterface_Serial_RF_ETH.RF Then
                InterfaceRF = InterfaceRF_
                InterfaceEth = Nothing
            ElseIf value = enuInterface_Serial_RF_ETH.ETHERNET Then
                InterfaceEth = InterfaceEth_
                InterfaceRF = Nothing
            Else
                InterfaceRF = Nothing
                InterfaceEth = Nothing
            End If
        End Set
    End Property

    ''' <summary>
    ''' Exposed as a String with the ListaDeBaudRate converter attached, while the field stays an
    ''' enuVelocidade. Each Select Case branch assigns the value the field already holds, and
    ''' unlisted values are left as they are, so the field is never changed here. When Visual Basic
    ''' converts an enum to String, it produces the underlying number as text.
    ''' </summary>
    <TypeConverter(GetType(ListaDeBaudRate)), _
    Browsable(True), _
    Category("COM1"), _
    DisplayName("Velocidade COM1"), _
    Description("Velocidade da comunicação.")> Public Property VelocidadeCOM1() As String
        Get
            Select Case Velocidade1_
                Case enuVelocidade.BAUD_1200
                    Velocidade1_ = enuVelocidade.BAUD_1200
                Case enuVelocidade.BAUD_2400
                    Velocidade1_ = enuVelocidade.BAUD_2400
                Case enuVelocidade.BAUD_4800
                    Velocidade1_ = enuVelocidade.BAUD_4800
                Case enuVelocidade.BAUD_9600
                    Velocidade1_ = enuVelocidade.BAUD_9600
                Case enuVelocidade.BAUD_19200
                    Velocidade1_ = enuVelocidade.BAUD_19200
                Case enuVelocidade.BAUD_38400
                    Velocidade1_ = enuVelocidade.BAUD_38400
                Case enuVelocidade.BAUD_57600
                    Velocidade1_ = enuVelocidade.BAUD_57600
            End Select
            Return Velocidade1_
        End Get
        Set(ByVal value As String)
            ' The text is converted back to enuVelocidade through its numeric value. Non-numeric
            ' text raises an InvalidCastException, and a number with no matching enum member is
            ' stored as it is.
            Velocidade1_ = value
        End Set
    End Property

    <CategoryAttribute("COM1"), _
    Description("Configura o tipo de protocolo de software da interface serial.")> Public Property ProtocoloCOM1() As enuPortocolo
        Get
            Return Protocolo1_
        End Get
        Set(ByVal value As enuPortocolo)
            Protocolo1_ = value
        End Set
    End Property

    ''' <summary>
    ''' Accepts any byte from 0 to 255; the default is 1. EnderecoCOM2 below behaves the same way.
    ''' </summary>
    <CategoryAttribute("COM1"), _
    Description("Configura o endereço da interface serial.")> Public Property EnderecoCOM1() As Byte
        Get
            Return Endereco1_
        End Get
        Set(ByVal value As Byte)
            Endereco1_ = value
        End Set
    End Property

    ''' <summary>
    ''' Same String round trip as VelocidadeCOM1. Its Select Case lists fewer rates, but no branch
    ''' changes the field, so every stored value comes back unchanged.
    ''' </summary>
    <TypeConverter(GetType(ListaDeBaudRate)), _
    Browsable(True), _
    Category("COM2"), _
    DisplayName("Velocidade COM2"), _
    Description("Velocidade da comunicação.")> Public Property VelocidadeCOM2() As String
        Get
            Select Case Velocidade2_
                Case enuVelocidade.BAUD_1200
                    Velocidade2_ = enuVelocidade.BAUD_1200
                Case enuVelocidade.BAUD_4800
                    Velocidade2_ = enuVelocidade.BAUD_4800
                Case enuVelocidade.BAUD_9600
                    Velocidade2_ = enuVelocidade.BAUD_9600
                Case enuVelocidade.BAUD_19200
                    Velocidade2_ = enuVelocidade.BAUD_19200
                Case enuVelocidade.BAUD_38400
                    Velocidade2_ = enuVelocidade.BAUD_38400
                Case enuVelocidade.BAUD_57600
                    Velocidade2_ = enuVelocidade.BAUD_57600
            End Select
            Return Velocidade2_
        End Get
        Set(ByVal value As String)
            Velocidade2_ = value
        End Set
    End Property

    ''' <summary>
    ''' Stores the COM2 software protocol; the default is Modbus slave, as for COM1.
    ''' </summary>
    <CategoryAttribute("COM2"), _
    Description("Configura o tipo de protocolo de software da interface serial.")> Public Property ProtocoloCOM2() As enuPortocolo
        Get
            Return Protocolo2_
        End Get
        Set(ByVal value As enuPortocolo)
            Protocolo2_ = value
        End Set
    End Property

    <CategoryAttribute("COM2"), _
    Description("Configura o endereço da interface serial.")> Public Property EnderecoCOM2() As Byte
        Get
            Return Endereco2_
        End Get
        Set(ByVal value As Byte)
            Endereco2_ = value
        End Set
    End Property

    ''' <summary>
    ''' Shallow copy: the enum and Byte settings are copied, but InterfaceEth_ and the objects held
    ''' in InterfaceRF and InterfaceEth are shared with the original. Editing the clone's Ethernet
    ''' or RF settings through those references also changes the original's.
    ''' </summary>
    Public Function Clone() As clsInterfaceSerialActi
        Return MemberwiseClone()
    End Function

End Class
#End Region
