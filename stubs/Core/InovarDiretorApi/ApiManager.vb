' Stand-in for the maker's InovarDiretor API (InovarDiretorApi.ApiManager): who calls the web API's
' director routes. It calls no outside host: the request's token (header "Authorization: Bearer <token>")
' counts only when TokenManager issued it.
Imports Nancy
Imports Nancy.Security

Namespace InovarDiretorApi

    Public NotInheritable Class ApiManager

        ''' <summary>The user the token stands for (UserName = the user's id), as Nancy sees it.</summary>
        Private Class DiretorUser
            Implements IUserIdentity

            Public Property UserName As String Implements IUserIdentity.UserName
            Public Property Claims As IEnumerable(Of String) = New List(Of String) Implements IUserIdentity.Claims
        End Class

        Private Sub New()
        End Sub

        ''' <summary>The user of the request's token, or Nothing when it carries none that TokenManager issued.</summary>
        Public Shared Function ValidateUserFromContext(context As NancyContext) As IUserIdentity
            Dim token = If(context.Request.Headers.Authorization, "")
            If token.StartsWith("Bearer ", StringComparison.OrdinalIgnoreCase) Then token = token.Substring(7)
            Dim info = TokenManager.ValidateToken(token.Trim(), False)
            If info Is Nothing Then Return Nothing
            Return New DiretorUser With {.UserName = CStr(info.IdUser)}
        End Function

    End Class

End Namespace
