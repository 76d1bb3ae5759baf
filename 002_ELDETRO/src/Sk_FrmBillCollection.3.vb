' Event handlers for a bill collection form that switches between two grid modes and keeps its
' header fields and bill grid in step. Option1 sets the date-wise grid layout and loads bills.
' Option2 sets the party-wise layout. Grid events send the current column to one of two cursor
' helpers, which share the Text20, Picture3 and MaskEdBox3 overlay controls. Text1 holds a serial
' number in the BillAdjustment table and is checked and reserved through shared helpers. Lookups
' in Text11, Text12 and Text15 fill Text13, Text14 and Text15, and in Option1 mode a change to any
' of these reloads the bills, so each handler depends on these chained TextChanged events.
Imports DateFormatDll

Partial Class Sk_FrmBillCollection
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	''' <summary>
	''' In Option2 mode, columns 0 to 4 get the party-wise cursor overlay, and any column above 0
	''' clears Check7. For example, entering column 3 does both, while column 0 only positions the
	''' overlay. In the other mode, only columns 5 to 11 get the date-wise overlay.
	''' </summary>
	Private Sub MSHFlexGrid1_EnterCell(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.EnterCell
        ' With Resume Next, a failing helper call is skipped and the rest of the handler still
        ' runs; every handler here uses this pattern.
        On Error Resume Next
        If Option2.Checked = True Then
            If MSHFlexGrid1.Col < 5 Then
                Call SK_SetcursorPartyWiseColl(MSHFlexGrid1, Text20, Picture3)
            End If
            If MSHFlexGrid1.Col > 0 Then
                Check7.CheckState = System.Windows.Forms.CheckState.Unchecked
            End If
        Else
            ' This is an inclusive range of 5 to 11. Column 4 or 12 fails one comparison, so the
            ' date-wise overlay is not positioned for it.
            If MSHFlexGrid1.Col > 4 And MSHFlexGrid1.Col < 12 Then
                Call SK_SetcursorDateWiseColl(MSHFlexGrid1, Text20, Picture3, MaskEdBox3)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Runs when focus enters the grid. In date-wise mode it can load bills on first entry, then
    ''' positions the overlay just as EnterCell does.
    ''' </summary>
    Private Sub MSHFlexGrid1_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.Enter
        On Error Resume Next

        If Option2.Checked = True Then
            If MSHFlexGrid1.Col < 5 Then
                Call SK_SetcursorPartyWiseColl(MSHFlexGrid1, Text20, Picture3)
            End If
        Else
            ' Val of an empty or "0" code is 0, so this loads every bill only when neither an
            ' account (Text13) nor a head quarter (Text14) is chosen, Command3 reads "&Accept" and
            ' Check5 is still unchecked. Setting Check5 afterwards stops later grid entries from
            ' loading again.
            If Val(Text13.Text) = 0 And Val(Text14.Text) = 0 And Command3.Text = "&Accept" And Check5.CheckState = System.Windows.Forms.CheckState.Unchecked Then
                Call Sk_GetBillsForCurrentColl(Me)
                Check5.CheckState = System.Windows.Forms.CheckState.Checked
            End If
            If MSHFlexGrid1.Col > 4 And MSHFlexGrid1.Col < 12 Then
                Call SK_SetcursorDateWiseColl(MSHFlexGrid1, Text20, Picture3, MaskEdBox3)
            End If
        End If
        ' Tab stops on the header fields are turned back on whenever they were off. Option1_Enter
        ' and Text11_Enter repeat the same five lines, so change all three together.
        If Text1.TabStop = False Then Text1.TabStop = True
        If MaskEdBox1.TabStop = False Then MaskEdBox1.TabStop = True
        If Text2.TabStop = False Then Text2.TabStop = True
        If Text3.TabStop = False Then Text3.TabStop = True
        If Text4.TabStop = False Then Text4.TabStop = True

    End Sub

    ''' <summary>
    ''' Shift = 2 matches Ctrl alone. Ctrl+Shift gives 3 and does not match. Either Ctrl+D or F11
    ''' inserts bills, but only in Option1 mode with Command3 reading "&amp;Modify".
    ''' </summary>
    Private Sub MSHFlexGrid1_KeyDownEvent(ByVal eventSender As Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyDownEvent) Handles MSHFlexGrid1.KeyDownEvent
        On Error Resume Next

        If (eventArgs.shift = 2 And eventArgs.keyCode = System.Windows.Forms.Keys.D And Option1.Checked = True And Command3.Text = "&Modify") Or (eventArgs.keyCode = System.Windows.Forms.Keys.F11 And Option1.Checked = True And Command3.Text = "&Modify") Then
            Call Sk_InsertBillsForCurrentColl(Me)
        End If
        ' Escape leaves the grid for Command3 whatever the mode.
        If eventArgs.keyCode = System.Windows.Forms.Keys.Escape Then Command3.Focus()

    End Sub

    Private Sub MSHFlexGrid1_MouseMoveEvent(ByVal eventSender As Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_MouseMoveEvent) Handles MSHFlexGrid1.MouseMoveEvent
        On Error Resume Next

    End Sub

    ''' <summary>
    ''' Scrolling repeats the EnterCell logic so the overlay follows the current cell after the grid
    ''' moves.
    ''' </summary>
    Private Sub MSHFlexGrid1_Scroll(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.Scroll
        On Error Resume Next

        If Option2.Checked = True Then
            If MSHFlexGrid1.Col < 5 Then
                Call SK_SetcursorPartyWiseColl(MSHFlexGrid1, Text20, Picture3)
            End If
            If MSHFlexGrid1.Col > 0 Then
                Check7.CheckState = System.Windows.Forms.CheckState.Unchecked
            End If
        Else
            If MSHFlexGrid1.Col > 4 And MSHFlexGrid1.Col < 12 Then
                Call SK_SetcursorDateWiseColl(MSHFlexGrid1, Text20, Picture3, MaskEdBox3)
            End If
        End If

    End Sub

    ''' <summary>
    ''' CheckedChanged fires for both the option being cleared and the one being set, so the
    ''' eventSender.Checked test keeps only the newly checked one. The grid is resized to the
    ''' date-wise layout before bills load, so the rows fill the new columns.
    ''' </summary>
    Private Sub Option1_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Option1.CheckedChanged
        On Error Resume Next

        ' eventSender is typed Object, so .Checked is resolved late bound at run time.
        If eventSender.Checked Then
            If Option1.Checked Then
                Call Sk_ResizeDateWiseBillCollectionGrid(Me)

                Call Sk_GetBillsForCurrentColl(Me)

            End If
        End If

    End Sub

    ''' <summary>
    ''' Entering the option hides the grid overlay and clears Check7, so no cell editor stays
    ''' visible outside the grid.
    ''' </summary>
    Private Sub Option1_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Option1.Enter
        On Error Resume Next
        If Text1.TabStop = False Then Text1.TabStop = True
        If MaskEdBox1.TabStop = False Then MaskEdBox1.TabStop = True
        If Text2.TabStop = False Then Text2.TabStop = True
        If Text3.TabStop = False Then Text3.TabStop = True
        If Text4.TabStop = False Then Text4.TabStop = True

        Text20.Visible = False
        Picture3.Visible = False
        Check7.CheckState = System.Windows.Forms.CheckState.Unchecked

    End Sub

    Private Sub Option1_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Option1.KeyDown
        On Error Resume Next

        ' Escape on either option button returns focus to the account field Text11.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            Text11.Focus()
        End If

    End Sub

    Private Sub Option1_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Option1.KeyPress
        On Error Resume Next

        ' Enter (code 13) moves on to MaskEdBox2.
        If Asc(eventArgs.KeyChar) = 13 Then
            MaskEdBox2.Focus()
        End If
        ' KeyChar goes through Asc and Chr, which map by the system ANSI code page. Ordinary ASCII
        ' keys come through unchanged.
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))

    End Sub

    ''' <summary>
    ''' Unlike Option1, choosing party-wise mode only changes the grid layout and loads no bills
    ''' here.
    ''' </summary>
    Private Sub Option2_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Option2.CheckedChanged
        On Error Resume Next

        If eventSender.Checked Then
            If Option2.Checked Then
                Call Sk_ResizePartyWiseBillCollectionGrid(Me)
            End If
        End If

    End Sub

    Private Sub Option2_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Option2.Enter
        On Error Resume Next

        Text20.Visible = False
        Picture3.Visible = False
        Check7.CheckState = System.Windows.Forms.CheckState.Unchecked

    End Sub

    Private Sub Option2_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Option2.KeyDown
        On Error Resume Next

        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            Text11.Focus()
        End If

    End Sub

    Private Sub Option2_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Option2.KeyPress
        On Error Resume Next

        If Asc(eventArgs.KeyChar) = 13 Then
            MaskEdBox2.Focus()
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))

    End Sub

    ''' <summary>
    ''' Runs on every change to the serial number. Unless Command3 reads "&amp;Modify", JK_RejectAll
    ''' is called first with Text7, the table name and this form's handle as a string, which is the
    ''' same handle string the SK_PrevMultiStrSnoDAOAll calls pass. The number is then checked and
    ''' saved against the Sno and Sdate columns, and the collection for it is loaded.
    ''' </summary>
    Private Sub Text1_TextChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text1.TextChanged
        On Error Resume Next

        If Command3.Text <> "&Modify" Then
            Call pmsessgballBillCollection.JK_RejectAll(Text7.Text, "BillAdjustment", CStr(Me.Handle.ToInt32), 1, Nothing)
        End If
        Call SK_CheckMultiIntSno(Text1, Text7, "Sno", "Sdate", "BillAdjustment", G_Con, "")
        Call SK_SavemultiIntSno(Text1, "Sno", "BillAdjustment", G_Con, "")

        Call Sk_GetOldBillColl(Me)
    End Sub

    ''' <summary>
    ''' Text1 is shown in lime while it has focus, and Text1_Leave sets it back to white.
    ''' </summary>
    Private Sub Text1_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text1.Enter
        On Error Resume Next

        Text1.SelectAll()
        Text1.BackColor = System.Drawing.Color.Lime
        Text20.Visible = False
        Picture3.Visible = False
        Check7.CheckState = System.Windows.Forms.CheckState.Unchecked

    End Sub

    Private Sub Text1_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyDown
        On Error Resume Next

        ' Escape runs the same checks as Validating: the number must be creatable and must save.
        ' Otherwise a message names P_Cl, or the handler simply stops. If Check2 is set, the old
        ' collection is reloaded once and Check2 is cleared before focus goes to Text2.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            If Sk_MultiIntNoCreatable(Text1, "Sno", "Sdate", "BillAdjustment", G_Con, P_Cl, "", "") = False Then
                MsgBox("Please Try Other No !!!" & Chr(13) & "No Reserved By " & P_Cl & " ?", MsgBoxStyle.Information)
                Text1.Focus()
                Exit Sub
            End If
            If SK_SavemultiIntSno(Text1, "Sno", "BillAdjustment", G_Con, "") = False Then Exit Sub

            If Check2.CheckState = System.Windows.Forms.CheckState.Checked Then
                Call Sk_GetOldBillColl(Me)
                Check2.CheckState = System.Windows.Forms.CheckState.Unchecked
            End If
            Text2.Focus()
        End If

        ' Insert stamps today's date as dd/MM/yyyy. MaskEdBox4 always gets it; MaskEdBox1 gets it
        ' only in Modify mode, since the single-line If covers just that one assignment.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Insert Then
            If Command3.Text = "&Modify" Then MaskEdBox1.Text = Format(Today, "dd/MM/yyyy")
            MaskEdBox4.Text = Format(Today, "dd/MM/yyyy")
        End If

    End Sub

    Private Sub Text1_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text1.KeyPress
        On Error Resume Next

        ' KeyF runs first, then SK_SerialNoValidate gets the key code and Check2, the flag that
        ' Escape and Validating later test and clear. KeyValidate's result then replaces the key.
        Call KeyF(eventArgs)
        Call SK_SerialNoValidate(Asc(eventArgs.KeyChar), Check2)
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))

    End Sub

    Private Sub Text1_KeyUp(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyUp
        On Error Resume Next

        Dim SqlStr As String = String.Empty
        Dim mFormat As String = String.Empty
        Dim mStyles As String = String.Empty
        Dim cSqlstr As String = String.Empty
        ' This is called on every key release with the raw key code, before any F2 handling.
        pmsessgballBillCollection.SK_PrevMultiStrSnoDAOAll(Me, eventArgs.KeyCode, Text1, "", "Sno", "", "BillAdjustment", Db, Me.MaskEdBox1.Text, "Sdate", 0, 0, 0, Text7.Text, 0, "", CStr(Me.Handle.ToInt32()), False)

        If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 Then
            ' The headings, widths and the third list each have eleven entries, one per SELECT
            ' column in order. For example, the seventh entry is "TOTAL AMT", width 1500 and code
            ' 7, matching Format(Sum(Total)). The eighth, "NO OF BILLS", is the only other column
            ' with code 7.
            mFormat = "S.NO,DATE,SALESMAN,HEAD QTR,COLLECTED BY,BILL SERIES,TOTAL AMT,NO OF BILLS,CASH ACCOUNT,CHEQUE ACCOUNT,DIS ACCOUNT"
            mStyles = "1000,1000,3000,2000,3000,1500,1500,1500,3000,3000,3000"
            cSqlstr = "1,1,1,1,1,1,7,7,1,1,1"
            ' The comboascdsc parameter chooses ascending order by Sdate then Sno when True, and
            ' descending otherwise. The two queries differ only in their ORDER BY.
            If GetParameterDataTable("comboascdsc", False, 0) = True Then
                ' Rows are grouped per serial number and date together with the joined names, so
                ' Total is summed and rows counted per collection. Party is joined five times
                ' under aliases for the salesman, cash, cheque, discount and collected-by names,
                ' and district gives the head quarter.
                SqlStr = "SELECT BillAdjustment.Sno, Format(BillAdjustment.Sdate,'dd/mm/yy') AS Expr1, party.pname, district.districtname, party_4.pname, BillAdjustment.Billseries, Format(Sum(BillAdjustment.Total),'0.00') AS Total, Count(BillAdjustment.Sdate) AS CountOfSdate, party_1.pname, party_2.pname, party_3.pname FROM (((((BillAdjustment LEFT JOIN party ON BillAdjustment.Salespersonno = party.pcode) LEFT JOIN district ON BillAdjustment.districtno = district.districtno) LEFT JOIN party AS party_1 ON BillAdjustment.CashAccount = party_1.pcode) LEFT JOIN party AS party_2 ON BillAdjustment.ChequeAccount = party_2.pcode) LEFT JOIN party AS party_3 ON BillAdjustment.DisAccount = party_3.pcode) LEFT JOIN party AS party_4 ON BillAdjustment.Collectedby = party_4.pcode GROUP BY BillAdjustment.Sno, party.pname, district.districtname, " _
                & "party_4.pname, BillAdjustment.Billseries, party_1.pname, party_2.pname, party_3.pname, BillAdjustment.Sdate ORDER BY BillAdjustment.Sdate asc , BillAdjustment.Sno asc"
            Else
                SqlStr = "SELECT BillAdjustment.Sno, Format(BillAdjustment.Sdate,'dd/mm/yy') AS Expr1, party.pname, district.districtname, party_4.pname, BillAdjustment.Billseries, Format(Sum(BillAdjustment.Total),'0.00') AS Total, Count(BillAdjustment.Sdate) AS CountOfSdate, party_1.pname, party_2.pname, party_3.pname FROM (((((BillAdjustment LEFT JOIN party ON BillAdjustment.Salespersonno = party.pcode) LEFT JOIN district ON BillAdjustment.districtno = district.districtno) LEFT JOIN party AS party_1 ON BillAdjustment.CashAccount = party_1.pcode) LEFT JOIN party AS party_2 ON BillAdjustment.ChequeAccount = party_2.pcode) LEFT JOIN party AS party_3 ON BillAdjustment.DisAccount = party_3.pcode) LEFT JOIN party AS party_4 ON BillAdjustment.Collectedby = party_4.pcode GROUP BY BillAdjustment.Sno, party.pname, district.districtname, " _
                & "party_4.pname, BillAdjustment.Billseries, party_1.pname, party_2.pname, party_3.pname, BillAdjustment.Sdate ORDER BY BillAdjustment.Sdate DESC , BillAdjustment.Sno DESC"
            End If
            ' Text1 is passed as both the source and the target of the list window, so the chosen
            ' Sno is written back into Text1.
            Call Sk_MultiColSelectionWindow(Text1, SqlStr, G_Con, Text1, mFormat, mStyles, cSqlstr, 1, 0, Nothing, "LIST OF BILL ADJUSTMENT", 1, 1, "", 0, Nothing, "", "", 0, "", 0, 1, False, "MS Sans Serif;10;0;0;0;1", "")
        End If

        ' A second call with F2 runs after the list window, so the number now in Text1 goes
        ' through the same routine as in the first call.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 Then
            pmsessgballBillCollection.SK_PrevMultiStrSnoDAOAll(Me, eventArgs.KeyCode, Text1, "", "Sno", "", "BillAdjustment", Db, Me.MaskEdBox1.Text, "Sdate", 0, 0, 0, Text7.Text, 0, "", CStr(Me.Handle.ToInt32()), False)
        End If


        SqlStr = Nothing
        mFormat = Nothing
        mStyles = Nothing
        cSqlstr = Nothing

    End Sub

    Private Sub Text1_Leave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text1.Leave
        On Error Resume Next

        Text1.BackColor = System.Drawing.Color.White

    End Sub

    ''' <summary>
    ''' A blank number skips every check. A failed check sets Cancel, which keeps focus in Text1
    ''' until a usable number is entered.
    ''' </summary>
    Private Sub Text1_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text1.Validating
        On Error Resume Next

        If Text1.Text.Trim = "" Then Exit Sub

        If Sk_MultiIntNoCreatable(Text1, "Sno", "Sdate", "BillAdjustment", G_Con, P_Cl, "", "") = False Then
            MsgBox("Please Try Other No !!!" & Chr(13) & "No Reserved By " & P_Cl & " ?", MsgBoxStyle.Information)
            eventArgs.Cancel = True
            Exit Sub
        End If
        If SK_SavemultiIntSno(Text1, "Sno", "BillAdjustment", G_Con, "") = False Then
            eventArgs.Cancel = True
            Exit Sub
        Else
            If Check2.CheckState = System.Windows.Forms.CheckState.Checked Then
                Call Sk_GetOldBillColl(Me)
                Check2.CheckState = System.Windows.Forms.CheckState.Unchecked
            End If
        End If

        ' Key code 0 is passed here, because Validating has no key of its own.
        Call pmsessgballBillCollection.SK_PrevMultiStrSnoDAOAll(Me, 0, Text1, "", "Sno", "", "BillAdjustment", Db, Me.MaskEdBox1.Text, "Sdate", 0, 0, 0, Text7.Text, 0, "", CStr(Me.Handle.ToInt32()), False)

    End Sub

    Private Sub Text11_TextChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text11.TextChanged
        On Error Resume Next

        ' Clearing the account name resets its code Text13 to "0". If the code changes,
        ' Text13_TextChanged reloads the bills in date-wise mode. If it was already "0", no change
        ' event fires.
        If Text11.Text.Trim = "" Then
            Text13.Text = "0"
        End If

    End Sub

    Private Sub Text11_DoubleClick(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text11.DoubleClick
        On Error Resume Next
        Dim SqlStr As String = String.Empty

        ' The list shows Party names filtered on accounttype 30 and StaffPerson 2 or 0, sorted by
        ' name. Text12 is passed as the control that follows the selection.
        SqlStr = "Select Pname As B From Party Where accounttype = (30) And (StaffPerson=2 Or StaffPerson=0) Order By Pname"
        Call Sk_Selectionwindow(Text11, SqlStr, "ACCOUNT LIST", G_Con, Text12, 0)
        ' The chosen name is then resolved through the Party Pname and Pcode columns into Text13.
        Call SK_Strvalidate(Text11, Text13, "Pcode", "Pname", "Party", G_Con, "")

        SqlStr = Nothing

    End Sub

    Private Sub Text11_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text11.Enter
        On Error Resume Next

        Text11.SelectAll()
        Text20.Visible = False
        Picture3.Visible = False
        Check7.CheckState = System.Windows.Forms.CheckState.Unchecked
        If Text1.TabStop = False Then Text1.TabStop = True
        If MaskEdBox1.TabStop = False Then MaskEdBox1.TabStop = True
        If Text2.TabStop = False Then Text2.TabStop = True
        If Text3.TabStop = False Then Text3.TabStop = True
        If Text4.TabStop = False Then Text4.TabStop = True

    End Sub

    Private Sub Text11_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text11.KeyDown
        On Error Resume Next

        ' Keyb runs before the Escape and shortcut checks.
        Call Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            ' Escape goes to the grid when Command3 reads "&Modify", and to Command5 otherwise.
            If Command3.Text = "&Modify" Then
                MSHFlexGrid1.Focus()
            Else
                Command5.Focus()
            End If
        End If
        ' This uses eventArgs.Control, so any modifier set that includes Ctrl works here, unlike
        ' the grid's exact Shift = 2 test.
        If (eventArgs.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.D And Option1.Checked = True And Command3.Text = "&Modify") Or (eventArgs.KeyCode = System.Windows.Forms.Keys.F11 And Option1.Checked = True And Command3.Text = "&Modify") Then
            Call Sk_InsertBillsForCurrentColl(Me)
        End If

    End Sub

    Private Sub Text11_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text11.KeyPress
        On Error Resume Next
        Dim SqlStr As String = String.Empty

        ' Lower-case letters 97 to 122 are raised to upper case. For example, "b" (98) becomes
        ' "B".
        If (Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122) Then
            eventArgs.KeyChar = eventArgs.KeyChar.ToString.ToUpper
        End If
        If Asc(eventArgs.KeyChar) = 13 Then
            ' On Enter, an empty or unresolved account opens the list and resolves the name again.
            ' Only a name that resolves passes Enter on to KeyF.
            If Text11.Text.Trim = "" Or SK_Strvalidate(Text11, Text13, "Pcode", "Pname", "Party", G_Con, "") = False Then
                SqlStr = "Select Pname As B From Party Where accounttype = (30) And (StaffPerson=2 Or StaffPerson=0) Order By Pname"
                Call Sk_Selectionwindow(Text11, SqlStr, "ACCOUNT LIST", G_Con, Text12, 0)
                Call SK_Strvalidate(Text11, Text13, "Pcode", "Pname", "Party", G_Con, "")
            Else
                Call KeyF(eventArgs)
            End If
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))

        SqlStr = Nothing

    End Sub

    Private Sub Text11_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text11.Validating
        On Error Resume Next

        ' The account must resolve to a Party code before focus can leave.
        If SK_Strvalidate(Text11, Text13, "Pcode", "Pname", "Party", G_Con, "") = False Then
            eventArgs.Cancel = True
            Exit Sub
        End If

    End Sub

    Private Sub Text12_TextChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text12.TextChanged
        On Error Resume Next

        ' Clearing the head quarter name resets its code Text14 to "0", which can trigger a reload
        ' through Text14_TextChanged.
        If Text12.Text.Trim = "" Then
            Text14.Text = "0"
        End If

    End Sub

    Private Sub Text12_DoubleClick(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text12.DoubleClick
        On Error Resume Next
        Dim SqlStr As String = String.Empty

        SqlStr = "Select districtname As B From district Order By districtname"
        Call Sk_Selectionwindow(Text12, SqlStr, "HEAD QTR. LIST", G_Con, Text15, 0)
        Call SK_Strvalidate(Text12, Text14, "districtno", "districtname", "district", G_Con, "")

        SqlStr = Nothing

    End Sub

    Private Sub Text12_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text12.Enter
        On Error Resume Next

        Text12.SelectAll()
        Text20.Visible = False
        Picture3.Visible = False
        Check7.CheckState = System.Windows.Forms.CheckState.Unchecked

    End Sub

    ''' <summary>
    ''' Keyb runs first; Escape then sends focus to the grid in both modes.
    ''' </summary>
    Private Sub Text12_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text12.KeyDown
        On Error Resume Next

        Call Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            MSHFlexGrid1.Focus()
        End If

    End Sub

    Private Sub Text12_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text12.KeyPress
        On Error Resume Next
        Dim SqlStr As String = String.Empty

        If (Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122) Then
            eventArgs.KeyChar = eventArgs.KeyChar.ToString.ToUpper
        End If
        If Asc(eventArgs.KeyChar) = 13 Then
            ' The list opens when both the account and the head quarter are blank, or when Text12
            ' does not resolve. For example, with an account chosen and Text12 blank, the result
            ' depends only on SK_Strvalidate.
            If (Text11.Text.Trim = "" And Text12.Text.Trim = "") Or SK_Strvalidate(Text12, Text14, "districtno", "districtname", "district", G_Con, "") = False Then
                SqlStr = "Select districtname As B From district Order By districtname"
                Call Sk_Selectionwindow(Text12, SqlStr, "HEAD QTR. LIST", G_Con, Text15, 0)
                Call SK_Strvalidate(Text12, Text14, "districtno", "districtname", "district", G_Con, "")
            Else
                Call KeyF(eventArgs)
            End If
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))

        SqlStr = Nothing

    End Sub

    ''' <summary>
    ''' The head quarter must resolve to a district number before focus can leave.
    ''' </summary>
    Private Sub Text12_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text12.Validating
        On Error Resume Next

        If SK_Strvalidate(Text12, Text14, "districtno", "districtname", "district", G_Con, "") = False Then
            eventArgs.Cancel = True
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' In date-wise mode a change to the account code, head quarter code or series text reloads the
    ''' grid. Setting one field can therefore reload bills several times in a row.
    ''' </summary>
    Private Sub Text13_TextChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text13.TextChanged
        On Error Resume Next

        If Option1.Checked = True Then
            Call Sk_GetBillsForCurrentColl(Me)
        End If

    End Sub

    Private Sub Text14_TextChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text14.TextChanged
        On Error Resume Next

        If Option1.Checked = True Then
            Call Sk_GetBillsForCurrentColl(Me)
        End If

    End Sub

    Private Sub Text15_TextChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text15.TextChanged
        On Error Resume Next

        If Option1.Checked = True Then
            Call Sk_GetBillsForCurrentColl(Me)
        End If

    End Sub

    ''' <summary>
    ''' Unlike the other lookups, the chosen series name is not turned into a code. The text itself
    ''' changes, and Text15_TextChanged reloads the bills.
    ''' </summary>
    Private Sub Text15_DoubleClick(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text15.DoubleClick
        On Error Resume Next
        Dim SqlStr As String = String.Empty

        SqlStr = "Select SeriesName As B From BillSeries Order By SeriesName"
        Call Sk_Selectionwindow(Text15, SqlStr, "BILL SERIES", G_Con, Text16, 0)

        SqlStr = Nothing

    End Sub

#End Region
End Class
