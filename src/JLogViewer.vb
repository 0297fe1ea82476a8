' Builds one filter check box per log action. Each tick or untick rereads every checked box and
' turns each action into a group key with the menu id stored by Populate. It then reloads the grid
' with those groups' entries, newest first.
Imports Gizmox.WebGUI.Forms
Imports InovarMais.Core.Extensions
Imports InovarMais.Core.Web.Extensions.UI

Public Class JLogViewer
    Dim menuId As LogId
    Sub Populate(ByVal menu As LogId, ByVal lActions As List(Of LogId))
        menuId = menu
        For Each log As LogId In lActions
            Dim c As CheckBox = CriaCheck(log)
            flowFiltros.Controls.Add(c)
        Next
    End Sub
    Private Function CriaCheck(l As LogId) As CheckBox
        Dim newCheck = New CheckBox
        newCheck.Text = l.GetDescription
        ' Tag keeps the action so RunFilters can recover it when the box is checked.
        newCheck.Tag = l
        newCheck.Font = New Font("Trebuchet MS", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        newCheck.Width = 170
        newCheck.Margin = New Padding(10, 0, 0, 0)
        AddHandler newCheck.CheckedChanged, AddressOf CheckedChange
        Return newCheck
    End Function
    Private Sub CheckedChange(sender As Object, e As EventArgs)
        RunFilters()
    End Sub
    Private Sub RunFilters()
        Dim lFilters As New List(Of LogId)
        ' With nothing checked, an empty key list is passed on.
        For Each ctrl As CheckBox In flowFiltros.Controls
            If ctrl.Checked Then
                lFilters.Add(CType(ctrl.Tag, LogId))
            End If
        Next
        FillDG(lFilters)
    End Sub
    Private Sub FillDG(log As List(Of LogId))
        DG.Clear
        Dim lGrupos = log.Select(Function(x) LogHelper.BuildKey(menuId, x)).ToList
        DG.RowsDefaultCellStyle.WrapMode = DataGridViewTriState.True
        ' Only each entry's value goes into its row.
        For Each l In PAAServices.Log.LogService.GetByGroup(lGrupos).OrderByDescending(Function(x) x.data)
            DG.Rows.Add(l.value)
        Next
        DG.AutoResizeRows()
    End Sub
End Class
