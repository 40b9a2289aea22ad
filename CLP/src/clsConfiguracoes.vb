' Holds the settings of a programmable controller as serializable objects whose properties carry
' System.ComponentModel descriptions and categories for a property-grid style editor. One class
' keeps an Ethernet setup as separate address bytes, enum codes and length-limited strings.
' Another keeps three serial ports and embeds an Ethernet settings object. The top-level class
' creates one settings object per CPU model up front and makes CPU_Selecionada refer to the one
' matching the chosen model, so switching models keeps every model's settings. Its Clone copies
' the whole graph through BinaryFormatter, so every object reachable from it must be serializable.
Option Explicit On
''' <summary>
''' The Serializable mark lets BinaryFormatter write all private fields below, so renaming or
''' retyping a field changes the stored form and can break reading data serialized before the
''' change.
''' </summary>
<Serializable> _
Public Class clsInterfaceEthernetConnFlex

    ''' <summary>
    ''' Const members are shared, so callers read these as
    ''' clsInterfaceEthernetConnFlex.Entradas_Digitais without an instance; all four are zero for
    ''' this class.
    ''' </summary>
    Public Const Entradas_Digitais As Integer = 0
    Public Const Entradas_Analogicas As Integer = 0
    Public Const Saidas_Digitais As Integer = 0
    Public Const Saidas_Analogicas As Integer = 0

