' Shows a dialog for creating or editing one question of a questionnaire, and can optionally link
' it as a sub-question shown for one answer of another choice-type question. PopulateForm must be
' called first: it stores the question, the questionnaire and the new flag, then fills the type
' combo, the options grid and the list of possible parent questions. Ticking a parent fills the
' answers grid, and ticking an answer there stores the link. The grids' Tag values carry the
' selected parent ID and answer text to Save. Save writes the form back into the same question
' object and raises Grava.
Imports Gizmox.WebGUI.Forms
Imports InovarMais.Core.Extensions
Imports InovarMais.Core.Web.Extensions.UI
Imports PAAServices

''' <summary>
''' Utilizado para adicionar pergunta ao questionário ou para editar pergunta de um questionário
''' </summary>
Public Class JInserirEditarPerguntaV2

    ''' <summary>
    ''' The question being edited. Save mutates this same instance and passes it out through Grava.
    ''' </summary>
    Private p As Questionarios.Pergunta
    Private myQuestionario As Questionarios.Questionario
    ''' <summary>
    ''' Stays False while PopulateForm sets the combo, so the SelectedValueChanged handler does
    ''' nothing during setup. PopulateForm sets the options pane state itself once the value is in
    ''' place.
    ''' </summary>
    Private cbxTipoPreenchida As Boolean = False
    Private newQ As Boolean


    ''' <summary>
    ''' Raised by Save after the form has closed, with the updated question and the text it had
    ''' before the edit.
    ''' </summary>
    Public Event Grava(p As Questionarios.Pergunta, textoOriginal As String)


    Public Sub PopulateForm(p As Questionarios.Pergunta, newQ As Boolean, questionario As Questionarios.Questionario)
        cbxTipoPreenchida = False
        Me.p = p
        Me.myQuestionario = questionario
        Me.newQ = newQ
        Me.Height = 510
        Me.Panel1.Height = 454
        Me.xpandPergunta.Height = 403
        Me.xpandRespostas.Height = 403
        Me.xpandDadosPergunta.Height = 403
        DGCApagar.SetBtDeleteTemplate()
        dgtDown.SetBtDownTemplate()
        dgtUp.SetBtUpTemplate()
        FillCbxTipoDeResposta()

        Me.txtPergunta.Text = p.Texto
        Me.cbxTipoDeReposta.SelectedValue = p.TipoDeResposta
        Me.cbRespostaObrigatoria.Checked = p.RespostaObrigatoria
        ' The options pane is usable only for the two choice types, which are the only types whose
        ' options mean anything.
        Me.xpandOpcoes.Enabled = {Questionarios.TipoDeResposta.VariasOpcoes, Questionarios.TipoDeResposta.MultiplasOpcoes}.Contains(CInt(Me.cbxTipoDeReposta.SelectedValue))
        cbxTipoPreenchida = True

        PreencheDGPerguntas()
        FillGrid()
        xpandPergunta.Enabled = False
        xpandRespostas.Enabled = False
        ' An existing link is shown read-only. Checking the box turns on the link panes through
        ' ckbSubPergunta_CheckedChanged, and the call below fills and preselects the parent's
        ' answers.
        If Not String.IsNullOrEmpty(p.IDLigacaoPergunta) Then
            ckbSubPergunta.Checked = True
            ckbSubPergunta.Enabled = False
            cmbPerguntaSelectedValueChanged(p.IDLigacaoPergunta)
        End If
        ' Whatever earlier steps expanded, the form opens on the question data pane.
        Me.ManageExpand(xpandDadosPergunta)
    End Sub

    ''' <summary>
    ''' Lists the questions that can act as a parent: deletable questions of either choice type,
    ''' plus the two Proposta IDs whatever their type. The question itself is excluded, and the
    ''' current parent row starts checked.
    ''' </summary>
    Private Sub PreencheDGPerguntas()
        Dim l = myQuestionario.GetPerguntasOrdenadas
        Dim lf = l.FindAll(Function(x) (x.PodeSerApagado AndAlso (x.TipoDeResposta = Questionarios.TipoDeResposta.VariasOpcoes OrElse x.TipoDeResposta = Questionarios.TipoDeResposta.MultiplasOpcoes)) _
                                OrElse {Questionarios.Proposta.CategoriaModalidade, Questionarios.Proposta.Estrutura}.Contains(x.ID))
        lf.RemoveAll(Function(x) x.ID = p.ID)
        DGPergunta.Rows.Clear()
        DGPergunta.RowsDefaultCellStyle.WrapMode = DataGridViewTriState.[True]

        lf.ForEach(Sub(x)
                       Dim IsCheck = x.ID = p.IDLigacaoPergunta
                       ' Row text is the depth indent, the answer this question hangs from, " » "
                       ' and the question text, so the list reads as a tree.
                       Me.DGPergunta.Rows.Add(IsCheck, GetSpacer(myQuestionario.Profundidade(x)) & x.LigacaoRepostaPergunta & " » " & x.Texto)
                       Me.DGPergunta.LastRow.Tag = x.ID
                   End Sub)
        DGPergunta.AutoResizeRows()
    End Sub

    ''' <summary>
    ''' Returns one four-space block for each level below the top. Sizes 0 and 1 give an empty
    ''' string, and a size of 3 gives 8 spaces.
    ''' </summary>
    Private Function GetSpacer(size As Integer) As String
        Dim l As List(Of String) = New List(Of String)
        For index = 2 To size
            l.Add("    ")
        Next
        Return String.Join("", l)
    End Function

    ''' <summary>
    ''' Resets the answer pane and both Tags, then loads the parent whose ID matches. With an empty
    ''' or unknown ID nothing matches, so the selection stays cleared.
    ''' </summary>
    Private Sub cmbPerguntaSelectedValueChanged(idPergunta As String)
        Dim cmbPergunta As Questionarios.Pergunta
        cmbPergunta = Me.myQuestionario.Perguntas.Find(Function(x) x.ID = idPergunta)

        DGResposta.Clear()
        Me.DGResposta.Tag = Nothing
        Me.DGPergunta.Tag = Nothing
        Me.xpandPergunta.Text = "Selecione uma pergunta!"
        Me.ToolTip1.SetToolTip(Me.xpandPergunta, Me.xpandPergunta.Text)
        If cmbPergunta IsNot Nothing Then
            Me.DGPergunta.Tag = cmbPergunta.ID
            Me.xpandPergunta.Text = cmbPergunta.Texto
            Me.ToolTip1.SetToolTip(Me.xpandPergunta, Me.xpandPergunta.Text)
            ' A sub-question may only be mandatory when its parent is mandatory, so otherwise the
            ' box is cleared and locked.
            If cmbPergunta.RespostaObrigatoria Then
                Me.cbRespostaObrigatoria.Enabled = True
            Else
                Me.cbRespostaObrigatoria.Enabled = False
                Me.cbRespostaObrigatoria.Checked = False
            End If
            If cmbPergunta IsNot Nothing AndAlso cmbPergunta.OpcoesDeResposta IsNot Nothing Then
                cmbPergunta.OpcoesDeResposta.ForEach(Sub(x)
                                                         ' The row whose value equals the stored link answer
                                                         ' starts checked, and a simulated click on it sets
                                                         ' DGResposta.Tag and the pane header as a real click
                                                         ' would.
                                                         Dim IsCheck = x.Valor = Me.p.LigacaoRepostaPergunta
                                                         Me.DGResposta.Rows.Add(IsCheck, x.Valor)
                                                         If IsCheck Then
                                                             Me.DGResposta_CellClick(Me.DGResposta, New DataGridViewCellEventArgs(0, Me.DGResposta.LastRow.Index))
                                                         End If
                                                     End Sub)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Loads the question's options into the grid by value only. Option IDs are not kept here,
    ''' because Save rebuilds them from the text.
    ''' </summary>
    Public Sub FillGrid()
        dgvOpcoes.Rows.Clear()

        For Each opc As Questionarios.OpcaoResposta In p.OpcoesDeResposta
            dgvOpcoes.Rows.Add(opc.Valor)
        Next

    End Sub

    Private Sub btnGravar_Click(sender As Object, e As EventArgs) Handles btnGravar.Click
        Save()
    End Sub

    ''' <summary>
    ''' Offers the four answer types, each paired with its description text for display.
    ''' </summary>
    Private Sub FillCbxTipoDeResposta()
        Dim dt As New DataTable
        dt.SetStructure(Of Questionarios.TipoDeResposta, String)()
        dt.Rows.Add(Questionarios.TipoDeResposta.NaoAplicavel, Questionarios.TipoDeResposta.NaoAplicavel.GetDescription)
        dt.Rows.Add(Questionarios.TipoDeResposta.PreenchimentoLivre, Questionarios.TipoDeResposta.PreenchimentoLivre.GetDescription)
        dt.Rows.Add(Questionarios.TipoDeResposta.VariasOpcoes, Questionarios.TipoDeResposta.VariasOpcoes.GetDescription)
        dt.Rows.Add(Questionarios.TipoDeResposta.MultiplasOpcoes, Questionarios.TipoDeResposta.MultiplasOpcoes.GetDescription)
        cbxTipoDeReposta.SetDataSource(dt, "Key", "Value")
    End Sub

    ''' <summary>
    ''' Adds the typed text as a new option row and refocuses the box. Empty text is ignored.
    ''' </summary>
    Private Sub btnAdicionaOpcao_Click(sender As Object, e As EventArgs) Handles btnAdicionaOpcao.Click
        Dim txt = txtAdicionaOpcao.Text
        If txt <> "" Then
            dgvOpcoes.Rows.Add(txt)
            txtAdicionaOpcao.Text = ""
            Me.txtAdicionaOpcao.FocusSure()
        End If

    End Sub

    Private Sub cbxTipoDeReposta_SelectedValueChanged(sender As Object, e As EventArgs) Handles cbxTipoDeReposta.SelectedValueChanged
        If cbxTipoPreenchida Then xpandOpcoes.Enabled = {Questionarios.TipoDeResposta.VariasOpcoes, Questionarios.TipoDeResposta.MultiplasOpcoes}.Contains(CInt(Me.cbxTipoDeReposta.SelectedValue))
    End Sub

    Private Sub txtAdicionaOpcao_EnterKeyDown(ByVal objSender As Object, ByVal objArgs As KeyEventArgs) Handles txtAdicionaOpcao.EnterKeyDown
        Dim txt = txtAdicionaOpcao.Text
        If txt <> "" Then
            dgvOpcoes.Rows.Add(txt)
            txtAdicionaOpcao.Text = ""
            Me.txtAdicionaOpcao.FocusSure()
        End If
    End Sub

    Private Sub btnAdicionaOpcao_Click_1(sender As Object, e As EventArgs) Handles btnAdicionaOpcao.Click
        Dim txt = txtAdicionaOpcao.Text
        If txt <> "" Then
            dgvOpcoes.Rows.Add(txt)
            txtAdicionaOpcao.Text = ""
            Me.txtAdicionaOpcao.FocusSure()
        End If
    End Sub

    ''' <summary>
    ''' Acts only on data rows. Delete asks for confirmation and passes the row index to ApagaOpcao.
    ''' Down and up swap a row with its neighbour, and a move past either end is dropped: with 3
    ''' rows, Down on row 2 gives newIndex 3, which is more than 2, so nothing happens.
    ''' </summary>
    Private Sub dgvOpcoes_CellClick(ByVal sender As System.Object, ByVal e As DataGridViewCellEventArgs) Handles dgvOpcoes.CellClick
        If e.RowIndex >= 0 Then
            If e.ColumnIndex = Me.DGCApagar.Index Then
                MyMsg.YN(MyMsg.MyWarnings.ConfirmaApagaRegisto.GetDescription, AddressOf ApagaOpcao, e.RowIndex)
            ElseIf e.ColumnIndex = Me.dgtDown.Index Then
                Dim newIndex = e.RowIndex + 1
                If newIndex > dgvOpcoes.Rows.Count - 1 Then Return
                dgvOpcoes.MoveRow(e.RowIndex, newIndex)
            ElseIf e.ColumnIndex = Me.dgtUp.Index Then
                Dim newIndex = e.RowIndex - 1
                If newIndex < 0 Then Return
                dgvOpcoes.MoveRow(e.RowIndex, newIndex)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Called back with the row index captured when the confirmation was requested.
    ''' </summary>
    Private Sub ApagaOpcao(ByVal rIndex As Integer)
        Dim dgvRow As DataGridViewRow = dgvOpcoes.Rows(rIndex)
        dgvOpcoes.Rows.Remove(dgvRow)
    End Sub

    ''' <summary>
    ''' Validates in order: the text must not be empty, then, for a sub-question, a parent and an
    ''' answer must both be selected. Any failure shows a warning and leaves the question untouched.
    ''' </summary>
    Private Sub Save()
        If txtPergunta.Text = "" Then
            MyMsg.W("O campo pergunta esta vazio")
            Return
        End If

        If ckbSubPergunta.Checked Then
            If DGPergunta.Tag Is Nothing OrElse CStr(DGPergunta.Tag) = "" Then
                MyMsg.W("Não selecionou uma pergunta.")
                Return
            End If
            If DGResposta.Tag Is Nothing OrElse CStr(DGResposta.Tag) = "" Then
                MyMsg.W("Não selecionou uma resposta.")
                Return
            End If
            ' The link is written only while the box is checked. Unchecking it leaves any earlier
            ' link values on the question as they were.
            p.IDLigacaoPergunta = CStr(DGPergunta.Tag)
            p.LigacaoRepostaPergunta = CStr(DGResposta.Tag)
        End If

        ' Kept before the overwrite so Grava can report the text the question had before this
        ' edit.
        Dim pOriginalTexto = p.Texto
        p.Texto = Me.txtPergunta.Text
        ' Only a new question gets Ordem set to 0. An edited question keeps its position.
        If newQ Then p.Ordem = 0
        p.TipoDeResposta = CInt(Me.cbxTipoDeReposta.SelectedValue)
        p.RespostaObrigatoria = cbRespostaObrigatoria.Checked
        p.PodeSerDesativada = True

        Dim opcoesDeResposta = New List(Of Questionarios.OpcaoResposta)
        For Each row As Object In Me.dgvOpcoes.Rows
            ' Each option's ID and Valor are both the cell text, so an option "Sim" is saved as ID
            ' "Sim", Valor "Sim".
            opcoesDeResposta.Add(New Questionarios.OpcaoResposta With {.ID = CStr(row.Cells(0).Value), .Valor = CStr(row.Cells(0).Value)})
        Next
        p.OpcoesDeResposta = opcoesDeResposta

        p.Ativo = True
        ' The form is closed and disposed before the event fires. Handlers receive p, which is
        ' still held here.
        Me.Close()
        Me.Dispose()
        RaiseEvent Grava(p, pOriginalTexto)
    End Sub

    ''' <summary>
    ''' Acts only on the check column. After reading the clicked row's state it unchecks every other
    ''' row, so at most one parent is ever selected. Checking loads that parent's answers and opens
    ''' the answers pane, while unchecking clears the selection.
    ''' </summary>
    Private Sub DGPergunta_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGPergunta.CellClick
        Dim isCheck As Boolean
        If DGPergunta.CurrentRow IsNot Nothing AndAlso e.RowIndex >= 0 AndAlso (e.ColumnIndex = Me.ckb.Index) Then
            isCheck = CBool(DGPergunta.Rows(e.RowIndex).Cells(Me.ckb.Index).Value)
            For Each ro As DataGridViewRow In DGPergunta.Rows
                If ro.Index <> e.RowIndex Then ro.Cells(Me.ckb.Index).Value = False
            Next
            If isCheck Then
                cmbPerguntaSelectedValueChanged(CStr(DGPergunta.Rows(e.RowIndex).Tag))
                ManageExpand(xpandRespostas)
            Else
                cmbPerguntaSelectedValueChanged("")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Uses the same single-selection rule as the parent grid. Checking an answer shows its trimmed
    ''' text as the pane header and moves on to the question data pane.
    ''' </summary>
    Private Sub DGResposta_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGResposta.CellClick
        Dim isCheck As Boolean
        If e.RowIndex >= 0 AndAlso e.ColumnIndex = Me.ckbResposta.Index Then
            isCheck = CBool(DGResposta.Rows(e.RowIndex).Cells(Me.ckbResposta.Index).Value)
            For Each ro As DataGridViewRow In DGResposta.Rows
                If ro.Index <> e.RowIndex Then ro.Cells(Me.ckbResposta.Index).Value = False
            Next
            ' The Tag holds the checked option text that Save writes to LigacaoRepostaPergunta.
            Me.DGResposta.Tag = If(isCheck, DGResposta.Rows(e.RowIndex).Cells(Me.dgtResposta.Index).Value, Nothing)
            If isCheck Then
                xpandRespostas.Text = CStr(DGResposta.Rows(e.RowIndex).Cells(Me.dgtResposta.Index).Value).Trim
                Me.ToolTip1.SetToolTip(xpandRespostas, xpandRespostas.Text)
                ManageExpand(xpandDadosPergunta)
            Else
                xpandRespostas.Text = "Selecione uma opção de resposta!"
                Me.ToolTip1.SetToolTip(xpandRespostas, "")
            End If
        End If
    End Sub

    ''' <summary>
    ''' The link panes are usable only while the box is checked. Unchecking unlocks the mandatory
    ''' box again, which a non-mandatory parent may have locked.
    ''' </summary>
    Private Sub ckbSubPergunta_CheckedChanged(sender As Object, e As EventArgs) Handles ckbSubPergunta.CheckedChanged

        xpandPergunta.Enabled = ckbSubPergunta.Checked
        xpandRespostas.Enabled = ckbSubPergunta.Checked
        If ckbSubPergunta.Checked Then
            ManageExpand(xpandPergunta)
        Else
            ManageExpand(xpandDadosPergunta)
            cbRespostaObrigatoria.Enabled = True
        End If
    End Sub

    Private Sub xpandPergunta_Click(sender As Object, e As EventArgs) Handles xpandPergunta.Click
        ManageExpand(xpandPergunta)
    End Sub


    Private Sub xpandRespostas_Click(sender As Object, e As EventArgs) Handles xpandRespostas.Click
        ManageExpand(xpandRespostas)
    End Sub

    Private Sub xpandDadosPergunta_Click(sender As Object, e As EventArgs) Handles xpandDadosPergunta.Click
        ManageExpand(xpandDadosPergunta)
    End Sub

    ''' <summary>
    ''' Collapses all three panes and then expands the given one, so exactly one is ever open.
    ''' </summary>
    Private Sub ManageExpand(x As Gizmox.WebGUI.Forms.ExpandableGroupBox)
        xpandPergunta.IsExpanded = False
        xpandRespostas.IsExpanded = False
        xpandDadosPergunta.IsExpanded = False
        x.IsExpanded = True
    End Sub

End Class
