' Provides the entry handlers for the transfer-out form's rate box (Text8), a second numeric box
' (Text9) and the party box, plus the loader for the party picker grid. The rate box filters
' keystrokes, then on Enter applies the MRP-percent rule and moves focus. On leave it recalculates
' the inclusive rate and calls TransferOutCalTotal to refresh the totals. Changing the party text
' parses a trailing party code, fills the shared sms* party fields and shows the current balance.
' It then starts a background state-code lookup and lists pending orders and challans.
' asLoadPartyListForTOUT builds the picker query from a stored column setting and binds the result
' to TextParty.
Option Strict Off
Option Explicit On

Imports ELDETRO.Sk_Mod_Req_Globalfunction
Imports System.Threading
Imports DateFormatDll

Partial Friend Class Form1101
    Inherits System.Windows.Forms.Form

	Private Sub Text8_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text8.KeyPress
		On Error Resume Next
		
		' Rejects the letters A–M, O, Q, S–T and V–Z in either case, plus '/' (47) and '*' (42);
		' N, P, R, U, digits and other symbols pass through. Setting KeyChar to Chr(0) swallows
		' the key.
		If Asc(eventArgs.KeyChar) >= System.Windows.Forms.Keys.A And Asc(eventArgs.KeyChar) <= System.Windows.Forms.Keys.M Or _
		   Asc(eventArgs.KeyChar) = System.Windows.Forms.Keys.O Or _
		   Asc(eventArgs.KeyChar) = System.Windows.Forms.Keys.Q Or _
		   Asc(eventArgs.KeyChar) >= System.Windows.Forms.Keys.S And Asc(eventArgs.KeyChar) <= System.Windows.Forms.Keys.T Or _
		   Asc(eventArgs.KeyChar) >= System.Windows.Forms.Keys.V And Asc(eventArgs.KeyChar) <= System.Windows.Forms.Keys.Z Or _
		   Asc(eventArgs.KeyChar) = 113 Or _
		   Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 109 Or _
		   Asc(eventArgs.KeyChar) >= 111 And Asc(eventArgs.KeyChar) <= 111 Or _
		   Asc(eventArgs.KeyChar) >= 115 And Asc(eventArgs.KeyChar) <= 116 Or _
		   Asc(eventArgs.KeyChar) >= 118 And Asc(eventArgs.KeyChar) <= 122 Or _
		   Asc(eventArgs.KeyChar) = 47 Or Asc(eventArgs.KeyChar) = 42 Then
			eventArgs.KeyChar = Chr(0)
		End If
		' '-' (45) and '+' (43) are accepted only when the text already begins with N or U (any
		' case), so a leading sign can follow those letters but not a plain number.
		If Strings.Left(Text8.Text, 1).ToUpper = "N" Or Strings.Left(Text8.Text, 1).ToUpper = "U" Then
		Else
			If Asc(eventArgs.KeyChar) = 45 Or Asc(eventArgs.KeyChar) = 43 Then
				eventArgs.KeyChar = Chr(0)
			End If
		End If
		
		' On Enter the rate is first run through asSaleRateLessPercentOfMRP against the MRP in
		' Text43. Focus moves on through KeyF only if the resulting text is numeric, so a rejected
		' or letter-coded rate keeps the cursor here.
		If Asc(eventArgs.KeyChar) = System.Windows.Forms.Keys.Enter Then
			asSaleRateLessPercentOfMRP(Text8, Val(Text43.Text), Trim(Text8.Text), Val(TextPrd.AccessibleDescription), Text13.Text, Combo10.Text)
			If IsNumeric(Text8.Text) Then
				KeyF(eventArgs)
			End If
		End If
		' Handled = True discards spaces entirely.
		If Asc(eventArgs.KeyChar) = System.Windows.Forms.Keys.Space Then
			eventArgs.Handled = True
		End If
		eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
	End Sub
	
	Private Sub Text8_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text8.Leave
		On Error Resume Next
		Text8.BackColor = System.Drawing.Color.White
		
		' Leaving the rate box clears any quantity typed into the multi-unit control, along with
		' cells 1 and 2 of its third grid row, so stale unit conversions don't survive a rate
		' change.
		If PmsUCMultiUnit1.txtQty.Text <> "" Then
			PmsUCMultiUnit1.txtQty.Text = ""
			PmsUCMultiUnit1.dg.Rows(2).Cells(1).Value = ""
			PmsUCMultiUnit1.dg.Rows(2).Cells(2).Value = ""
		End If
		
		' pmsStopRepeatedExecutionDoubleType returning True ends the handler before any
		' recalculation, so the inclusive-rate and total steps below run only when it returns
		' False.
		If pmsStopRepeatedExecutionDoubleType(Text8, False, True) = True Then Exit Sub
		asFrameF2.Visible = False
		' The inclusive-rate calculation is skipped while a sale plan is shown and filled in. The
		' totals are recalculated either way.
		If txtSalePlan.Visible = False Or txtSalePlan.Text = "" Then
			SaleRateInclusiveRateSale(Combo10.Text, Text8, Val(TextPrd.AccessibleDescription), Text13, TextParty, Val(Text43.Text), Nothing, "Null", 0)
		End If
		TransferOutCalTotal(Me)
	End Sub
	
	Public Sub Text8_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text8.Validating
		On Error Resume Next
		' A blank box is accepted. Non-numeric text or a negative value cancels validation,
		' keeping focus here. A valid number is rewritten by DecimalUpto24 before focus leaves.
		If IsNumeric(Text8.Text) = False Then
			If Text8.Text.Trim.Length > 0 Then
				eventArgs.Cancel = True
			End If
			Exit Sub
		Else
			If Val(Text8.Text) < 0 Then
				eventArgs.Cancel = True
				Exit Sub
			Else
				Text8.Text = DecimalUpto24(Text8)
			End If
		End If
	End Sub

    Private Sub Text9_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text9.Enter
        On Error Resume Next
        TextSelect(Text9)
        Text9.BackColor = System.Drawing.Color.Lime
    End Sub
	
	Private Sub Text9_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text9.KeyDown
		On Error Resume Next
		
		' Keys.Next and Keys.Prior are Page Down and Page Up. With Shift they jump to Command1 or
		' back to TextPrd, and the Up arrow is passed to Keyb.
		If eventArgs.KeyCode = System.Windows.Forms.Keys.Next And eventArgs.Shift Then
			Command1.Focus()
		End If
		If eventArgs.KeyCode = System.Windows.Forms.Keys.Prior And eventArgs.Shift Then
			TextPrd.Focus()
		End If
		If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then
			Keyb(eventArgs)
		End If
	End Sub
	
	Private Sub Text9_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text9.KeyPress
		On Error Resume Next
		
		' Enter is handed to KeyF; unlike the rate box there is no numeric check before moving on.
		If Asc(eventArgs.KeyChar) = System.Windows.Forms.Keys.Enter Then
			KeyF(eventArgs)
		End If
		eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
	End Sub
	
	Private Sub Text9_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text9.Leave
		On Error Resume Next
        Text9.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub Text9_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text9.Validating
        On Error Resume Next
        ' Same rule as the rate box without the negative check: blank passes, non-numeric text
        ' cancels the focus change.
        If IsNumeric(Text9.Text) = False Then
            If Text9.Text.Trim.Length > 0 Then
                eventArgs.Cancel = True
            End If
            Exit Sub
        End If
    End Sub

    Private Sub TextParty_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextParty.TextChanged
        Dim TmpParty2 As String = String.Empty
        Dim tmpBalance As Double
        Dim TmpBal As String = String.Empty
        Dim L As Integer
        Dim strParty As String = String.Empty
        Dim strCurrentBal As String = String.Empty
        Dim dtTranOutDate As Date
        Dim tmpCode As Integer
        ' An emptied party box clears the name, balance and detail labels, then exits at the check
        ' below without touching the database.
        If TextParty.Text = "" Then
            Text2.Text = ""
            txtCommon(4).Text = ""
            txtCommon(5).Text = ""
            Text3.Text = ""
            Label65.Text = ""
            Label3(7).Text = ""
            Label3(27).Text = ""
            Label3(13).Text = ""
        End If
        strParty = TextParty.Text

        If strParty = "" Then
            Exit Sub
        Else
            ' The party code is whatever follows the last space. For "SHARMA TRADERS 125",
            ' LastIndexOf gives 14, L is 15 and Substring yields "125", so tmpCode is 125. With no
            ' space LastIndexOf is -1, L is 0 and the whole text goes to Val.
            L = strParty.LastIndexOf(" ") + 1
        End If
        tmpCode = Val(strParty.Substring(L))
        ' A blank transfer-out date only shows a message and moves focus to Text6. The handler
        ' keeps going with dtTranOutDate at its default value.
        If IsMaskDateBlank(Text6) = False Then
            dtTranOutDate = Format(CDate(Text6.Text), "dd/MM/yyyy")
        Else
            MsgBox("Please Enter The Transfer Out Date")
            Text6.Focus()
        End If

        If TextParty.Text = "" Then
            smsPPhone1 = ""
            smsPPhone2 = ""
            smsPPhone3 = ""
            smsPAdd1 = ""
            smsPAdd2 = ""
            smsPAdd3 = ""
            smsPCity = ""
            smsPState = ""
            smsPBSTNo = ""
            smsPCSTNo = ""
            smsPContactPerson = ""
            smsPFax = ""
            smsPEmail = ""
            smsPDLNo = ""
            smsPPinCode = ""
            smsEntryName = ""
        End If
        ' Positions Mytable3 on the party row; its creditlimit field is read later when colouring
        ' the balance label.
        Mytable3.Seek("=", tmpCode)

        Dim dtParty As New DataTable
        dtParty.Clear()
        dtParty = pmsReturnDataFromDatatable(PartyTableAll, "pcode=" & tmpCode.ToString, "")
        If Not dtParty Is Nothing Then
            If dtParty.Rows.Count > 0 Then
                Dim strParty2 As String = ""
                Dim strParty21 As String = ""
                Dim strParty22 As String = ""

                strParty21 = dtParty.Rows(0)("Pname").ToString
                strParty2 = strParty21 & "    "
                strParty22 = dtParty.Rows(0)("city").ToString
                strParty2 = strParty2 & strParty22
                strParty2 = strParty2 & "    " & TmpParty2


                ' The module-level sms* contact fields are filled from the cached party table only
                ' when RegistrationNo is not empty.
                If RegistrationNo <> "" Then
                    smsPPhone1 = dtParty.Rows(0)("phone1").ToString
                    smsPPhone2 = dtParty.Rows(0)("phone2").ToString
                    smsPPhone3 = dtParty.Rows(0)("phone3").ToString
                    smsPAdd1 = dtParty.Rows(0)("address1").ToString
                    smsPAdd2 = dtParty.Rows(0)("address2").ToString
                    smsPAdd3 = dtParty.Rows(0)("address3").ToString
                    smsPCity = dtParty.Rows(0)("city").ToString
                    smsPState = dtParty.Rows(0)("statename").ToString
                    smsPBSTNo = dtParty.Rows(0)("bstno").ToString
                    smsPCSTNo = dtParty.Rows(0)("cstno").ToString
                    smsPContactPerson = dtParty.Rows(0)("contactperson").ToString
                    smsPFax = dtParty.Rows(0)("faxno").ToString
                    smsPEmail = dtParty.Rows(0)("email").ToString
                    smsPDLNo = dtParty.Rows(0)("dlno").ToString
                    smsPPinCode = dtParty.Rows(0)("pincode").ToString

                    If UseSMS = True Then
                    End If
                    If UseMAIL = True Then
                        If smsPEmail.Trim = "" Then
                        End If
                    End If
                End If
            End If
        End If
        Label3(7).Visible = True
        Label3(6).Visible = True
        Try
            ' The balance is shown only when the showcurrentbal parameter is -1. It is computed
            ' for one day after the transfer-out date; FromOADate(ToOADate + 1) adds exactly one
            ' day.
            If GetParameterDataTable("showcurrentbal", False, 0) = -1 Then
                If Label3(7).Visible = True Then
                    Label3(6).Text = "Cur.Bal:"
                    Label3(6).Visible = True
                    tmpBalance = ReturnBalance(tmpCode, System.DateTime.FromOADate(dtTranOutDate.ToOADate + 1), 1, 1, Nothing, Nothing)
                    ' Positive balances are debit. Zero or negative balances are shown as credit
                    ' with the sign removed, e.g. -250.5 becomes "250.50 Cr.".
                    If tmpBalance > 0 Then
                        strCurrentBal = Format(Val(tmpBalance), "########0.00") & " Dr."
                    ElseIf tmpBalance <= 0 Then
                        strCurrentBal = Format(Val(tmpBalance * -1), "########0.00") & " Cr."
                    End If
                    ' A credit limit of zero means no limit, so the red LIMIT EXCEED label appears
                    ' only for a non-zero limit that the balance exceeds.
                    If (tmpBalance > Mytable3.Fields("creditlimit").Value) And (Mytable3.Fields("creditlimit").Value <> 0) Then
                        Label3(7).BackColor = System.Drawing.Color.Red
                        Label3(7).Text = strCurrentBal & "  LIMIT EXCEED"
                    Else
                        Label3(7).BackColor = System.Drawing.Color.Cyan
                        Label3(7).Text = strCurrentBal
                    End If
                End If
            End If
        Catch ex As Exception
        End Try


        Try
            ' getPartyStateCodeForDiscount runs on its own thread with tmpCode as its argument.
            ' This handler does not wait for it, so anything it sets may arrive after the code
            ' below has run.
            Dim thr As Thread = New Thread(AddressOf getPartyStateCodeForDiscount)
            thr.Start(tmpCode)
        Catch ex As Exception
        End Try
        Try
            Dim clspms As pmsCommonNet4.clsSmallUtilities = New pmsCommonNet4.clsSmallUtilities
            ' Loads the party's pending orders and challans into FLX1(1) as of the date in Text6,
            ' tagged with the "TOUT" transaction type. Any failure is ignored.
            clspms.asShowPendingOrderAndChallan(Val(tmpCode), Text6.Text, G_Con.ConnectionString, FLX1(1), "TOUT")
        Catch ex As Exception
        End Try

        tmpBalance = Nothing
        TmpBal = Nothing
        L = Nothing
        strParty = Nothing
        strCurrentBal = Nothing
        dtTranOutDate = Nothing
        tmpCode = Nothing
    End Sub
    Private Sub asLoadPartyListForTOUT()
        Dim blnPartySetting As Boolean
        Dim kpEnter As System.Windows.Forms.KeyPressEventArgs
        On Error Resume Next
        On Error Resume Next
        Dim i As Integer
        Dim tmpStr As String = String.Empty
        Dim tmpSeries As String = String.Empty
        _Label3_6.Text = ""
        _Label3_7.Text = ""
        Dim sq As String = String.Empty
        Dim str1 As String = String.Empty
        str1 = " statemaster.statename AS State "
        sq = "SELECT Party.pcode AS Pcode, Party.pname AS Party, Party.city AS City, Party.dlno AS dlno, Party.address1 AS Ad1, Party.address2 AS Ad2, " & _
               " District.districtname AS Dist, " & str1 & ", Party.pincode AS Pin, Party.bstno AS Bstno, " & _
               " Party.cstno AS Cstno, Party.prefby AS prefby, Party.phone1 AS Ph1, Party.phone2 AS Ph2, Party.phone3 AS Ph3, " & _
               " Party.faxno AS fax, Party.email AS Email, groupaccount.groupname AS Acc, Party.contactperson AS Cperson, StateMaster.StateCode " & _
               " FROM ((Party LEFT JOIN groupaccount ON Party.accounttype = groupaccount.groupaccno) " & _
               " LEFT JOIN District ON Party.partydistrict = District.districtno) LEFT JOIN StateMaster ON Party.statecode = StateMaster.StateCode" & _
               " WHERE (((Party.accounttype)=1) AND ((Party.status)='Continue')) ORDER BY Party.pname"

        tmpSeries = PartySeriesSelection(cmbSeriesName.Text)
        Dim dt() As DataRow
        ' The stored setting's FieldValue3 holds '|PMS|'-separated parts. Part 0 is the select
        ' list and parts 1–3 go to KbSetColWidthAndColAlign. Part 4 is the order-by, part 5 the
        ' font and part 6 the numeric value for KbBindDataGrid.
        dt = GetParameter2DataTable("fieldname1='PartyColumnSettingTOUT'", False, 0, False)
        Dim tmp1 As String = String.Empty
        Dim tmp2 As String = String.Empty
        Dim tmp3 As String = String.Empty
        Dim tmp4 As String = String.Empty
        Dim tmp5 As String = String.Empty
        Dim tmp6 As String = String.Empty
        Dim tmp7 As String = String.Empty
        Dim tmp8 As String = String.Empty
        hasPartySetting = False
        If dt.Length > 0 Then
            If IsDBNull(dt(0)("FieldValue3")) Then
                tmp8 = ""
            Else
                tmp8 = dt(0)("FieldValue3")
            End If
            Dim strAr() As String
            strAr = Split(tmp8, "|PMS|")
            tmp2 = strAr(1)
            ' A part 1 of "P.CODE" jumps to the no-setting branch, like a missing setting row.
            ' That branch only sets tmp7 to "1" and leaves tmpStr unbuilt.
            If (tmp2 = "P.CODE") Then
                blnPartySetting = False
                GoTo noPartySetting
            End If
            tmp3 = strAr(2)
            tmp4 = strAr(3)
            tmp6 = strAr(4)
            ' Part 5 is optional; older settings with only five parts fall back to the default
            ' font string.
            If UBound(strAr) > 4 Then
                tmp5 = strAr(5)
            Else
                tmp5 = "MS Sans Serif;10;0;0;0;1"
            End If
            ' Only the first order-by field is kept. "party.city,party.pname" has its comma at
            ' position 11, so Left(…, 10) gives "party.city"; an empty value falls back to
            ' party.pname.
            Dim tmpPosition As Integer = InStr(tmp6, ",")
            If tmpPosition > 0 Then
                tmp6 = Microsoft.VisualBasic.Left(tmp6, tmpPosition - 1)
            End If
            If tmp6 = "" Then tmp6 = " party.pname"
            sq = "SELECT Party.pcode AS Pcode, Party.pname AS Party, Party.city AS City, Party.dlno AS dlno, Party.address1 AS Ad1, Party.address2 AS Ad2, " & _
                  " District.districtname AS Dist, " & str1 & ", Party.pincode AS Pin, Party.bstno AS Bstno, " & _
                  " Party.cstno AS Cstno, Party.prefby AS prefby, Party.phone1 AS Ph1, Party.phone2 AS Ph2, Party.phone3 AS Ph3, " & _
                  " Party.faxno AS fax, Party.email AS Email, groupaccount.groupname AS Acc, Party.contactperson AS Cperson, StateMaster.StateCode " & _
                  " FROM ((Party LEFT JOIN groupaccount ON Party.accounttype = groupaccount.groupaccno) " & _
                  " LEFT JOIN District ON Party.partydistrict = District.districtno) LEFT JOIN StateMaster ON Party.statecode = StateMaster.StateCode" & _
                  " WHERE (((Party.accounttype)=1) AND ((Party.status)='Continue')) ORDER BY Party.pname"

            ' With GST active, any PARTY.[STATE] column in the stored select list is swapped for
            ' the state name from StateMaster, which the FROM clause joins.
            If pmsGSTActive = True Then
                strAr(0) = Replace(strAr(0), "PARTY.[STATE]", str1)
            End If
            ' Both branches keep only active (status 'Continue') parties of account type 1. A
            ' non-empty asOperatorWisePartyForSaleTOUTPack further limits the list to its party
            ' codes. A non-empty series from cmbSeriesName adds a district-number filter.
            If tmpSeries = "" Then
                tmpStr = "Select " & strAr(0) & " FROM (((Party LEFT JOIN groupaccount ON Party.accounttype = groupaccount.groupaccno) " & _
                " LEFT JOIN District ON Party.partydistrict = District.districtno) LEFT JOIN PARTY AS SMPARTY ON SMPARTY.PCODE=PARTY.MSRNO) LEFT JOIN StateMaster ON Party.statecode = StateMaster.StateCode" & _
                " where PARTY.accounttype = 1 and PARTY.status ='Continue'  " & IIf(asOperatorWisePartyForSaleTOUTPack <> "", "and party.pcode in (" & asOperatorWisePartyForSaleTOUTPack & ")", "") & " Order By " & tmp6
            Else
                tmpStr = "Select " & strAr(0) & " FROM (((Party LEFT JOIN groupaccount ON Party.accounttype = groupaccount.groupaccno) " & _
                " LEFT JOIN District ON Party.partydistrict = District.districtno) LEFT JOIN PARTY AS SMPARTY ON SMPARTY.PCODE=PARTY.MSRNO) LEFT JOIN StateMaster ON Party.statecode = StateMaster.StateCode" & _
                " where PARTY.accounttype = 1 and PARTY.status ='Continue'  " & IIf(asOperatorWisePartyForSaleTOUTPack <> "", "and party.pcode in (" & asOperatorWisePartyForSaleTOUTPack & ")", "") & "  And District.Districtno in (" & tmpSeries & ") Order By " & tmp6
            End If

            ' tmp7 stays "1" unless part 6 holds a positive number.
            tmp7 = "1" : If Val(strAr(6)) > 0 Then tmp7 = Val(strAr(6))
        Else
