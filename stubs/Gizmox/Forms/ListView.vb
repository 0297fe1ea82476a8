' Stand-in for Visual WebGUI (Gizmox.WebGUI.Forms): the list view, its items and column headers. As in
' Visual WebGUI, a cell can hold a control (SubItems.Add(control)), an item can carry a panel shown under
' its row (Items.Add(control, text)), and items can be dragged onto the items named as their drag
' targets, which raises DragDrop with DragDropEventArgs (Source, ExplicitTarget) on the target item.
' The list view places the controls of its cells over the cells' bounds.
Imports System.Drawing
Imports System.Runtime.CompilerServices
Imports SWF = System.Windows.Forms

Namespace Gizmox.WebGUI.Forms

    Partial Public Class ListView
        Inherits SWF.ListView

        Private WithEvents _layoutTimer As New SWF.Timer With {.Interval = 100}
        Private _placed As New HashSet(Of SWF.Control)

        ''' <summary>As in Visual WebGUI, the list shows its items as rows under its column headers (View is Details).</summary>
        Public Sub New()
            AllowDrop = True
            View = SWF.View.Details
        End Sub

        Public Property DataMember As String
        Public Property UseInternalPaging As Boolean

        ''' <summary>The index of the first selected item, or -1.</summary>
        Public ReadOnly Property SelectedIndex As Integer
            Get
                Return If(SelectedIndices.Count > 0, SelectedIndices(0), -1)
            End Get
        End Property

        ''' <summary>The first selected item; setting it selects only that item.</summary>
        Public Property SelectedItem As ListViewItem
            Get
                Return If(SelectedItems.Count > 0, CType(SelectedItems(0), ListViewItem), Nothing)
            End Get
            Set(value As ListViewItem)
                SelectedItems.Clear()
                value.Selected = True
            End Set
        End Property

        ''' <summary>
        ''' As in Visual WebGUI, ItemCheck comes once the item's state has changed (WinForms raises it before
        ''' the change, then ItemChecked after it): it is raised here from ItemChecked.
        ''' </summary>
        Protected Overrides Sub OnItemCheck(e As SWF.ItemCheckEventArgs)
            If TypeOf e Is ItemCheckEventArgs Then MyBase.OnItemCheck(e)
        End Sub

        Protected Overrides Sub OnItemChecked(e As SWF.ItemCheckedEventArgs)
            MyBase.OnItemChecked(e)
            Dim estado = If(e.Item.Checked, SWF.CheckState.Checked, SWF.CheckState.Unchecked)
            OnItemCheck(New ItemCheckEventArgs(e.Item.Index, estado, If(e.Item.Checked, SWF.CheckState.Unchecked, SWF.CheckState.Checked)))
        End Sub

        Protected Overrides Sub OnHandleCreated(e As EventArgs)
            MyBase.OnHandleCreated(e)
            _layoutTimer.Start()
            ' Mono makes the list's window again when its border changes once it is shown (the house style's FixedSingle),
            ' and makes the rows' window over the column headers' one: the stacking is set back once they are made.
            If RecreatingHandle Then BeginInvoke(New SWF.MethodInvoker(
                Sub() GetType(SWF.Control).GetMethod("UpdateChildrenZOrder", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Me, Nothing)))
        End Sub

        Protected Overrides Sub OnHandleDestroyed(e As EventArgs)
            _layoutTimer.Stop()
            MyBase.OnHandleDestroyed(e)
        End Sub

        ''' <summary>Places the controls of the cells over their cells, and each item's panel under its row.</summary>
        Private Sub PlaceItemControls() Handles _layoutTimer.Tick
            ' The rows are as high as the controls in their cells (Mono's rows are as high as the small images);
            ' a panel fills its cell, as in Visual WebGUI, and gives the row no height.
            Dim altura = Items.OfType(Of ListViewItem)().SelectMany(Function(i) i.CellControls.Values).Where(Function(c) TypeOf c IsNot SWF.Panel).
                Select(Function(c) If(TypeOf c Is SWF.Label, c.PreferredSize.Height, c.Height)).DefaultIfEmpty(0).Max()
            If altura > Font.Height AndAlso (SmallImageList Is Nothing OrElse SmallImageList.ImageSize.Height < altura) Then
                SmallImageList = New SWF.ImageList With {.ImageSize = New Size(1, Math.Min(altura, 256))}
            End If
            Dim shown As New HashSet(Of SWF.Control)
            ' The rows scrolled above the first one shown have their controls taken out, or they would cover the column headers.
            Dim topo = If(TopItem Is Nothing, Integer.MinValue, TopItem.Bounds.Top)
            For Each item As ListViewItem In Items.OfType(Of ListViewItem)().Where(Function(i) i.Bounds.Top >= topo)
                For Each cell In item.CellControls
                    ' The first cell's control leaves the item's check box free.
                    If cell.Key = 0 Then
                        Place(cell.Value, item.GetBounds(SWF.ItemBoundsPortion.Label), shown)
                    ElseIf cell.Key < item.SubItems.Count Then
                        Place(cell.Value, item.SubItems(cell.Key).Bounds, shown)
                    End If
                Next
                ' An item's panel is in the list while it is shown (Mono does not show a hidden child that is shown again).
                Dim panelItem = TryCast(item, ListViewPanelItem)
                Dim panel = If(panelItem Is Nothing, Nothing, CType(panelItem.Panel, SWF.Control))
                If panel IsNot Nothing AndAlso panel.Visible Then
                    Place(panel, New Rectangle(item.Bounds.Left, item.Bounds.Bottom, ClientSize.Width, panel.Height), shown)
                End If
            Next
            For Each c In _placed.Except(shown).ToList()
                ' As in the browser, the focus does not stay on a control that leaves the page: the list takes it.
                If c.ContainsFocus Then Focus()
                Controls.Remove(c)
            Next
            _placed = shown
        End Sub

        Private Sub Place(control As SWF.Control, bounds As Rectangle, shown As HashSet(Of SWF.Control))
            ' The cell gives the control its place: a Dock set for the cell would dock it to the whole list.
            If control.Dock <> SWF.DockStyle.None Then control.Dock = SWF.DockStyle.None
            If control.Parent IsNot Me Then Controls.Add(control)
            If control.Bounds <> bounds Then control.Bounds = bounds
            shown.Add(control)
        End Sub

        Protected Overrides Sub OnItemDrag(e As SWF.ItemDragEventArgs)
            MyBase.OnItemDrag(e)
            Dim item = TryCast(e.Item, ListViewItem)
            If item IsNot Nothing AndAlso item.AllowDrag Then DoDragDrop(item, SWF.DragDropEffects.Move)
        End Sub

        Private Function DropTarget(e As SWF.DragEventArgs, ByRef source As ListViewItem) As ListViewItem
            source = TryCast(e.Data.GetData(GetType(ListViewItem)), ListViewItem)
            If source Is Nothing Then source = TryCast(e.Data.GetData(GetType(ListViewPanelItem)), ListViewItem)
            Dim p = PointToClient(New Point(e.X, e.Y))
            Dim target = TryCast(GetItemAt(p.X, p.Y), ListViewItem)
            If source Is Nothing OrElse target Is Nothing OrElse Not target.AllowDrop Then Return Nothing
            If source.DragTargets Is Nothing OrElse Not source.DragTargets.Contains(target) Then Return Nothing
            If source.ExcludedDragTargets IsNot Nothing AndAlso source.ExcludedDragTargets.Contains(target) Then Return Nothing
            Return target
        End Function

        Protected Overrides Sub OnDragOver(e As SWF.DragEventArgs)
            MyBase.OnDragOver(e)
            Dim source As ListViewItem = Nothing
            e.Effect = If(DropTarget(e, source) Is Nothing, SWF.DragDropEffects.None, SWF.DragDropEffects.Move)
        End Sub

        Protected Overrides Sub OnDragDrop(e As SWF.DragEventArgs)
            MyBase.OnDragDrop(e)
            Dim source As ListViewItem = Nothing
            Dim target = DropTarget(e, source)
            If target IsNot Nothing Then target.OnDragDrop(New DragDropEventArgs(source, target))
        End Sub

    End Class

    Public Class ListViewItem
        Inherits SWF.ListViewItem
        Implements Component

        ''' <summary>An item made without text: as in Visual WebGUI, its first added subitem is its first cell.</summary>
        Public Sub New()
            MyBase.New()
            _primeiraCelulaLivre = True
        End Sub

        Public Sub New(text As String)
            MyBase.New(text)
        End Sub

        ''' <summary>True until the first subitem of an item made without text is added (it fills the first cell).</summary>
        Private _primeiraCelulaLivre As Boolean

        ''' <summary>Raised on the item an item was dropped on (Visual WebGUI drag and drop).</summary>
        Public Event DragDrop As SWF.DragEventHandler Implements Component.DragDrop

        Public Property CustomTemplate As String Implements Component.CustomTemplate
        Public Property AllowDrag As Boolean
        Public Property AllowDrop As Boolean
        Public Property DragTargets As Component() Implements Component.DragTargets
        Public Property ExcludedDragTargets As Component() Implements Component.ExcludedDragTargets

        ''' <summary>The controls in the cells of the item, by subitem index.</summary>
        Friend ReadOnly Property CellControls As New Dictionary(Of Integer, SWF.Control)

        Public Shadows ReadOnly Property SubItems As ListViewSubItemCollection
            Get
                Return New ListViewSubItemCollection(Me)
            End Get
        End Property

        Private Property Component_Tag As Object Implements Component.Tag
            Get
                Return Tag
            End Get
            Set(value As Object)
                Tag = value
            End Set
        End Property

        Public Sub OnDragDrop(e As DragEventArgs)
            RaiseEvent DragDrop(Me, e)
        End Sub

        ''' <summary>The subitems of an item; a subitem may hold a control.</summary>
        Public Class ListViewSubItemCollection
            Private ReadOnly _owner As ListViewItem

            Friend Sub New(owner As ListViewItem)
                _owner = owner
            End Sub

            Private ReadOnly Property Items As SWF.ListViewItem.ListViewSubItemCollection
                Get
                    Return CType(_owner, SWF.ListViewItem).SubItems
                End Get
            End Property

            Default Public ReadOnly Property Item(index As Integer) As SWF.ListViewItem.ListViewSubItem
                Get
                    Return Items(index)
                End Get
            End Property

            Public ReadOnly Property Count As Integer
                Get
                    Return Items.Count
                End Get
            End Property

            Public Function Add(text As String) As SWF.ListViewItem.ListViewSubItem
                If _owner._primeiraCelulaLivre Then
                    _owner._primeiraCelulaLivre = False
                    Items(0).Text = text
                    Return Items(0)
                End If
                Return Items.Add(text)
            End Function

            ''' <summary>Adds a cell that holds the control; the cell's text is the control's text.</summary>
            Public Function Add(control As Control) As SWF.ListViewItem.ListViewSubItem
                Dim c = CType(control, SWF.Control)
                Dim subItem As SWF.ListViewItem.ListViewSubItem
                If _owner._primeiraCelulaLivre Then
                    _owner._primeiraCelulaLivre = False
                    subItem = Items(0)
                    _owner.CellControls(0) = c
                Else
                    subItem = Items.Add("")
                    _owner.CellControls(Items.Count - 1) = c
                End If
                subItem.Text = c.Text
                AddHandler c.TextChanged, Sub() subItem.Text = c.Text
                Return subItem
            End Function
        End Class

    End Class

    ''' <summary>An item that carries a panel (a control) shown under its row.</summary>
    Public Class ListViewPanelItem
        Inherits ListViewItem

        Public Sub New(panel As Control, text As String)
            MyBase.New(text)
            Me.Panel = panel
        End Sub

        Public ReadOnly Property Panel As Control
    End Class

    Public Module ListViewItemCollectionExtensions
        ''' <summary>Adds an item with text that carries a panel (the control) shown under its row.</summary>
        <Extension>
        Public Function Add(items As SWF.ListView.ListViewItemCollection, panel As Control, text As String) As ListViewPanelItem
            Dim item As New ListViewPanelItem(panel, text)
            items.Add(item)
            Return item
        End Function
    End Module

    Public Class ColumnHeader
        Inherits SWF.ColumnHeader

        ''' <summary>What the column's cells hold (text, or controls).</summary>
        Public Property Type As ListViewColumnType
        Public Property ContentAlign As ExtendedHorizontalAlignment
    End Class

End Namespace
