' Sums the bill-collection grid on the form passed in and writes four totals to its labels.
' Option1 picks the layout: in single-entry mode each row holds one entry, otherwise each row
' packs several entries into comma-separated lists. Both paths feed the same four accumulators,
' which are formatted into Label12, Label13, Label14 and Label16 at the end.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Module Sk_ModBillCollection
    Public Sub SK_GetTotalBillCollection(ByVal Sk_FrmBillCollection As Object)
        On Error GoTo ErrPart
        Dim mHeadNameCash As String = String.Empty
        Dim SubArray() As String
        Dim mChequeNumber As String = String.Empty
        Dim AllChequeArray() As String
        Dim AllHeadArray() As String
        Dim mRefNum As String = String.Empty
        Dim abc As Integer
        Dim mHeadName As String = String.Empty
        Dim mAmount As Double
        Dim mAmountTaken As Double
        Dim mTotalAmountTaken As Double
        Dim mSno As Integer
        Dim mBillAmount As Double
        Dim mBillAmountBalance As Double
        Dim mBillAmountPaid As Double
        Dim mBillAmountPaidAfterPersonalCash As Double

        ' The Object parameter is converted to the form type here, which Option Strict Off allows
        ' without an explicit cast.
        Dim frm As Sk_FrmBillCollection = Sk_FrmBillCollection

        ' The accumulators are reset to zero so that each call totals the grid from scratch.
        mBillAmountPaidAfterPersonalCash = 0
        mBillAmountBalance = 0
        mBillAmountPaid = 0
        mTotalAmountTaken = 0

        If frm.Option1.Checked = True Then ' For Single Entry
            ' Row 0 is never read; only rows 1 through Rows - 1 are summed.
            For mSno = 1 To frm.MSHFlexGrid1.Rows - 1
                mBillAmount = Val(frm.MSHFlexGrid1.TextMatrix(mSno, 6))
                mAmount = Val(frm.MSHFlexGrid1.TextMatrix(mSno, 11))
                mAmountTaken = Val(frm.MSHFlexGrid1.TextMatrix(mSno, 7))

                ' A positive column 11 amount splits a non-cash row, e.g. bill 1000, amount 400
                ' and taken 100 add 400 to paid and 500 to balance.
                If Val(mAmount) > 0 Then
                    If frm.MSHFlexGrid1.TextMatrix(mSno, 8) <> "CASH" Then
                        mBillAmountPaid = Val(mBillAmountPaid) + Val(mAmount)
                        mBillAmountBalance = Val(mBillAmountBalance) + (Val(mBillAmount) - Val(mAmount)) - Val(mAmountTaken)
                    Else
                        mBillAmountBalance = Val(mBillAmountBalance) + Val(mBillAmount) - Val(mAmountTaken)
                    End If
                Else
                    ' Without a positive amount, a non-cash row counts its whole bill less the
                    ' amount taken as paid.
                    If frm.MSHFlexGrid1.TextMatrix(mSno, 8) <> "CASH" Then
                        mBillAmountPaid = Val(mBillAmountPaid) + Val(mBillAmount) - Val(mAmountTaken)
                    Else
                        mBillAmountBalance = Val(mBillAmountBalance) + Val(mBillAmount) - Val(mAmountTaken)
                    End If
                End If

                ' Every row adds its full bill amount here, whatever its payment mode.
                mBillAmountPaidAfterPersonalCash = Val(mBillAmountPaidAfterPersonalCash) + Val(mBillAmount)
                mTotalAmountTaken = Val(mTotalAmountTaken) + Val(mAmountTaken)
            Next
        Else
            For mSno = 1 To frm.MSHFlexGrid1.Rows - 1
                mChequeNumber = frm.MSHFlexGrid1.TextMatrix(mSno, 12)
                mHeadName = frm.MSHFlexGrid1.TextMatrix(mSno, 9)

                ' Column 12 holds payment modes and column 9 holds bill/taken pairs; the i-th mode
                ' belongs to the i-th pair.
                AllChequeArray = Split(mChequeNumber, ",")
                AllHeadArray = Split(mHeadName, ",")

                For abc = LBound(AllChequeArray) To UBound(AllChequeArray)
                    mBillAmount = 0
                    mAmountTaken = 0
                    mRefNum = AllHeadArray(abc)
                    SubArray = Split(AllHeadArray(abc), "/")
                    If SubArray.Length > 0 Then
                        ' The split text is converted to Double implicitly under Option Strict
                        ' Off.
                        mBillAmount = SubArray(0)
                        mAmountTaken = SubArray(1)
                    End If
                    mHeadNameCash = AllChequeArray(abc)

                    ' E.g. column 9 "500/50,300/0" with column 12 "CASH,12345" adds 450 to balance
                    ' and 300 to paid.
                    If mHeadNameCash <> "CASH" Then
                        mBillAmountPaid = Val(mBillAmountPaid) + Val(mBillAmount) - Val(mAmountTaken)
                    Else
                        mBillAmountBalance = Val(mBillAmountBalance) + Val(mBillAmount) - Val(mAmountTaken)
                    End If
                    mBillAmountPaidAfterPersonalCash = Val(mBillAmountPaidAfterPersonalCash) + Val(mBillAmount)
                    mTotalAmountTaken = Val(mTotalAmountTaken) + Val(mAmountTaken)
                Next
            Next
        End If

        ' The format gives two decimals and at least one integer digit, so zero shows as 0.00.
        frm.Label12.Text = Format(Val(mBillAmountPaidAfterPersonalCash), "########0.00")
        frm.Label13.Text = Format(Val(mBillAmountBalance), "########0.00")
        frm.Label14.Text = Format(Val(mBillAmountPaid), "########0.00")
        frm.Label16.Text = Format(Val(mTotalAmountTaken), "########0.00")

        frm = Nothing
        mHeadNameCash = Nothing
        SubArray = Nothing

        mChequeNumber = Nothing
        AllChequeArray = Nothing
        AllHeadArray = Nothing
        mRefNum = Nothing
        abc = Nothing
        mHeadName = Nothing
        mAmount = Nothing
        mAmountTaken = Nothing
        mSno = Nothing
        mTotalAmountTaken = Nothing
        mBillAmount = Nothing
        mBillAmountBalance = Nothing
        mBillAmountPaid = Nothing
        mBillAmountPaidAfterPersonalCash = Nothing
        Exit Sub
' Resume Next continues after the failing statement, so a bad cell leaves the totals partial
' instead of raising an error.
ErrPart:
        Resume Next
    End Sub
End Module
