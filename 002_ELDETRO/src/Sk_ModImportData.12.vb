' Imports production records within a date range from the source reached through con1 into the
' database named by TrnTable, adjusting stock quantities as each record comes across. For each
' Processing row in the range, a do-nothing update on the target database checks whether that name
' is already there, and only names it does not find are imported. For those names, input and
' output detail quantities, summed per part and batch, are subtracted from or added to Stock
' through P_Db1. When no Stock row matches, a row is inserted into the Stock table of file P_Fl
' instead. The detail tables and then the header are copied through P_Db, and the function returns
' how many names it imported.
Imports VB = Microsoft.VisualBasic
Imports ADODB
Imports Microsoft.Office.Interop.Access
Imports PmsSmEssNet4v2.Sk_ClsSMEss

Partial Module Sk_ModImportData

    ''' <summary>
    ''' p_Dt1 and p_Dt2 are placed between # delimiters in the SQL, so they must be strings that Jet
    ''' accepts as date literals.
    ''' </summary>
    Public Function SK_ImportProduction(ByRef p_Dt1 As Object, ByRef p_Dt2 As Object, ByRef P_Db As Dao.Database, ByRef P_Db1 As Dao.Database, ByRef Con As ADODB.Connection, ByRef con1 As ADODB.Connection, ByRef P_StockFld As Object, ByRef P_Fl As Object, Optional ByRef P_Cancel As Boolean = False)
        Dim ExistCnt As Integer
        Dim ProcNames As String
        Dim ProcSql As String
        Dim SDetSql As String
        Dim ChgQuery As String
        Dim OutDetSql As String
        Dim InDetSql As String
        Dim AffCnt As Integer
        Dim Qty As Double
        Dim Batchno As String
        Dim Pno1 As String
        Dim OutQuery As String
        Dim InQuery As String
        Dim PType As Integer
        Dim RecCnt As Integer
        Dim TmpStr As String
        Dim ProgMsg As String
        Dim RsCnt As Integer
        Dim TrnTable As Object
        Dim CurRecCnt As Integer

        ' Every error jumps to PErr1, whose Resume Next carries on at the following statement, so
        ' a failed query, open or execute is passed over silently.
        On Error GoTo PErr1
        '''<<< On 15 April 2009 For Importing Data
        If p_Dt1 Is Nothing Then
            p_Dt1 = ""
        End If

        If p_Dt2 Is Nothing Then
            p_Dt2 = ""
        End If

        If P_StockFld Is Nothing Then P_StockFld = ""
        If P_Fl Is Nothing Then P_Fl = ""

        Dim Pwrd As String = D_pwd

        Dim Rs9 As New ADODB.Recordset
        Dim Rs10 As New ADODB.Recordset
        Dim Rs11 As New ADODB.Recordset
        Dim Rs12 As New ADODB.Recordset

        Dim Sql As String
        Dim Db As Dao.Database
        Dim Process1 As String
        Dim SNO As Integer
        SNO = 0

        ' The value of the property at index 7 of G_Con is used as a database path in two places:
        ' it is opened here with the shared password for the existence check, and it is the IN
        ' target of the copy statements.
        TrnTable = G_Con.Properties(7).Value
        Db = AccessApplication_definst.Workspaces(0).OpenDatabase(TrnTable, False, False, ";pwd=" & Pwrd & "")

        ' Between includes both end dates.
        Dim cn As String = "Select * From Processing Where dateofprocessing Between #" & p_Dt1 & "# And #" & p_Dt2 & "#"

        ' Cursor type 3 is a static cursor, so RecordCount reports the real row count. Lock type
        ' -1 leaves locking unspecified.
        Rs10.Open(cn, con1, 3, -1)

        RsCnt = Rs10.RecordCount
        If RsCnt > 0 Then RecCnt = RsCnt + 2
        CurRecCnt = 1
        TmpStr = "Date Wise Import From " & Format(cdt1, "dd/MM/yy") & " To " & Format(cdt2, "dd/MM/yy")

        Do While Rs10.EOF = False
            If IsDBNull(Rs10.Fields("processingname").Value) = False Then
                Process1 = Rs10.Fields("processingname").Value
            Else
                Process1 = ""
            End If
            ' Single quotes are doubled so the name can sit inside quoted SQL literals. Every
            ' comparison trims both sides.
            Process1 = Process1.Replace("'", "''")
            ' Setting the name to itself changes no data, but RecordsAffected then reports how
            ' many target rows already carry the name. Zero means the entry has not been imported
            ' yet, and only then is it processed.
            Db.Execute("Update Processing Set processingname = processingname Where Ltrim(Rtrim(Processingname)) = '" & Process1.Trim() & "'")
            PType = Db.RecordsAffected
            If PType = 0 Then
                ' Input lines, tagged '1', and output lines, tagged '2', are each summed per part
                ' and batch. The tag keeps an input row and an output row with the same part,
                ' batch and total from being merged by UNION.
                InQuery = "Select Processingindetail.InPno1 As Pno1,Processingindetail.BatchNo As BatchNo,Sum(Processingindetail.inpno1qty) As Qty,'1' As PType From Processingindetail Where Ltrim(Rtrim(Processingindetail.Processingname)) = '" & Process1.Trim() & "' Group By Processingindetail.InPno1,Processingindetail.BatchNo"
                OutQuery = "Select ProcessingOutdetail.OutPno1 As Pno1,ProcessingOutdetail.BatchNo As BatchNo,Sum(ProcessingOutdetail.outpno1qty) As Qty,'2' As PType From ProcessingOutdetail Where Ltrim(Rtrim(ProcessingOutdetail.Processingname)) = '" & Process1.Trim() & "' Group By ProcessingOutdetail.OutPno1,ProcessingOutdetail.BatchNo"

                Rs11.Open(InQuery & " UNION " & OutQuery & "", con1, 3, -1)
                Do While Rs11.EOF = False
                    ' A null or empty part becomes "0", a missing batch becomes an empty string
                    ' and a missing quantity becomes 0, so such rows still adjust Stock rows keyed
                    ' on part 0 or a blank batch.
                    If IsDBNull(Rs11.Fields("Pno1").Value) = False Then If Rs11.Fields("Pno1").Value.ToString() <> "" Then Pno1 = Rs11.Fields("Pno1").Value Else Pno1 = 0 Else Pno1 = 0
                    If IsDBNull(Rs11.Fields("Batchno").Value) = False Then If Rs11.Fields("Batchno").Value.ToString <> "" Then Batchno = Rs11.Fields("Batchno").Value Else Batchno = "" Else Batchno = ""
                    If IsDBNull(Rs11.Fields("Qty").Value) = False Then If Rs11.Fields("Qty").Value.ToString <> "" Then Qty = Rs11.Fields("Qty").Value Else Qty = 0 Else Qty = 0
                    Pno1 = Pno1.Replace("'", "''")
                    Batchno = Batchno.Replace("'", "''")

                    ' Example: an input total of 5 for part 12, batch B1, lowers a matching Stock
                    ' row from 20 to 15. An output total of 8 would raise it to 28.
                    If Rs11.Fields("Ptype").Value = "1" Then
                        ' Stock rows are matched on the numeric value of the stored part number
                        ' and on the trimmed batch.
                        Sql = "UPDATE Stock SET Stock.Quantity = (Stock.Quantity - " & Val(Qty) & " ) Where Val(Stock.Pno1) = '" & Pno1 & "' And Ltrim(Rtrim(Stock.Batchno)) = '" & Batchno.Trim() & "'"
                        P_Db1.Execute(Sql)

                        AffCnt = P_Db1.RecordsAffected
                        ' When no Stock row in P_Db1 matched, the quantity is negated and a row is
                        ' appended to the Stock table in file P_Fl. The new row copies the
                        ' P_StockFld columns from the first matching Stock row in P_Db, so an
                        ' input of 5 gives a row holding -5. If P_Db has no matching row either,
                        ' nothing is inserted.
                        If Val(AffCnt) = 0 Then
                            Qty = (0 - Val(Qty))
                            Sql = "INSERT Into Stock In '" & P_Fl & "' Select Top 1 '" & Val(Qty) & "' As Quantity," & P_StockFld & " From Stock Where Val(Pno1) = '" & Pno1 & "' And Ltrim(Rtrim(Batchno)) = '" & Batchno.Trim() & "'"
                            P_Db.Execute(Sql)
                        End If
                    Else
                        Sql = "UPDATE Stock SET Stock.Quantity = (Stock.Quantity + " & Val(Qty) & " ) Where Val(Stock.Pno1) = '" & Pno1 & "' And Ltrim(Rtrim(Stock.Batchno)) = '" & Batchno.Trim() & "'"
                        P_Db1.Execute(Sql)
                        AffCnt = P_Db1.RecordsAffected
                        If Val(AffCnt) = 0 Then
                            ' This is the same fallback for outputs, except the quantity keeps its
                            ' sign, so an output of 8 is inserted as 8.
                            Sql = "INSERT Into Stock In '" & P_Fl & "' Select Top 1 '" & Val(Qty) & "' As Quantity," & P_StockFld & " From Stock Where Val(Pno1) = '" & Pno1 & "' And Ltrim(Rtrim(Batchno)) = '" & Batchno.Trim() & "'"
                            P_Db.Execute(Sql)
                        End If
                    End If
                    Rs11.MoveNext()
                Loop
                If Rs11 Is Nothing = False Then Rs11.Close()

                ' All four detail tables are copied before the Processing header. SELECT * needs
                ' the source and target tables to share the same column layout.
                InDetSql = "INSERT Into Processingindetail In '" & TrnTable & "' Select * From Processingindetail Where Ltrim(Rtrim(Processingname)) = '" & Process1.Trim() & "'"
                OutDetSql = "INSERT Into ProcessingOutdetail In '" & TrnTable & "' Select * From ProcessingOutdetail Where Ltrim(Rtrim(Processingname)) = '" & Process1.Trim() & "'"
                ChgQuery = "INSERT Into ProcessingChargedetail In '" & TrnTable & "' Select * From ProcessingChargedetail Where Ltrim(Rtrim(Processingname)) = '" & Process1.Trim() & "'"
                SDetSql = "INSERT Into ProcessingSdetail In '" & TrnTable & "' Select * From ProcessingSdetail Where Ltrim(Rtrim(Processingname)) = '" & Process1.Trim() & "'"
                ProcSql = "INSERT Into Processing In '" & TrnTable & "' Select * From Processing Where Ltrim(Rtrim(Processingname)) = '" & Process1.Trim() & "'"
                P_Db.Execute(InDetSql)
                P_Db.Execute(OutDetSql)
                P_Db.Execute(ChgQuery)
                P_Db.Execute(SDetSql)
                P_Db.Execute(ProcSql)
                ' ProcNames collects quoted names such as 'A','B' for the IN clauses below. SNO
                ' counts the imported names and becomes the return value.
                If ProcNames = "" Then
                    ProcNames = "'" & Process1.Trim() & "'"
                Else
                    ProcNames = ProcNames & ",'" & Process1.Trim() & "'"
                End If

                SNO = Val(SNO) + 1
            End If
            ProgMsg = "PRODUCTION : " & Rs10.Fields("processingname").Value
            ' When ExistCnt is positive, the adjustments are undone for every name collected so
            ' far: input totals are added back and output totals subtracted in P_Db1, mirroring
            ' the changes made above.
            If Val(ExistCnt) > 0 Then
                InQuery = "Select Processingindetail.InPno1 As Pno1,Processingindetail.BatchNo As BatchNo,Sum(Processingindetail.inpno1qty) As Qty,'1' As PType From Processingindetail Where Ltrim(Rtrim(Processingindetail.Processingname)) In (" & ProcNames & ") Group By Processingindetail.InPno1,Processingindetail.BatchNo"
                OutQuery = "Select ProcessingOutdetail.OutPno1 As Pno1,ProcessingOutdetail.BatchNo As BatchNo,Sum(ProcessingOutdetail.outpno1qty) As Qty,'2' As PType From ProcessingOutdetail Where Ltrim(Rtrim(ProcessingOutdetail.Processingname)) In (" & ProcNames & ") Group By ProcessingOutdetail.OutPno1,ProcessingOutdetail.BatchNo"

                Rs11.Open(InQuery & " UNION " & OutQuery & "", con1, 3, -1)
                Do While Rs11.EOF = False
                    If IsDBNull(Rs11.Fields("Pno1").Value) = False Then If Rs11.Fields("Pno1").Value.ToString <> "" Then Pno1 = Rs11.Fields("Pno1").Value Else Pno1 = 0 Else Pno1 = 0
                    If IsDBNull(Rs11.Fields("Batchno").Value) = False Then If Rs11.Fields("Batchno").Value.ToString <> "" Then Batchno = Rs11.Fields("Batchno").Value Else Batchno = "" Else Batchno = ""
                    If IsDBNull(Rs11.Fields("Qty").Value) = False Then If Rs11.Fields("Qty").Value.ToString <> "" Then Qty = Rs11.Fields("Qty").Value Else Qty = 0 Else Qty = 0
                    Pno1 = Pno1.Replace("'", "''")
                    Batchno = Batchno.Replace("'", "''")
                    If Rs11.Fields("Ptype").Value = "1" Then
                        P_Db1.Execute("UPDATE Stock SET Stock.Quantity = (Stock.Quantity + " & Val(Qty) & " ) Where Val(Stock.Pno1) = '" & Pno1 & "' And Ltrim(Rtrim(Stock.Batchno)) = '" & Batchno.Trim() & "'")
                    Else
                        P_Db1.Execute("UPDATE Stock SET Stock.Quantity = (Stock.Quantity - " & Val(Qty) & " ) Where Val(Stock.Pno1) = '" & Pno1 & "' And Ltrim(Rtrim(Stock.Batchno)) = '" & Batchno.Trim() & "'")
                    End If
                    Rs11.MoveNext()
                Loop
                Rs11.Close()

                ' The rows are then deleted from P_Db1, details before the header. Rs10 is closed
                ' and the function leaves at once, before any count is assigned.
                InDetSql = "Delete * From Processingindetail Where Ltrim(Rtrim(Processingname)) In (" & ProcNames & ")"
                OutDetSql = "Delete * From ProcessingOutdetail Where Ltrim(Rtrim(Processingname)) In (" & ProcNames & ")"
                ChgQuery = "Delete * From ProcessingChargedetail Where Ltrim(Rtrim(Processingname)) In (" & ProcNames & ")"
                SDetSql = "Delete * From ProcessingSdetail Where Ltrim(Rtrim(Processingname)) In (" & ProcNames & ")"
                ProcSql = "Delete * From Processing Where Ltrim(Rtrim(Processingname)) In (" & ProcNames & ")"

                P_Db1.Execute(InDetSql)
                P_Db1.Execute(OutDetSql)
                P_Db1.Execute(ChgQuery)
                P_Db1.Execute(SDetSql)
                P_Db1.Execute(ProcSql)

                Rs10.Close()
                Exit Function
            End If
            Rs10.MoveNext()
        Loop
        If Rs10 Is Nothing = False Then Rs10.Close()

        ' Val turns the count into a Double. The result is 0 when the range was empty or every
        ' name in it already existed in the target.
        SK_ImportProduction = Val(SNO)

        ' Resets the locals and drops the recordset and database references before leaving.
        ExistCnt = Nothing
        ProcNames = Nothing
        ProcSql = Nothing
        SDetSql = Nothing
        ChgQuery = Nothing
        OutDetSql = Nothing
        InDetSql = Nothing
        AffCnt = Nothing
        Sql = Nothing
        Qty = Nothing
        Batchno = Nothing
        Pno1 = Nothing
        OutQuery = Nothing
        InQuery = Nothing
        PType = Nothing
        Process1 = Nothing
        TmpStr = Nothing
        RsCnt = Nothing
        TrnTable = Nothing
        SNO = Nothing
        Pwrd = Nothing

        Rs9 = Nothing
        Rs10 = Nothing
        Rs11 = Nothing
        Rs12 = Nothing
        Db = Nothing
        ProgMsg = Nothing
        RecCnt = Nothing
        CurRecCnt = Nothing

        Exit Function
' Resume Next returns control to the statement after the one that raised the error.
PErr1:
        Resume Next
    End Function

End Module
