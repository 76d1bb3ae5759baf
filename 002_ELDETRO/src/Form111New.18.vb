' Menu handlers that run territory analysis reports and load the results into the form's display
' grid and its shared record table. All five handlers follow the same steps and differ only in
' which report routine of the PmsMGTReportNet4 object they call. Each one reads the current date
' range from cdt1 and cdt2 and passes it to the report routine with dispstack and DispRecord. It
' then copies the returned table into DispRecord and reads a new begin and end date back out of
' that table into cdt1 and cdt2. Last, it hands the target form to JK_SettingDisplayBoard.
Option Strict Off
Option Explicit On
Imports MSHierarchicalFlexGridLib
Imports RegistryReader
Imports System.Math
Imports ADODB

Partial Friend Class Form111New
	Inherits System.Windows.Forms.Form
	Implements ELDETRO.IAnalyticsReportHost

    ''' <summary>
    ''' Runs the report by bill. The target is a new Form111New when NewWinFlag is above zero;
    ''' otherwise it is this form, which is cleared first.
    ''' </summary>
    Public Sub mnuterritorycriticalanalysisByBillMgt_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterritorycriticalanalysisByBillMgt.Click
        ' Any failing step is skipped and the handler carries on. For example, if the returned
        ' table is smaller than DispRecord, the writes past its bounds are simply lost.
        On Error Resume Next
        Dim rddata As Object
        Dim p1, p2 As Object
        Dim begindate As Date
        Dim enddate As Date
        ' Local copies of the shared range are passed to the report routine. They keep their
        ' values if the read-back at the end fails, so cdt1 and cdt2 are then written back
        ' unchanged.
        begindate = cdt1
        enddate = cdt2
        Dim acddlookupOBJ As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim objrep As New Form111New
        Dim mdiref As New Form111New
        ' After objrep = mdiref, both names point to one new form. That form is the one the report
        ' is drawn on and later handed to JK_SettingDisplayBoard.
        If NewWinFlag > 0 Then
            objrep = mdiref
            ' The result is keyed by the strings "1" and "2". Key "2" holds a two-dimensional
            ' table, and key "1" holds both the new stack value and the row index read below.
            retval2 = acddlookupOBJ.K_Disp_ReportSAMPLEB_mAIN(objrep, ADOStrcnn, UseReportDateUniv, begindate, enddate, dispstack, DispRecord, LoginOperator, "", "", 0)
            rddata = retval2("2")
            ' The table is copied cell by cell over the bounds of both dimensions. DispRecord
            ' keeps any cells outside the returned range.
            For p1 = LBound(rddata) To UBound(rddata)
                For p2 = LBound(rddata, 2) To UBound(rddata, 2)
                    DispRecord(p1, p2) = rddata(p1, p2)
                Next
            Next
            mdiref.MSHFlexGrid1.Focus()
        Else
            ' On this form the grid and its state are reset first, and the two combo boxes are
            ' hidden before the report fills the grid.
            Form111Clear()
            Me.Combo1.Visible = False : Me.Combo2.Visible = False
            retval2 = acddlookupOBJ.K_Disp_ReportSAMPLEB_mAIN(Me, ADOStrcnn, UseReportDateUniv, begindate, enddate, dispstack, DispRecord, LoginOperator, "", "", 0)
            rddata = retval2("2")
            For p1 = LBound(rddata) To UBound(rddata)
                For p2 = LBound(rddata, 2) To UBound(rddata, 2)
                    DispRecord(p1, p2) = rddata(p1, p2)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        ' dispstack is replaced only after the copy, so the report routine above still receives
        ' the previous stack value.
        dispstack = retval2("1")

        Dim posn As Integer
        Dim splt_datastrn() As String
        posn = retval2("1")
        ' Column 0 of the row given by key "1" is a string of fields joined by "|PMS|". Field 1 is
        ' the column number that holds the begin date.
        splt_datastrn = Split(DispRecord(posn, 0), "|PMS|")

        ' For example, if field 1 is "5", the begin date is read from column 5. With Option Strict
        ' Off, "5" + 1 becomes 6, so the end date comes from column 6.
        begindate = DispRecord(posn, splt_datastrn(1))
        enddate = DispRecord(posn, splt_datastrn(1) + 1)
        ' The dates read from the table become the shared range, so the next report run starts
        ' from them.
        cdt1 = begindate
        cdt2 = enddate

        ' IIf evaluates both operands but passes only one: the new form when NewWinFlag is above
        ' zero, else this form. The second argument is 0.
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, objrep, Me), 0)
    End Sub
    ''' <summary>
    ''' Runs the report by product. The steps match the bill handler, but K_Disp_ReportSAMPLEP_mAIN
    ''' is called in place of the B variant.
    ''' </summary>
    Public Sub mnuterritorycriticalanalysisByProdMgt_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterritorycriticalanalysisByProdMgt.Click
        On Error Resume Next
        Dim rddata As Object
        Dim p1, p2 As Object
        Dim begindate As Date
        Dim enddate As Date
        begindate = cdt1
        enddate = cdt2
        Dim acddlookupOBJ As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim objrep As New Form111New
        Dim mdiref As New Form111New
        If NewWinFlag > 0 Then
            objrep = mdiref
            ' The new form, the connection string, the date range, dispstack, DispRecord and the
            ' operator are passed. The last three arguments are two empty strings and 0, the same
            ' in every handler here.
            retval2 = acddlookupOBJ.K_Disp_ReportSAMPLEP_mAIN(objrep, ADOStrcnn, UseReportDateUniv, begindate, enddate, dispstack, DispRecord, LoginOperator, "", "", 0)
            rddata = retval2("2")
            For p1 = LBound(rddata) To UBound(rddata)
                For p2 = LBound(rddata, 2) To UBound(rddata, 2)
                    DispRecord(p1, p2) = rddata(p1, p2)
                Next
            Next
            mdiref.MSHFlexGrid1.Focus()
        Else
            Form111Clear()
            Me.Combo1.Visible = False : Me.Combo2.Visible = False
            retval2 = acddlookupOBJ.K_Disp_ReportSAMPLEP_mAIN(Me, ADOStrcnn, UseReportDateUniv, begindate, enddate, dispstack, DispRecord, LoginOperator, "", "", 0)
            rddata = retval2("2")
            For p1 = LBound(rddata) To UBound(rddata)
                For p2 = LBound(rddata, 2) To UBound(rddata, 2)
                    DispRecord(p1, p2) = rddata(p1, p2)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        dispstack = retval2("1")

        Dim posn As Integer
        Dim splt_datastrn() As String
        posn = retval2("1")
        splt_datastrn = Split(DispRecord(posn, 0), "|PMS|")

        ' If the key cell has fewer than two "|PMS|" fields, this line and the next fail and are
        ' skipped. The dates then stay as they were read from cdt1 and cdt2.
        begindate = DispRecord(posn, splt_datastrn(1))
        enddate = DispRecord(posn, splt_datastrn(1) + 1)
        cdt1 = begindate
        cdt2 = enddate

        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, objrep, Me), 0)
    End Sub
    ''' <summary>
    ''' Runs the area comparison report through AreaProdCompReport_mAIN. The copy and date read-back
    ''' steps are the same as in the handlers above.
    ''' </summary>
    Public Sub mnuterritorycriticalanalysiscomparea_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterritorycriticalanalysiscomparea.Click
        On Error Resume Next
        Dim rddata As Object
        Dim p1, p2 As Object
        Dim begindate As Date
        Dim enddate As Date
        begindate = cdt1
        enddate = cdt2
        Dim acddlookupOBJ As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim objrep As New Form111New
        Dim mdiref As New Form111New
        If NewWinFlag > 0 Then
            objrep = mdiref
            ' The report is drawn on the new form, whose grid gets focus after the copy.
            retval2 = acddlookupOBJ.AreaProdCompReport_mAIN(objrep, ADOStrcnn, UseReportDateUniv, begindate, enddate, dispstack, DispRecord, LoginOperator, "", "", 0)
            rddata = retval2("2")
            For p1 = LBound(rddata) To UBound(rddata)
                For p2 = LBound(rddata, 2) To UBound(rddata, 2)
                    DispRecord(p1, p2) = rddata(p1, p2)
                Next
            Next
            mdiref.MSHFlexGrid1.Focus()
        Else
            Form111Clear()
            Me.Combo1.Visible = False : Me.Combo2.Visible = False
            retval2 = acddlookupOBJ.AreaProdCompReport_mAIN(Me, ADOStrcnn, UseReportDateUniv, begindate, enddate, dispstack, DispRecord, LoginOperator, "", "", 0)
            rddata = retval2("2")
            For p1 = LBound(rddata) To UBound(rddata)
                For p2 = LBound(rddata, 2) To UBound(rddata, 2)
                    DispRecord(p1, p2) = rddata(p1, p2)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        dispstack = retval2("1")

        Dim posn As Integer
        Dim splt_datastrn() As String
        posn = retval2("1")
        splt_datastrn = Split(DispRecord(posn, 0), "|PMS|")

        begindate = DispRecord(posn, splt_datastrn(1))
        enddate = DispRecord(posn, splt_datastrn(1) + 1)
        cdt1 = begindate
        cdt2 = enddate

        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, objrep, Me), 0)
    End Sub
    ''' <summary>
    ''' Runs the district comparison report through DistrictProdCompReport_mAIN, using the same flow
    ''' and shared state as the other handlers.
    ''' </summary>
    Public Sub mnuterritorycriticalanalysiscomphead_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterritorycriticalanalysiscomphead.Click
        On Error Resume Next
        Dim rddata As Object
        Dim p1, p2 As Object
        Dim begindate As Date
        Dim enddate As Date
        begindate = cdt1
        enddate = cdt2
        Dim acddlookupOBJ As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim objrep As New Form111New
        Dim mdiref As New Form111New
        If NewWinFlag > 0 Then
            objrep = mdiref
            ' The target form depends only on NewWinFlag, as in the other handlers.
            retval2 = acddlookupOBJ.DistrictProdCompReport_mAIN(objrep, ADOStrcnn, UseReportDateUniv, begindate, enddate, dispstack, DispRecord, LoginOperator, "", "", 0)
            rddata = retval2("2")
            For p1 = LBound(rddata) To UBound(rddata)
                For p2 = LBound(rddata, 2) To UBound(rddata, 2)
                    DispRecord(p1, p2) = rddata(p1, p2)
                Next
            Next
            mdiref.MSHFlexGrid1.Focus()
        Else
            Form111Clear()
            Me.Combo1.Visible = False : Me.Combo2.Visible = False
            retval2 = acddlookupOBJ.DistrictProdCompReport_mAIN(Me, ADOStrcnn, UseReportDateUniv, begindate, enddate, dispstack, DispRecord, LoginOperator, "", "", 0)
            rddata = retval2("2")
            For p1 = LBound(rddata) To UBound(rddata)
                For p2 = LBound(rddata, 2) To UBound(rddata, 2)
                    DispRecord(p1, p2) = rddata(p1, p2)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        dispstack = retval2("1")

        Dim posn As Integer
        Dim splt_datastrn() As String
        posn = retval2("1")
        splt_datastrn = Split(DispRecord(posn, 0), "|PMS|")

        begindate = DispRecord(posn, splt_datastrn(1))
        enddate = DispRecord(posn, splt_datastrn(1) + 1)
        cdt1 = begindate
        cdt2 = enddate

        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, objrep, Me), 0)
    End Sub
    ''' <summary>
    ''' Runs the party comparison report through PartyProdCompReport_mAIN, using the same flow as
    ''' the other handlers.
    ''' </summary>
    Public Sub mnuterritorycriticalanalysiscompparty_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterritorycriticalanalysiscompparty.Click
        On Error Resume Next
        Dim rddata As Object
        Dim p1, p2 As Object
        Dim begindate As Date
        Dim enddate As Date
        begindate = cdt1
        enddate = cdt2
        Dim acddlookupOBJ As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim objrep As New Form111New
        Dim mdiref As New Form111New
        If NewWinFlag > 0 Then
            objrep = mdiref
            ' The key "1" and key "2" results are handled in the same way as in the other
            ' handlers.
            retval2 = acddlookupOBJ.PartyProdCompReport_mAIN(objrep, ADOStrcnn, UseReportDateUniv, begindate, enddate, dispstack, DispRecord, LoginOperator, "", "", 0)
            rddata = retval2("2")
            For p1 = LBound(rddata) To UBound(rddata)
                For p2 = LBound(rddata, 2) To UBound(rddata, 2)
                    DispRecord(p1, p2) = rddata(p1, p2)
                Next
            Next
            mdiref.MSHFlexGrid1.Focus()
        Else
            Form111Clear()
            Me.Combo1.Visible = False : Me.Combo2.Visible = False
            retval2 = acddlookupOBJ.PartyProdCompReport_mAIN(Me, ADOStrcnn, UseReportDateUniv, begindate, enddate, dispstack, DispRecord, LoginOperator, "", "", 0)
            rddata = retval2("2")
            For p1 = LBound(rddata) To UBound(rddata)
                For p2 = LBound(rddata, 2) To UBound(rddata, 2)
                    DispRecord(p1, p2) = rddata(p1, p2)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        dispstack = retval2("1")

        Dim posn As Integer
        Dim splt_datastrn() As String
        posn = retval2("1")
        splt_datastrn = Split(DispRecord(posn, 0), "|PMS|")

        begindate = DispRecord(posn, splt_datastrn(1))
        enddate = DispRecord(posn, splt_datastrn(1) + 1)
        cdt1 = begindate
        cdt2 = enddate

        ' The display board is set for whichever form received the report.
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, objrep, Me), 0)
    End Sub
End Class
