' Fills ten chart panels from one list of activities: five panels for proposals and five for
' approved or auto activities. Populate splits the list, sets the panel titles, then calls a chart
' helper once per panel. Each helper describes the question to chart in a Grafico and gives the
' panel's AspPageBox a chart page path carrying a fresh GUID. It then stores, under that same GUID
' in the user's GrafSession, the data rows, an empty title and the panel's size.
Imports InovarMais.Core.Extensions.Collections
Imports PAAServices.Graficos

Public Class Generic
    Dim lAtividades As New List(Of PAAServices.Atividades.Atividade)
    Dim lPropostas As New List(Of PAAServices.Atividades.Atividade)

    Public Sub Populate(lAtv As List(Of PAAServices.Atividades.Atividade))
        ' Proposals keep any item whose state is not zero, while activities keep only items in
        ' state Aprovada or Auto, tested with the IsIn extension.
        lPropostas = lAtv.Where(Function(x) x.EstadoAtivade <> 0).ToList
        lAtividades = lAtv.Where(Function(x) x.EstadoAtivade.IsIn(PAAServices.Atividades.EstadoAtivade.Aprovada, PAAServices.Atividades.EstadoAtivade.Auto)).ToList
        propPETitulo.Text = "Objetivos do projeto educativo"
        ativPETitulo.Text = "Objetivos do projeto educativo"
        propAlturaTitulo.Text = "Altura de realização"
        ativAlturaTitulo.Text = "Altura de realização"
        propAnosTitulo.Text = "Anos de escolaridade"
        ativAnosTitulo.Text = "Anos de escolaridade"
        propEstruturaTitulo.Text = "Estrutura/Área"
        ativEstruturaTitulo.Text = "Estrutura/Área"
        propCatTitulo.Text = "Categoria/Modalidade"
        ativCatTitulo.Text = "Categoria/Modalidade"


        ' The proposal panels and the activity panels below chart the same five questions in the
        ' same order, differing only in target box and source list. The Altura panels use the
        ' overload that always charts Calendarizacao.
        SimplePieChart(PAAServices.Questionarios.Proposta.ObjetivosProjEdu, propPEbox, lPropostas)
        SimpleBarChart(propAlturabox, lPropostas)
        SimpleBarChart(PAAServices.Questionarios.Proposta.AnosDeEscolaridade, propAnosbox, lPropostas)
        SimplePieChart(PAAServices.Questionarios.Proposta.Estrutura, propEstruturabox, lPropostas)
        SimpleBarChart(PAAServices.Questionarios.Proposta.CategoriaModalidade, propCatbox, lPropostas)

        SimplePieChart(PAAServices.Questionarios.Proposta.ObjetivosProjEdu, ativPEbox, lAtividades)
        SimpleBarChart(ativAlturabox, lAtividades)
        SimpleBarChart(PAAServices.Questionarios.Proposta.AnosDeEscolaridade, ativAnosbox, lAtividades)
        SimplePieChart(PAAServices.Questionarios.Proposta.Estrutura, ativEstruturabox, lAtividades)
        SimpleBarChart(PAAServices.Questionarios.Proposta.CategoriaModalidade, ativCatbox, lAtividades)

    End Sub

    ''' <summary>
    ''' Bar chart of question idQ over lAtv. The GUID written into the page path is the same key
    ''' used for the GrafSession entry, so the page and its data are tied only by that string.
    ''' </summary>
    Private Sub SimpleBarChart(idQ As String, ByVal container As Gizmox.WebGUI.Forms.Hosts.AspPageBox, lAtv As List(Of PAAServices.Atividades.Atividade))

        Dim grafico As New Grafico(0)
        grafico.Opcao1 = idQ
        grafico.Tipologia = TipoGrafico.Barras

        ' A new GUID on every call gives each rendering its own session slot instead of
        ' overwriting an earlier one.
        Dim guid As String = System.Guid.NewGuid.ToString
        container.Path = "WebComponent/Test/Black/SingleBarGraphBlack.aspx?ID_Graf=" & guid & "&PopupMode=false"
        With UserSession.Get()
            .GrafSession.Item(guid) = New GrafSession()
            .GrafSession.Item(guid).Reset()

            ' Rows come from GraficosService, which is also given the current plan's Objetivos.
            ' Width and height are copied from the container so the chart fits its panel.
            .GrafSession.Item(guid).DataSource = GraficosService.GetSingleColumnData(grafico, lAtv, UserSession.Get.currentPlano.Objetivos)
            .GrafSession.Item(guid).CurrentChartTitle = ""
            .GrafSession.Item(guid).CurrentWidth = container.Width
            .GrafSession.Item(guid).CurrentHeight = container.Height
        End With
    End Sub

    ''' <summary>
    ''' Same steps as the bar chart, but pointing at the donut page and leaving Tipologia at
    ''' whatever Grafico(0) starts with.
    ''' </summary>
    Private Sub SimplePieChart(idQ As String, ByVal container As Gizmox.WebGUI.Forms.Hosts.AspPageBox, lAtv As List(Of PAAServices.Atividades.Atividade))

        Dim grafico As New Grafico(0)
        grafico.Opcao1 = idQ

        Dim guid As String = System.Guid.NewGuid.ToString
        container.Path = "WebComponent/Test/Black/DonutGraphBlack.aspx?ID_Graf=" & guid & "&PopupMode=false"
        With UserSession.Get()
            .GrafSession.Item(guid) = New GrafSession()
            .GrafSession.Item(guid).Reset()

            .GrafSession.Item(guid).DataSource = GraficosService.GetSingleColumnData(grafico, lAtv, UserSession.Get.currentPlano.Objetivos)
            .GrafSession.Item(guid).CurrentChartTitle = ""
            .GrafSession.Item(guid).CurrentWidth = container.Width
            .GrafSession.Item(guid).CurrentHeight = container.Height
        End With


    End Sub

    ''' <summary>
    ''' Overload without a question id: it always charts Calendarizacao and serves the two Altura de
    ''' realização panels.
    ''' </summary>
    Private Sub SimpleBarChart(ByVal container As Gizmox.WebGUI.Forms.Hosts.AspPageBox, lAtv As List(Of PAAServices.Atividades.Atividade))

        Dim grafico As New Grafico(0)
        grafico.Opcao1 = PAAServices.Questionarios.Proposta.Calendarizacao
        grafico.Tipologia = TipoGrafico.Barras

        Dim guid As String = System.Guid.NewGuid.ToString
        container.Path = "WebComponent/Test/Black/SingleBarGraphBlack.aspx?ID_Graf=" & guid & "&PopupMode=false"
        With UserSession.Get()
            .GrafSession.Item(guid) = New GrafSession()
            .GrafSession.Item(guid).Reset()

            ' Unlike the other helpers, this one sorts the rows by FieldName before storing them,
            ' so the bars follow FieldName order rather than the order the service returns.
            .GrafSession.Item(guid).DataSource = GraficosService.GetSingleColumnData(grafico, lAtv, UserSession.Get.currentPlano.Objetivos).OrderBy(Function(x) x.FieldName).ToList
            .GrafSession.Item(guid).CurrentChartTitle = ""
            .GrafSession.Item(guid).CurrentWidth = container.Width
            .GrafSession.Item(guid).CurrentHeight = container.Height
        End With
    End Sub

End Class
