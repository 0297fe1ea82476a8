Namespace Objetivos

    ''' <summary>An objective of the school's educational project.</summary>
    <Serializable>
    Public Class Objetivo
        Public Property Id As Integer
        Public Property Sigla As String
        Public Property Descricao As String
    End Class

End Namespace
