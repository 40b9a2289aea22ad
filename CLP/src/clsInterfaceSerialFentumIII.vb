''' <summary>
''' Holds the two-port serial configuration edited in a property grid. COM1 defaults to RS485 at
''' 57600, Modbus slave, address 1. COM2 defaults to RF at 9600. State lives in the public
''' underscore fields, and the properties only wrap them. The speed properties pair with
''' ListaDeBaudRate and convert between the dropdown string and the enuVelocidade field through an
''' integer. The XmlInclude attributes let XmlSerializer write clsRF and
''' clsInterfaceEthernetConnFlex objects when they sit in the Object-typed fields.
''' </summary>
<Serializable()> _
<Xml.Serialization.XmlInclude(GetType(clsRF))> _
<Xml.Serialization.XmlInclude(GetType(clsInterfaceEthernetConnFlex))> _
Public Class clsInterfaceSerialFentumIII

	''' <summary>
	''' This module declares no digital or analog points of its own.
	''' </summary>
	Public Const Entradas_Digitais As Integer = 0
	Public Const Entradas_Analogicas As Integer = 0
	Public Const Saidas_Digitais As Integer = 0
	Public Const Saidas_Analogicas As Integer = 0

	Public InterfaceCOM1_ As modEnum.enuInterface_Serial = modEnum.enuInterface_Serial.RS485
	Public Velocidade1_ As modEnum.enuVelocidade = modEnum.enuVelocidade.BAUD_57600
	Public Protocolo1_ As modEnum.enuPortocolo = modEnum.enuPortocolo.Modbus_Escravo
	Public Endereco1_ As Byte = 1

	Public InterfaceCOM2_ As modEnum.enuInterface_Serial_RF_ETH = modEnum.enuInterface_Serial_RF_ETH.RF
	Public Velocidade2_ As modEnum.enuVelocidade = modEnum.enuVelocidade.BAUD_9600
	Public Protocolo2_ As modEnum.enuPortocolo = modEnum.enuPortocolo.Modbus_Escravo
	Public Endereco2_ As Byte = 1

	Public InterfaceRF_ As New clsRF
	''' <summary>
	''' At construction this points to the same clsRF object as InterfaceRF_. Assigning a new object
	''' to either field later does not update the other.
	''' </summary>
	Public InterfaceRF As Object = InterfaceRF_

	''' <summary>
	''' Left as Nothing here. It is not linked to InterfaceEth_, which gets its own new object.
	''' </summary>
	Public InterfaceEth As Object
	Public InterfaceEth_ As New clsInterfaceEthernetFentumII

	<System.ComponentModel.Description("Configura o tipo de protocolo de hardware da interface serial da porta COM1."), _
		   System.ComponentModel.Category("COM1")> _
	Public Property InterfaceCOM1() As String
		Get
			' The setter below discards the value, so an edit in the grid changes nothing. Only a
			' direct write to InterfaceCOM1_ changes the interface.
			Return InterfaceCOM1_.ToString
		End Get
		Set(ByVal Value As String)
		End Set
	End Property

	<System.ComponentModel.Description("Configura o tipo de protocolo de hardware da interface serial da porta COM2."), _
   System.ComponentModel.Category("COM2")> _
	Public Property InterfaceCOM2() As String
		Get
			Return InterfaceCOM2_.ToString
		End Get
		Set(ByVal Value As String)
		End Set
	End Property

	<System.ComponentModel.TypeConverter(GetType(CLP.ListaDeBaudRate)), _
	  System.ComponentModel.Browsable(True), _
	  System.ComponentModel.Category("COM1"), _
	  System.ComponentModel.DisplayName("Velocidade COM1"), _
	  System.ComponentModel.Description("Velocidade da comunicação.")> _
	  Public Property VelocidadeCOM1() As String
		Get
			' A field that holds a small ordinal from 0 to 6 is rewritten to the matching named
			' member before conversion. For example, a stored 3 becomes BAUD_9600. Any other value
			' passes through unchanged. Reading the property can therefore modify Velocidade1_.
			Select Case Velocidade1_
				Case 0
					Velocidade1_ = modEnum.enuVelocidade.BAUD_1200
				Case 1
					Velocidade1_ = modEnum.enuVelocidade.BAUD_2400
				Case 2
					Velocidade1_ = modEnum.enuVelocidade.BAUD_4800
				Case 3
					Velocidade1_ = modEnum.enuVelocidade.BAUD_9600
				Case 4
					Velocidade1_ = modEnum.enuVelocidade.BAUD_19200
				Case 5
					Velocidade1_ = modEnum.enuVelocidade.BAUD_38400
				Case 6
					Velocidade1_ = modEnum.enuVelocidade.BAUD_57600
			End Select
			Return CStr(CInt(Velocidade1_))
		End Get
		Set(ByVal Value As String)
			' CInt parses the chosen text, so "19200" becomes 19200, which is cast to the enum
			' without checking that it is a defined member. A non-numeric string throws
			' InvalidCastException.
			Velocidade1_ = CType(CInt(Value), modEnum.enuVelocidade)
		End Set
	End Property

	<System.ComponentModel.Description("Configura o tipo de protocolo de software da interface serial."), _
		System.ComponentModel.Category("COM1")> _
	Public Property ProtocoloCOM1() As modEnum.enuPortocolo
		Get
			Return Protocolo1_
		End Get
		Set(ByVal Value As modEnum.enuPortocolo)
			Protocolo1_ = Value
		End Set
	End Property

	<System.ComponentModel.Description("Configura o endereço da interface serial."), _
		System.ComponentModel.Category("COM1")> _
	Public Property EnderecoCOM1() As Byte
		Get
			Return CType(Endereco1_, Byte)
		End Get
		Set(ByVal Value As Byte)
			Endereco1_ = Value
		End Set
	End Property

	<System.ComponentModel.TypeConverter(GetType(CLP.ListaDeBaudRate)), _
	  System.ComponentModel.Browsable(True), _
	  System.ComponentModel.Category("COM2"), _
	  System.ComponentModel.DisplayName("Velocidade COM2"), _
	  System.ComponentModel.Description("Velocidade da comunicação.")> _
	  Public Property VelocidadeCOM2() As String
		Get
			' Same ordinal-to-member rewrite as VelocidadeCOM1, applied to Velocidade2_.
			Select Case Velocidade2_
				Case 0
					Velocidade2_ = modEnum.enuVelocidade.BAUD_1200
				Case 1
					Velocidade2_ = modEnum.enuVelocidade.BAUD_2400
				Case 2
					Velocidade2_ = modEnum.enuVelocidade.BAUD_4800
				Case 3
					Velocidade2_ = modEnum.enuVelocidade.BAUD_9600
				Case 4
					Velocidade2_ = modEnum.enuVelocidade.BAUD_19200
				Case 5
					Velocidade2_ = modEnum.enuVelocidade.BAUD_38400
				Case 6
					Velocidade2_ = modEnum.enuVelocidade.BAUD_57600
			End Select
			Return CStr(CInt(Velocidade2_))
		End Get
		Set(ByVal Value As String)
			' Same parse and unchecked enum cast as the COM1 setter.
			Velocidade2_ = CType(CInt(Value), modEnum.enuVelocidade)
		End Set
	End Property

	<System.ComponentModel.Description("Configura o tipo de protocolo de software da interface serial."), _
		System.ComponentModel.Category("COM2")> _
	Public Property ProtocoloCOM2() As modEnum.enuPortocolo
		Get
			Return Protocolo2_
		End Get
		Set(ByVal Value As modEnum.enuPortocolo)
			Protocolo2_ = Value
		End Set
	End Property

	<System.ComponentModel.Description("Configura o endereço da interface serial."), _
		System.ComponentModel.Category("COM2")> _
	Public Property EnderecoCOM2() As Byte
		Get
			Return CType(Endereco2_, Byte)
		End Get
		Set(ByVal Value As Byte)
			Endereco2_ = Value
		End Set
	End Property

	Public Function Clone() As clsInterfaceSerialFentumIII
		' MemberwiseClone makes a shallow copy. The clone shares the clsRF and Ethernet objects
		' with the original, so changing them through one affects both. Enum and byte fields are
		' copied independently.
		Return MemberwiseClone()
	End Function


End Class
