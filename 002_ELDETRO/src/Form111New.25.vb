' Six menu handlers each run one sales report from the PmsMGTReportNet4 component over the date
' range held in pms.cdt1 and pms.cdt2. When NewWinFlag is positive the report goes into a newly
' created Form111New; otherwise this form is cleared and reused. The component returns a keyed
' result. In five handlers, entry "2" is a two-dimensional array that is copied cell by cell into
' the shared pms.DispRecord buffer. Entry "1" gives the row whose column-0 tag points at the
' columns holding the new from and to dates, which are written back to pms.cdt1 and pms.cdt2 so
' the next report starts from them. JK_SettingDisplayBoard then configures the form that received
' the report, and the two target-achievement handlers also record an analytics report key.
#Region "Imports"

Imports System.Net.Http
Imports Newtonsoft.Json
Imports System.IO.Compression

Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports CrystalDecisions.Windows.Forms

#End Region

Partial Class Form111New

    Inherits System.Windows.Forms.Form
    Implements IAnalyticsReportHost


#Region "Report Sales"
#Region "sales State Type"
    ''' <summary>
    ''' Menu handler for the report produced by SK_SaletypesaletransferState_main. The other five
    ''' handlers follow the same sequence with a different report call.
    ''' </summary>
    Public Sub mnuterrstatesaletype_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterrstatesaletype.Click
        ' With On Error Resume Next, a failing step is skipped rather than raised. The date
        ' write-back and display-board call still run even if the report or the copy fails, using
        ' whatever values the variables hold at that point.
        On Error Resume Next
        Dim dispdata As Object
        Dim i As Object
        Dim j As Object
        Dim cdtf As Date
        ' The report starts from the range the previous report left in pms.cdt1 and pms.cdt2.
        cdtf = pms.cdt1
        Dim cdtt As Date
        cdtt = pms.cdt2
        Dim rs As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim f1 As New Form111New
        Dim f2 As New Form111New 'for new window
        ' When NewWinFlag is positive the report goes into a new Form111New. After the assignment,
        ' f1 and f2 refer to that same new form, and this form is left as it is.
        If NewWinFlag > 0 Then
            f1 = f2
            ' dispstack and pms.DispRecord are handed to the report along with the range, and the
            ' keyed result is kept in pms.retval2 for the steps below.
            pms.retval2 = rs.SK_SaletypesaletransferState_main(f1, pms.ADOStrcnn, pms.UseReportDateUniv, cdtf, cdtt, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            dispdata = pms.retval2("2")
            ' Copies the returned array into pms.DispRecord using each dimension's own bounds, so
            ' cell (i, j) lands at the same indices. pms.DispRecord has to cover those bounds.
            For i = LBound(dispdata, 1) To UBound(dispdata, 1)
                For j = LBound(dispdata, 2) To UBound(dispdata, 2)
                    pms.DispRecord(i, j) = dispdata(i, j)
                Next j
            Next i
            f2.MSHFlexGrid1.Focus()
        Else
            ' When this form is reused, it is cleared and both combo boxes are hidden before the
            ' report fills it.
            Call Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False

            pms.retval2 = rs.SK_SaletypesaletransferState_main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, cdtf, cdtt, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            dispdata = pms.retval2("2")
            For i = LBound(dispdata, 1) To UBound(dispdata, 1)
                For j = LBound(dispdata, 2) To UBound(dispdata, 2)
                    pms.DispRecord(i, j) = dispdata(i, j)
                Next j
            Next i
            MSHFlexGrid1.Focus()
        End If
        ' Entry "1" is both the new dispstack and the row index of the report's tag row.
        dispstack = pms.retval2("1")
        Dim TempTag As Integer
        TempTag = pms.retval2("1")
        Dim SplitTag() As String
        ' Column 0 of that row carries a tag whose second "|PMS|" piece is a column number. For a
        ' tag "A|PMS|5", SplitTag(1) is "5", so the from date is read from column 5 and "5" + 1
        ' gives column 6 for the to date.
        SplitTag = Split(pms.DispRecord(TempTag, 0), "|PMS|")
        cdtf = (pms.DispRecord(TempTag, SplitTag(1)))
        cdtt = pms.DispRecord(TempTag, (SplitTag(1) + 1))
        ' Writing the dates back makes the range shown by this report the starting range of the
        ' next one.
        pms.cdt1 = cdtf
        pms.cdt2 = cdtt
        ' Display settings go to the form that received the report: f1 in new-window mode,
        ' otherwise this form.
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, f1, Me), 0)
    End Sub
