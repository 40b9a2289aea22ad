' Holds the configuration of a PLC CPU and its attached modules as properties marked with
' Description and Category attributes, which a property grid uses to group and describe them. The
' Ethernet interface class keeps address octets, ports and enum-typed modes in Byte and UInt16
' fields, and cuts text settings to a fixed length. The two hybrid-module classes keep analog
' filter, full-scale and output-type settings, and ModoDAs and FEADs hand these out as UShort
' arrays. The CPU class pairs sixteen Object-typed module slots with sixteen bus-type fields and
' holds memory-size counts next to per-family enums of those sizes. Its constructor fills slot 0
' with a hybrid module and clears the rest. Clone methods return shallow MemberwiseClone copies.
Imports System.ComponentModel
Imports System.Xml.Serialization

<Serializable()> _
Public Class clsInterfaceEthernetFentumII
    ''' <summary>
    ''' All four I/O counts are zero, so this interface declares no digital or analog points of its
    ''' own, unlike the hybrid module classes below.
    ''' </summary>
    Public Const Entradas_Digitais As Integer = 0
    Public Const Entradas_Analogicas As Integer = 0
    Public Const Saidas_Digitais As Integer = 0
    Public Const Saidas_Analogicas As Integer = 0

    ''' <summary>
    ''' Stored as UInt16, so Porta_Local accepts 0 to 65535 with no further check.
    ''' </summary>
    Private Porta_ As UInt16 = 0
    ''' <summary>
    ''' Each address is kept as four separate Byte octets (0–255) rather than one value, and each
    ''' octet has its own property, so a caller must set all four to change an address.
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
    ''' These four mode fields are Bytes, but their properties expose enum types and convert
    ''' implicitly on get and set. An enum value above 255 overflows when assigned here.
    ''' </summary>
    Private Metodo_IP_ As Byte = 0
    Private Modo_TCP_ As Byte = 0
    Private Protocolo_ As Byte = 0
    Private DNS_ As Byte = 0
    Private Ser_IP1_ As Byte = 0
    Private Ser_IP2_ As Byte = 0
    Private Ser_IP3_ As Byte = 0
    Private Ser_IP4_ As Byte = 0
    ''' <summary>
    ''' Second UInt16 port, for the server side; it is independent of Porta_ and defaults to 0.
    ''' </summary>
    Private PortaServidor_ As UInt16 = 0
    Private DNS_IP1_ As Byte = 0
    Private DNS_IP2_ As Byte = 0
    Private DNS_IP3_ As Byte = 0
    Private DNS_IP4_ As Byte = 0
    ''' <summary>
    ''' The text fields start as empty strings rather than Nothing, so their getters return "" until
    ''' a value is set.
    ''' </summary>
    Private Domínio_$ = ""
    Private PPPoE_ID_$ = ""
    Private PPPoE_Senha_$ = ""

    ''' <summary>
    ''' The Category strings group the properties in a property grid: Local, Gateway, Sub-rede,
    ''' Servidor, DNS Servidor, Domínio, PPPoE and the mode categories.
    ''' </summary>
    <DescriptionAttribute("Define a porta de comunicação TCP-IP.")> _
    <Category("Local")> _
    Public Property Porta_Local As UInt16
        Get
            Return Porta_
        End Get
        Set(value As UInt16)
            Porta_ = value
        End Set
    End Property

    <DescriptionAttribute("Define o byte 1 do endereço IP.")> _
    <Category("Local")> _
    Public Property Local_IP1 As Byte
        Get
            Return IP1_
        End Get
        Set(ByVal value As Byte)
            IP1_ = value
        End Set
    End Property

    <DescriptionAttribute("Define o byte 2 do endereço IP.")> _
    <Category("Local")> _
    Public Property Local_IP2 As Byte
        Get
            Return IP2_
        End Get
        Set(ByVal value As Byte)
            IP2_ = value
        End Set
    End Property

    <DescriptionAttribute("Define o byte 3 do endereço IP.")> _
    <Category("Local")> _
    Public Property Local_IP3 As Byte
        Get
            Return IP3_
        End Get
        Set(ByVal value As Byte)
            IP3_ = value
        End Set
    End Property

    <DescriptionAttribute("Define o byte 4 do endereço IP.")> _
    <Category("Local")> _
    Public Property Local_IP4 As Byte
        Get
            Return IP4_
        End Get
        Set(ByVal value As Byte)
            IP4_ = value
        End Set
    End Property

    <DescriptionAttribute("Define o byte 1 do endereço Gateway.")> _
    <Category("Gateway")> _
    Public Property Gateway_IP1 As Byte
        Get
            Return Gat_IP1_
        End Get
        Set(ByVal value As Byte)
            Gat_IP1_ = value
        End Set
    End Property

    <DescriptionAttribute("Define o byte 2 do endereço Gateway.")> _
    <Category("Gateway")> _
    Public Property Gateway_IP2 As Byte
        Get
            Return Gat_IP2_
        End Get
        Set(ByVal value As Byte)
            Gat_IP2_ = value
        End Set
    End Property

    <DescriptionAttribute("Define o byte 3 do endereço Gateway.")> _
    <Category("Gateway")> _
    Public Property Gateway_IP3 As Byte
        Get
            Return Gat_IP3_
        End Get
        Set(ByVal value As Byte)
            Gat_IP3_ = value
        End Set
    End Property

    <DescriptionAttribute("Define o byte 4 do endereço Gateway.")> _
    <Category("Gateway")> _
    Public Property Gateway_IP4 As Byte
        Get
            Return Gat_IP4_
        End Get
        Set(ByVal value As Byte)
            Gat_IP4_ = value
        End Set
    End Property

    <DescriptionAttribute("Define o byte 1 do endereço da máscara de sub-rede.")> _
    <Category("Sub-rede")> _
    Public Property Mascara_IP1 As Byte
        Get
            Return Mas_IP1_
        End Get
        Set(ByVal value As Byte)
            Mas_IP1_ = value
        End Set
    End Property

    <DescriptionAttribute("Define o byte 2 do endereço da máscara de sub-rede.")> _
    <Category("Sub-rede")> _
    Public Property Mascara_IP2 As Byte
        Get
            Return Mas_IP2_
        End Get
        Set(ByVal value As Byte)
            Mas_IP2_ = value
        End Set
    End Property

    <DescriptionAttribute("Define o byte 3 do endereço da máscara de sub-rede.")> _
    <Category("Sub-rede")> _
    Public Property Mascara_IP3 As Byte
        Get
            Return Mas_IP3_
        End Get
        Set(ByVal value As Byte)
            Mas_IP3_ = value
        End Set
    End Property

    <DescriptionAttribute("Define o byte 4 do endereço da máscara de sub-rede.")> _
    <Category("Sub-rede")> _
    Public Property Mascara_IP4 As Byte
        Get
            Return Mas_IP4_
        End Get
        Set(ByVal value As Byte)
            Mas_IP4_ = value
        End Set
    End Property

    <DescriptionAttribute("Define a porta de comunicação do servidor.")> _
    <Category("Servidor")> _
    Public Property Porta_Servidor As UInt16
        Get
            Return PortaServidor_
        End Get
        Set(ByVal value As UInt16)
            PortaServidor_ = value
        End Set
    End Property

    <DescriptionAttribute("Define o byte 1 do endereço Servidor.")> _
    <Category("Servidor")> _
    Public Property Servidor_IP1 As Byte
        Get
            Return Ser_IP1_
        End Get
        Set(ByVal value As Byte)
            Ser_IP1_ = value
        End Set
    End Property

    <DescriptionAttribute("Define o byte 2 do endereço Servidor.")> _
    <Category("Servidor")> _
    Public Property Servidor_IP2 As Byte
        Get
            Return Ser_IP2_
        End Get
        Set(ByVal value As Byte)
            Ser_IP2_ = value
        End Set
    End Property

    <DescriptionAttribute("Define o byte 3 do endereço Servidor.")> _
    <Category("Servidor")> _
    Public Property Servidor_IP3 As Byte
        Get
            Return Ser_IP3_
        End Get
        Set(ByVal value As Byte)
            Ser_IP3_ = value
        End Set
    End Property

    <DescriptionAttribute("Define o byte 4 do endereço Servidor.")> _
    <Category("Servidor")> _
    Public Property Servidor_IP4 As Byte
        Get
            Return Ser_IP4_
        End Get
        Set(ByVal value As Byte)
            Ser_IP4_ = value
        End Set
    End Property

    <DescriptionAttribute("Define o byte 1 do endereço DNS do Servidor.")> _
    <Category("DNS Servidor")> _
    Public Property DNS_IP1 As Byte
        Get
            Return DNS_IP1_
        End Get
        Set(ByVal value As Byte)
            DNS_IP1_ = value
        End Set
    End Property

    <DescriptionAttribute("Define o byte 2 do endereço DNS do Servidor.")> _
    <Category("DNS Servidor")> _
    Public Property DNS_IP2 As Byte
        Get
            Return DNS_IP2_
        End Get
        Set(ByVal value As Byte)
            DNS_IP2_ = value
        End Set
    End Property

    <DescriptionAttribute("Define o byte 3 do endereço DNS do Servidor.")> _
    <Category("DNS Servidor")> _
    Public Property DNS_IP3 As Byte
        Get
            Return DNS_IP3_
        End Get
        Set(ByVal value As Byte)
            DNS_IP3_ = value
        End Set
    End Property

    <DescriptionAttribute("Define o byte 4 do endereço DNS do Servidor.")> _
    <Category("DNS Servidor")> _
    Public Property DNS_IP4 As Byte
        Get
            Return DNS_IP4_
        End Get
        Set(ByVal value As Byte)
            DNS_IP4_ = value
        End Set
    End Property

    <DescriptionAttribute("Define nome do domínio de rede (máximo 40 caracteres).")> _
    <Category("Domínio")> _
    Public Property Domínio As String
        Get
            Return Domínio_
        End Get
        Set(value As String)
            ' Longer values are silently cut to their first 40 characters. For example, a
            ' 45-character name keeps characters 0 through 39. Length is read before any check, so
            ' assigning Nothing raises a NullReferenceException instead of storing it.
            If value.Length > 40 Then
                value = value.Substring(0, 40)
            End If
            Domínio_ = value
        End Set
    End Property

    <DescriptionAttribute("Define o PPPoE ID (máximo 30 caracteres).")> _
    <Category("PPPoE")> _
    Public Property PPPoE_ID As String
        Get
            Return PPPoE_ID_
        End Get
        Set(value As String)
            ' Same truncation with a limit of 30. A 30-character ID is kept whole, and a
            ' 31-character one loses its last character. Nothing input fails on Length.
            If value.Length > 30 Then
                value = value.Substring(0, 30)
            End If
            PPPoE_ID_ = value
        End Set
    End Property

    <DescriptionAttribute("Define a senha PPPoE (máximo 30 caracteres).")> _
    <Category("PPPoE")> _
    Public Property Senha_PPPoE As String
        Get
            Return PPPoE_Senha_
        End Get
        Set(value As String)
            ' Same 30-character cut applies to the password. It is stored as plain text in
            ' PPPoE_Senha_ and serialized with the rest of the object.
            If value.Length > 30 Then
                value = value.Substring(0, 30)
            End If
            PPPoE_Senha_ = value
        End Set
    End Property

    <DescriptionAttribute("Define o método de configuração IP.")> _
    <Category("Configuração IP")> _
    Public Property Metodo_IP As enuMetodoIP
        Get
            ' The stored Byte widens back to enuMetodoIP, so the getter returns whatever number
            ' was last set, even one with no named enum member.
            Return Metodo_IP_
        End Get
        Set(value As enuMetodoIP)
            Metodo_IP_ = value
        End Set
    End Property

    <DescriptionAttribute("Define o modo de operação TCP.")> _
    <Category("Configuração TCP")> _
    Public Property Modo_TCP As enuModoTCP
        Get
            Return Modo_TCP_
        End Get
        Set(value As enuModoTCP)
            Modo_TCP_ = value
        End Set
    End Property

    <DescriptionAttribute("Define o protocolo de comunicação Ethernet.")> _
    <Category("Protocolo")> _
    Public Property Protocolo_Ethernet As enuProtocoloTCPUDP
        Get
            ' The protocol enum is likewise stored in a Byte, so its numeric value must fit in
            ' 0–255.
            Return Protocolo_
        End Get
        Set(value As enuProtocoloTCPUDP)
            Protocolo_ = value
        End Set
    End Property


    <DescriptionAttribute("Define o protocolo de comunicação Ethernet.")> _
    <Category("Protocolo")> _
    Public Property DNS As enuDNS
        Get
            ' The DNS enum value goes through DNS_ in the same way.
            Return DNS_
        End Get
        Set(value As enuDNS)
            DNS_ = value
        End Set
    End Property

    ''' <summary>
    ''' Retorna uma cópia exata deste objeto.
    ''' </summary>
    ''' <returns>Novo objeto que é idêntico a este.</returns>
    Public Function Clone() As clsInterfaceEthernetFentumII
        ' MemberwiseClone makes a shallow copy, which is returned as Object and converted to this
        ' class. Every field is a value type or an immutable String, so the clone can be changed
        ' without affecting the original.
        Return MemberwiseClone()
    End Function

