' Menu handlers that run sale-bill, pack-challan and van-loading reports from external report
' classes and load the results into the form's shared display buffers. Each handler passes the
' saved date range cdt1/cdt2, the connection string, DispStack and DispRecord to one report
' method. It copies the 2-D array returned under key "2" back into DispRecord and takes the new
' row counter from key "1". It then reads that row's column-0 text to find which columns hold the
' report's dates, stores them back in cdt1/cdt2 for the next report, and refreshes the display
' board. Errors are handled only by On Error Resume Next, so a failing statement is skipped and
' the handler carries on.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Runtime.InteropServices
Partial Friend Class Form11New
#Disable Warning IDE1006 ' Naming Styles
    Inherits System.Windows.Forms.Form
#Enable Warning IDE1006 ' Naming Styles

    ''' <summary>
    ''' Runs the product-wise pack-challan report, either on a fresh Form11New or on this form,
    ''' depending on NewWinFlag.
    ''' </summary>
    Public Sub mnusalebillcopypackchallanprodwise_Click(eventSender As Object, eventArgs As EventArgs) Handles mnusalebillcopypackchallanprodwise.Click
        ' Any runtime error is skipped. A failed report call leaves retval2 holding its previous
        ' value, and the later steps then run on that value.
        On Error Resume Next


        Dim TempDate1 As Date
        TempDate1 = cdt1
        Dim TempDate2 As Date
        TempDate2 = cdt2

        Dim TObj As New PmsEssReportNet.ReportEssNet


        Dim Appt As Object

        ' Both instances are created on every click. In the new-window branch FG is pointed at BB,
        ' so FG and BB refer to the same form from then on.
        Dim FG As Form11New = New Form11New
        Dim BB As Form11New = New Form11New
        ' When NewWinFlag is positive, the report is built on the separate form and this form is
        ' left as it is. Otherwise this form is cleared and its two combos are hidden before the
        ' report is built on Me.
        If NewWinFlag > 0 Then
            FG = BB
            retval2 = TObj.K_Disp_ReportProductPACK_Main(FG, ADOStrcnn, UseReportDateUniv, TempDate1, _
            TempDate2, DispStack, DispRecord, LoginOperator, "", "", 0)
            Dim j As Object
            Dim k As Object
            ' Key "2" of the result holds a two-dimensional array that replaces the matching cells
            ' of DispRecord.
            Appt = retval2("2")
            ' The loop bounds come from Appt in both dimensions, so DispRecord must be at least
            ' that large. Under Resume Next, a write that falls outside DispRecord is silently
            ' dropped.
            For j = LBound(Appt, 1) To UBound(Appt, 1)
                For k = LBound(Appt, 2) To UBound(Appt, 2)
                    DispRecord(j, k) = Appt(j, k)
                Next k
            Next j
            BB.MSHFlexGrid1.Focus()
        Else
            Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = TObj.K_Disp_ReportProductPACK_Main(Me, ADOStrcnn, UseReportDateUniv, TempDate1, _
            TempDate2, DispStack, DispRecord, LoginOperator, "", "", 0)
            Dim j As Object
            Dim k As Object
            Appt = retval2("2")
            For j = LBound(Appt, 1) To UBound(Appt, 1)
                For k = LBound(Appt, 2) To UBound(Appt, 2)
                    DispRecord(j, k) = Appt(j, k)
                Next k
            Next j
            Me.MSHFlexGrid1.Focus()
        End If
        ' Key "1" is stored both as the stack depth and, below, as the row index of the report
        ' just produced.
        DispStack = Retval2("1")
        Dim DispCTR As Integer
        Dim YY() As String
        DispCTR = retval2("1")
        ' Column 0 of the current row holds text split on "|PMS|". The second piece, YY(1), is the
        ' column number of the report's start date.
        YY = Split(DispRecord(DispCTR, 0), "|PMS|")
        ' With Option Strict Off, the text piece is converted to a number. For example, if column
        ' 0 is "x|PMS|5", the start date comes from column 5 and the end date from column "5" + 1,
        ' which is 6.
        TempDate1 = DispRecord(DispCTR, YY(1))
        TempDate2 = DispRecord(DispCTR, YY(1) + 1)
        ' Writing the dates back means the next report handler starts from the range that this
        ' report used.
        cdt1 = TempDate1
        cdt2 = TempDate2


        ' The board is refreshed on whichever form received the report.
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, FG, Me), 0)

    End Sub

    ''' <summary>
    ''' Same flow as the product-wise handler, but it calls SalePackReportBillAll_Fast from a
    ''' different report class to get a bill-wise pack report.
    ''' </summary>
    Public Sub mnusalebillcopypackchallansalebillwise_Click(eventSender As Object, eventArgs As EventArgs) Handles mnusalebillcopypackchallansalebillwise.Click
        On Error Resume Next

        Dim TempDate1 As Date
        TempDate1 = cdt1
        Dim TempDate2 As Date
        TempDate2 = cdt2

        ' This handler uses the Report2 library. The other pack handlers in this file use
        ' ReportEssNet.
        Dim TObj As New PmsEssReport2Net.ReportEssReport2Net


        Dim Appt As Object
        Dim FG As Form11New = New Form11New
        Dim BB As Form11New = New Form11New
        If NewWinFlag > 0 Then
            FG = BB
            retval2 = TObj.SalePackReportBillAll_Fast(FG, ADOStrcnn, UseReportDateUniv, TempDate1, TempDate2, DispStack, DispRecord, LoginOperator, "", "", 0)
            Dim j As Object
            Dim k As Object
            Appt = retval2("2")
            For j = LBound(Appt, 1) To UBound(Appt, 1)
                For k = LBound(Appt, 2) To UBound(Appt, 2)
                    DispRecord(j, k) = Appt(j, k)
                Next
            Next
            BB.MSHFlexGrid1.Focus()
        Else
            Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = TObj.SalePackReportBillAll_Fast(Me, ADOStrcnn, UseReportDateUniv, TempDate1, TempDate2, DispStack, DispRecord, LoginOperator, "", "", 0)
            Dim j As Object
            Dim k As Object
            Appt = retval2("2")
            For j = LBound(Appt, 1) To UBound(Appt, 1)
                For k = LBound(Appt, 2) To UBound(Appt, 2)
                    DispRecord(j, k) = Appt(j, k)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        ' The row counter and date columns are read exactly as in the product-wise handler, so the
        ' report must return the same marker layout in column 0.
        DispStack = Retval2("1")
        Dim DispCTR As Integer
        Dim YY() As String
        DispCTR = retval2("1")
        YY = Split(DispRecord(DispCTR, 0), "|PMS|")
        TempDate1 = DispRecord(DispCTR, YY(1))
        TempDate2 = DispRecord(DispCTR, YY(1) + 1)
        cdt1 = TempDate1
        cdt2 = TempDate2


        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, FG, Me), 0)
    End Sub

    ''' <summary>
    ''' Same flow, calling ProductWiseSalePackReport_Main_Fast for a product-wise sale pack report.
    ''' </summary>
    Public Sub mnusalebillcopypackchallansaleproduct_Click(eventSender As Object, eventArgs As EventArgs) Handles mnusalebillcopypackchallansaleproduct.Click
        On Error Resume Next

        Dim TempDate1 As Date
        TempDate1 = cdt1
        Dim TempDate2 As Date
        TempDate2 = cdt2

        Dim TObj As New PmsEssReportNet.ReportEssNet


        Dim Appt As Object

        Dim FG As Form11New = New Form11New
        Dim BB As Form11New = New Form11New
        If NewWinFlag > 0 Then
            FG = BB
            retval2 = TObj.ProductWiseSalePackReport_Main_Fast(FG, ADOStrcnn, UseReportDateUniv, TempDate1, _
            TempDate2, DispStack, DispRecord, LoginOperator, "", "", 0)
            Dim j As Object
            Dim k As Object
            Appt = retval2("2")
            For j = LBound(Appt, 1) To UBound(Appt, 1)
                For k = LBound(Appt, 2) To UBound(Appt, 2)
                    DispRecord(j, k) = Appt(j, k)
                Next k
            Next j
            BB.MSHFlexGrid1.Focus()
        Else
            Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = TObj.ProductWiseSalePackReport_Main_Fast(Me, ADOStrcnn, UseReportDateUniv, TempDate1, _
            TempDate2, DispStack, DispRecord, LoginOperator, "", "", 0)
            Dim j As Object
            Dim k As Object
            Appt = retval2("2")
            For j = LBound(Appt, 1) To UBound(Appt, 1)
                For k = LBound(Appt, 2) To UBound(Appt, 2)
                    DispRecord(j, k) = Appt(j, k)
                Next k
            Next j
            Me.MSHFlexGrid1.Focus()
        End If
        ' DispStack and DispCTR both take key "1". The date lookup below therefore reads the row
        ' the report has just filled.
        DispStack = Retval2("1")
        Dim DispCTR As Integer
        Dim YY() As String
        DispCTR = retval2("1")
        YY = Split(DispRecord(DispCTR, 0), "|PMS|")
        TempDate1 = DispRecord(DispCTR, YY(1))
        TempDate2 = DispRecord(DispCTR, YY(1) + 1)
        cdt1 = TempDate1
        cdt2 = TempDate2

        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, FG, Me), 0)

    End Sub

    ''' <summary>
    ''' Same flow, calling ChallanAnalysisByChallanHead_MAIN_Fast to analyse challans grouped by
    ''' challan head.
    ''' </summary>
    Public Sub mnusalebillcopypackchallansaleproductbychallanhead_Click(eventSender As Object, eventArgs As EventArgs) Handles mnusalebillcopypackchallansaleproductbychallanhead.Click
        On Error Resume Next
        Dim TempDate1 As Date
        TempDate1 = cdt1
        Dim TempDate2 As Date
        TempDate2 = cdt2

        Dim TObj As New PmsEssReportNet.ReportEssNet


        Dim Appt As Object

        Dim FG As Form11New = New Form11New
        Dim BB As Form11New = New Form11New
        If NewWinFlag > 0 Then
            FG = BB
            retval2 = TObj.ChallanAnalysisByChallanHead_MAIN_Fast(FG, ADOStrcnn, UseReportDateUniv, TempDate1, _
            TempDate2, DispStack, DispRecord, LoginOperator, "", "", 0)
            Dim j As Object
            Dim k As Object
            Appt = retval2("2")
            For j = LBound(Appt, 1) To UBound(Appt, 1)
                For k = LBound(Appt, 2) To UBound(Appt, 2)
                    DispRecord(j, k) = Appt(j, k)
                Next k
            Next j
            BB.MSHFlexGrid1.Focus()
        Else
            Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = TObj.ChallanAnalysisByChallanHead_MAIN_Fast(Me, ADOStrcnn, UseReportDateUniv, TempDate1, _
            TempDate2, DispStack, DispRecord, LoginOperator, "", "", 0)
            Dim j As Object
            Dim k As Object
            Appt = retval2("2")
            For j = LBound(Appt, 1) To UBound(Appt, 1)
                For k = LBound(Appt, 2) To UBound(Appt, 2)
                    DispRecord(j, k) = Appt(j, k)
                Next k
            Next j
            Me.MSHFlexGrid1.Focus()
        End If
        ' As in the other pack handlers, the date range is recovered from the returned row's own
        ' column layout rather than from the range that was passed in.
        DispStack = Retval2("1")
        Dim DispCTR As Integer
        Dim YY() As String
        DispCTR = retval2("1")
        YY = Split(DispRecord(DispCTR, 0), "|PMS|")
        TempDate1 = DispRecord(DispCTR, YY(1))
        TempDate2 = DispRecord(DispCTR, YY(1) + 1)
        cdt1 = TempDate1
        cdt2 = TempDate2

        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, FG, Me), 0)

    End Sub

    ''' <summary>
    ''' Builds the van-loading report, always on this form, and can also pass four values to a
    ''' Crystal report routine.
    ''' </summary>
    Public Sub mnusalebillcopypackchallanvanloading_Click(eventSender As Object, eventArgs As EventArgs) Handles mnusalebillcopypackchallanvanloading.Click
        On Error Resume Next

        Dim j As Object
        Dim k As Object
        Dim temp As Object
        Dim DispCTR As Object
        Dim YY As Object
        Dim FG As Object
        Dim TempDate1 As Date
        TempDate1 = cdt1
        Dim TempDate2 As Date
        TempDate2 = cdt2

        ' There is no new-window branch here: the current form is always cleared and reused.
        Form11Clear()
        Combo1.Visible = False
        Combo2.Visible = False
        Dim ReportProd As PmsEssacNet.PmsEssac4 = New PmsEssacNet.PmsEssac4()
        Dim Appt As Object
        ' The report comes from the PmsEssac4 class. It receives the same connection, date and
        ' buffer arguments as the other handlers.
        retval2 = ReportProd.Sk_VanLoadingReport_250310(Me, ADOStrcnn, UseReportDateUniv, _
                        TempDate1, TempDate2, DispStack, DispRecord, LoginOperator, "", "", 0)
        Appt = retval2("2")
        For j = LBound(Appt, 1) To UBound(Appt, 1)
            For k = LBound(Appt, 2) To UBound(Appt, 2)
                DispRecord(j, k) = Appt(j, k)
            Next
        Next
        ' Key "3" carries extra text. When it is empty, the Crystal step is skipped.
        temp = retval2("3")
        If temp <> "" Then
            Dim nCol1() As String
            ' The text is split on "@" and its first four pieces are passed on together with
            ' G_Con. If there are fewer than four pieces, the call fails on the missing index and
            ' is skipped under Resume Next.
            nCol1 = Split(temp, "@")
            Sk_VanLoadingReportOnCrystal_250310(nCol1(0), nCol1(1), nCol1(2), nCol1(3), G_Con)
        End If
        ' Row tracking and date recovery follow the same column-0 marker rule as the other
        ' handlers.
        DispStack = Retval2("1")
        DispCTR = retval2("1")
        YY = Split(DispRecord(DispCTR, 0), "|PMS|")
        TempDate1 = DispRecord(DispCTR, YY(1))
        TempDate2 = DispRecord(DispCTR, YY(1) + 1)
        cdt1 = TempDate1
        cdt2 = TempDate2

        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, FG, Me), 0)


    End Sub

End Class
