' Fills a product's stock-lookup grid on a late-bound form from the DAO database held by pms.
' SampleGridAdd reads a party number from Combo2 and a product number from Text80, then picks the
' stock query's filter and sort order from the diststock parameter. It counts the matching batches
' and writes one grid row per batch, with product details from pms.Mytable8, a rate column named
' by Combo25 and schemes gathered from purchasedetail. It keeps a running quantity total in TxtQty
' and, when any batch is found, leaves the grid focused on its first data row.
Imports System.Data.OleDb
Imports Microsoft.Office.Interop.Access.Dao
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Access
Imports System.Data.SqlClient


Partial Module Module1400
    Sub SampleGridAdd(ByVal Form305 As Object)
        ' Any failing step is skipped and the next line runs. For example, if the last word of
        ' Combo2 is not numeric, CInt fails and mparty stays 0.
        On Error Resume Next
        Dim A, b, c As String : b = "" : c = ""
        Dim i, i2, j, k, l As Integer
        Dim d, f, h As String
        Dim rsgrid, rsGrid1 As DAO.Recordset
        Dim mpno1, mparty As Integer
        Dim z As String
        pms.Mytable2.Index = "stock1"
        ' Seeks on Mytable3 below match party numbers through the party1 index set here.
        pms.Mytable3.Index = "party1"

        h = CType(Form305.Combo2.Text, String).Trim

        mparty = 0
        ' The party number is the text after the last space. For "Cash 12", k is the index just
        ' past the space and mparty becomes 12; text with no space is converted whole.
        If h <> "" Then
            k = h.LastIndexOf(" ") + 1
            mparty = CInt(h.Substring(k))
        End If

        h = CType(Form305.TextPrd.Text, String).Trim

        ' With no product text the grid and totals are left untouched.
        If h = "" Then
            Exit Sub
        End If
        l = CInt(Val(Form305.Text80.Text))
        f = h.Trim
        ' diststock choices: 1, 3, 5 and 7 list all batches, while 2, 4, 6 and 8 keep only those
        ' with quantity>0. Pairs 3/4 sort by entdate ascending, 5/6 by entdate descending and 7/8
        ' by expdate ascending. Any other value falls to the unsorted, unfiltered query.
        If GetParameterDataTable("diststock", False, 0) = 1 Then
            d = "select stock.* from stock where (pno1=" + l.ToString.Trim + ")"
            rsGrid1 = pms.Db.OpenRecordset(d, RecordsetTypeEnum.dbOpenDynaset)
        ElseIf GetParameterDataTable("diststock", False, 0) = 2 Then
            d = "select stock.* from stock where (pno1=" + l.ToString.Trim + " and quantity>0)"
            rsGrid1 = pms.Db.OpenRecordset(d, RecordsetTypeEnum.dbOpenDynaset)
        ElseIf GetParameterDataTable("diststock", False, 0) = 3 Then
            d = "select stock.* from stock where (pno1=" + l.ToString.Trim + ")order by entdate asc"
            rsGrid1 = pms.Db.OpenRecordset(d, RecordsetTypeEnum.dbOpenDynaset)
        ElseIf GetParameterDataTable("diststock", False, 0) = 4 Then
            d = "select stock.* from stock where (pno1=" + l.ToString.Trim + " and quantity>0)order by entdate asc"
            rsGrid1 = pms.Db.OpenRecordset(d, RecordsetTypeEnum.dbOpenDynaset)
        ElseIf GetParameterDataTable("diststock", False, 0) = 5 Then
            d = "select stock.* from stock where (pno1=" + l.ToString.Trim + ")order by entdate desc"
            rsGrid1 = pms.Db.OpenRecordset(d, RecordsetTypeEnum.dbOpenDynaset)
        ElseIf GetParameterDataTable("diststock", False, 0) = 6 Then
            d = "select stock.* from stock where (pno1=" + l.ToString.Trim + " and quantity>0)order by entdate desc"
            rsGrid1 = pms.Db.OpenRecordset(d, RecordsetTypeEnum.dbOpenDynaset)
        ElseIf GetParameterDataTable("diststock", False, 0) = 7 Then
            d = "select stock.* from stock where (pno1=" + l.ToString.Trim + ")order by expdate asc"
            rsGrid1 = pms.Db.OpenRecordset(d, RecordsetTypeEnum.dbOpenDynaset)
        ElseIf GetParameterDataTable("diststock", False, 0) = 8 Then
            d = "select stock.* from stock where (pno1=" + l.ToString.Trim + " and quantity>0)order by expdate asc"
            rsGrid1 = pms.Db.OpenRecordset(d, RecordsetTypeEnum.dbOpenDynaset)
        Else
            d = "select stock.* from stock where (pno1=" + l.ToString.Trim + ")"
            rsGrid1 = pms.Db.OpenRecordset(d, RecordsetTypeEnum.dbOpenDynaset)
        End If

        ' Walking to EOF gives the full row count, which sizes the grid and decides whether it is
        ' shown.
        If rsGrid1.RecordCount > 0 Then rsGrid1.MoveFirst()
        i2 = 0
        Do Until rsGrid1.EOF
            i2 = i2 + 1
            rsGrid1.MoveNext()
        Loop

        If i2 = 0 Then
            Form305.Grid1.Visible = False
            Form305.TextPrd.Focus()
        Else
            Form305.Grid1.Visible = True
        End If
        Form305.Grid1.Clear()
        Form305.Grid1.FixedCols = 0
        Dim w As Double
        i = 1

        ' Headers are stored from index 1. The final i equals the column count: 10 columns, or 11
        ' when useexpdate adds Exp. Date, which still fits the 0..11 array.
        Dim Highcols1(11) As String
        Highcols1(i) = "P No."
        i += 1
        Highcols1(i) = "P Name"
        i += 1
        Highcols1(i) = "Packing"
        i += 1
        If GetParameterDataTable("useexpdate", False, 0) = True Then
            Highcols1(i) = "Exp. Date"
            i += 1
        End If

        Highcols1(i) = pms.batchName()
        i += 1

        Highcols1(i) = "Quantity"
        i += 1
        Highcols1(i) = "P. Rate"
        i += 1
        Highcols1(i) = "S. Rate"
        i += 1
        Highcols1(i) = "M.R.P."
        i += 1
        Highcols1(i) = "Scheme"
        i += 1
        Highcols1(i) = "Net Rate"
        Form305.Grid1.set_Cols(i)
        ' One header row, one row per counted batch, plus one spare row.
        Form305.Grid1.Rows = i2 + 2

        ' Grid column j takes header j+1 because the array is 1-based.
        For j = 0 To i - 1
            Form305.Grid1.Col = j
            Form305.Grid1.Row = 0
            Form305.Grid1.Text = Highcols1(j + 1)
        Next

        k = 1
        If rsGrid1.RecordCount > 0 Then rsGrid1.MoveFirst()
        Do Until rsGrid1.EOF
            i = 0
            ' Rows whose pno1 has no match in Mytable8 are skipped without advancing k, so their
            ' reserved rows stay blank at the bottom.
            pms.Mytable8.Seek("=", rsGrid1.Fields("pno1").Value)
            If Not pms.Mytable8.NoMatch Then
                Form305.Grid1.set_TextMatrix(k, i, rsGrid1.Fields("pno1").Value.ToString.Trim)
                Form305.Grid1.set_ColWidth(i, 800)
                i += 1
                If IsDBNull(pms.Mytable8.Fields("pname").Value) Then
                    Form305.Grid1.set_TextMatrix(k, i, "")
                Else
                    Form305.Grid1.set_TextMatrix(k, i, pms.Mytable8.Fields("pname").Value)
                End If
                Form305.Grid1.set_ColWidth(i, 1200)
                i += 1
                ' Packing shows as pack1 X pack2, for example "10 X 1".
                Form305.Grid1.set_TextMatrix(k, i, pms.Mytable8.Fields("pack1").Value.ToString.Trim & " X " & pms.Mytable8.Fields("pack2").Value.ToString.Trim)

                Form305.Grid1.set_ColWidth(i, 1000)
                i += 1
                If GetParameterDataTable("useexpdate", False, 0) = True Then
                    If Not IsDBNull(rsGrid1.Fields("expdate").Value) Then
                        ' The expiry date shows as a full dd/MM/yyyy when pms.UseDateInDMY is set,
                        ' otherwise as MM/yyyy.
                        Form305.Grid1.set_TextMatrix(k, i, Format(rsGrid1.Fields("expdate").Value, If(pms.UseDateInDMY, "dd/MM/yyyy", "MM/yyyy")))
                    Else
                        Form305.Grid1.set_TextMatrix(k, i, "")
                    End If

                    Form305.Grid1.set_ColWidth(i, 1070)
                    i += 1
                End If

                If IsDBNull(rsGrid1.Fields("batchno").Value) Then
                    Form305.Grid1.set_TextMatrix(k, i, "")
                Else
                    Form305.Grid1.set_TextMatrix(k, i, rsGrid1.Fields("batchno").Value)
                End If
                Form305.Grid1.set_ColWidth(i, 1000)
                i += 1

                ' The format keeps one to three decimals: 5 shows as "5.0" and 2.125 as "2.125".
                Form305.Grid1.set_TextMatrix(k, i, Format(rsGrid1.Fields("quantity").Value, "########0.0##"))
                Form305.Grid1.set_ColWidth(i, 1000)
                ' TxtQty is refreshed on every shown row, so it ends as the sum of the listed
                ' quantities.
                w = w + rsGrid1.Fields("quantity").Value
                Form305.TxtQty.Text = w
                i += 1
                Form305.Grid1.set_TextMatrix(k, i, pms.DecimalUpto24Num(rsGrid1.Fields("purchaserate").Value))
                Form305.Grid1.set_ColWidth(i, 1000)
                Form305.Grid1.set_ColAlignment(i, 7) 'flexAlignRightCenter
                i += 1
                ' The party's billingon value is mapped to a stock field name. A null value or a
                ' missing party gives salerate, and recognised names are recased, for example
                ' "mrp" to "MRP" and "instrate" to "instRate".
                pms.Mytable3.Seek("=", mparty)
                If Not pms.Mytable3.NoMatch Then
                    If pms.Mytable3.Fields("billingon").Value Is System.DBNull.Value Then
                        c = "salerate"
                    Else
                        c = pms.Mytable3.Fields("billingon").Value.ToString.Trim
                        If c.ToLower = "salerate" Then
                            c = "salerate"
                        End If
                        If c.ToLower = "traderate" Then
                            c = "traderate"
                        End If
                        If c.ToLower = "instrate" Then
                            c = "instRate"
                        End If
                        If c.ToLower = "mrp" Then
                            c = "MRP"
                        End If
                        If c.ToLower = "purchaserate" Then
                            c = "purchaserate"
                        End If
                    End If
                Else
                    c = "salerate"
                End If
                ' This result replaces the value set from the party just above. Combo25's text
                ' names the rate field when present, normalised the same way; an empty box gives
                ' salerate.
                If Form305.Combo25.Text.Trim.Length > 0 Then
                    c = Form305.Combo25.Text.Trim
                    If c.ToLower = "salerate" Then
                        c = "salerate"
                    End If
                    If c.ToLower = "traderate" Then
                        c = "traderate"
                    End If
                    If c.ToLower = "instrate" Then
                        c = "instRate"
                    End If
                    If c.ToLower = "mrp" Then
                        c = "MRP"
                    End If
                    If c.ToLower = "purchaserate" Then
                        c = "purchaserate"
                    End If
                Else
                    c = "salerate"
                End If
                ' c is used directly as a field name of the stock row, so its text must match a
                ' stock column.
                Form305.Grid1.set_TextMatrix(k, i, pms.DecimalUpto24Num(rsGrid1.Fields(c).Value))
                Form305.Grid1.set_ColWidth(i, 1000)
                Form305.Grid1.set_ColAlignment(i, 7) 'flexAlignRightCenter
                i += 1

                ' MRP always shows two decimals, for example 12.5 as "12.50".
                Form305.Grid1.set_TextMatrix(k, i, Format(rsGrid1.Fields("mrp").Value, "########0.00"))
                Form305.Grid1.set_ColWidth(i, 1000)
                Form305.Grid1.set_ColAlignment(i, 7) 'flexAlignRightCenter
                i += 1
                mpno1 = Val(rsGrid1.Fields("pno1").Value.ToString)
                If IsDBNull(rsGrid1.Fields("batchno").Value) Then B = "" Else B = rsGrid1.Fields("batchno").Value
                A = ""

                ' Single quotes in the batch number are doubled to keep the SQL literal intact, so
                ' O'K becomes O''K.
                z = "select purchasedetail.* from purchasedetail where (pno1=" + mpno1.ToString.Trim + " and batchno='" + Replace(B.Trim, "'", "''") + "')"

                rsgrid = pms.Db.OpenRecordset(z, RecordsetTypeEnum.dbOpenDynaset)
                If rsgrid.RecordCount > 0 Then rsgrid.MoveFirst()
                ' Non-empty schemes of all purchase lines for this product and batch are joined
                ' with " / ". For example, two lines with X and Y give "X / Y".
                Do Until rsgrid.EOF
                    If rsgrid.Fields("scheme").Value.ToString.Length > 0 Then
                        If A.Length > 0 Then
                            A = A + " / " + rsgrid.Fields("scheme").Value
                        Else
                            If IsDBNull(rsgrid.Fields("scheme").Value) Then
                                A = ""
                            Else
                                A = rsgrid.Fields("scheme").Value
                            End If
                        End If
                    End If
                    rsgrid.MoveNext()
                Loop
                Form305.Grid1.set_TextMatrix(k, i, A)
                Form305.Grid1.set_ColWidth(i, 1000)
                i += 1
                ' Net rate comes from the stock row itself, not from the purchase lines read
                ' above.
                Form305.Grid1.set_TextMatrix(k, i, pms.DecimalUpto24Num(rsGrid1.Fields("netrate").Value))
                Form305.Grid1.set_ColWidth(i, 1000)
                Form305.Grid1.set_ColAlignment(i, 7) 'flexAlignRightCenter
                i += 1
                k += 1
            End If
            rsGrid1.MoveNext()
            If rsGrid1.EOF Then Exit Do
        Loop
        ' The selection is reset to the first data row before focus moves to the grid.
        Form305.Grid1.Col = 0
        Form305.Grid1.Row = 1
        If Form305.Grid1.Visible = True Then
            Form305.Grid1.BringToFront()
            Form305.Grid1.Focus()
        End If

        A = Nothing : b = Nothing : c = Nothing
        i = Nothing : i2 = Nothing : j = Nothing : k = Nothing : l = Nothing
        d = Nothing : f = Nothing : h = Nothing : w = Nothing : Highcols1 = Nothing
        rsgrid = Nothing : rsGrid1 = Nothing : mpno1 = Nothing : mparty = Nothing : z = Nothing
    End Sub
End Module
