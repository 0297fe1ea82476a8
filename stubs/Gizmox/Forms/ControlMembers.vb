' Stand-in for Visual WebGUI (Gizmox.WebGUI.Forms): the members that every control class shares.
' The same block repeats in each control class: the Visual WebGUI values kept as they are set, the
' context, client actions, and the Component/Control interface members handing on to WinForms.
Imports SWF = System.Windows.Forms
Imports Gizmox.WebGUI.Common.Interfaces
Imports Gizmox.WebGUI.Hosting

Namespace Gizmox.WebGUI.Forms

    Partial Public Class Form
        Implements Control

        Public Property CustomTemplate As String Implements Component.CustomTemplate
        Public Property CustomStyle As String
        Public Property BorderColor As BorderColor
        Public Property BorderWidth As BorderWidth
        Public Property AllowDrag As Boolean
        Public Property DragTargets As Component() Implements Component.DragTargets
        Public Property ExcludedDragTargets As Component() Implements Component.ExcludedDragTargets

        Public ReadOnly Property Context As IContext Implements Control.Context
            Get
                Return DesktopHost.Current.Context
            End Get
        End Property

        ''' <summary>Runs the client action ("open", url, target) when the control is clicked.</summary>
        Public Sub RegisterClientAction(action As String, ParamArray args As String())
            AddHandler Click, Sub() DesktopHost.RunClientAction(action, args)
        End Sub

        ''' <summary>A form takes a colour that is not opaque as opaque.</summary>
        Public Overrides Property BackColor As Drawing.Color
            Get
                Return MyBase.BackColor
            End Get
            Set(value As Drawing.Color)
                If value.A < 255 Then value = Drawing.Color.FromArgb(255, value)
                MyBase.BackColor = value
            End Set
        End Property

        Private Property Component_Tag As Object Implements Component.Tag
            Get
                Return Tag
            End Get
            Set(value As Object)
                Tag = value
            End Set
        End Property

        Private Property Control_Visible As Boolean Implements Control.Visible
            Get
                Return Visible
            End Get
            Set(value As Boolean)
                Visible = value
            End Set
        End Property

        Private Property Control_Enabled As Boolean Implements Control.Enabled
            Get
                Return Enabled
            End Get
            Set(value As Boolean)
                Enabled = value
            End Set
        End Property

        Private Property Control_Margin As SWF.Padding Implements Control.Margin
            Get
                Return Margin
            End Get
            Set(value As SWF.Padding)
                Margin = value
            End Set
        End Property

        Private Property Control_Width As Integer Implements Control.Width
            Get
                Return Width
            End Get
            Set(value As Integer)
                Width = value
            End Set
        End Property

        Private Property Control_Text As String Implements Control.Text
            Get
                Return Text
            End Get
            Set(value As String)
                Text = value
            End Set
        End Property

        Private Property Control_Dock As SWF.DockStyle Implements Control.Dock
            Get
                Return Dock
            End Get
            Set(value As SWF.DockStyle)
                Dock = value
            End Set
        End Property

        Private ReadOnly Property Control_Controls As SWF.Control.ControlCollection Implements Control.Controls
            Get
                Return Controls
            End Get
        End Property

        Private Custom Event Component_DragDrop As SWF.DragEventHandler Implements Component.DragDrop
            AddHandler(value As SWF.DragEventHandler)
                AddHandler DragDrop, value
            End AddHandler
            RemoveHandler(value As SWF.DragEventHandler)
                RemoveHandler DragDrop, value
            End RemoveHandler
            RaiseEvent(sender As Object, e As SWF.DragEventArgs)
                OnDragDrop(e)
            End RaiseEvent
        End Event

        Private Custom Event Control_Click As EventHandler Implements Control.Click
            AddHandler(value As EventHandler)
                AddHandler Click, value
            End AddHandler
            RemoveHandler(value As EventHandler)
                RemoveHandler Click, value
            End RemoveHandler
            RaiseEvent(sender As Object, e As EventArgs)
                OnClick(e)
            End RaiseEvent
        End Event
    End Class

    Partial Public Class UserControl
        Implements Control

        Public Property CustomTemplate As String Implements Component.CustomTemplate
        Public Property CustomStyle As String
        Public Property BorderColor As BorderColor
        Public Property BorderWidth As BorderWidth
        Public Property AllowDrag As Boolean
        Public Property DragTargets As Component() Implements Component.DragTargets
        Public Property ExcludedDragTargets As Component() Implements Component.ExcludedDragTargets

        Public ReadOnly Property Context As IContext Implements Control.Context
            Get
                Return DesktopHost.Current.Context
            End Get
        End Property

        ''' <summary>Runs the client action ("open", url, target) when the control is clicked.</summary>
        Public Sub RegisterClientAction(action As String, ParamArray args As String())
            AddHandler Click, Sub() DesktopHost.RunClientAction(action, args)
        End Sub

        ''' <summary>A colour that is not opaque shows the parent through the control.</summary>
        Public Overrides Property BackColor As Drawing.Color
            Get
                Return MyBase.BackColor
            End Get
            Set(value As Drawing.Color)
                If value.A < 255 Then SetStyle(SWF.ControlStyles.SupportsTransparentBackColor, True)
                MyBase.BackColor = value
            End Set
        End Property

        Private Property Component_Tag As Object Implements Component.Tag
            Get
                Return Tag
            End Get
            Set(value As Object)
                Tag = value
            End Set
        End Property

        Private Property Control_Visible As Boolean Implements Control.Visible
            Get
                Return Visible
            End Get
            Set(value As Boolean)
                Visible = value
            End Set
        End Property

        Private Property Control_Enabled As Boolean Implements Control.Enabled
            Get
                Return Enabled
            End Get
            Set(value As Boolean)
                Enabled = value
            End Set
        End Property

        Private Property Control_Margin As SWF.Padding Implements Control.Margin
            Get
                Return Margin
            End Get
            Set(value As SWF.Padding)
                Margin = value
            End Set
        End Property

        Private Property Control_Width As Integer Implements Control.Width
            Get
                Return Width
            End Get
            Set(value As Integer)
                Width = value
            End Set
        End Property

        Private Property Control_Text As String Implements Control.Text
            Get
                Return Text
            End Get
            Set(value As String)
                Text = value
            End Set
        End Property

        Private Property Control_Dock As SWF.DockStyle Implements Control.Dock
            Get
                Return Dock
            End Get
            Set(value As SWF.DockStyle)
                Dock = value
            End Set
        End Property

        Private ReadOnly Property Control_Controls As SWF.Control.ControlCollection Implements Control.Controls
            Get
                Return Controls
            End Get
        End Property

        Private Custom Event Component_DragDrop As SWF.DragEventHandler Implements Component.DragDrop
            AddHandler(value As SWF.DragEventHandler)
                AddHandler DragDrop, value
            End AddHandler
            RemoveHandler(value As SWF.DragEventHandler)
                RemoveHandler DragDrop, value
            End RemoveHandler
            RaiseEvent(sender As Object, e As SWF.DragEventArgs)
                OnDragDrop(e)
            End RaiseEvent
        End Event

        Private Custom Event Control_Click As EventHandler Implements Control.Click
            AddHandler(value As EventHandler)
                AddHandler Click, value
            End AddHandler
            RemoveHandler(value As EventHandler)
                RemoveHandler Click, value
            End RemoveHandler
            RaiseEvent(sender As Object, e As EventArgs)
                OnClick(e)
            End RaiseEvent
        End Event
    End Class

    Partial Public Class Button
        Implements Control

        Public Property CustomTemplate As String Implements Component.CustomTemplate
        Public Property CustomStyle As String
        Public Property BorderColor As BorderColor
        Public Property BorderWidth As BorderWidth
        Public Property AllowDrag As Boolean
        Public Property DragTargets As Component() Implements Component.DragTargets
        Public Property ExcludedDragTargets As Component() Implements Component.ExcludedDragTargets

        Public ReadOnly Property Context As IContext Implements Control.Context
            Get
                Return DesktopHost.Current.Context
            End Get
        End Property

        ''' <summary>Runs the client action ("open", url, target) when the control is clicked.</summary>
        Public Sub RegisterClientAction(action As String, ParamArray args As String())
            AddHandler Click, Sub() DesktopHost.RunClientAction(action, args)
        End Sub

        ''' <summary>A colour that is not opaque shows the parent through the control.</summary>
        Public Overrides Property BackColor As Drawing.Color
            Get
                Return MyBase.BackColor
            End Get
            Set(value As Drawing.Color)
                If value.A < 255 Then SetStyle(SWF.ControlStyles.SupportsTransparentBackColor, True)
                MyBase.BackColor = value
            End Set
        End Property

        Private Property Component_Tag As Object Implements Component.Tag
            Get
                Return Tag
            End Get
            Set(value As Object)
                Tag = value
            End Set
        End Property

        Private Property Control_Visible As Boolean Implements Control.Visible
            Get
                Return Visible
            End Get
            Set(value As Boolean)
                Visible = value
            End Set
        End Property

        Private Property Control_Enabled As Boolean Implements Control.Enabled
            Get
                Return Enabled
            End Get
            Set(value As Boolean)
                Enabled = value
            End Set
        End Property

        Private Property Control_Margin As SWF.Padding Implements Control.Margin
            Get
                Return Margin
            End Get
            Set(value As SWF.Padding)
                Margin = value
            End Set
        End Property

        Private Property Control_Width As Integer Implements Control.Width
            Get
                Return Width
            End Get
            Set(value As Integer)
                Width = value
            End Set
        End Property

        Private Property Control_Text As String Implements Control.Text
            Get
                Return Text
            End Get
            Set(value As String)
                Text = value
            End Set
        End Property

        Private Property Control_Dock As SWF.DockStyle Implements Control.Dock
            Get
                Return Dock
            End Get
            Set(value As SWF.DockStyle)
                Dock = value
            End Set
        End Property

        Private ReadOnly Property Control_Controls As SWF.Control.ControlCollection Implements Control.Controls
            Get
                Return Controls
            End Get
        End Property

        Private Custom Event Component_DragDrop As SWF.DragEventHandler Implements Component.DragDrop
            AddHandler(value As SWF.DragEventHandler)
                AddHandler DragDrop, value
            End AddHandler
            RemoveHandler(value As SWF.DragEventHandler)
                RemoveHandler DragDrop, value
            End RemoveHandler
            RaiseEvent(sender As Object, e As SWF.DragEventArgs)
                OnDragDrop(e)
            End RaiseEvent
        End Event

        Private Custom Event Control_Click As EventHandler Implements Control.Click
            AddHandler(value As EventHandler)
                AddHandler Click, value
            End AddHandler
            RemoveHandler(value As EventHandler)
                RemoveHandler Click, value
            End RemoveHandler
            RaiseEvent(sender As Object, e As EventArgs)
                OnClick(e)
            End RaiseEvent
        End Event
    End Class

    Partial Public Class CheckBox
        Implements Control

        Public Property CustomTemplate As String Implements Component.CustomTemplate
        Public Property CustomStyle As String
        Public Property BorderColor As BorderColor
        Public Property BorderWidth As BorderWidth
        Public Property AllowDrag As Boolean
        Public Property DragTargets As Component() Implements Component.DragTargets
        Public Property ExcludedDragTargets As Component() Implements Component.ExcludedDragTargets

        Public ReadOnly Property Context As IContext Implements Control.Context
            Get
                Return DesktopHost.Current.Context
            End Get
        End Property

        ''' <summary>Runs the client action ("open", url, target) when the control is clicked.</summary>
        Public Sub RegisterClientAction(action As String, ParamArray args As String())
            AddHandler Click, Sub() DesktopHost.RunClientAction(action, args)
        End Sub

        ''' <summary>A colour that is not opaque shows the parent through the control.</summary>
        Public Overrides Property BackColor As Drawing.Color
            Get
                Return MyBase.BackColor
            End Get
            Set(value As Drawing.Color)
                If value.A < 255 Then SetStyle(SWF.ControlStyles.SupportsTransparentBackColor, True)
                MyBase.BackColor = value
            End Set
        End Property

        Private Property Component_Tag As Object Implements Component.Tag
            Get
                Return Tag
            End Get
            Set(value As Object)
                Tag = value
            End Set
        End Property

        Private Property Control_Visible As Boolean Implements Control.Visible
            Get
                Return Visible
            End Get
            Set(value As Boolean)
                Visible = value
            End Set
        End Property

        Private Property Control_Enabled As Boolean Implements Control.Enabled
            Get
                Return Enabled
            End Get
            Set(value As Boolean)
                Enabled = value
            End Set
        End Property

        Private Property Control_Margin As SWF.Padding Implements Control.Margin
            Get
                Return Margin
            End Get
            Set(value As SWF.Padding)
                Margin = value
            End Set
        End Property

        Private Property Control_Width As Integer Implements Control.Width
            Get
                Return Width
            End Get
            Set(value As Integer)
                Width = value
            End Set
        End Property

        Private Property Control_Text As String Implements Control.Text
            Get
                Return Text
            End Get
            Set(value As String)
                Text = value
            End Set
        End Property

        Private Property Control_Dock As SWF.DockStyle Implements Control.Dock
            Get
                Return Dock
            End Get
            Set(value As SWF.DockStyle)
                Dock = value
            End Set
        End Property

        Private ReadOnly Property Control_Controls As SWF.Control.ControlCollection Implements Control.Controls
            Get
                Return Controls
            End Get
        End Property

        Private Custom Event Component_DragDrop As SWF.DragEventHandler Implements Component.DragDrop
            AddHandler(value As SWF.DragEventHandler)
                AddHandler DragDrop, value
            End AddHandler
            RemoveHandler(value As SWF.DragEventHandler)
                RemoveHandler DragDrop, value
            End RemoveHandler
            RaiseEvent(sender As Object, e As SWF.DragEventArgs)
                OnDragDrop(e)
            End RaiseEvent
        End Event

        Private Custom Event Control_Click As EventHandler Implements Control.Click
            AddHandler(value As EventHandler)
                AddHandler Click, value
            End AddHandler
            RemoveHandler(value As EventHandler)
                RemoveHandler Click, value
            End RemoveHandler
            RaiseEvent(sender As Object, e As EventArgs)
                OnClick(e)
            End RaiseEvent
        End Event
    End Class

    Partial Public Class ComboBox
        Implements Control

        Public Property CustomTemplate As String Implements Component.CustomTemplate
        Public Property CustomStyle As String
        Public Property BorderColor As BorderColor
        Public Property BorderWidth As BorderWidth
        Public Property AllowDrag As Boolean
        Public Property DragTargets As Component() Implements Component.DragTargets
        Public Property ExcludedDragTargets As Component() Implements Component.ExcludedDragTargets

        Public ReadOnly Property Context As IContext Implements Control.Context
            Get
                Return DesktopHost.Current.Context
            End Get
        End Property

        ''' <summary>Runs the client action ("open", url, target) when the control is clicked.</summary>
        Public Sub RegisterClientAction(action As String, ParamArray args As String())
            AddHandler Click, Sub() DesktopHost.RunClientAction(action, args)
        End Sub

        ''' <summary>A colour that is not opaque shows the parent through the control.</summary>
        Public Overrides Property BackColor As Drawing.Color
            Get
                Return MyBase.BackColor
            End Get
            Set(value As Drawing.Color)
                If value.A < 255 Then SetStyle(SWF.ControlStyles.SupportsTransparentBackColor, True)
                MyBase.BackColor = value
            End Set
        End Property

        Private Property Component_Tag As Object Implements Component.Tag
            Get
                Return Tag
            End Get
            Set(value As Object)
                Tag = value
            End Set
        End Property

        Private Property Control_Visible As Boolean Implements Control.Visible
            Get
                Return Visible
            End Get
            Set(value As Boolean)
                Visible = value
            End Set
        End Property

        Private Property Control_Enabled As Boolean Implements Control.Enabled
            Get
                Return Enabled
            End Get
            Set(value As Boolean)
                Enabled = value
            End Set
        End Property

        Private Property Control_Margin As SWF.Padding Implements Control.Margin
            Get
                Return Margin
            End Get
            Set(value As SWF.Padding)
                Margin = value
            End Set
        End Property

        Private Property Control_Width As Integer Implements Control.Width
            Get
                Return Width
            End Get
            Set(value As Integer)
                Width = value
            End Set
        End Property

        Private Property Control_Text As String Implements Control.Text
            Get
                Return Text
            End Get
            Set(value As String)
                Text = value
            End Set
        End Property

        Private Property Control_Dock As SWF.DockStyle Implements Control.Dock
            Get
                Return Dock
            End Get
            Set(value As SWF.DockStyle)
                Dock = value
            End Set
        End Property

        Private ReadOnly Property Control_Controls As SWF.Control.ControlCollection Implements Control.Controls
            Get
                Return Controls
            End Get
        End Property

        Private Custom Event Component_DragDrop As SWF.DragEventHandler Implements Component.DragDrop
            AddHandler(value As SWF.DragEventHandler)
                AddHandler DragDrop, value
            End AddHandler
            RemoveHandler(value As SWF.DragEventHandler)
                RemoveHandler DragDrop, value
            End RemoveHandler
            RaiseEvent(sender As Object, e As SWF.DragEventArgs)
                OnDragDrop(e)
            End RaiseEvent
        End Event

        Private Custom Event Control_Click As EventHandler Implements Control.Click
            AddHandler(value As EventHandler)
                AddHandler Click, value
            End AddHandler
            RemoveHandler(value As EventHandler)
                RemoveHandler Click, value
            End RemoveHandler
            RaiseEvent(sender As Object, e As EventArgs)
                OnClick(e)
            End RaiseEvent
        End Event
    End Class

    Partial Public Class DataGridView
        Implements Control

        Public Property CustomTemplate As String Implements Component.CustomTemplate
        Public Property CustomStyle As String
        Public Property BorderColor As BorderColor
        Public Property BorderWidth As BorderWidth
        Public Property AllowDrag As Boolean
        Public Property DragTargets As Component() Implements Component.DragTargets
        Public Property ExcludedDragTargets As Component() Implements Component.ExcludedDragTargets

        Public ReadOnly Property Context As IContext Implements Control.Context
            Get
                Return DesktopHost.Current.Context
            End Get
        End Property

        ''' <summary>Runs the client action ("open", url, target) when the control is clicked.</summary>
        Public Sub RegisterClientAction(action As String, ParamArray args As String())
            AddHandler Click, Sub() DesktopHost.RunClientAction(action, args)
        End Sub

        ''' <summary>A colour that is not opaque shows the parent through the control.</summary>
        Public Overrides Property BackColor As Drawing.Color
            Get
                Return MyBase.BackColor
            End Get
            Set(value As Drawing.Color)
                If value.A < 255 Then SetStyle(SWF.ControlStyles.SupportsTransparentBackColor, True)
                MyBase.BackColor = value
            End Set
        End Property

        Private Property Component_Tag As Object Implements Component.Tag
            Get
                Return Tag
            End Get
            Set(value As Object)
                Tag = value
            End Set
        End Property

        Private Property Control_Visible As Boolean Implements Control.Visible
            Get
                Return Visible
            End Get
            Set(value As Boolean)
                Visible = value
            End Set
        End Property

        Private Property Control_Enabled As Boolean Implements Control.Enabled
            Get
                Return Enabled
            End Get
            Set(value As Boolean)
                Enabled = value
            End Set
        End Property

        Private Property Control_Margin As SWF.Padding Implements Control.Margin
            Get
                Return Margin
            End Get
            Set(value As SWF.Padding)
                Margin = value
            End Set
        End Property

        Private Property Control_Width As Integer Implements Control.Width
            Get
                Return Width
            End Get
            Set(value As Integer)
                Width = value
            End Set
        End Property

        Private Property Control_Text As String Implements Control.Text
            Get
                Return Text
            End Get
            Set(value As String)
                Text = value
            End Set
        End Property

        Private Property Control_Dock As SWF.DockStyle Implements Control.Dock
            Get
                Return Dock
            End Get
            Set(value As SWF.DockStyle)
                Dock = value
            End Set
        End Property

        Private ReadOnly Property Control_Controls As SWF.Control.ControlCollection Implements Control.Controls
            Get
                Return Controls
            End Get
        End Property

        Private Custom Event Component_DragDrop As SWF.DragEventHandler Implements Component.DragDrop
            AddHandler(value As SWF.DragEventHandler)
                AddHandler DragDrop, value
            End AddHandler
            RemoveHandler(value As SWF.DragEventHandler)
                RemoveHandler DragDrop, value
            End RemoveHandler
            RaiseEvent(sender As Object, e As SWF.DragEventArgs)
                OnDragDrop(e)
            End RaiseEvent
        End Event

        Private Custom Event Control_Click As EventHandler Implements Control.Click
            AddHandler(value As EventHandler)
                AddHandler Click, value
            End AddHandler
            RemoveHandler(value As EventHandler)
                RemoveHandler Click, value
            End RemoveHandler
            RaiseEvent(sender As Object, e As EventArgs)
                OnClick(e)
            End RaiseEvent
        End Event
    End Class

    Partial Public Class DateTimePicker
        Implements Control

        Public Property CustomTemplate As String Implements Component.CustomTemplate
        Public Property CustomStyle As String
        Public Property BorderColor As BorderColor
        Public Property BorderWidth As BorderWidth
        Public Property AllowDrag As Boolean
        Public Property DragTargets As Component() Implements Component.DragTargets
        Public Property ExcludedDragTargets As Component() Implements Component.ExcludedDragTargets

        Public ReadOnly Property Context As IContext Implements Control.Context
            Get
                Return DesktopHost.Current.Context
            End Get
        End Property

        ''' <summary>Runs the client action ("open", url, target) when the control is clicked.</summary>
        Public Sub RegisterClientAction(action As String, ParamArray args As String())
            AddHandler Click, Sub() DesktopHost.RunClientAction(action, args)
        End Sub

        ''' <summary>A colour that is not opaque shows the parent through the control.</summary>
        Public Overrides Property BackColor As Drawing.Color
            Get
                Return MyBase.BackColor
            End Get
            Set(value As Drawing.Color)
                If value.A < 255 Then SetStyle(SWF.ControlStyles.SupportsTransparentBackColor, True)
                MyBase.BackColor = value
            End Set
        End Property

        Private Property Component_Tag As Object Implements Component.Tag
            Get
                Return Tag
            End Get
            Set(value As Object)
                Tag = value
            End Set
        End Property

        Private Property Control_Visible As Boolean Implements Control.Visible
            Get
                Return Visible
            End Get
            Set(value As Boolean)
                Visible = value
            End Set
        End Property

        Private Property Control_Enabled As Boolean Implements Control.Enabled
            Get
                Return Enabled
            End Get
            Set(value As Boolean)
                Enabled = value
            End Set
        End Property

        Private Property Control_Margin As SWF.Padding Implements Control.Margin
            Get
                Return Margin
            End Get
            Set(value As SWF.Padding)
                Margin = value
            End Set
        End Property

        Private Property Control_Width As Integer Implements Control.Width
            Get
                Return Width
            End Get
            Set(value As Integer)
                Width = value
            End Set
        End Property

        Private Property Control_Text As String Implements Control.Text
            Get
                Return Text
            End Get
            Set(value As String)
                Text = value
            End Set
        End Property

        Private Property Control_Dock As SWF.DockStyle Implements Control.Dock
            Get
                Return Dock
            End Get
            Set(value As SWF.DockStyle)
                Dock = value
            End Set
        End Property

        Private ReadOnly Property Control_Controls As SWF.Control.ControlCollection Implements Control.Controls
            Get
                Return Controls
            End Get
        End Property

        Private Custom Event Component_DragDrop As SWF.DragEventHandler Implements Component.DragDrop
            AddHandler(value As SWF.DragEventHandler)
                AddHandler DragDrop, value
            End AddHandler
            RemoveHandler(value As SWF.DragEventHandler)
                RemoveHandler DragDrop, value
            End RemoveHandler
            RaiseEvent(sender As Object, e As SWF.DragEventArgs)
                OnDragDrop(e)
            End RaiseEvent
        End Event

        Private Custom Event Control_Click As EventHandler Implements Control.Click
            AddHandler(value As EventHandler)
                AddHandler Click, value
            End AddHandler
            RemoveHandler(value As EventHandler)
                RemoveHandler Click, value
            End RemoveHandler
            RaiseEvent(sender As Object, e As EventArgs)
                OnClick(e)
            End RaiseEvent
        End Event
    End Class

    Partial Public Class FlowLayoutPanel
        Implements Control

        Public Property CustomTemplate As String Implements Component.CustomTemplate
        Public Property CustomStyle As String
        Public Property BorderColor As BorderColor
        Public Property BorderWidth As BorderWidth
        Public Property AllowDrag As Boolean
        Public Property DragTargets As Component() Implements Component.DragTargets
        Public Property ExcludedDragTargets As Component() Implements Component.ExcludedDragTargets

        Public ReadOnly Property Context As IContext Implements Control.Context
            Get
                Return DesktopHost.Current.Context
            End Get
        End Property

        ''' <summary>Runs the client action ("open", url, target) when the control is clicked.</summary>
        Public Sub RegisterClientAction(action As String, ParamArray args As String())
            AddHandler Click, Sub() DesktopHost.RunClientAction(action, args)
        End Sub

        ''' <summary>A colour that is not opaque shows the parent through the control.</summary>
        Public Overrides Property BackColor As Drawing.Color
            Get
                Return MyBase.BackColor
            End Get
            Set(value As Drawing.Color)
                If value.A < 255 Then SetStyle(SWF.ControlStyles.SupportsTransparentBackColor, True)
                MyBase.BackColor = value
            End Set
        End Property

        Private Property Component_Tag As Object Implements Component.Tag
            Get
                Return Tag
            End Get
            Set(value As Object)
                Tag = value
            End Set
        End Property

        Private Property Control_Visible As Boolean Implements Control.Visible
            Get
                Return Visible
            End Get
            Set(value As Boolean)
                Visible = value
            End Set
        End Property

        Private Property Control_Enabled As Boolean Implements Control.Enabled
            Get
                Return Enabled
            End Get
            Set(value As Boolean)
                Enabled = value
            End Set
        End Property

        Private Property Control_Margin As SWF.Padding Implements Control.Margin
            Get
                Return Margin
            End Get
            Set(value As SWF.Padding)
                Margin = value
            End Set
        End Property

        Private Property Control_Width As Integer Implements Control.Width
            Get
                Return Width
            End Get
            Set(value As Integer)
                Width = value
            End Set
        End Property

        Private Property Control_Text As String Implements Control.Text
            Get
                Return Text
            End Get
            Set(value As String)
                Text = value
            End Set
        End Property

        Private Property Control_Dock As SWF.DockStyle Implements Control.Dock
            Get
                Return Dock
            End Get
            Set(value As SWF.DockStyle)
                Dock = value
            End Set
        End Property

        Private ReadOnly Property Control_Controls As SWF.Control.ControlCollection Implements Control.Controls
            Get
                Return Controls
            End Get
        End Property

        Private Custom Event Component_DragDrop As SWF.DragEventHandler Implements Component.DragDrop
            AddHandler(value As SWF.DragEventHandler)
                AddHandler DragDrop, value
            End AddHandler
            RemoveHandler(value As SWF.DragEventHandler)
                RemoveHandler DragDrop, value
            End RemoveHandler
            RaiseEvent(sender As Object, e As SWF.DragEventArgs)
                OnDragDrop(e)
            End RaiseEvent
        End Event

        Private Custom Event Control_Click As EventHandler Implements Control.Click
            AddHandler(value As EventHandler)
                AddHandler Click, value
            End AddHandler
            RemoveHandler(value As EventHandler)
                RemoveHandler Click, value
            End RemoveHandler
            RaiseEvent(sender As Object, e As EventArgs)
                OnClick(e)
            End RaiseEvent
        End Event
    End Class

    Partial Public Class GroupBox
        Implements Control

        Public Property CustomTemplate As String Implements Component.CustomTemplate
        Public Property CustomStyle As String
        Public Property BorderColor As BorderColor
        Public Property BorderWidth As BorderWidth
        Public Property AllowDrag As Boolean
        Public Property DragTargets As Component() Implements Component.DragTargets
        Public Property ExcludedDragTargets As Component() Implements Component.ExcludedDragTargets

        Public ReadOnly Property Context As IContext Implements Control.Context
            Get
                Return DesktopHost.Current.Context
            End Get
        End Property

        ''' <summary>Runs the client action ("open", url, target) when the control is clicked.</summary>
        Public Sub RegisterClientAction(action As String, ParamArray args As String())
            AddHandler Click, Sub() DesktopHost.RunClientAction(action, args)
        End Sub

        ''' <summary>A colour that is not opaque shows the parent through the control.</summary>
        Public Overrides Property BackColor As Drawing.Color
            Get
                Return MyBase.BackColor
            End Get
            Set(value As Drawing.Color)
                If value.A < 255 Then SetStyle(SWF.ControlStyles.SupportsTransparentBackColor, True)
                MyBase.BackColor = value
            End Set
        End Property

        Private Property Component_Tag As Object Implements Component.Tag
            Get
                Return Tag
            End Get
            Set(value As Object)
                Tag = value
            End Set
        End Property

        Private Property Control_Visible As Boolean Implements Control.Visible
            Get
                Return Visible
            End Get
            Set(value As Boolean)
                Visible = value
            End Set
        End Property

        Private Property Control_Enabled As Boolean Implements Control.Enabled
            Get
                Return Enabled
            End Get
            Set(value As Boolean)
                Enabled = value
            End Set
        End Property

        Private Property Control_Margin As SWF.Padding Implements Control.Margin
            Get
                Return Margin
            End Get
            Set(value As SWF.Padding)
                Margin = value
            End Set
        End Property

        Private Property Control_Width As Integer Implements Control.Width
            Get
                Return Width
            End Get
            Set(value As Integer)
                Width = value
            End Set
        End Property

        Private Property Control_Text As String Implements Control.Text
            Get
                Return Text
            End Get
            Set(value As String)
                Text = value
            End Set
        End Property

        Private Property Control_Dock As SWF.DockStyle Implements Control.Dock
            Get
                Return Dock
            End Get
            Set(value As SWF.DockStyle)
                Dock = value
            End Set
        End Property

        Private ReadOnly Property Control_Controls As SWF.Control.ControlCollection Implements Control.Controls
            Get
                Return Controls
            End Get
        End Property

        Private Custom Event Component_DragDrop As SWF.DragEventHandler Implements Component.DragDrop
            AddHandler(value As SWF.DragEventHandler)
                AddHandler DragDrop, value
            End AddHandler
            RemoveHandler(value As SWF.DragEventHandler)
                RemoveHandler DragDrop, value
            End RemoveHandler
            RaiseEvent(sender As Object, e As SWF.DragEventArgs)
                OnDragDrop(e)
            End RaiseEvent
        End Event

        Private Custom Event Control_Click As EventHandler Implements Control.Click
            AddHandler(value As EventHandler)
                AddHandler Click, value
            End AddHandler
            RemoveHandler(value As EventHandler)
                RemoveHandler Click, value
            End RemoveHandler
            RaiseEvent(sender As Object, e As EventArgs)
                OnClick(e)
            End RaiseEvent
        End Event
    End Class

    Partial Public Class Label
        Implements Control

        Public Property CustomTemplate As String Implements Component.CustomTemplate
        Public Property CustomStyle As String
        Public Property BorderColor As BorderColor
        Public Property BorderWidth As BorderWidth
        Public Property AllowDrag As Boolean
        Public Property DragTargets As Component() Implements Component.DragTargets
        Public Property ExcludedDragTargets As Component() Implements Component.ExcludedDragTargets

        Public ReadOnly Property Context As IContext Implements Control.Context
            Get
                Return DesktopHost.Current.Context
            End Get
        End Property

        ''' <summary>Runs the client action ("open", url, target) when the control is clicked.</summary>
        Public Sub RegisterClientAction(action As String, ParamArray args As String())
            AddHandler Click, Sub() DesktopHost.RunClientAction(action, args)
        End Sub

        ''' <summary>A colour that is not opaque shows the parent through the control.</summary>
        Public Overrides Property BackColor As Drawing.Color
            Get
                Return MyBase.BackColor
            End Get
            Set(value As Drawing.Color)
                If value.A < 255 Then SetStyle(SWF.ControlStyles.SupportsTransparentBackColor, True)
                MyBase.BackColor = value
            End Set
        End Property

        Private Property Component_Tag As Object Implements Component.Tag
            Get
                Return Tag
            End Get
            Set(value As Object)
                Tag = value
            End Set
        End Property

        Private Property Control_Visible As Boolean Implements Control.Visible
            Get
                Return Visible
            End Get
            Set(value As Boolean)
                Visible = value
            End Set
        End Property

        Private Property Control_Enabled As Boolean Implements Control.Enabled
            Get
                Return Enabled
            End Get
            Set(value As Boolean)
                Enabled = value
            End Set
        End Property

        Private Property Control_Margin As SWF.Padding Implements Control.Margin
            Get
                Return Margin
            End Get
            Set(value As SWF.Padding)
                Margin = value
            End Set
        End Property

        Private Property Control_Width As Integer Implements Control.Width
            Get
                Return Width
            End Get
            Set(value As Integer)
                Width = value
            End Set
        End Property

        Private Property Control_Text As String Implements Control.Text
            Get
                Return Text
            End Get
            Set(value As String)
                Text = value
            End Set
        End Property

        Private Property Control_Dock As SWF.DockStyle Implements Control.Dock
            Get
                Return Dock
            End Get
            Set(value As SWF.DockStyle)
                Dock = value
            End Set
        End Property

        Private ReadOnly Property Control_Controls As SWF.Control.ControlCollection Implements Control.Controls
            Get
                Return Controls
            End Get
        End Property

        Private Custom Event Component_DragDrop As SWF.DragEventHandler Implements Component.DragDrop
            AddHandler(value As SWF.DragEventHandler)
                AddHandler DragDrop, value
            End AddHandler
            RemoveHandler(value As SWF.DragEventHandler)
                RemoveHandler DragDrop, value
            End RemoveHandler
            RaiseEvent(sender As Object, e As SWF.DragEventArgs)
                OnDragDrop(e)
            End RaiseEvent
        End Event

        Private Custom Event Control_Click As EventHandler Implements Control.Click
            AddHandler(value As EventHandler)
                AddHandler Click, value
            End AddHandler
            RemoveHandler(value As EventHandler)
                RemoveHandler Click, value
            End RemoveHandler
            RaiseEvent(sender As Object, e As EventArgs)
                OnClick(e)
            End RaiseEvent
        End Event
    End Class

    Partial Public Class LinkLabel
        Implements Control

        Public Property CustomTemplate As String Implements Component.CustomTemplate
        Public Property CustomStyle As String
        Public Property BorderColor As BorderColor
        Public Property BorderWidth As BorderWidth
        Public Property AllowDrag As Boolean
        Public Property DragTargets As Component() Implements Component.DragTargets
        Public Property ExcludedDragTargets As Component() Implements Component.ExcludedDragTargets

        Public ReadOnly Property Context As IContext Implements Control.Context
            Get
                Return DesktopHost.Current.Context
            End Get
        End Property

        ''' <summary>Runs the client action ("open", url, target) when the control is clicked.</summary>
        Public Sub RegisterClientAction(action As String, ParamArray args As String())
            AddHandler Click, Sub() DesktopHost.RunClientAction(action, args)
        End Sub

        ''' <summary>A colour that is not opaque shows the parent through the control.</summary>
        Public Overrides Property BackColor As Drawing.Color
            Get
                Return MyBase.BackColor
            End Get
            Set(value As Drawing.Color)
                If value.A < 255 Then SetStyle(SWF.ControlStyles.SupportsTransparentBackColor, True)
                MyBase.BackColor = value
            End Set
        End Property

        Private Property Component_Tag As Object Implements Component.Tag
            Get
                Return Tag
            End Get
            Set(value As Object)
                Tag = value
            End Set
        End Property

        Private Property Control_Visible As Boolean Implements Control.Visible
            Get
                Return Visible
            End Get
            Set(value As Boolean)
                Visible = value
            End Set
        End Property

        Private Property Control_Enabled As Boolean Implements Control.Enabled
            Get
                Return Enabled
            End Get
            Set(value As Boolean)
                Enabled = value
            End Set
        End Property

        Private Property Control_Margin As SWF.Padding Implements Control.Margin
            Get
                Return Margin
            End Get
            Set(value As SWF.Padding)
                Margin = value
            End Set
        End Property

        Private Property Control_Width As Integer Implements Control.Width
            Get
                Return Width
            End Get
            Set(value As Integer)
                Width = value
            End Set
        End Property

        Private Property Control_Text As String Implements Control.Text
            Get
                Return Text
            End Get
            Set(value As String)
                Text = value
            End Set
        End Property

        Private Property Control_Dock As SWF.DockStyle Implements Control.Dock
            Get
                Return Dock
            End Get
            Set(value As SWF.DockStyle)
                Dock = value
            End Set
        End Property

        Private ReadOnly Property Control_Controls As SWF.Control.ControlCollection Implements Control.Controls
            Get
                Return Controls
            End Get
        End Property

        Private Custom Event Component_DragDrop As SWF.DragEventHandler Implements Component.DragDrop
            AddHandler(value As SWF.DragEventHandler)
                AddHandler DragDrop, value
            End AddHandler
            RemoveHandler(value As SWF.DragEventHandler)
                RemoveHandler DragDrop, value
            End RemoveHandler
            RaiseEvent(sender As Object, e As SWF.DragEventArgs)
                OnDragDrop(e)
            End RaiseEvent
        End Event

        Private Custom Event Control_Click As EventHandler Implements Control.Click
            AddHandler(value As EventHandler)
                AddHandler Click, value
            End AddHandler
            RemoveHandler(value As EventHandler)
                RemoveHandler Click, value
            End RemoveHandler
            RaiseEvent(sender As Object, e As EventArgs)
                OnClick(e)
            End RaiseEvent
        End Event
    End Class

    Partial Public Class ListView
        Implements Control

        Public Property CustomTemplate As String Implements Component.CustomTemplate
        Public Property CustomStyle As String
        Public Property BorderColor As BorderColor
        Public Property BorderWidth As BorderWidth
        Public Property AllowDrag As Boolean
        Public Property DragTargets As Component() Implements Component.DragTargets
        Public Property ExcludedDragTargets As Component() Implements Component.ExcludedDragTargets

        Public ReadOnly Property Context As IContext Implements Control.Context
            Get
                Return DesktopHost.Current.Context
            End Get
        End Property

        ''' <summary>Runs the client action ("open", url, target) when the control is clicked.</summary>
        Public Sub RegisterClientAction(action As String, ParamArray args As String())
            AddHandler Click, Sub() DesktopHost.RunClientAction(action, args)
        End Sub

        ''' <summary>A colour that is not opaque shows the parent through the control.</summary>
        Public Overrides Property BackColor As Drawing.Color
            Get
                Return MyBase.BackColor
            End Get
            Set(value As Drawing.Color)
                If value.A < 255 Then SetStyle(SWF.ControlStyles.SupportsTransparentBackColor, True)
                MyBase.BackColor = value
            End Set
        End Property

        Private Property Component_Tag As Object Implements Component.Tag
            Get
                Return Tag
            End Get
            Set(value As Object)
                Tag = value
            End Set
        End Property

        Private Property Control_Visible As Boolean Implements Control.Visible
            Get
                Return Visible
            End Get
            Set(value As Boolean)
                Visible = value
            End Set
        End Property

        Private Property Control_Enabled As Boolean Implements Control.Enabled
            Get
                Return Enabled
            End Get
            Set(value As Boolean)
                Enabled = value
            End Set
        End Property

        Private Property Control_Margin As SWF.Padding Implements Control.Margin
            Get
                Return Margin
            End Get
            Set(value As SWF.Padding)
                Margin = value
            End Set
        End Property

        Private Property Control_Width As Integer Implements Control.Width
            Get
                Return Width
            End Get
            Set(value As Integer)
                Width = value
            End Set
        End Property

        Private Property Control_Text As String Implements Control.Text
            Get
                Return Text
            End Get
            Set(value As String)
                Text = value
            End Set
        End Property

        Private Property Control_Dock As SWF.DockStyle Implements Control.Dock
            Get
                Return Dock
            End Get
            Set(value As SWF.DockStyle)
                Dock = value
            End Set
        End Property

        Private ReadOnly Property Control_Controls As SWF.Control.ControlCollection Implements Control.Controls
            Get
                Return Controls
            End Get
        End Property

        Private Custom Event Component_DragDrop As SWF.DragEventHandler Implements Component.DragDrop
            AddHandler(value As SWF.DragEventHandler)
                AddHandler DragDrop, value
            End AddHandler
            RemoveHandler(value As SWF.DragEventHandler)
                RemoveHandler DragDrop, value
            End RemoveHandler
            RaiseEvent(sender As Object, e As SWF.DragEventArgs)
                OnDragDrop(e)
            End RaiseEvent
        End Event

        Private Custom Event Control_Click As EventHandler Implements Control.Click
            AddHandler(value As EventHandler)
                AddHandler Click, value
            End AddHandler
            RemoveHandler(value As EventHandler)
                RemoveHandler Click, value
            End RemoveHandler
            RaiseEvent(sender As Object, e As EventArgs)
                OnClick(e)
            End RaiseEvent
        End Event
    End Class

    Partial Public Class MaskedTextBox
        Implements Control

        Public Property CustomTemplate As String Implements Component.CustomTemplate
        Public Property CustomStyle As String
        Public Property BorderColor As BorderColor
        Public Property BorderWidth As BorderWidth
        Public Property AllowDrag As Boolean
        Public Property DragTargets As Component() Implements Component.DragTargets
        Public Property ExcludedDragTargets As Component() Implements Component.ExcludedDragTargets

        Public ReadOnly Property Context As IContext Implements Control.Context
            Get
                Return DesktopHost.Current.Context
            End Get
        End Property

        ''' <summary>Runs the client action ("open", url, target) when the control is clicked.</summary>
        Public Sub RegisterClientAction(action As String, ParamArray args As String())
            AddHandler Click, Sub() DesktopHost.RunClientAction(action, args)
        End Sub

        ''' <summary>A colour that is not opaque shows the parent through the control.</summary>
        Public Overrides Property BackColor As Drawing.Color
            Get
                Return MyBase.BackColor
            End Get
            Set(value As Drawing.Color)
                If value.A < 255 Then SetStyle(SWF.ControlStyles.SupportsTransparentBackColor, True)
                MyBase.BackColor = value
            End Set
        End Property

        Private Property Component_Tag As Object Implements Component.Tag
            Get
                Return Tag
            End Get
            Set(value As Object)
                Tag = value
            End Set
        End Property

        Private Property Control_Visible As Boolean Implements Control.Visible
            Get
                Return Visible
            End Get
            Set(value As Boolean)
                Visible = value
            End Set
        End Property

        Private Property Control_Enabled As Boolean Implements Control.Enabled
            Get
                Return Enabled
            End Get
            Set(value As Boolean)
                Enabled = value
            End Set
        End Property

        Private Property Control_Margin As SWF.Padding Implements Control.Margin
            Get
                Return Margin
            End Get
            Set(value As SWF.Padding)
                Margin = value
            End Set
        End Property

        Private Property Control_Width As Integer Implements Control.Width
            Get
                Return Width
            End Get
            Set(value As Integer)
                Width = value
            End Set
        End Property

        Private Property Control_Text As String Implements Control.Text
            Get
                Return Text
            End Get
            Set(value As String)
                Text = value
            End Set
        End Property

        Private Property Control_Dock As SWF.DockStyle Implements Control.Dock
            Get
                Return Dock
            End Get
            Set(value As SWF.DockStyle)
                Dock = value
            End Set
        End Property

        Private ReadOnly Property Control_Controls As SWF.Control.ControlCollection Implements Control.Controls
            Get
                Return Controls
            End Get
        End Property

        Private Custom Event Component_DragDrop As SWF.DragEventHandler Implements Component.DragDrop
            AddHandler(value As SWF.DragEventHandler)
                AddHandler DragDrop, value
            End AddHandler
            RemoveHandler(value As SWF.DragEventHandler)
                RemoveHandler DragDrop, value
            End RemoveHandler
            RaiseEvent(sender As Object, e As SWF.DragEventArgs)
                OnDragDrop(e)
            End RaiseEvent
        End Event

        Private Custom Event Control_Click As EventHandler Implements Control.Click
            AddHandler(value As EventHandler)
                AddHandler Click, value
            End AddHandler
            RemoveHandler(value As EventHandler)
                RemoveHandler Click, value
            End RemoveHandler
            RaiseEvent(sender As Object, e As EventArgs)
                OnClick(e)
            End RaiseEvent
        End Event
    End Class

    Partial Public Class MonthCalendar
        Implements Control

        Public Property CustomTemplate As String Implements Component.CustomTemplate
        Public Property CustomStyle As String
        Public Property BorderColor As BorderColor
        Public Property BorderWidth As BorderWidth
        Public Property AllowDrag As Boolean
        Public Property DragTargets As Component() Implements Component.DragTargets
        Public Property ExcludedDragTargets As Component() Implements Component.ExcludedDragTargets

        Public ReadOnly Property Context As IContext Implements Control.Context
            Get
                Return DesktopHost.Current.Context
            End Get
        End Property

        ''' <summary>Runs the client action ("open", url, target) when the control is clicked.</summary>
        Public Sub RegisterClientAction(action As String, ParamArray args As String())
            AddHandler Click, Sub() DesktopHost.RunClientAction(action, args)
        End Sub

        ''' <summary>A colour that is not opaque shows the parent through the control.</summary>
        Public Overrides Property BackColor As Drawing.Color
            Get
                Return MyBase.BackColor
            End Get
            Set(value As Drawing.Color)
                If value.A < 255 Then SetStyle(SWF.ControlStyles.SupportsTransparentBackColor, True)
                MyBase.BackColor = value
            End Set
        End Property

        Private Property Component_Tag As Object Implements Component.Tag
            Get
                Return Tag
            End Get
            Set(value As Object)
                Tag = value
            End Set
        End Property

        Private Property Control_Visible As Boolean Implements Control.Visible
            Get
                Return Visible
            End Get
            Set(value As Boolean)
                Visible = value
            End Set
        End Property

        Private Property Control_Enabled As Boolean Implements Control.Enabled
            Get
                Return Enabled
            End Get
            Set(value As Boolean)
                Enabled = value
            End Set
        End Property

        Private Property Control_Margin As SWF.Padding Implements Control.Margin
            Get
                Return Margin
            End Get
            Set(value As SWF.Padding)
                Margin = value
            End Set
        End Property

        Private Property Control_Width As Integer Implements Control.Width
            Get
                Return Width
            End Get
            Set(value As Integer)
                Width = value
            End Set
        End Property

        Private Property Control_Text As String Implements Control.Text
            Get
                Return Text
            End Get
            Set(value As String)
                Text = value
            End Set
        End Property

        Private Property Control_Dock As SWF.DockStyle Implements Control.Dock
            Get
                Return Dock
            End Get
            Set(value As SWF.DockStyle)
                Dock = value
            End Set
        End Property

        Private ReadOnly Property Control_Controls As SWF.Control.ControlCollection Implements Control.Controls
            Get
                Return Controls
            End Get
        End Property

        Private Custom Event Component_DragDrop As SWF.DragEventHandler Implements Component.DragDrop
            AddHandler(value As SWF.DragEventHandler)
                AddHandler DragDrop, value
            End AddHandler
            RemoveHandler(value As SWF.DragEventHandler)
                RemoveHandler DragDrop, value
            End RemoveHandler
            RaiseEvent(sender As Object, e As SWF.DragEventArgs)
                OnDragDrop(e)
            End RaiseEvent
        End Event

        Private Custom Event Control_Click As EventHandler Implements Control.Click
            AddHandler(value As EventHandler)
                AddHandler Click, value
            End AddHandler
            RemoveHandler(value As EventHandler)
                RemoveHandler Click, value
            End RemoveHandler
            RaiseEvent(sender As Object, e As EventArgs)
                OnClick(e)
            End RaiseEvent
        End Event
    End Class

    Partial Public Class NumericUpDown
        Implements Control

        Public Property CustomTemplate As String Implements Component.CustomTemplate
        Public Property CustomStyle As String
        Public Property BorderColor As BorderColor
        Public Property BorderWidth As BorderWidth
        Public Property AllowDrag As Boolean
        Public Property DragTargets As Component() Implements Component.DragTargets
        Public Property ExcludedDragTargets As Component() Implements Component.ExcludedDragTargets

        Public ReadOnly Property Context As IContext Implements Control.Context
            Get
                Return DesktopHost.Current.Context
            End Get
        End Property

        ''' <summary>Runs the client action ("open", url, target) when the control is clicked.</summary>
        Public Sub RegisterClientAction(action As String, ParamArray args As String())
            AddHandler Click, Sub() DesktopHost.RunClientAction(action, args)
        End Sub

        ''' <summary>A colour that is not opaque shows the parent through the control.</summary>
        Public Overrides Property BackColor As Drawing.Color
            Get
                Return MyBase.BackColor
            End Get
            Set(value As Drawing.Color)
                If value.A < 255 Then SetStyle(SWF.ControlStyles.SupportsTransparentBackColor, True)
                MyBase.BackColor = value
            End Set
        End Property

        Private Property Component_Tag As Object Implements Component.Tag
            Get
                Return Tag
            End Get
            Set(value As Object)
                Tag = value
            End Set
        End Property

        Private Property Control_Visible As Boolean Implements Control.Visible
            Get
                Return Visible
            End Get
            Set(value As Boolean)
                Visible = value
            End Set
        End Property

        Private Property Control_Enabled As Boolean Implements Control.Enabled
            Get
                Return Enabled
            End Get
            Set(value As Boolean)
                Enabled = value
            End Set
        End Property

        Private Property Control_Margin As SWF.Padding Implements Control.Margin
            Get
                Return Margin
            End Get
            Set(value As SWF.Padding)
                Margin = value
            End Set
        End Property

        Private Property Control_Width As Integer Implements Control.Width
            Get
                Return Width
            End Get
            Set(value As Integer)
                Width = value
            End Set
        End Property

        Private Property Control_Text As String Implements Control.Text
            Get
                Return Text
            End Get
            Set(value As String)
                Text = value
            End Set
        End Property

        Private Property Control_Dock As SWF.DockStyle Implements Control.Dock
            Get
                Return Dock
            End Get
            Set(value As SWF.DockStyle)
                Dock = value
            End Set
        End Property

        Private ReadOnly Property Control_Controls As SWF.Control.ControlCollection Implements Control.Controls
            Get
                Return Controls
            End Get
        End Property

        Private Custom Event Component_DragDrop As SWF.DragEventHandler Implements Component.DragDrop
            AddHandler(value As SWF.DragEventHandler)
                AddHandler DragDrop, value
            End AddHandler
            RemoveHandler(value As SWF.DragEventHandler)
                RemoveHandler DragDrop, value
            End RemoveHandler
            RaiseEvent(sender As Object, e As SWF.DragEventArgs)
                OnDragDrop(e)
            End RaiseEvent
        End Event

        Private Custom Event Control_Click As EventHandler Implements Control.Click
            AddHandler(value As EventHandler)
                AddHandler Click, value
            End AddHandler
            RemoveHandler(value As EventHandler)
                RemoveHandler Click, value
            End RemoveHandler
            RaiseEvent(sender As Object, e As EventArgs)
                OnClick(e)
            End RaiseEvent
        End Event
    End Class

    Partial Public Class Panel
        Implements Control

        Public Property CustomTemplate As String Implements Component.CustomTemplate
        Public Property CustomStyle As String
        Public Property BorderColor As BorderColor
        Public Property BorderWidth As BorderWidth
        Public Property AllowDrag As Boolean
        Public Property DragTargets As Component() Implements Component.DragTargets
        Public Property ExcludedDragTargets As Component() Implements Component.ExcludedDragTargets

        Public ReadOnly Property Context As IContext Implements Control.Context
            Get
                Return DesktopHost.Current.Context
            End Get
        End Property

        ''' <summary>Runs the client action ("open", url, target) when the control is clicked.</summary>
        Public Sub RegisterClientAction(action As String, ParamArray args As String())
            AddHandler Click, Sub() DesktopHost.RunClientAction(action, args)
        End Sub

        ''' <summary>A colour that is not opaque shows the parent through the control.</summary>
        Public Overrides Property BackColor As Drawing.Color
            Get
                Return MyBase.BackColor
            End Get
            Set(value As Drawing.Color)
                If value.A < 255 Then SetStyle(SWF.ControlStyles.SupportsTransparentBackColor, True)
                MyBase.BackColor = value
            End Set
        End Property

        Private Property Component_Tag As Object Implements Component.Tag
            Get
                Return Tag
            End Get
            Set(value As Object)
                Tag = value
            End Set
        End Property

        Private Property Control_Visible As Boolean Implements Control.Visible
            Get
                Return Visible
            End Get
            Set(value As Boolean)
                Visible = value
            End Set
        End Property

        Private Property Control_Enabled As Boolean Implements Control.Enabled
            Get
                Return Enabled
            End Get
            Set(value As Boolean)
                Enabled = value
            End Set
        End Property

        Private Property Control_Margin As SWF.Padding Implements Control.Margin
            Get
                Return Margin
            End Get
            Set(value As SWF.Padding)
                Margin = value
            End Set
        End Property

        Private Property Control_Width As Integer Implements Control.Width
            Get
                Return Width
            End Get
            Set(value As Integer)
                Width = value
            End Set
        End Property

        Private Property Control_Text As String Implements Control.Text
            Get
                Return Text
            End Get
            Set(value As String)
                Text = value
            End Set
        End Property

        Private Property Control_Dock As SWF.DockStyle Implements Control.Dock
            Get
                Return Dock
            End Get
            Set(value As SWF.DockStyle)
                Dock = value
            End Set
        End Property

        Private ReadOnly Property Control_Controls As SWF.Control.ControlCollection Implements Control.Controls
            Get
                Return Controls
            End Get
        End Property

        Private Custom Event Component_DragDrop As SWF.DragEventHandler Implements Component.DragDrop
            AddHandler(value As SWF.DragEventHandler)
                AddHandler DragDrop, value
            End AddHandler
            RemoveHandler(value As SWF.DragEventHandler)
                RemoveHandler DragDrop, value
            End RemoveHandler
            RaiseEvent(sender As Object, e As SWF.DragEventArgs)
                OnDragDrop(e)
            End RaiseEvent
        End Event

        Private Custom Event Control_Click As EventHandler Implements Control.Click
            AddHandler(value As EventHandler)
                AddHandler Click, value
            End AddHandler
            RemoveHandler(value As EventHandler)
                RemoveHandler Click, value
            End RemoveHandler
            RaiseEvent(sender As Object, e As EventArgs)
                OnClick(e)
            End RaiseEvent
        End Event
    End Class

    Partial Public Class PictureBox
        Implements Control

        Public Property CustomTemplate As String Implements Component.CustomTemplate
        Public Property CustomStyle As String
        Public Property BorderColor As BorderColor
        Public Property BorderWidth As BorderWidth
        Public Property AllowDrag As Boolean
        Public Property DragTargets As Component() Implements Component.DragTargets
        Public Property ExcludedDragTargets As Component() Implements Component.ExcludedDragTargets

        Public ReadOnly Property Context As IContext Implements Control.Context
            Get
                Return DesktopHost.Current.Context
            End Get
        End Property

        ''' <summary>Runs the client action ("open", url, target) when the control is clicked.</summary>
        Public Sub RegisterClientAction(action As String, ParamArray args As String())
            AddHandler Click, Sub() DesktopHost.RunClientAction(action, args)
        End Sub

        ''' <summary>A colour that is not opaque shows the parent through the control.</summary>
        Public Overrides Property BackColor As Drawing.Color
            Get
                Return MyBase.BackColor
            End Get
            Set(value As Drawing.Color)
                If value.A < 255 Then SetStyle(SWF.ControlStyles.SupportsTransparentBackColor, True)
                MyBase.BackColor = value
            End Set
        End Property

        Private Property Component_Tag As Object Implements Component.Tag
            Get
                Return Tag
            End Get
            Set(value As Object)
                Tag = value
            End Set
        End Property

        Private Property Control_Visible As Boolean Implements Control.Visible
            Get
                Return Visible
            End Get
            Set(value As Boolean)
                Visible = value
            End Set
        End Property

        Private Property Control_Enabled As Boolean Implements Control.Enabled
            Get
                Return Enabled
            End Get
            Set(value As Boolean)
                Enabled = value
            End Set
        End Property

        Private Property Control_Margin As SWF.Padding Implements Control.Margin
            Get
                Return Margin
            End Get
            Set(value As SWF.Padding)
                Margin = value
            End Set
        End Property

        Private Property Control_Width As Integer Implements Control.Width
            Get
                Return Width
            End Get
            Set(value As Integer)
                Width = value
            End Set
        End Property

        Private Property Control_Text As String Implements Control.Text
            Get
                Return Text
            End Get
            Set(value As String)
                Text = value
            End Set
        End Property

        Private Property Control_Dock As SWF.DockStyle Implements Control.Dock
            Get
                Return Dock
            End Get
            Set(value As SWF.DockStyle)
                Dock = value
            End Set
        End Property

        Private ReadOnly Property Control_Controls As SWF.Control.ControlCollection Implements Control.Controls
            Get
                Return Controls
            End Get
        End Property

        Private Custom Event Component_DragDrop As SWF.DragEventHandler Implements Component.DragDrop
            AddHandler(value As SWF.DragEventHandler)
                AddHandler DragDrop, value
            End AddHandler
            RemoveHandler(value As SWF.DragEventHandler)
                RemoveHandler DragDrop, value
            End RemoveHandler
            RaiseEvent(sender As Object, e As SWF.DragEventArgs)
                OnDragDrop(e)
            End RaiseEvent
        End Event

        Private Custom Event Control_Click As EventHandler Implements Control.Click
            AddHandler(value As EventHandler)
                AddHandler Click, value
            End AddHandler
            RemoveHandler(value As EventHandler)
                RemoveHandler Click, value
            End RemoveHandler
            RaiseEvent(sender As Object, e As EventArgs)
                OnClick(e)
            End RaiseEvent
        End Event
    End Class

    Partial Public Class RadioButton
        Implements Control

        Public Property CustomTemplate As String Implements Component.CustomTemplate
        Public Property CustomStyle As String
        Public Property BorderColor As BorderColor
        Public Property BorderWidth As BorderWidth
        Public Property AllowDrag As Boolean
        Public Property DragTargets As Component() Implements Component.DragTargets
        Public Property ExcludedDragTargets As Component() Implements Component.ExcludedDragTargets

        Public ReadOnly Property Context As IContext Implements Control.Context
            Get
                Return DesktopHost.Current.Context
            End Get
        End Property

        ''' <summary>Runs the client action ("open", url, target) when the control is clicked.</summary>
        Public Sub RegisterClientAction(action As String, ParamArray args As String())
            AddHandler Click, Sub() DesktopHost.RunClientAction(action, args)
        End Sub

        ''' <summary>A colour that is not opaque shows the parent through the control.</summary>
        Public Overrides Property BackColor As Drawing.Color
            Get
                Return MyBase.BackColor
            End Get
            Set(value As Drawing.Color)
                If value.A < 255 Then SetStyle(SWF.ControlStyles.SupportsTransparentBackColor, True)
                MyBase.BackColor = value
            End Set
        End Property

        Private Property Component_Tag As Object Implements Component.Tag
            Get
                Return Tag
            End Get
            Set(value As Object)
                Tag = value
            End Set
        End Property

        Private Property Control_Visible As Boolean Implements Control.Visible
            Get
                Return Visible
            End Get
            Set(value As Boolean)
                Visible = value
            End Set
        End Property

        Private Property Control_Enabled As Boolean Implements Control.Enabled
            Get
                Return Enabled
            End Get
            Set(value As Boolean)
                Enabled = value
            End Set
        End Property

        Private Property Control_Margin As SWF.Padding Implements Control.Margin
            Get
                Return Margin
            End Get
            Set(value As SWF.Padding)
                Margin = value
            End Set
        End Property

        Private Property Control_Width As Integer Implements Control.Width
            Get
                Return Width
            End Get
            Set(value As Integer)
                Width = value
            End Set
        End Property

        Private Property Control_Text As String Implements Control.Text
            Get
                Return Text
            End Get
            Set(value As String)
                Text = value
            End Set
        End Property

        Private Property Control_Dock As SWF.DockStyle Implements Control.Dock
            Get
                Return Dock
            End Get
            Set(value As SWF.DockStyle)
                Dock = value
            End Set
        End Property

        Private ReadOnly Property Control_Controls As SWF.Control.ControlCollection Implements Control.Controls
            Get
                Return Controls
            End Get
        End Property

        Private Custom Event Component_DragDrop As SWF.DragEventHandler Implements Component.DragDrop
            AddHandler(value As SWF.DragEventHandler)
                AddHandler DragDrop, value
            End AddHandler
            RemoveHandler(value As SWF.DragEventHandler)
                RemoveHandler DragDrop, value
            End RemoveHandler
            RaiseEvent(sender As Object, e As SWF.DragEventArgs)
                OnDragDrop(e)
            End RaiseEvent
        End Event

        Private Custom Event Control_Click As EventHandler Implements Control.Click
            AddHandler(value As EventHandler)
                AddHandler Click, value
            End AddHandler
            RemoveHandler(value As EventHandler)
                RemoveHandler Click, value
            End RemoveHandler
            RaiseEvent(sender As Object, e As EventArgs)
                OnClick(e)
            End RaiseEvent
        End Event
    End Class

    Partial Public Class Splitter
        Implements Control

        Public Property CustomTemplate As String Implements Component.CustomTemplate
        Public Property CustomStyle As String
        Public Property BorderColor As BorderColor
        Public Property BorderWidth As BorderWidth
        Public Property AllowDrag As Boolean
        Public Property DragTargets As Component() Implements Component.DragTargets
        Public Property ExcludedDragTargets As Component() Implements Component.ExcludedDragTargets

        Public ReadOnly Property Context As IContext Implements Control.Context
            Get
                Return DesktopHost.Current.Context
            End Get
        End Property

        ''' <summary>Runs the client action ("open", url, target) when the control is clicked.</summary>
        Public Sub RegisterClientAction(action As String, ParamArray args As String())
            AddHandler Click, Sub() DesktopHost.RunClientAction(action, args)
        End Sub

        ''' <summary>A colour that is not opaque shows the parent through the control.</summary>
        Public Overrides Property BackColor As Drawing.Color
            Get
                Return MyBase.BackColor
            End Get
            Set(value As Drawing.Color)
                If value.A < 255 Then SetStyle(SWF.ControlStyles.SupportsTransparentBackColor, True)
                MyBase.BackColor = value
            End Set
        End Property

        Private Property Component_Tag As Object Implements Component.Tag
            Get
                Return Tag
            End Get
            Set(value As Object)
                Tag = value
            End Set
        End Property

        Private Property Control_Visible As Boolean Implements Control.Visible
            Get
                Return Visible
            End Get
            Set(value As Boolean)
                Visible = value
            End Set
        End Property

        Private Property Control_Enabled As Boolean Implements Control.Enabled
            Get
                Return Enabled
            End Get
            Set(value As Boolean)
                Enabled = value
            End Set
        End Property

        Private Property Control_Margin As SWF.Padding Implements Control.Margin
            Get
                Return Margin
            End Get
            Set(value As SWF.Padding)
                Margin = value
            End Set
        End Property

        Private Property Control_Width As Integer Implements Control.Width
            Get
                Return Width
            End Get
            Set(value As Integer)
                Width = value
            End Set
        End Property

        Private Property Control_Text As String Implements Control.Text
            Get
                Return Text
            End Get
            Set(value As String)
                Text = value
            End Set
        End Property

        Private Property Control_Dock As SWF.DockStyle Implements Control.Dock
            Get
                Return Dock
            End Get
            Set(value As SWF.DockStyle)
                Dock = value
            End Set
        End Property

        Private ReadOnly Property Control_Controls As SWF.Control.ControlCollection Implements Control.Controls
            Get
                Return Controls
            End Get
        End Property

        Private Custom Event Component_DragDrop As SWF.DragEventHandler Implements Component.DragDrop
            AddHandler(value As SWF.DragEventHandler)
                AddHandler DragDrop, value
            End AddHandler
            RemoveHandler(value As SWF.DragEventHandler)
                RemoveHandler DragDrop, value
            End RemoveHandler
            RaiseEvent(sender As Object, e As SWF.DragEventArgs)
                OnDragDrop(e)
            End RaiseEvent
        End Event

        Private Custom Event Control_Click As EventHandler Implements Control.Click
            AddHandler(value As EventHandler)
                AddHandler Click, value
            End AddHandler
            RemoveHandler(value As EventHandler)
                RemoveHandler Click, value
            End RemoveHandler
            RaiseEvent(sender As Object, e As EventArgs)
                OnClick(e)
            End RaiseEvent
        End Event
    End Class

    Partial Public Class TableLayoutPanel
        Implements Control

        Public Property CustomTemplate As String Implements Component.CustomTemplate
        Public Property CustomStyle As String
        Public Property BorderColor As BorderColor
        Public Property BorderWidth As BorderWidth
        Public Property AllowDrag As Boolean
        Public Property DragTargets As Component() Implements Component.DragTargets
        Public Property ExcludedDragTargets As Component() Implements Component.ExcludedDragTargets

        Public ReadOnly Property Context As IContext Implements Control.Context
            Get
                Return DesktopHost.Current.Context
            End Get
        End Property

        ''' <summary>Runs the client action ("open", url, target) when the control is clicked.</summary>
        Public Sub RegisterClientAction(action As String, ParamArray args As String())
            AddHandler Click, Sub() DesktopHost.RunClientAction(action, args)
        End Sub

        ''' <summary>A colour that is not opaque shows the parent through the control.</summary>
        Public Overrides Property BackColor As Drawing.Color
            Get
                Return MyBase.BackColor
            End Get
            Set(value As Drawing.Color)
                If value.A < 255 Then SetStyle(SWF.ControlStyles.SupportsTransparentBackColor, True)
                MyBase.BackColor = value
            End Set
        End Property

        Private Property Component_Tag As Object Implements Component.Tag
            Get
                Return Tag
            End Get
            Set(value As Object)
                Tag = value
            End Set
        End Property

        Private Property Control_Visible As Boolean Implements Control.Visible
            Get
                Return Visible
            End Get
            Set(value As Boolean)
                Visible = value
            End Set
        End Property

        Private Property Control_Enabled As Boolean Implements Control.Enabled
            Get
                Return Enabled
            End Get
            Set(value As Boolean)
                Enabled = value
            End Set
        End Property

        Private Property Control_Margin As SWF.Padding Implements Control.Margin
            Get
                Return Margin
            End Get
            Set(value As SWF.Padding)
                Margin = value
            End Set
        End Property

        Private Property Control_Width As Integer Implements Control.Width
            Get
                Return Width
            End Get
            Set(value As Integer)
                Width = value
            End Set
        End Property

        Private Property Control_Text As String Implements Control.Text
            Get
                Return Text
            End Get
            Set(value As String)
                Text = value
            End Set
        End Property

        Private Property Control_Dock As SWF.DockStyle Implements Control.Dock
            Get
                Return Dock
            End Get
            Set(value As SWF.DockStyle)
                Dock = value
            End Set
        End Property

        Private ReadOnly Property Control_Controls As SWF.Control.ControlCollection Implements Control.Controls
            Get
                Return Controls
            End Get
        End Property

        Private Custom Event Component_DragDrop As SWF.DragEventHandler Implements Component.DragDrop
            AddHandler(value As SWF.DragEventHandler)
                AddHandler DragDrop, value
            End AddHandler
            RemoveHandler(value As SWF.DragEventHandler)
                RemoveHandler DragDrop, value
            End RemoveHandler
            RaiseEvent(sender As Object, e As SWF.DragEventArgs)
                OnDragDrop(e)
            End RaiseEvent
        End Event

        Private Custom Event Control_Click As EventHandler Implements Control.Click
            AddHandler(value As EventHandler)
                AddHandler Click, value
            End AddHandler
            RemoveHandler(value As EventHandler)
                RemoveHandler Click, value
            End RemoveHandler
            RaiseEvent(sender As Object, e As EventArgs)
                OnClick(e)
            End RaiseEvent
        End Event
    End Class

    Partial Public Class TextBox
        Implements Control

        Public Property CustomTemplate As String Implements Component.CustomTemplate
        Public Property CustomStyle As String
        Public Property BorderColor As BorderColor
        Public Property BorderWidth As BorderWidth
        Public Property AllowDrag As Boolean
        Public Property DragTargets As Component() Implements Component.DragTargets
        Public Property ExcludedDragTargets As Component() Implements Component.ExcludedDragTargets

        Public ReadOnly Property Context As IContext Implements Control.Context
            Get
                Return DesktopHost.Current.Context
            End Get
        End Property

        ''' <summary>Runs the client action ("open", url, target) when the control is clicked.</summary>
        Public Sub RegisterClientAction(action As String, ParamArray args As String())
            AddHandler Click, Sub() DesktopHost.RunClientAction(action, args)
        End Sub

        ''' <summary>A colour that is not opaque shows the parent through the control.</summary>
        Public Overrides Property BackColor As Drawing.Color
            Get
                Return MyBase.BackColor
            End Get
            Set(value As Drawing.Color)
                If value.A < 255 Then SetStyle(SWF.ControlStyles.SupportsTransparentBackColor, True)
                MyBase.BackColor = value
            End Set
        End Property

        Private Property Component_Tag As Object Implements Component.Tag
            Get
                Return Tag
            End Get
            Set(value As Object)
                Tag = value
            End Set
        End Property

        Private Property Control_Visible As Boolean Implements Control.Visible
            Get
                Return Visible
            End Get
            Set(value As Boolean)
                Visible = value
            End Set
        End Property

        Private Property Control_Enabled As Boolean Implements Control.Enabled
            Get
                Return Enabled
            End Get
            Set(value As Boolean)
                Enabled = value
            End Set
        End Property

        Private Property Control_Margin As SWF.Padding Implements Control.Margin
            Get
                Return Margin
            End Get
            Set(value As SWF.Padding)
                Margin = value
            End Set
        End Property

        Private Property Control_Width As Integer Implements Control.Width
            Get
                Return Width
            End Get
            Set(value As Integer)
                Width = value
            End Set
        End Property

        Private Property Control_Text As String Implements Control.Text
            Get
                Return Text
            End Get
            Set(value As String)
                Text = value
            End Set
        End Property

        Private Property Control_Dock As SWF.DockStyle Implements Control.Dock
            Get
                Return Dock
            End Get
            Set(value As SWF.DockStyle)
                Dock = value
            End Set
        End Property

        Private ReadOnly Property Control_Controls As SWF.Control.ControlCollection Implements Control.Controls
            Get
                Return Controls
            End Get
        End Property

        Private Custom Event Component_DragDrop As SWF.DragEventHandler Implements Component.DragDrop
            AddHandler(value As SWF.DragEventHandler)
                AddHandler DragDrop, value
            End AddHandler
            RemoveHandler(value As SWF.DragEventHandler)
                RemoveHandler DragDrop, value
            End RemoveHandler
            RaiseEvent(sender As Object, e As SWF.DragEventArgs)
                OnDragDrop(e)
            End RaiseEvent
        End Event

        Private Custom Event Control_Click As EventHandler Implements Control.Click
            AddHandler(value As EventHandler)
                AddHandler Click, value
            End AddHandler
            RemoveHandler(value As EventHandler)
                RemoveHandler Click, value
            End RemoveHandler
            RaiseEvent(sender As Object, e As EventArgs)
                OnClick(e)
            End RaiseEvent
        End Event
    End Class

    Namespace Hosts

        Partial Public Class AspPageBox
            Implements Control

            Public Property CustomTemplate As String Implements Component.CustomTemplate
            Public Property CustomStyle As String
            Public Property BorderColor As BorderColor
            Public Property BorderWidth As BorderWidth
            Public Property AllowDrag As Boolean
            Public Property DragTargets As Component() Implements Component.DragTargets
            Public Property ExcludedDragTargets As Component() Implements Component.ExcludedDragTargets

            Public ReadOnly Property Context As IContext Implements Control.Context
                Get
                    Return DesktopHost.Current.Context
                End Get
            End Property

            ''' <summary>Runs the client action ("open", url, target) when the control is clicked.</summary>
            Public Sub RegisterClientAction(action As String, ParamArray args As String())
                AddHandler Click, Sub() DesktopHost.RunClientAction(action, args)
            End Sub

            ''' <summary>A colour that is not opaque shows the parent through the control.</summary>
            Public Overrides Property BackColor As Drawing.Color
                Get
                    Return MyBase.BackColor
                End Get
                Set(value As Drawing.Color)
                    If value.A < 255 Then SetStyle(SWF.ControlStyles.SupportsTransparentBackColor, True)
                    MyBase.BackColor = value
                End Set
            End Property

            Private Property Component_Tag As Object Implements Component.Tag
                Get
                    Return Tag
                End Get
                Set(value As Object)
                    Tag = value
                End Set
            End Property

            Private Property Control_Visible As Boolean Implements Control.Visible
                Get
                    Return Visible
                End Get
                Set(value As Boolean)
                    Visible = value
                End Set
            End Property

            Private Property Control_Enabled As Boolean Implements Control.Enabled
                Get
                    Return Enabled
                End Get
                Set(value As Boolean)
                    Enabled = value
                End Set
            End Property

            Private Property Control_Margin As SWF.Padding Implements Control.Margin
                Get
                    Return Margin
                End Get
                Set(value As SWF.Padding)
                    Margin = value
                End Set
            End Property

            Private Property Control_Width As Integer Implements Control.Width
                Get
                    Return Width
                End Get
                Set(value As Integer)
                    Width = value
                End Set
            End Property

            Private Property Control_Text As String Implements Control.Text
                Get
                    Return Text
                End Get
                Set(value As String)
                    Text = value
                End Set
            End Property

            Private Property Control_Dock As SWF.DockStyle Implements Control.Dock
                Get
                    Return Dock
                End Get
                Set(value As SWF.DockStyle)
                    Dock = value
                End Set
            End Property

            Private ReadOnly Property Control_Controls As SWF.Control.ControlCollection Implements Control.Controls
                Get
                    Return Controls
                End Get
            End Property

            Private Custom Event Component_DragDrop As SWF.DragEventHandler Implements Component.DragDrop
                AddHandler(value As SWF.DragEventHandler)
                    AddHandler DragDrop, value
                End AddHandler
                RemoveHandler(value As SWF.DragEventHandler)
                    RemoveHandler DragDrop, value
                End RemoveHandler
                RaiseEvent(sender As Object, e As SWF.DragEventArgs)
                    OnDragDrop(e)
                End RaiseEvent
            End Event

            Private Custom Event Control_Click As EventHandler Implements Control.Click
                AddHandler(value As EventHandler)
                    AddHandler Click, value
                End AddHandler
                RemoveHandler(value As EventHandler)
                    RemoveHandler Click, value
                End RemoveHandler
                RaiseEvent(sender As Object, e As EventArgs)
                    OnClick(e)
                End RaiseEvent
            End Event
        End Class

    End Namespace

End Namespace
