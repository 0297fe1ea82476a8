' Builds the evaluation report of a school's annual activity plan as a Telerik ReportBook and
' returns it exported to bytes in the requested document type. Build loads the current year's
' activities and those of earlier school years, filters them, and stores them with the plan, its
' objectives and the observation texts in shared fields. One of two page-sequence methods then
' appends cover, text, chart and table pages in a fixed order. Most page generators read those
' fields instead of taking arguments, so Build has to run first. Years before 2019 use three fixed
' periods, while later years take their moments of realization from MomentosService.
Imports Relatorios.PAA
Imports Relatorios.PAA.Classes
Imports Telerik.Reporting
Imports InovarMais.Reporting
Imports InovarMais.Core.Extensions.Collections
Imports InovarMais.Core.Extensions.Enums
Imports InovarMais.Core.Extensions.Strings
Imports InovarMais.Reporting.Extensions
Imports PAAServices
Imports PAAServices.Impressao

Partial Public Class GeneratePAAAvaliacaoDoPlano

#Region "Atributos"
    ''' <summary>
    ''' Current-year activities. After Build they no longer include any activity in the Reprogramar
    ''' state and, when a period is chosen, they keep only that period plus the whole-year ones
    ''' (Periodo 0). This same list object is also stored in lDataSourceAnosAnteriores under the
    ''' current year.
    ''' </summary>
    Dim lMainDataSource As List(Of Atividades.Atividade) = New List(Of Atividades.Atividade)
    ''' <summary>
    ''' Activity lists keyed by the starting year of each school year. Build fills it with earlier
    ''' years that kept at least one activity after filtering, then always adds the current year,
    ''' even when that list is empty. A count above 1 therefore means at least one earlier year has
    ''' data.
    ''' </summary>
    Dim lDataSourceAnosAnteriores As New Dictionary(Of Integer, List(Of Atividades.Atividade))
    ''' <summary>
    ''' Objectives gathered from every plan returned by PlanoAnualService.Get, across all years, so
    ''' the objectives comparison chart can show objectives of earlier plans as well as the current
    ''' one.
    ''' </summary>
    Dim lObjetivos As New List(Of PlanosAnuais.ObjetivoPlanoAnual)
    ''' <summary>
    ''' Observation texts for the requested year, evaluation type and period. Each chart or table
    ''' page reads its own entry through Get with an ItemsEstatisticaAvaliacaoPAA key.
    ''' </summary>
    Dim observacoesGraficos As Impressao.Textos
    ''' <summary>
    ''' Plan of the requested school year. Page methods read AnoLetivo, Objetivos and
    ''' TextosAvaliacaoPAA from it, so it must be set before any page is generated.
    ''' </summary>
    Dim plano As PlanosAnuais.PlanoAnual
    ''' <summary>
    ''' Document type passed to Build. The export call uses the parameter directly.
    ''' </summary>
    Dim _tipo As ImpressoesHelper.TipoDoc
    ''' <summary>
    ''' Pages of the report in the order AddPage is called. Build creates a fresh book each time, so
    ''' pages from an earlier call are not carried over.
    ''' </summary>
    Dim lPaginas As Telerik.Reporting.ReportBook
    ''' <summary>
    ''' Classes (turmas) of the requested year, as returned by TurmaService.
    ''' </summary>
    Dim universoEscolar As List(Of Turmas.Turma)
#End Region

    ''' <summary>
    ''' Loads and filters the data, picks the page sequence by year and exports the result. A
    ''' periodo of 0 keeps every period, and a positive value keeps that period plus the whole-year
    ''' activities. The caller gets the bytes of the exported book.
    ''' </summary>
    Public Function Build(ano As Integer, tipo As ImpressoesHelper.TipoDoc, periodo As Periodo, incluirAtividades As Boolean) As Byte()
        ' Loaded before the earlier years so it can be filtered later with the same rules. The
        ' second argument is passed the same way for the earlier years below.
        lMainDataSource = Atividades.AtividadeService.GetAllDataImpressaoPAA(ano, True)

        ' Plans of all years. They are used both to collect objectives and to find which earlier
        ' years exist.
        Dim lPlanos = PlanosAnuais.PlanoAnualService.Get()

        ' Appends the objectives of each plan to lObjetivos. Plans of several years can contribute
        ' the same objective more than once.
        lPlanos.ToList().ForEach(Sub(x)
                                     lObjetivos.AddRange(x.Objetivos)
                                 End Sub)

        ' Reset so the dictionary only holds years loaded by this call.
        lDataSourceAnosAnteriores = New Dictionary(Of Integer, List(Of Atividades.Atividade))()

        ' Visits each earlier school year once. Distinct stops a year from being loaded twice when
        ' several plans share the same AnoLetivo.
        lPlanos.Where(Function(x) x.AnoLetivo < ano).Select(Function(x) x.AnoLetivo).Distinct().ToList().ForEach(
            Sub(x)
                Dim lAno = Atividades.AtividadeService.GetAllDataImpressaoPAA(x, True)
                ' Reprogrammed activities are dropped from earlier years in the same way as from
                ' the current year, so the comparison charts count alike across years.
                lAno.RemoveAll(Function(y) y.EstadoAtivade = Atividades.EstadoAtivade.Reprogramar)

                If periodo > 0 Then
                    ' With periodo = 2, an activity with Periodo 0 or 2 stays and one with Periodo
                    ' 1 or 3 is removed. The comparison therefore uses the same slice of each
                    ' year.
                    lAno.RemoveAll(Function(y) Not ({0, periodo}).Contains(y.Periodo))
                End If

                ' Years left empty are not stored. They add no empty series to the comparison
                ' charts and do not count toward the test that enables those pages.
                If (lAno.Any()) Then
                    lDataSourceAnosAnteriores(x) = lAno
                End If
            End Sub)

        ' universo escolar
        universoEscolar = Turmas.TurmaService.Get(ano)

        ' Done before any counting, so no chart or table in the report includes reprogrammed
        ' activities.
        lMainDataSource.RemoveAll(Function(x) x.EstadoAtivade = Atividades.EstadoAtivade.Reprogramar)
        ' Fetched with the same period as the data, so the observation texts match the filtered
        ' figures.
        observacoesGraficos = Impressao.TextosServices.Get(ano, Impressao.TipoTextos.AvaliacaoPAA, periodo)
        ' Stays empty when no period is chosen, which gives a cover with a blank period line.
        Dim periodoText As String = ""
        If periodo > 0 Then
            ' For earlier years the label is built from the number, so periodo 2 gives "2.º
            ' Período".
            If ano < 2019 Then
                periodoText = CInt(periodo) & ".º Período"
            Else
                ' From 2019 on, the period value is treated as a momento Id, and its Designacao
                ' becomes the label.
                periodoText = PAAServices.Momentos.MomentosService.GetById(CInt(periodo)).Designacao
            End If
        End If

        If periodo > 0 Then
            ' Same rule as for earlier years: keeps activities of the chosen period and those
            ' marked for the whole year (Periodo 0).
            lMainDataSource.RemoveAll(Function(x) Not ({0, periodo}).Contains(x.Periodo))
        End If

        ' Stores the same list object under the current year, so the comparison pages use exactly
        ' the filtered current-year data. It is added even when empty, which is why the total is
        ' checked before drawing a year.
        lDataSourceAnosAnteriores(ano) = lMainDataSource

        ' The page methods dereference plano, so the requested year needs a stored plan for the
        ' report to be built.
        plano = PAAServices.PlanosAnuais.PlanoAnualService.GetByAnoLetivo(ano)
        _tipo = tipo

        ' A new book for each build. The page-sequence methods below only append to it.
        lPaginas = New Telerik.Reporting.ReportBook()

        ' The year decides how periods are listed. Before 2019 they are fixed, and from 2019 on
        ' they come from MomentosService.
        If ano < 2019 Then
            GeraAvaliacao(periodoText, incluirAtividades)
        Else
            GeraAvaliacao2019(periodoText, incluirAtividades, periodo)
        End If

        ' Returns the bytes that Export produces from the assembled book for the requested type.
        Return lPaginas.Export(tipo)
    End Function

    ''' <summary>
    ''' Page sequence for years before 2019: cover, optional introduction, planned-activities pie,
    ''' four stacked charts, achievement chart and five tables. Comparison pages follow when earlier
    ''' years have data, then the optional activity listing by period and the optional whole-year
    ''' text.
    ''' </summary>
    Private Sub GeraAvaliacao(periodo As String, incluirAtividades As Boolean)
        ' The cover takes its year from the plan, which Build loaded for the requested year.
        lPaginas.AddPage(GeraCapa(plano.AnoLetivo, periodo))

        ' Appended only when the plan has a non-blank introduction text. GeraMomentoTexto returns
        ' Nothing otherwise.
        Dim lMomentoIntroducao = GeraMomentoTexto(PlanosAnuais.TipoTexto.Apresentacao)
        If lMomentoIntroducao IsNot Nothing Then lPaginas.AddPage(lMomentoIntroducao)

        lPaginas.AddPage(GeraGraficoAtividadesPrevistas())

        ' Each stacked chart is paired with its own observation entry. The subtitle names the
        ' dimension shown on the category axis.
        lPaginas.AddPage(GeraGraficoBarrasStackadas(GeraGraficoEstruturaAreaStack(), "Por estrutura/área", observacoesGraficos.Get(TextosServices.ItemsEstatisticaAvaliacaoPAA.GraficoEstruturasArea)))
        lPaginas.AddPage(GeraGraficoBarrasStackadas(GeraGraficoCategoriaModalidadeStack(), "Por categoria/modalidade", observacoesGraficos.Get(TextosServices.ItemsEstatisticaAvaliacaoPAA.GraficoCategoriasModalidades)))
        lPaginas.AddPage(GeraGraficoBarrasStackadas(GeraGraficoPublicoAlvoStack(), "Por público-alvo", observacoesGraficos.Get(TextosServices.ItemsEstatisticaAvaliacaoPAA.GraficoPublicoAlvo)))
        lPaginas.AddPage(GeraGraficoBarrasStackadas(GeraGraficoAnoStack(), "Por ano de escolaridade", observacoesGraficos.Get(TextosServices.ItemsEstatisticaAvaliacaoPAA.GraficoAnosEscola)))


        ' Tabelas
        lPaginas.AddPage(GeraGraficoGrauGlobalEMomento())
        ' The five tables share one report layout. They differ only in the first column title and
        ' in how activities are grouped into rows.
        lPaginas.AddPage(GeraTabelaGrauEstruturaArea())
        lPaginas.AddPage(GeraTabelaCategoriaModalidade())
        lPaginas.AddPage(GeraTabelaPublicoAlvo())
        lPaginas.AddPage(GeraTabelaAnoEscolaridade())
        lPaginas.AddPage(GeraTabelaProjetoEducativo())

        ' True only when at least one earlier year kept activities, because the current year is
        ' always one of the entries.
        If lDataSourceAnosAnteriores.Count > 1 Then
            lPaginas.AddPage(GeraGraficosHomologosDuplo)
            lPaginas.AddPage(GeraGraficosHomologosEstrutura())
            lPaginas.AddPage(GeraGraficosHomologosCategoriaModalidade())
            lPaginas.AddPage(GeraGraficosHomologosPublicoAlvo())

            lPaginas.AddPage(GeraGraficosHomologosAnoEscolaridade())

            lPaginas.AddPage(GeraGraficosHomologosObjetivos())

            lPaginas.AddPage(GeraGraficosHomologosGrau())
        End If


        ' The activity listing is opt-in and starts with its own cover page.
        If incluirAtividades Then

            lPaginas.AddPage(GeraCapa2())

            ' Periods 1 to 3 are fixed here. A period page that comes back as Nothing is left out.
            Dim lMomento = GeraMomento("1.º Período", 1)
            If lMomento IsNot Nothing Then lPaginas.AddPage(lMomento)
            lMomento = GeraMomento("2.º Período", 2)
            If lMomento IsNot Nothing Then lPaginas.AddPage(lMomento)
            lMomento = GeraMomento("3.º Período", 3)
            If lMomento IsNot Nothing Then lPaginas.AddPage(lMomento)

            ' Period 0 holds the activities planned for the whole year.
            lPaginas.AddPage(GeraMomento("Ao longo do ano", 0))
        End If

        ' Closing free text, added only when the plan has a non-blank one.
        Dim lMomentoAoLongoDoAno = GeraMomentoTexto(PlanosAnuais.TipoTexto.AoLongoDoAno)
        If lMomentoAoLongoDoAno IsNot Nothing Then lPaginas.AddPage(lMomentoAoLongoDoAno)
    End Sub

    ''' <summary>
    ''' Page sequence for 2019 and later. It matches GeraAvaliacao except for the activity listing,
    ''' which follows the year's moments of realization instead of three fixed periods.
    ''' </summary>
    Private Sub GeraAvaliacao2019(periodoTxt As String, incluirAtividades As Boolean, periodo As Integer)
        lPaginas.AddPage(GeraCapa(plano.AnoLetivo, periodoTxt))

        Dim lMomentoIntroducao = GeraMomentoTexto(PlanosAnuais.TipoTexto.Apresentacao)
        If lMomentoIntroducao IsNot Nothing Then lPaginas.AddPage(lMomentoIntroducao)

        lPaginas.AddPage(GeraGraficoAtividadesPrevistas())

        lPaginas.AddPage(GeraGraficoBarrasStackadas(GeraGraficoEstruturaAreaStack(), "Por estrutura/área", observacoesGraficos.Get(TextosServices.ItemsEstatisticaAvaliacaoPAA.GraficoEstruturasArea)))
        lPaginas.AddPage(GeraGraficoBarrasStackadas(GeraGraficoCategoriaModalidadeStack(), "Por categoria/modalidade", observacoesGraficos.Get(TextosServices.ItemsEstatisticaAvaliacaoPAA.GraficoCategoriasModalidades)))
        lPaginas.AddPage(GeraGraficoBarrasStackadas(GeraGraficoPublicoAlvoStack(), "Por público-alvo", observacoesGraficos.Get(TextosServices.ItemsEstatisticaAvaliacaoPAA.GraficoPublicoAlvo)))
        lPaginas.AddPage(GeraGraficoBarrasStackadas(GeraGraficoAnoStack(), "Por ano de escolaridade", observacoesGraficos.Get(TextosServices.ItemsEstatisticaAvaliacaoPAA.GraficoAnosEscola)))

        ' Tabelas
        lPaginas.AddPage(GeraGraficoGrauGlobalEMomento())
        lPaginas.AddPage(GeraTabelaGrauEstruturaArea())
        lPaginas.AddPage(GeraTabelaCategoriaModalidade())
        lPaginas.AddPage(GeraTabelaPublicoAlvo())
        lPaginas.AddPage(GeraTabelaAnoEscolaridade())
        lPaginas.AddPage(GeraTabelaProjetoEducativo())

        If lDataSourceAnosAnteriores.Count > 1 Then
            lPaginas.AddPage(GeraGraficosHomologosDuplo)
            lPaginas.AddPage(GeraGraficosHomologosEstrutura())
            lPaginas.AddPage(GeraGraficosHomologosCategoriaModalidade())
            lPaginas.AddPage(GeraGraficosHomologosPublicoAlvo())

            lPaginas.AddPage(GeraGraficosHomologosAnoEscolaridade())

            lPaginas.AddPage(GeraGraficosHomologosObjetivos())

            lPaginas.AddPage(GeraGraficosHomologosGrau())
        End If


        If incluirAtividades Then

            lPaginas.AddPage(GeraCapa2())

            ' With a chosen period, only that moment is listed, titled with the label Build
            ' resolved from MomentosService.
            If periodo > 0 Then
                Dim lMomento = GeraMomento(periodoTxt, periodo)
                If lMomento IsNot Nothing Then lPaginas.AddPage(lMomento)
            Else
                ' Without a chosen period, each active moment of the plan's year is listed in the
                ' order the service returns them, using its Id as the period number.
                Dim lMomentos = PAAServices.Momentos.MomentosService.Get(plano.AnoLetivo)
                For Each lMomentoInstance In lMomentos
                    If lMomentoInstance.Ativo Then
                        Dim lMoment = GeraMomento(lMomentoInstance.Designacao, lMomentoInstance.Id)
                        If (lMoment IsNot Nothing) Then lPaginas.AddPage(lMoment)
                    End If
                Next
            End If

            ' The whole-year listing is appended after the moments in both branches.
            lPaginas.AddPage(GeraMomento("Ao longo do ano", 0))
        End If

        Dim lMomentoAoLongoDoAno = GeraMomentoTexto(PlanosAnuais.TipoTexto.AoLongoDoAno)
        If lMomentoAoLongoDoAno IsNot Nothing Then lPaginas.AddPage(lMomentoAoLongoDoAno)
    End Sub

    ''' <summary>
    ''' Builds a free-text page from the plan's evaluation texts of the given type. It returns
    ''' Nothing when that text is missing or blank, so callers can skip the page.
    ''' </summary>
    Private Function GeraMomentoTexto(idMomento As PlanosAnuais.TipoTexto) As PAA_002PerTexto
        Dim lTextoMomento = plano.TextosAvaliacaoPAA.Find(Function(x) x.IdTipoTexto = idMomento)

        ' Whitespace-only text counts as blank because of Trim. A missing entry or a Nothing text
        ' also leads to Nothing.
        If (lTextoMomento IsNot Nothing AndAlso lTextoMomento.TextoText IsNot Nothing AndAlso lTextoMomento.TextoText.Trim() <> "") Then

            Dim lPag As New PAA_002PerTexto
            Dim lformula As New PAA_002PerTexto.Formula

            ' In Visual Basic, Nothing compares equal to "", so a missing title also takes the
            ' default below.
            If (lTextoMomento.TituloText <> "") Then
                lformula.Titulo = lTextoMomento.TituloText
            Else

                ' Only Apresentacao and AoLongoDoAno have defaults. Any other type with no title
                ' leaves Titulo unset.
                Select Case idMomento
                    Case PlanosAnuais.TipoTexto.Apresentacao
                        lformula.Titulo = "Apresentação/Introdução"

                    Case PlanosAnuais.TipoTexto.AoLongoDoAno
                        lformula.Titulo = "Ao longo do ano"

                End Select
            End If

            lformula.texto = lTextoMomento.TextoText


            lPag.setFormula(lformula)

            Return lPag
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Current-year activities whose first Calendarizacao answer has an ID equal to numMomento. For
    ''' example, 0 selects those planned for the whole year.
    ''' </summary>
    Private Function GetDataSource(numMomento As Integer) As List(Of Atividades.Atividade)
        Return lMainDataSource.Where(Function(x) x.Questionario(Questionarios.Proposta.Calendarizacao).FirstOrDefault().ID = numMomento).ToList()
    End Function

    ''' <summary>
    ''' Cover page with the report title, the school name, the period label and, when one is stored,
    ''' the school's cover logo.
    ''' </summary>
    Private Function GeraCapa(ano As Integer, periodo As String) As PAA_002

        Dim lDadosEscola = PAAServices.DadosEscola.DadosEscolaService.Get()

        Dim lPag As New PAA_002

        Dim lFormula As New PAA_002.Formula


        ' The + is evaluated before the & concatenation, so ano 2018 gives "... 2018/2019".
        lFormula.Titulo = "Relatório de Avaliação" & vbNewLine & " do Plano Anual de Atividades " & ano & "/" & ano + 1
        lFormula.NomeEscolaAgrupamento = lDadosEscola.Nome
        lFormula.Periodo = periodo


        Try

            ' Any failure to read or decode the logo is caught, and the cover is then produced
            ' without a logo instead of stopping the report.
            Dim lLogo = PAAServices.DadosEscola.DadosEscolaService.GetLogo()
            If (lLogo.LogoCapaPAA IsNot Nothing) AndAlso lLogo.LogoCapaPAA.Length > 0 Then
                ' The stream is left open because an image created with Image.FromStream needs its
                ' stream for as long as the image is used.
                Dim img As System.Drawing.Image = System.Drawing.Image.FromStream(New System.IO.MemoryStream(lLogo.LogoCapaPAA))
                lFormula.Logo = img
            End If
        Catch ex As Exception

        End Try
        lPag.setFormula(lFormula)

        Return lPag
    End Function

    ''' <summary>
    ''' Cover page that opens the activity listing. It only sets a title.
    ''' </summary>
    Private Function GeraCapa2() As PAA_002

        Dim lDadosEscola = PAAServices.DadosEscola.DadosEscolaService.Get()

        Dim lPag As New PAA_002

        Dim lFormula As New PAA_002.Formula


        lFormula.Titulo = "Lista de atividades previstas para o período em estudo"
        lPag.setFormula(lFormula)

        Return lPag
    End Function

    ''' <summary>
    ''' Wraps prepared stacked-bar data, a subtitle and observations into one chart page. The data
    ''' comes from one of the Gera...Stack methods.
    ''' </summary>
    Private Function GeraGraficoBarrasStackadas(lDataSource As List(Of PAA_002Graficos_BarrasStackadas.Dados), legenda As String, obs As String) As PAA_002Graficos_BarrasStackadas

        Dim lPag As New PAA_002Graficos_BarrasStackadas
        Dim lFormula As New PAA_002Graficos_BarrasStackadas.formula

        lFormula.graficoBarrasStackadas = lDataSource
        lFormula.SubTitulo = legenda
        lFormula.Observacoes = obs

        lPag.SetFormula(lFormula)

        Return lPag

    End Function

    ''' <summary>
    ''' Achievement page with two charts: a global pie of realized against not realized, and
    ''' per-moment bars with Previstas, Realizadas and Não realizadas series.
    ''' </summary>
    Private Function GeraGraficoGrauGlobalEMomento() As PAA_003Grafico_GlobalPorMomentoRealizacao

        Dim lPag As New PAA_003Grafico_GlobalPorMomentoRealizacao
        Dim lFormula As New PAA_003Grafico_GlobalPorMomentoRealizacao.formula

        lFormula.SubTituloPrimeiroGrafico = "Global"
        lFormula.SubTituloSegundoGrafico = "Por momento de realização"


        ' Any state other than Realizada counts as not realized. Reprogrammed activities were
        ' already removed in Build, so the two totals add up to the list size.
        Dim lTotalRealizadas As Integer = lMainDataSource.Where(Function(x) x.EstadoAtivade = Atividades.EstadoAtivade.Realizada).Count
        Dim lTotalNaoRealizadas As Integer = lMainDataSource.Where(Function(x) x.EstadoAtivade <> Atividades.EstadoAtivade.Realizada).Count

        lFormula.graficoCircularGlobal = New List(Of PAA_003Grafico_GlobalPorMomentoRealizacao.Dados)
        lFormula.graficoCircularGlobal.Add(New PAA_003Grafico_GlobalPorMomentoRealizacao.Dados With {
                                           .FieldName = "Realizadas",
                                           .SerieName = "Realizadas",
                                           .TotalField = lTotalRealizadas
                                           })
        lFormula.graficoCircularGlobal.Add(New PAA_003Grafico_GlobalPorMomentoRealizacao.Dados With {
                                           .FieldName = "Não realizadas",
                                           .SerieName = "Não realizadas",
                                           .TotalField = lTotalNaoRealizadas
                                           })

        lFormula.graficoPorMomentoRealizacao = New List(Of PAA_003Grafico_GlobalPorMomentoRealizacao.Dados)

        lFormula.ObservacoesGraficoCircularGlobal = observacoesGraficos.Get(TextosServices.ItemsEstatisticaAvaliacaoPAA.GraficoGlobalMomentoRealizacao)

        ' Buscar todos os períodos ativos

        Dim momentos As New List(Of PAAServices.Momentos.Momento)
        ' Years before 2019 get three fixed active periods with Ids 1 to 3. These are built here,
        ' not loaded.
        If plano.AnoLetivo < 2019 Then
            momentos.Add(New PAAServices.Momentos.Momento With {.Id = 1, .Ativo = True, .AnoLetivo = plano.AnoLetivo, .Designacao = "1.º Período"})
            momentos.Add(New PAAServices.Momentos.Momento With {.Id = 2, .Ativo = True, .AnoLetivo = plano.AnoLetivo, .Designacao = "2.º Período"})
            momentos.Add(New PAAServices.Momentos.Momento With {.Id = 3, .Ativo = True, .AnoLetivo = plano.AnoLetivo, .Designacao = "3.º Período"})
        Else
            ' From 2019 on, the moments come from the service for the plan's year.
            momentos = PAAServices.Momentos.MomentosService.Get(plano.AnoLetivo)
        End If


        For Each momento In momentos
            ' Inactive moments get no bars.
            If momento.Ativo Then

                ' Activities are matched to a moment by Periodo equal to its Id. For example, 10
                ' activities in moment 1 with 7 realized give Previstas 10, Realizadas 7 and Não
                ' realizadas 3.
                Dim totalRealizadas = lMainDataSource.Where(Function(x) x.EstadoAtivade = Atividades.EstadoAtivade.Realizada And x.Periodo = momento.Id).Count
                Dim totalNaoRealizadas = lMainDataSource.Where(Function(x) x.EstadoAtivade <> Atividades.EstadoAtivade.Realizada And x.Periodo = momento.Id).Count
                Dim TotalPrevistas = totalRealizadas + totalNaoRealizadas
                ' All three entries share the same shortened moment name, so the chart groups them
                ' as one category with three series.
                lFormula.graficoPorMomentoRealizacao.Add(New PAA_003Grafico_GlobalPorMomentoRealizacao.Dados With {
                                                         .FieldName = UiExtensions.TryShortenMomentoName(momento.Designacao),
                                                         .SerieName = "Previstas",
                                                         .TotalField = TotalPrevistas
                                                         })
                lFormula.graficoPorMomentoRealizacao.Add(New PAA_003Grafico_GlobalPorMomentoRealizacao.Dados With {
                                                         .FieldName = UiExtensions.TryShortenMomentoName(momento.Designacao),
                                                         .SerieName = "Realizadas",
                                                         .TotalField = totalRealizadas
                                                         })
                lFormula.graficoPorMomentoRealizacao.Add(New PAA_003Grafico_GlobalPorMomentoRealizacao.Dados With {
                                                         .FieldName = UiExtensions.TryShortenMomentoName(momento.Designacao),
                                                         .SerieName = "Não realizadas",
                                                         .TotalField = totalNaoRealizadas
                                                         })
            End If
        Next


        ' ao longo do ano
        Dim totalRealizadasLongoAno = lMainDataSource.Where(Function(x) x.EstadoAtivade = Atividades.EstadoAtivade.Realizada And x.Periodo = 0).Count
        ' Whole-year activities (Periodo 0) get their own trio of bars after the moments.
        Dim totalNaoRealizadasLongoAno = lMainDataSource.Where(Function(x) x.EstadoAtivade <> Atividades.EstadoAtivade.Realizada And x.Periodo = 0).Count
        Dim TotalPrevistasLongoAno = totalRealizadasLongoAno + totalNaoRealizadasLongoAno
        lFormula.graficoPorMomentoRealizacao.Add(New PAA_003Grafico_GlobalPorMomentoRealizacao.Dados With {
                                                 .FieldName = "Ao longo do ano",
                                                 .SerieName = "Previstas",
                                                 .TotalField = TotalPrevistasLongoAno
                                                 })
        lFormula.graficoPorMomentoRealizacao.Add(New PAA_003Grafico_GlobalPorMomentoRealizacao.Dados With {
                                                 .FieldName = "Ao longo do ano",
                                                 .SerieName = "Realizadas",
                                                 .TotalField = totalRealizadasLongoAno
                                                 })
        lFormula.graficoPorMomentoRealizacao.Add(New PAA_003Grafico_GlobalPorMomentoRealizacao.Dados With {
                                                 .FieldName = "Ao longo do ano",
                                                 .SerieName = "Não realizadas",
                                                 .TotalField = totalNaoRealizadasLongoAno
                                                 })
        ' The second chart has its own observation entry, separate from the pie's.
        lFormula.ObservacoesGraficoPorMomentoRealizacao = observacoesGraficos.Get(TextosServices.ItemsEstatisticaAvaliacaoPAA.GraficoMomentoRealizacao)

        lPag.SetFormula(lFormula)

        Return lPag

    End Function

    ''' <summary>
    ''' Table of planned, realized and not realized activities per structure or area of the plan's
    ''' year, sorted by name.
    ''' </summary>
    Private Function GeraTabelaGrauEstruturaArea() As PAA_003Tabela_EstruturaArea

        Dim lRet As New PAA_003Tabela_EstruturaArea
        Dim lFormula As New PAA_003Tabela_EstruturaArea.Formula

        lFormula.Tabela = New List(Of PAA_003Tabela_EstruturaArea.LinhaTabela)


        lFormula.TituloCol1 = "Estrutura/Área"

        lFormula.Observacoes = observacoesGraficos.Get(TextosServices.ItemsEstatisticaAvaliacaoPAA.TabelaEstruturas)
        ' Structures of the plan's year only, so those of other years give no rows.
        Dim lEstrutura = PAAServices.Estruturas.EstruturaService.Get(plano.AnoLetivo)

        For Each lEstr In lEstrutura.OrderBy(Function(x) x.Nome)

            ' An activity linked to several structures is counted in each of them, so the row
            ' totals can add up to more than the number of activities.
            Dim realizadas = lMainDataSource.Where(Function(x) x.EstadoAtivade = Atividades.EstadoAtivade.Realizada And x.Estrutura.Contains(lEstr.Id)).Count
            Dim NaoRealizadas = lMainDataSource.Where(Function(x) x.EstadoAtivade <> Atividades.EstadoAtivade.Realizada And x.Estrutura.Contains(lEstr.Id)).Count

            Dim TotalPrevistas = realizadas + NaoRealizadas
            ' Structures with no activities in the filtered data are left out of the table.
            If TotalPrevistas <> 0 Then
                lFormula.Tabela.Add(New PAA_003Tabela_EstruturaArea.LinhaTabela With {.EstruturaArea = lEstr.Nome,
                                                                                    .AulasPrevistas = TotalPrevistas,
                                                                                    .AulasRealizadas = realizadas,
                                                                                    .AulasNaoRealizadas = NaoRealizadas})
            End If
        Next

        lRet.setToReport(lFormula)

        Return lRet
    End Function
    ''' <summary>
    ''' Same table layout, with one row per category/modality answer option of the year's proposal
    ''' questionnaire, in questionnaire order.
    ''' </summary>
    Private Function GeraTabelaCategoriaModalidade() As PAA_003Tabela_EstruturaArea

        Dim lRet As New PAA_003Tabela_EstruturaArea
        Dim lFormula As New PAA_003Tabela_EstruturaArea.Formula

        lFormula.Tabela = New List(Of PAA_003Tabela_EstruturaArea.LinhaTabela)


        lFormula.TituloCol1 = "Categoria/Modalidade"

        lFormula.Observacoes = observacoesGraficos.Get(TextosServices.ItemsEstatisticaAvaliacaoPAA.TabelaCategorias)

        ' Finds the proposal questionnaire of the plan's year, then its category/modality
        ' question. Find returns Nothing when either is missing, and the chained access then
        ' throws.
        Dim categoriasModalidadesOpcoesRespostas = PAAServices.Questionarios.QuestionarioService.Get(plano.AnoLetivo).Find(Function(x) x.ID = PAAServices.Questionarios.Proposta.ID).Perguntas.Find(Function(x) x.ID = PAAServices.Questionarios.Proposta.CategoriaModalidade).OpcoesDeResposta

        For Each opcao In categoriasModalidadesOpcoesRespostas

            ' An activity has a single category/modality, matched here by option ID.
            Dim realizadas = lMainDataSource.Where(Function(x) x.EstadoAtivade = Atividades.EstadoAtivade.Realizada And x.CategoriaModalidade = opcao.ID).Count
            Dim NaoRealizadas = lMainDataSource.Where(Function(x) x.EstadoAtivade <> Atividades.EstadoAtivade.Realizada And x.CategoriaModalidade = opcao.ID).Count

            Dim TotalPrevistas = realizadas + NaoRealizadas
            If TotalPrevistas <> 0 Then
                lFormula.Tabela.Add(New PAA_003Tabela_EstruturaArea.LinhaTabela With {.EstruturaArea = opcao.Valor,
                                                                                    .AulasPrevistas = TotalPrevistas,
                                                                                    .AulasRealizadas = realizadas,
                                                                                    .AulasNaoRealizadas = NaoRealizadas})
            End If
        Next

        lRet.setToReport(lFormula)

        Return lRet
    End Function
    ''' <summary>
    ''' Same table layout, with one row per target audience.
    ''' </summary>
    Private Function GeraTabelaPublicoAlvo() As PAA_003Tabela_EstruturaArea

        Dim lRet As New PAA_003Tabela_EstruturaArea

        Dim lFormula As New PAA_003Tabela_EstruturaArea.Formula

        lFormula.Tabela = New List(Of PAA_003Tabela_EstruturaArea.LinhaTabela)


        lFormula.TituloCol1 = "Público-alvo"

        lFormula.Observacoes = observacoesGraficos.Get(TextosServices.ItemsEstatisticaAvaliacaoPAA.TabelaPublicoAlvo)


        ' A fixed list of five audiences sets the row order. Audience values outside this list get
        ' no row.
        For Each publico As Atividades.Publico In {Atividades.Publico.Alunos,
                        Atividades.Publico.PessoalDocente,
                        Atividades.Publico.EncarregadosEducacao,
                        Atividades.Publico.PessoalNaoDocente,
                        Atividades.Publico.OutraInstituicao}

            ' An activity aimed at several audiences counts in each matching row.
            Dim realizadas = lMainDataSource.Where(Function(x) x.EstadoAtivade = Atividades.EstadoAtivade.Realizada And x.PublicoAlvo.Contains(publico)).Count
            Dim NaoRealizadas = lMainDataSource.Where(Function(x) x.EstadoAtivade <> Atividades.EstadoAtivade.Realizada And x.PublicoAlvo.Contains(publico)).Count

            Dim TotalPrevistas = realizadas + NaoRealizadas
            If TotalPrevistas <> 0 Then
                lFormula.Tabela.Add(New PAA_003Tabela_EstruturaArea.LinhaTabela With {.EstruturaArea = publico.GetDescription,
                                                                                    .AulasPrevistas = TotalPrevistas,
                                                                                    .AulasRealizadas = realizadas,
                                                                                    .AulasNaoRealizadas = NaoRealizadas})
            End If
        Next

        lRet.setToReport(lFormula)

        Return lRet

    End Function
    ''' <summary>
    ''' Same table layout, with one row per school year level, in the order Level.All returns them.
    ''' </summary>
    Private Function GeraTabelaAnoEscolaridade() As PAA_003Tabela_EstruturaArea
        Dim lRet As New PAA_003Tabela_EstruturaArea

        Dim lFormula As New PAA_003Tabela_EstruturaArea.Formula

        lFormula.Tabela = New List(Of PAA_003Tabela_EstruturaArea.LinhaTabela)

        lFormula.TituloCol1 = "Ano de escolaridade"

        lFormula.Observacoes = observacoesGraficos.Get(TextosServices.ItemsEstatisticaAvaliacaoPAA.TabelaNAno)

        ' Levels with no activities are dropped below, so only levels that appear in the data
        ' become rows.
        For Each lAno In PAAServices.Anos.Level.All
            Dim realizadas = lMainDataSource.Where(Function(x) x.EstadoAtivade = Atividades.EstadoAtivade.Realizada And x.Anos.Contains(lAno)).Count
            Dim NaoRealizadas = lMainDataSource.Where(Function(x) x.EstadoAtivade <> Atividades.EstadoAtivade.Realizada And x.Anos.Contains(lAno)).Count

            Dim TotalPrevistas = realizadas + NaoRealizadas

            If TotalPrevistas <> 0 Then

                lFormula.Tabela.Add(New PAA_003Tabela_EstruturaArea.LinhaTabela With {.EstruturaArea = lAno.NomeLongo,
                                                                                 .AulasPrevistas = TotalPrevistas,
                                                                                 .AulasRealizadas = realizadas,
                                                                                 .AulasNaoRealizadas = NaoRealizadas})
            End If
        Next

        lRet.setToReport(lFormula)

        Return lRet

    End Function
    ''' <summary>
    ''' Same table layout, with one row per educational project objective of the plan, ordered by
    ''' Ordem and labelled with its Descricao.
    ''' </summary>
    Private Function GeraTabelaProjetoEducativo() As PAA_003Tabela_EstruturaArea


        Dim lRet As New PAA_003Tabela_EstruturaArea
        Dim lFormula As New PAA_003Tabela_EstruturaArea.Formula

        lFormula.Tabela = New List(Of PAA_003Tabela_EstruturaArea.LinhaTabela)


        lFormula.TituloCol1 = "Objetivo do Projeto Educativo"

        lFormula.Observacoes = observacoesGraficos.Get(TextosServices.ItemsEstatisticaAvaliacaoPAA.TabelaObj)

        For Each lobj In plano.Objetivos.OrderBy(Function(x) x.Ordem)
            ' Objectives are matched by Sigla. An activity that serves several objectives counts
            ' in each of their rows.
            Dim realizadas = lMainDataSource.Where(Function(x) x.EstadoAtivade = Atividades.EstadoAtivade.Realizada And x.Objectivos.Select(Function(i) i.Sigla).Contains(lobj.Sigla)).Count
            Dim NaoRealizadas = lMainDataSource.Where(Function(x) x.EstadoAtivade <> Atividades.EstadoAtivade.Realizada And x.Objectivos.Select(Function(i) i.Sigla).Contains(lobj.Sigla)).Count
            Dim TotalPrevistas = realizadas + NaoRealizadas

            If TotalPrevistas <> 0 Then
                lFormula.Tabela.Add(New PAA_003Tabela_EstruturaArea.LinhaTabela With {.EstruturaArea = lobj.Descricao,
                                                                                 .AulasPrevistas = TotalPrevistas,
                                                                                 .AulasRealizadas = realizadas,
                                                                                 .AulasNaoRealizadas = NaoRealizadas})
            End If
        Next
        lRet.setToReport(lFormula)

        Return lRet

    End Function
    ''' <summary>
    ''' Comparison page with two grouped charts across years: planned activities per moment of
    ''' realization, and planned activities per target audience.
    ''' </summary>
    Private Function GeraGraficosHomologosDuplo() As PAA_003Grafico_ComparacaoComPeriodosHomologos

        Dim lRet As New PAA_003Grafico_ComparacaoComPeriodosHomologos
        Dim lFormula As New PAA_003Grafico_ComparacaoComPeriodosHomologos.formula


        lFormula.Titulo = "Comparação com períodos homólogos"
        lFormula.SubTituloPrimeiroGrafico = "Atividades previstas, por momento de realização"
        lFormula.SubTituloSegundoGrafico = "Atividades previstas, por público-alvo"

        lFormula.ObservacoesGraficoPorMomentoRealizacao = observacoesGraficos.Get(TextosServices.ItemsEstatisticaAvaliacaoPAA.GraficoAtividadesPrevistasDuplo)
        lFormula.ObservacoesGraficoPublicoAlvo = observacoesGraficos.Get(TextosServices.ItemsEstatisticaAvaliacaoPAA.GraficoPublicoAlvoDuplo)


        Dim lDictionaryForPiePart1 As New List(Of PAA_003Grafico_ComparacaoComPeriodosHomologos.Dados)

        ' Years in ascending order, so each chart's categories run from the oldest year to the
        ' current one.
        For Each ano In lDataSourceAnosAnteriores.OrderBy(Function(xx) xx.Key)


            Dim momentos As New List(Of PAAServices.Momentos.Momento)
            ' The moment list depends on the current plan's year, not on the year being counted.
            ' All years are therefore split by the same moments.
            If plano.AnoLetivo < 2019 Then
                momentos.Add(New PAAServices.Momentos.Momento With {.Id = 1, .Ativo = True, .AnoLetivo = plano.AnoLetivo, .Designacao = "1.º Período"})
                momentos.Add(New PAAServices.Momentos.Momento With {.Id = 2, .Ativo = True, .AnoLetivo = plano.AnoLetivo, .Designacao = "2.º Período"})
                momentos.Add(New PAAServices.Momentos.Momento With {.Id = 3, .Ativo = True, .AnoLetivo = plano.AnoLetivo, .Designacao = "3.º Período"})
            Else
                momentos = PAAServices.Momentos.MomentosService.Get(plano.AnoLetivo)
            End If

            For Each momento In momentos
                If momento.Ativo Then
                    If plano.AnoLetivo < 2019 Then
                        ' Before 2019, activities are matched by period number. The count covers
                        ' all planned activities, not only realized ones.
                        Dim totalRealizadas = ano.Value.Where(Function(x) x.Periodo = momento.Id).Count
                        lDictionaryForPiePart1.Add(New PAA_003Grafico_ComparacaoComPeriodosHomologos.Dados With {.SerieName = UiExtensions.TryShortenMomentoName(momento.Designacao),
                                                                                                         .FieldName = FormatAnoLetivo(ano.Key),
                                                                                                         .TotalField = totalRealizadas})
                    Else
                        ' From 2019 on, activities are matched by period name against the moment's
                        ' Designacao.
                        Dim totalRealizadas = ano.Value.Where(Function(x) x.PeriodoNome = momento.Designacao).Count
                        lDictionaryForPiePart1.Add(New PAA_003Grafico_ComparacaoComPeriodosHomologos.Dados With {.SerieName = UiExtensions.TryShortenMomentoName(momento.Designacao),
                                                                                                         .FieldName = FormatAnoLetivo(ano.Key),
                                                                                                         .TotalField = totalRealizadas})
                    End If
                End If
            Next

            ' ao longo do ano
            lDictionaryForPiePart1.Add(New PAA_003Grafico_ComparacaoComPeriodosHomologos.Dados With {.SerieName = "Ao longo do ano",
                                                                                                 .FieldName = FormatAnoLetivo(ano.Key),
                                                                                                 .TotalField = (ano.Value.Where(Function(x) x.Periodo = 0).Count)})

        Next

        ' Each year gets one entry per active moment plus one for the whole year, with the year
        ' label as category.
        lFormula.graficoPorMomentoRealizacao = lDictionaryForPiePart1

        ' Parte 2 - Público-alvo
        Dim lDictionaryForPiePart2 As New List(Of PAA_003Grafico_ComparacaoComPeriodosHomologos.Dados)
        ' Second chart: for each year, counts per target audience in the same fixed order as the
        ' audience table.
        For Each ano In lDataSourceAnosAnteriores.OrderBy(Function(xx) xx.Key)

            lDictionaryForPiePart2.Add(New PAA_003Grafico_ComparacaoComPeriodosHomologos.Dados With {.FieldName = FormatAnoLetivo(ano.Key),
                                                                                                      .SerieName = GetDescription(Atividades.Publico.Alunos),
                                                                                                      .TotalField = (ano.Value.Where(Function(x) x.PublicoAlvo.Contains(Atividades.Publico.Alunos)).Count)
                                                                                                      })
            lDictionaryForPiePart2.Add(New PAA_003Grafico_ComparacaoComPeriodosHomologos.Dados With {.FieldName = FormatAnoLetivo(ano.Key),
                                                                                                      .SerieName = GetDescription(Atividades.Publico.PessoalDocente),
                                                                                                      .TotalField = (ano.Value.Where(Function(x) x.PublicoAlvo.Contains(Atividades.Publico.PessoalDocente)).Count)
                                                                                                      })
            ' The long audience name is shortened to "EE" so the legend label fits.
            lDictionaryForPiePart2.Add(New PAA_003Grafico_ComparacaoComPeriodosHomologos.Dados With {.FieldName = FormatAnoLetivo(ano.Key),
                                                                                                      .SerieName = GetDescription(Atividades.Publico.EncarregadosEducacao).Replace("Encarregados de educação", "EE"),
                                                                                                      .TotalField = (ano.Value.Where(Function(x) x.PublicoAlvo.Contains(Atividades.Publico.EncarregadosEducacao)).Count)
                                                                                                      })
            lDictionaryForPiePart2.Add(New PAA_003Grafico_ComparacaoComPeriodosHomologos.Dados With {.FieldName = FormatAnoLetivo(ano.Key),
                                                                                                      .SerieName = GetDescription(Atividades.Publico.PessoalNaoDocente),
                                                                                                      .TotalField = (ano.Value.Where(Function(x) x.PublicoAlvo.Contains(Atividades.Publico.PessoalNaoDocente)).Count)
                                                                                                      })
            lDictionaryForPiePart2.Add(New PAA_003Grafico_ComparacaoComPeriodosHomologos.Dados With {.FieldName = FormatAnoLetivo(ano.Key),
                                                                                                      .SerieName = GetDescription(Atividades.Publico.OutraInstituicao),
                                                                                                      .TotalField = (ano.Value.Where(Function(x) x.PublicoAlvo.Contains(Atividades.Publico.OutraInstituicao)).Count)
                                                                                                      })

        Next

        lFormula.graficoPublicoAlvo = lDictionaryForPiePart2

        lRet.SetFormula(lFormula)
        Return lRet
    End Function

    ''' <summary>
    ''' Bar chart comparing planned activities per structure/area across years. A structure is kept
    ''' only when at least two years have activities for it.
    ''' </summary>
    Private Function GeraGraficosHomologosEstrutura() As PAA_003Graficos_PeriodosHomologosBarras

        Dim lRet As New PAA_003Graficos_PeriodosHomologosBarras
        Dim lFormula As New PAA_003Graficos_PeriodosHomologosBarras.formula


        lFormula.Titulo = "Atividades previstas, por estrutura/área"

        lFormula.Observacoes = observacoesGraficos.Get(TextosServices.ItemsEstatisticaAvaliacaoPAA.GraficoAtividadesPrevistasEstrutura)

        ' Structures of all years are grouped by name into lists of Ids. A structure whose Id
        ' changed between years is still counted as one bar.
        Dim lEstruturas = PAAServices.Estruturas.EstruturaService.Get().GroupBy(Function(x) x.Nome).ToDictionary(Function(x) x.Key, Function(x) x.Select(Function(i) i.Id).ToList)

        lFormula.graficoAtividadesPrevistas = New List(Of PAA_003Graficos_PeriodosHomologosBarras.Dados)

        For Each Estrutura In lEstruturas.OrderBy(Function(x) x.Key)
            ' create dictionari for each stack

            Dim DictionaryForStacks As New List(Of PAA_003Graficos_PeriodosHomologosBarras.Dados)
            ' Years in ascending order give the series order within each structure.
            For Each ano In lDataSourceAnosAnteriores.OrderBy(Function(x) x.Key)

                ' An activity counts when any of its structures is among the Ids sharing that
                ' name.
                Dim total = ano.Value.Where(Function(x) x.Estrutura.Intersect(Estrutura.Value).Any).Count

                ' Years with no activities for the structure add no entry.
                If total <> 0 Then
                    DictionaryForStacks.Add(New PAA_003Graficos_PeriodosHomologosBarras.Dados With {.FieldName = Estrutura.Key, .SerieName = FormatAnoLetivo(ano.Key), .TotalField = total})
                End If

            Next

            ' check if more than one exists to add to graf
            If DictionaryForStacks.Count > 1 Then
                ' For example, a structure with 3 activities in one year and none in the others
                ' yields a single entry and is dropped.
                lFormula.graficoAtividadesPrevistas.AddRange(DictionaryForStacks)
            End If

        Next

        lRet.SetFormula(lFormula)
        Return lRet
    End Function

    ''' <summary>
    ''' Comparison across years per category/modality. The categories are the union of the answer
    ''' options of each year's proposal questionnaire.
    ''' </summary>
    Private Function GeraGraficosHomologosCategoriaModalidade() As PAA_003Graficos_PeriodosHomologosBarras

        Dim lRet As New PAA_003Graficos_PeriodosHomologosBarras
        Dim lFormula As New PAA_003Graficos_PeriodosHomologosBarras.formula


        lFormula.Titulo = "Atividades previstas, por categoria/modalidade"

        lFormula.Observacoes = observacoesGraficos.Get(TextosServices.ItemsEstatisticaAvaliacaoPAA.GraficoAtividadesPrevistasCategoria)

        Dim categoriasModalidadesOpcoesRespostas As New List(Of PAAServices.Questionarios.OpcaoResposta)

        ' Every year in the dictionary, including the current one, adds its options.
        For Each ano In lDataSourceAnosAnteriores

            Dim anoQuestionarios = PAAServices.Questionarios.QuestionarioService.Get(ano.Key)
            ' First throws when a year has no proposal questionnaire or lacks the
            ' category/modality question.
            Dim proposta = anoQuestionarios.Where(Function(x) x.ID = PAAServices.Questionarios.Proposta.ID).First()
            categoriasModalidadesOpcoesRespostas.AddRange(proposta.Perguntas.Where(Function(x) x.ID = PAAServices.Questionarios.Proposta.CategoriaModalidade).First.OpcoesDeResposta)

        Next

        lFormula.graficoAtividadesPrevistas = New List(Of PAA_003Graficos_PeriodosHomologosBarras.Dados)


        ' Options are compared by their Valor text. An option repeated in several years gives one
        ' group.
        For Each categ In categoriasModalidadesOpcoesRespostas.Select(Function(x) x.Valor).Distinct

            ' create dictionari for each stack

            Dim DictionaryForStacks As New List(Of PAA_003Graficos_PeriodosHomologosBarras.Dados)
            For Each ano In lDataSourceAnosAnteriores.OrderBy(Function(x) x.Key)

                ' Activities are counted when their CategoriaModalidade equals the option's Valor.
                Dim total = ano.Value.Where(Function(x) x.CategoriaModalidade = categ).Count

                If total <> 0 Then
                    DictionaryForStacks.Add(New PAA_003Graficos_PeriodosHomologosBarras.Dados With {.FieldName = categ, .SerieName = FormatAnoLetivo(ano.Key), .TotalField = total})
                End If

            Next

            ' check if more than one exists to add to graf
            If DictionaryForStacks.Count > 1 Then
                ' As with structures, a category is shown only when at least two years have
                ' activities in it.
                lFormula.graficoAtividadesPrevistas.AddRange(DictionaryForStacks)
            End If

        Next

        lRet.SetFormula(lFormula)
        Return lRet
    End Function

    ''' <summary>
    ''' Vertical-bar comparison across years per target audience, using the same five audiences as
    ''' the tables.
    ''' </summary>
    Private Function GeraGraficosHomologosPublicoAlvo() As PAA_003Graficos_PeriodosHomologosBarrasVerticais

        Dim lRet As New PAA_003Graficos_PeriodosHomologosBarrasVerticais
        Dim lFormula As New PAA_003Graficos_PeriodosHomologosBarrasVerticais.formula


        lFormula.Titulo = "Atividades previstas, por público-alvo"
        lFormula.Observacoes = observacoesGraficos.Get(TextosServices.ItemsEstatisticaAvaliacaoPAA.GraficoAtividadesPrevistasPublico)

        Dim lPubList = {
            Atividades.Publico.Alunos,
            Atividades.Publico.PessoalDocente,
            Atividades.Publico.EncarregadosEducacao,
            Atividades.Publico.PessoalNaoDocente,
            Atividades.Publico.OutraInstituicao
            }

        lFormula.graficoAtividadesPrevistas = New List(Of PAA_003Graficos_PeriodosHomologosBarrasVerticais.Dados)

        For Each lPub In lPubList

            Dim lTempDic As New List(Of PAA_003Graficos_PeriodosHomologosBarrasVerticais.Dados)
            For Each ano In lDataSourceAnosAnteriores.OrderBy(Function(x) x.Key)

                ' An activity aimed at several audiences counts once for each of them.
                Dim total = ano.Value.Where(Function(x) x.PublicoAlvo.Contains(lPub)).Count


                If total <> 0 Then
                    ' The category label is the audience's shortened name, as in the stacked
                    ' chart.
                    lTempDic.Add(New PAA_003Graficos_PeriodosHomologosBarrasVerticais.Dados With {.FieldName = ImpressoesHelper.GetMiminalNameForPublicoAlvo(lPub.GetDescription),
                                                                                                  .SerieName = FormatAnoLetivo(ano.Key),
                                                                                                  .TotalField = total})
                End If

            Next

            ' check if more than one exists to add to graf
            If lTempDic.Count > 1 Then
                ' Audiences with activities in fewer than two years are left out.
                lFormula.graficoAtividadesPrevistas.AddRange(lTempDic)
            End If
        Next

        lRet.SetFormula(lFormula)
        Return lRet
    End Function
    ''' <summary>
    ''' Comparison across years per school year level. Levels follow the order Level.All returns and
    ''' are labelled with NomeReduzido.
    ''' </summary>
    Private Function GeraGraficosHomologosAnoEscolaridade() As PAA_003Graficos_PeriodosHomologosBarras

        Dim lRet As New PAA_003Graficos_PeriodosHomologosBarras
        Dim lFormula As New PAA_003Graficos_PeriodosHomologosBarras.formula


        lFormula.Titulo = "Atividades previstas, por ano de escolaridade"

        lFormula.Observacoes = observacoesGraficos.Get(TextosServices.ItemsEstatisticaAvaliacaoPAA.GraficoAtividadesPrevistasANo)

        lFormula.graficoAtividadesPrevistas = New List(Of PAA_003Graficos_PeriodosHomologosBarras.Dados)

        For Each lano In PAAServices.Anos.Level.All

            ' create dictionari for each stack

            Dim DictionaryForStacks As New List(Of PAA_003Graficos_PeriodosHomologosBarras.Dados)
            For Each ano In lDataSourceAnosAnteriores.OrderBy(Function(x) x.Key)

                Dim total = ano.Value.Where(Function(x) x.Anos.Contains(lano)).Count

                If total <> 0 Then
                    ' A year with no activities for the level adds nothing.
                    DictionaryForStacks.Add(New PAA_003Graficos_PeriodosHomologosBarras.Dados With {.FieldName = lano.NomeReduzido, .SerieName = FormatAnoLetivo(ano.Key), .TotalField = total})
                End If

            Next

            ' check if more than one exists to add to graf
            If DictionaryForStacks.Count > 1 Then
                ' Only levels present in at least two years reach the chart.
                lFormula.graficoAtividadesPrevistas.AddRange(DictionaryForStacks)
            End If

        Next

        lRet.SetFormula(lFormula)
        Return lRet
    End Function

    ''' <summary>
    ''' Comparison across years per educational project objective. It uses the objectives of all
    ''' plans in lObjetivos, ordered by Ordem and labelled by Sigla.
    ''' </summary>
    Private Function GeraGraficosHomologosObjetivos() As PAA_003Graficos_PeriodosHomologosBarras

        Dim lRet As New PAA_003Graficos_PeriodosHomologosBarras
        Dim lFormula As New PAA_003Graficos_PeriodosHomologosBarras.formula


        lFormula.Titulo = "Atividades previstas, por objetivo do Projeto Educativo"

        lFormula.Observacoes = observacoesGraficos.Get(TextosServices.ItemsEstatisticaAvaliacaoPAA.GraficoAtividadesPrevistasObjetivos)

        lFormula.graficoAtividadesPrevistas = New List(Of PAA_003Graficos_PeriodosHomologosBarras.Dados)


        ' Ordem is a member of the objective. Objectives that appear in several plans are visited
        ' once per occurrence.
        For Each lObj In lObjetivos.OrderBy(Function(x) x.Ordem())
            ' create dictionari for each stack

            Dim DictionaryForStacks As New List(Of PAA_003Graficos_PeriodosHomologosBarras.Dados)
            For Each ano In lDataSourceAnosAnteriores.OrderBy(Function(x) x.Key)

                ' Activities are matched through ObjectivosTxt against the objective's Descricao,
                ' not its Sigla.
                Dim total = ano.Value.Where(Function(x) x.ObjectivosTxt.Contains(lObj.Descricao)).Count

                If total <> 0 Then
                    DictionaryForStacks.Add(New PAA_003Graficos_PeriodosHomologosBarras.Dados With {.FieldName = lObj.Sigla, .SerieName = FormatAnoLetivo(ano.Key), .TotalField = total})
                End If

            Next

            ' check if more than one exists to add to graf
            If DictionaryForStacks.Count > 1 Then
                ' Objectives found in fewer than two years are not drawn.
                lFormula.graficoAtividadesPrevistas.AddRange(DictionaryForStacks)
            End If

        Next

        lRet.SetFormula(lFormula)
        Return lRet
    End Function

    ''' <summary>
    ''' Achievement comparison across years: a trio of Previstas, Realizadas and Não realizadas bars
    ''' for each year.
    ''' </summary>
    Private Function GeraGraficosHomologosGrau() As PAA_003Graficos_PeriodosHomologosBarrasVerticais

        Dim lRet As New PAA_003Graficos_PeriodosHomologosBarrasVerticais
        Dim lFormula As New PAA_003Graficos_PeriodosHomologosBarrasVerticais.formula


        lFormula.Titulo = "Grau de consecução"

        lFormula.Observacoes = observacoesGraficos.Get(TextosServices.ItemsEstatisticaAvaliacaoPAA.GraficoAtividadesPrevistasEstado)

        lFormula.graficoAtividadesPrevistas = New List(Of PAA_003Graficos_PeriodosHomologosBarrasVerticais.Dados)

        For Each ano In lDataSourceAnosAnteriores.OrderBy(Function(x) x.Key)
            ' As in the current-year chart, every state other than Realizada counts as not
            ' realized.
            Dim total1 = ano.Value.Where(Function(x) x.EstadoAtivade = Atividades.EstadoAtivade.Realizada).Count
            Dim total2 = ano.Value.Where(Function(x) x.EstadoAtivade <> Atividades.EstadoAtivade.Realizada).Count

            Dim total = total1 + total2
            ' Skips a year whose list is empty. Only the current year can be stored empty.
            If total <> 0 Then

                ' The year label is the category, and the three series give Previstas = Realizadas
                ' + Não realizadas.
                lFormula.graficoAtividadesPrevistas.Add(New PAA_003Graficos_PeriodosHomologosBarrasVerticais.Dados With {.SerieName = "Previstas", .FieldName = FormatAnoLetivo(ano.Key), .TotalField = total})
                lFormula.graficoAtividadesPrevistas.Add(New PAA_003Graficos_PeriodosHomologosBarrasVerticais.Dados With {.SerieName = "Realizadas", .FieldName = FormatAnoLetivo(ano.Key), .TotalField = total1})
                lFormula.graficoAtividadesPrevistas.Add(New PAA_003Graficos_PeriodosHomologosBarrasVerticais.Dados With {.SerieName = "Não realizadas", .FieldName = FormatAnoLetivo(ano.Key), .TotalField = total2})
            End If
        Next

        lRet.SetFormula(lFormula)
        Return lRet
    End Function

    ''' <summary>
    ''' Label of a school year. Because + is evaluated before &amp;, 2020 gives "2020/2021".
    ''' </summary>
    Private Function FormatAnoLetivo(ano As Integer) As String
        Return ano & "/" & ano + 1
    End Function

