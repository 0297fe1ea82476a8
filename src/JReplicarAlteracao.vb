' Lists activities from a view model in a tickable grid, then passes the ticked ones back to the
' view model's update on save.
Imports Gizmox.WebGUI.Forms
Imports InovarMais.Core.Web.Extensions.UI
Imports PAAServices
Public Class JReplicarAlteracao
    Inherits InovarMais.Core.Web.FormBase
    ''' <summary>
    ''' Set True only when Populate leaves the grid empty.
    ''' </summary>
    Public naoAbre As Boolean
    Dim rVM As ReplicarVM
    ''' <summary>
    ''' Must run before saving, because it creates the view model that btnGuardar_Click uses.
    ''' </summary>
    Public Sub Populate(id As String)
        rVM = New ReplicarVM(UserSession.Get.AnoLetivo, id)

        DG.Clear
        Dim ltAtv As List(Of Atividades.Atividade) = rVM.Get
        For Each At As Atividades.Atividade In ltAtv
            DG.Rows.Add(At.Nome, At.Questionario(Questionarios.Proposta.Estrutura).First.ValorText, False)
            ' The row keeps its activity in Tag so saving can collect objects, not text.
            DG.LastRow.Tag = At
        Next
        If DG.Rows.Count = 0 Then naoAbre = True
    End Sub

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        Dim ltAtividades As New List(Of Atividades.Atividade)
        For Each rw As DataGridViewRow In DG.Rows
            ' A row counts unless its check cell equals False.
            If Not rw.Cells(ckb.Name).Value = False Then
                ltAtividades.Add(rw.Tag)
            End If
        Next
        rVM.update(ltAtividades)
        Me.Close
        Me.Dispose
        MyMsg.W("Atividades atualizadas com a nova designação da estrutura.")
    End Sub

    Private Sub ckbAll_CheckedChanged(sender As Object, e As EventArgs) Handles ckbAll.CheckedChanged
        For Each rw As DataGridViewRow In DG.Rows
            rw.Cells(ckb.Name).Value = ckbAll.Checked
        Next
    End Sub
End Class
