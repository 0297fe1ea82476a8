Imports System.Web.Security
Imports Gizmox.WebGUI.Hosting
Imports PAAServices.Utilizadores

''' <summary>
''' Starts CalneVex as a desktop program: the web context first, then the application's own start
''' (Global.asax's Application_Start), then the logon and main forms named in the configuration.
''' Arguments name=value reach the forms as Context.Arguments, like a URL's query.
''' "criar-gestor LOGIN PASSWORD" instead creates a user with the Gestor profile in the user store.
''' </summary>
Module Program

    <STAThread>
    Function Main(args As String()) As Integer
        DesktopHost.Initialize(args)
        Dim app As New Global_asax()
        app.Application_Start(app, EventArgs.Empty)
        If args.Length = 3 AndAlso args(0) = "criar-gestor" Then Return CriarGestor(args(1), args(2))
        DesktopHost.Run(args)
        Return 0
    End Function

    Private Function CriarGestor(login As String, password As String) As Integer
        Dim estado As MembershipCreateStatus
        Dim user = Membership.CreateUser(login, password, Nothing, Nothing, Nothing, True, estado)
        If user Is Nothing Then
            Console.Error.WriteLine("O utilizador não foi criado: " & estado.ToString())
            Return 1
        End If
        PerfisUtilizadores.Update(New PerfilUtilizador With {.IDUtilizador = CStr(user.ProviderUserKey), .Perfis = {Perfil.Gestor}.ToList(), .DataAlteracao = Now})
        Console.WriteLine("Gestor " & login & " criado.")
        Return 0
    End Function

End Module
