Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging

''' <summary>
''' Status bar with seven panels; text properties map to panel text, and the task counter repaints
''' at most once per second.
''' </summary>
Public Class UCAppStatusBar
    Inherits UserControl

    ''' <summary>
    ''' Cached icon shared by the running-task indicator.
    ''' </summary>
    ''' <remarks>
    ''' Reused to avoid repeatedly painting the GDI resource each time the counter changes.
    ''' </remarks>
    Private Shared s_runningTaskIcon As Icon

    ''' <summary>
    ''' Timer throttling task counter updates.
    ''' </summary>
    ''' <remarks>
    ''' Ensures at most one UI refresh per
    ''' <see cref="_taskCountUpdateInterval"/> while keeping the indicator in sync.
    ''' </remarks>
    Private ReadOnly _taskCountUpdateTimer As Timer

    ''' <summary>
    ''' Pending task count not yet displayed because throttling is active.
    ''' </summary>
    Private _pendingTaskCount As Integer?

    ''' <summary>
    ''' UTC timestamp of the most recently applied update.
    ''' </summary>
    Private _lastTaskCountUpdateUtc As Date = Date.MinValue

    ''' <summary>
    ''' Minimum duration between two consecutive UI refreshes triggered by
    ''' <see cref="SetTaskCount(Integer)"/>.
    ''' </summary>
    Private ReadOnly _taskCountUpdateInterval As TimeSpan = TimeSpan.FromSeconds(1.0R)

    ''' <summary>
    ''' Updates the running-task indicator to display the provided counter.
    ''' </summary>
    ''' <param name="count">
    ''' Number of background tasks still executing.
    ''' </param>
    ''' <remarks>
    ''' The request is queued on the UI thread, throttled to
    ''' <see cref="_taskCountUpdateInterval"/>, and bursts are collapsed so only the most
    ''' recent value gets rendered.
    ''' </remarks>
    Public Sub SetTaskCount(count As Integer)
        If Me.RunningTasks Is Nothing Then
            Return
        End If

        ' Worker-thread calls are posted to the UI thread without waiting, so the count is applied
        ' later, in posting order.
        If Me.InvokeRequired Then
            Me.BeginInvoke(New Action(Of Integer)(AddressOf SetTaskCount), count)
            Return
        End If

        ' Overwrites any waiting value, so a burst shows only its last count.
        Me._pendingTaskCount = count

        Dim now = Date.UtcNow
        Dim elapsed = now - Me._lastTaskCountUpdateUtc

        ' Drawn at once on the first call or a second after the last update. Example: applied at
        ' 10.0 s, a call at 10.4 s waits for the timer; one at 11.2 s is drawn now.
        If Me._lastTaskCountUpdateUtc = Date.MinValue OrElse elapsed >= Me._taskCountUpdateInterval Then
            Me._taskCountUpdateTimer.Stop()
            Me._pendingTaskCount = Nothing
            ApplyTaskCountUi(count)
            Me._lastTaskCountUpdateUtc = now
            Return
        End If

        ' Only a stopped timer is started, so later calls in a burst do not push the flush back.
        If Not Me._taskCountUpdateTimer.Enabled Then
            Me._taskCountUpdateTimer.Start()
        End If
    End Sub

    ''' <summary>
    ''' Creates and configures the throttling timer at construction time.
    ''' </summary>
    Public Sub New()
        InitializeComponent()

        ' A Windows Forms timer, so Tick runs on the UI thread; its period equals the 1000 ms
        ' throttle interval.
        Me._taskCountUpdateTimer = New Timer() With {
            .Interval = CInt(Me._taskCountUpdateInterval.TotalMilliseconds)
        }

        AddHandler Me._taskCountUpdateTimer.Tick, AddressOf TaskCountUpdateTimer_Tick
    End Sub

    ''' <summary>
    ''' Timer callback that flushes the pending task counter once throttling expires.
    ''' </summary>
    Private Sub TaskCountUpdateTimer_Tick(sender As Object, e As EventArgs)
        If Not Me._pendingTaskCount.HasValue Then
            Me._taskCountUpdateTimer.Stop()
            Return
        End If

        Dim now = Date.UtcNow
        ' An early tick leaves the timer running and retries on the next one.
        If now - Me._lastTaskCountUpdateUtc < Me._taskCountUpdateInterval Then
            Return
        End If

        ' Cleared before drawing because DoEvents below can run a posted SetTaskCount whose value
        ' must stay pending.
        Dim count = Me._pendingTaskCount.Value
        Me._pendingTaskCount = Nothing
        Me._taskCountUpdateTimer.Stop()

        ApplyTaskCountUi(count)

        Me._lastTaskCountUpdateUtc = now
    End Sub

    ''' <summary>
    ''' Applies the throttled counter update to the UI indicator.
    ''' </summary>
    Private Sub ApplyTaskCountUi(count As Integer)
        If Me.RunningTasks Is Nothing Then
            Return
        End If

        ' Zero or below clears both icon and text.
        If count <= 0 Then
            Me.RunningTasks.Icon = Nothing
            Me.RunningTasks.Text = ""
            ' DoEvents repaints the panel at once but also runs other queued messages, including
            ' posted SetTaskCount calls.
            Application.DoEvents()
            Return
        End If

        If s_runningTaskIcon Is Nothing Then
            s_runningTaskIcon = CreateRunningTaskIcon()
        End If

        Me.RunningTasks.Icon = s_runningTaskIcon

        ' The prefix comes from the panel Tag: Tag "Tasks" and count 3 give "Tasks: 3"; a Tag that
        ' is not a string gives ": 3".
        Dim prefixText As String = TryCast(Me.RunningTasks.Tag, String)
        Me.RunningTasks.Text = String.Format("{0}: {1}", prefixText, count)

        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Disposes the throttling timer when the control handle is destroyed.
    ''' </summary>
    Protected Overrides Sub OnHandleDestroyed(e As EventArgs)
        If Me._taskCountUpdateTimer IsNot Nothing Then
            RemoveHandler Me._taskCountUpdateTimer.Tick, AddressOf TaskCountUpdateTimer_Tick
            Me._taskCountUpdateTimer.Stop()
            Me._taskCountUpdateTimer.Dispose()
        End If

        MyBase.OnHandleDestroyed(e)
    End Sub

    ''' <summary>
    ''' Builds the lightweight 16x16 arc icon used by the running-task indicator.
    ''' </summary>
    ''' <remarks>
    ''' Uses a translucent full circle with an highlighted arc to form a subtle
    ''' ring-progress indicator with smoothing enabled for higher visual quality.
    ''' </remarks>
    Private Shared Function CreateRunningTaskIcon() As Icon
        Using bmp As New Bitmap(16, 16, PixelFormat.Format32bppArgb)
            Using g As Graphics = Graphics.FromImage(bmp)
                g.SmoothingMode = SmoothingMode.AntiAlias
                g.Clear(Color.Transparent)

                ' Inset by 2 px so the 2 px pen, centred on the arc, stays within pixels 1 to 15
                ' of the 16 px bitmap.
                Dim bounds As New RectangleF(2.0F, 2.0F, 12.0F, 12.0F)

                ' Alpha 50 of 255, about 20 percent opacity, gives the faint full ring.
                Using fullPen As New Pen(Color.FromArgb(50, Color.DodgerBlue), 2.0F)
                    g.DrawArc(fullPen, bounds, 0.0F, 360.0F)
                End Using

                Using accentPen As New Pen(Color.DodgerBlue, 2.0F)
                    ' GDI+ angles run clockwise from the positive x axis, so this arc spans 300 to
                    ' 10 degrees across three o'clock.
                    g.DrawArc(accentPen, bounds, 300.0F, 70.0F)
                End Using
            End Using

            Dim handle As IntPtr = bmp.GetHicon()
            Try
                Return Icon.FromHandle(handle)
            Finally
                bmp.Dispose()
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Gets or sets the displayed mouse position text.
    ''' </summary>
    Public Property MousePosText As String
        Get
            If StatusBarPanelMousePos Is Nothing Then
                Return ""
            Else
                Return StatusBarPanelMousePos.Text
            End If
        End Get
        Set(ByVal Value As String)
            If StatusBarPanelMousePos IsNot Nothing Then
                StatusBarPanelMousePos.Text = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the displayed object size text.
    ''' </summary>
    Public Property ObjSizeText As String
        Get
            If StatusBarPanelObjSize Is Nothing Then
                Return ""
            Else
                Return StatusBarPanelObjSize.Text
            End If
        End Get
        Set(ByVal Value As String)
            If StatusBarPanelObjSize IsNot Nothing Then
                StatusBarPanelObjSize.Text = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the displayed page link.
    ''' </summary>
    Public Property LinkText As String
        Get
            If StatusBarPanelLink Is Nothing Then
                Return ""
            Else
                Return StatusBarPanelLink.Text
            End If
        End Get
        Set(ByVal Value As String)
            If StatusBarPanelLink IsNot Nothing Then
                StatusBarPanelLink.Text = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the displayed project name.
    ''' </summary>
    Public Property ProjectText As String
        Get
            If StatusBarProject Is Nothing Then
                Return ""
            Else
                Return StatusBarProject.Text
            End If
        End Get
        Set(ByVal Value As String)
            If StatusBarProject IsNot Nothing Then
                StatusBarProject.Text = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the displayed page filename.
    ''' </summary>
    Public Property PageFilenameText As String
        Get
            If StatusBarPageFilename Is Nothing Then
                Return ""
            Else
                Return StatusBarPageFilename.Text
            End If
        End Get
        Set(ByVal Value As String)
            If StatusBarPageFilename IsNot Nothing Then
                StatusBarPageFilename.Text = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the displayed page name.
    ''' </summary>
    Public Property PageNameText As String
        Get
            If StatusBarPagename Is Nothing Then
                Return ""
            Else
                Return StatusBarPagename.Text
            End If
        End Get
        Set(ByVal Value As String)
            If StatusBarPagename IsNot Nothing Then
                StatusBarPagename.Text = Value
            End If
        End Set
    End Property

End Class
