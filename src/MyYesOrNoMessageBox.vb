''' <summary>
''' Shows a yes/no dialog whose message text and close-label visibility are set through write-only
''' properties. Either button closes and disposes the form, raises its matching event, and then
''' detaches every handler from both events. The close label closes the form without raising either
''' event.
''' </summary>
Public Class MyYesOrNoMessageBox
  Inherits InovarMais.Core.Web.FormBase

  <System.ComponentModel.Browsable(False)> _
  Public WriteOnly Property _TituloMensagem() As String
    Set(ByVal value As String)

    End Set
  End Property

  <System.ComponentModel.Browsable(False)> _
  Public WriteOnly Property _ConteudoMensagem() As String
    Set(ByVal value As String)
      Me.txtMsg.Text = value
    End Set
  End Property

  <System.ComponentModel.Browsable(False)> _
  Public WriteOnly Property _MostraBotaoFechar() As Boolean
    Set(ByVal value As Boolean)
      Me.lblFechar.Visible = value
    End Set
  End Property

  Public Event BotaoNaoClicked()
  Public Event BotaoSimClicked()

  Private Sub BtNao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtNao.Click
    Me.Close()
    Me.Dispose()

    ' This is raised after Dispose, so subscribers run once the form is already closed.
    RaiseEvent BotaoNaoClicked()

    Me.DisposeHandlers()
  End Sub

  Private Sub BtSim_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSim.Click
    Me.Close()
    Me.Dispose()

    RaiseEvent BotaoSimClicked()

    Me.DisposeHandlers()
  End Sub

  Private Sub btFechar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblFechar.Click
    Me.Close()
    Me.Dispose()
    Me.DisposeHandlers()
  End Sub

  Private Sub DisposeHandlers()
    ' The event's backing delegate is Nothing when no handler is attached, so the check avoids a
    ' null reference.
    If Me.BotaoNaoClickedEvent IsNot Nothing Then
      ' The handlers are copied into an array first, so removing them inside the loop does not
      ' disturb what is being walked.
      Dim lDelegates() As [Delegate] = Me.BotaoNaoClickedEvent.GetInvocationList()
      For Each lD As [Delegate] In lDelegates
        RemoveHandler Me.BotaoNaoClicked, CType(lD, BotaoNaoClickedEventHandler)
      Next lD
    End If

    If Me.BotaoSimClickedEvent IsNot Nothing Then
      Dim lDelegates() As [Delegate] = Me.BotaoSimClickedEvent.GetInvocationList()
      For Each lD As [Delegate] In lDelegates
        RemoveHandler Me.BotaoSimClicked, CType(lD, BotaoSimClickedEventHandler)
      Next lD
    End If
  End Sub

  Private Sub MyYesOrNoMessageBox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
    Me.lblFechar.Focus()
  End Sub


End Class
