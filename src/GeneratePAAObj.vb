' Turns a list of activities for one year into the DataSource object that the report's tables and
' charts read. Build stores the list and BuildReportMainStucture removes submitted activities and
' loads the year's plan. It then takes one of two paths: a path for years before 2019 with three
' fixed periods, or a path for later years driven by the momentos configured for that year. Both
' paths then fill the same overall table and chart lists. Every chart method reads the shared
' filtered list and plano, so both must be set before any of them runs. Chart methods ask
' GraficosService for counts and reshape the results into label, series and total rows; the stack
' variants flatten multi-column results into one row per cell.
Imports Telerik.Reporting
Imports System.Drawing
Imports Telerik.Reporting.Drawing

Imports InovarMais.Core
Imports PAAServices.Equipas
Imports PAAServices.Atividades
Imports PAAServices.Turmas
Imports PAAServices.Questionarios
Imports PAAServices.QuestionarioPreenchido
Imports PAAServices.Users
Imports PAAServices.Graficos
Imports PAAServices.Anos
Imports PAAServices.Momentos
Imports PAAServices.PlanosAnuais

Partial Public Class GeneratePAAObj

    ''' <summary>
    ''' Holds everything the report reads. The pre-2019 path fills momento1 to momento3 and leaves
    ''' momentos empty. The later path fills momentos and leaves momento1 to momento3 as Nothing.
    ''' </summary>
    Public Class DataSource
        Public Property momentos As New List(Of Relatorios.PAA.PAA_002Tabela.Formula)
        Public Property momento1 As Relatorios.PAA.PAA_002Tabela.Formula
        Public Property momento2 As Relatorios.PAA.PAA_002Tabela.Formula
        Public Property momento3 As Relatorios.PAA.PAA_002Tabela.Formula
        Public Property aoLongoDoAno As Relatorios.PAA.PAA_002Tabela.Formula
        Public Property VisaoGlobal As Relatorios.PAA.PAA_002Global.Formula
        Public Property GeraGraficosTabela As Relatorios.PAA.PAA_002TabelaEstatistica.formula
        Public Property GeraGraficos As Relatorios.PAA.PAA_002Graficos.formula

        ''' <summary>
        ''' The four stack lists each hold one row per pair of series and dictionary key. These rows
        ''' come from flattening GraficosService multi-column data.
        ''' </summary>
        Public Property GeraGraficoCategoriaModalidadeStack As List(Of Relatorios.PAA.PAA_002Graficos_BarrasStackadas.Dados)
        Public Property GeraGraficoEstruturaAreaStack As List(Of Relatorios.PAA.PAA_002Graficos_BarrasStackadas.Dados)
        Public Property GeraGraficoAnoStack As List(Of Relatorios.PAA.PAA_002Graficos_BarrasStackadas.Dados)
        Public Property GeraGraficoPublicoAlvoStack As List(Of Relatorios.PAA.PAA_002Graficos_BarrasStackadas.Dados)
    End Class

    ''' <summary>
    ''' Replaced by a new instance inside each generation path, so nothing carries over between
    ''' calls to Build.
    ''' </summary>
    Private DTSource As DataSource

    ''' <summary>
    ''' Shared input for every chart and table method. After Build it is the same list object the
    ''' caller passed in, so the removal of submitted activities also changes the caller's list.
    ''' </summary>
    Private lMainDataSource As New List(Of Atividade)

    ''' <summary>
    ''' Loaded in BuildReportMainStucture before any chart method runs. Its Objetivos go to every
    ''' GraficosService call, and its AnoLetivo selects the questionnaires in GeraVisaoGlobal.
    ''' </summary>
    Private plano As PlanoAnual
    Private universoEscolar As List(Of Turma)

    ''' <summary>
    ''' Entry point. The returned object is the DTSource field, which is rebuilt in full on each
    ''' call.
    ''' </summary>
    Public Function Build(lMainDataSource As List(Of Atividade), ano As Integer) As DataSource
        Me.lMainDataSource = lMainDataSource
        Return BuildReportMainStucture(ano)
    End Function


