Imports System.Reflection

''' <summary>
''' [plc] The PLC commands of the main window against the stand-in PLC over Ethernet.
''' </summary>
Public Class CLPTests

    ''' <summary>
    ''' Opens the main window with the PC link on Ethernet, 127.0.0.1 and the given port.
    ''' </summary>
    Private Function Abrir(ByVal Porta As Integer) As LadderAlravia.frmPrincipal
        Mensagens.Clear()
        Dim Janela = AbrirJanelaPrincipal()
        ' Campo reads the window's private Config field; changing it in place points the PLC
        ' commands at the local port.
        Dim Config As clsConfiguracoes = Campo(Janela, "Config")
        Config.PC.Interface_de_Gravação = enuInterface.Ethernet
        Config.PC.PortaEthernet.strIP = "127.0.0.1"
        Config.PC.PortaEthernet.Porta = Porta
        Return Janela
    End Function

    Private Sub Simbolo(ByVal Grid As Ladder.Ladder, ByVal Col As Short, ByVal Lin As Short, ByVal Tipo As enuTipo_de_simbolo, ByVal Classe As enuClasse_do_simbolo, ByVal Valor As String)
        Grid.Seleciona_Simbolo(Col, Lin)
        Grid.Novo_Simbolo(Tipo, Classe)
        ' Operand 1 of the new symbol takes the address or routine name, such as ED1 for a contact
        ' or Motor for a CAL block.
        Grid.Simbolos(Col, Lin).Operandos(1).Valor = Valor
    End Sub

    Private Function Relatorio(ByVal Janela As LadderAlravia.frmPrincipal) As Form
        ' The log form is read by reflection from the private frmStatus field of ProtocoloSerial1.
        Return Janela.ProtocoloSerial1.GetType().GetField("frmStatus", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Janela.ProtocoloSerial1)
    End Function

    ''' <summary>
    ''' The lines of the communication log (fmrRelatorioComm) of the PLC link.
    ''' </summary>
    Private Function Log(ByVal Janela As LadderAlravia.frmPrincipal) As String()
        ' Takes the first control named TextBox1 anywhere in the log form; if the form has none,
        ' indexing the empty result throws.
        Return CType(Relatorio(Janela).Controls.Find("TextBox1", True)(0), TextBoxBase).Lines
    End Function

    Private Function Titulos() As IEnumerable(Of String)
        ' Each message is cut to the text before its first colon, its title; a message with no
        ' colon makes Substring throw.
        Return Mensagens.Select(Function(M) M.Substring(0, M.IndexOf(":")))
    End Function

    <Fact>
    Public Sub Gravar_leaves_the_PLC_holding_the_configuration_and_the_compiled_two_routine_program()
        Using CLP As New CLPSimulado(enuTipoCPU.ConnFLEX, 1)
            Dim Janela = Abrir(CLP.Porta)
            Try
                Dim Main As Ladder.Ladder = Campo(Janela, "Grid")
                Simbolo(Main, 0, 1, enuTipo_de_simbolo.NA, enuClasse_do_simbolo.Contato, "ED1")
                Simbolo(Main, 1, 1, enuTipo_de_simbolo.SAIDA, enuClasse_do_simbolo.Saida, "SD1")
                Simbolo(Main, 0, 2, enuTipo_de_simbolo.NA, enuClasse_do_simbolo.Contato, "ED1")
                Simbolo(Main, 1, 2, enuTipo_de_simbolo.CAL, enuClasse_do_simbolo.Bloco, "Motor")
                ' CriaSub adds the Motor routine on its own tab, whose first control is the ladder
                ' that the CAL block in Main calls.
                Janela.GetType().GetMethod("CriaSub", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Janela, {"Motor"})
                Dim Motor As Ladder.Ladder = Janela.tabPrograma.TabPages("tabMotor").Controls(0)
                Simbolo(Motor, 0, 1, enuTipo_de_simbolo.NF, enuClasse_do_simbolo.Contato, "ED1")
                Simbolo(Motor, 1, 1, enuTipo_de_simbolo.SAIDA, enuClasse_do_simbolo.Saida, "SD1")

                Janela.tsbEnviar.PerformClick()

                ' The expected DATA payload is the configuration frame followed by the bytes of
                ' each compiled routine in order; item 2 of Compilar's result holds the routines.
                Dim Bytes As New List(Of Byte)(FrameConfiguracao(Campo(Janela, "Config")))
                Dim Compilado As Collection = Janela.GetType().GetMethod("Compilar", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Janela, Nothing)
                For Each Rotina As Collection In Compilado(2)
                    For Each B In Rotina
                        Bytes.Add(B)
                    Next
                Next
                ' BitConverter writes hyphenated hex, e.g. bytes 1 and 255 give 01-FF; the
                ' trailing LF makes the match end exactly at the last byte.
                CLPSimulado.Esperar(Function() (CLP.Saida() & vbLf).Contains("DATA " & BitConverter.ToString(Bytes.ToArray()) & vbLf))
                ' The model read has to come before stop, erase and size in what the PLC printed.
                Assert.Contains("READ MODEL -> 1" & vbLf & "STOP" & vbLf & "ERASE FLASH" & vbLf & "SIZE LOW", CLP.Saida())
                Assert.Contains(Log(Janela), Function(L) L.EndsWith(" Configuração e programa enviados com sucesso ao CLP! "))
            Finally
                Fechar(Janela)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub Run_stop_read_model_erase_RF_and_date_time_reach_the_PLC()
        Using CLP As New CLPSimulado(enuTipoCPU.ConnFLEX, 1)
            Dim Janela = Abrir(CLP.Porta)
            Try
                Janela.tsbRun.PerformClick()
                Janela.tsbStop.PerformClick()
                ' Queued before the model read, the only command here whose message box then
                ' appears in Titulos.
                Responder("OK")
                Janela.tsbLerModelo.PerformClick()
                Janela.ApagarProgramaToolStripMenuItem.PerformClick()
                Janela.tsbConfiguraRF.PerformClick()
                Janela.tsbEnviarDataHora.PerformClick()

                Assert.Equal({"Modelo da CPU"}, Titulos())
                ' Only the date is matched, so the check does not depend on the time the clock
                ' frame carried.
                CLPSimulado.Esperar(Function() CLP.Saida().Contains("CLOCK " & Date.Now.ToString("yyyy-MM-dd")))
                Assert.Contains("RUN" & vbLf & "STOP" & vbLf & "READ MODEL -> 1" & vbLf & "ERASE FLASH" & vbLf & "CONFIGURE RF" & vbLf, CLP.Saida())
            Finally
                Fechar(Janela)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub Gravar_refuses_a_PLC_of_another_model()
        ' This PLC reports model 3, so the write stops after the model read with an Atenção box.
        Using CLP As New CLPSimulado(enuTipoCPU.Trinium_CPU1A, 1)
            Dim Janela = Abrir(CLP.Porta)
            Try
                Responder("OK")
                Janela.tsbEnviar.PerformClick()

                Assert.Equal({"Atenção"}, Titulos())
                CLPSimulado.Esperar(Function() CLP.Saida().Contains("READ MODEL -> 3"))
                ' EndsWith shows that nothing followed the model read: no stop or erase reached
                ' the PLC.
                Assert.EndsWith("READ MODEL -> 3", CLP.Saida())
            Finally
                Fechar(Janela)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub With_no_PLC_listening_the_commands_report_the_connection_error()
        ' A free port is taken and released before any command, so connections to it are refused.
        Dim Livre As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        Livre.Start()
        Dim Janela = Abrir(CType(Livre.LocalEndpoint, Net.IPEndPoint).Port)
        Livre.Stop()
        Try
            Janela.tsbEnviar.PerformClick()
            ' Sending opens the communication log with the connection attempt, not a message box;
            ' Titulos below holds only the date/time command's Erro.
            Assert.True(Relatorio(Janela).Visible)
            Assert.Contains(Log(Janela), Function(L) L.EndsWith(" Estabelecendo conexão com 127.0.0.1 ... "))

            Responder("OK")
            Janela.tsbEnviarDataHora.PerformClick()
            Assert.Equal({"Erro"}, Titulos())
        Finally
            Fechar(Janela)
        End Try
    End Sub

    <Fact>
    Public Sub A_PLC_that_drops_the_connection_gets_the_connection_error()
        Dim Livre As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        Livre.Start()
        Dim Janela = Abrir(CType(Livre.LocalEndpoint, Net.IPEndPoint).Port)
        ' The PLC answers the model read, then resets the connection before the stop command.
        Livre.AcceptTcpClientAsync().ContinueWith(Sub(A)
                                                      Dim Quadro(7) As Byte
                                                      A.Result.GetStream().Read(Quadro, 0, 8)
                                                      ' The 8-byte model request is echoed back with byte
                                                      ' 5 set to the model, the reply the window accepts.
                                                      Quadro(5) = enuTipoCPU.ConnFLEX
                                                      A.Result.GetStream().Write(Quadro, 0, 8)
                                                      ' The pause lets the model reply reach the window
                                                      ' before the connection is dropped.
                                                      Threading.Thread.Sleep(100)
                                                      ' Linger on with a zero timeout makes Close reset
                                                      ' the connection instead of closing it normally, so
                                                      ' the stop command fails at the socket.
                                                      A.Result.Client.LingerState = New Net.Sockets.LingerOption(True, 0)
                                                      A.Result.Close()
                                                  End Sub)
        Try
            Responder("OK")
            Janela.tsbEnviar.PerformClick()
            ' A dropped connection is reported under Erro de conexão, not the Erro seen when
            ' nothing listens.
            Assert.Equal({"Erro de conexão"}, Titulos())
        Finally
            Fechar(Janela)
            Livre.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub Bytes_after_a_reply_are_not_read_as_the_next_reply()
        Dim Livre As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        Livre.Start()
        Dim Janela = Abrir(CType(Livre.LocalEndpoint, Net.IPEndPoint).Port)
        Dim Terceiro(7) As Byte
        ' The PLC sends its model reply twice, acknowledges the stop command, then takes the next
        ' command and answers it wrongly, which ends the write.
        Dim CLP = Livre.AcceptTcpClientAsync().ContinueWith(Sub(A)
                                                                Dim Fluxo = A.Result.GetStream()
                                                                Dim Quadro(7) As Byte
                                                                Fluxo.Read(Quadro, 0, 8)
                                                                Quadro(5) = enuTipoCPU.ConnFLEX
                                                                ' Both copies of the model reply go out in one
                                                                ' write; the second stays buffered on the window's
                                                                ' side.
                                                                Fluxo.Write(Quadro.Concat(Quadro).ToArray(), 0, 16)
                                                                Fluxo.Read(Quadro, 0, 8)
                                                                ' Bytes 4 and 5 set to 0 and 1 acknowledge the stop
                                                                ' command.
                                                                Quadro(4) = 0 : Quadro(5) = 1
                                                                Fluxo.Write(Quadro, 0, 8)
                                                                Fluxo.Read(Terceiro, 0, 8)
                                                                ' Eight zero bytes are the wrong answer that ends
                                                                ' the write.
                                                                Fluxo.Write(New Byte(7) {}, 0, 8)
                                                                A.Result.Close()
                                                            End Sub)
        Try
            Janela.tsbEnviar.PerformClick()
            ' Waits up to 5 s for the scripted exchange so Terceiro is filled before the check.
            CLP.Wait(5000)
            ' A third request carrying ApagaFlash shows the stop was answered by the
            ' acknowledgement, not by the leftover second model reply.
            Assert.Equal(CByte(enuProtocolo.ApagaFlash), Terceiro(3))
        Finally
            Fechar(Janela)
            Livre.Stop()
        End Try
    End Sub

End Class
