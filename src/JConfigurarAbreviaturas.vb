' Lets the user edit an abbreviation and a tooltip for each question of a questionnaire in a grid,
' then saves both. Populate stores the questionnaire and a dictionary of abbreviations keyed by
' question ID, then fills the grid. Each row's Tag holds its abbreviation and question objects,
' and cell edits write directly into them. Saving collects every row's abbreviation, saves the
' list, updates the questionnaire with the session's AnoLetivo, and closes the form.
Imports InovarMais.Core.Web.Extensions.UI
Imports InovarMais.Core.Extensions.Collections
Public Class JConfigurarAbreviaturas

    Dim q As PAAServices.Questionarios.Questionario
    Dim hash As Dictionary(Of String, PAAServices.Questionarios.AbreviaturasQuestionario)

    Public Sub Populate(q As PAAServices.Questionarios.Questionario)
        Me.q = q
        hash = PAAServices.Questionarios.AbreviaturasQuestionarioServices.HashAbreviaturas
        FillDG()
    End Sub

    Private Sub FillDG()
        DG.Clear()
        For Each p In q.GetPerguntasOrdenadas()
            ' A question with no stored abbreviation gets a new one with Id 0 and an empty
            ' Designacao, so every row has an object to edit and save.
            Dim a = hash.Try(p.ID, New PAAServices.Questionarios.AbreviaturasQuestionario With {
                .Id = 0, '-> 0 p/ indicar que ainda não gravou
                .IdQuestao = p.ID,
                .Designacao = "" '-> ""; caso contrário dá problemas ao submeter
            })

            Dim tag As New cTag With {
                .abreviatura = a,
                .pergunta = p
            }

            DG.Rows.Add({p.Texto, a.Designacao, p.ToolTip})
            UiExtensions.LastRow(DG).Tag = tag
        Next
    End Sub

    Private Sub DG_CellValueChanged(sender As Object, e As Gizmox.WebGUI.Forms.DataGridViewCellEventArgs) Handles DG.CellValueChanged
        ' Header-row events arrive with a negative row index and carry no Tag.
        If e.RowIndex < 0 Then Exit Sub

        ' The changed cell's row is taken from the event's row index.
        Dim tag As cTag = DG.Rows(e.RowIndex).Tag

        Select Case e.ColumnIndex
            Case dgtAbreviatura.Index
                tag.abreviatura.Designacao = DG.Rows(e.RowIndex).Cells(dgtAbreviatura.Name).Value
            Case dgtTooltip.Index
                tag.pergunta.ToolTip = DG.Rows(e.RowIndex).Cells(dgtTooltip.Name).Value
        End Select
    End Sub

    Private Sub btnGravar_Click(sender As Object, e As System.EventArgs) Handles _
        btnGravar.Click

        Dim L As New List(Of PAAServices.Questionarios.AbreviaturasQuestionario)

        For Each r As Gizmox.WebGUI.Forms.DataGridViewRow In DG.Rows
            ' Unchanged rows are saved too, including new entries still at Id 0.
            L.Add(CType(r.Tag, cTag).abreviatura)
        Next

        PAAServices.Questionarios.AbreviaturasQuestionarioServices.Save(L)
        PAAServices.Questionarios.QuestionarioService.Update(q, UserSession.Get.AnoLetivo)

        Me.Close()
        Me.Dispose()
    End Sub

    Private Class cTag
        Public Property abreviatura As PAAServices.Questionarios.AbreviaturasQuestionario
        Public Property pergunta As PAAServices.Questionarios.Pergunta
    End Class
End Class
