' Handles the main form's talk with the CLP and routes its menu commands. Each CLP routine copies
' the link settings from Config.PC into ProtocoloSerial1 and opens either the serial port or the
' Ethernet link, depending on Interface_de_Gravação. It then sends its requests to
' Config.PC.Endereco_CLP, and every exit taken after a successful open calls FecharPorta.
' GravarCLP runs the longest chain: compile, open, check the CPU model against Config.CPU, stop,
' erase flash, announce the program size, then send the rungs with the configuration frame. The
' editing and block items pass work to whatever editor Grid refers to, and the file items save or
' reopen the project built from the Ladder controls in tabPrograma.
Imports CLP.modEnum

Partial Public Class frmPrincipal
    Inherits System.Windows.Forms.Form

#Region "Metodos Gerais"

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Grava o programa no CLP                                              ''
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''


    Private Sub GravarCLP()

        CLP.modFrameDeConfiguracao.FrameConfiguracao(Config)
        ' Compilar returns a Collection. An empty one means the ladder has errors, so only the
        ' message in the Else branch is shown and the CLP is never contacted. In a non-empty
        ' result, Item(2) (Collection indexes start at 1) holds the per-rung byte collections that
        ' are sized and sent below.
        Dim Rungs As Collection = Compilar()
        Dim Tamanho As Integer
        If Rungs.Count > 0 Then

            ' Only the Serial and Ethernet values open a link. Any other interface value skips
            ' opening and goes straight to the model read.
            If Config.PC.Interface_de_Gravação = CLP.modEnum.enuInterface.Serial Then
                ProtocoloSerial1.PortaSerial = Config.PC.PortaSerial.Porta_COM
                ProtocoloSerial1.BaudRate = Config.PC.PortaSerial.Velocidade
                If ProtocoloSerial1.AbrirPortaSerial() = False Then
                    Exit Sub
                End If
            Else
                If Config.PC.Interface_de_Gravação = CLP.modEnum.enuInterface.Ethernet Then
                    ProtocoloSerial1.IPEthernet = Config.PC.PortaEthernet.strIP
                    ProtocoloSerial1.PortaEthernet = Config.PC.PortaEthernet.Porta
                    If ProtocoloSerial1.AbrirPortaEthernet() = False Then
                        Exit Sub
                    End If
                End If

            End If


            ' The model read is the first exchange on the open link. A failed read, or a CPU code
            ' in Valor(0) that differs from Config.CPU, closes the port and aborts before anything
            ' on the CLP is changed.
            Dim Modelo As CLP.clsLeitura = ProtocoloSerial1.LeTipoCLP(Config.PC.Endereco_CLP, False)

            If Modelo.Erro = False Then
                If Modelo.Valor(0) <> Config.CPU Then
                    MsgBox("Modelo de CPU incorreto. Verifique se a configuração está correta.", MsgBoxStyle.OkOnly, "Atenção")
                    ProtocoloSerial1.FecharPorta(False)
                    Exit Sub
                End If
            Else
                ProtocoloSerial1.FecharPorta(False)
                Exit Sub
            End If
            ' The steps run strictly in sequence and each failure ends the routine. The flash is
            ' erased only after the stop succeeds, and the size is announced only after the erase
            ' succeeds. Every FecharPorta in this routine is passed False, including the one after
            ' the send.
            If ProtocoloSerial1.CLPToStop(Config.PC.Endereco_CLP, False) = False Then
                ProtocoloSerial1.FecharPorta(False)
                Exit Sub
            End If
            If ProtocoloSerial1.ApagaFlash(Config.PC.Endereco_CLP, False) = False Then
                ProtocoloSerial1.FecharPorta(False)
                Exit Sub
            End If

            ' Tamanho starts at zero and sums the element count of every rung collection, then
            ' adds the frame length. For example, rungs of 10 and 14 bytes with a 32-byte frame
            ' give 10 + 14 + 32 = 56.
            Dim rng As Collection
            Dim Rngs As Collection = Rungs.Item(2)
            For Each rng In Rngs
                Tamanho += rng.Count
            Next
            ' The frame is kept in Config1 so that the same byte array is both counted in Tamanho
            ' and passed to EnviarProgama.
            Dim Config1 As Byte() = CLP.modFrameDeConfiguracao.FrameConfiguracao(Config)

            Tamanho += Config1.Length

            ' The size goes out as two requests, BytesBaixosDoPrograma first and then
            ' BytesAltosDoPrograma. Each receives the full Tamanho, and how each uses it is
            ' handled inside ProtocoloSerial1.
            If ProtocoloSerial1.BytesBaixosDoPrograma(Config.PC.Endereco_CLP, Tamanho, False) = False Then
                ProtocoloSerial1.FecharPorta(False)
                Exit Sub
            End If
            If ProtocoloSerial1.BytesAltosDoPrograma(Config.PC.Endereco_CLP, Tamanho, False) = False Then
                ProtocoloSerial1.FecharPorta(False)
                Exit Sub
            End If
            ' The rung collection and the frame are sent in one call, after the size requests, and
            ' the port is closed immediately afterwards.
            ProtocoloSerial1.EnviarProgama(Config.PC.Endereco_CLP, Rungs.Item(2), Config1, False)
            ProtocoloSerial1.FecharPorta(False)
        Else
            MsgBox("O programa contém erros que devem ser corrigidos para gravar o CLP.", MsgBoxStyle.Information, "Erro")
        End If
    End Sub

    Private Function BitesDoPrograma() As CLP.clsLeitura

    End Function

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Lê o tipo da CPU                                                     ''
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Function LerModelo() As CLP.clsLeitura

        ' The serial settings are written before the interface is checked, so they are updated
        ' even when the Ethernet link is used.
        ProtocoloSerial1.PortaSerial = Config.PC.PortaSerial.Porta_COM
        ProtocoloSerial1.BaudRate = Config.PC.PortaSerial.Velocidade

        If Config.PC.Interface_de_Gravação = CLP.modEnum.enuInterface.Serial Then
            ProtocoloSerial1.PortaSerial = Config.PC.PortaSerial.Porta_COM
            ProtocoloSerial1.BaudRate = Config.PC.PortaSerial.Velocidade
            If ProtocoloSerial1.AbrirPortaSerial() = False Then
                ' A failed open returns a new clsLeitura with Erro = True rather than Nothing.
                ' Callers can then test Erro directly, as the model menu handler does. No
                ' FecharPorta is called on this path.
                Dim Leitu As New CLP.clsLeitura
                Leitu.Erro = True
                Return Leitu
            End If
        Else
            If Config.PC.Interface_de_Gravação = CLP.modEnum.enuInterface.Ethernet Then
                ProtocoloSerial1.IPEthernet = Config.PC.PortaEthernet.strIP
                ProtocoloSerial1.PortaEthernet = Config.PC.PortaEthernet.Porta
                If ProtocoloSerial1.AbrirPortaEthernet() = False Then
                    Dim Leitu As New CLP.clsLeitura
                    Leitu.Erro = True
                    Return Leitu
                End If
            End If
        End If

        ' Here LeTipoCLP gets True, where GravarCLP passes False. The port is closed with True
        ' right after, so the caller receives the reading with the link already released. If
        ' neither interface matched, the read runs without an open having been attempted.
        Dim Modelo As CLP.clsLeitura = ProtocoloSerial1.LeTipoCLP(Config.PC.Endereco_CLP, True)
        ProtocoloSerial1.FecharPorta(True)
        Return Modelo
    End Function

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'Apaga a flash da CPU
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Function ApagaFlash() As Boolean

        ' Same open sequence as LerModelo, but a failed open returns False silently. The erase
        ' menu item ignores the result, so nothing is shown to the user in that case.
        ProtocoloSerial1.PortaSerial = Config.PC.PortaSerial.Porta_COM
        ProtocoloSerial1.BaudRate = Config.PC.PortaSerial.Velocidade

        If Config.PC.Interface_de_Gravação = CLP.modEnum.enuInterface.Serial Then
            ProtocoloSerial1.PortaSerial = Config.PC.PortaSerial.Porta_COM
            ProtocoloSerial1.BaudRate = Config.PC.PortaSerial.Velocidade
            If ProtocoloSerial1.AbrirPortaSerial() = False Then
                Return False
            End If
        Else
            If Config.PC.Interface_de_Gravação = CLP.modEnum.enuInterface.Ethernet Then
                ProtocoloSerial1.IPEthernet = Config.PC.PortaEthernet.strIP
                ProtocoloSerial1.PortaEthernet = Config.PC.PortaEthernet.Porta
                If ProtocoloSerial1.AbrirPortaEthernet() = False Then
                    Return False
                End If
            End If
        End If

        ' A single erase request passed True. Failure closes with False and returns False; success
        ' closes with True.
        If ProtocoloSerial1.ApagaFlash(Config.PC.Endereco_CLP, True) = False Then
            ProtocoloSerial1.FecharPorta(False)
            Return False
        End If

        ProtocoloSerial1.FecharPorta(True)
        Return True
    End Function

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'Executa o programa no CLP
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Function CLPRun() As Boolean
        ' Opens the link the same way as the other single-command routines. Both menu items and
        ' the toolbar button that call this discard the Boolean, so a failure is only visible
        ' through whatever ProtocoloSerial1 reports itself.
        ProtocoloSerial1.PortaSerial = Config.PC.PortaSerial.Porta_COM
        ProtocoloSerial1.BaudRate = Config.PC.PortaSerial.Velocidade

        If Config.PC.Interface_de_Gravação = CLP.modEnum.enuInterface.Serial Then
            ProtocoloSerial1.PortaSerial = Config.PC.PortaSerial.Porta_COM
            ProtocoloSerial1.BaudRate = Config.PC.PortaSerial.Velocidade
            If ProtocoloSerial1.AbrirPortaSerial() = False Then
                Return False
            End If
        Else
            If Config.PC.Interface_de_Gravação = CLP.modEnum.enuInterface.Ethernet Then
                ProtocoloSerial1.IPEthernet = Config.PC.PortaEthernet.strIP
                ProtocoloSerial1.PortaEthernet = Config.PC.PortaEthernet.Porta
                If ProtocoloSerial1.AbrirPortaEthernet() = False Then
                    Return False
                End If
            End If
        End If

        ' A single run request passed True, then the port is closed with True on success or False
        ' on failure.
        If ProtocoloSerial1.CLPToRun(Config.PC.Endereco_CLP, True) = False Then
            ProtocoloSerial1.FecharPorta(False)
            Return False
        End If
        ProtocoloSerial1.FecharPorta(True)
        Return True
    End Function

    ''''''''''''''''''''''''''''''''''''''''
    'Para o programa da CPU
    ''''''''''''''''''''''''''''''''''''''
    Private Function CLPStop() As Boolean
        ' Mirrors CLPRun, but sends a stop request. It is a separate exchange from the stop that
        ' GravarCLP sends inside its own session.
        ProtocoloSerial1.PortaSerial = Config.PC.PortaSerial.Porta_COM
        ProtocoloSerial1.BaudRate = Config.PC.PortaSerial.Velocidade

        If Config.PC.Interface_de_Gravação = CLP.modEnum.enuInterface.Serial Then
            ProtocoloSerial1.PortaSerial = Config.PC.PortaSerial.Porta_COM
            ProtocoloSerial1.BaudRate = Config.PC.PortaSerial.Velocidade
            If ProtocoloSerial1.AbrirPortaSerial() = False Then
                Return False
            End If
        Else
            If Config.PC.Interface_de_Gravação = CLP.modEnum.enuInterface.Ethernet Then
                ProtocoloSerial1.IPEthernet = Config.PC.PortaEthernet.strIP
                ProtocoloSerial1.PortaEthernet = Config.PC.PortaEthernet.Porta
                If ProtocoloSerial1.AbrirPortaEthernet() = False Then
                    Return False
                End If
            End If
        End If

        ' The stop request is passed True here, whereas GravarCLP's stop inside the program chain
        ' is passed False.
        If ProtocoloSerial1.CLPToStop(Config.PC.Endereco_CLP, True) = False Then
            ProtocoloSerial1.FecharPorta(False)
            Return False
        End If
        ProtocoloSerial1.FecharPorta(True)
        Return True

    End Function

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'Envia o comando para a configuração do CLP como RS interface de RF
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Function ConfiguraRF() As Boolean

        ' Unlike the run, stop and erase routines, open failures here show a message box. For
        ' Ethernet, the message includes the configured IP string.
        ProtocoloSerial1.PortaSerial = Config.PC.PortaSerial.Porta_COM
        ProtocoloSerial1.BaudRate = Config.PC.PortaSerial.Velocidade

        If Config.PC.Interface_de_Gravação = CLP.modEnum.enuInterface.Serial Then
            ProtocoloSerial1.PortaSerial = Config.PC.PortaSerial.Porta_COM
            ProtocoloSerial1.BaudRate = Config.PC.PortaSerial.Velocidade
            If ProtocoloSerial1.AbrirPortaSerial() = False Then
                MsgBox("Erro ao abrir a porta serial. Verifique a configuração e conexão com o CLP.", MsgBoxStyle.Information, "Erro")
                Return False
            End If
        Else
            If Config.PC.Interface_de_Gravação = CLP.modEnum.enuInterface.Ethernet Then
                ProtocoloSerial1.IPEthernet = Config.PC.PortaEthernet.strIP
                ProtocoloSerial1.PortaEthernet = Config.PC.PortaEthernet.Porta
                If ProtocoloSerial1.AbrirPortaEthernet() = False Then
                    MsgBox("Erro ao conectar " + Config.PC.PortaEthernet.strIP + ". Verifique a configuração e conexão com o CLP.", MsgBoxStyle.Information, "Erro")
                    Return False
                End If
            End If
        End If
        ' ConfiguraRF takes only the CLP address, with no Boolean argument, unlike the other
        ' requests in this file.
        If ProtocoloSerial1.ConfiguraRF(Config.PC.Endereco_CLP) = False Then
            ProtocoloSerial1.FecharPorta(False)
            Return False
        End If
        ProtocoloSerial1.FecharPorta(True)
        Return True
    End Function

    ''' <summary>
    ''' Sends the PC's local date and time to the CLP in four requests: seconds and minutes, hour
    ''' and weekday, day and month, then year. The first failed request closes the port with False
    ''' and stops the rest.
    ''' </summary>
    Private Function ConfiguraDataHora() As Boolean
        ProtocoloSerial1.PortaSerial = Config.PC.PortaSerial.Porta_COM
        ProtocoloSerial1.BaudRate = Config.PC.PortaSerial.Velocidade

        If Config.PC.Interface_de_Gravação = CLP.modEnum.enuInterface.Serial Then
            ProtocoloSerial1.PortaSerial = Config.PC.PortaSerial.Porta_COM
            ProtocoloSerial1.BaudRate = Config.PC.PortaSerial.Velocidade
            If ProtocoloSerial1.AbrirPortaSerial() = False Then
                MsgBox("Erro ao abrir a porta serial. Verifique a configuração e conexão com o CLP.", MsgBoxStyle.Information, "Erro")
                Return False
            End If
        Else
            If Config.PC.Interface_de_Gravação = CLP.modEnum.enuInterface.Ethernet Then
                ProtocoloSerial1.IPEthernet = Config.PC.PortaEthernet.strIP
                ProtocoloSerial1.PortaEthernet = Config.PC.PortaEthernet.Porta
                If ProtocoloSerial1.AbrirPortaEthernet() = False Then
                    MsgBox("Erro ao conectar " + Config.PC.PortaEthernet.strIP + ". Verifique a configuração e conexão com o CLP.", MsgBoxStyle.Information, "Erro")
                    Return False
                End If
            End If
        End If

        ' Now is read once, so all four requests carry fields of the same instant. Reading it
        ' before each request could mix values across a minute or hour rollover.
        Dim Agora As Date = Now
        If ProtocoloSerial1.EnviaSegMin(Config.PC.Endereco_CLP, CByte(Agora.Second), CByte(Agora.Minute), False) = False Then
            ProtocoloSerial1.FecharPorta(False)
            Return False
        End If

        ' .NET's DayOfWeek is 0 for Sunday, so adding 1 sends 1 for Sunday through 7 for Saturday.
        ' For example, Wednesday (3) is sent as 4. Every CByte here stays in range: at most 59,
        ' 23, 7, 31 or 12.
        If ProtocoloSerial1.EnviaHoraDiaSemana(Config.PC.Endereco_CLP, CByte(Agora.Hour), CByte(Agora.DayOfWeek + 1), False) = False Then
            ProtocoloSerial1.FecharPorta(False)
            Return False
        End If
        If ProtocoloSerial1.EnviaDiaMes(Config.PC.Endereco_CLP, CByte(Agora.Day), CByte(Agora.Month), False) = False Then
            ProtocoloSerial1.FecharPorta(False)
            Return False
        End If
        ' The year is passed as the full Integer rather than a Byte, and this last request is the
        ' only one of the four passed True.
        If ProtocoloSerial1.EnviaAno(Config.PC.Endereco_CLP, Agora.Year, True) = False Then
            ProtocoloSerial1.FecharPorta(False)
            Return False
        End If
        ProtocoloSerial1.FecharPorta(True)
        Return True

    End Function
