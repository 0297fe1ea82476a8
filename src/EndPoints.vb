Public Class EndPoints

	Public Shared PREFIXAPI As String = "/api"
	Public Shared PREFIXAPPWINGA As String = String.Format("{0}/winga", PREFIXAPI)

	Public Shared PREFIXREPORT As String = String.Format("{0}/report", PREFIXAPI)
	Public Shared PREFIXPORTAL As String = String.Format("{0}/portal", PREFIXAPI)
	Public Shared PREFIXDASHBOARD As String = String.Format("{0}/dashboard", PREFIXAPI)
	Public Shared PREFIXDIRETOR As String = String.Format("{0}/diretor", PREFIXAPI)

End Class
