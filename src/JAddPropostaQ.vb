' Lists the questions of the questionnaire matching Proposta.ID that q does not already link, and
' returns the user's checked ones through AddExistingQ.
Imports InovarMais.Core.Web
Imports Gizmox.WebGUI.Forms
Imports PAAServices
Imports PAAServices.Questionarios

Public Class JAddPropostaQ 
    Inherits FormBase

    Public Event AddExistingQ(ByVal lQ As List(Of Pergunta))

    Public Sub Populate(q As Questionarios.Questionario)
        ' These are the IDs of questions q already links, and matching source questions are
        ' skipped below.
        Dim lIDs = (From y In q.Perguntas Select y.IDAssociacao).Distinct.ToList

        ' First throws if no questionnaire in the session's school year has this ID.
        Dim lP = (From x In Questionarios.QuestionarioService.Get(UserSession.Get.AnoLetivo) Where x.ID = Proposta.ID).First

        LV.Items.Clear()

        For Each p In lP.Perguntas
            If Not lIDs.Contains(p.ID) Then
                AddRow(p)
            End If
        Next

        LV.Update()

    End Sub

    Private Sub AddRow(p As Questionarios.Pergunta)
        Dim lvi As New ListViewItem(p.Texto)
        ' Tag keeps the Pergunta so the save handler can return it.
        lvi.Tag = p
        LV.Items.Add(lvi)
    End Sub

    Private Sub btnGravar_Click(sender As Object, e As EventArgs) Handles btnGravar.Click
        Dim lQ As New List(Of Questionarios.Pergunta)
        For Each c As ListViewItem In LV.CheckedItems
            lQ.Add(c.Tag)
        Next

        Me.Close()
        Me.Dispose()
        ' This is raised after the form is closed and disposed, and the list may be empty.
        RaiseEvent AddExistingQ(lQ)
    End Sub
End Class
