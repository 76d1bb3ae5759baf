' Menu handlers on the report form each run one report, either into a fresh Form11New when
' NewWinFlag is positive or into the current form, then record where the report's dates live. Most
' handlers get a two-part result in retval2. Element "2" is a two-dimensional array copied cell by
' cell into the shared DispRecord grid, and element "1" is a row number stored in DispStack.
' Column 0 of that row holds a "|PMS|"-separated descriptor whose second field is the column of
' the start date, with the end date in the next column. The dates read there become the shared
' cdt1/cdt2 range that later handlers start from, and each handler ends by calling
' JK_SettingDisplayBoard on whichever form received the output.
Imports pmsPartyModificationNet4v2.PartyModificationNet
Imports PmsEngToHinConverterNet4v2.EngToHin
Imports pmsMarqueeNet4v2.Marquee

Imports PMSWNET.Sk_ModSplitgrid
Imports Microsoft.Office.Interop
Partial Friend Class Form11New
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the copy only when row 2, column 1 of the SK_FrmCusparty grid reads 1. In either branch
    ''' it copies retval2 as it already stands, because no report call assigns retval2 in this
    ''' handler.
    ''' </summary>
    Private Sub VatINOUTRegisterToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VatINOUTRegisterToolStripMenuItem.Click
        ' With On Error Resume Next a failing statement is skipped. A short descriptor or an empty
        ' retval2 therefore leaves dt1/dt2 as they were, and those values are still written to
        ' cdt1/cdt2.
        On Error Resume Next
        Form11Clear()
        Dim i, j As Object
        Dim dt1, dt2 As Date
        Dim frm As New Form11New
        Dim frm2 As New Form11New
        Dim obj As New PmsEssReportNet.ReportEssNet
        Dim obj1 As New PmsEssacNet.PmsEssac4
        Dim R As Object

        Dim frm5 As New Form11New
        Dim arr As Object
        Dim arr1() As String
        Dim chkflg As Integer

        ' Val turns the cell text into a number, so "1" and " 1" pass, while an empty cell gives 0
        ' and skips the whole block. The date lookup after End If still runs.
        If Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(2, 1)) = 1 Then
            dt1 = cdt1
            dt2 = cdt2


            If NewWinFlag > 0 Then
                ' frm now points to the fresh frm2 instance, so the IIf at the end passes this
                ' same new form to JK_SettingDisplayBoard.
                frm = frm2
                arr = retval2("2")
                ' LBound/UBound are taken per dimension, so the copy covers whatever rows and
                ' columns the result has. DispRecord must already be at least that large, or each
                ' out-of-range assignment fails and is skipped.
                For i = LBound(arr, 1) To UBound(arr, 1)
                    For j = LBound(arr, 2) To UBound(arr, 2)
                        DispRecord(i, j) = arr(i, j)
                    Next
                Next
                frm2.MSHFlexGrid1.Focus()

            Else
                Form11Clear()
                Combo1.Visible = False
                Combo2.Visible = False

                arr = retval2("2")
                For i = LBound(arr, 1) To UBound(arr, 1)
                    For j = LBound(arr, 2) To UBound(arr, 2)
                        DispRecord(i, j) = arr(i, j)
                    Next
                Next
                MSHFlexGrid1.Focus()
            End If
            MSHFlexGrid1.Focus()
        End If
        DispStack = retval2("1")
        chkflg = retval2("1")
        ' Worked example: if DispRecord(chkflg, 0) is "x|PMS|3|PMS|5", arr1 is {"x", "3", "5"}.
        ' The start date comes from column 3 and the end date from column 4, because "3" + 1
        ' converts the string to a number before adding.
        arr1 = Split(DispRecord(chkflg, 0), "|PMS|")
        dt1 = DispRecord(chkflg, arr1(1))
        dt2 = DispRecord(chkflg, arr1(1) + 1)
        cdt1 = dt1
        cdt2 = dt2
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, frm, Me), 0)
        ' SK_FrmCusparty is closed even when the grid check above did not pass.
        SK_FrmCusparty.Close()
    End Sub
    Public Sub QTRReportToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles QTRReportToolStripMenuItem.Click
        On Error Resume Next
        Form11Clear()
        Dim i, j As Object
        Dim dt1, dt2 As Date
        Dim frm As New Form11New
        Dim frm2 As New Form11New
        Dim obj As New PmsEssReportNet.ReportEssNet
        Dim obj1 As New PmsEssacNet.PmsEssac4
        Dim R As Object

        Dim frm5 As New Form11New
        Dim arr As Object
        Dim arr1() As String
        Dim chkflg As Integer

        ' Uses the same gate as the VAT handler, but on row 4 of the SK_FrmCusparty grid.
        If Val(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(4, 1)) = 1 Then
            dt1 = cdt1
            dt2 = cdt2


            If NewWinFlag > 0 Then
                frm = frm2
                ' Only this branch stores the RG_TaxQTRreport result in retval2. The same-window
                ' call below does not keep the return, so the rest of the handler reads retval2 as
                ' an earlier report left it.
                retval2 = obj.RG_TaxQTRreport(frm, ADOStrcnn, dt1, dt2)

                arr = retval2("2")
                For i = LBound(arr, 1) To UBound(arr, 1)
                    For j = LBound(arr, 2) To UBound(arr, 2)
                        DispRecord(i, j) = arr(i, j)
                    Next
                Next
                frm2.MSHFlexGrid1.Focus()

            Else
                Form11Clear()
                Combo1.Visible = False
                Combo2.Visible = False
                obj.RG_TaxQTRreport(Me, ADOStrcnn, dt1, dt2)

                MSHFlexGrid1.Focus()
            End If
            MSHFlexGrid1.Focus()
        End If
        DispStack = retval2("1")
        chkflg = retval2("1")
        arr1 = Split(DispRecord(chkflg, 0), "|PMS|")
        dt1 = DispRecord(chkflg, arr1(1))
        dt2 = DispRecord(chkflg, arr1(1) + 1)
        cdt1 = dt1
        cdt2 = dt2
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, frm, Me), 0)
        SK_FrmCusparty.Close()
    End Sub
    ''' <summary>
    ''' Unlike the two handlers above, this one has no SK_FrmCusparty gate and always calls
    ''' TrailBalanceHqtr_Main. It passes the current DispStack, DispRecord and stored date range
    ''' into the call.
    ''' </summary>
    Public Sub PartySummaryHeadQtrToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PartySummaryHeadQtrToolStripMenuItem.Click
        On Error Resume Next
        Dim arr As Object
        Dim arr1() As String
        Dim dt1, dt2 As Date
        dt1 = cdt1
        dt2 = cdt2
        Dim obj As New PmsEssReport2Net.ReportEssReport2Net
        Dim frm As New Form11New
        Dim frm2 As New Form11New
        Dim chkflg As Integer
        Dim i, j As Object

        If NewWinFlag > 0 Then
            frm = frm2
            retval2 = obj.TrailBalanceHqtr_Main(frm, ADOStrcnn, UseReportDateUniv, dt1, dt2, DispStack, DispRecord, LoginOperator, "", "", 0)

            arr = retval2("2")
            For i = LBound(arr, 1) To UBound(arr, 1)
                For j = LBound(arr, 2) To UBound(arr, 2)
                    DispRecord(i, j) = arr(i, j)
                Next
            Next
            frm2.MSHFlexGrid1.Focus()

        Else
            ' The same-window path of these handlers resets with Extra1Clear, where the first two
            ' handlers use Form11Clear.
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = obj.TrailBalanceHqtr_Main(Me, ADOStrcnn, UseReportDateUniv, dt1, dt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            arr = retval2("2")
            For i = LBound(arr, 1) To UBound(arr, 1)
                For j = LBound(arr, 2) To UBound(arr, 2)
                    DispRecord(i, j) = arr(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        DispStack = retval2("1")

        chkflg = retval2("1")
        arr1 = Split(DispRecord(chkflg, 0), "|PMS|")
        ' Here the descriptor's third field replaces the row. With "x|PMS|3|PMS|5", the dates come
        ' from row 5, columns 3 and 4, rather than from the row named by retval2("1").
        chkflg = Val(arr1(2))
        dt1 = DispRecord(chkflg, arr1(1))
        dt2 = DispRecord(chkflg, arr1(1) + 1)
        cdt1 = dt1
        cdt2 = dt2
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, frm, Me), 0)
    End Sub
    Public Sub PartyheadQtrAcSummaryDetailToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PartyheadQtrAcSummaryDetailToolStripMenuItem.Click
        On Error Resume Next
        Dim arr As Object
        Dim arr1() As String
        Dim dt1, dt2 As Date
        dt1 = cdt1
        dt2 = cdt2
        Dim obj As New PmsEssReport2Net.ReportEssReport2Net
        Dim frm As New Form11New
        Dim frm2 As New Form11New
        Dim chkflg As Integer
        Dim i, j As Object

        If NewWinFlag > 0 Then
            frm = frm2
            ' Follows the same flow as the trial balance handler, with
            ' SK_HeadQtrOutstandings_NOV2009_main producing the array and the row number.
            retval2 = obj.SK_HeadQtrOutstandings_NOV2009_main(frm, ADOStrcnn, UseReportDateUniv, dt1, dt2, DispStack, DispRecord, LoginOperator, "", "", 0)

            arr = retval2("2")
            For i = LBound(arr, 1) To UBound(arr, 1)
                For j = LBound(arr, 2) To UBound(arr, 2)
                    DispRecord(i, j) = arr(i, j)
                Next
            Next
            frm2.MSHFlexGrid1.Focus()

        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = obj.SK_HeadQtrOutstandings_NOV2009_main(Me, ADOStrcnn, UseReportDateUniv, dt1, dt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            arr = retval2("2")
            For i = LBound(arr, 1) To UBound(arr, 1)
                For j = LBound(arr, 2) To UBound(arr, 2)
                    DispRecord(i, j) = arr(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()

        End If
        DispStack = retval2("1")

        ' Takes the row from element "1" first, then re-points it using the descriptor's third
        ' field as above.
        chkflg = retval2("1")
        arr1 = Split(DispRecord(chkflg, 0), "|PMS|")
        chkflg = Val(arr1(2))
        dt1 = DispRecord(chkflg, arr1(1))
        dt2 = DispRecord(chkflg, arr1(1) + 1)
        cdt1 = dt1
        cdt2 = dt2
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, frm, Me), 0)
    End Sub
    ''' <summary>
    ''' Hands the whole report to SK_SupplierAcDetail_Direct and reads no retval2 or descriptor. As
    ''' a result, cdt1/cdt2 are written back with the values they started with.
    ''' </summary>
    Public Sub SupplierHeadQtrAcSummaryDetailToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SupplierHeadQtrAcSummaryDetailToolStripMenuItem.Click
        On Error Resume Next
        Dim dt1, dt2 As Date
        Dim frm As New Form11New
        Dim frm2 As New Form11New
        dt1 = cdt1
        dt2 = cdt2

        If NewWinFlag > 0 Then
            frm = frm2
            SK_SupplierAcDetail_Direct(frm)
            frm2.MSHFlexGrid1.Focus()

        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            SK_SupplierAcDetail_Direct(Me)
            MSHFlexGrid1.Focus()

        End If
        cdt1 = dt1
        cdt2 = dt2
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, frm, Me), 0)
    End Sub
    ''' <summary>
    ''' Calls SalesRegister_main from PmsEssac4 with the same arguments and result handling as the
    ''' head-quarter handlers.
    ''' </summary>
    Public Sub SaleRegisterMultiDiscToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaleRegisterMultiDiscToolStripMenuItem.Click
        On Error Resume Next
        Dim arr As Object
        Dim arr1() As String
        Dim dt1, dt2 As Date
        dt1 = cdt1
        dt2 = cdt2
        Dim obj1 As New PmsEssacNet.PmsEssac4
        Dim frm As New Form11New
        Dim frm2 As New Form11New
        Dim chkflg As Integer
        Dim i, j As Object

        If NewWinFlag > 0 Then
            frm = frm2
            retval2 = obj1.SalesRegister_main(frm, ADOStrcnn, UseReportDateUniv, dt1, dt2, DispStack, DispRecord, LoginOperator, "", "", 0)

            arr = retval2("2")
            For i = LBound(arr, 1) To UBound(arr, 1)
                For j = LBound(arr, 2) To UBound(arr, 2)
                    DispRecord(i, j) = arr(i, j)
                Next
            Next
            frm2.MSHFlexGrid1.Focus()

        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = obj1.SalesRegister_main(Me, ADOStrcnn, UseReportDateUniv, dt1, dt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            arr = retval2("2")
            For i = LBound(arr, 1) To UBound(arr, 1)
                For j = LBound(arr, 2) To UBound(arr, 2)
                    DispRecord(i, j) = arr(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        DispStack = retval2("1")

        chkflg = retval2("1")
        arr1 = Split(DispRecord(chkflg, 0), "|PMS|")
        ' A descriptor with fewer than three fields makes this line fail and be skipped, which
        ' leaves chkflg at the retval2("1") row.
        chkflg = Val(arr1(2))
        dt1 = DispRecord(chkflg, arr1(1))
        dt2 = DispRecord(chkflg, arr1(1) + 1)
        cdt1 = dt1
        cdt2 = dt2
        ' IIf evaluates both arguments but passes frm only when NewWinFlag is positive, and the
        ' current form otherwise.
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, frm, Me), 0)
    End Sub

End Class
