' Lets the stock-opening form copy a grid row as a new batch of the same product, and turn the
' selected grid cell into a filter condition. The three criteria builders share one pattern. Each
' reads flex.Row and flex.Col and maps that column to a table field for its grid layout: opening
' stock, product master or all stock. Text values are quoted with single quotes doubled, and the
' condition is appended to TxtCreteria. Conditions build up across calls, so picking several cells
' in turn produces an AND chain. Callers read that chain from TxtCreteria, because the builders
' never assign their return value.
Partial Friend Class Sk_FrmProdStockOpening
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies the selected row into a new last row so another batch of the same product can be
    ''' entered. The batch column is left blank for the user to fill in.
    ''' </summary>
    Public Sub RkNewBatchCreateSameproduct()
        ' A failing cell access is skipped, and the copy goes on with the next column.
        On Error Resume Next
        Dim col, Lrow, Row As Int32
        MSHFlexGrid1.Rows = MSHFlexGrid1.Rows + 1
        ' Despite its name, col holds the index of the newly added row; Row is the current
        ' selection. Example: with 5 rows before the increment, there are 6 after, and the copy
        ' goes to row 5.
        col = MSHFlexGrid1.Rows - 1
        Row = MSHFlexGrid1.Row
        MSHFlexGrid1.TextMatrix(col, 0) = Trim(MSHFlexGrid1.TextMatrix(Row, 0))
        ' Column 1 is the batch column; leaving it empty is what makes the new row a separate
        ' batch.
        MSHFlexGrid1.TextMatrix(col, 1) = ""
        MSHFlexGrid1.TextMatrix(col, 2) = MSHFlexGrid1.TextMatrix(Row, 2)
        ' Val turns the numeric columns into numbers, so blank or non-numeric text becomes 0 and
        ' "12.5kg" becomes 12.5. Text columns are trimmed instead, and columns 2, 17 and 28 are
        ' copied exactly as they are.
        MSHFlexGrid1.TextMatrix(col, 3) = Val(MSHFlexGrid1.TextMatrix(Row, 3))
        MSHFlexGrid1.TextMatrix(col, 4) = Val(MSHFlexGrid1.TextMatrix(Row, 4))
        MSHFlexGrid1.TextMatrix(col, 5) = Val(MSHFlexGrid1.TextMatrix(Row, 5))
        MSHFlexGrid1.TextMatrix(col, 6) = Val(MSHFlexGrid1.TextMatrix(Row, 6))
        MSHFlexGrid1.TextMatrix(col, 7) = Val(MSHFlexGrid1.TextMatrix(Row, 7))
        MSHFlexGrid1.TextMatrix(col, 8) = Val(MSHFlexGrid1.TextMatrix(Row, 8))
        MSHFlexGrid1.TextMatrix(col, 9) = Val(MSHFlexGrid1.TextMatrix(Row, 9))
        MSHFlexGrid1.TextMatrix(col, 10) = Val(MSHFlexGrid1.TextMatrix(Row, 10))
        MSHFlexGrid1.TextMatrix(col, 11) = Trim(MSHFlexGrid1.TextMatrix(Row, 11))
        MSHFlexGrid1.TextMatrix(col, 12) = Val(MSHFlexGrid1.TextMatrix(Row, 12))
        MSHFlexGrid1.TextMatrix(col, 13) = Val(MSHFlexGrid1.TextMatrix(Row, 13))
        MSHFlexGrid1.TextMatrix(col, 14) = Val(MSHFlexGrid1.TextMatrix(Row, 14))
        MSHFlexGrid1.TextMatrix(col, 15) = Val(MSHFlexGrid1.TextMatrix(Row, 15))
        MSHFlexGrid1.TextMatrix(col, 16) = Trim(MSHFlexGrid1.TextMatrix(Row, 16))
        MSHFlexGrid1.TextMatrix(col, 17) = MSHFlexGrid1.TextMatrix(Row, 17)
        MSHFlexGrid1.TextMatrix(col, 18) = Trim(MSHFlexGrid1.TextMatrix(Row, 18))
        MSHFlexGrid1.TextMatrix(col, 19) = Val(MSHFlexGrid1.TextMatrix(Row, 19))
        MSHFlexGrid1.TextMatrix(col, 20) = Val(MSHFlexGrid1.TextMatrix(Row, 20))
        MSHFlexGrid1.TextMatrix(col, 21) = Val(MSHFlexGrid1.TextMatrix(Row, 21))
        MSHFlexGrid1.TextMatrix(col, 22) = Val(MSHFlexGrid1.TextMatrix(Row, 22))
        MSHFlexGrid1.TextMatrix(col, 23) = Trim(MSHFlexGrid1.TextMatrix(Row, 23))
        MSHFlexGrid1.TextMatrix(col, 24) = Trim(MSHFlexGrid1.TextMatrix(Row, 24))
        MSHFlexGrid1.TextMatrix(col, 25) = Trim(MSHFlexGrid1.TextMatrix(Row, 25))
        MSHFlexGrid1.TextMatrix(col, 26) = Trim(MSHFlexGrid1.TextMatrix(Row, 26))
        MSHFlexGrid1.TextMatrix(col, 27) = Trim(MSHFlexGrid1.TextMatrix(Row, 27))
        MSHFlexGrid1.TextMatrix(col, 28) = MSHFlexGrid1.TextMatrix(Row, 28)
        MSHFlexGrid1.TextMatrix(col, 29) = Val(MSHFlexGrid1.TextMatrix(Row, 29))
        MSHFlexGrid1.TextMatrix(col, 30) = Val(MSHFlexGrid1.TextMatrix(Row, 30))
        MSHFlexGrid1.TextMatrix(col, 31) = Trim(MSHFlexGrid1.TextMatrix(Row, 31))
        MSHFlexGrid1.TextMatrix(col, 32) = Trim(MSHFlexGrid1.TextMatrix(Row, 32))
        MSHFlexGrid1.TextMatrix(col, 33) = Trim(MSHFlexGrid1.TextMatrix(Row, 33))
        MSHFlexGrid1.TextMatrix(col, 34) = Trim(MSHFlexGrid1.TextMatrix(Row, 34))
        MSHFlexGrid1.TextMatrix(col, 35) = Trim(MSHFlexGrid1.TextMatrix(Row, 35))
        ' Selects column 0 of the new row and scrolls it to the top, so the user starts typing on
        ' the copy.
        MSHFlexGrid1.Row = MSHFlexGrid1.Rows - 1
        MSHFlexGrid1.Col = 0
        MSHFlexGrid1.TopRow = MSHFlexGrid1.Rows - 1
        MSHFlexGrid1.Focus()
        ' The label counts every row except the first. With 6 rows it reads "TOTAL :5".
        Lrow = MSHFlexGrid1.Rows - 1
        Label13.Text = "TOTAL :" & Val(Lrow)
        Lrow = 0
        col = 0
        Row = 0
    End Sub

    ''' <summary>
    ''' Builds one condition on the opening-stock query for the selected cell. Example: column 0
    ''' holding ABC'S gives product.pname='ABC''S'.
    ''' </summary>
    Private Function RkPrepareCreteria(ByRef flex As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid) As String
        ' ErrP only resumes at the next statement, so this acts like On Error Resume Next.
        On Error GoTo ErrP
        Dim TStr As String = String.Empty, Row As Int32

        Row = flex.Row

        If flex.Col = 0 Then
            TStr = "product.pname='" & Replace(flex.TextMatrix(Row, 0), "'", "''") & "'"
        ElseIf flex.Col = 1 Then
            TStr = "prodstockopening.Batchno='" & Replace(flex.TextMatrix(Row, 1), "'", "''") & "'"
        ElseIf flex.Col = 2 Then
            ' The expiry date is compared as dd/MM/yyyy text. When pms.UseDateInDMY is off, the
            ' cell holds only month and year, so "01/" is put in front to make the first day of
            ' that month. When it is on, the cell text is used as it is.
            TStr = "Format(prodstockopening.Expdate,'dd/MM/yyyy')='" & If(pms.UseDateInDMY, "", "01/") & Replace(flex.TextMatrix(Row, 2), "'", "''") & "'"
        ElseIf flex.Col = 3 Then
            ' For the "PMSR" project type the strip quantity field is used; any other type uses
            ' the plain quantity field.
            If asProjectType() = "PMSR" Then
                ' Numeric cells go into the condition without quotes or escaping, so the cell must
                ' hold a plain number for the condition to parse.
                TStr = "prodstockopening.Quantitystrip=" & flex.TextMatrix(Row, 3) & ""
            Else
                TStr = "prodstockopening.quantity=" & flex.TextMatrix(Row, 3) & ""
            End If
        ElseIf flex.Col = 4 Then
                TStr = "prodstockopening.quantityfree=" & flex.TextMatrix(Row, 4) & ""
        ElseIf flex.Col = 5 Then
            If asProjectType() = "PMSR" Then
                TStr = "prodstockopening.Quantitytab=" & flex.TextMatrix(Row, 5) & ""
            Else
                ' For types other than PMSR, column 5 clears the conditions gathered so far. Since
                ' TStr stays empty, the box ends up empty.
                Me.TxtCreteria.Text = ""
            End If
        ElseIf flex.Col = 6 Then
                ' The stored rate is formatted to two decimals in the query before it is compared
                ' with the cell value. The same applies to every rate column below.
                TStr = "Format(prodstockopening.mrp,'########0.00')=" & flex.TextMatrix(Row, 6) & ""
        ElseIf flex.Col = 7 Then
                TStr = "Format(prodstockopening.salerate,'########0.00')=" & flex.TextMatrix(Row, 7) & ""
        ElseIf flex.Col = 8 Then
                TStr = "Format(prodstockopening.traderate,'########0.00')=" & flex.TextMatrix(Row, 8) & ""
        ElseIf flex.Col = 9 Then
                TStr = "Format(prodstockopening.instrate,'########0.00')=" & flex.TextMatrix(Row, 9) & ""
        ElseIf flex.Col = 10 Then
            TStr = "Format(prodstockopening.purchaserate,'########0.00')=" & flex.TextMatrix(Row, 10) & ""
        ElseIf flex.Col = 11 Then
            TStr = "prodstockopening.Scheme='" & Replace(flex.TextMatrix(Row, 11), "'", "''") & "'"
        ElseIf flex.Col = 12 Then
            TStr = "prodstockopening.discount=" & flex.TextMatrix(Row, 12) & ""
        ElseIf flex.Col = 13 Then
            TStr = "prodstockopening.Excise=" & flex.TextMatrix(Row, 13) & ""
        ElseIf flex.Col = 14 Then
                TStr = "Format(prodstockopening.Netrate,'########0.00')=" & flex.TextMatrix(Row, 14) & ""
        ElseIf flex.Col = 15 Then
            ' When RdbOpStockWithNoStockPrd is checked, Pno1 is read from Product; otherwise it is
            ' read from prodstockopening. Column 26 switches between Party_1 and Party the same
            ' way.
            If Me.RdbOpStockWithNoStockPrd.Checked Then
                TStr = "Product.Pno1=" & flex.TextMatrix(Row, 15) & ""
            Else
                TStr = "prodstockopening.Pno1=" & flex.TextMatrix(Row, 15) & ""
            End If
        ElseIf flex.Col = 16 Then
            TStr = "prodstockopening.godownname='" & Replace(flex.TextMatrix(Row, 16), "'", "''") & "'"
        ElseIf flex.Col = 23 Then
            TStr = "product.groupname='" & Replace(flex.TextMatrix(flex.Row, 23), "'", "''") & "'"
        ElseIf flex.Col = 24 Then
            TStr = "Party.Pname='" & Replace(flex.TextMatrix(flex.Row, 24), "'", "''") & "'"
        ElseIf flex.Col = 25 Then
            TStr = "product.Rack='" & Replace(flex.TextMatrix(flex.Row, 25), "'", "''") & "'"
        ElseIf flex.Col = 26 Then
            If Me.RdbOpStockWithNoStockPrd.Checked Then
                TStr = "Party_1.Pname='" & Replace(flex.TextMatrix(flex.Row, 26), "'", "''") & "'"
            Else
                TStr = "Party.Pname='" & Replace(flex.TextMatrix(flex.Row, 26), "'", "''") & "'"
            End If
        ElseIf flex.Col = 31 Then
            TStr = "prodstockopening.SALETAX='" & Replace(flex.TextMatrix(flex.Row, 31), "'", "''") & "'"
        ElseIf flex.Col = 32 Then
            TStr = "prodstockopening.ToutTax='" & Replace(flex.TextMatrix(flex.Row, 32), "'", "''") & "'"
        ElseIf flex.Col = 33 Then
            TStr = "prodstockopening.PURCHASETAX='" & Replace(flex.TextMatrix(flex.Row, 33), "'", "''") & "'"
        ElseIf flex.Col = 34 Then
            TStr = "prodstockopening.TinTax='" & Replace(flex.TextMatrix(flex.Row, 34), "'", "''") & "'"
        End If
        ' A new condition is joined to earlier ones with " and  "; the first one stands alone.
        ' Example: picking name, then batch, gives "product.pname='X' and
        ' prodstockopening.Batchno='B1'".
        If Me.TxtCreteria.Text <> "" Then
            Me.TxtCreteria.Text = Me.TxtCreteria.Text & " and  " & TStr
        Else
            Me.TxtCreteria.Text = TStr
        End If
        ' Clears the locals only. The return value is never set, so callers get Nothing and must
        ' read TxtCreteria.
        TStr = Nothing
        Row = Nothing
        Exit Function
