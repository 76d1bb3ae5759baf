Option Strict Off
Option Explicit On

Imports AxMSHierarchicalFlexGridLib
''' <summary>
''' Fills and shows SK_FrmCusparty, the shared option/selection dialog. Up to four grids are
''' given as (source, source type, captions, widths, alignments, selection mode, connection):
''' the source is an SQL query (type 0) or a comma list of items (type 1, an optional "|SL|"
''' prefix); captions and widths (twips; a column without a width is hidden) are comma lists,
''' alignments are flex grid alignment codes; mode 1 ticks many rows, mode 2 one row.
''' Each grid shows a serial number in column 0, the tick ("1"/"0") in column 1 and the
''' source fields from column 2 on. After the call the caller reads the grids, Text1, Check1
''' and cbCheckReject (checked = accepted) and closes the form.
''' </summary>
Module Sk_ModCusparty
    Public Const CusTickCol As Integer = 1
    Public Const CusFirstDataCol As Integer = 2

    ''' <summary>
    ''' TextTitle/ShowText put a caption and the entry box Text1 under the grids (a value the
    ''' caller put into Text1 beforehand is kept). CheckCaption shows Check1. TotGridN/TotTickN/
    ''' TotColN ("col:F" or "col:N") show the sum of a column of grid N, over the ticked rows
    ''' when TotTickN is 1, as a decimal (F) or whole number (N). EditCol/EditLimitCol/EditRule/
    ''' EditType (arrays, one entry per editable column of grid 1) let the user type a value
    ''' into column EditCol: "OI" whole numbers, "OD" decimals; "NG" the value may not exceed
    ''' what column EditLimitCol held when loaded, "NB" no bound. Title is the dialog heading.
    ''' </summary>
    Public Sub Sk_LoadCusparty(Optional ByVal Src1 As Object = Nothing, Optional ByVal Type1 As Object = 0, Optional ByVal Caption1 As Object = Nothing, Optional ByVal Width1 As Object = Nothing, Optional ByVal Align1 As Object = Nothing, Optional ByVal Mode1 As Object = 1, Optional ByVal Con1 As Object = Nothing,
                               Optional ByVal ShowText As Object = 0, Optional ByVal TextTitle As Object = "", Optional ByVal CheckCaption As Object = "",
                               Optional ByVal Src2 As Object = Nothing, Optional ByVal Type2 As Object = 0, Optional ByVal Caption2 As Object = Nothing, Optional ByVal Width2 As Object = Nothing, Optional ByVal Align2 As Object = Nothing, Optional ByVal Mode2 As Object = 1, Optional ByVal Con2 As Object = Nothing,
                               Optional ByVal Src3 As Object = Nothing, Optional ByVal Type3 As Object = 0, Optional ByVal Caption3 As Object = Nothing, Optional ByVal Width3 As Object = Nothing, Optional ByVal Align3 As Object = Nothing, Optional ByVal Mode3 As Object = 1, Optional ByVal Con3 As Object = Nothing,
                               Optional ByVal Src4 As Object = Nothing, Optional ByVal Type4 As Object = 0, Optional ByVal Caption4 As Object = Nothing, Optional ByVal Width4 As Object = Nothing, Optional ByVal Align4 As Object = Nothing, Optional ByVal Mode4 As Object = 1, Optional ByVal Con4 As Object = Nothing,
                               Optional ByVal CallerTag As Object = "", Optional ByVal Reserved1 As Object = 0, Optional ByVal Reserved2 As Object = 0, Optional ByVal Reserved3 As Object = 0, Optional ByVal Reserved4 As Object = 0, Optional ByVal Reserved5 As Object = 0, Optional ByVal Reserved6 As Object = 0, Optional ByVal Reserved7 As Object = 0,
                               Optional ByVal TotGrid1 As Object = False, Optional ByVal TotTick1 As Object = 0, Optional ByVal TotCol1 As Object = "1:N",
                               Optional ByVal TotGrid2 As Object = False, Optional ByVal TotTick2 As Object = 0, Optional ByVal TotCol2 As Object = "1:N",
                               Optional ByVal TotGrid3 As Object = False, Optional ByVal TotTick3 As Object = 0, Optional ByVal TotCol3 As Object = "1:N",
                               Optional ByVal TotGrid4 As Object = False, Optional ByVal TotTick4 As Object = 0, Optional ByVal TotCol4 As Object = "1:N",
                               Optional ByVal EditCol As Object = Nothing, Optional ByVal EditLimitCol As Object = Nothing, Optional ByVal EditRule As Object = Nothing, Optional ByVal EditType As Object = Nothing,
                               Optional ByVal Title As Object = "Select The Range", Optional ByVal Reserved8 As Object = "")
        Dim frm As SK_FrmCusparty = SK_FrmCusparty
        frm.cbCheckReject.Checked = False
        frm.Tag = CusText(CallerTag)

        Sk_FillCuspartyGrid(frm.MSHFlexGrid1, Src1, Type1, Caption1, Width1, Align1, Mode1, Con1)
        Sk_FillCuspartyGrid(frm.MSHFlexGrid2, Src2, Type2, Caption2, Width2, Align2, Mode2, Con2)
        Sk_FillCuspartyGrid(frm.MSHFlexGrid3, Src3, Type3, Caption3, Width3, Align3, Mode3, Con3)
        Sk_FillCuspartyGrid(frm.MSHFlexGrid4, Src4, Type4, Caption4, Width4, Align4, Mode4, Con4)

        frm.SetTotals(New Object() {TotGrid1, TotGrid2, TotGrid3, TotGrid4}, New Object() {TotTick1, TotTick2, TotTick3, TotTick4}, New Object() {TotCol1, TotCol2, TotCol3, TotCol4})
        frm.SetEditColumns(EditCol, EditLimitCol, EditRule, EditType)

        Dim heading As String = CusText(Title)
        If heading = "" Then heading = "Select The Range"
        frm.Label1.Text = heading
        frm.Text = heading
        frm.Label2.Text = CusText(TextTitle)
        frm.Label2.Visible = frm.Label2.Text <> ""
        frm.Text1.Visible = frm.Label2.Visible Or frm.Text1.Text <> ""
        frm.Check1.Text = CusText(CheckCaption)
        frm.Check1.Visible = frm.Check1.Text <> ""
        frm.ArrangeGrids()

        ' Nothing to pick from: the dialog is not shown and counts as not accepted.
        If frm.MSHFlexGrid1.Rows <= 1 Then Exit Sub
        frm.ShowDialog()
    End Sub

    Friend Function CusText(ByVal value As Object) As String
        If value Is Nothing OrElse IsDBNull(value) Then Return ""
        Return CStr(value)
    End Function

    ''' <summary>Loads one selection grid; an empty source hides it and leaves only the header row.</summary>
    Public Sub Sk_FillCuspartyGrid(ByVal grid As AxMSHFlexGrid, ByVal Src As Object, ByVal SrcType As Object, ByVal Caption As Object, ByVal Widths As Object, ByVal Aligns As Object, ByVal Mode As Object, ByVal Con As Object)
        Dim source As String = CusText(Src)
        Dim rows As New List(Of String())
        Dim fieldCount As Integer = 1
        Dim isList As Boolean = Val(CusText(SrcType)) = 1 OrElse source.StartsWith("|SL|", StringComparison.OrdinalIgnoreCase)

        grid.Redraw = False
        grid.Clear()
        grid.FixedCols = 0
        grid.FixedRows = 0
        grid.Rows = 1
        grid.Cols = CusFirstDataCol + 1
        grid.Visible = source.Trim() <> ""
        grid.Tag = If(Val(CusText(Mode)) = 2, 2, 1)
        If source.Trim() = "" Then
            grid.Redraw = True
            Exit Sub
        End If

        If isList Then
            If source.StartsWith("|SL|", StringComparison.OrdinalIgnoreCase) Then source = source.Substring(4)
            For Each item As String In source.Split(","c)
                rows.Add(New String() {item})
            Next
        Else
            Dim rs As Object
            If TypeOf Con Is ADODB.Connection Then
                rs = New ADODB.Recordset
                rs.Open(source, Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockReadOnly)
            Else
                rs = Con.OpenRecordset(source)
            End If
            fieldCount = rs.Fields.Count
            Do While Not rs.EOF
                Dim values(fieldCount - 1) As String
                For f As Integer = 0 To fieldCount - 1
                    values(f) = CusText(rs.Fields(f).Value)
                Next
                rows.Add(values)
                rs.MoveNext()
            Loop
            rs.Close()
        End If

        Dim heads() As String = CusText(Caption).Split(","c)
        Dim widthList() As String = CusText(Widths).Split(","c)
        Dim alignList() As String = CusText(Aligns).Split(","c)
        grid.Cols = CusFirstDataCol + fieldCount
        grid.Rows = rows.Count + 1
        grid.FixedRows = 1
        grid.FixedCols = 1
        grid.TextMatrix(0, 0) = "S.No"
        grid.TextMatrix(0, CusTickCol) = "Sel"
        grid.ColWidth(0) = 500
        grid.ColWidth(CusTickCol) = 400
        For f As Integer = 0 To fieldCount - 1
            Dim col As Integer = CusFirstDataCol + f
            If f <= UBound(heads) Then grid.TextMatrix(0, col) = heads(f).Trim()
            If f <= UBound(widthList) AndAlso widthList(f).Trim() <> "" Then
                grid.ColWidth(col) = CInt(Val(widthList(f)))
            ElseIf isList Then
                grid.ColWidth(col) = 3000
            Else
                grid.ColWidth(col) = 0
            End If
            If f <= UBound(alignList) AndAlso Val(alignList(f)) > 0 Then grid.ColAlignment(col) = CShort(Val(alignList(f)))
        Next
        If isList AndAlso grid.TextMatrix(0, CusFirstDataCol) = "" Then grid.TextMatrix(0, CusFirstDataCol) = "SELECT"
        For r As Integer = 0 To rows.Count - 1
            grid.TextMatrix(r + 1, 0) = CStr(r + 1)
            grid.TextMatrix(r + 1, CusTickCol) = "0"
            For f As Integer = 0 To rows(r).Length - 1
                grid.TextMatrix(r + 1, CusFirstDataCol + f) = rows(r)(f)
            Next
        Next
        If grid.Rows > 1 Then
            grid.Row = 1
            grid.Col = CusFirstDataCol
        End If
        grid.Redraw = True
    End Sub

    ''' <summary>Ticks or clears one row; in a one-row grid (mode 2) ticking clears the others.</summary>
    Public Sub Sk_SetCuspartyTick(ByVal grid As AxMSHFlexGrid, ByVal row As Integer, ByVal ticked As Boolean)
        If row < 1 OrElse row >= grid.Rows Then Exit Sub
        If ticked AndAlso Val(grid.Tag) = 2 Then
            For r As Integer = 1 To grid.Rows - 1
                If r <> row AndAlso grid.TextMatrix(r, CusTickCol) = "1" Then PaintCuspartyRow(grid, r, False)
            Next
        End If
        PaintCuspartyRow(grid, row, ticked)
    End Sub

    Private Sub PaintCuspartyRow(ByVal grid As AxMSHFlexGrid, ByVal row As Integer, ByVal ticked As Boolean)
        Dim keepRow As Integer = grid.Row, keepCol As Integer = grid.Col
        Dim keepFill = grid.FillStyle
        grid.TextMatrix(row, CusTickCol) = If(ticked, "1", "0")
        grid.FillStyle = MSHierarchicalFlexGridLib.FillStyleSettings.flexFillSingle
        For c As Integer = grid.FixedCols To grid.Cols - 1
            grid.Row = row
            grid.Col = c
            grid.CellBackColor = If(ticked, Color.PaleGreen, grid.BackColor)
        Next
        grid.FillStyle = keepFill
        grid.Row = keepRow
        grid.Col = keepCol
    End Sub

    ''' <summary>
    ''' The ticked rows of a grid as one string: the first data column of each ticked row, one
    ''' per line (PmsMemory stores it and hands it back to Sk_GetGridCuspartyDef).
    ''' </summary>
    Public Function Sk_GetCuspartyGridStatus(ByVal grid As AxMSHFlexGrid) As String
        Dim picked As New List(Of String)
        For r As Integer = 1 To grid.Rows - 1
            If grid.TextMatrix(r, CusTickCol) = "1" Then picked.Add(grid.TextMatrix(r, CusFirstDataCol))
        Next
        Return String.Join(vbLf, picked.ToArray())
    End Function

    ''' <summary>
    ''' Ticks the rows named in a status string from Sk_GetCuspartyGridStatus; GridMode 2 ticks
    ''' the first match only.
    ''' </summary>
    Public Sub Sk_GetGridCuspartyDef(ByVal grid As AxMSHFlexGrid, ByVal Status As String, Optional ByVal GridMode As Object = 1)
        Dim wanted As New HashSet(Of String)(CusText(Status).Split(CChar(vbLf)))
        Dim found As Boolean = False
        For r As Integer = 1 To grid.Rows - 1
            Dim hit As Boolean = wanted.Contains(grid.TextMatrix(r, CusFirstDataCol)) AndAlso Not (found AndAlso Val(GridMode) = 2)
            If hit Then found = True
            Sk_SetCuspartyTick(grid, r, hit)
        Next
    End Sub
End Module
