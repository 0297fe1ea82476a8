Namespace [Imports].Alunos

    ''' <summary>A student read from an import file, with the class named there.</summary>
    <Serializable>
    Public Class AlunoImportado
        Public Property Processo As String
        Public Property Nome As String
        Public Property Turma As String
    End Class

End Namespace
