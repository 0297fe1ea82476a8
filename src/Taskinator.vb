''' <summary>
''' Runs a delegate on a new background thread and later passes its return value to a follow-up
''' action, checking for completion with a Gizmox WebGUI timer every 200 ms. Both Run overloads
''' reset the taskFinished, result and followUp fields, start the thread and attach RunAfter to the
''' timer. The worker stores the result, or Nothing on any exception, and sets taskFinished in
''' Finally. On the first tick after completion, RunAfter detaches and disposes its timer and then
''' invokes the follow-up.
''' </summary>
Public Class Taskinator

    Private Structure Args

        Public Property LongRunnigTask As Funct
        Public Property Params As Object

    End Structure

    Public Delegate Function Funct(args As Object) As Object
    Public Delegate Function FunctNoParams() As Object

    Dim taskFinished As Boolean
    Private result As Object

    Dim followUp As System.Action(Of Object)

    Public Sub New()

    End Sub

    Public Sub Run(ByVal longRunningTask As Funct, ByVal args As Object, ByVal followUpAction As System.Action(Of Object))

        ' These fields are shared by every Run on this instance, so a later call overwrites them.
        taskFinished = False
        result = Nothing
        followUp = followUpAction
        Dim th As New System.Threading.Thread(AddressOf RunLongTask)

        Dim timer As New Gizmox.WebGUI.Forms.Timer
        timer.Interval = 200
        timer.Enabled = True
        th.Start(New Args With {.LongRunnigTask = longRunningTask, .Params = args})

        AddHandler timer.Tick, AddressOf RunAfter

    End Sub

    Private Sub RunLongTask(ByVal args As Args)

        Try
            result = args.LongRunnigTask.Invoke(args.Params)
        Catch ex As Exception
            ' The exception is swallowed, so the follow-up gets Nothing, the same as a task that
            ' returns Nothing.
            result = Nothing
        Finally
            taskFinished = True
        End Try

    End Sub

    Public Sub Run(ByVal longRunningTask As FunctNoParams, ByVal followUpAction As System.Action(Of Object))

        taskFinished = False
        result = Nothing
        followUp = followUpAction
        Dim th As New System.Threading.Thread(AddressOf RunLongTaskWithouParams)

        Dim timer As New Gizmox.WebGUI.Forms.Timer
        timer.Interval = 200
        timer.Enabled = True
        th.Start(longRunningTask)

        AddHandler timer.Tick, AddressOf RunAfter

    End Sub

    Private Sub RunLongTaskWithouParams(ByVal task As FunctNoParams)

        Try
            result = task.Invoke
        Catch ex As Exception
            result = Nothing
        Finally
            taskFinished = True
        End Try

    End Sub

    Private Sub RunAfter(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If taskFinished Then
            Dim _timer = CType(sender, Gizmox.WebGUI.Forms.Timer)

            ' Unhooking and disposing stops further ticks, so this timer runs the follow-up only
            ' once.
            RemoveHandler _timer.Tick, AddressOf RunAfter
            _timer.Dispose()

            If Not followUp Is Nothing Then
                followUp.Invoke(result)
            End If

        End If

    End Sub
End Class
