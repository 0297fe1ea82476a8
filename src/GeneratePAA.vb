' Builds the annual activity plan report and returns it as an exported document. A Build overload
' picks the activity list. BuildReportMainStucture then filters that list by state and period,
' loads the period label, chart observations, classes and annual plan into fields, and runs one
' organizer that fills a Telerik ReportBook page by page. The page builders read the shared fields
' lMainDataSource, plano, observacoesGraficos and fromTurma, so they depend on
' BuildReportMainStucture having set them for the current build. Pages appear in AddPage order:
' cover, introduction, grouped tables, overview, statistics table, charts, stacked bar charts and
' closing text. For the by-realization layout, years from 2019 use moment records and the 2019
' text lookup, while earlier years use fixed three-term labels.
Imports InovarMais.Core.Extensions
Imports InovarMais.Reporting
Imports PAAServices.DadosEscola

Partial Public Class GeneratePAA

    ''' <summary>
    ''' Activities that every table and chart is computed from. BuildReportMainStucture filters it
    ''' in place, so all pages of one build see the same reduced list.
    ''' </summary>
    Private lMainDataSource As List(Of PAAServices.Atividades.Atividade) = New List(Of PAAServices.Atividades.Atividade)
    ''' <summary>
    ''' Annual plan of the requested year. Its AnoLetivo, texts and Objetivos feed the cover, the
    ''' text pages and every chart query.
    ''' </summary>
    Private plano As PAAServices.PlanosAnuais.PlanoAnual
    ''' <summary>
    ''' Output format of the most recent build, set before the organizer runs.
    ''' </summary>
    Private _tipo As ImpressoesHelper.TipoDoc
    ''' <summary>
    ''' Page collection for the current build. It is recreated on each build before any organizer
    ''' runs, and its page order is the report order.
    ''' </summary>
    Private lPaginas As Telerik.Reporting.ReportBook
    ''' <summary>
    ''' Observation texts for the chart pages of the requested year and period, read through
    ''' ItemsEstatisticaPAA keys.
    ''' </summary>
    Private observacoesGraficos As PAAServices.Impressao.Textos

    ''' <summary>
    ''' Set to True by the overload that receives a ready list and back to False by the year-only
    ''' overload. While it is True, builds omit observations and zero-count overview
    ''' rows.
    ''' </summary>
    Private fromTurma As Boolean = False

    ''' <summary>
    ''' Classes of the requested year, reloaded at the start of each build.
    ''' </summary>
    Private universoEscolar As List(Of PAAServices.Turmas.Turma)

    ''' <summary>
    ''' Loads every activity of the year and sets fromTurma to False.
    ''' </summary>
    Public Function Build(ano As Integer, tipo As ImpressoesHelper.TipoDoc, filtragemDados As TipoDadosRelatorioPAA, textos As Boolean, organizacao As OrganizacaoRelatorioPAA, periodo As Periodo) As Byte()
        'Atribuir Datasource principal
        lMainDataSource = PAAServices.Atividades.AtividadeService.GetAllDataImpressaoPAA(ano, True)
        ' The reset is needed because this instance may earlier have been used by the list
        ' overload, which leaves the flag True.
        fromTurma = False
        Return BuildReportMainStucture(ano, tipo, filtragemDados, textos, organizacao, periodo)
    End Function

    ''' <summary>
    ''' The caller's list is stored by reference, not copied. The state and period filters in
    ''' BuildReportMainStucture therefore remove entries from the caller's own list as well.
    ''' </summary>
    Public Function Build(lMainDataSource As List(Of PAAServices.Atividades.Atividade), ano As Integer, tipo As ImpressoesHelper.TipoDoc, filtragemDados As TipoDadosRelatorioPAA, textos As Boolean, organizacao As OrganizacaoRelatorioPAA, periodo As Periodo) As Byte()
        'Atribuir Datasource principal
        Me.lMainDataSource = lMainDataSource
        fromTurma = True
        Return BuildReportMainStucture(ano, tipo, filtragemDados, textos, organizacao, periodo)
    End Function

    ''' <summary>
    ''' Shared pipeline for both Build overloads. It filters lMainDataSource by proposal state and
    ''' then by period, loads the period label, observations and plan, starts a new ReportBook, runs
    ''' the organizer chosen by organizacao, and exports the book. An organizacao value outside the
    ''' three cases exports an empty book.
    ''' </summary>
    Private Function BuildReportMainStucture(ano As Integer, tipo As ImpressoesHelper.TipoDoc, filtragemDados As TipoDadosRelatorioPAA, textos As Boolean, organizacao As OrganizacaoRelatorioPAA, periodo As Periodo) As Byte()
        'Implementação 2019
        universoEscolar = PAAServices.Turmas.TurmaService.Get(ano)
        'Fim Implementação 2019

        'Filtragem de dados
        If filtragemDados = 0 Then
            ' A filter value of 0 drops activities still in Registado state and keeps every other
            ' state.
            lMainDataSource.RemoveAll(Function(x) x.EstadoAtivade = PAAServices.Atividades.EstadoAtivade.Registado)
        End If
        If filtragemDados = TipoDadosRelatorioPAA.PropostasSubmetidas Then
            ' The submitted view keeps only activities in Submetido state.
            lMainDataSource.RemoveAll(Function(X) X.EstadoAtivade <> PAAServices.Atividades.EstadoAtivade.Submetido)
        End If
        If filtragemDados = TipoDadosRelatorioPAA.PropostasAprovadas Then
            ' The approved view keeps activities that are Aceite or EmExecucao and removes every
            ' other state.
            lMainDataSource.RemoveAll(Function(X) X.EstadoAtivade <> PAAServices.Atividades.EstadoAtivade.Aceite And X.EstadoAtivade <> PAAServices.Atividades.EstadoAtivade.EmExecucao)
        End If


        ' Label shown on the cover and used as a table title. It stays empty when periodo is 0 or
        ' less.
        Dim periodoTXt As String = ""

        If (periodo > 0) Then
            ' Before 2019 the label is built from the number, so periodo 2 gives "2.º Período".
            ' From 2019 on, the period value is a moment Id, and that moment's Designacao is used.
            If ano < 2019 Then
                periodoTXt = periodo & ".º Período"
            Else
                periodoTXt = PAAServices.Momentos.MomentosService.GetById(periodo).Designacao
            End If
        End If

        'Outros casos
        If (periodo > 0) Then
            ' Keeps activities whose Periodo is 0 or the selected value. With periodo 2,
            ' activities with Periodo 0 and 2 stay, while 1 and 3 are removed.
            lMainDataSource.RemoveAll(Function(x) Not {0, periodo}.Contains(x.Periodo))
        End If

        ' Observations come from the service by year and period only, so they do not change with
        ' the activity list or its filters.
        observacoesGraficos = PAAServices.Impressao.TextosServices.Get(ano, PAAServices.Impressao.TipoTextos.GraficosEstatistica, periodo)
        'Recuperar Plano
        plano = PAAServices.PlanosAnuais.PlanoAnualService.GetByAnoLetivo(ano)

        _tipo = tipo
        ' A fresh book per build keeps pages from an earlier build on this instance out of the new
        ' export. Build calls on one instance must not overlap, because all state lives in fields.
        lPaginas = New Telerik.Reporting.ReportBook()
        Select Case organizacao
            Case OrganizacaoRelatorioPAA.AlturaRealizacao
                ' Only this organization has a separate 2019 layout. The other two rely on
                ' GeraMomentoTexto, which branches on the plan's year itself.
                If ano < 2019 Then
                    GeraPorAlturaDeRealizacao(textos, periodoTXt, ano)
                Else
                    GeraPorAlturaDeRealizacao2019(textos, periodoTXt, ano, periodo)
                End If

            Case OrganizacaoRelatorioPAA.CategoriaModalidade
                GeraPorCategoriaModalidade(textos, periodoTXt, ano)
            Case OrganizacaoRelatorioPAA.EstruturaArea
                GeraPorEstruturaArea(textos, periodoTXt, ano)

        End Select
        Return UiExtensions.Export(lPaginas, tipo)
    End Function

