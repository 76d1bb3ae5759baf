' Handles the keyboard, mouse, menu and timer events of a report form built around a hierarchical
' flex grid. The grid handlers fit a column to its longest text, freeze or unfreeze the first
' column, mark cells in row 1 red or magenta, keep a moving lime highlight and start column drags.
' The two date boxes mirror the shared dates pms.cdt1 and pms.cdt2 on each timer tick, and check
' typed dates against yearfrom and yearto bounds. The two report menu handlers fill either this
' form or a new Form11 instance, depending on NewWinFlag. They copy the returned grid into
' pms.DispRecord, then read the new date range back from it.
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.VisualBasic
Imports System
Imports System.Security
Imports VB = Microsoft.VisualBasic
Imports Microsoft.Office.Interop
Imports ELDETRO.Alvalio_Environment
Imports System.Drawing.Text
Partial Friend Class Form11
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Ctrl+D fits the current column to its contents, and Left or Right changes column freezing.
    ''' On Error Resume Next means any grid call that fails is skipped silently.
    ''' </summary>
    Private Sub MSHFlexGrid1_KeyDownEvent(ByVal eventSender As Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyDownEvent) Handles MSHFlexGrid1.KeyDownEvent
        On Error Resume Next
        Dim strLen, intCol, intHolder, Counter, strHolder
        ' A shift value of 2 means Control alone, so Ctrl+Shift+D or Ctrl+Alt+D do not take this
        ' branch.
        If eventArgs.keyCode = Keys.D And eventArgs.shift = 2 Then

            intCol = MSHFlexGrid1.Col
            strLen = 0
            ' Starting at 1 gives a width of at least 135 even when every cell in the column is
            ' blank.
            intHolder = 1
            For Counter = 0 To MSHFlexGrid1.Rows

                ' Blank or space-only cells measure 0 after trimming, so padding does not widen
                ' the column.
                strHolder = Len(LTrim(RTrim(MSHFlexGrid1.get_TextMatrix(Counter, intCol))))
                If strHolder > intHolder Then
                    intHolder = strHolder
                End If
            Next Counter

            ' For example, a longest entry of 8 characters gives 8 * 135 = 1080 as the new column
            ' width.
            intHolder = intHolder * 135

            MSHFlexGrid1.set_ColWidth(intCol, intHolder)
            Exit Sub
        End If
        ' Ctrl+P, F3 and F4 are consumed here with no further action.
        If eventArgs.keyCode = Keys.P And eventArgs.shift = 2 Then
            Exit Sub
        End If
        If eventArgs.keyCode = Keys.F3 Then
            ' {F3}
            Exit Sub
        End If
        If eventArgs.keyCode = Keys.F4 Then
            ' {F4}
            Exit Sub
        End If
        '- Unfreeze the columns


        If ((eventArgs.keyCode = Keys.Left) Or (eventArgs.keyCode = Keys.Right)) Then
            Dim Holder As Object

            Holder = MSHFlexGrid1.Col

            ' Pressing Left while on column 1 drops the frozen column so column 0 can be reached.
            ' Any other arrow press freezes column 0 again and resets its fixed alignment.
            If eventArgs.keyCode = Keys.Left And Holder = 1 Then
                MSHFlexGrid1.FixedCols = 0
            Else
                MSHFlexGrid1.FixedCols = 1
                MSHFlexGrid1.set_ColAlignmentFixed(0, 1)
            End If

            ' Selection mode is reset to 0 after every arrow move, whatever it was before.
            MSHFlexGrid1.SelectionMode = 0
        End If

    End Sub
    ''' <summary>
    ''' Enter toggles the current column's row-1 cell between red and white, and Space does the same
    ''' with magenta. A cell of any other colour is left unchanged.
    ''' </summary>
    Private Sub MSHFlexGrid1_KeyPressEvent(ByVal eventSender As Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent) Handles MSHFlexGrid1.KeyPressEvent
        On Error Resume Next
        Dim Count, Counter, ColCount, RowCount, mark, mark1
        If eventArgs.keyAscii = 13 Then
            ' {Enter}
            mark = mark + 1
            ColCount = MSHFlexGrid1.Col
            RowCount = MSHFlexGrid1.Row
            Count(mark) = ColCount
            ' Moving Row to 1 makes CellBackColor refer to row 1 of the current column, so the
            ' mark always lands on that row. The grid cursor stays there afterwards.
            MSHFlexGrid1.Row = 1
            If MSHFlexGrid1.CellBackColor.Equals(System.Drawing.Color.Red) Then
                MSHFlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HFFFFFF)
            Else
                ' White is tested by its OLE value, so any colour whose RGB equals &HFFFFFF counts
                ' as unmarked.
                If System.Drawing.ColorTranslator.ToOle(MSHFlexGrid1.CellBackColor) = &HFFFFFF Then MSHFlexGrid1.CellBackColor = System.Drawing.Color.Red
            End If

        ElseIf eventArgs.keyAscii = 32 Then
            ' {Space}
            mark1 = mark1 + 1
            ColCount = MSHFlexGrid1.Col
            RowCount = MSHFlexGrid1.Row
            Counter(mark1) = ColCount
            MSHFlexGrid1.Row = 1
            If MSHFlexGrid1.CellBackColor.Equals(System.Drawing.Color.Magenta) Then
                MSHFlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HFFFFFF)
            Else
                If System.Drawing.ColorTranslator.ToOle(MSHFlexGrid1.CellBackColor) = &HFFFFFF Then MSHFlexGrid1.CellBackColor = System.Drawing.Color.Magenta
            End If

        End If

    End Sub
    ''' <summary>
    ''' LeaveCell works with SelChange to form a moving highlight. SelChange paints a white cell
    ''' lime, and LeaveCell turns lime back to white, so red or magenta cells keep their colour.
    ''' Rows 0 and 1 are never touched.
    ''' </summary>
    Public Sub MSHFlexGrid1_LeaveCell(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.LeaveCell
        On Error Resume Next
        If MSHFlexGrid1.Row > 1 Then
            If MSHFlexGrid1.CellBackColor.Equals(System.Drawing.Color.Lime) Then MSHFlexGrid1.CellBackColor = System.Drawing.Color.White
        End If
    End Sub

    Private Sub MSHFlexGrid1_MouseDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_MouseDownEvent) Handles MSHFlexGrid1.MouseDownEvent
        On Error Resume Next

        ' Only a left-button press on the header row (row 0) starts a drag. The column index is
        ' kept in intDragColumn and also sent as string data.
        If eventArgs.button = 1 And MSHFlexGrid1.MouseRow = 0 Then
            Me.MSHFlexGrid1.AllowDrop = True
            intDragColumn = MSHFlexGrid1.MouseCol
            Me.MSHFlexGrid1.DoDragDrop(intDragColumn.ToString(), DragDropEffects.Scroll Or DragDropEffects.Copy)
        End If
    End Sub

    Private Sub MSHFlexGrid1_SelChange(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.SelChange
        On Error Resume Next
        If MSHFlexGrid1.Row > 1 Then
            If MSHFlexGrid1.CellBackColor.Equals(System.Drawing.Color.White) Then MSHFlexGrid1.CellBackColor = System.Drawing.Color.Lime
        End If
    End Sub
    Public Sub PopupMenuChangeDate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles PopupMenuChangeDate.Click
        On Error Resume Next
    End Sub
    Public Sub PopupMenuCurrentReportPeriod_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles PopupMenuCurrentReportPeriod.Click
        On Error Resume Next
        Dim Flg As Object
        ' Toggles the menu item's check mark on each click.
        If PopupMenuCurrentReportPeriod.Checked = False Then
            Flg = True
            PopupMenuCurrentReportPeriod.Checked = True
        Else
            Flg = False
            PopupMenuCurrentReportPeriod.Checked = False
        End If
    End Sub
    Public Sub PopupMenuOpenNew_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles PopupMenuOpenNew.Click
        On Error Resume Next
        ' A checked item sets NewWinFlag above zero, which sends both report handlers below into
        ' their new-window branch. Unchecking resets the flag to 0.
        If PopupMenuOpenNew.Checked = False Then
            NewWinFlag = NewWinFlag + 1
            PopupMenuOpenNew.Checked = True
        Else
            NewWinFlag = 0
            PopupMenuOpenNew.Checked = False
        End If
    End Sub

    Public Sub PopupMenuUnfreeze_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles PopupMenuUnfreeze.Click
        On Error Resume Next
        MSHFlexGrid1.FixedCols = 0
    End Sub

    ''' <summary>
    ''' Each tick copies the shared dates into both boxes in day-first form, so dates changed by a
    ''' report handler appear on the next tick.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
        On Error Resume Next
        Me.UseDate1.Text = VB6.Format(pms.cdt1, "dd/MM/yyyy")
        Me.UseDate2.Text = VB6.Format(pms.cdt2, "dd/MM/yyyy")
    End Sub

    Private Sub UseDate1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles UseDate1.Enter
        On Error Resume Next
        DateFormatDllClass1_definst.TextSelect(Me.ActiveControl)
    End Sub

    Private Sub UseDate1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles UseDate1.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        On Error Resume Next
        ' Enter is turned into Tab so focus moves on. Other keys pass through, and a zero KeyAscii
        ' is marked as handled.
        If KeyAscii = 13 Then
            System.Windows.Forms.SendKeys.Send("{Tab}")
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub UseDate1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles UseDate1.Leave
        On Error Resume Next
        Dim tempdate As Object
        Dim RsDateFinderDateFrom As Object
        ' A filled box must fall within yearfrom..yearto. Otherwise the handler beeps ten times
        ' and returns focus without accepting the date. A blank box falls back to yearfrom.
        If DateFormatDllClass1_definst.IsMaskDateBlank(UseDate1) = False Then

            Dim tempdate1 As Date
            ' The text is formatted day-first and then converted implicitly to Date for the range
            ' test.
            tempdate1 = VB6.Format(UseDate1.Text, "DD/MM/YYYY")

            If tempdate1 < RsDateFinderDateFrom.Fields("yearfrom").value Or tempdate1 > RsDateFinderDateFrom.Fields("yearto").value Then
                Dim i As Short
                For i = 1 To 10
                    Beep()
                Next i
                UseDate1.Focus()
                Exit Sub
            End If
            tempdate = tempdate1
        Else
            tempdate = RsDateFinderDateFrom.Fields("yearfrom").value

        End If
    End Sub

    Private Sub UseDate2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles UseDate2.Enter
        On Error Resume Next
        DateFormatDllClass1_definst.TextSelect(Me.ActiveControl)
    End Sub

    Private Sub UseDate2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles UseDate2.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        ' Integer division by &H10000 moves the modifier bits down, giving Shift=1, Ctrl=2 and
        ' Alt=4, the same coding as the grid's shift argument.
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        On Error Resume Next
        Dim tempdate As Object
        Dim RsDateFinderDate As Object
        ' Validation runs only on Enter. The same keystroke also reaches UseDate2_KeyPress, which
        ' sends Tab.
        If KeyCode = 13 Then

            If DateFormatDllClass1_definst.IsMaskDateBlank(UseDate2) = False Then

                Dim tempdate1, tempdate2 As Date
                tempdate1 = VB6.Format(UseDate1.Text, "DD/MM/YYYY")

                tempdate2 = VB6.Format(UseDate2.Text, "DD/MM/YYYY")

                ' The order check comes before the range check. For example, a start of 10/04 and
                ' an end of 05/04 make Compare return a negative value, so the error is shown and
                ' focus returns.
                If DateTime.Compare(tempdate2, tempdate1) < 0 Then
                    MsgBox("           !! Error !!          " & vbCr & "End Date is Less Than Start Date")
                    UseDate2.Focus()
                    Exit Sub
                End If

                ' An end date outside the year bounds is replaced by yearto before focus returns,
                ' so the box never keeps an out-of-range value.
                If tempdate2 < RsDateFinderDate.Fields("yearfrom").value Or tempdate2 > RsDateFinderDate.Fields("yearto").value Then
                    Dim i As Short
                    For i = 1 To 10
                        Beep()
                    Next i

                    MsgBox("Range Out From " & vbCr & "Current Fin. Year")
                    UseDate2.Text = VB6.Format(RsDateFinderDate.Fields("yearto").value, "dd/MM/yyyy")

                    UseDate2.Focus()
                    Exit Sub
                End If
                tempdate = tempdate2

            Else

                tempdate = RsDateFinderDate.Fields("yearto").value
            End If
        End If
    End Sub

    Private Sub UseDate2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles UseDate2.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        On Error Resume Next
        If KeyAscii = 13 Then
            System.Windows.Forms.SendKeys.Send("{Tab}")
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub BillWiseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error Resume Next
        Dim Holder, i, J
        Dim tmpDate1, tmpDate2 As Date
        tmpDate1 = pms.cdt1
        tmpDate2 = pms.cdt2
        Dim obj As New PmsEssReportNet.ReportEssNet
        Dim obj1 As New Form11
        Dim obj2 As New Form11
        ' When NewWinFlag is set, the report goes into a new Form11 (obj1 is made an alias of
        ' obj2) and this form is not cleared.
        If Me.NewWinFlag > 0 Then
            obj1 = obj2
            pms.retval2 = obj.ProductWiseSaleReportDetail_Main(obj1, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)

            ' Element "2" of the result is a two-dimensional array, copied cell by cell over its
            ' own bounds. pms.DispRecord must be at least as large in both dimensions.
            Holder = pms.retval2("2")

            For i = LBound(Holder, 1) To UBound(Holder, 1)
                For J = LBound(Holder, 2) To UBound(Holder, 2)
                    pms.DispRecord(i, J) = Holder(i, J)
                Next
            Next

            obj2.MSHFlexGrid1.Focus()
        Else
            'currently displayed
            Call pms.Form11Clear(Nothing)
            ' In the same-window branch, both combo boxes are hidden before the report redraws
            ' this form.
            Me.Combo1.Visible = False
            Me.Combo2.Visible = False

            pms.retval2 = obj.ProductWiseSaleReportDetail_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)

            Holder = pms.retval2("2")
            For i = LBound(Holder, 1) To UBound(Holder, 1)
                For J = LBound(Holder, 2) To UBound(Holder, 2)
                    pms.DispRecord(i, J) = Holder(i, J)
                Next
            Next

            Me.MSHFlexGrid1.Focus()
        End If
        ' Element "1" becomes the new DispStack and also the row index into DispRecord. Column 0
        ' of that row holds a "|PMS|"-separated string whose second field names the column of the
        ' start date, with the end date one column later. For example, "x|PMS|5" takes cdt1 from
        ' column 5 and cdt2 from column 6.
        pms.DispStack = pms.retval2("1")
        Dim index As Integer = CInt(pms.retval2("1"))
        Dim MyArray = Split(pms.DispRecord(index, 0), "|PMS|")
        tmpDate1 = pms.DispRecord(index, MyArray(1))
        tmpDate2 = pms.DispRecord(index, MyArray(1) + 1)
        pms.cdt1 = tmpDate1
        pms.cdt2 = tmpDate2
        ' The display board is refreshed for this form in both branches, even when the report went
        ' to a new window.
        Call JK_SettingDisplayBoard(Me, 0)
    End Sub

    ''' <summary>
    ''' Follows the same two-branch flow as the bill-wise handler, but calls
    ''' AnalysisProductParty_Main to build the report.
    ''' </summary>
    Private Sub PartyWiseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error Resume Next
        Dim Holder, i, J
        Dim tmpDate1, tmpDate2 As Date
        tmpDate1 = pms.cdt1
        tmpDate2 = pms.cdt2
        Dim obj As New PmsEssReportNet.ReportEssNet
        Dim obj1 As New Form11
        Dim obj2 As New Form11
        If Me.NewWinFlag > 0 Then
            obj1 = obj2
            pms.retval2 = obj.AnalysisProductParty_Main(obj1, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)

            Holder = pms.retval2("2")

            For i = LBound(Holder, 1) To UBound(Holder, 1)
                For J = LBound(Holder, 2) To UBound(Holder, 2)
                    pms.DispRecord(i, J) = Holder(i, J)
                Next
            Next

            obj2.MSHFlexGrid1.Focus()
        Else
            'currently displayed
            Call pms.Form11Clear(Nothing)
            Me.Combo1.Visible = False
            Me.Combo2.Visible = False

            pms.retval2 = obj.AnalysisProductParty_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)


            Holder = pms.retval2("2")
            For i = LBound(Holder, 1) To UBound(Holder, 1)
                For J = LBound(Holder, 2) To UBound(Holder, 2)
                    pms.DispRecord(i, J) = Holder(i, J)
                Next
            Next

            Me.MSHFlexGrid1.Focus()
        End If
        ' As in the bill-wise handler, the returned index selects the DispRecord row that supplies
        ' the new cdt1 and cdt2.
        pms.DispStack = pms.retval2("1")
        Dim index As Integer = CInt(pms.retval2("1"))
        Dim MyArray = Split(pms.DispRecord(index, 0), "|PMS|")
        tmpDate1 = pms.DispRecord(index, MyArray(1))
        tmpDate2 = pms.DispRecord(index, MyArray(1) + 1)
        pms.cdt1 = tmpDate1
        pms.cdt2 = tmpDate2
        Call JK_SettingDisplayBoard(Me, 0)

    End Sub

End Class
