' Handles focus, key and validation events for the party, Dr/Cr side and amount fields of a
' journal entry form. Text58 holds the side, which decides whether Text4 or Text5 takes the
' amount, and clears the party in Text3. Text3 finds a party by name in Mytable3 through the
' "party2" index and shows its balance in Label23. Text4 and Text5 enable Command4 once a side, a
' party and a positive amount are all present. The flags Showpcode and ShowDRCR, shared across the
' form, open each selection popup automatically only on the first entry, and most handlers run
' under On Error Resume Next, so a failing statement is skipped rather than aborting the handler.
Imports pmsCommonNet4v2.PmsCommon
Imports DateFormatDll.Module1
Imports pmsCommonNet4v2.Module2
Imports System.Math
Imports Microsoft.Office.Interop.Access
Imports Microsoft.VisualBasic.Compatibility
Partial Friend Class Form888
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Enabled only by the amount handlers below, when Text58 and Text3 are non-empty and the
    ''' active amount is above zero; any zero or blank amount disables it.
    ''' </summary>
    Public WithEvents Command4 As System.Windows.Forms.Button

    Private Sub Text23_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text23.Enter
        On Error Resume Next
        Dim tststr As String
        If tststr <> "" Then
            Text23.Text = tststr
            tststr = ""
        End If
        TextSelect(Text23)
        Text23.BackColor = System.Drawing.Color.Lime
        Dim pcode, pname, add1, SQSQ As String
        pcode = String.Empty
        pname = String.Empty
        add1 = String.Empty
        SQSQ = String.Empty
        ' Showpcode is set before the popup opens, so the party list appears automatically only on
        ' the first entry into Text23; later visits just highlight the field.
        If Showpcode = False Then
            Showpcode = True
            ' The list opens when the box is blank or SK_Strvalidate returns False for its
            ' contents against the party table; a code that already validates skips the popup.
            If LTrim(RTrim(Text23.Text)) = "" Or SK_Strvalidate(Text23, Text56, "pcode", "pname", "party", G_Con, "") = False Then
                ' The first string lists six column captions, the second holds six matching
                ' numbers, and the third holds five flags; all three are passed positionally to
                ' the selection window.
                pcode = "PCODE,PARTYNAME,ADDRESS1,ADDRESS2,CITY,STATE"
                pname = "1000,2200,1200,1200,1200,1200"
                add1 = "1,1,1,1,1"
                ' Limits the list to parties with Accounttype 30 whose StaffPerson is 0 or 2,
                ' sorted by name.
                SQSQ = "SELECT PCODE,PNAME,address1,address2,city,state FROM PARTY where Accounttype=30 And (StaffPerson=2 Or StaffPerson=0) order By PNAME"
                Call Sk_MultiColSelectionWindow(Text23, SQSQ, G_Con, Command1, pcode, pname, add1, 1, 0, Nothing, "LIST OF PARTY", 0, 1, SQSQ, 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
                ' Called again after the selection window returns, so the check runs on whatever
                ' code Text23 holds at that point.
                SK_Strvalidate(Text23, Text56, "pcode", "pname", "party", G_Con, "")
            End If
        End If
        pcode = Nothing
        pname = Nothing
        add1 = Nothing
        SQSQ = Nothing
    End Sub
    Private Sub Text23_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text23.KeyDown
        On Error Resume Next
        ' Escape moves focus straight to Command1, before Keyb sees the key.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            Command1.Focus()
        End If
        Keyb(eventArgs)
    End Sub

    Private Sub Text23_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text23.KeyPress
        On Error Resume Next
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        ' Lowercase a to z (codes 97 to 122) are replaced with their uppercase letters, so typed
        ' codes reach the lookups in capitals; for example "p" (112) becomes "P" (80).
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar)).ToString.ToUpper()
        KeyAscii = Asc(eventArgs.KeyChar)
        Dim pcode, pname, add1, SQSQ As String
        pcode = String.Empty
        pname = String.Empty
        add1 = String.Empty
        SQSQ = String.Empty
        ' On Enter (13), a non-blank code that fails validation opens the same party list as
        ' Text23_Enter; a blank box or a valid code goes to KeyF instead.
        If KeyAscii = 13 Then
            If Text23.Text.Trim <> "" And SK_Strvalidate(Text23, Text56, "pcode", "pname", "party", G_Con, "") = False Then
                pcode = "PCODE,PARTYNAME,ADDRESS1,ADDRESS2,CITY,STATE"
                pname = "1000,2200,1200,1200,1200,1200"
                add1 = "1,1,1,1,1"
                SQSQ = "SELECT PCODE,PNAME,address1,address2,city,state FROM PARTY where Accounttype=30 And (StaffPerson=2 Or StaffPerson=0) order By PNAME"
                Call Sk_MultiColSelectionWindow(Text23, SQSQ, G_Con, Command1, pcode, pname, add1, 1, 0, Nothing, "LIST OF PARTY", 0, 1, SQSQ, 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
                SK_Strvalidate(Text23, Text56, "pcode", "pname", "party", G_Con, "")
            Else
                KeyF(eventArgs)
            End If
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        ' A key code of 0 marks the key as handled so the text box discards it.
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    Private Sub Text23_Leave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text23.Leave
        On Error Resume Next
        ' The OLE value &HC0FFFF restores the idle background after the Lime focus colour set on
        ' entry.
        Text23.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
    End Sub
    Private Sub Text23_MouseMove(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Text23.MouseMove
        On Error Resume Next
        Dim Button As Integer = eventArgs.Button \ &H100000
        Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
        Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)
    End Sub
    Private Sub Text27_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text27.KeyDown
        On Error Resume Next
        ' Text27, Text34, Text46 and Text47 only forward keys to the shared Keyb and KeyF
        ' handlers.
        Keyb(eventArgs)
    End Sub
    Private Sub Text27_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text27.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub
    Private Sub Text3_TextChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text3.TextChanged
        On Error Resume Next
        ' SetBalanceJ runs on every edit before the lookup, so the form is updated even when the
        ' typed name matches no party.
        Call SetBalanceJ(Me)
        ' Seek with "=" needs the table's index set first; "party2" is the index searched by the
        ' trimmed party name.
        Mytable3.Index = "party2"

        If Text3.Text.Length >= 0 Then
            Text3.SelectionStart = 0
            Text3.SelectionLength = Len(Text3.Text)
        End If

        Dim Code As Integer
        Dim tmppname As String
        tmppname = Text3.Text.Trim
        Mytable3.Seek("=", tmppname)
        If Mytable3.NoMatch = False Then
            ' Code stays 0 when the name is not found, so the balance below is requested for code
            ' 0.
            Code = Mytable3.Fields.Item("pcode").Value
        End If
        Dim RV As Double
        If Label23.Visible = True Then
            ' The balance is asked for one day after the date in Text2, and only while Label23 is
            ' visible; otherwise RV stays 0.
            RV = ReturnBalance(Code, CDate(Text2.Text).AddDays(1), 1, 1, Nothing, Nothing)
        End If
        ' Positive values are shown as debit and everything else as credit with the sign removed,
        ' so -1250.5 prints "1250.50 Cr." and 0 prints "0.00 Cr.".
        If RV > 0 Then
            Label23.Text = Format(RV, "########0.00") & " Dr."
        Else
            Label23.Text = Format(RV * -1, "########0.00") & " Cr."
        End If
    End Sub
    Private Sub Text3_DoubleClick(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text3.DoubleClick
        On Error Resume Next
        ' A double-click opens the company list for the journal, the same list Enter opens on an
        ' empty Text3.
        Call dmLoadCompanyListForJOURNAL(Me)
    End Sub
    Private Sub Text3_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text3.Enter
        On Error Resume Next
        Dim RV As Double
        Dim Code As Integer
        Dim testpname As String
        testpname = String.Empty
        ' Resets Text58 to the pale yellow idle colour, RGB 255, 255, 192.
        Text58.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Dim tmpstr As String
        If tmpstr <> "" Then
            Text3.Text = tmpstr
            tmpstr = ""
        End If
        Text3.BackColor = System.Drawing.Color.Lime
        Mytable3.Index = "party2"
        ' Selecting the whole name on entry lets the user overwrite it by typing.
        If Text3.Text.Length >= 0 Then
            Text3.SelectionStart = 0
            Text3.SelectionLength = Len(Text3.Text)
        End If
        testpname = Text3.Text.Trim
        Mytable3.Seek("=", testpname)
        ' Unlike Text3_TextChanged, the label is updated only when the name is found, so an
        ' unmatched name leaves the previous balance in view.
        If Mytable3.NoMatch = False Then
            Code = Mytable3.Fields.Item("pcode").Value
            If Label23.Visible = True Then
                RV = ReturnBalance(Code, CDate(Text2.Text).AddDays(1), 1, 1, Nothing, Nothing)
            End If
            If RV > 0 Then
                Label23.Text = Format(RV, "########0.00") & " Dr."
            Else
                Label23.Text = Format(RV * -1, "########0.00") & " Cr."
            End If
        End If

        RV = Nothing
        testpname = Nothing
    End Sub
    Private Sub Text3_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text3.KeyDown
        On Error Resume Next
        Dim RV As Double
        Dim Code As Integer
        Dim testpname As String
        testpname = String.Empty
        Mytable3.Index = "party2"
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Down Then
        ElseIf eventArgs.KeyCode = System.Windows.Forms.Keys.Return Then
            If Text3.Text = "" Then
                Call dmLoadCompanyListForJOURNAL(Me)
            Else
                testpname = Text3.Text.Trim
                Mytable3.Seek("=", testpname)
                If Mytable3.NoMatch = False Then
                    Code = Mytable3.Fields.Item("pcode").Value
                    If Label23.Visible = True Then
                        RV = ReturnBalance(Code, CDate(Text2.Text).AddDays(1), 1, 1, Nothing, Nothing)
                    End If
                    If RV > 0 Then
                        Label23.Text = Format(RV, "########0.00") & " Dr."
                    Else
                        Label23.Text = Format(RV * -1, "########0.00") & " Cr."
                    End If
                    ' SendKeys "{TAB}" moves focus to the next control in tab order, as if the
                    ' user had pressed Tab.
                    Call System.Windows.Forms.SendKeys.Send("{TAB}")
                Else
                    MsgBox("Account Not Found", MsgBoxStyle.OkOnly, "Ledger")
                    Text3.Focus()
                End If
            End If
        End If
        ' The index goes back to "party1" after every key, so any other code using Mytable3 finds
        ' it on that index.
        Mytable3.Index = "party1"
        Keyb(eventArgs)
        RV = Nothing
        testpname = Nothing
        Code = Nothing
    End Sub
    Private Sub Text3_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text3.KeyPress
        ' Runs without On Error, and uppercases a to z the same way as Text23_KeyPress.
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar)).ToString.ToUpper()
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    Private Sub Text3_Leave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text3.Leave
        On Error Resume Next
        Text3.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
    End Sub
    Private Sub Text3_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text3.Validating
        Dim Tbl As Dao.Recordset
        On Error Resume Next
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim Pname As String
        Dim rw As Integer
        Dim start As String
        Dim Rstr1 As String
        Dim Rstr2 As String
        Rstr1 = String.Empty
        Rstr2 = String.Empty
        ' A blank party is accepted at once and does not cancel validation.
        If Text3.Text.Trim.Length = 0 Then GoTo Escape
        rw = 0
        ' Text58 is uppercased here, so "Dr" and "dr" both match "DR"; a blank side accepts the
        ' party unchecked.
        start = Text58.Text.ToUpper
        If start = "" Then
            GoTo Escape
        ElseIf start = "DR" Then
            Rstr1 = "select party.pname from party where accounttype in (select groupaccount.groupaccno from groupaccount where ((groupaccno <> 16 or groupunder <> 16) or (groupaccno <> 17 or groupunder <> 17)))"
            Tbl = Db.OpenRecordset(Rstr1, Dao.RecordsetTypeEnum.dbOpenDynaset)
            Text5.Enabled = False
            Text4.Enabled = True
        ElseIf start = "CR" Then
            Rstr2 = "select party.pname from party where accounttype in (select groupaccount.groupaccno from groupaccount where ((groupaccno <> 16 or groupunder <> 16) or (groupaccno <> 17 or groupunder <> 17)))"
            Tbl = Db.OpenRecordset(Rstr2, Dao.RecordsetTypeEnum.dbOpenDynaset)
            Text5.Enabled = True
            Text4.Enabled = False
        End If
        Pname = Text3.Text.Trim.ToUpper
        ' Scans every returned name and sets rw to 1 on an exact match with the uppercased entry;
        ' rw left at 0 means no match.
        If Tbl.RecordCount > 0 Then
            Tbl.MoveFirst()
            Do While Not Tbl.EOF
                If Pname = Tbl.Fields.Item("pname").Value Then rw = 1
                Tbl.MoveNext()
            Loop
        Else
        End If
        ' Cancelling keeps focus in Text3 until a listed party name is entered.
        If rw = 0 Then Cancel = True
