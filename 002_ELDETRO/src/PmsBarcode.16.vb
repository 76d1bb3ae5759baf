' Builds barcode label rows for products and hands them to an external print program. The user
' picks a date range and then options: purchase or transfer-in documents, or the product master in
' opening-stock mode, plus batch grouping, a rack filter, typed quantities and repeat. These
' choices are read back from the grids of SK_FrmCusparty after each Sk_LoadCusparty call. Selected
' product keys and batch numbers are gathered into comma lists, and typed quantities are staged in
' temp1. A final query is expanded into temp333, with one row per label copy, and sent to
' PrintDialog or PmsPrtwnNet4v2.exe. The GoTo labels nex and UPPRINT2 then restart the selection
' for manual-quantity runs.
Option Strict Off
Option Explicit On

Imports ADODB
Partial Module PmsBarcode
    ''' <summary>
    ''' P_RptName is passed unchanged into the print program's command line. When ShowDate is False,
    ''' the date dialog is skipped and the range comes from whatever cdt1 and cdt2 already hold.
    ''' </summary>
    Public Sub rKPurchaseBarCodePrint(ByVal P_RptName As String, Optional ByVal ShowDate As Boolean = True)
        Dim k1, rep, BATCH_GRP As Object
        ' The PRN_ variables are never assigned in this method, so each one adds an empty segment
        ' between the |PMS| separators of the print command.
        Dim PRN_VAL, PRN_ORIENT, PRN_MARGIN, PRN_PAPERSIZE, PRN_CPI, PRN_LPI, PRN_FONT As Object
        ' Litre holds the stored BARCODELEVELHEIGHT value from parameter2, so the method can tell
        ' whether the user changed it in the dialog.
        Dim Litre As Long
        ' CAP is the number of copies written to temp333 for one source row; depending on the mode
        ' it comes from the text box, from temp1, from opening stock or from billed plus free
        ' quantity.
        Dim CAP As Double
        Dim PrintPreview As Boolean
        ' Any run-time error skips to the next statement, so a failed query or field write does
        ' not stop the method; it only changes which rows reach temp333.
        On Error Resume Next
        ' A is reused for every SQL text. l1 records the source: "0" for product master or opening
        ' stock, "1" for purchase, "2" for transfer-in. OP, K3, m1 and n1 are 0/1 flags read from
        ' the dialog.
        Dim A, B, C, D, E, K3, G, CHK_RACK, m1, n1, OP, l1, Q, RR, RRR As Object
        ' arenos first holds the chosen keys (product numbers in opening-stock mode, one document
        ' sno otherwise). arenos1, qty, qty1 and qty2 hold the comma lists used in later IN
        ' clauses.
        Dim MANUAL_QTY, qty1, qty2, qty, arenos1, arenos As Object
        ' STOCKBARCODE_STR, STOCKBARCODE_RACK and SRACK insert an extra batch column into the
        ' caption, flag and width lists when batch grouping is on. H carries an optional batch
        ' filter for the final query.
        Dim STOCKBARCODE_STR, STOCKBARCODE_RACK, SRACK, H, MY_STR, CR_MRP, CR_BATCH As Object
        Dim CAP_Q As Boolean
        Dim PR_BATCH_GRP As Boolean
        ' tempr1 and tempc1 use their own connection opened from ADOStrcnn; every query after the
        ' company read goes through tempc1.
        Dim tempr1 As New ADODB.Recordset
        Dim tempc1 As New ADODB.Connection
        tempc1.Open(ADOStrcnn)
        Dim REC_SNO As Recordset
        Dim PmswPrintExePath As String
        Dim PRINTCMD As String

        ' The financial year bounds from the company table seed cdt1 and cdt2 before the
        ' date-range dialog is shown.
        If ShowDate Then
            Dim GETDATE As New Recordset
            A = "SELECT yearfrom, yearto,prefix From company"
            ' Only the first company row is read; with several rows, the others are ignored.
            GETDATE.Open(A, pms.G_Con, CursorTypeEnum.adOpenStatic)
            cdt1 = GETDATE.Fields("yearfrom").Value
            cdt1.AddDays(-1)
            cdt2 = GETDATE.Fields("yearto").Value
            cdt2.AddDays(1)
            GETDATE.Close()
            ' B and C below are formatted from cdt1 and cdt2 after this dialog returns, so any
            ' range it sets is what filters the documents.
            Call Get_Dialog(0, 0, 0, 0, "report.date-range", "")
        End If
        ' Month-first format is needed because the document queries embed the value in a #...#
        ' date literal, which Access-style SQL reads month first.
        B = Format(cdt1, "MM/dd/yyyy")
        C = Format(cdt2, "MM/dd/yyyy")
        D = cdt1
        E = cdt2
        ' The flags start at "off"; each is switched on below only if its grid row holds 1.
        K3 = 0
        G = ""
        CHK_RACK = ""
        m1 = 0
        n1 = 0
        ' The first selection dialog offers document type, opening-stock mode, print preview,
        ' batch grouping and three extra options. The answers are read back from MSHFlexGrid1 to
        ' MSHFlexGrid4 and Check1, where column 1 equal to 1 marks a ticked row.
        Call Sk_LoadCusparty("|SL|PURCHASE,TRANSFERIN", 1, "SELECT TYPE", "4000", "1", 2, tempc1, 0, "", "SHOW PRODUCT WISE OPENING STOCK", "SHOW PRINT SELECTION", 1, "", "3000", "1", 1, tempc1, "SHOW PRODUCT WITH BATCH", 1, "", "3500", "1", 2, tempc1, "RACK SELECTION,MANUAL QTY,REPEAT PRODUCT SELECTION", 1, "", "4000", "1", 1, tempc1, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, "Select The Range", "")
        ' A grid with only its header row means there is nothing to act on, so the method leaves
        ' before any table is touched.
        If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then Exit Sub
        ' Only element 0 of these three arrays is filled; they go to the quantity-entry dialog
        ' together with the unassigned rep.
        Dim REPNONAME(4) As String
        Dim REPNO(4) As String
        Dim CRQTY_ARRAY(4) As String
        ' Row 1 of MSHFlexGrid2 is the single print-preview choice; if it is ticked, the labels go
        ' to PrintDialog at the end instead of the external program.
        If SK_FrmCusparty.MSHFlexGrid2.get_TextMatrix(1, 1) = 1 Then
            PrintPreview = True
        End If
        ' OP = 1 switches to opening-stock mode, which replaces the document query with a
        ' product-master query and sets l1 to "0".
        If SK_FrmCusparty.Check1.Checked Then
            OP = 1
        Else
            OP = 0
        End If
        If SK_FrmCusparty.MSHFlexGrid3.get_TextMatrix(1, 1) = 1 Then '-- batch wise
            PR_BATCH_GRP = True
        End If
        ' Only row 1 (PURCHASE) is checked. Any other state, including ticking only TRANSFERIN or
        ' nothing, selects transfer-in. ORDER BY VAL(sno) sorts the text sno numerically, so "10"
        ' follows "9".
        If SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(1, 1) = 1 Then '--if grid1 check box is checked
            A = "SELECT sno,sdate,invno,invdate,party.pname from purchase left join party on purchase.pcode=party.pcode WHERE invdate between #" & B & "# and #" & C & "# ORDER BY VAL(sno)"
            l1 = "1"
        Else   '-- IF GRID1 CHECK BOX UN-CHECKED
            A = "SELECT sno,sdate,invno,invdate,party.pname from transferin left join party on transferin.pcode=party.pcode WHERE invdate between #" & B & "# and #" & C & "# ORDER BY VAL(sno)"
            l1 = "2"
        End If
        ' MSHFlexGrid4 rows 1 to 3 map, in order, to rack selection (K3), manual quantity (m1) and
        ' repeat product selection (n1).
        If SK_FrmCusparty.MSHFlexGrid4.get_TextMatrix(1, 1) = 1 Then
            K3 = 1
        End If
        If SK_FrmCusparty.MSHFlexGrid4.get_TextMatrix(2, 1) = 1 Then
            m1 = 1
        End If
        If SK_FrmCusparty.MSHFlexGrid4.get_TextMatrix(3, 1) = 1 Then
            n1 = 1
        End If
        ' The rack filter needs its own dialog, so the options form is closed and reloaded with
        ' the distinct racks from product.
        If K3 = 1 Then
            SK_FrmCusparty.Close()
            Call Sk_LoadCusparty("select distinct rack from product order by rack", 0, "SELECT RACK", "4000", "1", 1, tempc1, 0, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, "Select The Range", "")
            ' If the rack list came back empty, the whole print is abandoned, not just the filter.
            If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then Exit Sub
            ' Ticked racks become a quoted SQL list with embedded quotes doubled; racks A1 and B'2
            ' give 'A1','B''2'.
            For k1 = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
                If SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k1, 1) = 1 Then
                    If CHK_RACK = "" Then
                        CHK_RACK = "'" & Replace(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k1, 2), "'", "''") & "'"
                    Else
                        CHK_RACK = CHK_RACK & ",'" & Replace(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k1, 2), "'", "''") & "'"
                    End If
                End If
            Next
            ' G starts with "and" when it will follow an existing WHERE in the document-line
            ' queries, and with "where" when it is appended to the product-master query, which has
            ' no WHERE of its own.
            If CHK_RACK <> "" Then
                If OP = 0 Then
                    G = " and product.rack in (" & CHK_RACK & ") "
                Else
                    G = " where product.rack in (" & CHK_RACK & ") "
                End If
            End If
        End If
