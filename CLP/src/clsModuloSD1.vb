' Describes a module with 16 digital outputs and no other points. FEADs and ModoDAs return
' one-element arrays holding 0, and Clone makes a shallow copy.
Imports System.Xml.Serialization
<Serializable()> Public Class clsModuloSD1
    Public Const Entradas_Digitais As Integer = 0
    Public Const Entradas_Analogicas As Integer = 0
    Public Const Saidas_Digitais As Integer = 16
    Public Const Saidas_Analogicas As Integer = 0
    Function ModoDAs() As Array
        Dim Numero_As(0 To 0) As UInt16
        Return Numero_As
    End Function

    Function FEADs() As Array
        Dim Numero_As(0 To 0) As UInt16
        Return Numero_As
    End Function

    Public Function Clone() As clsModuloSD1
        Return DirectCast(Me. _
          MemberwiseClone, clsModuloSD1)
    End Function
End Class
