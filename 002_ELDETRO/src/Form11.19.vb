' Five menu handlers on Form11 each run one report through a PmsEssReportNet.ReportEssNet object
' and load the result into the shared pms display state. Each handler follows the same path. It
' reads the current date range from pms.cdt1 and pms.cdt2, then calls a report method, either on a
' fresh Form11 when NewWinFlag is above zero or on this form after clearing it. It copies the
' returned array into pms.DispRecord, then sets pms.DispStack and takes a new date range from the
' row that item "1" points to. That range is written back to pms.cdt1 and pms.cdt2, and
' JK_SettingDisplayBoard(Me) runs last.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic

Imports ADODB
Partial Friend Class Form11
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the single-party income report. The report method returns pms.retval2, where item "2"
    ''' is a two-dimensional array of display cells and item "1" is the row index used below. Under
    ''' On Error Resume Next a failing statement is skipped and the next one runs, so a failed
    ''' report call leaves retval2 holding its previous value.
    ''' </summary>
    Public Sub mnuanalysissingleparty_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuanalysissingleparty.Click
        On Error Resume Next
        Dim i, j As Object
        Dim vinco As Object
        Dim dt1, dt2 As Date
        dt1 = pms.cdt1
        dt2 = pms.cdt2


        Dim rp As New PmsEssReportNet.ReportEssNet

        ' Both instances are created on every click, but only BForm is used, and only in the
        ' new-window branch; the assignment below makes aForm refer to BForm.
        Dim aForm As New Form11
        Dim BForm As New Form11

        ' When NewWinFlag is above zero the report goes to a separate Form11, and this form is
        ' neither cleared nor given new combo visibility; JK_SettingDisplayBoard(Me) still runs on
        ' it after the jump.
        If NewWinFlag > 0 Then
            aForm = BForm
            pms.retval2 = rp.IncomeReportParty_MaiN(aForm, pms.ADOStrcnn, pms.UseReportDateUniv, dt1, dt2, pms.DispStack, pms.DispRecord, pms.LoginOperator)
            vinco = pms.retval2.Item("2")
            ' Copies cell by cell over the returned array's bounds instead of replacing
            ' DispRecord, so DispRecord cells outside those bounds keep their earlier contents.
            For i = LBound(vinco, 1) To UBound(vinco, 1)
                For j = LBound(vinco, 2) To UBound(vinco, 2)
                    pms.DispRecord(i, j) = vinco(i, j)
                Next
            Next

            BForm.MSHFlexGrid1.Focus()
            GoTo NewWinOver

        End If
        ' Clearing comes before the report call so the report is run against an emptied form;
        ' Combo1 and Combo2 are hidden for this report.
        pms.Form11Clear()
        Me.Combo1.Visible = False
        Me.Combo2.Visible = False
        pms.retval2 = rp.IncomeReportParty_MaiN(Me, pms.ADOStrcnn, pms.UseReportDateUniv, dt1, dt2, pms.DispStack, pms.DispRecord, pms.LoginOperator)
        vinco = pms.retval2.Item("2")
        For i = LBound(vinco, 1) To UBound(vinco, 1)
            For j = LBound(vinco, 2) To UBound(vinco, 2)
                pms.DispRecord(i, j) = vinco(i, j)
            Next
        Next
        MSHFlexGrid1.Focus()
