' Reads and writes the Ficheiro table. Get loads a batch of files by id, Save inserts or updates
' one, and Delete removes a file after dropping its activity attachment links.
Imports PAAServices.Atividades

Namespace Ficheiros

    ''' <summary>Stored files (Ficheiro table).</summary>
    Public Class FicheiroService

        Public Shared Function [Get](ids As IEnumerable(Of Integer)) As List(Of Ficheiro)
            ' A null ids becomes empty and duplicates are dropped, so for example {3, 3, 5}
            ' queries two ids. With no ids it returns early, before any IN list is built.
            Dim lista = If(ids, Enumerable.Empty(Of Integer)).Distinct().ToList()
            If lista.Count = 0 Then Return New List(Of Ficheiro)
            Dim ps As New List(Of SqlParameter)
            ' VB evaluates arguments left to right, so ps.ToArray() runs after ListaParametros and
            ' passes whatever that call added to ps.
            Dim dt = Consulta("SELECT * FROM Ficheiro WHERE Id IN (" & ListaParametros("f", lista.Cast(Of Object), ps) & ") ORDER BY Id", ps.ToArray())
            Return (From r As DataRow In dt.Rows Select Le(r)).ToList()
        End Function

        Friend Shared Function Le(r As DataRow) As Ficheiro
            Return New Ficheiro With {.ID = Int(r, "Id"), .Nome = Str(r, "Nome"), .Descricao = Str(r, "Descricao"), .Conteudo = Bytes(r, "Conteudo")}
        End Function

        ''' <summary>Inserts (ID = 0) or updates a file; returns it with its ID.</summary>
        Public Shared Function Save(f As Ficheiro) As Ficheiro
            If f.ID = 0 Then
                ' An ID of 0 marks a new row. CriadoEm is set only here and is never updated.
                f.ID = Insere("INSERT INTO Ficheiro (Nome, Descricao, Conteudo, CriadoEm) VALUES (@nome, @descricao, @conteudo, @agora)",
                              Par("@nome", If(f.Nome, "")), Par("@descricao", If(f.Descricao, "")), Par("@conteudo", f.Conteudo), Par("@agora", Now))
            Else
                Executa("UPDATE Ficheiro SET Nome = @nome, Descricao = @descricao, Conteudo = @conteudo WHERE Id = @id",
                        Par("@nome", If(f.Nome, "")), Par("@descricao", If(f.Descricao, "")), Par("@conteudo", f.Conteudo), Par("@id", f.ID))
            End If
            Return f
        End Function

        Public Shared Sub Delete(id As Integer)
            ' Link rows go first, so no AtividadeAnexo row is left naming a deleted file.
            Executa("DELETE FROM AtividadeAnexo WHERE IdFicheiro = @id", Par("@id", id))
            Executa("DELETE FROM Ficheiro WHERE Id = @id", Par("@id", id))
        End Sub

    End Class

End Namespace
