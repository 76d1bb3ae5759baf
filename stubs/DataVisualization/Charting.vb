' Stands in for System.Windows.Forms.DataVisualization.Charting, the members 002 calls (pmsFrmServiceAndSupportMain,
' common.8.vb): a chart bound to a DataTable through DataSource and each series' XValueMember / YValueMembers,
' drawn as columns, bars, lines or a pie with GDI+, in the colours of its palette.
Namespace System.Windows.Forms.DataVisualization.Charting

    Public Enum SeriesChartType
        Point = 0 : FastPoint = 1 : Bubble = 2 : Line = 3 : Spline = 4 : StepLine = 5 : FastLine = 6
        Bar = 7 : StackedBar = 8 : StackedBar100 = 9 : Column = 10 : StackedColumn = 11 : StackedColumn100 = 12
        Area = 13 : SplineArea = 14 : StackedArea = 15 : StackedArea100 = 16 : Pie = 17 : Doughnut = 18
        Stock = 19 : Candlestick = 20 : Range = 21 : SplineRange = 22 : RangeBar = 23 : RangeColumn = 24
        Radar = 25 : Polar = 26 : ErrorBar = 27 : BoxPlot = 28 : Renko = 29 : ThreeLineBreak = 30 : Kagi = 31
        PointAndFigure = 32 : Funnel = 33 : Pyramid = 34
    End Enum

    Public Enum ChartColorPalette
        None = 0 : Bright = 1 : Grayscale = 2 : Excel = 3 : Light = 4 : Pastel = 5 : EarthTones = 6
        SemiTransparent = 7 : Berry = 8 : Chocolate = 9 : Fire = 10 : SeaGreen = 11 : BrightPastel = 12
    End Enum

    <Flags>
    Public Enum LabelAutoFitStyles
        None = 0 : IncreaseFont = 1 : DecreaseFont = 2 : OffsetLabels = 4 : LabelsAngleStep30 = 8
        LabelsAngleStep45 = 16 : LabelsAngleStep90 = 32 : WordWrap = 64 : StaggeredLabels = 128
    End Enum

    <Flags>
    Public Enum AreaAlignmentOrientations
        None = 0 : Vertical = 1 : Horizontal = 2 : All = 3
    End Enum

    Public Class Grid
        Public Property Enabled As Boolean = True
    End Class

    Public Class LabelStyle
        Public Property Interval As Double
    End Class

    Public Class AxisScaleBreakStyle
        Public Property StartFromZero As Boolean
    End Class

    Public Class Axis
        Public ReadOnly Property MajorGrid As New Grid
        Public ReadOnly Property LabelStyle As New LabelStyle
        Public ReadOnly Property ScaleBreakStyle As New AxisScaleBreakStyle
        Public Property LabelAutoFitStyle As LabelAutoFitStyles
    End Class

    Public Class ChartArea
        Public Property Name As String = ""
        Public ReadOnly Property AxisX As New Axis
        Public ReadOnly Property AxisY As New Axis
        Public Property AlignmentOrientation As AreaAlignmentOrientations = AreaAlignmentOrientations.Vertical
    End Class

    Public Class Legend
        Public Property Name As String = ""
    End Class

    Public Class Series
        Public Property Name As String = ""
        Public Property ChartType As SeriesChartType = SeriesChartType.Column
        Public Property Palette As ChartColorPalette = ChartColorPalette.None
        Public Property XValueMember As String = ""
        Public Property YValueMembers As String = ""
        Public Property IsValueShownAsLabel As Boolean
        Public Property LabelAngle As Integer
    End Class

    Public Class BorderSkin
        Public Property BackColor As Color = Color.White
        Public Property PageColor As Color = Color.White
    End Class

    ' The three collections repaint their chart when they change.
    Public Class ChartNamedCollection(Of T As New)
        Inherits Collection(Of T)
        Friend Owner As Chart

        Protected Overrides Sub InsertItem(index As Integer, item As T)
            MyBase.InsertItem(index, item)
            If Owner IsNot Nothing Then Owner.Invalidate()
        End Sub
        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index)
            If Owner IsNot Nothing Then Owner.Invalidate()
        End Sub
        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            If Owner IsNot Nothing Then Owner.Invalidate()
        End Sub

        ' Adds a new element under the name and returns it.
        Public Overloads Function Add(name As String) As T
            Dim item As New T
            CObj(item).Name = name
            Add(item)
            Return item
        End Function

        Default Public Overloads ReadOnly Property Item(name As String) As T
            Get
                For Each found As T In Me
                    If String.Equals(CObj(found).Name, name, StringComparison.OrdinalIgnoreCase) Then Return found
                Next
                Throw New ArgumentException("No chart element named " & name)
            End Get
        End Property
    End Class

    Public Class ChartAreaCollection
        Inherits ChartNamedCollection(Of ChartArea)
    End Class

    Public Class SeriesCollection
        Inherits ChartNamedCollection(Of Series)
    End Class

    Public Class LegendCollection
        Inherits ChartNamedCollection(Of Legend)
    End Class

    Public Class Chart
        Inherits Control
        Implements Global.System.ComponentModel.ISupportInitialize

        Private _dataSource As Object
        Private _palette As ChartColorPalette = ChartColorPalette.BrightPastel

        Public ReadOnly Property ChartAreas As New ChartAreaCollection
        Public ReadOnly Property Series As New SeriesCollection
        Public ReadOnly Property Legends As New LegendCollection
        Public ReadOnly Property BorderSkin As New BorderSkin
        Public Property BackSecondaryColor As Color

        Public Sub New()
            ChartAreas.Owner = Me : Series.Owner = Me : Legends.Owner = Me
            BackColor = Color.White
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint, True)
        End Sub

        Public Property DataSource As Object
            Get
                Return _dataSource
            End Get
            Set(value As Object)
                _dataSource = value
                Invalidate()
            End Set
        End Property

        Public Property Palette As ChartColorPalette
            Get
                Return _palette
            End Get
            Set(value As ChartColorPalette)
                _palette = value
                Invalidate()
            End Set
        End Property

        Public Sub DataBind()
            Invalidate()
        End Sub

        Public Sub BeginInit() Implements Global.System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements Global.System.ComponentModel.ISupportInitialize.EndInit
            Invalidate()
        End Sub

        Private Shared Function PaletteColours(palette As ChartColorPalette) As Color()
            Select Case palette
                Case ChartColorPalette.Bright : Return {Color.Green, Color.Blue, Color.Purple, Color.Lime, Color.Fuchsia, Color.Teal, Color.Yellow, Color.Gray, Color.Aqua, Color.Navy}
                Case ChartColorPalette.Grayscale : Return {Color.FromArgb(200, 200, 200), Color.FromArgb(160, 160, 160), Color.FromArgb(120, 120, 120), Color.FromArgb(80, 80, 80)}
                Case ChartColorPalette.Excel : Return {Color.FromArgb(153, 153, 255), Color.FromArgb(153, 51, 102), Color.FromArgb(255, 255, 204), Color.FromArgb(204, 255, 255), Color.FromArgb(102, 0, 102), Color.FromArgb(255, 128, 128)}
                Case ChartColorPalette.Light : Return {Color.Lavender, Color.LavenderBlush, Color.PeachPuff, Color.LemonChiffon, Color.MistyRose, Color.Honeydew}
                Case ChartColorPalette.Pastel : Return {Color.SkyBlue, Color.LimeGreen, Color.MediumOrchid, Color.LightCoral, Color.SteelBlue, Color.YellowGreen}
                Case ChartColorPalette.EarthTones : Return {Color.FromArgb(255, 128, 0), Color.DarkGoldenrod, Color.FromArgb(192, 64, 0), Color.OliveDrab, Color.Peru, Color.FromArgb(192, 192, 0)}
                Case ChartColorPalette.SemiTransparent : Return {Color.FromArgb(150, 255, 0, 0), Color.FromArgb(150, 0, 255, 0), Color.FromArgb(150, 0, 0, 255), Color.FromArgb(150, 255, 255, 0)}
                Case ChartColorPalette.Berry : Return {Color.BlueViolet, Color.MediumOrchid, Color.RoyalBlue, Color.MediumVioletRed, Color.Blue, Color.DarkOrchid}
                Case ChartColorPalette.Chocolate : Return {Color.Sienna, Color.Chocolate, Color.DarkRed, Color.Peru, Color.Brown, Color.SandyBrown}
                Case ChartColorPalette.Fire : Return {Color.Gold, Color.Red, Color.DeepPink, Color.Crimson, Color.DarkOrange, Color.Magenta}
                Case ChartColorPalette.SeaGreen : Return {Color.SeaGreen, Color.MediumAquamarine, Color.SteelBlue, Color.DarkCyan, Color.CadetBlue, Color.MediumSeaGreen}
                Case Else : Return {Color.FromArgb(65, 140, 240), Color.FromArgb(252, 180, 65), Color.FromArgb(224, 64, 10), Color.FromArgb(5, 100, 146), Color.FromArgb(191, 191, 191), Color.FromArgb(26, 59, 105)}
            End Select
        End Function

        ' The bound rows as (label, value) for one series; nothing without a table or its columns.
        Private Function Points(s As Series) As List(Of KeyValuePair(Of String, Double))
            Dim found As New List(Of KeyValuePair(Of String, Double))
            Dim table As DataTable = If(TypeOf _dataSource Is DataView, CType(_dataSource, DataView).ToTable(), TryCast(_dataSource, DataTable))
            Dim yName As String = Split(s.YValueMembers & "", ",")(0).Trim
            If table Is Nothing OrElse yName = "" OrElse Not table.Columns.Contains(yName) Then Return found
            For Each r As DataRow In table.Rows
                Dim label As String = If(s.XValueMember <> "" AndAlso table.Columns.Contains(s.XValueMember), r(s.XValueMember) & "", CStr(found.Count + 1))
                found.Add(New KeyValuePair(Of String, Double)(label, Val(r(yName) & "")))
            Next
            Return found
        End Function

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            If Series.Count = 0 OrElse ChartAreas.Count = 0 Then Exit Sub
            Dim g As Graphics = e.Graphics
            Dim area As Rectangle = ClientRectangle
            area.Inflate(-10, -10)
            Dim s As Series = Series(0)
            Dim pts = Points(s)
            If pts.Count = 0 OrElse area.Width < 20 OrElse area.Height < 20 Then Exit Sub
            Dim colours As Color() = PaletteColours(If(s.Palette = ChartColorPalette.None, _palette, s.Palette))
            If Legends.Count > 0 Then
                Dim legendWidth As Integer = CInt(g.MeasureString(s.Name, Font).Width) + 24
                Using b As New SolidBrush(colours(0))
                    g.FillRectangle(b, area.Right - legendWidth, area.Top + 3, 12, Font.Height - 6)
                End Using
                g.DrawString(s.Name, Font, Brushes.Black, area.Right - legendWidth + 16, area.Top)
                area.Width -= legendWidth + 8
            End If
            Select Case s.ChartType
                Case SeriesChartType.Pie, SeriesChartType.Doughnut, SeriesChartType.Funnel, SeriesChartType.Pyramid
                    DrawPie(g, area, pts, colours, s)
                Case Else
                    DrawAxes(g, area, pts, colours, s)
            End Select
        End Sub

        Private Sub DrawPie(g As Graphics, area As Rectangle, pts As List(Of KeyValuePair(Of String, Double)), colours As Color(), s As Series)
            Dim total As Double = 0
            For Each p In pts
                total += Math.Abs(p.Value)
            Next
            If total = 0 Then Exit Sub
            Dim side As Integer = Math.Min(area.Width, area.Height)
            Dim box As New Rectangle(area.X + (area.Width - side) \ 2, area.Y + (area.Height - side) \ 2, side, side)
            Dim start As Single = -90
            For i As Integer = 0 To pts.Count - 1
                Dim sweep As Single = CSng(Math.Abs(pts(i).Value) / total * 360)
                Using b As New SolidBrush(colours(i Mod colours.Length))
                    g.FillPie(b, box, start, sweep)
                End Using
                g.DrawPie(Pens.White, box, start, sweep)
                Dim mid As Double = (start + sweep / 2) * Math.PI / 180
                Dim text As String = pts(i).Key & If(s.IsValueShownAsLabel, " " & pts(i).Value, "")
                g.DrawString(text, Font, Brushes.Black, CSng(box.X + side / 2 + Math.Cos(mid) * side / 3 - 10), CSng(box.Y + side / 2 + Math.Sin(mid) * side / 3 - 6))
                start += sweep
            Next
        End Sub

        ' Columns (bars when the type is a bar type) or a line, on a zero-based value axis with the labels below.
        Private Sub DrawAxes(g As Graphics, area As Rectangle, pts As List(Of KeyValuePair(Of String, Double)), colours As Color(), s As Series)
            Dim maxV As Double = 0, minV As Double = 0
            For Each p In pts
                maxV = Math.Max(maxV, p.Value) : minV = Math.Min(minV, p.Value)
            Next
            If maxV = minV Then maxV = minV + 1
            area.Height -= Font.Height + 4
            Dim horizontal As Boolean = s.ChartType = SeriesChartType.Bar OrElse s.ChartType = SeriesChartType.StackedBar OrElse s.ChartType = SeriesChartType.StackedBar100 OrElse s.ChartType = SeriesChartType.RangeBar
            Dim line As Boolean = s.ChartType <= SeriesChartType.FastLine OrElse s.ChartType = SeriesChartType.Radar OrElse s.ChartType = SeriesChartType.Polar
            Dim slot As Single = CSng(If(horizontal, area.Height, area.Width) / pts.Count)
            Dim zero As Single = CSng(If(horizontal, area.Left + (0 - minV) / (maxV - minV) * area.Width, area.Bottom - (0 - minV) / (maxV - minV) * area.Height))
            If horizontal Then g.DrawLine(Pens.Gray, zero, area.Top, zero, area.Bottom) Else g.DrawLine(Pens.Gray, area.Left, zero, area.Right, zero)
            Dim last As PointF = PointF.Empty
            For i As Integer = 0 To pts.Count - 1
                Dim size As Single = CSng(pts(i).Value / (maxV - minV) * If(horizontal, area.Width, area.Height))
                Dim tip As PointF
                Using b As New SolidBrush(colours(If(line, 0, i Mod colours.Length)))
                    If horizontal Then
                        Dim y As Single = area.Top + i * slot + slot * 0.15F
                        g.FillRectangle(b, Math.Min(zero, zero + size), y, Math.Abs(size), slot * 0.7F)
                        tip = New PointF(zero + size, y)
                        g.DrawString(pts(i).Key, Font, Brushes.Black, area.Left, y)
                    Else
                        Dim x As Single = area.Left + i * slot
                        tip = New PointF(x + slot / 2, zero - size)
                        If line Then
                            g.FillEllipse(b, tip.X - 3, tip.Y - 3, 6, 6)
                            If i > 0 Then
                                Using p As New Pen(colours(0), 2)
                                    g.DrawLine(p, last, tip)
                                End Using
                            End If
                        Else
                            g.FillRectangle(b, x + slot * 0.15F, Math.Min(zero, zero - size), slot * 0.7F, Math.Abs(size))
                        End If
                        g.DrawString(pts(i).Key, Font, Brushes.Black, x, area.Bottom + 4)
                    End If
                End Using
                If s.IsValueShownAsLabel Then g.DrawString(CStr(pts(i).Value), Font, Brushes.Black, tip.X, tip.Y - Font.Height)
                last = tip
            Next
        End Sub
    End Class
End Namespace
