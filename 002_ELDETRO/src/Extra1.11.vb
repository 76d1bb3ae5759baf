' Five menu handlers each run one report through a PmsSmEssNet object and load its result into the
' form's display state. Each handler reads the shared date range from pms.cdt1 and pms.cdt2. When
' NewWinFlag is above zero it fills a newly created Extra1; otherwise it clears this form and
' fills it in place. The call returns a keyed result: item "2" is copied cell by cell into
' DispRecord, and item "1" becomes DispStack. A marker row in DispRecord then locates the range's
' dates, which are written back to pms before JK_SettingDisplayBoard refreshes this form.
Imports VB = Microsoft.VisualBasic
Imports System.Math
Imports Microsoft.vbe.interop
Imports ADODB
Imports System.Drawing.Printing
Partial Friend Class Extra1
    Inherits System.Windows.Forms.Form

    Public Sub mnurptaccreportexpmon_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptaccreportexpmon.Click
        ' Under Resume Next any failing statement is skipped and the handler carries on, so a
        ' missing result item or malformed marker never raises; pms.cdt1 and pms.cdt2 then get the
        ' dates read at the start.
        On Error Resume Next

        Dim CDT1, CDT2 As Date

        ' The starting range comes from pms, which the end of this handler overwrites, so each
        ' report receives the range left by the previous one.
        CDT1 = pms.cdt1
        CDT2 = pms.cdt2

        Dim pmessmclsPmsSmEss As New PmsSmEssNet.PmsSmEssNet 'INITIALIZE ESSDLL CLASS
        Dim FrmNew As New Extra1
        Dim FrmHlp As New Extra1

        Dim resobj As Object
        Dim tempstr() As String, col, row As Object
        Dim gg, hh As Integer

        If (NewWinFlag > 0) Then
            ' FrmNew now refers to FrmHlp's instance, so the report is built into FrmHlp and that
            ' form is the one focused below; the form first created for FrmNew goes unused.
            FrmNew = FrmHlp
            retval2 = pmessmclsPmsSmEss.SK_ExpenseReport_NOV2009_Main(FrmNew, ADOStrcnn, UseReportDateUniv, CDT1, CDT2, DispStack, DispRecord, LoginOperator, "", "", 0)

            resobj = retval2.Item("2")

            ' Both loops take their bounds from resobj, so DispRecord needs at least that size in
            ' each dimension; any cell beyond its bounds fails and is skipped under Resume Next.
            For row = LBound(resobj, 1) To UBound(resobj, 1)     'Byrefarray
                For col = LBound(resobj, 2) To UBound(resobj, 2)
                    DispRecord(row, col) = resobj(row, col)
                Next col
            Next row

            FrmHlp.MSHFlexGrid1.Focus()

        Else
            ' Runs before the report call, so the report fills this form only after Extra1Clear
            ' has run and with both combo boxes hidden.
            Call Extra1Clear()       'cleaRING SCREEN AND VARIABLES
            Combo1.Visible = False
            Combo2.Visible = False

            retval2 = pmessmclsPmsSmEss.SK_ExpenseReport_NOV2009_Main(Me, ADOStrcnn, UseReportDateUniv, CDT1, CDT2, DispStack, DispRecord, LoginOperator, "", "", 0)

            resobj = retval2.Item("2")

            For row = LBound(resobj, 1) To UBound(resobj, 1)     'Byrefarray
                For col = LBound(resobj, 2) To UBound(resobj, 2)
                    DispRecord(row, col) = resobj(row, col)
                Next col
            Next row

            MSHFlexGrid1.Focus()

        End If


        ' Item "1" serves twice: as the new DispStack and, converted to Integer, as the DispRecord
        ' row holding the marker text.
        DispStack = retval2.Item("1")
        hh = retval2.Item("1")

        ' The marker cell splits on "|PMS|": part 1 is the column of the start date and part 2 is
        ' the row. For example, "x|PMS|3|PMS|5" gives gg = 5, CDT1 from DispRecord(5, 3) and CDT2
        ' from DispRecord(5, 4), because "3" + 1 adds numerically to 4.
        tempstr = VB.Split(DispRecord(hh, 0), "|PMS|")
        ' Val reads only leading digits, so a non-numeric part gives row 0.
        gg = Val(tempstr(2))
        CDT1 = DispRecord(gg, tempstr(1))
        CDT2 = DispRecord(gg, tempstr(1) + 1)
        ' Writing the dates back to pms makes them the starting range for whichever report handler
        ' runs next.
        pms.cdt1 = CDT1
        pms.cdt2 = CDT2


        ' Mode 0 refreshes this form in both branches, even when the report went into FrmHlp.
        JK_SettingDisplayBoard(Me, 0)
    End Sub
    ''' <summary>
    ''' Same flow as mnurptaccreportexpmon_Click, but it runs SK_ClaimRegister_Main.
    ''' </summary>
    Public Sub mnurptallclaimregister_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptallclaimregister.Click
        On Error Resume Next

        Dim CDT1, CDT2 As Date

        CDT1 = pms.cdt1
        CDT2 = pms.cdt2

        Dim PmessmclsPmsSmEss2 As New PmsSmEssNet.PmsSmEssNet 'INITIALIZE ESSDLL CLASS
        Dim FrmNew As New Extra1
        Dim FrmHlp As New Extra1

        Dim resobj As Object
        Dim tempstr() As String, col, row As Object
        Dim gg, hh As Integer


        ' Any NewWinFlag value above zero sends the report to a separate Extra1; zero or below
        ' reuses this form.
        If (NewWinFlag > 0) Then
            FrmNew = FrmHlp
            retval2 = PmessmclsPmsSmEss2.SK_ClaimRegister_Main(FrmNew, ADOStrcnn, UseReportDateUniv, CDT1, CDT2, DispStack, DispRecord, LoginOperator, "", "", 0)

            resobj = retval2.Item("2")

            For row = LBound(resobj, 1) To UBound(resobj, 1)     'Byrefarray
                For col = LBound(resobj, 2) To UBound(resobj, 2)
                    DispRecord(row, col) = resobj(row, col)
                Next col
            Next row

            FrmHlp.MSHFlexGrid1.Focus()

        Else
            Call Extra1Clear()       'cleaRING SCREEN AND VARIABLES
            Combo1.Visible = False
            Combo2.Visible = False

            ' Me is passed as the target form, so the report fills this form's grid.
            retval2 = PmessmclsPmsSmEss2.SK_ClaimRegister_Main(Me, ADOStrcnn, UseReportDateUniv, CDT1, CDT2, DispStack, DispRecord, LoginOperator, "", "", 0)

            resobj = retval2.Item("2")

            For row = LBound(resobj, 1) To UBound(resobj, 1)     'Byrefarray
                For col = LBound(resobj, 2) To UBound(resobj, 2)
                    DispRecord(row, col) = resobj(row, col)
                Next col
            Next row

            MSHFlexGrid1.Focus()

        End If


        DispStack = retval2.Item("1")
        hh = retval2.Item("1")

        tempstr = VB.Split(DispRecord(hh, 0), "|PMS|")
        gg = Val(tempstr(2))
        ' The start date comes from the cell the marker points to, and the end date from the
        ' column just to its right.
        CDT1 = DispRecord(gg, tempstr(1))
        CDT2 = DispRecord(gg, tempstr(1) + 1)
        pms.cdt1 = CDT1
        pms.cdt2 = CDT2
        JK_SettingDisplayBoard(Me, 0)
    End Sub
    ''' <summary>
    ''' Same flow as mnurptaccreportexpmon_Click, but it runs SK_SaleWithoutLrnoReport_Main.
    ''' </summary>
    Public Sub mnurptallotherlr_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptallotherlr.Click
        On Error Resume Next

        Dim CDT1, CDT2 As Date

        CDT1 = pms.cdt1
        CDT2 = pms.cdt2

        Dim PmessmclsPmsSmEss3 As New PmsSmEssNet.PmsSmEssNet 'INITIALIZE ESSDLL CLASS
        Dim FrmNew As New Extra1
        Dim FrmHlp As New Extra1

        Dim resobj As Object
        Dim tempstr() As String, col, row As Object
        Dim gg, hh As Integer

        If (NewWinFlag > 0) Then
            FrmNew = FrmHlp
            retval2 = PmessmclsPmsSmEss3.SK_SaleWithoutLrnoReport_Main(FrmNew, ADOStrcnn, UseReportDateUniv, CDT1, CDT2, DispStack, DispRecord, LoginOperator, "", "", 0)

            resobj = retval2.Item("2")

            For row = LBound(resobj, 1) To UBound(resobj, 1)     'Byrefarray
                For col = LBound(resobj, 2) To UBound(resobj, 2)
                    DispRecord(row, col) = resobj(row, col)
                Next col
            Next row

            FrmHlp.MSHFlexGrid1.Focus()

        Else
            Call Extra1Clear()       'cleaRING SCREEN AND VARIABLES
            Combo1.Visible = False
            Combo2.Visible = False

            retval2 = PmessmclsPmsSmEss3.SK_SaleWithoutLrnoReport_Main(Me, ADOStrcnn, UseReportDateUniv, CDT1, CDT2, DispStack, DispRecord, LoginOperator, "", "", 0)

            resobj = retval2.Item("2")

            ' DispRecord keeps any cells outside resobj's bounds from earlier contents, because
            ' only the returned range is overwritten.
            For row = LBound(resobj, 1) To UBound(resobj, 1)     'Byrefarray
                For col = LBound(resobj, 2) To UBound(resobj, 2)
                    DispRecord(row, col) = resobj(row, col)
                Next col
            Next row

            MSHFlexGrid1.Focus()

        End If


        DispStack = retval2.Item("1")
        hh = retval2.Item("1")

        ' If the marker text has fewer than three parts, the row lookup fails and gg stays 0, the
        ' Integer default.
        tempstr = VB.Split(DispRecord(hh, 0), "|PMS|")
        gg = Val(tempstr(2))
        CDT1 = DispRecord(gg, tempstr(1))
        CDT2 = DispRecord(gg, tempstr(1) + 1)
        pms.cdt1 = CDT1
        pms.cdt2 = CDT2

        JK_SettingDisplayBoard(Me, 0)
    End Sub
    ''' <summary>
    ''' Same flow as mnurptaccreportexpmon_Click, but it runs SK_VoucherTypeMnodetail_Main.
    ''' </summary>
    Public Sub mnurptallothermultiregister_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptallothermultiregister.Click
        On Error Resume Next

        Dim CDT1, CDT2 As Date

        CDT1 = pms.cdt1
        CDT2 = pms.cdt2

        Dim PmessmclsPmsSmEss4 As New PmsSmEssNet.PmsSmEssNet 'INITIALIZE ESSDLL CLASS
        Dim FrmNew As New Extra1
        Dim FrmHlp As New Extra1

        Dim resobj As Object
        Dim tempstr() As String, col, row As Object
        Dim gg, hh As Integer

        If (NewWinFlag > 0) Then
            FrmNew = FrmHlp
            ' The date range, the display buffers and LoginOperator go to the call, with two empty
            ' strings and 0 as the remaining arguments, as in every handler here.
            retval2 = PmessmclsPmsSmEss4.SK_VoucherTypeMnodetail_Main(FrmNew, ADOStrcnn, UseReportDateUniv, CDT1, CDT2, DispStack, DispRecord, LoginOperator, "", "", 0)

            resobj = retval2.Item("2")

            For row = LBound(resobj, 1) To UBound(resobj, 1)     'Byrefarray
                For col = LBound(resobj, 2) To UBound(resobj, 2)
                    DispRecord(row, col) = resobj(row, col)
                Next col
            Next row

            FrmHlp.MSHFlexGrid1.Focus()

        Else
            Call Extra1Clear()       'cleaRING SCREEN AND VARIABLES
            Combo1.Visible = False
            Combo2.Visible = False

            retval2 = PmessmclsPmsSmEss4.SK_VoucherTypeMnodetail_Main(Me, ADOStrcnn, UseReportDateUniv, CDT1, CDT2, DispStack, DispRecord, LoginOperator, "", "", 0)

            resobj = retval2.Item("2")

            For row = LBound(resobj, 1) To UBound(resobj, 1)     'Byrefarray
                For col = LBound(resobj, 2) To UBound(resobj, 2)
                    DispRecord(row, col) = resobj(row, col)
                Next col
            Next row

            MSHFlexGrid1.Focus()

        End If


        ' DispStack is replaced only after the DispRecord copy, so the copy runs against the
        ' DispStack value that existed before the call.
        DispStack = retval2.Item("1")
        hh = retval2.Item("1")

        tempstr = VB.Split(DispRecord(hh, 0), "|PMS|")
        gg = Val(tempstr(2))
        CDT1 = DispRecord(gg, tempstr(1))
        CDT2 = DispRecord(gg, tempstr(1) + 1)
        pms.cdt1 = CDT1
        pms.cdt2 = CDT2

        JK_SettingDisplayBoard(Me, 0)
    End Sub
    ''' <summary>
    ''' Same flow as mnurptaccreportexpmon_Click, but it runs SalesManProdCompReport_MAIN.
    ''' </summary>
    Public Sub mnurptallsalesman_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptallsalesman.Click
        On Error Resume Next
        Dim CDT1, CDT2 As Date

        CDT1 = pms.cdt1
        CDT2 = pms.cdt2

        Dim PmessmclsPmsSmEss3 As New PmsSmEssNet.PmsSmEssNet 'INITIALIZE ESSDLL CLASS
        Dim FrmNew As New Extra1
        Dim FrmHlp As New Extra1

        Dim resobj As Object
        Dim tempstr() As String, col, row As Object
        Dim gg, hh As Integer

        If (NewWinFlag > 0) Then
            FrmNew = FrmHlp
            ' FrmNew, aliased to FrmHlp, is the target form here, so this form's grid is left as
            ' it was.
            retval2 = PmessmclsPmsSmEss3.SalesManProdCompReport_MAIN(FrmNew, ADOStrcnn, UseReportDateUniv, CDT1, CDT2, DispStack, DispRecord, LoginOperator, "", "", 0)

            resobj = retval2.Item("2")

            For row = LBound(resobj, 1) To UBound(resobj, 1)     'Byrefarray
                For col = LBound(resobj, 2) To UBound(resobj, 2)
                    DispRecord(row, col) = resobj(row, col)
                Next col
            Next row

            FrmHlp.MSHFlexGrid1.Focus()

        Else
            ' Only this branch calls Extra1Clear; the new-window branch leaves this form's
            ' contents in place.
            Call Extra1Clear()       'cleaRING SCREEN AND VARIABLES
            Combo1.Visible = False
            Combo2.Visible = False

            retval2 = PmessmclsPmsSmEss3.SalesManProdCompReport_MAIN(Me, ADOStrcnn, UseReportDateUniv, CDT1, CDT2, DispStack, DispRecord, LoginOperator, "", "", 0)

            resobj = retval2.Item("2")

            For row = LBound(resobj, 1) To UBound(resobj, 1)     'Byrefarray
                For col = LBound(resobj, 2) To UBound(resobj, 2)
                    DispRecord(row, col) = resobj(row, col)
                Next col
            Next row

            MSHFlexGrid1.Focus()

        End If

        DispStack = retval2.Item("1")
        hh = retval2.Item("1")

        tempstr = VB.Split(DispRecord(hh, 0), "|PMS|")
        gg = Val(tempstr(2))
        CDT1 = DispRecord(gg, tempstr(1))
        ' Adding 1 to the split text gives the next column numerically, not by appending text.
        CDT2 = DispRecord(gg, tempstr(1) + 1)
        pms.cdt1 = CDT1
        pms.cdt2 = CDT2

        ' Runs even if earlier steps were skipped by Resume Next, so the display board is always
        ' refreshed.
        JK_SettingDisplayBoard(Me, 0)
    End Sub


End Class
