' Shows the attachments of one annual plan in a grid and lets the user upload, download, edit,
' publish and delete them. PopulateForm must run first, because every service call uses the stored
' plan id. FillGrid reloads rows from the service and puts each AnexoPlano in its row Tag, which
' the click and edit handlers read back. Uploads and edits are saved at once.
Imports Gizmox.WebGUI.Common.Resources
Imports Gizmox.WebGUI.Forms
Imports InovarMais.Core.Shared
Imports InovarMais.Core.Web
Imports InovarMais.Core.Web.MaisUser
Imports CalneVex.UiExtensions
Imports System.IO
Imports System.ComponentModel
Imports PAAServices.PlanosAnuais
Imports PAAServices.Ficheiros

Public Class JAnexosPlanos
    Inherits FormBase
    ''' <summary>
    ''' Stays 0 until PopulateForm sets it.
    ''' </summary>
    Dim idPlano As Integer
    Public Sub PopulateForm(idPlano As Integer)

        Me.idPlano = idPlano

        FillGrid()
    End Sub

    Private Sub FillGrid()

        dgtDelete.SetBtDeleteTemplate()

        DG.Rows.Clear()
        Dim anexos = PlanoAnualService.GetAnexosPlano(idPlano)
        For Each anexoPlano As AnexoPlano In anexos
            DG.Rows.Add({anexoPlano.rFicheiro.Nome, anexoPlano.rFicheiro.Descricao, anexoPlano.rPublicacao.Publicar})
            ' Later handlers recover the attachment from the row through this Tag.
            DG.LastRow.Tag = anexoPlano
        Next

    End Sub

    Private Sub btnAdicionar_Click(sender As Object, e As EventArgs) Handles btnAdicionar.Click
        OpenFileDialog1.ShowDialog()
    End Sub

    Private Sub OpenFileDialog1_FileOk(sender As Object, e As CancelEventArgs) Handles OpenFileDialog1.FileOk
        For Each i In OpenFileDialog1.Files
            ' The display name comes from the posted file handle, while the bytes are read from
            ' the path given by the loop key.
            Dim fileName = Path.GetFileName(CType(OpenFileDialog1.Files.Item(i), HttpPostedFileHandle).PostedFileName)
            Dim fileContent = File.ReadAllBytes(CStr(i))
            ' Each upload is saved as new: zero ids, empty description, not published.
            PlanoAnualService.SaveAnexoPlano(New AnexoPlano With {.rFicheiro = New Ficheiro With {.ID = 0, .Descricao = "", .Nome = fileName, .Conteudo = fileContent}, .rPublicacao = New PublicacaoAnexo With {.Id = 0, .IdAnexo = 0, .Publicar = False}}, idPlano)
        Next
        ' A reload gives the new rows Tags holding the saved attachments.
        FillGrid()
    End Sub

    Private Sub DG_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DG.CellClick
        If e.RowIndex >= 0 Then
            Dim anexoPlano = TryCast(DG.Rows(e.RowIndex).Tag, AnexoPlano)
            If e.ColumnIndex = dgtDelete.Index Then
                ' Deletion waits for a yes answer, and DeleteCurrent then acts on the grid's
                ' current row, not on e.RowIndex.
                MyMsg.YN("Deseja remover o anexo?", AddressOf DeleteCurrent)
            ElseIf e.ColumnIndex = dgtFicheiro.Index Then
                SendFile(anexoPlano.rFicheiro.Conteudo, anexoPlano.rFicheiro.Nome, DownloadContentType.Octet_stream)
            End If
        End If
    End Sub

    Private Sub DeleteCurrent()
        PlanoAnualService.DeleteAnexoPlano(TryCast(DG.CurrentRow.Tag, AnexoPlano), idPlano)
        ' Only this row is removed; the grid is not reloaded.
        DG.Rows.Remove(DG.CurrentRow)

    End Sub

    Private Sub DG_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles DG.CellEndEdit
        If e.RowIndex >= 0 Then
            Dim r = DG.Rows(e.RowIndex)
            ' Editing either column saves both the description and the publish flag.
            If {dgtDescricao.Index, dgtPublicado.Index}.Contains(e.ColumnIndex) Then
                Dim anexoPlano = TryCast(r.Tag, AnexoPlano)
                anexoPlano.rFicheiro.Descricao = CStr(r.Cells(dgtDescricao.Index).Value)
                anexoPlano.rPublicacao.Publicar = CBool(r.Cells(dgtPublicado.Index).Value)

                PlanoAnualService.SaveAnexoPlano(anexoPlano, idPlano)
            End If
        End If
    End Sub
End Class
