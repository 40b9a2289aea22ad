' Lists the program's variables in a grid so the user can type a value for each one and send it to
' the controller over Modbus. On load the grid is filled from the Variaveis collection; each edit
' of the value column is range-checked against the variable's data type; clicking the button
' column opens a serial or Ethernet link as configured, writes the value, reads it back and shows
' the value that was read. The caller must set Modmaster, Config and Variaveis before the form is
' shown, because loading and sending use them directly.
Imports CLP

Public Class frmForcarVarivel
    Public Modmaster As ClassLibrary1.clsModbus
    Public Config As CLP.clsConfiguracoes
    ''' <summary>
    ''' Source for the grid rows; it is read only on load, while address lookups go through
    ''' modVariaveis.Variaveis instead.
    ''' </summary>
    Public Variaveis As Collection


    Private Sub frmForcarVarivel_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ForcarVariaveis()
    End Sub

    ''' <summary>
    ''' Builds one row per variable with columns name, address, value and an "Enviar" button,
    ''' skipping unnamed variables, routines and constants.
    ''' </summary>
    Private Sub ForcarVariaveis()
        Dim var As clsVariavel
        Dim Lista_aux As New Collection
        Dim cont_aux As Integer

        cont_aux = 0
        For Each var In Variaveis
            cont_aux = cont_aux + 1
            ' Only named variables get a row; function blocks and constants are left out.
            If var.Nome <> "" And var.Tipo <> enuTipos_De_Dados.Rotina Then
                If var.Tipo <> enuTipos_De_Dados.Constante Then
                    Me.dtgSetVar.Rows.Add(var.Nome, var.Endereco, var.ValorMonitorado, "Enviar")
                    ' Overwrites the monitored value just added, so every row starts at "0" rather
                    ' than the last value read.
                    Me.dtgSetVar.Item(2, Me.dtgSetVar.Rows.Count - 1).Value = "0"
                End If
            End If
        Next
        ' Puts the first row's value cell in focus; the check avoids indexing row 0 of an empty
        ' grid.
        If Me.dtgSetVar.Rows.Count > 0 Then
            Me.dtgSetVar.Item(2, 0).Selected = True
        End If
    End Sub

    Private Sub dtgSetVar_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dtgSetVar.CellEndEdit
        If e.ColumnIndex = 2 Then
            ' The address in column 1 is the lookup key for validation; a row without an address
            ' has its value reset to "0".
            If Me.dtgSetVar.Item(1, e.RowIndex).Value <> "" Then
                If Valida_valor(Me.dtgSetVar.Item(1, e.RowIndex).Value, Me.dtgSetVar.Item(2, e.RowIndex).Value) = False Then
                    Me.dtgSetVar.Item(2, e.RowIndex).Value = 0
                End If
            Else
                Me.dtgSetVar.Item(2, e.RowIndex).Value = "0"
            End If

        End If
    End Sub

    ''' <summary>
    ''' Returns True only for a numeric value within 0 to the type's maximum; otherwise shows a
    ''' message and returns False.
    ''' </summary>
    Private Function Valida_valor(endereco As String, valor As String) As Boolean
        Dim var As clsVariavel
        Dim tempMaximo As Integer
        Dim tempMinimo As Integer

        var = modVariaveis.Variaveis(endereco)
        ' If the address is not found, or its type has no case below, the maximum stays 0, so only
        ' 0 is accepted.
        tempMaximo = 0
        tempMinimo = 0
        If Not IsNothing(var) Then
            Select Case var.Tipo
                Case enuTipos_De_Dados.Memorias_retentivas_16_bits : tempMaximo = 65535
                Case enuTipos_De_Dados.Acumulador_timers : tempMaximo = 4095
                Case enuTipos_De_Dados.Memorias_16_bits : tempMaximo = 65535
                Case enuTipos_De_Dados.Memorias_32_bits_unsigned : tempMaximo = 65535
                Case enuTipos_De_Dados.Memorias_bits : tempMaximo = 1
                Case enuTipos_De_Dados.Entradas_Digitais : tempMaximo = 1
                Case enuTipos_De_Dados.Memorias_8_bits : tempMaximo = 255
                Case enuTipos_De_Dados.Saidas_Digitais : tempMaximo = 1
                Case enuTipos_De_Dados.Saidas_Analogicas : tempMaximo = 255
                Case enuTipos_De_Dados.Entradas_Analogicas : tempMaximo = 65535
            End Select
        End If

        ' Example: an 8-bit memory given "300" fails 0-255, shows "(0-255)" and the caller resets
        ' the cell to 0.
        If IsNumeric(valor) Then
            If (CDbl(valor) >= tempMinimo And CDbl(valor) <= tempMaximo) Then
                Return True
            Else
                MsgBox("Valor fora dos limites (" & tempMinimo & "-" & tempMaximo & ").", MsgBoxStyle.Information, "Erro")
                Return False
            End If
        Else
            MsgBox("Valor fora não numérico.", MsgBoxStyle.Information, "Erro")
            Return False
        End If
    End Function

    Private Sub dtgSetVar_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dtgSetVar.CellContentClick
        Dim Valor_CLP As Integer
        Dim Endereco_Absoluto As Integer
        Dim var As clsVariavel
        Dim valor As Integer
        Dim PortAberta As Boolean

        ' Header clicks have RowIndex -1; only the button column (index 3) sends a value.
        If e.RowIndex < 0 OrElse e.ColumnIndex <> 3 Then Exit Sub
        If Me.dtgSetVar.Item(1, e.RowIndex).Value <> "" Then
            var = modVariaveis.Variaveis(Me.dtgSetVar.Item(1, e.RowIndex).Value)
            If Not IsNothing(var) Then
                ' A port is opened only when it is not already open, and PortAberta records that
                ' this handler opened it, so the Finally block closes only that port and leaves a
                ' link that was already open alone. If opening fails, nothing is written.
                If Config.PC.Interface_de_Monitoramento = modEnum.enuInterface.Serial Then
                    If Modmaster.PortaSerialAberta = False Then
                        If Modmaster.AbrirPotaSerial(Config.PC.Endereco_CLP, Config.PC.PortaSerial.Porta_COM, Config.PC.PortaSerial.Velocidade, 400) = True Then
                            PortAberta = True
                        Else
                            Exit Sub
                        End If
                    End If
                ElseIf Config.PC.Interface_de_Monitoramento = modEnum.enuInterface.Ethernet Then
                    If Modmaster.PortaEthernetAberta = False Then
                        If Modmaster.AbrirPotaEthernet(Config.PC.Endereco_CLP, Config.PC.PortaEthernet.Porta, Config.PC.PortaEthernet.strIP, 400) = True Then
                            PortAberta = True
                        Else
                            Exit Sub
                        End If
                    End If
                End If
                Try
                    ' The cell value is converted to Integer, and bit types then pass it through
                    ' CBool, so any nonzero value writes True.
                    valor = Me.dtgSetVar.Item(2, e.RowIndex).Value
                    ' Each type adds its own base offset to EnderecoAbsoluto. For example, a bit
                    ' memory with EnderecoAbsoluto 12 is written at 5012. Bit types use
                    ' EscreverBit and word types use EscreverWord, and each write is followed by a
                    ' read-back into ValorMonitorado. Types with no case here are not written.
                    Select Case var.Tipo
                        Case enuTipos_De_Dados.Saidas_Digitais
                            Endereco_Absoluto = 0 + var.EnderecoAbsoluto
                            Modmaster.EscreverBit(Endereco_Absoluto, CBool(valor))
                            var.ValorMonitorado = Modmaster.LerSaidaDigital(Endereco_Absoluto)
                        Case enuTipos_De_Dados.Entradas_Digitais
                            Endereco_Absoluto = 1000 + var.EnderecoAbsoluto
                            Modmaster.EscreverBit(Endereco_Absoluto, CBool(valor))
                            var.ValorMonitorado = Modmaster.LerEntradaDigital(Endereco_Absoluto)
                        Case enuTipos_De_Dados.Memorias_bits
                            Endereco_Absoluto = 5000 + var.EnderecoAbsoluto
                            Modmaster.EscreverBit(Endereco_Absoluto, CBool(valor))
                            var.ValorMonitorado = Modmaster.LerEntradaDigital(Endereco_Absoluto)
                        Case enuTipos_De_Dados.Memorias_8_bits
                            Endereco_Absoluto = 0 + var.EnderecoAbsoluto
                            Modmaster.EscreverWord(Endereco_Absoluto, valor)
                            var.ValorMonitorado = Modmaster.LerWord(Endereco_Absoluto)
                        Case enuTipos_De_Dados.Saidas_Analogicas
                            Endereco_Absoluto = 3000 + var.EnderecoAbsoluto
                            Modmaster.EscreverWord(Endereco_Absoluto, valor)
                            var.ValorMonitorado = Modmaster.LerWord(Endereco_Absoluto)
                        Case enuTipos_De_Dados.Entradas_Analogicas
                            Endereco_Absoluto = 4000 + var.EnderecoAbsoluto
                            Modmaster.EscreverWord(Endereco_Absoluto, valor)
                            var.ValorMonitorado = Modmaster.LerWord(Endereco_Absoluto)
                        Case enuTipos_De_Dados.Memorias_32_bits_unsigned
                            Endereco_Absoluto = 7000 + var.EnderecoAbsoluto
                            Modmaster.EscreverWord(Endereco_Absoluto, valor)
                            var.ValorMonitorado = Modmaster.LerWord(Endereco_Absoluto)
                        Case enuTipos_De_Dados.Acumulador_timers
                            Endereco_Absoluto = 8500 + var.EnderecoAbsoluto
                            Modmaster.EscreverWord(Endereco_Absoluto, valor)
                            var.ValorMonitorado = Modmaster.LerWord(Endereco_Absoluto)
                        Case enuTipos_De_Dados.Memorias_16_bits
                            Endereco_Absoluto = 9000 + var.EnderecoAbsoluto
                            Modmaster.EscreverWord(Endereco_Absoluto, valor)
                            var.ValorMonitorado = Modmaster.LerWord(Endereco_Absoluto)
                        Case enuTipos_De_Dados.Memorias_retentivas_16_bits
                            Endereco_Absoluto = 9500 + var.EnderecoAbsoluto
                            Modmaster.EscreverWord(Endereco_Absoluto, valor)
                            var.ValorMonitorado = Modmaster.LerWord(Endereco_Absoluto)
                    End Select
                Finally
                    ' Runs even when a write or read throws; the exception then goes on and the
                    ' grid is not updated.
                    If PortAberta Then Modmaster.FecharPorta()
                End Try
                ' Shows the value read back from the device, not the value that was typed.
                dtgSetVar.Item(2, e.RowIndex).Value = var.ValorMonitorado
            End If
        End If
    End Sub

    ''' <summary>
    ''' Closes the form without sending anything further.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Me.Close()
    End Sub
End Class
