Option Explicit On
Option Strict On

Imports Gizmox.WebGUI.Forms
Imports Gizmox.WebGUI.Common

Public Class JValidacoes
    Inherits Gizmox.WebGUI.Forms.Form

#Region " Delegates "

    ''' <summary>
    ''' Define o delegate de click no botão para ação
    ''' </summary>
    Public Event OpenMultiTask()

    ''' <summary>
    ''' Trata evento de click no label por avaliar
    ''' </summary>
    Public Event PorAvaliar()

#End Region

    ''' <summary>
    ''' Stays False until Populate runs.
    ''' </summary>
    Public temDados As Boolean

    Public Sub Populate()

        Me.lblAprovarCount.Text = CStr(PAAServices.Atividades.ValidationsService.ExistePropostasPorAprovar(UserSession.Get().AnoLetivo))
        Me.lblAvaliarCount.Text = CStr(PAAServices.Atividades.ValidationsService.ExisteAtividadesPorAvaliar(UserSession.Get().AnoLetivo))
        Me.lblPublicarCount.Text = CStr(PAAServices.Atividades.ValidationsService.ExistePropostasPorPublicar(UserSession.Get().AnoLetivo))

        ' True when any of the three labels shows something other than "0". It reads the label
        ' text, so it only holds after the three assignments above.
        Me.temDados = (Me.lblAprovarCount.Text <> "0" Or Me.lblAvaliarCount.Text <> "0" Or Me.lblPublicarCount.Text <> "0")

    End Sub

    ''' <summary>
    ''' Quando clicado para ir por avaliar
    ''' </summary>
    Private Sub lblAvaliar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblAvaliar.Click
        'Fecha o panel
        Me.Close()
        ' The form is already disposed when PorAvaliar fires, so handlers must not touch this
        ' form's controls.
        Me.Dispose()
        'Levanta evento de click
        RaiseEvent PorAvaliar()
    End Sub

    ''' <summary>
    ''' Quando clicado para ir por publicar
    ''' </summary>
    Private Sub lblPublicar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblPublicar.Click
        'Fecha o panel
        Me.Close()
        Me.Dispose()
        'Levanta evento de click
        RaiseEvent OpenMultiTask()
    End Sub

    ''' <summary>
    ''' Trata click do label que manda para as propostas por aprovar
    ''' </summary>
    Private Sub lblAprovar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblAprovar.Click
        'Fecha o panel
        Me.Close()
        ' Both proposal entries raise OpenMultiTask, so the host cannot tell which one was
        ' clicked.
        Me.Dispose()
        'Levanta evento de click
        RaiseEvent OpenMultiTask()
    End Sub

End Class
