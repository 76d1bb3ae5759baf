' Stand-in for the MSHFlexGrid ActiveX grid (MSHierarchicalFlexGridLib.MSHFlexGrid): a Windows Forms control that
' keeps a table of text cells with fixed (header) rows/columns, per-cell colours, fonts, alignment and pictures,
' a current cell and a selection, sorts, binds to a DataTable or an ADO-style recordset, paints itself with GDI+
' with scroll bars, and raises the grid's events on keyboard and mouse use. Sizes (ColWidth, RowHeight,
' CellLeft ...) are in twips, as in VB6.
Imports System.Collections
Imports System.Data
Imports AxMSHierarchicalFlexGridLib

Namespace MSHierarchicalFlexGridLib

    Public Class MSHFlexGrid
        Inherits Control

        Private Class CellInfo
            Public Text As String = ""
            Public BackColor As Color = Color.Empty
            Public ForeColor As Color = Color.Empty
            Public Font As Font
            Public Alignment As Short = -1
            Public Picture As Image
            Public PictureAlignment As Short = AlignmentSettings.flexAlignLeftTop
        End Class

        Private Class RowInfo
            Public Cells As CellInfo()
            Public Height As Integer = -1
            Public Data As Integer
            Public Merge As Boolean
            Public Sub New(ByVal cols As Integer)
                ReDim Cells(Math.Max(cols, 1) - 1)
            End Sub
        End Class

        Private Class ColInfo
            Public Width As Integer = -1
            Public Alignment As Short = AlignmentSettings.flexAlignGeneral
            Public AlignmentFixed As Short = -1
            Public Data As Integer
            Public Merge As Boolean
            Public HeaderCaption As String = ""
        End Class

        Private ReadOnly m_Rows As New List(Of RowInfo)
        Private ReadOnly m_ColInfo As New List(Of ColInfo)
        Private m_Cols As Integer
        Private m_FixedRows As Integer = 1
        Private m_FixedCols As Integer = 1
        Private m_Row As Integer = 1, m_Col As Integer = 1, m_RowSel As Integer = 1, m_ColSel As Integer = 1
        Private m_TopRow As Integer = 1, m_LeftCol As Integer = 1
        Private m_MouseRow As Integer, m_MouseCol As Integer
        Private m_Redraw As Boolean = True
        Private m_LayoutDirty As Boolean = True
        Private m_DefRowHeight As Integer = -1
        Private m_DataSource As Object
        Private m_Dragging As Boolean
        Private m_TwipsPerPixelX As Single, m_TwipsPerPixelY As Single
        Private ReadOnly m_VScroll As New VScrollBar()
        Private ReadOnly m_HScroll As New HScrollBar()
        Private m_FontFixed As Font

        ' ---- events (interop shapes) ----
        Public Event KeyPressEvent As DMSHFlexGridEvents_KeyPressEventHandler
        Public Event KeyDownEvent As DMSHFlexGridEvents_KeyDownEventHandler
        Public Event KeyUpEvent As DMSHFlexGridEvents_KeyUpEventHandler
        Public Event MouseDownEvent As DMSHFlexGridEvents_MouseDownEventHandler
        Public Event MouseUpEvent As DMSHFlexGridEvents_MouseUpEventHandler
        Public Event MouseMoveEvent As DMSHFlexGridEvents_MouseMoveEventHandler
        Public Event OLEDragOver As DMSHFlexGridEvents_OLEDragOverEventHandler
        Public Event OLEDragDrop As DMSHFlexGridEvents_OLEDragDropEventHandler
        Public Event Compare As DMSHFlexGridEvents_CompareEventHandler
        Public Event ClickEvent As EventHandler
        Public Event DblClick As EventHandler
        Public Event EnterCell As EventHandler
        Public Event LeaveCell As EventHandler
        Public Event SelChange As EventHandler
        Public Event RowColChange As EventHandler
        Public Event Scroll As EventHandler

        Public Sub New()
            MyBase.New()
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.UserPaint Or ControlStyles.ResizeRedraw Or ControlStyles.Selectable, True)
            MyBase.BackColor = SystemColors.Window
            MyBase.ForeColor = SystemColors.WindowText
            BackColorFixed = SystemColors.Control
            ForeColorFixed = SystemColors.ControlText
            BackColorSel = SystemColors.Highlight
            ForeColorSel = SystemColors.HighlightText
            BackColorBkg = SystemColors.AppWorkspace
            GridColor = Color.Silver
            GridColorFixed = Color.Black
            TabStop = True
            m_VScroll.Visible = False
            m_HScroll.Visible = False
            m_VScroll.Cursor = Cursors.Default
            m_HScroll.Cursor = Cursors.Default
            m_VScroll.TabStop = False
            m_HScroll.TabStop = False
            AddHandler m_VScroll.ValueChanged, AddressOf OnVScroll
            AddHandler m_HScroll.ValueChanged, AddressOf OnHScroll
            Controls.Add(m_VScroll)
            Controls.Add(m_HScroll)
            SetCols(2)
            SetRows(2)
            Size = New Size(200, 120)
        End Sub

        ' ---- plain appearance properties ----
        Public Property BackColorFixed As Color
        Public Property ForeColorFixed As Color
        Public Property BackColorSel As Color
        Public Property ForeColorSel As Color
        Public Property BackColorBkg As Color
        Public Property GridColor As Color
        Public Property GridColorFixed As Color
        Public Property GridLines As GridLineSettings = GridLineSettings.flexGridFlat
        Public Property GridLinesFixed As GridLineSettings = GridLineSettings.flexGridInset
        Public Property GridLineWidth As Integer = 1
        Public Property FillStyle As FillStyleSettings = FillStyleSettings.flexFillSingle
        Public Property SelectionMode As SelectionModeSettings = SelectionModeSettings.flexSelectionFree
        Public Property HighLight As HighLightSettings = HighLightSettings.flexHighlightAlways
        Public Property FocusRect As FocusRectSettings = FocusRectSettings.flexFocusLight
        Public Property MergeCells As MergeCellsSettings = MergeCellsSettings.flexMergeNever
        Public Property AllowBigSelection As Boolean = True
        Public Property AllowUserResizing As AllowUserResizeSettings = AllowUserResizeSettings.flexResizeNone
        Public Property BorderStyle As BorderStyleSettings = BorderStyleSettings.flexBorderSingle
        Public Property Appearance As AppearanceSettings = AppearanceSettings.flex3D
        Public Property WordWrap As Boolean
        Public Property ScrollTrack As Boolean
        Public Property OLEDropMode As OLEDropConstants
        Public Property DataMember As String = ""

        Private m_ScrollBars As ScrollBarsSettings = ScrollBarsSettings.flexScrollBarBoth
        Public Property ScrollBars As ScrollBarsSettings
            Get
                Return m_ScrollBars
            End Get
            Set(ByVal value As ScrollBarsSettings)
                m_ScrollBars = value
                Refresh2()
            End Set
        End Property

        Public Property FontFixed As Font
            Get
                Return If(m_FontFixed, Font)
            End Get
            Set(ByVal value As Font)
                m_FontFixed = value
                m_DefRowHeight = -1
                Refresh2()
            End Set
        End Property

        Public Property Redraw As Boolean
            Get
                Return m_Redraw
            End Get
            Set(ByVal value As Boolean)
                m_Redraw = value
                If value Then Refresh2()
            End Set
        End Property

        Public ReadOnly Property hWnd As Integer
            Get
                Return CInt(Handle.ToInt64() And &H7FFFFFFFL)
            End Get
        End Property

        ' ---- twips ----
        Private Sub ReadDpi()
            If m_TwipsPerPixelX <> 0 Then Exit Sub
            Dim dx As Single = 96, dy As Single = 96
            Try
                Using g As Graphics = Graphics.FromHwnd(IntPtr.Zero)
                    If g.DpiX > 0 Then dx = g.DpiX
                    If g.DpiY > 0 Then dy = g.DpiY
                End Using
            Catch
            End Try
            m_TwipsPerPixelX = 1440.0F / dx
            m_TwipsPerPixelY = 1440.0F / dy
        End Sub

        Private Function XToPx(ByVal twips As Integer) As Integer
            ReadDpi()
            Return CInt(Math.Round(twips / m_TwipsPerPixelX))
        End Function

        Private Function YToPx(ByVal twips As Integer) As Integer
            ReadDpi()
            Return CInt(Math.Round(twips / m_TwipsPerPixelY))
        End Function

        Private Function PxToX(ByVal px As Integer) As Integer
            ReadDpi()
            Return CInt(Math.Round(px * m_TwipsPerPixelX))
        End Function

        Private Function PxToY(ByVal px As Integer) As Integer
            ReadDpi()
            Return CInt(Math.Round(px * m_TwipsPerPixelY))
        End Function

        ' ---- structure ----
        Private Sub SetRows(ByVal n As Integer)
            If n < 0 Then n = 0
            While m_Rows.Count < n
                m_Rows.Add(New RowInfo(m_Cols))
            End While
            If m_Rows.Count > n Then m_Rows.RemoveRange(n, m_Rows.Count - n)
            If m_FixedRows > n Then m_FixedRows = n
        End Sub

        Private Sub SetCols(ByVal n As Integer)
            If n < 0 Then n = 0
            While m_ColInfo.Count < n
                m_ColInfo.Add(New ColInfo())
            End While
            If m_ColInfo.Count > n Then m_ColInfo.RemoveRange(n, m_ColInfo.Count - n)
            m_Cols = n
            For Each r As RowInfo In m_Rows
                If r.Cells.Length < n Then ReDim Preserve r.Cells(n - 1)
                If r.Cells.Length > n AndAlso n > 0 Then ReDim Preserve r.Cells(n - 1)
            Next
            If m_FixedCols > n Then m_FixedCols = n
        End Sub

        ' Keeps the current cell, selection and scroll position inside the grid after a structure change.
        Private Sub ClampPositions()
            Dim nr As Integer = Math.Max(0, Math.Min(m_Row, m_Rows.Count - 1))
            Dim nc As Integer = Math.Max(0, Math.Min(m_Col, m_Cols - 1))
            If m_Row < m_FixedRows AndAlso m_Rows.Count > m_FixedRows Then nr = m_FixedRows
            If m_Col < m_FixedCols AndAlso m_Cols > m_FixedCols Then nc = m_FixedCols
            m_RowSel = Math.Max(0, Math.Min(m_RowSel, m_Rows.Count - 1))
            m_ColSel = Math.Max(0, Math.Min(m_ColSel, m_Cols - 1))
            m_TopRow = Math.Max(m_FixedRows, Math.Min(m_TopRow, Math.Max(m_FixedRows, m_Rows.Count - 1)))
            m_LeftCol = Math.Max(m_FixedCols, Math.Min(m_LeftCol, Math.Max(m_FixedCols, m_Cols - 1)))
            If nr <> m_Row OrElse nc <> m_Col Then
                MoveTo(nr, nc, nr, nc, False)
            End If
            Refresh2()
        End Sub

        ' Scroll bars are laid out lazily (before painting or a position query), so filling many rows stays fast.
        Private Sub Refresh2()
            m_LayoutDirty = True
            If m_Redraw Then Invalidate()
        End Sub

        Private Sub EnsureLayout()
            If m_LayoutDirty Then UpdateScrollBars()
        End Sub

        Public Property Rows As Integer
            Get
                Return m_Rows.Count
            End Get
            Set(ByVal value As Integer)
                SetRows(value)
                ClampPositions()
            End Set
        End Property

        Public Property Cols(Optional ByVal BandNumber As Integer = 0) As Integer
            Get
                Return m_Cols
            End Get
            Set(ByVal value As Integer)
                SetCols(value)
                ClampPositions()
            End Set
        End Property

        Public Property FixedRows As Integer
            Get
                Return m_FixedRows
            End Get
            Set(ByVal value As Integer)
                If value < 0 OrElse value > m_Rows.Count Then Throw New ArgumentException("Invalid FixedRows value")
                m_FixedRows = value
                ClampPositions()
            End Set
        End Property

        Public Property FixedCols As Integer
            Get
                Return m_FixedCols
            End Get
            Set(ByVal value As Integer)
                If value < 0 OrElse value > m_Cols Then Throw New ArgumentException("Invalid FixedCols value")
                m_FixedCols = value
                ClampPositions()
            End Set
        End Property

        Private Sub CheckCell(ByVal r As Integer, ByVal c As Integer)
            If r < 0 OrElse r >= m_Rows.Count Then Throw New ArgumentOutOfRangeException("Row", "Subscript out of range (row " & r & ")")
            If c < 0 OrElse c >= m_Cols Then Throw New ArgumentOutOfRangeException("Col", "Subscript out of range (col " & c & ")")
        End Sub

        Private Function CellAt(ByVal r As Integer, ByVal c As Integer) As CellInfo
            Return m_Rows(r).Cells(c)
        End Function

        Private Function EnsureCell(ByVal r As Integer, ByVal c As Integer) As CellInfo
            Dim ci As CellInfo = m_Rows(r).Cells(c)
            If ci Is Nothing Then
                ci = New CellInfo()
                m_Rows(r).Cells(c) = ci
            End If
            Return ci
        End Function

        ' ---- cell text ----
        Public Property TextMatrix(ByVal Row As Integer, ByVal Col As Integer) As String
            Get
                CheckCell(Row, Col)
                Dim ci As CellInfo = CellAt(Row, Col)
                Return If(ci Is Nothing, "", ci.Text)
            End Get
            Set(ByVal value As String)
                CheckCell(Row, Col)
                EnsureCell(Row, Col).Text = If(value, "")
                If m_Redraw Then Invalidate()
            End Set
        End Property

        Public Property TextArray(ByVal index As Integer) As String
            Get
                Return TextMatrix(index \ Math.Max(m_Cols, 1), index Mod Math.Max(m_Cols, 1))
            End Get
            Set(ByVal value As String)
                TextMatrix(index \ Math.Max(m_Cols, 1), index Mod Math.Max(m_Cols, 1)) = value
            End Set
        End Property

        ' The text of the current cell; setting it fills the selection when FillStyle is flexFillRepeat.
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Overrides Property Text As String
            Get
                If m_Row >= m_Rows.Count OrElse m_Col >= m_Cols Then Return ""
                Return TextMatrix(m_Row, m_Col)
            End Get
            Set(ByVal value As String)
                If m_Row >= m_Rows.Count OrElse m_Col >= m_Cols Then Exit Property
                ForEachTarget(Sub(ci) ci.Text = If(value, ""))
            End Set
        End Property

        Public Property Clip As String
            Get
                Dim sb As New System.Text.StringBuilder()
                For r As Integer = Math.Min(m_Row, m_RowSel) To Math.Max(m_Row, m_RowSel)
                    If sb.Length > 0 Then sb.Append(vbCr)
                    For c As Integer = Math.Min(m_Col, m_ColSel) To Math.Max(m_Col, m_ColSel)
                        If c > Math.Min(m_Col, m_ColSel) Then sb.Append(vbTab)
                        sb.Append(TextMatrix(r, c))
                    Next
                Next
                Return sb.ToString()
            End Get
            Set(ByVal value As String)
                Dim lines As String() = If(value, "").Replace(vbCrLf, vbCr).Split(CChar(vbCr))
                Dim r0 As Integer = Math.Min(m_Row, m_RowSel), c0 As Integer = Math.Min(m_Col, m_ColSel)
                For i As Integer = 0 To lines.Length - 1
                    If r0 + i > Math.Max(m_Row, m_RowSel) Then Exit For
                    Dim parts As String() = lines(i).Split(CChar(vbTab))
                    For j As Integer = 0 To parts.Length - 1
                        If c0 + j > Math.Max(m_Col, m_ColSel) Then Exit For
                        TextMatrix(r0 + i, c0 + j) = parts(j)
                    Next
                Next
            End Set
        End Property

        ' "<Left|^Center|>Right" header captions and alignments; a part after ";" gives the fixed column texts.
        Public Property FormatString As String
            Get
                Return m_FormatString
            End Get
            Set(ByVal value As String)
                m_FormatString = If(value, "")
                Dim colPart As String = m_FormatString, rowPart As String = ""
                Dim semi As Integer = m_FormatString.IndexOf(";"c)
                If semi >= 0 Then colPart = m_FormatString.Substring(0, semi) : rowPart = m_FormatString.Substring(semi + 1)
                If colPart.Length > 0 Then
                    Dim parts As String() = colPart.Split("|"c)
                    If parts.Length > m_Cols Then Cols = parts.Length
                    For c As Integer = 0 To parts.Length - 1
                        Dim p As String = parts(c)
                        Dim al As Short = AlignmentSettings.flexAlignGeneral
                        If p.StartsWith("<") Then al = AlignmentSettings.flexAlignLeftCenter : p = p.Substring(1)
                        If p.StartsWith("^") Then al = AlignmentSettings.flexAlignCenterCenter : p = p.Substring(1)
                        If p.StartsWith(">") Then al = AlignmentSettings.flexAlignRightCenter : p = p.Substring(1)
                        m_ColInfo(c).Alignment = al
                        If m_Rows.Count > 0 Then TextMatrix(0, c) = p
                        Using g As Graphics = CreateGraphics()
                            m_ColInfo(c).Width = PxToX(CInt(g.MeasureString(p & "  ", Font).Width) + 4)
                        End Using
                    Next
                End If
                If rowPart.Length > 0 Then
                    Dim parts As String() = rowPart.Split("|"c)
                    If parts.Length > m_Rows.Count Then Rows = parts.Length
                    For r As Integer = 0 To parts.Length - 1
                        If m_Cols > 0 Then TextMatrix(r, 0) = parts(r)
                    Next
                End If
                Refresh2()
            End Set
        End Property
        Private m_FormatString As String = ""

        ' ---- current cell and selection ----
        ' Handlers of the cell events move the current cell themselves (LeaveCell paints column 0 by setting Col
        ' and puts it back): as in the control, a move made inside a cell event raises no cell events again.
        Private m_InCellEvent As Boolean

        Private Sub MoveTo(ByVal r As Integer, ByVal c As Integer, ByVal rs As Integer, ByVal cs As Integer, ByVal scrollIntoView As Boolean)
            Dim cellChanged As Boolean = (r <> m_Row OrElse c <> m_Col)
            Dim selChanged As Boolean = cellChanged OrElse rs <> m_RowSel OrElse cs <> m_ColSel
            Dim raiseCell As Boolean = cellChanged AndAlso Not m_InCellEvent
            m_InCellEvent = m_InCellEvent OrElse raiseCell
            Try
                If raiseCell Then RaiseEvent LeaveCell(Me, EventArgs.Empty)
                m_Row = r : m_Col = c : m_RowSel = rs : m_ColSel = cs
                If scrollIntoView Then ShowCell(r, c)
                If raiseCell Then
                    RaiseEvent RowColChange(Me, EventArgs.Empty)
                    RaiseEvent EnterCell(Me, EventArgs.Empty)
                End If
            Finally
                If raiseCell Then m_InCellEvent = False
            End Try
            If selChanged Then RaiseEvent SelChange(Me, EventArgs.Empty)
            If m_Redraw Then Invalidate()
        End Sub

        Private Function FullRowSel(ByVal c As Integer) As Integer
            If SelectionMode = SelectionModeSettings.flexSelectionByRow Then Return m_Cols - 1
            Return c
        End Function

        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property Row As Integer
            Get
                Return m_Row
            End Get
            Set(ByVal value As Integer)
                If value < 0 OrElse value >= m_Rows.Count Then Throw New ArgumentOutOfRangeException("Row", "Invalid Row value")
                Dim cs As Integer = m_Col
                If SelectionMode = SelectionModeSettings.flexSelectionByRow Then cs = m_ColSel
                MoveTo(value, m_Col, value, cs, False)
            End Set
        End Property

        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property Col As Integer
            Get
                Return m_Col
            End Get
            Set(ByVal value As Integer)
                If value < 0 OrElse value >= m_Cols Then Throw New ArgumentOutOfRangeException("Col", "Invalid Col value")
                Dim rs As Integer = m_Row
                If SelectionMode = SelectionModeSettings.flexSelectionByColumn Then rs = m_RowSel
                MoveTo(m_Row, value, rs, FullRowSel(value), False)
            End Set
        End Property

        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property RowSel As Integer
            Get
                Return m_RowSel
            End Get
            Set(ByVal value As Integer)
                If value < 0 OrElse value >= m_Rows.Count Then Throw New ArgumentOutOfRangeException("RowSel", "Invalid RowSel value")
                MoveTo(m_Row, m_Col, value, m_ColSel, False)
            End Set
        End Property

        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property ColSel As Integer
            Get
                Return m_ColSel
            End Get
            Set(ByVal value As Integer)
                If value < 0 OrElse value >= m_Cols Then Throw New ArgumentOutOfRangeException("ColSel", "Invalid ColSel value")
                MoveTo(m_Row, m_Col, m_RowSel, value, False)
            End Set
        End Property

        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property TopRow As Integer
            Get
                Return m_TopRow
            End Get
            Set(ByVal value As Integer)
                value = Math.Max(m_FixedRows, Math.Min(value, Math.Max(m_FixedRows, m_Rows.Count - 1)))
                If value = m_TopRow Then Exit Property
                m_TopRow = value
                RaiseEvent Scroll(Me, EventArgs.Empty)
                Refresh2()
            End Set
        End Property

        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property LeftCol As Integer
            Get
                Return m_LeftCol
            End Get
            Set(ByVal value As Integer)
                value = Math.Max(m_FixedCols, Math.Min(value, Math.Max(m_FixedCols, m_Cols - 1)))
                If value = m_LeftCol Then Exit Property
                m_LeftCol = value
                RaiseEvent Scroll(Me, EventArgs.Empty)
                Refresh2()
            End Set
        End Property

        Public ReadOnly Property MouseRow As Integer
            Get
                Return m_MouseRow
            End Get
        End Property

        Public ReadOnly Property MouseCol As Integer
            Get
                Return m_MouseCol
            End Get
        End Property

        ' ---- rows and columns ----
        Public Property ColWidth(ByVal index As Integer, Optional ByVal BandNumber As Integer = 0) As Integer
            Get
                Dim w As Integer = m_ColInfo(index).Width
                If w < 0 Then Return PxToX(64)
                Return w
            End Get
            Set(ByVal value As Integer)
                If index = -1 Then
                    For Each ci As ColInfo In m_ColInfo
                        ci.Width = value
                    Next
                Else
                    m_ColInfo(index).Width = value
                End If
                Refresh2()
            End Set
        End Property

        Private Function DefaultRowHeightPx() As Integer
            If m_DefRowHeight < 0 Then m_DefRowHeight = Math.Max(Font.Height, FontFixed.Height) + 4
            Return m_DefRowHeight
        End Function

        Public Property RowHeight(ByVal index As Integer) As Integer
            Get
                Dim h As Integer = m_Rows(index).Height
                If h < 0 Then Return PxToY(DefaultRowHeightPx())
                Return h
            End Get
            Set(ByVal value As Integer)
                If index = -1 Then
                    For Each ri As RowInfo In m_Rows
                        ri.Height = value
                    Next
                Else
                    m_Rows(index).Height = value
                End If
                Refresh2()
            End Set
        End Property

        Public Property RowHeightMin As Integer

        Public Property ColAlignment(ByVal index As Integer) As Short
            Get
                Return m_ColInfo(index).Alignment
            End Get
            Set(ByVal value As Short)
                If index = -1 Then
                    For Each ci As ColInfo In m_ColInfo
                        ci.Alignment = value
                    Next
                Else
                    m_ColInfo(index).Alignment = value
                End If
                If m_Redraw Then Invalidate()
            End Set
        End Property

        Public Property ColAlignmentFixed(Optional ByVal index As Integer = -1) As Short
            Get
                Dim ci As ColInfo = m_ColInfo(Math.Max(index, 0))
                Return If(ci.AlignmentFixed < 0, ci.Alignment, ci.AlignmentFixed)
            End Get
            Set(ByVal value As Short)
                If index = -1 Then
                    For Each ci As ColInfo In m_ColInfo
                        ci.AlignmentFixed = value
                    Next
                Else
                    m_ColInfo(index).AlignmentFixed = value
                End If
                If m_Redraw Then Invalidate()
            End Set
        End Property

        Public Property ColData(ByVal index As Integer) As Integer
            Get
                Return m_ColInfo(index).Data
            End Get
            Set(ByVal value As Integer)
                m_ColInfo(index).Data = value
            End Set
        End Property

        Public Property RowData(ByVal index As Integer) As Integer
            Get
                Return m_Rows(index).Data
            End Get
            Set(ByVal value As Integer)
                m_Rows(index).Data = value
            End Set
        End Property

        Public Property MergeRow(ByVal index As Integer) As Boolean
            Get
                Return m_Rows(index).Merge
            End Get
            Set(ByVal value As Boolean)
                m_Rows(index).Merge = value
                If m_Redraw Then Invalidate()
            End Set
        End Property

        Public Property MergeCol(ByVal index As Integer) As Boolean
            Get
                Return m_ColInfo(index).Merge
            End Get
            Set(ByVal value As Boolean)
                m_ColInfo(index).Merge = value
                If m_Redraw Then Invalidate()
            End Set
        End Property

        Public Property ColHeaderCaption(ByVal BandNumber As Integer, ByVal ColIndex As Integer) As String
            Get
                Dim s As String = m_ColInfo(ColIndex).HeaderCaption
                If s.Length = 0 AndAlso m_FixedRows > 0 Then Return TextMatrix(0, ColIndex)
                Return s
            End Get
            Set(ByVal value As String)
                m_ColInfo(ColIndex).HeaderCaption = If(value, "")
                If m_FixedRows > 0 Then TextMatrix(0, ColIndex) = value
            End Set
        End Property

        ' Moves a row (column) to another position.
        Public WriteOnly Property RowPosition(ByVal index As Integer) As Integer
            Set(ByVal value As Integer)
                Dim ri As RowInfo = m_Rows(index)
                m_Rows.RemoveAt(index)
                m_Rows.Insert(value, ri)
                If m_Redraw Then Invalidate()
            End Set
        End Property

        Public WriteOnly Property ColPosition(ByVal index As Integer) As Integer
            Set(ByVal value As Integer)
                Dim ci As ColInfo = m_ColInfo(index)
                m_ColInfo.RemoveAt(index)
                m_ColInfo.Insert(value, ci)
                For Each ri As RowInfo In m_Rows
                    Dim cell As CellInfo = ri.Cells(index)
                    Dim l As New List(Of CellInfo)(ri.Cells)
                    l.RemoveAt(index)
                    l.Insert(value, cell)
                    ri.Cells = l.ToArray()
                Next
                If m_Redraw Then Invalidate()
            End Set
        End Property

        Public ReadOnly Property RowIsVisible(ByVal index As Integer) As Boolean
            Get
                Dim y As Integer = RowTopPx(index)
                Return y >= 0 AndAlso y < DataAreaHeight() AndAlso YToPx(RowHeight(index)) > 0
            End Get
        End Property

        Public ReadOnly Property ColIsVisible(ByVal index As Integer) As Boolean
            Get
                Dim x As Integer = ColLeftPx(index)
                Return x >= 0 AndAlso x < DataAreaWidth() AndAlso XToPx(ColWidth(index)) > 0
            End Get
        End Property

        Public ReadOnly Property RowPos(ByVal index As Integer) As Integer
            Get
                Return PxToY(RowTopPx(index))
            End Get
        End Property

        Public ReadOnly Property ColPos(ByVal index As Integer) As Integer
            Get
                Return PxToX(ColLeftPx(index))
            End Get
        End Property

        ' ---- cell formatting: read from the current cell, written to it or to the selection (flexFillRepeat) ----
        Private Sub ForEachTarget(ByVal action As Action(Of CellInfo))
            If FillStyle = FillStyleSettings.flexFillRepeat Then
                For r As Integer = Math.Min(m_Row, m_RowSel) To Math.Max(m_Row, m_RowSel)
                    For c As Integer = Math.Min(m_Col, m_ColSel) To Math.Max(m_Col, m_ColSel)
                        action(EnsureCell(r, c))
                    Next
                Next
            Else
                CheckCell(m_Row, m_Col)
                action(EnsureCell(m_Row, m_Col))
            End If
            If m_Redraw Then Invalidate()
        End Sub

        Private Function CurrentCell() As CellInfo
            CheckCell(m_Row, m_Col)
            Return If(CellAt(m_Row, m_Col), New CellInfo())
        End Function

        Private Function IsFixed(ByVal r As Integer, ByVal c As Integer) As Boolean
            Return r < m_FixedRows OrElse c < m_FixedCols
        End Function

        Private Function CellFontOf(ByVal r As Integer, ByVal c As Integer) As Font
            Dim ci As CellInfo = CellAt(r, c)
            If ci IsNot Nothing AndAlso ci.Font IsNot Nothing Then Return ci.Font
            Return If(IsFixed(r, c), FontFixed, Font)
        End Function

        Private Sub ChangeFont(ByVal make As Func(Of Font, Font))
            Dim targets As New List(Of Point)
            If FillStyle = FillStyleSettings.flexFillRepeat Then
                For r As Integer = Math.Min(m_Row, m_RowSel) To Math.Max(m_Row, m_RowSel)
                    For c As Integer = Math.Min(m_Col, m_ColSel) To Math.Max(m_Col, m_ColSel)
                        targets.Add(New Point(c, r))
                    Next
                Next
            Else
                CheckCell(m_Row, m_Col)
                targets.Add(New Point(m_Col, m_Row))
            End If
            For Each p As Point In targets
                EnsureCell(p.Y, p.X).Font = make(CellFontOf(p.Y, p.X))
            Next
            If m_Redraw Then Invalidate()
        End Sub

        Private Shared Function WithStyle(ByVal f As Font, ByVal flag As FontStyle, ByVal value As Boolean) As Font
            Dim st As FontStyle = f.Style
            If value Then st = st Or flag Else st = st And Not flag
            Return New Font(f, st)
        End Function

        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property CellBackColor As Color
            Get
                Dim c As Color = CurrentCell().BackColor
                If c.IsEmpty Then Return If(IsFixed(m_Row, m_Col), BackColorFixed, BackColor)
                Return c
            End Get
            Set(ByVal value As Color)
                ForEachTarget(Sub(ci) ci.BackColor = value)
            End Set
        End Property

        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property CellForeColor As Color
            Get
                Dim c As Color = CurrentCell().ForeColor
                If c.IsEmpty Then Return If(IsFixed(m_Row, m_Col), ForeColorFixed, ForeColor)
                Return c
            End Get
            Set(ByVal value As Color)
                ForEachTarget(Sub(ci) ci.ForeColor = value)
            End Set
        End Property

        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property CellFontBold As Boolean
            Get
                Return CellFontOf(m_Row, m_Col).Bold
            End Get
            Set(ByVal value As Boolean)
                ChangeFont(Function(f) WithStyle(f, FontStyle.Bold, value))
            End Set
        End Property

        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property CellFontItalic As Boolean
            Get
                Return CellFontOf(m_Row, m_Col).Italic
            End Get
            Set(ByVal value As Boolean)
                ChangeFont(Function(f) WithStyle(f, FontStyle.Italic, value))
            End Set
        End Property

        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property CellFontUnderline As Boolean
            Get
                Return CellFontOf(m_Row, m_Col).Underline
            End Get
            Set(ByVal value As Boolean)
                ChangeFont(Function(f) WithStyle(f, FontStyle.Underline, value))
            End Set
        End Property

        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property CellFontStrikeThrough As Boolean
            Get
                Return CellFontOf(m_Row, m_Col).Strikeout
            End Get
            Set(ByVal value As Boolean)
                ChangeFont(Function(f) WithStyle(f, FontStyle.Strikeout, value))
            End Set
        End Property

        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property CellFontSize As Single
            Get
                Return CellFontOf(m_Row, m_Col).SizeInPoints
            End Get
            Set(ByVal value As Single)
                If value <= 0 Then Exit Property
                ChangeFont(Function(f) New Font(f.FontFamily, value, f.Style, GraphicsUnit.Point))
            End Set
        End Property

        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property CellFontName As String
            Get
                Return CellFontOf(m_Row, m_Col).Name
            End Get
            Set(ByVal value As String)
                ChangeFont(Function(f) New Font(value, f.SizeInPoints, f.Style, GraphicsUnit.Point))
            End Set
        End Property

        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property CellAlignment As Short
            Get
                Dim a As Short = CurrentCell().Alignment
                If a < 0 Then Return m_ColInfo(m_Col).Alignment
                Return a
            End Get
            Set(ByVal value As Short)
                ForEachTarget(Sub(ci) ci.Alignment = value)
            End Set
        End Property

        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property CellPicture As Image
            Get
                Return CurrentCell().Picture
            End Get
            Set(ByVal value As Image)
                ForEachTarget(Sub(ci) ci.Picture = value)
            End Set
        End Property

        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property CellPictureAlignment As Short
            Get
                Return CurrentCell().PictureAlignment
            End Get
            Set(ByVal value As Short)
                ForEachTarget(Sub(ci) ci.PictureAlignment = value)
            End Set
        End Property

        ' Position and size of the current cell, in twips from the grid's top left corner.
        Public ReadOnly Property CellLeft As Integer
            Get
                Return PxToX(ColLeftPx(m_Col))
            End Get
        End Property

        Public ReadOnly Property CellTop As Integer
            Get
                Return PxToY(RowTopPx(m_Row))
            End Get
        End Property

        Public ReadOnly Property CellWidth As Integer
            Get
                Return ColWidth(m_Col)
            End Get
        End Property

        Public ReadOnly Property CellHeight As Integer
            Get
                Return RowHeight(m_Row)
            End Get
        End Property

        ' ---- methods ----
        ' Clears text, pictures and formatting of every cell; rows and columns stay.
        Public Sub Clear()
            For Each ri As RowInfo In m_Rows
                For c As Integer = 0 To ri.Cells.Length - 1
                    ri.Cells(c) = Nothing
                Next
            Next
            If m_Redraw Then Invalidate()
        End Sub

        ' Drops the column layout (widths, alignments, captions) and the data binding.
        Public Sub ClearStructure()
            For i As Integer = 0 To m_ColInfo.Count - 1
                m_ColInfo(i) = New ColInfo()
            Next
            m_DataSource = Nothing
            Refresh2()
        End Sub

        Public Sub AddItem(ByVal Item As String, Optional ByVal index As Object = Nothing)
            Dim at As Integer = m_Rows.Count
            If index IsNot Nothing AndAlso Not TypeOf index Is System.Reflection.Missing Then at = CInt(index)
            Dim ri As New RowInfo(m_Cols)
            m_Rows.Insert(at, ri)
            Dim parts As String() = If(Item, "").Split(CChar(vbTab))
            For c As Integer = 0 To Math.Min(parts.Length, m_Cols) - 1
                EnsureCell(at, c).Text = parts(c)
            Next
            Refresh2()
        End Sub

        Public Sub RemoveItem(ByVal index As Integer, Optional ByVal BandNumber As Object = Nothing)
            If index < 0 OrElse index >= m_Rows.Count Then Throw New ArgumentOutOfRangeException("index", "Subscript out of range")
            If index < m_FixedRows OrElse m_Rows.Count - 1 <= m_FixedRows Then Throw New InvalidOperationException("Cannot remove last non-fixed row")
            m_Rows.RemoveAt(index)
            ClampPositions()
        End Sub

        ' Sorts the selected rows (all scrollable rows when a single row is selected) on columns Col..ColSel.
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property Sort As Integer
            Get
                Return 0
            End Get
            Set(ByVal value As Integer)
                If value = SortSettings.flexSortNone Then Exit Property
                Dim r0 As Integer = Math.Min(m_Row, m_RowSel), r1 As Integer = Math.Max(m_Row, m_RowSel)
                If r0 = r1 Then r0 = m_FixedRows : r1 = m_Rows.Count - 1
                r0 = Math.Max(r0, m_FixedRows)
                If r1 <= r0 Then Exit Property
                Dim c0 As Integer = Math.Min(m_Col, m_ColSel), c1 As Integer = Math.Max(m_Col, m_ColSel)
                Dim part As List(Of RowInfo) = m_Rows.GetRange(r0, r1 - r0 + 1)
                Dim keyed As New List(Of KeyValuePair(Of Integer, RowInfo))
                For i As Integer = 0 To part.Count - 1
                    keyed.Add(New KeyValuePair(Of Integer, RowInfo)(i, part(i)))
                Next
                Dim cmp As Comparison(Of KeyValuePair(Of Integer, RowInfo)) =
                    Function(a, b)
                        Dim res As Integer = 0
                        If value = SortSettings.flexSortCustom Then
                            Dim e As New DMSHFlexGridEvents_CompareEvent(r0 + a.Key, r0 + b.Key, 0)
                            RaiseEvent Compare(Me, e)
                            res = e.cmp
                        Else
                            For c As Integer = c0 To c1
                                res = CompareText(TextOf(a.Value, c), TextOf(b.Value, c), value)
                                If res <> 0 Then Exit For
                            Next
                        End If
                        If res = 0 Then res = a.Key.CompareTo(b.Key)
                        Return res
                    End Function
                keyed.Sort(cmp)
                For i As Integer = 0 To keyed.Count - 1
                    m_Rows(r0 + i) = keyed(i).Value
                Next
                If m_Redraw Then Invalidate()
            End Set
        End Property

        Private Shared Function TextOf(ByVal ri As RowInfo, ByVal c As Integer) As String
            If c >= ri.Cells.Length OrElse ri.Cells(c) Is Nothing Then Return ""
            Return ri.Cells(c).Text
        End Function

        Private Shared Function CompareText(ByVal a As String, ByVal b As String, ByVal how As Integer) As Integer
            Dim res As Integer
            Select Case how
                Case SortSettings.flexSortGenericAscending, SortSettings.flexSortGenericDescending
                    If IsNumeric(a) AndAlso IsNumeric(b) Then
                        res = CDbl(a).CompareTo(CDbl(b))
                    ElseIf IsDate(a) AndAlso IsDate(b) AndAlso Not IsNumeric(a) AndAlso Not IsNumeric(b) Then
                        res = CDate(a).CompareTo(CDate(b))
                    Else
                        res = String.Compare(a, b, StringComparison.CurrentCultureIgnoreCase)
                    End If
                Case SortSettings.flexSortNumericAscending, SortSettings.flexSortNumericDescending
                    Dim da As Double = If(IsNumeric(a), CDbl(a), 0), db As Double = If(IsNumeric(b), CDbl(b), 0)
                    res = da.CompareTo(db)
                Case SortSettings.flexSortStringNoCaseAscending, SortSettings.flexSortStringNoCaseDescending
                    res = String.Compare(a, b, StringComparison.CurrentCultureIgnoreCase)
                Case Else
                    res = String.Compare(a, b, StringComparison.CurrentCulture)
            End Select
            If how = SortSettings.flexSortGenericDescending OrElse how = SortSettings.flexSortNumericDescending OrElse
               how = SortSettings.flexSortStringNoCaseDescending OrElse how = SortSettings.flexSortStringDescending Then res = -res
            Return res
        End Function

        ' ---- data binding: a DataTable/DataView or an ADO-style recordset (Fields, EOF, MoveNext), read late-bound ----
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property DataSource As Object
            Get
                Return m_DataSource
            End Get
            Set(ByVal value As Object)
                m_DataSource = value
                If value IsNot Nothing Then BindData(value)
            End Set
        End Property

        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property Recordset As Object
            Get
                Return m_DataSource
            End Get
            Set(ByVal value As Object)
                DataSource = value
            End Set
        End Property

        Private Sub BindData(ByVal source As Object)
            Dim names As New List(Of String)
            Dim data As New List(Of Object())
            Dim table As DataTable = Nothing
            If TypeOf source Is DataTable Then table = DirectCast(source, DataTable)
            If TypeOf source Is DataView Then table = DirectCast(source, DataView).ToTable()
            If TypeOf source Is DataSet AndAlso DirectCast(source, DataSet).Tables.Count > 0 Then
                Dim ds As DataSet = DirectCast(source, DataSet)
                table = If(DataMember.Length > 0 AndAlso ds.Tables.Contains(DataMember), ds.Tables(DataMember), ds.Tables(0))
            End If
            If table IsNot Nothing Then
                For Each dc As DataColumn In table.Columns
                    names.Add(dc.ColumnName)
                Next
                For Each dr As DataRow In table.Rows
                    If dr.RowState <> DataRowState.Deleted Then data.Add(dr.ItemArray)
                Next
            Else
                ReadRecordset(source, names, data)
            End If
            Dim fc As Integer = m_FixedCols
            m_Rows.Clear()
            SetCols(fc + names.Count)
            SetRows(1 + Math.Max(data.Count, 1))
            m_FixedRows = 1
            For c As Integer = 0 To names.Count - 1
                EnsureCell(0, fc + c).Text = names(c)
            Next
            For r As Integer = 0 To data.Count - 1
                For c As Integer = 0 To Math.Min(names.Count, data(r).Length) - 1
                    Dim v As Object = data(r)(c)
                    EnsureCell(r + 1, fc + c).Text = If(v Is Nothing OrElse TypeOf v Is DBNull, "", CStr(v))
                Next
            Next
            m_TopRow = 1 : m_LeftCol = fc
            m_Row = Math.Min(1, m_Rows.Count - 1) : m_RowSel = m_Row
            m_Col = Math.Min(fc, Math.Max(m_Cols - 1, 0)) : m_ColSel = m_Col
            Refresh2()
        End Sub

        Private Shared Sub ReadRecordset(ByVal rs As Object, ByVal names As List(Of String), ByVal data As List(Of Object()))
            Dim src As Object = rs
            Dim cloned As Boolean = False
            Try
                src = rs.Clone()
                cloned = src IsNot Nothing
                If Not cloned Then src = rs
            Catch
                src = rs
            End Try
            Dim fields As Object = src.Fields
            Dim n As Integer = CInt(fields.Count)
            For i As Integer = 0 To n - 1
                names.Add(CStr(fields(i).Name))
            Next
            Try
                src.MoveFirst()
            Catch
                ' empty or forward-only
            End Try
            Do While Not CBool(src.EOF)
                Dim vals(n - 1) As Object
                For i As Integer = 0 To n - 1
                    vals(i) = src.Fields(i).Value
                Next
                data.Add(vals)
                src.MoveNext()
            Loop
            If Not cloned Then
                Try
                    rs.MoveFirst()
                Catch
                End Try
            End If
        End Sub

        ' ---- OLE drag and drop ----
        Public Sub OLEDrag()
            DoDragDrop(Clip, DragDropEffects.Copy Or DragDropEffects.Move)
        End Sub

        Protected Overrides Sub OnDragOver(ByVal e As DragEventArgs)
            MyBase.OnDragOver(e)
            If OLEDropMode = OLEDropConstants.flexOLEDropNone Then Exit Sub
            Dim p As Point = PointToClient(New Point(e.X, e.Y))
            Dim a As New DMSHFlexGridEvents_OLEDragOverEvent(New DataObject(e.Data), CInt(e.AllowedEffect), MouseButtonsOf(Control.MouseButtons), ShiftOf(Control.ModifierKeys), PxToX(p.X), PxToY(p.Y), 2)
            RaiseEvent OLEDragOver(Me, a)
            e.Effect = CType(a.effect And &H7FFFFFFF, DragDropEffects) And e.AllowedEffect
        End Sub

        Protected Overrides Sub OnDragDrop(ByVal e As DragEventArgs)
            MyBase.OnDragDrop(e)
            If OLEDropMode = OLEDropConstants.flexOLEDropNone Then Exit Sub
            Dim p As Point = PointToClient(New Point(e.X, e.Y))
            UpdateMouseCell(p)
            Dim a As New DMSHFlexGridEvents_OLEDragDropEvent(New DataObject(e.Data), CInt(e.Effect), MouseButtonsOf(Control.MouseButtons), ShiftOf(Control.ModifierKeys), PxToX(p.X), PxToY(p.Y))
            RaiseEvent OLEDragDrop(Me, a)
        End Sub

        Protected Overrides Sub OnDragEnter(ByVal e As DragEventArgs)
            MyBase.OnDragEnter(e)
            If OLEDropMode <> OLEDropConstants.flexOLEDropNone Then e.Effect = e.AllowedEffect And (DragDropEffects.Copy Or DragDropEffects.Move)
        End Sub

        ' ---- layout ----
        Private Function RowHeightPx(ByVal r As Integer) As Integer
            Dim h As Integer = m_Rows(r).Height
            If h < 0 Then Return DefaultRowHeightPx()
            Return YToPx(h)
        End Function

        Private Function ColWidthPx(ByVal c As Integer) As Integer
            Dim w As Integer = m_ColInfo(c).Width
            If w < 0 Then Return 64
            Return XToPx(w)
        End Function

        Private Function FixedHeightPx() As Integer
            Dim h As Integer = 0
            For r As Integer = 0 To m_FixedRows - 1
                h += RowHeightPx(r)
            Next
            Return h
        End Function

        Private Function FixedWidthPx() As Integer
            Dim w As Integer = 0
            For c As Integer = 0 To m_FixedCols - 1
                w += ColWidthPx(c)
            Next
            Return w
        End Function

        ' Top of row r in pixels (rows above TopRow are scrolled away: negative).
        Private Function RowTopPx(ByVal r As Integer) As Integer
            If r < m_FixedRows Then
                Dim y As Integer = 0
                For i As Integer = 0 To r - 1
                    y += RowHeightPx(i)
                Next
                Return y
            End If
            Dim yy As Integer = FixedHeightPx()
            If r >= m_TopRow Then
                For i As Integer = m_TopRow To r - 1
                    yy += RowHeightPx(i)
                Next
            Else
                For i As Integer = r To m_TopRow - 1
                    yy -= RowHeightPx(i)
                Next
            End If
            Return yy
        End Function

        Private Function ColLeftPx(ByVal c As Integer) As Integer
            If c < m_FixedCols Then
                Dim x As Integer = 0
                For i As Integer = 0 To c - 1
                    x += ColWidthPx(i)
                Next
                Return x
            End If
            Dim xx As Integer = FixedWidthPx()
            If c >= m_LeftCol Then
                For i As Integer = m_LeftCol To c - 1
                    xx += ColWidthPx(i)
                Next
            Else
                For i As Integer = c To m_LeftCol - 1
                    xx -= ColWidthPx(i)
                Next
            End If
            Return xx
        End Function

        Private Function DataAreaWidth() As Integer
            EnsureLayout()
            Return ClientSize.Width - If(m_VScroll.Visible, m_VScroll.Width, 0)
        End Function

        Private Function DataAreaHeight() As Integer
            EnsureLayout()
            Return ClientSize.Height - If(m_HScroll.Visible, m_HScroll.Height, 0)
        End Function

        Private Sub UpdateScrollBars()
            If m_Rows Is Nothing Then Exit Sub
            m_LayoutDirty = False
            Dim totalH As Integer = 0, totalW As Integer = 0
            For r As Integer = 0 To m_Rows.Count - 1
                totalH += RowHeightPx(r)
            Next
            For c As Integer = 0 To m_Cols - 1
                totalW += ColWidthPx(c)
            Next
            Dim wantV As Boolean = (m_ScrollBars And ScrollBarsSettings.flexScrollBarVertical) <> 0 AndAlso totalH > ClientSize.Height
            Dim wantH As Boolean = (m_ScrollBars And ScrollBarsSettings.flexScrollBarHorizontal) <> 0 AndAlso totalW > ClientSize.Width - If(wantV, SystemInformation.VerticalScrollBarWidth, 0)
            If Not wantV AndAlso wantH Then wantV = (m_ScrollBars And ScrollBarsSettings.flexScrollBarVertical) <> 0 AndAlso totalH > ClientSize.Height - SystemInformation.HorizontalScrollBarHeight
            m_VScroll.Visible = wantV
            m_HScroll.Visible = wantH
            Dim vw As Integer = SystemInformation.VerticalScrollBarWidth, hh As Integer = SystemInformation.HorizontalScrollBarHeight
            m_VScroll.SetBounds(ClientSize.Width - vw, 0, vw, ClientSize.Height - If(wantH, hh, 0))
            m_HScroll.SetBounds(0, ClientSize.Height - hh, ClientSize.Width - If(wantV, vw, 0), hh)
            If wantV Then
                m_VScroll.Minimum = m_FixedRows
                m_VScroll.Maximum = Math.Max(m_FixedRows, m_Rows.Count - 1)
                m_VScroll.LargeChange = Math.Max(1, VisibleRowCount())
                m_VScroll.Maximum = Math.Max(m_FixedRows, m_Rows.Count - 1) + m_VScroll.LargeChange - 1
                m_VScroll.SmallChange = 1
                m_VScroll.Value = Math.Max(m_VScroll.Minimum, Math.Min(m_TopRow, m_VScroll.Maximum))
            ElseIf m_TopRow <> m_FixedRows AndAlso totalH <= ClientSize.Height Then
                m_TopRow = Math.Max(m_FixedRows, Math.Min(m_FixedRows, m_Rows.Count - 1))
            End If
            If wantH Then
                m_HScroll.Minimum = m_FixedCols
                m_HScroll.LargeChange = Math.Max(1, VisibleColCount())
                m_HScroll.Maximum = Math.Max(m_FixedCols, m_Cols - 1) + m_HScroll.LargeChange - 1
                m_HScroll.SmallChange = 1
                m_HScroll.Value = Math.Max(m_HScroll.Minimum, Math.Min(m_LeftCol, m_HScroll.Maximum))
            ElseIf m_LeftCol <> m_FixedCols AndAlso totalW <= ClientSize.Width Then
                m_LeftCol = Math.Max(m_FixedCols, Math.Min(m_FixedCols, m_Cols - 1))
            End If
        End Sub

        Private Function VisibleRowCount() As Integer
            Dim avail As Integer = DataAreaHeight() - FixedHeightPx()
            Dim n As Integer = 0, y As Integer = 0
            For r As Integer = m_TopRow To m_Rows.Count - 1
                y += RowHeightPx(r)
                If y > avail Then Exit For
                n += 1
            Next
            Return Math.Max(n, 1)
        End Function

        Private Function VisibleColCount() As Integer
            Dim avail As Integer = DataAreaWidth() - FixedWidthPx()
            Dim n As Integer = 0, x As Integer = 0
            For c As Integer = m_LeftCol To m_Cols - 1
                x += ColWidthPx(c)
                If x > avail Then Exit For
                n += 1
            Next
            Return Math.Max(n, 1)
        End Function

        Private Sub OnVScroll(ByVal sender As Object, ByVal e As EventArgs)
            If m_VScroll.Value <> m_TopRow Then
                m_TopRow = m_VScroll.Value
                RaiseEvent Scroll(Me, EventArgs.Empty)
                Invalidate()
            End If
            If m_VScroll.Focused AndAlso CanFocus Then Focus()
        End Sub

        Private Sub OnHScroll(ByVal sender As Object, ByVal e As EventArgs)
            If m_HScroll.Value <> m_LeftCol Then
                m_LeftCol = m_HScroll.Value
                RaiseEvent Scroll(Me, EventArgs.Empty)
                Invalidate()
            End If
            If m_HScroll.Focused AndAlso CanFocus Then Focus()
        End Sub

        ' Scrolls so that cell (r, c) is in view.
        Private Sub ShowCell(ByVal r As Integer, ByVal c As Integer)
            Dim oldTop As Integer = m_TopRow, oldLeft As Integer = m_LeftCol
            If r >= m_FixedRows Then
                If r < m_TopRow Then m_TopRow = r
                While m_TopRow < r AndAlso RowTopPx(r) + RowHeightPx(r) > DataAreaHeight()
                    m_TopRow += 1
                End While
            End If
            If c >= m_FixedCols Then
                If c < m_LeftCol Then m_LeftCol = c
                While m_LeftCol < c AndAlso ColLeftPx(c) + ColWidthPx(c) > DataAreaWidth()
                    m_LeftCol += 1
                End While
            End If
            If oldTop <> m_TopRow OrElse oldLeft <> m_LeftCol Then
                RaiseEvent Scroll(Me, EventArgs.Empty)
                Refresh2()
            End If
        End Sub

        ' Row and column under a point (the last row/column when beyond the cells).
        Private Sub HitTest(ByVal p As Point, ByRef row As Integer, ByRef col As Integer)
            row = Math.Max(0, m_Rows.Count - 1)
            Dim y As Integer = 0
            For r As Integer = 0 To m_Rows.Count - 1
                If r = m_FixedRows Then
                    r = m_TopRow
                    If r >= m_Rows.Count Then Exit For
                End If
                Dim h As Integer = RowHeightPx(r)
                If p.Y >= y AndAlso p.Y < y + h Then row = r : Exit For
                y += h
            Next
            col = Math.Max(0, m_Cols - 1)
            Dim x As Integer = 0
            For c As Integer = 0 To m_Cols - 1
                If c = m_FixedCols Then
                    c = m_LeftCol
                    If c >= m_Cols Then Exit For
                End If
                Dim w As Integer = ColWidthPx(c)
                If p.X >= x AndAlso p.X < x + w Then col = c : Exit For
                x += w
            Next
        End Sub

        Private Sub UpdateMouseCell(ByVal p As Point)
            HitTest(p, m_MouseRow, m_MouseCol)
        End Sub

        ' ---- painting ----
        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            If Not m_Redraw Then Exit Sub
            EnsureLayout()
            Dim g As Graphics = e.Graphics
            g.Clear(BackColorBkg)
            Dim areaW As Integer = DataAreaWidth(), areaH As Integer = DataAreaHeight()
            Dim rowsToDraw As New List(Of Integer), colsToDraw As New List(Of Integer)
            Dim y As Integer = 0
            For r As Integer = 0 To m_FixedRows - 1
                rowsToDraw.Add(r) : y += RowHeightPx(r)
            Next
            For r As Integer = m_TopRow To m_Rows.Count - 1
                If y >= areaH Then Exit For
                rowsToDraw.Add(r) : y += RowHeightPx(r)
            Next
            Dim x As Integer = 0
            For c As Integer = 0 To m_FixedCols - 1
                colsToDraw.Add(c) : x += ColWidthPx(c)
            Next
            For c As Integer = m_LeftCol To m_Cols - 1
                If x >= areaW Then Exit For
                colsToDraw.Add(c) : x += ColWidthPx(c)
            Next
            Dim showSel As Boolean = HighLight = HighLightSettings.flexHighlightAlways OrElse (HighLight = HighLightSettings.flexHighlightWithFocus AndAlso Focused)
            Dim r0 As Integer = Math.Min(m_Row, m_RowSel), r1 As Integer = Math.Max(m_Row, m_RowSel)
            Dim c0 As Integer = Math.Min(m_Col, m_ColSel), c1 As Integer = Math.Max(m_Col, m_ColSel)
            If SelectionMode = SelectionModeSettings.flexSelectionByRow Then c0 = m_FixedCols : c1 = m_Cols - 1
            If SelectionMode = SelectionModeSettings.flexSelectionByColumn Then r0 = m_FixedRows : r1 = m_Rows.Count - 1
            g.SetClip(New Rectangle(0, 0, areaW, areaH))
            y = 0
            For Each r As Integer In rowsToDraw
                Dim h As Integer = RowHeightPx(r)
                x = 0
                Dim i As Integer = 0
                While i < colsToDraw.Count
                    Dim c As Integer = colsToDraw(i)
                    Dim w As Integer = ColWidthPx(c)
                    ' merged run: equal neighbouring texts of a MergeRow row drawn as one cell
                    Dim span As Integer = 1
                    If MergeCells <> MergeCellsSettings.flexMergeNever AndAlso m_Rows(r).Merge Then
                        Dim t As String = TextOf(m_Rows(r), c)
                        While i + span < colsToDraw.Count AndAlso t.Length > 0 AndAlso TextOf(m_Rows(r), colsToDraw(i + span)) = t AndAlso IsFixed(r, colsToDraw(i + span)) = IsFixed(r, c)
                            w += ColWidthPx(colsToDraw(i + span))
                            span += 1
                        End While
                    End If
                    If w > 0 AndAlso h > 0 Then
                        Dim selected As Boolean = showSel AndAlso Not IsFixed(r, c) AndAlso r >= r0 AndAlso r <= r1 AndAlso c >= c0 AndAlso c <= c1 AndAlso
                            Not (r = m_Row AndAlso c = m_Col AndAlso SelectionMode = SelectionModeSettings.flexSelectionFree)
                        DrawCell(g, r, c, New Rectangle(x, y, w, h), selected)
                    End If
                    x += w
                    i += span
                End While
                y += h
            Next
            ' focus rectangle around the current cell
            If Focused AndAlso FocusRect <> FocusRectSettings.flexFocusNone AndAlso m_Row < m_Rows.Count AndAlso m_Col < m_Cols AndAlso Not IsFixed(m_Row, m_Col) Then
                Dim fr As New Rectangle(ColLeftPx(m_Col), RowTopPx(m_Row), ColWidthPx(m_Col) - 1, RowHeightPx(m_Row) - 1)
                If fr.Width > 0 AndAlso fr.Height > 0 Then
                    Using pen As New Pen(ForeColor, If(FocusRect = FocusRectSettings.flexFocusHeavy, 2, 1))
                        pen.DashStyle = Drawing2D.DashStyle.Dot
                        g.DrawRectangle(pen, fr)
                    End Using
                End If
            End If
            g.ResetClip()
            If BorderStyle = BorderStyleSettings.flexBorderSingle Then
                ControlPaint.DrawBorder(g, ClientRectangle, Color.Gray, ButtonBorderStyle.Solid)
            End If
        End Sub

        Private Sub DrawCell(ByVal g As Graphics, ByVal r As Integer, ByVal c As Integer, ByVal rect As Rectangle, ByVal selected As Boolean)
            Dim ci As CellInfo = CellAt(r, c)
            Dim fixedCell As Boolean = IsFixed(r, c)
            Dim back As Color = If(fixedCell, BackColorFixed, BackColor)
            Dim fore As Color = If(fixedCell, ForeColorFixed, ForeColor)
            If ci IsNot Nothing Then
                If Not ci.BackColor.IsEmpty Then back = ci.BackColor
                If Not ci.ForeColor.IsEmpty Then fore = ci.ForeColor
            End If
            If selected Then back = BackColorSel : fore = ForeColorSel
            Using b As New SolidBrush(back)
                g.FillRectangle(b, rect)
            End Using
            If ci IsNot Nothing AndAlso ci.Picture IsNot Nothing Then
                Dim img As Image = ci.Picture
                Dim px As Integer = rect.X + 1, py As Integer = rect.Y + 1
                Dim pa As Integer = ci.PictureAlignment
                If pa >= 3 AndAlso pa <= 5 Then px = rect.X + (rect.Width - img.Width) \ 2
                If pa >= 6 AndAlso pa <= 8 Then px = rect.Right - img.Width - 1
                If pa Mod 3 = 1 Then py = rect.Y + (rect.Height - img.Height) \ 2
                If pa Mod 3 = 2 Then py = rect.Bottom - img.Height - 1
                g.DrawImage(img, New Rectangle(px, py, Math.Min(img.Width, rect.Width), Math.Min(img.Height, rect.Height)))
            End If
            Dim text As String = If(ci Is Nothing, "", ci.Text)
            If text.Length > 0 Then
                Dim al As Integer = -1
                If ci IsNot Nothing Then al = ci.Alignment
                If al < 0 Then al = If(fixedCell, ColAlignmentFixed(c), m_ColInfo(c).Alignment)
                If al = AlignmentSettings.flexAlignGeneral Then
                    al = If(IsNumeric(text), AlignmentSettings.flexAlignRightCenter, AlignmentSettings.flexAlignLeftCenter)
                End If
                Dim flags As TextFormatFlags = TextFormatFlags.NoPrefix Or TextFormatFlags.EndEllipsis
                If WordWrap Then flags = flags Or TextFormatFlags.WordBreak Else flags = flags Or TextFormatFlags.SingleLine
                If al >= 3 AndAlso al <= 5 Then
                    flags = flags Or TextFormatFlags.HorizontalCenter
                ElseIf al >= 6 AndAlso al <= 8 Then
                    flags = flags Or TextFormatFlags.Right
                End If
                Select Case al Mod 3
                    Case 0 : flags = flags Or TextFormatFlags.Top
                    Case 1 : flags = flags Or TextFormatFlags.VerticalCenter
                    Case 2 : flags = flags Or TextFormatFlags.Bottom
                End Select
                Dim tr As New Rectangle(rect.X + 2, rect.Y + 1, rect.Width - 4, rect.Height - 2)
                TextRenderer.DrawText(g, text, If(ci IsNot Nothing AndAlso ci.Font IsNot Nothing, ci.Font, If(fixedCell, FontFixed, Font)), tr, fore, flags)
            End If
            Dim lines As GridLineSettings = If(fixedCell, GridLinesFixed, GridLines)
            If lines <> GridLineSettings.flexGridNone Then
                Dim lc As Color = If(fixedCell, GridColorFixed, GridColor)
                If lines = GridLineSettings.flexGridFlat Then
                    Using p As New Pen(lc)
                        g.DrawLine(p, rect.Right - 1, rect.Top, rect.Right - 1, rect.Bottom - 1)
                        g.DrawLine(p, rect.Left, rect.Bottom - 1, rect.Right - 1, rect.Bottom - 1)
                    End Using
                Else
                    ControlPaint.DrawBorder3D(g, rect, If(lines = GridLineSettings.flexGridRaised, Border3DStyle.RaisedInner, Border3DStyle.SunkenOuter))
                End If
            End If
        End Sub

        Protected Overrides Sub OnResize(ByVal e As EventArgs)
            MyBase.OnResize(e)
            Refresh2()
        End Sub

        Protected Overrides Sub OnFontChanged(ByVal e As EventArgs)
            MyBase.OnFontChanged(e)
            m_DefRowHeight = -1
            Refresh2()
        End Sub

        ' ---- keyboard ----
        Friend Shared Function ShiftOf(ByVal keys As Keys) As Short
            Dim s As Short = 0
            If (keys And Keys.Shift) = Keys.Shift Then s = s Or 1S
            If (keys And Keys.Control) = Keys.Control Then s = s Or 2S
            If (keys And Keys.Alt) = Keys.Alt Then s = s Or 4S
            Return s
        End Function

        Friend Shared Function MouseButtonsOf(ByVal b As MouseButtons) As Short
            Dim s As Short = 0
            If (b And MouseButtons.Left) = MouseButtons.Left Then s = s Or 1S
            If (b And MouseButtons.Right) = MouseButtons.Right Then s = s Or 2S
            If (b And MouseButtons.Middle) = MouseButtons.Middle Then s = s Or 4S
            Return s
        End Function

        Protected Overrides Function IsInputKey(ByVal keyData As Keys) As Boolean
            Select Case keyData And Keys.KeyCode
                Case Keys.Up, Keys.Down, Keys.Left, Keys.Right, Keys.PageUp, Keys.PageDown, Keys.Home, Keys.End, Keys.Return, Keys.Escape
                    Return True
            End Select
            Return MyBase.IsInputKey(keyData)
        End Function

        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            Dim a As New DMSHFlexGridEvents_KeyDownEvent(CShort(e.KeyCode), ShiftOf(e.Modifiers))
            RaiseEvent KeyDownEvent(Me, a)
            If a.keyCode = 0 Then e.Handled = True : Exit Sub
            If m_Rows.Count <= m_FixedRows OrElse m_Cols <= m_FixedCols Then Exit Sub
            Dim r As Integer = m_Row, c As Integer = m_Col
            Dim extend As Boolean = e.Shift AndAlso SelectionMode <> SelectionModeSettings.flexSelectionByRow
            If extend Then r = m_RowSel : c = m_ColSel
            Select Case CType(a.keyCode, Keys)
                Case Keys.Up : r -= 1
                Case Keys.Down : r += 1
                Case Keys.Left : c -= 1
                Case Keys.Right : c += 1
                Case Keys.PageUp : r -= VisibleRowCount()
                Case Keys.PageDown : r += VisibleRowCount()
                Case Keys.Home
                    If e.Control Then r = m_FixedRows Else c = m_FixedCols
                Case Keys.End
                    If e.Control Then r = m_Rows.Count - 1 Else c = m_Cols - 1
                Case Else
                    Exit Sub
            End Select
            r = Math.Max(m_FixedRows, Math.Min(r, m_Rows.Count - 1))
            c = Math.Max(m_FixedCols, Math.Min(c, m_Cols - 1))
            e.Handled = True
            If extend Then
                MoveTo(m_Row, m_Col, r, c, False)
                ShowCell(r, c)
            Else
                MoveTo(r, c, r, FullRowSel(c), True)
            End If
        End Sub

        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            MyBase.OnKeyPress(e)
            Dim a As New DMSHFlexGridEvents_KeyPressEvent(CShort(AscW(e.KeyChar)))
            RaiseEvent KeyPressEvent(Me, a)
            If a.keyAscii = 0 Then e.Handled = True Else e.KeyChar = ChrW(a.keyAscii)
        End Sub

        Protected Overrides Sub OnKeyUp(ByVal e As KeyEventArgs)
            MyBase.OnKeyUp(e)
            RaiseEvent KeyUpEvent(Me, New DMSHFlexGridEvents_KeyUpEvent(CShort(e.KeyCode), ShiftOf(e.Modifiers)))
        End Sub

        ' ---- mouse ----
        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            If CanFocus AndAlso Not Focused Then Focus()
            UpdateMouseCell(e.Location)
            If e.Button = MouseButtons.Left AndAlso m_Rows.Count > 0 AndAlso m_Cols > 0 Then
                Dim r As Integer = m_MouseRow, c As Integer = m_MouseCol
                Dim headerRow As Boolean = r < m_FixedRows, headerCol As Boolean = c < m_FixedCols
                If headerRow AndAlso headerCol Then
                    ' corner: nothing
                ElseIf headerRow Then
                    If AllowBigSelection AndAlso m_Rows.Count > m_FixedRows Then MoveTo(m_FixedRows, c, m_Rows.Count - 1, c, False)
                ElseIf headerCol Then
                    If AllowBigSelection AndAlso m_Cols > m_FixedCols Then MoveTo(r, m_FixedCols, r, m_Cols - 1, False)
                ElseIf (Control.ModifierKeys And Keys.Shift) = Keys.Shift AndAlso SelectionMode <> SelectionModeSettings.flexSelectionByRow Then
                    MoveTo(m_Row, m_Col, r, c, False)
                Else
                    MoveTo(r, c, r, FullRowSel(c), True)
                    m_Dragging = True
                End If
            End If
            RaiseEvent MouseDownEvent(Me, New DMSHFlexGridEvents_MouseDownEvent(MouseButtonsOf(e.Button), ShiftOf(Control.ModifierKeys), PxToX(e.X), PxToY(e.Y)))
        End Sub

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            UpdateMouseCell(e.Location)
            If m_Dragging AndAlso e.Button = MouseButtons.Left Then
                Dim r As Integer = Math.Max(m_FixedRows, m_MouseRow), c As Integer = Math.Max(m_FixedCols, m_MouseCol)
                If SelectionMode = SelectionModeSettings.flexSelectionByRow Then c = m_Cols - 1
                If r <> m_RowSel OrElse c <> m_ColSel Then MoveTo(m_Row, m_Col, r, c, False)
            End If
            RaiseEvent MouseMoveEvent(Me, New DMSHFlexGridEvents_MouseMoveEvent(MouseButtonsOf(e.Button), ShiftOf(Control.ModifierKeys), PxToX(e.X), PxToY(e.Y)))
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            m_Dragging = False
            UpdateMouseCell(e.Location)
            RaiseEvent MouseUpEvent(Me, New DMSHFlexGridEvents_MouseUpEvent(MouseButtonsOf(e.Button), ShiftOf(Control.ModifierKeys), PxToX(e.X), PxToY(e.Y)))
        End Sub

        Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)
            MyBase.OnMouseWheel(e)
            TopRow = m_TopRow - Math.Sign(e.Delta) * 3
        End Sub

        Protected Overrides Sub OnClick(ByVal e As EventArgs)
            MyBase.OnClick(e)
            RaiseEvent ClickEvent(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub OnDoubleClick(ByVal e As EventArgs)
            MyBase.OnDoubleClick(e)
            RaiseEvent DblClick(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub OnGotFocus(ByVal e As EventArgs)
            MyBase.OnGotFocus(e)
            Invalidate()
        End Sub

        Protected Overrides Sub OnLostFocus(ByVal e As EventArgs)
            MyBase.OnLostFocus(e)
            Invalidate()
        End Sub

    End Class

End Namespace
