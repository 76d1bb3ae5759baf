' Two routines read a purchase bill's item grid (frmpur.MSHFlexItemList) row by row and work out
' each line's cost per unit, then compare it with the rate in column 16. The per-unit cost is the
' rate in column 14 times the quantity in column 4, plus column 34, less a percentage amount taken
' on that total after subtracting column 20. This sum is then divided by the quantity plus column
' 5. MarginOnBillShort_PUR shows the bill totals and the margin percentage in a message box, and
' MarginOnBillShortAlert_PUR returns the percentage as its result. Both set the shared mytable8 to
' its "product1" index, and both stop with a prompt when the grid has no rows.
Partial Module Module15000
    Public Sub MarginOnBillShort_PUR(ByVal frmpur)
        ' With On Error Resume Next, any runtime error in a statement, such as a division by zero,
        ' skips that statement and carries on with the next one.
        On Error Resume Next
        Dim varBoldMode As Object
        Dim varPurchaseDisc As Object = New Object
        Dim varSaleDisc As Object = New Object
        Dim varMarginDisc As Object = New Object
        ' These are fixed 12-character buffers, so the RSet calls below right-align each figure to
        ' the same width in the message box.
        Dim strTemp1 As New Microsoft.VisualBasic.Compatibility.VB6.FixedLengthString(12)
        Dim strTemp2 As New Microsoft.VisualBasic.Compatibility.VB6.FixedLengthString(12)
        Dim strTemp3 As New Microsoft.VisualBasic.Compatibility.VB6.FixedLengthString(12)
        Dim sngProMarInPercent As Double
        Dim sngProMarInAmount As Double
        Dim sngTotGross As Double
        Dim sngBillCr As Double
        Dim sngBillXtraCess As Double
        Dim sngTotGstAmt As Double
        Dim sngTotBillVat As Double
        Dim sngperc As Double
        Dim sngTotDiscAmt As Double
        Dim sngTotBillPurch As Double
        Dim sngpurqty As Double
        Dim sngBillDisc As Double
        Dim sngBilFree As Double
        Dim sngLastRate As Double
        Dim rsbaasic As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim strBarcodeSended As String = String.Empty
        Dim Proper As Object
        Dim sngProfitMarginAmount As Double
        Dim sngTot As Double
        Dim sngProMarPercentAmount As Double
        Dim sngProMarAmount As Double
        Dim sngProMarInPercentAmount As Double
        Dim strTemp4 As New Microsoft.VisualBasic.Compatibility.VB6.FixedLengthString(12)
        Dim strTemp5 As New Microsoft.VisualBasic.Compatibility.VB6.FixedLengthString(12)
        Dim strTemp6 As New Microsoft.VisualBasic.Compatibility.VB6.FixedLengthString(12)
        Dim strTemp7 As New Microsoft.VisualBasic.Compatibility.VB6.FixedLengthString(12)
        mytable8.Index = "product1"
        Dim intPageNo As Double
        Dim intCount As Integer

        ' Only rows from 1 up to Rows-1 are read, and row 0 is never used. A grid with just one
        ' row passes this check, but the loop does nothing and every total stays zero.
        Dim intRow As Integer = frmpur.MSHFlexItemList.Rows
        If intRow <= 0 Then
            MsgBox("First Prepare The Bill", MsgBoxStyle.OkOnly) : Exit Sub : End If
        ' The three running totals are the column 16 value times the units, the per-unit cost
        ' times the units, and their difference. They build up across all the rows.
        intCount = 1 : intPageNo = 1 : sngProMarInPercentAmount = 0 : sngProMarAmount = 0 : sngProMarPercentAmount = 0 : sngTot = 0 : sngProfitMarginAmount = 0
        Do While intCount < intRow
            Dim sngNetRateBeforeDisc As Decimal
            Proper = Val(frmpur.MSHFlexItemList.TextMatrix(intCount, 38))
            sngNetRateBeforeDisc = Val(frmpur.MSHFlexItemList.TextMatrix(intCount, 16))
            strBarcodeSended = frmpur.MSHFlexItemList.TextMatrix(intCount, 1).Trim
            sngLastRate = Val(frmpur.MSHFlexItemList.TextMatrix(intCount, 14))
            sngBilFree = Val(frmpur.MSHFlexItemList.TextMatrix(intCount, 4))
            sngBillDisc = Val(frmpur.MSHFlexItemList.TextMatrix(intCount, 5))
            sngpurqty = sngBilFree
            ' For example, a rate of 10 in column 14 and a quantity of 5 in column 4 give 50.
            sngTotBillPurch = sngLastRate * sngBilFree
            sngTotDiscAmt = Val(frmpur.MSHFlexItemList.TextMatrix(intCount, 20))
            sngperc = Val(frmpur.MSHFlexItemList.TextMatrix(intCount, 7))
            sngTotBillVat = Val(frmpur.MSHFlexItemList.TextMatrix(intCount, 32))
            If sngperc <> 0 Then
                ' The percentage from column 7 is applied to the line total after the column 20
                ' amount is taken off. Format returns a string, and assigning it back to a Double
                ' rounds it to 2 decimals. For example, (50 - 0) * 5 / 100 = 2.50.
                sngTotGstAmt = Format(((sngTotBillPurch - sngTotDiscAmt) * sngperc / 100), "########0.00")
            Else
                sngBillXtraCess = 0 : sngTotGstAmt = sngBillXtraCess
            End If
            sngBillCr = 0
            sngBillCr = Val(frmpur.MSHFlexItemList.TextMatrix(intCount, 34))
            ' The divisor is the quantity plus column 5, not the quantity alone. For example, with
            ' column 34 = 3 and column 5 = 0: (50 + 3 - 2.50) / 5 = 10.10 per unit.
            sngTotGross = (sngTotBillPurch + sngBillCr - sngTotGstAmt) / (sngBilFree + sngBillDisc)
            ' Rounding to 2 decimals here means the totals below are built from the rounded
            ' per-unit value.
            sngProMarInAmount = sngTotGross : sngProMarInAmount = Format(Val(sngProMarInAmount), "########0.00")
            ' Continuing the example with 9 in column 16: 5 * 9 = 45 is added here, 5 * 10.10 =
            ' 50.50 on the next line, and 50.50 - 45 = 5.50 on the line after.
            sngProMarInPercentAmount = sngProMarInPercentAmount + (sngBilFree + sngBillDisc) * Val(sngNetRateBeforeDisc)
            sngProMarAmount = sngProMarAmount + (sngBilFree + sngBillDisc) * sngProMarInAmount
            sngProMarPercentAmount = sngProMarPercentAmount + sngProMarInAmount * (sngBilFree + sngBillDisc) - Val(sngNetRateBeforeDisc) * (sngBilFree + sngBillDisc)
            sngProMarInPercent = 0
            sngProMarInPercent = (sngProMarInAmount * (sngBilFree + sngBillDisc) - Val(sngNetRateBeforeDisc) * (sngBilFree + sngBillDisc)) / (Val(rsbaasic.Fields("netrate").Value.ToString) * (sngBilFree + sngBillDisc)) * 100
            sngProfitMarginAmount = sngProfitMarginAmount + sngProMarInPercent
            intPageNo = intPageNo + 1
            intCount = intCount + 1
        Loop
        intPageNo = intPageNo + 1
        ' The labels in the message box are Purchase Amount for the column 16 total, Sale Amount
        ' for the cost total, and Margin Amount for their difference.
        strTemp4.Value = RSet(Format((sngProMarInPercentAmount), "########0.00"), strTemp4.Value.Length)
        strTemp5.Value = RSet(Format((sngProMarAmount), "########0.00"), strTemp5.Value.Length)
        strTemp6.Value = RSet(Format((sngProMarPercentAmount), "########0.00"), strTemp6.Value.Length)
        ' The margin percentage is the difference over the column 16 total. For the example this
        ' gives 5.50 / 45 * 100 = 12.22.
        strTemp7.Value = RSet(Format((sngProMarPercentAmount / sngProMarInPercentAmount * 100), "########0.00"), strTemp7.Value.Length)
        intPageNo = intPageNo + 1
        strTemp1.Value = RSet(Format((varSaleDisc), "########0.00"), strTemp1.Value.Length)
        strTemp2.Value = RSet(Format((varMarginDisc), "########0.00"), strTemp2.Value.Length)
        strTemp3.Value = RSet(Format(((sngProMarPercentAmount - varMarginDisc) / (sngProMarInPercentAmount - varPurchaseDisc) * 100), "########0.00"), strTemp3.Value.Length)
        ' An Exclamation-style box has only an OK button, so the value stored from it carries no
        ' choice.
        varBoldMode = (MsgBox(" PROFIT MARGIN IN BILL " & Chr(13) & Chr(13) & "Purchase Amount :" & strTemp4.Value & Chr(13) & "Sale Amount        :" & strTemp5.Value & Chr(13) & "Margin Amount     :" & strTemp6.Value & Chr(13) & "Margin In %         :" & strTemp7.Value & " %", MsgBoxStyle.Exclamation))
    End Sub
    ''' <summary>
    ''' This function follows the same row rules and per-unit arithmetic as MarginOnBillShort_PUR,
    ''' but it returns the bill's margin percentage instead of showing it. If the grid is empty, it
    ''' shows the prompt and leaves its result unset.
    ''' </summary>
    Public Function MarginOnBillShortAlert_PUR(ByVal frmpur)
        On Error Resume Next
        Dim sngProMarInPercentPerPcs As Double
        Dim sngProMarInAmountPerPcs As Double
        Dim sngProMarInAmount As Double
        Dim sngXtraCess As Double
        Dim sngProMarAmount As Double
        Dim sngProMarInAmountAlertPcs As Double
        Dim sngXtraCessAmount As Double
        Dim sngPercentCalDisc As Double
        Dim sngTotalNetImpGstAftDisc As Double
        Dim sngPurchaseRateGross As Double
        Dim sngpurqty As Double
        Dim sngPRateDisc As Double
        Dim strBarcodeSended As String = String.Empty
        mytable8.Index = "product1"
        Dim intitemcode As Integer
        Dim sngDiscAmount As Double
        Dim sngProMarInPercent As Double
        Dim sngProMarInPercentLastPcs As Double
        Dim sngNetImpGstAfterDisc As Double
        Dim sngTotSbtGstAmtAfterDisc As Double
        Dim sngTotGstAmtAfterDIsc As Double
        Dim intPageNo, intCount As Integer
        Dim intRow As Integer = frmpur.MSHFlexItemList.Rows
        If intRow <= 0 Then
            MsgBox("First Prepare The Bill", MsgBoxStyle.OkOnly) : Exit Function : End If
        intCount = 1 : intPageNo = 1
        sngTotGstAmtAfterDIsc = 0 : sngTotSbtGstAmtAfterDisc = 0 : sngNetImpGstAfterDisc = 0 : sngProMarInPercentLastPcs = 0 : sngProMarInPercent = 0 : sngDiscAmount = 0
        Do While intCount < intRow
            Dim sngNetRateBeforeDisc As Decimal
            intitemcode = Val(frmpur.MSHFlexItemList.TextMatrix(intCount, 38))
            sngNetRateBeforeDisc = Val(frmpur.MSHFlexItemList.TextMatrix(intCount, 16))
            strBarcodeSended = frmpur.MSHFlexItemList.TextMatrix(intCount, 1).Trim
            sngPRateDisc = Val(frmpur.MSHFlexItemList.TextMatrix(intCount, 14))
            sngpurqty = Val(frmpur.MSHFlexItemList.TextMatrix(intCount, 4))
            sngPurchaseRateGross = Val(frmpur.MSHFlexItemList.TextMatrix(intCount, 5))
            sngDiscAmount = Val(frmpur.MSHFlexItemList.TextMatrix(intCount, 20))
            sngTotalNetImpGstAftDisc = sngPRateDisc * sngpurqty
            sngPercentCalDisc = Val(frmpur.MSHFlexItemList.TextMatrix(intCount, 7))
            sngXtraCessAmount = Val(frmpur.MSHFlexItemList.TextMatrix(intCount, 32))
            If sngPercentCalDisc <> 0 Then
                ' The percentage from column 7 is applied to the line total less column 20, and
                ' the result is rounded to 2 decimals through Format. A zero percentage
                ' contributes nothing.
                sngProMarInAmountAlertPcs = Format(((sngTotalNetImpGstAftDisc - sngDiscAmount) * sngPercentCalDisc / 100), "########0.00")
            Else
                sngProMarAmount = 0 : sngProMarInAmountAlertPcs = sngProMarAmount
            End If
            sngXtraCess = 0
            sngXtraCess = Val(frmpur.MSHFlexItemList.TextMatrix(intCount, 34))
            ' Per-unit cost = (rate × quantity + column 34 − percentage amount) / (quantity +
            ' column 5), matching the earlier routine.
            sngProMarInAmount = (sngTotalNetImpGstAftDisc + sngXtraCess - sngProMarInAmountAlertPcs) / (sngpurqty + sngPurchaseRateGross)
            sngProMarInAmountPerPcs = sngProMarInAmount : sngProMarInAmountPerPcs = Format(Val(sngProMarInAmountPerPcs), "########0.00")
            sngTotGstAmtAfterDIsc = sngTotGstAmtAfterDIsc + (sngpurqty + sngPurchaseRateGross) * Val(sngNetRateBeforeDisc)
            sngTotSbtGstAmtAfterDisc = sngTotSbtGstAmtAfterDisc + (sngpurqty + sngPurchaseRateGross) * sngProMarInAmountPerPcs
            sngNetImpGstAfterDisc = sngNetImpGstAfterDisc + sngProMarInAmountPerPcs * (sngpurqty + sngPurchaseRateGross) - Val(sngNetRateBeforeDisc) * (sngpurqty + sngPurchaseRateGross)
            sngProMarInPercentPerPcs = 0
            ' This gives each row's own margin against its column 16 value. For example, (50.50 -
            ' 45) / 45 * 100 = 12.22.
            sngProMarInPercentPerPcs = (sngProMarInAmountPerPcs * (sngpurqty + sngPurchaseRateGross) - Val(sngNetRateBeforeDisc) * (sngpurqty + sngPurchaseRateGross)) / (Val(sngNetRateBeforeDisc) * (sngpurqty + sngPurchaseRateGross)) * 100
            sngProMarInPercent = sngProMarInPercent + sngProMarInPercentPerPcs
            intPageNo = intPageNo + 1
            intCount = intCount + 1
        Loop
        intPageNo = intPageNo + 1
        ' The totals are rounded to 2 decimals before the final division, so the result comes from
        ' rounded figures.
        sngTotGstAmtAfterDIsc = Format(sngTotGstAmtAfterDIsc, "########0.00")
        sngTotSbtGstAmtAfterDisc = Format(sngTotSbtGstAmtAfterDisc, "########0.00")
        sngNetImpGstAfterDisc = Format(sngNetImpGstAfterDisc, "########0.00")
        ' The returned percentage comes from the bill totals, not from the per-row percentages.
        ' For the single-row example this is 5.50 / 45 * 100 = 12.22.
        sngProMarInPercent = Format((sngNetImpGstAfterDisc / sngTotGstAmtAfterDIsc * 100), "#######0.00")
        MarginOnBillShortAlert_PUR = sngProMarInPercent
    End Function
End Module
