' Exports production data for a date range from the database behind the ADO connection into the
' export file P_Fl, then adjusts stock for each processing run it reads. Sk_ExportProduction opens
' that database through DAO and copies the Processing rows in the range with SELECT INTO ... IN.
' It copies the matching detail rows the same way, and copies the ProdCharge, ProdSection and
' batch tables whole. It then reads processings through ADO and sums their input and output
' quantities per product and batch. With those sums it updates Stock in P_Db, or inserts a Stock
' row through P_Db1 when no row matches.
Partial Module SK_ModExportData

    Public Function Sk_ExportProduction(ByRef p_Dt1 As Object, ByRef p_Dt2 As Object, ByRef P_Db As Microsoft.Office.Interop.Access.Dao.Database, ByRef P_Db1 As Microsoft.Office.Interop.Access.Dao.Database, ByRef Con As ADODB.Connection, ByRef con1 As ADODB.Connection, ByRef P_StockFld As Object, ByRef P_Fl As Object, ByRef P_Cancel As Boolean) As Object
        On Error GoTo L1
        Dim RS As New ADODB.Recordset
        Dim RS1 As New ADODB.Recordset
        Dim PWD As Object
        Dim CnStr As Object
        Dim Db As Microsoft.Office.Interop.Access.Dao.Database
        Dim FlName As String
        Dim ProcMstrQry As String
        Dim ProcDetlInQry As String
        Dim ProcDetlOutQry As String
        Dim ProcChargeQry As String
        Dim ProcSectionQry As String
        Dim ProcQualQry As String
        Dim BatchTabMstrQry As String
        Dim BatchTabDetlQry_1 As String
        Dim BatchTabDetlQry_2 As String
        Dim BatchTabDetlQry_3 As String
        Dim BatchTabDetlQry_4 As String
        Dim ProdChargeQry As String
        Dim ProdSectionQry As String
        Dim Processingname As String
        Dim BatchNo As String
        Dim Pno1 As Integer
        Dim Qty As Double
        Dim Ptype As Integer
        Dim SqlStr As String
        Dim newSqlStr As String
        Dim Sqlstc As String
        Dim Sqlqty As String
        Dim Rno As Integer
        Dim statusstc As String
        Dim Finalstc As String
        Dim Jj As Integer
        Dim updatestock As String
        Dim Successfull As Integer
        Dim updateT As Integer
        Dim cnt As String
        Dim Pno2 As Integer
        Dim RecdAffected As String
        Dim FrmCaption As String
        Dim StckQty, FinQty As Double
        Dim RecCnt As Integer
        Dim TmpCtr As Integer
        Dim StatusMsgFld As String
        Dim Perct As Integer
        Dim GRec As Integer
        Dim TmpStr As String
        ' The password and the connection's property 7 value are used to open the same data as a
        ' DAO Database, because SELECT INTO with an IN clause is run through DAO's Execute.
        PWD = pms.D_pwd
        CnStr = Con.Properties.Item(7).value
        Db = pms.AccessApplication_definst.Workspaces(0).OpenDatabase(CnStr, False, False, ";pwd=" & PWD & "")
        ' SELECT INTO with IN creates and fills the table inside P_Fl. Between is inclusive at
        ' both ends, and the dates go into Access # literals as text, so p_Dt1 and p_Dt2 must be
        ' in a form Jet can read as dates.
        ProcMstrQry = "Select Processing.* Into Processing In '" & P_Fl & "' From Processing Where Processing.dateofprocessing Between #" & p_Dt1 & "# And #" & p_Dt2 & "#"
        Db.Execute(ProcMstrQry)
        ' This is read straight after the Processing copy, before later Executes replace it, so
        ' the function returns the number of processing master rows exported.
        RecdAffected = Db.RecordsAffected

        ' The detail tables are filtered by joining to Processing on Processingname with the same
        ' date range, so only details of exported processings are copied.
        ProcDetlInQry = "Select Processingindetail.* Into Processingindetail In '" & P_Fl & "' From Processing INNER JOIN Processingindetail On Processing.Processingname = Processingindetail.Processingname Where Processing.dateofprocessing Between #" & p_Dt1 & "# And #" & p_Dt2 & "#"
        ProcDetlOutQry = "Select Processingoutdetail.* Into Processingoutdetail In '" & P_Fl & "' From Processing INNER JOIN ProcessingOutdetail On Processing.Processingname = ProcessingOutdetail.Processingname Where Processing.dateofprocessing Between #" & p_Dt1 & "# And #" & p_Dt2 & "#"
        ProcChargeQry = "Select ProcessingChargedetail.* Into ProcessingChargedetail In '" & P_Fl & "' From Processing INNER JOIN ProcessingChargedetail On Processing.Processingname = ProcessingChargedetail.Processingname Where Processing.dateofprocessing Between #" & p_Dt1 & "# And #" & p_Dt2 & "#"
        ProcSectionQry = "Select ProcessingSdetail.* Into ProcessingSdetail In '" & P_Fl & "' From Processing INNER JOIN ProcessingSdetail On Processing.Processingname = ProcessingSdetail.Processingname Where Processing.dateofprocessing Between #" & p_Dt1 & "# And #" & p_Dt2 & "#"
        ' Charge, section and batch tables carry no date filter and are copied in full.
        ProdChargeQry = "Select ProdCharge.* Into ProdCharge In '" & P_Fl & "' From ProdCharge"
        ProdSectionQry = "Select ProdSection.* Into ProdSection In '" & P_Fl & "' From ProdSection"

        BatchTabMstrQry = "Select batchtable.* Into batchtable In '" & P_Fl & "' From batchtable"
        BatchTabDetlQry_1 = "Select batchtabledetail1.* Into batchtabledetail1 In '" & P_Fl & "' From batchtabledetail1"
        BatchTabDetlQry_2 = "Select batchtabledetail2.* Into batchtabledetail2 In '" & P_Fl & "' From batchtabledetail2"
        BatchTabDetlQry_3 = "Select batchtabledetail3.* Into batchtabledetail3 In '" & P_Fl & "' From batchtabledetail3"
        BatchTabDetlQry_4 = "Select batchtabledetail4.* Into batchtabledetail4 In '" & P_Fl & "' From batchtabledetail4"

        Db.Execute(ProcDetlInQry)
        Db.Execute(ProcDetlOutQry)
        Db.Execute(ProcChargeQry)
        Db.Execute(ProcSectionQry)
        Db.Execute(ProdChargeQry)
        Db.Execute(ProdSectionQry)
        Db.Execute(BatchTabMstrQry)
        Db.Execute(BatchTabDetlQry_1)
        Db.Execute(BatchTabDetlQry_2)
        Db.Execute(BatchTabDetlQry_3)
        Db.Execute(BatchTabDetlQry_4)

        SqlStr = "Select * From Processing Where dateofprocessing Between #" & p_Dt1 & "# And #" & p_Dt2 & "#"
        RS.Open(SqlStr, Con, ADODB.CursorTypeEnum.adOpenStatic)
        RecCnt = RS.RecordCount

        If RecCnt > 0 Then
            ' The progress maximum is the record count plus 2, so 8 processings give a range of 10
            ' steps.
            GRec = RecCnt + 2
            TmpCtr = 1
            ' The status text shows pms.cdt1 and pms.cdt2 as dd/MM/yy, not the p_Dt1 and p_Dt2
            ' used in the queries.
            StatusMsgFld = "Date Wise Export From " & Format(pms.cdt1, "dd/MM/yy") & " To " & Format(pms.cdt2, "dd/MM/yy")
            FrmCaption = "Please Wait !!! Exporting Data - PRODUCTION"
            Call Sk_ShowProgressWnd(GRec, TmpCtr, FrmCaption, StatusMsgFld, Nothing, True, 1, 6, "&H8000000F")
            While Not RS.EOF
                ' A null name becomes an empty string, so the detail queries below then match rows
                ' whose trimmed name is empty.
                If Not IsDBNull(RS.Fields("processingname").Value) Then
                    Processingname = RS.Fields("processingname").Value
                Else
                    Processingname = ""
                End If

                ' Input details are grouped per product and batch and tagged PType '1'. Output
                ' details below are tagged '2', so rows from the two halves stay separate in the
                ' UNION. Single quotes in the name are doubled so the literal stays valid.
                newSqlStr = "Select Processingindetail.InPno1 As Pno1," & _
                            "Processingindetail.BatchNo As BatchNo," & _
                            "Sum(Processingindetail.inpno1qty) As Qty," & _
                            "'1' As PType From Processingindetail" & _
                            " Where Ltrim(Rtrim(Processingindetail.Processingname)) = '" & Replace(LTrim(RTrim(Processingname)), "'", "''") & "'" & _
                            " Group By Processingindetail.InPno1,Processingindetail.BatchNo"
                Sqlstc = "Select ProcessingOutdetail.OutPno1 As Pno1," & _
                         "ProcessingOutdetail.BatchNo As BatchNo," & _
                         "Sum(ProcessingOutdetail.outpno1qty) As Qty," & _
                         "'2' As PType From ProcessingOutdetail" & _
                         " Where Ltrim(Rtrim(ProcessingOutdetail.Processingname)) = '" & Replace(LTrim(RTrim(Processingname)), "'", "''") & "'" & _
                         " Group By ProcessingOutdetail.OutPno1,ProcessingOutdetail.BatchNo"

                statusstc = newSqlStr & " UNION " & Sqlstc & ""
                RS1.Open(statusstc, Con, ADODB.CursorTypeEnum.adOpenStatic)
                While Not RS1.EOF
                    ' Null or zero values turn into 0 or an empty string, so the SQL built below
                    ' always has a number and a batch text to work with.
                    If Not IsDBNull(RS1.Fields("Pno1").Value) Then
                        If RS1.Fields("Pno1").Value <> 0 Then
                            Pno1 = RS1.Fields("Pno1").Value
                        Else
                            Pno1 = 0
                        End If
                    Else
                        Pno1 = 0
                    End If

                    If Not IsDBNull(RS1.Fields("Batchno").Value) Then
                        If RS1.Fields("Batchno").Value <> "" Then
                            BatchNo = RS1.Fields("Batchno").Value
                        Else
                            BatchNo = ""
                        End If
                    Else
                        BatchNo = ""
                    End If

                    If Not IsDBNull(RS1.Fields("Qty").Value) Then
                        If RS1.Fields("Qty").Value <> 0 Then
                            Qty = RS1.Fields("Qty").Value
                        Else
                            Qty = 0
                        End If
                    Else
                        Qty = 0
                    End If

                    ' Sk_CheckExportProduct runs with the same databases and export file before
                    ' the stock row for that product is adjusted; product 0 is skipped.
                    If Val(Pno1) > 0 Then
                        Call Sk_CheckExportProduct(Pno1, P_Db, P_Db1, Con, con1, P_Fl)
                    End If

                    ' Inputs reduce stock and outputs increase it. For example, input product 5,
                    ' batch A, quantity 10 builds Quantity - 10 for the Stock row whose Val(Pno1)
                    ' is 5 and trimmed Batchno is A.
                    If RS1.Fields("Ptype").Value = "1" Then
                        updatestock = "UPDATE Stock SET Stock.Quantity = (Stock.Quantity - " & Val(Qty) & " ) " & "Where Val(Stock.Pno1) = '" & Pno1 & "'" & " And Ltrim(Rtrim(Stock.Batchno)) = '" & Replace(BatchNo.Trim, "'", "''") & "'"
                        P_Db.Execute(updatestock)

                        Successfull = P_Db.RecordsAffected
                        ' When no Stock row in P_Db matched, the quantity is negated (10 becomes
                        ' -10). A row is then inserted into P_Fl's Stock by copying the top
                        ' matching Stock row visible to P_Db1, with Quantity replaced and the
                        ' other columns taken from the P_StockFld list.
                        If Val(Successfull) = 0 Then
                            Qty = -Val(Qty)
                            updatestock = "INSERT Into Stock In '" & P_Fl & "' Select Top 1 " & "'" & Val(Qty) & "'" & " As Quantity," & P_StockFld & " From Stock Where Val(Pno1) = '" & Pno1 & "'" & " And Ltrim(Rtrim(Batchno)) = '" & Replace(BatchNo.Trim, "'", "''") & "'"
                            P_Db1.Execute(updatestock)
                            updateT = P_Db.RecordsAffected
                        End If
                    Else
                        updatestock = "UPDATE Stock SET Stock.Quantity = (Stock.Quantity + " & Val(Qty) & " ) " & "Where Val(Stock.Pno1) = '" & Pno1 & "'" & " And Ltrim(Rtrim(Stock.Batchno)) = '" & Replace(BatchNo.Trim, "'", "''") & "'"
                        P_Db.Execute(updatestock)
                        Successfull = P_Db.RecordsAffected
                        ' Outputs follow the same fallback, but the inserted quantity keeps its
                        ' positive sign.
                        If Val(Successfull) = 0 Then
                            updatestock = "INSERT Into Stock In '" & P_Fl & "' Select Top 1 " & "'" & Val(Qty) & "'" & " As Quantity," & P_StockFld & " From Stock Where Val(Pno1) = '" & Pno1 & "'" & " And Ltrim(Rtrim(Batchno)) = '" & Replace(BatchNo.Trim, "'", "''") & "'"
                            P_Db1.Execute(updatestock)
                        End If
                    End If
                    RS1.MoveNext()
                End While

                ' RS1 is closed here so the same recordset object can be opened again for the next
                ' processing.
                If Not RS1 Is Nothing Then
                    RS1.Close()
                End If

                ' The progress step is labelled with the processing name. When Sk_SetProgress
                ' returns a value above 0, the outer recordset is closed.
                Perct = Sk_SetProgress("PRODUCTION : " & RS.Fields("processingname").Value, GRec, TmpCtr, True)

                If Val(Perct) > 0 Then
                    RS.Close()
                End If
                Sk_HideProgressWnd()

                P_Cancel = True
                Exit Function
            End While

            Sk_HideProgressWnd()
        End If

        If Not RS Is Nothing Then
            RS.Close()
        End If
        ' The result is the Processing row count captured after the first copy, as text in an
        ' Object.
        Sk_ExportProduction = RecdAffected
        Exit Function

