Namespace Utilizadores

    ''' <summary>
    ''' The users' full names (table Utilizador) by user id, kept in memory once read.
    ''' InsertItem, UpdateItem and RemoveItem change the table and the memory; AddItem only the memory.
    ''' </summary>
    Public Class UserNameCache

        Private Shared nomes As Dictionary(Of Integer, String)
        Private Shared ReadOnly trinco As New Object

        ''' <summary>The full name of the user, or "" when it has none.</summary>
        Public Shared Function GetUserFullName(idUtilizador As Object) As String
            If idUtilizador Is Nothing Then Return ""
            Dim nome As String = Nothing
            SyncLock trinco
                If Hash().TryGetValue(CInt(idUtilizador), nome) Then Return nome
            End SyncLock
            Return ""
        End Function

        ''' <summary>Forgets the names read, so the next read goes to the table.</summary>
        Public Shared Sub ClearHashUtilizadores()
            SyncLock trinco
                nomes = Nothing
            End SyncLock
        End Sub

        Public Shared Sub AddItem(idUtilizador As Object, nome As String)
            SyncLock trinco
                Hash()(CInt(idUtilizador)) = nome
            End SyncLock
        End Sub

        ''' <summary>Stores the name of a user that has none yet.</summary>
        Public Shared Sub InsertItem(idUtilizador As String, nome As String)
            SQL.X(BdItem.Basico, "INSERT IGNORE INTO Utilizador (Id, Nome, AlteradoEm) VALUES (@id, @nome, NOW())",
                  New SqlParameter("@id", CInt(idUtilizador)), New SqlParameter("@nome", nome))
            AddItem(idUtilizador, nome)
        End Sub

        Public Shared Sub UpdateItem(idUtilizador As String, nome As String)
            SQL.X(BdItem.Basico, "INSERT INTO Utilizador (Id, Nome, AlteradoEm) VALUES (@id, @nome, NOW()) " &
                                 "ON DUPLICATE KEY UPDATE Nome = VALUES(Nome), AlteradoEm = VALUES(AlteradoEm)",
                  New SqlParameter("@id", CInt(idUtilizador)), New SqlParameter("@nome", nome))
            AddItem(idUtilizador, nome)
        End Sub

        Public Shared Sub RemoveItem(idUtilizador As Object)
            SQL.X(BdItem.Basico, "DELETE FROM Utilizador WHERE Id = @id", New SqlParameter("@id", CInt(idUtilizador)))
            SyncLock trinco
                Hash().Remove(CInt(idUtilizador))
            End SyncLock
        End Sub

        ''' <summary>The names in memory, read from the table when needed (call inside the lock).</summary>
        Private Shared Function Hash() As Dictionary(Of Integer, String)
            If nomes Is Nothing Then nomes = LeNomes()
            Return nomes
        End Function

        Friend Shared Function LeNomes() As Dictionary(Of Integer, String)
            Return SQL.Q(BdItem.Basico, "SELECT Id, Nome FROM Utilizador", SQL.EmptyParam()).Rows.Cast(Of DataRow).
                ToDictionary(Function(r) CInt(r("Id")), Function(r) CStr(r("Nome")))
        End Function

    End Class

End Namespace
