' Holds teams and stores them in two tables: Equipa for the team itself, and EquipaUtilizador with
' one row per member. Reads go through Le, which loads the teams and then their members with the
' same filter. Save writes the team and rewrites its member rows. RestoreEquipasAnoAnterior uses
' Get and Save to copy one year's teams into the next.
Namespace Equipas

    ''' <summary>A team of users (lUtilizadores: user ids) of a school year.</summary>
    <Serializable>
    Public Class Equipa
        Public Property Id As Integer
        Public Property Nome As String = ""
        Public Property AnoLetivo As Integer
        Public Property Ativo As Boolean
        ''' <summary>
        ''' Starts empty so a new team needs no list set up. Save also replaces Nothing with an
        ''' empty list.
        ''' </summary>
        Public Property lUtilizadores As New List(Of Integer)
    End Class

    ''' <summary>The teams (table Equipa) and their members (table EquipaUtilizador).</summary>
    Public Class EquipasService

        Public Shared Function [Get](anoLetivo As Integer) As List(Of Equipa)
            Return Le("WHERE Equipa.AnoLetivo = @ano", New SqlParameter("@ano", anoLetivo))
        End Function

        Public Shared Function GetByIds(ids As List(Of Integer)) As List(Of Equipa)
            ' An empty list returns at once, since IN () is not valid SQL.
            If ids.Count = 0 Then Return New List(Of Equipa)
            ' Duplicates are dropped before numbering. Ids 4, 4, 9 give @id0 = 4 and @id1 = 9, and
            ' the filter becomes IN (@id0, @id1).
            Dim p = ids.Distinct().Select(Function(id, i) New SqlParameter("@id" & i, id)).ToArray()
            Return Le("WHERE Equipa.Id IN (" & String.Join(", ", p.Select(Function(x) x.ParameterName)) & ")", p)
        End Function

        ''' <summary>Inserts (Id 0) or updates the team and replaces its members; returns it with its Id.</summary>
        Public Shared Function Save(e As Equipa) As Equipa
            Dim p = {New SqlParameter("@id", e.Id), New SqlParameter("@ano", e.AnoLetivo), New SqlParameter("@nome", If(e.Nome, "")), New SqlParameter("@ativo", e.Ativo)}
            If e.Id = 0 Then
                ' An Id of 0 marks a new team. LAST_INSERT_ID in the same batch reads the new key
                ' back, and it is stored in e so the member rows below use it.
                e.Id = CInt(SQL.S(BdItem.Basico, "INSERT INTO Equipa (AnoLetivo, Nome, Ativo) VALUES (@ano, @nome, @ativo); SELECT LAST_INSERT_ID()", p))
            Else
                SQL.X(BdItem.Basico, "UPDATE Equipa SET AnoLetivo = @ano, Nome = @nome, Ativo = @ativo WHERE Id = @id", p)
                ' The members of an existing team are deleted and then inserted again from the
                ' list, so the list fully replaces them.
                SQL.X(BdItem.Basico, "DELETE FROM EquipaUtilizador WHERE IdEquipa = @id", New SqlParameter("@id", e.Id))
            End If
            If e.lUtilizadores Is Nothing Then e.lUtilizadores = New List(Of Integer)
            ' Distinct keeps a repeated user id from producing two member rows.
            For Each u In e.lUtilizadores.Distinct()
                SQL.X(BdItem.Basico, "INSERT INTO EquipaUtilizador (IdEquipa, IdUtilizador) VALUES (@id, @utilizador)",
                      New SqlParameter("@id", e.Id), New SqlParameter("@utilizador", u))
            Next
            Return e
        End Function

        Public Shared Sub Delete(e As Equipa)
            ' Member rows go first, so no EquipaUtilizador row is left pointing at a removed team.
            SQL.X(BdItem.Basico, "DELETE FROM EquipaUtilizador WHERE IdEquipa = @id", New SqlParameter("@id", e.Id))
            SQL.X(BdItem.Basico, "DELETE FROM Equipa WHERE Id = @id", New SqlParameter("@id", e.Id))
        End Sub

        ''' <summary>Copies the previous year's teams, with their members, except those whose name the year already has.</summary>
        Public Shared Sub RestoreEquipasAnoAnterior(anoLetivo As Integer)
            ' Names are compared trimmed and upper-cased, so " Equipa A" and "EQUIPA A" count as
            ' the same team and the older one is skipped.
            Dim existentes = [Get](anoLetivo).Select(Function(x) x.Nome.Trim().ToUpper()).ToList()
            For Each e In [Get](anoLetivo - 1).Where(Function(x) Not existentes.Contains(x.Nome.Trim().ToUpper()))
                ' The copy has Id 0, so Save inserts a new team for the new year with the old
                ' members.
                Save(New Equipa With {.AnoLetivo = anoLetivo, .Nome = e.Nome, .Ativo = e.Ativo, .lUtilizadores = e.lUtilizadores})
            Next
        End Sub

        Private Shared Function Le(filtro As String, ParamArray p() As SqlParameter) As List(Of Equipa)
            Dim equipas = SQL.Q(BdItem.Basico, "SELECT * FROM Equipa " & filtro & " ORDER BY Nome, Id", p).Rows.Cast(Of DataRow).Select(
                Function(r) New Equipa With {.Id = CInt(r("Id")), .AnoLetivo = CInt(r("AnoLetivo")), .Nome = CStr(r("Nome")), .Ativo = CBool(r("Ativo"))}).ToList()
            If equipas.Count = 0 Then Return equipas
            ' The join with Equipa lets the same filter, which names Equipa columns, select the
            ' members of exactly the teams read above.
            Dim membros = SQL.Q(BdItem.Basico, "SELECT eu.IdEquipa, eu.IdUtilizador FROM EquipaUtilizador eu INNER JOIN Equipa ON Equipa.Id = eu.IdEquipa " & filtro, p).
                Rows.Cast(Of DataRow).ToLookup(Function(r) CInt(r("IdEquipa")), Function(r) CInt(r("IdUtilizador")))
            ' A team with no member rows gets an empty list, since a lookup returns an empty
            ' sequence for a missing key.
            equipas.ForEach(Sub(e) e.lUtilizadores = membros(e.Id).ToList())
            Return equipas
        End Function

    End Class

End Namespace
