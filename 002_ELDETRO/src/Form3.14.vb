' Handles keyboard navigation, focus defaults and input checks for several text boxes on the Form3
' billing screen. Each handler starts with On Error Resume Next, so a runtime error moves on to
' the next statement instead of stopping the form. The numeric boxes share one validation pattern:
' while the form is closing nothing is blocked, blank text is allowed, and non-numeric or negative
' text cancels leaving the box. The due-date box fills itself on focus from the party's credit
' days and is checked against the invoice date in Text6. The Text19 handlers fill an automatic
' scheme amount on entry, offer key shortcuts to adjust it, and open the multi-discount or
' multi-unit panels while typing. On leaving Text19, general discounts and the bill totals are
' recomputed through module-level helpers that receive the whole form.
Option Strict Off
Option Explicit On
Imports System.Data.SqlClient
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Word
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports PmsServerDateGetDll.pmsReportSelectionClass
Imports PmsRmAppNet4V2.pmsRetailSale.clsFormRetailSale
Imports DateFormatDll

Partial Friend Class Form3
	Inherits System.Windows.Forms.Form
	
    ''' <summary>
    ''' PageUp moves back to TextPrd and PageDown moves forward to Command4; every key, including
    ''' those two, is then also passed to KeyB.
    ''' </summary>
    Private Sub Text14_KeyDown(ByVal eventSender As System.Object, ByVal eventargs As System.Windows.Forms.KeyEventArgs) Handles Text14.KeyDown
        On Error Resume Next
        With eventargs
            If .KeyCode = System.Windows.Forms.Keys.PageUp Then
                TextPrd.Focus()
            End If
            If .KeyCode = System.Windows.Forms.Keys.PageDown Then
                Command4.Focus()
            End If
            KeyB(eventargs)
        End With
    End Sub
    Private Sub Text14_KeyPress(ByVal eventSender As System.Object, ByVal eventargs As System.Windows.Forms.KeyPressEventArgs) Handles Text14.KeyPress
        On Error Resume Next
        KeyF(eventargs)
    End Sub
    Private Sub Text14_Validating(ByVal eventSender As System.Object, ByVal eventargs As System.ComponentModel.CancelEventArgs) Handles Text14.Validating
        On Error Resume Next
        ' The isFormClosing check lets the form close without this validation holding focus. Blank
        ' text passes, so the field may be left empty.
        If isFormClosing Then eventargs.Cancel = False : Exit Sub
        If IsNumeric(Text14.Text) = False Then
            If Text14.Text.Trim.Length > 0 Then eventargs.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Every edit, including the normalisation done in Text16_Validating, triggers
    ''' HotInformationProfit with this form.
    ''' </summary>
    Private Sub Text16_TextChanged(ByVal eventSender As System.Object, ByVal eventargs As System.EventArgs) Handles Text16.TextChanged
        On Error Resume Next
        HotInformationProfit(Me, Nothing)
    End Sub
    Private Sub Text16_Enter(ByVal eventSender As System.Object, ByVal eventargs As System.EventArgs) Handles Text16.Enter
        On Error Resume Next
        Text16.SelectAll()
    End Sub
    Private Sub Text16_KeyPress(ByVal eventSender As System.Object, ByVal eventargs As System.Windows.Forms.KeyPressEventArgs) Handles Text16.KeyPress
        On Error Resume Next
        KeyF(eventargs)
        eventargs.Handled = True
    End Sub
    Private Sub Text16_Validating(ByVal eventSender As System.Object, ByVal eventargs As System.ComponentModel.CancelEventArgs) Handles Text16.Validating
        On Error Resume Next
        If isFormClosing Then eventargs.Cancel = False : Exit Sub
        ' Non-numeric non-blank text and negative numbers cancel. An accepted value is rewritten
        ' through Val, so "007.50" becomes "7.5".
        If IsNumeric(Text16.Text) = False Then
            If Text16.Text.Trim.Length > 0 Then eventargs.Cancel = True
        Else
            Dim objNumeric As Double = Val(Text16.Text)
            If objNumeric < 0 Then
                eventargs.Cancel = True
            Else
                Text16.Text = Val(Text16.Text).ToString
            End If
        End If
    End Sub

    Private Sub Text17_Enter(ByVal eventSender As System.Object, ByVal eventargs As System.EventArgs) Handles Text17.Enter
        On Error Resume Next
        Text17.SelectAll()
    End Sub
    Private Sub Text17_KeyPress(ByVal eventSender As System.Object, ByVal eventargs As System.Windows.Forms.KeyPressEventArgs) Handles Text17.KeyPress
        On Error Resume Next
        KeyF(eventargs)
        eventargs.Handled = True
    End Sub
    Private Sub Text17_Validating(ByVal eventSender As System.Object, ByVal eventargs As System.ComponentModel.CancelEventArgs) Handles Text17.Validating
        On Error Resume Next
        If isFormClosing Then eventargs.Cancel = False : Exit Sub
        If IsNumeric(Text17.Text) = False Then
            If Text17.Text.Trim.Length > 0 Then eventargs.Cancel = True
        Else
            Dim objNumeric As Double = Val(Text17.Text)
            If objNumeric < 0 Then
                eventargs.Cancel = True
            Else
                ' Unlike Text16, an accepted value is reformatted with pms.DecimalUpto24 instead
                ' of plain Val.
                Text17.Text = pms.DecimalUpto24(Text17)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Proposes a due date each time the box gains focus, replacing whatever it held: the base date
    ''' plus the party's credit days.
    ''' </summary>
    Public Sub Text18_GotFocus(ByVal eventSender As System.Object, ByVal eventargs As System.EventArgs) Handles Text18.GotFocus
        On Error Resume Next
        Text18.SelectAll()
        Dim BillSeries As String
        Dim CreditDay As Integer
        Dim Pcode As Integer
        Dim pTemp As String
        Dim pSpace As Integer
        Dim BillDay As Date
        Dim pDt As System.Data.DataTable
        pTemp = TextParty.Text
        ' With no party chosen, the box keeps its current text and only the selection is made.
        If pTemp = "" Then Exit Sub
        ' The party code is the text after the last space. For "ABC STORES 105", pSpace is 11 and
        ' Pcode becomes 105. With no space, LastIndexOf gives -1, so the whole text is converted.
        pSpace = pTemp.LastIndexOf(" ") + 1
        Pcode = pTemp.Substring(pSpace)
        ' Seeks the party through the party1 index. NoMatch is checked further down before any
        ' credit days are applied.
        pms.Mytable3.Index = "party1"
        pms.Mytable3.Seek("=", Pcode)
        CreditDay = pms.Mytable3.Fields("creditdays").Value
        ' When a bill series is selected, a per-series credit-day row for this party in
        ' partycreditdetail overrides the party default. With no such row, the default stays.
        If Combo17.Text.Trim.Length > 0 Then
            BillSeries = Combo17.Text.Trim
            Dim strSql = "SELECT partycreditdetail.Creditdays FROM partycreditdetail WHERE seriesno IN (SELECT billseries.serialno FROM billseries WHERE seriesname='" & BillSeries.Replace("'", "''") & "') AND pcode = " & Pcode.ToString.Trim
            pDt = pmsFillDataTable(strSql, pms.G_Con.ConnectionString)
            If pDt.Rows.Count > 0 Then CreditDay = pDt.Rows(0).Item("Creditdays")
        End If
        ' The base date is Text30 on pmsFrmDistributionObjectControls when it holds a valid date,
        ' otherwise the invoice date in Text6.
        If IsDate(pmsFrmDistributionObjectControls.Text30.Text) Then
            BillDay = pmsFrmDistributionObjectControls.Text30.Text
        Else
            BillDay = Text6.Text
        End If

        ' Credit days are added only when the party was found and the days are positive. Zero or
        ' negative credit days, or an unknown party, make the due date equal to the base date.
        If Not pms.Mytable3.NoMatch And CreditDay > 0 Then
            Text18.Text = Format(BillDay.AddDays(CreditDay), "dd/MM/yyyy")
        Else
            Text18.Text = Format(BillDay, "dd/MM/yyyy")
        End If
        Text18.SelectAll()
    End Sub
    ''' <summary>
    ''' PageUp returns to TextParty and PageDown goes to TextPrd. Unlike the other boxes, no key
    ''' here is passed on to KeyB.
    ''' </summary>
    Private Sub Text18_KeyDown(ByVal eventSender As System.Object, ByVal eventargs As System.Windows.Forms.KeyEventArgs) Handles Text18.KeyDown
        On Error Resume Next
        With eventargs
            If .KeyCode = System.Windows.Forms.Keys.PageUp Then
                TextParty.Focus()
            End If
            If .KeyCode = System.Windows.Forms.Keys.PageDown Then
                TextPrd.Focus()
            End If

        End With
    End Sub
    Private Sub Text18_KeyPress(ByVal eventSender As System.Object, ByVal eventargs As System.Windows.Forms.KeyPressEventArgs) Handles Text18.KeyPress
        On Error Resume Next
        KeyF(eventargs)
    End Sub
    Private Sub Text18_Validating(ByVal eventSender As System.Object, ByVal eventargs As System.ComponentModel.CancelEventArgs) Handles Text18.Validating
        On Error Resume Next
        Dim x As Object
        If isFormClosing Then eventargs.Cancel = False : Exit Sub
        With Text18
            ' Text that is not a date is accepted only when IsMaskDateBlank returns True for the
            ' box; otherwise the cancel keeps focus here.
            If IsDate(.Text) = False Then
                x = IsMaskDateBlank(Text18)

                If x = False Then
                    eventargs.Cancel = True
                    Text18.Focus()
                End If
            Else
                ' The due date may not be earlier than the invoice date in Text6, but equal dates
                ' pass. A passing value is rewritten through pms.DateFormat.
                If Not IsMaskDateBlank(Text6) And Not IsMaskDateBlank(Text18) Then
                    If CDate(Text6.Text) > CDate(Text18.Text) Then
                        MsgBox("          Please Check !!!" & Chr(13) & "Due Date Is Less Than Inv. Date.")
                        eventargs.Cancel = True
                        Exit Sub
                    Else
                        Text18.Text = (pms.DateFormat(Text18))
                    End If
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Fills an automatic free amount when the box is entered, then selects the text for
    ''' overtyping.
    ''' </summary>
    Private Sub Text19_Enter(ByVal eventSender As System.Object, ByVal eventargs As System.EventArgs) Handles Text19.Enter
        On Error Resume Next
        pms.q12 = 0
        Dim Scheme As String
        Dim AmtPerProduct, BaseRate, SchemeRate As Double
        Dim rs3 As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim pSchemeFlat As Double
        Dim Pno1 As Long
        Dim str As String
        Dim pTotalBillQty As Double
        ' Paired with the call in Text19_Leave that passes the opposite flags. That later call's
        ' result decides whether the leave-time recalculation runs.
        pmsStopRepeatedExecutionDoubleType(Text19, True, False)
        With Text19
            Text19.BackColor = Color.Lime
            .SelectAll()

            ' Auto-fill runs only while Text42 is empty and Text21 and Text19 are zero, so a value
            ' the user has already entered is not overwritten here.
            If Text42.Text.Trim.Length = 0 And Val(Text21.Text) = 0 And Val(Text19.Text) = 0 Then
                ' An AutoSchemeSaleFrom setting of -1 turns the automatic fill off entirely.
                If pms.Mytable328.Fields("AutoSchemeSaleFrom").Value <> -1 Then
                    If pTotalBillQty <> 1 Then
                        pTotalBillQty = 0

                        Dim pfreecalculationinfraction As Integer
                        If pms.Mytable328.Fields("freecalculationinfraction").Value = True Then
                            pfreecalculationinfraction = 1
                        Else
                            pfreecalculationinfraction = 0
                        End If

                        ' Sk_ProductScheme receives the product number, the value in Text23, the
                        ' invoice date, the fraction flag and the party code. A non-zero result is
                        ' written to Text19; zero leaves the box unchanged.
                        Dim objNewSchFlatAmount As Double = Val(Sk_ProductScheme(Val(TextPrd.AccessibleDescription), Val(Text23.Text), CDate(Text6.Text), pfreecalculationinfraction, 0, txtPcode.Text))
                        If objNewSchFlatAmount <> 0 Then Text19.Text = objNewSchFlatAmount

                        ' For settings other than 2, the value is recomputed from the batch's
                        ' stock scheme. Setting 1 combined with schemeautosale 1 instead forces
                        ' zero and stops.
                        If pms.Mytable328.Fields("AutoSchemeSaleFrom").Value <> 2 Then
                            If pms.Mytable328.Fields("AutoSchemeSaleFrom").Value = 1 And pms.Mytable328.Fields("schemeautosale").Value = 1 Then .Text = 0 : Exit Sub
                            str = TextPrd.Text
                            If str = "" Then Exit Sub

                            Pno1 = (Val(TextPrd.AccessibleDescription))
                            Scheme = Text13.Text

                            rs3 = Nothing
                            ' Reads the scheme string stored on the stock row for this product
                            ' number and the batch in Text13. pms.FindLastScheme then gives part 1
                            ' as the rate and part 2 as the flat amount.
                            rs3 = pms.Db.OpenRecordset("select stock.scheme as SS from stock where pno1=" & Pno1.ToString.Trim & " and batchno='" & Scheme.Trim.Replace("'", "''") & "'", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                            Dim pSs As String = Convert.ToString(rs3.Fields("ss").Value)
                            SchemeRate = pms.FindLastScheme(pSs, 1)
                            pSchemeFlat = pms.FindLastScheme(pSs, 2)
                            BaseRate = Val(Text23.Text)
                            ' Proportional amount = flat / rate * Text23. For example, rate 10,
                            ' flat 1 and Text23 25 give 2.5. If either part is not positive,
                            ' AmtPerProduct stays 0.
                            If Val(pSchemeFlat) > 0 And Val(SchemeRate) > 0 Then
                                AmtPerProduct = (Val(pSchemeFlat) / Val(SchemeRate)) * BaseRate
                            End If
                            ' With fractional free calculation on, 2.5 is shown as "2.5" (at most
                            ' two decimals) and whole numbers are shown as is. Otherwise Int
                            ' truncates it to 2.
                            If pms.Mytable328.Fields("freecalculationinfraction").Value = True Then
                                If Int(AmtPerProduct) <> AmtPerProduct Then
                                    .Text = Format(AmtPerProduct, "########0.0#")
                                Else
                                    .Text = AmtPerProduct
                                End If
                            Else
                                .Text = Int(AmtPerProduct)
                            End If
                            ' When a scheme label is showing and the nofreeifschemedelete
                            ' parameter is 1, the computed amount is replaced by zero.
                            If Len(Trim(lblScheme1.Text)) > 0 Then
                                If Trim(Text42.Text) = "" Then
                                    rs3 = Nothing
                                    Dim pmyDts() As System.Data.DataRow
                                    pmyDts = GetParameter2DataTable("fieldname1='nofreeifschemedelete'", False, 0, False)
                                    If pmyDts.Length > 0 Then
                                        If pmyDts(0).Item("fieldvalue1") = 1 Then
                                            .Text = 0
                                        End If
                                    End If
                                End If
                            End If
                            If pms.sectorId = 5 Or useMultiUnit = 1 Then
                            End If
                        End If
                    End If
                End If
            End If

        End With
        pTotalBillQty = 0
        Text19.SelectAll()
    End Sub
    Private Sub Text19_KeyDown(ByVal eventSender As System.Object, ByVal eventargs As System.Windows.Forms.KeyEventArgs) Handles Text19.KeyDown
        On Error Resume Next
        Dim tTotal As Double
        With eventargs
            ' Ctrl+D or F11 raises Text23 so that Text19 + Text23 becomes the next whole number.
            ' With 2.5 and 25, tTotal is 27.5, so Text23 becomes 26 - 0.5 = 25.5 and the sum is
            ' 28. Whole sums are left alone.
            If (.Control = True And .KeyCode = System.Windows.Forms.Keys.D) Or .KeyCode = System.Windows.Forms.Keys.F11 Then
                tTotal = Val(Text19.Text) + Val(Text23.Text)
                If tTotal <> Math.Round(tTotal) Then
                    Text23.Text = (Val(Text23.Text) + 1) - (tTotal - Int(tTotal))
                End If
            End If
            ' Ctrl+E drops the fractional part of the amount, so 2.5 becomes 2.
            If .Control = True And .KeyCode = System.Windows.Forms.Keys.E Then
                Dim OldFreeQty = Val(Text19.Text)
                Text19.Text = Int(Val(Text19.Text))

            End If
            If .KeyCode = System.Windows.Forms.Keys.PageUp Then
                TextPrd.Focus()
            End If
            ' PageDown runs Command1's click handler directly instead of moving focus.
            If .KeyCode = System.Windows.Forms.Keys.PageDown Then
                Command1_Click(Command1, New System.EventArgs())
            End If
            If .KeyCode = System.Windows.Forms.Keys.Up Then KeyB(eventargs)
            If .Control = True And .KeyCode = System.Windows.Forms.Keys.W Then
                asSaleAutoUpdateWithCreateBatchMenthod(0)
            End If
        End With
    End Sub
    Private Sub Text19_KeyPress(ByVal eventSender As System.Object, ByVal eventargs As System.Windows.Forms.KeyPressEventArgs) Handles Text19.KeyPress
        On Error Resume Next
        ' The keystroke is filtered twice, first by KeyValidateSpecialChar and then, below, by
        ' KeyValidate, before Enter is tested.
        eventargs.KeyChar = ChrW(Sk_Mod_Req_Globalfunction.KeyValidateSpecialChar(Asc(eventargs.KeyChar)))
        Dim btnSave_Clck_Chk As Boolean = False
        If Asc(eventargs.KeyChar) = Keys.Enter Then btnSave_Clck_Chk = True
        Dim lncmdtxt As String = Text42.Text
        If InStr(lncmdtxt, "+") > 0 Then
            Dim y() As String = Split(lncmdtxt, "+")
            If Val(y(0)) > 0 And Val(y(1)) > 0 Then
                If btnSave_Clck_Chk Then
                End If
            End If
        End If

        eventargs.KeyChar = ChrW(Sk_Mod_Req_Globalfunction.KeyValidate(Asc(eventargs.KeyChar)))

        ' On Enter, when Text45 is not a tab stop and the multidiscount setting is non-zero, the
        ' discount frames are opened. In every other case KeyF handles the key.
        If Asc(eventargs.KeyChar) = Keys.Enter Then
            If Not Text45.TabStop Then
                If pms.Mytable328.Fields("multidiscount").Value <> 0 Then
                    ' Outside stop-on-discount mode, discount boxes 4 to 7 lose their tab stops,
                    ' so tabbing skips them.
                    If Not saleStopOnDiscount And _txtDiscCommon_4.TabStop Then
                        txtDiscCommon(4).TabStop = False
                        txtDiscCommon(5).TabStop = False
                        txtDiscCommon(6).TabStop = False
                        txtDiscCommon(7).TabStop = False

                    End If
                    ' In both screen modes, Frame1(3) is aligned with Text45's X position: at Y 48
                    ' for salespersonshow 2 and at Y 80 for -1 or 1. Any other value leaves the
                    ' frame where it is.
                    If pms.PMSFullScreen = False Then

                        If pms.Mytable328.Fields("salespersonshow").Value = 2 Then
                            Frame1(3).Location = New Point(Text45.Location.X, 48)
                        ElseIf pms.Mytable328.Fields("salespersonshow").Value = -1 Or pms.Mytable328.Fields("salespersonshow").Value = 1 Then
                            Frame1(3).Location = New Point(Text45.Location.X, 80)
                        End If

                    Else
                        If pms.Mytable328.Fields("salespersonshow").Value = 2 Then
                            Frame1(3).Location = New Point(Text45.Location.X, 48)
                        ElseIf pms.Mytable328.Fields("salespersonshow").Value = -1 Or pms.Mytable328.Fields("salespersonshow").Value = 1 Then
                            Frame1(3).Location = New Point(Text45.Location.X, 80)
                        End If
                    End If
                    Frame1(2).Visible = True
                    Frame1(3).Visible = True
                    Frame1(3).BringToFront()
                    ' In stop-on-discount mode, focus goes to discount box 0 when
                    ' FirstFocusOnConv1MultiDiscountToolStripMenuItem is checked, otherwise to box
                    ' 4.
                    If saleStopOnDiscount Then
                        If FirstFocusOnConv1MultiDiscountToolStripMenuItem.Checked Then
                            txtDiscCommon(0).Focus()
                        Else
                            txtDiscCommon(4).Focus()
                        End If
                    Else
                        KeyF(eventargs)
                    End If
                Else
                    KeyF(eventargs)
                End If
            Else
                KeyF(eventargs)
            End If
        End If
        ' A digit key with sectorId 5 or useMultiUnit 1 opens the multi-unit panel. The control to
        ' return to is the first tab stop among Text45, Text32, then Text1. When the panel returns
        ' "Y", the key is consumed and not typed into Text19.
        If IsNumeric(eventargs.KeyChar) Then
            If pms.sectorId = 5 Or useMultiUnit = 1 Then
                Dim tmpResult As String = String.Empty
                Dim MultiUnits As New pmsClsMultiUnit_UC
                Dim previousControlIfMtabdisable As String
                If Text45.TabStop = True Then
                    previousControlIfMtabdisable = Text45.Name
                ElseIf Text32.TabStop = True Then
                    previousControlIfMtabdisable = Text32.Name
                Else
                    previousControlIfMtabdisable = Text1.Name
                End If
                tmpResult = MultiUnits.dmLoadMultiUnitPanelForRetail(Text19, txtStripBoxLocation, PmsUCMultiUnit1, lblUnitNo.Text, TextPrd.AccessibleDescription, Text13.Text, dtMUnitSale, False, lblPack.Text, previousControlIfMtabdisable, Text23.Name, Text19.Name, "F", _txtCommon_4)

                Text23.BackColor = Color.White
                If tmpResult = "Y" Then eventargs.Handled = True
            End If
        End If

    End Sub

    Private Sub Text19_Leave(ByVal eventSender As System.Object, ByVal eventargs As System.EventArgs) Handles Text19.Leave
        On Error Resume Next
        Text19.BackColor = Color.White
        Dim pDiscountApplied As Boolean

        ' When the stop-repeated-execution helper returns True, the discount and total
        ' recalculation below is skipped.
        If pmsStopRepeatedExecutionDoubleType(Text19, False, True) = True Then
            Exit Sub
        End If
        ' A general discount is tried first on the value in Text9 (mode 1); only if none applies
        ' is Text23 tried (mode 2). The outcome is shown as YES or NO.
        pDiscountApplied = asGeneralQtyAmountDiscount_180713(Me, Val(Text9.Text), 1)
        If pDiscountApplied = False Then
            pDiscountApplied = asGeneralQtyAmountDiscount_180713(Me, Val(Text23.Text), 2)
        End If
        If pDiscountApplied = True Then
            lblGeneralDiscount.Text = "YES"
        Else
            lblGeneralDiscount.Text = "NO"
        End If
        ' Item information is refreshed and the bill totals recomputed after the discount state
        ' has been set.
        asLoadItemInformtion(Me)
        DistributionCalTotal(Me)

    End Sub

    ''' <summary>
    ''' Same numeric check as the other boxes, but an accepted value is left unformatted.
    ''' </summary>
    Private Sub Text19_Validating(ByVal eventSender As System.Object, ByVal eventargs As System.ComponentModel.CancelEventArgs) Handles Text19.Validating
        On Error Resume Next
        If isFormClosing Then eventargs.Cancel = False : Exit Sub
        If IsNumeric(Text19.Text) = False Then
            If Text19.Text.Trim.Length > 0 Then eventargs.Cancel = True
        Else
            If Val(Text19.Text) < 0 Then
                eventargs.Cancel = True
            End If
        End If
    End Sub
    Private Sub Text2_Enter(ByVal eventSender As System.Object, ByVal eventargs As System.EventArgs) Handles Text2.Enter
        On Error Resume Next
        Text2.SelectAll()
        Text2.BackColor = Color.Lime
    End Sub
    Private Sub Text2_KeyDown(ByVal eventSender As System.Object, ByVal eventargs As System.Windows.Forms.KeyEventArgs) Handles Text2.KeyDown
        On Error Resume Next
        With eventargs
            If .KeyCode = System.Windows.Forms.Keys.PageDown Then
                TextPrd.Focus()
            End If
            KeyB(eventargs)
        End With
        ' The condition reduces to F2 with any modifiers, Insert, or Ctrl+D, each opening
        ' GetNMaster for Text2. Shift+F2 therefore runs GetNMaster and then the narration lookup
        ' below.
        If eventargs.KeyCode = Keys.F2 Or (eventargs.KeyCode = Keys.F2 And eventargs.Control = True) Or (eventargs.KeyCode = Keys.F2 And eventargs.Alt = True) Or eventargs.KeyCode = Keys.Insert Or (eventargs.KeyCode = Keys.D And eventargs.Control = True) Then
            GetNMaster(eventargs.KeyCode, eventargs, Me, Text2)
        End If
        If eventargs.KeyCode = Keys.F2 And eventargs.Shift Then
            ' Looks up a narration for the address1 field of sale, passing the length of the
            ' current selection.
            SK_GetNarration_PMS("sale", "address1", Text2, Len(Text2.SelectedText), 0)
        End If
    End Sub

    Private Sub Text2_KeyPress(ByVal eventSender As System.Object, ByVal eventargs As System.Windows.Forms.KeyPressEventArgs) Handles Text2.KeyPress
        On Error Resume Next
        eventargs.KeyChar = ChrW(Sk_Mod_Req_Globalfunction.KeyValidateSpecialChar(Asc(eventargs.KeyChar)))
        ' Typed lowercase ASCII letters (97 to 122) are shifted down by 32, so they appear as
        ' capitals.
        If Asc(eventargs.KeyChar) >= 97 And Asc(eventargs.KeyChar) <= 122 Then
            eventargs.KeyChar = Chr(Asc(eventargs.KeyChar) - 32)
        End If
        KeyF(eventargs)
    End Sub

    Private Sub Text20_KeyPress(ByVal eventSender As System.Object, ByVal eventargs As System.Windows.Forms.KeyPressEventArgs) Handles Text20.KeyPress
        On Error Resume Next
        eventargs.KeyChar = ChrW(Sk_Mod_Req_Globalfunction.KeyValidateSpecialChar(Asc(eventargs.KeyChar)))
        KeyF(eventargs)
    End Sub
    Private Sub Text21_Enter(ByVal eventSender As System.Object, ByVal eventargs As System.EventArgs) Handles Text21.Enter
        On Error Resume Next
        Text21.SelectAll()
    End Sub
    Private Sub Text21_KeyPress(ByVal eventSender As System.Object, ByVal eventargs As System.Windows.Forms.KeyPressEventArgs) Handles Text21.KeyPress
        On Error Resume Next
        eventargs.KeyChar = ChrW(Sk_Mod_Req_Globalfunction.KeyValidateSpecialChar(Asc(eventargs.KeyChar)))
        eventargs.KeyChar = ChrW(Sk_Mod_Req_Globalfunction.KeyValidate(Asc(eventargs.KeyChar)))
        ' Enter with a positive value swaps Text21 and Text8 and moves on to Text1. For example,
        ' Text8 100 and Text21 120 leave Text8 at 120 and Text21 at 100, both passed through the
        ' pms.DecimalUpto24 helpers. A zero or blank value goes to Text32 without a swap.
        If Asc(eventargs.KeyChar) = System.Windows.Forms.Keys.Enter Then
            If Val(Text21.Text) > 0 Then
                Dim Tp As Double
                Tp = Val(Text8.Text)
                Text8.Text = pms.DecimalUpto24(Text21)
                Text21.Text = pms.DecimalUpto24Num(Tp)
                Text1.Focus()
            Else
                Text32.Focus()
            End If
        End If
    End Sub
    Private Sub Text21_Validating(ByVal eventSender As System.Object, ByVal eventargs As System.ComponentModel.CancelEventArgs) Handles Text21.Validating
        On Error Resume Next
        If isFormClosing Then eventargs.Cancel = False : Exit Sub
        If IsNumeric(Text21.Text) = False Then
            If Text21.Text.Trim.Length > 0 Then eventargs.Cancel = True
        Else
            If Val(Text21.Text) < 0 Then
                eventargs.Cancel = True
            Else
                Text21.Text = pms.DecimalUpto24(Text21)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Runs on MouseHover, not MouseMove, and only sets the tooltip text for Text22.
    ''' </summary>
    Private Sub Text22_MouseMove(ByVal eventSender As System.Object, ByVal eventargs As System.EventArgs) Handles Text22.MouseHover
        On Error Resume Next
        Dim strHint As String
        strHint = "MRP Rate with scheme"
        ToolTip1.SetToolTip(Text22, strHint)
    End Sub

End Class
