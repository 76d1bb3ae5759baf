' Shows a dialog-style form announcing that analytics can be opened from reports, with a painted
' mock-up of a report window whose Analytics toolbar entry and Analytics bottom button pulse with
' a pink glow. The constructor builds two labels, the drawing control and a confirm button; a
' timer started in OnShown calls AdvanceGlow every 80 ms, which steps the glow phase and repaints.
' Only the confirm button, also reachable with Enter, sets UserConfirmedReadAndWillTry to True
' before closing, so a caller can read that property afterwards to tell confirmation from any
' other way of closing.
Option Strict On
Option Explicit On

Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms

Friend Class PmsAnalyticsAnnouncementForm
    Inherits Form

    ''' <summary>
    ''' Paints the whole mock-up at fixed pixel positions inside a 592 by 228 control; it ignores
    ''' input, and its only changing state is glowStep.
    ''' </summary>
    Private Class AnalyticsGuideView
        Inherits Control

        ''' <summary>
        ''' Glow phase from 0 to 23, read only by DrawGlow.
        ''' </summary>
        Private glowStep As Integer = 0

        Public Sub New()
            ' Double buffering keeps the roughly 12 repaints per second from flickering.
            DoubleBuffered = True
            BackColor = Color.FromArgb(236, 247, 255)
        End Sub

        Public Sub AdvanceGlow()
            ' Wrapping at 24 makes one full pulse take 24 ticks, about 1.92 seconds at the 80 ms
            ' timer interval.
            glowStep = (glowStep + 1) Mod 24
            Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            e.Graphics.SmoothingMode = SmoothingMode.AntiAlias
            e.Graphics.Clear(BackColor)

            ' The card spans x 16 to 410 and y 18 to 206; the toolbar sits to its right at x 430,
            ' and the bottom buttons, 26 high from y 176, fall inside the card's lower edge.
            Dim reportBounds As New Rectangle(16, 18, 394, 188)
            Using reportBrush As New SolidBrush(Color.White)
                e.Graphics.FillRectangle(reportBrush, reportBounds)
            End Using
            Using reportPen As New Pen(Color.FromArgb(194, 213, 230))
                e.Graphics.DrawRectangle(reportPen, reportBounds)
            End Using

            Using titleFont As New Font("Arial", 8.25F, FontStyle.Bold)
                Using titleBrush As New SolidBrush(Color.FromArgb(30, 49, 90))
                    e.Graphics.DrawString("Selected PMS Report", titleFont, titleBrush, 28, 30)
                End Using
            End Using

            ' The card is filled first so rows, toolbar and buttons all paint over it.
            DrawReportRows(e.Graphics, reportBounds)
            DrawSideToolbar(e.Graphics, New Rectangle(430, 18, 92, 188))
            DrawBottomButtons(e.Graphics, New Rectangle(90, 176, 310, 34))
        End Sub

        Private Sub DrawReportRows(ByVal g As Graphics, ByVal bounds As Rectangle)
            Using linePen As New Pen(Color.FromArgb(220, 230, 238))
                ' Seven separators start 48 pixels below the card top and step 18, so with top 18
                ' they fall at y 66 through 174; the six text rows sit 8 pixels below each of the
                ' first six.
                For i As Integer = 0 To 6
                    Dim y As Integer = bounds.Top + 48 + (i * 18)
                    g.DrawLine(linePen, bounds.Left, y, bounds.Right, y)
                Next
            End Using

            Using rowFont As New Font("Consolas", 7.5F, FontStyle.Regular)
                Using textBrush As New SolidBrush(Color.FromArgb(20, 35, 55))
                    For i As Integer = 0 To 5
                        g.DrawString("REPORT DATA ROW " & (i + 1).ToString(), rowFont, textBrush, bounds.Left + 12, bounds.Top + 56 + (i * 18))
                    Next
                End Using
            End Using
        End Sub

        Private Sub DrawSideToolbar(ByVal g As Graphics, ByVal bounds As Rectangle)
            Using toolbarBrush As New LinearGradientBrush(bounds, Color.FromArgb(10, 92, 148), Color.FromArgb(117, 199, 238), LinearGradientMode.Horizontal)
                g.FillRectangle(toolbarBrush, bounds)
            End Using

            ' Six entries at 28-pixel spacing, each 24 high; with top 18 the last spans y 170 to
            ' 194, inside the 188-high toolbar.
            Dim names() As String = {"Sort", "Export", "Analytics", "Search", "Grid", "Print"}
            For i As Integer = 0 To names.Length - 1
                Dim top As Integer = bounds.Top + 12 + (i * 28)
                Dim buttonBounds As New Rectangle(bounds.Left + 8, top, bounds.Width - 16, 24)

                ' Only the Analytics entry gets the glow and the pink icon; the glow is drawn
                ' first so the icon and label land on top of it.
                If names(i) = "Analytics" Then
                    DrawGlow(g, buttonBounds)
                    DrawMiniIcon(g, buttonBounds.Left + 8, buttonBounds.Top + 4, Color.FromArgb(202, 45, 145))
                Else
                    DrawMiniIcon(g, buttonBounds.Left + 8, buttonBounds.Top + 4, Color.FromArgb(230, 242, 255))
                End If

                Using labelFont As New Font("Arial", 7.25F, FontStyle.Regular)
                    Using labelBrush As New SolidBrush(Color.White)
                        g.DrawString(names(i), labelFont, labelBrush, buttonBounds.Left + 28, buttonBounds.Top + 5)
                    End Using
                End Using
            Next
        End Sub

        Private Sub DrawBottomButtons(ByVal g As Graphics, ByVal bounds As Rectangle)
            Dim closeBounds As New Rectangle(bounds.Left, bounds.Top, 70, 26)
            Dim printBounds As New Rectangle(bounds.Left + 78, bounds.Top, 104, 26)
            Dim analyticsBounds As New Rectangle(bounds.Left + 192, bounds.Top, 110, 26)

            DrawButton(g, closeBounds, "Close", Color.FromArgb(255, 128, 0), Color.Black)
            DrawButton(g, printBounds, "Print / Preview", Color.FromArgb(0, 235, 40), Color.Black)
            ' The glow is drawn before the button fill, so the fill covers its centre and only the
            ' 4 to 8 pixel inflated rim shows around the button.
            DrawGlow(g, analyticsBounds)
            DrawButton(g, analyticsBounds, "Analytics", Color.FromArgb(202, 45, 145), Color.White)
            DrawMiniIcon(g, analyticsBounds.Left + 9, analyticsBounds.Top + 6, Color.FromArgb(57, 192, 255))
        End Sub

        Private Sub DrawButton(ByVal g As Graphics, ByVal bounds As Rectangle, ByVal text As String, ByVal backColor As Color, ByVal foreColor As Color)
            Using buttonBrush As New SolidBrush(backColor)
                g.FillRectangle(buttonBrush, bounds)
            End Using
            Using buttonPen As New Pen(Color.FromArgb(80, 60, 80))
                g.DrawRectangle(buttonPen, bounds)
            End Using
            Using buttonFont As New Font("Arial", 8.0F, FontStyle.Bold)
                Using textBrush As New SolidBrush(foreColor)
                    ' The Analytics label is shifted 31 pixels right, and its box narrowed by the
                    ' same amount, so it centres beside the mini icon drawn at Left + 9, which is
                    ' 18 pixels wide; other labels centre over the full button.
                    Dim textLeft As Integer = bounds.Left + If(text = "Analytics", 31, 0)
                    Dim textBounds As New Rectangle(textLeft, bounds.Top + 1, bounds.Width - If(text = "Analytics", 31, 0), bounds.Height)
                    Dim flags As TextFormatFlags = TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter Or TextFormatFlags.SingleLine
                    TextRenderer.DrawText(g, text, buttonFont, textBounds, foreColor, flags)
                End Using
            End Using
        End Sub

        ''' <summary>
        ''' Draws an 18 by 18 chart icon with its top-left at (x, y); only the rising line uses the
        ''' given color, while the three bars, 8, 11 and 14 pixels tall, and the frame use fixed
        ''' colors and cover parts of the line.
        ''' </summary>
        Private Sub DrawMiniIcon(ByVal g As Graphics, ByVal x As Integer, ByVal y As Integer, ByVal color As Color)
            Using iconPen As New Pen(color, 2.0F)
                g.DrawLine(iconPen, x, y + 12, x + 5, y + 8)
                g.DrawLine(iconPen, x + 5, y + 8, x + 10, y + 10)
                g.DrawLine(iconPen, x + 10, y + 10, x + 16, y + 2)
            End Using
            Using barBrush As New SolidBrush(Color.FromArgb(255, 242, 193))
                g.FillRectangle(barBrush, x + 1, y + 8, 3, 8)
                g.FillRectangle(barBrush, x + 7, y + 5, 3, 11)
                g.FillRectangle(barBrush, x + 13, y + 2, 3, 14)
            End Using
            Using framePen As New Pen(Color.FromArgb(65, 84, 160))
                g.DrawRectangle(framePen, x, y, 17, 17)
            End Using
        End Sub

        Private Sub DrawGlow(ByVal g As Graphics, ByVal bounds As Rectangle)
            ' Maps the sine of the phase from -1..1 into 0..1: step 0 gives 0.5, step 6 gives 1.0
            ' and step 18 gives 0.0.
            Dim alpha As Double = (Math.Sin((CDbl(glowStep) / 24.0R) * Math.PI * 2.0R) + 1.0R) / 2.0R
            ' Opacity ranges from 70 to 190 and the rim from 4 to 8 pixels; at step 6 that is 190
            ' and 8.
            Dim edgeAlpha As Integer = 70 + CInt(alpha * 120.0R)
            Dim expand As Integer = 4 + CInt(alpha * 4.0R)
            Dim glowBounds As Rectangle = bounds
            ' Rectangle is a structure, so inflating the copy leaves the caller's bounds
            ' unchanged; at expand 8 a 110 by 26 button grows to 126 by 42.
            glowBounds.Inflate(expand, expand)

            Using glowBrush As New SolidBrush(Color.FromArgb(edgeAlpha, 255, 58, 178))
                Using path As GraphicsPath = RoundedPath(glowBounds, 9)
                    g.FillPath(glowBrush, path)
                End Using
            End Using
        End Sub

        ''' <summary>
        ''' Builds a clockwise outline of four quarter arcs from the top-left corner; with radius 9
        ''' each corner takes 18 pixels, and the glow rectangles passed in are at least 32 high, so
        ''' the arcs never overlap.
        ''' </summary>
        Private Function RoundedPath(ByVal bounds As Rectangle, ByVal radius As Integer) As GraphicsPath
            Dim path As New GraphicsPath()
            Dim diameter As Integer = radius * 2
            path.AddArc(bounds.Left, bounds.Top, diameter, diameter, 180, 90)
            path.AddArc(bounds.Right - diameter, bounds.Top, diameter, diameter, 270, 90)
            path.AddArc(bounds.Right - diameter, bounds.Bottom - diameter, diameter, diameter, 0, 90)
            path.AddArc(bounds.Left, bounds.Bottom - diameter, diameter, diameter, 90, 90)
            path.CloseFigure()
            Return path
        End Function
    End Class

    Private ReadOnly guideView As AnalyticsGuideView
    ''' <summary>
    ''' Not added to Controls, so OnClosed is where it is stopped and released.
    ''' </summary>
    Private ReadOnly animationTimer As Timer
    Friend Property UserConfirmedReadAndWillTry As Boolean = False

    Public Sub New()
        Text = "Analytics Reports"
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(640, 430)
        BackColor = Color.White
        Font = New Font("Arial", 9.0F, FontStyle.Regular)

        Dim heading As New Label()
        heading.AutoSize = False
        heading.Left = 24
        heading.Top = 20
        heading.Width = 592
        heading.Height = 34
        heading.Font = New Font("Arial", 14.0F, FontStyle.Bold)
        heading.ForeColor = Color.FromArgb(22, 58, 126)
        heading.Text = "Analytics is now available from reports"
        heading.TextAlign = ContentAlignment.MiddleLeft
        Controls.Add(heading)

        Dim body As New Label()
        body.AutoSize = False
        body.Left = 24
        body.Top = 58
        body.Width = 592
        body.Height = 48
        body.Font = New Font("Arial", 9.0F, FontStyle.Regular)
        body.ForeColor = Color.FromArgb(45, 55, 72)
        body.Text = "Open the required report first. Then click Analytics from the side toolbar or the bottom report button to view the matching analytics."
        body.TextAlign = ContentAlignment.MiddleLeft
        Controls.Add(body)

        guideView = New AnalyticsGuideView()
        guideView.Left = 24
        guideView.Top = 120
        guideView.Width = 592
        guideView.Height = 228
        Controls.Add(guideView)

        Dim gotItButton As New Button()
        gotItButton.Text = "Ok, I read - will try"
        gotItButton.Width = 160
        gotItButton.Height = 32
        ' Places the button 24 pixels from the right and 22 from the bottom: Left 640 - 160 - 24 =
        ' 456, Top 430 - 32 - 22 = 376.
        gotItButton.Left = ClientSize.Width - gotItButton.Width - 24
        gotItButton.Top = ClientSize.Height - gotItButton.Height - 22
        gotItButton.BackColor = Color.FromArgb(202, 45, 145)
        gotItButton.ForeColor = Color.White
        gotItButton.FlatStyle = FlatStyle.Flat
        gotItButton.FlatAppearance.BorderColor = Color.FromArgb(120, 18, 88)
        AddHandler gotItButton.Click, AddressOf GotItButton_Click
        Controls.Add(gotItButton)
        AcceptButton = gotItButton

        animationTimer = New Timer()
        animationTimer.Interval = 80
        AddHandler animationTimer.Tick, AddressOf AnimationTimer_Tick
    End Sub

    ''' <summary>
    ''' Starting here means no tick runs before the form is on screen.
    ''' </summary>
    Protected Overrides Sub OnShown(ByVal e As EventArgs)
        MyBase.OnShown(e)
        animationTimer.Start()
    End Sub

    Protected Overrides Sub OnClosed(ByVal e As EventArgs)
        animationTimer.Stop()
        animationTimer.Dispose()
        MyBase.OnClosed(e)
    End Sub

    ''' <summary>
    ''' The flag is set before Close so it is already True when a caller checks it after the form
    ''' closes.
    ''' </summary>
    Private Sub GotItButton_Click(ByVal sender As Object, ByVal e As EventArgs)
        UserConfirmedReadAndWillTry = True
        Close()
    End Sub

    Private Sub AnimationTimer_Tick(ByVal sender As Object, ByVal e As EventArgs)
        guideView.AdvanceGlow()
    End Sub

End Class
