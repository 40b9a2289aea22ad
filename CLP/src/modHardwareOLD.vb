' Holds the settings for analog input and output modules, plus one Ethernet-interface holder, as
' serializable classes whose properties a property grid can edit. Each module class follows one
' pattern: typed properties write into private Byte or UInt16 fields, FEADs and ModoDAs copy those
' fields into new UInt16 arrays in channel order, Const members give the channel counts, and Clone
' makes a shallow copy. Input modules preset every full-scale value to 4095 in their constructors.
' Option Strict Off lets setters narrow UInt16 and enum values into Byte fields, and lets Clone
' return MemberwiseClone's Object result without a cast.
Option Strict Off
Option Explicit On

#Region "Modulo ESA"
''' <summary>
''' Settings for a module with eight analog inputs and four analog outputs, as the constants below
''' state. The Serializable attribute needs every field to be serializable, and here every field is
''' a Byte or a UInt16.
''' </summary>
<Serializable()> _
Public Class clsModuloESA2
    ''' <summary>
    ''' Builds a new eight-element array of full-scale values, with index 0 for input 1 through
    ''' index 7 for input 8. Each call returns a fresh array, so writing into it leaves the module
    ''' unchanged. The return type is Array, so callers either index it untyped or cast it back to
    ''' UInt16().
    ''' </summary>
    Public Function FEADs() As Array
        Return New UInt16() {FundoDeEscala1_, FundoDeEscala2_, FundoDeEscala3_, FundoDeEscala4_, FundoDeEscala5_, FundoDeEscala6_, FundoDeEscala7_, FundoDeEscala8_}
    End Function
    ''' <summary>
    ''' Widens the four Byte output types to UInt16 and pads the array with four zeros to eight
    ''' slots. For example, output types 1, 2, 0, 3 give {1,2,0,3,0,0,0,0}. A padding zero looks the
    ''' same as an output whose type value is 0.
    ''' </summary>
    Public Function ModoDAs() As Array
        Return New UInt16() {TipoSaida1_, TipoSaida2_, TipoSaida3_, TipoSaida4_, 0, 0, 0, 0}
    End Function
    ''' <summary>
    ''' The Category and Description attributes are what a PropertyGrid shows as the group heading
    ''' and help text. The property is UInt16 but its backing field is a Byte, so the setter narrows
    ''' implicitly: 0 to 255 is stored as given, and a larger value fails the conversion with an
    ''' OverflowException when integer overflow checking is on.
    ''' </summary>
    <System.ComponentModel.Category("Entrada analógica")> _
    <System.ComponentModel.Description("Configura o tempo de filtro em segundos para as entradas analógicas do módulo.")> _
    Public Property Filtro() As UInt16
        Get
            Return Filtro_
        End Get
        Set(ByVal value As UInt16)
            Filtro_ = value
        End Set
    End Property
    ''' <summary>
    ''' Stored unchanged in a UInt16 field, so any value from 0 to 65535 is accepted without
    ''' validation. FEADs reads this field directly and reports it at index 0.
    ''' </summary>
    <System.ComponentModel.Category("Entrada analógica")> _
    <System.ComponentModel.Description("Configura o fundo de escala para entrada analógica 1.")> _
    Public Property Fundo_de_escala_01() As UInt16
        Get
            Return FundoDeEscala1_
        End Get
        Set(ByVal value As UInt16)
            FundoDeEscala1_ = value
        End Set
    End Property
    <System.ComponentModel.Category("Entrada analógica")> _
    <System.ComponentModel.Description("Configura o fundo de escala para entrada analógica 2.")> _
    Public Property Fundo_de_escala_02() As UInt16
        Get
            Return FundoDeEscala2_
        End Get
        Set(ByVal value As UInt16)
            FundoDeEscala2_ = value
        End Set
    End Property
    <System.ComponentModel.Category("Entrada analógica")> _
    <System.ComponentModel.Description("Configura o fundo de escala para entrada analógica 3.")> _
    Public Property Fundo_de_escala_03() As UInt16
        Get
            Return FundoDeEscala3_
        End Get
        Set(ByVal value As UInt16)
            FundoDeEscala3_ = value
        End Set
    End Property
    <System.ComponentModel.Category("Entrada analógica")> _
    <System.ComponentModel.Description("Configura o fundo de escala para entrada analógica 4.")> _
    Public Property Fundo_de_escala_04() As UInt16
        Get
            Return FundoDeEscala4_
        End Get
        Set(ByVal value As UInt16)
            FundoDeEscala4_ = value
        End Set
    End Property
    <System.ComponentModel.Category("Entrada analógica")> _
    <System.ComponentModel.Description("Configura o fundo de escala para entrada analógica 5.")> _
    Public Property Fundo_de_escala_05() As UInt16
        Get
            Return FundoDeEscala5_
        End Get
        Set(ByVal value As UInt16)
            FundoDeEscala5_ = value
        End Set
    End Property
    <System.ComponentModel.Category("Entrada analógica")> _
    <System.ComponentModel.Description("Configura o fundo de escala para entrada analógica 6.")> _
    Public Property Fundo_de_escala_06() As UInt16
        Get
            Return FundoDeEscala6_
        End Get
        Set(ByVal value As UInt16)
            FundoDeEscala6_ = value
        End Set
    End Property
    <System.ComponentModel.Category("Entrada analógica")> _
    <System.ComponentModel.Description("Configura o fundo de escala para entrada analógica 7.")> _
    Public Property Fundo_de_escala_07() As UInt16
        Get
            Return FundoDeEscala7_
        End Get
        Set(ByVal value As UInt16)
            FundoDeEscala7_ = value
        End Set
    End Property
    ''' <summary>
    ''' Full-scale value for input 8, the last slot (index 7) that FEADs returns.
    ''' </summary>
    <System.ComponentModel.Category("Entrada analógica")> _
    <System.ComponentModel.Description("Configura o fundo de escala para entrada analógica 8.")> _
    Public Property Fundo_de_escala_08() As UInt16
        Get
            Return FundoDeEscala8_
        End Get
        Set(ByVal value As UInt16)
            FundoDeEscala8_ = value
        End Set
    End Property
    ''' <summary>
    ''' The enum value is narrowed into a Byte field on set and converted back to the enum on get,
    ''' so only members whose numeric value is 0 to 255 round-trip. ModoDAs reports this field at
    ''' index 0.
    ''' </summary>
    <System.ComponentModel.Category("Saída analógica")> _
    <System.ComponentModel.Description("Configura o tipo da saída analógica 1.")> _
    Public Property Tipo_Saída_01() As enuTipoSaidaAnalogica
        Get
            Return TipoSaida1_
        End Get
        Set(ByVal value As enuTipoSaidaAnalogica)
            TipoSaida1_ = value
        End Set
    End Property
    <System.ComponentModel.Category("Saída analógica")> _
    <System.ComponentModel.Description("Configura o tipo da saída analógica 2.")> _
    Public Property Tipo_Saída_02() As enuTipoSaidaAnalogica
        Get
            Return TipoSaida2_
        End Get
        Set(ByVal value As enuTipoSaidaAnalogica)
            TipoSaida2_ = value
        End Set
    End Property
    <System.ComponentModel.Category("Saída analógica")> _
    <System.ComponentModel.Description("Configura o tipo da saída analógica 3.")> _
    Public Property Tipo_Saída_03() As enuTipoSaidaAnalogica
        Get
            Return TipoSaida3_
        End Get
        Set(ByVal value As enuTipoSaidaAnalogica)
            TipoSaida3_ = value
        End Set
    End Property
    ''' <summary>
    ''' The last real output. ModoDAs places it at index 3, and only zero padding follows it.
    ''' </summary>
    <System.ComponentModel.Category("Saída analógica")> _
    <System.ComponentModel.Description("Configura o tipo da saída analógica 4.")> _
    Public Property Tipo_Saída_04() As enuTipoSaidaAnalogica
        Get
            Return TipoSaida4_
        End Get
        Set(ByVal value As enuTipoSaidaAnalogica)
            TipoSaida4_ = value
        End Set
    End Property
    ''' <summary>
    ''' Channel counts for this module. Const members are implicitly Shared, and without an As
    ''' clause each takes the type of its literal, Integer. They match the data held: eight
    ''' full-scale fields and four output-type fields.
    ''' </summary>
    Public Const Entradas_Digitais = 0
    Public Const Entradas_Analogicas = 8
    Public Const Saidas_Digitais = 0
    Public Const Saidas_Analogicas = 4
    ''' <summary>
    ''' Backing store for Filtro. As a Byte it holds only 0 to 255, although the property exposes
    ''' UInt16.
    ''' </summary>
    Private Filtro_ As Byte
    ''' <summary>
    ''' The = 0 initializers run first, then the constructor overwrites each field with 4095. A new
    ''' instance therefore shows 0 here only after a caller sets it.
    ''' </summary>
    Private FundoDeEscala1_ As UInt16 = 0
    Private FundoDeEscala2_ As UInt16 = 0
    Private FundoDeEscala3_ As UInt16 = 0
    Private FundoDeEscala4_ As UInt16 = 0
    Private FundoDeEscala5_ As UInt16 = 0
    Private FundoDeEscala6_ As UInt16 = 0
    Private FundoDeEscala7_ As UInt16 = 0
    Private FundoDeEscala8_ As UInt16 = 0
    ''' <summary>
    ''' Byte-sized output-type fields that the constructor does not touch. They start at 0, so every
    ''' output reports type value 0 until it is set.
    ''' </summary>
    Private TipoSaida1_ As Byte
    Private TipoSaida2_ As Byte
    Private TipoSaida3_ As Byte
    Private TipoSaida4_ As Byte
    ''' <summary>
    ''' MemberwiseClone returns Object, which Option Strict Off converts to this type implicitly.
    ''' Every field is a value type, so the clone is independent: changing a full-scale value on it
    ''' leaves the original alone.
    ''' </summary>
    Public Function Clone() As clsModuloESA2
        Return MemberwiseClone()
    End Function

    ''' <summary>
    ''' Sets all eight full-scale values through the property setters. 4095S is a Short literal,
    ''' converted to UInt16 on assignment. The filter and the output types stay at 0.
    ''' </summary>
    Public Sub New()
        Fundo_de_escala_01 = 4095S
        Fundo_de_escala_02 = 4095S
        Fundo_de_escala_03 = 4095S
        Fundo_de_escala_04 = 4095S
        Fundo_de_escala_05 = 4095S
        Fundo_de_escala_06 = 4095S
        Fundo_de_escala_07 = 4095S
        Fundo_de_escala_08 = 4095S
    End Sub
End Class
''' <summary>
''' Settings for a module with sixteen analog inputs and no analog outputs. It has the same
''' input-side pattern as clsModuloESA2, with twice the channels.
''' </summary>
<Serializable()> _
Public Class clsModuloEA1
    ''' <summary>
    ''' Returns a new sixteen-element array where index n-1 holds input n's full-scale value; for
    ''' example, index 9 is input 10. This is the only class here whose FEADs has sixteen slots.
    ''' </summary>
    Public Function FEADs() As Array
        Return New UInt16() {FundoDeEscala1_, FundoDeEscala2_, FundoDeEscala3_, FundoDeEscala4_, _
            FundoDeEscala5_, FundoDeEscala6_, FundoDeEscala7_, FundoDeEscala8_, FundoDeEscala9_, _
            FundoDeEscala10_, FundoDeEscala11_, FundoDeEscala12_, FundoDeEscala13_, FundoDeEscala14_, _
            FundoDeEscala15_, FundoDeEscala16_}
    End Function
    ''' <summary>
    ''' New UInt16(7) {} sets an upper bound of 7, which gives eight zero elements, not seven. This
    ''' keeps the eight-slot shape even though the module has no outputs.
    ''' </summary>
    Public Function ModoDAs() As Array
        Return New UInt16(7) {}
    End Function
    ''' <summary>
    ''' Uses the same Byte-backed narrowing as the other classes: values 0 to 255 are kept, and
    ''' larger values fail the conversion.
    ''' </summary>
    <System.ComponentModel.Category("Entrada analógica")> _
    <System.ComponentModel.Description("Configura o tempo de filtro em segundos para as entradas analógicas do módulo.")> _
    Public Property Filtro() As UInt16
        Get
            Return Filtro_
        End Get
        Set(ByVal value As UInt16)
            Filtro_ = value
        End Set
    End Property
    ''' <summary>
    ''' Full-scale value for input 1, at FEADs index 0. Like the other fifteen, it has no range
    ''' check.
    ''' </summary>
    <System.ComponentModel.Category("Entrada analógica")> _
    <System.ComponentModel.Description("Configura o fundo de escala para entrada analógica 1.")> _
    Public Property Fundo_de_escala_01() As UInt16
        Get
            Return FundoDeEscala1_
        End Get
        Set(ByVal value As UInt16)
            FundoDeEscala1_ = value
        End Set
    End Property
    <System.ComponentModel.Category("Entrada analógica")> _
    <System.ComponentModel.Description("Configura o fundo de escala para entrada analógica 2.")> _
    Public Property Fundo_de_escala_02() As UInt16
        Get
            Return FundoDeEscala2_
        End Get
        Set(ByVal value As UInt16)
            FundoDeEscala2_ = value
        End Set
    End Property
    <System.ComponentModel.Category("Entrada analógica")> _
    <System.ComponentModel.Description("Configura o fundo de escala para entrada analógica 3.")> _
    Public Property Fundo_de_escala_03() As UInt16
        Get
            Return FundoDeEscala3_
        End Get
        Set(ByVal value As UInt16)
            FundoDeEscala3_ = value
        End Set
    End Property
    <System.ComponentModel.Category("Entrada analógica")> _
    <System.ComponentModel.Description("Configura o fundo de escala para entrada analógica 4.")> _
    Public Property Fundo_de_escala_04() As UInt16
        Get
            Return FundoDeEscala4_
        End Get
        Set(ByVal value As UInt16)
            FundoDeEscala4_ = value
        End Set
    End Property
    <System.ComponentModel.Category("Entrada analógica")> _
    <System.ComponentModel.Description("Configura o fundo de escala para entrada analógica 5.")> _
    Public Property Fundo_de_escala_05() As UInt16
        Get
            Return FundoDeEscala5_
        End Get
        Set(ByVal value As UInt16)
            FundoDeEscala5_ = value
        End Set
    End Property
    <System.ComponentModel.Category("Entrada analógica")> _
    <System.ComponentModel.Description("Configura o fundo de escala para entrada analógica 6.")> _
    Public Property Fundo_de_escala_06() As UInt16
        Get
            Return FundoDeEscala6_
        End Get
        Set(ByVal value As UInt16)
            FundoDeEscala6_ = value
        End Set
    End Property
    <System.ComponentModel.Category("Entrada analógica")> _
    <System.ComponentModel.Description("Configura o fundo de escala para entrada analógica 7.")> _
    Public Property Fundo_de_escala_07() As UInt16
        Get
            Return FundoDeEscala7_
        End Get
        Set(ByVal value As UInt16)
            FundoDeEscala7_ = value
        End Set
    End Property
    <System.ComponentModel.Category("Entrada analógica")> _
    <System.ComponentModel.Description("Configura o fundo de escala para entrada analógica 8.")> _
    Public Property Fundo_de_escala_08() As UInt16
        Get
            Return FundoDeEscala8_
        End Get
        Set(ByVal value As UInt16)
            FundoDeEscala8_ = value
        End Set
    End Property
    ''' <summary>
    ''' Input 9 starts the second group of eight and appears at FEADs index 8. FEADs lists its
    ''' fields by name, so their declaration order does not affect its output.
    ''' </summary>
    <System.ComponentModel.Category("Entrada analógica")> _
    <System.ComponentModel.Description("Configura o fundo de escala para entrada analógica 9.")> _
    Public Property Fundo_de_escala_09() As UInt16
        Get
            Return FundoDeEscala9_
        End Get
        Set(ByVal value As UInt16)
            FundoDeEscala9_ = value
        End Set
    End Property
    <System.ComponentModel.Category("Entrada analógica")> _
    <System.ComponentModel.Description("Configura o fundo de escala para entrada analógica 10.")> _
    Public Property Fundo_de_escala_10() As UInt16
        Get
            Return FundoDeEscala10_
        End Get
        Set(ByVal value As UInt16)
            FundoDeEscala10_ = value
        End Set
    End Property
    <System.ComponentModel.Category("Entrada analógica")> _
    <System.ComponentModel.Description("Configura o fundo de escala para entrada analógica 11.")> _
    Public Property Fundo_de_escala_11() As UInt16
        Get
            Return FundoDeEscala11_
        End Get
        Set(ByVal value As UInt16)
            FundoDeEscala11_ = value
        End Set
    End Property
    <System.ComponentModel.Category("Entrada analógica")> _
    <System.ComponentModel.Description("Configura o fundo de escala para entrada analógica 12.")> _
    Public Property Fundo_de_escala_12() As UInt16
        Get
            Return FundoDeEscala12_
        End Get
        Set(ByVal value As UInt16)
            FundoDeEscala12_ = value
        End Set
    End Property
    <System.ComponentModel.Category("Entrada analógica")> _
    <System.ComponentModel.Description("Configura o fundo de escala para entrada analógica 13.")> _
    Public Property Fundo_de_escala_13() As UInt16
        Get
            Return FundoDeEscala13_
        End Get
        Set(ByVal value As UInt16)
            FundoDeEscala13_ = value
        End Set
    End Property
    <System.ComponentModel.Category("Entrada analógica")> _
    <System.ComponentModel.Description("Configura o fundo de escala para entrada analógica 14.")> _
    Public Property Fundo_de_escala_14() As UInt16
        Get
            Return FundoDeEscala14_
        End Get
        Set(ByVal value As UInt16)
            FundoDeEscala14_ = value
        End Set
    End Property
    <System.ComponentModel.Category("Entrada analógica")> _
    <System.ComponentModel.Description("Configura o fundo de escala para entrada analógica 15.")> _
    Public Property Fundo_de_escala_15() As UInt16
        Get
            Return FundoDeEscala15_
        End Get
        Set(ByVal value As UInt16)
            FundoDeEscala15_ = value
        End Set
    End Property
    <System.ComponentModel.Category("Entrada analógica")> _
    <System.ComponentModel.Description("Configura o fundo de escala para entrada analógica 16.")> _
    Public Property Fundo_de_escala_16() As UInt16
        Get
            Return FundoDeEscala16_
        End Get
        Set(ByVal value As UInt16)
            FundoDeEscala16_ = value
        End Set
    End Property
    ''' <summary>
    ''' Sixteen inputs and no outputs. ModoDAs still returns eight zeros even though
    ''' Saidas_Analogicas is 0.
    ''' </summary>
    Public Const Entradas_Digitais = 0
    Public Const Entradas_Analogicas = 16
    Public Const Saidas_Digitais = 0
    Public Const Saidas_Analogicas = 0

    Private Filtro_ As Byte
    ''' <summary>
    ''' Initialized to 0, then set to 4095 by the constructor. FEADs reads fields 1 to 16 in numeric
    ''' order, regardless of where they are declared.
    ''' </summary>
    Private FundoDeEscala1_ As UInt16 = 0
    Private FundoDeEscala2_ As UInt16 = 0
    Private FundoDeEscala3_ As UInt16 = 0
    Private FundoDeEscala4_ As UInt16 = 0
    Private FundoDeEscala5_ As UInt16 = 0
    Private FundoDeEscala6_ As UInt16 = 0
    Private FundoDeEscala7_ As UInt16 = 0
    Private FundoDeEscala8_ As UInt16 = 0
    Private Filtro8_ As Byte
    Private FundoDeEscala9_ As UInt16 = 0
    Private FundoDeEscala10_ As UInt16 = 0
    Private FundoDeEscala11_ As UInt16 = 0
    Private FundoDeEscala12_ As UInt16 = 0
    Private FundoDeEscala13_ As UInt16 = 0
    Private FundoDeEscala14_ As UInt16 = 0
    Private FundoDeEscala15_ As UInt16 = 0
    Private FundoDeEscala16_ As UInt16 = 0
    ''' <summary>
    ''' Makes a shallow copy. All fields are value types, so the clone shares no state with the
    ''' original.
    ''' </summary>
    Public Function Clone() As clsModuloEA1
        Return MemberwiseClone()
    End Function
    ''' <summary>
    ''' Presets all sixteen full-scale values to 4095. A full-scale field added later needs its own
    ''' line here, or it keeps the 0 from its initializer.
    ''' </summary>
    Public Sub New()
        Fundo_de_escala_01 = 4095S
        Fundo_de_escala_02 = 4095S
        Fundo_de_escala_03 = 4095S
        Fundo_de_escala_04 = 4095S
        Fundo_de_escala_05 = 4095S
        Fundo_de_escala_06 = 4095S
        Fundo_de_escala_07 = 4095S
        Fundo_de_escala_08 = 4095S
        Fundo_de_escala_09 = 4095S
        Fundo_de_escala_10 = 4095S
        Fundo_de_escala_11 = 4095S
        Fundo_de_escala_12 = 4095S
        Fundo_de_escala_13 = 4095S
        Fundo_de_escala_14 = 4095S
        Fundo_de_escala_15 = 4095S
        Fundo_de_escala_16 = 4095S
    End Sub
End Class
''' <summary>
''' Eight analog inputs and no analog outputs: the input side of clsModuloESA2 without the
''' output-type properties.
''' </summary>
<Serializable()> _
Public Class clsModuloEA2
    ''' <summary>
    ''' Returns a new eight-element array of full-scale values, with index 0 for input 1.
    ''' </summary>
    Public Function FEADs() As Array
        Return New UInt16() {FundoDeEscala1_, FundoDeEscala2_, FundoDeEscala3_, FundoDeEscala4_, FundoDeEscala5_, FundoDeEscala6_, FundoDeEscala7_, FundoDeEscala8_}
    End Function
    ''' <summary>
    ''' Returns eight zeros (upper bound 7) because this module has no outputs.
    ''' </summary>
    Public Function ModoDAs() As Array
        Return New UInt16(7) {}
    End Function
    ''' <summary>
    ''' A UInt16 property backed by a Byte field, so only 0 to 255 is stored without a conversion
    ''' failure.
    ''' </summary>
    <System.ComponentModel.Category("Entrada analógica")> _
    <System.ComponentModel.Description("Configura o tempo de filtro em segundos para as entradas analógicas do módulo.")> _
    Public Property Filtro() As UInt16
        Get
            Return Filtro_
        End Get
        Set(ByVal value As UInt16)
            Filtro_ = value
        End Set
    End Property
    ''' <summary>
    ''' Full-scale value for input 1, at FEADs index 0, stored with no validation.
    ''' </summary>
    <System.ComponentModel.Category("Entrada analógica")> _
    <System.ComponentModel.Description("Configura o fundo de escala para entrada analógica 1.")> _
    Public Property Fundo_de_escala_01() As UInt16
        Get
            Return FundoDeEscala1_
        End Get
        Set(ByVal value As UInt16)
            FundoDeEscala1_ = value
        End Set
    End Property
    <System.ComponentModel.Category("Entrada analógica")> _
    <System.ComponentModel.Description("Configura o fundo de escala para entrada analógica 2.")> _
    Public Property Fundo_de_escala_02() As UInt16
        Get
            Return FundoDeEscala2_
        End Get
        Set(ByVal value As UInt16)
            FundoDeEscala2_ = value
        End Set
    End Property
    <System.ComponentModel.Category("Entrada analógica")> _
    <System.ComponentModel.Description("Configura o fundo de escala para entrada analógica 3.")> _
    Public Property Fundo_de_escala_03() As UInt16
        Get
            Return FundoDeEscala3_
        End Get
        Set(ByVal value As UInt16)
            FundoDeEscala3_ = value
        End Set
    End Property
    <System.ComponentModel.Category("Entrada analógica")> _
    <System.ComponentModel.Description("Configura o fundo de escala para entrada analógica 4.")> _
    Public Property Fundo_de_escala_04() As UInt16
        Get
            Return FundoDeEscala4_
        End Get
        Set(ByVal value As UInt16)
            FundoDeEscala4_ = value
        End Set
    End Property
    <System.ComponentModel.Category("Entrada analógica")> _
    <System.ComponentModel.Description("Configura o fundo de escala para entrada analógica 5.")> _
    Public Property Fundo_de_escala_05() As UInt16
        Get
            Return FundoDeEscala5_
        End Get
        Set(ByVal value As UInt16)
            FundoDeEscala5_ = value
        End Set
    End Property
    <System.ComponentModel.Category("Entrada analógica")> _
    <System.ComponentModel.Description("Configura o fundo de escala para entrada analógica 6.")> _
    Public Property Fundo_de_escala_06() As UInt16
        Get
            Return FundoDeEscala6_
        End Get
        Set(ByVal value As UInt16)
            FundoDeEscala6_ = value
        End Set
    End Property
    <System.ComponentModel.Category("Entrada analógica")> _
    <System.ComponentModel.Description("Configura o fundo de escala para entrada analógica 7.")> _
    Public Property Fundo_de_escala_07() As UInt16
        Get
            Return FundoDeEscala7_
        End Get
        Set(ByVal value As UInt16)
            FundoDeEscala7_ = value
        End Set
    End Property
    <System.ComponentModel.Category("Entrada analógica")> _
    <System.ComponentModel.Description("Configura o fundo de escala para entrada analógica 8.")> _
    Public Property Fundo_de_escala_08() As UInt16
        Get
            Return FundoDeEscala8_
        End Get
        Set(ByVal value As UInt16)
            FundoDeEscala8_ = value
        End Set
    End Property
    ''' <summary>
    ''' Eight inputs and no outputs, which matches the eight full-scale fields and the all-zero
    ''' ModoDAs.
    ''' </summary>
    Public Const Entradas_Digitais = 0
    Public Const Entradas_Analogicas = 8
    Public Const Saidas_Digitais = 0
    Public Const Saidas_Analogicas = 0

    ''' <summary>
    ''' Backing store for Filtro, limited to the Byte range.
    ''' </summary>
    Private Filtro_ As Byte
    ''' <summary>
    ''' Initialized to 0, then set to 4095 by the constructor before any caller can read it.
    ''' </summary>
    Private FundoDeEscala1_ As UInt16 = 0
    Private FundoDeEscala2_ As UInt16 = 0
    Private FundoDeEscala3_ As UInt16 = 0
    Private FundoDeEscala4_ As UInt16 = 0
    Private FundoDeEscala5_ As UInt16 = 0
    Private FundoDeEscala6_ As UInt16 = 0
    Private FundoDeEscala7_ As UInt16 = 0
    Private FundoDeEscala8_ As UInt16 = 0
    ''' <summary>
    ''' Makes a shallow copy. Since every field is a value type, the copy is independent of the
    ''' original.
    ''' </summary>
    Public Function Clone() As clsModuloEA2
        Return MemberwiseClone()
    End Function
    ''' <summary>
    ''' Presets all eight full-scale values to 4095, leaving the filter at 0.
    ''' </summary>
    Public Sub New()
        Fundo_de_escala_01 = 4095S
        Fundo_de_escala_02 = 4095S
        Fundo_de_escala_03 = 4095S
        Fundo_de_escala_04 = 4095S
        Fundo_de_escala_05 = 4095S
        Fundo_de_escala_06 = 4095S
        Fundo_de_escala_07 = 4095S
        Fundo_de_escala_08 = 4095S
    End Sub
End Class
#End Region
#Region "Modulo SA"
''' <summary>
''' Twelve analog outputs and no inputs. No filter or full-scale properties are exposed, so a
''' property grid shows only the Saída analógica category.
''' </summary>
<Serializable()> _
Public Class clsModuloSA1
    ''' <summary>
    ''' New UInt16(0) {} has upper bound 0, so this returns a one-element array holding 0, not an
    ''' empty array. Code that iterates it sees one full-scale value of 0.
    ''' </summary>
    Public Function FEADs() As Array
        Return New UInt16(0) {}
    End Function
    ''' <summary>
    ''' Returns twelve elements, longer than the eight from the other classes. Code that reads a
    ''' fixed eight slots sees only outputs 1 to 8.
    ''' </summary>
    Public Function ModoDAs() As Array
        Return New UInt16() {TipoSaida1_, TipoSaida2_, TipoSaida3_, TipoSaida4_, TipoSaida5_, TipoSaida6_, TipoSaida7_, TipoSaida8_, TipoSaida9_, TipoSaida10_, TipoSaida11_, TipoSaida12_}
    End Function
    ''' <summary>
    ''' The enum is narrowed into a Byte on set and converted back on get, so only enum values 0 to
    ''' 255 survive. The value appears at ModoDAs index 0.
    ''' </summary>
    <System.ComponentModel.Category("Saída analógica")> _
    <System.ComponentModel.Description("Configura o tipo da saída analógica 1.")> _
    Public Property Tipo_Saída_01() As enuTipoSaidaAnalogica
        Get
            Return TipoSaida1_
        End Get
        Set(ByVal value As enuTipoSaidaAnalogica)
            TipoSaida1_ = value
        End Set
    End Property
    <System.ComponentModel.Category("Saída analógica")> _
    <System.ComponentModel.Description("Configura o tipo da saída analógica 2.")> _
    Public Property Tipo_Saída_02() As enuTipoSaidaAnalogica
        Get
            Return TipoSaida2_
        End Get
        Set(ByVal value As enuTipoSaidaAnalogica)
            TipoSaida2_ = value
        End Set
    End Property
    <System.ComponentModel.Category("Saída analógica")> _
    <System.ComponentModel.Description("Configura o tipo da saída analógica 3.")> _
    Public Property Tipo_Saída_03() As enuTipoSaidaAnalogica
        Get
            Return TipoSaida3_
        End Get
        Set(ByVal value As enuTipoSaidaAnalogica)
            TipoSaida3_ = value
        End Set
    End Property
    <System.ComponentModel.Category("Saída analógica")> _
    <System.ComponentModel.Description("Configura o tipo da saída analógica 4.")> _
    Public Property Tipo_Saída_04() As enuTipoSaidaAnalogica
        Get
            Return TipoSaida4_
        End Get
        Set(ByVal value As enuTipoSaidaAnalogica)
            TipoSaida4_ = value
        End Set
    End Property
    <System.ComponentModel.Category("Saída analógica")> _
    <System.ComponentModel.Description("Configura o tipo da saída analógica 5.")> _
    Public Property Tipo_Saída_05() As enuTipoSaidaAnalogica
        Get
            Return TipoSaida5_
        End Get
        Set(ByVal value As enuTipoSaidaAnalogica)
            TipoSaida5_ = value
        End Set
    End Property
    <System.ComponentModel.Category("Saída analógica")> _
    <System.ComponentModel.Description("Configura o tipo da saída analógica 6.")> _
    Public Property Tipo_Saída_06() As enuTipoSaidaAnalogica
        Get
            Return TipoSaida6_
        End Get
        Set(ByVal value As enuTipoSaidaAnalogica)
            TipoSaida6_ = value
        End Set
    End Property
    <System.ComponentModel.Category("Saída analógica")> _
    <System.ComponentModel.Description("Configura o tipo da saída analógica 7.")> _
    Public Property Tipo_Saída_07() As enuTipoSaidaAnalogica
        Get
            Return TipoSaida7_
        End Get
        Set(ByVal value As enuTipoSaidaAnalogica)
            TipoSaida7_ = value
        End Set
    End Property
    <System.ComponentModel.Category("Saída analógica")> _
    <System.ComponentModel.Description("Configura o tipo da saída analógica 8.")> _
    Public Property Tipo_Saída_08() As enuTipoSaidaAnalogica
        Get
            Return TipoSaida8_
        End Get
        Set(ByVal value As enuTipoSaidaAnalogica)
            TipoSaida8_ = value
        End Set
    End Property
    ''' <summary>
    ''' Outputs 9 to 12 exist only in this class, at ModoDAs indices 8 to 11.
    ''' </summary>
    <System.ComponentModel.Category("Saída analógica")> _
    <System.ComponentModel.Description("Configura o tipo da saída analógica 9.")> _
    Public Property Tipo_Saída_09() As enuTipoSaidaAnalogica
        Get
            Return TipoSaida9_
        End Get
        Set(ByVal value As enuTipoSaidaAnalogica)
            TipoSaida9_ = value
        End Set
    End Property
    <System.ComponentModel.Category("Saída analógica")> _
    <System.ComponentModel.Description("Configura o tipo da saída analógica 10.")> _
    Public Property Tipo_Saída_10() As enuTipoSaidaAnalogica
        Get
            Return TipoSaida10_
        End Get
        Set(ByVal value As enuTipoSaidaAnalogica)
            TipoSaida10_ = value
        End Set
    End Property
    <System.ComponentModel.Category("Saída analógica")> _
    <System.ComponentModel.Description("Configura o tipo da saída analógica 11.")> _
    Public Property Tipo_Saída_11() As enuTipoSaidaAnalogica
        Get
            Return TipoSaida11_
        End Get
        Set(ByVal value As enuTipoSaidaAnalogica)
            TipoSaida11_ = value
        End Set
    End Property
    <System.ComponentModel.Category("Saída analógica")> _
    <System.ComponentModel.Description("Configura o tipo da saída analógica 12.")> _
    Public Property Tipo_Saída_12() As enuTipoSaidaAnalogica
        Get
            Return TipoSaida12_
        End Get
        Set(ByVal value As enuTipoSaidaAnalogica)
            TipoSaida12_ = value
        End Set
    End Property
    ''' <summary>
    ''' Twelve analog outputs, matching the twelve output-type fields and the length of ModoDAs.
    ''' </summary>
    Public Const Entradas_Digitais = 0
    Public Const Entradas_Analogicas = 0
    Public Const Saidas_Digitais = 0
    Public Const Saidas_Analogicas = 12
    Private Filtro_ As Byte
    ''' <summary>
    ''' Output-type fields start at 0, and the empty constructor leaves them there.
    ''' </summary>
    Private TipoSaida1_ As Byte
    Private TipoSaida2_ As Byte
    Private TipoSaida3_ As Byte
    Private TipoSaida4_ As Byte
    Private TipoSaida5_ As Byte
    Private TipoSaida6_ As Byte
    Private TipoSaida7_ As Byte
    Private TipoSaida8_ As Byte
    Private TipoSaida9_ As Byte
    Private TipoSaida10_ As Byte
    Private TipoSaida11_ As Byte
    Private TipoSaida12_ As Byte
    ''' <summary>
    ''' Makes a shallow copy of the Byte fields, which gives an independent clone.
    ''' </summary>
    Public Function Clone() As clsModuloSA1
        Return MemberwiseClone()
    End Function
    ''' <summary>
    ''' Nothing is preset here: with no full-scale values, every field keeps its default of 0.
    ''' </summary>
    Public Sub New()

    End Sub