#Region "Variáveis"
    ''' <summary>
    ''' Being UInt16, both port fields can only hold 0 to 65535, so no range check is needed in
    ''' their setters.
    ''' </summary>
    Private Porta_ As UInt16 = 0
    ''' <summary>
    ''' Each address is kept as four independent bytes, each limited to 0 to 255 by its type;
    ''' nothing checks that the four bytes together form a usable address, mask or gateway.
    ''' </summary>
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
    ''' The enum-typed properties further down store their values in these Byte fields, so each of
    ''' those enums must fit in 0 to 255.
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
    ''' These start as empty strings rather than Nothing, so the truncating setters and any reader
    ''' can use Length on the default value.
    ''' </summary>
    Private Domínio_ As String = ""
    Private PPPoE_ID_ As String = ""
    Private PPPoE_Senha_ As String = ""
#End Region
#Region "Propriedades"
    ''' <summary>
    ''' Description sets the help text and Category sets the group heading that a property grid
    ''' shows for this property; the same pattern repeats for every property in the file.
    ''' </summary>
    <System.ComponentModel.Description("Define a porta de comunicação TCP-IP.")> _
    <System.ComponentModel.Category("Local")> _
    Public Property Porta_Local() As UInt16
        Get
            Return Porta_
        End Get
        Set(ByVal Value As UInt16)
            Porta_ = Value
        End Set
    End Property
    <System.ComponentModel.Description("Define o byte 1 do endereço IP.")> _
    <System.ComponentModel.Category("Local")> _
    Public Property Local_IP1() As Byte
        Get
            Return IP1_
        End Get
        Set(ByVal Value As Byte)
            IP1_ = Value
        End Set
    End Property
    <System.ComponentModel.Description("Define o byte 2 do endereço IP.")> _
    <System.ComponentModel.Category("Local")> _
    Public Property Local_IP2() As Byte
        Get
            Return IP2_
        End Get
        Set(ByVal Value As Byte)
            IP2_ = Value
        End Set
    End Property
    <System.ComponentModel.Description("Define o byte 3 do endereço IP.")> _
    <System.ComponentModel.Category("Local")> _
    Public Property Local_IP3() As Byte
        Get
            Return IP3_
        End Get
        Set(ByVal Value As Byte)
            IP3_ = Value
        End Set
    End Property
    <System.ComponentModel.Description("Define o byte 4 do endereço IP.")> _
    <System.ComponentModel.Category("Local")> _
    Public Property Local_IP4() As Byte
        Get
            Return IP4_
        End Get
        Set(ByVal Value As Byte)
            IP4_ = Value
        End Set
    End Property
    <System.ComponentModel.Description("Define o byte 1 do endereço Gateway.")> _
    <System.ComponentModel.Category("Gateway")> _
    Public Property Gateway_IP1() As Byte
        Get
            Return Gat_IP1_
        End Get
        Set(ByVal Value As Byte)
            Gat_IP1_ = Value
        End Set
    End Property
    <System.ComponentModel.Description("Define o byte 2 do endereço Gateway.")> _
    <System.ComponentModel.Category("Gateway")> _
    Public Property Gateway_IP2() As Byte
        Get
            Return Gat_IP2_
        End Get
        Set(ByVal Value As Byte)
            Gat_IP2_ = Value
        End Set
    End Property
    <System.ComponentModel.Description("Define o byte 3 do endereço Gateway.")> _
    <System.ComponentModel.Category("Gateway")> _
    Public Property Gateway_IP3() As Byte
        Get
            Return Gat_IP3_
        End Get
        Set(ByVal Value As Byte)
            Gat_IP3_ = Value
        End Set
    End Property
    <System.ComponentModel.Description("Define o byte 4 do endereço Gateway.")> _
    <System.ComponentModel.Category("Gateway")> _
    Public Property Gateway_IP4() As Byte
        Get
            Return Gat_IP4_
        End Get
        Set(ByVal Value As Byte)
            Gat_IP4_ = Value
        End Set
    End Property
    <System.ComponentModel.Description("Define o byte 1 do endereço da máscara de sub-rede.")> _
    <System.ComponentModel.Category("Sub-rede")> _
    Public Property Mascara_IP1() As Byte
        Get
            Return Mas_IP1_
        End Get
        Set(ByVal Value As Byte)
            Mas_IP1_ = Value
        End Set
    End Property
    <System.ComponentModel.Description("Define o byte 2 do endereço da máscara de sub-rede.")> _
    <System.ComponentModel.Category("Sub-rede")> _
    Public Property Mascara_IP2() As Byte
        Get
            Return Mas_IP2_
        End Get
        Set(ByVal Value As Byte)
            Mas_IP2_ = Value
        End Set
    End Property
    <System.ComponentModel.Description("Define o byte 3 do endereço da máscara de sub-rede.")> _
    <System.ComponentModel.Category("Sub-rede")> _
    Public Property Mascara_IP3() As Byte
        Get
            Return Mas_IP3_
        End Get
        Set(ByVal Value As Byte)
            Mas_IP3_ = Value
        End Set
    End Property
    <System.ComponentModel.Description("Define o byte 4 do endereço da máscara de sub-rede.")> _
    <System.ComponentModel.Category("Sub-rede")> _
    Public Property Mascara_IP4() As Byte
        Get
            Return Mas_IP4_
        End Get
        Set(ByVal Value As Byte)
            Mas_IP4_ = Value
        End Set
    End Property
    <System.ComponentModel.Description("Define a porta de comunicação do servidor.")> _
    <System.ComponentModel.Category("Servidor")> _
    Public Property Porta_Servidor() As UInt16
        Get
            Return PortaServidor_
        End Get
        Set(ByVal Value As UInt16)
            PortaServidor_ = Value
        End Set
    End Property
    <System.ComponentModel.Description("Define o byte 1 do endereço Servidor.")> _
    <System.ComponentModel.Category("Servidor")> _
    Public Property Servidor_IP1() As Byte
        Get
            Return Ser_IP1_
        End Get
        Set(ByVal Value As Byte)
            Ser_IP1_ = Value
        End Set
    End Property
    <System.ComponentModel.Description("Define o byte 2 do endereço Servidor.")> _
    <System.ComponentModel.Category("Servidor")> _
    Public Property Servidor_IP2() As Byte
        Get
            Return Ser_IP2_
        End Get
        Set(ByVal Value As Byte)
            Ser_IP2_ = Value
        End Set
    End Property
    <System.ComponentModel.Description("Define o byte 3 do endereço Servidor.")> _
    <System.ComponentModel.Category("Servidor")> _
    Public Property Servidor_IP3() As Byte
        Get
            Return Ser_IP3_
        End Get
        Set(ByVal Value As Byte)
            Ser_IP3_ = Value
        End Set
    End Property
    <System.ComponentModel.Description("Define o byte 4 do endereço Servidor.")> _
    <System.ComponentModel.Category("Servidor")> _
    Public Property Servidor_IP4() As Byte
        Get
            Return Ser_IP4_
        End Get
        Set(ByVal Value As Byte)
            Ser_IP4_ = Value
        End Set
    End Property
    <System.ComponentModel.Description("Define o byte 1 do endereço DNS do Servidor.")> _
    <System.ComponentModel.Category("DNS Servidor")> _
    Public Property DNS_IP1() As Byte
        Get
            Return DNS_IP1_
        End Get
        Set(ByVal Value As Byte)
            DNS_IP1_ = Value
        End Set
    End Property
    <System.ComponentModel.Description("Define o byte 2 do endereço DNS do Servidor.")> _
    <System.ComponentModel.Category("DNS Servidor")> _
    Public Property DNS_IP2() As Byte
        Get
            Return DNS_IP2_
        End Get
        Set(ByVal Value As Byte)
            DNS_IP2_ = Value
        End Set
    End Property
    <System.ComponentModel.Description("Define o byte 3 do endereço DNS do Servidor.")> _
    <System.ComponentModel.Category("DNS Servidor")> _
    Public Property DNS_IP3() As Byte
        Get
            Return DNS_IP3_
        End Get
        Set(ByVal Value As Byte)
            DNS_IP3_ = Value
        End Set
    End Property
    <System.ComponentModel.Description("Define o byte 4 do endereço DNS do Servidor.")> _
    <System.ComponentModel.Category("DNS Servidor")> _
    Public Property DNS_IP4() As Byte
        Get
            Return DNS_IP4_
        End Get
        Set(ByVal Value As Byte)
            DNS_IP4_ = Value
        End Set
    End Property
    <System.ComponentModel.Description("Define nome do domínio de rede (máximo 40 caracteres).")> _
    <System.ComponentModel.Category("Domínio")> _
    Public Property Domínio() As String
        Get
            Return Domínio_
        End Get
        Set(ByVal Value As String)
            ' Longer names are cut silently rather than rejected, so a 45-character name keeps its
            ' first 40 characters. Passing Nothing fails here when Length is read.
            If Value.Length > 40 Then
                Value = Value.Substring(0, 40)
            End If
            Domínio_ = Value
        End Set
    End Property
    <System.ComponentModel.Description("Define o PPPoE ID (máximo 30 caracteres).")> _
    <System.ComponentModel.Category("PPPoE")> _
    Public Property PPPoE_ID() As String
        Get
            Return PPPoE_ID_
        End Get
        Set(ByVal Value As String)
            ' Same rule with a limit of 30, so a 35-character ID is stored as its first 30
            ' characters.
            If Value.Length > 30 Then
                Value = Value.Substring(0, 30)
            End If
            PPPoE_ID_ = Value
        End Set
    End Property
    <System.ComponentModel.Description("Define a senha PPPoE (máximo 30 caracteres).")> _
    <System.ComponentModel.Category("PPPoE")> _
    Public Property Senha_PPPoE() As String
        Get
            Return PPPoE_Senha_
        End Get
        Set(ByVal Value As String)
            ' Same 30-character cut as PPPoE_ID; the password is kept as plain text in the field
            ' and is serialized with the rest of the object.
            If Value.Length > 30 Then
                Value = Value.Substring(0, 30)
            End If
            PPPoE_Senha_ = Value
        End Set
    End Property
    <System.ComponentModel.Description("Define o método de configuração IP.")> _
    <System.ComponentModel.Category("Configuração IP")> _
    Public Property Metodo_IP() As modEnum.enuMetodoIP
        Get
            ' Any stored byte is returned as the enum type, even a number that matches no named
            ' member.
            Return CType(Metodo_IP_, modEnum.enuMetodoIP)
        End Get
        Set(ByVal Value As modEnum.enuMetodoIP)
            ' CInt widens the enum and the assignment narrows it back to Byte, so an enum value
            ' outside 0 to 255 would overflow at this point.
            Metodo_IP_ = CInt(Value)
        End Set
    End Property
    <System.ComponentModel.Description("Define o modo de operação TCP.")> _
    <System.ComponentModel.Category("Configuração TCP")> _
    Public Property Modo_TCP() As modEnum.enuModoTCP
        Get
            Return CType(Modo_TCP_, modEnum.enuModoTCP)
        End Get
        Set(ByVal Value As modEnum.enuModoTCP)
            Modo_TCP_ = CInt(Value)
        End Set
    End Property
    <System.ComponentModel.Description("Define o protocolo de comunicação Ethernet.")> _
    <System.ComponentModel.Category("Protocolo")> _
    Public Property Protocolo_Ethernet() As modEnum.enuProtocoloTCPUDP
        Get
            Return CType(Protocolo_, modEnum.enuProtocoloTCPUDP)
        End Get
        Set(ByVal Value As modEnum.enuProtocoloTCPUDP)
            Protocolo_ = CInt(Value)
        End Set
    End Property
    <System.ComponentModel.Description("Define o protocolo de comunicação Ethernet.")> _
    <System.ComponentModel.Category("Protocolo")> _
    Public Property DNS() As modEnum.enuDNS
        Get
            Return CType(DNS_, modEnum.enuDNS)
        End Get
        Set(ByVal Value As modEnum.enuDNS)
            DNS_ = CInt(Value)
        End Set
    End Property
#End Region
    ''' <summary>
    ''' MemberwiseClone copies every field; here all fields are value types or strings, so editing
    ''' the copy through its setters never changes the original.
    ''' </summary>
    Public Function Clone() As clsInterfaceEthernetConnFlex
        Return CType(Me.MemberwiseClone(), clsInterfaceEthernetConnFlex)
    End Function
End Class

''' <summary>
''' Settings for three serial ports plus Ethernet and RF slots; the copying rules in Clone below
''' differ from the Ethernet class because this class holds a reference-type field.
''' </summary>
<Serializable> _
Public Class clsInterfaceSerialTrinium

    Public Const Entradas_Digitais As Integer = 0
    Public Const Entradas_Analogicas As Integer = 0
    Public Const Saidas_Digitais As Integer = 0
    Public Const Saidas_Analogicas As Integer = 0

#Region "Variáveis"
    ''' <summary>
    ''' The interface kind of each port is a public field, and it is the only way to change it
    ''' because the matching properties ignore assignments; COM1 uses a different enum from COM2 and
    ''' COM3.
    ''' </summary>
    Public InterfaceCOM1_ As modEnum.enuInterface_Serial_RF_ETH = modEnum.enuInterface_Serial_RF_ETH.ETHERNET
    Private Velocidade1_ As modEnum.enuVelocidade = modEnum.enuVelocidade.BAUD_57600
    Private Protocolo1_ As modEnum.enuPortocolo = modEnum.enuPortocolo.Modbus_Escravo
    ''' <summary>
    ''' Every port starts at address 1, 57600 baud and the Modbus slave protocol.
    ''' </summary>
    Private Endereco1_ As Byte = CByte(1)
    Public InterfaceCOM2_ As modEnum.enuInterface_Serial = modEnum.enuInterface_Serial.RS232
    Private Velocidade2_ As modEnum.enuVelocidade = modEnum.enuVelocidade.BAUD_57600
    Private Protocolo2_ As modEnum.enuPortocolo = modEnum.enuPortocolo.Modbus_Escravo
    Private Endereco2_ As Byte = CByte(1)
    Public InterfaceCOM3_ As modEnum.enuInterface_Serial = modEnum.enuInterface_Serial.RS485
    Private Velocidade3_ As modEnum.enuVelocidade = modEnum.enuVelocidade.BAUD_57600
    Private Protocolo3_ As modEnum.enuPortocolo = modEnum.enuPortocolo.Modbus_Escravo
    Private Endereco3_ As Byte = CByte(1)
    ''' <summary>
    ''' Declared with no As clause, so under Option Explicit without Option Strict these two fields
    ''' are Object and any member access on them is late-bound.
    ''' </summary>
    Public InterfaceRF
    Public InterfaceEth
    ''' <summary>
    ''' Field initializers run before the body of Sub New, so this object already exists when the
    ''' constructor copies its reference into InterfaceEth.
    ''' </summary>
    Public InterfaceEth_ As New clsInterfaceEthernetTrinium()
#End Region
#Region "Propriedades"
    ''' <summary>
    ''' The empty setter makes assignments to InterfaceCOM1 have no effect; the displayed text only
    ''' changes when InterfaceCOM1_ is set directly. COM2 and COM3 follow the same rule.
    ''' </summary>
    <System.ComponentModel.Description("Configura o tipo de protocolo de hardware da interface serial da porta COM1.")> _
    <System.ComponentModel.Category("COM1")> _
    Public Property InterfaceCOM1() As String
        Get
            ' Enum ToString gives the member name for a named value and the plain number
            ' otherwise.
            Return InterfaceCOM1_.ToString()
        End Get
        Set(ByVal value As String)
        End Set
    End Property
    ''' <summary>
    ''' The baud rate is exposed as a string and ListaDeBaudRate is given as its TypeConverter for
    ''' the grid, while the field itself stays an enuVelocidade.
    ''' </summary>
    <System.ComponentModel.TypeConverter(GetType(CLP.ListaDeBaudRate)), _
    System.ComponentModel.Browsable(True), _
    System.ComponentModel.Category("COM1"), _
    System.ComponentModel.DisplayName("Velocidade COM1"), _
    System.ComponentModel.Description("Velocidade da comunicação.")> _
    Public Property VelocidadeCOM1() As String
        Get
            ' CStr of an enum produces its numeric value as text, not the member name, and the
            ' setter below reads that same numeric form back.
            Return CStr(Velocidade1_)
        End Get
        Set(ByVal value As String)
            ' The text is converted to a number and then to the enum, so a non-numeric string
            ' throws, while any number is accepted even if it names no member.
            Velocidade1_ = CType(value, modEnum.enuVelocidade)
        End Set
    End Property
    <System.ComponentModel.Description("Configura o tipo de protocolo de software da interface serial.")> _
    <System.ComponentModel.Category("COM1")> _
    Public Property ProtocoloCOM1() As modEnum.enuPortocolo
        Get
            Return Protocolo1_
        End Get
        Set(ByVal value As modEnum.enuPortocolo)
            Protocolo1_ = value
        End Set
    End Property
    <System.ComponentModel.Description("Configura o endereço da interface serial.")> _
    <System.ComponentModel.Category("COM1")> _
    Public Property EnderecoCOM1() As Byte
        Get
            Return Endereco1_
        End Get
        Set(ByVal value As Byte)
            Endereco1_ = value
        End Set
    End Property
    <System.ComponentModel.Description("Configura o tipo de protocolo de hardware da interface serial da porta COM2.")> _
    <System.ComponentModel.Category("COM2")> _
    Public Property InterfaceCOM2() As String
        Get
            Return InterfaceCOM2_.ToString()
        End Get
        Set(ByVal value As String)
        End Set
    End Property
    <System.ComponentModel.TypeConverter(GetType(CLP.ListaDeBaudRate)), _
    System.ComponentModel.Browsable(True), _
    System.ComponentModel.Category("COM2"), _
    System.ComponentModel.DisplayName("Velocidade COM2"), _
    System.ComponentModel.Description("Velocidade da comunicação.")> _
    Public Property VelocidadeCOM2() As String
        Get
            Return CStr(Velocidade2_)
        End Get
        Set(ByVal value As String)
            Velocidade2_ = CType(value, modEnum.enuVelocidade)
        End Set
    End Property
    <System.ComponentModel.Description("Configura o tipo de protocolo de software da interface serial.")> _
    <System.ComponentModel.Category("COM2")> _
    Public Property ProtocoloCOM2() As modEnum.enuPortocolo
        Get
            Return Protocolo2_
        End Get
        Set(ByVal value As modEnum.enuPortocolo)
            Protocolo2_ = value
        End Set
    End Property
    <System.ComponentModel.Description("Configura o endereço da interface serial.")> _
    <System.ComponentModel.Category("COM2")> _
    Public Property EnderecoCOM2() As Byte
        Get
            Return Endereco2_
        End Get
        Set(ByVal value As Byte)
            Endereco2_ = value
        End Set
    End Property
    <System.ComponentModel.Description("Configura o tipo de protocolo de hardware da interface serial da porta COM3.")> _
    <System.ComponentModel.Category("COM3")> _
    Public Property InterfaceCOM3() As String
        Get
            Return InterfaceCOM3_.ToString()
        End Get
        Set(ByVal value As String)
        End Set
    End Property
    <System.ComponentModel.TypeConverter(GetType(CLP.ListaDeBaudRate)), _
    System.ComponentModel.Browsable(True), _
    System.ComponentModel.Category("COM3"), _
    System.ComponentModel.DisplayName("Velocidade COM3"), _
    System.ComponentModel.Description("Velocidade da comunicação.")> _
    Public Property VelocidadeCOM3() As String
        Get
            ' Unlike COM1 and COM2, reading this property rewrites the stored field: when it holds
            ' one of the raw numbers listed, it is replaced by the named rate shown, so merely
            ' displaying the grid can change the object. For example, a stored 2 becomes
            ' BAUD_2400, and the text returned is that member's numeric value. Values not listed,
            ' including 1, are left as they are.
            Select Case Velocidade3_
                Case 0
                    Velocidade3_ = modEnum.enuVelocidade.BAUD_1200
                Case 2
                    Velocidade3_ = modEnum.enuVelocidade.BAUD_2400
                Case 3
                    Velocidade3_ = modEnum.enuVelocidade.BAUD_9600
                Case 4
                    Velocidade3_ = modEnum.enuVelocidade.BAUD_19200
                Case 5
                    Velocidade3_ = modEnum.enuVelocidade.BAUD_38400
                Case 6
                    Velocidade3_ = modEnum.enuVelocidade.BAUD_57600
            End Select
            ' The converted field is what is returned, using the same numeric-text form as the
            ' other two ports.
            Return CStr(Velocidade3_)
        End Get
        Set(ByVal value As String)
            Velocidade3_ = CType(value, modEnum.enuVelocidade)
        End Set
    End Property
    <System.ComponentModel.Description("Configura o tipo de protocolo de software da interface serial.")> _
    <System.ComponentModel.Category("COM3")> _
    Public Property ProtocoloCOM3() As modEnum.enuPortocolo
        Get
            Return Protocolo3_
        End Get
        Set(ByVal value As modEnum.enuPortocolo)
            Protocolo3_ = value
        End Set
    End Property
    <System.ComponentModel.Description("Configura o endereço da interface serial.")> _
    <System.ComponentModel.Category("COM3")> _
    Public Property EnderecoCOM3() As Byte
        Get
            Return Endereco3_
        End Get
        Set(ByVal value As Byte)
            Endereco3_ = value
        End Set
    End Property
#End Region
    ''' <summary>
    ''' The copy gets its own port settings, but InterfaceEth_ and InterfaceEth still point at the
    ''' same Ethernet object in both instances, so Ethernet changes made through the clone also show
    ''' in the original.
    ''' </summary>
    Public Function Clone() As clsInterfaceSerialTrinium
        Return CType(Me.MemberwiseClone(), clsInterfaceSerialTrinium)
    End Function
    ''' <summary>
    ''' InterfaceEth is made an alias of InterfaceEth_, so changes through either name reach the
    ''' same object; InterfaceRF starts as Nothing, and any code using it must check for that.
    ''' </summary>
    Public Sub New()
        InterfaceRF = Nothing
        InterfaceEth = InterfaceEth_
    End Sub