NewWinOver:
        ' Both branches meet here; item "1" becomes both the new DispStack and the row index kk
        ' into DispRecord.
        pms.DispStack = pms.retval2.Item("1")
        Dim kk As Integer
        kk = pms.retval2.Item("1")
        Dim Datesplit() As String
        ' Column 0 of row kk holds text whose part after the first "|PMS|" marker is the column
        ' number of the range start, and the range end is in the next column. For example, if
        ' DispRecord(kk, 0) is "Party|PMS|4", dt1 comes from column 4 and dt2 from column 5,
        ' because with Option Strict Off "4" + 1 converts to 5. Without a marker, Datesplit(1)
        ' raises, both reads are skipped, and dt1 and dt2 keep the values taken from pms.cdt1 and
        ' pms.cdt2.
        Datesplit = Split(pms.DispRecord(kk, 0), "|PMS|")
        dt1 = pms.DispRecord(kk, Datesplit(1))
        dt2 = pms.DispRecord(kk, Datesplit(1) + 1)

        ' Storing the range back makes it the starting range for the next report opened from any
        ' of these menus.
        pms.cdt1 = dt1
        pms.cdt2 = dt2
        JK_SettingDisplayBoard(Me)

    End Sub
    ''' <summary>
    ''' Profit-by-collection report through RG_IncomeReportParty_Profit_Main, driven the same way as
    ''' the single-party handler, with the same retval2 items and the same date-column rule.
    ''' </summary>
    Public Sub mnucollectionwiseprofitreport_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnucollectionwiseprofitreport.Click
        On Error Resume Next
        Dim i, j As Object
        Dim vinco As Object
        Dim dt1, dt2 As Date
        dt1 = pms.cdt1
        dt2 = pms.cdt2


        Dim rp As New PmsEssReportNet.ReportEssNet

        Dim aForm As New Form11
        Dim BForm As New Form11

        If NewWinFlag > 0 Then
            aForm = BForm
            pms.retval2 = rp.RG_IncomeReportParty_Profit_Main(aForm, pms.ADOStrcnn, pms.UseReportDateUniv, dt1, dt2, pms.DispStack, pms.DispRecord, pms.LoginOperator)
            vinco = pms.retval2.Item("2")
            For i = LBound(vinco, 1) To UBound(vinco, 1)
                For j = LBound(vinco, 2) To UBound(vinco, 2)
                    pms.DispRecord(i, j) = vinco(i, j)
                Next
            Next

            BForm.MSHFlexGrid1.Focus()
            GoTo NewWinOver

        End If
        pms.Form11Clear()
        Me.Combo1.Visible = False
        Me.Combo2.Visible = False
        pms.retval2 = rp.RG_IncomeReportParty_Profit_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, dt1, dt2, pms.DispStack, pms.DispRecord, pms.LoginOperator)
        vinco = pms.retval2.Item("2")
        For i = LBound(vinco, 1) To UBound(vinco, 1)
            For j = LBound(vinco, 2) To UBound(vinco, 2)
                pms.DispRecord(i, j) = vinco(i, j)
            Next
        Next
        MSHFlexGrid1.Focus()
' In new-window mode too, the row and dates are read from pms.DispRecord, which the copy loop
' filled from the new form's result.
NewWinOver:
        pms.DispStack = pms.retval2.Item("1")
        Dim kk As Integer
        kk = pms.retval2.Item("1")
        Dim Datesplit() As String
        Datesplit = Split(pms.DispRecord(kk, 0), "|PMS|")
        dt1 = pms.DispRecord(kk, Datesplit(1))
        dt2 = pms.DispRecord(kk, Datesplit(1) + 1)

        pms.cdt1 = dt1
        pms.cdt2 = dt2
        JK_SettingDisplayBoard(Me)

    End Sub
    ''' <summary>
    ''' Monthly transaction report through SK_MonthlyReport_Main; only the report method differs
    ''' from the handlers above, so a change to the shared flow has to be repeated in each handler.
    ''' </summary>
    Public Sub mnucomanamonthlytransaction_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnucomanamonthlytransaction.Click
        On Error Resume Next
        Dim i, j As Object
        Dim vinco As Object
        Dim dt1, dt2 As Date
        dt1 = pms.cdt1
        dt2 = pms.cdt2


        Dim rp As New PmsEssReportNet.ReportEssNet

        Dim aForm As New Form11
        Dim BForm As New Form11

        If NewWinFlag > 0 Then
            aForm = BForm
            pms.retval2 = rp.SK_MonthlyReport_Main(aForm, pms.ADOStrcnn, pms.UseReportDateUniv, dt1, dt2, pms.DispStack, pms.DispRecord, pms.LoginOperator)
            vinco = pms.retval2.Item("2")
            For i = LBound(vinco, 1) To UBound(vinco, 1)
                For j = LBound(vinco, 2) To UBound(vinco, 2)
                    pms.DispRecord(i, j) = vinco(i, j)
                Next
            Next

            BForm.MSHFlexGrid1.Focus()
            GoTo NewWinOver

        End If
        pms.Form11Clear()
        Me.Combo1.Visible = False
        Me.Combo2.Visible = False
        pms.retval2 = rp.SK_MonthlyReport_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, dt1, dt2, pms.DispStack, pms.DispRecord, pms.LoginOperator)
        vinco = pms.retval2.Item("2")
        For i = LBound(vinco, 1) To UBound(vinco, 1)
            For j = LBound(vinco, 2) To UBound(vinco, 2)
                pms.DispRecord(i, j) = vinco(i, j)
            Next
        Next
        MSHFlexGrid1.Focus()