End Class
''' <summary>
''' Eight analog outputs and no inputs. It has the same pattern as clsModuloSA1 with four fewer
''' outputs.
''' </summary>
<Serializable()> _
Public Class clsModuloSA2
    ''' <summary>
    ''' Upper bound 0 gives a one-element array containing 0, not an empty array.
    ''' </summary>
    Public Function FEADs() As Array
        Return New UInt16(0) {}
    End Function
    ''' <summary>
    ''' Returns eight output types, widened from Byte to UInt16, with index 0 for output 1.
    ''' </summary>
    Public Function ModoDAs() As Array
        Return New UInt16() {TipoSaida1_, TipoSaida2_, TipoSaida3_, TipoSaida4_, TipoSaida5_, TipoSaida6_, TipoSaida7_, TipoSaida8_}
    End Function
    ''' <summary>
    ''' Narrows the enum into a Byte field, so only enum values 0 to 255 round-trip. It appears at
    ''' ModoDAs index 0.
    ''' </summary>
    <System.ComponentModel.Category("Saída analógica")> _
    <System.ComponentModel.Description("Configura o tipo da saída analógica 1.")> _
    Public Property Tipo_Saída_01() As enuTipoSaidaAnalogica
        Get
            Return TipoSaida1_
        End Get
        Set(ByVal value As enuTipoSaidaAnalogica)
            TipoSaida1_ = value
        End Set
    End Property
    <System.ComponentModel.Category("Saída analógica")> _
    <System.ComponentModel.Description("Configura o tipo da saída analógica 2.")> _
    Public Property Tipo_Saída_02() As enuTipoSaidaAnalogica
        Get
            Return TipoSaida2_
        End Get
        Set(ByVal value As enuTipoSaidaAnalogica)
            TipoSaida2_ = value
        End Set
    End Property
    <System.ComponentModel.Category("Saída analógica")> _
    <System.ComponentModel.Description("Configura o tipo da saída analógica 3.")> _
    Public Property Tipo_Saída_03() As enuTipoSaidaAnalogica
        Get
            Return TipoSaida3_
        End Get
        Set(ByVal value As enuTipoSaidaAnalogica)
            TipoSaida3_ = value
        End Set
    End Property
    <System.ComponentModel.Category("Saída analógica")> _
    <System.ComponentModel.Description("Configura o tipo da saída analógica 4.")> _
    Public Property Tipo_Saída_04() As enuTipoSaidaAnalogica
        Get
            Return TipoSaida4_
        End Get
        Set(ByVal value As enuTipoSaidaAnalogica)
            TipoSaida4_ = value
        End Set
    End Property
    <System.ComponentModel.Category("Saída analógica")> _
    <System.ComponentModel.Description("Configura o tipo da saída analógica 5.")> _
    Public Property Tipo_Saída_05() As enuTipoSaidaAnalogica
        Get
            Return TipoSaida5_
        End Get
        Set(ByVal value As enuTipoSaidaAnalogica)
            TipoSaida5_ = value
        End Set
    End Property
    <System.ComponentModel.Category("Saída analógica")> _
    <System.ComponentModel.Description("Configura o tipo da saída analógica 6.")> _
    Public Property Tipo_Saída_06() As enuTipoSaidaAnalogica
        Get
            Return TipoSaida6_
        End Get
        Set(ByVal value As enuTipoSaidaAnalogica)
            TipoSaida6_ = value
        End Set
    End Property
    <System.ComponentModel.Category("Saída analógica")> _
    <System.ComponentModel.Description("Configura o tipo da saída analógica 7.")> _
    Public Property Tipo_Saída_07() As enuTipoSaidaAnalogica
        Get
            Return TipoSaida7_
        End Get
        Set(ByVal value As enuTipoSaidaAnalogica)
            TipoSaida7_ = value
        End Set
    End Property
    <System.ComponentModel.Category("Saída analógica")> _
    <System.ComponentModel.Description("Configura o tipo da saída analógica 8.")> _
    Public Property Tipo_Saída_08() As enuTipoSaidaAnalogica
        Get
            Return TipoSaida8_
        End Get
        Set(ByVal value As enuTipoSaidaAnalogica)
            TipoSaida8_ = value
        End Set
    End Property

    ''' <summary>
    ''' Eight analog outputs, the same as the length of ModoDAs.
    ''' </summary>
    Public Const Entradas_Digitais = 0
    Public Const Entradas_Analogicas = 0
    Public Const Saidas_Digitais = 0
    Public Const Saidas_Analogicas = 8
    Private Filtro_ As Byte
    ''' <summary>
    ''' Output-type fields start at 0 and stay 0 until a property sets them.
    ''' </summary>
    Private TipoSaida1_ As Byte
    Private TipoSaida2_ As Byte
    Private TipoSaida3_ As Byte
    Private TipoSaida4_ As Byte
    Private TipoSaida5_ As Byte
    Private TipoSaida6_ As Byte
    Private TipoSaida7_ As Byte
    Private TipoSaida8_ As Byte
    ''' <summary>
    ''' Makes a shallow copy. All fields are value types, so the clone is independent.
    ''' </summary>
    Public Function Clone() As clsModuloSA2
        Return MemberwiseClone()
    End Function
    ''' <summary>
    ''' Nothing is preset: every output type starts at 0.
    ''' </summary>
    Public Sub New()

    End Sub
End Class
#End Region

''' <summary>
''' Has no channels, since all four counts are 0, and holds only the Ethernet interface objects.
''' Unlike the module classes it has neither FEADs nor ModoDAs. Serialization succeeds only if
''' whatever both interface fields hold is itself serializable.
''' </summary>
<Serializable()> _
Public Class clsICO2

    ''' <summary>
    ''' Typed as Object and never assigned in this class, so it starts as Nothing. Anything stored
    ''' here is carried through Clone and serialization as-is.
    ''' </summary>
    Public InterfaceEth As Object
    Public Const Entradas_Digitais = 0
    Public Const Entradas_Analogicas = 0
    Public Const Saidas_Digitais = 0
    Public Const Saidas_Analogicas = 0
    ''' <summary>
    ''' The field initializer creates this with New when the object is constructed, so each clsICO2
    ''' starts with its own instance.
    ''' </summary>
    Public InterfaceEth_ As New clsInterfaceEthernetConnFlex
    ''' <summary>
    ''' MemberwiseClone copies each field's value. A field holding a reference-type object then
    ''' points at the same object in both the original and the clone, so changes made through one
    ''' are seen through the other.
    ''' </summary>
    Public Function Clone() As clsICO2
        Return MemberwiseClone()
    End Function
End Class
