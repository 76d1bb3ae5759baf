' Shows a batch picker grid for the product whose number is in the form's txtpno box, once a
' product name has been entered. Three purchase parameters in parameter2 decide whether the
' purchase rate, scheme and net rate columns get a normal width or are squeezed to one twip. Each
' stock row for the product becomes one grid row, but only when Mytable8 has a matching pack
' record. The scheme cell is rebuilt from transferindetail rows for the same product and batch,
' joining text schemes and reduced billed+free ratios with " / ".
Option Strict Off
Option Explicit On

Imports ADODB
Imports ELDETRO.KbModCommonForAll

Partial Module Module6001
    ''' <summary>
    ''' Form6001 is late bound, so every control named under With must exist on the passed form. The
    ''' sub either hides frameBatch and focuses txtBatch, or fills MSHFLEXBATCH and gives it focus.
    ''' </summary>
    Public Sub OrderInBatchShow(ByVal Form6001 As Object)
        ' Any runtime error moves on to the next statement, so a bad value or a failed lookup
        ' leaves a cell unset instead of stopping the fill.
        On Error Resume Next
        Dim Str As String
        Dim NewStr As String
        Dim ValueSup As String
        Dim PRate As String
        Dim RecNO As Integer
        Dim NoOfColumnsRep As Integer
        Dim LastRow As Integer
        Dim GRow As Integer
        Dim PartyName As String
        Dim PartyName1 As String
        Dim Qty1 As String
        Dim Qty2 As String
        Dim RowFilled As Integer
        Dim TempNoOFColumns As Integer
        ' Header captions go into slots 1 to 12, with slot 0 unused; header cell GRow later reads
        ' ColList(GRow + 1).
        Dim ColList(12) As String
        Dim ShowSchemeCol As Object
        Dim ShowPRateCol As Boolean
        Dim ShowNetRateCol As Object
        Dim PRateWExciseStyle2or3 As Integer
        Dim TempBatchNoScheme As Integer
        Dim TempBatchNoScheme1 As String
        Dim ShowDistCol, ShowSchCol, TempShowSchCol, TempBatchNoScheme1PNO1 As Integer
        Dim CurrPNO1 As Integer
        Dim TempCurrPNO1 As Integer
        Dim SaleRatePSR As Integer
        Dim Tmscheme As String
        Dim tmDisc As Double
        Dim tmScheme1 As String
        Dim i As Double, j As Integer
        Dim Numr, Denr As Integer
        Dim TmQty1, TmQty12 As Double

        Str = String.Empty
        NewStr = String.Empty
        ValueSup = String.Empty
        PRate = String.Empty
        Qty1 = String.Empty
        Qty2 = String.Empty
        SaleRatePSR = 0
        With Form6001
            NewStr = .txtPrdName.Text
            ' An empty product name ends the sub before any query runs and leaves the grid and
            ' frame as they were.
            If NewStr = "" Then Exit Sub

            ' Val turns a blank or non-numeric entry into 0, so the stock query below then looks
            ' for pno1=0.
            CurrPNO1 = Val(.txtpno.Text)

            ValueSup = NewStr.Trim()

            'ValueSup is the string after trimming spaces


            Str = "select 'PRATE' as TYPE, FieldValue1 from parameter2 where FieldName1='PURCHASERATE' And FiledUsedName='Purchase' " & _
                  "Union All " & _
                  "select 'SCH' as TYPE, FieldValue1 from parameter2 where FieldName1='SCHEME' And FiledUsedName='Purchase' " & _
                  "Union All " & _
                  "select 'NETRT' as TYPE, FieldValue1 from parameter2 where FieldName1='NETRATE' And FiledUsedName='Purchase'"
            Dim Dt1 As DataTable
            Dim Dr1, Dr13 As DataRow

            Dt1 = pmsFillDataTable(Str, G_Con.ConnectionString)

            ShowNetRateCol = False
            ShowPRateCol = False
            ShowSchemeCol = False


            ' Each TYPE row can only switch its own flag on. A flag whose row is absent stays
            ' False, unless the query returns no rows at all.
            If Dt1.Rows.Count > 0 Then
                For Each Dr13 In Dt1.Rows
                    If ((Dr13("TYPE")).ToString = "PRATE") Then
                        If (Val(Dr13("FieldValue1")) = True) Then
                            ShowPRateCol = True
                        End If
                    ElseIf ((Dr13("TYPE")).ToString = "SCH") Then
                        If (Val(Dr13("FieldValue1")) = True) Then
                            ShowSchemeCol = True
                        End If
                    ElseIf ((Dr13("TYPE")).ToString = "NETRT") Then
                        If (Val(Dr13("FieldValue1")) = True) Then
                            ShowNetRateCol = True
                        End If
                    End If
                Next
            Else
                ' With no purchase parameters on record, all three optional columns are shown at
                ' full width.
                ShowNetRateCol = True
                ShowPRateCol = True
                ShowSchemeCol = True
            End If


            ' Newest batches come first because the rows are ordered by pno2 descending.
            Str = "select pno1,mfgdate,expdate,batchno,quantity,ActualRate,excise,PRateWExcise," & _
                   "purchaserate,salerate,mrp,msrrate,instrate,netrate,traderate " & _
                   "from stock where pno1=" & CurrPNO1.ToString.Trim & " order by pno2 desc"

            Dim Dt As DataTable
            Dim Dr As DataRow
            Dim Dr12 As DataRow

            Dt = pmsFillDataTable(Str, G_Con.ConnectionString)
            LastRow = Dt.Rows.Count

            ' With no stock for the product there is nothing to pick, so the frame is hidden and
            ' focus goes to manual batch entry.
            If LastRow = 0 Then
                .frameBatch.Visible = False
                .txtBatch.Focus()
            Else


                .frameBatch.Visible = True
                ' The grid is cleared and left without fixed columns before it is rebuilt, so
                ' nothing from a previously shown product remains.
                .MSHFLEXBATCH.Clear()
                .MSHFLEXBATCH.FixedCols = 0
                ' The counter is used as a 1-based index here. With the expiry option on it ends
                ' at 11, giving 11 columns, and with it off it ends at 10.
                TempNoOFColumns = 1
                ColList(TempNoOFColumns) = "P No."
                TempNoOFColumns = TempNoOFColumns + 1
                ColList(TempNoOFColumns) = "Packing"
                If GetParameterDataTable("useexpdate", False, 0) = True Then
                    TempNoOFColumns = TempNoOFColumns + 1
                    ColList(TempNoOFColumns) = "Exp. Date"
                End If
                TempNoOFColumns = TempNoOFColumns + 1

                ColList(TempNoOFColumns) = pms.batchName()

                TempNoOFColumns = TempNoOFColumns + 1
                ColList(TempNoOFColumns) = "Quantity"
                TempNoOFColumns = TempNoOFColumns + 1
                ColList(TempNoOFColumns) = "P. Rate"
                TempNoOFColumns = TempNoOFColumns + 1
                ColList(TempNoOFColumns) = "S. Rate"


                TempNoOFColumns = TempNoOFColumns + 1

                ColList(TempNoOFColumns) = "M.R.P."
                TempNoOFColumns = TempNoOFColumns + 1
                ColList(TempNoOFColumns) = "Scheme"
                TempNoOFColumns = TempNoOFColumns + 1
                ColList(TempNoOFColumns) = "Dis%"
                TempNoOFColumns = TempNoOFColumns + 1
                ColList(TempNoOFColumns) = "Net Rate"

                ' The column count equals the last index used, which works only because ColList
                ' starts at slot 1.
                .MSHFLEXBATCH.set_Cols(TempNoOFColumns)
                ' One header row plus one row per stock record, plus one more. Records skipped by
                ' the Mytable8 check below leave trailing blank rows.
                .MSHFLEXBATCH.Rows = LastRow + 2
                For GRow = 0 To TempNoOFColumns - 1
                    .MSHFLEXBATCH.Col = GRow
                    .MSHFLEXBATCH.Row = 0
                    .MSHFLEXBATCH.Text = ColList(GRow + 1)
                Next GRow
                ' Data rows start at 1, under the header row at 0.
                RowFilled = 1


                ' TempNoOFColumns is reset to 0 for each record and now acts as the 0-based grid
                ' column, advanced after each cell.
                For Each Dr In Dt.Rows
                    TempNoOFColumns = 0
                    ' Only records whose pno1 is found by this seek are shown, and only those
                    ' advance RowFilled.
                    pms.Mytable8.Seek("=", Dr("pno1"))
                    If pms.Mytable8.NoMatch = False Then
                        .MSHFLEXBATCH.set_TextMatrix(RowFilled, TempNoOFColumns, Val(Dr("pno1").ToString))
                        .MSHFLEXBATCH.set_ColWidth(TempNoOFColumns, 800)
                        TempNoOFColumns = TempNoOFColumns + 1

                        .MSHFLEXBATCH.set_TextMatrix(RowFilled, TempNoOFColumns, _
                            pms.Mytable8.Fields("pack1").Value.ToString.Trim & " X " & pms.Mytable8.Fields("pack2").Value.ToString.Trim)

                        .MSHFLEXBATCH.set_ColWidth(TempNoOFColumns, 1000)
                        TempNoOFColumns = TempNoOFColumns + 1

                        ' This must test the same parameter as the header, or the cells would
                        ' shift against their captions.
                        If GetParameterDataTable("useexpdate", False, 0) = True Then
                            .MSHFLEXBATCH.set_TextMatrix(RowFilled, TempNoOFColumns, Format(CDate(Dr("expdate")), "MM/yyyy"))
                            .MSHFLEXBATCH.set_ColWidth(TempNoOFColumns, 1000)
                            TempNoOFColumns = TempNoOFColumns + 1
                        End If
                        .MSHFLEXBATCH.set_TextMatrix(RowFilled, TempNoOFColumns, If(IsDBNull(Dr("batchno")) = True, "", Dr("batchno").ToString))

                        .MSHFLEXBATCH.set_ColWidth(TempNoOFColumns, 1100)
                        TempNoOFColumns = TempNoOFColumns + 1


                        ' A whole quantity such as 12 is shown as 12, while 12.5 goes through the
                        ' format mask and shows as 12.5 with up to three decimals.
                        If Int(Val(Dr("quantity"))) = Val(Dr("quantity")) Then
                            .MSHFLEXBATCH.set_TextMatrix(RowFilled, TempNoOFColumns, Val(Dr("quantity")))
                        Else
                            .MSHFLEXBATCH.set_TextMatrix(RowFilled, TempNoOFColumns, Format(Val(Dr("quantity")), "########0.0##"))
                        End If

                        .MSHFLEXBATCH.set_ColWidth(5, 900)
                        TempNoOFColumns = TempNoOFColumns + 1

                        ' A DBNull purchase-rate style is treated as style 0, which falls into the
                        ' Else branch below.
                        PRateWExciseStyle2or3 = If(IsDBNull(GetParameterDataTable("PurRateStyle", False, 0)), 0, Val(GetParameterDataTable("PurRateStyle", False, 0)))

                        ' Under styles 2 and 3 the first positive value wins, checked in order:
                        ' actualrate, then PRateWExcise, then purchaserate plus excise. For
                        ' example, actualrate 0 and PRateWExcise 0 with purchaserate 40 and excise
                        ' 5 gives 45.
                        If PRateWExciseStyle2or3 = 2 Or PRateWExciseStyle2or3 = 3 Then


                            If IsDBNull(Dr("actualrate")) = False AndAlso Val(Dr("actualrate")) > 0 Then
                                .MSHFLEXBATCH.set_TextMatrix(RowFilled, TempNoOFColumns, pms.DecimalUpto24Num(Val(Dr("actualrate"))))

                            Else
                                If IsDBNull(Dr("PRateWExcise")) = False AndAlso Val(Dr("PRateWExcise")) > 0 Then

                                    .MSHFLEXBATCH.set_TextMatrix(RowFilled, TempNoOFColumns, pms.DecimalUpto24Num(Val(Dr("PRateWExcise"))))
                                Else
                                    .MSHFLEXBATCH.set_TextMatrix(RowFilled, TempNoOFColumns, pms.DecimalUpto24Num(Val(Dr("purchaserate")) + _
                                                                                                                If(IsDBNull(Dr("excise")) = True, 0, Val(Dr("excise")))))
                                End If
                            End If
                        Else
                            ' Other styles skip actualrate and use PRateWExcise when it is
                            ' positive, otherwise purchaserate plus excise, with a null excise
                            ' counted as 0.
                            If IsDBNull(Dr("PRateWExcise")) = False AndAlso Val(Dr("PRateWExcise")) > 0 Then
                                .MSHFLEXBATCH.set_TextMatrix(RowFilled, TempNoOFColumns, pms.DecimalUpto24Num(Val(Dr("PRateWExcise"))))
                            Else
                                .MSHFLEXBATCH.set_TextMatrix(RowFilled, TempNoOFColumns, pms.DecimalUpto24Num(Val(Dr("purchaserate")) + _
                                                                                                            If(IsDBNull(Dr("excise")) = True, 0, Val(Dr("excise")))))
                            End If

                            ' Text6 is overwritten for each stock record shown, so it ends up with
                            ' the sale rate plus excise of the last matched record.
                            .Text6.Text = pms.DecimalUpto24Num(Val(Dr("salerate")) + If(IsDBNull(Dr("excise")) = True, 0, Val(Dr("excise"))))
                        End If


                        ' A width of 1 keeps the cell filled but effectively hides the column, so
                        ' later code can still read it by position.
                        If ShowPRateCol = True Then
                            .MSHFLEXBATCH.set_ColWidth(TempNoOFColumns, 1000)
                        Else
                            .MSHFLEXBATCH.set_ColWidth(TempNoOFColumns, 1)
                        End If
                        .MSHFLEXBATCH.set_ColAlignment(TempNoOFColumns, 7)
                        TempNoOFColumns = TempNoOFColumns + 1


                        ' The key comes from RecNO, which this sub never assigns, so the seek
                        ' looks up its default value of 0.
                        Mytable3.Seek("=", RecNO)
                        If Mytable3.NoMatch = False Then
                            PRate = If(IsDBNull(Mytable3.Fields("billingon").Value) = True, "salerate", Mytable3.Fields("billingon").Value.ToString.Trim)
                        Else
                            PRate = "salerate"
                        End If


                        ' PRate holds a column name, taken from billingon or defaulting to
                        ' "salerate". It has to be one of the columns selected from stock for the
                        ' value to be read.
                        .MSHFLEXBATCH.set_TextMatrix(RowFilled, TempNoOFColumns, pms.DecimalUpto24Num(Val(Dr(PRate))))
                        .MSHFLEXBATCH.set_ColWidth(TempNoOFColumns, 1000)
                        .MSHFLEXBATCH.set_ColAlignment(TempNoOFColumns, 7)
                        TempNoOFColumns = TempNoOFColumns + 1
                        ' MRP always shows two decimals, for example 120 becomes 120.00.
                        .MSHFLEXBATCH.set_TextMatrix(RowFilled, TempNoOFColumns, Format(Val(Dr("mrp")), "########0.00"))
                        .MSHFLEXBATCH.set_ColWidth(TempNoOFColumns, 1000)
                        .MSHFLEXBATCH.set_ColAlignment(TempNoOFColumns, 7)
                        TempNoOFColumns = TempNoOFColumns + 1
                        .MSHFLEXBATCH.set_TextMatrix(RowFilled, TempNoOFColumns, If(IsDBNull(Dr("scheme")) = True, "", Dr("scheme").ToString))
                        TempBatchNoScheme = Val(Dr("pno1"))
                        TempBatchNoScheme1 = If(IsDBNull(Dr("batchno")) = True, "", Dr("batchno").ToString)

                        Tmscheme = ""
                        tmDisc = 0
                        ' Doubling any single quote in the batch number keeps it inside the SQL
                        ' string literal.
                        tmScheme1 = "select scheme,qtyfree,qtybilled,discountper from transferindetail where (pno1=" & TempBatchNoScheme.ToString.Trim & " and batchno='" & TempBatchNoScheme1.Trim.Replace("'", "''") & "')"

                        Dim Dt12 As DataTable
                        Dt12 = pmsFillDataTable(tmScheme1, G_Con.ConnectionString)

                        ' Text schemes and computed ratios are appended in row order, separated by
                        ' " / ".
                        For Each Dr12 In Dt12.Rows
                            If Dr12("scheme").ToString.Trim.Length > 0 Then
                                If Tmscheme.Length > 0 Then
                                    Tmscheme = Tmscheme & " / " & Dr12("scheme").ToString
                                Else
                                    Tmscheme = Dr12("scheme").ToString
                                End If
                            Else
                                ' A row without scheme text adds a billed+free ratio only when
                                ' qtyfree is positive. Rows with no free quantity add nothing to
                                ' the text.
                                If Val(Dr12("qtyfree")) > 0 Then
                                    TmQty1 = Int(Dr12("qtybilled"))
                                    TmQty12 = Int(Dr12("qtyfree"))
                                    i = Math.Min(TmQty1, TmQty12)
                                    ' When billed is an exact multiple of free, the ratio becomes
                                    ' n+1. For example, billed 10 and free 2 gives 5+1.
                                    If TmQty1 Mod TmQty12 = 0 Then
                                        TmQty1 = TmQty1 / TmQty12
                                        TmQty12 = 1
                                    End If
                                    Numr = TmQty1
                                    Denr = TmQty12

                                    ' Each divisor j from 2 up to the smaller quantity is tried
                                    ' once. For example, billed 6 and free 4 becomes 3+2 at j=2,
                                    ' and j=3 and j=4 then divide neither number.
                                    For j = 2 To i
                                        If Numr Mod j = 0 AndAlso Denr Mod j = 0 Then
                                            Numr = Numr / j
                                            Denr = Denr / j
                                        End If
                                    Next


                                    If Tmscheme.Length > 0 Then
                                        Tmscheme = Tmscheme & " / " & Numr & "+" & Denr
                                    Else
                                        Tmscheme = Numr & "+" & Denr
                                    End If

                                End If
                            End If
                            ' The discount is overwritten for each row, so Dis% shows the
                            ' discountper of the last transferindetail row read.
                            tmDisc = Val(Dr12("discountper"))
                        Next

                        ' The stock scheme cell is replaced only by a non-empty built scheme other
                        ' than "0". Otherwise it keeps what was written above.
                        If Tmscheme <> "" Then
                            If Tmscheme <> "0" Then
                                .MSHFLEXBATCH.set_TextMatrix(RowFilled, TempNoOFColumns, Tmscheme)
                            End If
                        End If

                        If ShowSchemeCol = True Then
                            .MSHFLEXBATCH.set_ColWidth(TempNoOFColumns, 1000)
                        Else
                            .MSHFLEXBATCH.set_ColWidth(TempNoOFColumns, 1)
                        End If
                        TempNoOFColumns = TempNoOFColumns + 1
                        ' A record with no transferindetail rows shows a discount of 0.
                        .MSHFLEXBATCH.set_TextMatrix(RowFilled, TempNoOFColumns, tmDisc)
                        .MSHFLEXBATCH.set_ColWidth(TempNoOFColumns, 800)
                        TempNoOFColumns = TempNoOFColumns + 1
                        .MSHFLEXBATCH.set_TextMatrix(RowFilled, TempNoOFColumns, pms.DecimalUpto24Num(Val(Dr("netrate"))))


                        ' As with the purchase rate, the net rate column is always filled and is
                        ' only narrowed to one twip when hidden.
                        If ShowNetRateCol = True Then
                            .MSHFLEXBATCH.set_ColWidth(TempNoOFColumns, 1000)
                        Else
                            .MSHFLEXBATCH.set_ColWidth(TempNoOFColumns, 1)
                        End If
                        .MSHFLEXBATCH.set_ColAlignment(TempNoOFColumns, 7)
                        TempNoOFColumns = TempNoOFColumns + 1

                        ' The row advances only for records that matched Mytable8, so skipped
                        ' records leave no gaps between filled rows.
                        RowFilled = RowFilled + 1
                    End If
                Next

                ' The current cell is placed on the first data row's first column, so keyboard
                ' picking starts at the newest batch.
                .MSHFLEXBATCH.Col = 0
                .MSHFLEXBATCH.Row = 1

                ' Focus and front placement are applied only when the grid is visible.
                If .MSHFLEXBATCH.Visible = True Then
                    .MSHFLEXBATCH.Focus()
                    .MSHFLEXBATCH.BringToFront()
                End If

            End If


        End With
    End Sub
End Module
