Imports Owin

''' <summary>
''' OWIN start of the web API: the requests under api/ run through Nancy (see Web.config).
''' </summary>
Public Class Startup

    Public Sub Configuration(app As IAppBuilder)
        app.UseNancy()
    End Sub

End Class
