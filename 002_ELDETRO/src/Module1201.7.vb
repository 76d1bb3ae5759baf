' Copies the line item typed into a purchase entry form into its item grid, then refreshes the
' form totals and tax details and clears the entry fields for the next item. The form is passed in
' as Object, so every control is bound at run time. The work runs in order: pick the target row,
' rebuild the 60-column header, write the row, stamp its position and status columns, recompute
' totals and tax, add the multi-unit suffixes, and reset the form. curIndexTin, set elsewhere,
' switches the call from appending a row to overwriting an existing one.
Option Strict Off
Option Explicit On

Imports pmsGstValidation.pmsGstValidation
Imports zxing
Imports Newtonsoft.Json
Imports System.Net.Http
Imports System.Drawing.Imaging
Imports Newtonsoft.Json.Serialization
Imports System.Web.Script.Serialization
Imports pmsMultiUnit.pmsMultiUnit
Imports DatenrV2.DatenrV2

Partial Module Module1201

    ''' <summary>
    ''' Writes the current entry into one grid row and returns that row's index through pPos. The
    ''' caller reads pPos afterwards, and the multi-unit step inside also uses it. If
    ''' keepEntryFields is True, the input controls keep their values.
    ''' </summary>
    Public Sub dm_TINAddProductItemInGrid(ByRef frmTIN As Object, Optional ByRef pPos As Integer = Nothing, Optional ByVal keepEntryFields As Boolean = False)

        ' frmTIN is late-bound, so a missing control or a failed conversion does not stop the
        ' routine; the failing statement is skipped and the rest still run.
        On Error Resume Next

        Dim gridRowPos As Integer
        ' LastRowIndex is the grid row that receives the entry. RetIndex is the position key that
        ' goes into column 56 and is handed to the tax detail store.
        Dim LastRowCount, LastRowIndex, RetIndex As Integer
        Dim sFANo As String
        Dim dTaxAmount As Double
        Dim intX As Integer
        Dim sMfgMonth, sExpMonth As String

        With frmTIN
            ' Columns 0 through 59 are addressed below. Setting the count on every call keeps that
            ' true even if the grid was reset elsewhere.
            .MSHFlexItemList.Cols = 60

            'Modified (27 Dec 2017), Tax Entry problem with multi-product
            If curIndexTin <> 0 Then
                ' A nonzero curIndexTin means an existing row is being edited, so that row is
                ' overwritten instead of a new one being added.
                LastRowIndex = Val(curIndexTin)
                ' The index is cleared at once so that it applies to this one call only; the next
                ' call appends again unless curIndexTin is set anew.
                curIndexTin = 0
            Else

                'Du176 purpose.
                If .MSHFlexItemList.Rows = 0 Then
                    ' Guarantees a row 0 before FixedRows is set below. From an empty grid the new
                    ' item then lands in row 1.
                    .MSHFlexItemList.Rows = 1
                End If
                'Du176 purpose.

                'so that last empty row added
                LastRowCount = .MSHFlexItemList.Rows + 1

                'to avoid selection of last empty row
                .MSHFlexItemList.Rows = LastRowCount

                'last, newly added row
                LastRowIndex = LastRowCount - 1
            End If

            ' Row 0 is the fixed header row, so item data always starts at row 1. Example: a grid
            ' with the header and two items has 3 rows; it grows to 4 and the entry goes to row 3.
            .MSHFlexItemList.FixedRows = 1

            'Set header caption

            .MSHFlexItemList.TextMatrix(0, 0) = "Product Info."
            .MSHFlexItemList.TextMatrix(0, 1) = "Batch No."
            .MSHFlexItemList.TextMatrix(0, 2) = "MRP"
            .MSHFlexItemList.TextMatrix(0, 3) = "Pur.Rate"
            .MSHFlexItemList.TextMatrix(0, 4) = "Qty."
            .MSHFlexItemList.TextMatrix(0, 5) = "Free"
            .MSHFlexItemList.TextMatrix(0, 6) = "S.Disc%"
            .MSHFlexItemList.TextMatrix(0, 7) = "Disc%"
            .MSHFlexItemList.TextMatrix(0, 8) = "Rpl" 'Rate price level
            .MSHFlexItemList.TextMatrix(0, 9) = "Amount"

            .MSHFlexItemList.TextMatrix(0, 10) = "Mfg. Date"
            .MSHFlexItemList.TextMatrix(0, 11) = "Exp. Date"
            .MSHFlexItemList.TextMatrix(0, 12) = "Tax Plan"
            .MSHFlexItemList.TextMatrix(0, 13) = "T.Rate"
            .MSHFlexItemList.TextMatrix(0, 14) = "S.Rate"
            .MSHFlexItemList.TextMatrix(0, 15) = "Inst.Rate"
            .MSHFlexItemList.TextMatrix(0, 16) = "Net Rate"
            .MSHFlexItemList.TextMatrix(0, 17) = "Net Amount"

            .MSHFlexItemList.TextMatrix(0, 18) = "Godown"

            .MSHFlexItemList.TextMatrix(0, 19) = "Mfg."
            .MSHFlexItemList.TextMatrix(0, 20) = "Excise."
            .MSHFlexItemList.TextMatrix(0, 21) = "Less Per Excise"
            .MSHFlexItemList.TextMatrix(0, 22) = "P.Rate W. Excise"
            .MSHFlexItemList.TextMatrix(0, 23) = "CSC Suf."
            .MSHFlexItemList.TextMatrix(0, 24) = "F.EX."
            .MSHFlexItemList.TextMatrix(0, 25) = "Excise CST."
            .MSHFlexItemList.TextMatrix(0, 26) = "KOT Mas."
            .MSHFlexItemList.TextMatrix(0, 27) = "KOT"
            .MSHFlexItemList.TextMatrix(0, 28) = "KOT Amt."
            .MSHFlexItemList.TextMatrix(0, 29) = "Org. MRP"
            .MSHFlexItemList.TextMatrix(0, 30) = "New MRP"
            .MSHFlexItemList.TextMatrix(0, 31) = "New S. Rate"
            .MSHFlexItemList.TextMatrix(0, 32) = "Disc. Amt."
            .MSHFlexItemList.TextMatrix(0, 33) = "Batch To Print"
            .MSHFlexItemList.TextMatrix(0, 34) = "TAX"
            .MSHFlexItemList.TextMatrix(0, 35) = "Scheme"
            .MSHFlexItemList.TextMatrix(0, 36) = "Packing"
            .MSHFlexItemList.TextMatrix(0, 37) = "False Scheme"
            .MSHFlexItemList.TextMatrix(0, 38) = "pno"
            .MSHFlexItemList.TextMatrix(0, 39) = "Actual Rate"
            .MSHFlexItemList.TextMatrix(0, 40) = "S.Tax"
            .MSHFlexItemList.TextMatrix(0, 41) = "Tout Tax"
            .MSHFlexItemList.TextMatrix(0, 42) = "HSNCode"
            .MSHFlexItemList.TextMatrix(0, 43) = "Prd Type"
            ' Column 57 has no caption. It holds the one-letter row status written further down
            ' and is given a narrow width.
            .MSHFlexItemList.TextMatrix(0, 56) = "ProdPos"

            ' The header, widths and alignments are rebuilt on every call, so a grid cleared or
            ' reset between calls still shows the full layout.
            .MSHFlexItemList.ColWidth(0) = 3100
            .MSHFlexItemList.ColWidth(1) = 1305
            .MSHFlexItemList.ColWidth(2) = 1005
            .MSHFlexItemList.ColWidth(3) = 910
            .MSHFlexItemList.ColWidth(4) = 800
            .MSHFlexItemList.ColWidth(5) = 780
            .MSHFlexItemList.ColWidth(6) = 835
            .MSHFlexItemList.ColWidth(7) = 790
            .MSHFlexItemList.ColWidth(8) = 730
            .MSHFlexItemList.ColWidth(9) = 1190

            .MSHFlexItemList.ColWidth(40) = 1000
            .MSHFlexItemList.ColWidth(41) = 1000
            .MSHFlexItemList.ColWidth(42) = 1500
            .MSHFlexItemList.ColWidth(43) = 1000
            .MSHFlexItemList.ColWidth(56) = 1200
            .MSHFlexItemList.ColWidth(57) = 300
            .MSHFlexItemList.ColAlignment(42) = MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignLeftCenter
            .MSHFlexItemList.ColAlignment(43) = MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignLeftCenter


            .MSHFlexItemList.TextMatrix(0, 44) = "Disc1%"
            .MSHFlexItemList.TextMatrix(0, 45) = "Disc1Amt"
            .MSHFlexItemList.TextMatrix(0, 46) = "Disc2%"
            .MSHFlexItemList.TextMatrix(0, 47) = "Disc2Amt"
            .MSHFlexItemList.TextMatrix(0, 48) = "Disc3%"
            .MSHFlexItemList.TextMatrix(0, 49) = "Disc3Amt"
            .MSHFlexItemList.TextMatrix(0, 50) = "Disc4%"
            .MSHFlexItemList.TextMatrix(0, 51) = "Disc4Amt"
            .MSHFlexItemList.TextMatrix(0, 52) = "Dis1Conv"
            .MSHFlexItemList.TextMatrix(0, 53) = "Dis2Conv"
            .MSHFlexItemList.TextMatrix(0, 54) = "Dis3Conv"
            .MSHFlexItemList.TextMatrix(0, 55) = "Dis4Conv"
            .MSHFlexItemList.TextMatrix(0, 58) = "BatchToPrint2"
            .MSHFlexItemList.TextMatrix(0, 59) = "Product Desc"

            ' The eight discount and four conversion columns, 44 through 55, all get the same
            ' width.
            For gridRowPos = 44 To 55
                .MSHFlexItemList.ColWidth(gridRowPos) = 1000
            Next gridRowPos

            .MSHFlexItemList.ColAlignment(0) = MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignLeftCenter
            .MSHFlexItemList.ColAlignment(1) = MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignLeftCenter
            .MSHFlexItemList.ColAlignment(18) = MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignLeftCenter
            .MSHFlexItemList.ColAlignment(19) = MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignLeftCenter
            .MSHFlexItemList.ColAlignment(7) = MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignLeftCenter
            .MSHFlexItemList.ColAlignment(16) = MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignLeftCenter
        End With

        ' The chosen row index goes back to the caller before any data is written, and the Accept
        ' branch below stores this same value in column 56.
        pPos = LastRowIndex

        With frmTIN
            .MSHFlexItemList.TextMatrix(LastRowIndex, 0) = .TextPrd.Text
            .MSHFlexItemList.TextMatrix(LastRowIndex, 1) = .Text13.Text
            ' Val reads only the leading numeric part of the text, and "########0.00" always gives
            ' at least one integer digit and two decimals; text such as "abc" is stored as "0.00".
            .MSHFlexItemList.TextMatrix(LastRowIndex, 2) = Format(Val(.Text23.Text), "########0.00")
            .MSHFlexItemList.TextMatrix(LastRowIndex, 3) = Format(Val(.Text8.Text), "########0.00")
            .MSHFlexItemList.TextMatrix(LastRowIndex, 4) = Val(.Text22.Text)
            .MSHFlexItemList.TextMatrix(LastRowIndex, 5) = Val(.Text21.Text)
            .MSHFlexItemList.TextMatrix(LastRowIndex, 6) = Format(Val(.Text66.Text), "########0.00")
            ' Column 7 depends on the discount display mode. In mode 1 the value is rounded to
            ' dmTinDisDecimal places when that is above zero, so 12.3456 with 3 places becomes
            ' 12.346. Otherwise it is formatted to two decimals, which gives "12.35".
            If dmTinDisFormat = 1 Then

                If dmTinDisDecimal > 0 Then
                    .MSHFlexItemList.TextMatrix(LastRowIndex, 7) = Math.Round(Val(.Text37.Text), dmTinDisDecimal)
                Else
                    .MSHFlexItemList.TextMatrix(LastRowIndex, 7) = Val(.Text37.Text)

                End If
            Else
                .MSHFlexItemList.TextMatrix(LastRowIndex, 7) = Format(Val(.Text37.Text), "########0.00")
            End If
            .MSHFlexItemList.TextMatrix(LastRowIndex, 8) = Val(.Text1.Text)
            .MSHFlexItemList.TextMatrix(LastRowIndex, 9) = Format(Val(.Text9.Text), "########0.00")
            'ADDED (13/07/2009)********************************

            sMfgMonth = String.Empty
            sExpMonth = String.Empty

            ' An untouched masked box shows only its literal separators once the prompt spaces are
            ' removed. That case is stored as an empty date instead of a bare "/".
            If Replace(.MaskEdBox2.Text.ToString, " ", "") = "/" Then
                sMfgMonth = ""
            Else
                sMfgMonth = .MaskEdBox2.Text.ToString
            End If

            ' The empty pattern for the expiry box follows its mask: "/" for month/year and "//"
            ' for day/month/year. It must match the mask restored when the form is reset below.
            If Replace(.Text3.Text.ToString, " ", "") = If(pms.UseDateInDMY = False, "/", "//") Then
                sExpMonth = ""
            Else
                sExpMonth = .Text3.Text.ToString
            End If

            .MSHFlexItemList.TextMatrix(LastRowIndex, 10) = sMfgMonth
            .MSHFlexItemList.TextMatrix(LastRowIndex, 11) = sExpMonth
            ' END 13/07/2009 ********************************************


            .MSHFlexItemList.TextMatrix(LastRowIndex, 12) = .Text49.Text
            .MSHFlexItemList.TextMatrix(LastRowIndex, 13) = Format(Val(.Text4.Text), "########0.00")
            .MSHFlexItemList.TextMatrix(LastRowIndex, 14) = Format(Val(.Text18.Text), "########0.00")
            .MSHFlexItemList.TextMatrix(LastRowIndex, 15) = Format(Val(.Text16.Text), "########0.00")
            .MSHFlexItemList.TextMatrix(LastRowIndex, 16) = Val(.Text38.Text)
            .MSHFlexItemList.TextMatrix(LastRowIndex, 17) = Format(Val(.Text41.Text), "########0.00")
            .MSHFlexItemList.TextMatrix(LastRowIndex, 18) = .Text51.Text
            .MSHFlexItemList.TextMatrix(LastRowIndex, 19) = .Text53.Text
            .MSHFlexItemList.TextMatrix(LastRowIndex, 20) = .txtExcise.Text
            .MSHFlexItemList.TextMatrix(LastRowIndex, 21) = .txtlessExForDisc.Text
            .MSHFlexItemList.TextMatrix(LastRowIndex, 22) = .Text88.Text
            .MSHFlexItemList.TextMatrix(LastRowIndex, 23) = .txtCstSuff.Text
            .MSHFlexItemList.TextMatrix(LastRowIndex, 24) = .Text90.Text
            .MSHFlexItemList.TextMatrix(LastRowIndex, 25) = .txtExciseAmt.Text
            .MSHFlexItemList.TextMatrix(LastRowIndex, 26) = .txtKmas.Text
            .MSHFlexItemList.TextMatrix(LastRowIndex, 27) = .txtKOT.Text
            .MSHFlexItemList.TextMatrix(LastRowIndex, 28) = Format(Val(.Text188.Text), "########0.00")
            .MSHFlexItemList.TextMatrix(LastRowIndex, 29) = Format(Val(.txtOrgMrp.Text), "########0.00")
            .MSHFlexItemList.TextMatrix(LastRowIndex, 30) = Format(Val(.Text95.Text), "########0.00")
            ' The control itself is passed here, not its Text as in the other columns.
            .MSHFlexItemList.TextMatrix(LastRowIndex, 31) = pms.DecimalUpto24(.Text96)
            .MSHFlexItemList.TextMatrix(LastRowIndex, 32) = Format(Val(.Text36.Text), "########0.00")
            .MSHFlexItemList.TextMatrix(LastRowIndex, 33) = .txtBatchTo.Text
            .MSHFlexItemList.TextMatrix(LastRowIndex, 34) = Format(Val(.Text35.Text), "########0.00")
            .MSHFlexItemList.TextMatrix(LastRowIndex, 35) = .Text19.Text
            .MSHFlexItemList.TextMatrix(LastRowIndex, 36) = .Text24.Text
            .MSHFlexItemList.TextMatrix(LastRowIndex, 37) = .txtFalseScheme.Text
            ' The product number is taken from the product box's AccessibleDescription. Val turns
            ' an empty value into 0, and the same value keys the tax details and multi-unit calls
            ' below.
            .MSHFlexItemList.TextMatrix(LastRowIndex, 38) = Val(.TextPrd.AccessibleDescription)
            .MSHFlexItemList.TextMatrix(LastRowIndex, 39) = Format(Val(.Text2.Text), "########0.00")

            .MSHFlexItemList.TextMatrix(LastRowIndex, 40) = .CmbTax(0).Text
            .MSHFlexItemList.TextMatrix(LastRowIndex, 41) = .CmbTax(1).Text
            ' Column 43 must be read before Label23(17) is blanked in the totals block further
            ' down.
            .MSHFlexItemList.TextMatrix(LastRowIndex, 43) = .Label23(17).Text

            .MSHFlexItemList.TextMatrix(LastRowIndex, 42) = .txtProdPack.Text


            ' The txtDiscCommon indexes pair up this way: 4–7 fill the four percentage columns,
            ' 12–15 the matching amounts, and 0–3 the conversion columns 52–55.
            .MSHFlexItemList.TextMatrix(LastRowIndex, 44) = Format(Val(.txtDiscCommon(4).Text), "########0.00")
            .MSHFlexItemList.TextMatrix(LastRowIndex, 45) = Format(Val(.txtDiscCommon(12).Text), "########0.00")

            .MSHFlexItemList.TextMatrix(LastRowIndex, 46) = Format(Val(.txtDiscCommon(5).Text), "########0.00")
            .MSHFlexItemList.TextMatrix(LastRowIndex, 47) = Format(Val(.txtDiscCommon(13).Text), "########0.00")

            .MSHFlexItemList.TextMatrix(LastRowIndex, 48) = Format(Val(.txtDiscCommon(6).Text), "########0.00")
            .MSHFlexItemList.TextMatrix(LastRowIndex, 49) = Format(Val(.txtDiscCommon(14).Text), "########0.00")

            .MSHFlexItemList.TextMatrix(LastRowIndex, 50) = Format(Val(.txtDiscCommon(7).Text), "########0.00")
            .MSHFlexItemList.TextMatrix(LastRowIndex, 51) = Format(Val(.txtDiscCommon(15).Text), "########0.00")

            .MSHFlexItemList.TextMatrix(LastRowIndex, 52) = Format(Val(.txtDiscCommon(0).Text), "########0.00")
            .MSHFlexItemList.TextMatrix(LastRowIndex, 53) = Format(Val(.txtDiscCommon(1).Text), "########0.00")
            .MSHFlexItemList.TextMatrix(LastRowIndex, 54) = Format(Val(.txtDiscCommon(2).Text), "########0.00")
            .MSHFlexItemList.TextMatrix(LastRowIndex, 55) = Format(Val(.txtDiscCommon(3).Text), "########0.00")

            .MSHFlexItemList.TextMatrix(LastRowIndex, 58) = .Text89.Text.Trim()
            .MSHFlexItemList.TextMatrix(LastRowIndex, 59) = .txtPrdDisc.Text.Trim()


            ' Unless the Modify branch replaces it, the row index itself is the position key
            ' passed to the tax details.
            RetIndex = LastRowIndex

            'ADDED (04/04/2009)(To add ProdPos when multiserial)
            If .Command2.Text = "&Accept" Then
                'ADDED (29/03/2009)(To add ProdPos when multiserial)

                .MSHFlexItemList.TextMatrix(LastRowIndex, 56) = pPos

            ' For a modified item, column 56 keeps the position held in txtProdPos. If txtProdPos
            ' is empty, the position is one more than the row above; for example, 4 in the
            ' previous row's column 56 gives 5.
            ElseIf .Command2.Text = "&Modify" Then
                If .txtProdPos.text <> "" Then

                    RetIndex = .txtProdPos.text
                    .MSHFlexItemList.TextMatrix(LastRowIndex, 56) = RetIndex

                Else
                    RetIndex = .MSHFlexItemList.TextMatrix(LastRowIndex - 1, 56)
                    RetIndex = RetIndex + 1
                    .MSHFlexItemList.TextMatrix(LastRowIndex, 56) = RetIndex
                End If

            End If

            ' The saved position is cleared so that it cannot carry over to the next entry.
            .txtProdPos.text = ""
            ' Column 57 status: an accepted entry is left blank, a row marked "D" becomes "M", and
            ' any other row becomes "N". A freshly appended row has an empty column 57, so in
            ' Modify mode it gets "N".
            If .Command2.Text = "&Accept" Then
                .MSHFlexItemList.TextMatrix(LastRowIndex, 57) = ""
            Else
                If .MSHFlexItemList.TextMatrix(LastRowIndex, 57) = "D" Then
                    .MSHFlexItemList.TextMatrix(LastRowIndex, 57) = "M"
                Else
                    .MSHFlexItemList.TextMatrix(LastRowIndex, 57) = "N"
                End If

            End If
            ' Scrolls the grid so the row just written is the top visible row.
            .MSHFlexItemList.TopRow = LastRowIndex
        End With

        With frmTIN

            ' The form totals are recomputed from the whole grid after each entry, summing columns
            ' 9, 34, 25, 32 and 28 into their text boxes. Column 38, the product number, is passed
            ' on each call.
            .Text12.Text = dm_SumGridValue(.MSHFlexItemList, 9, 38, True)
            .Text42.Text = dm_SumGridValue(.MSHFlexItemList, 34, 38, True)
            .Text63.Text = dm_SumGridValue(.MSHFlexItemList, 25, 38, True)
            .Text43.Text = dm_SumGridValue(.MSHFlexItemList, 32, 38, True)
            .txtKOTAmt.Text = dm_SumGridValue(.MSHFlexItemList, 28, 38, True)
            .Label23(16).Text = ""
            .Label23(17).Text = ""
            ' sFANo is emptied before the tax calculation and then passed on to pmsSetTaxDetails,
            ' so nothing from a previous entry can reach the tax detail record.
            sFANo = String.Empty
            ' The tax calculation reads the entry boxes directly, so it has to run before the
            ' fields are reset further down.
            dTaxAmount = pms.TaxCal_NET(
                                   Val(.Text8.Text),
                                   Val(.Text23.Text),
                                   Val(.Text22.Text),
                                   Val(.Text21.Text),
                                   Val(.Text37.Text),
                                   .Text49.Text,
                                   0, 0, 0, 0,
                                   Val(.Text2.Text),
                                   0, 0,
                                   sFANo,
                                   True)
            ' The tax details are stored under RetIndex, the same position key written to column
            ' 56, which links the detail record to its grid row.
            mdlTaxDetails.pmsSetTaxDetails(.pmsFrmTaxDetail_TIN, "TIN", .Text26.Text.Trim, CStr(.Text45.Text), .TextPrd.Text, Val(.TextPrd.AccessibleDescription), .Text13.Text, RetIndex, sFANo)

            ' The multi-unit step runs in either case; because Or is used, both conditions are
            ' always evaluated.
            If pms.sectorId = 5 Or .useMultiUnit = EnumHandleMultiunitRec.Save Then

                Dim actualRate As String = String.Empty
                Dim objMultiUnit As New pmsClsMultiUnit_UC
                With frmTIN

                    ' Records the unit breakdown for this product, batch and row position in
                    ' dtMUnitTIN. The three lookups after it read that breakdown back.
                    objMultiUnit.dmAddMultiUnit(.PmsUCMultiUnit1, .dtMUnitTIN, Val(.TextPrd.AccessibleDescription), CStr(.Text13.Text), pPos, CStr(.lblPack.Text), "Q")
                    actualRate = objMultiUnit.getTabStripQtyInfo(.dtMUnitTIN, .TextPrd.AccessibleDescription, CStr(.Text13.Text), pPos, "Q")
                    ' The quantity, free and rate price level columns are written again, this time
                    ' with the unit suffix from the lookups ("Q", "F" and "R") added. This
                    ' replaces the plain numbers stored earlier.
                    .MSHFlexItemList.TextMatrix(LastRowIndex, 4) = Val(.Text22.Text) & actualRate

                    actualRate = objMultiUnit.getTabStripQtyInfo(.dtMUnitTIN, .TextPrd.AccessibleDescription, CStr(.Text13.Text), pPos, "F")
                    .MSHFlexItemList.TextMatrix(LastRowIndex, 5) = Val(.Text21.Text) & actualRate

                    actualRate = objMultiUnit.getTabStripQtyInfo(.dtMUnitTIN, .TextPrd.AccessibleDescription, CStr(.Text13.Text), pPos, "R")
                    .MSHFlexItemList.TextMatrix(LastRowIndex, 8) = Val(.Text1.Text) & actualRate


                End With
            End If

            ' Some callers keep the entry fields after the row is written; in that case the reset
            ' below is skipped.
            If keepEntryFields = True Then

                'do not reset the entry fields

            Else

                .Command1.Enabled = False
                .Text13.Text = ""
                .Text2.Text = ""
                ' The mask is removed before the text is cleared and then put back, so the box
                ' returns as an empty template. Its format has to follow UseDateInDMY to stay in
                ' step with the empty-date test above.
                .Text3.Mask = ""
                .Text3.Text = ""
                .Text3.Mask = If(pms.UseDateInDMY = False, "##/####", "##/##/####")

                .MaskEdBox2.Mask = ""
                .MaskEdBox2.Text = ""
                .MaskEdBox2.Mask = "##/####"
                .Text19.Text = ""
                .Text22.Text = ""
                .Text21.Text = ""
                .Text8.Text = ""
                .Text18.Text = ""
                .Text23.Text = ""
                .Text9.Text = ""
                .Text53.Text = ""
                .Text37.Text = ""
                .Text36.Text = ""
                .Text49.Text = ""
                .Text51.Text = ""
                .Text35.Text = ""
                .Text38.Text = ""
                .Text41.Text = ""
                .Text1.Text = ""
                .Text89.Text = ""
                .Text16.Text = ""
                .Text4.Text = ""
                .Text24.Text = ""
                .Text2.Text = ""

                .TextPrd.Text = ""
                .txtCstSuff.Text = ""
                .txtExcise.Text = ""
                .txtExciseAmt.Text = ""
                .txtFalseScheme.Text = ""
                .Text188.Text = ""
                .txtKmas.Text = ""
                .txtKOT.Text = ""
                .txtlessExForDisc.Text = ""
                .txtOrgMrp.Text = ""
                ' Text40 is set to 0 rather than emptied like the other boxes.
                .Text40.Text = 0
                .Text66.Text = ""
                .Text222.Text = ""
                .Text223.Text = ""

                .CmbTax(0).Text = ""
                .CmbTax(1).Text = ""
                .txtProdPos.text = ""
                .txtPrdDisc.Text = ""
                .txtBatchTo.Text = ""

                ' Clears all sixteen discount boxes, covering the indexes 0–7 and 12–15 read above
                ' as well as 8–11.
                For intX = 0 To 15
                    .txtDiscCommon(intX).Text = ""
                Next intX
                ' Hides the frame and then lets asResizeForm relayout the form for the next entry.
                ._Frame1_3.Visible = False
                Call asResizeForm(frmTIN, True, 0, 0)
                LastRowCount = 0
                LastRowIndex = 0

            End If
        End With

    End Sub

End Module
