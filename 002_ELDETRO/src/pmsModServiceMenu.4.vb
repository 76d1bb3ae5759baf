' Bulk maintenance for a utility screen: one action swaps the values of two chosen rate columns in
' the stock and prodstockopening tables, and another renames the product group on matching product
' rows. A helper fills the screen's combo boxes before a group change. Both actions read their
' filters from the same combos, where company and product entries end in a number after the last
' space. They build SQL text and pass it to Db.Execute. The rate swap relies on IsStockRateField
' to accept only column names found in the stock table's definition.
Imports Microsoft.Office.Interop.Access

Partial Module pmsModServiceMenu

    ''' <summary>
    ''' Swaps the rate columns chosen in Combo6 (current) and Combo7 (new) for the products picked
    ''' by the group, company and product combos, using three statements per table.
    ''' </summary>
    Public Function InterChangeRates()
        ' Errors do not stop the function: a failing step, including a failing Db.Execute, is
        ' skipped and execution goes on with the next line.
        On Error Resume Next

        Dim StockStr As String = String.Empty
        Dim ProdStockOpeningStr As String = String.Empty
        Dim ProdStockOpeningsaleratestr As String = String.Empty
        Dim ProdStockOpeningMsrRateStr As String = String.Empty
        Dim StockSaleRateStr As String = String.Empty
        Dim StockMsrRateStr As String = String.Empty
        Dim ProductGroup As String = String.Empty
        Dim TaxComboDim As String = String.Empty
        Dim NewTaxComboDim As String = String.Empty

        Dim Sql As String = String.Empty

        Dim CompanyPos As Integer = 0
        Dim CompanyName As String = String.Empty
        Dim CompNo As Integer = 0

        Dim ProductName As String = String.Empty
        Dim Pno As Integer = 0


        Dim Resp As MsgBoxResult
        Dim RateResp As MsgBoxResult
        Dim Msgstring As String = String.Empty
        Dim sMsgTitle As String = String.Empty
        Dim intStyle As MsgBoxStyle


        intStyle = MsgBoxStyle.YesNo + MsgBoxStyle.Question

        sMsgTitle = "Inter Change In Products".Trim


        Msgstring = sMsgTitle & " !!! " & vbCr & "Are You Sure ?"

        Resp = MsgBox(Msgstring, intStyle)
        ' Answering No jumps to NoPress at the end, so nothing is read or changed.
        If Resp = vbNo Then
            GoTo NoPress
        End If

        ProductGroup = Utility.Combo1.Text
        ' Single quotes are doubled because the group name is placed inside a quoted SQL literal
        ' below.
        ProductGroup = ProductGroup.Replace("'", "''")

        CompanyName = Utility.Combo2.Text

        CompNo = 0

        Sql = CompanyName

        If Sql.Trim.Length > 0 Then
            ' The company number is the text after the last space: for "ACME TRADERS   17"
            ' Substring yields "17" and Val gives 17. With no space, LastIndexOf returns -1, so
            ' the whole text goes to Val.
            CompanyPos = Sql.LastIndexOf(" ") + 1
            CompNo = Val(Sql.Substring(CompanyPos))
        End If

        ProductName = Utility.Combo8.Text

        Pno = 0

        Sql = ProductName

        If Sql.Trim.Length > 0 Then
            CompanyPos = Sql.LastIndexOf(" ") + 1
            ' Parsed like the company number; Pno stays 0 when the product combo is blank, and 0
            ' leaves the single-product filter below unused.
            Pno = Val(Sql.Substring(CompanyPos))
        End If

        TaxComboDim = Utility.Combo6.Text

        If TaxComboDim.Trim.Length = 0 Then
            ' A blank current rate asks a Yes/No question with No as the default; No returns focus
            ' to Combo6 and exits.
            RateResp = MsgBox("Please Select Current Rate ", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question)
            If RateResp = vbNo Then
                Utility.Combo6.Focus()
                Exit Function
            End If
        ElseIf IsStockRateField(TaxComboDim) = False Then
            MsgBox("Please Select Current Rate ")
            Utility.Combo6.Focus()
            Exit Function
        End If

        NewTaxComboDim = Utility.Combo7.Text

        ' The new rate has no Yes/No prompt: it must be non-blank and a stock column. Both names
        ' are checked only against stock, although the same names are also used on
        ' prodstockopening.
        If NewTaxComboDim.Trim.Length = 0 Or IsStockRateField(NewTaxComboDim) = False Then
            MsgBox("Please Select New Rate")
            Utility.Combo7.Focus()
            Exit Function
        End If

        ' Each table gets three statements that swap the two columns through msrrate. First
        ' msrrate takes the current column, then the current column takes the new one, then the
        ' new column takes the saved msrrate. With current 10 and new 12, the row ends with
        ' current 12, new 10 and msrrate 10; the previous msrrate is overwritten.
        StockStr = "update stock set  msrrate  =" & TaxComboDim & " where "
        ' Filters are tried in this order. Nothing selected updates every row. Next, a parsed
        ' product number overrides group and company. Then comes group alone, then company with a
        ' blank group (even if a product name parsed to 0), then group and company together.
        If ProductGroup.Trim.Length = 0 And CompanyName.Trim.Length = 0 And ProductName.Trim.Length = 0 Then
            StockStr = "update stock set  msrrate  = " & TaxComboDim
            StockSaleRateStr = "update stock set " & TaxComboDim & " = " & NewTaxComboDim
            StockMsrRateStr = "update stock set " & NewTaxComboDim & " = msrrate"

            ProdStockOpeningStr = "update prodstockopening set  msrrate  = " & TaxComboDim
            ProdStockOpeningsaleratestr = "update prodstockopening set " & TaxComboDim & " = " & NewTaxComboDim
            ProdStockOpeningMsrRateStr = "update prodstockopening set " & NewTaxComboDim & " = msrrate"

        Else

            If Pno > 0 Then

                ' Pno above 0 limits all six statements to that one product by pno1, ignoring any
                ' group or company choice.
                StockStr = "update stock set  msrrate  = " & TaxComboDim & " where pno1 = " & Pno.ToString.Trim
                StockSaleRateStr = "update stock set " & TaxComboDim & " = " & NewTaxComboDim & " where pno1 = " & Pno.ToString.Trim
                StockMsrRateStr = "update stock set " & NewTaxComboDim & " = msrrate where pno1 = " & Pno.ToString.Trim

                ProdStockOpeningStr = "update prodstockopening set  msrrate  = " & TaxComboDim & " where pno1 = " & Pno.ToString.Trim
                ProdStockOpeningsaleratestr = "update prodstockopening set " & TaxComboDim & " = " & NewTaxComboDim & " where pno1 = " & Pno.ToString.Trim
                ProdStockOpeningMsrRateStr = "update prodstockopening set " & NewTaxComboDim & " = msrrate where pno1 = " & Pno.ToString.Trim


            Else
                If ProductGroup.Trim.Length > 0 And CompanyName.Trim.Length = 0 And ProductName.Trim.Length = 0 Then

                    ' Rows are picked through a subquery on product.groupname, with the
                    ' quote-doubled group text inside a literal.
                    StockStr = "update stock set  msrrate  = " & TaxComboDim & " where pno1 in (select product.pno1 from product where groupname = '" & ProductGroup & "')"
                    StockSaleRateStr = "update stock set " & TaxComboDim & " = " & NewTaxComboDim & " where pno1 in (select product.pno1 from product where groupname = '" & ProductGroup & "')"
                    StockMsrRateStr = "update stock set " & NewTaxComboDim & " = msrrate where pno1 in (select product.pno1 from product where groupname = '" & ProductGroup & "')"

                    ProdStockOpeningStr = "update prodstockopening set  msrrate  = " & TaxComboDim & " where pno1 in (select product.pno1 from product where groupname = '" & ProductGroup & "')"
                    ProdStockOpeningsaleratestr = "update prodstockopening set " & TaxComboDim & " = " & NewTaxComboDim & " where pno1 in (select product.pno1 from product where groupname = '" & ProductGroup & "')"
                    ProdStockOpeningMsrRateStr = "update prodstockopening set " & NewTaxComboDim & " = msrrate where pno1 in (select product.pno1 from product where groupname = '" & ProductGroup & "')"


                Else
                    If ProductGroup.Trim.Length = 0 And CompanyName.Trim.Length > 0 Then

                        ' CompNo is inserted unquoted as a number; a company entry without a
                        ' trailing number gives company = 0.
                        StockStr = "update stock set  msrrate  = " & TaxComboDim & " where pno1 in (select product.pno1 from product where company = " & CompNo.ToString.Trim & ")"
                        StockSaleRateStr = "update stock set " & TaxComboDim & " = " & NewTaxComboDim & " where pno1 in (select product.pno1 from product where company = " & CompNo.ToString.Trim & ")"
                        StockMsrRateStr = "update stock set " & NewTaxComboDim & " = msrrate where pno1 in (select product.pno1 from product where company = " & CompNo.ToString.Trim & ")"

                        ProdStockOpeningStr = "update prodstockopening set  msrrate  = " & TaxComboDim & " where pno1 in (select product.pno1 from product where company = " & CompNo.ToString.Trim & ")"
                        ProdStockOpeningsaleratestr = "update prodstockopening set " & TaxComboDim & " = " & NewTaxComboDim & " where pno1 in (select product.pno1 from product where company = " & CompNo.ToString.Trim & ")"
                        ProdStockOpeningMsrRateStr = "update prodstockopening set " & NewTaxComboDim & " = msrrate where pno1 in (select product.pno1 from product where company = " & CompNo.ToString.Trim & ")"


                    Else
                        If ProductGroup.Trim.Length > 0 And CompanyName.Trim.Length > 0 Then


                            ' Both the group and the company condition must hold in the product
                            ' subquery.
                            StockStr = "update stock set  msrrate  = " & TaxComboDim & " where pno1 in (select product.pno1 from product where groupname = '" & ProductGroup & "' and company = " & CompNo.ToString.Trim & ")"
                            StockSaleRateStr = "update stock set " & TaxComboDim & " = " & NewTaxComboDim & " where pno1 in (select product.pno1 from product where groupname = '" & ProductGroup & "' and company = " & CompNo.ToString.Trim & ")"
                            StockMsrRateStr = "update stock set " & NewTaxComboDim & " = msrrate where pno1 in (select product.pno1 from product where groupname = '" & ProductGroup & "' and company = " & CompNo.ToString.Trim & ")"

                            ProdStockOpeningStr = "update prodstockopening set  msrrate  = " & TaxComboDim & " where pno1 in (select product.pno1 from product where groupname = '" & ProductGroup & "' and company = " & CompNo.ToString.Trim & ")"
                            ProdStockOpeningsaleratestr = "update prodstockopening set " & TaxComboDim & " = " & NewTaxComboDim & " where pno1 in (select product.pno1 from product where groupname = '" & ProductGroup & "' and company = " & CompNo.ToString.Trim & ")"
                            ProdStockOpeningMsrRateStr = "update prodstockopening set " & NewTaxComboDim & " = msrrate where pno1 in (select product.pno1 from product where groupname = '" & ProductGroup & "' and company = " & CompNo.ToString.Trim & ")"


                        End If


                    End If

                End If

            End If
        End If


        ' Opening-stock rows are swapped before current stock rows. Within each table the three
        ' statements must run in this order, or one column's value is lost.
        Db.Execute(ProdStockOpeningStr)
        Db.Execute(ProdStockOpeningsaleratestr)
        Db.Execute(ProdStockOpeningMsrRateStr)

        Db.Execute(StockStr)
        Db.Execute(StockSaleRateStr)
        Db.Execute(StockMsrRateStr)

        ' Db.RecordsAffected is read once, after all six statements have run.
        MsgBox("No. Of Records Changed : " & Db.RecordsAffected)

        ProductGroup = Nothing
        ProdStockOpeningStr = Nothing
        ProdStockOpeningsaleratestr = Nothing
        ProdStockOpeningMsrRateStr = Nothing
        StockSaleRateStr = Nothing
        StockMsrRateStr = Nothing
        StockStr = Nothing
        TaxComboDim = Nothing
        RateResp = Nothing
        NewTaxComboDim = Nothing
        Sql = Nothing
        CompanyPos = 0
        CompanyName = Nothing
        CompNo = 0
        ProductName = Nothing
        Pno = 0
        Resp = Nothing
        Msgstring = Nothing
        sMsgTitle = Nothing
        intStyle = MsgBoxStyle.OkOnly

