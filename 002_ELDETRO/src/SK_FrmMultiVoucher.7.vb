' Handles events on a journal voucher form whose grid MSHFlexGrid1 holds one DR or CR entry per
' row. Typing Enter in the money-receipt box finds the first debit party with account type 1 and
' offers that party's unused advance-payment receipts. A reverse-charge dialog is reset and shown,
' and the gross it returns is written to txtReverseBasisGross. The account-group-head button
' passes the voucher amount on as a sales or purchase amount, depending on the credit party's
' account type. Closing the form calls JK_RejectAll when Text17 holds a positive value.
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Management
Imports Newtonsoft.Json
Imports System.Net.Http
Imports System.Runtime.InteropServices
Imports System.Security

Partial Friend Class SK_FrmMultiVoucher
	Inherits System.Windows.Forms.Form

	Public WithEvents MaskEdBox2 As System.Windows.Forms.MaskedTextBox
	Public WithEvents Label9 As System.Windows.Forms.Label
	Public WithEvents Label8 As System.Windows.Forms.Label
	Public WithEvents Label7 As System.Windows.Forms.Label
	Public WithEvents Label5 As System.Windows.Forms.Label
	Public WithEvents Label22 As System.Windows.Forms.Label
	Public WithEvents Label20 As System.Windows.Forms.Label
	Public WithEvents txtMoneyRecieptNo As System.Windows.Forms.TextBox
	Public WithEvents txtMrecieptNo As System.Windows.Forms.TextBox
	Public WithEvents Label10 As System.Windows.Forms.Label
	Public WithEvents Text9 As System.Windows.Forms.TextBox
	Public WithEvents Text8 As System.Windows.Forms.TextBox
	Public WithEvents Label13 As System.Windows.Forms.Label
	
	Private Sub Text9_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text9.KeyPress
		On Error Resume Next
		' The typed character goes through KeyF and then KeyValidate, and the code KeyValidate
		' returns replaces the character the box receives.
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
		Dim tmpchar As String
		Dim tmpstartpos As Integer
		Dim tmptextlength As Integer
		
		KeyF(eventArgs)
		KeyAscii = KeyValidate(KeyAscii)
		eventArgs.KeyChar = Chr(KeyAscii)
		KeyAscii = 0
	End Sub
	
	Private Sub Text9_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text9.Leave
		On Error Resume Next
		Dim key As String
		' Val reads leading digits only, so "12.5" becomes "12.50", "1,200" becomes "1.00" and
		' "abc" becomes "0.00".
		Text9.Text = Format(Val(Text9.Text), "########0.00")
		Text9.BackColor = System.Drawing.Color.White
	End Sub
	
	Private Sub txtMoneyRecieptNo_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtMoneyRecieptNo.Enter
		' The box is passed through an Object variable so TextSelect can take it, then assigned
		' back; Lime marks focus until the Leave handler resets the colour.
		Dim Obj As Object
		On Error Resume Next
		Obj = txtMoneyRecieptNo
		TextSelect(Obj)
		txtMoneyRecieptNo = Obj
		txtMoneyRecieptNo.BackColor = System.Drawing.Color.Lime
	End Sub
	
	Private Sub txtMoneyRecieptNo_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtMoneyRecieptNo.KeyPress
		On Error Resume Next
		Dim TMPSTR1, TMPSTR2, tmpstr3, tmpstr4, tmpstr5, tmpstr6 As String
		' Lowercase a to z (codes 97 to 122) are turned to uppercase, so receipt numbers are
		' always typed in capitals.
		If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
			eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar)).ToString.ToUpper
		End If
		' Seek below searches on the current index, so "party2" must be set before the loop looks
		' up party codes.
		Mytable3.Index = "party2"
		Dim I As Integer
		Dim ordstring, colstring, colwidth, TMPstring4, TMPstring5 As String
		' Only the Enter key (code 13) starts a lookup; other keys pass through unchanged apart
		' from the case change.
		If Asc(eventArgs.KeyChar) = 13 Then
			' Stops at the first DR row whose party record exists and has accounttype 1, keeping
			' its name and code. If no row matches, tmpstr5 stays empty and Val turns it into 0 in
			' the query.
			For I = 0 To MSHFlexGrid1.Rows - 1
				If MSHFlexGrid1.get_TextMatrix(I, 0).Trim.ToUpper = "DR" Then
					Mytable3.Seek("=", MSHFlexGrid1.get_TextMatrix(I, 1).Trim)
					If Mytable3.NoMatch = False Then
						If Mytable3.Fields("accounttype").value = 1 Then
							If IsDbNull(Mytable3.Fields("pname").value) Then
								tmpstr6 = ""
							Else
								tmpstr6 = Mytable3.Fields("pname").value
							End If
							If IsDbNull(Mytable3.Fields("pcode").value) Then
								tmpstr5 = ""
							Else
								tmpstr5 = Mytable3.Fields("pcode").value
							End If
							Exit For
						End If
					End If
				End If
			Next I
			' Or does not short-circuit in VB, so SK_Strvalidate also runs on a blank box. Either
			' a blank box or a failed check opens the selection list.
			If txtMoneyRecieptNo.Text.Trim = "" Or SK_Strvalidate(txtMoneyRecieptNo, txtMrecieptNo, "mno", "mno", "[money]", G_Con, "") = False Then
				' Caption, width and the TMPstring4 list each carry one comma-separated value per
				' column, four in all, matching the four columns the query returns.
				colstring = "MNO,MDATE,PARTY NAME,GROSS" 'field will appear in grid
				colwidth = "1000,1200,3500,1000"
				TMPstring4 = "1,1,1,7"
				' Receipt numbers already used by adjustvalue rows of type 11 or 32, or by a
				' journal's refundref, go into one union list. Null refundref becomes 0 so NOT IN
				' never meets a null.
				TMPSTR1 = "Select tono From adjustvalue Where (type=11 Or type=32)"
				TMPSTR2 = "Select iif(refundref is Null,0,refundref) as tono from Mjournal"
				tmpstr3 = "select * from (" & TMPSTR1 & " union  " & TMPSTR2 & ")"
				' Lists credit lines of advance payments with FromWhere 0 for the chosen party
				' code. The code is put through Val, so only a number reaches the SQL text, and
				' receipts in the used list are left out.
				TMPstring5 = "SELECT [money].mno,format([money].Mdate,'dd/MM/yyyy') As Mdate,PARTY.Pname,Format(MONEYDETAIL.CRAMOUNT,'#0.00') aS Grosss" & _
				" " & "FROM  ([money] LEFT JOIN moneydetail ON [money].mno = moneydetail.mno)  LEFT JOIN party ON moneydetail.pcode = party.pcode" & _
				" " & "WHERE moneydetail.acctype='Cr' and  [money].isAdvancePayment=1 and party.accounttype=1 and moneydetail.pcode=" & Val(tmpstr5).ToString() & "  And [money].FromWhere=0 And [money].Mno not in (" & tmpstr3 & ") ORDER BY [money].Mno"
				Sk_MultiColSelectionWindow(txtMoneyRecieptNo, TMPstring5, G_Con, Command3, colstring, colwidth, TMPstring4, 0, 0, Nothing, "MONEY RECEIPT SELECTION", 1, 1, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
				' Runs the check again on whatever value the selection window left in the box.
				SK_Strvalidate(txtMoneyRecieptNo, txtMrecieptNo, "mno", "mno", "[money]", G_Con, "")
			Else
				KeyF(eventArgs)
			End If
		End If
		TMPSTR1 = Nothing
		TMPSTR2 = Nothing
		tmpstr3 = Nothing
		tmpstr4 = Nothing
		tmpstr5 = Nothing
		tmpstr6 = Nothing
		I = Nothing
		ordstring = Nothing
		colstring = Nothing
		colwidth = Nothing
	End Sub
	
	Private Sub txtMoneyRecieptNo_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtMoneyRecieptNo.Leave
		On Error Resume Next
		txtMoneyRecieptNo.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
	End Sub
	
	Private Sub txtMoneyRecieptNo_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtMoneyRecieptNo.Validating
		On Error Resume Next
		' When validation fails, Cancel keeps focus in the box. If SK_Strvalidate raises an error,
		' Resume Next skips the If and Cancel keeps the value it had on entry.
		Dim Cancel As System.Boolean = eventArgs.Cancel
		If SK_Strvalidate(txtMoneyRecieptNo, txtMrecieptNo, "mno", "mno", "[money]", G_Con, "") = False Then
			Cancel = True
		End If
		eventArgs.Cancel = Cancel
		Cancel = False
	End Sub
	
	Private Sub VScroll1_Change(ByVal newScrollValue As Integer)
		On Error Resume Next
		' The scroll value is in twips and is negated, so scrolling down moves Picture2 up. For
		' example, 1440 twips is 96 pixels at 96 DPI, giving a Top of -96.
		Picture2.Top = VB6.TwipsToPixelsY(-newScrollValue)
	End Sub
	
	
	Private Sub rKVhrReverchargeDetails()
		On Error Resume Next
		Dim tempgrosstotal, tempRowCount As String
		Dim tempgrosstaxable As Double
		' Resets the shared reverse-charge dialog to an empty grid with zero totals, shows it
		' modally, and reads its result back once it closes.
		With pmsFrmRevChargVhrobjControl
			.lblCallerForm.Text = "MJRL" ' Added For Identification
			' Setting Rows to 0 and then 2 throws away rows left from an earlier use before the
			' header row is written.
			.RkFlexGrid.Rows = 0
			.RkFlexGrid.Cols = 18
			.RkFlexGrid.Rows = 2
			.RkFlexGrid.Cols = 18
			
			.RkFlexGrid.FixedRows = 1
			.RkFlexGrid.FixedCols = 0
			.RkFlexGrid.set_TextMatrix(0, 0, "PRODUCT NAME")
			.RkFlexGrid.set_ColWidth(0, 2600)
			.RkFlexGrid.set_ColAlignment(0, 1)
			.RkFlexGrid.set_ColAlignmentFixed(0, 1)
			
			
			.RkFlexGrid.set_TextMatrix(0, 1, "BATCH NO")
			' A width of 1 hides a column while keeping its index, here and for FREE, SCHEME,
			' PNO1, INVTYPE, MRP and UIDNO.
			.RkFlexGrid.set_ColWidth(1, 1)
			.RkFlexGrid.set_ColAlignment(1, 1)
			.RkFlexGrid.set_ColAlignmentFixed(1, 1)
			
			
			.RkFlexGrid.set_TextMatrix(0, 2, "HSN NO")
			.RkFlexGrid.set_ColWidth(2, 1500)
			.RkFlexGrid.set_ColAlignment(2, 1)
			.RkFlexGrid.set_ColAlignmentFixed(2, 1)
			
			.RkFlexGrid.set_TextMatrix(0, 3, "RATE")
			.RkFlexGrid.set_ColWidth(3, 1200)
			.RkFlexGrid.set_ColAlignment(3, 7)
			.RkFlexGrid.set_ColAlignmentFixed(3, 1)
			
			
			.RkFlexGrid.set_TextMatrix(0, 4, "QTY")
			.RkFlexGrid.set_ColWidth(4, 810)
			.RkFlexGrid.set_ColAlignment(4, 7)
			.RkFlexGrid.set_ColAlignmentFixed(4, 4)
			
			.RkFlexGrid.set_TextMatrix(0, 5, "FREE")
			.RkFlexGrid.set_ColWidth(5, 1)
			.RkFlexGrid.set_ColAlignment(5, 7)
			.RkFlexGrid.set_ColAlignmentFixed(5, 4)
			
			.RkFlexGrid.set_TextMatrix(0, 6, "DIS%")
			.RkFlexGrid.set_ColWidth(6, 850)
			.RkFlexGrid.set_ColAlignment(6, 7)
			.RkFlexGrid.set_ColAlignmentFixed(6, 1)
			
			.RkFlexGrid.set_TextMatrix(0, 7, "TAXPLAN")
			.RkFlexGrid.set_ColWidth(7, 1100)
			.RkFlexGrid.set_ColAlignment(7, 1)
			.RkFlexGrid.set_ColAlignmentFixed(7, 1)
			
			.RkFlexGrid.set_TextMatrix(0, 8, "SCHEME")
			.RkFlexGrid.set_ColWidth(8, 1)
			.RkFlexGrid.set_ColAlignment(8, 1)
			.RkFlexGrid.set_ColAlignmentFixed(8, 1)
			
			.RkFlexGrid.set_TextMatrix(0, 9, "DISCAMT")
			.RkFlexGrid.set_ColWidth(9, 1100)
			.RkFlexGrid.set_ColAlignment(9, 7)
			.RkFlexGrid.set_ColAlignmentFixed(9, 1)
			
			
			.RkFlexGrid.set_TextMatrix(0, 10, "TAX AMT")
			.RkFlexGrid.set_ColWidth(10, 1100)
			.RkFlexGrid.set_ColAlignment(10, 7)
			.RkFlexGrid.set_ColAlignmentFixed(10, 1)
			
			
			.RkFlexGrid.set_TextMatrix(0, 11, "AMOUNT")
			.RkFlexGrid.set_ColWidth(11, 1100)
			.RkFlexGrid.set_ColAlignment(11, 7)
			.RkFlexGrid.set_ColAlignmentFixed(11, 1)
			
			
			.RkFlexGrid.set_TextMatrix(0, 12, "PNO1")
			.RkFlexGrid.set_ColWidth(12, 1)
			.RkFlexGrid.set_ColAlignment(12, 1)
			.RkFlexGrid.set_ColAlignmentFixed(12, 1)
			
			.RkFlexGrid.set_TextMatrix(0, 13, "INVTYPE")
			.RkFlexGrid.set_ColWidth(13, 1)
			.RkFlexGrid.set_ColAlignment(13, 7)
			.RkFlexGrid.set_ColAlignmentFixed(13, 1)
			
			.RkFlexGrid.set_TextMatrix(0, 14, "MRP")
			.RkFlexGrid.set_ColWidth(14, 1)
			.RkFlexGrid.set_ColAlignment(14, 7)
			.RkFlexGrid.set_ColAlignmentFixed(14, 1)
			
			.RkFlexGrid.set_TextMatrix(0, 15, "UIDNO")
			.RkFlexGrid.set_ColWidth(15, 1)
			.RkFlexGrid.set_ColAlignment(15, 7)
			.RkFlexGrid.set_ColAlignmentFixed(15, 1)
			
			.RkFlexGrid.set_TextMatrix(0, 16, "PRODUCT CATEGORY")
			.RkFlexGrid.set_ColWidth(16, 1500)
			.RkFlexGrid.set_ColAlignment(16, 7)
			.RkFlexGrid.set_ColAlignmentFixed(16, 1)
			
			.RkFlexGrid.set_TextMatrix(0, 17, "ON AMT")
			.RkFlexGrid.set_ColWidth(17, 1500)
			.RkFlexGrid.set_ColAlignment(17, 7)
			.RkFlexGrid.set_ColAlignmentFixed(17, 1)
			
			.lbltotAmt.Text = "0"
			.lbltaxamt.Text = "0"
			.lblproddisc.Text = "0"
			.lblGross.Text = "0"
			.lbvoucheramt.Text = "0"
			.lbonamt.Text = "0"
			.lbqltotAmt.Text = "0"
			.lbqproddisc.Text = "0"
			.lbqroundedoff.Text = "0"
			.lbvoucheramt.Text = "0"
			.Label24.Text = ""
			' Drops the blank data row, leaving only the header, so the row count is 1 - 1 = 0 and
			' Label13 shows "0".
			.RkFlexGrid.Rows = .RkFlexGrid.Rows - 1
			tempRowCount = .RkFlexGrid.Rows - 1
			.Label13.Text = Val(tempRowCount).ToString
			.lbltotAmt.Text = Format(Val(.lbltotAmt.Text), "###0.00")
			.lbltaxamt.Text = Format(Val(.lbltaxamt.Text), "###0.00")
			.lblproddisc.Text = Format(Val(.lblproddisc.Text), "###0.00")
			' With all totals reset, gross is (0 + 0) - 0 = 0, which RoundT under the
			' "RoundedValuePur" setting turns into "0.00" when the dialog opens.
			tempgrosstaxable = (Val(.lbltotAmt.Text) + Val(.lbltaxamt.Text)) - Val(.lblproddisc.Text)
			.lblGross.Text = Format(RoundT(tempgrosstaxable, "RoundedValuePur"), "########0.00")
			' The discount, excise, freight and other-adjustment labels are hidden for this
			' caller, identified as "MJRL".
			.Label5.Visible = False
			.lbldiscounton.Visible = False
			.Line4.Visible = False
			.Label7.Visible = False
			.lbldiscpercent.Visible = False
			.lblcashdiscamt.Visible = False
			.lblcashdiscounton.Visible = False
			.Label8.Visible = False
			.lblexcisecs.Visible = False
			.Label9.Visible = False
			.lblfrieght.Visible = False
			.Label10.Visible = False
			.lblotherAdj.Visible = False
			.ShowDialog()

			' A status of 1 is read as acceptance. A positive gross is used if there is one;
			' otherwise the voucher amount is taken, then formatted to two decimals.
			If Val(.Lblstatus.Text) = 1 Then
				If Val(pmsFrmRevChargVhrobjControl.lblGross.Text) > 0 Then
					txtReverseBasisGross.Text = Val(.lblGross.Text)
				Else
					txtReverseBasisGross.Text = Val(.lbvoucheramt.Text)
				End If
				txtReverseBasisGross.Text = Format(Val(txtReverseBasisGross.Text), "###0.00")
			End If
		End With
		tempgrosstaxable = Nothing
		tempRowCount = Nothing
		tempgrosstotal = Nothing
	End Sub
	
	Private Sub VScroll1_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles VScroll1.Scroll
		
		' Only EndScroll moves the panel, so it jumps once the drag ends rather than following the
		' thumb.
		Select Case eventArgs.Type
			Case System.Windows.Forms.ScrollEventType.EndScroll
				VScroll1_Change(eventArgs.NewValue)
				
		End Select
	End Sub
	
	Private Sub Text13_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text13.TextChanged
		' The comparison is exact and case-sensitive: "DR" enables only Text9, "CR" only Text8,
		' and any other text disables both.
		If Text13.Text = "DR" Then
			Text9.Enabled = True
			Text8.Enabled = False
		ElseIf Text13.Text = "CR" Then 
			Text9.Enabled = False
			Text8.Enabled = True
		Else
			Text9.Enabled = False
			Text8.Enabled = False
		End If
	End Sub
	
	Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
		On Error Resume Next

		Dim ans As Integer
		' When Check1 is checked, closing needs a Yes to the reject prompt; otherwise the form
		' closes at once.
		If Check1.CheckState = System.Windows.Forms.CheckState.Checked Then
			ans = MsgBox("Reject ???" & vbCr & "Are You Sure ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question)
			If ans = vbYes Then
				Me.Close()
			End If
		Else
			Me.Close()
		End If
		ans = 0
	End Sub
	
	Private Sub SK_FrmMultiVoucher_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		' This runs on every close, including Button1. A positive Text17 makes JK_RejectAll get
		' the voucher number from Text1, the "mjournal" table and this window's handle.
		If Val(Text17.Text) > 0 Then
			With pmsessgballMjournal
				.JK_RejectAll(Text1.Text, "mjournal", Me.Handle.ToInt32(), 1, Nothing)
			End With
		End If
		GC.Collect()
	End Sub

	Private Sub btnAcGroupHead_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAcGroupHead.Click
		Dim tempGross As Double
		' The amount comes from Label22 when it is visible and from Label20 otherwise. A zero
		' amount stops before any lookup.
		If Label22.Visible = True Then
			tempGross = Val(Label22.Text)
		Else
			tempGross = Val(Label20.Text)
		End If
		If tempGross = 0 Then
			MsgBox("Amount Is Required To Proceed.")
			Exit Sub
		End If
		Dim I As Integer = 0
		Dim tmpQty As Integer = 0
		' Column 4 of the first CR row is taken as the party code; if there is no CR row, the code
		' stays 0.
		For I = 0 To MSHFlexGrid1.Rows - 1
			If MSHFlexGrid1.get_TextMatrix(I, 0).ToUpper = "CR" Then
				tmpQty = Val(MSHFlexGrid1.get_TextMatrix(I, 4))
				Exit For
			End If
		Next

		Dim tmpQuery As String
		Dim PartyDt_JRL, tblAgGrp, tblTaxAgGrp As DataTable
		Dim tmpSalesAmount, tmpPurchaseAmount As Double

		Dim tblHSNMaster As DataTable


		' The shared party table is loaded through KbPartyThreadTsk when it is Nothing or has no
		' rows, before it is filtered.
		If PartyTableAll Is Nothing Then
			Call KbPartyThreadTsk(Nothing, "", 1, "", 0)
		End If
		If PartyTableAll.Rows.Count = 0 Then
			Call KbPartyThreadTsk(Nothing, "", 1, "", 0)
		End If

		PartyDt_JRL = New DataTable
		PartyDt_JRL = pmsReturnDataFromDatatable(PartyTableAll, "pcode=" & tmpQty.ToString, "")
		tmpSalesAmount = 0
		tmpPurchaseAmount = 0
		If PartyDt_JRL.Rows.Count > 0 Then
			' Account type 16 sends the amount as a sales figure and 17 as a purchase figure. Any
			' other type, or a missing party, leaves both at 0.
			If PartyDt_JRL.Rows(0)("accounttype") = 16 Then
				tmpSalesAmount = tempGross
			ElseIf PartyDt_JRL.Rows(0)("accounttype") = 17 Then
				tmpPurchaseAmount = tempGross
			End If
		End If

		' The filtered copy is cleared and disposed before the dialog opens, since only the two
		' amounts are needed.
		PartyDt_JRL.Rows.Clear()
		PartyDt_JRL.Dispose()
		PartyDt_JRL = Nothing

		Call pmsShowAcGroupHead(Me, frmAcGroupHead_MJRL, tempGross, "MJRL", Text1.Text, tmpSalesAmount, tmpPurchaseAmount)
	End Sub

	Private Sub MaskEdBox2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MaskEdBox2.GotFocus
		On Error Resume Next
		MaskEdBox2.SelectAll()
	End Sub
	
	Private Sub MaskEdBox3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MaskEdBox3.GotFocus
		On Error Resume Next
		MaskEdBox3.SelectAll()
	End Sub
End Class
