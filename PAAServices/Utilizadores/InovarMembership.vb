Imports System.Web.Security

Namespace Utilizadores

    ''' <summary>The ASP.NET Membership store (the provider named in configuration), as the app uses it.</summary>
    Public Class InovarMembership

        ''' <summary>The id the app gives every right to: the supplier's supervisor account.</summary>
        Friend Const IdSupervisor As Integer = 5

        ''' <summary>A user by login (a String) or by id (the ProviderUserKey); Nothing when there is none.</summary>
        Public Shared Function GetUser(user As Object) As MembershipUser
            If TypeOf user Is String Then Return Membership.GetUser(CStr(user), False)
            Return Membership.GetUser(user, False)
        End Function

        Public Shared Function GetAllUsers() As MembershipUserCollection
            Return Membership.GetAllUsers()
        End Function

        ''' <summary>Deletes the user with this id from the store, with its profiles.</summary>
        Public Shared Sub DeleteUser(idUtilizador As Object)
            Dim u = GetUser(idUtilizador)
            If u Is Nothing Then Return
            Membership.DeleteUser(u.UserName, True)
            PerfisUtilizadores.Delete(CInt(u.ProviderUserKey))
        End Sub

        ''' <summary>True for a valid login of the supplier's supervisor account (the user with id 5).</summary>
        Public Shared Function UserIsSupervisorInovar(login As String, password As String) As Boolean
            If Not Membership.ValidateUser(login, password) Then Return False
            Dim u = GetUser(login)
            Return u IsNot Nothing AndAlso CInt(u.ProviderUserKey) = IdSupervisor
        End Function

    End Class

End Namespace
