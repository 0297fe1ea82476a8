' Styles Gizmox WebGUI ListView controls through BaseStyle. ApplyDefaultStyles sets black text on
' white with grid lines and a single silver border. The Apply and ForceApply overloads accept any
' Control and delegate to the base class.
Imports System.Drawing
Imports Gizmox.WebGUI.Forms
Imports InovarMais.Core.Web.Style
Public Class ListViewStyler
    Inherits BaseStyle(Of Gizmox.WebGUI.Forms.ListView)
    Implements IStyle
    Protected Overrides Sub ApplyDefaultStyles(c As Gizmox.WebGUI.Forms.ListView)
        c.ForeColor = Color.Black
        c.GridLines = True
        c.BackColor = Color.White
        c.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.FixedSingle
        c.BorderColor = Color.Silver
    End Sub
    Public Overloads Sub Apply(c As Gizmox.WebGUI.Forms.Control)
        MyBase.Apply(c)
    End Sub
    Public Overloads Sub ForceApply(c As Gizmox.WebGUI.Forms.Control)
        MyBase.ForceApply(c)
    End Sub

    Public Shared Sub SetItemDefaultStyler(ByVal lvItens As Integer, ByRef c As System.Web.UI.WebControls.ListViewItem)
    End Sub

End Class
