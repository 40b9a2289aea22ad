''' <summary>
''' Saves a project as binary files in one folder and opens it again: a .cfg configuration, one .lad
''' per routine, a .var variable collection and a .prj holding the project object with those file
''' names. SalvarProjeto asks for a name and location when needed, shows the status form and calls
''' SalvaConfig, SalvaUmLadder and SalvaVariaveis before writing the .prj last, so the project
''' records every file name. AbirProjeto reads the .prj and then opens the configuration, the
''' variables and each routine into its own tab. While loading, older files get missing CPU and port
''' objects and missing system variables added. Failures are shown in a MsgBox and reported as
''' False.
''' </summary>
Module modSalvar

    Public Function SalvarProjeto(ByRef Config As CLP.clsConfiguracoes, ByRef Ladders As Collection, ByRef Var As Collection, ByRef Proj As clsProjeto, ByVal SalvarComo As Boolean) As Boolean
        On Error GoTo Trata
        ' The dialog is shown when the project has no name, when its folder no longer exists, or
        ' when Save As is requested; an empty name from the dialog cancels the save.
        If Proj.Nome = "" Or FileIO.FileSystem.DirectoryExists(Proj.Local) = False Or SalvarComo = True Then
            Dim x As New frmSalvaProjeto
            Dim Temp As clsProjeto = x.SalvarPorjeto

            If Temp.Nome <> "" Then
                Proj.Nome = Temp.Nome
                Proj.Local = Temp.Local

            Else
                Return False

            End If

        End If

        ' The status form is shown without blocking, and DoEvents lets it paint before the files
        ' are written.
        Dim Status As New frmStatusSalvarProj
        Status.Show()
        Application.DoEvents()

        If FileIO.FileSystem.DirectoryExists(Proj.Local) = False Then
            FileIO.FileSystem.CreateDirectory(Proj.Local)
            Application.DoEvents()

        End If

        If SalvaConfig(Config, Proj.Local, Proj.Nome) = False Then
            Status.Fechar()
            Return False
        End If
        ' Only the file name is stored, not the path, because AbirProjeto rebuilds each path from
        ' the folder the .prj is opened from.
        Proj.ArqConf = Proj.Nome & ".cfg"

        'Salva os Ladders
        Dim k As Ladder.Ladder
        Dim i As String
        ' ArqRotinas is rebuilt on every save, so it lists only the routines written this time.
        Proj.ArqRotinas.Clear()
        ' The outer loop runs over Ladders, so ArqRotinas follows the order of the Ladders
        ' collection. A ladder whose Name is not in Proj.Rotinas is neither written nor listed.
        For Each k In Ladders 'Percorre Todos os Ladders
            For Each i In Proj.Rotinas  'Percorre todas as Rotinas Para encontrar qual é o Ladder, conforme a ordem do projeto
                If k.Name = i Then  'Se o ladder do momento foi encontrado na lista
                    If SalvaUmLadder(k, Proj.Local) = False Then
                        Status.Fechar()
                        Return False

                    End If

                    Proj.ArqRotinas.Add(k.Name & ".lad")
                    Application.DoEvents()
                    ' Exit For stops at the first matching name, so each ladder is written and
                    ' listed at most once.
                    Exit For
                    'Sai da verificação

                End If

            Next

        Next


        'Salva para variáveis
        If SalvaVariaveis(Var, Proj.Local, Proj.Nome) = False Then
            Status.Fechar()
            Return False
        End If
        ' ArqVar is set before the project object is serialized, so the .prj written next holds
        ' all three file names.
        Proj.ArqVar = Proj.Nome & ".var"

        'Salva o objeto de Projeto
        SerializeBinary(Proj, Proj.Local & "\" & Proj.Nome & ".prj")
        Application.DoEvents()

        Status.Fechar()

        Return True

Trata:
        ' Status is still Nothing when the error comes from the dialog step, before the status
        ' form exists.
        If Status IsNot Nothing Then Status.Fechar()
        MsgBox(Err.Description, MsgBoxStyle.Critical, "Erro")
        Return False

    End Function

    Public Function SalvaConfig(ByRef Config As CLP.clsConfiguracoes, ByVal Local As String, ByVal NomeProj As String) As Boolean
        On Error GoTo Trata
        ' The .cfg file is named after the project and placed in its folder; an existing file is
        ' overwritten.
        SerializeBinary(Config, Local & "\" & NomeProj & ".cfg")
        Return True

Trata:
        MsgBox(Err.Description, MsgBoxStyle.Critical, "Erro")
        Return False

    End Function

    Public Function SalvaUmLadder(ByRef Ladder As Ladder.Ladder, ByVal Local As String) As Boolean
        On Error GoTo Trata
        ' When the folder does not exist, nothing is written and True is still returned. The file
        ' is named from Ladder.Name, and AbreUmaRotina later reads the object back as a
        ' Collection.
        If FileIO.FileSystem.DirectoryExists(Local) Then
            SerializeBinary(Ladder.Serializar, Local & "\" & Ladder.Name & ".lad")

        End If

        Return True

Trata:
        MsgBox(Err.Description, MsgBoxStyle.Critical, "Erro")
        Return False

    End Function

    'Grava as variáveis que configuram o projeto
    Public Function SalvaVariaveis(ByRef Var As Collection, ByVal Local As String, ByVal NomeArq As String)
        On Error GoTo Trata
        ' As in SalvaUmLadder, a missing folder writes nothing and still returns True.
        If FileIO.FileSystem.DirectoryExists(Local) Then
            SerializeBinary(Var, Local & "\" & NomeArq & ".var")

        End If

        Return True

Trata:
        MsgBox(Err.Description, MsgBoxStyle.Critical, "Erro")
        Return False

    End Function

    Public Function AbirProjeto(ByRef Config As CLP.clsConfiguracoes, ByRef TabProg As TabControl, ByRef Var As Collection, ByRef Proj As clsProjeto, ByVal Arquivo As String) As Boolean
        On Error GoTo Trata
        If FileIO.FileSystem.FileExists(Arquivo) = True Then 'Confere se o arquivo de projeto existe
            Proj = DeserializeBinary(Arquivo)  'Desserializa os dados
            ' Local is reset to the folder that contains the .prj, so a project moved elsewhere
            ' opens from where it now is.
            Proj.Local = FileIO.FileSystem.GetDirectoryInfo(Arquivo).Parent.FullName

            'Abre as configurações da Cpu
            If Proj.ArqConf <> "" Then  'Se o nome do arquivo de configuração não estiver em branco ele realiza a abertura das configurações e retira os endereços das variáveis
                ' A missing or unreadable configuration or variable file is only reported and
                ' opening goes on. False comes only from a missing .prj or an error caught by
                ' Trata.
                If AbreConfiguracao(Config, Proj.Local & "\" & Proj.ArqConf) = False Then
                    MsgBox("Erro ao abrir o arquivo " & Proj.ArqConf & " de configuração das variáveis.", MsgBoxStyle.Critical, "Erro")
                End If
            Else
                MsgBox("Arquivo de configurações inexistente no projeto.", MsgBoxStyle.Critical, "Erro")
            End If

            If Proj.ArqVar <> "" Then   'Abrir o arquivo de variável e reconstruir
                If AbreVariaveis(Var, Proj.Local & "\" & Proj.ArqVar) = False Then
                    MsgBox("Erro ao abrir o arquivo " & Proj.ArqVar & " que contém as variáveis do projeto.", MsgBoxStyle.Critical, "Erro")
                End If
            Else
                MsgBox("Arquivo de variáveis inexistente no projeto.", MsgBoxStyle.Critical, "Erro")

            End If

            ' All existing tabs are removed first. Each routine is then opened with SubstituirMain
            ' set to True, so LadMain is added as an ordinary tab without the replace prompt.
            TabProg.TabPages.Clear()
            'Abre as Rotinas
            If Proj.ArqRotinas.Count > 0 Then   'Se existirem rotinas no projeto
                Dim i As String

                For Each i In Proj.ArqRotinas 'Percorre todos os arquivos de rotina no instante
                    If AbreUmaRotina(TabProg, Proj.Local & "\" & i, True) = False Then   'Se a rotina não foi inicializada corretamente
                        MsgBox("Erro ao abrir o arquivo " & i & ".", MsgBoxStyle.Critical, "Erro")
                    End If
                Next

            Else
                MsgBox("Nenhuma rotina encontrada no projeto.", MsgBoxStyle.Critical, "Erro")
            End If

        Else
            Return False
        End If

        Return True

Trata:
        MsgBox(Err.Description, MsgBoxStyle.Critical, "Erro")
        Return False
    End Function

    Public Function AbreConfiguracao(ByRef Conf As CLP.clsConfiguracoes, ByVal Arquivo As String) As Boolean
        On Error GoTo Trata
        If FileIO.FileSystem.FileExists(Arquivo) Then
            Conf = DeserializeBinary(Arquivo)
            ' Conf is replaced through ByRef. Objects that an older file lacks are created with
            ' defaults, so the code that follows can use them.
            If IsNothing(Conf.PC.PortaSerial) Then
                Conf.PC.PortaSerial = New CLP.clsCOMPC
            End If
            If IsNothing(Conf.PC.PortaEthernet) Then
                Conf.PC.PortaEthernet = New CLP.clsEthernetPC
            End If

            If IsNothing(Conf.CPU1Trinium) Then
                Conf.CPU1Trinium = New CLP.clsCPU_Trinium
            End If

            If IsNothing(Conf.CPU2Trinium) Then
                Conf.CPU2Trinium = New CLP.clsCPU2_Trinium
            End If

            If IsNothing(Conf.CPUFentum) Then
                Conf.CPUFentum = New CLP.clsCPU_Fentum
            End If

            If IsNothing(Conf.CPUFentumII) Then
                Conf.CPUFentumII = New CLP.clsCPU_FentumII
            End If

            If IsNothing(Conf.CPUFentumIII) Then
                Conf.CPUFentumIII = New CLP.clsCPU_FentumIII
            End If

            ' A configuration saved with 12 system bits is changed to 16 bits and 15 bytes on the
            ' selected CPU and on the CPU objects listed here.
            If Conf.CPU_Selecionada.Bits_do_sistema = 12 Then
                Conf.CPU_Selecionada.Bits_do_sistema = 16
                Conf.CPU_Selecionada.Bytes_do_sistema = 15
                Conf.CPU1Trinium.Bits_do_sistema = 16
                Conf.CPU1Trinium.Bytes_do_sistema = 15
                Conf.CPU2Trinium.Bits_do_sistema = 16
                Conf.CPU2Trinium.Bytes_do_sistema = 15
                Conf.CPUConnFlex.Bits_do_sistema = 16
                Conf.CPUConnFlex.Bytes_do_sistema = 15
                Conf.CPUFentum.Bits_do_sistema = 16
                Conf.CPUFentum.Bytes_do_sistema = 15
                Conf.CPUFentumII.Bits_do_sistema = 16
                Conf.CPUFentumII.Bytes_do_sistema = 15

            End If

        Else
            Return False
        End If

        Return True

Trata:
        MsgBox(Err.Description, MsgBoxStyle.Critical, "Erro")
        Return False

    End Function

    Public Function AbreVariaveis(ByRef Variaveis As Collection, ByVal Arquivo As String) As Boolean
        On Error GoTo Trata
        If FileIO.FileSystem.FileExists(Arquivo) Then

            Variaveis = DeserializeBinary(Arquivo) 'Abre o arquivo de variável

            'Verificar se as variáveis internas foram atualizadas
            Dim i As Integer = 1
            ' i is a 1-based position, matching the indexes that Collection.Add takes for its
            ' After argument.
            Dim Flag As Boolean = False
            Dim Last As New CLP.clsVariavel
            Dim LocalS11 As Integer = -1
            Dim LocalB11 As Integer = -1

            ' The loop records where %S11 and %B11 are and stops at %S12. When %S12 is present,
            ' the project already has the newer system variables.
            For Each Last In Variaveis 'Percorre todas as variáveis
                If Last.Endereco = "%S11" Then      '%S11 serve para identificar a localização onde as variáveis %S11 a %S15 antes estavam
                    LocalS11 = i
                End If
                If Last.Endereco = "%B11" Then      'Ultiliza a localização de onde estavam as variáveis %B11 a %B15 antes para adicionar as variáveis novas além da %B15
                    LocalB11 = i
                End If

                If Last.Endereco = "%S12" Then  'Se o projeto possuir %S11 a %S15
                    Flag = True
                    Exit For

                End If

                i = i + 1

            Next

            If Flag = False Then    'Se Não tem o bit %S12 então é necessário incluir as variáveis do sistema novamente
                CriaNovosBitsSistema(Variaveis, LocalS11)
                ' Inserting the four bits after %S11 moves every later item four places on. For
                ' example, with %S11 at 20 and %B11 at 30, %B11 ends up at 34, so the new bytes go
                ' after 34, provided %B11 comes after %S11.
                CriaNovosBytesSistema(Variaveis, LocalB11 + 4)

            End If

        Else
            Return False
        End If


        Return True

Trata:
        MsgBox(Err.Description, MsgBoxStyle.Critical, "Erro")
        Return False

    End Function

    ''' <summary>
    ''' Adds %S12 to %S15 one after another, starting after position DepoisDe. Since it has no error
    ''' handler, a failing Add is handled by the caller's Trata.
    ''' </summary>
    Private Sub CriaNovosBitsSistema(ByRef Variaveis As Collection, ByVal DepoisDe As Integer)
        Dim i As Integer = 12
        For i = 12 To 15
            Dim var As New CLP.clsVariavel
            var.Tipo = CLP.modEnum.enuTipos_De_Dados.Bits_do_sistema
            var.Nome = ""
            var.Valor = 0
            var.Endereco = "%S" & i
            var.EnderecoAbsoluto = i

            Select Case i
                Case 12
                    var.Comentario = "Grava variáveis retentivas tipo bit (MR)"
                Case 13
                    var.Comentario = "Grava variáveis retentivas tipo 8bits (MBR)"
                Case 14
                    var.Comentario = "Grava variáveis retentivas tipo 16bits (MWR)"
                Case 15
                    var.Comentario = "Grava variáveis retentivas tipo 32bits (MDR)"
            End Select
            ' The address is the key, so adding a key that already exists raises an error. Moving
            ' DepoisDe forward keeps the order: with DepoisDe 20, %S12 goes to 21 and %S13 to 22.
            Variaveis.Add(var, var.Endereco, , DepoisDe)
            DepoisDe = DepoisDe + 1
        Next


    End Sub

    ''' <summary>
    ''' Adds %B12 to %B14 with empty comments, one after another, after position DepoisDe.
    ''' </summary>
    Private Sub CriaNovosBytesSistema(ByRef Variaveis As Collection, ByVal DepoisDe As Integer)
        Dim i As Integer = 12
        For i = 12 To 14
            Dim var As New CLP.clsVariavel
            var.Tipo = CLP.modEnum.enuTipos_De_Dados.Bytes_do_sistema
            var.Nome = ""
            var.Valor = 0
            var.Endereco = "%B" & i
            var.EnderecoAbsoluto = i
            var.Comentario = ""
            Variaveis.Add(var, var.Endereco, , DepoisDe)
            DepoisDe = DepoisDe + 1
        Next

    End Sub

    ''' <summary>
    ''' The .lad file holds a Collection whose items 1 and 2 are passed to AbrirDiagramaSalvo.
    ''' LadMain, when not set to be replaced, asks the user. A Yes loads it into the existing main
    ''' tab and a No returns False. Any other file gets a new ladder in a new tab.
    ''' </summary>
    Public Function AbreUmaRotina(ByRef TabProg As TabControl, ByVal Arquivo As String, ByVal SubstituirMain As Boolean) As Boolean
        On Error GoTo Trata
        Dim Lista As Collection
        ' The name is compared in upper case, so the file name's case does not matter.
        If FileIO.FileSystem.GetName(Arquivo).ToUpper = "LADMAIN.LAD" And SubstituirMain = False Then 'Se for o LadMain e o botão substituir for não pressionado então pula para a próxima rotina
            Dim mgbRet As MsgBoxResult = MsgBox("Deseja substituir a rotina Main do seu programa?", vbYesNo + vbQuestion, "Atenção")
            If mgbRet = vbYes Then
                If FileIO.FileSystem.FileExists(Arquivo) = True Then 'Confere se o arquivo a ser aberto existe
                    Lista = DeserializeBinary(Arquivo)
                    If Lista.Count > 0 Then
                        Dim x As TabPage
                        For Each x In TabProg.TabPages
                            If x.Name.ToUpper = "TABMAIN" Then
                                Dim ldlA As Ladder.Ladder
                                ' Each control of the main tab is treated as a Ladder, and only
                                ' the first one is loaded because of the Exit For.
                                For Each ldlA In x.Controls
                                    ldlA.AbrirDiagramaSalvo(Lista(1), Lista(2))
                                    ldlA.Refresh()
                                    Exit For
                                Next

                            End If

                        Next

                    End If
                End If
            Else
                Return False
            End If

        Else

            If FileIO.FileSystem.FileExists(Arquivo) = True Then 'Confere se o arquivo a ser aberto existe
                Lista = DeserializeBinary(Arquivo)
                If Lista.Count > 0 Then
                    Dim ldl As New Ladder.Ladder
                    Dim Pag As New TabPage
                    ' The ladder name is the file name without its last four characters. The tab
                    ' name is "tab" plus the file name without its first three and last four
                    ' characters. For example, LadAux.lad gives ladder LadAux, page tabAux and
                    ' text Aux. A file name shorter than seven characters makes Substring fail and
                    ' leads to Trata.
                    ldl.Name = FileIO.FileSystem.GetName(Arquivo).ToString.Substring(0, FileIO.FileSystem.GetName(Arquivo).ToString.Length - 4)
                    Pag.Name = "tab" & FileIO.FileSystem.GetName(Arquivo).ToString.Substring(3, FileIO.FileSystem.GetName(Arquivo).ToString.Length - 7)
                    Pag.Controls.Add(ldl)
                    Pag.Text = Pag.Name.Substring(3)
                    TabProg.TabPages.Add(Pag)
                    ' The size is set after the page is added, so the ladder takes the page's size
                    ' inside the tab control, and the anchors keep it fitted when the page is
                    ' resized.
                    ldl.Width = Pag.Width
                    ldl.Height = Pag.Height
                    ldl.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
                    ldl.AbrirDiagramaSalvo(Lista(1), Lista(2))
                End If

            Else
                Return False
            End If

        End If


        Return True
Trata:
        MsgBox(Err.Description, MsgBoxStyle.Critical, "Erro")
        Return False
    End Function

    Public Function SalvaRegistro(ByRef Reg As clsRegistro, ByVal Local As String) As Boolean
        On Error GoTo Trata

        ' Here Local is the full path of the file, not a folder.
        SerializeBinary(Reg, Local)
        Return True

Trata:
        MsgBox(Err.Description, MsgBoxStyle.Critical, "Erro")
        Return False

    End Function

End Module
