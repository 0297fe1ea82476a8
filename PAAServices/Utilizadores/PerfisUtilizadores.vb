' Stores users' profiles in two tables. Reads go through Le, which runs a header query and a
' profiles query with the same parameters and joins them in memory by user id. Update upserts the
' header row and then replaces the profile rows. A user whose profiles were all removed therefore
' keeps a header row with an empty list.
Namespace Utilizadores

    ''' <summary>
    ''' The users' profiles: PerfilUtilizador has a row for every user whose profiles were set
    ''' (also to none), PerfilUtilizadorPerfil the profiles granted.
    ''' </summary>
    Public Class PerfisUtilizadores

        ''' <summary>Every user whose profiles were set.</summary>
        Public Shared Function [Get]() As List(Of PerfilUtilizador)
            ' No parameters are passed, so both queries read every user.
            Return Le("SELECT IdUtilizador, DataAlteracao FROM PerfilUtilizador",
                      "SELECT IdUtilizador, IdPerfil FROM PerfilUtilizadorPerfil")
        End Function

        ''' <summary>One user's profiles; an empty list when none were set.</summary>
        Public Shared Function [Get](idUtilizador As Object) As PerfilUtilizador
            Dim id = CInt(idUtilizador)
            Dim lista = Le("SELECT IdUtilizador, DataAlteracao FROM PerfilUtilizador WHERE IdUtilizador = @id",
                           "SELECT IdUtilizador, IdPerfil FROM PerfilUtilizadorPerfil WHERE IdUtilizador = @id",
                           New SqlParameter("@id", id))
            ' A user without a header row gets a new object with an empty Perfis list and the
            ' default DataAlteracao.
            Return If(lista.FirstOrDefault(), New PerfilUtilizador With {.IDUtilizador = CStr(id)})
        End Function

        ''' <summary>Replaces one user's profiles; returns every user's profiles.</summary>
        Public Shared Function Update(p As PerfilUtilizador) As List(Of PerfilUtilizador)
            ' IDUtilizador must be numeric text, or CInt throws before anything is written.
            Dim id = CInt(p.IDUtilizador)
            ' The upsert keeps one header row per user and only moves its date.
            SQL.X(BdItem.Basico, "INSERT INTO PerfilUtilizador (IdUtilizador, DataAlteracao) VALUES (@id, @data) " &
                                 "ON DUPLICATE KEY UPDATE DataAlteracao = VALUES(DataAlteracao)",
                  New SqlParameter("@id", id), New SqlParameter("@data", p.DataAlteracao))
            SQL.X(BdItem.Basico, "DELETE FROM PerfilUtilizadorPerfil WHERE IdUtilizador = @id", New SqlParameter("@id", id))
            ' Duplicates are written once: {Gestor, Gestor, Consulta} inserts IDs 4 and 5.
            For Each perfil In p.Perfis.Select(Function(x) x.ID).Distinct()
                SQL.X(BdItem.Basico, "INSERT INTO PerfilUtilizadorPerfil (IdUtilizador, IdPerfil) VALUES (@id, @perfil)",
                      New SqlParameter("@id", id), New SqlParameter("@perfil", perfil))
            Next
            ' The whole table is read again, not only the user changed.
            Return [Get]()
        End Function

        ''' <summary>Forgets a user's profiles (the user was deleted).</summary>
        Friend Shared Sub Delete(idUtilizador As Integer)
            ' The profile rows go before the header row.
            SQL.X(BdItem.Basico, "DELETE FROM PerfilUtilizadorPerfil WHERE IdUtilizador = @id", New SqlParameter("@id", idUtilizador))
            SQL.X(BdItem.Basico, "DELETE FROM PerfilUtilizador WHERE IdUtilizador = @id", New SqlParameter("@id", idUtilizador))
        End Sub

        Private Shared Function Le(sqlUtilizadores As String, sqlPerfis As String, ParamArray p() As SqlParameter) As List(Of PerfilUtilizador)
            ' Perfil.Get gives Nothing for an id that is not one of the six profiles; those are
            ' dropped below.
            Dim perfis = SQL.Q(BdItem.Basico, sqlPerfis, p).Rows.Cast(Of DataRow).
                ToLookup(Function(r) CInt(r("IdUtilizador")), Function(r) Perfil.Get(CInt(r("IdPerfil"))))
            ' Only users with a header row are returned; profile rows without one are ignored.
            ' Each list is ordered by ID.
            Return SQL.Q(BdItem.Basico, sqlUtilizadores, p).Rows.Cast(Of DataRow).Select(
                Function(r) New PerfilUtilizador With {
                    .IDUtilizador = CStr(r("IdUtilizador")),
                    .DataAlteracao = CDate(r("DataAlteracao")),
                    .Perfis = perfis(CInt(r("IdUtilizador"))).Where(Function(x) x IsNot Nothing).
                              OrderBy(Function(x) x.ID).ToList()}).ToList()
        End Function

    End Class

End Namespace
