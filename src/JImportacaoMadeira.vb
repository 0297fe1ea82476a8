' A form that loads an uploaded Excel sheet into a DataTable and passes it to ImportacaoVMMadeira
' for the session's school year. The form then shows either a completion message or the returned
' list of problems.
Imports System.IO
Imports System.ComponentModel
Imports Gizmox.WebGUI.Common.Resources
Imports Gizmox.WebGUI.Forms

Public Class JImportacaoMadeira

    ''' <summary>
    ''' This must be called before importing, otherwise the import handler has no
    ''' ImportacaoVMMadeira to call.
    ''' </summary>
    Public Sub Popuate()
        vmImportacao = New ImportacaoVMMadeira
    End Sub

    Private vmImportacao As ImportacaoVMMadeira

    Private Sub btImportar_Click(sender As Object, e As EventArgs) Handles btImportar.Click
        OpenFileDialog1.ShowDialog
    End Sub

    Private Sub OpenFileDialog1_FileOk(sender As Object, e As CancelEventArgs) Handles OpenFileDialog1.FileOk
        Dim retorno As String = ""
        Dim dtTableFinal As New Data.DataTable

        For Each f In OpenFileDialog1.Files

            Dim filename As String = Path.GetFileName(DirectCast(OpenFileDialog1.Files.Item(f), HttpPostedFileHandle).PostedFileName)
            Dim arrContent As Byte() = File.ReadAllBytes(CType(f, String))
            ' Each file replaces the table, so when several files are chosen only the last one's
            ' rows reach Importa.
            dtTableFinal = ExcelLoader.GetDataTableXLSX(f)
        Next
        retorno = vmImportacao.Importa(dtTableFinal, UserSession.Get.AnoLetivo)
        If String.IsNullOrEmpty(retorno) Then
            MyMsg.W("Importação concluída.")
        Else
            MyMsg.W(retorno)
        End If
    End Sub

End Class
