' Stand-in for Visual WebGUI (Gizmox.WebGUI.Forms): the controls, each deriving from its
' System.Windows.Forms namesake, with the members Visual WebGUI adds. The members all controls share are
' in ControlMembers.vb.
Imports System.ComponentModel
Imports System.Text.RegularExpressions
Imports SWF = System.Windows.Forms

Namespace Gizmox.WebGUI.Forms

    Partial Public Class Button
        Inherits SWF.Button

        Public Property BorderStyle As BorderStyle

        ''' <summary>Raises Click when the button is enabled (shown or not, as on the server).</summary>
        Public Shadows Sub PerformClick()
            If Enabled Then OnClick(EventArgs.Empty)
        End Sub
    End Class

    Partial Public Class CheckBox
        Inherits SWF.CheckBox
    End Class

    Partial Public Class RadioButton
        Inherits SWF.RadioButton

        Public Property BorderStyle As BorderStyle
    End Class

    Partial Public Class ComboBox
        Inherits SWF.ComboBox

        ''' <summary>
        ''' As on the server, the list binds to its data source at once, before the combo is placed on a form
        ''' (a selected value set early is kept), and each combo keeps its own position in the list.
        ''' </summary>
        Public Sub New()
            BindingContext = New SWF.BindingContext()
        End Sub

        ''' <summary>
        ''' The value of the selected item. A list keyed by an enum keeps the enum's number (as a data table
        ''' does), so an enum value selects the item of its number, as on the server.
        ''' </summary>
        Public Shadows Property SelectedValue As Object
            Get
                Return MyBase.SelectedValue
            End Get
            Set(value As Object)
                MyBase.SelectedValue = If(TypeOf value Is [Enum], Convert.ChangeType(value, [Enum].GetUnderlyingType(value.GetType())), value)
            End Set
        End Property

        Public ReadOnly Property Draggable As New DraggableSettings

        Public Class DraggableSettings
            Public Property IsDraggable As Boolean
        End Class
    End Class

    Partial Public Class DateTimePicker
        Inherits SWF.DateTimePicker
    End Class

    Partial Public Class Label
        Inherits SWF.Label
    End Class

    Partial Public Class LinkLabel
        Inherits SWF.LinkLabel

        Public Property Url As String
    End Class

    Partial Public Class Panel
        Inherits SWF.Panel
    End Class

    Partial Public Class FlowLayoutPanel
        Inherits SWF.FlowLayoutPanel

        ''' <summary>As Visual WebGUI places a flow's items: an item docked Fill keeps its own size and takes no margin.</summary>
        Protected Overrides Sub OnControlAdded(e As SWF.ControlEventArgs)
            If e.Control.Dock = SWF.DockStyle.Fill Then
                e.Control.Dock = SWF.DockStyle.None
                e.Control.Margin = SWF.Padding.Empty
            End If
            MyBase.OnControlAdded(e)
        End Sub
    End Class

    Partial Public Class TableLayoutPanel
        Inherits SWF.TableLayoutPanel
    End Class

    Partial Public Class GroupBox
        Inherits SWF.GroupBox
    End Class

    ''' <summary>A group box that collapses to its caption while IsExpanded is False; its content keeps its size, hidden under the caption.</summary>
    Public Class ExpandableGroupBox
        Inherits GroupBox
        Implements ISupportInitialize

        Private _isExpanded As Boolean = True
        Private _expandedHeight As Integer

        Public Property IsExpanded As Boolean
            Get
                Return _isExpanded
            End Get
            Set(value As Boolean)
                If value = _isExpanded Then Return
                _isExpanded = value
                If value Then
                    Height = _expandedHeight
                    ResumeLayout()
                Else
                    _expandedHeight = Height
                    SuspendLayout()
                    Height = Font.Height + 8
                End If
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            SuspendLayout()
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            ResumeLayout()
        End Sub
    End Class

    Partial Public Class PictureBox
        Inherits SWF.PictureBox
    End Class

    Partial Public Class TextBox
        Inherits SWF.TextBox

        ''' <summary>Raised when Enter is pressed in the text box.</summary>
        Public Event EnterKeyDown As SWF.KeyEventHandler

        ''' <summary>The characters the text may hold; a key that would break it is refused.</summary>
        Public Property Validator As TextBoxValidation

        Public Sub New()
            ' Visual WebGUI text boxes may have a transparent background (the login's fields do).
            SetStyle(SWF.ControlStyles.SupportsTransparentBackColor, True)
        End Sub

        Protected Overrides Sub OnKeyDown(e As SWF.KeyEventArgs)
            MyBase.OnKeyDown(e)
            If e.KeyCode = SWF.Keys.Enter Then RaiseEvent EnterKeyDown(Me, New KeyEventArgs(e.KeyData))
        End Sub

        ''' <summary>A multiline text box keeps its height when its font changes (Mono gives it one line's).</summary>
        Protected Overrides Sub OnFontChanged(e As EventArgs)
            Dim altura = Height
            MyBase.OnFontChanged(e)
            If Multiline AndAlso Height <> altura Then Height = altura
        End Sub

        Protected Overrides Sub OnKeyPress(e As SWF.KeyPressEventArgs)
            If Validator IsNot Nothing AndAlso Not Char.IsControl(e.KeyChar) Then
                e.Handled = Not Validator.IsValid(Text.Remove(SelectionStart, SelectionLength).Insert(SelectionStart, e.KeyChar))
            End If
            MyBase.OnKeyPress(e)
        End Sub
    End Class

    ''' <summary>A text box that shows a hint (Message) while it is empty.</summary>
    Public Class WatermarkTextBox
        Inherits TextBox

        Public Property Message As String

        Protected Overrides Sub WndProc(ByRef m As SWF.Message)
            MyBase.WndProc(m)
            Const WM_PAINT = &HF
            If m.Msg = WM_PAINT AndAlso Text = "" AndAlso Not String.IsNullOrEmpty(Message) Then
                Using g = CreateGraphics()
                    SWF.TextRenderer.DrawText(g, Message, Font, New Drawing.Point(1, 2), Drawing.Color.Gray)
                End Using
            End If
        End Sub
    End Class

    Public Class TextBoxValidation
        Private ReadOnly _pattern As Regex

        Private Sub New(pattern As String)
            _pattern = New Regex(pattern)
        End Sub

        ''' <summary>A decimal number, being typed: an optional sign, digits, one decimal separator.</summary>
        Public Shared ReadOnly Property FloatValidator As New TextBoxValidation("^-?\d*([.,]\d*)?$")

        Public Function IsValid(text As String) As Boolean
            Return _pattern.IsMatch(text)
        End Function
    End Class

    Partial Public Class MaskedTextBox
        Inherits SWF.MaskedTextBox
    End Class

    Partial Public Class NumericUpDown
        Inherits SWF.NumericUpDown

        Public Property CurrentValue As Decimal
            Get
                Return Value
            End Get
            Set(value As Decimal)
                Me.Value = value
            End Set
        End Property
    End Class

    Partial Public Class MonthCalendar
        Inherits SWF.MonthCalendar

        ''' <summary>
        ''' Mono draws each day with LineLimit in a cell lower than the font's line, so no day shows: the days are
        ''' drawn without it, as the browser draws them.
        ''' </summary>
        Public Sub New()
            Dim formato = CType(GetType(SWF.MonthCalendar).GetField("centered_format", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Me), Drawing.StringFormat)
            formato.FormatFlags = formato.FormatFlags And Not Drawing.StringFormatFlags.LineLimit
        End Sub

        ''' <summary>Mono heads the columns with the culture's abbreviated day names, whole words in its Portuguese data: three letters each, as the browser shows them.</summary>
        Protected Overrides Sub OnPaint(e As SWF.PaintEventArgs)
            Dim cultura = Threading.Thread.CurrentThread.CurrentCulture
            Dim curta = CType(cultura.Clone(), Globalization.CultureInfo)
            curta.DateTimeFormat.AbbreviatedDayNames = cultura.DateTimeFormat.AbbreviatedDayNames.Select(Function(d) d.Substring(0, Math.Min(3, d.Length))).ToArray()
            Threading.Thread.CurrentThread.CurrentCulture = curta
            Try
                MyBase.OnPaint(e)
            Finally
                Threading.Thread.CurrentThread.CurrentCulture = cultura
            End Try
        End Sub

        ''' <summary>Raised when the selected date changes.</summary>
        Public Event ValueChanged As EventHandler

        Public Property Value As Date
            Get
                Return SelectionStart
            End Get
            Set(value As Date)
                SetDate(value)
            End Set
        End Property

        Protected Overrides Sub OnDateChanged(e As SWF.DateRangeEventArgs)
            MyBase.OnDateChanged(e)
            RaiseEvent ValueChanged(Me, EventArgs.Empty)
        End Sub
    End Class

    Partial Public Class Splitter
        Inherits SWF.Splitter

        ''' <summary>Raised when the user has moved the splitter.</summary>
        Public Event ClientSplitterMoved As EventHandler(Of Client.ClientEventArgs)

        Protected Overrides Sub OnSplitterMoved(e As SWF.SplitterEventArgs)
            MyBase.OnSplitterMoved(e)
            RaiseEvent ClientSplitterMoved(Me, New Client.ClientEventArgs())
        End Sub
    End Class

    Public Class Timer
        Inherits SWF.Timer
    End Class

    Public Class ToolTip
        Inherits SWF.ToolTip
    End Class

    Public Class ExtendedToolTip
        Inherits SWF.ToolTip
    End Class

    Public Class MenuItem
        Inherits SWF.MenuItem
    End Class

    Namespace Client

        ''' <summary>What the page keeps in the browser's storage: its description and version.</summary>
        Public Class ClientStorage
            Inherits System.ComponentModel.Component

            Public Property Description As String
            Public Property MajorVersion As UShort
            Public Property MinorVersion As UShort
        End Class

    End Namespace

    Namespace Themes

        ''' <summary>The look of the pages; an application's theme derives from it.</summary>
        Public Class [Default]
        End Class

    End Namespace

    Namespace Hosts

        ''' <summary>A frame that shows a web page of the site (Path). The desktop has no browser: it keeps its Path and renders nothing.</summary>
        Partial Public Class AspPageBox
            Inherits SWF.Control

            Public Property Path As String

            Public ReadOnly Property Session As Hosting.DesktopSession
                Get
                    Return Hosting.DesktopHost.Current.Session
                End Get
            End Property

            ''' <summary>Handles an event the page sends: "Click" raises Click.</summary>
            Protected Overridable Sub FireEvent(objEvent As Common.Interfaces.IEvent)
                If objEvent.Type = "Click" Then OnClick(EventArgs.Empty)
            End Sub
        End Class

    End Namespace

End Namespace
