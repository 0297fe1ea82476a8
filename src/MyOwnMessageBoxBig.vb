' Form that shows a long text message. OK closes and disposes the form. Print sends the text as a
' UTF-8 plain-text download named by fileName.
Imports Gizmox.WebGUI.Forms
Imports InovarMais.Core.Web
Imports InovarMais.Core.Shared
Imports System.Text

Public Class MyOwnMessageBoxBig
    Inherits FormBase

    ''' <summary>
    ''' Defaults to "log.txt" unless SetFileName is called before Print is clicked.
    ''' </summary>
    Private fileName As String = "log.txt"

    Public Sub SetFileName(ByVal name As String)
        Me.fileName = name
    End Sub

    Public Sub SetTitle(ByVal title As String)
        Me.Text = title
    End Sub

    Public Sub SetMessage(ByVal message As String)
        Me.txtMsg.Text = message
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        Me.Close()
        Me.Dispose()

    End Sub

    Private Sub MyOwnMessageBox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.btnOK.Focus()
    End Sub

    Private Sub btPrint_Click(sender As Object, e As EventArgs) Handles btPrint.Click

        Me.SendFile(Encoding.UTF8.GetBytes(txtMsg.Text), Me.fileName, DownloadContentType.TextPlain)

    End Sub
End Class
