' Runs the keyboard and mouse handling for the party, amount, narration and CR/DR boxes of the
' multi-voucher form, and declares some of its controls. The party box builds a party query, opens
' a multi-column selection window, and checks the name through SK_Strvalidate. The party code is
' then looked up in pms.Mytable3 and the party's balance is shown in Label37 with a Dr. or Cr.
' suffix. The handlers share pms.G_Con, pms.Mytable3 and the MaskEdBox1 date. Most keys also pass
' through the shared Keyb and KeyF helpers, so behaviour depends on whether those run before or
' after the local checks.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports DateFormatDll
Partial Class SK_FrmMultiVoucher
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Text23 and Text21 are read with Val. A value above zero limits the party list to group
	''' accounts: Text21 does this when Text14 is 1, and Text23 when Text14 is 2.
	''' </summary>
	Public WithEvents Text23 As System.Windows.Forms.TextBox
	Public WithEvents Text21 As System.Windows.Forms.TextBox
	Public WithEvents Text20 As System.Windows.Forms.TextBox
	''' <summary>
	''' Text15 holds the Sno value that picks rows from VchCrtypedetail or VchDrtypedetail when the
	''' party list is limited by group.
	''' </summary>
	Public WithEvents Text15 As System.Windows.Forms.TextBox
	Public WithEvents Frame2 As System.Windows.Forms.GroupBox
	Public WithEvents Label18 As System.Windows.Forms.Label
	''' <summary>
	''' Text24 is the paired box given to SK_Strvalidate by Text10_Validating, while the selection
	''' paths and the balance lookup use Text25.
	''' </summary>
	Public WithEvents Text24 As System.Windows.Forms.TextBox
	Public WithEvents Text7 As System.Windows.Forms.TextBox
	Public WithEvents Text25 As System.Windows.Forms.TextBox
	Public WithEvents Text11 As System.Windows.Forms.TextBox