End Class

<Serializable()> _
Public Class clsHibridoFentumII
    ''' <summary>
    ''' This module declares 8 digital inputs, 2 analog inputs, 4 digital outputs and 2 analog
    ''' outputs.
    ''' </summary>
    Public Const Entradas_Digitais As Integer = 8
    Public Const Entradas_Analogicas As Integer = 2
    Public Const Saidas_Digitais As Integer = 4
    Public Const Saidas_Analogicas As Integer = 2

    ''' <summary>
    ''' Filtro_ is a Byte while the Filtro property is UInt16, so setting a value above 255
    ''' overflows. This matches the 0–255 range in the description.
    ''' </summary>
    Private Filtro_ As Byte
    Private FundoDeEscala1_ As UInt16
    Private FundoDeEscala2_ As UInt16
    Private TipoSaida1_ As Byte
    Private TipoSaida2_ As Byte

    ''' <summary>
    ''' Dim Dados(2) sets the upper bound, so the array has three elements: output types 1 and 2 in
    ''' indexes 0 and 1, and a fixed 0 in index 2. It is returned as the untyped Array, so callers
    ''' read it without UShort typing.
    ''' </summary>
    Public Function ModoDAs() As Array
        Dim Dados(2) As UShort
        Dados(0) = TipoSaida1_
        Dados(1) = TipoSaida2_
        Dados(2) = 0
        Return Dados
    End Function

    ''' <summary>
    ''' Two elements, one full-scale value per analog input, in input order: index 0 is input 1 and
    ''' index 1 is input 2.
    ''' </summary>
    Public Function FEADs() As Array

        Dim Dados(1) As UShort
        Dados(0) = FundoDeEscala1_
        Dados(1) = FundoDeEscala2_
        Return Dados
    End Function

    <DescriptionAttribute("Configura o tempo de filtro em segundos (de 0-255) para todas as entradas analógicas.")>
    <Category("Entrada analógica")>
    Public Property Filtro As UInt16
        Get
            ' The Byte widens to UInt16 on read, so the getter never returns more than 255.
            Return Filtro_
        End Get
        Set(value As UInt16)
            Filtro_ = value
        End Set
    End Property

    <DescriptionAttribute("Configura o fundo de escala para entrada analógica 1.")>
    <Category("Entrada analógica")>
    Public Property Fundo_de_escala_01 As UInt16
        Get
            Return FundoDeEscala1_
        End Get
        Set(value As UInt16)
            FundoDeEscala1_ = value
        End Set
    End Property

    <DescriptionAttribute("Configura o fundo de escala para entrada analógica 2.")>
    <Category("Entrada analógica")>
    Public Property Fundo_de_escala_02 As UInt16
        Get
            Return FundoDeEscala2_
        End Get
        Set(value As UInt16)
            FundoDeEscala2_ = value
        End Set
    End Property

    <DescriptionAttribute("Configura o tipo da saída analógica 1.")>
    <Category("Saída analógica")>
    Public Property Tipo_Saída_01 As enuTipoSaidaAnalogica
        Get
            ' The Byte field widens to enuTipoSaidaAnalogica. This is the same value that ModoDAs
            ' places at index 0.
            Return TipoSaida1_
        End Get
        Set(value As enuTipoSaidaAnalogica)
            TipoSaida1_ = value
        End Set
    End Property

    <DescriptionAttribute("Configura o tipo da saída analógica 2.")>
    <Category("Saída analógica")>
    Public Property Tipo_Saída_02 As enuTipoSaidaAnalogica
        Get
            Return TipoSaida2_
        End Get
        Set(value As enuTipoSaidaAnalogica)
            TipoSaida2_ = value
        End Set
    End Property

    ''' <summary>
    ''' The direct zero assignments are overwritten at once through the properties, so every new
    ''' instance reports 4095 for both full-scale values. Filtro_ and both output types keep the
    ''' default 0.
    ''' </summary>
    Public Sub New()
        FundoDeEscala1_ = 0
        FundoDeEscala2_ = 0
        Fundo_de_escala_01 = 4095
        Fundo_de_escala_02 = 4095
    End Sub