#End Region
#Region "Principal"
    ''' <summary>
    ''' Focus moves to txtComentario and pending window messages are pumped before CLPRun begins its
    ''' synchronous exchange on the UI thread. The run result is discarded.
    ''' </summary>
    Private Sub tsbRun_Click(sender As System.Object, e As System.EventArgs) Handles tsbRun.Click 'executa o programa 
        txtComentario.Focus()
        Application.DoEvents()
        Application.DoEvents()
        Application.DoEvents()
        CLPRun()
    End Sub

    ''' <summary>
    ''' The stop button pumps messages once and changes no focus before calling CLPStop; its result
    ''' is discarded too.
    ''' </summary>
    Private Sub tsbStop_Click(sender As System.Object, e As System.EventArgs) Handles tsbStop.Click 'stop

        Application.DoEvents()

        CLPStop()
    End Sub

#End Region
#Region "Editar"

    ''' <summary>
    ''' Every edit command acts on the editor Grid refers to at the moment of the click.
    ''' </summary>
    Private Sub CopiarToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles CopiarToolStripMenuItem.Click
        Grid.Ctrl_C()
    End Sub

    Private Sub ColarToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ColarToolStripMenuItem.Click
        Grid.Ctrl_V()
    End Sub

    Private Sub ApagarToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ApagarToolStripMenuItem.Click
        Grid.Excluir_Simbolo()
    End Sub

    ''' <summary>
    ''' Deleting a comment uses the same Excluir_Simbolo call as deleting a symbol.
    ''' </summary>
    Private Sub ApagarComentárioToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ApagarComentárioToolStripMenuItem.Click
        Grid.Excluir_Simbolo()
    End Sub

    Private Sub ApagarLinhaToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ApagarLinhaToolStripMenuItem.Click
        Grid.Excluir_Linha()
    End Sub

    Private Sub ApagarLigaçãoAcimaToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ApagarLigaçãoAcimaToolStripMenuItem.Click
        Grid.Excluir_Ligacao_Vertical_Acima()
    End Sub

    Private Sub ApagarLigaçãoAbaixoToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ApagarLigaçãoAbaixoToolStripMenuItem.Click
        Grid.Excluir_Ligacao_Vertical_Abaixo()
    End Sub

    ''' <summary>
    ''' This item calls Mais_Zoom on the editor, and the Tags item below calls Menos_Zoom.
    ''' </summary>
    Private Sub LadderToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles LadderToolStripMenuItem.Click
        Grid.Mais_Zoom()
    End Sub

    Private Sub TagsToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles TagsToolStripMenuItem.Click
        Grid.Menos_Zoom()
    End Sub

    ''' <summary>
    ''' These two items only switch the visible page of tabPrincipal.
    ''' </summary>
    Private Sub MToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles MToolStripMenuItem.Click
        tabPrincipal.SelectedTab = tabLadder
    End Sub

    Private Sub ProjetoToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ProjetoToolStripMenuItem.Click
        tabPrincipal.SelectedTab = tabProjeto
    End Sub

