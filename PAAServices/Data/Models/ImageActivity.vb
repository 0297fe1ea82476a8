Namespace Data.Models

    ''' <summary>An image attached to an activity: the uploaded file's name and bytes.</summary>
    <Serializable>
    Public Class ImageActivity
        Public Property ID As Integer
        Public Property IdActivity As Integer
        Public Property Name As String
        Public Property Image As Byte()
    End Class

End Namespace
