' Hosts a chart panel that fills the whole form, built for the given origin.
Imports Gizmox.WebGUI.Forms

Public Class MenuGraficosOnPopUp
    Inherits InovarMais.Core.Web.FormBase

    Public Sub Populate(origem As PAAServices.Graficos.OrigemGrafico)
        Dim graficos As New MenuGraficos With {.Dock = DockStyle.Fill}
        graficos.Populate(origem)
        Me.Controls.Add(graficos)
    End Sub
End Class
