''' <summary>
''' Keeps the view model handed in through Populate and opens the filter dialog with it. A second
''' button publishes a bus message to show objectives for this session.
''' </summary>
Public Class menuFiltros
    Inherits InovarMais.Core.Web.UserControlBase

    Dim vm As MenuEstatisticoVM

    Sub Populate(ByVal vm As MenuEstatisticoVM)
        Me.vm = vm
    End Sub

    Private Sub btnFiltros_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFiltros.Click
        Dim fr As New JFiltros
        fr.Populate(vm)
        fr.ShowDialog()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Bus.Publish(New BusMsgs.ShowObjectivos(Me.SessionId))
    End Sub
End Class
