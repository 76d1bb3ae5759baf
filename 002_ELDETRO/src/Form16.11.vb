' Handles input events for a Form16 account-entry screen. It checks an expiry date against
' financial-year bounds read from Mytable1000. It offers pick lists for transport mode, bill type,
' billing basis, head-quarter district and account group, the last two looked up through G_Con.
' When the group box loses focus, it shows or hides panels according to the group number in
' TxtgroupNo. Every handler starts with On Error Resume Next, so a failing statement is skipped
' and the handler carries on with the next one. Enter (character code 13) either opens a selection
' window or passes the key to KeyF.
Imports DateFormatDll

Partial Class Form16
    Inherits System.Windows.Forms.Form

    Private Sub MaskedBBExp_LostFocus(sender As Object, e As System.EventArgs) Handles MaskedBBExp.LostFocus
        On Error Resume Next

        ' Resets the expiry box to white when it loses focus.
        MaskedBBExp.BackColor = Color.White

    End Sub

    ''' <summary>
    ''' Selects the whole text on a click, so typing replaces the old value instead of inserting
    ''' into it.
    ''' </summary>
    Private Sub MaskEdBox1_MouseClick(sender As Object, e As MouseEventArgs) Handles MaskEdBox1.MouseClick
        On Error Resume Next

        MaskEdBox1.SelectAll()

    End Sub
    Private Sub MaskEdBox2_MouseClick(sender As Object, e As MouseEventArgs) Handles MaskEdBox2.MouseClick

        On Error Resume Next

        MaskEdBox2.SelectAll()

    End Sub
    Private Sub MaskedBBExp_MouseClick(sender As Object, e As MouseEventArgs) Handles MaskedBBExp.MouseClick

        On Error Resume Next

        MaskedBBExp.SelectAll()

    End Sub

    ''' <summary>
    ''' Rejects an expiry date that falls before the financial year's start or more than ten years
    ''' after its end. Setting e.Cancel keeps focus in the box, so the user cannot leave it with an
    ''' out-of-range date.
    ''' </summary>
    Private Sub MaskedBBExp_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles MaskedBBExp.Validating
        On Error Resume Next

        Dim MyDate As Date

        ' Normalises the typed text through Sk_MaskDateConversion first, so CDate below parses the
        ' converted form and not the raw keystrokes.
        MaskedBBExp.Text = Sk_MaskDateConversion(MaskedBBExp.Text)

        MyDate = Nothing
        ' A mask holding only separators and spaces counts as empty, so a blank expiry date passes
        ' both checks.
        If MaskedBBExp.Text.Replace("/", "").Trim <> "" Then
            ' AddYears(0) leaves the value unchanged, so the lower bound is exactly the yearfrom
            ' field of the current Mytable1000 record.
            MyDate = Convert.ToDateTime(Mytable1000.Fields("yearfrom").Value).AddYears(0)
            If CDate(MaskedBBExp.Text) < MyDate Then
                MsgBox("The  Exp.Date Must  Be Inside The  Financial Year")
                e.Cancel = True
                MaskedBBExp.Focus()
            End If
        End If
        If MaskedBBExp.Text.Replace("/", "").Trim <> "" Then
            ' The upper bound is yearto plus ten years. If yearto is the last day of a year, any
            ' date after that same day ten years later is refused.
            MyDate = Convert.ToDateTime(Mytable1000.Fields("yearto").Value).AddYears(10)
            If CDate(MaskedBBExp.Text) > MyDate Then
                MsgBox("               PLEASE !!!" & Chr(13) & _
                       "Date In Range Of Financial Year.")
                e.Cancel = True
                MaskedBBExp.Focus()
            End If
        End If


    End Sub

    ''' <summary>
    ''' On Enter, accepts only the exact trimmed words Road, Rail, Air or Ship, compared
    ''' case-sensitively. Typing "road" therefore opens the four-item list, which is passed along
    ''' with txtplacedelivery. A blank box is handed to KeyF.
    ''' </summary>
    Private Sub txtModoftransport_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtModoftransport.KeyPress

        On Error Resume Next

        Dim SqlStr As String = String.Empty

        ' Keys other than Enter pass through untouched.
        If Asc(e.KeyChar) = 13 Then

            If txtModoftransport.Text.Trim <> "" And _
                txtModoftransport.Text.Trim <> "Road" And _
                txtModoftransport.Text.Trim <> "Rail" And _
                txtModoftransport.Text.Trim <> "Air" And _
                txtModoftransport.Text.Trim <> "Ship" Then
                SqlStr = "Road,Rail,Air,Ship"
                Sk_SelectionwindowTx(txtModoftransport, SqlStr, "MODE OF TRANSPORT", txtplacedelivery)
            Else
                KeyF(e)
            End If

        End If

    End Sub

    Private Sub txtModoftransport_GotFocus(sender As Object, e As EventArgs) Handles txtModoftransport.GotFocus

        On Error Resume Next

        ' Lime marks the field that currently has focus, and SelectAll lets a new choice overwrite
        ' the old one.
        txtModoftransport.BackColor = Color.Lime

        txtModoftransport.SelectAll()

    End Sub

    Private Sub txtModoftransport_KeyDown(sender As Object, e As KeyEventArgs) Handles txtModoftransport.KeyDown

        On Error Resume Next

        ' Every key-down in this box is forwarded to Keyb.
        Keyb(e)

    End Sub

    ''' <summary>
    ''' Clearing the group name also clears the group number. The LostFocus handler then sees Val =
    ''' 0 and skips its per-group layout.
    ''' </summary>
    Private Sub TxtAccountGrp_TextChanged(sender As Object, e As EventArgs) Handles Combo2.TextChanged

        On Error Resume Next

        If Combo2.Text.Trim = "" Then
            TxtgroupNo.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' Upper-cases letters as they are typed. On Enter, it either accepts a known group name or
    ''' opens a two-column group picker. Group number 2 sends focus to checkSupplier instead of
    ''' moving on through KeyF.
    ''' </summary>
    Private Sub TxtAccountGrp_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Combo2.KeyPress

        On Error Resume Next

        Dim MyStr As String = String.Empty
        Dim MyStrMate As String = String.Empty
        Dim MyStrSize As String = String.Empty
        Dim MyStrPos As String = String.Empty

        ' Codes 97 to 122 are the ASCII lower-case letters a to z.
        If Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122 Then
            e.KeyChar = e.KeyChar.ToString.ToUpper
        End If

        If Asc(e.KeyChar) = 13 Then

            ' VB's And does not short-circuit, so SK_Strvalidate is still called when the box is
            ' blank. The call is made with TxtgroupNo and the groupaccno/groupname columns of
            ' groupaccount.
            If Combo2.Text.Trim <> "" And Sk_Mod_Req_Globalfunction.SK_Strvalidate(Combo2, TxtgroupNo, "groupaccno", "groupname", "groupaccount", G_Con, "") = True Then

                If CDbl(TxtgroupNo.Text) = 2 Then
                    checkSupplier.Focus()
                Else
                    KeyF(e)
                End If

            Else

                ' The query returns name then code, matching the order of the header, width and
                ' position lists that follow.
                MyStr = "Select groupaccount.groupname,groupaccount.groupaccno  From groupaccount Order By groupaccount.groupname"
                MyStrMate = "GROUP NAME,GROUP CODE"
                ' Widths pair with the headers by position: 3000 for GROUP NAME and 800 for GROUP
                ' CODE.
                MyStrSize = "3000,800"
                MyStrPos = "1,7"

                Sk_ModSelection.Sk_MultiColSelectionWindow(Combo2, MyStr, G_Con, Text25, MyStrMate, MyStrSize, MyStrPos, 0, 0, Nothing, "Group Details", 0, 0, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
                ' Validates again after the picker closes, so TxtgroupNo matches whatever name
                ' ended up in Combo2.
                Sk_Mod_Req_Globalfunction.SK_Strvalidate(Combo2, TxtgroupNo, "groupaccno", "groupname", "groupaccount", G_Con, "")

                If CDbl(TxtgroupNo.Text) = 2 Then
                    checkSupplier.Focus()
                End If

            End If

        End If


        ' Releases the query and layout strings before the handler ends.
        MyStr = Nothing
        MyStrMate = Nothing
        MyStrSize = Nothing
        MyStrPos = Nothing
    End Sub

    ''' <summary>
    ''' Rearranges the form for the group number in TxtgroupNo when the group box loses focus. In
    ''' "&amp;Modify" mode, it then reads the party code from Text1.
    ''' </summary>
    Private Sub TxtAccountGrp_LostFocus(sender As Object, e As EventArgs) Handles Combo2.LostFocus

        On Error Resume Next

        Dim MyRs As New ADODB.Recordset
        Dim MyAns As String = String.Empty
        Dim MyAccountType As Integer
        Dim MyAccountType1 As String = String.Empty
        Dim MyGroup As String = String.Empty
        Dim MyGroupNo, MyNameNo, MyName As Integer
        Dim MyNo, MyPcode As String

        MyNo = String.Empty
        MyPcode = String.Empty

        Dim MyAccountType2 As String = String.Empty
        Dim MyType As String
        Dim MySql As String
        Dim MyNorec As Integer
        Dim MyAccountyp As Microsoft.Office.Interop.Access.Dao.Recordset


        If Val(TxtgroupNo.Text) > 0 Then
            ' Val returns a number, which is stored here as text.
            MyGroup = Val(TxtgroupNo.Text)

            If MyGroup = "" Then Exit Sub

            MyAccountType = Val(TxtgroupNo.Text)

            ' Group 1 shows all detail panels and stacks them. Panel18 goes 3 pixels below Panel3,
            ' and Panel17 goes 10 pixels below Panel18.
            If MyAccountType = 1 Then

                checkSupplier.Visible = False
                Panel3.Visible = True
                Panel4.Visible = True
                Panel2.Visible = True
                Frame8.Visible = True
                Panel4.Visible = True
                Panel18.Visible = True
                Panel17.Visible = True
                Panel19.Visible = True
                Panel18.Location = New Point(Panel3.Left - 0, Panel3.Bottom + 3)
                Panel18.Visible = True
                Panel17.Location = New Point(Panel18.Left - 0, Panel18.Bottom + 10)
                Panel17.Visible = True


            ElseIf MyAccountType = 2 Then

                checkSupplier.Visible = True
                Panel18.Location = New Point(Panel3.Left - 0, Panel3.Top - 0)
                Panel18.Visible = True
                Panel17.Location = New Point(Panel18.Left - 0, Panel18.Bottom - 0)
                Panel17.Visible = True
                Frame8.Visible = True
                Panel2.Visible = True
                Panel3.Visible = True
                Label14.Visible = False
                Label30.Visible = False

                Panel19.Visible = True
                ' Hides the billing-basis and head-quarter controls for group 2. The head-quarter
                ' controls may be shown again just below, depending on the company setting.
                TxtBillingOn.Visible = False
                LblheadQtr.Visible = False

                Panel3.Visible = False
                Panel18.Visible = True
                Panel4.Visible = True
                Panel17.Visible = True
                TxtMsrInfo.Text = ""
                ' The head-quarter box stays visible only when RkChkCompanyWiseHqtr returns
                ' YesNo.Yes. Otherwise its text is cleared so no stale district stays attached to
                ' the record.
                If RkChkCompanyWiseHqtr() = YesNo.Yes Then
                    LblheadQtr.Visible = True
                    TxtHeadQtr.Visible = True
                Else
                    LblheadQtr.Visible = False
                    TxtHeadQtr.Text = ""
                    TxtHeadQtr.Visible = False
                End If
                ' Hides MSR info and both command buttons for group 2. The block after the chain
                ' restores them for every other group.
                TxtMsrInfo.Visible = False
                Command5.Visible = False
                Command7.Visible = False
                Check1.Checked = False

            ElseIf MyAccountType = 30 Then
                checkSupplier.Visible = False
                TxtMsrInfo.Text = ""
                TxtHeadQtr.Text = ""
                Panel2.Visible = True
                Frame8.Visible = True
                Frame5.Visible = False
                Panel18.Visible = False
                Panel4.Visible = False
                Panel17.Visible = False
                Panel19.Visible = True
                TxtPartyType.Clear()
            ElseIf MyAccountType = 8 Then
                checkSupplier.Visible = False
                Panel3.Visible = False
                Panel19.Visible = False
                Panel2.Visible = True
                Frame8.Visible = False
                Frame5.Visible = False
                Panel18.Visible = False
                Panel4.Visible = False
                Panel17.Visible = False

            ElseIf MyAccountType = 18 Then
                checkSupplier.Visible = False
                Panel3.Visible = False
                Panel19.Visible = False
                Panel2.Visible = True
                Frame8.Visible = False
                Frame5.Visible = False
                Panel18.Visible = False
                Panel4.Visible = False
                Panel17.Visible = False

            ElseIf MyAccountType = 23 Then

                checkSupplier.Visible = False
                Panel3.Visible = False
                Panel19.Visible = False
                Panel2.Visible = True
                Frame8.Visible = False
                Frame5.Visible = False
                Panel18.Visible = False
                Panel4.Visible = False
                Panel17.Visible = False

            ElseIf MyAccountType = 24 Then

                checkSupplier.Visible = False
                Panel3.Visible = False
                Panel19.Visible = False
                Panel2.Visible = True
                Frame8.Visible = False
                Frame5.Visible = False
                Panel18.Visible = False
                Panel4.Visible = False
                Panel17.Visible = False

            ElseIf MyAccountType = 22 Then
                checkSupplier.Visible = False
                Panel3.Visible = False
                Panel19.Visible = False
                Panel2.Visible = True
                Frame8.Visible = False
                Frame5.Visible = False
                Panel18.Visible = False
                Panel4.Visible = False
                Panel17.Visible = False

            ElseIf MyAccountType = 17 Then
                checkSupplier.Visible = False
                Panel3.Visible = False
                Panel19.Visible = False
                Panel2.Visible = True
                Frame8.Visible = False
                Frame5.Visible = False
                Panel18.Visible = False
                Panel4.Visible = False
                Panel17.Visible = False
            Else
                checkSupplier.Visible = False
                Panel2.Visible = False
                Frame5.Visible = False
                Frame8.Visible = False
                Panel18.Visible = False
                Panel4.Visible = False
                Panel17.Visible = False
                Panel19.Visible = False
                TxtPartyType.Clear()
            End If
        End If

        ' Undoes the group-2 hiding for all other groups. This also runs when TxtgroupNo is blank
        ' or zero, because MyAccountType then keeps its default 0.
        If MyAccountType <> 2 Then
            checkSupplier.Visible = False
            Label14.Visible = True
            LblheadQtr.Visible = True
            Label30.Visible = True
            TxtBillingOn.Visible = True
            TxtHeadQtr.Visible = True
            TxtMsrInfo.Visible = True
            Command5.Visible = True
            Command7.Visible = True
        End If

        MyGroup = Val(TxtgroupNo.Text)
        If MyGroup = "" Then Exit Sub
        MyAccountType = Val(TxtgroupNo.Text)
        MyType = ""

        ' The party checks below apply only while Command1's caption reads "&Modify".
        If Command1.Text = "&Modify" Then

            pms.Mytable3.Index = "party1"


            MyType = ""
            MyNorec = Nothing

            MySql = Text1.Text
            If MySql = "" Then Exit Sub
            ' Takes the text after the last space in Text1 as the party code. For "ABC TRADERS
            ' 105" the index points past the final space, so Substring gives "105". With no space,
            ' LastIndexOf returns -1, the index becomes 0, and the whole text is used.
            MyNameNo = MySql.LastIndexOf(" ") + 1
            MyName = MySql.Substring(MyNameNo)

            MyGroup = Val(TxtgroupNo.Text)
            If MyGroup = "" Then Exit Sub
            MyAccountType = Val(TxtgroupNo.Text)
            MyGroupNo = 0

            If MyGroupNo > 0 Then

                MySql = "Select Accounttype,Pcode from party where Pcode=" & MyName & ""
                MyAccountyp = Db.OpenRecordset(MySql, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                MyNorec = MyAccountyp.RecordCount

                If MyNorec > 0 Then

                    If MyAccountyp.Fields("Accounttype").Value = MyAccountType Then


                        If Not IsDBNull(MyAccountyp.Fields("Accounttype").Value) Then
                            MyAccountType1 = MyAccountyp.Fields("Accounttype").Value = 2
                        Else
                            MyAccountType1 = ""
                        End If

                        If MyAccountType1 = 1 Or MyAccountType1 = 2 Then

                        Else

                            MyAns = MsgBox("Can Not Change AccountGroup." & Chr(13) & "Transactions Exists !", MsgBoxStyle.Question + MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxSetForeground)
                            Combo2.Focus()
                            Exit Sub

                        End If

                    Else

                        If Not IsDBNull(MyAccountyp.Fields("Accounttype").Value) Then
                            MyAccountType2 = MyAccountyp.Fields("Accounttype").Value
                        Else
                            MyAccountType2 = ""
                        End If

                        If MyAccountType2 = 1 Or MyAccountType2 = 2 Then
                            MyAns = MsgBox("Can Not Change AccountGroup." & Chr(13) & "Transactions Exists !", MsgBoxStyle.Question + MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxSetForeground)
                            Combo2.Focus()
                            Exit Sub
                        End If

                    End If
                End If
            End If
        End If

        ' Drops every local reference before leaving the handler.
        MyRs = Nothing
        MyAccountType = Nothing
        MyAccountType1 = Nothing
        MyGroup = Nothing
        MyGroupNo = Nothing
        MyNameNo = Nothing
        MyNo = Nothing
        MyPcode = Nothing
        MyName = Nothing
        MyAns = Nothing
        MyAccountType2 = Nothing
        MyType = Nothing
        MySql = Nothing
        MyNorec = Nothing
        MyAccountyp = Nothing

    End Sub

    ''' <summary>
    ''' Accepts a blank value or, ignoring case and surrounding spaces, one of Credit, Distribution,
    ''' Purchase or Debit. Anything else shows "Invalid Entry" and cancels the focus change. The
    ''' local named Val hides the Val function inside this method.
    ''' </summary>
    Private Sub TxtType_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles TxtType.Validating

        On Error Resume Next

        Dim Val As String = String.Empty

        Val = TxtType.Text.Trim.ToLower

        If Val = "" Then Exit Sub
        If Val = "Credit".ToLower Then Exit Sub
        If Val = "Distribution".ToLower Then Exit Sub
        If Val = "Purchase".ToLower Then Exit Sub
        If Val = "Debit".ToLower Then Exit Sub

        MsgBox("Invalid Entry")
        e.Cancel = True

    End Sub

    Private Sub TxtType_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtType.KeyPress

        On Error Resume Next

        Dim KeyAscii As Integer

        ' Upper-cases a to z by subtracting 32. For example, 'b' (98) becomes 'B' (66).
        If Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122 Then
            KeyAscii = Asc(e.KeyChar) - 32
            e.KeyChar = Chr(KeyAscii)
        End If

        ' Swallows double quote (34), single quote (39), comma (44) and backtick (96). Setting
        ' Handled keeps these characters out of the box.
        If Asc(e.KeyChar) = 34 Or Asc(e.KeyChar) = 39 Or Asc(e.KeyChar) = 44 Or Asc(e.KeyChar) = 96 Then
            KeyAscii = 0
            e.Handled = True
        End If

        Dim SqlStr As String = String.Empty

        ' On Enter, the bill-type list always opens, whatever is already typed. rKdistribution(Me)
        ' runs after the selection window returns.
        If Asc(e.KeyChar) = 13 Then

            SqlStr = "CREDIT,DEBIT,DISTRIBUTION,PURCHASE"
            Sk_SelectionwindowTx(TxtType, SqlStr, "Bill Type", Text15)
            rKdistribution(Me)

        End If

        SqlStr = Nothing

    End Sub

    Private Sub TxtBillingOn_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtBillingOn.KeyPress

        On Error Resume Next

        Dim SqlStr As String = String.Empty

        If Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122 Then
            e.KeyChar = e.KeyChar.ToString.ToLower
        End If

        ' On Enter, the billing-basis list opens only when the box is exactly empty. Any existing
        ' text, even spaces, goes to KeyF instead.
        If Asc(e.KeyChar) = 13 Then

            If TxtBillingOn.Text = "" Then
                SqlStr = "InstRate,MRP,NetRate,PurchaseRate,SaleRate,TradeRate"
                Sk_SelectionwindowTx(TxtBillingOn, SqlStr, "List Of Billing On", TxtHeadQtr)
            Else
                KeyF(e)
            End If

        End If

        SqlStr = Nothing

    End Sub
    ''' <summary>
    ''' Accepts a blank value or one of seven billing bases, ignoring case. MSRRate is accepted here
    ''' even though both pick lists offer only six names, so it can only be entered by typing. Other
    ''' text shows "Invalid Entry", cancels the focus change and refocuses the box.
    ''' </summary>
    Private Sub TxtBillingOn_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles TxtBillingOn.Validating

        On Error Resume Next

        Dim Val As String = String.Empty

        Val = TxtBillingOn.Text.Trim.ToLower

        If Val = "InstRate".ToLower Then
        ElseIf Val = "MRP".ToLower Then
        ElseIf Val = "MSRRate".ToLower Then
        ElseIf Val = "NetRate".ToLower Then
        ElseIf Val = "PurchaseRate".ToLower Then
        ElseIf Val = "SaleRate".ToLower Then
        ElseIf Val = "TradeRate".ToLower Then
        ElseIf Val = "" Then
        Else
            MsgBox("Invalid Entry")
            e.Cancel = True
            TxtBillingOn.Focus()
        End If

        Val = Nothing

    End Sub


    ''' <summary>
    ''' A double-click opens the billing-basis list whatever the box already holds.
    ''' </summary>
    Private Sub TxtBillingOn_DoubleClick(sender As Object, e As EventArgs) Handles TxtBillingOn.DoubleClick

        On Error Resume Next

        Dim SqlStr As String = String.Empty

        SqlStr = "InstRate,MRP,NetRate,PurchaseRate,SaleRate,TradeRate"
        Sk_SelectionwindowTx(TxtBillingOn, SqlStr, "List Of Billing On", TxtHeadQtr)

        SqlStr = Nothing

    End Sub

    ''' <summary>
    ''' Upper-cases typed letters. On Enter, a name found in the district table moves on through
    ''' KeyF. Otherwise a list of distinct district names opens, and the choice is validated to fill
    ''' txtheadqtrNo.
    ''' </summary>
    Private Sub TxtHeadQtr_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtHeadQtr.KeyPress

        On Error Resume Next

        Dim SqlStr As String = String.Empty

        If Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122 Then
            e.KeyChar = e.KeyChar.ToString.ToUpper
        End If

        If Asc(e.KeyChar) = 13 Then

            If TxtHeadQtr.Text.Trim() <> "" And Sk_Mod_Req_Globalfunction.SK_Strvalidate(TxtHeadQtr, txtheadqtrNo, "districtno", "districtname", "district", G_Con, "") = True Then
                KeyF(e)
            Else
                SqlStr = "Select distinct districtname As B From district Order By districtname"
                Sk_Selectionwindow(TxtHeadQtr, SqlStr, "DISTRICT LIST", G_Con, TxtMsrInfo, 0)
                ' Validates again after selection, so txtheadqtrNo follows the district that was
                ' actually picked.
                Sk_Mod_Req_Globalfunction.SK_Strvalidate(TxtHeadQtr, txtheadqtrNo, "districtno", "districtname", "district", G_Con, "")
            End If

        End If

        SqlStr = Nothing

    End Sub

    ''' <summary>
    ''' A double-click behaves like Enter in TxtType: it opens the bill-type list and then runs
    ''' rKdistribution(Me).
    ''' </summary>
    Private Sub TxtType_DoubleClick(sender As Object, e As EventArgs) Handles TxtType.DoubleClick

        On Error Resume Next

        Dim SqlStr As String = String.Empty

        SqlStr = "CREDIT,DEBIT,DISTRIBUTION,PURCHASE"
        Sk_SelectionwindowTx(TxtType, SqlStr, "Bill Type", Text15)
        rKdistribution(Me)

        SqlStr = Nothing

    End Sub

End Class