#Region "Organizar por altura de realização"

#Region "Built Report"

    ''' <summary>
    ''' Pre-2019 layout with three fixed terms plus a whole-year table. Each table page is added
    ''' only when GeraMomento returns a report, and when textos is True it is followed by that
    ''' term's planning text. The overview, statistics and every stacked chart page are always
    ''' added, even when there are no activities.
    ''' </summary>
    Private Sub GeraPorAlturaDeRealizacao(textos As Boolean, periodoTxt As String, ano As Integer)
        'Capa
        lPaginas.AddPage(GeraCapa(plano.AnoLetivo, periodoTxt))

        'Gerar Introducao
        Dim repIntroducao As Relatorios.PAA.PAA_002PerTexto = GeraMomentoTexto(PAAServices.PlanosAnuais.TipoTexto.ApresentacaoIntroducao)

        ' Text pages are optional. GeraMomentoTexto returns Nothing when the plan holds no
        ' non-blank text of that type.
        If repIntroducao IsNot Nothing Then
            lPaginas.AddPage(repIntroducao)
        End If


        '1º Trimestre
        Dim repPeriodo1 As Relatorios.PAA.PAA_002Tabela = GeraMomento("1.º Período", Periodo.Primeiro_Período, ano)
        ' When GeraMomento returns Nothing, both the term's table and its text page are skipped.
        If repPeriodo1 IsNot Nothing Then
            lPaginas.AddPage(repPeriodo1)

            ' A term's text is tied to its table, so a term without a table never gets a text
            ' page.
            If textos Then
                Dim repT1 As Relatorios.PAA.PAA_002PerTexto = GeraMomentoTexto(PAAServices.PlanosAnuais.TipoTexto.MomentoPlaneamento_1Per)
                If repT1 IsNot Nothing Then
                    lPaginas.AddPage(repT1)
                End If
            End If
        End If
        '2º Trimestre
        Dim repPeriodo2 As Relatorios.PAA.PAA_002Tabela = GeraMomento("2.º Período", Periodo.Segundo_Período, ano)
        If repPeriodo2 IsNot Nothing Then
            lPaginas.AddPage(repPeriodo2)

            If textos Then
                Dim repT1 As Relatorios.PAA.PAA_002PerTexto = GeraMomentoTexto(PAAServices.PlanosAnuais.TipoTexto.MomentoPlaneamento_2Per)
                If repT1 IsNot Nothing Then
                    lPaginas.AddPage(repT1)
                End If
            End If

        End If
        '3º Tirmestre
        Dim repPeriodo3 As Relatorios.PAA.PAA_002Tabela = GeraMomento("3.º Período", Periodo.Terceiro_Período, ano)
        If repPeriodo3 IsNot Nothing Then
            lPaginas.AddPage(repPeriodo3)

            If textos Then
                Dim repT1 As Relatorios.PAA.PAA_002PerTexto = GeraMomentoTexto(PAAServices.PlanosAnuais.TipoTexto.MomentoPlaneamento_3Per)
                If repT1 IsNot Nothing Then
                    lPaginas.AddPage(repT1)
                End If
            End If

        End If
        'Ao longo do ano
        Dim repAnual As Relatorios.PAA.PAA_002Tabela = GeraMomento("Ao longo do ano", Periodo.Todo_o_ano, ano)
        ' The whole-year table has no text page after it. The global planning text is added at the
        ' end of the report instead.
        If repAnual IsNot Nothing Then
            lPaginas.AddPage(repAnual)
        End If


        'Visão Global
        lPaginas.AddPage(GeraVisaoGlobal())

        'Tabela gráfica
        lPaginas.AddPage(GeraGraficosTabela())
        'Graficos
        lPaginas.AddPage(GeraGraficos())
        'Gráfico Barras Categoria/Modalidade
        lPaginas.AddPage(GeraGraficoBarrasStackadas(GeraGraficoCategoriaModalidadeStack(), "Categoria/Modalidade", "Distribuição ao longo do tempo", observacoesGraficos.Get(PAAServices.Impressao.TextosServices.ItemsEstatisticaPAA.CategoriaModalidade)))
        'Grafico Barras Estrutura/Área
        lPaginas.AddPage(GeraGraficoBarrasStackadas(GeraGraficoEstruturaAreaStack(), "Estrutura/Área", "", observacoesGraficos.Get(PAAServices.Impressao.TextosServices.ItemsEstatisticaPAA.EstruturaArea)))
        'Grafico Barras Ano de Escolaridade
        lPaginas.AddPage(GeraGraficoBarrasStackadas(GeraGraficoAnoStack(), "Ano de escolaridade", "", observacoesGraficos.Get(PAAServices.Impressao.TextosServices.ItemsEstatisticaPAA.AnoEscolaridade)))
        'Gráfico Barras Público Alvo
        lPaginas.AddPage(GeraGraficoBarrasStackadas(GeraGraficoPublicoAlvoStack(), "Público-alvo", "", observacoesGraficos.Get(PAAServices.Impressao.TextosServices.ItemsEstatisticaPAA.PublicoAlvo)))
        'Planeamento Global
        Dim repFim As Relatorios.PAA.PAA_002PerTexto = GeraMomentoTexto(PAAServices.PlanosAnuais.TipoTexto.PlaneamentoGlobal)
        If repFim IsNot Nothing Then
            lPaginas.AddPage(repFim)
        End If

    End Sub

    ''' <summary>
    ''' Builds a text page for a pre-2019 plan from plano.TextosPAA, matched on IdTipoTexto. Plans
    ''' from 2019 on are passed to GeraMomentoTexto2019, which treats the enum value as a moment id.
    ''' Returns Nothing when the text is missing, is Nothing or is only whitespace.
    ''' </summary>
    Private Function GeraMomentoTexto(idMomento As PAAServices.PlanosAnuais.TipoTexto) As Relatorios.PAA.PAA_002PerTexto
        'Impletações 2019
        If (plano.AnoLetivo >= 2019) Then
            Return GeraMomentoTexto2019(idMomento)
        End If


        'Recupera Texto
        Dim txt As PAAServices.PlanosAnuais.TextoPlano = plano.TextosPAA.Find(Function(x) x.IdTipoTexto = idMomento)

        ' Text that is only whitespace counts as empty, so "   " produces no page.
        If txt IsNot Nothing AndAlso txt.TextoText IsNot Nothing AndAlso txt.TextoText.Trim() <> "" Then
            Dim repConf As New Relatorios.PAA.PAA_002PerTexto(False)
            Dim form As New Relatorios.PAA.PAA_002PerTexto.Formula
            ' A custom title takes priority. Otherwise a default title for the text type is used,
            ' and any other type leaves Titulo unset.
            If txt.TituloText <> "" Then
                form.Titulo = txt.TituloText
            Else
                Select Case idMomento
                    Case PAAServices.PlanosAnuais.TipoTexto.ApresentacaoIntroducao
                        form.Titulo = "Apresentação/Introdução"
                    Case PAAServices.PlanosAnuais.TipoTexto.MomentoPlaneamento_1Per
                        form.Titulo = "1.º Período"
                    Case PAAServices.PlanosAnuais.TipoTexto.MomentoPlaneamento_2Per
                        form.Titulo = "2.º Período"
                    Case PAAServices.PlanosAnuais.TipoTexto.MomentoPlaneamento_3Per
                        form.Titulo = "3.º Período"
                    Case PAAServices.PlanosAnuais.TipoTexto.PlaneamentoGlobal
                        form.Titulo = "Ao longo do ano"
                End Select
            End If
            form.texto = txt.TextoText
            repConf.setFormula(form)
            Return repConf
        Else
            Return Nothing
        End If
    End Function

    Private Function GetDataSource(numMomento As Integer) As List(Of PAAServices.Atividades.Atividade)
        ' Each activity is matched only on the ID of its first Calendarizacao answer, and any
        ' further answers are ignored.
        Return lMainDataSource.Where(Function(x) x.Questionario(PAAServices.Questionarios.Proposta.Calendarizacao).FirstOrDefault().ID = numMomento).ToList()
    End Function


#End Region

#Region "Versão 2019"

    ''' <summary>
    ''' 2019 layout that builds tables per moment of the year instead of fixed terms. With periodo
    ''' 0, every active moment gets a table and an optional text page. Otherwise only the selected
    ''' moment is printed, titled with periodoTxt. Stacked bar pages are added only when their data
    ''' is not empty.
    ''' </summary>
    Private Sub GeraPorAlturaDeRealizacao2019(textos As Boolean, periodoTxt As String, ano As Integer, periodo As Integer)
        'Capa
        lPaginas.AddPage(GeraCapa(plano.AnoLetivo, periodoTxt))

        'Gerar Introducao
        Dim repIntroducao As Relatorios.PAA.PAA_002PerTexto = GeraMomentoTexto2019(987987987)

        If repIntroducao IsNot Nothing Then
            lPaginas.AddPage(repIntroducao)
        End If

        If periodo = 0 Then
            ' Moments are listed in the order the service returns them, and that order becomes the
            ' page order.
            Dim ListaMomentos As List(Of PAAServices.Momentos.Momento) = PAAServices.Momentos.MomentosService.Get(ano)
            For Each Momento In ListaMomentos
                ' An inactive moment is skipped entirely, including its text page.
                If Momento.Ativo Then
                    Dim rept As Relatorios.PAA.PAA_002Tabela = GeraMomento2019(Momento.Designacao, Momento.Id, ano)
                    If rept IsNot Nothing Then
                        lPaginas.AddPage(rept)

                        If textos Then
                            Dim repT1 As Relatorios.PAA.PAA_002PerTexto = GeraMomentoTexto2019(Momento.Id)
                            If repT1 IsNot Nothing Then
                                lPaginas.AddPage(repT1)
                            End If
                        End If
                    End If
                End If
            Next

        Else
            ' The period label doubles as the table title here, and periodo is the moment Id
            ' chosen in Build.
            Dim rept As Relatorios.PAA.PAA_002Tabela = GeraMomento2019(periodoTxt, periodo, ano)
            If rept IsNot Nothing Then
                lPaginas.AddPage(rept)

                If textos Then
                    Dim repT1 As Relatorios.PAA.PAA_002PerTexto = GeraMomentoTexto2019(periodo)
                    If repT1 IsNot Nothing Then
                        lPaginas.AddPage(repT1)
                    End If
                End If
            End If
        End If




        'Ao longo do ano
        Dim repAnual As Relatorios.PAA.PAA_002Tabela = GeraMomento2019("Ao longo do ano", 0, ano)
        If repAnual IsNot Nothing Then
            lPaginas.AddPage(repAnual)
        End If

        'Visão Global
        lPaginas.AddPage(GeraVisaoGlobal())

        'Tabela gráfica
        lPaginas.AddPage(GeraGraficosTabela())
        'Graficos
        lPaginas.AddPage(GeraGraficos())

        ' Each stacked dataset is computed once and reused for both the emptiness check and the
        ' page.
        Dim grafico1 = GeraGraficoCategoriaModalidadeStack()
        Dim grafico2 = GeraGraficoEstruturaAreaStack()
        Dim grafico3 = GeraGraficoAnoStack()
        Dim grafico4 = GeraGraficoPublicoAlvoStack()
        'Gráfico Barras Categoria/Modalidade
        If grafico1.Any Then lPaginas.AddPage(GeraGraficoBarrasStackadas(grafico1, "Categoria/Modalidade", "Distribuição ao longo do tempo", observacoesGraficos.Get(PAAServices.Impressao.TextosServices.ItemsEstatisticaPAA.CategoriaModalidade)))
        'Grafico Barras Estrutura/Área
        If grafico2.Any Then lPaginas.AddPage(GeraGraficoBarrasStackadas(grafico2, "Estrutura/Área", "", observacoesGraficos.Get(PAAServices.Impressao.TextosServices.ItemsEstatisticaPAA.EstruturaArea)))
        'Grafico Barras Ano de Escolaridade
        If grafico3.Any Then lPaginas.AddPage(GeraGraficoBarrasStackadas(grafico3, "Ano de escolaridade", "", observacoesGraficos.Get(PAAServices.Impressao.TextosServices.ItemsEstatisticaPAA.AnoEscolaridade)))
        'Gráfico Barras Público Alvo
        If grafico4.Any Then lPaginas.AddPage(GeraGraficoBarrasStackadas(grafico4, "Público-alvo", "", observacoesGraficos.Get(PAAServices.Impressao.TextosServices.ItemsEstatisticaPAA.PublicoAlvo)))
        'Planeamento Global
        Dim repFim As Relatorios.PAA.PAA_002PerTexto = GeraMomentoTexto2019(654654654)
        If repFim IsNot Nothing Then
            lPaginas.AddPage(repFim)
        End If
    End Sub

    ''' <summary>
    ''' Remaps ids 1 and 5 to the keys used for the introduction and closing text, finds the 2019
    ''' text with a matching IdMomento, and builds a text page from it. A moment whose own Id is 1
    ''' or 5 therefore gets the text stored under those keys. Returns Nothing when the text is
    ''' missing or blank.
    ''' </summary>
    Private Function GeraMomentoTexto2019(idMomento As Integer) As Relatorios.PAA.PAA_002PerTexto

        'Novo IDmomento implementacao 2019

        If (idMomento = 1) Then
            idMomento = 987987987
        End If
        If (idMomento = 5) Then
            idMomento = 654654654
        End If

        'Recupera Texto
        Dim txt As PAAServices.PlanosAnuais.TextoPlano2019 = plano.TextosPAA2019.Find(Function(x) x.IdMomento = idMomento)

        If txt IsNot Nothing AndAlso txt.TextoText IsNot Nothing AndAlso txt.TextoText.Trim() <> "" Then
            Dim repConf As New Relatorios.PAA.PAA_002PerTexto(False)
            Dim form As New Relatorios.PAA.PAA_002PerTexto.Formula
            If txt.TituloText <> "" Then
                form.Titulo = txt.TituloText
            Else
                ' The default title follows the text's own IdTipoTexto. For periodic texts it is
                ' the Designacao of the moment found with the remapped idMomento.
                Select Case txt.IdTipoTexto
                    Case PAAServices.PlanosAnuais.TipoTexto2019.ApresentacaoIntroducao
                        form.Titulo = "Apresentação/Introdução"
                    Case PAAServices.PlanosAnuais.TipoTexto2019.PlaneamentoGlobal
                        form.Titulo = "Ao longo do ano"
                    Case PAAServices.PlanosAnuais.TipoTexto2019.MomentoPlaneamentoPeriodico
                        form.Titulo = PAAServices.Momentos.MomentosService.GetById(idMomento).Designacao
                End Select

            End If
            form.texto = txt.TextoText
            repConf.setFormula(form)
            Return repConf
        Else
            Return Nothing
        End If
    End Function

    Private Function GetDataSource2019(numMomento As Integer) As List(Of PAAServices.Atividades.Atividade)
        Return lMainDataSource.Where(Function(x) x.Questionario(PAAServices.Questionarios.Proposta.Calendarizacao).FirstOrDefault().ID = numMomento).ToList()
    End Function

#End Region

#End Region

#Region "Organizar por Categoria/Modalidade"
    ''' <summary>
    ''' Groups tables by category or modality. One table is built for each answer option of the
    ''' Proposta CategoriaModalidade question, in option order, and only tables that come back
    ''' non-Nothing are added. The introduction and closing text come from GeraMomentoTexto, which
    ''' handles both pre-2019 and later plans.
    ''' </summary>
    Private Sub GeraPorCategoriaModalidade(textos As Boolean, periodo As String, ano As Integer)
        'Capa
        lPaginas.AddPage(GeraCapa(plano.AnoLetivo, periodo))

        'Gerar Introducao
        Dim repIntroducao As Relatorios.PAA.PAA_002PerTexto = GeraMomentoTexto(PAAServices.PlanosAnuais.TipoTexto.ApresentacaoIntroducao)

        If repIntroducao IsNot Nothing Then
            lPaginas.AddPage(repIntroducao)
        End If

        Dim lquest As List(Of PAAServices.Questionarios.Questionario) = PAAServices.Questionarios.QuestionarioService.Get(plano.AnoLetivo)
        ' Looks up the Proposta questionnaire for the plan's year and then its CategoriaModalidade
        ' question. Both must exist, because Find returns Nothing and the next member access would
        ' then fail.
        Dim PerguntaCategoriaModalidade = lquest.Find(Function(x) x.ID = PAAServices.Questionarios.Proposta.ID).Perguntas.Find(Function(x) x.ID = PAAServices.Questionarios.Proposta.CategoriaModalidade)
        For Each res In PerguntaCategoriaModalidade.OpcoesDeResposta
            'Gerar Tabela
            Dim tbl As Relatorios.PAA.PAA_002Tabela = GeraMomento(res.Valor, ano)
            If tbl IsNot Nothing Then
                lPaginas.AddPage(tbl)
            End If
        Next

        'Visão Global
        lPaginas.AddPage(GeraVisaoGlobal())

        'Tabela gráfica
        lPaginas.AddPage(GeraGraficosTabela())
        'Graficos
        lPaginas.AddPage(GeraGraficos())
        'Gráfico Barras Categoria/Modalidade
        lPaginas.AddPage(GeraGraficoBarrasStackadas(GeraGraficoCategoriaModalidadeStack(), "Categoria/Modalidade", "Distribuição ao longo do tempo", observacoesGraficos.Get(PAAServices.Impressao.TextosServices.ItemsEstatisticaPAA.CategoriaModalidade)))
        'Grafico Barras Estrutura/Área
        lPaginas.AddPage(GeraGraficoBarrasStackadas(GeraGraficoEstruturaAreaStack(), "Estrutura/Área", "", observacoesGraficos.Get(PAAServices.Impressao.TextosServices.ItemsEstatisticaPAA.EstruturaArea)))
        'Grafico Barras Ano de Escolaridade
        lPaginas.AddPage(GeraGraficoBarrasStackadas(GeraGraficoAnoStack(), "Ano de escolaridade", "", observacoesGraficos.Get(PAAServices.Impressao.TextosServices.ItemsEstatisticaPAA.AnoEscolaridade)))
        'Gráfico Barras Público Alvo
        lPaginas.AddPage(GeraGraficoBarrasStackadas(GeraGraficoPublicoAlvoStack(), "Público-alvo", "", observacoesGraficos.Get(PAAServices.Impressao.TextosServices.ItemsEstatisticaPAA.PublicoAlvo)))
        Dim repFim As Relatorios.PAA.PAA_002PerTexto = GeraMomentoTexto(PAAServices.PlanosAnuais.TipoTexto.PlaneamentoGlobal)
        If repFim IsNot Nothing Then
            lPaginas.AddPage(repFim)
        End If

    End Sub
#End Region

#Region "Organizar Estrutra/Área"

    ''' <summary>
    ''' Groups tables by structure, building one table for each structure of the plan's year from
    ''' its Id and Nome, in the order the service returns them. The remaining pages match the other
    ''' organizers.
    ''' </summary>
    Private Sub GeraPorEstruturaArea(textos As Boolean, periodo As String, ano As Integer)
        'Capa
        lPaginas.AddPage(GeraCapa(plano.AnoLetivo, periodo))

        'Gerar Introducao
        Dim repIntroducao As Relatorios.PAA.PAA_002PerTexto = GeraMomentoTexto(PAAServices.PlanosAnuais.TipoTexto.ApresentacaoIntroducao)

        If repIntroducao IsNot Nothing Then
            lPaginas.AddPage(repIntroducao)
        End If

        Dim lquest As List(Of PAAServices.Questionarios.Questionario) = PAAServices.Questionarios.QuestionarioService.Get(plano.AnoLetivo)
        Dim PerguntaCategoriaModalidade = lquest.Find(Function(x) x.ID = PAAServices.Questionarios.Proposta.ID).Perguntas.Find(Function(x) x.ID = PAAServices.Questionarios.Proposta.CategoriaModalidade)
        For Each estr In PAAServices.Estruturas.EstruturaService.Get(plano.AnoLetivo)
            Dim tbl As Relatorios.PAA.PAA_002Tabela = GeraMomentoEstrutura(estr.Id, estr.Nome, ano)
            If tbl IsNot Nothing Then
                lPaginas.AddPage(tbl)
            End If
        Next

        'Visão Global
        lPaginas.AddPage(GeraVisaoGlobal())

        'Tabela gráfica
        lPaginas.AddPage(GeraGraficosTabela())
        'Graficos
        lPaginas.AddPage(GeraGraficos())
        'Gráfico Barras Categoria/Modalidade
        lPaginas.AddPage(GeraGraficoBarrasStackadas(GeraGraficoCategoriaModalidadeStack(), "Categoria/Modalidade", "Distribuição ao longo do tempo", observacoesGraficos.Get(PAAServices.Impressao.TextosServices.ItemsEstatisticaPAA.CategoriaModalidade)))
        'Grafico Barras Estrutura/Área
        lPaginas.AddPage(GeraGraficoBarrasStackadas(GeraGraficoEstruturaAreaStack(), "Estrutura/Área", "", observacoesGraficos.Get(PAAServices.Impressao.TextosServices.ItemsEstatisticaPAA.EstruturaArea)))
        'Grafico Barras Ano de Escolaridade
        lPaginas.AddPage(GeraGraficoBarrasStackadas(GeraGraficoAnoStack(), "Ano de escolaridade", "", observacoesGraficos.Get(PAAServices.Impressao.TextosServices.ItemsEstatisticaPAA.AnoEscolaridade)))
        'Gráfico Barras Público Alvo
        lPaginas.AddPage(GeraGraficoBarrasStackadas(GeraGraficoPublicoAlvoStack(), "Público-alvo", "", observacoesGraficos.Get(PAAServices.Impressao.TextosServices.ItemsEstatisticaPAA.PublicoAlvo)))
        Dim repFim As Relatorios.PAA.PAA_002PerTexto = GeraMomentoTexto(PAAServices.PlanosAnuais.TipoTexto.PlaneamentoGlobal)
        If repFim IsNot Nothing Then
            lPaginas.AddPage(repFim)
        End If

    End Sub