End Class


<Serializable()>
Public Class clsHibridoFentumI
    ''' <summary>
    ''' This module declares 12 digital inputs, 2 analog inputs, 8 digital outputs and no analog
    ''' outputs.
    ''' </summary>
    Public Const Entradas_Digitais As Integer = 12
    Public Const Entradas_Analogicas As Integer = 2
    Public Const Saidas_Digitais As Integer = 8
    Public Const Saidas_Analogicas As Integer = 0

    Private Filtro_ As Byte
    Private FundoDeEscala1_ As UInt16
    Private FundoDeEscala2_ As UInt16
    Private TipoSaida1_ As Byte
    Private TipoSaida2_ As Byte

    ''' <summary>
    ''' Dim Dados(0) creates a one-element array whose single entry is the default 0. It fits
    ''' Saidas_Analogicas being 0 while keeping the same return shape as the other hybrid class.
    ''' </summary>
    Public Function ModoDAs() As Array
        Dim Dados(0) As UShort
        Return Dados
    End Function

    ''' <summary>
    ''' Same two-element layout as the other hybrid class's FEADs, built from this instance's
    ''' full-scale fields.
    ''' </summary>
    Public Function FEADs() As Array

        Dim Dados(1) As UShort
        Dados(0) = FundoDeEscala1_
        Dados(1) = FundoDeEscala2_
        Return Dados
    End Function

    <DescriptionAttribute("Configura o tempo de filtro em segundos (de 0-255) para todas as entradas analógicas.")>
    <Category("Entrada analógica")>
    Public Property Filtro As UInt16
        Get
            Return Filtro_
        End Get
        Set(value As UInt16)
            Filtro_ = value
        End Set
    End Property

    <DescriptionAttribute("Configura o fundo de escala para entrada analógica 1.")>
    <Category("Entrada analógica")>
    Public Property Fundo_de_escala_01 As UInt16
        Get
            Return FundoDeEscala1_
        End Get
        Set(value As UInt16)
            FundoDeEscala1_ = value
        End Set
    End Property

    <DescriptionAttribute("Configura o fundo de escala para entrada analógica 2.")>
    <Category("Entrada analógica")>
    Public Property Fundo_de_escala_02 As UInt16
        Get
            Return FundoDeEscala2_
        End Get
        Set(value As UInt16)
            FundoDeEscala2_ = value
        End Set
    End Property

    ''' <summary>
    ''' As in the other hybrid class, both full scales end up at 4095 after construction and the
    ''' filter stays at 0.
    ''' </summary>
    Public Sub New()
        FundoDeEscala1_ = 0
        FundoDeEscala2_ = 0
        Fundo_de_escala_01 = 4095
        Fundo_de_escala_02 = 4095
    End Sub
