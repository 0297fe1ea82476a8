' The pages of the evaluation of the annual plan.
Namespace PAA

    ''' <summary>Two charts compared with the same terms of earlier years: by moment and by target public.</summary>
    Public Class PAA_003Grafico_ComparacaoComPeriodosHomologos
        Inherits Report

        ''' <summary>
        ''' Nothing until SetFormula is called. Linhas dereferences it, so the same call order as on
        ''' the plan pages applies.
        ''' </summary>
        Private f As Formula

        Public Sub New(Optional paisagem As Boolean = False)
            Landscape = paisagem
        End Sub

        ''' <summary>
        ''' Titulo heads the page. Each subtitle becomes the title row of one chart through Serie.
        ''' </summary>
        Public Class Formula
            Public Property Titulo As String
            Public Property SubTituloPrimeiroGrafico As String
            Public Property SubTituloSegundoGrafico As String
            Public Property graficoPorMomentoRealizacao As New List(Of Dados)
            Public Property graficoPublicoAlvo As New List(Of Dados)
            Public Property ObservacoesGraficoPorMomentoRealizacao As String
            Public Property ObservacoesGraficoPublicoAlvo As String
        End Class

        Public Class Dados
            Inherits DadosGrafico
        End Class

        Public Sub SetFormula(formula As Formula)
            f = formula
        End Sub

        Public Overrides Function Linhas() As List(Of String())
            ' The rows run Titulo, then the moment chart (subtitle, values, observations), then
            ' the target-public chart built the same way.
            Dim l As New List(Of String()) From {New String() {f.Titulo}}
            Serie(l, f.SubTituloPrimeiroGrafico, f.graficoPorMomentoRealizacao)
            l.Add({f.ObservacoesGraficoPorMomentoRealizacao})
            Serie(l, f.SubTituloSegundoGrafico, f.graficoPublicoAlvo)
            l.Add({f.ObservacoesGraficoPublicoAlvo})
            Return l
        End Function

    End Class

    ''' <summary>The activities done and not done: overall and by moment.</summary>
    Public Class PAA_003Grafico_GlobalPorMomentoRealizacao
        Inherits Report

        Private f As Formula

        Public Sub New(Optional paisagem As Boolean = False)
            Landscape = paisagem
        End Sub

        Public Class Formula
            Public Property SubTituloPrimeiroGrafico As String
            Public Property SubTituloSegundoGrafico As String
            Public Property graficoCircularGlobal As New List(Of Dados)
            Public Property graficoPorMomentoRealizacao As New List(Of Dados)
            Public Property ObservacoesGraficoCircularGlobal As String
            Public Property ObservacoesGraficoPorMomentoRealizacao As String
        End Class

        Public Class Dados
            Inherits DadosGrafico
        End Class

        Public Sub SetFormula(formula As Formula)
            f = formula
        End Sub

        Public Overrides Function Linhas() As List(Of String())
            Dim l As New List(Of String())
            ' There is no page title here. The first row is the subtitle of the first chart,
            ' followed by its values and its observations, then the second chart.
            Serie(l, f.SubTituloPrimeiroGrafico, f.graficoCircularGlobal)
            l.Add({f.ObservacoesGraficoCircularGlobal})
            Serie(l, f.SubTituloSegundoGrafico, f.graficoPorMomentoRealizacao)
            l.Add({f.ObservacoesGraficoPorMomentoRealizacao})
            Return l
        End Function

    End Class

    ''' <summary>A pie chart of the planned activities under its title and subtitle.</summary>
    Public Class PAA_003Graficos_AtividadesPrevistas
        Inherits Report

        Private f As Formula

        Public Sub New(Optional paisagem As Boolean = False)
            Landscape = paisagem
        End Sub

        Public Class Formula
            Public Property Titulo As String
            Public Property SubTitulo As String
            Public Property Observacoes As String
            Public Property graficoCircularAtividadesPrevistas As New List(Of Dados)
        End Class

        Public Class Dados
            Inherits DadosGrafico
        End Class

        Public Sub SetFormula(formula As Formula)
            f = formula
        End Sub

        Public Overrides Function Linhas() As List(Of String())
            Dim l As New List(Of String()) From {New String() {f.Titulo}}
            ' The rows run Titulo, then SubTitulo as the chart's title row, one row per value,
            ' then Observacoes.
            Serie(l, f.SubTitulo, f.graficoCircularAtividadesPrevistas)
            l.Add({f.Observacoes})
            Return l
        End Function

    End Class

    ''' <summary>A bar chart of the planned activities of each school year.</summary>
    Public Class PAA_003Graficos_PeriodosHomologosBarras
        Inherits Report

        Private f As Formula

        Public Sub New(Optional paisagem As Boolean = False)
            Landscape = paisagem
        End Sub

        Public Class Formula
            Public Property Titulo As String
            Public Property Observacoes As String
            Public Property graficoAtividadesPrevistas As New List(Of Dados)
        End Class

        Public Class Dados
            Inherits DadosGrafico
        End Class

        Public Sub SetFormula(formula As Formula)
            f = formula
        End Sub

        Public Overrides Function Linhas() As List(Of String())
            Dim l As New List(Of String())
            ' Titulo is the chart's own title row from Serie. No separate page title comes before
            ' it.
            Serie(l, f.Titulo, f.graficoAtividadesPrevistas)
            l.Add({f.Observacoes})
            Return l
        End Function

    End Class

    ''' <summary>A vertical bar chart of the planned activities of each school year: the same data as the bars.</summary>
    Public Class PAA_003Graficos_PeriodosHomologosBarrasVerticais
        Inherits PAA_003Graficos_PeriodosHomologosBarras

        ''' <summary>
        ''' This only forwards paisagem. Without the explicit MyBase.New(paisagem), the implicit
        ''' base call would take the default and always give portrait. Formula, SetFormula and
        ''' Linhas are inherited unchanged, so the rows are identical to the base class, and only
        ''' the type tells the two apart.
        ''' </summary>
        Public Sub New(Optional paisagem As Boolean = False)
            MyBase.New(paisagem)
        End Sub

    End Class

    ''' <summary>A table of the activities planned, done and not done in each row (structure/area, category, ...).</summary>
    Public Class PAA_003Tabela_EstruturaArea
        Inherits Report

        Private f As Formula

        Public Sub New(Optional paisagem As Boolean = False)
            Landscape = paisagem
        End Sub

        Public Class Formula
            Public Property Tabela As New List(Of LinhaTabela)
            ''' <summary>The header of the first column.</summary>
            Public Property TituloCol1 As String
            Public Property Observacoes As String
        End Class

        Public Class LinhaTabela
            Public Property EstruturaArea As String
            Public Property AulasPrevistas As Integer
            Public Property AulasRealizadas As Integer
            Public Property AulasNaoRealizadas As Integer
        End Class

        ''' <summary>
        ''' Plays the role that SetFormula plays on the other pages, and it must be called before
        ''' Linhas.
        ''' </summary>
        Public Sub setToReport(formula As Formula)
            f = formula
        End Sub

        Public Overrides Function Linhas() As List(Of String())
            ' There is no title row: the header comes first, with TituloCol1 naming the first
            ' column. For example, {"Matemática", 10, 8, 2} gives ["Matemática", "10", "8", "2"].
            ' The counts are printed as given, and Linhas neither sums nor checks them.
            Dim l As New List(Of String()) From {New String() {f.TituloCol1, "Previstas", "Realizadas", "Não realizadas"}}
            For Each t In f.Tabela
                l.Add({t.EstruturaArea, t.AulasPrevistas.ToString(), t.AulasRealizadas.ToString(), t.AulasNaoRealizadas.ToString()})
            Next
            ' The observations row is always last, even when Observacoes is Nothing.
            l.Add({f.Observacoes})
            Return l
        End Function

    End Class

End Namespace
