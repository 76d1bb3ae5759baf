' Sets up a form's MSHFlexGrid1 as a 19-column product and labour entry grid, with headers, widths
' and alignments, but only when labour detail is enabled in pms.
Partial Module Module15000

    Public Sub JK_AddProductListInDocInfoGridStructure(ByVal frm As Object)
        ' frm is late-bound, so a failing set (for example on a form without MSHFlexGrid1) is
        ' skipped silently and the remaining lines still run.
        On Error Resume Next
        ' When the flag is off, the grid keeps whatever structure it already had.
        If pms.useLabourDetail = False Then Exit Sub
        ' The 19 columns match header indexes 0 to 18. A lower count would make the later sets
        ' fail, and they would be skipped silently.
        frm.MSHFlexGrid1.Cols = 19
        ' Rows is set before FixedRows because FixedRows must stay below Rows. This gives one
        ' fixed header row and one empty entry row.
        frm.MSHFlexGrid1.Rows = 2
        frm.MSHFlexGrid1.FixedRows = 1

        frm.MSHFlexGrid1.TextMatrix(0, 0) = "TYPE"   ''BY DEFAULT GOODS OR PRODUCT
        frm.MSHFlexGrid1.TextMatrix(0, 1) = "SNO"  ''ROW INDEX NO
        frm.MSHFlexGrid1.TextMatrix(0, 2) = "SL"  ''SL NO
        frm.MSHFlexGrid1.TextMatrix(0, 3) = "PRODUCT NAME"
        frm.MSHFlexGrid1.TextMatrix(0, 4) = "BATCH NO"
        frm.MSHFlexGrid1.TextMatrix(0, 5) = "QTY"
        frm.MSHFlexGrid1.TextMatrix(0, 6) = "SHORTAGE QTY"
        frm.MSHFlexGrid1.TextMatrix(0, 7) = "SURPLUS QTY"
        frm.MSHFlexGrid1.TextMatrix(0, 8) = "TOTAL QTY"
        frm.MSHFlexGrid1.TextMatrix(0, 9) = "LOADING DIRECT"
        frm.MSHFlexGrid1.TextMatrix(0, 10) = "LOADING INDIRECT"
        frm.MSHFlexGrid1.TextMatrix(0, 11) = "RATE DIRECT"
        frm.MSHFlexGrid1.TextMatrix(0, 12) = "RATE INDIRECT"
        frm.MSHFlexGrid1.TextMatrix(0, 13) = "To PAY"
        frm.MSHFlexGrid1.TextMatrix(0, 14) = "LABOUR NAME"

        frm.MSHFlexGrid1.TextMatrix(0, 15) = "LOADING TYPE"
        frm.MSHFlexGrid1.TextMatrix(0, 16) = "PROD POS"
        frm.MSHFlexGrid1.TextMatrix(0, 17) = "PNO1" ''COCODE
        frm.MSHFlexGrid1.TextMatrix(0, 18) = "PCODE"

        ' Widths are in twips, and the strings convert to numbers. Width 0 hides columns 0, 1, 15,
        ' 16 and 17, which TextMatrix can still read.
        frm.MSHFlexGrid1.ColWidth(0) = "0"
        frm.MSHFlexGrid1.ColWidth(1) = "0"
        frm.MSHFlexGrid1.ColWidth(2) = "700"
        frm.MSHFlexGrid1.ColWidth(3) = "2300"
        frm.MSHFlexGrid1.ColWidth(4) = "1200"
        frm.MSHFlexGrid1.ColWidth(5) = "750"
        frm.MSHFlexGrid1.ColWidth(6) = "1000"
        frm.MSHFlexGrid1.ColWidth(7) = "1000"
        frm.MSHFlexGrid1.ColWidth(8) = "1000"
        frm.MSHFlexGrid1.ColWidth(9) = "1500"
        frm.MSHFlexGrid1.ColWidth(10) = "1630"
        frm.MSHFlexGrid1.ColWidth(11) = "1400"
        frm.MSHFlexGrid1.ColWidth(12) = "1400"
        frm.MSHFlexGrid1.ColWidth(13) = "1000"
        frm.MSHFlexGrid1.ColWidth(14) = "2000"
        frm.MSHFlexGrid1.ColWidth(15) = "0"
        frm.MSHFlexGrid1.ColWidth(16) = "0"
        frm.MSHFlexGrid1.ColWidth(17) = "0"
        frm.MSHFlexGrid1.ColWidth(18) = "750"
        ' Alignment 1 is left-centre and 7 is right-centre, so the numeric columns 5 to 13 line up
        ' on the right.
        frm.MSHFlexGrid1.ColAlignment(0) = 1
        frm.MSHFlexGrid1.ColAlignment(1) = 1
        frm.MSHFlexGrid1.ColAlignment(2) = 1
        frm.MSHFlexGrid1.ColAlignment(3) = 1
        frm.MSHFlexGrid1.ColAlignment(4) = 1
        frm.MSHFlexGrid1.ColAlignment(5) = 7
        frm.MSHFlexGrid1.ColAlignment(6) = 7
        frm.MSHFlexGrid1.ColAlignment(7) = 7
        frm.MSHFlexGrid1.ColAlignment(8) = 7
        frm.MSHFlexGrid1.ColAlignment(9) = 7
        frm.MSHFlexGrid1.ColAlignment(10) = 7
        frm.MSHFlexGrid1.ColAlignment(11) = 7
        frm.MSHFlexGrid1.ColAlignment(12) = 7
        frm.MSHFlexGrid1.ColAlignment(13) = 7
        frm.MSHFlexGrid1.ColAlignment(14) = 1
        frm.MSHFlexGrid1.ColAlignment(15) = 1
        frm.MSHFlexGrid1.ColAlignment(16) = 1
        frm.MSHFlexGrid1.ColAlignment(17) = 1
        frm.MSHFlexGrid1.ColAlignment(18) = 1
        Exit Sub
    End Sub
End Module
