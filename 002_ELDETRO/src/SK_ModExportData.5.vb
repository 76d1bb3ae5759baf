' Copies credit or debit notes dated between two dates from the tables reached through con1 into
' the export database named by P_Tdb, skipping any note number that already matches a row in P_Db.
' For each new note, the referenced party, products and tax plans go through their own export
' checks first. Then the header, the detail rows and, optionally, the matching Adjustvalue rows
' are inserted, and stock in P_Db is adjusted batch by batch. Each exported number is kept in a
' quoted list so that, if the progress window reports a cancel, the stock changes are reversed and
' those rows are deleted from P_Db. The function returns the count of exported notes and reports
' cancellation through P_Cancel.
Imports PMSWNET.SK_ModGlobalForDAO
Imports System.Math
Imports System.Security.Cryptography
Imports Newtonsoft.Json
Partial Module SK_ModExportData
    ''' <summary>
    ''' P_Name selects the table pair, and only "CREDIT" and "DEBIT" set the table names. A debit
    ''' uses the same Creditno and Creditdate columns as a credit. P_AdjFld and P_StockFld are
    ''' column lists placed directly into the Adjustvalue and Stock insert statements.
    ''' </summary>
    Public Function Sk_ExportCreditDebit(ByRef P_Name As Object, ByRef p_Dt1 As Object, ByRef p_Dt2 As Object, ByRef P_Db As Microsoft.Office.Interop.Access.Dao.Database, ByRef P_Db1 As Microsoft.Office.Interop.Access.Dao.Database, ByRef Con As ADODB.Connection, ByRef con1 As ADODB.Connection, ByRef P_Tdb As Object, ByRef P_Adj As Boolean, ByRef P_AdjFld As Object, ByRef P_StockFld As Object, ByRef P_Cancel As Boolean) As Object
        On Error GoTo Err_Handler
        Dim Flag As Integer
        Dim I As Integer
        Dim Sts As String
        Dim Qty As Double
        Dim MBatchno As String
        Dim Mpartyno As Integer
        Dim Mcrno As String
        Dim srno As Integer
        Dim RecCnt As Integer
        Dim Bool As Integer
        Dim mAllCreditno As String
        Dim Mpno1 As Integer
        Dim MTaxtype As String
        Dim Dummy As Integer
        Dim Str As String
        Dim uline As String
        Dim Crfld As String
        Dim DbFld As String
        Dim mmsg As String
        Dim mFlsStKey As String
        Dim mFlsTable As String
        Dim Rs1 As New ADODB.Recordset
        Dim Rs As New ADODB.Recordset
        Dim mFlsSdetailkey As String
        ' Both branches give the same Adjustvalue type filter, so adjustment rows for either kind
        ' are matched on Val(Type) being 0.
        If P_Name = "CREDIT" Then
            mFlsTable = "Credit"
            mFlsSdetailkey = "Creditdetail"
            mFlsStKey = "'0','0'"
        End If
        If P_Name = "DEBIT" Then
            mFlsTable = "Debit"
            mFlsSdetailkey = "Debitdetail"
            mFlsStKey = "'0','0'"
        End If
        ' The field lists returned here become the Select column lists when header and detail rows
        ' are copied into the export database.
        DbFld = Sk_TablesSameField(mFlsTable, mFlsTable, Con, con1, "")
        Crfld = Sk_TablesSameField(mFlsSdetailkey, mFlsSdetailkey, Con, con1, "")
        '---- Insert New Record now
        str = "Select * From " & mFlsTable & " Where Creditdate Between #" & p_Dt1 & "# And #" & p_Dt2 & "#"
        ' A static cursor is opened so that RecordCount gives the real row count used to size the
        ' progress window. The date values sit between # delimiters as Access date literals.
        Rs1.Open(str, con1, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        I = Rs1.RecordCount
        If I > 0 Then
            ' The progress total is the record count plus two, and Dummy starts the counter at 1.
            Flag = I + 2
            Dummy = 1
            mmsg = "Date Wise Export From " & Format(cdt1, "dd/mm/yy") & " To " & Format(cdt2, "dd/mm/yy")
            Call Sk_ShowProgressWnd(Flag, Dummy, "Please Wait !!! Exporting Data - " & UCase(P_Name) & "", mmsg, Nothing, True, 1, 6, "&H8000000F")
            Do While Not Rs1.EOF
                If IsDBNull(Rs1.Fields("Creditno").Value) = True Then
                    Mcrno = ""
                Else
                    Mcrno = Rs1.Fields("Creditno").Value
                End If
                ' Single quotes are doubled so the number can sit inside the quoted SQL literals
                ' below. This doubled form is also what goes into mAllCreditno.
                Mcrno = Replace(Mcrno, "'", "''")
                ' A no-op update serves as an existence probe. RecordsAffected is zero only when
                ' no row in P_Db has this trimmed note number, and only then is the note exported.
                P_Db.Execute("Update " & mFlsTable & " Set Creditno = Creditno Where Ltrim(Rtrim(Creditno)) = '" & LTrim(RTrim(Mcrno)) & "'")
                Bool = P_Db.RecordsAffected
                If Bool = 0 Then
                    If IsDBNull(Rs1.Fields("Pcode").Value) = True Then
                        Mpartyno = 0
                    Else
                        Mpartyno = Rs1.Fields("Pcode").Value
                    End If
                    ' Party, product and tax plan checks run before the note's own rows are
                    ' inserted, so the referenced master data is handled first.
                    If Val(Mpartyno) > 0 Then
                        Call Sk_CheckExportParty(Mpartyno, P_Db, P_Db1, Con, con1, P_Tdb)
                    End If
                    ' The join limits the detail scan to rows whose header has this note number.
                    ' Each detail row's product and tax type are checked in turn.
                    str = "Select " & mFlsSdetailkey & ".* From " & mFlsTable & " INNER JOIN " & mFlsSdetailkey & " On " & mFlsTable & ".Creditno = " & mFlsSdetailkey & ".Creditno Where Ltrim(Rtrim(" & mFlsTable & ".Creditno)) = '" & Mcrno.Trim & "'"
                    Rs.Open(str, con1, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                    RecCnt = Rs.RecordCount
                    If RecCnt > 0 Then
                        Do While Not Rs.EOF
                            If IsDBNull(Rs.Fields("Pno1").Value) = True Then
                                Mpno1 = 0
                            Else
                                Mpno1 = Rs.Fields("Pno1").Value
                            End If
                            If Val(Mpno1) > 0 Then
                                Call Sk_CheckExportProduct(Mpno1, P_Db, P_Db1, Con, con1, P_Tdb)
                            End If
                            If IsDBNull(Rs.Fields("Taxtype").Value) = True Then
                                MTaxtype = ""
                            Else
                                MTaxtype = Rs.Fields("Taxtype").Value
                            End If
                            If MTaxtype.Trim <> "" Then
                                Call Sk_CheckExportTaxPlan(MTaxtype, P_Db, P_Db1, Con, con1, P_Tdb)
                            End If
                            Rs.MoveNext()
                        Loop
                    End If
                    ' Rs is closed so the same Recordset object can be reopened for the stock
                    ' query below.
                    If Not Rs Is Nothing Then
                        Rs.Close()
                    End If
                    ' The Access SQL IN clause sends each insert to the database file named by
                    ' P_Tdb, while the Select reads from the tables behind P_Db1.
                    P_Db1.Execute("INSERT Into " & mFlsTable & " In '" & P_Tdb & "' Select " & DbFld & " From " & mFlsTable & " Where Ltrim(Rtrim(Creditno)) = '" & Mcrno.Trim & "'")
                    P_Db1.Execute("INSERT Into " & mFlsSdetailkey & " In '" & P_Tdb & "' Select " & Crfld & " From " & mFlsSdetailkey & " Where Ltrim(Rtrim(Creditno)) = '" & Mcrno.Trim & "'")
                    ' Adjustment rows are copied only when P_Adj is set, matched on Fromno and the
                    ' type filter set at the top.
                    If P_Adj = True Then
                        P_Db1.Execute("INSERT Into Adjustvalue In '" & P_Tdb & "' Select " & P_AdjFld & " From Adjustvalue Where Ltrim(Rtrim(Fromno)) = '" & Mcrno.Trim & "' And Val(Type) In (" & mFlsStKey & ")")
                    End If
                    ' The list of exported numbers builds up as 'A','B',... and is used only by
                    ' the cancel branch to undo this run's stock and row changes in P_Db.
                    If mAllCreditno = "" Then
                        mAllCreditno = "'" & Mcrno & "'"
                    Else
                        mAllCreditno = mAllCreditno & "," & "'" & Mcrno & "'"
                    End If
                    ' Detail quantities are summed per product, batch and status, counting free
                    ' quantity too. For example, rows of 5+1 and 2+0 for the same product, batch
                    ' and status give one Qty of 8.
                    str = "Select " & mFlsSdetailkey & ".Pno1 As Pno1 ," & mFlsSdetailkey & ".Batchno As Batchno," & mFlsSdetailkey & ".Status As Status,Sum(" & mFlsSdetailkey & ".Quantity + " & mFlsSdetailkey & ".quantityfree) As Qty From " & mFlsSdetailkey & " Where Ltrim(Rtrim(" & mFlsSdetailkey & ".Creditno)) = '" & Mcrno.Trim & "'" & " Group By " & mFlsSdetailkey & ".Pno1" & "," & mFlsSdetailkey & ".Batchno" & "," & mFlsSdetailkey & ".Status"
                    Rs.Open(str, con1, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                    I = Rs.RecordCount
                    If I > 0 Then
                        Do While Not Rs.EOF
                            If IsDBNull(Rs.Fields("Pno1").Value) = False Then
                                If Rs.Fields("Pno1").Value <> "" Then
                                    Mpno1 = Rs.Fields("Pno1").Value
                                Else
                                    Mpno1 = 0
                                End If
                            Else
                                Mpno1 = 0
                            End If
                            If IsDBNull(Rs.Fields("Batchno").Value) = False Then
                                If Rs.Fields("Batchno").Value <> "" Then
                                    MBatchno = Rs.Fields("Batchno").Value
                                Else
                                    MBatchno = ""
                                End If
                            Else
                                MBatchno = ""
                            End If
                            MBatchno = Replace(MBatchno, "'", "''")
                            If IsDBNull(Rs.Fields("Qty").Value) = False Then
                                If Rs.Fields("Qty").Value <> 0 Then
                                    Qty = Rs.Fields("Qty").Value
                                Else
                                    Qty = 0
                                End If
                            Else
                                Qty = 0
                            End If
                            If IsDBNull(Rs.Fields("Status").Value) = False Then
                                If Rs.Fields("Status").Value <> "" Then
                                    Sts = Rs.Fields("Status").Value
                                Else
                                    Sts = ""
                                End If
                            Else
                                Sts = ""
                            End If
                            ' A debit moves stock the opposite way, so a Qty of 8 becomes -8
                            ' before the update.
                            If P_Name = "DEBIT" Then
                                Qty = -Val(Qty)
                            End If
                            ' Only status "F" rows change stock: the summed Qty is added to the
                            ' matching Stock row in P_Db. When no row matches, a new Stock row is
                            ' inserted into the export database. It gets Qty as its quantity and
                            ' takes its other columns from the first matching Stock row read
                            ' through P_Db1.
                            If Sts = "F" Then
                                P_Db.Execute("UPDATE Stock SET Stock.Quantity = (Stock.Quantity + " & Val(Qty) & " ) Where Val(Stock.Pno1) = '" & Mpno1 & "' And Ltrim(Rtrim(Stock.Batchno)) = '" & MBatchno.Trim & "'")
                                Bool = P_Db.RecordsAffected
                                If Val(Bool) = 0 Then
                                    P_Db1.Execute("INSERT Into Stock In '" & P_Tdb & "' Select Top 1 '" & Val(Qty) & "' As Quantity," & P_StockFld & " From Stock Where Val(Pno1) = '" & Mpno1 & "' And Ltrim(Rtrim(Batchno)) = '" & LTrim(RTrim(MBatchno)) & "'")
                                End If
                            Else
                                ' For any other status, the no-op update only checks whether the
                                ' batch exists in P_Db. If it does not, the batch row is still
                                ' inserted into the export database, but with quantity 0.
                                P_Db.Execute("UPDATE Stock SET Stock.Quantity = Stock.Quantity Where Val(Stock.Pno1) = '" & Mpno1 & "' And Ltrim(Rtrim(Stock.Batchno)) = '" & MBatchno.Trim & "'")
                                Bool = P_Db.RecordsAffected
                                If Val(Bool) = 0 Then
                                    Qty = 0
                                    P_Db1.Execute("INSERT Into Stock In '" & P_Tdb & "' Select Top 1 '" & Val(Qty) & "' As Quantity," & P_StockFld & " From Stock Where Val(Pno1) = '" & Mpno1 & "' And Ltrim(Rtrim(Batchno)) = '" & LTrim(RTrim(MBatchno)) & "'")
                                End If
                            End If
                            Rs.MoveNext()
                        Loop
                    End If
                    If Not Rs Is Nothing Then
                        Rs.Close()
                    End If
                    ' srno counts only notes that were actually exported, not those skipped by the
                    ' existence probe.
                    srno = srno + 1
                End If
                ' The progress line advances for every note read, whether exported or skipped.
                uline = P_Name.ToString.ToUpper & " : " & Rs1.Fields("Creditno").Value
                Bool = Sk_SetProgress(uline, Flag, Dummy, True)
                ' A positive return from Sk_SetProgress is treated as a cancel request.
                If Val(Bool) > 0 Then
                    If Trim(mAllCreditno) <> "" Then
                        ' On cancel, stock is moved back for every note exported so far with
                        ' status "F". A debit adds quantity and free quantity back, and a credit
                        ' subtracts them, which undoes the per-batch adjustment made above.
                        If P_Name = "DEBIT" Then
                            P_Db.Execute("UPDATE (" & mFlsTable & " INNER JOIN " & mFlsSdetailkey & " ON " & mFlsTable & ".Creditno = " & mFlsSdetailkey & ".creditno) INNER JOIN stock ON (" & mFlsSdetailkey & ".batchno = stock.batchno) AND (" & mFlsSdetailkey & ".pno1 = stock.pno1) SET stock.quantity = (Stock.quantity + " & mFlsSdetailkey & ".quantity + " & mFlsSdetailkey & ".quantityfree) Where " & mFlsTable & ".Creditno In (" & mAllCreditno & ") And " & mFlsSdetailkey & ".Status = 'F'")
                        Else
                            P_Db.Execute("UPDATE (" & mFlsTable & " INNER JOIN " & mFlsSdetailkey & " ON " & mFlsTable & ".Creditno = " & mFlsSdetailkey & ".creditno) INNER JOIN stock ON (" & mFlsSdetailkey & ".batchno = stock.batchno) AND (" & mFlsSdetailkey & ".pno1 = stock.pno1) SET stock.quantity = (Stock.quantity - " & mFlsSdetailkey & ".quantity - " & mFlsSdetailkey & ".quantityfree) Where " & mFlsTable & ".Creditno In (" & mAllCreditno & ") And " & mFlsSdetailkey & ".Status = 'F'")
                        End If
                        ' The header rows for the listed notes are then deleted from P_Db, along
                        ' with their details and, when P_Adj is set, their adjustment rows.
                        P_Db.Execute("Delete * From " & mFlsTable & " Where Ltrim(Rtrim(Creditno)) In (" & mAllCreditno & ")")
                        P_Db.Execute("Delete * From " & mFlsSdetailkey & " Where Ltrim(Rtrim(Creditno)) In (" & mAllCreditno & ")")
                        If P_Adj = True Then
                            P_Db.Execute("Delete * From Adjustvalue Where Ltrim(Rtrim(Fromno)) In (" & mAllCreditno & ") And Val(Type) In (" & mFlsStKey & ")")
                        End If
                    End If
                    If Not Rs1 Is Nothing Then
                        Rs1.Close()
                    End If
                    Call Sk_HideProgressWnd()
                    ' The caller learns of the cancel through P_Cancel, and the function exits
                    ' without reaching the count assignment below.
                    P_Cancel = True : Exit Function
                End If
                Rs1.MoveNext()
            Loop
            Call Sk_HideProgressWnd()
        End If
        If Not Rs1 Is Nothing Then
            Rs1.Close()
        End If
        ' The result is the number of notes exported; the lines that follow only reset locals.
        Sk_ExportCreditDebit = srno
        Flag = 0 : Dummy = 0 : Bool = 0 : Sts = "" : Qty = 0
        MBatchno = "" : Mpartyno = 0 : Mcrno = ""
        srno = 0 : Mpno1 = 0 : MTaxtype = "" : RecCnt = 0
        I = 0 : str = ""
        uline = "" : Crfld = "" : DbFld = "" : mFlsSdetailkey = "" : mFlsTable = "" : Str = ""
        Rs1 = Nothing : Rs = Nothing
        Exit Function
Err_Handler:
        ' The last eight characters of the stack trace text are logged as a line marker. FuncName
        ' ends up holding the method name of the last frame, since each pass of the loop
        ' overwrites it.
        Dim l_Trace As Object = New StackTrace(Err.GetException, True)
        Dim l_Line As String = Strings.Right(l_Trace.ToString, 8)
        Dim FuncName As String = ""
        For Each stkFrame As StackFrame In l_Trace.GetFrames
            FuncName = stkFrame.GetMethod.Name & vbNewLine
        Next
        ' Lock and update-conflict errors are logged, followed by a two-second wait and Resume,
        ' which retries the same statement for as long as the error recurs.
        If (Err.Description.Contains("currently locked")) Or (Err.Description.Contains("Could not update")) Then
            My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\operation\errorlog\ModExportDataSaveErr.txt", "  LN: -" & l_Line & Err.Number.ToString & " -Run Time Ex:(" & Err.Description & ")" & " Fun:" & FuncName & vbNewLine, True)
            System.Threading.Thread.Sleep(2000)
            Resume
        End If
        ' Any other error is appended to the same log file, and Resume Next carries on with the
        ' statement after the one that failed, so the export continues past it.
        My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\operation\errorlog\ModExportDataSaveErr.txt", "  LN: -" & l_Line & Err.Number.ToString & " -Run Time Ex:(" & Err.Description & ")" & " Fun:" & FuncName & vbNewLine, True)
        Resume Next
    End Function
End Module
