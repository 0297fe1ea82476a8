' Drives the plan-configuration screens and plan reports as a Gestor would use them. Each test
' calls EntraGestor to log in on a fresh program, seeds plans, moments and activities directly
' through the services, then clicks buttons and raises grid events on the real forms. It checks
' the outcome in the services, in the log or in the downloaded PDF. Dialogs that a caller shows
' inside Using block until they close, so they are answered by a handler that QuandoAberto
' registers before the click that opens them. Dialogs that return at once are found afterwards
' with Aberto. Reports are read back by following the download notice to the file (Descarregado)
' and pulling out its text (TextoDoPdf with Recolhe).
Imports System.IO
Imports System.Text
Imports Gizmox.WebGUI.Hosting
Imports PAAServices.Atividades
Imports PAAServices.Momentos
Imports PAAServices.PlanosAnuais
Imports PAAServices.Questionarios
Imports PAAServices.Utilizadores
Imports PdfSharp.Pdf.Content
Imports PdfSharp.Pdf.Content.Objects
Imports SWF = System.Windows.Forms
Imports G = Gizmox.WebGUI.Forms

''' <summary>Configurações › Planos (years, plans, texts, calendar, teams, motives) and the plan reports, as a Gestor uses them.</summary>
Public Class PlanosTests

    ''' <summary>
    ''' School year used by most tests; in the assertions a plan for 2024 appears as "2024/2025" or
    ''' "2024/25".
    ''' </summary>
    Private Const Ano As Integer = 2024
    ''' <summary>
    ''' Password shared by every user the tests create and by the login, so CreateUser and Login
    ''' must agree on it.
    ''' </summary>
    Private Const Senha As String = "Segredo#1"
    ''' <summary>The proposal's designation question (the activity's name).</summary>
    Private Const PerguntaDesignacao As String = "157e3939-9b1e-4b0f-95da-97903133d5f3"

