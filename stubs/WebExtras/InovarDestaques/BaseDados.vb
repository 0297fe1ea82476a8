' Stand-in for the maker's library InovarDestaques: its access to the database named by a connection
' string (the login page's highlights and the school's logo), over MySqlConnector.
Imports MySqlConnector

Namespace InovarDestaques

    ''' <summary>Runs SQL with the values @p0, @p1, ... on the database of the connection string.</summary>
    Friend NotInheritable Class BaseDados

        Private Shared ReadOnly Criadas As New HashSet(Of String)

        Private Sub New()
        End Sub

        ''' <summary>Creates, once per database, the tables of the highlights (Destaque) and of the files (Ficheiros).</summary>
        Public Shared Sub CriarTabelas(cs As String)
            SyncLock Criadas
                If Criadas.Contains(cs) Then Return
                Executar(cs, "CREATE TABLE IF NOT EXISTS Destaque (AppId INT NOT NULL, Numero INT NOT NULL, Ativo TINYINT(1) NOT NULL DEFAULT 0, " &
                             "Titulo VARCHAR(200) NOT NULL DEFAULT '', Texto TEXT NOT NULL, AlteradoPor VARCHAR(200) NOT NULL DEFAULT '', " &
                             "AlteradoEm DATETIME NULL, PRIMARY KEY (AppId, Numero))")
                Executar(cs, "CREATE TABLE IF NOT EXISTS Ficheiros (Id INT NOT NULL AUTO_INCREMENT PRIMARY KEY, Nome VARCHAR(200) NOT NULL UNIQUE, " &
                             "Ficheiro LONGBLOB NULL, AlteradoPor VARCHAR(200) NOT NULL DEFAULT '', AlteradoEm DATETIME NULL)")
                Criadas.Add(cs)
            End SyncLock
        End Sub

        Public Shared Function Executar(cs As String, sql As String, ParamArray p() As Object) As Integer
            Using cn = Abrir(cs), cmd = Comando(cn, sql, p)
                Return cmd.ExecuteNonQuery()
            End Using
        End Function

        Public Shared Function Consultar(cs As String, sql As String, ParamArray p() As Object) As DataTable
            Using cn = Abrir(cs), cmd = Comando(cn, sql, p), reader = cmd.ExecuteReader()
                Dim dt As New DataTable()
                dt.Load(reader)
                Return dt
            End Using
        End Function

        Private Shared Function Abrir(cs As String) As MySqlConnection
            Dim cn As New MySqlConnection(cs)
            cn.Open()
            Return cn
        End Function

        Private Shared Function Comando(cn As MySqlConnection, sql As String, p() As Object) As MySqlCommand
            Dim cmd As New MySqlCommand(sql, cn)
            For i = 0 To p.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, If(p(i), DBNull.Value))
            Next
            Return cmd
        End Function

    End Class

End Namespace
