Partial Public Class JEmail

    Dim myEmailPicked As Action(Of String)
    ''' <summary>
    ''' emailPicked must not be Nothing, or the click throws.
    ''' </summary>
    Public Sub New(emailPicked As Action(Of String))

        ' Esta chamada é exigida pelo designer.
        InitializeComponent()

        ' Adicione qualquer inicialização após a chamada InitializeComponent().
        myEmailPicked = emailPicked


    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Me.Close()
        Me.Dispose()
        ' Passes the text as typed, even when empty.
        Me.myEmailPicked.Invoke(TextBox1.Text)
    End Sub

End Class
