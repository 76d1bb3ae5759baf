' Sets up the sale-entry form when it loads and keeps the party and discount fields in step as the
' user moves between them. Load creates any missing child controls, reads parameter rows to show
' or hide optional buttons and modes, and lays out three customer-info panels from three 0/1
' flags. Party details arrive as a DAO recordset passed to the bgwParty2 worker, which fills the
' address, tax and state fields, sets the supply-type labels, and hands the trailing party code
' from TextParty to runPartyChangeBackgroundWorker. The discount key handlers use Tag values of
' "Y" on Text1 and the discount boxes as one-shot flags, so that Tab and Shift+Tab skip hidden
' discount boxes. Every handler but Load uses On Error Resume Next, and Load resumes after errors
' through its lload label.
Imports System.ComponentModel
Imports Microsoft.VisualBasic.PowerPacks
Partial Friend Class Form3
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs once when the form loads. Steps before the On Error line are not covered by the lload
    ''' handler, so an error in creating the user controls or in the two Ensure calls is not resumed
    ''' there.
    ''' </summary>
    Private Sub Form3_Load_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Creates the multi-unit, sale-quantity and patient user controls only when they do not
        ' exist yet, so later lines can set their properties without a null check.
        If PmsUCMultiUnit1 Is Nothing Then
            PmsUCMultiUnit1 = New pmsUCMultiUnit
        End If

        If PmsSaleQuantityF2F3 Is Nothing Then
            PmsSaleQuantityF2F3 = New pmsSaleQuantityF2F3Detail
        End If

        If PmsUCPatient1 Is Nothing Then
            PmsUCPatient1 = New pmsUCPatientDetail
        End If

        EnsureFlotingReportButton()
        EnsureSalePaymentSettingsButton()
        ' From here on, any error jumps to lload, whose Resume Next continues at the statement
        ' after the one that failed, so one bad setting does not stop the rest of setup.
        On Error GoTo lLoad
        EnsureSaleAllowExemptedProdForRegisterPartyPara()
        saleExemptedProductDecision = GetSaleExemptedProductDecision()

        Dim sbTempField As New System.Text.StringBuilder
        Me.BackColor = System.Drawing.Color.FromArgb(192, 192, 255)

        Dim gRecCnt As Int64 = 0
        Dim gflg As Boolean = False

        ' Looks for any row whose BillType is "SALE", ignoring case; Combo17 and Command5 stay
        ' visible only if such a row exists.
        gRecCnt = pms.Mytable341.RecordCount
        If gRecCnt > 0 Then
            pms.Mytable341.MoveFirst()
            Do While Not pms.Mytable341.EOF
                If UCase(pms.Mytable341.Fields("BillType").Value.ToString) = "SALE" Then
                    gflg = True
                    ' Jumping to the last record means the MoveNext below reaches EOF, which ends
                    ' the loop at the first match.
                    pms.Mytable341.MoveLast(0)
                End If
                pms.Mytable341.MoveNext()

            Loop

        End If
        If gflg = False Then
            Combo17.Hide()
            Command5.Hide()
        End If


        ' The biometric button is shown only when the USEFINGERPRINT parameter is 1, and it is
        ' enabled only if the device reports itself available.
        Dim dr() As DataRow = GetParameter2DataTable("FieldName1='USEFINGERPRINT' And FieldValue1=1", False, 0, False)
        Dim cnt As Integer
        cnt = dr.Length

        If cnt > 0 Then
            biometricClass = New JK_BiometricClass
            If biometricClass.DeviceAvailable Then
                btn_biometric.Enabled = True
            Else
                btn_biometric.Enabled = False
            End If
            btn_biometric.Visible = True
        Else
            btn_biometric.Visible = False
        End If


        ' The partial-load thread starts here, so it runs alongside the rest of this setup.
        partLoadThr.Start()

        '*****************Customer Info added on 20101125 *****************
        If pms.ShowCustomerInfo Is Nothing OrElse pms.ShowCustomerInfo.Length < 3 Then
            ReDim pms.ShowCustomerInfo(3)
            pms.ShowCustomerInfo(0) = "0"
            pms.ShowCustomerInfo(1) = "0"
            pms.ShowCustomerInfo(2) = "0"
        End If
        ' The flags select top invoices (index 0), most-frequent products (index 1) and similar
        ' products (index 2). With all three off, every panel is hidden.
        If Val(pms.ShowCustomerInfo(0)) = 0 And Val(pms.ShowCustomerInfo(1)) = 0 And Val(pms.ShowCustomerInfo(2)) = 0 Then
            pnlTopInv.Visible = False
            pnlMostFreqPrd.Visible = False
            pnlSimilarPrd.Visible = False
        Else
            ' Each single or paired choice moves the shown panels to the left edge and widens them
            ' into the freed space. The 1,1,1 case keeps the designer layout, and combinations not
            ' listed leave every panel as designed.
            If Val(pms.ShowCustomerInfo(0)) = 1 And Val(pms.ShowCustomerInfo(1)) = 0 And Val(pms.ShowCustomerInfo(2)) = 0 Then
                pnlTopInv.Visible = True
                pnlTopInv.Left = 0
                pnlMostFreqPrd.Visible = False
                pnlSimilarPrd.Visible = False
            ElseIf Val(pms.ShowCustomerInfo(0)) = 0 And Val(pms.ShowCustomerInfo(1)) = 1 And Val(pms.ShowCustomerInfo(2)) = 0 Then
                pnlMostFreqPrd.Left = 0
                pnlMostFreqPrd.Width = pnlMostFreqPrd.Width + 67
                pnlTopInv.Visible = False
                pnlMostFreqPrd.Visible = True
                pnlSimilarPrd.Visible = False
            ElseIf Val(pms.ShowCustomerInfo(0)) = 0 And Val(pms.ShowCustomerInfo(1)) = 0 And Val(pms.ShowCustomerInfo(2)) = 1 Then
                pnlTopInv.Visible = False
                pnlMostFreqPrd.Visible = False
                pnlSimilarPrd.Visible = True
                pnlSimilarPrd.Left = 0
            ElseIf Val(pms.ShowCustomerInfo(0)) = 1 And Val(pms.ShowCustomerInfo(1)) = 1 And Val(pms.ShowCustomerInfo(2)) = 1 Then
                pnlTopInv.Visible = True
                pnlMostFreqPrd.Visible = True
                pnlSimilarPrd.Visible = True
            ElseIf Val(pms.ShowCustomerInfo(0)) = 1 And Val(pms.ShowCustomerInfo(1)) = 1 And Val(pms.ShowCustomerInfo(2)) = 0 Then
                pnlTopInv.Visible = True
                pnlMostFreqPrd.Visible = True
                pnlSimilarPrd.Visible = False
            ElseIf Val(pms.ShowCustomerInfo(0)) = 0 And Val(pms.ShowCustomerInfo(1)) = 1 And Val(pms.ShowCustomerInfo(2)) = 1 Then
                pnlTopInv.Visible = False
                pnlMostFreqPrd.Visible = True
                pnlSimilarPrd.Visible = True
                pnlMostFreqPrd.Left = 0
                ' Places the similar-products panel 4 pixels right of the most-frequent panel and
                ' gives it the same width.
                pnlSimilarPrd.Left = pnlMostFreqPrd.Width + 4
                pnlSimilarPrd.Width = pnlMostFreqPrd.Width
            ElseIf Val(pms.ShowCustomerInfo(0)) = 1 And Val(pms.ShowCustomerInfo(1)) = 0 And Val(pms.ShowCustomerInfo(2)) = 1 Then
                pnlTopInv.Visible = True
                pnlMostFreqPrd.Visible = False
                pnlSimilarPrd.Visible = True
                pnlTopInv.Left = 0
                pnlSimilarPrd.Left = pnlTopInv.Width + 7
                ' Converts 6540 twips to pixels for the current screen; at 15 twips per pixel this
                ' is 436 pixels.
                pnlSimilarPrd.Width = CInt(Microsoft.VisualBasic.Compatibility.VB6.Support.TwipsToPixelsX(6540))

            End If

        End If

        ' Turns off automatic columns, so bound data shows only in the columns defined on each
        ' grid.
        dgSimilarPrd.AutoGenerateColumns = (False)
        dgMFP.AutoGenerateColumns = (False)
        dgTopInv.AutoGenerateColumns = (False)

        Dim fel() As DataRow
        ' The discount-level setup and the resize run before the grid widths are recorded below,
        ' so the widths stored are the resized ones.
        Call dmUseLevelOfMultiDiscount(Me)
        Call asResizeForm(Me, False, 0, 0)

        ' Keeps each grid's current width as text in AccessibleDescription.
        FLX2.AccessibleDescription = FLX2.Width
        FLX3.AccessibleDescription = FLX3.Width

        ' A form AccessibleDescription of "1" selects the full sale-entry setup: the form fills
        ' the main MDI window and the counters, shortcut tags and date fields are reset.
        If Me.AccessibleDescription = "1" Then

            Dim xtmp As Integer = 0
            Me.Top = Me.Height + pms.MDIForm1.MainMenu1.Height - 25
            Me.Left = 5
            If RunFromNode Then
                ' On a node, NOMISSINGINVONCLIENT above zero sets xtmp to 1.
                dr = GetParameter2DataTable("FIELDNAME1='NOMISSINGINVONCLIENT'", False, 0, False)
                Dim iCount As Int16 = dr.Length
                If iCount > 0 Then
                    If dr(0).Item("FIELDVALUE1") > 0 Then
                        xtmp = 1
                    End If
                End If
            End If
            asCheckSchemeOnLostFocus = True
            Command3.CausesValidation = False
            Me.Width = pms.MDIForm1.Width
            Me.Height = pms.MDIForm1.Height
            Me.Top = pms.MDIForm1.Top
            Me.Left = pms.MDIForm1.Left + 5

            Dim mCount As Int32 = 0
            Dim kNewTag As String
            q1 = 0
            P_PrdCount = 0
            Application.DoEvents()
            Call asShowComapnyWiseProductInInvoiceMethod()

            CheckPrBth = 0

            Dim s1Tag, s2Tag, s3Tag, s4Tag As String
            s1Tag = "Sales Return:{F5}:me"
            s2Tag = "CNote Adj.:{F3}:textparty"
            s3Tag = "Party Ledger:^e:textparty"
            s4Tag = "Party Outs.:^d:textparty"
            kNewTag = "V.V.I :{F4}:me"
            ' Shortcut hints are packed as caption:key:target entries joined by "::", where the
            ' key is written as {F5} or ^e and the target is "me" or a control name.
            Me.Tag = s1Tag & "::" & s2Tag & "::" & s3Tag & "::" & s4Tag & "::" & kNewTag
            Text6.Text = Format(Today, "dd/MM/yyyy")
            ' Ticks each customer-info menu item to match the panel flags used above.
            If Val(pms.ShowCustomerInfo(0)) = 1 Then tsmCustInfoTopInv.Checked = True
            If Val(pms.ShowCustomerInfo(1)) = 1 Then tsmCustInfoPrdLifting.Checked = True
            If Val(pms.ShowCustomerInfo(2)) = 1 Then tsmCustInfoSimilarPrd.Checked = True
            pmsFrmOtherInfo.lblOtherInfoType.Text = "SALE"
            pmsFrmDistributionObjectControls.lblCallerForm.Text = Me.Name

            ' Shows the operator's last finished SALE invoice and its gross in the _FLX1_2 grid.
            Call asLastInvGross.asShowLastFinishedInvoiceAndGross(pms.G_Con.ConnectionString, _FLX1_2, "SALE", pms.LoginOperator, True)

            LabelShow(49).Text = UCase(Format(Now, "ddd"))
            txtTime.Text = Format(Now, "hh:mm:ss tt")
            Me.ConvGrid.Visible = False
            _FLX1_1.Visible = False
            _FLX1_3.Visible = False
            _FLX1_5.Visible = False
        End If

        ' The USECOMPOUNDUNIT value is copied both to this form and to the shared module, so other
        ' code can see it.
        dr = GetParameter2DataTable("fieldname1='USECOMPOUNDUNIT'", False, 0, False)
        If dr.Length > 0 Then
            useMultiUnit = Val(dr(0).Item("FieldValue1").ToString)
            KbModCommonForAll.useMultiUnitGlb = Val(dr(0).Item("FieldValue1").ToString)
        End If

        ' Reads the TCS account code from the FiledValue2 column of the TcsAccountNo parameter
        ' row.
        dr = GetParameter2DataTable("fieldname1='TcsAccountNo'", False, 0, False)
        If dr.Length > 0 Then
            TcsAcPcode = Val(dr(0).Item("FiledValue2").ToString)
        End If

        If PmsUCPatient1 IsNot Nothing Then

            ' The patient control stores the names of the controls for its page-down and page-up
            ' keys: TextPrd and TextParty.
            PmsUCPatient1.lblPageDown.Text = TextPrd.Name
            PmsUCPatient1.lblPageUp.Text = TextParty.Name
        End If

        ' The patient control is made visible only when sectorId is 5.
        If sectorId = 5 Then
            PmsUCPatient1.Visible = True
        End If
        Call calculateDiscountOnMRPAlert()
        DisplayAlertForHSNSACProduct()

        Label19.Height += 5

        Label333.Height += 6
        Label22.Location = New System.Drawing.Point(Label22.Location.X, Label22.Location.Y + 6)
        ' Any SaleCashCreaditEnable value above zero locks Combo9.
        fel = GetParameter2DataTable("fieldname1='SaleCashCreaditEnable' AND FIELDVALUE1>0", False, 0, False)
        If fel.Length > 0 Then
            Combo9.Enabled = False
        End If
        ' Leaves before the label so normal runs do not execute Resume Next.
        Exit Sub
' Error target for Load. Resume Next continues after the statement that failed.
lload:
        Resume Next
    End Sub

    ''' <summary>
    ''' Only honours a cancellation request, reporting progress 0; no other work is done here.
    ''' </summary>
    Private Sub BGPartyChangeWorker1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BGPartyChangeWorker1.DoWork
        On Error Resume Next
        If (BGPartyChangeWorker1.CancellationPending = True) Then
            e.Cancel = True
            BGPartyChangeWorker1.ReportProgress(0)
        End If

    End Sub

    ''' <summary>
    ''' Fills the party section from the recordset passed as the worker argument, then starts the
    ''' party-change worker for the selected party code. A pending cancellation only reports
    ''' progress 0.
    ''' </summary>
    Private Sub bgwParty2_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwParty2.DoWork
        On Error Resume Next
        Dim kRecordCount As Integer
        If (bgwParty2.CancellationPending = True) Then
            e.Cancel = True
            bgwParty2.ReportProgress(0)
        Else

            Dim lastparty As String
            Dim slashpos As Integer
            Dim codp As Long
            Dim pDt As DateTime
            Dim mCount As Int32 = 0

            Dim Recordset As Microsoft.Office.Interop.Access.Dao.Recordset
            Recordset = e.Argument

            ' Clears every party field first, so a party with no record, or an unregistered
            ' install, leaves them empty rather than holding the previous party's values.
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
            kRecordCount = Recordset.RecordCount
            If kRecordCount > 0 Then
                ' These fields are copied only when a registration number is present.
                If asMdlXML.RegistrationNo <> "" Then
                    smsPPhone1 = Recordset.Fields("phone1").Value
                    smsPPhone2 = Recordset.Fields("phone2").Value
                    smsPPhone3 = Recordset.Fields("phone3").Value
                    smsPAdd1 = Recordset.Fields("address1").Value
                    smsPAdd2 = Recordset.Fields("address2").Value
                    smsPAdd3 = Recordset.Fields("address3").Value

                    smsPCity = Recordset.Fields("city").Value
                    smsPState = Recordset.Fields("state").Value
                    smsPBSTNo = Recordset.Fields("bstno").Value
                    smsPCSTNo = Recordset.Fields("cstno").Value
                    smsPContactPerson = Recordset.Fields("contactperson").Value
                    smsPFax = Recordset.Fields("faxno").Value
                    smsPEmail = Recordset.Fields("email").Value
                    smsPDLNo = Recordset.Fields("dlno").Value
                    smsPPinCode = Recordset.Fields("pincode").Value
                End If

                ' An empty txtMobileNo.Tag gives the normal layout: the DL number goes in Text2
                ' and "address1,city" goes in Text3. A non-empty Tag puts ad1 and ad2 there
                ' instead.
                If txtMobileNo.Tag = "" Then
                    If Not IsDBNull(Recordset.Fields("dlno").Value) Then
                        Text2.Text = Recordset.Fields("dlno").Value
                    Else
                        Text2.Text = ""
                    End If
                Else
                    Text2.Text = Recordset.Fields("ad1").Value
                End If
                Dim TempAdd As String
                TempAdd = ""
                ' With ad1 "A" and city "B", Text3 becomes "A,B". An empty ad1 gives just "B", and
                ' an empty city leaves "A,".
                If Len(Recordset.Fields("ad1").Value) > 0 Then TempAdd = Recordset.Fields("ad1").Value + ","
                If Len(Recordset.Fields("city").Value) > 0 Then TempAdd = TempAdd & Recordset.Fields("city").Value
                If txtMobileNo.Tag = "" Then
                    Text3.Text = TempAdd
                Else
                    Text3.Text = Recordset.Fields("ad2").Value
                End If


                ' Transport is filled only when Command22(1) is visible and pmsIxvalinEnt is
                ' False.
                If Command22(1).Visible = True Then
                    If pmsIxvalinEnt = False Then
                        If Not IsDBNull(Recordset.Fields("transport").Value) Then
                            pmsFrmDistributionObjectControls.Text29.Text = Recordset.Fields("transport").Value
                        Else
                            pmsFrmDistributionObjectControls.Text29.Text = ""
                        End If
                    End If
                End If

                Combo25.Text = Recordset.Fields("billingon").Value

                If DateFormatDll.Module1.IsMaskDateBlank(Text6) = True Then
                    MessageBox.Show("Please Enter The Inv. Date")
                    Text6.Focus()
                Else
                    ' Parses the invoice date into pDt only when the masked date box is not blank;
                    ' otherwise the user is asked to enter it.
                    pDt = Format(CDate(Text6.Text), "dd/MM/yyyy")
                End If

                If IIf(IsDBNull(Recordset.Fields("PHONE1").Value) = True, True, False) Then
                    txtMobileNo.Text = ""
                Else
                    txtMobileNo.Text = Recordset.Fields("PHONE1").Value
                End If
                txtCommon(4).Text = ""
                txtCommon(5).Text = ""
                txtCommon(4).Text = Recordset.Fields("State").Value
                txtCommon(5).Text = Recordset.Fields("StateCode").Value
                ' A blank or "0" state code makes the state box editable and highlighted so the
                ' user can type the state. With a known code, it is locked white.
                If txtCommon(5).Text.Trim = "" Or txtCommon(5).Text.Trim = "0" Then
                    txtCommon(4).Enabled = True
                    txtCommon(4).TabStop = True
                    txtCommon(4).BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
                Else
                    txtCommon(4).BackColor = System.Drawing.Color.White
                    txtCommon(4).Enabled = False
                    txtCommon(4).TabStop = False
                End If
                ' A "0" state code is then shown as blank, so the comparison with the company's
                ' state code below sees an empty value.
                If txtCommon(5).Text = "0" Then
                    txtCommon(5).Text = ""
                End If
                ' Without GST, the state box is always editable, whatever the code.
                If pmsGSTActive = False Then
                    txtCommon(4).Enabled = True
                    txtCommon(4).TabStop = True
                    txtCommon(4).BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
                End If


                Dim mmY As String
                mmY = ""
                mmY = Recordset.Fields("bstno").Value
                pmsFrmDistributionObjectControls.txtDeliveryAddress.Text = ""
                ' The delivery address is taken from PLACEOFDELIVERY only when the party has no
                ' bstno.
                If mmY = "" Then
                    pmsFrmDistributionObjectControls.txtDeliveryAddress.Text = IIf(IsDBNull(Recordset.Fields("PLACEOFDELIVERY").Value) = True, "", Recordset.Fields("PLACEOFDELIVERY").Value)
                End If

                Label65.Text = ""
                Label65.Tag = ""
                ' With a local tax name set, the caption reads "GSTIN" under GST or that tax name
                ' otherwise, and Label65 gets the party's bstno with GSTINTYPE in its Tag. With no
                ' tax name, Label65 gets that empty name, so the party counts as unregistered
                ' below.
                If pms.Mytable328.Fields("LocalTaxName").Value.ToString().Trim().Length > 0 Then
                    If pmsGSTActive = True Then LabelShow(32).Text = "GSTIN" Else LabelShow(32).Text = pms.Mytable328.Fields("LocalTaxName").Value.ToString().Trim()
                    Label65.Text = Recordset.Fields("bstno").Value.ToString().Trim()
                    Label65.Tag = Recordset.Fields("GSTINTYPE").Value.ToString().Trim()
                Else
                    Label65.Text = pms.Mytable328.Fields("LocalTaxName").Value.ToString().Trim()
                End If
                less = 0
                ' Rounds the party's less value to two decimals. For 7.5 this gives "7.50", Val
                ' gives 7.5, and Str's leading space is trimmed, so Text32 shows "7.5".
                If Recordset.Fields("less").Value > 0 Then
                    less = Val(Format(Recordset.Fields("less").Value, "########0.00"))
                End If
                Text32.Text = LTrim(RTrim(Str(less)))
            End If

            ' Resets the alternate-layout flag, so it applies to one party load only.
            txtMobileNo.Tag = ""

            ' Equal state codes for company and party mean intra-state supply. Label65 being
            ' non-empty then decides between the registered and unregistered wording.
            If pms.Mytable1000.Fields("statecode").Value = txtCommon(5).Text Then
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

            asPartyVatNo = ""
            asPartyVatNo = Recordset.Fields("bstno").Value.ToString().Trim()
            lastparty = TextParty.Text

            If lastparty = "" Then Exit Sub

            ' The party text is expected to end with a space and the numeric code. For "ABC
            ' TRADERS 1042", the code is 1042. With no space, LastIndexOf gives -1, so the whole
            ' text is parsed. If parsing fails, the error is skipped and codp stays 0.
            slashpos = lastparty.LastIndexOf(" ") + 1
            codp = CLng(lastparty.Substring(slashpos))
            runPartyChangeBackgroundWorker(codp)
        End If
    End Sub

    ''' <summary>
    ''' Shift+Tab from discount box 4 flags _txtDiscCommon_0 and sends focus back to Text19.
    ''' DoEvents lets pending messages run before the focus change.
    ''' </summary>
    Private Sub _txtDiscCommon_4_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles _txtDiscCommon_4.PreviewKeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Tab And e.Shift = True Then
            _txtDiscCommon_0.Tag = "Y"
            System.Windows.Forms.Application.DoEvents()
            Text19.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Same backward jump as box 4, from box 0.
    ''' </summary>
    Private Sub _txtDiscCommon_0_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles _txtDiscCommon_0.PreviewKeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Tab And e.Shift = True Then
            _txtDiscCommon_0.Tag = "Y"
            System.Windows.Forms.Application.DoEvents()
            Text19.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Tab forward from the last discount box flags it and moves to Text1.
    ''' </summary>
    Private Sub _txtDiscCommon_7_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles _txtDiscCommon_7.PreviewKeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Tab And e.Shift = False Then
            _txtDiscCommon_7.Tag = "Y"
            Text1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Shift+Tab from Text1, when multi-discount is on and saleStopOnDiscount is set, goes back to
    ''' the highest visible discount box: 7, then 6, then 5. Text1.Tag "Y" tells the Enter handlers
    ''' to keep moving focus forward if focus lands on a lower box.
    ''' </summary>
    Private Sub Text1_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles Text1.PreviewKeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Tab And e.Shift = True Then
            If pms.Mytable328.Fields("multidiscount").Value <> 0 And saleStopOnDiscount = True Then
                Text1.Tag = "Y"
                If _txtDiscCommon_7.Visible Then
                    _txtDiscCommon_7.Focus()
                ElseIf (_txtDiscCommon_6.Visible = True) Then
                    _txtDiscCommon_6.Focus()
                ElseIf (_txtDiscCommon_5.Visible = True) Then
                    _txtDiscCommon_5.Focus()
                End If
                Text1.BackColor = System.Drawing.Color.White
            End If
        End If
    End Sub

    ''' <summary>
    ''' While Text1.Tag is "Y", entering box 6 passes focus on to box 7 if it is visible and clears
    ''' the flag, so backing out of Text1 ends on the last visible box.
    ''' </summary>
    Private Sub _txtDiscCommon_6_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles _txtDiscCommon_6.Enter
        On Error Resume Next
        If Text1.Tag = "Y" Then
            If (_txtDiscCommon_7.Visible = True) Then
                Text1.Tag = ""
                _txtDiscCommon_6.BackColor = System.Drawing.Color.White
                _txtDiscCommon_7.Focus()
            End If
        End If


    End Sub

    ''' <summary>
    ''' Same forwarding from box 5 to box 6, which can chain on to box 7 through box 6's Enter
    ''' handler.
    ''' </summary>
    Private Sub _txtDiscCommon_5_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles _txtDiscCommon_5.Enter
        On Error Resume Next
        If Text1.Tag = "Y" Then
            If _txtDiscCommon_6.Visible = True Then
                Text1.Tag = ""
                _txtDiscCommon_5.BackColor = System.Drawing.Color.White
                _txtDiscCommon_6.Focus()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Same forwarding from box 4 to box 5, using GotFocus rather than Enter.
    ''' </summary>
    Private Sub _txtDiscCommon_4_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles _txtDiscCommon_4.GotFocus
        On Error Resume Next
        If Text1.Tag = "Y" Then
            If (_txtDiscCommon_5.Visible = True) Then
                Text1.Tag = ""
                _txtDiscCommon_4.BackColor = System.Drawing.Color.White
                _txtDiscCommon_5.Focus()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Tab from box 6 goes straight to Text1 when box 7 is hidden, setting box 7's flag as a Tab
    ''' from box 7 would.
    ''' </summary>
    Private Sub _txtDiscCommon_6_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles _txtDiscCommon_6.PreviewKeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Tab And e.Shift = False Then
            If _txtDiscCommon_7.Visible = False Then
                _txtDiscCommon_7.Tag = "Y"
                Text1.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Tab from box 5 goes straight to Text1 when box 6 is hidden, also setting box 7's flag.
    ''' </summary>
    Private Sub _txtDiscCommon_5_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles _txtDiscCommon_5.PreviewKeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Tab And e.Shift = False Then
            If _txtDiscCommon_6.Visible = False Then
                _txtDiscCommon_7.Tag = "Y"
                Text1.Focus()
            End If
        End If
    End Sub
End Class
