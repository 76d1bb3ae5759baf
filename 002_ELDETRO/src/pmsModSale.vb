' Lays out the header row and column widths of a sale detail grid on a form passed in as an
' untyped object. Settings read through GetParameterDataTable choose the caption of the code
' column and whether the godown and expiry date columns are shown. The grid is reset to one header
' row and one entry row across 36 columns. Columns 21 to 35 hold five groups of three tax columns,
' placed by a running index. On Error Resume Next makes any statement that raises an error be
' skipped instead of stopping the routine.
Imports ADODB
Imports Microsoft.VisualBasic.FileIO
Imports System.Data.OleDb
Partial Module pmsModSale
    ''' <summary>
    ''' FRM is late bound, so the form only needs a member named MSHFlexGrid1 at run time. Calling
    ''' this clears the grid, so it must run before any detail rows are loaded, not after.
    ''' </summary>
    Public Sub Sk_ResizeSaleDetailgrid(ByVal FRM)

        ' With this in effect, a failed parameter lookup or grid call is skipped, and the affected
        ' setting keeps its earlier value or the grid default.
        On Error Resume Next

        Dim frmSale As Object
        Dim BarPrintCodeName As String = ""
        ' Godown and UseExpdate become 5 or 0 but are only ever tested with > 0, so they act as
        ' on/off flags. Luom is never assigned here and stays 0, so the Mfg Date column always
        ' gets width 1.
        Dim Godown As Integer = 0
        Dim Luom As Integer = 0
        Dim UseExpdate As Integer = 0

        frmSale = FRM
        ' This text becomes the caption of column 2.
        BarPrintCodeName = GetParameterDataTable("BatchPrintName", False, 0)

        ' The setting is compared with True, so any value that is not equal to True leaves the
        ' godown column hidden.
        If GetParameterDataTable("Godown", False, 0) = True Then
            Godown = 5
        Else
            Godown = 0
        End If

        If GetParameterDataTable("UseExpdate", False, 0) = True Then
            UseExpdate = 5
        Else
            UseExpdate = 0
        End If

        ' A blank or space-only setting falls back to "Code" so column 2 never has an empty
        ' header; LTrim and RTrim remove only spaces.
        If LTrim(RTrim(BarPrintCodeName)) = "" Then
            BarPrintCodeName = "Code"
        End If

        With frmSale
            ' Clear wipes all cell text, then Rows = 2 leaves the fixed header row 0 plus a single
            ' entry row 1, and column 0 is fixed as a row marker.
            .MSHFlexGrid1.Clear()
            .MSHFlexGrid1.Rows = 2
            .MSHFlexGrid1.Cols = 36
            .MSHFlexGrid1.FixedRows = 1
            .MSHFlexGrid1.FixedCols = 1
            .MSHFlexGrid1.TextMatrix(0, 0) = "" 'bsno
            ' Widths are in twips. Alignment 6 is right-top and 7 is right-center for numeric
            ' columns, while 1 is left-center for text columns.
            .MSHFlexGrid1.ColWidth(0) = 300
            .MSHFlexGrid1.ColAlignment(0) = 6
            .MSHFlexGrid1.ColAlignmentFixed(0) = 5
            .MSHFlexGrid1.TextMatrix(0, 1) = "Product Name" 'bproduct
            .MSHFlexGrid1.ColWidth(1) = 3000
            .MSHFlexGrid1.ColAlignment(1) = 1
            .MSHFlexGrid1.ColAlignmentFixed(1) = 1
            .MSHFlexGrid1.TextMatrix(0, 2) = BarPrintCodeName 'bbatchcode
            .MSHFlexGrid1.ColWidth(2) = 1500
            .MSHFlexGrid1.ColAlignment(2) = 1
            .MSHFlexGrid1.ColAlignmentFixed(2) = 1
            .MSHFlexGrid1.TextMatrix(0, 3) = "Mfg Date"
            .MSHFlexGrid1.ColAlignment(3) = 1
            .MSHFlexGrid1.ColAlignmentFixed(3) = 1
            If Luom > 0 Then
                .MSHFlexGrid1.ColWidth(3) = 1000
            Else
                ' Columns that are turned off keep a width of 1 instead of being removed, so every
                ' column keeps its fixed index and code that reads cells by number still finds the
                ' right data.
                .MSHFlexGrid1.ColWidth(3) = 1
            End If

            .MSHFlexGrid1.TextMatrix(0, 4) = "Exp Date" 'bexpdate
            .MSHFlexGrid1.ColAlignment(4) = 7
            .MSHFlexGrid1.ColAlignmentFixed(4) = 1
            If UseExpdate > 0 Then
                .MSHFlexGrid1.ColWidth(4) = 1000
            Else
                .MSHFlexGrid1.ColWidth(4) = 1
            End If


            .MSHFlexGrid1.TextMatrix(0, 5) = "M.R.P"
            .MSHFlexGrid1.ColWidth(5) = 1000
            .MSHFlexGrid1.ColAlignment(5) = 7
            .MSHFlexGrid1.ColAlignmentFixed(5) = 1
            .MSHFlexGrid1.TextMatrix(0, 6) = "P.Rate"
            ' P.Rate is always narrowed to width 1, so it can hold a value without being shown.
            .MSHFlexGrid1.ColWidth(6) = 1
            .MSHFlexGrid1.ColAlignment(6) = 7
            .MSHFlexGrid1.ColAlignmentFixed(6) = 1
            .MSHFlexGrid1.TextMatrix(0, 7) = "S.Rate"
            .MSHFlexGrid1.ColWidth(7) = 1000
            .MSHFlexGrid1.ColAlignment(7) = 7
            .MSHFlexGrid1.ColAlignmentFixed(7) = 1
            .MSHFlexGrid1.TextMatrix(0, 8) = "Qty" 'buQty
            .MSHFlexGrid1.ColWidth(8) = 1000
            .MSHFlexGrid1.ColAlignment(8) = 7
            .MSHFlexGrid1.ColAlignmentFixed(8) = 1
            .MSHFlexGrid1.TextMatrix(0, 9) = "Free" 'bufree
            .MSHFlexGrid1.ColWidth(9) = 1000
            .MSHFlexGrid1.ColAlignment(9) = 7
            .MSHFlexGrid1.ColAlignmentFixed(9) = 1
            .MSHFlexGrid1.TextMatrix(0, 10) = "Dis%" 'bsdisc
            .MSHFlexGrid1.ColWidth(10) = 1000
            .MSHFlexGrid1.ColAlignment(10) = 7
            .MSHFlexGrid1.ColAlignmentFixed(10) = 1

            .MSHFlexGrid1.TextMatrix(0, 11) = "Dis(RS)" 'bsdiscper
            .MSHFlexGrid1.ColWidth(11) = 1000
            .MSHFlexGrid1.ColAlignment(11) = 7
            .MSHFlexGrid1.ColAlignmentFixed(11) = 1
            .MSHFlexGrid1.TextMatrix(0, 12) = "Tax-Plan" 'tpcode
            .MSHFlexGrid1.ColWidth(12) = 1000
            .MSHFlexGrid1.ColAlignment(12) = 1
            .MSHFlexGrid1.ColAlignmentFixed(12) = 1
            .MSHFlexGrid1.TextMatrix(0, 13) = "Godown" 'bgodown
            .MSHFlexGrid1.ColAlignment(13) = 1
            .MSHFlexGrid1.ColAlignmentFixed(13) = 1

            If Godown > 0 Then
                .MSHFlexGrid1.ColWidth(13) = 3000
            Else
                .MSHFlexGrid1.ColWidth(13) = 1
            End If
            .MSHFlexGrid1.TextMatrix(0, 14) = "Amount" 'bsamount
            .MSHFlexGrid1.ColWidth(14) = 1000
            .MSHFlexGrid1.ColAlignment(14) = 7
            .MSHFlexGrid1.ColAlignmentFixed(14) = 1
            .MSHFlexGrid1.TextMatrix(0, 15) = "Dis Amt"
            .MSHFlexGrid1.ColWidth(15) = 1000
            .MSHFlexGrid1.ColAlignment(15) = 7
            .MSHFlexGrid1.ColAlignmentFixed(15) = 1
            .MSHFlexGrid1.TextMatrix(0, 16) = "Tax Amt" 'Only Sale(Tax Plan) : sTaxAmt(TaxAmt)
            .MSHFlexGrid1.ColWidth(16) = 1000
            .MSHFlexGrid1.ColAlignment(16) = 7
            .MSHFlexGrid1.ColAlignmentFixed(16) = 1
            .MSHFlexGrid1.TextMatrix(0, 17) = "Net Rate" 'sNetrate(netrate)
            .MSHFlexGrid1.ColWidth(17) = 1000
            .MSHFlexGrid1.ColAlignment(17) = 7
            .MSHFlexGrid1.ColAlignmentFixed(17) = 1
            .MSHFlexGrid1.TextMatrix(0, 18) = "Net Amt" 'Only Sale(Tax Plan) : NetAmount(netamount)
            .MSHFlexGrid1.ColWidth(18) = 1000
            .MSHFlexGrid1.ColAlignment(18) = 7
            .MSHFlexGrid1.ColAlignmentFixed(18) = 1
            .MSHFlexGrid1.TextMatrix(0, 19) = "Pno1" 'Panno1
            ' Pno1 is likewise always hidden at width 1.
            .MSHFlexGrid1.ColWidth(19) = 1
            .MSHFlexGrid1.ColAlignment(19) = 7
            .MSHFlexGrid1.ColAlignmentFixed(19) = 1
            .MSHFlexGrid1.TextMatrix(0, 20) = "POS"
            .MSHFlexGrid1.ColWidth(20) = 600
            .MSHFlexGrid1.ColAlignment(20) = 7
            .MSHFlexGrid1.ColAlignmentFixed(20) = 1

            ' Entry row 1 is primed with the "->" marker in the fixed column and "1" in the POS
            ' column.
            .MSHFlexGrid1.TextMatrix(1, 0) = "->"
            .MSHFlexGrid1.TextMatrix(1, 20) = "1"

            ' Each tax group takes three columns from i and then moves i on by 3. Worked out, CGST
            ' takes 21 to 23, SGST 24 to 26, IGST 27 to 29, CESS 30 to 32 and OTAX 33 to 35. The
            ' last index, 35, equals Cols - 1, so a new group would also need a larger Cols value.
            Dim i As Integer = 21

            .MSHFlexGrid1.TextMatrix(0, i) = "CGST-OA" 'tcgstamt 
            .MSHFlexGrid1.ColWidth(i) = 1000
            .MSHFlexGrid1.ColAlignment(i) = 7
            .MSHFlexGrid1.ColAlignmentFixed(i) = 1
            .MSHFlexGrid1.TextMatrix(0, i + 1) = "CGST-TP" 'tcgst
            .MSHFlexGrid1.ColWidth(i + 1) = 1000
            .MSHFlexGrid1.ColAlignment(i + 1) = 7
            .MSHFlexGrid1.ColAlignmentFixed(i + 1) = 1
            .MSHFlexGrid1.TextMatrix(0, i + 2) = "CGST-TA" 'ttcgstamt
            .MSHFlexGrid1.ColWidth(i + 2) = 1000
            .MSHFlexGrid1.ColAlignment(i + 2) = 7
            .MSHFlexGrid1.ColAlignmentFixed(i + 2) = 1
            i = i + 3

            .MSHFlexGrid1.TextMatrix(0, i) = "SGST-OA" 'tsgstamt 
            .MSHFlexGrid1.ColWidth(i) = 1000
            .MSHFlexGrid1.ColAlignment(i) = 7
            .MSHFlexGrid1.ColAlignmentFixed(i) = 1
            .MSHFlexGrid1.TextMatrix(0, i + 1) = "SGST-TP" 'tsgst
            .MSHFlexGrid1.ColWidth(i + 1) = 1000
            .MSHFlexGrid1.ColAlignment(i + 1) = 7
            .MSHFlexGrid1.ColAlignmentFixed(i + 1) = 1
            .MSHFlexGrid1.TextMatrix(0, i + 2) = "SGST-TA" 'ttsgstamt
            .MSHFlexGrid1.ColWidth(i + 2) = 1000
            .MSHFlexGrid1.ColAlignment(i + 2) = 7
            .MSHFlexGrid1.ColAlignmentFixed(i + 2) = 1
            i = i + 3

            .MSHFlexGrid1.TextMatrix(0, i) = "IGST-OA"
            .MSHFlexGrid1.ColWidth(i) = 1000
            .MSHFlexGrid1.ColAlignment(i) = 7
            .MSHFlexGrid1.ColAlignmentFixed(i) = 1
            .MSHFlexGrid1.TextMatrix(0, i + 1) = "IGST-TP"
            .MSHFlexGrid1.ColWidth(i + 1) = 1000
            .MSHFlexGrid1.ColAlignment(i + 1) = 7
            .MSHFlexGrid1.ColAlignmentFixed(i + 1) = 1
            .MSHFlexGrid1.TextMatrix(0, i + 2) = "IGST-TA"
            .MSHFlexGrid1.ColWidth(i + 2) = 1000
            .MSHFlexGrid1.ColAlignment(i + 2) = 7
            .MSHFlexGrid1.ColAlignmentFixed(i + 2) = 1
            i = i + 3

            .MSHFlexGrid1.TextMatrix(0, i) = "CESS-OA" 'tcessamt 
            .MSHFlexGrid1.ColWidth(i) = 1000
            .MSHFlexGrid1.ColAlignment(i) = 7
            .MSHFlexGrid1.ColAlignmentFixed(i) = 1
            .MSHFlexGrid1.TextMatrix(0, i + 1) = "CESS-TP" 'tcess
            .MSHFlexGrid1.ColWidth(i + 1) = 1000
            .MSHFlexGrid1.ColAlignment(i + 1) = 7
            .MSHFlexGrid1.ColAlignmentFixed(i + 1) = 1
            .MSHFlexGrid1.TextMatrix(0, i + 2) = "CESS-TA" 'ttcessamt
            .MSHFlexGrid1.ColWidth(i + 2) = 1000
            .MSHFlexGrid1.ColAlignment(i + 2) = 7
            .MSHFlexGrid1.ColAlignmentFixed(i + 2) = 1
            i = i + 3

            ' The OTAX group is the last one and does not advance i, because no columns follow it.
            .MSHFlexGrid1.TextMatrix(0, i) = "OTAX-OA" 'totaxamt 
            .MSHFlexGrid1.ColWidth(i) = 1000
            .MSHFlexGrid1.ColAlignment(i) = 7
            .MSHFlexGrid1.ColAlignmentFixed(i) = 1
            .MSHFlexGrid1.TextMatrix(0, i + 1) = "OTAX-TP" 'tother
            .MSHFlexGrid1.ColWidth(i + 1) = 1000
            .MSHFlexGrid1.ColAlignment(i + 1) = 7
            .MSHFlexGrid1.ColAlignmentFixed(i + 1) = 1
            .MSHFlexGrid1.TextMatrix(0, i + 2) = "OTAX-TA" 'ttotaxamt
            .MSHFlexGrid1.ColWidth(i + 2) = 1000
            .MSHFlexGrid1.ColAlignment(i + 2) = 7
            .MSHFlexGrid1.ColAlignmentFixed(i + 2) = 1

        End With

        ' Drops this routine's reference to the form; the form and its grid are not affected.
        frmSale = Nothing
    End Sub
End Module
