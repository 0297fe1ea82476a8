' Maps each period of the year before the given school year to an equivalent period of that year,
' and returns the pairs through a callback. Populate fills the grid and the dropdown, and the save
' handler collects the choices keyed by the old period's Id.
Imports PAAServices
Imports InovarMais.Core.Extensions
Imports InovarMais.Core.Web.Extensions.UI

Public Class JConfigPeriodosEquivalencia
	Private myAnoLetivo As Integer
	Private myAct As Action(Of Dictionary(Of Integer, Integer))

	Public Sub Populate(anoLetivo As Integer, actEq As Action(Of Dictionary(Of Integer, Integer)))
		myAnoLetivo = anoLetivo
		myAct = actEq

		dgtMomento.ReadOnly = True

		DG.Clear()
		For Each item In Momentos.MomentosService.Get(myAnoLetivo - 1)
			DG.Rows.Add(item.Designacao, 0)
			DG.LastRow.Tag = item
		Next

		Dim [option] As New DataTable
		[option].SetStructure
		' Key 0 is the placeholder, and saving is refused while any row still holds it.
		[option].Rows.Add(0, "<Selecionar>")
		Momentos.MomentosService.Get(myAnoLetivo).ForEach(Sub(x) [option].Rows.Add(x.Id, x.Designacao))
		dgtEq.SetDataSource([option], "Key", "Value")
	End Sub

	Private Sub btnAdicionar_Click(sender As Object, e As EventArgs)
		DG.Rows.Add()
		DG.LastRow.Tag = New Momentos.Momento
	End Sub

	Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click

		Dim result As Dictionary(Of Integer, Integer) = New Dictionary(Of Integer, Integer)
		For Each row As Gizmox.WebGUI.Forms.DataGridViewRow In DG.Rows
			Dim m As Momentos.Momento = row.Tag
			' The key comes from the Momento that Populate stored in the row's Tag.
			result(m.Id) = row.Cells(dgtEq.Index).Value
		Next


		If result.Values.Contains(0) Then
			MyMsg.W("Não escolheu uma equivalência para todas as opções.")
			Return
		End If

		' The form closes before the callback runs, so the caller gets the result after this
		' dialog is gone.
		Close()
		Dispose()
		myAct.Invoke(result)
	End Sub

	''' <summary>
	''' An empty result means the start date is not after the end date.
	''' </summary>
	Private Function BadDataOnHelper(inicio As Date, termo As Date, periodo As String) As String
		If inicio > termo Then
			Return "A data de início do {0} não pode ser maior que a de termo.".FormatWith(periodo)
		End If
		Return ""
	End Function

End Class
