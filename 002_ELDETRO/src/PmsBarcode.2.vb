' Walks the user through a chain of selection dialogs and then prints barcode labels for purchase
' or transfer-in bills. Sk_LoadCusparty fills the shared SK_FrmCusparty form for each step. Each
' step's grids, check box and text box must be read before the form is closed and reused for the
' next step. The steps choose a label record, a printer make and a document type, then bills, and
' optionally products and a quantity. The choices are turned into SQL fragments and codes and
' passed to a printer-specific label routine, and the module-level cdt1, cdt2, Mytable900 and
' MenuDisp are shared with other code.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Imports ADODB
Imports Microsoft.Office.Interop
Imports System.Drawing.Printing
Imports System.Windows
Imports System.IO.Ports

Partial Module PmsBarcode

    Public Sub BarCodePurchasePrintLebel()
        ' Errors are skipped and the next statement runs, so the empty-value and row-count checks
        ' below are the main guards against a failed step.
        On Error Resume Next
        Dim Sql, Filter, ReportName, SqlFill As Object
        Dim Printer, BarCodePrinter As Object
        Dim Y, X As Object
        Dim dt1, dt2, Ft1, ft2 As Object
        Dim tmpHsno As Object
        Dim ProductList As Object
        Dim tmpPrinterType As String = String.Empty
        Dim ConLav As New ADODB.Connection
        ' This connection serves the company query and is also passed to every Sk_LoadCusparty
        ' call.
        ConLav.Open(ADOStrcnn)
        Dim RsLav As New ADODB.Recordset
        Sql = "SELECT yearfrom, yearto,prefix From company"
        RsLav.Open(Sql, ConLav)

        ' The company's financial-year bounds seed the shared date variables used as the report's
        ' default range.
        cdt1 = RsLav.Fields("yearfrom").Value
        cdt1.AddDays(-1)
        cdt2 = RsLav.Fields("yearto").Value
        cdt1.AddDays(1)
        RsLav.Close()

        ' The range is read back from cdt1 and cdt2 only after this dialog returns, so the SQL
        ' uses whatever those shared variables hold at that point.
        Call Get_Dialog(0, 0, 0, 0, "report.date-range", "")
        ' The MM/dd/yyyy form matches the #...# date literals embedded in the bill queries below.
        dt1 = Format(cdt1, "MM/dd/yyyy")
        dt2 = Format(cdt2, "MM/dd/yyyy")
        Ft1 = cdt1
        ft2 = cdt2

        ' The first dialog fills three grids: document type in MSHFlexGrid1, LABEL records from
        ' distributionparameter in MSHFlexGrid2, and printer makes in MSHFlexGrid3.
        Call Sk_LoadCusparty("|SL|PURCHASE,TRANSFERIN", 1, "SELECT TYPE", "4000", "1", 2, ConLav, 0, _
                           "", "BarCode Lavel Print", "select recordname from distributionparameter where recordname like 'LABEL%' order by recordname", _
                           0, "SELECT PRINT RECORD", "4000", "1", 2, ConLav, _
                           "|SL|GODEZ,PANASONIC,TVS,TVS EXTENDED,HONEY WELL,GENERIC,ZEBRA", 1, "Printer", "2000", "1", 2, ConLav, _
                           Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, _
                           False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", _
                           Nothing, Nothing, Nothing, Nothing, "Select The Range", "")
        ' A grid with one row holds only its header, so there is nothing to choose and the sub
        ' stops.
        If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then
            Exit Sub
        End If
        ' Ticking Check1 switches to the report-based print path and skips all label routines.
        If SK_FrmCusparty.Check1.Checked = True Then
            SK_FrmCusparty.Close()
            Call RG_PurchaseBarCodePrint("BarCodePrint.rpt", False)
            SK_FrmCusparty.Close()
            Exit Sub
        End If

        Dim Rs As New ADODB.Recordset
        Sql = "select recordname from distributionparameter where recordname like 'LABEL%' order by recordname"
        ' A static cursor is used so that RecordCount gives a real count; with no LABEL records
        ' there is nothing to seek later.
        Rs.Open(Sql, G_Con, ADODB.CursorTypeEnum.adOpenStatic)
        If Rs.RecordCount = 0 Then
            MsgBox("Print Record Not Selected")
            Exit Sub
        End If

        ' Only the first ticked row (column 1 = "1") counts, and column 2 holds the record name;
        ' later ticks are ignored.
        For Y = 1 To SK_FrmCusparty.MSHFlexGrid2.Rows - 1
            If SK_FrmCusparty.MSHFlexGrid2.TextMatrix(Y, 1) = "1" Then
                If tmpHsno = "" Then
                    tmpHsno = SK_FrmCusparty.MSHFlexGrid2.TextMatrix(Y, 2)
                End If
            End If
        Next
        If tmpHsno = "" Then
            MsgBox("No Selection")
            Exit Sub
        End If

        ' If no printer is ticked, tmpPrinterType stays empty, Val gives 0 and the dispatch below
        ' falls through to its default branch.
        For Y = 1 To SK_FrmCusparty.MSHFlexGrid3.Rows - 1
            If SK_FrmCusparty.MSHFlexGrid3.TextMatrix(Y, 1) = "1" Then
                If tmpPrinterType = "" Then
                    tmpPrinterType = SK_FrmCusparty.MSHFlexGrid3.TextMatrix(Y, 2)
                End If
            End If
        Next

        ' Row 1 is PURCHASE, the first item of the type list. Any other state, including nothing
        ' ticked, selects transfer-in. SqlFill keeps this choice ("1" or "2") for the product
        ' query and the print routine.
        If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(1, 1) = "1" Then
            ' Billed and free quantities are summed per bill. Sorting by VAL(sno) orders bills
            ' numerically, so "10" follows "9" rather than "1".
            Sql = "SELECT purchase.sno, purchase.sdate, party.pname, purchase.noitem, " & _
                   "(sum(purchasedetail.qtybilled) +sum(purchasedetail.qtyfree)) as Qty FROM " & _
                   "(purchase LEFT JOIN purchasedetail ON purchase.sno = purchasedetail.sno) " & _
                   "LEFT JOIN party ON purchase.pcode = party.pcode WHERE purchase.sdate between #" & dt1 & "# and #" & dt2 & "# " & _
                   "group by purchase.sno, purchase.sdate, party.pname, purchase.noitem " & _
                   "ORDER BY VAL(purchase.sno)"
            SqlFill = "1"
        Else
            Sql = "SELECT transferin.sno, transferin.sdate, party.pname, transferin.noitem, " & _
                   "(sum(transferindetail.qtybilled) +sum(transferindetail.qtyfree)) as Qty FROM " & _
                   "(transferin LEFT JOIN transferindetail ON transferin.sno = transferindetail.sno) " & _
                   "LEFT JOIN party ON transferin.pcode = party.pcode WHERE transferin.sdate between #" & dt1 & "# and #" & dt2 & "# " & _
                   "group by transferin.sno, transferin.sdate, party.pname, transferin.noitem " & _
                   "ORDER BY VAL(transferin.sno)"
            SqlFill = "2"
        End If

        ' The form must be closed before Sk_LoadCusparty loads it again for the bill list.
        SK_FrmCusparty.Close()

        ' Filter, ReportName and Printer are reused here as five comma-separated column settings,
        ' one per column of the bill query.
        Filter = "SNO,SDATE,SUPPLIER,T.ITEM,T.QTY"
        ReportName = "1,1,1,1,1"
        Printer = "700,1300,3500,1000,1000"

        Call Sk_LoadCusparty(Sql, 0, Filter, Printer, ReportName, 1, ConLav, 1, _
                           "", "SHOW PRODUCT SELECTION", _
                           Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, _
                           Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, _
                           Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, _
                           "", 0, 0, 0, 0, 0, 0, 0, _
                           False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", _
                           Nothing, Nothing, Nothing, Nothing, "Select The Range", "")
        If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then
            Exit Sub
        End If

        Dim chk As Boolean = False
        Dim PrintQty As Integer
        ' Check1 on the bill dialog is captured now because the form is closed before it is used;
        ' it decides whether a product step follows.
        chk = SK_FrmCusparty.Check1.Checked

        ' Ticked bill numbers become a quoted list for an SQL IN clause, with embedded quotes
        ' doubled. For example, bills 12 and O'1 give '12','O''1'.
        For X = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1

            If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(X, 1) = "1" Then
                If BarCodePrinter = "" Then
                    BarCodePrinter = "'" & Replace(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(X, 2), "'", "''") & "'"
                Else
                    BarCodePrinter = BarCodePrinter + ",'" + Replace(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(X, 2), "'", "''") + "'"
                End If
            End If
        Next
        ' When no bill is ticked, every listed bill is used instead.
        If BarCodePrinter = "" Then
            For X = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
                If BarCodePrinter = "" Then
                    BarCodePrinter = "'" & Replace(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(X, 2), "'", "''") & "'"
                Else
                    BarCodePrinter = BarCodePrinter + ",'" + Replace(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(X, 2), "'", "''") + "'"
                End If
            Next
        End If

        ' A result of '' means the only bill value found was empty.
        If BarCodePrinter = "''" Then
            MsgBox("No Record Found ! Please Check The Report ", MsgBoxStyle.Information)
            Exit Sub
        End If
        SK_FrmCusparty.Close()

        ' The product list is limited to products that occur in the detail rows of the chosen
        ' bills, taken from the table picked by SqlFill.
        If chk = True Then
            If SqlFill = "1" Then
                Sql = "SELECT pno1,pname,groupname,mfg,Str(product.pack1)+' X '+Str(product.pack2) AS Packing " &
                      "from Product where pno1 in " &
                      "(select distinct pno1 from purchasedetail where sno in (" & BarCodePrinter & "))" &
                      " order by pname"
            Else
                Sql = "SELECT pno1,pname,groupname,mfg,Str(product.pack1)+' X '+Str(product.pack2) AS Packing " &
                      "from Product where pno1 in " &
                      "(select distinct pno1 from transferindetail where sno in (" & BarCodePrinter & "))" &
                      " order by pname"
            End If
            Filter = "PNO1,PRODUCT NAME,GROUPNAME,MANUFACTURE,PACKING"
            ReportName = "1,1,1,1,1"
            Printer = "800,2500,2000,2000,2000"
            SK_FrmCusparty.Close()
            Call Sk_LoadCusparty(Sql, 0, Filter, Printer, ReportName, 1, ConLav, 1, _
                      "ENTER PRODUCT QTY TO PRINT", "", _
                      Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, _
                      Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, _
                      Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, _
                      "", 0, 0, 0, 0, 0, 0, 0, _
                      False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", _
                      Nothing, Nothing, Nothing, Nothing, "Select The Range", "")
            If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then
                Exit Sub
            End If

            ' Product codes are joined unquoted, for example A1,B2. As with bills, ticking none
            ' selects all rows.
            For X = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
                If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(X, 1) = "1" Then
                    If ProductList = "" Then
                        ProductList = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(X, 2)
                    Else
                        ProductList = ProductList & "," & SK_FrmCusparty.MSHFlexGrid1.TextMatrix(X, 2)
                    End If
                End If
            Next

            If ProductList = "" Then
                For X = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
                    If ProductList = "" Then
                        ProductList = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(X, 2)
                    Else
                        ProductList = ProductList & "," & SK_FrmCusparty.MSHFlexGrid1.TextMatrix(X, 2)
                    End If
                Next
            End If
            ' Int truncates the typed quantity, so "3.7" gives 3. An empty box, or skipping the
            ' product step, leaves PrintQty at 0 and ProductList empty.
            If SK_FrmCusparty.Text1.Text <> "" Then
                PrintQty = Int(SK_FrmCusparty.Text1.Text)
            End If
        End If

        SK_FrmCusparty.Close()

        ' Seeking the chosen label record positions Mytable900 so its fields, such as
        ' printmidstyle below, can be read.
        Mytable900.Index = "DISTRIBUTIONPARAMETER1"
        Mytable900.Seek("=", tmpHsno)

        ' MenuDisp is a shared value set to 10001 before any label routine runs.
        MenuDisp = 10001

        ' Printer names are mapped to codes 1 to 7 with a case-insensitive match. An unmatched
        ' name stays text, Val returns 0 for it, and it falls to the default branch.
        If UCase(tmpPrinterType) = "GODEZ" Then
            tmpPrinterType = "1"
        ElseIf UCase(tmpPrinterType) = "PANASONIC" Then
            tmpPrinterType = "2"
        ElseIf UCase(tmpPrinterType) = "TVS" Then
            tmpPrinterType = "3"
        ElseIf UCase(tmpPrinterType) = "TVS EXTENDED" Then
            tmpPrinterType = "4"
        ElseIf UCase(tmpPrinterType) = "HONEY WELL" Then
            tmpPrinterType = "5"
        ElseIf UCase(tmpPrinterType) = "GENERIC" Then
            tmpPrinterType = "6"
        ElseIf UCase(tmpPrinterType) = "ZEBRA" Then
            tmpPrinterType = "7"
        End If
        ' Every routine receives the same five values: label record, quoted bill list, product
        ' list, source flag and quantity.
        If Val(tmpPrinterType) = 1 Then
            BarCodePrintLabelPurchase4444(tmpHsno, BarCodePrinter, ProductList, SqlFill, PrintQty)
        ElseIf Val(tmpPrinterType) = 2 Then
            BarCodePrintLabelPurchase203(tmpHsno, BarCodePrinter, ProductList, SqlFill, PrintQty)
        ElseIf Val(tmpPrinterType) = 3 Then 'TVS LASER PRINT
            ' For the TVS make, a printmidstyle of 0 on the label record selects the batch
            ' variant.
            If Mytable900.Fields("printmidstyle").Value = 0 Then
                BarCodePrintLabelPurchase301_Batch(tmpHsno, BarCodePrinter, ProductList, SqlFill, PrintQty)
            Else
                BarCodePrintLabelPurchase301(tmpHsno, BarCodePrinter, ProductList, SqlFill, PrintQty)
            End If
        ElseIf Val(tmpPrinterType) = 4 Then
            BarCodePrintLabelPurchase302(tmpHsno, BarCodePrinter, ProductList, SqlFill, PrintQty)
        ElseIf Val(tmpPrinterType) = 5 Then
            BarCodePrintLabelPurchase305(tmpHsno, BarCodePrinter, ProductList, SqlFill, PrintQty)
        ElseIf Val(tmpPrinterType) = 6 Then
            BarCodePrintLabelPurchase306(tmpHsno, BarCodePrinter, ProductList, SqlFill, PrintQty)
        ElseIf Val(tmpPrinterType) = 7 Then
            BarCodeZebraPrintLabelPurchase307(tmpHsno, BarCodePrinter, ProductList, SqlFill, PrintQty)
        Else
            BarCodePrintLabelPurchase4444(tmpHsno, BarCodePrinter, ProductList, SqlFill, PrintQty)
        End If

        Exit Sub
        MsgBox(Err.Description)
        Resume Next
    End Sub

End Module
