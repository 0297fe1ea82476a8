' The pages of the annual plan (Plano Anual de Atividades).
Namespace PAA

    ''' <summary>The cover: the plan's title, the school and the term.</summary>
    Public Class PAA_002
        Inherits Report

        ''' <summary>
        ''' Nothing until SetFormula is called. Linhas reads it with no check, so SetFormula must
        ''' come before Linhas or a NullReferenceException follows. The same holds for every page in
        ''' this file.
        ''' </summary>
        Private f As Formula

        ''' <summary>
        ''' Landscape comes from Report. Leaving paisagem out keeps it False. Every page below sets
        ''' it the same way.
        ''' </summary>
        Public Sub New(Optional paisagem As Boolean = False)
            Landscape = paisagem
        End Sub

        ''' <summary>
        ''' Only the three text fields become rows. Logo is held here, but Linhas never reads it.
        ''' </summary>
        Public Class Formula
            Public Property Titulo As String
            Public Property NomeEscolaAgrupamento As String
            Public Property Periodo As String
            Public Property Logo As Image
        End Class

        Public Sub SetFormula(formula As Formula)
            f = formula
        End Sub

        Public Overrides Function Linhas() As List(Of String())
            ' Three one-cell rows in a fixed order: title, school or group name, term. A field
            ' left as Nothing still gets its row, with a Nothing cell.
            Return New List(Of String()) From {New String() {f.Titulo}, New String() {f.NomeEscolaAgrupamento}, New String() {f.Periodo}}
        End Function

    End Class

    ''' <summary>A page of text under a title.</summary>
    Public Class PAA_002PerTexto
        Inherits Report

        Private f As Formula

        Public Sub New(Optional paisagem As Boolean = False)
            Landscape = paisagem
        End Sub

        Public Class Formula
            Public Property Titulo As String
            Public Property texto As String
        End Class

        Public Sub SetFormula(formula As Formula)
            f = formula
        End Sub

        Public Overrides Function Linhas() As List(Of String())
            ' Two one-cell rows. The whole texto stays a single cell, however long it is.
            Return New List(Of String()) From {New String() {f.Titulo}, New String() {f.texto}}
        End Function

    End Class

    ''' <summary>The table of the activities of one moment, under its title.</summary>
    Public Class PAA_002Tabela
        Inherits Report

        Private f As Formula

        ''' <summary>
        ''' GeraTabela in GeneratePAA builds this page with paisagem True.
        ''' </summary>
        Public Sub New(Optional paisagem As Boolean = False)
            Landscape = paisagem
        End Sub

        Public Class Formula
            Public Property Titulo As String
            ''' <summary>The table's rows, the first one being its header.</summary>
            Public Property Tabela As New List(Of String())
        End Class

        Public Sub SetFormula(formula As Formula)
            f = formula
        End Sub

        Public Overrides Function Linhas() As List(Of String())
            ' The title row comes first, then the rows of f.Tabela as they stand, header first.
            ' The arrays are added by reference, not copied, so changes made to them before Linhas
            ' runs show in its result.
            Dim l As New List(Of String()) From {New String() {f.Titulo}}
            l.AddRange(f.Tabela)
            Return l
        End Function

    End Class

    ''' <summary>The overview: the number of activities of each category/modality.</summary>
    Public Class PAA_002Global
        Inherits Report

        Private f As Formula

        Public Sub New(Optional paisagem As Boolean = False)
            Landscape = paisagem
        End Sub

        Public Class Formula
            Public Property tabela As New List(Of LinhaTabela)
            Public Property Observacoes As String
        End Class

        Public Class LinhaTabela
            Public Property categoriaModalidade As String
            Public Property nrAtividades As Integer
        End Class

        Public Sub SetFormula(formula As Formula)
            f = formula
        End Sub

        Public Overrides Function Linhas() As List(Of String())
            ' The heading and the column header are fixed. For example, a tabela holding {"Visita
            ' de estudo", 12} gives the rows ["Visão global"], ["Categoria/Modalidade", "N.º de
            ' atividades"], ["Visita de estudo", "12"], [Observacoes].
            Dim l As New List(Of String()) From {New String() {"Visão global"}, New String() {"Categoria/Modalidade", "N.º de atividades"}}
            For Each t In f.tabela
                l.Add({t.categoriaModalidade, t.nrAtividades.ToString()})
            Next
            ' The observations row always closes the page, even when Observacoes is Nothing.
            l.Add({f.Observacoes})
            Return l
        End Function

    End Class

    ''' <summary>The charts of the target public and of the calendar.</summary>
    Public Class PAA_002Graficos
        Inherits Report

        Private f As Formula

        Public Sub New(Optional paisagem As Boolean = False)
            Landscape = paisagem
        End Sub

        Public Class Formula
            Public Property graficoCircularPublicoAlvo As New List(Of Dados)
            Public Property graficoCalendarizacao As New List(Of Dados)
            Public Property ObservacoesGraficoCircularPublicoAlvo As String
            Public Property ObservacoesGraficoCalendarizacao As String
        End Class

        ''' <summary>
        ''' Adds nothing to DadosGrafico. A List(Of Dados) reaches the IEnumerable(Of DadosGrafico)
        ''' parameter of Serie through covariance. The same holds for the other Dados classes.
        ''' </summary>
        Public Class Dados
            Inherits DadosGrafico
        End Class

        Public Sub SetFormula(formula As Formula)
            f = formula
        End Sub

        Public Overrides Function Linhas() As List(Of String())
            Dim l As New List(Of String())
            ' Serie writes the title row, then one row per value, with the series left blank when
            ' it equals the category. For example, FieldName "Alunos", SerieName "Alunos",
            ' TotalField 5 gives ["Alunos", "", "5"]. Each chart is followed by its own
            ' observations row.
            Serie(l, "Público-alvo", f.graficoCircularPublicoAlvo)
            l.Add({f.ObservacoesGraficoCircularPublicoAlvo})
            Serie(l, "Calendarização", f.graficoCalendarizacao)
            l.Add({f.ObservacoesGraficoCalendarizacao})
            Return l
        End Function

    End Class

    ''' <summary>A stacked bar chart under its title and subtitle.</summary>
    Public Class PAA_002Graficos_BarrasStackadas
        Inherits Report

        Private f As Formula

        Public Sub New(Optional paisagem As Boolean = False)
            Landscape = paisagem
        End Sub

        Public Class Formula
            Public Property graficoBarrasStackadas As New List(Of Dados)
            Public Property Titulo As String
            Public Property SubTitulo As String
            Public Property Observacoes As String
        End Class

        Public Class Dados
            Inherits DadosGrafico
        End Class

        Public Sub SetFormula(formula As Formula)
            f = formula
        End Sub

        Public Overrides Function Linhas() As List(Of String())
            Dim l As New List(Of String()) From {New String() {f.Titulo}}
            ' SubTitulo becomes the title row of Serie, so the rows run Titulo, SubTitulo, one row
            ' per value, then Observacoes.
            Serie(l, f.SubTitulo, f.graficoBarrasStackadas)
            l.Add({f.Observacoes})
            Return l
        End Function

    End Class

    ''' <summary>The tables of the activities by school year, by objective of the educational project and by structure/area.</summary>
    Public Class PAA_002TabelaEstatistica
        Inherits Report

        Private f As Formula

        Public Sub New(Optional paisagem As Boolean = False)
            Landscape = paisagem
        End Sub

        Public Class Formula
            Public Property graficoAnoEscolaridade As New List(Of Dados)
            Public Property graficoObjectivoPE As New List(Of Dados)
            Public Property graficoEstruturaArea As New List(Of Dados)
            Public Property ObservacoesAnoEscolaridade As String
            Public Property ObservacoesObjetivos As String
            Public Property ObservacoesEstruturas As String
        End Class

        Public Class Dados
            Inherits DadosGrafico
        End Class

        Public Sub SetFormula(formula As Formula)
            f = formula
        End Sub

        Public Overrides Function Linhas() As List(Of String())
            Dim l As New List(Of String())
            ' Three charts in this fixed order, each made of a title row, its value rows and then
            ' its observations row.
            Serie(l, "Ano de escolaridade", f.graficoAnoEscolaridade)
            l.Add({f.ObservacoesAnoEscolaridade})
            Serie(l, "Objetivos do Projeto Educativo", f.graficoObjectivoPE)
            l.Add({f.ObservacoesObjetivos})
            Serie(l, "Estrutura/Área", f.graficoEstruturaArea)
            l.Add({f.ObservacoesEstruturas})
            Return l
        End Function

    End Class

End Namespace
