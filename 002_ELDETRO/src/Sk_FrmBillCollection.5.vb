' Event handlers for a bill-collection form. A floating editor textbox, Text20, edits the current
' cell of the grid MSHFlexGrid1, and two account boxes, Text3 and Text4, sit above the grid.
' Option2 selects party-wise (old) collection and Option1 selects current collection, and the grid
' column decides what Text20 does in each mode. In party-wise mode, column 1 picks a party and
' writes its code to hidden column 7; column 2 then uses that column-7 value to load due bills.
' Check7 and Check4 are one-shot flags for columns 1 and 2; they are cleared whenever the editor
' sits on another column, so each lookup runs once per visit.
Option Strict Off
Option Explicit On

Imports DateFormatDll

Partial Friend Class Sk_FrmBillCollection
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Text4 holds the account picked from the type-11 list, and its validation writes into Text6.
    ''' </summary>
    Public WithEvents Text4 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Text14 supplies the district number used to filter the party list when Text12 asks for it.
    ''' </summary>
    Public WithEvents Text14 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Text12 switches the district filter on: Val greater than zero in Text20_Enter, non-blank
    ''' text in Text20_DoubleClick.
    ''' </summary>
    Public WithEvents Text12 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Text9 is the partner box for SK_Strvalidate when a party is chosen, and its numeric value is
    ''' what gets stored in grid column 7.
    ''' </summary>
    Public WithEvents Text9 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Runs each time the cell editor gets focus, and by grid column it either opens the party
    ''' picker (column 1) or loads the party's due bills (column 2).
    ''' </summary>
    Private Sub Text20_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text20.Enter
        ' Any runtime error, such as CDate failing on a malformed date, skips only that statement
        ' and processing continues.
        On Error Resume Next
        Dim BillAmount As Integer
        Dim getDt As String = ""
        Dim CurrentBillNo, PartyRow As Integer
        Dim Tag As Double
        Dim K, RowExisted As Integer
        Dim PartyCode As Double
        Dim StrQuery As String = ""
        Dim len As Integer
        Dim StrHead, StrWidth, StrAlign, AdvancedString As String
        StrHead = ""
        StrWidth = ""
        StrAlign = ""
        AdvancedString = ""

        ' When the first column holds the same text as Text15, the caret goes after the text so
        ' typing appends; otherwise the whole value is selected so typing replaces it.
        If MSHFlexGrid1.Col = 0 And Option2.Checked = True And Text20.Text.Trim = Text15.Text.Trim Then
            len = Text20.Text.Trim.Length
            Text20.SelectionStart = len + 1
        Else
            Text20.SelectAll()
        End If

        ' The grid leaves the tab order while the editor is active; Text20_Leave turns it back on.
        MSHFlexGrid1.TabStop = False
        ' Check7 is set before the picker opens, so if Enter fires again on column 1 this block is
        ' skipped until the editor leaves column 1.
        If MSHFlexGrid1.Col = 1 And Check7.CheckState = System.Windows.Forms.CheckState.Unchecked And Option2.Checked = True Then
            Check7.CheckState = System.Windows.Forms.CheckState.Checked
            StrHead = "P.CODE,PARTY NAME,HEAD QTR,ADDRESS1,ADDRESS2,CITY," & _
                 "STATE,DISTRICT,PINCODE,PHONE1,PHONE2,PHONE3,LST NO," & _
                 "CST NO,DL NO,FAX NO,EMAIL,GROUP UNDER,CONTACT PERSON"
            StrWidth = "1000,3500,2500,3000,3000,2000,2000,2000,2000,1500,1500,1500,2000,2000,2000,2000,2000,2000,3000"
            StrAlign = "1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1"
            ' With a positive Text12 the list is narrowed to the district in Text14; both queries
            ' filter by the account type in Text8 and sort by party name.
            If Val(Text12.Text) > 0 Then
                StrQuery = "Select Party.Pcode As Pcode,Party.Pname As Party,District.districtname As HQR, Party.Address1 As Ad1 , Party.Address2 As Ad2, Party.city As City,Party.state As State ,District.Districtname As Dist,Party.Pincode As Pin,Party.Phone1 As Ph1,Party.Phone2 As Ph2 , Party.Phone3 As Ph3,Party.bstno as Bstno,Party.cstno As Cstno,Party.dlno As dlno,Party.faxno As fax,Party.email As Email,groupaccount.groupname As Acc , Party.contactperson As Cperson From District Right Outer Join (Party Left Outer Join groupaccount on Party.accounttype = groupaccount.groupaccno) on Party.Partydistrict = District.Districtno Where Party.accounttype = (" & Val(Text8.Text) & ") And Party.partydistrict = (" & Val(Text14.Text) & ") Order By Party.Pname"
            Else
                StrQuery = "Select Party.Pcode As Pcode,Party.Pname As Party,District.districtname As HQR, Party.Address1 As Ad1 , Party.Address2 As Ad2, Party.city As City,Party.state As State ,District.Districtname As Dist,Party.Pincode As Pin,Party.Phone1 As Ph1,Party.Phone2 As Ph2 , Party.Phone3 As Ph3,Party.bstno as Bstno,Party.cstno As Cstno,Party.dlno As dlno,Party.faxno As fax,Party.email As Email,groupaccount.groupname As Acc , Party.contactperson As Cperson From District Right Outer Join (Party Left Outer Join groupaccount on Party.accounttype = groupaccount.groupaccno) on Party.Partydistrict = District.Districtno Where Party.accounttype = (" & Val(Text8.Text) & ") Order By Party.Pname"
            End If
            AdvancedString = Sk_PartyBillAdjSQL(Text8.Text, Text13.Text)
