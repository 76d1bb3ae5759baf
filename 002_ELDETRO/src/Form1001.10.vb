' Handlers on an order-entry form that resolve a typed product, fill its pack, rate, case count,
' tax and a name/company/group line, and build an order SMS from form and party data. In WinForms,
' Leave fires before Validating, so txtPrdName_Leave reads txtpno as it stands before
' txtPrdName_Validating sets it from the product box's AccessibleDescription. asPartyDetails and
' asPrepairSMSForOrderOut share the module-level sms* variables: party fields must be loaded by
' asPartyDetails before the send. WndProc turns off auto-validation on close, so a cancelled
' Validating cannot keep the window open.
Imports System.ComponentModel
Imports Microsoft.VisualBasic.Compatibility
Imports System.Data.OleDb
Imports ADODB
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports DateFormatDll

Partial Friend Class Form1001
    Inherits System.Windows.Forms.Form

#Region " SMS Prepare Data"

#End Region

    ''' <summary>
    ''' Fills product details after focus leaves the name box. Because of On Error Resume Next, a
    ''' statement that throws, such as trimming a null column, is skipped and the remaining fields
    ''' are still filled.
    ''' </summary>
    Sub txtPrdName_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtPrdName.Leave
        Dim pname As String
        Dim pack As String
        Dim varTable As String
        Dim strReadDataBaseTable As String
        Dim varCompname As String
        Dim varPname As String
        On Error Resume Next

        ' These resets run before the early exits, so even a blank or unnumbered entry clears
        ' Check8 and recolours the box.
        Check8.CheckState = System.Windows.Forms.CheckState.Unchecked
        txtPrdName.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)

        Dim Cancel As Boolean
        Dim RSssssHsn As ADODB.Recordset = New ADODB.Recordset
        Dim strsssssHsn, asHsnNo As String
        strsssssHsn = String.Empty

        ' Val returns 0 for empty or non-numeric text such as "" or "abc", so those cases stop
        ' before any lookup.
        If Val(txtpno.Text) = 0 Then Exit Sub
        If txtPrdName.Text.Trim = "" Then Exit Sub
        ' The tax combo is loaded only when visible. The static cursor gives a real RecordCount;
        ' with no matching row the combo text is cleared.
        If CmbTax.Visible = True Then

            strsssssHsn = "select PURCHASETAX from product where pno1=" & Val(txtpno.Text)
            RSssssHsn.Open(strsssssHsn, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified, -1)
            If RSssssHsn.RecordCount > 0 Then
                CmbTax.Text = RSssssHsn.Fields("PURCHASETAX").Value
            Else
                CmbTax.Text = ""
            End If

        End If
        ' Seek uses the current index, so "product1" must be set first; it is sought by product
        ' number here.
        Mytable8.Index = "product1"
        Dim pno As Integer
        pno = Val(txtpno.Text)


        If pno = 0 Then Exit Sub
        Mytable8.Seek("=", pno)
        If Mytable8.NoMatch = True Then
            MsgBox("Product Not Found")
            Cancel = True
        Else

            ' Pack values "10" and "15" give "10 x 15".
            Text15.Text = Mytable8.Fields("pack1").Value.ToString.Trim & " x " & Mytable8.Fields("pack2").Value.ToString.Trim

            Text6.Text = DecimalUpto24Num(RateCalculation(Combo3.Text, pno, Me))
            Text9.Text = Mytable8.Fields("noofcase").Value.ToString.Trim


            Dim LineFromProduct As String

            LineFromProduct = String.Empty
            LineFromProduct = ""

            ' When the NonPharma parameter is above 0, the label shows only the company name.
            ' Otherwise it reads "name + company + group", for example "ABC + XYZ + TAB", or "ABC
            ' + TAB" when the company is not found.
            If GetParameterDataTable("NonPharma", False, 0) > 0 Then
                ' Mytable3 is sought with whatever index it already has; this method does not set
                ' one.
                Mytable3.Seek("=", Mytable8.Fields("company").Value)
                If Mytable3.NoMatch = False Then
                    Label51.Text = "Company"
                    LineFromProduct = Mytable3.Fields("pname").Value.ToString.Trim
                Else
                    LineFromProduct = ""
                End If

            Else

                Label51.Text = "P. Name"

                'IF FIELD IS NULL THEN
                If IsDBNull(Mytable8.Fields("pname").Value) = True Then

                    LineFromProduct = ""
                Else
                    LineFromProduct = Mytable8.Fields("pname").Value.ToString.Trim
                End If

                Mytable3.Seek("=", Mytable8.Fields("company").Value)
                If Mytable3.NoMatch = False Then
                    LineFromProduct = LineFromProduct & " + " & LTrim(RTrim(Mytable3.Fields("pname").Value))
                End If
                ' A null groupname makes this line throw, and under Resume Next the label then
                ' keeps the text without the group.
                LineFromProduct = LineFromProduct & " + " & LTrim(RTrim(Mytable8.Fields("groupname").Value))

            End If

            Label52.Text = LineFromProduct
        End If

        ' This sits outside the found/not-found branch, so the order list is refreshed even after
        ' "Product Not Found".
        If Frame6.Visible = False Then
            OrderFlashList(txtpno.Text, Me)
        End If

    End Sub

    ''' <summary>
    ''' Resolves the typed name to a product number; setting Cancel keeps focus in the box until a
    ''' valid product is chosen.
    ''' </summary>
    Sub txtPrdName_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtPrdName.Validating
        Dim PNo As Integer
        Dim cFindLike As String
        Dim MFound As Object
        On Error Resume Next


        ' The find call runs before the blank check, so it also runs for empty text.
        MFound = pms.ProductShowPno1PNameFindTxt(txtPrdName, False)

        cFindLike = txtPrdName.Text.Trim

        If cFindLike = "" Then Exit Sub

        ' The product number is read from AccessibleDescription, not from the visible text. If
        ' that property is empty or non-numeric, the assignment fails, PNo stays 0 and product 0
        ' is sought.
        PNo = txtPrdName.AccessibleDescription.ToString.Trim
        Mytable8.Index = "product1"
        Mytable8.Seek("=", PNo)

        If Mytable8.NoMatch = True Then
            MsgBox("Invalid Entry")
            txtPrdName.SelectAll()
            eventArgs.Cancel = True
        Else
            txtpno.Text = PNo
        End If

        If Len(txtpno.Text) > 0 Then
        End If

    End Sub

    ''' <summary>
    ''' Clears every sms party field, then reloads them from the party row whose pcode matches
    ''' txtPartyNo. Each field is assigned on its own line, so a null column fails only that
    ''' assignment and its variable stays "".
    ''' </summary>
    Private Sub asPartyDetails()
        On Error Resume Next
        Dim PartyResult As Object
        Dim strQuery As String
        Dim PCode As Integer
        Dim RsQuery As ADODB.Recordset
        Dim ss As String

        smsPartyName = ""
        smsPartyCode = ""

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

        smsPartyName = Trim(LCutting(txtParty.Text))
        ' Val of an empty box gives 0, so the query then looks for pcode=0 and, with no row, every
        ' field stays "".
        PCode = Val(txtPartyNo.Text)
        smsPartyCode = PCode

        strQuery = "select *,address1 +' '+city as Dtl from party where pcode=" & PCode
        RsQuery = New ADODB.Recordset
        RsQuery = New ADODB.Recordset
        RsQuery.Open(strQuery, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified, -1)
        If RsQuery.RecordCount > 0 Then

            If IsDBNull(RsQuery.Fields("dtl").Value) = False Then
            End If

            smsPCity = RsQuery.Fields("city").Value
            smsPPhone1 = RsQuery.Fields("phone1").Value
            smsPPhone2 = RsQuery.Fields("phone2").Value
            smsPPhone3 = RsQuery.Fields("phone3").Value
            smsPAdd1 = RsQuery.Fields("address1").Value
            smsPAdd2 = RsQuery.Fields("address2").Value
            smsPAdd3 = RsQuery.Fields("address3").Value
            smsPState = RsQuery.Fields("state").Value
            smsPBSTNo = RsQuery.Fields("bstno").Value
            smsPCSTNo = RsQuery.Fields("cstno").Value
            smsPContactPerson = RsQuery.Fields("contactperson").Value
            smsPFax = RsQuery.Fields("fax").Value
            smsPEmail = RsQuery.Fields("email").Value
            smsPDLNo = RsQuery.Fields("dlno").Value
            smsPPinCode = RsQuery.Fields("pincode").Value

        End If
        RsQuery.Close()

        PartyResult = 0

    End Sub

    ''' <summary>
    ''' Runs only when UseSMS is set; clears the invoice values, fills them from the form and passes
    ''' them with the party values to asSendSMSFromInvoices.
    ''' </summary>
    Private Function asPrepairSMSForOrderOut() As Object
        On Error Resume Next
        Dim DiscAmount As Object
        Dim PayModeDate As Object

        Dim strPMode As String
        Dim strEntryMode As String

        If UseSMS Then

            strPMode = "Entry"

            'Copy The data member for sms prepare
            If Command2.Text = "&Accept" Then

                strEntryMode = "Entry"
            Else
                strEntryMode = "Modify"
            End If

            smsInvoiceNo = ""
            smsInvoiceDate = ""
            smsInvoiceTime = ""
            smsEntryName = ""
            smsPayModeNo = ""
            PayModeDate = ""
            smsPayModeTime = ""
            smsNOItem = 0
            smsGross = 0
            smsAmount = 0
            smsTaxAmt = 0
            DiscAmount = 0
            smsInvoiceType = 0
            smsPaidAmt = 0
            smsBalanceAmt = 0


            smsPayBank = ""
            smsPayModeNo = ""
            smsPaybleAt = ""
            smsCHDDNo = ""
            smsCHDDClearDate = ""
            smsPayMode = ""
            smsCHDDDate = ""

            smsEntryName = "Company Order"
            smsInvoiceType = ""
            smsInvoiceNo = Text1.Text
            ' Keeps the first six and the last two characters, so dd/mm/yyyy text becomes
            ' dd/mm/yy.
            smsInvoiceDate = Microsoft.VisualBasic.Left(Text2.Text, 6) & Microsoft.VisualBasic.Right(Text2.Text, 2)
            ' The "hh:mm tt" format gives a 12-hour time with an AM/PM marker.
            smsInvoiceTime = Format(Now, "hh:mm tt")
            smsPayMode = ""
            ' Item count, gross and amount come from the form through Val, so blank boxes send 0;
            ' tax, paid and balance are always 0 here.
            smsNOItem = Val(Text8.Text)
            smsGross = Val(Text12.Text)
            smsAmount = Val(Text10.Text)
            smsTaxAmt = 0.0
            DiscAmount = 0
            smsInvoiceType = 0
            smsPaidAmt = 0.0
            smsBalanceAmt = 0.0


            ' The party values and smsCashCredit and smsDiscAmount are passed as they already
            ' stand; this function does not set them, so asPartyDetails must run first.
            asSendSMSFromInvoices(ADJ_TYPE.ADJ_COMPANYORDER,
                                  smsPartyCode,
                                  strPMode,
                                  smsEntryName,
                                  smsInvoiceNo,
                                  smsInvoiceDate,
                                  smsInvoiceTime,
                                  smsCashCredit,
                                  smsPartyName,
                                  smsGross,
                                  smsTaxAmt,
                                  smsDiscAmount,
                                  smsPaidAmt,
                                  smsBalanceAmt,
                                  smsNOItem,
                                  "",
                                  smsPayBank,
                                  smsPayMode,
                                  smsPayModeNo,
                                  0.0,
                                  "",
                                  smsPCity,
                                  smsPAdd1,
                                  smsPAdd2,
                                  smsPAdd3,
                                  smsPPhone1,
                                  smsPPhone2,
                                  smsPPhone3,
                                  smsPState,
                                  smsPPinCode,
                                  smsPBSTNo,
                                  smsPCSTNo,
                                  smsPFax,
                                  smsPEmail,
                                  smsPDLNo,
                                  smsPContactPerson,
                                  "",
                                  "",
                                  smsPaybleAt,
                                  smsCHDDDate,
                                  smsCHDDClearDate,
                                  strEntryMode,
                                  "",
                                  "",
                                  "", "", "", "", "", "", "", "",
                                  "", "", "", "", "", "", 0.0, "",
                                  False, 0, "", "", "", "", "", "")

        End If

    End Function

    ''' <summary>
    ''' Rebuilds the detail label from the record Mytable8 is currently on, before the re-seek
    ''' below, so the label reflects the last product sought.
    ''' </summary>
    Private Sub txtPrdName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPrdName.TextChanged
        Dim pname As String
        Dim varPname As String
        Dim varCompname As String
        Dim pack As String
        On Error Resume Next

        pname = ""
        varPname = ""

        If GetParameterDataTable("NonPharma", False, 0) > 0 Then
            Mytable3.Seek("=", Mytable8.Fields("company").Value)
            If Mytable3.NoMatch = False Then
                Label51.Text = "Company"
                pname = Mytable3.Fields("pname").Value.ToString.Trim
            Else
                pname = ""
            End If

        Else

            Label51.Text = "P. Name"
            ' Unlike the Leave handler there is no null check: a null pname throws, and pname
            ' keeps the "" set above.
            pname = LTrim(RTrim(Mytable8.Fields("pname").Value))

            Mytable3.Seek("=", Mytable8.Fields("company").Value)
            If Mytable3.NoMatch = False Then
                pname = pname & " + " & Mytable3.Fields("pname").Value.ToString.Trim
            End If

            pname = pname & " + " & Mytable8.Fields("groupname").Value.ToString.Trim


        End If

        Label52.Text = pname

        ' Clearing the box resets both labels and the two text boxes and hides all three frames.
        If txtPrdName.Text = "" Then

            Label51.Text = "Company"
            Label52.Text = ""
            TextBox2.Text = ""
            TextBox1.Text = ""
            Frame6.Visible = False
            framePrvOrd.Visible = False
            asFrameF2.Visible = False
        End If


        If txtPrdName.Text.Length > 0 Then

            Mytable8.Index = "product1"
            Dim pno As Integer
            ' CInt throws on empty or non-numeric text; under Resume Next pno stays 0.
            pno = CInt(txtpno.Text)
            Mytable8.Seek("=", pno)
            If Mytable8.NoMatch = False Then
                ' This writes "10X15"; the Leave handler later overwrites it as "10 x 15".
                Text15.Text = Mytable8.Fields("pack1").Value.ToString.Trim & "X" & Mytable8.Fields("pack2").Value.ToString.Trim
                lblUnitNo.Text = Mytable8.Fields("unit").Value
            End If

        End If

    End Sub

    ''' <summary>
    ''' On WM_CLOSE (&amp;H10), validation is disabled before the base handler runs, so a Validating
    ''' handler that cancels cannot block closing.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        On Error Resume Next
        Const WM_CLOSE As Integer = &H10
        If m.Msg = WM_CLOSE Then
            Me.AutoValidate = Windows.Forms.AutoValidate.Disable
        End If
        MyBase.WndProc(m)
    End Sub

    Private Sub Text2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text2.GotFocus
        On Error Resume Next
        ' Content is selected only when JK_IsNullDate returns False for the box.
        If JK_IsNullDate(Text2, 2) = False Then
            Text2.SelectAll()
        End If
    End Sub

    Private Sub MaskEdBox2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MaskEdBox2.GotFocus
        On Error Resume Next
        If JK_IsNullDate(MaskEdBox2, 2) = False Then MaskEdBox2.SelectAll()
    End Sub

    Private Sub MaskEdBox3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MaskEdBox3.GotFocus
        On Error Resume Next
        If JK_IsNullDate(MaskEdBox3, 2) = False Then MaskEdBox3.SelectAll()
    End Sub

    ''' <summary>
    ''' Empty text selects the first item; otherwise the text is reset to the selected item,
    ''' dropping typed text that differs. With an empty list, SelectedIndex = 0 throws and is
    ''' skipped.
    ''' </summary>
    Private Sub Combo3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Combo3.GotFocus
        On Error Resume Next
        If Combo3.Text.Trim = "" Then
            Combo3.SelectedIndex = 0
        Else
            Combo3.Text = Combo3.SelectedItem
        End If
    End Sub

    Private Sub Combo5_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Combo5.GotFocus
        On Error Resume Next
        If Combo5.Text.Trim = "" Then
            Combo5.SelectedIndex = 0
        Else
            Combo5.Text = Combo5.SelectedItem
        End If
    End Sub

    Private Sub CmbTax_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbTax.GotFocus
        On Error Resume Next
        ' Opening the list on focus lets the user pick a tax value straight away.
        CmbTax.DroppedDown = True

    End Sub

    ''' <summary>
    ''' This key handler and the next three all pass the key event to the shared Keyb routine.
    ''' </summary>
    Private Sub Text2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text2.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    Private Sub MaskEdBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MaskEdBox2.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    Private Sub Text15_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text15.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    Private Sub txtDisc_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDisc.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    ''' <summary>
    ''' Asks before closing: OK closes the form, Cancel leaves it open.
    ''' </summary>
    Private Sub Reject_Click(ByVal sender As System.Object, ByVal eventArgs As System.EventArgs) Handles Reject.Click

        Dim asMsg As String
        Dim asTitle As String
        On Error Resume Next
        Const GST_VBQ_ICON As Short = 32
        Const GST_VBQ_OK_CANCEL As Short = 1

        ' 1 (OK/Cancel) plus 32 (question icon) gives an OK/Cancel box with a question icon.
        Const GST_VBBUTTONS = GST_VBQ_OK_CANCEL + GST_VBQ_ICON

        Dim asRs As Microsoft.VisualBasic.MsgBoxResult

        asTitle = Reject.Text.Trim
        ' Mid from position 2 drops the first character, so a caption "&Reject" shows as four
        ' spaces, "Reject !!! ", a carriage return, then "Close This Window.".
        asMsg = Space(4) & Mid(asTitle, 2, asTitle.ToString.Length) & " !!! " & Chr(13) & "Close This Window."

        asRs = MsgBox(asMsg, CType(GST_VBBUTTONS, MsgBoxStyle))
        If asRs = MsgBoxResult.Ok Then
            Me.Close()

        Else
            Exit Sub
        End If

    End Sub


End Class
