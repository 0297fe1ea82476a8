''' <summary>
''' Presents one questionnaire question as a drop-down list of its answer options, and implements
''' EuSouUmaPergunta so a form can read the answer, find a required answer missing, and tell whether
''' the question is read-only. PopulateForm must run first, since it stores the question and the
''' change callback that every other member reads. It fills the list from the question's options
''' behind an empty-keyed placeholder, restores a saved answer, and only then attaches the change
''' handler, so binding and preselection do not call the callback. Later selections and visibility
''' changes pass the question ID and selected key to that callback.
''' </summary>
Public Class Combo
    Implements EuSouUmaPergunta
    Private myAction As Action(Of String, String)
    Private p As PAAServices.Questionarios.Pergunta

    Public Sub PopulateForm(p As PAAServices.Questionarios.Pergunta, valor As List(Of PAAServices.Questionarios.PerguntaComRespostas.Resposta), actOnChange As Action(Of String, String))
        Me.p = p
        myAction = actOnChange
        Me.lblLegenda.Text = p.Texto
        If p.RespostaObrigatoria Then
            Me.lblLegenda.Text &= " * "
        End If
        ' Grows the control by 14 pixels for each wrapped legend line beyond the first, measured
        ' against the control width minus 50; a legend wrapping to 3 lines adds 28.
        Dim idx = Utils.BuildNumLinhas(Me.lblLegenda.Text, lblLegenda.Font, Me.Width - 50)
        If idx > 1 Then
            Me.Height += (14 * (idx - 1))
        End If
        btTooltip.Visible = False
        If p.ToolTip <> "" Then
            btTooltip.Visible = True
            btTooltip.CustomTemplate = "pnlHelp"
            Me.ExtendedToolTip1.SetToolTip(Me.lblLegenda, If(p.ToolTip, ""))
            Me.ExtendedToolTip1.SetToolTip(Me.btTooltip, p.ToolTip)
            btTooltip.Margin = New Gizmox.WebGUI.Forms.Padding(0, 5, 5, 0)
        Else
            Me.lblLegenda.Width += 15
        End If
        RemoveHandler cbxDados.SelectedValueChanged, AddressOf cbxDados_SelectedValueChanged
        Dim dataTable = New DataTable
        dataTable.SetStructure(Of String, String)
        ' Placeholder row with an empty key: choosing it makes Reposta return ID "0" with empty
        ' text, and makes a required question invalid.
        dataTable.Rows.Add("", "<Selecionar>")
        For Each item In p.OpcoesDeResposta
            dataTable.Rows.Add(item.ID, item.Valor)
        Next
        cbxDados.SetDataSource(dataTable, "Key", "Value")
        If valor.Count > 0 Then
            cbxDados.SelectedValue = valor.First.ID
        End If
        ' A question with an association ID is shown but cannot be changed, matching
        ' SouSoDeLeitura.
        cbxDados.Enabled = p.IDAssociacao = ""
        AddHandler cbxDados.SelectedValueChanged, AddressOf cbxDados_SelectedValueChanged
    End Sub

    Public Function Reposta() As PAAServices.Questionarios.PerguntaComRespostas Implements EuSouUmaPergunta.Reposta
        Dim Tag As String = "0"
        Dim txt As String = ""

        If cbxDados.SelectedValue IsNot Nothing AndAlso cbxDados.SelectedValue <> "" Then
            Tag = cbxDados.SelectedValue.ToString
        End If
        If cbxDados.SelectedValue IsNot Nothing AndAlso cbxDados.SelectedValue <> "" Then
            txt = Me.cbxDados.GetItemText(Me.cbxDados.SelectedItem)
        End If

        Return New PAAServices.Questionarios.PerguntaComRespostas() With {
            .Pergunta = Me.p.ID,
            .Respostas = {New PAAServices.Questionarios.PerguntaComRespostas.Resposta() With {
                .ID = Tag,
                .ValorText = txt
            }}.ToList
        }
    End Function

    Public Function RespostaInvalida() As Boolean Implements EuSouUmaPergunta.RespostaInvalida
        Return (Me.p.RespostaObrigatoria AndAlso cbxDados.SelectedValue Is Nothing) OrElse (Me.p.RespostaObrigatoria AndAlso cbxDados.SelectedValue = "")
    End Function

    Public Function Pergunta() As String Implements EuSouUmaPergunta.Pergunta
        Return p.Texto
    End Function

    Public Function SouSoDeLeitura() As Boolean Implements EuSouUmaPergunta.SouSoDeLeitura
        Return p.IDAssociacao IsNot Nothing AndAlso p.IDAssociacao <> ""
    End Function

    Public Function RespostaNula() As Boolean Implements EuSouUmaPergunta.RespostaNula
        Return cbxDados.SelectedValue Is Nothing
    End Function

    Private Sub cbxDados_SelectedValueChanged(sender As Object, e As EventArgs)
        If cbxDados.SelectedValue IsNot Nothing Then
            Dim x As String = cbxDados.SelectedValue
            myAction(p.ID, x)
        End If
    End Sub

    Private Sub Combo_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        ' Sends the current selection to the callback again whenever visibility changes, with the
        ' same non-null check as a real selection change.
        cbxDados_SelectedValueChanged(cbxDados, Nothing)
    End Sub
End Class
