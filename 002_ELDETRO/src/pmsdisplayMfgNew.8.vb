' Menu handlers on a manufacturing display form each open one screen or report and return. Most
' handlers build a PmsConversionNet4.Main helper, copy this form's full-screen flag and PmsConMfg
' connection into it, then call one entry method with G_Con and this form as owner. The protocol
' procedure report instead uses the date range held in cdt1 and cdt2. The Shown handler queues a
' maximize step, which checks the form's state again just before it runs.
Imports pmsCommonNet4v2.publicHelpingNet4v2
Imports PmsGuidSourceNet4v2
Imports System.Reflection
Imports pmsClosing.Sk_ModEventLog
Imports PmsGstValidationDll.FormGstValidation

Partial Friend Class pmsdisplayMfgNew
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The property setters must run before the entry method so the opened screen sees the same
    ''' connection and full-screen mode as this form.
    ''' </summary>
    Private Sub ProductionLedgerEntryToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ProductionLedgerEntryToolStripMenuItem.Click
        ' Any error is ignored, so a failed lookup or open leaves the click with no visible
        ' effect.
        On Error Resume Next
        Dim sysObj As New PmsConversionNet4.Main
        sysObj = New PmsConversionNet4.Main()
        sysObj.PMSFullScreenVal = PMSFullScreen
        sysObj.Set_PmsConMfg = PmsConMfg
        sysObj.FrmMfgStock(G_Con, Me)
    End Sub

    Private Sub TestAnalysisReportDMWaterToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TestAnalysisReportDMWaterToolStripMenuItem.Click
        On Error Resume Next
        Dim sysObj As New PmsConversionNet4.Main
        sysObj = New PmsConversionNet4.Main()
        sysObj.PMSFullScreenVal = PMSFullScreen
        sysObj.Set_PmsConMfg = PmsConMfg
        sysObj.pmsShowpmsSkFrmWaterProdAnalysis(G_Con, Me)
    End Sub

    Private Sub ProductionPlanningToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ProductionPlanningToolStripMenuItem1.Click
        On Error Resume Next
        Dim sysObj As New PmsConversionNet4.Main
        sysObj = New PmsConversionNet4.Main()
        sysObj.PMSFullScreenVal = PMSFullScreen
        sysObj.Set_PmsConMfg = PmsConMfg
        sysObj.pmsShowpmskfrmplanning(G_Con, Me)
    End Sub

    Private Sub ReleaseOrderToolStripMenuItem_Click_1(sender As Object, e As EventArgs) Handles ReleaseOrderToolStripMenuItem.Click
        On Error Resume Next
        Dim sysObj As New PmsConversionNet4.Main
        sysObj = New PmsConversionNet4.Main()
        sysObj.PMSFullScreenVal = PMSFullScreen
        sysObj.Set_PmsConMfg = PmsConMfg
        sysObj.SK_FrmRorder(G_Con, Me)
    End Sub


    Private Sub PRODUCTIONSECTIONToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles PRODUCTIONSECTIONToolStripMenuItem1.Click
        On Error Resume Next


        Dim sysObj As New SK_FrmProtocol

        ' Show(Me) opens the protocol form without blocking and makes this form its owner.
        sysObj.Show(Me)
    End Sub

    Private Sub REQUISTIONRETURNSLIPToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles REQUISTIONRETURNSLIPToolStripMenuItem.Click
        On Error Resume Next
        Dim sysObj As New PmsConversionNet4.Main
        sysObj = New PmsConversionNet4.Main()
        sysObj.PMSFullScreenVal = PMSFullScreen
        ' Unlike the other handlers, this one also passes the ADOStrcnn connection string.
        sysObj.Set_ADOStrcnn = ADOStrcnn
        sysObj.Set_PmsConMfg = PmsConMfg
        ' The callback is set by late binding, so the property name is resolved only at run time.
        ' If that fails, Resume Next moves on and the return slip still opens.
        CallByName(sysObj, "Set_ProductCreateHandler", CallType.Set, New Action(Of Form)(AddressOf OpenProductMasterFromRequisitionSelection))
        sysObj.pmsShowsSK_FrmRqReturn(G_Con, Me)
    End Sub

    Private Sub ProdCompostionToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ProdCompostionToolStripMenuItem.Click
        On Error Resume Next
        Dim sysObj As New PmsConversionNet4.Main
        sysObj = New PmsConversionNet4.Main()
        sysObj.PMSFullScreenVal = PMSFullScreen
        sysObj.Set_PmsConMfg = PmsConMfg
        sysObj.ProdComposition(G_Con, Me)
    End Sub

    Private Sub ProtocolMfgProcedureDetailToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ProtocolMfgProcedureDetailToolStripMenuItem.Click
        On Error GoTo PeWeLl
        On Error Resume Next
        Dim TmpDt1 As Object
        Dim TmpDt2 As Object
        ' The dates are kept as Object and converted with CDate at the call. A failed conversion
        ' skips the report, but the display-board step below still runs.
        TmpDt1 = cdt1
        TmpDt2 = cdt2


        Dim sysObj As New PmsEssReportMNet4v2.ReportEssMfg
        sysObj = New PmsEssReportMNet4v2.ReportEssMfg
        sysObj.Set_PmsConMfg = PmsConMfg
        sysObj.SK_ProtocolMFGProcedureDetail(Me, PmsConMfg, UseReportDateUniv, CDate(TmpDt1), CDate(TmpDt2), DispStack, DispRecord, LoginOperator, "", "")

        ' Runs after the report call, whether or not that call failed.
        Call Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)
        Exit Sub
PeWeLl:
        MsgBox(Err.Description)
        Resume Next
    End Sub

    Private Sub pmsdisplayMfgNew_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        On Error Resume Next
        MaximizeMdiChildAfterLayout()
    End Sub

    Private Sub MaximizeMdiChildAfterLayout()
        On Error Resume Next

        ' Only MDI children are maximized. A disposed form has no handle to post to.
        If Me.MdiParent Is Nothing OrElse Me.IsDisposed Then
            Exit Sub
        End If

        ' BeginInvoke posts the call to the message queue, so it runs after Shown and the pending
        ' MDI layout have finished.
        Me.BeginInvoke(New MethodInvoker(AddressOf MaximizeMdiChildNow))
    End Sub

    Private Sub MaximizeMdiChildNow()
        On Error Resume Next

        ' The form may have been closed or hidden after the call was queued, so its state is
        ' checked again.
        If Me.MdiParent Is Nothing OrElse Me.IsDisposed OrElse Not Me.Visible Then
            Exit Sub
        End If

        ' Going through Normal forces a real state change even if the form already reports
        ' Maximized, so the MDI child is laid out again at full size.
        Me.WindowState = FormWindowState.Normal
        Me.WindowState = FormWindowState.Maximized
    End Sub

End Class
