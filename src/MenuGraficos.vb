' Loads the current user's charts for one origin from GraficosService, keeps them in lGraficos and
' rebuilds FlowGraficos with one ctrlGrafico per chart. On Load the control registers on the Bus
' for two messages. EstatisticaDataChanged redraws from the cached list. RefreshGraficos reloads
' from the service, but only when the message's origin equals the one stored by Populate. The
' new-chart button opens JAddGrafico for that same origin.
Imports PAAServices.Graficos
Imports InovarMais.Core.Bus
Public Class MenuGraficos
    Inherits InovarMais.Core.Web.UserControlBase
    Implements IHandle(Of BusMsgs.EstatisticaDataChanged)
    Implements IHandle(Of BusMsgs.RefreshGraficos)

    Private lGraficos As New List(Of Grafico)

    Private origem As OrigemGrafico

    Public Sub Populate(origem As OrigemGrafico)
        Me.origem = origem
        lGraficos = GraficosService.Get(UserSession.Get().IDUtilizador, origem)
        DesenhaGraficos()
    End Sub

    Private Sub DesenhaGraficos()
        ' DisposeChildren runs before Clear, because Clear only removes the controls from the
        ' collection and does not dispose them.
        InovarMais.Core.Web.Extensions.UI.General.DisposeChildren(FlowGraficos)
        FlowGraficos.Controls.Clear()

        For Each grafico As Grafico In lGraficos

            Dim ctrl As New ctrlGrafico()
            ' Height is always 250, and width grows in steps of 250: Pequeno 250, Medio 500,
            ' Grande 750. Any other Tamanho keeps the control's default size.
            If grafico.Tamanho = TamanhoGrafico.Pequeno Then
                ctrl.Width = 250
                ctrl.Height = 250
            ElseIf grafico.Tamanho = TamanhoGrafico.Medio Then
                ctrl.Width = 500
                ctrl.Height = 250
            ElseIf grafico.Tamanho = TamanhoGrafico.Grande Then
                ctrl.Width = 750
                ctrl.Height = 250
            End If
            ctrl.Populate(grafico)
            FlowGraficos.Controls.Add(ctrl)
        Next

    End Sub

    Private Sub btNovoGrafico_Click(sender As Object, e As EventArgs) Handles btNovoGrafico.Click
        Dim ctrl As New JAddGrafico()
        ctrl.Populate(origem)
        ctrl.ShowDialog()
    End Sub

    Private Sub AddGraf(g As Grafico)
        If lGraficos.Find(Function(x) x.Id = g.Id) Is Nothing Then
            lGraficos.Add(g)
        End If
        DesenhaGraficos()
    End Sub

    Private Sub MenuGraficos_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Bus.Register(Of BusMsgs.EstatisticaDataChanged)(Me)
        Bus.Register(Of BusMsgs.RefreshGraficos)(Me)
    End Sub

    Public ReadOnly Property Identity As String Implements IHandle(Of BusMsgs.EstatisticaDataChanged).Identity
        Get
            Return SessionId
        End Get
    End Property

    Public Sub React(message As BusMsgs.EstatisticaDataChanged) Implements IHandle(Of BusMsgs.EstatisticaDataChanged).React
        ' Redraws from lGraficos without calling the service again.
        DesenhaGraficos()
    End Sub

    Public Sub React1(message As BusMsgs.RefreshGraficos) Implements IHandle(Of BusMsgs.RefreshGraficos).React
        ' A message for a different origin is ignored and leaves lGraficos untouched.
        If message.myOrigem = origem Then
            Populate(origem)
        End If
    End Sub
End Class
