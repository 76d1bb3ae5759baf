' Handles key presses in the quantity box (Text23) of the sale entry form, with each shortcut
' tested in turn, so one press can match more than one block. Plain D recalculates pack,
' tax-inclusive rate and totals. Space applies a quantity scheme. Ctrl+D or F11 fills the scheme
' box Text42, either from the batch's latest purchase or transfer-in or from the scheme master, as
' chosen by the settings record pms.Mytable328. Other keys convert the quantity to pieces, open
' the F2/F3 quantity panels or the multi-unit panel, or pass control to batch and scheme helpers.
' The work shares the form's controls, the form-level q1 and the DAO database pms.Db.
Imports DateFormatDll
Imports Microsoft.Office.Interop.Access.Dao
Imports DAO = Microsoft.Office.Interop.Access.Dao

Partial Class Form3
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on every KeyDown in the quantity box, before any of the form's own key handling that
    ''' Keyb may do.
    ''' </summary>
    Public Sub Text23_KeyDown(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text23.KeyDown
        ' Any runtime error, such as a failed recordset open or a bad conversion, makes execution
        ' carry on with the next statement. Variables then keep their earlier or default values.
        On Error Resume Next
        Dim sGstNo As String
        Dim pcode As Long
        Dim afromdate As Date
        Dim rRsDpDataNew As Recordset
        Dim iLoopC As Integer
        Dim TempNUM, TempDEN As Double
        Dim Denmin As Integer
        Dim autoschemelastupdate As Integer
        Dim msel As Integer
        Dim oScheme As Object
        Dim Scheme1, Scheme2 As Integer
        Dim z As pmsClsMultiUnit_UC
        Dim rrsCpack As Recordset
        Dim iPrd As Integer
        Dim DTemp As String
        Dim sCpack As String

        ' PageUp moves focus back to the product box without validating the quantity.
        If e.KeyCode = System.Windows.Forms.Keys.PageUp Then
            TextPrd.Focus()
        End If
        If e.KeyCode = System.Windows.Forms.Keys.PageDown Then
            ' PageDown first runs the quantity validation with a non-cancelled event and then the
            ' Command1 click, in that order, so the click sees a validated quantity.
            Call Text23_Validating(True, New System.ComponentModel.CancelEventArgs(False))
            Call Command1_Click(Command1, New System.EventArgs)
        End If
        ' Keyb receives every key, including the ones handled below.
        Call Keyb(e)
        If e.Control = False And e.Alt = False And e.Shift = False Then
            ' Only an unmodified D lands here. Ctrl+D is handled further down as the scheme
            ' shortcut.
            If e.KeyCode = System.Windows.Forms.Keys.D Then
                'DUE DATE CALCULATION
                DTemp = "" : sCpack = PmsUtl.SKP_ReturnCpack(Val(TextPrd.AccessibleDescription), Text23, Text51.Text, Text8, DTemp, "SALE") : Text51.Text = sCpack : Text51.Tag = DTemp
                ' Recomputes the tax-inclusive rate from the rate box Text8, the tax plan Combo10
                ' and Text43, after the pack value has been written into Text51.
                Call AutoCalculateTaxInclusiveRate(Text8.Text, Combo10.Text, Text43.Text)
                ' When this guard returns True, the handler stops before the sale-rate and total
                ' recalculation.
                If pmsStopRepeatedExecutionDoubleType(Text8, False, True) = True Then Exit Sub
                ' The inclusive sale rate is applied only when no sale plan is shown or entered.
                If txtSalePlan.Visible = False Or txtSalePlan.Text = "" Then
                    SaleRateInclusiveRateSale(Combo10.Text, Text8, Val(TextPrd.AccessibleDescription), Text13, TextParty, Val(Text43.Text), Val(txtDoInclusiveDiscount.Text), Combo25.Text, 0)
                End If
                ' Totals are recalculated last, so they include the rate changes above.
                Call DistributionCalTotal(Me)
            End If
        End If
        If e.KeyCode = System.Windows.Forms.Keys.Space Then
            ' FOR COMPRESS VERSION: GROUP SCHEME CALCULATION
            If Val(Text19.Text) <> 0 Then ''Not Execute any Value in Quantity scheme Text Box
            Else
                ' Passes the product code, quantity, date box Text6, txtPcode and batch Text13,
                ' plus the quantity and scheme-quantity boxes, so the helper can write its results
                ' back.
                Call P_QtyScheme_Sale(Me, Val(TextPrd.AccessibleDescription), Val(Text23.Text), Text6.Text, txtPcode.Text, Text13.Text, Text23, Text19)
            End If
        End If
        If (e.Control = True And e.KeyCode = System.Windows.Forms.Keys.D) Or e.KeyCode = System.Windows.Forms.Keys.F11 Then
            ' A positive Text41 value becomes the rate and is also kept in the rate box's Tag.
            If Val(Text41.Text) > 0 Then
                Text8.Text = Val(Text41.Text) : Text8.Tag = Val(Text41.Text)

            End If
            ' Clears Text41 and zeroes Text19, so the scheme text replaces any quantity scheme.
            Text41.Text = "" : Text19.Text = 0
            Text42.Focus()
            ' q1 is form-level and starts at 1 here. In the scheme-master branch it holds the
            ' first scheme number.
            q1 = 1

            ' Automatic scheme filling runs only when the settings field schemeautosale is zero or
            ' more. autoschemesalefrom then picks the source.
            If pms.Mytable328.Fields("schemeautosale").Value >= 0 Then
                If pms.Mytable328.Fields("autoschemesalefrom").Value = 1 Then '' scheme of the last purchase or transfer in of the batch
                    Dim msel2 As Object
                    msel2 = 0
                    Dim sOrderNo As String
                    sOrderNo = TextParty.Text
                    Dim lOrderNo As Long
                    lOrderNo = 0
                    If sOrderNo <> "" Then
                        Dim m, mtrav As Integer
                        m = Len(sOrderNo)
                        For mtrav = m To 1 Step -1
                            If Mid(sOrderNo, mtrav, 1) = " " Then
                                Exit For
                            End If
                        Next
                        lOrderNo = Val(Mid(sOrderNo, mtrav + 1, Len(sOrderNo)))
                    End If
                    sGstNo = TextPrd.Text
                    ' Without a product name nothing is filled.
                    If sGstNo = "" Then Exit Sub
                    Dim iProductCodeS As Integer
                    iProductCodeS = Val(TextPrd.AccessibleDescription)
                    Dim sProductCodeS As Object
                    sProductCodeS = LTrim(RTrim(sGstNo))
                    Dim BatchNo As String
                    BatchNo = Text13.Text.Trim
                    Dim rsPurchaseSale As Recordset

                    ' Opening-stock row for this product and batch. Single quotes in the batch
                    ' number are doubled so the literal stays valid.
                    rsPurchaseSale = pms.Db.OpenRecordset("select prodstockopening.* from prodstockopening where (pno1=" & iProductCodeS.ToString.Trim & " and batchno='" & Replace(BatchNo.Trim, "'", "''") & "')", DAO.RecordsetTypeEnum.dbOpenDynaset)
                    ' Purchase lines are ordered by the numeric value of sno, so MoveLast reaches
                    ' the highest-numbered one.
                    rrsCpack = pms.Db.OpenRecordset("select purchasedetail.* from purchasedetail where (pno1=" & iProductCodeS.ToString.Trim & " and batchno='" & Replace(BatchNo.Trim, "'", "''") & "') order by val(sno)", DAO.RecordsetTypeEnum.dbOpenDynaset)

                    Dim rsPurchaseSaleTrasferin As Recordset
                    ' Transfer-in lines are fetched with the same filter and order as the purchase
                    ' lines.
                    rsPurchaseSaleTrasferin = pms.Db.OpenRecordset("select transferindetail.* from transferindetail where (pno1=" & iProductCodeS.ToString.Trim & " and batchno='" & Replace(BatchNo.Trim, "'", "''") & "') order by val(sno)", DAO.RecordsetTypeEnum.dbOpenDynaset)
                    Dim purchaseDate As Date
                    Dim transferinDate As Date
                    Dim IsBlank, IsBlankT As Integer
                    Dim rrsCpacksno, rrsCpackSno2 As String
                    Dim rrstemp As Recordset
                    IsBlank = 0 : IsBlankT = 0
                    ' For the last purchase line, the purchase header date is read through its
                    ' sno. IsBlank records that there are no purchase lines.
                    If rrsCpack.RecordCount > 0 Then
                        rrsCpack.MoveLast()
                        rrsCpacksno = CStr(rrsCpack.Fields("sno").Value)
                        rrsCpackSno2 = "select purchase.sdate as pdate from purchase where sno ='" & Replace(rrsCpacksno.Trim, "'", "''") & "'"
                        rrstemp = pms.Db.OpenRecordset(rrsCpackSno2, DAO.RecordsetTypeEnum.dbOpenDynaset)

                        ' A null header date leaves purchaseDate at its default Date value.
                        If IsDBNull(rrstemp.Fields("pdate").Value) = False Then purchaseDate = rrstemp.Fields("pdate").Value

                    Else
                        IsBlank = 1
                    End If
                    'TRANSFERIN SNO
                    If rsPurchaseSaleTrasferin.RecordCount > 0 Then
                        rsPurchaseSaleTrasferin.MoveLast()
                        rrsCpacksno = CStr(rsPurchaseSaleTrasferin.Fields("sno").Value)
                        rrsCpackSno2 = "select transferin.sdate as tdate from transferin where sno ='" & Replace(rrsCpacksno.Trim, "'", "''") & "'"
                        rrstemp = pms.Db.OpenRecordset(rrsCpackSno2, DAO.RecordsetTypeEnum.dbOpenDynaset)
                        If IsDBNull(rrstemp.Fields("tdate").Value) = False Then transferinDate = rrstemp.Fields("tdate").Value
                    Else
                        IsBlankT = 1
                    End If
                    '  3 condition for schmeme connect to cpack
                    '  1.check if purchase sno exist and then last date of purchase sno and pass scheme
                    '  2.check if purchase sno not exist check transferin and pass scheme date wise
                    '  3.neither purchase sno nor  transferin sno so take scheme from opening stock
                    If (purchaseDate = CDate("") Or purchaseDate >= transferinDate) Then
                        ' In this branch, purchase lines win whenever they exist. Transfer-in
                        ' lines are used only when there are no purchase lines.
                        If rrsCpack.RecordCount > 0 Then
                            rrsCpack.MoveLast()
                            ' Priority is falsescheme, then scheme, then a ratio built from
                            ' qtybilled and qtyfree when some quantity is free.
                            If Len(rrsCpack.Fields("falsescheme").Value) > 0 Then
                                oScheme = rrsCpack.Fields("falsescheme").Value
                            ElseIf Len(rrsCpack.Fields("scheme").Value) > 0 Then
                                oScheme = rrsCpack.Fields("scheme").Value
                            ElseIf rrsCpack.Fields("qtyfree").Value > 0 Then
                                ' The test uses Or, so the integer path runs when either quantity
                                ' is whole. Both are then truncated with Int.
                                If Int(rrsCpack.Fields("qtybilled").Value) = rrsCpack.Fields("qtybilled").Value Or Int(rrsCpack.Fields("qtyfree").Value) = rrsCpack.Fields("qtyfree").Value Then
                                    Scheme1 = Int(rrsCpack.Fields("qtybilled").Value)
                                    Scheme2 = Int(rrsCpack.Fields("qtyfree").Value)
                                    If Scheme1 < Scheme2 Then
                                        Denmin = Scheme1
                                    Else
                                        Denmin = Scheme2
                                    End If
                                    ' When billed divides exactly by free, the ratio collapses to
                                    ' n+1. For example, 10 billed and 2 free gives 5+1.
                                    If Scheme1 Mod Scheme2 = 0 Then Scheme1 = Scheme1 / Scheme2 : Scheme2 = 1
                                    TempNUM = Scheme1 : TempDEN = Scheme2
                                    iLoopC = 2
                                    ' Each divisor from 2 to the smaller original quantity is
                                    ' tried once. For example, 12 billed and 8 free: 2 divides
                                    ' both, giving 6 and 4. No later divisor up to 8 divides both,
                                    ' so the result is 6+4.
                                    Do Until iLoopC > Denmin
                                        If (TempNUM Mod iLoopC) = 0 And (TempDEN Mod iLoopC) = 0 Then
                                            TempNUM = TempNUM / iLoopC : TempDEN = TempDEN / iLoopC : iLoopC = iLoopC + 1
                                        Else
                                            iLoopC = iLoopC + 1
                                        End If
                                    Loop
                                Else
                                    ' For fractional quantities, both values go through a
                                    ' two-decimal format and back into Doubles, with no reduction.
                                    TempNUM = Format(rrsCpack.Fields("qtybilled").Value, "#####0.#0")
                                    TempDEN = Format(rrsCpack.Fields("qtyfree").Value, "#####0.#0")
                                End If
                                ' Str puts a leading space before positive numbers, which the
                                ' trims remove, giving text such as "5+1".
                                oScheme = LTrim(RTrim(Str(TempNUM))) & "+" & LTrim(RTrim(Str(TempDEN)))
                            End If
                        ElseIf rsPurchaseSaleTrasferin.RecordCount > 0 Then
                            ' Transfer-in lines are turned into a scheme by the same priority and
                            ' reduction rules as the purchase lines.
                            rsPurchaseSaleTrasferin.MoveLast()
                            If Len(rsPurchaseSaleTrasferin.Fields("falsescheme").Value) > 0 Then
                                oScheme = rsPurchaseSaleTrasferin.Fields("falsescheme").Value
                            ElseIf Len(rsPurchaseSaleTrasferin.Fields("scheme").Value) > 0 Then
                                oScheme = rsPurchaseSaleTrasferin.Fields("scheme").Value
                            ElseIf rsPurchaseSaleTrasferin.Fields("qtyfree").Value > 0 Then
                                If Int(rsPurchaseSaleTrasferin.Fields("qtybilled").Value) = rsPurchaseSaleTrasferin.Fields("qtybilled").Value Or Int(rsPurchaseSaleTrasferin.Fields("qtyfree").Value) = rsPurchaseSaleTrasferin.Fields("qtyfree").Value Then
                                    Scheme1 = Int(rsPurchaseSaleTrasferin.Fields("qtybilled").Value)
                                    Scheme2 = Int(rsPurchaseSaleTrasferin.Fields("qtyfree").Value)
                                    If Scheme1 < Scheme2 Then
                                        Denmin = Scheme1
                                    Else
                                        Denmin = Scheme2
                                    End If
                                    If Scheme1 Mod Scheme2 = 0 Then Scheme1 = Scheme1 / Scheme2 : Scheme2 = 1
                                    TempNUM = Scheme1 : TempDEN = Scheme2
                                    iLoopC = 2
                                    Do Until iLoopC > Denmin
                                        If (TempNUM Mod iLoopC) = 0 And (TempDEN Mod iLoopC) = 0 Then
                                            TempNUM = TempNUM / iLoopC : TempDEN = TempDEN / iLoopC : iLoopC = iLoopC + 1
                                        Else
                                            iLoopC = iLoopC + 1
                                        End If
                                    Loop
                                    oScheme = TempNUM.ToString.Trim & "+" & TempDEN.ToString.Trim

                                Else
                                    TempNUM = Format(rsPurchaseSaleTrasferin.Fields("qtybilled").Value, "#####0.#0")
                                    TempDEN = Format(rsPurchaseSaleTrasferin.Fields("qtyfree").Value, "#####0.#0")
                                End If
                                oScheme = TempNUM.ToString.Trim & "+" & TempDEN.ToString.Trim
                            End If
                        End If
                    End If
                    ' The opening-stock scheme is used only when the batch has neither purchase
                    ' lines nor transfer-in lines.
                    If IsBlank = 1 And IsBlankT = 1 Then
                        oScheme = rsPurchaseSale.Fields("scheme").Value
                    Else
                    End If
                    ' Whatever oScheme holds, possibly nothing, is written to the scheme box,
                    ' which then takes focus.
                    Text42.Text = oScheme.ToString.Trim
                    Text42.Focus()
                ElseIf pms.Mytable328.Fields("autoschemesalefrom").Value = 2 Then '' scheme from the scheme master by bill date
                    If autoschemelastupdate <> 100 Then
                        sGstNo = TextPrd.Text
                        If sGstNo = "" Then Exit Sub

                        pcode = Val(TextPrd.AccessibleDescription)
                        ' A blank bill date or a positive Text41 stops the lookup.
                        If IsMaskDateBlank(Text6) Then Exit Sub
                        If Val(Text41.Text) > 0 Then Exit Sub
                        afromdate = Text6.Text
                        rRsDpDataNew = Nothing
                        ' The bill date is turned back into text, and characters 4-5, 1-2 and 7-10
                        ' are rearranged. A dd/mm/yyyy rendering thus becomes the #mm-dd-yyyy#
                        ' literal Access expects. Rows match when the date falls within from/to,
                        ' either bound is open, or both are open. The highest orderby comes first.
                        rRsDpDataNew = pms.Db.OpenRecordset("select scheme1,scheme2 from scheme where ((#" & Mid(afromdate, 4, 2) & "-" & Mid(afromdate, 1, 2) & "-" & Mid(afromdate, 7, 4) & "# between from and to) or (#" & Mid(afromdate, 4, 2) & "-" & Mid(afromdate, 1, 2) & "-" & Mid(afromdate, 7, 4) & "# <= to and from=null) or (#" & Mid(afromdate, 4, 2) & "-" & Mid(afromdate, 1, 2) & "-" & Mid(afromdate, 7, 4) & "# >= from and to=null) or (from=null and to=null)) and pnoon=" & pcode.ToString.Trim & " order by orderby desc ", DAO.RecordsetTypeEnum.dbOpenDynaset)
                        ' Only the first matching row is used. With none, the handler stops.
                        If rRsDpDataNew.RecordCount > 0 Then
                            q1 = rRsDpDataNew.Fields("scheme1").Value
                            msel = rRsDpDataNew.Fields("scheme2").Value
                        Else
                            Exit Sub
                        End If
                    End If
                    ' The scheme is shown only when both parts are positive. For example, scheme1
                    ' 10 and scheme2 1 becomes "10+1".
                    If q1 > 0 And msel > 0 Then
                        Text42.Text = q1.ToString.Trim & "+" & msel.ToString.Trim
                        Text42.Focus()
                    End If
                End If
            End If
        End If

        If e.Control = True And e.KeyCode = System.Windows.Forms.Keys.E Then
            sGstNo = TextPrd.Text
            If sGstNo = "" Then Exit Sub
            iPrd = Val(TextPrd.AccessibleDescription)
            ' Ctrl+E replaces the quantity with ConvertToPcs's result for this product, provided a
            ' product is entered.
            Text23.Text = ConvertToPcs(iPrd, Val(Text23.Text))
        End If

        ' F2 opens the quantity grid frame only if it is not already open, hiding the other
        ' quantity panel first.
        If e.KeyCode = System.Windows.Forms.Keys.F2 And asFrameF2.Visible = False Then
            PmsSaleQuantityF2F3.Visible = False
            Call asLoadSaleQtyF2(Me, asFrameF2, asGridQtyF2, "saleautoshowqtyf2", Text23, e)
            asFrameF2.BringToFront()
        End If
        If e.KeyCode = System.Windows.Forms.Keys.F3 Then

            ' F3 has two roles. With the F2 frame open, it applies that selection through
            ' SaleF3Qty, closes the frame and stops.
            If asFrameF2.Visible = True Then
                Call SaleF3Qty(Me, Val(TextPrd.AccessibleDescription), Text13.Text)
                asFrameF2.Visible = False
                Exit Sub

            End If
            ' Otherwise, a visible panel marked with AccessibleDescription "1" copies its rate,
            ' tax plan, scheme and four discounts into the line.
            If PmsSaleQuantityF2F3.Visible = True AndAlso PmsSaleQuantityF2F3.AccessibleDescription = "1" Then
                Text8.Text = PmsSaleQuantityF2F3.lblRate.Text
                Combo10.Text = PmsSaleQuantityF2F3.lblTaxPlan.Text
                ' The comparison ignores case, so "No Scheme" in any casing leaves the existing
                ' scheme in place.
                If Not PmsSaleQuantityF2F3.lblScheme.Text.ToUpper = "NO SCHEME" Then
                    Text42.Text = PmsSaleQuantityF2F3.lblScheme.Text
                End If

                ' The panel's four discounts fill slots 4 to 7 of the txtDiscCommon array.
                txtDiscCommon(4).Text = Val(PmsSaleQuantityF2F3.lblDis1.Text)
                txtDiscCommon(5).Text = Val(PmsSaleQuantityF2F3.lblDis2.Text)
                txtDiscCommon(6).Text = Val(PmsSaleQuantityF2F3.lblDis3.Text)
                txtDiscCommon(7).Text = Val(PmsSaleQuantityF2F3.lblDis4.Text)
                PmsSaleQuantityF2F3.Visible = False
            End If

        End If
        If e.KeyCode = Keys.F12 Then
            ' F12 jumps to Text21.
            Text21.Focus()
        End If
        ''AUTO SALE UPDATE WITH BATCH CREATION
        If e.Control = True And e.KeyCode = System.Windows.Forms.Keys.W Then
            ' The batch-creating auto update is always called with argument 0.
            asSaleAutoUpdateWithCreateBatchMenthod(0)
        End If
        If e.Control = True And e.KeyCode = System.Windows.Forms.Keys.F Then
            sGstNo = TextPrd.Text
            ' Ctrl+F changes the scheme order only when a product is entered.
            If sGstNo = "" Then Exit Sub
            Call DistributionSchemeChangeOrder(Me, 0)
        End If
        ' M is tested without checking modifiers, so Ctrl+M or Shift+M also opens the multi-unit
        ' panel.
        If e.KeyCode = Keys.M Then
            Dim sPrd As Double
            ' A new multi-unit helper is created on every press.
            z = New pmsClsMultiUnit_UC()
            ' The quantity is saved before the panel loads, because loading may write to Text23.
            sPrd = Val(Text23.Text)
            With z
                .dmLoadMultiUnitPanel(Text23, _txtCommon_4, frmMultiUnit, lblUnitNo.Text, TextPrd.AccessibleDescription, Text13.Text, dtMUnitSale, False, lblPack.Text)
            End With
            ' A positive quantity that the panel reset to zero is restored from the saved value.
            If sPrd > 0 Then
                If Val(Text23.Text) = 0 Then Text23.Text = sPrd.ToString

            End If
        End If

    End Sub
End Class
