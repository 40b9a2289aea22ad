' Drives a PLC over either a serial port or a TCP connection, using fixed eight-byte command
' frames and reporting each step in a status window. AbrirPortaSerial or AbrirPortaEthernet must
' succeed first, because that records which link is in use, and every send branches on that
' choice. Command methods fill a frame through ComandoEscrita or ComandoLeitura, which pass it to
' SendFrame. SendFrame writes the frame and then polls for the reply, feeding each byte to
' ByteRxEsc or ByteRxLeit while a form timer limits the wait. These methods and Timer_Tick share
' the reply counter, the expected and received frames and the timer, so exchanges must not
' overlap; a failed exchange is marked by &HFF in the first reply byte.
Imports System.IO.Ports
Imports System.Windows.Forms
Imports CLP.clsLeitura
Imports System.Runtime.InteropServices

Imports System.Net.Sockets

Public Class ProtocoloSerial

    Public Event FrameRecebido(ByVal Frame As Byte())
    ''' <summary>
    ''' Raised from Timer_Tick whenever a wait for a reply or an echo runs out before it completes.
    ''' </summary>
    Public Event ErroDeComunicacao()

    ''' <summary>
    ''' Expected reply frame for the exchange in progress; ByteRxEsc and ByteRxLeit compare incoming
    ''' bytes against it by position.
    ''' </summary>
    Private _FrameReceive As Byte()
    ''' <summary>
    ''' Reply bytes gathered so far, sized to match the expected frame; its first element is set to
    ''' &amp;HFF whenever the exchange fails.
    ''' </summary>
    Private FrameRx() As Byte
    ''' <summary>
    ''' Index of the next reply byte expected; it is reset to 0 on a mismatch, on a timeout and at
    ''' the start and end of each SendFrame.
    ''' </summary>
    Private Estado As Integer
    Private _ByteRx As Byte
    Private Leitura As Boolean

    Private BaudRates(9) As String
    Private BaudL(9) As String
    Private StopBitsDelays(9) As Byte
    Private InterfaceTimeouts(9) As Byte

    ''' <summary>
    ''' Status window shared by all operations; each step starts with ExibirStatus and is finished
    ''' with OpOk or OpErro, usually followed by FecharStatus.
    ''' </summary>
    Private frmStatus As New fmrRelatorioComm
    Private bufferTX As Byte() = New Byte(255) {}
    Private bufferRX As Byte() = New Byte(255) {}
    Private defaultBuffer As Byte() = New Byte(255) {}

    ''' <summary>
    ''' Replaced by a new client on each AbrirPortaEthernet call; FecharPorta checks Connected on
    ''' whichever instance is current.
    ''' </summary>
    Dim tcpClient As New System.Net.Sockets.TcpClient()
    Dim networkStream As System.Net.Sockets.NetworkStream

    Dim IP_ As String 'para controlar o IP
    Dim PortaEthernet_ As UInt16

    ''' <summary>
    ''' Link chosen by the last successful open; every send and read branches on it to pick the
    ''' SerialPort or the network stream.
    ''' </summary>
    Dim PortaUtilizada As modEnum.enuInterface

    ''' <summary>
    ''' Untyped property; the setter converts the value into a UInt16, so a number outside 0 to
    ''' 65535 raises an error that is shown in a message box, and the previous port is kept.
    ''' </summary>
    Public Property PortaEthernet

        Get
            PortaEthernet = PortaEthernet_
        End Get
        Set(ByVal Porta)
            Try
                PortaEthernet_ = Porta
            Catch
                MsgBox(Err.Description)
            End Try
        End Set

    End Property

    ''' <summary>
    ''' Kept as text and not checked until AbrirPortaEthernet tries to connect to it.
    ''' </summary>
    Public Property IPEthernet

        Get
            IPEthernet = IP_
        End Get
        Set(ByVal IP)
            Try
                IP_ = IP
            Catch
                MsgBox(Err.Description)
            End Try
        End Set

    End Property

    ''' <summary>
    ''' Reads and writes the SerialPort name directly; an exception from the port, such as changing
    ''' the name while it is open, is shown in a message box instead of being raised.
    ''' </summary>
    Public Property PortaSerial

        Get
            PortaSerial = SerialPort.PortName
        End Get
        Set(ByVal Porta)
            Try
                SerialPort.PortName = Porta
            Catch
                MsgBox(Err.Description)
            End Try
        End Set
    End Property

    ''' <summary>
    ''' Unlike the other setters, this one has no Try block, so a rate the port rejects raises its
    ''' error to the caller.
    ''' </summary>
    Public Property BaudRate

        Get
            BaudRate = SerialPort.BaudRate
        End Get
        Set(BR)
            SerialPort.BaudRate = BR
        End Set
    End Property

    ''' <summary>
    ''' Opens the SerialPort with its current name and rate. On failure the error text is written to
    ''' the status window with line breaks flattened, False is returned and PortaUtilizada stays
    ''' unchanged.
    ''' </summary>
    Public Function AbrirPortaSerial() As Boolean
        Try
            frmStatus.ExibirStatus("Abrindo porta serial " & SerialPort.PortName & "...")
            SerialPort.Open()
            PortaUtilizada = modEnum.enuInterface.Serial
            Return True
        Catch
            Dim errMSG As String = Err.Description.Replace(vbCrLf, " ")
            frmStatus.OpErro()
            frmStatus.NovaLinha(errMSG)
            frmStatus.FecharStatus(False, True)
            Return False
        End Try
    End Function

    Public Function AbrirPortaEthernet() As Boolean


        Try

            frmStatus.ExibirStatus("Estabelecendo conexão com " & IP_ & " ...")
            ' A new client is created each time, because a TcpClient that has been closed cannot
            ' connect again.
            tcpClient = New System.Net.Sockets.TcpClient()
            tcpClient.Connect(IP_, CInt(PortaEthernet_))
            networkStream = tcpClient.GetStream()
            ' Stream reads and writes give up after 3 s; these limits are separate from the Timer
            ' that bounds reply waits.
            networkStream.ReadTimeout = 3000
            networkStream.WriteTimeout = 3000


            ' Set only after the connection and stream exist, so a failed connect keeps the
            ' previous link choice.
            PortaUtilizada = modEnum.enuInterface.Ethernet

            Return True

        Catch
            Dim errMSG As String = Err.Description.Replace(vbCrLf, " ")
            frmStatus.OpErro()
            frmStatus.NovaLinha(errMSG)
            frmStatus.FecharStatus(False, True)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Closes whichever links are open. FecharStatus decides the first argument passed to the
    ''' window's FecharStatus after a clean close.
    ''' </summary>
    Public Sub FecharPorta(ByVal FecharStatus As Boolean)

        Try

            If SerialPort.IsOpen Then
                ' Empties the receive buffer before closing the port.
                Do
                    SerialPort.ReadExisting()
                Loop Until SerialPort.BytesToRead <= 0
                SerialPort.Close()
            End If

            If tcpClient.Connected() Then
                tcpClient.Client.Shutdown(SocketShutdown.Both)
                tcpClient.Client.Disconnect(True)
                tcpClient.Client.Close()
                tcpClient.Close()
            End If


            ' Reported even when no link was open.
            frmStatus.NovaLinha("Porta fechada.")
            If FecharStatus Then
                frmStatus.FecharStatus(True, False)
            Else
                frmStatus.FecharStatus(False, False)
            End If

        Catch
            Dim errMSG As String = Err.Description.Replace(vbCrLf, " ")
            frmStatus.OpErro()
            frmStatus.NovaLinha(errMSG)
            frmStatus.FecharStatus(False, True)

        End Try

    End Sub

    ''' <summary>
    ''' Sends the configuration bytes and then every byte of every IL frame, one at a time. It waits
    ''' up to 400 ms for each byte to be echoed back unchanged before sending the next. A running
    ''' XOR of all these bytes is sent last as a check byte. Any wrong echo, missing reply or
    ''' rejected check byte makes the result False.
    ''' </summary>
    Public Function EnviarProgama(ByVal EnderecoCPU As Byte, ByVal FramesIL As Collection, ByVal Configuracao As Byte(), ByVal FecharStatus As Boolean) As Boolean

        ' Left untyped so that the same Write and ReadByte calls bind at run time to either the
        ' SerialPort or the NetworkStream; the checks for pending data differ between the two, so
        ' those stay split by link.
        Dim portocom

        Dim i As Integer
        Dim FrameRead As Byte() = New Byte(0) {}
        Dim ByteEnviadoOk As Boolean
        ' Running XOR over every configuration and program byte, starting from 0; for example,
        ' configuration bytes &H12 and &H34 followed by program byte &H01 give &H12 Xor &H34 =
        ' &H26, then &H26 Xor &H01 = &H27.
        Dim BCC As Byte = &H0
        Dim ErroBCC As Boolean

        frmStatus.ExibirStatus("")

        If PortaUtilizada = modEnum.enuInterface.Serial Then
            portocom = SerialPort
        Else
            If PortaUtilizada = modEnum.enuInterface.Ethernet Then
                ' Both directions are needed because every byte sent is checked against its echo;
                ' if either one is missing, the client is closed and nothing is sent.
                If networkStream.CanWrite And networkStream.CanRead Then
                    portocom = networkStream
                Else
                    If Not networkStream.CanWrite Then
                        frmStatus.NovaLinha("Não é possível enviar dados para " & IP_)
                        frmStatus.OpErro()
                        tcpClient.Close()
                    Else
                        If Not networkStream.CanRead Then
                            frmStatus.NovaLinha("Não é possível ler dados de " & IP_)
                            frmStatus.OpErro()
                            tcpClient.Close()
                        End If
                    End If

                    Return False
                End If
            End If
        End If

        ' The PLC must first acknowledge the SendProg command before any configuration byte goes
        ' out.
        If IniciarTransfProg(EnderecoCPU, False) Then

            frmStatus.NovaLinha("Enviando arquivo de configuração...")

            ' Each byte is written alone so that its echo can be matched before the next one;
            ' Configuracao must not be Nothing, since its Length is read here.
            For i = 0 To Configuracao.Length - 1
                portocom.Write(Configuracao, i, 1)

                If PortaUtilizada = modEnum.enuInterface.Ethernet Then
                    portocom.flush()
                End If

                BCC = BCC Xor Configuracao(i)

                ' The timer restarts for every byte, so the 400 ms limit applies to each byte and
                ' not to the whole transfer; Timer_Tick disables it, which is how the loop below
                ' notices a timeout.
                Timer.Interval = 400
                Timer.Start()

                ByteEnviadoOk = False
                Do While Not ByteEnviadoOk And Timer.Enabled
                    ' Pumping messages is what lets the form timer's Tick run during this busy
                    ' wait; without it, a silent PLC would keep the loop spinning forever.
                    Application.DoEvents()

                    If PortaUtilizada = modEnum.enuInterface.Serial Then
                        ' A nonzero count converts to True, so this tests for at least one pending
                        ' byte.
                        If portocom.BytesToRead Then
                            ' A byte that differs from the one just sent aborts the whole transfer
                            ' at once; nothing is retried.
                            If CByte(portocom.ReadByte) = Configuracao(i) Then
                                ByteEnviadoOk = True
                            Else
                                frmStatus.NovaLinha("Erro de comunicação. A resposta do CLP está incorreta.")
                                frmStatus.OpErro()
                                frmStatus.FecharStatus(False, True)
                                Timer.Enabled = False
                                GoTo ErrorCom
                            End If
                        End If
                    Else
                        If PortaUtilizada = modEnum.enuInterface.Ethernet Then

                            If portocom.DataAvailable Then

                                If CByte(portocom.ReadByte()) = Configuracao(i) Then
                                    ByteEnviadoOk = True
                                Else
                                    frmStatus.NovaLinha("Erro de comunicação. A resposta do CLP está incorreta.")
                                    frmStatus.OpErro()
                                    frmStatus.FecharStatus(False, True)
                                    Timer.Enabled = False
                                    GoTo ErrorCom
                                End If

                            End If

                        End If

                    End If


                Loop
                ' A timer that is still enabled means the loop ended because the echo matched; a
                ' disabled one means Timer_Tick fired first.
                If Not Timer.Enabled Then
                    frmStatus.NovaLinha("Erro de comunicação. Sem resposta do CLP.")
                    frmStatus.OpErro()
                    frmStatus.FecharStatus(False, True)
                    EnviarProgama = False
                    GoTo ErrorCom
                End If

                Timer.Enabled = False

            Next

            frmStatus.OpOk()
            frmStatus.NovaLinha("Enviando programa...")
            Application.DoEvents()

            Dim FrameIL As Collection
            Dim byteIL As Byte

            ' FramesIL is a Collection of Collections, and each inner item is converted to Byte.
            ' Frame boundaries are not marked on the link, so the bytes go out as one continuous
            ' stream.
            For Each FrameIL In FramesIL

                For Each byteIL In FrameIL

                    ' The one-element FrameRead array serves as the write buffer, because Write
                    ' takes an array, an offset and a count.
                    FrameRead(0) = byteIL
                    portocom.Write(FrameRead, 0, 1)
                    If PortaUtilizada = modEnum.enuInterface.Ethernet Then
                        portocom.flush()
                    End If
                    BCC = BCC Xor byteIL

                    Timer.Interval = 400
                    Timer.Start()

                    ByteEnviadoOk = False
                    Do While Not ByteEnviadoOk And Timer.Enabled
                        Application.DoEvents()

                        If PortaUtilizada = modEnum.enuInterface.Serial Then
                            If portocom.BytesToRead Then
                                If CByte(portocom.ReadByte) = FrameRead(0) Then
                                    ByteEnviadoOk = True
                                Else
                                    frmStatus.NovaLinha("Erro de comunicação. A resposta do CLP está incorreta.")
                                    frmStatus.OpErro()
                                    frmStatus.FecharStatus(False, True)
                                    Timer.Enabled = False
                                    GoTo ErrorCom
                                End If
                            End If
                        Else
                            If PortaUtilizada = modEnum.enuInterface.Ethernet Then
                                If portocom.DataAvailable Then
                                    If CByte(portocom.ReadByte()) = FrameRead(0) Then
                                        ByteEnviadoOk = True
                                    Else
                                        frmStatus.NovaLinha("Erro de comunicação. A resposta do CLP está incorreta.")
                                        frmStatus.OpErro()
                                        frmStatus.FecharStatus(False, True)
                                        Timer.Enabled = False
                                        GoTo ErrorCom
                                    End If
                                End If
                            End If
                        End If
                    Loop
                    If Not Timer.Enabled Then
                        frmStatus.NovaLinha("Erro de comunicação. Sem resposta do CLP.")
                        frmStatus.OpErro()
                        frmStatus.FecharStatus(False, True)
                        EnviarProgama = False
                        GoTo ErrorCom
                    End If

                    Timer.Enabled = False

                Next

            Next

            ' The check byte goes out last and is not compared with an echo; the PLC must answer
            ' &HFA, and any other byte counts as a checksum error.
            FrameRead(0) = BCC
            portocom.Write(FrameRead, 0, 1)
            If PortaUtilizada = modEnum.enuInterface.Ethernet Then
                portocom.flush()
            End If
            Timer.Interval = 400
            Timer.Start()
            ByteEnviadoOk = False

            Do While Not ByteEnviadoOk And Timer.Enabled
                Application.DoEvents()

                If PortaUtilizada = modEnum.enuInterface.Serial Then
                    If portocom.BytesToRead Then
                        ' A wrong answer disables the timer here and sets ErroBCC, so the check
                        ' after the loop can tell a checksum rejection from a timeout.
                        If CByte(portocom.ReadByte) = &HFA Then
                            ByteEnviadoOk = True
                        Else
                            Timer.Enabled = False
                            ErroBCC = True
                        End If
                    End If
                Else
                    If PortaUtilizada = modEnum.enuInterface.Ethernet Then
                        If portocom.DataAvailable Then
                            If CByte(portocom.ReadByte()) = &HFA Then
                                ByteEnviadoOk = True
                            Else
                                Timer.Enabled = False
                                ErroBCC = True
                            End If
                        End If
                    End If
                End If
            Loop

            If Not Timer.Enabled Then
                If ErroBCC Then
                    frmStatus.NovaLinha("Erro de comunicação. Erro de CHECKSUM.")
                    frmStatus.OpErro()
                    frmStatus.FecharStatus(False, True)
                Else
                    frmStatus.NovaLinha("Erro de comunicação serial. Sem resposta do CLP.")
                    frmStatus.OpErro()
                    frmStatus.FecharStatus(False, True)
                End If
                EnviarProgama = False
            Else
                Timer.Enabled = False
                frmStatus.NovaLinha("Configuração e programa enviados com sucesso ao CLP!")
                frmStatus.OpOk()
                ' On success, FecharStatus is called only when the caller asks for it.
                If FecharStatus Then
                    frmStatus.FecharStatus(True, False)
                End If
                EnviarProgama = True
            End If

        Else

            ' Reached when SendProg was not acknowledged; IniciarTransfProg has already marked the
            ' status step as an error.
            EnviarProgama = False

        End If

' Reached by GoTo after a timeout or a wrong echo; the result is False.
ErrorCom:

    End Function

    ''' <summary>
    ''' Sends SendProg with two zero data bytes and treats any reply longer than one byte as an
    ''' acknowledgement. On failure the step is marked as an error, but the window is not closed
    ''' here.
    ''' </summary>
    Public Function IniciarTransfProg(ByVal EnderecoCPU As Byte, ByVal FecharStatus As Boolean) As Boolean

        Dim data(1) As Byte
        frmStatus.ExibirStatus("Iniciando protocolo de transferência...")
        If ComandoEscrita(EnderecoCPU, modEnum.enuProtocolo.SendProg, data, 400).Length > 1 Then
            frmStatus.OpOk()
            If FecharStatus Then
                frmStatus.FecharStatus(True, False)
            End If
            IniciarTransfProg = True
        Else
            frmStatus.OpErro()
            Return False
        End If

    End Function

    ''' <summary>
    ''' Sends bits 8 to 15 and bits 0 to 7 of NumeroBytes in data(0) and data(1), which
    ''' ComandoEscrita places in frame positions 4 and 5; for 70000, 70000 \ 256 = 273, 273 And 255
    ''' = &amp;H11, and 70000 And 255 = &amp;H70.
    ''' </summary>
    Public Function BytesBaixosDoPrograma(ByVal EnderecoCPU As Byte, ByVal NumeroBytes As Integer, ByVal FecharStatus As Boolean) As Boolean

        ' Four elements are allocated, but ComandoEscrita reads only the first two.
        Dim data(3) As Byte
        data(0) = CInt((NumeroBytes \ 256) And 255)
        data(1) = CInt(NumeroBytes And 255)


        frmStatus.ExibirStatus("Enviando tamanho do programa...")
        If ComandoEscrita(EnderecoCPU, modEnum.enuProtocolo.BytesProgL, data, 400).Length > 1 Then
            frmStatus.OpOk()
            If FecharStatus Then
                frmStatus.FecharStatus(True, False)
            End If
            BytesBaixosDoPrograma = True
        Else
            frmStatus.OpErro()
            Return False
        End If

    End Function

    ''' <summary>
    ''' Companion to BytesBaixosDoPrograma that carries bits 24 to 31 and 16 to 23; for 70000, 70000
    ''' \ 16777216 = 0 and (70000 \ 65536) And 255 = 1. It shows no status step of its own.
    ''' </summary>
    Public Function BytesAltosDoPrograma(ByVal EnderecoCPU As Byte, ByVal NumeroBytes As Integer, ByVal FecharStatus As Boolean) As Boolean

        Dim data(3) As Byte
        data(0) = CInt(NumeroBytes \ 16777216)
        data(1) = CInt((NumeroBytes \ 65536) And 255)

        If ComandoEscrita(EnderecoCPU, modEnum.enuProtocolo.BytesProgH, data, 400).Length > 1 Then
            BytesAltosDoPrograma = True
        Else
            frmStatus.OpErro()
            Return False
        End If
    End Function

    ''' <summary>
    ''' Sends ToStop with zero data; on failure the status window is marked and closed before False
    ''' is returned.
    ''' </summary>
    Public Function CLPToStop(ByVal EnderecoCPU As Byte, ByVal FecharStatus As Boolean) As Boolean

        Dim data(1) As Byte
        frmStatus.ExibirStatus("Enviando comando stop...")
        If ComandoEscrita(EnderecoCPU, modEnum.enuProtocolo.ToStop, data, 400).Length > 1 Then
            frmStatus.OpOk()
            If FecharStatus Then
                frmStatus.FecharStatus(True, False)
            End If
            CLPToStop = True
        Else
            frmStatus.OpErro()
            frmStatus.FecharStatus(False, True)
            Return False
        End If

    End Function

    ''' <summary>
    ''' Same exchange as CLPToStop, with the ToRun function code.
    ''' </summary>
    Public Function CLPToRun(ByVal EnderecoCPU As Byte, ByVal FecharStatus As Boolean) As Boolean

        Dim data(1) As Byte
        frmStatus.ExibirStatus("Enviando comando run...")
        If ComandoEscrita(EnderecoCPU, modEnum.enuProtocolo.ToRun, data, 400).Length > 1 Then
            frmStatus.OpOk()
            If FecharStatus Then
                frmStatus.FecharStatus(True, False)
            End If
            CLPToRun = True
        Else
            frmStatus.OpErro()
            frmStatus.FecharStatus(False, True)
            Return False
        End If

    End Function

    ''' <summary>
    ''' Allows 20 s for the reply, instead of the 400 ms used by most other commands.
    ''' </summary>
    Public Function ApagaFlash(ByVal EnderecoCpu As Byte, ByVal FecharStatus As Boolean) As Boolean

        Dim data(1) As Byte
        frmStatus.ExibirStatus("Apagando Flash...")
        If ComandoEscrita(EnderecoCpu, modEnum.enuProtocolo.ApagaFlash, data, 20000).Length > 1 Then
            frmStatus.OpOk()
            If FecharStatus Then
                frmStatus.FecharStatus(True, False)
            End If
            ApagaFlash = True
        Else
            frmStatus.OpErro()
            frmStatus.FecharStatus(False, True)
            Return False
        End If

    End Function

    ''' <summary>
    ''' Seconds go in frame position 4 and minutes in position 5; both are sent as given, without
    ''' range checks.
    ''' </summary>
    Public Function EnviaSegMin(ByVal EnderecoCpu As Byte, ByVal Segundo As Byte, ByVal Minuto As Byte, ByVal FecharStatus As Boolean) As Boolean

        Dim data(1) As Byte
        data(0) = Segundo
        data(1) = Minuto

        frmStatus.ExibirStatus("Enviando minutos e segundos...")
        If ComandoEscrita(EnderecoCpu, modEnum.enuProtocolo.SegundoMinuto, data, 400).Length > 1 Then
            frmStatus.OpOk()
            If FecharStatus Then
                frmStatus.FecharStatus(True, False)
            End If
            EnviaSegMin = True
        Else
            frmStatus.OpErro()
            frmStatus.FecharStatus(False, True)
            Return False
        End If

    End Function

    ''' <summary>
    ''' Hour goes in position 4 and day of week in position 5, in the same exchange as EnviaSegMin.
    ''' </summary>
    Public Function EnviaHoraDiaSemana(ByVal EnderecoCpu As Byte, ByVal Hora As Byte, ByVal DiaSemana As Byte, ByVal FecharStatus As Boolean) As Boolean

        Dim data(1) As Byte
        data(0) = Hora
        data(1) = DiaSemana

        frmStatus.ExibirStatus("Enviando hora e dia da semana...")
        If ComandoEscrita(EnderecoCpu, modEnum.enuProtocolo.HoraDiaSemana, data, 400).Length > 1 Then
            frmStatus.OpOk()
            If FecharStatus Then
                frmStatus.FecharStatus(True, False)
            End If
            EnviaHoraDiaSemana = True
        Else
            frmStatus.OpErro()
            frmStatus.FecharStatus(False, True)
            Return False
        End If

    End Function

    ''' <summary>
    ''' Day goes in position 4 and month in position 5.
    ''' </summary>
    Public Function EnviaDiaMes(ByVal EnderecoCpu As Byte, ByVal Dia As Byte, ByVal Mes As Byte, ByVal FecharStatus As Boolean) As Boolean

        Dim data(1) As Byte
        data(0) = Dia
        data(1) = Mes

        frmStatus.ExibirStatus("Enviando dia e mês...")
        If ComandoEscrita(EnderecoCpu, modEnum.enuProtocolo.DiaMes, data, 400).Length > 1 Then
            frmStatus.OpOk()
            If FecharStatus Then
                frmStatus.FecharStatus(True, False)
            End If
            EnviaDiaMes = True
        Else
            frmStatus.OpErro()
            frmStatus.FecharStatus(False, True)
            Return False
        End If

    End Function

    ''' <summary>
    ''' Splits the year into a high byte in position 4 and a low byte in position 5; for Ano = 300,
    ''' 300 \ 256 = 1 and 300 And 255 = 44. A value of 65536 or more makes the high byte exceed 255
    ''' and raises an overflow.
    ''' </summary>
    Public Function EnviaAno(ByVal EnderecoCpu As Byte, ByVal Ano As Integer, ByVal FecharStatus As Boolean) As Boolean

        Dim data(1) As Byte
        data(0) = CInt(Ano \ 256)
        data(1) = CInt(Ano And 255)

        frmStatus.ExibirStatus("Enviando ano...")
        If ComandoEscrita(EnderecoCpu, modEnum.enuProtocolo.Ano, data, 400).Length > 1 Then
            frmStatus.OpOk()
            If FecharStatus Then
                frmStatus.FecharStatus(True, False)
            End If
            EnviaAno = True
        Else
            frmStatus.OpErro()
            frmStatus.FecharStatus(False, True)
            Return False
        End If

    End Function

    ''' <summary>
    ''' Reads the TipoCPU value: reply position 5 becomes Leit.Valor(0), and Erro is set when the
    ''' read fails. Both outcomes mark and close the status step, and FecharStatus chooses the first
    ''' argument passed to the window.
    ''' </summary>
    Public Function LeTipoCLP(ByVal EnderecoCPU As Byte, ByVal FecharStatus As Boolean) As clsLeitura

        Dim Leit As New clsLeitura
        Dim Data() As Byte
        frmStatus.ExibirStatus("Lendo modelo do CLP...")
        Data = ComandoLeitura(EnderecoCPU, modEnum.enuProtocolo.TipoCPU, 400)

        ' A length of 1 or a first byte of &HFF both mean the exchange failed, so Data(5) is read
        ' only from a full eight-byte reply.
        If (Data.Length > 1) And (Data(0) <> &HFF) Then
            ReDim Leit.Valor(1)
            Leit.Valor(0) = Data(5)
        Else
            Leit.Erro = True
        End If

        If FecharStatus Then
            If Leit.Erro Then
                frmStatus.OpErro()
                frmStatus.FecharStatus(True, True)
            Else
                frmStatus.OpOk()
                frmStatus.FecharStatus(True, False)
                Application.DoEvents()
            End If
        Else
            If Leit.Erro Then
                frmStatus.OpErro()
                frmStatus.FecharStatus(False, True)
            Else
                frmStatus.OpOk()
                frmStatus.FecharStatus(False, False)
                Application.DoEvents()
            End If
        End If

        Return Leit

    End Function

    ''' <summary>
    ''' Allows 10 s for the reply; with no FecharStatus parameter, it closes the window on both
    ''' outcomes.
    ''' </summary>
    Public Function ConfiguraRF(ByVal EnderecoCPU As Byte) As Boolean

        Dim data(1) As Byte
        frmStatus.ExibirStatus("Configurando RF...")
        If ComandoEscrita(EnderecoCPU, modEnum.enuProtocolo.ConfiguraRF, data, 10000).Length > 1 Then
            frmStatus.OpOk()
            frmStatus.FecharStatus(True, False)
            ConfiguraRF = True
        Else
            frmStatus.OpErro()
            frmStatus.FecharStatus(False, True)
            Return False
        End If

    End Function

    ''' <summary>
    ''' Writes FrameSend in one call. When more than one reply byte is expected, it polls for up to
    ''' Timeout ms and passes each received byte to ByteRxLeit for reads or ByteRxEsc for writes.
    ''' The result is FrameRx, filled position by position. Its first byte is &amp;HFF if the link
    ''' could not be used, the timer ran out, a write reply did not match or an exception occurred.
    ''' </summary>
    Private Function SendFrame(ByVal FrameSend As Byte(), ByVal FrameReceive As Byte(), ByVal Leitura As Boolean, ByVal Timeout As Integer) As Array

        ''ESTA ROTINA É RESPONSÁVEL POR ENVIAR E RECEBER UM FRAME PELA SERIAL OU PELA ETHERNET
        Dim portocom
        On Error GoTo ErroConexao

        ' FrameRx is resized to the expected length so that the handlers can store each byte at
        ' the index given by Estado.
        ReDim FrameRx(FrameReceive.Length - 1)
        _FrameReceive = FrameReceive
        Estado = 0

        If PortaUtilizada = modEnum.enuInterface.Serial Then
            portocom = SerialPort
        Else
            If PortaUtilizada = modEnum.enuInterface.Ethernet Then
                If networkStream.CanWrite And networkStream.CanRead Then
                    portocom = networkStream
                Else
                    If Not networkStream.CanWrite Then
                        MsgBox("Não é possível enviar dados para " & IP_)
                        tcpClient.Close()
                    Else
                        If Not networkStream.CanRead Then
                            MsgBox("Não é possivel ler dados de " & IP_)
                            tcpClient.Close()
                        End If
                    End If

                    ' &HFF in the first position is the failure mark that callers test.
                    FrameRx(0) = &HFF
                    SendFrame = FrameRx
                    Exit Function
                End If
            End If
        End If

        portocom.Write(FrameSend, 0, FrameSend.Length)
        If PortaUtilizada = modEnum.enuInterface.Ethernet Then
            portocom.flush()
        End If

        If _FrameReceive.Length > 1 Then

            Estado = 0
            Timer.Interval = Timeout
            Timer.Start()
            ' Preset to the failure mark; a valid reply overwrites it with &H64 when its first
            ' byte is accepted.
            FrameRx(0) = &HFF
            ' The loop ends when all expected bytes have been accepted, or when the timer is
            ' disabled by Timer_Tick or by ByteRxEsc after a mismatch.
            Do While Estado < _FrameReceive.Length And Timer.Enabled

                Application.DoEvents()

                If PortaUtilizada = modEnum.enuInterface.Serial Then

                    If portocom.BytesToRead Then
                        _ByteRx = portocom.ReadByte
                        If Leitura Then
                            ByteRxLeit(_ByteRx)
                        Else
                            ByteRxEsc(_ByteRx)
                        End If
                    End If
                Else
                    If PortaUtilizada = modEnum.enuInterface.Ethernet Then

                        If portocom.DataAvailable Then
                            _ByteRx = portocom.ReadByte()
                            If Leitura Then
                                ByteRxLeit(_ByteRx)
                            Else
                                ByteRxEsc(_ByteRx)
                            End If
                        End If

                    End If
                End If

            Loop
            ' Bytes still arriving after the frame are discarded so they cannot be taken as the
            ' start of the next reply.
            If PortaUtilizada = modEnum.enuInterface.Serial Then
                portocom.ReadExisting()
            Else
                If PortaUtilizada = modEnum.enuInterface.Ethernet Then
                    networkStream.Flush()
                    Do While networkStream.DataAvailable
                        networkStream.ReadByte()
                    Loop
                End If
            End If
            ' A disabled timer means the wait ended without a complete frame, so the result is
            ' marked as failed even if some bytes were stored.
            If Not Timer.Enabled Then FrameRx(0) = &HFF
            Timer.Enabled = False

            SendFrame = FrameRx
        End If



        Estado = 0

        Exit Function

' On any exception the message is shown and the reply is marked as failed with &HFF.
ErroConexao:
        MsgBox(Err.Description, , "Erro de conexão")
        FrameRx(0) = &HFF
        SendFrame = FrameRx

    End Function


    ''' <summary>
    ''' Write replies must match the expected frame exactly. The first wrong byte stops the timer,
    ''' which ends SendFrame's loop and marks the exchange as failed instead of waiting for the
    ''' frame to line up again.
    ''' </summary>
    Public Sub ByteRxEsc(ByVal _Byte As Byte)

        If _Byte = _FrameReceive(Estado) Then
            FrameRx(Estado) = _Byte
            Estado += 1
        Else
            Estado = 0
            Timer.Enabled = False
            Timer.Stop()
        End If

    End Sub

    ''' <summary>
    ''' Read replies are checked only at positions 0 to 3 and 6 to 7, while positions 4 and 5 are
    ''' stored as received and carry the value read. A header mismatch restarts at position 0 and
    ''' keeps waiting, so stray bytes before the header are skipped until the timeout.
    ''' </summary>
    Public Sub ByteRxLeit(ByVal _Byte As Byte)

        'resposta da leitura é //64 //aa //Endereço da CPU //Função //Número de bytes //.... Dados são enviados variando o número de bytes // //BCC baixo //BCC alto 
        Select Case Estado

            Case Is < 4
                If _Byte = _FrameReceive(Estado) Then
                    FrameRx(Estado) = _Byte
                    Estado += 1
                Else
                    Estado = 0
                End If

            Case 6, 7
                If _Byte = _FrameReceive(Estado) Then
                    FrameRx(Estado) = _Byte
                    Estado += 1
                Else
                    ' A bad trailer also restarts at position 0, so a complete frame must then
                    ' arrive again before the timer runs out.
                    MsgBox("Erro de CRC")
                    Estado = 0
                End If

            Case Else
                FrameRx(Estado) = _Byte
                Estado += 1

        End Select

    End Sub

    ''' <summary>
    ''' Fires only when an enabled wait's interval elapses. Disabling the timer here is what the
    ''' polling loops test to detect a timeout, and listeners are told through ErroDeComunicacao.
    ''' </summary>
    Private Sub Timer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer.Tick

        Timer.Enabled = False
        Timer.Stop()
        Estado = 0
        RaiseEvent ErroDeComunicacao()

    End Sub

    ''' <summary>
    ''' Builds the write frame: &amp;H64 &amp;HAA, address, function, two data bytes and the fixed
    ''' trailer &amp;HCA &amp;HCC. The PLC must answer with the same header, data bytes 0 and 1 and
    ''' the same trailer. EnderecoCPU and each Data element must fit in a Byte, and Data needs at
    ''' least two elements.
    ''' </summary>
    Public Function ComandoEscrita(ByVal EnderecoCPU As Integer, ByVal Funcao As modEnum.enuProtocolo, ByVal Data As Array, ByVal Timeout As Integer) As Array


        Dim Frame(7) As Byte
        Dim FrameR(7) As Byte

        'frame 64 aa Endrço_CPU Funço Lsb Msb Ck_Hi Ck_Lo
        Frame(0) = &H64
        Frame(1) = &HAA
        Frame(2) = EnderecoCPU
        Frame(3) = Funcao
        Frame(4) = Data(0) 'primeiro byte pode ser LSB do tamanho
        Frame(5) = Data(1) 'segundo byte pode ser MSB do tamanho
        Frame(6) = &HCA
        Frame(7) = &HCC

        'frame de resposta 64 aa Endrço_CPU Funço X X Ck_Hi Ck_Lo
        FrameR(0) = &H64
        FrameR(1) = &HAA
        FrameR(2) = EnderecoCPU
        FrameR(3) = Funcao
        FrameR(4) = 0
        FrameR(5) = 1
        FrameR(6) = &HCA
        FrameR(7) = &HCC

        Leitura = False

        FrameR = SendFrame(Frame, FrameR, False, Timeout)

        ' A failed exchange is shrunk to a single element, so callers can test Length > 1 instead
        ' of inspecting bytes.
        If FrameR(0) = &HFF Then ReDim FrameR(0)

        Return FrameR


    End Function

    ''' <summary>
    ''' Sends the function with zero data and accepts any two bytes in reply positions 4 and 5; the
    ''' result is the whole eight-byte reply, or a single element on failure.
    ''' </summary>
    Public Function ComandoLeitura(ByVal EnderecoCPU As Byte, ByVal Funcao As modEnum.enuProtocolo, ByVal Timeout As Integer) As Array

        Dim Frame(7) As Byte
        Dim FrameR(7) As Byte
        'frame 64 aa Endrço_CPU Funço Lsb Msb Ck_Hi Ck_Lo
        Frame(0) = &H64
        Frame(1) = &HAA
        Frame(2) = EnderecoCPU
        Frame(3) = Funcao
        Frame(4) = 0
        Frame(5) = 0
        Frame(6) = &HCA
        Frame(7) = &HCC

        'frame de resposta 64 aa Endrço_CPU Funço X X Ck_Hi Ck_Lo
        FrameR(0) = &H64
        FrameR(1) = &HAA
        FrameR(2) = EnderecoCPU
        FrameR(3) = Funcao
        FrameR(4) = 0
        FrameR(5) = 0
        FrameR(6) = &HCA
        FrameR(7) = &HCC

        Leitura = True

        Dim DataR() As Byte
        DataR = SendFrame(Frame, FrameR, True, Timeout)

        If DataR(0) = &HFF Then
            ReDim DataR(0)
            FrameR(0) = &HFF
        End If

        Return DataR

    End Function

    ''' <summary>
    ''' Computes a 16-bit CRC with the reflected polynomial &amp;HA001, starting from &amp;HFFFF,
    ''' over all but the last two bytes of Data, with six shift steps per byte. For a three-byte
    ''' array starting with &amp;H01, &amp;HFFFF Xor 1 = &amp;HFFFE, and the six steps give
    ''' &amp;H7FFF, &amp;H9FFE, &amp;H4FFF, &amp;H87FE, &amp;H43FF and &amp;H81FE.
    ''' </summary>
    Public Function CRC16(ByVal Data As Array) As UInt16

        Dim i As Byte
        Dim j As Short
        Dim crc16temp As UInt16 = &HFFFF
        For i = 0 To Data.Length - 3
            crc16temp = crc16temp Xor Data(i)
            For j = 0 To 5
                ' When the low bit is set, the shifted value is combined with &HA001; otherwise it
                ' is only shifted.
                If (crc16temp And &H1) = 1 Then
                    crc16temp = crc16temp >> 1
                    crc16temp = crc16temp Xor &HA001
                Else
                    crc16temp = crc16temp >> 1
                End If
            Next
        Next

        CRC16 = crc16temp

    End Function

End Class
