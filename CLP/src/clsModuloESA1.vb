' Configuration for a module with eight analog inputs and four analog outputs. Each input has a
' full-scale value, all inputs share one filter setting, and each output has a type. The
' constructor sets every full scale to &HFFF. FEADs and ModoDAs pack the full scales and output
' types into eight-element UInt16 arrays in channel order.
Imports System.Xml.Serialization
Imports System.Drawing.Design
Imports System.ComponentModel
<Serializable()> Public Class clsModuloESA1
    Public Const Entradas_Digitais As Integer = 0
    Public Const Entradas_Analogicas As Integer = 8
    Public Const Saidas_Digitais As Integer = 0
    Public Const Saidas_Analogicas As Integer = 4
#Region "Alocação de Tags."
    ''' <summary>
    ''' Filtro_ is a Byte even though the Filtro property is UInt16, so only values 0–255 can be
    ''' stored.
    ''' </summary>
    Private Filtro_ As Byte

    ''' <summary>
    ''' These &amp;H0 initializers run first and are then overwritten with &amp;HFFF by the
    ''' constructor.
    ''' </summary>
    Private FundoDeEscala1_ As UInt16 = &H0
    Private FundoDeEscala2_ As UInt16 = &H0
    Private FundoDeEscala3_ As UInt16 = &H0
    Private FundoDeEscala4_ As UInt16 = &H0
    Private FundoDeEscala5_ As UInt16 = &H0
    Private FundoDeEscala6_ As UInt16 = &H0
    Private FundoDeEscala7_ As UInt16 = &H0
    Private FundoDeEscala8_ As UInt16 = &H0

    ''' <summary>
    ''' Output types are stored as Bytes and exposed as enuTipoSaidaAnalogica, so the enum's numeric
    ''' value has to lie in 0–255. A new instance has all four at 0.
    ''' </summary>
    Private TipoSaida1_ As Byte
    Private TipoSaida2_ As Byte
    Private TipoSaida3_ As Byte
    Private TipoSaida4_ As Byte
#End Region

