''' <summary>
''' Offers a fixed list of six baud rates, from 2400 to 57600, as strings for a property grid
''' dropdown. Because the list is marked exclusive, the grid accepts only these entries. The
''' VelocidadeCOM1 and VelocidadeCOM2 properties of clsInterfaceSerialFentumIII use this list.
''' </summary>
Public Class ListaDeBaudRate
	Inherits System.ComponentModel.StringConverter

	Public Overrides Function GetStandardValues(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection
		Dim Arr(5) As String
		Arr(0) = CStr(2400)
		Arr(1) = CStr(4800)
		Arr(2) = CStr(9600)
		Arr(3) = CStr(19200)
		Arr(4) = CStr(38400)
		Arr(5) = CStr(57600)
		Return New System.ComponentModel.TypeConverter.StandardValuesCollection(Arr)
	End Function

	Public Overrides Function GetStandardValuesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
		Return True
	End Function
	Public Overrides Function GetStandardValuesExclusive(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
		Return True
	End Function

End Class
