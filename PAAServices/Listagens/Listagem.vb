Namespace Listagens

    ''' <summary>A listing: its title and lines.</summary>
    <Serializable>
    Public Class Listagem
        Public Property Titulo As String
        Public Property Linhas As New List(Of String)
    End Class

End Namespace
