' Handles the keyboard, focus and validation events of the order form. Text boxes turn lime when
' entered and white when left, and lower-case letters are upper-cased. F2, Insert and Ctrl+D open
' master lookups through GetNMaster, while Shift+F2 opens narration lists. A load-sheet panel
' checks a From/To date range against the serial date in MaskEdBox1 and then fills MSHFlexGrid1
' through DM_GetSalesmanBillsForPeriod_Ord. Escape and Enter move focus along fixed chains,
' usually to the first grid cell when the grid has rows and to Text7 otherwise.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.Office.Interop
Imports DateFormatDll.Module1
Imports ELDETRO.pms
Imports ELDETRO.Sk_ModOrder
Partial Class SK_FrmOrder
    Inherits System.Windows.Forms.Form



    ''' <summary>
    ''' Blocks leaving the box in two cases: non-numeric text whose leading number is positive
    ''' ("5abc" gives Val 5, so it is blocked), or a numeric value below zero ("-3"). Text such as
    ''' "abc" or an empty box gives Val 0 and is let through.
    ''' </summary>
    Private Sub txtOtherAdj_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtOtherAdj.Validating
        On Error Resume Next

        If Not IsNumeric(txtOtherAdj.Text) Then
            If Val(txtOtherAdj.Text) > 0 Then eventArgs.Cancel = True
        Else
            If Val(txtOtherAdj.Text) < 0 Then eventArgs.Cancel = True
        End If
        eventArgs.Cancel = eventArgs.Cancel
    End Sub

    Private Sub txtThrough_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtThrough.Enter
        'You are in a text object.
        On Error Resume Next

        txtThrough.BackColor = System.Drawing.Color.Lime
        txtThrough.SelectAll()
    End Sub
    Private Sub txtThrough_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtThrough.KeyDown
        On Error Resume Next

        ' And binds tighter than Or, so a plain F2 already matches the first clause. Shift+F2
        ' therefore reaches GetNMaster here and also the narration call below, unlike the header
        ' and footer boxes, which exclude Shift.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 Or eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Control Or eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Alt Or eventArgs.KeyCode = System.Windows.Forms.Keys.Insert Or eventArgs.KeyCode = System.Windows.Forms.Keys.D And eventArgs.Control Then
            Call GetNMaster(eventArgs.KeyCode, eventArgs, Me, txtThrough)
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Shift Then
            ' The narration list is keyed by the form name "CompanyOrder" and the field
            ' "transport". It receives the length of the current selection.
            Call SK_GetNarration_PMS("CompanyOrder", "transport", txtThrough, txtThrough.SelectedText.Length, 0)
        End If

        Call DateFormatDll.Module1.Keyb(eventArgs)


    End Sub
    Private Sub txtThrough_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtThrough.KeyPress
        On Error Resume Next

        ' Only the letters a to z are upper-cased; digits, punctuation and control keys pass
        ' through unchanged before KeyF sees them.
        If Asc(eventArgs.KeyChar) >= Asc("a") And Asc(eventArgs.KeyChar) <= Asc("z") Then
            eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar)).ToString.ToUpper
        End If
        Call DateFormatDll.Module1.KeyF(eventArgs)
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    Private Sub txtThrough_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtThrough.Leave
        'You are not in a text object.
        On Error Resume Next

        txtThrough.BackColor = System.Drawing.Color.White

    End Sub
    ''' <summary>
    ''' Any change to txtTmp shows Frame9 and passes the box's numeric value to OrderFlash; text
    ''' that is not a number gives Val 0.
    ''' </summary>
    Private Sub txtTmp_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtTmp.TextChanged
        On Error Resume Next

        Me.Frame9.Visible = True
        Call OrderFlash(Me, Val(txtTmp.Text))

    End Sub
    ''' <summary>
    ''' Escape on Command5 moves to Command6, and Escape there moves to Text7, giving a two-step way
    ''' back to Text7.
    ''' </summary>
    Private Sub Command5_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Command5.KeyPress
        On Error Resume Next
        If Asc(e.KeyChar) = 27 Then Command6.Focus()
    End Sub
    Private Sub Command6_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Command6.KeyDown
        On Error Resume Next
        If e.KeyCode = System.Windows.Forms.Keys.Escape Then Text7.Focus()
    End Sub
    ''' <summary>
    ''' The hotkey message is consumed here and not passed to the base class, so only the
    ''' previous-order-history routine reacts to it.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        '
        ' Check for the Hotkey Message being sent to this window.
        '
        On Error Resume Next

        If m.Msg = WM_HOTKEY AndAlso m.WParam.ToInt32 = HOTKEY_PREVIOUS_ORDER_HISTORY Then
            ' Pressed Hotkey for Previous Order History
            dmShowPreviousPurchaseOrderHistoryForSelectedGridRow()
        Else
            ' &H10 is the standard Windows close message. Turning AutoValidate off first means a
            ' field whose Validating handler sets Cancel cannot keep the form from closing.
            If m.Msg = &H10 Then Me.AutoValidate = System.Windows.Forms.AutoValidate.Disable
            MyBase.WndProc(m)
        End If

    End Sub
    Private Sub Check5_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Check5.Leave
        On Error Resume Next

        If Check5.Checked = True Then
            MaskEdBox2.Focus()
        Else
        End If
    End Sub
    Private Sub Check6_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Check6.Leave
        On Error Resume Next

        If Check6.Checked = True Then
        Else
        End If
    End Sub
    ''' <summary>
    ''' The call passes Text1's contents, the form key "companyorder" and this window's handle as
    ''' text, so it is tied to this form instance. Any error it raises is ignored because of On
    ''' Error Resume Next.
    ''' </summary>
    Private Sub SK_FrmOrder_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        On Error Resume Next

        pmsessgballPOrder.JK_RejectAll(Text1.Text, "companyorder", CStr(Me.Handle.ToInt32), 1, Nothing)
    End Sub
    ''' <summary>
    ''' KCount is shared with txtHeader, so Enter presses add up across both boxes. Example: two
    ''' Enters in the header and one here reach 3, the count resets to 0 and focus jumps to
    ''' Command2.
    ''' </summary>
    Private Sub txtFooter_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFooter.KeyPress
        Dim i As Integer
        If Asc(e.KeyChar) >= Asc("a") And Asc(e.KeyChar) <= Asc("z") Then
            e.KeyChar = Chr(Asc(e.KeyChar)).ToString.ToUpper
        End If
        If Asc(e.KeyChar) = System.Windows.Forms.Keys.Enter Then
            KCount = KCount + 1
            If KCount = 3 Then
                KCount = 0
                ' Each pass overwrites KeyChar with a backspace, so the keystroke finally handed
                ' on is Chr(8), not the third Enter.
                For i = 10 To 1 Step -1
                    e.KeyChar = Chr(8)
                Next i
                Command2.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same three-Enter rule as the footer box, but the jump goes to txtFooter. Header, footer and
    ''' Command2 form the focus path out of the free-text area.
    ''' </summary>
    Private Sub txtHeader_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtHeader.KeyPress
        Dim i As Integer
        If Asc(e.KeyChar) >= Asc("a") And Asc(e.KeyChar) <= Asc("z") Then
            e.KeyChar = Chr(Asc(e.KeyChar)).ToString.ToUpper
        End If
        If Asc(e.KeyChar) = System.Windows.Forms.Keys.Enter Then
            KCount = KCount + 1
            If KCount = 3 Then
                KCount = 0
                For i = 10 To 1 Step -1
                    e.KeyChar = Chr(8)
                Next i
                txtFooter.Focus()
            End If
        End If
    End Sub
    Private Sub txtHeader_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtHeader.Enter
        On Error Resume Next
        txtHeader.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub txtHeader_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtHeader.Leave
        On Error Resume Next
        txtHeader.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub txtHeader_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtHeader.KeyDown
        On Error Resume Next
        ' The And Not e.Shift clauses keep Shift+F2 and Shift+Insert away from GetNMaster.
        ' Shift+F2 reaches it only when Control or Alt is also held.
        If e.KeyCode = System.Windows.Forms.Keys.F2 And Not e.Shift Or e.KeyCode = System.Windows.Forms.Keys.F2 And e.Control Or e.KeyCode = System.Windows.Forms.Keys.F2 And e.Alt Or e.KeyCode = System.Windows.Forms.Keys.Insert And Not e.Shift Or e.KeyCode = System.Windows.Forms.Keys.D And e.Control Then
            Call GetNMaster(e.KeyCode, e, Me, txtHeader)
        End If
        If e.KeyCode = System.Windows.Forms.Keys.F2 And e.Shift Then
            Call SK_GetNarration_PMS("companyorder", "header", txtHeader, Len(txtHeader.SelectedText), 0)
        End If
        ' End, PageDown and Escape all leave the header for the footer.
        If e.KeyCode = System.Windows.Forms.Keys.End Or e.KeyCode = System.Windows.Forms.Keys.PageDown Then
            txtFooter.Focus()
        End If
        If e.KeyCode = System.Windows.Forms.Keys.Escape Then txtFooter.Focus()
        ' The shared key handler is called only when the box holds nothing but spaces.
        If txtHeader.Text.Trim = "" Then Call DateFormatDll.Module1.Keyb(e)

    End Sub
    Private Sub txtFooter_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtFooter.KeyDown
        On Error Resume Next
        If e.KeyCode = System.Windows.Forms.Keys.F2 And Not e.Shift Or e.KeyCode = System.Windows.Forms.Keys.F2 And e.Control Or e.KeyCode = System.Windows.Forms.Keys.F2 And e.Alt Or e.KeyCode = System.Windows.Forms.Keys.Insert And Not e.Shift Or e.KeyCode = System.Windows.Forms.Keys.D And e.Control Then
            Call GetNMaster(e.KeyCode, e, Me, txtFooter)
        End If
        If e.KeyCode = System.Windows.Forms.Keys.F2 And e.Shift Then
            Call SK_GetNarration_PMS("companyorder", "footer", txtFooter, Len(txtFooter.SelectedText), 0)
        End If
        ' End, PageDown and Escape all leave the footer for Command2, which ends the header–footer
        ' chain.
        If e.KeyCode = System.Windows.Forms.Keys.End Or e.KeyCode = System.Windows.Forms.Keys.PageDown Then
            Command2.Focus()
        End If
        If e.KeyCode = System.Windows.Forms.Keys.Escape Then Command2.Focus()
        If txtFooter.Text.Trim = "" Then Call DateFormatDll.Module1.Keyb(e)

    End Sub
    Private Sub txtFooter_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFooter.Enter
        On Error Resume Next
        txtFooter.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub txtFooter_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFooter.Leave
        On Error Resume Next
        txtFooter.BackColor = System.Drawing.Color.White
    End Sub
    ''' <summary>
    ''' Has no Handles clause, so it runs only if attached to an event with AddHandler.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error Resume Next
        maskEdLoadFrom.Focus()
    End Sub
    Private Sub maskEdLoadFrom_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles maskEdLoadFrom.Validating
        On Error Resume Next
        Dim Chkdate As Integer
        ' A text that is not a date is allowed only when IsMaskDateBlank reports the mask as
        ' blank, so an empty From date passes while a partial one blocks leaving.
        If IsDate(maskEdLoadFrom.Text) = False Then
            If IsMaskDateBlank(maskEdLoadFrom) = False Then e.Cancel = True
        ElseIf CDate(maskEdLoadFrom.Text) > CDate(MaskEdBox1.Text) Then
            MsgBox("From Date Cannot be Greater than Serial Date ???", MsgBoxStyle.Information)
            e.Cancel = True
            maskEdLoadFrom.Focus()
        Else
            ' DateCheck returning 1 blocks leaving. The text is rewritten through DateFormat in
            ' either case.
            Chkdate = DateCheck(maskEdLoadFrom)
            If Chkdate = 1 Then e.Cancel = True
            maskEdLoadFrom.Text = DateFormat(maskEdLoadFrom)
        End If
        e.Cancel = e.Cancel

        Chkdate = 0

    End Sub
    Private Sub maskEdLoadFrom_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles maskEdLoadFrom.Enter
        On Error Resume Next

        maskEdLoadFrom.SelectAll()
        maskEdLoadFrom.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub maskEdLoadFrom_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles maskEdLoadFrom.KeyPress
        On Error Resume Next
        ' Enter runs Sk_Fulldate on the box before the keystroke goes on to KeyF.
        If Asc(e.KeyChar) = 13 Then Sk_Fulldate(maskEdLoadFrom)

        Call DateFormatDll.Module1.KeyF(e)

    End Sub
    Private Sub maskEdLoadFrom_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles maskEdLoadFrom.KeyDown
        On Error Resume Next

        Call DateFormatDll.Module1.Keyb(e)
        If e.KeyCode = System.Windows.Forms.Keys.Escape Then
            ' Rows > 1 means there is at least one row past row 0. The first data cell is then
            ' selected and painted &HFF00, which is pure green in OLE's BGR layout and matches the
            ' Lime used for focused fields.
            If MSHFlexGrid1.Rows > 1 Then
                MSHFlexGrid1.Row = 1

                MSHFlexGrid1.Col = 1
                MSHFlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
                MSHFlexGrid1.Focus()

            Else
                Text7.Focus()
            End If
        End If
    End Sub
    Private Sub maskEdLoadFrom_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles maskEdLoadFrom.Leave
        On Error Resume Next

        maskEdLoadFrom.BackColor = System.Drawing.Color.White

    End Sub
    Private Sub maskEdLoadTo_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles maskEdLoadTo.Enter
        On Error Resume Next

        maskEdLoadTo.SelectAll()

        maskEdLoadTo.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub maskEdLoadTo_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles maskEdLoadTo.KeyDown
        On Error Resume Next

        Call DateFormatDll.Module1.Keyb(e)
        If e.KeyCode = System.Windows.Forms.Keys.Escape Then
            If MSHFlexGrid1.Rows > 1 Then
                MSHFlexGrid1.Row = 1

                MSHFlexGrid1.Col = 1
                MSHFlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
                MSHFlexGrid1.Focus()
            Else
                Text7.Focus()
            End If
        End If
    End Sub
    Private Sub maskEdLoadTo_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles maskEdLoadTo.KeyPress
        On Error Resume Next

        If Asc(e.KeyChar) = 13 Then Sk_Fulldate(maskEdLoadTo)

        Call DateFormatDll.Module1.KeyF(e)

        e.KeyChar = Chr(Asc(e.KeyChar))


    End Sub
    Private Sub maskEdLoadTo_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles maskEdLoadTo.Leave
        On Error Resume Next

        maskEdLoadTo.BackColor = System.Drawing.Color.White

    End Sub
    Private Sub maskEdLoadTo_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles maskEdLoadTo.Validating
        On Error Resume Next
        Dim Chkdate As Integer
        ' Checks run in order: a blank or invalid date, then after the serial date, then before
        ' the From date. Example: From 10/05 and To 08/05 passes the serial-date test and fails
        ' the From-date test.
        If Not IsDate(maskEdLoadTo.Text) Then
            If IsMaskDateBlank(maskEdLoadTo) = False Then e.Cancel = True
        ElseIf CDate(maskEdLoadTo.Text) > CDate(MaskEdBox1.Text) Then
            MsgBox("To Date Cannot be Greater than Serial Date ???", MsgBoxStyle.Information)
            e.Cancel = True
            maskEdLoadTo.Focus()
        ElseIf CDate(maskEdLoadTo.Text) < CDate(maskEdLoadFrom.Text) Then
            MsgBox("To Date Cannot be Less than From Date ???", MsgBoxStyle.Information)
            e.Cancel = True
            maskEdLoadTo.Focus()
        Else
            Chkdate = DateCheck(maskEdLoadTo)
            If Chkdate = 1 Then e.Cancel = True
            maskEdLoadTo.Text = DateFormat(maskEdLoadTo)
        End If
        e.Cancel = e.Cancel
        Chkdate = 0
    End Sub
    Private Sub Button2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button2.Click
        ' INO is the sales-person code from txtSPNo, which is 0 when the box is empty or not a
        ' number.
        Dim Fstr As String = String.Empty
        Dim INO As Integer = Val(txtSPNo.Text), i As Integer

        If Not IsDate(maskEdLoadFrom.Text) Then
            MessageBox.Show("Please Enter Valid From Date.")
            maskEdLoadFrom.Focus()
            Exit Sub
        End If
        If Not IsDate(maskEdLoadTo.Text) Then
            MessageBox.Show("Please Enter Valid To Date.")
            maskEdLoadTo.Focus()
            Exit Sub
        End If
        ' Both branches pass the dates re-formatted as dd/MM/yyyy and differ only in the last
        ' argument: True for the chosen sales person, False for all. If neither radio button is
        ' checked, nothing is loaded.
        If rbLoadSheetBySalesMan.Checked Then
            Call DM_GetSalesmanBillsForPeriod_Ord(Me, lblinvno, INO, Format(CDate(maskEdLoadFrom.Text), "dd/MM/yyyy"), Format(CDate(maskEdLoadTo.Text), "dd/MM/yyyy"), MSHFlexGrid1, 1, True)
            ' lblinvno is filled by the load call and then copied into Text7.
            Text7.Text = lblinvno.Text
        ElseIf rbLoadSheetAll.Checked Then

            Call DM_GetSalesmanBillsForPeriod_Ord(Me, lblinvno, INO, Format(CDate(maskEdLoadFrom.Text), "dd/MM/yyyy"), Format(CDate(maskEdLoadTo.Text), "dd/MM/yyyy"), MSHFlexGrid1, 1, False)
            Text7.Text = lblinvno.Text
        End If

    End Sub
    Private Sub rbLoadSheetAll_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles rbLoadSheetAll.CheckedChanged
        On Error Resume Next

        maskEdLoadFrom.Focus()
    End Sub
    Private Sub TabControl2_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TabControl2.SelectedIndexChanged
        On Error Resume Next

        ' Opening the second tab puts focus on the From date and resets the To date to today each
        ' time.
        If TabControl2.SelectedIndex = 1 Then
            maskEdLoadFrom.Focus()
            maskEdLoadTo.Text = Format(Now, "dd/MM/yyyy")
        End If
    End Sub
    ''' <summary>
    ''' Focus returns to Text1 every time the form is activated, not only on first display.
    ''' </summary>
    Private Sub SK_FrmOrder_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated
        On Error Resume Next
        Text1.Focus()
    End Sub
    Private Sub Button3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button3.Click
        ' Opens the product form inside the same MDI parent. chkCallFromOrder is ticked so that
        ' form can tell it was opened from here.
        With Sk_FrmProduct
            .MdiParent = Me.MdiParent
            .Left = 0
            .Top = 0
            .BringToFront()
            .chkCallFromOrder.Checked = True
            .Check3.Checked = True
            .StartPosition = FormStartPosition.CenterScreen
            .Show()
        End With
    End Sub
    ''' <summary>
    ''' Each picker copies its text into its paired masked box and moves focus there, so that box's
    ''' own Validating rules apply when focus leaves it.
    ''' </summary>
    Private Sub dtpLoadFrom_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpLoadFrom.ValueChanged

        maskEdLoadFrom.Text = dtpLoadFrom.Text
        maskEdLoadFrom.Focus()
    End Sub
    Private Sub dtpLoadTo_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpLoadTo.ValueChanged
        maskEdLoadTo.Text = dtpLoadTo.Text
        maskEdLoadTo.Focus()
    End Sub
    Private Sub DateTimePicker1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateTimePicker1.ValueChanged
        MaskEdBox3.Text = DateTimePicker1.Text
        MaskEdBox3.Focus()
    End Sub
    Private Sub DateTimePicker2_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateTimePicker2.ValueChanged
        MaskEdBox4.Text = DateTimePicker2.Text
        MaskEdBox4.Focus()
    End Sub
    Private Sub txtSalesPer_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSalesPer.Enter
        On Error Resume Next
        Dim Tstr As String = String.Empty
        ' A name left in NewPartyNameRplInOutFromMasterCalling is used once and then cleared, so
        ' it cannot fill the box again on a later entry.
        If NewPartyNameRplInOutFromMasterCalling <> "" Then
            txtSalesPer.Text = NewPartyNameRplInOutFromMasterCalling
            NewPartyNameRplInOutFromMasterCalling = ""
        End If
        ' ShowSalesPerBill makes the automatic selection window open only on the first entry;
        ' after that only Enter in the box reopens it.
        If Not ShowSalesPerBill Then
            ShowSalesPerBill = True
            ' The list opens when the box is blank or its text fails SK_Strvalidate against
            ' [party]. Validation is run again afterwards so txtSPNo picks up the code of the name
            ' chosen.
            If txtSalesPer.Text.Trim = "" Or Not SK_Strvalidate(txtSalesPer, txtSPNo, "pcode", "pname", "[party]", G_Con, "") Then
                Tstr = "Select  pname,pcode  From [party] where accounttype=30 And(StaffPerson=2 or StaffPerson=0) Order By pname"
                Call Sk_Selectionwindow(txtSalesPer, Tstr, "Sales Person List", G_Con, Option4, 0)
                SK_Strvalidate(txtSalesPer, txtSPNo, "pcode", "pname", "[party]", G_Con, "")
            End If
        End If
        Tstr = Nothing
    End Sub
    Private Sub txtSalesPer_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSalesPer.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(e)
    End Sub
    Private Sub txtSalesPer_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSalesPer.KeyPress
        On Error Resume Next
        Dim Tstr As String = String.Empty
        ' Enter with a name that validates passes the key to KeyF; otherwise it opens the same
        ' sales-person list used on entry.
        If Asc(e.KeyChar) = 13 Then
            If txtSalesPer.Text.Trim = "" Or Not SK_Strvalidate(txtSalesPer, txtSPNo, "pcode", "pname", "[party]", G_Con, "") Then
                Tstr = "Select  pname,pcode  From [party] where accounttype=30 And(StaffPerson=2 Or StaffPerson=0) Order By pname"
                Call Sk_Selectionwindow(txtSalesPer, Tstr, "Sales Person List", G_Con, Option4, 0)
                SK_Strvalidate(txtSalesPer, txtSPNo, "pcode", "pname", "[party]", G_Con, "")
            Else
                Call KeyF(e)
            End If
        End If
        Tstr = Nothing
    End Sub
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click


        Dim Ctr As String = "Save"
        ' Shows the custom input box with fixed caption, product and range texts and a "Daily
        ' Wanting Qty" prompt. Ctr supplies the button text "Save".
        ShowInputBox(Ctr, "Quick Daily Wanting Order", "", "Product Name: Metasure 500Mg", "Min Value =50 " & vbCr & " Max Value=500", "Daily Wanting Qty", "", 1, JK_ModCustomeMsgBox.enmMsgBoxStyle.MsgInfo, 0, Nothing, Nothing)
    End Sub
    Private Sub txtSalesPer_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSalesPer.TextChanged
        On Error Resume Next
        ' Clearing the name also clears the code, so a stale code cannot outlive an empty name.
        If txtSalesPer.Text.Trim = "" Then
            txtSPNo.Clear()
        End If
    End Sub
    Private Sub rbPurNetRate_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles rbPurNetRate.KeyDown
        On Error Resume Next
        ' Escape goes to the first grid cell when the grid has data rows, otherwise to Text7.
        If e.KeyCode = System.Windows.Forms.Keys.Escape Then
            If MSHFlexGrid1.Rows > 1 Then
                MSHFlexGrid1.Row = 1
                MSHFlexGrid1.Col = 1
                MSHFlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
                MSHFlexGrid1.Focus()
            Else
                Text7.Focus()
            End If
        End If
    End Sub
    Private Sub rbPurNetRate_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles rbPurNetRate.KeyPress
        On Error Resume Next
        ' Keys.Enter is 13, the same value as a carriage-return character, so this test matches
        ' the Enter key. Without grid rows, focus goes to Check4 rather than Text7.
        If Asc(e.KeyChar) = System.Windows.Forms.Keys.Enter Then
            If MSHFlexGrid1.Rows > 1 Then
                MSHFlexGrid1.Row = 1
                MSHFlexGrid1.Col = 1
                MSHFlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
                MSHFlexGrid1.Focus()
            Else
                Check4.Focus()
            End If
        End If

        e.KeyChar = Chr(Asc(e.KeyChar))
    End Sub
End Class
