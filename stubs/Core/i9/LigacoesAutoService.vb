' Stand-in for the maker's library i9.endpoint (i9.endpoint.api): the keys with which other apps reach
' this app's web API, set up by the school and kept in the table LigacaoAuto of the database of BdItem.Basico.
Imports System.Data.SqlClient
Imports System.Security.Cryptography
Imports InovarMais.Core
Imports InovarMais.Core.Shared

Namespace i9.endpoint.api

    ''' <summary>A key the school set up: App is the app that presents it.</summary>
    Public Class Ligacao
        Public Property Id As Integer
        Public Property App As AppItem
        Public Property Chave As String
        Public Property Descricao As String
        Public Property CriadaEm As Date
    End Class

    Public NotInheritable Class LigacoesAutoService

        Private Shared tabelaCriada As Boolean

        Private Sub New()
        End Sub

        ''' <summary>True when the key is one the school set up for the app.</summary>
        Public Shared Function ValidaKeyToMyApp(app As AppItem, key As String) As Boolean
            CriarTabela()
            Return CInt(SQL.S(BdItem.Basico, "SELECT COUNT(*) FROM LigacaoAuto WHERE App = @app AND Chave = @chave",
                              New SqlParameter("@app", CInt(app)), New SqlParameter("@chave", If(key, "")))) > 0
        End Function

        ''' <summary>Every key set up, the newest first.</summary>
        Public Shared Function [Get]() As List(Of Ligacao)
            CriarTabela()
            Dim dt = SQL.Q(BdItem.Basico, "SELECT Id, App, Chave, Descricao, CriadaEm FROM LigacaoAuto ORDER BY CriadaEm DESC, Id DESC")
            Return dt.AsEnumerable().Select(Function(r) New Ligacao With {
                .Id = CInt(r("Id")), .App = CType(CInt(r("App")), AppItem), .Chave = CStr(r("Chave")),
                .Descricao = CStr(r("Descricao")), .CriadaEm = CDate(r("CriadaEm"))}).ToList()
        End Function

        ''' <summary>Sets up a new random key for the app.</summary>
        Public Shared Function Criar(app As AppItem, descricao As String) As Ligacao
            CriarTabela()
            Dim bytes(19) As Byte
            Using rng = RandomNumberGenerator.Create()
                rng.GetBytes(bytes)
            End Using
            Dim chave = BitConverter.ToString(bytes).Replace("-", "").ToLowerInvariant()
            SQL.X(BdItem.Basico, "INSERT INTO LigacaoAuto (App, Chave, Descricao, CriadaEm) VALUES (@app, @chave, @descricao, NOW())",
                  New SqlParameter("@app", CInt(app)), New SqlParameter("@chave", chave), New SqlParameter("@descricao", If(descricao, "")))
            Return [Get]().First(Function(l) l.Chave = chave)
        End Function

        Public Shared Sub Apagar(id As Integer)
            CriarTabela()
            SQL.X(BdItem.Basico, "DELETE FROM LigacaoAuto WHERE Id = @id", New SqlParameter("@id", id))
        End Sub

        Private Shared Sub CriarTabela()
            If tabelaCriada Then Return
            SQL.X(BdItem.Basico, "CREATE TABLE IF NOT EXISTS LigacaoAuto (Id INT NOT NULL AUTO_INCREMENT PRIMARY KEY, App INT NOT NULL, " &
                                 "Chave VARCHAR(64) NOT NULL UNIQUE, Descricao VARCHAR(200) NOT NULL DEFAULT '', CriadaEm DATETIME NOT NULL)")
            tabelaCriada = True
        End Sub

    End Class

End Namespace
