Namespace DadosEscola

    ''' <summary>The school's settings: identification, SMTP, the daily notification time and the web API switch.</summary>
    <Serializable>
    Public Class DadosEscola
        Public Property Nome As String = ""
        Public Property Nif As String = ""
        Public Property Morada As String = ""
        Public Property Telefone As String = ""
        Public Property Fax As String = ""
        Public Property Email As String = ""
        Public Property SMTP As String = ""
        Public Property LoginSMTP As String = ""
        Public Property PasswSMTP As String = ""
        ''' <summary>The SMTP port as text (the callers convert it).</summary>
        Public Property PortaSMTP As String = "25"
        Public Property SMTPEnableSSL As Boolean
        Public Property NotificacoesNumHorario As Boolean
        ''' <summary>Its time of day is when the daily e-mails go out.</summary>
        Public Property HorarioNotificacao As Date = New Date(1900, 1, 1)
        Public Property DisponibilizarEndPoints As Boolean
    End Class

    ''' <summary>The school's logo (Conteudo, the print header) and the cover image of the PAA; Nothing when absent.</summary>
    <Serializable>
    Public Class Logo
        Public Property Conteudo As Byte()
        Public Property LogoCapaPAA As Byte()
    End Class

End Namespace