#Region "Gráfico Atividades Previstas por Momento de realização"

    ''' <summary>
    ''' Pie of planned activities per moment of realization. The grouping is done by GraficosService
    ''' from a single-column chart definition over the current-year data.
    ''' </summary>
    Private Function GeraGraficoAtividadesPrevistas() As PAA_003Graficos_AtividadesPrevistas

        Dim lRet As New PAA_003Graficos_AtividadesPrevistas

        ' A pie definition with Calendarizacao as its only dimension.
        Dim lGrafico As New PAAServices.Graficos.Grafico(0)
        lGrafico.Opcao1 = Questionarios.Proposta.Calendarizacao
        lGrafico.Tipologia = PAAServices.Graficos.TipoGrafico.grafico_Circular

        Dim lFormula As New PAA_003Graficos_AtividadesPrevistas.formula

        lFormula.Titulo = "Atividades previstas"
        lFormula.SubTitulo = "Por momento de realização"
        lFormula.Observacoes = observacoesGraficos.Get(TextosServices.ItemsEstatisticaAvaliacaoPAA.GraficoAtividadesPrevistas)

        lFormula.graficoCircularAtividadesPrevistas = New List(Of PAA_003Graficos_AtividadesPrevistas.Dados)
        ' The objectives passed in come from the session's current plan, not from plano.
        Dim lList = Graficos.GraficosService.GetSingleColumnData(lGrafico, lMainDataSource, UserSession.Get().currentPlano.Objetivos)
        For Each lInfo In lList
            ' Each slice takes the first value of its DicValues. First throws if an entry has no
            ' values.
            lFormula.graficoCircularAtividadesPrevistas.Add(New PAA_003Graficos_AtividadesPrevistas.Dados With {
                                                            .FieldName = lInfo.FieldName,
                                                            .SerieName = lInfo.FieldName,
                                                            .TotalField = lInfo.DicValues.First().Value
                                                            })
        Next

        lRet.SetFormula(lFormula)

        Return lRet
    End Function

