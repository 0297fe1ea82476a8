' Drives the program's main window through its real login form, the way a user would. Each test
' empties the database and starts the program with FreshProgramWithUser, then saves a plan and any
' activities it needs through the services. It logs in with Entra, which leaves the main form in a
' host passed ByRef, so a second login replaces the first. Clicks go through the protected OnClick
' or OnCellClick by reflection, each followed by DoEvents. Results are read back by control name
' from the content panel, the host's open forms, the message boxes or the user session.
Imports Gizmox.WebGUI.Hosting
Imports PAAServices.Atividades
Imports PAAServices.PlanosAnuais
Imports PAAServices.Questionarios
Imports PAAServices.Utilizadores
Imports SWF = System.Windows.Forms
Imports G = Gizmox.WebGUI.Forms

''' <summary>The main window (Inicial with its Header and Menus), the dashboard and what the main window opens, from the login on.</summary>
Public Class ShellTests

    ''' <summary>
    ''' The school year of every plan made here; SwitchingProfileAndYearChangesMenusAndPlan also
    ''' makes Ano - 1 and expects the session to open on Ano.
    ''' </summary>
    Private Const Ano As Integer = 2024
    ''' <summary>
    ''' The one password given to every user the tests create, and the one Entra types.
    ''' </summary>
    Private Const Senha As String = "Segredo#1"
    ''' <summary>The proposal's designation question (the activity's name).</summary>
    Private Const Designacao As String = "157e3939-9b1e-4b0f-95da-97903133d5f3"

#Region "Helpers"

    ''' <summary>
    ''' Saves a plan that accepts proposals, named "PAA " plus the year, with the given objectives
    ''' (none gives an empty list), and returns the saved plan whose Id the activities point to.
    ''' </summary>
    Private Shared Function NovoPlano(ano As Integer, ParamArray objetivos As ObjetivoPlanoAnual()) As PlanoAnual
        Return PlanoAnualService.Save(New PlanoAnual With {.AnoLetivo = ano, .Nome = "PAA " & ano, .AceitaPropostas = True, .Objetivos = objetivos.ToList()})
    End Function

    Private Shared Function NovaAtividade(plano As PlanoAnual, nome As String, estado As EstadoAtivade) As Atividade
        ' Only the designation answer is set, with the name as both its ID and its text, so the
        ' grid and the detail window can find the activity by that name.
        Dim a As New Atividade With {.AnoLetivo = plano.AnoLetivo, .IDPlanoAnual = plano.Id, .NomeUtilizador = "Vera Lopes", .EstadoAtivade = estado}
        a.Questionario(Designacao) = New List(Of PerguntaComRespostas.Resposta) From {New PerguntaComRespostas.Resposta With {.ID = nome, .ValorText = nome}}
        Return AtividadeService.Save(a)
    End Function

    ''' <summary>Logs in through the login form; the host then shows the main window.</summary>
    Private Shared Function Entra(login As String, ByRef host As DesktopHost) As Inicial
        ' Starts the login form with Inicial as the form to show after it; DoEvents lets whatever
        ' opens after the login (the dashboard, the profile review) open before anyone looks, and
        ' IsType fails the test when the login did not reach Inicial.
        host = TestApp.Login(login, Senha, GetType(Inicial))
        host.DoEvents()
        Return Assert.IsType(Of Inicial)(host.CurrentForm)
    End Function

    Private Shared Function Topo(inicial As Inicial) As List(Of String)
        ' Only the Label children of flowTop are read, in control order, so the icon panels are
        ' left out and the tests can compare the exact sequence of menu texts.
        Return Find(Of G.FlowLayoutPanel)(inicial, "flowTop").Controls.OfType(Of G.Label)().Select(Function(l) l.Text).ToList()
    End Function

    ''' <summary>Clicks a label of the top menu (or of the submenu row) by its text.</summary>
    Private Shared Sub ClicaMenu(inicial As Inicial, fila As String, texto As String)
        ' Single fails when the text is missing or repeated, so a menu that a profile hides makes
        ' the test fail here rather than click something else.
        Clica(Find(Of G.FlowLayoutPanel)(inicial, fila).Controls.OfType(Of G.Label)().Single(Function(l) l.Text = texto))
    End Sub

    Private Shared Sub Clica(c As SWF.Control)
        ' OnClick is protected on Control, so it is invoked by reflection to raise Click as a
        ' user's click would; DoEvents then lets the handler's follow-up work (forms opened,
        ' screens swapped) finish, which needs a host already started.
        GetType(SWF.Control).GetMethod("OnClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(c, {EventArgs.Empty})
        DesktopHost.Current.DoEvents()
    End Sub

    ''' <summary>The screen shown in the main window's content area.</summary>
    Private Shared Function Ecra(inicial As Inicial) As SWF.Control
        ' SingleOrDefault gives Nothing for an empty content panel and throws when it holds two
        ' screens, so each menu click must replace the previous screen.
        Return Find(Of G.Panel)(inicial, "PNLWrap").Controls.Cast(Of SWF.Control)().SingleOrDefault()
    End Function

    Private Shared Function Aberto(Of T As G.Form)(host As DesktopHost) As T
        ' With several forms of the type open, the last one is taken; the assertion names the
        ' missing type.
        Dim f = host.OpenForms.OfType(Of T)().LastOrDefault()
        Assert.True(f IsNot Nothing, "no open " & GetType(T).Name)
        Return f
    End Function

    Private Shared Function Texto(parent As SWF.Control, name As String) As String
        Return Find(Of SWF.Control)(parent, name).Text
    End Function

