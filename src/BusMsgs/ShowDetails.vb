Imports InovarMais.Core.Bus
Imports PAAServices.Atividades
Namespace BusMsgs
Public Class ShowDetails
	Inherits MessageBase

	Public Property atv As Atividade

	Public Sub New(source As String, at As Atividade)
		MyBase.New(source)
		Me.atv = at
	End Sub
End Class
End Namespace
