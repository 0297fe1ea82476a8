' Stand-in for the maker's user-interface library InovarMais.Core.Web.Extensions.UI: helpers for the
' grids and combo boxes (DataGrids), list views (ListViews) and the other controls (General).
Imports System.Drawing
Imports System.Globalization
Imports System.Runtime.CompilerServices
Imports System.Web
Imports Gizmox.WebGUI.Forms
Imports SWF = System.Windows.Forms

Namespace InovarMais.Core.Web.Extensions.UI

    Public Module DataGrids

        ''' <summary>Removes every row.</summary>
        <Extension>
        Public Sub Clear(dg As DataGridView)
            dg.Rows.Clear()
        End Sub

        ''' <summary>Moves the row at index from to index [to].</summary>
        <Extension>
        Public Sub MoveRow(dg As DataGridView, from As Integer, [to] As Integer)
            Dim row = dg.Rows(from)
            dg.Rows.RemoveAt(from)
            dg.Rows.Insert([to], row)
        End Sub

        ''' <summary>True when the click was not on a cell of a row (a header, or outside the rows).</summary>
        <Extension>
        Public Function SkipCellClick(dg As DataGridView, e As SWF.DataGridViewCellEventArgs) As Boolean
            Return e.RowIndex < 0 OrElse e.RowIndex >= dg.Rows.Count OrElse e.ColumnIndex < 0
        End Function

        ''' <summary>The grid's values as a table whose columns are named by the grid's header texts.</summary>
        <Extension>
        Public Function ToDataTableByHeaderText(dg As DataGridView, onlyVisible As Boolean) As DataTable
            Dim columns = dg.Columns.Cast(Of SWF.DataGridViewColumn)().Where(Function(c) c.Visible OrElse Not onlyVisible).OrderBy(Function(c) c.DisplayIndex).ToList()
            Dim table As New DataTable()
            For Each c In columns
                ' A header text already taken gets "_" in front (the callers drop such columns).
                Dim nome = c.HeaderText
                While table.Columns.Contains(nome)
                    nome = "_" & nome
                End While
                table.Columns.Add(nome)
            Next
            For Each row As SWF.DataGridViewRow In dg.Rows
                ' The cells as text; a tick box gives "true" or "false" (the callers test for "false").
                table.Rows.Add(columns.Select(Function(c)
                                                  Dim v = row.Cells(c.Index).Value
                                                  If TypeOf v Is Boolean Then Return CObj(If(CBool(v), "true", "false"))
                                                  Return If(v, DBNull.Value)
                                              End Function).ToArray())
            Next
            Return table
        End Function

        ''' <summary>Shows the column chooser: the user picks the visible columns, and the grid raises ColumnChooserColumnsVisibilityChanged.</summary>
        <Extension>
        Public Sub ShowColumnPickerDialog(dg As DataGridView)
            Dim columns = dg.Columns.OfType(Of DataGridViewColumn)().Where(Function(c) Not c.IsExcludedFromColumnChooser).ToList()
            Dim picker As New Form With {.Text = "Colunas", .Size = New Size(300, 400), .StartPosition = FormStartPosition.CenterScreen}
            Dim list As New SWF.CheckedListBox With {.Name = "lstColunas", .Dock = SWF.DockStyle.Fill, .CheckOnClick = True}
            Dim ok As New Button With {.Name = "btnOK", .Text = "OK", .Dock = DockStyle.Bottom}
            For Each c In columns
                list.Items.Add(c.HeaderText, c.Visible)
            Next
            AddHandler ok.Click, Sub()
                                     Dim changed As New List(Of DataGridViewColumn)
                                     For i = 0 To columns.Count - 1
                                         If columns(i).Visible <> list.GetItemChecked(i) Then
                                             columns(i).Visible = list.GetItemChecked(i)
                                             changed.Add(columns(i))
                                         End If
                                     Next
                                     picker.Close()
                                     If changed.Count > 0 Then dg.OnColumnChooserColumnsVisibilityChanged(changed)
                                 End Sub
            picker.Controls.Add(list)
            picker.Controls.Add(ok)
            picker.ShowDialog()
        End Sub

        ''' <summary>Sorts the column by the dates its cells hold (or show, as day-month-year).</summary>
        <Extension>
        Public Sub SortCompareDate(dg As DataGridView, e As SWF.DataGridViewSortCompareEventArgs)
            e.SortResult = Date.Compare(ToDate(e.CellValue1), ToDate(e.CellValue2))
            e.Handled = True
        End Sub

        ''' <summary>Sorts the column by the whole numbers its cells hold (or show).</summary>
        <Extension>
        Public Sub SortCompareInt(dg As DataGridView, e As SWF.DataGridViewSortCompareEventArgs)
            e.SortResult = ToInteger(e.CellValue1).CompareTo(ToInteger(e.CellValue2))
            e.Handled = True
        End Sub

        Private Function ToDate(value As Object) As Date
            Dim d As Date
            If TypeOf value Is Date Then Return CDate(value)
            Return If(Date.TryParse(Convert.ToString(value), CultureInfo.GetCultureInfo("pt-PT"), DateTimeStyles.None, d), d, Date.MinValue)
        End Function

        Private Function ToInteger(value As Object) As Long
            Dim n As Long
            Return If(Long.TryParse(Convert.ToString(value), n), n, Long.MinValue)
        End Function

        ''' <summary>The tags of the rows, in row order.</summary>
        <Extension>
        Public Function GetTags(Of T)(dg As DataGridView) As List(Of T)
            Return dg.Rows.Cast(Of SWF.DataGridViewRow)().Select(Function(r) CType(r.Tag, T)).ToList()
        End Function

        ''' <summary>Binds the column's lists to the table: values from valueMember, texts from displayMember.</summary>
        <Extension>
        Public Sub SetDataSource(column As DataGridViewComboBoxColumn, dt As DataTable, valueMember As String, displayMember As String)
            For Each cell In ComboCells(column)
                cell.ValueMember = valueMember
                cell.DisplayMember = displayMember
                cell.DataSource = dt
            Next
        End Sub

        ''' <summary>Widens the column's lists to their longest text.</summary>
        <Extension>
        Public Sub TrySetAutoDropDownWidth(column As DataGridViewComboBoxColumn)
            For Each cell In ComboCells(column)
                Dim texts = TryCast(cell.DataSource, DataTable)?.Rows.Cast(Of DataRow)().Select(Function(r) Convert.ToString(r(cell.DisplayMember)))
                If texts IsNot Nothing Then cell.DropDownWidth = Math.Max(column.Width, TextsWidth(texts, column.DataGridView?.Font))
            Next
        End Sub

        ''' <summary>Binds the list to the table: values from valueMember, texts from displayMember.</summary>
        <Extension>
        Public Sub SetDataSource(cb As ComboBox, dt As DataTable, valueMember As String, displayMember As String)
            cb.ValueMember = valueMember
            cb.DisplayMember = displayMember
            cb.DataSource = dt
        End Sub

        ''' <summary>Widens the list to its longest text.</summary>
        <Extension>
        Public Sub TrySetAutoDropDownWidth(cb As ComboBox)
            cb.DropDownWidth = Math.Max(cb.Width, TextsWidth(cb.Items.Cast(Of Object)().Select(Function(i) cb.GetItemText(i)), cb.Font))
        End Sub

        ''' <summary>The column's template cell and the cells of its rows.</summary>
        Private Function ComboCells(column As DataGridViewComboBoxColumn) As List(Of SWF.DataGridViewComboBoxCell)
            Dim cells As New List(Of SWF.DataGridViewComboBoxCell) From {CType(column.CellTemplate, SWF.DataGridViewComboBoxCell)}
            If column.DataGridView IsNot Nothing Then
                cells.AddRange(column.DataGridView.Rows.Cast(Of SWF.DataGridViewRow)().Select(Function(r) CType(r.Cells(column.Index), SWF.DataGridViewComboBoxCell)))
            End If
            Return cells
        End Function

        Friend Function TextsWidth(texts As IEnumerable(Of String), font As Font) As Integer
            Return texts.Select(Function(t) SWF.TextRenderer.MeasureText(t, If(font, SWF.Control.DefaultFont)).Width).DefaultIfEmpty(0).Max() + SWF.SystemInformation.VerticalScrollBarWidth
        End Function

    End Module

    Public Module ListViews

        ''' <summary>Moves the item at index from to index [to].</summary>
        <Extension>
        Public Sub MoveItem(lv As ListView, from As Integer, [to] As Integer)
            Dim item = lv.Items(from)
            lv.Items.RemoveAt(from)
            lv.Items.Insert([to], item)
        End Sub

    End Module

    Public Module General

        ''' <summary>True when the selected value is not yet a T (while the list is being bound, or nothing is selected).</summary>
        <Extension>
        Public Function SkipSelectedValueChanged(Of T)(cb As ComboBox) As Boolean
            Return Not TypeOf cb.SelectedValue Is T
        End Function

        ''' <summary>Puts the focus on the text box, after the current event when it cannot take it yet.</summary>
        <Extension>
        Public Sub FocusSure(tb As TextBox)
            If Not tb.Focus() AndAlso tb.IsHandleCreated Then tb.BeginInvoke(New Action(Sub() tb.Focus()))
        End Sub

        ''' <summary>Disposes of the controls in the panel (which removes them from it).</summary>
        <Extension>
        Public Sub DisposeChildren(panel As SWF.Panel)
            For Each child In panel.Controls.Cast(Of SWF.Control)().ToList()
                child.Dispose()
            Next
        End Sub

        ''' <summary>The address of the user's computer (the local computer on the desktop).</summary>
        <Extension>
        Public Function GetCallerIP(c As Control) As String
            Return If(HttpContext.Current?.Request.UserHostAddress, "127.0.0.1")
        End Function

    End Module

End Namespace
