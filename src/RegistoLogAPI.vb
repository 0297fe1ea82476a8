Imports InovarDal.Utils


Public Class RegistoLogAPI
	Private Shared KEYLOG As String = "LogEndPointPAA"

	Public Shared Sub LogEndPointCall(url As String)
		Dim lUrls = NewModelPersistence.DeSerializeModel(Of List(Of String))(KEYLOG)
		If lUrls Is Nothing Then lUrls = New List(Of String)
		If Not lUrls.Contains(url) Then
			lUrls.Add(url)
			NewModelPersistence.SerializeModel(Of List(Of String))(lUrls, KEYLOG)
			SendNotification(url)
		End If
	End Sub

	Private Shared Sub SendNotification(url As String)
		Dim email = New PAAServices.Email.EmailService
		Dim config = PAAServices.DadosEscola.DadosEscolaService.Get
		Dim body As String = config.Nome & " - " & url
		email.Send(config.SMTP, config.LoginSMTP, config.PasswSMTP, config.PortaSMTP, config.SMTPEnableSSL, "EndPoints PAA", body, New String() {"suporte@fornecedor.example"})
	End Sub
End Class
