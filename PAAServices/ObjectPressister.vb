Imports Newtonsoft.Json

''' <summary>
''' Key/value store of serialisable objects (users' preferences and the like): each object is
''' kept as JSON text under its key in the table ObjectStore.
''' </summary>
Public Class ObjectPressister

    ''' <summary>The object stored under the key, or Nothing when the key is absent.</summary>
    Public Shared Function DeSerializeModel(Of T)(key As String) As T
        Dim valor = SQL.S(BdItem.Basico, "SELECT Valor FROM ObjectStore WHERE Chave = @chave", New SqlParameter("@chave", key))
        If valor Is Nothing Then Return Nothing
        Return JsonConvert.DeserializeObject(Of T)(CStr(valor))
    End Function

    ''' <summary>Stores the object under the key, replacing what was there.</summary>
    Public Shared Sub SerializeModel(Of T)(model As T, key As String)
        SQL.X(BdItem.Basico, "INSERT INTO ObjectStore (Chave, Valor, AlteradoEm) VALUES (@chave, @valor, NOW()) " &
                             "ON DUPLICATE KEY UPDATE Valor = VALUES(Valor), AlteradoEm = VALUES(AlteradoEm)",
              New SqlParameter("@chave", key), New SqlParameter("@valor", JsonConvert.SerializeObject(model)))
    End Sub

End Class
