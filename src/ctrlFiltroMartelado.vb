' Fills a filter from a proponent name and date-range strings and reads it back as answers keyed
' by fixed identifiers, adding only the fields that are set.
Imports Gizmox.WebGUI.Forms
Imports InovarMais.Core.Web

Public Class ctrlFiltroMartelado
    Inherits UserControlBase

    Public Sub Populate(proponente As String, inicio As String, fim As String)

        ClearSelection()
        txtNomeProponente.Text = proponente
        If inicio <> "" Then dtpInicio.Value = CDate(inicio)
        If fim <> "" Then dtpFim.Value = CDate(fim)
        ' The checkbox is set only when a date is given; otherwise it keeps its prior state,
        ' because ClearSelection never resets it.
        If inicio <> "" OrElse fim <> "" Then ckbDatas.Checked = True
    End Sub

    Public Function GetCtrlAnswers() As Dictionary(Of String, List(Of String))

        Dim respostas As New Dictionary(Of String, List(Of String))
        If txtNomeProponente.Text.Trim() <> "" Then respostas("1de58a18-0f3b-41dc-bd10-334743058e94") = {txtNomeProponente.Text}.ToList
        If ckbDatas.Checked = True Then respostas("61ac7ad0-a630-4eaf-880c-670ced8e4283") = {dtpInicio.Value.ToShortDateString(), dtpFim.Value.ToShortDateString()}.ToList

        Return respostas
    End Function

    Public Sub ClearSelection()
        txtNomeProponente.Text = ""
        ' Year N gives the range 1 September N to 31 August N+1.
        dtpInicio.Value = New Date(UserSession.Get().AnoLetivo, 9, 1)
        dtpFim.Value = New Date(UserSession.Get().AnoLetivo + 1, 8, 31)
    End Sub
End Class
