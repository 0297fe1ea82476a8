Namespace Ficheiros

    ''' <summary>A stored file (activity and plan attachments).</summary>
    <Serializable>
    Public Class Ficheiro
        Public Property ID As Integer
        Public Property Nome As String = ""
        Public Property Descricao As String = ""
        Public Property Conteudo As Byte()
    End Class

End Namespace
