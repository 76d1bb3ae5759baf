' Drives the party and product entry boxes on this form. Entering the party box runs a one-time
' supplier check, recorded in parameter2, that sets checkSupplier for the Leave handler. When the
' box is blank, Enter or the Enter key opens a multi-column window listing supplier parties of
' account type 2. Validating takes the number after the last space in the box, seeks it in
' Mytable3 and rewrites the box as "name city code". The product box opens a product selection
' window aimed at txtBatchno, or at Text4 when txtBatchno is hidden.
Option Strict Off
Option Explicit On
Imports ADODB
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Math
Imports System.ComponentModel
Imports Microsoft.VisualBasic.PowerPacks
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports CrystalDecisions.Windows.Forms
Partial Friend Class Form1001
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Grid that receives focus at row 1, column 0 when Escape is pressed in the party box while
	''' Command2 reads "&amp;Modify".
	''' </summary>
	Public WithEvents MSHFlexList As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
	
	Private Sub txtParty_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtParty.Enter
		' Any failing recordset or query call below is skipped and the handler keeps going, so a
		' failed step leaves checkSupplier and the marker row as they were.
		On Error Resume Next
		Dim code As Object
		Dim RetStr As Object
		Dim FormName, ActiveCtlName, Wc, Str As String
		Dim u, x As Short
		
		
		txtParty.SelectAll()
		txtParty.BackColor = System.Drawing.Color.Lime
		Dim m1 As String = String.Empty
		Dim m2 As String = String.Empty
		Dim m3 As String = String.Empty
		Dim SQLstr As String = String.Empty
		' The conversion block runs only while no ConvCompanyToSupplier row exists. The insert at
		' the end of the block adds that row, so later entries into the box skip the block.
		SQLstr = "select Fieldvalue1 from parameter2 where Ucase(fieldname1)='ConvCompanyToSupplier'"
		Dim rsSupp As Microsoft.Office.Interop.Access.Dao.Recordset = pms.Db.OpenRecordset(SQLstr, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
		If rsSupp.RecordCount = 0 Then
			SQLstr = "Delete * from parameter2 where Ucase(fieldname1)='SUPPUPDATED' "
			pms.Db.Execute(SQLstr)
			' Supplier=-1 is the Access True value. The two counts compare flagged suppliers with
			' all parties of account type 2.
			rsSupp = pms.Db.OpenRecordset("Select count(*) as cnt  from Party where Supplier=-1", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
			Dim SupCount As Integer = Val(rsSupp.Fields.Item("cnt").Value.ToString)
			rsSupp.Close()
			rsSupp = pms.Db.OpenRecordset("Select count(*) as cnt  from Party where accounttype=2", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
			Dim PartyCount As Integer = Val(rsSupp.Fields.Item("cnt").Value.ToString)
			rsSupp.Close()
			' Equal counts set checkSupplier to 1, and Leave then exits silently. For example, 10
			' type-2 parties with 7 flagged gives 2: SupplierPcode runs, and Leave shows the
			' separation prompt.
			If PartyCount = SupCount Then
				checkSupplier = 1
			Else
				SupplierPcode()
				checkSupplier = 2
			End If
			pms.Db.Execute("insert into parameter2 (fieldname1,fieldvalue1) values ('ConvCompanyToSupplier',1) ")
		End If
		' The window opens on its own only while CheckBox1 is clear and the box is empty. Checking
		' CheckBox1 stops it from reopening on later entries; the Enter key can still open it.
		If CheckBox1.Checked = False And txtParty.Text = "" Then
			System.Windows.Forms.Application.DoEvents()
			CheckBox1.Checked = True
			' m1 (headers), m2 (widths) and m3 (all 1) each hold 19 entries, one per selected
			' column in query order. HEADQTR heads the District.Districtname column.
			m1 = "P.CODE,PARTY NAME,CITY,HEADQTR,DL NO,ADDRESS1,ADDRESS2,STATE,PINCODE,LST NO,CST NO,REF BY,PHONE1,PHONE2,PHONE3,FAX NO,EMAIL,GROUP UNDER,CONTACT PERSON"
			m2 = "800,3000,1200,2000,1200,2000,2000,2000,2000,1500,1500,1500,1500,2000,1500,1500,1500,1500,3000"
			m3 = "1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1"
			' The outer joins keep every party row even without a matching district or group;
			' those columns come back Null. Only account type 2 rows with the supplier flag are
			' listed, sorted by name.
			Wc = "Select Party.Pcode As Pcode,Party.Pname As Party,Party.city As City,District.Districtname As Dist,Party.dlno As dlno,Party.Address1 As Ad1 , Party.Address2 As Ad2 ,Party.state As State ,Party.Pincode As Pin,Party.bstno as Bstno,Party.cstno As Cstno,Party.prefby As prefby, Party.Phone1 As Ph1,Party.Phone2 As Ph2 , Party.Phone3 As Ph3,Party.faxno As fax,Party.email As Email,groupaccount.groupname As Acc , Party.contactperson As Cperson From District Right Outer Join (Party Left Outer Join groupaccount on Party.accounttype = groupaccount.groupaccno) on Party.Partydistrict = District.Districtno  where accounttype = 2 and supplier=-1  Order By Party.Pname"
			
			Str = "Select Party.Pcode As Pcode,Party.Pname As Party,Party.city As City,District.Districtname As Dist,Party.dlno As dlno,Party.Address1 As Ad1 , Party.Address2 As Ad2 ,Party.state As State ,Party.Pincode As Pin,Party.bstno as Bstno,Party.cstno As Cstno,Party.prefby As prefby, Party.Phone1 As Ph1,Party.Phone2 As Ph2 , Party.Phone3 As Ph3,Party.faxno As fax,Party.email As Email,groupaccount.groupname As Acc , Party.contactperson As Cperson From District Right Outer Join (Party Left Outer Join groupaccount on Party.accounttype = groupaccount.groupaccno) on Party.Partydistrict = District.Districtno  where accounttype = 2 and supplier=-1  Order By Party.Pname"
			My.Forms.SK_FrmMulticolSelection.Label11.Text = ""
			' Wc and Str hold the same query and go into two argument positions. The key list
			' names the shortcuts passed to the window.
			code = Sk_MultiColSelectionWindow(txtParty, Str, pms.G_Con, Combo5, m1, m2, m3, 1, 0, vbNullString, "PARTY SELECTION WINDOW", 0, 0, Wc, 1, vbNullString, "^d,^e,{f9},{f3},{f12}", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
			
			
			' These run in this order after the selection window call returns, whether or not a
			' party was picked.
			RetStr = PartyShowPcodePNameFindWCity(txtParty, 0)
			asPartyDetails()
			x = 0
		End If
		' The tab stops of these seven controls are turned back on at every entry into the party
		' box, whichever branch ran.
		If Text1.TabStop = False Then Text1.TabStop = True
		If Text2.TabStop = False Then Text2.TabStop = True
		If MaskEdBox2.TabStop = False Then MaskEdBox2.TabStop = True
		If MaskEdBox3.TabStop = False Then MaskEdBox3.TabStop = True
		If Option1.TabStop = False Then Option1.TabStop = True
		If Option2.TabStop = False Then Option2.TabStop = True
		If Option3.TabStop = False Then Option3.TabStop = True
		
		code = Nothing
		RetStr = Nothing
		FormName = vbNullString
		ActiveCtlName = vbNullString
		Wc = vbNullString
		Str = vbNullString
		u = 0
		x = 0
		m1 = vbNullString
		m2 = vbNullString
		m3 = vbNullString
	End Sub
	
	
	Private Sub txtParty_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtParty.KeyDown
		On Error Resume Next
		' Keyb sees every key first; only Escape is handled here. It goes to the grid in modify
		' mode and otherwise to the product name box.
		Call DateFormatDll.Module1.Keyb(eventArgs)
		If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
			If Command2.Text = "&Modify" Then
				MSHFlexList.Col = 0
				MSHFlexList.Row = 1
				MSHFlexList.Focus()
				Exit Sub
			Else
				txtPrdName.Focus()
			End If
		End If
	End Sub
	
	Private Sub txtParty_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtParty.KeyPress
		On Error Resume Next
		Dim code As Object
		Dim RetStr As Object
		Dim WStr As String
		Dim WVar As New FixedLengthString(30)
		Dim PcodeC As New FixedLengthString(20)
		Dim u1, x As Short
		Dim SelectPhrase As String
		Dim m1 As String = String.Empty
		Dim m2 As String = String.Empty
		Dim m3 As String = String.Empty
		' Unlike the Enter handler, pressing Enter opens the window whenever the box is empty,
		' even if CheckBox1 is already checked.
		If Asc(eventArgs.KeyChar) = System.Windows.Forms.Keys.Enter Then
			If txtParty.Text = "" Then
				CheckBox1.Checked = True
				m1 = "P.CODE,PARTY NAME,CITY,HEADQTR,DL NO,ADDRESS1,ADDRESS2,STATE,PINCODE,LST NO,CST NO,REF BY,PHONE1,PHONE2,PHONE3,FAX NO,EMAIL,GROUP UNDER,CONTACT PERSON"
				m2 = "800,3000,1200,2000,1200,2000,2000,2000,2000,1500,1500,1500,1500,2000,1500,1500,1500,1500,3000"
				m3 = "1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1"
				' SelectPhrase and WStr differ only in spacing before Order By; they fill the same
				' two argument slots as Wc and Str do in the Enter handler.
				SelectPhrase = "Select Party.Pcode As Pcode,Party.Pname As Party,Party.city As City,District.Districtname As Dist,Party.dlno As dlno,Party.Address1 As Ad1 , Party.Address2 As Ad2 ,Party.state As State ,Party.Pincode As Pin,Party.bstno as Bstno,Party.cstno As Cstno,Party.prefby As prefby, Party.Phone1 As Ph1,Party.Phone2 As Ph2 , Party.Phone3 As Ph3,Party.faxno As fax,Party.email As Email,groupaccount.groupname As Acc , Party.contactperson As Cperson From District Right Outer Join (Party Left Outer Join groupaccount on Party.accounttype = groupaccount.groupaccno) on Party.Partydistrict = District.Districtno  where accounttype = 2 and supplier=-1 Order By Party.Pname"
				
				
				WStr = "Select Party.Pcode As Pcode,Party.Pname As Party,Party.city As City,District.Districtname As Dist,Party.dlno As dlno,Party.Address1 As Ad1 , Party.Address2 As Ad2 ,Party.state As State ,Party.Pincode As Pin,Party.bstno as Bstno,Party.cstno As Cstno,Party.prefby As prefby, Party.Phone1 As Ph1,Party.Phone2 As Ph2 , Party.Phone3 As Ph3,Party.faxno As fax,Party.email As Email,groupaccount.groupname As Acc , Party.contactperson As Cperson From District Right Outer Join (Party Left Outer Join groupaccount on Party.accounttype = groupaccount.groupaccno) on Party.Partydistrict = District.Districtno  where accounttype = 2 and supplier=-1  Order By Party.Pname"
				My.Forms.SK_FrmMulticolSelection.Label11.Text = ""
				code = Sk_MultiColSelectionWindow(txtParty, WStr, pms.G_Con, Combo5, m1, m2, m3, 1, 0, vbNullString, "PARTY SELECTION WINDOW", 0, 0, SelectPhrase, 1, vbNullString, "^d,^e,{f9},{f3},{f12}", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
				
				RetStr = PartyShowPcodePNameFindWCity(txtParty, 0)
				asPartyDetails()
				x = 0
			Else
				' A non-empty box sends Tab, which moves focus on and so triggers
				' txtParty_Validating.
				SendKeys.Send("{tab}")
			End If
		End If
		eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
		
		WVar = Nothing
		PcodeC = Nothing
		u1 = 0
		x = 0
		SelectPhrase = vbNullString
		m1 = vbNullString
		m2 = vbNullString
		m3 = vbNullString
	End Sub
	
	Private Sub txtParty_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtParty.Leave
		On Error Resume Next
		txtParty.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
		' checkSupplier is set by the Enter handler. A value of 2 shows the prompt only if no
		' earlier Yes set checkTwiceSuppForm, then resets to 0 so the prompt isn't repeated.
		If checkSupplier = 1 Then
			Exit Sub
		ElseIf checkSupplier = 2 Then
			If checkTwiceSuppForm Then
				Exit Sub
			End If
			Dim style As MsgBoxStyle
			Dim str As String
			Dim response As MsgBoxResult
			style = MsgBoxStyle.YesNo + MsgBoxStyle.Question ' Defines button. 
			str = Space(4) & "We have Changed All Your Company Into Supplier According To Your Transaction." & Chr(13) & "Note: Do Not Forget To Check True (Tick) Supplier Checkbox On Account Entry For Accounttype 'COMPANY(Sundry Cre)'" & Chr(13) & "Do You Want To Seperate Your Supplier From Company !"
			response = MsgBox(str, style)
			If response = MsgBoxResult.Yes Then
				Dim icp As New PmsPartyModificationNet4.Main
				' The flag is set before the modification screen opens, so later exits from the
				' box skip the prompt for good.
				checkTwiceSuppForm = True
				icp.jkShowPartyModification(pms.G_Con, pms.MDIForm1, 2)
			End If
			checkSupplier = 0
		End If
	End Sub
	
	Private Sub txtParty_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtParty.Validating
		On Error Resume Next
		Dim Pcode, i, Pto As Object
		
		Dim AdStr, CityStr As String
		Dim TempStr As String = String.Empty
		' DAO Seek searches on the table's current index, so party1 must be set before the Seek.
		pms.Mytable3.Index = "party1"
		Pto = txtParty.Text.Trim
		If Pto = "" Then Exit Sub
		' The loop finds the last space. With no space it finishes with i = 0, and Mid then takes
		' the whole text. For "ABC TRADERS PUNE 145" the last space is at position 17, so Mid from
		' 18 gives "145" and Val gives 145. A non-numeric tail gives 0.
		For i = Len(Pto) To 1 Step -1
			If Mid(Pto, i, 1) = " " Then Exit For
		Next 
		Pcode = Val(Mid(Pto, i + 1, Len(Pto)))
		pms.Mytable3.Seek("=", Pcode)
		
		' Setting Cancel keeps focus in the box until a code that exists is entered; an empty box
		' passes without a lookup.
		If pms.Mytable3.NoMatch Then
			MsgBox("Invalid Entry")
			txtParty.SelectAll()
			eventArgs.Cancel = True
		Else
			' The rebuilt text ends with the code, so validating it again finds the same record.
			' The numeric code is also copied into txtPartyNo.
			TempStr = ""
			AdStr = pms.Mytable3.Fields.Item("Pname").Value
			TempStr = AdStr & " "
			CityStr = pms.Mytable3.Fields.Item("city").Value
			TempStr = TempStr & CityStr
			TempStr = TempStr & " " & pms.Mytable3.Fields.Item("pcode").Value.ToString.Trim
			txtParty.Text = TempStr
			txtPartyNo.Text = pms.Mytable3.Fields.Item("pcode").Value
		End If
		
		Pcode = Nothing
		i = Nothing
		Pto = Nothing
		AdStr = Nothing
		CityStr = Nothing
		TempStr = Nothing
	End Sub
	
	Private Sub txtpno_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtpno.TextChanged
		
		If Val(txtpno.Text) > 0 Then
		End If
		
		
	End Sub
	
	Private Sub txtPrdName_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtPrdName.DoubleClick
		On Error Resume Next
		Dim MyBox As System.Windows.Forms.Control
		' The product window is given the control to move to next: txtBatchno when it is visible,
		' otherwise Text4. Double-click always opens the window, with no checkbox tests.
		If txtBatchno.Visible = True Then
			MyBox = txtBatchno
		Else
			MyBox = Text4
		End If
		Call Sk_ProdSelectionWindowUnv_Optional(P_ProdForm, txtPrdName, txtpno, pms.G_Con, MyBox, 0, GetParameterDataTable("prodselection", False, 0), Text4, P_PrdCount, Nothing, "^d,{F11}", 0, "", "", "")
	End Sub
	
	Private Sub txtPrdName_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtPrdName.Enter
		On Error Resume Next
		txtPrdName.SelectAll()
		txtPrdName.BackColor = System.Drawing.Color.Lime
		Dim MyBox As System.Windows.Forms.Control
		Dim PNameText, PNoText As System.Windows.Forms.TextBox
		' A name and code handed over in the two NewProduct…FromMasterCalling variables are copied
		' in once, and the variables are cleared so they are not applied again. SK_Strvalidate
		' then gets the two boxes through locals, which are assigned back to the fields
		' afterwards.
		If NewProductNameFromMasterCalling <> "" Then
			txtPrdName.Text = NewProductNameFromMasterCalling
			txtpno.Text = NewProductCodeFromMasterCalling
			NewProductNameFromMasterCalling = ""
			NewProductCodeFromMasterCalling = 0
			PNameText = txtPrdName
			PNoText = txtpno
			Call SK_Strvalidate(PNameText, PNoText, "pno1", "pname", "product", pms.G_Con, "")
			txtpno = PNoText
			txtPrdName = PNameText
		End If
		If txtBatchno.Visible = True Then
			MyBox = txtBatchno
		Else
			MyBox = Text4
		End If
		' The window opens automatically only when Check8 is clear, the name is blank and chkFltr
		' is not checked. Check8 is then set so it does not reopen, and txtPrdName_Leave is called
		' directly right after the selection.
		If Check8.CheckState = System.Windows.Forms.CheckState.Unchecked And RTrim(LTrim(txtPrdName.Text)) = "" Then
			If chkFltr.CheckState = System.Windows.Forms.CheckState.Checked Then Exit Sub
			Call Sk_ProdSelectionWindowUnv_Optional(P_ProdForm, txtPrdName, txtpno, pms.G_Con, MyBox, 0, GetParameterDataTable("prodselection", False, 0), Text4, P_PrdCount, Nothing, "^d,{F11}", 0, "", "", "")
			Check8.CheckState = System.Windows.Forms.CheckState.Checked
			txtPrdName_Leave(txtPrdName, New System.EventArgs())
		End If
	End Sub

End Class
