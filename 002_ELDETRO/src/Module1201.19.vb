' Saves, clears and calculates the entries of a return document held in Form1201. TinReturnCalAdd
' works out the tax figures for the line being entered and writes them back to the form.
' TinReturnAdd stores the grid rows in the TinReturndetail table under the number in Text26. For
' Purchase Return rows it lowers the matching stock record, found by product number and batch, by
' quantity plus free quantity; when an existing document is modified, those old reductions are
' first added back and the old rows deleted. TinReturnClear empties the entry fields, the grid and
' the multi-unit table so the next document starts blank. Every routine runs under On Error Resume
' Next, so a failing statement is skipped rather than stopping the routine.
Option Strict Off
Option Explicit On
Imports ADODB
Imports VB = Microsoft.VisualBasic
Imports Microsoft.Office.Interop
Imports Dao = Microsoft.Office.Interop.Access.Dao
Imports DateFormatDll
Partial Module Module1201

    ''' <summary>
    ''' Writes the form's grid to TinReturndetail under one credit number and keeps stock in step.
    ''' The Command2 caption decides whether the old rows are removed first (Modify) or the document
    ''' is new (Accept).
    ''' </summary>
    Public Sub TinReturnAdd(ByRef frmTIN As Form1201)
        On Error Resume Next

        Dim pno As Integer
        Dim spos As Integer
        Dim value As String = String.Empty
        Dim cnt As Integer
        Dim i As Integer
        Dim j As Integer
        Dim bt As String = String.Empty
        Dim pno1, creditno As Object
        Dim scheme As String = String.Empty
        pms.Mytable3.Index = "party1"
        pms.Mytable8.Index = "product1"
        pms.Mytable2.Index = "stock1"
        Dim rsTin, rs As Dao.Recordset
        Dim STR As String = String.Empty
        ' In Modify mode the previous rows for this number are undone before the grid is saved
        ' again, so re-saving does not deduct stock twice. An empty Text26 ends the routine with
        ' nothing changed.
        If frmTIN.Command2.Text = "&Modify" Then
            scheme = frmTIN.Text26.Text
            If scheme = "" Then Exit Sub
            creditno = scheme
            ' Quotes inside the number are doubled so the SQL literal stays intact.
            STR = "select TinReturndetail.* from TinReturndetail where creditno ='" & Trim(creditno.ToString()).Replace("'", "''") & "'"
            pms.mytemp = pms.Db.OpenRecordset(STR, Dao.RecordsetTypeEnum.dbOpenDynaset)
            If pms.mytemp.RecordCount > 0 Then
                pms.mytemp.MoveFirst()
                While Not pms.mytemp.EOF
                    ' Only status F rows, saved from Purchase Return lines, took stock out, so
                    ' only they put quantity plus free quantity back. For example, a row with 10
                    ' and 2 free raises the batch's stock by 12.
                    If (pms.mytemp.Fields("status").Value = "F") Then
                        pno1 = pms.mytemp.Fields("pno1").Value
                        bt = pms.mytemp.Fields("batchno").Value
                        rs = pms.Db.OpenRecordset("select stock.* from stock where pno1 =" & Trim(pno1.ToString()) & " and batchno ='" & Trim(bt).Replace("'", "''") & "'", Dao.RecordsetTypeEnum.dbOpenDynaset)
                        ' A missing stock record is skipped with GoTo, but the detail row is still
                        ' deleted below.
                        If rs.RecordCount < 1 Then
                            GoTo del
                        End If
                        rs.Edit()
                        rs.Fields("quantity").Value = rs.Fields("quantity").Value + (pms.mytemp.Fields("quantity").Value + pms.mytemp.Fields("quantityfree").Value)
                        rs.Update(1)
                    End If
del:
                    ' Every old detail row for the number is deleted whatever its status, and
                    ' MoveNext then steps past the deleted record.
                    pms.mytemp.Delete()
                    pms.mytemp.MoveNext()
                End While
            End If
RETN:
        Else
            ' For Accept the credit number is taken straight from Text26; any other caption leaves
            ' it Nothing.
            If frmTIN.Command2.Text = "&Accept" Then
                creditno = frmTIN.Text26.Text
            End If
        End If
        cnt = frmTIN.ListGrid2.Rows
        ' The recordset is opened over the whole table only so that new rows can be appended with
        ' AddNew.
        rsTin = pms.Db.OpenRecordset("select Tinreturndetail.* from Tinreturndetail", Dao.RecordsetTypeEnum.dbOpenDynaset)
        For i = 0 To cnt - 1
            ' Rows whose type cell is blank are skipped entirely.
            If frmTIN.ListGrid2.get_TextMatrix(i, 0).Trim() = "" Then Continue For
            rsTin.AddNew()
            rsTin.Fields("creditno").Value = creditno
            frmTIN.ListGrid2.Row = i
            value = frmTIN.ListGrid2.get_TextMatrix(i, 1)
            If value = "" Then
                Continue For
            End If
            ' The product number is the text after the last space in column 1. For example, "Tab X
            ' 10s 245" gives LastIndexOf 9, spos 10 and pno 245. With no space, spos is 0 and Val
            ' reads the whole text.
            spos = value.LastIndexOf(" ") + 1
            pno = Val(value.Substring(spos))
            ' The type label maps to a one-letter status: Purchase Return F, Breakage B, Expired
            ' E, Price Diff. P. Any other label leaves status unset.
            If frmTIN.ListGrid2.get_TextMatrix(i, 0).Trim() = "Purchase Return" Then
                rsTin.Fields("status").Value = "F"
            ElseIf frmTIN.ListGrid2.get_TextMatrix(i, 0).Trim() = "Breakage" Then
                rsTin.Fields("status").Value = "B"
            ElseIf frmTIN.ListGrid2.get_TextMatrix(i, 0).Trim() = "Expired" Then
                rsTin.Fields("status").Value = "E"
            ElseIf frmTIN.ListGrid2.get_TextMatrix(i, 0).Trim() = "Price Diff." Then
                rsTin.Fields("status").Value = "P"
            End If
            rsTin.Fields("pno1").Value = pno
            rsTin.Fields("batchno").Value = frmTIN.ListGrid2.get_TextMatrix(i, 2)
            ' Numeric cells pass through Val, so blank or non-numeric text becomes 0. Format with
            ' ########0.00 then stores two decimals, so 5 becomes 5.00.
            rsTin.Fields("mrp").Value = Format(Val(frmTIN.ListGrid2.get_TextMatrix(i, 3)), "########0.00")
            rsTin.Fields("quantity").Value = Val(frmTIN.ListGrid2.get_TextMatrix(i, 4))
            rsTin.Fields("quantityfree").Value = Val(frmTIN.ListGrid2.get_TextMatrix(i, 5))
            rsTin.Fields("scheme").Value = frmTIN.ListGrid2.get_TextMatrix(i, 6)
            rsTin.Fields("rate1").Value = Format(Val(frmTIN.ListGrid2.get_TextMatrix(i, 7)), "#########0.00")
            rsTin.Fields("discountper").Value = Format(Val(frmTIN.ListGrid2.get_TextMatrix(i, 8)), "#####0.00")
            rsTin.Fields("amount").Value = Format(Val(frmTIN.ListGrid2.get_TextMatrix(i, 9)), "########0.00")
            rsTin.Fields("rate2").Value = Format(Val(frmTIN.ListGrid2.get_TextMatrix(i, 10)), "########0.00")
            ' The expiry cell is parsed with CDate and stored as day/month/year when
            ' pms.UseDateInDMY is set, otherwise as month/year only.
            rsTin.Fields("expdate").Value = Format(CDate(frmTIN.ListGrid2.get_TextMatrix(i, 11)), If(pms.UseDateInDMY, "dd/MM/yyyy", "MM/yyyy"))
            rsTin.Fields("taxtype").Value = frmTIN.ListGrid2.get_TextMatrix(i, 12)
            rsTin.Fields("batchtoprint").Value = frmTIN.ListGrid2.get_TextMatrix(i, 13)
            rsTin.Fields("godownname").Value = frmTIN.ListGrid2.get_TextMatrix(i, 14)
            rsTin.Fields("taxamount").Value = Format(Val(frmTIN.ListGrid2.get_TextMatrix(i, 15)), "########0.00")
            rsTin.Fields("packing").Value = frmTIN.ListGrid2.get_TextMatrix(i, 16)
            rsTin.Fields("discount").Value = Val(frmTIN.ListGrid2.get_TextMatrix(i, 17))
            rsTin.Fields("productpos").Value = Val(frmTIN.ListGrid2.get_TextMatrix(i, 18))

            ' Purchase Return rows lower the matching batch's stock by quantity plus free, the
            ' mirror of the restore done in Modify. For example, 10 plus 2 free on a stock of 50
            ' leaves 38. If no stock record matches, only the detail row is written.
            If frmTIN.ListGrid2.get_TextMatrix(i, 0) = "Purchase Return" Then
                pno1 = pno
                bt = frmTIN.ListGrid2.get_TextMatrix(i, 2)
                rs = pms.Db.OpenRecordset("select stock.* from stock where pno1 =" & Trim(pno1.ToString()) & " and batchno ='" & Trim(bt).Replace("'", "''") & "'", Dao.RecordsetTypeEnum.dbOpenDynaset)
                If rs.RecordCount > 0 Then
                    rs.Edit()
                    rs.Fields("quantity").Value = rs.Fields("quantity").Value - (Val(frmTIN.ListGrid2.get_TextMatrix(i, 4)) + Val(frmTIN.ListGrid2.get_TextMatrix(i, 5)))
                    rs.Update(1)
                End If
            End If
            ' Commits the new detail row once all its fields, and any stock change, are set.
            rsTin.Update(1)

        Next i


        ' Multi-unit data in dtMUnitTIN_F5 is saved for sector 5 or when the form uses multiple
        ' units. The third argument is 0 for Accept and 1 otherwise; the other arguments are the
        ' same in both calls.
        If pms.sectorId = 5 Or frmTIN.useMultiUnit = 1 Then
            Dim objMultiUnit As pmsClsMultiUnit_UC = New pmsClsMultiUnit_UC
            If frmTIN.Command2.Text = "&Accept" Then

                objMultiUnit.dmAcceptMultiUnit(frmTIN.dtMUnitTIN_F5, frmTIN.Text26.Text, 0, 3202, 1, False)
            Else
                objMultiUnit.dmAcceptMultiUnit(frmTIN.dtMUnitTIN_F5, frmTIN.Text26.Text, 1, 3202, 1, False)
            End If
        End If
        ' Clears the product position box so the next entry starts without one.
        frmTIN.txtProdPosReturn.Text = ""

Adi:
        ' Resets every local to its default value before returning.
        pno = Nothing
        spos = Nothing
        value = Nothing
        cnt = Nothing
        i = Nothing
        j = Nothing
        bt = Nothing
        pno1 = Nothing
        creditno = Nothing
        scheme = Nothing
        rsTin = Nothing
        STR = Nothing
        rs = Nothing

    End Sub


    ''' <summary>
    ''' Returns the entry fields, the grid, the multi-unit table and its controls to empty, leaving
    ''' the form ready for a new return.
    ''' </summary>
    Public Sub TinReturnClear(ByRef frmTIN As Form1201)
        On Error Resume Next

        frmTIN.Combo13.Text = ""
        frmTIN.Combo8.Text = ""
        frmTIN.Text71.Text = ""
        frmTIN.Text74.Text = ""
        frmTIN.Text77.Text = ""
        frmTIN.Text76.Text = ""
        frmTIN.Text72.Text = ""
        frmTIN.Text68.Text = ""
        frmTIN.Text75.Text = ""
        ' The mask is removed before the text is emptied and then restored as ##/####, so the box
        ' is blank yet still holds the two-digit and four-digit pattern for the next entry.
        frmTIN.MaskEdBox1.Mask = ""
        frmTIN.MaskEdBox1.Text = ""
        frmTIN.MaskEdBox1.Mask = "##/####"
        frmTIN.Text73.Text = ""
        frmTIN.Text85.Text = ""
        frmTIN.Text79.Text = ""
        frmTIN.Text70.Text = ""
        frmTIN.Text78.Text = ""
        frmTIN.Combo11.Text = ""
        frmTIN.Combo15.Text = ""
        frmTIN.txtProdPosReturn.Text = ""

        frmTIN.Text69.Text = ""
        frmTIN.Text67.Text = ""

        frmTIN.Text666.Text = ""
        ' Clears the grid's contents and structure and sets its row count to 0, so a later save
        ' loop over Rows finds nothing left over.
        frmTIN.ListGrid2.Clear()
        frmTIN.ListGrid2.ClearStructure()
        frmTIN.ListGrid2.Rows = 0

        ' Also empties the multi-unit table and the three entry boxes of the multi-unit control,
        ' so no unit data carries into the next document.
        frmTIN.dtMUnitTIN_F5.Rows.Clear()

        frmTIN.PmsUCMultiUnit2.txtQty.Clear()
        frmTIN.PmsUCMultiUnit2.txtFree.Clear()
        frmTIN.PmsUCMultiUnit2.txtMRpl.Clear()

    End Sub

    ''' <summary>
    ''' Computes the taxable amount, item tax and calculated tax for the line being entered and
    ''' writes them to Text68, Text73 and Text69. When allowTaxCalOn is True, pms.TaxCal_NET is used
    ''' and its detail is stored against ProdPosition; otherwise pms.TaxCal is used and no detail is
    ''' stored.
    ''' </summary>
    Public Sub TinReturnCalAdd(ByRef frmTIN As Form1201, Optional ProdPosition As Integer = 0, Optional allowTaxCalOn As Boolean = False)
        On Error Resume Next

        Dim taxplan As String

        Dim nonetary As Double
        Dim monetary As Double
        Dim mrp As Double
        Dim nrate As Double
        Dim rateAfterD As Double
        Dim rate As Double
        Dim itemDisc As Double
        Dim disc As Double
        Dim taxItem As Double
        Dim Pack As Double
        Dim mon As String = String.Empty
        Dim Batch As String = String.Empty
        Dim pno, pno1 As Object
        Dim quantity As Double
        Dim costprice As Double
        Dim taxCalAmount As Double
        Dim amount As Double
        Dim Afield As Double
        Dim Free As Double
        Dim Qty As Double
        Dim value As String
        Dim location As Integer
        Dim cnt As Integer
        Dim salecost As Double
        Dim packqty As Double
        Dim packFree As Double
        Dim pricediff As Double
        Dim taxamount As Double
        Dim Ex As Double
        Dim yyy As String = String.Empty

        Ex = 0
        ' A positive result from MrpInclusiveRate replaces the rate in Text76 before it is read
        ' below; zero or less keeps the typed rate.
        Ex = MrpInclusiveRate(Val(frmTIN.Text81.Text), frmTIN.Combo11.Text)
        If Ex > 0 Then
            frmTIN.Text76.Text = Ex
        End If

        pms.Mytable70.Index = "taxplan1"
        Qty = Val(frmTIN.Text74.Text)
        Free = Val(frmTIN.Text84.Text)
        rate = Val(frmTIN.Text76.Text)
        mrp = Val(frmTIN.Text75.Text)
        mon = frmTIN.Combo11.Text
        pms.Mytable8.Index = "product1"
        ' Looks the product up by the number cut from Combo8 and takes its pack size as pack1
        ' times pack2.
        pno1 = Cutting(frmTIN.Combo8)
        pms.Mytable8.Seek("=", pno1)
        If Not pms.Mytable8.NoMatch Then
            Pack = pms.Mytable8.Fields.Item("pack1").Value * pms.Mytable8.Fields.Item("pack2").Value

        End If

        ' Purchase Return, Expired and Breakage share one rule: the taxable amount comes from the
        ' rate and the quantity.
        If frmTIN.Combo13.Text = "Purchase Return" Or frmTIN.Combo13.Text = "Expired" Or frmTIN.Combo13.Text = "Breakage" Then
            value = frmTIN.Text77.Text
            ' With Text77 blank, the whole rate times quantity is taxable, so rate 10 and Qty 5
            ' gives 50.
            If value = "" Then
                taxamount = rate * Qty
            Else
                ' Text77 holds two parts joined by '+', and only the first part's share of the
                ' rate is taxable. For example, "60+40" gives location 3, nonetary 60, monetary 40
                ' and costprice 100, so with rate 10 and Qty 5 taxamount is (60*10/100)*5 = 30.
                location = InStr(value, "+")

                'POSITION OF + SIGN
                cnt = value.Trim().Length

                'FOR TO OBTAIN MONETARY VALUES AND NON MONETARY VALUES
                nonetary = Val(Mid(value, 1, location - 1))
                monetary = Val(Mid(value, location + 1, cnt))
                costprice = nonetary + monetary

                taxamount = (nonetary * rate / costprice) * Qty
            End If
            ' Item tax is the percent in Text72 of the taxable amount, so 30 at 5 gives 1.5.
            taxItem = taxamount * Val(frmTIN.Text72.Text) / 100
            If allowTaxCalOn = False Then
                ' The taxable amount is passed as a per-unit figure by dividing by the quantity in
                ' Text74, together with Text81, quantity, free quantity, the percent and the
                ' Combo11 text.
                taxCalAmount = pms.TaxCal(taxamount / Val(frmTIN.Text74.Text), Val(frmTIN.Text81.Text), Val(frmTIN.Text74.Text), Val(frmTIN.Text84.Text), Val(frmTIN.Text72.Text), frmTIN.Combo11.Text, 0, 0, 0, 1, 0, 0, 0)
            Else
                Dim ProdPos As Int16 = 0
                Dim ProdPosN As Int64 = 0

                ' The product number after the last space in Combo8 is extracted as in
                ' TinReturnAdd. The prcaltaxDet string given to TaxCal_NET is then handed on to
                ' pmsSetTaxDetails with ProdPosition under the TINRET tag.
                ProdPos = CInt(frmTIN.Combo8.Text.Trim().LastIndexOf(" ") + 1)
                ProdPosN = CInt(Val(frmTIN.Combo8.Text.Substring(ProdPos)))
                Dim prcaltaxDet As String = String.Empty
                taxCalAmount = pms.TaxCal_NET(taxamount / Val(frmTIN.Text74.Text), Val(frmTIN.Text81.Text), Val(frmTIN.Text74.Text), Val(frmTIN.Text84.Text), Val(frmTIN.Text72.Text), frmTIN.Combo11.Text, 0, 0, 0, 1, 0, 0, 0, prcaltaxDet, True)
                pmsSetTaxDetails(frmTIN.pmsFrmTaxDetail_TINRET, "TINRET", frmTIN.Text26.Text.Trim(), frmTIN.Text45.Text, frmTIN.Combo8.Text, ProdPosN, frmTIN.Text71.Text, ProdPosition, prcaltaxDet)
            End If

            ' Results are shown with two decimals; this branch applies no rounding beyond Format.
            frmTIN.Text69.Text = Format(taxCalAmount, "########0.00")
            frmTIN.Text73.Text = Format(taxItem, "########0.00")
            frmTIN.Text68.Text = Format(taxamount, "########0.00")
        Else
            ' For Price Diff., the taxable amount is the gap between MRP and rate over the
            ' quantity. For example, mrp 12, rate 10 and Qty 3 give 36 - 30 = 6. The tax routines
            ' here take the per-unit gap, Text75 minus Text76, directly.
            If frmTIN.Combo13.Text = "Price Diff." Then
                salecost = mrp * Qty
                costprice = rate * Qty

                taxamount = salecost - costprice
                taxItem = taxamount * Val(frmTIN.Text72.Text) / 100
                If allowTaxCalOn = False Then
                    taxCalAmount = pms.TaxCal(Val(frmTIN.Text75.Text) - Val(frmTIN.Text76.Text), Val(frmTIN.Text81.Text), Val(frmTIN.Text74.Text), Val(frmTIN.Text84.Text), Val(frmTIN.Text72.Text), frmTIN.Combo11.Text, 0, 0, 0, 1, 0, 0, 0)
                Else

                    Dim ProdPos As Int16 = 0
                    Dim ProdPosN As Int64 = 0

                    ProdPos = CInt(frmTIN.Combo8.Text.Trim().LastIndexOf(" ") + 1)
                    ProdPosN = CInt(Val(frmTIN.Combo8.Text.Substring(ProdPos)))
                    Dim prcaltaxDet As String = String.Empty

                    taxCalAmount = pms.TaxCal_NET(Val(frmTIN.Text75.Text) - Val(frmTIN.Text76.Text), Val(frmTIN.Text81.Text), Val(frmTIN.Text74.Text), Val(frmTIN.Text84.Text), Val(frmTIN.Text72.Text), frmTIN.Combo11.Text, 0, 0, 0, 1, 0, 0, 0, prcaltaxDet, True)
                    pmsSetTaxDetails(frmTIN.pmsFrmTaxDetail_TINRET, "TINRET", frmTIN.Text26.Text.Trim(), frmTIN.Text45.Text, frmTIN.Combo8.Text, ProdPosN, frmTIN.Text71.Text, ProdPosition, prcaltaxDet)

                End If

                frmTIN.Text69.Text = Format(taxCalAmount, "########0.00")
                frmTIN.Text73.Text = Format(taxItem, "########0.00")
                ' Only this branch rounds the taxable amount to a whole number before display.
                ' Math.Round sends halves to the even neighbour, so 6.5 shows as 6.00.
                taxamount = Math.Round(taxamount)
                frmTIN.Text68.Text = Format(taxamount, "########0.00")
            End If
        End If
        ' Locals are reset to their defaults; the results live only in the form's text boxes.
        mrp = Nothing
        rate = Nothing
        taxCalAmount = Nothing
        nrate = Nothing
        rateAfterD = Nothing
        itemDisc = Nothing
        disc = Nothing
        cnt = Nothing
        location = Nothing

        value = Nothing
        monetary = Nothing
        pno = Nothing
        pno1 = Nothing
        nonetary = Nothing
        Pack = Nothing
        quantity = Nothing
        costprice = Nothing
        amount = Nothing
        taxamount = Nothing
        Afield = Nothing
        Free = Nothing
        Qty = Nothing


    End Sub

End Module
