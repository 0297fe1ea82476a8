' Lets the user download documents for an activity (proposals, evaluations, participant
' evaluations and other evaluations) as PDF, Word or Excel files. Populate must run first: it
' stores the current activity and an activity list, and enables only the panels whose data exist.
' Each click handler creates a generator and passes it the single activity or the whole list,
' depending on ckbTodas. It then sends the returned bytes under a fixed file name and content
' type. With the list, Word and Excel output is sent as a zip archive, while PDF stays one file.
Imports Gizmox.WebGUI.Forms
Imports InovarMais.Core.Web
Imports InovarMais.Core.Shared
Imports PAAServices.Atividades
Imports PAAServices.Utilizadores

Public Class JImpressoes
    Inherits FormBase
    ''' <summary>
    ''' Activity the form was opened for, set by Populate; every handler builds from it when
    ''' ckbTodas is unchecked.
    ''' </summary>
    Private atv As Atividade
    ''' <summary>
    ''' Activities passed to Populate; every handler builds from this list instead when ckbTodas is
    ''' checked.
    ''' </summary>
    Private lAtv As List(Of Atividade)
    Public Sub Populate(ByVal at As Atividade, ByVal lAt As List(Of Atividade))
        atv = at
        lAtv = lAt
        ' Both evaluation panels start disabled and are re-enabled below only when their data
        ' exist. PAAvalParticipantes is not reset here, so it keeps whatever state it had before
        ' this call.
        PAAvaliacao.Enabled = False
        PAAvaliacaoOutros.Enabled = False
        ' The all-activities option is shown only when the current profile's ID equals the
        ' approver profile's ID.
        ckbTodas.Visible = UserSession.Get().currentProfile.ID = Perfil.Aprovador.ID

        ' Enablement looks only at the single activity at, not at the list, even though the
        ' buttons can later build from the list.
        If AvaliacaoDinamizadorService.GetAvaliacoesDaAtividade(at.Id).Count > 0 Then
            PAAvaliacaoOutros.Enabled = True
            ' Button templates are assigned only inside these branches, so buttons of a disabled
            ' panel keep their previous template.
            btPdfAvalOutros.CustomTemplate = "btPdf"
            btDocAvalOutros.CustomTemplate = "btWord"
            btExcelAvalOutros.CustomTemplate = "btExcel"
        End If

        ' The participant evaluations panel needs at least one student response for this activity.
        If StudentResponseService.GetActivityResponses(at.Id).Count > 0 Then
            PAAvalParticipantes.Enabled = True
            btPdfAvalParticipantes.CustomTemplate = "btPdf"
        End If

        ' Evaluations can be printed only once the activity's state is Realizada.
        If at.EstadoAtivade = EstadoAtivade.Realizada Then
            PAAvaliacao.Enabled = True
            btPdfAvaliacao.CustomTemplate = "btPdf"
            btDocAvaliacao.CustomTemplate = "btWord"
            btExAvaliacao.CustomTemplate = "btExcel"
        End If
    End Sub

    ''' <summary>
    ''' Proposal builds take ckbComData.Checked as an extra argument; the evaluation handlers pass
    ''' no such flag.
    ''' </summary>
    Private Sub btPdfProposta_Click(sender As Object, e As EventArgs) Handles btPdfProposta.Click
        Dim doc As New GenerateProposta
        If ckbTodas.Checked Then
            Me.SendFile(doc.Build(lAtv, ImpressoesHelper.TipoDoc.PDF, ckbComData.Checked), "Propostas.pdf", DownloadContentType.Pdf)
        Else
            Me.SendFile(doc.Build(atv, ImpressoesHelper.TipoDoc.PDF, ckbComData.Checked), "Proposta.pdf", DownloadContentType.Pdf)
        End If
    End Sub

    Private Sub btPdfAvaliacao_Click(sender As Object, e As EventArgs) Handles btPdfAvaliacao.Click
        Dim doc As New GenerateAvaliacao
        If ckbTodas.Checked Then
            Me.SendFile(doc.Build(lAtv, ImpressoesHelper.TipoDoc.PDF), "Avaliacoes.pdf", DownloadContentType.Pdf)
        Else
            Me.SendFile(doc.Build(atv, ImpressoesHelper.TipoDoc.PDF), "Avaliacao.pdf", DownloadContentType.Pdf)
        End If
    End Sub

    Private Sub btDocProposta_Click(sender As Object, e As EventArgs) Handles btDocProposta.Click
        Dim doc As New GenerateProposta
        If ckbTodas.Checked Then
            ' For the list, the Word output is sent as a zip named Propostas.zip rather than one
            ' docx.
            Me.SendFile(doc.Build(lAtv, ImpressoesHelper.TipoDoc.Word, ckbComData.Checked), "Propostas.zip", DownloadContentType.Zip)
        Else
            Me.SendFile(doc.Build(atv, ImpressoesHelper.TipoDoc.Word, ckbComData.Checked), "Proposta.docx", DownloadContentType.Word)
        End If
    End Sub

    Private Sub btDocAvaliacao_Click(sender As Object, e As EventArgs) Handles btDocAvaliacao.Click
        Dim doc As New GenerateAvaliacao
        If ckbTodas.Checked Then
            Me.SendFile(doc.Build(lAtv, ImpressoesHelper.TipoDoc.Word), "Avaliacoes.zip", DownloadContentType.Zip)
        Else
            Me.SendFile(doc.Build(atv, ImpressoesHelper.TipoDoc.Word), "Avaliacao.docx", DownloadContentType.Word)
        End If
    End Sub

    Private Sub btExProposta_Click(sender As Object, e As EventArgs) Handles btExProposta.Click
        Dim doc As New GenerateProposta
        If ckbTodas.Checked Then
            Me.SendFile(doc.Build(lAtv, ImpressoesHelper.TipoDoc.Excel, ckbComData.Checked), "Propostas.zip", DownloadContentType.Zip)
        Else
            Me.SendFile(doc.Build(atv, ImpressoesHelper.TipoDoc.Excel, ckbComData.Checked), "Proposta.xlsx", DownloadContentType.Excel)
        End If
    End Sub

    Private Sub btExAvaliacao_Click(sender As Object, e As EventArgs) Handles btExAvaliacao.Click
        Dim doc As New GenerateAvaliacao
        If ckbTodas.Checked Then
            Me.SendFile(doc.Build(lAtv, ImpressoesHelper.TipoDoc.Excel), "Avaliacoes.zip", DownloadContentType.Zip)
        Else
            Me.SendFile(doc.Build(atv, ImpressoesHelper.TipoDoc.Excel), "Avaliacao.xlsx", DownloadContentType.Excel)
        End If
    End Sub

    ''' <summary>
    ''' Handles the participant evaluations PDF button; both branches send the same file name, and
    ''' the result is sent without a Nothing check.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles btPdfAvalParticipantes.Click
        Dim doc As New GenerateAvalParticipantes
        If ckbTodas.Checked Then
            Me.SendFile(doc.Build(lAtv), "AvaliacaoParticipantes.pdf", DownloadContentType.Pdf)
        Else
            Me.SendFile(doc.Build(atv), "AvaliacaoParticipantes.pdf", DownloadContentType.Pdf)
        End If
    End Sub

    ''' <summary>
    ''' This generator can return Nothing. In that case a warning is shown and no file is sent,
    ''' unlike the handlers above.
    ''' </summary>
    Private Sub btPdfAvalOutros_Click(sender As Object, e As EventArgs) Handles btPdfAvalOutros.Click
        Dim doc As New GenerateAvaliacaoOutros
        If ckbTodas.Checked Then
            Dim aux() As Byte = doc.Build(lAtv, ImpressoesHelper.TipoDoc.PDF)
            If aux Is Nothing Then
                MyMsg.W("Não existem dados a imprimir.")
                Exit Sub
            End If
            Me.SendFile(aux, "AvaliacoesOutros.pdf", DownloadContentType.Pdf)
        Else
            Dim aux() As Byte = doc.Build(atv, ImpressoesHelper.TipoDoc.PDF)
            If aux Is Nothing Then
                MyMsg.W("Não existem dados a imprimir.")
                Exit Sub
            End If
            Me.SendFile(aux, "AvaliacaoOutros.pdf", DownloadContentType.Pdf)
        End If
    End Sub

    ''' <summary>
    ''' Same Nothing check as the PDF handler; for the list the Word output is sent as a zip.
    ''' </summary>
    Private Sub btWordAvalOutros_Click(sender As Object, e As EventArgs) Handles btDocAvalOutros.Click
        Dim doc As New GenerateAvaliacaoOutros
        If ckbTodas.Checked Then
            Dim aux() As Byte = doc.Build(lAtv, ImpressoesHelper.TipoDoc.Word)
            If aux Is Nothing Then
                MyMsg.W("Não existem dados a imprimir.")
                Exit Sub
            End If
            Me.SendFile(aux, "AvaliacoesOutros.zip", DownloadContentType.Zip)
        Else
            Dim aux() As Byte = doc.Build(atv, ImpressoesHelper.TipoDoc.Word)
            If aux Is Nothing Then
                MyMsg.W("Não existem dados a imprimir.")
                Exit Sub
            End If
            Me.SendFile(aux, "AvaliacaoOutros.docx", DownloadContentType.Word)
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as the Word handler: a zip for the list and an xlsx for the single activity.
    ''' </summary>
    Private Sub btExcelAvalOutros_Click(sender As Object, e As EventArgs) Handles btExcelAvalOutros.Click
        Dim doc As New GenerateAvaliacaoOutros
        If ckbTodas.Checked Then
            Dim aux() As Byte = doc.Build(lAtv, ImpressoesHelper.TipoDoc.Excel)
            If aux Is Nothing Then
                MyMsg.W("Não existem dados a imprimir.")
                Exit Sub
            End If
            Me.SendFile(aux, "AvaliacoesOutros.zip", DownloadContentType.Zip)
        Else
            Dim aux() As Byte = doc.Build(atv, ImpressoesHelper.TipoDoc.Excel)
            If aux Is Nothing Then
                MyMsg.W("Não existem dados a imprimir.")
                Exit Sub
            End If
            Me.SendFile(aux, "AvaliacaoOutros.xlsx", DownloadContentType.Excel)
        End If
    End Sub
End Class
