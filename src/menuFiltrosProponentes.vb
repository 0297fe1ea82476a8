''' <summary>
''' Keeps the view model passed to Populate and hands it to the filter dialog, so Populate must run
''' before the filters button is clicked. The other button publishes ShowObjectivos for this
''' session.
''' </summary>
Public Class menuFiltrosProponentes
    Inherits InovarMais.Core.Web.UserControlBase
    Private vm As MenuEstatisticoProponenteVM

    Public Sub Populate(vm As MenuEstatisticoProponenteVM)
        Me.vm = vm
    End Sub

    Private Sub btnFiltros_Click(sender As Object, e As EventArgs) Handles btnFiltros.Click
        Dim JFiltro As New JFiltrosProponentes()
        JFiltro.Populate(vm)
        JFiltro.ShowDialog()

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Bus.Publish(New BusMsgs.ShowObjectivos(SessionId))
    End Sub

End Class
