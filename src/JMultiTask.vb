' Applies one bulk action, chosen by radio button, to activities the user ticks in a grid:
' approve, publish, or mark as plurianual. Populate stores the activity list and fills the grid,
' and switching the radio button refills it for the new action. Apply reads the ticked rows back
' through their Tag, changes and saves each activity, then closes the form and raises ChangesMade.
Imports Gizmox.WebGUI.Forms
Imports InovarMais.Core.Extensions
Imports InovarMais.Core.Web
Imports PAAServices
Imports PAAServices.Atividades

Partial Public Class JMultiTask
    Inherits FormBase

    Public Event ChangesMade()

    Dim lDados As New List(Of Atividade)

    Public Sub Populate(lAtividades As List(Of Atividade))

        ' The grid rows end up holding these same Atividade objects, so edits made on apply change
        ' the caller's list entries as well.
        lDados = lAtividades
        Fill()

    End Sub


    ''' <summary>
    ''' Lists, unticked, the activities the chosen action applies to: the proposals waiting for
    ''' approval, the approved or evaluated activities not yet published, or those not yet plurianual.
    ''' </summary>
    Private Sub Fill()
        DG.Rows.Clear()

        Dim lista As IEnumerable(Of Atividade)
        If rbtAprovar.Checked Then
            lista = lDados.Where(Function(a) a.EstadoAtivade = EstadoAtivade.Submetida OrElse a.EstadoAtivade = EstadoAtivade.Validada)
        ElseIf rbtPublicar.Checked Then
            lista = lDados.Where(Function(a) Not a.Publicado AndAlso (a.EstadoAtivade = EstadoAtivade.Aprovada OrElse a.EstadoAtivade = EstadoAtivade.Avaliada))
        Else
            lista = lDados.Where(Function(a) Not a.Plurianual AndAlso (a.EstadoAtivade = EstadoAtivade.Aprovada OrElse a.EstadoAtivade = EstadoAtivade.Avaliada))
        End If

        For Each a In lista
            DG.Rows.Add(False, a.Nome,
                        String.Join(", ", a.PublicoAlvo.Select(Function(p) p.GetDescription)),
                        String.Join(", ", a.Turmas.Select(Function(t) t.Nome)),
                        String.Join(", ", a.Alunos),
                        String.Join(", ", a.Datas),
                        a.EstadoAtivade.GetDescription)
            ' Tag keeps the Atividade so that apply can recover it from the row without matching
            ' by name.
            DG.LastRow.Tag = a
        Next
    End Sub

    Private Sub rbtAprovar_CheckedChanged(sender As Object, e As EventArgs) Handles rbtAprovar.CheckedChanged, rbtPublicar.CheckedChanged, rbtPlurianual.CheckedChanged

        ' Skips refilling while no activities are held, for example a radio change before Populate
        ' runs.
        If lDados.Count = 0 Then Exit Sub

        Fill()

    End Sub

    Private Sub ckbAll_CheckedChanged(sender As Object, e As EventArgs) Handles ckbAll.CheckedChanged

        If Me.DG.Rows.Count = 0 Then Exit Sub


        For Each dgr As DataGridViewRow In DG.Rows
            ' Overwrites every row's tick, so rows ticked by hand are cleared when ckbAll is
            ' unticked.
            dgr.Cells(ckbPrint.Name).Value = ckbAll.Checked
        Next
    End Sub

    Private Sub btAplicar_Click(sender As Object, e As EventArgs) Handles btAplicar.Click

        Dim lItems As New List(Of Atividade)

        'Crio a lista de selecionados
        For Each dgr As DataGridViewRow In DG.Rows
            If CBool(dgr.Cells(ckbPrint.Name).Value) Then
                lItems.Add(CType(dgr.Tag, Atividade))
            End If
        Next


        'Percorro a lista para as alterações
        For Each oItem As Atividade In lItems

            If rbtAprovar.Checked Then
                ' Approval records the current user's name and time through a command instead of
                ' setting the state directly.
                oItem.Apply(New ChangeStateCommand(UserSession.Get().Nome, Now, EstadoAtivade.Aprovada))
            End If
            If rbtPublicar.Checked Then
                oItem.Publicado = True
            End If
            If rbtPlurianual.Checked Then
                oItem.Plurianual = True
            End If

            ' Saves one at a time, so an exception stops the loop with the earlier items already
            ' saved and the form still open.
            AtividadeService.Save(oItem)
        Next


        Me.Close()
        Me.Dispose()
        ' Raised after Dispose, so listeners must refresh from their own data, not from this form.
        RaiseEvent ChangesMade()

    End Sub
End Class