#End Region

    <Fact>
    Public Sub EachProfileSeesItsMenus()
        FreshProgramWithUser("gestora", Senha, Perfil.Gestor, Perfil.Consulta)
        CreateUser("proponente", Senha, Perfil.Proponente)
        NovoPlano(Ano)
        Dim host As DesktopHost = Nothing

        Dim inicial = Entra("gestora", host)
        ' Gestor and Consulta together show these four top menus, in this order.
        Assert.Equal({"Dossier de Propostas", "Área de Consulta", "Avaliação de atividades (participantes)", "Área de Configurações"}, Topo(inicial))
        ' Across all the icon panels of the top row there must be exactly one apps button.
        Assert.Single(Find(Of G.FlowLayoutPanel)(inicial, "flowTop").Controls.OfType(Of G.Panel)().SelectMany(Function(p) p.Controls.OfType(Of i9.SingleSession.UI.AppsMenuButton)()))
        Assert.Equal("gestora", Texto(inicial, "lblUtilizador"))
        Assert.True(Find(Of G.Label)(inicial, "lblContacto").Visible)

        ' The second login overwrites host, so the checks below read the proponent's main window.
        inicial = Entra("proponente", host)
        Assert.Equal({"Dossier de Propostas", "Avaliação de atividades (participantes)"}, Topo(inicial))
        Assert.False(Find(Of G.Label)(inicial, "lblContacto").Visible)
    End Sub

    <Fact>
    Public Sub SwitchingProfileAndYearChangesMenusAndPlan()
        FreshProgramWithUser("gestora", Senha, Perfil.Gestor, Perfil.Aprovador)
        Dim anterior = NovoPlano(Ano - 1)
        NovoPlano(Ano)
        ' The submitted activity belongs only to the earlier year's plan, so the approval reminder
        ' can appear only after the year is switched to Ano - 1.
        NovaAtividade(anterior, "Visita ao museu", EstadoAtivade.Submetida)
        Dim host As DesktopHost = Nothing
        Dim inicial = Entra("gestora", host)
        Dim cmbPerfil = Find(Of G.ComboBox)(inicial, "cmbPerfil")
        Dim cmbAno = Find(Of G.ComboBox)(inicial, "cmbAno")
        ' With plans for both years, the session opens on Ano.
        Assert.Equal(Ano, UserSession.Get().AnoLetivo)
        Assert.Contains("Área de Configurações", Topo(inicial))

        ' Setting SelectedValue raises the combo's change handler; DoEvents lets it finish before
        ' the session is read.
        cmbPerfil.SelectedValue = Perfil.Aprovador.ID
        host.DoEvents()
        Assert.Equal(Perfil.Aprovador.ID, UserSession.Get().currentProfile.ID)
        Assert.DoesNotContain("Área de Configurações", Topo(inicial))

        ' The approver is reminded of the year's proposals waiting for approval.
        cmbAno.SelectedValue = Ano - 1
        host.DoEvents()
        Assert.Equal(Ano - 1, UserSession.Get().AnoLetivo)
        Assert.Equal(anterior.Id, UserSession.Get().currentPlano.Id)
        ' Messages reads the message boxes still open; the count 1 comes from the one submitted
        ' activity of Ano - 1.
        Assert.Contains("Tem 1 atividade(s) por aprovar.", Messages(host))
    End Sub

    <Fact>
    Public Sub EveryMenuEntryOpensItsScreen()
        FreshProgramWithUser("gestora", Senha, Perfil.Gestor, Perfil.Consulta)
        NovoPlano(Ano)
        Dim host As DesktopHost = Nothing
        Dim inicial = Entra("gestora", host)

        ' A top menu without submenus puts its own screen straight into the content panel.
        ClicaMenu(inicial, "flowTop", "Dossier de Propostas")
        Assert.IsType(Of MenuPropostas)(Ecra(inicial))
        ClicaMenu(inicial, "flowTop", "Avaliação de atividades (participantes)")
        Assert.IsType(Of MenuResposta)(Ecra(inicial))

        ' A top menu with submenus opens its first one.
        ClicaMenu(inicial, "flowTop", "Área de Consulta")
        Assert.IsType(Of MenuAnalisePropostas)(Ecra(inicial))
        ' The submenu labels live in flowBottom; Propostas comes last so the loop ends by clicking
        ' back to the screen the top menu opened first.
        Dim consulta As New Dictionary(Of String, Type) From {
            {"Publicações", GetType(MenuAnalisePublicacoes)}, {"Avaliação (proponentes)", GetType(MenuAnaliseProponente)},
            {"Avaliação (participantes)", GetType(MenuAnaliseParticipantes)}, {"Propostas", GetType(MenuAnalisePropostas)}}
        For Each kv In consulta
            ClicaMenu(inicial, "flowBottom", kv.Key)
            Assert.IsType(kv.Value, Ecra(inicial))
        Next

        ClicaMenu(inicial, "flowTop", "Área de Configurações")
        Assert.IsType(Of MenuPlanoAnual)(Ecra(inicial))
        Dim configuracoes As New Dictionary(Of String, Type) From {
            {"Estruturas/Áreas", GetType(MenuEstruturas)}, {"Questionários", GetType(MenuQuestionarios)}, {"Utilizadores", GetType(MenuUtilizadores)},
            {"Universo escolar", GetType(MenuUniversoEscolar)}, {"Unidade orgânica", GetType(MenuUnidadeOrganica)},
            {"Conectividade", GetType(MenuConfigTecnica)}, {"Planos", GetType(MenuPlanoAnual)}}
        For Each kv In configuracoes
            ClicaMenu(inicial, "flowBottom", kv.Key)
            Assert.IsType(kv.Value, Ecra(inicial))
            ' The window title is the fixed prefix followed by the clicked submenu's text.
            Assert.Equal("I9 PAA | " & kv.Key, inicial.Text)
        Next
    End Sub

    <Fact>
    Public Sub DashboardShowsTheYearsCounts()
        FreshProgramWithUser("gestora", Senha, Perfil.Gestor)
        Dim plano = NovoPlano(Ano)
        ' Eight activities in one plan, one for each listed state, with Aprovada twice; the
        ' expected texts below are per label, in the order of the name list.
        For Each estado In {EstadoAtivade.Nova, EstadoAtivade.Submetida, EstadoAtivade.Validada, EstadoAtivade.Devolvida,
                            EstadoAtivade.Aprovada, EstadoAtivade.Aprovada, EstadoAtivade.Realizada, EstadoAtivade.Cancelada}
            NovaAtividade(plano, "Atividade " & estado.ToString(), estado)
        Next
        Dim host As DesktopHost = Nothing
        Dim inicial = Entra("gestora", host)

        ' Shown after the login.
        Dim dash = Aberto(Of Dashboard)(host)
        Assert.Equal({"7", "1", "1", "1", "5", "3", "1", "1"},
                     {"lblProposta", "lblSubmetidas", "lblValidadas", "lblDevolvidas", "lblAprovadas", "lblAtividades", "lblCanceladas", "lblRealizadas"}.Select(Function(n) Texto(dash, n)))
        ' Realised: 1 of the 3 validated, cancelled or realised; the red line drops by the cancelled third.
        Dim caminho = Find(Of G.Hosts.AspPageBox)(dash, "AspPageBox2").Path
        ' The chart's key is the text after "ID_Graf=" (8 characters) up to the next &, e.g.
        ' "...?ID_Graf=abc&x=1" gives "abc", looked up in the session's charts.
        Dim grafico = UserSession.Get().GrafSession(caminho.Substring(caminho.IndexOf("ID_Graf=") + 8).Split("&"c)(0))
        ' One realised of three is 100 / 3 = 33.333…, compared to six decimals; the value sits
        ' under the key of a single space.
        Assert.Equal(100 / 3, grafico.DataSource.Single().DicValues(" "), 6)
        ' A third off 100 is about 66.67, expected here as 67.
        Assert.Equal(67, grafico.RedLineVal)

        ' Closed, then opened again from its icon in the top menu.
        Clica(Find(Of G.Label)(dash, "Label3"))
        Assert.DoesNotContain(dash, host.OpenForms)
        ' The icons, in the menu's order: Colapsar, DashBoard, Calendário ... Sair.
        Dim icone = Find(Of G.FlowLayoutPanel)(inicial, "flowTop").Controls.OfType(Of G.Panel)().ElementAt(1)
        Clica(icone)
        Assert.Equal("7", Texto(Aberto(Of Dashboard)(host), "lblProposta"))
    End Sub

    <Fact>
    Public Sub ARowClickOpensTheActivitysDetails()
        FreshProgramWithUser("gestora", Senha, Perfil.Gestor)
        Dim plano = NovoPlano(Ano)
        Dim museu = NovaAtividade(plano, "Visita ao museu", EstadoAtivade.Submetida)
        Dim host As DesktopHost = Nothing
        Dim inicial = Entra("gestora", host)
        ClicaMenu(inicial, "flowTop", "Dossier de Propostas")
        ' The proposals screen's grid tags each row with its Atividade, so the row is found by the
        ' saved activity's Id, not by its position.
        Dim dg = Find(Of G.DataGridView)(Ecra(inicial), "DG")
        Dim linha = dg.Rows.Cast(Of SWF.DataGridViewRow).Single(Function(r) TypeOf r.Tag Is Atividade AndAlso DirectCast(r.Tag, Atividade).Id = museu.Id)

        ' OnCellClick is protected, so it is invoked by reflection on the designation column
        ' (columns are named by question id) and the row found above; the lambda is kept to repeat
        ' the same click.
        Dim clicaLinha = Sub()
                             GetType(SWF.DataGridView).GetMethod("OnCellClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).
                                 Invoke(dg, {New G.DataGridViewCellEventArgs(dg.Columns(Designacao).Index, linha.Index)})
                             host.DoEvents()
                         End Sub
        clicaLinha()

        Dim detalhe = Aberto(Of JAtividadeDetail)(host)
        ' The detail window holds one question control per question in pnlWrap; the designation is
        ' found by its question id.
        Dim nome = Find(Of G.FlowLayoutPanel)(detalhe, "pnlWrap").Controls.OfType(Of EuSouUmaPergunta)().Single(Function(p) p.Reposta().Pergunta = Designacao)
        Assert.Equal("Visita ao museu", nome.Reposta().Respostas.Single().ValorText)
        ' Read-only: without the buttons that save, submit or evaluate.
        Assert.False(Find(Of SWF.Control)(detalhe, "pnlBotoes").Visible)

        ' The one window is closed and shown again for the next click.
        detalhe.Close()
        Assert.False(detalhe.Visible)
        clicaLinha()
        Assert.True(detalhe.Visible)
        ' The reopened window must still hold one designation control, so showing it again must
        ' not add the questions a second time.
        Assert.Single(Find(Of G.FlowLayoutPanel)(detalhe, "pnlWrap").Controls.OfType(Of EuSouUmaPergunta)().Where(Function(p) p.Reposta().Pergunta = Designacao))
    End Sub

    <Fact>
    Public Sub TheObjectivesLegendListsThePlansObjectives()
        FreshProgramWithUser("gestora", Senha, Perfil.Gestor)
        ' The objectives are saved in reverse order (O2 first, with Ordem 2), so the legend's O1
        ' line first shows it is sorted by Ordem.
        NovoPlano(Ano, New ObjetivoPlanoAnual With {.Sigla = "O2", .Descricao = "Ligar a escola ao meio", .Ordem = 2},
                       New ObjetivoPlanoAnual With {.Sigla = "O1", .Descricao = "Promover a leitura", .Ordem = 1})
        Dim host As DesktopHost = Nothing
        Dim inicial = Entra("gestora", host)
        ClicaMenu(inicial, "flowTop", "Dossier de Propostas")

        Find(Of G.Button)(Ecra(inicial), "Button1").PerformClick()
        host.DoEvents()
        ' The legend is the one black panel placed directly on the main window; Single fails if
        ' there are none or several.
        Dim legenda = inicial.Controls.OfType(Of G.Panel)().Single(Function(p) p.BackColor = Drawing.Color.Black)
        Assert.True(legenda.Visible)
        ' One line per objective, as Sigla, " - ", Descricao, joined by vbNewLine.
        Assert.Equal("O1 - Promover a leitura" & vbNewLine & "O2 - Ligar a escola ao meio", legenda.Controls.OfType(Of G.TextBox)().Single().Text)

        ' A click on its title hides it; the button shows it again.
        Clica(legenda.Controls.OfType(Of G.Label)().Single())
        Assert.False(legenda.Visible)
        Find(Of G.Button)(Ecra(inicial), "Button1").PerformClick()
        Assert.True(legenda.Visible)
    End Sub

    <Fact>
    Public Sub TheHeaderCollapsesAndSendsTheProfilesManual()
        FreshProgramWithUser("gestora", Senha, Perfil.Gestor)
        NovoPlano(Ano)
        Dim host As DesktopHost = Nothing
        Dim inicial = Entra("gestora", host)
        Dim header = Find(Of Header)(inicial, "Header1")

        ' The first icon of the top menu hides the header, and shows it again.
        Dim colapsar = Find(Of G.FlowLayoutPanel)(inicial, "flowTop").Controls.OfType(Of G.Panel)().First()
        Clica(colapsar)
        Assert.False(header.Visible)
        Clica(colapsar)
        Assert.True(header.Visible)

        Find(Of G.Button)(header, "btManual").PerformClick()
        ' The manual is written to the DownloadsFolder setting, or to "downloads" when it is
        ' unset, under the base directory, and must match the gestor's manual byte for byte.
        Dim descarregado = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, If(Configuration.ConfigurationManager.AppSettings("DownloadsFolder"), "downloads"), "Manual_PAA.pdf")
        Assert.Equal(IO.File.ReadAllBytes(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Manual", "PAA_manual_gestor.pdf")), IO.File.ReadAllBytes(descarregado))
    End Sub

    <Fact>
    Public Sub LogoutReturnsToTheLoginForm()
        FreshProgramWithUser("gestora", Senha, Perfil.Gestor)
        NovoPlano(Ano)
        Dim host As DesktopHost = Nothing
        Dim inicial = Entra("gestora", host)
        ' The session id is taken before logging out, because the cache entry under that key must
        ' be gone afterwards.
        Dim sessao = host.Session.SessionID

        ' The last icon of the top menu: Sair.
        Clica(Find(Of G.FlowLayoutPanel)(inicial, "flowTop").Controls.OfType(Of G.Panel)().Last())
        host.DoEvents()

        ' Logging out must end the session, show the login form, close the main window, set the
        ' logged-off flag and drop the cache entry.
        Assert.False(host.Session.IsLoggedOn)
        Assert.IsType(Of NewLogin)(host.CurrentForm)
        Assert.DoesNotContain(inicial, host.OpenForms)
        Assert.True(CBool(host.HttpContext.Session("MyUserLoggedOff")))
        Assert.Null(System.Web.HttpContext.Current.Cache(sessao))
    End Sub

    <Fact>
    Public Sub GestorReviewsTheProfilesOfDeactivatedTeachers()
        FreshProgramWithUser("gestora", Senha, Perfil.Gestor)
        NovoPlano(Ano)
        ' A teacher record and a login that share the same number, so the deactivation job can
        ' link the two.
        ImpDocentes.GravaDocente("Rui Professor", "Rui", "123456789", "", "", "", 1, False, 0, False, "gestora")
        ImpDocentes.UpsertUser("rui", Senha, "123456789", "rui@escola.pt", "gestora", "Rui Professor")
        Dim rui = System.Web.Security.Membership.GetUser("rui")
        Dim idRui = CInt(rui.ProviderUserKey)
        ' The teacher's profile is dated a week back, then the login is deactivated and the job
        ' run, so the gestor's next login is asked to review it.
        PerfisUtilizadores.Update(New PerfilUtilizador With {.IDUtilizador = CStr(idRui), .Perfis = {Perfil.Proponente}.ToList(), .DataAlteracao = Now.AddDays(-7)})
        rui.IsApproved = False
        System.Web.Security.Membership.UpdateUser(rui)
        PAAServices.ExternalConnection.UnactiveTeachers.Run()

        Dim host As DesktopHost = Nothing
        Entra("gestora", host)
        Dim janela = Aberto(Of JAlterarPerfis)(host)
        Dim dg = Find(Of G.DataGridView)(janela, "DGVCorpoEducativo")
        ' Cells(1) holds the name; Single means the review lists only this teacher.
        Assert.Equal("Rui Professor", CStr(dg.Rows.Cast(Of SWF.DataGridViewRow).Single().Cells(1).Value))
        Find(Of G.Button)(janela, "btnGuardar").PerformClick()

        ' Saving the review removes all of the deactivated teacher's profiles.
        Assert.Empty(PerfisUtilizadores.Get().Single(Function(p) p.IDUtilizador = CStr(idRui)).Perfis)
        ' Reviewed: not asked again at the next login.
        Entra("gestora", host)
        Assert.Empty(host.OpenForms.OfType(Of JAlterarPerfis)())
    End Sub

End Class
