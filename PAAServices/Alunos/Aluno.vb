Namespace Alunos

    ''' <summary>A student, by process number.</summary>
    <Serializable>
    Public Class Aluno
        Public Property Processo As String
        Public Property Nome As String
    End Class

End Namespace
