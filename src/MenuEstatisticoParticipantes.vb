' A grid screen that lists activities with their answers to each question and lets the user
' filter, select, export and chart them. Populate stores the view model, rebuilds columns and
' filter controls in PreencheDesign, then fills rows in FillData, and that order is required
' because FillData reads the columns to decide what goes in each cell. Filter changes,
' column-chooser changes and FiltrosAvancadosAplicados bus messages all refill the grid, and most
' of them publish EstatisticaDataChanged for this SessionId. Each row's Tag holds its
' activity/responses pair, which click and checkbox handlers read back.
Imports Gizmox.WebGUI.Forms
Imports InovarMais.Core.Bus
Imports InovarMais.Core.Extensions.Collections
Imports InovarMais.Core.Web.Extensions.UI
Imports CalneVex.BusMsgs
Imports PAAServices
Imports PAAServices.Turmas

Public Class MenuEstatisticoParticipantes
	Implements IHandle(Of FiltrosAvancadosAplicados)

	''' <summary>
	''' Column name to visible flag, loaded per layout key "AnaliseParticipantes" and saved back
	''' when the column chooser changes it; names not present default to visible.
	''' </summary>
	Private visibilidadeColunas As New Dictionary(Of String, Boolean)
	Private vm As MenuEstatisticoParticipantesVM

	Public Sub Populate(ByVal vm As MenuEstatisticoParticipantesVM)
		Me.vm = vm
		Me.visibilidadeColunas = vm.GetColumnsVisibility("AnaliseParticipantes")
		Me.PreencheDesign()
		For Each col As DataGridViewColumn In DG.Columns
			' Runs after PreencheDesign so the rebuilt columns, including the fixed ones, take the
			' saved visibility.
			col.Visible = visibilidadeColunas.Try(col.Name, True)
		Next
		Me.FillData()
	End Sub

	Private Sub PreencheDesign()

		'Limpar datagrid e botoes antes de adicionar
		DG.Rows.Clear()
		' Clearing columns and filter controls lets this run again from the column-chooser handler
		' without duplicating anything.
		DG.Columns.Clear()
		Me.FlowBts.Controls.Clear()

		Dim clmCheckBox = New DataGridViewCheckBoxColumn
		With clmCheckBox
			.HeaderText = " "
			.Name = "ckb"
			.ReadOnly = False
			.ToolTipText = ""
		End With
		DG.Columns.Add(clmCheckBox)
		' Header checkbox in the filter strip that sets every row's selection at once through
		' changeAllState.
		Dim chkbx = New CheckBox
		chkbx.Checked = True
		chkbx.Width = 20
		AddHandler chkbx.CheckedChanged, AddressOf Me.changeAllState
		Me.FlowBts.Controls.Add(chkbx)

		Dim hash = Questionarios.AbreviaturasQuestionarioServices.HashAbreviaturas()
		For Each colMapping As Questionarios.Pergunta In vm.GetColumnsHash()
			' When the question has no stored abbreviation, a placeholder built from the question
			' text is used, so the header falls back to the full text.
			Dim abreviaturasDb As String = hash.Try(colMapping.ID, New Questionarios.AbreviaturasQuestionario With {.Id = 0, .IdQuestao = colMapping.ID, .Designacao = colMapping.Texto}).Designacao

			'Se nao houver uma abreviatura, mete a pergunta completa
			If abreviaturasDb Is Nothing OrElse abreviaturasDb.Trim = "" Then
				abreviaturasDb = colMapping.Texto
			End If

			'Coluna
			Dim clm = New DataGridViewTextBoxColumn
			With clm
				.HeaderText = abreviaturasDb
				' The column and its filter control both use the question ID as name; FilterData
				' and ResizeCombos rely on that shared name to match them.
				.Name = colMapping.ID
				.ReadOnly = True
				' Hidden columns get hidden filter controls too, so the strip stays aligned with
				' the visible columns.
				.Visible = visibilidadeColunas.Try(colMapping.ID, True)
				.ToolTipText = colMapping.Texto
			End With
			DG.Columns.Add(clm)

			'Filtro
			Dim filterType = vm.GetFilterType(colMapping.ID)
			If filterType = MenuEstatisticoParticipantesVM.FilterType.Combo Then
				Dim cbo As New ComboBox
				cbo.Name = colMapping.ID

				cbo.SetDataSource(vm.GetDataSource(colMapping.ID, abreviaturasDb), "Key", "Value")

				cbo.DropDownStyle = ComboBoxStyle.DropDownList																										'Estabelece carateristica 2
				cbo.Visible = visibilidadeColunas.Try(colMapping.ID, True)
				FlowBts.Controls.Add(cbo)
				InovarMais.Core.Web.Style.Styler.ForceApply(cbo)
				cbo.TrySetAutoDropDownWidth()																														'Ajusta a largura da dropdown
				AddHandler cbo.SelectedValueChanged, AddressOf Me.FilterData																						'Seta o filtro
			ElseIf filterType = MenuEstatisticoParticipantesVM.FilterType.Text Then
				Dim text As New WatermarkTextBox()
				text.Name = colMapping.ID
				text.CustomTemplate = "already_styled"
				text.Visible = visibilidadeColunas.Try(colMapping.ID, True)
				text.Height = 21
				text.BorderColor = Drawing.Color.FromArgb(213, 213, 213)
				text.Message = "<" & abreviaturasDb & ">"
				text.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
				text.ForeColor = Drawing.Color.FromArgb(51, 102, 153)
				Me.FlowBts.Controls.Add(text)
				AddHandler text.TextChanged, AddressOf Me.FilterData
			End If
		Next

		'Lupa
		Dim clmShowStudents = New DataGridViewImageColumn()
		With clmShowStudents
			.HeaderText = " "
			.Name = "dgtShowStudents"
			.IsExcludedFromColumnChooser = True
		End With
		DG.Columns.Add(clmShowStudents)

		'Scroll
		Dim clmScroll = New DataGridViewTextBoxColumn()
		With clmScroll
			.HeaderText = " "
			.Name = "dgtScroll"
			.IsExcludedFromColumnChooser = True
			.ReadOnly = True
		End With
		DG.Columns.Add(clmScroll)

		Me.ResizeColumns()
	End Sub

	Private Sub changeAllState(sender As Object, e As EventArgs)
		Dim chkbx = TryCast(sender, CheckBox)
		For Each row As DataGridViewRow In DG.Rows
			row.Cells("ckb").Value = chkbx.Checked
		Next
	End Sub

	Private Sub FilterData(sender As Object, e As EventArgs)
		Dim cbo = TryCast(sender, ComboBox)
		Dim txt = TryCast(sender, WatermarkTextBox)

		Dim filtros = vm.GetFilters()
		' The changed control's value replaces that question's whole filter list with one entry,
		' leaving filters for other questions untouched.
		If Not cbo Is Nothing Then filtros(cbo.Name) = {CStr(cbo.SelectedValue)}.ToList()
		If Not txt Is Nothing Then filtros(txt.Name) = {txt.Text}.ToList()

		vm.SetFilters(filtros)
		FillData()
		Bus.Publish(New EstatisticaDataChanged(SessionId))
	End Sub

	Private Sub FillData()
		Me.DG.Clear()

		For Each kvp In vm.GetAwesomeData()
			Dim atividade = kvp.Key
			Dim vals As New List(Of Object)
			' Goes into "ckb", the first column, so every refilled row starts selected; the other
			' fixed columns are skipped below and come after all question columns, so values stay
			' in column order.
			vals.Add(True)
			For Each col As DataGridViewColumn In Me.DG.Columns
				If col.Name.IsIn({"dgtScroll", "ckb", "dgtShowStudents"}) Then Continue For
				' This fixed-ID column shows the participant count, the students plus the
				' non-students of the activity.
				If col.Name = "08ae422e-3e97-461b-8730-7d2cbae6b05c" Then
					vals.Add(kvp.Value.Alunos.Count + kvp.Value.NaoAlunos.Count)
				Else
					Dim val As String = atividade.GetAnswer(col.Name)
					' Answers are cut to at most 1000 characters; shorter ones are kept whole.
					vals.Add(val.Substring(0, {val.Length, 1000}.Min()))
				End If
			Next

			DG.Rows.Add(vals.ToArray())
			' The pair is kept on the row so clicks and checkbox edits can find the activity and
			' its responses.
			DG.LastRow().Tag = kvp

			' The student-list icon appears only on locked activities and only for the Aprovador
			' profile.
			If atividade.Locked AndAlso UserSession.Get().currentProfile.ID = Utilizadores.Perfil.Aprovador.ID Then DG.LastRow().Cells("dgtShowStudents").Value = MyResources.GetIcon(MyResourcesIcons.docs)
		Next
		DG.Update()
		lblTotal.Text = "Nº registos: " & DG.Rows.Count
	End Sub

	Private Sub DG_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DG.CellClick
		If DG.SkipCellClick(e) Then Return
		Dim r = CType(DG.CurrentRow.Tag, KeyValuePair(Of Atividades.Atividade, Atividades.AllResponses))

		' For an Aprovador the image column opens a dialog of student names keyed by process
		' number; for other profiles the click falls through and shows the details instead.
		If e.ColumnIndex = DG.Columns("dgtShowStudents").Index Then
			If (UserSession.Get().currentProfile.ID = Utilizadores.Perfil.Aprovador.ID) Then
				Dim frm = New JShowStudentsNames
				frm.Populate(r.Value.Alunos.ToDictionary(Function(x) x.Processo, Function(f) AlunoTurmaService.GetNomeAluno(f.Processo)))
				frm.ShowDialog()
				Return
			End If
		ElseIf e.ColumnIndex = DG.Columns("ckb").Index Then
			Return
		End If
		Bus.Publish(New ShowDetails(SessionId, r.Key))

	End Sub

	''' <summary>
	''' Bound to CellValueChanged, so it runs for any change to a checkbox value, including those
	''' made by changeAllState.
	''' </summary>
	Private Sub DG_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles DG.CellValueChanged
		If e.ColumnIndex = DG.Columns("ckb").Index Then
			Dim isSelected = CBool(DG.Rows(e.RowIndex).Cells(e.ColumnIndex).Value)
			Dim r = CType(DG.Rows(e.RowIndex).Tag, KeyValuePair(Of Atividades.Atividade, Atividades.AllResponses))
			If isSelected Then
				' Checked rows are added to a session dictionary keyed by activity, and unchecked
				' rows are removed from it.
				UserSession.Get().listaAtividadesParticipantesParaGraficos(r.Key) = r.Value
			Else
				UserSession.Get().listaAtividadesParticipantesParaGraficos.Remove(r.Key)
			End If

			Bus.Publish(New EstatisticaDataChanged(SessionId))

		End If
	End Sub

	Private Sub DGVAtividades_ColumnChooserColumnsVisibilityChanged(sender As Object, e As ColumnChooserColumnsVisibilityChangedEventArgs) Handles DG.ColumnChooserColumnsVisibilityChanged
		' Only the changed columns are merged in and saved before the grid is rebuilt, because
		' PreencheDesign also sets filter-control visibility; FillData must follow since the
		' rebuild clears the rows.
		e.ChangedColumnsVisibility.ForEach(Sub(x) visibilidadeColunas(x.Name) = x.Visible)
		vm.SetColumnsVisibility(visibilidadeColunas, "AnaliseParticipantes")
		Me.PreencheDesign()
		Me.FillData()
	End Sub

	Private Sub MenuEstatistico_Load(sender As Object, e As EventArgs) Handles MyBase.Load
		Bus.Register(Of FiltrosAvancadosAplicados)(Me)
	End Sub

	Private Sub DG_Resize(sender As Object, e As EventArgs) Handles Me.Resize
		Me.ResizeColumns()
	End Sub

	Public Sub ResizeColumns()
		' Returns when the columns are not built yet, for example on a resize before Populate.
		If DG.Columns("dgtScroll") Is Nothing Then Return
		Dim specialColumns = {DG.Columns("dgtScroll").Index, DG.Columns("ckb").Index, DG.Columns("dgtShowStudents").Index, DG.Columns("65c2705a-f8b0-42f8-bb3f-4a93eef4c592").Index}
		DG.Columns("dgtShowStudents").Width = 22
		DG.Columns("65c2705a-f8b0-42f8-bb3f-4a93eef4c592").Width = 35
		DG.Columns("dgtScroll").Width = 20
		DG.Columns("ckb").Width = 20

		' The width left after a fixed 134 is shared among the visible question columns, and the
		' special columns keep the fixed widths set above.
		Dim tamanhoContent = Me.Width - 134
		Dim nColumns As Integer = 0
		For Each c As DataGridViewColumn In DG.Columns
			If c.Visible AndAlso Not specialColumns.Contains(c.Index) Then nColumns += 1
		Next

		Dim width As Double = If(nColumns = 0, 0, tamanhoContent / nColumns)
		Dim widthFloor As Double = Math.Floor(width)
		' The rounding remainder goes to the first shared column; with 866 px over 4 columns,
		' width is 216.5, so the first gets 216 + 2 = 218 and the rest 216, a total of 866.
		Dim extra As Integer = (width - widthFloor) * nColumns

		Dim i As Integer = 0
		For Each c As DataGridViewColumn In DG.Columns
			If c.Visible AndAlso Not specialColumns.Contains(c.Index) Then
				If i = 0 Then
					c.Width = widthFloor + extra
				Else
					c.Width = widthFloor
				End If
				i = i + 1
			End If
		Next

		DG.Update()
		ResizeCombos()
	End Sub

	Private Sub ResizeCombos()
		For Each c As Control In Me.FlowBts.Controls
			Dim cbo = TryCast(c, ComboBox)
			Dim txt = TryCast(c, WatermarkTextBox)
			' Filter controls take their matching column's width by name; the select-all CheckBox
			' matches neither cast and keeps its own width.
			If Not cbo Is Nothing Then cbo.Width = DG.Columns(cbo.Name).Width
			If Not txt Is Nothing Then txt.Width = DG.Columns(txt.Name).Width
		Next
	End Sub

	Private Sub Button1_Click(sender As Object, e As EventArgs) Handles btnConfigurarColunas.Click
		DG.ShowColumnPickerDialog()
	End Sub

	Private Sub btExcel_Click(sender As Object, e As EventArgs) Handles btExcel.Click
		Dim dt = DG.ToDataTableByHeaderText(True)

		Dim rowsToRemove As New List(Of DataRow)
		For Each r As DataRow In dt.Rows
			' Rows whose first cell, the selection checkbox, reads "false" are unselected and are
			' left out of the export.
			If r.Item(0).ToString = "false" Then rowsToRemove.Add(r)
		Next
		rowsToRemove.ForEach(Sub(x) dt.Rows.Remove(x))

		'Remover a coluna da checkbox e a coluna da imagem de ver os alunos
		Dim columnsToRemove As New List(Of String)
		For Each c As DataColumn In dt.Columns
			' Columns with blank headers (checkbox, image, scroll) and headers starting with "_"
			' are dropped from the export.
			If c.ColumnName.Trim = "" Then columnsToRemove.Add(c.ColumnName)
			If c.ColumnName.Trim.StartsWith("_") Then columnsToRemove.Add(c.ColumnName)
		Next
		For Each col In columnsToRemove
			dt.Columns.Remove(col)
		Next

		Dim excel = ExpExcel.GetExcel(dt)
		Me.SendFile(excel, "estatistica.xlsx", InovarMais.Core.[Shared].DownloadContentType.Excel)
	End Sub

	Public ReadOnly Property Identity() As String Implements IHandle(Of FiltrosAvancadosAplicados).Identity
		Get
			' Ties this handler to the form's session id on the bus.
			Return SessionId
		End Get
	End Property

	Public Sub React(ByVal message As FiltrosAvancadosAplicados) Implements IHandle(Of FiltrosAvancadosAplicados).React
		' Advanced filters live in the view model, so only a refill is needed here, with no
		' rebuild of the columns.
		Me.FillData()
		Bus.Publish(New EstatisticaDataChanged(SessionId))
	End Sub

	Private Sub btGraficos_Click(sender As Object, e As EventArgs) Handles btGraficos.Click
		Dim frm As New MenuGraficosOnPopUp
		frm.Populate(Graficos.OrigemGrafico.AvaliacaoParticipantes)
		frm.ShowDialog()
	End Sub

	Private Sub btImpressoes_Click(sender As Object, e As EventArgs) Handles btImpressoes.Click
		Dim frm As New JImpressoesPicker
		' The print picker receives every activity in the current data, not only the checked rows.
		frm.Populate(TipoDocumento.AvaliacaoParticipantes, vm.GetAwesomeData().Keys.ToList())
		frm.ShowDialog()
	End Sub


End Class
