' Shows an animated progress window without percentages on its own STA thread, so the thread that
' started it stays free for report work. The controller records a screen rectangle at
' construction. Show starts a background thread that runs the form in its own message loop and
' waits for the form to signal that it has appeared. SetStatus and Close reach the form through
' BeginInvoke. Close then waits briefly for the thread and disposes the signal, so it must be the
' last call. The form draws everything from one tick counter that a timer advances.
Imports System.Drawing.Drawing2D
Imports System.Threading

''' <summary>
''' Runs a percentage-free animated progress window on a background STA thread.
''' This keeps report generation responsive while users wait.
''' </summary>
Public Class PmsAnalyticsProgressController
    Private ReadOnly OwnerBounds As Rectangle
    ''' <summary>
    ''' Set by the form's Shown handler on the window thread; Show blocks on it.
    ''' </summary>
    Private ReadOnly ReadySignal As New ManualResetEvent(False)

    Private ProgressThread As Thread
    ''' <summary>
    ''' Assigned on the window thread but read from the caller's thread; until it and its handle
    ''' exist, status updates are dropped.
    ''' </summary>
    Private ProgressWindow As PmsAnalyticsProgressForm

    Public Sub New(ownerForm As Form)
        OwnerBounds = ResolveOwnerBounds(ownerForm)
    End Sub

    Public Sub Show()
        ProgressThread = New Thread(AddressOf RunProgressWindow)
        ProgressThread.IsBackground = True
        ProgressThread.SetApartmentState(ApartmentState.STA)
        ProgressThread.Start()

        ' Returns after two seconds even if the window never appeared, and the timeout is not
        ' reported.
        ReadySignal.WaitOne(2000)
    End Sub

    Public Sub SetStatus(statusText As String)
        If ProgressWindow Is Nothing OrElse ProgressWindow.IsDisposed Then
            Return
        End If

        ' BeginInvoke needs a window handle, so status text sent before the handle exists is
        ' silently lost; the call does not wait for the repaint.
        If ProgressWindow.IsHandleCreated Then
            ProgressWindow.BeginInvoke(New MethodInvoker(Sub() ProgressWindow.SetStatus(statusText)))
        End If
    End Sub

    Public Sub Close()
        If ProgressWindow IsNot Nothing AndAlso Not ProgressWindow.IsDisposed AndAlso ProgressWindow.IsHandleCreated Then
            ProgressWindow.BeginInvoke(New MethodInvoker(Sub() ProgressWindow.Close()))
        End If

        If ProgressThread IsNot Nothing AndAlso ProgressThread.IsAlive Then
            ' The wait is bounded; because the thread is a background thread, a window still
            ' running after 1.2 seconds cannot keep the process alive.
            ProgressThread.Join(1200)
        End If

        ' Once the signal is disposed, Show cannot run again on this controller, because waiting
        ' on a closed handle throws ObjectDisposedException.
        ReadySignal.Close()
    End Sub

    Private Sub RunProgressWindow()
        ProgressWindow = New PmsAnalyticsProgressForm(OwnerBounds)
        ' Shown fires after the first display, so Show returns only once the window is visible or
        ' the wait has timed out.
        AddHandler ProgressWindow.Shown, Sub() ReadySignal.Set()
        ' Gives the thread its own message loop, which returns when the form closes and so ends
        ' the thread.
        Application.Run(ProgressWindow)
    End Sub

    ''' <summary>
    ''' Tries the owner's client area in screen coordinates, then pms.MDIForm1, then the primary
    ''' screen's working area.
    ''' </summary>
    Private Function ResolveOwnerBounds(ownerForm As Form) As Rectangle
        If ownerForm IsNot Nothing Then
            Return ownerForm.RectangleToScreen(ownerForm.ClientRectangle)
        End If

        If pms.MDIForm1 IsNot Nothing Then
            Return pms.MDIForm1.RectangleToScreen(pms.MDIForm1.ClientRectangle)
        End If

        Return Screen.PrimaryScreen.WorkingArea
    End Function
End Class

''' <summary>
''' Animated analytics progress window without percentages, center-aligned and
''' backed by marquee visuals.
''' </summary>
Public Class PmsAnalyticsProgressForm
    Inherits Form

    Private ReadOnly AnimationTimer As System.Windows.Forms.Timer
    ''' <summary>
    ''' Grows by 2 every 45 ms; the bars, trend line and marquee are all computed from it.
    ''' </summary>
    Private AnimationTick As Integer = 0
    Private StatusTextValue As String = "Preparing report data..."

    Public Sub New(ownerBounds As Rectangle)
        FormBorderStyle = FormBorderStyle.None
        ShowInTaskbar = False
        StartPosition = FormStartPosition.Manual
        BackColor = Color.FromArgb(18, 45, 86)
        Size = New Size(660, 265)
        DoubleBuffered = True
        ApplyInitialBounds(ownerBounds)

        AnimationTimer = New System.Windows.Forms.Timer()
        AnimationTimer.Interval = 45
        AddHandler AnimationTimer.Tick, AddressOf AnimationTimer_Tick
    End Sub

    Public Sub SetStatus(statusText As String)
        StatusTextValue = statusText
        Invalidate()
    End Sub

    Protected Overrides Sub OnShown(e As EventArgs)
        MyBase.OnShown(e)
        ' Starting the timer here keeps the animation from running before the window is visible;
        ' the Forms timer ticks on the window thread.
        AnimationTimer.Start()
    End Sub

    Protected Overrides Sub OnFormClosed(e As FormClosedEventArgs)
        AnimationTimer.Stop()
        AnimationTimer.Dispose()
        MyBase.OnFormClosed(e)
    End Sub

    Private Sub ApplyInitialBounds(ownerBounds As Rectangle)
        ' Centers the form with integer division. An owner area of 1000×800 at (100,50) gives left
        ' 100+340\2... more exactly 100+(1000-660)\2=270 and top 50+(800-265)\2=317. An owner
        ' smaller than the form gives a negative offset.
        Location = New Point(
            ownerBounds.Left + (ownerBounds.Width - Width) \ 2,
            ownerBounds.Top + (ownerBounds.Height - Height) \ 2)
    End Sub

    Private Sub AnimationTimer_Tick(sender As Object, e As EventArgs)
        AnimationTick += 2
        Invalidate()
    End Sub

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        MyBase.OnPaint(e)

        Dim g = e.Graphics
        Dim contentRect = New Rectangle(16, 16, Width - 32, Height - 32)

        g.SmoothingMode = SmoothingMode.AntiAlias
        Using bgBrush As New LinearGradientBrush(ClientRectangle, Color.FromArgb(20, 72, 122), Color.FromArgb(10, 28, 60), LinearGradientMode.ForwardDiagonal)
            g.FillRectangle(bgBrush, ClientRectangle)
        End Using

        Using panelBg As New SolidBrush(Color.FromArgb(238, 247, 252))
            g.FillRectangle(panelBg, contentRect)
        End Using
        Using outlinePen As New Pen(Color.FromArgb(38, 132, 218), 2)
            g.DrawRectangle(outlinePen, contentRect)
        End Using

        Using titleFont As New Font("Segoe UI", 17, FontStyle.Bold)
            Using titleBrush As New SolidBrush(Color.FromArgb(21, 66, 129))
                g.DrawString("Generating Analytics Data", titleFont, titleBrush, 38, 38)
            End Using
        End Using
        Using hintFont As New Font("Segoe UI", 10, FontStyle.Regular)
            Using hintBrush As New SolidBrush(Color.FromArgb(62, 80, 105))
                g.DrawString(StatusTextValue, hintFont, hintBrush, 40, 76)
            End Using
        End Using

        DrawAnimatedChart(g)
        DrawMarqueeProgress(g)
    End Sub

    Private Sub DrawAnimatedChart(g As Graphics)
        Dim chartRect = New Rectangle(40, 106, Width - 80, 96)
        Using chartBg As New SolidBrush(Color.White)
            g.FillRectangle(chartBg, chartRect)
        End Using

        Using gridPen As New Pen(Color.FromArgb(220, 232, 242), 1)
            For i = 1 To 3
                ' With a chart height of 96, the three lines fall 24, 48 and 72 pixels down.
                Dim y = chartRect.Top + chartRect.Height * i \ 4
                g.DrawLine(gridPen, chartRect.Left, y, chartRect.Right, y)
            Next
        End Using

        Dim barWidth = 28
        Dim barGap = 15
        Dim x = chartRect.Left + 24
        ' Twelve bars 43 pixels apart; with the form's width the last bar ends at offset 525 of
        ' the 580-pixel chart.
        For i = 0 To 11
            Dim wave = Math.Sin((AnimationTick + i * 10) / 5.0)
            ' Sine maps to 0..1, so heights run from 14 to 86; with the 7-pixel bottom gap, the
            ' tallest bar fits in the 96-pixel chart.
            Dim barHeight = 14 + CInt(((wave + 1) / 2) * 72)
            Dim barRect = New Rectangle(x, chartRect.Bottom - barHeight - 7, barWidth, barHeight)

            Dim barColor As Color
            ' Colors repeat every three bars: blue, green, magenta.
            If i Mod 3 = 0 Then
                barColor = Color.FromArgb(38, 132, 218)
            ElseIf i Mod 3 = 1 Then
                barColor = Color.FromArgb(47, 174, 85)
            Else
                barColor = Color.FromArgb(202, 45, 145)
            End If

            Using barBrush As New LinearGradientBrush(barRect, ControlPaint.Light(barColor), barColor, LinearGradientMode.Vertical)
                g.FillRectangle(barBrush, barRect)
            End Using

            x += barWidth + barGap
        Next

        Dim trendPoints As New List(Of PointF)
        For i = 0 To 90
            ' 91 points spread evenly inside 12-pixel side margins; the curve swings 22 pixels
            ' about the chart's vertical middle.
            Dim px = chartRect.Left + 12 + i * (chartRect.Width - 24) / 90.0F
            Dim py = CSng(chartRect.Top + 48 + Math.Sin((AnimationTick + i) / 6.0) * 22)
            trendPoints.Add(New PointF(px, py))
        Next

        Using trendPen As New Pen(Color.FromArgb(242, 142, 43), 3)
            g.DrawLines(trendPen, trendPoints.ToArray())
        End Using
    End Sub

    Private Sub DrawMarqueeProgress(g As Graphics)
        Dim trackRect = New Rectangle(40, 218, Width - 80, 16)
        Using trackBrush As New SolidBrush(Color.FromArgb(215, 229, 241))
            g.FillRectangle(trackBrush, trackRect)
        End Using

        Dim indicatorWidth = 160
        Dim travelDistance = trackRect.Width + indicatorWidth
        ' Travel covers the track plus one indicator width, so the bar enters fully off the left
        ' and leaves past the right. With a 580-pixel track, tick 100 gives 1000 mod 740 = 260,
        ' minus 160 = 100 pixels into the track.
        Dim indicatorX = trackRect.Left + ((AnimationTick * 10) Mod travelDistance) - indicatorWidth
        Dim indicatorRect = New Rectangle(indicatorX, trackRect.Top, indicatorWidth, trackRect.Height)

        Using indicatorBrush As New LinearGradientBrush(indicatorRect, Color.FromArgb(38, 132, 218), Color.FromArgb(202, 45, 145), LinearGradientMode.Horizontal)
            g.FillRectangle(indicatorBrush, indicatorRect)
        End Using

        ' The outline is drawn last so it stays on top of the indicator.
        Using borderPen As New Pen(Color.FromArgb(170, 195, 218), 1)
            g.DrawRectangle(borderPen, trackRect)
        End Using
    End Sub
End Class
