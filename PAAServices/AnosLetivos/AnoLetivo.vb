' Lists the school years from the Basico database and stores one keyed by its starting year. Save
' writes the row with an upsert and then reads the Id back by year, so the returned object carries
' the database Id whether the row was inserted or updated.
Namespace AnosLetivos

    ''' <summary>A school year: AnoLetivoInteiro is its first year (2023), AnoLetivoTexto its label ("2023/24").</summary>
    <Serializable>
    Public Class AnoLetivo
        Public Property Id As Integer
        Public Property AnoLetivoInteiro As Integer
        Public Property AnoLetivoTexto As String
    End Class

    ''' <summary>The school years (table AnoLetivo).</summary>
    Public Class AnoLetivoService

        Public Shared Function [Get]() As List(Of AnoLetivo)
            ' No filter, so every stored year comes back, earliest starting year first.
            Return SQL.Q(BdItem.Basico, "SELECT Id, AnoLetivoInteiro, AnoLetivoTexto FROM AnoLetivo ORDER BY AnoLetivoInteiro", SQL.EmptyParam()).
                Rows.Cast(Of DataRow).Select(Function(r) New AnoLetivo With {
                    .Id = CInt(r("Id")), .AnoLetivoInteiro = CInt(r("AnoLetivoInteiro")), .AnoLetivoTexto = CStr(r("AnoLetivoTexto"))}).ToList()
        End Function

        ''' <summary>Stores the year (one per AnoLetivoInteiro), with who saved it; returns it with its Id.</summary>
        Public Shared Function Save(a As AnoLetivo, utilizador As String) As AnoLetivo
            ' The upsert relies on a unique key on AnoLetivoInteiro, so saving an existing year
            ' overwrites its label and change stamp instead of adding a row; a Nothing label is
            ' stored as "".
            SQL.X(BdItem.Basico, "INSERT INTO AnoLetivo (AnoLetivoInteiro, AnoLetivoTexto, AlteradoPor, AlteradoEm) VALUES (@ano, @texto, @por, NOW()) " &
                                 "ON DUPLICATE KEY UPDATE AnoLetivoTexto = VALUES(AnoLetivoTexto), AlteradoPor = VALUES(AlteradoPor), AlteradoEm = VALUES(AlteradoEm)",
                  New SqlParameter("@ano", a.AnoLetivoInteiro), New SqlParameter("@texto", If(a.AnoLetivoTexto, "")), New SqlParameter("@por", utilizador))
            ' The Id is looked up by year rather than taken from the insert, because the update
            ' path of the upsert creates no new row.
            a.Id = CInt(SQL.S(BdItem.Basico, "SELECT Id FROM AnoLetivo WHERE AnoLetivoInteiro = @ano", New SqlParameter("@ano", a.AnoLetivoInteiro)))
            Return a
        End Function

    End Class

End Namespace
