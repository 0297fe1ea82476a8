Imports InovarMais.Core.Bus
Imports PAAServices.Graficos

Namespace BusMsgs
Public Class RefreshGraficos
	Inherits MessageBase

	Public Property myOrigem As OrigemGrafico

	Public Sub New(source As String, origem As OrigemGrafico)
		MyBase.New(source)
		Me.myOrigem = origem
	End Sub

End Class
End Namespace
