Namespace PAAComum

    ''' <summary>A named setting shared by the plan's screens.</summary>
    <Serializable>
    Public Class Parametro
        Public Property Nome As String
        Public Property Valor As String
    End Class

End Namespace
