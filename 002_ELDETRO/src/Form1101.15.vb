' Handles the quantity box Text23 on this line-item entry form, plus a few neighbouring text
' boxes. In Text23, keystrokes are filtered. Enter moves on or opens a multi-discount panel, comma
' appends a scheme looked up for the item, and Escape strips that scheme again. When Text23 loses
' focus, entries prefixed "A" or "N" are first turned into plain quantities. Then party-wise
' rates, quantity/amount discounts and, for cash bills, a cash2 discount taken from dtDiscount are
' applied, and TransferOutCalTotal recomputes the totals. Validating handlers reject non-numeric
' entries, and the rest colour focused boxes and move focus by key.
Imports System.ComponentModel
Imports System.Data.OleDb
Imports pmsCommonNet4v2.pmsCommonClass
Imports PmsGuidSourceNet4v2.pmsGuidSourceHsnList
Imports Newtonsoft.Json
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports System.IO.Compression
Imports PmsEngToHinConverterNet4v2
Imports PmsGstValidationDll
Imports pmsCommonNet4v2.pmsCommon
Imports PmsUserRightsNet4v2
Imports DateFormatDll


Partial Friend Class Form1101
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Hidden each time Text23 loses focus, together with PmsSaleQuantityF2F3.
    ''' </summary>
    Public WithEvents asFrameF2 As System.Windows.Forms.Panel
    ''' <summary>
    ''' Receives the sale quantity returned by Sk_PartyWiseProdRate when the box is visible.
    ''' </summary>
    Public WithEvents Text225 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Receives the cash2 discount for cash bills when the box is visible.
    ''' </summary>
    Public WithEvents Text223 As System.Windows.Forms.TextBox
    Public WithEvents PmsSaleQuantityF2F3 As pmsSaleQuantityF2F3Detail

    ''' <summary>
    ''' Filters keys typed in Text23 and reacts to Enter, comma and Escape; any key reduced to
    ''' Chr(0) is marked Handled at the end, so the box never shows it.
    ''' </summary>
    Private Sub Text23_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text23.KeyPress


        On Error Resume Next

        Dim asChkCalNetRate As Double
        Dim asCommaPos As Double
        Dim batchno As String = String.Empty
        Dim prdcode As Integer
        Dim scheme As String = String.Empty
        Dim retScheme As Double
        Dim schemePrdCode As Integer
        Dim CommaSeparatedText As String = String.Empty
        Dim Qty As Integer
        Dim strSql As String = String.Empty
        Dim AleCondn As Integer
        Dim lcS As Integer

        eventArgs.KeyChar = ChrW(KeyValidateSpecialChar(Asc(eventArgs.KeyChar)))



        ' Blocks every letter except A and N, in either case; those two are the only letters let
        ' through, since the Leave handler converts "A…" and "N…" entries into quantities.
        If (Asc(eventArgs.KeyChar) >= Asc("B") And Asc(eventArgs.KeyChar) <= Asc("M")) Or (Asc(eventArgs.KeyChar) >= Asc("O") And Asc(eventArgs.KeyChar) <= Asc("Z")) Or (Asc(eventArgs.KeyChar) >= Asc("b") And Asc(eventArgs.KeyChar) <= Asc("m")) Or (Asc(eventArgs.KeyChar) >= Asc("o") And Asc(eventArgs.KeyChar) <= Asc("z")) Then
            eventArgs.KeyChar = Chr(0)
        End If
        If (Asc(eventArgs.KeyChar) = Asc("D") Or Asc(eventArgs.KeyChar) = Asc("d")) Then
            eventArgs.KeyChar = Chr(0)
        End If
        ' Totals are recalculated on every keystroke, not only on Enter.
        asBlockCalcSign(Asc(eventArgs.KeyChar))
        TransferOutCalTotal(Me)
        If Asc(eventArgs.KeyChar) = System.Windows.Forms.Keys.Enter Then

            ' With SchemeAutoSale on, a filled Text42 while Text41 and Text21 are zero stops Enter
            ' from moving forward: focus returns to Text42 and the handler jumps straight to its
            ' end.
            If (GetParameterDataTable("SchemeAutoSale", False, 0) = True And Text42.Text.Trim.Length > 0 And Val(Text41.Text) = 0) And (GetParameterDataTable("SchemeAutoSale", False, 0) = True And Val(Text21.Text) = 0) Then
                If GetParameterDataTable("SchemeAutoSale", False, 0) = False Then
                    lcS = Text42.Text.Trim.Length
                    If lcS > 0 Then
                        Text42.SelectionStart = 0
                        Text42.SelectionLength = lcS
                    End If
                    If Val(Text41.Text) > 0 Then
                        Text8.Text = Val(Text41.Text)
                        Text41.Text = ""
                        Text42.Text = ""
                    End If
                    Text19.Text = "0"
                    Text42.Focus()
                    AleCondn = 1
                End If
                Text42.Focus()
                GoTo EventExitSub
            End If

            ' The multi-discount panel opens only when both Text19 and Text45 are out of the tab
            ' order and the multidiscount parameter is nonzero; otherwise Enter is passed to KeyF.
            If Text19.TabStop = False And Text45.TabStop = False Then
                If GetParameterDataTable("multidiscount", False, 0) <> 0 Then
                    pnlDiscConv.Visible = True
                    pnlMultiDisc.Visible = True
                    ' The panel top is 51 when ShowToutSalesPerson is 2, and 101 when it is -1 or
                    ' multidiscount is 1; in any other case the panel keeps its current location.
                    If GetParameterDataTable("ShowToutSalesPerson", False, 0) = 2 Then
                        pnlMultiDisc.Location = New System.Drawing.Point(567, 51)
                    ElseIf GetParameterDataTable("ShowToutSalesPerson", False, 0) = -1 Or GetParameterDataTable("multidiscount", False, 0) = 1 Then
                        pnlMultiDisc.Location = New System.Drawing.Point(567, 101)
                    End If

                    pnlMultiDisc.BringToFront()
                    txtDiscCommon(4).Focus()
                Else
                    KeyF(eventArgs)
                End If
            Else
                KeyF(eventArgs)
            End If

        End If

        ' The comma (code 44) is swallowed and replaced by a comma plus the item's scheme text.
        ' Example: Text23 "10" with scheme "5+1" becomes "10,5+1", with the caret at position 3,
        ' right after the comma.
        If Asc(eventArgs.KeyChar) = 44 Then
            CommaSeparatedText = Text23.Text
            eventArgs.KeyChar = Chr(0)


            ' The Qty passed to Sk_ProductScheme is 1 when freecalculationinfraction is on,
            ' otherwise 0.
            If GetParameterDataTable("freecalculationinfraction", False, 0) = True Then
                Qty = 1
            Else
                Qty = 0
            End If



            ' With AutoSchemeSaleFrom set to 2, the scheme is looked up by product, the bill date
            ' in Text6 and the party; any other value reads the scheme column stored on the stock
            ' row for this product and batch.
            If GetParameterDataTable("AutoSchemeSaleFrom", False, 0) = 2 Then
                schemePrdCode = Val(TextPrd.AccessibleDescription)
                scheme = CStr(Sk_ProductScheme(schemePrdCode, retScheme, CDate(Text6.Text), Qty, 1, Cutting(TextParty)))

            ElseIf GetParameterDataTable("AutoSchemeSaleFrom", False, 0) <> 2 Then
                prdcode = Val(TextPrd.AccessibleDescription)
                batchno = Text13.Text
                mytemp = Nothing
                ' Single quotes in the batch number are doubled so the SQL string literal stays
                ' intact.
                strSql = "select stock.scheme as SS from stock where pno1=" & prdcode.ToString.Trim & " and batchno='" & batchno.Trim.Replace("'", "''") & "'"
                mytemp = Db.OpenRecordset(strSql, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                scheme = mytemp.Fields("ss").Value
            End If


            Text23.Text = String.Concat(CommaSeparatedText, ",", scheme)
            Text23.SelectionStart = Len(CommaSeparatedText) + 1
        End If

        ' Escape drops everything from the first comma onward. The part before it passes through a
        ' Double, so "10.50,5+1" becomes "10.5".
        If Asc(eventArgs.KeyChar) = System.Windows.Forms.Keys.Escape Then
            CommaSeparatedText = Text23.Text
            asCommaPos = InStr(CommaSeparatedText, ",")
            If asCommaPos > 0 Then
                asChkCalNetRate = Mid(CommaSeparatedText, 1, asCommaPos - 1)
                Text23.Text = asChkCalNetRate
            End If
            asChkCalNetRate = Nothing
            asCommaPos = Nothing
            CommaSeparatedText = Nothing
            prdcode = Nothing
            batchno = Nothing
            retScheme = Nothing
            scheme = Nothing
            Qty = Nothing
            strSql = Nothing
            schemePrdCode = Nothing
            AleCondn = Nothing
            lcS = Nothing
        End If
' Reached by GoTo from the SchemeAutoSale branch as well as by falling through.
EventExitSub:
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
        ' A zero character marks a key rejected above; setting Handled stops the TextBox from
        ' inserting it.
        If Asc(eventArgs.KeyChar) = 0 Then
            eventArgs.Handled = True
        End If

    End Sub




    ''' <summary>
    ''' For entries starting with "N", treats the number after the prefix as an amount and turns it
    ''' into a quantity. It divides by the net per-unit amount: Text8, less the Text32 percent
    ''' discount, plus tax from TaxCal. Example: Text8 100, Text32 10 and TaxCal returning 18 give
    ''' 108, so "N540" becomes 5.
    ''' </summary>
    Private Sub asGetNetRateAccordingToQuantiyInput_140713_TOUT()
        'them depends on qty input by sales man (case A31)
        On Error Resume Next

        Dim Itemamt As Double
        Dim ItemDiscAmt As Double
        Dim ItemTaxAmt As Double
        Dim ItemNetAmt As Double
        Dim Tqty As Double
        Dim rate As Double


        If UCase(Microsoft.VisualBasic.Left(Trim(Text23.Text), 1)) = "N" Then

            Itemamt = Val(Text8.Text)
            ItemDiscAmt = Itemamt * Val(Text32.Text) / 100

            'add this for tout

            ItemTaxAmt = TaxCal(Itemamt, Val(Text43.Text), 1, 0, Val(Text32.Text), Combo10.Text, 0, 0, 0, 0, Val(Text41.Text), 0, 0)


            ItemNetAmt = Itemamt - ItemDiscAmt + ItemTaxAmt

            Tqty = Val(Mid(Text23.Text, 2).Trim())


            ' The rounded string from Format is converted back to Double, so trailing zeros are
            ' lost: a result of 5 is written as "5", not "5.00".
            rate = Format(Tqty / ItemNetAmt, "#######0.00####")

            Text23.Text = CStr(rate)

        End If



        Itemamt = Nothing
        ItemDiscAmt = Nothing
        ItemTaxAmt = Nothing
        ItemNetAmt = Nothing
        Tqty = Nothing
        rate = Nothing

    End Sub
    ''' <summary>
    ''' For entries starting with "A", divides the number after the prefix by Text8 to get a
    ''' quantity. Example: Text8 50 and "A250" give 5, written as "5.00"; totals are then
    ''' recalculated.
    ''' </summary>
    Private Sub asValidateQuantityPerfixA_TOUT()
        On Error Resume Next

        Dim Tqty As Double
        Dim Tamt As Double


        If UCase(Microsoft.VisualBasic.Left(Trim(Text23.Text), 1)) = "A" Then

            Tqty = 0
            Tamt = 0

            ' Mid from position 2 with the full length takes everything after the prefix letter.
            Tqty = Val(Mid(UCase(Trim(Text23.Text)), 2, Len(Trim(Text23.Text))))
            Tamt = Tqty / Val(Text8.Text)

            Text23.Text = Format(Val(Tamt), "#######0.00##")
            TransferOutCalTotal(Me)
        End If



        Tqty = Nothing
        Tamt = Nothing
    End Sub

    ''' <summary>
    ''' Finalises the quantity, rate and discounts when focus leaves Text23.
    ''' </summary>
    Private Sub Text23_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text23.Leave
        On Error Resume Next

        Text23.BackColor = System.Drawing.Color.White

        asFrameF2.Visible = False

        Dim mBalQty As Double
        Dim mSchemeQty As Integer
        Dim mSaleQty As Integer
        Dim GetCurrentStock As Integer = 0


        Dim mQtyFixed As Integer
        Dim IsFocusStop As Boolean

        PmsSaleQuantityF2F3.Visible = False
        'F2 YET FIXED IN GLOBALVARIABLE IN PMSF2 FORM

        If pmsStopRepeatedExecutionDoubleType(Text23, False, True) Then Exit Sub

        ' The prefix conversion must come first: Val reads "A250" or "N540" as 0, so the rate
        ' lookup and discounts below would otherwise see no quantity.
        asValidateQuantityPerfixA_TOUT()
        asGetNetRateAccordingToQuantiyInput_140713_TOUT()


        mSaleQty = 0
        mSchemeQty = 0
        ' mBalQty starts as Text8 times the quantity, e.g. 12.5 × 4 = 50; the rate lookup is
        ' skipped when both this and the quantity are zero.
        mBalQty = Val(Text8.Text) * Val(Text23.Text)


        '--------------------------------------------added on 03042010-------------------------------------
        If mBalQty <> 0 Or Val(Text23.Text) <> 0 Then
            GetCurrentStock = Sk_PartyWiseProdRate(Cutting(TextParty), Val(TextPrd.AccessibleDescription), Val(Text23.Text), mSaleQty, mSchemeQty, mBalQty)
        End If

        ' A nonzero result from Sk_PartyWiseProdRate replaces the rate in Text8; a zero result
        ' leaves the typed rate in place.
        If GetCurrentStock <> Nothing Then Text8.Text = (DecimalUpto24Num(GetCurrentStock))
        ' Text225 and Text224 are only overwritten when they are visible and the returned quantity
        ' is nonzero; otherwise their contents stay.
        If Text225.Visible And mQtyFixed = Nothing Then
            If mSaleQty <> Nothing Then Text225.Text = mSaleQty
        End If
        If Text224.Visible And mQtyFixed = Nothing Then
            If mSchemeQty <> Nothing Then Text224.Text = mSchemeQty
        End If
        '--------------------------------------------added on 03042010-------------------------------------


        'add this func for tout request on 14/07/2013
        IsFocusStop = asGeneralQtyAmountDiscountTOUT_180713(Me, Val(Text9.Text), 1)
        ' The second discount pass, on the Text23 quantity with mode 2, runs only when the first
        ' pass, on Text9 with mode 1, returns False.
        If IsFocusStop = False Then
            IsFocusStop = asGeneralQtyAmountDiscountTOUT_180713(Me, Val(Text23.Text), 2)
        End If
        'add this func for tout request on 14/07/2013

        asApplyCash2DiscountForCashBill()

        ' Totals are recalculated last, after the rate and discounts have settled.
        TransferOutCalTotal(Me)

        mBalQty = Nothing
        mSchemeQty = Nothing
        mSaleQty = Nothing
        GetCurrentStock = Nothing
        mQtyFixed = Nothing
        IsFocusStop = Nothing

    End Sub

    ''' <summary>
    ''' Applies the cash2 discount for the current party and product, but only when the bill type in
    ''' Combo9 is "Cash" in any letter case; other bill types leave discounts untouched.
    ''' </summary>
    Private Sub asApplyCash2DiscountForCashBill()
        On Error Resume Next

        Dim mPartyCode As Integer
        Dim mProdCode As Integer
        Dim AsDis2 As Double

        If UCase(Combo9.Text.Trim) <> UCase("Cash") Then Exit Sub

        ' The party code comes from TextParty's AccessibleDescription, falling back to
        ' Cutting(TextParty) when that is zero or non-numeric.
        mPartyCode = Val(TextParty.AccessibleDescription)
        If mPartyCode = 0 Then
            mPartyCode = Val(Cutting(TextParty))
        End If

        mProdCode = Val(TextPrd.AccessibleDescription)
        ' No lookup is made unless both the party code and the product code are nonzero.
        If mProdCode = Nothing Or mPartyCode = Nothing Then Exit Sub

        AsDis2 = asReturnCash2DisForTout(mPartyCode, mProdCode)

        ' The value goes into the second multi-discount box, and Text32 is rebuilt from all four
        ' boxes through the sale plan in txtSalePlan; Text223 gets the same value if shown.
        ' Example: 2.5 is written as "2.50".
        If txtDiscCommon(5).Visible = True Then
            txtDiscCommon(5).Text = Format(AsDis2, "########0.00##")

            Text32.Text = dmCalculateMultiDiscountBasedOnPlan(Me, txtSalePlan.Text, Val(txtDiscCommon(4).Text), Val(txtDiscCommon(5).Text), Val(txtDiscCommon(6).Text), Val(txtDiscCommon(7).Text))
        End If

        If Text223.Visible = True Then
            Text223.Text = Format(AsDis2, "########0.00##")
        End If

    End Sub

    ''' <summary>
    ''' Reads the "cash" column of the best-matching discount rule; the cash2 variant below reads
    ''' "cash2".
    ''' </summary>
    Private Function asReturnCash1DisForTout(partyCode As Integer, productCode As Integer) As Double
        On Error Resume Next

        asReturnCash1DisForTout = asReturnCashDiscountValueForTout(partyCode, productCode, "cash")

    End Function
    Private Function asReturnCash2DisForTout(partyCode As Integer, productCode As Integer) As Double
        On Error Resume Next

        asReturnCash2DisForTout = asReturnCashDiscountValueForTout(partyCode, productCode, "cash2")

    End Function

    ''' <summary>
    ''' Finds the rule in dtDiscount that best fits the party and product, and returns fieldName
    ''' from its first row. Rules are tried from most to least specific, and the first filter that
    ''' returns rows wins. Returns 0 when dtDiscount is missing or empty, fieldName is blank, the
    ''' party or product is not found, no rule matches, or the column is absent.
    ''' </summary>
    Private Function asReturnCashDiscountValueForTout(partyCode As Integer, productCode As Integer, fieldName As String) As Double
        On Error Resume Next

        Dim companyCode As Integer
        Dim groupName As String = String.Empty
        Dim statePCode As Integer

        asReturnCashDiscountValueForTout = 0

        If dtDiscount Is Nothing Then Exit Function
        If dtDiscount.Rows.Count = 0 Then Exit Function
        If fieldName.Trim.Length = 0 Then Exit Function

        Dim dtParty As DataTable


        dtParty = pmsReturnDataFromDatatable(PartyTableAll, "pcode=" & partyCode.ToString, "")
        If dtParty Is Nothing Then Exit Function
        If dtParty.Rows.Count = 0 Then Exit Function


        Dim dtProduct As DataTable

        dtProduct = pmsReturnDataFromDatatable(Product, "pno1=" & productCode.ToString, "")
        If dtProduct Is Nothing Then Exit Function
        If dtProduct.Rows.Count = 0 Then Exit Function

        ' Company and group come from the product row and drive the company- and group-level
        ' rules; the party's state comes from partyState.
        companyCode = Val(dtProduct.Rows(0)("company"))
        groupName = Trim(dtProduct.Rows(0)("groupname"))
        statePCode = Val(partyState)

        Dim dtDiscFinal As DataTable

        ' Party tiers are tried in this order: party+product, party+group, party+company, then a
        ' party-wide rule. Each requires the unused keys to be zero or blank and taxper to be
        ' empty.
        dtDiscFinal = pmsReturnDataFromDatatable(dtDiscount, "partycode=" & partyCode.ToString & " And prodcode=" & productCode.ToString.Trim & " And companycode=0 And len(trim(groupname))=0 and len(taxper)=0", "")
        If dtDiscFinal IsNot Nothing Then
            If dtDiscFinal.Rows.Count > 0 Then GoTo EventExitSub
        End If

        'Tout discount allocation list based on party code and groupname

        dtDiscFinal = pmsReturnDataFromDatatable(dtDiscount, "partycode = " & partyCode.ToString.Trim & " And groupname ='" & groupName.Replace("'", "''") & "' and prodcode=0 and companycode=0 and len(taxper)=0", "")
        If dtDiscFinal IsNot Nothing Then
            If dtDiscFinal.Rows.Count > 0 Then GoTo EventExitSub
        End If

        'Tout discount allocation list based on party code and companycode

        dtDiscFinal = pmsReturnDataFromDatatable(dtDiscount, "partycode = " & partyCode.ToString.Trim & " and companycode=" & companyCode.ToString.Trim & " and LEN(TRIM(groupname))=0 and prodcode=0 and len(taxper)=0", "")
        If dtDiscFinal IsNot Nothing Then
            If dtDiscFinal.Rows.Count > 0 Then GoTo EventExitSub
        End If

        dtDiscFinal = pmsReturnDataFromDatatable(dtDiscount, "partycode =" & partyCode.ToString.Trim & " And companycode =0 And prodcode=0 And LEN(TRIM(groupname))=0 And Statecode =0 and len(taxper)=0", "")
        If dtDiscFinal IsNot Nothing Then
            If dtDiscFinal.Rows.Count > 0 Then GoTo EventExitSub
        End If

        ' State tiers apply only when the party has a positive state code: state+product,
        ' state+group, state+company, then state-wide, all with party code 0 and no taxper test.
        ' Example: a party in state 7 with no party rule gets the row with statecode 7 and the
        ' product's group before any state-wide row.
        If statePCode > 0 Then

            dtDiscFinal = pmsReturnDataFromDatatable(dtDiscount, "statecode=" & statePCode.ToString & " and partycode = 0  And prodcode=" & productCode.ToString.Trim & " And companycode=0 And LEN(TRIM(groupname))=0", "")
            If dtDiscFinal IsNot Nothing Then
                If dtDiscFinal.Rows.Count > 0 Then GoTo EventExitSub
            End If

            dtDiscFinal = pmsReturnDataFromDatatable(dtDiscount, "statecode=" & statePCode.ToString & " and partycode = 0  And groupname='" & groupName.Replace("'", "''") & "' and prodcode=0 and companycode=0", "")
            If dtDiscFinal IsNot Nothing Then
                If dtDiscFinal.Rows.Count > 0 Then GoTo EventExitSub
            End If

            dtDiscFinal = pmsReturnDataFromDatatable(dtDiscount, "statecode=" & statePCode.ToString & " and partycode = 0 and companycode=" & companyCode.ToString.Trim & " and LEN(TRIM(groupname))=0 and prodcode=0", "")
            If dtDiscFinal IsNot Nothing Then
                If dtDiscFinal.Rows.Count > 0 Then GoTo EventExitSub
            End If

            dtDiscFinal = pmsReturnDataFromDatatable(dtDiscount, "statecode=" & statePCode.ToString & " and partycode = 0 and companycode=0 and LEN(TRIM(groupname))=0 and prodcode=0", "")
            If dtDiscFinal IsNot Nothing Then
                If dtDiscFinal.Rows.Count > 0 Then GoTo EventExitSub
            End If
        End If

        ' Global tiers have party and state both zero: product, then group, then company, then a
        ' catch-all that also requires OrderValueDis and QuantityValueRange to be 0 and taxper to
        ' be empty.
        dtDiscFinal = pmsReturnDataFromDatatable(dtDiscount, "partycode = 0 and companycode=0 and LEN(TRIM(groupname))=0 And Statecode =0 and prodcode =" & productCode.ToString.Trim, "")
        If dtDiscFinal IsNot Nothing Then
            If dtDiscFinal.Rows.Count > 0 Then GoTo EventExitSub
        End If

        ' Group names have their single quotes doubled so the filter expression stays valid.
        dtDiscFinal = pmsReturnDataFromDatatable(dtDiscount, "partycode = 0 and groupname ='" & groupName.Replace("'", "''") & "' and prodcode=0 and companycode=0 And Statecode =0", "")
        If dtDiscFinal IsNot Nothing Then
            If dtDiscFinal.Rows.Count > 0 Then GoTo EventExitSub
        End If

        dtDiscFinal = pmsReturnDataFromDatatable(dtDiscount, "partycode = 0 and companycode =" & companyCode.ToString.Trim & " and prodcode=0 and LEN(TRIM(groupname))=0 And Statecode =0", "")
        If dtDiscFinal IsNot Nothing Then
            If dtDiscFinal.Rows.Count > 0 Then GoTo EventExitSub
        End If
        dtDiscFinal = pmsReturnDataFromDatatable(dtDiscount, "partycode=0 and companycode=0 and prodcode=0 and LEN(TRIM(groupname))=0 And Statecode=0 And OrderValueDis = 0 And QuantityValueRange =0 and len(taxper)=0", "")
        If dtDiscFinal IsNot Nothing Then
            If dtDiscFinal.Rows.Count > 0 Then GoTo EventExitSub
        End If
' When every filter fails, dtDiscFinal holds the last, empty result and the function returns 0.
EventExitSub:
        If dtDiscFinal Is Nothing Then Exit Function
        If dtDiscFinal.Rows.Count = 0 Then Exit Function
        ' The column check is made on dtDiscount, the table the filtered rows come from.
        If dtDiscount.Columns.Contains(fieldName) = False Then Exit Function
        asReturnCashDiscountValueForTout = Val(dtDiscFinal.Rows(0)(fieldName))
    End Function

    ''' <summary>
    ''' Cancels validation, keeping focus in Text23, for a non-empty non-numeric or negative
    ''' quantity; an empty box passes. "A" and "N" entries are exempt. WinForms raises Leave before
    ''' Validating, so the Leave handler has normally converted those prefixes already.
    ''' </summary>
    Public Sub Text23_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text23.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        On Error Resume Next
        If UCase(Microsoft.VisualBasic.Left(Trim(Text23.Text), 1)) = "A" Then Exit Sub
        If UCase(Microsoft.VisualBasic.Left(Trim(Text23.Text), 1)) = "N" Then Exit Sub
        If IsNumeric(Text23.Text) = False Then
            If Text23.Text.Trim.Length > 0 Then Cancel = True
        Else
            If Val(Text23.Text) < 0 Then Cancel = True
        End If
        eventArgs.Cancel = Cancel
    End Sub

    ''' <summary>
    ''' Selects the existing text on entry via TextSelect.
    ''' </summary>
    Private Sub Text27_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text27.Enter
        On Error Resume Next
        TextSelect(Text27)
    End Sub

    ''' <summary>
    ''' Enter is passed to KeyF; other keys go through unchanged.
    ''' </summary>
    Private Sub Text27_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text27.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) = System.Windows.Forms.Keys.Enter Then
            KeyF(eventArgs)
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub

    ''' <summary>
    ''' Upper-cases a–z by subtracting 32, the ASCII distance between the cases, then passes Enter
    ''' to KeyF.
    ''' </summary>
    Private Sub Text29_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
        On Error Resume Next
        If Asc(eventArgs.KeyChar) >= Asc("a") And Asc(eventArgs.KeyChar) <= Asc("z") Then
            eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar) - 32)
        End If
        If Asc(eventArgs.KeyChar) = System.Windows.Forms.Keys.Enter Then
            KeyF(eventArgs)
        End If
    End Sub

    ''' <summary>
    ''' Only calls TextUnSelect on the active control; Cancel is never set.
    ''' </summary>
    Private Sub Text29_Validate(ByRef Cancel As Boolean)
        On Error Resume Next
        TextUnSelect(Me.ActiveControl)
    End Sub

    ''' <summary>
    ''' Text28 and Text3 turn lime while focused and go back to white on Leave.
    ''' </summary>
    Private Sub Text28_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text28.Enter
        On Error Resume Next
        TextSelect(Text28)
        Text28.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text28_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text28.Leave
        On Error Resume Next
        Text28.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub Text3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text3.Enter
        On Error Resume Next
        TextSelect(Text3)
        Text3.BackColor = System.Drawing.Color.Lime
    End Sub

    ''' <summary>
    ''' The Up arrow is passed to Keyb.
    ''' </summary>
    Private Sub Text3_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text3.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then
            Keyb(eventArgs)
        End If
    End Sub

    Private Sub Text3_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text3.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) = System.Windows.Forms.Keys.Enter Then
            KeyF(eventArgs)
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub

    Private Sub Text3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text3.Leave
        On Error Resume Next
        Text3.BackColor = System.Drawing.Color.White
    End Sub

    ''' <summary>
    ''' Every edit of Text31 recalculates totals.
    ''' </summary>
    Private Sub Text31_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text31.TextChanged
        On Error Resume Next
        TransferOutCalTotal(Me)
    End Sub

    Private Sub Text31_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text31.Enter
        On Error Resume Next
        TextSelect(Text31)
        Text31.BackColor = System.Drawing.Color.Lime
    End Sub

    ''' <summary>
    ''' Shift+PageUp jumps back to TextPrd, Shift+PageDown goes to Command4, and Up is passed to
    ''' Keyb.
    ''' </summary>
    Private Sub Text31_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text31.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.PageUp And eventArgs.Shift Then
            TextPrd.Focus()
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.PageDown And eventArgs.Shift Then
            Command4.Focus()
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then
            Keyb(eventArgs)
        End If
    End Sub

    Private Sub Text31_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text31.KeyPress
        On Error Resume Next
        ' Enter moves straight to Text52 instead of going through KeyF.
        If Asc(eventArgs.KeyChar) = System.Windows.Forms.Keys.Enter Then
            Text52.Focus()
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub

    Private Sub Text31_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text31.Leave
        On Error Resume Next
        Text31.BackColor = System.Drawing.Color.White
    End Sub

    ''' <summary>
    ''' Non-empty non-numeric text cancels validation; unlike Text23, negative values pass here.
    ''' </summary>
    Private Sub Text31_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text31.Validating
        Dim cancel As Boolean = eventArgs.Cancel
        On Error Resume Next
        If IsNumeric(Text31.Text) = False Then
            If Text31.Text.Trim.Length > 0 Then cancel = True
        End If
        eventArgs.Cancel = cancel
    End Sub

End Class
