Namespace Projetos

    ''' <summary>A project of the school.</summary>
    <Serializable>
    Public Class Projeto
        Public Property Id As Integer
        Public Property Nome As String
    End Class

End Namespace