#End Region

#Region "Capa"
    ''' <summary>
    ''' Builds a cover with the title, school name, period label and an optional logo. The title
    ''' appends the following year, so ano 2019 gives "Plano Anual de Atividades 2019/2020", because
    ''' + binds tighter than &amp;.
    ''' </summary>
    Private Function GeraCapa(ano As Integer, periodo As String) As Relatorios.PAA.PAA_002
        Dim escola As DadosEscola = PAAServices.DadosEscola.DadosEscolaService.Get()
        Dim capa As New Relatorios.PAA.PAA_002
        Dim form As New Relatorios.PAA.PAA_002.Formula
        form.Titulo = "Plano Anual de Atividades " & ano & "/" & ano + 1
        form.NomeEscolaAgrupamento = escola.Nome
        form.Periodo = periodo
        ' Any failure while fetching or decoding the logo is caught and ignored, so the cover is
        ' still produced, just without a logo.
        Try
            Dim logo As PAAServices.DadosEscola.Logo = PAAServices.DadosEscola.DadosEscolaService.GetLogo()
            If (logo.LogoCapaPAA IsNot Nothing) AndAlso (logo.LogoCapaPAA.Length > 0) Then
                ' The MemoryStream is left open because Image.FromStream needs its stream for as
                ' long as the image is used.
                Dim newLogo As Drawing.Image = Drawing.Image.FromStream(New IO.MemoryStream(logo.LogoCapaPAA))
                form.Logo = newLogo
            End If
        Catch ex As Exception

        End Try
        capa.setFormula(form)
        Return capa
    End Function
#End Region

#Region "Visão Global"
    ''' <summary>
    ''' Overview table with one row per modality from Utils.GetModalidades, counting activities
    ''' whose CategoriaModalidade() equals the option's Valor. For a ready list, rows with a zero
    ''' count are left out: counts of 4, 0 and 2 give three rows in a full build but two when
    ''' fromTurma is True.
    ''' </summary>
    Private Function GeraVisaoGlobal() As Relatorios.PAA.PAA_002Global
        Dim Global_Develop As New Relatorios.PAA.PAA_002Global(False)
        Dim Global_Report As New Relatorios.PAA.PAA_002Global.Formula
        ' The list exists before any rows are added, so an empty modality list yields an empty
        ' table rather than Nothing.
        Global_Report.tabela = New List(Of Relatorios.PAA.PAA_002Global.LinhaTabela)

        'Observações
        If Not fromTurma Then Global_Report.Observacoes = observacoesGraficos.Get(PAAServices.Impressao.TextosServices.ItemsEstatisticaPAA.VisaoGlobal)

        'Obter Lista de Categoria modalidades
        Dim lquest As List(Of PAAServices.Questionarios.Questionario) = PAAServices.Questionarios.QuestionarioService.Get(plano.AnoLetivo)
        Dim PerguntaCategoriaModalidade = lquest.Find(Function(x) x.ID = PAAServices.Questionarios.Proposta.ID).Perguntas.Find(Function(x) x.ID = PAAServices.Questionarios.Proposta.CategoriaModalidade)
        For Each res In Utils.GetModalidades(PerguntaCategoriaModalidade.OpcoesDeResposta)
            ' Counts are taken on the already filtered list, so the state and period filters from
            ' Build apply here.
            Dim count As Integer = lMainDataSource.Where(Function(x) x.CategoriaModalidade() = res.Valor).Count
            If fromTurma And count = 0 Then Continue For

            Global_Report.tabela.Add(New Relatorios.PAA.PAA_002Global.LinhaTabela With {.categoriaModalidade = res.Valor, .nrAtividades = count})
        Next

        Global_Develop.SetFormula(Global_Report)
        Return Global_Develop
    End Function
#End Region

#Region "Gráficos"

    ''' <summary>
    ''' Wraps a stacked dataset in its page. The legenda argument becomes SubTitulo and titulo
    ''' becomes Titulo, so callers pass the subtitle text first. Observations are omitted for a
    ''' ready list.
    ''' </summary>
    Private Function GeraGraficoBarrasStackadas(lDataSource As List(Of Relatorios.PAA.PAA_002Graficos_BarrasStackadas.Dados), legenda As String, titulo As String, obs As String) As Relatorios.PAA.PAA_002Graficos_BarrasStackadas
        Dim Grafico_Develop As New Relatorios.PAA.PAA_002Graficos_BarrasStackadas(False)
        Dim Grafico_Report As New Relatorios.PAA.PAA_002Graficos_BarrasStackadas.formula()

        Grafico_Report.graficoBarrasStackadas = lDataSource
        Grafico_Report.SubTitulo = legenda
        Grafico_Report.Titulo = titulo
        If Not fromTurma Then Grafico_Report.Observacoes = obs
        Grafico_Develop.SetFormula(Grafico_Report)
        Return Grafico_Develop
    End Function

    ''' <summary>
    ''' Builds the page holding the calendar chart and the target-audience pie chart, both computed
    ''' from lMainDataSource.
    ''' </summary>
    Private Function GeraGraficos() As Relatorios.PAA.PAA_002Graficos
        Dim Grafico_Develop As New Relatorios.PAA.PAA_002Graficos(False)
        Dim Grafico_Report As New Relatorios.PAA.PAA_002Graficos.formula()
        Grafico_Report.graficoCalendarizacao = GeraGraficoCalendarizacao()
        Grafico_Report.graficoCircularPublicoAlvo = GeraGraficoPublicoAlvo()

        If Not fromTurma Then Grafico_Report.ObservacoesGraficoCalendarizacao = observacoesGraficos.Get(PAAServices.Impressao.TextosServices.ItemsEstatisticaPAA.Calendario)
        If Not fromTurma Then Grafico_Report.ObservacoesGraficoCircularPublicoAlvo = observacoesGraficos.Get(PAAServices.Impressao.TextosServices.ItemsEstatisticaPAA.PublicoAlvo2)
        Grafico_Develop.SetFormula(Grafico_Report)
        Return Grafico_Develop
    End Function

    ''' <summary>
    ''' Builds the statistics table page with counts by structure, educational-project objective and
    ''' school year. Its observations use the keys EstruturaArea2 and AnoEscolaridade2, which differ
    ''' from the keys used by the stacked charts.
    ''' </summary>
    Private Function GeraGraficosTabela() As Relatorios.PAA.PAA_002TabelaEstatistica
        Dim Grafico_Develop As New Relatorios.PAA.PAA_002TabelaEstatistica(False)
        Dim Grafico_Report As New Relatorios.PAA.PAA_002TabelaEstatistica.formula()
        Grafico_Report.graficoEstruturaArea = GeraGraficoEstruturaArea()
        Grafico_Report.graficoObjectivoPE = GeraGraficoObjPE()
        Grafico_Report.graficoAnoEscolaridade = GeraGraficoAnoEscolaridade()
        If Not fromTurma Then Grafico_Report.ObservacoesObjetivos = observacoesGraficos.Get(PAAServices.Impressao.TextosServices.ItemsEstatisticaPAA.ProjetoEducativo)
        If Not fromTurma Then Grafico_Report.ObservacoesEstruturas = observacoesGraficos.Get(PAAServices.Impressao.TextosServices.ItemsEstatisticaPAA.EstruturaArea2)
        If Not fromTurma Then Grafico_Report.ObservacoesAnoEscolaridade = observacoesGraficos.Get(PAAServices.Impressao.TextosServices.ItemsEstatisticaPAA.AnoEscolaridade2)
        Grafico_Develop.SetFormula(Grafico_Report)
        Return Grafico_Develop
    End Function

    Private Function GeraGraficoPublicoAlvo() As List(Of Relatorios.PAA.PAA_002Graficos.Dados)

        Dim lGraficos As New List(Of Relatorios.PAA.PAA_002Graficos.Dados)()
        ' Each series contributes only its first DicValues value, and the shortened audience name
        ' is used as both field and series.
        Dim lsingleData As List(Of PAAServices.Graficos.InfoGrafico) = PAAServices.Graficos.GraficosService.GetSingleColumnData(New PAAServices.Graficos.Grafico() With {.Opcao1 = PAAServices.Questionarios.Proposta.PublicoAlvo, .Tipologia = PAAServices.Graficos.TipoGrafico.SingleColumn}, lMainDataSource, plano.Objetivos)
        For Each grf In lsingleData
            lGraficos.Add(New Relatorios.PAA.PAA_002Graficos.Dados() With {.FieldName = ImpressoesHelper.GetMiminalNameForPublicoAlvo(grf.FieldName), .SerieName = ImpressoesHelper.GetMiminalNameForPublicoAlvo(grf.FieldName), .TotalField = grf.DicValues.First().Value})
        Next
        Return lGraficos
    End Function

    Private Function GeraGraficoPublicoAlvoStack() As List(Of Relatorios.PAA.PAA_002Graficos_BarrasStackadas.Dados)


        Dim lGraficos As New List(Of Relatorios.PAA.PAA_002Graficos_BarrasStackadas.Dados)()
        ' Calendarizacao as the second option splits each audience series by calendar answer.
        Dim lMultiData As List(Of PAAServices.Graficos.InfoGrafico) = PAAServices.Graficos.GraficosService.GetMultiColumnData(New PAAServices.Graficos.Grafico() With {.Opcao1 = PAAServices.Questionarios.Proposta.PublicoAlvo, .Opcao2 = PAAServices.Questionarios.Proposta.Calendarizacao, .Tipologia = PAAServices.Graficos.TipoGrafico.MultiColumn}, lMainDataSource, plano.Objetivos)
        For Each grf In lMultiData
            ' Flattens series and key pairs into rows. A series holding {A:3, B:1} yields two
            ' rows: (field, A, 3) and (field, B, 1).
            For Each sf In grf.DicValues
                Dim field As String = ImpressoesHelper.GetMiminalNameForPublicoAlvo(grf.SerieName)
                lGraficos.Add(New Relatorios.PAA.PAA_002Graficos_BarrasStackadas.Dados() With {.FieldName = field, .SerieName = sf.Key, .TotalField = sf.Value})
            Next
        Next
        Return lGraficos
    End Function

    Private Function GeraGraficoAnoStack() As List(Of Relatorios.PAA.PAA_002Graficos_BarrasStackadas.Dados)


        Dim lGraficos As New List(Of Relatorios.PAA.PAA_002Graficos_BarrasStackadas.Dados)()
        Dim lMultiData As List(Of PAAServices.Graficos.InfoGrafico) = PAAServices.Graficos.GraficosService.GetMultiColumnData(New PAAServices.Graficos.Grafico() With {.Opcao1 = PAAServices.Questionarios.Proposta.AnosDeEscolaridade, .Opcao2 = PAAServices.Questionarios.Proposta.Calendarizacao, .Tipologia = PAAServices.Graficos.TipoGrafico.MultiColumn}, lMainDataSource, plano.Objetivos)
        'ano De escolaridade
        For Each lvl In PAAServices.Anos.Level.All
            Dim ano As PAAServices.Graficos.InfoGrafico = (From o In lMultiData Where o.SerieName = lvl.NomeReduzido).FirstOrDefault
            If ano IsNot Nothing Then
                For Each ofer In ano.DicValues
                    lGraficos.Add(New Relatorios.PAA.PAA_002Graficos_BarrasStackadas.Dados() With {.FieldName = ano.SerieName, .SerieName = ofer.Key, .TotalField = ofer.Value})
                Next
            End If
        Next
        Return lGraficos
    End Function


    Private Function GeraGraficoEstruturaAreaStack() As List(Of Relatorios.PAA.PAA_002Graficos_BarrasStackadas.Dados)
        Dim lGraficos As New List(Of Relatorios.PAA.PAA_002Graficos_BarrasStackadas.Dados)()
        Dim lMultiData As List(Of PAAServices.Graficos.InfoGrafico) = PAAServices.Graficos.GraficosService.GetMultiColumnData(New PAAServices.Graficos.Grafico() With {.Opcao1 = PAAServices.Questionarios.Proposta.Estrutura, .Opcao2 = PAAServices.Questionarios.Proposta.Calendarizacao, .Tipologia = PAAServices.Graficos.TipoGrafico.MultiColumn}, lMainDataSource, plano.Objetivos)
        ' Rows keep the series order returned by the service, unlike GeraGraficoEstruturaArea,
        ' which sorts by SerieName.
        For Each grf In lMultiData
            For Each sf In grf.DicValues
                lGraficos.Add(New Relatorios.PAA.PAA_002Graficos_BarrasStackadas.Dados() With {.FieldName = grf.SerieName, .SerieName = sf.Key, .TotalField = sf.Value})
            Next
        Next

        Return lGraficos
    End Function

    Private Function GeraGraficoCategoriaModalidadeStack() As List(Of Relatorios.PAA.PAA_002Graficos_BarrasStackadas.Dados)
        Dim lGraficos As New List(Of Relatorios.PAA.PAA_002Graficos_BarrasStackadas.Dados)()
        Dim lMultiData As List(Of PAAServices.Graficos.InfoGrafico) = PAAServices.Graficos.GraficosService.GetMultiColumnData(New PAAServices.Graficos.Grafico() With {.Opcao1 = PAAServices.Questionarios.Proposta.CategoriaModalidade, .Opcao2 = PAAServices.Questionarios.Proposta.Calendarizacao, .Tipologia = PAAServices.Graficos.TipoGrafico.MultiColumn}, lMainDataSource, plano.Objetivos)
        ' Same flattening as the other stacked builders: each category series is split by its
        ' calendar answers, with one row per key.
        For Each grf In lMultiData
            For Each sf In grf.DicValues
                lGraficos.Add(New Relatorios.PAA.PAA_002Graficos_BarrasStackadas.Dados() With {.FieldName = grf.SerieName, .SerieName = sf.Key, .TotalField = sf.Value})
            Next
        Next

        Return lGraficos
    End Function

    Private Function GeraGraficoAnoEscolaridade() As List(Of Relatorios.PAA.PAA_002TabelaEstatistica.Dados)
        Dim lGraficos As New List(Of Relatorios.PAA.PAA_002TabelaEstatistica.Dados)()
        Dim lsingleData As List(Of PAAServices.Graficos.InfoGrafico) = PAAServices.Graficos.GraficosService.GetSingleColumnData(New PAAServices.Graficos.Grafico() With {.Opcao1 = PAAServices.Questionarios.Proposta.AnosDeEscolaridade, .Tipologia = PAAServices.Graficos.TipoGrafico.MultiColumn}, lMainDataSource, plano.Objetivos)
        'ano De escolaridade
        For Each lvl In PAAServices.Anos.Level.All
            Dim ano As PAAServices.Graficos.InfoGrafico = (From o In lsingleData Where o.FieldName = lvl.NomeReduzido).FirstOrDefault
            If ano IsNot Nothing Then
                lGraficos.Add(New Relatorios.PAA.PAA_002TabelaEstatistica.Dados() With {.FieldName = ano.FieldName, .SerieName = "", .TotalField = ano.DicValues.First().Value})
            End If
        Next
        Return lGraficos
    End Function

    Private Function GeraGraficoCalendarizacao() As List(Of Relatorios.PAA.PAA_002Graficos.Dados)

        Dim lGraficos As New List(Of Relatorios.PAA.PAA_002Graficos.Dados)()
        Dim lsingleData As List(Of PAAServices.Graficos.InfoGrafico) = PAAServices.Graficos.GraficosService.GetSingleColumnData(New PAAServices.Graficos.Grafico() With {.Opcao1 = PAAServices.Questionarios.Proposta.Calendarizacao, .Tipologia = PAAServices.Graficos.TipoGrafico.MultiColumn}, lMainDataSource, plano.Objetivos)
        For Each grf In lsingleData
            ' Every row shares one fixed series label, so the chart shows a single series.
            lGraficos.Add(New Relatorios.PAA.PAA_002Graficos.Dados() With {.FieldName = grf.FieldName, .SerieName = "Calendariazacao", .TotalField = grf.DicValues.First().Value})
        Next
        Return lGraficos
    End Function

    Private Function GeraGraficoObjPE() As List(Of Relatorios.PAA.PAA_002TabelaEstatistica.Dados)
        Dim lGraficos As New List(Of Relatorios.PAA.PAA_002TabelaEstatistica.Dados)()
        Dim lsingleData As List(Of PAAServices.Graficos.InfoGrafico) = PAAServices.Graficos.GraficosService.GetSingleColumnData(New PAAServices.Graficos.Grafico() With {.Opcao1 = PAAServices.Questionarios.Proposta.ObjetivosProjEdu, .Tipologia = PAAServices.Graficos.TipoGrafico.SingleColumn}, lMainDataSource, plano.Objetivos)
        ' Walks the plan's objectives so rows follow their order. A data row is matched by Sigla
        ' first and by Descricao second, and the label is always the Descricao. Objectives with no
        ' match are left out.
        For Each obj In plano.Objetivos
            'Pode existir uma lsita de respostas, pela coleta feita em base de dados nao atende a essa possibilidade - gravar apenas a primeira resposta
            Dim obGrf As PAAServices.Graficos.InfoGrafico = lsingleData.Find(Function(x) x.FieldName = obj.Sigla)
            If obGrf Is Nothing Then
                obGrf = lsingleData.Find(Function(x) x.FieldName = obj.Descricao)
            End If
            If obGrf IsNot Nothing Then
                Dim nome As String = obj.Descricao
                lGraficos.Add(New Relatorios.PAA.PAA_002TabelaEstatistica.Dados() With {.FieldName = nome, .SerieName = "", .TotalField = obGrf.DicValues.First().Value})
            End If
        Next
        Return lGraficos
    End Function

    Private Function GeraGraficoEstruturaArea() As List(Of Relatorios.PAA.PAA_002TabelaEstatistica.Dados)
        Dim lGraficos As New List(Of Relatorios.PAA.PAA_002TabelaEstatistica.Dados)()
        Dim lsingleData As List(Of PAAServices.Graficos.InfoGrafico) = PAAServices.Graficos.GraficosService.GetSingleColumnData(New PAAServices.Graficos.Grafico() With {.Opcao1 = PAAServices.Questionarios.Proposta.Estrutura, .Tipologia = PAAServices.Graficos.TipoGrafico.MultiColumn}, lMainDataSource, plano.Objetivos)
        ' Sorted by SerieName so the table lists structures in that order. Each row takes
        ' SerieName as its label and the first DicValues value as its count.
        For Each grf In lsingleData.OrderBy(Function(x) x.SerieName)
            lGraficos.Add(New Relatorios.PAA.PAA_002TabelaEstatistica.Dados() With {.FieldName = grf.SerieName, .SerieName = "", .TotalField = grf.DicValues.First().Value})
        Next
        Return lGraficos
    End Function


#End Region

End Class
