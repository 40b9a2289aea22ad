' Two serializable configuration classes whose attributes drive a property grid: one for a
' module's two serial ports, one for a module's Ethernet network settings. In the serial class,
' each port's speed, protocol and address live in Public fields that the attributed properties
' read and write. Choosing RF or ETHERNET for COM2 points one of two Object fields at a kept
' sub-configuration and clears the other. The Ethernet class holds the local, gateway, mask,
' server and DNS addresses as four separate bytes each, plus two port numbers, four mode bytes and
' three length-capped strings. Both classes declare zero I/O counts and copy themselves with a
' shallow Clone.
Imports System.Xml.Serialization
Imports System.Drawing.Design
Imports System.ComponentModel
''' <summary>
''' XmlInclude names clsRF and clsInterfaceEthernetConnFlex so XmlSerializer can write and read
''' those concrete types when they appear in the Object-typed fields InterfaceRF and InterfaceEth.
''' </summary>
<Serializable()> <XmlInclude(GetType(clsRF))> <XmlInclude(GetType(clsInterfaceEthernetConnFlex))> Public Class clsInterfaceSerialConnFlex
    ''' <summary>
    ''' These point-count constants have the same names as those in clsModuloED1, clsModuloESA1 and
    ''' clsModuloSD1; this class declares no digital or analog inputs or outputs.
    ''' </summary>
    Public Const Entradas_Digitais As Integer = 0
    Public Const Entradas_Analogicas As Integer = 0
    Public Const Saidas_Digitais As Integer = 0
    Public Const Saidas_Analogicas As Integer = 0
    '*****************************************
    Public InterfaceCOM1_ As enuInterface_Serial
    ''' <summary>
    ''' The backing fields are Public, so anything that sets them directly bypasses the property
    ''' setters, including the RF/Ethernet switching in InterfaceCOM2. Both ports start at
    ''' BAUD_57600, Modbus_Escravo and address 1, and both interface fields start at their enum's
    ''' zero value.
    ''' </summary>
    Public Velocidade1_ As enuVelocidade = enuVelocidade.BAUD_57600
    Public Protocolo1_ As enuPortocolo = enuPortocolo.Modbus_Escravo
    Public Endereco1_ As Byte = 1
    ''' <summary>
    ''' COM2 uses a different enum from COM1 because its choices include RF and ETHERNET, which the
    ''' InterfaceCOM2 setter maps to sub-configurations.
    ''' </summary>
    Public InterfaceCOM2_ As enuInterface_Serial_RF_ETH
    Public Velocidade2_ As enuVelocidade = enuVelocidade.BAUD_57600
    Public Protocolo2_ As enuPortocolo = enuPortocolo.Modbus_Escravo
    Public Endereco2_ As Byte = 1


    ''' <summary>
    ''' The property is typed as String so the ListaDeBaudRate converter can supply the grid entry.
    ''' The getter returns the stored enum converted to String, and the setter converts the incoming
    ''' String back to enuVelocidade implicitly, so the text must convert to that enum.
    ''' </summary>
    <TypeConverter(GetType(ListaDeBaudRate)), Browsable(True), Category("COM2"), DisplayName("Velocidade COM2"), Description("Velocidade da comunicação.")> Property VelocidadeCOM2() As String
        Get
            ' Each case writes back the same value, so the stored speed is returned unchanged.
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
    <Description("Configura o tipo de protocolo de software da interface serial."), Category("COM2")> Property ProtocoloCOM2() As enuPortocolo
        Get
            Return Protocolo2_
        End Get
        Set(ByVal value As enuPortocolo)
            Protocolo2_ = value
        End Set
    End Property
    ''' <summary>
    ''' Byte limits the address to 0–255. Like ProtocoloCOM2, it is a plain pass-through to its
    ''' Public field.
    ''' </summary>
    <Description("Configura o endereço da interface serial."), Category("COM2")> Property EnderecoCOM2() As Byte
        Get
            Return Endereco2_
        End Get
        Set(ByVal value As Byte)
            Endereco2_ = value
        End Set
    End Property


  ''' <summary>
  ''' The setter stores the choice and then keeps InterfaceRF and InterfaceEth consistent with it,
  ''' so afterwards at most one of them is non-Nothing.
  ''' </summary>
  <Description("Configura o tipo de protocolo de hardware da interface serial da porta COM2."), Category("COM2")> Public Property InterfaceCOM2() As enuInterface_Serial_RF_ETH
        Get
            Return InterfaceCOM2_
        End Get
        Set(ByVal value As enuInterface_Serial_RF_ETH)
            InterfaceCOM2_ = value
            Select Case value
                ' For RF, InterfaceRF is pointed at InterfaceRF_. This setter never clears
                ' InterfaceRF_, so choosing RF, then another interface, then RF again exposes the
                ' object in InterfaceRF_ once more.
                Case enuInterface_Serial_RF_ETH.RF
                    InterfaceRF = InterfaceRF_
                    InterfaceEth = Nothing
                ' ETHERNET works the same way as RF, using InterfaceEth_ and clearing the RF side.
                Case enuInterface_Serial_RF_ETH.ETHERNET
                    InterfaceEth = InterfaceEth_
                    InterfaceRF = Nothing
                ' Any other interface leaves COM2 with no sub-configuration, so both Object fields
                ' are set to Nothing.
                Case Else
                    InterfaceRF = Nothing
                    InterfaceEth = Nothing
            End Select
        End Set
    End Property
    ''' <summary>
    ''' Unlike COM2, COM1 only stores the chosen interface and has no sub-configuration to switch.
    ''' </summary>
    <Description("Configura o tipo de protocolo de hardware da interface serial da porta COM1."), Category("COM1")> Public Property InterfaceCOM1() As enuInterface_Serial
        Get
            Return InterfaceCOM1_
        End Get
        Set(ByVal value As enuInterface_Serial)
            InterfaceCOM1_ = value
        End Set
    End Property

    ''' <summary>
    ''' Speed for COM1 is handled through a String in the same way as VelocidadeCOM2, backed by
    ''' Velocidade1_.
    ''' </summary>
    <TypeConverter(GetType(ListaDeBaudRate)), Browsable(True), Category("COM1"), DisplayName("Velocidade COM1"), Description("Velocidade da comunicação.")> Property VelocidadeCOM1() As String
        Get
            ' Each case assigns the speed to itself. The BAUD_2400 case listed here but not for
            ' COM2 therefore changes nothing, and every speed is returned as stored.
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
            Velocidade1_ = value
        End Set
    End Property
    ''' <summary>
    ''' COM1's protocol and address mirror the COM2 pair and are backed by Protocolo1_ and
    ''' Endereco1_.
    ''' </summary>
    <Description("Configura o tipo de protocolo de software da interface serial."), Category("COM1")> Property ProtocoloCOM1() As enuPortocolo
        Get
            Return Protocolo1_
        End Get
        Set(ByVal value As enuPortocolo)
            Protocolo1_ = value
        End Set
    End Property
    <Description("Configura o endereço da interface serial."), Category("COM1")> Property EnderecoCOM1() As Byte
        Get
            Return Endereco1_
        End Get
        Set(ByVal value As Byte)
            Endereco1_ = value
        End Set
    End Property
    ''' <summary>
    ''' MemberwiseClone copies the fields shallowly. The Object fields InterfaceRF and InterfaceEth
    ''' are copied as references, so the clone shares whatever they point to with the original.
    ''' </summary>
    Public Function Clone() As clsInterfaceSerialConnFlex
        Return DirectCast(Me. _
          MemberwiseClone, clsInterfaceSerialConnFlex)
    End Function
    ''' <summary>
    ''' Object-typed so it can hold the RF sub-configuration or Nothing, depending on InterfaceCOM2.
    ''' Within this class, only the InterfaceCOM2 setter assigns it.
    ''' </summary>
    Public InterfaceRF As Object
    ''' <summary>
    ''' Created with every instance and kept whatever COM2 is set to, so the RF settings remain
    ''' available while COM2 uses another interface.
    ''' </summary>
    Public InterfaceRF_ As New clsRF
    Public InterfaceEth As Object
    ''' <summary>
    ''' The Ethernet counterpart of InterfaceRF_, exposed through InterfaceEth only while COM2 is
    ''' ETHERNET.
    ''' </summary>
    Public InterfaceEth_ As New clsInterfaceEthernetConnFlex

