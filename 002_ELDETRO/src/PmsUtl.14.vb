' Fills a flex grid with the sample quantities allocated to one representative and district for
' the month of a given date, and adds their value and tax to optional total boxes. One ADO
' connection serves a lookup of the representative, a main query over the allocation details, and,
' for rows whose first matching stock row fails the expiry check, a scan of every stock row of the
' product. Each accepted allocation becomes one new grid row. Counts, amount, tax and a gross
' rounded to a whole unit are then added to whatever is already in the caller's text boxes, so
' repeated calls accumulate.
Imports System.Data.OleDb
Imports System.ServiceProcess
Imports System.Management
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports ADODB
Imports System.Data.SqlClient
Imports pmsCommonNet4v2
Imports pmsCommon
Imports PMSBase
Imports PmsClosingNet4v2.Closing
Imports PmsRmAppNet4V2.PmsRmApp
Imports System.Math
Imports System.Web.Script.Serialization
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports Newtonsoft.Json
Imports System.IO.Compression
Partial Module PmsUtl
    Function Sk_ImpSampleDetail_NOV2009(ByRef P_Date As Object, ByRef P_MSR As Object, ByRef P_HQR As Object, ByRef MSLIST As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, Optional ByRef P_NOITEM As Object = Nothing, Optional ByRef P_TXTAMOUNT As Object = Nothing, Optional ByRef P_PRODDIS As Object = Nothing, Optional ByRef P_PRODTAX As Object = Nothing, Optional ByRef P_ROUNDED As Object = Nothing, Optional ByRef P_GROSS As Object = Nothing, Optional ByRef P_Neg As Integer = 0)
        ' With On Error Resume Next, a failing statement is skipped and execution continues.
        ' Examples are a null field compared with "" or a date that will not convert, so a bad row
        ' can leave values from the previous row in place.
        On Error Resume Next
        Dim netamt, netamt1, netamt2 As Double
        Dim i As Long, ProdMrp As Double, ProdTax As Double, ProdTaxAmt As Double, ProdTaxAmt1 As Double, ProdTaxAmtPer As Double
        Dim newbal As Double, balqty As Double, I1 As Integer, LCODE As Integer
        Dim batchno As String = String.Empty, taxper As String = String.Empty, u As String = String.Empty
        Dim prodrrno As String = String.Empty, pcrrno As String = String.Empty, pcode As String = String.Empty
        Dim GET_RATE As Double, rqty As Double, RCNT As Long
        Dim rowno As Integer, BAL As Double
        Dim Issqty As Double, BONUS As Double, Mrp As Double, FRQty As Double, DISCOUNT As Double
        Dim X As Double, c As Double, X1 As Double, Msr As Double, PREV_RATE As Double
        Dim LQTY As Double, PQTY As Double, SQTY As Double, CL, collmsr As Double
        Dim EXP As String = String.Empty, STax As String = String.Empty
        Dim rate As Double, rrdate As Date, DTOT As Double, ICODE As Long, NOITEM As Double, RCK As Integer, CDT2 As Double
        Dim ADDTOT As Double, SUBTOT As Double, GTOT As Double, GTOT1 As Double, TOTAMT1 As Double, ROU As Double, ALLOWDISCOUNT As Integer, SAMEADD As Double
        Dim AUTONO As String, SAMEEXP As String = String.Empty, sameBatch As String = String.Empty
        Dim msg As MsgBoxResult, sqlstring As String = String.Empty
        Dim Rst_Product As ADODB.Recordset, rst_sostock As ADODB.Recordset
        Dim Activecnn As ADODB.Connection
        Dim reccnt As Integer, sqlstring1 As String = String.Empty, STR As String = String.Empty, CurrCnnString As String = String.Empty
        Dim SQL As String = String.Empty, sqlstr As String = String.Empty, sqlqty As String = String.Empty, RcpType As String = String.Empty
        Dim Frm_Multicolselection As SK_FrmMulticolSelection = My.Forms.SK_FrmMulticolSelection

        ' Row 1, column 0 holds the first product name, so a non-empty cell means earlier lines
        ' exist. Answering No leaves the grid untouched and skips all database work.
        If MSLIST.Rows > 1 And MSLIST.TextMatrix(1, 0) <> "" Then
            msg = MsgBox("Item Exists !!! Continue ???" & Chr(13) & "Are You Sure ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2)
            If msg = MsgBoxResult.No Then Exit Function
        End If
        Rst_Product = New ADODB.Recordset
        rst_sostock = New ADODB.Recordset
        Activecnn = New ADODB.Connection
        Activecnn.Open(ADOStrcnn, "", "", -1)
        ' P_MSR is matched against the Pcode column of the Msr table, and the msrno found becomes
        ' the Msr filter for the allocation query. When P_MSR is zero or not numeric, Msr stays 0.
        If Val(P_MSR) > 0 Then
            SQL = "Select * From Msr Where Pcode = (" & Val(P_MSR) & ")"
            Rst_Product.Open(SQL, Activecnn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
            If Rst_Product.Fields("Msr").Value <> "" Then
                Msr = Rst_Product.Fields("msrno").Value
            Else : Msr = 0
            End If
            If Not Rst_Product Is Nothing Then
                Call Rst_Product.Close()
            End If
        Else
            Msr = 0
        End If

        ' Each of these five correlated subqueries picks, per product, a value from the first
        ' stock row whose quantity covers the allocated quantity. They use the Jet/Access First()
        ' aggregate, so batch, MRP, rate, expiry and stock quantity come from the same qualifying
        ' row only as far as First() returns them consistently.
        sqlstring = "Select First(Stock.Batchno) From Stock Where Stock.Pno1 = Product.Pno1 And Stock.Quantity >= Sampleallocationdetail.Quantity"
        sqlstring1 = "Select First(Stock.Mrp) From Stock Where Stock.Pno1 = Product.Pno1 And Stock.Quantity >= Sampleallocationdetail.Quantity"
        STR = "Select First(Stock.salerate) From Stock Where Stock.Pno1 = Product.Pno1 And Stock.Quantity >= Sampleallocationdetail.Quantity"
        sqlstr = "Select First(Stock.Expdate) From Stock Where Stock.Pno1 = Product.Pno1 And Stock.Quantity >= Sampleallocationdetail.Quantity"
        sqlqty = "Select First(Stock.Quantity) From Stock Where Stock.Pno1 = Product.Pno1 And Stock.Quantity >= Sampleallocationdetail.Quantity"
        ' The month filter compares both sides as 'MMM YY' text, so any date within the month of
        ' P_Date matches. P_HQR filters on the district and Msr on the representative.
        sqlstring = "SELECT product.pname ,Product.Pno1 As Pno1, Ltrim(Rtrim(Str(product.pack1))) + ' X ' + Ltrim(Rtrim(Str(product.pack2))) As Packing,(" & sqlstring & ") As Batchno,(" & sqlstring1 & ") As Mrp, Sampleallocationdetail.Quantity As Qty, (" & STR & ") As rate, (" & sqlstr & ") As Expdate,(" & sqlqty & ") As Sqty,Product.SaleTax As STax  FROM Sampleallocation INNER JOIN (Sampleallocationdetail INNER JOIN product ON Sampleallocationdetail.Pno1 = product.pno1) ON Sampleallocation.Sno = Sampleallocationdetail.Sno Where Format(Sampleallocationdetail.Formonth,'MMM YY') = '" & VB.Format(P_Date, "MMM YY") & "' And Sampleallocation.district = (" & Val(P_HQR) & ") And Sampleallocation.Msr = (" & Val(Msr) & ")"
        reccnt = 0 : RCNT = 0
        Rst_Product.Open(sqlstring, Activecnn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        RCK = Rst_Product.RecordCount
        If RCK > 0 Then
            ' Per-row state (reccnt, batchno, ICODE, Sqty, EXP) is reset at the top of each pass.
            ' A rejection of the previous row therefore does not carry over.
            Do While Rst_Product.EOF = False
                RcpType = ""
                reccnt = 0
                sameBatch = "Y"
                batchno = " "
                ICODE = 0
                If (Rst_Product.Fields("Pno1").Value).ToString <> "" Then ICODE = Rst_Product.Fields("Pno1").Value
                Sqty = 0
                If (Rst_Product.Fields("SQty").Value).ToString <> "" Then Sqty = Rst_Product.Fields("SQty").Value
                If (Rst_Product.Fields("Qty").Value).ToString <> "" Then Issqty = Rst_Product.Fields("Qty").Value Else Issqty = 0
                EXP = ""
                If Rst_Product.Fields("Expdate").Value <> "" Then
                    EXP = VB.Format(CDate(Rst_Product.Fields("Expdate").Value), "dd/MM/yyyy")
                Else
                    ' With no stock expiry, EXP becomes P_Date itself. The later test that the
                    ' expiry is after P_Date then fails, so such rows always go through the full
                    ' stock scan.
                    EXP = (P_Date)
                End If
                GET_RATE = 0
                If (Rst_Product.Fields("rate").Value).ToString <> "" Then
                    ' The rate is passed through a two-decimal format string and converted back to
                    ' a Double. For example, 12.345 is stored as 12.35 (or 12.34, depending on the
                    ' formatter's rounding).
                    GET_RATE = Format(Rst_Product.Fields("rate").Value, "########0.00")
                Else
                    GET_RATE = "0.00"
                End If
                If Not IsDBNull(Rst_Product.Fields("Stax").Value) Then
                    If Rst_Product.Fields("Stax").Value <> "" Then
                        STax = Rst_Product.Fields("Stax").Value
                    Else
                        STax = ""
                    End If
                Else : STax = ""
                End If

                ' And binds tighter than Or, so the row is accepted directly if the expiry is
                ' after P_Date and either the stock quantity exceeds the issued quantity or P_Neg
                ' is 1. Equal stock and issue quantities fall through to the stock scan.
                If CDate(EXP) > CDate(P_Date) And Val(Sqty) > Val(Issqty) Or CDate(EXP) > CDate(P_Date) And P_Neg = 1 Then
                    If Not IsDBNull(Rst_Product.Fields("Expdate").Value) Then
                        If Rst_Product.Fields("Expdate").Value <> "" Then
                            EXP = VB.Format(CDate(Rst_Product.Fields("Expdate").Value), "dd/MM/yyyy")
                        Else : EXP = ""
                        End If
                    Else : EXP = ""
                    End If

                    If Rst_Product.Fields("Batchno").Value <> "" Then
                        batchno = Rst_Product.Fields("Batchno").Value
                    Else : batchno = " "
                    End If
                Else
                    ' Every stock row of the product is read, and I1 becomes 5 if at least one row
                    ' has enough quantity and is either unexpired or has no expiry. After the
                    ' loop, batchno, EXP and Sqty hold the values of the last row scanned, not
                    ' necessarily the row that qualified.
                    sqlstring = "Select * From Stock Where Val(Pno1) = '" & ICODE & "'"
                    rst_sostock.Open(sqlstring, Activecnn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                    I1 = rst_sostock.RecordCount
                    If I1 > 0 Then
                        I1 = 0
                        Do While rst_sostock.EOF = False
                            If rst_sostock.Fields("Quantity").Value.ToString <> "" Then
                                Sqty = rst_sostock.Fields("Quantity").Value
                            Else : Sqty = 0
                            End If
                            If rst_sostock.Fields("Batchno").Value.ToString <> "" Then
                                batchno = rst_sostock.Fields("Batchno").Value
                            Else : batchno = " "
                            End If
                            If Not IsDBNull(rst_sostock.Fields("Expdate").Value) Then
                                If rst_sostock.Fields("Expdate").Value <> "" Then
                                    EXP = VB.Format(CDate(rst_sostock.Fields("Expdate").Value), "dd/MM/yyyy")
                                Else : EXP = ""
                                End If
                            Else : EXP = ""
                            End If

                            GET_RATE = 0
                            If (Rst_Product.Fields("rate").Value).ToString <> "" Then
                                GET_RATE = Format(Rst_Product.Fields("rate").Value, "########0.00")
                            Else
                                GET_RATE = "0.00"
                            End If

                            If Val(Sqty) >= Val(Issqty) Then
                                If EXP <> "" Then
                                    If CDate(EXP) > CDate(P_Date) Then
                                        I1 = 5
                                    End If
                                Else
                                    I1 = 5
                                End If


                            End If
                            rst_sostock.MoveNext()

                        Loop
                    End If
                    If Not rst_sostock Is Nothing Then
                        Call rst_sostock.Close()
                    End If
                    ' An I1 of 0 means no stock row qualified. A reccnt of 5 then suppresses
                    ' adding the product, and the message box appears once per rejected product.
                    If I1 = 0 Then
                        MsgBox("No Stock ???", MsgBoxStyle.Information)
                        reccnt = 5
                    End If
                End If


                If reccnt = 0 Then
                    ' The grid always keeps one blank row at the bottom. The new data goes into
                    ' the current last row (Rows - 1), and a fresh blank row is appended after it.
                    ' For example, with Rows = 2, row 1 is filled and Rows becomes 3.
                    i = MSLIST.Rows - 1
                    MSLIST.Rows = MSLIST.Rows + 1
                    If Rst_Product.Fields("Product").Value <> "" Then
                        MSLIST.TextMatrix(i, 0) = (Rst_Product.Fields("pname").Value)
                    Else : MSLIST.TextMatrix(i, 0) = " "
                    End If
                    If Rst_Product.Fields("Packing").Value <> "" Then
                        MSLIST.TextMatrix(i, 1) = (Rst_Product.Fields("Packing").Value)
                    Else : MSLIST.TextMatrix(i, 1) = " "
                    End If

                    If batchno <> "" Then
                        MSLIST.TextMatrix(i, 2) = batchno
                    Else : MSLIST.TextMatrix(i, 2) = " "
                    End If
                    If EXP <> "" Then
                        ' Expiry is shown as MM/yyyy in column 10. The full dd/MM/yyyy value is
                        ' used only for the comparisons above.
                        MSLIST.TextMatrix(i, 10) = Format(CDate(EXP), "MM/yyyy")
                    Else : MSLIST.TextMatrix(i, 10) = " "
                    End If
                    If Rst_Product.Fields("Mrp").Value <> "" Then
                        MSLIST.TextMatrix(i, 3) = Format((Rst_Product.Fields("Mrp").Value), "########0.00")
                    Else : MSLIST.TextMatrix(i, 3) = "0.00"
                    End If
                    If Rst_Product.Fields("Qty").Value <> "" Then
                        MSLIST.TextMatrix(i, 4) = (Rst_Product.Fields("Qty").Value)
                    Else : MSLIST.TextMatrix(i, 4) = "0"
                    End If


                    MSLIST.TextMatrix(i, 7) = Format(Val(GET_RATE), "########0.00")
                    ' The line value is issued quantity times rate, for example 10 × 12.50 =
                    ' 125.00. It is accumulated into netamt for the amount box, even though column
                    ' 9 is reset to "0.00" a few lines later.
                    ProdMrp = Val(Issqty) * Val(GET_RATE)
                    MSLIST.TextMatrix(i, 9) = Format(Val(ProdMrp), "########0.00")
                    netamt = Val(netamt) + Val(ProdMrp)
                    MSLIST.TextMatrix(i, 5) = "0"
                    MSLIST.TextMatrix(i, 6) = "0"
                    MSLIST.TextMatrix(i, 8) = "0.00"
                    MSLIST.TextMatrix(i, 9) = "0.00"
                    MSLIST.TextMatrix(i, 11) = "0.00"
                    MSLIST.TextMatrix(i, 14) = " "
                    MSLIST.TextMatrix(i, 15) = "0.00"
                    MSLIST.TextMatrix(i, 16) = " "
                    MSLIST.TextMatrix(i, 17) = " "
                    ' Column 12 keeps the product's sales-tax code and column 13 the computed tax
                    ' amount. Columns 5, 6, 8, 11 and 14 to 17 are given zero or blank
                    ' placeholders so every cell of the row is populated.
                    MSLIST.TextMatrix(i, 12) = CStr(STax)

                    If STax <> "" Then

                        ' The tax amount comes from Sk_ProdTaxAmt, given the tax code, issued
                        ' quantity, rate, the MRP field and the open connection. Products without
                        ' a tax code add nothing to the running tax total.
                        ProdTaxAmt = Sk_ProdTaxAmt(STax, Val(Issqty), 0, GET_RATE, Rst_Product.Fields("Mrp"), 0, Activecnn)
                    Else
                        ProdTaxAmt = 0
                    End If
                    ProdTaxAmtPer = Val(ProdTaxAmtPer) + Val(ProdTaxAmt)
                    MSLIST.TextMatrix(i, 13) = Format(Val(ProdTaxAmt), "########0.00")
                    ' RCNT counts only the rows actually added to the grid. It is used for the
                    ' item-count box, not the number of allocation records read.
                    RCNT = RCNT + 1
                End If
                Rst_Product.MoveNext()
            Loop
            MSLIST.BringToFront()
            netamt = Format(Val(netamt), "########0.00")
            netamt1 = Format(Val(netamt1), "########0.00")
            ProdTaxAmtPer = Format(Val(ProdTaxAmtPer), "########0.00")

            ' The optional parameters are typed Object, and each is updated only if the caller
            ' passed a TextBox. New totals are added to the box's existing value, so grid rows
            ' from several calls add up.
            If TypeOf (P_NOITEM) Is TextBox Then
                P_NOITEM.Text = Val(P_NOITEM.Text) + Val(RCNT)
            End If
            If TypeOf (P_TXTAMOUNT) Is TextBox Then
                P_TXTAMOUNT.Text = Val(P_TXTAMOUNT.Text) + Val(netamt)
                P_TXTAMOUNT.Text = Format(Val(P_TXTAMOUNT.Text), "########0.00")
            End If
            If TypeOf (P_PRODTAX) Is TextBox Then
                P_PRODTAX.Text = Val(P_PRODTAX.Text) + Val(ProdTaxAmtPer)
                P_PRODTAX.Text = Format(Val(P_PRODTAX.Text), "########0.00")
            End If
            If TypeOf (P_GROSS) Is TextBox Then
                If TypeOf (P_ROUNDED) Is TextBox Then
                    ' The previous rounding adjustment is subtracted from the old gross first, so
                    ' the new gross is rebuilt from unrounded amounts before it is rounded again.
                    GTOT = Val(P_GROSS.Text) + Val(netamt) + Val(ProdTaxAmtPer) - Val(netamt1) - Val(P_ROUNDED.Text)
                Else
                    GTOT = Val(P_GROSS.Text) + Val(netamt) + Val(ProdTaxAmtPer) - Val(netamt1)
                End If

            Else
                GTOT = Val(netamt) + Val(ProdTaxAmtPer) - Val(netamt1)
            End If
            ' The gross is rounded to a whole number with halves going up. For example, 123.3
            ' becomes 123 because 123.5 > 123.3, while 123.7 and 123.5 both become 124.
            X1 = Fix(Val(GTOT))
            X1 = X1 + 0.5
            If Val(X1) > Val(GTOT) Then
                X1 = X1 - 0.5
            Else
                X1 = X1 + 0.5
            End If

            If TypeOf (P_GROSS) Is TextBox Then
                P_GROSS.Text = Format(Val(X1), "###0.00")
            End If
            If TypeOf (P_ROUNDED) Is TextBox Then
                ' The rounded box receives the adjustment X1 minus GTOT. For example, 124 − 123.7
                ' gives 0.30, and 123 − 123.3 gives −0.30.
                P_ROUNDED.Text = Val(X1) - Val(GTOT)
                P_ROUNDED.Text = Format(Val(P_ROUNDED.Text), "########0.00")
            End If
        End If
        ' The product recordset and connection are closed on every path that reaches the end,
        ' including when no allocation rows were found. The selection form is released and closed
        ' as well.
        If Not Rst_Product Is Nothing Then
            Call Rst_Product.Close()
        End If
        Activecnn.Close()
        Frm_Multicolselection = Nothing
        SK_FrmMulticolSelection.Close()
    End Function
End Module
