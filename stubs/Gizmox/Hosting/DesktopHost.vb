' Stand-in for Visual WebGUI's web host (Gizmox.WebGUI.Hosting): runs the application's forms as desktop
' windows on System.Windows.Forms, with one web session (System.Web) for the process.
'
' API
'   DesktopHost.Initialize(args)   Sets up the web context on the calling thread: HttpContext.Current with a
'                                  session (SessionStateUtility), a request for http://localhost/<Code>.wgx
'                                  whose query is made of the args, and HttpRuntime.Cache. Call it first,
'                                  before anything touches System.Web (before Global_asax.Application_Start):
'                                  System.Web's cache and membership need the application path it sets.
'                                  Each arg "name=value" is a start argument (Context.Arguments("name")).
'   DesktopHost.Start(logonType, mainType, args)           (or with "Namespace.Type, Assembly" names)
'                                  Initializes a new session, shows the logon form (its Load runs) and returns
'                                  at once: no message loop. mainType may be Nothing (then it is named "").
'   DesktopHost.Run(args)          Reads the configuration section <WebGUI> (WebGUIConfigurationHandler), shows
'                                  the logon form and runs the message loop until the last window closes. An
'                                  exception that an event handler throws shows its message in a notice window;
'                                  the mouse wheel acts on the control under the pointer, and changes no combo or number box.
'   DesktopHost.Current            The host of the process (initialized with no arguments when first used).
'   host.Session / host.Context    What forms reach as Session (SessionID, IsLoggedOn) and Context (IContext).
'   host.HttpContext               The web context set on the thread that initialized the host.
'   host.CurrentForm               The logon form, or the main form once Session.IsLoggedOn is True.
'   host.OpenForms                 Every form shown (Show or ShowDialog) and not yet closed, in show order.
'   host.DoEvents()                Processes pending window messages and the pending switch between the logon
'                                  and main forms (which happens after the handler that set IsLoggedOn ends).
'   DesktopHost.Download(data, fileName)   Writes a file sent to the browser into the downloads folder
'                                  (appSettings "DownloadsFolder", default "downloads" beside the program),
'                                  shows its path in a notice window and returns the path.
'   DesktopHost.ShowMessage(text)  Shows a notice window (text box "txtMsg", button "btnOK").
'   DesktopHost.ControlLoading     Shared event raised when a form or user control loads, before its own Load
'                                  handlers (the styler applies the styles here).
'   DesktopHost.WaitingForClose    Shared event raised while the Dispose of a shown form waits for the form
'                                  to close (ShowDialog returns at once; Using … End Using waits in Dispose).
Imports System.Collections.Specialized
Imports System.Configuration
Imports System.IO
Imports System.Threading
Imports System.Web
Imports System.Web.SessionState
Imports SWF = System.Windows.Forms
Imports Gizmox.WebGUI.Common.Interfaces

