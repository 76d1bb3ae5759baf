' Recalculates the cash discount on each line of a bill grid after one half of a two-part discount
' formula such as "5+2" is changed, then rebuilds the bill totals. For each grid row, the product
' table decides whether the row may be discounted. Rows that may not keep their saving and tax.
' Other rows get a new formula, saving, tax from pms.TaxCal_NET, and net rate and amount, all
' written back into the grid. The per-row savings and tax are summed, combined with other form
' totals, and rounded through pms.RoundT under the RoundedValue setting.
Option Strict Off
Option Explicit On

Imports System.Windows.Forms
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Access.Dao
Imports Newtonsoft.Json
Imports System.Net.Http
Imports System.Net.Http.Headers
Partial Module Module7
	
	''' <summary>
	''' OnTxtDis chooses which half of the formula target.Text replaces: 1 replaces the first part,
	''' and any other value replaces the second. Nothing changes unless the user answers Yes.
	''' </summary>
	Sub CashDisAfterBillFormSingle(ByRef asFrm As Object, ByRef target As Object, ByRef OnTxtDis As Double)
        ' Failing statements are skipped. If the product lookup finds no row, nodiscount stays 0
        ' and the row is treated as discountable.
        On Error Resume Next
        Dim AdvAdjust1 As Double
        Dim SSSS As Double
        Dim JJJJ As Double
        Dim LNETGSTAMT As Double
        Dim RndAdjust As Double
        Dim LNETBEFOREDISAMT As Double
        Dim Frstxtt As Double
        Dim Lineamt As Double
        Dim qty As Double
        Dim LNETAMntBill As Double
        Dim SavamtBill As Double
        Dim Flag_Less As Integer
        Dim vatamt As Double
        Dim mrp As Double
        Dim gstper As Double
        Dim FrmulaTendered As String
        Dim StrPer1 As String
        Dim StrPer2 As String
        Dim Flag_Add As Integer
        Dim Str As String
        Dim RsProd As Recordset
        Dim nodiscount As Integer
        Dim RowNo As Integer
        Dim Totlineigst As Double
        Dim Totlinesaving As Double
        Dim ss As Object
        Dim Msg As String
        Dim MsgStyle As Object = vbYesNo + vbQuestion
        Msg = Space(4) & "Are You Sure To Change Discount Structure ?"
        ss = MsgBox(Msg, MsgStyle)
        Totlinesaving = 0
        Totlineigst = 0
        If ss = vbYes Then
            pms.Mytable70.Index = "taxplan1"
            Dim rate As Double
            Dim discountamt As Single
            Dim lineamtnew As Double
            Dim LNETVATAMT As Double
            Dim gstamt As Double
            Dim vatper As String
            For RowNo = 0 To (asFrm.ListGrid.Rows - 1)
                nodiscount = 0
                RsProd = pms.Db.OpenRecordset("select product.nodiscount from product where pno1 = " & Val(asFrm.ListGrid.get_TextMatrix(RowNo, 23)).ToString.Trim, RecordsetTypeEnum.dbOpenDynaset)
                ' An empty field leaves nodiscount at 0.
                If RsProd.Fields("nodiscount").Value <> "" Then nodiscount = RsProd.Fields("nodiscount").Value
                If nodiscount > 0 Then
                    ' Rows that may not be discounted add their existing saving (column 14) and
                    ' tax (column 16) to the totals without any change.
                    Totlinesaving = Totlinesaving + Val(asFrm.ListGrid.get_TextMatrix(RowNo, 14))
                    Totlineigst = Totlineigst + Val(asFrm.ListGrid.get_TextMatrix(RowNo, 16))
                Else
                    Str = asFrm.ListGrid.get_TextMatrix(RowNo, 17)
                    ' The formula is split at the first "+". Without a "+", StrPer1 and StrPer2
                    ' keep whatever an earlier row set, because they are declared outside the
                    ' loop.
                    Flag_Add = InStr(Str, "+")
                    If Flag_Add > 0 Then
                        StrPer2 = Mid(Str, 1, Flag_Add - 1)
                        StrPer1 = Mid(Str, Flag_Add + 1)
                    End If
                    ' For example, with column 17 "5+2" and target "8", OnTxtDis 1 gives "8+2" and
                    ' any other value gives "5+8".
                    If OnTxtDis = 1 Then
                        asFrm.Text32.Text = Val(target.Text).ToString.Trim & "+" & Val(StrPer1).ToString.Trim
                        FrmulaTendered = Val(target.Text).ToString.Trim & "+" & Val(StrPer1).ToString.Trim
                    Else
                        asFrm.Text32.Text = Val(StrPer2).ToString.Trim & "+" & Val(target.Text).ToString.Trim
                        FrmulaTendered = Val(StrPer2).ToString.Trim & "+" & Val(target.Text).ToString.Trim
                    End If
                    ' Val stops reading at the "+", so only the first part is used here, for
                    ' example 8 from "8+2".
                    discountamt = Val(asFrm.Text32.Text)
                    gstper = 100
                    mrp = 0
                    If Not discountamt = 0 Then
                        ' Because gstper is 100 here, mrp ends up equal to discountamt, so vatamt
                        ' holds that percentage.
                        mrp = (discountamt / 100) * gstper
                    End If
                    vatamt = mrp
                    Flag_Less = 0
                    lineamtnew = 0
                    LNETVATAMT = 0
                    gstamt = 0
                    vatper = asFrm.ListGrid.get_TextMatrix(RowNo, 9)
                    SavamtBill = Val(asFrm.ListGrid.get_TextMatrix(RowNo, 14))
                    LNETAMntBill = Val(asFrm.ListGrid.get_TextMatrix(RowNo, 8))
                    ' The saving is the column 8 amount times the percentage, rounded to two
                    ' decimals by Format$. For example, 1000 at 8 gives 80.00.
                    SavamtBill = Format$(LNETAMntBill * vatamt / 100, "########0.00")
                    ' A nonzero rate in column 29 takes precedence over column 2.
                    If Not Val(asFrm.ListGrid.get_TextMatrix(RowNo, 29)) = 0 Then
                        rate = Val(asFrm.ListGrid.get_TextMatrix(RowNo, 29))
                    Else
                        rate = Val(asFrm.ListGrid.get_TextMatrix(RowNo, 2))
                    End If
                    gstamt = pms.TaxCal_NET(Val(asFrm.ListGrid.get_TextMatrix(RowNo, 3)), rate, Val(asFrm.ListGrid.get_TextMatrix(RowNo, 4)), Val(asFrm.ListGrid.get_TextMatrix(RowNo, 5)), discountamt, asFrm.ListGrid.get_TextMatrix(RowNo, 9), 0, 0, 0, 0, Val(asFrm.ListGrid.get_TextMatrix(RowNo, 18)), 0, 0, "", False)
                    asFrm.ListGrid.set_TextMatrix(RowNo, 16, Format$(gstamt, "########0.00"))
                    asFrm.ListGrid.set_TextMatrix(RowNo, 14, Format$(SavamtBill, "########0.00"))
                    asFrm.ListGrid.set_TextMatrix(RowNo, 7, Format$(vatamt, "########0.00###"))
                    asFrm.ListGrid.set_TextMatrix(RowNo, 17, FrmulaTendered)
                    If OnTxtDis = 1 Then
                        ' When the first part is edited, columns 30 and 31 are reset to 0.
                        asFrm.ListGrid.set_TextMatrix(RowNo, 30, "0")
                        asFrm.ListGrid.set_TextMatrix(RowNo, 31, "0")
                    End If
                    Totlinesaving = Totlinesaving + SavamtBill
                    Totlineigst = Totlineigst + gstamt
                    qty = Val(asFrm.ListGrid.get_TextMatrix(RowNo, 3))
                    Lineamt = Val(asFrm.ListGrid.get_TextMatrix(RowNo, 4))
                    Frstxtt = Val(asFrm.ListGrid.get_TextMatrix(RowNo, 5))
                    ' gstper is reused here to hold the gross value, quantity times column 4.
                    gstper = qty * Lineamt
                    ' The extra amounts in columns 13 and 25 are added to the saving only for the
                    ' net rate below. The totals already took the saving without them.
                    If Not Val(asFrm.ListGrid.get_TextMatrix(RowNo, 13)) = 0 Or Not Val(asFrm.ListGrid.get_TextMatrix(RowNo, 25)) = 0 Then
                        SavamtBill = Format$(Val(SavamtBill) + Val(asFrm.ListGrid.get_TextMatrix(RowNo, 13)) + Val(asFrm.ListGrid.get_TextMatrix(RowNo, 25)), "#######0.00")
                    End If
                    ' Net rate per unit is gross plus tax minus saving, divided by column 4 plus
                    ' column 5. For example, qty 2, column 4 = 100, column 5 = 0, tax 18 and
                    ' saving 20 give 198/100 = 1.98, and column 11 becomes 198.00.
                    LNETBEFOREDISAMT = (gstper + gstamt - SavamtBill) / (Lineamt + Frstxtt)
                    RndAdjust = Format$(LNETBEFOREDISAMT, "########0.00##")
                    RndAdjust = Val(RndAdjust)
                    asFrm.ListGrid.set_TextMatrix(RowNo, 10, Format$(RndAdjust, "#######0.00##"))
                    asFrm.ListGrid.set_TextMatrix(RowNo, 11, Format$(RndAdjust * (Lineamt + Frstxtt), "#######0.00"))
                End If
            Next

            ' gstper is reused a third time, here for the value in Text12.
            gstper = Val(asFrm.Text12.Text)
            LNETGSTAMT = Val(asFrm.Text31.Text)
            JJJJ = Val(asFrm.Text10.Text)
            SSSS = Val(asFrm.ExAText.Text)
            asFrm.Text4.Text = Format(Totlinesaving, "########0.00")
            asFrm.Text40.Text = Format(Totlineigst, "########0.00")
            AdvAdjust1 = 0
            ' Total is Text12 minus savings plus line tax minus Text10 plus Text31 plus ExAText.
            ' For example, 1000 - 80 + 36 - 0 + 0 + 0 = 956.00.
            AdvAdjust1 = Format(gstper - Totlinesaving + Totlineigst - JJJJ + LNETGSTAMT + SSSS, "########0.00")
            ' Settings 1 and 2 show the round-off difference. Any other value shows 0.00, but
            ' Text14 below is still passed through RoundT.
            If pms.Mytable328.Fields("RoundedValue").Value = 0 Then
                asFrm.Text52.Text = "0.00"
            ElseIf pms.Mytable328.Fields("RoundedValue").Value = 1 Then
                asFrm.Text52.Text = Format(pms.RoundT(AdvAdjust1, "RoundedValue") - AdvAdjust1, "########0.00")
            ElseIf pms.Mytable328.Fields("RoundedValue").Value = 2 Then
                asFrm.Text52.Text = Format(pms.RoundT(AdvAdjust1, "RoundedValue") - AdvAdjust1, "########0.00")
            Else
                asFrm.Text52.Text = "0.00"
            End If
            asFrm.Text14.Text = Format(pms.RoundT(AdvAdjust1, "RoundedValue"), "########0.00")
        End If
    End Sub
End Module
