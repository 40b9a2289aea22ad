''' <summary>
''' Shows the history samples of the variables flagged for graphing as chart series, redrawn from
''' the Historico table on every timer tick. Load fills the chart-type combo, fills the checked list
''' with one item per variable whose Grafico is set, then builds one series per checked item.
''' Cria_series, AtualizaGrafico and the CSV export all walk CabecalhoHistorico in the same order
''' and count only Grafico variables, so list item k, the series name and the data column stay
''' matched. Historico column 0 holds the timestamp and header variable k sits in column k + 1.
''' Play/Pause starts and stops the timer, and Salvar writes a PNG or a semicolon-separated file of
''' raw values.
''' </summary>
Public Class frmGrafico
    ''' <summary>
    ''' True only while Load fills the list, so the ItemChecked events raised by the list items
    ''' being checked do not rebuild the series each time.
    ''' </summary>
    Dim CarregandoVar As Boolean

    Private Sub frmGrafico_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' TempoAmostragemHistorico is in seconds and the timer uses milliseconds, so 2 becomes
        ' 2000; btnPlayPause sets the interval again before enabling the timer.
        Timer1.Interval = TempoAmostragemHistorico * 1000
        ' Raises ComboBox2_SelectedIndexChanged, which parses this item's text as the line width
        ' for any series already in the chart.
        ComboBox2.SelectedIndex = 1
        carrega_tipos_grafico()
        CarregandoVar = True 'isso evita chamar a funçao cria_series 
        Carrega_Variaveis()
        CarregandoVar = False 'desta forma ja recebo a variável como criada sem chamar a função cria_series a cada iteração do loop da função Carrega_Variaveis 
        ' Runs once after the list is complete, because the list indices it reads must already
        ' exist.
        Cria_series()
    End Sub

    Sub carrega_tipos_grafico()
        ' Each numeric string parses to the enum member with that value, so combo position equals
        ' enum value; ComboBox1_SelectedIndexChanged casts SelectedIndex straight back relying on
        ' this.
        For i As Short = 0 To 28
            ComboBox1.Items.Add(System.Enum.Parse(GetType(DataVisualization.Charting.SeriesChartType), CStr(CInt(i))).ToString)
        Next
        ' This raises ComboBox1_SelectedIndexChanged before any series exist; Cria_series later
        ' sets Line on every series itself rather than reading this combo.
        ComboBox1.SelectedIndex = 3 'coloco linha como default
    End Sub

    Sub Carrega_Variaveis()
        For Each var As CLP.clsVariavel In CabecalhoHistorico
            'checa se a variável foi mnarcada para ser graficada
            If var.Grafico Then
                'acrescenta a variável a lista
                lstVariaveis.Items.Add(var.Nome)
                lstVariaveis.Items(lstVariaveis.Items.Count - 1).Checked = True 'marquei o ultimo item adicionado
            End If
        Next
    End Sub

    ''' <summary>
    ''' Rebuilds the series from scratch. With header [A flagged, B not, C flagged], the list holds
    ''' [A, C], so C is read at list index 1, not 2.
    ''' </summary>
    Sub Cria_series()
        Dim tmp_indice_lista As Integer = 0
        ' Clearing drops all points too, so after a check change the chart stays empty until the
        ' next timer tick refills it.
        Chart1.Series.Clear()
        'cria séries e adiciona pontos
        For Each var As CLP.clsVariavel In CabecalhoHistorico
            'checa se a variável foi mnarcada para ser graficada
            If var.Grafico Then
                If lstVariaveis.Items(tmp_indice_lista).Checked Then
                    'cria serie
                    Dim s As New DataVisualization.Charting.Series()
                    ' Type, width and markers are fixed here, so after a rebuild the combo and
                    ' checkbox choices no longer apply until they are changed again.
                    s.ChartType = DataVisualization.Charting.SeriesChartType.Line
                    s.XValueType = DataVisualization.Charting.ChartValueType.Time
                    s.Name = var.Nome
                    s.MarkerColor = Color.Black
                    s.MarkerStyle = DataVisualization.Charting.MarkerStyle.Circle
                    s.BorderWidth = 4
                    s.MarkerBorderWidth = 8
                    'acrescenta serie ao grafico
                    Chart1.Series.Add(s)
                End If
                ' Advances only for flagged variables, keeping step with the list items added by
                ' Carrega_Variaveis.
                tmp_indice_lista += 1
            End If
        Next
    End Sub

    Private Sub AtualizaGrafico()
        'este procedimento atualiza o gráfico a medida que novos pontos forem acrescentado, basta, chamar este procedimento, por isso está sendo chamado por uma rotina que contola o timer
        Dim indice_coluna As Integer = 1 'coluna 0 é a data/hora
        Dim tempo As Date
        Dim indice_cabecalho As Integer = 0
        For Each var As CLP.clsVariavel In CabecalhoHistorico
            'checa se a variável foi mnarcada para ser graficada
            If var.Grafico Then
                If lstVariaveis.Items(indice_cabecalho).Checked Then
                    ' The series is looked up by name; it exists because Cria_series created it
                    ' under the same flagged-and-checked test.
                    Chart1.Series(var.Nome).Points.Clear()
                    ' Every tick replots the whole buffer, starting from index Amostras - 1 and
                    ' ending at 0. A row whose timestamp cell is " " is treated as not yet filled
                    ' and skipped.
                    For i As Integer = CInt(Amostras - 1) To 0 Step -1
                        If Historico(0, i) <> " " Then
                            tempo = CDate(Historico(0, i))
                            ' X is the time text, not a date value. The stored string goes through
                            ' CLng before normaliza scales it.
                            Chart1.Series(var.Nome).Points.AddXY(Format(tempo, "HH:mm:ss"), normaliza(var, CLng(Historico(indice_coluna, i))))
                        End If
                    Next
                End If
                indice_cabecalho += 1
            End If
            indice_coluna += 1
        Next
    End Sub

    ''' <summary>
    ''' Divides by the largest value of the variable's type and multiplies by the numFE full scale.
    ''' With numFE at 100, an 8-bit 128 gives 128 / 255 * 100 = 50.2, rounded to 50, and a 12-bit
    ''' analog 4095 gives 100. A type not listed returns the Long default of 0.
    ''' </summary>
    Private Function normaliza(ByRef var As CLP.clsVariavel, ByVal valor As Long) As Long
        'função que normaliza o valor pelo fundo de escala do gráfico
        Select Case var.Tipo
            Case CLP.modEnum.enuTipos_De_Dados.Bits_do_sistema, CLP.modEnum.enuTipos_De_Dados.Entradas_Digitais, CLP.modEnum.enuTipos_De_Dados.Saidas_Digitais, CLP.modEnum.enuTipos_De_Dados.Memorias_bits, CLP.modEnum.enuTipos_De_Dados.Memorias_bits_retentivos, CLP.modEnum.enuTipos_De_Dados.Memorias_32_bits_unsigned, CLP.modEnum.enuTipos_De_Dados.Memorias_retentivas_32_bits_unsigned 'int de 32 bits
                ' Bits and 32-bit values are divided by 1, so a bit at 1 plots as the full-scale
                ' value itself.
                Return CLng(valor / 1 * numFE.Value)
            Case CLP.modEnum.enuTipos_De_Dados.Memorias_8_bits_retentivos, CLP.modEnum.enuTipos_De_Dados.Memorias_8_bits, CLP.modEnum.enuTipos_De_Dados.Bytes_do_sistema 'byte de 8 bit
                Return CLng(valor / (2 ^ 8 - 1) * numFE.Value)
            Case CLP.modEnum.enuTipos_De_Dados.Acumulador_timers, CLP.modEnum.enuTipos_De_Dados.Acumulador_contador, CLP.modEnum.enuTipos_De_Dados.Memorias_retentivas_16_bits, CLP.modEnum.enuTipos_De_Dados.Memorias_16_bits 'int de 16 bit
                Return CLng(valor / (2 ^ 16 - 1) * numFE.Value)
            Case CLP.modEnum.enuTipos_De_Dados.Entradas_Analogicas, CLP.modEnum.enuTipos_De_Dados.Saidas_Analogicas
                Return CLng(valor / (2 ^ 12 - 1) * numFE.Value)
        End Select
    End Function

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        AtualizaGrafico()
    End Sub

    Private Sub btnPlayPause_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPlayPause.Click
        If btnPlayPause.Text = "Play" Then
            ' If FinalizarThread is True, the click changes nothing and the button keeps saying
            ' Play.
            If modHistorico.FinalizarThread = False Then 'testo se a thread de historico foi iniciada
                btnPlayPause.Text = "Pause"
                Timer1.Interval = TempoAmostragemHistorico * 1000
                Timer1.Enabled = True
            End If
        ElseIf btnPlayPause.Text = "Pause" Then
            btnPlayPause.Text = "Play"
            Timer1.Enabled = False
        End If
    End Sub

    Private Sub lstVariaveis_ItemChecked(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs) Handles lstVariaveis.ItemChecked
        ' After loading, every check or uncheck rebuilds all series; their points come back on the
        ' next tick.
        If CarregandoVar = False Then 'não cria as series se estiver sendo montado a grade onde haverão itens checados
            Cria_series()
        End If
    End Sub

    Private Sub lstVariaveis_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstVariaveis.SelectedIndexChanged

    End Sub

    Private Sub btnSalvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSalvar.Click
        Dim caminho As String
        Dim SaveFileDialog1 As New SaveFileDialog()
        SaveFileDialog1.Filter = "Portable Network Graphics (*.png)|*.png|separado por vírgula (*.csv)|*.csv"
        SaveFileDialog1.FilterIndex = 1
        SaveFileDialog1.RestoreDirectory = True

        If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            caminho = SaveFileDialog1.FileName
            If caminho = "" Then Exit Sub

            ' FilterIndex is 1-based in the filter string order, so 1 is PNG and 2 is CSV.
            If SaveFileDialog1.FilterIndex = 1 Then
                Me.Chart1.SaveImage(caminho, DataVisualization.Charting.ChartImageFormat.Png)
            Else
                Dim conteudo As String
                Dim indice_var As Integer
                Dim indice_tmp As Integer
                Dim tempo As Date

                conteudo = "Data/Hora;"
                'Cabeçalho
                For Each serie As DataVisualization.Charting.Series In Chart1.Series
                    ' Columns follow the current series, which are exactly the checked flagged
                    ' variables, matching the value loop below.
                    conteudo &= serie.Name & ";"
                Next
                ' Drops the trailing semicolon. With no series the header is just "Data/Hora".
                conteudo = conteudo.Substring(0, conteudo.Length - 1) & Environment.NewLine.ToString()
                For i As Integer = CInt(Amostras - 1) To 0 Step -1
                    If Historico(0, i) <> " " Then
                        tempo = CDate(Historico(0, i))
                        conteudo &= tempo.ToString & ";"
                        'mesmas colunas de AtualizaGrafico: a variável k do cabeçalho está na coluna k + 1
                        indice_var = 1
                        indice_tmp = 0
                        For Each var As CLP.clsVariavel In CabecalhoHistorico
                            If var.Grafico Then
                                ' Raw Historico text is written without normaliza, which is why
                                ' the message below is shown.
                                If lstVariaveis.Items(indice_tmp).Checked Then conteudo &= Historico(indice_var, i) & ";"
                                indice_tmp += 1
                            End If
                            indice_var += 1
                        Next
                        conteudo = conteudo.Substring(0, conteudo.Length - 1) & Environment.NewLine.ToString()
                    End If
                Next
                conteudo = conteudo.Substring(0, conteudo.Length - 1) & Environment.NewLine.ToString()
                ' StreamWriter on a path creates the file or overwrites an existing one.
                Dim arquivo As System.IO.TextWriter = New System.IO.StreamWriter(caminho)
                arquivo.Write(conteudo)
                arquivo.Close()
                MsgBox("Os dados exportados não são normalizados pelo fundo de escala do gráfico.")
            End If
        End If
    End Sub


    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        For Each serie As DataVisualization.Charting.Series In Chart1.Series
            serie.ChartType = CType(ComboBox1.SelectedIndex, DataVisualization.Charting.SeriesChartType)
        Next
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        If CheckBox1.Checked = True Then
            For Each serie As DataVisualization.Charting.Series In Chart1.Series
                serie.IsValueShownAsLabel = True
            Next
        ElseIf CheckBox1.Checked = False Then
            For Each serie As DataVisualization.Charting.Series In Chart1.Series
                serie.IsValueShownAsLabel = False
            Next
        End If
    End Sub

    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        For Each serie As DataVisualization.Charting.Series In Chart1.Series
            ' CInt throws if the combo text is not numeric, so its items must be numbers.
            serie.BorderWidth = CInt(ComboBox2.Text)
        Next
    End Sub

    Private Sub CheckBox2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox2.CheckedChanged
        If CheckBox2.Checked = True Then
            ' 3D mode drops markers and uses width 1; unchecking restores circles and the
            ' ComboBox2 width.
            Chart1.ChartAreas(0).Area3DStyle.Enable3D = True
            For Each serie As DataVisualization.Charting.Series In Chart1.Series
                serie.MarkerStyle = DataVisualization.Charting.MarkerStyle.None
                serie.BorderWidth = 1
            Next
        ElseIf CheckBox2.Checked = False Then
            Chart1.ChartAreas(0).Area3DStyle.Enable3D = False
            For Each serie As DataVisualization.Charting.Series In Chart1.Series
                serie.MarkerStyle = DataVisualization.Charting.MarkerStyle.Circle
                serie.BorderWidth = CInt(ComboBox2.Text)
            Next
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    Private Sub numFE_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles numFE.ValueChanged

    End Sub
End Class
