Imports System.Reflection
Imports IL

''' <summary>
''' [libs] ladder to IL (modValidacao, Ladder_IL, IL_To_Texto) and [compile] Compilar, Compilar
''' Debug and the error list. Ladders are drawn with the editor's Novo_Simbolo; row 0 is the
''' header comment. Operand names are the variables a new project has (ED1 %I0, SD1 %Q0, M0,
''' MW0, T0).
''' </summary>
Public Class CompilarTests

    ''' <summary>
    ''' The symbol's class is picked from its type, then the strings fill the operands from index 1
    ''' on: Poe(G, TON, 1, 3, "ED1", "10", "M0", "T0") sets Operandos(1) to Operandos(4).
    ''' </summary>
    Private Shared Sub Poe(ByVal G As Ladder.Ladder, ByVal Tipo As enuTipo_de_simbolo, ByVal Col As Short, ByVal Lin As Short, ByVal ParamArray Valores() As String)
        Dim Classe = If(Tipo = enuTipo_de_simbolo.NA Or Tipo = enuTipo_de_simbolo.NF, enuClasse_do_simbolo.Contato,
                        If(Tipo = enuTipo_de_simbolo.SAIDA, enuClasse_do_simbolo.Saida, enuClasse_do_simbolo.Bloco))
        G.Seleciona_Simbolo(Col, Lin)
        G.Novo_Simbolo(Tipo, Classe)
        For i = 0 To Valores.Length - 1
            G.Simbolos(Col, Lin).Operandos(i + 1).Valor = Valores(i)
        Next
    End Sub

    Private Shared Sub Liga(ByVal G As Ladder.Ladder, ByVal Col As Short, ByVal Lin As Short)
        G.Seleciona_Simbolo(Col, Lin)
        G.Ligacao_Vertical_Abaixo()
    End Sub

    ''' <summary>Validates and converts one ladder as Compilar does; returns the IL text lines.</summary>
    Private Shared Function IL_Da_Ladder(ByVal Janela As LadderAlravia.frmPrincipal, ByVal G As Ladder.Ladder) As String()
        Assert.Empty(Ladder.modValidacao.ValidaTodasAsConexoes(G))
        Assert.Empty(Ladder.modValidacao.ValidaTodasAsVariaveis(G))
        ' Ladder_IL returns a one-based Collection: item 1 is the IL converted below, and item 2
        ' holds the conversion errors, which must be empty.
        Dim IL As Collection = Ladder_IL("Main", G.Simbolos, G.Grupos)
        Assert.Empty(IL(2))
        ' Besides the IL, the text conversion takes the project variable list and the routine list
        ' kept in the window's private Subrotinas field.
        Dim Texto = IL_To_Texto(IL(1), LadderAlravia.modForm.VarList(CLP.modVariaveis.Variaveis), Campo(Janela, "Subrotinas"))
        Return Texto.Split({vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
    End Function

    <Fact>
    Public Sub Second_coil_joined_by_a_vertical_link_stays_on_the_rung()
        Dim Janela = AbrirJanelaPrincipal()
        Try
            Dim G As Ladder.Ladder = Campo(Janela, "Grid")
            ' Both coils in column 3, reached through horizontal links; the vertical link drawn last.
            Poe(G, enuTipo_de_simbolo.NA, 0, 1, "ED1")
            G.Seleciona_Simbolo(1, 1) : G.Ligacao_Horizontal() : G.Ligacao_Horizontal()
            Poe(G, enuTipo_de_simbolo.SAIDA, 3, 1, "SD1")
            G.Seleciona_Simbolo(1, 2) : G.Ligacao_Horizontal() : G.Ligacao_Horizontal()
            Poe(G, enuTipo_de_simbolo.SAIDA, 3, 2, "M0")
            Liga(G, 0, 1)
            ' One LD and then both OUTs, so row 2's coil shares row 1's contact instead of
            ' starting a rung of its own.
            Assert.Equal({"ROT 0", "LD %I0", "OUT %Q0", "OUT %M0", "END 0"}, IL_Da_Ladder(Janela, G))
        Finally
            ' Placed in Finally so the window closes even when an assertion throws.
            Fechar(Janela)
        End Try
    End Sub

    ''' <summary>Adds a routine as the program does once frmNovaSub returns its name; gives its ladder.</summary>
    Private Shared Function NovaSub(ByVal Janela As LadderAlravia.frmPrincipal, ByVal Nome As String) As Ladder.Ladder
        ' CriaSub is private, so it is reached by reflection.
        Janela.GetType().GetMethod("CriaSub", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Janela, {Nome})
        ' The new tab is named "tab" plus the routine name, and its first control is the routine's
        ' ladder.
        Return Janela.tabPrograma.TabPages("tab" & Nome).Controls(0)
    End Function

    <Fact>
    Public Sub Two_routines_compile_to_IL_text_and_bytes_with_routine_addresses()
        Dim Janela = AbrirJanelaPrincipal()
        Try
            Dim G As Ladder.Ladder = Campo(Janela, "Grid")
            Poe(G, enuTipo_de_simbolo.NA, 0, 1, "ED1")
            Poe(G, enuTipo_de_simbolo.NF, 1, 1, "M0")
            ' Joined up at column 0, this contact becomes the OR branch of row 1, read before the
            ' NF's ANI.
            Poe(G, enuTipo_de_simbolo.NA, 0, 2, "M0")
            Liga(G, 0, 1)
            Poe(G, enuTipo_de_simbolo.SAIDA, 2, 1, "SD1")
            Poe(G, enuTipo_de_simbolo.NA, 0, 3, "ED1")
            Poe(G, enuTipo_de_simbolo.TON, 1, 3, "ED1", "10", "M0", "T0")
            Poe(G, enuTipo_de_simbolo.SAIDA, 2, 3, "M0")
            Poe(G, enuTipo_de_simbolo.NA, 0, 5, "M0")
            Poe(G, enuTipo_de_simbolo.ADD, 1, 5, "MW0", "5", "MW0")
            Poe(G, enuTipo_de_simbolo.SAIDA, 2, 5, "SD1")
            Poe(G, enuTipo_de_simbolo.NA, 0, 7, "ED1")
            ' CAL names Motor before the routine exists; Motor is created next, and the call
            ' compiles as CAL 1.
            Poe(G, enuTipo_de_simbolo.CAL, 1, 7, "Motor")
            Dim Motor = NovaSub(Janela, "Motor")
            Poe(Motor, enuTipo_de_simbolo.NA, 0, 1, "SD1")
            Poe(Motor, enuTipo_de_simbolo.SAIDA, 1, 1, "M0")

            ' Compile: the size window shows the bytes of all frames.
            Dim Tamanho As String = Nothing
            ' The timer is started before the click because the click returns only once the size
            ' window closes; the tick reads the label and presses OK.
            Dim Relogio As New Timer With {.Interval = 100}
            AddHandler Relogio.Tick, Sub()
                                         For Each F In Application.OpenForms.OfType(Of LadderAlravia.frmStatusMem)().ToList()
                                             ' In a single-line If, every statement joined by
                                             ' colons depends on the condition, so only a visible
                                             ' window is read and closed.
                                             If F.Visible Then Tamanho = F.lblTamanho.Text : F.btnOK.PerformClick() : Relogio.Stop()
                                         Next
                                     End Sub
            Relogio.Start()
            Janela.tsbConverter.PerformClick()
            Relogio.Dispose()

            ' Compile Debug: the IL text and the bytes.
            Janela.CompilarDebugToolStripMenuItem.PerformClick()
            Dim Debug = Application.OpenForms.OfType(Of LadderAlravia.frmDebubIL)().Single()
            Assert.Equal(0, Janela.dtgDebug.Rows.Cast(Of DataGridViewRow).Count(Function(R) Not R.IsNewRow))
            ' Routines are numbered in creation order, Main 0 and Motor 1, and each sits between
            ' its own ROT and END.
            Assert.Equal({"ROT 0", "LD %I0", "OR %M0", "ANI %M0", "OUT %Q0", "LD %I0", "TON %I0 10 %M0 %T0", "OUT %M0",
                          "LD %M0", "ADD %MW0 5 %MW0", "OUT %Q0", "LD %I0", "CAL 1", "END 0", "ROT 1", "LD %Q0", "OUT %M0", "END 1"},
                         Debug.txtDubug1.Text.Split({vbCrLf}, StringSplitOptions.RemoveEmptyEntries))
            Dim B = Debug.txtDebug2.Text.Split({vbCrLf}, StringSplitOptions.RemoveEmptyEntries).Select(Function(T) CInt(T)).ToList()
            Assert.Equal("Tamanho do programa: " & B.Count & " bytes", Tamanho)
            ' Motor's ROT sits at offset P and holds P; Main's CAL and Motor's END carry the same P.
            Dim P = Enumerable.Range(0, B.Count - 1).Single(Function(i) B(i) = 129 And B(i + 1) = 1)
            ' The most significant byte comes first: P = 300 gives {0, 0, 1, 44}.
            Dim Endereco = {P >> 24, (P >> 16) And 255, (P >> 8) And 255, P And 255}
            For Each Marca In {129, 130, 131}
                ' Each marker must be followed by 1 exactly once, and then by the four address
                ' bytes.
                Dim i = Enumerable.Range(0, B.Count - 1).Single(Function(k) B(k) = Marca And B(k + 1) = 1)
                Assert.Equal(Endereco, B.GetRange(i + 2, 4))
            Next
            ' Main obeys the same rule at the start of the image: marker 129, routine 0, then its
            ' own offset 0 in four bytes.
            Assert.Equal({129, 0, 0, 0, 0, 0}, B.GetRange(0, 6))
            Debug.Close()
        Finally
            Fechar(Janela)
        End Try
    End Sub

    <Fact>
    Public Sub Invalid_program_lists_its_errors_and_a_row_selects_the_symbol()
        Dim Janela = AbrirJanelaPrincipal()
        Try
            Dim G As Ladder.Ladder = Campo(Janela, "Grid")
            Poe(G, enuTipo_de_simbolo.SAIDA, 3, 1, "SD1")
            Dim Motor = NovaSub(Janela, "Motor")
            Poe(Motor, enuTipo_de_simbolo.NA, 0, 2, "Nada")
            Poe(Motor, enuTipo_de_simbolo.SAIDA, 1, 2, "SD1")

            ' Answers the error box the compile raises; each Mensagens entry is the box title, a
            ' colon and its text.
            Responder("OK")
            Janela.tsbConverter.PerformClick()
            Assert.StartsWith("Erro", Mensagens.Last())

            ' Each row becomes its cells after the first, joined by "|": message, routine, column,
            ' row, type, and operand or node.
            Dim Linhas = Janela.dtgDebug.Rows.Cast(Of DataGridViewRow).Where(Function(R) Not R.IsNewRow).
                Select(Function(R) String.Join("|", R.Cells.Cast(Of DataGridViewCell).Skip(1).Select(Function(C) C.Value))).ToList()
            ' Positions are shown one higher than cell indices: the coil at column 3, row 1 is
            ' listed as 4|2, and Motor's contact at (0, 2) as 1|3.
            Assert.Contains("Sem conexão|Main|4|2|SAIDA|Nó 1", Linhas)
            ' The index found is also the grid row clicked below.
            Dim Nada = Linhas.FindIndex(Function(L) L.StartsWith("Variável não econtrada") And L.EndsWith("|Motor|1|3|NA|Op1"))
            Assert.True(Nada >= 0, String.Join(vbLf, Linhas))

            ' A header click (row -1) reaches the handler on .NET; Mono's grid never raises it, so it is called directly.
            Janela.GetType().GetMethod("dtgDebug_CellContentClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Janela, {Janela.dtgDebug, New DataGridViewCellEventArgs(0, -1)})
            ' OnCellContentClick is protected, so it is invoked by reflection to raise the click
            ' for that row.
            GetType(DataGridView).GetMethod("OnCellContentClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Janela.dtgDebug, {New DataGridViewCellEventArgs(0, Nada)})
            Assert.Equal("tabMotor", Janela.tabPrograma.SelectedTab.Name)
            ' The click opened Motor's tab and selected (0, 2), the contact that the row lists as
            ' 1|3.
            Assert.Equal({0, 2}, {CInt(Motor.Coluna), CInt(Motor.Linha)})
        Finally
            Fechar(Janela)
        End Try
    End Sub

End Class
