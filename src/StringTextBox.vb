' Shows one questionnaire question as a caption and free-text box and builds the answer from
' whatever the box holds. PopulateForm must run first, since it stores the question every other
' member reads. Stored text containing characters TextValidator rejects is never shown; a
' placeholder message styled with the ErrorText template appears instead, and RespostaInvalida
' flags text with such characters.
Imports System.Linq

Imports Gizmox.WebGUI.Forms

Imports PAAServices
Imports PAAServices.Questionarios

Public Class StringTextBox
    Inherits UserControl
    Implements EuSouUmaPergunta

    Private p As Pergunta

    Public Sub PopulateForm(p As Pergunta, valor As List(Of PerguntaComRespostas.Resposta))
        Me.p = p
        lblLegenda.Text = p.Texto

        Me.txtValor.Text = ""
        If valor.Count > 0 Then

            ' Only the first stored answer is considered; an empty list leaves the box blank.
            If TextValidator.ContainsInvalidCharacters(valor.First.ValorText) Then
                Me.txtValor.Text = "<Conteúdo impossível de apresentar (por exemplo, por conter caracteres, formatações ou símbolos  não representáveis).>"

                Me.txtValor.CustomTemplate = "ErrorText"
            Else
                Me.txtValor.Text = valor.First.ValorText
            End If

        End If

        If p.RespostaObrigatoria Then
            lblLegenda.Text += " * "
        End If

        ' Each caption line beyond the first adds 14 pixels of height; two lines add 14.
        Dim numLinhas As Integer = Utils.BuildNumLinhas(lblLegenda.Text, lblLegenda.Font, Me.Width - 50)
        If numLinhas > 1 Then Me.Height = Me.Height + (14 * (numLinhas - 1))

        btTooltip.Visible = False

        If Not p.ToolTip = "" Then
            btTooltip.Visible = True
            btTooltip.CustomTemplate = "pnlHelp"

            ExtendedToolTip1.SetToolTip(Me.lblLegenda, If(p.ToolTip, ""))
            ExtendedToolTip1.SetToolTip(Me.btTooltip, p.ToolTip)
            btTooltip.Margin = New Padding(0, 5, 5, 0)
        Else
            ' Without the help button the caption takes 15 extra pixels of width.
            Me.lblLegenda.Width += 15
        End If

        ' A non-empty IDAssociacao locks the box, the same test SouSoDeLeitura reports.
        Me.txtValor.ReadOnly = (Not p.IDAssociacao Is Nothing) AndAlso (Not p.IDAssociacao = "")
    End Sub

    Public Function Reposta() As PerguntaComRespostas Implements EuSouUmaPergunta.Reposta
        ' Hidden controls return an empty answer list instead of their text.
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
        ' Invalid characters fail even for optional questions, before the required-and-blank
        ' check.
        If TextValidator.ContainsInvalidCharacters(txtValor.Text) Then
            Return True
        End If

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
