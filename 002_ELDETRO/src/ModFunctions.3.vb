' Computes the quantity on hand for one product, batch and godown by adding every inward movement
' and subtracting every outward one. The function opens one filtered recordset per stock table,
' using DAO through pms.Db or ADODB through pms.G_Con. It then walks each recordset in turn,
' adding or subtracting its quantity columns into a running total, and returns that total. Both
' connections and the indexed tables pms.Mytable3 and pms.Mytable4101 are module state shared with
' the rest of the program, so they must already be open before this is called.
Option Strict Off
Option Explicit On

Imports ADODB
Imports System.Data.SqlClient
Imports Microsoft.Office.Interop.Access.Dao
Imports DataTable = System.Data.DataTable
Imports System.Net.Http
Imports Newtonsoft.Json
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Word


Imports System.Runtime.InteropServices

Imports Microsoft.Office.Interop.Access

Imports System.Linq
Imports System.Reflection
Partial Module ModFunctions

    ''' <summary>
    ''' Returns the net stock Tqty for product number PPno in batch bth at godown ggod. With no As
    ''' clause and Option Strict Off, the Double comes back as Object. The ByRef arguments are only
    ''' read, never assigned. Example: opening 10 plus 2 free, a purchase of 5 billed plus 1 free,
    ''' and a sale of 4 plus 1 free gives 10+2+5+1-4-1 = 13.
    ''' </summary>
    Function StockPno1BatchGodown(ByRef PPno As Integer, ByRef bth As String, ByRef ggod As String)
        ' Any statement that raises an error is skipped and execution continues with the next one,
        ' so a failed open or field read leaves the total as it stood instead of aborting the
        ' call.
        On Error Resume Next

        ' DAO Seek on a table-type recordset works only after Index is set, so both indexes are
        ' chosen before any Seek on these shared tables.
        pms.Mytable3.Index = "party1"
        pms.Mytable4101.Index = "credit1"

        Dim Amt As Object
        Dim Amt1 As Object
        Dim I As Integer
        Dim CDate1 As Date
        Dim Tqty As Double

        Dim Qty As Double
        Dim FQty As Double
        Dim RQty As Double
        Dim SaQty As Double
        Dim SaFQty As Double
        Dim SaRQty As Double

        Dim RsTstPurDt3 As Dao.Recordset
        Dim RsTstPurDt3q As Dao.Recordset
        Dim RsTstCrd As Dao.Recordset

        Dim RsTstTin As Dao.Recordset
        Dim sstrTin As String = String.Empty
        Dim RsTstTinCmd As New ADODB.Recordset

        Dim RsTstRepOut As Dao.Recordset

        Dim RsTstSur As Dao.Recordset
        Dim RsTstHold As Dao.Recordset
        Dim RsTstBreak As Dao.Recordset
        Dim RsTstShort As Dao.Recordset
        Dim RsTstRelease As Dao.Recordset
        Dim RsTstPack As Dao.Recordset

        Dim RsTstSaleDt7 As Dao.Recordset
        Dim sstrsr As String = String.Empty
        Dim RsTstSaleDt7Cmd As New ADODB.Recordset

        Dim RsTstSample As Dao.Recordset
        Dim RsTstDbt As Dao.Recordset
        Dim RsTstTransferOutDt As Dao.Recordset
        Dim sstrtof As String = String.Empty
        Dim RsTstTransferOutDtCmd As New ADODB.Recordset
        Dim RsTstChallan As Dao.Recordset

        Dim sstrCrd As String = String.Empty
        Dim RsTstRepIn As New ADODB.Recordset

        Dim Qtysd As Double

        I = 1

        ' Each single quote is doubled so a batch or godown value can sit inside the quoted SQL
        ' literals below. For example, A'1 becomes 'A''1', which the database reads back as A'1.
        Dim bthSql As String = Replace(bth, "'", "''")
        Dim ggodSql As String = Replace(ggod, "'", "''")

        ' Opening stock rows for this exact product, batch and godown. These count as inward:
        ' quantity plus quantityfree.
        RsTstPurDt3 = pms.Db.OpenRecordset("select prodstockopening.* from prodstockopening where (pno1=" & PPno.ToString.Trim & " and (batchno = '" & bthSql & "' and godownname='" & ggodSql & "'))", RecordsetTypeEnum.dbOpenDynaset)

        ' Purchase lines count only if their header still exists in purchase and their PackNo is
        ' null or evaluates to 0. A null PackNo is turned into '0' first, so those rows pass the
        ' Val test too.
        RsTstPurDt3q = pms.Db.OpenRecordset("select purchasedetail.* from purchasedetail where (sno in (select purchase.sno from purchase) and pno1=" & PPno.ToString.Trim & " and (batchno = '" & bthSql & "' and godownname='" & ggodSql & "') and Val(IIf(PackNo Is Null,'0',PackNo))=0)", RecordsetTypeEnum.dbOpenDynaset)

        ' Credit lines count only with status 'F' and a matching credit header. They are inward:
        ' quantity, quantityfree and qtyrepl.
        RsTstCrd = pms.Db.OpenRecordset("select creditdetail.* from creditdetail where ((creditno in (select credit.creditno from credit ) and pno1=" & PPno.ToString.Trim & " and status='F' and (batchno = '" & bthSql & "' and godownname='" & ggodSql & "')))", RecordsetTypeEnum.dbOpenDynaset)

        ' Transfer-in lines are read through ADODB with a static cursor, so RecordCount is exact
        ' and the rows can be walked repeatedly.
        sstrTin = "select transferindetail.* from transferindetail where (sno in (select transferin.sno from transferin ) and pno1=" & PPno.ToString.Trim & " and (batchno = '" & bthSql & "' and godownname='" & ggodSql & "'))"
        RsTstTinCmd.Open(sstrTin, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)

        RsTstSur = pms.Db.OpenRecordset("select surplusdetail.* from surplusdetail where (invno in (select surplus.invno from surplus ) and pno1=" & PPno.ToString.Trim & " and (batchno = '" & bthSql & "' and godownname='" & ggodSql & "'))", RecordsetTypeEnum.dbOpenDynaset)
        RsTstHold = pms.Db.OpenRecordset("select holddetail.* from holddetail where (invno in (select hold.invno from hold) and pno1=" & PPno.ToString.Trim & " and (batchno = '" & bthSql & "' and godownname='" & ggodSql & "'))", RecordsetTypeEnum.dbOpenDynaset)


        ' Sale lines use the same PackNo test as purchases. Only rows whose packno is null or 0
        ' are subtracted here, while packed stock is subtracted later through packdetail.
        RsTstSaleDt7 = pms.Db.OpenRecordset("select saledetail.* from saledetail where (invno in (select sale.invno from sale) and pno1=" & PPno.ToString.Trim & " and (batchno = '" & bthSql & "' and godownname='" & ggodSql & "') and Val(IIf(packno Is Null,'0',packno))=0)", RecordsetTypeEnum.dbOpenDynaset)


        RsTstSample = pms.Db.OpenRecordset("select sampledetail.* from sampledetail where (invno in (select sample.invno from sample ) and pno1=" & PPno.ToString.Trim & " and (batchno = '" & bthSql & "' and godownname='" & ggodSql & "'))", RecordsetTypeEnum.dbOpenDynaset)

        sstrtof = "select transferoutdetail.* from transferoutdetail where (invno in (select transferout.invno from transferout) and pno1=" & PPno.ToString.Trim & " and (batchno = '" & bthSql & "' and godownname='" & ggodSql & "'))"
        RsTstTransferOutDtCmd.Open(sstrtof, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)


        ' Debit lines with status 'F' are outward. They are matched by creditno against the debit
        ' header table.
        RsTstDbt = pms.Db.OpenRecordset("select debitdetail.* from debitdetail where ((creditno in (select debit.creditno from debit ) and pno1=" & PPno.ToString.Trim & " and status='F' and (batchno = '" & bthSql & "' and godownname='" & ggodSql & "')))", RecordsetTypeEnum.dbOpenDynaset)

        RsTstBreak = pms.Db.OpenRecordset("select breakagedetail.* from breakagedetail where (invno in (select breakage.invno from breakage ) and pno1=" & PPno.ToString.Trim & " and (batchno = '" & bthSql & "' and godownname='" & ggodSql & "'))", RecordsetTypeEnum.dbOpenDynaset)

        RsTstShort = pms.Db.OpenRecordset("select shortagedetail.* from shortagedetail where (invno in (select shortage.invno from shortage ) and pno1=" & PPno.ToString.Trim & " and (batchno = '" & bthSql & "' and godownname='" & ggodSql & "'))", RecordsetTypeEnum.dbOpenDynaset)
        ' Replace-in lines with status 'F' are read through ADODB. PPno is concatenated directly
        ' here, which gives the same digits as PPno.ToString.Trim.
        sstrCrd = "select replaceindetail.* from replaceindetail where ((creditno in (select replacein.creditno from replacein ) and pno1=" & PPno & " and status='F' and (batchno = '" & bthSql & "' and godownname='" & ggodSql & "')))"
        RsTstRepIn.Open(sstrCrd, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)

        RsTstRepOut = pms.Db.OpenRecordset("select replaceoutdetail.* from replaceoutdetail where (invno in (select replaceout.invno from replaceout) and pno1=" & PPno.ToString.Trim & " and (batchno = '" & bthSql & "' and godownname='" & ggodSql & "'))", RecordsetTypeEnum.dbOpenDynaset)
        RsTstRelease = pms.Db.OpenRecordset("select releasedetail.* from releasedetail where (invno in (select release.invno from release ) and pno1=" & PPno.ToString.Trim & " and (batchno = '" & bthSql & "' and godownname='" & ggodSql & "'))", RecordsetTypeEnum.dbOpenDynaset)
        RsTstPack = pms.Db.OpenRecordset("select packdetail.* from packdetail where (invno in (select pack.invno from pack ) and pno1=" & PPno.ToString.Trim & " and (batchno = '" & bthSql & "' and godownname='" & ggodSql & "'))", RecordsetTypeEnum.dbOpenDynaset)
        RsTstChallan = pms.Db.OpenRecordset("select challandetail.* from challandetail where (sno in (select challan.sno from challan ) and pno1=" & PPno.ToString.Trim & " and (batchno = '" & bthSql & "' and godownname='" & ggodSql & "'))", RecordsetTypeEnum.dbOpenDynaset)

        ' Sales-return lines are matched by creditno against sale.invno, not against a return
        ' header, and need status 'F'. Their quantities are added back as inward stock.
        sstrsr = "select salesreturndetail.* from salesreturndetail where (creditno in (select sale.invno from sale) and pno1=" & PPno.ToString.Trim & " and status='F' and (batchno = '" & bthSql & "' and godownname='" & ggodSql & "'))"
        RsTstSaleDt7Cmd.Open(sstrsr, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)


        Dim RsTst9 As Dao.Recordset
        Dim RsTst9To As Dao.Recordset
        ' Stock transfers leaving this godown are found by fromgno. The matching query on togno
        ' two lines down finds transfers arriving. A transfer whose fromgno and togno are both
        ' ggod is counted in both, so it nets to zero.
        RsTst9 = pms.Db.OpenRecordset("select stocktransfer.* from stocktransfer where pno1=" & PPno.ToString.Trim & " and fromgno='" & ggodSql & "' and batchno = '" & bthSql & "'", RecordsetTypeEnum.dbOpenDynaset)

        ' Returns against transfer-outs, with status 'F' and creditno matched to
        ' transferout.invno, are inward stock.
        RsTstTransferOutDt = pms.Db.OpenRecordset("select toutreturndetail.* from toutreturndetail where (creditno in (select transferout.invno from transferout ) and pno1=" & PPno.ToString.Trim & " and status='F' and (batchno = '" & bthSql & "' and godownname='" & ggodSql & "'))", RecordsetTypeEnum.dbOpenDynaset)
        RsTst9To = pms.Db.OpenRecordset("select stocktransfer.* from stocktransfer where pno1=" & PPno.ToString.Trim & " and togno='" & ggodSql & "' and batchno = '" & bthSql & "'", RecordsetTypeEnum.dbOpenDynaset)

        Dim RsTst6p10 As Dao.Recordset
        Dim sstrp As String = String.Empty

        ' Processing-out lines are selected by their output product outpno1 and the GodownName
        ' column. Their outpno1qty is later added as stock produced for this product.
        sstrp = "select processingoutdetail.* from processingoutdetail where outpno1=" & PPno.ToString.Trim & " and GodownName='" & ggodSql & "' and batchno = '" & bthSql & "'"
        RsTst6p10 = pms.Db.OpenRecordset(sstrp, RecordsetTypeEnum.dbOpenDynaset)



        ' Positions every cursor on its first row before reading begins. The opening-stock loop
        ' does not call MoveFirst itself, so it depends on this step. DAO dynaset RecordCount can
        ' undercount until the last row is reached, but it is above zero whenever any row exists.
        If RsTstPurDt3.RecordCount > 0 Then RsTstPurDt3.MoveFirst()
        If RsTstPurDt3q.RecordCount > 0 Then RsTstPurDt3q.MoveFirst()
        If RsTstCrd.RecordCount > 0 Then RsTstCrd.MoveFirst()
        If RsTstSaleDt7.RecordCount > 0 Then RsTstSaleDt7.MoveFirst()
        If RsTstSample.RecordCount > 0 Then RsTstSample.MoveFirst()

        If RsTstTinCmd.RecordCount > 0 Then RsTstTinCmd.MoveFirst()
        If RsTstSur.RecordCount > 0 Then RsTstSur.MoveFirst()
        If RsTstHold.RecordCount > 0 Then RsTstHold.MoveFirst()

        If RsTstTransferOutDtCmd.RecordCount > 0 Then RsTstTransferOutDtCmd.MoveFirst()
        If RsTstDbt.RecordCount > 0 Then RsTstDbt.MoveFirst()
        If RsTstBreak.RecordCount > 0 Then RsTstBreak.MoveFirst()

        If RsTstShort.RecordCount > 0 Then RsTstShort.MoveFirst()
        If RsTstRepIn.RecordCount > 0 Then RsTstRepIn.MoveFirst()
        If RsTstRepOut.RecordCount > 0 Then RsTstRepOut.MoveFirst()
        If RsTstRelease.RecordCount > 0 Then RsTstRelease.MoveFirst()
        If RsTstPack.RecordCount > 0 Then RsTstPack.MoveFirst()
        If RsTstChallan.RecordCount > 0 Then RsTstChallan.MoveFirst()
        If RsTstSaleDt7Cmd.RecordCount > 0 Then RsTstSaleDt7Cmd.MoveFirst()
        If RsTstTransferOutDt.RecordCount > 0 Then RsTstTransferOutDt.MoveFirst()
        If RsTst9.RecordCount > 0 Then RsTst9.MoveFirst()

        If RsTst9To.RecordCount > 0 Then RsTst9To.MoveFirst()

        If RsTst6p10.RecordCount > 0 Then RsTst6p10.MoveFirst()

        ' Tqty starts at zero. The Qty/FQty/RQty and SaQty/SaFQty/SaRQty variables build separate
        ' inward and outward breakdowns, but only Tqty is returned.
        Tqty = 0
        CDate1 = pms.cdt1
        Amt1 = 0

        ' Each block that follows has the same shape: skip a missing or empty recordset, rewind,
        ' add or subtract the row's quantity columns, then MoveNext until EOF.
        If RsTstPurDt3 IsNot Nothing Then
            If RsTstPurDt3.RecordCount > 0 Then
                While RsTstPurDt3.EOF = False
                    Tqty = Tqty + RsTstPurDt3.Fields("quantity").Value + RsTstPurDt3.Fields("quantityfree").Value
                    Qty = Qty + RsTstPurDt3.Fields("quantity").Value
                    FQty = FQty + RsTstPurDt3.Fields("quantityfree").Value
                    RsTstPurDt3.MoveNext()
                End While
            End If
        End If

        ' Purchases add billed, free and replacement quantities. For example, 5 billed, 1 free and
        ' 2 replacement add 8 to Tqty.
        If RsTstPurDt3q IsNot Nothing Then
            If RsTstPurDt3q.RecordCount > 0 Then
                RsTstPurDt3q.MoveFirst()
                While RsTstPurDt3q.EOF = False
                    Tqty = Tqty + RsTstPurDt3q.Fields("qtybilled").Value + RsTstPurDt3q.Fields("qtyfree").Value + RsTstPurDt3q.Fields("qtyrepl").Value
                    Qty = Qty + RsTstPurDt3q.Fields("qtybilled").Value
                    FQty = FQty + RsTstPurDt3q.Fields("qtyfree").Value
                    RQty = RQty + RsTstPurDt3q.Fields("qtyrepl").Value
                    RsTstPurDt3q.MoveNext()
                End While
            End If
        End If


        ' Finalised credit-note lines add stock back, using the same three-column sum as
        ' purchases.
        If RsTstCrd IsNot Nothing Then
            If RsTstCrd.RecordCount > 0 Then
                RsTstCrd.MoveFirst()
                While RsTstCrd.EOF = False
                    Tqty = Tqty + RsTstCrd.Fields("quantity").Value + RsTstCrd.Fields("quantityfree").Value + RsTstCrd.Fields("qtyrepl").Value
                    Qty = Qty + RsTstCrd.Fields("quantity").Value
                    FQty = FQty + RsTstCrd.Fields("quantityfree").Value
                    RQty = RQty + RsTstCrd.Fields("qtyrepl").Value
                    RsTstCrd.MoveNext()
                End While
            End If
        End If

        ' Amt holds the row's combined billed, free and replacement quantity before it is added.
        ' For example, 3+0+1 adds 4 to Tqty.
        If RsTstTinCmd IsNot Nothing Then
            If RsTstTinCmd.RecordCount > 0 Then
                RsTstTinCmd.MoveFirst()
                While RsTstTinCmd.EOF = False
                    Amt = RsTstTinCmd.Fields("qtybilled").Value + RsTstTinCmd.Fields("qtyfree").Value + RsTstTinCmd.Fields("qtyrepl").Value
                    Tqty = Tqty + Amt
                    Qty = Qty + RsTstTinCmd.Fields("qtybilled").Value
                    FQty = FQty + RsTstTinCmd.Fields("qtyfree").Value
                    RQty = RQty + RsTstTinCmd.Fields("qtyrepl").Value
                    RsTstTinCmd.MoveNext()
                End While
            End If
        End If

        ' Surplus lines add quantity plus freequantity. This table names its free column
        ' freequantity, unlike the credit and opening tables, which use quantityfree.
        If RsTstSur IsNot Nothing Then
            If RsTstSur.RecordCount > 0 Then
                RsTstSur.MoveFirst()
                While RsTstSur.EOF = False
                    Qty = Qty + RsTstSur.Fields("quantity").Value
                    FQty = FQty + RsTstSur.Fields("freequantity").Value
                    Tqty = Tqty + RsTstSur.Fields("quantity").Value + RsTstSur.Fields("freequantity").Value
                    RsTstSur.MoveNext()
                End While
            End If
        End If

        ' Replace-in lines add quantity plus quantityfree, which are read through ADODB Fields
        ' just as in the DAO loops.
        If RsTstRepIn IsNot Nothing Then
            If RsTstRepIn.RecordCount > 0 Then
                RsTstRepIn.MoveFirst()
                While RsTstRepIn.EOF = False
                    pms.Mytable3.Seek("=", pms.Mytable4101.Fields("pcode").Value)
                    Qty = Qty + RsTstRepIn.Fields("quantity").Value
                    FQty = FQty + RsTstRepIn.Fields("quantityfree").Value
                    Tqty = Tqty + RsTstRepIn.Fields("quantity").Value + RsTstRepIn.Fields("quantityfree").Value
                    RsTstRepIn.MoveNext()
                End While
            End If
        End If

        ' Release lines are inward here. In contrast, hold lines are subtracted further down.
        If RsTstRelease IsNot Nothing Then
            If RsTstRelease.RecordCount > 0 Then
                RsTstRelease.MoveFirst()
                While RsTstRelease.EOF = False

                    Qty = Qty + RsTstRelease.Fields("quantity").Value
                    FQty = FQty + RsTstRelease.Fields("freequantity").Value
                    Tqty = Tqty + RsTstRelease.Fields("quantity").Value + RsTstRelease.Fields("freequantity").Value
                    RsTstRelease.MoveNext()
                End While
            End If
        End If

        ' Transfers arriving at this godown add only the single quantity column, because
        ' stocktransfer carries no free or replacement split.
        If RsTst9To IsNot Nothing Then
            If RsTst9To.RecordCount > 0 Then
                RsTst9To.MoveFirst()
                While RsTst9To.EOF = False
                    Qty = Qty + RsTst9To.Fields("quantity").Value
                    Tqty = Tqty + RsTst9To.Fields("quantity").Value
                    RsTst9To.MoveNext()
                End While
            End If
        End If

        ' Challan lines add billed, free and replacement quantities, matched by sno against the
        ' challan header.
        If RsTstChallan IsNot Nothing Then
            If RsTstChallan.RecordCount > 0 Then
                RsTstChallan.MoveFirst()
                While RsTstChallan.EOF = False
                    Tqty = Tqty + RsTstChallan.Fields("qtybilled").Value + RsTstChallan.Fields("qtyfree").Value + RsTstChallan.Fields("qtyrepl").Value
                    Qty = Qty + RsTstChallan.Fields("qtybilled").Value
                    FQty = FQty + RsTstChallan.Fields("qtyfree").Value
                    RQty = RQty + RsTstChallan.Fields("qtyrepl").Value
                    RsTstChallan.MoveNext()
                End While
            End If
        End If


        ' Sales returns add quantity plus quantityfree back to stock.
        If RsTstSaleDt7Cmd IsNot Nothing Then
            If RsTstSaleDt7Cmd.RecordCount > 0 Then
                RsTstSaleDt7Cmd.MoveFirst()

                While RsTstSaleDt7Cmd.EOF = False
                    Qty = Qty + RsTstSaleDt7Cmd.Fields("quantity").Value
                    FQty = FQty + RsTstSaleDt7Cmd.Fields("quantityfree").Value
                    Tqty = Tqty + RsTstSaleDt7Cmd.Fields("quantity").Value + RsTstSaleDt7Cmd.Fields("quantityfree").Value
                    RsTstSaleDt7Cmd.MoveNext()
                End While
            End If
        End If

        ' Returned transfer-out quantities add back quantity plus quantityfree.
        If RsTstTransferOutDt IsNot Nothing Then
            If RsTstTransferOutDt.RecordCount > 0 Then
                RsTstTransferOutDt.MoveFirst()
                While RsTstTransferOutDt.EOF = False
                    Qty = Qty + RsTstTransferOutDt.Fields("quantity").Value
                    FQty = FQty + RsTstTransferOutDt.Fields("quantityfree").Value
                    Tqty = Tqty + RsTstTransferOutDt.Fields("quantity").Value + RsTstTransferOutDt.Fields("quantityfree").Value
                    RsTstTransferOutDt.MoveNext()
                End While
            End If
        End If

        ' Inward totals are complete at this point, and the outward movements begin. Each
        ' subtracts its columns from Tqty and adds them to the Sa totals. Replace-out removes
        ' quantity plus freequantity.
        If RsTstRepOut IsNot Nothing Then
            If RsTstRepOut.RecordCount > 0 Then
                RsTstRepOut.MoveFirst()
                While RsTstRepOut.EOF = False
                    SaQty = SaQty + RsTstRepOut.Fields("quantity").Value
                    SaFQty = SaFQty + RsTstRepOut.Fields("freequantity").Value
                    Tqty = Tqty - RsTstRepOut.Fields("quantity").Value - RsTstRepOut.Fields("freequantity").Value
                    RsTstRepOut.MoveNext()
                End While
            End If
        End If

        ' Transfers leaving this godown subtract the single quantity column. For example, 4 moved
        ' out reduces Tqty by 4.
        If RsTst9 IsNot Nothing Then
            If RsTst9.RecordCount > 0 Then
                RsTst9.MoveFirst()
                While RsTst9.EOF = False
                    SaQty = SaQty + RsTst9.Fields("quantity").Value
                    Tqty = Tqty - RsTst9.Fields("quantity").Value
                    RsTst9.MoveNext()
                End While

            End If
        End If

        ' Unpacked sale lines subtract billed, free and replacement quantities. For example, 6+1+1
        ' reduces Tqty by 8.
        If RsTstSaleDt7 IsNot Nothing Then
            If RsTstSaleDt7.RecordCount > 0 Then
                RsTstSaleDt7.MoveFirst()
                While RsTstSaleDt7.EOF = False
                    SaQty = SaQty + RsTstSaleDt7.Fields("quantity").Value
                    SaFQty = SaFQty + RsTstSaleDt7.Fields("freequantity").Value
                    SaRQty = SaRQty + RsTstSaleDt7.Fields("repqty").Value

                    Tqty = Tqty - RsTstSaleDt7.Fields("quantity").Value - RsTstSaleDt7.Fields("freequantity").Value - RsTstSaleDt7.Fields("repqty").Value
                    RsTstSaleDt7.MoveNext()
                End While
            End If
        End If

        ' Sample issues subtract the same three columns as sales.
        If RsTstSample IsNot Nothing Then
            If RsTstSample.RecordCount > 0 Then
                RsTstSample.MoveFirst()
                While RsTstSample.EOF = False
                    SaQty = SaQty + RsTstSample.Fields("quantity").Value
                    SaFQty = SaFQty + RsTstSample.Fields("freequantity").Value
                    SaRQty = SaRQty + RsTstSample.Fields("repqty").Value

                    Tqty = Tqty - RsTstSample.Fields("quantity").Value - RsTstSample.Fields("freequantity").Value - RsTstSample.Fields("repqty").Value
                    RsTstSample.MoveNext()
                End While
            End If
        End If

        ' Transfer-out lines subtract quantity, freequantity and repqty.
        If RsTstTransferOutDtCmd IsNot Nothing Then
            If RsTstTransferOutDtCmd.RecordCount > 0 Then
                RsTstTransferOutDtCmd.MoveFirst()
                While RsTstTransferOutDtCmd.EOF = False
                    SaQty = SaQty + RsTstTransferOutDtCmd.Fields("quantity").Value
                    SaFQty = SaFQty + RsTstTransferOutDtCmd.Fields("freequantity").Value
                    SaRQty = SaRQty + RsTstTransferOutDtCmd.Fields("repqty").Value

                    Tqty = Tqty - RsTstTransferOutDtCmd.Fields("quantity").Value - RsTstTransferOutDtCmd.Fields("freequantity").Value - RsTstTransferOutDtCmd.Fields("repqty").Value
                    RsTstTransferOutDtCmd.MoveNext()
                End While
            End If
        End If

        ' Finalised debit lines subtract quantity plus quantityfree.
        If RsTstDbt IsNot Nothing Then
            If RsTstDbt.RecordCount > 0 Then
                RsTstDbt.MoveFirst()
                While RsTstDbt.EOF = False
                    Tqty = Tqty - RsTstDbt.Fields("quantity").Value - RsTstDbt.Fields("quantityfree").Value
                    SaQty = SaQty + RsTstDbt.Fields("quantity").Value
                    SaFQty = SaFQty + RsTstDbt.Fields("quantityfree").Value
                    RsTstDbt.MoveNext()
                End While
            End If
        End If

        ' Breakage removes quantity plus freequantity from stock.
        If RsTstBreak IsNot Nothing Then
            If RsTstBreak.RecordCount > 0 Then
                RsTstBreak.MoveFirst()
                While RsTstBreak.EOF = False
                    SaQty = SaQty + RsTstBreak.Fields("quantity").Value
                    SaFQty = SaFQty + RsTstBreak.Fields("freequantity").Value
                    Tqty = Tqty - RsTstBreak.Fields("quantity").Value - RsTstBreak.Fields("freequantity").Value
                    RsTstBreak.MoveNext()
                End While
            End If
        End If

        ' Shortage removes quantity plus freequantity.
        If RsTstShort IsNot Nothing Then
            If RsTstShort.RecordCount > 0 Then
                RsTstShort.MoveFirst()
                While RsTstShort.EOF = False
                    SaQty = SaQty + RsTstShort.Fields("quantity").Value
                    SaFQty = SaFQty + RsTstShort.Fields("freequantity").Value
                    Tqty = Tqty - RsTstShort.Fields("quantity").Value - RsTstShort.Fields("freequantity").Value
                    RsTstShort.MoveNext()
                End While
            End If
        End If

        ' Held quantities are subtracted until matching release lines add them back.
        If RsTstHold IsNot Nothing Then
            If RsTstHold.RecordCount > 0 Then
                RsTstHold.MoveFirst()
                While RsTstHold.EOF = False
                    SaQty = SaQty + RsTstHold.Fields("quantity").Value
                    SaFQty = SaFQty + RsTstHold.Fields("freequantity").Value
                    Tqty = Tqty - RsTstHold.Fields("quantity").Value - RsTstHold.Fields("freequantity").Value
                    RsTstHold.MoveNext()
                End While
            End If
        End If

        ' Packed quantities are subtracted here. This is why packed purchase and sale rows were
        ' excluded by the PackNo filters above.
        If RsTstPack IsNot Nothing Then
            If RsTstPack.RecordCount > 0 Then
                RsTstPack.MoveFirst()
                While RsTstPack.EOF = False

                    SaQty = SaQty + RsTstPack.Fields("quantity").Value
                    SaFQty = SaFQty + RsTstPack.Fields("freequantity").Value
                    SaRQty = SaRQty + RsTstPack.Fields("repqty").Value

                    Tqty = Tqty - RsTstPack.Fields("quantity").Value - RsTstPack.Fields("freequantity").Value - RsTstPack.Fields("repqty").Value
                    RsTstPack.MoveNext()
                End While
            End If
        End If

        ' Processing output adds outpno1qty to stock, placed after the outward blocks. Since
        ' addition is order-independent, the final total does not depend on this position.
        If RsTst6p10 IsNot Nothing Then
            If RsTst6p10.RecordCount > 0 Then
                RsTst6p10.MoveFirst()
                While RsTst6p10.EOF = False

                    Qty = Qty + RsTst6p10.Fields("outpno1qty").Value
                    Tqty = Tqty + RsTst6p10.Fields("outpno1qty").Value

                    RsTst6p10.MoveNext()
                End While
            End If
        End If

        ' The net balance can be negative when outward movements exceed inward ones. If every
        ' recordset is empty, the result is 0.
        Return Tqty
    End Function

    
End Module
