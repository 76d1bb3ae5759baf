' Paints a fixed "GST Ready" badge: a white square with a red tick at the left and bold Arial text
' to its right, centred vertically. All sizes are recomputed from Height on each paint, and
' ResizeRedraw keeps the badge correct after a resize.
Imports System.Drawing.Drawing2D

Friend Class ManagedGstReadyPanel
    Inherits Panel
    Friend Sub New()
        SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint, True)
    End Sub

    Protected Overrides Sub OnPaint(eventArgs As PaintEventArgs)
        MyBase.OnPaint(eventArgs)

        eventArgs.Graphics.SmoothingMode = SmoothingMode.AntiAlias

        ' The box side is Height minus 10, kept between 20 and 29: Height 30 gives 20, Height 50
        ' gives 29 (top 10), and Height 20 gives 20 with top 3.
        Dim checkBoxSize As Integer = Math.Max(20, Math.Min(29, Height - 10))
        Dim checkBoxTop As Integer = Math.Max(3, (Height - checkBoxSize) \ 2)
        Dim checkBoxBounds As New Rectangle(5, checkBoxTop, checkBoxSize, checkBoxSize)

        Using whiteBrush As New SolidBrush(Color.White)
            eventArgs.Graphics.FillRectangle(whiteBrush, checkBoxBounds)
        End Using

        Using boxPen As New Pen(Color.FromArgb(65, 65, 65), 1.2F)
            eventArgs.Graphics.DrawRectangle(boxPen, checkBoxBounds)
        End Using

        Using checkPen As New Pen(Color.Red, 2.5F)
            ' The three points draw the tick: from the middle of the left side, down to near the
            ' bottom centre, then up to the top-right corner.
            eventArgs.Graphics.DrawLines(checkPen, New Point() {
                New Point(checkBoxBounds.Left + 4, checkBoxBounds.Top + checkBoxSize \ 2),
                New Point(checkBoxBounds.Left + checkBoxSize \ 2 - 1, checkBoxBounds.Bottom - 5),
                New Point(checkBoxBounds.Right - 3, checkBoxBounds.Top + 4)
            })
        End Using

        Using gstReadyFont As New Font("Arial", 18, FontStyle.Bold)
            ' The text box starts 5 pixels right of the check box, and Math.Max keeps its width at
            ' least 1 when the panel is narrow.
            TextRenderer.DrawText(eventArgs.Graphics, "GST Ready", gstReadyFont, New Rectangle(checkBoxBounds.Right + 5, 0, Math.Max(1, Width - checkBoxBounds.Right - 7), Height), Color.Black, TextFormatFlags.VerticalCenter Or TextFormatFlags.NoPadding)
        End Using
    End Sub
End Class
