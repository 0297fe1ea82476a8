' Exercises application start and the login form through the shared test program. Each test starts
' from a fresh program and user, then calls Login, and checks the host's session, the current
' user's profiles and the messages shown. The licence test stores an expired demo licence before
' logging in, and then checks that the form disables login.
Imports PAAServices.Licenca
Imports PAAServices.Utilizadores
Imports InovarMais.Core.Shared

''' <summary>The start (Application_Start) and the login form, as a user meets them.</summary>
Public Class LoginTests

    <Fact>
    Public Sub StartRunsTwiceOnAnEmptyDatabase()
        ' The second and third starts follow a reset, so a start on a database that the first
        ' start already set up must complete without error.
        StartProgram()
        ResetDatabase()
        StartProgram()
        StartProgram()
        ' After the starts, the first update reports that nothing is left to do.
        Assert.Equal(PAAServices.Data.Updates.State.NothingToDo, PAAServices.Data.Updates.Update_0.Run())
        Assert.False(AppSession.temAluno)
        Assert.NotNull(AppSession.InfoEscola)
    End Sub

    <Fact>
    Public Sub GestorLogsInWithTheDemoLicence()
        FreshProgramWithUser("gestora", "Segredo#1", Perfil.Gestor)
        Dim host = Login("gestora", "Segredo#1")
        Assert.True(host.Session.IsLoggedOn)
        Assert.Contains(Perfil.Gestor, UserSession.Get().Perfis)
        ' A successful login stores the user's login in the cache under the session id.
        Assert.Equal("gestora", System.Web.HttpContext.Current.Cache(host.Session.SessionID))
    End Sub

    <Fact>
    Public Sub WrongPasswordIsRefused()
        FreshProgramWithUser("gestora", "Segredo#1", Perfil.Gestor)
        Dim host = Login("gestora", "outra")
        Assert.False(host.Session.IsLoggedOn)
        Assert.Contains("Login/Senha inválidos.", Messages(host))
    End Sub

    <Fact>
    Public Sub UserWithoutProfileIsRefused()
        FreshProgramWithUser("semperfil", "Segredo#1")
        Dim host = Login("semperfil", "Segredo#1")
        Assert.False(host.Session.IsLoggedOn)
        Assert.Contains(Messages(host), Function(m) m.Contains("Utilizador sem perfil associado"))
    End Sub

    <Fact>
    Public Sub TheFifthAccountLogsInWithItsOwnProfileOnly()
        FreshProgramWithUser("gestora", "Segredo#1", Perfil.Gestor)
        For Each nome In {"ana", "rui", "eva"}
            CreateUser(nome, "Segredo#1", Perfil.Proponente)
        Next
        CreateUser("consulta", "Segredo#1", Perfil.Consulta)
        Login("consulta", "Segredo#1")
        ' Only the Consulta profile, although the accounts created before it are Proponentes.
        Assert.Equal({Perfil.Consulta.ID}, UserSession.Get().Perfis.Select(Function(p) p.ID))
    End Sub

    <Fact>
    Public Sub ExpiredDemoLicenceDisablesTheLogin()
        FreshProgramWithUser("gestora", "Segredo#1", Perfil.Gestor)
        Dim versao = GetType(NewLogin).Assembly.GetName().Version.Major
        ' A demo licence that expired the day before, encrypted and stored with the running
        ' assembly's major version.
        Dim expirada As New LicenseWeb(0, Now.AddDays(-1), LicenseWeb.State.Demo, "", "Escola Demo", AppItem.CalneVex)
        Dim servico As New LicenseWebService
        servico.GravaLicenca(New Licenca With {.LicencaValue = expirada.Encrypt(), .Versao = versao})

        Dim host = Login("gestora", "Segredo#1")
        Dim form = host.CurrentForm
        ' The button's Tag is False when login is disabled.
        Assert.False(CBool(Find(Of Gizmox.WebGUI.Forms.Button)(form, "btEntrar").Tag))
        Assert.Equal("Aplicação não licenciada.", Find(Of Gizmox.WebGUI.Forms.Label)(form, "lblLicenca").Text)
        Assert.False(host.Session.IsLoggedOn)
        ' A Gestor is offered the school's data instead, to have the licence checked again.
        Assert.Contains(host.OpenForms, Function(f) TypeOf f Is JAtualizaDadosEscola)
    End Sub

End Class
