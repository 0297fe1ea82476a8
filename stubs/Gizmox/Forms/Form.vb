' Stand-in for Visual WebGUI (Gizmox.WebGUI.Forms): Form, UserControl and the logon form. A form is a
' desktop window. ShowDialog behaves as in Visual WebGUI: it shows the form and returns at once (results
' travel through events); the Dispose of a shown form (the callers' Using … ShowDialog() … End Using)
' waits, handling window messages, until the form is closed.
Imports SWF = System.Windows.Forms
Imports Gizmox.WebGUI.Hosting

Namespace Gizmox.WebGUI.Forms

    Partial Public Class Form
        Inherits SWF.Form
        Implements IDisposable

        Private _closing As Boolean

        ''' <summary>Raised while the form closes, with Visual WebGUI's event data (Cancel keeps it open).</summary>
        Public Shadows Event FormClosing As FormClosingEventHandler

        Public Property FormStyle As FormStyle
        Public Property BorderStyle As BorderStyle

        ''' <summary>As in Visual WebGUI, a form's Size, Width and Height are those of its content (the window's frame comes on top).</summary>
        Public Shadows Property Size As Drawing.Size
            Get
                Return ClientSize
            End Get
            Set(value As Drawing.Size)
                ClientSize = value
            End Set
        End Property

        Public Shadows Property Width As Integer
            Get
                Return ClientSize.Width
            End Get
            Set(value As Integer)
                ClientSize = New Drawing.Size(value, ClientSize.Height)
            End Set
        End Property

        Public Shadows Property Height As Integer
            Get
                Return ClientSize.Height
            End Get
            Set(value As Integer)
                ClientSize = New Drawing.Size(ClientSize.Width, value)
            End Set
        End Property

        Public ReadOnly Property Session As DesktopSession
            Get
                Return DesktopHost.Current.Session
            End Get
        End Property

        Public Shadows Function ShowDialog() As SWF.DialogResult
            Show()
            Return DialogResult
        End Function

        ''' <summary>Waits until the form is closed when it is shown (unless it is closing already), then disposes it.</summary>
        Public Overloads Sub Dispose() Implements IDisposable.Dispose
            If _closing Then Return
            DesktopHost.Current.WaitUntilClosed(Me)
            MyBase.Dispose()
        End Sub

        Protected Overrides Sub OnLoad(e As EventArgs)
            DesktopHost.Current.FormShown(Me)
            DesktopHost.OnControlLoading(Me)
            MyBase.OnLoad(e)
        End Sub

        ''' <summary>As in Visual WebGUI, a control that is not docked and is added to a shown form lies in front of the others.</summary>
        Protected Overrides Sub OnControlAdded(e As SWF.ControlEventArgs)
            MyBase.OnControlAdded(e)
            If IsHandleCreated AndAlso e.Control.Dock = SWF.DockStyle.None Then e.Control.BringToFront()
        End Sub

        Protected Overrides Sub OnFormClosing(e As SWF.FormClosingEventArgs)
            Dim args As New FormClosingEventArgs(e.CloseReason, e.Cancel)
            _closing = True
            MyBase.OnFormClosing(args)
            RaiseEvent FormClosing(Me, args)
            _closing = False
            e.Cancel = args.Cancel
        End Sub

        Protected Overrides Sub OnFormClosed(e As SWF.FormClosedEventArgs)
            MyBase.OnFormClosed(e)
            DesktopHost.Current.FormClosed(Me)
        End Sub

    End Class

    Partial Public Class UserControl
        Inherits SWF.UserControl

        Public ReadOnly Property Session As DesktopSession
            Get
                Return DesktopHost.Current.Session
            End Get
        End Property

        Protected Overrides Sub OnLoad(e As EventArgs)
            DesktopHost.OnControlLoading(Me)
            MyBase.OnLoad(e)
        End Sub

        Private _placing As Boolean

        ''' <summary>
        ''' As the designers place them (Menus: the menu row at the top, the submenus under it), a flow panel
        ''' docked Bottom lies above the flow panel docked Top beside it, and the two do not overlap.
        ''' </summary>
        Protected Overrides Sub OnLayout(e As SWF.LayoutEventArgs)
            If _placing Then Return
            MyBase.OnLayout(e)
            Dim flows = Controls.OfType(Of FlowLayoutPanel)().ToList()
            Dim fundo = flows.Find(Function(f) f.Dock = SWF.DockStyle.Bottom)
            Dim topo = flows.Find(Function(f) f.Dock = SWF.DockStyle.Top)
            If fundo Is Nothing OrElse topo Is Nothing Then Return
            _placing = True
            fundo.Top = DisplayRectangle.Top
            topo.Top = fundo.Bottom
            _placing = False
        End Sub

    End Class

    Namespace Authentication

        ''' <summary>The form shown until Session.IsLoggedOn is set.</summary>
        Public Class LogonForm
            Inherits Form
        End Class

    End Namespace

End Namespace
