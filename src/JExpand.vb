''' <summary>
''' Points AspPageBox1 at the given URL, then calls Update so it shows that page.
''' </summary>
Public Class JExpand
    Inherits InovarMais.Core.Web.FormBase

    Public Sub Populate(url As String)
        AspPageBox1.Path = url
        AspPageBox1.Update()
    End Sub


End Class
