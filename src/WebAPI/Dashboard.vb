' Builds the dashboard page for one school year. A Nancy route loads that year's plan and all of
' its activities, counts them by state to get percentages and totals, and turns questionnaire
' answers into chart data strings. The plan is kept in a field because both chart helpers read its
' objectives, so GetDashBoard must load it before calling them. Each helper passes GraficosService
' results to OneSerie or OneSingleBar, which write JavaScript array literals. Every result goes
' into one view model that is handed to the HTML view.
#If ExcludeIt <> "1" Then
Imports Nancy
Imports System.Web
Imports InovarMais.Core.Extensions.Collections

Namespace WebAPI
  Public Class Dashboard
    Inherits NancyModule

    ''' <summary>
    ''' Set at the start of each request and read by both chart helpers for its Objetivos, so those
    ''' helpers depend on GetDashBoard having set it first.
    ''' </summary>
    Dim crPlano As PAAServices.PlanosAnuais.PlanoAnual

    ''' <summary>
    ''' Created once per module instance, and each request overwrites every field before the view is
    ''' rendered.
    ''' </summary>
    Dim finalDataSource As New ObjDashboard
    Public Sub New()
      ' The :int constraint means only integer years match this route.
      MyBase.Get("api/dashboard/{anoLetivo:int}") = Function(r) GetDashBoard(r.anoLetivo)
    End Sub

    Private Function GetDashBoard(anoLetivo As Integer) As Nancy.Responses.Negotiation.Negotiator
      crPlano = PAAServices.PlanosAnuais.PlanoAnualService.GetByAnoLetivo(anoLetivo)


      Dim listaCompleta = PAAServices.Atividades.AtividadeService.GetAllData(crPlano.AnoLetivo, False)


      ' Share of submitted items that are approved. For example, 3 ProjetoAprovado plus 5
      ' AtividadeAprovada out of 20 items not in PorSubmeter gives 8*100/20 = 40. The / operator
      ' yields a Double, so when nothing has been submitted the result is NaN rather than an
      ' exception.
      Dim propostasAprovadas = (listaCompleta.Where(Function(x) x.EstadoAtivade = PAAServices.Atividades.EstadoAtivade.ProjetoAprovado).Count + listaCompleta.Where(Function(x) x.EstadoAtivade = PAAServices.Atividades.EstadoAtivade.AtividadeAprovada).Count) * 100 / listaCompleta.Where(Function(x) x.EstadoAtivade <> PAAServices.Atividades.EstadoAtivade.PorSubmeter).Count
      ' The comma is swapped for a dot so cultures with a comma decimal separator still give the
      ' page a JavaScript-readable number.
      finalDataSource.propostasAprovadas = propostasAprovadas.ToString.Replace(",", ".")

      ' Share of approved items that are AtividadeAprovada. For example, 5 of 8 gives 62.5.
      Dim atividadesRealizadas = listaCompleta.Where(Function(x) x.EstadoAtivade = PAAServices.Atividades.EstadoAtivade.AtividadeAprovada).Count * 100 / listaCompleta.Where(Function(x) x.EstadoAtivade.IsIn({PAAServices.Atividades.EstadoAtivade.AtividadeAprovada, PAAServices.Atividades.EstadoAtivade.ProjetoAprovado})).Count
      finalDataSource.atividadesRealizadas = atividadesRealizadas.ToString.Replace(",", ".")

      ' 100 minus the cancelled items as a percentage of approved ones. For example, 2 cancelled
      ' and 8 approved gives 100 - 25 = 75. Cancelled items are not in the denominator, so 10
      ' cancelled against 8 approved gives -25.
      finalDataSource.atividadesRealizadasRedLine = (100 - listaCompleta.Where(Function(x) x.EstadoAtivade = PAAServices.Atividades.EstadoAtivade.Cancelada).Count * 100 / listaCompleta.Where(Function(x) x.EstadoAtivade.IsIn({PAAServices.Atividades.EstadoAtivade.AtividadeAprovada, PAAServices.Atividades.EstadoAtivade.ProjetoAprovado})).Count).ToString.Replace(",", ".")
      finalDataSource.numPropostas = listaCompleta.Where(Function(x) x.EstadoAtivade <> PAAServices.Atividades.EstadoAtivade.PorSubmeter).Count
      finalDataSource.numSubmetidas = listaCompleta.Where(Function(x) x.EstadoAtivade = PAAServices.Atividades.EstadoAtivade.SubMetida).Count
      finalDataSource.numValidadas = listaCompleta.Where(Function(x) x.EstadoAtivade = PAAServices.Atividades.EstadoAtivade.ValidadaRegional).Count
      finalDataSource.numDevolvidas = listaCompleta.Where(Function(x) x.EstadoAtivade = PAAServices.Atividades.EstadoAtivade.Devolvida).Count
      finalDataSource.numAprovadas = listaCompleta.Where(Function(x) x.EstadoAtivade.IsIn({PAAServices.Atividades.EstadoAtivade.AtividadeAprovada, PAAServices.Atividades.EstadoAtivade.ProjetoAprovado})).Count
      ' Uses the same filter as numAprovadas, so both always hold the same count.
      finalDataSource.numAtividades = listaCompleta.Where(Function(x) x.EstadoAtivade.IsIn({PAAServices.Atividades.EstadoAtivade.AtividadeAprovada, PAAServices.Atividades.EstadoAtivade.ProjetoAprovado})).Count
      finalDataSource.numCanceladas = listaCompleta.Where(Function(x) x.EstadoAtivade = PAAServices.Atividades.EstadoAtivade.Cancelada).Count
      finalDataSource.numRealizadas = listaCompleta.Where(Function(x) x.EstadoAtivade = PAAServices.Atividades.EstadoAtivade.AtividadeAprovada).Count

      ' These lists use the same filters as numPropostas and numAtividades. They are materialised
      ' because the helpers take a List.
      Dim listaPropostas = listaCompleta.Where(Function(x) x.EstadoAtivade <> PAAServices.Atividades.EstadoAtivade.PorSubmeter).ToList
      Dim listaAtividades = listaCompleta.Where(Function(x) x.EstadoAtivade.IsIn({PAAServices.Atividades.EstadoAtivade.AtividadeAprovada, PAAServices.Atividades.EstadoAtivade.ProjetoAprovado})).ToList

      ' The same four question ids are charted twice, first over submitted proposals and then over
      ' approved activities.
      finalDataSource.dtSourceObjetivosPropostas = SimplePieChartDataSource(PAAServices.Questionarios.Proposta.ObjetivosProjEdu, listaPropostas)

      Dim altura = SimpleBarChart(PAAServices.Questionarios.Proposta.Calendarizacao, listaPropostas)
      finalDataSource.dtSourceAlturaPropostas = altura.Item1
      finalDataSource.dtSourceAlturaPropostasNomeColuna = altura.Item2

      Dim anos = SimpleBarChart(PAAServices.Questionarios.Proposta.AnosDeEscolaridade, listaPropostas)
      finalDataSource.dtSourceAnosPropostas = anos.Item1
      finalDataSource.dtSourceAnosPropostasNomeColuna = anos.Item2

      finalDataSource.dtSourceEstruturaPropostas = SimplePieChartDataSource(PAAServices.Questionarios.Proposta.Estrutura, listaPropostas)

      Dim categoria = SimpleBarChart(PAAServices.Questionarios.Proposta.CategoriaModalidade, listaPropostas)
      finalDataSource.dtSourceCategoriaPropostas = categoria.Item1
      finalDataSource.dtSourceCategoriaPropostasNomeColuna = categoria.Item2


      finalDataSource.dtSourceObjetivosAtividades = SimplePieChartDataSource(PAAServices.Questionarios.Proposta.ObjetivosProjEdu, listaAtividades)

      Dim alturaA = SimpleBarChart(PAAServices.Questionarios.Proposta.Calendarizacao, listaAtividades)
      finalDataSource.dtSourceAlturaAtividades = alturaA.Item1
      finalDataSource.dtSourceAlturaAtividadesNomeColuna = alturaA.Item2

      Dim anosA = SimpleBarChart(PAAServices.Questionarios.Proposta.AnosDeEscolaridade, listaAtividades)
      finalDataSource.dtSourceAnosAtividades = anosA.Item1
      finalDataSource.dtSourceAnosAtividadesNomeColuna = anosA.Item2

      finalDataSource.dtSourceEstruturaAtividades = SimplePieChartDataSource(PAAServices.Questionarios.Proposta.Estrutura, listaAtividades)

      Dim categoriaA = SimpleBarChart(PAAServices.Questionarios.Proposta.CategoriaModalidade, listaAtividades)
      finalDataSource.dtSourceCategoriaAtividades = categoriaA.Item1
      finalDataSource.dtSourceCategoriaAtividadesNomeColuna = categoriaA.Item2


      Return View("Views/DashBoard.html", finalDataSource)
    End Function


    ''' <summary>
    ''' Wraps the question id in a Grafico via Opcao1 and gets one data row per answer over the
    ''' given activities from GraficosService, with the plan's objectives passed along. Rows keep
    ''' the order the service returns.
    ''' </summary>
    Private Function SimplePieChartDataSource(idQ As String, lAtv As List(Of PAAServices.Atividades.Atividade)) As String
      Dim dados = New PAAServices.Graficos.Grafico(0)
      dados.Opcao1 = idQ
      Dim lista = PAAServices.Graficos.GraficosService.GetSingleColumnData(dados, lAtv, crPlano.Objetivos)
      Return OneSerie(lista)
    End Function

    Private Function SimpleBarChart(idQ As String, lAtv As List(Of PAAServices.Atividades.Atividade)) As Tuple(Of String, String)
      Dim dados = New PAAServices.Graficos.Grafico(0)
      dados.Opcao1 = idQ
      Dim lista = PAAServices.Graficos.GraficosService.GetSingleColumnData(dados, lAtv, crPlano.Objetivos)
      ' Bars are sorted by FieldName so their order does not depend on the service's order.
      Return OneSingleBar(lista.OrderBy(Function(x) x.FieldName).ToList)
    End Function


    ''' <summary>
    ''' Each row becomes ['name',value], using the first value of its dictionary rounded to two
    ''' places away from zero, so 1.125 becomes 1.13. Empty input gives "[]". Each row needs at
    ''' least one dictionary entry, because First throws on an empty one.
    ''' </summary>
    Private Function OneSerie(dataSource As List(Of PAAServices.Graficos.InfoGrafico)) As String
      Dim list As New List(Of String)

      For Each ob In dataSource
        ' JavaScriptStringEncode escapes quotes and backslashes so labels cannot break the
        ' single-quoted literal.
        list.Add("['" & HttpUtility.JavaScriptStringEncode(ob.SerieName) & "'," & Math.Round(ob.DicValues.First.Value, 2, MidpointRounding.AwayFromZero).ToString.Replace(",", ".") & "]")
      Next
      Return "[" & String.Join(",", list) & "]"
    End Function

    ''' <summary>
    ''' Writes rows the same way as OneSerie and also returns a column header pair.
    ''' </summary>
    Private Function OneSingleBar(dataSource As List(Of PAAServices.Graficos.InfoGrafico)) As Tuple(Of String, String)
      Dim list As New List(Of String)
      Dim columnName = ""
      For Each ob In dataSource
        ' Overwritten on every pass, so the header comes from the last row's first key. Empty
        ' input leaves it as an empty string.
        columnName = "'string', '" & HttpUtility.JavaScriptStringEncode(ob.DicValues.First.Key) & "'"
        list.Add("['" & HttpUtility.JavaScriptStringEncode(ob.SerieName) & "'," & Math.Round(ob.DicValues.First.Value, 2, MidpointRounding.AwayFromZero).ToString.Replace(",", ".") & "]")
      Next
      Return New Tuple(Of String, String)("[" & String.Join(",", list) & "]", columnName)
    End Function
  End Class
End Namespace
#End If
