Namespace QuestionarioPreenchido

    ''' <summary>Who filled in a questionnaire, and when.</summary>
    <Serializable>
    Public Class Preenchimento
        Public Property IdQuestionario As Integer
        Public Property IdUtilizador As Integer
        Public Property Data As Date
    End Class

End Namespace
