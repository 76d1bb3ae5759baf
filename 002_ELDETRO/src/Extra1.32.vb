' Menu click handlers on the Extra1 form each run one report through a PmsSmEssNet object and load
' its output into the shared pms display state. Every report handler takes the current period from
' pms.cdt1 and pms.cdt2 and calls that report's Main method, either on a new Extra1 instance when
' NewWinFlag is positive or on this form after clearing it. It then copies the returned "2" table
' cell by cell into pms.DispRecord and sets pms.DispStack from the returned "1" value. That stack
' value picks a row whose first cell says where the report's own date range sits, and those dates
' become the new pms.cdt1 and pms.cdt2 before JK_SettingDisplayBoard refreshes this form. The
' report handlers differ only in which Main method they call and in its trailing arguments.
Option Strict Off
Option Explicit On
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Partial Friend Class Extra1
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Runs NK_RS_OS_Val_Report_Daywise_MAIN over the period held in pms.cdt1 to pms.cdt2, passing
    ''' two empty strings and 0 as its last three arguments, and leaves the report's own period in
    ''' those two fields afterwards.
    ''' </summary>
    Public Sub mnurptSalesNKRSOSValReportDaywise_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptSalesNKRSOSValReportDaywise.Click
        ' With errors resumed, a failing step is skipped and the next one runs; for example, if a
        ' date cell read near the end cannot convert to Date, that assignment does not happen and
        ' M_Fdate or M_TDate keeps the value taken from pms.cdt1 or pms.cdt2.
        On Error Resume Next
        Dim M_Fdate As Date
        Dim M_TDate As Date
        M_Fdate = pms.cdt1
        M_TDate = pms.cdt2
        Dim obj_record As Object
        Dim Retobj As New PmsSmEssNet.PmsSmEssNet
        ' Both forms are created on every click, even when this form is the target; in the
        ' new-window branch frmb is pointed at frmb1, so the report call and the focus call act on
        ' the same new instance.
        Dim frmb As New Extra1
        Dim frmb1 As New Extra1
        Dim Temp() As String
        Dim Temp1 As Integer
        Dim i, j As Object
        If NewWinFlag > 0 Then
            frmb = frmb1
            pms.retval2 = Retobj.NK_RS_OS_Val_Report_Daywise_MAIN(frmb, pms.ADOStrcnn, pms.UseReportDateUniv, M_Fdate, M_TDate, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            obj_record = pms.retval2("2")
            ' DispRecord is written in place rather than replaced, so it must already span
            ' obj_record's bounds in both dimensions for every cell to land.
            For i = LBound(obj_record, 1) To UBound(obj_record, 1)
                For j = LBound(obj_record, 2) To UBound(obj_record, 2)
                    pms.DispRecord(i, j) = obj_record(i, j)
                Next
            Next
            frmb1.MSHFlexGrid1.Focus()
        Else
            ' Clearing and hiding the two combo boxes happen only in the same-window branch; the
            ' new-window branch leaves this form's grid and combos as they were.
            Call Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = Retobj.NK_RS_OS_Val_Report_Daywise_MAIN(Me, pms.ADOStrcnn, pms.UseReportDateUniv, _
                                                    M_Fdate, M_TDate, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            obj_record = pms.retval2("2")
            For i = LBound(obj_record, 1) To UBound(obj_record, 1)
                For j = LBound(obj_record, 2) To UBound(obj_record, 2)
                    pms.DispRecord(i, j) = obj_record(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        ' The "1" entry is used twice: as the new display stack and, converted to Integer, as the
        ' DispRecord row whose column 0 holds the locator for the report's dates.
        pms.DispStack = pms.retval2("1")
        Temp1 = pms.retval2("1")
        ' Column 0 of that row holds "|PMS|"-separated fields, where field 1 is a column and field
        ' 2 a row; for example, if DispRecord(4, 0) is "A|PMS|6|PMS|9", the from-date is read from
        ' DispRecord(9, 6) and the to-date from DispRecord(9, 7).
        Temp = Split(pms.DispRecord(Temp1, 0), "|PMS|")
        ' Val returns 0 for a field with no leading digits, which would point both date reads at
        ' row 0.
        Temp1 = Val(Temp(2))
        M_Fdate = pms.DispRecord(Temp1, Temp(1))
        ' Temp(1) is a string; under Option Strict Off adding 1 converts it to a number, so "6" +
        ' 1 gives 7, not "61".
        M_TDate = pms.DispRecord(Temp1, Temp(1) + 1)
        ' Writing the report's dates back makes them the starting period for whichever report
        ' handler runs next.
        pms.cdt1 = M_Fdate
        pms.cdt2 = M_TDate
        ' The display board is set up on Me in both branches, including when the report went to
        ' the new instance.
        Call JK_SettingDisplayBoard(Me, 0)
    End Sub
    ''' <summary>
    ''' Same sequence as the daywise handler, calling NK_SDRS_DepotMnthSKUwseValVol_Main with the
    ''' same argument pattern.
    ''' </summary>
    Public Sub mnurptSalesSDRSDepotMnthSKUwseValVol_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptSalesSDRSDepotMnthSKUwseValVol.Click
        On Error Resume Next
        Dim M_Fdate As Date
        Dim M_TDate As Date
        M_Fdate = pms.cdt1
        M_TDate = pms.cdt2
        Dim obj_record As Object
        Dim Retobj As New PmsSmEssNet.PmsSmEssNet
        Dim frmb As New Extra1
        Dim frmb1 As New Extra1
        Dim Temp() As String
        Dim Temp1 As Integer
        Dim i, j As Object
        If NewWinFlag > 0 Then
            frmb = frmb1
            pms.retval2 = Retobj.NK_SDRS_DepotMnthSKUwseValVol_Main(frmb, pms.ADOStrcnn, pms.UseReportDateUniv, M_Fdate, M_TDate, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            obj_record = pms.retval2("2")
            For i = LBound(obj_record, 1) To UBound(obj_record, 1)
                For j = LBound(obj_record, 2) To UBound(obj_record, 2)
                    pms.DispRecord(i, j) = obj_record(i, j)
                Next
            Next
            ' Focus goes to the new instance's grid, not this form's.
            frmb1.MSHFlexGrid1.Focus()
        Else
            Call Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = Retobj.NK_SDRS_DepotMnthSKUwseValVol_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, M_Fdate, M_TDate, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            obj_record = pms.retval2("2")
            For i = LBound(obj_record, 1) To UBound(obj_record, 1)
                For j = LBound(obj_record, 2) To UBound(obj_record, 2)
                    pms.DispRecord(i, j) = obj_record(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        pms.DispStack = pms.retval2("1")
        Temp1 = pms.retval2("1")
        Temp = Split(pms.DispRecord(Temp1, 0), "|PMS|")
        Temp1 = Val(Temp(2))
        M_Fdate = pms.DispRecord(Temp1, Temp(1))
        M_TDate = pms.DispRecord(Temp1, Temp(1) + 1)
        pms.cdt1 = M_Fdate
        pms.cdt2 = M_TDate
        Call JK_SettingDisplayBoard(Me, 0)
    End Sub
    ''' <summary>
    ''' Same sequence again, calling nk_SD_Mnthwse_SKUwise_Clsg_VolVal_Main with two empty strings
    ''' and 0 as the trailing arguments.
    ''' </summary>
    Public Sub mnurptSD_MnthwseSKUwiseClsgVolVal_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptSD_MnthwseSKUwiseClsgVolVal.Click
        On Error Resume Next
        Dim M_Fdate As Date
        Dim M_TDate As Date
        M_Fdate = pms.cdt1
        M_TDate = pms.cdt2
        Dim obj_record As Object
        Dim Retobj As New PmsSmEssNet.PmsSmEssNet
        Dim frmb As New Extra1
        Dim frmb1 As New Extra1
        Dim Temp() As String
        Dim Temp1 As Integer
        Dim i, j As Object
        If NewWinFlag > 0 Then
            frmb = frmb1
            pms.retval2 = Retobj.nk_SD_Mnthwse_SKUwise_Clsg_VolVal_Main(frmb, pms.ADOStrcnn, pms.UseReportDateUniv, M_Fdate, M_TDate, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            obj_record = pms.retval2("2")
            For i = LBound(obj_record, 1) To UBound(obj_record, 1)
                For j = LBound(obj_record, 2) To UBound(obj_record, 2)
                    pms.DispRecord(i, j) = obj_record(i, j)
                Next
            Next
            frmb1.MSHFlexGrid1.Focus()
        Else
            Call Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = Retobj.nk_SD_Mnthwse_SKUwise_Clsg_VolVal_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, M_Fdate, M_TDate, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            obj_record = pms.retval2("2")
            For i = LBound(obj_record, 1) To UBound(obj_record, 1)
                For j = LBound(obj_record, 2) To UBound(obj_record, 2)
                    pms.DispRecord(i, j) = obj_record(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        pms.DispStack = pms.retval2("1")
        Temp1 = pms.retval2("1")
        Temp = Split(pms.DispRecord(Temp1, 0), "|PMS|")
        Temp1 = Val(Temp(2))
        M_Fdate = pms.DispRecord(Temp1, Temp(1))
        M_TDate = pms.DispRecord(Temp1, Temp(1) + 1)
        pms.cdt1 = M_Fdate
        pms.cdt2 = M_TDate
        Call JK_SettingDisplayBoard(Me, 0)
    End Sub
    ''' <summary>
    ''' Same sequence for nk_NonMvngStkReportVolVal_Main, which takes one argument fewer: a single
    ''' empty string and 0 after the login operator.
    ''' </summary>
    Public Sub mnurptSDNonMvngStkReportVolVal_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptSDNonMvngStkReportVolVal.Click
        On Error Resume Next
        Dim M_Fdate As Date
        Dim M_TDate As Date
        M_Fdate = pms.cdt1
        M_TDate = pms.cdt2
        Dim obj_record As Object
        Dim Retobj As New PmsSmEssNet.PmsSmEssNet
        Dim frmb As New Extra1
        Dim frmb1 As New Extra1
        Dim Temp() As String
        Dim Temp1 As Integer
        Dim i, j As Object
        If NewWinFlag > 0 Then
            frmb = frmb1
            pms.retval2 = Retobj.nk_NonMvngStkReportVolVal_Main(frmb, pms.ADOStrcnn, pms.UseReportDateUniv, M_Fdate, M_TDate, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", 0)
            obj_record = pms.retval2("2")
            For i = LBound(obj_record, 1) To UBound(obj_record, 1)
                For j = LBound(obj_record, 2) To UBound(obj_record, 2)
                    pms.DispRecord(i, j) = obj_record(i, j)
                Next
            Next
            frmb1.MSHFlexGrid1.Focus()
        Else
            Call Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = Retobj.nk_NonMvngStkReportVolVal_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, M_Fdate, M_TDate, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", 0)
            obj_record = pms.retval2("2")
            For i = LBound(obj_record, 1) To UBound(obj_record, 1)
                For j = LBound(obj_record, 2) To UBound(obj_record, 2)
                    pms.DispRecord(i, j) = obj_record(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        pms.DispStack = pms.retval2("1")
        Temp1 = pms.retval2("1")
        Temp = Split(pms.DispRecord(Temp1, 0), "|PMS|")
        Temp1 = Val(Temp(2))
        M_Fdate = pms.DispRecord(Temp1, Temp(1))
        M_TDate = pms.DispRecord(Temp1, Temp(1) + 1)
        pms.cdt1 = M_Fdate
        pms.cdt2 = M_TDate
        Call JK_SettingDisplayBoard(Me, 0)
    End Sub
    ''' <summary>
    ''' Only clears the form, hides both combo boxes and focuses the grid; it runs no report and
    ''' leaves pms.DispRecord, pms.DispStack and the stored period untouched. It has no Handles
    ''' clause, so it runs only when something in the class calls it or attaches it.
    ''' </summary>
    Private Sub mnusalebillMulti_Click()
        On Error Resume Next
        Call Extra1Clear()
        Combo1.Visible = False
        Combo2.Visible = False
        MSHFlexGrid1.Focus()
    End Sub
    ''' <summary>
    ''' Runs MR_SalesRegisterR_Main; unlike the other handlers, it passes pms.D_pwd and WArea in the
    ''' last two positions instead of fixed empty and zero values.
    ''' </summary>
    Public Sub mnusaler_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnusaler.Click
        On Error Resume Next
        Dim M_Fdate As Date
        Dim M_TDate As Date
        M_Fdate = pms.cdt1
        M_TDate = pms.cdt2
        Dim obj_record As Object
        Dim Retobj As New PmsSmEssNet.PmsSmEssNet
        Dim frmb As New Extra1
        Dim frmb1 As New Extra1
        Dim Temp() As String
        Dim Temp1 As Integer
        Dim i, j As Object
        If NewWinFlag > 0 Then
            frmb = frmb1
            pms.retval2 = Retobj.MR_SalesRegisterR_Main(frmb, pms.ADOStrcnn, pms.UseReportDateUniv, M_Fdate, M_TDate, pms.DispStack, pms.DispRecord, pms.LoginOperator, pms.D_pwd, WArea)
            obj_record = pms.retval2("2")
            For i = LBound(obj_record, 1) To UBound(obj_record, 1)
                For j = LBound(obj_record, 2) To UBound(obj_record, 2)
                    pms.DispRecord(i, j) = obj_record(i, j)
                Next
            Next
            frmb1.MSHFlexGrid1.Focus()
        Else
            Call Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = Retobj.MR_SalesRegisterR_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, M_Fdate, M_TDate, pms.DispStack, pms.DispRecord, pms.LoginOperator, pms.D_pwd, WArea)
            obj_record = pms.retval2("2")
            For i = LBound(obj_record, 1) To UBound(obj_record, 1)
                For j = LBound(obj_record, 2) To UBound(obj_record, 2)
                    pms.DispRecord(i, j) = obj_record(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        ' The date lookup depends on MR_SalesRegisterR_Main leaving the same "|PMS|" locator in
        ' column 0 of the stack row, just as the other reports do.
        pms.DispStack = pms.retval2("1")
        Temp1 = pms.retval2("1")
        Temp = Split(pms.DispRecord(Temp1, 0), "|PMS|")
        Temp1 = Val(Temp(2))
        M_Fdate = pms.DispRecord(Temp1, Temp(1))
        M_TDate = pms.DispRecord(Temp1, Temp(1) + 1)
        pms.cdt1 = M_Fdate
        pms.cdt2 = M_TDate
        Call JK_SettingDisplayBoard(Me, 0)
    End Sub
End Class
