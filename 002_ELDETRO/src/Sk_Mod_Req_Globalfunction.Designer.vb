Imports Microsoft.VisualBasic.Compatibility.VB6
Partial Module Sk_Mod_Req_Globalfunction


    Public Sub asLoadSaleQtyF2(ByRef frm As Object, ByRef FrameContainer As Panel,
                               ByRef asGrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByRef fld As String,
                               ByRef sender As TextBox, Optional eventArgs As KeyEventArgs = Nothing)
        On Error Resume Next
        Dim AdapterQtyShow As New OleDb.OleDbDataAdapter
        Dim DtQtyShow As New DataTable
        Dim kkk, GG2, MGG2, TDT As Object
        Dim dBase As Microsoft.Office.Interop.Access.Dao.Database
        Dim mmaKey, ss, PCODE, mSupID, K, DDT As Object
        Dim DyFlg, Wh1, mInvNo As String
        Dim RsBill As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim MSupParty As Object
        Dim mpqty As Object
        Dim rsLedger As ADODB.Recordset
        Dim Mn As Object
        Dim dbengine As Microsoft.Office.Interop.Access.Dao.DBEngine
        Dim rC As Integer
        Dim GotFoundFlag, GotFound As Object
        Dim GYY As Object

        If FrameContainer.Visible = True Then
            FrameContainer.Visible = False
            Exit Sub
        End If
        With asGrid
            .Rows = 0
            .Cols = 0

            .Cols = 7
            .Rows = 5
            .set_TextMatrix(0, 0, "Qty + Free ")
            .set_ColWidth(0, 1200)
            .set_TextMatrix(0, 1, ":")
            .set_ColWidth(1, 150)
            .set_TextMatrix(0, 2, "")
            .set_ColWidth(2, 1400)
            .set_TextMatrix(0, 3, "")
            .set_ColWidth(3, 100)
            .set_TextMatrix(0, 4, "Tax Plan ")
            .set_ColWidth(4, 1200)
            .set_TextMatrix(0, 5, ":")
            .set_ColWidth(5, 150)
            .set_TextMatrix(0, 6, "")
            .set_ColWidth(6, 2000)
            .set_TextMatrix(1, 0, "Scheme")
            .set_TextMatrix(1, 1, ":")
            .set_TextMatrix(1, 2, "")
            .set_TextMatrix(1, 3, "")
            .set_TextMatrix(1, 4, "MRP")
            .set_TextMatrix(1, 5, ":")
            .set_TextMatrix(1, 6, "")
            .set_TextMatrix(2, 0, "Rate")
            .set_TextMatrix(2, 1, ":")
            .set_TextMatrix(2, 2, "")
            .set_TextMatrix(2, 3, "")
            .set_TextMatrix(2, 4, "Inv & Date")
            .set_TextMatrix(2, 5, ":")
            .set_TextMatrix(2, 6, "")
            .set_TextMatrix(3, 0, "Net Rate")
            .set_TextMatrix(3, 1, ":")
            .set_TextMatrix(3, 2, "")
            .set_TextMatrix(3, 3, "")
            .set_TextMatrix(3, 4, "Dis (Rs)")
            .set_TextMatrix(3, 5, ":")
            .set_TextMatrix(3, 6, "")
            .set_TextMatrix(4, 0, "Discount")
            .set_TextMatrix(4, 1, ":")
            .set_TextMatrix(4, 2, "")
            .set_TextMatrix(4, 3, "")
            .set_TextMatrix(4, 4, "Dis (Amt)")
            .set_TextMatrix(4, 5, ":")
            .set_TextMatrix(4, 6, "")
            DyFlg = String.Empty
            If fld = "saleautoshowqtyf2" Then DyFlg = "SALE" Else If fld = "toutautoshowqtyf2" Then DyFlg = "TOUT" Else If fld = "AppRateShowAutoOnQty" Then DyFlg = "PACK" Else DyFlg = "SALETOUT"
            If FrameContainer.Visible = True Then
                If GetParameterDataTable(fld, False, 0) = False Then Exit Sub
            End If
            Wh1 = String.Empty
            mInvNo = String.Empty
            rsLedger = New ADODB.Recordset
            If FrameContainer.Visible = False Then
                If frm.Text.ToString.Contains("Quotation") Then
                    MSupParty = frm.Text27.Text
                    mSupID = frm.Text34.Text
                    PCODE = Val(frm.Text34.AccessibleDescription)
                Else
                    MSupParty = frm.TextParty.Text
                    mSupID = frm.TextPrd.Text
                    PCODE = Val(frm.TextPrd.AccessibleDescription)
                End If
                If MSupParty = "" Then Exit Sub
                For Mn = Len(MSupParty) To 1 Step -1
                    If Mid(MSupParty, Mn, 1) = " " Then Exit For

                Next Mn
                mpqty = Val(Mid(MSupParty, Mn + 1, Len(MSupParty)))

                If mSupID = "" Then Exit Sub

                Dim QtyDetailOnF2Typ As Int16 = 0
                Dim ptyDtl() As DataRow = GetParameter2DataTable("fieldname1='QtyDetailOnF2'", False, 0, False)
                If ptyDtl.Length > 0 Then QtyDetailOnF2Typ = CType(ptyDtl(0)("fieldvalue1").ToString, Int16)
                If QtyDetailOnF2Typ = 0 Then QtyDetailOnF2Typ = 1
                Wh1 = ""
                If QtyDetailOnF2Typ = 2 Then
                    Wh1 = "select TOP 1 iType,invno,invdate,pcode,scheme,quantity,freequantity,orgrate,rate,batchtoprint,discountper,taxper,mrp,disqty,discountrs,disfornet,recpos,netrate,discount1,discount2,discount3,discount4" &
                        " from ( select * from ( select TOP 1 'SALE' AS iType,s.invno,s.invdate,s.pcode,sd.scheme,sd.quantity,sd.freequantity,sd.orgrate,sd.rate," &
                        " sd.batchtoprint,sd.discountper,sd.taxper,sd.mrp,sd.disqty,sd.discountrs,sd.disfornet,sd.recpos,sd.netrate,sd.discount1," &
                        " sd.discount2,sd.discount3,sd.discount4,s.InvTime AS SortInvTime " &
                        " from sale s inner join saledetail sd on s.invno=sd.invno" &
                        " where s.pcode =" & mpqty & " And sd.pno1=" & PCODE & " order by s.invdate desc,s.InvTime desc" &
                        " ) as SaleLast union all select * from (" &
                        " select TOP 1 'TOUT' AS iType,s.invno,s.invdate,s.pcode,sd.scheme,sd.quantity,sd.freequantity,sd.orgrate,sd.rate," &
                        " sd.batchtoprint,sd.discountper,sd.taxper,sd.mrp,sd.disqty,sd.discountrs,sd.disfornet,sd.recpos,sd.netrate,sd.discount1," &
                        " sd.discount2,sd.discount3,sd.discount4,s.InvTime AS SortInvTime " &
                        " from transferout s inner join transferoutdetail sd on s.invno=sd.invno" &
                        " where s.pcode =" & mpqty & " And sd.pno1=" & PCODE & " order by s.invdate desc,s.InvTime desc" &
                        " ) as ToutLast) as LastSaleTout order by invdate desc,SortInvTime desc"
                ElseIf QtyDetailOnF2Typ = 1 Or QtyDetailOnF2Typ = 3 Then
                    If DyFlg = "SALE" Then
                        Wh1 = "select 'SALE' AS iType,s.invno,s.invdate,s.pcode,sd.scheme,sd.quantity,sd.freequantity,sd.orgrate,sd.rate," &
                        " sd.batchtoprint,sd.discountper,sd.taxper,sd.mrp,sd.disqty,sd.discountrs,sd.disfornet,sd.recpos,sd.netrate," &
                        " sd.discount1,sd.discount2,sd.discount3,sd.discount4 " &
                        " from sale s inner join saledetail sd on s.invno=sd.invno" &
                        " where s.pcode =" & mpqty & " And sd.pno1=" & PCODE & " order by s.invdate desc,sd.recpos desc"
                    ElseIf DyFlg = "TOUT" Then
                        If QtyDetailOnF2Typ = 1 Then
                            Wh1 = "select 'SALE' AS iType,s.invno,s.invdate,s.pcode,sd.scheme,sd.quantity,sd.freequantity,sd.orgrate,sd.rate," &
                            " sd.batchtoprint,sd.discountper,sd.taxper,sd.mrp,sd.disqty,sd.discountrs,sd.disfornet,sd.recpos,sd.netrate," &
                            " sd.discount1,sd.discount2,sd.discount3,sd.discount4 " &
                            " from sale s inner join saledetail sd on s.invno=sd.invno" &
                            " where s.pcode =" & mpqty & " And sd.pno1=" & PCODE & " order by s.invdate desc,sd.recpos desc"
                        Else
                            Wh1 = " select 'TOUT' AS iType,s.invno,s.invdate,s.pcode,sd.scheme,sd.quantity,sd.freequantity,sd.orgrate,sd.rate," &
                            " sd.batchtoprint,sd.discountper,sd.taxper,sd.mrp,sd.disqty,sd.discountrs,sd.disfornet,sd.recpos,sd.netrate,sd.discount1," &
                            " sd.discount2,sd.discount3,sd.discount4 " &
                            " from transferout s inner join transferoutdetail sd on s.invno=sd.invno" &
                            " where s.pcode =" & mpqty & " And sd.pno1=" & PCODE & " order by s.invdate desc,sd.recpos desc"
                        End If
                    ElseIf DyFlg = "PACK" Then
                        Wh1 = "select 'SALE' AS iType,s.invno,s.invdate,s.pcode,sd.scheme,sd.quantity,sd.freequantity,sd.orgrate,sd.rate," &
                           " sd.batchtoprint,sd.discountper,sd.taxper,sd.mrp,sd.disqty,sd.discountrs,sd.disfornet,sd.recpos,sd.netrate," &
                           " sd.discount1,sd.discount2,sd.discount3,sd.discount4 " &
                           " from sale s inner join saledetail sd on s.invno=sd.invno" &
                           " where s.pcode =" & mpqty & " And sd.pno1=" & PCODE & " order by s.invdate desc,sd.recpos desc"
                    End If
                End If

                If G_Con.State = ConnectionState.Closed Or G_Con.ConnectionString <> ADOStrcnn Then
                    If G_Con.State = ConnectionState.Open Then G_Con.Close()
                    G_Con.ConnectionString = ADOStrcnn : G_Con.Open()
                End If
                RsBill = Db.OpenRecordset(Wh1, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                AdapterQtyShow.Fill(DtQtyShow, rsLedger)
                GotFoundFlag = 1

                If RsBill.RecordCount > 0 Then
                    RsBill.MoveFirst()
                Else
                    GotFound = 0
                    dbengine = New Microsoft.Office.Interop.Access.Dao.DBEngine()
                    rC = 0
                    For ss = CompanyListReturn(Nothing) To 1 Step -1
                        If Not eventArgs Is Nothing Then
                            If eventArgs.Alt = False Then
                                If rC = 2 Then Exit For
                            End If
                        End If
                        mmaKey = CompanyListReturn(ss)
                        mmaKey = WArea + mmaKey
                        If IO.File.Exists(mmaKey & ".accdb") Then
                            dBase = dbengine.Workspaces(0).OpenDatabase(mmaKey + ".accdb", False, False, ";pwd=" & D_pwd)


                            If QtyDetailOnF2Typ = 2 Then
                                Wh1 = "select TOP 1 iType,invno,invdate,pcode,scheme,quantity,freequantity,orgrate,rate,batchtoprint,discountper,taxper,mrp,disqty,discountrs,disfornet,recpos,netrate,discount1,discount2,discount3,discount4" &
                        " from ( select * from ( select TOP 1 'SALE' AS iType,s.invno,s.invdate,s.pcode,sd.scheme,sd.quantity,sd.freequantity,sd.orgrate,sd.rate," &
                        " sd.batchtoprint,sd.discountper,sd.taxper,sd.mrp,sd.disqty,sd.discountrs,sd.disfornet,sd.recpos,sd.netrate,sd.discount1,sd.discount2,sd.discount3,sd.discount4,s.InvTime AS SortInvTime " &
                        " from sale s inner join saledetail sd on s.invno=sd.invno" &
                        " where s.pcode =" + Trim(Str(mpqty)) + " and sd.pno1=" + Trim(Str(PCODE)) + " order by s.invdate desc,s.InvTime desc )" &
                        " as SaleLast" &
                        " union all select * from (" &
                        " select TOP 1 'TOUT' AS iType,s.invno,s.invdate,s.pcode,sd.scheme,sd.quantity,sd.freequantity,sd.orgrate,sd.rate," &
                        " sd.batchtoprint,sd.discountper,sd.taxper,sd.mrp,sd.disqty,sd.discountrs,sd.disfornet,sd.recpos,sd.netrate,sd.discount1,sd.discount2,sd.discount3,sd.discount4,s.InvTime AS SortInvTime " &
                        " from transferout s inner join transferoutdetail sd on s.invno=sd.invno" &
                        " where s.pcode =" + Trim(Str(mpqty)) + " and sd.pno1=" + Trim(Str(PCODE)) + " order by s.invdate desc,s.InvTime desc" &
                        " ) as ToutLast) as LastSaleTout order by invdate desc,SortInvTime desc"
                            ElseIf QtyDetailOnF2Typ = 1 Or QtyDetailOnF2Typ = 3 Then
                                If DyFlg = "SALE" Then
                                    Wh1 = "select 'SALE' AS iType,s.invno,s.invdate,s.pcode,sd.scheme,sd.quantity,sd.freequantity,sd.orgrate,sd.rate," &
                            " sd.batchtoprint,sd.discountper,sd.taxper,sd.mrp,sd.disqty,sd.discountrs,sd.disfornet,sd.recpos,sd.netrate,sd.discount1,sd.discount2,sd.discount3,sd.discount4 " &
                            " from sale s inner join saledetail sd on s.invno=sd.invno" &
                            " where s.pcode =" + Trim(Str(mpqty)) + " and sd.pno1=" + Trim(Str(PCODE)) + " order by s.invdate desc,sd.recpos desc"
                                ElseIf DyFlg = "TOUT" Then
                                    If QtyDetailOnF2Typ = 1 Then
                                        Wh1 = "select 'SALE' AS iType,s.invno,s.invdate,s.pcode,sd.scheme,sd.quantity,sd.freequantity,sd.orgrate,sd.rate," &
                                " sd.batchtoprint,sd.discountper,sd.taxper,sd.mrp,sd.disqty,sd.discountrs,sd.disfornet,sd.recpos,sd.netrate,sd.discount1,sd.discount2,sd.discount3,sd.discount4 " &
                                " from sale s inner join saledetail sd on s.invno=sd.invno" &
                                " where s.pcode =" + Trim(Str(mpqty)) + " and sd.pno1=" + Trim(Str(PCODE)) + " order by s.invdate desc,sd.recpos desc"

                                    Else
                                        Wh1 = " select 'TOUT' AS iType,s.invno,s.invdate,s.pcode,sd.scheme,sd.quantity,sd.freequantity,sd.orgrate,sd.rate," &
                                " sd.batchtoprint,sd.discountper,sd.taxper,sd.mrp,sd.disqty,sd.discountrs,sd.disfornet,sd.recpos,sd.netrate,sd.discount1,sd.discount2,sd.discount3,sd.discount4 " &
                                " from transferout s inner join transferoutdetail sd on s.invno=sd.invno" &
                                " where s.pcode =" + Trim(Str(mpqty)) + " and sd.pno1=" + Trim(Str(PCODE)) + " order by s.invdate desc,sd.recpos desc"
                                    End If
                                ElseIf DyFlg = "PACK" Then
                                    Wh1 = "select 'SALE' AS iType,s.invno,s.invdate,s.pcode,sd.scheme,sd.quantity,sd.freequantity,sd.orgrate,sd.rate," &
                                   " sd.batchtoprint,sd.discountper,sd.taxper,sd.mrp,sd.disqty,sd.discountrs,sd.disfornet,sd.recpos,sd.netrate," &
                                   "sd.discount1,sd.discount2,sd.discount3,sd.discount4 " &
                                   " from sale s inner join saledetail sd on s.invno=sd.invno" &
                                   " where s.pcode =" & Trim(Str(mpqty)) & " and sd.pno1=" & Trim(Str(PCODE)) & " order by s.invdate desc,sd.recpos desc"

                                End If
                            End If
                            RsBill = dBase.OpenRecordset(Wh1, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

                            If RsBill.RecordCount > 0 Then
                                GotFound = 1
                                Exit For
                            End If
                            rC += 1
                        End If
                    Next ss
                    If GotFound = 0 Then Exit Sub
                End If
                If RsBill.RecordCount > 0 Then
                    GYY = ""

                    If Len(LTrim(RTrim(Str(RsBill.Fields("quantity").value)))) > 0 Then
                        GYY = Trim(Val(GYY) + LTrim(RTrim(Str(RsBill.Fields("quantity").value))))
                    End If
                    If Len(LTrim(RTrim(Str(RsBill.Fields("freequantity").value)))) > 0 Then
                        GYY = GYY + "+" + LTrim(RTrim(Str(RsBill.Fields("freequantity").value)))
                    End If
                    asGrid.set_TextMatrix(0, 2, GYY)

                    mInvNo = ""

                    mInvNo = RsBill.Fields("invno").value

                    If RsBill.Fields("itype").value = "SALE" Then
                        .set_TextMatrix(2, 6, "(S) " & RsBill.Fields("invno").value + " " + Format(RsBill.Fields("invdate").value, "dd/MM/yy"))
                    ElseIf RsBill.Fields("itype").value = "TOUT" Then
                        .set_TextMatrix(2, 6, "(T) " & RsBill.Fields("invno").value + " " + Format(RsBill.Fields("invdate").value, "dd/MM/yy"))
                    ElseIf RsBill.Fields("itype").value = "PACK" Then
                        .set_TextMatrix(2, 6, "(P) " & RsBill.Fields("invno").value + " " + Format(RsBill.Fields("invdate").value, "dd/MM/yy"))
                    End If
                    If Len(LTrim(RTrim(RsBill.Fields("scheme").value))) > 0 Then
                        asGrid.set_TextMatrix(1, 2, LTrim(RTrim(RsBill.Fields("scheme").value)))
                    Else
                        If RsBill.Fields("freequantity").value > 0 Then

                            If RsBill.Fields("quantity").value = Int(RsBill.Fields("quantity").value) Or RsBill.Fields("freequantity").value = Int(RsBill.Fields("freequantity").value) Then

                                TDT = Int(RsBill.Fields("quantity").value)
                                DDT = Int(RsBill.Fields("freequantity").value)
                                If (TDT = RsBill.Fields("quantity").value) And (DDT = RsBill.Fields("freequantity").value) Then
                                    TDT = Int(RsBill.Fields("quantity").value)
                                    DDT = Int(RsBill.Fields("freequantity").value)
                                    If TDT < DDT Then
                                        K = TDT
                                    Else
                                        K = DDT
                                    End If

                                    If TDT Mod DDT = 0 Then
                                        TDT = TDT / DDT
                                        DDT = 1
                                    End If
                                    MGG2 = TDT
                                    GG2 = DDT

                                    kkk = 2
                                    Do While kkk <= K
                                        If (MGG2 Mod kkk = 0) And (GG2 Mod kkk = 0) Then

                                            MGG2 = MGG2 / kkk
                                            GG2 = GG2 / kkk
                                            kkk = kkk + 1
                                        Else
                                            kkk = kkk + 1
                                        End If


                                    Loop
                                Else
                                    MGG2 = Format(RsBill.Fields("quantity").value, "#####.0#")
                                    GG2 = Format(RsBill.Fields("freequantity").value, "#####.0#")
                                End If

                            Else
                                MGG2 = Format(RsBill.Fields("quantity").value, "#####.0#")
                                GG2 = Format(RsBill.Fields("freequantity").value, "#####.0#")
                            End If
                            asGrid.set_TextMatrix(1, 2, LTrim(RTrim(MGG2)) & "+" & LTrim(RTrim(GG2)))
                        Else
                            asGrid.set_TextMatrix(1, 2, "No Scheme")
                        End If

                    End If
                    If RsBill.Fields("orgrate").value > 0 Then
                        .set_TextMatrix(2, 2, DecimalUpto24Num(CDbl(RsBill.Fields("orgrate").value)))
                    Else
                        .set_TextMatrix(2, 2, DecimalUpto24Num(CDbl(RsBill.Fields("rate").value)))
                    End If
                    If GetParameterDataTable("multidiscount", False, 0) <> 0 Then
                        Dim MltiDis As Integer = GetParameterDataTable("multidiscount", False, 0)
                        Dim bill_disp As String = String.Empty
                        If MltiDis = -1 Or MltiDis = 2 Then
                            bill_disp = RsBill.Fields("discount1").value.ToString & "+" & RsBill.Fields("discount2").value.ToString
                        ElseIf MltiDis = 3 Then
                            bill_disp = RsBill.Fields("discount1").value.ToString & "+" & RsBill.Fields("discount2").value.ToString & "+" & RsBill.Fields("discount3").value.ToString
                        ElseIf MltiDis = 4 Then
                            bill_disp = RsBill.Fields("discount1").value.ToString & "+" & RsBill.Fields("discount2").value.ToString & "+" & RsBill.Fields("discount3").value.ToString & "+" & RsBill.Fields("discount4").value.ToString
                        Else
                            bill_disp = RsBill.Fields("discount1").value.ToString & "+" & RsBill.Fields("discount2").value.ToString
                        End If
                        If bill_disp <> "" Then
                            .set_TextMatrix(4, 2, bill_disp)
                        End If
                    Else
                        .set_TextMatrix(4, 2, Format(RsBill.Fields("discountper").value, "########0.00"))
                    End If
                    .set_TextMatrix(0, 6, LTrim(RTrim(RsBill.Fields("taxper").value)))
                    .set_TextMatrix(1, 6, Format(Val(RsBill.Fields("mrp").value.ToString), "########0.00"))
                    If RsBill.Fields("disqty").value > 0 Then
                        .set_TextMatrix(3, 6, RsBill.Fields("disqty").value & "(" & Format(RsBill.Fields("discountrs").value, "#######0.00") & ")")
                    End If
                    If RsBill.Fields("disfornet").value > 0 Then
                        .set_TextMatrix(4, 6, Format(RsBill.Fields("disfornet").value, "#######0.00"))
                    End If

                    If RsBill.Fields("netrate").value > 0 Then
                        .set_TextMatrix(3, 2, Format(RsBill.Fields("netrate").value, "#######0.00"))
                    End If
                End If

                .set_ColAlignment(0, 1)
                .set_ColAlignment(1, 1)
                .set_ColAlignment(4, 1)

                .set_ColAlignment(2, 7)
                .set_ColAlignment(6, 7)

                .Col = 0
                .Row = 0
                .CellFontBold = True
                .Row = 1
                .CellFontBold = True
                .Row = 2
                .CellFontBold = True
                .Row = 3
                .CellFontBold = True
                .Row = 4
                .CellFontBold = True

                .Col = 1
                .Row = 0
                .CellFontBold = True
                .Row = 1
                .CellFontBold = True
                .Row = 2
                .CellFontBold = True
                .Row = 3
                .CellFontBold = True
                .Row = 4
                .CellFontBold = True
                .Col = 4
                .Row = 0
                .CellFontBold = True
                .Row = 1
                .CellFontBold = True
                .Row = 2
                .CellFontBold = True
                .Row = 3
                .CellFontBold = True
                .Row = 4
                .CellFontBold = True
                .Col = 5
                .Row = 0
                .CellFontBold = True
                .Row = 1
                .CellFontBold = True
                .Row = 2
                .CellFontBold = True
                .Row = 3
                .CellFontBold = True
                .Row = 4
                .CellFontBold = True


                FrameContainer.Visible = True
                dmPlaceSaleQtyF2Popup(frm, sender, FrameContainer, asGrid, DyFlg)
                FrameContainer.BringToFront()
            End If
        End With
    End Sub

End Module
