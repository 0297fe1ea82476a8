Namespace ExternalConnection

    ''' <summary>
    ''' An activity as the calendar pages and the school portal show it: its columns are those of the
    ''' activities table (Nome, Público-alvo, Datas, Resumo, Dinamizadores). Two of them are the same
    ''' activity when their Id is, so a week's list keeps an activity of several days once.
    ''' </summary>
    Public Class ActivitiesToHtml
        Public Property Id As Integer
        Public Property Nome As String = ""
        Public Property PublicoAlvo As String = ""
        Public Property Datas As String = ""
        Public Property Resumo As String = ""
        Public Property Dinamizadores As String = ""

        Public Overrides Function Equals(obj As Object) As Boolean
            Dim o = TryCast(obj, ActivitiesToHtml)
            Return o IsNot Nothing AndAlso o.Id = Id
        End Function

        Public Overrides Function GetHashCode() As Integer
            Return Id
        End Function
    End Class

    ''' <summary>An activity of a student, a class or a user, for the students' and the director's apps.</summary>
    Public Class StudentActivities
        Public Property Id As Integer
        Public Property Nome As String = ""
        Public Property Datas As New List(Of String)
        Public Property Resumo As String = ""
        Public Property Estado As String = ""
    End Class

    ''' <summary>
    ''' A participants' questionnaire a student still has to answer for one activity: the questions
    ''' of the year's HeteroAvaliacao questionnaire and, when posted back, the student's answers.
    ''' </summary>
    Public Class StudentQuestionary
        Public Property IdAtividade As Integer
        Public Property NomeAtividade As String = ""
        Public Property Processo As String = ""
        Public Property AnoLetivo As Integer
        Public Property Perguntas As New List(Of Questionarios.Pergunta)
        Public Property Respostas As New List(Of Questionarios.PerguntaComRespostas)
    End Class

    ''' <summary>A chart of the publications page made ready for the HTML (Google charts) views.</summary>
    Public Class GraphToHtml

        Public Enum ChartType
            [Single]
            MultiBar
            Donut
        End Enum

        Public Property SelectedChartType As ChartType
        Public Property DataSource As New List(Of Graficos.InfoGrafico)
        Public Property CurrentChartTitle As String = ""
        Public Property CurrentWidth As Integer
        Public Property CurrentHeight As Integer
    End Class

End Namespace
