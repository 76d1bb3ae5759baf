' Maintains supplier discount rules and supplier product links for SK_FrmDiscountSuppMaster,
' moving data between its text boxes, two flex grids and the discountsupp and ProdSupplier tables
' through ADODB recordsets. The Fill subs validate the editor boxes, insert a table row, log the
' action and append a grid row. The Remove subs copy the selected grid row back into the boxes and
' delete its table row, so it can be edited and re-added. The two module flags carry that pending
' edit to the next Fill, or to the flush routine, which logs it as an edit or a delete. Lookup
' functions return single values per key.
Imports ADODB
Module SK_ModDiscountSuppMaster
    ''' <summary>
    ''' Set by SK_RemovediscountsuppdetailgridItem when a discount row is pulled out of the grid and
    ''' deleted from the table. SK_FilldiscountsuppDetailGrid then logs the re-added row as an edit
    ''' (mode 2) instead of an entry (mode 1) and clears the flag.
    ''' FlushPendingSupplierDiscountUserLog logs a delete if the flag is still set.
    ''' </summary>
    Dim PendingSupplierDiscountEdit As Boolean = False
    ''' <summary>
    ''' Same role as the discount flag, but for the product grid: set by
    ''' SK_RemoveProdsuppdetailgridItem, and cleared by SK_FillProdsuppDetailGrid after logging an
    ''' edit, or by the flush routine after logging a delete.
    ''' </summary>
    Dim PendingSupplierProductEdit As Boolean = False


    ''' <summary>
    ''' Lays out MSHFlexGrid1 as an empty twelve-column discount grid with only its header row;
    ''' SA_Read_Previous_DiscountSupplier calls it when the selected party has no discount rows.
    ''' Columns 6, 10 and 11 get a width of 1, so they carry the less-by value and the company and
    ''' product codes without showing them.
    ''' </summary>
    Public Sub SA_ResizeGrid_ProdSupplier()
        On Error Resume Next
        Dim P_Indx As Integer
        With SK_FrmDiscountSuppMaster
            .MSHFlexGrid1.Clear()
            ' Two rows are set before FixedRows = 1, so a non-fixed row exists when the header is
            ' fixed; the spare row is removed after the headers are written.
            .MSHFlexGrid1.Rows = 2
            .MSHFlexGrid1.Cols = 12
            .MSHFlexGrid1.FixedRows = 1
            .MSHFlexGrid1.FixedCols = 0
            .MSHFlexGrid1.set_TextMatrix(0, 0, "Product")
            .MSHFlexGrid1.set_ColWidth(0, 2040)
            .MSHFlexGrid1.set_ColAlignment(0, 1)
            .MSHFlexGrid1.set_ColAlignmentFixed(0, 1)

            .MSHFlexGrid1.set_TextMatrix(0, 1, "Company")
            .MSHFlexGrid1.set_ColWidth(1, 1825)
            .MSHFlexGrid1.set_ColAlignment(1, 1)
            .MSHFlexGrid1.set_ColAlignmentFixed(1, 1)

            .MSHFlexGrid1.set_TextMatrix(0, 2, "Group")
            .MSHFlexGrid1.set_ColWidth(2, 1490)
            .MSHFlexGrid1.set_ColAlignment(2, 1)
            .MSHFlexGrid1.set_ColAlignmentFixed(2, 1)

            .MSHFlexGrid1.set_TextMatrix(0, 3, "Cash Dis%")
            .MSHFlexGrid1.set_ColWidth(3, 1200)
            .MSHFlexGrid1.set_ColAlignment(3, 7)
            .MSHFlexGrid1.set_ColAlignmentFixed(3, 1)

            .MSHFlexGrid1.set_TextMatrix(0, 4, "Cr Dis%")
            .MSHFlexGrid1.set_ColWidth(4, 900)
            .MSHFlexGrid1.set_ColAlignment(4, 7)
            .MSHFlexGrid1.set_ColAlignmentFixed(4, 1)

            .MSHFlexGrid1.set_TextMatrix(0, 5, "Cr 2 Dis%")
            .MSHFlexGrid1.set_ColWidth(5, 1200)
            .MSHFlexGrid1.set_ColAlignment(5, 7)
            .MSHFlexGrid1.set_ColAlignmentFixed(5, 1)

            .MSHFlexGrid1.set_TextMatrix(0, 6, "Less By")
            .MSHFlexGrid1.set_ColWidth(6, 1)
            .MSHFlexGrid1.set_ColAlignment(6, 1)
            .MSHFlexGrid1.set_ColAlignmentFixed(6, 1)

            .MSHFlexGrid1.set_TextMatrix(0, 7, "Scheme")
            .MSHFlexGrid1.set_ColWidth(7, 910)
            .MSHFlexGrid1.set_ColAlignment(7, 7)
            .MSHFlexGrid1.set_ColAlignmentFixed(7, 1)

            .MSHFlexGrid1.set_TextMatrix(0, 8, "Cash Dis")
            .MSHFlexGrid1.set_ColWidth(8, 1060)
            .MSHFlexGrid1.set_ColAlignment(8, 7)
            .MSHFlexGrid1.set_ColAlignmentFixed(8, 1)

            .MSHFlexGrid1.set_TextMatrix(0, 9, "Tax Plan")
            .MSHFlexGrid1.set_ColWidth(9, 1100)
            .MSHFlexGrid1.set_ColAlignment(9, 1)
            .MSHFlexGrid1.set_ColAlignmentFixed(9, 1)

            .MSHFlexGrid1.set_TextMatrix(0, 10, "Party code")
            .MSHFlexGrid1.set_ColWidth(10, 1)
            .MSHFlexGrid1.set_TextMatrix(0, 11, "Pno1")
            .MSHFlexGrid1.set_ColWidth(11, 1)

            ' Drops the spare row, leaving the grid with the header row alone (Rows = 1).
            .MSHFlexGrid1.Rows = .MSHFlexGrid1.Rows - 1
            ' With no data rows left, each header cell is repainted with the fixed-row colours, so
            ' the header keeps its header look in an empty grid.
            For P_Indx = 0 To .MSHFlexGrid1.Cols - 1
                .MSHFlexGrid1.Row = 0
                .MSHFlexGrid1.Col = P_Indx
                .MSHFlexGrid1.CellBackColor = .MSHFlexGrid1.BackColorFixed
                .MSHFlexGrid1.CellForeColor = .MSHFlexGrid1.ForeColorFixed
            Next
        End With
        P_Indx = 0
    End Sub


    ''' <summary>
    ''' Fills MSHFlexGrid1 with every discountsupp row whose Partycode equals the number in Text21,
    ''' joining party for the company name and Product for the product name. The SELECT lists twelve
    ''' columns in the grid's column order, so binding drops each field into its matching column.
    ''' The codes in the last two columns are what the Remove sub later reads back.
    ''' </summary>
    Public Sub Sk_GetdiscountsuppDetailGrid()
        ' With On Error Resume Next, a failed query leaves the recordset closed and the grid keeps
        ' the layout applied below; no error reaches the caller.
        On Error Resume Next
        Dim P_Indxcols As Integer
        Dim P_mQry1 As String = String.Empty
        Dim P_Rsaccount As New ADODB.Recordset
        With SK_FrmDiscountSuppMaster
            .MSHFlexGrid1.Clear()
            .MSHFlexGrid1.Rows = 2
            .MSHFlexGrid1.Cols = 12
            .MSHFlexGrid1.FixedRows = 1
            .MSHFlexGrid1.FixedCols = 0
            If P_Rsaccount.State = 1 Then
                P_Rsaccount.Close()
            End If
            ' Val turns Text21 into a number before it goes into the SQL, so blank or non-numeric
            ' text becomes 0 and matches Partycode 0. Amounts pass through the database Format, so
            ' they arrive as text with two decimals; for example, 5 becomes 5.00.
            P_mQry1 = "SELECT Product.Pname,party.pname,discountsupp.groupname, Format(discountsupp.cash,'########0.00'), Format(discountsupp.credit,'########0.00'),Format(discountsupp.credit2,'########0.00'), Format(discountsupp.lessby,'########0.00'),discountsupp.Scheme , Format(discountsupp.cashdis,'########0.00'),discountsupp.Taxplan, party.pcode,Product.Pno1 FROM (discountsupp LEFT JOIN party ON discountsupp.Companycode = party.pcode) Left Join Product On discountsupp.prodcode = Product.Pno1 Where discountsupp.Partycode = (" & Val(.Text21.Text) & ")"
            ' Cursor type 3 opens a static recordset; it is only bound for display, and nothing is
            ' updated through it.
            P_Rsaccount.Open(P_mQry1, pms.G_Con, 3, -1)
            If Not P_Rsaccount.EOF Then
                ' Binding replaces the grid's rows and header text with the recordset's, which is
                ' why the header captions and widths are applied again below.
                .MSHFlexGrid1.Recordset = P_Rsaccount
            Else
                ' No rows: drop the spare row and recolour the header, as in
                ' SA_ResizeGrid_ProdSupplier.
                .MSHFlexGrid1.Rows = .MSHFlexGrid1.Rows - 1
                For P_Indxcols = 0 To .MSHFlexGrid1.Cols - 1
                    .MSHFlexGrid1.Row = 0
                    .MSHFlexGrid1.Col = P_Indxcols
                    .MSHFlexGrid1.CellBackColor = .MSHFlexGrid1.BackColorFixed
                    .MSHFlexGrid1.CellForeColor = .MSHFlexGrid1.ForeColorFixed
                Next
            End If
            ' Captions, widths and alignments are applied after the data is in place and repeat
            ' those of SA_ResizeGrid_ProdSupplier, so both routines produce the same layout;
            ' change them together.
            .MSHFlexGrid1.set_TextMatrix(0, 0, "Product")
            .MSHFlexGrid1.set_ColWidth(0, 2040)
            .MSHFlexGrid1.set_ColAlignment(0, 1)
            .MSHFlexGrid1.set_ColAlignmentFixed(0, 1)

            .MSHFlexGrid1.set_TextMatrix(0, 1, "Company")
            .MSHFlexGrid1.set_ColWidth(1, 1825)
            .MSHFlexGrid1.set_ColAlignment(1, 1)
            .MSHFlexGrid1.set_ColAlignmentFixed(1, 1)

            .MSHFlexGrid1.set_TextMatrix(0, 2, "Group")
            .MSHFlexGrid1.set_ColWidth(2, 1490)
            .MSHFlexGrid1.set_ColAlignment(2, 1)
            .MSHFlexGrid1.set_ColAlignmentFixed(2, 1)

            .MSHFlexGrid1.set_TextMatrix(0, 3, "Cash Dis%")
            .MSHFlexGrid1.set_ColWidth(3, 1200)
            .MSHFlexGrid1.set_ColAlignment(3, 7)
            .MSHFlexGrid1.set_ColAlignmentFixed(3, 1)

            .MSHFlexGrid1.set_TextMatrix(0, 4, "Cr Dis%")
            .MSHFlexGrid1.set_ColWidth(4, 900)
            .MSHFlexGrid1.set_ColAlignment(4, 7)
            .MSHFlexGrid1.set_ColAlignmentFixed(4, 1)

            .MSHFlexGrid1.set_TextMatrix(0, 5, "Cr 2 Dis%")
            .MSHFlexGrid1.set_ColWidth(5, 1200)
            .MSHFlexGrid1.set_ColAlignment(5, 7)
            .MSHFlexGrid1.set_ColAlignmentFixed(5, 1)

            .MSHFlexGrid1.set_TextMatrix(0, 6, "Less By")
            .MSHFlexGrid1.set_ColWidth(6, 1)
            .MSHFlexGrid1.set_ColAlignment(6, 1)
            .MSHFlexGrid1.set_ColAlignmentFixed(6, 1)

            .MSHFlexGrid1.set_TextMatrix(0, 7, "Scheme")
            .MSHFlexGrid1.set_ColWidth(7, 910)
            .MSHFlexGrid1.set_ColAlignment(7, 7)
            .MSHFlexGrid1.set_ColAlignmentFixed(7, 1)

            .MSHFlexGrid1.set_TextMatrix(0, 8, "Cash Dis")
            .MSHFlexGrid1.set_ColWidth(8, 1060)
            .MSHFlexGrid1.set_ColAlignment(8, 7)
            .MSHFlexGrid1.set_ColAlignmentFixed(8, 1)

            .MSHFlexGrid1.set_TextMatrix(0, 9, "Tax Plan")
            .MSHFlexGrid1.set_ColWidth(9, 1100)
            .MSHFlexGrid1.set_ColAlignment(9, 1)
            .MSHFlexGrid1.set_ColAlignmentFixed(9, 1)

            .MSHFlexGrid1.set_TextMatrix(0, 10, "Party code")
            .MSHFlexGrid1.set_ColWidth(10, 1)
            .MSHFlexGrid1.set_TextMatrix(0, 11, "Pno1")
            .MSHFlexGrid1.set_ColWidth(11, 1)
        End With
        ' Releases the recordset; a Close on a recordset that never opened fails silently under On
        ' Error Resume Next.
        P_Indxcols = 0 : P_mQry1 = Nothing
        If P_Rsaccount IsNot Nothing Then
            P_Rsaccount.Close()
        End If
        P_Rsaccount = Nothing
    End Sub
    ''' <summary>
    ''' Fills MSHFlexGrid2 with the ProdSupplier links whose Pcode equals Val(Text1). It shows the
    ''' company and product names, keeps the company code and product number in two width-1 columns,
    ''' then writes the row count to Label15.
    ''' </summary>
    Public Sub Sk_GetProductsuppDetailGrid()
        On Error Resume Next
        Dim P_Indxcols As Integer, P_No_Of_Prod As Integer
        Dim P_RsProduct As New ADODB.Recordset
        Dim P_mQry1 As String = String.Empty
        With SK_FrmDiscountSuppMaster
            .MSHFlexGrid2.Clear()
            .MSHFlexGrid2.Rows = 2
            .MSHFlexGrid2.Cols = 4
            .MSHFlexGrid2.FixedRows = 1
            .MSHFlexGrid2.FixedCols = 0

            P_mQry1 = "SELECT party.pname, product.pname, ProdSupplier.Company, ProdSupplier.Pno1 FROM (ProdSupplier LEFT JOIN product ON ProdSupplier.Pno1 = product.pno1) LEFT JOIN party ON ProdSupplier.Company = party.pcode Where ProdSupplier.Pcode = (" & Val(.Text1.Text) & ")"
            ' Cursor type 2 (dynamic) is used here; only EOF and binding are needed, not
            ' RecordCount.
            P_RsProduct.Open(P_mQry1, pms.G_Con, 2, -1)
            If Not P_RsProduct.EOF Then
                .MSHFlexGrid2.Recordset = P_RsProduct
            Else
                .MSHFlexGrid2.Rows = .MSHFlexGrid2.Rows - 1
                For P_Indxcols = 0 To .MSHFlexGrid2.Cols - 1
                    .MSHFlexGrid2.Row = 0
                    .MSHFlexGrid2.Col = P_Indxcols
                    .MSHFlexGrid2.CellBackColor = .MSHFlexGrid2.BackColorFixed
                    .MSHFlexGrid2.CellForeColor = .MSHFlexGrid2.ForeColorFixed
                Next
            End If
            .MSHFlexGrid2.set_TextMatrix(0, 0, "Company Name")
            .MSHFlexGrid2.set_ColWidth(0, 3150)
            .MSHFlexGrid2.set_ColAlignment(0, 1)
            .MSHFlexGrid2.set_ColAlignmentFixed(0, 1)

            .MSHFlexGrid2.set_TextMatrix(0, 1, "Product Name")
            .MSHFlexGrid2.set_ColWidth(1, 4350)
            .MSHFlexGrid2.set_ColAlignment(1, 1)
            .MSHFlexGrid2.set_ColAlignmentFixed(1, 1)

            .MSHFlexGrid2.set_TextMatrix(0, 2, "Compno")
            .MSHFlexGrid2.set_ColWidth(2, 1)
            .MSHFlexGrid2.set_ColAlignment(2, 7)
            .MSHFlexGrid2.set_ColAlignmentFixed(2, 1)

            .MSHFlexGrid2.set_TextMatrix(0, 3, "Pno1")
            .MSHFlexGrid2.set_ColWidth(3, 1)
            .MSHFlexGrid2.set_ColAlignment(3, 7)
            .MSHFlexGrid2.set_ColAlignmentFixed(3, 1)

            ' Rows minus the header row; for example, three linked products give Rows = 4 and the
            ' label reads 3. With no rows, the spare row was already removed, so the count is 0.
            P_No_Of_Prod = .MSHFlexGrid2.Rows - 1
            .Label15.Text = "No. of Supplier Products : " & Val(P_No_Of_Prod)
        End With
        P_No_Of_Prod = 0 : P_Indxcols = 0
        If P_RsProduct IsNot Nothing Then
            P_RsProduct.Close()
        End If
        P_RsProduct = Nothing
    End Sub

    ' **************************************************************************
    '           Scheme Format Check
    ' **************************************************************************
    Public Function Sk_FrmDiscSuppSchemeCheck(Frm As Object, ByRef target As Object)
        ' Checks that the target box holds a scheme written as two positive whole quantities
        ' joined by '+', rewriting it in compact form. Example: for "2 + 1", '+' is at 3, Mid(1,
        ' 2) gives "2 " and Val 2, the rest gives " 1" and Val 1, so the box becomes "2+1".
        ' Returns no value; the result is either the rewritten text or the message.
        On Error Resume Next
        Dim P_Indx1 As Integer, P_IndxLen As Integer
        Dim p_Scheme As String = String.Empty
        Dim P_Scheme1 As Integer, P_Scheme2 As Integer
        Dim Pworkbox As Object
        Pworkbox = target
        P_Scheme2 = 0
        P_Scheme1 = 0
        p_Scheme = target.Text
        If p_Scheme = "" Then
            Exit Function
        End If
        ' Without a '+', as in "5", InStr returns 0 and the Mid call with length -1 fails and is
        ' skipped. P_Scheme1 keeps 0, so the message is shown.
        P_Indx1 = InStr(p_Scheme, "+")
        ' The trimmed length serves as the length of the second Mid; Mid stops at the end of the
        ' string, so the whole remainder after '+' is taken.
        P_IndxLen = p_Scheme.Trim.Length
        P_Scheme1 = Val(Mid(p_Scheme, 1, P_Indx1 - 1))
        P_Scheme2 = Val(Mid(p_Scheme, (P_Indx1 + 1), P_IndxLen))
        ' Both sides must be above zero, so "0+1" and "2+0" are rejected. Val results are stored
        ' in Integers and rounded, so "1.5+1" becomes "2+1" and "0.4+1" is rejected.
        If (P_Scheme1 > 0) And (P_Scheme2 > 0) Then
            target.Text = P_Scheme1.ToString().Trim & "+" & P_Scheme2.ToString().Trim
        Else
            MessageBox.Show("Please Enter Valid Scheme In Format 0+0.")
            Frm.Text9.Focus()
        End If
    End Function
    ''' <summary>
    ''' Validates the discount editor boxes, stores them as a new discountsupp row, logs it and
    ''' appends it to MSHFlexGrid1. The checks run in a fixed order: supplier chosen, no duplicate
    ''' key, a known tax plan, then confirmation of an all-zero discount. Each failure focuses the
    ''' box to correct and exits before anything is saved.
    ''' </summary>
    Public Sub SK_FilldiscountsuppDetailGrid()
        On Error Resume Next
        Dim p_Index As Integer
        Dim P_Option As MsgBoxResult
        With SK_FrmDiscountSuppMaster
            If .Text2.Text.Trim = "" Then
                MsgBox("Please Enter Supplier Name ???", MsgBoxStyle.Information)
                .Text2.Focus()
                Exit Sub
            End If
            ' The duplicate key is party (Text1), product number (Text20), group (Text4) and
            ' company code (Text18); the group is compared only when it is not blank, as in
            ' Sk_Dpldiscountsuppdetail.
            If Sk_Dpldiscountsuppdetail(Val(.Text1.Text), Val(.Text20.Text), .Text4.Text, Val(.Text18.Text)) Then
                MsgBox("Duplicate discountsupp Detail Not Allowed ???", MsgBoxStyle.Information)
                .Text19.Focus()
                Exit Sub
            End If

            ' A tax plan is required here even though Sk_DisSplTaxPlan accepts a blank name; the
            ' blank test comes first, so an empty box is rejected before the lookup.
            If (.Text14.Text.Trim = "") Or (Not Sk_DisSplTaxPlan(.Text14.Text)) Then
                MsgBox("Please Enter Taxplan ???", MsgBoxStyle.OkOnly)
                .Text14.Focus()
                Exit Sub
            End If

            ' The zero test adds cash, credit, less-by and cash discount (Text6, Text7, Text8,
            ' Text10). Credit 2 in Text15 is not in the sum, so a row with only credit 2 still
            ' asks for confirmation.
            If Sk_NoCashOrCreditDisperSupp() Then
                P_Option = MsgBox("Accept Zero Cash & Credit !!!" + Chr(13) + "Are you Sure ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo)
                If P_Option = MsgBoxResult.No Then
                    .Text6.Focus()
                    Exit Sub
                End If
            End If

            ' Saving happens before the grid row is added. The log mode follows the pending flag:
            ' 2 with the edit caption after a Remove, otherwise 1 with the entry caption.
            Call Sk_Savediscountsuppdetail()
            PmsUtl.WriteUserlog(IIf(PendingSupplierDiscountEdit, "Suppliers Discount Edit", "Suppliers Discount Entry"), .Text1.Text.Trim, "MASTERCREATION", "", "", "", "", "", Nothing, IIf(PendingSupplierDiscountEdit, 2, 1), 0)
            ' Clearing the flag marks the removed row as put back, so the flush routine will not
            ' log it as a delete.
            PendingSupplierDiscountEdit = False
            ' The new row goes at index Rows, after the last existing row. Columns 3 to 6 and 8
            ' are formatted with two decimals, so "7.5" becomes "7.50", like the rows loaded from
            ' the database.
            p_Index = .MSHFlexGrid1.Rows
            .MSHFlexGrid1.Rows = p_Index + 1
            .MSHFlexGrid1.set_TextMatrix(p_Index, 0, .Text19.Text.Trim)
            .MSHFlexGrid1.set_TextMatrix(p_Index, 1, .Text5.Text.Trim)
            .MSHFlexGrid1.set_TextMatrix(p_Index, 2, .Text4.Text.Trim)
            .MSHFlexGrid1.set_TextMatrix(p_Index, 3, Format(Val(.Text6.Text), "########0.00"))
            .MSHFlexGrid1.set_TextMatrix(p_Index, 4, Format(Val(.Text7.Text), "########0.00"))
            .MSHFlexGrid1.set_TextMatrix(p_Index, 5, Format(Val(.Text15.Text), "########0.00"))
            .MSHFlexGrid1.set_TextMatrix(p_Index, 6, Format(Val(.Text8.Text), "########0.00"))
            ' A blank scheme leaves column 7 empty, in step with the Save routine, which leaves
            ' the Scheme field unset.
            If (.Text9.Text.Trim <> "") Then
                .MSHFlexGrid1.set_TextMatrix(p_Index, 7, .Text9.Text.Trim)
            End If
            .MSHFlexGrid1.set_TextMatrix(p_Index, 8, Format(Val(.Text10.Text), "########0.00"))
            .MSHFlexGrid1.set_TextMatrix(p_Index, 9, .Text14.Text.Trim)
            ' Columns 10 and 11 hold the numeric company and product codes that
            ' SK_RemovediscountsuppdetailgridItem reads back to find the table row.
            .MSHFlexGrid1.set_TextMatrix(p_Index, 10, Val(.Text18.Text))
            .MSHFlexGrid1.set_TextMatrix(p_Index, 11, Val(.Text20.Text))

            ' Clearing the editor boxes and re-enabling the product, group and company boxes
            ' readies the form for the next entry.
            .Text14.Text = ""
            .Text15.Text = ""
            .Text4.Text = ""
            .Text5.Text = ""
            .Text6.Text = ""
            .Text7.Text = ""
            .Text8.Text = ""
            .Text9.Text = ""
            .Text10.Text = ""
            .Text18.Text = ""
            .Text19.Text = ""
            .Text20.Text = ""
            .Text19.Enabled = True
            .Text4.Enabled = True
            .Text5.Enabled = True
            ' Reapplies the header as the fixed row now that at least one data row exists.
            If .MSHFlexGrid1.Rows > 1 Then
                .MSHFlexGrid1.FixedRows = 1
            End If
            .Text19.Focus()
        End With
        p_Index = 0 : P_Option = Nothing
    End Sub

    ''' <summary>
    ''' Takes the selected MSHFlexGrid1 row out for editing. Its cells are copied into the editor
    ''' boxes in the column order the Fill sub writes them, the matching discountsupp row is
    ''' deleted, the grid row is removed and the pending-edit flag is raised. Row 0 is the header,
    ''' so nothing happens when it is the current row.
    ''' </summary>
    Public Sub SK_RemovediscountsuppdetailgridItem()
        On Error Resume Next
        Dim p_Index As Integer, p_indx As Integer
        With SK_FrmDiscountSuppMaster
            p_indx = .MSHFlexGrid1.Row
            If (p_indx > 0) Then
                .Text19.Text = .MSHFlexGrid1.get_TextMatrix(p_indx, 0)
                .Text5.Text = .MSHFlexGrid1.get_TextMatrix(p_indx, 1)
                .Text4.Text = .MSHFlexGrid1.get_TextMatrix(p_indx, 2)
                .Text6.Text = .MSHFlexGrid1.get_TextMatrix(p_indx, 3)
                .Text7.Text = .MSHFlexGrid1.get_TextMatrix(p_indx, 4)
                .Text15.Text = .MSHFlexGrid1.get_TextMatrix(p_indx, 5)
                .Text8.Text = .MSHFlexGrid1.get_TextMatrix(p_indx, 6)
                .Text9.Text = .MSHFlexGrid1.get_TextMatrix(p_indx, 7)
                .Text10.Text = .MSHFlexGrid1.get_TextMatrix(p_indx, 8)
                .Text14.Text = .MSHFlexGrid1.get_TextMatrix(p_indx, 9)
                .Text18.Text = .MSHFlexGrid1.get_TextMatrix(p_indx, 10)
                .Text20.Text = .MSHFlexGrid1.get_TextMatrix(p_indx, 11)

                ' The flag is raised before the delete, so a later Fill logs an edit, or the flush
                ' logs a delete if the row is never re-added.
                PendingSupplierDiscountEdit = True
                ' The delete key uses the box values just loaded: party Text1, product Text20,
                ' group Text4 and company Text18, the same key the duplicate check uses.
                Call Sk_Removediscountsuppdetail(.Text1.Text, .Text20.Text, .Text4.Text, .Text18.Text)
                ' Moving the row to the last position and then shrinking Rows by one removes
                ' exactly that row. For example, with Rows = 5 and row 2 selected, row 2 becomes
                ' row 4 and Rows = 4 drops it.
                .MSHFlexGrid1.set_RowPosition(p_indx, .MSHFlexGrid1.Rows - 1)
                .MSHFlexGrid1.Rows = .MSHFlexGrid1.Rows - 1
                If .MSHFlexGrid1.Rows > 1 Then
                    .MSHFlexGrid1.FixedRows = 1
                End If
                ' When only the header remains, its cells are recoloured with the fixed colours,
                ' as in the empty-grid layout.
                If .MSHFlexGrid1.Rows = 1 Then
                    For p_Index = 0 To .MSHFlexGrid1.Cols - 1
                        .MSHFlexGrid1.Row = 0
                        .MSHFlexGrid1.Col = p_Index
                        .MSHFlexGrid1.CellBackColor = .MSHFlexGrid1.BackColorFixed
                        .MSHFlexGrid1.CellForeColor = .MSHFlexGrid1.ForeColorFixed
                    Next
                End If
                .Text19.Focus()
            End If
        End With
        p_Index = 0 : p_indx = 0
    End Sub
    ''' <summary>
    ''' Appends one discountsupp row from the editor boxes. The table is opened with a static cursor
    ''' and lock type 2 so that AddNew and Update can write through the recordset.
    ''' </summary>
    Public Sub Sk_Savediscountsuppdetail()
        On Error Resume Next
        Dim P_DsId As New ADODB.Recordset
        Dim P_mQry As String = String.Empty
        With SK_FrmDiscountSuppMaster
            P_DsId = New ADODB.Recordset
            P_mQry = "Select * From discountsupp"
            P_DsId.Open(P_mQry, pms.G_Con, 3, 2)
            P_DsId.AddNew()
            P_DsId.Fields("Partycode").Value = Val(.Text1.Text)
            ' A blank product name stores Prodcode 0, even if Text20 still holds a number. 0 is
            ' the value Sk_DisSuppTaxplan looks for when it falls back to a party-wide tax plan.
            If .Text19.Text.Trim <> "" Then
                P_DsId.Fields("Prodcode").Value = Val(.Text20.Text)
            Else
                P_DsId.Fields("Prodcode").Value = 0
            End If
            ' Likewise, a blank company name stores companycode 0.
            If .Text5.Text.Trim <> "" Then
                P_DsId.Fields("companycode").Value = Val(.Text18.Text)
            Else
                P_DsId.Fields("companycode").Value = 0
            End If
            P_DsId.Fields("Groupname").Value = .Text4.Text.Trim
            P_DsId.Fields("cash").Value = Val(.Text6.Text)
            P_DsId.Fields("credit").Value = Val(.Text7.Text)
            P_DsId.Fields("credit2").Value = Val(.Text15.Text)
            P_DsId.Fields("lessby").Value = Val(.Text8.Text)
            ' Scheme and Taxplan are written only when non-blank; otherwise the new row keeps
            ' whatever those fields start with.
            If (.Text9.Text.Trim <> "") Then
                P_DsId.Fields("Scheme").Value = .Text9.Text.Trim
            End If

            P_DsId.Fields("cashdis").Value = Val(.Text10.Text)
            If (.Text14.Text.Trim <> "") Then
                P_DsId.Fields("Taxplan").Value = .Text14.Text.Trim
            End If
            P_DsId.Update()
        End With
        If P_DsId IsNot Nothing Then
            P_DsId.Close()
        End If
        P_DsId = Nothing
    End Sub
    ''' <summary>
    ''' Deletes the discountsupp row with the given party, product and company codes, plus the group
    ''' when it is not blank. Each code passes through Val, so blank text matches code 0. Delete
    ''' with 1 affects only the current record, the first match when several rows share the key.
    ''' Returns no value.
    ''' </summary>
    Public Function Sk_Removediscountsuppdetail(ByRef P_PCODE, ByRef P_Pno, ByRef P_Grp, ByRef P_Comp)
        On Error Resume Next
        Dim P_cnt As Integer
        Dim P_mQry As String = String.Empty
        Dim P_mQry1 As String = String.Empty
        Dim P_RsPno As New ADODB.Recordset
        If P_Grp.ToString().Trim() <> "" Then
            ' Group names are trimmed on both sides and single quotes doubled, so A'B is sent as
            ' 'A''B' and still matches a stored value with padding spaces.
            P_mQry = "Select * From discountsupp Where Partycode = (" & Val(P_PCODE) & ") And Prodcode = (" & Val(P_Pno) & ") And Companycode = (" & Val(P_Comp) & ") And LTrim(RTrim(Groupname)) = '" & Replace(P_Grp.ToString().Trim(), "'", "''") & "'"
            P_RsPno.Open(P_mQry, pms.G_Con, 3, 2)
        Else
            P_mQry1 = "Select * From discountsupp Where Partycode = (" & Val(P_PCODE) & ") And Prodcode = (" & Val(P_Pno) & ") And Companycode = (" & Val(P_Comp) & ")"
            P_RsPno.Open(P_mQry1, pms.G_Con, 3, 2)
        End If
        P_cnt = P_RsPno.RecordCount
        If P_cnt > 0 Then
            P_RsPno.Delete(1)
        End If
        If P_RsPno IsNot Nothing Then
            P_RsPno.Close()
        End If
        P_cnt = 0 : P_RsPno = Nothing
    End Function
    ''' <summary>
    ''' Returns True when at least one discountsupp row has the same party, product and company
    ''' codes, plus the same trimmed group name when a group is given. With a blank group, any row
    ''' with those codes counts, whatever its group.
    ''' </summary>
    Public Function Sk_Dpldiscountsuppdetail(ByRef P_PCODE, ByRef P_Pno, ByRef P_Grp, ByRef P_Comp) As Boolean
        On Error Resume Next
        Dim P_cnt As Integer
        Dim P_mQry As String = String.Empty
        Dim P_mQry1 As String = String.Empty
        Sk_Dpldiscountsuppdetail = False
        Dim P_RsPno As New ADODB.Recordset
        If P_Grp.ToString().Trim() <> "" Then
            P_mQry = "Select * From discountsupp Where Partycode = (" & Val(P_PCODE) & ") And Prodcode = (" & Val(P_Pno) & ") And Ltrim(Rtrim(Groupname)) = '" & Replace(LTrim(RTrim(P_Grp)), "'", "''") & "' And Companycode = (" & Val(P_Comp) & ")"
            ' Cursor type 3 is static, which lets RecordCount report the actual number of matching
            ' rows.
            P_RsPno.Open(P_mQry, pms.G_Con, 3)
        Else
            P_mQry1 = "Select * From discountsupp Where Partycode = (" & Val(P_PCODE) & ") And Prodcode = (" & Val(P_Pno) & ") And Companycode = (" & Val(P_Comp) & ")"
            P_RsPno.Open(P_mQry1, pms.G_Con, 3)
        End If
        P_cnt = P_RsPno.RecordCount
        If P_cnt > 0 Then
            Sk_Dpldiscountsuppdetail = True
        End If
        If P_RsPno IsNot Nothing Then
            P_RsPno.Close()
        End If
        P_cnt = 0 : P_RsPno = Nothing : P_mQry = Nothing : P_mQry1 = Nothing
    End Function
    ''' <summary>
    ''' Returns True when the cash, credit, less-by and cash discount boxes add up to zero. Val
    ''' gives 0 for blank text, so four empty boxes return True; opposite values such as 5 and -5
    ''' also sum to zero.
    ''' </summary>
    Public Function Sk_NoCashOrCreditDisperSupp() As Boolean
        On Error Resume Next
        With SK_FrmDiscountSuppMaster
            If (Val(.Text6.Text) + Val(.Text7.Text) + Val(.Text8.Text) + Val(.Text10.Text)) = 0 Then
                Sk_NoCashOrCreditDisperSupp = True
            Else
                Sk_NoCashOrCreditDisperSupp = False
            End If
        End With
    End Function
    ''' <summary>
    ''' Validates and stores a supplier product link from the editor boxes, logs it, appends it to
    ''' MSHFlexGrid2 and updates the product count. A link needs the supplier plus either a product
    ''' number (Text16) or a company name (Text11). Its duplicate key is party, product number and
    ''' company code (Text12).
    ''' </summary>
    Public Sub SK_FillProdsuppDetailGrid()
        On Error Resume Next
        Dim p_Index As Integer, P_No_Of_Prod As Integer
        With SK_FrmDiscountSuppMaster
            If .Text2.Text.Trim = "" Then
                MsgBox("Please Enter Supplier Name ???", MsgBoxStyle.Information)
                .Text2.Focus()
                Exit Sub
            End If
            If ((.Text16.Text.Trim = "") And (.Text11.Text.Trim = "")) Then
                MsgBox("Please Enter Product/Company Name ???", MsgBoxStyle.Information)
                .Text11.Focus()
                Exit Sub
            End If
            ' The text values are passed unchanged; Sk_DplProdSupplierdetail applies Val, so a
            ' blank product number compares as 0.
            Dim IsDupl = Sk_DplProdSupplierdetail(.Text1.Text, .Text16.Text, .Text12.Text)
            If (IsDupl) Then
                MsgBox("Duplicate Product Name Not Allowed ???", MsgBoxStyle.Information)
                .Text16.Focus()
                Exit Sub
            End If
            Call Sk_SaveProdsuppdetail()
            ' Log caption and mode follow the pending flag as in the discount Fill: mode 2 after a
            ' Remove, mode 1 for a new link.
            PmsUtl.WriteUserlog(IIf(PendingSupplierProductEdit, "Supplier Product Edit", "Supplier Product Entry"), .Text1.Text.Trim, "MASTERCREATION", "", "", "", "", "", Nothing, IIf(PendingSupplierProductEdit, 2, 1), 0)
            PendingSupplierProductEdit = False

            ' Grid columns are company name, product name, company code and product number, the
            ' order SK_RemoveProdsuppdetailgridItem reads back.
            p_Index = .MSHFlexGrid2.Rows
            .MSHFlexGrid2.Rows = p_Index + 1
            .MSHFlexGrid2.set_TextMatrix(p_Index, 0, .Text11.Text.Trim)
            .MSHFlexGrid2.set_TextMatrix(p_Index, 1, .Text3.Text.Trim)
            .MSHFlexGrid2.set_TextMatrix(p_Index, 2, Val(.Text12.Text))
            .MSHFlexGrid2.set_TextMatrix(p_Index, 3, Val(.Text16.Text))
            .Text3.Text = ""
            .Text11.Text = ""
            .Text12.Text = ""
            .Text16.Text = ""
            .Text3.Enabled = True
            .Text11.Enabled = True
            If .MSHFlexGrid2.Rows > 1 Then
                .MSHFlexGrid2.FixedRows = 1
            End If
            ' The label counts data rows only: Rows minus the header.
            P_No_Of_Prod = .MSHFlexGrid2.Rows - 1
            .Label15.Text = "No. of Supplier Products : " & Val(P_No_Of_Prod)
            .Text11.Focus()
        End With
        p_Index = 0 : P_No_Of_Prod = Nothing
    End Sub
    ''' <summary>
    ''' Takes the selected MSHFlexGrid2 row out for editing, like the discount Remove. The cells go
    ''' back into Text11, Text3, Text12 and Text16, and the ProdSupplier row is deleted by party,
    ''' product number and company code. The grid row is dropped by moving it last and shrinking
    ''' Rows, and the count label is refreshed.
    ''' </summary>
    Public Sub SK_RemoveProdsuppdetailgridItem()
        On Error Resume Next
        Dim p_Index As Integer, P_No_Of_Prod As Integer, p_indx As Integer
        With SK_FrmDiscountSuppMaster
            p_indx = .MSHFlexGrid2.Row
            If (p_indx > 0) Then
                .Text11.Text = .MSHFlexGrid2.get_TextMatrix(p_indx, 0)
                .Text3.Text = .MSHFlexGrid2.get_TextMatrix(p_indx, 1)
                .Text12.Text = .MSHFlexGrid2.get_TextMatrix(p_indx, 2)
                .Text16.Text = .MSHFlexGrid2.get_TextMatrix(p_indx, 3)
                ' The flag is raised so a later Fill logs the re-added link as an edit, or the
                ' flush logs a delete.
                PendingSupplierProductEdit = True
                Call Sk_RemoveProdsuppdetail(.Text1.Text, .Text16.Text, .Text12.Text)
                .MSHFlexGrid2.set_RowPosition(p_indx, .MSHFlexGrid2.Rows - 1)
                .MSHFlexGrid2.Rows = .MSHFlexGrid2.Rows - 1
                If .MSHFlexGrid2.Rows > 1 Then
                    .MSHFlexGrid2.FixedRows = 1
                End If
                If .MSHFlexGrid2.Rows = 1 Then
                    For p_Index = 0 To .MSHFlexGrid2.Cols - 1
                        .MSHFlexGrid2.Row = 0
                        .MSHFlexGrid2.Col = p_Index
                        .MSHFlexGrid2.CellBackColor = .MSHFlexGrid2.BackColorFixed
                        .MSHFlexGrid2.CellForeColor = .MSHFlexGrid2.ForeColorFixed
                    Next
                End If
                P_No_Of_Prod = .MSHFlexGrid2.Rows - 1
                .Label15.Text = "No. of Supplier Products : " & Val(P_No_Of_Prod)
                .Text11.Focus()
            End If
        End With
        p_Index = 0 : P_No_Of_Prod = Nothing : p_indx = 0
    End Sub
    ''' <summary>
    ''' Appends one ProdSupplier row with the party, product number and company code from the boxes,
    ''' each through Val, so blanks store 0. The table is opened with a static cursor and lock type
    ''' 2 for AddNew.
    ''' </summary>
    Public Sub Sk_SaveProdsuppdetail()
        On Error Resume Next
        Dim P_DsId As New ADODB.Recordset
        With SK_FrmDiscountSuppMaster
            P_DsId = New ADODB.Recordset
            P_DsId.Open("Select * From Prodsupplier", pms.G_Con, 3, 2)
            P_DsId.AddNew()
            P_DsId.Fields("Pcode").Value = Val(.Text1.Text)
            P_DsId.Fields("Pno1").Value = Val(.Text16.Text)
            P_DsId.Fields("Company").Value = Val(.Text12.Text)
            P_DsId.Update()
        End With
        If P_DsId IsNot Nothing Then
            P_DsId.Close()
        End If
        P_DsId = Nothing
    End Sub
    ''' <summary>
    ''' Deletes the first ProdSupplier row matching party, product number and company code. All
    ''' three are compared every time, unlike the discount delete, where the group is optional.
    ''' Returns no value.
    ''' </summary>
    Public Function Sk_RemoveProdsuppdetail(ByRef P_PCODE, ByRef P_Pno, ByRef P_Compno)
        On Error Resume Next
        Dim P_cnt As Integer
        Dim P_mQry As String = String.Empty
        Dim P_RsPno As New ADODB.Recordset

        P_mQry = "Select * From Prodsupplier Where Pcode = (" & Val(P_PCODE) & ") And Pno1 = (" & Val(P_Pno) & ") And Company = (" & Val(P_Compno) & ")"
        P_RsPno.Open(P_mQry, pms.G_Con, 3, 2)
        P_cnt = P_RsPno.RecordCount
        If P_cnt > 0 Then
            P_RsPno.Delete(1)
        End If
        If P_RsPno IsNot Nothing Then
            P_RsPno.Close()
        End If
        P_cnt = 0 : P_RsPno = Nothing : P_mQry = Nothing
    End Function
    ''' <summary>
    ''' Returns True when a ProdSupplier row already has the same party, product number and company
    ''' code. Val turns blanks into 0, so a link saved with no company matches another attempt with
    ''' no company for the same product.
    ''' </summary>
    Public Function Sk_DplProdSupplierdetail(ByRef P_PCODE, ByRef P_Pno, ByRef P_Compno) As Boolean
        On Error Resume Next
        Dim P_cnt As Integer
        Dim P_mQry As String = String.Empty
        Sk_DplProdSupplierdetail = False
        Dim P_RsPno As New ADODB.Recordset
        P_mQry = "Select * From ProdSupplier Where Pcode = (" & Val(P_PCODE) & ") And Pno1 = (" & Val(P_Pno) & ") And Company = (" & Val(P_Compno) & ")"
        P_RsPno.Open(P_mQry, pms.G_Con, 3)
        P_cnt = P_RsPno.RecordCount
        If P_cnt > 0 Then
            Sk_DplProdSupplierdetail = True
        End If
        If P_RsPno IsNot Nothing Then
            P_RsPno.Close()
        End If
        P_cnt = 0 : P_RsPno = Nothing : P_mQry = Nothing
    End Function
    ''' <summary>
    ''' Logs any Remove that was never followed by a re-add as a delete (mode 3) and clears the
    ''' matching flag, so each pending removal is written to the user log once.
    ''' </summary>
    Public Sub FlushPendingSupplierDiscountUserLog()
        On Error Resume Next
        With SK_FrmDiscountSuppMaster
            If PendingSupplierDiscountEdit = True Then
                ' The removed grid item was not added back before saving,
                ' so it is logged as a delete.
                PmsUtl.WriteUserlog("Suppliers Discount Delete", .Text1.Text.Trim, "MASTERCREATION", "", "", "", "", "", Nothing, 3, 0)
                PendingSupplierDiscountEdit = False
            End If
            If PendingSupplierProductEdit = True Then
                ' The removed grid item was not added back before saving,
                ' so it is logged as a delete.
                PmsUtl.WriteUserlog("Supplier Product Delete", .Text1.Text.Trim, "MASTERCREATION", "", "", "", "", "", Nothing, 3, 0)
                PendingSupplierProductEdit = False
            End If
        End With
    End Sub

    ''' <summary>
    ''' Steps through the parties that have supplier product links or discount rows, each listed
    ''' once in name order. PageUp finds the first name starting with the text in P_Nbox and moves
    ''' one back; PageDown moves one forward. The chosen name goes into P_Nbox and its code into
    ''' P_Tbox, and other keys change nothing. Example: with parties A, B, C and "B" typed, PageDown
    ''' shows C and PageUp shows A.
    ''' </summary>
    Public Function Sk_GetPrevProdSuppDiscount(ByRef KeyCode As Object, ByRef P_Nbox As System.Windows.Forms.TextBox, ByRef P_Tbox As System.Windows.Forms.TextBox, ByRef P_Cnn As ADODB.Connection)
        On Error Resume Next
        Dim P_mQry1 As String = String.Empty
        Dim P_mQry2 As String = String.Empty
        Dim P_mQry As String = String.Empty
        Dim P_mQry4 As String = String.Empty
        Dim P_RsAcc As New ADODB.Recordset
        P_mQry4 = "Select Distinct Party.Pcode As Pcode,Party.Pname As Party From Prodsupplier INNER JOIN Party On ProdSupplier.Pcode = Party.Pcode"
        P_mQry1 = "Select Distinct Party.Pcode As Pcode,Party.Pname As Party From Discountsupp INNER JOIN Party On DiscountSupp.Partycode = Party.Pcode"
        ' UNION drops duplicates, so a party present in both tables appears once; the ORDER BY
        ' applies to the combined list.
        P_mQry = P_mQry4 & " UNION " & P_mQry1 & " Order By Party"
        Select Case KeyCode
            Case Keys.PageUp
                System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                ' The recordset opens on its first row, and Find searches forward from there.
                P_RsAcc.Open(P_mQry, P_Cnn, 2, -1)
                ' With an empty box, no search is made and the first party in the list is shown.
                If P_Nbox.Text.Trim <> "" Then
                    P_mQry2 = P_Nbox.Text & "%"
                    ' The typed text is used as a prefix pattern: "Ab" becomes Like 'Ab%'.
                    P_RsAcc.Find("Party" & " Like '" & P_mQry2 & "'")
                    P_RsAcc.MovePrevious()
                End If
                P_Nbox.Text = P_RsAcc.Fields("Party").Value
                P_Tbox.Text = P_RsAcc.Fields("Pcode").Value
                If P_RsAcc IsNot Nothing Then
                    P_RsAcc.Close()
                End If
                System.Windows.Forms.Cursor.Current = Cursors.Default
            Case Keys.PageDown
                System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                P_RsAcc.Open(P_mQry, P_Cnn, 2, -1)
                If P_Nbox.Text.Trim <> "" Then
                    P_mQry2 = P_Nbox.Text & "%"
                    P_RsAcc.Find("Party" & " Like '" & P_mQry2 & "'")
                    P_RsAcc.MoveNext()
                End If
                ' On PageDown, a null name or code is shown as a single space.
                If (Not IsDBNull(P_RsAcc.Fields("Party").Value)) Then
                    P_Nbox.Text = P_RsAcc.Fields("Party").Value
                Else
                    P_Nbox.Text = " "

                End If
                If Not IsDBNull(P_RsAcc.Fields("Pcode").Value) Then
                    P_Tbox.Text = P_RsAcc.Fields("Pcode").Value
                Else
                    P_Tbox.Text = " "
                End If
                If P_RsAcc IsNot Nothing Then
                    P_RsAcc.Close()
                End If
                System.Windows.Forms.Cursor.Current = Cursors.Default
        End Select
        P_mQry1 = Nothing : P_mQry2 = Nothing : P_mQry = Nothing : P_mQry4 = Nothing
        P_RsAcc = Nothing
    End Function
    ''' <summary>
    ''' Returns the cash value of the first discountsupp row for the party, product and company
    ''' codes, plus the trimmed group when given, formatted with two decimals. Returns "0.00" when
    ''' no row matches. Example: a stored cash of 7.5 returns "7.50".
    ''' </summary>
    Public Function Sk_ReturnCashPerSupp(ByRef P_PCODE, ByRef P_Pno, ByRef P_Grp, ByRef P_Comp)
        On Error Resume Next
        Dim P_cnt As Integer
        Dim P_mQry As String = String.Empty
        Dim P_mQry1 As String = String.Empty
        Dim P_Rs As New ADODB.Recordset
        If P_Grp.ToString().Trim() <> "" Then
            ' These queries compare VAl of each code column with the number in quotes, such as
            ' VAl(Partycode) = '12', unlike the unquoted numeric form of the duplicate check and
            ' delete.
            P_mQry = "Select * From discountsupp Where VAl(Partycode) = '" & Val(P_PCODE) & "' And VAl(Prodcode) = '" & Val(P_Pno) & "' And Ltrim(Rtrim(Groupname)) = '" & Replace(P_Grp.ToString().Trim(), "'", "''") & "' And VAl(Companycode) = '" & Val(P_Comp) & "'"
            P_Rs.Open(P_mQry, pms.G_Con, 3)
        Else
            P_mQry1 = "Select * From discountsupp Where VAl(Partycode) = '" & Val(P_PCODE) & "' And VAl(Prodcode) = '" & Val(P_Pno) & "' And VAl(Companycode) = '" & Val(P_Comp) & "'"
            P_Rs.Open(P_mQry1, pms.G_Con, 3)
        End If
        P_cnt = P_Rs.RecordCount
        If P_cnt > 0 Then
            ' The "########0.00" format has no thousands separator and always at least one integer
            ' digit, so 0.5 gives "0.50" and 1234.5 gives "1234.50".
            Sk_ReturnCashPerSupp = Format(Val(P_Rs.Fields("cash").Value.ToString()), "########0.00")
        Else
            Sk_ReturnCashPerSupp = "0.00"
        End If
        If P_Rs IsNot Nothing Then
            P_Rs.Close()
        End If
        P_cnt = 0 : P_Rs = Nothing : P_mQry = Nothing : P_mQry1 = Nothing
    End Function

    ''' <summary>
    ''' Same lookup as Sk_ReturnCashPerSupp, but returns the credit field; the value goes to Val
    ''' directly instead of through ToString.
    ''' </summary>
    Public Function Sk_ReturnCreditPerSupp(ByRef P_PCODE, ByRef P_Pno, ByRef P_Grp, ByRef P_Comp)
        On Error Resume Next
        Dim P_cnt As Integer
        Dim P_mQry As String = String.Empty
        Dim P_mQry1 As String = String.Empty
        Dim P_Rs As New ADODB.Recordset
        If P_Grp.ToString().Trim() <> "" Then
            P_mQry = "Select * From discountsupp Where VAl(Partycode) = '" & Val(P_PCODE) & "' And VAl(Prodcode) = '" & Val(P_Pno) & "' And Ltrim(Rtrim(Groupname)) = '" & Replace(P_Grp.ToString().Trim(), "'", "''") & "' And VAl(Companycode) = '" & Val(P_Comp) & "'"
            P_Rs.Open(P_mQry, pms.G_Con, 3)
        Else
            P_mQry = "Select * From discountsupp Where VAl(Partycode) = '" & Val(P_PCODE) & "' And VAl(Prodcode) = '" & Val(P_Pno) & "' And VAl(Companycode) = '" & Val(P_Comp) & "'"
            P_Rs.Open(P_mQry, pms.G_Con, 3)
        End If
        P_cnt = P_Rs.RecordCount
        If P_cnt > 0 Then
            Sk_ReturnCreditPerSupp = Format(Val(P_Rs.Fields("credit").Value), "########0.00")
        Else
            Sk_ReturnCreditPerSupp = "0.00"
        End If
        If P_Rs IsNot Nothing Then
            P_Rs.Close()
        End If
        P_cnt = 0 : P_Rs = Nothing : P_mQry = Nothing : P_mQry1 = Nothing
    End Function
    ''' <summary>
    ''' Same lookup, returning the Lessby field with two decimals, or "0.00" when no row matches.
    ''' </summary>
    Public Function Sk_ReturnLessByPerSupp(ByRef P_PCODE, ByRef P_Pno, ByRef P_Grp, ByRef P_Comp)
        On Error Resume Next
        Dim P_cnt As Integer
        Dim P_mQry As String = String.Empty
        Dim P_mQry1 As String = String.Empty
        Dim P_Rs As New ADODB.Recordset
        If P_Grp.ToString().Trim() <> "" Then
            P_mQry = "Select * From discountsupp Where VAl(Partycode) = '" & Val(P_PCODE) & "' And VAl(Prodcode) = '" & Val(P_Pno) & "' And Ltrim(Rtrim(Groupname)) = '" & Replace(P_Grp.ToString().Trim(), "'", "''") & "' And VAl(Companycode) = '" & Val(P_Comp) & "'"
            P_Rs.Open(P_mQry, pms.G_Con, 3)
        Else
            P_mQry = "Select * From discountsupp Where VAl(Partycode) = '" & Val(P_PCODE) & "' And VAl(Prodcode) = '" & Val(P_Pno) & "' And VAl(Companycode) = '" & Val(P_Comp) & "'"
            P_Rs.Open(P_mQry, pms.G_Con, 3)
        End If
        P_cnt = P_Rs.RecordCount
        If P_cnt > 0 Then
            Sk_ReturnLessByPerSupp = Format(Val(P_Rs.Fields("Lessby").Value.ToString()), "########0.00")
        Else
            Sk_ReturnLessByPerSupp = "0.00"
        End If
        If P_Rs IsNot Nothing Then
            P_Rs.Close()
        End If
        P_cnt = 0 : P_Rs = Nothing : P_mQry = Nothing : P_mQry1 = Nothing
    End Function
    ''' <summary>
    ''' Same lookup, returning cashdis. It sets a result only when a row matches; there is no "0.00"
    ''' branch as in the other three lookups.
    ''' </summary>
    Public Function Sk_ReturnCashDisPerSupp(ByRef P_PCODE, ByRef P_Pno, ByRef P_Grp, ByRef P_Comp)
        On Error Resume Next
        Dim P_cnt As Integer
        Dim P_mQry As String = String.Empty
        Dim P_mQry1 As String = String.Empty
        Dim P_Rs As New ADODB.Recordset
        If P_Grp.ToString().Trim() <> "" Then
            P_mQry = "Select * From discountsupp Where VAl(Partycode) = '" & Val(P_PCODE) & "' And VAl(Prodcode) = '" & Val(P_Pno) & "' And Ltrim(Rtrim(Groupname)) = '" & Replace(P_Grp.ToString().Trim(), "'", "''") & "' And VAl(Companycode) = '" & Val(P_Comp) & "'"
            P_Rs.Open(P_mQry, pms.G_Con, 3)
        Else
            P_mQry1 = "Select * From discountsupp Where VAl(Partycode) = '" & Val(P_PCODE) & "' And VAl(Prodcode) = '" & Val(P_Pno) & "' And VAl(Companycode) = '" & Val(P_Comp) & "'"
            P_Rs.Open(P_mQry1, pms.G_Con, 3)
        End If
        P_cnt = P_Rs.RecordCount
        If P_cnt > 0 Then
            Sk_ReturnCashDisPerSupp = Format(Val(P_Rs.Fields("cashdis").Value.ToString()), "########0.00")
        End If
    End Function

    ''' <summary>
    ''' Returns True when the trimmed name matches a Taxname in the Taxplan table, and also True for
    ''' a blank name. Callers that require a plan must test for blank themselves, as
    ''' SK_FilldiscountsuppDetailGrid does.
    ''' </summary>
    Public Function Sk_DisSplTaxPlan(ByRef P_TPlan) As Boolean
        On Error Resume Next
        Dim P_cnt As Integer
        Dim P_mQry As String = String.Empty
        Dim P_RsSplTax As ADODB.Recordset
        If P_TPlan.ToString().Trim() <> "" Then
            P_RsSplTax = New ADODB.Recordset
            P_mQry = "Select * From Taxplan Where Ltrim(Rtrim(Taxname)) = '" & Replace(P_TPlan.ToString().Trim(), "'", "''") & "'"
            P_RsSplTax.Open(P_mQry, pms.G_Con, 3)
            P_cnt = P_RsSplTax.RecordCount
            ' The count is read before the recordset is closed, so closing does not affect P_cnt.
            If P_RsSplTax IsNot Nothing Then
                P_RsSplTax.Close()
            End If
            If P_cnt > 0 Then
                Sk_DisSplTaxPlan = True
            Else
                Sk_DisSplTaxPlan = False
            End If
        Else
            Sk_DisSplTaxPlan = True
        End If
        P_cnt = 0 : P_RsSplTax = Nothing : P_mQry = Nothing
    End Function


    ''' <summary>
    ''' Finds the tax plan for a party, optionally for one product. With a product number, it reads
    ''' the product's company and group, then takes the Taxplan of the first party discount row
    ''' matching the product, the company or the group, falling back to a party row with Prodcode 0.
    ''' Without a product, it takes the first party row with a non-null Taxplan. Returns the plan
    ''' name, or an empty string.
    ''' </summary>
    Public Function Sk_DisSuppTaxplan(ByRef P_PCODE As Object, Optional ByRef P_Pno As Integer = 0)
        On Error Resume Next
        Dim P_cnt1 As String = String.Empty
        Dim P_StrQry As String = String.Empty
        Dim P_StrQry1 As String = String.Empty
        Dim P_StrQry3 As String = String.Empty
        Dim P_StrQry4 As String = String.Empty
        Dim P_Group As String = String.Empty
        Dim P_Comp As Integer, P_Recs As Integer
        Dim P_RsProduct As New ADODB.Recordset
        If P_Pno > 0 Then

            P_StrQry = "Select * From Product Where Pno1 = (" & P_Pno & ")"
            P_RsProduct.Open(P_StrQry, pms.G_Con, 3)
            P_Recs = P_RsProduct.RecordCount
            If P_Recs > 0 Then
                ' A null company becomes 0, which then matches rows saved with no company.
                If Not IsDBNull(P_RsProduct.Fields("Company").Value) Then
                    P_Comp = P_RsProduct.Fields("Company").Value
                Else
                    P_Comp = 0
                End If
                P_Group = P_RsProduct.Fields("Groupname").Value
            End If
            If P_RsProduct IsNot Nothing Then
                P_RsProduct.Close()
            End If
            ' SQL AND binds tighter than OR, so this reads as three alternatives, each limited to
            ' the party: product = P_Pno, or company = the product's company, or trimmed group =
            ' the product's group. Example: product 12 of company 4 in group X matches the party's
            ' rows with prodcode 12, companycode 4 or group X. The order by groupname, then
            ' companycode, decides which row is read first.
            P_StrQry1 = "Select * From discountsupp Where partycode = (" & Val(P_PCODE) & ") And prodcode = (" & Val(P_Pno) & ") or partycode = (" & Val(P_PCODE) & ") And companycode = (" & Val(P_Comp) & ") Or partycode = (" & Val(P_PCODE) & ") And ltrim(rtrim(groupname)) = '" & Replace(P_Group.ToString().Trim(), "'", "''") & "' Order By groupname,companycode"
            P_RsProduct.Open(P_StrQry1, pms.G_Con, 3)
            P_Recs = P_RsProduct.RecordCount
            If P_Recs > 0 Then
                ' Only the first row is read; an empty or null Taxplan there yields "" and
                ' triggers the fallback, even if a later row has a plan.
                If Not IsDBNull(P_RsProduct.Fields("Taxplan").Value) Then
                    If P_RsProduct.Fields("Taxplan").Value.ToString() <> "" Then
                        P_cnt1 = P_RsProduct.Fields("Taxplan").Value
                    Else
                        P_cnt1 = ""
                    End If

                Else
                    P_cnt1 = ""
                End If
            End If
            If P_RsProduct IsNot Nothing Then
                P_RsProduct.Close()
            End If
            If P_cnt1.Trim() = "" Then
                ' Fallback: a party-wide row saved without a product (Prodcode 0, see
                ' Sk_Savediscountsuppdetail) that has a Taxplan.
                P_StrQry3 = "Select * From discountsupp Where partycode = (" & Val(P_PCODE) & ") And Taxplan is not null And Prodcode=0"
                P_RsProduct.Open(P_StrQry3, pms.G_Con, 3)
                P_Recs = P_RsProduct.RecordCount
                If P_Recs > 0 Then
                    If Not IsDBNull(P_RsProduct.Fields("Taxplan").Value) Then
                        If P_RsProduct.Fields("Taxplan").Value.ToString() <> "" Then
                            P_cnt1 = P_RsProduct.Fields("Taxplan").Value
                        Else
                            P_cnt1 = ""
                        End If

                    Else
                        P_cnt1 = ""
                    End If
                End If
                If P_RsProduct IsNot Nothing Then
                    P_RsProduct.Close()
                End If
            End If
        Else
            ' No product given: the first row for the party with a non-null Taxplan, in whatever
            ' order the database returns.
            P_StrQry4 = "Select * From discountsupp Where partycode = (" & Val(P_PCODE) & ") And Taxplan is not null"
            P_RsProduct.Open(P_StrQry4, pms.G_Con, 3)
            P_Recs = P_RsProduct.RecordCount
            If P_Recs > 0 Then
                If Not IsDBNull(P_RsProduct.Fields("Taxplan").Value) Then
                    If P_RsProduct.Fields("Taxplan").Value.ToString() <> "" Then
                        P_cnt1 = P_RsProduct.Fields("Taxplan").Value
                    Else
                        P_cnt1 = ""
                    End If

                Else
                    P_cnt1 = ""
                End If
            End If
            If P_RsProduct IsNot Nothing Then
                P_RsProduct.Close()
            End If
        End If

        ' Returns the plan name as a String; "" means no plan was found.
        Sk_DisSuppTaxplan = P_cnt1 : P_cnt1 = Nothing : P_Group = Nothing : P_Comp = Nothing : P_Recs = Nothing : P_RsProduct = Nothing : P_StrQry = Nothing : P_StrQry1 = Nothing : P_StrQry3 = Nothing : P_StrQry4 = Nothing
    End Function

    ''' <summary>
    ''' Reloads MSHFlexGrid1 with the discount rows of the party in Text21, filling each cell by
    ''' hand so that nulls and number formats can be handled. It first calls
    ''' Sk_GetdiscountsuppDetailGrid for the header layout and empties the data rows. For each
    ''' discountsupp row, two extra queries look up the product and company names. With no rows, it
    ''' falls back to the empty layout from SA_ResizeGrid_ProdSupplier.
    ''' </summary>
    Public Sub SA_Read_Previous_DiscountSupplier()
        On Error Resume Next
        Dim P_mQry As String = String.Empty
        Dim p_Str As String = String.Empty
        Dim P_Qry As String = String.Empty
        Dim P_Indx As Integer, P_Partycode As Integer
        Dim P_RsSales As New ADODB.Recordset
        Dim P_RsParty As New ADODB.Recordset
        Dim P_RSProduct As New ADODB.Recordset
        Call Sk_GetdiscountsuppDetailGrid()

        With SK_FrmDiscountSuppMaster
            P_Partycode = Val(.Text21.Text)
            ' Rows = 1 removes the rows the bound recordset just loaded, but keeps the captions
            ' and widths set by Sk_GetdiscountsuppDetailGrid.
            .MSHFlexGrid1.Rows = 1
            If P_RsSales.State = 1 Then
                P_RsSales.Close()
            End If
            ' The LEFT JOIN keeps discount rows that have no matching product.
            P_mQry = "SELECT discountsupp.cash,discountsupp.credit,discountsupp.lessby,discountsupp.scheme, discountsupp.cashdis,discountsupp.credit2,discountsupp.taxplan,product.pname,discountsupp.groupname, discountsupp.partycode,discountsupp.prodcode,discountsupp.companycode FROM (discountsupp LEFT JOIN Product ON discountsupp.prodcode=product.pno1)where partycode=" & P_Partycode & " ORDER BY discountsupp.partycode asc"

            P_RsSales.Open(P_mQry, pms.G_Con, 3)
            If Not P_RsSales.EOF Then
                While Not P_RsSales.EOF
                    ' Each record adds one grid row; P_Indx is its index, Rows - 1.
                    .MSHFlexGrid1.Rows = .MSHFlexGrid1.Rows + 1
                    P_Indx = .MSHFlexGrid1.Rows - 1
                    ' Column 11 receives the product code even when no product row exists, so the
                    ' Remove sub can still locate the table row.
                    .MSHFlexGrid1.set_TextMatrix(P_Indx, 11, P_RsSales.Fields("prodcode").Value)
                    If P_RSProduct.State = 1 Then
                        P_RSProduct.Close()
                    End If
                    P_Qry = "SELECT pno1,pname FROM product WHERE pno1= " & Val(P_RsSales.Fields("prodcode").Value) & ""
                    ' The name is written only when a product row exists; otherwise column 0 stays
                    ' empty.
                    P_RSProduct.Open(P_Qry, pms.G_Con, 3)
                    If Not P_RSProduct.EOF Then
                        If Not IsDBNull(P_RSProduct.Fields("pname").Value) Then
                            .MSHFlexGrid1.set_TextMatrix(P_Indx, 0, P_RsSales.Fields("pname").Value)
                            .MSHFlexGrid1.set_TextMatrix(P_Indx, 11, P_RsSales.Fields("prodcode").Value)
                        End If
                    End If
                    If Not IsDBNull(P_RsSales.Fields("groupname").Value) Then
                        .MSHFlexGrid1.set_TextMatrix(P_Indx, 2, P_RsSales.Fields("groupname").Value)
                    Else
                        .MSHFlexGrid1.set_TextMatrix(P_Indx, 2, "")
                    End If
                    ' Null amounts leave their cells blank, except credit 2, which shows 0.
                    ' Non-null amounts get two decimals, so 3 becomes "3.00".
                    If Not IsDBNull(P_RsSales.Fields("cash").Value) Then
                        .MSHFlexGrid1.set_TextMatrix(P_Indx, 3, Format(Val(P_RsSales.Fields("cash").Value.ToString()), "########0.00"))
                    End If
                    If Not IsDBNull(P_RsSales.Fields("credit").Value) Then
                        .MSHFlexGrid1.set_TextMatrix(P_Indx, 4, Format(Val(P_RsSales.Fields("credit").Value.ToString()), "########0.00"))
                    End If
                    If Not IsDBNull(P_RsSales.Fields("credit2").Value) Then
                        .MSHFlexGrid1.set_TextMatrix(P_Indx, 5, Format(Val(P_RsSales.Fields("credit2").Value.ToString()), "########0.00"))
                    Else
                        .MSHFlexGrid1.set_TextMatrix(P_Indx, 5, 0)
                    End If
                    If Not IsDBNull(P_RsSales.Fields("cashdis").Value) Then
                        .MSHFlexGrid1.set_TextMatrix(P_Indx, 8, Format(Val(P_RsSales.Fields("cashdis").Value.ToString()), "########0.00"))
                    End If
                    If Not IsDBNull(P_RsSales.Fields("lessby").Value) Then
                        ' Less-by is written as a plain number, without the two-decimal format.
                        .MSHFlexGrid1.set_TextMatrix(P_Indx, 6, Val(P_RsSales.Fields("lessby").Value))
                    End If
                    If Not IsDBNull(P_RsSales.Fields("scheme").Value) Then
                        .MSHFlexGrid1.set_TextMatrix(P_Indx, 7, P_RsSales.Fields("scheme").Value)
                    End If
                    If Not IsDBNull(P_RsSales.Fields("taxplan").Value) Then
                        .MSHFlexGrid1.set_TextMatrix(P_Indx, 9, P_RsSales.Fields("taxplan").Value)
                    End If

                    ' Column 10 gets the company code before the company name is looked up, so the
                    ' code is kept even when no party row matches.
                    .MSHFlexGrid1.set_TextMatrix(P_Indx, 10, P_RsSales.Fields("companycode").Value)
                    If P_RsParty.State = 1 Then
                        P_RsParty.Close()
                    End If
                    ' A party row with a null name leaves the name cell blank.
                    p_Str = "SELECT pcode,pname FROM party WHERE pcode= " & Val(P_RsSales.Fields("companycode").Value) & ""
                    P_RsParty.Open(p_Str, pms.G_Con, 3)
                    If Not P_RsParty.EOF Then
                        If Not IsDBNull(P_RsParty.Fields("pname").Value) Then
                            .MSHFlexGrid1.set_TextMatrix(P_Indx, 1, P_RsParty.Fields("pname").Value)
                        Else
                            .MSHFlexGrid1.set_TextMatrix(P_Indx, 1, "")
                            .MSHFlexGrid1.set_TextMatrix(P_Indx, 10, P_RsParty.Fields("pcode").Value)
                        End If
                    End If
                    P_Indx = P_Indx + 1
                    ' MoveNext advances the outer loop; P_Indx is recomputed from Rows at the
                    ' start of each pass.
                    P_RsSales.MoveNext()
                End While
                ' FixedRows is reapplied once data rows exist, so the header stays fixed.
                .MSHFlexGrid1.FixedRows = 1
            Else
                ' No discount rows for this party: rebuild the empty twelve-column layout.
                Call SA_ResizeGrid_ProdSupplier()
            End If
        End With
        P_Indx = 0 : p_Str = Nothing : P_mQry = Nothing : P_Partycode = 0
        ' All three recordsets are closed and released; a Close on one that never opened is
        ' skipped by On Error Resume Next.
        If P_RsSales IsNot Nothing Then
            P_RsSales.Close()
        End If
        P_RsSales = Nothing
        If P_RsParty IsNot Nothing Then
            P_RsParty.Close()
        End If
        P_RsParty = Nothing
        If P_RSProduct IsNot Nothing Then
            P_RSProduct.Close()
        End If
        P_RSProduct = Nothing
        P_Qry = Nothing
    End Sub

    ''' <summary>
    ''' Empties MSHFlexGrid1 of data: it blanks the cell text in the leading data rows, then sets
    ''' Rows to 1 so only the header row remains, and sets FixedRows back to 1.
    ''' </summary>
    Public Sub SA_Clear_DiscountSupplier()
        On Error Resume Next
        Dim P_Indx As Integer
        With SK_FrmDiscountSuppMaster
            P_Indx = 1
            For P_Indx = 1 To .MSHFlexGrid1.Cols - 1
                .MSHFlexGrid1.set_TextMatrix(P_Indx, 0, "")
                .MSHFlexGrid1.set_TextMatrix(P_Indx, 1, "")
                .MSHFlexGrid1.set_TextMatrix(P_Indx, 2, "")
                .MSHFlexGrid1.set_TextMatrix(P_Indx, 3, "")
                .MSHFlexGrid1.set_TextMatrix(P_Indx, 4, "")
                .MSHFlexGrid1.set_TextMatrix(P_Indx, 5, "")
                .MSHFlexGrid1.set_TextMatrix(P_Indx, 6, "")
                .MSHFlexGrid1.set_TextMatrix(P_Indx, 7, "")
                .MSHFlexGrid1.set_TextMatrix(P_Indx, 8, "")
                .MSHFlexGrid1.set_TextMatrix(P_Indx, 9, "")
                .MSHFlexGrid1.set_TextMatrix(P_Indx, 10, "")
                .MSHFlexGrid1.set_TextMatrix(P_Indx, 11, "")
                .MSHFlexGrid1.set_TextMatrix(P_Indx, 12, "")
                .MSHFlexGrid1.set_TextMatrix(P_Indx, 13, "")
            Next
            .MSHFlexGrid1.Rows = 1
            .MSHFlexGrid1.FixedRows = 1
        End With
        P_Indx = 0
    End Sub

End Module