#Region "Estrutura Principal"

    Private Function BuildReportMainStucture(ano As Integer) As DataSource
        Me.universoEscolar = TurmaService.Get(ano)

        ' Submitted activities are removed before anything is counted, so every table and chart
        ' below counts only the activities in other states.
        Me.lMainDataSource.RemoveAll(Function(x) x.EstadoAtivade = EstadoAtivade.Submetida)
        ' Must be loaded before either generation path, because GeraVisaoGlobal and every chart
        ' method read plano.
        plano = PlanoAnualService.GetByAnoLetivo(ano)

        ' Chooses the path by year: 2018 takes the fixed-period path and 2019 or later takes the
        ' configured-momentos path.
        If (ano < 2019) Then
            GeraPorAlturaDeRealizacao(ano)
        Else
            GeraPorAlturaDeRealizacao2019(ano)
        End If


        Return DTSource
    End Function

    Private Sub GeraPorAlturaDeRealizacao(ano As Integer)
        ' A fresh object, so momentos stays an empty list on this path.
        DTSource = New DataSource

        '' 1º momento
        DTSource.momento1 = GeraMomento("1.º Período", 1, ano)

        '' 2º momento
        DTSource.momento2 = GeraMomento("2.º Período", 2, ano)

        '' 3º momento
        DTSource.momento3 = GeraMomento("3.º Período", 3, ano)

        '' Ao Longo do Ano
        DTSource.aoLongoDoAno = GeraMomento("Ao longo do ano", 0, ano)

        ' The overall table and all charts count the whole filtered list, independent of the
        ' per-period tables built above.
        DTSource.VisaoGlobal = GeraVisaoGlobal()

        DTSource.GeraGraficosTabela = GeraGraficosTabela()
        DTSource.GeraGraficos = GeraGraficos()


        DTSource.GeraGraficoCategoriaModalidadeStack = GeraGraficoCategoriaModalidadeStack()
        DTSource.GeraGraficoEstruturaAreaStack = GeraGraficoEstruturaAreaStack()
        DTSource.GeraGraficoAnoStack = GeraGraficoAnoStack()
        DTSource.GeraGraficoPublicoAlvoStack = GeraGraficoPublicoAlvoStack()

    End Sub

    ''' <summary>
    ''' Keeps activities whose first Calendarizacao answer has an ID equal to numMomento, compared
    ''' as Double. For example, numMomento 2 keeps activities answered with option ID 2, and 0 keeps
    ''' the whole-year ones. It returns a new list and leaves the shared list unchanged.
    ''' </summary>
    Private Function GetDataSource(numMomento As Integer) As List(Of Atividade)
        Return lMainDataSource.Where(
                Function(x)
                    If (CType(x.Questionario(Proposta.Calendarizacao).FirstOrDefault.ID, Double) = numMomento) Then
                        Return True
                    End If
                    Return False
                End Function).ToList


    End Function

    Private Sub GeraPorAlturaDeRealizacao2019(ano As Integer)
        ' A fresh object; on this path momento1 to momento3 stay Nothing.
        DTSource = New DataSource

        '' Momentos
        Dim lMomentos As List(Of Momento) = MomentosService.Get(ano)
        ' Only active momentos produce a table, in the order MomentosService returns them. Each
        ' one passes its Id as the momento number.
        For Each it In lMomentos

            If (it.Ativo) Then
                Dim momento As Relatorios.PAA.PAA_002Tabela.Formula = GeraMomento2019(it.Designacao, it.Id, ano)
                ' A Nothing result is skipped, so momentos can hold fewer entries than there are
                ' active momentos.
                If (momento IsNot Nothing) Then
                    DTSource.momentos.Add(momento)
                End If
            End If
        Next

        '' Ao Longo do Ano
        Dim aoLongoAno As Relatorios.PAA.PAA_002Tabela.Formula = GeraMomento2019("Ao longo do ano", 0, ano)
        If (aoLongoAno IsNot Nothing) Then
            DTSource.aoLongoDoAno = aoLongoAno
        End If

        DTSource.VisaoGlobal = GeraVisaoGlobal()

        DTSource.GeraGraficosTabela = GeraGraficosTabela()
        DTSource.GeraGraficos = GeraGraficos()


        DTSource.GeraGraficoCategoriaModalidadeStack = GeraGraficoCategoriaModalidadeStack()
        DTSource.GeraGraficoEstruturaAreaStack = GeraGraficoEstruturaAreaStack()
        DTSource.GeraGraficoAnoStack = GeraGraficoAnoStack()
        DTSource.GeraGraficoPublicoAlvoStack = GeraGraficoPublicoAlvoStack()

    End Sub

    ''' <summary>
    ''' Applies the same filter as GetDataSource: the first Calendarizacao answer ID, as a Double,
    ''' must equal numMomento.
    ''' </summary>
    Private Function GetDataSource2019(numMomento As Integer) As List(Of Atividade)
        Return lMainDataSource.Where(
                Function(x)
                    If (CType(x.Questionario(Proposta.Calendarizacao).FirstOrDefault.ID, Double) = numMomento) Then
                        Return True
                    End If
                    Return False
                End Function).ToList


    End Function

#End Region


#Region "Screen 1 - Vissão Global"

    ''' <summary>
    ''' Builds one row per modality with its activity count. The modalities come from the answer
    ''' options of the CategoriaModalidade question in the Proposta questionnaire for the plan's
    ''' year.
    ''' </summary>
    Private Function GeraVisaoGlobal() As Relatorios.PAA.PAA_002Global.Formula
        Dim formula As New Relatorios.PAA.PAA_002Global.Formula
        formula.tabela = New List(Of Relatorios.PAA.PAA_002Global.LinhaTabela)
        '' modalidades
        Dim lQuestionarios As List(Of Questionario) = QuestionarioService.Get(Me.plano.AnoLetivo)
        ' Requires the year's questionnaires to include Proposta with a CategoriaModalidade
        ' question, because the results of both Find calls are used directly.
        Dim lPerguntas = lQuestionarios.Find(Function(x) x.ID = Proposta.ID).Perguntas
        Dim lModalidades = lPerguntas.Find(Function(x) x.ID = Proposta.CategoriaModalidade).OpcoesDeResposta
        For Each modalidade In Utils.GetModalidades(lModalidades)

            ' Counts activities whose CategoriaModalidade equals the option's Valor exactly.
            Dim nrAtividades As Integer = Me.lMainDataSource.Where(
                        Function(x)
                            If x.CategoriaModalidade = modalidade.Valor Then Return True
                            Return False
                        End Function).Count


            ' Modalities with no activities get no row. For example, options with counts 4, 0 and
            ' 2 give two rows, kept in the order GetModalidades returns.
            If nrAtividades <> 0 Then
                formula.tabela.Add(
                        New Relatorios.PAA.PAA_002Global.LinhaTabela With {
                            .categoriaModalidade = modalidade.Valor,
                            .nrAtividades = nrAtividades
                        }
                    )
            End If
        Next
        Return formula
    End Function


