' Event handlers for a purchase order entry form: a compare button, party-entry and
' favourites-menu shortcuts, form-wide keys, load and close housekeeping, two removable selection
' lists and four masked date boxes. Load registers the hotkey that FormClosed unregisters under
' the same id, and Load also settles the IncludeToutInOrderSaleTrend setting once. MSHFlexGrid1
' holds the product rows, with row 0 as the header; the compare button and the Escape keys of the
' date boxes act on it. The date boxes share one pattern: Enter selects the text and highlights it
' lime, Leave turns it white, the Enter key expands the date with Sk_Fulldate, and Validating
' keeps focus on text that is not a date. Every handler opens with On Error Resume Next, so a
' failing statement is skipped and the handler carries on.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Data.OleDb
Imports System.Math
Imports PMSWNET.DateFormatDll.Module1
Imports PMSWNET.PmsGeneratePoNet4
Partial Friend Class SK_FrmOrder
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Compare button handler. It refuses to run when the grid has no product rows, or when eMilan
    ''' is in use and some product lacks a UPC code. It then gathers the codes in column 28 of every
    ''' data row.
    ''' </summary>
    Private Sub Command8_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command8.Click
        On Error Resume Next

        Dim i, j, y As Integer
        Dim supp As Integer
        Dim prd As String = String.Empty
        Dim cmp As String = String.Empty
        Dim comp() As String

        ' Row 0 is the fixed header, so a Rows value of 1 or less means no product has been added
        ' yet.
        If MSHFlexGrid1.Rows <= 1 Then
            MsgBox("Nothing for compare." & vbCrLf & "Please add product before compare.")
            Exit Sub
        End If
        ' The UPC check runs only when UseEMilan is set. A True result from dmCheckUpcExist stops
        ' the compare, and the message points the user to the yellow rows.
        If asMdlXML.UseEMilan Then
            If dmCheckUpcExist() = True Then
                MsgBox("Yellow coloured products have no UPC code.", MsgBoxStyle.OkOnly, "Can't Compare.")
                Exit Sub
            End If
        End If

        ' Rows with a blank column 28 are skipped. prd joins the codes with "|". cmp joins entries
        ' of the form code,row,column-4 text: for example, code P1 in row 3 with "10" in column 4
        ' becomes "P1,3,10", and a second code follows after a "|".
        For j = 1 To MSHFlexGrid1.Rows - 1
            If (MSHFlexGrid1.get_TextMatrix(j, 28) <> "") Then
                If (prd <> "") Then
                    prd = prd & "|" & MSHFlexGrid1.get_TextMatrix(j, 28)
                Else
                    prd = MSHFlexGrid1.get_TextMatrix(j, 28)
                End If
                If (cmp <> "") Then
                    cmp = cmp & "|" & MSHFlexGrid1.get_TextMatrix(j, 28) & "," & CStr(j) & "," & MSHFlexGrid1.get_TextMatrix(j, 4)
                Else
                    cmp = MSHFlexGrid1.get_TextMatrix(j, 28) & "," & CStr(j) & "," & MSHFlexGrid1.get_TextMatrix(j, 4)
                End If

            End If

        Next


        Dim supcd() As String
        Dim prdct As String
        Dim ComparedStr As String

        Dim perpiece As String
        Dim prdtcd As String
        Dim rowpos As Integer
        Dim pno As String
        Dim discnt, maxdis As Double
        Dim carry As Short
        Dim x As Integer

        ComparedStr = String.Empty
        comp = Split(ComparedStr, "|")
        prdct = ""
        perpiece = ""
        prdtcd = ""
        pno = ""
        If ComparedStr <> "" Then
            For i = LBound(comp) To UBound(comp)
                supcd = Split(comp(i), ",")
                prdtcd = supcd(0)
                prdct = supcd(1)
                supp = Sk_ModOrder.dmget_partyCode(CStr(prdct))
                If Val(supp) = 0 Then
                    MsgBox("supplier for code: " & prdct & "not found.")
                    Continue For
                End If

                perpiece = supcd(2)
                maxdis = Val(supcd(3))
                discnt = supcd(4)
                rowpos = CInt(supcd(5))
                pno = Sk_ModOrder.dmget_pno(prdtcd)
                MSHFlexGrid1.set_TextMatrix(rowpos, 22, supp)
                MSHFlexGrid1.set_TextMatrix(rowpos, 12, perpiece)
                MSHFlexGrid1.set_TextMatrix(rowpos, 26, pno)
                MSHFlexGrid1.set_TextMatrix(rowpos, 14, discnt)
                MSHFlexGrid1.set_TextMatrix(rowpos, 15, maxdis)
                If MSHFlexGrid1.get_TextMatrix(rowpos, 12).Trim <> "" Then
                    MSHFlexGrid1.Col = 5
                    MSHFlexGrid1.CellPicture = Image1.Image
                    MSHFlexGrid1.CellBackColor = MSHFlexGrid1.BackColorFixed
                    MSHFlexGrid1.set_TextMatrix(rowpos, 23, 0)
                    MSHFlexGrid1.Col = 7
                    MSHFlexGrid1.CellPicture = Image1.Image
                    MSHFlexGrid1.CellBackColor = MSHFlexGrid1.BackColorFixed
                    MSHFlexGrid1.set_TextMatrix(rowpos, 24, 0)

                    MSHFlexGrid1.Col = 9
                    MSHFlexGrid1.CellPicture = Image1.Image
                    MSHFlexGrid1.CellBackColor = MSHFlexGrid1.BackColorFixed
                    MSHFlexGrid1.set_TextMatrix(rowpos, 25, 0)
                    MSHFlexGrid1.Row = rowpos
                    MSHFlexGrid1.Col = 11
                    MSHFlexGrid1.CellPicture = Image2.Image
                    MSHFlexGrid1.CellBackColor = System.Drawing.Color.Red
                End If
            Next

            For y = 1 To MSHFlexGrid1.Rows - 1
                MSHFlexGrid1.Rows = y
                MSHFlexGrid1.Cols = 11
                If ((MSHFlexGrid1.CellPicture.Equals(Image2.Image)) = False) Then
                    For x = 1 To MSHFlexGrid1.Cols - 1
                        MSHFlexGrid1.Col = x
                        MSHFlexGrid1.CellBackColor = System.Drawing.Color.Red
                        If (x = 5 Or x = 7 Or x = 9 Or x = 11) Then
                            MSHFlexGrid1.CellBackColor = MSHFlexGrid1.BackColorFixed
                        End If
                    Next
                    MSHFlexGrid1.set_RowPosition(y, 1)
                Else
                    For x = 1 To MSHFlexGrid1.Cols - 1
                        MSHFlexGrid1.Cols = x
                        MSHFlexGrid1.CellBackColor = System.Drawing.Color.White
                        If (x = 5 Or x = 7 Or x = 9 Or x = 11) Then
                            MSHFlexGrid1.CellBackColor = MSHFlexGrid1.BackColorFixed
                        End If
                    Next

                End If
            Next
        End If
        i = 0
        carry = 0
        prdct = Nothing
        perpiece = Nothing
        prdtcd = Nothing
        discnt = 0
        maxdis = 0
        rowpos = 0
        pno = Nothing
        y = 0
        supcd = Nothing
        comp = Nothing
        x = 0
        supp = 0
        j = 0
        prd = Nothing
        cmp = Nothing
    End Sub

    ''' <summary>
    ''' Right-clicking opens the favourites menu for this form, passing the form title and the name
    ''' of the menu handler that reopens it. Command9 and the form itself do the same.
    ''' </summary>
    Private Sub Command8_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Command8.MouseDown
        On Error Resume Next
        If eventArgs.Button = System.Windows.Forms.MouseButtons.Right Then
            asShowFavouritMenu(Me, "Purchase Order Entry", "mnupurorderform_Click", "MDI")
        End If
    End Sub

    ''' <summary>
    ''' Opens the party-entry form as a child of this form. PartyCre and globalPartyCtr are set
    ''' before the menu handler is called, so they are already in place when that handler runs. The
    ''' group combo and group number 2 are written to Form16 after the handler returns.
    ''' </summary>
    Private Sub Command9_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command9.Click
        On Error Resume Next
        ToChild(Me.Handle.ToInt32, Form16.Handle.ToInt32)
        PartyCre = 1
        globalPartyCtr = Me.Text10
        MDIForm1.mnupartyent_Click(Nothing, New System.EventArgs())
        Form16.Combo2.Text = "COMPANY(Sundry Cre)"
        Form16.TxtgroupNo.Text = 2
    End Sub

    Private Sub Command9_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command9.Enter
        On Error Resume Next
        ' Focus highlight: red while Command9 has focus, lime once focus leaves.
        Command9.BackColor = System.Drawing.Color.Red
    End Sub

    Private Sub Command9_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command9.Leave
        On Error Resume Next
        Command9.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Command9_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Command9.MouseDown
        On Error Resume Next
        If eventArgs.Button = System.Windows.Forms.MouseButtons.Right Then
            asShowFavouritMenu(Me, "Purchase Order Entry", "mnupurorderform_Click", "MDI")
        End If
    End Sub

    ''' <summary>
    ''' Form-level shortcuts. Ctrl+D shows the order history for the selected grid row, and
    ''' SuppressKeyPress stops the D from reaching the focused control. Escape hides the three
    ''' pop-up frames. Alt+R or Alt+F3 runs the Command3 click handler.
    ''' </summary>
    Private Sub SK_FrmOrder_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        On Error Resume Next
        ' When user press Ctrl+D key
        If eventArgs.Control And eventArgs.KeyCode = Keys.D Then
            dmShowPreviousPurchaseOrderHistoryForSelectedGridRow()
            eventArgs.SuppressKeyPress = True
        Else
            If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
                framePrvOrd.Visible = False
                asFrameF2.Visible = False

                Frame9.Visible = False
            End If
            If eventArgs.Alt = True And (eventArgs.KeyCode = Keys.R Or eventArgs.KeyCode = Keys.F3) Then
                Command3_Click(Command3, New System.EventArgs())
            Else

            End If
        End If
    End Sub

    ''' <summary>
    ''' Passes the ASCII code of every key pressed on the form, together with Check1, to
    ''' RejectValidate before the key reaches its control.
    ''' </summary>
    Private Sub SK_FrmOrder_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        On Error Resume Next
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Sk_Mod_Req_Globalfunction.RejectValidate(KeyAscii, Check1)
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub

    ''' <summary>
    ''' Registers the hotkey with modifier 2 and key code 68, the Ctrl+D combination that KeyDown
    ''' also handles, and resizes the form. It then reads the IncludeToutInOrderSaleTrend parameter.
    ''' </summary>
    Private Sub SK_FrmOrder_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        RegisterHotKey(Me.Handle, HOTKEY_PREVIOUS_ORDER_HISTORY, 2, 68)
        asResizeForm(Me, False, 0, 0)
        Dim drParameter() As DataRow
        drParameter = GetParameter2DataTable("fieldname1='IncludeToutInOrderSaleTrend'", False, 0, True)
        If drParameter.Length > 0 Then
            includeToutInSaleTrend = Val(drParameter(0).Item("FieldValue1").ToString)
        End If
        ' When the setting is still 0, the code decides it from whether transferout has any rows.
        ' An empty table gives 1 and a non-empty table gives 2. The result goes to both the field
        ' and InTernalPara, so the count runs only while the stored value is 0.
        If includeToutInSaleTrend = 0 Then
            Dim dtCheckTransferOut As New DataTable
            Dim strSql As String = String.Empty
            Dim cmd As OleDbCommand
            strSql = "select count(*) as cnt from transferout"
            Dim da As New OleDbDataAdapter(strSql, ADOStrcnn)
            da.Fill(dtCheckTransferOut)
            ' count(*) returns a single row. The Rows.Count test only keeps the code from indexing
            ' an empty result.
            If dtCheckTransferOut.Rows.Count > 0 Then
                If Val(dtCheckTransferOut.Rows(0).Item("cnt").ToString) = 0 Then
                    strSql = "update InTernalPara set FieldValue1=1 where FieldName1='IncludeToutInOrderSaleTrend'"
                    includeToutInSaleTrend = 1
                Else
                    strSql = "update InTernalPara set FieldValue1=2 where FieldName1='IncludeToutInOrderSaleTrend'"
                    includeToutInSaleTrend = 2
                End If
                ' The update runs on its own connection, built from ADOStrcnn4. That connection is
                ' opened and closed around this one statement.
                Dim scn As New OleDbConnection(ADOStrcnn4)
                scn.Open()
                cmd = New OleDbCommand(strSql, scn)
                cmd.ExecuteNonQuery()
                scn.Close()
            End If
        End If
    End Sub

    Private Sub SK_FrmOrder_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        On Error Resume Next
        If eventArgs.Button = System.Windows.Forms.MouseButtons.Right Then
            asShowFavouritMenu(Me, "Purchase Order Entry", "mnupurorderform_Click", "MDI")
        End If
    End Sub

    ''' <summary>
    ''' Releases the Ctrl+D hotkey under the id used in Load, runs SK_CheckMultiIntSno on the
    ''' companyorder Sno and Pcode values, and closes the special-selection form. The drill-down
    ''' state is handled after that.
    ''' </summary>
    Private Sub SK_FrmOrder_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        On Error Resume Next

        UnregisterHotKey(Me.Handle, HOTKEY_PREVIOUS_ORDER_HISTORY)
        Sk_Mod_Req_Globalfunction.SK_CheckMultiIntSno(Text1, Text5, "Sno", "Pcode", "companyorder", G_Con, "")
        SK_FrmOrdSplSelection.Close()
        ' In drill-down mode, a modified upload stack is uploaded and its flag cleared. Otherwise
        ' the display stack is popped by one and the form stored at the new top is brought forward
        ' maximised. For example, DispStack 3 becomes 2 and DispRecord(2, 1) is shown. Both paths
        ' set chkvar.
        If drildownvar Then
            If upstackmodify = True Then
                checkUpLoadStack = UpLoadStack()
                upstackmodify = False
                chkvar = True
            Else
                If drildownvar = True Then
                    DispStack = DispStack - 1
                    Dim frmbck As System.Windows.Forms.Form = DispRecord(DispStack, 1)
                    frmbck.BringToFront()
                    frmbck.WindowState = System.Windows.Forms.FormWindowState.Maximized
                    chkvar = True
                End If
            End If
        End If


    End Sub

    Private Sub lblPrdName_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lblPrdName.Click
        On Error Resume Next
        ' lblPrdName is a control array; only the label at index 2 closes the previous-order
        ' frame.
        Dim Index As Integer = lblPrdName.GetIndex(eventSender)
        If Index = 2 Then framePrvOrd.Visible = False
        Index = Nothing
    End Sub

    Private Sub List1_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles List1.DoubleClick
        On Error Resume Next
        ' A double-click removes the selected component-list entry, keeping Text10 and Text11 in
        ' step, and then clears the order-level selection.
        Sk_ModOrder.SK_RemoveOrderCompListItem(List1, Text10, Text11)
        Sk_ModOrder.SK_ClearOrderLevelSelection(Me)
    End Sub
    Private Sub List1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles List1.Enter
        On Error Resume Next
        List1.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub List1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles List1.KeyPress
        On Error Resume Next
        ' Any key pressed in List1 removes the selected entry, exactly as a double-click does.
        Sk_ModOrder.SK_RemoveOrderCompListItem(List1, Text10, Text11)
        Sk_ModOrder.SK_ClearOrderLevelSelection(Me)
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    Private Sub List1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles List1.Leave
        On Error Resume Next
        ' On Leave, List1 gets back its own OLE colour value rather than the white used by the
        ' other controls.
        List1.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
    End Sub
    Private Sub ListOrderLevel_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ListOrderLevel.DoubleClick
        On Error Resume Next
        ' Removes the selected order-level entry and keeps TextOrderLevel and TextOrderLevelNo in
        ' step. Unlike List1, it leaves the rest of the selection alone.
        Sk_ModOrder.SK_RemoveOrderLevelListItem(ListOrderLevel, TextOrderLevel, TextOrderLevelNo)
    End Sub
    Private Sub ListOrderLevel_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ListOrderLevel.Enter
        On Error Resume Next
        ListOrderLevel.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub ListOrderLevel_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles ListOrderLevel.KeyPress
        On Error Resume Next
        ' Any key pressed here removes the selected entry, as a double-click does.
        Sk_ModOrder.SK_RemoveOrderLevelListItem(ListOrderLevel, TextOrderLevel, TextOrderLevelNo)
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    Private Sub ListOrderLevel_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ListOrderLevel.Leave
        On Error Resume Next
        ListOrderLevel.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub Check11_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Check11.KeyPress
        On Error Resume Next
        ' Only the Enter key (ASCII 13) is passed to KeyF; other keys go through unchanged.
        If Asc(eventArgs.KeyChar) = 13 Then
            KeyF(eventArgs)
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub

    Private Sub MaskEdBox1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox1.Enter

        On Error Resume Next
        MaskEdBox1.SelectAll()
        MaskEdBox1.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub MaskEdBox1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MaskEdBox1.KeyDown
        On Error Resume Next
        ' Keyb handles the navigation keys for the date box.
        Keyb(eventArgs)
    End Sub

    Private Sub MaskEdBox1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MaskEdBox1.KeyPress
        On Error Resume Next
        ' Sk_Fulldate expands the typed date on Enter before KeyF is called, and KeyF then
        ' receives every key.
        If Asc(eventArgs.KeyChar) = 13 Then
            Sk_Fulldate(MaskEdBox1)
        End If
        KeyF(eventArgs)
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub

    Private Sub MaskEdBox1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox1.Leave
        On Error Resume Next
        MaskEdBox1.BackColor = System.Drawing.Color.White
    End Sub

    ''' <summary>
    ''' Text that is neither a date nor a blank mask cancels validation, so focus stays in the box.
    ''' A blank mask is accepted as it stands. A valid date is passed to DateCheck, which cancels on
    ''' a result of 1, and the text is then rewritten by DateFormat even when validation was
    ''' cancelled.
    ''' </summary>
    Private Sub MaskEdBox1_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles MaskEdBox1.Validating
        On Error Resume Next
        Dim Flag As Integer
        If IsDate(MaskEdBox1.Text) = False Then
            If IsMaskDateBlank(MaskEdBox1) = False Then
                eventArgs.Cancel = True
            End If
            GoTo EventExitSub
        End If
        Flag = DateCheck(MaskEdBox1)
        If Flag = 1 Then
            eventArgs.Cancel = True
        End If
        MaskEdBox1.Text = DateFormat(MaskEdBox1)
