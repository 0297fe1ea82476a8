Namespace GraficosPublicacoes

    ''' <summary>
    ''' The kinds and sizes of the publication charts. They are kept in a module so that a file
    ''' importing both chart namespaces takes the names from Graficos (Percentagens = Barras,
    ''' Quantidades = BarrasAbs, Donut = Circular there).
    ''' </summary>
    Public Module GraficosPublicacoesEnums

        Public Enum TipoGrafico
            Barras = 0
            BarrasAbs = 1
            Circular = 2
        End Enum

        Public Enum TamanhoGrafico
            Pequeno = 0
            Medio = 1
            Grande = 2
        End Enum

    End Module

    ''' <summary>
    ''' A chart of the publications page, the same for every user, over the answers of one
    ''' questionnaire (QuestionarioId): Opcao1 gives the categories, Opcao2 (when not "") the series.
    ''' </summary>
    Public Class GraficoPublicacoes
        Public Property Id As Integer
        Public Property Titulo As String = ""
        Public Property QuestionarioId As String = ""
        Public Property Opcao1 As String = ""
        Public Property Opcao2 As String = ""
        Public Property Tipologia As TipoGrafico
        Public Property Tamanho As TamanhoGrafico
    End Class

End Namespace
