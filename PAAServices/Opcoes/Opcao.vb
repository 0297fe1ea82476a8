Namespace Opcoes

    ''' <summary>An option offered to choose from.</summary>
    <Serializable>
    Public Class Opcao
        Public Property Id As Integer
        Public Property Valor As String
    End Class

End Namespace