#End Region

#Region "CLP"
    ''' <summary>
    ''' A failed read shows nothing. On success, Valor(0) picks one of six fixed description texts
    ''' for codes 1 to 6, and any other code also shows nothing.
    ''' </summary>
    Private Sub LerModeloToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles LerModeloToolStripMenuItem.Click

        Dim lei As CLP.clsLeitura = LerModelo()
        If lei.Erro = False Then
            If lei.Valor(0) = 1 Then
                MsgBox("CPU Conn-Flex" + vbCrLf + "8MB memória usuário, 1,2MB memória SO, 64KB memória RAM, 2 portas serias, Modbus Mestre/Escravo, Relógio e Calendário.", vbInformation, "Modelo da CPU")
            ElseIf lei.Valor(0) = 3 Then
                MsgBox("CPU Trinium 1A" + vbCrLf + "32MB FLASH usuário, 2MB Sistema Operacional, 8MB NVSRAM, COM1 Ethernet, COM2 RS232, COM3 RS485, Modbus Mestre/Escravo, Relógio e Calendário. Até 320 entradas digitais, 256 saídas digitais, 256 entradas analógicas e 192 saídas analógicas.", vbInformation, "Modelo da CPU")
            ElseIf lei.Valor(0) = 2 Then
                MsgBox("CPU Trinium 1B" + vbCrLf + "32MB FLASH Usuario, 2MB SO, 8MB RAM, 2 Seriais, 1 Ehternet, Modbus Mestre/Escravo, Relógio e Calendário.", vbInformation, "Modelo da CPU")
            ElseIf lei.Valor(0) = 4 Then
                MsgBox("CPU Fentum I" + vbCrLf + "8MB memória usuário, 1,2MB memória SO, 64KB memória RAM, 2 portas serias, Modbus Mestre/Escravo, Relógio e Calendário. 12 entradas digitais, 8 saídas digitais, 2 entradas analógicas.", vbInformation, "Modelo da CPU")
            ElseIf lei.Valor(0) = 5 Then
                MsgBox("CPU Fentum II" + vbCrLf + "8MB memória usuário, 1,2MB memória SO, 64KB memória RAM, 1 porta serial RS-485, 1 porta Ethernet, Modbus Mestre/Escravo. 8 entradas digitais, 4 saídas digitais, 2 entradas analógicas, 2 saídas analógicas.", vbInformation, "Modelo da CPU")
            ElseIf lei.Valor(0) = 6 Then
                MsgBox("CPU Fentum III" + vbCrLf + "8MB memória usuário, 1,2MB memória SO, 64KB memória RAM, 1 porta serial RS-485, interface de RF 915MHz/500mW e 9600bps, Modbus Mestre/Escravo. 8 entradas digitais, 4 saídas digitais, 2 entradas analógicas, 2 saídas analógicas.", vbInformation, "Modelo da CPU")
            End If
        End If

    End Sub

    ''' <summary>
    ''' The menu write runs the full GravarCLP chain, which compiles first.
    ''' </summary>
    Private Sub GavarToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles GavarToolStripMenuItem.Click
        GravarCLP()
    End Sub

    ''' <summary>
    ''' The menu items for erase, run and stop call the same routines as the toolbar and ignore
    ''' their Boolean results.
    ''' </summary>
    Private Sub ApagarProgramaToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ApagarProgramaToolStripMenuItem.Click
        ApagaFlash()
    End Sub

    Private Sub RunToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles RunToolStripMenuItem.Click
        CLPRun()
    End Sub

    Private Sub StopToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles StopToolStripMenuItem.Click
        CLPStop()
    End Sub

    Private Sub CompilarToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles CompilarToolStripMenuItem.Click
        ' Compilar is called only for its side effects; the returned rung collection is discarded
        ' here.
        Compilar()
    End Sub


    Private Sub NAToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles NAToolStripMenuItem.Click
        ' Novo_Simbolo pairs a symbol type with a class. The two contacts use Contato, the output
        ' uses Saida, and every block item below uses Bloco.
        Grid.Novo_Simbolo(enuTipo_de_simbolo.NA, enuClasse_do_simbolo.Contato)
    End Sub

    Private Sub NFToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles NFToolStripMenuItem.Click
        Grid.Novo_Simbolo(enuTipo_de_simbolo.NF, enuClasse_do_simbolo.Contato)
    End Sub

    Private Sub SaídaToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles SaídaToolStripMenuItem.Click
        Grid.Novo_Simbolo(enuTipo_de_simbolo.SAIDA, enuClasse_do_simbolo.Saida)
    End Sub

    Private Sub ConexãoHorizontalToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ConexãoHorizontalToolStripMenuItem.Click
        ' Connection, line and comment items pass straight to the editor, which applies them at
        ' its current position.
        Grid.Ligacao_Horizontal()
    End Sub

    Private Sub LinhaToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles LinhaToolStripMenuItem1.Click
        Grid.Inserir_Linha()
    End Sub

    Private Sub NovaLinhaToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles NovaLinhaToolStripMenuItem.Click
        Grid.Nova_Linha()
    End Sub


    Private Sub ConexãoVerticalParaCimaToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ConexãoVerticalParaCimaToolStripMenuItem.Click
        Grid.Ligacao_Vertical_Acima()
    End Sub

    Private Sub ConexãoVerticalParaBaixoToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ConexãoVerticalParaBaixoToolStripMenuItem.Click
        Grid.Ligacao_Vertical_Abaixo()
    End Sub
    Private Sub ComentárioToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ComentárioToolStripMenuItem.Click
        Grid.Inserir_Comentario()
    End Sub

#End Region
#Region "Blocos"

    Private Sub BlocoADDToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles BlocoADDToolStripMenuItem.Click
        ' Each block item differs only in the enuTipo_de_simbolo value passed; all of them use the
        ' Bloco class.
        Grid.Novo_Simbolo(enuTipo_de_simbolo.ADD, enuClasse_do_simbolo.Bloco)
    End Sub

    Private Sub BlocoSUBToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles BlocoSUBToolStripMenuItem.Click
        Grid.Novo_Simbolo(enuTipo_de_simbolo.SUBB, enuClasse_do_simbolo.Bloco)
    End Sub

    Private Sub BlocoMULToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles BlocoMULToolStripMenuItem.Click
        Grid.Novo_Simbolo(enuTipo_de_simbolo.MUL, enuClasse_do_simbolo.Bloco)
    End Sub

    Private Sub BlocoDIVToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles BlocoDIVToolStripMenuItem.Click
        Grid.Novo_Simbolo(enuTipo_de_simbolo.DIV, enuClasse_do_simbolo.Bloco)
    End Sub

    Private Sub BlocoCTUToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles BlocoCTUToolStripMenuItem.Click
        Grid.Novo_Simbolo(enuTipo_de_simbolo.CTU, enuClasse_do_simbolo.Bloco)
    End Sub

    Private Sub BlocoCTDToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles BlocoCTDToolStripMenuItem.Click
        Grid.Novo_Simbolo(enuTipo_de_simbolo.CTD, enuClasse_do_simbolo.Bloco)
    End Sub

    Private Sub BlocoTONToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles BlocoTONToolStripMenuItem.Click
        Grid.Novo_Simbolo(enuTipo_de_simbolo.TON, enuClasse_do_simbolo.Bloco)
    End Sub

    Private Sub BlocoTOFToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles BlocoTOFToolStripMenuItem.Click
        Grid.Novo_Simbolo(enuTipo_de_simbolo.TOF, enuClasse_do_simbolo.Bloco)
    End Sub

    Private Sub BlocoMOVEToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles BlocoMOVEToolStripMenuItem.Click
        Grid.Novo_Simbolo(enuTipo_de_simbolo.MOVE, enuClasse_do_simbolo.Bloco)
    End Sub

    Private Sub BlocoRSDToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles BlocoRSDToolStripMenuItem.Click
        Grid.Novo_Simbolo(enuTipo_de_simbolo.RSD, enuClasse_do_simbolo.Bloco)
    End Sub

    Private Sub BlocoWSDToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles BlocoWSDToolStripMenuItem.Click
        Grid.Novo_Simbolo(enuTipo_de_simbolo.WSD, enuClasse_do_simbolo.Bloco)
    End Sub

    Private Sub BlocoRSToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles BlocoRSToolStripMenuItem.Click
        Grid.Novo_Simbolo(enuTipo_de_simbolo.RS, enuClasse_do_simbolo.Bloco)
    End Sub

    Private Sub BlocoEQToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles BlocoEQToolStripMenuItem.Click
        Grid.Novo_Simbolo(enuTipo_de_simbolo.EQ, enuClasse_do_simbolo.Bloco)
    End Sub

    Private Sub BlocoGTToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles BlocoGTToolStripMenuItem.Click
        Grid.Novo_Simbolo(enuTipo_de_simbolo.GT, enuClasse_do_simbolo.Bloco)
    End Sub

    Private Sub BlocoLTToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles BlocoLTToolStripMenuItem.Click
        Grid.Novo_Simbolo(enuTipo_de_simbolo.LT, enuClasse_do_simbolo.Bloco)
    End Sub

    Private Sub BlocoPIDToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles BlocoPIDToolStripMenuItem.Click
        Grid.Novo_Simbolo(enuTipo_de_simbolo.PID, enuClasse_do_simbolo.Bloco)
    End Sub


    Private Sub BlocoIHMToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles BlocoIHMToolStripMenuItem.Click
        Grid.Novo_Simbolo(enuTipo_de_simbolo.IHM, enuClasse_do_simbolo.Bloco)
    End Sub

    Private Sub BlocoREDEToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles BlocoREDEToolStripMenuItem.Click
        Grid.Novo_Simbolo(enuTipo_de_simbolo.REDE, enuClasse_do_simbolo.Bloco)
    End Sub

#End Region
#Region "Sub Rotinas"
    Private Sub BlocoCALLToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles BlocoCALLToolStripMenuItem.Click
        ' The call item uses the CAL type, still in the Bloco class.
        Grid.Novo_Simbolo(enuTipo_de_simbolo.CAL, enuClasse_do_simbolo.Bloco)
    End Sub
#End Region

#Region "Arquivo"
    Private Sub SairToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles SairToolStripMenuItem.Click
        ' Closing goes through the normal Form.Close path, so the form's own closing handlers run.
        Me.Close()
    End Sub


    Private Sub SalvarToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles SalvarToolStripMenuItem.Click
        ' The editor's selection is cleared around the save and restored afterwards, whatever the
        ' save returns.
        Grid.DeSelecionar()
        SalvarProjeto(False)
        Grid.Selecionar()
    End Sub

    Private Function SalvarProjeto(SalvarComo As Boolean) As Boolean

        Dim Calcs As New Collection

        ' Gathers the first control of each page in tabPrograma, in page order. Exit For means a
        ' page with several controls still contributes exactly one, and an empty page contributes
        ' none. Each first control must convert to Ladder.Ladder, otherwise the implicit
        ' conversion throws InvalidCastException.
        For Each T As TabPage In tabPrograma.Controls
            For Each C In T.Controls
                Dim calc As Ladder.Ladder = C
                Calcs.Add(calc)
                Exit For
            Next
        Next

        ' A failed or cancelled save keeps the project's name and location.
        If modSalvar.SalvarProjeto(Config, Calcs, CLP.modVariaveis.Variaveis, Projeto, SalvarComo) = False Then
            Return False
        End If
        Return True
    End Function

    Private Sub AbrirToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles AbrirToolStripMenuItem.Click
        ' vbOKCancel (1) plus AbortRetryIgnore (2) add up to 3, the YesNoCancel button set, and
        ' Question (32) adds the icon, so the dialog offers Yes, No and Cancel. Yes saves first
        ' and stops if the save fails, Cancel stops, and No opens without saving.
        Dim resp As MsgBoxResult = MsgBox("Salvar o projeto?", vbOKCancel + MsgBoxStyle.Question + MsgBoxStyle.AbortRetryIgnore, "Talnovex")
        If resp = MsgBoxResult.Yes Then
            If SalvarProjeto(False) = False Then
                Exit Sub
            End If
        ElseIf resp = MsgBoxResult.Cancel Then
            Exit Sub
        End If
        ' Grid is released and every control on every program page, not just the first, is
        ' converted to Ladder.Ladder and told to Finalizar before AbrirProjeto loads the new
        ' project.
        Grid = Nothing
        For Each T As TabPage In tabPrograma.TabPages
            For Each C In T.Controls
                Dim calc As Ladder.Ladder = C
                calc.Finalizar()
            Next
        Next
        AbrirProjeto()
    End Sub

#End Region

End Class
