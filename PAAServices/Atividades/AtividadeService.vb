' Reads activities with one query on Atividade, then fills their answers, history and attachments
' with one batched query each, routed by activity Id. Every loaded activity gets an answer list
' for each fixed question. Save writes the row, numbers the proposal in its year the first time it
' leaves the draft state, and rewrites its answers, history and attachments by deleting and
' inserting again. Date searches match the first ten characters of Datas answers in Resposta.
' RecuperaAtividades copies the previous year's setup and turns its approved and evaluated
' activities into new drafts, remapping structure, period, classes and objectives. The counters
' are single COUNT queries.
Imports PAAServices.Questionarios

Namespace Atividades

    ''' <summary>Reads and stores the activities (Atividade table, answers, history, attachments).</summary>
    Public Class AtividadeService

        ''' <summary>
        ''' The correlated subquery counts the dinamizador evaluations of each activity; Carrega
        ''' reads it into NumeroRespostasDinamizadores. Callers' conditions refer to the table
        ''' through the alias a.
        ''' </summary>
        Private Const SelectAtividade As String =
            "SELECT a.*, (SELECT COUNT(*) FROM AvaliacaoDinamizador d WHERE d.IdAtividade = a.Id) AS NumDinamizadores FROM Atividade a"

        ''' <summary>The fixed questions every loaded activity has an answer list for (maybe empty).</summary>
        Private Shared ReadOnly PerguntasFixas As String() = {
            Proposta.Designacao, Proposta.Estrutura, Proposta.DescricaoResumida, Proposta.ObjetivosProjEdu, Proposta.PublicoAlvo,
            Proposta.PublicoAlvoUtilizadores, Proposta.Equipas, Proposta.Dinamizadores, Proposta.CategoriaModalidade,
            Proposta.Calendarizacao, Proposta.Mes, Proposta.Dia, Proposta.Datas, Proposta.AnosDeEscolaridade, Proposta.Turmas,
            Proposta.Alunos, Proposta.Escolas, Proposta.NumeroParticipantes, Proposta.Orcamento, Proposta.CustoDespesas}

#Region "Reading"

        ''' <summary>Activities matching a condition on "a" (the Atividade table), deleted ones left out.</summary>
        Friend Shared Function Carrega(condicao As String, ParamArray ps() As SqlParameter) As List(Of Atividade)
            ' The caller's condition is put in parentheses so an OR inside it cannot escape the
            ' Deleted = 0 filter. It is pasted into the SQL as text, so any values it needs must
            ' come in as parameters in ps.
            Dim dt = Consulta(SelectAtividade & " WHERE a.Deleted = 0 AND (" & condicao & ") ORDER BY a.Id", ps)
            Dim lista As New List(Of Atividade)
            For Each r As DataRow In dt.Rows
                lista.Add(New Atividade With {
                    .Id = Int(r, "Id"),
                    .IDPlanoAnual = Int(r, "IdPlanoAnual"),
                    .AnoLetivo = Int(r, "AnoLetivo"),
                    .Numero = Int(r, "Numero"),
                    .IDUtilizador = Int(r, "IdUtilizador"),
                    .NomeUtilizador = Str(r, "NomeUtilizador"),
                    .EstadoAtivade = CType(Int(r, "Estado"), EstadoAtivade),
                    .Publicado = Bool(r, "Publicado"),
                    .Plurianual = Bool(r, "Plurianual"),
                    .Locked = Bool(r, "Locked"),
                    .Deleted = Bool(r, "Deleted"),
                    .CreatedOn = DataN(r, "CreatedOn"),
                    .IDMotivoCancelamento = Int(r, "IdMotivoCancelamento"),
                    .MotivoCacelamentoText = Str(r, "MotivoCancelamentoText"),
                    .IDUtilizadorCancelamento = Int(r, "IdUtilizadorCancelamento"),
                    .IDUtilizadorDevolucao = Int(r, "IdUtilizadorDevolucao"),
                    .MotivoDevolucaoText = Str(r, "MotivoDevolucaoText"),
                    .NumeroRespostasDinamizadores = Int(r, "NumDinamizadores")})
            Next
            ' With no rows there is nothing to attach; returning here also avoids building an
            ' empty IN () list for the three queries below.
            If lista.Count = 0 Then Return lista

            ' Ids are unique per row, so the dictionary can route each answer, history and
            ' attachment row to its activity.
            Dim porId = lista.ToDictionary(Function(a) a.Id)
            ' One call fetches the answers of all loaded activities at once. Activities with no
            ' stored answers keep their empty Questionario until GaranteRespostas pads it.
            Dim respostas = LeRespostas(OrigemResposta.Atividade, porId.Keys)
            For Each kv In respostas
                ' The loaded dictionary replaces the activity's whole Questionario.
                porId(kv.Key).Questionario = kv.Value
            Next

            Dim psIds As New List(Of SqlParameter)
            ' The same parameter list and IN text serve both the history query and the attachments
            ' query.
            Dim inIds = ListaParametros("a", porId.Keys.Cast(Of Object), psIds)
            ' Ordering by Data and then Id puts each activity's ListaHistorico in chronological
            ' order, with ties kept in insertion order.
            For Each r As DataRow In Consulta("SELECT * FROM AtividadeHistorico WHERE IdAtividade IN (" & inIds & ") ORDER BY Data, Id", psIds.ToArray()).Rows
                porId(Int(r, "IdAtividade")).ListaHistorico.Add(New RegistoHistorico With {
                    .Data = Convert.ToDateTime(r("Data")),
                    .Utilizador = Str(r, "Utilizador"),
                    .Descricao = Str(r, "Descricao"),
                    .EstadoAnterior = CType(Int(r, "EstadoAnterior"), EstadoAtivade),
                    .EstadoNovo = CType(Int(r, "EstadoNovo"), EstadoAtivade)})
            Next
            ' Attachments are listed by file id.
            For Each r As DataRow In Consulta("SELECT IdAtividade, IdFicheiro FROM AtividadeAnexo WHERE IdAtividade IN (" & inIds & ") ORDER BY IdFicheiro", psIds.ToArray()).Rows
                porId(Int(r, "IdAtividade")).Anexos.Add(Int(r, "IdFicheiro"))
            Next

            ' Padding runs after the answers are attached, so it fills only what the database did
            ' not provide.
            lista.ForEach(AddressOf GaranteRespostas)
            Return lista
        End Function

        Friend Shared Function GetById(id As Integer) As Atividade
            ' Gives Nothing when the Id does not exist or the activity is deleted.
            Return Carrega("a.Id = @id", Par("@id", id)).FirstOrDefault()
        End Function

        ''' <summary>
        ''' Existing answer lists are left alone; only missing or Nothing entries become empty
        ''' lists. For example, an activity with only Designacao answered gets empty lists for the
        ''' other 19 fixed questions, so the views and the recovery code can index these keys
        ''' directly.
        ''' </summary>
        Private Shared Sub GaranteRespostas(a As Atividade)
            If a.Questionario Is Nothing Then a.Questionario = New Dictionary(Of String, List(Of PerguntaComRespostas.Resposta))
            For Each p In PerguntasFixas
                If Not a.Questionario.ContainsKey(p) OrElse a.Questionario(p) Is Nothing Then a.Questionario(p) = New List(Of PerguntaComRespostas.Resposta)
            Next
        End Sub

        Private Shared Function ComAnalise(l As List(Of Atividade), analise As Boolean) As List(Of Atividade)
            ' Passing True forces each activity to rebuild its analysis dictionary and keep it
            ' cached for later GetAnswer calls.
            If analise Then l.ForEach(Sub(a) a.GetAnalysisData(True))
            Return l
        End Function

        ''' <summary>All the activities of a plan, drafts included.</summary>
        Public Shared Function [Get](idPlano As Integer) As List(Of Atividade)
            ' No state or published filter, so drafts and cancelled activities are included
            ' (deleted ones are still left out by Carrega).
            Return Carrega("a.IdPlanoAnual = @plano", Par("@plano", idPlano))
        End Function

        ''' <summary>All the activities of a school year; comAnalise loads their analysis data too.</summary>
        Public Shared Function GetAllData(anoLetivo As Integer, comAnalise As Boolean) As List(Of Atividade)
            ' comAnalise only decides whether the analysis data is built now; the list itself does
            ' not change.
            Return AtividadeService.ComAnalise(Carrega("a.AnoLetivo = @ano", Par("@ano", anoLetivo)), comAnalise)
        End Function

        ''' <summary>The published activities of a school year.</summary>
        Public Shared Function GetAllDataPublicada(anoLetivo As Integer, comAnalise As Boolean) As List(Of Atividade)
            ' The Publicado = 1 filter is the only difference from GetAllData.
            Return AtividadeService.ComAnalise(Carrega("a.AnoLetivo = @ano AND a.Publicado = 1", Par("@ano", anoLetivo)), comAnalise)
        End Function

        ''' <summary>The activities a year's PAA reports print (the reports pick states and periods themselves).</summary>
        Public Shared Function GetAllDataImpressaoPAA(anoLetivo As Integer, comAnalise As Boolean) As List(Of Atividade)
            ' The condition is the same as GetAllData's, so this returns every non-deleted
            ' activity of the year.
            Return AtividadeService.ComAnalise(Carrega("a.AnoLetivo = @ano", Par("@ano", anoLetivo)), comAnalise)
        End Function

        ''' <summary>Condition: the activity has a date (first 10 characters of a Datas answer) among the given texts.</summary>
        Private Shared Function CondicaoDatas(datas As IEnumerable(Of String), ps As List(Of SqlParameter)) As String
            ' @pDatas is added under a fixed name, so the helper can be used only once per
            ' parameter list.
            ps.Add(Par("@pDatas", Proposta.Datas))
            ' Only the first ten characters of an answer are compared, which matches the
            ' "dd-MM-yyyy" prefix of a Datas text such as "dd-MM-yyyy das HH:MM às HH:MM". Answers
            ' with a negative Ordem are not considered. The origin is an enum constant, so it is
            ' written into the SQL directly.
            Return "a.Id IN (SELECT r.IdOrigem FROM Resposta r WHERE r.Origem = " & CInt(OrigemResposta.Atividade) &
                   " AND r.IdPergunta = @pDatas AND r.Ordem >= 0 AND LEFT(r.ValorText, 10) IN (" & ListaParametros("d", datas.Cast(Of Object), ps) & "))"
        End Function

        ''' <summary>Activities (submitted or further on, not cancelled) that take place on a day.</summary>
        Public Shared Function GetDayActivities(dia As Date) As List(Of Atividade)
            Dim ps As New List(Of SqlParameter)
            ' The day is tried in three spellings, for example 05-03-2024, the slash form and
            ' 2024-03-05, so the search matches whichever of these the answers begin with.
            Dim textos = {dia.ToString("dd-MM-yyyy"), dia.ToString("dd/MM/yyyy"), dia.ToString("yyyy-MM-dd")}
            ' Parameters are matched by name, so adding @nova and @cancelada after the condition
            ' text is built works.
            Dim condicao = CondicaoDatas(textos, ps) & " AND a.Estado NOT IN (@nova, @cancelada)"
            ps.Add(Par("@nova", CInt(EstadoAtivade.Nova)))
            ps.Add(Par("@cancelada", CInt(EstadoAtivade.Cancelada)))
            Return Carrega(condicao, ps.ToArray())
        End Function

        ''' <summary>Approved activities on any of the dates (texts as the first 10 characters of Datas answers).</summary>
        Public Shared Function GetDayActivities(datas As List(Of String)) As List(Of Atividade)
            ' An empty or Nothing date list returns no activities without querying, since
            ' CondicaoDatas would produce an empty IN ().
            If datas Is Nothing OrElse datas.Count = 0 Then Return New List(Of Atividade)
            Dim ps As New List(Of SqlParameter)
            ' Only Aprovada and Avaliada count here, unlike the single-day overload, which takes
            ' every state except Nova and Cancelada.
            Dim condicao = CondicaoDatas(datas, ps) & " AND a.Estado IN (@aprovada, @avaliada)"
            ps.Add(Par("@aprovada", CInt(EstadoAtivade.Aprovada)))
            ps.Add(Par("@avaliada", CInt(EstadoAtivade.Avaliada)))
            Return Carrega(condicao, ps.ToArray())
        End Function

        ''' <summary>Proposals waiting for approval (submitted or validated) on any of the dates, but the given one.</summary>
        Public Shared Function GetDaySubmitedActivities(datas As List(Of String), idAtividade As Integer) As List(Of Atividade)
            ' The same empty guard as above, for the same reason.
            If datas Is Nothing OrElse datas.Count = 0 Then Return New List(Of Atividade)
            Dim ps As New List(Of SqlParameter)
            ' a.Id <> @id leaves out idAtividade itself, so an activity is never listed against
            ' its own dates.
            Dim condicao = CondicaoDatas(datas, ps) & " AND a.Estado IN (@submetida, @validada) AND a.Id <> @id"
            ps.Add(Par("@submetida", CInt(EstadoAtivade.Submetida)))
            ps.Add(Par("@validada", CInt(EstadoAtivade.Validada)))
            ps.Add(Par("@id", idAtividade))
            Return Carrega(condicao, ps.ToArray())
        End Function

        ''' <summary>The plurianual activities of a year (not cancelled), which may be carried into the next plan.</summary>
        Public Shared Function GetPlurianualActivities(anoLetivo As Integer) As List(Of Atividade)
            ' Cancelled plurianual activities are left out; every other state, drafts included, is
            ' returned.
            Return Carrega("a.AnoLetivo = @ano AND a.Plurianual = 1 AND a.Estado <> @cancelada",
                           Par("@ano", anoLetivo), Par("@cancelada", CInt(EstadoAtivade.Cancelada)))
        End Function

#End Region

#Region "Writing"

        ''' <summary>Inserts (Id = 0) or updates an activity with its answers, history and attachments.</summary>
        Public Shared Function Save(atv As Atividade) As Atividade
            ' These parameters are shared by the INSERT and the UPDATE below.
            Dim ps As New List(Of SqlParameter) From {
                Par("@plano", atv.IDPlanoAnual), Par("@ano", atv.AnoLetivo), Par("@numero", atv.Numero),
                Par("@utilizador", atv.IDUtilizador), Par("@nome", If(atv.NomeUtilizador, "")), Par("@estado", CInt(atv.EstadoAtivade)),
                Par("@publicado", atv.Publicado), Par("@plurianual", atv.Plurianual), Par("@locked", atv.Locked),
                Par("@deleted", atv.Deleted), Par("@motivo", atv.IDMotivoCancelamento), Par("@motivoText", atv.MotivoCacelamentoText),
                Par("@utilCancel", atv.IDUtilizadorCancelamento), Par("@utilDevol", atv.IDUtilizadorDevolucao),
                Par("@devolText", atv.MotivoDevolucaoText)}

            ' Id = 0 marks a new activity. CreatedOn is set only here, and the UPDATE does not
            ' write it, so the creation date never changes afterwards.
            If atv.Id = 0 Then
                atv.CreatedOn = Now
                ps.Add(Par("@criada", atv.CreatedOn))
                ' The value Insere returns becomes the activity's Id, which the answer, history
                ' and attachment writes below need.
                atv.Id = Insere("INSERT INTO Atividade (IdPlanoAnual, AnoLetivo, Numero, IdUtilizador, NomeUtilizador, Estado, Publicado, Plurianual, " &
                                "Locked, Deleted, CreatedOn, IdMotivoCancelamento, MotivoCancelamentoText, IdUtilizadorCancelamento, IdUtilizadorDevolucao, " &
                                "MotivoDevolucaoText) VALUES (@plano, @ano, @numero, @utilizador, @nome, @estado, @publicado, @plurianual, @locked, @deleted, " &
                                "@criada, @motivo, @motivoText, @utilCancel, @utilDevol, @devolText)", ps.ToArray())
            Else
                ' @id is added only on this path, because the INSERT has no @id placeholder.
                ps.Add(Par("@id", atv.Id))
                Executa("UPDATE Atividade SET IdPlanoAnual = @plano, AnoLetivo = @ano, Numero = @numero, IdUtilizador = @utilizador, " &
                        "NomeUtilizador = @nome, Estado = @estado, Publicado = @publicado, Plurianual = @plurianual, Locked = @locked, " &
                        "Deleted = @deleted, IdMotivoCancelamento = @motivo, MotivoCancelamentoText = @motivoText, " &
                        "IdUtilizadorCancelamento = @utilCancel, IdUtilizadorDevolucao = @utilDevol, MotivoDevolucaoText = @devolText WHERE Id = @id", ps.ToArray())
            End If

            ' A proposal gets its number in the year when it first leaves the draft state.
            If atv.Numero = 0 AndAlso atv.EstadoAtivade <> EstadoAtivade.Nova Then
                ' The number is computed in the database as the year's highest number plus one:
                ' numbers 1 to 7 in use give 8, and the first numbered proposal of a year gets
                ' COALESCE(NULL, 0) + 1 = 1. The extra derived table t is needed because MySQL
                ' does not let an UPDATE read its own target table directly. Numero = 0 keeps an
                ' already numbered row unchanged.
                Executa("UPDATE Atividade SET Numero = (SELECT n FROM (SELECT COALESCE(MAX(Numero), 0) + 1 AS n FROM Atividade WHERE AnoLetivo = @ano) t) " &
                        "WHERE Id = @id AND Numero = 0", Par("@ano", atv.AnoLetivo), Par("@id", atv.Id))
                ' The object is given the number the database chose.
                atv.Numero = CInt(Escalar("SELECT Numero FROM Atividade WHERE Id = @id", Par("@id", atv.Id)))
            End If

            ' Padding before the write keeps the stored answers consistent with what Carrega
            ' returns.
            GaranteRespostas(atv)
            GravaRespostas(OrigemResposta.Atividade, atv.Id, atv.Questionario)
            ' History and attachments are replaced as a whole, so the in-memory lists are the only
            ' source of truth after Save.
            GravaHistorico(atv)
            GravaAnexos(atv)
            Return atv
        End Function

        Private Shared Sub GravaHistorico(atv As Atividade)
            ' Deleting first means an empty ListaHistorico leaves the activity with no stored
            ' history.
            Executa("DELETE FROM AtividadeHistorico WHERE IdAtividade = @id", Par("@id", atv.Id))
            If atv.ListaHistorico Is Nothing OrElse atv.ListaHistorico.Count = 0 Then Return
            Dim valores As New List(Of String)
            Dim ps As New List(Of SqlParameter) From {Par("@id", atv.Id)}
            Dim i = 0
            For Each h In atv.ListaHistorico
                ' Each entry gets numbered placeholders, so two entries give "(@id, @d0, @u0, @t0,
                ' @a0, @n0),(@id, @d1, @u1, @t1, @a1, @n1)" in a single INSERT that shares @id.
                valores.Add(String.Format("(@id, @d{0}, @u{0}, @t{0}, @a{0}, @n{0})", i))
                ps.Add(Par("@d" & i, h.Data))
                ps.Add(Par("@u" & i, If(h.Utilizador, "")))
                ps.Add(Par("@t" & i, h.Descricao))
                ps.Add(Par("@a" & i, CInt(h.EstadoAnterior)))
                ps.Add(Par("@n" & i, CInt(h.EstadoNovo)))
                i += 1
            Next
            Executa("INSERT INTO AtividadeHistorico (IdAtividade, Data, Utilizador, Descricao, EstadoAnterior, EstadoNovo) VALUES " & String.Join(",", valores), ps.ToArray())
        End Sub

        Private Shared Sub GravaAnexos(atv As Atividade)
            ' As with the history, the attachments are cleared before the current list is written.
            Executa("DELETE FROM AtividadeAnexo WHERE IdAtividade = @id", Par("@id", atv.Id))
            If atv.Anexos Is Nothing OrElse atv.Anexos.Count = 0 Then Return
            Dim ps As New List(Of SqlParameter) From {Par("@id", atv.Id)}
            ' Distinct stores a file attached twice only once. The index i counts the distinct
            ' values, so the placeholders are @f0, @f1 and so on with no gaps. ToList runs the
            ' lambda at once, so ps already holds every @f parameter when the INSERT is executed.
            Dim valores = atv.Anexos.Distinct().Select(Function(f, i)
                                                            ps.Add(Par("@f" & i, f))
                                                            Return "(@id, @f" & i & ")"
                                                        End Function).ToList()
            Executa("INSERT INTO AtividadeAnexo (IdAtividade, IdFicheiro) VALUES " & String.Join(",", valores), ps.ToArray())
        End Sub

        ''' <summary>Gives the activity to another proponent and stores it (the history entry comes from ChangeProponenteCommand).</summary>
        Public Shared Sub UpdateProponente(atv As Atividade, idUtilizador As Integer, nome As String)
            ' Save writes the whole activity, so any other pending changes on atv are stored too.
            atv.IDUtilizador = idUtilizador
            atv.NomeUtilizador = nome
            Save(atv)
        End Sub

        ''' <summary>Publishes an activity.</summary>
        Public Shared Sub PublicaAtividade(idAtividade As Integer)
            ' Only the flag is written; an Atividade object already in memory keeps its old
            ' Publicado value.
            Executa("UPDATE Atividade SET Publicado = 1 WHERE Id = @id", Par("@id", idAtividade))
        End Sub

        ''' <summary>Sets the text of every answer to a question in the given activities (a renamed structure).</summary>
        Public Shared Sub UpdateAllValorTextAnswers(idPergunta As String, novoValorText As String, idsAtividades As List(Of Integer))
            ' Nothing to update without activities, and this also avoids an empty IN ().
            If idsAtividades Is Nothing OrElse idsAtividades.Count = 0 Then Return
            Dim ps As New List(Of SqlParameter) From {Par("@texto", novoValorText), Par("@pergunta", idPergunta), Par("@origem", CInt(OrigemResposta.Atividade))}
            ' Only the text changes; the answers' option ids stay the same. As in CondicaoDatas,
            ' answers with a negative Ordem are left untouched.
            Executa("UPDATE Resposta SET ValorText = @texto WHERE Origem = @origem AND IdPergunta = @pergunta AND Ordem >= 0 AND IdOrigem IN (" &
                    ListaParametros("a", idsAtividades.Cast(Of Object), ps) & ")", ps.ToArray())
        End Sub

#End Region

#Region "Recovery of the previous plan"

        ''' <summary>
        ''' Clones the previous year's plan into the year (which has no activities): objectives,
        ''' structures, teams and questionnaires, the classes of the enabled student databases, and the
        ''' previous plan's approved and evaluated activities as new drafts of their proponents. Their
        ''' period is mapped with the equivalences (old Momento id -> new), structures and classes by
        ''' name, their dates and students are left to be filled in again. Returns the warnings ("" when none).
        ''' </summary>
        Public Shared Function RecuperaAtividades(anoLetivo As Integer, temAluno As Boolean, temProfissional As Boolean, temRecorrente As Boolean,
                                                  temEFA As Boolean, msgLog As String, utilizador As String,
                                                  equivalenciasPeriodos As Dictionary(Of Integer, Integer)) As String
            ' Warnings are collected and returned instead of stopping the copy, so one activity
            ' that cannot be mapped does not block the others.
            Dim avisos As New List(Of String)

            Dim plano = PlanosAnuais.PlanoAnualService.GetByAnoLetivo(anoLetivo)
            ' The plan is created when missing, so the copied activities have a plan Id to point
            ' to.
            If plano.IsNew Then plano = PlanosAnuais.PlanoAnualService.Save(plano)
            ' Objectives, structures, teams, questionnaires and classes are copied before any
            ' activity is read, because the remapping below looks them up in the new year.
            PlanosAnuais.PlanoAnualService.RecoverObjetivosPAAnterior(anoLetivo)
            Estruturas.EstruturaService.RecoverEstruturasAnoAnterior(anoLetivo, msgLog, utilizador)
            Equipas.EquipasService.RestoreEquipasAnoAnterior(anoLetivo)
            QuestionarioService.RecoverLastYearQuestionary(anoLetivo)
            ' Classes are synchronised only when at least one student database is enabled.
            If temAluno OrElse temProfissional OrElse temRecorrente OrElse temEFA Then
                Turmas.TurmaService.SincTurmasEAlunos(anoLetivo, temAluno, temProfissional, temRecorrente, temEFA, False)
            End If

            ' First throws when the year has no questionnaire with Proposta.ID. Otherwise this
            ' gives the ids of the questions the new proposal questionnaire contains.
            Dim perguntas = QuestionarioService.Get(anoLetivo).First(Function(q) q.ID = Proposta.ID).Perguntas.Select(Function(p) p.ID).ToList()
            ' The new year's catalogues are read once, before the loop, and reused for every
            ' activity.
            Dim estruturasNovas = Estruturas.EstruturaService.Get(anoLetivo)
            Dim turmasNovas = Turmas.TurmaService.Get(anoLetivo)
            Dim momentosNovos = Momentos.MomentosService.Get(anoLetivo)
            ' The plan is read again so that the objectives copied by RecoverObjetivosPAAnterior
            ' are seen.
            Dim siglas = PlanosAnuais.PlanoAnualService.GetByAnoLetivo(anoLetivo).Objetivos.Select(Function(o) o.Sigla).ToList()
            ' Each call gives a fresh empty list, so cleared answers of different activities never
            ' share one list.
            Dim vazia = Function() New List(Of PerguntaComRespostas.Resposta)

            ' Only approved and evaluated activities of the previous year are copied. The loaded
            ' objects are changed in place and saved as new rows.
            For Each a In GetAllData(anoLetivo - 1, False).Where(Function(x) x.EstadoAtivade = EstadoAtivade.Aprovada OrElse x.EstadoAtivade = EstadoAtivade.Avaliada)
                ' The old Id, the name and the classes are taken before the answers change:
                ' Turmas() reads the class ids from the answers, which are replaced further down.
                Dim idOrigem = a.Id
                Dim nome = a.Nome()
                Dim turmasAntigas = a.Turmas()

                ' Id 0 makes Save insert a new row. Numero 0 together with the Nova state leaves
                ' the draft unnumbered, since Save numbers only activities that are not Nova.
                a.Id = 0
                a.Numero = 0
                a.AnoLetivo = anoLetivo
                a.IDPlanoAnual = plano.Id
                a.EstadoAtivade = EstadoAtivade.Nova
                a.Publicado = False
                a.Locked = False
                a.IDMotivoCancelamento = 0
                a.MotivoCacelamentoText = ""
                a.IDUtilizadorCancelamento = 0
                a.IDUtilizadorDevolucao = 0
                a.MotivoDevolucaoText = ""
                ' The old history is dropped. Proponent, Plurianual, attachments and the remaining
                ' answers are carried over, and CreatedOn is reset by Save on insert.
                a.ListaHistorico = New List(Of RegistoHistorico)

                ' The evaluation's answers and the questions the new questionnaire lacks are left behind.
                For Each chave In a.Questionario.Keys.Except(perguntas).ToList()
                    ' ToList above takes a copy of the keys, so removing entries while iterating
                    ' does not change the collection being enumerated.
                    a.Questionario.Remove(chave)
                Next

                Dim estrutura = a.Questionario(Proposta.Estrutura).FirstOrDefault()
                If estrutura IsNot Nothing Then
                    ' A structure is matched by its name equalling the old answer's text, and the
                    ' answer is rewritten with the new structure's Id and name.
                    Dim nova = estruturasNovas.FirstOrDefault(Function(e) e.Nome = estrutura.ValorText)
                    If nova Is Nothing Then
                        a.Questionario(Proposta.Estrutura) = vazia()
                        avisos.Add("""" & nome & """: a estrutura """ & estrutura.ValorText & """ não existe no novo plano.")
                    Else
                        a.Questionario(Proposta.Estrutura) = New List(Of PerguntaComRespostas.Resposta) From {New PerguntaComRespostas.Resposta With {.ID = CStr(nova.Id), .ValorText = nova.Nome}}
                    End If
                End If

                ' Period 0 means no period or all year, and is kept as it is.
                Dim periodo = a.Periodo()
                If periodo <> 0 Then
                    Dim novoId As Integer = 0
                    ' The old Momento id goes through the equivalences and must then exist in the
                    ' new calendar. For example, with {3 -> 11}, period 3 maps to moment 11 only
                    ' if the new year has it; otherwise the answer is cleared and a warning is
                    ' added.
                    Dim momento = If(equivalenciasPeriodos IsNot Nothing AndAlso equivalenciasPeriodos.TryGetValue(periodo, novoId),
                                     momentosNovos.FirstOrDefault(Function(m) m.Id = novoId), Nothing)
                    If momento Is Nothing Then
                        a.Questionario(Proposta.Calendarizacao) = vazia()
                        avisos.Add("""" & nome & """: o período da atividade não tem equivalência no novo calendário.")
                    Else
                        a.Questionario(Proposta.Calendarizacao) = New List(Of PerguntaComRespostas.Resposta) From {New PerguntaComRespostas.Resposta With {.ID = CStr(momento.Id), .ValorText = momento.Designacao}}
                    End If
                End If

                Dim respostasTurmas As New List(Of PerguntaComRespostas.Resposta)
                For Each t In turmasAntigas
                    ' A class matches only when both its name and its grade Id are equal, so a
                    ' class without a grade never matches.
                    Dim nova = turmasNovas.FirstOrDefault(Function(n) n.Nome = t.Nome AndAlso n.Ano IsNot Nothing AndAlso t.Ano IsNot Nothing AndAlso n.Ano.ID = t.Ano.ID)
                    If nova Is Nothing Then
                        avisos.Add("""" & nome & """: a turma " & If(t.Ano Is Nothing, "", t.Ano.NomeReduzido & " ") & t.Nome & " não existe no novo ano letivo.")
                    Else
                        ' The answer text takes the form "NomeReduzido - Nome" of the new class.
                        respostasTurmas.Add(New PerguntaComRespostas.Resposta With {.ID = CStr(nova.Id), .ValorText = If(nova.Ano Is Nothing, "", nova.Ano.NomeReduzido) & " - " & nova.Nome})
                    End If
                Next
                ' The class answer is replaced even when no class matched, leaving it empty.
                a.Questionario(Proposta.Turmas) = respostasTurmas
                a.Questionario(Proposta.Alunos) = vazia()
                a.Questionario(Proposta.Datas) = vazia()
                ' Only objectives whose Sigla exists in the new plan are kept.
                a.Questionario(Proposta.ObjetivosProjEdu) = a.Questionario(Proposta.ObjetivosProjEdu).Where(Function(r) siglas.Contains(r.ID)).ToList()

                ' With anoLetivo 2024 the text reads "Recuperada do plano de 2023/2024".
                a.ListaHistorico.Add(New RegistoHistorico With {.Data = Now, .Utilizador = utilizador, .EstadoAnterior = EstadoAtivade.Nova, .EstadoNovo = EstadoAtivade.Nova,
                                     .Descricao = "Recuperada do plano de " & (anoLetivo - 1) & "/" & anoLetivo})
                ' Save inserts the copy and gives it a new Id.
                Save(a)
                If a.Plurianual Then
                    ' The link between the old and the new activity is recorded after Save,
                    ' because only then is a.Id known.
                    PlanosAnuais.PlanoAnualService.AddPlurianual(anoLetivo, New PlanosAnuais.PropostaPlurianualRecuperada With {.IdAtividadeOrigem = idOrigem, .IdAtividadeNew = a.Id})
                End If
            Next

            ' The warnings are joined with line breaks.
            Return String.Join(vbNewLine, avisos)
        End Function

#End Region

        #Region "Counters"

        ''' <summary>Proposals of the year waiting for approval (submitted or validated).</summary>
        Public Shared Function CheckDataToBeAproved(anoLetivo As Integer) As Integer
            ' Deleted rows are not counted.
            Return CInt(Escalar("SELECT COUNT(*) FROM Atividade WHERE Deleted = 0 AND AnoLetivo = @ano AND Estado IN (@submetida, @validada)",
                                Par("@ano", anoLetivo), Par("@submetida", CInt(EstadoAtivade.Submetida)), Par("@validada", CInt(EstadoAtivade.Validada))))
        End Function

        ''' <summary>Submitted proposals of the year in the structures the user validates.</summary>
        Public Shared Function CheckDataToBeValidated(anoLetivo As Integer, idUtilizador As Integer) As Integer
            ' These are the structures whose IDUtilizador is the user. Their Ids are turned into
            ' text before being compared with the answers' option ids.
            Dim idsEstruturas = Estruturas.EstruturaService.Get(anoLetivo).Where(Function(e) e.IDUtilizador = idUtilizador).Select(Function(e) CStr(e.Id)).ToList()
            ' A user with no structures gets 0 without a query, which also avoids an empty IN ().
            If idsEstruturas.Count = 0 Then Return 0
            Dim ps As New List(Of SqlParameter) From {
                Par("@ano", anoLetivo), Par("@submetida", CInt(EstadoAtivade.Submetida)), Par("@pergunta", Proposta.Estrutura), Par("@origem", CInt(OrigemResposta.Atividade))}
            ' The IN subquery counts an activity once, even when several of its structure answers
            ' match.
            Return CInt(Escalar("SELECT COUNT(*) FROM Atividade a WHERE a.Deleted = 0 AND a.AnoLetivo = @ano AND a.Estado = @submetida AND a.Id IN " &
                                "(SELECT r.IdOrigem FROM Resposta r WHERE r.Origem = @origem AND r.IdPergunta = @pergunta AND r.IdOpcao IN (" &
                                ListaParametros("e", idsEstruturas.Cast(Of Object), ps) & "))", ps.ToArray()))
        End Function

        Public Shared Function HasAtividades(anoLetivo As Integer) As Boolean
            ' Only non-deleted activities count.
            Return CInt(Escalar("SELECT COUNT(*) FROM Atividade WHERE Deleted = 0 AND AnoLetivo = @ano", Par("@ano", anoLetivo))) > 0
        End Function

        Public Shared Function HasAtividadesNaoPlurianuais(anoLetivo As Integer) As Boolean
            ' Only non-deleted activities that are not plurianual count.
            Return CInt(Escalar("SELECT COUNT(*) FROM Atividade WHERE Deleted = 0 AND Plurianual = 0 AND AnoLetivo = @ano", Par("@ano", anoLetivo))) > 0
        End Function

        ''' <summary>The texts users wrote for a cancellation reason, by school year.</summary>
        Public Shared Function GetMotivos(idMotivo As Integer) As Dictionary(Of Integer, List(Of String))
            Dim result As New Dictionary(Of Integer, List(Of String))
            ' Blank or Nothing texts are skipped, and rows come ordered by year and then by Id.
            For Each r As DataRow In Consulta("SELECT AnoLetivo, MotivoCancelamentoText FROM Atividade WHERE Deleted = 0 AND IdMotivoCancelamento = @id " &
                                              "AND MotivoCancelamentoText IS NOT NULL AND TRIM(MotivoCancelamentoText) <> '' ORDER BY AnoLetivo, Id", Par("@id", idMotivo)).Rows
                Dim ano = Int(r, "AnoLetivo")
                ' The list for a year is created when that year's first text is met.
                If Not result.ContainsKey(ano) Then result(ano) = New List(Of String)
                result(ano).Add(Str(r, "MotivoCancelamentoText"))
            Next
            Return result
        End Function

        ''' <summary>Whether some activity was cancelled with the reason.</summary>
        Public Shared Function CheckMotivoEmUso(idMotivo As Integer) As Boolean
            ' Unlike the other counters, this one includes deleted activities, so a reason still
            ' counts as used when only deleted activities carry it.
            Return CInt(Escalar("SELECT COUNT(*) FROM Atividade WHERE IdMotivoCancelamento = @id", Par("@id", idMotivo))) > 0
        End Function

#End Region

    End Class

End Namespace
