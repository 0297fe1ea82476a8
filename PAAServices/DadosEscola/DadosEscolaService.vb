' Reads and writes the school's settings and logos, all kept in the one DadosEscola row with Id 1.
' Get and GetLogo read different columns of that row and return empty objects when the row is
' missing. Save and SaveLogo each upsert only their own columns, so saving the settings leaves the
' logos as they were, and the reverse. EndpointsDisponiveis reads the whole row on each call to
' answer one flag.
Namespace DadosEscola

    ''' <summary>The school's single settings row (table DadosEscola, Id 1) and its logos.</summary>
    Public Class DadosEscolaService

        ''' <summary>
        ''' Friend so the key is shared with Update_1, which inserts the row with this id. Every
        ''' query here filters on it.
        ''' </summary>
        Friend Const IdDadosEscola As Integer = 1

        ''' <summary>The settings; the defaults when the row is missing.</summary>
        Public Shared Function [Get]() As DadosEscola
            Dim dt = SQL.Q(BdItem.Basico, "SELECT * FROM DadosEscola WHERE Id = @id", New SqlParameter("@id", IdDadosEscola))
            ' A missing row gives a DadosEscola with its own initial values, such as port "25" and
            ' every flag False.
            If dt.Rows.Count = 0 Then Return New DadosEscola
            Dim r = dt.Rows(0)
            ' The columns are cast directly with CStr, CBool and CDate, so each must hold a value.
            ' A DBNull in any of them makes its cast throw.
            Return New DadosEscola With {
                .Nome = CStr(r("Nome")), .Nif = CStr(r("Nif")), .Morada = CStr(r("Morada")),
                .Telefone = CStr(r("Telefone")), .Fax = CStr(r("Fax")), .Email = CStr(r("Email")),
                .SMTP = CStr(r("SMTP")), .LoginSMTP = CStr(r("LoginSMTP")), .PasswSMTP = CStr(r("PasswSMTP")),
                .PortaSMTP = CStr(r("PortaSMTP")), .SMTPEnableSSL = CBool(r("SMTPEnableSSL")),
                .NotificacoesNumHorario = CBool(r("NotificacoesNumHorario")), .HorarioNotificacao = CDate(r("HorarioNotificacao")),
                .DisponibilizarEndPoints = CBool(r("DisponibilizarEndPoints"))}
        End Function

        Public Shared Sub Save(d As DadosEscola)
            ' The insert creates the row when it is absent. ON DUPLICATE KEY UPDATE overwrites
            ' only the listed columns when Id 1 already exists. Strings that are Nothing are
            ' stored as "", so a later Get can cast them.
            SQL.X(BdItem.Basico,
                  "INSERT INTO DadosEscola (Id, Nome, Nif, Morada, Telefone, Fax, Email, SMTP, LoginSMTP, PasswSMTP, PortaSMTP, SMTPEnableSSL, " &
                  "NotificacoesNumHorario, HorarioNotificacao, DisponibilizarEndPoints) VALUES (@id, @nome, @nif, @morada, @telefone, @fax, @email, " &
                  "@smtp, @loginSMTP, @passwSMTP, @portaSMTP, @ssl, @numHorario, @horario, @endPoints) ON DUPLICATE KEY UPDATE " &
                  "Nome = VALUES(Nome), Nif = VALUES(Nif), Morada = VALUES(Morada), Telefone = VALUES(Telefone), Fax = VALUES(Fax), " &
                  "Email = VALUES(Email), SMTP = VALUES(SMTP), LoginSMTP = VALUES(LoginSMTP), PasswSMTP = VALUES(PasswSMTP), " &
                  "PortaSMTP = VALUES(PortaSMTP), SMTPEnableSSL = VALUES(SMTPEnableSSL), NotificacoesNumHorario = VALUES(NotificacoesNumHorario), " &
                  "HorarioNotificacao = VALUES(HorarioNotificacao), DisponibilizarEndPoints = VALUES(DisponibilizarEndPoints)",
                  New SqlParameter("@id", IdDadosEscola), New SqlParameter("@nome", If(d.Nome, "")), New SqlParameter("@nif", If(d.Nif, "")),
                  New SqlParameter("@morada", If(d.Morada, "")), New SqlParameter("@telefone", If(d.Telefone, "")), New SqlParameter("@fax", If(d.Fax, "")),
                  New SqlParameter("@email", If(d.Email, "")), New SqlParameter("@smtp", If(d.SMTP, "")), New SqlParameter("@loginSMTP", If(d.LoginSMTP, "")),
                  New SqlParameter("@passwSMTP", If(d.PasswSMTP, "")), New SqlParameter("@portaSMTP", If(d.PortaSMTP, "")),
                  New SqlParameter("@ssl", d.SMTPEnableSSL), New SqlParameter("@numHorario", d.NotificacoesNumHorario),
                  New SqlParameter("@horario", d.HorarioNotificacao), New SqlParameter("@endPoints", d.DisponibilizarEndPoints))
        End Sub

        Public Shared Function GetLogo() As Logo
            Dim dt = SQL.Q(BdItem.Basico, "SELECT Logo, LogoCapaPAA FROM DadosEscola WHERE Id = @id", New SqlParameter("@id", IdDadosEscola))
            If dt.Rows.Count = 0 Then Return New Logo
            Dim r = dt.Rows(0)
            ' Bytes maps a DBNull column to Nothing, so either image can be absent independently
            ' of the other.
            Return New Logo With {.Conteudo = Bytes(r("Logo")), .LogoCapaPAA = Bytes(r("LogoCapaPAA"))}
        End Function

        ''' <summary>Stores both images (Nothing removes one); returns them as stored.</summary>
        Public Shared Function SaveLogo(l As Logo) As Logo
            SQL.X(BdItem.Basico, "INSERT INTO DadosEscola (Id, Logo, LogoCapaPAA) VALUES (@id, @logo, @capa) " &
                                 "ON DUPLICATE KEY UPDATE Logo = VALUES(Logo), LogoCapaPAA = VALUES(LogoCapaPAA)",
                  New SqlParameter("@id", IdDadosEscola), New SqlParameter("@logo", l.Conteudo), New SqlParameter("@capa", l.LogoCapaPAA))
            ' Reading back, rather than returning l, gives the caller what the row now holds.
            Return GetLogo()
        End Function

        ''' <summary>True when the school lets the web API's endpoints answer (DisponibilizarEndPoints).</summary>
        Public Shared Function EndpointsDisponiveis() As Boolean
            ' A missing row gives False, the Boolean default of a new DadosEscola.
            Return [Get]().DisponibilizarEndPoints
        End Function

        Private Shared Function Bytes(valor As Object) As Byte()
            ' Any value that is not DBNull must be a byte array, or DirectCast throws.
            If TypeOf valor Is DBNull Then Return Nothing
            Return DirectCast(valor, Byte())
        End Function

    End Class

End Namespace
