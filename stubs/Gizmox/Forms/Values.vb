' Stand-in for Visual WebGUI (Gizmox.WebGUI.Forms): small value types of the forms. BorderColor and
' BorderWidth are Visual WebGUI's own and are kept as values; the others hand on to their WinForms
' namesakes.
Imports System.Drawing
Imports SWF = System.Windows.Forms

Namespace Gizmox.WebGUI.Forms

    ''' <summary>The colour of a control's border (a Color converts to it).</summary>
    Public Structure BorderColor
        Public Sub New(color As Color)
            Me.Color = color
        End Sub

        Public ReadOnly Property Color As Color

        Public Shared Widening Operator CType(color As Color) As BorderColor
            Return New BorderColor(color)
        End Operator
    End Structure

    ''' <summary>The width of each side of a control's border (an Integer converts to it).</summary>
    Public Structure BorderWidth
        Public Sub New(all As Integer)
            Me.New(all, all, all, all)
        End Sub

        Public Sub New(left As Integer, top As Integer, right As Integer, bottom As Integer)
            Me.Left = left
            Me.Top = top
            Me.Right = right
            Me.Bottom = bottom
        End Sub

        Public ReadOnly Property Left As Integer
        Public ReadOnly Property Top As Integer
        Public ReadOnly Property Right As Integer
        Public ReadOnly Property Bottom As Integer

        Public Shared Widening Operator CType(all As Integer) As BorderWidth
            Return New BorderWidth(all)
        End Operator
    End Structure

    ''' <summary>Inner or outer spacing; converts to the WinForms Padding it is assigned to.</summary>
    Public Structure Padding
        Private ReadOnly _value As SWF.Padding

        Public Sub New(all As Integer)
            _value = New SWF.Padding(all)
        End Sub

        Public Sub New(left As Integer, top As Integer, right As Integer, bottom As Integer)
            _value = New SWF.Padding(left, top, right, bottom)
        End Sub

        Public Shared Widening Operator CType(p As Padding) As SWF.Padding
            Return p._value
        End Operator
    End Structure

    Public Class ColumnStyle
        Inherits SWF.ColumnStyle

        Public Sub New(sizeType As SizeType, width As Single)
            MyBase.New(CType(sizeType, SWF.SizeType), width)
        End Sub
    End Class

    Public Class RowStyle
        Inherits SWF.RowStyle

        Public Sub New(sizeType As SizeType, height As Single)
            MyBase.New(CType(sizeType, SWF.SizeType), height)
        End Sub
    End Class

    Public NotInheritable Class Cursors
        Public Shared ReadOnly Property Arrow As SWF.Cursor = SWF.Cursors.Arrow
        Public Shared ReadOnly Property [Default] As SWF.Cursor = SWF.Cursors.Default
        Public Shared ReadOnly Property Hand As SWF.Cursor = SWF.Cursors.Hand
        Public Shared ReadOnly Property SizeAll As SWF.Cursor = SWF.Cursors.SizeAll
        Public Shared ReadOnly Property WaitCursor As SWF.Cursor = SWF.Cursors.WaitCursor
    End Class

End Namespace
