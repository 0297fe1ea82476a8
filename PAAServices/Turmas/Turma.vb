Namespace Turmas

    ''' <summary>A student of a class.</summary>
    <Serializable>
    Public Class AlunoNaTurma
        Public Property Processo As String
        Public Property Nome As String
    End Class

    ''' <summary>
    ''' A class of a school year. App is the application it came from (the app's Application
    ''' value) and ExternalID its id there; IdUtilizadorDT is the class director's user id.
    ''' </summary>
    <Serializable>
    Public Class Turma
        Public Property Id As Integer
        Public Property Nome As String = ""
        Public Property AnoLetivo As Integer
        Public Property Ano As New Anos.Level
        Public Property Escola As Escolas.Escola
        Public Property App As Integer
        Public Property IdUtilizadorDT As Integer
        Public Property ExternalID As Integer
        Public Property Alunos As New List(Of AlunoNaTurma)
    End Class

End Namespace