' Reached directly when the first confirmation is answered No; neither path assigns a return
' value.
NoPress:

    End Function

    ''' <summary>
    ''' Case-insensitive check that a name matches a field of the stock table definition. Any
    ''' exception while reading the fields returns False.
    ''' </summary>
    Private Function IsStockRateField(ByVal FieldName As String) As Boolean
        Try
            Dim Fld As Dao.Field
            For Each Fld In Db.TableDefs("stock").Fields
                If String.Compare(Fld.Name, FieldName, True) = 0 Then Return True
            Next
        Catch
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Prepares the utility screen for a group change. It hides the group filter and lists
    ''' companies in Combo2. It relabels the two selection combos as Old Group and New Group and
    ''' fills both from Mytable7's groupname values.
    ''' </summary>
    Sub UtilityComboAddInterChangeProductGroup()
        On Error Resume Next

        Dim Rs1 As Dao.Recordset
        Dim Sqlstr As String = String.Empty

        Utility.Combo1.Items.Clear()
        Utility.Label1.Visible = False
        Utility.Combo1.Visible = False
        Utility.Combo2.Items.Clear()

        Rs1 = Nothing
        ' Only party rows with accounttype 2 are listed, sorted by pname.
        Sqlstr = "select party.* from party where accounttype = 2  order by pname"

        Rs1 = Db.OpenRecordset(Sqlstr, Dao.RecordsetTypeEnum.dbOpenDynaset)

        If Rs1.RecordCount > 0 Then
            Rs1.MoveFirst()
        End If
        While Not Rs1.EOF
            ' Each entry is the name, three spaces and the number Val makes of pcode, the layout
            ' that ChangeProductGroup and InterChangeRates parse by taking the text after the last
            ' space.
            Utility.Combo2.Items.Add(Rs1.Fields("pname").Value & "   " & Val(Rs1.Fields("pcode").Value).ToString.Trim)
            Rs1.MoveNext()
            If Rs1.EOF Then Exit While

        End While

        Utility.Frame2.Visible = True
        Utility.Label6.Text = "Old Group"
        Utility.Label7.Text = "New Group"

        Utility.Combo6.Items.Clear()
        Utility.Combo7.Items.Clear()
        ' Combo8, read as the product filter by both actions, is emptied and not refilled here.
        Utility.Combo8.Items.Clear()

        ' Null group names become empty entries, so each list keeps one item per Mytable7 row.
        If Mytable7.RecordCount > 0 Then
            Mytable7.MoveFirst()
            Do While Not Mytable7.EOF

                If IsDBNull(Mytable7.Fields("groupname").Value) = False Then
                    Utility.Combo6.Items.Add(Mytable7.Fields("groupname").Value)
                Else
                    Utility.Combo6.Items.Add("")
                End If
                Mytable7.MoveNext()
            Loop
        End If

        If Mytable7.RecordCount > 0 Then
            ' Mytable7 is rewound again because the first loop leaves it at EOF.
            Mytable7.MoveFirst()
            Do While Not Mytable7.EOF

                If IsDBNull(Mytable7.Fields("groupname").Value) = False Then
                    Utility.Combo7.Items.Add(Mytable7.Fields("groupname").Value)
                Else
                    Utility.Combo7.Items.Add("")
                End If
                Mytable7.MoveNext()
            Loop
        End If

        Rs1 = Nothing
        Sqlstr = Nothing

    End Sub

    ''' <summary>
    ''' Renames a product group: product rows whose groupname equals the old group in Combo6 get the
    ''' new group from Combo7, optionally narrowed by company and product number.
    ''' </summary>
    Public Function ChangeProductGroup()
        On Error Resume Next

        Dim sqlstr As String = String.Empty
        Dim Sql As String = String.Empty



        Dim CompanyPos As Integer = 0
        Dim CompanyName As String = String.Empty
        Dim CompNo As Integer = 0

        Dim ProductName As String = String.Empty
        Dim Pno As Integer = 0

        Dim Resp As MsgBoxResult
        Dim GroupResp As MsgBoxResult
        Dim Msgstring As String = String.Empty
        Dim sMsgTitle As String = String.Empty
        Dim intStyle As MsgBoxStyle

        intStyle = MsgBoxStyle.YesNo + MsgBoxStyle.Question

        sMsgTitle = "Change Group In Products".Trim


        Msgstring = sMsgTitle & " !!! " & vbCr & "Are You Sure ?"

        Resp = MsgBox(Msgstring, intStyle)
        ' Answering No jumps to NoPress, so nothing is changed.
        If Resp = vbNo Then
            GoTo NoPress
        End If

        Dim TaxComboDim As String = String.Empty
        Dim NewTaxComboDim As String = String.Empty

        CompanyName = Utility.Combo2.Text

        CompNo = 0

        Sql = CompanyName

        If Sql.Trim.Length > 0 Then
            CompanyPos = Sql.LastIndexOf(" ") + 1
            ' The company and product numbers are parsed from the text after the last space, as in
            ' InterChangeRates.
            CompNo = Val(Sql.Substring(CompanyPos))
        End If

        ProductName = Utility.Combo8.Text

        Pno = 0

        Sql = ProductName

        If Sql.Trim.Length > 0 Then
            CompanyPos = Sql.LastIndexOf(" ") + 1
            Pno = Val(Sql.Substring(CompanyPos))
        End If
        TaxComboDim = Utility.Combo6.Text
        ' Both group names are quote-doubled because they go inside SQL string literals.
        TaxComboDim = TaxComboDim.Replace("'", "''")

        If TaxComboDim.Trim.Length = 0 Then
            ' A blank old group prompts with No as the default; No returns focus to Combo6 and
            ' exits.
            GroupResp = MsgBox("Please Select Old Group or" & vbCr & "You Want To Change To Product Group", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question)
            If GroupResp = vbNo Then
                Utility.Combo6.Focus()
                Exit Function
            End If
        End If

        NewTaxComboDim = Utility.Combo7.Text
        NewTaxComboDim = NewTaxComboDim.Replace("'", "''")

        ' A new group is required in every case.
        If NewTaxComboDim.Trim.Length = 0 Then
            MsgBox("Please Select New TaxPlan")
            Utility.Combo7.Focus()
            Exit Function
        End If

        ' The UPDATE text is built only when an old group is given. Every branch keeps the old
        ' group in the condition, so only rows currently in that group change.
        If TaxComboDim.Trim.Length > 0 Then
            sqlstr = "update product set groupname = '" & NewTaxComboDim & "' where "
            If CompanyName.Trim.Length = 0 And ProductName.Trim.Length = 0 Then
                sqlstr = sqlstr & " groupname='" & TaxComboDim & "'"
            Else
                ' With old "TILES", new "TILE" and company "ACME   17", this branch yields update
                ' product set groupname = 'TILE' where  groupname='TILES' and company = 17.
                If CompanyName.Trim.Length > 0 And ProductName.Trim.Length = 0 Then

                    sqlstr = sqlstr & " groupname='" & TaxComboDim & "' and company = " & CompNo.ToString.Trim
                Else
                    If CompanyName.Trim.Length = 0 And ProductName.Trim.Length > 0 Then

                        ' The product branch matches pno1 against Pno, which is 0 if the product
                        ' entry has no trailing number.
                        sqlstr = sqlstr & " groupname='" & TaxComboDim & "' and pno1 = " & Pno.ToString.Trim

                    Else
                        If CompanyName.Trim.Length > 0 And ProductName.Trim.Length > 0 Then


                            sqlstr = sqlstr & " groupname='" & TaxComboDim & "' and company = " & CompNo.ToString.Trim & " And pno1 = " & Pno.ToString.Trim & ""
                        End If
                    End If
                End If
            End If
        End If

        Db.Execute(sqlstr)

        ' The message does not report how many rows changed.
        MsgBox("Product Group Changed Successfully")

        sqlstr = Nothing
        NewTaxComboDim = Nothing
        GroupResp = Nothing
        TaxComboDim = Nothing

        CompanyPos = 0
        CompanyName = Nothing
        CompNo = 0

        ProductName = Nothing
        Pno = 0
        Sql = Nothing

        Resp = Nothing
        Msgstring = Nothing
        sMsgTitle = Nothing
        intStyle = MsgBoxStyle.OkOnly

' Reached directly when the first confirmation is answered No.
NoPress:

    End Function


End Module
