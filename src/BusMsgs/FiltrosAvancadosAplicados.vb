Imports InovarMais.Core.Bus


Namespace BusMsgs
Public Class FiltrosAvancadosAplicados
	Inherits MessageBase

	Public Sub New(source As String)
		MyBase.New(source)
	End Sub

End Class
End Namespace
