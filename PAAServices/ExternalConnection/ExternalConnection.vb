Imports System.Globalization
Imports PAAServices.Atividades
Imports PAAServices.Questionarios

Namespace ExternalConnection

    ''' <summary>
    ''' What the web endpoints give the outside apps: the school calendar and portal, the students'
    ''' app, the director's app and the accounting app. Outside, an activity is seen only when it is
    ''' published and not cancelled (deleted ones are never loaded).
    ''' </summary>
    Public Class ExternalConnection

        ''' <summary>A gauge: the percentage shown and where its red line is (as the dashboard's).</summary>
        Public Class GaugeChartValues
            Public Property Value As Double
            Public Property RedLineVal As Integer
        End Class

        ''' <summary>An activity with its budget, for the accounting app.</summary>
        Public Class AtividadeContabilidade
            Public Property Id As Integer
            Public Property Numero As Integer
            Public Property Nome As String = ""
            Public Property Proponente As String = ""
            Public Property Estado As String = ""
            Public Property Datas As New List(Of String)
            Public Property Orcamento As String = ""
            Public Property CustoDespesas As String = ""
        End Class

#Region "Calendar and portal"

        ''' <summary>The activities of a day, when the plan of that school year is open to the calendar.</summary>
        Public Shared Function GetDateActivities(data As Date) As List(Of ActivitiesToHtml)
            Return GetActivitiesBetweenDates(data, data, AnoLetivoDe(data))
        End Function

        ''' <summary>The activities of the current school year (1 September to 31 August), for the portal.</summary>
        Public Shared Function GetActivitiesBetweenDates() As List(Of ActivitiesToHtml)
            Dim ano = AnoLetivoDe(Today)
            Return GetActivitiesBetweenDates(New Date(ano, 9, 1), New Date(ano + 1, 8, 31), ano)
        End Function

        ''' <summary>The activities of a school year with a date from dataDe to dataAte (both included), when its plan is open to the calendar.</summary>
        Public Shared Function GetActivitiesBetweenDates(dataDe As Date, dataAte As Date, anoLetivo As Integer) As List(Of ActivitiesToHtml)
            If Not PlanosAnuais.PlanoAnualService.GetByAnoLetivo(anoLetivo).DisponovelParaCalendario Then Return New List(Of ActivitiesToHtml)
            Return Visiveis(anoLetivo).
                Where(Function(a) Dias(a).Any(Function(d) d >= dataDe.Date AndAlso d <= dataAte.Date)).
                Select(Function(a) New ActivitiesToHtml With {
                    .Id = a.Id,
                    .Nome = a.Nome(),
                    .PublicoAlvo = a.GetAnswer(Proposta.PublicoAlvo),
                    .Datas = String.Join(", ", a.Datas()),
                    .Resumo = a.GetAnswer(Proposta.DescricaoResumida),
                    .Dinamizadores = a.GetAnswer(Proposta.Dinamizadores)}).ToList
        End Function

        ''' <summary>The published activity's answers as "question: answer" lines, in the questionnaire's order.</summary>
        Public Shared Function GetAtivityDetailToStringList(idAtividade As Integer) As List(Of String)
            Dim linhas As New List(Of String)
            Dim a = AtividadeService.GetById(idAtividade)
            If a Is Nothing OrElse Not a.Publicado Then Return linhas
            Dim q = QuestionarioService.Get(a.AnoLetivo).Find(Function(x) x.ID = Proposta.ID)
            If q Is Nothing Then Return linhas
            For Each p In q.GetPerguntasOrdenadas().Where(Function(x) x.Ativo)
                Dim resposta = a.GetAnswer(p.ID)
                If resposta.Trim <> "" Then linhas.Add(p.Texto & ": " & resposta)
            Next
            Return linhas
        End Function

        ''' <summary>The activity's image, or Nothing.</summary>
        Public Shared Function GetImage(idAtividade As Integer) As Data.Models.ImageActivity
            Return ActivityImageService.GetImage(idAtividade)
        End Function

        ''' <summary>A chart of the publications page with the year's published data; Nothing when there is no such chart.</summary>
        Public Shared Function GetGraph(idGraf As Integer, anoLetivo As Integer) As GraphToHtml
            Dim g = GraficosPublicacoes.GraficosPublicacoesService.Get().Find(Function(x) x.Id = idGraf)
            If g Is Nothing Then Return Nothing
            Dim multi = g.Opcao2 <> ""

            Dim dados As List(Of Graficos.InfoGrafico)
            If g.QuestionarioId = HeteroAvaliacao.ID OrElse g.QuestionarioId = HeteroAvaliacaoNaoAlunos.ID Then
                Dim respostas = ActivityResponses.GetAllDataPublicada(anoLetivo)
                Dim alunos = respostas.SelectMany(Function(x) x.Value.Alunos).ToList
                Dim outros = respostas.SelectMany(Function(x) x.Value.NaoAlunos).ToList
                Dim chave = If(multi, g.Opcao2, g.Opcao1)
                If alunos.Any AndAlso alunos.First.Respostas.ContainsKey(chave) Then
                    dados = If(multi, GraficosPublicacoes.GraficosPublicacoesService.GetMultiColumnData(g, alunos), GraficosPublicacoes.GraficosPublicacoesService.GetSingleColumnData(g, alunos))
                Else
                    dados = If(multi, GraficosPublicacoes.GraficosPublicacoesService.GetMultiColumnData(g, outros), GraficosPublicacoes.GraficosPublicacoesService.GetSingleColumnData(g, outros))
                End If
            Else
                Dim atividades = AtividadeService.GetAllDataPublicada(anoLetivo, False)
                dados = If(multi, GraficosPublicacoes.GraficosPublicacoesService.GetMultiColumnData(g, atividades), GraficosPublicacoes.GraficosPublicacoesService.GetSingleColumnData(g, atividades))
            End If

            Dim tipo = GraphToHtml.ChartType.Single
            If g.Tipologia = GraficosPublicacoes.GraficosPublicacoesEnums.TipoGrafico.Circular Then
                tipo = GraphToHtml.ChartType.Donut
            ElseIf multi Then
                tipo = GraphToHtml.ChartType.MultiBar
            End If
            Return New GraphToHtml With {
                .SelectedChartType = tipo,
                .DataSource = dados,
                .CurrentChartTitle = g.Titulo,
                .CurrentWidth = 250 * (CInt(g.Tamanho) + 1),
                .CurrentHeight = 250}
        End Function

#End Region

#Region "Students, classes and users"

        ''' <summary>The activities of the year a student takes part in: chosen by name or through one of the student's classes.</summary>
        Public Shared Function GetStudentActivities(processo As String, anoLetivo As Integer) As List(Of StudentActivities)
            Return DoAluno(processo, anoLetivo).Select(AddressOf ParaStudentActivities).ToList
        End Function

        ''' <summary>
        ''' The activities of a class (by its id in the application app): those of its school year that
        ''' name the class, or name no class and include the class's grade (or name no grade).
        ''' </summary>
        Public Shared Function GetClassActivities(app As Integer, classId As Integer) As List(Of StudentActivities)
            Dim turma = Turmas.TurmaService.Get(classId, app)
            If turma Is Nothing Then Return New List(Of StudentActivities)
            Return Visiveis(turma.AnoLetivo).Where(Function(a)
                                                       If a.Anos().Any AndAlso Not a.Anos().Any(Function(x) x.ID = turma.Ano.ID) Then Return False
                                                       Dim ts = a.Turmas()
                                                       Return Not ts.Any OrElse ts.Any(Function(t) t.App = app AndAlso t.ExternalID = classId)
                                                   End Function).
                Select(AddressOf ParaStudentActivities).ToList
        End Function

        ''' <summary>How many activities (proposals, drafts left out) the user proposed in the year.</summary>
        Public Shared Function GetUserActivities(anoLetivo As Integer, idUtilizador As Integer) As Integer
            Return DoUtilizador(anoLetivo, idUtilizador).Count
        End Function

        ''' <summary>The user's realised activities of the year.</summary>
        Public Shared Function GetUserActivitieList(anoLetivo As Integer, idUtilizador As Integer) As List(Of StudentActivities)
            Return DoUtilizador(anoLetivo, idUtilizador).Where(Function(a) a.EstadoAtivade = EstadoAtivade.Realizada).
                Select(AddressOf ParaStudentActivities).ToList
        End Function

        ''' <summary>The year's realised activities, in percent of the validated, cancelled or realised ones.</summary>
        Public Shared Function GetPerformedActivities(anoLetivo As Integer) As GaugeChartValues
            Return Gauge(AtividadeService.GetAllData(anoLetivo, False))
        End Function

        ''' <summary>As GetPerformedActivities(anoLetivo), over the user's activities.</summary>
        Public Shared Function GetPerformedActivities(anoLetivo As Integer, idUtilizador As Integer) As GaugeChartValues
            Return Gauge(DoUtilizador(anoLetivo, idUtilizador))
        End Function

        ''' <summary>The year's approved activities (validated and realised ones included) with their budget and costs.</summary>
        Public Shared Function GetActivitiesContabilidade(anoLetivo As Integer) As List(Of AtividadeContabilidade)
            Return AtividadeService.GetAllData(anoLetivo, False).
                Where(Function(a) a.EstadoAtivade.IsAvalidarOuValidadaOuCanceladaOuRealizada() AndAlso a.EstadoAtivade <> EstadoAtivade.Cancelada).
                Select(Function(a) New AtividadeContabilidade With {
                    .Id = a.Id,
                    .Numero = a.Numero,
                    .Nome = a.Nome(),
                    .Proponente = a.NomeUtilizador,
                    .Estado = a.GetAnswer(AnalysisHelper.ColunaEstado),
                    .Datas = a.Datas(),
                    .Orcamento = a.GetAnswer(Proposta.Orcamento),
                    .CustoDespesas = a.GetAnswer(Proposta.CustoDespesas)}).ToList
        End Function

#End Region

#Region "Students' questionnaires"

        ''' <summary>
        ''' The questionnaires the student still has to answer: one per realised activity of the year the
        ''' student took part in, while its participants' evaluation is open, with the year's
        ''' HeteroAvaliacao questions.
        ''' </summary>
        Public Shared Function GetStudentQuestionary(processo As String, anoLetivo As Integer) As List(Of StudentQuestionary)
            Dim lista As New List(Of StudentQuestionary)
            Dim q = QuestionarioService.Get(anoLetivo).Find(Function(x) x.ID = HeteroAvaliacao.ID)
            If q Is Nothing Then Return lista
            Dim perguntas = q.GetPerguntasOrdenadas().Where(Function(x) x.Ativo).ToList
            For Each a In DoAluno(processo, anoLetivo).Where(Function(x) x.EstadoAtivade = EstadoAtivade.Concluido AndAlso Not x.Locked)
                If StudentResponseService.GetActivityResponses(a.Id).Any(Function(r) r.Processo = processo) Then Continue For
                lista.Add(New StudentQuestionary With {.IdAtividade = a.Id, .NomeAtividade = a.Nome(), .Processo = processo, .AnoLetivo = anoLetivo, .Perguntas = perguntas})
            Next
            Return lista
        End Function

        ''' <summary>Stores the student's answers to an activity's questionnaire (again: replaces them), unless its evaluation is closed.</summary>
        Public Shared Sub SaveStudentQuestionary(q As StudentQuestionary)
            Dim a = AtividadeService.GetById(q.IdAtividade)
            If a Is Nothing OrElse a.Locked Then Return
            Dim r = If(StudentResponseService.GetActivityResponses(a.Id).Find(Function(x) x.Processo = q.Processo),
                       New StudentResponse With {.IdAtividade = a.Id, .Processo = q.Processo})
            r.AnoLetivo = a.AnoLetivo
            r.Respostas = New Dictionary(Of String, List(Of PerguntaComRespostas.Resposta))
            For Each p In If(q.Respostas, New List(Of PerguntaComRespostas))
                r.Respostas(p.Pergunta) = If(p.Respostas, New List(Of PerguntaComRespostas.Resposta))
            Next
            StudentResponseService.Save(r)
        End Sub

#End Region

#Region "Helpers"

        ''' <summary>The school year (its first calendar year) a day belongs to; it starts in September.</summary>
        Private Shared Function AnoLetivoDe(d As Date) As Integer
            Return If(d.Month >= 9, d.Year, d.Year - 1)
        End Function

        ''' <summary>The year's activities seen outside: published and not cancelled.</summary>
        Private Shared Function Visiveis(anoLetivo As Integer) As List(Of Atividade)
            Return AtividadeService.GetAllDataPublicada(anoLetivo, False).Where(Function(a) a.EstadoAtivade <> EstadoAtivade.Cancelada).ToList
        End Function

        Private Shared Function DoAluno(processo As String, anoLetivo As Integer) As List(Of Atividade)
            Dim idsTurmas = Turmas.TurmaService.Get(anoLetivo).Where(Function(t) t.Alunos.Any(Function(x) x.Processo = processo)).Select(Function(t) t.Id).ToList
            Return Visiveis(anoLetivo).Where(Function(a) a.Questionario(Proposta.Alunos).Any(Function(r) r.ID = processo) OrElse
                                                         a.Turmas().Any(Function(t) idsTurmas.Contains(t.Id))).ToList
        End Function

        Private Shared Function DoUtilizador(anoLetivo As Integer, idUtilizador As Integer) As List(Of Atividade)
            Return AtividadeService.GetAllData(anoLetivo, False).Where(Function(a) a.IDUtilizador = idUtilizador AndAlso a.EstadoAtivade <> EstadoAtivade.Nova).ToList
        End Function

        ''' <summary>The days of the activity's dates (the first 10 characters of each).</summary>
        Private Shared Function Dias(a As Atividade) As List(Of Date)
            Dim l As New List(Of Date)
            For Each s In a.Datas()
                Dim d As Date
                If s.Length >= 10 AndAlso Date.TryParseExact(s.Substring(0, 10), {"dd-MM-yyyy", "dd/MM/yyyy", "yyyy-MM-dd"}, CultureInfo.InvariantCulture, DateTimeStyles.None, d) Then l.Add(d)
            Next
            Return l
        End Function

        Private Shared Function ParaStudentActivities(a As Atividade) As StudentActivities
            Return New StudentActivities With {
                .Id = a.Id,
                .Nome = a.Nome(),
                .Datas = a.Datas(),
                .Resumo = a.GetAnswer(Proposta.DescricaoResumida),
                .Estado = a.GetAnswer(AnalysisHelper.ColunaEstado)}
        End Function

        ''' <summary>Realised ones in percent of the validated, cancelled or realised ones; the red line is 100 minus the cancelled percentage.</summary>
        Private Shared Function Gauge(l As List(Of Atividade)) As GaugeChartValues
            Dim total = l.Where(Function(a) a.EstadoAtivade.IsValidadaOuCanceladaOuRealizada()).Count
            Dim g As New GaugeChartValues With {.RedLineVal = 100}
            If total = 0 Then Return g
            g.Value = l.Where(Function(a) a.EstadoAtivade = EstadoAtivade.Realizada).Count * 100.0 / total
            g.RedLineVal = CInt(100 - l.Where(Function(a) a.EstadoAtivade = EstadoAtivade.Cancelada).Count * 100.0 / total)
            Return g
        End Function

#End Region

    End Class

End Namespace
