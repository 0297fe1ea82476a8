' Collects the reason an activity is returned to the supervisor. The first Populate prepares
' editing. The second shows an existing reason read-only with saving hidden. Saving records the
' reason and user, moves the activity to DevolvidoSupervisor, notifies, persists, refreshes the
' view model, closes, then raises MotivoEscolhido.
Imports PAAServices.Atividades
Public Class JMotivo

    Public Event MotivoEscolhido(rIndex As Integer)
    Dim vm As MenuPropostasVM
    Dim atividade As Atividade
    Dim rIndex As Integer

    Public Sub Populate(ByVal atv As Atividade, rIndexToSelect As Integer, ByVal vm As MenuPropostasVM)
        atividade = atv
        rIndex = rIndexToSelect
        Me.vm = vm
        Me.Text = "Motivo da devolução"
    End Sub

    Public Sub Populate(ByVal texto As String, ByVal estado As EstadoAtivade)
        Me.Text = "Motivo da devolução"
        btnGuardar.Visible = False
        txtMotivo.Text = texto
        txtMotivo.Enabled = False
    End Sub

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        ' Text made only of spaces counts as empty, so no state change happens.
        If txtMotivo.Text.Trim = "" Then
            MyMsg.W("Não escreveu um motivo.")
            Return
        End If

        atividade.MotivoDevolucaoText = txtMotivo.Text
        atividade.IDUtilizadorDevolucao = UserSession.Get.IDUtilizador

        atividade.Apply(New ChangeStateCommand(UserSession.Get.Nome, Now, EstadoAtivade.DevolvidoSupervisor))
        NotificaDevolocao(atividade)
        AtividadeService.Save(atividade)
        vm.AtualizaAtividade(atividade)
        Me.Close()
        Me.Dispose()
        ' Raised after disposal; listeners receive only the stored row index, not the activity.
        RaiseEvent MotivoEscolhido(rIndex)
    End Sub
End Class
