' Stand-in for the maker's library InovarDestaques: the highlights of the login page (two per app, kept in
' the table Destaque) and the key of the school's logo (a row of the table Ficheiros).
Namespace InovarDestaques

    Public Class MenuDestaquesVM

        ''' <summary>A highlight: shown on the login page while Ativo.</summary>
        Public Class Destaque
            Public Property Ativo As Boolean
            Public Property Titulo As String = ""
            Public Property Texto As String = ""
        End Class

        ''' <summary>What the login page shows below the sign-in: the two highlights, the app's name and colours, and the key of the logo.</summary>
        Public Class LoginFooter
            Public Property destaque1 As New Destaque
            Public Property destaque2 As New Destaque
            Public Property Key As String
            Public Property NomeApp As String
            Public Property Cor1 As Color
            Public Property Cor2 As Color
        End Class

        ''' <summary>
        ''' The login page's footer of the app, read from the database of csClientes (its tables are created there on
        ''' first use). csDiretor named the maker's InovarDiretor database, which this installation does not have.
        ''' </summary>
        Public Shared Function MostraMensagemLogin(appId As Integer, appName As String, cor1 As Color, cor2 As Color, csClientes As String, csDiretor As String) As LoginFooter
            Dim destaques = Ler(appId, csClientes)
            Return New LoginFooter With {.destaque1 = destaques(0), .destaque2 = destaques(1), .Key = ChaveLogotipo(appId, appName),
                                         .NomeApp = appName, .Cor1 = cor1, .Cor2 = cor2}
        End Function

        ''' <summary>The name (Ficheiros.Nome) of the app's logo.</summary>
        Friend Shared Function ChaveLogotipo(appId As Integer, appName As String) As String
            Return "Logotipo_" & appName & "_" & appId
        End Function

        ''' <summary>The app's two highlights (inactive and empty where none is stored).</summary>
        Friend Shared Function Ler(appId As Integer, cs As String) As Destaque()
            BaseDados.CriarTabelas(cs)
            Dim dt = BaseDados.Consultar(cs, "SELECT Numero, Ativo, Titulo, Texto FROM Destaque WHERE AppId = @p0", appId)
            Dim destaques = {New Destaque, New Destaque}
            For Each r As DataRow In dt.Rows
                Dim n = CInt(r("Numero"))
                If n = 1 OrElse n = 2 Then destaques(n - 1) = New Destaque With {.Ativo = CBool(r("Ativo")), .Titulo = CStr(r("Titulo")), .Texto = CStr(r("Texto"))}
            Next
            Return destaques
        End Function

        Friend Shared Sub Gravar(appId As Integer, cs As String, destaques As Destaque(), utilizador As String)
            BaseDados.CriarTabelas(cs)
            For i = 0 To 1
                BaseDados.Executar(cs, "INSERT INTO Destaque (AppId, Numero, Ativo, Titulo, Texto, AlteradoPor, AlteradoEm) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, NOW()) " &
                                       "ON DUPLICATE KEY UPDATE Ativo = VALUES(Ativo), Titulo = VALUES(Titulo), Texto = VALUES(Texto), AlteradoPor = VALUES(AlteradoPor), AlteradoEm = VALUES(AlteradoEm)",
                                   appId, i + 1, destaques(i).Ativo, destaques(i).Titulo, destaques(i).Texto, If(utilizador, ""))
            Next
        End Sub

    End Class

End Namespace
