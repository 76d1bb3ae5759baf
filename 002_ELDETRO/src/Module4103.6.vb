' Supports a form that records replacement-out invoices: it blanks the form, deletes a saved
' invoice and reverses its effects, and opens the stored invoices in invoice-number order.
' Deletion works through the shared pms tables and database: the header row in Mytable4103, the
' ledger row in Mytable3, the adjustvalue payment links and the detail rows in Mytable4104, each
' Seek made after its Index is set. Every routine runs under On Error Resume Next, so a failing
' statement is skipped and the following steps still run.
Imports System.Collections.Generic
Imports Microsoft.Office.Interop
Imports ELDETRO.pms
Imports PmsUtl

Partial Module Module4103

    ''' <summary>
    ''' Resets every entry control, list and the multi-unit grid so that a new or loaded invoice
    ''' starts from an empty form.
    ''' </summary>
    Public Sub ReplaceOutClear(ByVal Form4103 As Form4103)
        On Error Resume Next

        Form4103.txtParty.Text = ""
        Form4103.txtPno.Text = ""
        Form4103.txtPrd.Text = ""
        Form4103.Text2.Text = ""
        Form4103.Text3.Text = ""
        Form4103.Text7.Text = ""
        ' The mask is removed before the text is blanked and restored afterwards, so the empty
        ' text is applied on its own and the date pattern comes back for the next entry.
        Form4103.Text17.Mask = ""
        Form4103.Text17.Text = ""
        Form4103.Text17.Mask = "##/##/####"
        Form4103.Text29.Text = ""
        Form4103.Text13.Text = ""
        Form4103.Text8.Text = ""
        Form4103.Text9.Text = ""
        Form4103.Text51.Text = ""
        Form4103.List1.Items.Clear()
        Form4103.List2.Items.Clear()
        Form4103.List3.Items.Clear()
        Form4103.List4.Items.Clear()
        Form4103.List5.Items.Clear()
        Form4103.List6.Items.Clear()
        Form4103.List7.Items.Clear()
        Form4103.List8.Items.Clear()
        Form4103.List9.Items.Clear()
        Form4103.List10.Items.Clear()
        Form4103.List13.Items.Clear()
        Form4103.List11.Items.Clear()
        Form4103.List12.Items.Clear()
        Form4103.List15.Items.Clear()
        Form4103.List16.Items.Clear()
        Form4103.List17.Items.Clear()
        Form4103.List21.Items.Clear()
        Form4103.listposition.Items.Clear()
        Form4103.Text11.Text = ""
        Form4103.Text10.Text = ""
        Form4103.Text14.Text = ""
        Form4103.Text18.Mask = ""
        Form4103.Text18.Text = ""
        Form4103.Text18.Mask = "##/##/####"
        Form4103.Text41.Text = ""
        Form4103.Text42.Text = ""
        Form4103.Text24.Text = ""
        Form4103.Text22.Mask = ""
        Form4103.Text22.Text = ""
        Form4103.Text22.Mask = "##/##/#####"
        Form4103.Text40.Text = ""
        Form4103.Text4.Text = ""
        Form4103.Text31.Text = ""
        Form4103.Text12.Text = ""
        Form4103.Text26.Text = ""
        Form4103.Text30.Mask = ""
        Form4103.Text30.Text = ""
        Form4103.Text30.Mask = "##/##/####"
        Form4103.Text25.Text = ""
        Form4103.Text16.Text = ""
        Form4103.Text44.Text = ""
        Form4103.Text37.Text = ""
        Form4103.Text20.Text = ""
        Form4103.Label43.Text = ""
        ' Besides emptying the label, its background is set back to the fixed light colour used
        ' here.
        Form4103.Label43.BackColor = Color.FromArgb(255, 224, 192)
        Form4103.dtMUnitrplout.Rows.Clear()
    End Sub


    ''' <summary>
    ''' Reverses a saved invoice: it lowers the party's debit, undoes adjustments made against
    ''' credits and money entries, puts the sold quantities back into stock, and deletes the header
    ''' and detail rows. The form is late bound, and the caller's log list is replaced with one "D"
    ''' entry per deleted detail row.
    ''' </summary>
    Public Sub ReplaceOutDelete(
                                    ByVal Form4103 As Object, Optional ByRef userLogProduct As List(Of UserLogModel) = Nothing)
        On Error Resume Next

        Dim a As String = String.Empty
        Dim qty As Double, fqty As Double
        Dim i As Integer, TEMP As Integer, N As Integer
        Dim partycode As String = String.Empty, STRPRO As String = String.Empty
        Dim TEMP1 As String = String.Empty, TEMP4 As Double
        Dim trid As String = String.Empty, RSTRAN As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim bilno As Integer
        Dim batchno As String = String.Empty
        Dim SQL61 As String = String.Empty
        Dim strsql61 As String = String.Empty

        pms.Mytable4103.Index = "sale1"

        ' Val turns a blank or non-numeric invoice box into 0, which stops the routine before any
        ' table is touched.
        bilno = Val(Form4103.Text5.Text)
        If bilno = 0 Then
            MsgBox("Invoice Not Found")
            Exit Sub
        End If
        ' If no header matches, the header and adjustment work is skipped, but the party check and
        ' the stock restore below still run for that invoice number.
        pms.Mytable4103.Seek("=", bilno)

        If pms.Mytable4103.NoMatch <> True Then
            SK_SendToRecycle(bilno, "INVNO", 1, "replaceout", "REPLACEOUT", "replaceoutdetail", "Invno", "Pno1", "batchno", "quantity,freequantity,repqty", "1,0", "", "", "", "", "", "", "DEL")
            pms.Mytable3.Seek("=", pms.Mytable4103.Fields("pcode").Value)
            pms.Mytable3.Edit()
            ' Subtracts the invoice gross from the party's debit; for example, a debit of 5000 and
            ' a gross of 1200 leave 3800.
            pms.Mytable3.Fields("debit").Value = Val(pms.Mytable3.Fields("debit").Value.ToString) - Val(pms.Mytable4103.Fields("gross").Value.ToString)
            pms.Mytable3.Update()
            pms.Mytable4103.Edit()

            ' Type 1 adjustment rows link this invoice to credit entries. Each one lowers that
            ' credit's paid amount by the adjusted sum, and the link row is then deleted.
            SQL61 = "select adjustvalue.* from adjustvalue where fromno ='" & Trim(bilno.ToString) & "' and type =1 order by orderby"

            RSTRAN = pms.Db.OpenRecordset(SQL61, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            If RSTRAN.RecordCount > 0 Then
                RSTRAN.MoveFirst()
            End If
            Do Until RSTRAN.EOF
                If (Not IsDBNull(RSTRAN.Fields("tono").Value)) Then
                    TEMP1 = RSTRAN.Fields("tono").Value
                Else
                    TEMP1 = ""
                End If
                TEMP4 = Val(RSTRAN.Fields("amount").Value)
                a = "update credit set paid=paid-" & TEMP4.ToString.Trim & " where creditno=" & TEMP1.Trim
                pms.Db.Execute(a)
                RSTRAN.Delete()
                RSTRAN.MoveNext()
            Loop
            ' After the links are removed, the header's paid figure drops by its adjustment total.
            pms.Mytable4103.Fields("paid").Value = Val(pms.Mytable4103.Fields("paid").Value.ToString) - Val(pms.Mytable4103.Fields("adjustment").Value.ToString)

            ' Type 11 rows link the invoice to money entries. The paid amount is reduced only on
            ' the entry whose number and party code match.
            strsql61 = "select adjustvalue.* from adjustvalue where fromno ='" & Trim(bilno.ToString) & "' and type =11 order by orderby"

            RSTRAN = pms.Db.OpenRecordset(strsql61, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

            If RSTRAN.RecordCount > 0 Then

                RSTRAN.MoveFirst()

            End If

            Do Until RSTRAN.EOF

                If (Not IsDBNull(RSTRAN.Fields("tono").Value)) Then
                    TEMP1 = RSTRAN.Fields("tono").Value
                Else
                    TEMP1 = ""
                End If
                TEMP4 = (RSTRAN.Fields("amount").Value)
                If (Not IsDBNull(pms.Mytable4103.Fields("pcode").Value)) Then
                    STRPRO = pms.Mytable4103.Fields("pcode").Value
                Else
                    STRPRO = ""
                End If
                a = "update moneydetail set paid=paid-" & TEMP4.ToString.Trim & " where mno=" & TEMP1.ToString.Trim & " and pcode=" & STRPRO.Trim
                pms.Db.Execute(a)
                RSTRAN.Delete()
                RSTRAN.MoveNext()
            Loop
            pms.Mytable4103.Delete()
        End If


        ' This check runs only after the header and its adjustments have been handled above.
        partycode = Form4103.txtParty.Text.Trim
        If partycode = "" Then
            MsgBox("Party Not Found")
            Exit Sub
        End If
        TEMP = Val(Form4103.txtPcode.Text)

        pms.Mytable2.Index = "stock1"

        ' A fresh list is assigned, so anything the caller passed in is discarded.
        userLogProduct = New List(Of UserLogModel)

        ' Text20 gives the number of detail rows to undo. Each pass seeks the first remaining row
        ' for the invoice, and because that row is deleted at the end of the pass, the next Seek
        ' reaches the following one.
        For N = 1 To Val(Form4103.Text20.Text)
            pms.Mytable4104.Index = "saledetail1"
            pms.Mytable4104.Seek("=", bilno)

            If pms.Mytable4104.NoMatch <> True Then
                userLogProduct.Add(New UserLogModel(pms.Mytable4104.Fields("pno1").Value, pms.Mytable4104.Fields("batchno").Value, pms.Mytable4104.Fields("rate").Value, pms.Mytable4104.Fields("discount").Value, "D", pms.Mytable4104.Fields("ProductPos").Value))
                qty = Val(pms.Mytable4104.Fields("quantity").Value.ToString)
                qty = qty + Val(pms.Mytable4104.Fields("freequantity").Value.ToString)
                ' The stock table gets back sold, free and replaced units together; for example,
                ' quantity 10, free 2 and repqty 1 restore 13.
                qty = qty + Val(pms.Mytable4104.Fields("repqty").Value.ToString)
                If (Not IsDBNull(pms.Mytable4104.Fields("pno1").Value)) Then
                    TEMP1 = pms.Mytable4104.Fields("pno1").Value
                Else
                    TEMP1 = ""
                End If
                If (Not IsDBNull(pms.Mytable4104.Fields("pno2").Value)) Then
                    trid = pms.Mytable4104.Fields("pno2").Value
                Else
                    trid = ""
                End If
                If (Not IsDBNull(pms.Mytable4104.Fields("batchno").Value)) Then
                    batchno = pms.Mytable4104.Fields("batchno").Value
                Else
                    batchno = ""
                End If
                ' The godown stock receives only quantity plus free, which is 12 in the same
                ' example, so replaced units are not returned to the godown.
                TEMP4 = Val(pms.Mytable4104.Fields("quantity").Value.ToString) + Val(pms.Mytable4104.Fields("freequantity").Value.ToString)
                asUpdateGodownStockFromInvoice(pms.Mytable4104.Fields("godownname").Value, TEMP1, batchno, TEMP4, 3, 0, "")
                ' Single quotes in the batch number are doubled so that the value stays one SQL
                ' string literal.
                a = "update  stock set quantity=quantity+" & qty.ToString.Trim & " where pno1=" & TEMP1.Trim & " and batchno='" & batchno.Trim.Replace("'", "''") & "'"
                pms.Db.Execute(a)
                pms.Mytable4104.Delete()
            End If
        Next

        Dim pMultiUnitClass As New pmsClsMultiUnit_UC
        ' Removes the multi-unit rows saved for this invoice number, using the grid on the form.
        pMultiUnitClass.dmDeleteMultiUnit(Form4103.dtMUnitrplout, Form4103.Text5.Text, 3501, 1, False)
        bilno = 0
        qty = 0
        fqty = 0
        i = 0
        TEMP = 0
        N = 0
        partycode = vbNullString
        STRPRO = vbNullString
        TEMP1 = vbNullString
        TEMP4 = 0
        trid = vbNullString
        RSTRAN = Nothing
        bilno = 0
        batchno = vbNullString
        SQL61 = vbNullString
        strsql61 = vbNullString

    End Sub

    ''' <summary>
    ''' Opens all replacement-out invoices ordered by invoice number and walks the recordset to its
    ''' end. An empty table ends the routine at once.
    ''' </summary>
    Public Sub ReplaceOutEditInvComboAdd(ByVal Form4103 As Form4103)
        On Error Resume Next

        Dim RSTRAN As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim strSQL As String = String.Empty
        Dim strSQLA As String = String.Empty
        Dim strSQLD As String = String.Empty

        ' Ascending order is used only when the first parameter read returns False and the second
        ' returns True. In every other case the list is ordered descending.
        If GetParameterDataTable("comboascdsc", False, 0) = False Then
            If GetParameterDataTable("comboascdsc", False, 0) = True Then
                strSQLA = "select replaceout.* from replaceout order by invno asc"
                RSTRAN = pms.Db.OpenRecordset(strSQLA, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            Else
                strSQLD = "select replaceout.* from replaceout order by invno desc"
                RSTRAN = pms.Db.OpenRecordset(strSQLD, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            End If
        Else
            strSQL = "select replaceout.* from replaceout order by invno desc"
            RSTRAN = pms.Db.OpenRecordset(strSQL, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        End If

        If RSTRAN.RecordCount > 0 Then
            RSTRAN.MoveFirst()
        Else
            Exit Sub
        End If

        ' The loop only moves the cursor to the end, stopping as soon as EOF is reached after a
        ' move.
        Do Until RSTRAN.EOF
            RSTRAN.MoveNext()
            If RSTRAN.EOF Then Exit Do
        Loop
        RSTRAN = Nothing
        strSQL = Nothing
        strSQLA = Nothing
        strSQLD = Nothing
    End Sub


End Module
