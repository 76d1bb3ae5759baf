' Menu handlers that run stock, monthly, scheme-ledger and sales-commission reports through
' PmsSmEssNet, open web master screens through PmsConversionNet4, and start a multi-year sale
' summary. Most report handlers follow one path: seed the dates from the shared period cdt1/cdt2,
' call a report routine with the target form, ADOStrcnn, DispStack and DispRecord, and copy the
' array returned under key "2" into DispRecord. They then take key "1" as the new DispStack row,
' whose first cell holds "|PMS|"-separated fields that locate that row's period dates. Those dates
' go back into cdt1/cdt2 before JK_SettingDisplayBoard refreshes the form. NewWinFlag decides
' whether output goes to a fresh Extra1New or to the current form.
Partial Friend Class Extra1New : Inherits System.Windows.Forms.Form
    Implements IAnalyticsReportHost

    Public Sub StockReportTransactedProductToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StockReportTransactedProductToolStripMenuItem.Click
        ' Resume Next lets the handler carry on past any failing step, so a report call that fails
        ' still reaches the date and display steps below.
        On Error Resume Next
        Dim a As Object
        Dim dt1 As Date
        Dim dt2 As Date
        Dim strx As String
        Dim JKK As String
        ' Both instances are created on every click, but only m1 is used, and only when NewWinFlag
        ' is set; NewForm is then pointed at m1 so the final display call targets the same window.
        Dim NewForm As New Extra1New
        Dim m1 As New Extra1New
        ' The report starts from the period left by the previous report, held in cdt1/cdt2.
        dt1 = cdt1
        dt2 = cdt2
        Dim gd As New PmsSmEssNet.PmsSmEssNet
        Dim ss() As String
        Dim cr1 As Integer

        If NewWinFlag > 0 Then
            NewForm = m1
            ' The new window receives the report, and this form's grid and combos are left
            ' untouched.
            retval2 = gd.SK_ProductStockReport_Main(NewForm, ADOStrcnn, UseReportDateUniv, dt1, dt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            a = retval2("2")
            ' Result "2" is a two-dimensional array; each cell is copied into the shared
            ' DispRecord by its own bounds, so DispRecord must be at least that large.
            For I As Object = LBound(a, 1) To UBound(a, 1)
                For J As Object = LBound(a, 2) To UBound(a, 2)
                    DispRecord(I, J) = a(I, J)
                Next
            Next
            m1.MSHFlexGrid1.Focus()
        Else
            ' Only when the report reuses this form is it cleared first and its two combos hidden.
            Call Form11Clear(Nothing)
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = gd.SK_ProductStockReport_Main(Me, ADOStrcnn, UseReportDateUniv, dt1, dt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            a = retval2("2")
            For I As Object = LBound(a, 1) To UBound(a, 1)
                For J As Object = LBound(a, 2) To UBound(a, 2)
                    DispRecord(I, J) = a(I, J)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        ' Result "1" is both the new stack depth and the DispRecord row holding this report's
        ' metadata.
        DispStack = retval2("1")
        cr1 = retval2("1")
        ' Field 1 of that row's first cell is a column number; the start date sits there and the
        ' end date in the next column. Example: "x|PMS|5" reads columns 5 and 6, because "5" + 1
        ' becomes 6 numerically.
        ss = Split(DispRecord(cr1, 0), "|PMS|")
        dt1 = DispRecord(cr1, ss(1))
        dt2 = DispRecord(cr1, ss(1) + 1)
        ' Storing the dates back keeps the same period for the next report opened from the menu.
        cdt1 = dt1
        cdt2 = dt2
        ' IIf evaluates both arguments, then passes the new window when NewWinFlag is set,
        ' otherwise this form.
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, NewForm, Me), 0)
    End Sub

    ''' <summary>
    ''' Same flow as the stock report, but the data comes from SK_MonthlyReport_Main.
    ''' </summary>
    Public Sub MonthlySalePurchaseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MonthlySalePurchaseToolStripMenuItem.Click
        On Error Resume Next
        Dim a As Object
        Dim dt1 As Date
        Dim dt2 As Date
        Dim strx As String
        Dim JKK As String
        Dim newform As New Extra1New
        Dim m1 As New Extra1New
        dt1 = cdt1
        dt2 = cdt2

        Dim gd As New PmsSmEssNet.PmsSmEssNet
        Dim ss() As String
        Dim cr1 As Integer
        If NewWinFlag > 0 Then
            newform = m1
            retval2 = gd.SK_MonthlyReport_Main(newform, ADOStrcnn, UseReportDateUniv, dt1, dt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            a = retval2("2")
            For I As Object = LBound(a, 1) To UBound(a, 1)
                For J As Object = LBound(a, 2) To UBound(a, 2)
                    DispRecord(I, J) = a(I, J)
                Next
            Next
            m1.MSHFlexGrid1.Focus()
        Else

            Call Form11Clear(Nothing)
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = gd.SK_MonthlyReport_Main(Me, ADOStrcnn, UseReportDateUniv, dt1, dt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            a = retval2("2")
            For I As Object = LBound(a, 1) To UBound(a, 1)
                For J As Object = LBound(a, 2) To UBound(a, 2)
                    DispRecord(I, J) = a(I, J)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If

        DispStack = retval2("1")
        cr1 = retval2("1")
        ' The period is located exactly as in the stock report handler, from field 1 of the
        ' metadata cell.
        ss = Split(DispRecord(cr1, 0), "|PMS|")
        dt1 = DispRecord(cr1, ss(1))
        dt2 = DispRecord(cr1, ss(1) + 1)
        cdt1 = dt1
        cdt2 = dt2
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, newform, Me), 0)
    End Sub

    ''' <summary>
    ''' Errors from creating or showing the factory master are reported by their description rather
    ''' than left to propagate.
    ''' </summary>
    Private Sub mnuWebFactoryMaster_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuWebFactoryMaster.Click
        On Error GoTo ER
        Dim pp As New PmsConversionNet4.Main
        pp = New PmsConversionNet4.Main
        ' The screen is opened over the shared G_Con connection.
        pp.pmsShowFactoryMaster(G_Con, Nothing)
        Exit Sub
ER:
        MsgBox(Err.Description)
    End Sub
    ''' <summary>
    ''' Same pattern as the factory master, for the vehicle master screen.
    ''' </summary>
    Private Sub mnuWebVehicleMaster_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuWebVehicleMaster.Click
        On Error GoTo ER
        Dim pp As New PmsConversionNet4.Main
        pp = New PmsConversionNet4.Main
        pp.pmsShowVehicleMaster(G_Con, Nothing)
        Exit Sub
