''' <summary>
''' Renders one configured chart. Populate chooses activity or participant data by the chart's
''' origin and gets single- or multi-column series from GraficosService. It stores those series,
''' with the title, sizes, chart type and percentage flag, in a per-user GrafSession entry under a
''' new key. The embedded page box then loads a donut, single-bar or multi-bar page that receives
''' the key as ID_Graf. The chart passed in is kept so the edit button can reopen it.
''' </summary>
Public Class ctrlGrafico
    Inherits InovarMais.Core.Web.UserControlBase

    Dim graf As PAAServices.Graficos.Grafico

    Public Sub Populate(ByVal g As PAAServices.Graficos.Grafico)
        Try
            graf = g
            ' Joining the origin to a new GUID gives every Populate call its own session key, so
            ' several charts, or a repopulated one, never share an entry.
            Dim gName = g.Origem & "#" & Guid.NewGuid.ToString
            Dim us = UserSession.Get
            us.GrafSession(gName) = New GrafSession
            Dim listaInfoGrafico As New List(Of PAAServices.Graficos.InfoGrafico)

            Dim lista As New List(Of PAAServices.Atividades.Atividade)
            ' Only the two activity origins fill lista; any other non-participation origin leaves
            ' it empty.
            If g.Origem = PAAServices.Graficos.OrigemGrafico.AtividadesPropostas Then
                lista = us.listaAtividadesParaGraficos
            ElseIf g.Origem = PAAServices.Graficos.OrigemGrafico.AtividadesAvaliadasEAprovadas Then
                lista = us.listaAtividadesAvaliadasParaGraficos
            End If

            If g.Origem = PAAServices.Graficos.OrigemGrafico.ParticipacaoAtividades Then
                If g.Opcao2 <> "" Then

                    Dim listaAtividades = us.listaAtividadesParticipantesParaGraficos
                    Dim listaRespostasDeAlunos = listaAtividades.SelectMany(Function(x) x.Value.Alunos).ToList
                    Dim listaOutrosParticipantes = listaAtividades.SelectMany(Function(x) x.Value.NaoAlunos).ToList

                    ' The first student's answer keys choose the population: if they hold the
                    ' grouping option, student answers feed the chart; with no students or no such
                    ' key, non-student participants are used.
                    If listaRespostasDeAlunos.Any AndAlso listaRespostasDeAlunos.First.Respostas.ContainsKey(g.Opcao2) Then

                        'Participacao de alunos em participantes
                        listaInfoGrafico = PAAServices.Graficos.GraficosService.GetMultiColumnData(g, listaRespostasDeAlunos)
                    Else
                        listaInfoGrafico = PAAServices.Graficos.GraficosService.GetMultiColumnData(g, listaOutrosParticipantes)
                    End If

                Else
                    Dim listaAtividades = us.listaAtividadesParticipantesParaGraficos
                    Dim listaRespostasDeAlunos = listaAtividades.SelectMany(Function(x) x.Value.Alunos).ToList
                    Dim listaOutrosParticipantes = listaAtividades.SelectMany(Function(x) x.Value.NaoAlunos).ToList

                    If listaRespostasDeAlunos.Any AndAlso listaRespostasDeAlunos.First.Respostas.ContainsKey(g.Opcao1) Then
                        'Participacao de alunos apenas
                        listaInfoGrafico = PAAServices.Graficos.GraficosService.GetSingleColumnData(g, listaRespostasDeAlunos)
                    Else
                        listaInfoGrafico = PAAServices.Graficos.GraficosService.GetSingleColumnData(g, listaOutrosParticipantes)
                    End If
                End If

            Else
                If g.Opcao2 <> "" Then
                    ' A non-empty second option adds a second grouping dimension, so multi-column
                    ' data is built; the plan's objectives go along for activity origins.
                    listaInfoGrafico = PAAServices.Graficos.GraficosService.GetMultiColumnData(g, lista, UserSession.Get.currentPlano.Objetivos)
                Else
                    listaInfoGrafico = PAAServices.Graficos.GraficosService.GetSingleColumnData(g, lista, UserSession.Get.currentPlano.Objetivos)
                End If
            End If


            us.GrafSession(gName).Reset()

            ' Month series keep the order the service returned; any other first option is sorted
            ' by series name.
            If g.Opcao1 = PAAServices.Questionarios.Proposta.Mes Then
                us.GrafSession(gName).DataSource = listaInfoGrafico
            Else
                us.GrafSession(gName).DataSource = listaInfoGrafico.OrderBy(Function(x) x.SerieName).ToList
            End If


            us.GrafSession(gName).CurrentChartTitle = g.Titulo

            us.GrafSession(gName).CurrentWidth = Me.Width
            us.GrafSession(gName).CurrentHeight = Me.Height

            us.GrafSession(gName).PopupWidth = 800
            us.GrafSession(gName).PopupHeight = 400

            ' The flag is true only for Percentagem, which otherwise gets the same bar setup as
            ' Barras.
            us.GrafSession(gName).PercentageChar = g.Tipologia = PAAServices.Graficos.TipoGrafico.Percentagem

            If g.Tipologia = PAAServices.Graficos.TipoGrafico.Donut Then
                us.GrafSession(gName).SelectedChartType = GrafSession.ChartType.Donut
            End If

            ' With a non-empty second option, Barras and Percentagem become stacked bars. Types
            ' other than Donut, Barras and Percentagem leave SelectedChartType unset here.
            If g.Tipologia = PAAServices.Graficos.TipoGrafico.Barras OrElse g.Tipologia = PAAServices.Graficos.TipoGrafico.Percentagem Then
                us.GrafSession(gName).SelectedChartType = GrafSession.ChartType.Bars

                If Not g.Opcao2 Is Nothing AndAlso g.Opcao2 <> "" Then
                    us.GrafSession(gName).SelectedChartType = GrafSession.ChartType.StackedBars
                End If
            End If

            ' A Donut always gets the donut page; otherwise a non-empty second option selects the
            ' multi-bar page.
            If g.Tipologia = PAAServices.Graficos.TipoGrafico.Donut Then
                AspPageBox1.Path = "WebComponent/Test/DonutGraph.aspx?ID_Graf=" & gName & "&PopupMode=false"
            ElseIf g.Opcao2 <> "" Then
                AspPageBox1.Path = "WebComponent/Test/MultipleBarGraph.aspx?ID_Graf=" & gName & "&PopupMode=false"
            Else
                AspPageBox1.Path = "WebComponent/Test/SingleBarGraph.aspx?ID_Graf=" & gName & "&PopupMode=false"
            End If

            AspPageBox1.Update()

        Catch ex As Exception
            ' Any failure is shown as a warning with the exception text instead of propagating.
            MyMsg.W("Ocorreu um erro ao apresentar o gráfico." & vbNewLine & ex.Message)
        End Try

    End Sub


    Private Sub btEditar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btEditar.Click

        Dim fr As New JAddGrafico
        ' The dialog receives the chart last passed to Populate.
        fr.Populate(graf)
        fr.ShowDialog()

    End Sub

    Private Sub UpdateGraf(ByVal g As PAAServices.Graficos.Grafico)
        Populate(g)
    End Sub

    Private Sub DisposeMe()
        Me.Dispose()

    End Sub

    Private Sub btExpand_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btExpand.Click

        Dim fr As New JExpand
        ' Replacing the text "false" turns PopupMode=false into PopupMode=true, so the expanded
        ' view opens the same ID_Graf entry in popup mode.
        fr.Populate(AspPageBox1.Path.Replace("false", "true"))
        fr.ShowDialog()

    End Sub
End Class
