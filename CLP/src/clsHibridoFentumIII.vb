''' <summary>
''' Holds the settings of this module's analog inputs and outputs, shown in a property grid under
''' the "Entrada analógica" and "Saída analógica" categories. Each property writes a private field.
''' ModoDAs and FEADs read those fields back as raw numeric arrays. The constructor sets both full
''' scales through the properties, so the field initializers of 0 never remain.
''' </summary>
<Serializable()>
Public Class clsHibridoFentumIII
	'Modulo com 8 DI e 4 DO e duas AI e duas AO do DRAVETOR FENTUM
	Public Const Entradas_Digitais As Integer = 8
	Public Const Entradas_Analogicas As Integer = 2
	Public Const Saidas_Digitais As Integer = 4
	Public Const Saidas_Analogicas As Integer = 2

	Private Filtro_ As Byte
	Private FundoDeEscala1_ As UShort = 0
	Private FundoDeEscala2_ As UShort = 0
	Private TipoSaida1_ As Byte
	Private TipoSaida2_ As Byte
	

	''' <summary>
	''' Returns three elements: the two output types widened to UShort, then a fixed 0. For example,
	''' types stored as 1 and 2 give {1, 2, 0}.
	''' </summary>
	Public Function ModoDAs() As Array
		Return New UShort() {TipoSaida1_, TipoSaida2_, 0}
	End Function

	''' <summary>
	''' Returns the full scales in the order input 1, input 2. A new instance gives {4095, 4095}.
	''' </summary>
	Public Function FEADs() As Array
		Return New UShort() {FundoDeEscala1_, FundoDeEscala2_}
	End Function


	<System.ComponentModel.Description("Configura o tempo de filtro em segundos (de 0-255) para todas as entradas analógicas."),
	  System.ComponentModel.Category("Entrada analógica")>
	Public Property Filtro() As UShort
		Get
			Return Filtro_
		End Get
		Set(ByVal Value As UShort)
			' The property takes a UShort but stores a Byte. With VB's default integer overflow
			' checks, a value above 255 throws OverflowException rather than being cut down.
			Filtro_ = CType(Value, Byte)
		End Set
	End Property

	<System.ComponentModel.Description("Configura o fundo de escala para entrada analógica 1."), _
	System.ComponentModel.Category("Entrada analógica")> _
	Public Property Fundo_de_escala_01() As UShort
		Get
			Return CType(FundoDeEscala1_, UShort)
		End Get
		Set(ByVal Value As UShort)
			FundoDeEscala1_ = Value
		End Set
	End Property

	<System.ComponentModel.Description("Configura o fundo de escala para entrada analógica 2."), _
	System.ComponentModel.Category("Entrada analógica")> _
	Public Property Fundo_de_escala_02() As UShort
		Get
			Return CType(FundoDeEscala2_, UShort)
		End Get
		Set(ByVal Value As UShort)
			FundoDeEscala2_ = Value
		End Set
	End Property

	<System.ComponentModel.Description("Configura o tipo da saída analógica 1."), _
	System.ComponentModel.Category("Saída analógica")> _
	Public Property Tipo_Saída_01() As modEnum.enuTipoSaidaAnalogica
		Get
			' The stored byte is cast back to the enum without any check, so a number that is not
			' a defined member still comes through as that number.
			Return CType(TipoSaida1_, modEnum.enuTipoSaidaAnalogica)
		End Get
		Set(ByVal Value As modEnum.enuTipoSaidaAnalogica)
			TipoSaida1_ = CType(Value, Byte)
		End Set
	End Property

	<System.ComponentModel.Description("Configura o tipo da saída analógica 2."), _
	System.ComponentModel.Category("Saída analógica")> _
	Public Property Tipo_Saída_02() As modEnum.enuTipoSaidaAnalogica
		Get
			Return CType(TipoSaida2_, modEnum.enuTipoSaidaAnalogica)
		End Get
		Set(ByVal Value As modEnum.enuTipoSaidaAnalogica)
			TipoSaida2_ = CType(Value, Byte)
		End Set
	End Property

	Public Sub New()
		' &HFFF is 4095, which is the default for both analog input full scales until they are
		' changed.
		Fundo_de_escala_01() = &HFFF
		Fundo_de_escala_02() = &HFFF
	End Sub
End Class
