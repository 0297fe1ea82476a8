Imports System.Web
Imports Nancy
Imports Nancy.Responses.Negotiation
Imports InovarMais.Core.Shared


Public Class Version
	Inherits NancyModule

	Sub New()
		[Get]("api/versao") = Function(r) GetVersion()
	End Sub

	Private Function GetVersion() As Negotiator
		Dim config = PAAServices.DadosEscola.DadosEscolaService.Get

		Dim versao As String = My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor
		Dim link As String = HttpContext.Current.Request.Url.OriginalString.ToLower
		Dim ponto As String = link
		If link.Contains("route") Then
			ponto = Split(link, "route")(0)
		ElseIf link.Contains("inicial.wgx") Then
			ponto = Split(link, "inicial.wgx")(0)
		ElseIf link.Contains("api") Then
			ponto = Split(link, "api")(0)
		End If


		Dim db As String = ""

		Dim resultado = New With {.NIF = config.Nif, .NomeEscola = config.Nome, .App = AppItem.APPPAA, .Version = versao, .DBVersion = db, .URL = ponto}

		Return Negotiate.WithStatusCode(HttpStatusCode.OK).WithContentType("application/json").WithModel(resultado)
	End Function

End Class
