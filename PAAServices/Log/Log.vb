' Holds audit entries and stores them in the LogEntry table, one row per Save, to be read back by
' group key. GetByGroup builds one parameter per requested group, so any number of groups fit in a
' single IN query, and returns the entries by date.
Namespace Log

    ''' <summary>An audit entry: its group key (LogHelper.BuildKey(menu, action)), when, by whom, and its text (value).</summary>
    <Serializable>
    Public Class Log
        Public Property grupo As String
        Public Property data As Date
        Public Property utilizador As String
        Public Property value As String

        Public Sub New(grupo As String, data As Date, utilizador As String, texto As String)
            Me.grupo = grupo
            Me.data = data
            Me.utilizador = utilizador
            Me.value = texto
        End Sub
    End Class

    ''' <summary>The audit log (table LogEntry).</summary>
    Public Class LogService

        ''' <summary>
        ''' A Nothing user or text is stored as "", while grupo and data are stored as given.
        ''' </summary>
        Public Shared Sub Save(l As Log)
            SQL.X(BdItem.Basico, "INSERT INTO LogEntry (Grupo, Data, Utilizador, Texto) VALUES (@grupo, @data, @utilizador, @texto)",
                  New SqlParameter("@grupo", l.grupo), New SqlParameter("@data", l.data),
                  New SqlParameter("@utilizador", If(l.utilizador, "")), New SqlParameter("@texto", If(l.value, "")))
        End Sub

        ''' <summary>The entries of these groups.</summary>
        Public Shared Function GetByGroup(grupos As List(Of String)) As List(Of Log)
            ' An empty list returns at once, since "IN ()" would not be valid SQL.
            If grupos.Count = 0 Then Return New List(Of Log)
            ' Parameters are named by position, so two groups give "IN (@g0, @g1)".
            Dim p = grupos.Select(Function(g, i) New SqlParameter("@g" & i, g)).ToArray()
            ' Entries with the same Data come back in Id order.
            Return SQL.Q(BdItem.Basico, "SELECT Grupo, Data, Utilizador, Texto FROM LogEntry WHERE Grupo IN (" &
                                        String.Join(", ", p.Select(Function(x) x.ParameterName)) & ") ORDER BY Data, Id", p).
                Rows.Cast(Of DataRow).Select(Function(r) New Log(CStr(r("Grupo")), CDate(r("Data")), CStr(r("Utilizador")), CStr(r("Texto")))).ToList()
        End Function

    End Class

End Namespace