#Region "Helpers"

    ''' <summary>A Gestor logged in on a fresh program, with the year chosen.</summary>
    Private Shared Function EntraGestor() As DesktopHost
        ' Every test starts here, so the Gestor user exists before the test seeds any data.
        FreshProgramWithUser("gestora", Senha, Perfil.Gestor)
        Dim host = Login("gestora", Senha)
        Assert.True(host.Session.IsLoggedOn)
        ' Year and profile are written straight into the session rather than picked on a screen,
        ' because the screens opened later read both from UserSession.
        UserSession.Get().AnoLetivo = Ano
        UserSession.Get().currentProfile = Perfil.Gestor
        Return host
    End Function

    ''' <summary>The menu screen, opened as Inicial opens it.</summary>
    Private Shared Function AbreMenu(host As DesktopHost) As MenuPlanoAnual
        ' Size of the host window; the menu is docked to fill it, so the grid and its buttons are
        ' laid out before Populate fills them.
        Dim janela As New G.Form With {.Size = New Drawing.Size(1300, 700)}
        Dim menu As New MenuPlanoAnual With {.Dock = G.DockStyle.Fill}
        janela.Controls.Add(menu)
        janela.Show()
        ' Populate runs after Show, and the DoEvents that follows lets the host process the
        ' resulting layout before the test looks up controls.
        menu.Populate()
        host.DoEvents()
        Return menu
    End Function

    ''' <summary>A dialog shown without Using (ShowDialog returns at once).</summary>
    Private Shared Function Aberto(Of T As G.Form)(host As DesktopHost) As T
        ' LastOrDefault returns the most recently opened form of type T, so a newer dialog wins
        ' over an older one of the same type that is still open.
        Dim f = host.OpenForms.OfType(Of T)().LastOrDefault()
        ' Fails with the type's name when no such form is open, instead of a null reference later
        ' in the test.
        Assert.True(f IsNot Nothing, "no open " & GetType(T).Name)
        Return f
    End Function

    ''' <summary>Answers a dialog that a caller shows inside Using … End Using (its Dispose waits until it closes).</summary>
    Private Shared Sub QuandoAberto(Of T As G.Form)(acao As Action(Of T))
        ' Makes the action run once only, even if WaitingForClose is raised again for the same
        ' form.
        Dim feito = False
        ' The handler is declared first with Nothing so that the lambda can name itself in
        ' RemoveHandler.
        Dim h As DesktopHost.WaitingForCloseEventHandler = Nothing
        h = Sub(f)
                ' Waits on forms of other types pass through untouched, so other dialogs shown
                ' before the wanted one are not answered here.
                If feito OrElse TypeOf f IsNot T Then Return
                feito = True
                ' Removed before acao runs, because WaitingForClose is a shared event. This lets
                ' acao register its own QuandoAberto for a nested dialog, and the handler cannot
                ' reach dialogs in later steps or later tests.
                RemoveHandler DesktopHost.WaitingForClose, h
                acao(DirectCast(f, T))
            End Sub
        ' Must be registered before the click that shows the dialog: the event fires while that
        ' click's Using block waits, and control only returns once the action has closed the form.
        AddHandler DesktopHost.WaitingForClose, h
    End Sub

    ''' <summary>Lets the list views place the controls of their cells.</summary>
    Private Shared Sub Espera(host As DesktopHost)
        ' Three rounds of DoEvents, about 120 ms apart, then a final one, giving list-view panels
        ' roughly 360 ms to create and place their cell controls.
        For i = 1 To 3
            host.DoEvents()
            Threading.Thread.Sleep(120)
        Next
        host.DoEvents()
    End Sub

    Private Shared Sub Clica(parent As SWF.Control, name As String)
        Find(Of G.Button)(parent, name).PerformClick()
    End Sub

    Private Shared Sub ResponderSim(host As DesktopHost)
        Clica(Aberto(Of MyYesOrNoMessageBox)(host), "BtSim")
        host.DoEvents()
    End Sub

    ''' <summary>Raises a grid event (OnCellClick, OnCellEndEdit) as the user's action would.</summary>
    Private Shared Sub Evento(grid As G.DataGridView, metodo As String, coluna As Integer, linha As Integer)
        ' CurrentCell is moved only to a visible cell, because WinForms throws when the current
        ' cell is set to an invisible one.
        If grid.Rows(linha).Cells(coluna).Visible Then grid.CurrentCell = grid.Rows(linha).Cells(coluna)
        ' The protected handler is found on System.Windows.Forms.DataGridView and invoked on the
        ' WebGUI grid. This requires the WebGUI grid and event-args types to derive from the
        ' WinForms ones, and it runs the screen's own handlers just as a user's click or edit
        ' would.
        GetType(SWF.DataGridView).GetMethod(metodo, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).
            Invoke(grid, {New G.DataGridViewCellEventArgs(coluna, linha)})
    End Sub

    Private Shared Sub CliqueCelula(grid As G.DataGridView, coluna As String, linha As Integer)
        ' The column is looked up by name and passed on as an index, so tests keep working if the
        ' designer reorders columns.
        Evento(grid, "OnCellClick", grid.Columns(coluna).Index, linha)
    End Sub

    Private Shared Sub Editar(grid As G.DataGridView, coluna As String, linha As Integer, valor As Object)
        Dim c = grid.Columns(coluna).Index
        ' The value goes in first and OnCellEndEdit is raised afterwards, so the screen's end-edit
        ' handler sees the new value, as after typing.
        grid.Rows(linha).Cells(c).Value = valor
        Evento(grid, "OnCellEndEdit", c, linha)
    End Sub

    ''' <summary>The index of the plan's row in the menu's grid.</summary>
    Private Shared Function LinhaDoPlano(menu As MenuPlanoAnual, anoLetivo As Integer) As Integer
        Dim dg = Find(Of G.DataGridView)(menu, "DG")
        ' Each menu row carries its PlanoAnual in Tag. First throws when no plan exists for that
        ' year.
        Return dg.Rows.Cast(Of SWF.DataGridViewRow)().First(Function(r) DirectCast(r.Tag, PlanoAnual).AnoLetivo = anoLetivo).Index
    End Function

    Private Shared Function NovoPlano(anoLetivo As Integer) As PlanoAnual
        ' The plan saved by the service is returned, so callers can use its Id when attaching
        ' activities or opening screens.
        Return PlanoAnualService.Save(New PlanoAnual With {.Nome = "Plano " & anoLetivo, .AnoLetivo = anoLetivo})
    End Function

    Private Shared Function NovosMomentos(anoLetivo As Integer, ParamArray nomes As String()) As List(Of Momento)
        ' Moment i runs from the 1st to the 28th of month 9+i. With 2024 and two names, the first
        ' covers 1–28 September 2024 and the second 1–28 October 2024. At most four names fit,
        ' since a fifth would ask for month 13 and the Date constructor throws.
        Dim l = nomes.Select(Function(n, i) New Momento With {.AnoLetivo = anoLetivo, .Designacao = n, .Ativo = True,
                                                               .Inicio = New Date(anoLetivo, 9 + i, 1), .Fim = New Date(anoLetivo, 9 + i, 28)}).ToList()
        ' The whole list is saved in one call; tests later read the moments back from this same
        ' list.
        MomentosService.Save(l)
        Return l
    End Function

    ''' <summary>An activity of the plan with its name and moment (0 = all year long).</summary>
    Private Shared Function NovaAtividade(plano As PlanoAnual, nome As String, momento As Momento, estado As EstadoAtivade, Optional plurianual As Boolean = False) As Atividade
        Dim a As New Atividade With {.IDPlanoAnual = plano.Id, .AnoLetivo = plano.AnoLetivo, .EstadoAtivade = estado, .Plurianual = plurianual,
                                     .IDUtilizador = 1, .NomeUtilizador = "gestora"}
        ' The designation answer stores the name as both ID and text; tests read it back through
        ' Nome().
        a.Questionario(PerguntaDesignacao) = New List(Of PerguntaComRespostas.Resposta) From {New PerguntaComRespostas.Resposta With {.ID = nome, .ValorText = nome}}
        ' With no moment, the calendarization answer is ID "0" with the all-year text; otherwise
        ' it is the moment's Id and designation. This is what groups the activity under its moment
        ' in the printed plan.
        a.Questionario(Proposta.Calendarizacao) = New List(Of PerguntaComRespostas.Resposta) From {
            New PerguntaComRespostas.Resposta With {.ID = If(momento Is Nothing, "0", CStr(momento.Id)), .ValorText = If(momento Is Nothing, "Ao longo do ano", momento.Designacao)}}
        Return AtividadeService.Save(a)
    End Function

    ''' <summary>The file the screen sent to the browser: the path the download notice shows.</summary>
    Private Shared Function Descarregado(host As DesktopHost) As String
        ' Controls.Find with recursion runs first, so Find is only called on forms that really
        ' contain txtMsg. Last picks the newest download notice.
        Dim aviso = host.OpenForms.Last(Function(f) f.Controls.Find("txtMsg", True).Length > 0 AndAlso Find(Of G.TextBox)(f, "txtMsg").Text.StartsWith("Ficheiro descarregado"))
        ' The notice's message has the path on its second line; splitting on NewLine and taking
        ' index 1 yields it.
        Dim caminho = Find(Of G.TextBox)(aviso, "txtMsg").Text.Split({Environment.NewLine}, StringSplitOptions.None)(1)
        ' The notice is closed with OK so that a later Descarregado call cannot match this stale
        ' one.
        Clica(aviso, "btnOK")
        host.DoEvents()
        Return caminho
    End Function

    ''' <summary>The text of a PDF, read back from its pages' content streams.</summary>
    Private Shared Function TextoDoPdf(pdf As Byte()) As String
        Dim sb As New StringBuilder()
        ' The PDF is opened read-only from memory, so the bytes may come from a downloaded file or
        ' from a stored attachment.
        Using doc = PdfSharp.Pdf.IO.PdfReader.Open(New MemoryStream(pdf), PdfSharp.Pdf.IO.PdfDocumentOpenMode.ReadOnly)
            For Each p As PdfSharp.Pdf.PdfPage In doc.Pages
                ' Each page's content stream is parsed into a sequence of content objects and
                ' walked in order, so the text keeps the page order.
                Recolhe(ContentReader.ReadContent(p), sb)
            Next
        End Using
        Return sb.ToString()
    End Function

    Private Shared Sub Recolhe(o As CObject, sb As StringBuilder)
        ' Only the text-showing operators Tj and TJ contribute. Every other operator, such as
        ' fonts, positions or graphics, is skipped along with its operands.
        If TypeOf o Is COperator Then
            Dim op = DirectCast(o, COperator)
            If op.OpCode.Name = "Tj" OrElse op.OpCode.Name = "TJ" Then
                For Each x In op.Operands
                    Recolhe(x, sb)
                Next
                ' One line break after each text operator, so fragments of a single TJ array join
                ' on one line and separate Tj calls land on separate lines.
                sb.AppendLine()
            End If
        ElseIf TypeOf o Is CString Then
            ' The string's Value is appended as read from the stream, with no font decoding;
            ' assertions therefore compare against the text as the report writes it.
            sb.Append(DirectCast(o, CString).Value)
        ElseIf TypeOf o Is CSequence Then
            ' Nested sequences are walked in order. This covers the page's own content and any
            ' array operand.
            For Each x In DirectCast(o, CSequence)
                Recolhe(x, sb)
            Next
        End If
    End Sub

