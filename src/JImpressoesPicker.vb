' Lets the user choose activities from a grid and download a generated document for them. Populate
' must run first: it stores the activities and the document kind, hides the Word and Excel buttons
' for participant evaluations, and fills the grid. Each format button sets the output format,
' content type and file extension, then calls GetSelectedToPrint. That method collects the checked
' rows and hands them to the generator for the stored kind, sending the result as a file download.
Imports Gizmox.WebGUI.Forms
Imports InovarMais.Core.Extensions
Imports InovarMais.Core.Shared
Imports InovarMais.Core.Web
Imports InovarMais.Core.Web.Extensions.UI

Public Class JImpressoesPicker
    Inherits FormBase

    ''' <summary>
    ''' Set only by Populate; it picks the generator used in GetSelectedToPrint.
    ''' </summary>
    Private tipo As TipoDocumento
    Private lDados As New List(Of PAAServices.Atividades.Atividade)
    ''' <summary>
    ''' These three fields are set together by each button just before GetSelectedToPrint reads
    ''' them.
    ''' </summary>
    Private docType As ImpressoesHelper.TipoDoc
    Private contentType As DownloadContentType
    Private ext As String

    Public Sub Populate(tipoImpresso As TipoDocumento, lAtividades As List(Of PAAServices.Atividades.Atividade))
        lDados = lAtividades
        If tipoImpresso = TipoDocumento.AvaliacaoParticipantes Then
            ' For participant evaluations, only the PDF button stays usable.
            btDocProposta.Visible = False
            btExProposta.Visible = False
        End If

        tipo = tipoImpresso
        Fill()
    End Sub

    Private Sub Fill()
        ''Preenche a tabela
        DG.Clear
        For Each atv In lDados
            ' Classes are ordered by their year's display order, and each one is shown as the
            ' year's short name plus the class name, so year "7" with class "A" gives "7 A".
            Dim lTurmas = From x In atv.Turmas Order By x.Ano.OrdemDeVisualizacao Select x.Ano.NomeReduzido & " " & x.Nome
            ' The first cell is True, so every activity starts selected.
            DG.Rows.Add(True, atv.Nome, String.Join("; ", atv.PublicoAlvo.Select(Function(x) x.GetDescription)), String.Join("; ", lTurmas), String.Join("; ", atv.Alunos), String.Join("; ", atv.Datas))
            ' The row's Tag keeps the activity so GetSelectedToPrint can get it back.
            DG.LastRow.Tag = atv
        Next

    End Sub

    Private Sub btPdfProposta_Click(sender As Object, e As EventArgs) Handles btPdfProposta.Click
        docType = ImpressoesHelper.TipoDoc.PDF
        contentType = DownloadContentType.Pdf
        ext = ".pdf"
        GetSelectedToPrint()
    End Sub


    Private Sub btDocProposta_Click(sender As Object, e As EventArgs) Handles btDocProposta.Click
        docType = ImpressoesHelper.TipoDoc.Word
        ' Word and Excel output are both sent as a zip.
        contentType = DownloadContentType.Zip
        ext = ".zip"
        GetSelectedToPrint()
    End Sub

    Private Sub btExProposta_Click(sender As Object, e As EventArgs) Handles btExProposta.Click
        docType = ImpressoesHelper.TipoDoc.Excel
        contentType = DownloadContentType.Zip
        ext = ".zip"
        GetSelectedToPrint()
    End Sub

    Private Sub GetSelectedToPrint()
        Dim lAtividades As New List(Of PAAServices.Atividades.Atividade)

        ''Verifica quais estão selecionado para impressão
        For Each R As DataGridViewRow In DG.Rows
            If R.Cells(ckbPrint.Name).Value Then
                lAtividades.Add(R.Tag)
            End If
        Next

        ' With no rows checked, an empty list still reaches the builder.
        Select Case tipo
            Case TipoDocumento.Proposta
                Dim rProposta As New GenerateProposta
                ' Only proposals take the include-date checkbox.
                SendFile(rProposta.Build(lAtividades, docType, ckbComData.Checked), "Propostas" & ext, contentType)
            Case TipoDocumento.Avaliacao
                Dim rAvals As New GenerateAvaliacao
                SendFile(rAvals.Build(lAtividades, docType), "Avaliacoes" & ext, contentType)
            Case TipoDocumento.AvaliacaoParticipantes
                Dim rAvals As New GenerateAvalParticipantes
                Dim b = rAvals.Build(lAtividades)

                ' This builder returns Nothing when there is no data, so a warning replaces the
                ' download.
                If b Is Nothing Then
                    MyMsg.W("Não existem dados para imprimir.")
                Else
                    SendFile(b, "AvaliacoesParticipantes" & ext, contentType)

                End If
        End Select


    End Sub

End Class
