' Prepares the wholesale sale form (Form3) for a new entry or an edit. The work is driven by flag
' fields in Mytable328, the product mode in Mytable1000 and the caption of Command2.
' DistributionLoad first sets the visibility, tab order and read-only state of the controls. It
' then fills the salesperson combo from PartyTableAll, works out the invoice or serial number for
' the active prodid mode, and prefills a default or operator-wise party along with its
' place-of-supply labels. Finally it resets the item-entry fields and moves focus. Focus choices
' are only recorded along the way in givefocusTextParty and aa, and are applied at the very end.
Imports Microsoft.Office.Interop.Access

Partial Module Module7

    ''' <summary>
    ''' Loads Form3 for sale entry. When callFrom is 1, the form is shown before loading and invoice
    ''' numbering is skipped in the seek branch. When callFrom is 0, the focus requests that the
    ''' rest of the routine applies are allowed. Other values, including 3, get no special handling
    ''' here.
    ''' </summary>
    Public Sub DistributionLoad(ByVal asFrm As Form3, Optional ByRef callFrom As Int32 = 0, Optional ByRef pmsFrmDist As Object = Nothing)
        Dim strSqlT As New System.Text.StringBuilder()
        ' From here on, any run-time error is skipped and execution continues with the next
        ' statement. A missing field, a failed Focus call or a short Split array therefore does
        ' not stop the rest of the load.
        On Error Resume Next
        Dim dtPro As DateTime
        Dim n As String
        Dim Rsnumberd, myTmpint, i1, MyIni, myint, Rs1 As Integer
        Dim X1, X2 As String
        Dim X3, X4 As String
        Dim i As Object
        Dim x As Integer
        Dim p As Integer
        Dim s As Object
        Dim cntr As Object
        Dim txtin As Object
        Dim myStr, myStr1 As String
        Dim tmpInt As Integer
        Dim inText As String
        Dim Rs As DAO.Recordset
        Dim Rs12 As DAO.Recordset
        Dim Rs13 As DAO.Recordset
        Dim tmpInd1 As Double
        Dim tmpStr1 As String
        Dim tmpStr As String
        Dim IntCnt As Integer
        Dim myval1 As Object
        Dim myval2 As Object
        Dim Tabl As String
        Dim oPCODENAME As String
        Dim oprPcodeShow As Integer

        Dim aa As Boolean

        ' Records that the party box should get focus. It is only acted on at the end of the
        ' routine, so it wins over every earlier Focus call and over aa.
        Dim givefocusTextParty As Boolean = False

        If callFrom = 3 Then

        End If


        ' When called with 1, the form is made visible and its loading panel hidden. DoEvents then
        ' lets it repaint before the slower database work below.
        If callFrom = 1 Then


            asFrm.Show()
            asFrm.pnlLoading.Visible = False
            Application.DoEvents()

        End If
        asFrm.Label33.Text = pms.batchName()
        asFrm.Label47.Text = pms.BatchToPrintName
        Dim P_ADORS As New ADODB.Recordset

        Dim discountL As Double
        Dim openingBal As Double
        Dim doCheckDistribution As Boolean = False

        DistributionLoadParameter(asFrm)

        p = 0
        dmSaleLoadFlag = 1

        ' The default "Rate" caption is only written when the label is empty, so a caption set
        ' earlier is kept.
        If asFrm.txtRatelabel(0).Text = "" Then asFrm.txtRatelabel(0).Text = "Rate"
        asFrm.Text707.Visible = False
        asFrm.Label43.Text = ""
        ' ShowCurrentBal is compared with both True and 1, so the balance labels appear whether
        ' the field holds a boolean or a numeric 1.
        If Mytable328.Fields("ShowCurrentBal").Value = True Or Mytable328.Fields("ShowCurrentBal").Value = 1 Then
            asFrm.Label42.Visible = True
            asFrm.Label43.Visible = True
        Else
            asFrm.Label42.Visible = False
            asFrm.Label43.Visible = False
        End If


        Dim a As Integer
        asFrm.Check2.Checked = True
        ' SalesExtrafield shows or hides Frame7 together with the Command22(1) button that belongs
        ' to it.
        If Mytable328.Fields("SalesExtrafield").Value = True Then
            asFrm.Frame7.Visible = True
            asFrm.Command22(1).Visible = True
        Else
            asFrm.Frame7.Visible = False
            asFrm.Command22(1).Visible = False
        End If

        ' The stopon flags below follow one rule. When a flag is False the control is taken out of
        ' the tab order. When it is True, most of them leave TabStop as it already was rather than
        ' setting it.
        If Mytable328.Fields("stoponcashcredit").Value = False Then
            asFrm.Combo9.TabStop = False
            asFrm.Text18.TabStop = False
        End If

        ' With stoponBillingOn at 0, Combo25 only loses its tab stop. At 2 it is disabled
        ' outright. Any other value leaves it untouched.
        If Mytable328.Fields("stoponBillingOn").Value = 0 Then
            asFrm.Combo25.TabStop = False
            'disabled state option in form load
        ElseIf Mytable328.Fields("stoponBillingOn").Value = 2 Then
            asFrm.Combo25.Enabled = False 'disabled state option in form load
        End If
        ' The three rupee-discount boxes and their three labels are switched as a group. They are
        ' either all visible and tab-stopped, or all hidden and skipped.
        If Mytable328.Fields("stoponRsDisinSale").Value = False Then
            asFrm.Text59.TabStop = False
            asFrm.Text24.TabStop = False
            asFrm.Text53.TabStop = False
            asFrm.Label64.Visible = False
            asFrm.Label31.Visible = False
            asFrm.Label29.Visible = False
            asFrm.Text59.Visible = False
            asFrm.Text24.Visible = False
            asFrm.Text53.Visible = False
        Else
            asFrm.Text59.TabStop = True
            asFrm.Text24.TabStop = True
            asFrm.Text53.TabStop = True
            asFrm.Label64.Visible = True
            asFrm.Label31.Visible = True
            asFrm.Label29.Visible = True
            asFrm.Text59.Visible = True
            asFrm.Text24.Visible = True
            asFrm.Text53.Visible = True

        End If

        ' Text1 can lose its tab stop through either salestoponbatch or stoponbatchtoprint being
        ' False. Neither branch ever sets it back to True.
        If Mytable328.Fields("salestoponbatch").Value = False Then
            asFrm.Text1.TabStop = False
        End If

        If Mytable328.Fields("stoponrate").Value = False Then
            asFrm.Text8.TabStop = False
        End If

        If Mytable328.Fields("stoponreplace").Value = False Then
            asFrm.Text45.TabStop = False
        End If
        If Mytable328.Fields("stopontax").Value = False Then
            asFrm.Combo10.TabStop = False

        End If
        ' Text22 appears only when MrpChangeonScheme is exactly 1.
        If Mytable328.Fields("MrpChangeonScheme").Value = 1 Then
            asFrm.Text22.Visible = True
        Else
            asFrm.Text22.Visible = False
        End If
        If Mytable328.Fields("stoponmaster").Value = False Then
            asFrm.Text57.TabStop = False
        End If
        If Mytable328.Fields("stoponmastertax").Value = False Then

            asFrm.Combo14.TabStop = False
        End If
        If Mytable328.Fields("stoponfree").Value = False Then
            asFrm.Text19.TabStop = False

        End If

        If Mytable328.Fields("stoponbatchtoprint").Value = False Then
            asFrm.Text1.TabStop = False
        End If
        ' The party address and mobile boxes are explicitly put into or out of the tab order,
        ' unlike most flags above.
        If Mytable328.Fields("stoponPartyAddress").Value = False Then
            asFrm.Text2.TabStop = False
            asFrm.Text3.TabStop = False
            asFrm.txtMobileNo.TabStop = False


        Else
            asFrm.Text2.TabStop = True
            asFrm.Text3.TabStop = True
            asFrm.txtMobileNo.TabStop = True

        End If
        ' A non-zero multidiscount locks Text32 and removes it from the tab order. Zero hides the
        ' extra discount boxes and Frame1 items 2 and 3 and makes Text32 editable.
        If Mytable328.Fields("multidiscount").Value <> 0 Then
            asFrm.Text32.TabStop = False
            asFrm.Text32.ReadOnly = True

        Else
            asFrm.Text222.Visible = False
            asFrm.Text223.Visible = False
            asFrm.Text32.TabStop = True
            asFrm.Text32.ReadOnly = False
            asFrm.Frame1(3).Visible = False
            asFrm.Frame1(2).Visible = False

        End If
        ' This runs after the multidiscount block, so a False saleStopOnDiscount removes Text32
        ' from the tab order even when that block just set TabStop to True.
        If saleStopOnDiscount = False Then
            asFrm.Text222.TabStop = False
            asFrm.Text223.TabStop = False
            asFrm.Text32.TabStop = False

        End If
        ' The refund box always starts at 0 on load.
        asFrm.txtRefundAmount.Text = 0
        If Mytable328.Fields("ShowRsCalAmt").Value = 0 Then
        ElseIf Mytable328.Fields("ShowRsCalAmt").Value = 1 Then
        ElseIf Mytable328.Fields("ShowRsCalAmt").Value = 2 Then
        End If

        If Mytable328.Fields("ShowRsAmtDis").Value = 0 Then
        ElseIf Mytable328.Fields("ShowRsAmtDis").Value = 1 Then
        ElseIf Mytable328.Fields("ShowRsAmtDis").Value = 2 Then
        End If

        ' With lockinvno set to 1, the invoice number box cannot be typed into; the number only
        ' comes from the numbering code below.
        If Mytable328.Fields("lockinvno").Value = 1 Then
            asFrm.Text5.ReadOnly = True
        Else
            asFrm.Text5.ReadOnly = False
        End If

        Dim loadX As String

        Dim crati As Integer
        Dim cbVal As Integer

        Dim grpName As String
        ' The operator's group name drives the lock rules. Each comparison lower-cases it, so
        ' "Manager" and "MANAGER" match as well.
        grpName = K_Mod_OPT_GROUP_FUNCTION.K_Return_Group(LoginOperator)

        ' Mode 3 of locksalerate locks the rate box only for the manager and operator groups;
        ' every other group may edit it. Other modes are handled further down when a salesperson
        ' is fixed.
        If Mytable328.Fields("locksalerate").Value = 3 Then
            If grpName.ToLower = "manager" Or grpName.ToLower = "operator" Then
                asFrm.Text8.ReadOnly = True
            Else
                asFrm.Text8.ReadOnly = False
            End If
        End If
        ' Same group rule as the rate lock, applied to all eight discount boxes at once.
        If Mytable328.Fields("locksalediscount").Value = 3 Then
            If LCase(grpName) = "manager" Or LCase(grpName) = "operator" Then
                asFrm.Text32.ReadOnly = True
                asFrm.Text24.ReadOnly = True
                asFrm.Text59.ReadOnly = True
                asFrm.Text53.ReadOnly = True
                asFrm.Text222.ReadOnly = True
                asFrm.Text223.ReadOnly = True
                asFrm.Text224.ReadOnly = True
                asFrm.Text225.ReadOnly = True

            Else
                asFrm.Text32.ReadOnly = False
                asFrm.Text24.ReadOnly = False
                asFrm.Text59.ReadOnly = False
                asFrm.Text53.ReadOnly = False
                asFrm.Text222.ReadOnly = False
                asFrm.Text223.ReadOnly = False
                asFrm.Text224.ReadOnly = False
                asFrm.Text225.ReadOnly = False

            End If
        End If
        ' Command2's caption tells apart a new bill ("&Accept") from an edit ("&Modify"). The same
        ' test decides the numbering and party branches later on.
        If asFrm.Command2.Text = "&Accept" Then
            asFrm.Text = "Whole Sale Entry"
        ElseIf asFrm.Command2.Text = "&Modify" Then
            asFrm.Text = "Whole Sale Edit"
        End If

        ' The form is cleared after the flag-driven settings and before the invoice number and
        ' party are filled, so those values survive the clear.
        DistributionClear(asFrm)

        Dim v As Integer
        v = 1
        ' v starts at 1 so that, if reading billseriessize fails and the error is skipped, the
        ' limit still comes out as 11. Otherwise it is the series size plus 10; a size of 3 allows
        ' 13 characters.
        v = Mytable328.Fields("billseriessize").Value
        asFrm.Text5.MaxLength = v + 10
        Dim R As Integer
        Dim myval As Object

        Dim ctrbox As Object

        ' The salesperson list is built when salespersonshow is True or 2. It uses PartyTableAll
        ' rows with accounttype 30 and StaffPerson 0 or 2.
        If Mytable328.Fields("salespersonshow").Value = True Or Mytable328.Fields("salespersonshow").Value = 2 Then
            asFrm.Combo18.Visible = True
            asFrm.Command8.Visible = True
            asFrm.Label32.Visible = True

            Dim paCode As Object
            paCode = oprPcode
            Dim dtt As New DataTable()
            Dim Msg As String = ""
            Dim dt As New DataTable("salesperson")
            dt.Columns.Add("pcode", Type.GetType("System.Int32"))
            dt.Columns.Add("rec", Type.GetType("System.String"))
            If PartyTableAll.Rows.Count > 0 Then
                Dim drr As DataRow()
                drr = PartyTableAll.Select("accounttype=30 and StaffPerson in(2,0)")
                For kk1 = 0 To drr.Length - 1
                    Dim dr As DataRow = dt.NewRow()
                    ' The display text is the name, three spaces and the trimmed code, for example
                    ' "RAM   105". The combo value stays the numeric pcode.
                    dr("rec") = drr(kk1)("pname") & ("   ") & drr(kk1)("pcode").ToString().Trim()

                    dr("pcode") = drr(kk1)("pcode")
                    dt.Rows.Add(dr)
                Next
            End If


            ' A blank row with pcode 0 goes in at index 0, so the combo can show no salesperson.
            Dim dr1 As DataRow = dt.NewRow()
            dr1("pcode") = 0
            dr1("rec") = ""
            dt.Rows.InsertAt(dr1, 0)

            asFrm.Combo18.DataSource = dt
            asFrm.Combo18.ValueMember = "pcode"
            asFrm.Combo18.DisplayMember = "rec"

            ' When the logged-in operator has a pcode, it is preselected. oprPcodeShow is then
            ' set, which locks the combo in the block below.
            If paCode > 0 Then
                oprPcodeShow = 1
                asFrm.Combo18.SelectedValue = paCode

            End If


        End If
        ' oprPcodeShow can only be 1 when the list was built and oprPcode is above zero. In that
        ' case the combo is disabled and the locks tighten. Any locksalerate above 0 except 3
        ' locks the rate for everyone, and any locksalediscount above 0 locks all discount boxes
        ' regardless of group.
        If oprPcodeShow = 1 Then
            asFrm.Combo18.Enabled = False
            If Mytable328.Fields("locksalerate").Value > 0 Then
                If Mytable328.Fields("locksalerate").Value = 3 Then
                    If grpName.ToLower = "manager" Or grpName.ToLower = "operator" Then
                        asFrm.Text8.ReadOnly = True
                    Else
                        asFrm.Text8.ReadOnly = False
                    End If
                Else
                    asFrm.Text8.ReadOnly = True
                End If

            End If
            If Mytable328.Fields("locksalediscount").Value > 0 Then
                asFrm.Text32.ReadOnly = True
                asFrm.Text24.ReadOnly = True
                asFrm.Text59.ReadOnly = True
                asFrm.Text53.ReadOnly = True
                asFrm.Text222.ReadOnly = True
                asFrm.Text223.ReadOnly = True
                asFrm.Text224.ReadOnly = True
                asFrm.Text225.ReadOnly = True
            End If
        Else
            ' Without a fixed salesperson, the combo stays selectable and only the group-based
            ' rate lock of mode 3 applies.
            asFrm.Combo18.Enabled = True
            If oPCODENAME <> "" Then
                asFrm.Combo18.Text = oPCODENAME
            End If
            If Mytable328.Fields("locksalerate").Value = 3 Then
                If grpName.ToLower = "manager" Or grpName.ToLower = "operator" Then
                    asFrm.Text8.ReadOnly = True
                Else
                    asFrm.Text8.ReadOnly = False
                End If
            End If
        End If


        asSetCursorStopAccordingToParameter(asFrm)

        ' New bill path. The invoice or serial number is produced according to Mytable1000 prodid:
        ' 1 uses bill series, 2 a running serial, 3 a per-date serial with a computed invoice
        ' number, and 4 shows the serial box only.
        If asFrm.Command2.Text = "&Accept" Then
            asFrm.Command2.Text = "&Accept"
            asFrm.Command4.Text = "Accept &Print"
            asFrm.Text5.Visible = True
            asFrm.Label4.Visible = True
            ' Default remarks come from Mytable327 disremarks when it has a row and the value is
            ' not null.
            If Mytable327.RecordCount > 0 Then
                If Not (IsDBNull(Mytable327.Fields("disremarks").Value)) Then
                    asFrm.Text37.Text = Mytable327.Fields("disremarks").Value.ToString.Trim
                End If
            End If
            asFrm.TextParty.Text = ""
            asFrm.Text5.Text = ""
            Dim dcVal As Integer = 0
            Dim defbillSeries As String = ""
            ' Bill-series mode. Every SALE row in BillSeries adds its seriesname to Combo17 once;
            ' duplicates are skipped by the Contains check.
            If Mytable1000.Fields("prodid").Value = 1 Then
                asFrm.Text56.Visible = False
                Dim Rs2 As DAO.Recordset
                Dim tmpType As String

                Rs2 = pms.Db.OpenRecordset("select * from BillSeries where BillType='" & "SALE" & "'", DAO.RecordsetTypeEnum.dbOpenDynaset)

                If Rs2.RecordCount > 0 Then
                    Rs2.MoveFirst()
                    asFrm.Combo17.Visible = True
                    asFrm.Command5.Visible = True

                    Do While Not Rs2.EOF
                        tmpType = Rs2.Fields("seriesname").Value.ToString.Trim
                        If Not asFrm.Combo17.Items.Contains(tmpType) Then
                            asFrm.Combo17.Items.Add(tmpType)
                        End If
                        ' Each row with isdefault above zero overwrites the default. If several
                        ' rows are marked, the last one read becomes defbillSeries. Its retailUse
                        ' of 1 also turns on useBillSeriesForRetail.
                        If Rs2.Fields("isdefault").Value > 0 Then
                            dcVal = Rs2.Fields("isdefault").Value
                            defbillSeries = Rs2.Fields("seriesname").Value

                            If Rs2.Fields("retailUse").Value = 1 Then
                                useBillSeriesForRetail = True
                            End If
                            saleDefSeries = True

                        End If
                        Rs2.MoveNext()
                    Loop

                    ' With exactly one series and nothing shown yet, that series is selected
                    ' automatically.
                    If asFrm.Combo17.Items.Count = 1 Then
                        If String.IsNullOrWhiteSpace(asFrm.Combo17.Text) Then
                            asFrm.Combo17.SelectedIndex = 0
                        End If

                    End If

                    ' Defaults are only applied when lblDrillDown is blank. A default series fills
                    ' an empty combo. Without one, a positive saledefpcode picks the first series
                    ' in the list.
                    If asFrm.lblDrillDown.Text.Trim = "" Then
                        If defbillSeries <> "" Then
                            If Trim(asFrm.Combo17.Text) = "" Then
                                asFrm.Combo17.Text = defbillSeries
                            End If
                        Else
                            If Val(Mytable328.Fields("saledefpcode").Value.ToString) > 0 Then
                                asFrm.Combo17.Text = asFrm.Combo17.Items.Item(0)
                                saleDefSeries = True
                            End If
                        End If
                    End If

                    ' An empty series selection goes to the prompt path below. A chosen series
                    ' goes to the Mytable341 seek path.
                    myval = asFrm.Combo17.Text

                    If Len(LTrim(RTrim(myval))) = 0 Then
                        ' With the stop-on-series menu unchecked and callFrom 0, the first series
                        ' is forced and its dropdown opened. The next number is then written into
                        ' Text5 by JK_NewMultiSeriesNo_SeriesSALE. Both branches do the same thing
                        ' whatever the operator-wise party count is.
                        If PopupMenuFrm1.mnuStopCursorOnBillSeries.Checked = False Then

                            If callFrom = 0 Then
                                If asOperatorWisePartyForSaleTOUTPackCount = 0 Then
                                    asFrm.Combo17.Text = asFrm.Combo17.Items.Item(0)
                                    asFrm.Combo17.DroppedDown = True
                                    If asFrm.lblDrillDown.Text.Trim = "" Then
                                        pmsessgb.JK_NewMultiSeriesNo_SeriesSALE(asFrm.Text5, asFrm.Combo17.Text, asFrm.Text6.Text, asFrm.Text78.Text, 0, asFrm.Handle.ToInt32, False)

                                    End If
                                    ' invnoRun marks that numbering was attempted.
                                    ' SaleInvNoinProcess is raised only when no number came back
                                    ' into Text5.
                                    invnoRun = True
                                    If asFrm.Text5.Text.Trim = "" Then
                                        SaleInvNoinProcess = True
                                    End If

                                Else
                                    asFrm.Combo17.Text = asFrm.Combo17.Items.Item(0)
                                    asFrm.Combo17.DroppedDown = True
                                    If asFrm.lblDrillDown.Text.Trim = "" Then
                                        pmsessgb.JK_NewMultiSeriesNo_SeriesSALE(asFrm.Text5, asFrm.Combo17.Text, asFrm.Text6.Text, asFrm.Text78.Text, 0, asFrm.Handle.ToInt32, False)

                                    End If
                                    invnoRun = True
                                    If asFrm.Text5.Text.Trim = "" Then
                                        SaleInvNoinProcess = True
                                    End If


                                End If


                                ' When more than one operator-wise party is available, the cursor
                                ' is sent to the party box at the end of the load.
                                If asOperatorWisePartyForSaleTOUTPackCount > 1 Then
                                    SalePartyFocusOnLoad = 1
                                    If callFrom = 0 Then
                                        givefocusTextParty = True
                                    End If
                                End If

                            Else

                                asFrm.Text6.Focus()

                            End If
                        Else
                            ' With the stop-on-series menu checked, a normal load (callFrom 0)
                            ' puts the cursor on the series combo, and any other caller on the
                            ' date box. The series count does not change this.
                            If asFrm.Combo17.Items.Count > 1 Then

                                If callFrom = 0 Then
                                    asFrm.Combo17.Focus()
                                Else
                                    asFrm.Text6.Focus()
                                End If
                            Else
                                If callFrom = 0 Then
                                    asFrm.Combo17.Focus()
                                Else
                                    asFrm.Text6.Focus()

                                End If

                            End If
                        End If
                    Else

                        ' The chosen series is looked up through the BillSeries1 index. myint
                        ' becomes its SeriesSize plus 1, or 1 when there is no match; a SeriesSize
                        ' of 3 gives 4.
                        Mytable341.Index = "BillSeries1"

                        Mytable341.Seek("=", myval)

                        If Mytable341.NoMatch = False Then
                            myint = Mytable341.Fields("SeriesSize").Value + 1

                        Else
                            myint = 1
                        End If
                        inText = "Invno"
                        myval2 = myint
                        Tabl = "Sale"
                        myval1 = myval

                        inText = "Invno"
                        myval2 = myint
                        Tabl = "Sale"
                        myval1 = myval

                        ' When called with 1, no invoice number is generated here. Text5 stays as
                        ' DistributionClear left it, and SaleInvNoinProcess is raised if it is
                        ' empty.
                        If Not (callFrom = 1) Then
                            If asFrm.lblDrillDown.Text.Trim = "" Then
                                pmsessgb.JK_NewMultiSeriesNo_SeriesSALE(asFrm.Text5, asFrm.Combo17.Text, asFrm.Text6.Text, asFrm.Text78.Text, 0, asFrm.Handle.ToInt32, False)
                            End If
                            invnoRun = True
                        End If

                        If asFrm.Text5.Text.Trim = "" Then
                            SaleInvNoinProcess = True
                        End If
                        ' If the menu is unchecked and there is no default party code, the party
                        ' box receives focus at the end. If the menu is checked, a normal load
                        ' focuses the series combo instead.
                        If PopupMenuFrm1.mnuStopCursorOnBillSeries.Checked = False Then
                            If Val(Mytable328.Fields("saledefpcode").Value.ToString) = 0 Then
                                If callFrom = 0 Then
                                    givefocusTextParty = True
                                End If
                            End If

                        Else
                            If callFrom = 0 Then
                                asFrm.Combo17.Focus()
                            Else
                                SalePartyFocusOnLoad = 1
                                If callFrom = 0 Then
                                    givefocusTextParty = True
                                End If
                            End If

                        End If


                        ' A positive bookno shows Text707 with the value Sk_CheckDtBSize derives
                        ' from the new invoice number and the series size.
                        If Mytable328.Fields("bookno").Value > 0 Then
                            asFrm.Text707.Visible = True
                            i1 = Sk_CheckDtBSize(asFrm.Text5.Text, Mytable328.Fields("billseriessize").Value)
                            asFrm.Text707.Text = i1
                        Else
                            asFrm.Text707.Visible = False
                        End If
                    End If
                Else
                    ' No SALE series exist. The number is generated with an empty series name, and
                    ' MyIni falls back to 1 when BillSeriesSize is null.
                    If Not IsDBNull(Mytable328.Fields("BillSeriesSize").Value) Then
                        MyIni = Mytable328.Fields("BillSeriesSize").Value
                    Else
                        MyIni = 1
                    End If
                    If asFrm.lblDrillDown.Text.Trim = "" Then
                        pmsessgb.JK_NewMultiSeriesNo_SeriesSALE(asFrm.Text5, "", asFrm.Text6.Text, asFrm.Text78.Text, 0, asFrm.Handle.ToInt32, False)
                    End If
                    invnoRun = True

                    If asFrm.Text5.Text.Trim = "" Then
                        SaleInvNoinProcess = True
                    End If

                    If Mytable328.Fields("bookno").Value > 0 Then
                        asFrm.Text707.Visible = True
                        i1 = Sk_CheckDtBSize(asFrm.Text5.Text, Mytable328.Fields("billseriessize").Value)
                        asFrm.Text707.Text = i1
                    Else
                        asFrm.Text707.Visible = False
                    End If
                    ' A single operator-wise party is filled into the party box and looked up. On
                    ' a normal load with the menu unchecked, aa sends the cursor to the product
                    ' box.
                    If asOperatorWisePartyForSaleTOUTPackCount = 1 Then
                        asFrm.TextParty.Text = asOperatorWisePartyForSaleTOUTPack
                        txtin = PartyShowPcodePNameFindWCity(asFrm.TextParty, 0)

                        If callFrom = 0 Then
                            If PopupMenuFrm1.mnuStopCursorOnBillSeries.Checked = False Then
                                aa = True
                            Else
                                asFrm.Combo17.Focus()
                            End If

                        End If
                    Else
                        ' A positive saledefpcode prefills that party. The lookup result is split
                        ' on ";" into four parts: the first two go to txtCommon(4) and (5), the
                        ' third to Combo25 and the fourth to Label65. A result with fewer parts
                        ' raises an index error that is skipped.
                        If Mytable328.Fields("saledefpcode").Value > 0 Then

                            asFrm.TextParty.Text = Mytable328.Fields("saledefpcode").Value
                            asFrm.TextParty.AccessibleDescription = Mytable328.Fields("saledefpcode").Value
                            saleDefSeries = True
                            txtin = PartyShowPcodePNameFindWCity(asFrm.TextParty, 0)
                            If txtin.ToString.Trim.Length > 0 Then
                                Dim strAdd() As String

                                strAdd = Split(txtin, ";")

                                asFrm.txtCommon(4).Text = strAdd(0)
                                asFrm.txtCommon(5).Text = strAdd(1)
                                asFrm.Combo25.Text = strAdd(2)
                                asFrm.Label65.Text = strAdd(3)


                                ' Supply labels are chosen by comparing the company statecode with
                                ' txtCommon(5), and by whether Label65 is non-empty. Equal codes
                                ' with a non-empty Label65 give "Intra-State Supply" and
                                ' "Registered State Supply". Different codes with an empty Label65
                                ' give "Inter-State Supply" and "Un-Registered Inter-State
                                ' Supply".
                                If Mytable1000.Fields("statecode").Value = asFrm.txtCommon(5).Text Then
                                    asFrm._LabelShow_36.Text = "Intra-State Supply"
                                    If asFrm.Label65.Text <> "" Then
                                        asFrm._LabelShow_34.Text = "Registered State Supply"
                                    Else
                                        asFrm._LabelShow_34.Text = "Un-Registered State Supply"
                                    End If

                                Else
                                    asFrm._LabelShow_36.Text = "Inter-State Supply"
                                    If asFrm.Label65.Text <> "" Then
                                        asFrm._LabelShow_34.Text = "Registered Inter-State Supply"
                                    Else
                                        asFrm._LabelShow_34.Text = "Un-Registered Inter-State Supply"
                                    End If

                                End If
                            End If
                            If callFrom = 0 Then
                                If PopupMenuFrm1.mnuStopCursorOnBillSeries.Checked = False Then
                                    aa = True
                                Else
                                    asFrm.Combo17.Focus()

                                End If
                            End If

                        Else
                            SalePartyFocusOnLoad = 1
                            If callFrom = 0 Then
                                givefocusTextParty = True
                            End If
                        End If
                    End If
                End If


            ElseIf Mytable1000.Fields("prodid").Value = 2 Then
                ' Running-serial mode. The invoice box is hidden and the date box moved to the
                ' top. The serial box Text56 is placed just right of the date box.
                asFrm.Text5.Visible = False
                asFrm.Text56.Visible = True
                asFrm.lblSno.Visible = True
                asFrm.Label5.SetBounds(asFrm.Label5.Left, asFrm.Label5.Top, asFrm.Label5.Width, asFrm.Label5.Height)
                asFrm.Text6.SetBounds(asFrm.Text6.Left, 7, asFrm.Text6.Width, asFrm.Text6.Height)

                asFrm.lblSno.SetBounds(asFrm.Text6.Left + asFrm.Text6.Width + 7, asFrm.lblSno.Top, asFrm.lblSno.Width, asFrm.lblSno.Height)
                asFrm.Text56.SetBounds(asFrm.Text56.Left + asFrm.Text56.Width, asFrm.Text56.Top, asFrm.Text56.Width, asFrm.Text56.Height)
                asFrm.Text6.Focus()
                asFrm.Label4.Visible = False

                X1 = ""
                ' The next serial is the highest numberd in all sales plus 1. A maximum of 41
                ' gives 42, and an empty table or a non-positive maximum gives 1.
                X1 = "select max(numberd) as pw from sale"


                p = 0
                Rs = pms.Db.OpenRecordset(X1, DAO.RecordsetTypeEnum.dbOpenDynaset)
                Rsnumberd = Rs.RecordCount
                If Rsnumberd > 0 Then
                    If Rs.Fields("pw").Value > 0 Then
                        asFrm.Text56.Text = Rs.Fields("pw").Value + 1
                    Else
                        asFrm.Text56.Text = "1"
                    End If
                Else
                    asFrm.Text56.Text = "1"
                End If

            ElseIf Mytable1000.Fields("prodid").Value = 3 Then
                ' Per-date serial mode. The label, date box, serial label and serial box are laid
                ' out left to right with 7-pixel gaps between the first three, starting at the
                ' series combo's left edge.
                asFrm.Text5.Visible = False
                asFrm.Text56.Visible = True
                asFrm.lblSno.Visible = True


                asFrm.Label5.SetBounds(asFrm.Combo17.Left, asFrm.Label5.Top, asFrm.Label5.Width, asFrm.Label5.Height)
                asFrm.Text6.SetBounds(asFrm.Label5.Left + asFrm.Label5.Width + 7, asFrm.Text6.Top, asFrm.Text6.Width, asFrm.Text6.Height)
                asFrm.lblSno.SetBounds(asFrm.Text6.Left + asFrm.Text6.Width + 7, asFrm.lblSno.Top, asFrm.lblSno.Width, asFrm.lblSno.Height)
                asFrm.Text56.SetBounds(asFrm.lblSno.Left + asFrm.lblSno.Width, asFrm.Text56.Top, asFrm.Text56.Width, asFrm.Text56.Height)

                asFrm.Text6.Focus()
                asFrm.Label4.Visible = False

                ' The Access date literal is built from character positions 4-5, 1-2 and 7-10 of
                ' dtPro's text, in month-day-year order. With day-first text such as 05/03/2024 it
                ' becomes #03-05-2024#, so the serial counts only that day's sales.
                dtPro = Format(CDate(asFrm.Text6.Text), "dd/MM/yyyy")
                X1 = "select max(numberd) as pw from sale where (invdate=#" & Mid(dtPro, 4, 2) & "-" & Mid(dtPro, 1, 2) & "-" & Mid(dtPro, 7, 4) & "#)"

                Rs = pms.Db.OpenRecordset(X1, DAO.RecordsetTypeEnum.dbOpenDynaset)
                p = 0
                Rs1 = Rs.RecordCount
                If Rs1 > 0 Then
                    If Rs.Fields("pw").Value > 0 Then
                        asFrm.Text56.Text = Rs.Fields("pw").Value + 1
                    Else
                        asFrm.Text56.Text = "1"
                    End If
                Else
                    asFrm.Text56.Text = "1"
                End If
                ' MyIni is the character position where the numeric part of invno starts, taken
                ' from BillSeriesSize when that is above 1; otherwise 1, which reads the whole
                ' string.
                If Mytable328.Fields("BillSeriesSize").Value > 1 Then
                    MyIni = Mytable328.Fields("BillSeriesSize").Value
                Else
                    MyIni = 1
                End If

                ' Val of Mid from position MyIni strips the first MyIni minus 1 characters. With
                ' MyIni 3, "AB105" reads as 105, and the new invoice number becomes 106. With no
                ' sales or a null maximum it becomes 1.
                X1 = "select max(val(mid(sale.invno," & MyIni.ToString.Trim & "))) as aa1 from sale"
                Rs12 = pms.Db.OpenRecordset(X1, DAO.RecordsetTypeEnum.dbOpenDynaset)
                p = 0
                p = Rs12.RecordCount
                If p > 0 Then
                    If Not IsDBNull(Rs12.Fields("aa1").Value) Then
                        asFrm.Text5.Text = Rs12.Fields("aa1").Value + 1
                    Else
                        asFrm.Text5.Text = "1"
                    End If
                Else
                    asFrm.Text5.Text = "1"
                End If
            ElseIf Mytable1000.Fields("prodid").Value = 4 Then
                asFrm.Text5.Visible = False
                asFrm.Text56.Visible = True
                asFrm.Text6.Focus()
                asFrm.Label4.Visible = False
            End If

        ElseIf asFrm.Command2.Text = "&Modify" Then
            asFrm.Text5.Text = ""

            asFrm.Text5.Focus()

        End If

        ' The distribution combos are filled after numbering, and before the party prefill that
        ' follows.
        P_ComboAddDistribution(asFrm)
        If asFrm.Command2.Text = "&Modify" Then

        End If


        ' The party prefill runs again here for every prodid mode, not only bill-series mode. The
        ' default party is looked up by passing saledefpcode as the second argument instead of
        ' reading it from the party box.
        If asFrm.Command2.Text = "&Accept" Then
            If asOperatorWisePartyForSaleTOUTPackCount = 1 Then
                asFrm.TextParty.Text = asOperatorWisePartyForSaleTOUTPack
                txtin = PartyShowPcodePNameFindWCity(asFrm.TextParty, 0)

                If callFrom = 0 Then
                    If PopupMenuFrm1.mnuStopCursorOnBillSeries.Checked = False Then
                        aa = True
                    Else
                        asFrm.Combo17.Focus()
                    End If

                End If

            Else
                If Mytable328.Fields("saledefpcode").Value > 0 Then
                    txtin = PartyShowPcodePNameFindWCity(asFrm.TextParty, Mytable328.Fields("saledefpcode").Value)
                    asFrm.TextParty.AccessibleDescription = Mytable328.Fields("saledefpcode").Value.ToString
                    If txtin.ToString.Trim.Length > 0 Then

                        Dim strAdd() As String
                        strAdd = Split(txtin, ";")
                        ' Same four-part split and place-of-supply labelling as in the bill-series
                        ' branch.
                        asFrm.txtCommon(4).Text = strAdd(0)
                        asFrm.txtCommon(5).Text = strAdd(1)
                        asFrm.Combo25.Text = strAdd(2)
                        asFrm.Label65.Text = strAdd(3)


                        If Mytable1000.Fields("statecode").Value = asFrm.txtCommon(5).Text Then
                            asFrm._LabelShow_36.Text = "Intra-State Supply"
                            If asFrm.Label65.Text <> "" Then
                                asFrm._LabelShow_34.Text = "Registered State Supply"
                            Else
                                asFrm._LabelShow_34.Text = "Un-Registered State Supply"
                            End If
                        Else
                            asFrm._LabelShow_36.Text = "Inter-State Supply"
                            If asFrm.Label65.Text <> "" Then
                                asFrm._LabelShow_34.Text = "Registered Inter-State Supply"
                            Else
                                asFrm._LabelShow_34.Text = "Un-Registered Inter-State Supply"
                            End If

                        End If
                    End If

                    If callFrom = 0 Then
                        If PopupMenuFrm1.mnuStopCursorOnBillSeries.Checked = False Then
                            aa = True
                        Else
                            asFrm.Combo17.Focus()

                        End If
                    End If
                End If
            End If
        End If

        ' godown off hides the godown combo and its button and clears useSaleFromShop. On shows
        ' both; a null value matches neither branch.
        If Mytable328.Fields("godown").Value = False Then
            asFrm.Combo16.Visible = False
            asFrm.Command21.Visible = False
            useSaleFromShop = False
        ElseIf Mytable328.Fields("godown").Value = True Then
            asFrm.Combo16.Visible = True
            asFrm.Command21.Visible = True
        End If

        ' With salespersonshow at 2, the salesperson combo joins the tab order at index 44.
        If Mytable328.Fields("salespersonshow").Value = 2 Then
            asFrm.Combo18.TabIndex = 44
            asFrm.Combo18.TabStop = True
        End If

        ' stoponpurexcise 2 also makes Text44 editable. Either way Text44, Label30 and Text79 are
        ' made visible.
        If Mytable328.Fields("stoponpurexcise").Value = 2 Then
            asFrm.Text44.Visible = True
            asFrm.Text44.ReadOnly = False
            asFrm.Label30.Visible = True
            asFrm.Text79.Visible = True

        Else
            asFrm.Text44.Visible = True
            asFrm.Label30.Visible = True
            asFrm.Text79.Visible = True
        End If

        ' A visible time box gets the current time in 12-hour form, for example "02:30 PM".
        If asFrm.txtTime.Visible = True Then asFrm.txtTime.Text = Format(Now(), "hh:mm tt")


        ' Item 8 of the Label150 array follows the godown flag. The Count and UBound checks
        ' (UBound < 8 = False means UBound is at least 8) keep the code from indexing an element
        ' that does not exist.
        If Mytable328.Fields("godown").Value = False Then
            If Not asFrm.Label150 Is Nothing Then
                If asFrm.Label150.Count() > 8 Then
                    If asFrm.Label150.UBound < 8 = False Then
                        asFrm.Label150(8).Visible = False
                    End If
                End If
            End If
        ElseIf Mytable328.Fields("godown").Value = True Then
            If Not asFrm.Label150 Is Nothing Then
                If asFrm.Label150.Count() > 8 Then
                    If asFrm.Label150.UBound < 8 = False Then
                        asFrm.Label150(8).Visible = True
                    End If
                End If
            End If
        End If

        ' Text707 visibility is set again from bookno, without touching the text filled earlier.
        If Mytable328.Fields("bookno").Value > 0 Then
            asFrm.Text707.Visible = True
        Else
            asFrm.Text707.Visible = False
        End If
        ' Item 7 of Label150 follows the salesperson setting, with the same bounds guard against a
        ' missing element.
        If Mytable328.Fields("salespersonshow").Value = True Or Mytable328.Fields("salespersonshow").Value = 2 Then
            If Not asFrm.Label150 Is Nothing Then
                If asFrm.Label150.Count() >= 7 Then
                    If asFrm.Label150.UBound < 7 = False Then
                        asFrm.Label150(7).Visible = True
                    End If
                End If
            End If
        Else
            If Not asFrm.Label150 Is Nothing Then
                If asFrm.Label150.Count() >= 7 Then
                    If asFrm.Label150.UBound < 7 = False Then
                        asFrm.Label150(7).Visible = False
                    End If
                End If
            End If
        End If


        ' The SMS check box is set up for the SALE document type.
        asCheckSMSAbility("SALE", asFrm.chSendSMS)
        ' When a default party code is configured, the item-entry fields keep their current
        ' contents. Otherwise every product-line box, label and discount field is reset for the
        ' first item.
        If Val(Mytable328.Fields("saledefpcode").Value.ToString) > 0 Then
        Else
            asFrm.lblPartyPendingInfo.Text = ""
            asFrm.Picture1.Visible = False
            asFrm.lblGeneralDiscount.Text = ""
            asFrm.TextPrd.Text = ""
            asFrm.TextPrd.AccessibleDescription = 0
            asFrm.Text13.Text = ""
            asFrm.Text8.Text = ""
            asFrm.Text23.Text = ""
            asFrm.Text16.Text = ""
            asFrm.Text17.Text = ""
            asFrm.Text9.Text = ""
            asFrm.Text19.Text = ""
            asFrm.Text45.Text = ""
            asFrm.Text224.Text = 0
            asFrm.Text225.Text = 0
            asFrm.Label14.Text = ""
            If less <> 0 Then
                asFrm.Text32.Text = less.ToString.Trim
            Else
                asFrm.Text32.Text = "0.00"
            End If

            asFrm.Text15.Text = "0"
            asFrm.Text28.Text = ""
            asFrm.Text59.Text = ""
            asFrm.Text53.Text = ""
            asFrm.Text33.Text = ""
            asFrm.Text35.Text = ""
            asFrm.Text54.Text = ""
            asFrm.Text41.Text = ""
            asFrm.Text21.Text = ""
            asFrm.Text42.Text = ""
            asFrm.Text43.Text = ""
            asFrm.Text22.Text = ""
            asFrm.Combo10.Text = ""
            If asFrm.Combo16.Enabled = True Then
                asFrm.Combo16.Text = ""
            End If
            asFrm.Text32.Text = "0.00"
            asFrm.Text15.Text = "0"
            asFrm.Text28.Text = ""
            asFrm.Text51.Text = ""
            asFrm.Textprddetail.Text = ""
            asFrm.Label69.Text = "Box(Unit)"
            asFrm.Text1.Text = ""
            asFrm.Text44.Text = ""
            asFrm.Text34.Text = ""
            asFrm.Text24.Text = ""
            asFrm.Text7.Text = ""
            asFrm.Text222.Text = ""
            asFrm.Text223.Text = ""
            asFrm.Text27.Text = ""
            asFrm.Frame2.Visible = False
            asFrm.Label16.Visible = False
            asFrm.Label17.Visible = False
            asFrm.Label7.Visible = False
            asFrm.Label13.Visible = False
            asFrm.Label14.Visible = False
            asFrm.Label15.Visible = False
            asFrm.Label20.Visible = False
            asFrm.Label18.Visible = False
            asFrm.Label61.Visible = False
            asFrm.Label60.Visible = False
            asFrm.Label24.Visible = False
            asFrm.Label21.Visible = False
            asFrm.Label26.Visible = False
            asFrm.Label25.Visible = False

            asFrm.Label72(0).Visible = False
            asFrm.Label73(0).Visible = False
            asFrm.lblGeneralDiscount.Text = ""
            asFrm.lblScheme1.Text = ""
            asFrm.Label300.Text = ""
            asFrm.txtBatchToPrint2.Text = ""

            asFrm.lblCurRate(19).Text = "0.00"
            asFrm.lblTotCases(2).Text = ""
            asFrm.lblTotCases(0).Text = ""
            asFrm.Label86.Text = ""
            asFrm.lblWeight.Text = "Wt.:"
            asFrm.lblWeight.Tag = ""
            asFrm.Command22(1).TabStop = False
            asFrm.Command22(2).TabStop = False
            ' Under GST the party tax-number label gets its "GSTIN: " prefix.
            If pmsGSTActive = True Then
                asFrm.LabelShow(32).Text = "GSTIN: "
            End If
            asFrm.Frame6.Enabled = True
            ' sectorId is refreshed from Mytable1000 on each load that resets the item fields.
            sectorId = Mytable1000.Fields("sectorid").Value
            ' The expiry mask is a full day/month/year date when UseDateInDMY is set, and
            ' month/year otherwise.
            asFrm.txtExpPrint.Mask = If(UseDateInDMY, "##/##/####", "##/####")
        End If

        ' txtTmpInv keeps a copy of the invoice number as it stood when loading finished.
        asFrm.txtTmpInv.Text = asFrm.Text5.Text
        ' Focus is applied last so it overrides the Focus calls made earlier. The party box takes
        ' priority; the product box gets focus only when aa was set and the party box was not
        ' requested.
        If givefocusTextParty = True Then
            asFrm.TextParty.Focus()
        Else
            If aa = True Then
                asFrm.TextPrd.Focus()
            End If

        End If


    End Sub

End Module
