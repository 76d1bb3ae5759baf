Imports System.Data.OleDb
Public Class PmsClsPrevDetailF2F3
    ''' <summary>
    ''' Builds the archive database file name from a company database name by taking everything
    ''' after the first "S" (case-insensitive) in the name without its extension. For example,
    ''' "ABCS12.accdb" gives the name "ABCS12", an "S" at index 3 and the suffix "12", so the result
    ''' is "PmsArAi12.accdb". An empty string means no archive name could be built, and both callers
    ''' in asLoadSaleQtyF2DataTable skip that database.
    ''' </summary>
    Private Function dmBuildArchiveDbName(ByVal sourceFileName As String) As String
        Dim sourceNameNoExt As String = IO.Path.GetFileNameWithoutExtension(sourceFileName)
        If String.IsNullOrWhiteSpace(sourceNameNoExt) Then Return String.Empty
        Dim archiveIndex As Integer = sourceNameNoExt.ToUpperInvariant().IndexOf("S"c)
        ' No "S" (index -1), or an "S" as the last character, leaves no suffix, so the function
        ' returns empty instead of calling Substring past the end.
        If archiveIndex < 0 OrElse archiveIndex >= sourceNameNoExt.Length - 1 Then Return String.Empty
        Dim archiveSuffix As String = sourceNameNoExt.Substring(archiveIndex + 1).Trim()
        ' A suffix made only of spaces trims to nothing, so it is treated the same as a missing
        ' suffix.
        If archiveSuffix.Length = 0 Then Return String.Empty
        Return "PmsArAi" & archiveSuffix & ".accdb"
    End Function
    ''' <summary>
    ''' Looks up the most recent purchase or transfer-in line for party pcode and item pno1, and
    ''' fills the labels of obj with it. If the current database has no such line, it searches the
    ''' company databases. If a row is found, obj is moved to (LeftPos, topPos) and made visible.
    ''' Any exception is caught and ends the method silently, leaving obj's labels set as far as the
    ''' code got.
    ''' </summary>
    Public Sub PmsShowTransactionPreviousDetail(ByVal FormType As String, ByVal pcode As Long, ByVal pno1 As Long, ByVal obj As pmsPrevDetailF2F3, ByVal topPos As Integer, ByVal LeftPos As Integer)
        Try
            Dim wsqlOleDb As Data.OleDb.OleDbConnection
            wsqlOleDb = New OleDbConnection
            Dim compDbPath As String = String.Empty
            Dim i As Integer
            Dim cn As New OleDbConnection(ADOStrcnn)
            Dim tSql As String = String.Empty
            Dim STRDISPER As String = String.Empty
            ' CHALLAN and PURCHASE run the same query on purchase tables. Any other FormType
            ' leaves tSql empty, so the Fill below throws and the Catch ends the method.
            If FormType.ToUpper = "CHALLAN" Then
                ' TOP 1 with sdate descending, then val(sno) descending, picks the latest
                ' document. Numeric sno order breaks ties between documents on the same date.
                tSql = "select top 1  s.sno,s.sdate,s.pcode,sd.scheme,sd.qtybilled,sd.qtyfree,sd.actualrate,sd.purchaserate,sd.batchtoprint,sd.discountper,sd.taxper,sd.mrp,0 as disqty,0 as discountrs,0 as disfornet,sd.netrate,sd.discount1,sd.discount2,sd.discount3,sd.discount4,s.invno,s.invdate  from purchase s inner join purchasedetail sd on s.sno=sd.sno where s.pcode =" & pcode & " and sd.pno1=" & pno1 & " order by s.sdate desc,val(s.sno) desc"
            ElseIf FormType.ToUpper = "PURCHASE" Then
                tSql = "select top 1  s.sno,s.sdate,s.pcode,sd.scheme,sd.qtybilled,sd.qtyfree,sd.actualrate,sd.purchaserate,sd.batchtoprint,sd.discountper,sd.taxper,sd.mrp,0 as disqty,0 as discountrs,0 as disfornet,sd.netrate,sd.discount1,sd.discount2,sd.discount3,sd.discount4,s.invno,s.invdate  from purchase s inner join purchasedetail sd on s.sno=sd.sno where s.pcode =" & pcode & " and sd.pno1=" & pno1 & " order by s.sdate desc,val(s.sno) desc"
            ElseIf FormType.ToUpper = "TRANSFERIN" Then
                tSql = "select top 1  s.sno,s.sdate,s.pcode,sd.scheme,sd.qtybilled,sd.qtyfree,sd.actualrate,sd.purchaserate,sd.batchtoprint,sd.discountper,sd.taxper,sd.mrp,0 as disqty,0 as discountrs,0 as disfornet,sd.netrate,sd.discount1,sd.discount2,sd.discount3,sd.discount4,s.invno,s.invdate  from transferin s inner join transferindetail sd on s.sno=sd.sno where s.pcode =" & pcode & " and sd.pno1=" & pno1 & " order by s.sdate desc,val(s.sno) desc"
            End If
            ' The adapter opens and closes the connection itself during Fill, so cn is never
            ' opened explicitly.
            Dim cmdSearch As New OleDb.OleDbDataAdapter(tSql, cn)
            Dim dtsearch As New DataTable
            cmdSearch.Fill(dtsearch)
            ' When the current database has nothing, the same query is tried against each company
            ' database in turn.
            If dtsearch.Rows.Count = 0 Then
                Dim RecCnt As Integer = 0
                ' Called with Nothing, CompanyListReturn gives the highest company index. The loop
                ' uses that index as its start.
                Dim Cmpy As Integer = CompanyListReturn(Nothing)
                ' Walks from the highest index down to 1, and stops at the first database that
                ' returns a row.
                For i = Cmpy To 1 Step -1
                    compDbPath = CompanyListReturn(i)
                    compDbPath = Module1.WArea & compDbPath
                    wsqlOleDb = New OleDbConnection("Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & compDbPath & ".accdb;Persist Security Info=False;Jet OLEDB:Database Password=" & D_pwd)
                    ' The connection object is created before the file check. A missing .accdb
                    ' file is skipped before any query runs on it.
                    If IO.File.Exists(compDbPath & ".accdb") = False Then GoTo NxtComp
                    cmdSearch = New OleDb.OleDbDataAdapter(tSql, wsqlOleDb)
                    ' Fill appends into the same table. The table was empty until now, so the
                    ' first database that returns data provides row 0.
                    cmdSearch.Fill(dtsearch)
                    If dtsearch.Rows.Count > 0 Then
                        RecCnt = 1
                        Exit For
                    End If
NxtComp:
                Next i
                wsqlOleDb.Dispose()
                ' No database had a matching line, so obj is left hidden and unchanged.
                If RecCnt = 0 Then
                    Exit Sub
                End If
            End If
            If dtsearch.Rows.Count > 0 Then
                ' Joins the positive discount parts with " + ". For example, discount1 10,
                ' discount2 0 and discount3 5 give "10 + 5".
                If Val(dtsearch.Rows(0)("discount1").ToString) > 0 Then
                    STRDISPER = dtsearch.Rows(0)("discount1").ToString
                End If
                If Val(dtsearch.Rows(0)("discount2").ToString) > 0 Then
                    STRDISPER = STRDISPER & " + " & dtsearch.Rows(0)("discount2").ToString
                End If
                If Val(dtsearch.Rows(0)("discount3").ToString) > 0 Then
                    STRDISPER = STRDISPER & " + " & dtsearch.Rows(0)("discount3").ToString
                End If
                If Val(dtsearch.Rows(0)("discount4").ToString) > 0 Then
                    STRDISPER = STRDISPER & " + " & dtsearch.Rows(0)("discount4").ToString
                End If
                ' Shows billed and free quantity together, for example "10 + 2".
                obj.lblQty.Text = dtsearch.Rows(0)("qtybilled").ToString + " + " + dtsearch.Rows(0)("qtyfree").ToString
                obj.lblScheme.Text = dtsearch.Rows(0)("scheme").ToString()
                obj.lblRate.Text = Format(Val(dtsearch.Rows(0)("purchaserate").ToString), "0.00")
                obj.lblNetRate.Text = Format(Val(dtsearch.Rows(0)("netrate").ToString), "0.00")
                If STRDISPER.Trim <> "" Then
                    ' The total discount percent comes first, with its parts in brackets. For
                    ' example, 12.5 with parts "10 + 5" gives "12.50(10 + 5)".
                    obj.lblDiscount.Text = Format(Val(dtsearch.Rows(0)("discountper").ToString), "0.00") & "(" & STRDISPER & ")"
                Else
                    obj.lblDiscount.Text = Format(Val(dtsearch.Rows(0)("discountper").ToString), "0.00")
                End If
                obj.lblTaxPlan.Text = dtsearch.Rows(0)("taxper").ToString()
                obj.lblMrp.Text = Format(Val(dtsearch.Rows(0)("mrp").ToString), "0.00")
                ' A WinForms label shows "&&" as a single "&" by default, so this reads as "sno &
                ' date" on screen.
                obj.lblSnoSdate.Text = dtsearch.Rows(0)("sno").ToString + " && " + Format(dtsearch.Rows(0)("sdate"), "dd/MM/yy")
                ' The invoice date can be null, and Format is applied only when a date is present.
                ' Otherwise just the invoice number is shown.
                If IsDBNull(dtsearch.Rows(0)("invdate")) = False Then
                    obj.lblInvNoDate.Text = dtsearch.Rows(0)("invno").ToString + " && " + Format(dtsearch.Rows(0)("invdate"), "dd/MM/yy")
                Else
                    obj.lblInvNoDate.Text = dtsearch.Rows(0)("invno").ToString
                End If
                obj.lblDiscAmt.Text = dtsearch.Rows(0)("disfornet").ToString()
                obj.lblDis1.Text = dtsearch.Rows(0)("discount1").ToString()
                obj.lblDis2.Text = dtsearch.Rows(0)("discount2").ToString()
                obj.lblDis3.Text = dtsearch.Rows(0)("discount3").ToString()
                obj.lblDis4.Text = dtsearch.Rows(0)("discount4").ToString()
                ' The position is set before Visible, so the panel appears directly at the
                ' requested place.
                obj.Top = topPos
                obj.Left = LeftPos
                obj.Visible = True
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Copies the values from a dictionary built by asLoadSaleQtyF2DataTable into the labels of
    ''' FrameContainer, then positions and shows it. Nothing happens if the frame is already
    ''' visible. A missing key leaves its label with its previous text. On Error Resume Next skips
    ''' any statement that fails and moves to the next.
    ''' </summary>
    Public Sub asLoadSaleQtyF2(ByVal dicVal As Dictionary(Of String, Object), ByVal FrameContainer As pmsSaleQuantityF2F3Detail, ByVal topPos As Integer, ByVal LeftPos As Integer)
        On Error Resume Next
        If FrameContainer.Visible = False Then
            If dicVal.ContainsKey("qty") Then
                FrameContainer.lblQty.Text = dicVal.Item("qty").ToString
            End If
            If dicVal.ContainsKey("inv") Then
                FrameContainer.lblInv.Text = dicVal.Item("inv").ToString
            End If
            If dicVal.ContainsKey("scheme") Then
                FrameContainer.lblScheme.Text = dicVal.Item("scheme").ToString
            End If
            If dicVal.ContainsKey("rate") Then
                FrameContainer.lblRate.Text = dicVal.Item("rate").ToString
            End If
            If dicVal.ContainsKey("dis1") Then
                FrameContainer.lblDis1.Text = dicVal.Item("dis1").ToString
            End If
            If dicVal.ContainsKey("dis2") Then
                FrameContainer.lblDis2.Text = dicVal.Item("dis2").ToString
            End If
            If dicVal.ContainsKey("dis3") Then
                FrameContainer.lblDis3.Text = dicVal.Item("dis3").ToString
            End If
            If dicVal.ContainsKey("dis4") Then
                FrameContainer.lblDis4.Text = dicVal.Item("dis4").ToString
            End If
            If dicVal.ContainsKey("dis") Then
                FrameContainer.lblDiscount.Text = dicVal.Item("dis").ToString
            End If
            If dicVal.ContainsKey("tax") Then
                FrameContainer.lblTaxPlan.Text = dicVal.Item("tax").ToString
            End If
            If dicVal.ContainsKey("mrp") Then
                FrameContainer.lblMrp.Text = dicVal.Item("mrp").ToString
            End If
            If dicVal.ContainsKey("disqty") Then
                ' The "disqty" entry holds the discount quantity together with the rupee discount,
                ' and it is shown in lblDisRs.
                FrameContainer.lblDisRs.Text = dicVal.Item("disqty").ToString
            End If
            If dicVal.ContainsKey("disamt") Then
                FrameContainer.lblDiscAmt.Text = dicVal.Item("disamt").ToString
            End If
            If dicVal.ContainsKey("netrate") Then
                FrameContainer.lblNetRate.Text = dicVal.Item("netrate").ToString
            End If
            FrameContainer.Top = topPos
            FrameContainer.Left = LeftPos
            ' Marks the frame with "1" in AccessibleDescription before it is shown.
            FrameContainer.AccessibleDescription = "1"
            ' Brings the frame in front of its sibling controls so the other controls do not cover
            ' it.
            FrameContainer.BringToFront()
            FrameContainer.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' When autoShow is True, finds the latest sale, transfer-out or pack line for party pcode and
    ''' item pno1 in an archive database. It returns a dictionary of display strings whose keys
    ''' match what asLoadSaleQtyF2 reads. When autoShow is False, the function returns Nothing. The
    ''' optional asCrit argument is replaced by a stored setting. On Error Resume Next lets failing
    ''' statements be skipped.
    ''' </summary>
    Public Function asLoadSaleQtyF2DataTable(ByVal FormType As String, ByVal pcode As Long, ByVal pno1 As Long, ByVal mDisLvl As Integer, Optional ByVal isMultiDis As Boolean = False, Optional ByVal autoShow As Boolean = False, Optional ByVal asCrit As Integer = 0) As Dictionary(Of String, Object)
        On Error Resume Next
        If autoShow Then
            Dim FreeActual As Integer
            Dim xFree As Double
            Dim xFreeActual As Double
            Dim Quantity As Double
            Dim Free As Double
            Dim Qty As Object = ""
            Dim CompCnt As Object
            Dim sqlSearch As String = String.Empty
            Dim dValue As String = String.Empty
            Dim sqlDR As System.Data.OleDb.OleDbDataReader
            Dim sqlCOMM As System.Data.OleDb.OleDbCommand
            Dim newRecord As Boolean = False
            Dim sqlSaleStr As String = String.Empty
            Dim dicValue As New Dictionary(Of String, Object)

            Dim sSrcDB As String
            Dim sFolder As String
            Dim strDBGMSW As String
            Dim sArchiveDB As String

            ' The archive database is derived from the current fileName through
            ' dmBuildArchiveDbName. If no name can be built, the function returns Nothing.
            sSrcDB = fileName & ".accdb"
            sFolder = IO.Path.GetFileNameWithoutExtension(sSrcDB)
            If String.IsNullOrWhiteSpace(sFolder) Then Return Nothing
            sArchiveDB = dmBuildArchiveDbName(sSrcDB)
            If sArchiveDB.Length = 0 Then Return Nothing

            ' When RunFromNode is set, a copy of the archive in the application folder is used if
            ' one exists. Otherwise the copy in WArea is used.
            If RunFromNode Then
                If IO.File.Exists(Application.StartupPath & "\" & sArchiveDB) Then
                    strDBGMSW = Application.StartupPath & "\" & sArchiveDB & ";"
                Else
                    strDBGMSW = WArea & "\" & sArchiveDB & ";"
                End If
            Else
                strDBGMSW = WArea & "\" & sArchiveDB & ";"
            End If
            ' strDBGMSW already ends in ";", which ends the Data Source part of the connection
            ' string.
            sqlSaleStr = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & strDBGMSW & " Persist Security Info=False;Jet OLEDB:Database Password=" & D_pwd
            Dim sqlComp As New OleDbConnection(sqlSaleStr)
            sqlComp.Open()
            ' The setting row with fieldname1 "QtyDetailOnF2" decides asCrit. Its fieldvalue1 text
            ' is converted implicitly to an integer, and a missing or zero value becomes 1.
            asCrit = 0
            Dim aryTextFilesNew() As DataRow = GetParameter2DataTable("fieldname1='QtyDetailOnF2'", False, 0, False)
            If aryTextFilesNew.Length > 0 Then
                asCrit = aryTextFilesNew(0)("fieldvalue1").ToString()
            End If
            If asCrit = 0 Then
                asCrit = 1 'By Default
            End If
            sqlSearch = ""
            ' With asCrit 2, each inner TOP 1 takes the latest sale line and the latest
            ' transfer-out line. UNION ALL combines them, and the outer TOP 1 keeps whichever is
            ' newer by invdate and then InvTime. FormType is ignored in this case.
            If asCrit = 2 Then
                sqlSearch = "select TOP 1 invno,invdate,pcode,scheme,quantity,freequantity,orgrate,rate,batchtoprint,discountper,taxper,mrp,disqty,discountrs,disfornet,recpos,iType,netrate,discount1,discount2,discount3,discount4 from " &
                    "( select * from (" &
                    "select TOP 1 s.invno,s.invdate,s.pcode,sd.scheme,sd.quantity,sd.freequantity,sd.orgrate,sd.rate, sd.batchtoprint,sd.discountper,sd.taxper,sd.mrp,sd.disqty,sd.discountrs,sd.disfornet,sd.recpos,'SALE' AS iType,sd.netrate,sd.discount1, sd.discount2,sd.discount3,sd.discount4,s.InvTime AS SortInvTime " &
                    " from sale s inner join saledetail sd on s.invno=sd.invno where s.pcode =" & pcode & " And sd.pno1=" & pno1 & " order by s.invdate desc,s.InvTime desc ) as SaleLast" &
                    " union all " &
                    "select * from (select TOP 1 s.invno,s.invdate,s.pcode,sd.scheme,sd.quantity,sd.freequantity,sd.orgrate,sd.rate, sd.batchtoprint,sd.discountper,sd.taxper,sd.mrp,sd.disqty,sd.discountrs,sd.disfornet,sd.recpos,'TOUT' AS iType,sd.netrate,sd.discount1, sd.discount2,sd.discount3,sd.discount4,s.InvTime AS SortInvTime " &
                    " from transferout s inner join transferoutdetail sd on s.invno=sd.invno where s.pcode =" & pcode & " And sd.pno1=" & pno1 & " order by s.invdate desc,s.InvTime desc ) as ToutLast) as LastSaleTout" &
                    " order by invdate desc,SortInvTime desc"
            Else
                ' With asCrit 1 or 3, FormType picks the table. SALE always reads sales. TOUT
                ' reads sales for 1 and transfer-outs for 3. PACK reads packs, with disqty and
                ' disfornet fixed at 0. Any other combination leaves sqlSearch empty.
                If asCrit = 1 Or asCrit = 3 Then
                    If FormType = "SALE" Then
                        sqlSearch = "select TOP 1 'SALE' AS iType,s.invno,s.invdate,s.pcode,sd.scheme,sd.quantity,sd.freequantity,sd.orgrate,sd.rate," &
                       " sd.batchtoprint,sd.discountper,sd.taxper,sd.mrp,sd.disqty,sd.discountrs, sd.disfornet,sd.recpos,sd.netrate,sd.discount1,sd.discount2,sd.discount3,sd.discount4" &
                       " from sale s inner join saledetail sd on s.invno=sd.invno where s.pcode =" & pcode & " And sd.pno1=" & pno1 & " order by s.invdate desc,sd.recpos desc"
                    ElseIf FormType = "TOUT" Then
                        If asCrit = 1 Then
                            sqlSearch = "select TOP 1 'SALE' AS iType,s.invno,s.invdate,s.pcode,sd.scheme,sd.quantity,sd.freequantity,sd.orgrate,sd.rate," &
                           " sd.batchtoprint,sd.discountper,sd.taxper,sd.mrp,sd.disqty,sd.discountrs, sd.disfornet,sd.recpos,sd.netrate,sd.discount1,sd.discount2,sd.discount3,sd.discount4" &
                           " from sale s inner join saledetail sd on s.invno=sd.invno where s.pcode =" & pcode & " And sd.pno1=" & pno1 & " order by s.invdate desc,sd.recpos desc"
                        Else
                            sqlSearch = " select TOP 1 'TOUT' AS iType,s.invno,s.invdate,s.pcode,sd.scheme,sd.quantity,sd.freequantity,sd.orgrate,sd.rate," &
                        " sd.batchtoprint,sd.discountper,sd.taxper,sd.mrp,sd.disqty,sd.discountrs, sd.disfornet,sd.recpos,sd.netrate,sd.discount1, sd.discount2,sd.discount3,sd.discount4" &
                        " from transferout s inner join transferoutdetail sd on s.invno=sd.invno where s.pcode =" & pcode & " And sd.pno1=" & pno1 & " order by s.invdate desc,sd.recpos desc"
                        End If
                    ElseIf FormType = "PACK" Then
                        sqlSearch = " select TOP 1 'PACK' AS iType,s.invno,s.invdate,s.pcode,sd.scheme,sd.quantity,sd.freequantity,sd.orgrate,sd.rate," &
                        " sd.batchtoprint,sd.discountper,sd.taxper,sd.mrp,0 AS disqty,sd.discountrs, 0 AS disfornet,sd.recpos,sd.netrate,sd.discount1,sd.discount2,sd.discount3,sd.discount4" &
                        " from PACK s inner join packdetail sd on s.invno=sd.invno where s.pcode =" & pcode & " and sd.pno1=" & pno1 & " order by s.invdate desc,sd.recpos desc"
                    End If
                End If

            End If
            sqlCOMM = New OleDbCommand(sqlSearch, sqlComp)
            sqlDR = sqlCOMM.ExecuteReader()
            If sqlDR.HasRows Then
                newRecord = True
            End If
            ' If the current archive has no row, the archives of the company databases are tried,
            ' from the highest index downward.
            If newRecord = False Then
                Dim sFilenames As String = String.Empty
                Dim fileSno As Integer = 0
                For CompCnt = CompanyListReturn(Nothing) To 1 Step -1
                    ' fileSno counts only the archives that were actually opened and had no row,
                    ' so at most two existing archives are searched. Missing files do not count.
                    If fileSno = 2 Then
                        Exit For
                    End If
                    sFilenames = CompanyListReturn(CompCnt)
                    sSrcDB = sFilenames
                    sFolder = IO.Path.GetFileNameWithoutExtension(sSrcDB)
                    If String.IsNullOrWhiteSpace(sFolder) Then Continue For
                    sArchiveDB = dmBuildArchiveDbName(sFilenames)
                    If sArchiveDB.Length = 0 Then Continue For
                    strDBGMSW = WArea & "\" & sArchiveDB & ";"

                    ' An archive missing from WArea is skipped, even when RunFromNode would pick
                    ' the application folder copy below.
                    If IO.File.Exists(Replace(strDBGMSW, ";", "")) Then
                        'Do Nothing
                    Else
                        GoTo NxtKbFiles
                    End If
                    If RunFromNode Then
                        If IO.File.Exists(Application.StartupPath & "\" & sArchiveDB) Then
                            strDBGMSW = Application.StartupPath & "\" & sArchiveDB & ";"
                        Else
                            strDBGMSW = WArea & "\" & sArchiveDB & ";"
                        End If
                    Else
                        strDBGMSW = WArea & "\" & sArchiveDB & ";"
                    End If
                    sqlSaleStr = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & strDBGMSW & " Persist Security Info=False;Jet OLEDB:Database Password=" & D_pwd
                    Dim newsqlComp As New OleDbConnection(sqlSaleStr)
                    newsqlComp.Open()
                    sqlCOMM = New OleDbCommand(sqlSearch, newsqlComp)
                    sqlDR = sqlCOMM.ExecuteReader()
                    If sqlDR.HasRows = True Then
                        newRecord = True
                        Exit For
                    End If
                    fileSno = fileSno + 1
NxtKbFiles:
                Next
            End If
            ' sqlDR is the last reader opened, either from the current archive or from the company
            ' archive where the loop stopped. Only its first row is used.
            If sqlDR.HasRows = True Then
                sqlDR.Read()
                Qty = ""
                ' Val("") is 0, so Qty becomes the quantity alone. Str adds a leading space for
                ' positive numbers, and the trims remove it.
                If Len(sqlDR.Item("quantity")) > 0 Then
                    Qty = Trim(Val(Qty) + LTrim(RTrim(Str(sqlDR.Item("quantity")))))
                End If
                ' Appends the free quantity, so 10 billed and 2 free give "10+2".
                If Len(LTrim(RTrim(Str(sqlDR.Item("freequantity"))))) > 0 Then
                    Qty = Qty + "+" + LTrim(RTrim(Str(sqlDR.Item("freequantity"))))
                End If
                dicValue.Add("qty", Qty)
                ' "tSno" is always added empty, and asLoadSaleQtyF2 does not read it.
                dicValue.Add("tSno", "")
                dValue = ""
                dValue = sqlDR.Item("invno")
                ' The iType column set in the query chooses the prefix, for example "(S) 123
                ' 05/03/24" for a sale.
                If sqlDR.Item("itype") = "SALE" Then
                    dicValue.Add("inv", "(S) " & sqlDR.Item("invno") + " " + Format(sqlDR.Item("invdate"), "dd/MM/yy"))
                ElseIf sqlDR.Item("itype") = "TOUT" Then
                    dicValue.Add("inv", "(T) " & sqlDR.Item("invno") + " " + Format(sqlDR.Item("invdate"), "dd/MM/yy"))
                ElseIf sqlDR.Item("itype") = "PACK" Then
                    dicValue.Add("inv", "(P) " & sqlDR.Item("invno") + " " + Format(sqlDR.Item("invdate"), "dd/MM/yy"))
                End If
                ' A stored scheme text is used as it is. Otherwise a scheme is derived from the
                ' quantity and free quantity, or "No Scheme" is used when there are no free goods.
                If Len(LTrim(RTrim(sqlDR.Item("scheme")))) > 0 Then
                    dicValue.Add("scheme", LTrim(RTrim(sqlDR.Item("scheme"))))
                Else
                    If sqlDR.Item("freequantity") > 0 Then
                        If sqlDR.Item("quantity") = Int(sqlDR.Item("quantity")) Or sqlDR.Item("freequantity") = Int(sqlDR.Item("freequantity")) Then
                            xFree = Int(sqlDR.Item("quantity"))
                            xFreeActual = Int(sqlDR.Item("freequantity"))
                            ' Reduction is done only when both quantities are whole numbers.
                            ' Otherwise both are shown with Format "#####.0#", so 2.5 shows as
                            ' "2.5".
                            If xFree = sqlDR.Item("quantity") And xFreeActual = sqlDR.Item("freequantity") Then
                                xFree = Int(sqlDR.Item("quantity"))
                                xFreeActual = Int(sqlDR.Item("freequantity"))
                                If xFree < xFreeActual Then
                                    FreeActual = xFree
                                Else
                                    FreeActual = xFreeActual
                                End If
                                ' For example, quantity 10 and free 2 give FreeActual 2. Since 10
                                ' Mod 2 is 0, the ratio becomes 5 and 1, and the loop finds no
                                ' common divisor of 5 and 1, so the scheme is "5+1".
                                If xFree Mod xFreeActual = 0 Then
                                    xFree = xFree / xFreeActual
                                    xFreeActual = 1
                                End If
                                Quantity = xFree
                                Free = xFreeActual
                                ii = 2
                                ' Each divisor ii from 2 up to FreeActual, the smaller original
                                ' quantity, is tried once. Both numbers are divided when ii
                                ' divides both.
                                Do Until ii > FreeActual
                                    If Quantity Mod ii = 0 And Free Mod ii = 0 Then
                                        Quantity = Quantity / ii
                                        Free = Free / ii
                                        ii = ii + 1
                                    Else
                                        ii = ii + 1
                                    End If
                                Loop
                            Else
                                Quantity = Format(sqlDR.Item("quantity"), "#####.0#")
                                Free = Format(sqlDR.Item("freequantity"), "#####.0#")
                            End If
                        Else
                            Quantity = Format(sqlDR.Item("quantity"), "#####.0#")
                            Free = Format(sqlDR.Item("freequantity"), "#####.0#")
                        End If
                        dicValue.Add("scheme", LTrim(RTrim(Quantity)) + "+" + LTrim(RTrim(Free)))
                    Else
                        dicValue.Add("scheme", "No Scheme")
                    End If
                End If
                ' The original rate is used when it is positive, and the stored rate otherwise.
                If sqlDR.Item("orgrate") > 0 Then
                    dicValue.Add("rate", DecimalUpto24Num(sqlDR.Item("orgrate")))
                Else
                    dicValue.Add("rate", DecimalUpto24Num(sqlDR.Item("rate")))
                End If
                ' A discount level of 0 forces the single-percent display, even when isMultiDis
                ' was passed as True.
                If mDisLvl = 0 Then : isMultiDis = False : End If
                If isMultiDis = True Then
                    Dim DisStr As String = String.Empty
                    ' Levels -1 and 2 show two discount parts, 3 shows three, and 4 shows four.
                    ' For example, 10 and 5 give "10+5". Any other level still builds the two-part
                    ' string but adds no dis1/dis2 entries.
                    If mDisLvl = -1 Or mDisLvl = 2 Then
                        DisStr = sqlDR.Item("discount1").ToString & "+" & sqlDR.Item("discount2").ToString
                        dicValue.Add("dis1", sqlDR.Item("discount1").ToString)
                        dicValue.Add("dis2", sqlDR.Item("discount2").ToString)
                    ElseIf mDisLvl = 3 Then
                        DisStr = sqlDR.Item("discount1").ToString & "+" & sqlDR.Item("discount2").ToString & "+" & sqlDR.Item("discount3").ToString
                        dicValue.Add("dis1", sqlDR.Item("discount1").ToString)
                        dicValue.Add("dis2", sqlDR.Item("discount2").ToString)
                        dicValue.Add("dis3", sqlDR.Item("discount3").ToString)
                    ElseIf mDisLvl = 4 Then
                        DisStr = sqlDR.Item("discount1").ToString & "+" & sqlDR.Item("discount2").ToString & "+" & sqlDR.Item("discount3").ToString & "+" & sqlDR.Item("discount4").ToString
                        dicValue.Add("dis1", sqlDR.Item("discount1").ToString)
                        dicValue.Add("dis2", sqlDR.Item("discount2").ToString)
                        dicValue.Add("dis3", sqlDR.Item("discount3").ToString)
                        dicValue.Add("dis4", sqlDR.Item("discount4").ToString)
                    Else
                        DisStr = sqlDR.Item("discount1").ToString & "+" & sqlDR.Item("discount2").ToString
                    End If
                    If DisStr <> "" Then
                        dicValue.Add("dis", DisStr)
                    End If
                Else
                    ' Without multiple discounts, only the total percent is shown, so 7.5 becomes
                    ' "7.50".
                    dicValue.Add("dis", Format(sqlDR.Item("discountper"), "########0.00"))
                End If
                dicValue.Add("tax", LTrim(RTrim(sqlDR.Item("taxper"))))
                dicValue.Add("mrp", Format(Val(sqlDR.Item("mrp").ToString), "########0.00"))
                ' The discount quantity is shown with its rupee discount, so disqty 2 and
                ' discountrs 15 give "2(15.00)". This entry is added only when disqty is positive.
                If sqlDR.Item("disqty") > 0 Then
                    dicValue.Add("disqty", sqlDR.Item("disqty") & "(" & Format(sqlDR.Item("discountrs"), "#######0.00") & ")")
                End If
                ' The net discount and the net rate are added only when positive. When they are
                ' absent, asLoadSaleQtyF2 leaves the matching labels unchanged.
                If sqlDR.Item("disfornet") > 0 Then
                    dicValue.Add("disamt", Format(sqlDR.Item("disfornet"), "#######0.00"))
                End If
                If sqlDR.Item("netrate") > 0 Then
                    dicValue.Add("netrate", Format(sqlDR.Item("netrate"), "#######0.00"))
                End If
            End If
            ' If no archive returned a row, the dictionary is returned empty, and asLoadSaleQtyF2
            ' then only positions and shows the frame.
            Return dicValue
        End If
    End Function

End Class
