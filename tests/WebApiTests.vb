' Starts the real web host with the repository's bash scripts and puts this process on the host's
' database, so that data saved through the services here is what the host serves. WebApiFixture
' does this once: it stops the host, empties the database, starts the host again, then saves one
' school, one plan, one class under two apps, three activities and a chart. WebApiTests shares
' that fixture and sends real HTTP requests through Pedido, with the app key, a header key or a
' bearer token where a route needs one. It checks status codes, JSON fields and HTML fragments,
' and sometimes reads the result back through the services. Data one test adds stays for the
' others; Dispose stops the host and puts back the store, the connection strings and the name
' cache.
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Web.Security
Imports System.Xml.Linq
Imports InovarMais.Core
Imports InovarMais.Core.Shared
Imports Newtonsoft.Json.Linq
Imports PAAServices.Atividades
Imports PAAServices.Questionarios
Imports R = PAAServices.Questionarios.PerguntaComRespostas.Resposta

''' <summary>
''' The web host as the README starts it (scripts/web-start.sh: ASP.NET under Mono's FastCGI server behind
''' nginx, on the database of src/Web.config), with the school's data made through the program's services
''' on that database. The host's Application_Start creates the tables once, so the data is made once.
''' </summary>
Public Class WebApiFixture
    Implements IDisposable

    ''' <summary>
    ''' The address the host answers on; each path given to Pedido is appended to it, so paths carry
    ''' no leading slash.
    ''' </summary>
    Public Const Url As String = "http://127.0.0.1:8080/"
    ''' <summary>
    ''' Saved by CriarDados and expected back from the version and portal routes.
    ''' </summary>
    Public Const NomeEscola As String = "Escola Básica da Ribeira"
    ''' <summary>The question "Designação" of the proposal (its id is internal to the service layer).</summary>
    Public Const Designacao As String = "157e3939-9b1e-4b0f-95da-97903133d5f3"
    ''' <summary>
    ''' The student number placed in the class and named by Corta-mato; the student routes look
    ''' activities up by it.
    ''' </summary>
    Public Const Processo As String = "1001"

    Public ReadOnly Raiz As String
    ''' <summary>
    ''' The school year starts in September: in March 2025 Ano is 2024, in October 2025 it is 2025.
    ''' </summary>
    Public ReadOnly Ano As Integer = If(Today.Month >= 9, Today.Year, Today.Year - 1)
    ''' <summary>
    ''' The ISO date the day and week routes take; the activities' own date answers use today in
    ''' dd-MM-yyyy.
    ''' </summary>
    Public ReadOnly Hoje As String = Today.ToString("yyyy-MM-dd")
    ''' <summary>
    ''' Filled in by CriarDados and read by the tests to build paths and compare ids.
    ''' </summary>
    Public IdProponente, IdTurma, IdVisita, IdFeira, IdCortaMato, IdGrafico As Integer
    Public AppKey As String

    ''' <summary>
    ''' The membership provider's own store, kept so Dispose can put it back after the host's store
    ''' has replaced it.
    ''' </summary>
    Private ReadOnly storeDoTeste As Object

    Public Sub New()
        Raiz = AppContext.BaseDirectory
        ' Climbs from the output directory until a folder holds scripts/web-start.sh; that folder
        ' is the repository root for the scripts and Web.config.
        Do Until File.Exists(Path.Combine(Raiz, "scripts", "web-start.sh"))
            Raiz = Path.GetDirectoryName(Raiz.TrimEnd(Path.DirectorySeparatorChar))
        Loop
        StartProgram()
        ' The outside stores' services make their tables once a process: here they are made in the test database too.
        i9.endpoint.api.LigacoesAutoService.Get()
        InovarDal.Utils.NewModelPersistence.DeSerializeModel(Of Object)("LogEndPointPAA")

        ' The program in this process works on the host's database: its connection strings and its user store.
        For Each e In XDocument.Load(Path.Combine(Raiz, "src", "Web.config")).Root.Element("connectionStrings").Elements("add")
            Dim bd As BdItem
            If [Enum].TryParse(e.Attribute("name").Value, bd) Then SQL.SetConnectionString(bd, e.Attribute("connectionString").Value)
        Next
        ' The provider keeps its store in a private field, so it is replaced by reflection with a
        ' new store of the same type on the users' connection string; CreateUser here then writes
        ' where the host reads.
        Dim campo = Membership.Provider.GetType().GetField("store", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        storeDoTeste = campo.GetValue(Membership.Provider)
        campo.SetValue(Membership.Provider, Activator.CreateInstance(campo.FieldType, SQL.GetConnectionString(BdItem.Utilizadores)))

        ' A constructor that throws leaves no object for xUnit to dispose, so Dispose is called
        ' here before rethrowing, stopping the host and restoring the state.
        Try
            ' Stopping first means no host from an earlier run holds the database while it is
            ' emptied; the new host then starts on the empty database.
            Script("web-stop.sh")
            ResetDatabase()
            Script("web-start.sh")
            ' A 200 from the version route shows the host answers before any data is made.
            Assert.Equal(200, Pedido("GET", "api/versao").Estado)
            ' A wrong application key: the host makes the table of keys before this process adds one.
            Pedido("GET", "api/contabilidade/" & Ano, cabecalhos:={"RequestAppKey", "errada"})
            CriarDados()
        Catch
            Dispose()
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Waits for the script to exit; a non-zero exit code fails the assertion, in setup and in
    ''' Dispose alike.
    ''' </summary>
    Private Sub Script(nome As String)
        Using p = Process.Start(New ProcessStartInfo("bash", Path.Combine(Raiz, "scripts", nome)) With {.UseShellExecute = False})
            p.WaitForExit()
            Assert.Equal(0, p.ExitCode)
        End Using
    End Sub

    ''' <summary>
    ''' The order matters: the plan before the activities, because Atividade looks it up by year;
    ''' the proponent before them for IdProponente; the class before the visit, whose answer holds
    ''' its id.
    ''' </summary>
    Private Sub CriarDados()
        PAAServices.DadosEscola.DadosEscolaService.Save(New PAAServices.DadosEscola.DadosEscola With {
            .Nome = NomeEscola, .Nif = "500100200", .DisponibilizarEndPoints = True})
        PAAServices.PlanosAnuais.PlanoAnualService.Save(New PAAServices.PlanosAnuais.PlanoAnual With {
            .Nome = "Plano " & Ano, .AnoLetivo = Ano, .AceitaPropostas = True, .DisponovelParaCalendario = True})
        IdProponente = CreateUser("proponente", "Segredo#1")
        ' The application key that ComChave sends as RequestAppKey.
        AppKey = i9.endpoint.api.LigacoesAutoService.Criar(AppItem.APPPAA, "testes").Chave

        Dim turma = PAAServices.Turmas.TurmaService.Save(New PAAServices.Turmas.Turma With {
            .AnoLetivo = Ano, .Nome = "7.º A", .Ano = PAAServices.Anos.Level.All.First(), .App = Application.Internato, .ExternalID = 71,
            .Alunos = New List(Of PAAServices.Turmas.AlunoNaTurma) From {New PAAServices.Turmas.AlunoNaTurma With {.Processo = Processo, .Nome = "Ana"}}})
        IdTurma = turma.Id
        ' The same class, external id 71 and pupils saved a second time under another app; IdTurma
        ' stays the first one's.
        PAAServices.Turmas.TurmaService.Save(New PAAServices.Turmas.Turma With {
            .AnoLetivo = Ano, .Nome = "7.º A", .Ano = turma.Ano, .App = Application.INOVARSAAS, .ExternalID = 71, .Alunos = turma.Alunos})

        ' Visit: approved, published, aimed at the class, with a budget; fair: submitted and
        ' unpublished; Corta-mato: realised, published, naming the student.
        IdVisita = Atividade("Visita ao museu", EstadoAtivade.Aprovada, True, {Proposta.Turmas, CStr(IdTurma)}, {Proposta.Orcamento, "120 €"})
        IdFeira = Atividade("Feira do livro", EstadoAtivade.Submetida, False)
        IdCortaMato = Atividade("Corta-mato", EstadoAtivade.Realizada, True, {Proposta.Alunos, Processo})

        ' A circular chart of the proposals split by their target audience; its id feeds the
        ' Graphs route.
        IdGrafico = PAAServices.GraficosPublicacoes.GraficosPublicacoesService.Save(New PAAServices.GraficosPublicacoes.GraficoPublicacoes With {
            .Titulo = "Público-alvo", .QuestionarioId = Proposta.ID, .Opcao1 = Proposta.PublicoAlvo,
            .Tipologia = PAAServices.GraficosPublicacoes.GraficosPublicacoesEnums.TipoGrafico.Circular}).Id
    End Sub

    ''' <summary>An activity for today, aimed at students, with more answers (question id, option id); of the year Ano unless ano is given.</summary>
    Public Function Atividade(nome As String, estado As EstadoAtivade, publicada As Boolean, ParamArray mais As String()()) As Integer
        Return Atividade(nome, estado, publicada, Ano, mais)
    End Function

    Public Function Atividade(nome As String, estado As EstadoAtivade, publicada As Boolean, ano As Integer, ParamArray mais As String()()) As Integer
        ' Five base answers: the designation, today's date with a fixed time range (e.g.
        ' "05-03-2025 das 10:00 às 12:00"), the target audience, the scheduling and a summary
        ' built from the name.
        Dim q As New Dictionary(Of String, List(Of R)) From {
            {Designacao, New List(Of R) From {New R With {.ID = nome, .ValorText = nome}}},
            {Proposta.Datas, New List(Of R) From {New R With {.ID = "", .ValorText = Today.ToString("dd-MM-yyyy") & " das 10:00 às 12:00"}}},
            {Proposta.PublicoAlvo, New List(Of R) From {New R With {.ID = "1", .ValorText = "Alunos"}}},
            {Proposta.Calendarizacao, New List(Of R) From {New R With {.ID = "0", .ValorText = "Ao longo do ano"}}},
            {Proposta.DescricaoResumida, New List(Of R) From {New R With {.ID = "", .ValorText = "Resumo de " & nome}}}}
        ' Each extra pair is question id then value, and the value becomes both the answer's ID
        ' and its text; a question already present is replaced, e.g. {Proposta.Turmas, "12"} gives
        ' one answer "12".
        For Each m In mais
            q(m(0)) = New List(Of R) From {New R With {.ID = m(1), .ValorText = m(1)}}
        Next
        ' The plan is found by the activity's year, and the owner is the fixture's proponent, so
        ' the user routes count these activities.
        Return AtividadeService.Save(New PAAServices.Atividades.Atividade With {
            .AnoLetivo = ano, .IDPlanoAnual = PAAServices.PlanosAnuais.PlanoAnualService.GetByAnoLetivo(ano).Id, .IDUtilizador = IdProponente, .NomeUtilizador = "Proponente",
            .EstadoAtivade = estado, .Publicado = publicada, .Questionario = q}).Id
    End Function

    ''' <summary>
    ''' Undoes the constructor in reverse: stop the host, restore the store, drop the
    ''' connection-string overrides, empty the name cache, then start the program again on the test
    ''' configuration.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Script("web-stop.sh")
        Membership.Provider.GetType().GetField("store", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(Membership.Provider, storeDoTeste)
        ' Back to the test configuration's connection strings.
        For Each bd As BdItem In [Enum].GetValues(GetType(BdItem))
            SQL.SetConnectionString(bd, Nothing)
        Next
        PAAServices.Utilizadores.UserNameCache.ClearHashUtilizadores()
        StartProgram()
    End Sub

    ''' <summary>
    ''' Holds the status code and the raw body; Texto decodes UTF-8 on each read, and Json parses
    ''' it, throwing when the body is not JSON.
    ''' </summary>
    Public Class Resposta
        Public Estado As Integer
        Public Bytes As Byte()
        Public ReadOnly Property Texto As String
            Get
                Return Encoding.UTF8.GetString(Bytes)
            End Get
        End Property
        Public Function Json() As JToken
            Return JToken.Parse(Texto)
        End Function
    End Class

    ''' <summary>A request to the host (redirects not followed); cabecalhos are name, value pairs.</summary>
    Public Shared Function Pedido(metodo As String, caminho As String, Optional corpo As Object = Nothing, Optional cabecalhos As String() = Nothing) As Resposta
        Dim req = DirectCast(WebRequest.Create(Url & caminho), HttpWebRequest)
        req.Method = metodo
        ' Redirects are not followed, so Forms authentication's redirect to its login page shows
        ' up as a 302 that Recusado accepts.
        req.AllowAutoRedirect = False
        req.Accept = "*/*"
        req.Timeout = 120000
        If cabecalhos IsNot Nothing Then
            ' The headers come in name, value pairs, so the array must have an even length.
            For i = 0 To cabecalhos.Length - 1 Step 2
                req.Headers(cabecalhos(i)) = cabecalhos(i + 1)
            Next
        End If
        ' Only POST sends a body: corpo serialised to JSON with Newtonsoft, or an empty body of
        ' length 0 when it is Nothing; for other methods corpo is ignored.
        If metodo = "POST" Then
            Dim dados = Encoding.UTF8.GetBytes(If(corpo Is Nothing, "", Newtonsoft.Json.JsonConvert.SerializeObject(corpo)))
            req.ContentType = "application/json"
            req.ContentLength = dados.Length
            Using s = req.GetRequestStream()
                s.Write(dados, 0, dados.Length)
            End Using
        End If
        Dim resp As HttpWebResponse
        Try
            ' GetResponse throws WebException on error statuses; taking its response keeps codes
            ' such as 401, 404 or 417 for the asserts, while failures without a response (no
            ' connection, timeout) still propagate.
            resp = DirectCast(req.GetResponse(), HttpWebResponse)
        Catch ex As WebException When ex.Response IsNot Nothing
            resp = DirectCast(ex.Response, HttpWebResponse)
        End Try
        Using resp
            ' The whole body is copied before the response is disposed, so Resposta can be read
            ' after the connection has closed.
            Dim ms As New MemoryStream()
            resp.GetResponseStream().CopyTo(ms)
            Return New Resposta With {.Estado = CInt(resp.StatusCode), .Bytes = ms.ToArray()}
        End Using
    End Function

End Class

''' <summary>The web API: every route over HTTP, with its key where it has one.</summary>
Public Class WebApiTests
    Implements IClassFixture(Of WebApiFixture)

    ''' <summary>
    ''' One fixture for all the tests of this class; xUnit builds it before the first of them.
    ''' </summary>
    Private ReadOnly f As WebApiFixture

    Public Sub New(fixture As WebApiFixture)
        f = fixture
    End Sub

    Private Function Pedido(metodo As String, caminho As String) As WebApiFixture.Resposta
        Return WebApiFixture.Pedido(metodo, caminho)
    End Function

    Private Function Pedido(metodo As String, caminho As String, corpo As Object, ParamArray cabecalhos As String()) As WebApiFixture.Resposta
        Return WebApiFixture.Pedido(metodo, caminho, corpo, cabecalhos)
    End Function

    Private Function ComChave(caminho As String) As WebApiFixture.Resposta
        Return Pedido("GET", caminho, Nothing, "RequestAppKey", f.AppKey)
    End Function

    ''' <summary>A secured route refuses: Nancy's 401, which ASP.NET's Forms authentication turns into a redirect to its login page.</summary>
    Private Shared Sub Recusado(r As WebApiFixture.Resposta)
        Assert.Contains(r.Estado, {401, 302})
    End Sub

    ''' <summary>
    ''' Reads the activity back through the service; ano 0 means the fixture's year, and Single
    ''' fails when the id is not in that year.
    ''' </summary>
    Private Function Buscar(id As Integer, Optional ano As Integer = 0) As PAAServices.Atividades.Atividade
        Return AtividadeService.GetAllData(If(ano = 0, f.Ano, ano), False).Single(Function(a) a.Id = id)
    End Function

    Private Function ChaveDoPortal() As String
        ' Today's date is placed between a fixed prefix and suffix without zero padding: 5 March
        ' 2024 gives "202435".
        Return "PORTAL_API_KEY_PREFIX_PLACEHOLDER" & CStr(Now.Year) & CStr(Now.Month) & CStr(Now.Day) & "PORTAL_API_KEY_SUFFIX_PLACEHOLDER"
    End Function

    <Fact>
    Public Sub Versao_DaAEscolaEAApp()
        Dim j = Pedido("GET", "api/versao").Json()
        Assert.Equal(WebApiFixture.NomeEscola, CStr(j("nomeEscola")))
        Assert.Equal("500100200", CStr(j("nIF")))
        Assert.Equal(CInt(AppItem.APPPAA), CInt(j("app")))
    End Sub

    <Fact>
    Public Sub AtividadesDoDia_TabelaDasPublicadas()
        ' Only published activities of today: the visit and Corta-mato are listed, the unpublished
        ' fair is not; a path that is not a date gives 417.
        Dim r = Pedido("GET", "api/dayactivities/" & f.Hoje)
        Assert.Equal(200, r.Estado)
        Assert.Contains("Visita ao museu", r.Texto)
        Assert.Contains("Corta-mato", r.Texto)
        Assert.DoesNotContain("Feira do livro", r.Texto)
        Assert.Equal(417, Pedido("GET", "api/dayactivities/nao-e-data").Estado)
    End Sub

    <Fact>
    Public Sub AtividadesDaSemana_CadaAtividadeUmaVez()
        Dim r = Pedido("GET", "api/weekactivities/" & f.Hoje)
        Assert.Equal(200, r.Estado)
        ' The visit's name must fill exactly one table cell in the week's page.
        Assert.Single(RegularExpressions.Regex.Matches(r.Texto, "<td>Visita ao museu</td>").Cast(Of Object))
    End Sub

    <Fact>
    Public Sub AtividadesEntreDatas_DoAnoLetivo()
        ' The same day range, asked for the year before, must not list the visit, so the route
        ' also filters by school year.
        Dim r = Pedido("GET", "api/activitiesbetweendates/" & Today.AddDays(-1).ToString("yyyy-MM-dd") & "/" & Today.AddDays(1).ToString("yyyy-MM-dd") & "/" & f.Ano)
        Assert.Contains("Resumo de Visita ao museu", r.Texto)
        Assert.DoesNotContain("Visita ao museu", Pedido("GET", "api/activitiesbetweendates/" & Today.AddDays(-1).ToString("yyyy-MM-dd") & "/" & Today.AddDays(1).ToString("yyyy-MM-dd") & "/" & (f.Ano - 1)).Texto)
    End Sub

    <Fact>
    Public Sub EndpointsDesligados_400()
        ' The school's flag is switched off and then back on in Finally, so the tests sharing the
        ' fixture can still reach the routes.
        Dim d = PAAServices.DadosEscola.DadosEscolaService.Get()
        d.DisponibilizarEndPoints = False
        PAAServices.DadosEscola.DadosEscolaService.Save(d)
        Try
            Assert.Equal(400, Pedido("GET", "api/dayactivities/" & f.Hoje).Estado)
        Finally
            d.DisponibilizarEndPoints = True
            PAAServices.DadosEscola.DadosEscolaService.Save(d)
        End Try
    End Sub

    <Fact>
    Public Sub AtividadesDoAluno_ComAChaveDaApp()
        ' The student's activities: Corta-mato names the student, the visit names the student's
        ' class; without the key the route answers 404.
        Dim nomes = ComChave("api/activities/" & WebApiFixture.Processo & "/" & f.Ano).Json().Select(Function(x) CStr(x("nome"))).ToList()
        Assert.Contains("Corta-mato", nomes)
        Assert.Contains("Visita ao museu", nomes)
        Assert.Equal(404, Pedido("GET", "api/activities/" & WebApiFixture.Processo & "/" & f.Ano).Estado)
    End Sub

    <Fact>
    Public Sub AtividadesDaTurma_ComAChaveDaApp()
        Dim r = ComChave("api/classactivities/" & CInt(Application.Internato) & "/71")
        Assert.Contains("Visita ao museu", r.Json().Select(Function(x) CStr(x("nome"))))
        ' A wrong key gets 404 here, not a refusal status.
        Assert.Equal(404, Pedido("GET", "api/classactivities/2/71", Nothing, "RequestAppKey", "errada").Estado)
    End Sub

    <Fact>
    Public Sub AtividadesRealizadas_Percentagem()
        ' Of the validated, cancelled or realised ones (Corta-mato), all are realised.
        Assert.Equal(100.0, CDbl(ComChave("api/performedActivities/" & f.Ano).Json()("value")))
        Assert.Equal(100.0, CDbl(ComChave("api/userPerformedActivities/" & f.Ano & "/" & f.IdProponente).Json()("value")))
    End Sub

    <Fact>
    Public Sub AtividadesDoUtilizador_ContaELista()
        ' The three activities CriarDados saved for the proponent in Ano, of which only Corta-mato
        ' is realised.
        Assert.Equal(3, CInt(ComChave("api/userActivities/" & f.Ano & "/" & f.IdProponente).Json()))
        Dim lista = ComChave("api/performedActivitiesList/" & f.Ano & "/" & f.IdProponente).Json()
        Assert.Equal("Corta-mato", CStr(Assert.Single(lista)("nome")))
    End Sub

    <Fact>
    Public Sub Contabilidade_OrcamentoDasAprovadas()
        ' Only the approved visit is listed, with its budget answer; the submitted fair is left
        ' out, and without the key the route answers 404.
        Dim lista = ComChave("api/contabilidade/" & f.Ano).Json()
        Dim visita = lista.Single(Function(x) CStr(x("nome")) = "Visita ao museu")
        Assert.Equal("120 €", CStr(visita("orcamento")))
        Assert.DoesNotContain("Feira do livro", lista.Select(Function(x) CStr(x("nome"))))
        Assert.Equal(404, Pedido("GET", "api/contabilidade/" & f.Ano).Estado)
    End Sub

    <Fact>
    Public Sub Dashboard_PaginaComOsContadores()
        Dim r = Pedido("GET", "api/dashboard/" & f.Ano)
        Assert.Equal(200, r.Estado)
        ' Counters in the HTML: the three proposals, the one submitted (the fair) and the one
        ' realised (Corta-mato).
        Assert.Contains("<td id=""numPropostas"">3</td>", r.Texto)
        Assert.Contains("<td id=""numSubmetidas"">1</td>", r.Texto)
        Assert.Contains("<td id=""numRealizadas"">1</td>", r.Texto)
    End Sub

    <Fact>
    Public Sub DashboardInfo_JsonComAChave()
        ' The key goes in an apikey header; the same route without it must be refused.
        Dim j = Pedido("GET", "api/dashboard/info/" & f.Ano, Nothing, "apikey", "DASHBOARD_API_KEY_PLACEHOLDER").Json()
        Assert.Equal(3, CInt(j("propostas")))
        Assert.Equal(1, CInt(j("atividadesPorAprovar")))
        Recusado(Pedido("GET", "api/dashboard/info/" & f.Ano))
    End Sub

    <Fact>
    Public Sub Diretor_PorAprovarEPorPublicarComOToken()
        ' A token for the proponent and the school's NIF, sent as a bearer header; the fair is the
        ' one activity waiting for approval.
        Dim token = InovarDiretorApi.TokenManager.Issue(f.IdProponente, "500100200")
        Dim aut = {"Authorization", "Bearer " & token}
        Dim porAprovar = Pedido("GET", "api/diretor/activitiesToAprove/" & f.Ano, Nothing, aut).Json()
        Assert.Equal("Feira do livro", CStr(Assert.Single(porAprovar)("nome")))
        Assert.Equal(1, CInt(Pedido("GET", "api/diretor/numActivitiesToAprove/" & f.Ano, Nothing, aut).Json()))
        Dim porPublicar = Pedido("GET", "api/diretor/activitiesToPublish/" & f.Ano, Nothing, aut).Json()
        Assert.Contains("Feira do livro", porPublicar.Select(Function(x) CStr(x("nome"))))
        ' The count route must agree with the length of the list route.
        Assert.Equal(porPublicar.Count, CInt(Pedido("GET", "api/diretor/numActivitiesToPublish/" & f.Ano, Nothing, aut).Json()))
        ' The first call of each route is recorded (and the supplier told).
        Assert.Contains("api/diretor/activitiesToAprove/{int:ano}", InovarDal.Utils.NewModelPersistence.DeSerializeModel(Of List(Of String))("LogEndPointPAA"))
        Recusado(Pedido("GET", "api/diretor/activitiesToAprove/" & f.Ano))
        ' A bearer value the token manager did not issue is refused, as is no header at all.
        Recusado(Pedido("GET", "api/diretor/activitiesToAprove/" & f.Ano, Nothing, "Authorization", "Bearer 0123456789abcdef"))
    End Sub

    <Fact>
    Public Sub Diretor_PublicaAtividades()
        Dim token = InovarDiretorApi.TokenManager.Issue(f.IdProponente, "500100200")
        ' An unpublished approved activity of the previous year; the POST body is an array of
        ' objects carrying only Id.
        Dim id = f.Atividade("Sarau de música", EstadoAtivade.Aprovada, False, f.Ano - 1)
        Recusado(Pedido("POST", "api/diretor/publishActivitie", {New With {.Id = id}}))
        Assert.False(Buscar(id, f.Ano - 1).Publicado)
        Assert.Equal(200, Pedido("POST", "api/diretor/publishActivitie", {New With {.Id = id}}, "Authorization", "Bearer " & token).Estado)
        Assert.True(Buscar(id, f.Ano - 1).Publicado)
    End Sub

    <Fact>
    Public Sub Graficos_PaginaDoGraficoPublicado()
        ' The published chart's page: its title and an "Alunos" data point from the
        ' target-audience answers; an id with no chart (here IdGrafico + 100) gives 404.
        Dim r = Pedido("GET", "api/Graphs/" & f.IdGrafico & "/" & f.Ano)
        Assert.Equal(200, r.Estado)
        Assert.Contains("<h3>Público-alvo</h3>", WebUtility.HtmlDecode(r.Texto))
        Assert.Contains("['Alunos',", r.Texto)
        Assert.Equal(404, Pedido("GET", "api/Graphs/" & (f.IdGrafico + 100) & "/" & f.Ano).Estado)

        ' Split by a question that no activity answered, the chart has no values to show.
        Dim porCategoria = PAAServices.GraficosPublicacoes.GraficosPublicacoesService.Save(New PAAServices.GraficosPublicacoes.GraficoPublicacoes With {
            .Titulo = "Por categoria", .QuestionarioId = Proposta.ID, .Opcao1 = Proposta.PublicoAlvo, .Opcao2 = Proposta.CategoriaModalidade,
            .Tipologia = PAAServices.GraficosPublicacoes.GraficosPublicacoesEnums.TipoGrafico.Circular}).Id
        Assert.Equal(200, Pedido("GET", "api/Graphs/" & porCategoria & "/" & f.Ano).Estado)
    End Sub

    <Fact>
    Public Sub ImportacaoDeTurmas_DaAppDasTurmas()
        ' One class as JSON, looked up afterwards by its Id 501 and App 2; without the key the
        ' POST is refused and nothing is saved.
        Dim turmas = {New With {.Id = 501, .Nome = "9.º B", .AnoLetivo = f.Ano, .Ano = PAAServices.Anos.Level.All.First().ID, .App = 2,
                                .Alunos = {New With {.Processo = "2002", .Nome = "Rui"}}}}
        Recusado(Pedido("POST", "api/winga/importclasses", turmas))
        Assert.Null(PAAServices.Turmas.TurmaService.Get(501, 2))
        Assert.Equal(200, Pedido("POST", "api/winga/importclasses", turmas, "apiKey", "WINGA_API_KEY_PLACEHOLDER").Estado)
        Dim t = PAAServices.Turmas.TurmaService.Get(501, 2)
        Assert.Equal("9.º B", t.Nome)
        Assert.Equal("2002", Assert.Single(t.Alunos).Processo)
    End Sub

    <Fact>
    Public Sub Portal_ComAChaveDoDia()
        ' The key is rebuilt from today's date, so the routes accept it; a key built from an old
        ' date is refused below.
        Dim chave = {"apikey", ChaveDoPortal()}
        Assert.Equal(WebApiFixture.NomeEscola, CStr(Pedido("GET", "api/portal/schoolname", Nothing, chave).Json()("schoolName")))
        Assert.Contains("Visita ao museu", Pedido("GET", "api/portal/activitiesbetweendates", Nothing, chave).Json().Select(Function(x) CStr(x("nome"))))
        Assert.Contains("Resumo de Visita ao museu", Pedido("GET", "api/portal/activitydetail/" & f.IdVisita, Nothing, chave).Texto)
        ' 204 because the visit has no image.
        Assert.Equal(204, Pedido("GET", "api/portal/image/" & f.IdVisita, Nothing, chave).Estado)
        Recusado(Pedido("GET", "api/portal/schoolname", Nothing, "apikey", "PORTAL_API_KEY_PREFIX_PLACEHOLDER20000101PORTAL_API_KEY_SUFFIX_PLACEHOLDER"))
    End Sub

    <Fact>
    Public Sub Questionario_LidoEGravadoPeloAluno()
        Dim caminho = "api/questionary/" & WebApiFixture.Processo & "/" & f.Ano
        ' The student's pending questionnaires: only Corta-mato, the one realised activity naming
        ' the student, is listed.
        Dim q = Assert.Single(Pedido("GET", caminho).Json())
        Assert.Equal(f.IdCortaMato, CInt(q("idAtividade")))
        Dim pergunta = CStr(q("perguntas")(0)("iD"))

        ' Answers the first question with "Sim"; once saved, the same GET returns an empty list
        ' for the student.
        Dim resposta = New With {.IdAtividade = f.IdCortaMato, .Processo = WebApiFixture.Processo, .AnoLetivo = f.Ano,
            .Respostas = {New With {.Pergunta = pergunta, .Respostas = {New With {.ID = "1", .ValorText = "Sim"}}}}}
        Assert.Equal(200, Pedido("POST", "api/questionary", resposta).Estado)
        Dim guardada = StudentResponseService.GetActivityResponses(f.IdCortaMato).Single(Function(x) x.Processo = WebApiFixture.Processo)
        Assert.Equal("Sim", guardada.Respostas(pergunta).Single().ValorText)
        Assert.Empty(Pedido("GET", caminho).Json())
    End Sub

    <Fact>
    Public Sub Relatorio_PdfDoPlanoDaTurma()
        ' Options for a class report of the whole year; without the key the POST is refused.
        Dim opcoes = New With {.idTurma = 71, .app = CInt(AppItem.CalneVex), .anoLetivo = f.Ano, .tipo = 0, .proposta = 0, .organizacao = 0, .periodo = 0, .periodoStr = "Global"}
        Recusado(Pedido("POST", "api/report", opcoes))
        Dim r = Pedido("POST", "api/report", opcoes, "apikey", "REPORTS_API_KEY_PLACEHOLDER")
        Assert.Equal(200, r.Estado)
        ' A PDF file starts with the bytes "%PDF".
        Assert.Equal("%PDF", Encoding.ASCII.GetString(r.Bytes, 0, 4))
        Assert.Contains("Visita ao museu", PdfText(r.Bytes))
    End Sub

    <Fact>
    Public Sub Relatorio_DadosDoPlanoDaTurma()
        Dim opcoes = New With {.idTurma = 71, .app = CInt(AppItem.CalneVex), .anoLetivo = f.Ano}
        Dim j = Pedido("POST", "api/report/plano", opcoes, "apikey", "REPORTS_API_KEY_PLACEHOLDER").Json()
        ' Corta-mato names a student of the class; the visit names the class of another app, the fair is only submitted.
        Assert.Contains("Corta-mato", j.ToString())
        Assert.DoesNotContain("Visita ao museu", j.ToString())
        Assert.DoesNotContain("Feira do livro", j.ToString())
    End Sub

    Private Const TarefaEmails As String = "DAILY_EMAIL_NOTIFICATION"

    <Fact>
    Public Sub TarefaDosEmails_UmaVezPorDia()
        ' The task may run before the route is called and not after; a second route call still
        ' answers 200 yet leaves exactly one log row for today.
        Assert.True(PAAServices.TaskLogger.DailyLogTaskPAAService.CanBeRunned(TarefaEmails))
        Assert.Equal(200, Pedido("GET", "api/task").Estado)
        Assert.False(PAAServices.TaskLogger.DailyLogTaskPAAService.CanBeRunned(TarefaEmails))
        Assert.Equal(200, Pedido("GET", "api/tasks").Estado)
        Assert.Equal(1, CInt(SQL.S(BdItem.Basico, "SELECT COUNT(*) FROM DailyTaskLog WHERE TaskId = @t", New SqlClient.SqlParameter("@t", TarefaEmails))))
    End Sub

    <Fact>
    Public Sub TarefaProfessoresDesativados_Registados()
        ' A teacher record and a login sharing the same number; the login is then deactivated so
        ' the job picks it up.
        PAAServices.Utilizadores.ImpDocentes.GravaDocente("Maria Sousa", "M. Sousa", "210000001", "", "", "", 1, False, 0, False, "teste")
        PAAServices.Utilizadores.ImpDocentes.UpsertUser("msousa", "Segredo#1", "210000001", "", "teste", "Maria Sousa")
        Dim u = Membership.GetUser("msousa", False)
        u.IsApproved = False
        Membership.UpdateUser(u)

        Assert.Equal(200, Pedido("POST", "api/task/unactiveTeachers").Estado)
        ' The job keeps the deactivated teachers in a persisted dictionary keyed by user id, each
        ' entry carrying Nome.
        Dim lista = PAAServices.ObjectPressister.DeSerializeModel(Of Dictionary(Of Integer, JObject))("ProfessoresQueForamDesativados")
        Assert.Equal("Maria Sousa", CStr(lista(CInt(u.ProviderUserKey))("Nome")))
    End Sub

    <Fact>
    Public Sub Anonimizacao_RecusadaComPasswordErrada()
        ' A wrong password gets 405 whatever the first path segment, and the school's name and the
        ' activities' owner names stay as they were.
        Assert.Equal(405, Pedido("GET", "api/Anonimo/run/MAINTENANCE/errada").Estado)
        Assert.Equal(405, Pedido("GET", "api/Anonimo/run/outro/errada").Estado)
        Assert.Equal(WebApiFixture.NomeEscola, PAAServices.DadosEscola.DadosEscolaService.Get().Nome)
        Assert.Equal("Proponente", Buscar(f.IdVisita).NomeUtilizador)
    End Sub

    ''' <summary>The text of a PDF's content streams (PDFsharp writes them deflated).</summary>
    Private Shared Function PdfText(pdf As Byte()) As String
        ' Each page's content references are read, and any stream they point to is appended in its
        ' unfiltered (inflated) form, so text written as plain bytes in a content stream can be
        ' searched.
        Dim doc = PdfSharp.Pdf.IO.PdfReader.Open(New MemoryStream(pdf), PdfSharp.Pdf.IO.PdfDocumentOpenMode.ReadOnly)
        Dim sb As New StringBuilder
        For Each p As PdfSharp.Pdf.PdfPage In doc.Pages
            For Each c In p.Contents.Elements.OfType(Of PdfSharp.Pdf.Advanced.PdfReference)()
                Dim d = TryCast(c.Value, PdfSharp.Pdf.PdfDictionary)
                If d IsNot Nothing AndAlso d.Stream IsNot Nothing Then sb.Append(Encoding.UTF8.GetString(d.Stream.UnfilteredValue))
            Next
        Next
        Return sb.ToString()
    End Function

End Class