#Region "Text10 Events"
    ''' <summary>
    ''' A double-click on the party box opens the selection window for Text14 values 1 and 2 only;
    ''' any other value does nothing. For example, Text14 = "1", Text21 = "3", Text15 = "4" and
    ''' Text20 = "17" list only parties whose accounttype is in VchCrtypedetail rows for Sno 4,
    ''' leaving out party 17.
    ''' </summary>
    Private Sub Text10_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text10.DoubleClick
        ' Under Resume Next, a failing step such as a bad query is skipped and the following lines
        ' still run.
        On Error Resume Next
        Dim Myitem As String = String.Empty
        Dim Mygrup As String = String.Empty
        Dim Myheading As String = String.Empty
        Dim Mywidth As String = String.Empty
        Dim Myalign As String = String.Empty
        Dim Myheadstr As String = String.Empty
        ' Heading, width and alignment are parallel comma lists of 18 entries, one for each column
        ' of the SELECT. A column added or removed must be changed at the same position in all
        ' three lists and in the query.
        Myheading = "P.CODE," & "PARTY NAME," & "ADDRESS1," & "ADDRESS2," & "CITY," & "STATE," & "DISTRICT," & "PINCODE," & "PHONE1," & "PHONE2," & "PHONE3," & "BST NO," & "CST NO," & "DL NO," & "FAX NO," & "EMAIL," & "GROUP UNDER," & "CONTACT PERSON"
        Mywidth = "1000," & "3000," & "3000," & "3000," & "2000," & "2000," & "2000," & "2000," & "1500," & "1500," & "1500," & "2000," & "2000," & "2000," & "2000," & "2000," & "2000," & "3000"
        Myalign = "1," & "1," & "1," & "1," & "1," & "1," & "1," & "1," & "1," & "1," & "1," & "1," & "1," & "1," & "1," & "1," & "1," & "1"
        If Val(Text14.Text) = 1 Then
            If Val(Text21.Text) > 0 Then
                ' The subquery is placed inside IN (...) of the main query. Single quotes in
                ' Text15 are doubled so the value stays inside its string literal.
                Mygrup = "Select Account From VchCrtypedetail Where Val(Sno) = '" & Text15.Text.Replace("'", "''") & "'"
                ' The left join keeps parties that have no groupaccount row. The outer right join
                ' keeps every row of that result, so a party with no district still appears with
                ' an empty district. Val of a blank Text20 gives 0, which leaves out Pcode 0.
                Myitem = "Select Party.Pcode As Pcode , Party.Pname As Party , Party.Address1 As Ad1 , Party.Address2 As Ad2, Party.city As City,Party.state As State ,District.Districtname As Dist,Party.Pincode As Pin,Party.Phone1 As Ph1,Party.Phone2 As Ph2 , Party.Phone3 As Ph3,Party.bstno as Bstno,Party.cstno As Cstno,Party.dlno As dlno,Party.faxno As fax,Party.email As Email,groupaccount.groupname As Acc , Party.contactperson As Cperson From District Right Outer Join (Party Left Outer Join groupaccount on Party.accounttype = groupaccount.groupaccno) on Party.Partydistrict = District.Districtno Where Party.accounttype In (" & Mygrup & ")" & " And Party.Pcode <> (" & Val(Text20.Text) & ") Order By Party.Pname"
            Else
                Myitem = "Select Party.Pcode As Pcode , Party.Pname As Party , Party.Address1 As Ad1 , Party.Address2 As Ad2, Party.city As City,Party.state As State ,District.Districtname As Dist,Party.Pincode As Pin,Party.Phone1 As Ph1,Party.Phone2 As Ph2 , Party.Phone3 As Ph3,Party.bstno as Bstno,Party.cstno As Cstno,Party.dlno As dlno,Party.faxno As fax,Party.email As Email,groupaccount.groupname As Acc , Party.contactperson As Cperson From District Right Outer Join (Party Left Outer Join groupaccount on Party.accounttype = groupaccount.groupaccno) on Party.Partydistrict = District.Districtno Where Party.Pcode <> (" & Val(Text20.Text) & ") Order By Party.Pname"
            End If
            Myheadstr = Myitem
            ' The same query string goes in both as the row source and as Myheadstr. Text10 is the
            ' box the window fills, and the font is given as a semicolon-separated list.
            Sk_ModSelection.Sk_MultiColSelectionWindow(Text10, Myitem, pms.G_Con, Text11, Myheading, Mywidth, Myalign, 1, 0, Nothing, "PARTY SELECTION WINDOW", 0, 1,
               Myheadstr, 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
            ' After the window closes, the chosen name is checked against Party's Pname and Pcode
            ' with Text25 as the paired box. The balance lookup in Text10_Enter and
            ' Text10_KeyPress later reads Text25.
            Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text10, Text25, "Pcode", "Pname", "Party", pms.G_Con, "")
        ElseIf Val(Text14.Text) = 2 Then
            If Val(Text23.Text) > 0 Then
                ' This matches the credit branch above, except that the account list comes from
                ' VchDrtypedetail.
                Mygrup = "Select Account From VchDrtypedetail Where Val(Sno) = '" & Text15.Text.Replace("'", "''") & "'"
                Myitem = "Select Party.Pcode As Pcode , Party.Pname As Party , Party.Address1 As Ad1 , Party.Address2 As Ad2, Party.city As City,Party.state As State ,District.Districtname As Dist,Party.Pincode As Pin,Party.Phone1 As Ph1,Party.Phone2 As Ph2 , Party.Phone3 As Ph3,Party.bstno as Bstno,Party.cstno As Cstno,Party.dlno As dlno,Party.faxno As fax,Party.email As Email,groupaccount.groupname As Acc , Party.contactperson As Cperson From District Right Outer Join (Party Left Outer Join groupaccount on Party.accounttype = groupaccount.groupaccno) on Party.Partydistrict = District.Districtno Where Party.accounttype In (" & Mygrup & ")" & " And Party.Pcode <> (" & Val(Text20.Text) & ") Order By Party.Pname"
            Else
                Myitem = "Select Party.Pcode As Pcode , Party.Pname As Party , Party.Address1 As Ad1 , Party.Address2 As Ad2, Party.city As City,Party.state As State ,District.Districtname As Dist,Party.Pincode As Pin,Party.Phone1 As Ph1,Party.Phone2 As Ph2 , Party.Phone3 As Ph3,Party.bstno as Bstno,Party.cstno As Cstno,Party.dlno As dlno,Party.faxno As fax,Party.email As Email,groupaccount.groupname As Acc , Party.contactperson As Cperson From District Right Outer Join (Party Left Outer Join groupaccount on Party.accounttype = groupaccount.groupaccno) on Party.Partydistrict = District.Districtno Where Party.Pcode <> (" & Val(Text20.Text) & ") Order By Party.Pname"
            End If
            Myheadstr = Myitem
            Sk_ModSelection.Sk_MultiColSelectionWindow(Text10, Myitem, pms.G_Con, Text11, Myheading, Mywidth, Myalign, 1, 0, Nothing, "PARTY SELECTION WINDOW", 0, 1,
               Myheadstr, 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
            Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text10, Text25, "Pcode", "Pname", "Party", pms.G_Con, "")
        End If
        Myitem = Nothing
        Mygrup = Nothing
        Myheading = Nothing
        Mywidth = Nothing
        Myalign = Nothing
        Myheadstr = Nothing
    End Sub
    ''' <summary>
    ''' On entering the party box, the tab stops on Text2, Text1 and MaskEdBox1 are turned back on.
    ''' The party in Text25 is then found in pms.Mytable3 and its balance is shown. No match leaves
    ''' Label37 unchanged.
    ''' </summary>
    Private Sub Text10_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text10.Enter
        On Error Resume Next
        Dim Mbalance As String = String.Empty
        Dim Mcode As String = String.Empty
        Dim Mnowo As Integer
        TextSelect(Text10)
        If Text2.TabStop = False Then Text2.TabStop = True
        If Text1.TabStop = False Then Text1.TabStop = True
        If MaskEdBox1.TabStop = False Then MaskEdBox1.TabStop = True
        ' Val turns the code into a number and the result is stored as a string for Seek. A blank
        ' Text25 seeks "0".
        Mcode = Val(Text25.Text)
        pms.Mytable3.Seek("=", Mcode)
        If pms.Mytable3.NoMatch = False Then
            Mnowo = pms.Mytable3.Fields("pcode").Value
            Dim ParCode As Integer
            ParCode = Val(Mnowo)
            Dim SPartyB As DateTime
            SPartyB = MaskEdBox1.Text
            Dim XPartyB As DateTime
            ' Adding 1 to the OLE date moves one day past the voucher date, the same as the
            ' AddDays(1) used in the KeyPress path. A MaskEdBox1 date of 10 January asks
            ' ReturnBalance for 11 January.
            XPartyB = DateTime.FromOADate(SPartyB.ToOADate + 1)
            Mbalance = ReturnBalance(ParCode, XPartyB, 1, 1, Nothing, Nothing)
            ' A positive balance shows as Dr. Zero or a negative balance is negated and shows as
            ' Cr. For example, -250.5 shows as "250.50 Cr." and 0 shows as "0.00 Cr.".
            If Mbalance > 0 Then
                Label37.Text = CStr(Format(Val(Mbalance), "########0.00")) & " Dr."
            Else
                Label37.Text = CStr(Format(Val(Mbalance * -1), "########0.00")) & " Cr."
            End If
        End If
        Mbalance = Nothing
        Mnowo = 0
        Mcode = Nothing
    End Sub
    Private Sub Text10_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text10.KeyDown
        On Error Resume Next
        ' Integer division by &H10000 moves the modifier bits of KeyData down: 1 is Shift, 2 is
        ' Control, 4 is Alt. For Ctrl+A, KeyData is &H20041, so Shift becomes 2 and (Shift And 2)
        ' > 0 is True.
        Dim Shift As Integer = eventArgs.KeyData \ &H10000
        Dim ctrl As Object = (Shift And 2) > 0
        If eventArgs.KeyCode = System.Windows.Forms.Keys.A Then
            If ctrl Then
                ' Ctrl+A jumps to the first row after row 0 of the grid and marks its first cell
                ' yellow. This happens only when the grid has such a row.
                If MSHFlexGrid1.Rows > 1 Then MSHFlexGrid1.Focus() : MSHFlexGrid1.Row = 1 : MSHFlexGrid1.Col = 0 : MSHFlexGrid1.CellBackColor = System.Drawing.Color.Yellow
            End If
        End If
        ' Keyb runs for every key before the Escape and End checks, so both take effect after it.
        Call Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            Text12.Focus()
        End If
        ' Escape and End both move focus to the narration box Text12.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.End Then
            Text12.Focus()
        End If
        Shift = 0
        ctrl = Nothing
    End Sub
    ''' <summary>
    ''' Letters are made upper case here. Enter either opens the party selection window or, when the
    ''' name is valid, shows the balance and passes the key on to KeyF.
    ''' </summary>
    Private Sub Text10_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text10.KeyPress
        On Error Resume Next
        Dim Mybalance As String = String.Empty
        Dim Mycode As String = String.Empty
        Dim Mybstr As String = String.Empty
        Dim Myitem As String = String.Empty
        Dim Mygrup As String = String.Empty
        Dim Myheading As String = String.Empty
        Dim Mywidth As String = String.Empty
        Dim Myalign As String = String.Empty
        Dim Myheadstr As String = String.Empty
        ' Character codes 97 to 122 are the lower-case ASCII letters. They are replaced with their
        ' upper-case form before the box sees them.
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar)).ToString.ToUpper()
        End If
        If Asc(eventArgs.KeyChar) = 13 Then
            ' Or evaluates both operands, so SK_Strvalidate runs even when the box is blank. The
            ' selection window opens when the box is blank or the name does not validate.
            If Text10.Text.Trim = "" Or Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text10, Text25, "Pcode", "Pname", "Party", pms.G_Con, "") = False Then
                Myheading = "P.CODE," & "PARTY NAME," & "ADDRESS1," & "ADDRESS2," & "CITY," & "STATE," & "DISTRICT," & "PINCODE," & "PHONE1," & "PHONE2," & "PHONE3," & "BST NO," & "CST NO," & "DL NO," & "FAX NO," & "EMAIL," & "GROUP UNDER," & "CONTACT PERSON"
                Mywidth = "1000," & "3000," & "3000," & "3000," & "2000," & "2000," & "2000," & "2000," & "1500," & "1500," & "1500," & "2000," & "2000," & "2000," & "2000," & "2000," & "2000," & "3000"
                Myalign = "1," & "1," & "1," & "1," & "1," & "1," & "1," & "1," & "1," & "1," & "1," & "1," & "1," & "1," & "1," & "1," & "1," & "1"
                If Val(Text14.Text) = 1 Then
                    If Val(Text21.Text) > 0 Then
                        Mygrup = "Select Account From VchCrtypedetail Where Val(Sno) = '" & Text15.Text.Replace("'", "''") & "'"
                        Myitem = "Select Party.Pcode As Pcode , Party.Pname As Party , Party.Address1 As Ad1 , Party.Address2 As Ad2, Party.city As City,Party.state As State ,District.Districtname As Dist,Party.Pincode As Pin,Party.Phone1 As Ph1,Party.Phone2 As Ph2 , Party.Phone3 As Ph3,Party.bstno as Bstno,Party.cstno As Cstno,Party.dlno As dlno,Party.faxno As fax,Party.email As Email,groupaccount.groupname As Acc , Party.contactperson As Cperson From District Right Outer Join (Party Left Outer Join groupaccount on Party.accounttype = groupaccount.groupaccno) on Party.Partydistrict = District.Districtno Where Party.accounttype In (" & Mygrup & ")" & " And Party.Pcode <> (" & Val(Text20.Text) & ") Order By Party.Pname"
                    Else
                        Myitem = "Select Party.Pcode As Pcode , Party.Pname As Party , Party.Address1 As Ad1 , Party.Address2 As Ad2, Party.city As City,Party.state As State ,District.Districtname As Dist,Party.Pincode As Pin,Party.Phone1 As Ph1,Party.Phone2 As Ph2 , Party.Phone3 As Ph3,Party.bstno as Bstno,Party.cstno As Cstno,Party.dlno As dlno,Party.faxno As fax,Party.email As Email,groupaccount.groupname As Acc , Party.contactperson As Cperson From District Right Outer Join (Party Left Outer Join groupaccount on Party.accounttype = groupaccount.groupaccno) on Party.Partydistrict = District.Districtno Where Party.Pcode <> (" & Val(Text20.Text) & ") Order By Party.Pname"
                    End If
                    Myheadstr = Myitem
                    Sk_ModSelection.Sk_MultiColSelectionWindow(Text10, Myitem, pms.G_Con, Text11, Myheading, Mywidth, Myalign, 1, 0, Nothing, "PARTY SELECTION WINDOW", 0, 1,
               Myheadstr, 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
                    Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text10, Text25, "Pcode", "Pname", "Party", pms.G_Con, "")
                ElseIf Val(Text14.Text) = 2 Then
                    If Val(Text23.Text) > 0 Then
                        Mygrup = "Select Account From VchDrtypedetail Where Val(Sno) = '" & Text15.Text.Replace("'", "''") & "'"
                        Myitem = "Select Party.Pcode As Pcode , Party.Pname As Party , Party.Address1 As Ad1 , Party.Address2 As Ad2, Party.city As City,Party.state As State ,District.Districtname As Dist,Party.Pincode As Pin,Party.Phone1 As Ph1,Party.Phone2 As Ph2 , Party.Phone3 As Ph3,Party.bstno as Bstno,Party.cstno As Cstno,Party.dlno As dlno,Party.faxno As fax,Party.email As Email,groupaccount.groupname As Acc , Party.contactperson As Cperson From District Right Outer Join (Party Left Outer Join groupaccount on Party.accounttype = groupaccount.groupaccno) on Party.Partydistrict = District.Districtno Where Party.accounttype In (" & Mygrup & ")" & " And Party.Pcode <> (" & Val(Text20.Text) & ") Order By Party.Pname"
                    Else
                        Myitem = "Select Party.Pcode As Pcode , Party.Pname As Party , Party.Address1 As Ad1 , Party.Address2 As Ad2, Party.city As City,Party.state As State ,District.Districtname As Dist,Party.Pincode As Pin,Party.Phone1 As Ph1,Party.Phone2 As Ph2 , Party.Phone3 As Ph3,Party.bstno as Bstno,Party.cstno As Cstno,Party.dlno As dlno,Party.faxno As fax,Party.email As Email,groupaccount.groupname As Acc , Party.contactperson As Cperson From District Right Outer Join (Party Left Outer Join groupaccount on Party.accounttype = groupaccount.groupaccno) on Party.Partydistrict = District.Districtno Where Party.Pcode <> (" & Val(Text20.Text) & ") Order By Party.Pname"
                    End If
                    Myheadstr = Myitem
                    Sk_ModSelection.Sk_MultiColSelectionWindow(Text10, Myitem, pms.G_Con, Text11, Myheading, Mywidth, Myalign, 1, 0, Nothing, "PARTY SELECTION WINDOW", 0, 1,
               Myheadstr, 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
                    Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text10, Text25, "Pcode", "Pname", "Party", pms.G_Con, "")
                End If
            Else
                ' Unlike Text10_Enter, this seeks the trimmed Text25 text as it stands, without
                ' Val.
                Mybstr = Text25.Text.Trim
                pms.Mytable3.Seek("=", Mybstr)
                If pms.Mytable3.NoMatch = False Then
                    Mycode = pms.Mytable3.Fields("pcode").Value
                    Dim ParCode As Integer
                    ParCode = Val(CStr(Mycode))
                    Dim SPartyB As DateTime
                    SPartyB = MaskEdBox1.Text
                    Dim XPartyB As DateTime
                    XPartyB = SPartyB.AddDays(1)
                    Mybalance = ReturnBalance(ParCode, XPartyB, 1, 1, Nothing, Nothing)
                    If Mybalance > 0 Then
                        Label37.Text = CStr(Format(Val(Mybalance), "########0.00")) & " Dr."
                    Else
                        Label37.Text = CStr(Format(Val(Mybalance * -1), "########0.00")) & " Cr."
                    End If
                End If
                ' KeyF is reached with Enter only after a party has validated. When the window
                ' opens instead, Enter goes no further here.
                KeyF(eventArgs)
            End If
        End If
        Mybalance = Nothing
        Mycode = Nothing
        Mybstr = Nothing
        Myitem = Nothing
        Mygrup = Nothing
        Myheading = Nothing
        Mywidth = Nothing
        Myalign = Nothing
        Myheadstr = Nothing
    End Sub
    ''' <summary>
    ''' Leaving the party box is cancelled when SK_Strvalidate fails, which keeps focus in Text10.
    ''' </summary>
    Private Sub Text10_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text10.Validating
        On Error Resume Next
        Dim Cancel As Boolean = eventArgs.Cancel
        If Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text10, Text24, "Pcode", "Pname", "Party", pms.G_Con, "") = False Then
            Cancel = True
        End If
        eventArgs.Cancel = Cancel
        Cancel = False
    End Sub
