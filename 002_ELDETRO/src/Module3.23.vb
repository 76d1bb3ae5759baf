' Lets the user pick a label layout and a print record, optionally narrow products through a
' four-level product hierarchy, then pick products and stock batches and pass the resulting code
' list, batch list and quantity to one of six label-printing routines. Each step opens the shared
' SK_FrmCusparty dialog through Sk_LoadCusparty and reads ticked rows back from its grids, where
' column 1 holds the tick flag. The form must be read before Close is called, because the next
' Sk_LoadCusparty call reuses the same grids. The second routine prepares a report date range and
' a PURCHASE/TRANSFERIN type selection for barcode printing, then sizes three working arrays.
Imports Microsoft.Office.Interop.Word
Imports pmsCommonNet4v2
Imports pmsClosing
Imports zxing.common
Imports System.Web.HttpUtility
Imports System.Drawing.Imaging
Imports System.Security.Cryptography
Imports PMSWNET.clsmain
Imports System.Net.Http
Imports Newtonsoft.Json
Imports System.Data.OleDb
Imports System.Management
Imports Microsoft.Office.Interop
Imports CrystalDecisions.CrystalReports.Engine

Partial Module Module3
    ''' <summary>
    ''' ProductCode is used only when PrintType is not 0, in place of the interactive product pick.
    ''' PrintName, PName and LevelName are carried across the dialog steps and decide the final
    ''' print call.
    ''' </summary>
    Public Sub RG_ProductLebelSelection(Optional ByVal ProductCode As Integer = 0, Optional ByVal PrintType As Integer = 0)
        ' With On Error Resume Next, a failing statement is skipped and the next one runs, so a
        ' failed query or dialog does not stop the routine. Later tests such as Rows = 1 and empty
        ' strings are what end it.
        On Error Resume Next
        Dim PName As String = String.Empty
        Dim Pno1I As String = String.Empty
        Dim BatchI As String = String.Empty
        Dim myCon As New ADODB.Connection 'Object Variable created for connection with database
        myCon.Open(pms.ADOStrcnn) 'Open connection with database
        Dim Selection As Object = "select recordname from distributionparameter where recordname like 'LABEL%' order by recordname"
        ' The first grid lists the fixed values 1 to 6 for the label layout. The second grid lists
        ' the LABEL% records from distributionparameter. The "Use Product Level" text goes with
        ' Check1, which is read below.
        Sk_LoadCusparty("|SL|1,2,3,4,5,6", 1, " Printer", "2000", "1", 2, myCon, 1, "", "Use Product Level", Selection, 0, "SELECT PRINT RECORD", "4000", "1", 2, myCon, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, "Select The Range", "")
        Dim rstn As New ADODB.Recordset
        ' The static cursor (3) makes RecordCount reliable, so an empty LABEL% table can be
        ' detected here.
        rstn.Open("select recordname from distributionparameter where recordname like 'LABEL%' order by recordname", pms.G_Con, 3, -1)
        If rstn.RecordCount = 0 Then
            MsgBox("Print Record Not Selected")
            Exit Sub
        End If
        Dim PrintName As Object
        Dim LevelName As Object
        Dim i As Object
        ' If several rows are ticked, the last one wins. PrintName stays Nothing when none is
        ' ticked, and then none of the dispatch branches at the end match.
        For i = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
            If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 1) = 1 Then
                PrintName = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 2)
            End If
        Next i
        For i = 1 To SK_FrmCusparty.MSHFlexGrid2.Rows - 1
            If SK_FrmCusparty.MSHFlexGrid2.TextMatrix(i, 1) = 1 Then
                PName = SK_FrmCusparty.MSHFlexGrid2.TextMatrix(i, 2)
            End If
        Next i
        If PName = "" Then
            MsgBox("No Selection")
            Exit Sub
        End If
        Dim Tempselection As Boolean
        Tempselection = SK_FrmCusparty.Check1.Checked
        SK_FrmCusparty.Close()
        ' Only when the product-level box was ticked are the four hierarchy grids shown. Otherwise
        ' LevelName stays Nothing, which VB compares equal to "", so every product is listed.
        If Tempselection = True Then
            Dim s1, w1, a1, c5, s2, w2, s3, w3, s4, w4 As Object
            s1 = "SELECT ProdLevel1.Sname,ProdLevel1.Sno FROM ProdLevel1 ORDER BY ProdLevel1.Sname " & " " 'SQL Query begin with 
            w1 = "LEVEL1,SNO" 'Respective column name from recordsource stored in this variable 
            a1 = "3000,1500" 'Column width of respective column stored in this variable
            c5 = "1,1" 'Column alignment of respective column stored in this variable
            'for table2
            s2 = "SELECT ProdLevel2.Sname,ProdLevel2.Sno,ProdLevel2.LEVEL1NO FROM ProdLevel2 ORDER BY ProdLevel2.Sname ::2=1"
            w2 = "LEVEL2,SNO"
            'for table3
            s3 = "SELECT ProdLevel3.Sname,ProdLevel3.Sno,ProdLevel3.LEVEL2NO FROM ProdLevel3 ORDER BY ProdLevel3.Sname ::2=1"
            w3 = "LEVEL3,SNO"
            'for table4
            s4 = "SELECT ProdLevel4.Sname,ProdLevel4.Sno,ProdLevel4.LEVEL3NO FROM ProdLevel4 ORDER BY ProdLevel4.Sname ::2=1"
            w4 = "LEVEL4,SNO"
            Sk_LoadCusparty(s1, 0, w1, a1, c5, 1, myCon, 0, "", "", s2, 0, w2, a1, c5, 1, myCon, s3, 0, w3, a1, c5, 1, myCon, s4, 0, w4, a1, c5, 1, myCon, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, "Select The Range", "")
            ' An empty level grid skips straight to the product step without a level filter.
            If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then
                GoTo n
            End If
            For i = 1 To SK_FrmCusparty.MSHFlexGrid4.Rows - 1
                If SK_FrmCusparty.MSHFlexGrid4.TextMatrix(i, 1) = 1 Then
                    ' LevelName starts as Nothing, and Nothing = "" is True in VB, so the first
                    ' ticked level-4 row is assigned and each later one is appended after a comma.
                    ' For example, level numbers 7 and 9 give "7,9".
                    If LevelName = "" Then
                        LevelName = SK_FrmCusparty.MSHFlexGrid4.TextMatrix(i, 3)
                    Else
                        LevelName = LevelName & "," & SK_FrmCusparty.MSHFlexGrid4.TextMatrix(i, 3)
                    End If
                End If
            Next
        End If
' Both paths reach here, so the form is closed even when the level step was skipped.
n:
        SK_FrmCusparty.Close()
        Dim Tproductname, TProductcode, TColumnWidth As Object
        ' PrintType 0 means interactive product picking. Any other value prints for the single
        ' ProductCode passed in.
        If PrintType = 0 Then
            Tproductname = "PNO1,PRODUCT NAME,GROUPNAME,MANUFACTURE,PACKING" 'Array created for transfer in to recordsource after selection  
            TProductcode = "1,1,1,1,1" 'Array created for transfer in to recordsource after selection 
            TColumnWidth = "800,2500,2000,2000,2000" 'Column width of respective column stored in this variable
            If LevelName = "" Then
                Selection = "SELECT pno1,pname,groupname,mfg,Str(product.pack1)+' X '+Str(product.pack2) AS Packing from Product ORDER BY pname"
            Else
                ' LevelName is inserted as-is after "Levelno=", so the filter matches the joined
                ' level text.
                Selection = "SELECT product.pno1, product.pname,product.groupname,product.mfg, Str(product.pack1)+' X '+Str(product.pack2) AS Packing FROM LevelProducts LEFT JOIN product ON LevelProducts.Pno1 = product.pno1 WHERE LevelProducts.Levelno=" & LevelName & " ORDER BY product.pname"
            End If
            Sk_LoadCusparty(Selection, 0, Tproductname, TColumnWidth, TProductcode, 1, myCon, 1, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, "Select The Range", "") 'This F2help statement opens the selection grid with the given columns
            If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then Exit Sub
            ' Column 2 holds pno1, and the ticked codes are joined with commas. For example,
            ' ticking products 12 and 15 gives "12,15".
            For i = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1 'This for loop for selected value which is highlited by 1 or 0. this given by value 1 
                If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 1) = 1 Then 'with the help of flex grid text matrix comparing value 1
                    If Pno1I = "" Then
                        Pno1I = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 2)
                    Else
                        Pno1I &= "," & SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 2)
                    End If
                End If
            Next
            ' Ticking nothing means every listed product is used, not none.
            If Pno1I = "" Then
                For i = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1 'Nothing selected, so all rows are taken
                    If Pno1I = "" Then
                        Pno1I = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 2)
                    Else
                        Pno1I &= "," & SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 2)
                    End If
                Next
            End If
            SK_FrmCusparty.Close()
        Else
            ' The integer becomes the IN list. With the default of 0 this gives "IN (0)".
            Pno1I = ProductCode
        End If
        ' Pno1I becomes the IN list of this stock query. For example, "12,15" becomes "WHERE
        ' stock.pno1 IN (12,15)". Each product can appear once per batch row.
        Selection = "SELECT product.pno1,product.pname, stock.batchno,format(stock.quantity,'########0.0') as qty, format(val(stock.mrp),'########0.00') as mrp, format(val(stock.salerate),'########0.00') as salerate, format(val(stock.traderate),'########0.00') as traderate FROM stock INNER JOIN product ON stock.pno1 = product.pno1 WHERE stock.pno1 IN (" & Pno1I & ") ORDER BY product.pname"
        ' Pno1I is cleared so it can be rebuilt from the batch grid. Because a product can have
        ' several batches, its code may repeat, and the nth code stays paired with the nth entry
        ' in BatchI.
        Pno1I = ""
        Tproductname = "PNO1,PRODUCT NAME,BATCH,QUANTITY,MRP,SALERATE,TRADERATE" 'Array created for transfer in to recordsource after selection  
        TProductcode = "1,1,1,1,1,1,1" 'Array created for transfer in to recordsource after selection 
        TColumnWidth = "800,2500,2000,1500,1500,1500,1500" 'Column width of respective column stored in this variable
        ' The "Enter Product Quantity" prompt is read back from Text1 after the user closes the
        ' selection.
        Sk_LoadCusparty(Selection, 0, Tproductname, TColumnWidth, TProductcode, 1, myCon, 1, "Enter Product Quantity", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, "Select The Range", "")
        If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then Exit Sub
        For i = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1 'This for loop for selected value which is highlited by 1 or 0. this given by value 1 
            If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 1) = 1 Then 'with the help of flex grid text matrix comparing value 1
                If Pno1I = "" Then
                    Pno1I = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 2)
                Else
                    Pno1I &= "," & SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 2)
                End If
                If BatchI = "" Then
                    ' Column 4 is the batch number. Each batch is wrapped in single quotes so the
                    ' list can be used as text values. For example, batches B1 and B2 give
                    ' "'B1','B2'".
                    BatchI = "'" & SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 4) & "'"
                Else
                    BatchI &= ",'" & SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 4) & "'"
                End If
            End If
        Next
        If Pno1I = "" Then
            ' As in the product step, an empty selection takes every batch row, keeping codes and
            ' batches in the same order.
            For i = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1 'Nothing selected, so all rows are taken
                If Pno1I = "" Then
                    Pno1I = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 2)
                Else
                    Pno1I &= "," & SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 2)
                End If
                If BatchI = "" Then
                    BatchI = "'" & SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 4) & "'"
                Else
                    BatchI &= ",'" & SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 4) & "'"
                End If
            Next
        End If
        Dim MRPChoosed As Integer = 0
        Dim QTY As Object
        ' A blank quantity defaults to 1 with MRPChoosed 0. Any typed value goes through Val, so
        ' "5x" gives 5 and non-numeric text gives 0, and MRPChoosed is set to 1.
        If SK_FrmCusparty.Text1.Text = "" Then
            QTY = 1
        Else
            QTY = Val(SK_FrmCusparty.Text1.Text)
            MRPChoosed = 1
        End If
        SK_FrmCusparty.Close()
        If Pno1I = "" Then Exit Sub
        ' PrintName is grid text and is compared numerically through late binding. Only layouts 3
        ' and 4 also receive MRPChoosed.
        If PrintName = 1 Then
            PrintLabelProduct(PName, Pno1I, BatchI, QTY)
        ElseIf PrintName = 2 Then
            PrintLabelPurchase203Product(PName, Pno1I, BatchI, QTY)
        ElseIf PrintName = 3 Then
            PrintLabelPurchase301Product(PName, Pno1I, BatchI, QTY, MRPChoosed)
        ElseIf PrintName = 4 Then
            PrintLabelPurchase302Product(PName, Pno1I, BatchI, QTY, MRPChoosed)
        ElseIf PrintName = 5 Then
            PrintLabelPurchase305Product(PName, Pno1I, BatchI, QTY)
        ElseIf PrintName = 6 Then
            PrintLabelPurchase306Product(PName, Pno1I, BatchI, QTY)
        End If
        PName = Nothing
        Pno1I = Nothing
        BatchI = Nothing
        Tempselection = Nothing
        ' The recordset is closed only when its State is 1 (open), so closing one that failed to
        ' open is avoided.
        If Not rstn Is Nothing Then If rstn.State = 1 Then rstn.Close()
        rstn = Nothing
    End Sub

    ''' <summary>
    ''' Builds the report date range when tmeGST is True, formats it, and opens the barcode
    ''' selection dialog. The routine stops if that dialog returns no rows.
    ''' </summary>
    Sub arPurchaseBarCodePrint()
        On Error Resume Next
        Dim connst As Object
        Dim tmeGST As Object
        Dim rs As New ADODB.Recordset
        Dim myCon As New ADODB.Connection 'Object Variable created for connection with database
        myCon.Open(connst) 'Open connection with database
        Dim CusCode1(), SuppCode(), chkeinputf2() As String
        Dim q, r1, i As Object
        Dim Supp As Boolean = False
        Dim Supp2 As Boolean = False
        Dim T As Object
        Dim TotLev1
        Dim T2 As Object
        Dim TotalRateCheck
        Dim RFGStartDate As Object
        Dim RFGEndDate As Object
        ' When UseReportDateUniv is False, the bounds start from the company yearfrom/yearto
        ' values and the date-range dialog always runs. Otherwise the dialog appears only if
        ' either stored date is missing.
        If tmeGST = True Then
            pms.cdt1 = RFGStartDate
            pms.cdt2 = RFGEndDate
            If pms.UseReportDateUniv = False Then
                Dim RsCom As New ADODB.Recordset
                Dim ProductSelection As Object
                ProductSelection = "SELECT yearfrom, yearto,prefix From company"
                RsCom.Open(ProductSelection, pms.G_Con, 3, -1)
                ' The bounds are widened by subtracting 1 from yearfrom and adding 1 to yearto
                ' before the dialog shows them.
                pms.cdt1 = RsCom.Fields("yearfrom").Value - 1
                pms.cdt2 = RsCom.Fields("yearto").Value + 1
                RsCom.Close()
                Call Get_Dialog(0, 0, 0, 0, "report.date-range", "")
            Else
                ' "12:00:00 AM" is how an unset Date shows as text, so a default date counts as
                ' missing just like a non-date value.
                If IsDate(pms.cdt1) = False Or pms.cdt1 = "12:00:00 AM" Or (IsDate(pms.cdt2) = False Or pms.cdt2 = "12:00:00 AM") Then
                    Call Get_Dialog(0, 0, 0, 0, "report.date-range", "")
                End If
            End If
        End If
        ' q and r1 are text copies in month/day/year form, and RFGStartDate and RFGEndDate keep
        ' the raw values.
        q = Format(pms.cdt1, "mm/dd/yyyy")
        r1 = Format(pms.cdt2, "mm/dd/yyyy")
        RFGStartDate = pms.cdt1
        RFGEndDate = pms.cdt2
        i = 0
        T = ""
        T2 = ""
        TotalRateCheck = 0
        TotLev1 = 0
        ' The first grid offers the PURCHASE and TRANSFERIN types. The other three grids list the
        ' display options such as opening stock, batch view, rack selection, manual quantity and
        ' repeat selection.
        Call Sk_LoadCusparty("|SL|PURCHASE,TRANSFERIN", 1, "SELECT TYPE", "4000", "1", 2, myCon, 0, "", "SHOW PRODUCT WISE OPENING STOCK", "SHOW PRINT SELECTION", 1, "", "3000", "1", 1, myCon, "SHOW PRODUCT WITH BATCH", 1, "", "3500", "1", 2, myCon, "RACK SELECTION,MANUAL QTY,REPEAT PRODUCT SELECTION", 1, "", "4000", "1", 1, myCon, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, "Select The Range", "")
        If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then
            Exit Sub
        End If
        ' Each array is sized to indexes 0 to 4, so five slots.
        ReDim CusCode1(4), SuppCode(4), chkeinputf2(4)
    End Sub

End Module
