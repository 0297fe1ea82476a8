' Builds a two-row menu bar: the top row comes from the application schema's top-level menus, and
' the bottom row holds the sub-menus of whichever top label was clicked. Populate must run first,
' because it stores the dispose action that React and Logout reuse. In the top row, five menu IDs
' become fixed-width icon panels and every other menu becomes a label sharing the remaining width.
' Clicking a label highlights it and then either opens its sub-menus or publishes MenuClicked on
' the bus for other subscribers to act on. On load the control subscribes to RefreshMenus, so the
' bar can be rebuilt on request.
Imports Gizmox.WebGUI.Forms
Imports InovarMais.Core.Bus
Imports i9.SingleSession.UI
Imports InovarMais.Core.Shared
Imports CalneVex.BusMsgs
Imports System.Drawing
Imports System.Web

Public Class Menus
    Implements IHandle(Of RefreshMenus)

    ''' <summary>
    ''' Mirrors the arrow icon on the header toggle panel. It starts True to match the "up" icon set
    ''' in Populate and is flipped on every click in Colapsar.
    ''' </summary>
    Private headerVisible As Boolean = True
    ''' <summary>
    ''' Kept from the last Populate call, so that React can repopulate with the same action and the
    ''' parameterless Logout can run it before the session is torn down.
    ''' </summary>
    Private actionDisposeMid As Action

    ''' <summary>
    ''' Popula os menus superior e inferior
    ''' </summary>
    Public Sub Populate(actionDisposeMid As Action)
        ' Both rows are cleared here, so calling Populate again (as React does) rebuilds the bar
        ' from scratch rather than appending duplicates.
        Me.actionDisposeMid = actionDisposeMid

        flowTop.Controls.Clear()
        flowBottom.Controls.Clear()

        Dim topMenus As List(Of ApplicationSchema.TopMenu)

        topMenus = New ApplicationSchema().GetTopLevelMenus()

        '___________________________________________________________________
        ' TOP MENU
        For Each m In topMenus.OrderBy(Function(x) x.Ordem)

            ' IDs 6, 7, 9, 10 and 4 each get a fixed-width panel. Their widths add up to
            ' 25+30+30+50+51 = 186, the amount ResizeTopMenu subtracts before sharing space among
            ' the labels.
            If m.ID = 6 Then

                Dim pnlCabecalho As New Panel With {
                    .Dock = DockStyle.Fill,
                    .AutoSize = False,
                    .Height = 22,
                    .BackColor = Color.DarkGray,
                    .Width = 25
                }

                pnlCabecalho.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.up)
                pnlCabecalho.BackgroundImageLayout = ImageLayout.Center

                Me.ToolTip1.SetToolTip(pnlCabecalho, "Mostrar/ocultar cabeçalho")

                pnlCabecalho.Cursor = Cursors.Hand
                flowTop.Controls.Add(pnlCabecalho)
                ' Every top item is added and then sent to the back. The resulting order of items
                ' in the row therefore follows the Ordem sort combined with this z-order call, not
                ' the Add call alone.
                pnlCabecalho.SendToBack()
                ' Only the icon and headerVisible are handled here. Showing or hiding the header
                ' itself is left to whoever handles the ChangeHeaderVisibility message that
                ' Colapsar publishes.
                AddHandler pnlCabecalho.Click, AddressOf Colapsar

            ElseIf m.ID = 7 Then
                Dim pnlDashboard As New Panel With {
                    .Dock = DockStyle.Fill,
                    .AutoSize = False,
                    .Height = 22,
                    .BackColor = Color.DarkGray,
                    .Width = 30
                }

                pnlDashboard.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.dashboard)
                pnlDashboard.BackgroundImageLayout = ImageLayout.Center

                Me.ToolTip1.SetToolTip(pnlDashboard, "Ver painel com panorama global do PAA")

                pnlDashboard.Cursor = Cursors.Hand
                flowTop.Controls.Add(pnlDashboard)
                pnlDashboard.SendToBack()
                AddHandler pnlDashboard.Click, Sub(ss, ee) AbrirDashboard()
            ElseIf m.ID = 9 Then
                Dim pnlCalendario As New Panel With {
                    .Dock = DockStyle.Fill,
                    .AutoSize = False,
                    .Height = 22,
                    .BackColor = Color.DarkGray,
                    .Width = 30
                }

                pnlCalendario.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.calenderMenu)
                pnlCalendario.BackgroundImageLayout = ImageLayout.Center

                Me.ToolTip1.SetToolTip(pnlCalendario, "Abrir calendário do PAA")

                pnlCalendario.Cursor = Cursors.Hand

                ' The base address is everything before the first "route" or "inicial.wgx" in the
                ' lower-cased request URL, or the whole URL if neither appears. The viewer path is
                ' appended to that base.
                Dim _url As String = HttpContext.Current _
                    .Request.Url.OriginalString.ToLower()
                Dim route As String = _url
                If _url.Contains("route") Then
                    route = Split(_url, "route")(0)
                ElseIf _url.Contains("inicial.wgx") Then
                    route = Split(_url, "inicial.wgx")(0)
                End If
                Dim url As String = route + "/viewer/app/index.html"

                ' The calendar opens in a new browser window through a client-side action, so,
                ' unlike the other panels, it has no server Click handler.
                pnlCalendario.RegisterClientAction("open", url, "_blank")

                Me.flowTop.Controls.Add(pnlCalendario)
                pnlCalendario.SendToBack()
            ElseIf m.ID = 10 Then

                Dim pnlApps As New Panel With {
                    .Dock = DockStyle.Fill,
                    .AutoSize = False,
                    .Height = 22,
                    .BackColor = Color.DarkGray,
                    .Width = 50
                }

                Dim appMenuButton As New AppsMenuButton() With {
                    .Location = New Point(0, 1),
                    .Size = New Size(20, 20)
                }

                ' The apps button receives a callback to the parameterless Logout, so logging out
                ' from that menu also runs the stored dispose action.
                appMenuButton.Populate(AppItem.CalneVex, UserSession.Get().IDUtilizador, Sub() Logout(), "")

                pnlApps.Controls.Add(appMenuButton)

                flowTop.Controls.Add(pnlApps)
                appMenuButton.SendToBack()


            ElseIf m.ID = 4 Then

                Dim pnlSair As New Panel With {
                    .Dock = DockStyle.Fill,
                    .AutoSize = False,
                    .Height = 22,
                    .BackColor = Color.DarkGray,
                    .Width = 51
                }

                pnlSair.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.sair)
                pnlSair.BackgroundImageLayout = ImageLayout.Center
                pnlSair.Cursor = Cursors.Hand
                flowTop.Controls.Add(pnlSair)
                pnlSair.SendToBack()
                AddHandler pnlSair.Click, Sub(ss, ee) Logout()
            Else
                ' Any menu ID not matched above becomes a text label. The label keeps its TopMenu
                ' in Tag so that TopMenuClicked can decide between opening sub-menus and
                ' publishing a click.
                Dim lblLabel As New Label() With {.Cursor = Cursors.Hand,
                                                  .Text = m.Descricao,
                                                  .TextAlign = ContentAlignment.MiddleCenter,
                                                  .Tag = m,
                                                  .Height = 22,
                                                  .Font = New Font("Trebuchet MS",
                                                                   8.25!, FontStyle.Bold,
                                                                   GraphicsUnit.Point,
                                                                   CType(0, Byte)),
                                                  .ForeColor = Color.Black,
                                                  .BackColor = Color.DarkGray,
                                                  .Dock = DockStyle.Fill}

                flowTop.Controls.Add(lblLabel)
                lblLabel.SendToBack()
                AddHandler lblLabel.Click, AddressOf TopMenuClicked
            End If
        Next

        ResizeTopMenu()
    End Sub
    ''' <summary>
    ''' Gera os submenus
    ''' </summary>
    ''' <param name="menu"></param>
    Private Sub PreencheSubMenus(ByVal menu As ApplicationSchema.TopMenu)
        ' The bottom row is cleared here, so switching top menus replaces the old sub-menus
        ' instead of adding to them.
        flowBottom.Controls.Clear()
        Dim firstLabel As Label = Nothing

        For Each subMenu In menu.SubMenus.OrderBy(Function(x) x.Ordem)
            Dim lblSubMenu As New Label() With {.Cursor = Cursors.Hand,
                                                .Text = subMenu.Descricao,
                                                .TextAlign = ContentAlignment.MiddleCenter,
                                                .Tag = subMenu,
                                                .Height = 22,
                                                .Font = New Font("Trebuchet MS",
                                                                 8.25!, FontStyle.Bold,
                                                                 GraphicsUnit.Point,
                                                                 CType(0, Byte)),
                                                .ForeColor = Color.White,
                                                .BackColor = Color.Gray,
                                                .Dock = DockStyle.Fill}

            ' Since the row was just cleared, this is true only for the first sub-menu in Ordem
            ' order, which is the one auto-selected below.
            If flowBottom.Controls.Count = 0 Then
                firstLabel = lblSubMenu
            End If

            flowBottom.Controls.Add(lblSubMenu)
            lblSubMenu.SendToBack()
            AddHandler lblSubMenu.Click, AddressOf SubMenuClicked
        Next

        ResizeBottomMenu()

        menu.SubMenus.OrderBy(Function(x) x.Ordem).First()

        ' The first sub-menu is selected and published straight away, so choosing a top menu
        ' always opens a screen. When there are no sub-menus, nothing is published.
        If firstLabel IsNot Nothing Then
            SubMenuClicked(firstLabel, Nothing)
        End If

    End Sub


    ''' <summary>
    ''' Nunca utilizado por não usar imagens nos menus
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub SubMenuIconClick(sender As Object, e As EventArgs)
        ' Does the same as SubMenuClicked but for panels, and without highlighting any item.
        Dim pnl As Panel = TryCast(sender, Panel)
        If pnl IsNot Nothing Then
            Dim subMenu As ApplicationSchema.BottomMenu = DirectCast(pnl.Tag,
                                                                  ApplicationSchema.BottomMenu)
            If subMenu IsNot Nothing Then
                Bus.Publish(New MenuClicked(SessionId, CType(CInt(subMenu.ID), MenusList)))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Click num botão do menu inferior
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub SubMenuClicked(sender As Object, e As EventArgs)
        Dim lbl As Label = TryCast(sender, Label)
        If lbl IsNot Nothing Then
            ' The label is highlighted before the message is published. The menu's ID is then cast
            ' to MenusList, so a schema ID must match an enum value for subscribers to recognise
            ' it.
            SelectBottomMenu(lbl)

            Dim subMenu As ApplicationSchema.BottomMenu = DirectCast(lbl.Tag,
                                                                  ApplicationSchema.BottomMenu)
            If subMenu IsNot Nothing Then
                Bus.Publish(New MenuClicked(SessionId, CType(CInt(subMenu.ID), MenusList)))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Click num botão do menu superior
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub TopMenuClicked(sender As Object, e As EventArgs)
        Dim lbl As Label = TryCast(sender, Label)
        If lbl IsNot Nothing Then
            SelectTopMenu(lbl)

            Dim topMenu As ApplicationSchema.TopMenu = DirectCast(lbl.Tag,
                                                               ApplicationSchema.TopMenu)
            If topMenu IsNot Nothing Then
                ' A menu with sub-menus sets the height to 44, which fits both 22-pixel rows. A
                ' menu without sub-menus sets the height to 22, which leaves room for the top row
                ' only, and publishes its own ID directly.
                If topMenu.SubMenus.Count > 0 Then
                    PreencheSubMenus(topMenu)
                    Me.Height = 44
                Else
                    Me.Height = 22
                    Bus.Publish(New MenuClicked(SessionId,
                        CType(CInt(topMenu.ID), MenusList)))
                End If


            End If
        End If
    End Sub

    ''' <summary>
    ''' Faz resize do menu superior
    ''' </summary>
    Private Sub ResizeTopMenu()
        ' The labels share the width left after the 186 pixels of icon panels, divided among the
        ' controls other than the five panels. For example, a width of 1000 with 8 controls gives
        ' 814 / 3 = 271.33. Each label gets 271 pixels, and the first label found also receives
        ' the leftover 814 − 813 = 1 pixel, making it 272.
        Dim totalWidth As Double = Me.Width - 186
        Dim newWidth As Double = totalWidth / (flowTop.Controls.Count - 5)

        Dim restInPixels As Double = Me.Width - 186 - Math.Floor(newWidth) * (flowTop.Controls.Count - 5)

        For Each c In flowTop.Controls
            Dim lbl As Label = TryCast(c, Label)
            If lbl IsNot Nothing Then
                lbl.Width = CInt(Math.Floor(newWidth))
                ' The remainder is added once, to the first label found, and then zeroed. This way
                ' the floored widths still fill the row exactly.
                If restInPixels <> 0 Then
                    lbl.Width += Math.Floor(restInPixels)
                    restInPixels = 0
                End If
            End If

        Next
    End Sub

    ''' <summary>
    ''' Faz resize do menu inferior
    ''' </summary>
    Private Sub ResizeBottomMenu()
        If flowBottom.Controls.Count <> 0 Then
            ' The whole width is split evenly among the sub-menu labels. For example, a width of
            ' 1000 with 3 labels gives 333 each, and the first label gets the remaining 1 pixel,
            ' making it 334.
            Dim newWidth As Double = Me.Width / flowBottom.Controls.Count
            Dim restInPixels As Double = Me.Width - Math.Floor(newWidth) * flowBottom.Controls.Count
            For Each c In flowBottom.Controls
                Dim lbl As Label = TryCast(c, Label)
                If lbl IsNot Nothing Then
                    lbl.Width = CInt(Math.Floor(newWidth))
                    If restInPixels <> 0 Then
                        lbl.Width += Math.Floor(restInPixels)
                        restInPixels = 0
                    End If
                End If

            Next
        End If

    End Sub

    ''' <summary>
    ''' Ajusta o menu superior
    ''' </summary>
    Private Sub ResetTopColors()
        For Each c In flowTop.Controls
            Dim lbl As Label = TryCast(c, Label)
            If lbl IsNot Nothing Then
                lbl.BackColor = Color.DarkGray
                lbl.ForeColor = Color.Black
            End If
        Next
    End Sub


    ''' <summary>
    ''' Ajusta o menu inferior
    ''' </summary>
    Private Sub ResetBottomColors()
        For Each c In flowBottom.Controls
            Dim lbl As Label = TryCast(c, Label)
            If lbl IsNot Nothing Then
                lbl.BackColor = Color.Gray
                lbl.ForeColor = Color.White
            End If
        Next
    End Sub

    Private Sub SelectTopMenu(lbl As Label)
        ResetTopColors()

        ' The selected top label gets a light background, while all the others return to the dark
        ' gray default set by ResetTopColors.
        lbl.BackColor = Color.FromArgb(236, 236, 236)
        lbl.ForeColor = Color.Black
    End Sub

    Private Sub SelectBottomMenu(lbl As Label)
        ResetBottomColors()

        lbl.BackColor = Color.White
        lbl.ForeColor = Color.Black
    End Sub


    ''' <summary>
    ''' The bus uses the session ID as the subscriber identity, which ties messages to this user's
    ''' session.
    ''' </summary>
    Public ReadOnly Property Identity As String Implements IMessageSubscriber.Identity
        Get
            Return MyBase.SessionId
        End Get
    End Property

    Public Sub React(message As RefreshMenus) Implements IHandle(Of RefreshMenus).React
        ' Rebuilds only if the bar has already been populated. It then publishes MenusList.empty
        ' so that subscribers clear whatever screen the old menu had opened.
        If flowBottom.Controls.Count <> 0 OrElse flowTop.Controls.Count <> 0 Then
            Populate(actionDisposeMid)
            Bus.Publish(New MenuClicked(SessionId, MenusList.empty))
        End If
    End Sub

    Private Sub Menus_Load(sender As Object, e As EventArgs) Handles Me.Load
        Bus.Register(Of RefreshMenus)(Me)
    End Sub

#Region "Selecionar Ecrã"

    Private Sub Logout()
        ' Uses the dispose action captured by Populate. If Populate has not run yet, that action
        ' is Nothing and is skipped.
        Logout(actionDisposeMid)
    End Sub
    Friend Sub Logout(actionDisposeMid As Action)
        ' The dispose action runs before any cache or session data is removed.
        If actionDisposeMid IsNot Nothing Then
            actionDisposeMid.Invoke()
        End If
        ' faz logoff na aplicação
        HttpContext.Current.Cache.Remove(UserSession.Get().Nome)
        HttpContext.Current.Cache.Remove(Session.SessionID)

        Session.IsLoggedOn = False
        Web.Security.FormsAuthentication.SignOut()
        HttpContext.Current.Session.Contents.RemoveAll()
        HttpContext.Current.Session.Contents.Abandon()
        HttpContext.Current.Session.Clear()
        HttpContext.Current.Session.Abandon()
        HttpContext.Current.Session.Item("MyUserLoggedOff") = True
    End Sub

    Private Sub AbrirDashboard()
        Dim dash As New Dashboard()
        dash.Populate()
        ' When there are no activities, the dashboard is disposed and never shown, so clicking the
        ' icon does nothing visible.
        If dash.lAtividades.Count = 0 Then
            dash.Dispose()
            Exit Sub
        End If
        dash.ShowDialog()

    End Sub

    Private Sub Colapsar(sender As Object, e As EventArgs)
        Dim pnl As Panel = TryCast(sender, Panel)

        If headerVisible Then
            pnl.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.down)
            pnl.BackgroundImageLayout = ImageLayout.Center
        Else
            pnl.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.up)
            pnl.BackgroundImageLayout = ImageLayout.Center
        End If

        headerVisible = Not headerVisible
        ' Only a notification is sent here, with no visibility value. Subscribers are expected to
        ' toggle the header themselves, and they stay in step with headerVisible only if they
        ' receive every message.
        Bus.Publish(New ChangeHeaderVisibility(SessionId))
    End Sub
#End Region

    Private Sub Menus_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' Both rows are recalculated from the new width. The bottom row is skipped while it is
        ' empty.
        ResizeTopMenu()
        ResizeBottomMenu()
    End Sub
End Class
