Namespace Utilizadores

    ''' <summary>The profiles granted to a user (IDUtilizador is the Membership ProviderUserKey as text).</summary>
    <Serializable>
    Public Class PerfilUtilizador
        Public Property IDUtilizador As String
        Public Property Perfis As New List(Of Perfil)
        Public Property DataAlteracao As Date
    End Class

End Namespace
