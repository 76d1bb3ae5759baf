' Handles keyboard, focus and validation events for the entry fields of Form1001, and the party
' lookup behind txtParty. Each edited field turns lime on Enter and white on Leave. The Leave
' handlers of Text4, Text5, Text6 and txtDisc call CompanyorderInCal(Me) so dependent figures are
' recomputed; Text4 and Text6 first store Val(Text4)*Val(Text6) in Text7. Validators reject
' non-blank non-numeric text and, for some fields, negatives or out-of-range values, and Page Down
' handlers call them directly before Command1_Click. Most handlers start with On Error Resume
' Next, so a failing statement is skipped and the rest still runs.
Option Strict Off
Option Explicit On

Imports ADODB

Partial Friend Class Form1001
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' ActiveX hierarchical flex grid that Ctrl+E in Text4 makes visible, enables and focuses.
    ''' </summary>
    Public WithEvents MSHFlexGrid1 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid

    Private Sub Text3_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text3.KeyDown
        On Error Resume Next
        ' Keyb receives the raw key event before the form's own shortcuts are checked.
        DateFormatDll.Module1.Keyb(eventArgs)

        ' GetNMaster gets plain F2, Ctrl+F2, Alt+F2, Insert without Shift, and Ctrl+D. Because
        ' Ctrl and Alt are tested separately from Shift, Ctrl+Shift+F2 matches here and also at
        ' the Shift+F2 test below, so both lookups run.
        If (eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And Not eventArgs.Shift) Or (eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Control) Or (eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Alt) Or (eventArgs.KeyCode = System.Windows.Forms.Keys.Insert And Not eventArgs.Shift) Or (eventArgs.KeyCode = System.Windows.Forms.Keys.D And eventArgs.Control) Then
            Sk_ModGlobalForDAO.GetNMaster(eventArgs.KeyCode, eventArgs, Me, Text3)
        End If

        If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Shift Then
            ' Shift+F2 fetches narration text from the "narration" column of "companyorder" into
            ' Text3, passing the current selection length so the lookup can work on the selected
            ' part.
            Sk_ModGlobalForDAO.SK_GetNarration_PMS("companyorder", "narration", Text3, Len(Text3.SelectedText), 0)
        End If
    End Sub

    Private Sub Text3_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text3.KeyPress
        On Error Resume Next
        ' Escape moves focus to Text14. Processing continues afterwards, and since 27 is at least
        ' 14, the multiline branch below also resets KCount.
        If Asc(eventArgs.KeyChar) = 27 Then
            Text14.Focus()

        End If
        ' Lower-case a–z are shifted to upper case by subtracting 32, e.g. 'a' (97) becomes 'A'
        ' (65).
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar) - 32)
        End If

        ' An apostrophe is replaced with Chr(0) so it never reaches the text.
        If Asc(eventArgs.KeyChar) = 39 Then
            eventArgs.KeyChar = Chr(0)
        End If
        Dim Count As Object
        ' In multiline remarks mode, KCount counts consecutive Enter presses, and any other
        ' character resets it to zero. On the third Enter in a row, the keystroke is turned into a
        ' backspace and focus jumps to Text11. Each loop pass overwrites the same KeyChar, so the
        ' net result is one Chr(8).
        If Sk_Mod_Req_Globalfunction.RkCheckRemarksMultiline() = 1 Then
            If Asc(eventArgs.KeyChar) <= 12 Or Asc(eventArgs.KeyChar) >= 14 Then
                KCount = 0
            Else
                If Asc(eventArgs.KeyChar) = 13 Then
                    KCount = KCount + 1
                    If KCount = 3 Then
                        For Count = 10 To 1 Step -1
                            eventArgs.KeyChar = Chr(8)
                        Next Count
                        Text11.Focus()
                    End If
                End If
            End If
        Else
            ' In single-line mode every keystroke goes to KeyF instead.
            DateFormatDll.Module1.KeyF(eventArgs)
        End If
    End Sub

    Private Sub Text3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text3.Leave
        On Error Resume Next
        Text3.BackColor = System.Drawing.Color.White
        ' Multiline text only has its caret moved to the start. Trimming happens only in
        ' single-line mode, where surrounding spaces are dropped.
        If Sk_Mod_Req_Globalfunction.RkCheckRemarksMultiline() = 1 Then
            Text3.SelectionStart = 0
        Else
            Text3.Text = Text3.Text.Trim()
        End If
    End Sub

    Private Sub Text4_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text4.Enter
        On Error Resume Next

        ' Entering the quantity box always unchecks chkFltr.
        chkFltr.CheckState = System.Windows.Forms.CheckState.Unchecked

        DateFormatDll.Module1.TextSelect(Text4)

        Text4.BackColor = System.Drawing.Color.Lime

        ' When sectorId is 5 or useMultiUnit is 1, the multi-unit panel opens in "Q" mode. The
        ' next field is the first of Text5, Text6 or Command1 with TabStop set. If
        ' CInt(lblUnitNo.Text) or CLng(txtpno.Text) fails on non-numeric text, the whole call is
        ' skipped under Resume Next.
        If pms.sectorId = 5 Or useMultiUnit = 1 Then
            Dim objMultiUnit As New pmsClsMultiUnit_UC
            Dim stNextName As String = String.Empty
            If Text5.TabStop = True Then
                stNextName = Text5.Name
            Else
                If Text6.TabStop = True Then
                    stNextName = Text6.Name
                Else
                    stNextName = Command1.Name
                End If
            End If
            objMultiUnit.dmLoadMultiUnitPanelForRetail(Text4, txtStripBoxLocation, PmsUCMultiUnit1, CInt(lblUnitNo.Text), CLng(txtpno.Text), txtBatchno.Text, dtMUnitPOrd, False, Text15.Text, stNextName, txtPrdName.Name, Text4.Name, "Q", txtMUnitShow)
        End If
    End Sub

    Private Sub Text4_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text4.KeyDown
        On Error Resume Next

        ' Plain D (no Ctrl) asks SKP_ReturnCpack for a value based on the product code in txtpno
        ' and puts it in Text20. Text4_KeyPress suppresses the 'D' character so it is not typed
        ' into the box.
        If Not eventArgs.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.D Then
            Dim ProductCode As Object
            ProductCode = Val(txtpno.Text)
            Dim value1 As Object = PmsUtl.SKP_ReturnCpack(ProductCode, Text4, Text20.Text, Text6, Nothing, "SALE")
            Text20.Text = value1
        End If
        If eventArgs.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.E Then
            MSHFlexGrid1.Visible = True
            If MSHFlexGrid1.Visible = True Then
                MSHFlexGrid1.Enabled = True
                MSHFlexGrid1.Focus()
            Else
                MSHFlexGrid1.Visible = True
                MSHFlexGrid1.Enabled = True
                MSHFlexGrid1.Focus()
            End If
        End If
        ' Page Down without Shift runs the validator and then Command1_Click. The Cancel flag of
        ' the fresh CancelEventArgs is not inspected, so Command1_Click runs whatever the
        ' validator decides.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Next And Not eventArgs.Shift Then
            Text4_Validating(Text4, New System.ComponentModel.CancelEventArgs(False))
            Command1_Click(Command1, New System.EventArgs())
        End If

        If Not eventArgs.Shift And eventArgs.KeyCode = System.Windows.Forms.Keys.F2 Then
            ' F2 without Shift fills asGridQtyF2 inside asFrameF2 using the "saleautoshowqtyf2"
            ' setting, with Text4 as the source box.
            asLoadSaleQtyF2_ORD(Me, asFrameF2, asGridQtyF2, "saleautoshowqtyf2", Text4)
        End If

        If Not eventArgs.Shift And eventArgs.KeyCode = System.Windows.Forms.Keys.F3 Then
            Dim dblQty As Double
            ' F3 copies column 6 of grid row 0 into Text6 only when it is positive. For example,
            ' 12.5 is written as "12.50" and 3 as "3.00". The frame is hidden either way.
            dblQty = Val(asGridQtyF2.TextMatrix(0, 6))
            If dblQty > 0 Then
                Text6.Text = Format(Val(dblQty), "##0.00#######")
            End If
            asFrameF2.Visible = False
        End If

        ' F11 or Ctrl+D moves focus to TextBox2. Ctrl+D never reaches the plain-D lookup above,
        ' because that test requires Ctrl to be up.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.F11 Or (eventArgs.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.D) Then
            TextBox2.Focus()
        End If
        DateFormatDll.Module1.Keyb(eventArgs)
    End Sub

    Private Sub Text4_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text4.KeyPress
        On Error Resume Next
        ' Drops 'D' (68) and 'd' (100), which are used as a shortcut in KeyDown, and spaces (32),
        ' so none of them enter the quantity text.
        If Asc(eventArgs.KeyChar) = 68 Or Asc(eventArgs.KeyChar) = 100 Then
            eventArgs.KeyChar = Chr(0)
        End If
        If Asc(eventArgs.KeyChar) = 32 Then
            eventArgs.KeyChar = Chr(0)
        End If
        If Asc(eventArgs.KeyChar) = 13 Then
            DateFormatDll.Module1.KeyF(eventArgs)
        End If
    End Sub

    Private Sub Text4_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text4.Leave
        On Error Resume Next
        ' Val turns blank or non-numeric text into 0. For example, "5" and "12.50" give 62.5, and
        ' a blank rate gives 0.
        Text7.Text = (Val(Text4.Text) * Val(Text6.Text))

        asFrameF2.Visible = False
        CompanyorderInCal(Me)
        Text4.BackColor = System.Drawing.Color.White
    End Sub

    ''' <summary>
    ''' Blank text passes, text such as "abc" cancels, and "-3" cancels, which keeps focus in Text4.
    ''' Valid numbers are left unformatted.
    ''' </summary>
    Public Sub Text4_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text4.Validating
        On Error Resume Next
        If Not IsNumeric(Text4.Text) Then
            If Text4.Text.Trim().Length > 0 Then
                eventArgs.Cancel = True
            End If
        Else

            If Val(Text4.Text) < 0 Then
                eventArgs.Cancel = True
            End If
        End If
    End Sub

    Private Sub Text5_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text5.Enter
        On Error Resume Next
        DateFormatDll.Module1.TextSelect(Text5)
        Text5.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text5_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text5.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
        ' Unlike Text4 and Text6, this field needs Shift+Page Down to validate and submit.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Next And eventArgs.Shift Then
            Text5_Validating(Text5, New System.ComponentModel.CancelEventArgs(False))
            Command1_Click(Command1, New System.EventArgs())
        End If
    End Sub

    Private Sub Text5_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text5.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) = 13 Then DateFormatDll.Module1.KeyF(eventArgs)
        ' Each digit keystroke opens the multi-unit panel in "F" mode, with Text6 as the next
        ' field if it is a tab stop, otherwise Command1. A "Y" result marks the key handled, so
        ' the digit is not inserted into Text5.
        If IsNumeric(eventArgs.KeyChar) Then
            If pms.sectorId = 5 Or useMultiUnit = 1 Then
                Dim objMultiUnit As New pmsClsMultiUnit_UC
                Dim StrResult As String = String.Empty
                Dim stNextName As String = String.Empty

                If Text6.TabStop = True Then
                    stNextName = Text6.Name
                Else
                    stNextName = Command1.Name
                End If
                StrResult = objMultiUnit.dmLoadMultiUnitPanelForRetail(Text5, txtStripBoxLocation, PmsUCMultiUnit1, CInt(lblUnitNo.Text), CLng(txtpno.Text), txtBatchno.Text, dtMUnitPOrd, False, Text15.Text, stNextName, Text4.Name, Text5.Name, "F", txtMUnitShow)
                If StrResult = "Y" Then
                    eventArgs.Handled = True
                End If
            End If
        End If
    End Sub

    Private Sub Text5_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text5.Leave
        On Error Resume Next
        ' Text7 is not recomputed when leaving this field, only the overall calculation.
        CompanyorderInCal(Me)
        Text5.BackColor = System.Drawing.Color.White
    End Sub

    Public Sub Text5_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text5.Validating
        On Error Resume Next
        If Not IsNumeric(Text5.Text) Then
            If Text5.Text.Trim().Length > 0 Then
                eventArgs.Cancel = True
            End If

        Else
            If Val(Text5.Text) < 0 Then
                eventArgs.Cancel = True
            End If
        End If
    End Sub

    Private Sub Text6_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text6.Enter
        On Error Resume Next
        Text6.SelectAll()
        Text6.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text6_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text6.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Next And Not eventArgs.Shift Then
            Text6_Validating(Text6, New System.ComponentModel.CancelEventArgs(False))
            Command1_Click(Command1, New System.EventArgs())
        End If

        Dim dtFromDate As Date
        Dim dtToDate As Date
        ' Ctrl+D shows framePrvOrd with a date range from 30 days before now to today and runs
        ' Command9_Click to load it. MaskEdBox4 is focused before and after that call, so focus
        ' ends there even if Command9 moves it.
        If eventArgs.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.D Then
            framePrvOrd.Visible = True
            dtFromDate = Format(DateAdd(Microsoft.VisualBasic.DateInterval.Day, -30, Now), "dd/MM/yyyy")
            dtToDate = Format(Now, "dd/MM/yyyy")
            MaskEdBox4.Text = dtFromDate
            MaskEdBox5.Text = dtToDate

            MaskEdBox4.Focus()
            Command9_Click(Command9, New System.EventArgs())
            MaskEdBox4.Focus()
        End If

        If Not eventArgs.Shift And eventArgs.KeyCode = System.Windows.Forms.Keys.F2 Then
            ' The F2 and F3 behaviour matches Text4, including passing Text4 rather than Text6 to
            ' the loader.
            asLoadSaleQtyF2_ORD(Me, asFrameF2, asGridQtyF2, "saleautoshowqtyf2", Text4)
        End If


        If Not eventArgs.Shift And eventArgs.KeyCode = System.Windows.Forms.Keys.F3 Then
            Dim dblQty As Double
            dblQty = Val(asGridQtyF2.TextMatrix(0, 6))
            If dblQty > 0 Then
                Text6.Text = Format(Val(dblQty), "##0.00#######")
            End If
            asFrameF2.Visible = False
        End If

        DateFormatDll.Module1.Keyb(eventArgs)
    End Sub

    Private Sub Text6_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text6.KeyPress
        On Error Resume Next
        ' Every keystroke, not only Enter, is passed to KeyF.
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub

    Private Sub Text6_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text6.Leave
        On Error Resume Next
        Text7.Text = (Val(Text4.Text) * Val(Text6.Text))
        asFrameF2.Visible = False
        CompanyorderInCal(Me)

        Text6.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub Text6_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Text6.MouseMove
        On Error Resume Next
        Dim stMessage As String = String.Empty
        stMessage = "Press F2 To Show Last Transaction Details of Product."
    End Sub

    Public Sub Text6_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text6.Validating
        On Error Resume Next
        If Not IsNumeric(Text6.Text) Then
            If Text6.Text.Trim().Length > 0 Then
                eventArgs.Cancel = True
            End If
        Else
            If Val(Text6.Text) < 0 Then
                eventArgs.Cancel = True
            Else
                ' A non-negative numeric rate is rewritten by pms.DecimalUpto24 from the box's
                ' contents. Blank text is left as is.
                Text6.Text = pms.DecimalUpto24(Text6)
            End If
        End If
    End Sub

    Private Sub Text7_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text7.Enter
        On Error Resume Next
        Text7.SelectAll()
    End Sub

    Private Sub Text7_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text7.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
        ' Shift+Page Down validates and then calls Command1_Click, whose run does not depend on
        ' the validator's outcome.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Next And eventArgs.Shift Then
            Text7_Validating(Text7, New System.ComponentModel.CancelEventArgs(False))
            Command1_Click(Command1, New System.EventArgs())

        End If
    End Sub

    Private Sub Text7_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text7.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) = 13 Then DateFormatDll.Module1.KeyF(eventArgs)
    End Sub

    Public Sub Text7_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text7.Validating
        On Error Resume Next
        ' Only non-blank non-numeric text is rejected here, so negative amounts pass.
        If Not IsNumeric(Text7.Text) Then
            If Text7.Text.Trim().Length > 0 Then
                eventArgs.Cancel = True
            End If
        End If
    End Sub

    Private Sub Text8_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text8.Validating
        On Error Resume Next
        ' Same numeric-or-blank check with no sign or range limit. Text9 below uses the same
        ' check.
        If Not IsNumeric(Text8.Text) Then
            If Text8.Text.Trim().Length > 0 Then
                eventArgs.Cancel = True
            End If
        End If
    End Sub

    Private Sub Text9_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text9.Validating
        On Error Resume Next
        If Not IsNumeric(Text9.Text) Then
            If Text9.Text.Trim().Length > 0 Then
                eventArgs.Cancel = True
            End If
        End If
    End Sub

    Private Sub txtBatchno_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtBatchno.Enter
        On Error Resume Next
        txtBatchno.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub txtBatchno_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtBatchno.KeyDown
        On Error Resume Next
        ' Shift+Escape goes back to txtPrdName and hides frameBatch.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape And eventArgs.Shift Then
            txtPrdName.Focus()
            frameBatch.Visible = False
        End If
        DateFormatDll.Module1.Keyb(eventArgs)
    End Sub

    Private Sub txtBatchno_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtBatchno.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) = 13 Then
            ' Enter on an empty batch box opens the batch list via PurchaseOrderFormBatchShow
            ' instead of advancing. With text present, Enter goes to KeyF.
            If txtBatchno.Text.Trim() = "" Then
                PurchaseOrderFormBatchShow(Me)

            Else
                If Asc(eventArgs.KeyChar) = 13 Then DateFormatDll.Module1.KeyF(eventArgs)
            End If
        Else
            If Asc(eventArgs.KeyChar) = 13 Then DateFormatDll.Module1.KeyF(eventArgs)

        End If
        ' Batch numbers are upper-cased the same way as Text3.
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar) - 32)
        End If
        ' The double quote (34), apostrophe (39), comma (44) and backtick (96) are blanked out of
        ' batch numbers.
        If Asc(eventArgs.KeyChar) = 34 Or Asc(eventArgs.KeyChar) = 39 Or Asc(eventArgs.KeyChar) = 44 Or Asc(eventArgs.KeyChar) = 96 Then
            eventArgs.KeyChar = Chr(0)
        End If
    End Sub

    Private Sub txtBatchno_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtBatchno.Leave
        On Error Resume Next
        txtBatchno.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub txtDisc_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtDisc.Enter
        On Error Resume Next
        txtDisc.SelectAll()
        txtDisc.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub txtDisc_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtDisc.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) = 13 Then
            DateFormatDll.Module1.KeyF(eventArgs)
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub

    Private Sub txtDisc_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtDisc.Leave
        On Error Resume Next
        CompanyorderInCal(Me)
        txtDisc.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub txtDisc_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtDisc.Validating
        On Error Resume Next
        If Not IsNumeric(txtDisc.Text) Then
            If txtDisc.Text.Trim().Length > 0 Then
                eventArgs.Cancel = True
            End If
        Else
            ' Accepts values from -100 to 100 inclusive and reformats them with at least two
            ' decimals. For example, 5 becomes "5.00", 7.5 becomes "7.50" and 12.345 stays
            ' "12.345". 150 or -101 cancels.
            If Val(txtDisc.Text) > 100 Then
                eventArgs.Cancel = True
            ElseIf Val(txtDisc.Text) < -100 Then
                eventArgs.Cancel = True
            Else
                txtDisc.Text = Format(Val(txtDisc.Text), "########0.00##")

            End If
        End If
    End Sub

    Private Sub txtParty_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtParty.DoubleClick
        On Error Resume Next
        Dim [variant] As Object
        Dim strResult As String = String.Empty
        Dim strStringUsedToShowValue As String = String.Empty
        Dim strStringUsedInLength As String = String.Empty
        Dim StringAvoidedInLength As String = String.Empty
        Dim intReturnRow As Short
        Dim intReturnCol As Short
        Dim strSQLQuery As String = String.Empty
        Dim stCaption As String = String.Empty
        Dim stTitle As String = String.Empty
        Dim strInvisibleCol As String = String.Empty

        ' The captions, widths and visibility flags are comma lists of 19 entries each, matched by
        ' position to the 19 columns of the query below.
        stCaption = "P.CODE,PARTY NAME,CITY,HEADQTR,DL NO,ADDRESS1,ADDRESS2,STATE,PINCODE,LST NO,CST NO,REF BY,PHONE1,PHONE2,PHONE3,FAX NO,EMAIL,GROUP UNDER,CONTACT PERSON"
        stTitle = "800,3000,1200,2000,1200,2000,2000,2000,2000,1500,1500,1500,1500,2000,1500,1500,1500,1500,3000"
        strInvisibleCol = "1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1"
        ' Lists parties with accounttype = 2 and supplier = -1, with their district and group
        ' names, sorted by party name. The same text serves as both the display query and the
        ' search query.
        strSQLQuery = "Select Party.Pcode As Pcode,Party.Pname As Party,Party.city As City,District.Districtname As Dist,Party.dlno As dlno,Party.Address1 As Ad1 , Party.Address2 As Ad2 ,Party.state As State ,Party.Pincode As Pin,Party.bstno as Bstno,Party.cstno As Cstno,Party.prefby As prefby, Party.Phone1 As Ph1,Party.Phone2 As Ph2 , Party.Phone3 As Ph3,Party.faxno As fax,Party.email As Email,groupaccount.groupname As Acc , Party.contactperson As Cperson From District Right Outer Join (Party Left Outer Join groupaccount on Party.accounttype = groupaccount.groupaccno) on Party.Partydistrict = District.Districtno  where accounttype = 2 and supplier=-1  Order By Party.Pname"
        strStringUsedToShowValue = "Select Party.Pcode As Pcode,Party.Pname As Party,Party.city As City,District.Districtname As Dist,Party.dlno As dlno,Party.Address1 As Ad1 , Party.Address2 As Ad2 ,Party.state As State ,Party.Pincode As Pin,Party.bstno as Bstno,Party.cstno As Cstno,Party.prefby As prefby, Party.Phone1 As Ph1,Party.Phone2 As Ph2 , Party.Phone3 As Ph3,Party.faxno As fax,Party.email As Email,groupaccount.groupname As Acc , Party.contactperson As Cperson From District Right Outer Join (Party Left Outer Join groupaccount on Party.accounttype = groupaccount.groupaccno) on Party.Partydistrict = District.Districtno  where accounttype = 2 and supplier=-1  Order By Party.Pname"

        ' Label11 on the shared selection form is cleared so text left from an earlier use does
        ' not show.
        My.Forms.SK_FrmMulticolSelection.Label11.Text = ""
        ' Opens the party selection window over G_Con, filling txtParty and Combo5 with the chosen
        ' party.
        strResult = Sk_ModSelection.Sk_MultiColSelectionWindow(txtParty, strStringUsedToShowValue, pms.G_Con, Combo5, stCaption, stTitle, strInvisibleCol, 1, 0, Nothing, "PARTY SELECTION WINDOW", 0, 0, strSQLQuery, 1, Nothing, "^d,^e,{f9},{f3},{f12}", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
        ' After selection, the party is resolved from txtParty's contents, and asPartyDetails then
        ' refreshes the dependent party fields.
        [variant] = pms.PartyShowPcodePNameFindWCity(txtParty, 0)
        asPartyDetails()

        intReturnCol = 0


        [variant] = Nothing
        strResult = Nothing
        strStringUsedToShowValue = Nothing
        strStringUsedInLength = Nothing
        StringAvoidedInLength = Nothing
        intReturnRow = Nothing
        intReturnCol = Nothing
        strSQLQuery = Nothing
        stCaption = Nothing
        stTitle = Nothing
        strInvisibleCol = Nothing
    End Sub
End Class
