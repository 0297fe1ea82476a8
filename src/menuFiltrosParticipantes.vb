''' <summary>
''' Holds the view model and opens the filter dialog for it, skipping the dialog when no question
''' produced options; the other button publishes a ShowObjectivos message for this session.
''' </summary>
Public Class menuFiltrosParticipantes
    Dim vm As MenuEstatisticoParticipantesVM

    Public Sub Populate(vm As MenuEstatisticoParticipantesVM)
        Me.vm = vm
    End Sub

    Private Sub btnFiltros_Click(sender As Object, e As EventArgs) Handles btnFiltros.Click
        Dim f As New JFiltrosParticipantes
        f.Populate(vm)
        If f.Flow.Controls.Count = 0 Then Exit Sub
        f.ShowDialog()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Bus.Publish(New BusMsgs.ShowObjectivos(Me.SessionId))
    End Sub
End Class
