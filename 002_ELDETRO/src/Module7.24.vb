' Adds free-product rows to an invoice grid on the passed form, based on the scheme table rows for
' the product being sold. The sub reads the sold product, its code, the expiry date and the
' quantity from form controls, then selects scheme rows with DAO. It prefers rows for this
' specific code and falls back to the general rows. For each scheme row it works out up to two
' free quantities, checks the product table and the stock, and writes a row into ListGrid. At the
' end it clears the quantity entry fields.
Imports PMSWNET.InvoiceFunc
Imports System.Data.OleDb
Imports Microsoft.Office.Interop.Access
Partial Module Module7
    Public Sub DistributionSchemeChangeAyur1(ByRef asFrm As Object)
        ' Any runtime error is skipped and the next statement runs, so a failed query, seek or
        ' grid write leaves earlier values in place instead of stopping the sub.
        On Error Resume Next
        Dim lsSQL, lsSQL1 As String
        Dim lnPcode As Long
        Dim Rs, Rs1 As Dao.Recordset
        Dim lnQty2 As Object
        Dim lnSchQty As Double
        Dim lnPnoOn As Object
        Dim lnProductCode1, lnDistributionQty, lnDistributionQty1 As Object
        Dim lnProductCode2, lnDistributionQty2, lnDistributionQty3 As Object
        Dim lnProductCode As Object
        Dim lnRow As Integer
        Dim lnQty1, lnQty3 As Double
        Dim lsCpid As String
        ' These arrays collect each free product code and its unrounded quantity by position
        ' lnRow, and lnRow is later reused as a grid row index.
        Dim productArray(10), BoxArray(10)

        Dim lsExpDate As Date
        Dim lsL As String
        Dim lsPrd As String
        Dim lrs As New ADODB.Recordset

        pms.Mytable8.Index = "product1"
        ' When pms.flag is 100, no scheme lookup happens and the sub only clears the entry fields
        ' at the end.
        If pms.flag <> 100 Then
            '******************************
            lsSQL = ""
            lnPcode = Val(asFrm.txtPcode.text)

            lnQty1 = 0
            pms.Mytable8.Index = "product1"
            lsPrd = asFrm.TextPrd.Text
            If lsPrd = "" Then
                Exit Sub
            End If
            ' The sold product's number is read from the AccessibleDescription of TextPrd, not
            ' from its text, and is matched against the scheme column pnoon.
            lnPnoOn = Val(asFrm.TextPrd.AccessibleDescription)

            Rs = Nothing

            lsExpDate = asFrm.Text6.Text

            ' With no expiry date entered, schemes are matched on product only; otherwise only
            ' schemes whose from/to window covers the date are kept, where a null bound counts as
            ' open.
            If DateFormatDll.Module1.IsMaskDateBlank(asFrm.Text6) Then
                lsSQL = "select scheme.* from scheme where pnoon=" & lnPnoOn.ToString.Trim & "  and pcode=0 order by orderby"
                lsSQL1 = "select scheme.* from scheme where pnoon=" & lnPnoOn.ToString.Trim & " and pcode=" & lnPcode.ToString.Trim & " order by orderby"

            Else
                ' The Access date literal takes characters 4-5, 1-2 and 7-10 of the date's string
                ' form, so a string like 25/12/2024 becomes #12-25-2024#, with the month first.
                lsSQL = "select scheme.* from scheme where ((#" & Mid(lsExpDate, 4, 2) & "-" & Mid(lsExpDate, 1, 2) & "-" & Mid(lsExpDate, 7, 4) & "# between from and to) or (" _
 & "#" & Mid(lsExpDate, 4, 2) & "-" & Mid(lsExpDate, 1, 2) & "-" & Mid(lsExpDate, 7, 4) & "# <= to and from is null) or (" _
 & "#" & Mid(lsExpDate, 4, 2) & "-" & Mid(lsExpDate, 1, 2) & "-" & Mid(lsExpDate, 7, 4) & "# >= from and to is null) or (from is null and to is null)) and pnoon=" & lnPnoOn.ToString.Trim & " and pcode=0 order by orderby"
                lsSQL1 = "select scheme.* from scheme where ((#" & Mid(lsExpDate, 4, 2) & "-" & Mid(lsExpDate, 1, 2) & "-" & Mid(lsExpDate, 7, 4) & "# between from and to) or (" _
 & "#" & Mid(lsExpDate, 4, 2) & "-" & Mid(lsExpDate, 1, 2) & "-" & Mid(lsExpDate, 7, 4) & "# <= to and from is null) or (" _
 & "#" & Mid(lsExpDate, 4, 2) & "-" & Mid(lsExpDate, 1, 2) & "-" & Mid(lsExpDate, 7, 4) & "# >= from and to is null) or (from is null and to is null)) and pnoon=" & lnPnoOn.ToString.Trim & " and pcode=" & lnPcode & " order by orderby"

            End If

            ' Schemes tied to this product code (lsSQL1) are tried first; only if none match does
            ' the query for pcode=0 run.
            Rs = pms.Db.OpenRecordset(lsSQL1, Dao.RecordsetTypeEnum.dbOpenDynaset)

            If Rs.RecordCount = 0 Then
                Rs = pms.Db.OpenRecordset(lsSQL, Dao.RecordsetTypeEnum.dbOpenDynaset)
            End If
            ' With no matching scheme the sub exits here, without clearing the entry fields.
            If Rs.RecordCount > 0 Then
                Rs.MoveFirst()
            Else
                Exit Sub
            End If
            lnSchQty = Val(asFrm.Text23.Text)
            ' The first scheme row's scheme1 acts as the minimum sale quantity; selling less than
            ' that adds no free rows.
            If lnSchQty < Rs.Fields("scheme1").Value Then
                Exit Sub
            End If
            lnRow = 1
            Do While Not Rs.EOF
                ' A scheme row whose pnofrom is the sold product itself gives no first free item.
                If Rs.Fields("pnofrom").Value <> lnPnoOn Then
                    lnProductCode1 = Rs.Fields("pnofrom").Value
                    ' Free ratio is scheme2/scheme1. For example, scheme1=10, scheme2=1 and a sale
                    ' of 25 give 2.5. Int makes that 2 unless the setting
                    ' freecalculationinfraction is on.
                    lnDistributionQty = Rs.Fields("scheme2").Value / Rs.Fields("scheme1").Value
                    If pms.Mytable328.Fields("freecalculationinfraction").Value = True Then
                        lnDistributionQty1 = lnDistributionQty * lnSchQty
                    Else
                        lnDistributionQty1 = Int(lnDistributionQty * lnSchQty)
                    End If
                    lnQty1 = lnDistributionQty * lnSchQty
                    productArray(lnRow) = Rs.Fields("pnofrom").Value
                    BoxArray(lnRow) = lnQty1
                    lnRow = lnRow + 1
                End If
                ' lnProductCode1 and lnDistributionQty1 are set only in the branch above, so when
                ' that branch is skipped they keep the values from an earlier scheme row.
                pms.Mytable8.Seek("=", lnProductCode1)
                If Not pms.Mytable8.NoMatch And lnDistributionQty1 <> 0 Then
                    lnProductCode = lnProductCode1
                    ' Only stock rows with positive quantity allow the first free item. The batch
                    ' shown is the first stock row returned, because this query has no ORDER BY.
                    Rs1 = pms.Db.OpenRecordset("select stock.* from stock where pno1=" & lnProductCode.ToString.Trim & " and quantity>0", Dao.RecordsetTypeEnum.dbOpenDynaset)
                    If Rs1.RecordCount > 0 Then
                        lnQty2 = pms.Mytable8.Fields("saletax").Value
                        ' A blank Text27 appends a new grid row. Otherwise the row after the
                        ' number in Text27 is overwritten.
                        If Trim(asFrm.Text27.Text) = "" Then
                            asFrm.ListGrid.Rows = asFrm.ListGrid.Rows + 1
                            lnRow = asFrm.ListGrid.Rows - 1
                        Else
                            lnRow = Val(asFrm.Text27.Text) + 1
                        End If

                        asFrm.ListGrid.TextMatrix(lnRow, 0) = pms.Mytable8.Fields("pname").Value
                        asFrm.ListGrid.TextMatrix(lnRow, 23) = Val(pms.Mytable8.Fields("pno1").Value)

                        asFrm.ListGrid.TextMatrix(lnRow, 1) = Rs1.Fields("batchno").Value
                        ' A fractional quantity, possible only when fractions are allowed, is
                        ' shown through CInt, which rounds halves to even. For example, 2.5 shows
                        ' as 2 and 3.5 shows as 4.
                        If Math.Round(lnDistributionQty1) <> lnDistributionQty1 Then
                            asFrm.ListGrid.TextMatrix(lnRow, 5) = CInt(lnDistributionQty1).ToString.Trim
                        Else
                            asFrm.ListGrid.TextMatrix(lnRow, 5) = lnDistributionQty1.ToString.Trim
                        End If
                        asFrm.ListGrid.TextMatrix(lnRow, 4) = ""
                        asFrm.ListGrid.TextMatrix(lnRow, 3) = ""
                        asFrm.ListGrid.TextMatrix(lnRow, 10) = ""
                        asFrm.ListGrid.TextMatrix(lnRow, 11) = ""
                        asFrm.ListGrid.TextMatrix(lnRow, 8) = ""
                        asFrm.ListGrid.TextMatrix(lnRow, 7) = ""
                        asFrm.ListGrid.TextMatrix(lnRow, 12) = ""

                        asFrm.ListGrid.TextMatrix(lnRow, 22) = ""
                        asFrm.ListGrid.TextMatrix(lnRow, 13) = ""
                        asFrm.ListGrid.TextMatrix(lnRow, 25) = ""
                        asFrm.ListGrid.TextMatrix(lnRow, 14) = ""

                        ' Column 9 gets the product's saletax value; most other columns are
                        ' blanked so the free row carries no price or amount.
                        asFrm.ListGrid.TextMatrix(lnRow, 9) = lnQty2
                        asFrm.ListGrid.TextMatrix(lnRow, 15) = ""
                        asFrm.ListGrid.TextMatrix(lnRow, 16) = ""
                        asFrm.ListGrid.TextMatrix(lnRow, 26) = ""
                        asFrm.ListGrid.TextMatrix(lnRow, 17) = ""
                        asFrm.ListGrid.TextMatrix(lnRow, 27) = ""
                        asFrm.ListGrid.TextMatrix(lnRow, 28) = ""
                        asFrm.ListGrid.TextMatrix(lnRow, 18) = ""
                        asFrm.ListGrid.TextMatrix(lnRow, 19) = ""
                        asFrm.ListGrid.TextMatrix(lnRow, 21) = ""
                        asFrm.ListGrid.TextMatrix(lnRow, 2) = ""
                        asFrm.ListGrid.TextMatrix(lnRow, 29) = ""
                        asFrm.ListGrid.TextMatrix(lnRow, 6) = ""
                        asFrm.ListGrid.TextMatrix(lnRow, 30) = ""
                        asFrm.ListGrid.TextMatrix(lnRow, 31) = ""
                        asFrm.ListGrid.TextMatrix(lnRow, 32) = ""
                        asFrm.ListGrid.TextMatrix(lnRow, 20) = ""
                        ' Columns 24 and 35 hold the grid's last row index and the one before it,
                        ' taken from the row count after any append.
                        asFrm.ListGrid.TextMatrix(lnRow, 24) = asFrm.ListGrid.Rows - 1
                        asFrm.ListGrid.TextMatrix(lnRow, 35) = asFrm.ListGrid.Rows - 2
                        ' Text20 is refreshed with the count of valid invoice rows after each free
                        ' row is added.
                        asFrm.Text20.Text = Sk_Mod_Req_Globalfunction.asCountValidRowForInvoice(asFrm.ListGrid)
                    End If
                End If
                ' The second free item comes from pnofrom1 and scheme3, with the same ratio and
                ' truncation rule as the first, but only when scheme3 is positive.
                If Rs.Fields("pnofrom1").Value <> lnPnoOn Then
                    If Rs.Fields("scheme3").Value > 0 Then
                        lnProductCode2 = Rs.Fields("pnofrom1").Value
                        lnDistributionQty2 = Rs.Fields("scheme3").Value / Rs.Fields("scheme1").Value
                        If pms.Mytable328.Fields("freecalculationinfraction").Value = True Then
                            lnDistributionQty3 = lnDistributionQty2 * lnSchQty
                        Else
                            lnDistributionQty3 = Int(lnDistributionQty2 * lnSchQty)
                        End If
                        lnQty3 = lnDistributionQty2 * lnSchQty
                        productArray(lnRow) = Rs.Fields("pnofrom1").Value
                        BoxArray(lnRow) = lnQty3
                        lnRow = lnRow + 1
                    End If
                End If

                ' As with the first item, lnProductCode2 and lnDistributionQty3 keep earlier
                ' values when the branch above is skipped for this row.
                pms.Mytable8.Seek("=", lnProductCode2)
                If Not pms.Mytable8.NoMatch And lnDistributionQty3 <> 0 Then
                    lnProductCode = lnProductCode2
                    lsSQL = ""
                    lsL = ""
                    lsSQL = "select pname from product where pno1=" & lnProductCode

                    ' The product name is fetched over the ADO connection only for the messages
                    ' below. lrs is closed each time so the same object can be opened again on the
                    ' next scheme row.
                    lrs.Open(lsSQL, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified, -1)
                    If lrs.RecordCount > 0 Then
                        lsL = lrs.Fields("pname").Value
                    End If
                    lrs.Close()

                    ' Expiry filter uses the last seven characters of the date text, for example
                    ' 12/2024 from 25/12/2024, and also keeps batches with no expiry.
                    lsCpid = " and (expdate>#" & Right(asFrm.Text6.Text, 7) & "# or expdate is null)"

                    ' When negativebilling is on, batches with zero or negative stock are also
                    ' eligible.
                    If pms.Mytable328.Fields("negativebilling").Value = True Then
                        lsSQL = "select stock.* from stock where pno1=" & LTrim(Str(lnProductCode)) & lsCpid & " ORDER BY quantity DESC"
                    Else
                        lsSQL = "select stock.* from stock where pno1=" & LTrim(Str(lnProductCode)) & " and quantity>0  " & lsCpid & " ORDER BY quantity DESC"
                    End If

                    Dim lnAQty, lnDif As Double
                    lnAQty = 0
                    ' Sorting by quantity descending makes the first row the batch with the most
                    ' stock, and only that batch is used.
                    Rs1 = pms.Db.OpenRecordset(lsSQL, Dao.RecordsetTypeEnum.dbOpenDynaset)
                    If Rs1.RecordCount > 0 Then
                        lnAQty = Rs1.Fields("quantity").Value
                        lnDif = 0
                        ' Both branches compute the same shortfall: stock minus free quantity.
                        If Math.Round(lnDistributionQty3) <> lnDistributionQty3 Then
                            lnDif = lnAQty - lnDistributionQty3
                        Else
                            lnDif = lnAQty - lnDistributionQty3
                        End If

                        ' When the chosen batch holds less than the free quantity, the user is
                        ' told and the free quantity is cut to the batch's stock.
                        If lnDif < 0 Then
                            MsgBox("Free Product Name: " & lsL & " stock and sale details are as under: " & Chr(13) & "Stock Quantity: " & lnAQty & Chr(13) & "Free  Quantity: " & lnDistributionQty3 & Chr(13) & "Difference Qty: " & lnDif & Chr(13) & Chr(13) & "Stock quantity is less than the free quantity!", MsgBoxStyle.Information, "Less Stock Qty")
                            lnDistributionQty3 = lnAQty
                        End If
                        lnQty2 = pms.Mytable8.Fields("saletax").Value
                        If Trim(asFrm.Text27.Text) = "" Then
                            asFrm.ListGrid.Rows = asFrm.ListGrid.Rows + 1
                            lnRow = asFrm.ListGrid.Rows - 1
                        Else
                            lnRow = Val(asFrm.Text27.Text) + 1
                        End If

                        asFrm.ListGrid.TextMatrix(lnRow, 0) = pms.Mytable8.Fields("pname").Value
                        asFrm.ListGrid.TextMatrix(lnRow, 23) = Val(pms.Mytable8.Fields("pno1").Value)
                        asFrm.ListGrid.TextMatrix(lnRow, 1) = Rs1.Fields("batchno").Value

                        ' The second item's quantity is truncated with Int before display, unlike
                        ' the first item, so 2.5 shows as 2.
                        asFrm.ListGrid.TextMatrix(lnRow, 5) = Int(Val(lnDistributionQty3).ToString.Trim)
                        asFrm.ListGrid.TextMatrix(lnRow, 4) = ""
                        asFrm.ListGrid.TextMatrix(lnRow, 3) = ""
                        asFrm.ListGrid.TextMatrix(lnRow, 10) = ""
                        asFrm.ListGrid.TextMatrix(lnRow, 11) = ""
                        asFrm.ListGrid.TextMatrix(lnRow, 8) = ""
                        asFrm.ListGrid.TextMatrix(lnRow, 7) = ""
                        asFrm.ListGrid.TextMatrix(lnRow, 12) = ""

                        asFrm.ListGrid.TextMatrix(lnRow, 22) = ""
                        asFrm.ListGrid.TextMatrix(lnRow, 13) = ""
                        asFrm.ListGrid.TextMatrix(lnRow, 25) = ""
                        asFrm.ListGrid.TextMatrix(lnRow, 14) = ""

                        asFrm.ListGrid.TextMatrix(lnRow, 9) = lnQty2
                        asFrm.ListGrid.TextMatrix(lnRow, 15) = ""
                        asFrm.ListGrid.TextMatrix(lnRow, 16) = ""
                        asFrm.ListGrid.TextMatrix(lnRow, 26) = ""
                        asFrm.ListGrid.TextMatrix(lnRow, 17) = ""
                        asFrm.ListGrid.TextMatrix(lnRow, 27) = ""
                        asFrm.ListGrid.TextMatrix(lnRow, 28) = ""
                        asFrm.ListGrid.TextMatrix(lnRow, 18) = ""
                        asFrm.ListGrid.TextMatrix(lnRow, 19) = ""
                        asFrm.ListGrid.TextMatrix(lnRow, 21) = ""
                        asFrm.ListGrid.TextMatrix(lnRow, 2) = ""
                        asFrm.ListGrid.TextMatrix(lnRow, 29) = ""
                        asFrm.ListGrid.TextMatrix(lnRow, 6) = ""
                        asFrm.ListGrid.TextMatrix(lnRow, 30) = ""
                        asFrm.ListGrid.TextMatrix(lnRow, 31) = ""
                        asFrm.ListGrid.TextMatrix(lnRow, 32) = ""
                        asFrm.ListGrid.TextMatrix(lnRow, 20) = ""
                        asFrm.ListGrid.TextMatrix(lnRow, 24) = asFrm.ListGrid.Rows - 1
                        asFrm.ListGrid.TextMatrix(lnRow, 35) = asFrm.ListGrid.Rows - 2
                        asFrm.Text20.Text = Sk_Mod_Req_Globalfunction.asCountValidRowForInvoice(asFrm.ListGrid)
                    Else
                        ' No eligible batch stops all remaining scheme rows at once, and the entry
                        ' fields are not cleared.
                        MsgBox("Sorry! " & Chr(13) & "Can not give the Product: " & lsL & " as free with Product: " & asFrm.TextPrd.Text & Chr(13) & Chr(13) & "Possible causes are as under:" & Chr(13) & Chr(13) & "1. Product has no quantity or less quantity." & Chr(13) & "2. Product is expired." & Chr(13) & "3. Product not found.", MsgBoxStyle.Information, "Free Product")
                        Exit Sub
                    End If
                End If
                ' Advances to the next scheme row; rows come in the scheme table's orderby order.
                Rs.MoveNext()

            Loop
        End If
        '******************************

        asFrm.Text23.Text = ""
        ' Reached after all scheme rows are handled or when pms.flag is 100; it resets the
        ' quantity inputs and the unit label for the next entry.
        asFrm.Text51.Text = ""

        asFrm.Label69.Text = "Box(Unit)"

    End Sub
End Module
