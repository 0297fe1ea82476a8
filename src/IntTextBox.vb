' Shows one questionnaire question as a caption and a text box checked by the float validator, and
' turns the typed text back into an answer through the EuSouUmaPergunta members. PopulateForm must
' run first, because it stores the question that every other member reads; calling them earlier
' would dereference Nothing.
Imports System.Linq

Imports Gizmox.WebGUI.Forms

Imports PAAServices
Imports PAAServices.Questionarios

Public Class IntTextBox
    Inherits UserControl
    Implements EuSouUmaPergunta

    Private p As Pergunta

    Public Sub PopulateForm(p As Pergunta, valor As List(Of PerguntaComRespostas.Resposta))
        Me.p = p
        lblLegenda.Text = p.Texto

        ' Only the first stored answer prefills the box; an empty list leaves it blank.
        Me.txtValor.Text = If(valor.Count > 0, valor.First.ValorText, "")
        Me.txtValor.Validator = TextBoxValidation.FloatValidator

        If p.RespostaObrigatoria Then
            lblLegenda.Text &= " * "
        End If

        ' Grows the control 14 pixels per extra caption line, measured 50 pixels narrower than the
        ' control: three lines add 28.
        Dim numLinhas As Integer = Utils.BuildNumLinhas(lblLegenda.Text, lblLegenda.Font, Me.Width - 50)
        If numLinhas > 1 Then Me.Height = Me.Height + (14 * (numLinhas - 1))

        btTooltip.Visible = False

        ' In Visual Basic a Nothing tooltip equals the empty string, so it also hides the help
        ' button.
        If Not p.ToolTip = "" Then
            btTooltip.Visible = True
            btTooltip.CustomTemplate = "pnlHelp"

            ExtendedToolTip1.SetToolTip(Me.lblLegenda, If(p.ToolTip, ""))
            ExtendedToolTip1.SetToolTip(Me.btTooltip, p.ToolTip)
            btTooltip.Margin = New Padding(0, 5, 5, 0)
        Else
            Me.lblLegenda.Width += 15
        End If

        Me.txtValor.ReadOnly = (Not p.IDAssociacao Is Nothing) AndAlso (Not p.IDAssociacao = "")
    End Sub

    Public Function Reposta() As PerguntaComRespostas Implements EuSouUmaPergunta.Reposta
        ' A hidden control reports the question with no answers, so its text is not submitted.
        If Not Me.Visible Then
            Return New PerguntaComRespostas With {
                .Pergunta = Me.p.ID,
                .Respostas = New List(Of PerguntaComRespostas.Resposta)
            }
        End If

        Return New PerguntaComRespostas With {
            .Pergunta = p.ID,
            .Respostas = {New PerguntaComRespostas.Resposta With {
                .ID = p.ID,
                .ValorText = txtValor.Text
            }}.ToList()
        }
    End Function
    Public Function RespostaInvalida() As Boolean Implements EuSouUmaPergunta.RespostaInvalida
        ' Whitespace-only text fails only when an answer is required.
        Return p.RespostaObrigatoria AndAlso txtValor.Text.Trim = ""
    End Function

    Public Function Pergunta() As String Implements EuSouUmaPergunta.Pergunta
        Return p.Texto
    End Function

    Public Function SouSoDeLeitura() As Boolean Implements EuSouUmaPergunta.SouSoDeLeitura
        Return (Not p.IDAssociacao Is Nothing) AndAlso (Not p.IDAssociacao = "")
    End Function

    Public Function RespostaNula() As Boolean Implements EuSouUmaPergunta.RespostaNula
        Return False
    End Function
End Class
