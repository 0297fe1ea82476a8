Namespace Users

    ''' <summary>A login of the user store.</summary>
    <Serializable>
    Public Class User
        Public Property Id As Integer
        Public Property Login As String
    End Class

End Namespace
