' Reads and writes activity evaluations, student responses, activity images and approval counts
' through the BdAtividades helpers. Each evaluation or response is one row in its own table plus a
' set of answer rows in the shared Resposta table, told apart by an OrigemResposta value. Loading
' runs one query for the rows and a second one for all their answers. Saving writes the row first,
' so a new row's id exists before its answers are replaced. The generic AvaliacoesBd holds this
' logic for both kinds of Avaliacao, and each evaluation service keeps one shared instance fixed
' to its table and origin, while ActivityResponses groups student and non-student answers per
' activity of a year.
Namespace Atividades

    ''' <summary>The evaluations of one table (with their answers under one origin): loaded and saved alike for both kinds.</summary>
    Friend Class AvaliacoesBd(Of T As {Avaliacao, New})

        ''' <summary>
        ''' The table name goes straight into every statement's text, so it must name a table whose
        ''' columns match the queries below.
        ''' </summary>
        Private ReadOnly tabela As String
        ''' <summary>
        ''' Selects which answer rows in Resposta belong to this table's evaluations; it must be the
        ''' same origin the answers were saved under.
        ''' </summary>
        Private ReadOnly origem As OrigemResposta

        Public Sub New(tabela As String, origem As OrigemResposta)
            Me.tabela = tabela
            Me.origem = origem
        End Sub

        ''' <summary>
        ''' condicao is SQL text appended after WHERE, with its values passed as parameters in ps.
        ''' Rows come back ordered by Id, and null columns become 0 or "" through Int and Str.
        ''' </summary>
        Public Function Carrega(condicao As String, ParamArray ps() As SqlParameter) As List(Of T)
            Dim lista = (From r As DataRow In Consulta("SELECT * FROM " & tabela & " WHERE " & condicao & " ORDER BY Id", ps).Rows
                         Select New T With {.Id = Int(r, "Id"), .IdAtividade = Int(r, "IdAtividade"), .IdUtilizador = Int(r, "IdUtilizador"),
                                            .IdQuestionario = Str(r, "IdQuestionario"), .AnoLetivo = Int(r, "AnoLetivo")}).ToList()
            ' One query fetches the answers of every loaded evaluation at once; an empty list
            ' makes LeRespostas return an empty result without querying.
            Dim respostas = LeRespostas(origem, lista.Select(Function(a) a.Id))
            For Each a In lista
                ' Evaluations with no stored answers are absent from the result and keep the empty
                ' dictionary their class creates.
                If respostas.ContainsKey(a.Id) Then a.Respostas = respostas(a.Id)
            Next
            Return lista
        End Function

        ''' <summary>The user's evaluation of the activity, or a new one.</summary>
        Public Function [Get](idUtilizador As Integer, idAtividade As Integer) As T
            ' If several rows match, the one with the lowest Id wins. The fallback has Id 0, so
            ' passing it to Save inserts it instead of updating.
            Return If(Carrega("IdUtilizador = @u AND IdAtividade = @a", Par("@u", idUtilizador), Par("@a", idAtividade)).FirstOrDefault(),
                      New T With {.IdUtilizador = idUtilizador, .IdAtividade = idAtividade})
        End Function

        Public Function Save(a As T) As T
            ' Id 0 marks an evaluation not yet stored, such as one returned as new by Get.
            If a.Id = 0 Then
                ' Insere returns the generated id, which is written back onto the object before
                ' its answers are saved under it. A null IdQuestionario is stored as an empty
                ' string.
                a.Id = Insere("INSERT INTO " & tabela & " (IdAtividade, IdUtilizador, IdQuestionario, AnoLetivo, Data) VALUES (@a, @u, @q, @ano, @agora)",
                              Par("@a", a.IdAtividade), Par("@u", a.IdUtilizador), Par("@q", If(a.IdQuestionario, "")), Par("@ano", a.AnoLetivo), Par("@agora", Now))
            Else
                ' An update leaves IdAtividade and IdUtilizador as they were; only the
                ' questionnaire, the year and the timestamp change.
                Executa("UPDATE " & tabela & " SET IdQuestionario = @q, AnoLetivo = @ano, Data = @agora WHERE Id = @id",
                        Par("@q", If(a.IdQuestionario, "")), Par("@ano", a.AnoLetivo), Par("@agora", Now), Par("@id", a.Id))
            End If
            ' Runs after the row is written so that the owner id is known; the answers stored
            ' under this id are deleted and rewritten from a.Respostas.
            GravaRespostas(origem, a.Id, a.Respostas)
            ' Returns the same object it was given, now carrying its Id.
            Return a
        End Function

    End Class

    ''' <summary>Evaluations of activities by their dinamizadores.</summary>
    Public Class AvaliacaoDinamizadorService

        ''' <summary>
        ''' One instance serves all callers; it holds no state beyond the table name and origin.
        ''' </summary>
        Private Shared ReadOnly Bd As New AvaliacoesBd(Of AvaliacaoDinamizador)("AvaliacaoDinamizador", OrigemResposta.AvaliacaoDinamizador)

        ''' <summary>The user's evaluation of the activity, or a new one.</summary>
        Public Shared Function [Get](idUtilizador As Integer, idAtividade As Integer) As AvaliacaoDinamizador
            Return Bd.Get(idUtilizador, idAtividade)
        End Function

        ''' <summary>The evaluations the user has made.</summary>
        Public Shared Function [Get](idUtilizador As Integer) As List(Of AvaliacaoDinamizador)
            ' Every evaluation the user made, across activities and years, each with its answers.
            Return Bd.Carrega("IdUtilizador = @u", Par("@u", idUtilizador))
        End Function

        Public Shared Function GetAvaliacoesDaAtividade(idAtividade As Integer) As List(Of AvaliacaoDinamizador)
            Return Bd.Carrega("IdAtividade = @a", Par("@a", idAtividade))
        End Function

        Public Shared Function Save(a As AvaliacaoDinamizador) As AvaliacaoDinamizador
            Return Bd.Save(a)
        End Function

    End Class

    ''' <summary>Evaluations of activities by participants who are not students.</summary>
    Public Class AvaliacaoParticipanteNaoAlunoService

        ''' <summary>
        ''' Non-student evaluations are stored under OrigemResposta.AvaliacaoNaoAluno, and their
        ''' answers are read back under the same value.
        ''' </summary>
        Private Shared ReadOnly Bd As New AvaliacoesBd(Of AvaliacaoParticipanteNaoAluno)("AvaliacaoParticipanteNaoAluno", OrigemResposta.AvaliacaoNaoAluno)

        ''' <summary>The user's evaluation of the activity, or a new one.</summary>
        Public Shared Function [Get](idUtilizador As Integer, idAtividade As Integer) As AvaliacaoParticipanteNaoAluno
            Return Bd.Get(idUtilizador, idAtividade)
        End Function

        Public Shared Function GetAvaliacoesDaAtividade(idAtividade As Integer) As List(Of AvaliacaoParticipanteNaoAluno)
            Return Bd.Carrega("IdAtividade = @a", Par("@a", idAtividade))
        End Function

        Friend Shared Function GetAvaliacoesDasAtividades(ids As IEnumerable(Of Integer)) As List(Of AvaliacaoParticipanteNaoAluno)
            Dim ps As New List(Of SqlParameter)
            Return Bd.Carrega("IdAtividade IN (" & ListaParametros("a", ids.Cast(Of Object), ps) & ")", ps.ToArray())
        End Function

        Public Shared Function Save(a As AvaliacaoParticipanteNaoAluno) As AvaliacaoParticipanteNaoAluno
            Return Bd.Save(a)
        End Function

    End Class

    ''' <summary>The students' answers to the participants' questionnaire (given through the web API).</summary>
    Public Class StudentResponseService

        ''' <summary>
        ''' Same two-step load as AvaliacoesBd.Carrega, but student rows carry a Processo instead of
        ''' a user id, and their answers sit under OrigemResposta.RespostaAluno.
        ''' </summary>
        Private Shared Function Carrega(condicao As String, ParamArray ps() As SqlParameter) As List(Of StudentResponse)
            Dim lista = (From r As DataRow In Consulta("SELECT * FROM RespostaAluno WHERE " & condicao & " ORDER BY Id", ps).Rows
                         Select New StudentResponse With {.Id = Int(r, "Id"), .IdAtividade = Int(r, "IdAtividade"), .Processo = Str(r, "Processo"), .AnoLetivo = Int(r, "AnoLetivo")}).ToList()
            Dim respostas = LeRespostas(OrigemResposta.RespostaAluno, lista.Select(Function(a) a.Id))
            For Each a In lista
                If respostas.ContainsKey(a.Id) Then a.Respostas = respostas(a.Id)
            Next
            Return lista
        End Function

        Public Shared Function GetResponseNumber(idAtividade As Integer) As Integer
            ' Counts rows only; no answers are read.
            Return CInt(Escalar("SELECT COUNT(*) FROM RespostaAluno WHERE IdAtividade = @a", Par("@a", idAtividade)))
        End Function

        Public Shared Function GetActivityResponses(idAtividade As Integer) As List(Of StudentResponse)
            Return Carrega("IdAtividade = @a", Par("@a", idAtividade))
        End Function

        Friend Shared Function GetResponsesDasAtividades(ids As IEnumerable(Of Integer)) As List(Of StudentResponse)
            Dim ps As New List(Of SqlParameter)
            ' Builds the same IN list as the non-student variant, so Junta can split both results
            ' by IdAtividade.
            Return Carrega("IdAtividade IN (" & ListaParametros("a", ids.Cast(Of Object), ps) & ")", ps.ToArray())
        End Function

        ''' <summary>Stores a student's answers (inserted when Id = 0).</summary>
        Friend Shared Function Save(r As StudentResponse) As StudentResponse
            ' Id 0 inserts a new row and takes its generated id; otherwise the existing row is
            ' updated, leaving IdAtividade as it was.
            If r.Id = 0 Then
                r.Id = Insere("INSERT INTO RespostaAluno (IdAtividade, Processo, AnoLetivo, Data) VALUES (@a, @p, @ano, @agora)",
                              Par("@a", r.IdAtividade), Par("@p", If(r.Processo, "")), Par("@ano", r.AnoLetivo), Par("@agora", Now))
            Else
                Executa("UPDATE RespostaAluno SET Processo = @p, AnoLetivo = @ano, Data = @agora WHERE Id = @id",
                        Par("@p", If(r.Processo, "")), Par("@ano", r.AnoLetivo), Par("@agora", Now), Par("@id", r.Id))
            End If
            ' Answers are written after the row, so a newly inserted response already has its id.
            GravaRespostas(OrigemResposta.RespostaAluno, r.Id, r.Respostas)
            Return r
        End Function

    End Class

    ''' <summary>The participants' answers (students and others) of each activity of a year.</summary>
    Public Class ActivityResponses

        ''' <summary>
        ''' Loads the answers of all given activities with two queries rather than two per activity,
        ''' then splits them in memory by IdAtividade. Every activity gets an entry, with empty
        ''' lists when nobody answered.
        ''' </summary>
        Private Shared Function Junta(atividades As List(Of Atividade)) As Dictionary(Of Atividade, AllResponses)
            Dim result As New Dictionary(Of Atividade, AllResponses)
            Dim ids = atividades.Select(Function(a) a.Id).ToList()
            ' With no activities no query runs, and the loop below then yields an empty result.
            Dim alunos = If(ids.Count = 0, New List(Of StudentResponse), StudentResponseService.GetResponsesDasAtividades(ids))
            Dim outros = If(ids.Count = 0, New List(Of AvaliacaoParticipanteNaoAluno), AvaliacaoParticipanteNaoAlunoService.GetAvaliacoesDasAtividades(ids))
            For Each a In atividades
                Dim id = a.Id
                ' Assigning by key replaces any earlier entry, so an activity listed twice ends up
                ' with one entry.
                result(a) = New AllResponses With {
                    .Alunos = alunos.Where(Function(r) r.IdAtividade = id).ToList(),
                    .NaoAlunos = outros.Where(Function(r) r.IdAtividade = id).ToList()}
            Next
            Return result
        End Function

        ''' <summary>The year's activities (all but drafts) with their participants' answers.</summary>
        Public Shared Function GetAllData(anoLetivo As Integer) As Dictionary(Of Atividade, AllResponses)
            ' Activities still in the Nova state are dropped before their answers are loaded.
            Return Junta(AtividadeService.GetAllData(anoLetivo, True).Where(Function(a) a.EstadoAtivade <> EstadoAtivade.Nova).ToList())
        End Function

        ''' <summary>The year's published activities with their participants' answers.</summary>
        Public Shared Function GetAllDataPublicada(anoLetivo As Integer) As Dictionary(Of Atividade, AllResponses)
            ' Same filter as GetAllData, applied to the published activities.
            Return Junta(AtividadeService.GetAllDataPublicada(anoLetivo, True).Where(Function(a) a.EstadoAtivade <> EstadoAtivade.Nova).ToList())
        End Function

    End Class

    ''' <summary>The public image of each activity (AtividadeImagem table).</summary>
    Public Class ActivityImageService

        ''' <summary>The activity's image, or Nothing.</summary>
        Public Shared Function GetImage(idAtividade As Integer) As Data.Models.ImageActivity
            ' Only the first row is used if the query returns several.
            Dim dt = Consulta("SELECT * FROM AtividadeImagem WHERE IdAtividade = @a", Par("@a", idAtividade))
            If dt.Rows.Count = 0 Then Return Nothing
            Dim r = dt.Rows(0)
            ' A null Imagem column gives Nothing for Image.
            Return New Data.Models.ImageActivity With {.ID = Int(r, "Id"), .IdActivity = Int(r, "IdAtividade"), .Name = Str(r, "Nome"), .Image = Bytes(r, "Imagem")}
        End Function

        ''' <summary>Stores the image of an activity (one per activity).</summary>
        Public Shared Function Save(img As Data.Models.ImageActivity) As Data.Models.ImageActivity
            ' When the insert hits a unique key of AtividadeImagem, the existing row's name and
            ' image are overwritten instead; a null name is stored as an empty string.
            Executa("INSERT INTO AtividadeImagem (IdAtividade, Nome, Imagem) VALUES (@a, @nome, @imagem) ON DUPLICATE KEY UPDATE Nome = @nome, Imagem = @imagem",
                    Par("@a", img.IdActivity), Par("@nome", If(img.Name, "")), Par("@imagem", img.Image))
            ' The id is read back by activity because the update branch of ON DUPLICATE KEY
            ' creates no new id to return.
            img.ID = CInt(Escalar("SELECT Id FROM AtividadeImagem WHERE IdAtividade = @a", Par("@a", img.IdActivity)))
            Return img
        End Function

        Public Shared Sub Delete(idImagem As Integer)
            ' Deletes by image id, not activity id; only the AtividadeImagem row is removed.
            Executa("DELETE FROM AtividadeImagem WHERE Id = @id", Par("@id", idImagem))
        End Sub

    End Class

    ''' <summary>The approver's pending work in a year.</summary>
    Public Class ValidationsService

        Public Shared Function TemDadosValidacoes(anoLetivo As Integer) As Boolean
            ' OrElse stops at the first positive count, so the later counts are queried only while
            ' the earlier ones are zero.
            Return ExistePropostasPorAprovar(anoLetivo) > 0 OrElse ExisteAtividadesPorAvaliar(anoLetivo) > 0 OrElse ExistePropostasPorPublicar(anoLetivo) > 0
        End Function

        ''' <summary>Proposals waiting for approval.</summary>
        Public Shared Function ExistePropostasPorAprovar(anoLetivo As Integer) As Integer
            Return AtividadeService.CheckDataToBeAproved(anoLetivo)
        End Function

        ''' <summary>Approved activities not evaluated yet.</summary>
        Public Shared Function ExisteAtividadesPorAvaliar(anoLetivo As Integer) As Integer
            ' Counts the year's activities not marked deleted whose state is Aprovada; the enum is
            ' passed as its integer value to match the Estado column.
            Return CInt(Escalar("SELECT COUNT(*) FROM Atividade WHERE Deleted = 0 AND AnoLetivo = @ano AND Estado = @aprovada",
                                Par("@ano", anoLetivo), Par("@aprovada", CInt(EstadoAtivade.Aprovada))))
        End Function

        ''' <summary>Approved or evaluated activities not published.</summary>
        Public Shared Function ExistePropostasPorPublicar(anoLetivo As Integer) As Integer
            ' An activity counts as waiting for publication when it is not deleted, not published,
            ' and either Aprovada or Avaliada.
            Return CInt(Escalar("SELECT COUNT(*) FROM Atividade WHERE Deleted = 0 AND Publicado = 0 AND AnoLetivo = @ano AND Estado IN (@aprovada, @avaliada)",
                                Par("@ano", anoLetivo), Par("@aprovada", CInt(EstadoAtivade.Aprovada)), Par("@avaliada", CInt(EstadoAtivade.Avaliada))))
        End Function

    End Class

    ''' <summary>Fills in the proponent's name of the activities stored without it, from the users' names.</summary>
    Public Class MigrarNomeProponente

        Public Sub Run()
            ' Distinct ids mean each user's name is looked up once; id 0 is left out because it
            ' names no user.
            Dim semNome = Consulta("SELECT DISTINCT IdUtilizador FROM Atividade WHERE NomeUtilizador = '' AND IdUtilizador <> 0")
            If semNome.Rows.Count = 0 Then Return
            For Each r As DataRow In semNome.Rows
                Dim id = Int(r, "IdUtilizador")
                Dim nome = Utilizadores.UserNameCache.GetUserFullName(id)
                ' A user whose name is unknown is skipped, and their activities stay empty until a
                ' later run finds the name.
                If String.IsNullOrEmpty(nome) Then Continue For
                ' The NomeUtilizador = '' test keeps names already set from being overwritten.
                Executa("UPDATE Atividade SET NomeUtilizador = @nome WHERE IdUtilizador = @id AND NomeUtilizador = ''", Par("@nome", nome), Par("@id", id))
            Next
        End Sub

    End Class

End Namespace