EventExitSub:
        eventArgs.Cancel = eventArgs.Cancel
        Flag = Nothing
    End Sub

    Private Sub MaskEdBox2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox2.Enter
        On Error Resume Next
        MaskEdBox2.SelectAll()
        Dim isBlank As Boolean
        ' A blank second date takes the date from MaskEdBox1 as its default. It is copied before
        ' the highlight is applied.
        isBlank = IsMaskDateBlank(MaskEdBox2)
        If isBlank Then
            MaskEdBox2.Text = MaskEdBox1.Text
        End If
        MaskEdBox2.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub MaskEdBox2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MaskEdBox2.KeyDown
        On Error Resume Next
        ' Keyb runs first. With product rows in the grid, Escape sets the grid's Rows to 1,
        ' colours the current cell and moves focus to the grid. With no product rows, focus goes
        ' to Text7.
        Keyb(eventArgs)
        If eventArgs.KeyCode = Keys.Escape Then
            If MSHFlexGrid1.Rows > 1 Then
                MSHFlexGrid1.Rows = 1
                MSHFlexGrid1.get_Cols(1)
                MSHFlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
                MSHFlexGrid1.Focus()
            Else
                Text7.Focus()
            End If
        End If
    End Sub

    Private Sub MaskEdBox2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MaskEdBox2.KeyPress
        On Error Resume Next
        ' The same Enter and KeyF handling as MaskEdBox1.
        If Asc(eventArgs.KeyChar) = 13 Then
            Sk_Fulldate(MaskEdBox2)
        End If
        KeyF(eventArgs)
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub

    Private Sub MaskEdBox2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox2.Leave
        On Error Resume Next
        MaskEdBox2.BackColor = System.Drawing.Color.White
    End Sub

    ''' <summary>
    ''' The same rules as MaskEdBox1's Validating: a blank mask passes, other non-date text is kept,
    ''' DateCheck returning 1 cancels, and the date is reformatted.
    ''' </summary>
    Private Sub MaskEdBox2_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles MaskEdBox2.Validating
        On Error Resume Next
        Dim Flag As Integer
        If IsDate(MaskEdBox2.Text) = False Then
            If IsMaskDateBlank(MaskEdBox2) = False Then
                eventArgs.Cancel = True
            End If
            GoTo EventExitSub
        End If
        Flag = DateCheck(MaskEdBox2)
        If Flag = 1 Then
            eventArgs.Cancel = True
        End If
        MaskEdBox2.Text = DateFormat(MaskEdBox2)
