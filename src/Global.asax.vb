' Configures and guards the web application through its lifecycle hooks. At startup it registers a
' connection string for each database, runs the update and migration steps, moves tables out of
' non-dbo schemas, sets the TLS protocol and loads the application. For each request it clears a
' session whose cached pairing with another entry no longer matches. Before a session-aware
' handler runs, it signs the user out and redirects to the login page when a live forms ticket has
' no matching session marker.
Imports System.Reflection
Imports System.Web
Imports System.Web.Security
Imports System.Web.SessionState
Imports InovarMais.Core
Imports InovarMais.Core.Ext
Imports InovarMais.Core.Extensions.Data
Imports InovarMais.Core.Web.Style

Public Class Global_asax
    Inherits System.Web.HttpApplication

    ''' <summary>
    ''' Triggers migrations to update database from C#
    ''' </summary>
    Private Sub ActualizaBasesDados()

        Dim migrationsResult0 As PAAServices.Data.Updates.State = PAAServices.Data.Updates.Update_0.Run
        Dim migrationsResult1 As PAAServices.Data.Updates.State = PAAServices.Data.Updates.Update_1.Run
        Dim migrationsResult2 As PAAServices.Data.Updates.State = PAAServices.Data.Updates.Update_2.Run
        Dim migrationsResult3 As PAAServices.Data.Updates.State = PAAServices.Data.Updates.Update_3.Run
        Dim migrationsResult4 As PAAServices.Data.Updates.State = PAAServices.Data.Updates.Update_4.Run

        PAAServices.Migrations.Run()

    End Sub

    Private Sub SetConnectionString()
        SQL.SetConnectionString(InovarMais.Core.Shared.BdItem.Imagens, InovarDal.SubSonicHelper.ConnString.SubsonicProviderHelpers.Imagens)
        SQL.SetConnectionString(InovarMais.Core.Shared.BdItem.Basico, InovarDal.SubSonicHelper.ConnString.SubsonicProviderHelpers.Basico)
        SQL.SetConnectionString(InovarMais.Core.Shared.BdItem.Profissional, InovarDal.SubSonicHelper.ConnString.SubsonicProviderHelpers.Profissional)
        SQL.SetConnectionString(InovarMais.Core.Shared.BdItem.Recorrente, InovarDal.SubSonicHelper.ConnString.SubsonicProviderHelpers.Recorrente)
        SQL.SetConnectionString(InovarMais.Core.Shared.BdItem.EFA, InovarDal.SubSonicHelper.ConnString.SubsonicProviderHelpers.Efa)
        SQL.SetConnectionString(InovarMais.Core.Shared.BdItem.Ident, InovarDal.SubSonicHelper.ConnString.SubsonicProviderHelpers.Ident)
        SQL.SetConnectionString(InovarMais.Core.Shared.BdItem.Utilizadores, InovarDal.SubSonicHelper.ConnString.SubsonicProviderHelpers.BuildConnectionUtilizadores)
    End Sub

    Public Sub Application_Start(ByVal sender As Object, ByVal e As EventArgs)
        Styler.EnableWith(Assembly.GetExecutingAssembly)

        ' Connection strings must be registered first, because the update steps and
        ' AlterTablesSchema query the databases through SQL.
        SetConnectionString()
        ActualizaBasesDados()
        AlterTablesSchema()
        SetupTLS()
        AplicacaoLoader.Load()

    End Sub

    Private Sub SetupTLS()
        Try
            ' If the runtime rejects this combined value, the handler falls back to TLS 1.2 alone,
            ' and a failure of that fallback is ignored so startup continues.
            System.Net.ServicePointManager.SecurityProtocol = DirectCast(12288 Or 3072, System.Net.SecurityProtocolType) ' TLS 1.3 or TLS 1.2
        Catch ex As Exception
            Try
                System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls12
            Catch
            End Try
        End Try
    End Sub

    Public Sub Session_Start(ByVal sender As Object, ByVal e As EventArgs)

    End Sub

    Public Sub Session_End(ByVal sender As Object, ByVal e As EventArgs)

    End Sub

    Public Sub Application_BeginRequest(ByVal sender As Object, ByVal e As EventArgs)

    End Sub

    Public Sub Application_AuthenticateRequest(ByVal sender As Object, ByVal e As EventArgs)

    End Sub

    Protected Sub Application_AcquireRequestState(sender As Object, e As EventArgs)
        ' Runs in AcquireRequestState, the point at which the request's session has been loaded
        ' and can be read.
        GarantirSincronismoEntreSessaoUtilizador()
    End Sub

    Private Sub GarantirSincronismoEntreSessaoUtilizador()
        If (HttpContext.Current Is Nothing) Then
            Exit Sub
        End If

        Dim session As HttpSessionState = HttpContext.Current.Session
        Dim cache As System.Web.Caching.Cache = HttpContext.Current.Cache
        If (session IsNot Nothing) Then
            If (cache IsNot Nothing) Then
                ' The cache holds a two-way pairing: the SessionID maps to a value, and that value
                ' should map back to the same SessionID. For example, if cache("abc") = "u1" but
                ' cache("u1") = "xyz", session "abc" has been superseded and is cleared.
                If (cache(session.SessionID) IsNot Nothing) Then
                    Dim valor1 = cache(session.SessionID)
                    If (cache(valor1) <> session.SessionID) Then

                        session.Clear()

                        cache.Remove("SessionEvicted " & session.SessionID)
                        ' Leaves an "SessionEvicted <id>" marker with a one-minute sliding expiry,
                        ' so the eviction can be detected for a short time afterwards.
                        cache.Insert("SessionEvicted " & session.SessionID, True, Nothing, System.Web.Caching.Cache.NoAbsoluteExpiration, TimeSpan.FromMinutes(1))

                    End If
                End If
            End If
        End If

    End Sub

    Public Sub Application_PreRequestHandlerExecute(ByVal sender As Object, ByVal e As EventArgs)
        SignOutIfSessionExpiredButAuthorizationDidnt()

        System.Web.HttpContext.Current.Application("Telerik.Web.UI.Key") = "YOUR_TELERIK_WEB_UI_KEY"
    End Sub

    Private Sub SignOutIfSessionExpiredButAuthorizationDidnt()
        Dim current = System.Web.HttpContext.Current
        If TypeOf current.Handler Is IRequiresSessionState OrElse TypeOf current.Handler Is IReadOnlySessionState Then
            Dim c = Request.Cookies(FormsAuthentication.FormsCookieName)
            ' A cookie whose ticket has not expired, together with a session that lacks
            ' "MyUserLoggedOff", leads to a sign-out. Passing True to Redirect ends the request at
            ' that point.
            If Not c Is Nothing AndAlso Not FormsAuthentication.Decrypt(c.Value).Expired AndAlso Session("MyUserLoggedOff") Is Nothing Then
                FormsAuthentication.SignOut()
                Response.Redirect(FormsAuthentication.LoginUrl, True)
            End If
        End If
    End Sub

    Public Sub Application_Error(ByVal sender As Object, ByVal e As EventArgs)

    End Sub

    Public Sub Application_End(ByVal sender As Object, ByVal e As EventArgs)

    End Sub

    Public Sub AlterTablesSchema()
        Try
            ' The schema work runs only when a "trunca" login exists in the Ident database. First
            ' it sets that database user's default schema to dbo, so that new objects land in dbo.
            If SQL.Q(InovarMais.Core.Shared.BdItem.Ident, "SELECT id FROM [user] WHERE login='trunca'").Rows.Count > 0 Then
                SQL.X(InovarMais.Core.Shared.BdItem.Ident, "ALTER USER trunca WITH DEFAULT_SCHEMA = dbo;", SQL.EmptyParam)
            Else
                Exit Sub
            End If

            ' Lists every table outside dbo. Each table's owner is then changed to dbo, and any
            ' exception is swallowed so that startup is not blocked.
            Dim dt As DataTable = SQL.Q(InovarMais.Core.Shared.BdItem.Ident, "SELECT t.name FROM sys.tables AS t INNER JOIN sys.schemas AS s ON t.[schema_id] = s.[schema_id] WHERE s.name <> 'dbo'", SQL.EmptyParam)
            If dt.Rows.Count = 0 Then Exit Sub

            For Each row As DataRow In dt.Rows
                AlterarSchema(row.Try("name"), InovarMais.Core.Shared.BdItem.Ident)
            Next
        Catch ex As Exception

        End Try
    End Sub

    Public Sub AlterarSchema(table As String, bdI As InovarMais.Core.Shared.BdItem)
        Dim schemaName As String = GetSchema(table, bdI)
        ' An empty owner means no matching object was found, so the table is skipped.
        If schemaName <> "" Then
            Try
                ' The table name is qualified with its current owner, for example "trunca.Alunos".
                ' A failure for one table is ignored, so the loop in AlterTablesSchema goes on to
                ' the next table.
                SQL.X(bdI, "EXEC sp_changeobjectowner @table, 'dbo'",
                        New System.Data.SqlClient.SqlParameter("@table", (schemaName + "." + table)))
            Catch
            End Try
        End If
    End Sub

    Public Function GetSchema(table As String, bdI As InovarMais.Core.Shared.BdItem) As String
        Dim result As String
        Dim p As New System.Data.SqlClient.SqlParameter("@table", table)

        ' Reads the owner of the object with this name through User_Name(uid) in sysObjects, and
        ' takes the first cell of the result.
        Using dt As DataTable = SQL.Q(bdI, "Select User_Name(uid) sschema from sysObjects where Object_Name(id) = @table", p)
            result = dt.FirstCell(Of String)("")
        End Using

        Return result
    End Function

End Class
