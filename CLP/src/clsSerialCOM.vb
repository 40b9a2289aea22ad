' Holds one serial port's speed, protocol and address for a property grid, with the speed shown as
' a String through the ListaDeBaudRate converter. No field has an initializer, so a new instance
' has each enum at its zero value and address 0.
Imports System.Xml.Serialization
Imports System.ComponentModel

<Serializable()>
Public Class clsSerialCOM
#Region "Alocação de Tags."
    Private Velocidade_ As modEnum.enuVelocidade
    Private Protocolo_ As modEnum.enuPortocolo
    Private Endereco_ As Byte
#End Region
#Region "Declaração de Propriedade"
    <System.ComponentModel.TypeConverterAttribute(GetType(ListaDeBaudRate)), System.ComponentModel.Browsable(True), System.ComponentModel.Category("Geral"), System.ComponentModel.DisplayName("Velocidade"), System.ComponentModel.Description("Velocidade da comunicação.")> _
    Property Velocidade() As String
        Get
            ' Each listed speed is assigned to itself, so a get leaves the stored speed as it is.
            ' Unlisted values are returned as they are.
            Select Case Velocidade_
                Case enuVelocidade.BAUD_1200
                    Velocidade_ = enuVelocidade.BAUD_1200
                Case enuVelocidade.BAUD_4800
                    Velocidade_ = enuVelocidade.BAUD_4800
                Case enuVelocidade.BAUD_9600
                    Velocidade_ = enuVelocidade.BAUD_9600
                Case enuVelocidade.BAUD_19200
                    Velocidade_ = enuVelocidade.BAUD_19200
                Case enuVelocidade.BAUD_38400
                    Velocidade_ = enuVelocidade.BAUD_38400
                Case enuVelocidade.BAUD_57600
                    Velocidade_ = enuVelocidade.BAUD_57600
            End Select
            Return Velocidade_
        End Get
        Set(ByVal value As String)
            ' The incoming String is converted implicitly to enuVelocidade, so it must hold
            ' something that converts to that enum. The getter likewise hands back the enum
            ' converted to String.
            Velocidade_ = value
        End Set
    End Property
    <Description("Configura o tipo de protocolo de software da interface serial."), Category("Geral")> Property Protocolo() As enuPortocolo
        Get
            Return Protocolo_
        End Get
        Set(ByVal value As enuPortocolo)
            Protocolo_ = value
        End Set
    End Property
    <Description("Configura o endereço da interface serial."), Category("Geral")> Property Endereco() As Byte
        Get
            Return Endereco_
        End Get
        Set(ByVal value As Byte)
            Endereco_ = value
        End Set
    End Property
#End Region
#Region "Métodos"
    ''' <summary>
    ''' Every field is an enum or a Byte, so the shallow MemberwiseClone copy shares no state with
    ''' the original.
    ''' </summary>
    Public Function Clone() As clsSerialCOM
        Return DirectCast(Me. _
        MemberwiseClone, clsSerialCOM)
    End Function

#End Region
#Region "Construtor"
    Public Sub New()

    End Sub 'New
#End Region

End Class
