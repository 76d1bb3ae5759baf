' Menu handlers that run report queries from the PmsEssReport libraries and load the results into
' the shared display buffers. Each handler passes the connection string, the current date range
' cdt1/cdt2, DispStack and DispRecord to a report method. It then copies the returned
' two-dimensional array (key "2") into DispRecord cell by cell and takes the new record number
' (key "1") as DispStack. The date range stored with that record is read back into cdt1/cdt2, and
' SK_ModSplitgrid.JK_SettingDisplayBoard sets up the target form. The two rate-list handlers can
' build into a fresh Form11New when NewWinFlag is positive; the other four always fill this form.
Imports System.Management
Imports pmsCommonNet4v2
Imports PmsGuidSourceNet4v2

Partial Friend Class Form11New
    Inherits System.Windows.Forms.Form
    Implements IAnalyticsReportHost

    ''' <summary>
    ''' Runs the rate list with mode 5. When NewWinFlag is positive the report is built into a new
    ''' Form11New and this form is left as it is; otherwise this form is cleared and reused.
    ''' </summary>
    Public Sub RateChangedSaleToutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RateChangedSaleToutToolStripMenuItem.Click
        ' Any failing statement is skipped and execution continues, so a missing result key or a
        ' bad index leaves the affected variable with its earlier value instead of stopping the
        ' handler.
        On Error Resume Next
        Dim I, K, L As Object

        ' Seeded with the current range so that, if reading the stored dates below fails, cdt1 and
        ' cdt2 are written back unchanged.
        Dim MyTempDate1 As Date = cdt1
        Dim MyTempDate2 As Date = cdt2

        Dim ReportEssReportNet2 As PmsEssReport2Net.ReportEssReport2Net = New PmsEssReport2Net.ReportEssReport2Net
        Dim Obj As New Form11New
        Dim NewForm11 As New Form11New
        Dim DestRecno As Integer
        If NewWinFlag > 0 Then
            ' Obj and NewForm11 now refer to the same new form, so the focus call and the
            ' display-board call below act on the form that received the report.
            Obj = NewForm11
            ' The existing buffers are passed in alongside the date range; the trailing 5 is the
            ' only argument that differs from the next handler.
            retval2 = ReportEssReportNet2.Form11RateList_Main(Obj, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0, 5)
            I = retval2.Item("2")
            ' Copies the returned grid into DispRecord at the same indices over the full bounds of
            ' both dimensions. A result with bounds 0..2 by 0..9 writes 30 cells; DispRecord must
            ' be at least that large, or the out-of-range writes are skipped by On Error Resume
            ' Next.
            For K = LBound(I) To UBound(I)
                For L = LBound(I, 2) To UBound(I, 2)
                    DispRecord(CInt(K), CInt(L)) = I(K, L)
                Next L
            Next K
            NewForm11.MSHFlexGrid1.Focus()
        Else
            ' This form is cleared and both combo boxes hidden only in this branch, because only
            ' here is it reused for the output.
            Call Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = ReportEssReportNet2.Form11RateList_Main(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0, 5)
            I = retval2.Item("2")
            For K = LBound(I) To UBound(I)
                For L = LBound(I, 2) To UBound(I, 2)
                    DispRecord(CInt(K), CInt(L)) = I(K, L)
                Next L
            Next K
            MSHFlexGrid1.Focus()
        End If
        ' Key "1" is the record number of the report just stored; it becomes the current DispStack
        ' position and the row used to read back the date range.
        DispStack = retval2.Item("1")
        DestRecno = retval2.Item("1")
        Dim MyArr As String()
        ' Column 0 of the record holds "|PMS|"-separated text whose second part is a column index.
        ' If that text has no separator, MyArr(1) fails and both date reads are skipped, keeping
        ' the seeded dates.
        MyArr = Split(DispRecord(DestRecno, 0), "|PMS|")
        MyTempDate1 = DispRecord(DestRecno, MyArr(1))
        ' MyArr(1) is a string, so + 1 converts it to a number: a part of "7" reads the start date
        ' from column 7 and the end date from column 8.
        MyTempDate2 = DispRecord(DestRecno, MyArr(1) + 1)
        cdt1 = MyTempDate1
        cdt2 = MyTempDate2
        ' IIf evaluates both arguments and returns Object, so the board is set up on the new form
        ' in a new-window run and on this form otherwise.
        SK_ModSplitgrid.JK_SettingDisplayBoard(IIf(NewWinFlag > 0, Obj, Me), 0)
    End Sub
    ''' <summary>
    ''' Same flow as the handler above, with mode 6 in the rate-list call.
    ''' </summary>
    Public Sub SaleRateMrpChangedTodayToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaleRateMrpChangedTodayToolStripMenuItem.Click
        On Error Resume Next
        Dim I, K, L As Object
        Dim MyTempDate1 As Date = cdt1
        Dim MyTempDate2 As Date = cdt2
        Dim ReportEssReportNet2 As PmsEssReport2Net.ReportEssReport2Net = New PmsEssReport2Net.ReportEssReport2Net
        Dim Obj As New Form11New
        Dim NewForm11 As New Form11New
        Dim DestRecno As Integer

        If NewWinFlag > 0 Then
            Obj = NewForm11
            retval2 = ReportEssReportNet2.Form11RateList_Main(Obj, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0, 6)
            I = retval2.Item("2")
            For K = LBound(I) To UBound(I)
                For L = LBound(I, 2) To UBound(I, 2)
                    DispRecord(CInt(K), CInt(L)) = I(K, L)
                Next L
            Next K
            NewForm11.MSHFlexGrid1.Focus()
        Else
            Call Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = ReportEssReportNet2.Form11RateList_Main(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0, 6)
            I = retval2.Item("2")
            For K = LBound(I) To UBound(I)
                For L = LBound(I, 2) To UBound(I, 2)
                    DispRecord(CInt(K), CInt(L)) = I(K, L)
                Next L
            Next K
            MSHFlexGrid1.Focus()
        End If
        DispStack = retval2.Item("1")
        DestRecno = retval2.Item("1")
        Dim MyArr As String()
        MyArr = Split(DispRecord(DestRecno, 0), "|PMS|")
        MyTempDate1 = DispRecord(DestRecno, MyArr(1))
        MyTempDate2 = DispRecord(DestRecno, MyArr(1) + 1)
        cdt1 = MyTempDate1
        cdt2 = MyTempDate2
        SK_ModSplitgrid.JK_SettingDisplayBoard(IIf(NewWinFlag > 0, Obj, Me), 0)
    End Sub
    ''' <summary>
    ''' Runs ProductListing_Main with mode 1, always into this form after clearing it. The local
    ''' date copies are passed instead of cdt1/cdt2; at that point they hold the same values.
    ''' </summary>
    Public Sub GroupCompanyCompositionToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupCompanyCompositionToolStripMenuItem.Click
        On Error Resume Next
        Dim I, K, L As Object
        Dim DispName As String = String.Empty
        Dim MyTempDate1 As Date = cdt1
        Dim MyTempDate2 As Date = cdt2
        Call Form11Clear()
        Combo1.Visible = False
        Combo2.Visible = False
        Dim ReportEssReportNet2 As PmsEssReport2Net.ReportEssReport2Net = New PmsEssReport2Net.ReportEssReport2Net
        Dim NewForm11 As New Form11New
        retval2 = ReportEssReportNet2.ProductListing_Main(Me, ADOStrcnn, UseReportDateUniv, MyTempDate1, MyTempDate2, DispStack, DispRecord, LoginOperator, "", "", 0, 1)
        I = retval2.Item("2")
        For K = LBound(I) To UBound(I)
            For L = LBound(I, 2) To UBound(I, 2)
                DispRecord(CInt(K), CInt(L)) = I(K, L)
            Next L
        Next K
        DispStack = retval2.Item("1")
        Dim DestRecno As Integer
        DestRecno = retval2.Item("1")
        Dim MyArr As String()
        MyArr = Split(DispRecord(DestRecno, 0), "|PMS|")
        MyTempDate1 = DispRecord(DestRecno, MyArr(1))
        MyTempDate2 = DispRecord(DestRecno, MyArr(1) + 1)
        cdt1 = MyTempDate1
        cdt2 = MyTempDate2
        SK_ModSplitgrid.JK_SettingDisplayBoard(IIf(NewWinFlag > 0, NewForm11, Me), 0)
    End Sub
    ''' <summary>
    ''' Runs the company product list with composition, but only when row 3, column 1 of
    ''' SK_FrmCusparty's grid holds 1.
    ''' </summary>
    Public Sub CompanyWiseWithCompositionToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CompanyWiseWithCompositionToolStripMenuItem.Click
        On Error Resume Next
        Dim I, K, L As Object
        Dim DispName As String = String.Empty
        Dim MyTempDate1 As Date = cdt1
        Dim MyTempDate2 As Date = cdt2
        Call Form11Clear()
        Combo1.Visible = False
        Combo2.Visible = False
        Dim ReportEssNet2 As PmsEssReportNet.ReportEssNet = New PmsEssReportNet.ReportEssNet
        Dim ReportEssReportNet2 As PmsEssReport2Net.ReportEssReport2Net = New PmsEssReport2Net.ReportEssReport2Net
        Dim NewForm11 As New Form11New
        ' Val turns the cell text into a number, so blank or non-numeric text gives 0 and the
        ' report is not run.
        If Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(3, 1)) = 1 Then
            retval2 = ReportEssNet2.SK_CompanyProductListWithCOmposition_Main(Me, ADOStrcnn, UseReportDateUniv, MyTempDate1, MyTempDate2, DispStack, DispRecord, LoginOperator, "", "", 0)
            I = retval2.Item("2")
            For K = LBound(I) To UBound(I)
                For L = LBound(I, 2) To UBound(I, 2)
                    DispRecord(CInt(K), CInt(L)) = I(K, L)
                Next L
            Next K
        End If
        ' retval2 is not assigned when the check above fails, so these lines read whatever it held
        ' from the last report.
        DispStack = retval2.Item("1")
        Dim DestRecno As Integer
        DestRecno = retval2.Item("1")
        Dim MyArr As String()
        MyArr = Split(DispRecord(DestRecno, 0), "|PMS|")
        MyTempDate1 = DispRecord(DestRecno, MyArr(1))
        MyTempDate2 = DispRecord(DestRecno, MyArr(1) + 1)
        cdt1 = MyTempDate1
        cdt2 = MyTempDate2
        SK_ModSplitgrid.JK_SettingDisplayBoard(IIf(NewWinFlag > 0, NewForm11, Me), 0)
    End Sub
    ''' <summary>
    ''' Same gated flow, using row 4 of SK_FrmCusparty's grid and MR_Partyrate_Main.
    ''' </summary>
    Public Sub PartyWiseProductRateToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PartyWiseProductRateToolStripMenuItem.Click
        On Error Resume Next
        Dim I, K, L As Object
        Dim DispName As String = String.Empty
        Dim MyTempDate1 As Date = cdt1
        Dim MyTempDate2 As Date = cdt2
        Call Form11Clear()
        Combo1.Visible = False
        Combo2.Visible = False
        Dim ReportEssNet2 As PmsEssReportNet.ReportEssNet = New PmsEssReportNet.ReportEssNet
        Dim ReportEssReportNet2 As PmsEssReport2Net.ReportEssReport2Net = New PmsEssReport2Net.ReportEssReport2Net
        Dim NewForm11 As New Form11New
        If Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(4, 1)) = 1 Then
            retval2 = ReportEssReportNet2.MR_Partyrate_Main(Me, ADOStrcnn, UseReportDateUniv, MyTempDate1, MyTempDate2, DispStack, DispRecord, LoginOperator, "", "", 0)
            I = retval2.Item("2")
            For K = LBound(I) To UBound(I)
                For L = LBound(I, 2) To UBound(I, 2)
                    DispRecord(CInt(K), CInt(L)) = I(K, L)
                Next L
            Next K
        End If
        DispStack = retval2.Item("1")
        Dim DestRecno As Integer
        DestRecno = retval2.Item("1")
        Dim MyArr As String()
        MyArr = Split(DispRecord(DestRecno, 0), "|PMS|")
        MyTempDate1 = DispRecord(DestRecno, MyArr(1))
        MyTempDate2 = DispRecord(DestRecno, MyArr(1) + 1)
        cdt1 = MyTempDate1
        cdt2 = MyTempDate2
        SK_ModSplitgrid.JK_SettingDisplayBoard(IIf(NewWinFlag > 0, NewForm11, Me), 0)
    End Sub
    ''' <summary>
    ''' Same gated flow, using row 5 of SK_FrmCusparty's grid and ProdReportServeAll_Main.
    ''' </summary>
    Public Sub RcmPrroductListToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RcmPrroductListToolStripMenuItem.Click
        On Error Resume Next
        Dim I, K, L As Object
        Dim DispName As String = String.Empty
        Dim MyTempDate1 As Date = cdt1
        Dim MyTempDate2 As Date = cdt2
        Call Form11Clear()
        Combo1.Visible = False
        Combo2.Visible = False
        Dim ReportEssNet2 As PmsEssReportNet.ReportEssNet = New PmsEssReportNet.ReportEssNet
        Dim ReportEssReportNet2 As PmsEssReport2Net.ReportEssReport2Net = New PmsEssReport2Net.ReportEssReport2Net
        Dim NewForm11 As New Form11New
        If Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(5, 1)) = 1 Then
            retval2 = ReportEssReportNet2.ProdReportServeAll_Main(Me, ADOStrcnn, UseReportDateUniv, MyTempDate1, MyTempDate2, DispStack, DispRecord, LoginOperator, "", "", 0)
            I = retval2.Item("2")
            For K = LBound(I) To UBound(I)
                For L = LBound(I, 2) To UBound(I, 2)
                    DispRecord(CInt(K), CInt(L)) = I(K, L)
                Next L
            Next K
        End If
        DispStack = retval2.Item("1")
        Dim DestRecno As Integer
        DestRecno = retval2.Item("1")
        Dim MyArr As String()
        MyArr = Split(DispRecord(DestRecno, 0), "|PMS|")
        MyTempDate1 = DispRecord(DestRecno, MyArr(1))
        MyTempDate2 = DispRecord(DestRecno, MyArr(1) + 1)
        ' cdt1 and cdt2 carry the stored range forward, so the next handler seeds its dates and
        ' report call from these values.
        cdt1 = MyTempDate1
        cdt2 = MyTempDate2
        SK_ModSplitgrid.JK_SettingDisplayBoard(IIf(NewWinFlag > 0, NewForm11, Me), 0)
    End Sub
End Class
