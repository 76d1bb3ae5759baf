' Handles choosing and showing the party on a TOUT document. aschngparty_tout clears every
' party-dependent field, then fills them from the PartyTableAll row whose pcode matches. From that
' row it also sets the state, tax and supply-type labels. The TextParty event handlers open the
' party list and run keyboard shortcuts for orders, pack challans and balance checks. They also
' control where focus goes when Enter or Escape is pressed. These routines share form-level state
' such as the smsP* values, NewPartyNameFromMasterCalling, PartyChBox, qw and TempCtrl.
Partial Friend Class Form1101
    Inherits System.Windows.Forms.Form
    Public WithEvents txtTime As System.Windows.Forms.MaskedTextBox
    Public WithEvents TextOrd As System.Windows.Forms.TextBox
    Public WithEvents Command5 As System.Windows.Forms.Button
    Public WithEvents Timer1 As System.Windows.Forms.Timer
    Public WithEvents txtMobileNo As System.Windows.Forms.TextBox
    ''' <summary>
    ''' The party code is joined unquoted into the "pcode=" filter, so it is expected to be numeric,
    ''' and only the first matching row is used.
    ''' </summary>
    Private Sub aschngparty_tout(ByVal code As String)
        ' With On Error Resume Next, any failing statement, such as a missing column or a row
        ' lookup on an empty table, is skipped and execution goes on with the next line.
        On Error Resume Next
        Text2.Text = ""
        Text3.Text = ""
        Combo25.Text = ""
        pmsFrmTransferoutObjectControls.Text29.Text = ""
        txtCommon(4).Text = ""
        txtCommon(5).Text = ""
        pmsFrmTransferoutObjectControls.txtDeliveryAddress.Text = ""
        Label65.Text = ""
        Label65.Tag = ""
        Text32.Text = ""
        _Label3_27.Text = ""
        txtMobileNo.Text = ""
        _Label3_13.Text = ""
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
        ' The fields are cleared before this check, so an empty code leaves the form with no party
        ' data at all.
        If code = "" Then Exit Sub
        ' The raw code is kept in AccessibleDescription, separate from the composed display text
        ' built below.
        TextParty.AccessibleDescription = code.ToString()
        Dim dtbparty As New DataTable
        dtbparty = pmsReturnDataFromDatatable(PartyTableAll, "pcode=" & code.ToString, "")
        If dtbparty.Rows.Count > 0 Then
            Dim pary_name As String = String.Empty
            Dim baddr As String = String.Empty
            Dim caddr As String = String.Empty
            pary_name = ""
            baddr = ""
            caddr = ""
            baddr = dtbparty.Rows(0)("Pname").ToString
            ' The display text joins name, city and code with four spaces, for example "ABC
            ' PUNE    12"; the Ctrl+W handler later reads the code back from after the last space.
            pary_name = baddr & "    "
            caddr = dtbparty.Rows(0)("city").ToString
            pary_name = pary_name + caddr
            pary_name = pary_name + "    " + code
            TextParty.Text = pary_name
            ' The smsP* values are copied only when RegistrationNo is not blank; otherwise they
            ' keep the empty values set above.
            If RegistrationNo <> "" Then
                smsPPhone1 = dtbparty.Rows(0)("phone1").ToString
                smsPPhone2 = dtbparty.Rows(0)("phone2").ToString
                smsPPhone3 = dtbparty.Rows(0)("phone3").ToString
                smsPAdd1 = dtbparty.Rows(0)("address1").ToString
                smsPAdd2 = dtbparty.Rows(0)("address2").ToString
                smsPAdd3 = dtbparty.Rows(0)("address3").ToString
                smsPCity = dtbparty.Rows(0)("city").ToString
                smsPState = dtbparty.Rows(0)("statename").ToString
                smsPBSTNo = dtbparty.Rows(0)("bstno").ToString
                smsPCSTNo = dtbparty.Rows(0)("cstno").ToString
                smsPContactPerson = dtbparty.Rows(0)("contactperson").ToString
                smsPFax = dtbparty.Rows(0)("faxno").ToString
                smsPEmail = dtbparty.Rows(0)("email").ToString
                smsPDLNo = dtbparty.Rows(0)("dlno").ToString
                smsPPinCode = dtbparty.Rows(0)("pincode").ToString
            End If
            If Not IsDBNull(dtbparty.Rows(0)("dlno")) Then
                Text2.Text = dtbparty.Rows(0)("dlno").ToString
            Else
                Text2.Text = ""
            End If
            Dim add As String = String.Empty
            ' The address is "address1," followed by city, for example "MG ROAD,PUNE". With only a
            ' city it is "PUNE", and with only address1 it is "MG ROAD,".
            If dtbparty.Rows(0)("address1").ToString.Length > 0 Then
                add = dtbparty.Rows(0)("address1").ToString & ","
            End If
            If dtbparty.Rows(0)("city").ToString.Length > 0 Then
                add += dtbparty.Rows(0)("city").ToString
            End If
            Text3.Text = add
            If Not IsDBNull(dtbparty.Rows(0)("transport").ToString) Then
                pmsFrmTransferoutObjectControls.Text29.Text = dtbparty.Rows(0)("transport").ToString
            Else
                pmsFrmTransferoutObjectControls.Text29.Text = ""
            End If
            ' The bank is filled only when txtBank is blank, so a bank already entered is kept.
            If Trim(pmsFrmTransferoutObjectControls.txtBank.Text) = "" Then
                If Not IsDBNull(dtbparty.Rows(0)("bname").ToString) Then
                    pmsFrmTransferoutObjectControls.txtBank.Text = dtbparty.Rows(0)("bname").ToString
                Else
                    pmsFrmTransferoutObjectControls.txtBank.Text = ""
                End If
            End If
            ' The mobile number changes only when phone1 has text; otherwise it stays cleared.
            If dtbparty.Rows(0)("phone1").ToString.Length > 0 Then
                txtMobileNo.Text = dtbparty.Rows(0)("phone1").ToString
            End If
            Combo25.Text = dtbparty.Rows(0)("billingon").ToString
            ' If the invoice date is blank, the user is prompted and the sub exits. The state,
            ' delivery address, tax label, less and cash/credit fields then stay unfilled, and the
            ' supply labels and sales person lines are skipped.
            With Text6
                If DateFormatDll.Module1.IsMaskDateBlank((Text6)) Then
                    MessageBox.Show("Please Enter The Inv. Date")
                    .Focus()
                    Exit Sub
                Else
                End If
            End With
            txtCommon(4).Text = ""
            txtCommon(5).Text = ""
            txtCommon(4).Text = dtbparty.Rows(0)("statename").ToString
            txtCommon(5).Text = dtbparty.Rows(0)("StateCode").ToString
            ' The state name can be edited only when the state code is blank or "0"; otherwise it
            ' is locked with a white back colour. For example, StateCode "0" leaves the name
            ' editable, and the next line then shows the code as blank.
            If txtCommon(5).Text.Trim = "" Or txtCommon(5).Text.Trim = "0" Then
                txtCommon(4).Enabled = True
                txtCommon(4).TabStop = True
                txtCommon(4).BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
            Else
                txtCommon(4).BackColor = System.Drawing.Color.White
                txtCommon(4).Enabled = False
                txtCommon(4).TabStop = False
            End If
            If txtCommon(5).Text = "0" Then txtCommon(5).Text = ""
            ' When GST is not active, the state name is editable whatever the code is.
            If pmsGSTActive = False Then
                txtCommon(4).Enabled = True
                txtCommon(4).TabStop = True
                txtCommon(4).BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
            End If
            Dim GNO As String
            GNO = String.Empty
            GNO = dtbparty.Rows(0)("bstno").ToString
            pmsFrmTransferoutObjectControls.txtDeliveryAddress.Text = ""
            ' The delivery address is taken from PLACEOFDELIVERY only for a party with an empty
            ' bstno.
            If GNO = "" Then
                pmsFrmTransferoutObjectControls.txtDeliveryAddress.Text = dtbparty.Rows(0)("PLACEOFDELIVERY").ToString
            End If
            Label65.Text = ""
            Label65.Tag = ""
            ' When the LocalTaxName parameter has text, Label3(0) becomes "GSTIN" under GST or
            ' that text otherwise, and Label65 holds the party's bstno with GSTINTYPE in Tag. In
            ' the else branch the trimmed parameter is empty, so Label65 stays blank.
            If GetParameterDataTable("LocalTaxName", False, 0).Trim.Length > 0 Then
                If pmsGSTActive Then
                    Label3(0).Text = "GSTIN"
                Else
                    Label3(0).Text = GetParameterDataTable("LocalTaxName", False, 0).Trim
                End If
                Label65.Text = dtbparty.Rows(0)("bstno").ToString.Trim
                Label65.Tag = dtbparty.Rows(0)("GSTINTYPE").ToString
            Else
                Label65.Text = GetParameterDataTable("LocalTaxName", False, 0).Trim
            End If
            less = 0
            ' Only a positive "less" value is used, rounded to two decimals; for example, 5.456
            ' becomes 5.46. A blank or negative value leaves 0.
            If Val(dtbparty.Rows(0)("less").ToString) > 0 Then
                less = Val(Format(dtbparty.Rows(0)("less"), "########0.00"))
            End If
            Text32.Text = less.ToString.Trim
            ' A defaultcashcredit of 1 selects Cash and 2 selects Credit; any other value leaves
            ' Combo9 as it was.
            If Val(dtbparty.Rows(0)("defaultcashcredit").ToString) = 1 Then
                Combo9.Text = "Cash"
            Else
                If Val(dtbparty.Rows(0)("defaultcashcredit").ToString) = 2 Then
                    Combo9.Text = "Credit"
                End If
            End If
        End If
        ' This runs after the lookup whether or not a row was found.
        ShowDealingPartyMessage(Val(code))
        ' The company state code from Mytable1000 is compared with the party's code, and a
        ' non-blank Label65 counts as registered. For example, both "27" with a bstno gives
        ' "Intra-State Supply" and "Registered State Supply", while "29" without one gives
        ' "Inter-State Supply" and "Un-Registered Inter-State Supply".
        If Mytable1000.Fields("statecode").Value = txtCommon(5).Text Then
            _Label3_27.Text = "Intra-State Supply"
            If Label65.Text <> "" Then
                _Label3_13.Text = "Registered State Supply"
            Else
                _Label3_13.Text = "Un-Registered State Supply"
            End If
        Else
            _Label3_27.Text = "Inter-State Supply"
            If Label65.Text <> "" Then
                _Label3_13.Text = "Registered Inter-State Supply"
            Else
                _Label3_13.Text = "Un-Registered Inter-State Supply"
            End If
        End If
        ' The sales person is looked up as another party whose pcode equals msrno. It is shown as
        ' "name  code" only when the salespersonshow parameter is True and MsrExists is 0.
        If Val(dtbparty.Rows(0)("msrno").ToString) > 0 Then
            If GetParameterDataTable("salespersonshow", False, 0) = True Then
                If MsrExists = 0 Then
                    Dim dtbMsr As New DataTable
                    dtbMsr = pmsReturnDataFromDatatable(PartyTableAll, "PCODE=" & dtbparty.Rows(0)("msrno").ToString, "")
                    If dtbMsr.Rows.Count > 0 Then
                        Combo17.Text = dtbMsr.Rows(0)("pname").ToString & "  " & dtbMsr.Rows(0)("pcode").ToString
                    End If
                    dtbMsr.Dispose()
                    dtbMsr = Nothing
                End If
            End If
        End If
    End Sub
    Private Sub TextParty_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextParty.DoubleClick
        On Error Resume Next
        asLoadPartyListForTOUT()
    End Sub
    ''' <summary>
    ''' On focus, asLockTOUT_Reg is called and the tab stops on series, Text5, date and time are
    ''' turned back on if they were off. A pending name in NewPartyNameFromMasterCalling is applied
    ''' once and then cleared, so a later focus does not apply it again.
    ''' </summary>
    Private Sub TextParty_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextParty.GotFocus
        On Error Resume Next
        TextParty.SelectionStart = 0
        TextParty.SelectAll()
        asLockTOUT_Reg(Me)
        TextParty.SelectAll()
        If cmbSeriesName.TabStop = False Then cmbSeriesName.TabStop = True
        If Text5.TabStop = False Then Text5.TabStop = True
        If Text6.TabStop = False Then Text6.TabStop = True
        If txtTime.TabStop = False Then txtTime.TabStop = True
        If NewPartyNameFromMasterCalling <> "" Then TextParty.Text = NewPartyNameFromMasterCalling
        NewPartyNameFromMasterCalling = ""
        ' PartyChBox is set before the list opens, so the list opens automatically only the first
        ' time the box is focused while empty.
        If PartyChBox = False And TextParty.Text = "" Then
            PartyChBox = True
            asLoadPartyListForTOUT()
        End If
        Dim ClsSmlUtils As pmsCommonNet4.clsSmallUtilities
        ClsSmlUtils = New pmsCommonNet4.clsSmallUtilities
        ' With no party chosen, pending orders and challans are shown for party 0 in FLX1.Item(1),
        ' using the Text6 date.
        If TextParty.Text.Trim = "" Then
            ClsSmlUtils.asShowPendingOrderAndChallan(0, Text6.Text, G_Con.ConnectionString, FLX1.Item(1), "TOUT")
        End If
    End Sub
    Private Sub TextParty_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TextParty.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        On Error Resume Next
        Dim nflg As Integer
        Dim runid As Integer
        Dim pnme As String
        Dim flg As Integer
        Dim J As Integer
        Dim n As String
        Dim bal As Double
        Dim bl As String
        Dim dat As Date
        ' Ctrl+L only sets PartyCre to 1 here; Ctrl+E and Ctrl+D/F11 store the sending control in
        ' TempCtrl before calling their routines.
        If eventArgs.Control And KeyCode = System.Windows.Forms.Keys.L Then PartyCre = 1
        If eventArgs.Control And KeyCode = System.Windows.Forms.Keys.E Then
            TempCtrl = CType(eventSender, System.Windows.Forms.Control)
            PartyLedgerDistribution((Me))
        End If
        If (eventArgs.Control And KeyCode = System.Windows.Forms.Keys.D) Or KeyCode = System.Windows.Forms.Keys.F11 Then
            TempCtrl = CType(eventSender, System.Windows.Forms.Control)
            AgeOutPartyForWhole((Me))
        End If
        ' F3 with a party and Credit mode enables Timer1 and shows Command5.
        If KeyCode = System.Windows.Forms.Keys.F3 Then
            n = TextParty.Text
            If n = "" Then Exit Sub
            runid = Val(Text99.Text)
            nflg = 0
            If Combo9.Text.Trim.ToUpper = "CREDIT" Then
                Timer1.Enabled = True
                Command5.Visible = True
            End If
        End If
        ' F9 takes the party through Cutting(TextParty) and reparses the Text6 date as dd/MM/yyyy.
        ' flg is 1 for Cash and 2 otherwise. Order details fill the grid and text boxes, and the
        ' returned text goes into TextOrd.
        If KeyCode = System.Windows.Forms.Keys.F9 Then
            pms.Mytable3.Index = "party1"
            n = TextParty.Text
            If n = "" Then Exit Sub
            pnme = DateFormatDll.Module1.Cutting(TextParty)
            dat = CDate(Format(CDate(Text6.Text), "dd/MM/yyyy"))
            If Combo9.Text.Trim.ToUpper = "CASH" Then flg = 1 Else flg = 2
            TextOrd.Text = Sk_GetPartyOrderDetail_100710_Grid((Me), pnme, dat, flg, Text20, Text12, Text40, Text4, Text52, Text14, ListGrid, "TOUT", Combo17, 0, Combo25.Text, pmsFrmTaxDetail_TOUT, Nothing)
        End If
        ' F12 loads pack challans with the same party, date and flg values as F9, and Exit Sub
        ' ends the handler afterwards.
        If KeyCode = System.Windows.Forms.Keys.F12 Then
            pms.Mytable3.Index = "party1"
            n = TextParty.Text
            If n = "" Then Exit Sub
            pnme = DateFormatDll.Module1.Cutting(TextParty)
            dat = CDate(Format(CDate(Text6.Text), "dd/MM/yyyy"))
            If Combo9.Text.Trim.ToUpper = "CASH" Then flg = 1 Else flg = 2
            Dim Pstempitem As String
            Pstempitem = String.Empty
            ' With pmsIxvalinEnt, a different challan routine is used. Its returned text, when
            ' not blank, also fills the document details.
            If pmsIxvalinEnt = True Then
                Pstempitem = P_GetPartyPackDetail_210511_Grid_Dorritec((Me), pnme, dat, flg, Text20, Text12, Text40, Text4, Text52, Text14, ListGrid, ConvGrid, Text5, "TOUT", 0)
            Else
                Pstempitem = P_GetPartyPackDetail_210511_Grid((Me), pnme, dat, flg, Text20, Text12, Text40, Text4, Text52, Text14, ListGrid, ConvGrid, Text5, "TOUT", 0, Nothing)
            End If
            ' Only a non-blank result from the pmsIxvalinEnt routine is passed on to fill the
            ' document details.
            If pmsIxvalinEnt = True Then
                If Pstempitem.Trim <> "" Then
                    With pmsFrmTransferoutObjectControls
                        PmsFillDocumentInfoFromPackChallan(pmsFrmTransferoutObjectControls, Pstempitem)
                    End With
                End If
            End If
            Exit Sub
        End If
        If eventArgs.Control And KeyCode = System.Windows.Forms.Keys.W Then
            _Label3_7.Visible = True
            _Label3_6.Visible = True
            n = TextParty.Text
            If n = "" Then Exit Sub
            ' The code is read from after the last space. "ABC    PUNE    12" (length 17) has its
            ' last space at 15, giving runid 12. With no space, j ends at 0, Val of the whole text
            ' is usually 0, and the message is shown.
            L = Len(n)
            For j = L To 1 Step -1
                If Mid(n, j, 1) = " " Then Exit For
            Next
            runid = Val(Mid(n, j + 1, n.Length))
            If runid = 0 Then
                MsgBox("Sorry! Party Name is required.", MsgBoxStyle.Information, "Invalid Party Name")
                Exit Sub
            End If
            ' The invoice date plus one day is passed to ReturnBalance.
            dat = CDate(Format(CDate(Text6.Text), "dd/MM/yyyy"))
            dat = DateAdd(Microsoft.VisualBasic.DateInterval.Day, 1, dat)
            bal = ReturnBalance(runid, dat, 1, 1, Nothing, Nothing)
            ' A positive balance is shown as Dr; zero or negative is shown as Cr with the sign
            ' removed, for example -250 becomes "250.00 Cr.".
            If bal > 0 Then
                bl = Format(bal, "########0.00") + " Dr."
            ElseIf bal <= 0 Then
                bl = Format(bal * -1, "########0.00") + " Cr."
            End If
            _Label3_6.Text = "Cur.Bal:"
            _Label3_7.Text = ""
            Dim rs As Microsoft.Office.Interop.Access.Dao.Recordset
            Dim STRING1 As String
            ' The credit limit is read through a DAO query on party. A balance of 1200 against a
            ' limit of 1000 shows "1200.00 Dr.  LIMIT EXCEED" in red; otherwise the balance is
            ' shown in cyan.
            STRING1 = "select party.creditlimit from party where pcode =" & runid
            rs = pms.Db.OpenRecordset(STRING1, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            If bal > rs.Fields("creditlimit").Value Then
                _Label3_7.BackColor = System.Drawing.Color.Red
                _Label3_7.Text = bl + "  LIMIT EXCEED"
            Else
                _Label3_7.BackColor = System.Drawing.Color.Cyan
                _Label3_7.Text = bl
            End If
            rs.Close()
        End If
        If eventArgs.Alt And KeyCode = System.Windows.Forms.Keys.C Then
        End If
    End Sub
    Private Sub TextParty_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TextParty.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        On Error Resume Next
        ' KeyValidateSpecialChar may replace the key. Letters a to z (97 to 122) are then shifted
        ' by 32 to upper case, while KeyAscii keeps its pre-shift value for the Enter and Escape
        ' checks.
        KeyAscii = KeyValidateSpecialChar(KeyAscii)
        eventArgs.KeyChar = ChrW(KeyAscii)
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar) - 32)
        End If
        ' Enter on an empty box opens the party list; otherwise it is passed to KeyF with the
        ' caret at the start.
        If KeyAscii = 13 Then
            If TextParty.Text = "" Then
                asLoadPartyListForTOUT()
            Else
                TextParty.SelectionStart = 0
                DateFormatDll.Module1.KeyF(eventArgs)
            End If
        End If
        ' Escape on non-numeric text must pass asCheckDLNOForTOUT, or focus stays here. A set qw
        ' flag is cleared and stops navigation once. Otherwise focus goes to TextPrd in Accept
        ' mode, or to ListGrid.
        If KeyAscii = 27 Then
            If Not IsNumeric(TextParty.Text) Then
                If Not asCheckDLNOForTOUT() Then
                    TextParty.Focus()
                    Exit Sub
                End If
            End If
            If qw = True Then
                qw = False
            Else
                If Command2.Text = "&Accept" Then TextPrd.Focus() Else ListGrid.BringToFront() : ListGrid.Focus()
                System.Windows.Forms.Application.DoEvents()
            End If
            Exit Sub
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
        ' A key that validation turned into 0 is marked handled, so nothing is inserted.
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub
End Class
