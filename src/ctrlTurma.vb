' Lists a year's class options in a grid, one row per option with a check box, and turns the
' checked rows back into answers. Populate sets the column header to the year name, checks each
' row whose option ID appears among the given answers, and keeps the option in the row's Tag.
' GetAnswers reads the ID and text back from that Tag for each checked row, and the header check
' box sets every row to its own state.
Imports Gizmox.WebGUI.Forms
Imports InovarMais.Core.Web.Extensions.UI

Public Class ctrlTurma
    Public Sub Populate(nomeAno As String, lTurmas As List(Of PAAServices.Questionarios.OpcaoResposta), respostas As List(Of PAAServices.Questionarios.PerguntaComRespostas.Resposta))
        dgtTurma.HeaderText = nomeAno
        DG.Clear()
        For Each x In lTurmas
            Dim hasRows = respostas.Where(Function(y) y.ID = x.ID).Count > 0
            DG.Rows.Add(x.Valor, hasRows)
            DG.LastRow.Tag = x
            DG.LastRow.Cells(dgtTurma.Name).ToolTipText = x.Valor
        Next
    End Sub

    Private Sub ckbAll_CheckedChanged(sender As Object, e As EventArgs) Handles ckbAll.CheckedChanged
        For Each r As DataGridViewRow In DG.Rows
            r.Cells(dgtCkb.Name).Value = Me.ckbAll.Checked
        Next
    End Sub

    Public Function GetAnswers() As List(Of PAAServices.Questionarios.PerguntaComRespostas.Resposta)
        Dim l As New List(Of PAAServices.Questionarios.PerguntaComRespostas.Resposta)
        For Each r As DataGridViewRow In DG.Rows
            If r.Cells(dgtCkb.Name).Value Then
                Dim ori As PAAServices.Questionarios.OpcaoResposta = CType(r.Tag, PAAServices.Questionarios.OpcaoResposta)
                l.Add(New PAAServices.Questionarios.PerguntaComRespostas.Resposta With {
                      .ID = ori.ID,
                      .ValorText = ori.Valor
                } )
            End If
        Next
        Return l
    End Function
End Class
