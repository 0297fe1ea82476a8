Imports PAAServices.Questionarios

''' <summary>
''' The read-only window with an activity's full proposal: the proposal questionnaire of the activity's
''' year with its answers, without the buttons that save, submit or evaluate. Inicial keeps one window
''' and populates it again for each activity, so closing it only hides it while the user is logged on.
''' </summary>
Public Class JAtividadeDetail
    Inherits JPreencherQuestionario

    Public Sub Populate(atv As PAAServices.Atividades.Atividade)
        pnlWrap.Controls.Clear()
        PopulateForm(QuestionarioService.Get(atv.AnoLetivo).First(Function(x) x.ID = Proposta.ID), atv, False, False, True)
    End Sub

    Private Sub JAtividadeDetail_FormClosing(sender As Object, e As Gizmox.WebGUI.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Not Session.IsLoggedOn Then Exit Sub
        e.Cancel = True
        Hide()
    End Sub

End Class
