' Fills a form's "hot information" labels for the product and batch currently chosen on it. A
' Form3 is handed to its own dmPrepareHotInformation method unless forceImmediate is set; any
' other form is filled here. When the vvischeme or vvipurchasediscount flag in Mytable328 is set,
' the latest purchase line and latest transfer-in line for the batch are compared by header date,
' and the newer one supplies a scheme text and a discount or batch text. The stock row then feeds
' the rate, margin, false-scheme and instrate labels, is passed to HotInformationProfit, and every
' recordset is closed at the end.
Option Strict Off
Option Explicit On

Imports Microsoft.Office.Interop
Imports VB = Microsoft.VisualBasic
Imports System
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Math
Imports Microsoft.VisualBasic.Compatibility
Imports System.Net.Http

Partial Module Module7
    ''' <summary>
    ''' asFrm is late bound (Option Strict Off), so each control such as Label13 or Frame2 is
    ''' resolved by name at run time. A caller passes forceImmediate True to fill a Form3 directly
    ''' instead of delegating.
    ''' </summary>
    Public Sub DistributionHotInformation(ByRef asFrm As Object, Optional ByVal forceImmediate As Boolean = False)
        ' Any run-time error, such as a missing control, a null field or a failed query, moves on
        ' to the next statement, so a failing step leaves its label unchanged instead of stopping
        ' the fill.
        On Error Resume Next
        Dim lDiscount As Double
        Dim rsStock As Microsoft.Office.Interop.Access.Dao.Recordset
        ' Without forceImmediate, a Form3 only receives a call to its dmPrepareHotInformation
        ' method, and none of the work below runs for it.
        If Not forceImmediate AndAlso TypeOf asFrm Is Form3 Then
            CallByName(asFrm, "dmPrepareHotInformation", VbMethod)
            Exit Sub
        End If
        ' Searches nested containers too (searchAllChildren True), so Frame2 is shown only when
        ' the form really has such a control somewhere in its tree.
        Dim Ffram() As Control = asFrm.Controls.Find("Frame2", True)
        Dim FframeF2 As Control = Nothing
        If Ffram.Length > 0 Then FframeF2 = Ffram(0)
        If FframeF2 IsNot Nothing Then
            asFrm.Frame2.Visible = True
            asFrm.Frame2.BringToFront()
        End If

        ' These panels are brought forward after Frame2 so that, when visible, they stay on top of
        ' it.
        If asFrm.asFrameF2.Visible = True Then
            asFrm.asFrameF2.BringToFront()
        End If

        If asFrm.PmsSaleQuantityF2F3.Visible = True Then
            asFrm.PmsSaleQuantityF2F3.BringToFront()
        End If
        Dim prodno As Integer
        Dim batchno As String
        Mytable2.Index = "stock1"
        Mytable3.Index = "party1"
        Dim Prdstring As String
        Dim responStatus As Integer = 0
        Prdstring = asFrm.TextParty.Text
        Dim hotprdlcode As Int64 = 0

        ' Takes the text after the last space of TextParty, e.g. "Star Traders 1045" gives index
        ' 12 and Val("1045") = 1045; with no space LastIndexOf is -1, so the whole text is passed
        ' to Val.
        If Prdstring <> "" Then
            Dim SlashPosition As Integer
            SlashPosition = Prdstring.LastIndexOf(" ") + 1

            hotprdlcode = Val(Prdstring.Substring(SlashPosition))
        End If

        Prdstring = asFrm.TextPrd.Text
        ' An empty product box ends the routine before any query or label change.
        If Prdstring = "" Then Exit Sub

        ' The product number comes from TextPrd's AccessibleDescription, not its visible text; Val
        ' yields 0 when it is not numeric.
        prodno = Val(asFrm.TextPrd.AccessibleDescription)
        batchno = asFrm.Text13.Text.ToString.Trim
        ' True when either the scheme flag or the purchase-discount flag is set; a null flag
        ' counts as not set.
        Dim distributionhotinformationonmrp As Boolean = False
        If Not IsDBNull(Mytable328.Fields("vvischeme").Value) Then
            distributionhotinformationonmrp = Mytable328.Fields("vvischeme").Value
        End If
        If Not IsDBNull(Mytable328.Fields("vvipurchasediscount").Value) Then
            distributionhotinformationonmrp = distributionhotinformationonmrp OrElse Mytable328.Fields("vvipurchasediscount").Value
        End If
        Dim HotInforrsPDis As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim HotInforrsTIN As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim HotInforrsPDt As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim HotInforrsTDt As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim discountPurchaseString As String
        Dim HotInforrsT_Nm As Object
        Dim HotInformationValue As Object
        Dim HotInformationbatchno As String
        Dim rsOpStk As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim BTP As Date
        Dim BPRt As Date
        Dim dblQty As Double
        Dim dblFree As Double
        Dim dblMinimum As Double
        Dim dblCommon As Double
        Dim dblSale As Double
        Dim dblPurchase As Double
        Dim lngPurchaseNo As Object
        Dim lngTransferInNo As Object
        Dim HotInforrsTNo As Integer
        Dim HotInforrsPNo As Integer

        If distributionhotinformationonmrp = True Then
            ' The opening-stock row is used only as a fallback, when the batch has neither a
            ' purchase line nor a transfer-in line.
            rsOpStk = db.OpenRecordset("select top 1 prodstockopening.* from prodstockopening where (pno1=" & prodno.ToString.Trim & " and batchno='" & batchno.Trim.Replace("'", "''") & "')", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

            ' Single quotes in the batch number are doubled so they stay inside the SQL string
            ' literal; "top 1 … order by val(sno) desc" picks the line with the highest numeric
            ' voucher number.
            HotInforrsPDis = db.OpenRecordset("select top 1 purchasedetail.* from purchasedetail where (pno1=" & prodno.ToString.Trim & " and batchno='" & batchno.Trim.Replace("'", "''") & "') order by val(sno) desc", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            HotInforrsTIN = db.OpenRecordset("select top 1 transferindetail.* from transferindetail where (pno1=" & prodno.ToString.Trim & " and batchno='" & batchno.Trim.Replace("'", "''") & "') order by val(sno) desc", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

            ' HotInforrsTNo becomes 1 when no purchase line exists, and HotInforrsPNo when no
            ' transfer-in line exists; they are tested only together, for the opening-stock
            ' fallback.
            HotInforrsTNo = 0
            If HotInforrsPDis.RecordCount > 0 Then
                HotInforrsPDis.MoveLast()
                lngPurchaseNo = HotInforrsPDis.Fields("sno").Value
                ' The purchase date is read from the header matching the line's sno; if it is null
                ' or missing, BPRt keeps the default Date value.
                HotInforrsPDt = db.OpenRecordset("select top 1 purchase.sdate as pdate from purchase where sno ='" & lngPurchaseNo.ToString.Trim.Replace("'", "''") & "'", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                If Not IsDBNull(HotInforrsPDt.Fields("pdate").Value) Then BPRt = HotInforrsPDt.Fields("pdate").Value
                ' Joins the positive discounts starting from discount1, at least two of them, e.g.
                ' 10, 5, 2, 0 gives "10+5+2"; with only discount1 positive, or discount2 zero, no
                ' string is built and Label18 falls back to the stock discount.
                If Val(HotInforrsPDis.Fields("discount1").Value.ToString) > 0 And Val(HotInforrsPDis.Fields("discount2").Value.ToString) > 0 And Val(HotInforrsPDis.Fields("discount3").Value.ToString) > 0 And Val(HotInforrsPDis.Fields("discount4").Value.ToString) > 0 Then
                    discountPurchaseString = HotInforrsPDis.Fields("discount1").Value.ToString & "+" & HotInforrsPDis.Fields("discount2").Value.ToString & "+" & HotInforrsPDis.Fields("discount3").Value.ToString & "+" & HotInforrsPDis.Fields("discount4").Value.ToString
                Else
                    If Val(HotInforrsPDis.Fields("discount1").Value.ToString) > 0 And Val(HotInforrsPDis.Fields("discount2").Value.ToString) > 0 And Val(HotInforrsPDis.Fields("discount3").Value.ToString) > 0 Then
                        discountPurchaseString = HotInforrsPDis.Fields("discount1").Value.ToString & "+" & HotInforrsPDis.Fields("discount2").Value.ToString & "+" & HotInforrsPDis.Fields("discount3").Value.ToString
                    Else
                        If Val(HotInforrsPDis.Fields("discount1").Value.ToString) > 0 And Val(HotInforrsPDis.Fields("discount2").Value.ToString) > 0 Then
                            discountPurchaseString = HotInforrsPDis.Fields("discount1").Value.ToString & "+" & HotInforrsPDis.Fields("discount2").Value.ToString
                        End If
                    End If
                End If
            Else
                HotInforrsTNo = 1
            End If

            HotInforrsPNo = 0
            If HotInforrsTIN.RecordCount > 0 Then
                HotInforrsTIN.MoveLast()
                lngTransferInNo = HotInforrsTIN.Fields("sno").Value
                HotInforrsTDt = db.OpenRecordset("select top 1 transferin.sdate as tdate from transferin where sno ='" & lngTransferInNo.ToString.Trim.Replace("'", "''") & "'", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                If Not IsDBNull(HotInforrsTDt.Fields("tdate").Value) Then BTP = HotInforrsTDt.Fields("tdate").Value
                HotInforrsT_Nm = HotInforrsTIN.Fields("batchtoprint").Value
            Else
                HotInforrsPNo = 1
            End If

            ' A tie goes to the purchase. With no transfer-in line BTP stays at the default date,
            ' so the purchase wins, and with neither line both dates are equal and this branch
            ' runs.
            If BPRt >= BTP Then ' purchase is latest
                ' In this branch HotInformationbatchno carries the purchase discount text; in the
                ' transfer-in branch it carries batchtoprint.
                HotInformationbatchno = discountPurchaseString
                If HotInforrsPDis.RecordCount > 0 Then
                    HotInforrsPDis.MoveLast()
                    ' A stored scheme text is shown as is; only when it is empty is a
                    ' "billed+free" scheme built from the quantities.
                    If Len(HotInforrsPDis.Fields("scheme").Value) > 0 Then
                        HotInformationValue = HotInforrsPDis.Fields("scheme").Value
                    Else
                        If HotInforrsPDis.Fields("qtyfree").Value > 0 Then
                            ' A whole-number billed quantity is reduced as a ratio. Billed 10,
                            ' free 2: 10 Mod 2 = 0 gives 5 and 1, and the loop tries 2 only, so
                            ' the result is "5+1". Each divisor is tried once, so billed 12, free
                            ' 8 becomes 6 and 4.
                            If Int(HotInforrsPDis.Fields("qtybilled").Value) = HotInforrsPDis.Fields("qtybilled").Value Then
                                dblMinimum = Int(HotInforrsPDis.Fields("qtybilled").Value)
                                dblCommon = Int(HotInforrsPDis.Fields("qtyfree").Value)
                                If dblMinimum < dblCommon Then
                                    dblSale = dblMinimum
                                Else
                                    dblSale = dblCommon
                                End If
                                If dblMinimum Mod dblCommon = 0 Then
                                    dblMinimum = dblMinimum / dblCommon
                                    dblCommon = 1
                                End If
                                dblQty = dblMinimum
                                dblFree = dblCommon
                                dblPurchase = 2
                                Do While dblPurchase <= dblSale
                                    If dblQty Mod dblPurchase = 0 And dblFree Mod dblPurchase = 0 Then
                                        dblQty = dblQty / dblPurchase
                                        dblFree = dblFree / dblPurchase
                                        dblPurchase = dblPurchase + 1
                                    Else
                                        dblPurchase = dblPurchase + 1
                                    End If
                                Loop
                            Else
                                ' A fractional billed quantity is not reduced; both values go
                                ' through Format and are converted back to Double.
                                dblQty = Format(HotInforrsPDis.Fields("qtybilled").Value, "#####0.#0")
                                dblFree = Format(HotInforrsPDis.Fields("qtyfree").Value, "#####0.#0")
                            End If
                            ' The scheme text is set only when both parts are positive; otherwise
                            ' HotInformationValue stays empty.
                            If dblQty > 0 And dblFree > 0 Then HotInformationValue = dblQty.ToString.Trim & "+" & dblFree.ToString.Trim
                        End If
                    End If
                End If
            Else
                ' The transfer-in branch shows the line's batchtoprint value in Label18 instead of
                ' a discount string.
                HotInformationbatchno = HotInforrsT_Nm
                If HotInforrsTIN.RecordCount > 0 Then
                    HotInforrsTIN.MoveLast()
                    If Len(HotInforrsTIN.Fields("scheme").Value) > 0 Then
                        HotInformationValue = HotInforrsTIN.Fields("scheme").Value
                    Else
                        ' There is no whole-number check here; Int truncates both quantities
                        ' first, so a billed 7.5 is reduced as 7.
                        If HotInforrsTIN.Fields("qtyfree").Value > 0 Then
                            dblMinimum = Int(HotInforrsTIN.Fields("qtybilled").Value)
                            dblCommon = Int(HotInforrsTIN.Fields("qtyfree").Value)
                            If dblMinimum < dblCommon Then
                                dblSale = dblMinimum
                            Else
                                dblSale = dblCommon
                            End If
                            If dblMinimum Mod dblCommon = 0 Then
                                dblMinimum = dblMinimum / dblCommon
                                dblCommon = 1
                            End If
                            dblQty = dblMinimum
                            dblFree = dblCommon
                            dblPurchase = 2
                            Do While dblPurchase <= dblSale
                                If dblQty Mod dblPurchase = 0 And dblFree Mod dblPurchase = 0 Then
                                    dblQty = dblQty / dblPurchase
                                    dblFree = dblFree / dblPurchase
                                    dblPurchase = dblPurchase + 1
                                Else
                                    dblPurchase = dblPurchase + 1
                                End If
                            Loop
                            If dblQty > 0 And dblFree > 0 Then HotInformationValue = dblQty.ToString.Trim & "+" & dblFree.ToString.Trim
                        End If
                    End If
                End If
            End If
            ' With no purchase and no transfer-in line, the opening-stock scheme is shown as it is
            ' stored.
            If HotInforrsPNo = 1 And HotInforrsTNo = 1 Then ' no purchase and transferin
                If rsOpStk.RecordCount > 0 Then
                    HotInformationValue = rsOpStk.Fields("scheme").Value
                End If
            End If

        End If
        ' Label17 shows the chosen scheme, trimmed; when none was found, HotInformationValue is
        ' Nothing and the label becomes empty.
        If Mytable328.Fields("vvischeme").Value = True Then
            asFrm.Label16.Visible = True
            asFrm.Label17.Visible = True
            asFrm.Label17.Text = LTrim(RTrim(HotInformationValue))
        End If

        ' The stock row is read whatever the flags are, because the instrate label and
        ' HotInformationProfit use it as well.
        rsStock = db.OpenRecordset("select netrate,purchaserate,actualrate,excise,discount,salerate,mrp,FalseScheme,instrate from stock where (pno1=" & prodno.ToString.Trim & " and batchno='" & batchno.Trim.Replace("'", "''") & "')", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        If Mytable328.Fields("vvipurchasenet").Value = True Then
            asFrm.Label7.Visible = True
            asFrm.Label13.Visible = True
            If rsStock.RecordCount > 0 Then asFrm.Label13.Text = DecimalUpto24Num(rsStock.Fields("netrate").Value) Else asFrm.Label13.Text = ""
        End If
        If Mytable328.Fields("vvipurchaserate").Value = True Then
            asFrm.Label14.Visible = True
            asFrm.Label15.Visible = True
            ' The purchase rate is shown with the actual rate in brackets. There is no Else here,
            ' so with no stock row the label keeps its earlier text.
            If rsStock.RecordCount > 0 Then asFrm.Label15.Text = DecimalUpto24Num(rsStock.Fields("purchaserate").Value) & " (" & DecimalUpto24Num(Val(rsStock.Fields("actualrate").Value.ToString)) & ")"
        End If
        If Mytable328.Fields("vvipurchasenetdis").Value = True Then
            asFrm.Label76.Visible = True
            lDiscount = 0
            ' Discount of the net rate below purchase rate plus excise, e.g. purchase 100, excise
            ' 0, net 90 gives 100 - 90 = 10, shown as "10.00".
            lDiscount = 100 - ((rsStock.Fields("netrate").Value / (rsStock.Fields("purchaserate").Value + rsStock.Fields("excise").Value)) * 100)
            asFrm.Label76.Text = Format(lDiscount, "#####.00")
        End If
        If Mytable328.Fields("vvipurchasediscount").Value = True Then
            asFrm.Label16.Visible = True
            asFrm.Label18.Visible = True
            ' The purchase discount string or transfer-in batchtoprint text takes precedence; the
            ' stock row's discount is shown only when that text is empty.
            If HotInformationbatchno <> "" Then
                asFrm.Label18.Text = HotInformationbatchno
            Else
                If rsStock.RecordCount > 0 Then
                    asFrm.Label18.Text = DecimalUpto24Num(rsStock.Fields("discount").Value)
                Else
                    asFrm.Label18.Text = ""
                End If
            End If
        End If
        If Mytable328.Fields("vvidiffsaletopurchase").Value = True Then
            asFrm.Label61.Visible = True
            asFrm.Label60.Visible = True
            lDiscount = 0
            If rsStock.RecordCount > 0 Then
                ' Markup of the sale rate over purchase plus excise, e.g. sale 120, purchase 95,
                ' excise 5 gives (120 - 100) / 100 * 100 = 20, shown as "20.00"; with no stock row
                ' it shows "0.00".
                lDiscount = ((rsStock.Fields("salerate").Value - (rsStock.Fields("purchaserate").Value + rsStock.Fields("excise").Value)) / (rsStock.Fields("purchaserate").Value + rsStock.Fields("excise").Value)) * 100
            End If
            asFrm.Label60.Text = Format(lDiscount, "########0.00")
        End If
        If Mytable328.Fields("vvidiffmrptosale").Value = True Then
            asFrm.Label56.Visible = True
            asFrm.Label54.Visible = True
            lDiscount = 0
            ' Margin of the sale rate below MRP, e.g. MRP 150, sale 120 gives 30 / 150 * 100 =
            ' 20.00; a zero or missing MRP shows "0.00" without dividing.
            If Val(rsStock.Fields("mrp").Value.ToString) > 0 Then
                lDiscount = ((rsStock.Fields("mrp").Value - rsStock.Fields("salerate").Value) / rsStock.Fields("mrp").Value) * 100
                asFrm.Label54.Text = Format(lDiscount, "########0.00")
            Else
                asFrm.Label54.Text = "0.00"
            End If
        End If
        If Mytable328.Fields("vvisalefalsescheme").Value = True Then
            asFrm.Label20.Visible = True
            asFrm.Label36.Visible = True
            ' A missing stock row or a null FalseScheme clears the label, so text from an earlier
            ' product is not left behind.
            If rsStock.RecordCount > 0 AndAlso IsDBNull(rsStock.Fields("FalseScheme").Value) = False Then
                asFrm.Label36.Text = rsStock.Fields("FalseScheme").Value
            Else
                asFrm.Label36.Text = ""
            End If
        End If
        ' Element 1 of the Label72 and Label73 arrays is shown whatever the Mytable328 flags are.
        asFrm.Label72(1).Visible = True
        asFrm.Label73(1).Visible = True
        If rsStock.RecordCount > 0 Then
            asFrm.Label73(1).Text = DecimalUpto24Num(rsStock.Fields("instrate").Value)
        Else
            asFrm.Label73(1).Text = ""
        End If
        ' HotInformationProfit reads the still-open stock recordset, so this call must come before
        ' rsStock is closed below.
        HotInformationProfit(asFrm, rsStock)
        ' A recordset that was never opened, because its branch did not run, is still Nothing and
        ' is skipped here.
        If Not HotInforrsPDt Is Nothing Then
            HotInforrsPDt.Close()
            HotInforrsPDt = Nothing
        End If
        If Not HotInforrsTDt Is Nothing Then
            HotInforrsTDt.Close()
            HotInforrsTDt = Nothing
        End If
        If Not rsOpStk Is Nothing Then
            rsOpStk.Close()
            rsOpStk = Nothing
        End If
        If Not HotInforrsPDis Is Nothing Then
            HotInforrsPDis.Close()
            HotInforrsPDis = Nothing
        End If
        If Not HotInforrsTIN Is Nothing Then
            HotInforrsTIN.Close()
            HotInforrsTIN = Nothing
        End If
        If Not rsStock Is Nothing Then
            rsStock.Close()
            rsStock = Nothing
        End If
    End Sub
End Module