Escape:
        eventArgs.Cancel = Cancel
        Cancel = False
        Pname = Nothing
        'UPGRADE_NOTE: Object Tbl may not be destroyed until it is garbage collected. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6E35BFF6-CD74-4B09-9689-3E1A43DF8969"'
        Tbl = Nothing
        start = Nothing
        rw = Nothing
        Rstr1 = Nothing
        Rstr2 = Nothing
    End Sub
    Private Sub Text34_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text34.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub
    Private Sub Text34_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text34.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub
    Private Sub Text4_TextChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text4.TextChanged
        On Error Resume Next
        ' Worked case: with Text58 "Dr", Text3 "ABC" and Text4 "150", Val gives 150 and Command4
        ' is enabled; with Text4 "" or "0", Val gives 0 and Command4 is disabled while Text4 stays
        ' editable.
        If Not Text58.Text = "" And Not Text3.Text = "" And Val(Text4.Text) > 0 Then
            Command4.Enabled = True
            Text4.Enabled = True
        ElseIf Val(Text4.Text) = 0 Then
            Command4.Enabled = False
            Text4.Enabled = True
        Else
            Command4.Enabled = False
        End If
    End Sub
    Private Sub Text4_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text4.Enter
        On Error Resume Next
        TextSelect(Text4)
        Text4.BackColor = System.Drawing.Color.Lime
        If Not Text58.Text = "" And Not Text3.Text = "" And Val(Text4.Text) > 0 Then
            Command4.Enabled = True
            Text4.Enabled = True
            ' SelectionLength is set after TextSelect so the whole amount stays selected for
            ' overwriting.
            If Text4.Text.Length >= 0 Then Text4.SelectionLength = Text4.Text.Length
        ElseIf Val(Text4.Text) = 0 Then
            Command4.Enabled = False
            Text4.Enabled = True
            If Text4.Text.Length >= 0 Then Text4.SelectionLength = Text4.Text.Length
        Else
            Command4.Enabled = False
        End If
    End Sub
    Private Sub Text4_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text4.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub
    Private Sub Text4_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text4.KeyPress
        On Error Resume Next
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        ' Enter moves on with a Tab only when the amount is above zero; otherwise focus stays for
        ' correction.
        If KeyAscii = 13 Then
            If Val(Text4.Text) > 0 Then
                Call System.Windows.Forms.SendKeys.Send("{TAB}")
            End If
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    Private Sub Text4_Leave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text4.Leave
        On Error Resume Next
        Text4.BackColor = System.Drawing.Color.White
        ' Val reads leading digits only, so "12.5abc" becomes "12.50" and "abc" becomes "0.00".
        Text4.Text = Format(Val(Text4.Text), "#########0.00")
    End Sub
    ''' <summary>
    ''' WinForms raises Leave before Validating, so the text checked here has already been
    ''' reformatted by Text4_Leave.
    ''' </summary>
    Private Sub Text4_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text4.Validating
        On Error Resume Next
        Dim Cancel As Boolean = eventArgs.Cancel
        ' A blank amount passes, while non-numeric text or a negative value cancels validation and
        ' keeps focus in Text4.
        If IsNumeric(Text4.Text) = False Then
            If Text4.Text.Trim.Length > 0 Then Cancel = True
        ElseIf Val(Text4.Text) < 0 Then
            Cancel = True
        Else
            Text4.Text = Format(Val(Text4.Text), "########0.00")
        End If
        eventArgs.Cancel = Cancel
        Cancel = False
    End Sub
    Private Sub Text46_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text46.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub
    Private Sub Text46_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text46.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub
    Private Sub Text47_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text47.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub
    Private Sub Text5_TextChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text5.TextChanged
        On Error Resume Next
        ' Mirrors Text4_TextChanged for the credit amount: Command4 needs a side, a party and a
        ' positive Text5.
        If Not Text58.Text = "" And Not Text3.Text = "" And Val(Text5.Text) > 0 Then
            Command4.Enabled = True
            Text5.Enabled = True
        ElseIf Val(Text5.Text) = 0 Then
            Command4.Enabled = False
            Text5.Enabled = True
        Else
            Command4.Enabled = False
        End If
    End Sub
    Private Sub Text5_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text5.Enter
        On Error Resume Next
        TextSelect(Text5)
        Text5.BackColor = System.Drawing.Color.Lime
        If Not Text58.Text = "" And Not Text3.Text = "" And Val(Text5.Text) > 0 Then
            Command4.Enabled = True
            Text5.Enabled = True
            If Text5.Text.Length >= 0 Then Text5.SelectionLength = Text5.Text.Length
        ElseIf Val(Text5.Text) = 0 Then
            Command4.Enabled = False
            Text5.Enabled = True
            If Text5.Text.Length >= 0 Then Text5.SelectionLength = Text5.Text.Length
        Else
            Command4.Enabled = False
        End If
    End Sub
    Private Sub Text5_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text5.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub
    Private Sub Text5_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text5.KeyPress
        On Error Resume Next
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        If KeyAscii = 13 Then
            ' As in Text4_KeyPress, Enter tabs on only when Val of the amount is above zero.
            If Val(Text5.Text) > 0 Then
                Call System.Windows.Forms.SendKeys.Send("{TAB}")
            End If
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    Private Sub Text5_Leave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text5.Leave
        On Error Resume Next
        Text5.BackColor = System.Drawing.Color.White
        ' Same formatting as Text4_Leave: "7" becomes "7.00" and blank becomes "0.00".
        Text5.Text = Format(Val(Text5.Text), "#########0.00")
    End Sub
    Private Sub Text5_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text5.Validating
        ' Has no On Error handler; otherwise it applies the same rules as Text4_Validating.
        Dim Cancel As Boolean = eventArgs.Cancel
        If IsNumeric(Text5.Text) = False Then
            If Text5.Text.Trim.Length > 0 Then Cancel = True
        ElseIf Val(Text5.Text) < 0 Then
            Cancel = True
        Else
            Text5.Text = Format(Val(Text5.Text), "########0.00")
        End If
        eventArgs.Cancel = Cancel
        Cancel = False
    End Sub
    Private Sub Text58_TextChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text58.TextChanged
        On Error Resume Next
        Dim start As String
        start = String.Empty
        start = Text58.Text
        ' The comparisons are case-sensitive, so only "Dr" and "Cr" exactly as offered by the
        ' selection list switch the amount boxes; any other text clears and disables both.
        If start = "Dr" Then
            Text5.Enabled = False
            Text5.Text = ""
            Text4.Enabled = True
        ElseIf start = "Cr" Then
            Text4.Enabled = False
            Text4.Text = ""
        Else
            Text4.Enabled = False
            Text4.Text = ""
            Text5.Text = ""
            Text5.Enabled = False
        End If

        ' Any change of side clears the party, so it has to be chosen again and validated against
        ' the new side.
        Text3.Text = ""
        start = Nothing
    End Sub
    Private Sub Text58_DoubleClick(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text58.DoubleClick
        On Error Resume Next
        Dim start As String
        start = String.Empty
        ' The list text is comma-separated, so the window offers the two entries "Dr" and "Cr"; a
        ' double-click reopens it even after the one automatic popup.
        start = "Dr,Cr"
        Call Sk_SelectionwindowTx(Text58, start, "LIST OF DR/CR", Text3)
        start = Nothing
    End Sub
    Private Sub Text58_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text58.Enter
        On Error Resume Next
        Dim tmpstr As String
        TextSelect(Text58)
        Text58.BackColor = System.Drawing.Color.Lime
        tmpstr = String.Empty
        ' ShowDRCR is set once, so the Dr/Cr list pops up automatically only on the first entry,
        ' and only when the box is empty.
        If ShowDRCR = False Then
            ShowDRCR = True
            If Text58.Text.Trim = "" Then
                tmpstr = "Dr,Cr"
                Call Sk_SelectionwindowTx(Text58, tmpstr, "LIST OF DR/CR", Text3)
            End If
        End If
        ' Command1 and Command3 are enabled when Text6 and Text8 hold equal positive values; if
        ' Text8 is positive but they differ, focus is held in Text58.
        If Val(Text6.Text) = Val(Text8.Text) And Val(Text8.Text) > 0 Then
            Command1.Enabled = True
            Command3.Enabled = True
        ElseIf Val(Text8.Text) > 0 Then
            Text58.Focus()
        End If
        ' Runs on every entry into Text58, passing the journal table, its "mno" and "mdate" fields
        ' and the date in Text2 along with Text1.
        Call SK_PrevMultiStrSnoDAO(0, Text1, "", "mno", "", "journal", Db, Text2.Text, "mdate", 0, 0, 0, False, "")
        tmpstr = Nothing
    End Sub

End Class
