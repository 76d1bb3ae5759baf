' Lets the user pick a party on this form and copies that party's details into the form and into
' shared module-level variables. Both handlers follow the same path: SK_Strvalidate resolves the
' name in Text41 to a party code in Text42, the party row is read by that code, and its fields
' fill the city, address, state and tax-number controls and the sms* variables. The party's state
' code is then compared with the statecode field of Mytable1000 to label the supply as intra- or
' inter-state and registered or unregistered. The double-click handler first opens a pick list,
' while the text-changed handler runs on every edit of the name.
Option Strict Off
Option Explicit On

Imports ADODB
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Access
Imports Microsoft.Office.Interop.Access.Dao

Imports PmsGuidSourceNet4v2

Imports pmsCommonNet4v2.PmsWriteHistoryCls
Imports pmsCommonNet4v2.PmsBatchLog

Partial Friend Class Form12
	Inherits System.Windows.Forms.Form

#Region "Instance"

#End Region

#Region " Accounting Variable "
#End Region

	''' <summary>
	''' Show the party's first and second address lines after a lookup, and are cleared when the
	''' party name is emptied.
	''' </summary>
	Public WithEvents txtAddress2 As System.Windows.Forms.TextBox
	Public WithEvents txtAddress1 As System.Windows.Forms.TextBox

	''' <summary>
	''' Opens a multi-column party list and, once a name is in Text41, reloads that party's details;
	''' On Error Resume Next means any failing statement is skipped and the handler carries on with
	''' the next one.
	''' </summary>
	Private Sub Text41_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text41.DoubleClick
		On Error Resume Next
		Dim colsname As String
		Dim colswidth As String
		Dim visiblestatus As String
		Dim cSql As String
		Dim PartyCodeMast As String
		Dim lsTempQuery As String
		Dim pRows As Integer
		Dim rsParty As Dao.Recordset


		' Column captions and widths for the pick list, given as comma-separated strings in the
		' same order as the columns of the query below.
		colsname = "PCODE,PARTYNAME,ADDRESS1,ADDRESS2,CITY,STATE"
		colswidth = "1000,3500,1200,1200,1200,1200"
		visiblestatus = "1,1,1,1,1"

		' Only parties with accounttype = 1 are offered, sorted by name.
		cSql = "SELECT PCODE,PNAME,address1,address2,city,state FROM PARTY where accounttype = 1 order By PNAME"

		' The selection window writes the chosen party into Text41; the same query string is
		' passed twice, once as the list source and once more further along the argument list.
		Sk_ModSelection.Sk_MultiColSelectionWindow(Text41, cSql, G_Con, Me.txtAddress1, colsname, colswidth, visiblestatus, 1, 0, Nothing, "LIST OF PARTY", 0, 1, cSql, 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")

		' Resolves the name now in Text41 to its pcode and puts the code in Text42, which the
		' lookup below reads.
		Call Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text41, Text42, "pcode", "pname", "party", G_Con, "")

		PartyCodeMast = ""
		pRows = 0

		lsTempQuery = Text41.Text
		' Nothing was picked, so the controls and shared variables keep their current values.
		If lsTempQuery = "" Then Exit Sub

		Dim lPcode As Integer
		' Val reads the leading number, so "15" gives 15 and an empty or non-numeric Text42 gives
		' 0, which matches no pcode and leaves pRows at 0.
		lPcode = Val(Text42.Text)

		PartyCodeMast = "select * from party " & _
				"where pcode=" & lPcode & ""
		rsParty = Db.OpenRecordset(PartyCodeMast, RecordsetTypeEnum.dbOpenDynaset)
		With rsParty
			' For a freshly opened DAO dynaset, RecordCount is 0 when no row matched and at least
			' 1 otherwise, so it works as an existence test here.
			pRows = .RecordCount

			' Every shared party variable is reset before filling, so a field that is missing or
			' null in the new row cannot keep the previous party's value.
			smsPartyName = ""
			smsPartyCode = 0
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

			smsPartyName = Text41.Text
			' Set even when no row matched, so the shared name and code always follow the text
			' boxes after a pick.
			smsPartyCode = CInt(Text42.Text)


			If pRows > 0 Then
				If IsDBNull(.Fields("city").Value) = False Then
					Text2.Text = .Fields("city").Value
				Else
					Text2.Text = ""
				End If
				' The transport value goes straight into a control on another form, without the
				' null check the other fields get.
				pmsFrmCreditObjectControls.Text29.Text = .Fields("transport").Value

				If IsDBNull(.Fields("city").Value) = False Then
					smsPCity = .Fields("city").Value
				Else
					smsPCity = ""
				End If
				If IsDBNull(.Fields("phone1").Value) = False Then
					smsPPhone1 = .Fields("phone1").Value
				Else
					smsPPhone1 = ""
				End If
				If IsDBNull(.Fields("phone2").Value) = False Then
					smsPPhone2 = .Fields("phone2").Value
				Else
					smsPPhone2 = ""
				End If
				If IsDBNull(.Fields("phone3").Value) = False Then
					smsPPhone3 = .Fields("phone3").Value
				Else
					smsPPhone3 = ""
				End If
				If IsDBNull(.Fields("address1").Value) = False Then
					smsPAdd1 = .Fields("address1").Value
				Else
					smsPAdd1 = ""
				End If
				If IsDBNull(.Fields("address2").Value) = False Then
					smsPAdd2 = .Fields("address2").Value
				Else
					smsPAdd2 = ""
				End If
				If IsDBNull(.Fields("address3").Value) = False Then
					smsPAdd3 = .Fields("address3").Value
				Else
					smsPAdd3 = ""
				End If
				If IsDBNull(.Fields("address1").Value) = False Then
					txtAddress1.Text = .Fields("address1").Value
				Else
					txtAddress1.Text = ""
				End If
				If IsDBNull(.Fields("address2").Value) = False Then
					txtAddress2.Text = .Fields("address2").Value
				Else
					txtAddress2.Text = ""
				End If
				If IsDBNull(.Fields("state").Value) = False Then
					smsPState = .Fields("state").Value
				Else
					smsPState = ""
				End If
				If IsDBNull(.Fields("bstno").Value) = False Then
					smsPBSTNo = .Fields("bstno").Value
				Else
					smsPBSTNo = ""
				End If
				If IsDBNull(.Fields("cstno").Value) = False Then
					smsPCSTNo = .Fields("cstno").Value
				Else
					smsPCSTNo = ""
				End If
				If IsDBNull(.Fields("contactperson").Value) = False Then
					smsPContactPerson = .Fields("contactperson").Value
				Else
					smsPContactPerson = ""
				End If
				If IsDBNull(.Fields("fax").Value) = False Then
					smsPFax = .Fields("fax").Value
				Else
					smsPFax = ""
				End If
				If IsDBNull(.Fields("email").Value) = False Then
					smsPEmail = .Fields("email").Value
				Else
					smsPEmail = ""
				End If
				If IsDBNull(.Fields("dlno").Value) = False Then
					smsPDLNo = .Fields("dlno").Value
				Else
					smsPDLNo = ""
				End If
				If IsDBNull(.Fields("pincode").Value) = False Then
					smsPPinCode = .Fields("pincode").Value
				Else
					smsPPinCode = ""
				End If

				' The state name and state code boxes are cleared first so that both always come
				' from this party's row.
				txtCommon(4).Text = ""
				txtCommon(5).Text = ""

				If IsDBNull(.Fields("State").Value) = False Then
					txtCommon(4).Text = .Fields("State").Value
				Else
					txtCommon(4).Text = ""
				End If

				If IsDBNull(.Fields("StateCode").Value) = False Then
					txtCommon(5).Text = .Fields("StateCode").Value
				Else
					txtCommon(5).Text = ""
				End If

				' A blank or "0" state code means the party has no usable state: the state name is
				' cleared and the box is enabled, with a highlighted background, so it can be
				' typed in; otherwise the box is locked because the state comes from the party
				' record.
				If LTrim(RTrim(txtCommon(5).Text)) = "" Or LTrim(RTrim(txtCommon(5).Text)) = "0" Then
					txtCommon(4).Text = ""
					txtCommon(4).Enabled = True
					txtCommon(4).TabStop = True
					txtCommon(4).BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
				Else
					txtCommon(4).BackColor = System.Drawing.Color.White
					txtCommon(4).Enabled = False
					txtCommon(4).TabStop = False
				End If

				' A "0" code is shown as blank, so the comparison further down sees an empty code.
				If txtCommon(5).Text = "0" Then txtCommon(5).Text = ""

				Label65.Text = ""
				Label65.Tag = ""

				' When a LocalTaxName parameter is set, Label65 shows the party's bstno and its
				' Tag holds GSTINTYPE; otherwise Label65 just shows the parameter text.
				If GetParameterDataTable("LocalTaxName", False, 0).Trim.Length > 0 Then
					If pmsGSTActive = True Then
						' With GST active the caption is fixed to GSTIN, whatever the parameter
						' holds.
						LabelShow.Item(32).Text = "GSTIN"
					Else
						If IsDBNull(GetParameterDataTable("LocalTaxName", False, 0)) = False Then
							LabelShow.Item(32).Text = GetParameterDataTable("LocalTaxName", False, 0).Trim
						Else
							LabelShow.Item(32).Text = ""
						End If
					End If
					If IsDBNull(.Fields("bstno").Value) = False Then
						Label65.Text = .Fields("bstno").Value.ToString.Trim
					Else
						Label65.Text = ""
					End If
					If IsDBNull(.Fields("GSTINTYPE").Value) = False Then
						Label65.Tag = .Fields("GSTINTYPE").Value.ToString.Trim
					Else
						' A missing GSTINTYPE is stored as the number 0, while a present one is
						' stored as trimmed text.
						Label65.Tag = 0
					End If
				Else
					If IsDBNull(GetParameterDataTable("LocalTaxName", False, 0)) = False Then
						Label65.Text = GetParameterDataTable("LocalTaxName", False, 0).Trim
					Else
						Label65.Text = ""
					End If

				End If
				' Example: statecode 27 in Mytable1000 and 27 on the party gives Intra-State
				' Supply, and a non-empty Label65 then makes it Registered State Supply; party
				' code 29 gives Inter-State Supply, and a blank Label65 then makes it
				' Un-Registered Inter-State Supply.
				If Mytable1000.Fields("statecode").Value = txtCommon(5).Text Then
					LabelShow.Item(36).Text = "Intra-State Supply" 'Intra-State Supply/Far-Flung Area/SEZ Supply
					If Label65.Text <> "" Then
						LabelShow.Item(34).Text = "Registered State Supply" 'Registered State Supply/Un-Registered
					Else
						LabelShow.Item(34).Text = "Un-Registered State Supply" 'Registered State Supply/Un-Registered
					End If
				Else
					LabelShow.Item(36).Text = "Inter-State Supply" 'Intra-State Supply/Far-Flung Area/SEZ Supply
					If Label65.Text <> "" Then
						LabelShow.Item(34).Text = "Registered Inter-State Supply" 'Registered State Supply/Un-Registered
					Else
						LabelShow.Item(34).Text = "Un-Registered Inter-State Supply" 'Registered State Supply/Un-Registered
					End If
				End If
			End If
		End With
		' The recordset is closed once the With block has finished.
		If Not rsParty Is Nothing Then rsParty.Close()
	End Sub

	''' <summary>
	''' Runs on every change to the party name, clears the dependent controls when the name is
	''' emptied, and otherwise reloads the matching party's details with the same steps as the
	''' double-click handler.
	''' </summary>
	Private Sub Text41_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text41.TextChanged
		On Error Resume Next
		Dim PartyCodeMast As String
		Dim lsTempQuery As String
		Dim pRows As Integer
		Dim rsParty As Dao.Recordset
		PartyCodeMast = ""
		pRows = 0

		If Text41.Text.Trim = "" Then
			' Command8 is in the tab order only while no party name is entered.
			Command8.TabStop = True
		Else
			Command8.TabStop = False
		End If

		If Text41.Text.Trim = "" Then
			' An empty name resets the party code to "0", so the Val check below stops the lookup.
			Text42.Text = "0"
		End If

		If Text41.Text.Trim = "" Then
			' These are the same controls the lookup fills, so an empty name leaves nothing from
			' the previous party on screen.
			Text2.Text = ""
			txtCommon(4).Text = ""
			txtCommon(5).Text = ""
			Label65.Text = ""
			Label26.Text = ""
			LabelShow.Item(34).Text = ""
			LabelShow.Item(36).Text = ""

			txtAddress1.Text = "" 'Party Address on Short Text
			txtAddress2.Text = "" 'Party Address on Short Text
		End If

		''This is used for validation While party name is not available in party table
		Call Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text41, Text42, "pcode", "pname", "party", G_Con, "")


		lsTempQuery = Text41.Text
		If lsTempQuery = "" Then Exit Sub

		' Returns when the name did not resolve to a code; this happens before the reset below, so
		' the shared sms* variables keep whatever they last held.
		If Val(Text42.Text) = 0 Then Exit Sub

		Dim lPcode As Integer
		lPcode = Val(Text42.Text)

		PartyCodeMast = "select * from party " & _
				"where pcode=" & lPcode & ""
		rsParty = Db.OpenRecordset(PartyCodeMast, RecordsetTypeEnum.dbOpenDynaset)
		With rsParty
			pRows = .RecordCount

			smsPartyName = ""
			smsPartyCode = 0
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

			smsPartyName = Text41.Text
			' CInt is safe to reach here because the check above has already ruled out a zero or
			' non-numeric code.
			smsPartyCode = CInt(Text42.Text)


			If pRows > 0 Then
				If IsDBNull(.Fields("city").Value) = False Then
					Text2.Text = .Fields("city").Value
				Else
					Text2.Text = ""
				End If
				' As in the double-click handler, transport is copied to the other form without a
				' null check.
				pmsFrmCreditObjectControls.Text29.Text = .Fields("transport").Value

				If IsDBNull(.Fields("city").Value) = False Then
					smsPCity = .Fields("city").Value
				Else
					smsPCity = ""
				End If
				If IsDBNull(.Fields("phone1").Value) = False Then
					smsPPhone1 = .Fields("phone1").Value
				Else
					smsPPhone1 = ""
				End If
				If IsDBNull(.Fields("phone2").Value) = False Then
					smsPPhone2 = .Fields("phone2").Value
				Else
					smsPPhone2 = ""
				End If
				If IsDBNull(.Fields("phone3").Value) = False Then
					smsPPhone3 = .Fields("phone3").Value
				Else
					smsPPhone3 = ""
				End If
				If IsDBNull(.Fields("address1").Value) = False Then
					smsPAdd1 = .Fields("address1").Value
				Else
					smsPAdd1 = ""
				End If
				If IsDBNull(.Fields("address2").Value) = False Then
					smsPAdd2 = .Fields("address2").Value
				Else
					smsPAdd2 = ""
				End If
				If IsDBNull(.Fields("address3").Value) = False Then
					smsPAdd3 = .Fields("address3").Value
				Else
					smsPAdd3 = ""
				End If
				If IsDBNull(.Fields("address1").Value) = False Then
					txtAddress1.Text = .Fields("address1").Value
				Else
					txtAddress1.Text = ""
				End If
				If IsDBNull(.Fields("address2").Value) = False Then
					txtAddress2.Text = .Fields("address2").Value
				Else
					txtAddress2.Text = ""
				End If
				If IsDBNull(.Fields("state").Value) = False Then
					smsPState = .Fields("state").Value
				Else
					smsPState = ""
				End If
				If IsDBNull(.Fields("bstno").Value) = False Then
					smsPBSTNo = .Fields("bstno").Value
				Else
					smsPBSTNo = ""
				End If
				If IsDBNull(.Fields("cstno").Value) = False Then
					smsPCSTNo = .Fields("cstno").Value
				Else
					smsPCSTNo = ""
				End If
				If IsDBNull(.Fields("contactperson").Value) = False Then
					smsPContactPerson = .Fields("contactperson").Value
				Else
					smsPContactPerson = ""
				End If
				' fax is read only if the row has that column; when it does not, smsPFax stays at
				' the empty string set by the reset above.
				If FieldExists(rsParty, "fax") = True Then
					If IsDBNull(.Fields("fax").Value) = False Then
						smsPFax = .Fields("fax").Value
					Else
						smsPFax = ""
					End If
				End If
				If IsDBNull(.Fields("email").Value) = False Then
					smsPEmail = .Fields("email").Value
				Else
					smsPEmail = ""
				End If
				If IsDBNull(.Fields("dlno").Value) = False Then
					smsPDLNo = .Fields("dlno").Value
				Else
					smsPDLNo = ""
				End If
				If IsDBNull(.Fields("pincode").Value) = False Then
					smsPPinCode = .Fields("pincode").Value
				Else
					smsPPinCode = ""
				End If

				txtCommon(4).Text = ""
				txtCommon(5).Text = ""

				If IsDBNull(.Fields("State").Value) = False Then
					txtCommon(4).Text = .Fields("State").Value
				Else
					txtCommon(4).Text = ""
				End If

				If IsDBNull(.Fields("StateCode").Value) = False Then
					txtCommon(5).Text = .Fields("StateCode").Value
				Else
					txtCommon(5).Text = ""
				End If

				' Same rule as the double-click handler: a blank or "0" state code unlocks the
				' state name box for manual entry.
				If LTrim(RTrim(txtCommon(5).Text)) = "" Or LTrim(RTrim(txtCommon(5).Text)) = "0" Then
					txtCommon(4).Text = ""
					txtCommon(4).Enabled = True
					txtCommon(4).TabStop = True
					txtCommon(4).BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
				Else
					txtCommon(4).BackColor = System.Drawing.Color.White
					txtCommon(4).Enabled = False
					txtCommon(4).TabStop = False
				End If

				If txtCommon(5).Text = "0" Then txtCommon(5).Text = ""

				Label65.Text = ""
				Label65.Tag = ""

				' The tax caption and Label65 are set the same way as in the double-click handler.
				If GetParameterDataTable("LocalTaxName", False, 0).Trim.Length > 0 Then
					If pmsGSTActive = True Then
						LabelShow.Item(32).Text = "GSTIN"
					Else
						If IsDBNull(GetParameterDataTable("LocalTaxName", False, 0)) = False Then
							LabelShow.Item(32).Text = GetParameterDataTable("LocalTaxName", False, 0).Trim
						Else
							LabelShow.Item(32).Text = ""
						End If
					End If
					If IsDBNull(.Fields("bstno").Value) = False Then
						Label65.Text = .Fields("bstno").Value.ToString.Trim
					Else
						Label65.Text = ""
					End If
					If IsDBNull(.Fields("GSTINTYPE").Value) = False Then
						Label65.Tag = .Fields("GSTINTYPE").Value.ToString.Trim
					Else
						Label65.Tag = 0
					End If
				Else
					If IsDBNull(GetParameterDataTable("LocalTaxName", False, 0)) = False Then
						Label65.Text = GetParameterDataTable("LocalTaxName", False, 0).Trim
					Else
						Label65.Text = ""
					End If

				End If

				' The supply labels use the same intra/inter-state and registered/unregistered
				' choice as the double-click handler, based on the cleaned state code and Label65.
				If Mytable1000.Fields("statecode").Value = txtCommon(5).Text Then
					LabelShow.Item(36).Text = "Intra-State Supply" 'Intra-State Supply/Far-Flung Area/SEZ Supply
					If Label65.Text <> "" Then
						LabelShow.Item(34).Text = "Registered State Supply" 'Registered State Supply/Un-Registered
					Else
						LabelShow.Item(34).Text = "Un-Registered State Supply" 'Registered State Supply/Un-Registered
					End If
				Else
					LabelShow.Item(36).Text = "Inter-State Supply" 'Intra-State Supply/Far-Flung Area/SEZ Supply
					If Label65.Text <> "" Then
						LabelShow.Item(34).Text = "Registered Inter-State Supply" 'Registered State Supply/Un-Registered
					Else
						LabelShow.Item(34).Text = "Un-Registered Inter-State Supply" 'Registered State Supply/Un-Registered
					End If
				End If
			End If
		End With
		' Closes the party recordset opened by this handler.
		If Not rsParty Is Nothing Then rsParty.Close()
	End Sub

End Class
