' Edits a Pergunta's answer options in a grid. PopulateForm stores the question and fills the
' grid, with each row's Tag holding an OpcaoResposta. Cell clicks move rows or delete them. Saving
' rebuilds the option list in grid order, raises Grava, then closes the form.
Imports CalneVex.CoreSec.Crypt
Imports PAAServices.Questionarios
Imports InovarMais.Core.Web.Extensions.UI
Imports InovarMais.Core.Extensions
Public Class JEditarCategoriaModalidade
	Public Event Grava(ByVal p As Pergunta, ByVal textoOriginal As String)
	Dim p As Pergunta

	Public Overloads Sub PopulateForm(ByVal p As Pergunta)

		Me.p = p
		dgtApagar.SetBtDeleteTemplate
		dgtUp.SetBtUpTemplate
		dgtDown.SetBtDownTemplate
		FillGrid()

	End Sub

	Public Sub FillGrid()

		dgvOpcoes.Rows.Clear()

		For Each o As OpcaoResposta In p.OpcoesDeResposta
			dgvOpcoes.Rows.Add(o.Ativo, o.Valor)
			dgvOpcoes.LastRow.Tag = o

			' Options that cannot be changed get an empty icon in the delete column, and CellClick
			' also ignores delete clicks on them.
			If Not o.PodeAlterar Then
				Dim image As New Gizmox.WebGUI.Common.Resources.IconResourceHandle("")
				dgvOpcoes.LastRow.Cells(dgtApagar.Name).Value = image
			End If

		Next


	End Sub

	Private Sub btnGravar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGravar.Click


		Dim l As New List(Of OpcaoResposta)
		For Each row In dgvOpcoes.Rows

			Dim o As OpcaoResposta = TryCast(row.tag, OpcaoResposta)

			' ID and Valor both take the description cell's text, so edits made in the grid become
			' the saved values; PodeAlterar is carried over from the row's Tag.
			l.Add(New OpcaoResposta With {
				 .ID = row.Cells(dgtDescicao.Name).Value,
				 .Valor = row.Cells(dgtDescicao.Name).Value,
				 .Ativo = row.Cells(dgtAtivo.Name).Value,
				 .PodeAlterar = o.PodeAlterar
			 })

		Next
		p.OpcoesDeResposta = l
		RaiseEvent Grava(p, "")
		Me.Close
		Me.Dispose

	End Sub

	Private Sub btnAdicionaOpcao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdicionaOpcao.Click

		Dim descricao = txtAdicionaOpcao.Text
		' An empty description adds no row.
		If descricao = "" Then
			Exit Sub
		End If
		dgvOpcoes.Rows.Add(True, descricao)
		' New rows are always deletable; their ID and Valor are filled from the grid on save.
		dgvOpcoes.LastRow.Tag = New OpcaoResposta With {.ID = "", .Valor = "", .Ativo = True, .PodeAlterar = True}
		txtAdicionaOpcao.Text = ""
		txtAdicionaOpcao.FocusSure

	End Sub

	Private Sub dgvOpcoes_CellClick(ByVal sender As System.Object, ByVal e As Gizmox.WebGUI.Forms.DataGridViewCellEventArgs) Handles dgvOpcoes.CellClick
		If e.RowIndex < 0 Then
			Exit Sub
		End If
		Dim o As OpcaoResposta = dgvOpcoes.Rows(e.RowIndex).Tag
		' A row moves one place per click, and clicks past the last row or above row 0 exit.
		If e.ColumnIndex = dgtDown.Index Then
			Dim newIdx = e.RowIndex + 1
			If newIdx > dgvOpcoes.Rows.Count - 1 Then
				Exit Sub
			End If
			dgvOpcoes.MoveRow(e.RowIndex, newIdx)
		End If
		If e.ColumnIndex = dgtUp.Index Then
			Dim newIdx = e.RowIndex - 1
			If newIdx < 0 Then
				Exit Sub
			End If
			dgvOpcoes.MoveRow(e.RowIndex, newIdx)
		End If
		' Deletion waits for the user's confirmation, which passes the clicked row index to
		' ApagaOpcao.
		If o.PodeAlterar Then
			If e.ColumnIndex = dgtApagar.Index Then
				MyMsg.YN(MyMsg.MyWarnings.ConfirmaApagaRegisto.GetDescription(), AddressOf ApagaOpcao, e.RowIndex)
			End If
		End If

	End Sub

	Private Sub ApagaOpcao(ByVal rIndex As Integer)

		Dim row = dgvOpcoes.Rows(rIndex)
		dgvOpcoes.Rows.Remove(row)

	End Sub

End Class
