Imports PAAServices.Questionarios

Namespace Atividades

    ''' <summary>
    ''' An activity (proposal) of the annual plan. Its content is the answers to the year's questionnaires
    ''' (Questionario: question id -> answers); the derived views read them. State changes go through
    ''' Apply(command), which also writes the history; AtividadeService.Save persists.
    ''' Serialisable for DeepClone; reference equality, so it can be a Dictionary key.
    ''' </summary>
    <Serializable>
    Public Class Atividade
        Public Property Id As Integer
        ''' <summary>Number within the school year, given when the proposal is first submitted.</summary>
        Public Property Numero As Integer
        Public Property AnoLetivo As Integer
        Public Property IDPlanoAnual As Integer
        ''' <summary>The proponent.</summary>
        Public Property IDUtilizador As Integer
        Public Property NomeUtilizador As String = ""
        Public Property EstadoAtivade As EstadoAtivade = EstadoAtivade.Nova
        Public Property Publicado As Boolean
        Public Property Plurianual As Boolean
        ''' <summary>The participants' evaluation is closed.</summary>
        Public Property Locked As Boolean
        Public Property Deleted As Boolean
        Public Property CreatedOn As Date?
        Public Property IDMotivoCancelamento As Integer
        Public Property MotivoCacelamentoText As String = ""
        Public Property IDUtilizadorCancelamento As Integer
        Public Property IDUtilizadorDevolucao As Integer
        Public Property MotivoDevolucaoText As String = ""
        ''' <summary>How many dinamizadores evaluated the activity (read when it is loaded).</summary>
        Public Property NumeroRespostasDinamizadores As Integer
        ''' <summary>Ids of the attached files (Ficheiros).</summary>
        Public Property Anexos As New List(Of Integer)
        Public Property ListaHistorico As New List(Of RegistoHistorico)
        Public Property Questionario As New Dictionary(Of String, List(Of PerguntaComRespostas.Resposta))

        <NonSerialized>
        Private _analise As Dictionary(Of String, List(Of PerguntaComRespostas.Resposta))
        ''' <summary>Catalogues the derived views read (grades, the plan's objectives), read once per instance.</summary>
        <NonSerialized>
        Private _niveis As List(Of Global.PAAServices.Anos.Level)
        <NonSerialized>
        Private _objetivosPlano As List(Of PlanosAnuais.ObjetivoPlanoAnual)

        Public Function IsNew() As Boolean
            Return Id = 0
        End Function

        ''' <summary>Applies a command (state, cancel, proponent, delete, lock, plurianual) and records it in the history.</summary>
        Public Sub Apply(cmd As AtividadeCommand)
            cmd.Executar(Me)
            _analise = Nothing
        End Sub

        ''' <summary>Takes the form's answers (question id -> answers); questions the form did not send keep theirs.</summary>
        Public Sub ApplyQuestionario(respostas As Dictionary(Of String, List(Of PerguntaComRespostas.Resposta)), utilizador As String)
            If Questionario Is Nothing Then Questionario = New Dictionary(Of String, List(Of PerguntaComRespostas.Resposta))
            For Each kv In respostas
                Questionario(kv.Key) = If(kv.Value, New List(Of PerguntaComRespostas.Resposta))
            Next
            ListaHistorico.Add(New RegistoHistorico With {.Data = Now, .Utilizador = utilizador,
                               .Descricao = "Respostas ao questionário gravadas", .EstadoAnterior = EstadoAtivade, .EstadoNovo = EstadoAtivade})
            _analise = Nothing
        End Sub

        Friend Sub AddHistorico(utilizador As String, data As Date, descricao As String, anterior As EstadoAtivade)
            ListaHistorico.Add(New RegistoHistorico With {.Data = data, .Utilizador = utilizador, .Descricao = descricao,
                               .EstadoAnterior = anterior, .EstadoNovo = EstadoAtivade})
        End Sub

#Region "Analysis"

        ''' <summary>
        ''' The answers keyed by analysis column: the questionnaire's answers plus the computed columns
        ''' (number, state, proponent, creation date). Kept until refresh is asked for.
        ''' </summary>
        Public Function GetAnalysisData(refresh As Boolean) As Dictionary(Of String, List(Of PerguntaComRespostas.Resposta))
            If _analise IsNot Nothing AndAlso Not refresh Then Return _analise
            Dim d As New Dictionary(Of String, List(Of PerguntaComRespostas.Resposta))
            If Questionario IsNot Nothing Then
                For Each kv In Questionario
                    d(kv.Key) = If(kv.Value, New List(Of PerguntaComRespostas.Resposta))
                Next
            End If
            d(AnalysisHelper.ColunaNumero) = UmaResposta(CStr(Numero))
            d(AnalysisHelper.ColunaEstado) = UmaResposta(DescricaoDoEnum(EstadoAtivade))
            d(AnalysisHelper.ColunaProponente) = UmaResposta(NomeUtilizador)
            d(AnalysisHelper.ColunaDataCriacao) = If(CreatedOn.HasValue, UmaResposta(CreatedOn.Value.ToString("dd-MM-yyyy")), New List(Of PerguntaComRespostas.Resposta))
            _analise = d
            Return d
        End Function

        Private Shared Function UmaResposta(texto As String) As List(Of PerguntaComRespostas.Resposta)
            Return New List(Of PerguntaComRespostas.Resposta) From {New PerguntaComRespostas.Resposta With {.ID = texto, .ValorText = If(texto, "")}}
        End Function

        ''' <summary>The text of the answers to a question or analysis column, joined; "" when none.</summary>
        Public Function GetAnswer(idPergunta As String) As String
            Dim l As List(Of PerguntaComRespostas.Resposta) = Nothing
            If Not GetAnalysisData(False).TryGetValue(idPergunta, l) OrElse l Is Nothing Then Return ""
            Return String.Join(", ", l.Select(Function(r) If(r.ValorText, "")))
        End Function

#End Region

#Region "Views derived from the answers"

        Private Function Respostas(idPergunta As String) As List(Of PerguntaComRespostas.Resposta)
            Dim l As List(Of PerguntaComRespostas.Resposta) = Nothing
            If Questionario IsNot Nothing AndAlso Questionario.TryGetValue(idPergunta, l) AndAlso l IsNot Nothing Then Return l
            Return New List(Of PerguntaComRespostas.Resposta)
        End Function

        Private Function IdsInteiros(idPergunta As String) As List(Of Integer)
            Dim result As New List(Of Integer)
            For Each r In Respostas(idPergunta)
                Dim i As Integer
                If Integer.TryParse(r.ID, i) Then result.Add(i)
            Next
            Return result
        End Function

        ''' <summary>The activity's name.</summary>
        Public Function Nome() As String
            Return String.Join(" ", Respostas(Proposta.Designacao).Select(Function(r) r.ValorText))
        End Function

        ''' <summary>The dates ("dd-MM-yyyy das HH:MM às HH:MM").</summary>
        Public Function Datas() As List(Of String)
            Return Respostas(Proposta.Datas).Select(Function(r) r.ValorText).Where(Function(s) Not String.IsNullOrEmpty(s)).ToList()
        End Function

        ''' <summary>The months (1-12) chosen, or those of the dates when no month was chosen.</summary>
        Public Function Meses() As List(Of Integer)
            Dim l = IdsInteiros(Proposta.Mes)
            For Each d In Datas()
                Dim dt As Date
                If d.Length >= 10 AndAlso Date.TryParseExact(d.Substring(0, 10), "dd-MM-yyyy", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, dt) Then
                    If Not l.Contains(dt.Month) Then l.Add(dt.Month)
                End If
            Next
            Return l
        End Function

        ''' <summary>The period (Momento id) of the activity; 0 = all year long.</summary>
        Public Function Periodo() As Integer
            Dim l = IdsInteiros(Proposta.Calendarizacao)
            Return If(l.Count = 0, 0, l(0))
        End Function

        ''' <summary>The designation of the activity's period.</summary>
        Public Function PeriodoNome() As String
            Dim p = Periodo()
            If p = 0 Then Return "Ao longo do ano"
            Dim m = Global.PAAServices.Momentos.MomentosService.GetById(p)
            If m IsNot Nothing AndAlso m.Id <> 0 Then Return m.Designacao
            Return String.Join(", ", Respostas(Proposta.Calendarizacao).Select(Function(r) r.ValorText))
        End Function

        Public Function PublicoAlvo() As List(Of Publico)
            Return IdsInteiros(Proposta.PublicoAlvo).Select(Function(i) CType(i, Publico)).ToList()
        End Function

        Public Function Turmas() As List(Of Global.PAAServices.Turmas.Turma)
            Dim ids = IdsInteiros(Proposta.Turmas)
            If ids.Count = 0 Then Return New List(Of Global.PAAServices.Turmas.Turma)
            Return Global.PAAServices.Turmas.TurmaService.GetByIds(ids)
        End Function

        ''' <summary>The students chosen (their labels).</summary>
        Public Function Alunos() As List(Of String)
            Return Respostas(Proposta.Alunos).Select(Function(r) r.ValorText).ToList()
        End Function

        ''' <summary>The school years (grades) chosen.</summary>
        Public Function Anos() As List(Of Global.PAAServices.Anos.Level)
            Dim ids = IdsInteiros(Proposta.AnosDeEscolaridade)
            If ids.Count = 0 Then Return New List(Of Global.PAAServices.Anos.Level)
            If _niveis Is Nothing Then _niveis = Global.PAAServices.Anos.Level.All
            Return _niveis.Where(Function(lv) ids.Contains(lv.ID)).ToList()
        End Function

        ''' <summary>Ids of the structures chosen.</summary>
        Public Function Estrutura() As List(Of Integer)
            Return IdsInteiros(Proposta.Estrutura)
        End Function

        ''' <summary>Option id of the category/modality answer ("" when none).</summary>
        Public Function CategoriaModalidade() As String
            Dim r = Respostas(Proposta.CategoriaModalidade).FirstOrDefault()
            Return If(r Is Nothing, "", r.ID)
        End Function

        ''' <summary>The plan's objectives chosen in the proposal.</summary>
        Public Function Objectivos() As List(Of PlanosAnuais.ObjetivoPlanoAnual)
            Dim siglas = Respostas(Proposta.ObjetivosProjEdu).Select(Function(r) r.ID).ToList()
            If siglas.Count = 0 Then Return New List(Of PlanosAnuais.ObjetivoPlanoAnual)
            If _objetivosPlano Is Nothing Then
                Dim plano = PlanosAnuais.PlanoAnualService.Get(IDPlanoAnual)
                _objetivosPlano = If(plano Is Nothing, New List(Of PlanosAnuais.ObjetivoPlanoAnual), plano.Objetivos)
            End If
            Return _objetivosPlano.Where(Function(o) siglas.Contains(o.Sigla)).OrderBy(Function(o) o.Ordem).ToList()
        End Function

        Public Function ObjectivosTxt() As String
            Return String.Join("; ", Respostas(Proposta.ObjetivosProjEdu).Select(Function(r) r.ValorText))
        End Function

        ''' <summary>Users who may answer the participants' questionnaire.</summary>
        Public Function ListaIdUtilizadorPublicoAlvo() As List(Of Integer)
            Return IdsInteiros(Proposta.PublicoAlvoUtilizadores)
        End Function

#End Region

        ''' <summary>The history as lines (JHistorico shows a list of lines).</summary>
        Public Shared Widening Operator CType(a As Atividade) As List(Of String)
            If a Is Nothing Then Return New List(Of String)
            Return a.ListaHistorico.OrderBy(Function(h) h.Data).Select(Function(h) h.ToString()).ToList()
        End Operator

    End Class

    ''' <summary>One entry of an activity's history.</summary>
    <Serializable>
    Public Class RegistoHistorico
        Public Property Data As Date
        Public Property Utilizador As String = ""
        Public Property Descricao As String = ""
        Public Property EstadoAnterior As EstadoAtivade
        Public Property EstadoNovo As EstadoAtivade

        Public Overrides Function ToString() As String
            Return Data.ToString("dd-MM-yyyy HH:mm") & " - " & Utilizador & " - " & Descricao
        End Function
    End Class

    ''' <summary>Reason for cancelling an activity. The official "Outro" lets the user write the reason.</summary>
    <Serializable>
    Public Class MotivoCancelamento
        Public Property Id As Integer
        Public Property Texto As String = ""
        Public Property Ativo As Boolean = True
        Public Property Oficial As Boolean

        Public Function IsNew() As Boolean
            Return Id = 0
        End Function
    End Class

End Namespace
