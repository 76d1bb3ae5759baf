' Recalculates one purchase order grid row and then refreshes the form's totals. PurOrderCal reads
' the row's amount, discount and count columns from MSHFlexGrid1, derives an allocation amount,
' tax from TaxCal and a per-unit point value, and writes them back to columns 18, 20, 22, 23 and
' 35. It then calls dm_CalculateGross_Amount once for each of columns 18, 23, 22 and 20 to fill
' the four total text boxes, so the row is written before the totals are summed.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports System.Data.SqlClient
Imports ADODB
Imports PmsGuidSourceNet4v2
Imports System.Math

Partial Module Sk_ModOrder
    ''' <summary>
    ''' frmpur is late-bound, which needs Option Strict Off, so it must expose MSHFlexGrid1,
    ''' Command2 and the total text boxes; I_P is the grid row to recalculate.
    ''' </summary>
    Public Sub PurOrderCal(ByRef frmpur As Object, ByRef I_P As Short, SK_FrmOrder As SK_FrmOrder)
        'On Error Resume Next
        Dim Prd_Dis_Amt As Double
        Dim Special_Dis_Amt As Double
        Dim Allocation As Double
        Dim Net_Cost_Amt As Double
        Dim Prd_Excise_Amt As Double
        Dim schord As Double
        Dim Prdt_Excise As Double
        Dim Prd_VAT_Amt As Double
        Dim Vat_On_Cd_Prom As Double
        Dim cd_prom_amt As Double   '070312
        Dim Gross_Cost As Double
        Dim Prd_Dis_Per As Double
        Dim Specil_Dis_Per As Double
        Dim Prd_Excise_Rate As Single
        Dim Net_Cost As Double
        Dim Prdt_At_Sch_Amt As Double
        Dim Prd_Excise_At_Sch_Amt As Double
        Dim temp_Gross As Double
        Dim temp_Net As Double
        Dim Prdt_point As Double
        Dim rv As Double
        Dim prdtvat As Double

        ' Selects the taxplan1 index on the shared Mytable70 before TaxCal runs.
        Mytable70.Index = "taxplan1"

        Prd_Excise_Amt = CDbl(frmpur.MSHFlexGrid1.TextMatrix(I_P, 16))
        Prd_Dis_Amt = CDbl(frmpur.MSHFlexGrid1.TextMatrix(I_P, 17))
        Prd_Dis_Per = Val(frmpur.MSHFlexGrid1.TextMatrix(I_P, 4))
        Prdt_Excise = Val(frmpur.MSHFlexGrid1.TextMatrix(I_P, 5))
        ' Column 16 times column 4; for example 50 × 10 gives 500, which is later stored in column
        ' 18.
        Special_Dis_Amt = Prd_Excise_Amt * Prd_Dis_Per
        Prd_Excise_At_Sch_Amt = Specil_Dis_Per * Prd_Dis_Per
        Prdt_At_Sch_Amt = Prd_Excise_Amt * Prd_Dis_Per
        Allocation = Val(frmpur.MSHFlexGrid1.TextMatrix(I_P, 21))
        ' A zero or blank column 21 leaves schord at 0 and the rate passed to TaxCal at 0. With 5,
        ' schord = 500 × 5 / 100 = 25.00, rounded to two decimals through Format.
        If Allocation <> 0 Then

            schord = CDbl(Format(Special_Dis_Amt * Allocation / 100, "########0.00"))
            Prd_Excise_Rate = Allocation

        End If
        frmpur.MSHFlexGrid1.TextMatrix(I_P, 22) = schord

        prdtvat = TaxCal(Prd_Excise_Amt, Prd_Dis_Amt, Prd_Dis_Per, Prdt_Excise, Prd_Excise_Rate, frmpur.MSHFlexGrid1.TextMatrix(I_P, 19), Vat_On_Cd_Prom, 0, cd_prom_amt, 0, 0, 0, 0)
        frmpur.MSHFlexGrid1.TextMatrix(I_P, 20) = Format(Val(prdtvat), "########0.00")
        frmpur.MSHFlexGrid1.TextMatrix(I_P, 18) = Format(Val(Special_Dis_Amt), "########0.00")

        ' The sum of columns 4 and 5 divides the net row value; with 10 and 2 and a tax of 60,
        ' (500 + 60 − 25) / 12 ≈ 44.58.
        Prdt_point = (Special_Dis_Amt + prdtvat - schord) / (Prd_Dis_Per + Prdt_Excise)

        ' When columns 4 and 5 are both 0 and the division gave 0 or NaN, tax is recomputed for a
        ' count of 1 and the point becomes column 16 plus that tax.
        If (Prdt_point = 0 Or CStr(Prdt_point) = "NaN") And (Prd_Dis_Per = 0 And Prdt_Excise = 0) Then
            prdtvat = TaxCal(Prd_Excise_Amt, Prd_Dis_Amt, 1, 0, Prd_Excise_Rate, frmpur.MSHFlexGrid1.TextMatrix(I_P, 19), Vat_On_Cd_Prom, 0, cd_prom_amt, 0, 0, 0, 0)
            Prdt_point = Prd_Excise_Amt + prdtvat
        End If
        frmpur.MSHFlexGrid1.TextMatrix(I_P, 35) = DecimalUpto24Num(Val(Prdt_point))
        ' Column 23 rebuilds the row net from the point, for example 12 × 44.58 ≈ 535.00.
        frmpur.MSHFlexGrid1.TextMatrix(I_P, 23) = Format((Prd_Dis_Per + Prdt_Excise) * Val(CStr(Prdt_point)), "########0.00")

        ' The button caption picks the mode passed to dm_CalculateGross_Amount; any caption other
        ' than "&Accept" is summed in Modify mode.
        If frmpur.Command2.Text = "&Accept" Then
            rv = dm_CalculateGross_Amount("Accept", 18, SK_FrmOrder)
            frmpur.txtGrossAmt.Text = Format(Val(rv), "########0.00")
            rv = 0
            rv = dm_CalculateGross_Amount("Accept", 23, SK_FrmOrder)
            frmpur.txtGross.Text = Format(rv, "########0.00")
            rv = 0
            rv = dm_CalculateGross_Amount("Accept", 22, SK_FrmOrder)
            frmpur.txtPrdDis.Text = Format(Val(rv), "########0.00")
            rv = 0
            rv = dm_CalculateGross_Amount("Accept", 20, SK_FrmOrder)
            frmpur.txtProdTAx.Text = Format(Val(rv), "########0.00")
        Else
            rv = dm_CalculateGross_Amount("Modify", 18, SK_FrmOrder)
            frmpur.txtGrossAmt.Text = Format(Val(rv), "########0.00")
            rv = 0
            rv = dm_CalculateGross_Amount("Modify", 23, SK_FrmOrder)
            frmpur.txtGross.Text = Format(Val(rv), "########0.00")
            rv = 0
            rv = dm_CalculateGross_Amount("Modify", 22, SK_FrmOrder)
            frmpur.txtPrdDis.Text = Format(Val(rv), "########0.00")
            rv = 0
            rv = dm_CalculateGross_Amount("Modify", 20, SK_FrmOrder)
            frmpur.txtProdTAx.Text = Format(Val(rv), "########0.00")
        End If
        '''''''''''''''' calculate net cost
        Net_Cost_Amt = 0
        Net_Cost_Amt = Prd_Dis_Per * Prd_VAT_Amt
        Net_Cost_Amt = Net_Cost_Amt + Prd_Dis_Per * Net_Cost
        Net_Cost = 0
        Prd_VAT_Amt = 0
        Net_Cost_Amt = 0
        rv = 0
        prdtvat = 0
        schord = 0
        Allocation = 0
        Prdt_At_Sch_Amt = 0
        Specil_Dis_Per = 0
        Special_Dis_Amt = 0
        Prd_Excise_Amt = 0
        Prd_Dis_Per = 0
        Prdt_Excise = 0
        Prd_Excise_Rate = 0
        Gross_Cost = 0
        temp_Gross = 0
        Vat_On_Cd_Prom = 0
        Prd_Excise_At_Sch_Amt = 0
        cd_prom_amt = 0
        temp_Net = 0
        Prdt_point = 0
        Prd_Dis_Amt = 0
    End Sub

End Module
