Imports Gizmox.WebGUI.Forms
Imports System.Linq
Imports PAAServices
Imports PAAServices.Utilizadores
Imports System.Collections.Generic
Imports Gizmox.WebGUI.Common.Interfaces
Imports System.Web
Imports System.Web.Security
Imports System.Web.Caching
Imports System.Drawing
Imports InovarDestaques
Imports InovarMais.Core
Imports InovarMais.Core.Ext
Imports InovarMais.Core.Web.Extensions.UI
Imports System.Data.SqlClient
Imports Gizmox.WebGUI.Common.Resources
Imports CalneVex.Utils
Imports PAAServices.Licenca
Imports InovarMais.Core.Shared
Imports PAAServices.TaskLogger
Imports PAAServices.DadosEscola
Imports PAAServices.Professores
Imports InovarServices
Imports i9.SingleSession.UI
Imports System.Web.UI
Imports RestSharp
Imports System.Net

Public Class NewLogin

    Private Sub frmLogin_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim info = AppSession.InfoEscola
        Dim dadosDaEscola = PAAServices.DadosEscola.DadosEscolaService.Get()
        PBLogoCalneVex.Image = MyResources.GetImage(MyResourcesImages.calneVex)
        PBLogo.Image = MyResources.GetImage(MyResourcesImages.spashPAA)
        btEntrar.Image = MyResources.GetIcon(MyResourcesIcons.entrar)
        btEntrar.BackgroundImageLayout = ImageLayout.Stretch
        btEntrar.FlatAppearance.BorderSize = 0
        LblEscola.Text = info.Nome
        txtLogin.Focus()
        VerificarEstadoLicensaOnline()
        VerificarLicenciamentoEAlteraEstadoBotao()
        Dim SessionEvicted As Object
        SessionEvicted = HttpContext.Current.Cache("SessionEvicted " & Me.Session.SessionID)

        If CBool(SessionEvicted) Then
            MyMsg.W(String.Join(vbNewLine, {"Este utilizador foi usado para entrar na aplicação noutro computador e/ou browser.", "Por essa razão esta sessão foi desactivada."}))
            HttpContext.Current.Cache.Remove("SessionEvicted " + Me.Session.SessionID)
        End If

        Pnl_Destaques.Visible = False
        Pnl_LoginDefault.Visible = False
            Dim Footer As MenuDestaquesVM.LoginFooter = MenuDestaquesVM.MostraMensagemLogin(2000, "CalneVex", ColorTranslator.FromHtml("#4B987F"), ColorTranslator.FromHtml("#346A59"), SQL.GetConnectionString(BdItem.InovarClientesv2), SQL.GetConnectionString(BdItem.Diretor))
            If Footer.destaque1.Ativo = False AndAlso Footer.destaque2.Ativo = False Then
                Pnl_LoginDefault.Visible = True
                Pnl_LoginDefault.PopulateForm(Footer)
            Else
                Pnl_Destaques.Visible = True
                Pnl_Destaques.PopulateForm(Footer)
            End If
        PALogoEscola.Image = GetImagem(Footer.Key)

        If InovarDiretorHelper.LoggedFromDiretor(Context) Then
            Dim tokenDiretor = InovarDiretorHelper.GetTokenFromDiretor(Context)
            Dim TokenInfo = InovarDiretorHelper.GetTokenInfo(tokenDiretor)
            If InovarDiretorHelper.IsValidToken(TokenInfo) Then
                Dim utilizadorDiretor = Utilizadores.InovarMembership.GetUser(TokenInfo.IdUser)

                If InovarServices.InovarDiretor.InovarDiretorService.PodeAceder(TokenInfo.IdUser) AndAlso dadosDaEscola.Nif = TokenInfo.NifEscola Then
                    LogonWebUser(utilizadorDiretor.UserName, True)
                    Return
                End If
                MyMsg.W(InovarDiretorHelper.Mensagens.SemPermissaoParaAcederInovarDiretor)
            Else
                MyMsg.W("Sessão inválida")
            End If
        End If

        If Context.Arguments("inovar") <> "" Then
            Dim tokenInovar As String = InovarLoginManager.GetTokenFromQueryArgs({Context.Arguments("inovar")}.ToArray())
            Me.txtLogin.Text = tokenInovar

            btEntrar.PerformClick()
        End If

        If Context.Arguments("login") <> "" AndAlso Context.Arguments("pw") <> "" Then
            Me.txtLogin.Text = Context.Arguments("login")
            Me.txtPassword.Text = Context.Arguments("pw")

            btEntrar.PerformClick()
            Return
        End If

        SingleSessionManager.CheckIfSingleSessionAndTryLogin(Context, Me.GetCallerIP, AddressOf TryLoginByIdUtilizador)
        PublishVersion()


        If UtilizadorService.UsaGoogleSignIn Then
            Me.myAspxGoogleSignIn = New InovarProfessorMyAspxBox
            Me.myAspxGoogleSignIn.Dock = DockStyle.Fill
            Me.myAspxGoogleSignIn.Path = "WebComponent/GoogleSignIn/SignIn.aspx"
            Me.pnlGoogle.Controls.Add(Me.myAspxGoogleSignIn)
            Me.myAspxGoogleSignIn.passaToken = AddressOf RecebeToken
        End If
    End Sub
    Private myAspxGoogleSignIn As InovarProfessorMyAspxBox

    Private Sub RecebeToken(googleToken As String)
        Dim client As New RestSharp.RestClient("https://support.example")

        Dim request As New RestSharp.RestRequest("api/google/signin/validate/", Method.POST)

        request.AddJsonBody(New Token() With {.Value = googleToken})

        Dim response = client.Execute(Of Token)(request)

        If response.StatusCode <> HttpStatusCode.OK Then
            MyMsg.W("Login inválido.")
            Return
        End If

        If UtilizadorService.HasManyLogins(response.Data.Value) Then
            MyMsg.W("Conta de email inválida.")
            Return
        End If

        Dim login = UtilizadorService.GetLoginByEmail(response.Data.Value)

        If String.IsNullOrEmpty(login) Then
            MyMsg.W("Conta inválida!")
            Return
        End If


        LogonWebUser(login, False)
    End Sub
    Private Sub PublishVersion()
        Dim logActionName As String = "NotifyAppVersionPAA"
        If DailyLogTaskPAAService.CanBeRunned(logActionName) Then
            Dim dadosEscolaPAA = DadosEscolaService.Get
            Dim clientredirect As New RestSharp.RestClient("https://services.example/clientesv2/")
            Dim requestredirect As New RestRequest("/api/versionlog", Method.POST)
            requestredirect.AddHeader("apikey", "YOUR_API_KEY")
            Dim versaoApp As String = My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor
            Dim urlPedido = HttpContext.Current.Request.Url.OriginalString.ToLower
            Dim urlVersion = urlPedido
            If (urlPedido.Contains("route")) Then
                urlVersion = Split(urlPedido, "route")(0)
            ElseIf (urlPedido.Contains("inicial.wgx")) Then
                urlVersion = Split(urlPedido, "inicial.wgx")(0)
            End If

            If (urlVersion.Contains("localhost") = False) AndAlso dadosEscolaPAA.Nif <> "000000000" AndAlso dadosEscolaPAA.Nif <> "123456789" Then ' verifica se não é uma escola demo
                Dim user As String = String.Empty
                Dim value = New With {.NIF = dadosEscolaPAA.Nif, .NomeEscola = dadosEscolaPAA.Nome, .App = AppItem.CalneVex, .Version = versaoApp, .DBVersion = user, .URL = urlVersion}
                requestredirect.AddJsonBody(value)
                clientredirect.Execute(requestredirect)
                PAAServices.TaskLogger.DailyLogTaskPAAService.Log(logActionName)
            End If
        End If
    End Sub

    Private Function GetImagem(key As String) As ResourceHandle
        If VerificaSeTemImagemEscola(key) Then
            Return New DBFileResourceHandler(key, SQL.GetConnectionString(BdItem.InovarClientesv2))
        Else
            Return MyResources.GetImage(MyResourcesImages.white)
        End If
    End Function

    Function VerificaSeTemImagemEscola(key As String) As Boolean
        Dim parameter = New SqlParameter("@key", key)
        Dim dt1 = SQL.Q(BdItem.InovarClientesv2, "select * from Ficheiros WHERE Ficheiro is not null and Nome = @key", parameter)
        Return dt1.Rows.Count > 0
    End Function

    Private Sub LogonWebUser(ByVal login As String, ByVal eInovar As Boolean)
        Me.Session.IsLoggedOn = True
        HttpContext.Current.Session("MyUserLoggedOff") = False
        FormsAuthentication.SetAuthCookie(login, False)

        SessionLoader.Load(login, eInovar)
        HttpContext.Current.Cache.Remove(login)
        HttpContext.Current.Cache.Remove(Me.Session.SessionID)
        HttpContext.Current.Cache.Insert(login, Me.Session.SessionID, Nothing, Cache.NoAbsoluteExpiration, TimeSpan.FromMinutes(3))
        HttpContext.Current.Cache.Insert(Me.Session.SessionID, login, Nothing, Cache.NoAbsoluteExpiration, TimeSpan.FromMinutes(3))
    End Sub

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btEntrar.Click
        Dim userLogin = txtLogin.Text
        Dim userPassword = txtPassword.Text
        Dim dadosEscolaPAA = DadosEscolaService.Get
        Dim inovarValidation = InovarLoginManager.Validate(userLogin, AppItem.CalneVex, Utils.GetBaseURL(), dadosEscolaPAA.Nome)
        If inovarValidation.Valid Then
            LogonWebUser(inovarValidation.UserName, True)
            Return
        End If
        If Utilizadores.InovarMembership.UserIsSupervisorInovar(userLogin, userPassword) Then
            LogonWebUser(userLogin, False)
            Return
        End If
        If ValidUser(userLogin, userPassword) Then
            LogonWebUserIfHasPermission(userLogin)
        Else
            MyMsg.W("Login/Senha inválidos.")
        End If

    End Sub
    Private Sub TryLoginByIdUtilizador(idUser As Integer)
        Dim utilizadorMembership = InovarServices.InovarMembership.GetUser(idUser)
        If utilizadorMembership IsNot Nothing Then
            If SingleSessionManager.CheckShouldAskPassword(Context, idUser, utilizadorMembership.UserName, txtLogin, txtPassword) = False Then
                LogonWebUserIfHasPermission(utilizadorMembership.UserName)
            End If
        End If
    End Sub
    Private Sub LogonWebUserIfHasPermission(ByVal user As String)
        If HavePermission(user) Then
            If CType(btEntrar.Tag, Boolean) Then
                LogonWebUser(user, False)
            Else
                Dim perfils = PerfisUtilizadores.Get(Utilizadores.InovarMembership.GetUser(user).ProviderUserKey).Perfis
                If perfils.Contains(Perfil.Gestor) Then
                    Dim WindowAuthorization As New JAtualizaDadosEscola()
                    AddHandler WindowAuthorization.DadosAlterados, AddressOf VerificarLicenciamentoEAlteraEstadoBotao
                    WindowAuthorization.ShowDialog()
                Else

                    MyMsg.W("Login/Senha inválidos.")
                End If
            End If
        Else
            MyMsg.W("Não tem permissão para continuar, pela(s) seguinte(s) razão(ões):
» Utilizador sem perfil associado")
        End If
    End Sub

    Private Function ValidUser(ByVal userName As String, ByVal password As String) As Boolean
        Return Membership.ValidateUser(userName, password)
    End Function

    Private Function HavePermission(ByVal utilizadorMembership As MembershipUser) As Boolean
        If utilizadorMembership Is Nothing Then
            Return False
        End If
        If utilizadorMembership.ProviderUserKey = 5 Then
            Return True
        End If
        Dim IDsUtilizadoresProfessores = ProfessorService.GetIDsUtilizadoresProfessores()
        Dim listaPerfils = PerfisUtilizadores.Get()
        If IDsUtilizadoresProfessores.Contains(utilizadorMembership.ProviderUserKey) Then
            If listaPerfils.Where(Function(x) x.IDUtilizador = utilizadorMembership.ProviderUserKey).Count = 0 Then
                Dim novoPerfil = New PerfilUtilizador()
                novoPerfil.IDUtilizador = utilizadorMembership.ProviderUserKey
                novoPerfil.Perfis = {Perfil.Proponente}.ToList()
                novoPerfil.DataAlteracao = Now
                listaPerfils = PerfisUtilizadores.Update(novoPerfil)
            End If
        End If

        Return listaPerfils.FirstOrDefault(Function(x) x.IDUtilizador = utilizadorMembership.ProviderUserKey AndAlso x.Perfis.Count > 0) IsNot Nothing
    End Function
    Private Function HavePermission(ByVal user As String) As Boolean
        Dim utilizadorMembership = Utilizadores.InovarMembership.GetUser(user)
        Return HavePermission(utilizadorMembership)
    End Function

    Private Sub txt_EnterKeyDown(ByVal objSender As Object, ByVal objArgs As KeyEventArgs) Handles txtPassword.EnterKeyDown, txtLogin.EnterKeyDown
        btEntrar.PerformClick()
    End Sub

    Private Sub VerificarEstadoLicensaOnline()
        Dim servicoLicenca As New LicenseWebService
        servicoLicenca.SetLicenseToBDByWebService(My.Application.Info.Version.Major)
    End Sub

    Private Sub VerificarLicenciamentoEAlteraEstadoBotao()
        If VerificarSeAplicacaoEstaLicenciada() Then
            btEntrar.Tag = True
        Else
            lblLicenca.Text = "Aplicação não licenciada."
            btEntrar.Tag = False
        End If
    End Sub

    Private Function VerificarSeAplicacaoEstaLicenciada() As Boolean
        Dim ReturnValue As Boolean = True
        Dim servicoLicenca As New LicenseWebService
        Dim versaoMajor = My.Application.Info.Version.Major
        Dim versaoMinor = My.Application.Info.Version.Minor
        If servicoLicenca.VerificaTabelaLicencaTemDados(versaoMajor) = False Then
            Dim novaLicensa As New LicenseWeb(0, Now.AddDays(60), LicenseWeb.State.Demo, DadosEscolaService.Get.Nif, "Escola Demo", AppItem.CalneVex)
            Dim newLic = New Licenca() With
                {
                    .Id = 0,
                    .LicencaValue = novaLicensa.Encrypt(),
                    .Versao = versaoMajor
                 }
            servicoLicenca.GravaLicenca(newLic)
        End If
        Dim licencaBD = servicoLicenca.LeLicencaDaBaseDados(versaoMajor)
        Dim license = New LicenseWeb(licencaBD.LicencaValue)
        Select Case license.LicenseState
            Case LicenseWeb.State.Demo
                Dim dateServer = servicoLicenca.DaDataServidor()
                If (license.StateEndDate <= dateServer) Then
                    ReturnValue = False
                Else
                    Dim diasRestantes = DateDiff(DateInterval.Day, dateServer, license.StateEndDate)
                    lblLicenca.Text = $"Falta(m) {diasRestantes} dia(s) para terminar a licença da aplicação."
                End If
                lblLicenca.ForeColor = Color.Red
            Case LicenseWeb.State.Expired
                If license.Version < My.Application.Info.Version.Major Then
                    lblLicenca.ForeColor = Color.Red
                    ReturnValue = False
                End If
            Case LicenseWeb.State.Started
                Dim dadosEscolaPAA = DadosEscolaService.Get
                If license.Version <> My.Application.Info.Version.Major Then
                    lblLicenca.ForeColor = Color.Red
                    Return False
                End If
                If license.NifEscola <> dadosEscolaPAA.Nif Then
                    lblLicenca.ForeColor = Color.Red
                    Return False
                End If
                If license.SchoolName <> dadosEscolaPAA.Nome Then
                    lblLicenca.ForeColor = Color.Red
                    Return False
                End If
                Dim dateServer = servicoLicenca.DaDataServidor()
                If license.StateEndDate <= dateServer Then
                    ReturnValue = False
                    lblLicenca.ForeColor = Color.Red
                    Return False
                Else
                    lblLicenca.Text = $"{versaoMajor}.{versaoMinor}"
                End If
            Case LicenseWeb.State.Invalid
                lblLicenca.ForeColor = Color.Red
                Return False
        End Select
        Return ReturnValue
    End Function

    Private Class Token
        Property Value As String
    End Class
End Class
