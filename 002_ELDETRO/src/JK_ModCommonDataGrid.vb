' Helpers for a reusable lookup popup. Comma-separated strings configure a DataGridView by
' position, so the Nth piece of each string applies to column N. JKBindDataGrid binds a DataTable
' to the JK_FrmCommonDataGrid form, styles the columns, sizes and places the form at the calling
' control, and shows it modally. It exchanges state with the form through FocusColl, ReturnColl,
' EscPressed and GetdataGrid_Value. Every routine uses On Error Resume Next, so a failing step is
' skipped rather than raised, for example a piece for a column the grid lacks.
Option Explicit On

Imports System.Data.SqlClient
Module JK_ModCommonDataGrid
    Dim con As String = String.Empty
    ''' <summary>
    ''' Each piece goes through Val: 1 gives MiddleLeft, 7 gives MiddleRight, 3 gives MiddleCenter,
    ''' and any other number is cast straight to the alignment enum. For example, "1,7,3" aligns
    ''' columns 0, 1 and 2 left, right and centre. Split returns at least one piece, so an empty
    ''' string still reaches the loop as a single piece of value 0.
    ''' </summary>
    Function JKSetAlignmentInDataGrid(ByVal DGView As DataGridView, ByVal CAlign As String)
        On Error Resume Next
        Dim data As New DataTable, lcount As Integer, i As Integer
        With DGView
            Dim JKCArr
            JKCArr = CAlign.Split(",")
            If JKCArr.Length = 0 Then Exit Function
            data.Columns.Add("Column Alignment", GetType(String))
            lcount = JKCArr.Length - 1
            For i = 0 To lcount
                Dim Drow As DataRow
                Drow = data.NewRow()
                Drow.Item(0) = Val(JKCArr(i))
                If Val(Drow.Item(0)) = 1 Then
                    .Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                ElseIf Drow.Item(0) = 7 Then
                    .Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                ElseIf Drow.Item(0) = 3 Then
                    .Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                Else
                    .Columns(i).DefaultCellStyle.Alignment = Drow.Item(0)
                End If
            Next
        End With
        JKSetAlignmentInDataGrid = "Column Aligned Successfully"
    End Function
    ''' <summary>
    ''' Each piece is converted to Boolean when it is assigned to Frozen, so "True,True,False"
    ''' freezes the first two columns. A piece that cannot be converted raises an error that is
    ''' skipped. Nothing or a blank string returns before the grid is touched.
    ''' </summary>
    Function JK_SetCollFreezInDataGrid(ByVal DGView As DataGridView, ByVal ColFreez As String)
        On Error Resume Next
        If IsNothing(ColFreez) Then Exit Function
        If ColFreez.Trim = "" Then Exit Function
        Dim lcount As Integer, i As Integer
        With DGView
            Dim JKCArr
            JKCArr = ColFreez.Split(",")
            If JKCArr.Length = 0 Then Exit Function
            lcount = JKCArr.Length - 1
            For i = 0 To lcount
                .Columns(i).Frozen = JKCArr(i)
            Next
        End With
        JK_SetCollFreezInDataGrid = "Column Aligned Successfully"
    End Function
    Function JK_FormatColInDataGrid(ByVal DataGView As DataGridView, ByVal FormatVal As String)
        On Error Resume Next
        Dim data As New DataTable, lcount As Integer, i As Integer
        With DataGView
            Dim JKCFrmt
            JKCFrmt = FormatVal.Split(",")
            If JKCFrmt.Length = 0 Then Exit Function
            data.Columns.Add("Column FormatType", GetType(String))
            lcount = JKCFrmt.Length - 1
            For i = 0 To lcount
                Dim DFrmt As String
                DFrmt = String.Empty
                DFrmt = JKCFrmt(i)
                ' Blank pieces keep a column's format as it was, so "N2,,d" formats columns 0 and
                ' 2 only.
                If LTrim(RTrim(DFrmt)) <> "" Then .Columns(i).DefaultCellStyle.Format = DFrmt
            Next
        End With
        JK_FormatColInDataGrid = "Column Formating Successfully"
    End Function
    ''' <summary>
    ''' Widths come from Val, so "80,abc,120" asks for 80, 0 and 120 pixels. A width the column
    ''' rejects raises an error that is skipped, and that column keeps its previous width.
    ''' </summary>
    Sub JKSetWidthInDataGrid(ByVal DGView As DataGridView, ByVal CWidth As String)
        On Error Resume Next
        Dim data As New DataTable, lcount As Integer, i As Integer
        With DGView
            Dim JKCWArr
            JKCWArr = CWidth.Split(",")
            data.Columns.Add("Column Width", GetType(String))
            If JKCWArr.Length = 0 Then Exit Sub
            lcount = JKCWArr.Length - 1
            For i = 0 To lcount
                Dim Drow As DataRow
                Drow = data.NewRow()
                Drow.Item(0) = Val(JKCWArr(i))
                .Columns(i).Width = Drow.Item(0)
            Next
        End With
    End Sub
    Sub JKSetHeadInDataGrid(ByVal DGView As DataGridView, ByVal CName As String)
        On Error Resume Next
        Dim data As New DataTable, lcount As Integer, i As Integer
        With DGView
            Dim JKCNArr
            JKCNArr = CName.Split(",")
            If JKCNArr.Length = 0 Then Exit Sub
            data.Columns.Add("Column Name", GetType(String))
            lcount = JKCNArr.Length - 1
            For i = 0 To lcount
                Dim Drow As DataRow
                Drow = data.NewRow()
                Drow.Item(0) = LTrim(RTrim(JKCNArr(i)))
                .Columns(i).HeaderText = Drow.Item(0)
            Next
        End With
    End Sub
    ''' <summary>
    ''' Compares the upper-cased label text with the start of each row's trimmed cell text in column
    ''' CurCol, case-sensitively, so only cell text already in upper case can match. Each match
    ''' moves the current cell again, so the last matching row ends up current.
    ''' </summary>
    Sub JKSearchInDataGrid(ByVal DGView As DataGridView, ByVal SrchText As Label, ByVal CurCol As Integer)
        On Error Resume Next
        Dim ii As Integer
        Dim fieldvalue As String = String.Empty
        Dim srchvalue As String = String.Empty
        Dim l_str As String = String.Empty
        Dim curvalue As String = String.Empty
        With DGView
            If Len(SrchText.Text) = 0 Then Exit Sub
            .Columns(CurCol).Selected = True
            ' ii is still 0 here, so the first row's cell is made current before the scan.
            .CurrentCell = .Rows(ii).Cells(CurCol)
            fieldvalue = UCase(SrchText.Text)
            srchvalue = CType(.CurrentCell.Value, String)
            For ii = 0 To .Rows.Count - 1
                If Not (IsDBNull(.Rows(ii).Cells(CurCol).Value)) Then
                    curvalue = Trim(CType(.Rows(ii).Cells(CurCol).Value, String))
                End If
                If Not IsDBNull(curvalue) Then
                    l_str = Left(curvalue, Len(fieldvalue))
                    If l_str = fieldvalue Then
                        .CurrentCell = .Rows(ii).Cells(CurCol)
                        .CurrentCell.Selected = True
                    End If
                End If
            Next
        End With
    End Sub
    ''' <summary>
    ''' Returns 1 when a row was picked, after writing the trimmed GetdataGrid_Value into JKTxtBox
    ''' and focusing FocusControl. Returns 0 when the form set EscPressed, after refocusing
    ''' JKTxtBox. The form is the default instance, so its grid is emptied first to drop columns
    ''' left from an earlier call.
    ''' </summary>
    Function JKBindDataGrid(ByVal JKTxtBox As Control, ByVal JKDataTable As DataTable, ByVal FocusCol As Integer, ByVal ReturnCol As Integer, ByVal Caption As String, ByVal G_con1 As SqlClient.SqlConnection, ByVal FocusControl As Control, Optional ByVal ColWidth As String = "", Optional ByVal ColAlign As String = "", Optional ByVal ColFormat As String = "", Optional ByVal ColHead As String = "")
        On Error Resume Next
        Dim ColFreez As Object
        Dim pt As Point, sz As Size, olddim As Size, newdim As Size, JKTop As Integer, JKLeft As Integer
        Dim JKDTable As New DataTable, JKRetDtaTab As New DataTable
        Dim Frm_JK_GetDataObj As JK_FrmCommonDataGrid
        Frm_JK_GetDataObj = JK_FrmCommonDataGrid
        Frm_JK_GetDataObj.DataGridView1.DataSource = Nothing
        Frm_JK_GetDataObj.DataGridView1.Rows.Clear()
        Frm_JK_GetDataObj.DataGridView1.Columns.Clear()
        JKDTable.Clear()
        JKDTable.Dispose()
        JKDTable = New DataTable
        If Frm_JK_GetDataObj.DataGridView1.Columns.Count > 0 Then Frm_JK_GetDataObj.DataGridView1.Columns.Remove(Frm_JK_GetDataObj.DataGridView1.Columns(0))
        ' The form reads these to know which column to focus and which column's value to return.
        FocusColl = 0 : ReturnColl = 0

        FocusColl = FocusCol
        ReturnColl = ReturnCol
        Frm_JK_GetDataObj.DataGridView1.DataSource = JKDataTable
        ' The helpers run after DataSource is set because the bound columns exist only once the
        ' table is attached. ColFreez is never assigned, so the freeze helper returns at its
        ' Nothing check.
        With Frm_JK_GetDataObj.DataGridView1
            JKSetWidthInDataGrid(JK_FrmCommonDataGrid.DataGridView1, ColWidth)
            JKSetAlignmentInDataGrid(JK_FrmCommonDataGrid.DataGridView1, ColAlign)
            JK_FormatColInDataGrid(JK_FrmCommonDataGrid.DataGridView1, ColFormat)
            JK_SetCollFreezInDataGrid(JK_FrmCommonDataGrid.DataGridView1, ColFreez)
            JKSetHeadInDataGrid(JK_FrmCommonDataGrid.DataGridView1, ColHead)
            .CurrentCell = .Rows(0).Cells(FocusCol)
            .CurrentCell.Selected = True
            .ReadOnly = True
        End With
        ' If the grid's preferred width is under 545, the form width becomes the visible column
        ' total plus 10 and the count labels are hidden, so a 300-pixel total gives 310. Otherwise
        ' the width is 555, which is capped to 550. Height keeps the form's current height, capped
        ' at 291.
        Dim pt1 As Point = New Point(545, 285)
        Dim s1 As Size = New Size(pt1)
        olddim.Height = Frm_JK_GetDataObj.Size.Height
        If Frm_JK_GetDataObj.DataGridView1.PreferredSize.Width < s1.Width Then
            olddim.Width = Frm_JK_GetDataObj.DataGridView1.PreferredSize.Width + 10
            olddim.Width = Frm_JK_GetDataObj.DataGridView1.Columns.GetColumnsWidth(DataGridViewElementStates.Visible) + 10
            Frm_JK_GetDataObj.Label4.Visible = False
            Frm_JK_GetDataObj.Label8.Visible = False
        Else
            Frm_JK_GetDataObj.Label4.Visible = True
            Frm_JK_GetDataObj.Label8.Visible = True
            olddim.Width = s1.Width + 10
        End If
        If olddim.Width > 550 Then olddim.Width = 550
        If olddim.Height > 291 Then olddim.Height = 291
        Dim objpt As Point
        Frm_JK_GetDataObj.Size = olddim : JKTop = JKTxtBox.Top : JKLeft = JKTxtBox.Left
        objpt = JKTxtBox.Parent.PointToScreen(pt)
        ' pt is the default (0, 0), so this gives the screen position of the text box's top-left
        ' corner.
        objpt = JKTxtBox.PointToScreen(pt)
        Frm_JK_GetDataObj.Top = objpt.Y
        Frm_JK_GetDataObj.Left = objpt.X
        ' Example: with Left 1500 and width 550 on a 1920-pixel working area, the form overflows
        ' by 130, so Left becomes 1500 - 130 - 10 = 1360.
        If Frm_JK_GetDataObj.Left + Frm_JK_GetDataObj.Width > Screen.PrimaryScreen.WorkingArea.Width Then
            Frm_JK_GetDataObj.Left = Frm_JK_GetDataObj.Left - (Frm_JK_GetDataObj.Left + Frm_JK_GetDataObj.Width - Screen.PrimaryScreen.WorkingArea.Width) - 10
        End If
        Frm_JK_GetDataObj.Label1.Text = UCase(Caption)
        Frm_JK_GetDataObj.Label8.Text = JKDataTable.Rows.Count
        ' ShowDialog blocks until the form closes, and only then are EscPressed and
        ' GetdataGrid_Value read.
        Frm_JK_GetDataObj.ShowDialog()
        If EscPressed = True Then
            JKTxtBox.Focus()
            EscPressed = False
            JKBindDataGrid = 0
        Else
            JKTxtBox.Text = Convert.ToString(GetdataGrid_Value)
            JKTxtBox.Text = LTrim(RTrim(JKTxtBox.Text))
            FocusControl.Focus()
            JKBindDataGrid = 1
        End If
    End Function
    ''' <summary>
    ''' Upper-cases the whole query text, string literals included, then fills a new table.
    ''' SqlDataAdapter.Fill opens and closes the connection itself if it is closed. On error the
    ''' empty or partly filled table is still returned.
    ''' </summary>
    Function JK_TableDataListInDataTable(ByVal Query As String, ByVal G_con1 As SqlClient.SqlConnection) As DataTable
        On Error Resume Next
        Dim sqlda As New SqlClient.SqlDataAdapter
        Dim J_dt As New DataTable
        sqlda = New SqlDataAdapter(UCase(Query), G_con1)
        sqlda.Fill(J_dt)
        sqlda.Dispose()
        Return J_dt
    End Function
    Function JKGetCurrentServerDateTime()
        On Error Resume Next
        Dim JKDTSer As New DataTable, JKQueryStr As String = String.Empty
        JKQueryStr = "SELECT CURRENT_TIMESTAMP as CurDateTime"
        JKDTSer.Clear()
        JKDTSer.Dispose()
        JKDTSer = New DataTable
        JKDTSer = JK_TableDataListInDataTable(JKQueryStr, pmsCon)
        ' The time comes from the database server's clock through pmsCon. If the query fails,
        ' Rows(0) raises an error that is skipped, and the function returns Nothing.
        JKGetCurrentServerDateTime = JKDTSer.Rows(0).Item("CurDateTime")
    End Function
End Module
