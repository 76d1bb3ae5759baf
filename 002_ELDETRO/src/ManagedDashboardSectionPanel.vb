' Draws a panel as a rounded rectangle with a thin dark border, filled with FillColor on top of
' BackColor. OnPaintBackground clears to BackColor, so the corners outside the curve show it, and
' then fills the rounded path. OnPaint draws the border after the base painting. Both use
' CreateRoundRectangle with radius 11.
Imports System.Drawing.Drawing2D

Friend Class ManagedDashboardSectionPanel
    Inherits Panel

    Private _fillColor As Color = Color.FromArgb(255, 231, 207)

    Friend Property FillColor As Color
        Get
            Return _fillColor
        End Get
        Set(value As Color)
            _fillColor = value
            ' Invalidate makes the new colour show without waiting for another repaint.
            Invalidate()
        End Set
    End Property

    Friend Sub New()
        ' With UserPaint and double buffering the control draws all of itself without flicker, and
        ' ResizeRedraw repaints the whole panel on resize so the corners follow the new size.
        SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint, True)
    End Sub

    Protected Overrides Sub OnPaintBackground(eventArgs As PaintEventArgs)
        eventArgs.Graphics.SmoothingMode = SmoothingMode.AntiAlias
        eventArgs.Graphics.Clear(BackColor)

        Using path As GraphicsPath = CreateRoundRectangle(ClientRectangle, 11)
            Using fillBrush As New SolidBrush(_fillColor)
                eventArgs.Graphics.FillPath(fillBrush, path)
            End Using
        End Using
    End Sub

    Protected Overrides Sub OnPaint(eventArgs As PaintEventArgs)
        MyBase.OnPaint(eventArgs)

        eventArgs.Graphics.SmoothingMode = SmoothingMode.AntiAlias

        ' The border rectangle is one pixel smaller, because a path as wide as the client area
        ' would put its right and bottom strokes outside the control.
        Using path As GraphicsPath = CreateRoundRectangle(New Rectangle(0, 0, Math.Max(1, Width - 1), Math.Max(1, Height - 1)), 11)
            Using borderPen As New Pen(Color.FromArgb(55, 55, 55), 1.4F)
                eventArgs.Graphics.DrawPath(borderPen, path)
            End Using
        End Using
    End Sub

    Private Shared Function CreateRoundRectangle(bounds As Rectangle, radius As Integer) As GraphicsPath
        Dim path As New GraphicsPath()

        ' Bounds of one pixel or less cannot hold arcs, so a plain rectangle is used instead.
        If bounds.Width <= 1 OrElse bounds.Height <= 1 Then
            path.AddRectangle(bounds)
            Return path
        End If

        ' The diameter is clamped to the shorter side: radius 11 wants 22, but a panel 15 pixels
        ' high gets 15, so opposite arcs never overlap.
        Dim diameter As Integer = Math.Min(radius * 2, Math.Min(bounds.Width, bounds.Height))
        ' The arcs go clockwise from the top-left corner, each sweeping 90 degrees, and
        ' CloseFigure joins the straight edges between them.
        path.AddArc(bounds.Left, bounds.Top, diameter, diameter, 180, 90)
        path.AddArc(bounds.Right - diameter, bounds.Top, diameter, diameter, 270, 90)
        path.AddArc(bounds.Right - diameter, bounds.Bottom - diameter, diameter, diameter, 0, 90)
        path.AddArc(bounds.Left, bounds.Bottom - diameter, diameter, diameter, 90, 90)
        path.CloseFigure()

        Return path
    End Function
End Class
