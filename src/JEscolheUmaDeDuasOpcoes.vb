' Shows a title, a message and two clickable choices. Clicking a choice closes the form, raises
' the matching event, then disposes the form and detaches every subscriber. Closing the form any
' other way disposes and detaches without raising either event.
Partial Public Class JEscolheUmaDeDuasOpcoes

    Public Event OpcaoUm()
    Public Event OpcaoDois()

    Public Sub PopulateForm(ByVal titulo As String, ByVal mensagem As String, ByVal opcaoum As String, ByVal opcaodois As String)
        Me.Text = titulo.ToUpper
        lblmsg.Text = mensagem
        lblopcaoum.Text = opcaoum
        lblopcaodois.Text = opcaodois
    End Sub

    Private Sub lblopcaoum_Click(sender As Object, e As EventArgs) Handles lblopcaoum.Click
        ' The closing handler is unhooked first so that Close does not dispose the form and drop
        ' the subscribers before the event below is raised.
        RemoveHandler FormClosing, AddressOf JEscolheUmaDeDuasOpcoes_FormClosing

        Me.Close()
        RaiseEvent OpcaoUm()
        Me.Dispose()
        DisposeHandlers()
    End Sub

    Private Sub lblopcaodois_Click(sender As Object, e As EventArgs) Handles lblopcaodois.Click
        RemoveHandler FormClosing, AddressOf JEscolheUmaDeDuasOpcoes_FormClosing

        Me.Close()
        RaiseEvent OpcaoDois()
        Me.Dispose()
        DisposeHandlers()
    End Sub

    Private Sub JEscolheUmaDeDuasOpcoes_FormClosing(sender As Object, e As Gizmox.WebGUI.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
        DisposeHandlers()
    End Sub

    ''' <summary>
    ''' Removes each delegate from the event backing fields so that no subscriber stays attached to
    ''' the disposed form.
    ''' </summary>
    Private Sub DisposeHandlers()
        If OpcaoUmEvent IsNot Nothing Then
            For Each d In OpcaoUmEvent.GetInvocationList()
                RemoveHandler OpcaoUm, d
            Next
        End If
        If OpcaoDoisEvent IsNot Nothing Then
            For Each d In OpcaoDoisEvent.GetInvocationList()
                RemoveHandler OpcaoDois, d
            Next
        End If

    End Sub

End Class
