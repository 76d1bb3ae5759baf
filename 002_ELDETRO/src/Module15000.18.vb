' Builds the header row and column layout of the purchase item grid on a form passed in as a plain
' Object. Because Option Strict is Off, members such as MSHFlexItemList are resolved by late
' binding at run time, so a form without that grid fails only when the call runs. The single sub
' sets the column count, may add a data row, writes the header captions, then sets widths and
' alignment. It reads the module-level curIndex and calls batchName for one caption.
Option Strict Off
Option Explicit On
Imports ADODB
Imports System.Data.SqlClient
Partial Module Module15000


    ''' <summary>
    ''' Error handling is commented out, so any failure in the grid calls or in the CShort
    ''' conversion propagates to the caller.
    ''' </summary>
    Public Sub dmCreateGridStructurePUR(ByVal frmpur As Object)
        ' On Error Resume Next
        Dim inews1 As Integer
        Dim inews2 As Integer
        inews2 = 0
        With frmpur.MSHFlexItemList

            .set_Cols(62)
            'Set column numbers and widths
            If curIndex <> "" Then
                inews2 = CShort(curIndex)
            Else
                ' A grid with zero rows is first given one, so that the header row exists;
                ' starting from 0 rows this ends with 2 rows and index 1, and from 5 rows it ends
                ' with 6 rows and index 5.
                If .Rows = 0 Then .Rows = 1
                inews1 = .Rows + 1
                .Rows = inews1
                inews2 = inews1 - 1
            End If
            ' Row 0 is frozen as the header row that the captions below are written into.
            .FixedRows = 1
            .set_TextMatrix(0, 0, "Product Info.")
            ' This caption comes from batchName rather than fixed text.
            .set_TextMatrix(0, 1, batchName())
            .set_TextMatrix(0, 2, "MRP")
            .set_TextMatrix(0, 3, "Pur. Rate")
            .set_TextMatrix(0, 4, "Qty.")
            .set_TextMatrix(0, 5, "Free")
            .set_TextMatrix(0, 6, "S.Disc%")
            .set_TextMatrix(0, 7, "Disc%")
            .set_TextMatrix(0, 8, "Rpl")
            .set_TextMatrix(0, 9, "Amount")
            .set_TextMatrix(0, 10, "Mfg. Date")
            .set_TextMatrix(0, 11, "Exp. Date")
            .set_TextMatrix(0, 12, "Tax Plan")
            .set_TextMatrix(0, 13, "T.Rate")
            .set_TextMatrix(0, 14, "S.Rate")
            .set_TextMatrix(0, 15, "Inst.Rate")
            .set_TextMatrix(0, 16, "Net Rate")
            .set_TextMatrix(0, 17, "Net Amount")
            .set_TextMatrix(0, 18, "Godown")
            .set_TextMatrix(0, 19, "Mfg.")
            .set_TextMatrix(0, 20, "Excise.")
            .set_TextMatrix(0, 21, "Less Per Excise")
            .set_TextMatrix(0, 22, "P.Rate W. Excise")
            .set_TextMatrix(0, 23, "CSC Suf.")
            .set_TextMatrix(0, 24, "F.EX.")
            .set_TextMatrix(0, 25, "Excise CST.")
            .set_TextMatrix(0, 26, "KOT Mas.")
            .set_TextMatrix(0, 27, "KOT")
            .set_TextMatrix(0, 28, "KOT Amt.")
            .set_TextMatrix(0, 29, "Org. MRP")
            .set_TextMatrix(0, 30, "New MRP")
            .set_TextMatrix(0, 31, "New S. Rate")
            .set_TextMatrix(0, 32, "Disc. Amt.")
            .set_TextMatrix(0, 33, "Batch To Print")
            .set_TextMatrix(0, 34, "TAX")
            .set_TextMatrix(0, 35, "Scheme")
            .set_TextMatrix(0, 36, "Packing")
            .set_TextMatrix(0, 37, "False Scheme")
            .set_TextMatrix(0, 38, "pno")
            .set_TextMatrix(0, 39, "Actual Rate")
            .set_TextMatrix(0, 40, "Frt.")
            ' Column 41 gets no caption.
            .set_TextMatrix(0, 42, "S.Tax")
            .set_TextMatrix(0, 43, "Tout Tax")
            .set_TextMatrix(0, 44, "Batch To")
            .set_TextMatrix(0, 45, "Prd. Info.")
            .set_TextMatrix(0, 46, "HSNCode")
            .set_TextMatrix(0, 47, "Prd Type")
            .set_TextMatrix(0, 48, "Disc1%")
            .set_TextMatrix(0, 49, "Disc1Amt")
            .set_TextMatrix(0, 50, "Disc2%")
            .set_TextMatrix(0, 51, "Disc2Amt")
            .set_TextMatrix(0, 52, "Disc3%")
            .set_TextMatrix(0, 53, "Disc3Amt")
            .set_TextMatrix(0, 54, "Disc4%")
            .set_TextMatrix(0, 55, "Disc4Amt")
            .set_TextMatrix(0, 56, "Dis1Conv")
            .set_TextMatrix(0, 57, "Dis2Conv")
            .set_TextMatrix(0, 58, "Dis3Conv")
            .set_TextMatrix(0, 59, "Dis4Conv")
            .set_TextMatrix(0, 60, "ProdPos")
            ' Column 61 is given an empty caption.
            .set_TextMatrix(0, 61, "")

            ' Widths are in twips; columns not listed here, such as 10 to 15 and 18 to 40, keep
            ' the grid's default width.
            .set_ColWidth(0, 3100)
            .set_ColWidth(1, 1305)
            .set_ColWidth(2, 1025)
            .set_ColWidth(3, 1125)
            .set_ColWidth(4, 935)
            .set_ColWidth(5, 735)
            .set_ColWidth(6, 835)
            .set_ColWidth(7, 675)
            .set_ColWidth(8, 675)
            .set_ColWidth(9, 1410)
            .set_ColWidth(16, 1100)
            .set_ColWidth(17, 1200)
            ' A width of 1 twip leaves column 41 practically invisible.
            .set_ColWidth(41, 1)
            .set_ColWidth(42, 1000)
            .set_ColWidth(43, 1000)
            .set_ColWidth(44, 1500)
            .set_ColWidth(45, 1500)
            .set_ColWidth(46, 1500)
            .set_ColWidth(47, 1500)

            ' The twelve discount percentage, amount and conversion columns share one width.
            For inews3 As Integer = 48 To 59
                .set_ColWidth(inews3, 1000)
            Next

            .set_ColWidth(60, 1200)
            .set_ColWidth(61, 300)

            ' Alignment value 1 is left alignment in the flex grid's alignment settings; all other
            ' columns keep their default alignment.
            .set_ColAlignment(0, 1)
            .set_ColAlignment(1, 1)
            .set_ColAlignment(12, 1)
            .set_ColAlignment(18, 1)
            .set_ColAlignment(19, 1)
            .set_ColAlignment(16, 1)

        End With
    End Sub

End Module
