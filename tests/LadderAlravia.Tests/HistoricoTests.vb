Imports System.Reflection
Imports LadderAlravia

''' <summary>
''' [history] Recording history from the stand-in PLC, the history viewer and the chart with its CSV export.
''' </summary>
Public Class HistoricoTests

    ''' <summary>
    ''' Reads a private instance field by name through reflection; GetField returns Nothing for an
    ''' unknown name, so a wrong name fails here with a NullReferenceException.
    ''' </summary>
    Private Shared Function Privado(ByVal Tipo As Type, ByVal Objeto As Object, ByVal Nome As String) As Object
        Return Tipo.GetField(Nome, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Objeto)
    End Function

    ''' <summary>
    ''' Reads the plotted y values of one chart series from the private Values field of its point
    ''' collection.
    ''' </summary>
    Private Shared Function Pontos(ByVal Grafico As frmGrafico, ByVal Serie As String) As List(Of Double)
        Dim P = Grafico.Chart1.Series(Serie).Points
        Return Privado(P.GetType(), P, "Values")
    End Function

    <Fact>
    Public Sub History_records_samples_newest_first_that_the_viewer_shows_and_the_chart_plots_and_exports()
        Using CLP As New CLPSimulado()
            Dim Contato As clsOperando = Nothing
            Dim Janela = MonitorTests.Abrir(CLP.Porta, Contato)
            ' A GUID file name keeps runs from sharing or overwriting one CSV.
            Dim Arquivo = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString & ".csv")
            Try
                ' The variable added as ED1 is found in Variaveis under %I0.
                modHistorico.Adicionar_var("ED1") : Variaveis("%I0").Grafico = False ' history only
                modHistorico.Adicionar_var("MW0") : modHistorico.Adicionar_var("SD1")
                ' Sample k must read MW0(k) and SD1(k), with three samples in all; both start at 0
                ' so the first sample needs no write.
                Dim MW0 = {0, 26214, 65535}, SD1 = {0, 1, 0}
                Janela.tsbHistorico.PerformClick()
                ' Editing stays locked while history is recording.
                Assert.False(Janela.mnuEditar.Enabled)
                Dim ModMaster As ClassLibrary1.clsModbus = Campo(Janela, "ModMaster")
                For k = 0 To 2
                    ' Row k gets a timestamp once the (k+1)-th sample is stored; only then are the
                    ' next values written, so each sample sees one set of values.
                    CLPSimulado.Esperar(Function() modHistorico.Historico(0, k) <> " ")
                    If k < 2 Then ModMaster.EscreverWord(9000, MW0(k + 1)) : ModMaster.EscreverBit(0, SD1(k + 1) = 1)
                Next
                ' Column 0 holds the timestamp and column i+1 the variable at header index i.
                Dim T = modHistorico.Historico
                Dim Cab = modHistorico.CabecalhoHistorico.Cast(Of clsVariavel).Select(Function(V) V.Nome).ToList()
                For Linha = 0 To 2
                    ' Rows are newest first, so row 0 holds the last values written and row 2 the
                    ' first: Linha 0 expects MW0(2) = 65535.
                    Assert.Equal(CStr(MW0(2 - Linha)), T(Cab.IndexOf("MW0") + 1, Linha))
                    Assert.Equal(CStr(SD1(2 - Linha)), T(Cab.IndexOf("SD1") + 1, Linha))
                    ' Each row's time must be strictly earlier than the row above it.
                    If Linha > 0 Then Assert.True(CDate(T(0, Linha)) < CDate(T(0, Linha - 1)))
                Next

                Janela.VisualizarHistoricoToolStripMenuItem.PerformClick()
                Dim Visor = Application.OpenForms.OfType(Of frmHistorico).Single()
                Dim Ultima = Visor.dtgHistorico.Rows(Visor.dtgHistorico.RowCount - 1)
                ' The viewer's last grid row matches history row 2, the oldest sample, cell by
                ' cell across the time column and every header column.
                Assert.Equal(Enumerable.Range(0, Cab.Count + 1).Select(Function(C) T(C, 2)), Ultima.Cells.Cast(Of DataGridViewCell).Select(Function(C) CStr(C.Value)))
                Visor.Close()

                Janela.VisualizarGraficoToolStripMenuItem.PerformClick()
                Dim Grafico = Application.OpenForms.OfType(Of frmGrafico).Single()
                ' Play starts the chart; pausing after three SD1 points leaves the first three
                ' values fixed for the asserts.
                Grafico.btnPlayPause.PerformClick()
                CLPSimulado.Esperar(Function() Pontos(Grafico, "SD1").Count >= 3)
                Grafico.btnPlayPause.PerformClick()
                ' The chart plots oldest first, scaled so that 65535 is 1000: 26214 / 65535 * 1000
                ' = 400, and a set bit plots as 1000.
                Assert.Equal({0.0, 400, 1000}, Pontos(Grafico, "MW0").Take(3))
                Assert.Equal({0.0, 1000, 0}, Pontos(Grafico, "SD1").Take(3))

                ' Stopping history unlocks editing again; the variable-monitor button stays off
                ' because program monitoring was never started.
                Janela.tsbHistorico.PerformClick()
                Assert.True(Janela.mnuEditar.Enabled)
                Assert.False(Janela.tsbMonitorarVariaveis.Enabled)

                ResponderArquivo(Arquivo, 1) ' the CSV filter
                Grafico.btnSalvar.PerformClick()
                ' Sorting puts the CSV columns in header order after the time column; ED1 has
                ' Grafico = False, so it is not exported.
                Dim Colunas = {0, Cab.IndexOf("MW0") + 1, Cab.IndexOf("SD1") + 1}.OrderBy(Function(C) C).ToList()
                Dim Linhas = IO.File.ReadAllLines(Arquivo)
                ' The header line is "Data/Hora" followed by the exported variable names, all
                ' joined with semicolons.
                Assert.Equal("Data/Hora;" & String.Join(";", Colunas.Skip(1).Select(Function(C) Cab(C - 1))), Linhas(0))
                For Linha = 0 To 2
                    ' CSV rows run oldest first, so CSV line Linha+1 is history row 2-Linha; the
                    ' time is parsed and printed again with CDate(...).ToString, which gives the
                    ' format the export is expected to write.
                    Assert.Equal(CDate(T(0, 2 - Linha)).ToString & String.Concat(Colunas.Skip(1).Select(Function(C) ";" & T(C, 2 - Linha))), Linhas(Linha + 1))
                Next
                Grafico.Close()
            Finally
                ' File.Delete does not throw when the file was never written.
                IO.File.Delete(Arquivo)
                MonitorTests.Fechar(Janela)
            End Try
        End Using
    End Sub

End Class
