' Two routines for a credit-note form, both working directly on the Form12 controls passed in.
' CreditCalAdd works out one line's amount, discount and tax from the rate, quantity and percent
' boxes, using the entry type in Text43 to pick the formula, and writes the results into Text4,
' Text20 and Text8. CreditCheck validates the form before it is accepted and returns 2 at the
' first failing check, usually after a message box and a focus move. It uses the shared pms.Db
' connection for the parameter and credit tables, and G_Con for the adjustment lookup.
Imports System.Data.OleDb
Imports Microsoft.Office.Interop
Partial Module Module16
    Public Sub CreditCalAdd(ByVal frmCrd As Form12, Optional ByRef GetTaxDetailsjk As String = "")
        ' With this, a failing statement does not stop the routine; execution moves on to the next
        ' line.
        On Error Resume Next
        Dim TradingMRPTmp As Double


        Dim Trading As Double
        Dim DisRatio As Integer
        Dim ItemPostRs As Integer
        Dim WeightNo As String = String.Empty
        Dim MRPPostDisAmt As String = String.Empty
        Dim MRPTmp As Double
        Dim TaxCal As Double
        Dim RateTemp As Double, Qty As Double, RatePost As Double, ItemAmount As Double, DiscountAmt As Double, scheme As Double
        Dim TmpAmount As Double, TotalPostDisAmt As Double, RateDis As Double, WeightNoAmount As String = String.Empty
        RateTemp = 0
        ' Text10 is replaced only when MrpInclusiveRate gives a positive rate, and RatePost below
        ' reads Text10 afterwards, so this step must come first.
        RateTemp = MrpInclusiveRate(Val(frmCrd.Text21.Text), frmCrd.Text50.Text)
        If RateTemp > 0 Then frmCrd.Text10.Text = CStr(RateTemp)

        Qty = Val(frmCrd.Text3.Text)
        scheme = Val(frmCrd.Text26.Text)
        RatePost = Val(frmCrd.Text10.Text)
        TradingMRPTmp = Val(frmCrd.Text9.Text)

        MRPPostDisAmt = frmCrd.Text50.Text
        Dim TaxableRate As Double
        ' Entry types other than these three and "Price Diff." leave Text4, Text20 and Text8
        ' unchanged.
        If frmCrd.Text43.Text = "Sale Return" Or frmCrd.Text43.Text = "Expired" Or frmCrd.Text43.Text = "Breakage" Then
            WeightNo = frmCrd.Text11.Text
            ' Example: RatePost 50 and Qty 4 give ItemAmount 200, and Text14 = 10 gives
            ' DiscountAmt 20.
            ItemAmount = RatePost * Qty
            DiscountAmt = ItemAmount * Val(frmCrd.Text14.Text) / 100
            TaxableRate = 0
            ' This guard avoids dividing by a zero quantity; TaxableRate stays 0 in that case. In
            ' the example above it is 200 / 4 = 50.
            If Val(frmCrd.Text3.Text) > 0 Then
                TaxableRate = ItemAmount / Val(frmCrd.Text3.Text)
            End If
            TaxCal = TaxCal_NET(Val(TaxableRate), Val(frmCrd.Text21.Text), Val(frmCrd.Text3.Text), Val(frmCrd.Text26.Text), Val(frmCrd.Text14.Text), frmCrd.Text50.Text, 0, 0, 0, 0, 0, 0, 0, GetTaxDetailsjk, True)
            ' The format gives two decimals and no thousands separator, for example 1234.5 becomes
            ' "1234.50".
            frmCrd.Text4.Text = Format(TaxCal, "########0.00")
            frmCrd.Text20.Text = Format(DiscountAmt, "########0.00")
            frmCrd.Text8.Text = Format(ItemAmount, "########0.00")
        ElseIf frmCrd.Text43.Text = "Price Diff." Then
            ' Only the difference between the two rates counts here. Example: Text9 60, Text10 50
            ' and Qty 4 give 240 - 200 = 40, and the per-unit difference of 10 is passed to
            ' TaxCal_NET.
            TotalPostDisAmt = TradingMRPTmp * Qty
            Trading = RatePost * Qty
            ItemAmount = TotalPostDisAmt - Trading
            DiscountAmt = ItemAmount * Val(frmCrd.Text14.Text) / 100
            TaxCal = TaxCal_NET(Val(frmCrd.Text9.Text) - Val(frmCrd.Text10.Text), Val(frmCrd.Text21.Text), Val(frmCrd.Text3.Text), Val(frmCrd.Text26.Text), Val(frmCrd.Text14.Text), frmCrd.Text50.Text, 0, 0, 0, 0, 0, 0, 0, GetTaxDetailsjk, True)
            frmCrd.Text4.Text = Format(TaxCal, "########0.00")
            frmCrd.Text20.Text = Format(DiscountAmt, "########0.00")
            frmCrd.Text8.Text = Format(ItemAmount, "########0.00")
        End If

        TmpAmount = Nothing
        Trading = Nothing
        TaxCal = Nothing
        ItemPostRs = Nothing
        MRPTmp = Nothing
        RateTemp = Nothing
        Qty = Nothing
        RatePost = Nothing
        ItemAmount = Nothing
        DiscountAmt = Nothing
        WeightNo = Nothing
        MRPPostDisAmt = Nothing
        scheme = Nothing
        DisRatio = Nothing
        TotalPostDisAmt = Nothing
        RateDis = Nothing
        WeightNoAmount = Nothing
        TradingMRPTmp = Nothing
        TaxableRate = Nothing


    End Sub
    ''' <summary>
    ''' Returns 2 when the credit note must be rejected. Otherwise it returns the result of the
    ''' first DateCheck call.
    ''' </summary>
    Public Function CreditCheck(ByVal frmCrd As Form12)
        On Error Resume Next
        Dim R As Integer
        Dim rsAdjDetailD As Access.Dao.Recordset
        Dim msg As MsgBoxResult
        Dim Bcode As String = String.Empty
        Dim RSCredit As Access.Dao.Recordset
        Dim SearchCredit As String = String.Empty
        Dim ews As String = String.Empty
        Dim R1 As Integer = 0

        ' The date result is kept here, but a rejection from it takes effect only after the in-use
        ' check below.
        CreditCheck = DateCheck(frmCrd.Text1)
        ' The key combines "credit" with the credit number, and the window handle is passed as
        ' well.
        If asCheckUsedInvoice("credit" & frmCrd.Text6.Text, frmCrd.Handle.ToInt32.ToString) Then
            MsgBox("Current Invoice is being used by another window or another user!" & vbCr & "Operation denied.", MsgBoxStyle.Information, "Invalid Operation")
            CreditCheck = 2
            Exit Function
        End If
        If CreditCheck > 0 Then CreditCheck = 2 : Exit Function
        ews = "select * from parameter"
        rsAdjDetailD = pms.Db.OpenRecordset(ews, Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        ' The adjustment lookup runs only when the parameter row has AdjustLock equal to 1. A
        ' non-empty result string rejects the form and is shown at the start of the message.
        If rsAdjDetailD.Fields("AdjustLock").Value = 1 Then
            If rsAdjDetailD IsNot Nothing Then rsAdjDetailD.Close()
            Bcode = BillAdjDetailCheck(frmCrd.Text6.Text, 3, G_Con)
            If Bcode <> "" Then
                msg = MsgBox(Bcode & vbCr & "Adjustment Exists Can Not Be Modified", vbInformation)
                CreditCheck = 2
                Exit Function
            End If
        End If
        ' The credit number is passed as a query parameter, with one space added on each side of
        ' the trimmed text.
        SearchCredit = "PARAMETERS pCreditNo Text ( 255 ); select * from credit where creditno=pCreditNo"
        Dim qdCredit As Access.Dao.QueryDef = pms.Db.CreateQueryDef("", SearchCredit)
        qdCredit.Parameters("pCreditNo").Value = " " & frmCrd.Text6.Text.Trim & " "
        RSCredit = qdCredit.OpenRecordset(Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        R1 = RSCredit.RecordCount
        ' Any existing row with this number is treated as a duplicate.
        If R1 > 0 Then
            MsgBox("Duplicate Credit Can Not Be Accepted")
            frmCrd.Text6.Focus()
            CreditCheck = 2
            Exit Function
        Else
            RSCredit.Close()
        End If

        If frmCrd.Text6.Text.Trim.Length = 0 Then
            MsgBox("Please Enter The Credit Note No.")
            frmCrd.Text6.Focus()
            CreditCheck = 2
            Exit Function
        End If
        If frmCrd.Text41.Text.Trim.Length = 0 Then
            MsgBox("Please Select The Party")
            frmCrd.Text41.Focus()
            CreditCheck = 2
            Exit Function
        End If
        If DateFormatDll.Module1.IsMaskDateBlank(frmCrd.Text1) = True Then
            MsgBox("Please Enter The Credit  Date")
            frmCrd.Text1.Focus()
            CreditCheck = 2
            Exit Function
        End If
        ' The date is checked again only when the text parses as a date. A result of 1 rejects the
        ' form without a message here.
        If IsDate(frmCrd.Text1.Text) Then
            R = DateCheck(frmCrd.Text1)
            If R = 1 Then
                frmCrd.Text1.Focus()
                CreditCheck = 2
                Exit Function
            End If
        End If
        ' A zero or non-numeric Text7 counts as no items, and focus goes to Text43.
        If Val(frmCrd.Text7.Text) = 0 Then
            MsgBox("No Item Selected !!! " & vbCr & "Please Select The Product")
            frmCrd.Text43.Focus()
            CreditCheck = 2
            Exit Function
        End If

        R = 0
        msg = Nothing
        Bcode = Nothing
        rsAdjDetailD = Nothing
        RSCredit = Nothing
        SearchCredit = Nothing
        ews = Nothing
        R1 = Nothing
    End Function

End Module