#End Region

#Region "Gráficos Balcão 2"
    ''' <summary>
    ''' Groups the calendarização column chart and the público-alvo pie chart into one formula
    ''' object.
    ''' </summary>
    Private Function GeraGraficos() As Relatorios.PAA.PAA_002Graficos.formula
        Dim formula As New Relatorios.PAA.PAA_002Graficos.formula

        ' calendarizacao
        formula.graficoCalendarizacao = GeraGraficoCalendarizacao()

        ' publico alvo
        formula.graficoCircularPublicoAlvo = GeraGraficoPublicoAlvo()

        Return formula
    End Function

    ''' <summary>
    ''' Groups the estrutura, objetivos and ano de escolaridade charts into one formula object.
    ''' </summary>
    Private Function GeraGraficosTabela() As Relatorios.PAA.PAA_002TabelaEstatistica.formula
        Dim formula As New Relatorios.PAA.PAA_002TabelaEstatistica.formula

        ' estrutura da area
        formula.graficoEstruturaArea = GeraGraficoEstruturaArea()

        ' objetivos pe
        formula.graficoObjectivoPE = GeraGraficoObjPE()

        '' Ano
        formula.graficoAnoEscolaridade = GeraGraficoAnoEscolaridade()

        Return formula
    End Function

    ''' <summary>
    ''' Builds single-column counts per público-alvo answer. The field name and the series name both
    ''' use the shortened name from ImpressoesHelper, and only the first DicValues entry is used as
    ''' the total.
    ''' </summary>
    Private Function GeraGraficoPublicoAlvo() As List(Of Relatorios.PAA.PAA_002Graficos.Dados)
        Dim lDados As New List(Of Relatorios.PAA.PAA_002Graficos.Dados)

        Dim lInfoGrafico = GraficosService.GetSingleColumnData(
                   New Grafico(TipoGraficoTabela.Leandro_01) With {
                        .Opcao1 = Proposta.PublicoAlvo,
                        .Tipologia = TipoGrafico.Circular
                    },
                   Me.lMainDataSource,
                   Me.plano.Objetivos)
        For Each it In lInfoGrafico
            lDados.Add(
                        New Relatorios.PAA.PAA_002Graficos.Dados With {
                            .FieldName = ImpressoesHelper.GetMiminalNameForPublicoAlvo(it.FieldName),
                            .SerieName = ImpressoesHelper.GetMiminalNameForPublicoAlvo(it.FieldName),
                            .TotalField = it.DicValues.First.Value
                        }
                    )
        Next
        Return lDados
    End Function


