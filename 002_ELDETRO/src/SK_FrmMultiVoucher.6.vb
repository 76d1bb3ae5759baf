' Handles the keyboard, focus and validation events for the multi-voucher form's header boxes and
' remark boxes. The voucher-type box Text2 is filled from a selection window over the Vchtype
' table. Once its name resolves to a positive serial in Text15, SK_GetVchTypedetail loads that
' type's settings and JK_NewMultiSeriesNo_All writes the next MJournal number into Text1, using
' the series in Text16 when one is present. The mode-of-payment box Text3 and the CR/DR box Text13
' pick from fixed lists and send focus onward according to the entry type in Text14. Remark boxes
' Text28 to Text35 share one pattern, and most handlers run under On Error Resume Next, so a
' failing helper is skipped and the handler carries on.
Imports ADODB
Imports System.Drawing.Printing
Imports DateFormatDll
Partial Friend Class SK_FrmMultiVoucher
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Focus target after a mode of payment other than CASH is picked in Text3.
    ''' </summary>
    Public WithEvents Text4 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Hidden while Text3 is empty or holds a prefix of CASH, and shown for any other mode;
    ''' Text3_TextChanged drives this.
    ''' </summary>
    Public WithEvents Picture1 As System.Windows.Forms.Panel
    ''' <summary>
    ''' Control array whose elements cannot hold focus: entering any element moves focus straight to
    ''' Command6(0).
    ''' </summary>
    Public WithEvents Text18 As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray

    Private Sub Text13_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text13.KeyPress
        On Error Resume Next
        Dim SqlStr As String = String.Empty
        ' Codes 97 to 122 are the lower-case letters a to z, so typing 'd' is rewritten to 'D'
        ' before the box shows it; any other key passes through unchanged.
        If (Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122) Then eventArgs.KeyChar = CChar(Chr(Asc(eventArgs.KeyChar)).ToString.ToUpper)
        If Asc(eventArgs.KeyChar) = 13 Then
            ' VB's Or evaluates both sides, so Sk_CRDRValidate runs even when the box is blank;
            ' either a blank or a rejected value opens the CR/DR list.
            If Text13.Text.Trim = "" Or Sk_CRDRValidate(Me, Text13) = False Then
                ' A comma-separated list of fixed choices is passed here in place of a SQL query,
                ' as the Tx variant of the selection window expects.
                SqlStr = "CR,DR"
                Call Sk_SelectionwindowTx(Text13, SqlStr, "CR/DR LIST", Text7)
                ' Checks the picked value again and discards the result; Text13_Validating still
                ' stops focus from leaving while the value is rejected.
                Sk_CRDRValidate(Me, Text13)
            Else
                ' KeyF gets the Enter key only when the current value already passes validation.
                KeyF(eventArgs)
            End If
        End If
        SqlStr = Nothing
    End Sub
    Private Sub Text13_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text13.Leave
        ' OLE colours are stored as BGR, so &HC0FFFF is red FF, green FF and blue C0, a pale
        ' yellow that every box in this form gets back when focus leaves it.
        Text13.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
    End Sub


    Private Sub Text13_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text13.Validating
        On Error Resume Next
        ' Copies the incoming Cancel flag, sets it when validation fails and writes it back; a
        ' True Cancel keeps focus in the box until CR or DR is accepted.
        Dim Cancel As Boolean = eventArgs.Cancel
        If Sk_CRDRValidate(Me, Text13) = False Then
            Cancel = True
        End If
        eventArgs.Cancel = Cancel
        Cancel = False

    End Sub


    Private Sub Text14_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text14.TextChanged
        On Error Resume Next
        ' Every edit of the entry type, including programmatic ones, re-applies the voucher-type
        ' design to the whole form.
        SK_GetVchTypeDesign(Me)
    End Sub


    Private Sub Text18_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text18.Enter
        On Error Resume Next
        Dim Index As Integer = Text18.GetIndex(CType(eventSender, System.Windows.Forms.TextBox))
        ' Focus is handed straight to Command6(0), so these boxes are passed over rather than
        ' edited.
        Command6(0).Focus()

    End Sub

    'UPGRADE_WARNING: Event Text2.DoubleClick has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'

    Private Sub Text2_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.DoubleClick
        Dim SqlStr As String = String.Empty
        Dim Str2 As String = String.Empty
        ' Picks the list query. With Check6 unchecked, every voucher name is listed. With Check6
        ' checked and Text14 equal to 3, only Entype 3 is listed. With any other entry type,
        ' Entype 1 and 2 are listed; for example, Text14 "2" gives In ('1','2').
        If Check6.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            Str2 = "Select Distinct Vchname As B From Vchtype Order By VchName"
        Else
            If Val(Text14.Text) = 3 Then
                Str2 = "Select Distinct Vchname As B From Vchtype Where Val(Entype) = '" & CStr(Val(Text14.Text)) & "' Order By VchName"
            Else
                SqlStr = "'1','2'"
                Str2 = "Select Distinct Vchname As B From Vchtype Where Val(Entype) In (" & SqlStr & ") Order By VchName"
            End If
        End If

        ' Shows the list and writes the chosen name into Text2; MaskEdBox1 and 0 are passed on to
        ' the selection window.
        Call Sk_Selectionwindow(Text2, Str2, "VOUCHER TYPE LIST", Pms.G_Con, MaskEdBox1, 0)
        ' Looks the chosen name up in Vchtype and puts its Sno into Text15; an unmatched name
        ' leaves no positive serial there.
        SK_Strvalidate(Text2, Text15, "Sno", "Vchname", "Vchtype", Pms.G_Con, "")
        ' A positive serial means a known voucher type, and only then are details, numbering,
        ' focus and caption updated.
        If Val(Text15.Text) > 0 Then
            SK_GetVchTypedetail(Me)
            ' A blank Text16 numbers with the series flag False. Otherwise Text16 is passed as the
            ' series with the flag True. Both read MJournal's mno and mdate for the date in
            ' MaskEdBox1, and CDate raises an exception here when that box holds no valid date,
            ' because this handler has no On Error Resume Next.
            If Text16.Text.Trim = "" Then
                pmsessgballMjournal.JK_NewMultiSeriesNo_All(Text1, Text16.Text, CStr(CDate(MaskEdBox1.Text)), Text19.Text, "MJournal", "mno", "mdate", False, 0, CStr(Handle.ToInt32), 0)
                ' Lets pending window messages run so the new number appears in Text1 before focus
                ' moves.
                System.Windows.Forms.Application.DoEvents()
            Else
                pmsessgballMjournal.JK_NewMultiSeriesNo_All(Text1, Text16.Text, CStr(CDate(MaskEdBox1.Text)), Text19.Text, "MJournal", "mno", "mdate", True, 0, CStr(Handle.ToInt32), 0)
                System.Windows.Forms.Application.DoEvents()
            End If
            Sk_GetVchnameButtonFocus(Me, Text2.Text)
            ' The caption shows the chosen voucher type, e.g. " MULTI VOUCHER [ SALES ]".
            Me.Text = " MULTI VOUCHER [ " + LTrim(RTrim(Text2.Text)) + " ]"
        End If
        SqlStr = Nothing
        Str2 = Nothing

    End Sub

    Private Sub Text2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.Enter
        On Error Resume Next
        TextSelect(Text2)
        ' Frame11 is hidden and the box turns lime whenever the voucher-type box gains focus.
        Frame11.Visible = False
        Text2.BackColor = System.Drawing.Color.Lime
        ' SK_PrevMultiStrSnoDAOAll works through the Pms.Db connection rather than G_Con. It gets
        ' Text16 and a True flag when a series is set, and blanks and False when none is.
        If Text16.Text.Trim <> "" Then
            pmsessgballMjournal.SK_PrevMultiStrSnoDAOAll(Me, 0, Text1, Text16.Text, "mno", "", "mjournal", Pms.Db, MaskEdBox1.Text, "mdate", 0, 0, 0, Text19.Text, 0, Text16.Text, CStr(Handle.ToInt32), True)
        Else
            pmsessgballMjournal.SK_PrevMultiStrSnoDAOAll(Me, 0, Text1, "", "mno", "", "mjournal", Pms.Db, MaskEdBox1.Text, "mdate", 0, 0, 0, Text19.Text, 0, "", CStr(Handle.ToInt32), False)
        End If
    End Sub
    Private Sub Text2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text2.KeyDown
        On Error Resume Next
        KeyB(eventArgs)

    End Sub


    Private Sub Text2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text2.KeyPress
        On Error Resume Next
        Dim SqlStr As String = String.Empty
        Dim Str2 As String = String.Empty
        ' RejectValidate sees the raw key code and Check2 before the key is upper-cased.
        Call RejectValidate(CShort(Asc(eventArgs.KeyChar)), Check2)
        If (Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122) Then eventArgs.KeyChar = CChar(Chr(Asc(eventArgs.KeyChar)).ToString.ToUpper)
        If Asc(eventArgs.KeyChar) = 13 Then
            ' Enter on a blank or unknown name repeats the double-click lookup. Enter on a name
            ' that already resolves in Vchtype goes to KeyF without reloading details or
            ' renumbering.
            If Text2.Text.Trim = "" Or SK_Strvalidate(Text2, Text15, "Sno", "Vchname", "Vchtype", Pms.G_Con, "") = False Then

                If Check6.CheckState = System.Windows.Forms.CheckState.Unchecked Then
                    Str2 = "Select Distinct Vchname As B From Vchtype Order By VchName"
                Else
                    If Val(Text14.Text) = 3 Then
                        Str2 = "Select Distinct Vchname As B From Vchtype Where Val(Entype) = '" & CStr(Val(Text14.Text)) & "' Order By VchName"
                    Else
                        SqlStr = "'1','2'"
                        Str2 = "Select Distinct Vchname As B From Vchtype Where Val(Entype) In (" & SqlStr & ") Order By VchName"
                    End If
                End If

                Call Sk_Selectionwindow(Text2, Str2, "VOUCHER TYPE LIST", Pms.G_Con, MaskEdBox1, 0)
                SK_Strvalidate(Text2, Text15, "Sno", "Vchname", "Vchtype", Pms.G_Con, "")
                If Val(Text15.Text) > 0 Then
                    SK_GetVchTypedetail(Me)
                    If Text16.Text.Trim = "" Then
                        pmsessgballMjournal.JK_NewMultiSeriesNo_All(Text1, Text16.Text, CStr(CDate(MaskEdBox1.Text)), Text19.Text, "MJournal", "mno", "mdate", False, 0, CStr(Handle.ToInt32), 0)
                        System.Windows.Forms.Application.DoEvents()
                    Else
                        pmsessgballMjournal.JK_NewMultiSeriesNo_All(Text1, Text16.Text, CStr(CDate(MaskEdBox1.Text)), Text19.Text, "MJournal", "mno", "mdate", True, 0, CStr(Handle.ToInt32), 0)
                        System.Windows.Forms.Application.DoEvents()
                    End If
                    Sk_GetVchnameButtonFocus(Me, Text2.Text)
                    ' Trim gives the same caption text as LTrim(RTrim()) in the double-click
                    ' handler.
                    Text = " MULTI VOUCHER [ " + Text2.Text.Trim + " ]"
                End If
            Else
                KeyF(eventArgs)

            End If
        End If
        SqlStr = Nothing
        Str2 = Nothing

    End Sub

    Private Sub Text2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.Leave
        Text2.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
    End Sub


    Private Sub Text2_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text2.Validating
        On Error Resume Next
        Dim Cancel As Boolean = eventArgs.Cancel
        ' An unresolvable name cancels leaving the box. A valid one reloads details and renumbers
        ' only while Check2 is checked, without the DoEvents calls used in the key and
        ' double-click paths.
        If SK_Strvalidate(Text2, Text15, "Sno", "Vchname", "Vchtype", Pms.G_Con, "") = False Then
            Cancel = True
        Else
            If Check2.CheckState = System.Windows.Forms.CheckState.Checked Then
                If Val(Text15.Text) > 0 Then
                    SK_GetVchTypedetail(Me)
                    If Text16.Text.Trim = "" Then
                        pmsessgballMjournal.JK_NewMultiSeriesNo_All(Text1, Text16.Text, CStr(CDate(MaskEdBox1.Text)), Text19.Text, "MJournal", "mno", "mdate", False, 0, CStr(Handle.ToInt32), 0)
                    Else
                        pmsessgballMjournal.JK_NewMultiSeriesNo_All(Text1, Text16.Text, CStr(CDate(MaskEdBox1.Text)), Text19.Text, "MJournal", "mno", "mdate", True, 0, CStr(Handle.ToInt32), 0)
                    End If
                    Sk_GetVchnameButtonFocus(Me, Text2.Text)
                End If
            End If
        End If
        eventArgs.Cancel = Cancel
        Cancel = False
    End Sub


    Private Sub Text22_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text22.Enter
        On Error Resume Next
        ' Like Text18, this box hands focus on to Command6(0) as soon as it is entered.
        Command6(0).Focus()
    End Sub

    Private Sub Text28_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text28.Enter
        On Error Resume Next
        TextSelect(Text28)
    End Sub
    Private Sub Text28_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text28.KeyDown
        On Error Resume Next
        ' Escape moves focus to Text12, but the same key event still reaches KeyB and NMasterCall
        ' afterwards.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            Text12.Focus()
        End If
        KeyB(eventArgs)
        ' NMasterCall gets the key, the box and its caret position and selection length, bound to
        ' column Remarks5 of Mjournal over G_Con.
        Call NMasterCall(eventArgs, Me, Text28, Pms.G_Con, Text28.SelectionStart, Text28.SelectionLength, "Remarks5", "Mjournal", "")


    End Sub
    Private Sub Text28_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text28.KeyPress
        On Error Resume Next
        ' KeyF runs before the upper-casing below, so it sees the key as typed.
        KeyF(eventArgs)
        If (Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122) Then eventArgs.KeyChar = CChar(Chr(Asc(eventArgs.KeyChar)).ToString.ToUpper)
    End Sub


    Private Sub Text29_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text29.Enter
        On Error Resume Next
        TextSelect(Text29)
    End Sub
    Private Sub Text29_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text29.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            Text12.Focus()
        End If
        KeyB(eventArgs)
        ' Same remark pattern as Text28, bound to column Remarks6.
        Call NMasterCall(eventArgs, Me, Text29, Pms.G_Con, Text29.SelectionStart, Text29.SelectionLength, "Remarks6", "Mjournal", "")


    End Sub
    Private Sub Text29_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text29.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
        If (Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122) Then eventArgs.KeyChar = CChar(Chr(Asc(eventArgs.KeyChar)).ToString.ToUpper)
    End Sub


    Private Sub Text3_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text3.TextChanged
        On Error Resume Next
        ' A blank box or any prefix of CASH (C, CA, CAS, CASH) hides Picture1, so typing CASH
        ' letter by letter never shows the panel. Any other text, such as "CH" or "ECS", shows it.
        If Text3.Text.Trim = "" Or Text3.Text.Trim = "C" Or Text3.Text.Trim = "CA" Or Text3.Text.Trim = "CAS" Or Text3.Text.Trim = "CASH" Then
            Picture1.Visible = False
        Else
            Picture1.Visible = True
        End If
    End Sub

    'UPGRADE_WARNING: Event Text3.DoubleClick has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'

    Private Sub Text3_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text3.DoubleClick
        On Error Resume Next
        Dim SqlStr As String = String.Empty
        ' The four allowed modes of payment, offered as a fixed list.
        SqlStr = "CASH,CHEQUE,DRAFT,ECS"
        Call Sk_SelectionwindowTx(Text3, SqlStr, "MOP LIST", Text3)
        ' Routing after a valid pick: any mode but CASH goes to Text4. CASH goes to Text13 when
        ' the entry type is 3, and to Text10 otherwise.
        If Sk_MOPValidate(Text3) = True Then
            If Text3.Text.Trim <> "CASH" Then
                Text4.Focus()

            Else
                If Val(Text14.Text) = 3 Then
                    Text13.Focus()
                Else
                    Text10.Focus()
                End If
            End If

        End If
        SqlStr = Nothing

    End Sub

    Private Sub Text3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text3.Enter
        On Error Resume Next
        TextSelect(Text30)

        ' Once the cursor reaches the mode-of-payment box, tab stops are switched back on for the
        ' voucher type, number and date boxes so the user can tab back to them.
        If Text2.TabStop = False Then
            Text2.TabStop = True
        End If
        If Text1.TabStop = False Then
            Text1.TabStop = True
        End If
        If MaskEdBox1.TabStop = False Then
            MaskEdBox1.TabStop = True
        End If

        Text3.BackColor = System.Drawing.Color.Lime
    End Sub


    Private Sub Text3_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text3.KeyDown
        On Error Resume Next
        KeyB(eventArgs)
        ' Escape leaves the mode box by the same route as CASH: Text13 for entry type 3, Text10
        ' for any other type.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then

            If Val(Text14.Text) = 3 Then
                Text13.Focus()
            Else
                Text10.Focus()
            End If
        End If

    End Sub

    Private Sub Text3_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text3.KeyPress
        On Error Resume Next
        Dim SqlStr As String = String.Empty
        If (Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122) Then eventArgs.KeyChar = CChar(Chr(Asc(eventArgs.KeyChar)).ToString.ToUpper)
        If Asc(eventArgs.KeyChar) = 13 Then
            ' Enter on a blank or rejected mode opens the list. Enter on an accepted mode goes to
            ' KeyF and skips the routing below.
            If Text3.Text.Trim = "" Or Sk_MOPValidate(Text3) = False Then
                SqlStr = "CASH,CHEQUE,DRAFT,ECS"
                Call Sk_SelectionwindowTx(Text3, SqlStr, "MOP LIST", Text3)
                If Sk_MOPValidate(Text3) = True Then
                    If Text3.Text.Trim <> "CASH" Then
                        Text4.Focus()

                    Else
                        If Val(Text14.Text) = 3 Then
                            Text13.Focus()
                        Else
                            Text10.Focus()
                        End If
                    End If
                End If
            Else
                KeyF(eventArgs)
            End If
        End If
        SqlStr = Nothing

    End Sub
    Private Sub Text3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text3.Leave
        Text3.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
    End Sub


    Private Sub Text3_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text3.Validating
        On Error Resume Next
        Dim Cancel As Boolean = eventArgs.Cancel
        ' Focus stays in the box until Sk_MOPValidate accepts the text.
        If Sk_MOPValidate(Text3) = False Then
            Cancel = True
        End If
        eventArgs.Cancel = Cancel
        Cancel = False

    End Sub


    Private Sub Text30_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text30.Enter
        On Error Resume Next
        TextSelect(Text30)
    End Sub

    Private Sub Text30_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text30.KeyDown
        On Error Resume Next
        KeyB(eventArgs)
        ' Here KeyB runs before the Escape check; both still run for every key.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            Text12.Focus()
        End If
        ' Bound to column Remarks7 of Mjournal.
        Call NMasterCall(eventArgs, Me, Text30, Pms.G_Con, Text30.SelectionStart, Text30.SelectionLength, "Remarks7", "Mjournal", "")


    End Sub
    Private Sub Text30_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text30.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
        If (Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122) Then eventArgs.KeyChar = CChar(Chr(Asc(eventArgs.KeyChar)).ToString.ToUpper)
    End Sub


    Private Sub Text31_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text31.Enter
        On Error Resume Next
        TextSelect(Text31)
    End Sub

    Private Sub Text31_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text31.KeyDown
        On Error Resume Next
        ' Same pattern, bound to column Remarks8.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            Text12.Focus()
        End If
        KeyB(eventArgs)
        Call NMasterCall(eventArgs, Me, Text31, Pms.G_Con, Text31.SelectionStart, Text31.SelectionLength, "Remarks8", "Mjournal", "")


    End Sub
    Private Sub Text31_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text31.KeyPress
        On Error Resume Next
        ' KeyF again sees the unconverted key, because the upper-casing comes after it.
        KeyF(eventArgs)
        If (Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122) Then eventArgs.KeyChar = CChar(Chr(Asc(eventArgs.KeyChar)).ToString.ToUpper)
    End Sub


    Private Sub Text32_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text32.Enter
        On Error Resume Next
        TextSelect(Text32)
    End Sub

    Private Sub Text32_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text32.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            Text12.Focus()
        End If
        KeyB(eventArgs)
        ' Bound to column Remarks9; Escape returns to Text12 as in the other remark boxes.
        Call NMasterCall(eventArgs, Me, Text32, Pms.G_Con, Text32.SelectionStart, Text32.SelectionLength, "Remarks9", "Mjournal", "")


    End Sub
    Private Sub Text32_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text32.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
        If (Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122) Then eventArgs.KeyChar = CChar(Chr(Asc(eventArgs.KeyChar)).ToString.ToUpper)
    End Sub

    Private Sub Text33_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text33.Enter
        On Error Resume Next
        TextSelect(Text33)
    End Sub
    Private Sub Text33_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text33.KeyDown
        On Error Resume Next
        KeyB(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            Text12.Focus()
        End If
        ' Bound to column Remarks10.
        Call NMasterCall(eventArgs, Me, Text33, Pms.G_Con, Text33.SelectionStart, Text33.SelectionLength, "Remarks10", "Mjournal", "")


    End Sub

    Private Sub Text33_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text33.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
        If (Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122) Then eventArgs.KeyChar = CChar(Chr(Asc(eventArgs.KeyChar)).ToString.ToUpper)
    End Sub

    Private Sub Text34_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text34.Enter
        On Error Resume Next
        TextSelect(Text34)
    End Sub

    Private Sub Text34_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text34.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            Text12.Focus()
        End If
        KeyB(eventArgs)
        ' This box is bound to Remarks4, not to the next number after Text33's Remarks10.
        Call NMasterCall(eventArgs, Me, Text34, Pms.G_Con, Text34.SelectionStart, Text34.SelectionLength, "Remarks4", "Mjournal", "")
    End Sub


    Private Sub Text34_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text34.KeyPress
        On Error Resume Next
        ' KeyF first, then a to z are upper-cased.
        KeyF(eventArgs)
        If (Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122) Then eventArgs.KeyChar = CChar(Chr(Asc(eventArgs.KeyChar)).ToString.ToUpper)
    End Sub


    Private Sub Text35_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text35.Enter
        On Error Resume Next
        TextSelect(Text35)
    End Sub

    Private Sub Text35_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text35.KeyDown
        On Error Resume Next
        KeyB(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            Text12.Focus()
        End If
        ' This box is bound to Remarks3, and no KeyPress handler for it appears here, so its keys
        ' are not upper-cased here.
        Call NMasterCall(eventArgs, Me, Text35, Pms.G_Con, Text35.SelectionStart, Text35.SelectionLength, "Remarks3", "Mjournal", "")

    End Sub


End Class
