' Edits one question in a form. PopulateForm must run first: it stores the question and the
' new-question flag, fills the answer-type combo, shows the question's values and loads its option
' texts into the grid. The user then adds, reorders and deletes option rows, which exist only in
' the grid until saving. Saving writes everything back onto the same question object, raises Grava
' with the text the question had before, then closes and disposes the form.
Imports InovarMais.Core.Extensions
Imports InovarMais.Core.Web
Imports PAAServices.Questionarios
Imports InovarServices
Imports System.Runtime.CompilerServices
Imports InovarMais.Core.Web.Extensions.UI
Imports Gizmox.WebGUI.Forms


Public Class JInserirEditarPergunta

    ''' <summary>
    ''' Evento despoletado quando é gravada uma Pergunta
    ''' </summary>
    ''' <param name="p">Pergunta gravada</param>
    ''' <param name="textoOriginal">Texto original da pergunta</param>
    Public Event Grava(p As Pergunta, textoOriginal As String)


    Private p As Pergunta
    ''' <summary>
    ''' Stays False while PopulateForm fills and sets the combo, so the change handler ignores
    ''' binding events; PopulateForm sets the options group's state itself instead.
    ''' </summary>
    Private cbxTipoPreenchida As Boolean = False
    Private newQ As Boolean

    Public Sub PopulateForm(p As Pergunta, newQ As Boolean)
        ' Reset first, because a second call re-binds the combo and would otherwise run the change
        ' handler mid-fill.
        cbxTipoPreenchida = False
        Me.p = p
        Me.newQ = newQ
        'botões da grid
        DGCApagar.SetBtDeleteTemplate()
        dgtDown.SetBtDownTemplate()
        dgtUp.SetBtUpTemplate()

        FillCbxTipoDeResposta()

        txtPergunta.Text = p.Texto
        cbxTipoDeReposta.SelectedValue = p.TipoDeResposta
        cbRespostaObrigatoria.Checked = p.RespostaObrigatoria
        ' Options are editable only for single and multiple choice; text and date answers disable
        ' the group.
        gbOpcoes.Enabled = {TipoDeResposta.Escolha_unica, TipoDeResposta.Escolha_multipla}.Contains(cbxTipoDeReposta.SelectedValue)
        cbxTipoPreenchida = True

        FillGrid()
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from the question's option list, showing only Valor, so any unsaved grid
    ''' edits are discarded.
    ''' </summary>
    Public Sub FillGrid()
        dgvOpcoes.Rows.Clear()
        For Each oc In p.OpcoesDeResposta
            dgvOpcoes.Rows.Add(oc.Valor)
        Next
    End Sub

    Private Sub btnGravar_Click(sender As Object, e As EventArgs) Handles btnGravar.Click

        If txtPergunta.Text = "" Then
            MyMsg.W("O campo pergunta esta vazio")
            Return
        End If
        Dim C_texto_original As String
        'grava a pergunta
        C_texto_original = p.Texto
        p.Texto = txtPergunta.Text
        ' A new question always starts at order 0; an existing question keeps its order.
        If newQ Then p.Ordem = 0
        p.TipoDeResposta = CInt(cbxTipoDeReposta.SelectedValue)
        p.RespostaObrigatoria = cbRespostaObrigatoria.Checked
        p.PodeSerDesativada = True 'pode ser escondida

        'grava as respostas possiveis
        Dim resps = New List(Of OpcaoResposta)
        'define as opções
        For Each r In dgvOpcoes.Rows
            ' ID and Valor both take the first cell's text, so two options with the same text get
            ' the same ID.
            resps.Add(New OpcaoResposta With {.ID = r.Cells(0).Value, .Valor = r.Cells(0).Value})
        Next
        ' Replaces the whole list, and grid order becomes option order. Rows are saved even if the
        ' type no longer allows options.
        p.OpcoesDeResposta = resps

        p.Ativo = True 'Active até que prove o contrário

        ' Subscribers run before Close and Dispose.
        RaiseEvent Grava(p, C_texto_original)

        Me.Close()
        Me.Dispose()
    End Sub

    Private Sub FillCbxTipoDeResposta()

        Dim source = New DataTable
        source.SetStructure(Of TipoDeResposta, String)()
        source.Rows.Add(TipoDeResposta.Texto, TipoDeResposta.Texto.GetDescription)
        source.Rows.Add(TipoDeResposta.Data, TipoDeResposta.Data.GetDescription)
        source.Rows.Add(TipoDeResposta.Escolha_unica, TipoDeResposta.Escolha_unica.GetDescription)
        source.Rows.Add(TipoDeResposta.Escolha_multipla, TipoDeResposta.Escolha_multipla.GetDescription)

        ' Key is the bound value and Value is the shown description, so SelectedValue holds a
        ' TipoDeResposta.
        cbxTipoDeReposta.SetDataSource(source, "Key", "Value")

    End Sub

    Private Sub btnAdicionaOpcao_Click(sender As Object, e As EventArgs) Handles btnAdicionaOpcao.Click
        Dim val = txtAdicionaOpcao.Text
        ' Empty text is ignored. Otherwise the box is cleared and focused again so the next option
        ' can be typed.
        If val <> "" Then
            dgvOpcoes.Rows.Add(val)
            txtAdicionaOpcao.Text = ""
            txtAdicionaOpcao.FocusSure
        End If

    End Sub

    ''' <summary>
    ''' Changing the type later only toggles the options group; rows already in the grid stay.
    ''' </summary>
    Private Sub cbxTipoDeReposta_SelectedValueChanged(sender As Object, e As EventArgs) Handles cbxTipoDeReposta.SelectedValueChanged
        If cbxTipoPreenchida Then
            gbOpcoes.Enabled = {TipoDeResposta.Escolha_unica, TipoDeResposta.Escolha_multipla}.Contains(cbxTipoDeReposta.SelectedValue)
        End If
    End Sub

    Private Sub txtAdicionaOpcao_EnterKeyDown(objSender As Object, objArgs As KeyEventArgs)
        Dim val = txtAdicionaOpcao.Text
        If val <> "" Then
            dgvOpcoes.Rows.Add(val)
            txtAdicionaOpcao.Text = ""
            txtAdicionaOpcao.FocusSure
        End If

    End Sub

    Private Sub btnAdicionaOpcao_Click_1(sender As Object, e As EventArgs) Handles btnAdicionaOpcao.Click
        Dim val = txtAdicionaOpcao.Text
        If val <> "" Then
            dgvOpcoes.Rows.Add(val)
            txtAdicionaOpcao.Text = ""
            txtAdicionaOpcao.FocusSure
        End If
    End Sub

    Private Sub dgvOpcoes_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvOpcoes.CellClick
        If e.RowIndex >= 0 Then
            If e.ColumnIndex = DGCApagar.Index Then
                ' Deletion waits for a yes answer; the clicked row index is handed to ApagaOpcao.
                MyMsg.YN(MyMsg.MyWarnings.ConfirmaApagaRegisto.GetDescription, AddressOf ApagaOpcao, e.RowIndex)
            ElseIf e.ColumnIndex = dgtDown.Index Then
                Dim newIndex = e.RowIndex + 1
                ' With 3 rows, clicking down on row 2 gives 3, which is above Count - 1 = 2, so
                ' nothing moves.
                If newIndex > dgvOpcoes.Rows.Count - 1 Then Return
                MoveRow(dgvOpcoes, e.RowIndex, newIndex)
                Return
            ElseIf e.ColumnIndex = dgtUp.Index Then
                Dim newIndex = e.RowIndex - 1
                ' Clicking up on row 0 gives -1, so the first row stays put.
                If newIndex >= 0 Then
                    MoveRow(dgvOpcoes, e.RowIndex, newIndex)
                Else
                    Return
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Removes the row at the index captured when confirmation was requested.
    ''' </summary>
    Private Sub ApagaOpcao(rIndex As Integer)
       Dim r As DataGridViewRow = dgvOpcoes.Rows(rIndex)
           dgvOpcoes.Rows.Remove(r)
    End Sub


End Class
