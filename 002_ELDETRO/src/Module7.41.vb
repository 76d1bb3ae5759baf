' Adds one product line from a late-bound entry form to an invoice's detail grid, splitting the
' requested quantity across the product's unexpired stock batches, oldest entry first. Each batch
' that is used gets its own grid row with rate, MRP, quantity and free quantity, plus many values
' copied from the form's controls. A batch scheme, or a party scheme, can move part of a row's
' quantity into the free column. After each row the invoice gross is rounded to a whole number and
' the round-off is written back to the caller's text boxes. When a party scheme gives away other
' products, extra free-only rows are added for them.
Option Strict Off
Option Explicit On
Imports ADODB
Imports DateFormatDll.Module1
Imports VB = Microsoft.VisualBasic
Imports System.Security.Cryptography
Imports Microsoft.Office.Interop.Access.Dao

Partial Module Module7
    ''' <summary>
    ''' Reads settings from Parameter, pulls the product from asFrm, then walks the Stock recordset
    ''' and appends grid rows; rr carries the quantity placed so far between batches. No return
    ''' value is assigned in the body.
    ''' </summary>
    Public Function dmSetSaleDetailGridWithNewBatch(ByRef asFrm As Object, ByRef P_PCODE As Object, ByRef P_Date As Object, ByRef P_InvoiceType As Object, ByRef P_TxtNitem As Object, ByRef P_TxtAmt As Object, ByRef P_TxtTax As Object, ByRef P_TxtDis As Object, ByRef P_TxtRnd As Object, ByRef P_TxtGross As Object, ByRef P_ListGrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, Optional ByRef InvoiceType As String = "SALE", Optional ByRef SMObject As Object = Nothing, Optional ByRef asShowAllPartiesOrder As Integer = 0, Optional ByRef asBillingOn As String = "SaleRate")
        ' Any failing statement is skipped and the next one runs, so a bad field value or a failed
        ' query does not stop the import.
        On Error Resume Next
        Dim dmr As ADODB.Recordset
        Dim ddss As ADODB.Recordset
        Dim asc_nirm As Object
        Dim abeng() As Object
        Dim arr_main() As Object
        Dim t2 As Integer
        Dim desc As Object
        Dim basename As String
        Dim OpSubtot As Double
        Dim Tamt As Double
        Dim L_Rat As Object
        Dim temp As Double
        Dim Net_Rate As Double
        Dim t1 As Integer
        Dim Free1 As Double
        Dim ssr_as, ssr_as_2, ssr_as_3 As Double
        Dim Tamt1 As Object
        Dim tempR As Double
        Dim Nett As Double
        Dim RT2 As Double
        Dim RT1 As Double
        Dim rr As Object
        Dim aa_once As Integer
        Dim red_qty As Double
        Dim scc As Double
        Dim newrat As Double
        Dim as_Rate As Double
        Dim bch As Double
        Dim D1, D2, D3, D4 As Double
        Dim RR1, RR2 As Object
        Dim L_UptoDate As Integer
        Dim as_Date As Double
        Dim Str As String
        Dim STXT As String
        Dim Due As Object
        Dim L_AddWeek As Object
        Dim L_Qty As Double
        Dim L_WeekQty As Double
        Dim ColCnt As Object
        Dim Chkno As Integer
        Dim Say_22_Sub As Double
        Dim ssr_asI As Double
        Dim L_Rate_2 As Integer
        Dim D_parPertxt As String
        Dim D_trdis As Single
        Dim eg As Object
        Dim L_RateText As String
        Dim tmpStr1 As String
        Dim CnT As Integer
        dmr = New ADODB.Recordset
        ddss = New ADODB.Recordset

        ' Parameter is read once: AutoSchemeSaleFrom picks the scheme source (2 means party
        ' schemes), and negativebilling and multidiscount become 1/0 flags used below.
        dmr.Open("Select * From Parameter", pms.G_Con, ADODB.CursorTypeEnum.adOpenDynamic)
        L_AddWeek = dmr.Fields("AutoSchemeSaleFrom").Value
        Due = dmr.Fields("nearexpirydays").Value
        ' L_UptoDate = 1 switches to negative billing. Every batch then counts as having stock,
        ' and the whole request goes on the first one.
        If dmr.Fields("negativebilling").Value = True Then
            L_UptoDate = 1
        Else
            L_UptoDate = 0
        End If
        If dmr.Fields("multidiscount").Value = True Then
            L_Rate_2 = 1
        Else
            L_Rate_2 = 0
        End If
        dmr.Close()


        Dim FF1 As Integer
        Dim AS_All_free As Double
        Dim RT_Tax, RT_MRP, RT_Round As Object
        Dim RT_Group, RT_Dist As Double
        dmr = New ADODB.Recordset

        Dim TmpNo As Integer

        Dim AS_NEW_COL_2, Cn As Integer
        Dim TD_Grid, TC_Grid, T_Discount, Sch_Gro As Double
        Dim ChkAll As Boolean
        Dim Ssr_Ble_999 As String

        AS_NEW_COL_2 = P_ListGrid.Rows
        Cn = 0
        Say_22_Sub = 0

        Dim asCheckCarton As String = ""
        asCheckCarton = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(TmpNo, 16)

        ' The visible product name goes into column 0, and the numeric product code kept in
        ' AccessibleDescription drives every stock and scheme lookup.
        basename = asFrm.TextPrd.Text
        desc = asFrm.TextPrd.AccessibleDescription

        Dim as_Show As String
        as_Show = asFrm.Combo10.Text
        ' When party details are in use, a tax plan found for this party and product replaces the
        ' tax text taken from Combo10.
        If pms.Mytable328.Fields("usepartydetail").Value > 0 Then
            eg = K_Return_TaxPlan(P_PCODE, desc)
            If Len(eg) > 0 Then '----Taxplan Tax
                as_Show = eg
            End If
        End If

        RR2 = ""
        RR1 = ""
        Dim as_SaleRate As String
        Dim given As Boolean = False
        as_SaleRate = "0"
        as_SaleRate = Format(Val(asFrm.Text8.Text), "#######0.00")
        ' The request to spread over batches is the billed quantity plus the free quantity entered
        ' on the form, and both parts are also kept separately.
        Tamt1 = Val(asFrm.Text23.Text) + Val(asFrm.Text19.Text)
        L_Qty = Val(asFrm.Text23.Text)
        L_WeekQty = Val(asFrm.Text19.Text)
        rr = 0
        RT_Tax = 0
        RT_MRP = 0
        RT_Round = 0
        RT_Group = 0
        RT_Dist = 0
        D_parPertxt = ""

        ' The party/product discount routine fills RR1, RR2 and the RT_ values through its ByRef
        ' arguments.
        Call Sk_PartyProdDis_100710(asFrm, P_PCODE, desc, RR2, RR1, RT_Tax, RT_MRP, RT_Round, RT_Group, RT_Dist)

        If P_InvoiceType = 1 Then
            D_trdis = RT_Tax
        Else
            D_trdis = RT_MRP
        End If

        ' Whichever of RT_Tax or RT_MRP was chosen just above, the percentage that takes effect
        ' here is the discount text box's value.
        D_trdis = P_TxtDis.Text
        D1 = TD_Grid
        D2 = TC_Grid
        D3 = T_Discount
        D4 = Sch_Gro
        Net_Rate = 0
        STXT = ""
        Str = ""
        ' With multi-discount on, two components are joined as "a+b" and MultiDisc turns that
        ' string into the single percentage held in D_trdis.
        If pms.Mytable328.Fields("multidiscount").Value = True Then
            Str = ((Val(RT_MRP) + Val(D2)) & "+" & (Val(RT_Round) + Val(D3)))
            STXT = Str
            D_trdis = MultiDisc(Str)
        End If

        as_Rate = 0
        '---price code
        If Not ChkAll Then
            ' A party-specific rate is looked up in PartyDetailRate only when a party code is
            ' given; a non-empty dynaset gives a RecordCount above zero.
            If Val(P_PCODE) > 0 Then
                Dim dFillter As Microsoft.Office.Interop.Access.Dao.Recordset
                dFillter = pms.Db.OpenRecordset("select rate from PartyDetailRate where pcode=" & Val(P_PCODE) & " and product=" & Val(desc) & "", RecordsetTypeEnum.dbOpenDynaset)
                Dim tmplist As Integer
                tmplist = 0
                tmplist = dFillter.RecordCount
                If tmplist > 0 Then
                    as_Rate = dFillter.Fields("rate").Value
                End If
                dFillter.Close()
            End If
        End If
        ' Only batches that expire after the invoice date, or have no expiry, are returned, oldest
        ' entry date first, so older stock is used up first.
        dmr.Open("Select * From Stock Where Pno1 = (" & Val(desc) & ") And (ExpDate > #" & Format(P_Date, "MM/dd/yyyy") & "# Or ExpDate is Null) Order BY entdate", pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)

        ' A static cursor is opened so RecordCount gives the real number of batches. That count is
        ' compared with the skipped-batch count after the loop.
        CnT = dmr.RecordCount
        If CnT > 0 Then
            Chkno = 0
            as_Date = as_SaleRate

            Do While dmr.EOF = False
                bch = dmr.Fields("Quantity").Value
                ' Under negative billing a batch with no stock is turned positive so it is still
                ' used: quantity -3 becomes 4 and 0 becomes 1.
                If pms.Mytable328.Fields("negativebilling").Value = True Then
                    If Val(bch) <= 0 Then
                        bch = Val(bch) * -1 + 1
                    End If
                End If
                If Val(bch) > 0 Then
                    asFrm.Text13.Text = dmr.Fields("Batchno").Value
                    asFrm.Text43.Text = dmr.Fields("mrp").Value

                    ' If this batch's sale rate differs from the form's rate, the form takes the
                    ' batch rate, and later rows use it too.
                    If dmr.Fields("SaleRate").Value <> Format(Val(asFrm.Text8.Text), "#######0.00") Then
                        asFrm.Text8.Text = dmr.Fields("SaleRate").Value
                        as_SaleRate = Format(Val(asFrm.Text8.Text), "#######0.00")
                    End If

                    ' A new row is appended for this batch, and t1 is its index for every column
                    ' written below.
                    P_ListGrid.Rows = P_ListGrid.Rows + 1
                    t1 = P_ListGrid.Rows - 1
                    P_ListGrid.set_TextMatrix(t1, 0, basename)
                    P_ListGrid.Col = 0
                    P_ListGrid.Row = t1
                    P_ListGrid.CellAlignment = 1
                    P_ListGrid.set_TextMatrix(t1, 23, Val(desc))
                    P_ListGrid.set_TextMatrix(t1, 1, dmr.Fields("Batchno").Value)
                    L_RateText = DecimalUpto24Num(as_SaleRate)
                    P_ListGrid.set_TextMatrix(t1, 3, L_RateText)
                    P_ListGrid.set_TextMatrix(t1, 2, Format(dmr.Fields("mrp").Value, "########0.00"))
                    Tamt = Val(L_RateText)
                    ssr_as = Val(Format(dmr.Fields("mrp").Value, "########0.00"))
                    ' Normal billing takes the smaller of the batch stock and what is still
                    ' unplaced. With a request of 10 and batches of 4 and 8, the first row gets 4
                    ' and the loop goes on; the second row gets 6, aa_once becomes 5 and the loop
                    ' stops.
                    If L_UptoDate = 0 Then
                        scc = dmr.Fields("Quantity").Value
                        ssr_as_3 = Val(Tamt1) - Val(rr)
                        If Val(scc) < Val(ssr_as_3) Then
                            ssr_as_2 = scc
                            aa_once = 0
                        Else
                            ssr_as_2 = ssr_as_3
                            aa_once = 5
                        End If
                        ssr_as_2 = Val(Format$(Val(ssr_as_2), "########0.00##"))
                        ssr_as_2 = Val(ssr_as_2)
                        ssr_asI = 0
                    Else
                        ' Negative billing puts the full request on the first usable batch and
                        ' sets aa_once so that no second row is made.
                        ssr_as_2 = Val(Format$(Val(Tamt1), "########0.00##"))
                        ssr_as_2 = Val(ssr_as_2)
                        ssr_asI = 0
                        aa_once = 5
                    End If

                    If Not given Then
                        ' With party schemes, the scheme comes from Sk_PartyProductScheme for this
                        ' quantity and date; otherwise it is the batch's own Scheme field.
                        If L_AddWeek = 2 Then
                            Ssr_Ble_999 = Sk_PartyProductScheme(P_PCODE, desc, ssr_as_2, P_Date, 0, 0)
                        Else
                            Ssr_Ble_999 = dmr.Fields("Scheme").Value
                        End If
                    End If


                    ' A scheme text of "0" is treated the same as no scheme.
                    If LTrim(RTrim(Ssr_Ble_999)) = "0" Then
                        Ssr_Ble_999 = ""
                    End If

                    If LTrim(RTrim(Ssr_Ble_999)) <> "" Then
                        If L_AddWeek = 2 Then
                            ' The party scheme value's share of (quantity + scheme value) is taken
                            ' as a percentage and truncated. That number goes to the free column
                            ' and is subtracted from the billed quantity.
                            ssr_asI = Val(Ssr_Ble_999) / (Val(ssr_as_2) + Val(Ssr_Ble_999)) * 100
                            ssr_asI = Fix(Val(ssr_asI))
                            ssr_as_2 = Val(ssr_as_2) - Val(ssr_asI)
                        Else
                            ' A batch scheme "x+y" is read as x and y, and only whole sets of x+y
                            ' count. For "10+1" and quantity 25: sets = Fix(25/11) = 2, free = 2,
                            ' billed = 20 + the leftover 3 = 23, so 23 + 2 = 25.
                            asc_nirm = Split(Ssr_Ble_999, "+")
                            Free1 = Val(asc_nirm(0))
                            Nett = Val(asc_nirm(1))
                            If Val(ssr_as_2) > Val(Free1) Then
                                RT1 = Val(Free1) + Val(Nett)
                                RT2 = Val(ssr_as_2) / Val(RT1)
                                RT2 = Fix(Val(RT2))

                                tempR = Val(Free1) * Val(RT2)
                                Nett = Val(Nett) * Val(RT2)
                                Net_Rate = Val(tempR) + Val(Nett)
                                RR1 = Val(ssr_as_2) - Val(Net_Rate)
                                tempR = Val(tempR) + Val(RR1)
                                ssr_as_2 = Val(tempR)
                                ssr_asI = Val(Nett)
                            End If
                        End If
                    End If

                    red_qty = 0
                    AS_All_free = 0

                    ' The quantity is written into the form's quantity box, and its Leave handler
                    ' is called as if the user had left the box, so the form reacts before its
                    ' other fields are copied.
                    If Not given Then
                        asFrm.Text23.Text = ssr_as_2
                        asFrm.Text23_Leave(asFrm.Text23, New System.EventArgs())
                        P_ListGrid.set_TextMatrix(t1, 4, ssr_as_2)
                        red_qty = ssr_as_2
                        AS_All_free = 0
                        P_ListGrid.set_TextMatrix(t1, 5, ssr_asI)
                        newrat = Val(red_qty) * Val(Tamt)
                    Else
                        ' This branch splits the row between the remaining billed quantity (L_Qty)
                        ' and the remaining free quantity (L_WeekQty). It fills billed first, and
                        ' free gets only what is left of the batch's share.
                        If Val(ssr_as_2) >= (L_Qty + L_WeekQty) Then
                            asFrm.Text23.Text = L_Qty
                            asFrm.Text23_Leave(asFrm.Text23, New System.EventArgs())
                            P_ListGrid.set_TextMatrix(t1, 4, L_Qty)
                            red_qty = L_Qty
                            P_ListGrid.set_TextMatrix(t1, 5, L_WeekQty)
                            AS_All_free = L_WeekQty
                        Else
                            asFrm.Text23.Text = IIf(Val(ssr_as_2) >= L_Qty, L_Qty, ssr_as_2)
                            asFrm.Text23_Leave(asFrm.Text23, New System.EventArgs())
                            P_ListGrid.set_TextMatrix(t1, 4, IIf(Val(ssr_as_2) >= L_Qty, L_Qty, ssr_as_2))
                            red_qty = IIf(Val(ssr_as_2) >= L_Qty, L_Qty, ssr_as_2)
                            P_ListGrid.set_TextMatrix(t1, 5, IIf((Val(ssr_as_2) - red_qty) >= L_WeekQty, L_WeekQty, Val(ssr_as_2) - red_qty))
                            AS_All_free = IIf((Val(ssr_as_2) - red_qty) >= L_WeekQty, L_WeekQty, Val(ssr_as_2) - red_qty)

                        End If
                        ' The line amount is billed quantity times rate; free units add nothing to
                        ' it.
                        newrat = red_qty * Val(Tamt)

                    End If

                    ' rr grows by what this row placed, and that is what the next batch's
                    ' remaining request is measured against. L_Qty and L_WeekQty shrink by the
                    ' same parts.
                    rr = Val(rr) + (red_qty + AS_All_free)
                    L_Qty = L_Qty - red_qty
                    L_WeekQty = L_WeekQty - AS_All_free

                    Say_22_Sub = Say_22_Sub + newrat
                    ' Discount amount for this row at D_trdis percent, rounded to two decimals:
                    ' 200 at 5% gives 10.00.
                    temp = Val(newrat) * Val(D_trdis) / 100
                    temp = Format(Val(temp), "########0.00")
                    P_ListGrid.set_TextMatrix(t1, 7, Format(Val(asFrm.Text32.Text), "########0.00##"))
                    P_ListGrid.set_TextMatrix(t1, 8, Format(Val(asFrm.Text9.Text), "########0.00"))
                    P_ListGrid.set_TextMatrix(t1, 9, asFrm.Combo10.Text)
                    P_ListGrid.set_TextMatrix(t1, 10, Val(asFrm.Text16.Text).ToString)
                    P_ListGrid.set_TextMatrix(t1, 11, DecimalUpto24(asFrm.Text17))
                    P_ListGrid.set_TextMatrix(t1, 12, Format(asFrm.Text15.Text, "########0.00##"))
                    P_ListGrid.set_TextMatrix(t1, 13, Format(Val(asFrm.Text59.Text), "########0.00"))
                    P_ListGrid.set_TextMatrix(t1, 14, Format(Val(asFrm.Text33.Text), "########0.00"))
                    P_ListGrid.set_TextMatrix(t1, 15, asFrm.Combo16.Text)
                    P_ListGrid.set_TextMatrix(t1, 16, Format(Val(asFrm.Text35.Text), "########0.00"))
                    P_ListGrid.set_TextMatrix(t1, 17, asFrm.Text1.Text)
                    P_ListGrid.set_TextMatrix(t1, 18, DecimalUpto24(asFrm.Text41))
                    P_ListGrid.set_TextMatrix(t1, 19, DecimalUpto24(asFrm.Text21))
                    P_ListGrid.set_TextMatrix(t1, 20, asFrm.Text51.Text)
                    P_ListGrid.set_TextMatrix(t1, 21, asFrm.Text42.Text)
                    P_ListGrid.set_TextMatrix(t1, 22, Format(Val(asFrm.Text28.Text), "########0.00##"))
                    P_ListGrid.set_TextMatrix(t1, 23, Val(asFrm.TextPrd.AccessibleDescription))
                    P_ListGrid.set_TextMatrix(t1, 24, ColCnt)
                    P_ListGrid.set_TextMatrix(t1, 25, Format(Val(asFrm.Text53.Text), "########0.00"))
                    P_ListGrid.set_TextMatrix(t1, 26, Format(Val(asFrm.Text54.Text), "########0.00"))
                    P_ListGrid.set_TextMatrix(t1, 27, Val(asFrm.Text44.Text))
                    P_ListGrid.set_TextMatrix(t1, 33, Val(asFrm.Text34.Text))
                    P_ListGrid.set_TextMatrix(t1, 34, asFrm.Textprddetail.Text)
                    P_ListGrid.set_TextMatrix(t1, 28, DecimalUpto24(asFrm.Text24))
                    P_ListGrid.set_TextMatrix(t1, 29, Format(Val(asFrm.Text22.Text), "########0.00"))
                    P_ListGrid.set_TextMatrix(t1, 30, Val(asFrm.Text224.Text))
                    P_ListGrid.set_TextMatrix(t1, 31, Val(asFrm.Text225.Text))
                    P_ListGrid.set_TextMatrix(t1, 32, asFrm.Label14.Text)
                    ' Column 36 marks the row as PACK when Label14 holds a positive number, and as
                    ' SALE otherwise.
                    If Val(asFrm.Label14.Text) > 0 Then
                        P_ListGrid.set_TextMatrix(t1, 36, "PACK")
                    Else
                        P_ListGrid.set_TextMatrix(t1, 36, "SALE")
                    End If


                    P_ListGrid.set_TextMatrix(t1, 37, asFrm.txtBatchToPrint2.Text)
                    ' The salesperson's name and the code from Cutting are stored only when
                    ' salespersonshow is 2; otherwise the columns get "" and "0".
                    If pms.Mytable328.Fields("salespersonshow").Value = 2 Then
                        FF1 = Cutting(asFrm.Combo18)
                        P_ListGrid.set_TextMatrix(t1, 38, asFrm.Combo18.Text)
                        P_ListGrid.set_TextMatrix(t1, 39, FF1)
                    Else
                        P_ListGrid.set_TextMatrix(t1, 38, "")
                        P_ListGrid.set_TextMatrix(t1, 39, "0")
                    End If
                    P_ListGrid.set_TextMatrix(t1, 41, Format(Val(asFrm.txtDoInclusiveDiscount.Text), "########0.00##"))
                    P_ListGrid.set_TextMatrix(t1, 42, asFrm.Text51.Tag)
                    tmpStr1 = ""
                    ' Column 43 holds "first:second" from txtCommon(0) and (1) only when the first
                    ' value is positive; otherwise it is left empty.
                    If Val(asFrm.txtCommon(0).Text) > 0 Then
                        tmpStr1 = Val(asFrm.txtCommon(0).Text) & ":" & Val(asFrm.txtCommon(1).Text)
                        P_ListGrid.set_TextMatrix(t1, 43, tmpStr1)
                    Else
                        P_ListGrid.set_TextMatrix(t1, 43, "")
                    End If
                    P_ListGrid.set_TextMatrix(t1, 44, asFrm.txtCommon(6).Text)
                    P_ListGrid.set_TextMatrix(t1, 45, asFrm.txtCommon(6).Tag)
                    P_ListGrid.set_TextMatrix(t1, 46, Val(asFrm.txtDiscCommon(4).Text))
                    P_ListGrid.set_TextMatrix(t1, 47, Val(asFrm.txtDiscCommon(12).Text))
                    P_ListGrid.set_TextMatrix(t1, 48, Val(asFrm.txtDiscCommon(5).Text))
                    P_ListGrid.set_TextMatrix(t1, 49, Val(asFrm.txtDiscCommon(13).Text))
                    P_ListGrid.set_TextMatrix(t1, 50, Val(asFrm.txtDiscCommon(6).Text))
                    P_ListGrid.set_TextMatrix(t1, 51, Val(asFrm.txtDiscCommon(14).Text))
                    P_ListGrid.set_TextMatrix(t1, 52, Val(asFrm.txtDiscCommon(7).Text))
                    P_ListGrid.set_TextMatrix(t1, 53, Val(asFrm.txtDiscCommon(15).Text))
                    P_ListGrid.set_TextMatrix(t1, 54, Val(asFrm.txtDiscCommon(0).Text))
                    P_ListGrid.set_TextMatrix(t1, 55, Val(asFrm.txtDiscCommon(1).Text))
                    P_ListGrid.set_TextMatrix(t1, 56, Val(asFrm.txtDiscCommon(2).Text))
                    P_ListGrid.set_TextMatrix(t1, 57, Val(asFrm.txtDiscCommon(3).Text))
                    ' The batch's working stock is adjusted by billed plus free units taken from
                    ' it, so later lookups see the reduced quantity.
                    Call asUpdateFakeStockQuantity(CInt(Val(desc)), dmr.Fields("Batchno").Value, red_qty + AS_All_free, 2)
                    ' The gross is rounded to the nearest whole number, and .5 goes up. For
                    ' 123.40: Fix gives 123 and 123.5 > 123.40, so the gross is 123 with round-off
                    ' -0.40. For 123.60: 123.5 is not greater, so the gross is 124 with round-off
                    ' +0.40.
                    OpSubtot = Val(P_TxtAmt.Text) + Val(P_TxtTax.Text) - Val(P_TxtDis.Text)
                    L_Rat = Fix(Val(OpSubtot))
                    L_Rat = L_Rat + 0.5
                    If Val(L_Rat) > Val(OpSubtot) Then
                        L_Rat = L_Rat - 0.5
                    Else
                        L_Rat = L_Rat + 0.5
                    End If
                    P_TxtGross.Text = Format(Val(L_Rat), "###0.00")
                    P_TxtRnd.Text = Val(L_Rat) - Val(OpSubtot)
                    P_TxtRnd.Text = Format(Val(P_TxtRnd.Text), "########0.00")
                    AS_NEW_COL_2 = AS_NEW_COL_2 + 1
                    ' aa_once is positive once the request has been fully placed, or under
                    ' negative billing, so no later batch gets a row.
                    If Val(aa_once) > 0 Then
                        Exit Do
                    End If
                Else
                    ' Batches with no stock are counted so the code can tell, after the loop,
                    ' whether every batch was skipped.
                    Chkno = Chkno + 1
                End If
                dmr.MoveNext()
            Loop
            ' If every batch returned was skipped, nothing was added. The message names the
            ' product from row TmpNo of the customer order grid.
            If Chkno = CnT Then
                MsgBox("Stock Nill for Product: " & SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(TmpNo, 2) & vbCrLf & vbCrLf & "Import failed for Product: " & SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(TmpNo, 2), MsgBoxStyle.Information, "Import Order")
            Else
                ' Extra free products are asked for only under party schemes and only when some
                ' quantity was actually placed.
                If L_AddWeek = 2 And Val(rr) > 0 Then
                    D_parPertxt = Sk_PartyProductSchemeOther(P_PCODE, desc, rr, P_Date, 0, 1)
                Else
                    D_parPertxt = ""
                End If
                If LTrim(RTrim(D_parPertxt)) <> "" Then
                    ' The other-product scheme text is a list of "code-qty" pairs separated by
                    ' "::". desc, Tamt1 and basename are reused for each pair.
                    abeng = Split(D_parPertxt, "::")
                    Tamt1 = 0
                    desc = 0
                    For t2 = LBound(abeng) To UBound(abeng)
                        arr_main = Split(abeng(t2), "-")
                        desc = arr_main(0)
                        Tamt1 = arr_main(1)
                        ' Each free product's display name is fetched from Product by its code.
                        basename = Sk_Mod_Req_Globalfunction.SK_CodeStr("Pname", "Pno1", Val(desc), "Product", pms.G_Con)
                        Tamt1 = Format(Val(Tamt1), "########0.00")
                        Tamt1 = Val(Tamt1)
                        If Val(Tamt1) > 0 Then
                            ' Normal billing takes any unexpired batch. Negative billing accepts
                            ' only batches already holding at least the free quantity. Either way
                            ' the oldest matching batch is used.
                            If L_UptoDate = 0 Then
                                ddss.Open("Select * From Stock Where Pno1 = (" & Val(desc) & ") And (ExpDate > #" & Format(P_Date, "MM/dd/yyyy") & "# Or ExpDate is Null) Order BY entdate", pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                            Else
                                ddss.Open("Select * From Stock Where Pno1 = (" & Val(desc) & ") And Quantity >= (" & Val(Tamt1) & ") And (ExpDate > #" & Format(P_Date, "MM/dd/yyyy") & "# Or ExpDate Is Null) Order BY entdate", pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)

                            End If
                            CnT = ddss.RecordCount
                            If CnT > 0 Then
                                ' The free product's row carries zero billed quantity and the
                                ' whole amount in the free column, with its price and tax columns
                                ' set to zero or blank.
                                P_ListGrid.Rows = P_ListGrid.Rows + 1
                                t1 = P_ListGrid.Rows - 1
                                P_ListGrid.set_TextMatrix(t1, 0, basename)
                                P_ListGrid.set_TextMatrix(t1, 23, Val(desc))
                                P_ListGrid.set_TextMatrix(t1, 1, ddss.Fields("Batchno").Value)
                                P_ListGrid.set_TextMatrix(t1, 4, "0")
                                P_ListGrid.set_TextMatrix(t1, 5, Val(Tamt1))
                                P_ListGrid.set_TextMatrix(t1, 8, "0.00")
                                P_ListGrid.set_TextMatrix(t1, 7, "0.00")
                                P_ListGrid.set_TextMatrix(t1, 14, "0.00")
                                P_ListGrid.set_TextMatrix(t1, 9, " ")
                                P_ListGrid.set_TextMatrix(t1, 15, " ")
                                P_ListGrid.set_TextMatrix(t1, 16, "0.00")
                                P_ListGrid.set_TextMatrix(t1, 21, " ")
                                P_ListGrid.set_TextMatrix(t1, 18, " ")
                                P_ListGrid.set_TextMatrix(t1, 10, "0.00")
                                P_ListGrid.set_TextMatrix(t1, 11, "0.00")
                                P_ListGrid.set_TextMatrix(t1, 27, "0.00")
                                P_ListGrid.set_TextMatrix(t1, 22, "0.00")
                                P_ListGrid.set_TextMatrix(t1, 13, "0.00")
                                P_ListGrid.set_TextMatrix(t1, 250, "0.00")
                                ' Each free-product row adds one to the invoice's item count box.
                                P_TxtNitem.Text = Val(P_TxtNitem.Text) + 1
                                AS_NEW_COL_2 = AS_NEW_COL_2 + 1
                            Else
                                MsgBox(basename & ": Nill Stock(Free Product) ???", MsgBoxStyle.Information)
                            End If
                            ' The free-product recordset is closed on every pass so that it can be
                            ' reopened for the next code in the list.
                            ddss.Close()
                        End If
                    Next
                End If
            End If
        Else
            ' No unexpired batch exists at all; only the wording of the message depends on
            ' negative billing.
            If L_UptoDate = 1 Then
                MsgBox("Product :" & basename & " has no stock!" & vbCr & "Can not convert to Invoice.", MsgBoxStyle.Information, "Negative Stock")
            Else
                MsgBox("Product :" & basename & " has Nill Stock!" & vbCr & "Can not convert to Invoice.", MsgBoxStyle.Information, "Negative Stock")
            End If

        End If
        ' The main stock recordset is closed on every path, including after the early exit from
        ' the batch loop.
        dmr.Close()
    End Function


End Module
