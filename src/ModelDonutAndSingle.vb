Public Class ModelDonutAndSingle
	Public Property Column1 As String
	Public Property Column2 As String
	Public Property DataSource As String
	Public Property divWidth As String
	Public Property divHeight As String
	Public Property Titulo As String
End Class
