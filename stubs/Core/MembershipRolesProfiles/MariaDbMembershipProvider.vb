' Stand-in for the ASP.NET Membership user store (SqlMembershipProvider's SQL Server database): a
' MembershipProvider over MariaDB, part of the maker's library MembershipRolesProfiles.
Imports System.Collections.Specialized
Imports System.Configuration
Imports System.Configuration.Provider
Imports System.Web.Security

Namespace MembershipRolesProfiles

    ''' <summary>
    ''' The Membership provider named in configuration, e.g.
    ''' &lt;add name="MariaDbMembershipProvider" type="MembershipRolesProfiles.MariaDbMembershipProvider, InovarMais.Core"
    ''' connectionStringName="Utilizadores" applicationName="/" /&gt;.
    ''' Its users live in the table MembershipUtilizador (created on first use); ProviderUserKey is the Integer id.
    ''' </summary>
    Public Class MariaDbMembershipProvider
        Inherits MembershipProvider

        Private store As UtilizadoresStore
        Private formato As MembershipPasswordFormat = MembershipPasswordFormat.Hashed

        Public Overrides Property ApplicationName As String = "/"

        Public Overrides Sub Initialize(name As String, config As NameValueCollection)
            MyBase.Initialize(name, config)
            Dim nomeCs = config("connectionStringName")
            Dim cs = If(String.IsNullOrEmpty(nomeCs), Nothing, ConfigurationManager.ConnectionStrings(nomeCs))
            If cs Is Nothing Then Throw New ProviderException("The connection string '" & nomeCs & "' of the membership provider is not configured.")
            store = New UtilizadoresStore(cs.ConnectionString)
            If Not String.IsNullOrEmpty(config("applicationName")) Then ApplicationName = config("applicationName")
            ' Only "Clear" is read from passwordFormat, so "Encrypted" stays Hashed, and the other
            ' policy attributes that SqlMembershipProvider reads from configuration are ignored.
            If String.Equals(config("passwordFormat"), "Clear", StringComparison.OrdinalIgnoreCase) Then formato = MembershipPasswordFormat.Clear
        End Sub

        Public Overrides Function ValidateUser(username As String, password As String) As Boolean
            If Not store.PasswordCerta(ApplicationName, username, password) Then Return False
            store.Executar("UPDATE MembershipUtilizador SET LastLoginDate = NOW() WHERE ApplicationName = @p0 AND UserName = @p1", ApplicationName, username)
            Return True
        End Function

        Public Overrides Function CreateUser(username As String, password As String, email As String, passwordQuestion As String, passwordAnswer As String,
                                             isApproved As Boolean, providerUserKey As Object, ByRef status As MembershipCreateStatus) As MembershipUser
            ' SqlMembershipProvider takes a Guid key, but here any given key is refused, and no
            ' password length or strength check is made before the insert.
            If providerUserKey IsNot Nothing Then
                ' The id is the table's own auto increment.
                status = MembershipCreateStatus.InvalidProviderUserKey
                Return Nothing
            End If
            If GetUser(username, False) IsNot Nothing Then
                status = MembershipCreateStatus.DuplicateUserName
                Return Nothing
            End If
            Dim id = store.Inserir(ApplicationName, username, email, password, formato, isApproved)
            status = MembershipCreateStatus.Success
            Return GetUser(CObj(id), False)
        End Function

        ''' <summary>
        ''' userIsOnline is ignored here, while SqlMembershipProvider then updates the user's last
        ''' activity date.
        ''' </summary>
        Public Overrides Function GetUser(username As String, userIsOnline As Boolean) As MembershipUser
            Return Primeiro(store.Consultar(SelectUtilizador & "WHERE ApplicationName = @p0 AND UserName = @p1", ApplicationName, username))
        End Function

        Public Overrides Function GetUser(providerUserKey As Object, userIsOnline As Boolean) As MembershipUser
            Return Primeiro(store.Consultar(SelectUtilizador & "WHERE ApplicationName = @p0 AND Id = @p1", ApplicationName, CInt(providerUserKey)))
        End Function

        Public Overrides Function GetUserNameByEmail(email As String) As String
            Dim dt = store.Consultar("SELECT UserName FROM MembershipUtilizador WHERE ApplicationName = @p0 AND Email = @p1 ORDER BY Id LIMIT 1", ApplicationName, email)
            Return If(dt.Rows.Count = 0, Nothing, CStr(dt.Rows(0)(0)))
        End Function

        Public Overrides Function FindUsersByEmail(emailToMatch As String, pageIndex As Integer, pageSize As Integer, ByRef totalRecords As Integer) As MembershipUserCollection
            ' This is an exact match, whereas SqlMembershipProvider matches with LIKE, so %
            ' wildcards have no effect here.
            Return Pagina("WHERE ApplicationName = @p0 AND Email = @p1 ", pageIndex, pageSize, totalRecords, ApplicationName, emailToMatch)
        End Function

        Public Overrides Function GetAllUsers(pageIndex As Integer, pageSize As Integer, ByRef totalRecords As Integer) As MembershipUserCollection
            Return Pagina("WHERE ApplicationName = @p0 ", pageIndex, pageSize, totalRecords, ApplicationName)
        End Function

        ''' <summary>Stores the user's e-mail and approval.</summary>
        Public Overrides Sub UpdateUser(user As MembershipUser)
            ' The comment and the dates of the MembershipUser are not stored, unlike in
            ' SqlMembershipProvider.
            store.Executar("UPDATE MembershipUtilizador SET Email = @p0, IsApproved = @p1 WHERE ApplicationName = @p2 AND Id = @p3",
                           user.Email, user.IsApproved, ApplicationName, CInt(user.ProviderUserKey))
        End Sub

        ''' <summary>
        ''' deleteAllRelatedData is ignored, and only the user's row is removed.
        ''' </summary>
        Public Overrides Function DeleteUser(username As String, deleteAllRelatedData As Boolean) As Boolean
            Return store.Executar("DELETE FROM MembershipUtilizador WHERE ApplicationName = @p0 AND UserName = @p1", ApplicationName, username) > 0
        End Function

        Public Overrides Function ChangePassword(username As String, oldPassword As String, newPassword As String) As Boolean
            If Not store.PasswordCerta(ApplicationName, username, oldPassword) Then Return False
            Return store.MudarPassword(ApplicationName, username, newPassword, formato)
        End Function

        Public Overrides ReadOnly Property PasswordFormat As MembershipPasswordFormat
            Get
                Return formato
            End Get
        End Property

        Public Overrides ReadOnly Property EnablePasswordRetrieval As Boolean
            Get
                Return False
            End Get
        End Property

        ''' <summary>
        ''' SqlMembershipProvider allows reset and requires unique e-mail by default, while these
        ''' fixed values ignore any configuration.
        ''' </summary>
        Public Overrides ReadOnly Property EnablePasswordReset As Boolean
            Get
                Return False
            End Get
        End Property

        Public Overrides ReadOnly Property RequiresQuestionAndAnswer As Boolean
            Get
                Return False
            End Get
        End Property

        Public Overrides ReadOnly Property RequiresUniqueEmail As Boolean
            Get
                Return False
            End Get
        End Property

        ' The store sets no password policy and no lockout of its own.
        Public Overrides ReadOnly Property MaxInvalidPasswordAttempts As Integer
            Get
                Return Integer.MaxValue
            End Get
        End Property

        Public Overrides ReadOnly Property PasswordAttemptWindow As Integer
            Get
                Return 0
            End Get
        End Property

        Public Overrides ReadOnly Property MinRequiredPasswordLength As Integer
            Get
                ' SqlMembershipProvider's defaults are a length of 7 and one non-alphanumeric
                ' character.
                Return 0
            End Get
        End Property

        Public Overrides ReadOnly Property MinRequiredNonAlphanumericCharacters As Integer
            Get
                Return 0
            End Get
        End Property

        Public Overrides ReadOnly Property PasswordStrengthRegularExpression As String
            Get
                Return ""
            End Get
        End Property

        ' Members the MembershipProvider base forces that the application never calls.
        Public Overrides Function ChangePasswordQuestionAndAnswer(username As String, password As String, newPasswordQuestion As String, newPasswordAnswer As String) As Boolean
            Throw New NotSupportedException()
        End Function

        Public Overrides Function GetPassword(username As String, answer As String) As String
            Throw New NotSupportedException()
        End Function

        Public Overrides Function ResetPassword(username As String, answer As String) As String
            Throw New NotSupportedException()
        End Function

        Public Overrides Function UnlockUser(userName As String) As Boolean
            Throw New NotSupportedException()
        End Function

        Public Overrides Function GetNumberOfUsersOnline() As Integer
            Throw New NotSupportedException()
        End Function

        Public Overrides Function FindUsersByName(usernameToMatch As String, pageIndex As Integer, pageSize As Integer, ByRef totalRecords As Integer) As MembershipUserCollection
            Throw New NotSupportedException()
        End Function

        Private Const SelectUtilizador As String =
            "SELECT Id, UserName, Email, IsApproved, CreationDate, LastLoginDate, LastPasswordChangedDate FROM MembershipUtilizador "

        Private Function Pagina(filtro As String, pageIndex As Integer, pageSize As Integer, ByRef totalRecords As Integer, ParamArray p() As Object) As MembershipUserCollection
            totalRecords = CInt(store.Consultar("SELECT COUNT(*) FROM MembershipUtilizador " & filtro, p).Rows(0)(0))
            Dim dt = store.Consultar(SelectUtilizador & filtro & "ORDER BY UserName LIMIT " & pageSize & " OFFSET " & (CLng(pageIndex) * pageSize), p)
            Dim utilizadores As New MembershipUserCollection()
            For Each r As DataRow In dt.Rows
                utilizadores.Add(Utilizador(r))
            Next
            Return utilizadores
        End Function

        Private Function Primeiro(dt As DataTable) As MembershipUser
            Return If(dt.Rows.Count = 0, Nothing, Utilizador(dt.Rows(0)))
        End Function

        Private Function Utilizador(r As DataRow) As MembershipUser
            Dim ultimoLogin = CDate(r("LastLoginDate"))
            ' The last activity date equals the last login date, and the user is never locked out.
            Return New MembershipUser(Name, CStr(r("UserName")), CInt(r("Id")), If(r.IsNull("Email"), Nothing, CStr(r("Email"))), Nothing, Nothing,
                                      CBool(r("IsApproved")), False, CDate(r("CreationDate")), ultimoLogin, ultimoLogin,
                                      CDate(r("LastPasswordChangedDate")), Date.MinValue)
        End Function

    End Class

End Namespace
