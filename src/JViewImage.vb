' Shows an image built from bytes and lets the user delete it; Populate must run first so the
' button has the right id to delete.
Imports Gizmox.WebGUI.Forms
Imports Gizmox.WebGUI.Common
Imports InovarMais.Core.Web
Imports PAAServices.Atividades

Public Class JViewImage

    Public Event EscondeBotao()
    Private _idImagem As Integer

    Public Sub Populate(img As Byte(), idImagem As Integer)

        _idImagem = idImagem
        Me.picBox.Image = New ImageResourceHandle(img, "")

    End Sub


    Private Sub btnAnexos_Click(sender As Object, e As EventArgs) Handles btnAnexos.Click

        ActivityImageService.Delete(_idImagem)

        Me.Close()
        Me.Dispose()

        ' Raised only after the form is closed and disposed.
        RaiseEvent EscondeBotao()

    End Sub

End Class
