' A yes/no dialog with one checkbox option. The constructor fills in the message and option text
' and keeps a caller value. Yes and No close and dispose the form, then raise their event with the
' checkbox state and that value, then detach every subscriber. The close label ends the dialog
' without raising either event.
Imports Gizmox.WebGUI.Forms
Imports InovarMais.Core.Web

Public Class MyYesOrNoMessageBoxWithOp
    Inherits FormBase

    ''' <summary>
    ''' Handed back unchanged in whichever answer event is raised; the form itself never reads it.
    ''' </summary>
    Private _parm As Object

    Public Sub New(mensagem As String, mostraBtFechar As Boolean, opText As String, parm As Object)
        InitializeComponent()
        Me.txtMsg.Text = mensagem
        Me.lblFechar.Visible = mostraBtFechar
        ' Wired by hand rather than with Handles, so closing this way skips both answer events.
        AddHandler Me.lblFechar.Click, AddressOf btFechar_Click
        Me.ckOp.Text = opText

        Me._parm = parm
    End Sub

    Public Event BotaoNaoClicked(OpChosen As Boolean, parm As Object)
    Public Event BotaoSimClicked(OpChosen As Boolean, parm As Object)

    Private Sub BtNao_Click(sender As System.Object, e As System.EventArgs) Handles BtNao.Click
        Me.Close()
        Me.Dispose()
        RaiseEvent BotaoNaoClicked(Me.ckOp.Checked, Me._parm)
        DisposeHandlers()
    End Sub

    Private Sub BtSim_Click(sender As System.Object, e As System.EventArgs) Handles BtSim.Click
        Me.Close()
        Me.Dispose()
        RaiseEvent BotaoSimClicked(Me.ckOp.Checked, Me._parm)
        DisposeHandlers()
    End Sub

    Private Sub btFechar_Click(sender As Object, e As EventArgs)
        Me.Close()
        Me.Dispose()
        DisposeHandlers()
    End Sub

    ''' <summary>
    ''' Removes each delegate in both invocation lists so the disposed form keeps no references to
    ''' callers' handlers; the event fields are Nothing when nobody subscribed.
    ''' </summary>
    Private Sub DisposeHandlers()
        If Not BotaoNaoClickedEvent Is Nothing Then
            Dim dlgs() = BotaoNaoClickedEvent.GetInvocationList()
            For Each dlg In dlgs
                RemoveHandler BotaoNaoClicked, dlg
            Next
        End If
        If Not BotaoSimClickedEvent Is Nothing Then
            Dim dlgs() = BotaoSimClickedEvent.GetInvocationList()
            For Each dlg In dlgs
                RemoveHandler BotaoSimClicked, dlg
            Next
        End If
    End Sub

    Private Sub MyYesOrNoMessageBox_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.lblFechar.Focus()
    End Sub
End Class
