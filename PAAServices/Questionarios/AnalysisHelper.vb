Namespace Questionarios

    ''' <summary>
    ''' The question lists the analysis grids, filters and charts show as columns: the questionnaire's
    ''' questions plus computed columns, whose answers Atividade.GetAnalysisData gives.
    ''' </summary>
    Public Class AnalysisHelper

        ''' <summary>The activity's number in the year.</summary>
        Friend Const ColunaNumero As String = "65c2705a-f8b0-42f8-bb3f-4a93eef4c592"
        ''' <summary>The activity's state (its description).</summary>
        Friend Const ColunaEstado As String = "0cccd7e6-c9b0-40f7-a40f-cce2657b62be"
        ''' <summary>The proponent's name.</summary>
        Friend Const ColunaProponente As String = "1de58a18-0f3b-41dc-bd10-334743058e94"
        ''' <summary>The date the proposal was created.</summary>
        Friend Const ColunaDataCriacao As String = "61ac7ad0-a630-4eaf-880c-670ced8e4283"
        ''' <summary>How many participants evaluated the activity.</summary>
        Friend Const ColunaParticipantes As String = "08ae422e-3e97-461b-8730-7d2cbae6b05c"

        Private Shared Function Coluna(id As String, texto As String, tipo As TipoDeResposta) As Pergunta
            Return New Pergunta With {.ID = id, .Texto = texto, .TipoDeResposta = tipo, .Ativo = True,
                                      .PodeSerApagado = False, .PodeSerDesativada = False}
        End Function

        ''' <summary>The computed columns shown; the proponent and the creation date are in the analysis data only, for the advanced filters.</summary>
        Private Shared Function Colunas() As List(Of Pergunta)
            Return New List(Of Pergunta) From {
                Coluna(ColunaNumero, "N.º", TipoDeResposta.Inteiro),
                Coluna(ColunaEstado, "Estado", TipoDeResposta.Combo)}
        End Function

        Private Shared Function Perguntas(anoLetivo As Integer, idQuestionario As String) As List(Of Pergunta)
            Dim q = QuestionarioService.Get(anoLetivo).FirstOrDefault(Function(x) x.ID = idQuestionario)
            If q Is Nothing Then Return New List(Of Pergunta)
            Return q.GetPerguntasOrdenadas()
        End Function

        ''' <summary>The computed columns and the proposal questions.</summary>
        Public Shared Function GetAnalysisQuestionary(anoLetivo As Integer) As List(Of Pergunta)
            Dim l = Colunas()
            l.AddRange(Perguntas(anoLetivo, Proposta.ID))
            Return l
        End Function

        ''' <summary>The computed columns and the self-evaluation questions.</summary>
        Public Shared Function GetAnalysisQuestionaryAutoAval(anoLetivo As Integer) As List(Of Pergunta)
            Dim l = Colunas()
            l.AddRange(Perguntas(anoLetivo, AutoAvaliacao.ID))
            Return l
        End Function

        ''' <summary>The proposal columns and the number of participants who evaluated, filtered by the number typed.</summary>
        Public Shared Function GetAnalysisQuestionaryPropostaAval(anoLetivo As Integer) As List(Of Pergunta)
            Dim l = GetAnalysisQuestionary(anoLetivo)
            l.Insert(1, Coluna(ColunaParticipantes, "N.º de participantes que avaliaram", TipoDeResposta.InserirTexto))
            Return l
        End Function

        ''' <summary>The active questions of the students' questionnaire.</summary>
        Public Shared Function GetAnalysisQuestionaryHeteroAvalGraficos(anoLetivo As Integer) As List(Of Pergunta)
            Return Perguntas(anoLetivo, HeteroAvaliacao.ID).Where(Function(p) p.Ativo).ToList()
        End Function

        ''' <summary>The active questions of the other participants' questionnaire.</summary>
        Public Shared Function GetAnalysisQuestionaryHeteroNaoAlunoAvalGraficos(anoLetivo As Integer) As List(Of Pergunta)
            Return Perguntas(anoLetivo, HeteroAvaliacaoNaoAlunos.ID).Where(Function(p) p.Ativo).ToList()
        End Function

    End Class

    ''' <summary>Short caption of a question (IdQuestao); Id 0 = not stored yet.</summary>
    <Serializable>
    Public Class AbreviaturasQuestionario
        Public Property Id As Integer
        Public Property IdQuestao As String = ""
        Public Property Designacao As String = ""
    End Class

    Public Class AbreviaturasQuestionarioServices

        ''' <summary>Question id -> its short caption.</summary>
        Public Shared Function HashAbreviaturas() As Dictionary(Of String, AbreviaturasQuestionario)
            Dim d As New Dictionary(Of String, AbreviaturasQuestionario)
            For Each r As DataRow In Atividades.Consulta("SELECT * FROM AbreviaturaQuestao").Rows
                Dim a = New AbreviaturasQuestionario With {.Id = Atividades.Int(r, "Id"), .IdQuestao = Atividades.Str(r, "IdQuestao"), .Designacao = Atividades.Str(r, "Designacao")}
                d(a.IdQuestao) = a
            Next
            Return d
        End Function

        Public Shared Sub Save(l As List(Of AbreviaturasQuestionario))
            For Each a In l
                Atividades.Executa("INSERT INTO AbreviaturaQuestao (IdQuestao, Designacao) VALUES (@q, @d) ON DUPLICATE KEY UPDATE Designacao = @d",
                                   Atividades.Par("@q", a.IdQuestao), Atividades.Par("@d", If(a.Designacao, "")))
                a.Id = CInt(Atividades.Escalar("SELECT Id FROM AbreviaturaQuestao WHERE IdQuestao = @q", Atividades.Par("@q", a.IdQuestao)))
            Next
        End Sub

    End Class

End Namespace