Namespace Gizmox.WebGUI.Hosting

    Public Class DesktopHost

        Private Shared _current As DesktopHost

        Private ReadOnly _open As New List(Of Forms.Form)
        Private _logonTypeName As String
        Private _mainTypeName As String
        Private _switchPending As Boolean
        Private _loop As SWF.ApplicationContext

        Public Shared Event ControlLoading(control As Forms.Control)
        Public Shared Event WaitingForClose(form As Forms.Form)

        Private Sub New(args As String())
            Context = New DesktopContext(Me, args)
            Dim query = String.Join("&", Context.Arguments.AllKeys.Select(Function(k) HttpUtility.UrlEncode(k) & "=" & HttpUtility.UrlEncode(Context.Arguments(k))))
            HttpContext = New HttpContext(New HttpRequest("", "http://localhost/" & ApplicationCode() & ".wgx", query), New HttpResponse(TextWriter.Null))
            Dim state As New HttpSessionStateContainer(Guid.NewGuid().ToString("N").Substring(0, 24), New SessionStateItemCollection(),
                                                       New HttpStaticObjectsCollection(), 20, True, HttpCookieMode.UseCookies, SessionStateMode.InProc, False)
            SessionStateUtility.AddHttpSessionStateToContext(HttpContext, state)
            HttpContext.Current = HttpContext
            Session = New DesktopSession(Me)
        End Sub

        Public Shared ReadOnly Property Current As DesktopHost
            Get
                If _current Is Nothing Then Initialize()
                Return _current
            End Get
        End Property

        Public ReadOnly Property Session As DesktopSession
        Public ReadOnly Property Context As DesktopContext
        Public ReadOnly Property HttpContext As HttpContext
        Public ReadOnly Property CurrentForm As Forms.Form

        Public ReadOnly Property OpenForms As List(Of Forms.Form)
            Get
                Return _open.ToList()
            End Get
        End Property

        Public Shared Function Initialize(ParamArray args As String()) As DesktopHost
            AppDomain.CurrentDomain.SetData(".appVPath", "/")
            ' System.Web finds Web.config by appending its name to this path: it must end with a separator.
            AppDomain.CurrentDomain.SetData(".appPath", AppDomain.CurrentDomain.BaseDirectory.TrimEnd(IO.Path.DirectorySeparatorChar) & IO.Path.DirectorySeparatorChar)
            _current = New DesktopHost(args)
            ' As ASP.NET does for each request: the culture of the configuration's <globalization>.
            Dim globalizacao = TryCast(System.Web.Configuration.WebConfigurationManager.GetSection("system.web/globalization"), System.Web.Configuration.GlobalizationSection)
            If globalizacao IsNot Nothing AndAlso Not String.IsNullOrEmpty(globalizacao.Culture) Then
                Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(globalizacao.Culture)
                Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(globalizacao.UICulture)
            End If
            Return _current
        End Function

        Public Shared Function Start(logonType As Type, mainType As Type, ParamArray args As String()) As DesktopHost
            Return Start(logonType.AssemblyQualifiedName, If(mainType Is Nothing, "", mainType.AssemblyQualifiedName), args)
        End Function

        Public Shared Function Start(logonTypeName As String, mainTypeName As String, ParamArray args As String()) As DesktopHost
            Dim host = Initialize(args)
            host._logonTypeName = logonTypeName
            host._mainTypeName = mainTypeName
            host.ShowStartForm()
            Return host
        End Function

        Public Shared Sub Run(ParamArray args As String())
            Dim config = CType(ConfigurationManager.GetSection("WebGUI"), WebGUIConfiguration)
            Dim host = If(_current, Initialize(args))
            host._logonTypeName = config.AuthenticationType
            host._mainTypeName = config.Applications.Values.First()
            host._loop = New SWF.ApplicationContext()
            AddHandler SWF.Application.Idle, Sub() host.ProcessPendingSwitch()
            ' As Visual WebGUI ends a request whose event threw: its message is shown and the application goes on.
            AddHandler SWF.Application.ThreadException, Sub(sender, e) ShowMessage(e.Exception.Message)
            SWF.Application.AddMessageFilter(New RodaNoPonteiro(host))
            host.ShowStartForm()
            If host._open.Count > 0 Then SWF.Application.Run(host._loop)
        End Sub

        Public Sub DoEvents()
            SWF.Application.DoEvents()
            ProcessPendingSwitch()
        End Sub

        ''' <summary>The code of the application that the request names (the first one configured, else Inicial).</summary>
        Private Shared Function ApplicationCode() As String
            Dim config = TryCast(ConfigurationManager.GetSection("WebGUI"), WebGUIConfiguration)
            Return If(config Is Nothing OrElse config.Applications.Count = 0, "Inicial", config.Applications.Keys.First())
        End Function

        ''' <summary>Shows the logon form, or the main form when the session is logged on, and closes the forms shown before.</summary>
        Private Sub ShowStartForm()
            Dim before = _open.ToList()
            Dim typeName = If(Session.IsLoggedOn, _mainTypeName, _logonTypeName)
            Dim formType = If(String.IsNullOrEmpty(typeName), Nothing, Type.GetType(typeName))
            If formType Is Nothing Then
                _CurrentForm = Nothing
                ShowMessage("O formulário """ & typeName & """ não foi encontrado: esta versão do programa não o tem.")
            Else
                _CurrentForm = CType(Activator.CreateInstance(formType), Forms.Form)
                _CurrentForm.Show()
                ' Visual WebGUI's main form is the page: it fills the browser window as this one fills the screen.
                If Session.IsLoggedOn Then DirectCast(_CurrentForm, SWF.Form).Bounds = SWF.Screen.PrimaryScreen.WorkingArea
            End If
            For Each f In before
                f.Close()
            Next
        End Sub

        Friend Sub RequestSwitch()
            _switchPending = True
        End Sub

        Private Sub ProcessPendingSwitch()
            If Not _switchPending Then Return
            _switchPending = False
            ShowStartForm()
        End Sub

        Friend Sub FormShown(form As Forms.Form)
            If Not _open.Contains(form) Then _open.Add(form)
        End Sub

        Friend Sub FormClosed(form As Forms.Form)
            _open.Remove(form)
            ' As in the browser, the focus does not stay in a form that closes: the form now in front takes it.
            If form.ContainsFocus AndAlso _open.Count > 0 Then _open.Last().Focus()
            If _open.Count = 0 AndAlso Not _switchPending AndAlso _loop IsNot Nothing Then _loop.ExitThread()
        End Sub

        Friend Shared Sub OnControlLoading(control As Forms.Control)
            RaiseEvent ControlLoading(control)
        End Sub

        ''' <summary>Waits, handling window messages, until the shown form is closed.</summary>
        Friend Sub WaitUntilClosed(form As Forms.Form)
            ' The control whose click shows the form (a label) holds the mouse until its handler ends: it lets it go, or
            ' every later click would reach it again.
            For Each f In _open
                SoltaRato(f)
            Next
            Do While _open.Contains(form)
                RaiseEvent WaitingForClose(form)
                DoEvents()
                If _open.Contains(form) Then Thread.Sleep(10)
            Loop
        End Sub

        ''' <summary>
        ''' As in the browser, the wheel acts on what lies under the pointer (Mono sends it to the focused control), and a
        ''' combo's or a number box's value changes only when the user picks it: over one, the wheel goes to its container.
        ''' </summary>
        Private Class RodaNoPonteiro
            Implements SWF.IMessageFilter

            Private Shared ReadOnly Envia As Reflection.MethodInfo = GetType(SWF.Control).Assembly.GetType("System.Windows.Forms.XplatUI").
                GetMethod("SendMessage", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static, Nothing, {GetType(SWF.Message).MakeByRefType()}, Nothing)
            Private ReadOnly _host As DesktopHost

            Public Sub New(host As DesktopHost)
                _host = host
            End Sub

            Public Function PreFilterMessage(ByRef m As SWF.Message) As Boolean Implements SWF.IMessageFilter.PreFilterMessage
                Const WM_MOUSEWHEEL = &H20A
                Dim origem = SWF.Control.FromHandle(m.HWnd)
                ' A list dropped down from a combo lies outside the forms: it scrolls as it is.
                If m.Msg <> WM_MOUSEWHEEL OrElse (origem IsNot Nothing AndAlso TypeOf origem.TopLevelControl IsNot SWF.Form) Then Return False
                Dim p = SWF.Cursor.Position
                Dim alvo As SWF.Control = _host._open.LastOrDefault(Function(f) f.Visible AndAlso f.Bounds.Contains(p))
                Dim filho = alvo
                Do While filho IsNot Nothing
                    alvo = filho
                    filho = alvo.GetChildAtPoint(alvo.PointToClient(p), SWF.GetChildAtPointSkip.Invisible)
                Loop
                Dim c = alvo
                Do While c IsNot Nothing
                    If TypeOf c Is SWF.ComboBox OrElse TypeOf c Is SWF.UpDownBase Then alvo = c.Parent
                    c = c.Parent
                Loop
                If alvo Is Nothing Then Return False
                Dim ponto = alvo.PointToClient(p)
                Envia.Invoke(Nothing, {SWF.Message.Create(alvo.Handle, m.Msg, m.WParam, New IntPtr((ponto.Y << 16) Or (ponto.X And &HFFFF)))})
                Return True
            End Function
        End Class

        Private Shared Sub SoltaRato(c As SWF.Control)
            If c.Capture Then c.Capture = False
            For Each filho As SWF.Control In c.Controls
                SoltaRato(filho)
            Next
        End Sub

        ''' <summary>
        ''' What a page asks its browser to do: "open" opens the URL (args(0)) in the desktop's browser, or shows
        ''' the address in a notice when there is no browser to open it.
        ''' </summary>
        Friend Shared Sub RunClientAction(action As String, args As String())
            If action <> "open" Then Return
            Try
                Process.Start(New ProcessStartInfo(args(0)) With {.UseShellExecute = True})
            Catch ex As ComponentModel.Win32Exception
                ShowMessage("Endereço a abrir:" & Environment.NewLine & args(0))
            End Try
        End Sub

        Public Shared Function Download(data As Byte(), fileName As String) As String
            Dim folder = If(ConfigurationManager.AppSettings("DownloadsFolder"), "downloads")
            folder = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, folder)
            Directory.CreateDirectory(folder)
            Dim target = Path.Combine(folder, Path.GetFileName(fileName))
            File.WriteAllBytes(target, data)
            ShowMessage("Ficheiro descarregado:" & Environment.NewLine & target)
            Return target
        End Function

        Public Shared Sub ShowMessage(text As String)
            Dim notice As New Forms.Form With {.Text = "AVISO", .Size = New Drawing.Size(420, 200), .StartPosition = Forms.FormStartPosition.CenterScreen}
            Dim message As New Forms.TextBox With {.Name = "txtMsg", .Text = text, .Multiline = True, .ReadOnly = True, .Dock = Forms.DockStyle.Fill}
            Dim ok As New Forms.Button With {.Name = "btnOK", .Text = "OK", .Dock = Forms.DockStyle.Bottom}
            AddHandler ok.Click, Sub() notice.Close()
            notice.Controls.Add(message)
            notice.Controls.Add(ok)
            notice.Show()
        End Sub

    End Class

    ''' <summary>The web session of the desktop: its id, and whether the user is logged on (which switches the logon and main forms).</summary>
    Public Class DesktopSession

        Private ReadOnly _host As DesktopHost
        Private _isLoggedOn As Boolean

        Friend Sub New(host As DesktopHost)
            _host = host
        End Sub

        Public ReadOnly Property SessionID As String
            Get
                Return _host.HttpContext.Session.SessionID
            End Get
        End Property

        Public Property IsLoggedOn As Boolean
            Get
                Return _isLoggedOn
            End Get
            Set(value As Boolean)
                If value = _isLoggedOn Then Return
                _isLoggedOn = value
                _host.RequestSwitch()
            End Set
        End Property

    End Class

    ''' <summary>The context the forms reach as Context.</summary>
    Public Class DesktopContext
        Implements IContext

        Private ReadOnly _host As DesktopHost

        Friend Sub New(host As DesktopHost, args As String())
            _host = host
            Arguments = New ContextArguments()
            For Each arg In args
                Dim i = arg.IndexOf("="c)
                If i > 0 Then Arguments(arg.Substring(0, i)) = arg.Substring(i + 1)
            Next
        End Sub

        Public ReadOnly Property Arguments As ContextArguments Implements IContext.Arguments

        Public ReadOnly Property HttpContext As HttpContext Implements IContext.HttpContext
            Get
                Return _host.HttpContext
            End Get
        End Property

        Public ReadOnly Property Server As HttpServerUtility Implements IContext.Server
            Get
                Return _host.HttpContext.Server
            End Get
        End Property

        ''' <summary>Reloads the application page: the logon form, or the main form when the session is logged on.</summary>
        Public Sub Redirect(url As String) Implements IContext.Redirect
            _host.RequestSwitch()
        End Sub

    End Class

    ''' <summary>The start arguments, read like URL query arguments: a name that is absent gives "".</summary>
    Public Class ContextArguments
        Inherits NameValueCollection

        Default Public Shadows Property Item(name As String) As String
            Get
                Return If(MyBase.Item(name), "")
            End Get
            Set(value As String)
                MyBase.Item(name) = value
            End Set
        End Property

    End Class

End Namespace