#End Region

#Region "Text11 Events"
    Private Sub Text11_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text11.Enter
        On Error Resume Next
        TextSelect(Text11)
    End Sub
    Private Sub Text11_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text11.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.End Then
            Text12.Focus()
        End If
    End Sub
    ''' <summary>
    ''' KeyF sees the key first. KeyValidate then maps the character code and the result replaces
    ''' the typed character.
    ''' </summary>
    Private Sub Text11_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text11.KeyPress
        On Error Resume Next
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        KeyF(eventArgs)
        KeyAscii = KeyValidate(KeyAscii)
        eventArgs.KeyChar = Chr(KeyAscii)
        KeyAscii = 0
    End Sub
    Private Sub Text11_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text11.Leave
        On Error Resume Next

        ' When leaving, the amount is rewritten as a number with two decimals: "12.5" becomes
        ' "12.50", and text that is not numeric becomes "0.00".
        Text11.Text = Format(Val(Text11.Text), "########0.00")
    End Sub
#End Region

#Region "Text12 Events"
    ''' <summary>
    ''' Entering the narration box hides Frame11 and colours the box lime. Text12_Leave restores
    ''' white.
    ''' </summary>
    Private Sub Text12_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text12.Enter
        On Error Resume Next
        TextSelect(Text12)
        Frame11.Visible = False
        Text12.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text12_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text12.KeyDown
        On Error Resume Next
        Dim Shift As Integer = eventArgs.KeyData \ &H10000
        Call Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            ' Escape goes to Command3 when Label18 holds a positive number, otherwise to Command9.
            ' Escape skips NMasterCall.
            If Val(Label18.Text) > 0 Then Command3.Focus() Else Command9.Focus()
        Else
            Dim ctrl As Object = (Shift And 2) > 0
            ' Ctrl+Insert opens Frame11 at a fixed size and position and puts focus in Text37. The
            ' fixed values are in twips and are turned into pixels for the form.
            If eventArgs.KeyCode = System.Windows.Forms.Keys.Insert Then
                If ctrl Then
                    With Frame11
                        .Height = VB6.TwipsToPixelsY(4395)
                        .Top = VB6.TwipsToPixelsY(1260)
                        .Left = VB6.TwipsToPixelsX(60)
                        .Width = VB6.TwipsToPixelsX(11655)
                        .Visible = True
                        Text37.Focus()
                    End With
                End If
            End If
            ' Every key except Escape is passed on with the current caret position and selection
            ' length, together with the "Narration" and "Mjournal" names.
            NMasterCall(eventArgs, Me, Text12, pms.G_Con, Text12.SelectionStart, Text12.SelectionLength, "Narration", "Mjournal", "")
            Shift = 0
            ctrl = Nothing
        End If
    End Sub
    Private Sub Text12_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text12.KeyPress
        On Error Resume Next
        ' KeyF is given the key before upper-casing, so it sees the character as typed.
        KeyF(eventArgs)
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar)).ToString.ToUpper()
        End If
    End Sub
    Private Sub Text12_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text12.Leave
        Text12.BackColor = System.Drawing.Color.White
    End Sub
