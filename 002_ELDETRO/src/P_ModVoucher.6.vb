Imports System.Reflection
Imports Microsoft.Office.Interop.Access

Partial Module P_ModVoucher
    ' The line entry's OK on the money receipt (Form8) and the payment voucher (Form7JK), as the journal's Command4:
    ' side, account and amount go into a new last grid row (the columns their save reads), the count in Text7 goes
    ' up, and the entry clears; clearing Text3 recounts the totals through the form's Text3_TextChanged, and the
    ' next line's side is the short one. A line without an account or with its amount off its side is refused.
    Public Sub VoucherLineAdd(ByVal frm As Object)
        If frm.Text3.Text = "" Or Not ((frm.Combo3.Text = "Dr" And Val(frm.Text4.Text) > 0 And Val(frm.Text5.Text) = 0) Or (frm.Combo3.Text = "Cr" And Val(frm.Text5.Text) > 0 And Val(frm.Text4.Text) = 0)) Then
            MsgBox("Invalid Entry")
            Return
        End If
        Dim row As Integer = frm.MSHFlexGrid1.Rows
        frm.MSHFlexGrid1.Rows = row + 1
        frm.MSHFlexGrid1.set_TextMatrix(row, 0, frm.Combo3.Text)
        frm.MSHFlexGrid1.set_TextMatrix(row, 1, frm.Text3.Text)
        frm.MSHFlexGrid1.set_TextMatrix(row, 2, frm.Text4.Text)
        frm.MSHFlexGrid1.set_TextMatrix(row, 3, frm.Text5.Text)
        frm.Text7.Text = CStr(Val(frm.Text7.Text) + 1)
        frm.Text4.Text = ""
        frm.Text5.Text = ""
        frm.Text3.Text = ""
        frm.Combo3.Text = If(Val(frm.Text6.Text) > Val(frm.Text8.Text), "Cr", "Dr")
        frm.Combo3.Focus()
    End Sub

    Public Function SetBalanceV(ByRef frmVhr As Object) As Object
        On Error Resume Next
        Dim mRs As Dao.Recordset
        Dim mCode1 As Object, mCode As Object
        Dim mRow As Integer
        Dim RType As String = String.Empty
        ' Seek below relies on this index being set first.
        Mytable3.Index = "party2"
        Dim ItemRow As Integer, IsCheck As Integer
        Dim TotalAmount3 As Double, TotalAmount2 As Double, TotalAmount As Double, mAmt1 As Double
        Dim mAmt As Double = 0
        mAmt1 = 0 : TotalAmount = 0 : TotalAmount2 = 0 : TotalAmount3 = 0
        IsCheck = 0
        ItemRow = frmVhr.MSHFlexGrid1.Row
        ' Trimmed and upper-cased so typed variants such as " dr" still match "DR" or "CR".
        RType = LTrim(RTrim(UCase(frmVhr.Combo3.Text)))
        For mRow = 0 To frmVhr.MSHFlexGrid1.Rows - 1
            ' Val returns 0 for text that does not start with a number, so header or blank rows
            ' add nothing.
            mAmt = Val(frmVhr.MSHFlexGrid1.TextMatrix(mRow, 2))
            mAmt1 = Val(frmVhr.MSHFlexGrid1.TextMatrix(mRow, 3))
            mCode = frmVhr.MSHFlexGrid1.TextMatrix(mRow, 1)
            Mytable3.Seek("=", mCode, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value)
            If Not Mytable3.NoMatch Then
                mCode1 = Mytable3.Fields("pcode").Value
                ' Matches parties in group 16 or 17, or in a group directly under either.
                mRs = Db.OpenRecordset("select party.* from party where accounttype in (select groupaccount.groupaccno from groupaccount where ((groupaccno = 16 or groupunder = 16) or (groupaccno = 17 or groupunder = 17))) and pcode = " & mCode1, Dao.RecordsetTypeEnum.dbOpenDynaset)
                If mRs.RecordCount > 0 Then IsCheck = 1
            End If
            TotalAmount = TotalAmount + mAmt
            TotalAmount = TotalAmount - mAmt1
            TotalAmount2 = TotalAmount2 + mAmt
            TotalAmount3 = TotalAmount3 + mAmt1
            mAmt = 0 : mAmt1 = 0
        Next
        ' TotalAmount is debits minus credits. With debits 500 and credits 800 it is -300, so the
        ' DR side gets 300.00.
        If TotalAmount <> 0 Then
            If RType = "DR" Then
                If TotalAmount <= 0 Then
                    frmVhr.Text4.Text = Format((TotalAmount * -1), "#########0.00")
                End If
                frmVhr.Command4.Enabled = True
            ElseIf RType = "CR" Then
                If TotalAmount > 0 Then
                    frmVhr.Text5.Text = Format(TotalAmount, "#########0.00")
                End If
                frmVhr.Command4.Enabled = True
            End If
        Else
        End If
        frmVhr.Text6.Text = Format(TotalAmount2, "#########0.00")
        frmVhr.Text8.Text = Format(TotalAmount3, "#########0.00")
        ' An empty grid totals 0 on both sides, so it cannot be saved.
        If TotalAmount2 = TotalAmount3 And TotalAmount2 > 0 Then
            frmVhr.Command1.Enabled = True
            frmVhr.Command3.Enabled = True
        Else
            frmVhr.Command1.Enabled = False
            frmVhr.Command3.Enabled = False
        End If
    End Function
End Module
