' A user control that shows one question as a checklist of answer options, checks the previously
' saved answers and reports the current selection. PopulateForm must run first, because it stores
' the question that every other member reads, sizes the caption and sets filled so that later
' check changes get forwarded. Each forwarded change gathers the checked items, passes their texts
' to the callback given to PopulateForm, then raises SelecionouCoisa. FillGrid rebuilds the items
' from another option list and keeps the checks found in Valor.
Imports Gizmox.WebGUI.Forms
Imports PAAServices.Questionarios

Public Class ListCheckBoxs
    Inherits Gizmox.WebGUI.Forms.UserControl
    Implements EuSouUmaPergunta
    ''' <summary>
    ''' While false, the ItemCheck handler does nothing, so checks set in code during building reach
    ''' neither the callback nor the event.
    ''' </summary>
    Private filled As Boolean = False
    Private myAction As Action(Of String, List(Of String))
    Private p As Pergunta

    Public Event SelecionouCoisa(l As List(Of PerguntaComRespostas.Resposta))


    Public Sub PopulateForm(p As Pergunta, valores As List(Of PerguntaComRespostas.Resposta), actOnChange As Action(Of String, List(Of String)))
        ' Reset first so the checks applied below stay silent until filled becomes true at the
        ' end.
        filled = False
        Me.p = p
        Me.Valor = valores
        lblLegenda.Text = p.Texto
        ColumnHeader1.Width = cbxlDados.Width - 62

        ' Each caption line beyond the first adds 14 pixels, so a caption of three lines makes the
        ' control 28 pixels taller.
        Dim Lines As Integer = Utils.BuildNumLinhas(lblLegenda.Text, lblLegenda.Font, Me.Width - 50)
        If Lines > 1 Then
            Me.Height += (Lines - 1) * 14
        End If

        myAction = actOnChange

        btTooltip.Visible = False
        ' The help button shows only when the question has a tooltip; otherwise the caption takes
        ' 15 extra pixels of width.
        If Not p.ToolTip = "" Then
            btTooltip.Visible = True
            btTooltip.CustomTemplate = "pnlHelp"
            ExtendedToolTip1.SetToolTip(lblLegenda, p.ToolTip & "")
            ExtendedToolTip1.SetToolTip(btTooltip, p.ToolTip)
            btTooltip.Margin = New Padding(0, 5, 5, 0)
        Else
            lblLegenda.Width += 15
        End If

        For Each op In p.OpcoesDeResposta
            Dim liVi As New ListViewItem
            Dim lbl As New Gizmox.WebGUI.Forms.Label
            lbl.Text = op.Valor
            ToolTip1.SetToolTip(lbl, op.Valor)
            lbl.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            lbl.Padding = New Padding(3, 4, 0, 0)
            liVi.SubItems.Add(lbl)
            liVi.ToolTipText = op.Valor
            ' Tag holds the option ID, which both the check pass below and Reposta use to match
            ' answers.
            liVi.Tag = op.ID
            cbxlDados.Items.Add(liVi)
        Next

        For Each i As ListViewItem In cbxlDados.Items
            ' An item is checked when any saved answer has the same ID as its Tag.
            i.Checked = (From x As PerguntaComRespostas.Resposta In valores Where x.ID = i.Tag).Count > 0
        Next

        If p.RespostaObrigatoria Then
            lblLegenda.Text += " * "
        End If
        ' Options are editable only while IDAssociacao is empty, matching the read-only rule in
        ' SouSoDeLeitura.
        cbxlDados.Enabled = (p.IDAssociacao = "")
        filled = True
    End Sub

    Public Sub FillGrid(lo As List(Of OpcaoResposta))
        filled = False
        cbxlDados.Items.Clear()
        For Each op In lo
            Dim liVi As New ListViewItem
            Dim lbl As New Gizmox.WebGUI.Forms.Label
            lbl.Text = op.Valor
            ToolTip1.SetToolTip(lbl, op.Valor)
            lbl.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            lbl.Padding = New Padding(3, 4, 0, 0)
            liVi.SubItems.Add(lbl)
            liVi.ToolTipText = op.Valor
            liVi.Tag = op.ID
            cbxlDados.Items.Add(liVi)
        Next

        ' Checks come from Valor, as set by PopulateForm.
        For Each li As ListViewItem In cbxlDados.Items
            li.Checked = (From x As PerguntaComRespostas.Resposta In Valor Where x.ID = li.Tag).Count > 0
        Next

        ' This reads p, so PopulateForm must have run before FillGrid.
        cbxlDados.Enabled = (p.IDAssociacao = "")
        filled = True
    End Sub
    Public Function Reposta() As PerguntaComRespostas Implements EuSouUmaPergunta.Reposta
        Dim res As New List(Of PerguntaComRespostas.Resposta)
        ' A hidden control always answers with an empty list, whatever is checked.
        If Not Me.Visible Then Return New PerguntaComRespostas With {.Pergunta = p.ID, .Respostas = res}
        For Each cb As Gizmox.WebGUI.Forms.ListViewItem In cbxlDados.Items
            If cb.Checked Then
                Dim respText As String = cb.SubItems(0).Text
                res.Add(New PerguntaComRespostas.Resposta With {.ID = cb.Tag, .ValorText = respText})
            End If
        Next
        Return New PerguntaComRespostas With {.Pergunta = p.ID, .Respostas = res}
    End Function

    Public Function RespostaInvalida() As Boolean Implements EuSouUmaPergunta.RespostaInvalida
        ' Invalid only when the question is required and nothing is checked.
        Return p.RespostaObrigatoria AndAlso cbxlDados.CheckedItems.Count = 0
    End Function

    Public Function Pergunta() As String Implements EuSouUmaPergunta.Pergunta
        Return p.Texto
    End Function

    Private Sub cbxlDados_ItemCheck(ByVal objSender As Object, ByVal objArgs As Gizmox.WebGUI.Forms.ItemCheckEventArgs) Handles cbxlDados.ItemCheck
        If filled Then
            Dim l As New List(Of PerguntaComRespostas.Resposta)
            For Each cb As Gizmox.WebGUI.Forms.ListViewItem In cbxlDados.Items
                If cb.Checked Then
                    Dim respText As String = cb.SubItems(0).Text
                    l.Add(New PerguntaComRespostas.Resposta With {.ID = cb.Tag, .ValorText = respText})
                End If
            Next
            ' The callback gets the question ID and the answer texts before the event gets the
            ' full answers.
            myAction(p.ID, l.Select(Function(x) x.ValorText).ToList)
            RaiseEvent SelecionouCoisa(l)
        End If
    End Sub

    Public Function SouSoDeLeitura() As Boolean Implements EuSouUmaPergunta.SouSoDeLeitura
        Return (p.IDAssociacao IsNot Nothing AndAlso Not p.IDAssociacao = "")
    End Function

    Public Function RespostaNula() As Boolean Implements EuSouUmaPergunta.RespostaNula
        ' Always False.
        Return False
    End Function

    Private Sub ListCheckBoxs_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        ' Replays the change handler when visibility changes, so the callback and event get the
        ' current selection, provided filled is set.
        cbxlDados_ItemCheck(cbxlDados, Nothing)
    End Sub

    ''' <summary>
    ''' The saved answers given to PopulateForm.
    ''' </summary>
    Public Valor As New List(Of PerguntaComRespostas.Resposta)
End Class
