' Handles keyboard, focus and mouse events for the input boxes of a replace-in / replace-out entry
' form. Each box turns Lime on entry and changes colour again on exit, lower-case letters are
' raised to upper case, and PageUp/PageDown jump between fixed fields before or after the shared
' Keyb/KeyF helpers run. The party box (Text26) and the in-number box (Text27) open database
' selection windows on Enter or double-click and refuse focus loss until their validators accept
' the text. A successful party pick also copies the party's billingon value into txtbillingon. The
' remarks box (Text3) switches between single-line and multiline behaviour by asking
' RkCheckRemarksMultiline on every event, and keeps the KCount field as its Enter counter.
Option Strict Off
Option Explicit On
Imports DateFormatDll
Partial Friend Class SK_FrmReplaceInOut
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so that the Handles clauses in this class can bind event procedures to
    ''' these controls.
    ''' </summary>
    Public WithEvents Command4 As System.Windows.Forms.Button
    Public WithEvents Text43 As System.Windows.Forms.TextBox
    Public WithEvents Text57 As System.Windows.Forms.TextBox
    Public WithEvents Text27 As System.Windows.Forms.TextBox
    Public WithEvents Text73 As System.Windows.Forms.TextBox
    Public WithEvents Text39 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' When checked, the party lookups list rows with accounttype=2 or Supplier = True, under a
    ''' company/supplier title; when unchecked, they list accounttype=1 under a party title.
    ''' </summary>
    Public WithEvents ChKCompSuppRplin As System.Windows.Forms.CheckBox
    Public WithEvents Text31 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Counts consecutive Enter keys typed into Text3 in multiline mode. It is reset on entering
    ''' Text3 and by any other character, and reaching 3 moves focus to txtbillingon.
    ''' </summary>
    Private KCount As Integer

    Private Sub Text25_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text25.Enter
        ' On Error Resume Next makes a failing statement be skipped instead of raising, so each
        ' handler runs to its end even when a call inside it fails.
        On Error Resume Next
        Text25.SelectAll()
        Text25.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text25_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text25.KeyDown
        On Error Resume Next
        ' Windows key code 33 is PageUp and 34 is PageDown; this pair is the field-to-field jump
        ' used throughout the form.
        Dim KeyCode As Short = eventArgs.KeyCode
        Call Keyb(eventArgs)
        If KeyCode = 33 Then
            Text21.Focus()
        End If
        If KeyCode = 34 Then
            Text39.Focus()
        End If
    End Sub

    Private Sub Text25_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text25.KeyPress
        On Error Resume Next
        ' ASCII 97–122 are 'a'–'z'; only those are replaced by their upper-case form before KeyF
        ' sees the key, so digits and symbols pass unchanged.
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = CChar(eventArgs.KeyChar.ToString().ToUpper())
        End If
        Call KeyF(eventArgs)
    End Sub

    Private Sub Text25_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text25.Leave
        On Error Resume Next
        Text25.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub Text25_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Text25.MouseMove
        On Error Resume Next
        Dim MsgS1 As String
        MsgS1 = String.Empty
        MsgS1 = "Please Enter The No of Cases."
        ' The window handle is passed as a 32-bit integer, and the balloon tip appears whenever
        ' the pointer moves over the box.
        ShowToolTip(Text25.Handle.ToInt32, MsgS1, "REPLACE OUT", mdlToolTip.ToolTipStyleEnum.Tip_Balloon, mdlToolTip.ToolTipTypeEnum.Tip_Info, -1, -1)
        MsgS1 = vbNullString
    End Sub

    ''' <summary>
    ''' Command6 is kept in the tab order only while no party name has been typed; once a name is
    ''' present, tabbing skips it.
    ''' </summary>
    Private Sub Text26_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text26.TextChanged
        On Error Resume Next
        If Text26.Text.Trim = "" Then
            Command6.TabStop = True
        Else
            Command6.TabStop = False
        End If
    End Sub

    Private Sub Text26_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text26.DoubleClick
        On Error Resume Next
        Dim Str As String
        Str = String.Empty
        Dim ColName As String
        ColName = String.Empty
        Dim ColWidth As String
        ColWidth = String.Empty
        Dim ColFlag As String
        ColFlag = String.Empty
        ' ColName, ColWidth and ColFlag each hold 18 comma-separated entries, one per column of
        ' the SELECT below (Pcode through Cperson). Adding or removing a column means changing all
        ' four lists together.
        ColName = "P.CODE,PARTY NAME,ADDRESS1,ADDRESS2,CITY,STATE,DISTRICT,PINCODE,PHONE1,PHONE2,PHONE3,LST NO,CST NO,DL NO,FAX NO,EMAIL,GROUP UNDER,CONTACT PERSON"
        ColWidth = "1000,3000,3000,3000,2000,2000,2000,2000,1500,1500,1500,2000,2000,2000,2000,2000,2000,3000"
        ColFlag = "1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1"
        Dim rs As New ADODB.Recordset
        Dim REC As String
        REC = String.Empty
        Dim Counter As Integer
        Counter = 0
        If ChKCompSuppRplin.CheckState = System.Windows.Forms.CheckState.Checked Then
            ' District Right Outer Join over (Party Left Outer Join groupaccount) keeps every
            ' party row even when it has no matching district or group, with Dist and Acc then
            ' null. Only the WHERE clause differs from the else-branch query.
            Str = "Select Party.Pcode As Pcode , Party.Pname As Party , Party.Address1 As Ad1 ,  Party.Address2 As Ad2, Party.city As City,Party.state As State ,District.Districtname As Dist,  Party.Pincode As Pin,Party.Phone1 As Ph1,Party.Phone2 As Ph2 , Party.Phone3 As Ph3,Party.bstno as Bstno,  Party.cstno As Cstno,Party.dlno As dlno,Party.faxno As fax,Party.email As Email,groupaccount.groupname As Acc ,  Party.contactperson As Cperson From District Right Outer Join  (Party Left Outer Join groupaccount on Party.accounttype = groupaccount.groupaccno) on Party.Partydistrict = District.Districtno where accounttype=2 Or Supplier = True Order By Party.Pname"
            ' P_S1 is assigned the same column list with no WHERE filter and is handed to the
            ' selection window alongside Str.
            P_S1 = "Select Party.Pcode As Pcode , Party.Pname As Party , Party.Address1 As Ad1 ,  Party.Address2 As Ad2, Party.city As City,Party.state As State ,District.Districtname As Dist,  Party.Pincode As Pin,Party.Phone1 As Ph1,Party.Phone2 As Ph2 , Party.Phone3 As Ph3,Party.bstno as Bstno,  Party.cstno As Cstno,Party.dlno As dlno,Party.faxno As fax,Party.email As Email,groupaccount.groupname As Acc , Party.contactperson As Cperson From District Right Outer Join  (Party Left Outer Join groupaccount on Party.accounttype = groupaccount.groupaccno) on Party.Partydistrict = District.Districtno Order By Party.Pname"
            ' Text26 is wrapped in parentheses, and Text31 is passed as a further control; the
            ' title string is the only other argument that differs between the two branches.
            Sk_MultiColSelectionWindow((Text26), Str, pms.G_Con, Text31, ColName, ColWidth, ColFlag, 1, 0, vbNullString, "COMPANY/SUPPLIER SELECTION WINDOW", 0, 0, P_S1, 0, vbNullString, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
        Else
            Str = "Select Party.Pcode As Pcode , Party.Pname As Party , Party.Address1 As Ad1 ,  Party.Address2 As Ad2, Party.city As City,Party.state As State ,District.Districtname As Dist,  Party.Pincode As Pin,Party.Phone1 As Ph1,Party.Phone2 As Ph2 , Party.Phone3 As Ph3,Party.bstno as Bstno,  Party.cstno As Cstno,Party.dlno As dlno,Party.faxno As fax,Party.email As Email,groupaccount.groupname As Acc ,  Party.contactperson As Cperson From District Right Outer Join  (Party Left Outer Join groupaccount on Party.accounttype = groupaccount.groupaccno) on Party.Partydistrict = District.Districtno where accounttype=1 Order By Party.Pname"
            P_S1 = "Select Party.Pcode As Pcode , Party.Pname As Party , Party.Address1 As Ad1 ,  Party.Address2 As Ad2, Party.city As City,Party.state As State ,District.Districtname As Dist,  Party.Pincode As Pin,Party.Phone1 As Ph1,Party.Phone2 As Ph2 , Party.Phone3 As Ph3,Party.bstno as Bstno,  Party.cstno As Cstno,Party.dlno As dlno,Party.faxno As fax,Party.email As Email,groupaccount.groupname As Acc , Party.contactperson As Cperson From District Right Outer Join  (Party Left Outer Join groupaccount on Party.accounttype = groupaccount.groupaccno) on Party.Partydistrict = District.Districtno Order By Party.Pname"
            Sk_MultiColSelectionWindow((Text26), Str, pms.G_Con, Text31, ColName, ColWidth, ColFlag, 1, 0, vbNullString, "PARTY SELECTION WINDOW", 0, 0, P_S1, 0, vbNullString, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
        End If
        ' Validation is re-run after the window closes, with Text71 as its second control; the
        ' lines that follow read Text71 as the chosen party's code.
        Call SK_Strvalidate(Text26, Text71, "Pcode", "pname", "Party", pms.G_Con, "")
        ' Val turns a blank or non-numeric Text71 into 0, so with no party chosen the query asks
        ' for pcode=0.
        REC = "select * from party where pcode=" & Val(Text71.Text) & ""
        ' A static cursor is opened so RecordCount returns a real count; a forward-only cursor
        ' could report -1 and the check below would then skip the copy.
        rs.Open(REC, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        Counter = rs.RecordCount
        If Counter > 0 Then
            ' Only the first matching row's billingon is copied; if no row matches, txtbillingon
            ' keeps its previous text.
            txtbillingon.Text = rs.Fields("billingon").Value
        End If
        rs.Close()
        Str = vbNullString
        ColName = vbNullString
        ColWidth = vbNullString
        ColFlag = vbNullString
        rs = Nothing
        REC = vbNullString
        Counter = Nothing

    End Sub

    Private Sub Text26_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text26.Enter
        On Error Resume Next
        Dim astr As String
        astr = String.Empty
        ' Selecting the whole text lets the next keystroke replace the existing party name instead
        ' of appending to it.
        Text26.SelectAll()
        If astr <> "" Then
            Text26.Text = astr
        End If
        astr = ""
    End Sub

    Private Sub Text26_KeyDown(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text26.KeyDown
        On Error Resume Next
        Dim KeyCode As Short = e.KeyCode
        Call Keyb(e)
        Dim Check As Boolean
        ' Keys.Next is PageDown. The jump to Text30 happens only when the party box is blank or
        ' its name validates.
        If KeyCode = System.Windows.Forms.Keys.Next Then
            ' VB's Or evaluates both sides, so Sk_Strvalidate runs even when the box is blank.
            Check = Text26.Text.Trim() = "" Or Sk_Strvalidate(Text26, Text71, "Pcode", "pname", "Party", pms.G_Con, "")
            If Check = True Then
                Text30.Focus()
            End If
        End If


        Dim cR As Object
        ' Ctrl+E opens the party ledger for this form, passing the typed name, Val of the box's
        ' AccessibleDescription (0 when it is empty) and MaskEdBox1's text.
        If e.Control And KeyCode = System.Windows.Forms.Keys.E Then
            cR = Text26
            PartyLedgerReplacein(Me, Text26.Text, Val(Text26.AccessibleDescription), MaskEdBox1.Text)
        End If
        ' And binds tighter than Or, so this fires on Ctrl+D and also on F11 pressed alone, with
        ' or without Ctrl.
        If e.Control And KeyCode = System.Windows.Forms.Keys.D Or KeyCode = System.Windows.Forms.Keys.F11 Then
            cR = Text26
            AgeOutPartyForALL(Me, Text26.Text, Val(Text26.AccessibleDescription), MaskEdBox1.Text)
        End If
    End Sub

    Private Sub Text26_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text26.KeyPress
        On Error Resume Next
        Dim Str As String
        Str = String.Empty
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = CChar(eventArgs.KeyChar.ToString().ToUpper())
        End If
        Dim ColName As String
        ColName = String.Empty
        Dim ColWidth As String
        ColWidth = String.Empty
        Dim ColFlag As String
        ColFlag = String.Empty
        Dim rs As New ADODB.Recordset
        Dim REC As String
        REC = String.Empty
        Dim Counter As Integer
        Dim Check As Boolean
        ' On Enter, a blank or unrecognised party name opens the selection window. A name that
        ' validates goes straight to KeyF instead, so Enter only advances once the party is valid.
        If Asc(eventArgs.KeyChar) = 13 Then
            Check = Text26.Text.Trim() = "" Or Not Sk_Strvalidate(Text26, Text71, "Pcode", "pname", "Party", pms.G_Con, "")
            If Check = True Then
                ColName = "P.CODE,PARTY NAME,ADDRESS1,ADDRESS2,CITY,STATE,DISTRICT,PINCODE,PHONE1,PHONE2,PHONE3,LST NO,CST NO,DL NO,FAX NO,EMAIL,GROUP UNDER,CONTACT PERSON"
                ' The party-name column is 3500 wide here, against 3000 in the double-click
                ' version; the other widths match.
                ColWidth = "1000,3500,3000,3000,2000,2000,2000,2000,1500,1500,1500,2000,2000,2000,2000,2000,2000,3000"
                ColFlag = "1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1"
                If ChKCompSuppRplin.CheckState = System.Windows.Forms.CheckState.Checked Then
                    Str = "Select Party.Pcode As Pcode , Party.Pname As Party , Party.Address1 As Ad1 ,  Party.Address2 As Ad2, Party.city As City,Party.state As State ,District.Districtname As Dist,  Party.Pincode As Pin,Party.Phone1 As Ph1,Party.Phone2 As Ph2 , Party.Phone3 As Ph3,Party.bstno as Bstno,  Party.cstno As Cstno,Party.dlno As dlno,Party.faxno As fax,Party.email As Email,groupaccount.groupname As Acc ,  Party.contactperson As Cperson From District Right Outer Join  (Party Left Outer Join groupaccount on Party.accounttype = groupaccount.groupaccno) on Party.Partydistrict = District.Districtno where accounttype=2 Or Supplier = True Order By Party.Pname"
                    P_S1 = "Select Party.Pcode As Pcode , Party.Pname As Party , Party.Address1 As Ad1 ,  Party.Address2 As Ad2, Party.city As City,Party.state As State ,District.Districtname As Dist,  Party.Pincode As Pin,Party.Phone1 As Ph1,Party.Phone2 As Ph2 , Party.Phone3 As Ph3,Party.bstno as Bstno,  Party.cstno As Cstno,Party.dlno As dlno,Party.faxno As fax,Party.email As Email,groupaccount.groupname As Acc , Party.contactperson As Cperson From District Right Outer Join  (Party Left Outer Join groupaccount on Party.accounttype = groupaccount.groupaccno) on Party.Partydistrict = District.Districtno Order By Party.Pname"
                    Sk_MultiColSelectionWindow((Text26), Str, pms.G_Con, Text31, ColName, ColWidth, ColFlag, 1, 0, vbNullString, "COMPANY/SUPPLIER SELECTION WINDOW", 0, 0, P_S1, 0, vbNullString, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
                Else
                    Str = "Select Party.Pcode As Pcode , Party.Pname As Party , Party.Address1 As Ad1 ,  Party.Address2 As Ad2, Party.city As City,Party.state As State ,District.Districtname As Dist,  Party.Pincode As Pin,Party.Phone1 As Ph1,Party.Phone2 As Ph2 , Party.Phone3 As Ph3,Party.bstno as Bstno,  Party.cstno As Cstno,Party.dlno As dlno,Party.faxno As fax,Party.email As Email,groupaccount.groupname As Acc ,  Party.contactperson As Cperson From District Right Outer Join  (Party Left Outer Join groupaccount on Party.accounttype = groupaccount.groupaccno) on Party.Partydistrict = District.Districtno where accounttype=1 Order By Party.Pname"
                    P_S1 = "Select Party.Pcode As Pcode , Party.Pname As Party , Party.Address1 As Ad1 ,  Party.Address2 As Ad2, Party.city As City,Party.state As State ,District.Districtname As Dist,  Party.Pincode As Pin,Party.Phone1 As Ph1,Party.Phone2 As Ph2 , Party.Phone3 As Ph3,Party.bstno as Bstno,  Party.cstno As Cstno,Party.dlno As dlno,Party.faxno As fax,Party.email As Email,groupaccount.groupname As Acc , Party.contactperson As Cperson From District Right Outer Join  (Party Left Outer Join groupaccount on Party.accounttype = groupaccount.groupaccno) on Party.Partydistrict = District.Districtno Order By Party.Pname"
                    Sk_MultiColSelectionWindow((Text26), Str, pms.G_Con, Text31, ColName, ColWidth, ColFlag, 1, 0, vbNullString, "PARTY SELECTION WINDOW", 0, 0, P_S1, 0, vbNullString, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
                End If
                Call SK_Strvalidate(Text26, Text71, "Pcode", "pname", "Party", pms.G_Con, "")
                Counter = 0
                ' This repeats the billingon lookup done by the double-click handler.
                ' Val(Text71.Text) becomes 0 when no party was picked, which normally matches no
                ' row.
                REC = "select * from party where pcode=" & Val(Text71.Text) & ""
                rs.Open(REC, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                Counter = rs.RecordCount
                If Counter > 0 Then
                    txtbillingon.Text = rs.Fields("billingon").Value
                End If
                rs.Close()
            Else
                Call KeyF(eventArgs)
            End If
        End If
        Str = vbNullString
        ColName = vbNullString
        ColWidth = vbNullString
        ColFlag = vbNullString
        rs = Nothing
        REC = vbNullString
        Counter = Nothing
    End Sub

    Private Sub Text26_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text26.Leave
        On Error Resume Next
        ' On exit the box gets an OLE-encoded colour through ColorTranslator rather than the White
        ' used by Text25, Text28 and Text29.
        Text26.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
    End Sub

    Private Sub Text26_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text26.Validating
        On Error Resume Next
        ' Setting Cancel keeps focus in Text26, so the user cannot leave the box until
        ' Sk_Strvalidate accepts the name. The value arriving in eventArgs is kept when validation
        ' passes.
        Dim Cancel As Boolean = eventArgs.Cancel
        If Sk_Strvalidate(Text26, Text71, "Pcode", "pname", "Party", pms.G_Con, "") = False Then
            Cancel = True
        End If

        eventArgs.Cancel = Cancel
    End Sub

    Private Sub Text27_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text27.TextChanged
        On Error Resume Next
        ' Val gives 0 for blank or non-numeric text, so clearing or mistyping the in-number also
        ' clears Text57.
        If Val(Text27.Text) = 0 Then
            Text57.Text = ""
        End If
    End Sub

    Private Sub Text27_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text27.DoubleClick
        On Error Resume Next
        Dim Str As String
        Str = String.Empty
        ' Single quotes in Text73 are doubled so the value stays one SQL string literal; for
        ' example O'NEIL becomes 'O''NEIL'. Val(Pcode) is evaluated inside the database query, and
        ' the list is ordered by Creditno.
        Str = "Select Creditno As B From Replacein Where Val(Pcode) = '" & Replace(Text73.Text, "'", "''") & "' Order by Creditno"
        ' The pick is written to Text27, with Text36 passed as the window's further control;
        ' Sk_RplInnoValidate is then run on Text27 to check the chosen number.
        Sk_Selectionwindow(Text27, Str, "IN NO LIST", pms.G_Con, Text36, 0)
        Call Sk_RplInnoValidate(Me, Text27)
        Str = vbNullString
    End Sub

    Private Sub Text27_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text27.Enter
        On Error Resume Next
        Text27.SelectAll()
    End Sub

    Private Sub Text27_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text27.KeyDown
        On Error Resume Next
        Dim KeyCode As Short = eventArgs.KeyCode
        Call Keyb(eventArgs)
        If KeyCode = 33 Then
            Text39.Focus()
        End If
        If KeyCode = 34 Then
            Text53.Focus()
        End If
    End Sub

    Private Sub Text27_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text27.KeyPress
        On Error Resume Next
        Dim Str As String
        Str = String.Empty
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = CChar(eventArgs.KeyChar.ToString().ToUpper())
        End If
        Dim Check As Boolean
        If Asc(eventArgs.KeyChar) = 13 Then
            ' Enter on a blank or rejected in-number reopens the list filtered by the party code
            ' in Text73; an accepted number instead goes to KeyF.
            Check = Text27.Text.Trim() = "" Or Not Sk_RplInnoValidate(Me, Text27)
            If Check = True Then
                Str = "Select Creditno As B From Replacein Where Val(Pcode) = '" & Replace(Text73.Text, "'", "''") & "' Order by Creditno"
                Sk_Selectionwindow(Text27, Str, "IN NO LIST", pms.G_Con, Text36, 0)
                Call Sk_RplInnoValidate(Me, Text27)
            Else
                Call KeyF(eventArgs)
            End If
        End If
        Str = vbNullString
    End Sub

    Private Sub Text27_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text27.Leave
        On Error Resume Next
        Text27.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
    End Sub

    Private Sub Text27_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text27.Validating
        On Error Resume Next
        Dim Cancel As Boolean = eventArgs.Cancel
        ' As with the party box, focus stays in Text27 while Sk_RplInnoValidate returns False.
        If Sk_RplInnoValidate(Me, Text27) = False Then
            Cancel = True
        End If

        eventArgs.Cancel = Cancel
    End Sub

    Private Sub Text28_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text28.Enter
        On Error Resume Next
        Text28.SelectAll()
        Text28.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text28_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text28.KeyDown
        On Error Resume Next
        Dim KeyCode As Short = eventArgs.KeyCode
        Call Keyb(eventArgs)
        ' Text28 and Text29 share the same PageUp/PageDown targets: back to Text43, forward to
        ' Command4.
        If KeyCode = 33 Then
            Text43.Focus()
        End If
        If KeyCode = 34 Then
            Command4.Focus()
        End If
    End Sub

    Private Sub Text28_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text28.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = CChar(eventArgs.KeyChar.ToString().ToUpper())
        End If
        Call KeyF(eventArgs)
    End Sub

    Private Sub Text28_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text28.Leave
        On Error Resume Next
        Text28.BackColor = System.Drawing.Color.White
        ' Val reads the leading number and the format always gives two decimals, so "12.5" becomes
        ' "12.50" and "abc" becomes "0.00".
        Text28.Text = Format(Val(Text28.Text), "########0.00")
    End Sub

    Private Sub Text29_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text29.Enter
        On Error Resume Next
        Text29.SelectAll()
        Text29.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text29_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text29.KeyDown
        On Error Resume Next
        Dim KeyCode As Short = eventArgs.KeyCode
        Call Keyb(eventArgs)
        If KeyCode = 33 Then
            Text43.Focus()
        End If
        If KeyCode = 34 Then
            Command4.Focus()
        End If
    End Sub

    Private Sub Text29_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text29.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = CChar(eventArgs.KeyChar.ToString().ToUpper())
        End If
        Call KeyF(eventArgs)
    End Sub

    Private Sub Text29_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text29.Leave
        On Error Resume Next
        Text29.BackColor = System.Drawing.Color.White
        ' Same normalisation as Text28; for example "7" becomes "7.00". The formatted string is
        ' what stays in the box for later code to read.
        Text29.Text = Format(Val(Text29.Text), "########0.00")
    End Sub

    Private Sub Text29_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Text29.MouseMove
        On Error Resume Next
        Dim MsgS1 As String
        MsgS1 = String.Empty
        MsgS1 = "Please Enter The Discount."
        ShowToolTip(Text29.Handle.ToInt32, MsgS1, "REPLACE IN", mdlToolTip.ToolTipStyleEnum.Tip_Balloon, mdlToolTip.ToolTipTypeEnum.Tip_Info, -1, -1)
        MsgS1 = vbNullString
    End Sub

    Private Sub Text3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text3.Enter
        On Error Resume Next
        Text3.SelectAll()
        Text3.BackColor = System.Drawing.Color.Lime
        ' RkCheckRemarksMultiline returning 1 selects multiline mode. MaxLength 0 removes the
        ' length cap, and the caret starts at the top. Otherwise input is capped at 100 characters
        ' and the caret is placed after the existing text.
        If RkCheckRemarksMultiline() = 1 Then
            Text3.MaxLength = 0
            KCount = 0
            Text3.SelectionStart = 0
        Else
            Text3.MaxLength = 100
            Text3.SelectionStart = Len(Text3.Text)
        End If
    End Sub

    Private Sub Text3_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text3.KeyDown
        On Error Resume Next
        Dim KeyCode As Short = eventArgs.KeyCode
        ' In multiline mode the handler returns before Keyb, so PageUp/PageDown jumps and the
        ' F2/Insert lookups are not available there.
        If RkCheckRemarksMultiline() = 1 Then
            Exit Sub
        End If
        Call Keyb(eventArgs)
        If KeyCode = 33 Then
            Text30.Focus()
        End If
        If KeyCode = 34 Then
            Text43.Focus()
        End If
        ' 113 is F2, 45 is Insert and 68 is D. Since KeyCode = 113 alone already satisfies the
        ' first term, F2 with any modifier reaches GetNMaster, as do Insert and Ctrl+D.
        If KeyCode = 113 Or (KeyCode = 113 And eventArgs.Control = True) Or (KeyCode = 113 And eventArgs.Alt = True) Or KeyCode = 45 Or (KeyCode = 68 And eventArgs.Control = True) Then
            Call GetNMaster(eventArgs.KeyCode, eventArgs, Me, Text3)
        End If
        ' Shift+F2 also meets the condition above, so GetNMaster runs first and
        ' SK_GetNarration_PMS then runs for the remarks field of REPLACEIN. The length of the
        ' current selection is passed in.
        If KeyCode = 113 And eventArgs.Shift Then
            Call SK_GetNarration_PMS("REPLACEIN", "remarks", Text3, Len(Text3.SelectedText), 0)
        End If
    End Sub

    Private Sub Text3_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text3.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = CChar(eventArgs.KeyChar.ToString().ToUpper())
        End If
        Dim ButtonToPress As Integer
        Dim i As Integer
        If RkCheckRemarksMultiline() = 1 Then
            ' In multiline mode any character other than 13 (Enter) resets the counter, so only an
            ' unbroken run of Enters counts. For example, Enter, Enter, A, Enter leaves KCount at
            ' 1.
            If Asc(eventArgs.KeyChar) <= 12 Or Asc(eventArgs.KeyChar) >= 14 Then
                KCount = 0
            Else
                If Asc(eventArgs.KeyChar) = 13 Then
                    KCount = KCount + 1
                    ' The third consecutive Enter leaves the remarks box for txtbillingon; the
                    ' first two stay in the text as line breaks.
                    If KCount = 3 Then
                        For i = 10 To 1 Step -1
                            ButtonToPress = 8
                        Next
                        txtbillingon.Focus()
                    End If
                End If
            End If
        Else
            If Asc(eventArgs.KeyChar) = 13 Then
                ' In single-line mode Enter is turned into a Tab keystroke, so focus moves to the
                ' next control in tab order.
                SendKeys.Send("{tab}")
            End If
        End If
        ButtonToPress = 0
        i = 0
    End Sub

    Private Sub Text3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text3.Leave
        On Error Resume Next
        Text3.BackColor = System.Drawing.Color.White
        ' Multiline text is left untouched and the caret is reset to the top. Single-line remarks
        ' are trimmed at both ends, so "  PAID  " is stored as "PAID".
        If RkCheckRemarksMultiline() = 1 Then
            Text3.SelectionStart = 0
        Else
            Text3.Text = LTrim(RTrim(Text3.Text))
        End If
    End Sub

    Private Sub Text3_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Text3.MouseDown
        On Error Resume Next
        If RkCheckRemarksMultiline() = 1 Then
            If eventArgs.Button = System.Windows.Forms.MouseButtons.Right Then
            End If
        End If
    End Sub

    Private Sub Text30_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text30.Enter
        On Error Resume Next
        Text30.SelectAll()
        Text30.BackColor = System.Drawing.Color.Lime
        ' Entering Text30 hides Frame13 each time, whatever showed it.
        Frame13.Visible = False
    End Sub

    Private Sub Text30_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text30.KeyDown
        On Error Resume Next
        Dim KeyCode As Short = eventArgs.KeyCode
        Call Keyb(eventArgs)
        If KeyCode = 33 Then
            ' PageUp goes back to the party box and PageDown forward to Text43, matching Text3's
            ' targets.
            Text26.Focus()
        End If
        If KeyCode = 34 Then
            Text43.Focus()
        End If
    End Sub

    Private Sub Text30_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text30.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = CChar(eventArgs.KeyChar.ToString().ToUpper())
        End If
        ' Text30 has no lookup of its own; after upper-casing, every key is handed to KeyF.
        Call KeyF(eventArgs)
    End Sub
End Class