ShowAgain2:

            ' A negative return is treated as no selection; zero or more continues to the
            ' duplicate check.
            PartyCode = Sk_MultiColSelectionWindow(Text20, StrQuery, pms.G_Con, Text20, StrHead, StrWidth, StrAlign, 1, 0, Nothing, "PARTY SELECTION WINDOW", 0, 0, "", 0, Nothing, "", "", 0, AdvancedString, 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
            If Val(PartyCode) >= 0 Then
                RowExisted = 0
                ' Scans data rows 1 to Rows-1 for a column-7 value equal to the numeric value of
                ' Text20. When nothing matches, K ends at Rows and RowExisted stays 0.
                For K = 1 To MSHFlexGrid1.Rows - 1 Step 1
                    Tag = MSHFlexGrid1.get_TextMatrix(K, 7)
                    If Tag = Val(Text20.Text) Then
                        RowExisted = 1
                        Exit For
                    End If
                Next
                ' A match on a different row is a duplicate, so the box is cleared and the picker
                ' reopens. A match on the row being edited is allowed, so re-picking the same
                ' party on its own row passes.
                If RowExisted = 1 And K <> MSHFlexGrid1.Row Then
                    MsgBox("Duplicate Party Not Allowed !!")
                    Text20.Text = ""
                    GoTo ShowAgain2
                Else
                    ' Only a name that validates against Party is written back: column 7 receives
                    ' the Text9 value, column 1 the shown name, and the editor moves one column
                    ' right.
                    If SK_Strvalidate(Text20, Text9, "Pcode", "pname", "Party", pms.G_Con, "") = True Then
                        PartyRow = MSHFlexGrid1.Row
                        MSHFlexGrid1.set_TextMatrix(PartyRow, 7, Val(Text9.Text))
                        MSHFlexGrid1.set_TextMatrix(PartyRow, 1, Text20.Text)
                        MSHFlexGrid1.Col = MSHFlexGrid1.Col + 1
                        SK_SetcursorPartyWiseColl(MSHFlexGrid1, Text20, Picture3)
                    End If
                End If
            End If
            Check7.CheckState = System.Windows.Forms.CheckState.Checked
        End If
        ' Due bills are loaded only once per visit to column 2 and only while Text20 is
        ' numerically zero, so a cell already holding an amount is not reloaded.
        If MSHFlexGrid1.Col = 2 And Check4.CheckState = System.Windows.Forms.CheckState.Unchecked And Option2.Checked = True And Val(Text20.Text) = 0 Then
            PartyRow = MSHFlexGrid1.Row
            ' Column 7 holds the value stored when the party was picked; zero or blank means no
            ' party yet, and nothing loads.
            CurrentBillNo = MSHFlexGrid1.get_TextMatrix(PartyRow, 7)
            If Val(CurrentBillNo) > 0 Then
                Check4.CheckState = System.Windows.Forms.CheckState.Checked

                ' A blank date mask collapses to "//" once its spaces are removed, so MaskEdBox1
                ' supplies the date instead; either way it is passed as MM/dd/yyyy text.
                If Replace(MaskEdBox4.Text, " ", "") <> "//" Then
                    getDt = Format(CDate(MaskEdBox4.Text), "MM/dd/yyyy")
                Else
                    getDt = Format(CDate(MaskEdBox1.Text), "MM/dd/yyyy")
                End If
                BillAmount = Sk_PartyDueBills(Me, Val(CurrentBillNo), Val(Text8.Text), MSHFlexGrid1, Val(Text13.Text), getDt, Text15.Text)
                ' A positive result from Sk_PartyDueBills moves the editor to column 3; otherwise
                ' it stays on column 2.
                If BillAmount > 0 Then
                    MSHFlexGrid1.Row = MSHFlexGrid1.Row
                    MSHFlexGrid1.Col = 3
                    SK_SetcursorPartyWiseColl(MSHFlexGrid1, Text20, Picture3)
                Else
                    MSHFlexGrid1.Row = MSHFlexGrid1.Row
                    MSHFlexGrid1.Col = 2
                    SK_SetcursorPartyWiseColl(MSHFlexGrid1, Text20, Picture3)
                End If
                Check4.CheckState = System.Windows.Forms.CheckState.Checked
            End If
        End If
        ' Leaving column 2 or column 1 re-arms the matching flag, so the next visit to that column
        ' runs its lookup again.
        If MSHFlexGrid1.Col <> 2 Then
            Check4.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If

        If MSHFlexGrid1.Col <> 1 Then
            Check7.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If

        BillAmount = Nothing : getDt = Nothing
        CurrentBillNo = Nothing : PartyRow = Nothing : Tag = Nothing
        K = Nothing : RowExisted = Nothing : PartyCode = Nothing
        StrQuery = Nothing : len = Nothing
        StrHead = Nothing
        StrWidth = Nothing
        StrAlign = Nothing
        AdvancedString = Nothing

    End Sub
    ''' <summary>
    ''' Double-click opens the lookups directly, without the one-shot flags: the party picker on
    ''' column 1 in party-wise mode, and the payment-mode list on column 8 in current mode.
    ''' </summary>
    Private Sub Text20_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text20.DoubleClick
        On Error Resume Next
        Dim PartyRow As Integer
        Dim PartyTag As Integer
        Dim StrQuery As String = ""
        Dim StrColName As String = ""
        Dim StrColWidth As String = ""
        Dim StrColAlign As String = ""
        Dim AdvancedString As String = ""
        ' Same party query as Text20_Enter, but the district filter turns on for any non-blank
        ' Text12. There is no duplicate-party scan on this path.
        If MSHFlexGrid1.Col = 1 And Option2.Checked = True Then
            StrColName = "P.CODE,PARTY NAME,HEAD QTR,CL. BAL,DUES BILLS,ADDRESS1,ADDRESS2,CITY," & _
                     "STATE,DISTRICT,PINCODE,PHONE1,PHONE2,PHONE3,LST NO," & _
                     "CST NO,DL NO,FAX NO,EMAIL,GROUP UNDER,CONTACT PERSON"
            StrColWidth = "1000,3500,2500,1500,1000,3000,3000,2000,2000,2000,2000,1500,1500,1500,2000,2000,2000,2000,2000,2000,3000"
            ' Alignment 7 is used only for the CL. BAL and DUES BILLS columns; every other column
            ' uses 1.
            StrColAlign = "1,1,1,7,7,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1"
            If Text12.Text.Trim <> "" Then
                StrQuery = "Select Party.Pcode As Pcode,Party.Pname As Party,District.districtname As HQR, Party.Address1 As Ad1 , Party.Address2 As Ad2, Party.city As City,Party.state As State ,District.Districtname As Dist,Party.Pincode As Pin,Party.Phone1 As Ph1,Party.Phone2 As Ph2 , Party.Phone3 As Ph3,Party.bstno as Bstno,Party.cstno As Cstno,Party.dlno As dlno,Party.faxno As fax,Party.email As Email,groupaccount.groupname As Acc , Party.contactperson As Cperson From District Right Outer Join (Party Left Outer Join groupaccount on Party.accounttype = groupaccount.groupaccno) on Party.Partydistrict = District.Districtno Where Party.accounttype = (" & Val(Text8.Text) & ") And Party.partydistrict = (" & Val(Text14.Text) & ") Order By Party.Pname"
            Else
                StrQuery = "Select Party.Pcode As Pcode,Party.Pname As Party,District.districtname As HQR, Party.Address1 As Ad1 , Party.Address2 As Ad2, Party.city As City,Party.state As State ,District.Districtname As Dist,Party.Pincode As Pin,Party.Phone1 As Ph1,Party.Phone2 As Ph2 , Party.Phone3 As Ph3,Party.bstno as Bstno,Party.cstno As Cstno,Party.dlno As dlno,Party.faxno As fax,Party.email As Email,groupaccount.groupname As Acc , Party.contactperson As Cperson From District Right Outer Join (Party Left Outer Join groupaccount on Party.accounttype = groupaccount.groupaccno) on Party.Partydistrict = District.Districtno Where Party.accounttype = (" & Val(Text8.Text) & ") Order By Party.Pname"
            End If
            AdvancedString = Sk_PartyBillAdjSQL(Text8.Text, Text13.Text)

            PartyTag = Sk_MultiColSelectionWindow(Text20, StrQuery, pms.G_Con, Text20, StrColName, StrColWidth, StrColAlign, 1, 0, Nothing, "PARTY SELECTION WINDOW", 0, 0, "", 0, Nothing, "", "", 0, AdvancedString, 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
            If Val(PartyTag) >= 0 Then
                If SK_Strvalidate(Text20, Text9, "Pcode", "pname", "Party", pms.G_Con, "") = True Then
                    PartyRow = MSHFlexGrid1.Row
                    MSHFlexGrid1.set_TextMatrix(PartyRow, 7, Val(Text9.Text))
                    MSHFlexGrid1.set_TextMatrix(PartyRow, 1, Text20.Text)
                    MSHFlexGrid1.Col = MSHFlexGrid1.Col + 1
                    SK_SetcursorPartyWiseColl(MSHFlexGrid1, Text20, Picture3)
                End If
            End If
        ElseIf MSHFlexGrid1.Col = 8 And Option1.Checked = True Then
            ' The payment-mode list is a fixed comma-separated set of options rather than a
            ' database query.
            StrQuery = "CASH,CHEQUE,CASH/CHEQUE,DRAFT,ECS"
            Sk_SelectionwindowTx(Text20, StrQuery, "MOP LIST", Text20)
        End If

        PartyRow = Nothing : PartyTag = Nothing
        StrQuery = Nothing
        StrColName = Nothing : StrColWidth = Nothing : StrColAlign = Nothing
        AdvancedString = Nothing
    End Sub
    ''' <summary>
    ''' Keys are routed to the grid-navigation helper for the active mode; Ctrl+Delete removes a row
    ''' and End acts as Tab.
    ''' </summary>
    Private Sub Text20_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text20.KeyDown
        On Error Resume Next
        Dim BillNo, itm As Integer
        Dim StrQuery As String = ""
        If Option2.Checked = True Then
            Sk_MovetoGridForOldColl(Me, eventArgs)
            If eventArgs.KeyCode = Keys.Up Or eventArgs.KeyCode = Keys.Down Then
                ' BeginInvoke posts selectAllBillWiseCollection to the message queue, so it runs
                ' after this key has been fully handled and the editor has moved.
                Me.BeginInvoke(New MethodInvoker(AddressOf selectAllBillWiseCollection))
            End If
        End If
        If Option1.Checked = True Then
            If eventArgs.KeyCode = Keys.Enter And MSHFlexGrid1.Col = 8 Then
                ' With AndAlso the list opens only when the box is blank; any non-blank value,
                ' valid or not, goes to the navigation helper, and the Validating handler then
                ' checks it.
                If Text20.Text.Trim = "" AndAlso (Text20.Text.Trim = "" Or SK_MOPValidate(Text20) = False) Then
                    StrQuery = "CASH,CHEQUE,CASH/CHEQUE,DRAFT,ECS"
                    Sk_SelectionwindowTx(Text20, StrQuery, "MOP LIST", Text20)
                Else
                    Sk_MovetoGridForCurrentColl(Me, eventArgs)
                End If
            Else
                Sk_MovetoGridForCurrentColl(Me, eventArgs)
                If eventArgs.KeyCode = Keys.Up Or eventArgs.KeyCode = Keys.Down Then
                    Me.BeginInvoke(New MethodInvoker(AddressOf selectAllBillWiseCollection))
                End If
            End If

        End If

        ' Ctrl+Delete in party-wise mode: a row above the last is moved to the bottom and dropped.
        ' For example, with Rows = 5 and row 2 current, row 2 moves to position 4 and Rows becomes
        ' 4. On the last row, columns 1 onward are blanked and the row is kept.
        If eventArgs.KeyCode = Keys.Delete And eventArgs.Control = True And Option2.Checked = True Then
            If MSHFlexGrid1.Row < MSHFlexGrid1.Rows - 1 Then
                Text20.Text = ""
                BillNo = MSHFlexGrid1.Row
                MSHFlexGrid1.set_RowPosition(BillNo, MSHFlexGrid1.Rows - 1)
                MSHFlexGrid1.Rows = MSHFlexGrid1.Rows - 1
            Else
                BillNo = MSHFlexGrid1.Row
                Text20.Text = ""
                For itm = 1 To MSHFlexGrid1.Cols - 1 Step 1
                    MSHFlexGrid1.set_TextMatrix(BillNo, itm, "")
                Next
            End If
        End If
        If eventArgs.KeyCode = Keys.End Then
            ' End is turned into a Tab keystroke, so focus moves as if Tab had been pressed.
            SendKeys.Send(vbTab)
        End If
        If MSHFlexGrid1.Col <> 2 Then
            Check4.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If

        If MSHFlexGrid1.Col <> 1 Then
            Check7.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If

        BillNo = Nothing : StrQuery = Nothing
        itm = Nothing
    End Sub
    ''' <summary>
    ''' Filters typed characters. Numeric columns pass each key through KeyValidate (party-wise
    ''' columns 2 and 3; current columns 6, 7 and 13), and every other column turns lowercase ASCII
    ''' letters (97 to 122) into uppercase.
    ''' </summary>
    Private Sub Text20_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text20.KeyPress
        On Error Resume Next
        If Option2.Checked = True Then
            If MSHFlexGrid1.Col = 2 Or MSHFlexGrid1.Col = 3 Then
                eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
            Else
                If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
                    eventArgs.KeyChar = eventArgs.KeyChar.ToString.ToUpper
                End If
            End If
        Else
            If MSHFlexGrid1.Col = 6 Or MSHFlexGrid1.Col = 7 Or MSHFlexGrid1.Col = 13 Then
                eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
            Else
                If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
                    eventArgs.KeyChar = eventArgs.KeyChar.ToString.ToUpper
                End If
            End If
        End If
        ' SK_EnterForOldColl receives the character after filtering or uppercasing, not the raw
        ' key.
        If Option2.Checked = True Then
            Call SK_EnterForOldColl(Me, Asc(eventArgs.KeyChar))
        End If
    End Sub
    ''' <summary>
    ''' Restores the grid tab stop removed in Text20_Enter.
    ''' </summary>
    Private Sub Text20_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text20.Leave
        On Error Resume Next
        MSHFlexGrid1.TabStop = True
    End Sub
    ''' <summary>
    ''' Blocks leaving the editor while the current row holds invalid amounts; setting Cancel keeps
    ''' focus in Text20.
    ''' </summary>
    Private Sub Text20_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text20.Validating
        On Error Resume Next
        Dim BillAmount As Double
        Dim TotalDiscountbuf As String = ""
        Dim TotalDiscount, Total As Double
        Dim CurrentRow As Integer
        Dim DuesAmt As Double
        ' In party-wise mode the check reads the committed grid cells, column 2 as the total and
        ' column 3 as the discount, not Text20, and it runs whatever column is being edited.
        If Option2.Checked = True Then
            CurrentRow = MSHFlexGrid1.Row
            Total = Val(MSHFlexGrid1.get_TextMatrix(CurrentRow, 2))
            TotalDiscount = Val(MSHFlexGrid1.get_TextMatrix(CurrentRow, 3))
            TotalDiscountbuf = MSHFlexGrid1.get_TextMatrix(CurrentRow, 9)
            ' For example, total 500 with discount 600 is rejected and the box is reset to 0.00.
            If Val(TotalDiscount) > Val(Total) Then
                MsgBox("Discount Can not Be More Than Total.", MsgBoxStyle.OkOnly + MsgBoxStyle.Information)
                Text20.Text = "0.00"
                eventArgs.Cancel = True
            ElseIf Sk_ValidBillAdjTotal(Total, TotalDiscountbuf, BillAmount) = "False" Then
                MsgBox("Total Can not be Less Than " & Format(Val(BillAmount), "########0.00") & "", MsgBoxStyle.OkOnly + MsgBoxStyle.Information)
                Text20.Text = Format(Val(BillAmount), "########0.00") : Text20.SelectAll()
                eventArgs.Cancel = True
            End If
        Else
            ' On column 8 a payment mode is required: blank text or one SK_MOPValidate rejects
            ' triggers the message.
            Dim B1 As Boolean = (MSHFlexGrid1.Col = 8 And Text20.Text = "")
            Dim B2 As Boolean = (MSHFlexGrid1.Col = 8)
            If B1 Or (B2 And SK_MOPValidate(Text20) = False) Then
                MsgBox("Please Enter Mode of Payment.", MsgBoxStyle.OkOnly + MsgBoxStyle.Information)
                Text20.SelectAll()
                eventArgs.Cancel = True
            End If
            ' The amount typed in column 6 may not exceed the dues in column 5 of the same row;
            ' with dues 1000, entering 1200 is refused, and a blank entry is not checked.
            If MSHFlexGrid1.Col = 6 And Text20.Text <> "" Then
                DuesAmt = Val(MSHFlexGrid1.get_TextMatrix(MSHFlexGrid1.Row, 5)) ' dues amount varify for  current  row
                If Val(Text20.Text) > DuesAmt Then
                    MsgBox("Total can not be greater than dues amount !!!", MsgBoxStyle.OkOnly + MsgBoxStyle.Information)
                    Text20.SelectAll()
                    eventArgs.Cancel = True
                End If
            End If
        End If

        BillAmount = Nothing
        TotalDiscountbuf = Nothing
        TotalDiscount = Nothing
        Total = Nothing
        CurrentRow = Nothing
        DuesAmt = Nothing
    End Sub
    ''' <summary>
    ''' Picks an account from parties with account type 17, then validates the chosen name against
    ''' Party with Text5 as the partner box.
    ''' </summary>
    Private Sub Text3_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text3.DoubleClick
        On Error Resume Next
        Dim StrQuery As String = ""
        StrQuery = "Select Pname As B From Party Where accounttype = (17) Order By Pname"
        Sk_Selectionwindow(Text3, StrQuery, "ACCOUNT LIST", pms.G_Con, Text4, 0)
        SK_Strvalidate(Text3, Text5, "Pcode", "Pname", "Party", pms.G_Con, "")
        StrQuery = Nothing
    End Sub
    ''' <summary>
    ''' Hides the floating grid editor and Picture3 while focus is in the header fields, and re-arms
    ''' the column-1 party flag.
    ''' </summary>
    Private Sub Text3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text3.Enter
        On Error Resume Next
        Text3.SelectAll()
        Text20.Visible = False
        Picture3.Visible = False
        Check7.CheckState = System.Windows.Forms.CheckState.Unchecked
    End Sub
    Private Sub Text3_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text3.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub
    Private Sub Text3_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text3.KeyPress
        On Error Resume Next
        Dim StrQuery As String = ""
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = eventArgs.KeyChar.ToString.ToUpper
        End If
        ' Enter on a blank or unrecognised name opens the type-17 account list; a name that
        ' validates lets KeyF handle the key.
        If Asc(eventArgs.KeyChar) = 13 Then
            If (Text3.Text.Trim = "" Or SK_Strvalidate(Text3, Text5, "Pcode", "Pname", "Party", pms.G_Con, "") = False) Then
                StrQuery = "Select Pname As B From Party Where accounttype = (17) Order By Pname"
                Sk_Selectionwindow(Text3, StrQuery, "ACCOUNT LIST", pms.G_Con, Text4, 0)
                SK_Strvalidate(Text3, Text5, "Pcode", "Pname", "Party", pms.G_Con, "")
            Else
                KeyF(eventArgs)
            End If
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
        StrQuery = Nothing
    End Sub
    Private Sub Text3_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text3.Validating
        On Error Resume Next
        ' Focus cannot leave Text3 until its name validates against Party.
        If Not SK_Strvalidate(Text3, Text5, "Pcode", "Pname", "Party", pms.G_Con, "") Then
            eventArgs.Cancel = True
        End If
    End Sub
    ''' <summary>
    ''' Same as Text3 but for account type 11, with Text6 as the partner box and MSHFlexGrid1 as the
    ''' control passed to the selection window.
    ''' </summary>
    Private Sub Text4_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text4.DoubleClick
        On Error Resume Next
        Dim StrQuery As String = ""
        StrQuery = "Select Pname As B From Party Where accounttype = (11) Order By Pname"
        Sk_Selectionwindow(Text4, StrQuery, "ACCOUNT LIST", pms.G_Con, MSHFlexGrid1, 0)
        SK_Strvalidate(Text4, Text6, "Pcode", "Pname", "Party", pms.G_Con, "")
        StrQuery = Nothing
    End Sub
    ''' <summary>
    ''' Hides the grid editor and Picture3 and clears Check7, the same as Text3_Enter.
    ''' </summary>
    Private Sub Text4_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text4.Enter
        On Error Resume Next
        Text4.SelectAll()
        Text20.Visible = False
        Picture3.Visible = False
        Check7.CheckState = System.Windows.Forms.CheckState.Unchecked
    End Sub
    Private Sub Text4_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text4.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub

End Class
