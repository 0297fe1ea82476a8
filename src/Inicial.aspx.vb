' This page is the main screen after login. On load it subscribes to four bus messages, checks the
' session user and, for managers, may open a dialog listing deactivated users. It then fills the
' header and side menu, starts a background migration and may show a dashboard. MenuClicked
' messages go to CheckPopulateMenus, which puts one menu control into PNLWrap, reusing a control
' from MenuDic when that dictionary holds one. The other handlers toggle the header, show an
' objectives panel that is built once and then reused, and fill a single reused activity-detail
' window.
Imports CalneVex.BusMsgs
Imports InovarMais.Core.Bus
Imports InovarMais.Core.Extensions
Imports InovarMais.Core.Web
Imports InovarMais.Core.Web.Extensions.UI.General
Imports InovarMais.Core.Web.Style
Imports System.Drawing
Imports Gizmox.WebGUI.Forms
Imports PAAServices

Partial Public Class Inicial
    Inherits FormBase
    Implements IHandle(Of MenuClicked)
    Implements IHandle(Of ChangeHeaderVisibility)
    Implements IHandle(Of ShowObjectivos)
    Implements IHandle(Of ShowDetails)

    Private Const Nome As String = "I9 PAA "
    ''' <summary>
    ''' Created in Load, so CheckPopulateMenus relies on Load having run before any menu message
    ''' arrives.
    ''' </summary>
    Dim MenuDic As Dictionary(Of MenusList, ImMenu)
    ''' <summary>
    ''' Nothing until the first ShowObjectivos message; after that the same panel is only shown or
    ''' hidden, never rebuilt.
    ''' </summary>
    Private pa As Panel
    ''' <summary>
    ''' Created on the first ShowDetails message and reused for every later one.
    ''' </summary>
    Private detalhesAtividade As JAtividadeDetail

    Private Sub Inicial_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' The handlers are registered before the user check, so they are already in place if the
        ' check makes Load exit early.
        Bus.Register(Of MenuClicked)(Me) ' regista no bus
        Bus.Register(Of ChangeHeaderVisibility)(Me) ' regista no bus
        Bus.Register(Of ShowObjectivos)(Me) ' regista no bus
        Bus.Register(Of ShowDetails)(Me) ' regista no bus

        ' A True result ends Load here. The lambda given to the check logs out through Menus1,
        ' with DisposeFlow clearing the work area.
        If (i9.SingleSession.UI.SingleSessionManager.CheckIfDiferentUserAndRedirect(Context, Session, Me.GetCallerIP(), UserSession.Get.IDUtilizador, Sub() 'faz verificação do utilizador na inicial, para além do login
                                                                                                                                                  Menus1.Logout(AddressOf DisposeFlow)
                                                                                                                                              End Sub)) Then Exit Sub

        Me.Text = Nome
        MenuDic = New Dictionary(Of MenusList, ImMenu)

        ' Se é gestor, verifica se há utilizadores que tenham sido desativados
        ' e que alteraram os seus perfis para Celepe
        If UserSession.Get.Perfis.Select(Function(x) x.ID).Distinct.Contains(PAAServices.Utilizadores.Perfil.Gestor.ID) Then
            ' Maps a user id to the name and date stored when that user was deactivated; the
            ' Nothing case is handled below.
            Dim dicAlteracoesEstadoProfessores = PAAServices.ObjectPressister.DeSerializeModel(Of Dictionary(Of Integer, AlteracoesEstadoProfessores))("ProfessoresQueForamDesativados")
            Dim perfis As List(Of PAAServices.Utilizadores.PerfilUtilizador) = PAAServices.Utilizadores.PerfisUtilizadores.Get

            Dim queAssumemCelepe As New List(Of Tuple(Of Integer, String))

            If dicAlteracoesEstadoProfessores IsNot Nothing Then

                For Each p As PAAServices.Utilizadores.PerfilUtilizador In perfis
                    ' A user is listed when their profile record changed before the stored
                    ' deactivation date, for example a profile change on day 1 and a deactivation
                    ' on day 5. If one user has several profile records, each one that matches
                    ' adds its own tuple.
                    If dicAlteracoesEstadoProfessores.ContainsKey(CInt(p.IDUtilizador)) Then
                        Dim V = dicAlteracoesEstadoProfessores(CInt(p.IDUtilizador))
                        If p.DataAlteracao < V.DataAlteracao Then

                            queAssumemCelepe.Add(Tuple.Create(CInt(p.IDUtilizador), V.Nome))
                        End If
                    End If
                Next
            End If

            ' The dialog opens modally and only when at least one user matched.
            If queAssumemCelepe.Count > 0 Then

                Dim alterarPerfis As New JAlterarPerfis()
                alterarPerfis.PopulateForm(queAssumemCelepe)
                alterarPerfis.ShowDialog()
            End If

        End If

        ' apresenta menu horizontal
        Header1.Populate()

        ' apresenta primeiro submenu
        Menus1.Populate(AddressOf DisposeFlow)

        ' The contact label is visible only to users who hold the manager profile.
        lblContacto.Visible = UserSession.Get.Perfis.Select(Function(x) x.ID).Contains(PAAServices.Utilizadores.Perfil.Gestor.ID)

        ' Versão da apliação
        Dim major As Integer = My.Application.Info.Version.Major
        Dim minor As Integer = My.Application.Info.Version.Minor

        lblVersao.Text = major & "." & minor


        ' Lacking permission only shows a warning; Load then continues.
        If InovarDiretorHelper.IsFromDiretor(Context) Then

            If Not InovarServices.InovarDiretor.InovarDiretorService.PodeAceder(UserSession.Get.IDUtilizador) Then

                MyMsg.W(InovarDiretorHelper.Mensagens.SemPermissaoParaAcederInovarDiretor)
            End If

        End If

        Dim t As New Taskinator
        ' RunMig runs through Taskinator with DoNothing as the completion callback, so its True
        ' result has no effect.
        t.Run(Function() RunMig(), AddressOf DoNothing)

        Dim dash As New Dashboard
        dash.Populate()
        ' A dashboard with no activities is disposed without ever being shown.
        If dash.lAtividades.Count = 0 Then
            dash.Dispose()
            Exit Sub
        End If
        dash.ShowDialog()
    End Sub

    Private Function RunMig() As Boolean

        Dim p As New PAAServices.Atividades.MigrarNomeProponente
        p.Run()

        Return True
    End Function

    Private Sub DoNothing()

    End Sub


    ''' <summary>
    ''' Children are disposed before the collection is cleared, unlike CheckPopulateMenus, which
    ''' only removes them.
    ''' </summary>
    Private Sub DisposeFlow()
        PNLWrap.DisposeChildren
        PNLWrap.Controls.Clear()
    End Sub

    Private Sub CheckPopulateMenus(menu As MenusList)
        ' Controls are removed without being disposed, so a control held in MenuDic can be added
        ' again. For NA the area stays empty and the title is left unchanged.
        PNLWrap.Controls.Clear()
        If (menu = MenusList.NA) Then Exit Sub
        ' For example "I9 PAA | " followed by the menu's description text.
        Me.Text = "I9 PAA | " & menu.GetDescription
        Dim menuControl As ImMenu = Nothing

        If MenuDic.ContainsKey(menu) Then
            menuControl = MenuDic(menu)
        Else

            Select Case menu
                ' Atividades
                Case MenusList.Dossier
                    menuControl = New MenuPropostas() With {.Dock = DockStyle.Fill}
                    'Criação de Plano Anual
                Case MenusList.Propostas
                    menuControl = New MenuAnalisePropostas() With {.Dock = DockStyle.Fill}
                Case MenusList.AvalProponente
                    menuControl = New MenuAnaliseProponente() With {.Dock = DockStyle.Fill}
                Case MenusList.AvalParticipantes
                    menuControl = New MenuAnaliseParticipantes() With {.Dock = DockStyle.Fill}
                Case MenusList.Publicacoes
                    menuControl = New MenuAnalisePublicacoes() With {.Dock = DockStyle.Fill}
                Case MenusList.AvaliacoesParticipante
                    menuControl = New MenuResposta() With {.Dock = DockStyle.Fill}
                Case MenusList.Planos
                    menuControl = New MenuPlanoAnual() With {.Dock = DockStyle.Fill}
                Case MenusList.Estruturas
                    menuControl = New MenuEstruturas() With {.Dock = DockStyle.Fill}
                Case MenusList.Questionario
                    menuControl = New MenuQuestionarios() With {.Dock = DockStyle.Fill}
                Case MenusList.Destaques
                    menuControl = New MenuDestaques() With {.Dock = DockStyle.Fill}

                    'Utilizadores
                Case MenusList.Utilizadores
                    menuControl = New MenuUtilizadores() With {.Dock = DockStyle.Fill}
                Case MenusList.UniversoEscolar
                    menuControl = New MenuUniversoEscolar() With {.Dock = DockStyle.Fill}
                Case MenusList.UnidadeOrganica
                    menuControl = New MenuUnidadeOrganica() With {.Dock = DockStyle.Fill}
                Case MenusList.Connectividade
                    menuControl = New MenuConfigTecnica() With {.Dock = DockStyle.Fill}

                ' For a menu not listed here the title has already changed, but the work area
                ' stays empty.
                Case Else ' Aceita tudo, especialmente aqueles que se sabe que não têm submenus... Pode apanhar erros
                    Exit Sub
            End Select
        End If

        PNLWrap.Controls.Add(menuControl)
        ' Populate runs every time a menu is shown, including when the control comes from MenuDic.
        menuControl.Populate()
    End Sub


    ''' <summary>
    ''' Returns the page's SessionId.
    ''' </summary>
    Public ReadOnly Property Identity As String Implements IHandle(Of MenuClicked).Identity
        Get
            Return Me.SessionId
        End Get
    End Property


    Public Sub React(message As MenuClicked) Implements IHandle(Of MenuClicked).React
        CheckPopulateMenus(message._menu)
    End Sub

    Public Sub React1(message As ChangeHeaderVisibility) Implements IHandle(Of ChangeHeaderVisibility).React
        ' Toggles the header on each message; the message content is not used.
        Header1.Visible = Not Header1.Visible
    End Sub

    Public Sub React2(message As ShowObjectivos) Implements IHandle(Of ShowObjectivos).React
        ' Later messages only show the panel that already exists.
        If pa IsNot Nothing Then pa.Visible = True : Exit Sub
        ' Placed against the right edge using the form's width at the moment of the first message,
        ' with a fixed size of 300 by 400.
        pa = New Panel With {.Anchor = AnchorStyles.Right, .Location = New Point(Me.Width - 300, 0), .Width = 300, .Height = 400, .BackColor = Drawing.Color.Black}

        Dim titulo As New Label With {.Cursor = Cursors.Hand, .Text = "Objetivos do projeto educativo", .ForeColor = Drawing.Color.White, .Dock = DockStyle.Top, .Margin = New Padding(10, 0, 0, 0), .TextAlign = ContentAlignment.MiddleLeft}
        titulo.Font = New Font("Trebuchet MS", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        ToolTip1.SetToolTip(titulo, "Clique no cabeçalho para fechar")

        Dim corpo As New TextBox With {.Multiline = True, .Dock = DockStyle.Fill, .ReadOnly = True}
        Dim l As New List(Of String)
        ' The objectives are sorted by Ordem, and each becomes one line of "Sigla - Descricao".
        For Each x In UserSession.Get.currentPlano.Objetivos.OrderBy(Function(xx) xx.Ordem)
            l.Add(x.Sigla & " - " & x.Descricao)
        Next
        corpo.Text = String.Join(vbNewLine, l)

        pa.Controls.Add(titulo)
        pa.Controls.Add(corpo)
        ' Bringing the fill-docked box to the front makes it lay out after the top-docked title,
        ' so it takes only the space the title leaves.
        corpo.BringToFront()

        Me.Controls.Add(pa)

        ' Clicking the title hides the panel without removing it.
        AddHandler titulo.Click, AddressOf RemoveLengeda
        Styler.ForceApply(pa)
    End Sub

    Private Sub RemoveLengeda()
        If pa Is Nothing Then Exit Sub
        pa.Visible = False
    End Sub

    Public Sub React3(message As ShowDetails) Implements IHandle(Of ShowDetails).React
        ' The window is created once; each later message fills the same window with the new
        ' activity and shows it again.
        If detalhesAtividade Is Nothing Then
            detalhesAtividade = New JAtividadeDetail()
        End If

        detalhesAtividade.Populate(message.atv)
        detalhesAtividade.Show()

    End Sub


    ''' <summary>
    ''' The shape of the values read under "ProfessoresQueForamDesativados". Nome goes into the
    ''' profile dialog, and DataAlteracao is compared against each profile's change date.
    ''' </summary>
    Public Class AlteracoesEstadoProfessores
        Public Property Nome As String
        Public Property DataAlteracao As Date

    End Class
End Class
