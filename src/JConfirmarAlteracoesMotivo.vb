' A confirmation dialog whose save button only works once both checkboxes are ticked; Populate
' must run first to store the callback and prefill the reason, and saving closes the form and
' passes the edited reason on.
Imports System.Drawing
Imports InovarMais.Core.Web


Partial Public Class JConfirmarAlteracoesMotivo
    Inherits FormBase
    ''' <summary>
    ''' Set by Populate and invoked with the final reason text on save.
    ''' </summary>
    Private myAplicar As Action(Of String)

    Public Sub Populate(ByVal txt As String, ByVal aplicarAction As Action(Of String))
        myAplicar = aplicarAction
        txtMotivo.Message = txt
        txtMotivo.Text = txt
        ' Stays disabled until the checkbox handlers below see both boxes checked.
        btnGuardar.Enabled = False
        btnGuardar.BackColor = Color.Transparent
    End Sub


    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        If ckbLog.Checked AndAlso ckbRetroativos.Checked Then
            Me.Close()
            Me.Dispose()
            ' Passes the reason as the user edited it, which may differ from the text given to
            ' Populate.
            myAplicar.Invoke(txtMotivo.Text)
        End If

    End Sub


    Private Sub ckbRetroativos_CheckedChanged(sender As Object, e As EventArgs) Handles ckbRetroativos.CheckedChanged
        ' Same rule in both handlers: enabled only with both boxes checked, green when enabled,
        ' transparent otherwise.
        btnGuardar.Enabled = ckbLog.Checked AndAlso ckbRetroativos.Checked
        btnGuardar.BackColor = If(btnGuardar.Enabled, Color.FromArgb(75, 152, 127), Color.Transparent)

    End Sub

    Private Sub ckbLog_CheckedChanged(sender As Object, e As EventArgs) Handles ckbLog.CheckedChanged
        btnGuardar.Enabled = ckbLog.Checked AndAlso ckbRetroativos.Checked
        btnGuardar.BackColor = If(btnGuardar.Enabled, Color.FromArgb(75, 152, 127), Color.Transparent)

    End Sub
End Class
