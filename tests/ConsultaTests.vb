Imports Gizmox.WebGUI.Forms
Imports Gizmox.WebGUI.Forms.Hosts
Imports Gizmox.WebGUI.Hosting
Imports PAAServices.Atividades
Imports PAAServices.Graficos
Imports PAAServices.PlanosAnuais
Imports PAAServices.Questionarios
Imports PAAServices.Utilizadores
Imports Resposta = PAAServices.Questionarios.PerguntaComRespostas.Resposta

''' <summary>The participants' evaluation (Avaliação de atividades) and the Área de Consulta, as their users meet them.</summary>
Public Class ConsultaTests

    ''' <summary>
    ''' School year shared by the plan, every activity, the session set by Entra and the raw student
    ''' answer rows. Every record a test creates therefore falls in the year the screens are opened
    ''' with.
    ''' </summary>
    Private Const Ano As Integer = 2024
    ''' <summary>
    ''' One password for every user the tests create and then log in with through Entra.
    ''' </summary>
    Private Const Senha As String = "Segredo#1"
    ''' <summary>The proposal's name question (the services keep its id to themselves).</summary>
    Private Const Designacao As String = "157e3939-9b1e-4b0f-95da-97903133d5f3"
    ''' <summary>The analysis column of the state.</summary>
    Private Const AnalysisEstado As String = "0cccd7e6-c9b0-40f7-a40f-cce2657b62be"

#Region "Data and screens"

    ''' <summary>
    ''' Builds one answer per text, with the text as both ID and ValorText, so option filters and
    ''' text filters compare the same string. For example, Respostas("Atingidos") gives one Resposta
    ''' whose ID and ValorText are both "Atingidos".
    ''' </summary>
    Private Shared Function Respostas(ParamArray textos As String()) As List(Of Resposta)
        Return textos.Select(Function(t) New Resposta With {.ID = t, .ValorText = t}).ToList()
    End Function

    ''' <summary>
    ''' The plan is saved with the test year and marked available for consultation. Each test
    ''' creates it before calling Entra, because Entra reads the plan by year into the session.
    ''' </summary>
    Private Shared Function NovoPlano() As PlanoAnual
        Return PlanoAnualService.Save(New PlanoAnual With {.Nome = "PAA 2024/2025", .AnoLetivo = Ano, .DisponovelParaConsulta = True})
    End Function

    ''' <summary>An activity of the plan with a name, a category and the users who evaluate it as participants.</summary>
    Private Shared Function NovaAtividade(plano As PlanoAnual, nome As String, categoria As String, estado As EstadoAtivade, publicado As Boolean,
                                          Optional proponente As Integer = 0, Optional participantes As Integer() = Nothing) As Atividade
        ' IDUtilizador defaults to 0 when no proponent is given. Every activity starts with the
        ' same proponent name, and tests that need another name overwrite NomeUtilizador and save
        ' again.
        Dim a As New Atividade With {.IDPlanoAnual = plano.Id, .AnoLetivo = Ano, .IDUtilizador = proponente, .NomeUtilizador = "Vera Lopes",
                                     .EstadoAtivade = estado, .Publicado = publicado}
        ' The questionnaire is keyed by question id. The name goes under Designacao, which is also
        ' the grid column and text-filter name the tests read through Valores.
        a.Questionario(Designacao) = Respostas(nome)
        a.Questionario(Proposta.CategoriaModalidade) = Respostas(categoria)
        ' One answer per participant user id, with the id as text in ID and "Participante " plus
        ' the id in ValorText. For example, {7} gives ID "7" and ValorText "Participante 7". With
        ' no participants the answer list is empty rather than Nothing.
        a.Questionario(Proposta.PublicoAlvoUtilizadores) = If(participantes, {}).Select(Function(i) New Resposta With {.ID = CStr(i), .ValorText = "Participante " & i}).ToList()
        ' Returns the saved activity, whose Id the evaluation helpers and later saves rely on.
        Return AtividadeService.Save(a)
    End Function

    ''' <summary>The user logged in with the year and profile chosen (as the Header does).</summary>
    Private Shared Function Entra(utilizador As String, perfil As Perfil) As DesktopHost
        ' Logs in first, then overwrites the session's year, plan and profile, which the screens
        ' read when they populate. Call it after the plan exists and before any Populate.
        Dim host = Login(utilizador, Senha)
        Dim us = UserSession.Get()
        us.AnoLetivo = Ano
        ' The plan is looked up by year, so NovoPlano must already have saved one or this stays
        ' empty.
        us.currentPlano = PlanoAnualService.GetByAnoLetivo(Ano)
        us.currentProfile = perfil
        Return host
    End Function

    ''' <summary>A control shown in a window, as Inicial shows the menu screens.</summary>
    Private Shared Function Mostra(Of T As System.Windows.Forms.Control)(ctrl As T) As T
        ' The screens are hosted in a fixed 1200 by 700 window with the control docked to fill it.
        ' Tests always show a screen this way before calling Populate on it.
        Dim janela As New Form With {.Size = New Drawing.Size(1200, 700)}
        ctrl.Dock = DockStyle.Fill
        janela.Controls.Add(ctrl)
        janela.Show()
        Return ctrl
    End Function

    ''' <summary>
    ''' DoEvents lets the host finish the click that opened the window, so it is in OpenForms. Last
    ''' picks the newest window of that type, for example the second JFiltros after the filters are
    ''' reopened.
    ''' </summary>
    Private Shared Function Janela(Of T As Form)(host As DesktopHost) As T
        host.DoEvents()
        Return host.OpenForms.OfType(Of T)().Last()
    End Function

    ''' <summary>
    ''' The chart control's page path carries its session key in the query as "ID_Graf=". The key is
    ''' the text after those eight characters up to the next "&amp;" or the end, so
    ''' "...?ID_Graf=abc&amp;PopupMode=true" gives "abc". The chart data is then read from the
    ''' session under that key.
    ''' </summary>
    Private Shared Function Dados(ctrl As System.Windows.Forms.Control) As GrafSession
        Dim caminho = Find(Of AspPageBox)(ctrl, "AspPageBox1").Path
        Dim chave = caminho.Substring(caminho.IndexOf("ID_Graf=") + 8).Split("&"c)(0)
        Return UserSession.Get().GrafSession(chave)
    End Function

    ''' <summary>
    ''' Maps each series name to its one value. Single throws if a series holds zero or several
    ''' values, and ToDictionary throws on a repeated series name, so this fits single-variable
    ''' charts only. For example, two study visits and one exhibition give {"Exposição": 1, "Visita
    ''' de estudo": 2}.
    ''' </summary>
    Private Shared Function Contagens(g As GrafSession) As Dictionary(Of String, Double)
        Return g.DataSource.ToDictionary(Function(i) i.SerieName, Function(i) i.DicValues.Values.Single())
    End Function

    ''' <summary>The path of the last file the screens sent to the browser (the host's notice names it).</summary>
    Private Shared Function Descarregado(host As DesktopHost) As String
        ' DoEvents first, so the notice raised by the export or print click has been shown.
        host.DoEvents()
        ' Searches every open form for a txtMsg control and keeps the last one whose text starts
        ' with the download notice.
        Dim aviso = host.OpenForms.Select(Function(f) f.Controls.Find("txtMsg", True).FirstOrDefault()).
            LastOrDefault(Function(c) c IsNot Nothing AndAlso c.Text.StartsWith("Ficheiro descarregado:"))
        ' Fails the test when no download notice was shown.
        Assert.NotNull(aviso)
        ' The notice's text is split on line breaks and its last non-empty line is taken as the
        ' file path.
        Return aviso.Text.Split({vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries).Last()
    End Function

    ''' <summary>The cells of a workbook's sheet, row by row.</summary>
    Private Shared Function Folha(caminho As String, nome As String) As List(Of String())
        ' Opens the downloaded workbook with EPPlus and reads the sheet by its name.
        Using pacote As New OfficeOpenXml.ExcelPackage(New IO.FileInfo(caminho))
            Dim f = pacote.Workbook.Worksheets(nome)
            Dim linhas As New List(Of String())
            ' A sheet with no used cells has no Dimension, so it gives an empty list rather than
            ' failing.
            If f.Dimension Is Nothing Then Return linhas
            For r = 1 To f.Dimension.End.Row
                ' Every row spans column 1 to the last used column, and Convert.ToString turns
                ' empty cells into "". Row 0 is the header, which is why tests find columns with
                ' Array.IndexOf on linhas(0) rather than by position.
                linhas.Add(Enumerable.Range(1, f.Dimension.End.Column).Select(Function(c) Convert.ToString(f.Cells(r, c).Value)).ToArray())
            Next
            Return linhas
        End Using
    End Function

    ''' <summary>
    ''' Only the check boxes placed directly in the filter control's "Flow" panel, in their control
    ''' order.
    ''' </summary>
    Private Shared Function Caixas(filtro As System.Windows.Forms.Control) As List(Of CheckBox)
        Return Find(Of FlowLayoutPanel)(filtro, "Flow").Controls.OfType(Of CheckBox)().ToList()
    End Function

    ''' <summary>
    ''' One value per grid row, read from the column with that name, in row order. The tests compare
    ''' these lists against expected names in that order.
    ''' </summary>
    Private Shared Function Valores(dg As DataGridView, coluna As String) As List(Of String)
        Return dg.Rows.Cast(Of System.Windows.Forms.DataGridViewRow)().Select(Function(r) CStr(r.Cells(coluna).Value)).ToList()
    End Function

    ''' <summary>Three activities: two published (one a Vera's, one a Rui's) and one not.</summary>
    Private Shared Sub TresPropostas(Optional estado As EstadoAtivade = EstadoAtivade.Aprovada)
        ' Saved in this order, which is the row order the grids show in the tests that use it.
        Dim plano = NovoPlano()
        NovaAtividade(plano, "Visita ao museu", "Visita de estudo", estado, True)
        ' The second activity gets a different proponent name, saved again, so the proponent-name
        ' filter can tell the two published activities apart.
        Dim feira = NovaAtividade(plano, "Feira do livro", "Exposição", estado, True)
        feira.NomeUtilizador = "Rui Sousa"
        AtividadeService.Save(feira)
        ' Unpublished, so it is visible only to profiles that see every proposal.
        NovaAtividade(plano, "Corta-mato", "Desporto escolar", estado, False)
    End Sub

    ''' <summary>Clicks a grid cell as the user does (the current cell moves there, then CellClick).</summary>
    Private Shared Sub ClicaCelula(dg As DataGridView, coluna As String, linha As Integer)
        ' The current cell moves first, as a real click would, before the click event is raised.
        dg.CurrentCell = dg.Rows(linha).Cells(coluna)
        ' OnCellClick is protected, so reflection calls it to raise CellClick for that column
        ' index and row, the same event a user's click fires.
        GetType(System.Windows.Forms.DataGridView).GetMethod("OnCellClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).
            Invoke(dg, {New DataGridViewCellEventArgs(dg.Columns(coluna).Index, linha)})
    End Sub

    ''' <summary>Every control of a type inside a control.</summary>
    Private Shared Function Todos(Of T)(ctrl As System.Windows.Forms.Control) As List(Of T)
        ' Direct children of the type come first, then each child's subtree in turn, so the search
        ' reaches controls at any depth.
        Dim l = ctrl.Controls.OfType(Of T)().ToList()
        For Each c As System.Windows.Forms.Control In ctrl.Controls
            l.AddRange(Todos(Of T)(c))
        Next
        Return l
    End Function

    ''' <summary>
    ''' Question ids of the evaluation questionnaires. Grau is answered on the activity itself,
    ''' while Apreciacao, Objetivos and Sugestoes are answered by non-student participants.
    ''' </summary>
    Private Const Grau As String = "92e48a3b-e591-4f86-90c9-4c873addd2b2"
    Private Const Apreciacao As String = "d415ddb6-f698-4d8c-b0df-5959926406ad"
    Private Const Objetivos As String = "e6f05038-c3df-48b8-807c-4abd648a256b"
    Private Const Sugestoes As String = "4d8d9a13-db65-4d0a-a3b8-a205aa07898e"
    ''' <summary>
    ''' Gostei and Aprendi are the students' questions. RespostaDeAluno writes both, and a public
    ''' chart counts Gostei.
    ''' </summary>
    Private Const Gostei As String = "caf8f3bd-6922-4bee-a28c-1e8dc0f2f34f"
    Private Const Aprendi As String = "2309d0ad-6eef-40e0-89fc-96c06a020820"

    ''' <summary>A student's answers, as the web API stores them.</summary>
    Private Shared Sub RespostaDeAluno(a As Atividade, processo As String, valor As String)
        ' Inserts the student response row and reads its new id in the same command. That id links
        ' each answer row below to this response.
        Dim id = CInt(InovarMais.Core.SQL.S(InovarMais.Core.Shared.BdItem.Basico,
            "INSERT INTO RespostaAluno (IdAtividade, Processo, AnoLetivo, Data) VALUES (@a, @p, @ano, NOW()); SELECT LAST_INSERT_ID()",
            New SqlClient.SqlParameter("@a", a.Id), New SqlClient.SqlParameter("@p", processo), New SqlClient.SqlParameter("@ano", Ano)))
        ' Both student questions get the same value, as option id and as text, at order 0. A value
        ' of "5" is what makes the summary show "Média 5" and the students' chart count {"5": 1}.
        For Each q In {Gostei, Aprendi}
            InovarMais.Core.SQL.X(InovarMais.Core.Shared.BdItem.Basico,
                "INSERT INTO Resposta (Origem, IdOrigem, IdPergunta, Ordem, IdOpcao, ValorText) VALUES (4, @id, @q, 0, @v, @v)",
                New SqlClient.SqlParameter("@id", id), New SqlClient.SqlParameter("@q", q), New SqlClient.SqlParameter("@v", valor))
        Next
    End Sub

    Private Shared Sub AvaliacaoDeOutro(a As Atividade, idUtilizador As Integer, objetivo As String, sugestao As String)
        ' Fetches the evaluation of this user for this activity. Before the first save it is a new
        ' one, as the participant test's IsNew check shows.
        Dim av = AvaliacaoParticipanteNaoAlunoService.Get(idUtilizador, a.Id)
        ' Stamps the non-student questionnaire and the year, then fills only Objetivos and
        ' Sugestoes. Apreciacao is left unanswered.
        av.IdQuestionario = HeteroAvaliacaoNaoAlunos.ID
        av.AnoLetivo = Ano
        av.Respostas(Objetivos) = Respostas(objetivo)
        av.Respostas(Sugestoes) = Respostas(sugestao)
        ' For example, two users answering "Sim" and "Parcialmente" on one activity make its
        ' objectives chart {"Parcialmente": 1, "Sim": 1}.
        AvaliacaoParticipanteNaoAlunoService.Save(av)
    End Sub

#End Region

#Region "Proposals"

    <Fact>
    Public Sub ConsultaBrowsesAndFiltersThePublishedProposals()
        FreshProgramWithUser("consulta", Senha, Perfil.Consulta)
        TresPropostas()
        Dim host = Entra("consulta", Perfil.Consulta)
        Dim menu = Mostra(New MenuAnalisePropostas())
        menu.Populate()
        ' DoEvents lets the population finish before the grid is read.
        host.DoEvents()
        Dim dg = Find(Of DataGridView)(menu, "DG")
        ' The unpublished third activity is missing, and the rows keep save order.
        Assert.Equal({"Visita ao museu", "Feira do livro"}, Valores(dg, Designacao))
        Assert.Equal("Nº registos: 2", Find(Of Label)(menu, "lblTotal").Text)

        ' A combo per option question, a text box per free-text question; both together narrow the list.
        Find(Of ComboBox)(menu, Proposta.CategoriaModalidade).SelectedValue = "Exposição"
        ' The combo alone leaves one row, and the chart list in the session shrinks with it.
        Assert.Equal({"Feira do livro"}, Valores(dg, Designacao))
        Assert.Single(UserSession.Get().listaAtividadesParaGraficos)
        Find(Of WatermarkTextBox)(menu, Designacao).Text = "MUSEU"
        ' The text filter ignores case, so "MUSEU" matches the museum visit. Together with the
        ' exhibition combo it leaves no row.
        Assert.Empty(Valores(dg, Designacao))
        ' An empty SelectedValue drops the combo filter while the text filter stays, so only the
        ' museum visit is left.
        Find(Of ComboBox)(menu, Proposta.CategoriaModalidade).SelectedValue = ""
        Assert.Equal({"Visita ao museu"}, Valores(dg, Designacao))
    End Sub

    <Fact>
    Public Sub AprovadorAnalysesEveryProposal()
        FreshProgramWithUser("aprovador", Senha, Perfil.Aprovador)
        TresPropostas()
        Entra("aprovador", Perfil.Aprovador)
        Dim menu = Mostra(New MenuAnalisePropostas())
        menu.Populate()
        Assert.Equal({"Visita ao museu", "Feira do livro", "Corta-mato"}, Valores(Find(Of DataGridView)(menu, "DG"), Designacao))
    End Sub

    <Fact>
    Public Sub AdvancedFiltersNarrowTheProposalsAndTheCharts()
        FreshProgramWithUser("consulta", Senha, Perfil.Consulta)
        TresPropostas()
        Dim host = Entra("consulta", Perfil.Consulta)
        Dim menu = Mostra(New MenuAnalisePropostas())
        menu.Populate()
        host.DoEvents()
        Dim dg = Find(Of DataGridView)(menu, "DG")

        ' Opens the advanced filter window, which Janela finds once the events have run.
        Find(Of Button)(menu, "btnFiltros").PerformClick()
        Dim j = Janela(Of JFiltros)(host)
        ' One filter control per option question, identified by its Tag holding the question id.
        Dim categorias = Find(Of FlowLayoutPanel)(j, "Flow").Controls.OfType(Of ctrlFitro)().Single(Function(c) CStr(c.Tag) = Proposta.CategoriaModalidade)
        ' The category boxes cover only the published activities' categories, and not in save
        ' order. The unpublished one's category is absent.
        Assert.Equal({"Exposição", "Visita de estudo"}, Caixas(categorias).Select(Function(c) c.Text))
        ' With every category ticked the category filter keeps both rows, so only the name filter
        ' narrows the list.
        Caixas(categorias).ForEach(Sub(c) c.Checked = True)
        Find(Of TextBox)(j, "txtNomeProponente").Text = "rui"
        ' The button named btExcel in this window applies the filters to the menu's grid.
        Find(Of Button)(j, "btExcel").PerformClick()
        host.DoEvents()
        ' The lowercase name matches only the second proponent's name, so just the book fair is
        ' left in the grid and in the chart list.
        Assert.Equal({"Feira do livro"}, Valores(dg, Designacao))
        Assert.Single(UserSession.Get().listaAtividadesParaGraficos)

        ' Reopened, it shows the filters in force; Limpar drops them all.
        Find(Of Button)(menu, "btnFiltros").PerformClick()
        ' Janela takes the newest window, so this is the reopened one and not the first.
        j = Janela(Of JFiltros)(host)
        Assert.Equal("rui", Find(Of TextBox)(j, "txtNomeProponente").Text)
        ' Limpar empties the window's fields and restores the unfiltered list.
        Find(Of Button)(j, "btLimpar").PerformClick()
        host.DoEvents()
        Assert.Equal({"Visita ao museu", "Feira do livro"}, Valores(dg, Designacao))
        Assert.Equal("", Find(Of TextBox)(j, "txtNomeProponente").Text)
    End Sub

    <Fact>
    Public Sub ColumnChoiceIsKeptForTheUser()
        FreshProgramWithUser("consulta", Senha, Perfil.Consulta)
        CreateUser("outra", Senha, Perfil.Consulta)
        TresPropostas()
        Dim host = Entra("consulta", Perfil.Consulta)
        Dim menu = Mostra(New MenuAnalisePropostas())
        menu.Populate()
        Find(Of Button)(menu, "btnConfigurarColunas").PerformClick()
        ' The column picker is found as the newest open form that holds a lstColunas list.
        Dim picker = host.OpenForms.Last(Function(f) f.Controls.Find("lstColunas", True).Any())
        Dim lista = Find(Of System.Windows.Forms.CheckedListBox)(picker, "lstColunas")
        ' Unticking the "Estado" item hides the grid column named AnalysisEstado.
        lista.SetItemChecked(lista.Items.IndexOf("Estado"), False)
        Find(Of Button)(picker, "btnOK").PerformClick()
        Assert.False(Find(Of DataGridView)(menu, "DG").Columns(AnalysisEstado).Visible)

        ' Kept for this user the next time; another user still sees the column.
        menu = Mostra(New MenuAnalisePropostas())
        ' A new screen instance has no state of its own, so the hidden column here must come from
        ' the saved choice.
        menu.Populate()
        Assert.False(Find(Of DataGridView)(menu, "DG").Columns(AnalysisEstado).Visible)
        ' The filter combo of a hidden column is hidden as well.
        Assert.False(Find(Of ComboBox)(menu, AnalysisEstado).Visible)
        ' Marks the session as logged off before the second user logs in on the same host.
        host.Session.IsLoggedOn = False
        host = Entra("outra", Perfil.Consulta)
        menu = Mostra(New MenuAnalisePropostas())
        menu.Populate()
        ' The other user has no saved choice and still sees the column.
        Assert.True(Find(Of DataGridView)(menu, "DG").Columns(AnalysisEstado).Visible)

        ' With every column unticked the screen still opens.
        Find(Of Button)(menu, "btnConfigurarColunas").PerformClick()
        ' The picker is fetched again from the second user's host.
        lista = Find(Of System.Windows.Forms.CheckedListBox)(host.OpenForms.Last(Function(f) f.Controls.Find("lstColunas", True).Any()), "lstColunas")
        For i = 0 To lista.Items.Count - 1
            lista.SetItemChecked(i, False)
        Next
        ' OK is found through the list's own form.
        Find(Of Button)(lista.FindForm(), "btnOK").PerformClick()
        menu = Mostra(New MenuAnalisePropostas())
        menu.Populate()
        ' Even with every column unticked the screen populates, and the column stays hidden.
        Assert.False(Find(Of DataGridView)(menu, "DG").Columns(AnalysisEstado).Visible)
    End Sub

    <Fact>
    Public Sub ProposalsGridIsExportedAndPrinted()
        FreshProgramWithUser("consulta", Senha, Perfil.Consulta)
        TresPropostas()
        Dim host = Entra("consulta", Perfil.Consulta)
        Dim menu = Mostra(New MenuAnalisePropostas())
        menu.Populate()
        ' Filters down to the museum visit before exporting.
        Find(Of ComboBox)(menu, Proposta.CategoriaModalidade).SelectedValue = "Visita de estudo"

        Find(Of Button)(menu, "btExcel").PerformClick()
        Dim caminho = Descarregado(host)
        ' The workbook is always named estatistica.xlsx in this test, whatever the filter.
        Assert.Equal("estatistica.xlsx", IO.Path.GetFileName(caminho))
        Dim linhas = Folha(caminho, "Folha1")
        ' A header row plus the one filtered row.
        Assert.Equal(2, linhas.Count)
        ' Columns are located by header text, so the assertion holds whatever the column order.
        Dim coluna = Array.IndexOf(linhas(0), "Designação da atividade")
        Assert.Equal("Visita ao museu", linhas(1)(coluna))
        Assert.Equal("Visita de estudo", linhas(1)(Array.IndexOf(linhas(0), "Categoria/Modalidade")))

        ' Batch print of the filtered proposals: one PDF.
        Find(Of Button)(menu, "btImpressoes").PerformClick()
        ' The print picker lists only the filtered activities.
        Dim picker = Janela(Of JImpressoesPicker)(host)
        Assert.Equal({"Visita ao museu"}, Valores(Find(Of DataGridView)(picker, "DG"), "dgtAtividade"))
        Find(Of Button)(picker, "btPdfProposta").PerformClick()
        caminho = Descarregado(host)
        Assert.Equal("Propostas.pdf", IO.Path.GetFileName(caminho))
        ' A PDF file starts with the bytes "%PDF", so the first four bytes show a PDF was
        ' produced.
        Assert.Equal("%PDF", Text.Encoding.ASCII.GetString(IO.File.ReadAllBytes(caminho), 0, 4))
    End Sub

#End Region

#Region "Participants' evaluation"

    <Fact>
    Public Sub ParticipantEvaluatesTheActivitiesAimedAtThem()
        FreshProgramWithUser("gestora", Senha, Perfil.Gestor)
        Dim paula = CreateUser("paula", Senha, Perfil.Consulta)
        Dim plano = NovoPlano()
        ' Only this activity is at once evaluated, published and aimed at the participant.
        Dim museu = NovaAtividade(plano, "Visita ao museu", "Visita de estudo", EstadoAtivade.Avaliada, True, participantes:={paula})
        ' Each of the other three fails one condition: not aimed at the participant, only
        ' approved, or unpublished.
        NovaAtividade(plano, "Feira do livro", "Exposição", EstadoAtivade.Avaliada, True)
        NovaAtividade(plano, "Corta-mato", "Desporto escolar", EstadoAtivade.Aprovada, True, participantes:={paula})
        NovaAtividade(plano, "Sarau", "Outra", EstadoAtivade.Avaliada, False, participantes:={paula})
        Dim host = Entra("paula", Perfil.Consulta)
        Dim menu = Mostra(New MenuResposta())
        menu.Populate()
        Dim dg = Find(Of DataGridView)(menu, "DG")
        Assert.Equal({"Visita ao museu"}, Valores(dg, Designacao))
        Assert.Equal("1 registo(s)", Find(Of Label)(menu, "lblNRegistos").Text)

        ' The funcAvaliar cell opens the questionnaire window.
        ClicaCelula(dg, "funcAvaliar", 0)
        Dim j = Janela(Of JPreencheQuestionarioResposta)(host)
        Dim perguntas = Find(Of FlowLayoutPanel)(j, "pnlWrap").Controls.OfType(Of EuSouUmaPergunta)().ToList()
        ' The three questions of the non-student questionnaire, in the order they are shown.
        Assert.Equal({"Apreciação global da atividade", "A atividade cumpriu os objetivos propostos", "Sugestões"}, perguntas.Select(Function(p) p.Pergunta()))
        ' The rating is chosen by its option value "4", which is stored as the answer's ID.
        Find(Of ComboBox)(CType(perguntas(0), System.Windows.Forms.Control), "cbxDados").SelectedValue = "4"
        Find(Of ComboBox)(CType(perguntas(1), System.Windows.Forms.Control), "cbxDados").SelectedValue = "Sim"
        Find(Of TextBox)(CType(perguntas(2), System.Windows.Forms.Control), "txtValor").Text = "Repetir no próximo ano"
        ' DoEvents lets the save and the screen rebuild finish.
        Find(Of Button)(j, "BtnAvaliar").PerformClick()
        host.DoEvents()

        ' The saved evaluation is no longer new, and its answers hold what was chosen.
        Dim av = AvaliacaoParticipanteNaoAlunoService.Get(paula, museu.Id)
        Assert.False(av.IsNew())
        Assert.Equal("4", av.Respostas(Apreciacao).Single().ID)
        Assert.Equal("Sim", av.Respostas(Objetivos).Single().ValorText)
        Assert.Equal("Repetir no próximo ano", av.Respostas(Sugestoes).Single().ValorText)
        ' Evaluated once: the screen is rebuilt and the activity's evaluate cell no longer opens the form.
        dg = Find(Of DataGridView)(menu, "DG")
        ' The grid is fetched again because the screen was rebuilt. Its evaluate cell no longer
        ' opens the form.
        ClicaCelula(dg, "funcAvaliar", 0)
        host.DoEvents()
        Assert.Empty(host.OpenForms.OfType(Of JPreencheQuestionarioResposta)())
        ' The second click added no evaluation.
        Assert.Single(AvaliacaoParticipanteNaoAlunoService.GetAvaliacoesDaAtividade(museu.Id))
    End Sub

    <Fact>
    Public Sub EvaluationIsRefusedWithoutAQuestionnaire()
        FreshProgramWithUser("paula", Senha, Perfil.Consulta)
        Dim paula = UserSession.Get().IDUtilizador
        Dim plano = NovoPlano()
        ' The non-student questionnaire of the test year, found by its ID.
        Dim naoAlunos = QuestionarioService.Get(Ano).Single(Function(q) q.ID = HeteroAvaliacaoNaoAlunos.ID)
        ' The questions are cleared and saved back for the test year.
        naoAlunos.Perguntas.Clear()
        QuestionarioService.Update(naoAlunos, Ano)
        Dim host = Entra("paula", Perfil.Consulta)
        ' Created after Entra, with the logged-in user's id as its only participant.
        NovaAtividade(plano, "Visita ao museu", "Visita de estudo", EstadoAtivade.Avaliada, True, participantes:={UserSession.Get().IDUtilizador})
        Dim menu = Mostra(New MenuResposta())
        menu.Populate()
        ClicaCelula(Find(Of DataGridView)(menu, "DG"), "funcAvaliar", 0)
        ' Messages collects the message texts the host has shown.
        Assert.Contains("Não é possivel avaliar a atividade.", Messages(host))
        Assert.Empty(host.OpenForms.OfType(Of JPreencheQuestionarioResposta)())
    End Sub

#End Region

#Region "Self-evaluations (proponents)"

    <Fact>
    Public Sub SelfEvaluationColumnChoiceIsKeptForTheUser()
        FreshProgramWithUser("consulta", Senha, Perfil.Consulta)
        Dim museu = NovaAtividade(NovoPlano(), "Visita ao museu", "Visita de estudo", EstadoAtivade.Avaliada, True)
        ' A degree answer is added and saved on top of the helper's answers.
        museu.Questionario(Grau) = Respostas("Atingidos")
        AtividadeService.Save(museu)
        Dim host = Entra("consulta", Perfil.Consulta)
        Dim menu = Mostra(New MenuAnaliseProponente())
        menu.Populate()
        Find(Of Button)(menu, "btnConfigurarColunas").PerformClick()
        Dim picker = host.OpenForms.Last(Function(f) f.Controls.Find("lstColunas", True).Any())
        Dim lista = Find(Of System.Windows.Forms.CheckedListBox)(picker, "lstColunas")
        ' The first item's text is kept to find its column by header text later.
        Dim coluna = CStr(lista.Items(0))
        lista.SetItemChecked(0, False)
        Find(Of Button)(picker, "btnOK").PerformClick()

        ' The choice is read back under the key it was saved with.
        menu = Mostra(New MenuAnaliseProponente())
        ' A new instance, so the hidden column comes from the saved choice.
        menu.Populate()
        Dim dg = Find(Of DataGridView)(menu, "DG")
        Assert.False(dg.Columns.Cast(Of System.Windows.Forms.DataGridViewColumn)().Single(Function(c) c.HeaderText = coluna).Visible)
    End Sub

    <Fact>
    Public Sub ConsultaAnalysesFiltersExportsAndPrintsTheSelfEvaluations()
        FreshProgramWithUser("consulta", Senha, Perfil.Consulta)
        Dim plano = NovoPlano()
        Dim museu = NovaAtividade(plano, "Visita ao museu", "Visita de estudo", EstadoAtivade.Avaliada, True)
        museu.Questionario(Grau) = Respostas("Atingidos")
        ' The name typed later must match this accented proponent name.
        museu.NomeUtilizador = "João Sá"
        AtividadeService.Save(museu)
        Dim feira = NovaAtividade(plano, "Feira do livro", "Exposição", EstadoAtivade.Avaliada, True)
        feira.Questionario(Grau) = Respostas("Superados")
        AtividadeService.Save(feira)
        ' The last two are excluded: one only approved, one unpublished.
        NovaAtividade(plano, "Corta-mato", "Desporto escolar", EstadoAtivade.Aprovada, True)
        NovaAtividade(plano, "Sarau", "Outra", EstadoAtivade.Avaliada, False)
        Dim host = Entra("consulta", Perfil.Consulta)
        Dim menu = Mostra(New MenuAnaliseProponente())
        menu.Populate()
        host.DoEvents()
        Dim dg = Find(Of DataGridView)(menu, "DG")
        Assert.Equal({"Visita ao museu", "Feira do livro"}, Valores(dg, Designacao))
        ' The Grau combo keeps only the activity whose degree is "Superados".
        Find(Of ComboBox)(menu, Grau).SelectedValue = "Superados"
        Assert.Equal({"Feira do livro"}, Valores(dg, Designacao))

        ' The advanced filters replace the combo's.
        Find(Of Button)(menu, "btnFiltros").PerformClick()
        ' The degree filter control is found by its Tag holding Grau.
        Dim j = Janela(Of JFiltrosProponentes)(host)
        Dim graus = Find(Of FlowLayoutPanel)(j, "Flow").Controls.OfType(Of ctrlFitroProponente)().Single(Function(c) CStr(c.Tag) = Grau)
        ' Only "Atingidos" stays ticked. After applying, the museum visit shows even though the
        ' combo still says "Superados", so the advanced filters took the combo's place.
        Caixas(graus).ForEach(Sub(c) c.Checked = (c.Text = "Atingidos"))
        ' The proponent's name typed with its accents.
        Find(Of TextBox)(j, "txtNomeProponente").Text = "joão"
        ' Applies the filters, as in the proposals window.
        Find(Of Button)(j, "btExcel").PerformClick()
        host.DoEvents()
        Assert.Equal({"Visita ao museu"}, Valores(dg, Designacao))
        ' The evaluated-activities chart list follows the filtered rows.
        Assert.Single(UserSession.Get().listaAtividadesAvaliadasParaGraficos)

        ' The export holds only the filtered row, with its degree column.
        Find(Of Button)(menu, "btExcel").PerformClick()
        Dim linhas = Folha(Descarregado(host), "Folha1")
        Assert.Equal(2, linhas.Count)
        Assert.Equal("Atingidos", linhas(1)(Array.IndexOf(linhas(0), "Grau de consecução dos objetivos")))

        Find(Of Button)(menu, "btImpressoes").PerformClick()
        ' The self-evaluations print into Avaliacoes.pdf.
        Find(Of Button)(Janela(Of JImpressoesPicker)(host), "btPdfProposta").PerformClick()
        Dim caminho = Descarregado(host)
        Assert.Equal("Avaliacoes.pdf", IO.Path.GetFileName(caminho))
        Assert.Equal("%PDF", Text.Encoding.ASCII.GetString(IO.File.ReadAllBytes(caminho), 0, 4))
    End Sub

#End Region

#Region "Participants' evaluations"

    <Fact>
    Public Sub ConsultaAnalysesTheParticipantsEvaluations()
        FreshProgramWithUser("consulta", Senha, Perfil.Consulta)
        Dim ana = CreateUser("ana", Senha, Perfil.Consulta)
        Dim rui = CreateUser("rui", Senha, Perfil.Consulta)
        Dim plano = NovoPlano()
        Dim museu = NovaAtividade(plano, "Visita ao museu", "Visita de estudo", EstadoAtivade.Avaliada, True)
        Dim feira = NovaAtividade(plano, "Feira do livro", "Exposição", EstadoAtivade.Avaliada, True)
        Dim sarau = NovaAtividade(plano, "Sarau", "Outra", EstadoAtivade.Avaliada, False)
        ' The museum visit gets two non-student evaluations with the same suggestion.
        AvaliacaoDeOutro(museu, ana, "Sim", "Mais tempo no museu")
        AvaliacaoDeOutro(museu, rui, "Parcialmente", "Mais tempo no museu")
        AvaliacaoDeOutro(feira, ana, "Sim", "Mais livros")
        ' Plus one student answer on the museum visit, which makes three participants there
        ' against one on the book fair.
        RespostaDeAluno(museu, "1001", "5")
        ' The unpublished activity's evaluation stays out of the grid.
        AvaliacaoDeOutro(sarau, ana, "Não", "Outro dia")
        Dim host = Entra("consulta", Perfil.Consulta)
        Dim menu = Mostra(New MenuAnaliseParticipantes())
        menu.Populate()
        host.DoEvents()
        Dim dg = Find(Of DataGridView)(menu, "DG")
        Assert.Equal({"Visita ao museu", "Feira do livro"}, Valores(dg, Designacao))
        ' This column holds each activity's participant count: students and others together.
        Assert.Equal({"3", "1"}, Valores(dg, "08ae422e-3e97-461b-8730-7d2cbae6b05c"))

        ' The summary: the options counted, the free texts once each (students' questions in blue, the others' in red).
        Dim resumo = Todos(Of Label)(Todos(Of MenuCaracterizacao)(menu).Single()).Select(Function(l) l.Text).ToList()
        ' The suggestion given by two evaluators is shown once.
        Assert.Single(resumo, Function(t) t = "» Mais tempo no museu")
        Assert.Contains("A atividade cumpriu os objetivos propostos", resumo)
        ' The students' rating questions are counted and averaged.
        Assert.Contains("Média 5", resumo)

        ' A combo filter narrows the rows and the data behind the summary and charts.
        Find(Of ComboBox)(menu, Proposta.CategoriaModalidade).SelectedValue = "Exposição"
        ' The combo narrows both the rows and the keys of the session's chart data.
        Assert.Equal({"Feira do livro"}, Valores(dg, Designacao))
        Assert.Equal({"Feira do livro"}, UserSession.Get().listaAtividadesParticipantesParaGraficos.Keys.Select(Function(a) a.Nome()))
        ' A second filter that matches the same activity lists it once.
        Find(Of ComboBox)(menu, AnalysisEstado).SelectedValue = "Avaliada"
        ' A second filter matching the same row does not duplicate it.
        Assert.Single(Valores(dg, Designacao), "Feira do livro")
        ' Both combos are cleared so the count filter works alone.
        Find(Of ComboBox)(menu, AnalysisEstado).SelectedValue = ""
        Find(Of ComboBox)(menu, Proposta.CategoriaModalidade).SelectedValue = ""
        ' The participants' count: "3" keeps the museum; text that is no number keeps none.
        Dim participantes = Find(Of WatermarkTextBox)(menu, "08ae422e-3e97-461b-8730-7d2cbae6b05c")
        ' The count must equal the typed number: "3" keeps the museum visit and drops the book
        ' fair's 1.
        participantes.Text = "3"
        Assert.Equal({"Visita ao museu"}, Valores(dg, Designacao))
        ' Text that is no number matches no row.
        participantes.Text = "três"
        Assert.Empty(Valores(dg, Designacao))
        participantes.Text = ""

        ' Exported: the ticked activities, then the students' and the others' answers.
        dg.Rows(1).Cells("ckb").Value = False
        ' Unticking the book fair's check box removes it from the chart data, leaving only the
        ' museum visit.
        Assert.Equal({"Visita ao museu"}, UserSession.Get().listaAtividadesParticipantesParaGraficos.Keys.Select(Function(a) a.Nome()))
        ' The workbook has separate sheets for the activities, the others' answers and the
        ' students' answers.
        Find(Of Button)(menu, "btExcel").PerformClick()
        Dim caminho = Descarregado(host)
        Dim atividades = Folha(caminho, "Atividades")
        ' Only the ticked activity is exported, under its header row.
        Assert.Equal(2, atividades.Count)
        Assert.Equal("Visita ao museu", atividades(1)(Array.IndexOf(atividades(0), "Designação da atividade")))
        ' Free texts are exported in the summary's "» " form.
        Assert.Contains(Folha(caminho, "Avaliação outros"), Function(l) l.Contains("» Mais tempo no museu"))
        ' A single-choice question: each option with its count.
        Assert.Contains(Folha(caminho, "Avaliação outros"), Function(l) l.Take(2).SequenceEqual({"Sim", "1"}))
        ' The students' sheet gets content from the single student answer.
        Assert.NotEmpty(Folha(caminho, "Avaliação alunos"))

        ' The participants' charts.
        Find(Of Button)(menu, "btGraficos").PerformClick()
        ' The charts popup works over the ticked activities only.
        Dim popup = Janela(Of MenuGraficosOnPopUp)(host)
        Find(Of Button)(popup, "btNovoGrafico").PerformClick()
        Dim j = Janela(Of JAddGrafico)(host)
        Find(Of TextBox)(j, "txtTitulo").Text = "Objetivos"
        ' The series is the objectives question.
        Find(Of ComboBox)(j, "cmb1Serie").SelectedValue = Objetivos
        Find(Of RadioButton)(j, "rbtBarrasAbs").Checked = True
        Find(Of Button)(j, "btGuardar").PerformClick()
        host.DoEvents()
        Dim tile = Find(Of FlowLayoutPanel)(popup, "FlowGraficos").Controls.OfType(Of ctrlGrafico)().Single()
        ' The book fair is unticked, so its "Sim" is not counted: {"Parcialmente": 1, "Sim": 1}.
        Assert.Equal(New Dictionary(Of String, Double) From {{"Parcialmente", 1}, {"Sim", 1}}, Contagens(Dados(tile)))
        popup.Close()

        ' Batch print: one PDF of the participants' evaluations.
        Find(Of Button)(menu, "btImpressoes").PerformClick()
        Dim picker = Janela(Of JImpressoesPicker)(host)
        ' This picker hides the document button and offers the PDF only.
        Assert.False(Find(Of Button)(picker, "btDocProposta").Visible)
        Find(Of Button)(picker, "btPdfProposta").PerformClick()
        caminho = Descarregado(host)
        ' Printed into AvaliacoesParticipantes.pdf.
        Assert.Equal("AvaliacoesParticipantes.pdf", IO.Path.GetFileName(caminho))
        Assert.Equal("%PDF", Text.Encoding.ASCII.GetString(IO.File.ReadAllBytes(caminho), 0, 4))
    End Sub

    <Fact>
    Public Sub AprovadorSeesTheStudentsWhoEvaluatedALockedActivity()
        FreshProgramWithUser("aprovador", Senha, Perfil.Aprovador)
        Dim plano = NovoPlano()
        Dim museu = NovaAtividade(plano, "Visita ao museu", "Visita de estudo", EstadoAtivade.Avaliada, False)
        museu.Locked = True
        AtividadeService.Save(museu)
        RespostaDeAluno(museu, "1001", "5")
        ' The class row gives student process 1001 its name, which the students window shows.
        InovarMais.Core.SQL.X(InovarMais.Core.Shared.BdItem.Basico, "INSERT INTO AlunoTurma (IdTurma, Processo, Nome) VALUES (1, '1001', 'Marta Silva')")
        Dim host = Entra("aprovador", Perfil.Aprovador)
        Dim menu = Mostra(New MenuAnaliseParticipantes())
        menu.Populate()
        Dim dg = Find(Of DataGridView)(menu, "DG")
        ' The dgtShowStudents cell opens the window listing the students.
        ClicaCelula(dg, "dgtShowStudents", 0)
        Dim nomes = Find(Of DataGridView)(Janela(Of JShowStudentsNames)(host), "DG")
        Assert.Equal({"Marta Silva"}, Valores(nomes, "dgtNome"))
        Assert.Equal({"1001"}, Valores(nomes, "dgtProcesso"))
    End Sub

#End Region

#Region "Publications"

    <Fact>
    Public Sub ConsultaDownloadsThePublishedPlanDocuments()
        FreshProgramWithUser("consulta", Senha, Perfil.Consulta)
        Dim plano = NovoPlano()
        PlanoAnualService.SaveAnexoPlano(New AnexoPlano With {
            .rFicheiro = New PAAServices.Ficheiros.Ficheiro With {.Nome = "paa.pdf", .Descricao = "Plano aprovado", .Conteudo = Text.Encoding.ASCII.GetBytes("%PDF-plano")},
            .rPublicacao = New PublicacaoAnexo With {.Publicar = True}}, plano.Id)
        ' Not published, so absent from the list.
        PlanoAnualService.SaveAnexoPlano(New AnexoPlano With {
            .rFicheiro = New PAAServices.Ficheiros.Ficheiro With {.Nome = "rascunho.pdf", .Descricao = "Rascunho", .Conteudo = {1, 2}},
            .rPublicacao = New PublicacaoAnexo With {.Publicar = False}}, plano.Id)
        Dim host = Entra("consulta", Perfil.Consulta)
        Dim menu = Mostra(New MenuAnalisePublicacoes())
        menu.Populate()
        Dim dg = Find(Of DataGridView)(menu, "DG")
        Assert.Equal({"paa.pdf"}, Valores(dg, "dgtDocumento"))
        ' The current cell moves first, as for a click.
        dg.CurrentCell = dg.Rows(0).Cells("dgtDocumento")
        ' OnCellDoubleClick is protected, so reflection raises it for column 0, row 0.
        GetType(System.Windows.Forms.DataGridView).GetMethod("OnCellDoubleClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).
            Invoke(dg, {New DataGridViewCellEventArgs(0, 0)})
        ' The downloaded file holds exactly the bytes stored with the attachment.
        Assert.Equal("%PDF-plano", IO.File.ReadAllText(Descarregado(host)))
    End Sub

#End Region

#Region "Charts"

    <Fact>
    Public Sub ConsultaAddsEditsAndDeletesAPersonalChart()
        FreshProgramWithUser("consulta", Senha, Perfil.Consulta)
        Dim plano = NovoPlano()
        NovaAtividade(plano, "Visita ao museu", "Visita de estudo", EstadoAtivade.Aprovada, True)
        NovaAtividade(plano, "Visita à fábrica", "Visita de estudo", EstadoAtivade.Aprovada, True)
        NovaAtividade(plano, "Feira do livro", "Exposição", EstadoAtivade.Aprovada, True)
        Dim host = Entra("consulta", Perfil.Consulta)
        Dim vm As New MenuEstatisticoVM()
        vm.GetAwesomeData()
        Dim menu = Mostra(New MenuGraficos())
        ' Populate takes the chart origin, and this chart is saved under the proposals origin.
        menu.Populate(OrigemGrafico.Propostas)
        host.DoEvents()

        Find(Of Button)(menu, "btNovoGrafico").PerformClick()
        Dim j = Janela(Of JAddGrafico)(host)
        Find(Of TextBox)(j, "txtTitulo").Text = "Por categoria"
        Find(Of ComboBox)(j, "cmb1Serie").SelectedValue = Proposta.CategoriaModalidade
        Find(Of RadioButton)(j, "rbtBarrasAbs").Checked = True
        ' The medium size gives a 500-pixel-wide tile.
        Find(Of RadioButton)(j, "rbtMedio").Checked = True
        Find(Of Button)(j, "btGuardar").PerformClick()
        host.DoEvents()

        ' With no second series, Opcao2 is saved as "".
        Dim g = GraficosService.Get(UserSession.Get().IDUtilizador, OrigemGrafico.Propostas).Single()
        Assert.Equal({"Por categoria", Proposta.CategoriaModalidade, ""}, {g.Titulo, g.Opcao1, g.Opcao2})
        Assert.Equal(TamanhoGrafico.Medio, g.Tamanho)
        Dim tile = Find(Of FlowLayoutPanel)(menu, "FlowGraficos").Controls.OfType(Of ctrlGrafico)().Single()
        Assert.Equal(500, tile.Width)
        Dim d = Dados(tile)
        Assert.Equal("Por categoria", d.CurrentChartTitle)
        Assert.Equal(GrafSession.ChartType.Bars, d.SelectedChartType)
        ' Two study visits and one exhibition among the three published activities.
        Assert.Equal(New Dictionary(Of String, Double) From {{"Exposição", 1}, {"Visita de estudo", 2}}, Contagens(d))

        ' Edited into a percentage chart, then enlarged.
        Find(Of Button)(tile, "btEditar").PerformClick()
        j = Janela(Of JAddGrafico)(host)
        Assert.Equal("Por categoria", Find(Of TextBox)(j, "txtTitulo").Text)
        ' The chart is switched to percentage bars.
        Find(Of RadioButton)(j, "rbtBarrasPerc").Checked = True
        Find(Of Button)(j, "btGuardar").PerformClick()
        host.DoEvents()
        ' The tile is fetched again because the chart was redrawn.
        tile = Find(Of FlowLayoutPanel)(menu, "FlowGraficos").Controls.OfType(Of ctrlGrafico)().Single()
        d = Dados(tile)
        Assert.True(d.PercentageChar)
        ' The study visits are 2 of 3, so 200/3 ≈ 66.666667, compared to six decimal places.
        Assert.Equal(200 / 3, Contagens(d)("Visita de estudo"), 6)
        ' Enlarging opens a window whose page path asks for popup mode.
        Find(Of Button)(tile, "btExpand").PerformClick()
        Dim expand = Janela(Of JExpand)(host)
        Assert.Contains("PopupMode=true", Find(Of AspPageBox)(expand, "AspPageBox1").Path)
        expand.Close()

        ' Deleted once confirmed.
        Find(Of Button)(tile, "btEditar").PerformClick()
        j = Janela(Of JAddGrafico)(host)
        ' Removing asks for confirmation, and BtSim confirms it.
        Find(Of Button)(j, "btRemover").PerformClick()
        Find(Of Button)(Janela(Of MyYesOrNoMessageBox)(host), "BtSim").PerformClick()
        host.DoEvents()
        ' The chart is gone from the store and from the screen.
        Assert.Empty(GraficosService.Get(UserSession.Get().IDUtilizador, OrigemGrafico.Propostas))
        Assert.Empty(Find(Of FlowLayoutPanel)(menu, "FlowGraficos").Controls.OfType(Of ctrlGrafico)())
    End Sub

    <Fact>
    Public Sub PublicChartsOnTheParticipantsQuestionnairesCountTheirAnswers()
        FreshProgramWithUser("consulta", Senha, Perfil.Consulta)
        Dim museu = NovaAtividade(NovoPlano(), "Visita ao museu", "Visita de estudo", EstadoAtivade.Avaliada, True)
        ' Three non-student evaluations give two "Sim" and one "Não".
        AvaliacaoDeOutro(museu, 2, "Sim", "-")
        AvaliacaoDeOutro(museu, 3, "Sim", "-")
        AvaliacaoDeOutro(museu, 4, "Não", "-")
        RespostaDeAluno(museu, "1001", "5")
        ' A public chart on the objectives question of the non-student questionnaire.
        PAAServices.GraficosPublicacoes.GraficosPublicacoesService.Save(New PAAServices.GraficosPublicacoes.GraficoPublicacoes With {
            .Titulo = "Objetivos", .QuestionarioId = HeteroAvaliacaoNaoAlunos.ID, .Opcao1 = Objetivos, .Tipologia = PAAServices.GraficosPublicacoes.GraficosPublicacoesEnums.TipoGrafico.BarrasAbs})
        Dim host = Entra("consulta", Perfil.Consulta)
        Dim menu = Mostra(New MenuAnalisePublicacoes())
        menu.Populate()
        host.DoEvents()
        Dim tile = Find(Of FlowLayoutPanel)(menu, "FlowGraficos").Controls.OfType(Of ctrlGraficoPublicacoes)().Single()
        Assert.Equal(New Dictionary(Of String, Double) From {{"Não", 1}, {"Sim", 2}}, Contagens(Dados(tile)))

        ' Beside a chart on the students' questionnaire, which counts the students' answers.
        PAAServices.GraficosPublicacoes.GraficosPublicacoesService.Save(New PAAServices.GraficosPublicacoes.GraficoPublicacoes With {
            .Titulo = "Gostei", .QuestionarioId = HeteroAvaliacao.ID, .Opcao1 = Gostei, .Tipologia = PAAServices.GraficosPublicacoes.GraficosPublicacoesEnums.TipoGrafico.BarrasAbs})
        ' A new screen so that both public charts are loaded.
        menu = Mostra(New MenuAnalisePublicacoes())
        menu.Populate()
        host.DoEvents()
        Dim tiles = Find(Of FlowLayoutPanel)(menu, "FlowGraficos").Controls.OfType(Of ctrlGraficoPublicacoes)().ToList()
        ' Tiles follow save order: the first counts the others' answers and the second the one
        ' student's "5".
        Assert.Equal(New Dictionary(Of String, Double) From {{"Não", 1}, {"Sim", 2}}, Contagens(Dados(tiles(0))))
        Assert.Equal(New Dictionary(Of String, Double) From {{"5", 1}}, Contagens(Dados(tiles(1))))
    End Sub

    <Fact>
    Public Sub ChartWithoutTitleOrSeriesIsNotSaved()
        FreshProgramWithUser("consulta", Senha, Perfil.Consulta)
        NovoPlano()
        Dim host = Entra("consulta", Perfil.Consulta)
        Dim menu = Mostra(New MenuGraficos())
        menu.Populate(OrigemGrafico.Propostas)
        Find(Of Button)(menu, "btNovoGrafico").PerformClick()
        Find(Of Button)(Janela(Of JAddGrafico)(host), "btGuardar").PerformClick()
        Assert.Contains("Não introduziu um título." & vbCrLf & "Não selecionou uma série.", Messages(host))
        Assert.Empty(GraficosService.Get(UserSession.Get().IDUtilizador, OrigemGrafico.Propostas))
    End Sub

    <Fact>
    Public Sub GestorMakesPublicChartsThatConsultaSees()
        FreshProgramWithUser("gestora", Senha, Perfil.Gestor)
        CreateUser("consulta", Senha, Perfil.Consulta)
        Dim plano = NovoPlano()
        NovaAtividade(plano, "Visita ao museu", "Visita de estudo", EstadoAtivade.Aprovada, True)
        NovaAtividade(plano, "Feira do livro", "Exposição", EstadoAtivade.Aprovada, True)
        NovaAtividade(plano, "Corta-mato", "Desporto escolar", EstadoAtivade.Aprovada, False)
        Dim host = Entra("gestora", Perfil.Gestor)
        Dim menu = Mostra(New MenuAnalisePublicacoes())
        menu.Populate()
        host.DoEvents()
        Find(Of Button)(menu, "btNovoGrafico").PerformClick()
        Dim j = Janela(Of JAddGraficoPublicacoes)(host)
        Find(Of TextBox)(j, "txtTitulo").Text = "Categorias publicadas"
        ' Picks the proposals questionnaire, whose category question becomes the series.
        Find(Of ComboBox)(j, "cmbQuestionario").SelectedValue = Proposta.ID
        Find(Of ComboBox)(j, "cmb1Serie").SelectedValue = Proposta.CategoriaModalidade
        ' The circular option is drawn as a donut chart.
        Find(Of RadioButton)(j, "rbtCircular").Checked = True
        Find(Of Button)(j, "btGuardar").PerformClick()
        host.DoEvents()
        Assert.Equal("Categorias publicadas", PAAServices.GraficosPublicacoes.GraficosPublicacoesService.Get().Single().Titulo)

        ' Another user, without the Gestor profile, sees the chart over the published activities only, and cannot change it.
        host.Session.IsLoggedOn = False
        ' Logs in as the Consulta user on the same host after logging off.
        host = Entra("consulta", Perfil.Consulta)
        menu = Mostra(New MenuAnalisePublicacoes())
        menu.Populate()
        host.DoEvents()
        ' Without the Gestor profile neither the new-chart button nor the tile's edit button is
        ' shown.
        Assert.False(Find(Of Button)(menu, "btNovoGrafico").Visible)
        Dim tile = Find(Of FlowLayoutPanel)(menu, "FlowGraficos").Controls.OfType(Of ctrlGraficoPublicacoes)().Single()
        Assert.False(Find(Of Button)(tile, "btEditar").Visible)
        Dim d = Dados(tile)
        Assert.Equal(GrafSession.ChartType.Donut, d.SelectedChartType)
        ' The unpublished activity's category is not counted.
        Assert.Equal(New Dictionary(Of String, Double) From {{"Exposição", 1}, {"Visita de estudo", 1}}, Contagens(d))
    End Sub

#End Region

End Class
