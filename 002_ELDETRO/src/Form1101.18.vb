' Handles keys, focus and validation for the invoice-number box of a transfer-out invoice form,
' and for a group of numeric entry boxes on the same form. The invoice-number box drives the
' workflow: F2 opens a picker of existing transferout rows, Insert resets the date, party and
' payment fields, and every key release is passed to a series-number helper that reads the
' transferout table. On leave and validation the number is checked for duplicates and reserved
' under this computer's name, then either replaced by a freshly generated number or used to reload
' the stored invoice for editing. The other boxes turn lime while focused and white on leave, send
' Up and Enter keys to the DateFormatDll helper module, and reformat non-negative numbers. Each
' handler runs under On Error Resume Next, so a failing statement is skipped and the steps after
' it still run.
Partial Friend Class Form1101
    Inherits System.Windows.Forms.Form

	''' <summary>
	''' Runs on every key release in the invoice box, not only F2 and Insert: the series-number
	''' call, the Command18 update and asLockTOUT_Reg at the end run for any key, with KeyCode
	''' passed on so the helper can decide what the key means.
	''' </summary>
	Public Sub Text5_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text5.KeyUp
		On Error Resume Next
        Dim asRecName As Object
        Dim asquery, asfld, aswdt, asalign As String
        Dim aslastRecName As String
		Dim KeyCode As Short = eventArgs.KeyCode
		' Integer division by &H10000 moves the modifier flags of KeyData into the low bits, so
		' Shift gives 1, Control 2 and Alt 4, and Ctrl+Shift gives 3.
		Dim Shift As Short = eventArgs.KeyData \ &H10000

		If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 Then
            ' The nine captions, nine widths and nine alignment codes match the nine columns the
            ' SELECT returns by position, so a column added to the query needs an entry in all
            ' three lists.
            asfld = "INVNO,DATE,TIME,PARTY NAME,SALESMAN,GROSS,NO. OF ITEMS,INV TYPE,PHONE"
            aswdt = "1500,1150,1150,3000,2500,1500,1500,1500,1500"
            asalign = "1,1,1,1,1,7,7,1,1"
            ' A value of 1 makes Mid(invno, 1) take the whole invoice number, which Val turns into
            ' a number so "10" sorts after "9" instead of between "1" and "2"; the same value is
            ' also passed to the picker.
            aslastRecName = CStr(1)

            ' The comboascdsc parameter selects oldest-first order when true and newest-first when
            ' false; the visibility of the series combo then picks the second sort key, which is
            ' the numeric invoice number without series or CSNO with series.
            If GetParameterDataTable("comboascdsc", False, 0) = True Then
                If cmbSeriesName.Visible = False Then
                    ' Party is joined twice: the inner join on pcode drops invoices whose customer
                    ' code has no party row, and the left join on Salespersonno keeps invoices
                    ' with no salesperson, giving a blank name. The phone column falls back to the
                    ' party's phone when the invoice phone is null or empty, and an invoice type
                    ' of 1 shows CASH while any other value shows CREDIT.
                    asquery = "SELECT transferout.invno, Format(transferout.invdate,'dd/MM/yyyy'), Format(transferout.invtime,'HH:MM:SS AM/PM'), party.pname As Party,Party_1.Pname As Salesman, Format(transferout.gross,'########0.00'), transferout.noitem, iif(transferout.invoicetype=1,'CASH','CREDIT'),IIF(TRANSFEROUT.PHONE1 IS NULL OR TRANSFEROUT.PHONE1='',PARTY.PHONE1,TRANSFEROUT.PHONE1) FROM (transferout INNER JOIN party ON transferout.pcode = party.pcode) Left Join Party As Party_1 on transferout.Salespersonno = Party_1.Pcode " &
                              "Order By invdate asc, val(mid(invno," & LTrim(Str(aslastRecName)) & ")) asc"
                Else
                    asquery = "SELECT transferout.invno, Format(transferout.invdate,'dd/MM/yyyy'), Format(transferout.invtime,'HH:MM:SS AM/PM'), party.pname As Party,Party_1.Pname As Salesman, Format(transferout.gross,'########0.00'), transferout.noitem, iif(transferout.invoicetype=1,'CASH','CREDIT'),IIF(TRANSFEROUT.PHONE1 IS NULL OR TRANSFEROUT.PHONE1='',PARTY.PHONE1,TRANSFEROUT.PHONE1) FROM (transferout INNER JOIN party ON transferout.pcode = party.pcode) Left Join Party As Party_1 on transferout.Salespersonno = Party_1.Pcode " &
                              "Order By invdate asc, CSNO asc"
                End If
            Else
                If cmbSeriesName.Visible = False Then
                    asquery = "SELECT transferout.invno, Format(transferout.invdate,'dd/MM/yyyy'), Format(transferout.invtime,'HH:MM:SS AM/PM'), party.pname As Party,Party_1.Pname As Salesman, Format(transferout.gross,'########0.00'), transferout.noitem, iif(transferout.invoicetype=1,'CASH','CREDIT'),IIF(TRANSFEROUT.PHONE1 IS NULL OR TRANSFEROUT.PHONE1='',PARTY.PHONE1,TRANSFEROUT.PHONE1) FROM (transferout INNER JOIN party ON transferout.pcode = party.pcode) Left Join Party As Party_1 on transferout.Salespersonno = Party_1.Pcode " &
                              "Order By invdate desc,val(mid(invno," & LTrim(Str(aslastRecName)) & ")) desc"
                Else
                    asquery = "SELECT transferout.invno, Format(transferout.invdate,'dd/MM/yyyy'), Format(transferout.invtime,'HH:MM:SS AM/PM'), party.pname As Party,Party_1.Pname As Salesman, Format(transferout.gross,'########0.00'), transferout.noitem, iif(transferout.invoicetype=1,'CASH','CREDIT'),IIF(TRANSFEROUT.PHONE1 IS NULL OR TRANSFEROUT.PHONE1='',PARTY.PHONE1,TRANSFEROUT.PHONE1) FROM (transferout INNER JOIN party ON transferout.pcode = party.pcode) Left Join Party As Party_1 on transferout.Salespersonno = Party_1.Pcode " &
                              "Order By invdate desc,CSNO desc"
                End If
            End If

            ' Opens the multi-column picker with the query and the column layout above, and hands
            ' over the invoice box and the date box Text6 together with the connection.
            asRecName = Sk_MultiColSelectionWindow((Text5), asquery, pms.G_Con, Text6, asfld, aswdt, asalign, 0, 0, Nothing, "T. SALE INVOICE SELECTION", 1, 1, "", 0, Nothing, "", LTrim(Str(aslastRecName)), 0, "", -1, 1, False, "MS Sans Serif;10;0;0;0;1", "")
            ' Tries to reserve the number now in Text5 on the invno column of transferout, tagged
            ' with this window's handle; on False the message names p_cl as the holder, and focus
            ' returns to the invoice box.
            If Sk_MultiStrNoCreatableDAO(Text5, "Invno", "", "transferout", pms.Db, p_cl, "", CStr(Me.Handle.ToInt32())) = False Then
                MsgBox("Please Try Other Reg No !!!" + Chr(13) + "Reg No Reserved By " & p_cl & " ???", MsgBoxStyle.Information)
                Text5.Focus()
            End If
        End If

        ' The mask is removed before the box is blanked and then put back before today's date is
        ' written; dd/MM/yyyy gives eight digits, one for each # slot of the ##/##/#### pattern.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Insert Then
            Text6.Mask = ""
            Text6.Text = ""
            Text6.Mask = "##/##/####"
            Text6.Text = Format(Today, "dd/MM/yyyy")
            TextParty.Text = ""
            Combo25.Text = ""

            ' A true defaultcashcredit parameter preselects Cash and a false one Credit for the
            ' new entry.
            If GetParameterDataTable("defaultcashcredit", False, 0) = True Then
                Combo9.Text = "Cash"
            Else
                Combo9.Text = "Credit"
            End If
        End If


        ' With a series, the series name is passed twice with the flag True; without one, empty
        ' names are passed with False. Both calls key on invno in transferout, using the date in
        ' Text6 against the invdate column, the value of Text78 and the window handle.
        If cmbSeriesName.Visible = True Then
            pmsessgballTransferout.SK_PrevMultiStrSnoDAOAll(Me, KeyCode, Text5, (cmbSeriesName.Text), "Invno", "", "transferout", pms.Db, (Text6.Text), "Invdate", 0, 0, 0, (Text78.Text), 0, (cmbSeriesName.Text), CStr(Me.Handle.ToInt32()), True)
        Else
            pmsessgballTransferout.SK_PrevMultiStrSnoDAOAll(Me, KeyCode, Text5, "", "Invno", "", "transferout", pms.Db, (Text6.Text), "Invdate", 0, 0, 0, (Text78.Text), 0, "", CStr(Me.Handle.ToInt32()), False)
        End If

        ' Command18 follows the enabled state of Command2 after each key.
        If Command2.Enabled = True Then
            Command18.Enabled = True
        Else
            Command18.Enabled = False
        End If

        asLockTOUT_Reg(Me)
        asRecName = Nothing
        asquery = Nothing
        aslastRecName = Nothing
        asfld = Nothing
        aswdt = Nothing
        asalign = Nothing
    End Sub
    ''' <summary>
    ''' Only on leave: if a product name from the master is pending, focus jumps to TextPrd and the
    ''' duplicate checks are skipped. In Accept mode the number is checked twice, first by an index
    ''' seek and then by a query.
    ''' </summary>
    Private Sub Text5_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text5.Leave
        On Error Resume Next
        Dim aspsql As String = String.Empty

        Text5.BackColor = System.Drawing.Color.White
        If NewProductNameFromMasterCalling <> "" Then
            TextPrd.Focus()
            Exit Sub
        End If
        If Command2.Text = "&Accept" Then
            pms.Mytable1101.Index = "sale1"
            ' Seek with "=" on the sale1 index compares the trimmed number; NoMatch being False
            ' means a row with that number already exists.
            pms.Mytable1101.Seek("=", LTrim(RTrim(Text5.Text)))
            If pms.Mytable1101.NoMatch = False Then
                MsgBox("Rec. No. Already Exist ")
                Text5.Focus()
            End If
        End If
        If Command2.Text = "&Accept" Then
            ' The invoice number is bound to pInvNo as a value rather than pasted into the SQL, so
            ' characters such as a quote in Text5 are not read as part of the statement.
            aspsql = "PARAMETERS pInvNo Text ( 255 ); select transferout.* from transferout where invno = pInvNo"
            Dim qdInvNo As Microsoft.Office.Interop.Access.Dao.QueryDef = pms.Db.CreateQueryDef("", aspsql)
            qdInvNo.Parameters("pInvNo").Value = Text5.Text
            Dim rsInvNo As Microsoft.Office.Interop.Access.Dao.Recordset
            rsInvNo = qdInvNo.OpenRecordset(Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            ' For a DAO dynaset RecordCount is above zero as soon as any row exists, so no
            ' MoveLast is needed just to detect a duplicate.
            If rsInvNo.RecordCount > 0 Then
                MsgBox("Rec. No. Already Exist ")
                Text5.Focus()
            End If
            rsInvNo = Nothing
            qdInvNo = Nothing
        End If
        aspsql = Nothing
    End Sub
    ''' <summary>
    ''' Checks run in a fixed order and each failure exits at once: empty input clicks Command3
    ''' without cancelling, then the form of the number is tested, then the number is reserved, and
    ''' last the stored invoice is saved or reloaded. Setting Cancel keeps focus in the invoice box.
    ''' </summary>
    Private Sub Text5_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text5.Validating
        On Error Resume Next
        Dim aspsql As String = String.Empty

        If Text5.Text.Trim = "" Then
            Command3.PerformClick()
            Exit Sub
        End If
        ' The text is known to be non-empty here, so taking the first character cannot fail; for
        ' example "012" yields "0", and the input is cancelled and selected so it can be retyped.
        aspsql = Text5.Text.Trim.Substring(0, 1)
        If aspsql = "0" Then
            eventArgs.Cancel = True
            Text5.SelectAll()
            Exit Sub
        End If
        If Text5.Text.Trim = "0" Then
            MessageBox.Show("Invalid Inv No. Zero (0) Can Not Accept.")
            eventArgs.Cancel = True
            Exit Sub
        End If
        ' Without a series only numeric numbers pass, so "A12" is rejected; with a series, mixed
        ' text is allowed and KeyValidateSale checks it against the chosen series, where any
        ' result above zero cancels.
        If cmbSeriesName.Visible = False Then
            If IsNumeric(Text5.Text.Trim) = False And Text5.Text.Trim <> "" Then
                MessageBox.Show("Invalid Inv No.")
                eventArgs.Cancel = True
                Exit Sub
            End If
        End If
        If Text5.Text.Trim.Length > 0 Then
            If cmbSeriesName.Visible = True Then
                If KeyValidateSale(cmbSeriesName.Text, Text5.Text) > 0 Then
                    eventArgs.Cancel = True
                    Exit Sub
                End If
            End If
        Else
            MsgBox("Sorry! Invoice No Is Required!" + Chr(13) + "Please Press Insert Button To Get The Invoice No!", vbCritical + vbOKOnly, "Invalid Inv No")
            Text5.Focus()
            eventArgs.Cancel = True
            Exit Sub
        End If

        ' The reservation call receives this computer's upper-case name in p_cl, and the message
        ' that follows shows p_cl as the holder.
        p_cl = My.Computer.Name.ToUpper

        If Sk_MultiStrNoCreatableDAO(Text5, "invno", "", "transferout", pms.Db, p_cl, "", CStr(Me.Handle.ToInt32())) = False Then

            MsgBox("Please Try Other Reg No !!!" + Chr(13) + "Reg No Reserved By " & p_cl & " ???", MsgBoxStyle.Information)
            eventArgs.Cancel = True
            ' In Accept mode a new number is generated instead: Main first sets up the helper with
            ' the connection strings and login details, then JK_NewMultiSeriesNo_All writes the
            ' number into Text5. Cancel stays True, so focus remains on the box holding the new
            ' number.
            If (Command2.Text).ToUpper = "&ACCEPT" Then

                ' Without a series numbering runs on invno with the flag False; with one it runs
                ' on csno within the series with the flag True, and it is skipped when the series
                ' name is blank.
                If cmbSeriesName.Visible = False Then
                    pmsessgballTransferout.Main(ADOStrcnn, ADOStrcnn3, LoginOperator, asLoginDate, asLoginTime, RunFromNode, NOMISSINGINVONCLIENT)
                    pmsessgballTransferout.JK_NewMultiSeriesNo_All((Text5), "", Text6.Text, (Text78.Text), "transferout", "invno", "invdate", False, 0, CStr(Me.Handle.ToInt32()), 0)
                Else
                    asSeriesName = (cmbSeriesName).Text
                    If Trim(asSeriesName) <> "" Then
                        pmsessgballTransferout.Main(ADOStrcnn, ADOStrcnn3, LoginOperator, asLoginDate, asLoginTime, RunFromNode, NOMISSINGINVONCLIENT)
                        pmsessgballTransferout.JK_NewMultiSeriesNo_All((Text5), asSeriesName, Text6.Text, (Text78.Text), "transferout", "csno", "invdate", True, 0, CStr(Me.Handle.ToInt32()), 0)
                    End If
                End If

            Else
                ' When not accepting, the tag is set and the handler exits, so the reload block
                ' below does not run in this same pass.
                Text5.Tag = "1"
                Exit Sub
            End If

        Else
            ' After a successful reservation, a failed save clears the form, the frmToutF5 form
            ' and the shared control set, in that order, then reads the invoice in Text5 back for
            ' editing, with focus kept on the box.
            If SK_SavemultiStrSnoDAO(Text5, "invno", "transferout", pms.Db, CStr(Me.Handle.ToInt32())) = False Then
                eventArgs.Cancel = True
                TransferOutClear(Me)
                Rk_ReturnClear(frmToutF5)
                Transferout_ToutControlClear(pmsFrmTransferoutObjectControls)
                TransferOutEditRead(Me, Text5.Text, pmsFrmOtherInfoTout, pmsFrmTransferoutObjectControls, frmToutF5)
            End If
        End If
        ' Tag is an Object, so it is tested for Nothing before the string comparison. It is not
        ' reset here, so once set to "1" every later validation that reaches this point clears and
        ' reloads the invoice again.
        If Text5.Tag IsNot Nothing Then
            If Text5.Tag = "1" Then
                TransferOutClear(Me)
                Rk_ReturnClear(frmToutF5)
                Transferout_ToutControlClear(pmsFrmTransferoutObjectControls)

                TransferOutEditRead(Me, Text5.Text, pmsFrmOtherInfoTout, pmsFrmTransferoutObjectControls, frmToutF5)
            End If
        End If
        eventArgs.Cancel = eventArgs.Cancel
    End Sub
    ''' <summary>
    ''' Text51 to Text56 share one pattern: lime while focused, white after leaving.
    ''' </summary>
    Private Sub Text51_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text51.Enter
        On Error Resume Next
        Text51.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text51_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text51.KeyDown
        On Error Resume Next
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then
            ' The Up key is handed to the shared Keyb helper; Text52 instead moves focus straight
            ' to Text31.
            DateFormatDll.Module1.Keyb(eventArgs)
        End If
    End Sub
    Private Sub Text51_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text51.KeyPress
        On Error Resume Next
        ' Character 13 is the Enter key, which goes to the shared KeyF helper.
        If Asc(eventArgs.KeyChar) = 13 Then
            DateFormatDll.Module1.KeyF(eventArgs)
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    Private Sub Text51_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text51.Leave
        On Error Resume Next
        Text51.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text52_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text52.Enter
        On Error Resume Next
        DateFormatDll.Module1.TextSelect(Text52)
        Text52.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text52_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text52.KeyDown
        On Error Resume Next
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then
            Text31.Focus()
        End If
    End Sub
    Private Sub Text52_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text52.Leave
        On Error Resume Next
        Text52.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text53_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text53.Enter
        On Error Resume Next
        DateFormatDll.Module1.TextSelect(Text53)
        Text53.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text53_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text53.KeyDown
        On Error Resume Next
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then
            DateFormatDll.Module1.Keyb(eventArgs)
        End If
    End Sub
    Private Sub Text53_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text53.Leave
        On Error Resume Next
        Text53.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text53_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text53.MouseMove
        On Error Resume Next
        Dim astooltiptext As String = String.Empty
        ' The tooltip is rebuilt on every mouse move, so it follows the current product; for
        ' example, a TextPrd value of Soap shows "Current stock of product :-(Soap)."
        If TextPrd.Text <> "" Then
            astooltiptext = "Current stock of product :-(" & TextPrd.Text & ")."
        Else
            astooltiptext = "Current stock of product."
        End If
        ToolTip1.SetToolTip(Text53, (astooltiptext))
        astooltiptext = Nothing
    End Sub
    Private Sub Text54_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text54.TextChanged
        On Error Resume Next
        ' The profit display is recalculated on every change, including the change made when
        ' Validating reformats the number.
        ToutHotInformationProfit(Me)
    End Sub
    Private Sub Text54_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text54.Enter
        On Error Resume Next
        DateFormatDll.Module1.TextSelect(Text54)
        Text54.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text54_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text54.KeyDown
        On Error Resume Next
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then
            DateFormatDll.Module1.Keyb(eventArgs)
        End If
    End Sub
    Private Sub Text54_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text54.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) = 13 Then
            DateFormatDll.Module1.KeyF(eventArgs)
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    Private Sub Text54_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text54.Leave
        On Error Resume Next
        Text54.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text54_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text54.Validating
        On Error Resume Next
        ' Cancel is copied into a local and every exit goes through EventExitSub, so it is written
        ' back to the event in one place.
        Dim Cancel As Boolean = eventArgs.Cancel
        If IsNumeric(Text54.Text) = False Then
            ' Blank text is allowed; any other text that is not numeric cancels.
            If Text54.Text.Trim.Length > 0 Then Cancel = True
            GoTo EventExitSub
        End If
        If Val(Text54.Text) < 0 Then
            Cancel = True
            GoTo EventExitSub
        Else
            ' The format keeps at least two and at most four decimals, so 12.5 becomes "12.50",
            ' 3.14159 becomes "3.1416" and 0.1 becomes "0.10".
            Text54.Text = Format(Val(Text54.Text), "########0.00##")
        End If
