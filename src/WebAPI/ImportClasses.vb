Imports Nancy
Imports Nancy.ModelBinding


Namespace WebAPI
Public Class ImportClasses : Inherits SecuredModule

	Sub New()
		Post("api/winga/importclasses") = Function(r) Importor(Me.Bind(Of List(Of PAAServices.ExternalConnection.ClassImport.ImpTurma)))
	End Sub

	Private Function Importor(lTurmas As List(Of PAAServices.ExternalConnection.ClassImport.ImpTurma)) As Nancy.Responses.Negotiation.Negotiator
		Call PAAServices.ExternalConnection.ClassImport.ImportClasses(lTurmas)
		Return Negotiate.WithStatusCode(HttpStatusCode.OK)
	End Function

End Class
End Namespace
