' Builds one chart for a publication record and shows it in an embedded page box. Populate picks
' response data from session lists and stores it with display settings under a fresh key in the
' session's chart store. It then points the page box at a donut, single-bar or multi-bar page,
' passing that key in the query string. The edit button, shown to managers only, and the expand
' button open dialogs; expand reuses the same page path with popup mode switched on.
Imports Gizmox.WebGUI.Common.Resources
Imports Gizmox.WebGUI.Forms
Imports PAAServices.GraficosPublicacoes.GraficosPublicacoesService
Imports PAAServices.Graficos
Imports PAAServices.Utilizadores
Imports PAAServices.GraficosPublicacoes
Imports PAAServices.Questionarios
Imports PAAServices.Atividades
Imports PAAServices

Public Class ctrlGraficoPublicacoes

    Inherits InovarMais.Core.Web.UserControlBase

    ''' <summary>
    ''' Holds the record from the last Populate call so the edit dialog opens on the chart currently
    ''' shown.
    ''' </summary>
    Private graf As GraficoPublicacoes

    Public Sub Populate(g As GraficoPublicacoes)

        Me.graf = g
        btEditar.Visible = UserSession.Get.currentProfile.ID = Perfil.Gestor.ID

        ' Each call makes a new key from a fixed prefix and a new GUID, so repopulating creates a
        ' separate session entry rather than overwriting an earlier chart's state.
        Dim grafId As String = CStr(4) & "#" & Guid.NewGuid.ToString

        Dim sessao As UserSession = UserSession.Get
        sessao.GrafSession(grafId) = New GrafSession
        Dim data As List(Of InfoGrafico) = New List(Of InfoGrafico)


        ' For the two hetero-assessment questionnaires, data comes from participant responses.
        ' Only the first student's answers are checked for the option key: if they contain it,
        ' students are used, otherwise non-students. An empty student list also falls through to
        ' non-students.
        If g.QuestionarioId = HeteroAvaliacao.ID OrElse g.QuestionarioId = HeteroAvaliacaoNaoAlunos.ID Then

            If g.Opcao2 <> "" Then
                Dim lstAlunos = sessao.listaAtividadesParticipantesParaGraficos.SelectMany(Function(x) x.Value.Alunos).ToList
                Dim lstGestor = sessao.listaAtividadesParticipantesParaGraficos.SelectMany(Function(x) x.Value.NaoAlunos).ToList

                Dim rand As StudentResponse = lstAlunos.FirstOrDefault
                If rand IsNot Nothing AndAlso rand.Respostas.ContainsKey(g.Opcao2) Then
                    data = GetMultiColumnData(g, lstAlunos)

                Else
                    data = GetMultiColumnData(g, lstGestor)
                End If
            Else
                ' Same student/non-student choice as above, but keyed on the first option, since
                ' there is no second option to test.
                Dim lstAlunos = sessao.listaAtividadesParticipantesParaGraficos.SelectMany(Function(x) x.Value.Alunos).ToList
                Dim lstGestor = sessao.listaAtividadesParticipantesParaGraficos.SelectMany(Function(x) x.Value.NaoAlunos).ToList

                Dim rand As StudentResponse = lstAlunos.FirstOrDefault
                If rand IsNot Nothing AndAlso rand.Respostas.ContainsKey(g.Opcao1) Then
                    data = GetSingleColumnData(g, lstAlunos)
                Else
                    data = GetSingleColumnData(g, lstGestor)
                End If
            End If

        Else

            ' Any other questionnaire draws from the list of evaluated activities instead of
            ' participants.
            Dim lstAtividades = sessao.listaAtividadesAvaliadasParaGraficos

            If g.Opcao2 <> "" Then

                data = GetMultiColumnData(g, lstAtividades)

            Else

                data = GetSingleColumnData(g, lstAtividades)

            End If

        End If

        sessao.GrafSession(grafId).Reset()
        sessao.GrafSession(grafId).DataSource = data
        sessao.GrafSession(grafId).CurrentChartTitle = g.Titulo
        sessao.GrafSession(grafId).CurrentWidth = Me.Width
        sessao.GrafSession(grafId).CurrentHeight = Me.Height
        sessao.GrafSession(grafId).PopupWidth = 800
        sessao.GrafSession(grafId).PopupHeight = 400
        ' The percentage flag is true only for the percentages chart type.
        sessao.GrafSession(grafId).PercentageChar = g.Tipologia = TipoGrafico.Percentagens

        ' The graph id is stored only for the manager profile, the same condition that shows the
        ' edit button.
        If UserSession.Get.currentProfile.ID = Perfil.Gestor.ID Then sessao.GrafSession(grafId).IdGraph = g.Id

        sessao.GrafSession(grafId).AnoLetivo = sessao.AnoLetivo

        If g.Tipologia = TipoGrafico.Donut Then

            sessao.GrafSession(grafId).SelectedChartType = GrafSession.ChartType.Donut

        End If

        ' Quantities and percentages both draw bars; a non-empty second option turns them into
        ' stacked bars.
        If g.Tipologia = TipoGrafico.Quantidades OrElse g.Tipologia = TipoGrafico.Percentagens Then

            sessao.GrafSession(grafId).SelectedChartType = GrafSession.ChartType.Bars

            If g.Opcao2 IsNot Nothing AndAlso g.Opcao2 <> "" Then

                sessao.GrafSession(grafId).SelectedChartType = GrafSession.ChartType.StackedBars

            End If

        End If

        ' The donut type takes precedence; otherwise a non-empty second option selects the
        ' multi-bar page, matching the stacked-bar choice above.
        If g.Tipologia = TipoGrafico.Donut Then

            Me.AspPageBox1.Path = "WebComponent/Test/DonutGraph.aspx?ID_Graf=" & grafId & "&PopupMode=false"

        Else

            If g.Opcao2 <> "" Then

                Me.AspPageBox1.Path = "WebComponent/Test/MultipleBarGraph.aspx?ID_Graf=" & grafId & "&PopupMode=false"

            Else

                Me.AspPageBox1.Path = "WebComponent/Test/SingleBarGraph.aspx?ID_Graf=" & grafId & "&PopupMode=false"

            End If

        End If


        Me.AspPageBox1.Update()

    End Sub

    Private Sub btEditar_Click(sender As Object, e As EventArgs) Handles btEditar.Click

        Dim jAdd As New JAddGraficoPublicacoes

        jAdd.Populate(graf)
        jAdd.ShowDialog()

    End Sub

    Private Sub UpdateGraf(g As GraficoPublicacoes)

        Me.Populate(g)

    End Sub
    Private Sub DisposeMe()
        MyBase.Dispose()
    End Sub

    Private Sub btExpand_Click(sender As Object, e As EventArgs) Handles btExpand.Click

        Dim jExpand As New JExpand
        ' Replace changes every "false" in the path, but only the PopupMode value contains it. The
        ' page names, the prefix and the hexadecimal GUID never include that word, so the expanded
        ' view opens the same chart in popup mode.
        jExpand.Populate(Me.AspPageBox1.Path.Replace("false", "true"))
        jExpand.ShowDialog()

    End Sub
End Class