ER:
        MsgBox(Err.Description)
    End Sub


    ''' <summary>
    ''' Runs the multi-year product-wise summary from report files kept under the work area.
    ''' </summary>
    Public Sub SaleSummaryMYearToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaleSummaryMYearToolStripMenuItem.Click
        On Error Resume Next

        Dim dt1 As Date
        Dim dt2 As Date
        Dim strx As String
        Dim JKK As String
        Dim NewForm As New Extra1New
        Dim m As New Extra1New
        Dim AD As String = String.Empty
        Dim app_Rpt As String = String.Empty
        AD = WArea & "\Report_Rpt"
        ' The summary needs the Report_Rpt folder inside WArea; without it the user is told to
        ' create it and nothing runs.
        If Not System.IO.Directory.Exists(AD) Then
            MsgBox("Report_Rpt Folder Not Found." & vbCrLf & "Create Folder And Paste All Report Rpt File")
            Exit Sub

        End If

        ' The report receives the connection string, D_pwd and the work-area path rather than a
        ' form.
        MR_MultiYearProductWise(ADOStrcnn, D_pwd, WArea)

        cdt1 = dt1
        cdt2 = dt2
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, NewForm, Me), 0)

    End Sub

    ''' <summary>
    ''' Shows the free, replacement and discount report, then reads its period the same way as the
    ''' others.
    ''' </summary>
    Public Sub SchemeLedgerProductWiseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SchemeLedgerProductWiseToolStripMenuItem.Click
        On Error Resume Next
        Dim a As Object, I As Object, J As Object
        Dim dt1 As Date
        Dim dt2 As Date
        Dim NewForm As New Extra1New
        Dim m As New Extra1New
        dt1 = cdt1
        dt2 = cdt2
        Dim gd As New PmsSmEssNet.PmsSmEssNet
        Dim ss() As String
        Dim cr1 As Integer

        If NewWinFlag > 0 Then
            NewForm = m
            retval2 = gd.FreeRplDiscountReport_MAIN(NewForm, ADOStrcnn, UseReportDateUniv, dt1, dt2, CType(DispStack, Integer), DispRecord, LoginOperator, "", "", 0) '19/06/2020
            a = retval2("2")
            For I = LBound(a, 1) To UBound(a, 1)
                For J = LBound(a, 2) To UBound(a, 2)
                    DispRecord(I, J) = a(I, J)
                Next
            Next
            m.MSHFlexGrid1.Focus()
        Else
            ' This handler clears the form with Extra1Clear instead of Form11Clear.
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = gd.FreeRplDiscountReport_MAIN(Me, ADOStrcnn, UseReportDateUniv, dt1, dt2, CType(DispStack, Integer), DispRecord, LoginOperator, "", "", 0) '19/06/2020
            a = retval2("2")
            For I = LBound(a, 1) To UBound(a, 1)
                For J = LBound(a, 2) To UBound(a, 2)
                    DispRecord(I, J) = a(I, J)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        DispStack = retval2("1")
        cr1 = retval2("1")
        ss = Split(DispRecord(cr1, 0), "|PMS|")
        ' Unlike the stock report, field 2 of the metadata cell replaces the row index before the
        ' dates are read. Example: "a|PMS|4|PMS|7" reads row 7, columns 4 and 5.
        cr1 = Val(ss(2))
        dt1 = DispRecord(cr1, ss(1))
        dt2 = DispRecord(cr1, ss(1) + 1)
        cdt1 = dt1
        cdt2 = dt2
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, NewForm, Me), 0)
    End Sub
    ''' <summary>
    ''' Builds the party-wise sales commission report only when the party choice grid asks for it.
    ''' </summary>
    Public Sub ProductWiseToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProductWiseToolStripMenuItem1.Click
        On Error Resume Next
        Dim a As Object, I As Object, J As Object
        Dim dt1 As Date
        Dim dt2 As Date
        Dim strx As String = String.Empty
        Dim JKK As String
        Dim NewForm As New Extra1New
        Dim m As New Extra1New

        dt1 = cdt1
        dt2 = cdt2
        ' The form cleared here is Form11, and its combos are the ones hidden, not this form's.
        Call Form11Clear(Nothing)
        Form11.Combo1.Visible = False
        Form11.Combo2.Visible = False
        Dim gd As New PmsSmEssNet.PmsSmEssNet
        Dim ss() As String
        Dim cr1 As Integer

        ' Cell (1,1) of the party selection grid must equal 1 to select the party-wise report;
        ' otherwise retval2 keeps its earlier value for the steps below.
        If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(1, 1) = 1 Then
            ' The report always goes to this form whatever NewWinFlag says, and also receives
            ' D_pwd and WArea.
            retval2 = gd.SK_SalesCoMMissionPartyWise_Main(Me, ADOStrcnn, UseReportDateUniv, dt1, dt2, CType(DispStack, Integer), DispRecord, LoginOperator, D_pwd, WArea, "", "", 0, 0)
            a = retval2("2")
            For I = LBound(a, 1) To UBound(a, 1)
                For J = LBound(a, 2) To UBound(a, 2)
                    DispRecord(I, J) = a(I, J)
                Next
            Next
        End If
        DispStack = retval2("1")
        cr1 = retval2("1")
        ss = Split(DispRecord(cr1, 0), "|PMS|")
        ' As in the scheme ledger, field 2 chooses the row whose columns hold the period dates.
        cr1 = Val(ss(2))
        dt1 = DispRecord(cr1, ss(1))
        dt2 = DispRecord(cr1, ss(1) + 1)
        cdt1 = dt1
        cdt2 = dt2
        ' The selection form is closed once its choice has been used.
        SK_FrmCusparty.Close()
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, NewForm, Me), 0)
    End Sub

    ''' <summary>
    ''' Same flow as the party-wise handler, for the company-group-wise commission report.
    ''' </summary>
    Public Sub GroupCompanyWiseToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupCompanyWiseToolStripMenuItem1.Click
        On Error Resume Next
        Dim a As Object, I As Object, J As Object
        Dim dt1 As Date
        Dim dt2 As Date
        Dim strx As String = String.Empty
        Dim JKK As String
        Dim NewForm As New Extra1New
        Dim m As New Extra1New

        dt1 = cdt1
        dt2 = cdt2
        Call Form11Clear(Nothing)
        Form11.Combo1.Visible = False
        Form11.Combo2.Visible = False
        Dim gd As New PmsSmEssNet.PmsSmEssNet
        Dim ss() As String
        Dim cr1 As Integer

        ' Here the selecting cell is row 2 of the selection grid.
        If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(2, 1) = 1 Then
            retval2 = gd.SK_SalesCoMMissionCompGroupWise_MAIN(Me, ADOStrcnn, UseReportDateUniv, dt1, dt2, CType(DispStack, Integer), DispRecord, LoginOperator, D_pwd, WArea, "", "", 0)
            a = retval2("2")
            For I = LBound(a, 1) To UBound(a, 1)
                For J = LBound(a, 2) To UBound(a, 2)
                    DispRecord(I, J) = a(I, J)
                Next
            Next
        End If

        DispStack = retval2("1")
        cr1 = retval2("1")
        ss = Split(DispRecord(cr1, 0), "|PMS|")
        ' The metadata cell again gives the date row in field 2 and the start column in field 1.
        cr1 = Val(ss(2))
        dt1 = DispRecord(cr1, ss(1))
        dt2 = DispRecord(cr1, ss(1) + 1)
        cdt1 = dt1
        cdt2 = dt2
        ' Closing the selection form after reading it means a later click opens a fresh selection.
        SK_FrmCusparty.Close()
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, NewForm, Me), 0)
    End Sub

End Class
