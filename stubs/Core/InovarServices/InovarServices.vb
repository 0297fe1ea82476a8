' Stand-in for the maker's sign-in services InovarServices: the Membership look-up by id and the
' InovarDiretor access list. Plain, over this installation's own stores; no outside host.
Imports System.Data.SqlClient
Imports System.Web.Security
Imports InovarMais.Core
Imports InovarMais.Core.Shared

Namespace InovarServices

    Public NotInheritable Class InovarMembership

        Private Sub New()
        End Sub

        ''' <summary>The Membership user with this id (ProviderUserKey), or Nothing.</summary>
        Public Shared Function GetUser(id As Integer) As MembershipUser
            Return Membership.GetUser(CObj(id), False)
        End Function

    End Class

End Namespace

Namespace InovarServices.InovarDiretor

    ''' <summary>
    ''' Who may enter through InovarDiretor: the users listed in the table AcessoDiretor (IdUtilizador) of the
    ''' database of BdItem.Diretor, where the school's director grants that access.
    ''' </summary>
    Public NotInheritable Class InovarDiretorService

        Private Shared tabelaCriada As Boolean

        Private Sub New()
        End Sub

        Public Shared Function PodeAceder(idUser As Integer) As Boolean
            If Not tabelaCriada Then
                SQL.X(BdItem.Diretor, "CREATE TABLE IF NOT EXISTS AcessoDiretor (IdUtilizador INT NOT NULL PRIMARY KEY, ConcedidoEm DATETIME NOT NULL)")
                tabelaCriada = True
            End If
            Return CInt(SQL.S(BdItem.Diretor, "SELECT COUNT(*) FROM AcessoDiretor WHERE IdUtilizador = @id", New SqlParameter("@id", idUser))) > 0
        End Function

    End Class

End Namespace
