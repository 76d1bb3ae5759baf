' Manages the item grid, a date mask box, a popup grid and a date text box on a credit entry form.
' Pressing Enter on or double-clicking a filled row of ListGrid3 copies its columns into the
' editing text boxes, backs out the row's multi-unit and tax entries, and blanks the row except
' for columns 19, 29 and 30. It then subtracts the row's amounts from the running totals and, in
' modify mode, marks column 30 with "D". Other keys typed in the grid build an upper-case search
' string in Label37 for a shared grid-search helper. The date inputs are checked against the
' financial year held in pms.Mytable1000, and every handler uses On Error Resume Next, so a
' failing step is skipped silently.
Partial Friend Class Form12
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Row 0 is the header, so only rows above 0 are handled. A row whose column 0 is empty counts
    ''' as an unused slot and is ignored.
    ''' </summary>
    Private Sub ListGrid3_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ListGrid3.DblClick
        On Error Resume Next
        Dim i As Object
        Dim z As Integer
        z = ListGrid3.Row
        If z > 0 Then
            If ListGrid3.TextMatrix(z, 0) = "" Then Exit Sub
            ' Columns 0 to 24 and 26 to 31 (except 25 and 30) load into the editing controls so
            ' the item can be changed and entered again. Val on columns 5 and 6 turns non-numeric
            ' text into 0, so "12abc" loads as 12.
            Text43.Text = ListGrid3.TextMatrix(z, 0)
            Text44.Text = ListGrid3.TextMatrix(z, 1)
            ' prdFlag is form-level state and now holds the column 1 value of the row being taken
            ' back.
            prdFlag = Text44.Text
            Text13.Text = ListGrid3.TextMatrix(z, 2)
            Text12.Text = ListGrid3.TextMatrix(z, 3)
            Text21.Text = ListGrid3.TextMatrix(z, 4)
            Text3.Text = Val(ListGrid3.TextMatrix(z, 5))
            Text26.Text = Val(ListGrid3.TextMatrix(z, 6))
            Text11.Text = ListGrid3.TextMatrix(z, 7)
            Text10.Text = ListGrid3.TextMatrix(z, 8)
            Text14.Text = ListGrid3.TextMatrix(z, 9)
            txtRpl.Text = ListGrid3.TextMatrix(z, 10)
            Text8.Text = ListGrid3.TextMatrix(z, 11)
            Text9.Text = ListGrid3.TextMatrix(z, 12)
            Text24.Text = ListGrid3.TextMatrix(z, 13)
            Text20.Text = ListGrid3.TextMatrix(z, 14)
            Text50.Text = ListGrid3.TextMatrix(z, 15)
            Text4.Text = ListGrid3.TextMatrix(z, 16)
            Text23.Text = ListGrid3.TextMatrix(z, 17)
            Text52.Text = ListGrid3.TextMatrix(z, 18)
            Text45.Text = ListGrid3.TextMatrix(z, 19)
            Text39.Text = ListGrid3.TextMatrix(z, 20)
            Text40.Text = ListGrid3.TextMatrix(z, 21)

            MaskEdBox1.Text = ListGrid3.TextMatrix(z, 22)
            txtSalesPer.Text = ListGrid3.TextMatrix(z, 23)
            Text57.Text = ListGrid3.TextMatrix(z, 24)
            txtPrdDisc.Text = ListGrid3.TextMatrix(z, 26)
            txtCommon(6).Text = ListGrid3.TextMatrix(z, 27)

            txtCommon(6).Tag = ListGrid3.TextMatrix(z, 28)
            ' The source row number is kept in Text54 alongside the loaded values.
            Text54.Text = z
            txtProdPos.Text = ListGrid3.TextMatrix(z, 29)
            txtOrgRate.Text = ListGrid3.TextMatrix(z, 31)
            '----For Transaction Deletion
            Dim clsMultiUnit As New pmsClsMultiUnit_UC()
            ' Multi-unit entries are backed out only for sector 5 or when multi-unit is enabled.
            ' CLng and CInt on columns 19 and 29 raise an error on empty text, and On Error Resume
            ' Next then skips the whole call.
            If pms.sectorId = 5 Or useMultiUnit = 1 Then
                clsMultiUnit.dmAddUpMultiUnitList(PmsUCMultiUnit1, Text3, dtMUnitcdt, CLng(ListGrid3.TextMatrix(z, 19)), CInt(ListGrid3.TextMatrix(z, 29)), ListGrid3.TextMatrix(z, 2), Val(lblUnitNo.Text), txtStripBoxLocation, False, lblpack.Text, False, Text26.Name, Text21.Name, Text3.Name, Text78)
            End If
            ' Removes the row's tax detail using the product position from column 29, which was
            ' just copied into txtProdPos. The Enter-key path passes the row number z instead.
            mdlTaxDetails.pmsSetTaxDetails_Remove_Account(pmsFrmTaxDetail_CREDIT, CInt(txtProdPos.Text))
            ' Columns 19, 25, 29 and 30 are not blanked here. Column 25 is blanked later by the
            ' loop over all columns.
            ListGrid3.TextMatrix(z, 0) = ""
            ListGrid3.TextMatrix(z, 1) = ""
            ListGrid3.TextMatrix(z, 2) = ""
            ListGrid3.TextMatrix(z, 3) = ""
            ListGrid3.TextMatrix(z, 4) = ""
            ListGrid3.TextMatrix(z, 5) = ""
            ListGrid3.TextMatrix(z, 6) = ""
            ListGrid3.TextMatrix(z, 7) = ""
            ListGrid3.TextMatrix(z, 8) = ""
            ListGrid3.TextMatrix(z, 9) = ""
            ListGrid3.TextMatrix(z, 10) = ""
            ListGrid3.TextMatrix(z, 11) = ""
            ListGrid3.TextMatrix(z, 12) = ""
            ListGrid3.TextMatrix(z, 13) = ""
            ListGrid3.TextMatrix(z, 14) = ""
            ListGrid3.TextMatrix(z, 15) = ""
            ListGrid3.TextMatrix(z, 16) = ""
            ListGrid3.TextMatrix(z, 17) = ""
            ListGrid3.TextMatrix(z, 18) = ""
            ListGrid3.TextMatrix(z, 20) = ""
            ListGrid3.TextMatrix(z, 21) = ""
            ListGrid3.TextMatrix(z, 22) = ""

            ListGrid3.TextMatrix(z, 23) = ""
            ListGrid3.TextMatrix(z, 24) = ""
            ListGrid3.TextMatrix(z, 26) = ""
            ListGrid3.TextMatrix(z, 27) = ""
            ListGrid3.TextMatrix(z, 28) = ""
            ListGrid3.TextMatrix(z, 31) = ""
            ' The totals must be adjusted after the row is loaded, because the amounts come from
            ' the boxes just filled. The count drops by 1; Text5 loses column 11, Text18 loses
            ' column 16 and Text17 loses column 14. Text16 is then Text5 + Text18 - Text17. For
            ' example, with 500-100, 50-10 and 20-5, Text16 becomes 400 + 40 - 15 = 425.
            Text7.Text = Val(Text7.Text.ToString) - 1
            Text5.Text = Val(Text5.Text.ToString) - Val(Text8.Text)
            Text18.Text = Val(Text18.Text.ToString) - Val(Text4.Text)
            Text17.Text = Val(Text17.Text.ToString) - Val(Text20.Text)
            Text16.Text = Val(Text5.Text.ToString) + Val(Text18.Text) - Val(Text17.Text)
            Text3.Focus()

            Dim Count As Integer
            ' Blanks every column except 19, 29 and 30, so the row keeps those three values and
            ' its status column after the take-back.
            For Count = 0 To ListGrid3.Cols - 1
                If Count = 19 Or Count = 29 Or Count = 30 Then Continue For
                ListGrid3.TextMatrix(z, Count) = ""
            Next
            ' In modify mode, a row whose status is blank or "M" becomes "D". Any other status
            ' value is left unchanged.
            If Command2.Text = "&Modify" Then
                If ListGrid3.TextMatrix(z, 30).ToString.Trim = "" _
                    Or ListGrid3.TextMatrix(z, 30).ToString.Trim = "M" Then
                    ListGrid3.TextMatrix(z, 30) = "D"
                End If
            End If
        End If
        ' Runs even when no row was taken back (z = 0), so the quantity summary is always
        ' refreshed after a double-click.
        DM_CREDIT_TotalQtyCalList_Grid(3, lblQtyDesc, ListGrid3)
        i = Nothing
        z = 0
    End Sub

    ''' <summary>
    ''' Highlights the entered cell, skipping the header row. LeaveCell and LostFocus set it back to
    ''' white.
    ''' </summary>
    Private Sub ListGrid3_EnterCell(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ListGrid3.EnterCell
        On Error Resume Next
        If ListGrid3.Row > 0 Then ListGrid3.CellBackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub ListGrid3_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ListGrid3.GotFocus
        On Error Resume Next
        If ListGrid3.Row > 0 Then ListGrid3.CellBackColor = System.Drawing.Color.Lime
    End Sub


    ''' <summary>
    ''' Key code 120 (F9) jumps to Text43, and 27 (Escape) moves focus to Command2.
    ''' </summary>
    Private Sub ListGrid3_KeyDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyDownEvent) Handles ListGrid3.KeyDownEvent
        On Error Resume Next
        If eventArgs.keyCode = 120 Then
            Text43.Focus()
        End If
        If eventArgs.keyCode = 27 Then
            Command2.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Enter (ASCII 13) on a filled row does the same take-back as a double-click. The differences
    ''' are that columns 5 and 6 are copied without Val, the tax detail is removed by row number z,
    ''' and the quantity summary is refreshed only when a row was taken back.
    ''' </summary>
    Private Sub ListGrid3_KeyPressEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent) Handles ListGrid3.KeyPressEvent
        On Error Resume Next
        Dim z, x1, s As Integer
        If eventArgs.keyAscii = 13 Then
            z = ListGrid3.Row
            If z > 0 Then
                If ListGrid3.TextMatrix(z, 0) = "" Then Exit Sub
                Text43.Text = ListGrid3.TextMatrix(z, 0)
                Text44.Text = ListGrid3.TextMatrix(z, 1)
                prdFlag = Text44.Text
                Text13.Text = ListGrid3.TextMatrix(z, 2)
                Text12.Text = ListGrid3.TextMatrix(z, 3)
                Text21.Text = ListGrid3.TextMatrix(z, 4)
                Text3.Text = ListGrid3.TextMatrix(z, 5)
                Text26.Text = ListGrid3.TextMatrix(z, 6)
                Text11.Text = ListGrid3.TextMatrix(z, 7)
                Text10.Text = ListGrid3.TextMatrix(z, 8)
                Text14.Text = ListGrid3.TextMatrix(z, 9)
                txtRpl.Text = ListGrid3.TextMatrix(z, 10)
                Text8.Text = ListGrid3.TextMatrix(z, 11)
                Text9.Text = ListGrid3.TextMatrix(z, 12)
                Text24.Text = ListGrid3.TextMatrix(z, 13)
                Text20.Text = ListGrid3.TextMatrix(z, 14)
                Text50.Text = ListGrid3.TextMatrix(z, 15)
                Text4.Text = ListGrid3.TextMatrix(z, 16)
                Text23.Text = ListGrid3.TextMatrix(z, 17)
                Text52.Text = ListGrid3.TextMatrix(z, 18)
                Text45.Text = ListGrid3.TextMatrix(z, 19)
                Text39.Text = ListGrid3.TextMatrix(z, 20)
                Text40.Text = ListGrid3.TextMatrix(z, 21)
                MaskEdBox1.Text = ListGrid3.TextMatrix(z, 22)
                txtSalesPer.Text = ListGrid3.TextMatrix(z, 23)
                Text57.Text = ListGrid3.TextMatrix(z, 24)
                txtPrdDisc.Text = ListGrid3.TextMatrix(z, 26)
                txtCommon(6).Text = ListGrid3.TextMatrix(z, 27)
                txtCommon(6).Tag = ListGrid3.TextMatrix(z, 28)
                Text54.Text = z
                txtProdPos.Text = ListGrid3.TextMatrix(z, 29)
                txtOrgRate.Text = ListGrid3.TextMatrix(z, 31)
                '----For Transaction Deletion
                Dim clsMultiUnit As New pmsClsMultiUnit_UC()
                If pms.sectorId = 5 Or useMultiUnit = 1 Then
                    clsMultiUnit.dmAddUpMultiUnitList(PmsUCMultiUnit1, Text3, dtMUnitcdt, CLng(ListGrid3.TextMatrix(z, 19)), CInt(ListGrid3.TextMatrix(z, 29)), ListGrid3.TextMatrix(z, 2), Val(lblUnitNo.Text), txtStripBoxLocation, False, lblpack.Text, False, Text26.Name, Text21.Name, Text3.Name, Text78)
                End If
                mdlTaxDetails.pmsSetTaxDetails_Remove_Account(pmsFrmTaxDetail_CREDIT, z)
                ListGrid3.TextMatrix(z, 0) = ""
                ListGrid3.TextMatrix(z, 1) = ""
                ListGrid3.TextMatrix(z, 2) = ""
                ListGrid3.TextMatrix(z, 3) = ""
                ListGrid3.TextMatrix(z, 4) = ""
                ListGrid3.TextMatrix(z, 5) = ""
                ListGrid3.TextMatrix(z, 6) = ""
                ListGrid3.TextMatrix(z, 7) = ""
                ListGrid3.TextMatrix(z, 8) = ""
                ListGrid3.TextMatrix(z, 9) = ""
                ListGrid3.TextMatrix(z, 10) = ""
                ListGrid3.TextMatrix(z, 11) = ""
                ListGrid3.TextMatrix(z, 12) = ""
                ListGrid3.TextMatrix(z, 13) = ""
                ListGrid3.TextMatrix(z, 14) = ""
                ListGrid3.TextMatrix(z, 15) = ""
                ListGrid3.TextMatrix(z, 16) = ""
                ListGrid3.TextMatrix(z, 17) = ""
                ListGrid3.TextMatrix(z, 18) = ""
                ListGrid3.TextMatrix(z, 20) = ""
                ListGrid3.TextMatrix(z, 21) = ""
                ListGrid3.TextMatrix(z, 22) = ""

                ListGrid3.TextMatrix(z, 23) = ""
                ListGrid3.TextMatrix(z, 24) = ""
                ListGrid3.TextMatrix(z, 26) = ""
                ListGrid3.TextMatrix(z, 27) = ""
                ListGrid3.TextMatrix(z, 28) = ""
                ListGrid3.TextMatrix(z, 31) = ""
                Text7.Text = Val(Text7.Text.ToString) - 1
                Text5.Text = Val(Text5.Text.ToString) - Val(Text8.Text)
                Text18.Text = Val(Text18.Text.ToString) - Val(Text4.Text)
                Text17.Text = Val(Text17.Text.ToString) - Val(Text20.Text)
                Text16.Text = Val(Text5.Text.ToString) + Val(Text18.Text) - Val(Text17.Text)
                Text3.Focus()
                Dim Count As Integer
                For Count = 0 To ListGrid3.Cols - 1
                    If Count = 19 Or Count = 29 Or Count = 30 Then Continue For
                    ListGrid3.TextMatrix(z, Count) = ""
                Next
                If Command2.Text = "&Modify" Then
                    If ListGrid3.TextMatrix(z, 30).ToString.Trim = "" _
                        Or ListGrid3.TextMatrix(z, 30).ToString.Trim = "M" Then
                        ListGrid3.TextMatrix(z, 30) = "D"
                    End If
                End If
                DM_CREDIT_TotalQtyCalList_Grid(3, lblQtyDesc, ListGrid3)
            End If
        End If
        ' The keyAscii value is compared with Keys members whose numbers match the ASCII codes for
        ' Enter (13), Tab (9), Escape (27) and Backspace (8). The first three fall into empty
        ' cases, so they never change the search text.
        Select Case eventArgs.keyAscii
            Case System.Windows.Forms.Keys.Return
            Case System.Windows.Forms.Keys.Tab
            Case System.Windows.Forms.Keys.Escape
            Case System.Windows.Forms.Keys.Back
                ' Backspace drops the last character of the trimmed search text and stores the new
                ' length in the shared Common.b. For example, "ABC" gives length 3, Common.b = 2
                ' and Mid("ABC", 1, 2) = "AB".
                x1 = Label37.Text.Trim.Length
                If x1 > 0 Then
                    Common.b = x1 - 1
                    Label37.Text = (Mid(Label37.Text.Trim, 1, Common.b)).ToUpper
                End If
                ' Search text that is only whitespace is reset to an empty string before the grid
                ' is searched.
                If Label37.Text.Trim = "" Then Label37.Text = ""
                s = ListGrid3.Col
                Sk_ModSelection.SK_ResetgridtextMultiColWnd_ListGrid(ListGrid3, Label37, ListGrid3.Col, Label38)
                ' Label37.Tag keeps the text after a Backspace. Typing another character clears
                ' the Tag.
                Label37.Tag = Label37.Text
            Case Else
                ' Any other key appends its character and upper-cases the search text, so matching
                ' is done on upper-case text. The grid is then searched in the current column.
                Label37.Text = Label37.Text & Chr(eventArgs.keyAscii)
                Label37.Text = Label37.Text.ToUpper
                If Label37.Text.Trim = "" Then Label37.Text = ""
                Sk_ModSelection.SK_ResetgridtextMultiColWnd_ListGrid(ListGrid3, Label37, ListGrid3.Col, Label38)
                Label37.Tag = ""
        End Select
        z = 0
        x1 = 0
        s = 0
    End Sub
    Private Sub ListGrid3_LeaveCell(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ListGrid3.LeaveCell
        On Error Resume Next
        If ListGrid3.Row > 0 Then ListGrid3.CellBackColor = System.Drawing.Color.White
    End Sub

    Private Sub ListGrid3_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ListGrid3.LostFocus
        On Error Resume Next
        If ListGrid3.Row > 0 Then ListGrid3.CellBackColor = System.Drawing.Color.White
    End Sub
    ''' <summary>
    ''' Keyb from DateFormatDll sees the key first. PageDown then runs the same code as clicking
    ''' Command1.
    ''' </summary>
    Private Sub MaskEdBox1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MaskEdBox1.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.PageDown Then Command1_Click(Command1, New System.EventArgs())
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            ' Rows > 1 means the grid holds at least one row below the header, so Escape goes to
            ' Command2. With only the header row it goes to Command3.
            If ListGrid3.Rows > 1 Then
                Command2.Focus()
            Else
                Command3.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' KeyF from DateFormatDll processes each typed character of the masked date.
    ''' </summary>
    Private Sub MaskEdBox1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MaskEdBox1.KeyPress
        On Error Resume Next
        Call DateFormatDll.Module1.KeyF(eventArgs)
    End Sub

    ''' <summary>
    ''' The text is first normalised by Sk_MaskDateConversion. A value made only of slashes and
    ''' spaces counts as blank and passes unchecked.
    ''' </summary>
    Private Sub MaskEdBox1_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles MaskEdBox1.Validating
        On Error Resume Next
        Dim MyDate As Date
        MyDate = Nothing

        MaskEdBox1.Text = Sk_MaskDateConversion(MaskEdBox1.Text)

        If MaskEdBox1.Text.Replace("/", "").Trim() <> "" Then

            ' The lower limit is the financial year's yearfrom moved back ten years. An earlier
            ' date shows a message, cancels validation and keeps focus in the box.
            MyDate = Convert.ToDateTime(pms.Mytable1000.Fields("yearfrom").Value).AddYears(-10)
            If (CDate(MaskEdBox1.Text) < MyDate) Then
                MsgBox("Can Be Made Ten Year Behind The FinanCial Only Rinv Date")
                eventArgs.Cancel = True
                MaskEdBox1.Focus()
            End If
        End If
        If MaskEdBox1.Text.Replace("/", "").Trim() <> "" Then
            ' The upper limit is the financial year's yearto unchanged, so any date after the year
            ' end is rejected in the same way.
            MyDate = Convert.ToDateTime(pms.Mytable1000.Fields("yearto").Value).AddYears(0)
            If (CDate(MaskEdBox1.Text) > MyDate) Then
                MsgBox("               PLEASE !!!" & vbCr & "Date In Range Of Financial Year.")
                eventArgs.Cancel = True
                MaskEdBox1.Focus()

            End If
        End If
        eventArgs.Cancel = eventArgs.Cancel
    End Sub

    ''' <summary>
    ''' Escape always hides the popup grid. If Text50 was read-only it is unlocked and focused;
    ''' otherwise focus returns to Text44.
    ''' </summary>
    Private Sub MSHFlexGrid1_KeyDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyDownEvent) Handles MSHFlexGrid1.KeyDownEvent
        On Error Resume Next
        If eventArgs.keyCode = 27 Then
            If Text50.ReadOnly = True Then
                Text50.ReadOnly = False
                Text50.Focus()
                MSHFlexGrid1.Visible = False
            Else
                Text44.Focus()
                MSHFlexGrid1.Visible = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows the date in long form as a tooltip while Text1 parses as a date. Otherwise the tooltip
    ''' is cleared.
    ''' </summary>
    Private Sub Text1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.TextChanged
        On Error Resume Next
        If IsDate(Text1.Text) = True Then
            ToolTip1.SetToolTip(Text1, Format(CDate(Text1.Text), "Long Date"))
        Else
            ToolTip1.SetToolTip(Text1, "")
        End If
    End Sub

    ''' <summary>
    ''' Selects all the text so typing replaces it, and turns the box lime while it has focus.
    ''' </summary>
    Private Sub Text1_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.GotFocus
        On Error Resume Next
        Text1.SelectAll()
        Text1.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyDown
        On Error Resume Next
        ' Up arrow sends Shift+Tab, which moves focus to the previous control in tab order.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then SendKeys.Send("+{Tab}")
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            ' Escape goes to the first data row and first column of the grid when the grid holds
            ' items. With only the header row, focus goes to Text43.
            If ListGrid3.Rows > 1 Then
                ListGrid3.BringToFront()
                ListGrid3.Focus()
                ListGrid3.Row = 1
                ListGrid3.Col = 0
            Else
                If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then Text43.Focus()
            End If

        End If
    End Sub

    ''' <summary>
    ''' KeyF from DateFormatDll processes each typed character of the date.
    ''' </summary>
    Private Sub Text1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text1.KeyPress
        On Error Resume Next
        Call DateFormatDll.Module1.KeyF(eventArgs)
    End Sub


    ''' <summary>
    ''' Shift+F2 opens credit records into the shared recordset pms.mytemp, ordered by the numeric
    ''' value of creditno. The comboascdsc setting chooses ascending or descending order.
    ''' </summary>
    Private Sub Text1_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyUp
        On Error Resume Next
        Dim prevdt, dtt9 As Date
        Dim sql1, sql2, sql3, sql4, sql5 As String
        sql1 = String.Empty
        sql2 = String.Empty
        sql3 = String.Empty
        sql4 = String.Empty
        sql5 = String.Empty
        Dim mytable50, mysetting, mymax As Microsoft.Office.Interop.Access.Dao.Recordset
        If eventArgs.Shift And eventArgs.KeyCode = System.Windows.Forms.Keys.F2 Then
            ' When the user level is 3 or more, all credit records are opened. Otherwise only
            ' records on the date in Text1 are opened, and only if that date equals the latest
            ' creditdate in the table.
            If mytable50.Fields("user").Value >= 3 Then
                If eventArgs.Shift And eventArgs.KeyCode = System.Windows.Forms.Keys.F2 Then
                    If mysetting.Fields("comboascdsc").Value = True Then
                        sql1 = "select credit.* from  credit order by val(creditno) asc"
                        pms.mytemp = pms.Db.OpenRecordset(sql1, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                    Else
                        sql2 = "select credit.* from  credit order by val(creditno) desc"
                        pms.mytemp = pms.Db.OpenRecordset(sql2, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                    End If
                    ' Walks the recordset to the end, which leaves pms.mytemp at EOF.
                    If pms.mytemp.RecordCount > 0 Then
                        pms.mytemp.MoveFirst()
                        Do While pms.mytemp.EOF = False
                            'last invoice
                            pms.mytemp.MoveNext()
                        Loop
                    End If
                End If
            Else
                dtt9 = CDate(Text1.Text)
                sql2 = "select max(creditdate) as dd3 from  credit"
                mymax = pms.Db.OpenRecordset(sql2, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                If mymax.Fields("dd3").Value = dtt9 Then
                    If mysetting.Fields("comboascdsc").Value = True Then
                        ' The date literal is built from the date's text form by taking characters
                        ' 4-5, then 1-2, then 7-10. For a day/month/year text this gives
                        ' month-day-year inside # marks.
                        sql4 = "select credit.* from  credit where (creditdate =" & "#" & Mid(dtt9, 4, 2) & "-" & Mid(dtt9, 1, 2) & "-" & Mid(dtt9, 7, 4) & "#" & ") order by val(creditno) asc"
                        pms.mytemp = pms.Db.OpenRecordset(sql4, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                    Else
                        sql5 = "select credit.* from  credit where (creditdate =" & "#" & Mid(dtt9, 4, 2) & "-" & Mid(dtt9, 1, 2) & "-" & Mid(dtt9, 7, 4) & "#" & ") order by val(creditno) desc"
                        pms.mytemp = pms.Db.OpenRecordset(sql5, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                    End If
                    If pms.mytemp.RecordCount > 0 Then
                        pms.mytemp.MoveFirst()
                        Do While pms.mytemp.EOF = False
                            'last invoice
                            pms.mytemp.MoveNext()
                        Loop
                    End If
                Else
                End If
            End If
        End If
        prevdt = Nothing
        dtt9 = Nothing
        sql1 = Nothing
        sql2 = Nothing
        sql3 = Nothing
        sql4 = Nothing
        sql5 = Nothing
        mytable50 = Nothing
        mysetting = Nothing
        mymax = Nothing
    End Sub

End Class
