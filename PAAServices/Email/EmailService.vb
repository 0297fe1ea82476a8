' Sends a plain-text e-mail through a given SMTP server with System.Net.Mail and reports failure
' as text instead of throwing. Send is the short form: it uses the login as the sender, adds no
' copies, and hands everything to Send_Implementation. Send_Implementation builds the MailMessage
' and SmtpClient and disposes both.
Imports System.Net
Imports System.Net.Mail

Namespace Email

    ''' <summary>Sends e-mail through an SMTP server (the school's, from DadosEscola).</summary>
    Public Class EmailService

        ''' <summary>Sends from the SMTP login to the recipients; returns "" or the error's text.</summary>
        Public Function Send(smtp As String, login As String, password As String, porta As Integer, ssl As Boolean,
                             assunto As String, corpo As String, destinatarios As String()) As String
            Return Send_Implementation(smtp, login, password, porta, ssl, assunto, corpo, login, destinatarios, New String() {})
        End Function

        ''' <summary>Sends the message from remetente to the recipients, with copies; returns "" or the error's text.</summary>
        Public Function Send_Implementation(smtp As String, login As String, password As String, porta As Integer, ssl As Boolean,
                                            assunto As String, corpo As String, remetente As String, destinatarios As String(), copias As String()) As String
            Try
                Using mensagem As New MailMessage()
                    ' An empty or malformed sender makes MailAddress throw, and the Catch turns
                    ' that into the returned text. Through Send, this means an empty login fails
                    ' here, before any connection.
                    mensagem.From = New MailAddress(remetente)
                    ' Blank entries are skipped rather than rejected. If none remains,
                    ' SmtpClient.Send throws for the missing recipient and its message is
                    ' returned.
                    For Each d In destinatarios.Where(Function(x) Not String.IsNullOrWhiteSpace(x))
                        mensagem.To.Add(d)
                    Next
                    For Each c In copias.Where(Function(x) Not String.IsNullOrWhiteSpace(x))
                        mensagem.CC.Add(c)
                    Next
                    mensagem.Subject = assunto
                    mensagem.Body = corpo
                    mensagem.SubjectEncoding = Text.Encoding.UTF8
                    mensagem.BodyEncoding = Text.Encoding.UTF8
                    Using cliente As New SmtpClient(smtp, porta)
                        cliente.EnableSsl = ssl
                        ' With an empty login no credentials are set, and the server is contacted
                        ' without authentication.
                        If Not String.IsNullOrEmpty(login) Then cliente.Credentials = New NetworkCredential(login, password)
                        cliente.Send(mensagem)
                    End Using
                End Using
                Return ""
            Catch ex As Exception
                ' Every failure, from address parsing to delivery, ends here, so callers compare
                ' the result with "" to know whether the message went out.
                Return ex.Message
            End Try
        End Function

    End Class

End Namespace
