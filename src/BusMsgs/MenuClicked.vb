Imports InovarMais.Core.Bus


Namespace BusMsgs
Public Class MenuClicked
	Inherits MessageBase

	Public Sub New(source As String, menu As MenusList)
		MyBase.New(source)
		_menu = menu
	End Sub

	Public Property _menu As MenusList

End Class
End Namespace