ErrP:
        Resume Next
    End Function
    ''' <summary>
    ''' Applies the same pattern to the product-master grid, whose columns map to product, party,
    ''' unit and ProdLevel4 fields.
    ''' </summary>
    Private Function RkPrepareProductCreteria(ByRef flex As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid) As String
        ' A failing cell read is skipped and the next statement runs.
        On Error Resume Next
        Dim TStr As String = String.Empty, Row As Int32

        Row = flex.Row

        If flex.Col = 0 Then
            TStr = "product.pname='" & Replace(flex.TextMatrix(Row, 0), "'", "''") & "'"
        ElseIf flex.Col = 1 Then
            TStr = "product.pno='" & Replace(flex.TextMatrix(Row, 1), "'", "''") & "'"
        ElseIf flex.Col = 2 Then
            ' Pack sizes and the other numeric product fields are inserted unquoted, like the
            ' numeric columns above.
            TStr = "product.pack1=" & flex.TextMatrix(Row, 2) & ""
        ElseIf flex.Col = 3 Then
            TStr = "product.pack2=" & flex.TextMatrix(Row, 3) & ""
        ElseIf flex.Col = 4 Then
            TStr = "party.pname='" & Replace(flex.TextMatrix(Row, 4), "'", "''") & "'"
        ElseIf flex.Col = 5 Then
            TStr = "product.mfg='" & Replace(flex.TextMatrix(Row, 5), "'", "''") & "'"
        ElseIf flex.Col = 6 Then
            TStr = "product.Rack='" & Replace(flex.TextMatrix(Row, 6), "'", "''") & "'"
        ElseIf flex.Col = 7 Then
            TStr = "product.Minimum=" & flex.TextMatrix(Row, 7) & ""
        ElseIf flex.Col = 8 Then
            TStr = "product.Maximum=" & flex.TextMatrix(Row, 8) & ""
        ElseIf flex.Col = 9 Then
            TStr = "product.PURCHASETAX='" & Replace(flex.TextMatrix(Row, 9), "'", "''") & "'"
        ElseIf flex.Col = 10 Then
            TStr = "product.SALETAX='" & Replace(flex.TextMatrix(Row, 10), "'", "''") & "'"
        ElseIf flex.Col = 11 Then
            TStr = "product.groupname='" & Replace(flex.TextMatrix(Row, 11), "'", "''") & "'"
        ElseIf flex.Col = 12 Then
            TStr = "unit.Unitname='" & Replace(flex.TextMatrix(Row, 12), "'", "''") & "'"
        ElseIf flex.Col = 13 Then
            TStr = "Product.pno1=" & flex.TextMatrix(Row, 13) & ""
        ElseIf flex.Col = 16 Then
            TStr = "product.noofcase=" & flex.TextMatrix(Row, 16) & ""
        ElseIf flex.Col = 17 Then
            TStr = "product.packing=" & flex.TextMatrix(Row, 17) & ""
        ElseIf flex.Col = 18 Then
            TStr = "product.dpack=" & flex.TextMatrix(Row, 18) & ""
        ElseIf flex.Col = 20 Then
            TStr = "product.ProdPack='" & Replace(flex.TextMatrix(Row, 20), "'", "''") & "'"
        ElseIf flex.Col = 21 Then
            TStr = "product.producttype='" & Replace(flex.TextMatrix(Row, 21), "'", "''") & "'"
        ElseIf flex.Col = 22 Then
            TStr = "product.TinTax='" & Replace(flex.TextMatrix(flex.Row, 22), "'", "''") & "'"
        ElseIf flex.Col = 23 Then
            TStr = "product.TINTAXRETAIL='" & Replace(flex.TextMatrix(flex.Row, 23), "'", "''") & "'"
        ElseIf flex.Col = 24 Then
            TStr = "product.ToutTax='" & Replace(flex.TextMatrix(flex.Row, 24), "'", "''") & "'"
        ElseIf flex.Col = 25 Then
            TStr = "product.TOUTTAXRETAIL='" & Replace(flex.TextMatrix(flex.Row, 25), "'", "''") & "'"
        ElseIf flex.Col = 26 Then
            TStr = "product.PURTAXRETAIL='" & Replace(flex.TextMatrix(flex.Row, 26), "'", "''") & "'"
        ElseIf flex.Col = 27 Then
            TStr = "product.SaleTaxRetail='" & Replace(flex.TextMatrix(flex.Row, 27), "'", "''") & "'"
        ElseIf flex.Col = 28 Then
            ' Column 28 clears TxtCreteria first, so this category condition replaces all earlier
            ' conditions instead of adding to them.
            TStr = "product.gstProdCategory=" & flex.TextMatrix(flex.Row, 29) & ""
            Me.TxtCreteria.Text = ""
        ElseIf flex.Col = 31 Then
            TStr = "ProdLevel4.Sname='" & Replace(flex.TextMatrix(Row, 31), "'", "''") & "'"
        End If

        ' Here the join word is " And ", but the accumulate-or-start rule is the same as in the
        ' opening-stock builder.
        If Me.TxtCreteria.Text <> "" Then
            Me.TxtCreteria.Text = Me.TxtCreteria.Text & " And " & TStr
        Else
            Me.TxtCreteria.Text = TStr
        End If
        TStr = Nothing
        Row = Nothing
    End Function
    
    ''' <summary>
    ''' Applies the same pattern to the all-stock grid, where most columns map to the stock table
    ''' instead of prodstockopening. Column 35 carries the product number.
    ''' </summary>
    Private Function RkPrepareForAllStockCreteria(ByRef flex As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid) As String
        On Error Resume Next
        Dim TStr As String = String.Empty, Row As Int32

        Row = flex.Row

        If flex.Col = 0 Then
            TStr = "product.pname='" & Replace(flex.TextMatrix(Row, 0), "'", "''") & "'"
        ElseIf flex.Col = 1 Then
            TStr = "stock.Batchno='" & Replace(flex.TextMatrix(Row, 1), "'", "''") & "'"
        ElseIf flex.Col = 2 Then
            ' Expiry uses the same month-year handling as the opening-stock builder: "01/" goes in
            ' front unless pms.UseDateInDMY is on.
            TStr = "Format(stock.Expdate,'dd/MM/yyyy')='" & If(pms.UseDateInDMY, "", "01/") & Replace(flex.TextMatrix(Row, 2), "'", "''") & "'"
        ElseIf flex.Col = 3 Then
            If asProjectType() = "PMSR" Then
                TStr = "prodstockopening.Quantitystrip=" & flex.TextMatrix(Row, 3) & ""
            Else
                TStr = "stock.quantity=" & flex.TextMatrix(Row, 3) & ""
            End If
        ElseIf flex.Col = 4 Then
        ElseIf flex.Col = 5 Then
            If asProjectType() = "PMSR" Then
                TStr = "prodstockopening.Quantitytab=" & flex.TextMatrix(Row, 5) & ""
            Else
                ' For types other than PMSR, column 5 empties the criteria box, as in the
                ' opening-stock builder.
                Me.TxtCreteria.Text = ""
            End If
        ElseIf flex.Col = 6 Then
            TStr = "Format(stock.mrp,'########0.00')=" & flex.TextMatrix(Row, 6) & ""
        ElseIf flex.Col = 7 Then
            TStr = "Format(stock.salerate,'########0.00')=" & flex.TextMatrix(Row, 7) & ""
        ElseIf flex.Col = 8 Then
            TStr = "Format(stock.traderate,'########0.00')=" & flex.TextMatrix(Row, 8) & ""
        ElseIf flex.Col = 9 Then
            TStr = "Format(stock.instrate,'########0.00')=" & flex.TextMatrix(Row, 9) & ""
        ElseIf flex.Col = 10 Then
            TStr = "Format(stock.purchaserate,'########0.00')=" & flex.TextMatrix(Row, 10) & ""
        ElseIf flex.Col = 11 Then
            TStr = "stock.Scheme='" & Replace(flex.TextMatrix(Row, 11), "'", "''") & "'"
        ElseIf flex.Col = 12 Then
            TStr = "stock.discount=" & flex.TextMatrix(Row, 12) & ""
        ElseIf flex.Col = 13 Then
            TStr = "stock.Excise=" & flex.TextMatrix(Row, 13) & ""
        ElseIf flex.Col = 14 Then
            TStr = "Format(stock.Netrate,'########0.00')=" & flex.TextMatrix(Row, 14) & ""
        ElseIf flex.Col = 16 Then
        ElseIf flex.Col = 23 Then
            TStr = "product.groupname='" & Replace(flex.TextMatrix(flex.Row, 23), "'", "''") & "'"
        ElseIf flex.Col = 24 Then
            TStr = "Party.Pname='" & Replace(flex.TextMatrix(flex.Row, 24), "'", "''") & "'"
        ElseIf flex.Col = 31 Then
            TStr = "stock.SALETAX='" & Replace(flex.TextMatrix(flex.Row, 31), "'", "''") & "'"
        ElseIf flex.Col = 32 Then
            TStr = "stock.ToutTax='" & Replace(flex.TextMatrix(flex.Row, 32), "'", "''") & "'"
        ElseIf flex.Col = 33 Then
            TStr = "stock.PURCHASETAX='" & Replace(flex.TextMatrix(flex.Row, 33), "'", "''") & "'"
        ElseIf flex.Col = 34 Then
            TStr = "stock.TinTax='" & Replace(flex.TextMatrix(flex.Row, 34), "'", "''") & "'"
        ElseIf flex.Col = 35 Then
            TStr = "product.pno='" & Replace(flex.TextMatrix(flex.Row, 35), "'", "''") & "'"
        End If

        ' Appends with " and  ", the same as the opening-stock builder, so the conditions joined
        ' earlier are kept.
        If Me.TxtCreteria.Text <> "" Then
            Me.TxtCreteria.Text = Me.TxtCreteria.Text & " and  " & TStr
        Else
            Me.TxtCreteria.Text = TStr
        End If
    End Function
End Class
