' Converts one pack entry into a sale invoice and returns the new invoice number, or Nothing when
' no sale header is written. It first picks a bill series: from the party's bstno when a SALE
' series size exists, or with an empty series name when none does. It then generates one invoice
' number, which every matching unconverted pack header row shares. For each header, its open
' packdetail lines are copied into Mytable6 and stamped as converted. The header totals, cash
' discount, freight, rounding and invoice nature go into Mytable5, followed by max-number,
' temp-invoice and money-receipt bookkeeping. Finally the pack is flagged with the sale number,
' and multi-unit data is carried over for sector 5.
Imports Microsoft.Office.Interop
Imports System.Math
Partial Module Module333
    ''' <summary>
    ''' The function has no As clause, so it returns Object. The result stays Nothing unless at
    ''' least one detail line is converted, because the return value is only assigned inside the nx
    ''' &gt; 0 block.
    ''' </summary>
    Function ConversionSalePackInvSingle(ByRef asFrm As Form333, ByRef inv As Object, ByRef P_Invdate As Object) ' Here inv is the Entry no of Salepack , invdate is the date of Pack entry
        ' Any runtime error skips to the next statement instead of leaving the function, so a
        ' failed read leaves the previous value of a variable in place and the loop carries on.
        On Error Resume Next

        Dim newident
        Dim cdisc As Double
        Dim packdate As Double
        Dim nameforsale As String = String.Empty
        Dim noitem, freight, nettotal As Double
        Dim nx, sno As Integer
        Dim Ent_Inv As String = String.Empty
        Dim ChildInv As String = String.Empty
        Dim Ssql As String = String.Empty

        Dim Ent_Invtype As String = String.Empty
        Dim rs As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim psno As Integer
        Dim Childrs As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim rsgrid As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim distot As Double
        Dim taxtot As Double

        ' These indexes must be set before any Seek. Mytable3 is searched by party code with
        ' "party1", and the function sets it back to "party1" after the loop.
        pms.Mytable301.Index = "sale1"
        pms.Mytable3.Index = "party1"
        pms.Mytable5.Index = "sale1"
        pms.Mytable341.Index = "BillSeries1"
        Dim GSeriesName As String = String.Empty
        Dim GbillSeriesSize As Integer = 0
        Dim Strsql As String = String.Empty
        Dim rsSeriesSizeSale As New ADODB.Recordset
        Dim InvoiceNo_NEW As String = String.Empty
        Dim InvoiceNo As String = String.Empty
        Dim InvoiceNoTemp As String = String.Empty
        Strsql = ""
        ' The SALE row's seriessize is the length of the series prefix inside an invoice number.
        ' It is used later to cut the serial part out of the number for csno.
        Strsql = "select seriessize from BillSeries where BillType='SALE'"
        ' A State of 1 means the ADO recordset is open. It is closed before being reopened on the
        ' shared G_Con connection.
        If rsSeriesSizeSale.State = 1 Then rsSeriesSizeSale.Close()
        rsSeriesSizeSale = New ADODB.Recordset
        rsSeriesSizeSale.Open(Strsql, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
        Dim objIBGcommon As New pmsEssGbNet

        ' With no SALE series row, the else branch generates a number with an empty series name
        ' and a series size of 0.
        If rsSeriesSizeSale.RecordCount > 0 Then
            rsSeriesSizeSale.MoveFirst()
            GbillSeriesSize = rsSeriesSizeSale.Fields("seriessize").Value
            Dim rs___1 As Microsoft.Office.Interop.Access.Dao.Recordset
            ' Quotes in inv are doubled so the value can sit inside the SQL string literal. Only
            ' the party code of the pack is needed at this point.
            rs___1 = pms.Db.OpenRecordset("select pack.pcode from pack where invno='" & Replace(inv & "", "'", "''") & "'", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            Dim lastindex1 As Integer = rs___1.RecordCount
            ' The conversion stops with Nothing when no pack row has this invno or when its pcode
            ' is null. In that case no invoice number has been generated yet.
            If lastindex1 > 0 Then
                If IsDBNull(rs___1.Fields("pcode").Value) Then Return Nothing
            Else
                Return Nothing
            End If
            If IsDBNull(rs___1.Fields("pcode").Value) Then Return Nothing
            psno = rs___1.Fields("pcode").Value
            ' The party is looked up by pcode on the "party1" index. If the party is not found,
            ' the function returns Nothing at the Else branch below.
            pms.Mytable3.Seek("=", psno)
            If pms.Mytable3.NoMatch = False Then
                ' A party with a non-blank bstno uses the first invoicetype 1 series. Otherwise
                ' the first invoicetype 2 series is tried, falling back to invoicetype 1 when that
                ' gives a blank name.
                If pms.Mytable3.Fields("bstno").Value.ToString.Trim.Length > 0 Then
                    rs = pms.Db.OpenRecordset("select billseries.* from billseries where invoicetype=1", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                    If rs.RecordCount > 0 Then
                        rs.MoveFirst()
                        GSeriesName = rs.Fields("seriesname").Value
                        nameforsale = GSeriesName
                        ' The invoice number is built from the series name and P_Invdate.
                        ' JK_AcceptSale and then JK_RejectSale are called with it before it is
                        ' kept as InvoiceNo. All three branches repeat this same call order.
                        InvoiceNo_NEW = objIBGcommon.pmsGenerateInvoiceNoString(pms.ADOStrcnn, pms.ADOStrcnn3,
                                                                                        GSeriesName, P_Invdate, "123456")
                        objIBGcommon.JK_AcceptSale(InvoiceNo_NEW, "")
                        objIBGcommon.JK_RejectSale(InvoiceNo_NEW, "", "", 1)
                        InvoiceNo = InvoiceNo_NEW
                    End If
                Else
                    rs = pms.Db.OpenRecordset("select billseries.* from billseries where invoicetype=2", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                    If rs.RecordCount > 0 Then
                        rs.MoveFirst()
                        GSeriesName = rs.Fields("seriesname").Value
                    End If
                    ' This fallback runs when there is no invoicetype 2 row or its series name is
                    ' blank.
                    If Trim(GSeriesName) = "" Then
                        rs = pms.Db.OpenRecordset("select billseries.* from billseries where invoicetype=1", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                        If rs.RecordCount > 0 Then rs.MoveFirst()
                        GSeriesName = rs.Fields("seriesname").Value
                    End If
                    nameforsale = GSeriesName
                    InvoiceNo_NEW = objIBGcommon.pmsGenerateInvoiceNoString(pms.ADOStrcnn, pms.ADOStrcnn3,
                                                                                    GSeriesName, P_Invdate, "123456")
                    objIBGcommon.JK_AcceptSale(InvoiceNo_NEW, "")
                    objIBGcommon.JK_RejectSale(InvoiceNo_NEW, "", "", 1)
                    InvoiceNo = InvoiceNo_NEW
                End If
            Else
                Return Nothing
            End If
        Else
            ' No SALE series size was found, so the number is generated without a series name.
            ' GbillSeriesSize becomes 0, which makes the later Mid start at the first character
            ' and take the whole number as csno.
            InvoiceNo_NEW = objIBGcommon.pmsGenerateInvoiceNoString(pms.ADOStrcnn, pms.ADOStrcnn3,
                                                                            GSeriesName, P_Invdate, "123456")
            objIBGcommon.JK_AcceptSale(InvoiceNo_NEW, "")
            objIBGcommon.JK_RejectSale(InvoiceNo_NEW, "", "", 1)
            InvoiceNo = InvoiceNo_NEW
            GbillSeriesSize = 0
            GSeriesName = ""
        End If
        InvoiceNoTemp = GSeriesName

        ' Only pack headers not yet converted are read. LTrim lets an inv with leading spaces
        ' still match.
        Childrs = pms.Db.OpenRecordset("select pack.* from pack where convert=false and invno = '" & Replace(LTrim(inv), "'", "''") & "'", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        If Childrs.RecordCount > 0 Then Childrs.MoveFirst()
        Dim SaleInv As String = String.Empty
        Dim gsDetail As String = String.Empty
        Dim gsDetailRefund As String = String.Empty
        Dim GsTransdetail As String = String.Empty
        ' Every header row in this loop is written under the same InvoiceNo generated above.
        ' Per-header counters are cleared both before and after each pass.
        While Childrs.EOF = False
            Ent_Inv = Childrs.Fields("invno").Value
            ' Only lines with convqty 0 and entrytype true are picked up, so lines already
            ' converted are skipped on a rerun. Ordering by productpos keeps the sale lines in
            ' pack order.
            rsgrid = pms.Db.OpenRecordset("select packdetail.* from packdetail where invno ='" & Replace(Ent_Inv.Trim(), "'", "''") & "' and convqty =0 and entrytype = true order by productpos", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            nx = 0
            noitem = 0
            distot = 0
            taxtot = 0
            ChildInv = ""
            If rsgrid.RecordCount > 0 Then rsgrid.MoveFirst()
            '-----------------------------------------------------------------------
            While rsgrid.EOF = False
                Ent_Invtype = rsgrid.Fields("invno").Value
                ' One Mytable6 sale line is added per pack line and saved by the Update below.
                ' Amount, tax and discount are also summed into noitem, taxtot and distot for the
                ' header.
                pms.Mytable6.AddNew()
                pms.Mytable6.Fields("invno").Value = InvoiceNo
                pms.Mytable6.Fields("pno1").Value = rsgrid.Fields("pno1").Value
                pms.Mytable6.Fields("pno2").Value = rsgrid.Fields("pno2").Value
                pms.Mytable6.Fields("quantity").Value = rsgrid.Fields("quantity").Value
                pms.Mytable6.Fields("amount").Value = rsgrid.Fields("amount").Value
                noitem = noitem + rsgrid.Fields("amount").Value

                pms.Mytable6.Fields("freequantity").Value = rsgrid.Fields("freequantity").Value

                pms.Mytable6.Fields("tax").Value = rsgrid.Fields("tax").Value
                taxtot = taxtot + rsgrid.Fields("tax").Value

                pms.Mytable6.Fields("discount").Value = rsgrid.Fields("discount").Value
                pms.Mytable6.Fields("discount1").Value = rsgrid.Fields("discount1").Value
                pms.Mytable6.Fields("discount2").Value = rsgrid.Fields("discount2").Value
                pms.Mytable6.Fields("discount3").Value = rsgrid.Fields("discount3").Value
                pms.Mytable6.Fields("discount4").Value = rsgrid.Fields("discount4").Value

                distot = distot + rsgrid.Fields("discount").Value

                pms.Mytable6.Fields("discountper").Value = rsgrid.Fields("discountper").Value
                pms.Mytable6.Fields("rate").Value = rsgrid.Fields("rate").Value
                pms.Mytable6.Fields("scheme").Value = rsgrid.Fields("scheme").Value
                pms.Mytable6.Fields("orgrate").Value = rsgrid.Fields("orgrate").Value
                pms.Mytable6.Fields("batchno").Value = rsgrid.Fields("batchno").Value
                pms.Mytable6.Fields("expdate").Value = rsgrid.Fields("expdate").Value
                pms.Mytable6.Fields("mrp").Value = rsgrid.Fields("mrp").Value
                pms.Mytable6.Fields("repqty").Value = rsgrid.Fields("repqty").Value
                pms.Mytable6.Fields("taxper").Value = rsgrid.Fields("taxper").Value
                pms.Mytable6.Fields("batchtoprint").Value = rsgrid.Fields("batchtoprint").Value
                pms.Mytable6.Fields("batchtoprint2").Value = rsgrid.Fields("batchtoprint2").Value
                pms.Mytable6.Fields("packing").Value = rsgrid.Fields("packing").Value
                pms.Mytable6.Fields("orderqty").Value = rsgrid.Fields("orderqty").Value
                pms.Mytable6.Fields("flatrate").Value = rsgrid.Fields("flatrate").Value
                pms.Mytable6.Fields("netrate").Value = rsgrid.Fields("netrate").Value
                pms.Mytable6.Fields("netamount").Value = rsgrid.Fields("netamount").Value
                pms.Mytable6.Fields("godownname").Value = rsgrid.Fields("godownname").Value
                pms.Mytable6.Fields("orderno").Value = rsgrid.Fields("orderno").Value
                ' packno keeps the source pack number on each sale line.
                pms.Mytable6.Fields("packno").Value = rsgrid.Fields("invno").Value

                If Val(nx) > 0 Then
                End If

                pms.Mytable6.Fields("ProductPos").Value = rsgrid.Fields("ProductPos").Value
                pms.Mytable6.Fields("HSNCODE").Value = rsgrid.Fields("HSNCODE").Value
                pms.Mytable6.Fields("TYPEOFHSNCODE").Value = rsgrid.Fields("TYPEOFHSNCODE").Value
                pms.Mytable6.Fields("PRODUCTNAME").Value = rsgrid.Fields("PRODUCTNAME").Value

                nx = nx + 1
                pms.Mytable6.Update()
                ' Once the sale line is saved, the pack line is stamped with the sale number and
                ' type.
                rsgrid.Edit()
                rsgrid.Fields("Conv_inv").Value = InvoiceNo
                rsgrid.Fields("Conv_InvType").Value = "SALE"
                ' convqty becomes the full moved quantity, for example 10 + 2 free + 1 replacement
                ' = 13. Because it is then non-zero, the line no longer matches the convqty = 0
                ' filter.
                rsgrid.Fields("Convqty").Value = rsgrid.Fields("quantity").Value + rsgrid.Fields("freequantity").Value + rsgrid.Fields("repqty").Value
                rsgrid.Update()
                rsgrid.MoveNext()
            End While
            ' A sale header is only written when at least one line was copied. This is also the
            ' only place the return value is set.
            If nx > 0 Then
                sno = 0
                ' The serial part after the series prefix is taken for csno. For example, with a
                ' series size of 2 and invoice "AB123", Mid starts at character 3 and gives "123",
                ' stored as 123.
                sno = Mid(InvoiceNo, GbillSeriesSize + 1, Len(InvoiceNo))
                pms.Mytable5.AddNew()
                ConversionSalePackInvSingle = InvoiceNo
                SaleInv = newident
                pms.Mytable5.Fields("invno").Value = InvoiceNo
                pms.Mytable5.Fields("invdate").Value = Childrs.Fields("invdate").Value
                If Not IsDBNull(Childrs.Fields("invtime").Value) Then
                    pms.Mytable5.Fields("invtime").Value = Childrs.Fields("invtime").Value
                Else
                    pms.Mytable5.Fields("invtime").Value = DBNull.Value
                End If
                pms.Mytable5.Fields("pcode").Value = Childrs.Fields("pcode").Value
                pms.Mytable5.Fields("address1").Value = Childrs.Fields("address1").Value
                pms.Mytable5.Fields("address2").Value = Childrs.Fields("address2").Value
                pms.Mytable5.Fields("amount").Value = noitem
                pms.Mytable5.Fields("lrno").Value = Childrs.Fields("lrno").Value
                pms.Mytable5.Fields("lrdate").Value = Childrs.Fields("lrdate").Value
                pms.Mytable5.Fields("transport").Value = Childrs.Fields("transport").Value
                pms.Mytable5.Fields("bank").Value = Childrs.Fields("bank").Value
                pms.Mytable5.Fields("privatemark").Value = Childrs.Fields("privatemark").Value
                pms.Mytable5.Fields("rdpermit").Value = Childrs.Fields("rdpermit").Value
                pms.Mytable5.Fields("nofcases").Value = Childrs.Fields("nofcases").Value
                pms.Mytable5.Fields("remarks").Value = Childrs.Fields("remarks").Value
                cdisc = 0
                packdate = 0
                packdate = noitem
                ' The pack's cash-discount base is scaled by the share of the pack total that was
                ' converted. For example, noitem 800, total 1000 and cashdiscounton 1000 give a
                ' base of 800.
                If Childrs.Fields("cashdiscounton").Value > 0 Then
                    packdate = (((packdate * 100) / Childrs.Fields("total").Value) / 100) * Childrs.Fields("cashdiscounton").Value
                End If

                ' Cash-discount fields are only written when the pack has a percentage. The stored
                ' discount is the percentage of the scaled base, for example 2% of 800 = 16.00.
                ' cdisc, used in gross and net, takes the pack's own cashdiscount value.
                If Childrs.Fields("cashdiscountper").Value > 0 Then
                    pms.Mytable5.Fields("cashdiscounton").Value = packdate
                    cdisc = Childrs.Fields("cashdiscount").Value
                    pms.Mytable5.Fields("cashdiscount").Value = Format(((Childrs.Fields("cashdiscountper").Value) / 100) * (packdate), "#######0.00")
                    pms.Mytable5.Fields("cashdiscountper").Value = Childrs.Fields("cashdiscountper").Value
                End If

                pms.Mytable5.Fields("noitem").Value = nx
                pms.Mytable5.Fields("total").Value = noitem
                pms.Mytable5.Fields("prodwisetax").Value = taxtot
                pms.Mytable5.Fields("prodwisediscount").Value = distot

                ' Freight is scaled the same way, using amount plus tax minus discount. For
                ' example, (800 + 40 - 40) / 1000 × pack freight 50 = 40.00.
                packdate = noitem + taxtot - distot
                If Val(Childrs.Fields("frieght").Value) > 0 Then
                    pms.Mytable5.Fields("frieght").Value = Format(((((packdate * 100) / Childrs.Fields("total").Value) / 100) * Childrs.Fields("frieght").Value), "#######0.00")
                Else
                    pms.Mytable5.Fields("frieght").Value = 0
                End If

                ' Gross is rounded to a whole number with Math.Round, which by default rounds
                ' halves to the nearest even number.
                pms.Mytable5.Fields("gross").Value = System.Math.Round(noitem + taxtot - distot + freight - cdisc)
                nettotal = 0
                nettotal = noitem + taxtot - distot + freight - cdisc
                ' For RoundedValue 1 or 2, roundedoff is the difference between RoundT's result
                ' and the unrounded net total. Any other setting stores 0.00.
                If KbModCommonForAll.GetParameterDataTable("RoundedValue", False, 0) = 0 Then
                    pms.Mytable5.Fields("roundedoff").Value = "0.00"
                ElseIf KbModCommonForAll.GetParameterDataTable("RoundedValue", False, 0) = 1 Then
                    pms.Mytable5.Fields("roundedoff").Value = Format((pms.RoundT((nettotal), "RoundedValue") - nettotal), "########0.00")
                ElseIf KbModCommonForAll.GetParameterDataTable("RoundedValue", False, 0) = 2 Then
                    pms.Mytable5.Fields("roundedoff").Value = Format((pms.RoundT((nettotal), "RoundedValue") - nettotal), "########0.00")
                Else
                    pms.Mytable5.Fields("roundedoff").Value = "0.00"
                End If
                pms.Mytable5.Fields("invoicetype").Value = Childrs.Fields("invoicetype").Value
                pms.Mytable5.Fields("salespersonno").Value = Childrs.Fields("salespersonno").Value
                Dim billseriessize As String = KbModCommonForAll.GetParameterDataTable("billseriessize", False, 0)
                ' bookno is the invoice number passed through Sk_CheckDtBSize with the
                ' billseriessize parameter.
                InvoiceNo_NEW = PmsUtl.Sk_CheckDtBSize(InvoiceNo, billseriessize)
                pms.Mytable5.Fields("bookno").Value = InvoiceNo_NEW
                pms.Mytable5.Fields("SeriesName").Value = nameforsale
                pms.Mytable5.Fields("csno").Value = sno
                pms.Mytable5.Fields("salespersonno").Value = Childrs.Fields("salespersonno").Value
                pms.Mytable5.Fields("bstno").Value = Childrs.Fields("bstno").Value
                pms.Mytable5.Fields("gstintype").Value = Childrs.Fields("gstintype").Value
                pms.Mytable5.Fields("statecode").Value = Childrs.Fields("statecode").Value
                pms.Mytable5.Fields("invtype").Value = Childrs.Fields("invtype").Value
                pms.Mytable5.Fields("orderno").Value = Childrs.Fields("orderno").Value

                ' Null text fields from the pack are stored as empty strings, and a null Doctorno
                ' as 0.
                If Not IsDBNull(Childrs.Fields("HName").Value) Then
                    pms.Mytable5.Fields("HName").Value = Childrs.Fields("HName").Value
                Else
                    pms.Mytable5.Fields("HName").Value = ""
                End If

                If Not IsDBNull(Childrs.Fields("Ward").Value) Then
                    pms.Mytable5.Fields("Ward").Value = Childrs.Fields("Ward").Value
                Else
                    pms.Mytable5.Fields("Ward").Value = ""
                End If


                If Not IsDBNull(Childrs.Fields("refbyname").Value) Then
                    pms.Mytable5.Fields("refbyname").Value = Childrs.Fields("refbyname").Value
                Else
                    pms.Mytable5.Fields("refbyname").Value = ""
                End If

                If Not IsDBNull(Childrs.Fields("Doctorno").Value) Then
                    pms.Mytable5.Fields("Doctorno").Value = Childrs.Fields("Doctorno").Value
                Else
                    pms.Mytable5.Fields("Doctorno").Value = 0
                End If
                Dim nn As Integer = Nothing
                Dim NatureTobeSave As String = ""
                Dim PartyGSTIN_Pack As String = Childrs.Fields("bstno").Value
                Dim PartyStateCode_Pack As String = Childrs.Fields("statecode").Value
                ' The invoice nature is worked out from the net total, the pack's bstno and
                ' statecode, and the series name. It is then converted to the number stored in
                ' invnature.
                NatureTobeSave = Sk_Mod_Req_Globalfunction.asCheckInvNatureCommon(nettotal,
                                                                                  PartyGSTIN_Pack,
                                                                                  PartyStateCode_Pack, nameforsale)
                nn = Sk_Mod_Req_Globalfunction.asConvertInvoiceNatureInNumberCommon(NatureTobeSave, 1)
                pms.Mytable5.Fields("invnature").Value = nn
                ' The sale header is saved at this point. The max-number and temp-invoice calls
                ' that follow use this saved invoice number.
                pms.Mytable5.Update()
                SaleInv = InvoiceNo

                ' The pack date is formatted as dd/MM/yyyy before being passed to the max-number
                ' and temp-invoice routines.
                InvoiceNo_NEW = Sk_Mod_Req_Globalfunction.SK_SaveInvMaxNoForSale("SALE",
                                                                 nameforsale,
                                                                 InvoiceNo, pms.G_Con, Format(CDate(Childrs.Fields("invdate").Value), "dd/MM/yyyy")) 'Saving max invno for Sale
                Sk_Mod_Req_Globalfunction.asPrepairTempInvoice("SALE", SaleInv, nameforsale, Format(Childrs.Fields("invdate").Value, "dd/MM/yyyy"), "ADD")

                ' Collection details and a money receipt are only handled for invoicetype 1 packs.
                If Childrs.Fields("invoicetype").Value = 1 Then
                    Dim rt As Microsoft.Office.Interop.Access.Dao.Recordset
                    Dim mrtotal As Double = Nothing
                    Dim mrreceived As Double = Nothing
                    Dim mrrefund As Double = Nothing
                    ' The collection row recorded against the pack (Invtype 'PACK') is read. When
                    ' there is none, mrtotal stays 0.
                    rt = pms.Db.OpenRecordset("select rscollectiondetail.* from rscollectiondetail where invno='" & Replace(LTrim(inv), "'", "''") & "' and Invtype='PACK'", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                    If rt.RecordCount > 0 Then
                        rt.MoveFirst()
                        mrtotal = rt.Fields("CAmount").Value
                        gsDetail = rt.Fields("Detail").Value.ToString
                        gsDetailRefund = rt.Fields("DetailRefund").Value
                        mrreceived = rt.Fields("amtReceived").Value
                        mrrefund = rt.Fields("amtrefund").Value
                        GsTransdetail = rt.Fields("transdetail").Value
                    End If

                    ' When the pack had a collected amount, its collection row is copied under the
                    ' sale number, editing an existing SALE row or adding one. The receipt then
                    ' uses that amount rounded; otherwise it uses the computed net total rounded.
                    If mrtotal > 0 Then
                        Dim rss As Microsoft.Office.Interop.Access.Dao.Recordset
                        rss = pms.Db.OpenRecordset("select rscollectiondetail.* from rscollectiondetail where invno='" & Replace(SaleInv, "'", "''") & "' and Invtype='SALE'", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                        If rss.RecordCount > 0 Then
                            rss.Edit()
                            rss.Fields("CAmount").Value = mrtotal
                            rss.Fields("Detail").Value = gsDetail
                            rss.Fields("DetailRefund").Value = gsDetailRefund
                            rss.Fields("amtReceived").Value = mrreceived
                            rss.Fields("amtrefund").Value = mrrefund
                            rss.Fields("transdetail").Value = GsTransdetail
                            rss.Update()
                        Else
                            rss.AddNew()
                            rss.Fields("Invno").Value = SaleInv
                            rss.Fields("Invtype").Value = "SALE"
                            rss.Fields("CAmount").Value = mrtotal
                            rss.Fields("Detail").Value = gsDetail
                            rss.Fields("DetailRefund").Value = gsDetailRefund
                            rss.Fields("amtReceived").Value = mrreceived
                            rss.Fields("amtrefund").Value = mrrefund
                            rss.Fields("transdetail").Value = GsTransdetail
                            rss.Update()
                        End If

                        MoneyReceiptSaleFormAdd_SP(asFrm, SaleInv, Childrs.Fields("invdate").Value, Childrs.Fields("pcode").Value,
                                                   System.Math.Round(mrtotal))
                    Else
                        MoneyReceiptSaleFormAdd_SP(asFrm, SaleInv, Childrs.Fields("invdate").Value, Childrs.Fields("pcode").Value,
                                                   System.Math.Round(noitem + taxtot - distot + freight - cdisc))
                    End If
                End If


                ' The pack is flagged as converted and linked to the sale number. The invno used
                ' here comes from the last detail line read, which matches this header because the
                ' lines were filtered by it.
                Ssql = "update pack set convert=true where invno='" & Replace(Ent_Invtype.Trim(), "'", "''") & "'"
                pms.Db.Execute(Ssql)
                Ssql = "update pack set con_inv='" & Replace(SaleInv.Trim(), "'", "''") & "', Con_InvType='SALE' where invno='" & Replace(Ent_Invtype.Trim(), "'", "''") & "'"
                pms.Db.Execute(Ssql)
            End If

            nx = 0
            noitem = 0
            distot = 0
            taxtot = 0
            Childrs.MoveNext()
        End While

        ' This runs once after all headers are done, with the last sale invoice number.
        Sk_ModGlobalForDAO.SK_RemoveMultiStrSnoDAO(SaleInv, "sale", pms.Db)
        pms.Mytable3.Index = "party1"
        ' This is called after the last use of objIBGcommon in the function.
        objIBGcommon.DisposeOleCon()
        Dim objForMultiUnit As New pmsClsMultiUnit_UC
        ' For sector 5 only, a fresh dtMUnitPack is filled from the pack's existing data and then
        ' accepted under the sale number.
        If (pms.sectorId = 5) Then
            asFrm.dtMUnitPack = New DataTable
            objForMultiUnit.dmFillMultiUnitDatatableFromExistingBill(asFrm.dtMUnitPack, Ent_Invtype, "1201", "OutDetailVariety")
            objForMultiUnit.dmAcceptMultiUnit(asFrm.dtMUnitPack, SaleInv, 0, 1101, 1, True)
        End If
    End Function
End Module
