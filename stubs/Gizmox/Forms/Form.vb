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

    End Class

    Namespace Authentication

        ''' <summary>The form shown until Session.IsLoggedOn is set.</summary>
        Public Class LogonForm
            Inherits Form
        End Class

    End Namespace

End Namespace
