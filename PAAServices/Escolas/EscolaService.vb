Namespace Escolas

    ''' <summary>The schools of the grouping (table Escola); a school is in use while classes belong to it.</summary>
    Public Class EscolaService

        Public Shared Function [Get]() As List(Of Escola)
            Return Le("SELECT * FROM Escola ORDER BY Nome, Id")
        End Function

        ''' <summary>The school the user coordinates; an empty school (Id 0) when none.</summary>
        Public Shared Function GetEscolaCoordenador(idUtilizador As Integer) As Escola
            Return If(Le("SELECT * FROM Escola WHERE IdCoordenador = @id ORDER BY Id LIMIT 1", New SqlParameter("@id", idUtilizador)).FirstOrDefault(),
                      New Escola)
        End Function

        ''' <summary>Inserts (Id 0) or updates the school; returns it with its Id.</summary>
        Public Shared Function Save(e As Escola) As Escola
            Dim p = {New SqlParameter("@id", e.Id), New SqlParameter("@nome", If(e.Nome, "")), New SqlParameter("@sigla", If(e.Sigla, "")),
                     New SqlParameter("@inativa", e.Inativa), New SqlParameter("@coordenador", e.idCoordenador)}
            If e.Id = 0 Then
                e.Id = CInt(SQL.S(BdItem.Basico, "INSERT INTO Escola (Nome, Sigla, Inativa, IdCoordenador) VALUES (@nome, @sigla, @inativa, @coordenador); SELECT LAST_INSERT_ID()", p))
            Else
                SQL.X(BdItem.Basico, "UPDATE Escola SET Nome = @nome, Sigla = @sigla, Inativa = @inativa, IdCoordenador = @coordenador WHERE Id = @id", p)
            End If
            Return e
        End Function

        Public Shared Sub Delete(e As Escola)
            SQL.X(BdItem.Basico, "DELETE FROM Escola WHERE Id = @id", New SqlParameter("@id", e.Id))
        End Sub

        ''' <summary>True while classes belong to the school.</summary>
        Public Shared Function VerificaEscolaEmUso(e As Escola) As Boolean
            Return CInt(SQL.S(BdItem.Basico, "SELECT COUNT(*) FROM Turma WHERE IdEscola = @id", New SqlParameter("@id", e.Id))) > 0
        End Function

        ''' <summary>Moves the classes of one school to another.</summary>
        Public Shared Sub UpdateEscolaEmUsoPara(idEscolaAntiga As Integer, idEscolaNova As Integer)
            SQL.X(BdItem.Basico, "UPDATE Turma SET IdEscola = @nova WHERE IdEscola = @antiga",
                  New SqlParameter("@nova", idEscolaNova), New SqlParameter("@antiga", idEscolaAntiga))
        End Sub

        Private Shared Function Le(sqlText As String, ParamArray p() As SqlParameter) As List(Of Escola)
            Return SQL.Q(BdItem.Basico, sqlText, p).Rows.Cast(Of DataRow).Select(Function(r) DeLinha(r)).ToList()
        End Function

        Friend Shared Function DeLinha(r As DataRow) As Escola
            Return New Escola With {.Id = CInt(r("Id")), .Nome = CStr(r("Nome")), .Sigla = CStr(r("Sigla")),
                                    .Inativa = CBool(r("Inativa")), .idCoordenador = CInt(r("IdCoordenador"))}
        End Function

    End Class

    ''' <summary>The grouping's data (table InfoAgrupamento, one row).</summary>
    Public Class InfoAgrupamentoService

        ''' <summary>The grouping's data; empty fields when none is stored.</summary>
        Public Shared Function [Get]() As InfoAgrupamento
            Dim dt = SQL.Q(BdItem.Basico, "SELECT Nome, Morada, Telefone, Telemovel, Fax FROM InfoAgrupamento ORDER BY Id LIMIT 1", SQL.EmptyParam())
            If dt.Rows.Count = 0 Then Return New InfoAgrupamento
            Dim r = dt.Rows(0)
            Return New InfoAgrupamento With {.Nome = CStr(r("Nome")), .Morada = CStr(r("Morada")), .Telefone = CStr(r("Telefone")),
                                             .Telemovel = CStr(r("Telemovel")), .Fax = CStr(r("Fax"))}
        End Function

    End Class

End Namespace
