' Reads the InovarDiretor arguments from the request context and turns a "tk" token into identity
' data through InovarDiretorApi.TokenManager. GetTokenInfo's result feeds IsValidToken, which only
' checks that the result is not Nothing. Mensagens holds the Portuguese texts for these access
' cases.
Imports Gizmox.WebGUI.Common.Interfaces

Public Class InovarDiretorHelper

    Public Shared Function IsFromDiretor(context As IContext) As Boolean
        ' Any non-empty "fromdiretor" value counts as true.
        Return context.Arguments("fromdiretor") <> ""
    End Function

    ''' <summary>
    ''' Detecta se o utilizador foi autenticado por login combinado, ou seja, se fez Login já dentro do InovarDiretor
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Function LoggedFromDiretor(context As IContext) As Boolean
        Return context.Arguments("tk") <> ""
    End Function

    Public Shared Function GetTokenFromDiretor(context As IContext) As String
        Return context.Arguments("tk")
    End Function

    Public Shared Function IsValidToken(tokenInfo As InovarDiretorApi.TokenManager.DiretorIdentityToken) As Boolean
        Return tokenInfo IsNot Nothing
    End Function

    Public Shared Function GetTokenInfo(token As String) As InovarDiretorApi.TokenManager.DiretorIdentityToken
        ' A blank or whitespace-only token is never sent to ValidateToken and yields Nothing, so
        ' IsValidToken returns False for it.
        Return If(String.IsNullOrWhiteSpace(token), Nothing, InovarDiretorApi.TokenManager.ValidateToken(token, False))
    End Function

    Public Class Mensagens

        Public Shared SemPermissaoParaAcederInovarDiretor As String = $"Este utilizador não tem permissão para aceder ao InovarDiretor.{Environment.NewLine}O acesso a essa aplicação é dado pelo diretor da unidade orgânica."
        Public Shared InformacaoLoginInovarDiretor As String = "Para iniciar sessão no InovarDiretor, por favor autentique-se aqui, no InovarAlunos."

    End Class


End Class
