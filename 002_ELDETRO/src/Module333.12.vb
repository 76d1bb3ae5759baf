' Converts one pack slip into a transfer-out ("TOUT") invoice in the DAO database. A bill series
' and the next invoice number are chosen first, from the party's bstno and the BillSeries rows of
' type TOUT. The pack's detail lines are then copied into Mytable1102 and marked as converted, and
' a header row with totals, cash discount, freight, rounding and invoice nature goes into
' Mytable1101. Posting steps follow: the money receipt, the saved series number, the temporary
' invoice and the pack flags. An optional purge of converted packs and a multi-unit rebuild for
' sector 5 come last.
Option Strict Off
Option Explicit On
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Word
Imports word = Microsoft.Office.Interop.Word
Imports System.Data.SqlClient
Imports pmsCommonV2
Imports System.Runtime.InteropServices
Imports System.Management
Imports Newtonsoft.Json
Imports Ionic.Zip
Imports Microsoft.Office.Interop.Access.Dao
Imports DAO = Microsoft.Office.Interop.Access.Dao
Imports System.Media
Imports System.Security.Cryptography
Imports System.Text

Partial Module Module333



    ''' <summary>
    ''' Returns the new transfer-out number only when a header row was written. It returns Nothing
    ''' when no party, no pack code or no eligible detail line exists. P_Invdate is not read; dates
    ''' come from asFrm.Text6 and from the pack row.
    ''' </summary>
    Public Function ConversionSalePackInvSingleTout(ByRef asFrm As Form333, ByRef inv As Object, ByRef P_Invdate As Object) As Object
        ' Any failing statement is skipped and the next one runs, so a failed read leaves a
        ' variable at its earlier value instead of stopping the conversion.
        On Error Resume Next
        Dim objTrans As Object
        Dim strCmd As String = String.Empty
        Dim strCmd1 As String = String.Empty
        Dim Freightc As Double = 0.0
        Dim cashdiscount As Double
        Dim tamt As Double
        Dim coninvno As String = String.Empty
        Dim coninvno1 As String = String.Empty
        Dim discount As Double
        Dim tax As Double
        Dim j As Integer
        Dim invno1 As String = String.Empty
        Dim invno As String = String.Empty
        Dim cinvno As String = String.Empty
        Dim tinvno As String = String.Empty
        Dim chno As String = String.Empty
        Dim globalSeriesname As String = String.Empty

        ' The indexes must be set before Seek: Mytable3 is searched by party code at the Seek
        ' below.
        pms.Mytable301.Index = "sale1"
        pms.Mytable3.Index = "party1"
        pms.Mytable1101.Index = "sale1"
        Dim rsbillseriesT1 As DAO.Recordset
        Dim pccode As Integer
        Dim rspacksales As DAO.Recordset
        Dim rspackdetailsales As DAO.Recordset
        Dim rscheck As DAO.Recordset
        Dim billSeriesName As String = String.Empty
        Dim seriessize As Integer = 0
        strCmd = ""
        ' The presence of any TOUT series decides the numbering path: with rows, a series prefix
        ' is used; without rows, the Else branch numbers with no series at all.
        strCmd = "select * from BillSeries where BillType='TOUT'"
        Dim rsbillseriesT As DAO.Recordset
        rsbillseriesT = pms.Db.OpenRecordset(strCmd, RecordsetTypeEnum.dbOpenDynaset)

        Dim asPcodeCls = New pmsEssGbNetAll
        Dim asTextbox As TextBox
        If rsbillseriesT.RecordCount > 0 Then
            rsbillseriesT.MoveFirst()
            ' seriessize is the length of the series prefix on the invoice number. For example,
            ' "TO00125" with seriessize 2 gives Mid from position 3, which is "00125", stored as
            ' csno 125.
            seriessize = rsbillseriesT.Fields("seriessize").Value

            ' The party code comes from the pack header for inv. A null code ends the function
            ' before any number is reserved.
            rscheck = pms.Db.OpenRecordset("select pack.pcode from pack where invno='" & Replace(inv, "'", "''") & "'", RecordsetTypeEnum.dbOpenDynaset)
            If IsDBNull(rscheck.Fields("pcode").Value) Then
                Return objTrans
            Else
                pccode = rscheck.Fields("pcode").Value
            End If

            pms.Mytable3.Seek("=", pccode)

            '''''' checking blank mrseries series to insert 
            Dim strcmd19 As String = String.Empty

            If pms.Mytable3.NoMatch = False Then
                ''''' Check selected party has mrseries 
                If Not pms.Mytable3.Fields("bstno").Value.ToString.Trim.Length > 0 Then

                    strcmd19 = "select billseries.seriesname from billseries where invoicetype=2 and billtype='TOUT'"
                    rsbillseriesT1 = pms.Db.OpenRecordset(strcmd19, RecordsetTypeEnum.dbOpenDynaset)
                    If rsbillseriesT1.RecordCount > 0 Then
                        rsbillseriesT1.MoveFirst()
                        globalSeriesname = rsbillseriesT1.Fields("seriesname").Value
                    End If
                    ' The fallback query runs only when the first lookup gave no series name.
                    If Trim(globalSeriesname) = "" Then
                        strcmd19 = "Select billseries.seriesname from billseries where invoicetype=1 And billtype='TOUT'"
                        rsbillseriesT1 = pms.Db.OpenRecordset(strcmd19, RecordsetTypeEnum.dbOpenDynaset)
                        If rsbillseriesT1.RecordCount > 0 Then

                            rsbillseriesT1.MoveFirst()
                        End If
                        globalSeriesname = rsbillseriesT1.Fields("seriesname").Value
                    End If


                    tinvno = globalSeriesname

                    asTextBox = New TextBox

                    asPcodeCls.Main(ADOStrcnn, ADOStrcnn3, LoginOperator, asLoginDate, asLoginTime, RunFromNode, NOMISSINGINVONCLIENT)

                    ' The generator is called with the eighth argument False when no series name
                    ' was found, and with True otherwise. The series name is passed in either
                    ' case.
                    If Trim(tinvno) = "" Then
                        asPcodeCls.JK_NewMultiSeriesNo_All(asTextBox, tinvno, Format(CDate(asFrm.Text6.Text), "dd/MM/yyyy"), "", "transferout", "csno", "invdate", False, 0, asFrm.Handle.ToInt32(), 1)

                    Else
                        asPcodeCls.JK_NewMultiSeriesNo_All(asTextBox, tinvno, Format(CDate(asFrm.Text6.Text), "dd/MM/yyyy"), "", "transferout", "csno", "invdate", True, 0, asFrm.Handle.ToInt32(), 1)
                    End If

                    ' The generated number comes back through the throwaway text box's Text
                    ' property, not through a return value.
                    coninvno1 = asTextBox.Text


                    coninvno = coninvno1
                    strcmd19 = Nothing
                    asTextBox = Nothing
                Else
                    strcmd19 = "select billseries.seriesname from billseries where invoicetype=1  and billtype='TOUT'"
                    rsbillseriesT1 = pms.Db.OpenRecordset(strcmd19, RecordsetTypeEnum.dbOpenDynaset)
                    If rsbillseriesT1.RecordCount > 0 Then
                        rsbillseriesT1.MoveFirst()
                        globalSeriesname = rsbillseriesT1.Fields("seriesname").Value
                        tinvno = globalSeriesname

                        asTextBox = New TextBox

                        asPcodeCls.Main(ADOStrcnn, ADOStrcnn3, LoginOperator, asLoginDate, asLoginTime, RunFromNode, NOMISSINGINVONCLIENT)

                        asPcodeCls.JK_NewMultiSeriesNo_All(asTextBox, tinvno, Format(CDate(asFrm.Text6.Text), "dd/MM/yyyy"), "", "transferout", "csno", "invdate", True, 0, asFrm.Handle.ToInt32(), 1)
                        coninvno1 = asTextBox.Text


                        coninvno = coninvno1
                    End If
                End If
            Else
                ' No matching party means no conversion and a Nothing result.
                Return objTrans
            End If
        Else
            ' With no TOUT series, the number is generated against the "invno" column rather than
            ' "csno". seriessize is set to 0, so the whole number later becomes csno.
            asTextBox = New TextBox
            asPcodeCls.Main(ADOStrcnn, ADOStrcnn3, LoginOperator, asLoginDate, asLoginTime, RunFromNode, NOMISSINGINVONCLIENT)

            asPcodeCls.JK_NewMultiSeriesNo_All(asTextBox, "", Format(CDate(asFrm.Text6.Text), "dd/MM/yyyy"), "", "transferout", "invno", "invdate", False, 0, asFrm.Handle.ToInt32(), 1)
            coninvno1 = asTextBox.Text


            coninvno = coninvno1
            seriessize = 0
            globalSeriesname = ""

        End If
        billSeriesName = globalSeriesname
        cinvno = ""
        coninvno = coninvno1
        ' The chosen number is accepted before any rows are written under it.
        asPcodeCls.JK_AcceptAll(coninvno, "transferout", asFrm.Handle.ToInt32())
        cinvno = ""
        ' Only a pack whose convert_tout is still false is selected, so a pack already converted
        ' yields no loop passes and a Nothing result. Apostrophes are doubled for the SQL literal.
        rspacksales = pms.Db.OpenRecordset("select pack.* from pack where convert_tout=false and invno = '" & Replace(inv.ToString.Trim, "'", "''") & "'", RecordsetTypeEnum.dbOpenDynaset)
        If rspacksales.RecordCount > 0 Then
            rspacksales.MoveFirst()
        End If
        Dim billnoc As String = String.Empty
        While rspacksales.EOF = False
            invno = rspacksales.Fields("invno").Value
            ' Only lines with convqty 0 and entrytype false are picked. The productpos order keeps
            ' the invoice lines in the slip's order.
            rspackdetailsales = pms.Db.OpenRecordset("select packdetail.* from packdetail where invno ='" & Replace(invno.Trim, "'", "''") & "' and convqty =0 and entrytype = false order by productpos", RecordsetTypeEnum.dbOpenDynaset)


            ' The totals restart for each pack, so each pack gets its own header figures.
            j = 0
            tamt = 0
            discount = 0
            tax = 0

            If rspackdetailsales.RecordCount > 0 Then
                rspackdetailsales.MoveFirst()
            End If
            While rspackdetailsales.EOF = False
                invno1 = rspackdetailsales.Fields("invno").Value


                ' Each source line becomes one invoice line under coninvno, and packno keeps the
                ' source pack number. Amount, tax and discount are summed for the header.
                pms.Mytable1102.AddNew()
                pms.Mytable1102.Fields("invno").Value = coninvno
                pms.Mytable1102.Fields("pno1").Value = rspackdetailsales.Fields("pno1").Value
                pms.Mytable1102.Fields("pno2").Value = rspackdetailsales.Fields("pno2").Value
                pms.Mytable1102.Fields("quantity").Value = rspackdetailsales.Fields("quantity").Value
                pms.Mytable1102.Fields("amount").Value = rspackdetailsales.Fields("amount").Value
                tamt = tamt + rspackdetailsales.Fields("amount").Value
                pms.Mytable1102.Fields("freequantity").Value = rspackdetailsales.Fields("freequantity").Value
                pms.Mytable1102.Fields("tax").Value = rspackdetailsales.Fields("tax").Value
                tax = tax + rspackdetailsales.Fields("tax").Value
                pms.Mytable1102.Fields("discount").Value = rspackdetailsales.Fields("discount").Value
                discount = discount + rspackdetailsales.Fields("discount").Value
                pms.Mytable1102.Fields("discountper").Value = rspackdetailsales.Fields("discountper").Value
                pms.Mytable1102.Fields("rate").Value = rspackdetailsales.Fields("rate").Value
                pms.Mytable1102.Fields("scheme").Value = rspackdetailsales.Fields("scheme").Value
                pms.Mytable1102.Fields("orgrate").Value = rspackdetailsales.Fields("orgrate").Value
                pms.Mytable1102.Fields("batchno").Value = rspackdetailsales.Fields("batchno").Value
                pms.Mytable1102.Fields("expdate").Value = rspackdetailsales.Fields("expdate").Value
                pms.Mytable1102.Fields("mrp").Value = rspackdetailsales.Fields("mrp").Value
                pms.Mytable1102.Fields("repqty").Value = rspackdetailsales.Fields("repqty").Value
                pms.Mytable1102.Fields("taxper").Value = rspackdetailsales.Fields("taxper").Value
                pms.Mytable1102.Fields("batchtoprint").Value = rspackdetailsales.Fields("batchtoprint").Value
                pms.Mytable1102.Fields("batchtoprint2").Value = rspackdetailsales.Fields("batchtoprint2").Value
                pms.Mytable1102.Fields("packing").Value = rspackdetailsales.Fields("packing").Value
                pms.Mytable1102.Fields("netrate").Value = rspackdetailsales.Fields("netrate").Value
                pms.Mytable1102.Fields("netamount").Value = rspackdetailsales.Fields("netamount").Value
                ' The target field is spelled "flaterate" while the source is "flatrate"; both
                ' names are used as they stand.
                pms.Mytable1102.Fields("flaterate").Value = rspackdetailsales.Fields("flatrate").Value
                pms.Mytable1102.Fields("godownname").Value = rspackdetailsales.Fields("godownname").Value
                pms.Mytable1102.Fields("packno").Value = rspackdetailsales.Fields("invno").Value
                pms.Mytable1102.Fields("HSNCODE").Value = rspackdetailsales.Fields("HSNCODE").Value
                pms.Mytable1102.Fields("TYPEOFHSNCODE").Value = rspackdetailsales.Fields("TYPEOFHSNCODE").Value
                pms.Mytable1102.Fields("PRODUCTNAME").Value = rspackdetailsales.Fields("PRODUCTNAME").Value
                pms.Mytable1102.Fields("orderno").Value = rspackdetailsales.Fields("orderno").Value
                pms.Mytable1102.Fields("ProductPos").Value = rspackdetailsales.Fields("ProductPos").Value
                pms.Mytable1102.Update(1)


                ' The source line is stamped with the invoice number and type. convqty becomes
                ' quantity + free quantity + replacement quantity; for example 10 + 2 + 0 gives
                ' 12. The nonzero convqty keeps the line out of the query above on any later run.
                rspackdetailsales.Edit()
                rspackdetailsales.Fields("Conv_inv").Value = coninvno
                rspackdetailsales.Fields("Conv_InvType").Value = "TOUT"
                rspackdetailsales.Fields("ConvQty").Value = rspackdetailsales.Fields("quantity").Value +
                rspackdetailsales.Fields("freequantity").Value + rspackdetailsales.Fields("repqty").Value
                rspackdetailsales.Update(1)
                j = j + 1
                rspackdetailsales.MoveNext()

            End While
            ' A header is written only if at least one line was copied. Otherwise the pack keeps
            ' convert_tout false.
            If j > 0 Then
                Dim tempseriesno As Integer = 0
                ' With seriessize 0, Mid starts at position 1 and the whole number is converted to
                ' an integer.
                tempseriesno = Mid(coninvno, seriessize + 1, Len(coninvno))
                pms.Mytable5.AddNew()
                objTrans = coninvno
                chno = coninvno
                pms.Mytable1101.AddNew()
                objTrans = coninvno
                pms.Mytable1101.Fields("invno").Value = coninvno
                pms.Mytable1101.Fields("invdate").Value = rspacksales.Fields("invdate").Value
                If Not IsDBNull(rspacksales.Fields("invtime").Value) Then
                    pms.Mytable1101.Fields("invtime").Value = rspacksales.Fields("invtime").Value
                Else
                    pms.Mytable1101.Fields("invtime").Value = DBNull.Value
                End If
                pms.Mytable1101.Fields("pcode").Value = rspacksales.Fields("pcode").Value
                pms.Mytable1101.Fields("address1").Value = rspacksales.Fields("address1").Value
                pms.Mytable1101.Fields("address2").Value = rspacksales.Fields("address2").Value
                pms.Mytable1101.Fields("amount").Value = tamt
                pms.Mytable1101.Fields("lrno").Value = rspacksales.Fields("lrno").Value
                pms.Mytable1101.Fields("lrdate").Value = rspacksales.Fields("lrdate").Value
                pms.Mytable1101.Fields("transport").Value = rspacksales.Fields("transport").Value
                pms.Mytable1101.Fields("bank").Value = rspacksales.Fields("bank").Value
                pms.Mytable1101.Fields("privatemark").Value = rspacksales.Fields("privatemark").Value
                pms.Mytable1101.Fields("rdpermit").Value = rspacksales.Fields("rdpermit").Value
                pms.Mytable1101.Fields("remarks").Value = rspacksales.Fields("remarks").Value
                pms.Mytable1101.Fields("nofcases").Value = rspacksales.Fields("nofcases").Value
                pms.Mytable1101.Fields("orderno").Value = rspacksales.Fields("orderno").Value
                cashdiscount = 0.0
                Dim CashableAmount1 As Double = 0.0
                CashableAmount1 = tamt
                ' The cash-discount base is the pack's cashdiscounton, prorated by this invoice's
                ' share of the pack total. For example, tamt 800 with total 1000 and
                ' cashdiscounton 500 gives 400; with cashdiscountper 2 the stored discount is
                ' 8.00.
                If rspacksales.Fields("cashdiscounton").Value > 0 Then
                    CashableAmount1 = (((CashableAmount1 * 100) / rspacksales.Fields("total").Value) / 100) * rspacksales.Fields("cashdiscounton").Value
                End If
                If rspacksales.Fields("cashdiscountper").Value > 0 Then
                    pms.Mytable1101.Fields("cashdiscounton").Value = CashableAmount1
                    ' The variable used later in gross takes the pack's own cashdiscount value,
                    ' not the 8.00 recomputed on the next line.
                    cashdiscount = rspacksales.Fields("cashdiscount").Value
                    pms.Mytable1101.Fields("cashdiscount").Value = Format((rspacksales.Fields("cashdiscountper").Value / 100) * CashableAmount1, "#######0.00")
                    pms.Mytable1101.Fields("cashdiscountper").Value = rspacksales.Fields("cashdiscountper").Value
                End If
                pms.Mytable1101.Fields("noitem").Value = j
                pms.Mytable1101.Fields("total").Value = tamt
                pms.Mytable1101.Fields("prodwisetax").Value = tax
                pms.Mytable1101.Fields("prodwisediscount").Value = discount
                ' These two posting flags are set only when their parameters are true; otherwise
                ' the table's defaults stay.
                If GetParameterDataTable("ToutPostinginAccount", False, 0) = True Then
                    pms.Mytable1101.Fields("postinginaccount").Value = True
                End If
                If GetParameterDataTable("ToutPostinginReport", False, 0) = True Then
                    pms.Mytable1101.Fields("postinginreport").Value = True
                End If
                ' The freight base is the net amount tamt + tax - discount, prorated to the pack
                ' total. Freight is written only when the pack has no con_invtout yet. For
                ' example, base 1050, total 1000 and freight 100 give 105.00.
                CashableAmount1 = tamt + tax - discount
                If rspacksales.Fields("Con_InvTout").Value.ToString.Trim.Length > 0 Then
                Else
                    If Val(rspacksales.Fields("frieght").Value) > 0 Then
                        pms.Mytable1101.Fields("frieght").Value =
                            Format((((((CashableAmount1 * 100) / rspacksales.Fields("total").Value) / 100) * rspacksales.Fields("frieght").Value)), "#######0.00")
                    Else
                        pms.Mytable1101.Fields("frieght").Value = 0
                    End If
                End If

                ' Gross adds Freightc, which stays 0 here, so the freight field does not enter
                ' gross. Math.Round rounds halves to even, so 1234.5 becomes 1234.
                pms.Mytable1101.Fields("gross").Value = Math.Round(tamt + tax - discount + Freightc - cashdiscount)

                Dim rgross1 As Double = 0.0
                rgross1 = tamt + tax - discount + Freightc - cashdiscount
                ' For RoundedValue 1 or 2, roundedoff is the RoundT result minus the unrounded
                ' gross. Any other value stores "0.00".
                If GetParameterDataTable("RoundedValue", False, 0) = 0 Then
                    pms.Mytable1101.Fields("roundedoff").Value = "0.00"
                ElseIf GetParameterDataTable("RoundedValue", False, 0) = 1 Then
                    pms.Mytable1101.Fields("roundedoff").Value = Format(pms.RoundT(rgross1, "RoundedValue") - rgross1, "########0.00")
                ElseIf GetParameterDataTable("RoundedValue", False, 0) = 2 Then
                    pms.Mytable1101.Fields("roundedoff").Value = Format(pms.RoundT(rgross1, "RoundedValue") - rgross1, "########0.00")
                Else
                    pms.Mytable1101.Fields("roundedoff").Value = "0.00"
                End If
                pms.Mytable1101.Fields("invoicetype").Value = rspacksales.Fields("invoicetype").Value
                pms.Mytable1101.Fields("salespersonno").Value = rspacksales.Fields("salespersonno").Value
                pms.Mytable1101.Fields("SeriesName").Value = billSeriesName
                pms.Mytable1101.Fields("csno").Value = tempseriesno
                pms.Mytable1101.Fields("bstno").Value = rspacksales.Fields("bstno").Value
                pms.Mytable1101.Fields("gstintype").Value = rspacksales.Fields("gstintype").Value
                pms.Mytable1101.Fields("statecode").Value = rspacksales.Fields("statecode").Value
                pms.Mytable1101.Fields("invtype").Value = rspacksales.Fields("invtype").Value
                Dim invnaturevendorbuyer As Integer = 0
                Dim invnatureval As String = ""
                Dim bstno1 As String = String.Empty
                Dim state1 As String = String.Empty
                bstno1 = rspacksales.Fields("bstno").Value
                state1 = rspacksales.Fields("statecode").Value
                ' Invoice nature is decided from the unrounded gross, the party's bstno, the state
                ' code and the series, then mapped to the number stored in invnature.
                invnatureval = asCheckInvNatureCommon(rgross1, bstno1, state1, billSeriesName)
                invnaturevendorbuyer = asConvertInvoiceNatureInNumberCommon(invnatureval, 1)
                pms.Mytable1101.Fields("invnature").Value = invnaturevendorbuyer
                pms.Mytable1101.Update(1)

                ' Only invoicetype 1 creates a money receipt, for the same rounded gross written
                ' to the header.
                If rspacksales.Fields("invoicetype").Value = 1 Then
                    MoneyReceiptTransferOutFormAdd_SP(asFrm, coninvno, rspacksales.Fields("invdate").Value, rspacksales.Fields("pCode").Value, Math.Round(tamt + tax - discount + Freightc - cashdiscount))
                    bstno1 = Nothing
                    state1 = Nothing
                End If
                chno = coninvno
                ' The saved maximum is keyed by TOUT, the series and the pack's invoice date, so
                ' the next call continues the numbering.
                coninvno1 = SK_SaveInvMaxNoForSale("TOUT", billSeriesName, coninvno, G_Con, Format(CDate(rspacksales.Fields("invdate").Value), "dd/MM/yyyy"))

                ' The temporary invoice is prepared after the header and lines are saved, because
                ' it reads them by chno.
                asPrepairTempInvoice("TOUT", chno, billSeriesName, Format(rspacksales.Fields("invdate").Value, "dd/MM/yyyy"), "ADD")
                ' invno1 is the last copied line's invno. That equals the pack's invno, because
                ' the detail query filters on it. Both updates flag the pack and record which TOUT
                ' invoice it became.
                strCmd1 = "update pack set convert_tout=true where invno='" & Replace(invno1.Trim, "'", "''") & "'"
                pms.Db.Execute(strCmd1)
                strCmd1 = "update pack set con_invtout='" & Replace(chno.Trim, "'", "''") & "' where invno='" & Replace(invno1.Trim, "'", "''") & "'"
                pms.Db.Execute(strCmd1)
            End If
            j = 0
            tamt = 0
            discount = 0
            tax = 0
            rspacksales.MoveNext()
        End While
        ' After all packs are done, the reserved number is released from the multi-series
        ' tracking.
        SK_RemoveMultiStrSnoDAO(coninvno, "transferout", pms.Db)
        ' The purge order matters: detail rows and return details are found through pack flags, so
        ' the pack rows must be deleted last. This purge also removes packs converted by the other
        ' route (convert = true).
        If GetParameterDataTable("AppBillSlipDeleteAfterConv", False, 0) = True Then
            strCmd = "delete packdetail.* from packdetail inner join pack on packdetail.invno = pack.invno where pack.convert=true or pack.convert_tout=true "

            pms.Db.Execute(strCmd)

            strCmd = "delete packreturndetail.* from packreturndetail where creditno in (select pack.invno from pack where convert = true or convert_tout=true)"

            pms.Db.Execute(strCmd)

            strCmd = "delete pack.* from pack where convert=true or convert_tout=true"

            pms.Db.Execute(strCmd)

        End If

        '''multiunit pack START
        Dim _pmsClsMultiUnit As pmsClsMultiUnit_UC = New pmsClsMultiUnit_UC
        ' Only sector 5 rebuilds multi-unit data. It uses invno1 and chno from the last pack that
        ' produced an invoice.
        If pms.sectorId = 5 Then
            asFrm.dtMUnitPack = New DataTable
            _pmsClsMultiUnit.dmFillMultiUnitDatatableFromExistingBill(asFrm.dtMUnitPack, invno1, "1201", "OutDetailVariety")
            _pmsClsMultiUnit.dmAcceptMultiUnit(asFrm.dtMUnitPack, chno, 0, 3301, 1, False)
        End If
        '''multiunit pack END


        pms.Mytable3.Index = "party1"
        ' objTrans holds coninvno once a header was written; otherwise it is still Nothing.
        Return objTrans

    End Function

End Module
