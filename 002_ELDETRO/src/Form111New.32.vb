' Runs the RSM and DSM sale reports for this grid form, maximizes the form inside its MDI parent,
' and implements IAnalyticsReportHost. Each report handler reads the shared range cdt1/cdt2 and
' has PmsMGTReportNet4 fill either a new Form111New (when NewWinFlag > 0) or this form. It then
' copies the returned table into DispRecord and reads the new range and row back into cdt1, cdt2
' and dispstack. Finally it calls JK_SettingDisplayBoard on the form that received the report.
Imports System.Security.Cryptography
Imports PMS.modTEXTBoxAutoCompleteModule
Imports System.Windows.Forms
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports pmsCommonNet4
Imports PmsConversionNet4
Imports PmsGstValidationDll
Imports pmsMarqueeNet4
Imports PMSWNET.Form111New


Partial Friend Class Form111New
    Inherits System.Windows.Forms.Form
    Implements IAnalyticsReportHost

    ''' <summary>
    ''' retval2 is read by key: "2" gives the 2-D result table and "1" gives the DispRecord row that
    ''' belongs to this report.
    ''' </summary>
    Public Sub RSMToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles RSMToolStripMenuItem2.Click
        On Error Resume Next
        Dim retval As Object, I, J As Object
        Dim ff As DateTime
        Dim ft As DateTime
        ff = cdt1
        ft = cdt2

        Dim objPMS As PmsMGTReportNet4.PmsMGTReportNet4
        objPMS = New PmsMGTReportNet4.PmsMGTReportNet4
        Dim pform As New Form111New
        Dim obj111 As New Form111New

        ' With NewWinFlag set, the report fills the new obj111 window and this form is left as it
        ' is. Otherwise this form is cleared and its combos are hidden before it is refilled.
        If NewWinFlag > 0 Then
            pform = obj111
            retval2 = objPMS.RsmSaleReportProd_Main(pform, ADOStrcnn, UseReportDateUniv, ff, ft, CInt(dispstack), DispRecord, LoginOperator, "", "", 0)
            retval = retval2("2")
            ' Copies the result cell by cell over both dimensions, so DispRecord gets the same
            ' values at the same row and column indexes as retval.
            For I = LBound(retval) To UBound(retval)
                For J = LBound(retval, 2) To UBound(retval, 2)
                    DispRecord(I, J) = retval(I, J)
                Next
            Next
            obj111.MSHFlexGrid1.Focus()
        Else
            Call Form111Clear()

            Combo1.Visible = False
            Combo2.Visible = False

            retval2 = objPMS.RsmSaleReportProd_Main(Me, ADOStrcnn, UseReportDateUniv, ff, ft, CInt(dispstack), DispRecord, LoginOperator, "", "", 0)
            retval = retval2("2")
            For I = LBound(retval) To UBound(retval)
                For J = LBound(retval, 2) To UBound(retval, 2)
                    DispRecord(I, J) = retval(I, J)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        ' Keeps the report's row as dispstack, which the next report command passes back in.
        dispstack = retval2("1")
        Dim dd As Integer
        Dim datearr1() As String
        dd = retval2("1")
        ' The first cell of that row holds, after "|PMS|", the column index of the from-date, and
        ' the to-date is in the next column. For "...|PMS|5", ff is DispRecord(dd, 5) and ft is
        ' DispRecord(dd, 6), because "5" + 1 is evaluated as a number.
        datearr1 = Split(DispRecord(dd, 0), "|PMS|")
        ff = DispRecord(dd, datearr1(1))
        ft = DispRecord(dd, datearr1(1) + 1)
        ' Stores the range back so that the next report command starts from it.
        cdt1 = ff
        cdt2 = ft
        ' IIf evaluates both branches, then passes whichever form received the report.
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, pform, Me), 0)
    End Sub

    ''' <summary>
    ''' Follows the same flow as the RSM handler, but fills the grid through DsmSaleReportNew_Main.
    ''' </summary>
    Public Sub DSMToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DSMToolStripMenuItem.Click
        On Error Resume Next
        Dim retval As Object, I, J As Object
        Dim ff As DateTime
        Dim ft As DateTime
        ff = cdt1
        ft = cdt2

        Dim objPMS As PmsMGTReportNet4.PmsMGTReportNet4
        objPMS = New PmsMGTReportNet4.PmsMGTReportNet4
        Dim pform As New Form111New
        Dim obj111 As New Form111New

        If NewWinFlag > 0 Then
            pform = obj111
            retval2 = objPMS.DsmSaleReportNew_Main(pform, ADOStrcnn, UseReportDateUniv, ff, ft, CInt(dispstack), DispRecord, LoginOperator, "", "", 0)
            retval = retval2("2")
            For I = LBound(retval) To UBound(retval)
                For J = LBound(retval, 2) To UBound(retval, 2)
                    DispRecord(I, J) = retval(I, J)
                Next
            Next
            obj111.MSHFlexGrid1.Focus()
        Else
            Call Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False

            retval2 = objPMS.DsmSaleReportNew_Main(Me, ADOStrcnn, UseReportDateUniv, ff, ft, CInt(dispstack), DispRecord, LoginOperator, "", "", 0)
            retval = retval2("2")
            For I = LBound(retval) To UBound(retval)
                For J = LBound(retval, 2) To UBound(retval, 2)
                    DispRecord(I, J) = retval(I, J)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        dispstack = retval2("1")
        Dim dd As Integer
        Dim datearr1() As String
        dd = retval2("1")
        datearr1 = Split(DispRecord(dd, 0), "|PMS|")
        ff = DispRecord(dd, datearr1(1))
        ft = DispRecord(dd, datearr1(1) + 1)
        cdt1 = ff
        cdt2 = ft
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, pform, Me), 0)
    End Sub

    Private Sub Form111New_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        On Error Resume Next
        MaximizeMdiChildAfterLayout()
    End Sub

    Private Sub MaximizeMdiChildAfterLayout()
        On Error Resume Next
        If Me.MdiParent Is Nothing OrElse Me.IsDisposed Then Exit Sub
        ' BeginInvoke queues the maximize so it runs after the current Shown processing and layout
        ' have finished. It is only queued for a live MDI child.
        Me.BeginInvoke(CType(AddressOf MaximizeMdiChildNow, System.Windows.Forms.MethodInvoker))
    End Sub

    Private Sub MaximizeMdiChildNow()
        On Error Resume Next
        ' These checks run again because the form may be closed or hidden before the queued call
        ' runs. Setting Normal first makes Maximized a real state change, so the child is laid out
        ' again even if it was already maximized.
        If (Me.MdiParent Is Nothing OrElse Me.IsDisposed) OrElse Not Me.Visible Then Exit Sub
        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
    End Sub

    Public Sub ShowAnalyticsPreview(context As AnalyticsReportContext) Implements IAnalyticsReportHost.ShowAnalyticsPreview
        AnalyticsController.ShowPreview(context)
    End Sub

    Public Sub HideEmbeddedAnalyticsPreview()
        AnalyticsController.HidePreview(False)
    End Sub

    ''' <summary>
    ''' The read-only interface members return this form and its own grid, content panel and caption
    ''' to IAnalyticsReportHost callers.
    ''' </summary>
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
            ' If Text is Nothing, the caption is an empty string instead.
            Return If(Me.Text, String.Empty)
        End Get
    End Property
End Class
