' Resets a voucher entry to a blank state across two forms: the multi-voucher form, and a
' reverse-charge form passed in as an untyped Object. The routine rebuilds the reverse-charge item
' grid with an 18-column header layout and one empty entry row. It then blanks the summary labels
' on that form and the party and text fields on the main form. Option Strict Off lets the member
' calls on the untyped second parameter compile and resolve at run time.
Option Strict Off
Option Explicit On

Imports ADODB
Imports System.Management
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Data.OleDb
Imports Microsoft.Office.Interop
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports System.Math
Imports System.Security.Cryptography
Imports Newtonsoft.Json.Serialization
Imports System.Data.SqlClient
Imports System.IO.Compression

Partial Module SK_ModMultiVoucher

    ''' <summary>
    ''' The main form is typed but the reverse-charge form is an Object, so every call in the With
    ''' block is bound only when it runs. A form that lacks one of these members fails on that call
    ''' alone.
    ''' </summary>
    Public Sub MJRLVoucherClear(ByVal frmVhr As SK_FrmMultiVoucher, ByVal pmsFrmRevChargeVHR As Object)
        ' With Resume Next, any failing call, such as a late-bound member that does not exist, is
        ' skipped and the remaining fields are still cleared. No error reaches the caller.
        On Error Resume Next


        Dim MJSTR As String
        MJSTR = String.Empty
        frmVhr.txtReverseBasisGross.Text = ""

        With pmsFrmRevChargeVHR

            ' Setting the row count to zero discards every existing line item before the grid is
            ' rebuilt. The later count of 2 leaves one header row plus one blank row ready for
            ' entry.
            .RkFlexGrid.Rows = 0
            .RkFlexGrid.set_Cols(18)
            .RkFlexGrid.Rows = 2
            .RkFlexGrid.set_Cols(18)

            ' Row 0 becomes the fixed header that holds the captions set below, and no column is
            ' frozen.
            .RkFlexGrid.FixedRows = 1
            .RkFlexGrid.FixedCols = 0
            ' Columns given a width of 1 (batch, free, scheme, PNO1, INVTYPE, MRP, UIDNO) stay in
            ' the grid but are practically invisible. Each of columns 0 to 17 therefore keeps its
            ' fixed index whether it is shown or not.
            .RkFlexGrid.set_TextMatrix(0, 0, "PRODUCT NAME")
            .RkFlexGrid.set_ColWidth(0, 2600)
            .RkFlexGrid.set_ColAlignment(0, 1)
            .RkFlexGrid.set_ColAlignmentFixed(0, 1)
            .RkFlexGrid.set_TextMatrix(0, 1, "BATCH NO")
            .RkFlexGrid.set_ColWidth(1, 1)
            .RkFlexGrid.set_ColAlignment(1, 1)
            .RkFlexGrid.set_ColAlignmentFixed(1, 1)
            .RkFlexGrid.set_TextMatrix(0, 2, "HSN NO")
            .RkFlexGrid.set_ColWidth(2, 1500)
            .RkFlexGrid.set_ColAlignment(2, 1)
            .RkFlexGrid.set_ColAlignmentFixed(2, 1)
            .RkFlexGrid.set_TextMatrix(0, 3, "RATE")
            .RkFlexGrid.set_ColWidth(3, 1200)
            .RkFlexGrid.set_ColAlignment(3, 7)
            .RkFlexGrid.set_ColAlignmentFixed(3, 1)
            .RkFlexGrid.set_TextMatrix(0, 4, "QTY")
            .RkFlexGrid.set_ColWidth(4, 810)
            .RkFlexGrid.set_ColAlignment(4, 7)
            .RkFlexGrid.set_ColAlignmentFixed(4, 4)
            .RkFlexGrid.set_TextMatrix(0, 5, "FREE")
            .RkFlexGrid.set_ColWidth(5, 1)
            .RkFlexGrid.set_ColAlignment(5, 7)
            .RkFlexGrid.set_ColAlignmentFixed(5, 4)
            .RkFlexGrid.set_TextMatrix(0, 6, "DIS%")
            .RkFlexGrid.set_ColWidth(6, 850)
            .RkFlexGrid.set_ColAlignment(6, 7)
            .RkFlexGrid.set_ColAlignmentFixed(6, 1)
            .RkFlexGrid.set_TextMatrix(0, 7, "TAXPLAN")
            .RkFlexGrid.set_ColWidth(7, 1100)
            .RkFlexGrid.set_ColAlignment(7, 1)
            .RkFlexGrid.set_ColAlignmentFixed(7, 1)
            .RkFlexGrid.set_TextMatrix(0, 8, "SCHEME")
            .RkFlexGrid.set_ColWidth(8, 1)
            .RkFlexGrid.set_ColAlignment(8, 1)
            .RkFlexGrid.set_ColAlignmentFixed(8, 1)
            .RkFlexGrid.set_TextMatrix(0, 9, "DISCAMT")
            .RkFlexGrid.set_ColWidth(9, 1100)
            .RkFlexGrid.set_ColAlignment(9, 7)
            .RkFlexGrid.set_ColAlignmentFixed(9, 1)
            .RkFlexGrid.set_TextMatrix(0, 10, "TAX AMT")
            .RkFlexGrid.set_ColWidth(10, 1100)
            .RkFlexGrid.set_ColAlignment(10, 7)
            .RkFlexGrid.set_ColAlignmentFixed(10, 1)
            .RkFlexGrid.set_TextMatrix(0, 11, "AMOUNT")
            .RkFlexGrid.set_ColWidth(11, 1100)
            .RkFlexGrid.set_ColAlignment(11, 7)
            .RkFlexGrid.set_ColAlignmentFixed(11, 1)
            .RkFlexGrid.set_TextMatrix(0, 12, "PNO1")
            .RkFlexGrid.set_ColWidth(12, 1)
            .RkFlexGrid.set_ColAlignment(12, 1)
            .RkFlexGrid.set_ColAlignmentFixed(12, 1)
            .RkFlexGrid.set_TextMatrix(0, 13, "INVTYPE")
            .RkFlexGrid.set_ColWidth(13, 1)
            .RkFlexGrid.set_ColAlignment(13, 7)
            .RkFlexGrid.set_ColAlignmentFixed(13, 1)
            .RkFlexGrid.set_TextMatrix(0, 14, "MRP")
            .RkFlexGrid.set_ColWidth(14, 1)
            .RkFlexGrid.set_ColAlignment(14, 7)
            .RkFlexGrid.set_ColAlignmentFixed(14, 1)
            .RkFlexGrid.set_TextMatrix(0, 15, "UIDNO")
            .RkFlexGrid.set_ColWidth(15, 1)
            .RkFlexGrid.set_ColAlignment(15, 7)
            .RkFlexGrid.set_ColAlignmentFixed(15, 1)
            .RkFlexGrid.set_TextMatrix(0, 16, "PRODUCT CATEGORY")
            .RkFlexGrid.set_ColWidth(16, 1500)
            .RkFlexGrid.set_ColAlignment(16, 7)
            .RkFlexGrid.set_ColAlignmentFixed(16, 1)
            .RkFlexGrid.set_TextMatrix(0, 17, "ON AMT")
            .RkFlexGrid.set_ColWidth(17, 1500)
            .RkFlexGrid.set_ColAlignment(17, 7)
            .RkFlexGrid.set_ColAlignmentFixed(17, 1)


            ' Clearing these totals and status labels keeps figures from the previous voucher from
            ' showing beside the empty grid.
            .Label13.text = ""
            .lbltotAmt.text = ""
            .lblproddisc.text = ""
            .lblroundedoff.text = ""
            .lblFocusObjIndex.text = ""
            .lblstatuswithoutsave.text = ""
            .lbltaxamt.text = ""
            .lblGross.text = ""


        End With
        ' GSTIN, state name and state code are blanked along with the numbered text boxes on the
        ' main form, completing the reset that began with the reverse basis gross field.
        frmVhr.lblgstin.Text = ""
        frmVhr.lblstatename.Text = ""
        frmVhr.lblstatecode.Text = ""
        frmVhr.Text8.Text = ""
        frmVhr.Text9.Text = ""
        frmVhr.Text10.Text = ""
        frmVhr.Text11.Text = ""
        frmVhr.Text13.Text = ""


    End Sub

End Module
