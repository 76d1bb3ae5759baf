' Runs one of several tax reports through a PmsEssReportNet.ReportEssNet object, then restores the
' report date range that the returned display stack records for its current entry. Each handler
' reads a flag from a fixed row of the SK_FrmCusparty grid and calls its report only when that
' flag equals 1. Every handler then follows the same order: copy the returned records into
' DispRecord, set DispStack, read the stored dates back into the shared cdt1/cdt2, close the
' selection form and refresh the display board. Shared state passes through cdt1, cdt2, retval2,
' DispStack, DispRecord and NewWinFlag.
Partial Friend Class Form11New
    Inherits Form
    Implements IAnalyticsReportHost

    Public Sub HSNWiseTaxListWithTaxPlanToolStripMenuItem1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles HSNWiseTaxListWithTaxPlanToolStripMenuItem1.Click
        ' Any statement that fails, such as an index outside the array or a bad date conversion,
        ' is skipped and the next line runs, so the handler never raises an error.
        On Error Resume Next
        Dim retval As Object, I_i As Object, I_j As Object, DispForm As Object
        Dim CDt3 As String = String.Empty

        Dim costf11 As String = String.Empty
        Dim CDt1CH As Date, CDt2CH As Date
        ' The report call works on these local copies; the shared cdt1/cdt2 are written only after
        ' the stored dates have been read back.
        CDt1CH = cdt1
        CDt2CH = cdt2


        Dim URE As Object = New PmsEssReportNet.ReportEssNet
        Dim J_P() As String
        Dim Ip_Q11 As Integer
        ' Row 2, column 1 holds the run flag for the HSN report, and its cell text is converted
        ' for the comparison with 1.
        If My.Forms.SK_FrmCusparty.MSHFlexGrid1.TextMatrix(2, 1) = 1 Then

            ' The result is indexed by key: "2" holds a two-dimensional block of records and "1"
            ' holds the stack position.
            retval2 = URE.MR_HSNProdList_Main(Me, ADOStrcnn, UseReportDateUniv, CDt1CH, CDt2CH, DispStack, DispRecord, LoginOperator)
            retval = retval2("2")
            ' The copy runs over the returned array's own bounds. Cells of DispRecord outside
            ' those bounds keep their earlier contents.
            For I_i = LBound(retval, 1) To UBound(retval, 1)
                For I_j = LBound(retval, 2) To UBound(retval, 2)
                    DispRecord(I_i, I_j) = retval(I_i, I_j)
                Next
            Next
        End If


        ' These steps run whether or not the grid flag was set, and they use retval2 as it stands
        ' at this point.
        DispStack = retval2("1")
        Ip_Q11 = retval2("1")

        ' For example, if DispRecord(Ip_Q11, 0) is "x|PMS|4|PMS|7", then J_P(1) is "4" and J_P(2)
        ' is "7", so Ip_Q11 becomes 7.
        J_P = Split(DispRecord(Ip_Q11, 0), "|PMS|")
        Ip_Q11 = Val(J_P(2))

        ' With J_P(1) = "4", the dates come from DispRecord(7, 4) and DispRecord(7, 5), because
        ' "4" + 1 is numeric addition and gives 5.
        CDt1CH = DispRecord(Ip_Q11, J_P(1))
        CDt2CH = DispRecord(Ip_Q11, J_P(1) + 1)

        cdt1 = CDt1CH
        cdt2 = CDt2CH

        ' The selection form is closed only after its grid has been read and the range restored.
        My.Forms.SK_FrmCusparty.Close()

        ' When NewWinFlag is positive, DispForm is passed instead of this form.
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, DispForm, Me), 0)


    End Sub
    ''' <summary>
    ''' This handler repeats the HSN sequence, using grid row 3 and the reverse-charge report. It
    ''' has no Handles clause of its own.
    ''' </summary>
    Public Sub ReverseChargeReportToolStripMenuItem2_Click(ByVal sender As Object, ByVal e As EventArgs)
        On Error Resume Next
        Dim retval As Object, I_i As Object, I_j As Object, DispForm As Object
        Dim CDt3 As String = String.Empty

        Dim costf11 As String = String.Empty
        Dim CDt1CH As Date, CDt2CH As Date
        CDt1CH = cdt1
        CDt2CH = cdt2


        Dim URE As Object = New PmsEssReportNet.ReportEssNet
        Dim J_P() As String
        Dim Ip_Q11 As Integer
        If My.Forms.SK_FrmCusparty.MSHFlexGrid1.TextMatrix(3, 1) = 1 Then

            retval2 = URE.MR_ReverseChargeReport_Main(Me, ADOStrcnn, UseReportDateUniv, CDt1CH, CDt2CH, DispStack, DispRecord, LoginOperator)
            retval = retval2("2")
            For I_i = LBound(retval, 1) To UBound(retval, 1)
                For I_j = LBound(retval, 2) To UBound(retval, 2)
                    DispRecord(I_i, I_j) = retval(I_i, I_j)
                Next
            Next
        End If


        DispStack = retval2("1")
        Ip_Q11 = retval2("1")

        J_P = Split(DispRecord(Ip_Q11, 0), "|PMS|")
        Ip_Q11 = Val(J_P(2))

        CDt1CH = DispRecord(Ip_Q11, J_P(1))
        CDt2CH = DispRecord(Ip_Q11, J_P(1) + 1)

        cdt1 = CDt1CH
        cdt2 = CDt2CH

        My.Forms.SK_FrmCusparty.Close()

        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, DispForm, Me), 0)


    End Sub
    ''' <summary>
    ''' This handler repeats the same sequence, gated by grid row 6, for the interstate in/out
    ''' report.
    ''' </summary>
    Public Sub InterIntraIOReportToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles InterIntraIOReportToolStripMenuItem.Click
        On Error Resume Next
        Dim retval As Object, I_i As Object, I_j As Object, DispForm As Object
        Dim CDt3 As String = String.Empty

        Dim costf11 As String = String.Empty
        Dim CDt1CH As Date, CDt2CH As Date
        CDt1CH = cdt1
        CDt2CH = cdt2

        Dim URE As Object = New PmsEssReportNet.ReportEssNet
        Dim J_P() As String
        Dim Ip_Q11 As Integer
        If My.Forms.SK_FrmCusparty.MSHFlexGrid1.TextMatrix(6, 1) = 1 Then

            retval2 = URE.MR_InterstateInOut_Main(Me, ADOStrcnn, UseReportDateUniv, CDt1CH, CDt2CH, DispStack, DispRecord, LoginOperator)
            retval = retval2("2")
            For I_i = LBound(retval, 1) To UBound(retval, 1)
                For I_j = LBound(retval, 2) To UBound(retval, 2)
                    DispRecord(I_i, I_j) = retval(I_i, I_j)
                Next
            Next
        End If


        DispStack = retval2("1")
        Ip_Q11 = retval2("1")

        J_P = Split(DispRecord(Ip_Q11, 0), "|PMS|")
        ' Val gives 0 when the third field is missing or not numeric, and the dates are then read
        ' from row 0.
        Ip_Q11 = Val(J_P(2))

        CDt1CH = DispRecord(Ip_Q11, J_P(1))
        CDt2CH = DispRecord(Ip_Q11, J_P(1) + 1)

        cdt1 = CDt1CH
        cdt2 = CDt2CH

        My.Forms.SK_FrmCusparty.Close()

        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, DispForm, Me), 0)


    End Sub

    ''' <summary>
    ''' Gated by grid row 5, this handler calls the advance-payment report with arptname set to 1.
    ''' </summary>
    Public Sub AdjustedToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AdjustedToolStripMenuItem.Click

        On Error Resume Next
        Dim retval As Object, I_i As Object, I_j As Object, DispForm As Object
        Dim CDt3 As String = String.Empty

        Dim costf11 As String = String.Empty
        Dim CDt1CH As Date, CDt2CH As Date
        CDt1CH = cdt1
        CDt2CH = cdt2


        Dim URE As Object = New PmsEssReportNet.ReportEssNet
        Dim J_P() As String
        Dim Ip_Q11 As Integer
        If My.Forms.SK_FrmCusparty.MSHFlexGrid1.TextMatrix(5, 1) = 1 Then

            ' Passing arptname:=1 here, against 2 in the next handler, is the only difference
            ' between the two advance-payment handlers.
            retval2 = URE.MR_Advancepayment_Main(Me, ADOStrcnn, UseReportDateUniv, CDt1CH, CDt2CH, DispStack, DispRecord, LoginOperator, arptname:=1)
            retval = retval2("2")
            For I_i = LBound(retval, 1) To UBound(retval, 1)
                For I_j = LBound(retval, 2) To UBound(retval, 2)
                    DispRecord(I_i, I_j) = retval(I_i, I_j)
                Next
            Next
        End If

        DispStack = retval2("1")
        Ip_Q11 = retval2("1")


        J_P = Split(DispRecord(Ip_Q11, 0), "|PMS|")
        Ip_Q11 = Val(J_P(2))

        CDt1CH = DispRecord(Ip_Q11, J_P(1))
        CDt2CH = DispRecord(Ip_Q11, J_P(1) + 1)

        cdt1 = CDt1CH
        cdt2 = CDt2CH

        My.Forms.SK_FrmCusparty.Close()

        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, DispForm, Me), 0)


    End Sub
    ''' <summary>
    ''' This handler shares grid row 5 with the Adjusted handler and calls the same report with
    ''' arptname set to 2.
    ''' </summary>
    Public Sub UnAdujustedToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles UnAdujustedToolStripMenuItem.Click

        On Error Resume Next
        Dim retval As Object, I_i As Object, I_j As Object, DispForm As Object
        Dim CDt3 As String = String.Empty

        Dim costf11 As String = String.Empty
        Dim CDt1CH As Date, CDt2CH As Date
        CDt1CH = cdt1
        CDt2CH = cdt2


        Dim URE As Object = New PmsEssReportNet.ReportEssNet
        Dim J_P() As String
        Dim Ip_Q11 As Integer
        If My.Forms.SK_FrmCusparty.MSHFlexGrid1.TextMatrix(5, 1) = 1 Then

            retval2 = URE.MR_Advancepayment_Main(Me, ADOStrcnn, UseReportDateUniv, CDt1CH, CDt2CH, DispStack, DispRecord, LoginOperator, arptname:=2)
            retval = retval2("2")
            For I_i = LBound(retval, 1) To UBound(retval, 1)
                For I_j = LBound(retval, 2) To UBound(retval, 2)
                    DispRecord(I_i, I_j) = retval(I_i, I_j)
                Next
            Next
        End If

        DispStack = retval2("1")
        Ip_Q11 = retval2("1")


        J_P = Split(DispRecord(Ip_Q11, 0), "|PMS|")
        Ip_Q11 = Val(J_P(2))

        CDt1CH = DispRecord(Ip_Q11, J_P(1))
        CDt2CH = DispRecord(Ip_Q11, J_P(1) + 1)

        ' Writing the restored range back to cdt1/cdt2 makes it the starting range for the next
        ' report run from this form.
        cdt1 = CDt1CH
        cdt2 = CDt2CH

        My.Forms.SK_FrmCusparty.Close()

        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, DispForm, Me), 0)


    End Sub

End Class