#Region "Gráficos Estáticos (Balcão 2)"
    ''' <summary>
    ''' Builds counts with público-alvo as series and Calendarizacao as the second option, flattened
    ''' into one row per series and dictionary key. For example, a series with entries A→3 and B→5
    ''' gives two rows, with SerieName A and B and totals 3 and 5, both labelled with the shortened
    ''' público-alvo name.
    ''' </summary>
    Private Function GeraGraficoPublicoAlvoStack() As List(Of Relatorios.PAA.PAA_002Graficos_BarrasStackadas.Dados)
        Dim lDados As New List(Of Relatorios.PAA.PAA_002Graficos_BarrasStackadas.Dados)


        Dim lInfoGrafico = GraficosService.GetMultiColumnData(
            New Grafico(TipoGraficoTabela.Leandro_01) With {
                .Opcao1 = Proposta.PublicoAlvo,
                 .Opcao2 = Proposta.Calendarizacao,
                .Tipologia = TipoGrafico.ColunasLadoALado
            },
            Me.lMainDataSource,
            Me.plano.Objetivos)

        For Each it In lInfoGrafico
            For Each it2 In it.DicValues
                ' Gives the same value for every entry of a series, because it depends only on
                ' it.SerieName.
                Dim val = ImpressoesHelper.GetMiminalNameForPublicoAlvo(it.SerieName)

                lDados.Add(
                    New Relatorios.PAA.PAA_002Graficos_BarrasStackadas.Dados With {
                        .FieldName = val,
                        .SerieName = it2.Key,
                        .TotalField = it2.Value
                    }
                )
            Next
        Next
        Return lDados
    End Function


    ''' <summary>
    ''' Flattens the data the same way, but walks the series in Level.All order and matches each
    ''' series' SerieName against the level's NomeReduzido.
    ''' </summary>
    Private Function GeraGraficoAnoStack() As List(Of Relatorios.PAA.PAA_002Graficos_BarrasStackadas.Dados)
        Dim lDados As New List(Of Relatorios.PAA.PAA_002Graficos_BarrasStackadas.Dados)

        Dim lInfoGrafico = GraficosService.GetMultiColumnData(
            New Grafico(TipoGraficoTabela.Leandro_01) With {
                .Opcao1 = Proposta.AnosDeEscolaridade,
                .Opcao2 = Proposta.Calendarizacao,
                .Tipologia = TipoGrafico.ColunasLadoALado
            },
            Me.lMainDataSource,
            Me.plano.Objetivos)

        ''Níveis de ensino
        For Each nivelEnsino In Level.All
            ' Uses only the first series with that name. Series that match no level are dropped,
            ' and levels without data are skipped.
            Dim it = lInfoGrafico.FirstOrDefault(Function(x) x.SerieName = nivelEnsino.NomeReduzido)
            If it Is Nothing Then Continue For

            For Each it2 In it.DicValues
                lDados.Add(
                    New Relatorios.PAA.PAA_002Graficos_BarrasStackadas.Dados With {
                        .FieldName = it.SerieName,
                        .SerieName = it2.Key,
                        .TotalField = it2.Value
                    }
                )
            Next
        Next
        Return lDados
    End Function


    ''' <summary>
    ''' Flattens estrutura by calendarização in the order GraficosService returns the series, with
    ''' no filtering or sorting.
    ''' </summary>
    Private Function GeraGraficoEstruturaAreaStack() As List(Of Relatorios.PAA.PAA_002Graficos_BarrasStackadas.Dados)
        Dim lDados As New List(Of Relatorios.PAA.PAA_002Graficos_BarrasStackadas.Dados)
        Dim lInfoGrafico = GraficosService.GetMultiColumnData(
            New Grafico(TipoGraficoTabela.Leandro_01) With {
                .Opcao1 = Proposta.Estrutura,
                .Opcao2 = Proposta.Calendarizacao,
                .Tipologia = TipoGrafico.ColunasLadoALado
            },
            Me.lMainDataSource,
            Me.plano.Objetivos)

        For Each it In lInfoGrafico
            For Each it2 In it.DicValues
                lDados.Add(
                    New Relatorios.PAA.PAA_002Graficos_BarrasStackadas.Dados With {
                        .FieldName = it.SerieName,
                        .SerieName = it2.Key,
                        .TotalField = it2.Value
                    }
                )
            Next

        Next
        Return lDados
    End Function


    ''' <summary>
    ''' Flattens categoria/modalidade by calendarização the same way, one row per series and
    ''' dictionary key, in the order the service returns them.
    ''' </summary>
    Private Function GeraGraficoCategoriaModalidadeStack() As List(Of Relatorios.PAA.PAA_002Graficos_BarrasStackadas.Dados)
        Dim lDados As New List(Of Relatorios.PAA.PAA_002Graficos_BarrasStackadas.Dados)
        Dim lInfoGrafico = GraficosService.GetMultiColumnData(
            New Grafico(TipoGraficoTabela.Leandro_01) With {
                .Opcao1 = Proposta.CategoriaModalidade,
                .Opcao2 = Proposta.Calendarizacao,
                .Tipologia = TipoGrafico.ColunasLadoALado
            },
            Me.lMainDataSource,
            Me.plano.Objetivos)

        For Each it In lInfoGrafico
            For Each it2 In it.DicValues
                lDados.Add(
                    New Relatorios.PAA.PAA_002Graficos_BarrasStackadas.Dados With {
                        .FieldName = it.SerieName,
                        .SerieName = it2.Key,
                        .TotalField = it2.Value
                    }
                )
            Next

        Next
        Return lDados
    End Function