' A manual-quantity run with repeat ticked jumps back here after printing, so the product list is
' offered again for another batch of labels.
nex:
        ' The form is closed before each reload so Sk_LoadCusparty starts it fresh.
        SK_FrmCusparty.Close()
        ' In opening-stock mode the list comes from the product master, not from documents.
        If OP = 1 Then
            If PR_BATCH_GRP Then
                If m1 = 1 Then
                    ' The LEFT JOIN to stock gives one row per product batch, and products with no
                    ' stock still appear with a null batch. The literal 0 AS QTY gives an extra
                    ' column for typed quantities, and Str pads positive numbers with a leading
                    ' space, so pack 10 by 1 shows " 10 X  1".
                    A = "SELECT Product.pno1, Product.pname, stock.batchno as Batch,0 as QTY, Product.groupname, Product.mfg, Str(product.pack1)+' X '+Str(product.pack2) AS Packing,product.rack " & " FROM Product LEFT JOIN stock ON Product.pno1 = stock.pno1 " & G & " ORDER BY Product.pname"
                Else
                    A = "SELECT Product.pno1, Product.pname, stock.batchno as Batch,Product.groupname, Product.mfg, Str(product.pack1)+' X '+Str(product.pack2) AS Packing,product.rack FROM Product LEFT JOIN stock ON Product.pno1 = stock.pno1 " & G & " ORDER BY Product.pname"
                End If
            Else
                If m1 = 1 Then
                    A = "SELECT pno1,pname,0 as Qty ,groupname,mfg,Str(product.pack1)+' X '+Str(product.pack2) AS Packing,product.rack from Product " & G & " order by pname"
                Else
                    A = "SELECT pno1,pname,groupname,mfg,Str(product.pack1)+' X '+Str(product.pack2) AS Packing,product.rack from Product " & G & " order by pname"
                End If
            End If
            ' l1 = "0" makes the column setup below use product columns and keeps the bar code
            ' height from being saved.
            l1 = "0"
        End If
        ' Q holds the column captions, RRR the column widths and RR a per-column flag list; a
        ' batch column and a QTY column are added only when the matching option is on.
        If l1 = "0" Then
            If m1 = 1 Then
                If PR_BATCH_GRP Then
                    Q = "PNO1,PRODUCT NAME,BATCH,QTY,GROUPNAME,MANUFACTURE,PACKING,RACK" : RR = "1,1,1,1,1,1,1"
                    RRR = "800,3000,2000,1000,2000,2000,2000"
                Else
                    Q = "PNO1,PRODUCT NAME,QTY,GROUPNAME,MANUFACTURE,PACKING,RACK" : RR = "1,1,1,1,1,1"
                    RRR = "800,2500,1000,2000,2000,2000"
                End If
            Else
                If PR_BATCH_GRP Then
                    Q = "PNO1,PRODUCT NAME,BATCH,GROUPNAME,MANUFACTURE,PACKING,RACK" : RR = "1,1,1,1,1,1"
                    RRR = "800,3000,2000,2000,2000,2000"
                Else
                    Q = "PNO1,PRODUCT NAME,GROUPNAME,MANUFACTURE,PACKING,RACK" : RR = "1,1,1,1,1"
                    RRR = "800,2500,2000,2000,2000"
                End If
            End If
            ' REPNONAME(0) matches the column later read as the typed quantity: 5 when the batch
            ' column sits before QTY, 4 when it does not.
            If m1 = 1 Then
                If PR_BATCH_GRP Then
                    REPNONAME(0) = "5"
                Else
                    REPNONAME(0) = "4"
                End If
                REPNO(0) = "NB"
                CRQTY_ARRAY(0) = "OI"
                Call Sk_LoadCusparty(A, 0, Q, RRR, RR, 1, tempc1, 1, "Enter Product Qty To Print", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", REPNONAME, rep, REPNO, CRQTY_ARRAY, "Select The Range", "")
            Else
                Call Sk_LoadCusparty(A, 0, Q, RRR, RR, 1, tempc1, 1, "Enter Product Qty To Print", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, "Select The Range", "")
            End If
        Else
            ' For purchase or transfer-in, the dialog lists documents in the date range, and its
            ' text box is used for the bar code label height.
            Q = "SNO,SDATE,INVNO,INVDATE,COMPANY"
            RR = "1,1,1,1,1"
            RRR = "1000,1300,1300,1300,3000"
            ' The height is kept as the parameter2 row BARCODELEVELHEIGHT and is shown in Text1
            ' before the dialog opens.
            tempr1.Open("select * from parameter2 where FieldName1='BARCODELEVELHEIGHT'", tempc1, CursorTypeEnum.adOpenStatic)
            Litre = 0
            If tempr1.RecordCount > 0 Then
                Litre = Val(tempr1.Fields("FieldValue1").Value)
                SK_FrmCusparty.Text1.Text = Litre
            Else
                ' A missing setting is created with 0, so the UPDATE below always has a row to
                ' change.
                tempc1.Execute("INSERT INTO parameter2(FieldName1,FieldValue1)values('BARCODELEVELHEIGHT',0)")
                SK_FrmCusparty.Text1.Text = 0
            End If
            Call Sk_LoadCusparty(A, 0, Q, RRR, RR, 2, tempc1, 1, "BAR CODE LEVEL HEIGHT [1 inch=1000]", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, "Select The Range", "")
        End If
        ' The height is saved only when the trimmed text differs from the stored value and a
        ' document source is in use; with 1200 stored and " 1500 " typed, the row becomes 1500.
        If Not Litre = Val(LTrim(RTrim(SK_FrmCusparty.Text1.Text))) And l1 <> "0" Then
            tempc1.Execute("update parameter2 set FieldValue1 = " & Val(LTrim(RTrim(SK_FrmCusparty.Text1.Text))) & " where FieldName1='BARCODELEVELHEIGHT'")
            Litre = Val(LTrim(RTrim(SK_FrmCusparty.Text1.Text)))
        End If
        ' Closing the dialog with an empty list ends the method here.
        If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then Exit Sub
        Dim repr1 As New Recordset
        MANUAL_QTY = 0 : qty1 = "" : qty2 = ""
        ' temp1 stages the typed quantities: dlong holds the product number, dstring the batch and
        ' dlong1 the count. It is emptied first so an earlier run's counts cannot join into this
        ' one.
        If m1 = 1 Then
            tempc1.Execute("DELETE FROM temp1")
            repr1.Open("select * from temp1", tempc1, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
        End If
        qty = ""
        qty1 = ""
        qty2 = ""
        arenos1 = ""
        arenos = ""
        ' Opening-stock mode collects product numbers from column 2 of the ticked rows into
        ' arenos; rows 101 and 205 give "101,205", used unquoted in IN clauses.
        If OP = 1 Then
            For k1 = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
                If SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k1, 1) = 1 Then
                    If arenos = "" Then
                        arenos = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k1, 2)
                    Else
                        arenos = arenos & "," & SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k1, 2)
                    End If
                    ' With batch grouping, column 4 holds the batch, which is quoted and escaped
                    ' like the rack list.
                    If PR_BATCH_GRP Then
                        If qty = "" Then
                            qty = "'" & Replace(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k1, 4), "'", "''") & "'"
                        Else
                            qty = qty & ",'" & Replace(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k1, 4), "'", "''") & "'"
                        End If
                    End If
                    ' BATCH_GRP records that at least one row was ticked; if none was, the loop
                    ' below takes every row instead.
                    BATCH_GRP = 1
                    If m1 = 1 Then
                        If PR_BATCH_GRP Then
                            ' With batches, the typed count is in column 5. Only rows with a count
                            ' above zero add their product to qty1, their batch to qty2 and a row
                            ' to temp1; a count of 0 means no labels for that batch.
                            If Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k1, 5)) > 0 Then
                                MANUAL_QTY = 1
                                If qty1 = "" Then
                                    qty1 = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k1, 2)
                                Else
                                    qty1 = qty1 & "," & SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k1, 2)
                                End If
                                If qty2 = "" Then
                                    qty2 = "'" & Replace(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k1, 4), "'", "''") & "'"
                                Else
                                    qty2 = qty2 & ",'" & Replace(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k1, 4), "'", "''") & "'"
                                End If
                                repr1.AddNew()
                                repr1.Fields("dlong").Value = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k1, 2)
                                repr1.Fields("dstring").Value = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k1, 4)
                                repr1.Fields("dlong1").Value = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k1, 5)
                                repr1.Update()
                            End If
                        Else
                            ' Without batches, the typed count sits in column 4, and temp1 gets
                            ' only the product number and count.
                            If Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k1, 4)) > 0 Then
                                If qty1 = "" Then
                                    qty1 = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k1, 2)
                                Else
                                    qty1 = qty1 & "," & SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k1, 2)
                                End If
                                MANUAL_QTY = 1
                                repr1.AddNew()
                                repr1.Fields("dlong").Value = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k1, 2)
                                repr1.Fields("dlong1").Value = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k1, 4)
                                repr1.Update()
                            End If
                        End If
                    End If
                End If
            Next
            ' If nothing was ticked, every listed row is treated as selected, applying the same
            ' list and temp1 logic to all of them.
            If BATCH_GRP = 0 Then
                For k1 = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
                    If arenos = "" Then
                        arenos = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k1, 2)
                    Else
                        arenos = arenos & "," & SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k1, 2)
                    End If
                    If PR_BATCH_GRP Then
                        If qty = "" Then
                            qty = "'" & Replace(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k1, 4), "'", "''") & "'"
                        Else
                            qty = qty & ",'" & Replace(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k1, 4), "'", "''") & "'"
                        End If
                    End If
                    If m1 = 1 Then
                        If PR_BATCH_GRP Then
                            If Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k1, 5)) > 0 Then
                                If qty1 = "" Then
                                    qty1 = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k1, 2)
                                Else
                                    qty1 = qty1 & "," & SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k1, 2)
                                End If
                                If qty2 = "" Then
                                    qty2 = "'" & Replace(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k1, 4), "'", "''") & "'"
                                Else
                                    qty2 = qty2 & ",'" & Replace(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k1, 4), "'", "''") & "'"
                                End If
                                repr1.AddNew()
                                repr1.Fields("dlong").Value = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k1, 2)
                                repr1.Fields("dstring").Value = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k1, 4)
                                repr1.Fields("dlong1").Value = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k1, 5)
                                repr1.Update()
                                MANUAL_QTY = 1
                            End If
                        Else
                            If Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k1, 4)) > 0 Then
                                If qty1 = "" Then
                                    qty1 = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k1, 2)
                                Else
                                    qty1 = qty1 & "," & SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k1, 2)
                                End If
                                repr1.AddNew()
                                repr1.Fields("dlong").Value = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k1, 2)
                                repr1.Fields("dlong1").Value = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k1, 4)
                                repr1.Update()
                                MANUAL_QTY = 1
                            End If
                        End If
                    End If
                Next
            End If
            ' In manual-quantity mode, at least one positive count is required; otherwise there
            ' would be nothing to print, so the form is closed and the method ends.
            If m1 = 1 Then
                If MANUAL_QTY = 0 Then
                    MsgBox("Manual Qty not Found !!! Please Enter Manual Qty")
                    SK_FrmCusparty.Close()
                    Exit Sub
                End If
            End If
            ' A non-empty text box gives a fixed copy count per stock row. A blank box sets CAP_Q,
            ' which later makes each row look up its opening stock quantity.
            If SK_FrmCusparty.Text1.Text <> "" Then
                CAP = Val(SK_FrmCusparty.Text1.Text)
            Else
                CAP = 0
                CAP_Q = True
            End If
        Else
            ' In document mode only one sno is kept: if several rows are ticked, the last one
            ' wins.
            For k1 = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
                If SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k1, 1) = 1 Then
                    arenos = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k1, 2)
                End If
            Next
            If arenos = "" Then
                MsgBox("No Record Found ! Please Check The Report ", MsgBoxStyle.Information)
                SK_FrmCusparty.Close()
                Exit Sub
            End If
        End If

