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
                _conteudo = value
                ClientSize = value
            End Set
        End Property

        ''' <summary>The content's size that was set, kept when the style changes the window's frame.</summary>
        Private _conteudo As Drawing.Size

        Public Shadows Property Width As Integer
            Get
                Return ClientSize.Width
            End Get
            Set(value As Integer)
                Size = New Drawing.Size(value, ClientSize.Height)
            End Set
        End Property

        Public Shadows Property Height As Integer
            Get
                Return ClientSize.Height
            End Get
            Set(value As Integer)
                Size = New Drawing.Size(ClientSize.Width, value)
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

        Private _colocados As Boolean

        Protected Overrides Sub OnLayout(e As SWF.LayoutEventArgs)
            If Not _colocados Then
                _colocados = True
                UserControl.FundoNoTopo(Me)
            End If
            MyBase.OnLayout(e)
        End Sub

        Protected Overrides Sub OnLoad(e As EventArgs)
            DesktopHost.Current.FormShown(Me)
            DesktopHost.OnControlLoading(Me)
            If Not _conteudo.IsEmpty Then ClientSize = _conteudo
            MyBase.OnLoad(e)
            UserControl.CaixasAFrente(Me)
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

        Private _colocados As Boolean

        ''' <summary>
        ''' Where a designer placed a control docked Bottom above one docked Top (ctrlRecuperacaoAtividade: the
        ''' proponent, the dates, then the button row), Visual WebGUI shows
        ''' the docked controls as the designer placed them: the stand-in stacks them from the top in that order,
        ''' each across the whole width, keeps their own controls where the designer put them, and makes the
        ''' control high enough for the last one to begin inside it.
        ''' </summary>
        Protected Overrides Sub OnLayout(e As SWF.LayoutEventArgs)
            If Not _colocados Then
                _colocados = True
                Dim docados = Controls.Cast(Of SWF.Control)().Where(Function(c) c.Dock <> SWF.DockStyle.None).OrderBy(Function(c) c.Top).ToList()
                If docados.Any(Function(b) b.Dock = SWF.DockStyle.Bottom AndAlso docados.Any(Function(t) t.Dock = SWF.DockStyle.Top AndAlso t.Top > b.Top)) Then
                    Dim y = 0
                    For Each c In docados
                        ComoDesenhado(c)
                        c.Dock = SWF.DockStyle.None
                        c.Anchor = SWF.AnchorStyles.Top Or SWF.AnchorStyles.Left Or SWF.AnchorStyles.Right
                        c.SetBounds(0, y, ClientSize.Width, c.Height)
                        y += c.Height
                    Next
                    If y - docados.Last().Height >= Height Then Height = y
                End If
                FundoNoTopo(Me)
            End If
            MyBase.OnLayout(e)
        End Sub

        ''' <summary>
        ''' A control that its designer docked Bottom but placed at the top of its container (the message box's title,
        ''' the image viewer's picture) lies at the top, where Visual WebGUI shows it.
        ''' </summary>
        Friend Shared Sub FundoNoTopo(c As SWF.Control)
            For Each filho As SWF.Control In c.Controls
                FundoNoTopo(filho)
                If filho.Dock = SWF.DockStyle.Bottom AndAlso filho.Top = 0 AndAlso filho.Bottom < c.ClientSize.Height Then filho.Dock = SWF.DockStyle.Top
            Next
        End Sub

        ''' <summary>
        ''' Visual WebGUI's labels are transparent: a text box that a label's box covers (JWarningPropostaAprovador's
        ''' search boxes, moved over their captions) shows whole and takes the clicks, so it lies in front of the label.
        ''' </summary>
        Friend Shared Sub CaixasAFrente(c As SWF.Control)
            For Each filho In c.Controls.Cast(Of SWF.Control)().ToList()
                CaixasAFrente(filho)
                If TypeOf filho Is SWF.TextBoxBase AndAlso filho.Dock = SWF.DockStyle.None AndAlso
                    c.Controls.OfType(Of SWF.Label)().Any(Function(l) l.Dock = SWF.DockStyle.None AndAlso l.Bounds.IntersectsWith(filho.Bounds)) Then filho.BringToFront()
            Next
        End Sub

        ''' <summary>
        ''' The docked controls inside the control keep the places the designer gave them (those that reach its right
        ''' side stretch with it); one docked Fill ends where a control beside it begins.
        ''' </summary>
        Private Shared Sub ComoDesenhado(c As SWF.Control)
            For Each filho As SWF.Control In c.Controls
                ComoDesenhado(filho)
                If filho.Dock = SWF.DockStyle.None Then Continue For
                Dim limites = filho.Bounds
                If filho.Dock = SWF.DockStyle.Fill Then
                    limites.Width = c.Controls.Cast(Of SWF.Control)().Where(Function(s) s IsNot filho AndAlso s.Left > limites.Left AndAlso s.Top < limites.Bottom AndAlso s.Bottom > limites.Top).
                        Select(Function(s) s.Left).DefaultIfEmpty(limites.Right).Min() - limites.Left
                End If
                filho.Dock = SWF.DockStyle.None
                filho.Bounds = limites
                filho.Anchor = SWF.AnchorStyles.Top Or SWF.AnchorStyles.Left Or If(limites.Right >= c.ClientSize.Width, SWF.AnchorStyles.Right, SWF.AnchorStyles.None)
            Next
        End Sub

    End Class

    Namespace Authentication

        ''' <summary>The form shown until Session.IsLoggedOn is set.</summary>
        Public Class LogonForm
            Inherits Form
        End Class

    End Namespace

End Namespace
