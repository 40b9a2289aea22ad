Option Strict On
Imports CLP

Public Class frmImpressao

    Dim Rotinas As Collection ' coleção global de rotinas
    Dim Variaveis As Collection ' coleção global de variáveis

    Dim LinhasPorPagina As Integer ' menor que a linha maxima por pagina
    Dim Simbolos(,) As Simbolo 'copia da estrutura
    Dim Grupos() As MesmoNó 'argumento das instruções paralelas
    Dim Lin As Integer 'numero da linha da estrutura inicial
    Dim Cabecalho As String 'aucilia o imprime do cabecalho
    Dim Pagina As Integer ' numero da pagina
    Dim ImprimirVariaveis As Boolean
    Dim Projeto As String
    Dim Folha As Bitmap ' página desenhada para a impressora no Mono (PrintPage)

    Public Function Imprimir(ByVal Rotinas_ As Collection, _
                             ByVal Variaveis_ As Collection) As Boolean

        Rotinas = Rotinas_
        Variaveis = Variaveis_

        For Each Rotina As Collection In Rotinas

            ' Every routine is ticked by default. The list text must match the name with its
            ' prefix removed, because the matching in the print handlers compares these strings.
            lstRotinas.Items.Add(Rotina(3).ToString.Substring(3), True)
            ' Only the last routine's item 4 is kept as the project name.
            Projeto = CStr(Rotina(4))

        Next

        lstRotinas.Items.Add("Variáveis", True)
        Me.ShowDialog()
        Return False

    End Function

    Private Sub PrintDocument1_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintDocument1.BeginPrint

        Dim foi As Boolean

        Ajusta_Zoom(1)
        Margem_D = CShort(PrintDocument1.DefaultPageSettings.Margins.Right)
        Margem_E = CShort(PrintDocument1.DefaultPageSettings.Margins.Left)
        Margem_S = CShort(PrintDocument1.DefaultPageSettings.Margins.Top)
        Margem_I = CShort(PrintDocument1.DefaultPageSettings.Margins.Bottom)
        ' This is how many ladder rows fit between the margins. For example, a height of 1100 with
        ' margins of 100 and 100 over a cell height of 40 gives 900 \ 40 = 22.
        LinhasPorPagina = CInt(((PrintDocument1.PrinterSettings.DefaultPageSettings.PaperSize.Height _
                                - PrintDocument1.DefaultPageSettings.Margins.Bottom _
                                - PrintDocument1.DefaultPageSettings.Margins.Top) _
                                \ Celula.Height))
        Lin = 0
        ' Page numbering restarts with each print run.
        Pagina = 1
        ImprimirVariaveis = False

        Dim Item As Object
        ' Rotinas(1) needs at least one routine; an empty collection throws here.
        Dim Instruçoes As Collection = CType(Rotinas(1), Collection)

        'eliminar a flag de impresso
        For Each Instruçoes In Rotinas

            ' Item 5 is the "Impresso" marker added when a routine is picked for printing; it is
            ' cleared here so that each run, such as a preview followed by printing from it,
            ' starts with every routine unprinted.
            If Instruçoes.Count = 5 Then
                Instruçoes.Remove(5)
            End If

        Next Instruçoes

        'Prepara para Imprimir
        'confirmação do texto dos items listados
        For Each Instruçoes In Rotinas

            For Each Item In lstRotinas.CheckedItems
                ' Count = 4 means the routine is unprinted. Item 3 carries a three-character
                ' prefix before the name shown in the list.
                If Instruçoes(3).ToString.Substring(3) = Item.ToString And Instruçoes.Count = 4 Then

                    Simbolos = CType(Instruçoes(1), Simbolo(,))
                    Grupos = CType(Instruçoes(2), MesmoNó())
                    Colunas = UBound(Simbolos, 1)
                    Cabecalho = "Projeto: " & Projeto & "     Rotina: " & Instruçoes(3).ToString.Substring(3)
                    Instruçoes.Add("Impresso")
                    foi = True
                    Exit For
                End If
            Next Item
            If foi = True Then
                Exit For
            End If
        Next

        ' If no routine is ticked, printing starts with the variable list, using rows of the large
        ' font's height, as ImprimeVariavel advances them.
        If foi = False Then

            For Each Item In lstRotinas.CheckedItems

                If Item.ToString = "Variáveis" Then
                    ImprimirVariaveis = True
                    ' variáveis
                    LinhasPorPagina = CInt(((PrintDocument1.PrinterSettings.DefaultPageSettings.PaperSize.Height _
                                          - PrintDocument1.DefaultPageSettings.Margins.Bottom _
                                          - PrintDocument1.DefaultPageSettings.Margins.Top) _
                                          \ FonteGrande.Height))
                    ' Collection indexes start at 1, so the variable list starts at its first
                    ' item.
                    Lin = 1
                    Exit For
                End If

            Next Item
        End If

    End Sub

    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        'a cada cabeçalho ---instruções---> cabecalho

        Dim g As Graphics = e.Graphics
        Dim TemMais As Boolean = True

        ' Mono's printer Graphics places DrawString text in points but lines in the page's
        ' hundredths of an inch; there a printed page is drawn as the preview draws it, on a bitmap
        ' (3 pixels per hundredth), and printed whole. The printer reads the bitmap when the page
        ' ends, so it is kept until the next page.
        If Type.GetType("Mono.Runtime") IsNot Nothing AndAlso Not PrintDocument1.PrintController.IsPreview Then
            Folha = New Bitmap(e.PageBounds.Width * 3, e.PageBounds.Height * 3)
            g = Graphics.FromImage(Folha)
            g.Clear(Color.White)
            g.ScaleTransform(3, 3)
        End If

        If ImprimirVariaveis = True Then

            'funçao para imprimir cada rotina
            TemMais = True
            Dim ColP As Integer = 0

            CabecalhoVariavel(CShort(ColP), CShort(PrintDocument1.DefaultPageSettings.PaperSize.Width), g)
            modImpressao.Cabecalho("Variáveis do projeto " & Projeto, Pagina, CShort(PrintDocument1.DefaultPageSettings.PaperSize.Width), g)

            While ColP < LinhasPorPagina

                Dim v As clsVariavel = CType(Variaveis(Lin), clsVariavel)

                Lin += 1
                ' Variables with an empty name are skipped without using a row on the page.
                If v.Nome <> "" Then
                    ImprimeVariavel(CShort(ColP), CShort(PrintDocument1.DefaultPageSettings.PaperSize.Width), v, g)
                    ColP += 1

                End If
                ' Printing of the list ends once Lin passes Variaveis.Count.
                If Lin > Variaveis.Count Then
                    TemMais = False
                    ImprimirVariaveis = False
                    ColP = LinhasPorPagina
                End If
            End While

        Else

            Dim ColP As Integer
            Dim Item As Object
            Dim Instruçoes As Collection

            'funçao para imprimir cada linha
            For ColP = 0 To LinhasPorPagina - 1
                If ColP = 0 Then
                    modImpressao.Cabecalho(Cabecalho, Pagina, CShort(PrintDocument1.DefaultPageSettings.PaperSize.Width), g)
                End If
                'imprime linha
                If IsNothing(Simbolos) = False Then

                    ImprimeLinha(Lin, ColP, g, Simbolos, Grupos)
                    Lin += 1
                    'Marca impressão da rotina
                    If Lin >= UBound(Simbolos, 2) Then
                        'Marca como impresso
                        Instruçoes = CType(Rotinas(1), Collection)
                        TemMais = False
                        For Each Instruçoes In Rotinas
                            'procura outra rotina da seleçao
                            For Each Item In lstRotinas.CheckedItems
                                If Instruçoes(3).ToString.Substring(3) = Item.ToString And Instruçoes.Count = 4 Then
                                    'muda dados da rotina para variaveis globais iguais as da rotina selecionada
                                    Simbolos = CType(Instruçoes(1), Simbolo(,))
                                    Grupos = CType(Instruçoes(2), MesmoNó())
                                    Colunas = UBound(Simbolos, 1)
                                    Cabecalho = "Projeto: " & Projeto & "     Rotina: " & Instruçoes(3).ToString.Substring(3)
                                    Instruçoes.Add("Impresso")
                                    TemMais = True
                                    Lin = 0
                                    Exit For
                                Else
                                    If TemMais Then
                                        Exit For
                                    End If
                                End If
                            Next Item
                        Next Instruçoes
                        ' Leaving the loop with TemMais set ends the page, so the next routine
                        ' starts on a new page with its own header.
                        If TemMais Then
                            Exit For
                        Else
                            'verificar se é preciso imprimir variaveis
                            For Each Item In lstRotinas.CheckedItems
                                If Item.ToString = "Variáveis" Then
                                    ' The variable list also starts on a new page. The row count
                                    ' is recalculated for the variable rows.
                                    ImprimirVariaveis = True
                                    ' variáveis
                                    LinhasPorPagina = CInt(((PrintDocument1.PrinterSettings.DefaultPageSettings.PaperSize.Height _
                                                          - PrintDocument1.DefaultPageSettings.Margins.Bottom _
                                                          - PrintDocument1.DefaultPageSettings.Margins.Top) _
                                                          \ FonteGrande.Height))
                                    TemMais = True
                                    Lin = 1
                                    Exit For
                                End If
                            Next Item
                            Exit For
                        End If
                    End If
                End If

            Next ColP
        End If


        If g IsNot e.Graphics Then
            e.Graphics.DrawImage(Folha, e.PageBounds)
            g.Dispose()
        End If

        Pagina += 1
        If TemMais Then
            e.HasMorePages = True
        Else
            e.HasMorePages = False
        End If

    End Sub

    Private Sub frmImpressao_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Mono's preview has a ToolBar (.NET's, a ToolStrip, prints by itself) whose print button
        ' does nothing; it prints here, as .NET's does, through a standard controller rather than
        ' the preview's.
        For Each Barra As ToolBar In PrintPreviewDialog1.Controls.OfType(Of ToolBar)()
            AddHandler Barra.ButtonClick, Sub(s, a)
                                              If a.Button IsNot Barra.Buttons(0) Then Exit Sub
                                              PrintDocument1.PrintController = New Printing.StandardPrintController
                                              PrintDocument1.Print()
                                          End Sub
        Next
    End Sub

    Private Sub btnVisualizar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimir.Click
        PrintPreviewDialog1.ShowDialog()
    End Sub

    Private Sub btnConfigurar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConfigurar.Click

        If PrintDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' The margins and paper size read in BeginPrint come from these settings, so they
            ' apply to the next preview.
            PrintDocument1.DefaultPageSettings = PrintDialog1.PrinterSettings.DefaultPageSettings
            PrintDocument1.PrinterSettings = PrintDialog1.PrinterSettings
            ' Mono's PrintDialog also puts its own controller on the document, which the preview
            ' would then keep, printing to the printer instead of previewing.
            PrintDocument1.PrintController = New Printing.StandardPrintController
        End If

    End Sub

    Private Sub btnSair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSair.Click
        Me.Close()
    End Sub

End Class