End Class

''' <summary>
''' Top-level configuration; it is the object that the BinaryFormatter clone below copies in full,
''' together with every CPU object it owns.
''' </summary>
<Serializable> _
Public Class clsConfiguracoes

    ''' <summary>
    ''' Writing this public field directly skips the CPU property setter, leaving CPU_Selecionada
    ''' pointing at the earlier model's object.
    ''' </summary>
    Public TipoCPU_ As modEnum.enuTipoCPU

#Region "Variáveis"
    ''' <summary>
    ''' Every model's object is created when the configuration is built, and each keeps its own
    ''' settings; choosing a model only changes which one CPU_Selecionada refers to.
    ''' </summary>
    Public CPUConnFlex As New clsCPU_ConnFLEX
    Public CPU1Trinium As New clsCPU_Trinium
    Public CPU2Trinium As New clsCPU2_Trinium
    Public CPUFentum As New clsCPU_Fentum
    Public CPUFentumII As New clsCPU_FentumII
    Public CPUFentumIII As New clsCPU_FentumIII
    Public CPUActi As New clsCPU_Acti
    Public PC As New clsPC
    ''' <summary>
    ''' Untyped, so it is Object and callers reach the selected CPU's members late-bound; its
    ''' concrete class depends on which model was chosen last.
    ''' </summary>
    Public CPU_Selecionada
