' Lets the user pick a party and then one of that party's issued receipts, and reports the outcome
' in Text4 before hiding itself rather than closing. Text2 holds the party name and Text3 the
' party code that SK_Strvalidate works with. Text3 and MaskEdBox1 then scope the receipt list that
' fills Text1. Text4 is set to 5 when a receipt is confirmed and to 0 on Escape. Because the form
' is only hidden, its fields stay readable after it returns. Every handler runs under On Error
' Resume Next, so a failing statement is skipped and the next one still runs.
Option Strict Off
Option Explicit On
Imports DateFormatDll
Friend Class Sk_FrmCollbydetail
	Inherits System.Windows.Forms.Form
	
    ''' <summary>
    ''' Confirms the current receipt. 5 in Text4 marks acceptance, the same code that Enter on a
    ''' filled Text1 sets.
    ''' </summary>
    Private Sub Command4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Click
        On Error Resume Next
        Text4.Text = 5
        Me.Hide()
    End Sub
	
    Private Sub Command4_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Enter
        On Error Resume Next
        ' Orange highlight while the button has focus. Command4_Leave puts back the OLE value
        ' &HFF00, which sets only the green channel.
        Command4.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(255, 128, 0))
    End Sub
	
    Private Sub Command4_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Leave
        On Error Resume Next
        Command4.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
    End Sub

    Private Sub Sk_FrmCollbydetail_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
        On Error Resume Next
        ' Runs on every activation. Reopening the form sends focus to the party box while no party
        ' name is entered, and straight to the receipt box once one is.
        If LTrim(RTrim(Text2.Text)) = "" Then
            Text2.Focus()
        Else
            Text1.Focus()
        End If
    End Sub

    Private Sub Sk_FrmCollbydetail_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        On Error Resume Next
        ' Escape cancels with 0 in Text4, as opposed to the 5 used for confirmation.
        If KeyCode = System.Windows.Forms.Keys.Escape Then
            Text4.Text = 0
            Me.Hide()
        End If
    End Sub
	
    Private Sub Text1_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.DoubleClick
        On Error Resume Next
        Dim FselectQry As String = String.Empty
        Dim recs As Object
        Dim I As Object
        Dim Filltext As Object
        ' Val reads the leading number of the party code. An empty or non-numeric Text3 gives 0,
        ' and "12A" gives 12. Text2_TextChanged also forces 0 when the party name is cleared.
        I = Val(Text3.Text)
        ' The result of Sk_MReceiptIssued is used as the query for the issued-receipt list that
        ' fills Text1. Unlike the Enter path, a double-click opens the list even when Text1
        ' already holds a value.
        recs = Sk_MReceiptIssued(I, MaskEdBox1.Text)
        Filltext = recs
        FselectQry = Filltext
        Sk_SelectionwindowTx(Text1, FselectQry, "ISSUED RECEIPT LIST", Text1)
    End Sub
	
    Private Sub Text1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Enter
        On Error Resume Next
        Text1.SelectAll()
    End Sub
	
    Private Sub Text1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub

    Private Sub Text1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text1.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        On Error Resume Next
        Dim Filltext As String = String.Empty
        Dim recs As Object
        Dim I As Object
        ' Lower-case letters are replaced with upper-case ones in KeyChar. KeyAscii keeps the
        ' original code, which does not affect the Enter test below.
        If (KeyAscii >= Asc("a") And KeyAscii <= Asc("z")) Then
            eventArgs.KeyChar = Chr(KeyAscii).ToString.ToUpper
        End If
        ' Enter on an empty receipt box opens the issued-receipt list for the current party code.
        ' Enter on a filled box accepts it with 5 in Text4 and hides the form, without checking
        ' the number against the list.
        If KeyAscii = 13 Then
            If LTrim(RTrim(Text1.Text)) = "" Then
                I = Val(Text3.Text)
                recs = Sk_MReceiptIssued(I, MaskEdBox1.Text)
                Filltext = recs
                Sk_SelectionwindowTx(Text1, Filltext, "ISSUED RECEIPT LIST", Text1)
            Else
                Text4.Text = 5
                Me.Hide()
            End If
        End If
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
	
    Private Sub Text2_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.TextChanged
        On Error Resume Next
        If LTrim(RTrim(Text2.Text)) = "" Then
            ' A blank party name resets the code to 0. This keeps a code left from an earlier
            ' party from scoping the receipt list.
            Text3.Text = 0
        End If
    End Sub
	
    Private Sub Text2_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.DoubleClick
        On Error Resume Next
        Dim headingstring As String = String.Empty
        Dim gridwidths As String = String.Empty
        Dim gridalignment As String = String.Empty
        Dim Qrystring As String = String.Empty
        Dim Qrystring1 As String = String.Empty

        ' The heading, width and alignment lists each have 18 entries, one per column selected in
        ' the queries. They must stay in step with those queries when a column is added or
        ' removed.
        headingstring = "P.CODE,PARTY NAME,ADDRESS1,ADDRESS2,CITY,STATE,DISTRICT,PINCODE,PHONE1,PHONE2,PHONE3,LST NO,CST NO,DL NO,FAX NO,EMAIL,GROUP UNDER,CONTACT PERSON"
        gridwidths = "1000,3000,3000,3000,2000,2000,2000,2000,1500,1500,1500,2000,2000,2000,2000,2000,2000,3000"
        gridalignment = "1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1"
        ' Qrystring lists only parties with account type 30, while Qrystring1 is the same query
        ' over all parties. The outer joins keep parties that have no group account or no matching
        ' district, with those columns left empty.
        Qrystring = "Select Party.Pcode As Pcode , Party.Pname As Party , Party.Address1 As Ad1 , Party.Address2 As Ad2, Party.city As City,Party.state As State ,District.Districtname As Dist,Party.Pincode As Pin,Party.Phone1 As Ph1,Party.Phone2 As Ph2 , Party.Phone3 As Ph3,Party.bstno as Bstno,Party.cstno As Cstno,Party.dlno As dlno,Party.faxno As fax,Party.email As Email,groupaccount.groupname As Acc , Party.contactperson As Cperson From District Right Outer Join (Party Left Outer Join groupaccount on Party.accounttype = groupaccount.groupaccno) on Party.Partydistrict = District.Districtno Where Party.accounttype = (30) Order By Party.Pname"
        Qrystring1 = "Select Party.Pcode As Pcode , Party.Pname As Party , Party.Address1 As Ad1 , Party.Address2 As Ad2, Party.city As City,Party.state As State ,District.Districtname As Dist,Party.Pincode As Pin,Party.Phone1 As Ph1,Party.Phone2 As Ph2 , Party.Phone3 As Ph3,Party.bstno as Bstno,Party.cstno As Cstno,Party.dlno As dlno,Party.faxno As fax,Party.email As Email,groupaccount.groupname As Acc , Party.contactperson As Cperson From District Right Outer Join (Party Left Outer Join groupaccount on Party.accounttype = groupaccount.groupaccno) on Party.Partydistrict = District.Districtno Order By Party.Pname"
        Sk_MultiColSelectionWindow(Text2, Qrystring, pms.G_Con, Text1, headingstring, gridwidths, gridalignment, 1, 0, Nothing, "PARTY SELECTION WINDOW", 0, 0, Qrystring1, 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
        ' Validation runs again once the selection window returns, with Text3 passed for the party
        ' code, so the name now in Text2 is checked before focus moves on.
        Call Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text2, Text3, "Pcode", "pname", "Party", pms.G_Con, "")

    End Sub
	
    Private Sub Text2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.Enter
        On Error Resume Next
        Text2.SelectAll()
    End Sub
	
    Private Sub Text2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text2.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub
	
    Private Sub Text2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text2.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        On Error Resume Next
        If (KeyAscii >= Asc("a") And KeyAscii <= Asc("z")) Then
            eventArgs.KeyChar = Chr(KeyAscii).ToString.ToUpper
        End If
        Dim headingstring As String = String.Empty
        Dim gridwidths As String = String.Empty
        Dim gridalignment As String = String.Empty
        Dim Qrystring As String = String.Empty
        Dim Qrystring1 As String = String.Empty
        If KeyAscii = 13 Then
            ' Filltext1 is True only for a name that is blank after trimming.
            Dim Filltext1 As Boolean = LTrim(RTrim(Text2.Text)) = ""
            ' VB's Or does not short-circuit, so SK_Strvalidate runs even when the name is blank.
            ' The selection window opens for a blank name or one that fails validation. Otherwise
            ' KeyF receives the event.
            If (Filltext1 Or Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text2, Text3, "Pcode", "pname", "Party", pms.G_Con, "") = False) Then
                headingstring = "P.CODE,PARTY NAME,ADDRESS1,ADDRESS2,CITY,STATE,DISTRICT,PINCODE,PHONE1,PHONE2,PHONE3,LST NO,CST NO,DL NO,FAX NO,EMAIL,GROUP UNDER,CONTACT PERSON"
                gridwidths = "1000,3000,3000,3000,2000,2000,2000,2000,1500,1500,1500,2000,2000,2000,2000,2000,2000,3000"
                gridalignment = "1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1"
                Qrystring = "Select Party.Pcode As Pcode , Party.Pname As Party , Party.Address1 As Ad1 , Party.Address2 As Ad2, Party.city As City,Party.state As State ,District.Districtname As Dist,Party.Pincode As Pin,Party.Phone1 As Ph1,Party.Phone2 As Ph2 , Party.Phone3 As Ph3,Party.bstno as Bstno,Party.cstno As Cstno,Party.dlno As dlno,Party.faxno As fax,Party.email As Email,groupaccount.groupname As Acc , Party.contactperson As Cperson From District Right Outer Join (Party Left Outer Join groupaccount on Party.accounttype = groupaccount.groupaccno) on Party.Partydistrict = District.Districtno Where Party.accounttype = (30) Order By Party.Pname"
                Qrystring1 = "Select Party.Pcode As Pcode , Party.Pname As Party , Party.Address1 As Ad1 , Party.Address2 As Ad2, Party.city As City,Party.state As State ,District.Districtname As Dist,Party.Pincode As Pin,Party.Phone1 As Ph1,Party.Phone2 As Ph2 , Party.Phone3 As Ph3,Party.bstno as Bstno,Party.cstno As Cstno,Party.dlno As dlno,Party.faxno As fax,Party.email As Email,groupaccount.groupname As Acc , Party.contactperson As Cperson From District Right Outer Join (Party Left Outer Join groupaccount on Party.accounttype = groupaccount.groupaccno) on Party.Partydistrict = District.Districtno Order By Party.Pname"
                ' Same window call and queries as the double-click path, so changes to either one
                ' must be made in both handlers.
                Sk_MultiColSelectionWindow(Text2, Qrystring, pms.G_Con, Text1, headingstring, gridwidths, gridalignment, 1, 0, Nothing, "PARTY SELECTION WINDOW", 0, 0, Qrystring1, 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
                Call Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text2, Text3, "Pcode", "pname", "Party", pms.G_Con, "")
            Else
                Call KeyF(eventArgs)
            End If
        End If
        ' KeyAscii was captured from KeyChar before the upper-casing, so this only fires for a NUL
        ' character.
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
	
    Private Sub Text2_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text2.Validating
        On Error Resume Next
        ' A failed validation cancels the Validating event. That keeps focus in the party box
        ' until SK_Strvalidate accepts its contents.
        If Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text2, Text3, "Pcode", "pname", "Party", pms.G_Con, "") = False Then
            eventArgs.Cancel = True
        End If
        eventArgs.Cancel = eventArgs.Cancel
    End Sub
End Class
