Imports Nancy


Namespace WebAPI
Public Class SecuredModule
	Inherits NancyModule

	Public Sub New()
		MyBase.New()
		Nancy.Security.ModuleSecurity.RequiresAuthentication(Me)
	End Sub

End Class
End Namespace
