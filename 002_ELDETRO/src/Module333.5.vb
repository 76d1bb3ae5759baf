' Deletes a packing invoice with its dependent rows and reverses its effect on stock, and walks
' the invoice list in a chosen sort order. DistributionDelete_SP reads the invoice number from the
' form's Text5 and the line count from Text20. It archives the records through SK_SendToRecycle,
' gives packed quantities back to linked quotation lines when pmsIxvalinEnt is set, then restores
' stock, deletes detail and return rows, and removes the header last. The delete runs through the
' shared G_Con connection, and because errors are suppressed a failed statement is skipped and the
' next one runs.
Imports ADODB
Imports Microsoft.Office.Interop.Access

Partial Module Module333
    ''' <summary>
    ''' The userLogProduct argument is replaced with a new list from Form333.ListGrid, but only when
    ''' a matching header exists; otherwise the caller's value is left as passed.
    ''' </summary>
    Public Sub DistributionDelete_SP(ByRef myform As Object, Optional ByRef userLogProduct As List(Of PmsUtl.UserLogModel) = Nothing)

        ' Any failing query or field access is skipped, so a variable such as Qty can keep its
        ' value from an earlier pass.
        On Error Resume Next
        Dim StockRs As New ADODB.Recordset
        Dim RetBatchNo As String = String.Empty
        Dim RetId As Integer
        Dim CreditNo As String = String.Empty
        Dim query As String = String.Empty
        Dim Qty As Double
        Dim i As Integer
        Dim PartyNo As String = String.Empty
        Dim Id As Integer
        Dim BatchNo As String = String.Empty
        Dim count As Integer = 0
        Dim Rs As New ADODB.Recordset
        Dim Rs1 As New ADODB.Recordset
        Dim rs2 As New ADODB.Recordset
        Dim rs3 As New ADODB.Recordset
        Dim rs4 As New ADODB.Recordset
        Dim str1 As String = String.Empty
        Dim str2 As String = String.Empty
        Dim str3 As String = String.Empty
        Dim str4 As String = String.Empty
        Dim str5 As String = String.Empty

        ' When the command caption is "&Accept", nothing is deleted and the sub returns at once.
        If myform.Command2.Text = "&Accept" Then Exit Sub

        PartyNo = myform.Text5.Text

        If PartyNo = "" Then
            MsgBox("Invoice Not Found.")
            Exit Sub
        End If

        ' Single quotes are doubled so the value stays inside the SQL literal, for example A'1
        ' becomes A''1.
        str1 = "select * from pack where invno='" & Replace(PartyNo, "'", "''") & "'"
        ' A static cursor makes RecordCount report the real row count, which decides whether the
        ' header is processed at all.
        Rs.Open(str1, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
        count = Rs.RecordCount
        If count > 0 Then

            ' Called before any deletion, with the header table, its two detail tables and their
            ' key and quantity columns, so the archive sees the rows as they were.
            Sk_ModDeleRec.SK_SendToRecycle(PartyNo, "INVNO", 0, "pack", "PACK", "packdetail,PackReturnDetail", "Invno,Creditno", "Pno1", "batchno", "quantity,freequantity,repqty,quantityfree", "1,0", "", "", "", "", "", "", "DEL")

            If pmsIxvalinEnt Then
                Dim Rsq As New Recordset
                Dim rsQdt As New Recordset
                Dim quotinvno As String = String.Empty
                Dim sqlstr As String = String.Empty
                Dim QuotPno As Integer
                sqlstr = ""
                Dim pno1 As Integer = Val(myform.Text20.Text)
                i = 1
                ' This loop runs Text20 times, and each pass opens packdetail for the same invoice
                ' and uses its first row.
                Do While i <= pno1
                    PartyNo = myform.Text5.Text.ToString.Trim
                    str2 = "select * from packdetail where invno='" & Replace(PartyNo, "'", "''") & "'"
                    Rs1.Open(str2, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                    count = Rs1.RecordCount
                    If count > 0 Then
                        If Not IsDBNull(Rs1.Fields("quotinvno").Value) Then
                            quotinvno = CStr(Rs1.Fields("quotinvno").Value)
                        Else
                            quotinvno = ""
                        End If

                        ' The join links pack lines to their source quotation lines; the first row
                        ' supplies the quotation line number and the packed quantity.
                        sqlstr = "Select  q.invno, q.pno1 AS qpno1, q.quantity, q.PackReleaseqty, p.invno, p.pno1, p.quantity As PackQty, p.quotinvno " &
                                 " From quotationdetail As q LEFT Join packdetail As p On q.invno=p.quotinvno " &
                                 " where p.invno='" & Replace(PartyNo, "'", "''") & "'"

                        rsQdt.Open(sqlstr, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                        count = rsQdt.RecordCount
                        If count > 0 Then
                            QuotPno = rsQdt.Fields("qpno1").Value
                            Qty = rsQdt.Fields("PackQty").Value
                        End If
                        If rsQdt IsNot Nothing Then
                            rsQdt.Close()
                        End If

                        ' PackReleaseQty is reduced with Null treated as 0: a Null value with Qty
                        ' 5 gives -5, and 12 gives 7. If the join found no row, QuotPno and Qty
                        ' keep earlier values.
                        sqlstr = "update QuotationDetail set PackReleaseQty=iif(PackReleaseQty is Null,0,PackReleaseQty)-" & LTrim(Qty) & " where invno='" & Replace(quotinvno, "'", "''") & "' and pno1=" & QuotPno & ""
                        G_Con.Execute(sqlstr)

                    End If
                    If Rs1 IsNot Nothing Then
                        Rs1.Close()
                    End If
                    i = i + 1
                Loop

                ' Multi-unit rows for this invoice are removed only for sector 5 or when the
                ' form's useMultiUnit is 1.
                If sectorId = 5 Or myform.useMultiUnit = 1 Then
                    Dim objMultiUnit As New pmsClsMultiUnit_UC
                    With objMultiUnit
                        .dmDeleteMultiUnit(myform.dtMUnitpack, myform.Text5.Text, 1201, 1, False)
                    End With
                End If

                Rsq = Nothing
                rsQdt = Nothing
                QuotPno = Nothing
                quotinvno = Nothing
                sqlstr = Nothing
            End If

            ' One log entry per grid row, built from columns 20, 1, 3, 7 and 14 and tagged "D".
            userLogProduct = New List(Of PmsUtl.UserLogModel)
            For i = 0 To Form333.ListGrid.Rows - 1
                userLogProduct.Add(New PmsUtl.UserLogModel(Val(Form333.ListGrid.TextMatrix(i, 20)), Form333.ListGrid.TextMatrix(i, 1), Val(Form333.ListGrid.TextMatrix(i, 3)), Val(Form333.ListGrid.TextMatrix(i, 7)), "D", Form333.ListGrid.TextMatrix(i, 14)))
            Next

            ' Each pass takes the first remaining packdetail row, returns its stock and deletes
            ' it, so Text20 must hold the line count for every line to be handled.
            For i = 1 To Val(myform.Text20.Text)
                PartyNo = (myform.Text5.Text.ToString.Trim)
                str3 = "select * from packdetail where invno='" & Replace(PartyNo, "'", "''") & "'"
                Rs1.Open(str3, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                count = Rs1.RecordCount
                If count > 0 Then
                    ' Paid, free and replacement quantities are summed. For example, 10 + 2 + 1
                    ' puts 13 back into the stock row with the same pno1 and batchno.
                    Qty = Rs1.Fields("quantity").Value
                    Qty = Qty + Rs1.Fields("freequantity").Value
                    Qty = Qty + Rs1.Fields("repqty").Value
                    Id = Rs1.Fields("pno1").Value
                    BatchNo = Rs1.Fields("batchno").Value
                    query = "update  stock set quantity=quantity+" & Qty.ToString.Trim & " where pno1=" & Id.ToString.Trim & " and batchno='" & Replace(BatchNo.Trim, "'", "''") & "'"
                    G_Con.Execute(query)

                    ' Godown stock is adjusted as well, but only when the line names a non-blank
                    ' godown.
                    If IsDBNull(Rs1.Fields("godownname").Value) = False AndAlso Rs1.Fields("godownname").Value.ToString.Trim <> "" Then
                        PmsUtl.asUpdateGodownStockFromInvoice(Rs1.Fields("godownname").Value.ToString.Trim, Id, BatchNo.Trim, Qty, 1, Val(Rs1.Fields("mrp").Value), "")
                    End If

                    ' Deleting the row after its stock is restored lets the next pass find the
                    ' following line.
                    Rs1.Delete()
                End If
                If Rs1 IsNot Nothing Then
                    Rs1.Close()
                End If
            Next

            ' Return rows are reversed only when the caption is "&Modify"; they are found by
            ' matching creditno to the invoice number.
            If myform.Command2.Text = "&Modify" Then

                CreditNo = myform.Text5.Text
                str4 = "select packreturndetail.* from packreturndetail where creditno ='" & Replace(CreditNo.ToString.Trim, "'", "''") & "'"
                rs4.Open(str4, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                If rs4.RecordCount > 0 Then
                    rs4.MoveFirst()
                    Do While Not rs4.EOF
                        ' Only returns with status F take their quantity back out of stock, yet
                        ' every return row is deleted whatever its status.
                        If rs4.Fields("status").Value = "F" Then
                            RetId = rs4.Fields("pno1").Value
                            RetBatchNo = rs4.Fields("batchno").Value
                            str5 = "select stock.* from stock where pno1 =" & RetId.ToString.Trim & " and batchno ='" & Replace(LTrim(RTrim(RetBatchNo)), "'", "''") & "'"
                            StockRs.Open(str5, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                            If StockRs.RecordCount >= 1 Then
                                ' For example, stock of 40 with a return of 3 plus 1 free becomes
                                ' 36, written back through UpdateBatch.
                                StockRs.Fields("quantity").Value = StockRs.Fields("quantity").Value - (rs4.Fields("quantity").Value + rs4.Fields("quantityfree").Value)
                                StockRs.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                            End If
                            If StockRs IsNot Nothing Then
                                StockRs.Close()
                            End If
                        End If
                        ' MoveNext after Delete steps past the removed row so the loop reaches
                        ' EOF.
                        rs4.Delete()
                        rs4.MoveNext()
                    Loop
                End If
                If rs4 IsNot Nothing Then
                    rs4.Close()
                End If
            End If
            ' The header goes last, after its dependent rows and the stock changes.
            Rs.Delete()
        End If
        ' Rs is closed on both paths because it was opened even when no header matched.
        Rs.Close()

        Dim mstr As String = String.Empty

        ' Labour and collection rows typed PACK for this invoice are cleared even when no header
        ' row was found.
        mstr = "delete * from PurchaseLabourDetail Where sno = '" & Replace(myform.Text5.Text.ToString.Trim, "'", "''") & "' and type='PACK'"
        G_Con.Execute(mstr)

        G_Con.Execute("DELETE FROM RSCOLLECTIONDETAIL WHERE INVNO='" & Replace(CStr(myform.Text5.Text), "'", "''") & "' AND INVTYPE='PACK'")

        StockRs = Nothing
        RetBatchNo = Nothing
        RetId = Nothing
        CreditNo = Nothing
        query = Nothing
        Qty = Nothing
        i = Nothing
        PartyNo = Nothing
        Id = Nothing
        BatchNo = Nothing
        count = Nothing
        Rs = Nothing
        Rs1 = Nothing
        rs2 = Nothing
        rs3 = Nothing
        rs4 = Nothing
        mstr = Nothing
        str1 = Nothing
        str2 = Nothing
        str3 = Nothing
        str4 = Nothing
        str5 = Nothing
    End Sub
    ''' <summary>
    ''' Returns at once when Mytable301 is empty. Otherwise it opens the pack invoice numbers,
    ''' ascending when the comboascdsc parameter is true and descending otherwise, and steps to EOF
    ''' without reading any value.
    ''' </summary>
    Public Sub DistributionEditInvComboAdd_SP(ByRef myform As Object)
        On Error Resume Next
        If Mytable301.RecordCount > 0 Then
            Mytable301.MoveFirst()
        Else
            Exit Sub
        End If
        Dim rs5 As DAO.Recordset
        If GetParameterDataTable("comboascdsc", False, 0) = True Then
            ' val(invno) sorts numerically, so 9 comes before 10, the reverse of a text sort.
            rs5 = Db.OpenRecordset("select pack.invno from pack order by val(invno) asc", DAO.RecordsetTypeEnum.dbOpenDynaset)
        Else
            rs5 = Db.OpenRecordset("select pack.invno from pack order by val(invno) desc", DAO.RecordsetTypeEnum.dbOpenDynaset)
        End If
        If rs5.RecordCount > 0 Then
            rs5.MoveFirst()
        End If
        Do While Not rs5.EOF
            rs5.MoveNext()
        Loop
        rs5 = Nothing
    End Sub
End Module
