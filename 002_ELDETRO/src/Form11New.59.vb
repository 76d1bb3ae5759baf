' Menu handlers on the report form that open sale, purchase, price-list, ledger and cash-book
' reports. Most of them check that a Report_Rpt folder exists under WArea, call one report
' routine, then refresh the display board through JK_SettingDisplayBoard. The shared period
' cdt1/cdt2 is copied to locals first. Most folder-checking handlers write it back afterwards, so
' the report cannot change the period. The three ReportEssNet handlers instead set the period from
' dates stored in the returned display stack, after copying the rows under key "2" of retval2 into
' DispRecord and taking the stack index from key "1".
Imports PmsEssReportNet
Partial Class Form11New
    Inherits System.Windows.Forms.Form
    Implements IAnalyticsReportHost

    ''' <summary>
    ''' Lets the user pick head-quarter sale reports from a selection grid and runs them. It has no
    ''' Handles clause, so it runs only when called directly or wired with AddHandler. On Error
    ''' Resume Next skips failing lines, so a missing grid row gives no report rather than an
    ''' exception.
    ''' </summary>
    Sub BillWiseToolStripMenuItem_Click_1(sender As Object, e As EventArgs)
        On Error Resume Next
        Dim frm11newObj As Object
        Dim j As Integer
        Dim RepName As String = String.Empty
        Dim dt1, dt2 As Date
        ' The period is saved here and written back at the end, so the report routines below
        ' cannot leave cdt1/cdt2 changed.
        dt1 = cdt1
        dt2 = cdt2
        Dim Sqltxt As String = String.Empty
        Dim fs As New IWshRuntimeLibrary.FileSystemObject
        ' The list offers .rpt file names; without the WArea\Report_Rpt folder the handler stops
        ' before touching temp333.
        If Not fs.FolderExists(WArea & "\Report_Rpt") Then
            MsgBox("Report_Rpt Folder Not Found !!!! Create Folder And Paste All Report Rpt File")
            Exit Sub
        End If
        ' temp333 is emptied and given exactly one row, so each constant SELECT over it yields one
        ' list row. With zero rows the fixed reports would vanish from the list; with more rows
        ' they would repeat.
        G_Con.Execute("delete from temp333")
        G_Con.Execute("insert into temp333(dinteger)values (1)")
        Dim RepFlag As String = String.Empty

        ' Grid rows 1 to 5 are read below as these five fixed reports in this order. Further rows
        ' come from distributionparameter where remarksstyle is 9008, headline10 starts with
        ' SALEHQTR in any case, and headline1 is not '1'.
        Sqltxt = "SELECT 'HQtr / Bill Wise Sale Report' as recordname,'SaleHqtrBillWise.rpt' as headline10,'' as Description from temp333 union all " &
                 "SELECT 'HQtr / Item Wise Sale Report [SUMMARY]' as recordname,'SaleHqtrSummary.rpt' as headline10,'' as Description " &
                 "from temp333 UNION ALL SELECT 'HQtr / Item Wise Sale Report [DETAIL]' as recordname,'SaleHqtrDetail.rpt' as headline10,'' as Description " &
                 "from temp333 Union All " &
                 "SELECT 'All Zones Sale Summary Multi Year' as recordname,'SaleHqtrAllZoneSummary.rpt' as headline10,'' as Description from temp333" &
                 " Union All " &
                 "SELECT 'HQtr / Party / Product Sale Summary M.Year' as recordname,'SaleHqtrSalesSummary_MYear.rpt' as headline10,'' as Description from temp333 " &
                 " UNION ALL " &
                "select recordname,headline10,line1 as Description " &
                "from distributionparameter " &
                        "where remarksstyle=9008 AND ucase(LEFT(headline10,8)) = 'SALEHQTR' AND headline1<>'1'"

        RepName = "Select HQtr Bill Wise RPT"

        ' Shows the query in the shared selection dialog with three columns of widths 5000, 3500
        ' and 5000. The choices are read back from SK_FrmCusparty.MSHFlexGrid1, where a 1 in
        ' column 1 marks a chosen row.
        Call Sk_ModCusParty.Sk_LoadCusparty(Sqltxt, 0, "SELECT REPORT,FILE NAME,DESCRIPTION", "5000,3500,5000", "1,1,1", 2, G_Con, 1, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, RepName, "")
        RepFlag = ""

        ' In this ElseIf chain only the first marked fixed row runs: if rows 2 and 4 are both
        ' marked, only the item-wise summary is produced.
        If CDbl(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(1, 1)) = 1 Then
            RepFlag = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(1, 3)
            RG_SaleReportHqtrWise()
        ElseIf CDbl(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(2, 1)) = 1 Then
            RepFlag = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(2, 3)
            ar_SaleReportHqtrItemWiseSummary()
        ElseIf CDbl(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(3, 1)) = 1 Then
            RepFlag = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(3, 3)
            ar_SaleReportHqtrItemWiseDetail()
        ElseIf CDbl(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(4, 1)) = 1 Then
            RepFlag = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(4, 3)
            ' The multi-year reports receive the connection string, password and work area
            ' directly instead of reading the grid.
            MR_MultiYear(ADOStrcnn, D_pwd, WArea)
        ElseIf CDbl(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(5, 1)) = 1 Then
            RepFlag = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(5, 3)
            MR_MultiHqtrParty_Product(ADOStrcnn, D_pwd, WArea)
        End If

        RepFlag = ""
        ' Rows from 6 on are the distributionparameter reports. The loop keeps column 3 of the
        ' last marked row, so with rows 6 and 8 marked only row 8 is previewed. One fixed report
        ' and one of these can both run in the same call.
        For j = 6 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
            If CDbl(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(j, 1)) = 1 Then
                RepFlag = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(j, 3)
            End If
        Next j
        If RepFlag <> "" Then
            RG_MasterSalePreview(RepFlag, 1, 0)
        End If
        cdt1 = dt1
        cdt2 = dt2
        ' With NewWinFlag zero or less, the board of this form is the one refreshed.
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, frm11newObj, Me), 0)
    End Sub
    ''' <summary>
    ''' Runs the product-wise detailed sale report when row 1 of the selection grid is marked, and
    ''' shows it on this form after Form11Clear and hiding both combos.
    ''' </summary>
    Sub BillWiseToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles BillWiseToolStripMenuItem1.Click
        On Error Resume Next
        Dim Rs As Object
        Dim i, j As Object
        Dim frm11newObj As Object
        Dim AccountCode As Object
        Dim StatusLine As String = String.Empty
        Dim dt1, dt2 As Date
        dt1 = cdt1
        dt2 = cdt2
        AccountCode = ""
        Call Form11Clear()
        Combo1.Visible = False
        Combo2.Visible = False
        dt1 = cdt1
        dt2 = cdt2
        Dim SaleObjByGroup As New ReportEssNet()
        Dim StackPresent() As String
        Dim StackDisp As Integer

        ' When the flag is not 1, the steps after End If still run on whatever retval2 and
        ' DispRecord already hold.
        If Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(1, 1)) = 1 Then
            retval2 = SaleObjByGroup.ProductWiseSaleReportDetail_Main(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            Rs = retval2("2")
            ' The copy runs cell by cell over the returned array's bounds, so DispRecord must be
            ' at least that large. Cells outside those bounds keep their old values.
            For i = LBound(Rs, 1) To UBound(Rs, 1)
                For j = LBound(Rs, 2) To UBound(Rs, 2)
                    DispRecord(i, j) = Rs(i, j)
                Next j
            Next i
        End If
        DispStack = retval2("1")
        StackDisp = retval2("1")
        ' Column 0 of the current stack row holds fields separated by |PMS|. Field 1 is the column
        ' index of the period start, and the end date sits in the next column. For "a|PMS|4" the
        ' dates come from columns 4 and 5.
        StackPresent = Split(DispRecord(StackDisp, 0), "|PMS|")
        dt1 = DispRecord(StackDisp, StackPresent(1))
        dt2 = DispRecord(StackDisp, StackPresent(1) + 1)
        ' Unlike the folder-checking handlers, the shared period is set to the dates the report
        ' stored rather than restored.
        cdt1 = dt1
        cdt2 = dt2

        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, frm11newObj, Me), 0)
        ' Closes the selection dialog whose grid row 1 was read above.
        Call SK_FrmCusparty.Close()
    End Sub
    ''' <summary>
    ''' Same flow as the bill-wise handler, but keyed on grid row 2 and running the product/party
    ''' analysis. It passes the local dt1/dt2, which equal cdt1/cdt2 at that point.
    ''' </summary>
    Sub PartyWiseToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles PartyWiseToolStripMenuItem2.Click
        On Error Resume Next
        Dim Rs As Object
        Dim i, j As Object
        Dim frm11newObj As Object
        Dim AccountCode As Object
        Dim StatusLine As String = String.Empty
        Dim dt1, dt2 As Date
        dt1 = cdt1
        dt2 = cdt2
        AccountCode = ""
        Call Form11Clear()
        Combo1.Visible = False
        Combo2.Visible = False
        dt1 = cdt1
        dt2 = cdt2
        Dim SaleObjByGroup As New ReportEssNet()
        Dim StackPresent() As String
        Dim StackDisp As Integer

        If Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(2, 1)) = 1 Then
            retval2 = SaleObjByGroup.AnalysisProductParty_Main(Me, ADOStrcnn, UseReportDateUniv, dt1, dt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            Rs = retval2("2")
            For i = LBound(Rs, 1) To UBound(Rs, 1)
                For j = LBound(Rs, 2) To UBound(Rs, 2)
                    DispRecord(i, j) = Rs(i, j)
                Next j
            Next i
        End If
        DispStack = retval2("1")
        StackDisp = retval2("1")
        ' Same |PMS| decoding of the current stack row as in the bill-wise handler, giving the
        ' start and end columns.
        StackPresent = Split(DispRecord(StackDisp, 0), "|PMS|")
        dt1 = DispRecord(StackDisp, StackPresent(1))
        dt2 = DispRecord(StackDisp, StackPresent(1) + 1)
        cdt1 = dt1
        cdt2 = dt2

        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, frm11newObj, Me), 0)
        Call SK_FrmCusparty.Close()
    End Sub
    ''' <summary>
    ''' Runs the company-wise purchase report. When NewWinFlag is above zero the rows go to a new
    ''' Form11New instance and this form is left as it is. Otherwise this form is cleared and
    ''' reused.
    ''' </summary>
    Sub mnupurrptcomp_Click_1(sender As Object, e As EventArgs) Handles mnupurrptcomp.Click
        On Error Resume Next
        Dim Rs As Object
        Dim i, j As Object
        Dim dt1, dt2 As Date
        dt1 = cdt1
        dt2 = cdt2
        Dim purchasereportcompanyobj As New ReportEssNet()
        Dim returnObj As New Form11New
        Dim returnObj1 As New Form11New
        Dim StackPresent() As String
        Dim StackDisp As Integer

        If NewWinFlag > 0 Then
            returnObj = returnObj1
            retval2 = purchasereportcompanyobj.PurchaseReportCompany(returnObj, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)


            Rs = retval2("2")
            For i = LBound(Rs, 1) To UBound(Rs, 1)
                For j = LBound(Rs, 2) To UBound(Rs, 2)
                    DispRecord(i, j) = Rs(i, j)
                Next j
            Next i
            ' Focus moves to the grid of whichever form received the rows.
            returnObj1.MSHFlexGrid1.Focus()
        Else
            Call Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = purchasereportcompanyobj.PurchaseReportCompany(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)


            Rs = retval2("2")
            For i = LBound(Rs, 1) To UBound(Rs, 1)
                For j = LBound(Rs, 2) To UBound(Rs, 2)
                    DispRecord(i, j) = Rs(i, j)
                Next j
            Next i
            MSHFlexGrid1.Focus()
        End If
        ' The period then comes from the current stack entry, as in the other ReportEssNet
        ' handlers.
        DispStack = retval2("1")
        StackDisp = retval2("1")
        StackPresent = Split(DispRecord(StackDisp, 0), "|PMS|")
        dt1 = DispRecord(StackDisp, StackPresent(1))
        dt2 = DispRecord(StackDisp, StackPresent(1) + 1)

        cdt1 = dt1
        cdt2 = dt2

        ' returnObj is the new window when NewWinFlag is above zero, so that board is the one
        ' refreshed.
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, returnObj, Me), 0)
    End Sub
    ''' <summary>
    ''' Party-wise sale register. DetailsSaleToolStripMenuItem runs the same RG_SaleReportPartyWise
    ''' routine.
    ''' </summary>
    Sub SaleRegisterBillWiseToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SaleRegisterBillWiseToolStripMenuItem.Click
        On Error Resume Next
        ' Object-typed copies of the period, written back after the report so the routine cannot
        ' leave it changed.
        Dim dt1, dt2 As Object
        Dim frm11newObj As Object
        dt1 = cdt1
        dt2 = cdt2
        Dim RepName As String = String.Empty
        Dim Reportpath As String = String.Empty
        Reportpath = WArea & "\Report_Rpt"
        ' Without WArea\Report_Rpt the handler returns before any report routine runs, and the
        ' period is untouched.
        If Not System.IO.Directory.Exists(Reportpath) Then
            MsgBox("Report_Rpt Folder Not Found." & vbNewLine & "Create Folder And Paste All Report Rpt File")
            Exit Sub
        End If
        Call RG_SaleReportPartyWise()
        cdt1 = dt1
        cdt2 = dt2
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, frm11newObj, Me), 0)
    End Sub

    ''' <summary>
    ''' Product-wise sale report, with the same folder check and period save and restore.
    ''' </summary>
    Sub SaleReportToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SaleReportToolStripMenuItem.Click
        On Error Resume Next
        Dim dt1, dt2 As Object
        Dim frm11newObj As Object
        dt1 = cdt1
        dt2 = cdt2
        Dim RepName As String = String.Empty
        Dim Reportpath As String = String.Empty
        Reportpath = WArea & "\Report_Rpt"
        If Not System.IO.Directory.Exists(Reportpath) Then
            MsgBox("Report_Rpt Folder Not Found." & vbNewLine & "Create Folder And Paste All Report Rpt File")
            Exit Sub
        End If
        Call RG_SaleReportProdWise()
        cdt1 = dt1
        cdt2 = dt2
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, frm11newObj, Me), 0)
    End Sub
    ''' <summary>
    ''' Identical to the sale register handler: both call RG_SaleReportPartyWise.
    ''' </summary>
    Sub DetailsSaleToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DetailsSaleToolStripMenuItem.Click
        On Error Resume Next
        Dim dt1, dt2 As Object
        Dim frm11newObj As Object
        dt1 = cdt1
        dt2 = cdt2
        Dim RepName As String = String.Empty
        Dim Reportpath As String = String.Empty
        Reportpath = WArea & "\Report_Rpt"
        If Not System.IO.Directory.Exists(Reportpath) Then
            MsgBox("Report_Rpt Folder Not Found." & vbNewLine & "Create Folder And Paste All Report Rpt File")
            Exit Sub
        End If
        Call RG_SaleReportPartyWise()
        cdt1 = dt1
        cdt2 = dt2
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, frm11newObj, Me), 0)
    End Sub
    ''' <summary>
    ''' Party-wise sale summary, with the same folder check and period save and restore.
    ''' </summary>
    Sub SalesSummaryToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SalesSummaryToolStripMenuItem.Click
        On Error Resume Next
        Dim dt1, dt2 As Object
        Dim frm11newObj As Object
        dt1 = cdt1
        dt2 = cdt2
        Dim RepName As String = String.Empty
        Dim Reportpath As String = String.Empty
        Reportpath = WArea & "\Report_Rpt"
        If Not System.IO.Directory.Exists(Reportpath) Then
            MsgBox("Report_Rpt Folder Not Found." & vbNewLine & "Create Folder And Paste All Report Rpt File")
            Exit Sub
        End If
        Call ar_SaleReportPartyWiseSummary()
        cdt1 = dt1
        cdt2 = dt2
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, frm11newObj, Me), 0)
    End Sub
    ''' <summary>
    ''' Party-wise sale detail, with the same folder check and period save and restore.
    ''' </summary>
    Sub SalesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SalesToolStripMenuItem.Click
        On Error Resume Next
        Dim dt1, dt2 As Object
        Dim frm11newObj As Object
        dt1 = cdt1
        dt2 = cdt2
        Dim RepName As String = String.Empty
        Dim Reportpath As String = String.Empty
        Reportpath = WArea & "\Report_Rpt"
        If Not System.IO.Directory.Exists(Reportpath) Then
            MsgBox("Report_Rpt Folder Not Found." & vbNewLine & "Create Folder And Paste All Report Rpt File")
            Exit Sub
        End If
        Call ar_SaleReportPartyWiseDetail()
        cdt1 = dt1
        cdt2 = dt2
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, frm11newObj, Me), 0)
    End Sub
    ''' <summary>
    ''' Opens the master sale preview with both arguments 0, unlike the selection handler, which
    ''' passes a report flag from the grid.
    ''' </summary>
    Sub ProfitOnIncToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ProfitOnIncToolStripMenuItem.Click
        On Error Resume Next
        Dim dt1, dt2 As Object
        Dim frm11newObj As Object
        dt1 = cdt1
        dt2 = cdt2
        Dim RepName As String = String.Empty
        Dim Reportpath As String = String.Empty
        Reportpath = WArea & "\Report_Rpt"
        If Not System.IO.Directory.Exists(Reportpath) Then
            MsgBox("Report_Rpt Folder Not Found." & vbNewLine & "Create Folder And Paste All Report Rpt File")
            Exit Sub
        End If
        Call MR_MasterSalePreview(0, 0)
        cdt1 = dt1
        cdt2 = dt2
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, frm11newObj, Me), 0)
    End Sub
    ''' <summary>
    ''' Monthly sale graph. It neither saves nor restores cdt1/cdt2, so any period change the
    ''' routine makes stays in place.
    ''' </summary>
    Sub SalesAnalysisMonthlyToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles SalesAnalysisMonthlyToolStripMenuItem1.Click
        On Error Resume Next
        Dim frm11newObj As Object
        Dim RepName As String = String.Empty
        Dim Reportpath As String = String.Empty
        Reportpath = WArea & "\Report_Rpt"
        If Not System.IO.Directory.Exists(Reportpath) Then
            MsgBox("Report_Rpt Folder Not Found." & vbNewLine & "Create Folder And Paste All Report Rpt File")
            Exit Sub
        End If
        Call RG_MonthlySaleGraph()
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, frm11newObj, Me), 0)
    End Sub
    ''' <summary>
    ''' Group-wise price list. The period is saved and restored around it like the sale reports.
    ''' </summary>
    Sub PriceListToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles PriceListToolStripMenuItem1.Click
        On Error Resume Next
        Dim dt1, dt2 As Object
        Dim frm11newObj As Object
        dt1 = cdt1
        dt2 = cdt2
        Dim RepName As String = String.Empty
        Dim Reportpath As String = String.Empty
        Reportpath = WArea & "\Report_Rpt"
        If Not System.IO.Directory.Exists(Reportpath) Then
            MsgBox("Report_Rpt Folder Not Found." & vbNewLine & "Create Folder And Paste All Report Rpt File")
            Exit Sub
        End If
        Call RG_PriceListGroupWise()
        cdt1 = dt1
        cdt2 = dt2
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, frm11newObj, Me), 0)
    End Sub
    ''' <summary>
    ''' Ledger preview. As with the monthly graph, the period is not saved or restored.
    ''' </summary>
    Sub LedgerToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles LedgerToolStripMenuItem2.Click
        On Error Resume Next
        Dim frm11newObj As Object
        Dim RepName As String = String.Empty
        Dim Reportpath As String = String.Empty
        Reportpath = WArea & "\Report_Rpt"
        If Not System.IO.Directory.Exists(Reportpath) Then
            MsgBox("Report_Rpt Folder Not Found." & vbNewLine & "Create Folder And Paste All Report Rpt File")
            Exit Sub
        End If
        Call RG_LedgerPreview()
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, frm11newObj, Me), 0)
    End Sub
    ''' <summary>
    ''' Cash book print. The folder check applies, but the period is not saved or restored.
    ''' </summary>
    Sub CashBookToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles CashBookToolStripMenuItem2.Click
        On Error Resume Next
        Dim frm11newObj As Object
        Dim RepName As String = String.Empty
        Dim Reportpath As String = String.Empty
        Reportpath = WArea & "\Report_Rpt"
        If Not System.IO.Directory.Exists(Reportpath) Then
            MsgBox("Report_Rpt Folder Not Found." & vbNewLine & "Create Folder And Paste All Report Rpt File")
            Exit Sub
        End If
        Call RG_CashBookPrint()
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, frm11newObj, Me), 0)
    End Sub
End Class