noPartySetting:
            tmp7 = "1"
        End If
        Dim tmpgrbytemp As String
        tmpgrbytemp = String.Empty
        tmpgrbytemp = ""
        If blnPartySetting = True Then Else tmpgrbytemp = "0,1,2,3,4,5,6,9,12"
        ' The query result becomes the "Party" table on JK_PartyForm, whose column widths and
        ' alignments are then set from the stored setting parts.
        Call KbCreateDataTableForAllQueries(JK_PartyForm.Party, "Party", tmpStr, 1, "", 0, Nothing, "")
        Call KbSetColWidthAndColAlign("Party", tmp2, tmp4, tmp3)
        Dim tmpvalue As String = String.Empty

        ' KbBindDataGrid opens the party selection window, bound to TextParty, with the listed
        ' shortcut keys. Its return value, the chosen party, is handed to aschngparty_tout.
        tmpvalue = KbBindDataGrid(TextParty, JK_PartyForm, JK_PartyForm.Party, Val(tmp7), 0, _
                                    "PARTY SELECTION WINDOW", G_con1, _
                                    Combo9, ColWidth, ColAlign, "", tmp5, "", tmpStr, "^d,^e,{f9},{f3},{f12},{f10},^w,^f9,%c", "PARTY", True)


        If Val(tmpvalue) > 0 Then
            If Not kpEnter Is Nothing Then
                kpEnter.KeyChar = Chr(13)
                KeyF(kpEnter)
            End If
        End If
        ' AccessibleName is cleared before aschngparty_tout runs on the selected value.
        TextParty.AccessibleName = ""
        aschngparty_tout(tmpvalue)

        i = Nothing
    End Sub
End Class
