' A settings panel that loads the school's data record into the SMTP, endpoint and notification
' controls and writes edits back through the same service. Populate fills everything and must run
' first, because AddEmail loads the shared escola field that every other method and handler reads
' or writes. Both save buttons copy the form fields into escola and persist it. The endpoint
' checkbox persists on its own. The test email reloads the stored record instead of reading the
' form.
Imports InovarMais.Core
Imports InovarMais.Core.Web
Imports Gizmox.WebGUI.Forms
Imports PAAServices.DadosEscola
Imports i9.endpoint

Public Class MenuConfigTecnica
    Inherits UserControlBase
    Implements ImMenu

    ''' <summary>
    ''' Set only in AddEmail; the handlers rely on it being loaded first.
    ''' </summary>
    Private escola As PAAServices.DadosEscola.DadosEscola

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

#Region "ImModulo"
    Public Overloads Sub Populate() Implements ImMenu.Populate

        Try

            ' Order matters: AddEmail loads escola, and AddNotificacoes dereferences it.
            AddEmail()
            AddEndPoints()
            AddNotificacoes()

            Dim urlFull As String = System.Web.HttpContext.Current.Request.Url.OriginalString.ToLower
            Dim split1 As String = urlFull
            ' The prefix is everything before the first "route" or, failing that, "inicial.wgx";
            ' if neither occurs, the whole lowercased URL is kept and the viewer path is appended
            ' to it.
            If urlFull.Contains("route") Then
                split1 = Split(urlFull, "route")(0)
            ElseIf urlFull.Contains("inicial.wgx") Then
                split1 = Split(urlFull, "inicial.wgx")(0)
            End If
            Dim url As String = split1 & "/viewer/app/index.html"
            LinkLabel1.Url = url
            LinkLabel1.Text = url
            LinkLabel1.RegisterClientAction("open", url, "_blank")

        Catch ex As System.Exception

            MyMsgBig.W(ex.ToString)

        End Try

    End Sub

    Private Sub AddNotificacoes()

        rbtHorarioEspecifico.Checked = escola.NotificacoesNumHorario
        ' Only the hour and minute are shown; Save rebuilds the date part.
        dtpHoras.Value = escola.HorarioNotificacao.Hour
        dtpMinutos.Value = escola.HorarioNotificacao.Minute

    End Sub

    Private Sub AddEndPoints()

        Dim _Endpoint As New i9.endpoint.Menu With {
            .Dock = DockStyle.Fill}
        _Endpoint.Populate(InovarMais.Core.Shared.AppItem.PAA, Utils.URL)
        PAEndPoint.Controls.Add(_Endpoint)

    End Sub

    Private Sub AddEmail()

        escola = PAAServices.DadosEscola.DadosEscolaService.Get()
        txtServidor.Text = escola.SMTP
        txtLogin.Text = escola.LoginSMTP
        txtPassword.Text = escola.PasswSMTP
        txtPorta.Text = escola.PortaSMTP
        ckbSSL.Checked = escola.SMTPEnableSSL
        ckbDispEndPoints.Checked = escola.DisponibilizarEndPoints

    End Sub

    Private Sub Save()

        escola.SMTP = txtServidor.Text
        escola.LoginSMTP = txtLogin.Text
        escola.PasswSMTP = txtPassword.Text
        escola.PortaSMTP = txtPorta.Text
        escola.SMTPEnableSSL = ckbSSL.Checked
        escola.NotificacoesNumHorario = rbtHorarioEspecifico.Checked
        ' Uses today's date with the picked hour and minute and zero seconds, e.g. pickers 14 and
        ' 30 give today at 14:30:00.
        escola.HorarioNotificacao = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, Convert.ToInt32(dtpHoras.Value), Convert.ToInt32(dtpMinutos.Value), 0)
        PAAServices.DadosEscola.DadosEscolaService.Save(escola)

    End Sub
#End Region

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click

        Save()

    End Sub

    ''' <summary>
    ''' Saves immediately, independent of the save buttons, and writes whatever escola currently
    ''' holds.
    ''' </summary>
    Private Sub ckbDispEndPoints_CheckedChanged(sender As Object, e As EventArgs) Handles ckbDispEndPoints.CheckedChanged

        escola.DisponibilizarEndPoints = ckbDispEndPoints.Checked
        ' Any stored time with a year before 1900 is replaced by 1 Jan 1900 before saving.
        If escola.HorarioNotificacao.Year < 1900 Then escola.HorarioNotificacao = New Date(1900, 1, 1)
        PAAServices.DadosEscola.DadosEscolaService.Save(escola)

    End Sub

    Private Sub btTestar_Click(sender As Object, e As EventArgs) Handles btTestar.Click

        Using modal As New JEmail(AddressOf SendEmail)
            modal.ShowDialog()
        End Using

    End Sub

    Private Sub SendEmail(ByVal email As String)

        ' Reads the stored settings, not the text boxes, so unsaved edits are not tested. The SMTP
        ' login is also the sender, with no CC recipients. An empty or null returned message is
        ' treated as success.
        Dim escola As PAAServices.DadosEscola.DadosEscola = PAAServices.DadosEscola.DadosEscolaService.Get()
        Dim lista As New List(Of String)
        lista.Add(email)
        Dim message As String = New PAAServices.Email.EmailService().Send_Implementation(escola.SMTP, escola.LoginSMTP, escola.PasswSMTP, Convert.ToInt32(escola.PortaSMTP), escola.SMTPEnableSSL, "Teste PAA", "Sou email de teste.", escola.LoginSMTP, lista.ToArray, New List(Of String)().ToArray)
        If Not String.IsNullOrEmpty(message) Then
            MyMsgBig.W(message)
        Else
            MyMsg.W("Enviado sem nenhum erro detetado.")
        End If

    End Sub

    Private Sub rbtHorarioEspecifico_CheckedChanged(sender As Object, e As EventArgs) Handles rbtHorarioEspecifico.CheckedChanged

        ' Hour and minute can be edited only when a specific notification time is chosen.
        dtpHoras.Enabled = rbtHorarioEspecifico.Checked
        dtpMinutos.Enabled = rbtHorarioEspecifico.Checked

    End Sub

    Private Sub btGuardar2_Click(sender As Object, e As EventArgs) Handles btGuardar2.Click

        Save()

    End Sub
End Class
