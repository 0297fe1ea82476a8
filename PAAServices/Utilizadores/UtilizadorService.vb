Imports System.Web.Security

Namespace Utilizadores

    ''' <summary>The users of the Membership store with their full names, and the school's sign-in settings.</summary>
    Public Class UtilizadorService

        ''' <summary>Every user of the Membership store.</summary>
        Public Shared Function [Get]() As List(Of Utilizador)
            Dim nomes = UserNameCache.LeNomes()
            Dim lista As New List(Of Utilizador)
            For Each u As MembershipUser In Membership.GetAllUsers()
                Dim id = CInt(u.ProviderUserKey)
                Dim nome As String = Nothing
                If Not nomes.TryGetValue(id, nome) OrElse String.IsNullOrWhiteSpace(nome) Then nome = u.UserName
                lista.Add(New Utilizador With {.ID = id, .Nome = u.UserName, .NomeAMostrar = nome})
            Next
            Return lista
        End Function

        ''' <summary>Stores the full name of a user, with who changed it.</summary>
        Public Shared Sub InsertUserName(nome As String, idUtilizador As Integer, utilizador As String)
            SQL.X(BdItem.Basico, "INSERT INTO Utilizador (Id, Nome, AlteradoPor, AlteradoEm) VALUES (@id, @nome, @por, NOW()) " &
                                 "ON DUPLICATE KEY UPDATE Nome = VALUES(Nome), AlteradoPor = VALUES(AlteradoPor), AlteradoEm = VALUES(AlteradoEm)",
                  New SqlParameter("@id", idUtilizador), New SqlParameter("@nome", nome), New SqlParameter("@por", utilizador))
            UserNameCache.AddItem(idUtilizador, nome)
        End Sub

        ''' <summary>
        ''' Ids of the users that hold no profile (the ones that may be deleted). The supervisor
        ''' (id 5) holds every profile.
        ''' </summary>
        Public Shared Function GetListaIDUtilizadoresSemPerfis() As List(Of Integer)
            Dim comPerfis = SQL.Q(BdItem.Basico, "SELECT DISTINCT IdUtilizador FROM PerfilUtilizadorPerfil", SQL.EmptyParam()).
                Rows.Cast(Of DataRow).Select(Function(r) CInt(r("IdUtilizador"))).ToList()
            Dim lista As New List(Of Integer)
            For Each u As MembershipUser In Membership.GetAllUsers()
                Dim id = CInt(u.ProviderUserKey)
                If id <> InovarMembership.IdSupervisor AndAlso Not comPerfis.Contains(id) Then lista.Add(id)
            Next
            Return lista
        End Function

        ''' <summary>The school's setting for Google sign-in on the login form (off unless set).</summary>
        Public Shared Function UsaGoogleSignIn() As Boolean
            Dim valor = SQL.S(BdItem.Basico, "SELECT UsaGoogleSignIn FROM DadosEscola WHERE Id = @id",
                              New SqlParameter("@id", DadosEscola.DadosEscolaService.IdDadosEscola))
            Return valor IsNot Nothing AndAlso CBool(valor)
        End Function

        ''' <summary>True when more than one login has this e-mail.</summary>
        Public Shared Function HasManyLogins(email As String) As Boolean
            Return Membership.FindUsersByEmail(email).Count > 1
        End Function

        ''' <summary>The login with this e-mail, or Nothing.</summary>
        Public Shared Function GetLoginByEmail(email As String) As String
            Return Membership.GetUserNameByEmail(email)
        End Function

    End Class

End Namespace