NewWinOver:
        pms.DispStack = pms.retval2.Item("1")
        Dim kk As Integer
        kk = pms.retval2.Item("1")
        Dim Datesplit() As String
        ' The date range moves only if row kk of this report carries the "|PMS|" marker in column
        ' 0 in the same layout as the other reports.
        Datesplit = Split(pms.DispRecord(kk, 0), "|PMS|")
        dt1 = pms.DispRecord(kk, Datesplit(1))
        dt2 = pms.DispRecord(kk, Datesplit(1) + 1)

        pms.cdt1 = dt1
        pms.cdt2 = dt2
        JK_SettingDisplayBoard(Me)

    End Sub
    ''' <summary>
    ''' Stock report through SK_ProductStockReport_Main; unlike the other handlers it takes no
    ''' arguments and has no Handles clause, so it runs only when called directly from code.
    ''' </summary>
    Private Sub mnucomanamonthlytransactionstock_Click()
        On Error Resume Next
        Dim i, j As Object
        Dim vinco As Object
        Dim dt1, dt2 As Date
        dt1 = pms.cdt1
        dt2 = pms.cdt2


        Dim rp As New PmsEssReportNet.ReportEssNet

        Dim aForm As New Form11
        Dim BForm As New Form11

        If NewWinFlag > 0 Then
            aForm = BForm
            pms.retval2 = rp.SK_ProductStockReport_Main(aForm, pms.ADOStrcnn, pms.UseReportDateUniv, dt1, dt2, pms.DispStack, pms.DispRecord, pms.LoginOperator)
            vinco = pms.retval2.Item("2")
            For i = LBound(vinco, 1) To UBound(vinco, 1)
                For j = LBound(vinco, 2) To UBound(vinco, 2)
                    pms.DispRecord(i, j) = vinco(i, j)
                Next
            Next

            BForm.MSHFlexGrid1.Focus()
            GoTo NewWinOver

        End If
        pms.Form11Clear()
        Me.Combo1.Visible = False
        Me.Combo2.Visible = False
        pms.retval2 = rp.SK_ProductStockReport_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, dt1, dt2, pms.DispStack, pms.DispRecord, pms.LoginOperator)
        vinco = pms.retval2.Item("2")
        For i = LBound(vinco, 1) To UBound(vinco, 1)
            For j = LBound(vinco, 2) To UBound(vinco, 2)
                pms.DispRecord(i, j) = vinco(i, j)
            Next
        Next
        MSHFlexGrid1.Focus()
NewWinOver:
        pms.DispStack = pms.retval2.Item("1")
        Dim kk As Integer
        kk = pms.retval2.Item("1")
        Dim Datesplit() As String
        Datesplit = Split(pms.DispRecord(kk, 0), "|PMS|")
        dt1 = pms.DispRecord(kk, Datesplit(1))
        dt2 = pms.DispRecord(kk, Datesplit(1) + 1)

        pms.cdt1 = dt1
        pms.cdt2 = dt2
        JK_SettingDisplayBoard(Me)

    End Sub
    ''' <summary>
    ''' Party comparison report through SK_PartyCompReport_Main, with the same clear-or-new-window,
    ''' copy and date-range steps as the other four.
    ''' </summary>
    Public Sub mnucompanapartycomp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnucompanapartycomp.Click
        On Error Resume Next
        Dim i, j As Object
        Dim vinco As Object
        Dim dt1, dt2 As Date
        dt1 = pms.cdt1
        dt2 = pms.cdt2


        Dim rp As New PmsEssReportNet.ReportEssNet

        Dim aForm As New Form11
        Dim BForm As New Form11

        If NewWinFlag > 0 Then
            aForm = BForm
            pms.retval2 = rp.SK_PartyCompReport_Main(aForm, pms.ADOStrcnn, pms.UseReportDateUniv, dt1, dt2, pms.DispStack, pms.DispRecord, pms.LoginOperator)
            vinco = pms.retval2.Item("2")
            For i = LBound(vinco, 1) To UBound(vinco, 1)
                For j = LBound(vinco, 2) To UBound(vinco, 2)
                    pms.DispRecord(i, j) = vinco(i, j)
                Next
            Next

            BForm.MSHFlexGrid1.Focus()
            GoTo NewWinOver

        End If
        pms.Form11Clear()
        Me.Combo1.Visible = False
        Me.Combo2.Visible = False
        ' Me is passed as the target form here, while the new-window branch passes aForm, which
        ' refers to the same object as BForm.
        pms.retval2 = rp.SK_PartyCompReport_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, dt1, dt2, pms.DispStack, pms.DispRecord, pms.LoginOperator)
        vinco = pms.retval2.Item("2")
        For i = LBound(vinco, 1) To UBound(vinco, 1)
            For j = LBound(vinco, 2) To UBound(vinco, 2)
                pms.DispRecord(i, j) = vinco(i, j)
            Next
        Next
        MSHFlexGrid1.Focus()
NewWinOver:
        pms.DispStack = pms.retval2.Item("1")
        Dim kk As Integer
        kk = pms.retval2.Item("1")
        Dim Datesplit() As String
        Datesplit = Split(pms.DispRecord(kk, 0), "|PMS|")
        dt1 = pms.DispRecord(kk, Datesplit(1))
        dt2 = pms.DispRecord(kk, Datesplit(1) + 1)

        pms.cdt1 = dt1
        pms.cdt2 = dt2
        ' Called last, after pms.cdt1 and pms.cdt2 hold the new range, and always with Me, even
        ' when the report went to BForm.
        JK_SettingDisplayBoard(Me)

    End Sub

End Class
