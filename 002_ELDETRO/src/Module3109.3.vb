' Loads one stock release, looked up by invoice number, into a late-bound form and switches that
' form between edit and entry mode. ReleaseEditRead first queries the release header. If the
' header exists, it fills the header fields and then walks the ReleaseDetail rows, looking up each
' product, to fill ListGrid one row at a time. After that it may append additional-info and
' multi-unit quantity data. The module-level Menu3109 is set to 202 for edit mode or 201 for entry
' mode, and the button captions change to match.
Option Strict Off
Option Explicit On
Partial Module Module3109
	Public Sub ReleaseEditRead(ByRef invno As Object, ByRef pmsFrmOInfoRelease As Object, Form3109 As Object)
		' With this in effect, any statement that raises an error is skipped and the rest still
		' run, so a null field or a bad conversion can leave the form only partly filled instead
		' of stopping the load.
		On Error Resume Next
		Dim i As Integer
		Dim k As Integer
		Dim lCCall As Integer
		Dim RowCount As Integer
        Dim StrSql As String = String.Empty
        Dim StrO1 As String = String.Empty
        Dim txtInv As String = String.Empty
        Dim invnod As Integer
        Dim temp As Integer
        Dim NumericFlag As Integer
        Dim rsProd1 As New ADODB.Recordset
        Dim rsRelease As New ADODB.Recordset
        Dim rsRelD As New ADODB.Recordset

        ' invno is an Object, so it is converted to text here; an empty value exits before the
        ' form is touched.
        txtInv = invno

        If txtInv = "" Then
            Exit Sub
        End If
        ' Val reads only the leading numeric part, so "12A" becomes 12 and non-numeric text
        ' becomes 0; this number is concatenated into both SQL queries.
        RowCount = Val(txtInv)
        If rsRelease.State = 1 Then rsRelease.Close()
        StrO1 = "Select * from release Where InvNo=" & RowCount & ""
        ' Cursor type 3 is a static cursor, which lets the detail query below rely on RecordCount
        ' and MoveFirst.
        rsRelease.Open(StrO1, G_Con, 3)
		' A found header means the invoice already exists, so the form goes into edit mode;
		' otherwise the Else branch sets up entry mode.
		If Not rsRelease.EOF Then
			Menu3109 = 202
            Form3109.Text = "Stock Release Edit"
            Form3109.Command2.Text = "&Modify"
            Form3109.Command4.Text = "Modify &Print"
            ' The date is written only when it is non-null and parseable; otherwise Text6 keeps
            ' whatever it already held.
            If IsDBNull(rsRelease.Fields("invdate").Value) = False Then
                If IsDate(rsRelease.Fields("invdate").Value) = True Then
                    Form3109.Text6.Text = Format(CDate(rsRelease.Fields("invdate").Value), "dd/MM/yyyy")
                End If
            End If
			
			
			Form3109.Text12.Text = Format(Val(rsRelease.Fields("total").Value.ToString), "########0.00")

			' The global multiline-remarks setting decides whether remarks2 or remarks fills
			' Text37.
			If Sk_Mod_Req_Globalfunction.RkCheckRemarksMultiline = 1 Then
				Form3109.Text37.Text = rsRelease.Fields("remarks2").Value
			Else
				Form3109.Text37.Text = rsRelease.Fields("remarks").Value
			End If

			Form3109.Text3.Text = rsRelease.Fields("calculationon").Value
			Form3109.Text14.Text = Format(Val(rsRelease.Fields("gross").Value.ToString), "########0.00")
			''********Check1 When It Has A Posting In Account axcording to that value we have Changed Check1
            If IsDBNull(rsRelease.Fields("postinginaccount").Value) = False Then
                If rsRelease.Fields("postinginaccount").Value = True Then
                    Form3109.Check1.Checked = True
                Else
                    Form3109.Check1.Checked = False
                End If
            Else
                Form3109.Check1.Checked = False
            End If
            ''*********Check2 When It Has A Posting In Account axcording to that value we have Changed Check2
            If IsDBNull(rsRelease.Fields("postinginaccount").Value) = False Then
                If rsRelease.Fields("postinginaccount").Value = True Then
                    Form3109.Check2.Checked = True
                Else
                    Form3109.Check2.Checked = False
                End If
            Else
                Form3109.Check2.Checked = False
            End If
            If rsRelD.State = 1 Then rsRelD.Close()
            StrSql = "Select * from ReleaseDetail Where InvNo=" & Val(RowCount) & ""
            rsRelD.Open(StrSql, G_Con, 3)
            If rsRelD.RecordCount > 0 Then
                rsRelD.MoveFirst()
                Form3109.ListGrid.Rows = Form3109.ListGrid.Rows + 1
            End If
            temp = 0
            ' k starts at 1 so row 0 stays as the header row, while temp counts the detail records
            ' read.
            k = 1
            Do While Not rsRelD.EOF
                NumericFlag = 0
                ' Only records whose invno matches are written, but k still advances for every
                ' record, so the grid row numbers follow the recordset order.
                If rsRelD.Fields("invno").Value = RowCount Then
                    invnod = rsRelD.Fields("pno1").Value
                    If rsProd1.State = 1 Then rsProd1.Close()
                    ' The product lookup supplies the name in column 0 and a code in column 11.
                    ' Column 11 is later overwritten with batchtoprint, and that final value is
                    ' what the multi-unit step uses as its key.
                    StrSql = "Select * from product Where pno1=" & invnod & ""
                    rsProd1.Open(StrSql, G_Con, 3)
                    If rsProd1.EOF = False Then
                        If IsDBNull(rsProd1.Fields("pname").Value) = False Then
                            Form3109.ListGrid.set_TextMatrix(k, 0, rsProd1.Fields("pname").Value)
                        Else
                            Form3109.ListGrid.set_TextMatrix(k, 0, "")
                        End If
                        ''3. To Write the Product Code
                        Form3109.ListGrid.set_TextMatrix(k, 11, rsProd1.Fields("pno1").Value)
                    End If

                    '3. To Write the Lot Number
                    If IsDBNull(rsRelD.Fields("batchno").Value) = False Then
                        Form3109.ListGrid.set_TextMatrix(k, 2, rsRelD.Fields("batchno").Value)
                    Else
                        Form3109.ListGrid.set_TextMatrix(k, 2, "")
                    End If

                    ''4. To Write the expiry Date
                    If IsDBNull(rsRelD.Fields("expdate").Value) = False Then
                        If IsDate(rsRelD.Fields("expdate").Value) = True Then
                            ' Expiry is shown as a full date or as month and year, depending on
                            ' UseDateInDMY; unparseable dates leave the cell as it was.
                            Form3109.ListGrid.set_TextMatrix(k, 3, Format(CDate(rsRelD.Fields("expdate").Value), If(UseDateInDMY, "dd/MM/yyyy", "MM/yyyy")))
                        End If
                    End If
                    ''5. To write the Quantity
                    Form3109.ListGrid.set_TextMatrix(k, 5, Val(rsRelD.Fields("quantity").Value.ToString))
                    ''6. To Write the godownCode
                    Form3109.ListGrid.set_TextMatrix(k, 9, rsRelD.Fields("godownname").Value)


                    ''7. To Write the Amount
                    Form3109.ListGrid.set_TextMatrix(k, 8, Format(Val(rsRelD.Fields("amount").Value.ToString), "########0.00"))

                    ''8. To write the Free Quantity
                    Form3109.ListGrid.set_TextMatrix(k, 6, Val(rsRelD.Fields("freequantity").Value.ToString))

                    ''9. To Write the Rate
                    Form3109.ListGrid.set_TextMatrix(k, 7, pms.DecimalUpto24Num(Val(rsRelD.Fields("rate").Value.ToString)))

                    ''21. To Write the batch to print


                    Form3109.ListGrid.set_TextMatrix(k, 11, rsRelD.Fields("batchtoprint").Value)

                    ''11. To Write the Mrp
                    Form3109.ListGrid.set_TextMatrix(k, 4, Val(rsRelD.Fields("mrp").Value.ToString))

                    ''22. To Write the Packing
                    Form3109.ListGrid.set_TextMatrix(k, 1, rsRelD.Fields("packing").Value)


                    ''23. To Read the productPos from database
                    Form3109.ListGrid.set_TextMatrix(k, 12, rsRelD.Fields("productPos").Value)
                End If
                ' The counters advance after every record, whether or not it matched the invoice
                ' number.
                rsRelD.MoveNext()
                temp = temp + 1
                k = k + 1
                Form3109.ListGrid.Rows = Form3109.ListGrid.Rows + 1
            Loop
            ' Text20 shows how many detail records were read.
            Form3109.Text20.Text = Val(temp)
            Form3109.Text5.TabStop = True
            Form3109.Text5.Focus()
            Form3109.ListGrid.Rows = Form3109.ListGrid.Rows - 1
            ' When the additional-info button is visible, the extra info stored under the current
            ' Text5 text and the "RELEASE" key is loaded into the passed info form.
            If Not Form3109.cmdAddlInfo.Visible = True Then
            Else
                Sk_Mod_Req_Globalfunction.asReadOtherInfoForm(pmsFrmOInfoRelease, Form3109.Text5.Text, "RELEASE", 1)
            End If
            
            ' Multi-unit data is read for sector 5 or when the global multi-unit flag is set. It
            ' goes into dtMUnitRelease, keyed by the Text5 text.
            If pms.sectorId = 5 Or useMultiUnitGlb = 1 Then
                Dim clsMUR As New pmsClsMultiUnit_UC
                clsMUR.dmReadMultiUnit(Form3109.dtMUnitRelease, Form3109.Text5.Text, 31201, 2, False)

                ' The loop starts at row 0, so the header row is also looked up. For each row, the
                ' "Q" and "F" text found by columns 11, 2 and 12 is appended to the quantity
                ' column (5) and the free-quantity column (6).
                For rowIndex As Integer = 0 To Form3109.ListGrid.Rows - 1
                    Dim StrQty As String = String.Empty
                    StrQty = clsMUR.getTabStripQtyInfo(Form3109.dtMUnitRelease,
                              Form3109.ListGrid.get_TextMatrix(rowIndex, 11),
                              Form3109.ListGrid.get_TextMatrix(rowIndex, 2),
                              Form3109.ListGrid.get_TextMatrix(rowIndex, 12), "Q")
                    Form3109.ListGrid.set_TextMatrix(rowIndex, 5, Form3109.ListGrid.get_TextMatrix(rowIndex, 5) & StrQty)
                    StrQty = clsMUR.getTabStripQtyInfo(Form3109.dtMUnitRelease,
                              Form3109.ListGrid.get_TextMatrix(rowIndex, 11),
                              Form3109.ListGrid.get_TextMatrix(rowIndex, 2),
                              Form3109.ListGrid.get_TextMatrix(rowIndex, 12), "F")
                    Form3109.ListGrid.set_TextMatrix(rowIndex, 6, Form3109.ListGrid.get_TextMatrix(rowIndex, 6) & StrQty)
                Next
            End If
        Else
			' Entry mode: nothing is loaded into the grid; only the captions, optional additional
			' info and grid colours are set.
			Menu3109 = 201
            Form3109.Text = "Stock Release Entry"
            Form3109.Command2.Text = "&Accept"
            Form3109.Command4.Text = "Accept &Print"
            If Not Form3109.cmdAddlInfo.Visible = True Then
            Else
                Sk_Mod_Req_Globalfunction.asReadOtherInfoForm(pmsFrmOInfoRelease, Form3109.Text5.Text, "RELEASE", 1)
            End If
            ' With data rows present, colours are set through the grid-wide fixed, selection and
            ' fore-colour properties. With only a header row, each cell of row 0 is coloured
            ' individually instead.
            If (Form3109.ListGrid.Rows > 1) Then
                Form3109.ListGrid.FixedRows = 1
                Form3109.ListGrid.BackColorFixed = ColorTranslator.FromOle(&HFFFFC0)
                Form3109.ListGrid.BackColorSel = ColorTranslator.FromOle(&H8000000D)
                Form3109.ListGrid.ForeColorFixed = ColorTranslator.FromOle(&HFFFFC0)
                Form3109.ListGrid.ForeColor = ColorTranslator.FromOle(&H80000012)
                Form3109.ListGrid.ForeColorFixed = ColorTranslator.FromOle(&H80000012)
                Form3109.ListGrid.ForeColorSel = ColorTranslator.FromOle(&H8000000E)

            Else
                Dim ColCount As Integer = Form3109.ListGrid.get_Cols
                ' Each pass selects one cell of row 0 through Row and Col so that CellBackColor
                ' applies to that cell.
                For i = 0 To ColCount
                    Form3109.ListGrid.Row = 0
                    Form3109.ListGrid.Col = i
                    Form3109.ListGrid.CellBackColor = ColorTranslator.FromOle(&HFFFFC0)
                Next
            End If
        End If
		' The locals are reset to their defaults before leaving.
		i = 0
		invnod = 0
		k = 0
		temp = 0
        StrSql = vbNullString
        StrO1 = vbNullString
        txtInv = vbNullString
        RowCount = 0
        lCCall = 0
        NumericFlag = 0
        ' The header recordset is closed and released.
        If Not rsRelease Is Nothing Then
            rsRelease.Close()
            rsRelease = Nothing
        End If
    End Sub
End Module
