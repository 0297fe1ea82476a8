' Stand-in for Visual WebGUI (Gizmox.WebGUI.Forms): Component and Control, the common bases of the
' controls. Each control class here derives from its System.Windows.Forms namesake, so the two common
' bases are interfaces that every control class implements (ControlMembers.vb), each member handing on
' to the inherited WinForms member. A list view item is a Component too.
Imports SWF = System.Windows.Forms
Imports Gizmox.WebGUI.Common.Interfaces

Namespace Gizmox.WebGUI.Forms

    Public Interface Component
        Property Tag As Object
        Property CustomTemplate As String
        Property DragTargets As Component()
        Property ExcludedDragTargets As Component()
        Event DragDrop As SWF.DragEventHandler
    End Interface

    Public Interface Control
        Inherits Component
        Property Visible As Boolean
        Property Enabled As Boolean
        Property Margin As SWF.Padding
        Property Width As Integer
        Property Text As String
        Property Dock As SWF.DockStyle
        ReadOnly Property Controls As SWF.Control.ControlCollection
        ReadOnly Property Context As IContext
        Event Click As EventHandler
    End Interface

End Namespace