#Region "Declaração de Propriedade"
    <Description("Configura o tempo de filtro em segundos para as entradas analógicas do módulo."), Category("Entrada analógica")> Public Property Filtro() As UInt16
        Get
            Return Filtro_
        End Get
        Set(ByVal value As UInt16)
            Filtro_ = value
        End Set
    End Property
    <Description("Configura o fundo de escala para entrada analógica 1."), Category("Entrada analógica")> Public Property Fundo_de_escala_01() As UInt16
        Get
            Return FundoDeEscala1_
        End Get
        Set(ByVal value As UInt16)
            FundoDeEscala1_ = value
        End Set
    End Property
    <Description("Configura o fundo de escala para entrada analógica 2."), Category("Entrada analógica")> Public Property Fundo_de_escala_02() As UInt16
        Get
            Return FundoDeEscala2_
        End Get
        Set(ByVal value As UInt16)
            FundoDeEscala2_ = value
        End Set
    End Property
    <Description("Configura o fundo de escala para entrada analógica 3."), Category("Entrada analógica")> Public Property Fundo_de_escala_03() As UInt16
        Get
            Return FundoDeEscala3_
        End Get
        Set(ByVal value As UInt16)
            FundoDeEscala3_ = value
        End Set
    End Property
    <Description("Configura o fundo de escala para entrada analógica 4."), Category("Entrada analógica")> Public Property Fundo_de_escala_04() As UInt16
        Get
            Return FundoDeEscala4_
        End Get

        Set(ByVal value As UInt16)
            FundoDeEscala4_ = value
        End Set
    End Property
    <Description("Configura o fundo de escala para entrada analógica 5."), Category("Entrada analógica")> Public Property Fundo_de_escala_05() As UInt16
        Get
            Return FundoDeEscala5_
        End Get
        Set(ByVal value As UInt16)
            FundoDeEscala5_ = value
        End Set
    End Property
    <Description("Configura o fundo de escala para entrada analógica 6."), Category("Entrada analógica")> Public Property Fundo_de_escala_06() As UInt16
        Get
            Return FundoDeEscala6_
        End Get
        Set(ByVal value As UInt16)
            FundoDeEscala6_ = value
        End Set
    End Property
    <Description("Configura o fundo de escala para entrada analógica 7."), Category("Entrada analógica")> Public Property Fundo_de_escala_07() As UInt16
        Get
            Return FundoDeEscala7_
        End Get
        Set(ByVal value As UInt16)
            FundoDeEscala7_ = value
        End Set
    End Property
    <Description("Configura o fundo de escala para entrada analógica 8."), Category("Entrada analógica")> Public Property Fundo_de_escala_08() As UInt16
        Get
            Return FundoDeEscala8_
        End Get
        Set(ByVal value As UInt16)
            FundoDeEscala8_ = value
        End Set
    End Property

    ''' <summary>
    ''' Element i holds the full scale of input i+1, so index 0 is Fundo_de_escala_01. A freshly
    ''' constructed module returns eight values of &amp;HFFF (4095).
    ''' </summary>
    Function FEADs() As Array
        Dim Numero_As(0 To 7) As UInt16
        Numero_As(0) = FundoDeEscala1_
        Numero_As(1) = FundoDeEscala2_
        Numero_As(2) = FundoDeEscala3_
        Numero_As(3) = FundoDeEscala4_
        Numero_As(4) = FundoDeEscala5_
        Numero_As(5) = FundoDeEscala6_
        Numero_As(6) = FundoDeEscala7_
        Numero_As(7) = FundoDeEscala8_
        Return Numero_As
    End Function

    ''' <summary>
    ''' Sized to eight like FEADs even though there are only four outputs. Indexes 0–3 carry the
    ''' types of outputs 1–4 as numbers, and indexes 4–7 are always 0.
    ''' </summary>
    Function ModoDAs() As Array
        Dim Numero_As(0 To 7) As UInt16
        Numero_As(0) = TipoSaida1_
        Numero_As(1) = TipoSaida2_
        Numero_As(2) = TipoSaida3_
        Numero_As(3) = TipoSaida4_
        Numero_As(4) = 0
        Numero_As(5) = 0
        Numero_As(6) = 0
        Numero_As(7) = 0
        Return Numero_As
    End Function

    <Description("Configura o tipo da saída analógica 1."), Category("Saída analógica")> Public Property Tipo_Saída_01() As enuTipoSaidaAnalogica
        Get
            Return TipoSaida1_
        End Get
        Set(ByVal value As enuTipoSaidaAnalogica)
            TipoSaida1_ = value
        End Set
    End Property
    <Description("Configura o tipo da saída analógica 2."), Category("Saída analógica")> Public Property Tipo_Saída_02() As enuTipoSaidaAnalogica
        Get
            Return TipoSaida2_
        End Get
        Set(ByVal value As enuTipoSaidaAnalogica)
            TipoSaida2_ = value
        End Set
    End Property
    <Description("Configura o tipo da saída analógica 3."), Category("Saída analógica")> Public Property Tipo_Saída_03() As enuTipoSaidaAnalogica
        Get
            Return TipoSaida3_
        End Get
        Set(ByVal value As enuTipoSaidaAnalogica)
            TipoSaida3_ = value
        End Set
    End Property
    <Description("Configura o tipo da saída analógica 4."), Category("Saída analógica")> Public Property Tipo_Saída_04() As enuTipoSaidaAnalogica
        Get
            Return TipoSaida4_
        End Get
        Set(ByVal value As enuTipoSaidaAnalogica)
            TipoSaida4_ = value
        End Set
    End Property
#End Region

#Region "Métodos"
    ''' <summary>
    ''' Every field is a Byte or UInt16, so the shallow copy is fully independent of the original.
    ''' </summary>
    Public Function Clone() As clsModuloESA1
        Return DirectCast(Me. _
          MemberwiseClone, clsModuloESA1)
    End Function


    ''' <summary>
    ''' Sets each full scale through its property to &amp;HFFF (4095), so a new module reports 4095
    ''' for all eight inputs rather than the field default of 0. The filter and output types stay at
    ''' 0.
    ''' </summary>
    Public Sub New()
        Fundo_de_escala_01 = &HFFF
        Fundo_de_escala_02 = &HFFF
        Fundo_de_escala_03 = &HFFF
        Fundo_de_escala_04 = &HFFF
        Fundo_de_escala_05 = &HFFF
        Fundo_de_escala_06 = &HFFF
        Fundo_de_escala_07 = &HFFF
        Fundo_de_escala_08 = &HFFF
    End Sub
#End Region

 
End Class
