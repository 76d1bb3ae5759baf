' Adds report actions to a Windows Forms window. Each menu handler runs a method on an external
' report component, passing the form, the shared connection, the date range and the display stack.
' It then copies the returned grid into the shared Pms.DispRecord array, moves Pms.DispStack to
' the returned row, and reads the new date range from that stack before refreshing the display
' board. The PmsEnsure helpers each add a "(Fast)" menu item once, placed right after its original
' item, and wire it to a fast click handler. The two sale-summary handlers send the plain and fast
' menu paths to one shared routine with a flag.
Imports System.Data.OleDb
Imports System.Windows.Forms.DataVisualization.Charting
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports Microsoft.Office.Interop

Partial Friend Class Form11New

    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the salesman group-wise report, either into a new Form11New or into this form,
    ''' depending on NewWinFlag. It then syncs the shared display stack and date range from the
    ''' result.
    ''' </summary>
    Public Sub SalesManGroupWiseToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles SalesManGroupWiseToolStripMenuItem.Click
        ' With Resume Next, any failing statement is skipped silently. A failed report call leaves
        ' Pms.retval2 holding the previous report's result, and the steps below then use that
        ' older result.
        On Error Resume Next
        Dim mcolval As Object
        Dim bytEss As PmsEssReport2Net.ReportEssReport2Net
        bytEss = New PmsEssReport2Net.ReportEssReport2Net
        Dim StrSearch As String
        Dim I As Object
        Dim J As Object
        Dim cdt1 As DateTime
        Dim cdt2 As DateTime
        Dim ReportFlag As Integer
        cdt1 = Pms.cdt1 'Date 
        cdt2 = Pms.cdt2 'Date 
        ReportFlag = 1
        Dim TempForm As Form11New
        Dim TempForm2 As Form11New
        TempForm = New Form11New
        TempForm2 = New Form11New
        Dim PrevDispRecord(,) As String
        Dim BytPrevDispstack As Integer
        ' When NewWinFlag is positive, output goes to a freshly created form and this form is left
        ' untouched. Otherwise this form is cleared and reused.
        If NewWinFlag > 0 Then
            PrevDispRecord = Pms.DispRecord
            BytPrevDispstack = Pms.DispStack
            ' Both variables now refer to the second instance, so the focus call and the
            ' display-board call below act on the same form.
            TempForm = TempForm2
            ' Late-bound call by method name. If the report component renames the method, the call
            ' fails only at run time, and that failure is swallowed by Resume Next.
            Pms.retval2 = CallByName(bytEss, "SK_DailySaleTransferReport_Fast_main", CallType.Method, TempForm, Pms.ADOStrcnn, Pms.UseReportDateUniv, cdt1, cdt2, Pms.DispStack, Pms.DispRecord, Pms.LoginOperator)
            mcolval = Pms.retval2.Item("2")
            ' Copies item "2" cell by cell into the existing Pms.DispRecord without resizing it.
            ' Cells outside the returned bounds keep their old values. A returned array larger
            ' than DispRecord raises index errors, which are skipped one cell at a time.
            For I = LBound(mcolval, 1) To UBound(mcolval, 1)
                For J = LBound(mcolval, 2) To UBound(mcolval, 2)
                    Pms.DispRecord(I, J) = mcolval(I, J)
                Next J
            Next I
            Call TempForm2.MSHFlexGrid1.Focus()
        Else
            PrevDispRecord = Pms.DispRecord
            BytPrevDispstack = Pms.DispStack
            ' Resets this form before the report writes into it. The two combos are hidden because
            ' this report does not use them.
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            Pms.retval2 = CallByName(bytEss, "SK_DailySaleTransferReport_Fast_main", CallType.Method, Me, Pms.ADOStrcnn, Pms.UseReportDateUniv, cdt1, cdt2, Pms.DispStack, Pms.DispRecord, Pms.LoginOperator)
            mcolval = Pms.retval2.Item("2")
            For I = LBound(mcolval, 1) To UBound(mcolval, 1)
                For J = LBound(mcolval, 2) To UBound(mcolval, 2)
                    Pms.DispRecord(I, J) = mcolval(I, J)
                Next J
            Next I
            Call Me.MSHFlexGrid1.Focus()
        End If
        ' Item "1" is the row index of the new top of the display stack.
        Pms.DispStack = Pms.retval2.Item("1")
        Dim intSplitRecord() As String
        Dim k As Integer
        k = Pms.retval2.Item("1")
        ' The stack row's first cell is a "|PMS|"-separated string. Part 1 is the column holding
        ' the start date, and part 2 is the row to read the dates from.
        intSplitRecord = Split(Pms.DispRecord(k, 0), "|PMS|")
        k = Val(intSplitRecord(2))
        ' Example: with item "1" = 4 and DispRecord(4,0) = "x|PMS|2|PMS|7", k becomes 7. Then cdt1
        ' = DispRecord(7,2) and cdt2 = DispRecord(7,3). The string "2" plus 1 converts to the
        ' number 3.
        cdt1 = Pms.DispRecord(k, intSplitRecord(1))
        cdt2 = Pms.DispRecord(k, intSplitRecord(1) + 1)
        Pms.cdt1 = cdt1
        Pms.cdt2 = cdt2
        ' IIf evaluates both arguments and returns Object. The chosen form receives the board
        ' settings with mode 0.
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, TempForm, Me), 0)
        Exit Sub
    End Sub

    ''' <summary>
    ''' Same flow as the group-wise handler, but it calls the salesman product-ledger report.
    ''' </summary>
    Public Sub RoadChallanToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles RoadChallanToolStripMenuItem.Click
        On Error Resume Next
        Dim mcolval As Object
        Dim bytEss As PmsEssReport2Net.ReportEssReport2Net
        bytEss = New PmsEssReport2Net.ReportEssReport2Net
        Dim StrSearch As String
        Dim I As Object
        Dim J As Object
        Dim cdt1 As DateTime
        Dim cdt2 As DateTime
        Dim ReportFlag As Integer
        cdt1 = Pms.cdt1 'Date 
        cdt2 = Pms.cdt2 'Date 
        ReportFlag = 1
        Dim TempForm As Form11New
        Dim TempForm2 As Form11New
        TempForm = New Form11New
        TempForm2 = New Form11New
        Dim PrevDispRecord(,) As String
        Dim BytPrevDispstack As Integer
        If NewWinFlag > 0 Then
            PrevDispRecord = Pms.DispRecord
            BytPrevDispstack = Pms.DispStack
            TempForm = TempForm2
            ' Early-bound call, so a signature change in the component shows up at compile time,
            ' unlike the CallByName path above.
            Pms.retval2 = bytEss.ProductLedgerBySalesMan_Time_Main_Fast(TempForm, Pms.ADOStrcnn, Pms.UseReportDateUniv, cdt1, cdt2, Pms.DispStack, Pms.DispRecord, Pms.LoginOperator)
            mcolval = Pms.retval2.Item("2")
            For I = LBound(mcolval, 1) To UBound(mcolval, 1)
                For J = LBound(mcolval, 2) To UBound(mcolval, 2)
                    Pms.DispRecord(I, J) = mcolval(I, J)
                Next J
            Next I
            Call TempForm2.MSHFlexGrid1.Focus()
        Else
            PrevDispRecord = Pms.DispRecord
            BytPrevDispstack = Pms.DispStack
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            Pms.retval2 = bytEss.ProductLedgerBySalesMan_Time_Main_Fast(Me, Pms.ADOStrcnn, Pms.UseReportDateUniv, cdt1, cdt2, Pms.DispStack, Pms.DispRecord, Pms.LoginOperator)
            mcolval = Pms.retval2.Item("2")
            For I = LBound(mcolval, 1) To UBound(mcolval, 1)
                For J = LBound(mcolval, 2) To UBound(mcolval, 2)
                    Pms.DispRecord(I, J) = mcolval(I, J)
                Next J
            Next I
            Call Me.MSHFlexGrid1.Focus()
        End If
        Pms.DispStack = Pms.retval2.Item("1")
        Dim intSplitRecord() As String
        Dim k As Integer
        k = Pms.retval2.Item("1")
        ' Same two-step lookup as in the group-wise handler: the stack row points to the row and
        ' column that hold the date pair.
        intSplitRecord = Split(Pms.DispRecord(k, 0), "|PMS|")
        k = Val(intSplitRecord(2))
        cdt1 = Pms.DispRecord(k, intSplitRecord(1))
        cdt2 = Pms.DispRecord(k, intSplitRecord(1) + 1)
        Pms.cdt1 = cdt1
        Pms.cdt2 = cdt2
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, TempForm, Me), 0)
        Exit Sub
    End Sub

    ''' <summary>
    ''' Runs the van-loading report, always into this form. It can then hand parameters to a Crystal
    ''' report when the component returns them.
    ''' </summary>
    Public Sub VanLoadingToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles VanLoadingToolStripMenuItem.Click
        On Error Resume Next
        Dim colval As Object
        Dim Cdt1 As DateTime
        Dim Cdt2 As DateTime
        Dim I As Object
        Dim J As Object
        Dim L As Object
        Dim TempForm As Object
        Dim bytEss As PmsEssacNet.PmsEssac4
        Dim StrSearch As String
        Cdt1 = Pms.cdt1
        Cdt2 = Pms.cdt2
        ' This handler uses Form11Clear, not Extra1Clear, and has no new-window branch.
        Form11Clear()
        Combo1.Visible = False
        Combo2.Visible = False
        bytEss = New PmsEssacNet.PmsEssac4
        Pms.retval2 = bytEss.Sk_VanLoadingReport_250310(Me, Pms.ADOStrcnn, Pms.UseReportDateUniv, Cdt1, Cdt2, Pms.DispStack, Pms.DispRecord, Pms.LoginOperator)
        colval = Pms.retval2.Item("2")
        For I = LBound(colval, 1) To UBound(colval, 1)
            For J = LBound(colval, 2) To UBound(colval, 2)
                Pms.DispRecord(I, J) = colval(I, J)
            Next J
        Next I
        ' Item "3" is an "@"-joined parameter string. An empty value means no Crystal output is
        ' requested.
        L = Pms.retval2.Item("3")
        If L <> "" Then
            Dim strArr() As String = Split(L, "@")
            ' Needs at least four "@" parts. With fewer, the out-of-range index fails the whole
            ' statement, so Resume Next skips the Crystal call.
            Call Module3.Sk_VanLoadingReportOnCrystal_250310(strArr(0), strArr(1), strArr(2), strArr(3), Pms.G_Con)
        End If
        Pms.DispStack = Pms.retval2.Item("1")
        Dim k As Object
        k = Pms.retval2.Item("1")
        Dim intSplitRecord As Object
        ' Unlike the other two handlers, the dates are read from the stack row itself, using part
        ' 1 as the column. No Val of part 2 redirects to another row here.
        intSplitRecord = Split(Pms.DispRecord(k, 0), "|PMS|")
        Cdt1 = Pms.DispRecord(k, intSplitRecord(1))
        Cdt2 = Pms.DispRecord(k, intSplitRecord(1) + 1)
        Pms.cdt1 = Cdt1
        Pms.cdt2 = Cdt2
        ' TempForm is never assigned in this handler.
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, TempForm, Me), 0)
        Exit Sub
    End Sub

    ''' <summary>
    ''' Adds a "Sale Summary (Fast)"-style item beside SaleSummaryToolStripMenuItem. It returns
    ''' early if that item is missing, has no owner, or has an owner that is not a
    ''' ToolStripMenuItem.
    ''' </summary>
    Private Sub PmsEnsureSalesmanSummaryFastMenu()
        On Error Resume Next
        If SaleSummaryToolStripMenuItem Is Nothing Then Exit Sub
        If SaleSummaryToolStripMenuItem.OwnerItem Is Nothing Then Exit Sub
        Dim ownerMenu As System.Windows.Forms.ToolStripMenuItem
        ownerMenu = TryCast(SaleSummaryToolStripMenuItem.OwnerItem, System.Windows.Forms.ToolStripMenuItem)
        If ownerMenu Is Nothing Then Exit Sub
        Dim dropItems As System.Windows.Forms.ToolStripItemCollection
        dropItems = ownerMenu.DropDownItems
        Dim dropItem As System.Windows.Forms.ToolStripItem
        ' Matching by Name makes the method safe to call repeatedly: a second call finds the item
        ' and returns, so no duplicate is added and no second handler is attached.
        For Each dropItem In dropItems
            If dropItem.Name = "SaleSummaryFastToolStripMenuItem" Then Exit Sub
        Next
        Dim fastItem As System.Windows.Forms.ToolStripMenuItem
        fastItem = New System.Windows.Forms.ToolStripMenuItem
        fastItem.Name = "SaleSummaryFastToolStripMenuItem"
        ' The label is derived, so if the original text is "Sale Summary", the new item reads
        ' "Sale Summary (Fast)".
        fastItem.Text = SaleSummaryToolStripMenuItem.Text & " (Fast)"
        ' The fast item has no Handles clause. Its click works only through this AddHandler.
        AddHandler fastItem.Click, AddressOf SaleSummaryFastToolStripMenuItem_Click
        Dim index As Integer
        ' If the original sits at index 3, the fast item goes to index 4 and later items shift
        ' down by one. An index of -1 falls back to appending at the end.
        index = ownerMenu.DropDownItems.IndexOf(SaleSummaryToolStripMenuItem)
        If index >= 0 Then
            ownerMenu.DropDownItems.Insert(index + 1, fastItem)
        Else
            ownerMenu.DropDownItems.Add(fastItem)
        End If
        Exit Sub
    End Sub

    ''' <summary>
    ''' Same idempotent pattern for the all-reconciliation breakage/expiry item, wired to its own
    ''' fast click handler.
    ''' </summary>
    Private Sub PmsEnsureBreakageExpiryReconAllFastMenu()
        On Error Resume Next
        If mnurptsalebreakexpiryreconall Is Nothing Then Exit Sub
        If mnurptsalebreakexpiryreconall.OwnerItem Is Nothing Then Exit Sub
        Dim ownerMenu As System.Windows.Forms.ToolStripMenuItem
        ownerMenu = TryCast(mnurptsalebreakexpiryreconall.OwnerItem, System.Windows.Forms.ToolStripMenuItem)
        If ownerMenu Is Nothing Then Exit Sub
        Dim dropItems As System.Windows.Forms.ToolStripItemCollection
        dropItems = ownerMenu.DropDownItems
        Dim dropItem As System.Windows.Forms.ToolStripItem
        For Each dropItem In dropItems
            If dropItem.Name = "mnurptsalebreakexpiryreconallFastToolStripMenuItem" Then Exit Sub
        Next
        Dim fastItem As System.Windows.Forms.ToolStripMenuItem
        fastItem = New System.Windows.Forms.ToolStripMenuItem
        fastItem.Name = "mnurptsalebreakexpiryreconallFastToolStripMenuItem"
        fastItem.Text = mnurptsalebreakexpiryreconall.Text & " (Fast)"
        AddHandler fastItem.Click, AddressOf mnurptsalebreakexpiryreconallFast_Click
        Dim index As Integer
        index = ownerMenu.DropDownItems.IndexOf(mnurptsalebreakexpiryreconall)
        If index >= 0 Then
            ownerMenu.DropDownItems.Insert(index + 1, fastItem)
        Else
            ownerMenu.DropDownItems.Add(fastItem)
        End If
        Exit Sub
    End Sub

    ''' <summary>
    ''' Same pattern for the company-wise breakage/expiry reconciliation item. The name checked and
    ''' the name set must match, or each call would add another copy.
    ''' </summary>
    Private Sub PmsEnsureBreakageExpiryCompanyFastMenu()
        On Error Resume Next
        If mnurptsalebreakexpiryreconcompany Is Nothing Then Exit Sub
        If mnurptsalebreakexpiryreconcompany.OwnerItem Is Nothing Then Exit Sub
        Dim ownerMenu As System.Windows.Forms.ToolStripMenuItem
        ownerMenu = TryCast(mnurptsalebreakexpiryreconcompany.OwnerItem, System.Windows.Forms.ToolStripMenuItem)
        If ownerMenu Is Nothing Then Exit Sub
        Dim dropItems As System.Windows.Forms.ToolStripItemCollection
        dropItems = ownerMenu.DropDownItems
        Dim dropItem As System.Windows.Forms.ToolStripItem
        For Each dropItem In dropItems
            If dropItem.Name = "mnurptsalebreakexpiryreconcompanyFastToolStripMenuItem" Then Exit Sub
        Next
        Dim fastItem As System.Windows.Forms.ToolStripMenuItem
        fastItem = New System.Windows.Forms.ToolStripMenuItem
        fastItem.Name = "mnurptsalebreakexpiryreconcompanyFastToolStripMenuItem"
        fastItem.Text = mnurptsalebreakexpiryreconcompany.Text & " (Fast)"
        AddHandler fastItem.Click, AddressOf mnurptsalebreakexpiryreconcompanyFast_Click
        Dim index As Integer
        index = ownerMenu.DropDownItems.IndexOf(mnurptsalebreakexpiryreconcompany)
        If index >= 0 Then
            ownerMenu.DropDownItems.Insert(index + 1, fastItem)
        Else
            ownerMenu.DropDownItems.Add(fastItem)
        End If
        Exit Sub
    End Sub

    ''' <summary>
    ''' Same pattern for the mnurptsalebreakexpreconrpl item.
    ''' </summary>
    Private Sub PmsEnsureBreakageExpiryRplFastMenu()
        On Error Resume Next
        If mnurptsalebreakexpreconrpl Is Nothing Then Exit Sub
        If mnurptsalebreakexpreconrpl.OwnerItem Is Nothing Then Exit Sub
        Dim ownerMenu As System.Windows.Forms.ToolStripMenuItem
        ownerMenu = TryCast(mnurptsalebreakexpreconrpl.OwnerItem, System.Windows.Forms.ToolStripMenuItem)
        If ownerMenu Is Nothing Then Exit Sub
        Dim dropItems As System.Windows.Forms.ToolStripItemCollection
        dropItems = ownerMenu.DropDownItems
        Dim dropItem As System.Windows.Forms.ToolStripItem
        For Each dropItem In dropItems
            If dropItem.Name = "mnurptsalebreakexpreconrplFastToolStripMenuItem" Then Exit Sub
        Next
        Dim fastItem As System.Windows.Forms.ToolStripMenuItem
        fastItem = New System.Windows.Forms.ToolStripMenuItem
        fastItem.Name = "mnurptsalebreakexpreconrplFastToolStripMenuItem"
        fastItem.Text = mnurptsalebreakexpreconrpl.Text & " (Fast)"
        AddHandler fastItem.Click, AddressOf mnurptsalebreakexpreconrplFast_Click
        Dim index As Integer
        index = ownerMenu.DropDownItems.IndexOf(mnurptsalebreakexpreconrpl)
        If index >= 0 Then
            ownerMenu.DropDownItems.Insert(index + 1, fastItem)
        Else
            ownerMenu.DropDownItems.Add(fastItem)
        End If
        Exit Sub
    End Sub

    ''' <summary>
    ''' Same pattern for the mnurptsalebreakexpiryprodcomp item.
    ''' </summary>
    Private Sub PmsEnsureBreakageExpiryProdCompFastMenu()
        On Error Resume Next
        If mnurptsalebreakexpiryprodcomp Is Nothing Then Exit Sub
        If mnurptsalebreakexpiryprodcomp.OwnerItem Is Nothing Then Exit Sub
        Dim ownerMenu As System.Windows.Forms.ToolStripMenuItem
        ownerMenu = TryCast(mnurptsalebreakexpiryprodcomp.OwnerItem, System.Windows.Forms.ToolStripMenuItem)
        If ownerMenu Is Nothing Then Exit Sub
        Dim dropItems As System.Windows.Forms.ToolStripItemCollection
        dropItems = ownerMenu.DropDownItems
        Dim dropItem As System.Windows.Forms.ToolStripItem
        For Each dropItem In dropItems
            If dropItem.Name = "mnurptsalebreakexpiryprodcompFastToolStripMenuItem" Then Exit Sub
        Next
        Dim fastItem As System.Windows.Forms.ToolStripMenuItem
        fastItem = New System.Windows.Forms.ToolStripMenuItem
        fastItem.Name = "mnurptsalebreakexpiryprodcompFastToolStripMenuItem"
        fastItem.Text = mnurptsalebreakexpiryprodcomp.Text & " (Fast)"
        AddHandler fastItem.Click, AddressOf mnurptsalebreakexpiryprodcompFast_Click
        Dim index As Integer
        index = ownerMenu.DropDownItems.IndexOf(mnurptsalebreakexpiryprodcomp)
        If index >= 0 Then
            ownerMenu.DropDownItems.Insert(index + 1, fastItem)
        Else
            ownerMenu.DropDownItems.Add(fastItem)
        End If
        Exit Sub
    End Sub

    ''' <summary>
    ''' The standard menu path passes False to the shared summary routine.
    ''' </summary>
    Public Sub SaleSummaryToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles SaleSummaryToolStripMenuItem.Click
        PmsRunSalesmanSummaryReport(False)
    End Sub

    ''' <summary>
    ''' Reached only through the handler attached in PmsEnsureSalesmanSummaryFastMenu. It passes
    ''' True to choose the fast path.
    ''' </summary>
    Private Sub SaleSummaryFastToolStripMenuItem_Click(sender As Object, e As System.EventArgs)
        PmsRunSalesmanSummaryReport(True)
    End Sub
End Class
