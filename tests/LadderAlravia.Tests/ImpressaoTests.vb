Imports System.Drawing.Printing

''' <summary>
''' [print] Arquivo > Imprimir: frmImpressao's document, run through a preview controller, holds
''' every routine's rungs and then the variable list, each drawn once and inside the margins.
''' Under Mono the preview controller too needs an installed printer (CUPS with its PDF printer);
''' the PDF that this printer writes in ~/PDF is read back with pdftoppm (poppler-utils).
''' </summary>
Public Class ImpressaoTests

    <Fact>
    Public Sub Print_draws_every_rung_and_named_variable_once_inside_the_margins()
        Dim Janela = AbrirJanelaPrincipal()
        Dim Paginas As New List(Of Bitmap)
        Dim Margens As Margins = Nothing
        Dim Erro As Exception = Nothing
        ' Arquivo > Imprimir shows frmImpressao modally and the click does not return until it
        ' closes, so this UI timer, run by that modal loop, does the printing from inside it.
        Dim Relogio As New Timer With {.Interval = 100}
        Try
            ' Main has 40 rungs (more than a page), Conta 5.
            Dim Grid As Ladder.Ladder = Campo(Janela, "Grid")
            ' These array sizes give Main the 40 rungs and Conta the 5 rungs of the earlier
            ' comment; the 45 asserted later is their sum.
            Grid.AbrirDiagramaSalvo(New Simbolo(10, 40) {}, New MesmoNó(0) {})
            Dim Conta As New Ladder.Ladder With {.Name = "ladConta"}
            Conta.AbrirDiagramaSalvo(New Simbolo(10, 5) {}, New MesmoNó(0) {})
            ' Conta is added only as a tab holding its own ladder control, with no routine created
            ' through the menus.
            Janela.tabPrograma.TabPages.Add("tabConta", "Conta")
            Janela.tabPrograma.TabPages("tabConta").Controls.Add(Conta)
            ' 120 named variables push the list past one page.
            For i = 1 To 120
                Variaveis.Add(New clsVariavel With {.Endereco = "%M" & (100 + i), .Nome = "V" & i}, "%M" & (100 + i))
            Next
            ' The unnamed %M998 must print no row, and the named ULTIMA must still print one.
            Variaveis.Add(New clsVariavel With {.Endereco = "%M998", .Nome = ""}, "%M998")
            Variaveis.Add(New clsVariavel With {.Endereco = "%M999", .Nome = "ULTIMA"}, "%M999")
            ' This counts every named variable in the collection, not only those added here, so
            ' the expected row count follows whatever else is defined.
            Dim Nomeadas = Variaveis.Cast(Of clsVariavel)().Count(Function(V) V.Nome <> "")
            Dim PastaPdf = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), "PDF")
            ' Files already in ~/PDF are noted first, so that the new PDF is the only file found
            ' by difference later.
            Dim Pdfs = Function() If(IO.Directory.Exists(PastaPdf), IO.Directory.GetFiles(PastaPdf, "*.pdf"), {})
            Dim PdfsAntes = Pdfs()

            AddHandler Relogio.Tick, Sub()
                                         Dim F = Application.OpenForms.OfType(Of LadderAlravia.frmImpressao)().FirstOrDefault()
                                         If F Is Nothing Then Return
                                         ' The timer is stopped before printing so that a later
                                         ' tick cannot print the document a second time.
                                         Relogio.Stop()
                                         Try
                                             Dim Controle As New PreviewPrintController
                                             F.PrintDocument1.PrintController = Controle
                                             F.PrintDocument1.Print()
                                             ' The margins are read after printing so the pixel
                                             ' checks use the values the pages were drawn with.
                                             Margens = F.PrintDocument1.DefaultPageSettings.Margins
                                             ' Each preview page is copied into a new Bitmap so
                                             ' that it can be read after the form and its
                                             ' controller are gone.
                                             Paginas.AddRange(Controle.GetPreviewPageInfo().Select(Function(P) New Bitmap(P.Image)))
                                             ' Then to the printer, as the preview's print button does.
                                             F.PrintDocument1.PrintController = New StandardPrintController
                                             F.PrintDocument1.Print()
                                         Catch Ex As Exception
                                             ' The exception is kept here and thrown again once
                                             ' the modal form has returned, so that it fails the
                                             ' test.
                                             Erro = Ex
                                         End Try
                                         ' Closing the print form lets the menu click return.
                                         F.Close()
                                     End Sub
            Relogio.Start()
            Janela.ImprimirToolStripMenuItem.PerformClick()
            If Erro IsNot Nothing Then Throw Erro

            ' Rungs: the grey rail, one cell high per rung, left of Margem_E. Variables: a rule
            ' across the page under each row, below the top margin.
            Dim Altura = Paginas(0).Height, Largura = Paginas(0).Width
            ' Util is the printable height between the top and bottom margins.
            Dim Util = Altura - Margens.Top - Margens.Bottom
            Dim Rungs = 0, Linhas = 0
            For Each Pagina In Paginas
                ' This counts the dark pixels in the column just left of the left margin; each
                ' rung draws a rail one cell high, so if the cell were 30 pixels high, 600 such
                ' pixels would mean 20 rungs.
                Dim Trilho = Enumerable.Range(0, Altura).Count(Function(Y) Pagina.GetPixel(Margens.Left - 1, Y).G < 200)
                Rungs += CInt(Trilho / modImpressao.Celula.Height)
                ' Regua(Y) is true when 20 points spread evenly from Left+5 to Right-5 are all
                ' darker than G 160, meaning a rule crosses the whole text width at Y; text along
                ' the row leaves gaps.
                Dim Regua = Function(Y As Integer) Enumerable.Range(0, 20).All(Function(K) Pagina.GetPixel(Margens.Left + 5 + K * (Largura - Margens.Left - Margens.Right - 10) \ 19, Y).G < 160)
                ' Only rows where a rule begins are counted, so a rule several pixels thick counts
                ' once.
                Linhas += Enumerable.Range(Margens.Top, Util).Count(Function(Y) Regua(Y) AndAlso Not Regua(Y - 1))
                ' Nothing may be drawn in the bottom margin, apart from 2 pixels of slack below
                ' the printable area.
                Assert.DoesNotContain(Enumerable.Range(Altura - Margens.Bottom + 2, Margens.Bottom - 2), Function(Y) Enumerable.Range(0, Largura).Any(Function(X) Pagina.GetPixel(X, Y).G < 200))
            Next
            Assert.Equal(45, Rungs)
            Assert.Equal(Nomeadas, Linhas)
            ' Every routine and the variable list start on a new page; for example, with 25 rungs
            ' per page the routines would take ceil(40/25) + ceil(5/25) = 3 pages before the
            ' variables.
            Dim PorPagina = Util \ modImpressao.Celula.Height, VarPorPagina = Util \ modImpressao.FonteGrande.Height
            Assert.Equal(CInt(Math.Ceiling(40 / PorPagina) + Math.Ceiling(5 / PorPagina) + Math.Ceiling(Nomeadas / VarPorPagina)), Paginas.Count)

            ' The printed PDF shows what the preview shows: its pages, rendered at the preview's
            ' size, have ink within 2 pixels of nearly every dark pixel of the preview.
            Dim Pdf As String = Nothing, Tamanho As Long = -1, Fim = Now.AddSeconds(60)
            ' The PDF counts as complete once its size stays the same across one-second polls;
            ' after 60 seconds the loop stops and NotNull fails.
            Do Until (Pdf IsNot Nothing AndAlso New IO.FileInfo(Pdf).Length = Tamanho) OrElse Now > Fim
                If Pdf IsNot Nothing Then Tamanho = New IO.FileInfo(Pdf).Length
                Threading.Thread.Sleep(1000)
                Pdf = Pdfs().Except(PdfsAntes).FirstOrDefault()
            Loop
            Assert.NotNull(Pdf)
            Dim Prefixo = IO.Path.Combine(IO.Path.GetTempPath(), "impresso" & Guid.NewGuid().ToString("N"))
            ' pdftoppm renders each page as a grey PGM at the preview's pixel size, so pixel (X,
            ' Y) on both images covers the same spot.
            Process.Start("pdftoppm", "-gray -scale-to-x " & Largura & " -scale-to-y " & Altura & " """ & Pdf & """ " & Prefixo).WaitForExit()
            ' The rendered files are sorted by name to put them in page order.
            Dim Folhas = IO.Directory.GetFiles(IO.Path.GetTempPath(), IO.Path.GetFileName(Prefixo) & "*.pgm").OrderBy(Function(A) A).ToArray()
            Assert.Equal(Paginas.Count, Folhas.Length)
            For i = 0 To Folhas.Length - 1
                ' A binary 8-bit PGM ends with one byte per pixel, so Base skips its header.
                Dim Dados = IO.File.ReadAllBytes(Folhas(i)), Base = Dados.Length - Largura * Altura
                ' Perto looks for ink (a byte below 224) in a 5×5 window around (X, Y), clipped at
                ' every edge of the page.
                Dim Perto = Function(X As Integer, Y As Integer) Enumerable.Range(Math.Max(Y - 2, 0), 5).Any(Function(V) V < Altura AndAlso Enumerable.Range(Math.Max(X - 2, 0), 5).Any(Function(U) U < Largura AndAlso Dados(Base + V * Largura + U) < 224))
                Dim Total = 0, Faltam = 0
                For Y = 0 To Altura - 1
                    For X = 0 To Largura - 1
                        ' Only preview pixels darker than G 128 are compared.
                        If Paginas(i).GetPixel(X, Y).G >= 128 Then Continue For
                        Total += 1
                        If Not Perto(X, Y) Then Faltam += 1
                    Next
                Next
                ' Fewer than 5% of the dark pixels may lack nearby ink: out of 10000 dark pixels,
                ' at most 499 may be missing.
                Assert.True(Faltam < Total * 0.05, "page " & (i + 1) & ": " & Faltam & " of " & Total & " dark pixels of the preview are not on the PDF")
                IO.File.Delete(Folhas(i))
            Next
            IO.File.Delete(Pdf)
        Finally
            Relogio.Dispose()
            Fechar(Janela)
        End Try
    End Sub

End Class
