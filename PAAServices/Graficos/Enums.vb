Namespace Graficos

    ''' <summary>
    ''' Kind of chart. The names are the vocabularies of the different callers: the chart dialog
    ''' saves BarrasPercentagem/BarrasAbsolutas/Circular, the chart tile tests Percentagem/Barras/Donut,
    ''' the publication tile tests Percentagens/Quantidades/Donut (against the values of
    ''' GraficosPublicacoes.TipoGrafico), the reports pass the others. Only the percentage kind
    ''' gives percentages; every other kind gives counts.
    ''' </summary>
    Public Enum TipoGrafico
        BarrasPercentagem = 0
        Percentagem = 0
        Percentagens = 0
        BarrasAbsolutas = 1
        Barras = 1
        Quantidades = 1
        Circular = 2
        Donut = 2
        grafico_Circular = 2
        SingleColumn = 3
        MultiColumn = 4
        ColunasLadoALado = 5
        grafico_columnStacked = 6
    End Enum

    ''' <summary>Tile size: 250, 500 or 750 pixels wide.</summary>
    Public Enum TamanhoGrafico
        Pequeno = 0
        Medio = 1
        Grande = 2
    End Enum

    ''' <summary>
    ''' The data a chart is drawn from. Each screen names its origin in its own words: the proposals
    ''' screen (Propostas) charts the proposals list, the self-evaluation screen (UsersControl) the
    ''' evaluated activities, the participants' screen (AvaliacaoParticipantes) the participants'
    ''' answers; the chart dialog picks the questions by the AutoAvaliacao/Heteroavaliacao/
    ''' HeteroavaliacaoInterna names of the same three. The numeric value starts the charts' session
    ''' keys ("4#..." for the publication charts).
    ''' </summary>
    Public Enum OrigemGrafico
        AtividadesPropostas = 1
        Propostas = 1
        AutoAvaliacao = 1
        AtividadesAvaliadasEAprovadas = 2
        UsersControl = 2
        Heteroavaliacao = 2
        ParticipacaoAtividades = 3
        AvaliacaoParticipantes = 3
        HeteroavaliacaoInterna = 3
        Publicacoes = 4
    End Enum

    ''' <summary>Layout of the report charts built on the fly; New Grafico(Leandro_01) is New Grafico(0).</summary>
    Public Enum TipoGraficoTabela
        Leandro_01 = 0
    End Enum

End Namespace
