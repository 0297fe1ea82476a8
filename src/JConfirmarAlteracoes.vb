''' <summary>
''' Shows warnings in a confirmation dialog; clicking save closes and disposes it, then runs the
''' stored apply action.
''' </summary>
Public Class JConfirmarAlteracoes
    Dim myAplicar As Action
    Public Sub Populate(lAvisos As List(Of String), aplicarAction As Action)
        myAplicar = aplicarAction
        If lAvisos.Count > 1 Then
            ' Extra height is 12*count-1, so three warnings add 35 pixels; one warning keeps the
            ' designed size.
            Dim addH As Integer = 12 * lAvisos.Count - 1
            lblPergunta.Height += addH
            Me.Height += addH
        End If
        lblPergunta.Text = (String.Join(Environment.NewLine, lAvisos) & Environment.NewLine & Environment.NewLine & "Confirme aceitando as condições abaixo.")
    End Sub
    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        Me.Close()
        Me.Dispose()
        myAplicar.Invoke()
    End Sub
End Class