#End Region
#Region "sales State Type Collection"
    ''' <summary>
    ''' Same sequence as the handler above, with SK_SaletypeCollection_MAIN supplying the report and
    ''' the same tag-row rule setting the next date range.
    ''' </summary>
    Public Sub mnuterrstatesaletypecoll_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterrstatesaletypecoll.Click
        On Error Resume Next
        Dim dispdata As Object
        Dim i As Object
        Dim j As Object
        Dim cdtf As Date
        cdtf = pms.cdt1
        Dim cdtt As Date
        cdtt = pms.cdt2
        Dim rs As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim f1 As New Form111New
        Dim f2 As New Form111New 'for new window
        If NewWinFlag > 0 Then
            f1 = f2
            pms.retval2 = rs.SK_SaletypeCollection_MAIN(f1, pms.ADOStrcnn, pms.UseReportDateUniv, cdtf, cdtt, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            dispdata = pms.retval2("2")
            For i = LBound(dispdata, 1) To UBound(dispdata, 1)
                For j = LBound(dispdata, 2) To UBound(dispdata, 2)
                    pms.DispRecord(i, j) = dispdata(i, j)
                Next j
            Next i
            f2.MSHFlexGrid1.Focus()
        Else
            Call Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False

            pms.retval2 = rs.SK_SaletypeCollection_MAIN(Me, pms.ADOStrcnn, pms.UseReportDateUniv, cdtf, cdtt, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            dispdata = pms.retval2("2")
            For i = LBound(dispdata, 1) To UBound(dispdata, 1)
                For j = LBound(dispdata, 2) To UBound(dispdata, 2)
                    pms.DispRecord(i, j) = dispdata(i, j)
                Next j
            Next i
            MSHFlexGrid1.Focus()
        End If
        dispstack = pms.retval2("1")
        Dim TempTag As Integer
        TempTag = pms.retval2("1")
        Dim SplitTag() As String
        SplitTag = Split(pms.DispRecord(TempTag, 0), "|PMS|")
        cdtf = (pms.DispRecord(TempTag, SplitTag(1)))
        cdtt = pms.DispRecord(TempTag, (SplitTag(1) + 1))
        pms.cdt1 = cdtf
        pms.cdt2 = cdtt
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, f1, Me), 0)
    End Sub
