' Describes a module with 20 digital inputs and no analog points. FEADs and ModoDAs each return a
' one-element UInt16 array holding 0, and Clone makes a shallow copy.
Imports System.Xml.Serialization
Imports System.Drawing.Design
<Serializable()> Public Class clsModuloED1
    Public Const Entradas_Digitais As Integer = 20
    Public Const Entradas_Analogicas As Integer = 0
    Public Const Saidas_Digitais As Integer = 0
    Public Const Saidas_Analogicas As Integer = 0
    Function ModoDAs() As Array
        Dim Numero_As(0 To 0) As UInt16
        Return Numero_As
    End Function

    Function FEADs() As Array
        Dim Numero_As(0 To 0) As UInt16
        Return Numero_As
    End Function

    Public Function Clone() As clsModuloED1
        Return DirectCast(Me. _
          MemberwiseClone, clsModuloED1)
    End Function
End Class
