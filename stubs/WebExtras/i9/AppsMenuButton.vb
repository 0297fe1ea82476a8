' Stand-in for the maker's library i9.SingleSession.UI: the button that opens the menu of the maker's
' apps. This installation has one app, so the menu names it and offers the way out.
Imports Gizmox.WebGUI.Forms
Imports InovarMais.Core.Shared
Imports SWF = System.Windows.Forms

Namespace i9.SingleSession.UI

    Public Class AppsMenuButton
        Inherits Button

        Private ReadOnly menu As New SWF.ContextMenuStrip()

        Public Sub New()
            Text = "☰"
            FlatStyle = SWF.FlatStyle.Flat
            FlatAppearance.BorderSize = 0
        End Sub

        ''' <summary>
        ''' Builds the menu: the current app, the apps' portal when its address is given, and "Terminar sessão", which
        ''' runs logout. The maker's menu listed the other apps open to the user idUser; this installation has none.
        ''' </summary>
        Public Sub Populate(app As AppItem, idUser As Integer, logout As Action, urlPortal As String)
            menu.Items.Clear()
            menu.Items.Add(New SWF.ToolStripMenuItem(app.ToString()) With {.Enabled = False})
            If Not String.IsNullOrEmpty(urlPortal) Then menu.Items.Add("Outras aplicações", Nothing, Sub() Context.Redirect(urlPortal))
            menu.Items.Add("Terminar sessão", Nothing, Sub() logout())
        End Sub

        Protected Overrides Sub OnClick(e As EventArgs)
            MyBase.OnClick(e)
            menu.Show(Me, New Point(0, Height))
        End Sub

    End Class

End Namespace
