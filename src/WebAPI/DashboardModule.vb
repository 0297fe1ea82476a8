' Serves a secured HTTP GET endpoint that summarises a school year's activity plan for a
' dashboard. The route hands the year to GetData, which resolves the annual plan, loads its
' activities once and counts them by state into a DadosPAADashboard that Nancy returns as JSON.
' Only the pending-approval figure comes from a separate service call rather than the loaded list.
Imports System.Web
Imports Nancy
Imports Nancy.Responses.Negotiation
Imports InovarMais.Core.Extensions.Collections
Imports PAAServices.Atividades
Imports PAAServices.PlanosAnuais

Namespace WebAPI
    Public Class DashboardModule
        Inherits SecuredModule

        ''' <summary>
        ''' Inicialização do Modulo
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New()
            ' The int constraint means a non-numeric year does not match this route, so GetData
            ' always receives an Integer.
            Me.Get("api/dashboard/info/{anoLetivo:int}") _
                  = Function(r) Me.GetData(r.anoLetivo)

        End Sub

        ''' <summary>
        ''' Executa o processo de busca de dados para o Dashboard do PAA e retorna o objeto DadosPaaDashboard
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function GetData(anoLetivo As Integer) As Negotiator
            Dim dashboard = New DadosPAADashboard
            ' The plan is resolved first and its own AnoLetivo is passed on, so every later count
            ' works from this one list.
            Dim atividades = AtividadeService.GetAllData(PlanoAnualService.GetByAnoLetivo(anoLetivo).AnoLetivo, False)
            atividades.Where(Function(x) Lists.IsIn(x.EstadoAtivade, {EstadoAtivade.Aprovado, EstadoAtivade.Realizado}))
            dashboard.Propostas = atividades.Where(Function(x) x.EstadoAtivade <> EstadoAtivade.ParaValidacao).Count
            dashboard.Submetidas = atividades.Where(Function(x) x.EstadoAtivade = EstadoAtivade.Submetido).Count
            dashboard.Validadas = atividades.Where(Function(x) x.EstadoAtivade = EstadoAtivade.Validado).Count
            dashboard.Devolvidas = atividades.Where(Function(x) x.EstadoAtivade = EstadoAtivade.Devolvido).Count
            ' Approved and completed activities both count here; e.g. states Aprovado, Realizado,
            ' Cancelado and ParaValidacao give Propostas 3, Aprovadas 2, Realizadas 1, Canceladas
            ' 1.
            dashboard.Aprovadas = atividades.Where(Function(x) Lists.IsIn(x.EstadoAtivade, {EstadoAtivade.Aprovado, EstadoAtivade.Realizado})).Count
            dashboard.Atividades = atividades.Where(Function(x) Lists.IsIn(x.EstadoAtivade, {EstadoAtivade.Aprovado, EstadoAtivade.Realizado})).Count
            dashboard.Canceladas = atividades.Where(Function(x) x.EstadoAtivade = EstadoAtivade.Cancelado).Count
            dashboard.Realizadas = atividades.Where(Function(x) x.EstadoAtivade = EstadoAtivade.Realizado).Count
            Dim aux = atividades.Where(Function(x) x.EstadoAtivade <> EstadoAtivade.ParaValidacao).ToList

            Dim px = atividades.Where(Function(x) Lists.IsIn(x.EstadoAtivade, {EstadoAtivade.Aprovado, EstadoAtivade.Realizado})).ToList
            dashboard.AtividadesPorAprovar = AtividadeService.CheckDataToBeAproved(anoLetivo)
            ' Unlike the state counts above, this one also leaves out deleted activities, counting
            ' those past validation that are not yet published.
            dashboard.AtividadesPorPublicar = atividades.FindAll(Function(x) Not x.Deleted AndAlso Not {EstadoAtivade.ParaValidacao}.Contains(x.EstadoAtivade) AndAlso Not x.Publicado).Count

            Return Negotiate.WithStatusCode(HttpStatusCode.OK) _
                        .WithContentType("application/json") _
                        .WithModel(dashboard)
        End Function
    End Class

    ''' <summary>
    ''' Each property is the number of activities in one category for the requested year.
    ''' </summary>
    Public Class DadosPAADashboard
        Public Property Propostas As Integer
        Public Property Submetidas As Integer
        Public Property Validadas As Integer
        Public Property Devolvidas As Integer
        Public Property Aprovadas As Integer
        Public Property Atividades As Integer
        Public Property Canceladas As Integer
        Public Property Realizadas As Integer
        Public Property AtividadesPorAprovar As Integer
        Public Property AtividadesPorPublicar As Integer

    End Class

End Namespace