End Class

''' <summary>
''' Each address is held as four Byte fields, numbered first byte to fourth, and the grid shows each
''' byte as a separate entry under the categories Local, Gateway, Sub-rede, Servidor and DNS
''' Servidor.
''' </summary>
<Serializable()>
Public Class clsInterfaceEthernetTrinium
    Public Const Entradas_Digitais As Integer = 0
    Public Const Entradas_Analogicas As Integer = 0
    Public Const Saidas_Digitais As Integer = 0
    Public Const Saidas_Analogicas As Integer = 0

#Region "Alocação de Tags."

#Region "Trinium"

    ''' <summary>
    ''' The local port defaults to 502 and the local address bytes to 192, 168, 2 and 2. Gateway,
    ''' mask, server, server port and DNS all start at zero.
    ''' </summary>
    Private Porta_ As UShort = 502

    Private IP1_ As Byte = 192
    Private IP2_ As Byte = 168
    Private IP3_ As Byte = 2
    Private IP4_ As Byte = 2
    Private Gat_IP1_ As Byte = 0
    Private Gat_IP2_ As Byte = 0
    Private Gat_IP3_ As Byte = 0
    Private Gat_IP4_ As Byte = 0
    Private Mas_IP1_ As Byte = 0
    Private Mas_IP2_ As Byte = 0
    Private Mas_IP3_ As Byte = 0
    Private Mas_IP4_ As Byte = 0

    ''' <summary>
    ''' These mode settings are stored as Bytes but exposed below as modEnum enums, so each enum's
    ''' numeric value has to lie in 0–255 to be stored.
    ''' </summary>
    Private Metodo_IP_ As Byte = 0 'modEnum.enuMetodoIP
    Private Modo_TCP_ As Byte = 0 'modEnum.enuModoTCP
    Private Protocolo_ As Byte = 0 'modEnum.enuProtocoloTCPUDP
    Private DNS_ As Byte = 0 'modEnum.enuDNS

    Private Ser_IP1_ As Byte = 0
    Private Ser_IP2_ As Byte = 0
    Private Ser_IP3_ As Byte = 0
    Private Ser_IP4_ As Byte = 0

    Private PortaServidor_ As UShort = 0

    Private DNS_IP1_ As Byte = 0
    Private DNS_IP2_ As Byte = 0
    Private DNS_IP3_ As Byte = 0
    Private DNS_IP4_ As Byte = 0

    ''' <summary>
    ''' The strings start as empty strings rather than Nothing, so a read before any assignment does
    ''' not return Nothing.
    ''' </summary>
    Private Domínio_ As String = ""

    Private PPPoE_ID_ As String = ""
    Private PPPoE_Senha_ As String = ""

#End Region

#End Region

#Region "Declaração de Propriedade"

#Region "Trinium"

    ''' <summary>
    ''' UShort limits the port to 0–65535.
    ''' </summary>
    <Description("Define a porta de comunicação TCP-IP."), Category("Local")> _
