' Handles input checks and side tasks for a voucher entry form. Amount boxes are validated and
' formatted, and the Up and Enter keys move focus. For each DR row in the voucher grid, an SMS
' goes out for the matching party. Cheque and draft numbers are checked for duplicates in VOUCHER,
' and the advance-payment dialog is prepared and shown. The methods share the Command1 caption,
' where "&Accept" means a new entry and any other caption means modify, along with Combo1 as the
' mode of payment and MSHFlexGrid1 rows. Every method runs under On Error Resume Next, so a
' failing statement is skipped and execution continues.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports Microsoft.Office.Interop
Imports ADODB
Partial Friend Class Form7JK
	Inherits System.Windows.Forms.Form

	Public WithEvents Text6 As System.Windows.Forms.TextBox
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox

	''' <summary>
	''' Reformats to two decimals on leaving. Val turns non-numeric text into 0, so "abc" shows as
	''' "0.00" and 12.5 shows as "12.50". The back colour is reset to white.
	''' </summary>
	Private Sub Text5_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text5.Leave
		On Error Resume Next
		Text5.Text = Format(Val(Text5.Text), "#########0.00")
		Text5.BackColor = System.Drawing.Color.White

	End Sub

	''' <summary>
	''' Lets blank text through but blocks focus from leaving for non-blank non-numeric text or a
	''' negative value. A valid value is reformatted, so "7.456" becomes "7.46".
	''' </summary>
	Private Sub Text5_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text5.Validating
		On Error Resume Next
		' Starts from the incoming Cancel flag and only ever sets it True, so a cancel raised
		' earlier is kept when written back.
		Dim Cancel As Boolean = eventArgs.Cancel
		If IsNumeric(Text5.Text) = False Then
			If Len(LTrim(RTrim(Text5.Text))) > 0 Then
				Cancel = True
			End If
		Else
			If Val(Text5.Text) < 0 Then
				Cancel = True
			Else
				Text5.Text = Format(Val(Text5.Text), "########0.00")
			End If
		End If
		eventArgs.Cancel = Cancel
	End Sub

	''' <summary>
	''' Unlike Text5, blank text is rejected here, because IsNumeric of an empty string is False.
	''' </summary>
	Private Sub Text6_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text6.Validating
		On Error Resume Next
		Dim Cancel As Boolean = eventArgs.Cancel
		If IsNumeric(Text6.Text) = False Then
			Cancel = True

		End If
		eventArgs.Cancel = Cancel
	End Sub

	''' <summary>
	''' Text8 must be numeric, including when blank. Its text is later copied into the
	''' advance-payment dialog as the amount.
	''' </summary>
	Private Sub Text8_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text8.Validating
		On Error Resume Next
		Dim Cancel As Boolean = eventArgs.Cancel
		If IsNumeric(Text8.Text) = False Then
			Cancel = True
		End If
		eventArgs.Cancel = Cancel
	End Sub
	''' <summary>
	''' Up arrow sends Shift+Tab, which moves focus to the previous control in tab order.
	''' </summary>
	Private Sub Text9_KeyDown(ByRef KeyCode As Integer, ByRef Shift As Integer)
		On Error Resume Next
		If KeyCode = System.Windows.Forms.Keys.Up Then
			SendKeys.Send("+{Tab}")
		End If
	End Sub
	''' <summary>
	''' Keys.Enter equals 13, the carriage-return character code, so pressing Enter acts like Tab.
	''' </summary>
	Private Sub Text9_KeyPress(ByRef KeyAscii As Integer)
		On Error Resume Next
		If KeyAscii = System.Windows.Forms.Keys.Enter Then
			SendKeys.Send("{tab}")
		End If
	End Sub


	''' <summary>
	''' Does nothing unless SMS use is switched on. For each grid row marked DR, it looks up the
	''' party by name and, when found, passes party contact details and payment fields to
	''' asSendSMSFromInvoices. No return value is assigned, so the result is Nothing.
	''' </summary>
	Private Function asPrepairSMSForVoucher() As Object
		On Error Resume Next
		Dim aQuantity As Object
		Dim bc As Object
		Dim BillDate As String = String.Empty
		Dim BillTime As String = String.Empty
		Dim bRefBillNo As String = String.Empty
		Dim bPartyName As String = String.Empty
		Dim bPartyCode As Integer
		Dim aFreeQty As Integer
		Dim aMRP As Double
		Dim aRate As Double
		Dim aNetRate As Double
		Dim aAmount As Double
		Dim Quantity As String = String.Empty
		Dim aDiscPer As Double
		Dim aDiscAmount As Double
		Dim aPartyMobile As String = String.Empty
		Dim aPartyMobile2 As String = String.Empty
		Dim aPartyMobile3 As String = String.Empty
		Dim bPartyAddress1 As String = String.Empty
		Dim bPartyAddress2 As String = String.Empty
		Dim bPartyAddress3 As String = String.Empty
		Dim bPartyCity As String = String.Empty
		Dim bPartyState As String = String.Empty
		Dim bPartyTinNo As String = String.Empty
		Dim bPartyCstNo As String = String.Empty
		Dim bPartyContactPerson As String = String.Empty
		Dim bPartyFaxNo As String = String.Empty
		Dim bPartyEmail As String = String.Empty
		Dim bPartyDLNo As String = String.Empty
		Dim bPartyPinCode As String = String.Empty
		Dim bModule As String = String.Empty
		Dim bChequeNo As String = String.Empty
		Dim BillNo As String = String.Empty
		Dim bBankName As String = String.Empty
		Dim bChequeIssueBankName As String = String.Empty
		Dim bNEFTDate As String = String.Empty
		Dim bModeOfBill As String = String.Empty
		Dim bChequeDate As String = String.Empty
		Dim Ip_Mno As String = String.Empty
		Dim bBillingMode As String = String.Empty

		If asMdlXML.UseSMS = True Then
			Ip_Mno = "Entry"
			' The billing mode sent with the SMS is "Entry" for a new voucher and "Modify"
			' otherwise.
			If CStr(Command1.Text) = "&Accept" Then
				bBillingMode = "Entry"
			Else
				bBillingMode = "Modify"
			End If
			bModule = "Voucher"

			BillNo = Text1.Text
			' Keeps the first six characters and the last two, so a dd/mm/yyyy text becomes
			' dd/mm/yy.
			BillDate = VB.Left(Text2.Text, 6) & VB.Right(Text2.Text, 2)
			' 12-hour clock with AM/PM marker.
			BillTime = Format(Now, "hh:mm tt")
			bModeOfBill = UCase(Combo1.Text)
			aFreeQty = 0
			Dim i As Integer
			Dim bPartyCount As Integer
			Dim myTable As Access.Dao.Recordset
			' Each row starts from cleared values, so one party's details cannot carry into the
			' next row's message.
			For i = 0 To MSHFlexGrid1.Rows - 1
				bModule = ""
				BillNo = ""
				bc = ""
				BillTime = ""
				aFreeQty = 0
				bPartyName = ""
				bPartyCode = 0
				aPartyMobile = ""
				aPartyMobile2 = ""
				aPartyMobile3 = ""
				bPartyAddress1 = ""
				bPartyAddress2 = ""
				bPartyAddress3 = ""
				bPartyCity = ""
				bPartyState = ""
				bPartyTinNo = ""
				bPartyCstNo = ""
				bPartyContactPerson = ""
				bPartyFaxNo = ""
				bPartyEmail = ""
				bPartyDLNo = ""
				bPartyPinCode = ""
				bModule = ""

				aMRP = 0
				aRate = 0
				aNetRate = 0
				aQuantity = 0
				Quantity = CStr(0)
				aDiscPer = 0
				aDiscAmount = 0
				bChequeNo = ""
				BillNo = ""
				bBankName = ""
				bChequeIssueBankName = ""
				bNEFTDate = ""
				bModeOfBill = ""
				bChequeDate = ""
				If UCase(MSHFlexGrid1.get_TextMatrix(i, 0)) = "DR" Then
					' Party name comes from column 1, trimmed, with single quotes doubled so a
					' name containing an apostrophe stays inside the SQL literal.
					myTable = pms.Db.OpenRecordset("select * from party where pname='" & Replace(LTrim((RTrim(MSHFlexGrid1.get_TextMatrix(i, 1)))), "'", "''") & "'", Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

					' For a DAO dynaset, RecordCount is nonzero as soon as any record matches, so
					' this works as an existence test. Only the first matching record's fields are
					' read.
					bPartyCount = myTable.RecordCount
					'*if any records found
					If bPartyCount > 0 Then
						' IIf evaluates both branches, and a DBNull field becomes an empty string.
						bPartyName = CStr(IIf(IsDBNull(myTable.Fields("pname").Value), "", myTable.Fields("pname").Value))
						' A null pcode makes CInt("") fail. The error is skipped, so bPartyCode
						' keeps the 0 set at the top of the loop.
						bPartyCode = CInt(IIf(IsDBNull(myTable.Fields("pcode").Value), "", myTable.Fields("pcode").Value))
						aPartyMobile = CStr(IIf(IsDBNull(myTable.Fields("phone1").Value), "", myTable.Fields("phone1").Value))
						aPartyMobile2 = CStr(IIf(IsDBNull(myTable.Fields("phone2").Value), "", myTable.Fields("phone2").Value))
						aPartyMobile3 = CStr(IIf(IsDBNull(myTable.Fields("phone3").Value), "", myTable.Fields("phone3").Value))
						bPartyAddress1 = CStr(IIf(IsDBNull(myTable.Fields("address1").Value), "", myTable.Fields("address1").Value))
						bPartyAddress2 = CStr(IIf(IsDBNull(myTable.Fields("address2").Value), "", myTable.Fields("address2").Value))
						bPartyAddress3 = CStr(IIf(IsDBNull(myTable.Fields("address3").Value), "", myTable.Fields("address3").Value))
						bPartyCity = CStr(IIf(IsDBNull(myTable.Fields("city").Value), "", myTable.Fields("city").Value))
						bPartyState = CStr(IIf(IsDBNull(myTable.Fields("state").Value), "", myTable.Fields("state").Value))
						bPartyTinNo = CStr(IIf(IsDBNull(myTable.Fields("bstno").Value), "", myTable.Fields("bstno").Value))
						bPartyCstNo = CStr(IIf(IsDBNull(myTable.Fields("cstno").Value), "", myTable.Fields("cstno").Value))
						bPartyContactPerson = CStr(IIf(IsDBNull(myTable.Fields("contactperson").Value), "", myTable.Fields("contactperson").Value))
						bPartyFaxNo = CStr(IIf(IsDBNull(myTable.Fields("faxno").Value), "", myTable.Fields("faxno").Value))
						bPartyEmail = CStr(IIf(IsDBNull(myTable.Fields("email").Value), "", myTable.Fields("email").Value))
						bPartyDLNo = CStr(IIf(IsDBNull(myTable.Fields("dlno").Value), "", myTable.Fields("dlno").Value))
						bPartyPinCode = CStr(IIf(IsDBNull(myTable.Fields("pincode").Value), "", myTable.Fields("pincode").Value))

						' MRP and rate both take the column 2 value. Quantity, net rate and
						' discounts are sent as zero.
						aMRP = Val(MSHFlexGrid1.get_TextMatrix(i, 2))
						aRate = Val(MSHFlexGrid1.get_TextMatrix(i, 2))
						aNetRate = 0
						aQuantity = 0
						Quantity = CStr(0)
						aDiscPer = 0
						aDiscAmount = 0
						If bModeOfBill = "CASH" Then
							bChequeNo = ""
							BillNo = ""
							bBankName = ""
							bChequeDate = ""
							bNEFTDate = ""
						Else
							' BillNo takes Text11, the same instrument number that
							' asCheckDuplicateDDCheque compares against mopno.
							bChequeNo = Text13.Text
							BillNo = Text11.Text
							bBankName = Text14.Text
							' An empty masked date trims down to "/  /", and that is sent as no
							' date.
							If Trim(Text12.Text) = "/  /" Then
								bChequeDate = ""
							Else
								bChequeDate = Text12.Text
							End If
							If Trim(Text20.Text) = "/  /" Then
								bNEFTDate = ""
							Else
								bNEFTDate = Text20.Text
							End If
						End If

						Call PMSModMailSMS.asSendSMSFromInvoices(SK_ModAdjustBill.ADJ_TYPE.ADJ_VHR, bPartyCode, Ip_Mno, bModule, BillNo _
													, BillDate, BillTime, bRefBillNo _
													, bPartyName, aMRP, aNetRate, aAmount _
													, aDiscPer, aDiscAmount, CShort(aFreeQty), "" _
													, bChequeNo, bModeOfBill, BillNo, 0 _
													, "", bPartyCity, bPartyAddress1, bPartyAddress2, bPartyAddress3 _
													, aPartyMobile, aPartyMobile2, aPartyMobile3 _
													, bPartyState, bPartyPinCode, bPartyTinNo, bPartyCstNo, bPartyFaxNo, bPartyEmail _
													, bPartyDLNo, bPartyContactPerson, "", "" _
													, bBankName, bChequeDate, bNEFTDate, bBillingMode _
													, "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "" _
													, 0, "", False, 0 _
													, "", "", "", "", "", "")
					End If
					' Closed inside the DR branch because the recordset is only opened for DR
					' rows.
					myTable.Close()
				End If
			Next i
		End If
	End Function

	''' <summary>
	''' Returns 1 to stop the save and 0 to allow it. Any payment mode other than CHEQUE or D.DRAFT
	''' skips the check and returns the default 0.
	''' </summary>
	Private Function asCheckDuplicateDDCheque() As Integer
		On Error Resume Next
		'*Declare the variables
		Dim SqlStr As String = String.Empty
		Dim rsvr As New ADODB.Recordset
		Dim Count As Integer = Nothing
		Dim bDDAndChDup As Integer = Nothing
		Dim bddChType As String = String.Empty
		Dim aTotalChdd As Integer = Nothing
		Dim msgtext As String = String.Empty
		If UCase(Combo1.Text) = "CHEQUE" Or UCase(Combo1.Text) = "D.DRAFT" Then
			Dim tbl As System.Data.DataRow()
			Dim Ctr As Integer
			' The CHECKDUPLICATECHDD value selects the policy: 1 asks the user, above 1 refuses,
			' and 0 or a missing row lets duplicates pass with 0.
			tbl = KbModCommonForAll.GetParameter2DataTable("fieldname1='CHECKDUPLICATECHDD' ", False, 0, False)
			Ctr = tbl.Length

			If Ctr > 0 Then
				bDDAndChDup = tbl(0).Item("FIELDVALUE1")
			End If
			If UCase(Combo1.Text) = "CHEQUE" Then
				' MOP code stored in VOUCHER: "H" for cheque, "D" for demand draft.
				bddChType = "H"
			Else
				If UCase(Combo1.Text) = "D.DRAFT" Then bddChType = "D"
			End If
			'*Check
			If CStr(Command1.Text) = "&Accept" Then
				' Both sides are upper-cased, so "ab12" and "AB12" count as the same instrument.
				SqlStr = "SELECT count(mno) as tot FROM VOUCHER WHERE UCASE(mopno)='" & UCase(Replace(Text11.Text, "'", "''")) & "' AND MOP='" & bddChType & "'" 'if Accept mode
			Else
				' In modify mode the voucher's own number from Text1 is excluded, so re-saving it
				' does not find itself as a duplicate.
				SqlStr = "SELECT count(mno) as tot FROM VOUCHER WHERE UCASE(mopno)='" & UCase(Replace(Text11.Text, "'", "''")) & "' and mno<>'" & Replace(Text1.Text, "'", "''") & "' AND MOP='" & bddChType & "'" 'if not accept mode
			End If

			' A static cursor gives a usable RecordCount. The COUNT query returns one row, and
			' "tot" holds the number of matching vouchers.
			rsvr.Open(SqlStr, G_Con, ADODB.CursorTypeEnum.adOpenStatic)
			Count = 0
			Count = rsvr.RecordCount
			If Count > 0 Then
				aTotalChdd = rsvr.Fields("tot").Value

			End If
			rsvr.Close()
			msgtext = ""
			'*Check duplicated and give message
			If aTotalChdd > 0 Then
				If bDDAndChDup = 1 Then
					msgtext = "Duplicate " & UCase(Combo1.Text) & " found!" & vbCr & "Do you want to continue with Duplicate " & UCase(Combo1.Text) & " ?"
					' Answering No returns focus to the instrument number box and blocks the save.
					If MsgBox(msgtext, MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Duplicate CH/DD") = vbNo Then
						Text11.Focus()
						asCheckDuplicateDDCheque = 1
					Else
						asCheckDuplicateDDCheque = 0
					End If
				ElseIf bDDAndChDup > 1 Then
					MsgBox("Duplicate " & UCase(Combo1.Text) & " found!" & vbCr & "You can not continue with Duplicate " & UCase(Combo1.Text) & ".", MsgBoxStyle.Exclamation, "Duplicate CH/DD")
					Text11.Focus()
					asCheckDuplicateDDCheque = 1
				End If
			Else
				asCheckDuplicateDDCheque = 0
			End If
		End If
	End Function

	''' <summary>
	''' Returns True at once when advance payment is unchecked. Otherwise it fills
	''' jkfrmAdvPaymentVoucher from the first CR party found, chooses a default tax plan, may show
	''' the dialog, and returns False when the dialog's status is "1" or its tax amount is zero.
	''' </summary>
	Private Function jkCheckAdvancePayment(Optional ByRef jkReadonly As Integer = 0) As Boolean
		On Error Resume Next
		If cbAdvancePayment.CheckState = CheckState.Unchecked Then
			jkCheckAdvancePayment = True
		Else
			Dim bPartyStatCode As String = String.Empty
			bPartyStatCode = ""
			' The read-only request reaches the dialog through its Tag.
			jkfrmAdvPaymentVoucher.Tag = jkReadonly
			Dim i As Integer
			For i = 0 To MSHFlexGrid1.Rows - 1
				If UCase(Trim(MSHFlexGrid1.get_TextMatrix(i, 0))) = "CR" Then
					myTable3.Index = "party2"
					' Seeks on the "party2" index by the trimmed party name from column 1. An
					' unmatched CR row falls through to the next row.
					myTable3.Seek("=", LTrim(RTrim(MSHFlexGrid1.get_TextMatrix(i, 1))))
					If myTable3.NoMatch = False Then
						' The value passes through Val before landing in a string, so a state code
						' "07" is stored as "7".
						bPartyStatCode = Val(myTable3.Fields("statecode").Value.ToString())
						If myTable3.Fields("accounttype").Value = 1 Then
							' For account type 1, a state code that differs from Mytable1000's
							' current record marks the supply as inter-state and locks that
							' checkbox.
							If myTable3.Fields("statecode").Value <> Mytable1000.Fields("statecode").Value Then
								jkfrmAdvPaymentVoucher.cbInterState.Checked = True
								jkfrmAdvPaymentVoucher.cbInterState.Enabled = False
								jkfrmAdvPaymentVoucher.txtSupplyStateCode.Text = myTable3.Fields("statecode").Value
								jkfrmAdvPaymentVoucher.txtSupplyState.Text = myTable3.Fields("state").Value

								If jkfrmAdvPaymentVoucher.txtSupplyState.Text <> "" Then jkfrmAdvPaymentVoucher.txtSupplyState.ReadOnly = True
							Else
								jkfrmAdvPaymentVoucher.cbInterState.Checked = False
								jkfrmAdvPaymentVoucher.txtSupplyStateCode.Text = myTable3.Fields("statecode").Value
								jkfrmAdvPaymentVoucher.txtSupplyState.Text = myTable3.Fields("state").Value
								jkfrmAdvPaymentVoucher.txtSupplyState.ReadOnly = False
							End If
						End If
						' Only the first matched CR party sets the state details.
						Exit For
					End If
				End If
			Next
			jkfrmAdvPaymentVoucher.lblPartyStateCode.Text = bPartyStatCode
			jkfrmAdvPaymentVoucher.txtAmount.Text = Text8.Text
			jkfrmAdvPaymentVoucher.lblInvType.Text = "VHR"
			If CStr(Command1.Text) = "&Accept" Then
				jkfrmAdvPaymentVoucher.Frame1.Visible = False
				' 360 twips is 24 pixels at 96 DPI, which moves Frame2 up into the space of the
				' hidden Frame1. 1260 places it below Frame1 when Frame1 is shown.
				jkfrmAdvPaymentVoucher.Frame2.Top = VB6.TwipsToPixelsY(360)
			Else
				If jkfrmAdvPaymentVoucher.cbInterState.Checked = True Then
					jkfrmAdvPaymentVoucher.Frame1.Visible = True
					jkfrmAdvPaymentVoucher.Frame2.Top = VB6.TwipsToPixelsY(1260)
				Else
					jkfrmAdvPaymentVoucher.Frame1.Visible = False
					jkfrmAdvPaymentVoucher.Frame2.Top = VB6.TwipsToPixelsY(360)
				End If
			End If
			' The default plan is filled only when the box is empty, so a plan chosen earlier
			' stays.
			If LTrim(RTrim(jkfrmAdvPaymentVoucher.txtTaxPlan.Text)) = "" Then
				Dim tbl As System.Data.DataRow()
				Dim Ctr As Integer
				tbl = KbModCommonForAll.GetParameter2DataTable("fieldname1='GSTADVTAX_MRT' ", False, 0, False)
				Ctr = tbl.Length
				If Ctr > 0 Then
					' A FieldValue1 above zero enables the default. Inter-state takes the
					' FiledUsedName column and intra-state takes FiledValue2.
					If tbl(0).Item("Fieldvalue1") > 0 Then
						If jkfrmAdvPaymentVoucher.cbInterState.Checked = True Then
							jkfrmAdvPaymentVoucher.txtTaxPlan.Text = tbl(0).Item("FiledUsedName")
						Else
							jkfrmAdvPaymentVoucher.txtTaxPlan.Text = tbl(0).Item("FiledValue2")
						End If
					End If
				End If
			End If
			' If the saved advance equals the current amount, for example 500 and 500, and
			' jkReadonly is 0, the dialog is skipped and its existing values are used.
			If Val(jkfrmAdvPaymentVoucher.txtadvpmt.Text) <> Val(jkfrmAdvPaymentVoucher.txtAmount.Text) Or jkReadonly = 1 Then
				jkfrmAdvPaymentVoucher.ShowDialog()
			End If
			If jkfrmAdvPaymentVoucher.lblStatus.Text = "1" Then
				jkCheckAdvancePayment = False
			Else
				If Val(jkfrmAdvPaymentVoucher.txtTaxAmount.Text) = 0 Then
					jkCheckAdvancePayment = False
				Else
					jkCheckAdvancePayment = True

				End If
			End If
		End If
	End Function
End Class
