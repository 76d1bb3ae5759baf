' Menu handlers run reports from external report objects against pms.ADOStrcnn. The returned
' collection's item "2" is a two-dimensional array, which is copied cell by cell into the shared
' pms.DispRecord. Item "1" becomes pms.DispStack and is used as a row index. That row's column 0,
' split on "|PMS|", tells which cells hold the period dates written back to pms.cdt1 and pms.cdt2.
' The form also exposes its grid, content panel and caption through IAnalyticsReportHost.
Option Compare Binary
Option Explicit On

Imports Microsoft.VisualBasic
Imports VB = Microsoft.VisualBasic
Imports System
Imports System.Data.OleDb
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared

Imports System.Drawing.Printing
Imports PMSWNET.pmsCommon
Imports System.Runtime.InteropServices.Marshal
Imports System.Runtime.InteropServices
Imports System.Security

Partial Friend Class Form11New
    Inherits System.Windows.Forms.Form
    Implements IAnalyticsReportHost

    ''' <summary>
    ''' Pairs a report key with a display name and a category, which defaults to "Inventory";
    ''' ToString returns DisplayName, so list controls show the readable name.
    ''' </summary>
    Private Class AnalyticsReportOption
        Public Key As String
        Public DisplayName As String
        Public Category As String

        Public Sub New(ByVal reportKey As String, ByVal reportDisplayName As String, Optional ByVal reportCategory As String = "Inventory")
            Key = reportKey
            DisplayName = reportDisplayName
            Category = reportCategory
        End Sub

        Public Overrides Function ToString() As String
            Return DisplayName
        End Function
    End Class

    Private Sub ProductionConversonToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProductionConversonToolStripMenuItem.Click
        ' A failing step is skipped and execution continues with the next line.
        On Error Resume Next
        Dim alstr As Object
        Dim intg As Object, intgg As Object
        Dim newindex As Object
        Dim strarr() As String
        Dim TmpCdt1 As Date
        Dim TmpCdt2 As Date
        Dim StkTmDtCnt As Integer
        Dim newobj As PmsEssReport2Net.ReportEssReport2Net
        ' The current period is captured before Form11Clear runs and is passed to the report call.
        TmpCdt1 = pms.cdt1
        TmpCdt2 = pms.cdt2
        Call Form11Clear()
        newobj = New PmsEssReport2Net.ReportEssReport2Net
        ' The report runs only when this grid cell equals 1; otherwise the steps below read
        ' pms.retval2 as left by an earlier call.
        If My.Forms.SK_FrmCusparty.MSHFlexGrid1.TextMatrix(13, 1) = 1 Then
            pms.retval2 = newobj.FnProductionConversionReport(Me, pms.ADOStrcnn, pms.UseReportDateUniv, TmpCdt1, TmpCdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator)
            alstr = pms.retval2.Item("2")
            ' Both dimensions are walked with LBound and UBound, so the copy works whatever base
            ' the returned array uses.
            For intg = LBound(alstr, 1) To UBound(alstr, 1)
                For intgg = LBound(alstr, 2) To UBound(alstr, 2)
                    pms.DispRecord(intg, intgg) = alstr(intg, intgg)
                Next intgg
            Next intg
        End If
        pms.DispStack = pms.retval2.Item("1")
        StkTmDtCnt = pms.retval2.Item("1")
        ' The split row text holds a column index in field 1 and a row index in field 2.
        strarr = Split(pms.DispRecord(StkTmDtCnt, 0), "|PMS|")
        ' Here the row index is replaced by field 2. For example, "A|PMS|4|PMS|2" makes the dates
        ' come from DispRecord(2,4) and DispRecord(2,5).
        StkTmDtCnt = Val(strarr(2))
        TmpCdt1 = CDate(pms.DispRecord(StkTmDtCnt, strarr(1)))
        TmpCdt2 = CDate(pms.DispRecord(StkTmDtCnt, strarr(1) + 1))
        pms.cdt1 = TmpCdt1
        pms.cdt2 = TmpCdt2
        My.Forms.SK_FrmCusparty.Close()
        ' With NewWinFlag at 0, the display board is set up on this form.
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, newindex, Me), 0)
    End Sub

    Private Sub PartyWiseBillWiseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PartyWiseBillWiseToolStripMenuItem.Click
        On Error Resume Next
        Dim TmpCdt1 As Date
        Dim TmpCdt2 As Date
        Dim newobj As PmsEssReport2Net.ReportEssReport2Net
        TmpCdt1 = pms.cdt1
        TmpCdt2 = pms.cdt2
        Call Form11Clear()
        Combo1.Visible = False
        Combo2.Visible = False
        newobj = New PmsEssReport2Net.ReportEssReport2Net
        newobj.PartyWiseBillWise_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, TmpCdt1, TmpCdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator)
    End Sub

    ''' <summary>
    ''' There is no error handler in this method, so an exception from the report call propagates to
    ''' the caller.
    ''' </summary>
    Private Sub PartyWiseCustomIIToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PartyWiseCustomIIToolStripMenuItem.Click
        Dim obj As PmsEssReportNet.ReportEssNet
        Dim aprd1, aprd2
        obj = New PmsEssReportNet.ReportEssNet
        aprd1 = pms.cdt1
        aprd2 = pms.cdt2
        Call Form11Clear()
        ' The saved dates are held as Object, so CDate converts them before the call.
        obj.SaleReportBillCopyByPartyCustomIIDatewise_Main(Me, pms.ADOStrcnn, CDate(aprd1), CDate(aprd2))
        MSHFlexGrid1.Focus()
    End Sub

    Private Sub ByMinMaxWithStockValueToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ByMinMaxWithStockValueToolStripMenuItem.Click
        On Error Resume Next
        Dim alstr As Object
        Dim intg As Object, intgg As Object
        Dim TmpCdt1 As Date
        Dim TmpCdt2 As Date
        Dim newobj As PmsEssReportNet.ReportEssNet
        TmpCdt1 = pms.cdt1
        TmpCdt2 = pms.cdt2
        newobj = New PmsEssReportNet.ReportEssNet
        ' Both forms are created on every click, but only the one-window path uses them.
        Dim newindex As New Form11New
        Dim sheetindex As New Form11New
        ' The report title is written into column 0 of the current DispStack row before the report
        ' runs.
        pms.DispRecord(pms.DispStack, 0) = "BY MIN MAX WITH STOCK VALUE REPORT"
        ' A positive NewWinFlag sends the report to a separate Form11New and leaves this form's
        ' grid untouched.
        If NewWinFlag > 0 Then
            newindex = sheetindex
            pms.retval2 = newobj.ByMinMaxWithStockValue(newindex, pms.ADOStrcnn, TmpCdt1, TmpCdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator)
            alstr = pms.retval2.Item("2")
            For intg = LBound(alstr, 1) To UBound(alstr, 1)
                For intgg = LBound(alstr, 2) To UBound(alstr, 2)
                    pms.DispRecord(intg, intgg) = alstr(intg, intgg)
                Next intgg
            Next intg
            sheetindex.MSHFlexGrid1.Focus()
        Else
            Call Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = newobj.ByMinMaxWithStockValue(Me, pms.ADOStrcnn, TmpCdt1, TmpCdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator)
            alstr = pms.retval2.Item("2")
            For intg = LBound(alstr, 1) To UBound(alstr, 1)
                For intgg = LBound(alstr, 2) To UBound(alstr, 2)
                    pms.DispRecord(intg, intgg) = alstr(intg, intgg)
                Next intgg
            Next intg
            MSHFlexGrid1.Focus()
        End If
        pms.DispStack = pms.retval2.Item("1")
        Dim StkTmDtCnt As Integer
        Dim strarr() As String
        StkTmDtCnt = pms.retval2.Item("1")
        strarr = Split(pms.DispRecord(StkTmDtCnt, 0), "|PMS|")
        ' Unlike the production conversion handler, the dates are read from the row returned as
        ' item "1", not from field 2. The grid values are converted implicitly to Date.
        TmpCdt1 = pms.DispRecord(StkTmDtCnt, strarr(1))
        TmpCdt2 = pms.DispRecord(StkTmDtCnt, strarr(1) + 1)
        pms.cdt1 = TmpCdt1
        pms.cdt2 = TmpCdt2
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, newindex, Me), 0)
    End Sub

    Public Sub ShowAnalyticsPreview(ByVal context As AnalyticsReportContext) Implements IAnalyticsReportHost.ShowAnalyticsPreview
        ' The preview is delegated entirely to AnalyticsController, with the context passed
        ' through.
        AnalyticsController.ShowPreview(context)
    End Sub

    Public Sub HideEmbeddedAnalyticsPreview()
        ' Passes False to HidePreview.
        AnalyticsController.HidePreview(False)
    End Sub

    Private ReadOnly Property AnalyticsOwnerForm As Form Implements IAnalyticsReportHost.AnalyticsOwnerForm
        Get
            Return Me
        End Get
    End Property

    Private ReadOnly Property AnalyticsGrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid Implements IAnalyticsReportHost.AnalyticsGrid
        Get
            Return MSHFlexGrid1
        End Get
    End Property

    Private ReadOnly Property AnalyticsContentPanel As ToolStripContentPanel Implements IAnalyticsReportHost.AnalyticsContentPanel
        Get
            Return ToolStripContainer1.ContentPanel
        End Get
    End Property

    Private ReadOnly Property AnalyticsReportCaption As String Implements IAnalyticsReportHost.AnalyticsReportCaption
        Get
            ' Returns an empty string when Text is Nothing, so callers never receive a null
            ' caption.
            Return If(Text, String.Empty)
        End Get
    End Property
End Class