#End Region
    <System.ComponentModel.Description("Seleciona o modelo da CPU que está sendo utilizada.")> _
    <System.ComponentModel.Category("Modelo de CPU")> _
    Public Property CPU() As modEnum.enuTipoCPU
        Get
            Return TipoCPU_
        End Get
        Set(ByVal Value As modEnum.enuTipoCPU)
            ' TipoCPU_ is always updated, but CPU_Selecionada changes only for the seven values
            ' tested below. Any other enum value keeps the previously selected object.
            TipoCPU_ = Value

            ' PC is never assigned to CPU_Selecionada in this chain.
            If (Value = modEnum.enuTipoCPU.ConnFLEX) Then
                CPU_Selecionada = CPUConnFlex
            ElseIf (Value = modEnum.enuTipoCPU.Trinium_CPU1A) Then
                CPU_Selecionada = CPU1Trinium
            ElseIf (Value = modEnum.enuTipoCPU.Trinium_CPU1B) Then
                CPU_Selecionada = CPU2Trinium
            ElseIf (Value = modEnum.enuTipoCPU.Fentum_I) Then
                CPU_Selecionada = CPUFentum
            ElseIf (Value = modEnum.enuTipoCPU.Fentum_II) Then
                CPU_Selecionada = CPUFentumII
            ElseIf (Value = modEnum.enuTipoCPU.Fentum_III) Then
                CPU_Selecionada = CPUFentumIII
            ElseIf (Value = modEnum.enuTipoCPU.Acti) Then
                CPU_Selecionada = CPUActi
            End If

        End Set
    End Property

    ''' <summary>
    ''' A deep copy made with the BinaryFormatter that saves configurations: the clone has its own
    ''' CPU objects, modules, interfaces and PC, and its CPU_Selecionada points at its own CPU object.
    ''' </summary>
    Public Function Clone() As clsConfiguracoes
        ' The stream lives only for the copy; nothing is written to disk.
        Dim Fluxo As New IO.MemoryStream
        Dim Formatador As New Runtime.Serialization.Formatters.Binary.BinaryFormatter
        ' Serialize walks every field reachable from Me and throws if any object in that graph
        ' lacks the Serializable mark.
        Formatador.Serialize(Fluxo, Me)
        ' Writing leaves the position at the end of the stream; without the rewind, Deserialize
        ' would start reading at the end and fail.
        Fluxo.Position = 0
        ' The result is a fresh graph. Two fields that referred to the same object in the
        ' original, such as a port class's InterfaceEth and InterfaceEth_, still refer to one
        ' shared object inside the copy.
        Return CType(Formatador.Deserialize(Fluxo), clsConfiguracoes)
    End Function

    ''' <summary>
    ''' The constructor sets both the enum and the selected object to ConnFLEX, so the two agree
    ''' before the CPU setter is ever called.
    ''' </summary>
    Public Sub New()
        'setar default
        CPU_Selecionada = CPUConnFlex
        TipoCPU_ = modEnum.enuTipoCPU.ConnFLEX
    End Sub


End Class
