' Offers a spreadsheet download from ImportacaoVM and an upload whose file is read into a
' DataTable and handed to ImportacaoVM.Importa, with its result shown through MyMsg.W. Popuate
' must run before either button is clicked, since it creates the view model both handlers use.
Imports Gizmox.WebGUI.Forms
Imports System.IO
Imports PAAServices
Imports System.Web.UI.WebControls
Imports InovarMais.Reporting.InovarReportViewer
Imports Telerik.Reporting
Imports Relatorios.PAA
Imports Telerik.Reporting.Processing

Public Class JImportacao
    Inherits InovarMais.Core.Web.FormBase

    Private vmImportacao As ImportacaoVM

    Public Sub Popuate()
        vmImportacao = New ImportacaoVM()
    End Sub

    Private Sub btExcel_Click(sender As Object, e As EventArgs) Handles btExcel.Click
        SendFile(vmImportacao.GetExcel(), "imp.xls", InovarMais.Core.Shared.DownloadContentType.MSExcel)
    End Sub

    Private Sub btImportar_Click(sender As Object, e As EventArgs) Handles btImportar.Click
        OpenFileDialog1.ShowDialog()
    End Sub

    Private Sub OpenFileDialog1_FileOk(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles OpenFileDialog1.FileOk
        Dim dt As DataTable = New DataTable()
        For Each obj In OpenFileDialog1.Files
            Dim name As String = Path.GetFileName(CType(OpenFileDialog1.Files(obj), Gizmox.WebGUI.Common.Resources.HttpPostedFileHandle).PostedFileName)
            Dim bytes As Byte() = File.ReadAllBytes(obj)
            ' Each uploaded file overwrites dt, so only the last file's table reaches Importa.
            dt = ExcelLoader.GetDataTable(obj)
        Next
        MyMsg.W(vmImportacao.Importa(dt))
    End Sub
End Class
