' Stand-in for the maker's InovarDiretor API (InovarDiretorApi.TokenManager): the tokens with which
' InovarDiretor hands a signed-in user over. It calls no outside host and accepts only the tokens it
' issued itself (Issue, for a test or a try), kept in memory while the program runs.
Imports System.Collections.Concurrent

Namespace InovarDiretorApi

    Public NotInheritable Class TokenManager

        ''' <summary>Who a token stands for: the user's id and the NIF of the school.</summary>
        Public Class DiretorIdentityToken
            Public Property IdUser As Integer
            Public Property NifEscola As String
        End Class

        Private Shared ReadOnly Emitidos As New ConcurrentDictionary(Of String, DiretorIdentityToken)

        Private Sub New()
        End Sub

        Public Shared Function Issue(idUser As Integer, nifEscola As String) As String
            Dim token = Guid.NewGuid().ToString("N")
            Emitidos(token) = New DiretorIdentityToken With {.IdUser = idUser, .NifEscola = nifEscola}
            Return token
        End Function

        ''' <summary>Who the token stands for, or Nothing when this stand-in did not issue it. With consumir the token is used up.</summary>
        Public Shared Function ValidateToken(token As String, consumir As Boolean) As DiretorIdentityToken
            Dim identidade As DiretorIdentityToken = Nothing
            If token Is Nothing Then Return Nothing
            If consumir Then
                Emitidos.TryRemove(token, identidade)
            Else
                Emitidos.TryGetValue(token, identidade)
            End If
            Return identidade
        End Function

    End Class

End Namespace
