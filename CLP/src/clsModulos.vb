' Defines two digital modules with no settings, one with 16 digital inputs and one with 16 digital
' outputs. Both offer the same constants, ModoDAs, FEADs and Clone as the other module classes.
Option Explicit On

Imports System.Xml.Serialization

#Region "Módulo Entrada Digital 2"
<Serializable()> _
Public Class clsModuloED2

    Public Const Entradas_Digitais = 16
    Public Const Entradas_Analogicas = 0
    Public Const Saidas_Digitais = 0
    Public Const Saidas_Analogicas = 0

    ' Não há propriedades
#Region "Métodos"

    ''' <summary>
    ''' Dim A(0) creates a one-element array holding 0, not an empty array, so callers receive a
    ''' single zero. The other three methods here do the same.
    ''' </summary>
    Public Function ModoDAs() As System.Array

        Dim A(0) As UInt16
        Return A
    End Function

    Public Function FEADs() As System.Array

        Dim A(0) As UInt16
        Return A
    End Function
#End Region

    Public Function Clone() As clsModuloED2
        Return MemberwiseClone()
    End Function

End Class
#End Region

#Region "Módulo Saída Digital 2"
<Serializable()> _
Public Class clsModuloSD2

    Public Const Entradas_Digitais = 0
    Public Const Entradas_Analogicas = 0
    Public Const Saidas_Digitais = 16
    Public Const Saidas_Analogicas = 0

    ' Não há propriedades

#Region "Métodos"

    Public Function ModoDAs() As System.Array

        Dim A(0) As UInt16
        Return A
    End Function

    Public Function FEADs() As System.Array

        Dim A(0) As UInt16
        Return A
    End Function
#End Region

    Public Function Clone() As clsModuloSD2
        Return MemberwiseClone()
    End Function

End Class
#End Region
