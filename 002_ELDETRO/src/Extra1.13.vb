Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic

Partial Friend Class Extra1
    Inherits System.Windows.Forms.Form

    Public Sub mnurptallsalesmanchallanformatsalesexe_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptallsalesmanchallanformatsalesexe.Click
        ' With On Error Resume Next, a failing statement is skipped and the next one runs. A
        ' failed report call or a short split therefore leaves later variables holding their
        ' earlier values instead of stopping the handler.
        On Error Resume Next

        Dim i As Object
        Dim j As Object
        Dim k As Object

        Dim T1 As Date = pms.CDt1
        Dim T2 As Date = pms.CDt2

        Dim Disp As New PmsSmEssNet.PmsSmEssNet

        Dim ProC As New Extra1
        Dim NewInstance As New Extra1

        ' When NewWinFlag is positive, the report is given a newly created Extra1 and focus moves
        ' to that form's grid. Otherwise the current form is cleared, its two combo boxes are
        ' hidden, and the report fills Me.
        If NewWinFlag > 0 Then
            ProC = NewInstance
            retval2 = Disp.ProfitBillWiseSalesExe_Main(ProC, ADOStrcnn, UseReportDateUniv, T1, T2, DispStack, DispRecord, LoginOperator, "", "", 0)
            i = retval2("2")
            ' LBound and UBound are taken per dimension, so every cell of the returned array is
            ' copied to the same index in pms.DispRecord, whatever the array's lower bounds are.
            For j = LBound(i, 1) To UBound(i, 1)
                For k = LBound(i, 2) To UBound(i, 2)
                    pms.DispRecord(j, k) = i(j, k)
                Next k
            Next j

            NewInstance.MSHFlexGrid1.Focus()

        Else
            Call Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = Disp.ProfitBillWiseSalesExe_Main(Me, ADOStrcnn, UseReportDateUniv, T1, T2, DispStack, DispRecord, LoginOperator, "", "", 0)
            i = retval2("2")
            For j = LBound(i, 1) To UBound(i, 1)
                For k = LBound(i, 2) To UBound(i, 2)
                    pms.DispRecord(j, k) = i(j, k)
                Next k
            Next j

            MSHFlexGrid1.Focus()

        End If
        ' Item "1" of the result is read as the stack position. It is also the row whose first
        ' column holds the marker string parsed below.
        DispStack = pms.retval2("1")

        Dim K4 As Integer
        K4 = pms.retval2("1")

        Dim SplitStr() As String

        ' The marker cell is split on "|PMS|": part 1 is a column index and part 2 a row index.
        ' For a cell holding "a|PMS|3|PMS|7", K4 becomes 7 and the dates come from DispRecord(7,
        ' 3) and DispRecord(7, 4).
        SplitStr = Split((DispRecord(K4, 0)), "|PMS|")

        K4 = Val(SplitStr(2))

        T1 = DispRecord(K4, SplitStr(1))

        ' With Option Strict Off, the string part plus 1 is numeric addition, so "3" gives column
        ' 4, the cell after the start date.
        T2 = DispRecord(K4, SplitStr(1) + 1)

        ' Each handler starts from pms.CDt1 and pms.CDt2, so writing the dates back here makes the
        ' next report reuse the range this one ended on.
        pms.CDt1 = T1

        pms.CDt2 = T2

        Call JK_SettingDisplayBoard(Me, 0)

    End Sub

    Public Sub mnurptallsalesmanchallanformatsalesgroupsales_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptallsalesmanchallanformatsalesgroupsales.Click
        On Error Resume Next

        Dim i As Object
        Dim j As Object
        Dim k As Object

        Dim T1 As Date = pms.CDt1
        Dim T2 As Date = pms.CDt2

        Dim Disp As New PmsSmEssNet.PmsSmEssNet

        Dim ProC As New Extra1
        Dim NewInstance As New Extra1

        If NewWinFlag > 0 Then
            ProC = NewInstance
            ' In this branch ProC refers to the same object as NewInstance, so the report writes
            ' into the form whose grid gets focus below.
            retval2 = Disp.SK_DailySaleTransferReport_main(ProC, ADOStrcnn, UseReportDateUniv, T1, T2, DispStack, DispRecord, LoginOperator, "", "", 0)
            i = retval2("2")
            For j = LBound(i, 1) To UBound(i, 1)
                For k = LBound(i, 2) To UBound(i, 2)
                    pms.DispRecord(j, k) = i(j, k)
                Next k
            Next j

            NewInstance.MSHFlexGrid1.Focus()

        Else
            Call Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = Disp.SK_DailySaleTransferReport_main(Me, ADOStrcnn, UseReportDateUniv, T1, T2, DispStack, DispRecord, LoginOperator, "", "", 0)
            i = retval2("2")
            For j = LBound(i, 1) To UBound(i, 1)
                For k = LBound(i, 2) To UBound(i, 2)
                    pms.DispRecord(j, k) = i(j, k)
                Next k
            Next j

            MSHFlexGrid1.Focus()

        End If
        ' DispStack is updated only after the copy, so the report call above still receives the
        ' stack position from before this click.
        DispStack = pms.retval2("1")

        Dim K4 As Integer
        K4 = pms.retval2("1")

        Dim SplitStr() As String

        SplitStr = Split((DispRecord(K4, 0)), "|PMS|")

        ' Val reads the leading number of part 2 and gives 0 if there is none, so a non-numeric
        ' row part sends the date lookup to row 0.
        K4 = Val(SplitStr(2))

        T1 = DispRecord(K4, SplitStr(1))

        T2 = DispRecord(K4, SplitStr(1) + 1)

        pms.CDt1 = T1

        pms.CDt2 = T2

        Call JK_SettingDisplayBoard(Me, 0)

    End Sub

    Public Sub mnurptallsalesmanchallanformatsalespanalysis_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptallsalesmanchallanformatsalespanalysis.Click
        On Error Resume Next

        Dim i As Object
        Dim j As Object
        Dim k As Object

        Dim T1 As Date = pms.CDt1
        Dim T2 As Date = pms.CDt2

        Dim Disp As New PmsSmEssNet.PmsSmEssNet

        Dim ProC As New Extra1
        Dim NewInstance As New Extra1

        If NewWinFlag > 0 Then
            ProC = NewInstance
            retval2 = Disp.SK_SalesPersonAnalysisReport_Main(ProC, ADOStrcnn, UseReportDateUniv, T1, T2, DispStack, DispRecord, LoginOperator, "", "", 0)
            i = retval2("2")
            For j = LBound(i, 1) To UBound(i, 1)
                For k = LBound(i, 2) To UBound(i, 2)
                    pms.DispRecord(j, k) = i(j, k)
                Next k
            Next j

            NewInstance.MSHFlexGrid1.Focus()

        Else
            Call Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            ' Me is passed only after Extra1Clear has run and both combo boxes are hidden, so the
            ' report writes into a cleared form.
            retval2 = Disp.SK_SalesPersonAnalysisReport_Main(Me, ADOStrcnn, UseReportDateUniv, T1, T2, DispStack, DispRecord, LoginOperator, "", "", 0)
            i = retval2("2")
            For j = LBound(i, 1) To UBound(i, 1)
                For k = LBound(i, 2) To UBound(i, 2)
                    pms.DispRecord(j, k) = i(j, k)
                Next k
            Next j

            MSHFlexGrid1.Focus()

        End If
        DispStack = pms.retval2("1")

        Dim K4 As Integer
        K4 = pms.retval2("1")

        Dim SplitStr() As String

        SplitStr = Split((DispRecord(K4, 0)), "|PMS|")

        K4 = Val(SplitStr(2))

        ' The column index is still the string from SplitStr(1); Option Strict Off lets it convert
        ' implicitly when used as an array index.
        T1 = DispRecord(K4, SplitStr(1))

        T2 = DispRecord(K4, SplitStr(1) + 1)

        pms.CDt1 = T1

        pms.CDt2 = T2

        ' JK_SettingDisplayBoard receives Me, the form whose menu was clicked, in both branches.
        Call JK_SettingDisplayBoard(Me, 0)

    End Sub

    Public Sub mnurptallsalesmanMBO_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptallsalesmanMBO.Click
        On Error Resume Next

        Dim i As Object
        Dim j As Object
        Dim k As Object

        Dim T1 As Date = pms.CDt1
        Dim T2 As Date = pms.CDt2

        Dim Disp As New PmsSmEssNet.PmsSmEssNet

        Dim ProC As New Extra1
        Dim NewInstance As New Extra1

        If NewWinFlag > 0 Then
            ProC = NewInstance
            retval2 = Disp.Sk_HQRMBODetailReport_MAIN(ProC, ADOStrcnn, UseReportDateUniv, T1, T2, DispStack, DispRecord, LoginOperator, "", "", 0)
            i = retval2("2")
            For j = LBound(i, 1) To UBound(i, 1)
                For k = LBound(i, 2) To UBound(i, 2)
                    pms.DispRecord(j, k) = i(j, k)
                Next k
            Next j

            NewInstance.MSHFlexGrid1.Focus()

        Else
            Call Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = Disp.Sk_HQRMBODetailReport_MAIN(Me, ADOStrcnn, UseReportDateUniv, T1, T2, DispStack, DispRecord, LoginOperator, "", "", 0)
            i = retval2("2")
            For j = LBound(i, 1) To UBound(i, 1)
                For k = LBound(i, 2) To UBound(i, 2)
                    pms.DispRecord(j, k) = i(j, k)
                Next k
            Next j

            MSHFlexGrid1.Focus()

        End If
        DispStack = pms.retval2("1")

        Dim K4 As Integer
        K4 = pms.retval2("1")

        Dim SplitStr() As String

        ' K4 first holds the stack position to find the marker row, then is reused for the row
        ' index taken from the marker.
        SplitStr = Split((DispRecord(K4, 0)), "|PMS|")

        K4 = Val(SplitStr(2))

        T1 = DispRecord(K4, SplitStr(1))

        T2 = DispRecord(K4, SplitStr(1) + 1)

        pms.CDt1 = T1

        pms.CDt2 = T2

        Call JK_SettingDisplayBoard(Me, 0)

    End Sub

    Public Sub mnurptallsalesmanpartyqty_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptallsalesmanpartyqty.Click
        On Error Resume Next

        Dim i As Object
        Dim j As Object
        Dim k As Object

        Dim T1 As Date = pms.CDt1
        Dim T2 As Date = pms.CDt2

        Dim Disp As New PmsSmEssNet.PmsSmEssNet

        Dim ProC As New Extra1
        Dim NewInstance As New Extra1

        If NewWinFlag > 0 Then
            ProC = NewInstance
            ' Apart from the report routine called, this handler is the same as the others: the
            ' trailing arguments are two empty strings and 0.
            retval2 = Disp.SK_PartyWiseQtyWiseSaleReport_MAIN(ProC, ADOStrcnn, UseReportDateUniv, T1, T2, DispStack, DispRecord, LoginOperator, "", "", 0)
            i = retval2("2")
            For j = LBound(i, 1) To UBound(i, 1)
                For k = LBound(i, 2) To UBound(i, 2)
                    pms.DispRecord(j, k) = i(j, k)
                Next k
            Next j

            NewInstance.MSHFlexGrid1.Focus()

        Else
            Call Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = Disp.SK_PartyWiseQtyWiseSaleReport_MAIN(Me, ADOStrcnn, UseReportDateUniv, T1, T2, DispStack, DispRecord, LoginOperator, "", "", 0)
            i = retval2("2")
            For j = LBound(i, 1) To UBound(i, 1)
                For k = LBound(i, 2) To UBound(i, 2)
                    pms.DispRecord(j, k) = i(j, k)
                Next k
            Next j

            MSHFlexGrid1.Focus()

        End If
        DispStack = pms.retval2("1")

        Dim K4 As Integer
        K4 = pms.retval2("1")

        Dim SplitStr() As String

        ' If the marker holds fewer than three parts, SplitStr(2) fails, that line is skipped, and
        ' the dates are read using the stack position still in K4.
        SplitStr = Split((DispRecord(K4, 0)), "|PMS|")

        K4 = Val(SplitStr(2))

        T1 = DispRecord(K4, SplitStr(1))

        T2 = DispRecord(K4, SplitStr(1) + 1)

        pms.CDt1 = T1

        pms.CDt2 = T2

        ' The display-board call runs even when an earlier step failed, because errors never leave
        ' this handler.
        Call JK_SettingDisplayBoard(Me, 0)

    End Sub

End Class
