' Loads the stored detail lines of a sales return into a form's grid for editing, using the credit
' number typed in the form's Text5 box. It queries quotreturndetail for that number and appends
' one grid row per record, writing each field to a fixed column. Money values are formatted to two
' decimals and status codes are turned into readable labels. Because On Error Resume Next is
' active, any statement that fails is skipped without notice.
Partial Module Module777


    Public Sub SalesReturnEditReadQ(ByVal Form33 As Object)
        On Error Resume Next
        Dim i As Integer
        Dim tmpquotationno As String = String.Empty
        Dim BillRs As ADODB.Recordset = New ADODB.Recordset
        Dim sqlstr As String = String.Empty
        Dim Val31 As Integer = 0

        tmpquotationno = Form33.Text5.Text.trim

        ' With a blank credit number the grid is left untouched and no query runs.
        If tmpquotationno = "" Then Exit Sub
        ' Single quotes are doubled so the number stays inside the SQL literal, e.g. O'B becomes
        ' O''B.
        sqlstr = "select quotreturndetail.* from  quotreturndetail where creditno ='" & Replace(tmpquotationno.Trim, "'", "''") & "'"

        BillRs.Open(sqlstr, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
        If BillRs.RecordCount > 0 Then
            BillRs.MoveFirst()
        End If

        Do While BillRs.EOF = False

            ' Rows are appended after any rows already present, so the new row index equals the
            ' old count (Rows 1 gives index 1); loading twice adds the lines again.
            i = Form33.ListGrid4.Rows
            Form33.ListGrid4.Rows = i + 1

            ' Column 1 holds the SK_CodeStr result for the record's pno1, while the raw pno1 code
            ' goes to column 15.
            Form33.ListGrid4.set_TextMatrix(i, 1, SK_CodeStr("pname", "Pno1", BillRs.Fields("pno1").Value, "product", G_Con))
            Form33.ListGrid4.set_TextMatrix(i, 15, BillRs.Fields("pno1").Value)
            Form33.ListGrid4.set_TextMatrix(i, 4, BillRs.Fields("quantity").Value)
            Form33.ListGrid4.set_TextMatrix(i, 5, BillRs.Fields("quantityfree").Value)
            Form33.ListGrid4.set_TextMatrix(i, 9, Format(BillRs.Fields("amount").Value, "########0.00"))
            Form33.ListGrid4.set_TextMatrix(i, 13, BillRs.Fields("batchtoprint").Value)

            Form33.ListGrid4.set_TextMatrix(i, 19, Format(BillRs.Fields("taxamount").Value, "########0.00"))
            Form33.ListGrid4.set_TextMatrix(i, 12, BillRs.Fields("taxtype").Value)

            ' A null godown name becomes an empty cell.
            If IsDBNull(BillRs.Fields("godownname").Value) = False Then
                Form33.ListGrid4.set_TextMatrix(i, 14, BillRs.Fields("godownname").Value)
            Else
                Form33.ListGrid4.set_TextMatrix(i, 14, "")
            End If

            ' Any status other than F, B, E or P leaves column 0 unset.
            If BillRs.Fields("status").Value = "F" Then
                Form33.ListGrid4.set_TextMatrix(i, 0, "Sale Return")
            ElseIf BillRs.Fields("status").Value = "B" Then
                Form33.ListGrid4.set_TextMatrix(i, 0, "Breakage")
            ElseIf BillRs.Fields("status").Value = "E" Then
                Form33.ListGrid4.set_TextMatrix(i, 0, "Expired")
            ElseIf BillRs.Fields("status").Value = "P" Then
                Form33.ListGrid4.set_TextMatrix(i, 0, "Price Diff.")
            End If
            Form33.ListGrid4.set_TextMatrix(i, 10, Format(BillRs.Fields("rate2").Value, "########0.00"))
            If IsDBNull(BillRs.Fields("expdate").Value) = False Then
                ' Only the month and year of the expiry date are shown.
                Form33.ListGrid4.set_TextMatrix(i, 11, Format(BillRs.Fields("expdate").Value, "MM/yyyy"))
            Else
                Form33.ListGrid4.set_TextMatrix(i, 11, "")
            End If

            Form33.ListGrid4.set_TextMatrix(i, 7, Format(BillRs.Fields("rate1").Value, "########0.00"))
            Form33.ListGrid4.set_TextMatrix(i, 6, BillRs.Fields("scheme").Value)
            Form33.ListGrid4.set_TextMatrix(i, 2, BillRs.Fields("batchno").Value)
            Form33.ListGrid4.set_TextMatrix(i, 17, BillRs.Fields("discount").Value)
            Form33.ListGrid4.set_TextMatrix(i, 8, Format(BillRs.Fields("discountper").Value, "########0.00"))


            Form33.ListGrid4.set_TextMatrix(i, 3, Format(BillRs.Fields("mrp").Value, "########0.00"))

            Form33.ListGrid4.set_TextMatrix(i, 16, BillRs.Fields("packing").Value)
            BillRs.MoveNext()
        Loop

        BillRs.Close()
        ' The first row is made fixed only once at least one data row follows it.
        If Form33.ListGrid4.Rows > 1 Then
            Form33.ListGrid4.FixedRows = 1
        End If
        i = Nothing
        tmpquotationno = Nothing
        BillRs = Nothing
        Val31 = Nothing
        sqlstr = Nothing

    End Sub

End Module
