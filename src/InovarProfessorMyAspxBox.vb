' Hosts an ASP page inside a WebGUI box and turns the page's client events into actions on the
' server. Token events and logout notices are passed to the two delegates its owner assigns. The
' navigation and logout events are handled here, by redirecting or by tearing down the user's
' session state.
Imports Gizmox.WebGUI.Common.Interfaces
Imports Gizmox.WebGUI.Forms
Imports Gizmox.WebGUI.Forms.Hosts
Imports InovarMais.Core.Bus
Imports System.Web
Imports System.Web.Security
Friend Class InovarProfessorMyAspxBox
    Inherits AspPageBox
    Private _passaToken As Action(Of String)

    Public Property passaToken() As Action(Of String)
        Get
            Return _passaToken
        End Get
        Set(ByVal value As Action(Of String))
            _passaToken = value
        End Set
    End Property

    Private _logOutMade As Action

    Public Property logOutMade() As Action
        Get
            Return _logOutMade
        End Get
        Set(ByVal value As Action)
            _logOutMade = value
        End Set
    End Property

    ''' <summary>
    ''' Event types are matched by exact string. The owner must assign passaToken and logOutMade
    ''' before the page can raise "goToken" or "LogoutMade", since both delegates are invoked
    ''' directly.
    ''' </summary>
    Protected Overrides Sub FireEvent(ByVal objEvent As IEvent)

        If objEvent.Type = "goToken" Then
            Dim token As String = objEvent("Token")
            Me.passaToken.Invoke(token)
        End If
        If objEvent.Type = "LogoutMade" Then
            Me.logOutMade.Invoke()
        End If

        If objEvent.Type = "goToAlunos" Then
            RedirectToInicial()
            Return
        End If

        If objEvent.Type = "logOutAlunos" Then
            Logout()
            Return
        End If

    End Sub

    Private Sub RedirectToInicial()
        Dim url As String = Utils.GetBaseURL()
        ' Guarantees a single separator, so a base URL ending in "app" or in "app/" both give
        ' "app/Inicial.Wgx".
        If Not url.EndsWith("/") Then url &= "/"
        Dim redirectPage As String = url & "Inicial.Wgx"
        Me.Context.Redirect(redirectPage)

    End Sub


    ''' <summary>
    ''' Clears the cache entries keyed by user name and by session ID, and the bus registrations for
    ''' the session, before signing out and emptying the session. It then sets the logged-off flag
    ''' in the session.
    ''' </summary>
    Friend Sub Logout()
        System.Web.HttpContext.Current.Cache.Remove(UserSession.Get().Nome)
        Dim oHttpContext As System.Web.HttpContext = System.Web.HttpContext.Current
        oHttpContext.Cache.Remove(Me.Session.SessionID)
        WeakReferenceBus.Instance().ClearFor(Me.Session.SessionID)
        Me.Session.IsLoggedOn = False
        FormsAuthentication.SignOut()
        System.Web.HttpContext.Current.Session.Contents.RemoveAll()
        System.Web.HttpContext.Current.Session.Contents.Abandon()
        System.Web.HttpContext.Current.Session.Clear()
        System.Web.HttpContext.Current.Session.Abandon()
        'inserir a flag que iremos verificar no cache
        System.Web.HttpContext.Current.Session("MyUserLoggedOff") = True
        Me.Context.Arguments.Clear()

    End Sub


End Class
