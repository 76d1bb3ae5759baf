' Copies purchase, transfer-in or challan documents dated within a range from the connected source
' into the database file named by P_Tdb, together with their detail, return, adjustment, size,
' footer and stock rows. Each header row is first checked against P_Db and copied only when no row
' with its Sno is found there. Its parties, products and tax plans are handed to the
' Sk_CheckExport helpers before its rows are inserted. Stock quantities are then moved through
' P_Db, or new stock rows are added in P_Tdb. If the progress window reports a stop, the stock
' changes and rows made for the Sno values exported so far are reversed and deleted through P_Db.
Imports Microsoft.VisualBasic
Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Threading
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports Microsoft.Office.Interop
Imports PMSWNET.SK_ModGlobalForDAO
Partial Module SK_ModExportData
    ''' <summary>
    ''' Returns the number of header rows exported in this call. P_Adj and P_Ret are ByRef, so the
    ''' CHALLAN branch also clears them in the caller. P_Cancel is set to True only when the
    ''' progress window stops the run.
    ''' </summary>
    Public Function Sk_ExportPurTin(ByRef P_Name As Object, ByRef p_Dt1 As Object, ByRef p_Dt2 As Object, ByRef P_Db As Microsoft.Office.Interop.Access.Dao.Database, ByRef P_Db1 As Microsoft.Office.Interop.Access.Dao.Database, ByRef Con As ADODB.Connection, ByRef con1 As ADODB.Connection, ByRef P_Tdb As Object, ByRef P_Adj As Boolean, ByRef P_AdjFld As Object, ByRef P_StockFld As Object, ByRef P_Ret As Boolean, ByRef P_Cancel As Boolean) As Object
        Dim e As Integer
        Dim m As String, w As String, x As String, y As String, ai As String, as1 As String, bg As String, bt As String, ch As String, cn As String, ct As String, cx As String, dg As String
        On Error GoTo ErrFunction
        Dim c As Integer
        Dim b1 As String
        Dim c4 As Integer
        Dim t1 As Double
        Dim i As String
        Dim l As Integer
        Dim n As String
        Dim o As Integer, p As Integer, q As Integer, r As Integer
        Dim s As String
        Dim v As Integer
        Dim by As String, cb As String
        Dim sSQL As String
        Dim p_Action As String
        Dim p_err As Integer, p_stp As Integer
        Dim p_msg As String
        Dim c3 As String, c5 As String
        Dim c6 As ADODB.Recordset = New ADODB.Recordset
        Dim rs1 As ADODB.Recordset = New ADODB.Recordset
        ' P_Name picks the header table (cx), the detail table (ct), the return table (cn) and the
        ' quoted Adjustvalue type list (ch) that the rest of the method builds its SQL from.
        If P_Name = "PURCHASE" Then
            cx = "Purchase"
            ct = "Purchasedetail"
            cn = "Purreturndetail"
            ch = "'6','7'"
        End If
        If P_Name = "TRANSFERIN" Then
            cx = "Transferin"
            ct = "Transferindetail"
            cn = "Tinreturndetail"
            ch = "'8','9'"
        End If
        ' Challans have no return table and no adjustment type list, so returns and adjustments
        ' are forced off. This keeps cn and ch out of every later statement.
        If P_Name = "CHALLAN" Then
            cx = "Challan"
            ct = "Challandetail"
            cn = ""
            P_Adj = False
            P_Ret = False
        End If
        ' Each Sk_TablesSameField result is used below as the column list of an INSERT ... Select,
        ' once for each table that is copied.
        cb = Sk_TablesSameField(cx, cx, Con, con1, "")
        by = Sk_TablesSameField(ct, ct, Con, con1, "")
        If cn.Trim <> "" Then
            bt = Sk_TablesSameField(cn, cn, Con, con1, "")
        End If
        ' Footer, size and Sdatadetail column lists are built only for purchase and transfer-in.
        ' Their copy and delete steps also run only in the matching P_Name branches.
        If P_Name = "PURCHASE" Or P_Name = "TRANSFERIN" Then
            bg = "Footerdetail"
            as1 = Sk_TablesSameField(bg, bg, Con, con1, "")
            ai = "Sdatadetail"
            y = Sk_TablesSameField(ai, ai, Con, con1, "")
            x = "Sizedata"
            w = Sk_TablesSameField(x, x, Con, con1, "")
        End If
        ' The two dates are placed between # signs, the Access date literal form, and compared
        ' against Sdate with an inclusive Between.
        sSQL = "Select * From " & cx & " Where Sdate Between #" & p_Dt1 & "# And #" & p_Dt2 & "#"
        rs1.Open(sSQL, con1, 3)
        v = rs1.RecordCount
        If v > 0 Then
            ' The progress range is two more than the number of header rows found.
            p_stp = v + 2
            p_err = 1
            p_msg = "Date Wise Export From " + Format(pms.cdt1, "dd/mm/yy") + " To " + Format(pms.cdt2, "dd/mm/yy")
            p_Action = "Please Wait !!! Exporting Data - " & P_Name.ToString.ToUpper & ""
            Sk_ShowProgressWnd(p_stp, p_err, p_Action, p_msg, Nothing, True, 1, 6, "&H8000000F")
            ' Each pass handles one header row. The progress step and the stop check run for every
            ' row, whether or not it was exported.
            While rs1.EOF = False
                If IsDBNull(rs1.Fields("Sno").Value) Then
                    s = ""
                Else
                    s = rs1.Fields("Sno").Value
                End If
                ' This update changes no data. It only finds out, through RecordsAffected, whether
                ' P_Db already holds a header with this trimmed Sno.
                P_Db.Execute("Update " & cx & " Set Sno = Sno Where Ltrim(Rtrim(Sno)) = '" & s.Trim & "'")
                r = P_Db.RecordsAffected
                ' Only a header that P_Db does not already hold is exported and counted in e. Rows
                ' that are already there are skipped without further work.
                If r = 0 Then

                    If IsDBNull(rs1.Fields("Pcode").Value) Then
                        q = 0
                    Else
                        q = rs1.Fields("Pcode").Value
                    End If
                    ' The party and, below, each product and tax plan used by the document go to
                    ' the Sk_CheckExport helpers before the document rows are inserted.
                    If Val(q) > 0 Then Call Sk_CheckExportParty(q, P_Db, P_Db1, Con, con1, P_Tdb)
                    ' Detail rows are reached through an inner join on Sno, so detail lines
                    ' without a matching header are not visited.
                    sSQL = "Select " & ct & ".* From " & cx & " INNER JOIN " & ct & " On " & cx & ".Sno = " & ct & ".Sno Where Ltrim(Rtrim(" & cx & ".Sno)) = '" & s.Trim & "'"
                    c6.Open(sSQL, con1, 3)
                    p = c6.RecordCount
                    If p > 0 Then
                        While c6.EOF = False
                            If IsDBNull(c6.Fields("Pno1").Value) Then
                                o = 0
                            Else
                                o = c6.Fields("Pno1").Value
                            End If
                            If IsDBNull(c6.Fields("Taxper").Value) Then
                                n = ""
                            Else
                                n = c6.Fields("Taxper").Value
                            End If
                            If Val(o) > 0 Then Call Sk_CheckExportProduct(o, P_Db, P_Db1, Con, con1, P_Tdb)
                            If n.Trim <> "" Then Call Sk_CheckExportTaxPlan(n, P_Db, P_Db1, Con, con1, P_Tdb)
                            c6.MoveNext()
                        End While
                    End If
                    If Not c6 Is Nothing Then c6.Close()

                    ' Each INSERT ... In copies rows from P_Db1 into the database file at P_Tdb,
                    ' using the column list built earlier for that table.
                    P_Db1.Execute("INSERT Into " & cx & " In '" & P_Tdb & "' Select " & cb & " From " & cx & " Where Ltrim(Rtrim(Sno)) = '" & s.Trim & "'")
                    P_Db1.Execute("INSERT Into " & ct & " In '" & P_Tdb & "' Select " & by & " From " & ct & " Where Ltrim(Rtrim(Sno)) = '" & s.Trim & "'")
                    ' Adjustments are chosen by Fromno and by the numeric Type list in ch. For a
                    ' purchase that means only types 6 and 7 are copied.
                    If P_Adj = True Then
                        P_Db1.Execute("INSERT Into Adjustvalue In '" & P_Tdb & "' Select " & P_AdjFld & " From Adjustvalue Where Ltrim(Rtrim(Fromno)) = '" & LTrim(RTrim(s)) & "' And Val(Type) In (" & ch & ")")
                    End If
                    ' Sdatadetail, Sizedata and Footerdetail tag their rows with PUR or TIN. Each
                    ' table also keys the document number on its own column: Sno, rno or mno.
                    If P_Name = "PURCHASE" Then
                        If y.Trim <> "" Then
                            P_Db1.Execute("INSERT Into " & ai & " In '" & P_Tdb & "' Select " & y & " From " & ai & " Where Ltrim(Rtrim(Sno)) = '" & s.Trim & "' And Stype = 'PUR'")
                        End If
                        If w.Trim <> "" Then
                            P_Db1.Execute("INSERT Into " & x & " In '" & P_Tdb & "' Select " & w & " From " & x & " Where Ltrim(Rtrim(rno)) = '" & s.Trim & "' And recordof = 'PUR'")
                        End If
                        If as1.Trim <> "" Then
                            P_Db1.Execute("INSERT Into " & bg & " In '" & P_Tdb & "' Select " & as1 & " From " & bg & " Where Ltrim(Rtrim(mno)) = '" & s.Trim & "' And Type = 'PUR'")
                        End If
                    ElseIf P_Name = "TRANSFERIN" Then
                        If y.Trim <> "" Then
                            P_Db1.Execute("INSERT Into " & ai & " In '" & P_Tdb & "' Select " & y & " From " & ai & " Where Ltrim(Rtrim(Sno)) = '" & s.Trim & "' And Stype = 'TIN'")
                        End If
                        If w.Trim <> "" Then
                            P_Db1.Execute("INSERT Into " & x & " In '" & P_Tdb & "' Select " & w & " From " & x & " Where Ltrim(Rtrim(rno)) = '" & s.Trim & "' And recordof = 'TIN'")
                        End If
                        If as1.Trim <> "" Then
                            P_Db1.Execute("INSERT Into " & bg & " In '" & P_Tdb & "' Select " & as1 & " From " & bg & " Where Ltrim(Rtrim(mno)) = '" & s.Trim & "' And Type = 'TIN'")
                        End If
                    End If
                    ' m collects every exported Sno as a quoted, comma-separated list, for example
                    ' 'P001','P002'. The rollback below uses it in its In clauses.
                    If m = "" Then
                        m = "'" & s & "'"
                    Else
                        m = m & ",'" & s & "'"
                    End If
                    ' Detail quantities are summed per product and batch. For example, two lines
                    ' for product 12, batch B1, with billed/free/replacement 10/2/0 and 5/0/0 give
                    ' one row with Qty 17.
                    c3 = "Select " & ct & ".Pno1 As Pno1," & ct & ".Batchno As Batchno,Sum(" & ct & ".Qtybilled + " & ct & ".qtyfree + " & ct & ".qtyrepl) As Qty From " & ct & " Where Ltrim(Rtrim(" & ct & ".Sno)) = '" & s.Trim & "' Group By " & ct & ".Pno1," & ct & ".Batchno"
                    c6.Open(c3, con1, 3)
                    v = c6.RecordCount
                    If v > 0 Then
                        While c6.EOF = False
                            If Not IsDBNull(c6.Fields("Pno1").Value) Then
                                If c6.Fields("Pno1").Value <> "" Then
                                    l = (c6.Fields("Pno1").Value)
                                Else
                                    l = 0
                                End If
                            Else
                                l = 0
                            End If
                            If Not IsDBNull(c6.Fields("Batchno").Value) Then
                                If c6.Fields("Batchno").Value <> "" Then
                                    i = (c6.Fields("Batchno").Value)
                                Else
                                    i = ""
                                End If
                            Else
                                i = ""
                            End If
                            ' A null or empty Pno1, Batchno or Qty becomes 0 or an empty string. A
                            ' line with no batch is then matched against stock rows whose batch
                            ' trims to empty.
                            If Not IsDBNull(c6.Fields("Qty").Value) Then
                                If c6.Fields("Qty").Value <> "" Then
                                    t1 = c6.Fields("Qty").Value
                                Else
                                    t1 = 0
                                End If
                            Else
                                t1 = 0
                            End If
                            ' Adds the grouped quantity to the matching stock row in P_Db, so the
                            ' Qty 17 example raises that row by 17.
                            P_Db.Execute("UPDATE Stock SET Stock.Quantity = (Stock.Quantity + " & Val(t1) & " ) Where Val(Stock.Pno1) = '" & l & "' And Ltrim(Rtrim(Stock.Batchno)) = '" & LTrim(RTrim(i)) & "'")
                            c4 = P_Db.RecordsAffected
                            ' When no stock row in P_Db was changed, the first matching stock row
                            ' from P_Db1 is copied into P_Tdb. Its quantity is replaced by the
                            ' grouped amount.
                            If Val(c4) = 0 Then
                                P_Db1.Execute("INSERT Into Stock In '" & P_Tdb & "' Select Top 1 '" & Val(t1) & "' As Quantity," & P_StockFld & " From Stock Where Val(Pno1) = '" & l & "' And Ltrim(Rtrim(Batchno)) = '" & LTrim(RTrim(i)) & "'")
                            End If
                            c6.MoveNext()
                        End While
                    End If
                    If Not c6 Is Nothing Then c6.Close()
                    ' Return rows point back to the document through Creditno rather than Sno.
                    ' They are copied, checked for products and tax types, and then applied to
                    ' stock.
                    If P_Ret = True Then
                        P_Db1.Execute("INSERT Into " & cn & " In '" & P_Tdb & "' Select " & bt & " From " & cn & " Where Ltrim(Rtrim(Creditno)) = '" & s.Trim & "'")
                        ' The return lines' products and tax types go through the same
                        ' Sk_CheckExport helpers as the detail lines. Here the tax value is read
                        ' from Taxtype instead of Taxper.
                        c5 = "Select " & cn & ".* From " & cx & " INNER JOIN " & cn & " On " & cx & ".Sno = " & cn & ".Creditno Where Ltrim(Rtrim(" & cx & ".Sno)) = '" & s.Trim & "'"
                        c6.Open(c5, con1, 3)
                        p = c6.RecordCount
                        If p > 0 Then
                            While c6.EOF = False
                                If IsDBNull(c6.Fields("Pno1").Value) Then
                                    o = 0
                                Else
                                    o = c6.Fields("Pno1").Value
                                End If
                                If IsDBNull(c6.Fields("Taxtype").Value) Then
                                    n = ""
                                Else
                                    n = c6.Fields("Taxtype").Value
                                End If
                                If Val(o) > 0 Then Call Sk_CheckExportProduct(o, P_Db, P_Db1, Con, con1, P_Tdb)
                                If n.Trim <> "" Then Call Sk_CheckExportTaxPlan(n, P_Db, P_Db1, Con, con1, P_Tdb)
                                c6.MoveNext()
                            End While
                        End If
                        If Not c6 Is Nothing Then c6.Close()

                        ' Return quantities and free quantities are summed per product, batch and
                        ' Status, so lines with different statuses stay in separate rows.
                        c6.Open("Select " & cn & ".Pno1 As Pno1 ," & cn & ".Batchno As Batchno," & cn & ".Status As Status,Sum(" & cn & ".Quantity + " & cn & ".quantityfree) As Qty From " & cn & " Where Ltrim(Rtrim(" & cn & ".Creditno)) = '" & LTrim(RTrim(s)) & "' Group By " & cn & ".Pno1," & cn & ".Batchno," & cn & ".Status", con1, 3)
                        v = c6.RecordCount
                        If v > 0 Then
                            While c6.EOF = False
                                If Not IsDBNull(c6.Fields("Pno1").Value) Then
                                    If c6.Fields("Pno1").Value <> "" Then
                                        l = (c6.Fields("Pno1").Value)
                                    Else
                                        l = 0
                                    End If
                                Else
                                    l = 0
                                End If
                                If Not IsDBNull(c6.Fields("Batchno").Value) Then
                                    If c6.Fields("Batchno").Value <> "" Then
                                        i = (c6.Fields("Batchno").Value)
                                    Else
                                        i = ""
                                    End If
                                Else
                                    i = ""
                                End If
                                If Not IsDBNull(c6.Fields("Qty").Value) Then
                                    If c6.Fields("Qty").Value <> "" Then
                                        t1 = c6.Fields("Qty").Value
                                    Else
                                        t1 = 0
                                    End If
                                Else
                                    t1 = 0
                                End If
                                If Not IsDBNull(c6.Fields("Status").Value) Then
                                    If c6.Fields("Status").Value <> "" Then
                                        b1 = c6.Fields("Status").Value
                                    Else
                                        b1 = ""
                                    End If
                                Else
                                    b1 = ""
                                End If

                                ' Only status F takes stock away. Returning 3 units with status F
                                ' lowers the stock row by 3. If there is no stock row, a new one
                                ' is inserted in P_Tdb with Quantity -3.
                                If b1 = "F" Then  '''By Default Stock Return will be damage if U R Selecting F
                                    P_Db.Execute("UPDATE Stock SET Stock.Quantity = (Stock.Quantity - " & Val(t1) & " ) Where Val(Stock.Pno1) = '" & l & "' And Ltrim(Rtrim(Stock.Batchno)) = '" & LTrim(RTrim(i)) & "'")
                                    c4 = P_Db.RecordsAffected
                                    If Val(c4) = 0 Then
                                        t1 = 0 - Val(t1)
                                        P_Db1.Execute("INSERT Into Stock In '" & P_Tdb & "' Select Top 1 '" & Val(t1) & "' As Quantity," & P_StockFld & " From Stock Where Val(Pno1) = '" & l & "' And Ltrim(Rtrim(Batchno)) = '" & LTrim(RTrim(i)) & "'")
                                    End If
                                Else
                                    ' For any other status, this update changes no data and only
                                    ' checks whether the stock row exists. When it is missing, the
                                    ' row is inserted with Quantity 0.
                                    P_Db.Execute("UPDATE Stock SET Stock.Quantity = Stock.Quantity Where Val(Stock.Pno1) = '" & l & "' And Ltrim(Rtrim(Stock.Batchno)) = '" & LTrim(RTrim(i)) & "'")
                                    c4 = P_Db.RecordsAffected
                                    If Val(c4) = 0 Then
                                        t1 = 0
                                        P_Db1.Execute("INSERT Into Stock In '" & P_Tdb & "' Select Top 1 '" & Val(t1) & "' As Quantity," & P_StockFld & " From Stock Where Val(Pno1) = '" & l & "' And Ltrim(Rtrim(Batchno)) = '" & LTrim(RTrim(i)) & "'")
                                    End If
                                End If
                                c6.MoveNext()
                            End While
                        End If
                        If Not c6 Is Nothing Then c6.Close()
                    End If
                    ' e counts only the headers actually exported and becomes the return value.
                    e += 1
                End If
                ' Sk_SetProgress gets the document name and Sno for every row. A result greater
                ' than zero makes the method stop and undo the work.
                dg = P_Name.ToString.ToUpper & " : " & rs1.Fields("Sno").Value
                c = Sk_SetProgress(dg, p_stp, p_err, True)
                ' On a stop, the rows and stock changes listed in m are undone through P_Db before
                ' returning. Documents already handled are not kept.
                If Val(c) > 0 Then
                    If Trim(m) <> "" Then
                        ' Takes each exported detail line's billed, free and replacement quantity
                        ' off its matching stock row. This reverses the additions made through
                        ' P_Db above.
                        P_Db.Execute("UPDATE (" & cx & " INNER JOIN " & ct & " ON " & cx & ".Sno = " & ct & ".Sno) INNER JOIN stock ON (" & ct & ".batchno = stock.batchno) AND (" & ct & ".pno1 = stock.pno1) SET stock.quantity = (Stock.quantity - " & ct & ".qtybilled - " & ct & ".qtyfree - " & ct & ".qtyrepl) Where " & cx & ".Sno In (" & m & ")")
                        If P_Ret = True Then
                            ' Adds the return quantities back to stock for the exported documents'
                            ' returns. Status is not checked here.
                            P_Db.Execute("UPDATE (" & cx & " INNER JOIN " & cn & " ON " & cx & ".Sno = " & cn & ".creditno) INNER JOIN stock ON (" & cn & ".batchno = stock.batchno) AND (" & cn & ".pno1 = stock.pno1) SET stock.quantity = (Stock.quantity + " & cn & ".quantity + " & cn & ".quantityfree) Where " & cx & ".Sno In (" & m & ")")
                        End If
                        ' Deletes the exported headers, details and the related adjustment,
                        ' return, size, footer and Sdatadetail rows through P_Db. The same P_Name
                        ' and P_Adj/P_Ret conditions apply as when they were copied.
                        P_Db.Execute("Delete * From " & cx & " Where Ltrim(Rtrim(Sno)) In (" & m & ")")
                        P_Db.Execute("Delete * From " & ct & " Where Ltrim(Rtrim(Sno)) In (" & m & ")")
                        If P_Adj = True Then
                            P_Db.Execute("Delete * From Adjustvalue Where Ltrim(Rtrim(Fromno)) In (" & m & ") And Val(Type) In (" & ch & ")")
                        End If
                        If P_Ret = True Then
                            P_Db.Execute("Delete * From " & cn & " Where Ltrim(Rtrim(Creditno)) In (" & m & ")")
                        End If
                        If P_Name = "PURCHASE" Then
                            If y.Trim <> "" Then
                                P_Db.Execute("Delete * From " & ai & " Where Ltrim(Rtrim(Sno)) In (" & m & ") And Stype = 'PUR'")
                            End If
                            If w.Trim <> "" Then
                                P_Db.Execute("Delete * From " & x & " Where Ltrim(Rtrim(rno)) In (" & m & ") And recordof = 'PUR'")
                            End If
                            If as1.Trim <> "" Then
                                P_Db.Execute("Delete * From " & bg & " Where Ltrim(Rtrim(mno)) In (" & m & ") And Type = 'PUR'")
                            End If
                        ElseIf P_Name = "TRANSFERIN" Then
                            If y.Trim <> "" Then
                                P_Db.Execute("Delete * From " & ai & " Where Ltrim(Rtrim(Sno)) In (" & m & ") And Stype = 'TIN'")
                            End If
                            If w.Trim <> "" Then
                                P_Db.Execute("Delete * From " & x & " Where Ltrim(Rtrim(rno)) In (" & m & ") And recordof = 'TIN'")
                            End If
                            If as1.Trim <> "" Then
                                P_Db.Execute("Delete * From " & bg & " Where Ltrim(Rtrim(mno)) In (" & m & ") And Type = 'TIN'")
                            End If
                        End If
                    End If
                    ' The stop path closes the header recordset and sets P_Cancel, then leaves the
                    ' method. In this path the return value is not assigned and Sk_HideProgressWnd
                    ' is not called.
                    If Not rs1 Is Nothing Then rs1.Close()
                    P_Cancel = True
                    Exit Function
                End If
                rs1.MoveNext()
            End While
            ' The progress window is opened and hidden only when the date range returned at least
            ' one header row.
            Call Sk_HideProgressWnd()
        End If
        If Not rs1 Is Nothing Then rs1.Close()
        ' The return value is set from e before the locals are reset, so the cleanup that follows
        ' does not change the count returned.
        Sk_ExportPurTin = e
        c = 0
        e = 0
        b1 = Nothing
        c4 = 0
        t1 = 0
        i = Nothing
        l = 0
        m = Nothing
        n = Nothing
        o = 0
        p = 0
        q = 0
        r = 0
        s = Nothing
        p_msg = Nothing
        v = 0
        w = Nothing
        x = Nothing
        y = Nothing
        ai = Nothing
        as1 = Nothing
        bg = Nothing
        bt = Nothing
        by = Nothing
        cb = Nothing
        ch = Nothing
        cn = Nothing
        ct = Nothing
        cx = Nothing
        dg = Nothing
        p_stp = 0
        p_err = 0
        rs1 = Nothing
        c6 = Nothing
        Exit Function
