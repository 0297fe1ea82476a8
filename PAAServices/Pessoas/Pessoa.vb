Namespace Pessoas

    ''' <summary>A person taking part in an activity.</summary>
    <Serializable>
    Public Class Pessoa
        Public Property Id As Integer
        Public Property Nome As String
    End Class

End Namespace
