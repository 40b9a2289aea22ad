Imports System.Drawing.Printing

''' <summary>
''' [print] Arquivo > Imprimir: frmImpressao's document, run through a preview controller, holds
''' every routine's rungs and then the variable list, each drawn once and inside the margins.
''' Under Mono the preview controller too needs an installed printer (CUPS with its PDF printer).
''' </summary>
Public Class ImpressaoTests

    <Fact>
    Public Sub Print_draws_every_rung_and_named_variable_once_inside_the_margins()
        Dim Janela = AbrirJanelaPrincipal()
        Dim Paginas As New List(Of Bitmap)
        Dim Margens As Margins = Nothing
        Dim Erro As Exception = Nothing
        Dim Relogio As New Timer With {.Interval = 100}
        Try
            ' Main has 40 rungs (more than a page), Conta 5.
            Dim Grid As Ladder.Ladder = Campo(Janela, "Grid")
            Grid.AbrirDiagramaSalvo(New Simbolo(10, 40) {}, New MesmoNó(0) {})
            Dim Conta As New Ladder.Ladder With {.Name = "ladConta"}
            Conta.AbrirDiagramaSalvo(New Simbolo(10, 5) {}, New MesmoNó(0) {})
            Janela.tabPrograma.TabPages.Add("tabConta", "Conta")
            Janela.tabPrograma.TabPages("tabConta").Controls.Add(Conta)
            For i = 1 To 120
                Variaveis.Add(New clsVariavel With {.Endereco = "%M" & (100 + i), .Nome = "V" & i}, "%M" & (100 + i))
            Next
            Variaveis.Add(New clsVariavel With {.Endereco = "%M998", .Nome = ""}, "%M998")
            Variaveis.Add(New clsVariavel With {.Endereco = "%M999", .Nome = "ULTIMA"}, "%M999")
            Dim Nomeadas = Variaveis.Cast(Of clsVariavel)().Count(Function(V) V.Nome <> "")

            AddHandler Relogio.Tick, Sub()
                                         Dim F = Application.OpenForms.OfType(Of LadderAlravia.frmImpressao)().FirstOrDefault()
                                         If F Is Nothing Then Return
                                         Relogio.Stop()
                                         Try
                                             Dim Controle As New PreviewPrintController
                                             F.PrintDocument1.PrintController = Controle
                                             F.PrintDocument1.Print()
                                             Margens = F.PrintDocument1.DefaultPageSettings.Margins
                                             Paginas.AddRange(Controle.GetPreviewPageInfo().Select(Function(P) New Bitmap(P.Image)))
                                         Catch Ex As Exception
                                             Erro = Ex
                                         End Try
                                         F.Close()
                                     End Sub
            Relogio.Start()
            Janela.ImprimirToolStripMenuItem.PerformClick()
            If Erro IsNot Nothing Then Throw Erro

            ' Rungs: the grey rail, one cell high per rung, left of Margem_E. Variables: a rule
            ' across the page under each row, below the top margin.
            Dim Altura = Paginas(0).Height, Largura = Paginas(0).Width
            Dim Util = Altura - Margens.Top - Margens.Bottom
            Dim Rungs = 0, Linhas = 0
            For Each Pagina In Paginas
                Dim Trilho = Enumerable.Range(0, Altura).Count(Function(Y) Pagina.GetPixel(Margens.Left - 1, Y).G < 200)
                Rungs += CInt(Trilho / modImpressao.Celula.Height)
                Dim Regua = Function(Y As Integer) Enumerable.Range(0, 20).All(Function(K) Pagina.GetPixel(Margens.Left + 5 + K * (Largura - Margens.Left - Margens.Right - 10) \ 19, Y).G < 160)
                Linhas += Enumerable.Range(Margens.Top, Util).Count(Function(Y) Regua(Y) AndAlso Not Regua(Y - 1))
                Assert.DoesNotContain(Enumerable.Range(Altura - Margens.Bottom + 2, Margens.Bottom - 2), Function(Y) Enumerable.Range(0, Largura).Any(Function(X) Pagina.GetPixel(X, Y).G < 200))
            Next
            Assert.Equal(45, Rungs)
            Assert.Equal(Nomeadas, Linhas)
            Dim PorPagina = Util \ modImpressao.Celula.Height, VarPorPagina = Util \ modImpressao.FonteGrande.Height
            Assert.Equal(CInt(Math.Ceiling(40 / PorPagina) + Math.Ceiling(5 / PorPagina) + Math.Ceiling(Nomeadas / VarPorPagina)), Paginas.Count)
        Finally
            Relogio.Dispose()
            Fechar(Janela)
        End Try
    End Sub

End Class
