' Holds the PC-side settings for talking to the controller: the controller address to program and
' the interfaces used for programming and for monitoring. Serial and Ethernet port objects are
' created with each instance. The interface choices are stored as Bytes and exposed as
' modEnum.enuInterface, and a private helper lists the serial port names found on the machine.
Imports System.xml.serialization
Imports System.io
Imports System.Drawing.Design
Imports System.ComponentModel

<Serializable()> Public Class clsPC
#Region "Alocação de Tags."
    Private Porta_ As Byte = 1
    Private Velocidade_ As modEnum.enuVelocidade = modEnum.enuVelocidade.BAUD_57600

    Private CPU_ As Byte = 1
    Dim Frame(0) As Byte
    ''' <summary>
    ''' Both interface fields are Bytes that start at 0, so the enuInterface values assigned through
    ''' the properties have to fit in 0–255.
    ''' </summary>
    Private InterfaceGravacao_ As Byte = 0
    Private InterfaceMonitoramento_ As Byte = 0
    '*****************************************

    Public PortaSerial As New clsCOMPC
    Public PortaEthernet As New clsEthernetPC

#End Region

#Region "Declaração de Propriedade"

    <Description("Endereço do CLP (0-255) que será programado."), Category("Comunicação com o CLP")> Property Endereco_CLP() As Byte
        Get
            Return CPU_
        End Get
        Set(ByVal value As Byte)
            CPU_ = value
        End Set
    End Property

    <Description("Interface de comunicação que será utilizada para a gravação do CLP."), Category("Comunicação com o CLP")> Property Interface_de_Gravação() As modEnum.enuInterface
        Get
            Return InterfaceGravacao_
        End Get
        Set(ByVal value As modEnum.enuInterface)
            InterfaceGravacao_ = value
        End Set
    End Property

    <Description("Interface de comunicação que será utilizada para o monitoramento do CLP."), Category("Comunicação com o CLP")> Property Interface_de_Monitoramento() As modEnum.enuInterface
        Get
            Return InterfaceMonitoramento_
        End Get
        Set(ByVal value As modEnum.enuInterface)
            InterfaceMonitoramento_ = value
        End Set
    End Property
#End Region

#Region "Métodos"
    Public Function Clone() As clsPC
        Return DirectCast(Me.MemberwiseClone, clsPC)
    End Function
    ''' <summary>
    ''' Joins the names from SerialPort.GetPortNames, putting two spaces before each one, so COM1
    ''' and COM3 give "  COM1  COM3". Concat starts unassigned, so when there are no ports the loop
    ''' never runs and Nothing is returned.
    ''' </summary>
    Private Function CarregaPortas() As String
        Dim Portas As Array = IO.Ports.SerialPort.GetPortNames
        Dim I As Integer
        Dim Concat As String

        For I = 0 To Portas.Length - 1
            Concat = Concat & "  " & Portas(I)
        Next
        Return Concat
    End Function
#End Region

#Region "Construtor"
    Public Sub New()

    End Sub
#End Region
End Class
