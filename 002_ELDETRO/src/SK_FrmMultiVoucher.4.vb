' Handles events for a multi-voucher entry form. The voucher number typed into Text1 drives almost
' everything. Changing it reloads the record through shared helper routines and a parameterised
' DAO query. Escape or leaving the box reserves and checks the number. F2 and Insert open a picker
' list or reset the date. The grid of voucher lines highlights the current row and removes an item
' on double-click or Enter. Text14's numeric value chooses between the type-3 and type-1 paths
' throughout. The form, Text1.Handle and the shared G_Con and Db connections are passed to every
' helper call.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.office.interop.access.dao
Imports ADODB
Imports MSHierarchicalFlexGridLib
Imports System.ComponentModel
Imports DateFormatDll.Module1
Partial Class SK_FrmMultiVoucher
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Its numeric value picks the branch used across the form: exactly 3 selects the type-3 remove
    ''' routine and moves focus to Text13, and any other value (including blank, which Val reads as
    ''' 0) selects type-1 and Text10.
    ''' </summary>
    Public WithEvents Text14 As System.Windows.Forms.TextBox
    Public WithEvents Text16 As System.Windows.Forms.TextBox
    Public WithEvents Text17 As System.Windows.Forms.TextBox
    Public WithEvents MaskEdBox3 As System.Windows.Forms.MaskedTextBox
    Public WithEvents Text3 As System.Windows.Forms.TextBox
    Public WithEvents MSHFlexGrid1 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Public WithEvents txtReverseBasisGross As System.Windows.Forms.TextBox
    Public WithEvents Text12 As System.Windows.Forms.TextBox
    Public WithEvents Label38 As System.Windows.Forms.Label
    Public WithEvents cbReverserChargeBasis As System.Windows.Forms.CheckBox
    Public WithEvents cbAdvancePayment As System.Windows.Forms.CheckBox
    Public WithEvents Command9 As System.Windows.Forms.Button
    Public WithEvents Command3 As System.Windows.Forms.Button
    Public WithEvents Text13 As System.Windows.Forms.TextBox
    Public WithEvents Text10 As System.Windows.Forms.TextBox
    Public WithEvents Label37 As System.Windows.Forms.Label
    ''' <summary>
    ''' Element 0 of this button array receives focus whenever Picture2 or Picture3 gets focus.
    ''' </summary>
    Public WithEvents Command6 As Microsoft.VisualBasic.Compatibility.VB6.ButtonArray

    ''' <summary>
    ''' Rejects text that is not a date unless the mask is still blank, so an untouched field may be
    ''' left empty. A parseable date is still rejected when DateCheck returns 1, but it is
    ''' reformatted through DateFormat either way. Setting eventArgs.Cancel to True keeps focus in
    ''' the box.
    ''' </summary>
    Private Sub MaskEdBox3_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles MaskEdBox3.Validating
        On Error Resume Next
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim IChk As Integer
        If IsDate(MaskEdBox3.Text) = False Then
            If IsMaskDateBlank(MaskEdBox3) = False Then
                Cancel = True
            End If
        Else
            IChk = DateCheck(MaskEdBox3)
            If IChk = 1 Then
                Cancel = True
            End If
            MaskEdBox3.Text = DateFormat(MaskEdBox3)
        End If
        eventArgs.Cancel = Cancel
        Cancel = False
        IChk = 0
    End Sub
    ''' <summary>
    ''' Double-click and Enter (keyAscii 13 in the handler below) both remove the current grid item,
    ''' using the routine that matches Text14's type.
    ''' </summary>
    Private Sub MSHFlexGrid1_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.DblClick
        On Error Resume Next
        If Val(Text14.Text) = 3 Then
            SK_RemoveMultiVoucherGridType3Item(Me)
        Else
            SK_RemoveMultiVoucherGridType1Item(Me)
        End If
    End Sub
    Private Sub MSHFlexGrid1_KeyPressEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent) Handles MSHFlexGrid1.KeyPressEvent
        On Error Resume Next
        If eventArgs.keyAscii = 13 Then
            If Val(Text14.Text) = 3 Then
                SK_RemoveMultiVoucherGridType3Item(Me)
            Else
                SK_RemoveMultiVoucherGridType1Item(Me)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Row 0 is skipped so only data rows are highlighted; the Leave and LeaveCell handlers repaint
    ''' the same cell white, so only the cell with focus stays yellow.
    ''' </summary>
    Private Sub MSHFlexGrid1_EnterCell(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.EnterCell
        On Error Resume Next
        If MSHFlexGrid1.Row > 0 Then
            MSHFlexGrid1.CellBackColor = System.Drawing.Color.Yellow
        End If
    End Sub
    Private Sub MSHFlexGrid1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.Enter
        On Error Resume Next
        If MSHFlexGrid1.Row > 0 Then
            MSHFlexGrid1.CellBackColor = System.Drawing.Color.Yellow
        End If
    End Sub
    Private Sub MSHFlexGrid1_KeyDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyDownEvent) Handles MSHFlexGrid1.KeyDownEvent
        On Error Resume Next
        ' Bit value 2 of the shift mask is the Ctrl key, so for example shift = 3 (Shift+Ctrl)
        ' still counts as Ctrl down.
        Dim CtrlDown As Object = (eventArgs.shift And 2) > 0
        ' Ctrl+A, or F9 with no modifier, leaves the grid for the next entry box; F9 pressed
        ' together with Shift, Ctrl or Alt is ignored.
        If (eventArgs.keyCode = System.Windows.Forms.Keys.A And CtrlDown) Or (eventArgs.keyCode = System.Windows.Forms.Keys.F9 And eventArgs.shift = 0) Then
            If Val(Text14.Text) = 3 Then
                Text13.Focus()
            Else
                Text10.Focus()
            End If
        End If
        ' Escape moves focus out of the grid to Text12.
        If eventArgs.keyCode = System.Windows.Forms.Keys.Escape Then
            Text12.Focus()
        End If
        CtrlDown = Nothing
    End Sub
    Private Sub MSHFlexGrid1_LeaveCell(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.LeaveCell
        On Error Resume Next
        If MSHFlexGrid1.Row > 0 Then
            MSHFlexGrid1.CellBackColor = System.Drawing.Color.White
        End If
    End Sub
    Private Sub MSHFlexGrid1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.Leave
        On Error Resume Next
        If MSHFlexGrid1.Row > 0 Then
            MSHFlexGrid1.CellBackColor = System.Drawing.Color.White
        End If
    End Sub
    ''' <summary>
    ''' Both picture boxes pass focus straight on to the first button, so they never keep it.
    ''' </summary>
    Private Sub Picture2_GotFocus() Handles Picture2.GotFocus
        On Error Resume Next
        Command6(0).Focus()
    End Sub
    Private Sub Picture3_GotFocus() Handles Picture3.GotFocus
        On Error Resume Next
        Command6(0).Focus()
    End Sub
    ''' <summary>
    ''' Rebuilds the whole screen for the voucher number now in Text1, in a fixed order: clear, then
    ''' read the record, then fetch the bill-adjustment labels, then run the previous/next lookup,
    ''' then apply the reverse-charge state. Because of On Error Resume Next, a failing helper or
    ''' query does not stop the later steps.
    ''' </summary>
    Private Sub Text1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.TextChanged
        On Error Resume Next
        Dim Sql As String = String.Empty
        Dim IChk As Integer
        Dim MJP As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim MJPQuery As QueryDef
        Dim TotalRecord As Integer
        Dim BasisAmount As Integer
        Label37.Text = "0.00"
        ' A positive Text17 triggers JK_RejectAll on the mjournal table for this window handle
        ' before the new number is checked and saved.
        If Val(Text17.Text) > 0 Then
            pmsessgballMjournal.JK_RejectAll(Text19.Text, "mjournal", (Me.Handle.ToInt32), 1, Text1)
        End If
        SK_CheckMultiStrSno(Text1, Text19, "Mno", "noofitem", "MJournal", G_Con, (Me.Handle.ToInt32))
        SK_SavemultiStrSno(Text1, "Mno", "MJournal", G_Con, (Me.Handle.ToInt32))
        ' The money-detail form is closed and replaced by a new instance, so details from the
        ' previous voucher are not carried over; the calls below receive the new instance.
        jkfrmAdvPaymentVoucher.Close()
        jkfrmAdvPaymentVoucher = New frmMoneyDetail
        ' MJRLVoucherClear runs before MJRLVoucherRecordRead so fields the new record does not
        ' fill are left blank rather than stale.
        MJRLVoucherClear(Me, pmsFrmRevChargVhrobjControl)
        MJRLVoucherRecordRead(Me, Text1.Text, pmsFrmRevChargVhrobjControl, 0, frmAcGroupHead_MJRL)

        If Check6.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            SK_GetMultiVoucherno(Me, jkfrmAdvPaymentVoucher, 0) 'CHECK VOUCHER NO
        End If
        ' The credit and debit adjustment summaries are fetched separately with the two ADJ_TYPE
        ' values for multi-journal entries.
        LBLCRADJ.Text = Sk_GetBillAdjDetail(Text1.Text, ADJ_TYPE.ADJ_MJRNCR) 'CR BILL ADJ
        LBLDRADJ.Text = Sk_GetBillAdjDetail(Text1.Text, ADJ_TYPE.ADJ_MJRNDR) 'DR BILL ADJ
        ' A non-blank Text16 is passed twice as a filter and sets the last argument True;
        ' otherwise empty strings and False are passed. The same pair of calls appears in the
        ' key-up handler.
        If Text16.Text.Trim <> "" Then
            pmsessgballMjournal.SK_PrevMultiStrSnoDAOAll(Me, 0, Text1, Text16.Text, "mno", "", "mjournal", Db, MaskEdBox1.Text, "mdate", 0, 0, 0, Text19.Text, 0, Text16.Text, (Me.Handle.ToInt32), True)
        Else
            pmsessgballMjournal.SK_PrevMultiStrSnoDAOAll(Me, 0, Text1, "", "mno", "", "mjournal", Db, MaskEdBox1.Text, "mdate", 0, 0, 0, Text19.Text, 0, "", (Me.Handle.ToInt32), False)
        End If

        IChk = CheckAccount(MSHFlexGrid1, 1, 1)
        '-----------------12 DEC 2017(+)
        Sql = "PARAMETERS pMno Text ( 255 ); select ReverseChargeBasisAmount as tot from Mjournal where mno=pMno "
        ' The PARAMETERS clause lets the voucher number be bound as a typed parameter instead of
        ' being concatenated into the SQL text.
        MJPQuery = Db.CreateQueryDef("", Sql)
        MJPQuery.Parameters("pMno").Value = Text1.Text
        MJP = MJPQuery.OpenRecordset(RecordsetTypeEnum.dbOpenDynaset)
        ' For a DAO dynaset RecordCount is nonzero once at least one row has matched, so
        ' BasisAmount stays 0 when the voucher has no Mjournal row. A null amount is also treated
        ' as 0.
        TotalRecord = MJP.RecordCount
        If TotalRecord > 0 Then
            BasisAmount = IIf(MJP("tot").Value Is System.DBNull.Value, 0, MJP("tot").Value)
        End If
        ' BasisAmount is an Integer, so the stored amount is rounded before this test: 250.75
        ' becomes 251 and the box below shows 250.75. A stored 0.4 rounds to 0 and takes the else
        ' branch.
        If BasisAmount > 0 Then
            Me.cbReverserChargeBasis.Checked = True
            txtReverseBasisGross.Visible = True
            Me.txtReverseBasisGross.Text = Format(MJP("tot").Value, "########0.00")
            Me.Label38.Visible = True
            Me.cbReverserChargeBasis.Visible = True

            ' Reverse-charge and advance payment are kept exclusive: with a basis amount present,
            ' the advance-payment box is hidden and unchecked.
            Me.cbAdvancePayment.Visible = False
            Me.cbAdvancePayment.CheckState = CheckState.Unchecked
        Else
            Me.cbReverserChargeBasis.Checked = False
            Me.cbAdvancePayment.Visible = True
            Me.txtReverseBasisGross.Visible = False
            Me.txtReverseBasisGross.Visible = False
            Me.txtReverseBasisGross.Text = ""
            Me.Label38.Visible = False
            ' Only when Command3's caption is "&Modify" does a checked advance-payment box hide
            ' the reverse-charge option; in other modes the reverse-charge checkbox keeps its
            ' earlier visibility.
            If Me.Command3.Text = "&Modify" Then
                Me.cbAdvancePayment.Visible = True
                If Me.cbAdvancePayment.CheckState = CheckState.Checked Then
                    Me.cbReverserChargeBasis.Visible = False
                Else
                    Me.cbReverserChargeBasis.Visible = True
                End If
            End If
        End If

        '-----------------12 DEC 2017(-)

        rKCheckAccountMJRL(Me, MSHFlexGrid1, 1)
        ' A Tag of 2 sends focus to the date box once after loading; clearing the Tag stops later
        ' text changes from repeating the jump.
        If Val(Text1.Tag) = 2 Then
            MaskEdBox1.Focus()
            Text1.Tag = ""
        End If
        Sql = Nothing
        IChk = 0
        MJP = Nothing
        TotalRecord = 0
        BasisAmount = 0
    End Sub
    Private Sub Text1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Enter
        On Error Resume Next
        TextSelect(Text1)
        Frame11.Visible = False
        Text1.BackColor = System.Drawing.Color.Lime
    End Sub
    ''' <summary>
    ''' Escape acts as the commit key for the voucher number: it reserves the number for this
    ''' computer, validates it, saves it, and then picks the next field. It runs the same checks as
    ''' Text1_Validating but reports them with messages and refocusing.
    ''' </summary>
    Private Sub Text1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyDown
        On Error Resume Next
        Dim CmpName As String = String.Empty
        CmpName = My.Computer.Name
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            If Sk_MultiStrNoCreatable(Text1, "Mno", "noofitem", "MJournal", G_Con, CmpName, "", (Me.Handle.ToInt32)) = False Then
                MsgBox("Please Try Other Voucher No !!!" & Chr(13) & "Voucher No Reserved By " & CmpName & " ???", MsgBoxStyle.Information)
                Text1.Focus()
            Else
                If SK_VchMnoValidate(Me, Text1.Text) = False Then
                    MsgBox("Please Enter Valid Voucher No ???", MsgBoxStyle.Information)
                    Text1.Focus()
                Else
                    ' The Select on the save result only handles True; a failed save leaves focus
                    ' where it is without any message.
                    Select Case SK_SavemultiStrSno(Text1, "Mno", "MJournal", G_Con, (Me.Handle.ToInt32))
                        Case True
                            If Check4.CheckState = System.Windows.Forms.CheckState.Checked Then
                                If Check6.CheckState = System.Windows.Forms.CheckState.Unchecked Then
                                    SK_GetMultiVoucherno(Me, jkfrmAdvPaymentVoucher, 0) 'CHECK VOUCHER NO
                                End If
                            End If
                            ' With Check6 checked the number must be new: SK_AvailableVoucherno
                            ' returning False lets entry continue, and True reports a duplicate.
                            If Check6.CheckState = System.Windows.Forms.CheckState.Checked Then
                                If SK_AvailableVoucherno(Text1.Text) = False Then
                                    ' Check7 checked routes focus to Text3; otherwise focus goes
                                    ' to Text13 or Text10 according to Text14's type.
                                    If Check7.CheckState = System.Windows.Forms.CheckState.Checked Then
                                        Text3.Focus()
                                    Else
                                        If Val(Text14.Text) = 3 Then
                                            Text13.Focus()
                                        Else
                                            Text10.Focus()
                                        End If
                                    End If
                                Else
                                    MsgBox("Please Try Other Voucher No !!!" & Chr(13) & "Voucher No Already Exists ???", MsgBoxStyle.Information)
                                    Text1.Focus()
                                End If
                            Else
                                If Check7.CheckState = System.Windows.Forms.CheckState.Checked Then
                                    Text3.Focus()
                                Else
                                    If Val(Text14.Text) = 3 Then
                                        Text13.Focus()
                                    Else
                                        Text10.Focus()
                                    End If
                                End If
                            End If
                    End Select
                End If
            End If
        End If
        CmpName = Nothing
    End Sub
    Private Sub Text1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text1.KeyPress
        On Error Resume Next
        KeyF(eventArgs)

        ' Lower-case letters a to z (codes 97 to 122) are upper-cased, so typing 'b' (98) stores
        ' 'B' (66), before SK_SerialNoValidate examines the character with Check4.
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar)).ToString.ToUpper()
        End If

        Call SK_SerialNoValidate(Asc(eventArgs.KeyChar), Check4)
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    Private Sub Text1_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyUp
        On Error Resume Next
        Dim Sql As String = String.Empty
        Dim Tg As String = String.Empty
        Dim W As String = String.Empty
        Dim L As String = String.Empty
        Dim F As String = String.Empty
        ' A valid date must be in MaskEdBox1 before the lookup helper receives it, so an
        ' unparseable entry is replaced with today's date in dd/MM/yyyy.
        If Not IsDate(MaskEdBox1.Text) Then MaskEdBox1.Text = Format(Today, "dd/MM/yyyy")
        If Text16.Text.Trim <> "" Then
            ' The key code is passed through so SK_PrevMultiStrSnoDAOAll can react to the
            ' navigation keys itself.
            pmsessgballMjournal.SK_PrevMultiStrSnoDAOAll(Me, eventArgs.KeyCode, Text1, Text16.Text, "mno", "", "mjournal", Db, MaskEdBox1.Text, "mdate", 0, 0, 0, Text19.Text, 0, Text16.Text, (Me.Handle.ToInt32), True)
        Else
            pmsessgballMjournal.SK_PrevMultiStrSnoDAOAll(Me, eventArgs.KeyCode, Text1, "", "mno", "", "mjournal", Db, MaskEdBox1.Text, "mdate", 0, 0, 0, Text19.Text, 0, "", (Me.Handle.ToInt32), False)
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 Then

            If Check6.CheckState = System.Windows.Forms.CheckState.Unchecked Then
                ' The selection window gets 11 column headings, 11 widths and 11 flags, given by
                ' position; the three lists must keep the same count and order.
                Tg = "VCH NO,VCH DATE,PARTY NAME,AMOUNT,MOP,MOP DATE,MOP NO,MOP PAY,MOP BANK,CLEAR DATE,NARRATION"
                W = "2000,1500,3000,1500,1000,1500,2000,2000,2000,1500,4000"
                F = "1,1,1,1,1,1,1,1,1,1,1"
                If Check6.CheckState = System.Windows.Forms.CheckState.Unchecked Then
                    Sql = Sk_MultiVchNoGridSQL(Me)
                Else
                    Sql = Sk_MultiVchNoGridSQLAll(Me)
                End If
                L = Sk_MultiVchNoGridSQLAll(Me)
                Sk_MultiColSelectionWindow(Text1, Sql, G_Con, Text1, Tg, W, F, 1, 0, Nothing, "LIST OF MULTI-VOUCHER", 0, 1, L, 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
            End If
        End If


        ' After F2 the lookup runs again with key code 0, so the number chosen in the selection
        ' window loads its neighbours without being treated as a keystroke.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 Then
            If Text16.Text.Trim <> "" Then
                pmsessgballMjournal.SK_PrevMultiStrSnoDAOAll(Me, 0, Text1, Text16.Text, "mno", "", "mjournal", Db, MaskEdBox1.Text, "mdate", 0, 0, 0, Text19.Text, 0, Text16.Text, (Me.Handle.ToInt32), True)
            Else
                pmsessgballMjournal.SK_PrevMultiStrSnoDAOAll(Me, 0, Text1, "", "mno", "", "mjournal", Db, MaskEdBox1.Text, "mdate", 0, 0, 0, Text19.Text, 0, "", (Me.Handle.ToInt32), False)
            End If
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Insert Then
            ' The mask is removed before blanking the text and then reapplied, which clears
            ' whatever partial value the mask held before today's date is written.
            MaskEdBox1.Mask = ""
            MaskEdBox1.Text = ""
            MaskEdBox1.Mask = "##/##/####"
            MaskEdBox1.Text = Format(Today, "dd/MM/yyyy")
            ' JK_AcceptAll runs only when Text1 is empty or all spaces.
            If Not (Text1.Text.Trim.Length) > 0 Then
                pmsessgballMjournal.JK_AcceptAll(Text1.Text, "mjournal", (Me.Handle.ToInt32))
            End If
        End If
        Sql = Nothing
        Tg = Nothing
        W = Nothing
        F = Nothing
        L = Nothing
    End Sub
    Private Sub Text1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Leave
        Text1.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text1_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text1.Validating
        On Error Resume Next
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim CmpName As String = String.Empty
        CmpName = My.Computer.Name
        ' Validation is skipped when focus is moving to Command9, so that button can be reached
        ' even with an invalid voucher number.
        If Me.ActiveControl.Name = "Command9" Then
            eventArgs.Cancel = Cancel
            Exit Sub
        End If
        If Sk_MultiStrNoCreatable(Text1, "Mno", "noofitem", "MJournal", G_Con, CmpName, "", (Me.Handle.ToInt32)) = False Then
            MsgBox("Please Try Other Voucher No !!!" & Chr(13) & "Voucher No Reserved By " & CmpName & " ???", MsgBoxStyle.Information)
            Cancel = True
            Text1.Focus()
        Else

            If SK_VchMnoValidate(Me, Text1.Text) = False Then
                Cancel = True
            Else
                ' Unlike the Escape path, a failed save cancels the focus change. Check4 is reset
                ' after the voucher number is fetched, so the fetch happens once rather than on
                ' every validation.
                Select Case SK_SavemultiStrSno(Text1, "Mno", "MJournal", G_Con, "")
                    Case False
                        Cancel = True
                    Case Else
                        If Check4.CheckState = System.Windows.Forms.CheckState.Checked Then
                            If Check6.CheckState = System.Windows.Forms.CheckState.Unchecked Then
                                SK_GetMultiVoucherno(Me, jkfrmAdvPaymentVoucher, 0) 'CHECK VOUCHER NO
                            End If
                            Check4.CheckState = System.Windows.Forms.CheckState.Unchecked
                        End If
                        If Check6.CheckState = System.Windows.Forms.CheckState.Checked Then
                            If SK_AvailableVoucherno(Text1.Text) = True Then
                                MsgBox("Please Try Other Voucher No !!!" & Chr(13) & "Voucher No Already Exists ???", MsgBoxStyle.Information)
                                Cancel = True
                                Text1.Focus()
                            End If
                        End If
                End Select
            End If
        End If
        ' Cancel is copied back only at the end, so every failing check above blocks leaving
        ' Text1.
        eventArgs.Cancel = Cancel
        Cancel = False
        CmpName = Nothing
    End Sub

End Class