#End Region

    <Fact>
    Public Sub PlanDocumentAndEvaluationHoldActivitiesPerMomentAndTexts()
        Dim host = EntraGestor()
        Dim plano = NovoPlano(Ano)
        ' The year's plan as the Header keeps it.
        UserSession.Get().currentPlano = PlanoAnualService.GetByAnoLetivo(Ano)
        ' Two moments: the first in September, the second in October.
        Dim m = NovosMomentos(Ano, "1.º Período", "2.º Período")
        NovaAtividade(plano, "Visita ao museu", m(0), EstadoAtivade.Aprovada)
        NovaAtividade(plano, "Corta-mato escolar", m(1), EstadoAtivade.Realizada)
        ' No moment, so this activity belongs under the all-year heading that the order check
        ' expects after the second moment.
        NovaAtividade(plano, "Jornal da escola", Nothing, EstadoAtivade.Aprovada)

        ' Redigir plano › PAA: the generic text and the first moment's text.
        Dim redacao As New JRedacaoPAA2019
        redacao.Populate(plano.Id)
        redacao.Show()
        Dim seccao = Find(Of G.ComboBox)(redacao, "cmbSeccao")
        ' The generic section takes both a title (txtNomeArea) and a text.
        seccao.SelectedValue = CInt(TipoTexto2019.Genérico)
        Find(Of G.TextBox)(redacao, "txtNomeArea").Text = "Introdução ao plano"
        Find(Of G.TextBox)(redacao, "txtTexto").Text = "O plano promove a leitura."
        ' Switching to the first moment's section before filling it, with a single Guardar
        ' afterwards: the PDF must show both texts, so the screen has to keep the generic text
        ' across the section change.
        seccao.SelectedValue = m(0).Id
        Find(Of G.TextBox)(redacao, "txtTexto").Text = "No primeiro período visitamos museus."
        Clica(redacao, "btGuardar")

        ' Comentar: the observation of the global view.
        QuandoAberto(Of JConfigTextosImpressao2019)(
            Sub(f)
                Dim dg = Find(Of G.DataGridView)(f, "dg")
                ' A click on the first title row selects the observation to edit.
                CliqueCelula(dg, "dgtTitulo", 0)
                Find(Of G.TextBox)(f, "txt").Text = "Predominam as visitas."
                Clica(f, "btGuardar")
                ' The action closes the dialog itself; otherwise the click on btComentar would
                ' never return.
                f.Close()
            End Sub)
        Clica(redacao, "btComentar")

        ' Imprimir: the plan document in PDF.
        QuandoAberto(Of JOpcaoImpressaoRelatorioPAA2019)(
            Sub(f)
                ' Texts are printed only when ckbTextos is ticked; without it the order check
                ' would miss the section texts.
                Find(Of G.CheckBox)(f, "ckbTextos").Checked = True
                Clica(f, "btPdf")
            End Sub)
        Clica(redacao, "btImprimir")
        Dim texto = TextoDoPdf(File.ReadAllBytes(Descarregado(host)))
        Dim ordem = {"Plano Anual de Atividades 2024/2025", "Introdução ao plano", "O plano promove a leitura.",
                     "1.º Período", "Visita ao museu", "No primeiro período visitamos museus.",
                     "2.º Período", "Corta-mato escolar", "Ao longo do ano", "Jornal da escola", "Predominam as visitas."}
        ' Each string is searched from the position of the previous match, so the array also fixes
        ' the order. If "Introdução ao plano" is found at 40, the search for "O plano promove a
        ' leitura." starts at 40 and fails if that text appears only earlier.
        Dim pos = 0
        For Each s In ordem
            Dim i = texto.IndexOf(s, pos, StringComparison.Ordinal)
            Assert.True(i >= 0, "missing or out of order: " & s & vbLf & texto)
            ' pos becomes the match's start rather than its end, so two neighbouring strings may
            ' overlap without failing.
            pos = i
        Next
        ' From the second moment's heading, searched after the activity, to the end of the text,
        ' the first-moment activity must not appear again. It is printed once, under its own
        ' moment.
        Assert.DoesNotContain("Visita ao museu", texto.Substring(texto.IndexOf("2.º Período", texto.IndexOf("Visita ao museu"), StringComparison.Ordinal)))

        ' Avaliação: its text, then printed with the activities.
        redacao.Close()
        Dim avaliacao As New JRedacaoAvaliacaoPAA
        avaliacao.Populate(plano.Id)
        avaliacao.Show()
        Find(Of G.ComboBox)(avaliacao, "cmbSeccao").SelectedValue = CInt(TipoTexto.Avaliacao)
        Find(Of G.TextBox)(avaliacao, "txtTexto").Text = "O plano cumpriu-se quase todo."
        Clica(avaliacao, "btGuardar")
        QuandoAberto(Of JOpcaoImpressaoAvaliacaoPAA2019)(
            Sub(f)
                ' ckbTabelas adds the activity tables to the evaluation report.
                Find(Of G.CheckBox)(f, "ckbTabelas").Checked = True
                Clica(f, "btPdf")
            End Sub)
        Clica(avaliacao, "btImprimir")
        Dim aval = TextoDoPdf(File.ReadAllBytes(Descarregado(host)))
        Assert.Contains("Relatório de Avaliação", aval)
        Assert.Contains("O plano cumpriu-se quase todo.", aval)
        ' Each activity's table row is expected to come out as its name followed by " | " and
        ' further cells.
        Assert.Contains("Visita ao museu | ", aval)
        Assert.Contains("Corta-mato escolar | ", aval)
        ' The first moment's heading must occur somewhere from 200 characters before the
        ' activity's row onward.
        Assert.True(aval.IndexOf("1.º Período", aval.IndexOf("Visita ao museu") - 200) >= 0)
    End Sub

    <Fact>
    Public Sub GestorAddsYearCreatesItsPlanEditsFlagsAndSeesTheLog()
        Dim host = EntraGestor()
        Dim menu = AbreMenu(host)
        Clica(menu, "btnAnosLetivos")
        Dim anos = Aberto(Of JGerirAnosLetivos)(host)
        ' Two years are added; the top grid row must then read "2016/17".
        Clica(anos, "btnAdicionar")
        Clica(anos, "btnAdicionar")
        Dim dgAnos = Find(Of G.DataGridView)(anos, "DGVAnoLetivo")
        ' The newest year is the first row.
        Assert.Equal("2016/17", CStr(dgAnos.Rows(0).Cells(0).Value))
        ' The create-plan cell of that row stores a plan for 2016; IsNew being False shows it was
        ' saved.
        CliqueCelula(dgAnos, "funCriaPlano", 0)
        Dim plano = PlanoAnualService.GetByAnoLetivo(2016)
        Assert.False(plano.IsNew)
        Assert.True(CBool(dgAnos.Rows(0).Cells("funCriaPlano").Value))
        anos.Close()

        ' Name and flags edited in the grid, then Guardar.
        Dim dg = Find(Of G.DataGridView)(menu, "DG")
        Dim linha = LinhaDoPlano(menu, 2016)
        ' The menu shows the year as "2016/2017", unlike the "2016/17" of the years grid.
        Assert.Equal("2016/2017", CStr(dg.Rows(linha).Cells("dgtAno").Value))
        ' Each edit raises end-edit like a user's; the values reach the service only after
        ' Guardar.
        Editar(dg, "dgtPlano", linha, "Plano de 2016")
        Editar(dg, "dgtAceitaPropostas", linha, True)
        Editar(dg, "dgtDisponivelParaConsulta", linha, True)
        Clica(menu, "btnGuardar")
        plano = PlanoAnualService.GetByAnoLetivo(2016)
        Assert.Equal("Plano de 2016", plano.Nome)
        Assert.True(plano.AceitaPropostas)
        Assert.True(plano.DisponovelParaConsulta)
        ' A flag left untouched stays False after Guardar.
        Assert.False(plano.AceitaAvaliacoes)

        ' The log, filtered by its action.
        UserSession.Get().AnoLetivo = Ano
        Clica(menu, "btLog")
        Dim log = Aberto(Of JLogViewer)(host)
        ' Each filter checkbox carries its LogId in Tag; only the plan-creation filter is ticked.
        Dim filtro = Find(Of G.FlowLayoutPanel)(log, "flowFiltros").Controls.OfType(Of G.CheckBox)().First(Function(c) CType(c.Tag, LogId) = LogId.CriacaoPlano)
        filtro.Checked = True
        Dim linhas = Find(Of G.DataGridView)(log, "DG").Rows.Cast(Of SWF.DataGridViewRow)().Select(Function(r) CStr(r.Cells(0).Value)).ToList()
        ' Exactly one plan-creation entry is expected: the 2016 plan made above.
        Assert.Single(linhas)
        Assert.StartsWith("Plano para o ano letivo de '2016/2017' criado", linhas(0))
    End Sub

    <Fact>
    Public Sub RecoveringThePreviousPlanSimpleCopiesObjectivesStructuresAndTeams()
        Dim host = EntraGestor()
        ' CreateUser returns the new user's id, used below as the owner of the structure and as
        ' the team's member.
        Dim vera = CreateUser("vera", Senha, Perfil.Proponente)
        PAAServices.AnosLetivos.AnoLetivoService.Save(New PAAServices.AnosLetivos.AnoLetivo With {.AnoLetivoInteiro = Ano - 1, .AnoLetivoTexto = "2023/24"}, "gestora")
        PAAServices.AnosLetivos.AnoLetivoService.Save(New PAAServices.AnosLetivos.AnoLetivo With {.AnoLetivoInteiro = Ano, .AnoLetivoTexto = "2024/25"}, "gestora")
        ' The previous year's plan has one objective, one structure and one team. The current year
        ' gets an empty plan to receive them.
        Dim anterior = NovoPlano(Ano - 1)
        anterior.Objetivos.Add(New ObjetivoPlanoAnual With {.Sigla = "O1", .Descricao = "Promover a leitura", .Ordem = 1})
        PlanoAnualService.Save(anterior)
        PAAServices.Estruturas.EstruturaService.Save(New PAAServices.Estruturas.Estrutura With {.Nome = "Departamento de Línguas", .AnoLetivo = Ano - 1, .IDUtilizador = vera})
        PAAServices.Equipas.EquipasService.Save(New PAAServices.Equipas.Equipa With {.Nome = "Equipa da biblioteca", .AnoLetivo = Ano - 1, .Ativo = True, .lUtilizadores = New List(Of Integer) From {vera}})
        NovoPlano(Ano)

        Dim menu = AbreMenu(host)
        Clica(menu, "btnAnosLetivos")
        Dim anos = Aberto(Of JGerirAnosLetivos)(host)
        ' Row 0 of the years grid is the newest year, here 2024/25, the one that receives the
        ' recovery.
        CliqueCelula(Find(Of G.DataGridView)(anos, "DGVAnoLetivo"), "funRecuperar", 0)
        Dim rec = Aberto(Of JRecuperacao)(host)
        ' Simple recovery copies objectives, structures and teams; the assertions below check
        ' exactly these three.
        Find(Of G.RadioButton)(rec, "rbtSimples").Checked = True
        Clica(rec, "btnGuardar")
        ResponderSim(host)

        Dim plano = PlanoAnualService.GetByAnoLetivo(Ano)
        Assert.Equal({"O1"}, plano.Objetivos.Select(Function(o) o.Sigla).ToArray())
        Assert.Equal({"Departamento de Línguas"}, PAAServices.Estruturas.EstruturaService.Get(Ano).Select(Function(e) e.Nome).ToArray())
        Assert.Equal({"Equipa da biblioteca"}, PAAServices.Equipas.EquipasService.Get(Ano).Select(Function(e) e.Nome).ToArray())
        ' Recovery entries are read by the key built from the menu log group and the recovery id;
        ' the simple mode is named in the entry's text.
        Assert.Contains(PAAServices.Log.LogService.GetByGroup({LogHelper.BuildKey(LogId.MenuPlanoLog, LogId.RecuperacaoPlano)}.ToList()),
                        Function(l) l.value.Contains("recuperado (simples)"))
    End Sub

    <Fact>
    Public Sub CloningThePreviousPlanMapsItsMomentsOntoTheNewCalendar()
        Dim host = EntraGestor()
        PAAServices.AnosLetivos.AnoLetivoService.Save(New PAAServices.AnosLetivos.AnoLetivo With {.AnoLetivoInteiro = Ano - 1, .AnoLetivoTexto = "2023/24"}, "gestora")
        PAAServices.AnosLetivos.AnoLetivoService.Save(New PAAServices.AnosLetivos.AnoLetivo With {.AnoLetivoInteiro = Ano, .AnoLetivoTexto = "2024/25"}, "gestora")
        Dim anterior = NovoPlano(Ano - 1)
        ' The old moments fall in September and October 2023; the activity sits in the second one
        ' and is already Realizada.
        Dim velhos = NovosMomentos(Ano - 1, "1.º Período", "2.º Período")
        NovaAtividade(anterior, "Feira do livro", velhos(1), EstadoAtivade.Realizada)
        NovoPlano(Ano)
        ' The new year's moments have different names, so the copy cannot match them by name and
        ' the equivalence screen has to map them.
        Dim novos = NovosMomentos(Ano, "1.º Semestre", "2.º Semestre")

        Dim menu = AbreMenu(host)
        Clica(menu, "btnAnosLetivos")
        Dim anos = Aberto(Of JGerirAnosLetivos)(host)
        CliqueCelula(Find(Of G.DataGridView)(anos, "DGVAnoLetivo"), "funRecuperar", 0)
        Dim rec = Aberto(Of JRecuperacao)(host)
        ' Complete recovery copies activities, which is why the moment-equivalence dialog follows
        ' the confirmation.
        Find(Of G.RadioButton)(rec, "rbtCompleta").Checked = True
        Clica(rec, "btnGuardar")
        ResponderSim(host)

        ' Each old moment gets its new one; a missing choice is refused.
        Dim eq = Aberto(Of JConfigPeriodosEquivalencia)(host)
        Dim dg = Find(Of G.DataGridView)(eq, "DG")
        ' One row for each old moment.
        Assert.Equal(2, dg.Rows.Count)
        ' Only the first old moment gets an equivalent, so Guardar is refused with a message.
        dg.Rows(0).Cells("dgtEq").Value = novos(0).Id
        Clica(eq, "btnGuardar")
        Assert.Contains("Não escolheu uma equivalência para todas as opções.", Messages(host))
        dg.Rows(1).Cells("dgtEq").Value = novos(1).Id
        Clica(eq, "btnGuardar")
        host.DoEvents()

        Dim copia = AtividadeService.GetAllData(Ano, False).Single()
        Assert.Equal("Feira do livro", copia.Nome())
        ' The copy now points at the new second moment, the equivalent chosen for the old second
        ' one.
        Assert.Equal(novos(1).Id, copia.Periodo())
        ' The copied activity does not keep the previous year's Realizada state.
        Assert.NotEqual(EstadoAtivade.Realizada, copia.EstadoAtivade)
        Assert.Contains(PAAServices.Log.LogService.GetByGroup({LogHelper.BuildKey(LogId.MenuPlanoLog, LogId.RecuperacaoPlano)}.ToList()),
                        Function(l) l.value.Contains("recuperado (completa)"))
    End Sub

    <Fact>
    Public Sub MomentsAreSavedOnlyWithValidDatesAndDistinctNames()
        Dim host = EntraGestor()
        NovoPlano(Ano)
        Dim menu = AbreMenu(host)
        Dim avisos As New List(Of String)
        ' Registered before the click on the menu's moment cell, because that click shows the
        ' moment dialog inside Using.
        QuandoAberto(Of JConfigPeriodos)(
            Sub(f)
                Dim dg = Find(Of G.DataGridView)(f, "DG")
                Clica(f, "btnAdicionar")
                Clica(f, "btnAdicionar")
                dg.Rows(0).SetValues("1.º Semestre", "2024-09-16", "2025-01-31", True)
                ' The second row fails on two counts: its name differs from the first only in
                ' letter case, and its end comes before its start. The single message is expected
                ' to name both faults, so names are compared regardless of case.
                dg.Rows(1).SetValues("1.º semestre", "2025-06-30", "2025-02-03", True)
                Clica(f, "btnGuardar")
                ' Inside the handler the running host is reached through DesktopHost.Current,
                ' since the host variable belongs to the outer scope.
                avisos.AddRange(Messages(DesktopHost.Current))
                ' Once the row has a distinct name and valid dates, Guardar saves and closes the
                ' dialog.
                dg.Rows(1).SetValues("2.º Semestre", "2025-02-03", "2025-06-30", True)
                Clica(f, "btnGuardar")
            End Sub)
        CliqueCelula(Find(Of G.DataGridView)(menu, "DG"), "imgPeriodo", LinhaDoPlano(menu, Ano))
        Assert.Contains(avisos, Function(a) a.Contains("datas inválidas") AndAlso a.Contains("designações de períodos repetidas"))
        Dim m = MomentosService.Get(Ano)
        Assert.Equal({"1.º Semestre", "2.º Semestre"}, m.Select(Function(x) x.Designacao).ToArray())
        ' The moments come back in order: the second one starts on 3 February 2025.
        Assert.Equal(New Date(2025, 2, 3), m(1).Inicio)
        ' Their ids never meet the plan texts' generic / diagnostic ids (1 and 5).
        Assert.True(m.All(Function(x) x.Id > 5))
    End Sub

    <Fact>
    Public Sub TermsOfAPlanBefore2019RefuseOverlappingDates()
        Dim host = EntraGestor()
        ' A 2018 plan opens the older term dialog, with a pair of date pickers for each of three
        ' terms.
        NovoPlano(2018)
        Dim menu = AbreMenu(host)
        Dim avisos As New List(Of String)
        QuandoAberto(Of JConfigPeriodosOld)(
            Sub(f)
                Dim d = Function(n As String) Find(Of G.DateTimePicker)(f, n)
                d("dtp1p").Value = New Date(2018, 9, 14) : d("dtp1f").Value = New Date(2018, 12, 14)
                ' The second term starts on 10 December, before the first term ends on 14
                ' December; this overlap is what the message refuses.
                d("dtp2p").Value = New Date(2018, 12, 10) : d("dtp2f").Value = New Date(2019, 4, 5)
                d("dtp3p").Value = New Date(2019, 4, 23) : d("dtp3f").Value = New Date(2019, 6, 14)
                Clica(f, "btnGuardar")
                avisos.AddRange(Messages(DesktopHost.Current))
                ' Moving the second term's start to 3 January 2019 removes the overlap, so the
                ' second Guardar saves.
                d("dtp2p").Value = New Date(2019, 1, 3)
                Clica(f, "btnGuardar")
            End Sub)
        CliqueCelula(Find(Of G.DataGridView)(menu, "DG"), "imgPeriodo", LinhaDoPlano(menu, 2018))
        Assert.Contains(avisos, Function(a) a.Contains("Data de início do 2.º periodo inválida."))
        Dim plano = PlanoAnualService.GetByAnoLetivo(2018)
        ' Compared by date only, since the stored value may carry a time.
        Assert.Equal(New Date(2019, 1, 3), plano.inicio2p.Value.Date)
        Assert.Equal(New Date(2019, 6, 14), plano.fim3p.Value.Date)
    End Sub

    <Fact>
    Public Sub ObjectivesNeedUniqueSiglasAndARenamedSiglaReachesTheAnswers()
        Dim host = EntraGestor()
        Dim plano = NovoPlano(Ano)
        plano.Objetivos.Add(New ObjetivoPlanoAnual With {.Sigla = "O1", .Descricao = "Promover a leitura", .Ordem = 1})
        PlanoAnualService.Save(plano)
        Dim a = NovaAtividade(plano, "Semana da leitura", Nothing, EstadoAtivade.Aprovada)
        ' The activity answers with the sigla O1; renaming that objective must carry through to
        ' this answer.
        a.Questionario(Proposta.ObjetivosProjEdu) = New List(Of PerguntaComRespostas.Resposta) From {New PerguntaComRespostas.Resposta With {.ID = "O1", .ValorText = "O1"}}
        AtividadeService.Save(a)

        Dim menu = AbreMenu(host)
        ' The menu's objectives cell opens the objective editor for that plan's row.
        CliqueCelula(Find(Of G.DataGridView)(menu, "DG"), "dgtPE", LinhaDoPlano(menu, Ano))
        Dim pe = Aberto(Of JSelecionarObjetivosProjeetoEducativo)(host)
        Clica(pe, "btnAdicionar")
        ' After the added row, the editor's text boxes appear only once the list view has placed
        ' them, hence the wait.
        Espera(host)
        Dim lv = Find(Of G.ListView)(pe, "LV")
        ' The sigla and description boxes of a row.
        Dim caixas = Function(i As Integer) lv.Controls.OfType(Of G.TextBox)().Where(Function(c) c.Tag Is lv.Items(i).Tag).ToList()
        ' A second objective reusing O1 makes Guardar refuse with the repeated-sigla message.
        caixas(1)(0).Text = "O1"
        caixas(1)(1).Text = "Desenvolver o espírito crítico"
        Clica(pe, "btnGuardar")
        Assert.Contains(Messages(host), Function(m) m.StartsWith("Existem siglas repetidas."))
        ' Renaming the existing objective to OB1 and the new one to OB2 clears the duplicate.
        caixas(0)(0).Text = "OB1"
        caixas(1)(0).Text = "OB2"
        Clica(pe, "btnGuardar")

        plano = PlanoAnualService.GetByAnoLetivo(Ano)
        ' Sorted by Ordem, the objectives read OB1 then OB2, so the new row comes after the
        ' existing one.
        Assert.Equal({"OB1", "OB2"}, plano.Objetivos.OrderBy(Function(o) o.Ordem).Select(Function(o) o.Sigla).ToArray())
        ' The activity's stored answer changes from O1 to OB1, following the rename.
        Assert.Equal("OB1", AtividadeService.GetAllData(Ano, False).Single().Questionario(Proposta.ObjetivosProjEdu).Single().ID)
    End Sub

    <Fact>
    Public Sub TeamsAreAddedWithMembersAndDeleted()
        Dim host = EntraGestor()
        Dim vera = CreateUser("vera", Senha, Perfil.Proponente)
        ' The display name is what the members grid shows, and what the tick below is found by.
        UtilizadorService.InsertUserName("Vera Costa", vera, "gestora")
        NovoPlano(Ano)
        Dim menu = AbreMenu(host)
        Clica(menu, "btEquipas")
        Dim eq = Aberto(Of JEquipas)(host)
        Dim dg = Find(Of G.DataGridView)(eq, "DG")
        Clica(eq, "btAdd")
        dg.Rows(0).Cells("dgtNome").Value = "Equipa da biblioteca"
        ' Clicking the name cell selects the new team, so the members grid shows that team's
        ' users.
        CliqueCelula(dg, "dgtNome", 0)
        Dim membros = Find(Of G.DataGridView)(eq, "DGUser")
        ' No member ticked: refused.
        Clica(eq, "btnGuardar")
        Assert.Contains("Não selecionou qualquer utilizador para esta equipa.", Messages(host))
        membros.Rows.Cast(Of SWF.DataGridViewRow)().First(Function(r) CStr(r.Cells("dgtUser").Value) = "Vera Costa").Cells("dgtUsar").Value = True
        Clica(eq, "btnGuardar")
        Dim equipa = PAAServices.Equipas.EquipasService.Get(Ano).Single()
        Assert.Equal("Equipa da biblioteca", equipa.Nome)
        Assert.Equal(1, equipa.lUtilizadores.Count)

        ' The delete cell asks for confirmation before removing the team.
        CliqueCelula(dg, "dgtApagar", 0)
        ResponderSim(host)
        Assert.Empty(PAAServices.Equipas.EquipasService.Get(Ano))
    End Sub

    <Fact>
    Public Sub CancellationMotivesAreAddedRenamedAndDeletedUnlessInUse()
        Dim host = EntraGestor()
        Dim plano = NovoPlano(Ano)
        Dim menu = AbreMenu(host)
        ' Added, then saved (Guardar closes the window).
        QuandoAberto(Of JMotivos)(
            Sub(f)
                ' Each Add puts the new motive in row 0, so the second one is typed into the top
                ' row as well.
                Clica(f, "btAdd")
                Find(Of G.DataGridView)(f, "DG").Rows(0).Cells("dgtMotivo").Value = "Chuva"
                Clica(f, "btAdd")
                Find(Of G.DataGridView)(f, "DG").Rows(0).Cells("dgtMotivo").Value = "Greve"
                Clica(f, "btnGuardar")
            End Sub)
        Clica(menu, "btMotivos")
        ' The saved motive's Id is needed to mark an activity as cancelled for that reason.
        Dim chuva = QuestionarioService.GetMotivos(True).Single(Function(m) m.Texto = "Chuva")
        ' A cancelled activity using this motive makes it "in use", so deleting it must be
        ' refused.
        Dim atv = NovaAtividade(plano, "Passeio", Nothing, EstadoAtivade.Cancelada)
        atv.IDMotivoCancelamento = chuva.Id
        AtividadeService.Save(atv)

        Dim avisos As New List(Of String)
        QuandoAberto(Of JMotivos)(
            Sub(f)
                Dim dg = Find(Of G.DataGridView)(f, "DG")
                ' Rows are found by their text every time, because editing and deleting can move
                ' them.
                Dim linha = Function(t As String) dg.Rows.Cast(Of SWF.DataGridViewRow)().First(Function(r) CStr(r.Cells("dgtMotivo").Value) = t).Index
                ' In use: refused.
                CliqueCelula(dg, "dgtDelete", linha("Chuva"))
                avisos.AddRange(Messages(DesktopHost.Current))
                ' Renamed, with both ticks.
                QuandoAberto(Of JConfirmarAlteracoesMotivo)(
                    Sub(c)
                        Find(Of G.TextBox)(c, "txtMotivo").Text = "Chuva intensa"
                        Find(Of G.CheckBox)(c, "ckbLog").Checked = True
                        ' Both ticks are set, but only the motive's new name is checked
                        ' afterwards.
                        Find(Of G.CheckBox)(c, "ckbRetroativos").Checked = True
                        Clica(c, "btnGuardar")
                    End Sub)
                CliqueCelula(dg, "dgtEdit", linha("Chuva"))
                ' Not in use: deleted after the question.
                CliqueCelula(dg, "dgtDelete", linha("Greve"))
                ' The motive that no activity uses is removed once the question is answered.
                ResponderSim(DesktopHost.Current)
                ' The action closes the dialog itself so the click on btMotivos returns.
                f.Close()
            End Sub)
        Clica(menu, "btMotivos")
        Assert.Contains("O motivo 'Chuva' encontra-se em uso, pelo que não pode ser eliminado.", avisos)
        Dim motivos = QuestionarioService.GetMotivos(True).Select(Function(m) m.Texto).ToList()
        Assert.Contains("Chuva intensa", motivos)
        Assert.DoesNotContain("Chuva", motivos)
        Assert.DoesNotContain("Greve", motivos)
    End Sub

    <Fact>
    Public Sub PlanAttachmentsArePublishedAndDownloaded()
        Dim host = EntraGestor()
        Dim plano = NovoPlano(Ano)
        ' A file name made unique with a GUID, so repeated runs do not collide in the temp folder.
        Dim ficheiro = Path.Combine(Path.GetTempPath(), "regulamento-" & Guid.NewGuid().ToString("N") & ".txt")
        File.WriteAllText(ficheiro, "Regulamento das visitas de estudo")
        Dim menu = AbreMenu(host)
        CliqueCelula(Find(Of G.DataGridView)(menu, "DG"), "dgtAnexos", LinhaDoPlano(menu, Ano))
        Dim anexos = Aberto(Of JAnexosPlanos)(host)
        Clica(anexos, "btnAdicionar")
        host.DoEvents()
        ' The file-upload window is the newest open form that contains txtFiles; the path is
        ' entered there and confirmed.
        Dim janela = host.OpenForms.Last(Function(f) f.Controls.Find("txtFiles", True).Length > 0)
        Find(Of G.TextBox)(janela, "txtFiles").Lines = {ficheiro}
        Clica(janela, "btnOK")
        host.DoEvents()

        Dim dg = Find(Of G.DataGridView)(anexos, "DG")
        ' The grid shows only the file's name, not its path.
        Assert.Equal(Path.GetFileName(ficheiro), CStr(dg.Rows(0).Cells("dgtFicheiro").Value))
        ' Nothing is clicked after the edits, yet the service already returns the description and
        ' the publish flag: each end-edit saves at once.
        Editar(dg, "dgtDescricao", 0, "Regulamento")
        Editar(dg, "dgtPublicado", 0, True)
        Dim guardado = PlanoAnualService.GetAnexosPlano(plano.Id).Single()
        Assert.Equal("Regulamento", guardado.rFicheiro.Descricao)
        Assert.True(guardado.rPublicacao.Publicar)

        ' Clicking the file cell downloads the stored content, which must match what was uploaded.
        CliqueCelula(dg, "dgtFicheiro", 0)
        Assert.Equal("Regulamento das visitas de estudo", File.ReadAllText(Descarregado(host)))
    End Sub

    <Fact>
    Public Sub DeletingAPlanWithActivitiesAsksTwiceAndRemovesIt()
        Dim host = EntraGestor()
        Dim plano = NovoPlano(Ano)
        ' A second plan for the previous year, to show that only the chosen plan goes.
        NovoPlano(Ano - 1)
        NovaAtividade(plano, "Visita ao museu", Nothing, EstadoAtivade.Aprovada)
        Dim menu = AbreMenu(host)
        CliqueCelula(Find(Of G.DataGridView)(menu, "DG"), "dgtApagar", LinhaDoPlano(menu, Ano))
        ResponderSim(host)
        ' The second confirmation.
        ResponderSim(host)
        ' IsNew means no plan is stored for that year any more; its activities are removed with
        ' it.
        Assert.True(PlanoAnualService.GetByAnoLetivo(Ano).IsNew)
        Assert.Empty(AtividadeService.GetAllData(Ano, False))
        Assert.False(PlanoAnualService.GetByAnoLetivo(Ano - 1).IsNew)
        ' The menu grid refreshes and keeps only the other year's plan.
        Assert.Equal(1, Find(Of G.DataGridView)(menu, "DG").Rows.Count)
        Assert.Contains(PAAServices.Log.LogService.GetByGroup({LogHelper.BuildKey(LogId.MenuPlanoLog, LogId.RemovacaoPlano)}.ToList()),
                        Function(l) l.value.StartsWith("Plano para o ano letivo de '2024/2025' removido"))
    End Sub

    <Fact>
    Public Sub PlurianualActivityIsRecoveredWithANewProponent()
        Dim host = EntraGestor()
        Dim vera = CreateUser("vera", Senha, Perfil.Proponente)
        UtilizadorService.InsertUserName("Vera Costa", vera, "gestora")
        Dim anterior = NovoPlano(Ano - 1)
        Dim a = NovaAtividade(anterior, "Clube de xadrez", Nothing, EstadoAtivade.Realizada, plurianual:=True)
        a.Questionario(Proposta.Estrutura) = New List(Of PerguntaComRespostas.Resposta) From {New PerguntaComRespostas.Resposta With {.ID = "0", .ValorText = "Desporto escolar"}}
        ' The date answer has an empty ID and a text in the form "dd-MM-yyyy das hh:mm às hh:mm".
        a.Questionario(Proposta.Datas) = New List(Of PerguntaComRespostas.Resposta) From {New PerguntaComRespostas.Resposta With {.ID = "", .ValorText = "10-03-2024 das 09:00 às 12:00"}}
        AtividadeService.Save(a)
        ' Not plurianual, so it must not appear in the recovery list below.
        NovaAtividade(anterior, "Visita ao museu", Nothing, EstadoAtivade.Realizada)
        NovoPlano(Ano)

        Dim menu = AbreMenu(host)
        Dim dg = Find(Of G.DataGridView)(menu, "DG")
        ' Making the current cell sit on the current year's row selects the plan that the
        ' plurianual recovery targets.
        dg.CurrentCell = dg.Rows(LinhaDoPlano(menu, Ano)).Cells("dgtPlano")
        QuandoAberto(Of JRecuperaPlurianuais)(
            Sub(f)
                Dim lv = Find(Of G.ListView)(f, "LV")
                Assert.Equal(1, lv.Items.Count)
                Assert.Equal("Clube de xadrez", lv.Items(0).Text)
                Dim ctrl = DirectCast(DirectCast(lv.Items(0), G.ListViewPanelItem).Panel, ctrlRecuperacaoAtividade)
                ' The new proponent is chosen in the row's panel by user id.
                Find(Of G.ComboBox)(ctrl, "cmbProponentes").SelectedValue = vera
                ' A date added in the panel, beside the old one moved by a year.
                Find(Of G.MaskedTextBox)(ctrl, "mskData").Text = "10-11-2024"
                Clica(ctrl, "btAddData")
                Clica(ctrl, "btnGuardar")
                ' A recovered activity leaves the list.
                Assert.Equal(0, lv.Items.Count)
                f.Close()
            End Sub)
        Clica(menu, "btPlurianuais")
        Dim copia = AtividadeService.GetAllData(Ano, False).Single()
        Assert.Equal("Clube de xadrez", copia.Nome())
        ' The copy belongs to the chosen proponent, not to the original author.
        Assert.Equal(vera, copia.IDUtilizador)
        Assert.Equal(EstadoAtivade.Ativada, copia.EstadoAtivade)
        ' The old date moves forward one year, from 10-03-2024 to 10-03-2025. The date added in
        ' the panel gets the whole-day span "00:00 às 23:59".
        Assert.Equal({"10-03-2025 das 09:00 às 12:00", "10-11-2024 das 00:00 às 23:59"}, copia.Questionario(Proposta.Datas).Select(Function(r) r.ValorText))
        ' The recovery is recorded for the year, so the same activity is not offered again.
        Assert.Single(PlanoAnualService.GetAtividadesRecuperadas(Ano))

        ' One without a structure is recovered too, while the new year has structures.
        PAAServices.Estruturas.EstruturaService.Save(New PAAServices.Estruturas.Estrutura With {.AnoLetivo = Ano, .Nome = "Desporto escolar", .Ordem = 1})
        NovaAtividade(anterior, "Horta escolar", Nothing, EstadoAtivade.Realizada, plurianual:=True)
        QuandoAberto(Of JRecuperaPlurianuais)(
            Sub(f)
                ' Item 0 is now this new activity, since the first one was recovered and left the
                ' list.
                Dim ctrl = DirectCast(DirectCast(Find(Of G.ListView)(f, "LV").Items(0), G.ListViewPanelItem).Panel, ctrlRecuperacaoAtividade)
                Find(Of G.ComboBox)(ctrl, "cmbProponentes").SelectedValue = vera
                Clica(ctrl, "btnGuardar")
                f.Close()
            End Sub)
        Clica(menu, "btPlurianuais")
        Assert.Contains(AtividadeService.GetAllData(Ano, False), Function(x) x.Nome() = "Horta escolar")
    End Sub

    <Fact>
    Public Sub ChosenColumnsReplaceTheTableColumnsOfThePlanCreatedAsAttachment()
        Dim host = EntraGestor()
        Dim plano = NovoPlano(Ano)
        UserSession.Get().currentPlano = PlanoAnualService.GetByAnoLetivo(Ano)
        Dim m = NovosMomentos(Ano, "1.º Período")
        Dim a = NovaAtividade(plano, "Visita ao museu", m(0), EstadoAtivade.Aprovada)
        a.Questionario(Proposta.CategoriaModalidade) = New List(Of PerguntaComRespostas.Resposta) From {New PerguntaComRespostas.Resposta With {.ID = "Visita de estudo", .ValorText = "Visita de estudo"}}
        AtividadeService.Save(a)

        Dim redacao As New JRedacaoPAA2019
        redacao.Populate(plano.Id)
        redacao.Show()
        ' The short description's column shows the category instead.
        QuandoAberto(Of JReconfigColumns)(
            Sub(f)
                ' The first replaceable column is set to the category question; the mapping is
                ' stored under the short-description question.
                Find(Of G.ComboBox)(f, "cmbQ1").SelectedValue = Proposta.CategoriaModalidade
                Clica(f, "btnGuardar")
            End Sub)
        Clica(redacao, "btConfigCol")
        Assert.Equal(Proposta.CategoriaModalidade, PlanoAnualService.Get(plano.Id).EquivalenciasPAA(Proposta.DescricaoResumida))

        ' Criar anexo PAA: the document lands, unpublished, among the plan's attachments.
        QuandoAberto(Of JOpcaoImpressaoRelatorioPAA2019)(Sub(f) Clica(f, "btPdf"))
        Clica(redacao, "btCriarPlano")
        Dim anexo = PlanoAnualService.GetAnexosPlano(plano.Id).Single()
        ' The attachment is named "PAA_…pdf" and left unpublished.
        Assert.StartsWith("PAA_", anexo.rFicheiro.Nome)
        Assert.EndsWith(".pdf", anexo.rFicheiro.Nome)
        Assert.False(anexo.rPublicacao.Publicar)
        Dim texto = TextoDoPdf(anexo.rFicheiro.Conteudo)
        ' The table header shows the category in place of the short description.
        Assert.Contains("Público-alvo | Categoria/Modalidade | Recursos/Orçamento", texto)
        Assert.Contains("Visita ao museu", texto)
        Assert.Contains("| Visita de estudo", texto)
        Assert.DoesNotContain("Descrição resumida", texto)
    End Sub

    <Fact>
    Public Sub PlanBefore2019IsPrintedPerTermWithItsTexts()
        Dim host = EntraGestor()
        Dim plano = NovoPlano(2018)
        UserSession.Get().currentPlano = plano
        ' Before 2019 the calendarization answers are the terms 1 to 3.
        NovaAtividade(plano, "Magusto", New Momento With {.Id = 1, .Designacao = "1.º Período"}, EstadoAtivade.Aprovada)
        NovaAtividade(plano, "Dia da árvore", New Momento With {.Id = 2, .Designacao = "2.º Período"}, EstadoAtivade.Aprovada)

        Dim redacao As New JRedacaoPAA
        redacao.Populate(plano.Id)
        redacao.Show()
        Dim seccao = Find(Of G.ComboBox)(redacao, "cmbSeccao")
        ' txt1 holds the introduction and txt2 the first term's text; both are saved by the single
        ' Guardar.
        seccao.SelectedValue = CInt(TipoTexto.txt1)
        Find(Of G.TextBox)(redacao, "txtTexto").Text = "Um plano para a comunidade."
        seccao.SelectedValue = CInt(TipoTexto.txt2)
        Find(Of G.TextBox)(redacao, "txtTexto").Text = "O outono na escola."
        Clica(redacao, "btGuardar")
        redacao.Close()

        ' Imprimir › PAA, as the menu's print column opens it.
        Dim impressoes As New JImpressoesPAA
        ' Opened for the year 2018, as the menu's print column opens it.
        impressoes.Populate(2018)
        impressoes.Show()
        QuandoAberto(Of JOpcaoImpressaoRelatorioPAA)(
            Sub(f)
                Find(Of G.CheckBox)(f, "ckbTextos").Checked = True
                Clica(f, "btPdf")
            End Sub)
        ' A click on the label, as the user's.
        GetType(SWF.Control).GetMethod("OnClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).
            Invoke(Find(Of G.Label)(impressoes, "lblPAA"), {EventArgs.Empty})
        Dim texto = TextoDoPdf(File.ReadAllBytes(Descarregado(host)))
        ' The first term's text must follow its activity and come before the second term's
        ' heading.
        Dim ordem = {"Plano Anual de Atividades 2018/2019", "Apresentação/Introdução", "Um plano para a comunidade.",
                     "1.º Período", "Magusto", "O outono na escola.", "2.º Período", "Dia da árvore"}
        Dim pos = 0
        For Each t In ordem
            Dim i = texto.IndexOf(t, pos, StringComparison.Ordinal)
            Assert.True(i >= 0, "missing or out of order: " & t & vbLf & texto)
            pos = i
        Next
    End Sub

End Class
