' Fills a batch-browser grid on a form with each stock batch of the chosen product that still has
' quantity on hand. The form arrives as a late-bound Object, so its text box and flex grid are
' reached by member name at run time. The sub reads the Parameter table first because its
' expiry-date flag decides both the header list and the cells of every row. It then counts the
' matching stock rows to size the grid, writes the headers, and fills one row per batch from the
' stock row, its product row and the schemes on purchase lines with the same product and batch.
Partial Module Module3107
    Public Sub HoldGridAdd(ByVal Form3107 As Object)
        On Error Resume Next
        Dim prdtemp As String = String.Empty
        Dim formulaqry As String = String.Empty
        Dim i As Integer
        Dim j As Integer
        Dim curr_row As Integer
        Dim numprdcts As Integer
        Dim holdrsp As Object
        Dim strExpirychk As String = String.Empty

        Dim rsform3107 As New ADODB.Recordset
        Dim rsform3107temp2 As New ADODB.Recordset
        Dim rsform3107temp As New ADODB.Recordset
        Dim rs_expChk As New ADODB.Recordset

        If rs_expChk.State = 1 Then
            rs_expChk.Close()
        End If

        ' Only the current record after opening is consulted, for its useexpdate field; the header
        ' block and the row loop both test this same flag, and if they disagreed every later
        ' column would shift by one.
        strExpirychk = "Select * from Parameter"
        rs_expChk.Open(strExpirychk, G_Con, 3, -1)

        Dim qui As Double

        Dim strBatchString As String = String.Empty
        Dim strFormulae3107(14) As String

        curr_row = 0

        Dim prdno As String

        prdno = Form3107.TextPrd.Text
        ' An empty product box leaves the sub before any query, so the grid keeps whatever it
        ' showed before.
        If (prdno = "") Then
            Exit Sub
        End If
        ' The product number used in the query comes from the text box's AccessibleDescription,
        ' not its visible text; Val turns " 42" into 42, and non-numeric text becomes 0.
        holdrsp = Form3107.TextPrd.AccessibleDescription
        prdno = prdno.Trim


        If (rsform3107.State = 1) Then
            rsform3107.Close()
        End If

        formulaqry = "select stock.* from stock where (pno1=" & Val(LTrim(holdrsp)) & " and quantity>0)"

        rsform3107.Open(formulaqry, G_Con, 3, -1)

        If rsform3107.RecordCount > 0 Then rsform3107.MoveFirst()

        ' Rows are counted by walking the recordset, and this count alone sizes the grid below.
        numprdcts = 0
        While (rsform3107.EOF = False)
            numprdcts = numprdcts + 1
            rsform3107.MoveNext()
        End While

        ' With no batches the grid is hidden and focus goes back to the product box, but the grid
        ' is still cleared and given headers below.
        If (numprdcts = 0) Then
            Form3107.MSHFlexGrid2.Visible = False
            Form3107.TextPrd.Focus()
        Else
            Form3107.MSHFlexGrid2.Visible = True
        End If

        Form3107.MSHFlexGrid2.ClearStructure()
        Form3107.MSHFlexGrid2.FixedCols = 0

        ' Headers are stored from index 1, and j ends equal to the column count: Net Rate lands at
        ' 13 without expiry dates and at 14 with them, which the 0 to 14 array holds.
        j = 1
        strFormulae3107(j) = "P No."
        j = j + 1
        strFormulae3107(j) = "P Name"
        j = j + 1
        strFormulae3107(j) = "Packing"
        j = j + 1
        If (rs_expChk.Fields("useexpdate").Value = True) Then
            strFormulae3107(j) = "Exp. Date"
            j = j + 1
        End If
        strFormulae3107(j) = pms.batchName()
        j = j + 1
        strFormulae3107(j) = "Quantity"
        j = j + 1
        strFormulae3107(j) = "P. Rate"
        j = j + 1
        strFormulae3107(j) = "T. Rate"
        j = j + 1
        strFormulae3107(j) = "S. Rate"
        j = j + 1
        strFormulae3107(j) = "M.R.P."
        j = j + 1
        strFormulae3107(j) = "I. Rate"
        j = j + 1
        strFormulae3107(j) = "MR Rate"
        j = j + 1
        strFormulae3107(j) = "Scheme"
        j = j + 1
        strFormulae3107(j) = "Net Rate"
        Form3107.MSHFlexGrid2.set_Cols(j)


        ' One header row plus one row per counted batch plus one more; a batch skipped in the loop
        ' leaves its row blank at the bottom.
        Form3107.MSHFlexGrid2.Rows = numprdcts + 2
        ' Grid column i takes header i + 1, moving from the 1-based array to 0-based grid columns.
        For i = 0 To j - 1
            Form3107.MSHFlexGrid2.Col = i
            Form3107.MSHFlexGrid2.Row = 0
            Form3107.MSHFlexGrid2.Text = strFormulae3107(i + 1)
        Next

        curr_row = 1
        Form3107.MSHFlexGrid2.BackColorFixed = ColorTranslator.FromOle(16777152)
        Form3107.MSHFlexGrid2.ForeColor = ColorTranslator.FromOle(-2147483630)
        Form3107.MSHFlexGrid2.ForeColorFixed = ColorTranslator.FromOle(-2147483630)
        Form3107.MSHFlexGrid2.ForeColorSel = ColorTranslator.FromOle(-2147483634)
        If rsform3107.RecordCount > 0 Then rsform3107.MoveFirst()


        ' j restarts at 0 for each batch, and the cells must be written in exactly the header
        ' order.
        Do While (rsform3107.EOF = False)
            j = 0


            If (rsform3107temp.State = 1) Then
                rsform3107temp.Close()
            End If
            formulaqry = "select * from product where pno1=" & LTrim(rsform3107.Fields("pno1").Value) & ""
            rsform3107temp.Open(formulaqry, G_Con, 3, -1)
            ' curr_row advances only when the quantity is positive and a product row exists, so
            ' skipped batches never leave gaps between filled rows.
            If (Val(rsform3107.Fields("quantity").Value.ToString()) > 0) Then

                If (Not rsform3107temp.EOF) Then

                    Form3107.MSHFlexGrid2.set_TextMatrix(curr_row, j, rsform3107.Fields("pno1").Value).Trim()
                    Form3107.MSHFlexGrid2.set_ColWidth(j, 800)
                    j = j + 1
                    Form3107.MSHFlexGrid2.set_TextMatrix(curr_row, j, rsform3107temp.Fields("pname").Value)
                    Form3107.MSHFlexGrid2.set_ColWidth(j, 1200)
                    j = j + 1

                    ' Str puts a leading space before positive numbers, hence the trims; pack1 10
                    ' and pack2 5 show as "10 X 5".
                    Form3107.MSHFlexGrid2.set_TextMatrix(curr_row, j, LTrim(RTrim(Str(rsform3107temp.Fields("pack1").Value))) & " X " & LTrim(RTrim(Str(rsform3107temp.Fields("pack2").Value))))
                    Form3107.MSHFlexGrid2.set_ColWidth(j, 1000)
                    j = j + 1

                    If rs_expChk.Fields("Useexpdate").Value = True Then
                        ' The expiry cell shows day, month and year or just month and year,
                        ' depending on pms.UseDateInDMY.
                        Form3107.MSHFlexGrid2.set_TextMatrix(curr_row, j, Format(CDate(rsform3107.Fields("expdate").Value), If(pms.UseDateInDMY, "dd/MM/yyyy", "MM/yyyy")))
                        Form3107.MSHFlexGrid2.set_ColWidth(j, 1050)
                        j = j + 1
                    End If

                    Form3107.MSHFlexGrid2.set_TextMatrix(curr_row, j, rsform3107.Fields("batchno").Value)
                    Form3107.MSHFlexGrid2.set_ColWidth(j, 1000)
                    j = j + 1

                    ' The format keeps at least one decimal and at most three, so 3 shows as "3.0"
                    ' and 12.5 as "12.5".
                    Form3107.MSHFlexGrid2.set_TextMatrix(curr_row, j, Format(Val(rsform3107.Fields("quantity").Value.ToString()), "########0.0##"))

                    ' For sector 5 or when multi-unit is on, extra quantity text for this batch is
                    ' appended to the number already in the cell.
                    If (pms.sectorId = 5 Or useMultiUnitGlb = 1) Then
                        Form3107.MSHFlexGrid2.set_TextMatrix(curr_row, j, Form3107.MSHFlexGrid2.get_TextMatrix(curr_row, j) & getTabStripQtyInfoForBatchBrowser(rsform3107.Fields("batchno").Value))
                    End If

                    Form3107.MSHFlexGrid2.set_ColWidth(j, 1000)
                    j = j + 1

                    ' P. Rate is the purchase rate plus excise, so 100 and 12 display as
                    ' DecimalUpto24Num(112).
                    Form3107.MSHFlexGrid2.set_TextMatrix(curr_row, j, DecimalUpto24Num(Val(rsform3107.Fields("purchaserate").Value.ToString()) + Val(rsform3107.Fields("excise").Value.ToString())))
                    Form3107.MSHFlexGrid2.set_ColAlignment(j, 7)
                    Form3107.MSHFlexGrid2.set_ColWidth(j, 1000)
                    j = j + 1

                    Form3107.MSHFlexGrid2.set_TextMatrix(curr_row, j, DecimalUpto24Num(Val(rsform3107.Fields("traderate").Value.ToString())))
                    Form3107.MSHFlexGrid2.set_ColAlignment(j, 7)
                    Form3107.MSHFlexGrid2.set_ColWidth(j, 1000)
                    j = j + 1

                    Form3107.MSHFlexGrid2.set_TextMatrix(curr_row, j, DecimalUpto24Num(Val(rsform3107.Fields("salerate").Value.ToString())))
                    Form3107.MSHFlexGrid2.set_ColAlignment(j, 7)
                    Form3107.MSHFlexGrid2.set_ColWidth(j, 1000)
                    j = j + 1

                    ' MRP always shows two decimals, unlike the other rates, which go through
                    ' DecimalUpto24Num.
                    Form3107.MSHFlexGrid2.set_TextMatrix(curr_row, j, Format(Val(rsform3107.Fields("mrp").Value.ToString()), "########0.00"))
                    Form3107.MSHFlexGrid2.set_ColAlignment(j, 7)
                    Form3107.MSHFlexGrid2.set_ColWidth(j, 1000)
                    j = j + 1

                    Form3107.MSHFlexGrid2.set_TextMatrix(curr_row, j, DecimalUpto24Num(Val(rsform3107.Fields("instrate").Value.ToString())))
                    Form3107.MSHFlexGrid2.set_ColAlignment(j, 7)
                    Form3107.MSHFlexGrid2.set_ColWidth(j, 1000)
                    j = j + 1

                    Form3107.MSHFlexGrid2.set_TextMatrix(curr_row, j, DecimalUpto24Num(Val(rsform3107.Fields("msrrate").Value.ToString())))
                    Form3107.MSHFlexGrid2.set_ColAlignment(j, 7)
                    Form3107.MSHFlexGrid2.set_ColWidth(j, 1000)
                    j = j + 1

                    qui = rsform3107.Fields("pno1").Value
                    strBatchString = rsform3107.Fields("batchno").Value
                    prdtemp = ""

                    If rsform3107temp2.State = 1 Then rsform3107temp2.Close()
                    ' Single quotes in the batch number are doubled, so A'1 is sent as A''1, and
                    ' the match uses the trimmed batch number.
                    formulaqry = "select purchasedetail.* from purchasedetail where (pno1=" & qui.ToString().Trim() & " and batchno='" & strBatchString.Trim.Replace("'", "''") & "')"
                    rsform3107temp2.Open(formulaqry, G_Con, 3, -1)

                    If rsform3107temp2.RecordCount > 0 Then rsform3107temp2.MoveFirst()

                    ' Non-empty schemes from every matching purchase line are joined with " / ";
                    ' lines with "10+1", NULL and "5+1" give "10+1 / 5+1".
                    Do While rsform3107temp2.EOF = False
                        Dim schemeString2 As String = String.Empty
                        schemeString2 = IIf(IsDBNull(rsform3107temp2.Fields("scheme").Value), "", rsform3107temp2.Fields("scheme").Value)
                        If (schemeString2.Length > 0) Then
                            If prdtemp.Length > 0 Then
                                prdtemp = prdtemp & " / " & schemeString2

                            Else
                                prdtemp = schemeString2

                            End If
                        End If
                        rsform3107temp2.MoveNext()
                    Loop

                    Form3107.MSHFlexGrid2.set_TextMatrix(curr_row, j, prdtemp)
                    Form3107.MSHFlexGrid2.set_ColWidth(j, 1000)
                    j = j + 1

                    Form3107.MSHFlexGrid2.set_TextMatrix(curr_row, j, DecimalUpto24Num(Val(rsform3107.Fields("netrate").Value.ToString())))
                    Form3107.MSHFlexGrid2.set_ColAlignment(j, 7)
                    Form3107.MSHFlexGrid2.set_ColWidth(j, 1000)
                    j = j + 1

                    curr_row = curr_row + 1
                End If
            End If
            rsform3107.MoveNext()
            If rsform3107.EOF = True Then Exit Do
        Loop
        ' The current cell is set to the first data row, and the grid is raised and focused only
        ' when batches were found.
        Form3107.MSHFlexGrid2.Col = 0
        Form3107.MSHFlexGrid2.Row = 1
        If Form3107.MSHFlexGrid2.Visible = True Then
            Form3107.MSHFlexGrid2.BringToFront()
            Form3107.MSHFlexGrid2.Focus()
        End If

        Exit Sub

heaviest:
        MsgBox(Err.Description)
        Resume Next

    End Sub
End Module