#End Region

#Region "Grafico - Publico alvo"

    ''' <summary>
    ''' Single-column data per target audience, turned into pie entries with the category as both
    ''' field and series name.
    ''' </summary>
    Private Function GeraGraficoPublicoAlvo() As List(Of PAA_002Graficos.Dados)
        ' Assigning to the function name sets the value the function returns. The list is then
        ' filled in place.
        GeraGraficoPublicoAlvo = New List(Of PAA_002Graficos.Dados)
        Dim lcc As List(Of PAAServices.Graficos.InfoGrafico)
        ' Same service call as the planned-activities pie, but grouped by PublicoAlvo.
        lcc = PAAServices.Graficos.GraficosService.GetSingleColumnData(New PAAServices.Graficos.Grafico(0) With {
                                                .Opcao1 = Questionarios.Proposta.PublicoAlvo,
                                                .Tipologia = PAAServices.Graficos.TipoGrafico.grafico_Circular}, lMainDataSource, UserSession.Get().currentPlano.Objetivos)
        For Each lCat In lcc
            GeraGraficoPublicoAlvo.Add(New PAA_002Graficos.Dados With {.FieldName = lCat.FieldName, .SerieName = lCat.FieldName, .TotalField = lCat.DicValues.First.Value})
        Next
    End Function
    ''' <summary>
    ''' Stacked-bar data per target audience. Each audience is a bar, and its segments are the
    ''' moments of realization.
    ''' </summary>
    Private Function GeraGraficoPublicoAlvoStack() As List(Of PAA_002Graficos_BarrasStackadas.Dados)
        GeraGraficoPublicoAlvoStack = New List(Of PAA_002Graficos_BarrasStackadas.Dados)
        Dim lcc As List(Of PAAServices.Graficos.InfoGrafico)
        ' Opcao2 = Calendarizacao makes the service split each audience into one value per moment,
        ' keyed by moment in DicValues.
        lcc = PAAServices.Graficos.GraficosService.GetMultiColumnData(New PAAServices.Graficos.Grafico(0) With {
                                                .Opcao1 = Questionarios.Proposta.PublicoAlvo,
                                                .Opcao2 = Questionarios.Proposta.Calendarizacao,
                                                .Tipologia = PAAServices.Graficos.TipoGrafico.grafico_columnStacked}, lMainDataSource, UserSession.Get().currentPlano.Objetivos)

        ' One entry per audience and moment. The moment key becomes the series and the count the
        ' segment height.
        For Each lCat In lcc

            For Each lItem In lCat.DicValues

                ' Bars are labelled with the audience's shortened name, the same names used by the
                ' comparison chart.
                Dim sigla = ImpressoesHelper.GetMiminalNameForPublicoAlvo(lCat.SerieName)
                GeraGraficoPublicoAlvoStack.Add(New PAA_002Graficos_BarrasStackadas.Dados With {.FieldName = sigla, .SerieName = lItem.Key, .TotalField = lItem.Value})

            Next

        Next

    End Function
