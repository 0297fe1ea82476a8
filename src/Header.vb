' Header control that shows the signed-in user, the school, a profile selector and a school-year
' selector, and keeps the session in step with them. Populate fills the profiles. Assigning the
' first profile fires the profile handler, which stores currentProfile and reloads the years for
' it. Selecting the newest year then fires the year handler, which sets AnoLetivo and
' currentPlano, may warn about pending activities, and publishes RefreshMenus. A CriouPlano
' message on the bus repeats the whole cascade.
Imports PAAServices.Utilizadores
Imports Gizmox.WebGUI.Common.Resources
Imports InovarMais.Core.Bus
Imports CalneVex.BusMsgs

Public Class Header
    Implements IHandle(Of CriouPlano)

    Private Sub Header_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Registration lets React receive CriouPlano messages; Identity answers with SessionId.
        Bus.Register(Of CriouPlano)(Me)
        PALogo.BackgroundImage = MyResources.GetImage(MyResourcesImages.paaHeader)
        PALogo.BackgroundImageLayout = Gizmox.WebGUI.Forms.ImageLayout.Stretch
    End Sub

    Public Overloads Sub Populate()
        cmbAno.BorderColor = Drawing.Color.DarkGray
        Dim usession = UserSession.Get
        lblUtilizador.Text = usession.Nome
        lblEscola.Text = AppSession.InfoEscola.Nome
        PreenchePerfis()
    End Sub

    Private Sub PreenchePerfis()
        ' The handler is detached while the source is rebound and reset to -1, then reattached so
        ' that assigning the first profile does fire it. Perfis must not be empty, since First
        ' throws on an empty list.
        RemoveHandler cmbPerfil.SelectedValueChanged, AddressOf cmbPerfil_SelectedValueChanged
        Dim usession = UserSession.Get
        Dim tAux = New DataTable
        tAux.SetStructure
        usession.Perfis.ForEach(Sub(x) tAux.Rows.Add(x.ID, x.Designacao))
        cmbPerfil.SetDataSource(tAux, "Key", "Value")
        cmbPerfil.SelectedIndex = -1
        AddHandler cmbPerfil.SelectedValueChanged, AddressOf cmbPerfil_SelectedValueChanged
        cmbPerfil.SelectedValue = usession.Perfis.First.ID
    End Sub

    Private Sub PreencheAnos()
        RemoveHandler cmbAno.SelectedValueChanged, AddressOf cmbAno_SelectedValueChanged
        Dim tAux As New DataTable
        tAux.SetStructure()
        Dim anos = PAAServices.PlanosAnuais.PlanoAnualService.GetAnosDisponiveis(UserSession.Get.currentProfile)
        For Each _ano In anos
            tAux.Rows.Add(_ano.Key, _ano.Value)
        Next
        cmbAno.SetDataSource(tAux, "Key", "Value")
        cmbAno.SelectedIndex = -1
        AddHandler cmbAno.SelectedValueChanged, AddressOf cmbAno_SelectedValueChanged
        ' Resetting to 0 first means a profile with no available years leaves AnoLetivo at 0
        ' instead of the previous profile's year.
        UserSession.Get.AnoLetivo = 0
        If anos.Count > 0 Then
            ' The largest key is chosen: with keys 2022 and 2023, 2023 is selected and the year
            ' handler runs.
            cmbAno.SelectedValue = anos.Select(Function(x) x.Key).Max
        End If
    End Sub

    Private Sub cmbAno_SelectedValueChanged(sender As Object, e As EventArgs)
        Dim usession As UserSession = UserSession.Get()
        usession.AnoLetivo = CInt(cmbAno.SelectedValue)
        usession.currentPlano = PAAServices.PlanosAnuais.PlanoAnualService.GetByAnoLetivo(usession.AnoLetivo)
        ' Checks the profiles the user holds, not currentProfile. A user holding both Aprovador
        ' and Validador sees only the approval count.
        If usession.Perfis.Contains(Perfil.Aprovador) Then
            Dim atvAprovar = PAAServices.Atividades.AtividadeService.CheckDataToBeAproved(usession.AnoLetivo)
            If atvAprovar <> 0 Then
                MyMsg.W("Tem " & atvAprovar & " atividade(s) por aprovar.")
            End If
        ElseIf usession.Perfis.Contains(Perfil.Validador) Then
            Dim atvValidar = PAAServices.Atividades.AtividadeService.CheckDataToBeValidated(usession.AnoLetivo, usession.IDUtilizador)
            If atvValidar <> 0 Then
                MyMsg.W("Tem " & atvValidar & " atividade(s) por validar.")
            End If
        End If

        ' Published after AnoLetivo and currentPlano are stored, so menus read the new year.
        Bus.Publish(New RefreshMenus(SessionId))
    End Sub

    Private Sub cmbPerfil_SelectedValueChanged(sender As Object, e As EventArgs)
        Dim usession As UserSession = UserSession.Get()
        usession.currentProfile = Perfil.Get(CInt(cmbPerfil.SelectedValue))
        PreencheAnos()
        ' When years exist, RefreshMenus is published twice: once from the year handler inside
        ' PreencheAnos and once here.
        Bus.Publish(New RefreshMenus(SessionId))
    End Sub

    Private Sub btEditarUser_Click(sender As Object, e As EventArgs) Handles btEditarUser.Click
        ' Loads the current user by IDUtilizador; PopulateForm runs before the dialog opens.
        Dim jEditar As New JCriarEditarUtilizador With {
            ._Utilizador = PAAServices.Utilizadores.InovarMembership.GetUser(UserSession.Get.IDUtilizador)
        }
        jEditar.PopulateForm()
        jEditar.ShowDialog()
    End Sub

    Public ReadOnly Property Identity As String Implements IHandle(Of CriouPlano).Identity
        Get
            Return SessionId
        End Get
    End Property

    Public Sub React(message As CriouPlano) Implements IHandle(Of CriouPlano).React
        ' Re-running Populate rebuilds profiles and years, so a year for a newly created plan can
        ' appear and be selected.
        Populate()
    End Sub

    Private Sub btManual_Click(sender As Object, e As EventArgs) Handles btManual.Click
        Dim usession As UserSession = UserSession.Get()
        ' Profiles are compared by ID. Only Gestor gets the manager manual; every other profile
        ' gets the user manual, both downloaded under the same file name.
        If usession.currentProfile.ID = Perfil.Gestor.ID Then
            Me.SendFile(Me.GetPhysicalWebPath() & "Manual/PAA_manual_gestor.pdf", "Manual_PAA.pdf",
                        InovarMais.Core.Shared.DownloadContentType.Pdf)
        Else
            Me.SendFile(Me.GetPhysicalWebPath() & "Manual/PAA_manual_utilizador.pdf", "Manual_PAA.pdf",
                        InovarMais.Core.Shared.DownloadContentType.Pdf)
        End If


    End Sub
End Class
