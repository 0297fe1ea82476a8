Namespace Graficos

    ''' <summary>
    ''' A chart a user keeps on one of the analysis screens. Opcao1 is the question (analysis column)
    ''' whose answers make the categories; Opcao2, when not "", the second question that splits each
    ''' category into series.
    ''' </summary>
    Public Class Grafico
        Public Property Id As Integer
        Public Property IdUtilizador As Integer
        Public Property Titulo As String = ""
        Public Property Origem As OrigemGrafico
        Public Property Tipologia As TipoGrafico
        Public Property Tamanho As TamanhoGrafico
        Public Property Opcao1 As String = ""
        Public Property Opcao2 As String = ""

        Public Sub New()
        End Sub

        ''' <summary>A new chart of the user idUtilizador (0 for the charts the reports build and drop).</summary>
        Public Sub New(idUtilizador As Integer)
            Me.IdUtilizador = idUtilizador
        End Sub
    End Class

    ''' <summary>
    ''' One category of a chart: SerieName is its label (FieldName the same), DicValues its values by
    ''' series (one entry for a single-column chart).
    ''' </summary>
    Public Class InfoGrafico
        Public Property SerieName As String
        Public Property FieldName As String
        Public Property DicValues As New Dictionary(Of String, Double)
    End Class

End Namespace