' A manual-quantity run without repeat jumps back here after printing, offering the product lines
' of the same document again.
UPPRINT2:
        STOCKBARCODE_STR = ""
        STOCKBARCODE_RACK = ""
        SRACK = ""
        ' The batch column is added to the caption, flag and width lists only in batch mode, so
        ' the product dialog matches the query's columns.
        If PR_BATCH_GRP Then
            STOCKBARCODE_STR = "BATCH NO,"
            STOCKBARCODE_RACK = "1,"
            SRACK = "2000,"
        End If
        If OP = 0 Then
            ' BATCH_GRP is reset so the tick check below reflects this dialog, not the earlier
            ' document selection.
            BATCH_GRP = 0
            If m1 = 1 Then
                If l1 = "1" Then
                    If PR_BATCH_GRP Then
                        ' With batches, each purchase detail line of the chosen document becomes a
                        ' row, so one product can appear once per batch; the rack filter G follows
                        ' the sno condition.
                        A = "SELECT product.pno1,pname,batchno,0 as qty,groupname,mfg,Str(product.pack1)+' X '+Str(product.pack2) AS Packing,rack from purchasedetail LEFT JOIN Product ON purchasedetail.pno1 =product.pno1  where sno='" & arenos & "' " & G & " order by pname"
                    Else
                        ' Without batches, the IN subquery yields one row per product however many
                        ' lines the document has; G is applied inside the subquery.
                        A = "SELECT pno1,pname,0 as qty,groupname,mfg,Str(product.pack1)+' X '+Str(product.pack2) AS Packing,rack from Product where pno1 in (select pno1 from purchasedetail where sno='" & arenos & "' " & G & ") order by pname"
                    End If
                Else
                    If PR_BATCH_GRP Then
                        A = "SELECT product.pno1,pname,batchno,0 as qty,groupname,mfg,Str(product.pack1)+' X '+Str(product.pack2) AS Packing,rack from transferindetail LEFT JOIN Product ON transferindetail.pno1 =product.pno1  where sno='" & arenos & "' " & G & " order by pname"
                    Else
                        A = "SELECT pno1,pname,0 as qty,groupname,mfg,Str(product.pack1)+' X '+Str(product.pack2) AS Packing,rack from Product where pno1 in (select pno1 from transferindetail where sno='" & arenos & "' " & G & ") order by pname"
                    End If
                End If
            Else
                If l1 = "1" Then
                    If PR_BATCH_GRP Then
                        A = "SELECT product.pno1,pname,batchno,groupname,mfg,Str(product.pack1)+' X '+Str(product.pack2) AS Packing,rack from purchasedetail LEFT JOIN Product ON purchasedetail.pno1 =product.pno1  where sno='" & arenos & "' " & G & " order by pname"
                    Else
                        A = "SELECT pno1,pname,groupname,mfg,Str(product.pack1)+' X '+Str(product.pack2) AS Packing,rack from Product where pno1 in (select pno1 from purchasedetail where sno='" & arenos & "' " & G & ") order by pname"
                    End If
                Else
                    If PR_BATCH_GRP Then
                        A = "SELECT product.pno1,pname,batchno,groupname,mfg,Str(product.pack1)+' X '+Str(product.pack2) AS Packing,rack from transferindetail LEFT JOIN Product ON transferindetail.pno1 =product.pno1  where sno='" & arenos & "' " & G & " order by pname"
                    Else
                        A = "SELECT pno1,pname,groupname,mfg,Str(product.pack1)+' X '+Str(product.pack2) AS Packing,rack from Product where pno1 in (select pno1 from transferindetail where sno='" & arenos & "' " & G & ") order by pname"
                    End If
                End If
            End If
            If m1 = 1 Then
                ' The widths string contains a space after the second comma; the batch width is
                ' inserted there when batch mode is on.
                Q = "PNO1,PRODUCT NAME," & STOCKBARCODE_STR & " QTY,GROUPNAME,MANUFACTURE,PACKING,RACK" : RR = "1,1,1," & STOCKBARCODE_RACK & "1,1,1" : RRR = "800,2500, " & SRACK & "1000,2000,2000,2000,2000"
            Else
                Q = "PNO1,PRODUCT NAME," & STOCKBARCODE_STR & "GROUPNAME,MANUFACTURE,PACKING,RACK" : RR = "1,1,1," & STOCKBARCODE_RACK & "1,1" : RRR = "800,2500, " & SRACK & "2000,2000,2000,2000"
            End If
            ' The document list form is closed before it is reloaded with the product lines.
            SK_FrmCusparty.Close()
            If m1 = 1 Then
                If PR_BATCH_GRP Then
                    REPNONAME(0) = "5"
                Else
                    REPNONAME(0) = "4"
                End If
                REPNO(0) = "NB"
                CRQTY_ARRAY(0) = "OI"
                Call Sk_LoadCusparty(A, 0, Q, RRR, RR, 1, tempc1, 1, "Enter Product Qty To Print", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", REPNONAME, rep, REPNO, CRQTY_ARRAY, "Select The Range", "")
            Else
                Call Sk_LoadCusparty(A, 0, Q, RRR, RR, 1, tempc1, 1, "Enter Product Qty To Print", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, "Select The Range", "")
            End If
            ' Leaving the product dialog with no rows stops the print without touching temp333.
            If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then Exit Sub
            qty = ""
            qty1 = ""
            qty2 = ""
            arenos1 = ""
            ' Same gathering as opening-stock mode, except that the product numbers go into
            ' arenos1 because arenos still holds the document sno. qty collects column 4 on every
            ' row but is read later only in batch mode.
            For k1 = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
                If SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k1, 1) = 1 Then
                    If arenos1 = "" Then
                        arenos1 = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k1, 2)
                    Else
                        arenos1 = arenos1 & "," & SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k1, 2)
                    End If
                    If qty = "" Then
                        qty = "'" & Replace(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k1, 4), "'", "''") & "'"
                    Else
                        qty = qty & ",'" & Replace(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k1, 4), "'", "''") & "'"
                    End If
                    BATCH_GRP = 1
                    If m1 = 1 Then
                        If PR_BATCH_GRP Then
                            If Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k1, 5)) > 0 Then
                                If qty1 = "" Then
                                    qty1 = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k1, 2)
                                Else
                                    qty1 = qty1 & "," & SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k1, 2)
                                End If
                                If qty2 = "" Then
                                    qty2 = "'" & Replace(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k1, 4), "'", "''") & "'"
                                Else
                                    qty2 = qty2 & ",'" & Replace(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k1, 4), "'", "''") & "'"
                                End If
                                repr1.AddNew()
                                repr1.Fields("dlong").Value = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k1, 2)
                                repr1.Fields("dstring").Value = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k1, 4)
                                repr1.Fields("dlong1").Value = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k1, 5)
                                repr1.Update()
                                MANUAL_QTY = 1
                            End If
                        Else
                            If Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k1, 4)) > 0 Then
                                If qty1 = "" Then
                                    qty1 = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k1, 2)
                                Else
                                    qty1 = qty1 & "," & SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k1, 2)
                                End If
                                MANUAL_QTY = 1
                                repr1.AddNew()
                                repr1.Fields("dlong").Value = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k1, 2)
                                repr1.Fields("dlong1").Value = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k1, 4)
                                repr1.Update()
                            End If
                        End If
                    End If
                End If
            Next
            ' With no ticked row, every product line of the document is used.
            If BATCH_GRP = 0 Then
                For k1 = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
                    If arenos1 = "" Then
                        arenos1 = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k1, 2)
                    Else
                        arenos1 = arenos1 & "," & SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k1, 2)
                    End If
                    If qty = "" Then
                        qty = "'" & Replace(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k1, 4), "'", "''") & "'"
                    Else
                        qty = qty & ",'" & Replace(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k1, 4), "'", "''") & "'"
                    End If
                    If m1 = 1 Then
                        If PR_BATCH_GRP Then
                            If Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k1, 5)) > 0 Then
                                If qty1 = "" Then
                                    qty1 = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k1, 2)
                                Else
                                    qty1 = qty1 & "," & SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k1, 2)
                                End If
                                If qty2 = "" Then
                                    qty2 = "'" & Replace(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k1, 4), "'", "''") & "'"
                                Else
                                    qty2 = qty2 & ",'" & Replace(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k1, 4), "'", "''") & "'"
                                End If
                                repr1.AddNew()
                                repr1.Fields("dlong").Value = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k1, 2)
                                repr1.Fields("dstring").Value = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k1, 4)
                                repr1.Fields("dlong1").Value = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k1, 5)
                                repr1.Update()
                                MANUAL_QTY = 1
                            End If
                        Else
                            If Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k1, 4)) > 0 Then
                                If qty1 = "" Then
                                    qty1 = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k1, 2)
                                Else
                                    qty1 = qty1 & "," & SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k1, 2)
                                End If
                                repr1.AddNew()
                                repr1.Fields("dlong").Value = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k1, 2)
                                repr1.Fields("dlong1").Value = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k1, 4)
                                repr1.Update()
                                MANUAL_QTY = 1
                            End If
                        End If
                    End If
                Next
            End If
            If m1 = 1 Then
                If MANUAL_QTY = 0 Then
                    MsgBox("Manual Qty not Found !!! Please Enter Manual Qty")
                    SK_FrmCusparty.Close()
                    Exit Sub
                End If
            End If
            ' Here the sense of CAP_Q is reversed: it is set when a count was typed, so a typed
            ' count overrides billed plus free quantity for every line.
            If SK_FrmCusparty.Text1.Text <> "" Then
                CAP = Val(SK_FrmCusparty.Text1.Text)
                CAP_Q = True
            Else
                CAP = 0
                CAP_Q = False
            End If
            ' The form is closed before the final queries, since every dialog value they need has
            ' been copied into variables.
            SK_FrmCusparty.Close()
        End If
        H = ""
        ' Purchase source: the final query pulls the chosen lines with their rates, pack sizes and
        ' stock dates for the document held in arenos.
        If l1 = "1" Then
            If m1 = 1 Then
                If PR_BATCH_GRP Then
                    ' In manual-quantity mode, qty1 lists only products given a positive count; if
                    ' it is empty, the method leaves here.
                    If qty1 = "" Then Exit Sub
                    If PR_BATCH_GRP Then
                        H = " and purchasedetail.batchno in (" & qty2 & ") "
                    End If
                    ' The LEFT JOIN to temp1 on both batch and product brings in each line's typed
                    ' count as dlong1; the qty2 filter limits the rows to the batches that were
                    ' given a count.
                    A = "SELECT temp1.dlong1, purchasedetail.qtybilled,purchasedetail.qtyfree,purchasedetail.salerate, purchasedetail.mrp, product.pno, product.pno1, product.pname,product.groupname, product.mfg," & _
                      "purchasedetail.instrate, purchasedetail.purchaserate, purchasedetail.traderate, purchasedetail.netrate, purchasedetail.batchno," & _
                      "product.pack1, product.pack2,stock.mfgdate, stock.expdate FROM (((purchase LEFT JOIN purchasedetail ON purchase.sno = purchasedetail.sno) LEFT JOIN product ON purchasedetail.pno1 = product.pno1) LEFT JOIN stock ON (purchasedetail.pno1 = stock.pno1) AND (purchasedetail.batchno = stock.batchno))" & _
                      " LEFT JOIN temp1 ON (stock.batchno = temp1.dstring) AND (stock.pno1 = temp1.dlong) WHERE purchase.sno='" & arenos & "' and purchasedetail.pno1 in (" & qty1 & ") " & H & " order by product.pname"
                Else
                    If qty1 = "" Then Exit Sub
                    ' Without batches, temp1 is matched on product number only, so every line of a
                    ' product takes that product's typed count.
                    A = "SELECT temp1.dlong1, purchasedetail.qtybilled,purchasedetail.qtyfree,purchasedetail.salerate, purchasedetail.mrp, product.pno, product.pno1, product.pname,product.groupname, product.mfg," & _
                      "purchasedetail.instrate, purchasedetail.purchaserate, purchasedetail.traderate, purchasedetail.netrate, purchasedetail.batchno," & _
                      "product.pack1, product.pack2,stock.mfgdate, stock.expdate FROM (((purchase LEFT JOIN purchasedetail ON purchase.sno = purchasedetail.sno) LEFT JOIN product ON purchasedetail.pno1 = product.pno1) LEFT JOIN stock ON (purchasedetail.pno1 = stock.pno1) AND (purchasedetail.batchno = stock.batchno))" & _
                      " LEFT JOIN temp1 ON stock.pno1 = temp1.dlong WHERE purchase.sno='" & arenos & "' and purchasedetail.pno1 in (" & qty1 & ") order by product.pname"
                End If
            Else
                ' Without manual quantities, every chosen product is printed, and in batch mode
                ' only the chosen batches.
                If PR_BATCH_GRP Then
                    H = " and purchasedetail.batchno in (" & qty & ") "
                End If
                If arenos1 = "" Then Exit Sub
                A = "SELECT purchasedetail.qtybilled,purchasedetail.qtyfree,purchasedetail.salerate, purchasedetail.mrp, product.pno, product.pno1, product.pname,product.groupname, product.mfg," & _
                    "purchasedetail.instrate, purchasedetail.purchaserate, purchasedetail.traderate, purchasedetail.netrate, purchasedetail.batchno," & _
                    "product.pack1, product.pack2,stock.mfgdate, stock.expdate FROM ((purchase LEFT JOIN purchasedetail ON purchase.sno = purchasedetail.sno) LEFT JOIN product ON purchasedetail.pno1 = product.pno1) LEFT JOIN stock ON (purchasedetail.batchno = stock.batchno) AND (purchasedetail.pno1 = stock.pno1) " & " WHERE purchase.sno='" & arenos & "' and purchasedetail.pno1 in (" & arenos1 & ") " & H & " order by product.pname"
            End If
        ElseIf l1 = "2" Then
            If m1 = 1 Then
                If PR_BATCH_GRP Then
                    If arenos1 = "" Then Exit Sub
                    If PR_BATCH_GRP Then
                        H = " and transferindetail.batchno in (" & qty2 & ") "
                    End If
                    A = "SELECT temp1.dlong1, transferindetail.qtybilled,transferindetail.qtyfree,transferindetail.salerate, transferindetail.mrp, product.pno, product.pno1, product.pname,product.groupname, product.mfg," & _
                          "transferindetail.instrate, transferindetail.purchaserate, transferindetail.traderate, transferindetail.netrate, transferindetail.batchno," & _
                          "product.pack1, product.pack2,stock.mfgdate, stock.expdate FROM (((transferin LEFT JOIN transferindetail ON transferin.sno = transferindetail.sno) LEFT JOIN product ON transferindetail.pno1 = product.pno1) LEFT JOIN stock ON (transferindetail.pno1 = stock.pno1) AND (transferindetail.batchno = stock.batchno))" & _
                          " LEFT JOIN temp1 ON (stock.batchno = temp1.dstring) AND (stock.pno1 = temp1.dlong) WHERE transferin.sno='" & arenos & "' and transferindetail.pno1 in (" & arenos1 & ") " & H & " order by product.pname"
                Else
                    If arenos1 = "" Then Exit Sub
                    A = "SELECT temp1.dlong1, transferindetail.qtybilled,transferindetail.qtyfree,transferindetail.salerate, transferindetail.mrp, product.pno, product.pno1, product.pname,product.groupname, product.mfg," & _
                    "transferindetail.instrate, transferindetail.purchaserate, transferindetail.traderate, transferindetail.netrate, transferindetail.batchno," & _
                    "product.pack1, product.pack2,stock.mfgdate, stock.expdate FROM (((transferin LEFT JOIN transferindetail ON transferin.sno = transferindetail.sno) LEFT JOIN product ON transferindetail.pno1 = product.pno1) LEFT JOIN stock ON (transferindetail.pno1 = stock.pno1) AND (transferindetail.batchno = stock.batchno))" & _
                    " LEFT JOIN temp1 ON stock.pno1 = temp1.dlong WHERE transferin.sno='" & arenos & "' and transferindetail.pno1 in (" & arenos1 & ") order by product.pname"
                End If
            Else
                If arenos1 = "" Then Exit Sub
                If PR_BATCH_GRP Then
                    H = " and transferindetail.batchno in (" & qty & ") "
                End If
                A = "SELECT transferindetail.qtybilled,transferindetail.qtyfree,transferindetail.salerate, transferindetail.mrp, product.pno, product.pno1, product.pname,product.groupname, product.mfg," & _
                    "transferindetail.instrate, transferindetail.purchaserate, transferindetail.traderate, transferindetail.netrate, transferindetail.batchno," & _
                    "product.pack1, product.pack2,stock.mfgdate, stock.expdate FROM ((transferin LEFT JOIN transferindetail ON transferin.sno = transferindetail.sno) LEFT JOIN product ON transferindetail.pno1 = product.pno1) LEFT JOIN stock ON (transferindetail.batchno = stock.batchno) AND (transferindetail.pno1 = stock.pno1) WHERE transferin.sno='" & arenos & "' and transferindetail.pno1 in (" & arenos1 & ") " & H & " order by product.pname"
            End If
        End If
        ' temp333 is emptied and reopened with a pessimistic lock. Each AddNew below writes one
        ' label, so a product needing three copies gets three identical rows.
        Dim RSADOLK As New Recordset
        RSADOLK.Open("delete * from temp333", tempc1, CursorTypeEnum.adOpenStatic)
        RSADOLK = New Recordset
        RSADOLK.Open("select * from temp333", tempc1, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
        Dim RSADOLK1 As Recordset
        RSADOLK1 = Nothing
        RSADOLK1 = New ADODB.Recordset
        ' RSADOLK1 holds the final document-line query; in opening-stock mode it is reopened or
        ' bypassed below.
        RSADOLK1.Open(A, tempc1, CursorTypeEnum.adOpenStatic)
        Dim PR_RPR As New Recordset

        ' In opening-stock mode, labels come from stock rows of the chosen products, optionally
        ' limited to the chosen batches, ordered by entdate.
        If PR_BATCH_GRP Then
            MY_STR = "SELECT stock.*, product.pno, product.groupname, product.pack1, product.pack2, product.pname, product.mfg,product.Weight, product.Rack  FROM product LEFT JOIN stock ON product.pno1 = stock.pno1 " & "where stock.batchno in (" & qty & ") and stock.pno1 in (" & arenos & ") order by entdate"
        Else
            MY_STR = "SELECT stock.*, product.pno, product.groupname, product.pack1, product.pack2, product.pname, product.mfg,product.Weight, product.Rack  FROM product LEFT JOIN stock ON product.pno1 = stock.pno1 " & "where stock.pno1 in (" & arenos & ") order by entdate"
        End If
        ' Opening stock with typed quantities: joining temp1 gives each stock row its count in
        ' dlong1, and qty1 and qty2 limit the rows to products and batches given a count.
        If OP = 1 And m1 = 1 Then
            If PR_BATCH_GRP Then
                MY_STR = "SELECT stock.*, product.pno, product.groupname, product.pack1, product.pack2, product.pname, product.mfg,product.Weight, product.Rack  ,temp1.dlong1 FROM (product LEFT JOIN stock ON product.pno1 = stock.pno1) " & "LEFT JOIN temp1 ON (stock.batchno = temp1.dstring) AND (stock.pno1 = temp1.dlong) " & "where stock.batchno in (" & qty2 & ") and stock.pno1 in (" & qty1 & ") order by entdate"
            Else
                MY_STR = "SELECT stock.*, product.pno, product.groupname, product.pack1, product.pack2, product.pname, product.mfg,product.Weight, product.Rack  ,temp1.dlong1 FROM (product LEFT JOIN stock ON product.pno1 = stock.pno1) LEFT JOIN temp1 ON stock.pno1 = temp1.dlong" & " where stock.pno1 in (" & qty1 & ") order by entdate"
            End If
            ' The recordset is closed first because it is still open with the query from A.
            If RSADOLK1.State = 1 Then RSADOLK1.Close()
            RSADOLK1.Open(MY_STR, tempc1, CursorTypeEnum.adOpenStatic)
            Do While Not RSADOLK1.EOF
                ' The copy count is taken per stock row, so two batches of one product can print
                ' different numbers of labels.
                CAP = RSADOLK1.Fields("dlong1").Value
                ' The loop runs CAP times; CAP 3 gives three rows, and CAP 0 or a null count gives
                ' none.
                For k1 = 1 To CAP
                    RSADOLK.AddNew()
                    RSADOLK.Fields("dinteger").Value = RSADOLK1.Fields("pno1").Value
                    RSADOLK.Fields("pno").Value = RSADOLK1.Fields("pno").Value
                    ' The product number is wrapped in asterisks for the barcode field; pno 1234
                    ' is stored as *1234*.
                    RSADOLK.Fields("barcodepno").Value = "*" & RSADOLK1.Fields("pno").Value & "*"
                    RSADOLK.Fields("TradeRate").Value = RSADOLK1.Fields("traderate").Value
                    RSADOLK.Fields("NetRate").Value = RSADOLK1.Fields("netrate").Value
                    RSADOLK.Fields("PurchaseRate").Value = RSADOLK1.Fields("purchaserate").Value
                    RSADOLK.Fields("ddouble").Value = RSADOLK1.Fields("salerate").Value
                    RSADOLK.Fields("ddouble1").Value = RSADOLK1.Fields("mrp").Value
                    ' Null manufacture or expiry dates are skipped, leaving those temp333 fields
                    ' unset rather than failing the write.
                    If Not IsDBNull(RSADOLK1.Fields("mfgdate").Value) Then
                        RSADOLK.Fields("ddate1").Value = RSADOLK1.Fields("mfgdate").Value
                    End If
                    If Not IsDBNull(RSADOLK1.Fields("expdate").Value) Then
                        RSADOLK.Fields("ddate2").Value = RSADOLK1.Fields("expdate").Value
                    End If
                    RSADOLK.Fields("dstring").Value = RSADOLK1.Fields("pname").Value
                    RSADOLK.Fields("dstring1").Value = RSADOLK1.Fields("groupname").Value
                    RSADOLK.Fields("mfg").Value = RSADOLK1.Fields("mfg").Value
                    ' Packing is rebuilt from the two pack fields, so pack1 10 and pack2 1 give
                    ' "10 X 1".
                    RSADOLK.Fields("packing").Value = RSADOLK1.Fields("pack1").Value & " X " & RSADOLK1.Fields("pack2").Value
                    RSADOLK.Fields("batchno").Value = RSADOLK1.Fields("batchno").Value
                    RSADOLK.Fields("instrate").Value = RSADOLK1.Fields("instrate").Value
                    ' The batch and MRP barcode fields put the batch or MRP before the product
                    ' number, separated by a space; batch B12 and pno 1234 give *B12 1234*.
                    RSADOLK.Fields("Barcodewithbatch").Value = "*" & RSADOLK1.Fields("batchno").Value & " " & RSADOLK1.Fields("pno").Value & "*"
                    RSADOLK.Fields("Barcodewithmrp").Value = "*" & RSADOLK1.Fields("mrp").Value & " " & RSADOLK1.Fields("pno").Value & "*"
                    ' Each label row is written immediately, so a failure on one row does not drop
                    ' the rows already added.
                    RSADOLK.UpdateBatch(AffectEnum.adAffectCurrent)
                Next
                RSADOLK1.MoveNext()
            Loop
        ElseIf OP = 1 Then
            If PR_RPR.State = 1 Then PR_RPR.Close()
            PR_RPR.Open(MY_STR, tempc1, CursorTypeEnum.adOpenStatic)
            Do While Not PR_RPR.EOF
                ' A lookup runs while CAP is 0 or the box was left blank (CAP_Q), so with a blank
                ' box every stock row gets its own opening quantity. A typed nonzero count applies
                ' to all rows.
                If CAP = 0 Or CAP_Q Then
                    If PR_BATCH_GRP Then
                        ' The opening quantity is quantity plus quantityfree summed for the
                        ' product, and for its batch in batch mode; the batch is quote-escaped and
                        ' concatenated with "" so a null batch does not fail the Replace.
                        A = "SELECT SUM (prodstockopening.quantity+ prodstockopening.quantityfree) AS qtybilled, prodstockopening.pno1 From prodstockopening LEFT JOIN product on prodstockopening.pno1=product.pno1 WHERE prodstockopening.pno1 = " & PR_RPR.Fields("pno1").Value & " and prodstockopening.batchno = '" & Replace(PR_RPR.Fields("batchno").Value & "", "'", "''") & "' GROUP BY prodstockopening.pno1 ORDER BY prodstockopening.pno1"
                    Else
                        A = "SELECT SUM (prodstockopening.quantity+ prodstockopening.quantityfree) AS qtybilled, prodstockopening.pno1 From prodstockopening LEFT JOIN product on prodstockopening.pno1=product.pno1 WHERE prodstockopening.pno1 = " & PR_RPR.Fields("pno1").Value & " GROUP BY prodstockopening.pno1 ORDER BY prodstockopening.pno1"
                    End If
                    REC_SNO = Nothing
                    REC_SNO = New Recordset
                    REC_SNO.Open(A, tempc1, CursorTypeEnum.adOpenStatic)
                    ' A product with no opening stock entry gets CAP 0 and so prints no labels.
                    If REC_SNO.RecordCount > 0 Then
                        CAP = REC_SNO.Fields("qtybilled").Value
                    Else
                        CAP = 0
                    End If
                End If
                For k1 = 1 To CAP
                    RSADOLK.AddNew()
                    RSADOLK.Fields("dinteger").Value = PR_RPR.Fields("pno1").Value
                    RSADOLK.Fields("pno").Value = PR_RPR.Fields("pno").Value
                    RSADOLK.Fields("barcodepno").Value = "*" & PR_RPR.Fields("pno").Value & "*"
                    RSADOLK.Fields("TradeRate").Value = PR_RPR.Fields("traderate").Value
                    RSADOLK.Fields("NetRate").Value = PR_RPR.Fields("netrate").Value
                    RSADOLK.Fields("PurchaseRate").Value = PR_RPR.Fields("purchaserate").Value
                    RSADOLK.Fields("ddouble").Value = PR_RPR.Fields("salerate").Value
                    RSADOLK.Fields("ddouble1").Value = PR_RPR.Fields("mrp").Value
                    ' MRP and batch are held in CR_MRP and CR_BATCH and then used to build the two
                    ' combined barcode strings.
                    CR_MRP = PR_RPR.Fields("mrp").Value
                    If Not IsDBNull(PR_RPR.Fields("mfgdate").Value) Then
                        RSADOLK.Fields("ddate1").Value = PR_RPR.Fields("mfgdate").Value
                    End If
                    If Not IsDBNull(PR_RPR.Fields("expdate").Value) Then
                        RSADOLK.Fields("ddate2").Value = PR_RPR.Fields("expdate").Value
                    End If
                    RSADOLK.Fields("dstring").Value = PR_RPR.Fields("pname").Value
                    RSADOLK.Fields("dstring1").Value = PR_RPR.Fields("groupname").Value
                    RSADOLK.Fields("mfg").Value = PR_RPR.Fields("mfg").Value
                    RSADOLK.Fields("packing").Value = PR_RPR.Fields("pack1").Value & " X " & PR_RPR.Fields("pack2").Value
                    RSADOLK.Fields("batchno").Value = PR_RPR.Fields("batchno").Value
                    CR_BATCH = PR_RPR.Fields("batchno").Value
                    RSADOLK.Fields("instrate").Value = PR_RPR.Fields("instrate").Value
                    RSADOLK.Fields("Barcodewithbatch").Value = "*" & CR_BATCH & " " & PR_RPR.Fields("pno").Value & "*"
                    RSADOLK.Fields("Barcodewithmrp").Value = "*" & CR_MRP & " " & PR_RPR.Fields("pno").Value & "*"
                    RSADOLK.UpdateBatch(AffectEnum.adAffectCurrent)
                Next
                PR_RPR.MoveNext()
            Loop
        Else
            ' Document mode: each purchase or transfer-in line from RSADOLK1 becomes CAP label
            ' rows.
            Do While Not RSADOLK1.EOF
                ' With manual quantities, the count is the typed dlong1 joined from temp1.
                If m1 = 1 Then
                    CAP = RSADOLK1.Fields("dlong1").Value
                Else
                    ' Without a typed count, each line prints billed plus free quantity; 10 billed
                    ' and 2 free give 12 labels.
                    If Not CAP_Q Then
                        CAP = RSADOLK1.Fields("qtybilled").Value + RSADOLK1.Fields("qtyfree").Value
                    End If
                End If
                For k1 = 1 To CAP
                    RSADOLK.AddNew()
                    RSADOLK.Fields("dinteger").Value = RSADOLK1.Fields("pno1").Value
                    RSADOLK.Fields("pno").Value = RSADOLK1.Fields("pno").Value
                    RSADOLK.Fields("barcodepno").Value = "*" & RSADOLK1.Fields("pno").Value & "*"
                    RSADOLK.Fields("TradeRate").Value = RSADOLK1.Fields("traderate").Value
                    RSADOLK.Fields("NetRate").Value = RSADOLK1.Fields("netrate").Value
                    RSADOLK.Fields("PurchaseRate").Value = RSADOLK1.Fields("purchaserate").Value
                    RSADOLK.Fields("ddouble").Value = RSADOLK1.Fields("salerate").Value
                    RSADOLK.Fields("ddouble1").Value = RSADOLK1.Fields("mrp").Value
                    If Not IsDBNull(RSADOLK1.Fields("mfgdate").Value) Then
                        RSADOLK.Fields("ddate1").Value = RSADOLK1.Fields("mfgdate").Value
                    End If
                    If Not IsDBNull(RSADOLK1.Fields("expdate").Value) Then
                        RSADOLK.Fields("ddate2").Value = RSADOLK1.Fields("expdate").Value
                    End If
                    RSADOLK.Fields("dstring").Value = RSADOLK1.Fields("pname").Value
                    RSADOLK.Fields("dstring1").Value = RSADOLK1.Fields("groupname").Value
                    RSADOLK.Fields("mfg").Value = RSADOLK1.Fields("mfg").Value
                    RSADOLK.Fields("packing").Value = RSADOLK1.Fields("pack1").Value & " X " & RSADOLK1.Fields("pack2").Value
                    RSADOLK.Fields("batchno").Value = RSADOLK1.Fields("batchno").Value
                    RSADOLK.Fields("instrate").Value = RSADOLK1.Fields("instrate").Value
                    RSADOLK.Fields("Barcodewithbatch").Value = "*" & RSADOLK1.Fields("batchno").Value & " " & RSADOLK1.Fields("pno").Value & "*"
                    RSADOLK.Fields("Barcodewithmrp").Value = "*" & RSADOLK1.Fields("mrp").Value & " " & RSADOLK1.Fields("pno").Value & "*"
                    RSADOLK.UpdateBatch(AffectEnum.adAffectCurrent)
                Next
                RSADOLK1.MoveNext()
            Loop
        End If
        ' Preview mode hands the filled temp333 to PrintDialog with the barcode option preset,
        ' then returns without running the external program or repeating.
        If PrintPreview Then
            PrintDialog.Frame8.Visible = True
            PrintDialog.Tag = "REPORT"
            PrintDialog.Option14.Tag = "BARCODE"
            PrintDialog.Combo1.Text = "BARCODE"
            PrintDialog.ShowDialog()
            ' An empty BarCodeName after the dialog falls back to the report file
            ' C13_BarCodePrint.rpt.
            If BarCodeName = "" Or Len(BarCodeName) = 0 Then
                BarCodeName = "C13_BarCodePrint.rpt"
            End If
            Exit Sub
        End If
        ' The external print program is expected in the application's startup folder.
        PmswPrintExePath = Application.StartupPath & "\PmsPrtwnNet4v2.exe"
        ' The command starts with BARC_PREVIEW and the report names joined by @, then the printer
        ' settings, operator, connection string and printer name joined by |PMS|.
        PRINTCMD = " BARC_PREVIEW@" & P_RptName & "@" & BarCodeName & "@|PMS|" & PRN_VAL & "|PMS|" & PRN_ORIENT & "|PMS|" & PRN_MARGIN & "|PMS|" & PRN_PAPERSIZE & "|PMS|" & PRN_CPI & "|PMS|" & PRN_LPI & "|PMS|" & PRN_FONT & "|PMS|" & "PMS1" & "|PMS|" & LoginOperator & "|PMS|" & ADOStrcnn & "|PMS||PMS|" & JK_ModTest.jkPrinterSetting.PrinterName
        System.Threading.Thread.Sleep(1000) 'to avoid lapse of dlong barcodename from sqltable
        ' With Wait set to True, Shell blocks until the print program exits, so temp333 is not
        ' cleared or refilled while it is still being read.
        Shell(PmswPrintExePath & PRINTCMD, AppWinStyle.MaximizedFocus, True)
        ' BarCodeName is cleared so the next pass or call starts without a report name.
        BarCodeName = ""
        ' Manual-quantity runs loop back for more labels: to nex with repeat ticked, otherwise to
        ' UPPRINT2. All other runs close the form and end.
        If m1 = 1 Then
            If n1 = 1 Then GoTo nex
        Else
            GoTo PrintotherSide
        End If
        GoTo UPPRINT2

' The normal end point: the selection form is closed once printing is finished.
PrintotherSide:
        SK_FrmCusparty.Close()
    End Sub
End Module
