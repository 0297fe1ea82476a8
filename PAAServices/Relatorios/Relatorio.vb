Namespace Relatorios

    ''' <summary>A generated report: its file name and content.</summary>
    <Serializable>
    Public Class Relatorio
        Public Property Nome As String
        Public Property Conteudo As Byte()
    End Class

End Namespace
