' Provides a user control that shows a question's answer options as a checkable list with a
' keyword search. PopulateForm sets the caption, tooltip and height, then calls FillGrid, which
' builds one list item per option, checks those found in the saved answers and moves checked ones
' toward the top. The filled flag is cleared during both steps, so ItemCheck raises
' SelecionouCoisa only for user changes after loading. Reposta and the ItemCheck handler both
' rebuild the answer list from checked items, looking up each option's text in lOpcoes by the
' item's Tag.
Imports PAAServices.Listagens
Imports PAAServices.Questionarios
Imports Telerik.WebControls.RadGridView.Data
Imports System.Drawing
Imports PAAServices.Alunos
Imports System.Linq
Imports PAAServices.Imports.Alunos
Imports InovarMais.Core
Imports InovarMais.Core.Extensions
Imports Gizmox.WebGUI.Forms

Public Class ListCheckBoxsWithSearch
    Inherits InovarMais.Core.Web.UserControlBase

    Implements EuSouUmaPergunta

    ''' <summary>
    ''' Stays False while items are being added or checked in code, so ItemCheck ignores those
    ''' changes.
    ''' </summary>
    Private filled As Boolean = False
    Private p As Pergunta
    Event SelecionouCoisa(l As List(Of PerguntaComRespostas.Resposta))
    ''' <summary>
    ''' Holds the saved answers used to pre-check options; it is replaced by the list passed to
    ''' PopulateForm.
    ''' </summary>
    Public Valor As New List(Of PerguntaComRespostas.Resposta)
    ''' <summary>
    ''' Options last shown by FillGrid; answers read an option's text from here by ID.
    ''' </summary>
    Private lOpcoes As New List(Of OpcaoResposta)

    Public Sub PopulateForm(p As Pergunta, valor As List(Of PerguntaComRespostas.Resposta))
        filled = False
        Me.p = p
        Me.Valor = valor
        lblLegenda.Text = p.Texto

        ' Leaves a fixed 62 pixels beside the single column.
        Me.ColumnHeader1.Width = cbxlDados.Width - 62

        FillGrid(p.OpcoesDeResposta)

        If p.RespostaObrigatoria Then lblLegenda.Text &= " * "
        ' Each caption line after the first adds 14 pixels; a three-line caption makes the control
        ' 28 pixels taller.
        Dim numlinhas As Integer = Utils.BuildNumLinhas(lblLegenda.Text, lblLegenda.Font, Me.Width - 50)
        If numlinhas > 1 Then
            Me.Height += (14 * (numlinhas - 1))
        End If

        btTooltip.Visible = False
        If p.ToolTip <> "" Then
            btTooltip.Visible = True
            btTooltip.CustomTemplate = "pnlHelp"
            ExtendedToolTip1.SetToolTip(lblLegenda, If(p.ToolTip, ""))
            ExtendedToolTip1.SetToolTip(btTooltip, p.ToolTip)
            btTooltip.Margin = New Padding(0, 5, 5, 0)
        Else
            lblLegenda.Width += 15
        End If

        filled = True
    End Sub

    ''' <summary>
    ''' Reads p, so PopulateForm must have set the question before this runs.
    ''' </summary>
    Public Sub FillGrid(lo As List(Of OpcaoResposta))
        lOpcoes = lo

        Dim userKeywords = PAAServices.Professores.UserKeyWordService.GetUserKeyWords(UserSession.Get.AnoLetivo)

        filled = False
        cbxlDados.Items.Clear()
        For Each o In lo
            Dim lvi As New ListViewItem
            Dim l As New Gizmox.WebGUI.Forms.Label
            l.Text = o.Valor
            ' For these two questions the option text gets " //" plus the user's keyword for that
            ' option ID, when one exists.
            If p.ID = Proposta.Dinamizadores Or (p.ID = Proposta.PublicoAlvoUtilizadores) Then
                If userKeywords.ContainsKey(o.ID) Then
                    l.Text &= " //" & userKeywords.Item(o.ID)
                End If
            End If
            Me.ToolTip1.SetToolTip(l, l.Text)
            l.Font = New Font("Tahoma", 8.25, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
            l.Padding = New Padding(3, 4, 0, 0)

            lvi.SubItems.Add(l)
            lvi.ToolTipText = o.Valor
            lvi.Tag = o.ID
            Me.cbxlDados.Items.Add(lvi)
            ' Matches saved answers by ID; if any saved answer has no ID, matching switches to
            ' text and the ID result is dropped. For example, saved answers {ID 5} and {no ID,
            ' "Maria"} check only the option whose text is "Maria".
            Dim checked As Boolean = Me.Valor.Where(Function(x) x.ID = o.ID).Count > 0
            If Me.Valor.Where(Function(x) x.ID = Nothing).Count > 0 Then
                checked = Me.Valor.Where(Function(x) x.ValorText = o.Valor).Count > 0
            End If

            lvi.Checked = checked

            ' Each checked option is sent to MoveItem with target index 0.
            If checked Then
                InovarMais.Core.Web.Extensions.UI.ListViews.MoveItem(cbxlDados, lvi.Index, 0)
            End If
        Next
        ' Questions with a non-empty IDAssociacao show the list disabled, the same case
        ' SouSoDeLeitura reports as read-only.
        cbxlDados.Enabled = p.IDAssociacao = ""
        filled = True
    End Sub

    Public Function Reposta() As PerguntaComRespostas Implements EuSouUmaPergunta.Reposta
        Dim l As New List(Of PerguntaComRespostas.Resposta)
        ' A hidden control answers with an empty list, whatever is checked.
        If Not MyBase.Visible Then
            Return New PerguntaComRespostas With {.Pergunta = p.ID, .Respostas = l}
        End If

        For Each i As Gizmox.WebGUI.Forms.ListViewItem In cbxlDados.Items
            If i.Checked Then
                Dim val As String = lOpcoes.Find(Function(x) x.ID = i.Tag).Valor
                l.Add(New PerguntaComRespostas.Resposta With {.ID = i.Tag, .ValorText = val})
            End If
        Next
        Return New PerguntaComRespostas With {.Pergunta = p.ID, .Respostas = l}
    End Function

    Public Function RespostaInvalida() As Boolean Implements EuSouUmaPergunta.RespostaInvalida
        ' Fails only for required questions with nothing checked.
        Return p.RespostaObrigatoria AndAlso cbxlDados.CheckedItems.Count = 0
    End Function

    Public Function Pergunta() As String Implements EuSouUmaPergunta.Pergunta
        Return p.Texto
    End Function

    Private Sub cbxlDados_ItemCheck(objSender As Object, objArgs As Gizmox.WebGUI.Forms.ItemCheckEventArgs) Handles cbxlDados.ItemCheck
        ' Skips the checks that FillGrid makes in code.
        If Not filled Then Return
        Dim l As New List(Of PerguntaComRespostas.Resposta)
        For Each i As Gizmox.WebGUI.Forms.ListViewItem In cbxlDados.Items
            If i.Checked Then
                Dim val As String = lOpcoes.Find(Function(x) x.ID = i.Tag).Valor
                l.Add(New PerguntaComRespostas.Resposta With {.ID = i.Tag, .ValorText = val})
            End If
        Next
        RaiseEvent SelecionouCoisa(l)
    End Sub

    Public Function SouSoDeLeitura() As Boolean Implements EuSouUmaPergunta.SouSoDeLeitura
        Return p.IDAssociacao IsNot Nothing AndAlso p.IDAssociacao <> ""
    End Function

    Public Function RespostaNula() As Boolean Implements EuSouUmaPergunta.RespostaNula
        Return False
    End Function

    Private Sub txtPesquisa_EnterKeyDown(objSender As Object, objArgs As Gizmox.WebGUI.Forms.KeyEventArgs) Handles txtPesquisa.EnterKeyDown
        Pesquisa()
    End Sub

    Private Sub btPesquisa_Click(sender As System.Object, e As System.EventArgs) Handles btPesquisa.Click
        Pesquisa()
    End Sub

    Private Sub Pesquisa()

        ' Both the search and the item text are trimmed, stripped of accents and upper-cased
        ' before comparing.
        Dim tmpStr As String = txtPesquisa.Text.Trim.StripAccents.ToUpper
        ' Each word and the whole phrase count as one term, so "ana silva" gives ANA, SILVA and
        ' ANA SILVA, and an item containing all three scores 3.
        Dim tmpListStrings As List(Of String) = Split(tmpStr, " ").ToList
        Call tmpListStrings.Add(tmpStr)

        Dim listModel As New List(Of OrdableListViewItem)

        For Each item As Gizmox.WebGUI.Forms.ListViewItem In cbxlDados.Items
            Dim tmpText As String
            tmpText = item.SubItems(0).Text.Trim.StripAccents.ToUpper

            Dim lovli As New OrdableListViewItem
            lovli.lItem = item
            For Each contain As String In tmpListStrings
                If tmpText.Contains(contain) Then
                    lovli.value += 1
                End If
            Next
            listModel.Add(lovli)
        Next

        ' Items are sorted by ascending score and each is then moved to index 0, so the last one
        ' moved, with the highest score, ends up first.
        Dim listOrderable As IOrderedEnumerable(Of OrdableListViewItem) =
            (From x As OrdableListViewItem In listModel Order By x.value)

        For Each item As Gizmox.WebGUI.Forms.ListViewItem In (From x As OrdableListViewItem In listOrderable
                                                              Select x.lItem)
            InovarMais.Core.Web.Extensions.UI.ListViews.MoveItem(cbxlDados, item.Index, 0)
        Next

    End Sub

    ''' <summary>
    ''' Checks each item whose Tag is in the given ID list, then moves those items to index 0 in
    ''' ascending order of their old positions.
    ''' </summary>
    Public Sub TrySelectDinamizadores(lIdUtilizadores As List(Of Integer))
        Dim lIndeces As New List(Of Integer)
        For Each item As Gizmox.WebGUI.Forms.ListViewItem In cbxlDados.Items
            Dim currentId = CStr(item.Tag)
            If lIdUtilizadores.Contains(currentId) Then
                item.Checked = True
                lIndeces.Add(item.Index)
            End If
        Next

        For Each i As Integer In (From x As Integer In lIndeces Order By x)
            InovarMais.Core.Web.Extensions.UI.ListViews.MoveItem(cbxlDados, i, 0)
        Next

    End Sub


    ''' <summary>
    ''' Pairs a list item with its search score for sorting.
    ''' </summary>
    Public Class OrdableListViewItem

        Public Sub New()

        End Sub

        Public Property lItem As Gizmox.WebGUI.Forms.ListViewItem

        Public Property value As Integer
    End Class
End Class
