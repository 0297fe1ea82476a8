' Stand-in for Visual WebGUI (Gizmox.WebGUI.Common.Interfaces): the request context of a session and the
' events that the browser sends to a control.
Namespace Gizmox.WebGUI.Common.Interfaces

    ''' <summary>The context of the running application: its start arguments and the web context.</summary>
    Public Interface IContext
        ''' <summary>The start arguments (the URL query arguments); "" for a name that is absent.</summary>
        ReadOnly Property Arguments As Gizmox.WebGUI.Hosting.ContextArguments
        ReadOnly Property HttpContext As System.Web.HttpContext
        ReadOnly Property Server As System.Web.HttpServerUtility
        Sub Redirect(url As String)
    End Interface

    ''' <summary>An event sent by the browser: its type and named values.</summary>
    Public Interface IEvent
        ReadOnly Property Type As String
        Default ReadOnly Property Item(name As String) As String
    End Interface

End Namespace