EventExitSub:
        eventArgs.Cancel = Cancel
    End Sub
    Private Sub Text55_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text55.Enter
        On Error Resume Next
        DateFormatDll.Module1.TextSelect(Text55)
        Text55.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text55_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text55.KeyDown
        On Error Resume Next
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then
            DateFormatDll.Module1.Keyb(eventArgs)
        End If
    End Sub
    Private Sub Text55_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text55.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) = 13 Then
            DateFormatDll.Module1.KeyF(eventArgs)
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    Private Sub Text55_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text55.Leave
        On Error Resume Next
        Text55.BackColor = System.Drawing.Color.White
    End Sub
    ''' <summary>
    ''' Attached to both Text57 and Text55, but in either case it reads, checks and reformats
    ''' Text55, using the same rules as Text54.
    ''' </summary>
    Private Sub Text55_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text57.Validating, Text55.Validating
        On Error Resume Next

        If IsNumeric(Text55.Text) = False Then
            If Text55.Text.Trim.Length > 0 Then eventArgs.Cancel = True

            Exit Sub
        End If

        If Val(Text55.Text) < 0 Then
            eventArgs.Cancel = True
            Exit Sub
        Else
            Text55.Text = Format(Val(Text55.Text), "########0.00##")
        End If
    End Sub
    Private Sub Text56_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text56.Enter
        On Error Resume Next
        DateFormatDll.Module1.TextSelect(Text56)
        Call pmsStopRepeatedExecutionDoubleType(Text56, True, False)
        Text56.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text56_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text56.KeyDown
        On Error Resume Next
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Dim amt, pqty, prate, pdiscount, pexcise, amt2 As Double
        ' Control Xor True is True only when Ctrl is not held, so plain Page Down runs this box's
        ' validation with a fresh argument, whose Cancel result is not checked, and then clicks
        ' Command1; plain Page Up returns to TextPrd.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Next And (eventArgs.Control Xor True) Then
            Text56_Validating(Text56, New System.ComponentModel.CancelEventArgs(False))
            Command1_Click(Command1, New System.EventArgs())
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Prior And (eventArgs.Control Xor True) Then
            TextPrd.Focus()
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then
            DateFormatDll.Module1.Keyb(eventArgs)
        End If
        ' Shift+Space turns the percentage in Text56 into an amount: the base is quantity times
        ' rate minus the discount percent of that product. For quantity 10, rate 50 and discount
        ' 10, pexcise is 50 and the base is 450, so 5 in Text56 becomes 22.50.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Space And eventArgs.Shift Then
            pqty = Val(Text8.Text)
            prate = Val(Text23.Text)
            pdiscount = Val(Text32.Text)
            pexcise = pqty * prate * pdiscount / 100
            amt = (pqty * (prate)) - pexcise
            amt2 = Val(Text56.Text)
            Text56.Text = Format(Val((amt * amt2) / 100), "########0.00")
        End If
        amt = Nothing
        amt2 = Nothing
        prate = Nothing
        pdiscount = Nothing
        pexcise = Nothing
        pqty = Nothing
    End Sub
    Private Sub Text56_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text56.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) = 13 Then
            DateFormatDll.Module1.KeyF(eventArgs)
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
        ' A character code of 0 is marked as handled, so it never reaches the box.
        If Asc(eventArgs.KeyChar) = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
End Class
