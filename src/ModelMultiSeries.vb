Public Class ModelMultiSeries
	Public Property DataSource As String
	Public Property divWidth As String
	Public Property divHeight As String
	Public Property Titulo As String
End Class
