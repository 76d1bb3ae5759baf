Option Strict Off
Option Explicit On
Partial Friend Class Form3
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' INVALID_HANDLE_VALUE, what OpenFlotingReportPipe (CreateFileW) gives back on failure.
    ''' </summary>
    Private Shared ReadOnly FlotingReportInvalidHandle As New IntPtr(-1)

    ''' <summary>
    ''' Turns the floating report on or off for frm: the flags, the saved setting (when persist),
    ''' the auto menu item (without raising its own toggle) and the button. Called from worker
    ''' threads too, so it runs itself on the form's thread.
    ''' </summary>
    Private Shared Sub SetFlotingReportAutoEnabled(ByVal frm As Form3, ByVal enabled As Boolean, ByVal persist As Boolean)
        If frm.InvokeRequired Then
            frm.BeginInvoke(New Action(Sub() SetFlotingReportAutoEnabled(frm, enabled, persist)))
            Return
        End If
        frm.flotingReportOpenedByButton = enabled
        frm.flotingReportAutoEnabled = enabled
        If persist Then frm.WriteFlotingReportAutoEnabled(enabled)
        frm.flotingReportAutoSyncing = True
        If frm.flotingReportAutoMenuItem IsNot Nothing AndAlso frm.flotingReportAutoMenuItem.Checked <> enabled Then
            frm.flotingReportAutoMenuItem.Checked = enabled
        End If
        frm.flotingReportAutoSyncing = False
        frm.RefreshFlotingReportButtonState()
    End Sub

    ''' <summary>
    ''' One-time hint, like calculateDiscountOnMRPAlert: tells where the blank HSN/SAC alert is
    ''' switched on. "Got It" stores the marker in InternalPara, "Ignore" shows it again next time.
    ''' </summary>
    Private Sub DisplayAlertForHSNSACProduct()
        On Error Resume Next
        Dim dr() As DataRow = GetParameter2DataTable("fieldname1='DisplayAlertForHSNSACProduct'", False, 0, True)
        If dr.Length > 0 Then Exit Sub
        Dim dmType As Integer = ShowCustomeMsgBoxJK("To Get An Alert While Selling A Product Whose HSN/SAC Is Blank : Pl Tick 'Display Alert For HSN/SAC' In Parameters.", " &Got It! Ok,&Ignore Msg", "HSN/SAC Alert", "", "1", enmMsgBoxStyle.MsgInfo)
        If dmType = 1 Then
            Dim sCmd As New OleDb.OleDbCommand("insert into InternalPara (fieldname1,FieldValue1) values ('DisplayAlertForHSNSACProduct',1)", G_OleCon)
            sCmd.ExecuteNonQuery()
            dr = GetParameter2DataTable("fieldname1='DisplayAlertForHSNSACProduct'", True, 2000, True)
        End If
    End Sub

    ''' <summary>
    ''' The sale's side windows (return F5, tax details, footer, other info) are kept between
    ''' invoices; any that is missing or disposed is made again before use.
    ''' </summary>
    Private Sub asEnsureSaleDialogObjects()
        If frmSaleF5 Is Nothing OrElse frmSaleF5.IsDisposed Then frmSaleF5 = New PmsfrmSaleReturn
        If frmSaleF5.pmsFrmTaxDetail_RETURN Is Nothing OrElse frmSaleF5.pmsFrmTaxDetail_RETURN.IsDisposed Then frmSaleF5.pmsFrmTaxDetail_RETURN = New pmsFrmTaxDetails
        If pmsFrmTaxDetail_SALE Is Nothing OrElse pmsFrmTaxDetail_SALE.IsDisposed Then pmsFrmTaxDetail_SALE = New pmsFrmTaxDetails
        If Sk_FrmFooter Is Nothing OrElse Sk_FrmFooter.IsDisposed Then Sk_FrmFooter = New SK_FrmFooterdetail
        If pmsFrmOtherInfo Is Nothing OrElse pmsFrmOtherInfo.IsDisposed Then pmsFrmOtherInfo = New JK_FrmSaleOtherInfo
    End Sub

    ''' <summary>
    ''' After the tax details are saved, both tax windows are replaced so the next invoice starts
    ''' empty (as Form1101 does for TOUT/TOUTRET).
    ''' </summary>
    Private Sub asResetSavedTaxDetailForms()
        On Error Resume Next
        pmsFrmTaxDetail_SALE.Close()
        pmsFrmTaxDetail_SALE = New pmsFrmTaxDetails
        frmSaleF5.pmsFrmTaxDetail_RETURN.Close()
        frmSaleF5.pmsFrmTaxDetail_RETURN = New pmsFrmTaxDetails
    End Sub

    ''' <summary>
    ''' After a new invoice the return window is made again and the footer window cleared.
    ''' </summary>
    Private Sub asResetSaleReturnAndFooterForms()
        On Error Resume Next
        If frmSaleF5 IsNot Nothing Then frmSaleF5.Dispose()
        frmSaleF5 = New PmsfrmSaleReturn
        asResetSaleFooterForm()
    End Sub

    ''' <summary>
    ''' Shows each customer-info panel as its menu item is ticked.
    ''' </summary>
    Private Sub dmShowHideCustomerInfoGrid(ByVal frm As Form3)
        frm.pnlTopInv.Visible = frm.tsmCustInfoTopInv.Checked
        frm.pnlMostFreqPrd.Visible = frm.tsmCustInfoPrdLifting.Checked
        frm.pnlSimilarPrd.Visible = frm.tsmCustInfoSimilarPrd.Checked
    End Sub

    ''' <summary>
    ''' The F2 invoice list uses the common look-up window; the result is the chosen invoice number.
    ''' </summary>
    Private Function JK_BindDataGridForF2(ByVal TxtBox As Control, ByVal Frm As KbFrmCommonDataGrid, ByVal Dt As DataTable, ByVal ReturnCol As Integer, ByVal FocusCol As Integer, ByVal Caption As String, ByVal Con As Object, ByVal FocusControl As Control, ByVal ColWidth As String, ByVal ColAlign As String, Optional ByVal ColFormat As String = "", Optional ByVal FontSpec As String = "", Optional ByVal ReturnCols As String = "", Optional ByVal Query As String = "", Optional ByVal HotKeys As String = "", Optional ByVal Kind As String = "") As String
        Return KbModCommonDataGrid.KbBindDataGrid(TxtBox, Frm, Dt, ReturnCol, FocusCol, Caption, Con, FocusControl, ColWidth, ColAlign, ColFormat, FontSpec, ReturnCols, Query, HotKeys, Kind, False)
    End Function

    ''' <summary>
    ''' Product look-up criteria for the bill series: the companies the series is limited to
    ''' (billseriescompdetail), "" when it is not limited. The party does not narrow it.
    ''' </summary>
    Private Function getPartyBillSeriesWiseProductFilterCriteria(ByVal SeriesName As String, ByVal PartyCode As Object) As String
        Dim comp As String = asGetProdComapnyAccordingToBillSeries(SeriesName)
        If comp = "" Then Return ""
        Return "Product.Company In (" & Mid(comp, InStr(comp, ":") + 1) & ")"
    End Function
End Class

''' <summary>
''' Screen code written with the sale's user-log lines.
''' </summary>
Public Enum clsUserLogMode
    SAVErecord = 0
End Enum
