' Stand-in for the maker's library i9.SingleSession.UI: one session per user, kept with the entries that
' the app's login writes to HttpContext.Current.Cache (the user's login under the session id, and the
' session id under the login), and the sign-in again of the user a session last had.
Imports System.Web
Imports System.Web.Caching
Imports Gizmox.WebGUI.Common.Interfaces
Imports Gizmox.WebGUI.Forms
Imports Gizmox.WebGUI.Hosting

Namespace i9.SingleSession.UI

    Public NotInheritable Class SingleSessionManager

        ''' <summary>The user a session had in the main form, and the address it came from.</summary>
        Private Class Registo
            Public IdUser As Integer
            Public Ip As String
        End Class

        Private Sub New()
        End Sub

        Private Shared Function Chave(sessionId As String) As String
            Return "i9.SingleSession " & sessionId
        End Function

        ''' <summary>
        ''' When the user signed in on this session has since signed in on another session, runs aoMudar (the
        ''' caller logs out) and returns True. Otherwise records the user of this session and returns False.
        ''' </summary>
        Public Shared Function CheckIfDiferentUserAndRedirect(context As IContext, session As DesktopSession, ip As String, idUser As Integer, aoMudar As Action) As Boolean
            Dim cache = context.HttpContext.Cache
            Dim login = TryCast(cache(session.SessionID), String)
            Dim sessaoDoUtilizador = If(login Is Nothing, Nothing, TryCast(cache(login), String))
            If sessaoDoUtilizador IsNot Nothing AndAlso sessaoDoUtilizador <> session.SessionID Then
                aoMudar()
                Return True
            End If
            cache.Insert(Chave(session.SessionID), New Registo With {.IdUser = idUser, .Ip = ip}, Nothing,
                         Cache.NoAbsoluteExpiration, TimeSpan.FromMinutes(context.HttpContext.Session.Timeout))
            Return False
        End Function

        ''' <summary>On the login page: when this session, from the same address, had a user in the main form, tries to sign that user in.</summary>
        Public Shared Sub CheckIfSingleSessionAndTryLogin(context As IContext, ip As String, tentarLogin As Action(Of Integer))
            Dim registo = TryCast(context.HttpContext.Cache(Chave(context.HttpContext.Session.SessionID)), Registo)
            If registo IsNot Nothing AndAlso registo.Ip = ip Then tentarLogin(registo.IdUser)
        End Sub

        ''' <summary>
        ''' False when this session is still the user's session (the user goes in without a password). Otherwise
        ''' fills in the user's login, clears the password, puts the cursor there and returns True.
        ''' </summary>
        Public Shared Function CheckShouldAskPassword(context As IContext, idUser As Integer, userName As String, txtLogin As TextBox, txtPassword As TextBox) As Boolean
            If String.Equals(TryCast(context.HttpContext.Cache(userName), String), context.HttpContext.Session.SessionID) Then Return False
            txtLogin.Text = userName
            txtPassword.Text = ""
            txtPassword.Focus()
            Return True
        End Function

    End Class

End Namespace