#End Region

#End Region

#Region "Gráficos Tabela (Slide 19)"

#Region "Gráficos"
    ''' <summary>
    ''' Takes one total per education level in Level.All order. It matches the entry's FieldName,
    ''' not SerieName as GeraGraficoAnoStack does, against NomeReduzido, and converts the first
    ''' DicValues value to Decimal.
    ''' </summary>
    Private Function GeraGraficoAnoEscolaridade() As List(Of Relatorios.PAA.PAA_002TabelaEstatistica.Dados)
        Dim lDados As New List(Of Relatorios.PAA.PAA_002TabelaEstatistica.Dados)
        ' Ano
        Dim lInfoGrafico = GraficosService.GetSingleColumnData(
                    New Grafico(TipoGraficoTabela.Leandro_01) With {
                        .Opcao1 = Proposta.AnosDeEscolaridade,
                        .Tipologia = TipoGrafico.ColunasLadoALado
                    },
                    Me.lMainDataSource,
                    Me.plano.Objetivos
                )
        ''Níveis de ensino
        For Each nivelEnsino In Level.All
            Dim it = lInfoGrafico.FirstOrDefault(Function(x) x.FieldName = nivelEnsino.NomeReduzido)
            If it Is Nothing Then Continue For

            lDados.Add(
                    New Relatorios.PAA.PAA_002TabelaEstatistica.Dados With {
                        .FieldName = it.FieldName,
                        .SerieName = "",
                        .TotalField = CType(it.DicValues.First.Value, Decimal)
                    }
                )
        Next

        Return lDados
    End Function

    ''' <summary>
    ''' Makes one bar per calendarização entry, all under the same fixed series name, so the chart
    ''' has a single series.
    ''' </summary>
    Private Function GeraGraficoCalendarizacao() As List(Of Relatorios.PAA.PAA_002Graficos.Dados)
        Dim lDados As New List(Of Relatorios.PAA.PAA_002Graficos.Dados)
        ' calendarizacao
        Dim lInfoGrafico = GraficosService.GetSingleColumnData(
                    New Grafico(TipoGraficoTabela.Leandro_01) With {
                        .Opcao1 = Proposta.Calendarizacao,
                        .Tipologia = TipoGrafico.ColunasLadoALado
                    },
                   Me.lMainDataSource,
                   Me.plano.Objetivos
               )

        For Each it In lInfoGrafico

            lDados.Add(
                        New Relatorios.PAA.PAA_002Graficos.Dados With {
                            .FieldName = it.FieldName,
                            .SerieName = "Calendariazacao",
                            .TotalField = it.DicValues.First.Value
                        }
                    )
        Next

        Return lDados
    End Function

    ''' <summary>
    ''' Replaces each objective label with the plan objective's description where one can be
    ''' matched.
    ''' </summary>
    Private Function GeraGraficoObjPE() As List(Of Relatorios.PAA.PAA_002TabelaEstatistica.Dados)
        Dim lDados As New List(Of Relatorios.PAA.PAA_002TabelaEstatistica.Dados)
        ' objetivos pe
        Dim lInfoGrafico = GraficosService.GetSingleColumnData(
                    New Grafico(TipoGraficoTabela.Leandro_01) With {
                        .Opcao1 = Proposta.ObjetivosProjEdu,
                        .Tipologia = TipoGrafico.Circular
                    },
                    Me.lMainDataSource,
                    Me.plano.Objetivos
                )

        For Each it In lInfoGrafico
            ' Looks up the objective by Sigla first, then by Descricao, and keeps the first match.
            ' A field equal to an objective's Sigla is shown with that objective's Descricao; a
            ' field with no match keeps the text the service returned.
            Dim objetivo As ObjetivoPlanoAnual = plano.Objetivos.Find(Function(x) x.Sigla = it.FieldName)
            If objetivo Is Nothing Then objetivo = plano.Objetivos.Find(Function(x) x.Descricao = it.FieldName)
            Dim FieldName As String = it.FieldName
            If objetivo IsNot Nothing Then FieldName = objetivo.Descricao
            lDados.Add(
                        New Relatorios.PAA.PAA_002TabelaEstatistica.Dados With {
                            .FieldName = FieldName,
                            .SerieName = "",
                            .TotalField = it.DicValues.First.Value
                        }
                    )
        Next
        Return lDados
    End Function

    ''' <summary>
    ''' Labels each row with the series name and sorts the rows by it, unlike the other
    ''' single-column charts, which use FieldName.
    ''' </summary>
    Private Function GeraGraficoEstruturaArea() As List(Of Relatorios.PAA.PAA_002TabelaEstatistica.Dados)
        Dim lDados As New List(Of Relatorios.PAA.PAA_002TabelaEstatistica.Dados)
        Dim lInfoGrafico = GraficosService.GetSingleColumnData(
                    New Grafico(TipoGraficoTabela.Leandro_01) With {
                        .Opcao1 = Proposta.Estrutura,
                        .Tipologia = TipoGrafico.ColunasLadoALado
                    },
                    Me.lMainDataSource,
                    Me.plano.Objetivos
                )

        For Each it In lInfoGrafico.OrderBy(Function(x) x.SerieName)

            lDados.Add(
                        New Relatorios.PAA.PAA_002TabelaEstatistica.Dados With {
                            .FieldName = it.SerieName,
                            .SerieName = "",
                            .TotalField = it.DicValues.First.Value
                        }
                    )
        Next
        Return lDados
    End Function
#End Region


#End Region

End Class
