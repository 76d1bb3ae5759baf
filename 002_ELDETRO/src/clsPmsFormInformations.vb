' Builds a purchase-history grid for one product from purchase and transfer-in detail lines, first
' in the current database and then in per-company database files found under WArea, walking the
' company list from its last index down to 1. pmsLoad_Sale_Product_CTRL_E drives the flow and
' hands each recordset to bindDataInDataTable, which copies the rows into a DataTable. That helper
' adds quantities into the class fields tQty and tqtyfree; the caller reads them for a totals row
' and then resets them to zero. The grid is shown modally on pmsFrmFormInformations unless the
' caller asks for an in-place refresh.
Imports Microsoft.Office.Interop.Access.Dao
Imports Microsoft.Office.Interop

Partial Public Class clsPmsFormInformations

    ''' <summary>
    ''' Running total of billed quantity, increased by bindDataInDataTable and cleared by
    ''' pmsLoad_Sale_Product_CTRL_E after the totals row is written; if the helper is called without
    ''' that reset, the sum carries over into the next call.
    ''' </summary>
    Private tQty As Double
    ''' <summary>
    ''' Running total of free quantity, kept the same way as tQty.
    ''' </summary>
    Private tqtyfree As Double

    ''' <summary>
    ''' frm is late-bound, so it must expose TextPrd and name at run time. isShowAll = 1 appends
    ''' rows from the first company database that has matches; isclick = True refreshes an already
    ''' open form instead of calling ShowDialog.
    ''' </summary>
    Public Sub pmsLoad_Sale_Product_CTRL_E(ByVal frm As Object, ByVal Title As String, Optional ByVal isShowAll As Short = 0, Optional ByVal isclick As Boolean = False)

        Dim ID As Long
        Dim ORSEARCH As String
        Dim mytemp As Recordset
        Dim RowCtr As Integer
        Dim mytemp1 As Recordset = Nothing
        Dim mRow As DataRow
        Dim K As Integer
        Dim mc As String
        Dim wptmp As String
        Dim Part As Database
        Dim FilePath As String

        ' An empty product box stops here, before any query runs.
        If frm.TextPrd.Text.Trim = "" Then
            MsgBox("First Select The Product")
            Exit Sub
        End If

        ' The product id comes from the text box's AccessibleDescription; Val turns non-numeric
        ' text into 0, so the query then filters on pno1 = 0.
        ID = Val(frm.TextPrd.AccessibleDescription)
        ORSEARCH = String.Empty

        ' Purchase rows are tagged PUR and transfer-in rows TIN, all marked CURRENT. Newest sdate
        ' comes first, and on equal dates the higher sno comes first.
        ORSEARCH = "SELECT 'PUR' AS TP,b.sno,a.sdate,a.invno,a.invdate ,b.batchno,b.qtybilled,b.qtyfree,b.mrp,b.scheme,b.pratewexcise,b.purchaserate, b.excise,b.discountper,b.netrate,'CURRENT' AS TP1,party.pname  from ((purchasedetail b inner join purchase a on b.sno = a.sno)  left join party on a.pcode=party.pcode) where b.pno1=" & LTrim(RTrim(Str(ID))) & " union all  SELECT  'TIN' AS TP,b.sno,a.sdate,a.invno,a.invdate ,b.batchno,b.qtybilled,b.qtyfree,b.mrp,b.scheme,b.pratewexcise, b.purchaserate, b.excise,b.discountper,b.netrate,'CURRENT' AS TP1,party.pname  from ((transferindetail b inner join transferin a on b.sno = a.sno)  left join party on a.pcode=party.pcode) where b.pno1=" & ID & " ORDER BY a.sdate desc, b.sno desc"

        mytemp = pms.Db.OpenRecordset(ORSEARCH, RecordsetTypeEnum.dbOpenDynaset)

        RowCtr = 1
        Dim flag As Integer = 0
        ' Right after a DAO dynaset opens, RecordCount is nonzero whenever at least one row
        ' exists, so this is an existence test rather than a full count.
        If mytemp.RecordCount > 0 Then
            mytemp.MoveFirst()

            ' CompanyListReturn(Nothing) is used as the upper bound and CompanyListReturn(K) as
            ' the file name, so the last entry is tried first.
            For K = pms.CompanyListReturn(Nothing) To 1 Step -1

                mc = String.Empty
                mc = pms.CompanyListReturn(K)
                wptmp = WArea & mc

                ' A company with no .accdb file is skipped through the label at the end of the
                ' loop body.
                If System.IO.File.Exists(wptmp & ".accdb") = False Then
                    GoTo skipfile
                End If

                ' Opened non-exclusive and not read-only, using the shared password from
                ' pms.D_pwd.
                Part = DAODBEngine_definst.Workspaces(0).OpenDatabase(wptmp & ".accdb", False, False, ";pwd=" & pms.D_pwd)


                FilePath = String.Empty
                ' Same query as above, but the rows are marked OLD so the STATUS column tells them
                ' apart.
                FilePath = "SELECT 'PUR' AS TP,b.sno,a.sdate,a.invno,a.invdate ,b.batchno,b.qtybilled,b.qtyfree,b.mrp,b.scheme, b.pratewexcise,b.purchaserate, b.excise,b.discountper,b.netrate,'OLD' AS TP1,party.pname  from ((purchasedetail b inner join purchase a on b.sno = a.sno)  left join party on a.pcode=party.pcode) where b.pno1=" & ID & " union all  SELECT  'TIN' AS TP,b.sno,a.sdate,a.invno,a.invdate ,b.batchno,b.qtybilled,b.qtyfree,b.mrp,b.scheme,b.pratewexcise, b.purchaserate, b.excise,b.discountper,b.netrate,'OLD' AS TP1,party.pname  from ((transferindetail b inner join transferin a on b.sno = a.sno)  left join party on a.pcode=party.pcode) where b.pno1=" & ID & " ORDER BY a.sdate desc, b.sno desc"
                mytemp1 = Part.OpenRecordset(FilePath, RecordsetTypeEnum.dbOpenDynaset)


                ' The search stops at the first older database with rows, so isShowAll can add
                ' rows from one database only.
                If mytemp1.RecordCount > 0 Then
                    flag = 1

                    ' A caller named Form3 sets IsSaleProdCtrlE; any other caller clears both
                    ' flags.
                    If frm.name = "Form3" Then

                        pmsFrmFormInformations.IsSaleProdCtrlE = True
                        pmsFrmFormInformations.IsSaleProdCtrlD = False
                    Else

                        pmsFrmFormInformations.IsSaleProdCtrlE = False
                        pmsFrmFormInformations.IsSaleProdCtrlD = False
                    End If
                    Exit For

                End If

skipfile:
            Next K

        Else
            ' When the current database has no rows, the first older database with matches takes
            ' their place in mytemp and becomes the main list, even without isShowAll.
            flag = 0

            For K = pms.CompanyListReturn(Nothing) To 1 Step -1

                mc = String.Empty
                mc = pms.CompanyListReturn(K)
                wptmp = WArea & mc

                If System.IO.File.Exists(wptmp & ".accdb") = False Then
                    GoTo skipRecord
                End If
                Part = DAODBEngine_definst.Workspaces(0).OpenDatabase(wptmp & ".accdb", False, False, ";pwd=" & pms.D_pwd)


                FilePath = String.Empty
                FilePath = "SELECT 'PUR' AS TP,b.sno,a.sdate,a.invno,a.invdate ,b.batchno,b.qtybilled,b.qtyfree,b.mrp,b.scheme, b.pratewexcise,b.purchaserate, b.excise,b.discountper,b.netrate,'OLD' AS TP1,party.pname  from ((purchasedetail b inner join purchase a on b.sno = a.sno)  left join party on a.pcode=party.pcode) where b.pno1=" & ID & " union all  SELECT  'TIN' AS TP,b.sno,a.sdate,a.invno,a.invdate ,b.batchno,b.qtybilled,b.qtyfree,b.mrp,b.scheme,b.pratewexcise, b.purchaserate, b.excise,b.discountper,b.netrate,'OLD' AS TP1,party.pname  from ((transferindetail b inner join transferin a on b.sno = a.sno)  left join party on a.pcode=party.pcode) where b.pno1=" & ID & " ORDER BY a.sdate desc, b.sno desc"
                ' On the first pass this closes the empty current recordset; on later passes it
                ' closes the previous database's empty result.
                mytemp.Close()
                mytemp = Part.OpenRecordset(FilePath, RecordsetTypeEnum.dbOpenDynaset)

                If mytemp.RecordCount > 0 Then
                    flag = 1
                    Exit For
                End If

skipRecord:
            Next K
            ' Nothing was found anywhere, so the method returns without showing the form.
            If flag = 0 Then
                Exit Sub
            End If
        End If

        ' Column order matters, because bindDataInDataTable writes cells by index 0–13 and the
        ' width settings below also go by index.
        Dim data As New DataTable
        data.Columns.Add(New DataColumn("S No", GetType(String)))
        data.Columns.Add(New DataColumn("S. Date", GetType(String)))
        data.Columns.Add(New DataColumn("Inv No", GetType(String)))
        data.Columns.Add(New DataColumn("Inv Date", GetType(String)))
        data.Columns.Add(New DataColumn("Batch No", GetType(String)))
        data.Columns.Add(New DataColumn("Quantity", GetType(Double)))
        data.Columns.Add(New DataColumn("Free", GetType(Double)))
        data.Columns.Add(New DataColumn("MRP", GetType(Double)))
        data.Columns.Add(New DataColumn("Scheme", GetType(String)))
        data.Columns.Add(New DataColumn("P. Rate", GetType(Double)))
        data.Columns.Add(New DataColumn("Dis%", GetType(Double)))
        data.Columns.Add(New DataColumn("P. Net", GetType(Double)))
        data.Columns.Add(New DataColumn("STATUS", GetType(String)))
        data.Columns.Add(New DataColumn("SUPPLIER", GetType(String)))

        If (Not mytemp Is Nothing) Then
            If mytemp.RecordCount > 0 Then
                bindDataInDataTable(mytemp, data)
            End If
        End If

        ' mytemp1 is only filled in the first branch. When the current database was empty, this
        ' adds nothing, because mytemp already holds the older rows.
        If isShowAll = 1 Then
            If (Not mytemp1 Is Nothing) Then
                If mytemp1.RecordCount > 0 Then
                    bindDataInDataTable(mytemp1, data)
                End If
            End If
        End If

        ' The count is taken before the totals row is appended, so that row is not counted.
        pmsFrmFormInformations.tssMsg.Text = "Total Records: " + data.Rows.Count.ToString()
        mRow = data.NewRow()
        data.Rows.Add(mRow)

        RowCtr = RowCtr + 1
        ' The totals row puts its label under Batch No and the sums under Quantity and Free; for
        ' example, billed rows of 10 and 12 give "22.0".
        mRow(4) = "Total"
        mRow(5) = Format(tQty, "########0.0")
        mRow(6) = Format(tqtyfree, "########0.0")
        pmsFrmFormInformations.Text = Title
        ' The DataSource is cleared first because DataGridView rejects Rows.Clear while it is
        ' data-bound.
        pmsFrmFormInformations.DG.DataSource = Nothing
        pmsFrmFormInformations.DG.Rows.Clear()
        pmsFrmFormInformations.DG.DataSource = data

        ' The totals are reset here so the next load starts from zero.
        tQty = 0
        tqtyfree = 0
        pmsFrmFormInformations.DG.Columns(0).Width = 75
        pmsFrmFormInformations.DG.Columns(1).Width = 75
        pmsFrmFormInformations.DG.Columns(2).Width = 75
        pmsFrmFormInformations.DG.Columns(3).Width = 75
        pmsFrmFormInformations.DG.Columns(4).Width = 90
        pmsFrmFormInformations.DG.Columns(5).Width = 75
        pmsFrmFormInformations.DG.Columns(5).DefaultCellStyle.Alignment = Windows.Forms.DataGridViewContentAlignment.BottomRight
        pmsFrmFormInformations.DG.Columns(6).Width = 60
        pmsFrmFormInformations.DG.Columns(6).DefaultCellStyle.Alignment = Windows.Forms.DataGridViewContentAlignment.BottomRight
        pmsFrmFormInformations.DG.Columns(7).Width = 75
        pmsFrmFormInformations.DG.Columns(7).DefaultCellStyle.Alignment = Windows.Forms.DataGridViewContentAlignment.BottomRight
        pmsFrmFormInformations.DG.Columns(8).Width = 75
        pmsFrmFormInformations.DG.Columns(8).DefaultCellStyle.Alignment = Windows.Forms.DataGridViewContentAlignment.BottomRight
        pmsFrmFormInformations.DG.Columns(9).Width = 75
        pmsFrmFormInformations.DG.Columns(9).DefaultCellStyle.Alignment = Windows.Forms.DataGridViewContentAlignment.BottomRight
        pmsFrmFormInformations.DG.Columns(10).Width = 60

        pmsFrmFormInformations.DG.Columns(10).DefaultCellStyle.Alignment = Windows.Forms.DataGridViewContentAlignment.BottomRight
        pmsFrmFormInformations.DG.Columns(11).Width = 70
        pmsFrmFormInformations.DG.Columns(11).DefaultCellStyle.Alignment = Windows.Forms.DataGridViewContentAlignment.BottomRight
        pmsFrmFormInformations.DG.Columns(12).Width = 70
        pmsFrmFormInformations.DG.Columns(13).Width = 170
        pmsFrmFormInformations.Width = 1120



        ' ShowDialog blocks until the user closes the form; the refresh path repaints a form that
        ' is already visible.
        If isclick = False Then

            pmsFrmFormInformations.ShowDialog()

        Else

            pmsFrmFormInformations.DG.Refresh()
            pmsFrmFormInformations.Refresh()
            pmsFrmFormInformations.Update()
        End If
        pmsFrmFormInformations.BringToFront()
    End Sub

    ''' <summary>
    ''' Copies rows from the recordset's current position up to EOF, reading the column names
    ''' produced by the queries above, so any recordset passed in must carry those columns. Each row
    ''' also adds to tQty and tqtyfree.
    ''' </summary>
    Public Sub bindDataInDataTable(mytemp As Recordset, ByRef dt As DataTable)

        Dim RecNo As Object = Nothing

        Do While (Not mytemp.EOF)
            ' The row is added to the table first and filled afterwards.
            Dim dr As DataRow = dt.NewRow()
            dt.Rows.Add(dr)

            ' The first column joins the source tag and the serial, for example "PUR-15".
            dr(0) = mytemp.Fields("tp").Value & "-" & mytemp.Fields("sno").Value
            dr(1) = Format(mytemp.Fields("sdate").Value, "dd/MM/yyyy")
            dr(2) = mytemp.Fields("invno").Value
            dr(3) = Format(mytemp.Fields("invdate").Value, "dd/MM/yyyy")
            dr(4) = mytemp.Fields("batchno").Value
            dr(5) = mytemp.Fields("qtybilled").Value
            tQty = tQty + (mytemp.Fields("qtybilled").Value)
            dr(6) = mytemp.Fields("qtyfree").Value
            tqtyfree = tqtyfree + (mytemp.Fields("qtyfree").Value)
            dr(7) = Format(mytemp.Fields("mrp").Value, "########0.00")

            Dim fstr As String = String.Empty

            ' A stored scheme text takes priority over the ratio derived below.
            If Len(LTrim(RTrim(mytemp.Fields("scheme").Value))) > 0 Then
                fstr = LTrim(RTrim(mytemp.Fields("scheme").Value))
            Else

                ' With no stored scheme but some free quantity, the scheme is written as
                ' billed+free reduced to lowest terms.
                If Val(mytemp.Fields("qtyfree").Value) > 0 Then

                    Dim myval1, myval2, i, mysch1, mysch2 As Object
                    Dim j As Integer
                    myval1 = Int(Val(mytemp.Fields("qtybilled").Value))
                    myval2 = Int(Val(mytemp.Fields("qtyfree").Value))

                    ' The smaller of the two whole quantities bounds the common factors the loop
                    ' below tries.
                    If myval1 < myval2 Then
                        i = myval1
                    Else

                        i = myval2
                    End If
                    ' If free divides billed exactly, the ratio is already N+1; for example, 10
                    ' billed and 2 free become 5 and 1, and the loop then finds nothing more,
                    ' giving "5+1".
                    If (myval1 Mod myval2 = 0) Then
                        myval1 = myval1 / myval2
                        myval2 = 1
                    End If

                    mysch1 = myval1
                    mysch2 = myval2
                    j = 2
                    ' The loop keeps dividing both numbers by j while both divide evenly, and only
                    ' moves j on when one fails. For example, 12 and 8 (i = 8) go to 6 and 4, then
                    ' 3 and 2, and j runs on to 8 with no further change, giving "3+2".
                    Do While j <= i
                        If (mysch1 Mod j = 0) And (mysch2 Mod j = 0) Then

                            mysch1 = mysch1 / j
                            mysch2 = mysch2 / j
                        Else

                            j = j + 1
                        End If

                    Loop
                    fstr = LTrim(RTrim(Str(mysch1))) & "+" & LTrim(RTrim(Str(mysch2)))
                Else

                    fstr = ""

                End If

            End If
            dr(8) = fstr
            ' A rate stored including excise is used when it is positive; otherwise the base
            ' purchase rate plus excise is shown.
            If mytemp.Fields("PRateWExcise").Value > 0 Then
                dr(9) = Format(mytemp.Fields("PrateWExcise").Value, "########0.00")
            Else
                dr(9) = Format(mytemp.Fields("purchaserate").Value + mytemp.Fields("excise").Value, "########0.00")
            End If
            ' The discount shows one to three decimals, for example 2.5 gives "2.5" and 2.125
            ' gives "2.125".
            dr(10) = Format(mytemp.Fields("discountper").Value, "########0.0##")
            dr(11) = Format(mytemp.Fields("netrate").Value, "########0.00")
            ' TP1 is CURRENT or OLD depending on which database supplied the row, and pname comes
            ' from the left join on party.
            dr(12) = mytemp.Fields("TP1").Value
            dr(13) = mytemp.Fields("pname").Value

            RecNo = RecNo + 1
            mytemp.MoveNext()

10:
        Loop


    End Sub
End Class
