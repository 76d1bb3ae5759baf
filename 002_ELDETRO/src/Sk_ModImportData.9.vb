' Copies purchase orders in a date range into the database file named by P_Tdb, optionally limited
' to a set of salespersons. The order headers are read through con1. Each order number not already
' present in P_Db is copied. Before copying, its party, its salesperson and every product on its
' detail lines are passed to the export-check routines. The header, detail and bill-detail rows
' are then inserted with Jet "INSERT INTO ... IN" statements through P_Db1. The function returns
' how many orders were copied.
Imports Microsoft.Office.Interop
Imports PMSWNET.Pms
Imports ADODB
Partial Module Sk_ModImportData
    ''' <summary>
    ''' Because errors jump to ErrPart, which resumes at the next statement, a failing step inside
    ''' an order does not stop the loop. The count may then include orders whose inserts did not
    ''' complete.
    ''' </summary>
    Public Function Sk_ImportPurchaseOrder(ByRef p_Dt1 As Object, ByRef p_Dt2 As Object, ByRef P_Db As Access.Dao.Database, ByRef P_Db1 As Access.Dao.Database, ByRef Con As ADODB.Connection, ByRef con1 As ADODB.Connection, ByRef P_Tdb As Object, ByRef P_StockFld As Object, Optional ByRef P_Salesman As Object = Nothing, Optional ByRef P_STx As Object = Nothing, Optional ByRef P_Cancel As Boolean = False)
        On Error GoTo ErrPart
        Dim I As Integer, M As Integer, Sno As String
        Dim K As Integer, Cnt As Integer, ChkCount As Integer = 0
        Dim ChkDelId As Integer
        Dim ChkQry As String, ChkWhere As String
        Dim BillFldList As String, FldList As String, Fld As Object
        Dim AccName As String
        Dim TotalRecord As Integer
        Dim ChkGrdQry As String
        Dim ChkGrd As Integer
        Dim CloseF As Integer
        Dim clslabel1 As String
        Dim DelIdAry As String
        Dim MTbl As String, SubTbl As String, SubBillTbl As String
        Dim Rs1 As New ADODB.Recordset
        Dim Rs2 As New ADODB.Recordset
        Dim Rs3 As New ADODB.Recordset
        Dim Rs4 As New ADODB.Recordset
        Dim Cmd1 As New ADODB.Command
        Dim SalesmanList As String
        ' Missing arguments become empty strings, so the later Val and ToString calls always have
        ' a value to work on.
        If IsNothing(p_Dt1) = True Then
            p_Dt1 = ""
        End If
        If IsNothing(p_Dt2) = True Then
            p_Dt2 = ""
        End If
        If IsNothing(P_StockFld) = True Then
            P_StockFld = ""
        End If
        If IsNothing(P_Salesman) = True Then
            P_Salesman = ""
        End If
        If IsNothing(P_STx) = True Then
            P_STx = ""
        End If
        MTbl = "CompanyOrder"
        SubTbl = "CompanyOrderdetail"
        SubBillTbl = "CompanyOrderBilldetails"
        Fld = Sk_TablesSameField(MTbl, MTbl, Con, con1, "")
        FldList = Sk_TablesSameField(SubTbl, SubTbl, Con, con1, "")
        BillFldList = Sk_TablesSameField(SubBillTbl, SubBillTbl, Con, con1, "")
        Cmd1.ActiveConnection = con1
        Cmd1.CommandType = ADODB.CommandTypeEnum.adCmdText
        ' The salesperson filter applies only when P_STx is numerically positive and P_Salesman is
        ' non-blank; otherwise every order in the date range is read.
        If Val(P_STx) > 0 And Not P_Salesman.ToString.Trim = "" Then
            SalesmanList = ""
            ' Each comma-separated entry goes through Val, so only numbers reach the IN list. For
            ' example, "3, 7,x" becomes "3,7,0".
            For Each SalesmanNo As String In P_Salesman.ToString.Split(","c)
                If SalesmanList <> "" Then SalesmanList = SalesmanList & ","
                SalesmanList = SalesmanList & Val(SalesmanNo)
            Next
            ChkWhere = "Select * From " & MTbl & " Where date Between ? And ? And Salespersonno In (" & SalesmanList & ")"
            Cmd1.CommandText = ChkWhere
            ' ADO fills the "?" placeholders by position, so Dt1 must be appended before Dt2 to
            ' give the lower and upper bounds of Between.
            Cmd1.Parameters.Append(Cmd1.CreateParameter("Dt1", ADODB.DataTypeEnum.adDate, ADODB.ParameterDirectionEnum.adParamInput, , p_Dt1))
            Cmd1.Parameters.Append(Cmd1.CreateParameter("Dt2", ADODB.DataTypeEnum.adDate, ADODB.ParameterDirectionEnum.adParamInput, , p_Dt2))
            Rs1.Open(Cmd1, , ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        Else
            ChkQry = "Select * From " & MTbl & " Where date Between ? And ?"
            Cmd1.CommandText = ChkQry
            Cmd1.Parameters.Append(Cmd1.CreateParameter("Dt1", ADODB.DataTypeEnum.adDate, ADODB.ParameterDirectionEnum.adParamInput, , p_Dt1))
            Cmd1.Parameters.Append(Cmd1.CreateParameter("Dt2", ADODB.DataTypeEnum.adDate, ADODB.ParameterDirectionEnum.adParamInput, , p_Dt2))
            Rs1.Open(Cmd1, , ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        End If
        ' A static cursor is needed here: with a forward-only cursor, RecordCount would not give
        ' the real number of rows.
        TotalRecord = Rs1.RecordCount
        If TotalRecord > 0 Then
            CloseF = TotalRecord + 2
        End If
        Cnt = 1
        AccName = "Date Wise Import From " & Format(cDt1, "dd/MM/yy") & " To " & Format(cDt2, "dd/MM/yy")
        Do While Rs1.EOF = False
            Sno = Rs1.Fields("Sno").Value

            ' This update changes no data and only tests whether the order number exists in P_Db.
            ' For example, if order 105 is already there, RecordsAffected is 1 and the order is
            ' skipped; if it is absent, it is 0 and the order is copied.
            P_Db.Execute("Update " & MTbl & " Set Sno = Sno Where Sno = (" & Val(Sno) & ")")
            I = P_Db.RecordsAffected
            If I = 0 Then
                K = 0
                ' A party code or salesperson number of zero is not sent to Sk_CheckExportParty.
                ' Both values go through the same party check.
                K = Rs1.Fields("Pcode").Value
                If Val(K) > 0 Then Sk_CheckExportParty(K, P_Db, P_Db1, Con, con1, P_Tdb)
                K = 0
                K = Rs1.Fields("Salespersonno").Value
                If Val(K) > 0 Then Sk_CheckExportParty(K, P_Db, P_Db1, Con, con1, P_Tdb)

                ' This reads the detail lines joined to this one header, so only this order's
                ' products are checked.
                ChkGrdQry = "Select " & SubTbl & ".* From " & MTbl & " INNER JOIN " & SubTbl & " On " & MTbl & ".Sno = " & SubTbl & ".Sno Where " & MTbl & ".Sno = (" & Val(Sno) & ")"
                Rs2.Open(ChkGrdQry, con1, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                ChkGrd = Rs2.RecordCount

                If ChkGrd > 0 Then
                    Do While Rs2.EOF = False
                        M = Rs2.Fields("Pno1").Value
                        If Val(M) > 0 Then Sk_CheckExportProduct(M, P_Db, P_Db1, Con, con1, P_Tdb)
                        Rs2.MoveNext()
                    Loop
                End If
                ' Rs2 is reopened for every order, so it must be closed here. Opening an ADO
                ' recordset that is already open raises an error.
                If Not Rs2 Is Nothing Then Rs2.Close()

                ' The column list from Sk_TablesSameField is used as the SELECT list. The header,
                ' then the detail rows, then the bill-detail rows are appended to the same tables
                ' in the P_Tdb file, each filtered on this Sno.
                P_Db1.Execute("INSERT Into " & MTbl & " In '" & P_Tdb & "' Select " & Fld & " From " & MTbl & " Where Sno = (" & Val(Sno) & ")")
                P_Db1.Execute("INSERT Into " & SubTbl & " In '" & P_Tdb & "' Select " & FldList & " From " & SubTbl & " Where Sno = (" & Val(Sno) & ")")
                P_Db1.Execute("INSERT Into " & SubBillTbl & " In '" & P_Tdb & "' Select " & BillFldList & " From " & SubBillTbl & " Where Sno = (" & Val(Sno) & ")")
                If DelIdAry = "" Then
                    DelIdAry = Val(Sno)
                Else
                    DelIdAry = DelIdAry & "," & Val(Sno)
                End If
                ChkCount = ChkCount + 1
            End If
            clslabel1 = "PUR-ORDER : " & Rs1.Fields("Sno").Value
            If Val(ChkDelId) > 0 Then
                P_Db.Execute("Delete * From " & MTbl & " Where Sno In (" & DelIdAry & ")")
                P_Db.Execute("Delete * From " & SubTbl & " Where Sno In (" & DelIdAry & ")")
                P_Db.Execute("Delete * From " & SubBillTbl & " Where Sno In (" & DelIdAry & ")")
                If Not Rs1 Is Nothing Then Rs1.Close()


                Exit Function
            Else
                Rs1.MoveNext()
            End If

        Loop
        If Not Rs1 Is Nothing Then Rs1.Close()

        ' Only orders that passed the existence check are counted; skipped orders add nothing.
        Sk_ImportPurchaseOrder = ChkCount
        ChkDelId = 0
        ChkCount = 0
        DelIdAry = Nothing
        I = 0
        M = 0
        K = 0
        ChkGrd = 0
        Sno = Nothing
        ChkQry = Nothing
        ChkGrdQry = Nothing
        Cnt = 0
        CloseF = 0
        clslabel1 = Nothing
        ChkWhere = Nothing
        BillFldList = Nothing
        FldList = Nothing
        Fld = Nothing
        AccName = Nothing
        TotalRecord = 0
        MTbl = Nothing
        SubTbl = Nothing
        SubBillTbl = Nothing

        ' The recordset objects are released after Rs1 was closed above. Rs3 and Rs4 were never
        ' opened.
        Rs1 = Nothing
        Rs2 = Nothing
        Rs3 = Nothing
        Rs4 = Nothing
        Exit Function
ErrPart:
        Resume Next
    End Function
End Module
