' Exports stock-adjustment documents (breakage/expiry, hold, shortage, surplus, release, replace
' out) dated within a range from the database behind con1 into the target file P_Tdb, one invoice
' at a time. For each header not yet present in P_Db, it first exports the referenced party,
' products and, for replace out, tax plans through the Sk_CheckExport helpers. It then copies the
' header and detail rows and applies the summed quantities to Stock. A progress window runs
' throughout. When Sk_SetProgress signals a cancel, the stock changes of invoices exported so far
' are reversed and their rows deleted from P_Db.
Option Strict Off
Option Explicit On

Imports ADODB
Imports VB = Microsoft.VisualBasic
Imports Microsoft.Office.Interop.Access.Dao

Partial Module SK_ModExportData
	
	Function Sk_ExportOthers(ByRef P_Name As Object, ByRef p_Dt1 As Object, ByRef p_Dt2 As Object, ByRef P_Db As Database, ByRef P_Db1 As Database, ByRef Con As ADODB.Connection, ByRef con1 As ADODB.Connection, ByRef P_Tdb As Object, ByRef P_StockFld As Object, ByRef P_Cancel As Boolean) As Object
        On Error GoTo ErrHand
        Dim I As Integer

        Dim J As Integer
        Dim intI As Integer
        Dim IntAnsP As Integer
        Dim ctr As Integer
        Dim tran As Integer
        Dim P_Invno As String
        Dim p_Invnos As String
        Dim p_Cnt As Integer
        Dim p_pcode As Integer
        Dim P_TaxPlan As String
        Dim p_Batchno As String
        Dim P_Qty As Double
        Dim Rs As New ADODB.Recordset
        Dim Rs1 As New ADODB.Recordset
        Dim P_Tb As String
        Dim P_Tb1 As String
        Dim P_Fld As String
        Dim P_Fld1 As String
        Dim P_Msg As String
        Dim p_Total As Integer
        Dim p_Start As Integer
        Dim aa As Integer
        Dim xx As String
        Dim p_sql3 As String
        Dim p_sql4 As String

        ' P_Name selects a header table and its detail table, and that pair is used by every
        ' statement built below.
        If P_Name = "BREAKAGE/EXPIRY" Then
            P_Tb = "Breakage" : P_Tb1 = "Breakagedetail"
        End If
        If P_Name = "HOLD" Then
            P_Tb = "Hold" : P_Tb1 = "Holddetail"
        End If
        If P_Name = "SHORTAGE" Then
            P_Tb = "Shortage" : P_Tb1 = "Shortagedetail"
        End If
        If P_Name = "SURPLUS" Then
            P_Tb = "Surplus" : P_Tb1 = "Surplusdetail"
        End If
        If P_Name = "RELEASE" Then
            P_Tb = "Release" : P_Tb1 = "Releasedetail"
        End If
        If P_Name = "REPLACE OUT" Then
            P_Tb = "Replaceout" : P_Tb1 = "Replaceoutdetail"
        End If
        ' The column lists returned here become the Select lists of the two INSERT ... In P_Tdb
        ' statements, so headers and details are copied with exactly these columns.
        P_Fld = Sk_TablesSameField(P_Tb, P_Tb, Con, con1, "")
        P_Fld1 = Sk_TablesSameField(P_Tb1, P_Tb1, Con, con1, "")
        ' The # delimiters make the dates Jet date literals, and Between includes both bounds.
        Dim p_sql2 As String = "Select * From " & P_Tb & " Where Invdate Between #" & p_Dt1 & "# And #" & p_Dt2 & "#"
        Rs1.Open(p_sql2, con1, CursorTypeEnum.adOpenStatic)
        ctr = Rs1.RecordCount()

        If ctr > 0 Then
            ' The progress total reserves two steps beyond the number of headers found.
            p_Total = ctr + 2
            p_Start = 1
            P_Msg = "Date Wise Export From " & Format(pms.cdt1, "dd/MM/yy") & " To " & Format(pms.cdt2, "dd/MM/yy")

            Call Sk_ShowProgressWnd(p_Total, p_Start, "Please Wait !!! Exporting Data - " & P_Name.ToString().ToUpper & "", P_Msg, Nothing, True, 1, 6, "&H8000000F")

            Do While Not Rs1.EOF
                P_Invno = Rs1.Fields("Invno").Value
                ' The self-assignment changes no data but sets RecordsAffected, so it works as an
                ' existence test: a nonzero count means the invoice is already in P_Db and it is
                ' skipped.
                P_Db.Execute("Update " & P_Tb & " Set Invno = Invno Where Val(Invno) = '" & Replace(P_Invno.Trim, "'", "''") & "'")
                IntAnsP = P_Db.RecordsAffected
                If IntAnsP = 0 Then
                    p_Cnt = Rs1.Fields("Pcode").Value
                    If Val(p_Cnt) > 0 Then
                        ' The party is exported before the document so the copied header can refer
                        ' to it, and a Pcode of 0 is skipped.
                        Call Sk_CheckExportParty(p_Cnt, P_Db, P_Db1, Con, con1, P_Tdb)
                    End If
                    ' Detail rows of this invoice are read here only to export each product, and
                    ' each tax plan for replace out, that they reference.
                    p_sql4 = "Select " & P_Tb1 & ".* From " & P_Tb & " INNER JOIN " & P_Tb1 & " On " & P_Tb & ".Invno = " & P_Tb1 & ".Invno Where Val(" & P_Tb & ".Invno) = '" & Replace(P_Invno.Trim, "'", "''") & "'"
                    Rs.Open(p_sql4, con1, CursorTypeEnum.adOpenStatic)
                    intI = Rs.RecordCount()
                    If intI > 0 Then
                        Do While Not Rs.EOF()
                            p_pcode = Rs.Fields("Pno1").Value
                            If Val(p_pcode) > 0 Then
                                Call Sk_CheckExportProduct(p_pcode, P_Db, P_Db1, Con, con1, P_Tdb)
                            End If
                            If P_Name = "REPLACE OUT" Then
                                P_TaxPlan = Rs.Fields("Taxper").Value
                                If P_TaxPlan.Trim <> "" Then
                                    Call Sk_CheckExportTaxPlan(P_TaxPlan, P_Db, P_Db1, Con, con1, P_Tdb)
                                End If
                            End If
                            Rs.MoveNext()
                        Loop
                    End If
                    ' Rs is reused for the grouping query below, so it must be closed before it is
                    ' reopened.
                    If Rs IsNot Nothing Then Rs.Close()

                    ' Rows are copied from P_Db1's own tables into the file P_Tdb, and the
                    ' existence test above keeps an invoice from being inserted twice.
                    P_Db1.Execute("INSERT Into " & P_Tb & " In '" & P_Tdb & "' Select " & P_Fld & " From " & P_Tb & " Where Val(Invno) = '" & Replace(LTrim(RTrim(P_Invno)), "'", "''") & "'")
                    P_Db1.Execute("INSERT Into " & P_Tb1 & " In '" & P_Tdb & "' Select " & P_Fld1 & " From " & P_Tb1 & " Where Val(Invno) = '" & Replace(LTrim(RTrim(P_Invno)), "'", "''") & "'")
                    ' Invoice numbers are kept as a comma list of their numeric values for the In
                    ' (...) clauses of the cancel path, e.g. "0012" then "15" gives "12,15".
                    If p_Invnos = "" Then
                        p_Invnos = Val(P_Invno)
                    Else
                        p_Invnos = p_Invnos & "," & Val(P_Invno)
                    End If
                    ' This yields one row per product and batch with paid and free quantity
                    ' summed, so each Stock row is updated once per invoice.
                    p_sql3 = "Select " & P_Tb1 & ".Pno1 As Pno1 ," & P_Tb1 & ".Batchno As Batchno,Sum(" & P_Tb1 & ".Quantity + " & P_Tb1 & ".freequantity ) As Qty " &
                        "From " & P_Tb1 & " Where Val(" & P_Tb1 & ".Invno) = '" & Replace(P_Invno.Trim, "'", "''") & "'" &
                        " Group By " & P_Tb1 & ".Pno1 ," & P_Tb1 & ".Batchno"
                    Rs.Open(p_sql3, con1, CursorTypeEnum.adOpenStatic)
                    ctr = Rs.RecordCount()
                    If ctr > 0 Then
                        Do While Not Rs.EOF()
                            ' Null or zero values fall back to 0, an empty batch or 0 quantity so
                            ' that the Stock statements always receive a value.
                            If Not IsDBNull(Rs.Fields("Pno1").Value) Then
                                If Rs.Fields("Pno1").Value <> 0 Then
                                    J = Rs.Fields("Pno1").Value
                                Else
                                    J = 0
                                End If
                            Else
                                J = 0
                            End If
                            If Not IsDBNull(Rs.Fields("Batchno").Value) Then
                                If Rs.Fields("Batchno").Value <> "" Then
                                    p_Batchno = Rs.Fields("Batchno").Value
                                Else
                                    p_Batchno = ""
                                End If
                            Else
                                p_Batchno = ""
                            End If

                            If Not IsDBNull(Rs.Fields("Qty").Value) Then
                                If Rs.Fields("Qty").Value <> 0 Then
                                    P_Qty = Rs.Fields("Qty").Value
                                Else
                                    P_Qty = 0
                                End If
                            Else
                                P_Qty = 0
                            End If
                            ' Outgoing documents reduce stock, e.g. a HOLD row with Quantity 5 and
                            ' freequantity 1 gives Qty 6, negated to -6, so a Stock quantity of 20
                            ' becomes 14; SURPLUS and RELEASE keep the amount positive and add it.
                            If P_Name = "BREAKAGE/EXPIRY" Then P_Qty = -Val(P_Qty)
                            If P_Name = "HOLD" Then P_Qty = -Val(P_Qty)
                            If P_Name = "SHORTAGE" Then P_Qty = -Val(P_Qty)
                            If P_Name = "REPLACE OUT" Then P_Qty = -Val(P_Qty)
                            P_Db.Execute("UPDATE Stock SET Stock.Quantity = (Stock.Quantity + " & Val(P_Qty) & " ) Where Val(Stock.Pno1) = '" & J & "' And Ltrim(Rtrim(Stock.Batchno)) = '" & Replace(p_Batchno.Trim, "'", "''") & "'")

                            ' If no Stock row matched the product and batch, a row is added in
                            ' P_Tdb by copying the first matching Stock row of P_Db1 with the
                            ' signed quantity in place of its own. If P_Db1 has no such row
                            ' either, nothing is inserted.
                            I = P_Db.RecordsAffected
                            If Val(I) = 0 Then
                                P_Db1.Execute("INSERT Into Stock In '" & P_Tdb & "' Select Top 1 '" & Val(P_Qty) & "' As Quantity," & P_StockFld & " From Stock Where Val(Pno1) = '" & J & "' And Ltrim(Rtrim(Batchno)) = '" & Replace(p_Batchno.Trim, "'", "''") & "'")
                            End If
                            Rs.MoveNext()
                        Loop
                    End If
                    If Rs IsNot Nothing Then Rs.Close()
                    ' tran counts only invoices actually exported, and it becomes the return
                    ' value.
                    tran = tran + 1
                End If
                Dim ab As Boolean
                xx = P_Name.ToString().ToUpper & " : " & Rs1.Fields("Invno").Value
                ab = True
                ' The current invoice is shown in the progress window, and a positive result from
                ' Sk_SetProgress is treated as a cancel request.
                aa = Sk_SetProgress(xx, p_Total, p_Start, ab)
                If Val(aa) > 0 Then
                    If Trim(p_Invnos) <> "" Then
                        ' The undo uses the sign opposite to the export step: outgoing types add
                        ' back, others subtract. It covers every detail row joined to Stock on
                        ' batch and product for the invoices collected so far, including the
                        ' current one if it was exported.
                        If P_Name = "BREAKAGE/EXPIRY" Or P_Name = "HOLD" Or P_Name = "SHORTAGE" Or P_Name = "REPLACE OUT" Then
                            P_Db.Execute("UPDATE (" & P_Tb & " INNER JOIN " & P_Tb1 & " ON " & P_Tb & ".Invno = " & P_Tb1 & ".Invno) INNER JOIN stock ON (" & P_Tb1 & ".batchno = stock.batchno) AND (" & P_Tb1 & ".pno1 = stock.pno1) SET stock.quantity = (Stock.quantity + " & P_Tb1 & ".quantity + " & P_Tb1 & ".freequantity) " & "Where " & P_Tb & ".Invno In (" & p_Invnos & ")")

                        Else
                            P_Db.Execute("UPDATE (" & P_Tb & " INNER JOIN " & P_Tb1 & " ON " & P_Tb & ".Invno = " & P_Tb1 & ".Invno) INNER JOIN stock ON (" & P_Tb1 & ".batchno = stock.batchno) AND (" & P_Tb1 & ".pno1 = stock.pno1) SET stock.quantity = (Stock.quantity - " & P_Tb1 & ".quantity - " & P_Tb1 & ".freequantity) " & "Where " & P_Tb & ".Invno In (" & p_Invnos & ")")
                        End If

                        ' The headers and details of those invoices are then removed from P_Db.
                        ' P_Cancel tells the caller, and because the function exits without
                        ' assigning the count, it returns Nothing.
                        P_Db.Execute("Delete * From " & P_Tb & " Where Invno In (" & p_Invnos & ")")
                        P_Db.Execute("Delete * From " & P_Tb1 & " Where Invno In (" & p_Invnos & ")")
                    End If
                    If Rs1 IsNot Nothing Then Rs1.Close()
                    Call Sk_HideProgressWnd()
                    P_Cancel = True
                    Exit Function
                End If
                Rs1.MoveNext()
            Loop
            Call Sk_HideProgressWnd()
        End If


        If Rs1 IsNot Nothing Then Rs1.Close()
        ' The result is the number of exported invoices, which is 0 when none fall in the range or
        ' all already existed.
        Sk_ExportOthers = tran
        aa = Nothing
        tran = Nothing
        I = Nothing
        P_Qty = Nothing
        p_Batchno = Nothing
        J = Nothing
        p_Invnos = Nothing
        P_TaxPlan = Nothing
        p_pcode = Nothing
        intI = Nothing
        p_Cnt = Nothing
        IntAnsP = Nothing
        P_Invno = Nothing
        P_Msg = Nothing
        ctr = Nothing
        P_Fld1 = Nothing
        P_Fld = Nothing
        P_Tb1 = Nothing
        P_Tb = Nothing
        Rs = Nothing
        Rs1 = Nothing
        xx = Nothing
        p_Total = Nothing
        p_Start = Nothing
        p_sql2 = Nothing
        p_sql4 = Nothing
        p_sql3 = Nothing
        Exit Function
ErrHand:
        ' The log entry takes the last 8 characters of the stack trace text and a method name from
        ' its frames.
        Dim x As Object = New StackTrace(Err.GetException, True)
        Dim lino As String = Right(x.ToString, 8)
        Dim wer As String = ""
        For Each a As System.Diagnostics.StackFrame In x.GetFrames
            wer = a.GetMethod().Name & vbCrLf
        Next
        ' Lock conflicts are logged, and after a 2-second pause Resume reruns the failing
        ' statement, repeating while the lock persists. Other errors are logged and Resume Next
        ' skips the failing statement so the export carries on.
        If Err.Description.Contains("currently locked") Or Err.Description.Contains("Could not update") Then
            My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\operation\errorlog\ModExportDataSaveErr.txt", "  LN: -" & lino & Err.Number.ToString & " -Run Time Ex:(" & Err.Description & ") Fun:" & wer & vbCrLf, True)
            System.Threading.Thread.Sleep(2000)
            Resume
        End If
        My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\operation\errorlog\ModExportDataSaveErr.txt", "  LN: -" & lino & Err.Number.ToString & " -Run Time Ex:(" & Err.Description & ") Fun:" & wer & vbCrLf, True)
        Resume Next
    End Function
	
End Module
