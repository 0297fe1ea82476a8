' Stand-in for Visual WebGUI (Gizmox.WebGUI.Forms): the event data of the events the forms handle. Each
' derives from its WinForms namesake, and the controls raise their events with these types.
Imports SWF = System.Windows.Forms

Namespace Gizmox.WebGUI.Forms

    Public Delegate Sub FormClosingEventHandler(sender As Object, e As FormClosingEventArgs)
    Public Delegate Sub DataGridViewCellEventHandler(sender As Object, e As DataGridViewCellEventArgs)

    Public Class FormClosingEventArgs
        Inherits SWF.FormClosingEventArgs
        Public Sub New(closeReason As SWF.CloseReason, cancel As Boolean)
            MyBase.New(closeReason, cancel)
        End Sub
    End Class

    Public Class KeyEventArgs
        Inherits SWF.KeyEventArgs
        Public Sub New(keyData As SWF.Keys)
            MyBase.New(keyData)
        End Sub
    End Class

    Public Class ItemCheckEventArgs
        Inherits SWF.ItemCheckEventArgs
        Public Sub New(index As Integer, newCheckValue As SWF.CheckState, currentValue As SWF.CheckState)
            MyBase.New(index, newCheckValue, currentValue)
        End Sub
    End Class

    Public Class DataGridViewCellEventArgs
        Inherits SWF.DataGridViewCellEventArgs
        Public Sub New(columnIndex As Integer, rowIndex As Integer)
            MyBase.New(columnIndex, rowIndex)
        End Sub
    End Class

    Public Class DataGridViewSortCompareEventArgs
        Inherits SWF.DataGridViewSortCompareEventArgs
        Public Sub New(column As SWF.DataGridViewColumn, cellValue1 As Object, cellValue2 As Object, rowIndex1 As Integer, rowIndex2 As Integer)
            MyBase.New(column, cellValue1, cellValue2, rowIndex1, rowIndex2)
        End Sub
    End Class

    Public Class DragEventArgs
        Inherits SWF.DragEventArgs
        Public Sub New()
            ' Every drag event built here carries no data, a position of 0,0, no keys and Move as
            ' both the allowed and the current effect, whatever was dragged, unlike WinForms,
            ' whose drag events carry the dragged data and the mouse position.
            MyBase.New(Nothing, 0, 0, 0, SWF.DragDropEffects.Move, SWF.DragDropEffects.Move)
        End Sub
    End Class

    ''' <summary>A drop of one component (Source) on another (ExplicitTarget).</summary>
    Public Class DragDropEventArgs
        Inherits DragEventArgs
        Public Sub New(source As Component, explicitTarget As Component)
            Me.Source = source
            Me.ExplicitTarget = explicitTarget
        End Sub
        Public ReadOnly Property Source As Component
        Public ReadOnly Property ExplicitTarget As Component
    End Class

    Public Class ColumnChooserColumnsVisibilityChangedEventArgs
        Inherits EventArgs
        Public Sub New(changedColumnsVisibility As List(Of DataGridViewColumn))
            Me.ChangedColumnsVisibility = changedColumnsVisibility
        End Sub
        Public ReadOnly Property ChangedColumnsVisibility As List(Of DataGridViewColumn)
    End Class

    Namespace Client

        Public Class ClientEventArgs
            Inherits EventArgs
        End Class

    End Namespace

End Namespace