#End Region

#Region "Grafico - Anos Escolaridade"

    ''' <summary>
    ''' Stacked-bar data per school year level, split by moment of realization.
    ''' </summary>
    Private Function GeraGraficoAnoStack() As List(Of PAA_002Graficos_BarrasStackadas.Dados)


        GeraGraficoAnoStack = New List(Of PAA_002Graficos_BarrasStackadas.Dados)
        Dim lcc As List(Of PAAServices.Graficos.InfoGrafico)
        lcc = PAAServices.Graficos.GraficosService.GetMultiColumnData(New PAAServices.Graficos.Grafico(0) With {
                                                .Opcao1 = Questionarios.Proposta.AnosDeEscolaridade,
                                                .Opcao2 = Questionarios.Proposta.Calendarizacao,
                                                .Tipologia = PAAServices.Graficos.TipoGrafico.grafico_columnStacked}, lMainDataSource, UserSession.Get().currentPlano.Objetivos)

        ' Walking Level.All puts the bars in level order. A service category whose name matches no
        ' level's NomeReduzido is not shown.
        For Each lAno In PAAServices.Anos.Level.All()
            ' Matches by the short level name, which is the SerieName the service returns for this
            ' dimension.
            Dim lCat = lcc.FirstOrDefault(Function(x) x.SerieName = lAno.NomeReduzido)
            If (lCat IsNot Nothing) Then

                For Each lItem In lCat.DicValues
                    GeraGraficoAnoStack.Add(New PAA_002Graficos_BarrasStackadas.Dados With {.FieldName = lCat.SerieName, .SerieName = lItem.Key, .TotalField = lItem.Value})

                Next

            End If
        Next


    End Function
    ''' <summary>
    ''' Stacked-bar data per structure/area split by moment. Entries keep the order the service
    ''' returns.
    ''' </summary>
    Private Function GeraGraficoEstruturaAreaStack() As List(Of PAA_002Graficos_BarrasStackadas.Dados)

        GeraGraficoEstruturaAreaStack = New List(Of PAA_002Graficos_BarrasStackadas.Dados)
        Dim lcc As List(Of PAAServices.Graficos.InfoGrafico)
        lcc = PAAServices.Graficos.GraficosService.GetMultiColumnData(New PAAServices.Graficos.Grafico(0) With {
                                                .Opcao1 = Questionarios.Proposta.Estrutura,
                                                .Opcao2 = Questionarios.Proposta.Calendarizacao,
                                                .Tipologia = PAAServices.Graficos.TipoGrafico.grafico_columnStacked}, lMainDataSource, UserSession.Get().currentPlano.Objetivos)

        For Each lCat In lcc
            For Each lItem In lCat.DicValues
                GeraGraficoEstruturaAreaStack.Add(New PAA_002Graficos_BarrasStackadas.Dados With {.FieldName = lCat.SerieName, .SerieName = lItem.Key, .TotalField = lItem.Value})
            Next
        Next
    End Function
    ''' <summary>
    ''' Stacked-bar data per category/modality split by moment, built the same way as the structure
    ''' chart.
    ''' </summary>
    Private Function GeraGraficoCategoriaModalidadeStack() As List(Of PAA_002Graficos_BarrasStackadas.Dados)

        GeraGraficoCategoriaModalidadeStack = New List(Of PAA_002Graficos_BarrasStackadas.Dados)
        Dim lcc As List(Of PAAServices.Graficos.InfoGrafico)
        lcc = PAAServices.Graficos.GraficosService.GetMultiColumnData(New PAAServices.Graficos.Grafico(0) With {
                                                .Opcao1 = Questionarios.Proposta.CategoriaModalidade,
                                                .Opcao2 = Questionarios.Proposta.Calendarizacao,
                                                .Tipologia = PAAServices.Graficos.TipoGrafico.grafico_columnStacked}, lMainDataSource, UserSession.Get().currentPlano.Objetivos)

        For Each lCat In lcc
            For Each lItem In lCat.DicValues
                GeraGraficoCategoriaModalidadeStack.Add(New PAA_002Graficos_BarrasStackadas.Dados With {.FieldName = lCat.SerieName, .SerieName = lItem.Key, .TotalField = lItem.Value})
            Next
        Next
    End Function

    ''' <summary>
    ''' Single-column counts per school year level for a statistics table, ordered by the level's
    ''' FieldName text.
    ''' </summary>
    Private Function GeraGraficoAnoEscolaridade() As List(Of PAA_002TabelaEstatistica.Dados)
        GeraGraficoAnoEscolaridade = New List(Of PAA_002TabelaEstatistica.Dados)
        Dim lcc As List(Of PAAServices.Graficos.InfoGrafico)
        lcc = PAAServices.Graficos.GraficosService.GetSingleColumnData(New PAAServices.Graficos.Grafico(0) With {
                                                .Opcao1 = Questionarios.Proposta.AnosDeEscolaridade,
                                                .Tipologia = PAAServices.Graficos.TipoGrafico.grafico_columnStacked}, lMainDataSource, UserSession.Get().currentPlano.Objetivos)

        ' The ordering is by string, not by level order.
        For Each lCat In lcc.OrderBy(Function(x) x.FieldName)
            GeraGraficoAnoEscolaridade.Add(New PAA_002TabelaEstatistica.Dados With {.FieldName = lCat.FieldName, .SerieName = "", .TotalField = lCat.DicValues.First.Value})
        Next
    End Function

#End Region

#Region "Grafico - Calendarizacao"

    ''' <summary>
    ''' Single-column counts per moment of realization. Every entry shares one fixed series name, so
    ''' they form a single series.
    ''' </summary>
    Private Function GeraGraficoCalendarizacao() As List(Of PAA_002Graficos.Dados)
        GeraGraficoCalendarizacao = New List(Of PAA_002Graficos.Dados)
        Dim lcc As List(Of PAAServices.Graficos.InfoGrafico)
        lcc = PAAServices.Graficos.GraficosService.GetSingleColumnData(New PAAServices.Graficos.Grafico(0) With {
                                                .Opcao1 = Questionarios.Proposta.Calendarizacao,
                                                .Tipologia = PAAServices.Graficos.TipoGrafico.grafico_columnStacked}, lMainDataSource, UserSession.Get().currentPlano.Objetivos)

        For Each lCat In lcc
            GeraGraficoCalendarizacao.Add(New PAA_002Graficos.Dados With {.FieldName = lCat.FieldName, .SerieName = "Calendariazacao", .TotalField = lCat.DicValues.First.Value})
        Next
    End Function


#End Region

#Region "Grafico - Obj PE"

    ''' <summary>
    ''' Pie counts per educational project objective, labelled with the objective's full description
    ''' when the plan has a match.
    ''' </summary>
    Private Function GeraGraficoObjPE() As List(Of PAA_002TabelaEstatistica.Dados)
        GeraGraficoObjPE = New List(Of PAA_002TabelaEstatistica.Dados)
        Dim lg As New PAAServices.Graficos.Grafico(0)
        lg.Opcao1 = Questionarios.Proposta.ObjetivosProjEdu
        lg.Tipologia = PAAServices.Graficos.TipoGrafico.grafico_Circular

        Dim lProjEdu = plano.Objetivos

        Dim lcc As List(Of PAAServices.Graficos.InfoGrafico)
        ' Grouped over the current-year data by ObjetivosProjEdu.
        lcc = PAAServices.Graficos.GraficosService.GetSingleColumnData(lg, lMainDataSource, UserSession.Get().currentPlano.Objetivos)

        For Each lCat In lcc
            ' The service label is looked up first as a Sigla and then as a Descricao in the
            ' plan's objectives.
            Dim lItem = plano.Objetivos.Find(Function(x) x.Sigla = lCat.FieldName)
            If lItem Is Nothing Then
                lItem = plano.Objetivos.Find(Function(x) x.Descricao = lCat.FieldName)
            End If

            ' With no match, the raw service label is kept, so no count is lost.
            Dim lName As String = lCat.FieldName
            If lItem IsNot Nothing Then
                lName = lItem.Descricao
            End If
            GeraGraficoObjPE.Add(New PAA_002TabelaEstatistica.Dados With {.FieldName = lName, .SerieName = "", .TotalField = lCat.DicValues.First.Value})
        Next
    End Function

    ''' <summary>
    ''' Single-column counts per structure/area for a statistics table.
    ''' </summary>
    Private Function GeraGraficoEstruturaArea() As List(Of PAA_002TabelaEstatistica.Dados)
        GeraGraficoEstruturaArea = New List(Of PAA_002TabelaEstatistica.Dados)

        Dim lcc As List(Of PAAServices.Graficos.InfoGrafico)
        lcc = PAAServices.Graficos.GraficosService.GetSingleColumnData(New PAAServices.Graficos.Grafico(0) With {
                                                .Opcao1 = Questionarios.Proposta.Estrutura,
                                                .Tipologia = PAAServices.Graficos.TipoGrafico.grafico_columnStacked}, lMainDataSource, UserSession.Get().currentPlano.Objetivos)

        ' Sorted by SerieName, which also becomes the row label.
        For Each lCat In lcc.OrderBy(Function(x) x.SerieName)
            GeraGraficoEstruturaArea.Add(New PAA_002TabelaEstatistica.Dados With {.FieldName = lCat.SerieName, .SerieName = "", .TotalField = lCat.DicValues.First.Value})
        Next
    End Function

#End Region

End Class
