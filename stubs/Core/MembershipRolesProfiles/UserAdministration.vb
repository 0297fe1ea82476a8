' Stand-in for the maker's library MembershipRolesProfiles: direct edits of the Membership user store
' (the table of MariaDbMembershipProvider).
Imports System.Web.Security

Namespace MembershipRolesProfiles

    Public Class UserAdministration

        Private ReadOnly store As UtilizadoresStore
        Private ReadOnly applicationName As String
        Private ReadOnly formato As MembershipPasswordFormat

        ''' <param name="passwordFormat">The MembershipPasswordFormat new passwords are kept in (1 = Hashed).</param>
        Public Sub New(connectionString As String, applicationName As String, passwordFormat As Integer)
            store = New UtilizadoresStore(connectionString)
            Me.applicationName = applicationName
            formato = CType(passwordFormat, MembershipPasswordFormat)
        End Sub

        ''' <summary>Sets the user's password without asking for the old one.</summary>
        Public Sub ChangePassword(userName As String, newPassword As String)
            store.MudarPassword(applicationName, userName, newPassword, formato)
        End Sub

        ''' <summary>Renames the user's login.</summary>
        Public Sub ChangeLogin(oldLogin As String, newLogin As String)
            store.Executar("UPDATE MembershipUtilizador SET UserName = @p0 WHERE ApplicationName = @p1 AND UserName = @p2", newLogin, applicationName, oldLogin)
        End Sub

    End Class

End Namespace
