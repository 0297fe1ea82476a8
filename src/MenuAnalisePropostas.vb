' Rebuilds the statistics menu. It disposes the old children, then, only when the session has a
' school year, adds filters, statistics, a splitter and charts that share one new
' MenuEstatisticoVM.
Imports PAAServices.Questionarios
Imports F = Gizmox.WebGUI.Forms
Imports PAAServices

Public Class MenuAnalisePropostas
    Implements ImMenu

    Public Sub Populate() Implements ImMenu.Populate
        InovarMais.Core.Web.Extensions.UI.General.DisposeChildren(Flow)
        Flow.Controls.Clear()
        ' With no school year selected, the menu warns, disables itself and adds nothing.
        If UserSession.Get().AnoLetivo = 0 Then
            MyMsg.W("Não tem um ano letivo selecionado.")
            Me.Enabled = False
            Exit Sub
        End If
        Me.Enabled = True
        Dim vm As New MenuEstatisticoVM
        Dim h As Double = Me.Height / 2
        Dim c As New MenuEstatistico With {.Dock = F.DockStyle.Top}
        Dim b As New MenuGraficos() With {.Dock = F.DockStyle.Fill}
        Dim m As New menuFiltros() With {.Dock = F.DockStyle.Top}
        Dim s As New F.Splitter() With {
            .Dock = F.DockStyle.Top,
            .BackColor = Drawing.Color.FromArgb(51, 102, 153)
        }

        ' The controls are added in reverse of their on-screen stacking order, and the Fill
        ' control takes whatever space remains.
        Flow.Controls.Add(b)
        Flow.Controls.Add(s)
        Flow.Controls.Add(c)
        Flow.Controls.Add(m)
        ' The statistics panel takes half the menu's height, for example 300 when the height is
        ' 600.
        c.Height = h
        m.Populate(vm)
        c.Populate(vm)
        b.Populate(Graficos.OrigemGrafico.Propostas)
    End Sub

End Class
