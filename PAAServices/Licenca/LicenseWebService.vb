Namespace Licenca

    ''' <summary>The licences stored per major version (table Licenca), and the licence server.</summary>
    Public Class LicenseWebService

        ''' <summary>
        ''' Asks the licence server for this version's licence and stores what it grants. The
        ''' server is not reachable from here: its stand-in (PedeLicenca) refuses every request,
        ''' so nothing is stored and the licence in the database stays as it is.
        ''' </summary>
        Public Sub SetLicenseToBDByWebService(versaoMajor As Integer)
            Dim concedida = PedeLicenca(versaoMajor, DadosEscola.DadosEscolaService.Get().Nif)
            If concedida Is Nothing Then Return
            GravaLicenca(New Licenca With {.LicencaValue = concedida, .Versao = versaoMajor})
        End Sub

        ''' <summary>Stand-in for the supplier's licence server: it always refuses (no licence).</summary>
        Private Function PedeLicenca(versaoMajor As Integer, nif As String) As String
            Return Nothing
        End Function

        ''' <summary>True when a licence is stored for the version.</summary>
        Public Function VerificaTabelaLicencaTemDados(versaoMajor As Integer) As Boolean
            Return CInt(SQL.S(BdItem.Basico, "SELECT COUNT(*) FROM Licenca WHERE Versao = @versao", New SqlParameter("@versao", versaoMajor))) > 0
        End Function

        Public Sub GravaLicenca(l As Licenca)
            SQL.X(BdItem.Basico, "INSERT INTO Licenca (Versao, LicencaValue) VALUES (@versao, @valor)",
                  New SqlParameter("@versao", l.Versao), New SqlParameter("@valor", l.LicencaValue))
        End Sub

        ''' <summary>The latest licence stored for the version, or Nothing.</summary>
        Public Function LeLicencaDaBaseDados(versaoMajor As Integer) As Licenca
            Dim dt = SQL.Q(BdItem.Basico, "SELECT Id, Versao, LicencaValue FROM Licenca WHERE Versao = @versao ORDER BY Id DESC LIMIT 1",
                           New SqlParameter("@versao", versaoMajor))
            If dt.Rows.Count = 0 Then Return Nothing
            Dim r = dt.Rows(0)
            Return New Licenca With {.Id = CInt(r("Id")), .Versao = CInt(r("Versao")), .LicencaValue = CStr(r("LicencaValue"))}
        End Function

        ''' <summary>The database server's date and time.</summary>
        Public Function DaDataServidor() As Date
            Return CDate(SQL.S(BdItem.Basico, "SELECT NOW()", SQL.EmptyParam()))
        End Function

    End Class

End Namespace
