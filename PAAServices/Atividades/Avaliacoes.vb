Imports PAAServices.Questionarios

Namespace Atividades

    ''' <summary>A user's answers to an evaluation questionnaire of an activity.</summary>
    <Serializable>
    Public MustInherit Class Avaliacao
        Public Property Id As Integer
        Public Property IdUtilizador As Integer
        Public Property IdAtividade As Integer
        Public Property IdQuestionario As String = ""
        Public Property AnoLetivo As Integer
        Public Property Respostas As New Dictionary(Of String, List(Of PerguntaComRespostas.Resposta))

        Public Function IsNew() As Boolean
            Return Id = 0
        End Function
    End Class

    ''' <summary>Evaluation of an activity by one of its dinamizadores (AutoAvaliacao questionnaire).</summary>
    <Serializable>
    Public Class AvaliacaoDinamizador
        Inherits Avaliacao
    End Class

    ''' <summary>Answers of a participant who is not a student (HeteroAvaliacaoNaoAlunos questionnaire).</summary>
    <Serializable>
    Public Class AvaliacaoParticipanteNaoAluno
        Inherits Avaliacao
    End Class

    ''' <summary>A student's answers (HeteroAvaliacao questionnaire) for an activity; Processo is the student number.</summary>
    <Serializable>
    Public Class StudentResponse
        Public Property Id As Integer
        Public Property Processo As String = ""
        Public Property IdAtividade As Integer
        Public Property AnoLetivo As Integer
        Public Property Respostas As New Dictionary(Of String, List(Of PerguntaComRespostas.Resposta))
    End Class

    ''' <summary>The participants' answers for one activity: students and others.</summary>
    <Serializable>
    Public Class AllResponses
        Public Property Alunos As New List(Of StudentResponse)
        Public Property NaoAlunos As New List(Of AvaliacaoParticipanteNaoAluno)
    End Class

End Namespace
