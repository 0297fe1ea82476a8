' Stand-in for the maker's library MembershipRolesProfiles: the ASP.NET Membership user store (the table
' MembershipUtilizador on MariaDB), shared by the provider and UserAdministration.
Imports System.Security.Cryptography
Imports System.Web.Security
Imports MySqlConnector

Namespace MembershipRolesProfiles

    ''' <summary>
    ''' The user table: one row per user and application; Id (numbered after the ids kept for the supplier) is the ProviderUserKey.
    ''' Passwords are kept as PBKDF2 hashes with a salt of their own (PasswordFormat Hashed), or as given (Clear).
    ''' </summary>
    Friend Class UtilizadoresStore

        Private Shared ReadOnly Criadas As New HashSet(Of String)

        ''' <summary>The last id that the program keeps for the supplier's own users.</summary>
        Private Const IdReservado As Integer = 5

        Private ReadOnly connectionString As String

        Public Sub New(connectionString As String)
            Me.connectionString = connectionString
            SyncLock Criadas
                If Criadas.Contains(connectionString) Then Return
                Executar("CREATE TABLE IF NOT EXISTS MembershipUtilizador (" &
                         "Id INT NOT NULL AUTO_INCREMENT PRIMARY KEY, " &
                         "ApplicationName VARCHAR(256) NOT NULL, " &
                         "UserName VARCHAR(256) NOT NULL, " &
                         "Email VARCHAR(256) NULL, " &
                         "Password VARCHAR(256) NOT NULL, " &
                         "PasswordSalt VARCHAR(64) NOT NULL, " &
                         "PasswordFormat INT NOT NULL, " &
                         "IsApproved TINYINT(1) NOT NULL DEFAULT 1, " &
                         "CreationDate DATETIME NOT NULL, " &
                         "LastLoginDate DATETIME NOT NULL, " &
                         "LastPasswordChangedDate DATETIME NOT NULL, " &
                         "UNIQUE KEY UX_MembershipUtilizador_Nome (ApplicationName, UserName))")
                Criadas.Add(connectionString)
            End SyncLock
        End Sub

        Public Function Executar(sql As String, ParamArray p() As Object) As Integer
            Using cn = Abrir(), cmd = Comando(cn, sql, p)
                Return cmd.ExecuteNonQuery()
            End Using
        End Function

        Public Function Consultar(sql As String, ParamArray p() As Object) As DataTable
            Using cn = Abrir(), cmd = Comando(cn, sql, p), reader = cmd.ExecuteReader()
                Dim dt As New DataTable()
                dt.Load(reader)
                Return dt
            End Using
        End Function

        ''' <summary>Adds a user and returns its id.</summary>
        Public Function Inserir(app As String, userName As String, email As String, password As String, formato As MembershipPasswordFormat, isApproved As Boolean) As Integer
            Dim sal = NovoSal()
            ' The ids up to IdReservado are the program's own (the supplier's supervisor is 5): a school's users come after them.
            Executar("INSERT INTO MembershipUtilizador (Id, ApplicationName, UserName, Email, Password, PasswordSalt, PasswordFormat, IsApproved, CreationDate, LastLoginDate, LastPasswordChangedDate) " &
                     "SELECT GREATEST(COALESCE(MAX(Id), 0), @p7) + 1, @p0, @p1, @p2, @p3, @p4, @p5, @p6, NOW(), NOW(), NOW() FROM MembershipUtilizador",
                     app, userName, email, Codificar(password, sal, formato), sal, CInt(formato), isApproved, IdReservado)
            Return CInt(Consultar("SELECT Id FROM MembershipUtilizador WHERE ApplicationName = @p0 AND UserName = @p1", app, userName).Rows(0)(0))
        End Function

        ''' <summary>True when the password is the user's (the user must exist and be approved).</summary>
        Public Function PasswordCerta(app As String, userName As String, password As String) As Boolean
            Dim dt = Consultar("SELECT Password, PasswordSalt, PasswordFormat FROM MembershipUtilizador WHERE ApplicationName = @p0 AND UserName = @p1 AND IsApproved = 1", app, userName)
            If dt.Rows.Count = 0 OrElse password Is Nothing Then Return False
            Dim r = dt.Rows(0)
            Return CStr(r("Password")) = Codificar(password, CStr(r("PasswordSalt")), CType(CInt(r("PasswordFormat")), MembershipPasswordFormat))
        End Function

        ''' <summary>Gives the user a new password (with a new salt), in the given format; True when the user exists.</summary>
        Public Function MudarPassword(app As String, userName As String, novaPassword As String, formato As MembershipPasswordFormat) As Boolean
            Dim sal = NovoSal()
            Return Executar("UPDATE MembershipUtilizador SET Password = @p0, PasswordSalt = @p1, PasswordFormat = @p2, LastPasswordChangedDate = NOW() " &
                            "WHERE ApplicationName = @p3 AND UserName = @p4",
                            Codificar(novaPassword, sal, formato), sal, CInt(formato), app, userName) > 0
        End Function

        Private Shared Function NovoSal() As String
            Dim sal(15) As Byte
            Using rng = RandomNumberGenerator.Create()
                rng.GetBytes(sal)
            End Using
            Return Convert.ToBase64String(sal)
        End Function

        Private Shared Function Codificar(password As String, sal As String, formato As MembershipPasswordFormat) As String
            If formato = MembershipPasswordFormat.Clear Then Return password
            Using pbkdf2 As New Rfc2898DeriveBytes(password, Convert.FromBase64String(sal), 10000)
                Return Convert.ToBase64String(pbkdf2.GetBytes(32))
            End Using
        End Function

        Private Function Abrir() As MySqlConnection
            Dim cn As New MySqlConnection(connectionString)
            cn.Open()
            Return cn
        End Function

        ''' <summary>A command whose values are the parameters @p0, @p1, ... in order.</summary>
        Private Shared Function Comando(cn As MySqlConnection, sql As String, p() As Object) As MySqlCommand
            Dim cmd As New MySqlCommand(sql, cn)
            For i = 0 To p.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, If(p(i), DBNull.Value))
            Next
            Return cmd
        End Function

    End Class

End Namespace
