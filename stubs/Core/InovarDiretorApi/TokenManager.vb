' Stand-in for the maker's InovarDiretor API (InovarDiretorApi.TokenManager): the tokens with which
' InovarDiretor hands a signed-in user over. It calls no outside host and accepts only the tokens it
' issued itself (Issue, for a test or a try), kept in the table TokenDiretor of the database of
' BdItem.Diretor, so that the web host accepts a token that another process issued on the same database.
Imports System.Data.SqlClient
Imports InovarMais.Core
Imports InovarMais.Core.Shared

Namespace InovarDiretorApi

    Public NotInheritable Class TokenManager

        ''' <summary>Who a token stands for: the user's id and the NIF of the school.</summary>
        Public Class DiretorIdentityToken
            Public Property IdUser As Integer
            Public Property NifEscola As String
        End Class

        Private Sub New()
        End Sub

        Public Shared Function Issue(idUser As Integer, nifEscola As String) As String
            CriarTabela()
            Dim token = Guid.NewGuid().ToString("N")
            SQL.X(BdItem.Diretor, "INSERT INTO TokenDiretor (Token, IdUser, NifEscola) VALUES (@token, @id, @nif)",
                  New SqlParameter("@token", token), New SqlParameter("@id", idUser), New SqlParameter("@nif", If(nifEscola, "")))
            Return token
        End Function

        ''' <summary>Who the token stands for, or Nothing when this stand-in did not issue it. With consumir the token is used up.</summary>
        Public Shared Function ValidateToken(token As String, consumir As Boolean) As DiretorIdentityToken
            If token Is Nothing Then Return Nothing
            CriarTabela()
            Dim dt = SQL.Q(BdItem.Diretor, "SELECT IdUser, NifEscola FROM TokenDiretor WHERE Token = @token", New SqlParameter("@token", token))
            If dt.Rows.Count = 0 Then Return Nothing
            If consumir Then SQL.X(BdItem.Diretor, "DELETE FROM TokenDiretor WHERE Token = @token", New SqlParameter("@token", token))
            Return New DiretorIdentityToken With {.IdUser = CInt(dt.Rows(0)("IdUser")), .NifEscola = CStr(dt.Rows(0)("NifEscola"))}
        End Function

        Private Shared Sub CriarTabela()
            SQL.X(BdItem.Diretor, "CREATE TABLE IF NOT EXISTS TokenDiretor (Token VARCHAR(32) NOT NULL PRIMARY KEY, IdUser INT NOT NULL, NifEscola VARCHAR(20) NOT NULL)")
        End Sub

    End Class

End Namespace
