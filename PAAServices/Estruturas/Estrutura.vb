Namespace Estruturas

    ''' <summary>
    ''' A pedagogical structure of a school year (department, club ...): IDUtilizador is its
    ''' validator, IDUtilizadorCoordenador its coordinator; Historico the lines of its renames.
    ''' </summary>
    <Serializable>
    Public Class Estrutura
        Public Property Id As Integer
        Public Property Nome As String = ""
        Public Property AnoLetivo As Integer
        Public Property IDUtilizador As Integer
        Public Property IDUtilizadorCoordenador As Integer
        Public Property Ordem As Integer
        Public Property Historico As New List(Of String)
    End Class

End Namespace
