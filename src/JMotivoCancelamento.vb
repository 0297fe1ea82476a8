' Lets the user pick a cancellation reason from the list returned by
' QuestionarioService.GetMotivos(False). Saving requires a real choice. It then stores the reason
' id, optional text and user, applies the cancel command, notifies, persists, refreshes the view
' model, closes, and raises MotivoEscolhido with the row index.
Imports InovarMais.Core.Web.Extensions.UI
Imports PAAServices.Atividades
Imports PAAServices.Questionarios

Public Class JMotivoCancelamento

    Public Event MotivoEscolhido(rIndex As Integer)
    Dim vm As MenuPropostasVM
    Dim lMotivos As List(Of MotivoCancelamento)
    Dim atividade As Atividade
    Dim rIndex As Integer

    Public Sub Populate(ByVal atv As Atividade, rIndexToSelect As Integer, ByVal vm As MenuPropostasVM)
        atividade = atv
        rIndex = rIndexToSelect
        Me.vm = vm
        Me.Text = "Motivo do cancelamento"
        PreencheMotivos()
        ' The handler is attached again by now, so this preselection can run
        ' cmbMotivo_SelectedIndexChanged.
        cmbMotivo.SelectedValue = atv.IDMotivoCancelamento
    End Sub

    Private Sub PreencheMotivos()
        lMotivos = QuestionarioService.GetMotivos(False)

        Dim dt As New DataTable
        SetStructure(dt)
        ' Placeholder with key 0, which btnGuardar_Click rejects.
        dt.Rows.Add(0, "<Escolher motivo>")
        For Each mv As MotivoCancelamento In lMotivos.OrderBy(Function(x) x.Texto)
            dt.Rows.Add(mv.Id, mv.Texto)
        Next

        ' Detached while binding so filling the combo does not trigger the reason logic.
        RemoveHandler cmbMotivo.SelectedIndexChanged, AddressOf cmbMotivo_SelectedIndexChanged
        cmbMotivo.SetDataSource(dt, "Key", "Value")
        AddHandler cmbMotivo.SelectedIndexChanged, AddressOf cmbMotivo_SelectedIndexChanged
        txtMotivo.Enabled = False
    End Sub

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        If cmbMotivo.SelectedValue Is Nothing OrElse cmbMotivo.SelectedValue = 0 Then
            MyMsg.W("Não escolheu um motivo.")
            Return
        End If

        atividade.IDMotivoCancelamento = cmbMotivo.SelectedValue
        atividade.MotivoCacelamentoText = txtMotivo.Text
        atividade.IDUtilizadorCancelamento = UserSession.Get.IDUtilizador

        atividade.Apply(New ChangeToCancelStateCommand(UserSession.Get.Nome, Now))
        NotificaCancelar(atividade)
        AtividadeService.Save(atividade)
        vm.AtualizaAtividade(atividade)
        Me.Close()
        Me.Dispose()
        RaiseEvent MotivoEscolhido(rIndex)
    End Sub

    Private Sub cmbMotivo_SelectedIndexChanged(sender As Object, e As EventArgs)
        If cmbMotivo.SkipSelectedValueChanged(Of Integer)() Then Return

        ' The placeholder finds no reason unless one has Id 0, leaving the text box as is.
        Dim mv = lMotivos.FirstOrDefault(Function(x) x.Id = cmbMotivo.SelectedValue)
        If mv Is Nothing Then Return
        txtMotivo.Text = ""
        ' Free text is allowed only for an official reason whose text is exactly "Outro", compared
        ' case-sensitively.
        txtMotivo.Enabled = mv.Oficial AndAlso mv.Texto = "Outro"
    End Sub
End Class