L1:
        ' The line text is taken from the last 8 characters of the stack trace text. The loop
        ' keeps only the last frame's method name, because each pass overwrites TmpFnNo.
        Dim TmpDt As Object = New StackTrace(Err.GetException(), True)
        Dim TmpLnNo As String = Microsoft.VisualBasic.Right(TmpDt.ToString, 8)
        Dim TmpFnNo As String = ""
        For Each MyFrame As StackFrame In TmpDt.GetFrames()
            TmpFnNo = MyFrame.GetMethod().Name & vbCrLf
        Next
        ' Lock or "Could not update" errors are appended to the log, followed by a 2000 ms wait.
        ' Resume then reruns the failing statement, so this repeats until it succeeds or fails
        ' with another error.
        If Err.Description.Contains("currently locked") Or Err.Description.Contains("Could not update") Then
            My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\operation\errorlog\ModExportDataSaveErr.txt", "  LN: -" & TmpLnNo & Err.Number.ToString & " -Run Time Ex:(" & Err.Description & ") Fun:" & TmpFnNo & vbCrLf, True)
            System.Threading.Thread.Sleep(2000)
            Resume
        End If
        ' Any other error is appended to the same log. Resume Next then carries on with the
        ' following statement, so the export continues past the failed step.
        My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\operation\errorlog\ModExportDataSaveErr.txt", "  LN: -" & TmpLnNo & Err.Number.ToString & " -Run Time Ex:(" & Err.Description & ") Fun:" & TmpFnNo & vbCrLf, True)

        Resume Next
    End Function
End Module
