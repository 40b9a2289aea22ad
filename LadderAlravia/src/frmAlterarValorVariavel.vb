' Shows a grid where the user picks named variables, types a value and writes it to the controller
' over a Modbus connection, then reads the value back into the grid. Each row holds the name in
' column 0, the address in column 1, the value in column 2, a write button in column 3 and the
' comment in column 4. The shared Variaveis collection supplies the names, and its Forcar flags
' record which variables are listed, so rows come back when the form is opened again. Modmaster
' and Config must be assigned before a write is clicked.
Imports CLP
Imports ClassLibrary1
Imports System.Windows.Forms

Public Class frmAlterarValorVariavel
    Public Modmaster As clsModbus
    Public Config As clsConfiguracoes

    Private Sub frmAlterarValorVariavel_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Rows for forced variables are built first, then one blank row is appended so the grid
        ' always ends with an empty entry row.
        Carrega_Variaveis()
        Nova_Linha()
    End Sub

    Public Sub Carrega_Variaveis()
        For Each v As clsVariavel In Variaveis
            ' Only variables flagged Forcar get a row, and their value column starts at 0 rather
            ' than at the device's current value.
            If v.Forcar Then
                Nova_Linha()
                Dim c As DataGridViewComboBoxCell
                c = dtgSetVar(0, dtgSetVar.Rows.Count - 1)
                c.Value = v.Nome

                Dim x As DataGridViewTextBoxCell
                x = dtgSetVar(1, dtgSetVar.Rows.Count - 1)
                x.Value = v.Endereco

                x = dtgSetVar(2, dtgSetVar.Rows.Count - 1)
                x.Value = 0

                x = dtgSetVar(4, dtgSetVar.Rows.Count - 1)
                x.Value = v.Comentario
            End If
        Next
    End Sub

    ''' <summary>
    ''' The combo list is filled per cell, so a name added to Variaveis later appears only in rows
    ''' created after that.
    ''' </summary>
    Public Sub Nova_Linha()
        dtgSetVar.Rows.Add()
        Dim cbo As DataGridViewComboBoxCell
        Dim txtb As DataGridViewTextBoxCell
        cbo = dtgSetVar(0, dtgSetVar.Rows.Count - 1)
        For Each s As String In Lista_Nome_Das_Variaveis()
            cbo.Items.Add(s)
        Next
        txtb = dtgSetVar(2, dtgSetVar.Rows.Count - 1)
        txtb.Value = 0
    End Sub

    ''' <summary>
    ''' Variables with an empty name are left out, so they can never be picked in the tag column.
    ''' </summary>
    Public Function Lista_Nome_Das_Variaveis() As Collection
        Dim c As New Collection
        For Each v As clsVariavel In Variaveis
            If v.Nome <> "" Then

                c.Add(v.Nome)
            End If
        Next
        Return c
    End Function

    Private Sub dtgSetVar_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dtgSetVar.CellClick
        ' Clicking the last row appends another, keeping a spare blank row below the one being
        ' edited.
        If e.RowIndex = dtgSetVar.Rows.Count - 1 Then
            Nova_Linha()
        End If

        ' Selecting the name cell of a filled row clears that variable's Forcar flag, and
        ' CellEndEdit sets it again for whichever name is left in the cell. Replacing a name
        ' therefore drops the old variable from the rows restored on the next load.
        If e.ColumnIndex = 0 AndAlso e.RowIndex >= 0 Then
            If dtgSetVar(0, e.RowIndex).Value <> "" Then
                Dim v As clsVariavel
                v = Uma_var(dtgSetVar(0, e.RowIndex).Value)
                v.Forcar = False
            End If
        End If
    End Sub

    Private Sub dtgSetVar_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dtgSetVar.CellEndEdit
        If e.ColumnIndex = 0 Then
            If dtgSetVar(0, e.RowIndex).Value <> "" Then
                Dim v As clsVariavel
                v = Uma_var(dtgSetVar(0, e.RowIndex).Value)
                v.Forcar = True
                ' The address copied here is what column 2 validation and the write look up later.
                dtgSetVar(1, e.RowIndex).Value = v.Endereco
                dtgSetVar(4, e.RowIndex).Value = v.Comentario
            End If
        End If
        ' With no address the value is simply reset to 0, because there is no variable to take a
        ' range from.
        If e.ColumnIndex = 2 Then
            If dtgSetVar(1, e.RowIndex).Value <> "" Then
                If Not Valida_valor(dtgSetVar(1, e.RowIndex).Value, dtgSetVar(2, e.RowIndex).Value) Then
                    dtgSetVar(2, e.RowIndex).Value = 0
                End If
            Else
                dtgSetVar(2, e.RowIndex).Value = "0"
            End If
        End If
    End Sub

    ''' <summary>
    ''' The function value is assigned on every pass, so with no match the last variable is
    ''' returned, and an empty collection returns Nothing.
    ''' </summary>
    Public Function Uma_var(ByVal Nome) As clsVariavel
        For Each v As clsVariavel In Variaveis
            Uma_var = v
            If v.Nome = Nome Then
                Exit For
            End If
        Next
    End Function

    ''' <summary>
    ''' The variable is looked up with the address text as key. If that gives Nothing or its type
    ''' has no case, vMax stays 0 and only 0 passes. Example: an Acumulador_timers variable with
    ''' value 5000 fails 5000 &lt;= 4095, the message shows 0-4095, and CellEndEdit resets the cell
    ''' to 0.
    ''' </summary>
    Private Function Valida_valor(ByVal endereco As String, ByVal valor As String) As Boolean
        Dim vMax, vmin As Integer
        Dim v As clsVariavel
        v = Variaveis.Item(endereco)
        vmin = 0
        If Not IsNothing(v) Then
            Select Case v.Tipo
                Case modEnum.enuTipos_De_Dados.Memorias_8_bits
                    vMax = 255
                Case modEnum.enuTipos_De_Dados.Saidas_Analogicas
                    vMax = 255
                Case modEnum.enuTipos_De_Dados.Entradas_Digitais
                    vMax = 1
                Case modEnum.enuTipos_De_Dados.Memorias_bits
                    vMax = 1
                Case modEnum.enuTipos_De_Dados.Acumulador_timers
                    vMax = 4095
                Case modEnum.enuTipos_De_Dados.Saidas_Digitais
                    vMax = 1
                Case modEnum.enuTipos_De_Dados.Memorias_16_bits
                    vMax = 65535
                Case modEnum.enuTipos_De_Dados.Entradas_Analogicas, modEnum.enuTipos_De_Dados.Memorias_retentivas_16_bits, modEnum.enuTipos_De_Dados.Memorias_32_bits_unsigned
                    vMax = 65535
                Case Else
            End Select
        End If
        If IsNumeric(valor) Then
            If valor >= vmin And valor <= vMax Then
                Return True
            Else
                MsgBox("Valor fora dos limites (" & vmin & "-" & vMax & ").", MsgBoxStyle.Information, "Erro")
                Return False
            End If
        Else
            MsgBox("Valor fora não numérico.", MsgBoxStyle.Information, "Erro")
            Return False
        End If
    End Function

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    Private Sub dtgSetVar_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dtgSetVar.CellContentClick
        Dim iEndereco As Integer
        If e.RowIndex < 0 OrElse e.ColumnIndex <> 3 Then Exit Sub
        If dtgSetVar(1, e.RowIndex).Value <> "" Then
            Dim Pode_Apos_Sair_Fechar As Boolean
            Dim v As clsVariavel

            v = Variaveis.Item(dtgSetVar(1, e.RowIndex).Value)
            If Not IsNothing(v) Then
                ' A closed interface is opened just for this write, and Pode_Apos_Sair_Fechar
                ' marks it to be closed again; a connection that was already open is reused and
                ' left open. A failed open ends the handler without writing.
                If Config.PC.Interface_de_Monitoramento = modEnum.enuInterface.Serial Then
                    If Not Modmaster.PortaSerialAberta Then
                        If Not Modmaster.AbrirPotaSerial(Config.PC.Endereco_CLP, Config.PC.PortaSerial.Porta_COM, Config.PC.PortaSerial.Velocidade, 400) Then Exit Sub
                        Pode_Apos_Sair_Fechar = True
                    End If
                ElseIf Config.PC.Interface_de_Monitoramento = modEnum.enuInterface.Ethernet Then
                    If Not Modmaster.PortaEthernetAberta Then
                        If Not Modmaster.AbrirPotaEthernet(Config.PC.Endereco_CLP, Config.PC.PortaEthernet.Porta, Config.PC.PortaEthernet.strIP, 400) Then Exit Sub
                        Pode_Apos_Sair_Fechar = True
                    End If
                End If

                Try
                    Dim x As Integer
                    ' The conversion to Integer and any Modbus error happen inside Try, so Finally
                    ' still closes a port opened above. The exception is not caught, so the
                    ' read-back display at the end is skipped.
                    x = dtgSetVar(2, e.RowIndex).Value

                    ' Each type adds its own offset to EnderecoAbsoluto; for example a
                    ' Memorias_16_bits variable with EnderecoAbsoluto 12 is written at 9012. Bit
                    ' types use EscreverBit and the others EscreverWord, each followed by a read
                    ' of the same address into ValorMonitorado. Types with no case write nothing.
                    Select Case v.Tipo
                        Case modEnum.enuTipos_De_Dados.Saidas_Digitais
                            iEndereco = 0 + v.EnderecoAbsoluto
                            Modmaster.EscreverBit(iEndereco, x)
                            v.ValorMonitorado = Modmaster.LerSaidaDigital(iEndereco)
                        Case modEnum.enuTipos_De_Dados.Entradas_Digitais
                            iEndereco = 1000 + v.EnderecoAbsoluto
                            Modmaster.EscreverBit(iEndereco, x)
                            v.ValorMonitorado = Modmaster.LerEntradaDigital(iEndereco)
                        Case modEnum.enuTipos_De_Dados.Memorias_bits
                            iEndereco = 5000 + v.EnderecoAbsoluto
                            Modmaster.EscreverBit(iEndereco, x)
                            v.ValorMonitorado = Modmaster.LerEntradaDigital(iEndereco)
                        Case modEnum.enuTipos_De_Dados.Memorias_8_bits
                            iEndereco = 0 + v.EnderecoAbsoluto
                            Modmaster.EscreverWord(iEndereco, x)
                            v.ValorMonitorado = Modmaster.LerWord(iEndereco)
                        Case modEnum.enuTipos_De_Dados.Saidas_Analogicas
                            iEndereco = 3000 + v.EnderecoAbsoluto
                            Modmaster.EscreverWord(iEndereco, x)
                            v.ValorMonitorado = Modmaster.LerWord(iEndereco)
                        Case modEnum.enuTipos_De_Dados.Entradas_Analogicas
                            iEndereco = 4000 + v.EnderecoAbsoluto
                            Modmaster.EscreverWord(iEndereco, x)
                            v.ValorMonitorado = Modmaster.LerWord(iEndereco)
                        Case modEnum.enuTipos_De_Dados.Memorias_32_bits_unsigned
                            iEndereco = 7000 + v.EnderecoAbsoluto
                            Modmaster.EscreverWord(iEndereco, x)
                            v.ValorMonitorado = Modmaster.LerWord(iEndereco)
                        Case modEnum.enuTipos_De_Dados.Acumulador_timers
                            iEndereco = 8500 + v.EnderecoAbsoluto
                            Modmaster.EscreverWord(iEndereco, x)
                            v.ValorMonitorado = Modmaster.LerWord(iEndereco)
                        Case modEnum.enuTipos_De_Dados.Memorias_16_bits
                            iEndereco = 9000 + v.EnderecoAbsoluto
                            Modmaster.EscreverWord(iEndereco, x)
                            v.ValorMonitorado = Modmaster.LerWord(iEndereco)
                        Case modEnum.enuTipos_De_Dados.Memorias_retentivas_16_bits
                            iEndereco = 9500 + v.EnderecoAbsoluto
                            Modmaster.EscreverWord(iEndereco, x)
                            v.ValorMonitorado = Modmaster.LerWord(iEndereco)
                        Case Else
                    End Select
                Finally
                    If Pode_Apos_Sair_Fechar Then
                        Modmaster.FecharPorta()
                    End If
                End Try

                ' The cell is overwritten with the value read back, so it shows what the device
                ' reports after the write.
                dtgSetVar(2, e.RowIndex).Value = v.ValorMonitorado
            End If
        End If
    End Sub
End Class
