' Records breakage documents, each a header row in the pms.Mytable3101 table plus product lines in
' the breakagedetail table (pms.Mytable3102), and keeps the stock table and godown stock in step
' with every save and delete. The item grid on Form3101 is bound to a DataTable from
' ReturnDataTableForItemList, and that table carries lines between the routines that fill it
' (ExpiryCollection, BreakageEditRead, manual entry) and BreakageAdd, which writes it out. Saving
' first adds back the quantities of any lines already stored under the same number, deletes those
' lines, and then deducts each grid line again, so a document can be saved repeatedly without
' being deducted twice. BreakageEditRead switches the form's button captions to Modify mode, and
' BreakageAdd reads those captions to set INVMODE. All routines share the global pms tables and
' reassign the Index of each table before calling Seek on it.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports System.Data
Imports pmsEssGbNetAll
Imports System.Text
''' <summary>
''' Every routine takes the target Form3101 instance as a parameter and works on that form's
''' controls, so one Module3101 object can serve a separate form when several windows are open.
''' </summary>
Public Class Module3101
    ''' <summary>
    ''' Created once for each Module3101 object. BreakageLoad calls Main on it with the connection
    ''' strings and login details before asking it for the next document number.
    ''' </summary>
    Public pmsessgballBreakage As New pmsEssGbNetAll
    ''' <summary>
    ''' Saves the form as a breakage document. It writes or updates the header, reverses and deletes
    ''' the lines stored earlier under the same number, then adds one detail row for each grid line
    ''' and deducts its quantity plus free quantity from stock and godown stock. BreakageCheck is
    ''' meant to pass before this runs.
    ''' </summary>
    Public Sub BreakageAdd(ByRef pmsFrmOInfoBreakage As System.Windows.Forms.Form, ByVal Form3101 As Form3101)
        ' With Resume Next, a failing statement is skipped and the following steps still run, so a
        ' bad conversion or a missed Seek does not stop the rest of the save.
        On Error Resume Next

        Dim intm As Integer
        Dim varPno1 As Object
        Dim strPrdname As String = String.Empty
        Dim intpno2 As Integer
        Dim dblNetQty As Double
        Dim myrecprd As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim dblnoofpack As Double
        Dim strPno1 As String = String.Empty
        Dim vBatch As String = String.Empty
        pms.Mytable3.Index = "party1"
        Dim rec As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim jm As Integer
        Dim ind As Integer
        Dim intOldInvNo As Integer
        ' Val turns the text of Text5 into the document number. Text that is not numeric gives 0.
        Dim intinvno As Integer = Val(Form3101.Text5.Text)
        pms.Mytable3101.Index = "sale1"
        ' The sale1 index is searched for the number. NoMatch decides whether the existing header
        ' is edited or a new one is started.
        pms.Mytable3101.Seek("=", intinvno)

        ' The header stays in Edit or AddNew mode while all detail rows are processed. It is
        ' committed only by the Update after the detail loop.
        If pms.Mytable3101.NoMatch = False Then

            intOldInvNo = pms.Mytable3101.Fields("invno").Value
            pms.Mytable3101.Edit()
        Else
            pms.Mytable3101.AddNew()
        End If
        pms.Mytable3101.Fields("invno").Value = Val(Form3101.Text5.Text)
        Dim intNoofitems As Integer
        ' A blank masked date is stored as Nothing rather than failing in CDate.
        If IsMaskDateBlank(Form3101.Text6) = True Then
            pms.Mytable3101.Fields("invdate").Value = Nothing
        Else
            pms.Mytable3101.Fields("invdate").Value = CDate(Form3101.Text6.Text)
        End If
        pms.Mytable3101.Fields("noitem").Value = Val(Form3101.Text20.Text)
        ' The total is stored as text with two decimals, e.g. Text12 holding 1234.5 gives
        ' "1234.50". Text12 is the running list total kept by ExpiryCollection and the grid edit
        ' routines.
        pms.Mytable3101.Fields("total").Value = Format(Val(Form3101.Text12.Text), "########0.00")

        Dim strRemarks As String = String.Empty
        Dim sbrk As New StringBuilder
        Dim aryRemarks() As String
        Dim l1 As Integer
        ' When the multiline remarks setting returns 1, the full text goes to remarks2 and a
        ' single-line version goes to remarks. BreakageEditRead reads remarks2 back under the same
        ' setting.
        If RkCheckRemarksMultiline() = 1 Then
            strRemarks = LTrim(RTrim(Form3101.Text37.Text))
            aryRemarks = Split(strRemarks, vbCr)
            l1 = UBound(aryRemarks)
            For ind = 0 To l1
                jm = jm + 1
                sbrk.Append(Mid(aryRemarks(ind), jm))
            Next
            ' Left caps the single-line remarks at 80 characters.
            strRemarks = Left(sbrk.ToString, 80)

            pms.Mytable3101.Fields("remarks").Value = strRemarks
            pms.Mytable3101.Fields("remarks2").Value = Form3101.Text37.Text
            l1 = 0
        Else
            ' Without the multiline setting, the whole text goes to remarks and remarks2 is left
            ' unchanged.
            pms.Mytable3101.Fields("remarks").Value = Form3101.Text37.Text
        End If
        ' INVMODE follows the button captions: "A" while they read Accept, and "M" after
        ' BreakageEditRead has set Command2 to "&Modify". If neither caption matches, the field
        ' keeps its stored value.
        If Form3101.Command2.Text = "&Accept" Or Form3101.Command4.Text = "Accept &Print" Then
            pms.Mytable3101.Fields("INVMODE").Value = "A"
        ElseIf Form3101.Command2.Text = "&Modify" Or Form3101.Command4.Text = "Modify &Print" Then
            pms.Mytable3101.Fields("INVMODE").Value = "M"
        End If
        ' The expiry range fields are stored as formatted strings: dd/MM/yyyy when
        ' pms.UseDateInDMY is set, otherwise MM/yyyy. A blank mask stores Nothing.
        If IsMaskDateBlankExp(Form3101.MaskEdBox1) = True Then
            pms.Mytable3101.Fields("expupto").Value = Nothing
        Else
            pms.Mytable3101.Fields("expupto").Value = Format(CDate(Form3101.MaskEdBox1.Text), If(pms.UseDateInDMY, "dd/MM/yyyy", "MM/yyyy"))
        End If

        If IsMaskDateBlankExp(Form3101.MaskEdBox2) = True Then
            pms.Mytable3101.Fields("expfromdate").Value = Nothing
        Else
            pms.Mytable3101.Fields("expfromdate").Value = Format(CDate(Form3101.MaskEdBox2.Text), If(pms.UseDateInDMY, "dd/MM/yyyy", "MM/yyyy"))
        End If
        ' calculationon keeps the rate column chosen in Combo3, which ExpiryCollection used to
        ' price the lines. BreakageEditRead puts it back into Combo3.
        pms.Mytable3101.Fields("calculationon").Value = Form3101.Combo3.Text
        ' gross comes from Text14, which BreakageCalTotal fills from the list total in Text12.
        pms.Mytable3101.Fields("gross").Value = Val(Form3101.Text14.Text)
        pms.Mytable8.Index = "product1"
        If pms.Mytable3102.RecordCount > 0 Then
            pms.Mytable3102.MoveLast()
        End If
        pms.Mytable2.Index = "stock1"
        pms.Mytable2.Index = "stock1"
        ' saledetail1 is set before the Seek so that Mytable3102 is positioned by document number.
        pms.Mytable3102.Index = "saledetail1"
        pms.Mytable3102.Seek("=", Val(intinvno))

        Dim DB As New StringBuilder
        ' Selects every line saved earlier under this number. For a new number nothing comes back
        ' and the reversal loop is skipped. Str puts a leading space before positive numbers, and
        ' LTrim removes it before the number goes into the SQL.
        DB.Append("select breakagedetail.* from breakagedetail where invno = " & LTrim(Str(intinvno)))
        rec = pms.Db.OpenRecordset(DB.ToString, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        If rec.RecordCount > 0 Then
            rec.MoveFirst()
            ' For each old line, qty plus free is added back to every matching stock row and to
            ' godown stock, and then the line is deleted. For example, an old line of 5 plus 1
            ' free on a stock row holding 20 raises it to 26 before the new lines deduct again.
            Do While rec.EOF = False
                '*** to add back deleted stock/Batch
                pms.Mytable2.Seek("=", rec.Fields("pno1").Value)
                ' vBatch holds the line's pno1 as text and strPno1 holds its batch number. Both
                ' are used below to find the stock rows.
                vBatch = CStr(rec.Fields("pno1").Value)
                If IsDBNull(rec.Fields("batchno").Value) Then strPno1 = "" Else strPno1 = rec.Fields("batchno").Value
                pms.Mytable8.Seek("=", Val(vBatch))
                If pms.Mytable8.NoMatch = False Then
                    dblnoofpack = CDbl(pms.Mytable8.Fields("pack1").Value * pms.Mytable8.Fields("pack2").Value)
                End If

                Dim DB4244 As New StringBuilder
                ' Single quotes in the batch number are doubled, so a batch containing an
                ' apostrophe stays inside the SQL string literal. LTrim drops leading spaces
                ' before the comparison.
                DB4244.Append("select stock.* from stock where pno1 = " & vBatch & " and batchno ='" & Replace(LTrim(strPno1), "'", "''") & "'")
                myrecprd = pms.Db.OpenRecordset(DB4244.ToString, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                If myrecprd.RecordCount > 0 Then
                    myrecprd.MoveFirst()
                End If
                ' Every stock row with the same pno1 and batch is credited, not just the first
                ' one.
                Do While myrecprd.EOF = False
                    myrecprd.Edit()
                    myrecprd.Fields("quantity").Value = Val(myrecprd.Fields("quantity").Value.ToString) + (Val(rec.Fields("quantity").Value.ToString) + Val(rec.Fields("freequantity").Value.ToString))
                    myrecprd.Update()
                    myrecprd.MoveNext()
                Loop

                '***** godown
                dblNetQty = Val(rec.Fields("quantity").Value.ToString) + Val(rec.Fields("freequantity").Value.ToString)
                ' Godown stock is reversed with mode 3, the same mode BreakageDelete uses when
                ' adding back. The deduction of new lines below uses mode 2.
                PmsUtl.asUpdateGodownStockFromInvoice(rec.Fields("godownname").Value, rec.Fields("pno1").Value, rec.Fields("batchno").Value, dblNetQty, 3, 0, "")
                ' After a DAO Delete the deleted record stays current, so MoveNext is needed to
                ' advance to the next old line.
                rec.Delete()
                rec.MoveNext()
            Loop
        End If
        Dim rowcount As Integer
        ' The number of lines comes from the item counter in Text20, not from the grid's row
        ' count. The loop also stops at the first row whose Description is blank.
        rowcount = Val(Form3101.Text20.Text)
        For k As Integer = 0 To rowcount - 1
            ' pno2 defaults to -1. It keeps that value in the detail row when no stock row matches
            ' the line's pno1 and batch.
            intpno2 = -1
            pms.Mytable3102.AddNew()
            pms.Mytable3102.Fields("invno").Value = intinvno
            Dim dtable7 As New System.Data.DataTable
            ' The grid's DataSource is the table built by ReturnDataTableForItemList, so the
            ' column names read below ("Qty", "Free", pms.batchName and so on) must match the ones
            ' created there.
            dtable7 = Form3101.grdItemList.DataSource
            strPrdname = dtable7.Rows(k).Item("Description").ToString
            If strPrdname = "" Then
                Exit For
            End If
            varPno1 = Val(dtable7.Rows(k).Item("pno1").ToString)
            pms.Mytable3102.Fields("pno1").Value = Val(dtable7.Rows(k).Item("pno1").ToString)
            pms.Mytable3102.Fields("freequantity").Value = Val(dtable7.Rows(k).Item("Free").ToString)
            pms.Mytable3102.Fields("quantity").Value = Val(dtable7.Rows(k).Item("Qty"))
            pms.Mytable3102.Fields("godownname").Value = dtable7.Rows(k).Item("Godown").ToString
            pms.Mytable3102.Fields("amount").Value = Val(dtable7.Rows(k).Item("Amt").ToString)
            pms.Mytable3102.Fields("rate").Value = Val(dtable7.Rows(k).Item("Rate").ToString)
            pms.Mytable3102.Fields("batchtoprint").Value = dtable7.Rows(k).Item("Batch Print").ToString
            ' A blank expiry cell is stored as DBNull. Any other value is parsed with CDate.
            If dtable7.Rows(k).Item("Exp. Date") <> "" Then
                pms.Mytable3102.Fields("expdate").Value = CDate(dtable7.Rows(k).Item("Exp. Date").ToString)
            Else
                pms.Mytable3102.Fields("expdate").Value = DBNull.Value
            End If
            pms.Mytable3102.Fields("batchno").Value = dtable7.Rows(k).Item(pms.batchName).ToString
            pms.Mytable3102.Fields("mrp").Value = Val(dtable7.Rows(k).Item("Mrp").ToString)
            pms.Mytable3102.Fields("packing").Value = dtable7.Rows(k).Item("Case Qty").ToString
            pms.Mytable3102.Fields("ProductPos").Value = Val(dtable7.Rows(k).Item("Ppos").ToString)

            ' Godown stock is reduced by qty plus free, with the godown name and batch trimmed
            ' first. For example, Qty 10 and Free 2 deduct 12.
            PmsUtl.asUpdateGodownStockFromInvoice(Trim(dtable7.Rows(k).Item("Godown").ToString), varPno1, Trim(dtable7.Rows(k).Item(pms.batchName).ToString), (Val(dtable7.Rows(k).Item("Qty").ToString) + Val(dtable7.Rows(k).Item("Free").ToString)), 2, 0, "")
            ' Seek on stock1 lands on the first stock row for the product. The loop then walks
            ' forward while pno1 stays the same, which relies on the index keeping a product's
            ' rows together.
            pms.Mytable2.Seek("=", Val(varPno1))
            intm = 0
            If pms.Mytable2.NoMatch = False Then
                Do While pms.Mytable2.Fields("pno1").Value = Val(varPno1)
                    ' Only rows whose batchno equals the trimmed grid batch are reduced. For
                    ' example, a row holding 50 with a line of 10 plus 2 free drops to 38. If
                    ' several rows match, the pno2 of the last one is kept.
                    If pms.Mytable2.Fields("batchno").Value = dtable7.Rows(k).Item(pms.batchName).ToString.Trim Then
                        pms.Mytable2.Edit()
                        pms.Mytable2.Fields("quantity").Value = Val(pms.Mytable2.Fields("quantity").Value.ToString) - (Val(dtable7.Rows(k).Item("Qty").ToString) + Val(dtable7.Rows(k).Item("Free").ToString))
                        intpno2 = pms.Mytable2.Fields("pno2").Value
                        pms.Mytable2.Update()
                        intm = 1
                    End If
                    pms.Mytable2.MoveNext()
                    ' Stops the walk when it passes the last stock row, because the pno1 test
                    ' cannot be evaluated at EOF.
                    If pms.Mytable2.EOF = True Then
                        Exit Do
                    End If
                Loop
            End If
            pms.Mytable3102.Fields("pno2").Value = intpno2
            pms.Mytable3102.Update()
        Next k
        ' Commits the header edit or add that was started before the detail loop.
        pms.Mytable3101.Update()
        ' Additional information is saved only when its button is visible. BreakageLoad sets that
        ' visibility from the SHOWSALEOTHERINFO parameter.
        If Form3101.cmdAddlInfo.Visible = True Then
            Call asSaveOtherInfoForm(pmsFrmOInfoBreakage, Form3101.Text5.Text, "BREAKAGE", 1)
        End If

        ' Multi-unit data held in dtMUnitBreakage is saved under the document number with code
        ' 3801. BreakageEditRead reads it and BreakageDelete deletes it with the same code.
        Dim clMUBreakage As New pmsClsMultiUnit_UC
        If Form3101.Command2.Text = " & Accept" Then
            Call clMUBreakage.dmAcceptMultiUnit(Form3101.dtMUnitBreakage, Form3101.Text5.Text, 0, 3801, 1, False)
        Else
            Call clMUBreakage.dmAcceptMultiUnit(Form3101.dtMUnitBreakage, Form3101.Text5.Text, 1, 3801, 1, False)
        End If

        ' Resets the locals and closes the two DAO recordsets that are still referenced.
        aryRemarks = Nothing
        strRemarks = Nothing
        intm = Nothing
        varPno1 = Nothing
        strPrdname = Nothing
        intpno2 = Nothing
        dblNetQty = Nothing
        If Not myrecprd Is Nothing Then
            myrecprd.Close()
        End If
        myrecprd = Nothing
        dblnoofpack = Nothing
        strPno1 = Nothing
        vBatch = Nothing
        If Not rec Is Nothing Then
            rec.Close()
        End If
        rec = Nothing
        jm = Nothing
        ind = Nothing
        intOldInvNo = Nothing
        intinvno = Nothing
        intNoofitems = Nothing

    End Sub
    ''' <summary>
    ''' Recomputes the line amount and the net total shown on the form. Text9 becomes Text23 times
    ''' Text8, e.g. quantity 4 at rate 12.5 gives "50.00", and Text14 becomes Text12 formatted to
    ''' two decimals.
    ''' </summary>
    Public Sub BreakageCalTotal(ByVal Form3101 As Form3101)
        On Error Resume Next

        Dim dblGross As Double = Val(Form3101.Text23.Text) * Val(Form3101.Text8.Text)
        Dim dblAddNet As Double
        Dim dblNetColl As Double
        Dim decTaxNr As Double

        decTaxNr = 0

        Form3101.Text9.Text = Format(Val(dblGross), "########0.00")

        dblAddNet = Val(Form3101.Text12.Text)
        dblNetColl = dblAddNet
        Form3101.Text14.Text = Format(Val(dblNetColl), "########0.00")

        dblAddNet = 0
        dblGross = 0
        dblNetColl = 0
        decTaxNr = 0

    End Sub
    ''' <summary>
    ''' Replaces the item list with one row for each stock row that has quantity above zero and an
    ''' expiry between the from date in MaskEdBox2 and the upper date built from MaskEdBox1. Each
    ''' row is priced by the stock column chosen in Combo3.
    ''' </summary>
    Public Sub ExpiryCollection(ByVal Form3101 As Form3101)
        On Error Resume Next

        Dim strCalculationon As String = String.Empty
        Dim strPrdname As String = String.Empty
        Dim intNoofitems As Integer
        Dim dblTotalAmount As Double
        Dim intitemcount As Integer
        Dim intTotalQty As Integer
        Dim dblFreeTotalQty As Double
        Dim dt221 As Date
        Dim myrec As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim intpno1Check As Integer
        Dim intsrno As Integer
        Dim intFreesrno As Integer
        Dim intacccount As Integer
        Dim intTotalLine As Integer
        Dim rowAddList As Integer
        Dim intProductPos As Integer
        Dim strExpDate As String = String.Empty


        ' The from date is formatted and parsed again. If MaskEdBox2 holds no valid date, CDate
        ' fails, the assignment is skipped and dt221 keeps its default value, which equals
        ' Nothing, so the fixed fallback date below is used.
        dt221 = CDate(Format(CDate(Form3101.MaskEdBox2.Text), If(pms.UseDateInDMY, "dd/MM/yyyy", "MM/yyyy")))
        If dt221 = Nothing Then
            pms.cdt1 = CDate(Format(CDate("01/01/2010"), If(pms.UseDateInDMY, "dd/MM/yyyy", "MM/yyyy")))
        Else
            pms.cdt1 = CDate(Format(dt221, If(pms.UseDateInDMY, "dd/MM/yyyy", "MM/yyyy")))
        End If

        ' Sk_ValidMSKDateMMYY is applied to MaskEdBox1 before it is tested as a date.
        PmsUtl.Sk_ValidMSKDateMMYY(Form3101.MaskEdBox1)

        ' When MaskEdBox1 holds no valid date, the upper bound is built from the current date
        ' instead.
        If IsDate(Form3101.MaskEdBox1.Text) = True Then
            strExpDate = Format(CDate(Form3101.MaskEdBox1.Text), If(pms.UseDateInDMY, "dd/MM/yyyy", "MM/yyyy"))
        Else
            strExpDate = Format(Now, If(pms.UseDateInDMY, "dd/MM/yyyy", "MM/yyyy"))
        End If

        ' Clears the entry fields, the grid, the total and the item counter. Because Text12 and
        ' Text20 are emptied here, the additions at the end start from 0.
        Form3101.Text13.Text = ""
        Form3101.Text8.Text = ""
        Form3101.Text9.Text = ""
        Form3101.Text51.Text = ""
        Form3101.grdItemList.Rows.Clear()
        Form3101.grdItemList.DataSource = Nothing
        Form3101.Text14.Text = ""
        Form3101.Text12.Text = ""
        Form3101.Text37.Text = ""
        Form3101.Text20.Text = ""
        ' The upper bound is passed through Sk_LastDayOfMonth before it is stored in pms.cdt2 for
        ' the query.
        strExpDate = Sk_LastDayOfMonth(strExpDate)
        pms.cdt2 = CDate(strExpDate)
        pms.Mytable8.Index = "product1"

        Dim DB As New StringBuilder
        ' Access date literals are built by slicing the text of each date. With text in dd/MM/yyyy
        ' layout, characters 4-5 are the month, 1-2 the day and 7-10 the year, which gives the
        ' month-day-year order used inside # delimiters. Results are sorted by pno1 and then
        ' expiry.
        DB.Append("select stock.* from stock where (expdate between #" & Mid(CStr(pms.cdt1), 4, 2) & "-" & Mid(CStr(pms.cdt1), 1, 2) & "-" & Mid(CStr(pms.cdt1), 7, 4) & "# and #" & Mid(CStr(pms.cdt2), 4, 2) & "-" & Mid(CStr(pms.cdt2), 1, 2) & "-" & Mid(CStr(pms.cdt2), 7, 4) & "# and quantity>0)" _
        & " order by pno1,expdate")

        myrec = pms.Db.OpenRecordset(DB.ToString, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        intacccount = 0
        intTotalLine = 1
        intFreesrno = 0
        If myrec.RecordCount > 0 Then
            myrec.MoveFirst()
        End If

        intTotalQty = 0
        intitemcount = 0

        strCalculationon = Form3101.Combo3.Text
        ' Maps the Combo3 text, trimmed and upper-cased, to the stock column whose value becomes
        ' the rate. Any value not listed falls back to PURCHASERATE.
        Select Case UCase(LTrim(RTrim(strCalculationon)))
            Case Is = "PURCHASERATE"
                strPrdname = "PURCHASERATE"
            Case Is = "SALERATE"
                strPrdname = "SALERATE"
            Case Is = "TRADERATE"
                strPrdname = "TRADERATE"
            Case Is = "INSTRATE"
                strPrdname = "INSTRATE"
            Case Is = "MRP"
                strPrdname = "MRP"
            Case Is = "NETRATE"
                strPrdname = "NETRATE"
            Case Else
                strPrdname = "PURCHASERATE"
        End Select
        Dim dtable7 As New System.Data.DataTable
        ' Since the grid's DataSource was cleared above, this returns a fresh table with the
        ' standard item columns.
        dtable7 = ReturnDataTableForItemList(Form3101)
        Do While myrec.EOF = False

            ' Stock rows whose pno1 has no product record are skipped and not counted.
            pms.Mytable8.Seek("=", myrec.Fields("pno1").Value)
            If pms.Mytable8.NoMatch = False Then
                Dim drow As DataRow
                drow = dtable7.NewRow
                Dim DB02 As New StringBuilder
                ' Packing is shown as "pack1 X pack2", e.g. pack1 10 and pack2 15 give "10 X 15".
                DB02.Append(pms.Mytable8.Fields("pack1").Value.ToString.Trim & " X " & pms.Mytable8.Fields("pack2").Value.ToString.Trim)


                If IsDBNull(pms.Mytable8.Fields("pname").Value) Then
                    drow.Item("Description") = ""
                Else
                    drow.Item("Description") = pms.Mytable8.Fields("pname").Value
                End If

                drow.Item("Case Qty") = DB02.ToString

                If IsDBNull(myrec.Fields("batchno").Value) Then
                    drow.Item(pms.batchName) = ""
                Else
                    drow.Item(pms.batchName) = myrec.Fields("batchno").Value
                End If

                If Not IsDBNull(myrec.Fields("expdate").Value) Then
                    drow.Item("Exp. Date") = Format(myrec.Fields("expdate").Value, If(pms.UseDateInDMY, "dd/MM/yyyy", "MM/yyyy"))
                Else
                    drow.Item("Exp. Date") = DBNull.Value
                End If
                drow.Item("Mrp") = Format(Val(myrec.Fields("mrp").Value.ToString), "########0.00")
                ' The quantity is formatted to at most four decimals and then passed through Val
                ' and CStr, which drops trailing zeros, so 12.50 shows as "12.5".
                drow.Item("Qty") = CStr(Val(Format(Val(myrec.Fields("quantity").Value.ToString), "#########0.0###")))
                ' Collected lines start with no free quantity, no godown and no batch-print text.
                ' Ppos is left empty.
                drow.Item("Free") = "0"
                drow.Item("Rate") = Format(Val(myrec.Fields(strPrdname).Value.ToString), "########0.00")
                ' Amount is quantity times the chosen rate, to two decimals, e.g. 3 × 12.5 gives
                ' "37.50".
                drow.Item("Amt") = Format(Val(myrec.Fields("quantity").Value.ToString) * Val(myrec.Fields(strPrdname).Value.ToString), "########0.00")
                drow.Item("Godown") = ""
                drow.Item("Batch Print") = ""
                drow.Item("Pno1") = Val(CStr(pms.Mytable8.Fields("pno1").Value))

                dtable7.Rows.Add(drow)

                ' The total adds the same two-decimal amount shown in each row, so it equals the
                ' sum of the visible Amt cells.
                dblTotalAmount = dblTotalAmount + Format(Val(myrec.Fields("quantity").Value.ToString) * Val(myrec.Fields(strPrdname).Value.ToString), "########0.00")

                intitemcount = intitemcount + 1

            End If
            myrec.MoveNext()

        Loop
        ' After binding, the column widths are taken from the entry controls by position, so the
        ' grid columns line up under the input boxes. The positions follow the column order in
        ' ReturnDataTableForItemList.
        Form3101.grdItemList.DataSource = dtable7
        Form3101.grdItemList.Columns.Item(0).Width = Form3101.TextPrd.Width + 2
        Form3101.grdItemList.Columns.Item(1).Width = Form3101.Text51.Width + 2
        Form3101.grdItemList.Columns.Item(2).Width = Form3101.Text13.Width + 2
        Form3101.grdItemList.Columns.Item(3).Width = Form3101.Text21.Width + 2
        Form3101.grdItemList.Columns.Item(4).Width = Form3101.Text43.Width + 2
        Form3101.grdItemList.Columns.Item(5).Width = Form3101.Text19.Width + 2
        Form3101.grdItemList.Columns.Item(6).Width = Form3101.Text8.Width + 2
        Form3101.grdItemList.Columns.Item(7).Width = Form3101.Text9.Width + 2
        Form3101.grdItemList.Columns.Item(8).Width = Form3101.Combo2.Width + 2
        Form3101.grdItemList.Columns.Item(9).Width = Form3101.Text1.Width + 2
        Form3101.grdItemList.Columns.Item(0).Frozen = True
        Form3101.grdItemList.Columns.Item(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Form3101.grdItemList.Columns.Item(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Form3101.grdItemList.Columns.Item(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Form3101.grdItemList.Columns.Item(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Form3101.grdItemList.Columns.Item(8).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        ' Text12 and Text20 were emptied at the start, so Val gives 0 and they end up holding just
        ' this collection's total and row count.
        Form3101.Text12.Text = Format(Val(Form3101.Text12.Text) + dblTotalAmount, "########0.00")
        Form3101.Text20.Text = Val(Form3101.Text20.Text) + intitemcount

        intacccount = 0
        dblTotalAmount = 0
        Wait.Close()

        dblTotalAmount = 0
        strPrdname = Nothing
        strCalculationon = Nothing
        intitemcount = Nothing
        intTotalQty = Nothing
        intTotalLine = Nothing
        intFreesrno = Nothing
        dt221 = Nothing
        If Not myrec Is Nothing Then
            myrec.Close()
        End If
        myrec = Nothing
        intNoofitems = Nothing
        dblFreeTotalQty = Nothing
        intpno1Check = Nothing
        intsrno = Nothing
        intacccount = Nothing
        rowAddList = Nothing
        intProductPos = Nothing
        strExpDate = Nothing
    End Sub
    ''' <summary>
    ''' Validates the form before saving. For the first check that fails, it shows a message, moves
    ''' focus to the offending control and gives 2: no document number, a blank date, or an item
    ''' count of 0. When all checks pass it returns the default value.
    ''' </summary>
    Public Function BreakageCheck(ByVal Form3101 As Form3101)
        On Error Resume Next

        pms.Mytable3101.Index = "sale1"
        If Val(Form3101.Text5.Text) = 0 Then
            MsgBox("Please Enter The No.")
            Form3101.Text5.Focus()
            Return 2
        End If
        If IsMaskDateBlank(Form3101.Text6) = True Then
            MsgBox("Please Enter The Date")
            Form3101.Text6.Focus()
            Return 2
        End If
        If Val(Form3101.Text20.Text) = 0 Then
            MsgBox("No Item Selected !!! " & vbCr & "Please Select The Product")
            Form3101.TextPrd.Focus()
            BreakageCheck = 2
        End If
    End Function
    ''' <summary>
    ''' Lists in MSHFlexGrid2 every stock batch with quantity above zero for the product chosen in
    ''' TextPrd, whose pno1 is held in its AccessibleDescription. Each row shows the rates and the
    ''' purchase schemes for that batch so one can be picked. The grid is hidden when the product
    ''' has no stock.
    ''' </summary>
    Public Sub BreakageGridAdd(ByVal Form3101 As Form3101)
        On Error Resume Next

        Dim strScheme1 As String = String.Empty
        Dim count2 As Integer
        Dim counter5 As Integer
        Dim index As Integer
        Dim counter7 As Integer
        Dim rec As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim vBatch As String = String.Empty
        Dim varPno1 As Integer
        Dim total3 As String = String.Empty
        pms.Mytable2.Index = "stock1"
        pms.Mytable3.Index = "party1"
        Dim intSpacePos As Integer
        Dim intNoofitems As Object
        Dim recScheme As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim intpno12 As Integer
        Dim batchno2 As String = String.Empty
        Dim array42(14) As String
        intNoofitems = 0
        If total3 <> "" Then
            Dim index14 As Integer = 0
            index14 = Len(total3)
            intSpacePos = total3.LastIndexOf(" ") + 1
            intNoofitems = total3.Substring(intSpacePos)
        End If
        total3 = Form3101.TextPrd.Text
        If total3 = "" Then
            Exit Sub
        End If
        varPno1 = Val(Form3101.TextPrd.AccessibleDescription)
        vBatch = LTrim(RTrim(total3))
        '**************** MSHFlexGrid2 for available Quantity
        Dim DB5559 As New StringBuilder
        ' Str adds a leading space before positive numbers, and LTrim removes it before the number
        ' goes into the query.
        DB5559.Append("select stock.* from stock where (pno1=" & LTrim(Str(varPno1)) & " and quantity>0)")
        rec = pms.Db.OpenRecordset(DB5559.ToString, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        If rec.RecordCount > 0 Then
            rec.MoveFirst()
        End If
        counter7 = 0
        ' The first pass only counts the rows, so the grid can be sized before it is filled.
        Do While rec.EOF = False
            counter7 = counter7 + 1
            rec.MoveNext()
        Loop
        If counter7 = 0 Then
            Form3101.MSHFlexGrid2.Visible = False
            Form3101.TextPrd.Focus()
        Else
            Form3101.MSHFlexGrid2.Visible = True
        End If

        ' Header captions are collected from array index 1 onward, and Exp. Date is included only
        ' when the useexpdate parameter is on. Without it, Net Rate lands at index 13, so Cols is
        ' 13. With it, Cols is 14, and array42 has room for index 14.
        Form3101.MSHFlexGrid2.ClearStructure()
        Form3101.MSHFlexGrid2.FixedCols = 0
        index = 1
        array42(index) = "P No."
        index = index + 1
        array42(index) = "P Name"
        index = index + 1
        array42(index) = "Packing"
        index = index + 1
        If GetParameterDataTable("useexpdate", False, 0) = True Then
            array42(index) = "Exp. Date"
            index = index + 1
        End If
        array42(index) = pms.batchName
        index = index + 1
        array42(index) = "Quantity"
        index = index + 1
        array42(index) = "P. Rate"
        index = index + 1
        array42(index) = "T. Rate"
        index = index + 1
        array42(index) = "S. Rate"
        index = index + 1
        array42(index) = "M.R.P."
        index = index + 1
        array42(index) = "I. Rate"
        index = index + 1
        array42(index) = "MR Rate"
        index = index + 1
        array42(index) = "Scheme"
        index = index + 1
        array42(index) = "Net Rate"
        Form3101.MSHFlexGrid2.Cols = index
        ' One header row, one row per counted stock row, and one extra row.
        Form3101.MSHFlexGrid2.Rows = counter7 + 2
        ' Column c gets the caption at array index c + 1, because the captions start at index 1.
        For counter5 = 0 To index - 1
            Form3101.MSHFlexGrid2.Col = counter5
            Form3101.MSHFlexGrid2.Row = 0
            Form3101.MSHFlexGrid2.Text = array42(counter5 + 1)
        Next counter5
        count2 = 1
        If rec.RecordCount > 0 Then
            rec.MoveFirst()
        End If

        ' The second pass fills the data rows from row 1, in the same column order as the headers.
        ' The optional expiry column is decided by the same parameter test, so the cells stay
        ' under the right captions.
        Do While rec.EOF = False
            index = 0
            pms.Mytable8.Seek("=", rec.Fields("pno1").Value)
            If Val(rec.Fields("quantity").Value.ToString) > 0 Then
                ' A stock row whose product is missing is skipped without advancing count2, so no
                ' blank line is left between filled rows.
                If pms.Mytable8.NoMatch = False Then
                    Form3101.MSHFlexGrid2.set_TextMatrix(count2, index, rec.Fields("pno1").Value.ToString.Trim)
                    Form3101.MSHFlexGrid2.set_ColWidth(index, 1000)
                    index = index + 1
                    Form3101.MSHFlexGrid2.set_TextMatrix(count2, index, pms.Mytable8.Fields("pname").Value)
                    Form3101.MSHFlexGrid2.set_ColWidth(index, 1200)
                    index = index + 1

                    Dim DB6864 As New StringBuilder
                    DB6864.Append(pms.Mytable8.Fields("pack1").Value.ToString.Trim)
                    DB6864.Append(" X ")
                    DB6864.Append(pms.Mytable8.Fields("pack2").Value.ToString.Trim)
                    Form3101.MSHFlexGrid2.set_TextMatrix(count2, index, DB6864.ToString)
                    Form3101.MSHFlexGrid2.set_ColWidth(index, 1000)
                    index = index + 1

                    If GetParameterDataTable("useexpdate", False, 0) = True Then
                        If Not IsDBNull(rec.Fields("expdate").Value) Then
                            Form3101.MSHFlexGrid2.set_TextMatrix(count2, index, Format(rec.Fields("expdate").Value, If(pms.UseDateInDMY, "dd/MM/yyyy", "MM/yyyy")))
                        Else
                            Form3101.MSHFlexGrid2.set_TextMatrix(count2, index, "")
                        End If
                        Form3101.MSHFlexGrid2.set_ColWidth(index, 1000)
                        index = index + 1
                    End If
                    If Not IsDBNull(rec.Fields("batchno").Value) Then
                        Form3101.MSHFlexGrid2.set_TextMatrix(count2, index, CStr(rec.Fields("batchno").Value))
                    Else
                        Form3101.MSHFlexGrid2.set_TextMatrix(count2, index, "")
                    End If
                    Form3101.MSHFlexGrid2.set_ColWidth(index, 1000)
                    index = index + 1

                    Form3101.MSHFlexGrid2.set_TextMatrix(count2, index, CStr(Val(rec.Fields("quantity").Value.ToString)))
                    ' In sector 5, or when multi-unit is on, extra text from
                    ' getTabStripQtyInfoForBatchBrowser for the batch is appended to the quantity
                    ' cell.
                    If pms.sectorId = 5 Or useMultiUnitGlb = 1 Then
                        Form3101.MSHFlexGrid2.set_TextMatrix(count2, index, Form3101.MSHFlexGrid2.get_TextMatrix(count2, index) & getTabStripQtyInfoForBatchBrowser(CStr(rec.Fields("batchno").Value)))
                    End If
                    Form3101.MSHFlexGrid2.set_ColWidth(index, 1000)
                    index = index + 1

                    Form3101.MSHFlexGrid2.set_TextMatrix(count2, index, DecimalUpto24Num(Val(rec.Fields("purchaserate").Value.ToString)))
                    Form3101.MSHFlexGrid2.set_ColWidth(index, 1000)
                    Form3101.MSHFlexGrid2.set_ColAlignment(index, 7)
                    index = index + 1
                    Form3101.MSHFlexGrid2.set_TextMatrix(count2, index, DecimalUpto24Num(Val(rec.Fields("traderate").Value.ToString)))
                    Form3101.MSHFlexGrid2.set_ColAlignment(index, 7)
                    Form3101.MSHFlexGrid2.set_ColWidth(index, 1000)
                    index = index + 1
                    Form3101.MSHFlexGrid2.set_TextMatrix(count2, index, DecimalUpto24Num(Val(rec.Fields("salerate").Value.ToString)))
                    Form3101.MSHFlexGrid2.set_ColWidth(index, 1000)
                    Form3101.MSHFlexGrid2.set_ColAlignment(index, 7)
                    index = index + 1
                    Form3101.MSHFlexGrid2.set_TextMatrix(count2, index, Format(Val(rec.Fields("mrp").Value.ToString), "########0.00"))
                    Form3101.MSHFlexGrid2.set_ColWidth(index, 1000)
                    Form3101.MSHFlexGrid2.set_ColAlignment(index, 7)
                    index = index + 1
                    Form3101.MSHFlexGrid2.set_TextMatrix(count2, index, DecimalUpto24Num(Val(rec.Fields("instrate").Value.ToString)))
                    Form3101.MSHFlexGrid2.set_ColWidth(index, 1000)
                    Form3101.MSHFlexGrid2.set_ColAlignment(index, 7)
                    index = index + 1
                    Form3101.MSHFlexGrid2.set_TextMatrix(count2, index, DecimalUpto24Num(Val(rec.Fields("msrrate").Value.ToString)))
                    Form3101.MSHFlexGrid2.set_ColWidth(index, 1000)
                    Form3101.MSHFlexGrid2.set_ColAlignment(index, 7)
                    index = index + 1
                    intpno12 = rec.Fields("pno1").Value

                    If Not IsDBNull(rec.Fields("batchno").Value) Then
                        batchno2 = CStr(rec.Fields("batchno").Value)
                    Else
                        batchno2 = ""
                    End If
                    strScheme1 = ""
                    Dim DB1144 As New StringBuilder
                    ' Gathers the purchase lines for the same product and batch. Every non-empty
                    ' scheme is joined with " / ", so two purchases with schemes A and B show "A /
                    ' B".
                    DB1144.Append("select purchasedetail.* from purchasedetail where (pno1=" & CStr(intpno12) & " and batchno='" & Replace(batchno2.Trim, "'", "''") & "')")
                    recScheme = pms.Db.OpenRecordset(DB1144.ToString, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                    If recScheme.RecordCount > 0 Then
                        recScheme.MoveFirst()
                    End If

                    Do While recScheme.EOF = False
                        Dim strScheme As String = String.Empty
                        strScheme = IIf(IsDBNull(recScheme.Fields("scheme").Value), "", recScheme.Fields("scheme").Value)
                        If Len(strScheme) > 0 Then
                            If Len(strScheme1) > 0 Then
                                strScheme1 = strScheme1 & " / " & recScheme.Fields("scheme").Value
                            Else
                                strScheme1 = recScheme.Fields("scheme").Value
                            End If
                        End If
                        recScheme.MoveNext()
                        strScheme = Nothing
                    Loop
                    Form3101.MSHFlexGrid2.set_TextMatrix(count2, index, strScheme1)
                    Form3101.MSHFlexGrid2.set_ColWidth(index, 1000)
                    index = index + 1

                    Form3101.MSHFlexGrid2.set_TextMatrix(count2, index, DecimalUpto24Num(Val(rec.Fields("netrate").Value.ToString)))
                    Form3101.MSHFlexGrid2.set_ColWidth(index, 1000)
                    Form3101.MSHFlexGrid2.set_ColAlignment(index, 7)
                    index = index + 1
                    count2 = count2 + 1
                    DB1144 = Nothing
                    DB6864 = Nothing
                End If
            End If

            rec.MoveNext()
            If rec.EOF = True Then
                Exit Do
            End If
        Loop

        ' Selects the first data cell. The grid is brought to the front and given focus only when
        ' there is stock to show.
        Form3101.MSHFlexGrid2.Col = 0
        Form3101.MSHFlexGrid2.Row = 1
        If Form3101.MSHFlexGrid2.Visible = True Then
            Form3101.MSHFlexGrid2.BringToFront()
            Form3101.MSHFlexGrid2.Focus()
        End If

        DB5559 = Nothing
        strScheme1 = Nothing
        count2 = Nothing
        counter5 = Nothing
        index = Nothing
        counter7 = Nothing
        If Not rec Is Nothing Then
            rec.Close()
        End If
        rec = Nothing
        vBatch = Nothing
        varPno1 = Nothing
        total3 = Nothing
        intSpacePos = Nothing
        intNoofitems = Nothing
        If Not recScheme Is Nothing Then
            recScheme.Close()
        End If
        recScheme = Nothing
        intpno12 = Nothing
        batchno2 = Nothing
        array42(14) = Nothing

    End Sub
    ''' <summary>
    ''' Loads the document numbered inv into the form. When it exists, the header controls and the
    ''' item grid are filled from its stored rows and the form switches to Modify mode. When it does
    ''' not, the form stays in Entry mode with Accept captions.
    ''' </summary>
    Public Sub BreakageEditRead(ByVal inv As String, ByVal pmsFrmOInfoBreakage As System.Windows.Forms.Form, ByVal Form3101 As Form3101)
        On Error Resume Next

        Dim strPrdname As Object
        Dim intNoofitems As Integer
        Dim bl As Boolean
        Dim intCounter5 As Integer

        If inv = "" Then
            Exit Sub
        End If
        ' inv is a String, so Val and the implicit conversion store back the plain number as text,
        ' e.g. " 0012" becomes "12".
        inv = Val(inv)
        pms.Mytable3101.Index = "sale1"
        pms.Mytable3101.Seek("=", inv)

        Dim dtable7 As New System.Data.DataTable

        ' Clearing the DataSource first makes ReturnDataTableForItemList build a fresh empty table
        ' instead of returning the current lines.
        Form3101.grdItemList.DataSource = Nothing
        dtable7 = ReturnDataTableForItemList(Form3101)
        If pms.Mytable3101.NoMatch = False Then

            If IsDBNull(pms.Mytable3101.Fields("invdate").Value) Then
                Form3101.Text6.Text = ""
            Else
                Form3101.Text6.Text = Format(pms.Mytable3101.Fields("invdate").Value, "dd/MM/yyyy")
            End If


            Form3101.Text20.Text = pms.Mytable3101.Fields("noitem").Value
            Form3101.Text12.Text = Format(Val(pms.Mytable3101.Fields("total").Value.ToString), "########0.00")

            ' Remarks are read from the same field BreakageAdd filled under the current multiline
            ' setting.
            If RkCheckRemarksMultiline() = 1 Then
                Form3101.Text37.Text = pms.Mytable3101.Fields("remarks2").Value
            Else
                Form3101.Text37.Text = pms.Mytable3101.Fields("remarks").Value
            End If

            Form3101.Combo3.Text = pms.Mytable3101.Fields("calculationon").Value
            Form3101.Text14.Text = Format(Val(pms.Mytable3101.Fields("gross").Value.ToString), "########0.00")


            If IsDBNull(pms.Mytable3101.Fields("expupto").Value) Then
                Form3101.MaskEdBox1.Text = ""
            Else
                Form3101.MaskEdBox1.Text = Format(CDate(pms.Mytable3101.Fields("expupto").Value), If(pms.UseDateInDMY, "dd/MM/yyyy", "MM/yyyy"))
            End If
            If IsDBNull(pms.Mytable3101.Fields("expfromdate").Value) Then
                Form3101.MaskEdBox2.Text = ""
            Else
                Form3101.MaskEdBox2.Text = Format(CDate(pms.Mytable3101.Fields("expfromdate").Value), If(pms.UseDateInDMY, "dd/MM/yyyy", "MM/yyyy"))
            End If
            ' Seek on saledetail1 positions at the first line of inv. The loop then walks forward
            ' to EOF and adds only rows whose invno equals inv, treating a null invno as 0.
            If pms.Mytable3102.RecordCount > 0 Then
                pms.Mytable3102.MoveFirst()
            End If
            pms.Mytable3102.Index = "saledetail1"
            pms.Mytable3102.Seek("=", inv)
            Do While pms.Mytable3102.EOF = False
                intNoofitems = 0
                intCounter5 = 0
                intCounter5 = IIf(IsDBNull(pms.Mytable3102.Fields("invno").Value) = True, 0, pms.Mytable3102.Fields("invno").Value)
                If intCounter5 = inv Then
                    strPrdname = pms.Mytable3102.Fields("pno1").Value
                    pms.Mytable8.Index = "product1"
                    pms.Mytable8.Seek("=", Val(strPrdname))

                    Dim drow As DataRow
                    drow = dtable7.NewRow
                    drow.Item("Description") = pms.Mytable8.Fields("pname").Value
                    drow.Item("Case Qty") = pms.Mytable3102.Fields("packing").Value
                    drow.Item(pms.batchName) = pms.Mytable3102.Fields("batchno").Value
                    If Not IsDBNull(pms.Mytable3102.Fields("expdate").Value) Then
                        drow.Item("Exp. Date") = Format(pms.Mytable3102.Fields("expdate").Value, If(pms.UseDateInDMY, "dd/MM/yyyy", "MM/yyyy"))
                    Else
                        drow.Item("Exp. Date") = DBNull.Value
                    End If

                    drow.Item("Mrp") = Format(Val(pms.Mytable3102.Fields("mrp").Value.ToString), "########0.00")
                    drow.Item("Qty") = Val(pms.Mytable3102.Fields("quantity").Value.ToString())
                    drow.Item("Free") = Val(pms.Mytable3102.Fields("freequantity").Value.ToString())
                    drow.Item("Rate") = DecimalUpto24Num(Val(pms.Mytable3102.Fields("rate").Value.ToString()))
                    drow.Item("Amt") = Format(Val(pms.Mytable3102.Fields("amount").Value.ToString()), "########0.00")
                    drow.Item("Godown") = pms.Mytable3102.Fields("godownname").Value
                    drow.Item("Batch Print") = pms.Mytable3102.Fields("batchtoprint").Value
                    drow.Item("Pno1") = pms.Mytable8.Fields("pno1").Value
                    ' Ppos restores the stored product position. BreakageListProdAddUpGrd later
                    ' hands it to the multi-unit routine.
                    drow.Item("Ppos") = pms.Mytable3102.Fields("ProductPos").Value


                    dtable7.Rows.Add(drow)
                End If

                pms.Mytable3102.MoveNext()
                intCounter5 = 0
                If pms.Mytable3102.EOF = True Then
                    Exit Do
                End If
            Loop
            ' Binding and widths follow ExpiryCollection, with one extra width at position 10
            ' taken from txtProdPos.
            Form3101.grdItemList.DataSource = dtable7
            Form3101.grdItemList.Columns.Item(0).Width = Form3101.TextPrd.Width + 2
            Form3101.grdItemList.Columns.Item(1).Width = Form3101.Text51.Width + 2
            Form3101.grdItemList.Columns.Item(2).Width = Form3101.Text13.Width + 2
            Form3101.grdItemList.Columns.Item(3).Width = Form3101.Text21.Width + 2
            Form3101.grdItemList.Columns.Item(4).Width = Form3101.Text43.Width + 2
            Form3101.grdItemList.Columns.Item(5).Width = Form3101.Text19.Width + 2
            Form3101.grdItemList.Columns.Item(6).Width = Form3101.Text8.Width + 2
            Form3101.grdItemList.Columns.Item(7).Width = Form3101.Text9.Width + 2
            Form3101.grdItemList.Columns.Item(8).Width = Form3101.Combo2.Width + 2
            Form3101.grdItemList.Columns.Item(9).Width = Form3101.Text1.Width + 2
            Form3101.grdItemList.Columns.Item(10).Width = Form3101.txtProdPos.Width + 2
            Form3101.grdItemList.Columns.Item(0).Frozen = True
            Form3101.grdItemList.Columns.Item(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            Form3101.grdItemList.Columns.Item(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            Form3101.grdItemList.Columns.Item(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            Form3101.grdItemList.Columns.Item(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            Form3101.grdItemList.Columns.Item(8).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            ' Menu3101 becomes 202 in edit mode and 201 in entry mode. The "&Modify" caption makes
            ' BreakageAdd write INVMODE "M". The doubled ampersand in Command4 shows one literal
            ' "&".
            pms.Menu3101 = 202
            Form3101.Text = "Breakage Edit"
            Form3101.Command2.Text = "&Modify"
            Form3101.Command4.Text = "Modify && &Print"
            If Form3101.cmdAddlInfo.Visible = True Then
                Call asReadOtherInfoForm(pmsFrmOInfoBreakage, Form3101.Text5.Text, "BREAKAGE", 1)
            End If
            Dim clMUBreakage As New pmsClsMultiUnit_UC
            ' Reads the multi-unit data under code 3801, the code BreakageAdd saves with.
            clMUBreakage.dmReadMultiUnit(Form3101.dtMUnitBreakage, Form3101.Text5.Text, 3801, 1, False)

        Else
            pms.Menu3101 = 201
            Form3101.Text = "Breakage Entry"
            Form3101.Command2.Text = "&Accept"
            Form3101.Command4.Text = "Accept && &Print"
            If Form3101.cmdAddlInfo.Visible = True Then
                Call asReadOtherInfoForm(pmsFrmOInfoBreakage, Form3101.Text5.Text, "BREAKAGE", 1)
            End If
        End If

        strPrdname = Nothing
        bl = Nothing
        intNoofitems = Nothing
    End Sub
    ''' <summary>
    ''' Resets the form for a new entry: today's date in dd/MM/yyyy, empty line and total fields, an
    ''' unbound grid, no multi-unit rows and unchecked options.
    ''' </summary>
    Public Sub BreakageClear(ByVal Form3101 As Form3101)
        On Error Resume Next

        Form3101.Text6.Text = Format(VB.DateAndTime.Today, "dd/MM/yyyy")
        Form3101.Text13.Text = ""
        Form3101.Text23.Text = ""
        Form3101.Text8.Text = ""
        Form3101.Text9.Text = ""
        Form3101.Text51.Text = ""
        ' The mask is removed before the text is cleared and then set back to "##/####", so the
        ' box ends up empty under its month/year mask.
        Form3101.MaskEdBox1.Mask = ""
        Form3101.MaskEdBox1.Text = ""
        Form3101.MaskEdBox1.Mask = "##/####"
        Form3101.MaskEdBox2.Mask = ""
        Form3101.MaskEdBox2.Text = ""
        Form3101.MaskEdBox2.Mask = "##/####"
        Form3101.grdItemList.DataSource = Nothing
        Form3101.Text14.Text = ""
        Form3101.Text12.Text = ""
        Form3101.Combo2.Text = ""
        Form3101.Text43.Text = ""
        Form3101.Text19.Text = ""
        Form3101.Text21.Text = ""
        Form3101.Text37.Text = ""
        Form3101.Text20.Text = ""
        Form3101.dtMUnitBreakage.Rows.Clear()
        Form3101.Check4.Checked = False
        Form3101.Check3.Checked = False
        Form3101.grdItemList.ClearSelection()
        Form3101.chkResize.Checked = False

    End Sub
    ''' <summary>
    ''' Deletes the document numbered in Text5. If a header is found, it is handed to
    ''' SK_SendToRecycle and deleted. Then every stored line for the number has its quantity added
    ''' back to stock and godown stock and is deleted, whether or not a header was found. Finally
    ''' the multi-unit data with code 3801 is removed.
    ''' </summary>
    Public Sub BreakageDelete(ByVal Form3101 As Form3101)
        On Error Resume Next

        Dim dblquantity As Double
        Dim myrecprd1 As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim dblnoofpack As Double
        Dim rec As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim intinvno As Integer
        Dim vBatch As String = String.Empty
        Dim strPno1 As String = String.Empty

        pms.Mytable3101.Index = "sale1"
        pms.Mytable8.Index = "product1"
        intinvno = Val(Form3101.Text5.Text)
        pms.Mytable3101.Seek("=", Val(intinvno))
        If pms.Mytable3101.NoMatch = False Then

            ' Sk_ModDeleRec.SK_SendToRecycle receives the header and detail table names, key
            ' columns and quantity columns while the header row still exists.
            Sk_ModDeleRec.SK_SendToRecycle(intinvno, "invno", 1, "breakage", "BREAKAGE", "breakagedetail", "invno", "Pno1", "batchno", "quantity,freequantity", "1,0", "", "", "", "", "", "", "DEL")
            pms.Mytable3101.Delete()

        End If
        pms.Mytable2.Index = "stock1"
        pms.Mytable3102.Index = "saledetail1"

        pms.Mytable3102.Seek("=", intinvno)

        Dim DB As New StringBuilder
        DB.Append("select breakagedetail.* from breakagedetail where invno = " & LTrim(Str(intinvno)))
        rec = pms.Db.OpenRecordset(DB.ToString, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        Dim strGodownChk As String = String.Empty
        If rec.RecordCount > 0 Then
            rec.MoveFirst()
            ' Reverses each stored line the same way BreakageAdd does before it rewrites lines:
            ' qty plus free goes back to every stock row with the same pno1 and batch.
            Do While rec.EOF = False
                pms.Mytable2.Seek("=", rec.Fields("pno1").Value)
                vBatch = CStr(rec.Fields("pno1").Value)
                If IsDBNull(rec.Fields("batchno").Value) Then strPno1 = "" Else strPno1 = rec.Fields("batchno").Value
                pms.Mytable8.Seek("=", Val(vBatch))
                If pms.Mytable8.NoMatch = False Then
                    dblnoofpack = CDbl(pms.Mytable8.Fields("pack1").Value * pms.Mytable8.Fields("pack2").Value)
                End If

                Dim DB4244 As New StringBuilder
                DB4244.Append("select stock.* from stock where pno1 = " & vBatch.ToString.Trim & " and batchno ='" & Replace(strPno1.Trim, "'", "''") & "'")
                myrecprd1 = pms.Db.OpenRecordset(DB4244.ToString, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                If myrecprd1.RecordCount > 0 Then
                    myrecprd1.MoveFirst()
                End If
                Do While myrecprd1.EOF = False
                    myrecprd1.Edit()
                    myrecprd1.Fields("quantity").Value = Val(myrecprd1.Fields("quantity").Value.ToString) + (Val(rec.Fields("quantity").Value.ToString) + Val(rec.Fields("freequantity").Value.ToString))
                    myrecprd1.Update()
                    myrecprd1.MoveNext()
                Loop

                dblquantity = Val(rec.Fields("quantity").Value.ToString) + Val(rec.Fields("freequantity").Value.ToString)
                ' A null godown name is passed as an empty string to the godown stock update.
                If IsDBNull(rec.Fields("godownname").Value) Then strGodownChk = "" Else strGodownChk = rec.Fields("godownname").Value
                PmsUtl.asUpdateGodownStockFromInvoice(strGodownChk, vBatch, strPno1, dblquantity, 3, 0, "")
                ' The deleted record stays current until MoveNext moves to the next line.
                rec.Delete()
                rec.MoveNext()
                DB4244 = Nothing
            Loop
        End If
        Dim clMUBreakage As New pmsClsMultiUnit_UC
        clMUBreakage.dmDeleteMultiUnit(Form3101.dtMUnitBreakage, Form3101.Text5.Text, 3801, 1, False)

        DB = Nothing
        strGodownChk = Nothing
        dblquantity = Nothing
        If Not myrecprd1 Is Nothing Then
            myrecprd1.Close()
        End If
        myrecprd1 = Nothing
        dblnoofpack = Nothing
        If Not rec Is Nothing Then
            rec.Close()
        End If
        rec = Nothing
        intinvno = Nothing
        vBatch = Nothing
        strPno1 = Nothing
    End Sub
    ''' <summary>
    ''' Only moves focus to Text43.
    ''' </summary>
    Public Sub BreakageListProdAddUp(ByVal Form3101 As Form3101)
        On Error Resume Next

        Form3101.Text43.Focus()
    End Sub
    ''' <summary>
    ''' Opens the breakage form. A form passed in is used as is and not shown again. Without one, a
    ''' new Form3101 is created when UseMultiWindow is on. Otherwise the default instance is used,
    ''' and the routine returns at once if that instance is already visible.
    ''' </summary>
    Public Sub BreakageLoad(Optional ByVal MyForm As Object = Nothing)
        On Error Resume Next
        Dim RunNewForm As Integer
        RunNewForm = 0
        If MyForm Is Nothing Then
            If UseMultiWindow = True Then
                MyForm = New Form3101
                RunNewForm = 1
            Else
                If Form3101.Visible = True Then
                    Exit Sub
                Else
                    MyForm = Form3101
                    RunNewForm = 1
                End If
            End If
        Else
            RunNewForm = 0
        End If

        MyForm.Text = "Breakage Entry"
        ' Clearing comes before the captions and labels are set, so the form starts empty in
        ' Accept mode.
        Call BreakageClear(MyForm)

        MyForm.Label15.Text = batchName()
        Dim varHideExp As Object
        ' HideExpiry is called with the expiry label and Text21.
        varHideExp = HideExpiry(MyForm.Label21, MyForm.Text21, MyForm.Text21)
        MyForm.Label47.Text = BatchToPrintName()
        MyForm.Command2.Text = "&Accept"


        ' Only a form created or taken here is attached to the MDI parent and shown.
        If RunNewForm = 1 Then
            MyForm.MdiParent = pms.MDIForm1
            MyForm.Show()
            RunNewForm = 0
        End If
        MyForm.Text5.Visible = True
        MyForm.Text37.Focus()
        ' Main gives the helper the connection strings and login details that it needs before the
        ' next document number can be requested.
        pmsessgballBreakage.Main(pms.ADOStrcnn, pms.ADOStrcnn3, pms.LoginOperator, asLoginDate, asLoginTime, RunFromNode, NOMISSINGINVONCLIENT)
        If MyForm.Command2.Text = "&Accept" Then
            ' In Accept mode, JK_NewMultiSeriesNo_All fills Text5 with the next number for the
            ' breakage table, using the date in Text6 and the form's window handle. DoEvents then
            ' lets pending window messages run.
            pmsessgballBreakage.JK_NewMultiSeriesNo_All(MyForm.Text5, "", MyForm.Text6.Text, MyForm.Text2.Text, "[breakage]", "invno", "invdate", False, 0, MyForm.Handle.ToInt32().ToString, 0)
            System.Windows.Forms.Application.DoEvents()
        End If
        ' Text6 is set to today again after the number call.
        MyForm.Text6.Text = Format(VB.DateAndTime.Today, "dd/MM/yyyy")
        ' The rate choices offered here feed the Select Case in ExpiryCollection. PurchaseRate is
        ' the starting choice.
        MyForm.Combo3.Items.Clear()
        MyForm.Combo3.Items.Add("PurchaseRate")
        MyForm.Combo3.Items.Add("NetRate")
        MyForm.Combo3.Items.Add("TradeRate")
        MyForm.Combo3.Items.Add("SaleRate")
        MyForm.Combo3.Items.Add("MSRRate")
        MyForm.Combo3.Items.Add("InstRate")
        MyForm.Combo3.Items.Add("MRP")
        MyForm.Combo3.Text = "PurchaseRate"
        ' The godown label, combo and button are shown only when the godown parameter is on.
        If GetParameterDataTable("godown", False, 0) = False Then
            MyForm.Label2.Visible = False
            MyForm.Combo2.Visible = False
            MyForm.Command6.Visible = False
        Else
            If GetParameterDataTable("godown", False, 0) = True Then
                MyForm.Label2.Visible = True
                MyForm.Combo2.Visible = True
                MyForm.Command6.Visible = True
            End If
        End If
        Dim dr3() As DataRow
        ' The additional-info button is shown only when the SHOWSALEOTHERINFO row exists and its
        ' FieldValue1 equals 1. With Option Strict Off, the text is compared as a number.
        dr3 = GetParameter2DataTable("FieldName1='SHOWSALEOTHERINFO'", False, 0, False)
        If dr3.Length > 0 Then
            If dr3(0)("FieldValue1").ToString = 1 Then
                MyForm.cmdAddlInfo.Visible = True
            Else
                MyForm.cmdAddlInfo.Visible = False
            End If
        Else
            MyForm.cmdAddlInfo.Visible = False
        End If
        varHideExp = Nothing

    End Sub
    ''' <summary>
    ''' Returns the DataTable bound to the item grid when it has columns. Otherwise, when the grid
    ''' is unbound or the table has no columns, it builds a new table with the thirteen standard
    ''' item columns, all untyped. The column order here fixes the grid column positions that the
    ''' width code elsewhere relies on.
    ''' </summary>
    Public Function ReturnDataTableForItemList(ByVal Form3101 As Form3101) As DataTable
        On Error Resume Next

        Dim dtable11 As New DataTable

        dtable11 = Form3101.grdItemList.DataSource
        Dim iCase As Integer = 0
        If dtable11 Is Nothing Then
            iCase = 0
        Else
            If dtable11.Columns.Count > 0 Then
                iCase = 1
            End If
        End If


        Select Case iCase
            Case Is = 0
                dtable11 = New DataTable
                dtable11.Columns.Add("Description")
                dtable11.Columns.Add("Case Qty")

                dtable11.Columns.Add(pms.batchName)
                dtable11.Columns.Add("Exp. Date")
                dtable11.Columns.Add("Mrp")
                dtable11.Columns.Add("Qty")
                dtable11.Columns.Add("Free")
                dtable11.Columns.Add("Rate")
                dtable11.Columns.Add("Amt")
                dtable11.Columns.Add("Godown")
                dtable11.Columns.Add("Batch Print")
                dtable11.Columns.Add("Pno1")
                dtable11.Columns.Add("Ppos")

        End Select
        Return dtable11
    End Function
    ''' <summary>
    ''' Moves the selected grid line back into the entry controls for editing. It lowers the item
    ''' counter by 1 and the total by the line amount, copies each cell into its control, loads the
    ''' line's multi-unit data, and removes the row. For example, 5 items totalling 300 with a line
    ''' Amt of 50 become 4 items totalling 250.
    ''' </summary>
    Public Sub BreakageListProdAddUpGrd(ByVal Form3101 As Form3101)
        On Error Resume Next

        Dim strItem As String = String.Empty
        Dim intRow1 As Integer = Form3101.grdItemList.CurrentRow.Index
        Dim dtable2 As New System.Data.DataTable
        dtable2 = Form3101.grdItemList.DataSource

        Form3101.Text20.Text = Val(Form3101.Text20.Text) - 1
        Form3101.Text12.Text = Val(Form3101.Text12.Text) - Val(dtable2.Rows(intRow1).Item("Amt"))
        Form3101.TextPrd.Text = dtable2.Rows(intRow1).Item("Description")

        Form3101.Text13.Text = dtable2.Rows(intRow1).Item(pms.batchName)

        strItem = dtable2.Rows(intRow1).Item("Pno1")
        ' The product's pno1 goes back into TextPrd.AccessibleDescription, where BreakageGridAdd
        ' reads it.
        Form3101.TextPrd.AccessibleDescription = strItem
        Form3101.Text23.Text = dtable2.Rows(intRow1).Item("Qty")
        Form3101.Text19.Text = dtable2.Rows(intRow1).Item("Free")

        Form3101.Combo2.Text = dtable2.Rows(intRow1).Item(pms.batchName)
        Form3101.Combo2.Text = dtable2.Rows(intRow1).Item("Godown")
        Form3101.Text8.Text = dtable2.Rows(intRow1).Item("Rate")
        Form3101.Text9.Text = dtable2.Rows(intRow1).Item("Amt")
        Form3101.Text21.Text = dtable2.Rows(intRow1).Item("Exp. Date")
        Form3101.Text1.Text = dtable2.Rows(intRow1).Item("Batch Print")
        Form3101.Text43.Text = dtable2.Rows(intRow1).Item("Mrp")
        Form3101.Text51.Text = dtable2.Rows(intRow1).Item("Case Qty")

        Form3101.txtProdPos.Text = dtable2.Rows(intRow1).Item("Ppos")
        ' The product position, the pno1 and the batch in Text13 are passed to
        ' dmAddUpMultiUnitList so it can load the matching multi-unit rows from dtMUnitBreakage.
        Dim intPpos As Integer = Val(Form3101.txtProdPos.Text)
        Dim clMultiUnit As New pmsClsMultiUnit_UC
        If pms.sectorId = 5 Then
            Call clMultiUnit.dmAddUpMultiUnitList(Form3101.PmsUCMultiUnit1, Form3101.Text23, Form3101.dtMUnitBreakage, Val(strItem), intPpos, Form3101.Text13.Text.Trim, Form3101.lblUnitNo.Text, Form3101.txtStripBoxLocation, 0, Form3101.lblbreakage.Text, False, Form3101.Text19.Name, Form3101.Text43.Name, Form3101.Text23.Name, Nothing)

        Else
            Call clMultiUnit.dmAddUpMultiUnitList(Form3101.PmsUCMultiUnit1, Form3101.Text23, Form3101.dtMUnitBreakage, Val(strItem), intPpos, Form3101.Text13.Text.Trim, Form3101.lblUnitNo.Text, Form3101.txtStripBoxLocation, 0, Form3101.lblbreakage.Text, False, Form3101.Text19.Name, Form3101.Text43.Name, Form3101.Text23.Name, Nothing)
        End If
        ' After the row is removed, DataSource is cleared and assigned again so the grid rebinds
        ' to the changed table. Widths and alignment are then set again for the rebound columns.
        dtable2.Rows.RemoveAt(intRow1)
        Form3101.grdItemList.DataSource = Nothing
        Form3101.grdItemList.DataSource = dtable2
        Form3101.grdItemList.Columns.Item(0).Width = Form3101.TextPrd.Width + 2
        Form3101.grdItemList.Columns.Item(1).Width = Form3101.Text51.Width + 2
        Form3101.grdItemList.Columns.Item(2).Width = Form3101.Text13.Width + 2
        Form3101.grdItemList.Columns.Item(3).Width = Form3101.Text21.Width + 2
        Form3101.grdItemList.Columns.Item(4).Width = Form3101.Text43.Width + 2
        Form3101.grdItemList.Columns.Item(5).Width = Form3101.Text19.Width + 2
        Form3101.grdItemList.Columns.Item(6).Width = Form3101.Text8.Width + 2
        Form3101.grdItemList.Columns.Item(7).Width = Form3101.Text9.Width + 2
        Form3101.grdItemList.Columns.Item(8).Width = Form3101.Combo2.Width + 2
        Form3101.grdItemList.Columns.Item(9).Width = Form3101.Text1.Width + 2
        Form3101.grdItemList.Columns.Item(0).Frozen = True
        Form3101.grdItemList.Columns.Item(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Form3101.grdItemList.Columns.Item(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Form3101.grdItemList.Columns.Item(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Form3101.grdItemList.Columns.Item(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Form3101.grdItemList.Columns.Item(8).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        ' Focus goes to Text23, the quantity box, ready for the line to be re-entered.
        Form3101.Text23.Focus()

        strItem = Nothing
        intRow1 = Nothing

    End Sub
End Class