End Class

''' <summary>
''' XmlInclude registers the listed module classes with XmlSerializer, so it can write and read them
''' when they sit in the Object-typed Modulo fields. Serializable covers binary serialization of the
''' whole CPU.
''' </summary>
<Serializable()> _
<Xml.Serialization.XmlInclude(GetType(clsModuloED1))> _
<Xml.Serialization.XmlInclude(GetType(clsModuloESA1))> _
<Xml.Serialization.XmlInclude(GetType(clsModuloSD1))> _
<Xml.Serialization.XmlInclude(GetType(clsHibrido1))> _
<Xml.Serialization.XmlInclude(GetType(clsHibrido2))> _
<Xml.Serialization.XmlInclude(GetType(clsHibridoFentumIII))> _
Public Class clsCPU_FentumIII
    ''' <summary>
    ''' The serial interface is created with the CPU and is shared, not copied, by Clone.
    ''' </summary>
    Public InterfaceSerial As New clsInterfaceSerialFentumIII

    'Barramento
    Public Modulo0 As New Object, Modulo1 As New Object, Modulo2 As New Object, Modulo3 As New Object
    ''' <summary>
    ''' The slots are typed Object so that any module class can occupy them. The New Object
    ''' initializers are replaced in the constructor, leaving slot 0 with a hybrid module and the
    ''' others as Nothing.
    ''' </summary>
    Public Modulo4 As New Object, Modulo5 As New Object, Modulo6 As New Object, Modulo7 As New Object
    Public Modulo8 As New Object, Modulo9 As New Object, Modulo10 As New Object, Modulo11 As New Object
    Public Modulo12 As New Object, Modulo13 As New Object, Modulo14 As New Object, Modulo15 As New Object

    ''' <summary>
    ''' Each BarramentoN_ records the module type for ModuloN with the same index. Only Barramento0_
    ''' is set in the constructor; the rest keep the enum's default of 0. A caller that changes a
    ''' slot must update its matching field as well.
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
    ''' Each member is a count for one memory or I/O area. The first four share the value 0, so
    ''' converting 0 back to a name (ToString, GetName) cannot tell them apart.
    ''' </summary>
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

    ''' <summary>
    ''' Same sizes as IO_Acti, member for member.
    ''' </summary>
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

    ''' <summary>
    ''' Same sizes again, kept as a separate enum per CPU family.
    ''' </summary>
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
    ''' Same sizes as the families above.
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

    ''' <summary>
    ''' These values match the public fields' initial values below, but nothing in the code links
    ''' the two, so changing one does not update the other.
    ''' </summary>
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

    ''' <summary>
    ''' This is the only family here with larger sizes: 32768 for bits and 16-bit words, 4096 for
    ''' the 8-bit, 32-bit, timer and counter areas, and 12 system bits instead of 16.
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

    ''' <summary>
    ''' The mutable per-instance counts start with the IO_FentumIII numbers and can be changed per
    ''' CPU object. Clone copies them by value.
    ''' </summary>
    Public Entradas_Digitais As Integer = 0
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

    ''' <summary>
    ''' The system areas and text-block count use the same starting values as every family except
    ''' IO_Trinium, which has 12 system bits.
    ''' </summary>
    Public Bits_do_sistema As Integer = 16
    Public Bytes_do_sistema As Integer = 12
    Public Blocos_de_texto As Integer = 20

    ''' <summary>
    ''' Retorna uma cópia exata deste objeto.
    ''' </summary>
    ''' <returns>Novo objeto que é idêntico a este.</returns>
    Public Function Clone() As clsCPU_FentumIII
        ' The copy is shallow: value fields are copied, but the clone shares InterfaceSerial and
        ' every Modulo object with the original. Changing a module through one changes it for
        ' both.
        Return MemberwiseClone()
    End Function

    Public Sub New()
        ' Slot 0 always starts as a hybrid module, and its bus type is set to match.
        Modulo0 = New clsHibridoFentumIII
        Barramento0_ = enuTipoDeModulo.HIBRIDO_FENTUM_III
        ' Setting the slots to Nothing marks them as empty and drops the Object instances created
        ' by the field initializers.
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
