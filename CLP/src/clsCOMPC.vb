Imports System.ComponentModel

''' <summary>
''' Porta serial do PC usada para gravar e monitorar o CLP.
''' </summary>
<Serializable()>
Public Class clsCOMPC
    Private Porta_COM_ As String = ""
    Private Velocidade_ As modEnum.enuVelocidade = modEnum.enuVelocidade.BAUD_57600

    <TypeConverter(GetType(ListaDePortasCOM)), Category("Geral"), Description("Porta serial do PC.")>
    Property Porta_COM() As String
        Get
            Return Porta_COM_
        End Get
        Set(ByVal value As String)
            Porta_COM_ = value
        End Set
    End Property

    <TypeConverter(GetType(ListaDeBaudRate)), Category("Geral"), Description("Velocidade da comunicação.")>
    Property Velocidade() As String
        Get
            ' CInt yields the enum's numeric value, which becomes text on return; the setter below
            ' expects that same numeric form, not a member name.
            Return CInt(Velocidade_)
        End Get
        Set(ByVal value As String)
            ' The String is converted to the enum as a number, so text such as a member name
            ' raises InvalidCastException.
            Velocidade_ = value
        End Set
    End Property

    Public Sub New()

    End Sub
End Class
