Imports Nancy


Namespace WebAPI
	Public Class InovarApplicationValidator

		Private Const headerKey As String = "RequestAppKey"

		Public Shared Function Valid(header As RequestHeaders) As Boolean
			If Not header.Keys.Contains(headerKey) Then Return False
			Dim key = header(headerKey)
			If Not key.Any Then Return False
			Return i9.endpoint.api.LigacoesAutoService.ValidaKeyToMyApp(InovarMais.Core.Shared.AppItem.APPPAA, key.FirstOrDefault)
		End Function
	End Class
End Namespace
