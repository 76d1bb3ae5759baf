' Builds and toggles a small popup grid that shows the most recent matching sale or transfer-out
' line for the product entered on a quotation form. The line is looked up by the numeric code at
' the end of the item name. The routine lays out a fixed 5-row by 7-column label grid, then picks
' SQL from the QtyDetailOnF2 parameter and the caller's field name. It reuses or refills tables
' cached on the form and filters them by product number. When nothing matches, it searches tables
' held in the form's dsPY set, loading them from other company databases in one path. The first
' matching row fills the value cells, and the panel is then shown and handed to
' dmPlaceSaleQtyF2Popup.
#Region " Imports "
Imports ELDETRO.PmsMainDb
Imports System.Management
Imports ELDETRO.Utility
Imports Newtonsoft.Json
Imports ELDETRO.Sk_Mod_Req_Globalfunction
Imports System.Linq
Imports System.IO
#End Region
Partial Module Sk_Mod_Req_Globalfunction

    ''' <summary>
    ''' Works as a toggle, so a call made while the panel is visible only hides it. frm is
    ''' late-bound and must expose Text, Text27, Text34, the cache tables dtCYSale, dtCYTout,
    ''' dtCYPack and dtCYSaleTout, and the DataSet dsPY. fld selects the source mode, and sender is
    ''' passed on when the popup is placed.
    ''' </summary>
    Public Sub asLoadSaleQtyF2_DT_Quatation(ByRef frm As Object, ByRef FrameContainer As Panel, ByRef asGrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByRef fld As String, ByRef sender As TextBox, Optional ByVal eventArgs As System.windows.forms.KeyEventArgs = Nothing)
        Dim aspReload As Object
        Dim dtCookie As New DataTable
        Dim drNode As Object
        Dim asCon As New OleDb.OleDbConnection
        Dim asAdapter As New OleDb.OleDbDataAdapter
        Dim asdt, result2 As Object
        Dim result As DataTable
        Dim AspLitqty, aspLitfree, AspLitQo, AspLitqf, AspLittmp, aspLitFnd, AspTp, aspLng, aspPrdNm As Object
        Dim aspIntQty, aspIntFree, aspMinQty As Object
        Dim db As Microsoft.Office.Interop.Access.Dao.Database
        Dim rs As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim aspTbl, aspFld, AspFile, asCriteria As Object
        Dim aspCTbl, aspCFld, aspCCriteria, ascnt As Object
        Dim aswhich As String
        Dim aspcn As Object
        Dim Spdate As Object
        Dim asintdt As Short
        Dim arRect, arMRect As PmsUtl.RECT
        Dim dv As Object
        Dim foundProduct As Boolean = False
        Dim astrc As String
        Dim aspcnt As String
        If FrameContainer.Visible = True Then
            FrameContainer.Visible = False
        Else
            ' Shrinking to zero rows and columns before resizing to 5 rows by 7 columns discards
            ' values from any earlier display, so every cell not filled below stays blank.
            asGrid.Rows = 0
            asGrid.Cols = 0
            ' Columns 0 and 4 hold labels, columns 1 and 5 hold colons, and columns 2 and 6 hold
            ' values. Column 3 is a narrow spacer, and widths are in twips.
            asGrid.Cols = 7
            asGrid.Rows = 5
            asGrid.set_TextMatrix(0, 0, "Qty + Free ")
            asGrid.set_ColWidth(0, 1200)
            asGrid.set_TextMatrix(0, 1, ":")
            asGrid.set_ColWidth(1, 150)
            asGrid.set_TextMatrix(0, 2, "")
            asGrid.set_ColWidth(2, 1400)
            asGrid.set_TextMatrix(0, 3, "")
            asGrid.set_ColWidth(3, 100)
            asGrid.set_TextMatrix(0, 4, "Tax Plan ")
            asGrid.set_ColWidth(4, 1200)
            asGrid.set_TextMatrix(0, 5, ":")
            asGrid.set_ColWidth(5, 150)
            asGrid.set_TextMatrix(0, 6, "")
            asGrid.set_ColWidth(6, 2000)


            ' Rows 1 to 4 carry the remaining label pairs; their value cells start empty and are
            ' written only from a matching data row.
            asGrid.set_TextMatrix(1, 0, "Scheme")
            asGrid.set_TextMatrix(1, 1, ":")
            asGrid.set_TextMatrix(1, 2, "")
            asGrid.set_TextMatrix(1, 3, "")
            asGrid.set_TextMatrix(1, 4, "MRP")
            asGrid.set_TextMatrix(1, 5, ":")
            asGrid.set_TextMatrix(1, 6, "")

            asGrid.set_TextMatrix(2, 0, "Rate")
            asGrid.set_TextMatrix(2, 1, ":")
            asGrid.set_TextMatrix(2, 2, "")
            asGrid.set_TextMatrix(2, 3, "")
            asGrid.set_TextMatrix(2, 4, "Inv & Date")
            asGrid.set_TextMatrix(2, 5, ":")
            asGrid.set_TextMatrix(2, 6, "")

            asGrid.set_TextMatrix(3, 0, "Net Rate")
            asGrid.set_TextMatrix(3, 1, ":")
            asGrid.set_TextMatrix(3, 2, "")
            asGrid.set_TextMatrix(3, 3, "")
            asGrid.set_TextMatrix(3, 4, "Dis (Rs)")
            asGrid.set_TextMatrix(3, 5, ":")
            asGrid.set_TextMatrix(3, 6, "")

            asGrid.set_TextMatrix(4, 0, "Discount")
            asGrid.set_TextMatrix(4, 1, ":")
            asGrid.set_TextMatrix(4, 2, "")
            asGrid.set_TextMatrix(4, 3, "")
            asGrid.set_TextMatrix(4, 4, "Dis (Amt)")
            asGrid.set_TextMatrix(4, 5, ":")
            asGrid.set_TextMatrix(4, 6, "")

            ' Maps the caller's field name to the source mode used to choose a query and later
            ' passed to dmPlaceSaleQtyF2Popup; any unrecognised name falls back to SALETOUT.
            aswhich = String.Empty
            If fld = "saleautoshowqtyf2" Then
                aswhich = "SALE"
            ElseIf fld = "toutautoshowqtyf2" Then
                aswhich = "TOUT"
            ElseIf fld = "AppRateShowAutoOnQty" Then
                aswhich = "PACK"
            Else
                aswhich = "SALETOUT"
            End If

            If FrameContainer.Visible = True Then
                If GetParameterDataTable(fld) = False Then
                    Exit Sub
                End If
            End If
            aspcnt = String.Empty
            astrc = String.Empty
            Dim aitemname As Object

            Dim rsRecordSet As New ADODB.Recordset
            If FrameContainer.Visible = False Then

                ' Only a form whose caption contains Quotation supplies the inputs. Text27 holds
                ' the item name, Text34 the product name, and Text34.AccessibleDescription the
                ' product number compared with pno1.
                If frm.Text.ToString.Contains("Quotation") Then
                    aitemname = frm.Text27.Text
                    aspPrdNm = frm.Text34.Text
                    aspLng = Val(frm.Text34.AccessibleDescription)
                End If

                ' An empty item name or product name exits before any query runs, leaving the
                ' panel hidden.
                If aitemname = "" Then Exit Sub
                ' Scans backwards for the last space; if there is none, the loop finishes with
                ' AspTp at 0, so the whole name is read.
                For AspTp = Len(aitemname) To 1 Step -1
                    If Mid(aitemname, AspTp, 1) = " " Then Exit For
                Next

                ' The text after the last space becomes the pcode used in every query. For
                ' example, 'CITY STORES 1045' has its last space at position 12, so Mid from 13
                ' yields '1045' and pcode 1045; a non-numeric tail gives 0.
                aspLitqty = Val(Mid(aitemname, AspTp + 1, Len(aitemname)))
                If aspPrdNm = "" Then Exit Sub

                Dim aquantitySale As Short = 0
                ' QtyDetailOnF2 picks the lookup mode: 2 fetches only the newest sale or
                ' transfer-out line, while 1 and 3 fetch all lines for the pcode. A missing or
                ' zero value means 1.
                Dim QpParam As DataRow() = GetParameter2DataTable("fieldname1='" & "QtyDetailOnF2" & "'")
                If QpParam.Length > 0 Then
                    aquantitySale = QpParam(0)("fieldvalue1").ToString()
                End If
                If aquantitySale = 0 Then aquantitySale = 1
                aspcnt = ""
                ' Reopens the shared ADO connection when it is closed or points at another
                ' connection string, because its ConnectionString is what pmsFillDataTable is
                ' given below.
                If G_Con.State = ADODB.ObjectStateEnum.adStateClosed Or G_Con.ConnectionString <> ADOStrcnn Then
                    If G_Con.State = ADODB.ObjectStateEnum.adStateOpen Then G_Con.Close()
                    G_Con.ConnectionString = ADOStrcnn
                    G_Con.Open()
                End If
                If aquantitySale = 2 Then
                    ' Takes the newest line for this pcode and product from sale and from
                    ' transferout separately, then keeps whichever of the two is newer by invoice
                    ' date and time. InvTime is aliased so the outer ORDER BY can sort the union.
                    aspcnt = "select TOP 1 iType,invno,invdate,pcode,scheme,quantity,freequantity,orgrate,rate,batchtoprint," & _
                      "discountper,taxper,mrp,disqty,discountrs,disfornet,recpos,netrate,discount1,discount2,discount3,discount4,pno1" & _
                      " from ( select * from ( select TOP 1 'SALE' AS iType,s.invno,s.invdate,s.pcode,sd.scheme,sd.quantity,sd.freequantity,sd.orgrate,sd.rate, " & _
                       "sd.batchtoprint,sd.discountper,sd.taxper,sd.mrp,sd.disqty,sd.discountrs,sd.disfornet,sd.recpos,sd.netrate,sd.discount1, " & _
                       "sd.discount2,sd.discount3,sd.discount4,sd.pno1,s.InvTime AS SortInvTime  from (Select * from sale where pcode =" & aspLitqty & ") as s " & _
                       "inner join saledetail sd on s.invno=sd.invno" & _
                       " where sd.pno1=" & aspLng & " order by s.invdate desc,s.InvTime desc" & _
                      " ) as SaleLast union all select * from (" & _
                      " select TOP 1 'TOUT' AS iType,s.invno,s.invdate,s.pcode,sd.scheme,sd.quantity,sd.freequantity,sd.orgrate,sd.rate," & _
                       " sd.batchtoprint,sd.discountper,sd.taxper,sd.mrp,sd.disqty,sd.discountrs,sd.disfornet,sd.recpos,sd.netrate,sd.discount1," & _
                       " sd.discount2,sd.discount3,sd.discount4,sd.pno1,s.InvTime AS SortInvTime " & _
                       " from (Select * from transferout where pcode =" & aspLitqty & " ) as s " & _
                       "inner join transferoutdetail sd on s.invno=sd.invno" & _
                       " where sd.pno1=" & aspLng & " order by s.invdate desc,s.InvTime desc" & _
                      " ) as ToutLast) as LastSaleTout order by invdate desc,SortInvTime desc"

                    ' A non-empty cached table on the form is reused unless aspReload is 1, and an
                    ' empty or missing one is filled. The same guard protects each cache below.
                    If frm.dtCYSaleTout IsNot Nothing AndAlso frm.dtCYSaleTout.Rows.Count() > 0 Then
                        If aspReload = 1 Then
                            frm.dtCYSaleTout = pmsFillDataTable(aspcnt, G_Con.ConnectionString)
                        End If
                    Else
                        frm.dtCYSaleTout = pmsFillDataTable(aspcnt, G_Con.ConnectionString)
                    End If
                    ' Filtering works on a copy, so the form's cached table is left as fetched.
                    asdt = frm.dtCYSaleTout.Copy
                ElseIf aquantitySale = 1 Or aquantitySale = 3 Then
                    If aswhich = "SALE" Then
                        aspcnt = "select 'SALE' AS iType,s.invno,s.invdate,s.pcode,sd.scheme,sd.quantity,sd.freequantity,sd.orgrate,sd.rate, " & _
                        "sd.batchtoprint,sd.discountper,sd.taxper,sd.mrp,sd.disqty,sd.discountrs,sd.disfornet,sd.recpos,sd.netrate, " & _
                        "sd.discount1,sd.discount2,sd.discount3,sd.discount4,sd.pno1  " & _
                        "from ( Select * from sale where pcode =" & aspLitqty & ") as s inner join saledetail sd on s.invno=sd.invno" & _
                        "   order by s.invdate desc,sd.recpos desc"

                        If frm.dtCYSale IsNot Nothing AndAlso frm.dtCYSale.Rows.Count() > 0 Then
                            If aspReload = 1 Then
                                frm.dtCYSale = pmsFillDataTable(aspcnt, G_Con.ConnectionString)
                            End If
                        Else
                            frm.dtCYSale = pmsFillDataTable(aspcnt, G_Con.ConnectionString)
                        End If
                        asdt = frm.dtCYSale.Copy
                    ElseIf aswhich = "TOUT" Then
                        ' In mode 1 the TOUT source still reads the sale tables and shares the
                        ' dtCYSale cache; only mode 3 reads transferout into dtCYTout.
                        If aquantitySale = 1 Then
                            aspcnt = "select 'SALE' AS iType,s.invno,s.invdate,s.pcode,sd.scheme,sd.quantity,sd.freequantity,sd.orgrate,sd.rate, " & _
                            "sd.batchtoprint,sd.discountper,sd.taxper,sd.mrp,sd.disqty,sd.discountrs,sd.disfornet,sd.recpos,sd.netrate, " & _
                            "sd.discount1,sd.discount2,sd.discount3,sd.discount4,sd.pno1  " & _
                            "from ( Select * from sale where pcode =" & aspLitqty & ") as s inner join saledetail sd on s.invno=sd.invno" & _
                            "   order by s.invdate desc,sd.recpos desc"
                            If frm.dtCYSale IsNot Nothing AndAlso frm.dtCYSale.Rows.Count() > 0 Then
                                If aspReload = 1 Then
                                    frm.dtCYSale = pmsFillDataTable(aspcnt, G_Con.ConnectionString)
                                End If
                            Else
                                frm.dtCYSale = pmsFillDataTable(aspcnt, G_Con.ConnectionString)
                            End If
                            asdt = frm.dtCYSale.Copy
                        Else
                            aspcnt = " select 'TOUT' AS iType,s.invno,s.invdate,s.pcode,sd.scheme,sd.quantity,sd.freequantity,sd.orgrate,sd.rate, " & _
                            "sd.batchtoprint,sd.discountper,sd.taxper,sd.mrp,sd.disqty,sd.discountrs,sd.disfornet,sd.recpos,sd.netrate,sd.discount1, " & _
                            "sd.discount2,sd.discount3,sd.discount4,sd.pno1  " & _
                            "from (Select * from transferout where pcode =" & aspLitqty & ") as s inner join transferoutdetail sd on s.invno=sd.invno" & _
                            "   order by s.invdate desc,sd.recpos desc"

                            If frm.dtCYTout IsNot Nothing AndAlso frm.dtCYTout.Rows.Count() > 0 Then
                                If aspReload = 1 Then
                                    frm.dtCYTout = pmsFillDataTable(aspcnt, G_Con.ConnectionString)
                                End If
                            Else
                                frm.dtCYTout = pmsFillDataTable(aspcnt, G_Con.ConnectionString)
                            End If
                            asdt = frm.dtCYTout.Copy
                        End If
                    ElseIf aswhich = "PACK" Then
                        ' PACK runs the same sale query but keeps it in its own cache, dtCYPack,
                        ' and its rows carry iType SALE.
                        aspcnt = "select 'SALE' AS iType,s.invno,s.invdate,s.pcode,sd.scheme,sd.quantity,sd.freequantity,sd.orgrate,sd.rate, " & _
                        "sd.batchtoprint,sd.discountper,sd.taxper,sd.mrp,sd.disqty,sd.discountrs,sd.disfornet,sd.recpos,sd.netrate, " & _
                        "sd.discount1,sd.discount2,sd.discount3,sd.discount4,sd.pno1  " & _
                        "from (Select * from sale where pcode =" & aspLitqty & ") as s inner join saledetail sd on s.invno=sd.invno" & _
                        "  order by s.invdate desc,sd.recpos desc"

                        If frm.dtCYPack IsNot Nothing AndAlso frm.dtCYPack.Rows.Count() > 0 Then
                            If aspReload = 1 Then
                                frm.dtCYPack = pmsFillDataTable(aspcnt, G_Con.ConnectionString)
                            End If
                        Else
                            frm.dtCYPack = pmsFillDataTable(aspcnt, G_Con.ConnectionString)
                        End If
                        asdt = frm.dtCYPack.Copy
                    End If
                End If
                ' With mode 1 or 3 and the SALETOUT source no query is chosen, so asdt stays
                ' Nothing and the search moves on to dsPY. Otherwise rows are filtered by product
                ' number, and ToTable(True) keeps distinct rows in view order with the newest
                ' match first.
                If aspReload = 0 Then
                    If asdt IsNot Nothing Then
                        If asdt.Rows.Count > 0 Then
                            dv = New System.Data.DataView(asdt)
                            dv.RowFilter = " pno1=" & aspLng & ""
                            dtCookie = dv.ToTable(True)
                        End If
                    End If
                    If dtCookie IsNot Nothing Then
                        If dtCookie.Rows.Count > 0 Then
                            foundProduct = True
                        End If
                    End If
                    ' When the current data has no line for the product, each table already held
                    ' in frm.dsPY is filtered the same way, and the first table with a match is
                    ' used.
                    If foundProduct = False Then
                        If frm.dsPY.Tables.Count > 0 Then
                            Dim table As New DataTable
                            For Each table In frm.dsPY.Tables
                                If table IsNot Nothing Then
                                    If table.Rows.Count > 0 Then
                                        dv = New System.Data.DataView(table)
                                        dv.RowFilter = " pno1=" & aspLng & ""
                                        dtCookie = dv.ToTable(True)
                                        If dtCookie IsNot Nothing Then
                                            If dtCookie.Rows.Count > 0 Then
                                                foundProduct = True
                                                Exit For
                                            End If
                                        End If
                                    End If
                                End If
                            Next
                        End If
                    End If
                End If

                Dim awhich As Object
                awhich = 1
                ' Other databases are loaded only when nothing has matched, dsPY is still empty
                ' and aspReload is 1.
                If foundProduct = False Then
                    If frm.dsPY.Tables.Count = 0 Then
                        If aspReload = 1 Then
                            ' companylist is read with the highest companyno first. At most two
                            ' databases whose files exist are queried, and missing files are
                            ' skipped without being counted.
                            Dim fCselect As String = "select * from companylist order by companyno desc"
                            result = pmsFillDataTable(fCselect, G_Con.ConnectionString)
                            Dim fii, fCno, fCcno As Object
                            Dim wno As Integer
                            Dim findfile, fcndtaccess As Object
                            Dim statusp As Short
                            For fii = 0 To result.Rows.Count - 1
                                If wno = 2 Then Exit For
                                fCno = result.Rows(fii).Item("datafile").ToString
                                ' Backslashes are removed from the datafile value, and the result
                                ' is looked up as an .accdb file inside the WArea folder.
                                fCcno = fCno.Replace("\", "")
                                ' The trailing semicolon ends the Data Source part of the
                                ' connection string built below; it is stripped again for the
                                ' File.Exists check.
                                findfile = WArea & "\" & fCcno & ".accdb" & ";"
                                If File.Exists(Replace(findfile, ";", "")) = False Then GoTo skpcmdt
                                findfile = WArea & "\" & fCcno & ".accdb" & ";"
                                fcndtaccess = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & findfile & " Persist Security Info=False;Jet OLEDB:Database Password=" & D_pwd

                                Dim aspCadoCn As New OleDb.OleDbConnection(fcndtaccess)
                                aspCadoCn.Open()
                                ' The SQL text chosen earlier runs against this database, and each
                                ' result is added to dsPY so that later calls can search it
                                ' without reopening files.
                                result2 = pmsFillDataTable(aspcnt, aspCadoCn.ConnectionString)
                                frm.dsPY.Tables.Add(result2)

                                ' A match here ends the scan at once, before the counter advances.
                                If aspReload = 0 Then
                                    dv = New System.Data.DataView(result2)
                                    dv.RowFilter = " pno1=" & aspLng & ""
                                    dtCookie = dv.ToTable(True)
                                    If dtCookie IsNot Nothing Then
                                        If dtCookie.Rows.Count > 0 Then
                                            foundProduct = True
                                            Exit For
                                        End If
                                    End If
                                End If
                                ' Counts only databases that were opened; the label lets a missing
                                ' file jump straight to the next company.
                                wno = wno + 1
skpcmdt:
                            Next
                        End If
                    End If
                End If

                ' Only the first row is used: the counter exits the loop on the second pass, and
                ' because rows come newest first, this is the latest line.
                If dtCookie.Rows.Count > 0 Then
                    For Each drNode In dtCookie.Rows
                        aspLittmp = aspLittmp + 1
                        If aspLittmp > 1 Then Exit For
                        aspcn = ""
                        ' Builds the 'quantity+free' text for the Qty + Free cell; for example,
                        ' quantity 10 and free 2 give '10+2'. Str puts a leading space before
                        ' positive numbers, which is why the values are trimmed.
                        If Len(drNode.Item("quantity")) > 0 Then
                            aspcn = Trim(Val(aspcn) + LTrim(RTrim(Str(drNode.Item("quantity")))))
                        End If
                        If Len(LTrim(RTrim((Str(drNode.Item("freequantity")))))) > 0 Then
                            aspcn = aspcn + "+" + LTrim(RTrim((Str(drNode.Item("freequantity")))))
                        End If
                        asGrid.set_TextMatrix(0, 2, aspcn)

                        astrc = ""
                        astrc = drNode.Item("invno")
                        ' The invoice cell is prefixed by the row's iType: (S) for SALE, (T) for
                        ' TOUT and (P) for PACK. The prefix is followed by the invoice number and
                        ' the date as dd/MM/yy.
                        If drNode.Item("itype") = "SALE" Then
                            asGrid.set_TextMatrix(2, 6, "(S) " & drNode.Item("invno") + " " + Format(drNode.Item("invdate"), "dd/MM/yy"))
                        ElseIf drNode.Item("itype") = "TOUT" Then
                            asGrid.set_TextMatrix(2, 6, "(T) " & drNode.Item("invno") + " " + Format(drNode.Item("invdate"), "dd/MM/yy"))
                        ElseIf drNode.Item("itype") = "PACK" Then
                            asGrid.set_TextMatrix(2, 6, "(P) " & drNode.Item("invno") + " " + Format(drNode.Item("invdate"), "dd/MM/yy"))
                        End If
                        ' A stored scheme text takes priority. Otherwise a scheme is derived from
                        ' quantity and free quantity when free is positive, and 'No Scheme' is
                        ' shown when it is not.
                        If Len(LTrim(RTrim(drNode.Item("scheme")))) > 0 Then
                            asGrid.set_TextMatrix(1, 2, LTrim(RTrim(drNode.Item("scheme"))))
                        ElseIf drNode.Item("freequantity") > 0 Then


                            ' Only whole-number quantity and free quantity are reduced to a ratio.
                            ' If either has a fraction, both are formatted with #####.0#, so 2.5
                            ' and 1 give '2.5+1.0'.
                            If drNode.Item("quantity") = Int(drNode.Item("quantity")) Or drNode.Item("freequantity") = Int(drNode.Item("freequantity")) Then

                                aspIntQty = Int(drNode.Item("quantity"))
                                aspIntFree = Int(drNode.Item("freequantity"))
                                If aspIntQty = drNode.Item("quantity") And aspIntFree = drNode.Item("freequantity") Then
                                    aspIntQty = Int(drNode.Item("quantity"))
                                    aspIntFree = Int(drNode.Item("freequantity"))


                                    ' The smaller of the two whole values bounds the
                                    ' common-divisor search below; free being positive means the
                                    ' Mod that follows never divides by zero.
                                    If aspIntQty < aspIntFree Then
                                        aspMinQty = aspIntQty
                                    Else
                                        aspMinQty = aspIntFree
                                    End If
                                    ' If free divides quantity exactly, the ratio becomes n+1: 12
                                    ' and 4 give 3+1, and a quantity of 0 gives 0+1.
                                    If (aspIntQty Mod aspIntFree) = 0 Then
                                        aspIntQty = aspIntQty / aspIntFree
                                        aspIntFree = 1
                                    End If

                                    AspLitQo = aspIntQty
                                    AspLitqf = aspIntFree
                                    ' Otherwise each divisor from 2 up to the smaller value is
                                    ' tried once against both numbers. For 10 and 4, 2 divides
                                    ' both to give 5 and 2, while 3 and 4 divide neither, so the
                                    ' scheme shows 5+2.
                                    aspLitFnd = 2
                                    Do While aspLitFnd <= aspMinQty
                                        If AspLitQo Mod aspLitFnd = 0 And AspLitqf Mod aspLitFnd = 0 Then
                                            AspLitQo = AspLitQo / aspLitFnd
                                            AspLitqf = AspLitqf / aspLitFnd
                                            aspLitFnd = aspLitFnd + 1
                                        Else
                                            aspLitFnd = aspLitFnd + 1
                                        End If
                                    Loop
                                Else
                                    AspLitQo = Format(drNode.Item("quantity"), "#####.0#")
                                    AspLitqf = Format(drNode.Item("freequantity"), "#####.0#")
                                End If


                            Else
                                AspLitQo = Format(drNode.Item("quantity"), "#####.0#")
                                AspLitqf = Format(drNode.Item("freequantity"), "#####.0#")
                            End If

                            asGrid.set_TextMatrix(1, 2, LTrim(RTrim(AspLitQo)) & "+" & LTrim(RTrim(AspLitqf)))

                        Else
                            asGrid.set_TextMatrix(1, 2, "No Scheme")

                        End If
                        ' Rate shows orgrate when it is positive and falls back to rate otherwise,
                        ' both passed through DecimalUpto24Num.
                        If drNode.Item("orgrate") > 0 Then
                            asGrid.set_TextMatrix(2, 2, DecimalUpto24Num(CDbl(drNode.Item("orgrate"))))
                        Else
                            asGrid.set_TextMatrix(2, 2, DecimalUpto24Num(CDbl(drNode.Item("rate"))))
                        End If


                        ' A non-zero multidiscount parameter lists the separate discounts joined
                        ' by '+'. The value 3 gives three parts and 4 gives four, while -1, 2 or
                        ' any other non-zero value gives two, so 5 and 2.5 show as '5+2.5'.
                        ' Otherwise the single discountper is shown with two decimals.
                        If GetParameterDataTable("multidiscount") <> 0 Then


                            Dim aSpmuld As Integer = GetParameterDataTable("multidiscount")
                            Dim disstr As String = String.Empty
                            If aSpmuld = -1 Or aSpmuld = 2 Then
                                disstr = CStr(drNode.Item("discount1").ToString & "+" & drNode.Item("discount2").ToString)
                            ElseIf aSpmuld = 3 Then
                                disstr = CStr(drNode.Item("discount1").ToString & "+" & drNode.Item("discount2").ToString & "+" & drNode.Item("discount3").ToString)
                            ElseIf aSpmuld = 4 Then
                                disstr = CStr(drNode.Item("discount1").ToString & "+" & drNode.Item("discount2").ToString & "+" & drNode.Item("discount3").ToString & "+" & drNode.Item("discount4").ToString)
                            Else
                                disstr = CStr(drNode.Item("discount1").ToString & "+" & drNode.Item("discount2").ToString)
                            End If
                            If disstr <> "" Then
                                asGrid.set_TextMatrix(4, 2, disstr)
                            End If


                        Else
                            asGrid.set_TextMatrix(4, 2, Format(drNode.Item("discountper"), "########0.00"))
                        End If
                        asGrid.set_TextMatrix(0, 6, LTrim(RTrim(drNode.Item("taxper"))))
                        ' MRP passes through Val, so an empty or non-numeric value shows as 0.00.
                        asGrid.set_TextMatrix(1, 6, Format(Val(drNode.Item("mrp").ToString()), "########0.00"))
                        ' Dis (Rs), Dis (Amt) and Net Rate are written only when positive, so zero
                        ' values leave those cells blank from the reset above.
                        If drNode.Item("disqty") > 0 Then
                            ' Shows the discount quantity followed by the discountrs amount in
                            ' brackets; for example, disqty 2 and discountrs 15 give '2(15.00)'.
                            asGrid.set_TextMatrix(3, 6, drNode.Item("disqty") & "(" & Format(drNode.Item("discountrs"), "#######0.00") & ")")
                        End If

                        If drNode.Item("disfornet") > 0 Then
                            asGrid.set_TextMatrix(4, 6, Format(drNode.Item("disfornet"), "#######0.00"))
                        End If

                        If drNode.Item("netrate") > 0 Then
                            asGrid.set_TextMatrix(3, 2, Format(drNode.Item("netrate"), "#######0.00"))
                        End If
                    Next
                End If

                ' Label and colon columns use flex grid alignment 1 (left, centred vertically),
                ' and value columns 2 and 6 use 7 (right, centred vertically).
                asGrid.set_ColAlignment(0, 1)
                asGrid.set_ColAlignment(1, 1)
                asGrid.set_ColAlignment(4, 1)
                asGrid.set_ColAlignment(2, 7)
                asGrid.set_ColAlignment(6, 7)
                ' CellFontBold affects only the current cell, so each label and colon cell in
                ' columns 0, 1, 4 and 5 is selected in turn and bolded.
                asGrid.Col = 0
                asGrid.Row = 0
                asGrid.CellFontBold = True
                asGrid.Row = 1
                asGrid.CellFontBold = True
                asGrid.Row = 2
                asGrid.CellFontBold = True
                asGrid.Row = 3
                asGrid.CellFontBold = True
                asGrid.Row = 4
                asGrid.CellFontBold = True
                asGrid.Col = 1
                asGrid.Row = 0
                asGrid.CellFontBold = True
                asGrid.Row = 1
                asGrid.CellFontBold = True
                asGrid.Row = 2
                asGrid.CellFontBold = True
                asGrid.Row = 3
                asGrid.CellFontBold = True
                asGrid.Row = 4
                asGrid.CellFontBold = True
                asGrid.Col = 4
                asGrid.Row = 0
                asGrid.CellFontBold = True
                asGrid.Row = 1
                asGrid.CellFontBold = True
                asGrid.Row = 2
                asGrid.CellFontBold = True
                asGrid.Row = 3
                asGrid.CellFontBold = True
                asGrid.Row = 4
                asGrid.CellFontBold = True
                asGrid.Col = 5
                asGrid.Row = 0
                asGrid.CellFontBold = True
                asGrid.Row = 1
                asGrid.CellFontBold = True
                asGrid.Row = 2
                asGrid.CellFontBold = True
                asGrid.Row = 3
                asGrid.CellFontBold = True
                asGrid.Row = 4
                asGrid.CellFontBold = True
                ' The panel is made visible before dmPlaceSaleQtyF2Popup is called with sender,
                ' the grid and the source mode, and it is then brought in front of sibling
                ' controls. The next call, finding it visible, hides it.
                FrameContainer.Visible = True
                dmPlaceSaleQtyF2Popup(frm, sender, FrameContainer, asGrid, aswhich)
                FrameContainer.BringToFront()
            End If
        End If
    End Sub


End Module
