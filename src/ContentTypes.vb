Public Class ContentTypes

	Public Const ApplicationJson As String = "application/json"

End Class
