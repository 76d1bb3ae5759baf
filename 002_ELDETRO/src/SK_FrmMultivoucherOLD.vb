' Keyboard, focus and validation handlers for the text boxes of a voucher entry form, written as
' part of the partial class SK_FrmMultiVoucher. Most boxes turn lime while focused, pass their
' keys to the shared Keyb and KeyF helpers, and fold lowercase letters to uppercase. Text7 holds a
' party name. A double-click, or Enter on a blank or rejected value, opens a party selection
' window built from the Party, groupaccount and District tables, narrowed by the CR or DR choice
' in Text13. When Text7 gains focus, or Enter is pressed on an accepted value, the party's balance
' is shown in Label37 as Dr. or Cr. The remark boxes Text36, Text37 and Text5 hand their
' keystrokes to Sk_ModNMaster.NMasterCall together with a column name and the Mjournal table.
Option Strict Off
Option Explicit On

Imports ADODB
Imports DateFormatDll
Partial Friend Class SK_FrmMultiVoucher
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents is needed so that the Handles Text6.* and Handles Text5.* clauses below can
    ''' attach their handlers to these two boxes.
    ''' </summary>
    Public WithEvents Text6 As System.Windows.Forms.TextBox
    Public WithEvents Text5 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Each KeyPress handler here first calls KeyF and then replaces KeyChar for ASCII codes 97 to
    ''' 122 (a to z) with the uppercase letter, so typing b puts B in the box; every other character
    ''' passes through unchanged.
    ''' </summary>
    Private Sub Text35_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text35.KeyPress
        ' On Error Resume Next skips any statement that fails and carries on with the next one, so
        ' these handlers never raise to the caller.
        On Error Resume Next
        KeyF(eventArgs)
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar)).ToString.ToUpper
        End If
    End Sub
    Private Sub Text36_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text36.Enter
        On Error Resume Next
        TextSelect(Text36)
    End Sub
    Private Sub Text36_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text36.KeyDown
        On Error Resume Next

        Keyb(eventArgs)

        ' NMasterCall receives the key event, this form, the box, the open connection G_Con, the
        ' caret position and selection length, the column name Remarks2 and the table name
        ' Mjournal; Text37 passes Remarks1 instead.
        Call Sk_ModNMaster.NMasterCall(eventArgs, Me, Text36, G_Con, Text36.SelectionStart, Text36.SelectionLength, "Remarks2", "Mjournal", "")

        ' Key code 27 is Escape. It moves focus to Text12 only after Keyb and NMasterCall have
        ' already received the key.
        If (eventArgs.KeyCode = 27) Then Text12.Focus()
    End Sub
    Private Sub Text36_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text36.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar)).ToString.ToUpper
        End If
    End Sub
    Private Sub Text37_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text37.Enter
        On Error Resume Next
        TextSelect(Text37)
    End Sub
    Private Sub Text37_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text37.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
        Call Sk_ModNMaster.NMasterCall(eventArgs, Me, Text37, G_Con, Text37.SelectionStart, Text37.SelectionLength, "Remarks1", "Mjournal", "")

        ' Escape leaves the remark box for Text12 here, just as it does from Text36.
        If (eventArgs.KeyCode = 27) Then Text12.Focus()
    End Sub
    Private Sub Text37_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text37.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar)).ToString.ToUpper
        End If
    End Sub
    Private Sub Text4_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text4.Enter
        On Error Resume Next
        TextSelect(Text4)
        ' Each Enter handler selects the text through TextSelect and paints the box lime; the
        ' matching Leave handler resets the colour, so the focused field stands out.
        Text4.BackColor = Color.Lime
    End Sub
    Private Sub Text4_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text4.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub
    Private Sub Text4_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text4.KeyPress
        On Error Resume Next
        ' KeyAscii is a local copy of the original character code. Assigning to it does not change
        ' eventArgs, so only the KeyChar assignment affects what reaches the box.
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        KeyF(eventArgs)
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar)).ToString.ToUpper
            If KeyAscii = 39 Then
                KeyAscii = 0
            End If
        End If
        KeyAscii = 0
    End Sub
    Private Sub Text4_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text4.Leave
        Text4.BackColor = Color.White
    End Sub
    Private Sub Text5_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text5.Enter
        On Error Resume Next
        TextSelect(Text5)
        Text5.BackColor = Color.Lime
    End Sub
    Private Sub Text5_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text5.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
        ' Text5 uses the same NMasterCall routing as the remark boxes, but with the column name
        ' mopbank in the Mjournal table.
        Call Sk_ModNMaster.NMasterCall(eventArgs, Me, Text5, G_Con, Text5.SelectionStart, Text5.SelectionLength, "mopbank", "Mjournal", "")
    End Sub
    Private Sub Text5_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text5.KeyPress
        On Error Resume Next
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        KeyF(eventArgs)
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar)).ToString.ToUpper
            If KeyAscii = 39 Then
                KeyAscii = 0
            End If
        End If
        KeyAscii = 0
    End Sub
    Private Sub Text5_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text5.Leave
        Text5.BackColor = Color.White
    End Sub
    Private Sub Text6_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text6.Enter
        On Error Resume Next
        TextSelect(Text6)
    End Sub
    Private Sub Text6_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text6.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub
    Private Sub Text6_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text6.KeyPress
        On Error Resume Next
        ' Same pattern as Text4 and Text5: KeyF runs first, then lowercase letters are raised to
        ' uppercase in KeyChar.
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        KeyF(eventArgs)
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar)).ToString.ToUpper
            If KeyAscii = 39 Then
                KeyAscii = 0
            End If
        End If
        KeyAscii = 0
    End Sub
    ''' <summary>
    ''' Opens the party picker on a double-click. It uses the same query and column layout as the
    ''' Enter path in Text7_KeyPress, but does not check the current text first.
    ''' </summary>
    Private Sub Text7_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text7.DoubleClick
        Dim Fields As String
        Dim strsql As String
        Dim selgrpstr As String
        Dim strarr1 As String
        Dim selflgarr1 As String
        Dim OrgSql As String
        On Error Resume Next
        Fields = ""
        strsql = ""
        selgrpstr = ""
        strarr1 = ""
        selflgarr1 = ""
        OrgSql = ""
        ' The 18 headings here, the 18 widths in strarr1 and the 18 flags in selflgarr1 line up by
        ' position with the 18 columns of the SELECT. Adding a column means extending all four
        ' lists in the same order.
        Fields = "P.CODE,PARTY NAME,ADDRESS1,ADDRESS2,CITY,STATE,DISTRICT,PINCODE,PHONE1,PHONE2,PHONE3," & "BST NO,CST NO,DL NO,FAX NO,EMAIL,GROUP UNDER,CONTACT PERSON"
        strarr1 = "1000,3000,3000,3000,2000,2000,2000,2000,1500,1500,1500,2000,2000,2000,2000,2000,2000,3000"
        selflgarr1 = "1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1"
        ' Text13 chooses the side. CR is filtered through Text21 and VchCrtypedetail and targets
        ' Text8; DR uses Text23, VchDrtypedetail and Text9. Any other value opens no window.
        If Text13.Text = "CR" Then
            If Val(Text21.Text) > 0 Then
                ' When the flag box holds a positive number, the list is limited to account types
                ' returned by a subquery on detail rows whose Val(Sno) matches Text15. Apostrophes
                ' in Text15 are doubled, so 1'2 becomes '1''2' in the SQL text.
                selgrpstr = "Select Account From VchCrtypedetail Where Val(Sno) = '" & Replace(Text15.Text, "'", "''") & "'"
                ' District is right-outer-joined to the Party/groupaccount join, so a party row is
                ' kept even when it has no matching district or group; those columns then come
                ' back null. Rows are ordered by party name.
                strsql = "Select Party.Pcode As Pcode , Party.Pname As Party , Party.Address1 As Ad1 , Party.Address2 As Ad2, Party.city As City,Party.state As State ,District.Districtname As Dist,Party.Pincode As Pin,Party.Phone1 As Ph1,Party.Phone2 As Ph2 , Party.Phone3 As Ph3," & "Party.bstno as Bstno,Party.cstno As Cstno,Party.dlno As dlno,Party.faxno As fax,Party.email As Email,groupaccount.groupname As Acc , Party.contactperson As Cperson " & "From District Right Outer Join (Party Left Outer Join groupaccount" & " on Party.accounttype = groupaccount.groupaccno)" & " on Party.Partydistrict = District.Districtno" & " Where Party.accounttype In (" & selgrpstr & ") Order By Party.Pname"
            Else
                ' With a zero or blank flag box, every party is offered, whatever its account
                ' type.
                strsql = "Select Party.Pcode As Pcode , Party.Pname As Party , Party.Address1 As Ad1 , Party.Address2 As Ad2, Party.city As City,Party.state As State ,District.Districtname As Dist,Party.Pincode As Pin,Party.Phone1 As Ph1,Party.Phone2 As Ph2 , Party.Phone3 As Ph3," & "Party.bstno as Bstno,Party.cstno As Cstno,Party.dlno As dlno,Party.faxno As fax,Party.email As Email,groupaccount.groupname As Acc , Party.contactperson As Cperson " & "From District Right Outer Join (Party Left Outer Join groupaccount" & " on Party.accounttype = groupaccount.groupaccno)" & " on Party.Partydistrict = District.Districtno" & " Order By Party.Pname"
            End If
            OrgSql = strsql
            ' The picker receives Text7, the query twice (as strsql and as OrgSql), G_Con, the CR
            ' target Text8, the column lists, a window title and the font specification MS Sans
            ' Serif;10;0;0;0;1, with the rest passed as literals.
            Sk_MultiColSelectionWindow(Text7, strsql, G_Con, Text8, Fields, strarr1, selflgarr1, 1, 0, Nothing, "PARTY SELECTION WINDOW", 0, 1, OrgSql, 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
            ' SK_Strvalidate is then called with Text7 and Text24 against the Pcode and Pname
            ' columns of Party. Its Boolean result is not used here, but it decides the flow in
            ' Text7_KeyPress and Text7_Validating.
            Call SK_Strvalidate(Text7, Text24, "Pcode", "Pname", "Party", G_Con, "")
        ElseIf Text13.Text = "DR" Then
            If Val(Text23.Text) > 0 Then
                selgrpstr = "Select Account From VchDrtypedetail Where Val(Sno) = '" & Replace(Text15.Text, "'", "''") & "'"
                strsql = "Select Party.Pcode As Pcode , Party.Pname As Party , Party.Address1 As Ad1 , Party.Address2 As Ad2, Party.city As City,Party.state As State ,District.Districtname As Dist,Party.Pincode As Pin,Party.Phone1 As Ph1,Party.Phone2 As Ph2 , Party.Phone3 As Ph3," & "Party.bstno as Bstno,Party.cstno As Cstno,Party.dlno As dlno,Party.faxno As fax,Party.email As Email,groupaccount.groupname As Acc , Party.contactperson As Cperson " & "From District Right Outer Join (Party Left Outer Join groupaccount" & " on Party.accounttype = groupaccount.groupaccno)" & " on Party.Partydistrict = District.Districtno" & " Where Party.accounttype In (" & selgrpstr & ") Order By Party.Pname"
            Else
                strsql = "Select Party.Pcode As Pcode , Party.Pname As Party , Party.Address1 As Ad1 , Party.Address2 As Ad2, Party.city As City,Party.state As State ,District.Districtname As Dist,Party.Pincode As Pin,Party.Phone1 As Ph1,Party.Phone2 As Ph2 , Party.Phone3 As Ph3," & "Party.bstno as Bstno,Party.cstno As Cstno,Party.dlno As dlno,Party.faxno As fax,Party.email As Email,groupaccount.groupname As Acc , Party.contactperson As Cperson " & "From District Right Outer Join (Party Left Outer Join groupaccount" & " on Party.accounttype = groupaccount.groupaccno)" & " on Party.Partydistrict = District.Districtno" & " Order By Party.Pname"
            End If
            OrgSql = strsql
            ' The DR branch is the same call as the CR one, except that Text9 replaces Text8 as
            ' the target control.
            Sk_MultiColSelectionWindow(Text7, strsql, G_Con, Text9, Fields, strarr1, selflgarr1, 1, 0, Nothing, "PARTY SELECTION WINDOW", 0, 1, OrgSql, 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
            Call SK_Strvalidate(Text7, Text24, "Pcode", "Pname", "Party", G_Con, "")
        End If
        strsql = Nothing
        selgrpstr = Nothing
        Fields = Nothing
        strarr1 = Nothing
        selflgarr1 = Nothing
        OrgSql = Nothing

    End Sub
    ''' <summary>
    ''' When Text7 gains focus, the code in Text24 is looked up in Mytable3 and, if it is found,
    ''' that party's balance is written to Label37.
    ''' </summary>
    Private Sub Text7_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text7.Enter
        Dim NEWBAL As String
        Dim strcode As String
        Dim PCode As Integer
        Dim BALdate As Date


        On Error Resume Next
        NEWBAL = ""
        strcode = ""
        TextSelect(Text7)
        Text7.BackColor = Color.Lime

        strcode = Text24.Text.Trim

        ' Seek with = positions Mytable3 on an exact match of strcode in its current index.
        ' NoMatch reports a miss, and in that case Label37 keeps its previous text.
        Mytable3.Seek("=", strcode)

        If Not Mytable3.NoMatch Then
            PCode = Mytable3.Fields("pcode").Value
            ' The balance is requested for the day after the date typed in MaskEdBox1, so an
            ' entered date D reaches ReturnBalance as D plus one day.
            BALdate = CDate(MaskEdBox1.Text).AddDays(1)
            NEWBAL = ReturnBalance(PCode, BALdate, 1, 1, Nothing, Nothing)

            ' A positive balance is shown as a debit; zero or negative is negated and shown as a
            ' credit. For example, 1234.5 gives 1234.50 Dr., -250 gives 250.00 Cr., and 0 gives
            ' 0.00 Cr.
            If NEWBAL > 0 Then
                Label37.Text = Format(Val(NEWBAL), "########0.00") & " Dr."
            Else
                Label37.Text = Format(Val(NEWBAL * -1), "########0.00") & " Cr."
            End If
        End If
        NEWBAL = Nothing
        strcode = Nothing
        PCode = 0
    End Sub
    Private Sub Text7_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text7.KeyDown
        On Error Resume Next
        ' KeyData carries its modifier flags above the low 16 bits. Integer division by &H10000
        ' leaves 1 for Shift, 2 for Ctrl and 4 for Alt, added together. Ctrl+A is &H20041, which
        ' gives 2, so Shift And 2 is nonzero.
        Dim Shift As Integer = eventArgs.KeyData \ &H10000
        Dim CTRL_MASK As Object
        CTRL_MASK = (Shift And 2) > 0
        ' Ctrl+A, or F9 with no modifier at all, moves into MSHFlexGrid1 at row 1, column 0 and
        ' colours that cell yellow. The jump needs at least one row after row 0, so nothing
        ' happens when Rows is 1 or less.
        If (eventArgs.KeyCode = System.Windows.Forms.Keys.A And CTRL_MASK) Or (eventArgs.KeyCode = System.Windows.Forms.Keys.F9 And Shift = 0) Then
            If (MSHFlexGrid1.Rows > 1) Then
                MSHFlexGrid1.Focus()
                MSHFlexGrid1.Row = 1
                MSHFlexGrid1.Col = 0
                MSHFlexGrid1.CellBackColor = Color.Yellow
            End If
        End If

        Keyb(eventArgs)

        If (eventArgs.KeyCode = 27) Then Text12.Focus()
        ' Code 27 is Escape and code 35 is the End key; both send focus to Text12 after Keyb has
        ' seen the key.
        If (eventArgs.KeyCode = 35) Then Text12.Focus()

        Shift = 0
        CTRL_MASK = Nothing
    End Sub
    ''' <summary>
    ''' Enter (code 13) either opens the party picker or shows the balance. The picker opens when
    ''' Text7 is blank or SK_Strvalidate rejects it; otherwise the balance lookup runs and the key
    ''' is then passed to KeyF.
    ''' </summary>
    Private Sub Text7_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text7.KeyPress

        Dim NewBal As String
        Dim strcode As String
        Dim PCode As Integer
        Dim BalDate As Date
        Dim Fields As String
        Dim strsql As String
        Dim selgrpstr As String
        Dim strarr1 As String
        Dim selflgarr1 As String
        Dim OrgSql As String
        On Error Resume Next
        NewBal = ""
        strcode = ""
        Fields = ""
        strsql = ""
        selgrpstr = ""
        strarr1 = ""
        selflgarr1 = ""
        OrgSql = ""
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar)).ToString.ToUpper
        End If
        If Asc(eventArgs.KeyChar) = 13 Then
            ' VB's Or does not short-circuit, so SK_Strvalidate runs and may update Text24 even
            ' when Text7 is blank.
            If Text7.Text.Trim = "" Or Not SK_Strvalidate(Text7, Text24, "Pcode", "Pname", "Party", G_Con, "") Then
                Fields = "P.CODE,PARTY NAME,ADDRESS1,ADDRESS2,CITY,STATE,DISTRICT,PINCODE,PHONE1,PHONE2,PHONE3," & "BST NO,CST NO,DL NO,FAX NO,EMAIL,GROUP UNDER,CONTACT PERSON"
                strarr1 = "1000,3000,3000,3000,2000,2000,2000,2000,1500,1500,1500,2000,2000,2000,2000,2000,2000,3000"
                selflgarr1 = "1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1"
                If Text13.Text = "CR" Then
                    If Val(Text21.Text) > 0 Then
                        selgrpstr = "Select Account From VchCrtypedetail Where Val(Sno) = '" & Replace(Text15.Text, "'", "''") & "'"
                        strsql = "Select Party.Pcode As Pcode , Party.Pname As Party , Party.Address1 As Ad1 , Party.Address2 As Ad2, Party.city As City,Party.state As State ,District.Districtname As Dist,Party.Pincode As Pin,Party.Phone1 As Ph1,Party.Phone2 As Ph2 , Party.Phone3 As Ph3," & "Party.bstno as Bstno,Party.cstno As Cstno,Party.dlno As dlno,Party.faxno As fax,Party.email As Email,groupaccount.groupname As Acc , Party.contactperson As Cperson " & "From District Right Outer Join (Party Left Outer Join groupaccount" & " on Party.accounttype = groupaccount.groupaccno)" & " on Party.Partydistrict = District.Districtno" & " Where Party.accounttype In (" & selgrpstr & ") Order By Party.Pname"
                    Else
                        strsql = "Select Party.Pcode As Pcode , Party.Pname As Party , Party.Address1 As Ad1 , Party.Address2 As Ad2, Party.city As City,Party.state As State ,District.Districtname As Dist,Party.Pincode As Pin,Party.Phone1 As Ph1,Party.Phone2 As Ph2 , Party.Phone3 As Ph3," & "Party.bstno as Bstno,Party.cstno As Cstno,Party.dlno As dlno,Party.faxno As fax,Party.email As Email,groupaccount.groupname As Acc , Party.contactperson As Cperson " & "From District Right Outer Join (Party Left Outer Join groupaccount" & " on Party.accounttype = groupaccount.groupaccno)" & " on Party.Partydistrict = District.Districtno" & " Order By Party.Pname"
                    End If
                    OrgSql = strsql
                    Sk_MultiColSelectionWindow(Text7, strsql, G_Con, Text8, Fields, strarr1, selflgarr1, 1, 0, Nothing, "PARTY SELECTION WINDOW", 0, 1, OrgSql, 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
                    Call SK_Strvalidate(Text7, Text24, "Pcode", "Pname", "Party", G_Con, "")
                ElseIf Text13.Text = "DR" Then
                    If Val(Text23.Text) > 0 Then
                        selgrpstr = "Select Account From VchDrtypedetail Where Val(Sno) = '" & Replace(Text15.Text, "'", "''") & "'"
                        strsql = "Select Party.Pcode As Pcode , Party.Pname As Party , Party.Address1 As Ad1 , Party.Address2 As Ad2, Party.city As City,Party.state As State ,District.Districtname As Dist,Party.Pincode As Pin,Party.Phone1 As Ph1,Party.Phone2 As Ph2 , Party.Phone3 As Ph3," & "Party.bstno as Bstno,Party.cstno As Cstno,Party.dlno As dlno,Party.faxno As fax,Party.email As Email,groupaccount.groupname As Acc , Party.contactperson As Cperson " & "From District Right Outer Join (Party Left Outer Join groupaccount" & " on Party.accounttype = groupaccount.groupaccno)" & " on Party.Partydistrict = District.Districtno" & " Where Party.accounttype In (" & selgrpstr & ") Order By Party.Pname"
                    Else
                        strsql = "Select Party.Pcode As Pcode , Party.Pname As Party , Party.Address1 As Ad1 , Party.Address2 As Ad2, Party.city As City,Party.state As State ,District.Districtname As Dist,Party.Pincode As Pin,Party.Phone1 As Ph1,Party.Phone2 As Ph2 , Party.Phone3 As Ph3," & "Party.bstno as Bstno,Party.cstno As Cstno,Party.dlno As dlno,Party.faxno As fax,Party.email As Email,groupaccount.groupname As Acc , Party.contactperson As Cperson " & "From District Right Outer Join (Party Left Outer Join groupaccount" & " on Party.accounttype = groupaccount.groupaccno)" & " on Party.Partydistrict = District.Districtno" & " Order By Party.Pname"
                    End If
                    OrgSql = strsql
                    Sk_MultiColSelectionWindow(Text7, strsql, G_Con, Text9, Fields, strarr1, selflgarr1, 1, 0, Nothing, "PARTY SELECTION WINDOW", 0, 1, OrgSql, 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
                    Call SK_Strvalidate(Text7, Text24, "Pcode", "Pname", "Party", G_Con, "")
                End If
            Else
                ' On this path the lookup key comes from Text10, whereas Text7_Enter reads Text24.
                ' The seek, the balance date and the Dr./Cr. formatting are otherwise identical.
                strcode = Text10.Text.Trim

                Mytable3.Seek("=", strcode)

                If Not Mytable3.NoMatch Then
                    PCode = Mytable3.Fields("pcode").Value
                    BalDate = CDate(MaskEdBox1.Text).AddDays(1)
                    NewBal = ReturnBalance(PCode, BalDate, 1, 1, Nothing, Nothing)

                    If NewBal > 0 Then
                        Label37.Text = Format(Val(NewBal), "########0.00") & " Dr."
                    Else
                        Label37.Text = Format(Val(NewBal * -1), "########0.00") & " Cr."
                    End If
                End If

                ' KeyF is reached only here in this handler. Other keys, and an Enter that opens
                ' the picker, never pass through it.
                KeyF(eventArgs)

            End If
        End If

        NewBal = Nothing
        strcode = Nothing
        strsql = Nothing
        selgrpstr = Nothing
        Fields = Nothing
        strarr1 = Nothing
        selflgarr1 = Nothing
        OrgSql = Nothing
        PCode = 0
    End Sub
    Private Sub Text7_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text7.Leave
        ' FromOle reads &HC0FFFF in blue-green-red order, giving red FF, green FF and blue C0, a
        ' pale yellow rather than the white the other boxes return to.
        Text7.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
    End Sub
    Private Sub Text7_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text7.Validating
        On Error Resume Next
        Dim Cancel As Boolean = eventArgs.Cancel
        ' Setting Cancel on Validating keeps focus in Text7 for as long as SK_Strvalidate returns
        ' False, so a name that fails the Party check cannot be left. Otherwise the incoming
        ' Cancel value is written back unchanged.
        If Not SK_Strvalidate(Text7, Text24, "Pcode", "Pname", "Party", G_Con, "") Then Cancel = True
        eventArgs.Cancel = Cancel
        Cancel = False
    End Sub
    Private Sub Text8_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text8.Enter
        On Error Resume Next
        TextSelect(Text8)
        Text8.BackColor = Color.Lime
    End Sub
    Private Sub Text8_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text8.KeyDown
        On Error Resume Next

        Keyb(eventArgs)

        If (eventArgs.KeyCode = 35) Then Text12.Focus()
    End Sub
    Private Sub Text8_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text8.KeyPress
        On Error Resume Next
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        KeyF(eventArgs)
        ' KeyValidate maps the typed code, and its result replaces KeyChar, so whatever it returns
        ' is what enters Text8. This runs after KeyF has seen the original key.
        KeyAscii = KeyValidate(KeyAscii)
        eventArgs.KeyChar = Chr(KeyAscii)
        KeyAscii = 0
    End Sub
    Private Sub Text8_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text8.Leave
        On Error Resume Next
        ' On leaving, the amount is reformatted to two decimals. Val reads only the leading
        ' number, so 12.5 becomes 12.50, 12abc becomes 12.00 and non-numeric text becomes 0.00.
        Text8.Text = Format(Val(Text8.Text), "########0.00")
        Text8.BackColor = Color.White
    End Sub
    Private Sub Text9_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text9.Enter
        On Error Resume Next
        TextSelect(Text9)
        Text9.BackColor = Color.Lime
    End Sub
    Private Sub Text9_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text9.KeyDown
        On Error Resume Next
        Keyb(eventArgs)

        ' As in Text8, code 35 (End) moves focus to Text12 after Keyb has handled the key.
        If (eventArgs.KeyCode = 35) Then Text12.Focus()
    End Sub

End Class
