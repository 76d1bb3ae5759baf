' Handles key filtering, validation and focus changes for the Text8 and Text9 entry boxes of
' Form3. It also loads the sale party list and reacts when the selected party changes. Keystrokes
' are normalised and filtered before they land, and Enter runs a recalculation before KeyF handles
' it. Leaving Text8 recomputes the tax-inclusive rate and calls DistributionCalTotal for the whole
' form. A party change clears dependent fields, then may start a lowest-priority thread that loads
' the frequent-product table and passes it back to the UI thread through Invoke. dgMFP.Tag is
' shared by the change handler and the grid loader as a pending-load marker.
Option Strict Off
Option Explicit On
Imports MANTRA.MFS100
Partial Friend Class Form3
	Inherits System.Windows.Forms.Form

    Private Sub Text8_KeyPress(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text8.KeyPress
        On Error Resume Next
        ' Each character first goes through KeyValidateSpecialChar, so the checks below see the
        ' normalised value, not the raw key.
        e.KeyChar = ChrW(KeyValidateSpecialChar(Asc(e.KeyChar)))

        ' Every letter except N, P, R and U (in either case) is blanked, as are '/' and '*'; for
        ' example 'm' (109) is removed while 'p' (112) passes through.
        If (Asc(e.KeyChar) >= 65 And Asc(e.KeyChar) <= 77) _
            Or Asc(e.KeyChar) = 79 _
            Or Asc(e.KeyChar) = 81 _
            Or (Asc(e.KeyChar) >= 83 And Asc(e.KeyChar) <= 84) _
            Or (Asc(e.KeyChar) >= 86 And Asc(e.KeyChar) <= 90) _
            Or Asc(e.KeyChar) = 113 _
            Or (Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 109) _
            Or (Asc(e.KeyChar) >= 111 And Asc(e.KeyChar) <= 111) _
            Or (Asc(e.KeyChar) >= 115 And Asc(e.KeyChar) <= 116) _
            Or (Asc(e.KeyChar) >= 118 And Asc(e.KeyChar) <= 122) _
            Or Asc(e.KeyChar) = 47 _
            Or Asc(e.KeyChar) = 42 Then e.KeyChar = ""

        If UCase(Microsoft.VisualBasic.Left(Text8.Text, 1)) = "N" Or UCase(Microsoft.VisualBasic.Left(Text8.Text, 1)) = "U" Then
            ''do nothing
        Else
            If Asc(e.KeyChar) = 45 Or Asc(e.KeyChar) = 43 Then e.KeyChar = e.KeyChar
        End If

        If Asc(e.KeyChar) = 46 Then
            If asCountChar(Text8.Text, ".") < 1 Then Else e.KeyChar = e.KeyChar
        End If

        If Asc(e.KeyChar) = 13 Then
            ' On Enter, the typed value is passed to asSaleRateLessPercentOfMRP together with
            ' Text43, the number held in TextPrd.AccessibleDescription, Text13 and Combo10, before
            ' KeyF handles the Enter.
            asSaleRateLessPercentOfMRP(Text8, Val(Text43.Text), Trim(Text8.Text), Val(TextPrd.AccessibleDescription), Text13.Text, Combo10.Text)
        End If
        If Asc(e.KeyChar) = 13 Then KeyF(e)
        ' Only digits and the decimal point set TFRate, so the letters let through by the filter
        ' above never raise it.
        If Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57 Or Asc(e.KeyChar) = 46 Then TFRate = True
        ' A space is swallowed by marking the event handled, so it never reaches the box.
        If Asc(e.KeyChar) = 32 Then e.Handled = True
    End Sub

    Private Sub Text8_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text8.Leave
        On Error Resume Next
        Text8.BackColor = System.Drawing.Color.White

        ' Runs on every exit from Text8, before the repeat guard below, using the current value,
        ' Combo10 and Text43.
        AutoCalculateTaxInclusiveRate(Val(Text8.Text), Combo10.Text, Val(Text43.Text))

        If PmsUCMultiUnit1.txtQty.Text = "" Then
        Else
            ' The multi-unit control's quantity is cleared each time the rate box is left.
            PmsUCMultiUnit1.txtQty.Text = ""
        End If

        ' When pmsStopRepeatedExecutionDoubleType returns True, the handler stops here and skips
        ' both the inclusive-rate sale recalculation and DistributionCalTotal; the tax-inclusive
        ' calculation and quantity clear above have already run.
        If Module7.pmsStopRepeatedExecutionDoubleType(Text8, False, True) = True Then Exit Sub

        ' The inclusive-rate sale recalculation only runs when no sale plan applies, meaning
        ' txtSalePlan is hidden or blank.
        If txtSalePlan.Visible = False Or txtSalePlan.Text = "" Then
            SaleRateInclusiveRateSale(Combo10.Text, Text8, Val(TextPrd.AccessibleDescription), Text13, TextParty, Val(Text43.Text), Val(txtDoInclusiveDiscount.Text), Combo25.Text, 0)
        End If

        DistributionCalTotal(Me)

    End Sub

    Sub Text8_Validating(ByVal eventSender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Text8.Validating
        On Error Resume Next
        ' While the form is closing, validation is waived so a bad value cannot block the close.
        If isFormClosing Then
            e.Cancel = False
            Exit Sub
        End If
        ' A blank box passes; non-numeric text that is not blank cancels validation and keeps
        ' focus in Text8.
        If Not IsNumeric(Text8.Text) Then
            If Text8.Text.Trim.Length > 0 Then
                e.Cancel = True
            End If
        Else
            ' Negative numbers are rejected; any other number is rewritten through
            ' pms.DecimalUpto24, so formatting only happens after the value has passed.
            If Val(Text8.Text) < 0 Then e.Cancel = True Else Text8.Text = pms.DecimalUpto24(Text8)
        End If
    End Sub

    Private Sub Text9_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text9.Enter
        On Error Resume Next
        ' Selecting everything on entry lets typing replace the old value; the lime background
        ' marks the active box until Text9_Leave turns it white again.
        Text9.SelectAll()
        Text9.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text9_KeyDown(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text9.KeyDown
        On Error Resume Next
        ' PageUp (key code 33) jumps back to TextPrd and PageDown (34) fires Command1_Click; Keyb
        ' still receives the event afterwards.
        If e.KeyCode = 33 Then TextPrd.Focus()
        If e.KeyCode = 34 Then Call Command1_Click(Command1, New System.EventArgs())
        Keyb(e)
    End Sub

    Private Sub Text9_KeyPress(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text9.KeyPress
        On Error Resume Next
        e.KeyChar = ChrW(KeyValidateSpecialChar(Asc(e.KeyChar)))

        If (Asc(e.KeyChar) >= 65 And Asc(e.KeyChar) <= 79) _
            Or (Asc(e.KeyChar) >= 83 And Asc(e.KeyChar) <= 90) _
            Or (Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 111) _
            Or (Asc(e.KeyChar) >= 115 And Asc(e.KeyChar) <= 122) _
            Or Asc(e.KeyChar) = 45 _
            Or Asc(e.KeyChar) = 47 _
            Or Asc(e.KeyChar) = 42 _
            Or Asc(e.KeyChar) = 43 Then e.KeyChar = e.KeyChar
        If Asc(e.KeyChar) = 46 Then
            If asCountChar(Text9.Text, ".") < 1 Then Else e.KeyChar = e.KeyChar
        End If
        ' On Enter, Text8 is overwritten with Text9 divided by Text23, so 250 in Text9 and 10 in
        ' Text23 give 25 in Text8. Form totals are then recomputed, but Text8_Leave's
        ' recalculation is not run by this assignment.
        If Asc(e.KeyChar) = 13 Then
            Text8.Text = (Val(Text9.Text) / Val(Text23.Text)).ToString()
            DistributionCalTotal(Me)
            KeyF(e)
        End If
    End Sub

    Private Sub Text9_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text9.Leave
        On Error Resume Next
        Text9.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub Text9_Validating(ByVal eventSender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Text9.Validating
        On Error Resume Next
        If isFormClosing Then
            e.Cancel = False
            Exit Sub
        End If
        ' Same blank and non-numeric rule as Text8, but with no negative check and no
        ' reformatting.
        If Not IsNumeric(Text9.Text) Then If Text9.Text.Trim.Length > 0 Then e.Cancel = True
    End Sub

    ''' <summary>
    ''' Returns False without touching invoiceDate when Text6 holds only two slashes and spaces, or
    ''' when IsDate rejects it. Callers must check the result before using the date.
    ''' </summary>
    Private Function TryGetSaleInvoiceDate(ByRef invoiceDate As Date) As Boolean
        On Error Resume Next
        Dim rawDate As String = Text6.Text.Trim()

        If rawDate.Replace(" ", "") = "//" Then
            Return False
        End If

        If Not IsDate(rawDate) Then
            Return False
        End If

        invoiceDate = CDate(rawDate)
        Return True
    End Function

    Private Sub TextParty_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim ac As Object

        ' These two steps run first on every change, whether or not a party is still selected.
        autoRateDetailRequestVersion += 1
        If autoRateDetailTimer IsNot Nothing Then autoRateDetailTimer.Stop()
        dmResetHotInformationRequest()

        Try
            ' An empty party box clears the name, mobile, address, delivery and label fields,
            ' asPartyVatNo and all the smsP party globals, so nothing from the previous party
            ' stays on the invoice.
            If TextParty.Text = "" Then

                Text2.Text = ""
                Text3.Text = ""

                txtMobileNo.Tag = ""
                txtMobileNo.Text = ""

                Combo25.Text = ""

                pmsFrmDistributionObjectControls.Text29.Text = ""
                txtCommon(4).Text = ""
                txtCommon(5).Text = ""
                pmsFrmDistributionObjectControls.txtDeliveryAddress.Text = ""
                LabelShow(32).Text = ""
                Label65.Text = ""
                Label65.Tag = ""
                Text32.Text = ""
                LabelShow(36).Text = ""
                LabelShow(34).Text = ""

                asPartyVatNo = ""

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
            End If
        Catch ex As Exception
        End Try
        Try
            ' ac is an Object; if Cutting throws, it stays Nothing, which the late-bound ac > 0
            ' test treats as zero, so the party block below is skipped.
            ac = Cutting(TextParty)

            If Val(pms.ShowCustomerInfo(1)) > 0 Then
                ' A zero party code empties the frequent-products grid and leaves the whole
                ' handler, so the lifting timer, balance and godown steps are skipped too.
                If ac = 0 Then
                    dgMFP.DataSource = Nothing
                    Exit Sub
                End If
                If dgMFP.Tag IsNot Nothing Then
                    ' dgMFP.Tag holds the party whose load is pending, and setMFPDetail resets it
                    ' to 0 when a load lands. A repeat request for the same party while it is
                    ' still loading is therefore dropped, and this exit also skips the rest of the
                    ' handler.
                    If Convert.ToInt32(dgMFP.Tag) = ac Then Exit Sub
                End If
                dgMFP.Tag = ac
                ' The lookup runs on a lowest-priority thread so typing is not held up;
                ' dmRunMFPFunction returns its result through Invoke.
                MFPThread = New Threading.Thread(New Threading.ParameterizedThreadStart(AddressOf dmRunMFPFunction))
                MFPThread.Priority = Threading.ThreadPriority.Lowest
                MFPThread.Start(ac)
            End If

            If Val(pms.ShowCustomerInfo(0)) > 0 Then
                ' ShowCustomerInfo(0) is a separate switch that only starts tmrLifting.
                tmrLifting.Start()

            End If
        Catch ex As Exception
        End Try


        Try
            If ac > 0 Then

                Dim InvDate As Date
                ' Without a valid date in Text6, no balance, discount state code, product filter
                ' or godown is looked up.
                If Not TryGetSaleInvoiceDate(InvDate) Then
                    Exit Sub
                End If

                Try
                    If pms.Mytable328.Fields("showcurrentbal").Value = -1 Then
                        If Label43.Visible = True Then
                            ' Only when showcurrentbal equals -1 and Label43 is visible, the
                            ' balance is requested one day past the invoice date. For example, an
                            ' invoice dated the 10th asks ReturnBalanceBGW for the 11th. Failures
                            ' here are ignored.
                            InvDate = InvDate.AddDays(1)
                            objRetBal.ReturnBalanceBGW(ac, InvDate, pms.ADOStrcnn, Label43, 1, 1)
                            Label42.Text = "Cur.Bal:"
                        End If
                    End If
                Catch ex As Exception
                End Try

                ' Marked as a background thread so the state-code lookup does not keep the process
                ' alive at exit.
                Dim p As New Threading.Thread(AddressOf getPartyStateCodeForDiscount)
                p.IsBackground = True
                p.Start(ac)
                ' The product filter depends on both the bill series in Combo17 and the party, so
                ' it is rebuilt on every party change.
                productFilterCriteria = getPartyBillSeriesWiseProductFilterCriteria(Combo17.Text, ac)
                getBillSeriesWiseGodown()
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Looks up the Combo17 bill series in Mytable341; when the record names a godown, Combo16 is
    ''' filled with it and locked, otherwise Combo16 is left blank and editable. Nothing happens
    ''' while Combo16 is hidden.
    ''' </summary>
    Private Sub getBillSeriesWiseGodown()
        If Combo16.Visible Then
            Dim godownname As String = String.Empty
            Combo16.Enabled = True
            Combo16.Text = ""
            ' The index has to be set before Seek, which then matches the trimmed series text
            ' exactly.
            pms.Mytable341.Index = ("BillSeries1")
            pms.Mytable341.Seek("=", LTrim(RTrim(Combo17.Text)))
            If pms.Mytable341.NoMatch = False Then
                godownname = pms.Mytable341.Fields("godownname").Value.ToString.Trim
                If godownname.Trim <> "" Then
                    Combo16.Text = godownname
                    Combo16.Enabled = False
                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' Runs on the worker thread: it waits FlotingReportDispatchDebounceMs, queries the most
    ''' frequent products for the party code, and hands the table to setMFPDetail through Me.Invoke,
    ''' since grid controls may only be touched on the UI thread.
    ''' </summary>
    Private Sub dmRunMFPFunction(ByVal rr As Long)
        On Error Resume Next
        Threading.Thread.Sleep(FlotingReportDispatchDebounceMs)
        Dim mfpClass As New pmsPartyProductInformation
        Dim dtMfp As New DataTable
        dtMfp = mfpClass.dmMostFrequentPrd(rr)
        Dim d As New setMFPCallBack(AddressOf setMFPDetail)
        Me.Invoke(d, dtMfp)
    End Sub

    ''' <summary>
    ''' The button column is added before binding, layout is applied, rows already on the invoice
    ''' are removed, and the tag is reset to 0 so the same party can be requested again.
    ''' </summary>
    Private Sub setMFPDetail(ByVal dtMfp As DataTable)
        On Error Resume Next
        asEnsureMfpAddButtonColumn()
        dgMFP.DataSource = dtMfp
        dmApplyLiftingGridLayout()
        dmHideCurrentInvoiceProductsFromMFP()
        dgMFP.ClearSelection()
        dgMFP.Tag = 0
    End Sub

    Private Sub asEnsureMfpAddButtonColumn()
        On Error Resume Next
        ' The name check means repeated loads add the ADD column only once.
        If dgMFP.Columns.Contains("mfpAddColumn") Then Exit Sub

        Dim btnColumn As New DataGridViewButtonColumn()
        btnColumn.Name = "mfpAddColumn"
        btnColumn.HeaderText = "ADD"
        btnColumn.Text = "+"
        btnColumn.UseColumnTextForButtonValue = True
        btnColumn.Width = 42
        btnColumn.MinimumWidth = 42
        btnColumn.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        dgMFP.Columns.Add(btnColumn)
        ' Puts the button column last among the columns present at this moment.
        dgMFP.Columns("mfpAddColumn").DisplayIndex = dgMFP.Columns.Count - 1
    End Sub

    Private Sub dmApplyLiftingGridLayout()
        On Error Resume Next
        dgTopInv.ScrollBars = ScrollBars.Both
        dgTopInv.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
        dgMFP.ScrollBars = ScrollBars.Both
        dgMFP.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
    End Sub

    Private Sub dmHideCurrentInvoiceProductsFromMFP()
        On Error Resume Next
        Dim i As Integer
        ' For each ListGrid row with a positive value in column 23, that value is passed to
        ' asRemoveAddedProductsFromFrequentProduct.
        For i = 0 To ListGrid.Rows - 1
            If Val(ListGrid.TextMatrix(i, 23)) > 0 Then
                asRemoveAddedProductsFromFrequentProduct(Me, Val(ListGrid.TextMatrix(i, 23)), 0)
            End If
        Next i
    End Sub

    Private Function asLoadPartyListForSale() As String
        ' Any error jumps to barproc, which resumes at the next statement, so a failing step is
        ' skipped instead of ending the load.
        On Error GoTo barproc
        Label42.Text = ""
        Label43.Text = ""

        Dim i As Integer
        Dim sql As String

        Dim orderedState As String = "statemaster.STATENAME"
        sql = "SELECT Party.pcode AS Pcode, Party.pname AS Party, Party.city AS City, Party.dlno AS dlno, Party.address1 AS Ad1, Party.address2 AS Ad2, " &
                        " District.districtname AS Dist, " & orderedState & ", Party.pincode AS Pin, Party.bstno AS Bstno, " &
                        " Party.cstno AS Cstno, Party.prefby AS prefby, Party.phone1 AS Ph1, Party.phone2 AS Ph2, Party.phone3 AS Ph3, " &
                        " Party.faxno AS fax, Party.email AS Email, groupaccount.groupname AS Acc, Party.contactperson AS Cperson, StateMaster.StateCode " &
                        " FROM ((Party LEFT JOIN groupaccount ON Party.accounttype = groupaccount.groupaccno) " &
                        " LEFT JOIN District ON Party.partydistrict = District.districtno) LEFT JOIN StateMaster ON Party.statecode = StateMaster.StateCode WHERE (((Party.accounttype)=1) AND ((Party.status)='Continue')) ORDER BY Party.pname"


        Dim dfilter As String
        dfilter = PartySeriesSelection(Combo17.Text)

        Dim smfields As String
        Dim smwidth As String
        Dim smalign As String
        Dim smSortOrder As String
        Dim freeze As String
        Dim smqryset As String
        Dim filter As String
        Dim Str As String
        Dim ctlfocshow As Control
        Dim partySPEC() As String
        Dim hasColumnSetting As Boolean
        Dim frozenCols As String
        Dim StrVal As String
        Dim commaPos As Short


        Dim foundRows() As System.Data.DataRow
        ' FieldValue3 is split on "|PMS|" into slots: 0 is the select list, 1 the column fields, 2
        ' widths, 3 alignments, 4 sort order, 5 the freeze spec (defaulted when absent) and 6 an
        ' optional filter.
        foundRows = GetParameter2DataTable("fieldname1='PartyColumnSetting'", False, 0, False)

        hasPartySetting = False
        If foundRows.Length > 0 Then
            Str = foundRows(0)("FieldValue3")
            partySPEC = Split(Str, "|PMS|")


            smfields = partySPEC(1)

            ' A field list of exactly "P.CODE" counts as no custom layout: partySPEC is dropped
            ' and the code falls through with filter "1" and no custom query text.
            If smfields = "P.CODE" Then
                hasColumnSetting = False
                partySPEC = Nothing
            Else
                smwidth = partySPEC(2)
                smalign = partySPEC(3)
                smSortOrder = partySPEC(4)
                If UBound(partySPEC) > 4 Then
                    freeze = partySPEC(5)
                Else
                    freeze = "MS Sans Serif;10;0;0;0;1"
                End If

                ' Only the first sort column is kept, so "party.pname,party.city" becomes
                ' "party.pname"; an empty order falls back to the party name.
                commaPos = InStr(smSortOrder, ",")
                If commaPos > 0 Then
                    smSortOrder = Microsoft.VisualBasic.Left(smSortOrder, commaPos - 1)
                End If
                If smSortOrder = "" Then smSortOrder = " party.pname"
                sql = ("SELECT Party.pcode AS Pcode, Party.pname AS Party, Party.city AS City, Party.dlno AS dlno, Party.address1 AS Ad1, Party.address2 AS Ad2, " &
                        " District.districtname AS Dist, " & orderedState & ", Party.pincode AS Pin, Party.bstno AS Bstno, " &
                        " Party.cstno AS Cstno, Party.prefby AS prefby, Party.phone1 AS Ph1, Party.phone2 AS Ph2, Party.phone3 AS Ph3, " &
                        " Party.faxno AS fax, Party.email AS Email, groupaccount.groupname AS Acc, Party.contactperson AS Cperson, StateMaster.StateCode " &
                        " FROM ((Party LEFT JOIN groupaccount ON Party.accounttype = groupaccount.groupaccno) " &
                        " LEFT JOIN District ON Party.partydistrict = District.districtno) LEFT JOIN StateMaster ON Party.statecode = StateMaster.StateCode WHERE (((Party.accounttype)=1) AND ((Party.status)='Continue')) ORDER BY Party.pname")

                If pmsGSTActive = True Then
                    ' With GST active, the saved state column is replaced by the StateMaster name,
                    ' which the query joins in.
                    partySPEC(0) = Replace(partySPEC(0), "PARTY.[STATE]", orderedState)
                End If


                ' Both query variants keep only active parties of account type 1 and apply the
                ' operator party list when it is set. A non-empty district list from
                ' PartySeriesSelection adds a district filter.
                If dfilter = "" Then
                    smqryset = "Select " & partySPEC(0) & " FROM (((Party LEFT JOIN groupaccount ON Party.accounttype = groupaccount.groupaccno) " &
                    " LEFT JOIN District ON Party.partydistrict = District.districtno) LEFT JOIN PARTY AS SMPARTY ON SMPARTY.PCODE=PARTY.MSRNO) LEFT JOIN StateMaster ON Party.statecode = StateMaster.StateCode where PARTY.accounttype = 1 and PARTY.status ='Continue'  " & IIf(asOperatorWisePartyForSaleTOUTPack <> "", "and party.pcode in (" & asOperatorWisePartyForSaleTOUTPack & ")", "") & " Order By " & smSortOrder
                Else
                    smqryset = "Select " & partySPEC(0) & " FROM (((Party LEFT JOIN groupaccount ON Party.accounttype = groupaccount.groupaccno) " &
                    " LEFT JOIN District ON Party.partydistrict = District.districtno) LEFT JOIN PARTY AS SMPARTY ON SMPARTY.PCODE=PARTY.MSRNO) LEFT JOIN StateMaster ON Party.statecode = StateMaster.StateCode where PARTY.accounttype = 1 and PARTY.status ='Continue'  " & IIf(asOperatorWisePartyForSaleTOUTPack <> "", "and party.pcode in (" & asOperatorWisePartyForSaleTOUTPack & ")", "") & "  And District.Districtno in (" & dfilter & ") Order By " & smSortOrder
                End If

                filter = "1"
                ' Slot 6 overrides the filter only when present; its Val is what KbBindDataGrid
                ' receives.
                If partySPEC.Length > 6 Then
                    If Not partySPEC(6) Is Nothing Then
                        filter = partySPEC(6)
                    End If
                End If
                GoTo partySettingDone
            End If

        End If

        filter = "1"
partySettingDone:
        frozenCols = ""
        If hasColumnSetting = True Then
        Else
            frozenCols = "0,1,2,3,4,5,6,9,12"
        End If

        ' The cached Party table is cleared only when the query text differs from the previous
        ' call's; otherwise it is left as it is.
        If PrevP_S <> "" Then
            If PrevP_S <> smqryset Then
                JK_PartyForm.Party.Clear()
            End If
        End If
        PrevP_S = smqryset

        If Not partySPEC Is Nothing Then
            KbCreateDataTableForAllQueries(JK_PartyForm.Party, "Party", smqryset, 1, partySPEC(0), 0, Nothing, "")
        Else
            KbCreateDataTableForAllQueries(JK_PartyForm.Party, "Party", smqryset, 1, "", 0, Nothing, "")
        End If

        KbSetColWidthAndColAlign("Party", smfields, smalign, smwidth)
        ctlfocshow = New Control
        ' After selection, focus goes to Text2 for a retail bill series. Otherwise it goes to the
        ' first of Text2, Combo25 or Combo9 that is a tab stop, else Text37.
        If useBillSeriesForRetail = True Then
            ctlfocshow = Text2
        Else
            If Text2.TabStop = True Then
                ctlfocshow = Text2
            ElseIf Combo25.TabStop = True Then
                ctlfocshow = Combo25
            ElseIf Combo9.TabStop = True Then
                ctlfocshow = Combo9
            Else
                ctlfocshow = Text37
            End If
        End If

        StrVal = KbModCommonDataGrid.KbBindDataGrid(TextParty, JK_PartyForm, JK_PartyForm.Party, Val(filter), 0, "PARTY SELECTION WINDOW", G_con1, ctlfocshow, ColWidth, ColAlign, "", freeze, "", smqryset, "^d,^e,{f9},{f3},{f12},{f10},^w,^f9,%c", "PARTY", False)

        TextParty.AccessibleName = ""
        ' A blank result means the picker closed without a choice, and the current party is left
        ' untouched.
        If StrVal.Trim = "" Then
            Return ""
        End If
        aschngparty(StrVal)
        ' Called directly because changing the party from code raises no Leave event.
        TextParty_Leave(New Object, New System.EventArgs())

        i = 0

        If useBillSeriesForRetail = True Then
            PmsUCPatient1.Visible = True
        End If

        ' For a retail series the patient control is shown and the party name is copied into
        ' Text2.
        If PmsUCPatient1.Visible = True Then Text2.Text = TextParty.Text

        Exit Function

barproc:
        Resume Next
    End Function

    Private Sub TextParty_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextParty.DoubleClick
        On Error Resume Next
        Dim Str As String = String.Empty
        ' The picker is opened and party details are then shown whether or not a party was picked.
        Str = asLoadPartyListForSale()
        asShowPartyDetail()
    End Sub

End Class