#End Region
#Region "sales State Type TrackOutstanding"
    ''' <summary>
    ''' Same sequence again, with SK_Saletypeutstandings_main as the report call.
    ''' </summary>
    Public Sub mnuterrstatesaletypeoutstanding_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterrstatesaletypeoutstanding.Click
        On Error Resume Next
        Dim dispdata As Object
        Dim i As Object
        Dim j As Object
        Dim cdtf As Date
        cdtf = pms.cdt1
        Dim cdtt As Date
        cdtt = pms.cdt2
        Dim rs As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim f1 As New Form111New
        Dim f2 As New Form111New 'for new window
        If NewWinFlag > 0 Then
            f1 = f2
            pms.retval2 = rs.SK_Saletypeutstandings_main(f1, pms.ADOStrcnn, pms.UseReportDateUniv, cdtf, cdtt, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            dispdata = pms.retval2("2")
            For i = LBound(dispdata, 1) To UBound(dispdata, 1)
                For j = LBound(dispdata, 2) To UBound(dispdata, 2)
                    pms.DispRecord(i, j) = dispdata(i, j)
                Next j
            Next i
            f2.MSHFlexGrid1.Focus()
        Else
            Call Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False

            pms.retval2 = rs.SK_Saletypeutstandings_main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, cdtf, cdtt, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            dispdata = pms.retval2("2")
            For i = LBound(dispdata, 1) To UBound(dispdata, 1)
                For j = LBound(dispdata, 2) To UBound(dispdata, 2)
                    pms.DispRecord(i, j) = dispdata(i, j)
                Next j
            Next i
            MSHFlexGrid1.Focus()
        End If
        dispstack = pms.retval2("1")
        Dim TempTag As Integer
        TempTag = pms.retval2("1")
        Dim SplitTag() As String
        SplitTag = Split(pms.DispRecord(TempTag, 0), "|PMS|")
        cdtf = (pms.DispRecord(TempTag, SplitTag(1)))
        cdtt = pms.DispRecord(TempTag, (SplitTag(1) + 1))
        pms.cdt1 = cdtf
        pms.cdt2 = cdtt
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, f1, Me), 0)
    End Sub
#End Region

#Region "Sales Vs Target Report"
    ''' <summary>
    ''' Target-achievement report via SK_TargetAchievementReport_main. Besides the usual sequence,
    ''' it tags the receiving form with the analytics key "Territory_Target_TargetAchievement".
    ''' </summary>
    Public Sub mnuterrtargetachive_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterrtargetachive.Click
        On Error Resume Next
        Dim dispdata As Object
        Dim i As Object
        Dim j As Object
        Dim cdtf As Date
        cdtf = pms.cdt1
        Dim cdtt As Date
        cdtt = pms.cdt2
        Dim rs As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim f1 As New Form111New
        Dim f2 As New Form111New 'for new window
        If NewWinFlag > 0 Then
            f1 = f2
            pms.retval2 = rs.SK_TargetAchievementReport_main(f1, pms.ADOStrcnn, pms.UseReportDateUniv, cdtf, cdtt, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            dispdata = pms.retval2("2")
            For i = LBound(dispdata, 1) To UBound(dispdata, 1)
                For j = LBound(dispdata, 2) To UBound(dispdata, 2)
                    pms.DispRecord(i, j) = dispdata(i, j)
                Next j
            Next i
            ' The key is set on the new window after its grid data is copied and before focus
            ' moves to it.
            f1.SetAnalyticsReportKey("Territory_Target_TargetAchievement")
            f2.MSHFlexGrid1.Focus()
        Else
            Call Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = rs.SK_TargetAchievementReport_main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, cdtf, cdtt, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            dispdata = pms.retval2("2")
            For i = LBound(dispdata, 1) To UBound(dispdata, 1)
                For j = LBound(dispdata, 2) To UBound(dispdata, 2)
                    pms.DispRecord(i, j) = dispdata(i, j)
                Next j
            Next i
            ' In the same-form branch the key is set on this form instead.
            SetAnalyticsReportKey("Territory_Target_TargetAchievement")
            MSHFlexGrid1.Focus()
        End If
        dispstack = pms.retval2("1")
        Dim TempTag As Integer
        TempTag = pms.retval2("1")
        Dim SplitTag() As String
        SplitTag = Split(pms.DispRecord(TempTag, 0), "|PMS|")
        cdtf = (pms.DispRecord(TempTag, SplitTag(1)))
        cdtt = pms.DispRecord(TempTag, (SplitTag(1) + 1))
        pms.cdt1 = cdtf
        pms.cdt2 = cdtt
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, f1, Me), 0)

        ' After the display board is set up, the key is also recorded as displayed, with f1 passed
        ' in both branches.
        SetDisplayedAnalyticsReportKey(f1, "Territory_Target_TargetAchievement")
    End Sub
#End Region

#Region "Sales Vs Target AreaWise Report"
    ''' <summary>
    ''' Area-wise comparison report via SK_AreaWiseSalevsTarget_MAIN. It follows the plain sequence
    ''' and sets no analytics key.
    ''' </summary>
    Public Sub mnuterrtargetachivearea_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterrtargetachivearea.Click
        On Error Resume Next
        Dim dispdata As Object
        Dim i As Object
        Dim j As Object
        Dim cdtf As Date
        cdtf = pms.cdt1
        Dim cdtt As Date
        cdtt = pms.cdt2
        Dim rs As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim f1 As New Form111New
        Dim f2 As New Form111New 'for new window
        If NewWinFlag > 0 Then
            f1 = f2
            pms.retval2 = rs.SK_AreaWiseSalevsTarget_MAIN(f1, pms.ADOStrcnn, pms.UseReportDateUniv, cdtf, cdtt, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            dispdata = pms.retval2("2")
            For i = LBound(dispdata, 1) To UBound(dispdata, 1)
                For j = LBound(dispdata, 2) To UBound(dispdata, 2)
                    pms.DispRecord(i, j) = dispdata(i, j)
                Next j
            Next i
            f2.MSHFlexGrid1.Focus()
        Else
            Call Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = rs.SK_AreaWiseSalevsTarget_MAIN(Me, pms.ADOStrcnn, pms.UseReportDateUniv, cdtf, cdtt, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            dispdata = pms.retval2("2")
            For i = LBound(dispdata, 1) To UBound(dispdata, 1)
                For j = LBound(dispdata, 2) To UBound(dispdata, 2)
                    pms.DispRecord(i, j) = dispdata(i, j)
                Next j
            Next i
            MSHFlexGrid1.Focus()
        End If
        dispstack = pms.retval2("1")
        Dim TempTag As Integer
        TempTag = pms.retval2("1")
        Dim SplitTag() As String
        SplitTag = Split(pms.DispRecord(TempTag, 0), "|PMS|")
        cdtf = (pms.DispRecord(TempTag, SplitTag(1)))
        cdtt = pms.DispRecord(TempTag, (SplitTag(1) + 1))
        pms.cdt1 = cdtf
        pms.cdt2 = cdtt
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, f1, Me), 0)
    End Sub
#End Region

#Region "Sales Vs Target HQR Wise Report"
    ''' <summary>
    ''' Report via SK_SalevsTargetHQRWise_MAIN, tagged with the analytics key
    ''' "Territory_Target_TargetAchievementHqtrWise".
    ''' </summary>
    Public Sub mnuterrtargetachivehead_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterrtargetachivehead.Click
        On Error Resume Next
        Dim cdtf As Date
        cdtf = pms.cdt1
        Dim cdtt As Date
        cdtt = pms.cdt2
        Dim rs As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim f1 As New Form111New
        Dim f2 As New Form111New 'for new window
        If NewWinFlag > 0 Then
            f1 = f2
            ' No entry "2" is copied in this handler, so the tag-row lookup below reads
            ' pms.DispRecord as it stands after this call.
            pms.retval2 = rs.SK_SalevsTargetHQRWise_MAIN(f1, pms.ADOStrcnn, pms.UseReportDateUniv, cdtf, cdtt, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            f1.SetAnalyticsReportKey("Territory_Target_TargetAchievementHqtrWise")
            f2.MSHFlexGrid1.Focus()
        Else
            Call Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = rs.SK_SalevsTargetHQRWise_MAIN(Me, pms.ADOStrcnn, pms.UseReportDateUniv, cdtf, cdtt, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            SetAnalyticsReportKey("Territory_Target_TargetAchievementHqtrWise")
            MSHFlexGrid1.Focus()
        End If
        ' The date write-back follows the same tag-column rule as the other handlers. For example,
        ' a tag ending "|PMS|3" takes the dates from columns 3 and 4.
        dispstack = pms.retval2("1")
        Dim TempTag As Integer
        TempTag = pms.retval2("1")
        Dim SplitTag() As String
        SplitTag = Split(pms.DispRecord(TempTag, 0), "|PMS|")
        cdtf = (pms.DispRecord(TempTag, SplitTag(1)))
        cdtt = pms.DispRecord(TempTag, (SplitTag(1) + 1))
        pms.cdt1 = cdtf
        pms.cdt2 = cdtt
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, f1, Me), 0)

        ' Records the displayed key with f1, in the same way as the earlier target-achievement
        ' handler.
        SetDisplayedAnalyticsReportKey(f1, "Territory_Target_TargetAchievementHqtrWise")
    End Sub
#End Region

#End Region


End Class