Public Property Porta_Local() As UShort
        Get
            Return Porta_
        End Get
        Set(ByVal value As UShort)
            Porta_ = value
        End Set
    End Property

    ''' <summary>
    ''' With the defaults, Local_IP1 to Local_IP4 read 192, 168, 2 and 2.
    ''' </summary>
    <Description("Define o byte 1 do endereço IP."), Category("Local")> _
    Public Property Local_IP1() As Byte
        Get
            Return IP1_
        End Get
        Set(ByVal value As Byte)
            IP1_ = value
        End Set
    End Property
    <Description("Define o byte 2 do endereço IP."), Category("Local")> _
    Public Property Local_IP2() As Byte
        Get
            Return IP2_
        End Get
        Set(ByVal value As Byte)
            IP2_ = value
        End Set
    End Property
    <Description("Define o byte 3 do endereço IP."), Category("Local")> _
    Public Property Local_IP3() As Byte
        Get
            Return IP3_
        End Get
        Set(ByVal value As Byte)
            IP3_ = value
        End Set
    End Property
    <Description("Define o byte 4 do endereço IP."), Category("Local")> _
    Public Property Local_IP4() As Byte
        Get
            Return IP4_
        End Get
        Set(ByVal value As Byte)
            IP4_ = value
        End Set
    End Property

    ''' <summary>
    ''' Gateway bytes are stored exactly as given; nothing here checks them against the local
    ''' address or the mask.
    ''' </summary>
    <Description("Define o byte 1 do endereço Gateway."), Category("Gateway")> _
    Public Property Gateway_IP1() As Byte
        Get
            Return Gat_IP1_
        End Get
        Set(ByVal value As Byte)
            Gat_IP1_ = value
        End Set
    End Property
    <Description("Define o byte 2 do endereço Gateway."), Category("Gateway")> _
    Public Property Gateway_IP2() As Byte
        Get
            Return Gat_IP2_
        End Get
        Set(ByVal value As Byte)
            Gat_IP2_ = value
        End Set
    End Property
    <Description("Define o byte 3 do endereço Gateway."), Category("Gateway")> _
    Public Property Gateway_IP3() As Byte
        Get
            Return Gat_IP3_
        End Get
        Set(ByVal value As Byte)
            Gat_IP3_ = value
        End Set
    End Property
    <Description("Define o byte 4 do endereço Gateway."), Category("Gateway")> _
    Public Property Gateway_IP4() As Byte
        Get
            Return Gat_IP4_
        End Get
        Set(ByVal value As Byte)
            Gat_IP4_ = value
        End Set
    End Property

    ''' <summary>
    ''' Each mask byte is stored independently of the others, so this class does not check that the
    ''' four bytes together form a contiguous mask.
    ''' </summary>
    <Description("Define o byte 1 do endereço da máscara de sub-rede."), Category("Sub-rede")> _
    Public Property Mascara_IP1() As Byte
        Get
            Return Mas_IP1_
        End Get
        Set(ByVal value As Byte)
            Mas_IP1_ = value
        End Set
    End Property
    <Description("Define o byte 2 do endereço da máscara de sub-rede."), Category("Sub-rede")> _
    Public Property Mascara_IP2() As Byte
        Get
            Return Mas_IP2_
        End Get
        Set(ByVal value As Byte)
            Mas_IP2_ = value
        End Set
    End Property
    <Description("Define o byte 3 do endereço da máscara de sub-rede."), Category("Sub-rede")> _
    Public Property Mascara_IP3() As Byte
        Get
            Return Mas_IP3_
        End Get
        Set(ByVal value As Byte)
            Mas_IP3_ = value
        End Set
    End Property


    <Description("Define o byte 4 do endereço da máscara de sub-rede."), Category("Sub-rede")> _
    Public Property Mascara_IP4() As Byte
        Get
            Return Mas_IP4_
        End Get
        Set(ByVal value As Byte)
            Mas_IP4_ = value
        End Set
    End Property

    ''' <summary>
    ''' Server port and server address are plain pass-throughs that start at zero.
    ''' </summary>
    <Description("Define a porta de comunicação do servidor."), Category("Servidor")> _
    Public Property Porta_Servidor() As UShort
        Get
            Return PortaServidor_
        End Get
        Set(ByVal value As UShort)
            PortaServidor_ = value
        End Set
    End Property
    <Description("Define o byte 1 do endereço Servidor."), Category("Servidor")> _
    Public Property Servidor_IP1() As Byte
        Get
            Return Ser_IP1_
        End Get
        Set(ByVal value As Byte)
            Ser_IP1_ = value
        End Set
    End Property
    <Description("Define o byte 2 do endereço Servidor."), Category("Servidor")> _
    Public Property Servidor_IP2() As Byte
        Get
            Return Ser_IP2_
        End Get
        Set(ByVal value As Byte)
            Ser_IP2_ = value
        End Set
    End Property
    <Description("Define o byte 3 do endereço Servidor."), Category("Servidor")> _
    Public Property Servidor_IP3() As Byte
        Get
            Return Ser_IP3_
        End Get
        Set(ByVal value As Byte)
            Ser_IP3_ = value
        End Set
    End Property
    <Description("Define o byte 4 do endereço Servidor."), Category("Servidor")> _
    Public Property Servidor_IP4() As Byte
        Get
            Return Ser_IP4_
        End Get
        Set(ByVal value As Byte)
            Ser_IP4_ = value
        End Set
    End Property

    'INICIO DNS

    <Description("Define o byte 1 do endereço DNS do Servidor."), Category("DNS Servidor")> _
    Public Property DNS_IP1() As Byte
        Get
            Return DNS_IP1_
        End Get
        Set(ByVal value As Byte)
            DNS_IP1_ = value
        End Set
    End Property
    <Description("Define o byte 2 do endereço DNS do Servidor."), Category("DNS Servidor")> _
    Public Property DNS_IP2() As Byte
        Get
            Return DNS_IP2_
        End Get
        Set(ByVal value As Byte)
            DNS_IP2_ = value
        End Set
    End Property
    <Description("Define o byte 3 do endereço DNS do Servidor."), Category("DNS Servidor")> _
    Public Property DNS_IP3() As Byte
        Get
            Return DNS_IP3_
        End Get
        Set(ByVal value As Byte)
            DNS_IP3_ = value
        End Set
    End Property
    <Description("Define o byte 4 do endereço DNS do Servidor."), Category("DNS Servidor")> _
    Public Property DNS_IP4() As Byte
        Get
            Return DNS_IP4_
        End Get
        Set(ByVal value As Byte)
            DNS_IP4_ = value
        End Set
    End Property

    ''' <summary>
    ''' A value longer than 40 characters is cut to its first 40, so a 45-character name keeps
    ''' characters 1–40; shorter values are stored as they are. The value must not be Nothing,
    ''' because its Length is read before anything else.
    ''' </summary>
    <Description("Define nome do domínio de rede (máximo 40 caracteres)."), Category("Domínio")> _
    Public Property Domínio() As String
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
    ''' Same truncation rule as Domínio, but with a 30-character limit.
    ''' </summary>
    <Description("Define o PPPoE ID (máximo 30 caracteres)."), Category("PPPoE")> _
    Public Property PPPoE_ID() As String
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

    ''' <summary>
    ''' Same 30-character cap as PPPoE_ID, with the same requirement that the value is not Nothing.
    ''' </summary>
    <Description("Define a senha PPPoE (máximo 30 caracteres)."), Category("PPPoE")> _
    Public Property Senha_PPPoE() As String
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
    ''' The getter widens the Byte field back to enuMetodoIP, and the setter narrows the enum to
    ''' Byte.
    ''' </summary>
    <Description("Define o método de configuração IP."), Category("Configuração IP")> _
    Public Property Metodo_IP() As modEnum.enuMetodoIP
        Get
            Return Metodo_IP_
        End Get
        Set(ByVal value As modEnum.enuMetodoIP)
            Metodo_IP_ = value
        End Set
    End Property

    <Description("Define o modo de operação TCP."), Category("Configuração TCP")> _
    Public Property Modo_TCP() As modEnum.enuModoTCP
        Get
            Return Modo_TCP_
        End Get
        Set(ByVal value As modEnum.enuModoTCP)
            Modo_TCP_ = value
        End Set
    End Property
    <Description("Define o protocolo de comunicação Ethernet."), Category("Protocolo")> _
    Public Property Protocolo_Ethernet() As modEnum.enuProtocoloTCPUDP
        Get
            Return Protocolo_
        End Get
        Set(ByVal value As modEnum.enuProtocoloTCPUDP)
            Protocolo_ = value
        End Set
    End Property
    ''' <summary>
    ''' The DNS mode is stored as a Byte like the other mode settings.
    ''' </summary>
    <Description("Define o protocolo de comunicação Ethernet."), Category("Protocolo")> _
Public Property DNS() As modEnum.enuDNS
        Get
            Return DNS_
        End Get
        Set(ByVal value As modEnum.enuDNS)
            DNS_ = value
        End Set
    End Property


#End Region


#End Region

#Region "Métodos"

    ''' <summary>
    ''' Every field is a Byte, UShort or String, so the shallow copy shares only immutable strings
    ''' and editing the clone leaves the original unchanged.
    ''' </summary>
    Public Function Clone() As clsInterfaceEthernetTrinium
        Return DirectCast(Me.MemberwiseClone, clsInterfaceEthernetTrinium)
    End Function

#End Region

End Class
