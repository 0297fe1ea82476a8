Namespace Utilizadores

    ''' <summary>A user of the Membership store: ID (ProviderUserKey), Nome (the login) and the name to show.</summary>
    <Serializable>
    Public Class Utilizador
        Public Property ID As Integer
        Public Property Nome As String
        ''' <summary>The full name, or the login when the user has none.</summary>
        Public Property NomeAMostrar As String
    End Class

End Namespace
