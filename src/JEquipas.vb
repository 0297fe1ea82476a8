' Manages the teams for the session's school year through two grids: the team grid keeps each team
' object in its row Tag, and the user grid ticks the listed users who belong to the selected team.
' Populate rebuilds both grids and selects the first team by calling the click handler directly,
' which fills the user grid. Name, active-flag and tick edits stay in the grids until save checks
' them, stores the team and repopulates. Deleting and restoring last year's teams run only from
' yes/no confirmation callbacks.
Imports Gizmox.WebGUI.Forms
Imports InovarMais.Core.Web.Extensions.UI
Imports PAAServices

Public Class JEquipas

	''' <summary>
	''' Team whose members the user grid currently shows; it is compared by reference, so clicking
	''' the same team again keeps unsaved ticks.
	''' </summary>
	Private eqAtual As Equipas.Equipa

	Private Sub DG_CellClick(sender As Object, e As Gizmox.WebGUI.Forms.DataGridViewCellEventArgs) Handles DG.CellClick
		If e.RowIndex < 0 Then Exit Sub
		Dim eq As Equipas.Equipa = DG.CurrentRow.Tag
		' The user grid is rebuilt from the team's stored list when another team is selected, so
		' ticks not yet saved for the previous team are lost.
		If eq IsNot eqAtual Then PreencheUtilizadores(eq.lUtilizadores)
		eqAtual = eq
		If e.ColumnIndex = dgtApagar.Index Then
			MyMsg.YN("Deseja apagar a equipa selecionada?", AddressOf Apagar)
		End If
		' The active flag is copied into the team object on every click, so it changes in memory
		' before any save.
		eq.Ativo = DG.CurrentRow.Cells(dgtAtivo.Name).Value
	End Sub
	''' <summary>
	''' Lists every user from GetDinamizadores, then ticks the rows whose ID is in lUsers; for
	''' example, lUsers {3, 7} ticks only the users with IDs 3 and 7.
	''' </summary>
	Private Sub PreencheUtilizadores(lUsers As List(Of Integer))
		DataGrids.Clear(DGUser)
		For Each osr As Questionarios.OpcaoResposta In Utils.GetDinamizadores
			DGUser.Rows.Add(osr.Valor, False)
			LastRow(DGUser).Tag = osr
		Next
		For Each r As DataGridViewRow In DGUser.Rows
			Dim osr As Questionarios.OpcaoResposta = r.Tag
			r.Cells(dgtUsar.Name).Value = lUsers.Contains(CInt(osr.ID))
		Next
	End Sub
	Public Sub Populate()
		SetBtDeleteTemplate(dgtApagar)
		Dim lDinam = Utils.GetDinamizadores()
		DataGrids.Clear(DG)
		DataGrids.Clear(DGUser)
		For Each eq As Equipas.Equipa In Equipas.EquipasService.Get(UserSession.Get.AnoLetivo)
			DG.Rows.Add(eq.Ativo, eq.Nome)
			Dim users As String = ""
			' With no matching users the tooltip is left empty.
			Dim lUs = lDinam.FindAll(Function(x) eq.lUtilizadores.Contains(CInt(x.ID)))
			If lUs IsNot Nothing Then users = String.Join(vbNewLine, lUs.Select(Function(x) x.Valor))
			LastRow(DG).Cells(dgtNome.Name).ToolTipText = users
			LastRow(DG).Tag = eq
		Next
		If DG.Rows.Count > 0 Then
			DG.CurrentCell = DG.Rows(0).Cells(0)
			' Calling the handler directly is what loads the first team's users into the user
			' grid.
			DG_CellClick(DG, New Gizmox.WebGUI.Forms.DataGridViewCellEventArgs(0, 0))
		End If
	End Sub

	Private Sub Apagar()
		Equipas.EquipasService.Delete(DG.CurrentRow.Tag)
		DG.Rows.Remove(DG.CurrentRow)
		DGUser.Rows.Clear()
	End Sub

	Private Sub btAdd_Click(sender As Object, e As EventArgs) Handles btAdd.Click
		Dim eq As Equipas.Equipa = New Equipas.Equipa With {.Ativo = True, .AnoLetivo = UserSession.Get.AnoLetivo, .lUtilizadores = New List(Of Integer)}
		' A new team exists only in the grid until it is saved with a name and at least one ticked
		' user.
		DG.Rows.Add(eq.Ativo, eq.Nome)
		LastRow(DG).Tag = eq
	End Sub

	Private Sub txtPesquisa_TextChanged(sender As Object, e As EventArgs) Handles txtPesquisa.TextChanged
		Dim s As String = txtPesquisa.Text.ToUpper.StripAccents
		Dim lIndexes As New List(Of Integer)
		For Each r As DataGridViewRow In DGUser.Rows
			If CType(r.Tag, Questionarios.OpcaoResposta).Valor.ToUpper.StripAccents.Contains(s) Then
				lIndexes.Add(r.Index)
			End If
		Next
		' Matching users are moved to the top of the grid, and rows that don't match stay visible.
		For Each i In lIndexes
			DataGrids.MoveRow(DGUser, i, 0)
		Next
	End Sub

	Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
		If DG.CurrentRow Is Nothing Then Return
		Dim eq As Equipas.Equipa = DG.CurrentRow.Tag
		eq.Ativo = DG.CurrentRow.Cells(dgtAtivo.Name).Value
		eq.Nome = Convert.ToString(DG.CurrentRow.Cells(dgtNome.Name).Value).Trim
		If eq.Nome = "" Then
			MyMsg.W("Não preencheu um nome para esta equipa.")
			Return
		End If
		' Membership is rebuilt from the ticks, and a team with no ticked users is refused.
		Dim lUsers As New List(Of Integer)
		For Each r As DataGridViewRow In DGUser.Rows
			Dim osr As Questionarios.OpcaoResposta = r.Tag
			If r.Cells(dgtUsar.Name).Value Then lUsers.Add(CInt(osr.ID))
		Next
		If lUsers.Count = 0 Then
			MyMsg.W("Não selecionou qualquer utilizador para esta equipa.")
			Return
		End If
		eq.lUtilizadores = lUsers
		Equipas.EquipasService.Save(eq)
		' Reloading rebuilds both grids from stored data and selects the first team again.
		Populate()
	End Sub

	Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
		MyMsg.YN("Deseja recuperar as equipas do ano anterior?" & vbNewLine & "Se já possuir equipas criadas com o mesmo nome das anteriores estas não serão criadas.", AddressOf RecuperaEquipas)
	End Sub
	Private Sub RecuperaEquipas()
		Equipas.EquipasService.RestoreEquipasAnoAnterior(UserSession.Get.AnoLetivo)
		Populate()
	End Sub
End Class
