' Supports a credit note form (Form12). It can reset the form, build its detail grid, and delete a
' saved credit note together with its stock effects and linked records. It also has two grid and
' string helpers. CreditClear rebuilds the grid through RK_ResizeCreditDetailGrid before it blanks
' the inputs. DeleteCreditplan takes the note number from Text6 and the party id from Text42, then
' removes the note's records table by table. Every routine runs under On Error Resume Next, so a
' failing step is skipped silently and the steps after it still run.
Option Strict Off
Option Explicit On
Imports Microsoft.Office.Interop.Access.Dao
Partial Module Module16
    ''' <summary>
    ''' Returns the credit form to an empty entry state. The grid is rebuilt first, which leaves
    ''' ListGrid3 with only its header row; then the text boxes, masks, multi-unit labels and table,
    ''' and patient detail control are blanked.
    ''' </summary>
    Public Sub CreditClear(ByVal frmCrd As Form12)
        On Error Resume Next
        Call RK_ResizeCreditDetailGrid(frmCrd)
        frmCrd.Text54.Text = ""
        With frmCrd
            .Text41.Text = ""
            .Text2.Text = ""
            ' The date field defaults to the current date and time rather than being left empty.
            .Text1.Text = Now
            .txtreasonofreturn.Text = ""
            .Check2.Checked = False
            .Text5.Text = ""
            .Text26.Text = ""
            .Text18.Text = ""
            .Text14.Text = ""
            .Text16.Text = ""
            .Text37.Text = ""
            .txtProdPos.Text = ""
            ' The mask is removed before the text is blanked and restored afterwards, so the empty
            ' value is accepted and the date input format is back in place for the next entry.
            .Text49.Mask = ""
            .Text49.Text = ""
            .Text49.Mask = "##/##/####"
            .Text25.Text = ""
            .txtPrdDisc.Text = ""
            .Text19.Text = ""
            .Text17.Text = ""
            .Text38.Text = ""
            .Text48.Text = ""
            .Text22.Text = ""
            .Text7.Text = ""
            .LabelAdj.Text = ""
            .txtRpl.Text = ""
            .Text44.Text = ""
            .Text3.Text = ""
            .Text26.Text = ""
            .Text4.Text = ""
            .Text50.Text = ""
            .Text52.Text = ""
            .Text43.Text = ""
            .Text4.Text = ""
            .Text9.Text = ""
            .Text10.Text = ""
            .Text11.Text = ""
            .Text12.Mask = ""
            .Text12.Text = ""
            ' The mask depends on pms.UseDateInDMY: a full day/month/year pattern when it is true,
            ' a month/year pattern otherwise.
            .Text12.Mask = If(pms.UseDateInDMY, "##/##/####", "##/####")
            .Text40.Text = ""
            .MaskEdBox1.Mask = ""
            .MaskEdBox1.Text = ""
            .MaskEdBox1.Mask = "##/##/####"
            .Text40.Text = ""
            .Text13.Text = ""
            .Text8.Text = ""
            .Text23.Text = ""
            .Text20.Text = ""
            .Text21.Text = ""
            .Text39.Text = ""
            .txtRpl.Text = ""
            .Text24.Text = ""
            .Text54.Text = ""
            .txtRpl.Text = ""
            .Text44.Text = ""
            .Text3.Text = ""
            .Text26.Text = ""
            .Text4.Text = ""
            .Text50.Text = ""
            .Text52.Text = ""
            .Text43.Text = ""
            .Text4.Text = ""
            .Text9.Text = ""
            .Text10.Text = ""
            .Text11.Text = ""
            .Text12.Mask = ""
            .Text12.Text = ""
            .Text12.Mask = If(pms.UseDateInDMY, "##/##/####", "##/####")
            .Text40.Text = ""
            .MaskEdBox1.Mask = ""
            .MaskEdBox1.Text = ""
            .MaskEdBox1.Mask = "##/##/####"
            .Text40.Text = ""
            .Text13.Text = ""
            .Text8.Text = ""
            .Text23.Text = ""
            .Text14.Text = ""
            .Text20.Text = ""
            .Text21.Text = ""
            .Text39.Text = ""
            .txtRpl.Text = ""
            .Text24.Text = ""
            .Text54.Text = ""
            .txtSalesPer.Text = ""
            .Text57.Text = ""
            .txtSalesPerBill.Text = ""
            .Text58.Text = ""
            .frameAddedQty.Visible = False
            .lblInvNo.Text = ""
            .lblQtyInfo.Text = ""
            .frmMultiUnit.lblPno1.Text = ""
            .frmMultiUnit.lblBatchNo.Text = ""
            .frmMultiUnit.lblPrimaryUnit.Text = ""
            ' Clearing the multi-unit table here means a later save or delete of this form starts
            ' with no unit rows carried over from the previous note.
            .dtMUnitcdt.Rows.Clear()
            .PmsUCPatientDetail1.txtPatientDetail.Clear()
            With .PmsUCPatientDetail1
                .txtHospitalName.Clear()
                .txtRefBy.Clear()
                .txtRefBy.AccessibleDescription = ""
                .txtWard.Clear()
                .txtPatientName.Clear()
            End With
            ' Text6.Tag is reset along with the visible fields, so nothing stored against the last
            ' loaded note survives the clear.
            .Text6.Tag = ""
        End With
    End Sub
    ''' <summary>
    ''' Lays out ListGrid3 as a 34-column grid with one fixed header row. It sets widths, captions
    ''' and header alignment, then trims the grid to the header alone. A width of 1 or 0 effectively
    ''' hides a column. Column 25 gets no width, caption or alignment here.
    ''' </summary>
    Public Sub RK_ResizeCreditDetailGrid(ByVal frmCrd As Form12)
        On Error Resume Next
        Dim i As Integer, Matr As String = String.Empty
        frmCrd.ListGrid3.Clear()
        frmCrd.ListGrid3.Rows = 2
        frmCrd.ListGrid3.Cols = 34

        frmCrd.ListGrid3.FixedRows = 1
        frmCrd.ListGrid3.FixedCols = 0
        frmCrd.ListGrid3.ColWidth(0) = 1505
        frmCrd.ListGrid3.ColWidth(1) = 2859
        frmCrd.ListGrid3.ColWidth(2) = 1167
        frmCrd.ListGrid3.ColWidth(3) = 1144
        frmCrd.ListGrid3.ColWidth(4) = 823
        frmCrd.ListGrid3.ColWidth(5) = 846
        frmCrd.ListGrid3.ColWidth(6) = 753
        frmCrd.ListGrid3.ColWidth(7) = 951
        frmCrd.ListGrid3.ColWidth(8) = 992
        frmCrd.ListGrid3.ColWidth(9) = 665
        frmCrd.ListGrid3.ColWidth(10) = 741
        ' The Amt column is narrower when Val(Text7) exceeds 3. For example, "5" gives 875, while
        ' an empty box gives Val 0 and so 1208.
        If Val(frmCrd.Text7.Text) > 3 Then
            frmCrd.ListGrid3.ColWidth(11) = 875
        Else
            frmCrd.ListGrid3.ColWidth(11) = 1208
        End If
        frmCrd.ListGrid3.ColWidth(12) = 1167
        frmCrd.ListGrid3.ColWidth(13) = 934
        frmCrd.ListGrid3.ColWidth(14) = 1050
        frmCrd.ListGrid3.ColWidth(15) = 1278
        frmCrd.ListGrid3.ColWidth(16) = 1517
        frmCrd.ListGrid3.ColWidth(17) = 998
        frmCrd.ListGrid3.ColWidth(18) = 1
        frmCrd.ListGrid3.ColWidth(19) = 1558
        frmCrd.ListGrid3.ColWidth(20) = 1558
        frmCrd.ListGrid3.ColWidth(21) = 1558
        frmCrd.ListGrid3.ColWidth(22) = 1558
        ' The first row of the parameter table decides the Sales Person column. A salespersonshow
        ' value of 2 shows it at 1750; anything else, including a failed read, leaves it at width
        ' 1. Column 24 stays at width 1 in both cases.
        Matr = "select salespersonshow from parameter"
        Dim rs As Recordset
        rs = pms.Db.OpenRecordset(Matr)
        If rs.Fields(CStr("salespersonshow")).Value = 2 Then
            frmCrd.ListGrid3.ColWidth(23) = 1750
            frmCrd.ListGrid3.ColWidth(24) = 1
        Else
            frmCrd.ListGrid3.ColWidth(23) = 1
            frmCrd.ListGrid3.ColWidth(24) = 1
        End If
        frmCrd.ListGrid3.ColWidth(26) = 1750
        frmCrd.ListGrid3.ColWidth(27) = 2334
        frmCrd.ListGrid3.ColWidth(28) = 1750
        frmCrd.ListGrid3.ColWidth(29) = 350
        frmCrd.ListGrid3.ColWidth(30) = 350
        frmCrd.ListGrid3.ColWidth(31) = 934

        frmCrd.ListGrid3.TextMatrix(0, 0) = "Status"
        frmCrd.ListGrid3.TextMatrix(0, 1) = "Description"
        frmCrd.ListGrid3.TextMatrix(0, 2) = "Batch No"
        frmCrd.ListGrid3.TextMatrix(0, 3) = "ExpDate"
        frmCrd.ListGrid3.TextMatrix(0, 4) = "Mrp"
        frmCrd.ListGrid3.TextMatrix(0, 5) = "Qty"
        frmCrd.ListGrid3.TextMatrix(0, 6) = "Free"
        frmCrd.ListGrid3.TextMatrix(0, 7) = "Scheme"
        frmCrd.ListGrid3.TextMatrix(0, 8) = "Cur.Rate"
        frmCrd.ListGrid3.TextMatrix(0, 9) = "Dis%"
        frmCrd.ListGrid3.TextMatrix(0, 10) = "Rpl"
        frmCrd.ListGrid3.TextMatrix(0, 11) = "Amt"
        frmCrd.ListGrid3.TextMatrix(0, 12) = "Inv.Rate"
        frmCrd.ListGrid3.TextMatrix(0, 13) = "Case Qty"
        frmCrd.ListGrid3.TextMatrix(0, 14) = "Dis.Amt"
        frmCrd.ListGrid3.TextMatrix(0, 15) = "TaxPlan"
        frmCrd.ListGrid3.TextMatrix(0, 16) = "TaxAmount"
        frmCrd.ListGrid3.TextMatrix(0, 17) = "BatchToPrint"
        frmCrd.ListGrid3.TextMatrix(0, 18) = "Godown"
        frmCrd.ListGrid3.TextMatrix(0, 19) = "Pno1"
        frmCrd.ListGrid3.TextMatrix(0, 20) = "Org.Mrp"
        frmCrd.ListGrid3.TextMatrix(0, 21) = "Rec.InvNo"
        frmCrd.ListGrid3.TextMatrix(0, 22) = "Rec.Inv.Date"
        frmCrd.ListGrid3.TextMatrix(0, 23) = "Sales Person"
        frmCrd.ListGrid3.TextMatrix(0, 26) = "Prd. Info"
        frmCrd.ListGrid3.TextMatrix(0, 27) = "Hsn/Sac"
        frmCrd.ListGrid3.TextMatrix(0, 28) = "Prd.Type"
        frmCrd.ListGrid3.TextMatrix(0, 29) = "Prd.Pos"
        frmCrd.ListGrid3.TextMatrix(0, 30) = "P.Status"
        frmCrd.ListGrid3.TextMatrix(0, 31) = "OrgRate"
        frmCrd.ListGrid3.TextMatrix(0, 32) = "instrate"
        frmCrd.ListGrid3.TextMatrix(0, 33) = "traderate"

        ' Columns 32 and 33 carry rate values with zero width, so they hold data without being
        ' shown.
        frmCrd.ListGrid3.ColWidth(32) = 0
        frmCrd.ListGrid3.ColWidth(33) = 0
        ' Header alignment uses the flex grid constants 1 (left, centred vertically) and 7 (right,
        ' centred vertically). Only the rate-like headers 12, 13, 15 and 31 are right-aligned.
        frmCrd.ListGrid3.ColAlignmentFixed(0) = 1
        frmCrd.ListGrid3.ColAlignmentFixed(1) = 1
        frmCrd.ListGrid3.ColAlignmentFixed(2) = 1
        frmCrd.ListGrid3.ColAlignmentFixed(3) = 1
        frmCrd.ListGrid3.ColAlignmentFixed(4) = 1
        frmCrd.ListGrid3.ColAlignmentFixed(5) = 1
        frmCrd.ListGrid3.ColAlignmentFixed(6) = 1
        frmCrd.ListGrid3.ColAlignmentFixed(7) = 1
        frmCrd.ListGrid3.ColAlignmentFixed(8) = 1
        frmCrd.ListGrid3.ColAlignmentFixed(9) = 1
        frmCrd.ListGrid3.ColAlignmentFixed(10) = 1
        frmCrd.ListGrid3.ColAlignmentFixed(11) = 1
        frmCrd.ListGrid3.ColAlignmentFixed(12) = 7
        frmCrd.ListGrid3.ColAlignmentFixed(13) = 7
        frmCrd.ListGrid3.ColAlignmentFixed(14) = 1
        frmCrd.ListGrid3.ColAlignmentFixed(15) = 7
        frmCrd.ListGrid3.ColAlignmentFixed(16) = 1
        frmCrd.ListGrid3.ColAlignmentFixed(17) = 1
        frmCrd.ListGrid3.ColAlignmentFixed(18) = 1
        frmCrd.ListGrid3.ColAlignmentFixed(19) = 1
        frmCrd.ListGrid3.ColAlignmentFixed(20) = 1
        frmCrd.ListGrid3.ColAlignmentFixed(21) = 1
        frmCrd.ListGrid3.ColAlignmentFixed(22) = 1
        frmCrd.ListGrid3.ColAlignmentFixed(23) = 1
        frmCrd.ListGrid3.ColAlignmentFixed(26) = 1
        frmCrd.ListGrid3.ColAlignmentFixed(27) = 1
        frmCrd.ListGrid3.ColAlignmentFixed(28) = 1
        frmCrd.ListGrid3.ColAlignmentFixed(29) = 1
        frmCrd.ListGrid3.ColAlignmentFixed(30) = 1
        frmCrd.ListGrid3.ColAlignmentFixed(31) = 7

        frmCrd.ListGrid3.FixedRows = 1
        ' Rows was set to 2 above, so this leaves only the fixed header row. A cleared grid
        ' therefore starts with no data rows.
        frmCrd.ListGrid3.Rows = frmCrd.ListGrid3.Rows - 1

        ' CellBackColor acts on the current cell, so each header cell is made current in turn and
        ' painted with the fixed-area colour.
        For i = 0 To frmCrd.ListGrid3.Cols - 1
            frmCrd.ListGrid3.Row = 0
            frmCrd.ListGrid3.Col = i
            frmCrd.ListGrid3.CellBackColor = frmCrd.ListGrid3.BackColorFixed
        Next i
        Call asResizeForm(frmCrd, True, 0, 0)

        rs = Nothing
        i = 0
        Matr = Nothing
    End Sub

    ''' <summary>
    ''' Deletes the credit note whose number is in Text6. It also reverses the stock for free-status
    ''' detail rows and removes the note's bill adjustments, tax details, journal and multi-unit
    ''' rows. If Text42 is not numeric, CInt fails, the error is skipped and the party id stays 0.
    ''' userLogProduct is replaced with a new list holding one "D" entry per detail row.
    ''' </summary>
    Public Sub DeleteCreditplan(ByVal frmCrd As Form12, Optional ByRef userLogProduct As List(Of PmsUtl.UserLogModel) = Nothing)
        On Error Resume Next
        ' An earlier error file at the startup path is removed. If the file does not exist, the
        ' error is ignored.
        My.Computer.FileSystem.DeleteFile(Application.StartupPath & "\DeleteCreditplanErr.txt")
        Dim PNO1 As Integer
        Dim sSql As String = String.Empty
        Dim strstatus As String = String.Empty
        Dim BNO As String = String.Empty
        Dim strtempr As String = String.Empty
        Dim sSql2 As String = String.Empty
        Dim sqlmk As String = String.Empty
        Dim SLQ As String = String.Empty
        Dim lngPartyId As Integer
        Dim strCrno As String = String.Empty
        strCrno = ""
        Dim lngCreditAmt As Double
        Dim strStat As String = String.Empty
        lngCreditAmt = 0
        ' Val of the amount box feeds the journal call below; an empty box gives 0.
        lngCreditAmt = Val(frmCrd.Text16.Text.Trim)
        Dim blnMakeJournal As Boolean
        If frmCrd.chkMakeJrnl.Checked = True Then
            blnMakeJournal = True
        Else
            blnMakeJournal = False
        End If
        Dim strNarration As String = String.Empty
        strStat = "DELETE"
        lngPartyId = CInt(frmCrd.Text42.Text.Trim)

        Dim rsDelInv As Recordset, rsp As Recordset, rspur As Recordset

        SLQ = frmCrd.Text6.Text.Trim
        strCrno = SLQ

        ' The recycle copy is made before the header and detail rows are deleted, while they still
        ' exist in the credit and creditdetail tables.
        SK_ModDeleRec.SK_SendToRecycle(strCrno, "creditno", 0, "CREDIT", "CREDIT", "creditdetail", "Creditno", "Pno1", "batchno", "quantity,quantityfree,qtyrepl", "0,1", "", "", "", "", "", "", "DEL")

        ' Single quotes in the number are doubled for the SQL literal, so O'1 becomes 'O''1'.
        sSql2 = "DELETE * from credit " & "Where creditno = '" & frmCrd.Text6.Text.Trim.Replace("'", "''") & "'"
        pms.Db.Execute(sSql2)

        ' Text6 is blanked and then set back to the same value, with a copy kept in Text78. Its
        ' net value is unchanged, so SLQ below is the same note number used for the header delete.
        strtempr = frmCrd.Text6.Text
        frmCrd.Text6.Text = ""
        frmCrd.Text78.Text = strtempr
        frmCrd.Text6.Text = strtempr
        frmCrd.Text6.Focus()

        SLQ = frmCrd.Text6.Text.Trim
        strCrno = SLQ
        sSql = "select creditdetail.* from  creditdetail" & " where creditno =" & "'" & SLQ.Trim.Replace("'", "''") & "'"
        rsDelInv = pms.Db.OpenRecordset(sSql)
        userLogProduct = New List(Of PmsUtl.UserLogModel)
        If rsDelInv.RecordCount > 0 Then
            rsDelInv.MoveFirst()
            Do While Not rsDelInv.EOF
                ' Each detail row is logged before its status is checked, so rows of every status
                ' appear in userLogProduct.
                userLogProduct.Add(New PmsUtl.UserLogModel(rsDelInv.Fields("pno1").Value, rsDelInv.Fields("batchno").Value, rsDelInv.Fields("rate1").Value, rsDelInv.Fields("discount").Value, "D", rsDelInv.Fields("ProductPos").Value))

                If IsDBNull(rsDelInv.Fields("status").Value) = False Then
                    strstatus = rsDelInv.Fields("status").Value
                Else
                    strstatus = ""
                End If
                ' Only rows with status "F" change stock. Other rows, and rows with a null status
                ' (read as ""), are just deleted.
                If strstatus = "F" Then
                    PNO1 = rsDelInv.Fields("pno1").Value
                    If IsDBNull(rsDelInv.Fields("batchno").Value) = False Then
                        BNO = rsDelInv.Fields("batchno").Value
                    Else
                        BNO = ""
                    End If
                    ' The stock row is matched on product number and batch, with a null batch
                    ' treated as an empty string.
                    sqlmk = "select stock.* from " & " stock" & " where pno1 =" & PNO1.ToString.Trim & " and" & " batchno =" & "'" & BNO.Trim.Replace("'", "''") & "'"
                    rsp = pms.Db.OpenRecordset(sqlmk)
                    If rsp.RecordCount > 0 Then
                        rsp.Edit()
                        ' The row's quantity, free quantity and replacement quantity are all
                        ' subtracted. For example, stock 50 with qty 10, free 2 and repl 1 becomes
                        ' 37.
                        rsp.Fields("quantity").Value = Val(rsp.Fields("quantity").Value.ToString) - Val(rsDelInv.Fields("quantity").Value.ToString + Val(rsDelInv.Fields("quantityfree").Value.ToString) + Val(rsDelInv.Fields("qtyrepl").Value.ToString))
                        rsp.Update()
                    End If

                    ' Godown stock is adjusted by the same total, but only when the detail row
                    ' names a godown.
                    If Trim(rsDelInv.Fields("godownname").Value.ToString) <> "" Then
                        Call PmsUtl.asUpdateGodownStockFromInvoice(rsDelInv.Fields("godownname").Value.ToString.Trim, rsDelInv.Fields("pno1").Value, BNO.Trim, (Val(rsDelInv.Fields("quantity").Value.ToString) + Val(rsDelInv.Fields("quantityfree").Value.ToString) + Val(rsDelInv.Fields("qtyrepl").Value.ToString)), 2, 0, "")
                    End If
                End If
                ' In DAO, the current record is invalid after Delete, so MoveNext is needed to
                ' reach the next row and eventually EOF.
                rsDelInv.Delete()
                rsDelInv.MoveNext()
            Loop
        End If
        If Not rsDelInv Is Nothing Then
            rsDelInv.Close()
        End If

        ' The result of removing the note's bill adjustments is shown in LabelAdj.
        frmCrd.LabelAdj.Text = sk_modAdjustBill.Sk_DeleteBillAdjDetail(SLQ, sk_modAdjustBill.ADJ_TYPE.ADJ_CDT)

        Call asDeleteVatTaxDetails(6, Trim(SLQ))

        strNarration = "Refund from Credit Note No: " & strCrno
        ' The journal routine receives status "DELETE", a refund narration built from the note
        ' number, and the make-journal choice read from chkMakeJrnl.
        Call DMCreateJournalFromCredit(1, lngPartyId, strCrno, lngCreditAmt, frmCrd.Text1.Text, strStat, strNarration, 51, "CREDIT", blnMakeJournal)
        Dim objmulti As New pmsClsMultiUnit_UC
        ' Multi-unit rows are removed using the form's unit table and the note number still held
        ' in Text6.
        Call objmulti.dmDeleteMultiUnit(frmCrd.dtMUnitcdt, frmCrd.Text6.Text, 3101, 2, False)

        PNO1 = 0
        sSql = Nothing
        strstatus = Nothing
        BNO = Nothing
        strtempr = Nothing
        sSql2 = Nothing
        sqlmk = Nothing
        SLQ = Nothing
        lngPartyId = 0
        strCrno = Nothing
        lngCreditAmt = 0
        strStat = Nothing
        blnMakeJournal = False
        rsDelInv = Nothing
        rsp = Nothing
        rspur = Nothing
        strNarration = Nothing
        lngCreditAmt = 0
        strStat = Nothing
    End Sub


    ''' <summary>
    ''' Sorts the grid's data rows by a date column. It appends a zero-width helper column and fills
    ''' it with each row's date as an OLE Automation number, for example 1 Jan 2008 becomes 39448.
    ''' It then sorts numerically on that column, drops it, and reselects the date column.
    ''' </summary>
    Public Sub K_CustomDateSort14_08_08(ByVal target As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, Optional ByVal BaseK As Object = 0, Optional ByVal ASCDESC As Object = 0)
        On Error Resume Next
        Dim i As Integer
        Dim b As Integer
        Dim Aa As Integer
        Dim strb As String = String.Empty
        strb = BaseK
        Aa = target.Row
        b = target.FixedRows
        i = target.Rows - 1
        target.Cols = target.Cols + 1
        Dim w As Integer
        Dim ct As Integer
        ct = target.Cols - 1
        target.ColWidth(ct) = 0
        Dim D As Double

        For w = b To i
            ' If a cell does not parse as a date, the error is skipped and D keeps the previous
            ' row's value, or 0 on the first row. That value is what the row is sorted by.
            D = DateValue(target.TextMatrix(w, strb)).ToOADate
            target.TextMatrix(w, ct) = CStr(D)
        Next
        target.Col = ct
        ' ASCDESC 0, the default, selects flex sort 4, numeric descending, so the newest dates
        ' come first. Any other value selects 3, numeric ascending.
        If ASCDESC = 0 Then
            target.Sort = 4
        Else
            target.Sort = 3
        End If
        ' Removing the last column discards the helper values once the rows have been reordered.
        target.Cols = target.Cols - 1
        target.Col = strb
        i = Nothing
        b = Nothing
        Aa = Nothing
        strb = Nothing
        w = Nothing
        ct = Nothing
        D = Nothing
    End Sub

    ''' <summary>
    ''' Returns the text before the first occurrence of the delimiter, which defaults to "-". For
    ''' example, "CR-0012" gives "CR", and a delimiter in the first position gives "". When the
    ''' delimiter is absent, the loop ends without assigning, so the result is Nothing. Mid takes
    ''' one character at a time, so a delimiter longer than one character never matches.
    ''' </summary>
    Public Function K_Find_Prefix(ByVal K_Str As Object, Optional ByVal K_Deli_Chr As Object = "-") As String
        On Error Resume Next
        Dim I As Integer
        For I = 1 To K_Str.ToString.Length
            If Mid(K_Str, I, 1) = K_Deli_Chr Then
                K_Find_Prefix = Mid(K_Str, 1, I - 1)
                Exit For
            End If
        Next
        I = Nothing
    End Function
End Module
