' Handles entry events on a sales-invoice form: confirming or adjusting the typed sale rate,
' saving label texts into the parameter2 table, checking batch expiry dates, filling party details
' from a mobile number, and picking a sale plan. Most handlers start with On Error Resume Next, so
' a failing step is skipped and the rest still runs. The rate handlers share state through
' Text8.Tag, which holds the accepted rate, and txtCommon(2), which holds the original rate with
' its Tag as a flag. The mobile-number handlers fill the party fields and then hand the party code
' to aschngparty or runPartyChangeBackgroundWorker and asShowPartyDetail.
Option Strict Off
Option Explicit On

Imports ADODB
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Access
Imports DateFormatDll.Module1
Imports DateFormatDll.Form2

Imports System.Math
Imports System.Resources
Imports System.Drawing.ContentAlignment
Imports System.Drawing.Printing
Imports Microsoft.VisualBasic.Compatibility

Partial Friend Class Form3
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Patient detail control, shown when the mobile number field gets focus in sector 5 or when
    ''' the retail bill series is used.
    ''' </summary>
    Public WithEvents PmsUCPatient1 As pmsUCPatientDetail

    Private Sub txtDoInclusiveDiscount_Leave(sender As Object, e As EventArgs) Handles txtDoInclusiveDiscount.Leave
        On Error Resume Next
        Dim rate, Disc As Double, BatchNo, UnitCode, MsgString As String
        Dim BRate As Double
        Dim Myrs As New ADODB.Recordset
        If Text8.ReadOnly = True Then Exit Sub
        '**** Original ****
        If Val(txtCommon(2).Tag) = 1 Then
            If Val(Text8.Text) <> Val(txtCommon(2).Text) Then
                MsgString = "Original Sale Rate is : " & txtCommon(2).Text & "." & Chr(13) & "Do you want to use New/Current/Changed/Entered Rate: " & Text8.Text & "  ?"
                If MsgBox(MsgString, MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Change Invoice Rate") = MsgBoxResult.Yes Then
                    txtCommon(2).Text = Text8.Text
                    Text8.Tag = Text8.Text
                End If
            End If
        Else
            txtCommon(2).Text = Text8.Text
            Text8.Tag = Text8.Text
        End If
        '*******
        UnitCode = Combo10.Text
        If UnitCode = "" Then
            MsgBox("First Select The Tax Plan")
            Exit Sub
        End If
        BatchNo = TextPrd.Text
        If BatchNo = "" Then
            MsgBox("First Select The Product")
            Exit Sub
        End If
        ' Text8.Tag is the last accepted rate and wins over the visible text. If the user answered
        ' No above, the earlier accepted rate is used, not the newly typed one.
        If Val(Text8.Tag) > 0 Then
            rate = Val(Text8.Tag)
        Else
            rate = Val(Text8.Text)
        End If
        txtCommon(2).Tag = 1 '**** Original ****
        Disc = Val(Text43.Text)
        If rate > 0 Then
            BRate = rate
            ' ******TO Remove DISCOUNT
            Dim Decimalbool As Short
            Dim MyTmpTable As DataRow()
            Dim L As Short

            ' The adjustment runs only when a parameter row SHOWINCAFTERDISCOUNT has FIELDVALUE1 =
            ' 1. With no such row, Decimalbool stays 0 and Text8 is left alone.
            MyTmpTable = GetParameter2DataTable("fieldname1='SHOWINCAFTERDISCOUNT' AND FIELDVALUE1=1", False, 0, False)
            L = 0
            L = MyTmpTable.Length
            Decimalbool = 0
            If L > 0 Then
                Decimalbool = MyTmpTable(0)("fieldvalue1")
            End If

            If Decimalbool = 1 Then
                ' Text8 is replaced by the value Sk_RateWithoutTax_250310_InclusiveAfterDiscount
                ' returns from the accepted rate, the tax plan, the discount in Text43 and the
                ' value in this box. Text8.Tag keeps the rate it was given.
                BRate = Sk_RateWithoutTax_250310_InclusiveAfterDiscount(BRate, UnitCode, Disc, Val(txtDoInclusiveDiscount.Text)) '**** This is For Exclusive Rate
                Text8.Text = pms.DecimalUpto24Num(BRate)
            End If
        End If
    End Sub

    Private Sub txtEditText_Enter(sender As Object, e As EventArgs) Handles txtEditText.Enter
        On Error Resume Next
        txtEditText.SelectAll()
    End Sub

    Private Sub txtEditText_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtEditText.KeyPress
        On Error Resume Next
        Dim LebelBoxVal As String
        Dim LebelBoxValT As String
        Dim Mr As MsgBoxResult
        Dim MsgString As String
        Dim MsgTitle As MsgBoxStyle
        Dim Myrs As New ADODB.Recordset
        Dim rc As Short
        Dim valdi As Integer

        Dim FieldNameStr As String = String.Empty
        rc = 0
        ' Only Enter (code 13) saves. The label must map to a distribution field name, and an
        ' empty name means nothing is saved.
        If Asc(e.KeyChar) = 13 Then
            FieldNameStr = GetDistributionFieldNameFromLegacyLabel()
            If FieldNameStr <> String.Empty Then
                MsgTitle = MsgBoxStyle.Question + MsgBoxStyle.YesNo
                LebelBoxValT = GetDistributionDocumentValue(FieldNameStr).Trim
                MsgString = Space(4) & Mid(LebelBoxValT, 1, Len(LebelBoxValT)) & " !!! " & Chr(13) & "Update the " & GetDistributionFieldPrompt(FieldNameStr)
                Mr = MsgBox(MsgString, MsgTitle)
                If Mr = MsgBoxResult.Yes Then
                    LebelBoxVal = txtEditText.Text
                    ' A static cursor gives a real RecordCount, which decides between updating the
                    ' existing row and adding a new one for this field name.
                    Myrs.Open("select * from parameter2 where FieldName1='" & FieldNameStr & "' And FiledUsedName='Distribution'", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                    rc = Myrs.RecordCount
                    If rc > 0 Then
                        valdi = 1
                        ' An existing row is marked active with FieldValue1 = 1, gets the typed
                        ' text in FiledValue2, and the shown document value is refreshed from that
                        ' field.
                        Myrs.Fields("FieldValue1").Value = Val(valdi)
                        Myrs.Fields("FiledValue2").Value = LebelBoxVal
                        SetDistributionDocumentValue(FieldNameStr, Myrs.Fields("FiledValue2").Value)
                        Myrs.Update()
                    Else
                        ' A new row records only the two key columns; the typed text goes straight
                        ' to the document value.
                        Myrs.AddNew()
                        Myrs.Fields("FiledUsedName").Value = "Distribution"
                        Myrs.Fields("FieldName1").Value = FieldNameStr
                        SetDistributionDocumentValue(FieldNameStr, txtEditText.Text)
                        Myrs.Update()
                    End If
                    Myrs.Close()
                End If
            End If
        End If

    End Sub

    Private Sub txtEditText_Leave(sender As Object, e As EventArgs) Handles txtEditText.Leave
        On Error Resume Next
        ' Hiding the editor when it loses focus makes it act as a pop-up for a single edit.
        txtEditText.Visible = False
    End Sub

    Private Sub txtMaskBox_KeyPress(eventSender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtMaskBox.KeyPress
        On Error Resume Next
        Dim Index As Short = txtMaskBox.GetIndex(eventSender)
        ' Only the first mask box, the expiry date, passes keys on to KeyF.
        If Index = 0 Then KeyF(e)
    End Sub

    Private Sub txtMaskBox_Validating(eventSender As Object, eventArgs As System.ComponentModel.CancelEventArgs) Handles txtMaskBox.Validating
        On Error Resume Next
        Dim cancel As Boolean = eventArgs.Cancel
        Dim Index As Short = txtMaskBox.GetIndex(eventSender)
        ' Validation is skipped while the form closes, so a bad date cannot block closing.
        If isFormClosing Then
            eventArgs.Cancel = False
            Exit Sub
        End If
        If Index = 0 Then
            If Not IsDate(txtMaskBox(0).Text) Then
                ' A text that is not a date keeps focus unless IsMaskDateBlankExp accepts it.
                If IsMaskDateBlankExp(txtMaskBox(Index), False) = False Then
                    cancel = True
                    txtMaskBox(Index).Focus()
                End If
            Else
                Call Sk_ValidMSKDateMMYY(txtMaskBox(Index))
                ' The fixed-width yyyyMM strings compare in date order. Example: expiry 03/2024
                ' gives "202403", which is at or below a current "202405", so the batch counts as
                ' expired and focus is held. A batch expiring this month is also held.
                If Microsoft.VisualBasic.Strings.Format(CDate(txtMaskBox(0).Text), "yyyyMM") <= Microsoft.VisualBasic.Strings.Format(Now, "yyyyMM") Then
                    MsgBox("!!! Warning !!!!" & Chr(13) & " Expired Goods ")
                    cancel = True
                    Me.ActiveControl.Focus()
                ElseIf CDate(txtMaskBox(0).Text) < Date.FromOADate(Today.ToOADate + 90) Then
                    MsgBox("!!! Warning !!!!" & Chr(13) & " Near Expiry Batch")
                End If
            End If
        End If

        ' The local cancel value was copied from eventArgs at the start and is written back only
        ' here, so every path above ends with one assignment.
        eventArgs.Cancel = cancel
    End Sub

    Private Sub txtMobileNo_Enter(sender As Object, e As EventArgs) Handles txtMobileNo.Enter

        On Error Resume Next
        txtMobileNo.SelectAll()
        txtMobileNo.BackColor = Color.Lime
        ' The patient panel is needed only for sector 5 or when the retail bill series is in use.
        If sectorId = 5 Or useBillSeriesForRetail = True Then
            PmsUCPatient1.Visible = True
        End If
    End Sub
    Private Sub txtMobileNo_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtMobileNo.KeyDown
        On Error Resume Next

        If eventArgs.KeyCode = System.Windows.Forms.Keys.PageDown Then
            TextPrd.Focus()
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then Keyb(eventArgs)
        ' Ctrl+E fills the whole invoice header from the latest sale for this number and stops, so
        ' the Ctrl+D lookup below does not also run.
        If eventArgs.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.E Then
            If txtMobileNo.Text.Trim = "" Then Exit Sub
            LoadLatestSaleDetailsByMobileForCtrlE(txtMobileNo.Text.Trim)

            Exit Sub
        End If
        ' The Tag is cleared on every other key. It is set to "1" again only when the party is
        ' found through a past sale.
        txtMobileNo.Tag = ""
        Dim barNamebak As String
        Dim mr As ADODB.Recordset = New ADODB.Recordset
        Dim sq As Object
        If (eventArgs.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.D) Or eventArgs.KeyCode = System.Windows.Forms.Keys.F11 Then
            If txtMobileNo.Text.Trim = "" Then Exit Sub
            barNamebak = txtMobileNo.Text
            ' The first part gives the party whose PHONE1 matches, and the second gives the last
            ' PCODE from sales with that phone. The TP column tells the loop which source each row
            ' came from.
            sq = "SELECT TOP 1 'PARTY' AS TP, PCODE FROM PARTY WHERE PHONE1='" & txtMobileNo.Text.Replace("'", "''") & "'UNION " &
            " SELECT 'SALE' AS TP, LAST(PCODE) FROM SALE WHERE PHONE1='" & txtMobileNo.Text.Replace("'", "''") & "'"
            Dim mPcodeParty As Integer = 0
            Dim mPcodeSale As Integer = 0
            mr.Open(sq, pms.G_Con, 3, -1)

            ' UNION gives no set order, so the loop checks each row's type. A SALE row ends the
            ' loop at once, so a sale match wins over a party match.
            Do While Not mr.EOF
                If mr.Fields("tp").Value = "PARTY" Then
                    mPcodeParty = mr.Fields("PCODE").Value
                End If
                If mr.Fields("tp").Value = "SALE" Then
                    mPcodeSale = mr.Fields("PCODE").Value
                    Exit Do
                End If
                mr.MoveNext()

            Loop

            mr.Close()
            ' Sale match: the party is changed, the Tag is set to "1" and the background party
            ' change runs. Party-only match: only aschngparty is called. Either way, party details
            ' are shown.
            If (mPcodeSale + mPcodeParty) > 0 Then
                If mPcodeSale > 0 Then
                    txtMobileNo.Tag = "1"
                    aschngparty(mPcodeSale)
                    runPartyChangeBackgroundWorker(mPcodeSale)
                Else
                    If mPcodeParty > 0 Then aschngparty(mPcodeParty)
                End If
                asShowPartyDetail()
            End If
            ' The typed number is written back because the party change can overwrite this text
            ' box.
            txtMobileNo.Text = barNamebak
        End If
    End Sub

    Private Sub LoadLatestSaleDetailsByMobileForCtrlE(ByVal mobileNo As String)
        On Error Resume Next
        If mobileNo.Trim = "" Then Exit Sub
        Dim myDt As DataTable
        Dim sql As String
        ' Sorting by date, then time, then invoice number, all descending, makes TOP 1 the latest
        ' sale. With GST active the state name comes from statemaster by state code; otherwise
        ' party.state is used.
        sql = "SELECT TOP 1 sale.pcode, sale.phone1, sale.address1, sale.address2, sale.billingon, sale.invoicetype, party.pname, party.city, party.statecode, party.bstno, party.gstintype, party.less, " &
            IIf(pmsGSTActive, "statemaster.statename", "party.state") & " as statename " &
            "FROM (sale LEFT JOIN party ON sale.pcode = party.pcode) " &
            IIf(pmsGSTActive, "LEFT JOIN statemaster ON party.statecode = statemaster.statecode ", "") &
            "WHERE sale.phone1='" & mobileNo.Replace("'", "''") & "' " &
            "ORDER BY sale.invdate DESC, sale.invtime DESC, sale.invno DESC"
        myDt = pmsFillDataTable(sql, G_Con.ConnectionString)
        If myDt Is Nothing OrElse myDt.Rows.Count = 0 Then Exit Sub

        Dim pcodeById As Long = Val(myDt.Rows(0)("pcode").ToString)
        ' A sale with no positive party code is ignored. Otherwise the row is applied first, then
        ' the background party change, then the detail display.
        If pcodeById <= 0 Then Exit Sub
        ApplyLatestSaleDetailsByMobileCtrlE(myDt.Rows(0), mobileNo)
        runPartyChangeBackgroundWorker(pcodeById)
        asShowPartyDetail()
    End Sub

    Private Sub ApplyLatestSaleDetailsByMobileCtrlE(ByVal dr As DataRow, ByVal mobileNo As String)
        On Error Resume Next
        Dim myId As String
        Dim myName As String
        Dim myCity As String
        myId = dr("pcode").ToString.Trim
        myName = dr("pname").ToString.Trim
        myCity = dr("city").ToString.Trim

        txtMobileNo.Tag = ""
        txtPcode.Text = myId
        TextParty.Tag = myId
        TextParty.AccessibleDescription = myId
        ' The display text is name, city and code, joined by four spaces each; the code is also
        ' kept in Tag and AccessibleDescription.
        TextParty.Text = myName + Space(4) + myCity + Space(4) + myId

        Text2.Text = dr("address1").ToString
        Text3.Text = dr("address2").ToString
        Combo25.Text = dr("billingon").ToString

        ' The phone stored on the sale is preferred, and the searched number is the fallback.
        If dr("phone1").ToString.Trim <> "" Then
            txtMobileNo.Text = dr("phone1").ToString.Trim
        Else
            txtMobileNo.Text = mobileNo
        End If

        txtCommon(4).Text = dr("statename").ToString.Trim
        txtCommon(5).Text = dr("statecode").ToString.Trim
        ' A state code of "0" counts as none. With no state code, the state name field is unlocked
        ' and highlighted for entry; otherwise it is locked.
        If txtCommon(5).Text = "0" Then txtCommon(5).Text = ""
        If LTrim(RTrim(txtCommon(5).Text)) = "" Then
            txtCommon(4).Enabled = True
            txtCommon(4).TabStop = True
            txtCommon(4).BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
        Else
            txtCommon(4).BackColor = System.Drawing.Color.White
            txtCommon(4).Enabled = False
            txtCommon(4).TabStop = False
        End If

        Label65.Text = ""
        Label65.Tag = ""
        ' When a local tax name is set, Label65 holds the party's registration number and its Tag
        ' the GSTIN type. Otherwise Label65 just shows the empty tax name.
        If Mytable328.Fields("LocalTaxName").Value.ToString.Trim.Length > 0 Then
            If pmsGSTActive = True Then
                LabelShow(32).Text = "GSTIN"
            Else
                LabelShow(32).Text = Mytable328.Fields("LocalTaxName").Value.ToString.Trim
            End If

            Label65.Text = dr("bstno").ToString.Trim
            Label65.Tag = dr("gstintype").ToString.Trim
        Else
            Label65.Text = Mytable328.Fields("LocalTaxName").Value.ToString.Trim
        End If

        Dim myLess As Double = 0
        If Val(dr("less").ToString) > 0 Then
            ' The party's less value is rounded to two places through Format, e.g. 7.456 becomes
            ' 7.46. Zero or negative values give 0.
            myLess = Val(Microsoft.VisualBasic.Strings.Format(dr("less"), "########0.00"))
        End If
        Text32.Text = myLess.ToString.Trim

        ' Invoice type 1 selects Cash and 2 selects Credit; any other value leaves Combo9 as it
        ' was.
        If Val(dr("invoicetype").ToString) = 1 Then
            Combo9.Text = "Cash"
        ElseIf Val(dr("invoicetype").ToString) = 2 Then
            Combo9.Text = "Credit"
        End If

        ' The company state code from Mytable1000 is compared with the party's. Equal means
        ' intra-state, and a non-empty Label65 marks the supply as registered.
        If Mytable1000.Fields("statecode").Value = txtCommon(5).Text Then
            LabelShow(36).Text = "Intra-State Supply"
            If Label65.Text <> "" Then
                LabelShow(34).Text = "Registered State Supply"
            Else
                LabelShow(34).Text = "Un-Registered State Supply"
            End If
        Else
            LabelShow(36).Text = "Inter-State Supply"
            If Label65.Text <> "" Then
                LabelShow(34).Text = "Registered Inter-State Supply"
            Else
                LabelShow(34).Text = "Un-Registered Inter-State Supply"
            End If
        End If
    End Sub
    Private Sub txtMobileNo_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtMobileNo.KeyPress
        On Error Resume Next

        ' KeyValidateSpecialChar filters the key first; then a–z become capitals by subtracting
        ' 32, e.g. 'a' (97) becomes 'A' (65).
        eventArgs.KeyChar = ChrW(KeyValidateSpecialChar(Asc(eventArgs.KeyChar)))
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar) - 32)
        End If
        If Asc(eventArgs.KeyChar) = 13 Then
            KeyF(eventArgs)
        End If

    End Sub

    Private Sub txtRatelabel_KeyPress(eventSender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtRatelabel.KeyPress
        On Error Resume Next
        Dim Index As Short = txtRatelabel.GetIndex(eventSender)
        Dim LebelBoxVal As String
        Dim LebelBoxValT As String
        Dim Mr As MsgBoxResult
        Dim MsgString As String
        Dim MsgTitle As MsgBoxStyle
        Dim Myrs As New ADODB.Recordset
        Dim Myrs1 As New ADODB.Recordset
        Dim rc As Short
        Dim valdi As Integer
        rc = 0
        ' Only the first rate label can be edited. On Enter and a Yes answer, the text is saved in
        ' the SALERATE row of parameter2.
        If Index = 0 Then
            txtRatelabel(0).ReadOnly = False
            System.Windows.Forms.Application.DoEvents()
            If Asc(e.KeyChar) = 13 Then
                If txtRatelabel(0).ReadOnly = True Then Exit Sub
                MsgTitle = MsgBoxStyle.Question + MsgBoxStyle.YesNo
                LebelBoxValT = txtRatelabel(0).Text.Trim
                MsgString = Space(4) & Mid(LebelBoxValT, 1, Len(LebelBoxValT)) & " !!! " & Chr(13) & "Update the Rate."
                Mr = MsgBox(MsgString, MsgTitle)
                If Mr = MsgBoxResult.Yes Then
                    LebelBoxVal = txtRatelabel(0).Text
                    Myrs1.Open("select * from parameter2 where FieldName1='SALERATE' And FiledUsedName='Distribution'", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                    rc = Myrs1.RecordCount
                    ' The same update-or-add pattern as the distribution labels. An existing row
                    ' gets FieldValue1 = 1 and the text; a new row gets only its keys.
                    If rc > 0 Then
                        valdi = 1
                        Myrs1.Fields("FieldValue1").Value = Val(valdi)
                        Myrs1.Fields("FiledValue2").Value = LebelBoxVal
                        txtRatelabel(0).Text = Myrs1.Fields("FiledValue2").Value
                        Myrs1.Update()
                    Else
                        Myrs1.AddNew()
                        Myrs1.Fields("FiledUsedName").Value = "Distribution"
                        Myrs1.Fields("FieldName1").Value = "SALERATE"
                        Myrs1.Update()
                    End If
                    Myrs1.Close()
                    ' After saving, the label is locked again and skipped by Tab, and entry moves
                    ' on to the rate box.
                    txtRatelabel(0).ReadOnly = True
                    txtRatelabel(0).TabStop = False
                    Text8.Focus()
                End If
            End If
        End If
    End Sub

    Private Sub txtRatelabel_Leave(eventSender As Object, e As EventArgs) Handles txtRatelabel.Leave
        On Error Resume Next
        Dim Index As Short = txtRatelabel.GetIndex(eventSender)

        If Index = 0 Then
            ' Leaving restores the locked look: read-only, tinted background and no tab stop.
            txtRatelabel(0).ReadOnly = True
            txtRatelabel(0).BackColor = System.Drawing.ColorTranslator.FromOle(&HC0E0FF)
            txtRatelabel(0).TabStop = False
        End If
    End Sub

    Private Sub txtRefundAmount_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtRefundAmount.KeyPress
        On Error Resume Next
        ' The key is filtered first and then always passed to KeyF, whatever it is.
        eventArgs.KeyChar = ChrW(KeyValidateSpecialChar(Asc(eventArgs.KeyChar)))
        KeyF(eventArgs)
    End Sub

    Private Sub txtSalePlan_DoubleClick(sender As Object, e As System.EventArgs) Handles txtSalePlan.DoubleClick
        On Error Resume Next
        Dim strSql As String
        strSql = "Select Distinct [name] As PPlan From SALEplan Order by [name]"
        ' Opens a picker listing distinct sale plan names in order, with Combo18 as the list
        ' source.
        Call Sk_Selectionwindow(txtSalePlan, strSql, "SALE PLAN", pms.G_Con, Combo18, 1)
    End Sub

    Private Sub txtSalePlan_Enter(sender As Object, e As System.EventArgs) Handles txtSalePlan.Enter
        On Error Resume Next
        Dim strSql As String
        Dim r As Microsoft.Office.Interop.Access.Dao.Recordset
        txtSalePlan.SelectAll()
        txtSalePlan.ReadOnly = False
        ' The plan is locked only when the text matches an existing plan and the product grid
        ' already has rows. An unknown or empty plan stays editable.
        If Not txtSalePlan.Text = "" Then
            strSql = "Select Distinct [name] As PPlan From SALEplan where [name] ='" & txtSalePlan.Text.Trim.Replace("'", "''") & "'"
            r = Db.OpenRecordset(strSql, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            Dim c As Short = r.RecordCount
            r.Close()
            If c > 0 Then
                If ListGrid.Rows > 0 Then
                    MsgBox("Sale Plan can not change untill at least one Item exist in Product list.")
                    txtSalePlan.ReadOnly = True
                    Exit Sub
                End If
            End If
        End If
    End Sub

    Private Sub txtSalePlan_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtSalePlan.KeyPress
        On Error Resume Next
        Dim strSql As String
        ' Lowercase letters are converted to capitals so plan names match the stored names.
        If Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122 Then
            e.KeyChar = Chr(Asc(UCase(e.KeyChar)))
        End If
        If Asc(e.KeyChar) = 13 Then
            ' On Enter, a name not found in saleplan opens the picker again. A valid name moves on
            ' through KeyF.
            If Not SK_StrvalidateSingle(txtSalePlan, "name", "saleplan", pms.G_Con, 0, "name", Nothing) Then
                strSql = "Select Distinct [name] As PPlan From SALEplan Order by [name]"
                Call Sk_Selectionwindow(txtSalePlan, strSql, "SALE PLAN", pms.G_Con, Combo18, 1)
            Else
                KeyF(e)
            End If
        End If
    End Sub
End Class
