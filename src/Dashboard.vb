' Loads the session's school-year activities, shows per-state counts in labels, adds a Generic
' control fed with the same list, and sets up two gauge charts. Each gauge points its ASPX page at
' a fresh GUID in the query string, and the same GUID keys a GrafSession in the user session
' holding that chart's data, size and red-line value. Populate must run first, since the counting
' and chart methods all read lAtividades.
Imports Gizmox.WebGUI.Common
Imports Gizmox.WebGUI.Forms
Imports Gizmox.WebGUI.Common.Interfaces
Imports InovarMais.Core.Web
Imports PAAServices.Atividades
Imports PAAServices.Graficos


Public Class Dashboard
    Inherits FormBase

    ''' <summary>
    ''' Populate replaces this list outright, and every helper below queries it.
    ''' </summary>
    Public lAtividades As List(Of Atividade) = New List(Of Atividade)

    Public Sub Populate()
        lAtividades = AtividadeService.GetAllData(UserSession.Get.AnoLetivo, False)

        ' With no activities, no counts, Generic control or gauges are set up, so the form keeps
        ' its designer values.
        If lAtividades.Count = 0 Then Return

        SetContagens()

        Dim gen = New Generic With {.Dock = Gizmox.WebGUI.Forms.DockStyle.Top}
        gen.Populate(lAtividades)
        PAContent.Controls.Add(gen)
        PercentAprovadas()
        PercentRealizadas()
        Label3.Focus()
    End Sub

    Private Sub SetContagens()
        ' Label Text is a String, so each Count is converted implicitly.
        lblProposta.Text = lAtividades.Where(Function(x) Not x.EstadoAtivade = 0).Count()
        lblSubmetidas.Text = lAtividades.Where(Function(x) x.EstadoAtivade = 1).Count()
        lblValidadas.Text = lAtividades.Where(Function(x) x.EstadoAtivade = 3).Count()
        lblDevolvidas.Text = lAtividades.Where(Function(x) x.EstadoAtivade = 5).Count()
        lblAprovadas.Text = lAtividades.Where(Function(x) x.EstadoAtivade.IsAvalidarOuValidadaOuCanceladaOuRealizada()).Count()
        lblAtividades.Text = lAtividades.Where(Function(x) x.EstadoAtivade.IsValidadaOuCanceladaOuRealizada()).Count()
        lblCanceladas.Text = lAtividades.Where(Function(x) x.EstadoAtivade = 9).Count()
        lblRealizadas.Text = lAtividades.Where(Function(x) x.EstadoAtivade = 6).Count()
    End Sub

    Private Sub PercentAprovadas()
        Dim aprovadas = lAtividades.Where(Function(x) x.EstadoAtivade.IsAvalidarOuValidadaOuCanceladaOuRealizada())
        Dim taprovadaAtividade = lAtividades.Where(Function(x) Not x.EstadoAtivade = 0).Count()
        ' This counts the states accepted by IsAvalidarOuValidadaOuCanceladaOuRealizada against
        ' every activity whose state is not 0, so 3 of 4 gives 75.
        Dim taprovada As Double = aprovadas.Count() * 100 / taprovadaAtividade

        ' A new GUID on each call keeps this chart's session entry apart from the second gauge and
        ' from earlier calls.
        Dim chartId = Guid.NewGuid().ToString
        AspPageBox1.Path = "WebComponent/Test/Black/GaugeGraphBlack.aspx?ID_Graf=" + chartId + "&PopupMode=false"

        Dim usession = UserSession.Get()
        usession.GrafSession(chartId) = New GrafSession
        Dim dic = New Dictionary(Of String, Double)
        ' In VB, / on integers yields a Double, so a zero denominator gives Infinity or NaN rather
        ' than an exception; this check shows 0 instead.
        dic(" ") = If(taprovadaAtividade = 0, 0, taprovada)
        Dim data = New List(Of InfoGrafico)
        data.Add(New InfoGrafico With {.SerieName = " ", .DicValues = dic})

        Label6.Text = "% propostas aprovadas"

        usession.GrafSession(chartId).Reset()
        usession.GrafSession(chartId).DataSource = data
        usession.GrafSession(chartId).CurrentChartTitle = ""
        usession.GrafSession(chartId).CurrentWidth = AspPageBox1.Width
        usession.GrafSession(chartId).CurrentHeight = AspPageBox1.Height
        usession.GrafSession(chartId).RedLineVal = 100
    End Sub

    Private Sub PercentRealizadas()
        Dim trealizada = lAtividades.Where(Function(x) x.EstadoAtivade = EstadoAtivade.Realizada)
        Dim taprovadaAtividade = lAtividades.Where(Function(x) x.EstadoAtivade.IsValidadaOuCanceladaOuRealizada()).Count()
        ' Both ratios share the count of activities passing IsValidadaOuCanceladaOuRealizada as
        ' their denominator. With 10 such activities, 5 realized and 2 cancelled, the gauge shows
        ' 50.
        Dim notaprovnottrealizada As Double = trealizada.Count() * 100 / taprovadaAtividade
        Dim notaprovtcancel As Double = lAtividades.Where(Function(x) x.EstadoAtivade = EstadoAtivade.Cancelada).Count() * 100 / taprovadaAtividade

        Dim chartId = Guid.NewGuid().ToString
        AspPageBox2.Path = "WebComponent/Test/Black/GaugeGraphBlack.aspx?ID_Graf=" + chartId + "&PopupMode=false"

        Dim usession = UserSession.Get()
        usession.GrafSession(chartId) = New GrafSession
        Dim dic = New Dictionary(Of String, Double)
        dic(" ") = If(taprovadaAtividade = 0, 0, notaprovnottrealizada)
        Dim data = New List(Of InfoGrafico)
        data.Add(New InfoGrafico With {.SerieName = " ", .DicValues = dic})

        Label8.Text = "% atividades realizadas"

        usession.GrafSession(chartId).Reset()
        usession.GrafSession(chartId).DataSource = data
        usession.GrafSession(chartId).CurrentChartTitle = ""
        usession.GrafSession(chartId).CurrentWidth = AspPageBox2.Width
        usession.GrafSession(chartId).CurrentHeight = AspPageBox2.Height
        usession.GrafSession(chartId).RedLineVal = 100
        ' With a zero denominator the red line stays at 100. Otherwise it drops by the cancelled
        ' share, so the example above gives 80, and with no cancellations it stays at 100.
        If taprovadaAtividade = 0 Then Return
        usession.GrafSession(chartId).RedLineVal = CInt(If(notaprovtcancel = 0, 100, 100 - notaprovtcancel))
    End Sub

    ''' <summary>
    ''' Clicking Label3 closes the form and then disposes of it.
    ''' </summary>
    Private Sub Label3_Click(sender As System.Object, e As System.EventArgs) Handles Label3.Click
        Close()
        Dispose()
    End Sub
End Class
