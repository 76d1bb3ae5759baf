' Copies replacement-in credit notes dated within a range from one Access database into another,
' together with their detail lines and their effect on stock. Headers are read through con1. Each
' header missing from the target is copied after the Sk_CheckExport helpers ensure its party,
' products and tax plans exist there. Its grouped quantities are then added to, or seeded into,
' the target Stock table. Copied credit numbers are collected in a comma-separated list so that a
' cancel from the progress window can subtract their stock and delete them again. Locked-table
' errors are logged and retried after a pause, and other errors are logged and skipped.
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports System
Imports System.Array
Imports Microsoft.Office.Interop
Imports VB = Microsoft.VisualBasic
Imports System.Windows.Forms
Imports ADODB
Imports ADOX
Imports pmsDAL
Imports csDAO4 = Microsoft.Office.Interop.Access.Dao
Imports System.Runtime.InteropServices.Marshal
Imports System.Security.Cryptography
Imports System.Math
Imports Newtonsoft.Json

Partial Module SK_ModExportData


    ''' <summary>
    ''' Returns the number of credit notes copied; on cancel it sets P_Cancel to True and exits
    ''' without assigning a count. P_Db is queried and updated as the target, P_Db1 runs the copies
    ''' into the database file at path P_Tdb, and P_StockFld supplies the Stock column list that
    ''' follows Quantity.
    ''' </summary>
    Public Function Sk_ExportRplIn(
               ByRef P_Name As Object _
             , ByRef p_Dt1 As Object _
             , ByRef p_Dt2 As Object _
             , ByRef P_Db As csDAO4.Database _
             , ByRef P_Db1 As csDAO4.Database _
             , ByRef Con As ADODB.Connection _
             , ByRef con1 As ADODB.Connection _
             , ByRef P_Tdb As Object _
             , ByRef P_StockFld As Object _
             , ByRef P_Cancel As Boolean _
        ) As Object

        ' A runtime error jumps to ErrPart, which either retries the same statement or resumes at
        ' the next one, so a failing step does not stop the loop.
        On Error GoTo ErrPart

        Dim Mval As Integer
        Dim MValQty As Integer
        Dim mQty As Double
        Dim mStatus As String
        Dim Mval2 As Integer
        Dim Mval3 As Integer
        Dim mPno As Integer
        Dim mPostNo As String
        Dim Cnt As Integer
        Dim Cnt1 As Integer
        Dim M1 As String = ""
        Dim mData As String


        Dim Rs As New ADODB.Recordset
        Dim Rs1 As New ADODB.Recordset
        Dim Head As String
        Dim Desc As String
        Dim mFields As String
        Dim mFields1 As String
        Dim mCriteria As String
        Dim MCnt As Integer
        Dim mcreditno As String

        Head = "Replacein"
        Desc = "Replaceindetail"
        ' The column lists come from Sk_TablesSameField and are used in the INSERT ... SELECT
        ' statements, so only the listed columns are copied for header and detail.
        mFields = Sk_TablesSameField(Head, Head, Con, con1, "")
        mFields1 = Sk_TablesSameField(Desc, Desc, Con, con1, "")

        ' Dates are pasted between # signs as Jet date literals, so p_Dt1 and p_Dt2 must render in
        ' a form Jet can parse.
        mCriteria = "Select * From " & Head & " Where Creditdate Between #" & p_Dt1 & "# And #" & p_Dt2 & "#"

        ' Cursor type 3 is a static cursor, which gives a real RecordCount to size the progress
        ' bar; with no matching headers the whole copy is skipped and 0 is returned.
        Rs1.Open(mCriteria, con1, 3, -1)
        MCnt = Rs1.RecordCount
        If MCnt > 0 Then
            Sk_ShowProgressWnd((MCnt + 2), 1, "Please Wait !!! Exporting Data - " & P_Name.ToString().ToUpper() & "", "Date Wise Export From " & Format(pms.cdt1, "dd/mm/yy") & " To " & Format(pms.cdt2, "dd/mm/yy"), Nothing, True, 1, 6, "&H8000000F")
            Do Until Rs1.EOF
                ' Single quotes are doubled so the credit number can sit inside the quoted SQL
                ' literals below.
                mcreditno = Replace(Rs1.Fields("Creditno").Value, "'", "''")
                ' The update changes nothing. It runs only so that RecordsAffected shows whether a
                ' header with this numeric credit number already exists in the target, and only
                ' headers with zero matches are copied.
                P_Db.Execute("Update " & Head & " Set Creditno = Creditno Where Val(Creditno) = '" & mcreditno.Trim & "' ")
                Mval3 = P_Db.RecordsAffected
                '--- This Invoice Number Does Not Exists in Database.
                If Mval3 = 0 Then

                    '--- Check Party in the Master Database, If Not Exists Then Add it First.
                    mPno = Rs1.Fields("Pcode").Value
                    ' A party code of zero or less skips the master check.
                    If Val(mPno) > 0 Then
                        Sk_CheckExportParty(mPno, P_Db, P_Db1, Con, con1, P_Tdb)
                    End If

                    ' The note's detail rows are read from the source first, so that the products
                    ' and tax plans they reference exist in the target before the note itself is
                    ' inserted.
                    Rs.Open("Select " & Desc & ".* From " & Head & " INNER JOIN " & Desc & " On " & Head & ".Creditno = " & Desc & ".Creditno Where Val(" & Head & ".Creditno) = '" & mcreditno.Trim & "'", con1, 3, -1)
                    Mval2 = Rs.RecordCount
                    If Mval2 > 0 Then
                        Do Until Rs.EOF
                            '--- Check the Product in the Master Database, if Not Exists Then Add it first.
                            If IsDBNull(Rs.Fields("Pno1").Value) Then
                                mPno = 0
                            Else
                                mPno = Rs.Fields("Pno1").Value
                            End If

                            If Val(mPno) > 0 Then
                                Sk_CheckExportProduct(mPno, P_Db, P_Db1, Con, con1, P_Tdb)
                            End If

                            '--- If The Tax Code does not exists in the Master, it will add it first.
                            If Not IsDBNull(Rs.Fields("Taxtype").Value) Then
                                mPostNo = Rs.Fields("Taxtype").Value
                            Else
                                mPostNo = ""
                            End If

                            If mPostNo.Trim() <> "" Then
                                Sk_CheckExportTaxPlan(mPostNo, P_Db, P_Db1, Con, con1, P_Tdb)
                            End If

                            Rs.MoveNext()
                        Loop
                    End If

                    If Not Rs Is Nothing Then
                        Rs.Close()
                    End If

                    ' Header and detail are copied with Jet's INSERT INTO ... IN 'path' form,
                    ' which writes into the database file at P_Tdb rather than the one P_Db1 has
                    ' open.
                    P_Db1.Execute("INSERT Into " & Head & " In '" & P_Tdb & "' " & "Select " & mFields & " From " & Head & " Where Val(Creditno) = '" & mcreditno.Trim & "'")

                    P_Db1.Execute("INSERT Into " & Desc & " In '" & P_Tdb & "' Select " & mFields1 & " From " & Desc & " Where Val(Creditno) = '" & mcreditno.Trim & "'")

                    ' M1 holds numeric credit numbers, for example "12,15,20", which are used
                    ' unquoted in the IN lists of the cancel cleanup.
                    If M1 = "" Then
                        M1 = Val(mcreditno)
                    Else
                        M1 = M1 & "," & Val(mcreditno)
                    End If

                    ' Detail quantities, paid plus free, are summed per product, batch and status,
                    ' so each Stock row is touched once per group. For example, two F lines for
                    ' product 12 batch A1 with 5+1 and 3+0 give one group with Qty 9.
                    Rs.Open("Select " & Desc & ".Pno1 As Pno1 ," & Desc & ".Batchno As Batchno," & Desc & ".Status As Status,Sum(" & Desc & ".Quantity + " & Desc & ".quantityfree) As Qty From " & Desc & " Where Val(" & Desc & ".Creditno) = '" & mcreditno.Trim & "' Group By " & Desc & ".Pno1," & Desc & ".Batchno," & Desc & ".Status", con1, 3, -1)

                    Mval = Rs.RecordCount
                    If Mval > 0 Then
                        Do Until Rs.EOF

                            ' A null or zero product number, a null or empty batch and status, and
                            ' a null quantity are normalised to 0 or an empty string before the
                            ' SQL is built.
                            If Not IsDBNull(Rs.Fields("Pno1").Value) Then
                                If Rs.Fields("Pno1").Value <> 0 Then
                                    Mval2 = Rs.Fields("Pno1").Value
                                Else
                                    Mval2 = 0
                                End If
                            Else
                                Mval2 = 0
                            End If

                            If Not IsDBNull(Rs.Fields("Batchno").Value) Then
                                If Rs.Fields("Batchno").Value <> "" Then
                                    mData = Replace(Rs.Fields("Batchno").Value, "'", "''")
                                Else
                                    mData = ""
                                End If
                            Else
                                mData = ""
                            End If

                            If Not IsDBNull(Rs.Fields("Qty").Value) Then
                                If Rs.Fields("Qty").Value <> 0 Then
                                    mQty = Rs.Fields("Qty").Value
                                Else
                                    mQty = 0
                                End If
                            Else
                                mQty = 0
                            End If

                            If Not IsDBNull(Rs.Fields("Status").Value) Then
                                If Rs.Fields("Status").Value <> "" Then
                                    mStatus = Rs.Fields("Status").Value
                                Else
                                    mStatus = ""
                                End If
                            Else
                                mStatus = ""
                            End If

                            ' Status F groups add their quantity to the matching target Stock row,
                            ' matched on product number and trimmed batch; continuing the example,
                            ' that row rises by 9.
                            If mStatus = "F" Then
                                P_Db.Execute("UPDATE Stock SET Stock.Quantity = (Stock.Quantity + " & Val(mQty) & " ) Where Val(Stock.Pno1) = '" & Mval2 & "' And Ltrim(Rtrim(Stock.Batchno)) = '" & mData.Trim & "'")
                                MValQty = P_Db.RecordsAffected

                                If Val(MValQty) = 0 Then
                                    ' When no Stock row matched, one row is copied from the source
                                    ' Stock for the same product and batch, with Quantity set to
                                    ' the summed value and the other columns taken from
                                    ' P_StockFld.
                                    P_Db1.Execute("INSERT Into Stock In '" & P_Tdb & "' " & "Select Top 1 '" & Val(mQty) & "' As Quantity," & P_StockFld & " From Stock Where Val(Pno1) = '" & Mval2 & "' And Ltrim(Rtrim(Batchno)) = '" & mData.Trim & "'")
                                End If
                            Else
                                ' For any other status the stock level is left alone. The no-op
                                ' update only tests for a matching row, and a missing row is
                                ' created with Quantity 0 so the batch exists in the target.
                                P_Db.Execute("UPDATE Stock SET Stock.Quantity = Stock.Quantity Where Val(Stock.Pno1) = '" & Mval2 & "' And Ltrim(Rtrim(Stock.Batchno)) = '" & mData.Trim & "'")
                                MValQty = P_Db.RecordsAffected

                                If Val(MValQty) = 0 Then
                                    mQty = 0
                                    P_Db1.Execute("INSERT Into Stock In '" & P_Tdb & "' " & "Select Top 1 '" & Val(mQty) & "' As Quantity," & P_StockFld & " From Stock Where Val(Pno1) = '" & Mval2 & "' And Ltrim(Rtrim(Batchno)) = '" & mData.Trim & "'")
                                End If
                            End If

                            Rs.MoveNext()
                        Loop
                    End If

                    If Not Rs Is Nothing Then
                        Rs.Close()
                    End If

                    ' Cnt1 counts only headers actually copied, not those skipped as already
                    ' present.
                    Cnt1 = Cnt1 + 1
                End If

                '''Get Current record And show it In the progress bar
                Cnt = Sk_SetProgress(P_Name.ToString().ToUpper() & " : " & Rs1.Fields("Creditno").Value, (MCnt + 2), 1, True)

                ' A nonzero result from Sk_SetProgress is handled as a cancel. The notes copied in
                ' this run are reversed on the target by subtracting their F-status quantities
                ' from stock and deleting their headers and details. The function then exits with
                ' P_Cancel set.
                If Val(Cnt) > 0 Then
                    If M1.Trim <> "" Then
                        ' The subtraction must run before the deletes, because it finds the
                        ' quantities through the joined header and detail rows.
                        P_Db.Execute("UPDATE (" & Head & " INNER JOIN " & Desc & " ON " & Head & ".Creditno = " & Desc & ".creditno) INNER JOIN stock ON (" & Desc & ".batchno = stock.batchno) AND (" & Desc & ".pno1 = stock.pno1) SET stock.quantity = (Stock.quantity - " & Desc & ".quantity - " & Desc & ".quantityfree) Where " & Head & ".Creditno In (" & M1 & ") And " & Desc & ".Status = 'F'")
                        P_Db.Execute("Delete * From " & Head & " Where Creditno In (" & M1 & ")")
                        P_Db.Execute("Delete * From " & Desc & " Where Creditno In (" & M1 & ")")
                    End If
                    If Not Rs1 Is Nothing Then
                        Rs1.Close()
                    End If
                    Call Sk_HideProgressWnd()
                    P_Cancel = True
                    Exit Function
                End If

                Rs1.MoveNext()

            Loop
            Call Sk_HideProgressWnd()
        End If

        If Not Rs1 Is Nothing Then
            Rs1.Close()
        End If

        Sk_ExportRplIn = Cnt1

        Cnt = Nothing
        Cnt1 = Nothing
        Mval = Nothing
        mStatus = Nothing
        mQty = Nothing
        mData = Nothing
        MValQty = Nothing
        mPno = Nothing
        mPostNo = Nothing
        Mval2 = Nothing
        Mval3 = Nothing
        mcreditno = Nothing
        MCnt = Nothing
        M1 = Nothing
        Head = Nothing
        Desc = Nothing
        mFields = Nothing
        mFields1 = Nothing
        Rs = Nothing
        Rs1 = Nothing
        Exit Function
ErrPart:
        ' The last eight characters of the stack trace text go into the log as a location hint,
        ' and the loop leaves M2 holding only the method name of the final frame.
        Dim objTrace As Object = New System.Diagnostics.StackTrace(Err.GetException(), True)
        Dim M3 As String = Microsoft.VisualBasic.Right(objTrace.ToString, 8)
        Dim M2 As String = ""
        For Each sf As System.Diagnostics.StackFrame In objTrace.GetFrames()
            M2 = sf.GetMethod().Name & vbCrLf
        Next
        ' Lock and "Could not update" errors are treated as transient. They are logged, the thread
        ' waits two seconds, and Resume re-runs the failed statement, repeating for as long as the
        ' error recurs.
        If Err.Description.Contains("currently locked") = True Or Err.Description.Contains("Could not update") = True Then
            My.Computer.FileSystem.WriteAllText(Windows.Forms.Application.StartupPath + "\operation\errorlog\ModExportDataSaveErr.txt",
                                             "  LN: -" & M3 & Err.Number.ToString & " -Run Time Ex:(" & Err.Description & ") Fun:" & M2 & vbCrLf, True)
            System.Threading.Thread.Sleep(2000)
            Resume
        End If

        My.Computer.FileSystem.WriteAllText(Windows.Forms.Application.StartupPath + "\operation\errorlog\ModExportDataSaveErr.txt",
                                              "  LN: -" & M3 & Err.Number.ToString & " -Run Time Ex:(" & Err.Description & ") Fun:" & M2 & vbCrLf, True)
        ' Any other error is appended to the same log file, and execution continues with the
        ' statement after the one that failed.
        Resume Next
    End Function

End Module
