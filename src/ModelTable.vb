Imports PAAServices.ExternalConnection


Public Class ModelTable
	Public Property Content As List(Of ActivitiesToHtml)
	Public Property Nome As String = "Nome"
	Public Property PublicoAlvo As String = "Público-alvo"
	Public Property Datas As String = "Datas"
	Public Property Resumo As String = "Resumo"
	Public Property Dinamizadores As String = "Dinamizadores"
End Class
