' Stand-in for the maker's library InovarMais.Core: the SQL helper, over MariaDB through MySqlConnector.
Imports System.Configuration
Imports System.Data.SqlClient
Imports InovarMais.Core.Shared
Imports MySqlConnector

Namespace InovarMais.Core

    ''' <summary>
    ''' Runs SQL against the database of a BdItem. A connection string set with SetConnectionString wins;
    ''' otherwise the one configured under the BdItem's name is used. The SqlParameters that callers pass
    ''' are copied by name and value.
    ''' </summary>
    Public Class SQL

        Private Shared ReadOnly ConnectionStrings As New Concurrent.ConcurrentDictionary(Of BdItem, String)

        ''' <summary>SQL Server's "SELECT TOP(n) …", which MariaDB runs as "SELECT … LIMIT n".</summary>
        Private Shared ReadOnly SelectTop As New Text.RegularExpressions.Regex("^\s*SELECT\s+TOP\s*\(\s*(\d+)\s*\)\s+(.*?)\s*;?\s*$",
            Text.RegularExpressions.RegexOptions.IgnoreCase Or Text.RegularExpressions.RegexOptions.Singleline)

        Public Shared Sub SetConnectionString(db As BdItem, connectionString As String)
            If String.IsNullOrEmpty(connectionString) Then
                Dim removed As String = Nothing
                ConnectionStrings.TryRemove(db, removed)
            Else
                ConnectionStrings(db) = connectionString
            End If
        End Sub

        Public Shared Function GetConnectionString(db As BdItem) As String
            Dim cs As String = Nothing
            If ConnectionStrings.TryGetValue(db, cs) Then Return cs
            Dim configured = ConfigurationManager.ConnectionStrings(db.ToString())
            Return If(configured Is Nothing, Nothing, configured.ConnectionString)
        End Function

        Public Shared Function EmptyParam() As SqlParameter()
            Return New SqlParameter() {}
        End Function

        ''' <summary>Runs a query and returns its rows.</summary>
        Public Shared Function Q(db As BdItem, sql As String, ParamArray p() As SqlParameter) As DataTable
            Using cn = Open(db), cmd = Command(cn, sql, p), reader = cmd.ExecuteReader()
                Dim dt As New DataTable()
                dt.Load(reader)
                Return dt
            End Using
        End Function

        ''' <summary>Runs a statement and returns the number of rows it changed.</summary>
        Public Shared Function X(db As BdItem, sql As String, ParamArray p() As SqlParameter) As Integer
            Using cn = Open(db), cmd = Command(cn, sql, p)
                Return cmd.ExecuteNonQuery()
            End Using
        End Function

        ''' <summary>Runs a statement and returns the first column of its first row (Nothing when there is none).</summary>
        Public Shared Function S(db As BdItem, sql As String, ParamArray p() As SqlParameter) As Object
            Using cn = Open(db), cmd = Command(cn, sql, p)
                Dim value = cmd.ExecuteScalar()
                Return If(TypeOf value Is DBNull, Nothing, value)
            End Using
        End Function

        Private Shared Function Open(db As BdItem) As MySqlConnection
            Dim cs = GetConnectionString(db)
            If String.IsNullOrEmpty(cs) Then
                Throw New InvalidOperationException("No connection string for the database " & db.ToString())
            End If
            Dim cn As New MySqlConnection(cs)
            cn.Open()
            Return cn
        End Function

        Private Shared Function Command(cn As MySqlConnection, sql As String, p() As SqlParameter) As MySqlCommand
            Dim top = SelectTop.Match(sql)
            If top.Success Then sql = "SELECT " & top.Groups(2).Value & " LIMIT " & top.Groups(1).Value
            Dim cmd As New MySqlCommand(sql, cn)
            If p IsNot Nothing Then
                For Each param In p
                    If param Is Nothing Then Continue For
                    Dim name = param.ParameterName
                    If Not name.StartsWith("@") Then name = "@" & name
                    cmd.Parameters.AddWithValue(name, If(param.Value, DBNull.Value))
                Next
            End If
            Return cmd
        End Function

    End Class

End Namespace
