Option Strict Off
Option Explicit On
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Partial Friend Class Extra1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the brand-wise report and copies its output into pms.DispRecord. It then makes the
    ''' returned level the current display level and stores the report's date range in pms.cdt1 and
    ''' pms.cdt2 for the next report.
    ''' </summary>
    Public Sub mnurptlevelBrandwiseSale_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptlevelBrandwiseSale.Click
        ' Every error below is skipped and the next line still runs. A failed assignment keeps the
        ' old value, so if the date lookup fails, pms.cdt1 and pms.cdt2 are written back with the
        ' dates they held on entry.
        On Error Resume Next
        Dim objField, i, k
        Dim sbDt2 As Date
        Dim sbdt1 As Date
        Dim NewWin As Extra1
        Dim CrvFrm As Extra1

        sbdt1 = pms.cdt1
        sbDt2 = pms.cdt2
        Dim objPmsReport As New PmsSmEssNet.PmsSmEssNet
        CrvFrm = New Extra1
        NewWin = New Extra1
        ' In the new-instance branch, only the report call and grid focus use NewWin. The date
        ' read-back and JK_SettingDisplayBoard below always act on this form.
        If NewWinFlag > 0 Then
            CrvFrm = NewWin ' ('SET('IF NOT RUNNING AN NEW INSTANCE OF ESS FOR CURRENT REPORT ON ANOTHER TAB
            pms.retval2 = objPmsReport.AS_SaleReport_Party_BrandWise_231111_Main(CrvFrm, pms.ADOStrcnn, pms.UseReportDateUniv, sbdt1, sbDt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            ' ''GENERAL PMS PROC  WILL RETURN 2 OBJECTS WHICH ARE TO BE SET IN ESS - ESSRETVAL1 RETVAL2 [REDIM the same if required] for now it will be the case general 2 airlines
            ' ''ALWAYS THE DISPLAY STUFF AFTER CALL OF PMSPROC WILL RUN IN SAME FORM (THAT WAS CALLED) WHATEVER IT IS
            objField = pms.retval2.Item("2")
            ' Both loop bounds come from the returned array, so pms.DispRecord must already span
            ' them; any cell outside it is skipped silently.
            For i = LBound(objField, 1) To UBound(objField, 1)
                For k = LBound(objField, 2) To UBound(objField, 2)
                    pms.DispRecord(i, k) = objField(i, k) ''user can't edit after this
                Next
            Next
            NewWin.MSHFlexGrid1.Focus()
        Else
            ' This form is cleared before the report call so the report writes into an empty
            ' display. The combos are hidden for this view.
            Call Extra1Clear() '' general cleaing called before display
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = objPmsReport.AS_SaleReport_Party_BrandWise_231111_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, sbdt1, sbDt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            objField = pms.retval2.Item("2")
            For i = LBound(objField, 1) To UBound(objField, 1)
                For k = LBound(objField, 2) To UBound(objField, 2)
                    pms.DispRecord(i, k) = objField(i, k)
                Next k
            Next i

            Me.MSHFlexGrid1.Focus()
        End If
        ' Item "1" is the row of the level just shown. It becomes the display stack and is also
        ' the row whose column 0 holds the date filter.
        pms.DispStack = pms.retval2.Item("1") ' '2012/07/11

        '2'setting up date variables
        Dim slct As Integer = pms.retval2.Item("1")
        Dim DateFilterArray() As String
        ' Column 0 holds fields joined by "|PMS|": field 1 is the column of the start date, and
        ' field 2 is the row holding both dates. For "g|PMS|5|PMS|3" the dates are read from
        ' DispRecord(3, 5) and DispRecord(3, 6).
        DateFilterArray = Split(pms.DispRecord(slct, 0), "|PMS|")
        ' Val gives 0 for text that does not start with a number, so such a field makes the dates
        ' come from row 0.
        slct = Val(DateFilterArray(2)) ' 'since displayed level is always g0 or g1 hence g2 record 0 will take future values(later on while storing in dispstk df if 0 based no problem)
        sbdt1 = pms.DispRecord(slct, DateFilterArray(1))
        ' Field 1 is text; with Option Strict Off, "5" + 1 adds numerically to 6, so the end date
        ' is always the column right after the start date.
        sbDt2 = pms.DispRecord(slct, DateFilterArray(1) + 1)
        pms.cdt1 = sbdt1
        pms.cdt2 = sbDt2
        ' Runs last, after the display stack, the records and pms.cdt1/pms.cdt2 all hold the new
        ' report's values.
        JK_SettingDisplayBoard(Me, 0)
    End Sub

    ''' <summary>
    ''' Same steps as the brand-wise handler, for the company-level headquarters product report.
    ''' Keep the order of copy, stack update and date read-back the same as in the other handlers.
    ''' </summary>
    Public Sub mnurptLevelcompany_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptLevelcompany.Click
        On Error Resume Next

        Dim objField, i, k
        Dim sbDt2 As Date
        Dim sbdt1 As Date
        Dim NewWin As Extra1
        Dim CrvFrm As Extra1

        sbdt1 = pms.cdt1
        sbDt2 = pms.cdt2
        Dim objPmsReport As New PmsSmEssNet.PmsSmEssNet
        CrvFrm = New Extra1
        NewWin = New Extra1
        ' As in the other handlers, NewWinFlag above zero sends the report to NewWin, while the
        ' date read-back and board refresh still act on this form.
        If NewWinFlag > 0 Then
            CrvFrm = NewWin ' ('SET('IF NOT RUNNING AN NEW INSTANCE OF ESS FOR CURRENT REPORT ON ANOTHER TAB
            pms.retval2 = objPmsReport.Sk_HQRCompLevelProdSale_280510_MAIN(CrvFrm, pms.ADOStrcnn, pms.UseReportDateUniv, sbdt1, sbDt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            ' ''GENERAL PMS PROC  WILL RETURN 2 OBJECTS WHICH ARE TO BE SET IN ESS - ESSRETVAL1 RETVAL2 [REDIM the same if required] for now it will be the case general 2 airlines
            ' ''ALWAYS THE DISPLAY STUFF AFTER CALL OF PMSPROC WILL RUN IN SAME FORM (THAT WAS CALLED) WHATEVER IT IS
            objField = pms.retval2.Item("2")
            For i = LBound(objField, 1) To UBound(objField, 1)
                For k = LBound(objField, 2) To UBound(objField, 2)
                    pms.DispRecord(i, k) = objField(i, k) ''user can't edit after this
                Next
            Next
            NewWin.MSHFlexGrid1.Focus()
        Else
            Call Extra1Clear() '' general cleaing called before display
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = objPmsReport.Sk_HQRCompLevelProdSale_280510_MAIN(Me, pms.ADOStrcnn, pms.UseReportDateUniv, sbdt1, sbDt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            objField = pms.retval2.Item("2")
            For i = LBound(objField, 1) To UBound(objField, 1)
                For k = LBound(objField, 2) To UBound(objField, 2)
                    pms.DispRecord(i, k) = objField(i, k)
                Next k
            Next i

            Me.MSHFlexGrid1.Focus()
        End If
        ' The returned level row becomes the display stack and is the row read for the date filter
        ' just below.
        pms.DispStack = pms.retval2.Item("1") ' '2012/07/11

        '2'setting up date variables
        Dim slct As Integer = pms.retval2.Item("1")
        Dim DateFilterArray() As String
        DateFilterArray = Split(pms.DispRecord(slct, 0), "|PMS|")
        slct = Val(DateFilterArray(2)) ' 'since displayed level is always g0 or g1 hence g2 record 0 will take future values(later on while storing in dispstk df if 0 based no problem)
        sbdt1 = pms.DispRecord(slct, DateFilterArray(1))
        sbDt2 = pms.DispRecord(slct, DateFilterArray(1) + 1)
        pms.cdt1 = sbdt1
        pms.cdt2 = sbDt2
        JK_SettingDisplayBoard(Me, 0)

    End Sub

    ''' <summary>
    ''' Same steps as the brand-wise handler, for the headquarters product report.
    ''' </summary>
    Public Sub mnurptLevelheadqtrprod_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptLevelheadqtrprod.Click
        On Error Resume Next

        Dim objField, i, k
        Dim sbDt2 As Date
        Dim sbdt1 As Date
        Dim NewWin As Extra1
        Dim CrvFrm As Extra1

        sbdt1 = pms.cdt1
        sbDt2 = pms.cdt2
        Dim objPmsReport As New PmsSmEssNet.PmsSmEssNet
        CrvFrm = New Extra1
        NewWin = New Extra1
        If NewWinFlag > 0 Then
            CrvFrm = NewWin ' ('SET('IF NOT RUNNING AN NEW INSTANCE OF ESS FOR CURRENT REPORT ON ANOTHER TAB
            pms.retval2 = objPmsReport.Sk_HQRLevelProdSale_280510_main(CrvFrm, pms.ADOStrcnn, pms.UseReportDateUniv, sbdt1, sbDt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            ' ''GENERAL PMS PROC  WILL RETURN 2 OBJECTS WHICH ARE TO BE SET IN ESS - ESSRETVAL1 RETVAL2 [REDIM the same if required] for now it will be the case general 2 airlines
            ' ''ALWAYS THE DISPLAY STUFF AFTER CALL OF PMSPROC WILL RUN IN SAME FORM (THAT WAS CALLED) WHATEVER IT IS
            objField = pms.retval2.Item("2")
            For i = LBound(objField, 1) To UBound(objField, 1)
                For k = LBound(objField, 2) To UBound(objField, 2)
                    pms.DispRecord(i, k) = objField(i, k) ''user can't edit after this
                Next
            Next
            NewWin.MSHFlexGrid1.Focus()
        Else
            Call Extra1Clear() '' general cleaing called before display
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = objPmsReport.Sk_HQRLevelProdSale_280510_main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, sbdt1, sbDt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            objField = pms.retval2.Item("2")
            For i = LBound(objField, 1) To UBound(objField, 1)
                For k = LBound(objField, 2) To UBound(objField, 2)
                    pms.DispRecord(i, k) = objField(i, k)
                Next k
            Next i

            Me.MSHFlexGrid1.Focus()
        End If
        pms.DispStack = pms.retval2.Item("1") ' '2012/07/11

        '2'setting up date variables
        Dim slct As Integer = pms.retval2.Item("1")
        Dim DateFilterArray() As String
        ' The date filter is read from column 0 of the returned level row, as in the other
        ' handlers.
        DateFilterArray = Split(pms.DispRecord(slct, 0), "|PMS|")
        slct = Val(DateFilterArray(2)) ' 'since displayed level is always g0 or g1 hence g2 record 0 will take future values(later on while storing in dispstk df if 0 based no problem)
        sbdt1 = pms.DispRecord(slct, DateFilterArray(1))
        sbDt2 = pms.DispRecord(slct, DateFilterArray(1) + 1)
        pms.cdt1 = sbdt1
        pms.cdt2 = sbDt2
        JK_SettingDisplayBoard(Me, 0)
    End Sub

    ''' <summary>
    ''' Same steps as the brand-wise handler, for the party-wise report.
    ''' </summary>
    Public Sub mnurptLevelpartywise_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptLevelpartywise.Click
        On Error Resume Next
        Dim objField, i, k
        Dim sbDt2 As Date
        Dim sbdt1 As Date
        Dim NewWin As Extra1
        Dim CrvFrm As Extra1

        sbdt1 = pms.cdt1
        sbDt2 = pms.cdt2
        Dim objPmsReport As New PmsSmEssNet.PmsSmEssNet
        CrvFrm = New Extra1
        NewWin = New Extra1
        If NewWinFlag > 0 Then
            CrvFrm = NewWin ' ('SET('IF NOT RUNNING AN NEW INSTANCE OF ESS FOR CURRENT REPORT ON ANOTHER TAB
            pms.retval2 = objPmsReport.Sk_HQRLevelPartySale_280510_main(CrvFrm, pms.ADOStrcnn, pms.UseReportDateUniv, sbdt1, sbDt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            ' ''GENERAL PMS PROC  WILL RETURN 2 OBJECTS WHICH ARE TO BE SET IN ESS - ESSRETVAL1 RETVAL2 [REDIM the same if required] for now it will be the case general 2 airlines
            ' ''ALWAYS THE DISPLAY STUFF AFTER CALL OF PMSPROC WILL RUN IN SAME FORM (THAT WAS CALLED) WHATEVER IT IS
            objField = pms.retval2.Item("2")
            For i = LBound(objField, 1) To UBound(objField, 1)
                For k = LBound(objField, 2) To UBound(objField, 2)
                    pms.DispRecord(i, k) = objField(i, k) ''user can't edit after this
                Next
            Next
            NewWin.MSHFlexGrid1.Focus()
        Else
            Call Extra1Clear() '' general cleaing called before display
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = objPmsReport.Sk_HQRLevelPartySale_280510_main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, sbdt1, sbDt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            objField = pms.retval2.Item("2")
            For i = LBound(objField, 1) To UBound(objField, 1)
                For k = LBound(objField, 2) To UBound(objField, 2)
                    pms.DispRecord(i, k) = objField(i, k)
                Next k
            Next i

            Me.MSHFlexGrid1.Focus()
        End If
        pms.DispStack = pms.retval2.Item("1") ' '2012/07/11

        '2'setting up date variables
        Dim slct As Integer = pms.retval2.Item("1")
        Dim DateFilterArray() As String
        DateFilterArray = Split(pms.DispRecord(slct, 0), "|PMS|")
        slct = Val(DateFilterArray(2)) ' 'since displayed level is always g0 or g1 hence g2 record 0 will take future values(later on while storing in dispstk df if 0 based no problem)
        sbdt1 = pms.DispRecord(slct, DateFilterArray(1))
        sbDt2 = pms.DispRecord(slct, DateFilterArray(1) + 1)
        pms.cdt1 = sbdt1
        pms.cdt2 = sbDt2
        JK_SettingDisplayBoard(Me, 0)
    End Sub

    ''' <summary>
    ''' Same steps as the brand-wise handler, for the bill copy report. Its returned level must
    ''' carry the "|PMS|" date filter in column 0 like the others, or the dates come from whatever
    ''' the lookup finds.
    ''' </summary>
    Public Sub mnurptlevelSaleBillCopyAll_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptlevelSaleBillCopyAll.Click
        On Error Resume Next
        Dim objField, i, k
        Dim sbDt2 As Date
        Dim sbdt1 As Date
        Dim NewWin As Extra1
        Dim CrvFrm As Extra1

        sbdt1 = pms.cdt1
        sbDt2 = pms.cdt2
        Dim objPmsReport As New PmsSmEssNet.PmsSmEssNet
        CrvFrm = New Extra1
        NewWin = New Extra1
        If NewWinFlag > 0 Then
            CrvFrm = NewWin ' ('SET('IF NOT RUNNING AN NEW INSTANCE OF ESS FOR CURRENT REPORT ON ANOTHER TAB
            pms.retval2 = objPmsReport.NK_LableWiseSale_Main(CrvFrm, pms.ADOStrcnn, pms.UseReportDateUniv, sbdt1, sbDt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            ' ''GENERAL PMS PROC  WILL RETURN 2 OBJECTS WHICH ARE TO BE SET IN ESS - ESSRETVAL1 RETVAL2 [REDIM the same if required] for now it will be the case general 2 airlines
            ' ''ALWAYS THE DISPLAY STUFF AFTER CALL OF PMSPROC WILL RUN IN SAME FORM (THAT WAS CALLED) WHATEVER IT IS
            objField = pms.retval2.Item("2")
            For i = LBound(objField, 1) To UBound(objField, 1)
                For k = LBound(objField, 2) To UBound(objField, 2)
                    pms.DispRecord(i, k) = objField(i, k) ''user can't edit after this
                Next
            Next
            NewWin.MSHFlexGrid1.Focus()
        Else
            Call Extra1Clear() '' general cleaing called before display
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = objPmsReport.NK_LableWiseSale_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, sbdt1, sbDt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            objField = pms.retval2.Item("2")
            For i = LBound(objField, 1) To UBound(objField, 1)
                For k = LBound(objField, 2) To UBound(objField, 2)
                    pms.DispRecord(i, k) = objField(i, k)
                Next k
            Next i

            Me.MSHFlexGrid1.Focus()
        End If
        pms.DispStack = pms.retval2.Item("1") ' '2012/07/11

        '2'setting up date variables
        Dim slct As Integer = pms.retval2.Item("1")
        Dim DateFilterArray() As String
        DateFilterArray = Split(pms.DispRecord(slct, 0), "|PMS|")
        slct = Val(DateFilterArray(2)) ' 'since displayed level is always g0 or g1 hence g2 record 0 will take future values(later on while storing in dispstk df if 0 based no problem)
        sbdt1 = pms.DispRecord(slct, DateFilterArray(1))
        sbDt2 = pms.DispRecord(slct, DateFilterArray(1) + 1)
        pms.cdt1 = sbdt1
        pms.cdt2 = sbDt2
        JK_SettingDisplayBoard(Me, 0)
    End Sub

End Class
