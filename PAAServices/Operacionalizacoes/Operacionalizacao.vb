Namespace Operacionalizacoes

    ''' <summary>How an objective is put into practice.</summary>
    <Serializable>
    Public Class Operacionalizacao
        Public Property Id As Integer
        Public Property Descricao As String
    End Class

End Namespace
