Imports System.IO
Imports System.Reflection
Imports System.Text

''' <summary>
''' Brings the database up to the schema: runs the embedded Schema/*.sql files in file-name
''' order. Every statement in them is idempotent (CREATE TABLE IF NOT EXISTS, ... IF NOT EXISTS),
''' so this runs at every start, on an empty database too.
''' </summary>
Public Class Migrations

    Private Const Pasta As String = ".Schema."

    Public Shared Sub Run()
        For Each ficheiro In Ficheiros()
            RunScript(ficheiro)
        Next
    End Sub

    ''' <summary>The schema files (their names, e.g. "00_infra.sql"), in name order.</summary>
    Friend Shared Function Ficheiros() As List(Of String)
        Return GetType(Migrations).Assembly.GetManifestResourceNames().
            Where(Function(n) n.Contains(Pasta) AndAlso n.EndsWith(".sql", StringComparison.OrdinalIgnoreCase)).
            Select(Function(n) n.Substring(n.IndexOf(Pasta) + Pasta.Length)).
            OrderBy(Function(n) n, StringComparer.Ordinal).
            ToList()
    End Function

    ''' <summary>Runs each statement of one schema file, in order.</summary>
    Friend Shared Sub RunScript(ficheiro As String)
        For Each instrucao In Instrucoes(LeFicheiro(ficheiro))
            SQL.X(BdItem.Basico, instrucao)
        Next
    End Sub

    Private Shared Function LeFicheiro(ficheiro As String) As String
        Dim asm As Assembly = GetType(Migrations).Assembly
        Dim nome = asm.GetManifestResourceNames().First(Function(n) n.EndsWith(Pasta & ficheiro, StringComparison.OrdinalIgnoreCase))
        Using s = asm.GetManifestResourceStream(nome), r As New StreamReader(s, Encoding.UTF8)
            Return r.ReadToEnd()
        End Using
    End Function

    ''' <summary>
    ''' Splits a file into statements at each ';' outside quotes; lines starting with "--" are
    ''' comments.
    ''' </summary>
    Private Shared Function Instrucoes(texto As String) As List(Of String)
        Dim semComentarios = String.Join(vbLf, texto.Replace(vbCr, "").Split(CChar(vbLf)).
                                              Where(Function(l) Not l.TrimStart().StartsWith("--")))
        Dim lista As New List(Of String)
        Dim atual As New StringBuilder()
        Dim aspa As Char = Nothing
        For Each c In semComentarios
            If aspa <> Nothing Then
                If c = aspa Then aspa = Nothing
            ElseIf c = "'"c OrElse c = """"c OrElse c = "`"c Then
                aspa = c
            ElseIf c = ";"c Then
                lista.Add(atual.ToString())
                atual.Clear()
                Continue For
            End If
            atual.Append(c)
        Next
        lista.Add(atual.ToString())
        Return lista.Select(Function(x) x.Trim()).Where(Function(x) x <> "").ToList()
    End Function

End Class
