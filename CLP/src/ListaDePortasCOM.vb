''' <summary>
''' Fills a property grid dropdown with the serial port names the computer reports at the moment the
''' list is asked for. It copies My.Computer.Ports.SerialPortNames into a new array on each call.
''' With no ports, Arr(-1) is an empty array, so the dropdown is empty. Because the list is
''' exclusive, only a port that is listed can be picked.
''' </summary>
Public Class ListaDePortasCOM
	Inherits System.ComponentModel.StringConverter

	Public Overrides Function GetStandardValues(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection
		Dim Arr(My.Computer.Ports.SerialPortNames.Count - 1) As String
		Dim I As Integer
		For I = 0 To My.Computer.Ports.SerialPortNames.Count - 1
			Arr(I) = My.Computer.Ports.SerialPortNames.Item(I)
		Next
		Return New System.ComponentModel.TypeConverter.StandardValuesCollection(Arr)
	End Function

	Public Overrides Function GetStandardValuesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
		Return True
	End Function
	Public Overrides Function GetStandardValuesExclusive(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
		Return True
	End Function

End Class
