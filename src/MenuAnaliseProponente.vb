' Rebuilds the proponent analysis menu. It disposes and clears Flow's previous children, then
' warns and disables itself when no school year is selected. Otherwise it docks charts, a
' splitter, a statistics panel and a filter bar, and the last two share one view model.
Imports InovarMais.Core.Web.Extensions
Imports Gizmox.WebGUI.Forms
Imports System.Drawing

Public Class MenuAnaliseProponente
    Implements ImMenu


    Public Sub Populate() Implements ImMenu.Populate
        UI.DisposeChildren(Me.Flow)
        Me.Flow.Controls.Clear()

        If UserSession.Get.AnoLetivo = 0 Then
            MyMsg.W("Não tem um ano letivo selecionado.")
            Me.Enabled = False
            Return
        End If

        Me.Enabled = True

        Dim vm As New MenuEstatisticoProponenteVM
        ' This is half the menu's height, and the Double quotient is rounded to Integer, so 301
        ' gives 150.
        Dim alturaAnalise As Integer = Me.Height / 2
        Dim Analise As New MenuEstatisticoProponente With {.Dock = DockStyle.Top}
        Dim graficos As New MenuGraficos With {.Dock = DockStyle.Fill}
        Dim filtros As New menuFiltrosProponentes With {.Dock = DockStyle.Top}
        Dim separador As New Splitter With {.Dock = DockStyle.Top, .BackColor = Color.FromArgb(51, 102, 153)}

        Me.Flow.Controls.Add(graficos)
        Me.Flow.Controls.Add(separador)
        Me.Flow.Controls.Add(Analise)
        Me.Flow.Controls.Add(filtros)
        Analise.Height = alturaAnalise
        filtros.Populate(vm)
        Analise.Populate(vm)
        graficos.Populate(PAAServices.Graficos.OrigemGrafico.UsersControl)
    End Sub
End Class
