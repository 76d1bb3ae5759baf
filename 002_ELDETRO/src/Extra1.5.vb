' Handles the GST other-reports menu item by showing a pick list of six report types, running the
' chosen report through the report library and opening the display board on its result. The
' current period is read from pms.cdt1 and pms.cdt2 before the run and written back afterwards
' from the header record the report returns. Shared state lives on pms: DispRecord receives the
' report grid, while DispStack and retval2 hold the returned position and result collection. The
' pick form must be confirmed before a report runs, and it is closed before the display board
' opens.
#Region "Imports"
Imports System.Data.OleDb
Imports System.Runtime.InteropServices
Imports pmsCommonNet4v2
Imports PmsGstValidationDll
Imports pmsMarqueeNet4v2
Imports PmsRmAppNet4V2
Imports Newtonsoft.Json
Imports PmsSmEssNet
Imports PmsEssReportNet4v2
Imports Microsoft.Office.Interop

#End Region
Partial Friend Class Extra1
    Inherits System.Windows.Forms.Form

    Public Sub mnugstotherreport_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnugstotherreport.Click
        ' Any failing statement is skipped and execution continues with the next one, so a missing
        ' key or bad index below does not stop the handler.
        On Error Resume Next
        Dim retval As Object
        Dim f, j As Long
        Dim StrSplit() As String
        Dim a, F1 As Date, f5, tempid As Object
        Dim retrundata As Object
        Dim headerstr, contentstr As String
        Dim CurrentRSheader As Integer
        headerstr = String.Empty
        contentstr = String.Empty
        a = pms.cdt1
        F1 = pms.cdt2
        ' The six GST other reports below are the report library's (ReportEssNet, as Form11New's GST items reach
        ' them); PmsSmEssNet has none of them.
        Dim objSmsess2 As Object = New PmsEssReportNet.ReportEssNet

        ' The text after "|SL|" is split on commas into the pick list, and its order fixes which
        ' grid row stands for which report: row 1 is Tax Structure List, row 6 is Inter/Intra
        ' State In/Out.
        contentstr = "|SL|Tax Structure List,HSN Wise Tax List With Tax Plan,Reverse Charge Report,Advance Receipt Report,Advance Payment Report,Inter/Intra State In/Out Report"
        headerstr = "Select Invoice Type Report"

        ' Shows the pick form, whose checkbox and grid are read back below.
        Sk_ModCusparty.Sk_LoadCusparty(contentstr, 1, "SELECT TYPE", "5000", "1", 2, pms.G_Con, 1, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, headerstr, "")
        ' Nothing runs unless the form's checkbox is set when it returns.
        If SK_FrmCusparty.cbCheckReject.Checked = False Then
            Exit Sub
        End If
        If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then
            Exit Sub
        End If

        ' Column 1 holds each row's mark, and rows are tested from 1 to 6, so only the first
        ' marked row runs its report.
        If SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(1, 1) = 1 Then

            retrundata = objSmsess2.MR_TaxStructureList_Main(Me, pms.ADOStrcnn,
                                                       pms.UseReportDateUniv,
                                                       a,
                                                       F1, pms.DispStack, pms.DispRecord, pms.LoginOperator)
            pms.retval2 = retrundata
            retval = pms.retval2.Item("2")
            ' Item "2" is a two-dimensional array, and each cell is copied into pms.DispRecord at
            ' the same indexes. Cells beyond DispRecord's range are skipped by the error setting
            ' above.
            For tempid = LBound(retval, 1) To UBound(retval, 1)
                For f5 = LBound(retval, 2) To UBound(retval, 2)
                    pms.DispRecord(tempid, f5) = retval(tempid, f5)
                Next
            Next

        ElseIf SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(2, 1) = 1 Then

            retrundata = objSmsess2.MR_HSNProdList_Main(Me, pms.ADOStrcnn,
                                                       pms.UseReportDateUniv,
                                                       a,
                                                       F1, pms.DispStack, pms.DispRecord, pms.LoginOperator)
            pms.retval2 = retrundata
            retval = pms.retval2.Item("2")
            For tempid = LBound(retval, 1) To UBound(retval, 1)
                For f5 = LBound(retval, 2) To UBound(retval, 2)
                    pms.DispRecord(tempid, f5) = retval(tempid, f5)
                Next
            Next

        ElseIf SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(3, 1) = 1 Then
            retrundata = objSmsess2.MR_ReverseChargeReport_Main(Me, pms.ADOStrcnn,
                                                       pms.UseReportDateUniv,
                                                       a,
                                                       F1, pms.DispStack, pms.DispRecord, pms.LoginOperator)
            pms.retval2 = retrundata
            retval = pms.retval2.Item("2")
            For tempid = LBound(retval, 1) To UBound(retval, 1)
                For f5 = LBound(retval, 2) To UBound(retval, 2)
                    pms.DispRecord(tempid, f5) = retval(tempid, f5)
                Next
            Next

        ElseIf SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(4, 1) = 1 Then

            ' Row 4, listed as Advance Receipt Report, runs this call, while row 5 runs
            ' MR_Advancepayment_Main.
            retrundata = objSmsess2.MR_Advpayment_Main(Me, pms.ADOStrcnn,
                                                       pms.UseReportDateUniv,
                                                       a,
                                                       F1, pms.DispStack, pms.DispRecord, pms.LoginOperator)
            pms.retval2 = retrundata
            retval = pms.retval2.Item("2")
            For tempid = LBound(retval, 1) To UBound(retval, 1)
                For f5 = LBound(retval, 2) To UBound(retval, 2)
                    pms.DispRecord(tempid, f5) = retval(tempid, f5)
                Next
            Next

        ElseIf SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(5, 1) = 1 Then

            retrundata = objSmsess2.MR_Advancepayment_Main(Me, pms.ADOStrcnn,
                                                       pms.UseReportDateUniv,
                                                       a,
                                                       F1, pms.DispStack, pms.DispRecord, pms.LoginOperator)
            pms.retval2 = retrundata
            retval = pms.retval2.Item("2")
            For tempid = LBound(retval, 1) To UBound(retval, 1)
                For f5 = LBound(retval, 2) To UBound(retval, 2)
                    pms.DispRecord(tempid, f5) = retval(tempid, f5)
                Next
            Next
        ElseIf SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(6, 1) = 1 Then

            retrundata = objSmsess2.MR_InterstateInOut_Main(Me, pms.ADOStrcnn,
                                       pms.UseReportDateUniv,
                                       a,
                                       F1, pms.DispStack, pms.DispRecord, pms.LoginOperator)
            pms.retval2 = retrundata
            retval = pms.retval2.Item("2")
            For tempid = LBound(retval, 1) To UBound(retval, 1)
                For f5 = LBound(retval, 2) To UBound(retval, 2)
                    pms.DispRecord(tempid, f5) = retval(tempid, f5)
                Next
            Next

        End If


        ' Item "1" becomes the new DispStack and names the row whose column 0 locates the period.
        ' If no row was marked, retval2 still holds its earlier value.
        pms.DispStack = pms.retval2.Item("1")
        CurrentRSheader = pms.retval2.Item("1")
        ' For example, a column-0 text of "x|PMS|3|PMS|7" gives StrSplit(1) = "3" and StrSplit(2)
        ' = "7", so the period is read from row 7.
        StrSplit = Split(pms.DispRecord(CurrentRSheader, 0), "|PMS|")
        CurrentRSheader = Val(StrSplit(2))
        ' Continuing the example, the start date comes from column 3 and the end date from column
        ' 4, because "3" + 1 is added as a number.
        a = pms.DispRecord(CurrentRSheader, StrSplit(1))
        F1 = pms.DispRecord(CurrentRSheader, StrSplit(1) + 1)
        pms.cdt1 = a
        pms.cdt2 = F1
        ' The pick form is closed before the display board is set up on the records just loaded.
        SK_FrmCusparty.Close()
        Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)

    End Sub
End Class
