' Shows one data string in a label, hands it back as an answer, and raises an event asking the
' host to remove it.
Imports InovarMais.Core.Web
Imports PAAServices
Imports InovarMais.Core

Public Class DataCtrl
    Inherits InovarMais.Core.Web.UserControlBase

    Public Event RemoveData(ByVal data As String)


    Public Sub Populate(data As String)
        lblData.Text = data
    End Sub

    Public Sub SetRed()
        lblData.ForeColor = Drawing.Color.Red
    End Sub

    ''' <summary>
    ''' The label text is the control's only state, so the answer carries whatever Populate last
    ''' set, always with an empty ID.
    ''' </summary>
    Public Function GetAnswers() As Questionarios.PerguntaComRespostas.Resposta

        Dim R As New Questionarios.PerguntaComRespostas.Resposta
        R.ID = ""
        R.ValorText = lblData.Text

        Return R

    End Function

    Private Sub btRemover_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btRemover.Click
        RaiseEvent RemoveData(lblData.Text)
    End Sub

End Class