EventExitSub:
        eventArgs.Cancel = eventArgs.Cancel
        Flag = Nothing
    End Sub

    Private Sub MaskEdBox3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox3.Enter
        On Error Resume Next
        MaskEdBox3.SelectAll()
        MaskEdBox3.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub MaskEdBox3_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MaskEdBox3.KeyDown
        On Error Resume Next
        ' Escape behaves as in MaskEdBox2: it acts on the grid when product rows exist and moves
        ' focus to Text7 otherwise.
        Keyb(eventArgs)
        If eventArgs.KeyCode = Keys.Escape Then
            If MSHFlexGrid1.Rows > 1 Then
                MSHFlexGrid1.Rows = 1
                MSHFlexGrid1.get_Cols(1)
                MSHFlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
                MSHFlexGrid1.Focus()
            Else
                Text7.Focus()
            End If
        End If
    End Sub

    Private Sub MaskEdBox3_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MaskEdBox3.KeyPress
        On Error Resume Next
        ' The same Enter and KeyF handling as the other date boxes.
        If Asc(eventArgs.KeyChar) = 13 Then
            Sk_Fulldate(MaskEdBox3)
        End If
        KeyF(eventArgs)
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub

    Private Sub MaskEdBox3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox3.Leave
        On Error Resume Next
        MaskEdBox3.BackColor = System.Drawing.Color.White
    End Sub

    ''' <summary>
    ''' The From date has one extra rule: it may not be later than the serial date in MaskEdBox1. A
    ''' From date one day after the serial date shows the message, cancels, moves focus to
    ''' MSHFlexGrid3 and skips both DateCheck and the reformatting.
    ''' </summary>
    Private Sub MaskEdBox3_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles MaskEdBox3.Validating
        On Error Resume Next
        Dim Flag As Integer
        If IsDate(MaskEdBox3.Text) = False Then
            If IsMaskDateBlank(MaskEdBox3) = False Then
                eventArgs.Cancel = True
            End If
            GoTo EventExitSub
        End If
        If CDate(MaskEdBox3.Text) > CDate(MaskEdBox1.Text) Then
            MsgBox("From Date Cannot be Greater than Serial Date ???", MsgBoxStyle.Information)
            eventArgs.Cancel = True
            MSHFlexGrid3.Focus()
            GoTo EventExitSub
        End If
        Flag = DateCheck(MaskEdBox3)
        If Flag = 1 Then
            eventArgs.Cancel = True
        End If
        MaskEdBox3.Text = DateFormat(MaskEdBox3)
EventExitSub:
        eventArgs.Cancel = eventArgs.Cancel
        Flag = Nothing
    End Sub

    Private Sub MaskEdBox4_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox4.Enter
        On Error Resume Next
        MaskEdBox4.SelectAll()
        MaskEdBox4.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub MaskEdBox4_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MaskEdBox4.KeyDown
        On Error Resume Next
        ' Escape acts on the grid as in the other date boxes, except that this box sets Cols to 1
        ' rather than reading it.
        Keyb(eventArgs)
        If eventArgs.KeyCode = Keys.Escape Then
            If MSHFlexGrid1.Rows > 1 Then
                MSHFlexGrid1.Rows = 1
                MSHFlexGrid1.Cols = 1
                MSHFlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
                MSHFlexGrid1.Focus()
            Else
                Text7.Focus()
            End If
        End If
        ' Ctrl+F5 works only while chkBySale is visible. It loads the salesman's bills for the
        ' From–To period into the grid. txtSPNo is read with Val, so text that is not numeric
        ' gives salesman 0.
        If eventArgs.Control And eventArgs.KeyCode = Keys.F5 Then
            If chkBySale.Visible Then
                Dim strsql As String = String.Empty
                Dim spno As Integer
                spno = Val(txtSPNo.Text)
                ' Both dates are checked first, and an invalid one ends the handler before any
                ' fetch.
                If IsDate(MaskEdBox3.Text) = False Then
                    MessageBox.Show("Please Enter Valid From Date.")
                    Return
                End If
                If IsDate(MaskEdBox4.Text) = False Then
                    MessageBox.Show("Please Enter Valid To Date.")
                    Return
                End If
                ' The dates are passed as dd/MM/yyyy text, so the callee always gets them
                ' day-first whatever the regional format. The invoice label it fills is then
                ' copied into Text7.
                Sk_ModOrder.DM_GetSalesmanBillsForPeriod_Ord(Me, lblinvno, spno, Format(CDate(MaskEdBox3.Text), "dd/MM/yyyy"), Format(CDate(MaskEdBox4.Text), "dd/MM/yyyy"), MSHFlexGrid1, 1, True)
                Text7.Text = lblinvno.Text
            End If
        End If
    End Sub
End Class
