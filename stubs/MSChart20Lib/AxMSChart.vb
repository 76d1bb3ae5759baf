' Stands in for AxMSChart20Lib.AxMSChart, the ActiveX wrapper of the MSChart control. It keeps a
' grid of data points (rows are points, columns are series), draws them as a plain bar, line or
' pie chart with GDI+, and raises the *Activated events when a part is double-clicked.
Imports MSChart20Lib

Namespace AxMSChart20Lib

    Public Class AxMSChart
        Inherits System.Windows.Forms.Control
        Implements System.ComponentModel.ISupportInitialize

        Public Event TitleActivated As _DMSChartEvents_TitleActivatedEventHandler
        Public Event FootnoteActivated As _DMSChartEvents_FootnoteActivatedEventHandler
        Public Event AxisTitleActivated As _DMSChartEvents_AxisTitleActivatedEventHandler
        Public Event PointActivated As _DMSChartEvents_PointActivatedEventHandler
        Public Event SeriesActivated As _DMSChartEvents_SeriesActivatedEventHandler

        Private values(0, 0) As Double
        Private currentRow As Short = 1
        Private currentColumn As Short = 1
        ' Where the last paint put each part, for the double-click hit test.
        Private titleBox, footnoteBox, axisTitleBox As Rectangle
        Private ReadOnly pointBoxes As New List(Of KeyValuePair(Of Rectangle, Point))
        Private ReadOnly legendBoxes As New List(Of KeyValuePair(Of Rectangle, Short))

        Public ReadOnly Property Title As New TextPart
        Public ReadOnly Property Footnote As New TextPart
        Public ReadOnly Property Legend As New Legend
        Public ReadOnly Property Plot As New Plot

        ''' <summary>Saved ActiveX property state; kept but not read.</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property OcxState As System.Windows.Forms.AxHost.State

        Public Property ChartType As VtChChartType = VtChChartType.VtChChartType2dBar

        Public Sub New()
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint, True)
            BackColor = Color.White
        End Sub

        Public Property TitleText As String
            Get
                Return Title.Text
            End Get
            Set(ByVal value As String)
                Title.Text = value
                Invalidate()
            End Set
        End Property

        Public Property FootnoteText As String
            Get
                Return Footnote.Text
            End Get
            Set(ByVal value As String)
                Footnote.Text = value
                Invalidate()
            End Set
        End Property

        ''' <summary>Number of data points (rows). Existing values are kept where they still fit.</summary>
        Public Property RowCount As Short
            Get
                Return CShort(values.GetLength(0))
            End Get
            Set(ByVal value As Short)
                ResizeData(Math.Max(1S, value), ColumnCount)
            End Set
        End Property

        ''' <summary>Number of series (columns).</summary>
        Public Property ColumnCount As Short
            Get
                Return CShort(values.GetLength(1))
            End Get
            Set(ByVal value As Short)
                ResizeData(RowCount, Math.Max(1S, value))
            End Set
        End Property

        ''' <summary>The current data point, from 1; it selects the cell Data reads and writes.</summary>
        Public Property Row As Short
            Get
                Return currentRow
            End Get
            Set(ByVal value As Short)
                If value < 1 OrElse value > RowCount Then Throw New ArgumentOutOfRangeException(NameOf(Row))
                currentRow = value
            End Set
        End Property

        ''' <summary>The current series, from 1.</summary>
        Public Property Column As Short
            Get
                Return currentColumn
            End Get
            Set(ByVal value As Short)
                If value < 1 OrElse value > ColumnCount Then Throw New ArgumentOutOfRangeException(NameOf(Column))
                currentColumn = value
            End Set
        End Property

        ''' <summary>The value at Row and Column, as text like the ActiveX property.</summary>
        Public Property Data As String
            Get
                Return values(currentRow - 1, currentColumn - 1).ToString()
            End Get
            Set(ByVal value As String)
                values(currentRow - 1, currentColumn - 1) = Val(value)
                Invalidate()
            End Set
        End Property

        Private Sub ResizeData(ByVal rows As Short, ByVal cols As Short)
            Dim n(rows - 1, cols - 1) As Double
            For r As Integer = 0 To Math.Min(rows, values.GetLength(0)) - 1
                For c As Integer = 0 To Math.Min(cols, values.GetLength(1)) - 1
                    n(r, c) = values(r, c)
                Next
            Next
            values = n
            currentRow = Math.Min(currentRow, rows)
            currentColumn = Math.Min(currentColumn, cols)
            Invalidate()
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        Private Shared ReadOnly Palette As Color() = {Color.SteelBlue, Color.IndianRed, Color.SeaGreen, Color.Goldenrod, Color.MediumPurple, Color.Chocolate, Color.Teal, Color.SlateGray}

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim g As Graphics = e.Graphics
            Dim area As Rectangle = ClientRectangle
            area.Inflate(-8, -8)
            pointBoxes.Clear()
            legendBoxes.Clear()
            titleBox = DrawText(g, Title, area, True)
            footnoteBox = DrawText(g, Footnote, area, False)
            axisTitleBox = DrawText(g, Plot.Axis(VtChAxisId.VtChAxisIdX, 1).AxisTitle, area, False)

            ' Legend on the right, one line per series.
            Using lf As Font = Legend.VtFont.ToFont(), lb As New SolidBrush(Legend.VtFont.ToColor())
                Dim legendWidth As Integer = 0
                For c As Short = 1 To ColumnCount
                    legendWidth = Math.Max(legendWidth, CInt(g.MeasureString(Plot.SeriesCollection(c).LegendText, lf).Width) + 20)
                Next
                Dim y As Integer = area.Top
                For c As Short = 1 To ColumnCount
                    Dim box As New Rectangle(area.Right - legendWidth, y, legendWidth, lf.Height)
                    Using sb As New SolidBrush(Palette((c - 1) Mod Palette.Length))
                        g.FillRectangle(sb, box.X, box.Y + 2, 12, lf.Height - 4)
                    End Using
                    g.DrawString(Plot.SeriesCollection(c).LegendText, lf, lb, box.X + 16, box.Y)
                    legendBoxes.Add(New KeyValuePair(Of Rectangle, Short)(box, c))
                    y += lf.Height + 2
                Next
                area.Width -= legendWidth + 8
            End Using
            If area.Width < 10 OrElse area.Height < 10 Then Exit Sub

            Select Case ChartType
                Case VtChChartType.VtChChartType2dPie
                    DrawPie(g, area)
                Case Else
                    DrawBarsOrLines(g, area)
            End Select
        End Sub

        ' Draws a text part at the top or bottom of area and takes its height off area.
        Private Function DrawText(ByVal g As Graphics, ByVal part As TextPart, ByRef area As Rectangle, ByVal top As Boolean) As Rectangle
            If String.IsNullOrEmpty(part.Text) Then Return Rectangle.Empty
            Using f As Font = part.VtFont.ToFont(), b As New SolidBrush(part.VtFont.ToColor())
                Dim s As SizeF = g.MeasureString(part.Text, f, area.Width)
                Dim h As Integer = CInt(Math.Ceiling(s.Height))
                Dim box As New Rectangle(area.X + CInt((area.Width - s.Width) / 2), If(top, area.Top, area.Bottom - h), CInt(Math.Ceiling(s.Width)), h)
                g.DrawString(part.Text, f, b, box)
                If top Then area.Y += h + 4
                area.Height -= h + 4
                Return box
            End Using
        End Function

        Private Sub DrawBarsOrLines(ByVal g As Graphics, ByVal area As Rectangle)
            Dim maxV As Double = 0, minV As Double = 0
            For Each v As Double In values
                maxV = Math.Max(maxV, v)
                minV = Math.Min(minV, v)
            Next
            If maxV = minV Then maxV = minV + 1
            Dim zeroY As Integer = area.Bottom - CInt((0 - minV) / (maxV - minV) * area.Height)
            g.DrawLine(Pens.Black, area.Left, area.Top, area.Left, area.Bottom)
            g.DrawLine(Pens.Black, area.Left, zeroY, area.Right, zeroY)
            Dim slot As Single = CSng(area.Width / RowCount)
            For c As Integer = 0 To ColumnCount - 1
                Dim color As Color = Palette(c Mod Palette.Length)
                Dim last As Point = Point.Empty
                For r As Integer = 0 To RowCount - 1
                    Dim y As Integer = area.Bottom - CInt((values(r, c) - minV) / (maxV - minV) * area.Height)
                    Dim box As Rectangle
                    If ChartType = VtChChartType.VtChChartType2dLine Then
                        Dim p As New Point(area.Left + CInt(slot * r + slot / 2), y)
                        Using pen As New Pen(color, 2)
                            If r > 0 Then g.DrawLine(pen, last, p)
                        End Using
                        last = p
                        box = New Rectangle(p.X - 4, p.Y - 4, 8, 8)
                        Using sb As New SolidBrush(color)
                            g.FillEllipse(sb, box)
                        End Using
                    Else
                        Dim w As Single = slot * 0.8F / ColumnCount
                        Dim x As Integer = area.Left + CInt(slot * r + slot * 0.1F + w * c)
                        box = New Rectangle(x, Math.Min(y, zeroY), Math.Max(1, CInt(w)), Math.Abs(zeroY - y))
                        Using sb As New SolidBrush(color)
                            g.FillRectangle(sb, box)
                        End Using
                    End If
                    pointBoxes.Add(New KeyValuePair(Of Rectangle, Point)(box, New Point(c + 1, r + 1)))
                Next
            Next
        End Sub

        Private Sub DrawPie(ByVal g As Graphics, ByVal area As Rectangle)
            ' One pie of the first series, a slice per data point.
            Dim total As Double = 0
            For r As Integer = 0 To RowCount - 1
                total += Math.Abs(values(r, 0))
            Next
            If total = 0 Then Exit Sub
            Dim d As Integer = Math.Min(area.Width, area.Height)
            Dim box As New Rectangle(area.X + (area.Width - d) \ 2, area.Y + (area.Height - d) \ 2, d, d)
            Dim start As Single = 0
            For r As Integer = 0 To RowCount - 1
                Dim sweep As Single = CSng(Math.Abs(values(r, 0)) / total * 360)
                Using sb As New SolidBrush(Palette(r Mod Palette.Length))
                    g.FillPie(sb, box, start, sweep)
                End Using
                start += sweep
            Next
            pointBoxes.Add(New KeyValuePair(Of Rectangle, Point)(box, New Point(1, 1)))
        End Sub

        Protected Overrides Sub OnMouseDoubleClick(ByVal e As MouseEventArgs)
            MyBase.OnMouseDoubleClick(e)
            Dim flags As Short = CShort(CInt(ModifierKeys) \ &H10000)
            If titleBox.Contains(e.Location) Then
                RaiseEvent TitleActivated(Me, New _DMSChartEvents_TitleActivatedEvent(flags))
            ElseIf footnoteBox.Contains(e.Location) Then
                RaiseEvent FootnoteActivated(Me, New _DMSChartEvents_FootnoteActivatedEvent(flags))
            ElseIf axisTitleBox.Contains(e.Location) Then
                RaiseEvent AxisTitleActivated(Me, New _DMSChartEvents_AxisTitleActivatedEvent(CShort(VtChAxisId.VtChAxisIdX), 1, flags))
            Else
                For Each lb In legendBoxes
                    If lb.Key.Contains(e.Location) Then
                        RaiseEvent SeriesActivated(Me, New _DMSChartEvents_SeriesActivatedEvent(lb.Value, flags))
                        Exit Sub
                    End If
                Next
                For Each pb In pointBoxes
                    If pb.Key.Contains(e.Location) Then
                        RaiseEvent PointActivated(Me, New _DMSChartEvents_PointActivatedEvent(CShort(pb.Value.X), CShort(pb.Value.Y), flags))
                        Exit Sub
                    End If
                Next
            End If
        End Sub
    End Class

    Public Delegate Sub _DMSChartEvents_TitleActivatedEventHandler(ByVal sender As Object, ByVal e As _DMSChartEvents_TitleActivatedEvent)
    Public Delegate Sub _DMSChartEvents_FootnoteActivatedEventHandler(ByVal sender As Object, ByVal e As _DMSChartEvents_FootnoteActivatedEvent)
    Public Delegate Sub _DMSChartEvents_AxisTitleActivatedEventHandler(ByVal sender As Object, ByVal e As _DMSChartEvents_AxisTitleActivatedEvent)
    Public Delegate Sub _DMSChartEvents_PointActivatedEventHandler(ByVal sender As Object, ByVal e As _DMSChartEvents_PointActivatedEvent)
    Public Delegate Sub _DMSChartEvents_SeriesActivatedEventHandler(ByVal sender As Object, ByVal e As _DMSChartEvents_SeriesActivatedEvent)

    Public Class _DMSChartEvents_TitleActivatedEvent
        Public mouseFlag As Short
        Public cancel As Short
        Public Sub New(ByVal mouseFlag As Short)
            Me.mouseFlag = mouseFlag
        End Sub
    End Class

    Public Class _DMSChartEvents_FootnoteActivatedEvent
        Public mouseFlag As Short
        Public cancel As Short
        Public Sub New(ByVal mouseFlag As Short)
            Me.mouseFlag = mouseFlag
        End Sub
    End Class

    Public Class _DMSChartEvents_AxisTitleActivatedEvent
        Public axisId As Short
        Public axisIndex As Short
        Public mouseFlag As Short
        Public cancel As Short
        Public Sub New(ByVal axisId As Short, ByVal axisIndex As Short, ByVal mouseFlag As Short)
            Me.axisId = axisId
            Me.axisIndex = axisIndex
            Me.mouseFlag = mouseFlag
        End Sub
    End Class

    Public Class _DMSChartEvents_PointActivatedEvent
        Public series As Short
        Public dataPoint As Short
        Public mouseFlags As Short
        Public cancel As Short
        Public Sub New(ByVal series As Short, ByVal dataPoint As Short, ByVal mouseFlags As Short)
            Me.series = series
            Me.dataPoint = dataPoint
            Me.mouseFlags = mouseFlags
        End Sub
    End Class

    Public Class _DMSChartEvents_SeriesActivatedEvent
        Public series As Short
        Public mouseFlags As Short
        Public cancel As Short
        Public Sub New(ByVal series As Short, ByVal mouseFlags As Short)
            Me.series = series
            Me.mouseFlags = mouseFlags
        End Sub
    End Class

End Namespace
