' Builds a bill-wise sale report across several company databases inside the grid of the form
' passed in. It first asks for a date range if needed, then opens a selection window where the
' user picks the invoice types (SALE, TRANSFEROUT), the companies to include and whether to show
' extra address and contact columns. It then lays out the column headings and widths, and calls
' RG_SaleBillAll_Multi once for each chosen company to append that company's rows. After each
' company it adds up figures from the company's last row, and it writes those sums as a
' grand-total row at the end. The selection window must stay open until the company loop finishes,
' because the loop reads its grids.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Runtime.InteropServices
Imports System
Imports System.IO
Imports System.Security.Cryptography
Imports Microsoft.VisualBasic.ApplicationServices
Partial Module Module2
    ''' <summary>
    ''' Reports for the current database plus every ticked CompanySub database, using the
    ''' module-level cdt1/cdt2 as the date range. With letterformat 0 the result form is shown; any
    ''' other value keeps it hidden while it is filled.
    ''' </summary>
    Public Sub RG_SaleReportBillWise_Multi(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Integer, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As String = "", Optional ByVal RptLegend As String = "", Optional ByVal letterformat As Integer = 0)
        ' Every runtime error is ignored and execution carries on at the next statement, so a
        ' failed query or grid call leaves its variable unset instead of stopping the report.
        On Error Resume Next
        Dim mycn As New ADODB.Connection
        mycn.Open(constring)
        Dim rstitle As String = String.Empty
        ' A dialog result of 5 ends the report. When UseReportDateUniv is True, the dialog appears
        ' only if either module-level date is missing or holds the bare midnight time.
        If UseReportDateUniv = False Then
            If Get_Dialog(0, 0, 0, 0, "report.date-range", "") = 5 Then
                Exit Sub
            End If
        Else
            ' A date that reads "12:00:00 AM" has no date part, so it is treated the same as no
            ' date.
            If Not IsDate(cdt1) Or cdt1 = "12:00:00 AM" Or (Not IsDate(cdt2) Or cdt2 = "12:00:00 AM") Then
                If Get_Dialog(0, 0, 0, 0, "report.date-range", "") = 5 Then
                    Exit Sub
                End If
            End If
        End If
        ' Month-first strings are handed to RG_SaleBillAll_Multi together with the raw dates; the
        ' heading below uses the day-first form instead.
        Dim xdt11 As Object = Format(cdt1, "MM/dd/yyyy")
        Dim xdt12 As Object = Format(cdt2, "MM/dd/yyyy")
        Dim with1 As Object
        Dim qty1 As Object
        Dim CL11 As Object
        Dim strsql As Object
        Dim acctitle As Object
        Dim coltotal As Object
        Dim coltotal2 As Object
        Dim coltotal3 As Object
        Dim coltotal4 As Object
        Dim coltotal5 As Object
        Dim coltotal6 As Object
        Dim coltotal7 As Object
        Dim coltotal8 As Object
        Dim coltotal9 As Object
        Dim coltotal10 As Object
        Dim coltotal11 As Object
        Dim xxtype As Object
        Dim xtypestr As Object
        Dim xtype As Object
        Dim add As Object
        Dim xStartCol As Object
        Dim D99 As Object
        Dim d1 As Object
        Dim D As Long
        ' Selection-window setup: the type list SALE and TRANSFEROUT becomes grid rows 1 and 2,
        ' and the company list comes from CompanySub ordered by name.
        Dim c As Object = "|SL|SALE,TRANSFEROUT"
        Dim col As Object = "1,1,1"
        Dim width As Object = "3700,1000,2000"
        Dim Head As Object = "COMPANY NAME,CODE,FILE"
        strsql = "SELECT cname,sno,dbname from CompanySub order by cname"
        rstitle = "Select Invoice Type Company Wise Report"
        ' The call fills SK_FrmCusparty. Below, MSHFlexGrid1 holds the invoice-type ticks in
        ' column 1, MSHFlexGrid2 holds the company ticks, Check1 is the extra-columns choice and
        ' cbCheckReject confirms the dialog.
        Sk_ModCusparty.Sk_LoadCusparty(c, 1, "SELECT TYPE", "3500", "1", 1, mycn, 0, "", "Show Addition Detail", strsql, 0, Head, width, col, 1, mycn, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, rstitle, "")
        ' The report stops if the dialog was not confirmed or if the type grid holds only its
        ' header row.
        If SK_FrmCusparty.cbCheckReject.Checked = False Then
            Exit Sub
        End If
        If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then
            Exit Sub
        End If
        ' Column 1 of type-grid rows 1 and 2 is a tick flag (1 or 0). Only SALE ticked gives type
        ' 1 ('SALE'). Only TRANSFEROUT ticked gives type 2 ('TOUT').
        If SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(1, 1) = 1 Then
            xxtype = 1
            xtypestr = "'SALE'"
        End If
        If SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(2, 1) = 1 Then
            xxtype = 2
            xtypestr = "'TOUT'"
        End If
        ' Ticking both types, or neither, falls back to type 3 with both codes. These checks come
        ' after the single-type ones so they override them.
        If SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(1, 1) = 1 And SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(2, 1) = 1 Then
            xxtype = 3
            xtypestr = "'SALE','TOUT'"
        End If
        If SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(1, 1) = 0 And SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(2, 1) = 0 Then
            xxtype = 3
            xtypestr = "'SALE','TOUT'"
        End If
        ' add = 1 appends 13 address and contact columns after the main columns.
        If SK_FrmCusparty.Check1.Checked = True Then
            add = 1
        Else
            add = 0
        End If
        If letterformat = 0 Then
            myform.Show()
        Else
            myform.Hide()
        End If
        myform.Label3.Font = New Font(myform.Label3.Font.Name.ToString, myform.Label3.Font.Size, FontStyle.Bold)
        myform.Text = "Bill Wise Sale Report All Multi"
        If with1 = cdt1 Then
            myform.Label3.Text = "Bill Wise Sale Report All Multi From : " & Format(cdt1, "dd/MM/yy") & " To " & Format(cdt2, "dd/MM/yy") & ""
        Else
            myform.Label3.Text = "Bill Wise Sale Report All Multi From : " & Format(cdt1, "dd/MM/yy") & " To " & Format(cdt2, "dd/MM/yy") & ""
        End If
        Dim rsRaisedJournal As Boolean = False
        Dim rs As New ADODB.Recordset
        Dim rs1 As New ADODB.Recordset
        ' A parameter2 row flagging RAISEJOURNALINSALE as 1 adds the REFUND AMT and NET SALE
        ' columns after NET AMT.
        Dim sq As Object = "select * from parameter2 where FieldName1='RAISEJOURNALINSALE' and FieldValue1=1"
        rs.Open(sq, mycn, ADODB.CursorTypeEnum.adOpenStatic)
        If rs.RecordCount > 0 Then
            rsRaisedJournal = True
        End If
        Dim xParty As String = String.Empty
        Dim xPartyName As Object
        Dim hed(50) As String
        qty1 = 0
        ' qty1 is used as the number of extra footer-account columns placed between FREIGHT/ADJ
        ' and ROUND OFF. accname supplies their titles from column 0 of each row.
        qty1 = Sk_AccountInFooterdetail(xtypestr, cdt1, cdt2, constring)
        Dim accname(,) As Object
        Sk_AcNameInFooterdetail(xtypestr, cdt1, cdt2, constring, accname, Nothing, Nothing, Nothing, Nothing)
        ' The column count equals the headings built below: 20 fixed columns plus qty1, plus 2 for
        ' the refund pair, plus 13 for the add columns. With both options on and qty1 = 2, that
        ' gives 35 + 2 = 37.
        myform.MSHFlexGrid1.Rows = 3
        If add = 1 Then
            If rsRaisedJournal Then
                myform.MSHFlexGrid1.set_Cols(35 + qty1)
            Else
                myform.MSHFlexGrid1.set_Cols(33 + qty1)
            End If
        Else
            If rsRaisedJournal Then
                myform.MSHFlexGrid1.set_Cols(22 + qty1)
            Else
                myform.MSHFlexGrid1.set_Cols(20 + qty1)
            End If
        End If
        ' hed is 1-based and CL11 ends at the column count. Grid column N therefore gets hed(N +
        ' 1): INV NO is column 0, AMT is column 5 and FREIGHT/ADJ is column 9.
        CL11 = 1
        hed(CL11) = "INV NO"
        CL11 = CL11 + 1
        hed(CL11) = "INV DATE"
        CL11 = CL11 + 1
        hed(CL11) = "PARTY"
        CL11 = CL11 + 1
        hed(CL11) = "ADDRESS"
        CL11 = CL11 + 1
        hed(CL11) = "CITY"
        CL11 = CL11 + 1
        hed(CL11) = "AMT"
        CL11 = CL11 + 1
        hed(CL11) = "DISC"
        CL11 = CL11 + 1
        hed(CL11) = "TAX"
        CL11 = CL11 + 1
        hed(CL11) = "CAHSH DISC"
        CL11 = CL11 + 1
        hed(CL11) = "FREIGHT/ADJ"
        ' The account titles take columns 10 onward, one per accname row, which pushes ROUND OFF
        ' to 10 + that count.
        If qty1 > 0 Then
            For d1 = LBound(accname, 1) To UBound(accname, 1)
                CL11 = CL11 + 1
                acctitle = accname(d1, 0)
                hed(CL11) = acctitle
            Next
        End If
        CL11 = CL11 + 1
        hed(CL11) = "ROUND OFF"
        CL11 = CL11 + 1
        hed(CL11) = "GROSS"
        CL11 = CL11 + 1
        hed(CL11) = "CASH BILL"
        CL11 = CL11 + 1
        hed(CL11) = "CREDIT BILL"
        CL11 = CL11 + 1
        hed(CL11) = "PAID BY MR"
        CL11 = CL11 + 1
        hed(CL11) = "REMARKS"
        CL11 = CL11 + 1
        hed(CL11) = "SALES EXE"
        CL11 = CL11 + 1
        hed(CL11) = "ADJ IN CDT"
        CL11 = CL11 + 1
        hed(CL11) = "CDT AMT"
        CL11 = CL11 + 1
        hed(CL11) = "NET AMT"
        ' The refund pair must be added before the add columns so the headings line up with the
        ' set_Cols count above.
        If rsRaisedJournal Then
            CL11 = CL11 + 1
            hed(CL11) = "REFUND AMT"
            CL11 = CL11 + 1
            hed(CL11) = "NET SALE"
        End If

        If add = 1 Then
            CL11 = CL11 + 1
            hed(CL11) = "ADDRESS 2"
            CL11 = CL11 + 1
            hed(CL11) = "HEAD QTR"
            CL11 = CL11 + 1
            hed(CL11) = "MOBILE NO1"
            CL11 = CL11 + 1
            hed(CL11) = "MOBILE NO2"
            CL11 = CL11 + 1
            hed(CL11) = "MOBILE NO3"
            CL11 = CL11 + 1
            hed(CL11) = "CONTACT PERSON"
            CL11 = CL11 + 1
            hed(CL11) = "INST DATE"
            CL11 = CL11 + 1
            hed(CL11) = "PRODUCT INST"
            CL11 = CL11 + 1
            hed(CL11) = "TRANSPORTATION"
            CL11 = CL11 + 1
            hed(CL11) = "NATURE OF PRODUCT"
            CL11 = CL11 + 1
            hed(CL11) = "PROPWRITER"
            CL11 = CL11 + 1
            hed(CL11) = "SALE ADDRESS1"
            CL11 = CL11 + 1
            hed(CL11) = "SALE ADDRESS2"
        End If
        ' Every heading gets a default width of 1500 first. The widths below then override it by
        ' position.
        For D = 0 To CL11 - 1
            myform.MSHFlexGrid1.set_TextMatrix(0, D, hed(D + 1))
            myform.MSHFlexGrid1.set_ColWidth(D, 1500)
        Next
        ' Column 1 (INV DATE) is right-aligned (7) in both the data cells and the fixed cells.
        myform.MSHFlexGrid1.set_ColWidth(0, 1800)
        myform.MSHFlexGrid1.set_ColWidth(1, 1100)
        myform.MSHFlexGrid1.set_ColAlignment(1, 7)
        myform.MSHFlexGrid1.set_ColAlignmentfixed(1, 7)

        myform.MSHFlexGrid1.set_ColWidth(2, 3000)
        myform.MSHFlexGrid1.set_ColWidth(3, 3000)
        myform.MSHFlexGrid1.set_ColWidth(4, 3000)
        myform.MSHFlexGrid1.set_ColWidth(5, 2000)
        myform.MSHFlexGrid1.set_ColWidth(6, 2000)
        myform.MSHFlexGrid1.set_ColWidth(7, 2000)
        myform.MSHFlexGrid1.set_ColWidth(8, 2000)
        myform.MSHFlexGrid1.set_ColWidth(9, 2000)
        ' D is the last account column, so D + 1 is ROUND OFF and D + 10 is NET AMT. With qty1 =
        ' 2, D = 11 and NET AMT is column 21.
        D = 9 + qty1
        myform.MSHFlexGrid1.set_ColWidth(D + 1, 2000)
        myform.MSHFlexGrid1.set_ColWidth(D + 2, 2000)
        myform.MSHFlexGrid1.set_ColWidth(D + 3, 1500)
        myform.MSHFlexGrid1.set_ColWidth(D + 4, 1500)
        myform.MSHFlexGrid1.set_ColWidth(D + 5, 1500)
        myform.MSHFlexGrid1.set_ColWidth(D + 6, 2000)
        myform.MSHFlexGrid1.set_ColWidth(D + 7, 2000)
        myform.MSHFlexGrid1.set_ColWidth(D + 8, 1500)
        myform.MSHFlexGrid1.set_ColWidth(D + 9, 1500)
        myform.MSHFlexGrid1.set_ColWidth(D + 10, 1500)
        myform.MSHFlexGrid1.set_ColAlignment(D + 10, 7)
        ' These widths and left alignments (1) use fixed offsets D + 11 to D + 23. The offsets do
        ' not shift when the two refund columns are present.
        If add = 1 Then
            myform.MSHFlexGrid1.set_ColWidth(D + 10, 1500)
            myform.MSHFlexGrid1.set_ColAlignment(D + 10, 7)
            myform.MSHFlexGrid1.set_ColWidth(D + 11, 1500)
            myform.MSHFlexGrid1.set_ColAlignment(D + 11, 1)
            myform.MSHFlexGrid1.set_ColWidth(D + 12, 1500)
            myform.MSHFlexGrid1.set_ColAlignment(D + 12, 1)
            myform.MSHFlexGrid1.set_ColWidth(D + 13, 2000)
            myform.MSHFlexGrid1.set_ColAlignment(D + 13, 1)
            myform.MSHFlexGrid1.set_ColWidth(D + 14, 2000)
            myform.MSHFlexGrid1.set_ColAlignment(D + 14, 1)
            myform.MSHFlexGrid1.set_ColWidth(D + 15, 2000)
            myform.MSHFlexGrid1.set_ColAlignment(D + 15, 1)
            myform.MSHFlexGrid1.set_ColWidth(D + 16, 2000)
            myform.MSHFlexGrid1.set_ColAlignment(D + 16, 1)
            myform.MSHFlexGrid1.set_ColWidth(D + 17, 1500)
            myform.MSHFlexGrid1.set_ColAlignment(D + 17, 1)
            myform.MSHFlexGrid1.set_ColWidth(D + 18, 2000)
            myform.MSHFlexGrid1.set_ColAlignment(D + 18, 1)
            myform.MSHFlexGrid1.set_ColWidth(D + 19, 2000)
            myform.MSHFlexGrid1.set_ColAlignment(D + 19, 1)
            myform.MSHFlexGrid1.set_ColWidth(D + 20, 2000)
            myform.MSHFlexGrid1.set_ColAlignment(D + 20, 1)
            myform.MSHFlexGrid1.set_ColWidth(D + 21, 2000)
            myform.MSHFlexGrid1.set_ColAlignment(D + 21, 1)
            myform.MSHFlexGrid1.set_ColWidth(D + 22, 2500)
            myform.MSHFlexGrid1.set_ColAlignment(D + 22, 1)
            myform.MSHFlexGrid1.set_ColWidth(D + 23, 2000)
            myform.MSHFlexGrid1.set_ColAlignment(D + 23, 1)
        End If
        Dim lastgrid As Long
        Dim srno As Object
        ' Row 0 holds the headings. Company blocks start at row 2, and j always points at the next
        ' free row.
        Dim j As Long = 2
        Dim lastfrom As Long
        lastfrom = 0
        Dim totalcom As Object
        totalcom = 1
        Dim maxdb As Object
        maxdb = ""
        Dim xcom As Object
        strsql = "SELECT cname,sno,dbname from CompanySub order by cname"
        If rs1.State = 1 Then rs1.Close()
        ' The loop count is one more than the CompanySub row count, because pass 1 is the current
        ' database. With 3 CompanySub rows, totalcom is 4.
        rs1.Open("select count(*) as mx from  CompanySub", mycn, ADODB.CursorTypeEnum.adOpenStatic)
        If Not IsDBNull(rs1.Fields("mx").Value) Then
            totalcom = totalcom + rs1.Fields("mx").Value
        End If
        If rs1.State = 1 Then rs1.Close()
        ' The first company name in the company table labels the current database's block.
        rs1.Open("Select company.name from  company ", mycn, ADODB.CursorTypeEnum.adOpenStatic)
        maxdb = rs1.Fields("name").Value
        If rs1.State = 1 Then rs1.Close()
        ' Pass 1 always runs. Pass xcom >= 2 reads MSHFlexGrid2 row xcom - 1 and runs only if
        ' column 1 of that row is 1.
        For xcom = 1 To totalcom
            If xcom >= 2 Then
                lastfrom = xcom - 1
            Else
                lastfrom = xcom
            End If
            ' A new row is added and its column 2 gets a bold yellow company title. The title is
            ' the name from column 2 of the company grid, or maxdb on pass 1.
            If xcom = 1 Or (xcom >= 2 And SK_FrmCusparty.MSHFlexGrid2.get_TextMatrix(lastfrom, 1) = 1) Then
                myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
                myform.MSHFlexGrid1.Col = 2
                myform.MSHFlexGrid1.Row = j
                myform.MSHFlexGrid1.CellFontBold = True
                myform.MSHFlexGrid1.CellBackColor = Color.Yellow
                If xcom >= 2 Then
                    myform.MSHFlexGrid1.set_TextMatrix(j, 2, SK_FrmCusparty.MSHFlexGrid2.get_TextMatrix(lastfrom, 2))
                Else
                    myform.MSHFlexGrid1.set_TextMatrix(j, 2, maxdb)
                End If
                ' Pass 1 reuses the caller's connection string. The other passes open an Access
                ' database file named by column 4 of the company grid, found in the WArea folder.
                If xcom = 1 Then
                    xParty = constring
                ElseIf xcom >= 2 Then
                    xPartyName = SK_FrmCusparty.MSHFlexGrid2.get_TextMatrix(lastfrom, 4)
                    xParty = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & WArea & "\" & xPartyName & ".accdb;Persist Security Info=False;Jet OLEDB:Database Password=" & pms.D_pwd
                End If
                ' Appends this company's rows from row j and returns the next free row. The grid
                ' is then trimmed to exactly that many rows.
                j = RG_SaleBillAll_Multi(myform, xParty, xdt11, xdt12, cdt1, cdt2, xxtype, xtype, add, qty1, accname, rsRaisedJournal, j)
                myform.MSHFlexGrid1.Rows = j
                ' Row j - 1 is the last row the company block wrote. The integer read from its
                ' column 2, starting at the seventh character, is added to the count used in the
                ' grand-total label.
                srno = srno + Int(Mid(myform.MSHFlexGrid1.get_TextMatrix(j - 1, 2), 7))
                coltotal = coltotal + Val(myform.MSHFlexGrid1.get_TextMatrix(j - 1, 5))
                coltotal2 = coltotal2 + Val(myform.MSHFlexGrid1.get_TextMatrix(j - 1, 6))
                coltotal3 = coltotal3 + Val(myform.MSHFlexGrid1.get_TextMatrix(j - 1, 7))
                coltotal4 = coltotal4 + Val(myform.MSHFlexGrid1.get_TextMatrix(j - 1, 8))
                coltotal5 = coltotal5 + Val(myform.MSHFlexGrid1.get_TextMatrix(j - 1, 9))
                ' The per-company sums read ROUND OFF, GROSS, CASH BILL, CREDIT BILL and PAID BY
                ' MR as five consecutive columns after the account columns.
                xStartCol = 10
                If qty1 > 0 Then
                    For d1 = LBound(accname, 1) To UBound(accname, 1)
                        xStartCol = xStartCol + 1
                    Next
                End If
                coltotal6 = coltotal6 + Val(myform.MSHFlexGrid1.get_TextMatrix(j - 1, xStartCol))
                xStartCol = xStartCol + 1
                coltotal7 = coltotal7 + Val(myform.MSHFlexGrid1.get_TextMatrix(j - 1, xStartCol))
                xStartCol = xStartCol + 1
                coltotal8 = coltotal8 + Val(myform.MSHFlexGrid1.get_TextMatrix(j - 1, xStartCol))
                xStartCol = xStartCol + 1
                coltotal9 = coltotal9 + Val(myform.MSHFlexGrid1.get_TextMatrix(j - 1, xStartCol))
                xStartCol = xStartCol + 1
                coltotal10 = coltotal10 + Val(myform.MSHFlexGrid1.get_TextMatrix(j - 1, xStartCol))
                ' Adding 5 skips REMARKS, SALES EXE, ADJ IN CDT and CDT AMT to land on NET AMT.
                ' With 2 accounts the sums come from columns 12 to 16 and 21.
                xStartCol = xStartCol + 5
                coltotal11 = coltotal11 + Val(myform.MSHFlexGrid1.get_TextMatrix(j - 1, xStartCol))
            End If
        Next
        ' Two rows are added after the last company. Row j is left blank, and the grand totals go
        ' on row j + 1 (lastgrid - 1), highlighted in yellow with two decimal places.
        lastgrid = j + 2
        myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 2
        myform.MSHFlexGrid1.Col = 2
        myform.MSHFlexGrid1.Row = lastgrid - 1
        myform.MSHFlexGrid1.CellBackColor = Color.Yellow
        myform.MSHFlexGrid1.set_TextMatrix(lastgrid - 1, 2, "G.Total : " & srno)
        myform.MSHFlexGrid1.Col = 5
        myform.MSHFlexGrid1.Row = lastgrid - 1
        myform.MSHFlexGrid1.CellBackColor = Color.Yellow
        myform.MSHFlexGrid1.set_TextMatrix(lastgrid - 1, 5, Format(coltotal, "########0.00"))
        myform.MSHFlexGrid1.Col = 6
        myform.MSHFlexGrid1.Row = lastgrid - 1
        myform.MSHFlexGrid1.CellBackColor = Color.Yellow
        myform.MSHFlexGrid1.set_TextMatrix(lastgrid - 1, 6, Format(coltotal2, "########0.00"))
        myform.MSHFlexGrid1.Col = 7
        myform.MSHFlexGrid1.Row = lastgrid - 1
        myform.MSHFlexGrid1.CellBackColor = Color.Yellow
        myform.MSHFlexGrid1.set_TextMatrix(lastgrid - 1, 7, Format(coltotal3, "########0.00"))
        myform.MSHFlexGrid1.Col = 8
        myform.MSHFlexGrid1.Row = lastgrid - 1
        myform.MSHFlexGrid1.CellBackColor = Color.Yellow
        myform.MSHFlexGrid1.set_TextMatrix(lastgrid - 1, 8, Format(coltotal4, "########0.00"))
        myform.MSHFlexGrid1.Col = 9
        myform.MSHFlexGrid1.Row = lastgrid - 1
        myform.MSHFlexGrid1.CellBackColor = Color.Yellow
        myform.MSHFlexGrid1.set_TextMatrix(lastgrid - 1, 9, Format(coltotal5, "########0.00"))
        ' D99 repeats the column walk used for the per-company sums, so each total lands under the
        ' same heading it was summed from.
        D99 = 10
        If qty1 > 0 Then
            For d1 = LBound(accname, 1) To UBound(accname, 1)
                D99 = D99 + 1
            Next
        End If
        myform.MSHFlexGrid1.Col = D99
        myform.MSHFlexGrid1.Row = lastgrid - 1
        myform.MSHFlexGrid1.CellBackColor = Color.Yellow
        myform.MSHFlexGrid1.set_TextMatrix(lastgrid - 1, D99, Format(coltotal6, "########0.00"))
        D99 = D99 + 1
        myform.MSHFlexGrid1.Col = D99
        myform.MSHFlexGrid1.Row = lastgrid - 1
        myform.MSHFlexGrid1.CellBackColor = Color.Yellow
        myform.MSHFlexGrid1.set_TextMatrix(lastgrid - 1, D99, Format(coltotal7, "########0.00"))
        D99 = D99 + 1
        myform.MSHFlexGrid1.Col = D99
        myform.MSHFlexGrid1.Row = lastgrid - 1
        myform.MSHFlexGrid1.CellBackColor = Color.Yellow
        myform.MSHFlexGrid1.set_TextMatrix(lastgrid - 1, D99, Format(coltotal8, "########0.00"))
        D99 = D99 + 1
        myform.MSHFlexGrid1.Col = D99
        myform.MSHFlexGrid1.Row = lastgrid - 1
        myform.MSHFlexGrid1.CellBackColor = Color.Yellow
        myform.MSHFlexGrid1.set_TextMatrix(lastgrid - 1, D99, Format(coltotal9, "########0.00"))
        D99 = D99 + 1
        myform.MSHFlexGrid1.Col = D99
        myform.MSHFlexGrid1.Row = lastgrid - 1
        myform.MSHFlexGrid1.CellBackColor = Color.Yellow
        myform.MSHFlexGrid1.set_TextMatrix(lastgrid - 1, D99, Format(coltotal10, "########0.00"))
        D99 = D99 + 5
        myform.MSHFlexGrid1.Col = D99
        myform.MSHFlexGrid1.Row = lastgrid - 1
        myform.MSHFlexGrid1.CellBackColor = Color.Yellow
        myform.MSHFlexGrid1.set_TextMatrix(lastgrid - 1, D99, Format(coltotal11, "########0.00"))
        ' The selection window can close only now, because the company loop above read its tick
        ' and name columns.
        SK_FrmCusparty.Close()
        myform.Focus()
    End Sub
End Module
