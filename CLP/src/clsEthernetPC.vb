Imports System.ComponentModel

''' <summary>
''' Endereço IP e porta TCP do CLP vistos pelo PC.
''' </summary>
<Serializable()>
Public Class clsEthernetPC
    Private IP_ As String = "127.0.0.1"
    ''' <summary>
    ''' As a UShort, the port is limited to 0 through 65535.
    ''' </summary>
    Private Porta_ As UShort = 502

    <Category("Geral"), Description("Endereço IP do CLP.")>
    Property strIP() As String
        Get
            Return IP_
        End Get
        Set(ByVal value As String)
            ' The text is stored as given, with no check that it is a valid address, and empty
            ' text is accepted too.
            IP_ = value
        End Set
    End Property

    <Category("Geral"), Description("Porta TCP do CLP.")>
    Property Porta() As UShort
        Get
            Return Porta_
        End Get
        Set(ByVal value As UShort)
            Porta_ = value
        End Set
    End Property

    Public Sub New()

    End Sub
End Class
