' Lets the user pick outgoing bills for the party on the inventory form: sales when P_Type is 1,
' transfers out when it is 2. The picked bills are listed in P_Tgt, and their summed product
' quantities are merged into the form's item grid MSHFlexGrid1. Data flows from the bill numbers
' already in P_Tgt, through a multi-select window given P_Nbox, and then into two queries over
' pms.G_Con: one for the bill headers, one for per-product totals. Each product total either adds
' to the row whose column 11 holds the same product number or becomes a new row, and that row's
' derived columns are recalculated. The form's Text2, Text3, Text7 and Check5 steer which party,
' which rate column and which balance formula are used.
Imports ADODB
Imports AxMSHierarchicalFlexGridLib

Partial Module Sk_ModInventory

    ''' <summary>
    ''' The function's result is left as Nothing; its work is the changes it makes to P_Tgt, P_Nbox
    ''' and the form's grid. For P_Type values other than 1 and 2 no bill or product query text is
    ''' built.
    ''' </summary>
    Public Function Sk_GetInventoryTransitBills(ByVal Sk_FrmInventory As Sk_FrmInventory, ByVal P_Tgt As AxMSHFlexGrid, ByVal P_Nbox As TextBox, ByVal P_Type As Integer)
        ' Any runtime error jumps to ErrPart, which resumes at the statement after the failing
        ' one, so the rest of the method still runs.
        On Error GoTo ErrPart
        Dim i As Integer
        Dim Sqty As Double
        Dim Sno1 As Integer
        Dim Nrow As Integer
        Dim Nrec As Integer
        Dim Snrec As Integer
        Dim Totalrow As Integer
        Dim Firstrow As Integer
        Dim HelpVal As String
        Dim Sval As Object
        Dim Sval1 As String
        Dim Sval2 As String
        Dim SStr As String = Nothing
        Dim SStr1 As String
        Dim SStr2 As String
        Dim HStr As String
        Dim Sno3 As String
        Dim ShelpStr As String
        Dim ShelpStr1 As String = Nothing
        Dim ShelpStr2 As String
        Dim SinvStr As String = Nothing

        Dim ImeiWidths As String
        Dim ImeiFlags As String
        With Sk_FrmInventory

            ' A party name is required first; the party code used in every query comes from Text3
            ' through Val, so non-numeric text there becomes 0.
            If .Text2.Text.Trim = "" Then
                MsgBox("Please First Enter Party Name ???", MsgBoxStyle.Information)
                .Text2.Focus()
            Else

                ' The exclusion list starts with '0' so the Not In clause is never empty, even
                ' when P_Tgt has only its header row. Each bill number in P_Tgt column 0 is then
                ' appended, quoted, with single quotes doubled for SQL.
                ShelpStr = "'0'"
                If P_Tgt.Rows > 1 Then
                    For i = 1 To P_Tgt.Rows - 1
                        Sval2 = P_Tgt.TextMatrix(i, 0)
                        If ShelpStr = "" Then
                            ShelpStr = "'" & Replace(Sval2, "'", "''") & "'"
                        Else
                            ShelpStr = ShelpStr & "," & "'" & Replace(Sval2, "'", "''") & "'"
                        End If
                    Next
                End If

                ' Picks which Product price column feeds the Rate field of the product query; any
                ' Text7 value other than the five listed names keeps PURCHASERATE.
                HStr = "PRODUCT.PURCHASERATE"
                If .Text7.Text.Trim = "PURCHASERATE" Then
                    HStr = "PRODUCT.PURCHASERATE"
                End If
                If .Text7.Text.Trim = "SALERATE" Then
                    HStr = "PRODUCT.SALERATE"
                End If
                If .Text7.Text.Trim = "MRP" Then
                    HStr = "PRODUCT.MRP"
                End If
                If .Text7.Text.Trim = "INSTRATE" Then
                    HStr = "PRODUCT.INSTRATE"
                End If
                If .Text7.Text.Trim = "TRADERATE" Then
                    HStr = "PRODUCT.TRADERATE"
                End If
                If .Text7.Text.Trim = "MSRRATE" Then
                    HStr = "PRODUCT.MSRRATE"
                End If

                ' SStr lists bills of party Text3 that are not already in P_Tgt, and adds a
                ' condition comparing with zero a count of linked transit inventory detail rows
                ' matched on transitinvno. ShelpStr1 is the same listing with column aliases and
                ' without that count condition, and it is passed to the window as a second query.
                ' Both sort by date, then by invoice number length, then by number, so on one day
                ' "9" comes before "10".
                If P_Type = 1 Then
                    Sno3 = "Select Count(inventorydetailtransitsale.inventoryno) From inventorydetailtransitsale Where inventorydetailtransitsale.transitinvno = Sale.Invno"
                    SStr = "SELECT Sale.invno,Format(Sale.invdate,'dd/MM/yy'), Sale.noitem, FOrmat(Sale.gross,'########0.00'), Sale.remarks FROM Sale Where Sale.Invno Not In (" & ShelpStr & ") And Sale.Pcode = (" & Val(.Text3.Text) & ") And iif((" & Sno3 & ")<>null,(" & Sno3 & "),0) = (0) Order By Sale.Invdate,Len(Sale.Invno),Sale.Invno"
                    ShelpStr1 = "SELECT Sale.invno As [INV NO],Format(Sale.invdate,'dd/MM/yy') As [DATE], Sale.noitem As [NITEMS], FOrmat(Sale.gross,'########0.00') As GROSS, Sale.remarks AS REMARKS FROM Sale Where Sale.Invno Not In (" & ShelpStr & ") And Sale.Pcode = (" & Val(.Text3.Text) & ") Order By Sale.Invdate,Len(Sale.Invno),Sale.Invno"

                ElseIf P_Type = 2 Then
                    ' The same pair of queries for transfers out, built on Transferout and the
                    ' inventorydetailtransittout table.
                    Sno3 = "Select Count(inventorydetailtransittout.inventoryno) From inventorydetailtransittout Where inventorydetailtransittout.transitinvno = Transferout.Invno"
                    SStr = "SELECT Transferout.invno,Format(Transferout.invdate,'dd/mm/yy'), Transferout.noitem, FOrmat(Transferout.gross,'########0.00'), Transferout.remarks FROM Transferout Where Transferout.Invno Not In (" & ShelpStr & ") And Transferout.Pcode = (" & Val(.Text3.Text) & ") And iif((" & Sno3 & ")<>null,(" & Sno3 & "),0) = (0) Order By Transferout.Invdate,Len(Transferout.Invno),Transferout.Invno"
                    ShelpStr1 = "SELECT Transferout.invno As [INV NO],Format(Transferout.invdate,'dd/mm/yy') As [DATE], Transferout.noitem As NITEM, FOrmat(Transferout.gross,'########0.00') As GROSS, Transferout.remarks As REMARKS FROM Transferout Where Transferout.Invno Not In (" & ShelpStr & ") And Transferout.Pcode = (" & Val(.Text3.Text) & ") Order By Transferout.Invdate,Len(Transferout.Invno),Transferout.Invno"
                End If

                ' Headings, column widths and per-column flags for the five columns of the
                ' selection window, in the same order as the SELECT lists.
                HelpVal = "INV NO,DATE,N.ITEMS,GROSS,REMARKS"
                ImeiWidths = "1800,1000,1000,1500,4000"
                ImeiFlags = "1,1,7,7,1"
                Sk_MultiColMultiSelectionWindowPurOrder(P_Nbox, SStr, pms.G_Con, P_Nbox, HelpVal, ImeiWidths, ImeiFlags, 3, 2, ShelpStr1, False)


                ' The selected bill numbers are read back from P_Nbox as a comma-separated list;
                ' when the box is empty, all grid changes are skipped except the final focus step.
                If P_Nbox.Text.Trim <> "" Then
                    ' Each piece is quoted and escaped like the exclusion list, so "A1,B2" becomes
                    ' 'A1','B2' for the In clauses below.
                    Sval = Split(P_Nbox.Text, ",")

                    For i = LBound(Sval) To UBound(Sval)
                        Sval1 = Sval(i)
                        If SinvStr = "" Then
                            SinvStr = "'" & Replace(Sval1, "'", "''") & "'"
                        Else
                            SinvStr = SinvStr & "," & "'" & Replace(Sval1, "'", "''") & "'"
                        End If
                    Next
                    ' One Recordset serves both queries: it is closed after the header rows are
                    ' read and then reopened for the product totals.
                    Dim Rs As New Recordset
                    If P_Type = 1 Then
                        SStr1 = "SELECT Sale.invno,Format(Sale.invdate,'dd/mm/yy'), Sale.noitem, FOrmat(Sale.gross,'########0.00'), Sale.remarks FROM Sale Where Sale.Invno In (" & SinvStr & ") And Sale.Pcode = (" & Val(.Text3.Text) & ") Order By Sale.Invdate,Len(Sale.Invno),Sale.Invno"
                        Rs.Open(SStr1, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                    ElseIf P_Type = 2 Then
                        ShelpStr2 = "SELECT Transferout.invno,Format(Transferout.invdate,'dd/mm/yy'), Transferout.noitem, FOrmat(Transferout.gross,'########0.00'), Transferout.remarks FROM Transferout Where Transferout.Invno In (" & SinvStr & ") And Transferout.Pcode = (" & Val(.Text3.Text) & ") Order By Transferout.Invdate,Len(Transferout.Invno),Transferout.Invno"
                        Rs.Open(ShelpStr2, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                    End If
                    ' Appends one P_Tgt row per selected bill, with number, date, item count and
                    ' gross in columns 0 to 3; remarks are fetched but not copied. Columns 0, 1
                    ' and 3 are written only when not an empty string, and column 2 only when not
                    ' null.
                    Nrec = Rs.RecordCount
                    If Nrec > 0 Then
                        Do While Not Rs.EOF
                            Nrow = P_Tgt.Rows
                            P_Tgt.Rows = Nrow + 1
                            If Rs.Fields(0).Value <> "" Then P_Tgt.TextMatrix(Nrow, 0) = Rs.Fields(0).Value
                            If Rs.Fields(1).Value <> "" Then P_Tgt.TextMatrix(Nrow, 1) = Rs.Fields(1).Value
                            If IsDBNull(Rs.Fields(2).Value) = False Then P_Tgt.TextMatrix(Nrow, 2) = Rs.Fields(2).Value
                            If Rs.Fields(3).Value <> "" Then P_Tgt.TextMatrix(Nrow, 3) = Rs.Fields(3).Value
                            Rs.MoveNext()
                        Loop
                    End If
                    ' Keeps the first P_Tgt row as a fixed header once any data row exists.
                    If P_Tgt.Rows > 1 Then P_Tgt.FixedRows = 1
                    If Rs Is Nothing = False Then Rs.Close()

                    If P_Type = 1 Then
                        ' Totals quantity plus free quantity plus replacement quantity per product
                        ' across all selected bills, taking the rate from the Product column held
                        ' in HStr. Grouping by product number, rate and name gives one row per
                        ' product, ordered by product number.
                        SStr2 = "SELECT " & HStr & " As Rate,Product.Pname As Product,Saledetail.pno1 As Pno1,Sum(Saledetail.quantity+Saledetail.freequantity+Saledetail.repqty) As Qty FROM (Sale INNER JOIN Saledetail ON Sale.invno = Saledetail.invno) INNER JOIN Product On Saledetail.pno1 = Product.Pno1 Where Sale.Invno In (" & SinvStr & ")  Group By Saledetail.pno1," & HStr & ",Product.Pname Order By Saledetail.pno1"
                        Rs.Open(SStr2, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                    ElseIf P_Type = 2 Then
                        ShelpStr2 = ""
                        ShelpStr2 = "SELECT " & HStr & " As Rate,Product.Pname As Product,Transferoutdetail.pno1 As Pno1,Sum(Transferoutdetail.quantity+Transferoutdetail.freequantity+Transferoutdetail.repqty) As Qty FROM (Transferout INNER JOIN Transferoutdetail ON Transferout.invno = Transferoutdetail.invno) INNER JOIN Product On Transferoutdetail.Pno1 = Product.Pno1 Where Transferout.Invno In (" & SinvStr & ") Group By Transferoutdetail.pno1," & HStr & ",Product.Pname Order By Transferoutdetail.pno1"
                        Rs.Open(ShelpStr2, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                    End If
                    Snrec = Rs.RecordCount
                    If Snrec > 0 Then
                        Dim Increased As Integer
                        ' Firstrow records whether MSHFlexGrid1 already had data rows before the
                        ' merge; it decides whether new rows are moved up and which mode
                        ' Sk_GetInventoryTotal receives.
                        If .MSHFlexGrid1.Rows > 1 Then
                            Firstrow = 1
                        Else
                            Firstrow = 0
                        End If

                        Do While Not Rs.EOF
                            ' Increased works as a flag: it stays 5 unless a matching row is
                            ' found, in which case it is set to 0 and no new row is added.
                            Increased = 5
                            ' Null or empty Qty and Pno1 values fall back to 0; Pno1 is held as an
                            ' Integer for the match against column 11.
                            If IsDBNull(Rs.Fields("Qty").Value) = False Then
                                If Rs.Fields("Qty").Value.ToString <> "" Then Sqty = Rs.Fields("Qty").Value Else Sqty = 0
                            Else
                                Sqty = 0
                            End If

                            If IsDBNull(Rs.Fields("Pno1").Value) = False Then
                                If Rs.Fields("Pno1").Value.ToString <> "" Then Sno1 = Rs.Fields("Pno1").Value Else Sno1 = 0
                            Else
                                Sno1 = 0
                            End If

                            ' Linear search from row 1 for the first row whose column 11 holds the
                            ' same numeric product number; only that first match is updated.
                            For i = 1 To .MSHFlexGrid1.Rows - 1
                                If Val(.MSHFlexGrid1.TextMatrix(i, 11)) = Val(Sno1) Then
                                    ' Adds the bill quantity to column 6, then formats it to at
                                    ' most four decimals and passes it through Val again. So 2.5
                                    ' plus 0.125 gives "2.625", and 3 plus 1 gives "4" rather than
                                    ' "4.0".
                                    .MSHFlexGrid1.TextMatrix(i, 6) = Val(.MSHFlexGrid1.TextMatrix(i, 6)) + Val(Sqty)
                                    .MSHFlexGrid1.TextMatrix(i, 6) = Format(Val(.MSHFlexGrid1.TextMatrix(i, 6)), "########0.0###")
                                    .MSHFlexGrid1.TextMatrix(i, 6) = Val(.MSHFlexGrid1.TextMatrix(i, 6))
                                    ' Column 7 is column 5 plus column 6, and column 9 is column 7
                                    ' times the rate in column 8, to two decimals. Column 10 is
                                    ' column 3 minus column 4 minus column 7. Example: col5 2,
                                    ' col6 7, rate 10, col3 20 and col4 1 give col7 9, col9
                                    ' "90.00" and col10 10.
                                    .MSHFlexGrid1.TextMatrix(i, 7) = Val(.MSHFlexGrid1.TextMatrix(i, 5)) + Val(.MSHFlexGrid1.TextMatrix(i, 6))
                                    .MSHFlexGrid1.TextMatrix(i, 7) = Format(Val(.MSHFlexGrid1.TextMatrix(i, 7)), "########0.0###")
                                    .MSHFlexGrid1.TextMatrix(i, 7) = Val(.MSHFlexGrid1.TextMatrix(i, 7))
                                    .MSHFlexGrid1.TextMatrix(i, 9) = Val(.MSHFlexGrid1.TextMatrix(i, 7)) * Val(.MSHFlexGrid1.TextMatrix(i, 8))
                                    .MSHFlexGrid1.TextMatrix(i, 9) = Format(Val(.MSHFlexGrid1.TextMatrix(i, 9)), "########0.00")
                                    .MSHFlexGrid1.TextMatrix(i, 10) = Val(.MSHFlexGrid1.TextMatrix(i, 3)) - Val(.MSHFlexGrid1.TextMatrix(i, 4)) - Val(.MSHFlexGrid1.TextMatrix(i, 7))
                                    .MSHFlexGrid1.TextMatrix(i, 10) = Format(Val(.MSHFlexGrid1.TextMatrix(i, 10)), "########0.0###")
                                    .MSHFlexGrid1.TextMatrix(i, 10) = Val(.MSHFlexGrid1.TextMatrix(i, 10))

                                    ' Column 12 depends on Check5. Unchecked gives column 13 plus
                                    ' 14 minus 15 minus the amount in column 9, so 50 + 5 - 0 - 90
                                    ' = "-35.00". Checked gives column 10 times the rate, so 10 ×
                                    ' 10 = "100.00".
                                    If .Check5.CheckState = System.Windows.Forms.CheckState.Unchecked Then
                                        .MSHFlexGrid1.TextMatrix(i, 12) = Val(.MSHFlexGrid1.TextMatrix(i, 13)) + Val(.MSHFlexGrid1.TextMatrix(i, 14)) - Val(.MSHFlexGrid1.TextMatrix(i, 15)) - Val(.MSHFlexGrid1.TextMatrix(i, 9))
                                        .MSHFlexGrid1.TextMatrix(i, 12) = Format(Val(.MSHFlexGrid1.TextMatrix(i, 12)), "########0.00")
                                    Else
                                        .MSHFlexGrid1.TextMatrix(i, 12) = Val(.MSHFlexGrid1.TextMatrix(i, 10)) * Val(.MSHFlexGrid1.TextMatrix(i, 8))
                                        .MSHFlexGrid1.TextMatrix(i, 12) = Format(Val(.MSHFlexGrid1.TextMatrix(i, 12)), "########0.00")
                                    End If
                                    Increased = 0
                                    Exit For
                                End If
                            Next i

                            ' A new product row gets the product name in column 0 and the product
                            ' number in column 11, so later bills for the same product merge into
                            ' it. Its columns 3, 4, 5, 13, 14 and 15 are empty and Val reads them
                            ' as 0, so column 7 equals the quantity and column 10 is its negative.
                            If Val(Increased) > 0 Then
                                Nrow = .MSHFlexGrid1.Rows
                                .MSHFlexGrid1.Rows = Nrow + 1
                                .MSHFlexGrid1.TextMatrix(Nrow, 0) = Rs.Fields("Product").Value
                                .MSHFlexGrid1.TextMatrix(Nrow, 6) = Format(Rs.Fields("Qty").Value, "########0.0###")
                                .MSHFlexGrid1.TextMatrix(Nrow, 6) = Val(.MSHFlexGrid1.TextMatrix(Nrow, 6))
                                .MSHFlexGrid1.TextMatrix(Nrow, 7) = Val(.MSHFlexGrid1.TextMatrix(Nrow, 5)) + Val(.MSHFlexGrid1.TextMatrix(Nrow, 6))
                                .MSHFlexGrid1.TextMatrix(Nrow, 7) = Format(Val(.MSHFlexGrid1.TextMatrix(Nrow, 7)), "########0.0###")
                                .MSHFlexGrid1.TextMatrix(Nrow, 7) = Val(.MSHFlexGrid1.TextMatrix(Nrow, 7))
                                .MSHFlexGrid1.TextMatrix(Nrow, 8) = Format(Rs.Fields("Rate").Value, "########0.00")
                                .MSHFlexGrid1.TextMatrix(Nrow, 9) = Val(.MSHFlexGrid1.TextMatrix(Nrow, 7)) * Val(.MSHFlexGrid1.TextMatrix(Nrow, 8))
                                .MSHFlexGrid1.TextMatrix(Nrow, 9) = Format(Val(.MSHFlexGrid1.TextMatrix(Nrow, 9)), "########0.00")
                                .MSHFlexGrid1.TextMatrix(Nrow, 10) = Val(.MSHFlexGrid1.TextMatrix(Nrow, 3)) - Val(.MSHFlexGrid1.TextMatrix(Nrow, 4)) - Val(.MSHFlexGrid1.TextMatrix(Nrow, 7))
                                .MSHFlexGrid1.TextMatrix(Nrow, 10) = Format(Val(.MSHFlexGrid1.TextMatrix(Nrow, 10)), "########0.0###")
                                .MSHFlexGrid1.TextMatrix(Nrow, 10) = Val(.MSHFlexGrid1.TextMatrix(Nrow, 10))
                                .MSHFlexGrid1.TextMatrix(Nrow, 11) = Rs.Fields("Pno1").Value
                                If .Check5.CheckState = System.Windows.Forms.CheckState.Unchecked Then
                                    .MSHFlexGrid1.TextMatrix(Nrow, 12) = Val(.MSHFlexGrid1.TextMatrix(Nrow, 13)) + Val(.MSHFlexGrid1.TextMatrix(Nrow, 14)) - Val(.MSHFlexGrid1.TextMatrix(Nrow, 15)) - Val(.MSHFlexGrid1.TextMatrix(Nrow, 9))
                                    .MSHFlexGrid1.TextMatrix(Nrow, 12) = Format(Val(.MSHFlexGrid1.TextMatrix(Nrow, 12)), "########0.00")
                                Else
                                    .MSHFlexGrid1.TextMatrix(Nrow, 12) = Val(.MSHFlexGrid1.TextMatrix(Nrow, 10)) * Val(.MSHFlexGrid1.TextMatrix(Nrow, 8))
                                    .MSHFlexGrid1.TextMatrix(Nrow, 12) = Format(Val(.MSHFlexGrid1.TextMatrix(Nrow, 12)), "########0.00")
                                End If

                                ' When the grid had data rows before the merge, each new row is
                                ' moved to index Rows - 3, which places it ahead of the last two
                                ' rows already present. For example, with 10 rows before the add,
                                ' the new row 10 moves to index 8.
                                If Firstrow = 1 Then
                                    Totalrow = .MSHFlexGrid1.Rows - 3
                                    .MSHFlexGrid1.RowPosition(Nrow) = Totalrow
                                End If
                            End If
                            Rs.MoveNext()
                        Loop

                        ' Hands the grid and Label8, Label10 and Label12 to Sk_GetInventoryTotal,
                        ' passing mode 1 when the grid already had data rows before the merge and
                        ' 0 otherwise.
                        If Firstrow = 0 Then
                            Sk_GetInventoryTotal(.MSHFlexGrid1, .Label8, .Label10, .Label12, 0)
                        Else
                            Sk_GetInventoryTotal(.MSHFlexGrid1, .Label8, .Label10, .Label12, 1)
                        End If
                    End If

                    If Rs Is Nothing = False Then Rs.Close()
                End If

                ' Runs whether or not bills were chosen: it fixes the header row, then puts the
                ' cursor on row 1, column 5 of the item grid and gives the grid focus.
                If .MSHFlexGrid1.Rows > 1 Then
                    .MSHFlexGrid1.FixedRows = 1
                    .MSHFlexGrid1.Row = 1
                    .MSHFlexGrid1.Col = 5
                    .MSHFlexGrid1.Focus()
                End If
            End If
        End With
        Exit Function
' Resume Next returns control to the statement after the one that raised the error, so no error
' reaches the user or the caller.
ErrPart:
        Resume Next
    End Function
End Module