' Every runtime error in the method lands here. The message is appended to
' ModExportDataSaveErr.txt under the application's operation\errorlog folder.
ErrFunction:
        Dim ex As Object = New StackTrace(Err.GetException, True)
        ' t3 keeps the last eight characters of the stack trace text, and t2 ends with the method
        ' name of the last frame only, because each pass of the loop overwrites it.
        Dim t3 As String = Microsoft.VisualBasic.Right(ex.ToString, 8)
        Dim t2 As String = ""
        For Each sf As StackFrame In ex.GetFrames
            t2 = sf.GetMethod.Name & vbNewLine
        Next
        ' Lock and "Could not update" errors are logged. After a two-second pause, the failed
        ' statement is run again. This repeats for as long as the error message keeps matching.
        If Err.Description.Contains("currently locked") Or Err.Description.Contains("Could not update") Then
            My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\operation\errorlog\ModExportDataSaveErr.txt", "  LN: -" + t3 + Err.Number.ToString + " -Run Time Ex:(" + Err.Description + ") Fun:" + t2 + vbNewLine, True)
            Threading.Thread.Sleep(2000)
            Resume
        End If
        ' Any other error is logged, and the method continues with the statement after the one
        ' that failed. A failed row is therefore skipped, and export goes on.
        My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\operation\errorlog\ModExportDataSaveErr.txt", "  LN: -" + t3 + Err.Number.ToString + " -Run Time Ex:(" + Err.Description + ") Fun:" + t2 + vbNewLine, True)
        Resume Next
    End Function
End Module
