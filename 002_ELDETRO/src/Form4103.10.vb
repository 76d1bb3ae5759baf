' Lets the user pick a party for this form and shows that party's details and balance, plus a
' Ctrl+D grid of its invoices that are not fully paid. dmShowPartyList builds a party query, loads
' it into a selection grid bound to txtParty, and resolves the chosen name into the code in
' txtPcode. It then seeks that code in Mytable3 to fill the detail boxes and Label43. The Enter,
' KeyPress and Validating handlers all rely on SK_Strvalidate, and open the list only when the
' name is blank or fails it. The ShowPPcode_1 flag limits the automatic list on focus to once.
Imports System.Data.OleDb
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports DateFormatDll.Module1
Partial Friend Class Form4103
	Inherits System.Windows.Forms.Form
    Public WithEvents Label42 As System.Windows.Forms.Label
    ''' <summary>
    ''' Label43 shows the selected party's balance as "amount Dr/Cr", in red with a limit warning
    ''' when over the credit limit, and peach when the code is not found.
    ''' </summary>
    Public WithEvents Label43 As System.Windows.Forms.Label
    '*****************For Showing Party Names*******************
    Private Sub dmShowPartyList()
        ' Any failing statement is skipped, not raised, so a missing field leaves the earlier
        ' boxes filled and the later ones unchanged.
        On Error Resume Next
        Label42.Text = ""
        Label43.Text = ""
        Dim strName, STRc, fldlist, ColWidth, ColAlign, style, fltrstr As String
        Dim Partycode As Integer = 0
        ' fldlist, ColWidth and ColAlign are positional: entry n applies to the nth column of
        ' STRc, and all three hold 19 entries for its 19 columns. Adding a column to the query
        ' means adding an entry to each list.
        fldlist = "P.CODE,PARTY NAME,CITY,DL NO,ADDRESS1,ADDRESS2,DISTRICT,STATE,PINCODE,LST NO,CST NO,REF BY,PHONE1,PHONE2,PHONE3,FAX NO,EMAIL,GROUP UNDER,CONTACT PERSON"
        ColWidth = "1000,3000,1500,3000,2000,2000,2000,2000,1500,1500,1500,2000,2000,2000,2000,2000,2000,2000,3000"
        ColAlign = "1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1"
        style = "MS Sans Serif;10,0,0,0,1"
        Dim sqlstr As String = "Select Party.Pcode As Pcode , Party.Pname As Party , Party.city As City,Party.dlno As dlno,Party.Address1 As Ad1 , Party.Address2 As Ad2 ,District.Districtname As Dist, Party.state As State ,Party.Pincode As Pin,Party.bstno as Bstno,Party.cstno As Cstno,Party.prefby As prefby, Party.Phone1 As Ph1,Party.Phone2 As Ph2 , Party.Phone3 As Ph3,Party.faxno As fax,Party.email As Email,groupaccount.groupname As Acc , Party.contactperson As Cperson From District Right Outer Join (Party Left Outer Join groupaccount on Party.accounttype = groupaccount.groupaccno) on Party.Partydistrict = District.Districtno  where accounttype = 2 and status ='Continue' and supplier=-1 Order By Party.Pname"
        ' The GST setting chooses the join layout. The non-GST query joins from District with a
        ' right outer join. The GST query left-joins district and statemaster onto Party. Both
        ' return the same 19 columns, filtered to accounttype 1 and status 'Continue' and ordered
        ' by name, so one caption list fits either.
        If pmsGSTActive = False Then
            STRc = "Select Party.Pcode As Pcode,Party.Pname As Party,Party.city As City, Party.dlno As dlno,Party.Address1 As Ad1 , Party.Address2 As Ad2 ,District.Districtname As Dist, Party.state As State , Party.Pincode As Pin,Party.bstno as Bstno,Party.cstno As Cstno,Party.prefby As prefby, Party.Phone1 As Ph1, Party.Phone2 As Ph2 , Party.Phone3 As Ph3,Party.faxno As fax,Party.email As Email,groupaccount.groupname As Acc ,  Party.contactperson As Cperson  From District Right Outer Join (Party Left Outer Join groupaccount on Party.accounttype = groupaccount.groupaccno) on Party.Partydistrict = District.Districtno   where accounttype = 1 and status ='Continue' Order By Party.Pname"
        Else
            STRc = "Select Party.Pcode As Pcode,Party.Pname As Party,Party.city As City, Party.dlno As dlno,Party.Address1 As Ad1 , Party.Address2 As Ad2 ,District.Districtname As Dist, Party.state As State , Party.Pincode As Pin,Party.bstno as Bstno,Party.cstno As Cstno,Party.prefby As prefby, Party.Phone1 As Ph1, Party.Phone2 As Ph2 , Party.Phone3 As Ph3,Party.faxno As fax,Party.email As Email,groupaccount.groupname As Acc ,  Party.contactperson As Cperson  From (((Party Left Join groupaccount on Party.accounttype = groupaccount.groupaccno)  left join district on  Party.Partydistrict = District.Districtno)   left join statemaster on party.statecode=statemaster.statecode)  where accounttype =1 and status ='Continue'  Order By Party.Pname"
        End If

        ' The table is registered under the name "Party" first, because the width and alignment
        ' call and the grid binding refer to it by that name.
        KbCreateDataTableForAllQueries(JK_PartyForm.Party, "Party", STRc, 2, "", -1, Nothing, "")

        KbSetColWidthAndColAlign("Party", fldlist, CStr(ColAlign), CStr(ColWidth))

        ' The hotkey list uses SendKeys notation: ^ for Ctrl, % for Alt and braces for function
        ' keys.
        strName = KbBindDataGrid(txtParty, JK_PartyForm, JK_PartyForm.Party, Partycode, 0, "PARTY SELECTION WINDOW", G_con1, Text29, KbModCommonForAll.ColWidth, KbModCommonForAll.ColAlign, "", style, "", STRc, "^d,^e,{f9},{f3},{f12},^w,%c", "PARTY", False)

        ' This call is relied on to fill txtPcode, which the code below reads as the party code
        ' for the Seek.
        SK_Strvalidate(txtParty, txtPcode, "pcode", "pname", "party", G_Con, "")

        '--------------------------------------------------------------------------------
        Dim strParty As String
        Dim Party As Double
        strParty = String.Empty
        Dim nm As Double
        Dim partyCd As Integer
        Dim DDPD As String = txtParty.Text.Trim
        Dim ledgerpaid, slno, ledgerdue, counter, R, acm As Integer
        Dim ledgers, length As String

        Select Case DDPD
            ' A blank name clears every detail box and the balance label.
            Case ""
                Text2.Clear()
                Text3.Clear()
                Text29.Clear()
                Text16.Clear()
                Label43.Text = ""
            Case Else
                ' Val returns 0 for an empty or non-numeric code, so the Seek then looks for code
                ' 0.
                partyCd = Val(txtPcode.Text)
                ' DAO Seek uses whatever index Mytable3 currently has, so partyCd must match that
                ' index's key.
                Mytable3.Seek("=", partyCd)
                If Mytable3.NoMatch = False Then
                    Text2.Text = Mytable3.Fields.Item("address1").Value
                    If Not IsDBNull(Mytable3.Fields.Item("city").Value) Then
                        Text3.Text = Mytable3.Fields.Item("city").Value
                    Else : Text3.Text = ""
                    End If
                    If Not IsDBNull(Mytable3.Fields.Item("transport").Value) Then
                        Text29.Text = Mytable3.Fields.Item("transport").Value
                    Else : Text29.Text = ""
                    End If
                    If Not IsDBNull(Mytable3.Fields.Item("bname").Value) Then
                        Text16.Text = Mytable3.Fields.Item("bname").Value
                    Else : Text16.Text = ""
                    End If
                    ' DBNull.ToString gives "", and Val("") is 0, so a missing debit or credit
                    ' counts as zero. For example, debit 1500 and credit 400 gives "1100.00 Dr".
                    ' Debit 200 and credit 500 gives -300, shown as "300.00 Cr". A zero balance
                    ' falls to the Cr branch and shows "0.00 Cr".
                    nm = Val(Mytable3.Fields("debit").Value.ToString()) - Val(Mytable3.Fields("credit").Value.ToString())
                    If nm > 0 Then
                        strParty = Format$(nm, "########0.00") & " Dr"
                    ElseIf nm <= 0 Then
                        nm = nm * -1
                        strParty = Format$(nm, "########0.00") & " Cr"
                    End If
                    If Not IsDBNull(Mytable3.Fields.Item("creditlimit").Value) Then
                        ' nm is positive here on both branches, so a credit balance is tested
                        ' against the limit as well. A limit of 0 never triggers the warning. For
                        ' example, with a limit of 1000, both 1100.00 Dr and 1100.00 Cr turn the
                        ' label red.
                        If nm > Mytable3.Fields.Item("creditlimit").Value And Mytable3.Fields.Item("creditlimit").Value <> 0 Then
                            Label43.BackColor = Color.Red
                            Label43.Text = strParty + "  LIMIT EXCEED"
                        Else
                            Label43.BackColor = Color.Cyan
                            Label43.Text = strParty
                        End If
                    Else
                        Label43.BackColor = Color.Cyan
                        Label43.Text = strParty
                    End If

                    ' Resetting less first stops the previous party's value from carrying over.
                    ' Only a positive value is copied, rounded to two places, and a null or
                    ' negative value shows as 0.
                    less = 0
                    If Not IsDBNull(Mytable3.Fields.Item("less").Value) Then
                        If Mytable3.Fields.Item("less").Value > 0 Then
                            less = Format(Mytable3.Fields.Item("less").Value, "########0.00")
                        End If
                    End If
                    Text32.Text = less.ToString.Trim
                Else
                    ' Party code not found: the balance is cleared and the label gets the peach
                    ' background.
                    Label43.Text = ""
                    Label43.BackColor = Color.FromArgb(255, 224, 192)
                End If

                nm = 0
                partyCd = 0
                ledgerpaid = 0
                DDPD = Nothing
                acm = 0
                strParty = Nothing
        End Select
    End Sub
    Private Sub txtParty_Enter(sender As Object, e As System.EventArgs) Handles txtParty.Enter
        On Error Resume Next
        ' Once the flag is True, later Enter events skip the automatic list until the flag is
        ' cleared again.
        If ShowPPcode_1 = False Then
            ShowPPcode_1 = True
            ' VB's Or evaluates both sides, so SK_Strvalidate runs even when the text is blank.
            If txtParty.Text.Trim = "" Or SK_Strvalidate(txtParty, txtPcode, "pcode", "pname", "party", G_Con, "") = False Then
                dmShowPartyList()
            End If
        End If
    End Sub
    Private Sub txtParty_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtParty.KeyPress
        On Error Resume Next
        ' Character 13 is the Enter key. A valid name is passed on to KeyF, while a blank or
        ' invalid name reopens the list.
        If Asc(e.KeyChar) = 13 Then
            If txtParty.Text.Trim = "" Or SK_Strvalidate(txtParty, txtPcode, "pcode", "pname", "party", G_Con, "") = False Then
                dmShowPartyList()
            Else
                KeyF(e)
            End If
        End If
    End Sub
    Private Sub txtParty_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtParty.Validating
        On Error Resume Next
        Dim DDPD As String = txtParty.Text.Trim
        Select Case DDPD
            ' A blank name clears the code and lets focus leave. A non-blank name that fails
            ' validation shows a message and cancels, which keeps focus in txtParty.
            Case "" : txtPcode.Text = ""
            Case Else
                If SK_Strvalidate(txtParty, txtPcode, "pcode", "pname", "party", G_Con, "") = False Then
                    MsgBox("Invalid Entry.")
                    e.Cancel = True
                End If
        End Select
    End Sub
    Private Sub txtParty_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtParty.KeyDown
        On Error Resume Next
        ' Escape jumps to the first entry of List1 when it has items, and otherwise to txtPrd.
        If e.KeyCode = Keys.Escape Then
            If List1.Items.Count > 0 Then
                List1.Focus()
                List1.SetSelected(0, True)
                List1.SelectedIndex = 0
            Else
                txtPrd.Focus()
            End If
        End If
    End Sub
    Private Sub txtParty_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtParty.KeyUp
        On Error Resume Next
        Dim i As Integer
        Dim Mrs1 As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim strParty, strParty1 As String
        Dim partyCd, partyC, nm As Double
        Dim ledgerpaid, slno, ledgerdue, counter, incremented, strParty2, R As Integer
        strParty = String.Empty
        strParty1 = String.Empty
        ' Ctrl+D lists this party's ReplaceOut invoices where paid is less than gross, ordered by
        ' invoice number.
        If e.Control = True And e.KeyCode = Keys.D Then
            strParty = txtParty.Text.Trim
            Select Case strParty
                Case ""
                    MsgBox("First Select The Party")
                    Exit Sub
            End Select
            partyC = Val(txtPcode.Text)
            strParty1 = "select ReplaceOut.* from ReplaceOut where (paid < gross and pcode =" & partyC.ToString.Trim & ") order by invno"

            Mrs1 = Db.OpenRecordset(strParty1, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

            i = 1
            ' A DAO dynaset's RecordCount may cover only the rows visited so far, but it is above
            ' zero whenever any row exists. Testing > 0 is therefore enough to detect an empty
            ' result and leave before the grid is shown.
            If Mrs1.RecordCount > 0 Then
                Mrs1.MoveFirst()
            Else
                Exit Sub
            End If
            txtParty.Enabled = True
            MSHFlexGrid1.Visible = True
            MSHFlexGrid1.BringToFront()
            ' Row 0 holds the six headers. i starts at 1 and names the data row being written, and
            ' Rows grows by one before each record is written.
            MSHFlexGrid1.Cols = 6
            MSHFlexGrid1.Rows = 2
            MSHFlexGrid1.Focus()
            MSHFlexGrid1.Row = 0
            MSHFlexGrid1.Col = 0
            MSHFlexGrid1.Text = "Inv No."
            MSHFlexGrid1.Row = 0
            MSHFlexGrid1.Col = 1
            MSHFlexGrid1.Text = "Inv Date"
            MSHFlexGrid1.Row = 0
            MSHFlexGrid1.Col = 2
            MSHFlexGrid1.Text = "Due Date"
            MSHFlexGrid1.Row = 0
            MSHFlexGrid1.Col = 3
            MSHFlexGrid1.Text = "Gross"
            MSHFlexGrid1.Row = 0
            MSHFlexGrid1.Col = 4
            MSHFlexGrid1.Text = "Paid"
            MSHFlexGrid1.Row = 0
            MSHFlexGrid1.Col = 5
            MSHFlexGrid1.Text = "Days"
            Do While Mrs1.EOF = False
                MSHFlexGrid1.Rows = MSHFlexGrid1.Rows + 1
                MSHFlexGrid1.Row = i
                MSHFlexGrid1.Col = 0
                If Not IsDBNull(Mrs1.Fields.Item("invno").Value) Then
                    MSHFlexGrid1.Text = Mrs1.Fields.Item("invno").Value
                Else : MSHFlexGrid1.Text = ""
                End If
                MSHFlexGrid1.Col = 1
                If Not IsDBNull(Mrs1.Fields.Item("invdate").Value) Then
                    ' Dates are shown as day/month/year. A null date leaves the cell blank.
                    MSHFlexGrid1.Text = Format(CDate(Mrs1.Fields.Item("invdate").Value), "dd/MM/yyyy")
                Else : MSHFlexGrid1.Text = ""
                End If
                MSHFlexGrid1.Col = 2
                If Not IsDBNull(Mrs1.Fields.Item("duedate").Value) Then
                    MSHFlexGrid1.Text = Format(CDate(Mrs1.Fields.Item("duedate").Value), "dd/MM/yyyy")
                Else : MSHFlexGrid1.Text = ""
                End If
                MSHFlexGrid1.Col = 3
                ' Val on the string form turns a null gross or paid into 0.00.
                MSHFlexGrid1.Text = Format(Val(Mrs1.Fields.Item("gross").Value.ToString()), "########0.00")
                MSHFlexGrid1.Col = 4
                MSHFlexGrid1.Text = Format(Val(Mrs1.Fields.Item("paid").Value.ToString()), "########0.00")
                MSHFlexGrid1.Col = 5
                ' The Days column is the number of days from invoice date to today. With a null
                ' invdate, CDate fails, the statement is skipped, and the cell stays blank.
                MSHFlexGrid1.Text = DateDiff(DateInterval.Day, CDate(Mrs1.Fields.Item("invdate").Value), Today)
                i = i + 1
                Mrs1.MoveNext()
            Loop
        End If
        i = 0
        Mrs1 = Nothing
        partyC = 0
        ledgerpaid = 0
        strParty = Nothing
        strParty1 = Nothing
    End Sub
End Class
