' Shows a dialog with a title, a message and one OK button. Callers set both texts through
' SetTitle and SetMessage, and OK closes and disposes it.
Partial Public Class MyOwnMessageBox
    Inherits InovarMais.Core.Web.FormBase

    Public Sub SetTitle(ByVal title As String)
        Me.lblTitulo.Text = title
    End Sub
    Public Sub SetMessage(ByVal message As String)
        Me.txtMsg.Text = message
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.Close()
        Me.Dispose()
    End Sub

    Private Sub MyOwnMessageBox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The OK button takes focus, so pressing Enter dismisses the dialog at once.
        Me.btnOK.Focus()
    End Sub
End Class
