Imports System.Web.Security
Imports Gizmox.WebGUI.Hosting
Imports InovarMais.Core
Imports InovarMais.Core.Shared
Imports PAAServices.Utilizadores

' The forms and the web context live on one thread: the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Starts the program as its desktop start does, on the test database, and drives its forms.</summary>
Public Module TestApp

    ''' <summary>The tables of the outside stores (user store, highlights ...), made once a process: emptied, not dropped.</summary>
    Private ReadOnly TabelasExternas As String() = {"MembershipUtilizador", "LigacaoAuto", "AcessoDiretor", "ModeloPersistido", "Destaque", "Ficheiros"}

    ''' <summary>Empties the test database: the program's tables dropped, the outside stores' emptied.</summary>
    Public Sub ResetDatabase()
        Dim tabelas = SQL.Q(BdItem.Basico, "SELECT table_name AS t FROM information_schema.tables WHERE table_schema = DATABASE()")
        For Each r As DataRow In tabelas.Rows
            Dim t = CStr(r("t"))
            SQL.X(BdItem.Basico, If(TabelasExternas.Contains(t, StringComparer.OrdinalIgnoreCase), "TRUNCATE TABLE `", "DROP TABLE `") & t & "`")
        Next
        ' The program keeps the users' names in memory: a database emptied under it is read anew.
        UserNameCache.ClearHashUtilizadores()
    End Sub

    ''' <summary>What start/ does before it shows the forms: the web context, then Application_Start.</summary>
    Public Sub StartProgram()
        ' The tests' application domain has no entry assembly, so Mono's System.Web cannot take the
        ' program's own configuration file: marked as a hosted application, it reads Web.config beside it.
        AppDomain.CurrentDomain.SetData(".:!MonoAspNetHostedApp!:.", "yes")
        DesktopHost.Initialize()
        Dim app As New Global_asax()
        app.Application_Start(app, EventArgs.Empty)
    End Sub

    ''' <summary>An empty database, the program started, and a user with these profiles (none: no profile record).</summary>
    Public Function FreshProgramWithUser(login As String, password As String, ParamArray perfis As Perfil()) As Integer
        StartProgram()
        ResetDatabase()
        StartProgram()
        Return CreateUser(login, password, perfis)
    End Function

    Public Function CreateUser(login As String, password As String, ParamArray perfis As Perfil()) As Integer
        Dim user = Membership.CreateUser(login, password)
        Dim id = CInt(user.ProviderUserKey)
        If perfis.Length > 0 Then
            PerfisUtilizadores.Update(New PerfilUtilizador With {.IDUtilizador = CStr(id), .Perfis = perfis.ToList(), .DataAlteracao = Now})
        End If
        Return id
    End Function

    ''' <summary>Opens the login form (its Load runs), types the login and password and clicks Entrar.</summary>
    Public Function Login(utilizador As String, password As String, Optional mainForm As Type = Nothing) As DesktopHost
        Dim host = DesktopHost.Start(GetType(NewLogin), mainForm)
        Dim form = host.CurrentForm
        Find(Of Gizmox.WebGUI.Forms.TextBox)(form, "txtLogin").Text = utilizador
        Find(Of Gizmox.WebGUI.Forms.TextBox)(form, "txtPassword").Text = password
        Find(Of Gizmox.WebGUI.Forms.Button)(form, "btEntrar").PerformClick()
        host.DoEvents()
        Return host
    End Function

    Public Function Find(Of T As Class)(parent As System.Windows.Forms.Control, name As String) As T
        Dim found = parent.Controls.Find(name, True)
        Assert.True(found.Length > 0, "no control " & name)
        Return TryCast(found(0), T)
    End Function

    ''' <summary>The texts of the message boxes (MyMsg) still open.</summary>
    Public Function Messages(host As DesktopHost) As List(Of String)
        Return host.OpenForms.OfType(Of MyOwnMessageBox)().
            Select(Function(f) Find(Of Gizmox.WebGUI.Forms.TextBox)(f, "txtMsg").Text).ToList()
    End Function

End Module
