' Loads the publication charts from a service and lays them out in a flow panel, one chart control
' per chart, sized from its Tamanho value. Before drawing, Populate puts evaluation or
' hetero-evaluation activity data on the session, but only when some chart uses the matching
' questionnaires. On load the form registers with the bus. EstatisticaDataChanged only redraws the
' cached list, while a RefreshGraficos message with origin Publicacoes reloads everything through
' Populate.
Imports Gizmox.WebGUI.Forms
Imports InovarMais.Core.Web.Extensions.UI
Imports PAAServices.GraficosPublicacoes
Imports InovarMais.Core.Bus
Imports CalneVex.BusMsgs

Public Class MenuGraficosPublicacoes
    Implements IHandle(Of EstatisticaDataChanged)
    Implements IHandle(Of RefreshGraficos)

    ''' <summary>
    ''' Starts empty, so a redraw before Populate shows no charts.
    ''' </summary>
    Private lGraficos As New List(Of GraficoPublicacoes)

    Public Sub Populate()
        lGraficos = GraficosPublicacoesService.Get()
        ' Only the Gestor profile sees the button for adding a chart.
        btNovoGrafico.Visible = UserSession.Get.currentProfile.ID = PAAServices.Utilizadores.Perfil.Gestor.ID

        'se existir gráfico que use a informação da avaliação ir buscar
        If lGraficos.Where(Function(x) {PAAServices.Questionarios.Proposta.ID,
                                        PAAServices.Questionarios.AutoAvaliacao.ID}.Contains(x.QuestionarioId)).Any Then
            ' Fetched before DesenhaGraficos runs, so the data is on the session when the controls
            ' are built.
            UserSession.Get.listaAtividadesAvaliadasParaGraficos = PAAServices.Atividades.AtividadeService.GetAllDataPublicada(UserSession.Get.AnoLetivo, False)
        End If
        'se existir gráfico que use a informação da heteroavaliação ir buscar
        If lGraficos.Where(Function(x) {PAAServices.Questionarios.HeteroAvaliacao.ID,
                                        PAAServices.Questionarios.HeteroAvaliacaoNaoAlunos.ID}.Contains(x.QuestionarioId)).Any Then
            UserSession.Get.listaAtividadesParticipantesParaGraficos = PAAServices.Atividades.ActivityResponses.GetAllDataPublicada(UserSession.Get.AnoLetivo)
        End If
        DesenhaGraficos()
    End Sub
    Private Sub DesenhaGraficos()
        ' Clear alone would only detach the controls, so DisposeChildren runs first while they are
        ' still in the collection.
        DisposeChildren(FlowGraficos)
        FlowGraficos.Controls.Clear()
        For Each g In lGraficos
            Dim c As New ctrlGraficoPublicacoes
            ' Tamanho 1 gives 500x250. Any value other than 0, 1 or 2 leaves the control at its
            ' default size.
            If g.Tamanho = 0 Then
                c.Width = 250
                c.Height = 250
            ElseIf g.Tamanho = 1 Then
                c.Width = 500
                c.Height = 250
            ElseIf g.Tamanho = 2 Then
                c.Width = 750
                c.Height = 250
            End If

            c.Populate(g)
            FlowGraficos.Controls.Add(c)
        Next
    End Sub
    Private Sub btNovoGrafico_Click(sender As Object, e As EventArgs) Handles btNovoGrafico.Click
        Dim j As New JAddGraficoPublicacoes
        j.Populate()
        ' No redraw follows the dialog here.
        j.ShowDialog()
    End Sub
    Private Sub AddGraf(ByVal g As GraficoPublicacoes)
        'confirmar se já existe
        If lGraficos.Find(Function(x) x.Id = g.Id) Is Nothing Then
            lGraficos.Add(g)
        End If
        DesenhaGraficos()
    End Sub

    Private Sub MenuGraficos_Load(sender As Object, e As EventArgs) Handles Me.Load
        Bus.Register(Of EstatisticaDataChanged)(Me)
        Bus.Register(Of RefreshGraficos)(Me)
    End Sub

    Public ReadOnly Property Identity As String Implements IHandle(Of EstatisticaDataChanged).Identity
        Get
            Return SessionId
        End Get
    End Property

    Public Sub React(ByVal message As EstatisticaDataChanged) Implements IHandle(Of EstatisticaDataChanged).React
        DesenhaGraficos()
    End Sub

    Public Sub React1(ByVal message As RefreshGraficos) Implements IHandle(Of RefreshGraficos).React
        ' Messages from any other origin are ignored.
        If message.myOrigem = PAAServices.Graficos.OrigemGrafico.Publicacoes Then
            Populate()
        End If
    End Sub
End Class
