Imports Newtonsoft.Json

Namespace Estruturas

    ''' <summary>The structures (table Estrutura; Historico kept as a JSON list of lines).</summary>
    Public Class EstruturaService

        ''' <summary>The structures of every year.</summary>
        Public Shared Function [Get]() As List(Of Estrutura)
            Return Le("")
        End Function

        ''' <summary>The structures of a year, in their order.</summary>
        Public Shared Function [Get](anoLetivo As Integer) As List(Of Estrutura)
            Return Le("WHERE AnoLetivo = @ano", New SqlParameter("@ano", anoLetivo))
        End Function

        ''' <summary>The structure with this id, or Nothing.</summary>
        Public Shared Function GetById(id As Integer) As Estrutura
            Return Le("WHERE Id = @id", New SqlParameter("@id", id)).FirstOrDefault()
        End Function

        ''' <summary>The structures of a year by Id.</summary>
        Public Shared Function Hash(anoLetivo As Integer) As Dictionary(Of Integer, Estrutura)
            Return [Get](anoLetivo).ToDictionary(Function(x) x.Id)
        End Function

        ''' <summary>Inserts (Id 0) or updates the structure; returns it with its Id.</summary>
        Public Shared Function Save(e As Estrutura) As Estrutura
            Dim p = {New SqlParameter("@id", e.Id), New SqlParameter("@ano", e.AnoLetivo), New SqlParameter("@nome", If(e.Nome, "")),
                     New SqlParameter("@ordem", e.Ordem), New SqlParameter("@validador", e.IDUtilizador),
                     New SqlParameter("@coordenador", e.IDUtilizadorCoordenador),
                     New SqlParameter("@historico", JsonConvert.SerializeObject(If(e.Historico, New List(Of String))))}
            If e.Id = 0 Then
                e.Id = CInt(SQL.S(BdItem.Basico, "INSERT INTO Estrutura (AnoLetivo, Nome, Ordem, IdUtilizador, IdUtilizadorCoordenador, Historico) " &
                                                 "VALUES (@ano, @nome, @ordem, @validador, @coordenador, @historico); SELECT LAST_INSERT_ID()", p))
            Else
                SQL.X(BdItem.Basico, "UPDATE Estrutura SET AnoLetivo = @ano, Nome = @nome, Ordem = @ordem, IdUtilizador = @validador, " &
                                     "IdUtilizadorCoordenador = @coordenador, Historico = @historico WHERE Id = @id", p)
            End If
            Return e
        End Function

        ''' <summary>Deletes the structure (the caller logs the deletion, made by utilizador).</summary>
        Public Shared Sub Delete(e As Estrutura, utilizador As String)
            SQL.X(BdItem.Basico, "DELETE FROM Estrutura WHERE Id = @id", New SqlParameter("@id", e.Id))
        End Sub

        ''' <summary>
        ''' True while an activity's answer names the structure (the proposal's question
        ''' Proposta.Estrutura, whose chosen options are structure ids; table Resposta).
        ''' </summary>
        Public Shared Function VerificaEstruturaEmUso(e As Estrutura) As Boolean
            Return CInt(SQL.S(BdItem.Basico, "SELECT COUNT(*) FROM Resposta WHERE IdPergunta = @pergunta AND IdOpcao = @id",
                              New SqlParameter("@pergunta", Questionarios.Proposta.Estrutura), New SqlParameter("@id", CStr(e.Id)))) > 0
        End Function

        ''' <summary>
        ''' Copies the previous year's structures (name, validator, coordinator, order) into the
        ''' year, except those whose name the year already has, and logs the recovery under msgLog.
        ''' </summary>
        Public Shared Sub RecoverEstruturasAnoAnterior(anoLetivo As Integer, msgLog As String, utilizador As String)
            Dim existentes = [Get](anoLetivo).Select(Function(x) x.Nome.Trim().ToUpper()).ToList()
            Dim copiadas As New List(Of String)
            For Each e In [Get](anoLetivo - 1).Where(Function(x) Not existentes.Contains(x.Nome.Trim().ToUpper()))
                Save(New Estrutura With {.AnoLetivo = anoLetivo, .Nome = e.Nome, .IDUtilizador = e.IDUtilizador,
                                         .IDUtilizadorCoordenador = e.IDUtilizadorCoordenador, .Ordem = e.Ordem})
                copiadas.Add(e.Nome)
            Next
            Log.LogService.Save(New Log.Log(msgLog, Now, utilizador,
                                            copiadas.Count & " estrutura(s) recuperada(s) do ano letivo anterior a " & Now.ToString("dd/MM/yyyy") &
                                            " por " & utilizador & If(copiadas.Count > 0, ": " & String.Join(", ", copiadas), "") & "."))
        End Sub

        Private Shared Function Le(filtro As String, ParamArray p() As SqlParameter) As List(Of Estrutura)
            Return SQL.Q(BdItem.Basico, "SELECT * FROM Estrutura " & filtro & " ORDER BY AnoLetivo, Ordem, Id", p).Rows.Cast(Of DataRow).Select(
                Function(r) New Estrutura With {
                    .Id = CInt(r("Id")), .AnoLetivo = CInt(r("AnoLetivo")), .Nome = CStr(r("Nome")), .Ordem = CInt(r("Ordem")),
                    .IDUtilizador = CInt(r("IdUtilizador")), .IDUtilizadorCoordenador = CInt(r("IdUtilizadorCoordenador")),
                    .Historico = If(TypeOf r("Historico") Is DBNull, New List(Of String), JsonConvert.DeserializeObject(Of List(Of String))(CStr(r("Historico"))))}).ToList()
        End Function

    End Class

End Namespace