#End Region

#Region "Text13 Events"
    ''' <summary>
    ''' Clicking the CR/DR box offers the list "CR,DR" and then checks the choice. cbAdvancePayment
    ''' is shown only when CheckAccount on the grid returns a positive value.
    ''' </summary>
    Private Sub Text13_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text13.Click
        On Error Resume Next
        Dim Rsval As Integer
        Dim Msgstr As String = String.Empty
        Msgstr = "CR,DR"
        Call Sk_SelectionwindowTx(Text13, Msgstr, "CR/DR LIST", Text7)
        Call Sk_CRDRValidate(Me, Text13)
        cbAdvancePayment.Visible = False
        Rsval = CheckAccount(MSHFlexGrid1, 1, 1)
        If Rsval > 0 Then
            cbAdvancePayment.Visible = True
        Else
            cbAdvancePayment.Visible = False
        End If

        Rsval = 0
        Msgstr = Nothing
    End Sub
    ''' <summary>
    ''' As in Text10_Enter, the tab stops on Text2, Text1 and MaskEdBox1 are turned back on.
    ''' SK_PrevMultiStrSnoDAOAll is then called on the mjournal table with the MaskEdBox1 date. A
    ''' non-blank Text16 is passed in two places along with a True flag; when Text16 is blank, empty
    ''' strings and False are passed.
    ''' </summary>
    Private Sub Text13_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text13.Enter
        On Error Resume Next
        TextSelect(Text13)
        If Text2.TabStop = False Then Text2.TabStop = True
        If Text1.TabStop = False Then Text1.TabStop = True
        If MaskEdBox1.TabStop = False Then MaskEdBox1.TabStop = True
        Text13.BackColor = System.Drawing.Color.Lime
        If Text16.Text.Trim <> "" Then
            pmsessgballMjournal.SK_PrevMultiStrSnoDAOAll(Me, 0, Text1, Text16.Text, "mno", "", "mjournal", pms.Db, MaskEdBox1.Text, "mdate", 0, 0, 0, Text19.Text, 0, Text16.Text, Me.Handle.ToInt32(), True)
        Else
            pmsessgballMjournal.SK_PrevMultiStrSnoDAOAll(Me, 0, Text1, "", "mno", "", "mjournal", pms.Db, MaskEdBox1.Text, "mdate", 0, 0, 0, Text19.Text, 0, "", Me.Handle.ToInt32(), False)
        End If
    End Sub
    Private Sub Text13_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text13.KeyDown
        On Error Resume Next
        Dim Shift As Integer = eventArgs.KeyData \ &H10000
        Dim ctrl As Object = (Shift And 2) > 0
        ' Ctrl+A, or F9 with no modifier (Shift = 0), jumps to the first grid row the same way as
        ' in Text10_KeyDown.
        If (eventArgs.KeyCode = System.Windows.Forms.Keys.A And ctrl) Or (eventArgs.KeyCode = System.Windows.Forms.Keys.F9 And Shift = 0) Then
            If MSHFlexGrid1.Rows > 1 Then MSHFlexGrid1.Focus() : MSHFlexGrid1.Row = 1 : MSHFlexGrid1.Col = 0 : MSHFlexGrid1.CellBackColor = System.Drawing.Color.Yellow
        End If
        ' When Frame2 is hidden, Keyb is skipped and any key moves focus to MaskEdBox1. The Escape
        ' and End checks below still run afterwards and move focus on to Text12.
        If Frame2.Visible = True Then
            Call Keyb(eventArgs)
        Else
            MaskEdBox1.Focus()
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            Text12.Focus()
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.End Then
            Text12.Focus()
        End If
        Shift = 0
        ctrl = Nothing
    End Sub
#End Region

End Class
