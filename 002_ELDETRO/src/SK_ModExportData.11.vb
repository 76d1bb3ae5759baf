Option Strict Off
Option Explicit On
Partial Module SK_ModExportData
    ''' <summary>
    ''' Outward counterpart of Sk_ExportPurTin: copies the SALE, TRANSFEROUT or PACKING vouchers
    ''' dated between p_Dt1 and p_Dt2 (keyed by Invno) with their detail, adjustment and return rows
    ''' from the source (con1) into the file P_Tdb, taking the issued quantities out of its stock.
    ''' P_Sel = 1 exports only the transfer-outs ticked in a list. Returns the number of vouchers
    ''' newly copied; a cancel undoes this run's vouchers and sets P_Cancel.
    ''' </summary>
    Public Function Sk_ExportSaleTout(ByRef P_Name As Object, ByRef p_Dt1 As Object, ByRef p_Dt2 As Object, ByRef P_Db As Microsoft.Office.Interop.Access.Dao.Database, ByRef P_Db1 As Microsoft.Office.Interop.Access.Dao.Database, ByRef Con As ADODB.Connection, ByRef con1 As ADODB.Connection, ByRef P_Tdb As Object, ByRef P_Adj As Boolean, ByRef P_AdjFld As Object, ByRef P_StockFld As Object, ByRef P_Ret As Boolean, ByRef P_Cancel As Boolean, ByVal P_Sel As Integer) As Object
        On Error GoTo ErrFunction
        Dim cx As String = "", ct As String = "", cn As String = "", ch As String = ""
        Dim cb As String, by As String, bt As String = ""
        Dim sSQL As String, s As String, m As String = "", n As String, i As String, b1 As String, dg As String
        Dim mSel As String = ""
        Dim e As Integer, v As Integer, r As Integer, q As Integer, o As Integer, l As Integer, c As Integer, c4 As Integer
        Dim t1 As Double
        Dim p_stp As Integer, p_err As Integer
        Dim rs1 As New ADODB.Recordset, c6 As New ADODB.Recordset
        If P_Name = "SALE" Then
            cx = "Sale" : ct = "Saledetail" : cn = "Salesreturndetail" : ch = "'1','11'"
        ElseIf P_Name = "TRANSFEROUT" Then
            cx = "Transferout" : ct = "Transferoutdetail" : cn = "Toutreturndetail" : ch = "'31','32'"
        ElseIf P_Name = "PACKING" Then
            ' Packing slips carry no bill adjustments.
            cx = "Pack" : ct = "Packdetail" : cn = "Packreturndetail" : P_Adj = False
        End If
        cb = Sk_TablesSameField(cx, cx, Con, con1, "")
        by = Sk_TablesSameField(ct, ct, Con, con1, "")
        If P_Ret = True Then bt = Sk_TablesSameField(cn, cn, Con, con1, "")
        sSQL = "Select * From " & cx & " Where Invdate Between #" & p_Dt1 & "# And #" & p_Dt2 & "#"
        If P_Sel = 1 Then
            mSel = Sk_MultiSelectionwindowForOthers(Nothing, "Select Invno From " & cx & " Where Invdate Between #" & p_Dt1 & "# And #" & p_Dt2 & "# Order By Invdate,Invno", "SELECT " & UCase(P_Name), con1)
            If mSel.Trim = "" Then Sk_ExportSaleTout = 0 : Exit Function
            sSQL = sSQL & " And Ltrim(Rtrim(Invno)) In ('" & Join(Split(mSel.Replace("'", "''"), ","), "','") & "')"
        End If
        rs1.Open(sSQL, con1, 3)
        v = rs1.RecordCount
        If v > 0 Then
            p_stp = v + 2
            p_err = 1
            Sk_ShowProgressWnd(p_stp, p_err, "Please Wait !!! Exporting Data - " & P_Name.ToString.ToUpper & "", "Date Wise Export From " + Format(pms.cdt1, "dd/mm/yy") + " To " + Format(pms.cdt2, "dd/mm/yy"), Nothing, True, 1, 6, "&H8000000F")
            While rs1.EOF = False
                If IsDBNull(rs1.Fields("Invno").Value) Then s = "" Else s = rs1.Fields("Invno").Value
                ' A voucher already in P_Db is skipped, so running the same range again adds nothing.
                P_Db.Execute("Update " & cx & " Set Invno = Invno Where Ltrim(Rtrim(Invno)) = '" & s.Trim.Replace("'", "''") & "'")
                r = P_Db.RecordsAffected
                If r = 0 Then
                    If IsDBNull(rs1.Fields("Pcode").Value) Then q = 0 Else q = Val(rs1.Fields("Pcode").Value)
                    If Val(q) > 0 Then Call Sk_CheckExportParty(q, P_Db, P_Db1, Con, con1, P_Tdb)
                    c6.Open("Select Pno1,Taxper From " & ct & " Where Ltrim(Rtrim(Invno)) = '" & s.Trim.Replace("'", "''") & "'", con1, 3)
                    While c6.EOF = False
                        If IsDBNull(c6.Fields("Pno1").Value) Then o = 0 Else o = Val(c6.Fields("Pno1").Value)
                        If IsDBNull(c6.Fields("Taxper").Value) Then n = "" Else n = c6.Fields("Taxper").Value
                        If Val(o) > 0 Then Call Sk_CheckExportProduct(o, P_Db, P_Db1, Con, con1, P_Tdb)
                        If n.Trim <> "" Then Call Sk_CheckExportTaxPlan(n, P_Db, P_Db1, Con, con1, P_Tdb)
                        c6.MoveNext()
                    End While
                    If Not c6 Is Nothing Then c6.Close()
                    P_Db1.Execute("INSERT Into " & cx & " In '" & P_Tdb & "' Select " & cb & " From " & cx & " Where Ltrim(Rtrim(Invno)) = '" & s.Trim.Replace("'", "''") & "'")
                    P_Db1.Execute("INSERT Into " & ct & " In '" & P_Tdb & "' Select " & by & " From " & ct & " Where Ltrim(Rtrim(Invno)) = '" & s.Trim.Replace("'", "''") & "'")
                    If P_Adj = True Then
                        P_Db1.Execute("INSERT Into Adjustvalue In '" & P_Tdb & "' Select " & P_AdjFld & " From Adjustvalue Where Ltrim(Rtrim(Fromno)) = '" & s.Trim.Replace("'", "''") & "' And Val(Type) In (" & ch & ")")
                    End If
                    If m = "" Then m = "'" & s.Replace("'", "''") & "'" Else m = m & ",'" & s.Replace("'", "''") & "'"
                    ' Billed, free and replaced quantities leave stock, per product and batch.
                    c6.Open("Select Pno1,Batchno,Sum(Quantity + Freequantity + Repqty) As Qty From " & ct & " Where Ltrim(Rtrim(Invno)) = '" & s.Trim.Replace("'", "''") & "' Group By Pno1,Batchno", con1, 3)
                    While c6.EOF = False
                        l = Val(c6.Fields("Pno1").Value & "")
                        i = (c6.Fields("Batchno").Value & "").Trim
                        t1 = Val(c6.Fields("Qty").Value & "")
                        P_Db.Execute("UPDATE Stock SET Stock.Quantity = (Stock.Quantity - " & Val(t1) & " ) Where Val(Stock.Pno1) = '" & l & "' And Ltrim(Rtrim(Stock.Batchno)) = '" & i.Replace("'", "''") & "'")
                        c4 = P_Db.RecordsAffected
                        If Val(c4) = 0 Then
                            P_Db1.Execute("INSERT Into Stock In '" & P_Tdb & "' Select Top 1 '" & (0 - Val(t1)) & "' As Quantity," & P_StockFld & " From Stock Where Val(Pno1) = '" & l & "' And Ltrim(Rtrim(Batchno)) = '" & i.Replace("'", "''") & "'")
                        End If
                        c6.MoveNext()
                    End While
                    If Not c6 Is Nothing Then c6.Close()
                    If P_Ret = True Then
                        P_Db1.Execute("INSERT Into " & cn & " In '" & P_Tdb & "' Select " & bt & " From " & cn & " Where Ltrim(Rtrim(Creditno)) = '" & s.Trim.Replace("'", "''") & "'")
                        c6.Open("Select * From " & cn & " Where Ltrim(Rtrim(Creditno)) = '" & s.Trim.Replace("'", "''") & "'", con1, 3)
                        While c6.EOF = False
                            o = Val(c6.Fields("Pno1").Value & "")
                            If Val(o) > 0 Then Call Sk_CheckExportProduct(o, P_Db, P_Db1, Con, con1, P_Tdb)
                            If P_Name <> "PACKING" Then
                                n = c6.Fields("Taxtype").Value & ""
                                If n.Trim <> "" Then Call Sk_CheckExportTaxPlan(n, P_Db, P_Db1, Con, con1, P_Tdb)
                            End If
                            c6.MoveNext()
                        End While
                        If Not c6 Is Nothing Then c6.Close()
                        ' Returned goods of status F come back into stock; other statuses only make sure the batch row exists.
                        c6.Open("Select Pno1,Batchno,Status,Sum(Quantity + Quantityfree) As Qty From " & cn & " Where Ltrim(Rtrim(Creditno)) = '" & s.Trim.Replace("'", "''") & "' Group By Pno1,Batchno,Status", con1, 3)
                        While c6.EOF = False
                            l = Val(c6.Fields("Pno1").Value & "")
                            i = (c6.Fields("Batchno").Value & "").Trim
                            b1 = (c6.Fields("Status").Value & "").Trim
                            If b1 = "F" Then t1 = Val(c6.Fields("Qty").Value & "") Else t1 = 0
                            P_Db.Execute("UPDATE Stock SET Stock.Quantity = (Stock.Quantity + " & Val(t1) & " ) Where Val(Stock.Pno1) = '" & l & "' And Ltrim(Rtrim(Stock.Batchno)) = '" & i.Replace("'", "''") & "'")
                            c4 = P_Db.RecordsAffected
                            If Val(c4) = 0 Then
                                P_Db1.Execute("INSERT Into Stock In '" & P_Tdb & "' Select Top 1 '" & Val(t1) & "' As Quantity," & P_StockFld & " From Stock Where Val(Pno1) = '" & l & "' And Ltrim(Rtrim(Batchno)) = '" & i.Replace("'", "''") & "'")
                            End If
                            c6.MoveNext()
                        End While
                        If Not c6 Is Nothing Then c6.Close()
                    End If
                    e += 1
                End If
                dg = P_Name.ToString.ToUpper & " : " & rs1.Fields("Invno").Value
                c = Sk_SetProgress(dg, p_stp, p_err, True)
                If Val(c) > 0 Then
                    If Trim(m) <> "" Then
                        ' Undo this run: give the stock back before the copied rows are deleted.
                        P_Db.Execute("UPDATE (" & cx & " INNER JOIN " & ct & " ON " & cx & ".Invno = " & ct & ".Invno) INNER JOIN stock ON (" & ct & ".batchno = stock.batchno) AND (" & ct & ".pno1 = stock.pno1) SET stock.quantity = (Stock.quantity + " & ct & ".quantity + " & ct & ".freequantity + " & ct & ".repqty) Where " & cx & ".Invno In (" & m & ")")
                        If P_Ret = True Then
                            P_Db.Execute("UPDATE (" & cx & " INNER JOIN " & cn & " ON " & cx & ".Invno = " & cn & ".creditno) INNER JOIN stock ON (" & cn & ".batchno = stock.batchno) AND (" & cn & ".pno1 = stock.pno1) SET stock.quantity = (Stock.quantity - " & cn & ".quantity - " & cn & ".quantityfree) Where " & cn & ".Status = 'F' And " & cx & ".Invno In (" & m & ")")
                            P_Db.Execute("Delete * From " & cn & " Where Ltrim(Rtrim(Creditno)) In (" & m & ")")
                        End If
                        P_Db.Execute("Delete * From " & cx & " Where Ltrim(Rtrim(Invno)) In (" & m & ")")
                        P_Db.Execute("Delete * From " & ct & " Where Ltrim(Rtrim(Invno)) In (" & m & ")")
                        If P_Adj = True Then
                            P_Db.Execute("Delete * From Adjustvalue Where Ltrim(Rtrim(Fromno)) In (" & m & ") And Val(Type) In (" & ch & ")")
                        End If
                    End If
                    If Not rs1 Is Nothing Then rs1.Close()
                    P_Cancel = True
                    Exit Function
                End If
                rs1.MoveNext()
            End While
            Call Sk_HideProgressWnd()
        End If
        If Not rs1 Is Nothing Then rs1.Close()
        Sk_ExportSaleTout = e
        rs1 = Nothing
        c6 = Nothing
        Exit Function
ErrFunction:
        ' As in Sk_ExportPurTin: a locked or conflicting write is logged and retried after 2 seconds, anything else is logged and passed over.
        My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\operation\errorlog\ModExportDataSaveErr.txt", "  Run Time Ex:(" + Err.Description + ") Fun:Sk_ExportSaleTout" + vbNewLine, True)
        If Err.Description.Contains("currently locked") Or Err.Description.Contains("Could not update") Then
            Threading.Thread.Sleep(2000)
            Resume
        End If
        Resume Next
    End Function
End Module
