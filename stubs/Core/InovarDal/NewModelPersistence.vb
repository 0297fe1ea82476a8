' Stand-in for the maker's data-access library InovarDal (InovarDal.Utils): a key/value store of
' serialisable objects, kept as JSON in its own table on the database of BdItem.Basico.
Imports System.Data.SqlClient
Imports InovarMais.Core
Imports InovarMais.Core.Shared
Imports Newtonsoft.Json

Namespace InovarDal.Utils

    Public NotInheritable Class NewModelPersistence

        Private Shared tabelaCriada As Boolean

        Private Sub New()
        End Sub

        ''' <summary>The object stored under the key, or Nothing when the key is absent.</summary>
        Public Shared Function DeSerializeModel(Of T)(key As String) As T
            CriarTabela()
            Dim valor = SQL.S(BdItem.Basico, "SELECT Valor FROM ModeloPersistido WHERE Chave = @chave", New SqlParameter("@chave", key))
            If valor Is Nothing Then Return Nothing
            Return JsonConvert.DeserializeObject(Of T)(CStr(valor))
        End Function

        ''' <summary>Stores the object under the key, replacing what was there.</summary>
        Public Shared Sub SerializeModel(Of T)(model As T, key As String)
            CriarTabela()
            SQL.X(BdItem.Basico, "INSERT INTO ModeloPersistido (Chave, Valor, AlteradoEm) VALUES (@chave, @valor, NOW()) " &
                                 "ON DUPLICATE KEY UPDATE Valor = VALUES(Valor), AlteradoEm = VALUES(AlteradoEm)",
                  New SqlParameter("@chave", key), New SqlParameter("@valor", JsonConvert.SerializeObject(model)))
        End Sub

        Private Shared Sub CriarTabela()
            If tabelaCriada Then Return
            SQL.X(BdItem.Basico, "CREATE TABLE IF NOT EXISTS ModeloPersistido (" &
                                 "Chave VARCHAR(400) NOT NULL PRIMARY KEY, Valor LONGTEXT NOT NULL, AlteradoEm DATETIME NOT NULL)")
            tabelaCriada = True
        End Sub

    End Class

End Namespace
