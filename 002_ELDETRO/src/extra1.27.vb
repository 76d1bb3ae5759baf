' Runs a replacement register report picked by the user. A picker form is filled with thirteen
' report names, and the first ticked row chooses which PmsSmEssNet report method runs over the
' current cdt1 to cdt2 range. The rows that method returns under key "2" are copied into the
' shared DispRecord array. The new stack position under key "1" becomes DispStack, and the record
' at that position gives the dates written back to cdt1 and cdt2. The picker must be loaded before
' its grid is read, and the report must run before retval2 is read.
Option Strict Off
Option Explicit On

Imports PmsSmEssNet

Partial Class Extra1
    Inherits System.Windows.Forms.Form

    Sub mnurptotherreportreplace_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptotherreportreplace.Click
        ' From here on, every runtime error moves on to the next statement, so the steps below
        ' still run after an earlier one fails.
        On Error Resume Next

        Dim X As Object
        Dim I As Object
        Dim J As Object
        Dim Y As Integer
        ' TDt1 and Tdt2 start as copies of the shared cdt1 and cdt2 and end up holding the dates
        ' read back from the report record.
        Dim TDt1 As Date = Nothing
        Dim Tdt2 As Date = Nothing

        Dim oL As String = String.Empty
        Dim iD As String = String.Empty

        iD = "Select Invoice Type Replacement Register"
        ' The items after the "|SL|" prefix are in the same order as grid rows 1 to 13 tested
        ' below: "Replacement In Register" is row 1 and "Detail" is row 13.
        oL = "|SL|Replacement In Register,Replacement In (Prod Wise),Replacement Out Register,Replacement Out (Prod Wise)," & _
             "Rpl In-Rpl Out Register,Rpl In-Rpl Out Register (Prod Wise)," & _
             "Rpl In-Rpl Out Register (Packing),Rpl In-Out Party/Product Wise,Debit-Pur Rpl Recon,Bill Copy,Bill Copy Status Wise,Summary,Detail"

        ' Fills and shows SK_FrmCusparty with the list and the iD title; the grid and checkbox
        ' read next belong to that form.
        Call Sk_LoadCusparty(oL, 1, "", "4000", "1", 2, G_Con, 0, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, iD, "")

        ' Only the header row is present, so there is nothing to pick.
        If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then Exit Sub

        ' The report runs only when cbCheckReject is ticked.
        If SK_FrmCusparty.cbCheckReject.Checked = False Then Exit Sub

        ' Local copies of the range are what the report methods receive.
        TDt1 = cdt1
        Tdt2 = cdt2
        ' Clears Form11 and hides its two combos before the report fills the shared arrays.
        Call Form11Clear(Nothing)
        Form11.Combo1.Visible = False
        Form11.Combo2.Visible = False

        Dim obj As New PmsSmEssNet.PmsSmEssNet

        ' A 1 in column 1 of row n marks item n as chosen. Rows are tested in order and only the
        ' first match runs, so if rows 2 and 5 are both 1, only the row 2 report runs.
        If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(1, 1) = 1 Then
            retval2 = obj.ReplInRegister_main(Me, ADOStrcnn, UseReportDateUniv, TDt1, Tdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            ' Key "2" holds a two-dimensional array that is copied cell by cell into DispRecord at
            ' the same indexes.
            X = retval2.Item("2")
            For I = LBound(X, 1) To UBound(X, 1)
                For J = LBound(X, 2) To UBound(X, 2)
                    DispRecord(I, J) = X(I, J)
                Next
            Next
        ElseIf SK_FrmCusparty.MSHFlexGrid1.TextMatrix(2, 1) = 1 Then
            retval2 = obj.ProdwiseRInRegister_MAIN(Me, ADOStrcnn, UseReportDateUniv, TDt1, Tdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            X = retval2.Item("2")
            For I = LBound(X, 1) To UBound(X, 1)
                For J = LBound(X, 2) To UBound(X, 2)
                    DispRecord(I, J) = X(I, J)
                Next
            Next
        ElseIf SK_FrmCusparty.MSHFlexGrid1.TextMatrix(3, 1) = 1 Then
            retval2 = obj.ReplOutRegister_MAIN(Me, ADOStrcnn, UseReportDateUniv, TDt1, Tdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            X = retval2.Item("2")
            For I = LBound(X, 1) To UBound(X, 1)
                For J = LBound(X, 2) To UBound(X, 2)
                    DispRecord(I, J) = X(I, J)
                Next
            Next
        ElseIf SK_FrmCusparty.MSHFlexGrid1.TextMatrix(4, 1) = 1 Then
            retval2 = obj.ProdwiseROutRegister_main(Me, ADOStrcnn, UseReportDateUniv, TDt1, Tdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            X = retval2.Item("2")
            For I = LBound(X, 1) To UBound(X, 1)
                For J = LBound(X, 2) To UBound(X, 2)
                    DispRecord(I, J) = X(I, J)
                Next
            Next
        ElseIf SK_FrmCusparty.MSHFlexGrid1.TextMatrix(5, 1) = 1 Then

            retval2 = obj.ReplInReplOutRegister_MAIN(Me, ADOStrcnn, UseReportDateUniv, TDt1, Tdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            X = retval2.Item("2")
            For I = LBound(X, 1) To UBound(X, 1)
                For J = LBound(X, 2) To UBound(X, 2)
                    DispRecord(I, J) = X(I, J)
                Next
            Next
        ElseIf SK_FrmCusparty.MSHFlexGrid1.TextMatrix(6, 1) = 1 Then
            retval2 = obj.ProdwiseRInROutegister_MAIN(Me, ADOStrcnn, UseReportDateUniv, TDt1, Tdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            X = retval2.Item("2")
            For I = LBound(X, 1) To UBound(X, 1)
                For J = LBound(X, 2) To UBound(X, 2)
                    DispRecord(I, J) = X(I, J)
                Next
            Next
        ElseIf SK_FrmCusparty.MSHFlexGrid1.TextMatrix(7, 1) = 1 Then
            retval2 = obj.ProdwiseRInROutegisterPustakP_main(Me, ADOStrcnn, UseReportDateUniv, TDt1, Tdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            X = retval2.Item("2")
            For I = LBound(X, 1) To UBound(X, 1)
                For J = LBound(X, 2) To UBound(X, 2)
                    DispRecord(I, J) = X(I, J)
                Next
            Next

        ElseIf SK_FrmCusparty.MSHFlexGrid1.TextMatrix(8, 1) = 1 Then
            retval2 = obj.Sk_RplInOutReport_071009_main(Me, ADOStrcnn, UseReportDateUniv, TDt1, Tdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            X = retval2.Item("2")
            For I = LBound(X, 1) To UBound(X, 1)
                For J = LBound(X, 2) To UBound(X, 2)
                    DispRecord(I, J) = X(I, J)
                Next
            Next
        ElseIf SK_FrmCusparty.MSHFlexGrid1.TextMatrix(9, 1) = 1 Then
            ' Rows 9, 12 and 13 call methods that take no trailing "", "", 0 arguments.
            retval2 = obj.NK_PRODUCT_WISE_RETURN_SUPPLIER_MAIN(Me, ADOStrcnn, UseReportDateUniv, TDt1, Tdt2, DispStack, DispRecord, LoginOperator)
            X = retval2.Item("2")
            For I = LBound(X, 1) To UBound(X, 1)
                For J = LBound(X, 2) To UBound(X, 2)
                    DispRecord(I, J) = X(I, J)
                Next
            Next
        ElseIf SK_FrmCusparty.MSHFlexGrid1.TextMatrix(10, 1) = 1 Then
            retval2 = obj.AS_ReplaceInOutBillCopyRegister_150911_MAIN(Me, ADOStrcnn, UseReportDateUniv, TDt1, Tdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            X = retval2.Item("2")
            For I = LBound(X, 1) To UBound(X, 1)
                For J = LBound(X, 2) To UBound(X, 2)
                    DispRecord(I, J) = X(I, J)
                Next
            Next
        ElseIf SK_FrmCusparty.MSHFlexGrid1.TextMatrix(11, 1) = 1 Then
            retval2 = obj.NK_ReplaceInOutBillCopy_status_MAIN(Me, ADOStrcnn, UseReportDateUniv, TDt1, Tdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            X = retval2.Item("2")
            For I = LBound(X, 1) To UBound(X, 1)
                For J = LBound(X, 2) To UBound(X, 2)
                    DispRecord(I, J) = X(I, J)
                Next
            Next

        ElseIf SK_FrmCusparty.MSHFlexGrid1.TextMatrix(12, 1) = 1 Then
            retval2 = obj.RG_RplInOutRegister_Summary(Me, ADOStrcnn, UseReportDateUniv, TDt1, Tdt2, DispStack, DispRecord, LoginOperator)
            X = retval2.Item("2")
            For I = LBound(X, 1) To UBound(X, 1)
                For J = LBound(X, 2) To UBound(X, 2)
                    DispRecord(I, J) = X(I, J)
                Next
            Next
        ElseIf SK_FrmCusparty.MSHFlexGrid1.TextMatrix(13, 1) = 1 Then
            retval2 = obj.RG_RplInOutRegister_Detail(Me, ADOStrcnn, UseReportDateUniv, TDt1, Tdt2, DispStack, DispRecord, LoginOperator)
            X = retval2.Item("2")
            For I = LBound(X, 1) To UBound(X, 1)
                For J = LBound(X, 2) To UBound(X, 2)
                    DispRecord(I, J) = X(I, J)
                Next
            Next

        End If

        ' Key "1" is the stack position of the new report and also the DispRecord row that
        ' describes it.
        DispStack = retval2.Item("1")
        ' Column 0 of that row is a "|PMS|"-separated string. Piece 2 is the row that holds the
        ' dates, and piece 1 is the column of the start date.
        Dim Dsp As String() = Split(DispRecord(CInt(retval2.Item("1")), 0), "|PMS|")
        Y = CInt(Val(Dsp(2)))
        ' Example: for a column 0 value of "a|PMS|4|PMS|7", Y is 7, so TDt1 is DispRecord(7, 4).
        ' Because Option Strict is Off, "4" + 1 adds as a number, so Tdt2 is DispRecord(7, 5).
        TDt1 = DispRecord(Y, Dsp(1))
        Tdt2 = DispRecord(Y, Dsp(1) + 1)
        ' The dates read back replace the shared range, so later reports start from it.
        cdt1 = TDt1
        cdt2 = Tdt2
        ' The picker is closed only on this path; the early exits above leave it as it is.
        SK_FrmCusparty.Close()

        ' Called last, after DispStack, DispRecord, cdt1 and cdt2 have all been updated.
        Call JK_SettingDisplayBoard(Me, 0)


    End Sub


End Class
