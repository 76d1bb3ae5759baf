' Runs the Extra1 report grid: keyboard shortcuts to widen a column or print it, colour toggles
' that mark cells, the start of a header drag, popup-menu switches for shared flags, and menu
' items that run report routines from PmsSmEssNet. Each report item follows one path: it reads the
' shared range cdt1/cdt2, passes a target form and the range to a routine, copies the returned
' array (item "2") into DispRecord, and takes the stack index from item "1". It then reads the
' resulting date range back out of DispRecord into cdt1/cdt2, which Timer1 keeps showing in
' UseDate1 and UseDate2. Every handler runs under On Error Resume Next, so a failing line is
' skipped and the next one still runs.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Partial Friend Class Extra1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Ctrl+D sets the current column's width from its longest trimmed text, and Ctrl+P prints the
    ''' grid through PmsUtl.PrintRecordFromReport.
    ''' </summary>
    Private Sub MSHFlexGrid1_KeyDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyDownEvent) Handles MSHFlexGrid1.KeyDownEvent
        On Error Resume Next
        Dim plength, cntr, PrevValue, MinLength, CurrGridX, GridRows As Object
        ' A shift value of 2 means Ctrl alone is held, so Ctrl+Shift+D (value 3) does not match.
        If (eventArgs.keyCode = Asc("D")) And (eventArgs.shift = 2) Then
            GridRows = MSHFlexGrid1.Rows
            CurrGridX = MSHFlexGrid1.Col
            MinLength = 0
            ' PrevValue starts at 1, so even an empty column is given one character's width.
            PrevValue = 1
            For cntr = 0 To GridRows Step 1
                plength = VB.Len(VB.LTrim(VB.RTrim(MSHFlexGrid1.TextMatrix(cntr, CurrGridX))))
                If plength > PrevValue Then
                    PrevValue = plength
                End If
            Next cntr
            ' The width is 135 per character, so if the longest text is "ABCDE" (5 characters) the
            ' width becomes 5 * 135 = 675.
            PrevValue = PrevValue * 135
            MSHFlexGrid1.ColWidth(CurrGridX) = PrevValue
        Else
            If (eventArgs.keyCode = Asc("P")) And (eventArgs.shift = 2) Then
                ELDETRO.PmsUtl.PrintRecordFromReport(MSHFlexGrid1)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter toggles red and Space toggles magenta on row 1 of the current column. Each press also
    ''' stores the column index, in dclick or newclick.
    ''' </summary>
    Private Sub MSHFlexGrid1_KeyPressEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent) Handles MSHFlexGrid1.KeyPressEvent
        On Error Resume Next
        Dim clickCount, k, j As Object
        If eventArgs.keyAscii = 13 Then
            ' GrdPrint is shared by the form, so each Enter writes the column into the next slot
            ' of dclick.
            GrdPrint = GrdPrint + 1
            j = MSHFlexGrid1.Col
            k = MSHFlexGrid1.Row
            dclick(GrdPrint) = j
            ' Moving to row 1 makes CellBackColor refer to the marker cell of this column, not the
            ' cell the user was on.
            MSHFlexGrid1.Row = 1
            If MSHFlexGrid1.CellBackColor.Equals(Color.Red) Then
                MSHFlexGrid1.CellBackColor = ColorTranslator.FromOle(16777215)
            Else
                ' 16777215 is the OLE value of white (&HFFFFFF). A cell that is neither red nor
                ' white keeps its colour.
                If ColorTranslator.ToOle(MSHFlexGrid1.CellBackColor) = 16777215 Then
                    MSHFlexGrid1.CellBackColor = Color.Red
                End If
            End If
        Else
            If eventArgs.keyAscii = 32 Then
                clickCount = clickCount + 1
                j = MSHFlexGrid1.Col
                k = MSHFlexGrid1.Row
                newclick(clickCount) = j
                MSHFlexGrid1.Row = 1
                If MSHFlexGrid1.CellBackColor.Equals(Color.Magenta) Then
                    MSHFlexGrid1.CellBackColor = ColorTranslator.FromOle(16777215)
                Else
                    If ColorTranslator.ToOle(MSHFlexGrid1.CellBackColor) = 16777215 Then
                        MSHFlexGrid1.CellBackColor = Color.Magenta
                    End If

                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Works with SelChange: a data cell that SelChange turned lime goes back to white when the
    ''' cursor leaves it. Rows 0 and 1 are skipped so the row-1 markers are not touched.
    ''' </summary>
    Public Sub MSHFlexGrid1_LeaveCell(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.LeaveCell
        On Error Resume Next
        If MSHFlexGrid1.Row > 1 Then
            If MSHFlexGrid1.CellBackColor.Equals(Color.Lime) Then
                MSHFlexGrid1.CellBackColor = Color.White
            End If
        End If
    End Sub

    Private Sub MSHFlexGrid1_MouseDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_MouseDownEvent) Handles MSHFlexGrid1.MouseDownEvent
        On Error Resume Next
        ' Button 1 is the left mouse button, and MouseRow 0 is the header row, so only a
        ' left-press on a header starts a drag.
        If eventArgs.button = 1 And MSHFlexGrid1.MouseRow = 0 Then
            Me.MSHFlexGrid1.AllowDrop = True
            intDragColumn = MSHFlexGrid1.MouseCol
            ' The dragged data is the column index as text, with copy and scroll effects allowed.
            Me.MSHFlexGrid1.DoDragDrop(intDragColumn.ToString, DragDropEffects.Copy Or DragDropEffects.Scroll)
        End If
    End Sub

    ''' <summary>
    ''' Turns the newly selected data cell lime, but only if it is white, so red and magenta markers
    ''' keep their colour.
    ''' </summary>
    Private Sub MSHFlexGrid1_SelChange(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.SelChange
        On Error Resume Next
        If MSHFlexGrid1.Row > 1 Then
            If MSHFlexGrid1.CellBackColor.Equals(Color.White) Then
                MSHFlexGrid1.CellBackColor = Color.Lime
            End If
        End If
    End Sub

    Public Sub PopupMenuChangeDateExtra1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles PopupMenuChangeDateExtra1.Click
        On Error Resume Next
        ' Asks the dialog routine for the report date-range dialog; the numeric arguments are all
        ' passed as zero.
        Get_Dialog(0, 0, 0, 0, "report.date-range", "")
    End Sub

    Public Sub PopupMenuCurrentReportPeriodExtra1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles PopupMenuCurrentReportPeriodExtra1.Click
        On Error Resume Next
        ' The check mark and UseReportDateUniv are switched together, and every report routine
        ' below receives this flag.
        If PopupMenuCurrentReportPeriodExtra1.Checked = False Then
            UseReportDateUniv = True
            PopupMenuCurrentReportPeriodExtra1.Checked = True
        Else
            UseReportDateUniv = False
            PopupMenuCurrentReportPeriodExtra1.Checked = False
        End If
    End Sub


    Public Sub PopupMenuOpenNewExtra1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles PopupMenuOpenNewExtra1.Click
        On Error Resume Next
        ' Checking raises NewWinFlag, and unchecking resets it to 0. The report items open a new
        ' Extra1 whenever it is above 0.
        If PopupMenuOpenNewExtra1.Checked = False Then
            NewWinFlag = NewWinFlag + 1
            PopupMenuOpenNewExtra1.Checked = True
        Else
            NewWinFlag = 0
            PopupMenuOpenNewExtra1.Checked = False
        End If
    End Sub
    Public Sub PopupMenuUnfreezeExtra1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles PopupMenuUnfreezeExtra1.Click
        On Error Resume Next
        ' Setting FixedCols to 0 releases any frozen columns so they scroll with the rest.
        MSHFlexGrid1.FixedCols = 0
    End Sub

    Private Sub UseDate1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles UseDate1.TextChanged
        On Error Resume Next
        ' Selecting all text after each change lets the next keystroke replace the whole date;
        ' Timer1's rewrites also land here.
        UseDate1.SelectAll()
    End Sub

    Private Sub UseDate2_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles UseDate2.TextChanged
        On Error Resume Next
        UseDate2.SelectAll()
    End Sub
    ''' <summary>
    ''' Blanks every cell before shrinking the grid to two rows and clearing its structure, so no
    ''' old text is left behind.
    ''' </summary>
    Private Sub Extra1Clear()

        On Error Resume Next
        Dim i, j As Long
        Dim fm As Extra1 = Me
        With fm
            For i = 0 To .MSHFlexGrid1.Rows - 1
                For j = 0 To .MSHFlexGrid1.Cols - 1
                    .MSHFlexGrid1.TextMatrix(i, j) = ""
                Next
            Next
            .MSHFlexGrid1.Rows = 2
            .MSHFlexGrid1.ClearStructure()
        End With
    End Sub

    Private Sub SchemeCircularToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SchemeCircularToolStripMenuItem.Click
        On Error Resume Next
        Dim DispArray As Object
        Dim rIndex, cIndex As Object
        Dim RowCount As Integer
        Dim sp() As String
        Dim start As Date
        Dim end1 As Date
        Dim dumstr As String = String.Empty
        start = cdt1
        end1 = cdt2
        Dim UserRights2V27Dll As New PmsSmEssNet.PmsSmEssNet

        ' The leading "|SL|" and the comma-separated captions define the three choices shown; rows
        ' 1 to 3 of the selection grid match them in this order.
        dumstr = "|SL|Scheme Circular,Scheme Circular Company/Party Wise,Scheme Circular Group/Party Wise"
        Call Sk_LoadCusparty(dumstr, 1, "SELECT", "4800", "1", 2, G_Con, 0, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, "Select The Range", "")
        ' A selection grid with only its header row means nothing was offered to choose from, so
        ' the handler stops.
        If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then Exit Sub
        ' Column 1 holds 1 for a marked option. Only the first marked row, checked from row 1
        ' down, is run.
        If Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(1, 1)) = 1 Then
            retval2 = UserRights2V27Dll.MR_SchemeCircular_main(Me, ADOStrcnn, UseReportDateUniv, start, end1, DispStack, DispRecord, LoginOperator, "", "", 0)
            DispArray = retval2.Item("2")
            ' Copies the returned array cell by cell over its full bounds in both dimensions, so
            ' DispRecord must be at least as large.
            For rIndex = LBound(DispArray) To UBound(DispArray)
                For cIndex = LBound(DispArray, 2) To UBound(DispArray, 2)
                    DispRecord(rIndex, cIndex) = DispArray(rIndex, cIndex)
                Next cIndex
            Next rIndex
        ElseIf Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(2, 1)) = 1 Then
            retval2 = UserRights2V27Dll.MR_SchemeCircularCompParty_main(Me, ADOStrcnn, UseReportDateUniv, start, end1, DispStack, DispRecord, LoginOperator, "", "", 0)
            DispArray = retval2.Item("2")
            For rIndex = LBound(DispArray) To UBound(DispArray)
                For cIndex = LBound(DispArray, 2) To UBound(DispArray, 2)
                    DispRecord(rIndex, cIndex) = DispArray(rIndex, cIndex)
                Next cIndex
            Next rIndex
        ElseIf Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(3, 1)) = 1 Then
            retval2 = UserRights2V27Dll.MR_SchemeCircularPartyComp_main(Me, ADOStrcnn, UseReportDateUniv, start, end1, DispStack, DispRecord, LoginOperator, "", "", 0)
            DispArray = retval2.Item("2")
            For rIndex = LBound(DispArray) To UBound(DispArray)
                For cIndex = LBound(DispArray, 2) To UBound(DispArray, 2)
                    DispRecord(rIndex, cIndex) = DispArray(rIndex, cIndex)
                Next cIndex
            Next rIndex
        End If
        ' Item "1" is the index of the record just added, and column 0 of that row holds
        ' "|PMS|"-separated fields.
        DispStack = retval2.Item("1")
        RowCount = retval2.Item("1")
        sp = Split(DispRecord(RowCount, 0), "|PMS|")
        ' Field 2 gives the row that holds the dates, and field 1 gives the column of the start
        ' date. For example, "x|PMS|3|PMS|7" reads start from DispRecord(7, 3) and end from
        ' DispRecord(7, 4).
        RowCount = Val(sp(2))
        start = DispRecord(RowCount, sp(1))
        ' With Option Strict Off, sp(1) + 1 converts the text to a number first, so "3" gives
        ' column 4, not "31".
        end1 = DispRecord(RowCount, sp(1) + 1)
        ' Storing the range back into cdt1/cdt2 lets Timer1 show it and makes the next report
        ' start from it.
        cdt1 = start
        cdt2 = end1
        ' The selection form is closed only after its grid has been read, and then the display
        ' board is set up for this form.
        SK_FrmCusparty.Close()
        Call JK_SettingDisplayBoard(Me, 0)

    End Sub

    ''' <summary>
    ''' Shows the shared range in dd/MM/yyyy format on every tick, so changes made by any report
    ''' item appear without extra calls.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        On Error Resume Next
        UseDate1.Text = VB6.Format(cdt1, "dd/MM/yyyy")
        UseDate2.Text = VB6.Format(cdt2, "dd/MM/yyyy")

    End Sub
    ''' <summary>
    ''' Runs the loyalty detail summary, either into a new Extra1 (when NewWinFlag is above 0) or
    ''' into this form after clearing it.
    ''' </summary>
    Private Sub LoyaltyPartywiseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoyaltyPartywiseToolStripMenuItem.Click
        On Error Resume Next
        Dim DispArray, rIndex, cIndex As Object
        Dim sp() As String
        Dim RowCount As Integer
        Dim start As Date
        Dim end1 As Date
        start = cdt1
        end1 = cdt2
        Dim UserRights2V27Dll As New PmsSmEssNet.PmsSmEssNet
        Dim newf1 As New Extra1
        Dim newf2 As New Extra1
        If NewWinFlag > 0 Then ' new form
            ' After this line newf1 and newf2 refer to the same new form, so the routine fills the
            ' form whose grid is focused below.
            newf1 = newf2
            retval2 = UserRights2V27Dll.LoyaltyDetailSummary_main(newf1, ADOStrcnn, UseReportDateUniv, start, end1, DispStack, DispRecord, LoginOperator, "", "", 0)
            DispArray = retval2.Item("2")
            For rIndex = LBound(DispArray) To UBound(DispArray)
                For cIndex = LBound(DispArray, 2) To UBound(DispArray, 2)
                    DispRecord(rIndex, cIndex) = DispArray(rIndex, cIndex)
                Next cIndex
            Next rIndex
            newf2.MSHFlexGrid1.Focus()
        Else 'same form
            ' On the same-form path, the old grid contents are cleared and both combos hidden
            ' before the routine fills the grid again.
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = UserRights2V27Dll.LoyaltyDetailSummary_main(Me, ADOStrcnn, UseReportDateUniv, start, end1, DispStack, DispRecord, LoginOperator, "", "", 0)
            DispArray = retval2.Item("2")
            For rIndex = LBound(DispArray) To UBound(DispArray)
                For cIndex = LBound(DispArray, 2) To UBound(DispArray, 2)
                    DispRecord(rIndex, cIndex) = DispArray(rIndex, cIndex)
                Next cIndex
            Next rIndex
            MSHFlexGrid1.Focus()
        End If
        ' This block matches the read-back in the scheme circular handler: row and column from the
        ' "|PMS|" fields, end date one column to the right.
        DispStack = retval2.Item("1")
        RowCount = retval2.Item("1")
        sp = Split(DispRecord(RowCount, 0), "|PMS|")
        RowCount = Val(sp(2))
        start = DispRecord(RowCount, sp(1))
        end1 = DispRecord(RowCount, sp(1) + 1)
        cdt1 = start
        cdt2 = end1
        Call JK_SettingDisplayBoard(Me, 0)
    End Sub

    ''' <summary>
    ''' Runs the extract register report. It uses the same new-form or same-form choice and the same
    ''' date read-back as the loyalty item.
    ''' </summary>
    Private Sub ExtractRegisterToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExtractRegisterToolStripMenuItem.Click
        On Error Resume Next
        Dim DispArray, rIndex, cIndex As Object
        Dim sp() As String
        Dim RowCount As Integer
        Dim start As Date
        Dim end1 As Date
        start = cdt1
        end1 = cdt2
        Dim UserRights2V28Dll As New PmsSmEssNet.PmsSmEssNet
        Dim newf1 As New Extra1
        Dim newf2 As New Extra1
        If NewWinFlag > 0 Then ' new form
            newf1 = newf2
            retval2 = UserRights2V28Dll.MR_ExtractRegister_Main(newf1, ADOStrcnn, UseReportDateUniv, start, end1, DispStack, DispRecord, LoginOperator, "", "", 0)
            DispArray = retval2.Item("2")
            For rIndex = LBound(DispArray) To UBound(DispArray)
                For cIndex = LBound(DispArray, 2) To UBound(DispArray, 2)
                    DispRecord(rIndex, cIndex) = DispArray(rIndex, cIndex)
                Next cIndex
            Next rIndex
            newf2.MSHFlexGrid1.Focus()
        Else 'same form
            ' Clearing first keeps rows from an earlier, longer report from staying below the new
            ' results.
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = UserRights2V28Dll.MR_ExtractRegister_Main(Me, ADOStrcnn, UseReportDateUniv, start, end1, DispStack, DispRecord, LoginOperator, "", "", 0)
            DispArray = retval2.Item("2")
            For rIndex = LBound(DispArray) To UBound(DispArray)
                For cIndex = LBound(DispArray, 2) To UBound(DispArray, 2)
                    DispRecord(rIndex, cIndex) = DispArray(rIndex, cIndex)
                Next cIndex
            Next rIndex
            MSHFlexGrid1.Focus()
        End If
        DispStack = retval2.Item("1")
        RowCount = retval2.Item("1")
        ' The range is read back from this handler's own record, so cdt1/cdt2 follow the extract
        ' register's dates.
        sp = Split(DispRecord(RowCount, 0), "|PMS|")
        RowCount = Val(sp(2))

        start = DispRecord(RowCount, sp(1))
        end1 = DispRecord(RowCount, sp(1) + 1)
        cdt1 = start
        cdt2 = end1
        Call JK_SettingDisplayBoard(Me, 0)

    End Sub

End Class
