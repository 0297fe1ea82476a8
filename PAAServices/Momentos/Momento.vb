Namespace Momentos

    ''' <summary>A period of a school year (1.º Período ...), with its dates; its Id is an activity's Periodo.</summary>
    <Serializable>
    Public Class Momento
        Public Property Id As Integer
        Public Property AnoLetivo As Integer
        Public Property Designacao As String = ""
        Public Property Inicio As Date
        Public Property Fim As Date
        Public Property Ativo As Boolean
    End Class

    ''' <summary>The periods of the school years (table Momento), in the order they were saved.</summary>
    Public Class MomentosService

        ''' <summary>The year's periods; empty when its calendar is not defined.</summary>
        Public Shared Function [Get](anoLetivo As Integer) As List(Of Momento)
            Return Le("SELECT * FROM Momento WHERE AnoLetivo = @ano ORDER BY Ordem, Id", New SqlParameter("@ano", anoLetivo))
        End Function

        ''' <summary>The period with this id; an empty one (Id 0) when there is none.</summary>
        Public Shared Function GetById(id As Integer) As Momento
            Return If(Le("SELECT * FROM Momento WHERE Id = @id", New SqlParameter("@id", id)).FirstOrDefault(), New Momento)
        End Function

        ''' <summary>Stores the year's list of periods, in its order: new ones (Id 0) are added, the others updated.</summary>
        Public Shared Sub Save(l As List(Of Momento))
            For i = 0 To l.Count - 1
                Dim m = l(i)
                Dim p = {New SqlParameter("@id", m.Id), New SqlParameter("@ano", m.AnoLetivo), New SqlParameter("@designacao", If(m.Designacao, "")),
                         New SqlParameter("@inicio", m.Inicio), New SqlParameter("@fim", m.Fim), New SqlParameter("@ativo", m.Ativo), New SqlParameter("@ordem", i + 1)}
                If m.Id = 0 Then
                    m.Id = CInt(SQL.S(BdItem.Basico, "INSERT INTO Momento (AnoLetivo, Designacao, Inicio, Fim, Ativo, Ordem) VALUES (@ano, @designacao, @inicio, @fim, @ativo, @ordem); SELECT LAST_INSERT_ID()", p))
                Else
                    SQL.X(BdItem.Basico, "UPDATE Momento SET AnoLetivo = @ano, Designacao = @designacao, Inicio = @inicio, Fim = @fim, Ativo = @ativo, Ordem = @ordem WHERE Id = @id", p)
                End If
            Next
        End Sub

        Private Shared Function Le(sqlText As String, ParamArray p() As SqlParameter) As List(Of Momento)
            Return SQL.Q(BdItem.Basico, sqlText, p).Rows.Cast(Of DataRow).Select(Function(r) New Momento With {
                .Id = CInt(r("Id")), .AnoLetivo = CInt(r("AnoLetivo")), .Designacao = CStr(r("Designacao")),
                .Inicio = CDate(r("Inicio")), .Fim = CDate(r("Fim")), .Ativo = CBool(r("Ativo"))}).ToList()
        End Function

    End Class

End Namespace
