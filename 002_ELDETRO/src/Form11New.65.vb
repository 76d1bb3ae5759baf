' Date-range reports for this form: each menu handler runs one report generator and loads its
' output into the shared DispRecord grid. Every report handler reads the current range from
' cdt1/cdt2, clears the display and calls a generator method, passing this form, the connection
' string, the dates, DispStack, DispRecord and the operator. It then copies the returned 2-D array
' into DispRecord and makes the returned level the new DispStack. Next it reads the from/to dates
' back out of the new level's row, so cdt1/cdt2 follow the report, and finally calls
' JK_SettingDisplayBoard to draw it. A second group of members adjusts the toolbar layout and
' builds the favourite and frequent menus.
#Region "Imports Of Form"

#End Region
Partial Class Form11New
    Inherits System.Windows.Forms.Form
    Implements IAnalyticsReportHost

    ''' <summary>
    ''' Product report through ProdReportAll_Main. The GroupWise, CompanyWise and PotentialWise
    ''' handlers differ only in the trailing argument (3, 4 or 5).
    ''' </summary>
    Public Sub GroupWiseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupWiseToolStripMenuItem.Click
        ' Any runtime error moves on to the next statement, so a failed call leaves earlier values
        ' of DispRecord, DispStack, cdt1 and cdt2 in place.
        On Error Resume Next
        Dim FDate As Date
        Dim TDate As Date
        Dim TempVar As String = ""
        Dim Cnt As Object
        Dim Ct As Object
        Dim Ct1 As Object
        Dim RowCt As Integer
        ' The current range is passed in. The generator's output then decides the range that is
        ' written back at the end.
        FDate = cdt1
        TDate = cdt2
        ' The display is cleared and the two combos hidden before the generator fills DispRecord
        ' again.
        Form11Clear()
        Combo1.Visible = False
        Combo2.Visible = False
        Dim objReportSales As New PmsEssReport2Net.ReportEssReport2Net
        ' A new Form11New is built on every click, because IIf below evaluates both branches. It
        ' is only passed on when NewWinFlag > 0.
        Dim objform11 As New Form11New
        retval2 = objReportSales.ProdReportAll_Main(Me, ADOStrcnn, UseReportDateUniv, FDate, TDate, DispStack, DispRecord, LoginOperator, , , , 3)
        ' Key "2" holds the rows to display. Key "1" holds the stack level they belong to.
        Cnt = retval2.Item("2")
        ' Copying one cell at a time keeps DispRecord as its own array; the bounds come from the
        ' returned array, not from DispRecord.
        For Ct = LBound(Cnt) To UBound(Cnt)
            For Ct1 = LBound(Cnt, 2) To UBound(Cnt, 2)
                DispRecord(Ct, Ct1) = Cnt(Ct, Ct1)
            Next
        Next
        ' The same level is both the new stack top and the row whose column 0 carries the layout
        ' metadata.
        DispStack = retval2.Item("1")
        RowCt = retval2.Item("1")
        ' Column 0 of that row is a "|PMS|"-separated string, and element 1 is the column that
        ' holds the from-date.
        Dim BD = Split(DispRecord(RowCt, 0), "|PMS|")
        ' For example, if BD(1) is "5", FDate is read from column 5 and TDate from column 6. The
        ' string "5" + 1 is added numerically to give 6.
        FDate = DispRecord(RowCt, BD(1))
        TDate = DispRecord(RowCt, BD(1) + 1)
        ' The dates are stored back so the next report starts from the range this one actually
        ' used.
        cdt1 = FDate
        cdt2 = TDate
        ' Draws the board on the new window when NewWinFlag > 0, otherwise on this form.
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, objform11, Me), 0)
    End Sub
    ''' <summary>
    ''' Same flow as the GroupWise handler, with 4 as the trailing ProdReportAll_Main argument.
    ''' </summary>
    Public Sub CompanyWiseToolStripMenuItem_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CompanyWiseToolStripMenuItem.Click
        On Error Resume Next
        Dim FDate As Date
        Dim TDate As Date
        Dim TempVar As String = ""
        Dim Cnt As Object
        Dim Ct As Object
        Dim Ct1 As Object
        Dim RowCt As Integer
        FDate = cdt1
        TDate = cdt2
        Form11Clear()
        Combo1.Visible = False
        Combo2.Visible = False
        Dim objReportSales As New PmsEssReport2Net.ReportEssReport2Net
        Dim objform11 As New Form11New
        retval2 = objReportSales.ProdReportAll_Main(Me, ADOStrcnn, UseReportDateUniv, FDate, TDate, DispStack, DispRecord, LoginOperator, , , , 4)
        Cnt = retval2.Item("2")
        For Ct = LBound(Cnt) To UBound(Cnt)
            For Ct1 = LBound(Cnt, 2) To UBound(Cnt, 2)
                DispRecord(Ct, Ct1) = Cnt(Ct, Ct1)
            Next
        Next
        DispStack = retval2.Item("1")
        RowCt = retval2.Item("1")
        Dim BD = Split(DispRecord(RowCt, 0), "|PMS|")
        FDate = DispRecord(RowCt, BD(1))
        TDate = DispRecord(RowCt, BD(1) + 1)
        cdt1 = FDate
        cdt2 = TDate
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, objform11, Me), 0)
    End Sub
    ''' <summary>
    ''' Same flow as the GroupWise handler, with 5 as the trailing ProdReportAll_Main argument.
    ''' </summary>
    Public Sub PotentialWiseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PotentialWiseToolStripMenuItem.Click
        On Error Resume Next
        Dim FDate As Date
        Dim TDate As Date
        Dim TempVar As String = ""
        Dim Cnt As Object
        Dim Ct As Object
        Dim Ct1 As Object
        Dim RowCt As Integer
        FDate = cdt1
        TDate = cdt2
        Form11Clear()
        Combo1.Visible = False
        Combo2.Visible = False
        Dim objReportSales As New PmsEssReport2Net.ReportEssReport2Net
        Dim objform11 As New Form11New
        retval2 = objReportSales.ProdReportAll_Main(Me, ADOStrcnn, UseReportDateUniv, FDate, TDate, DispStack, DispRecord, LoginOperator, , , , 5)
        Cnt = retval2.Item("2")
        For Ct = LBound(Cnt) To UBound(Cnt)
            For Ct1 = LBound(Cnt, 2) To UBound(Cnt, 2)
                DispRecord(Ct, Ct1) = Cnt(Ct, Ct1)
            Next
        Next
        DispStack = retval2.Item("1")
        RowCt = retval2.Item("1")
        Dim BD = Split(DispRecord(RowCt, 0), "|PMS|")
        FDate = DispRecord(RowCt, BD(1))
        TDate = DispRecord(RowCt, BD(1) + 1)
        cdt1 = FDate
        cdt2 = TDate
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, objform11, Me), 0)
    End Sub
    ''' <summary>
    ''' Same flow, but it calls ProductListing_Main with trailing argument 2.
    ''' </summary>
    Public Sub CompanyToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CompanyToolStripMenuItem1.Click
        On Error Resume Next
        Dim FDate As Date
        Dim TDate As Date
        Dim TempVar As String = ""
        Dim Cnt As Object
        Dim Ct As Object
        Dim Ct1 As Object
        Dim RowCt As Integer
        FDate = cdt1
        TDate = cdt2
        Form11Clear()
        Combo1.Visible = False
        Combo2.Visible = False
        Dim objReportSales As New PmsEssReport2Net.ReportEssReport2Net
        Dim objform11 As New Form11New
        retval2 = objReportSales.ProductListing_Main(Me, ADOStrcnn, UseReportDateUniv, FDate, TDate, DispStack, DispRecord, LoginOperator, , , , 2)
        Cnt = retval2.Item("2")
        For Ct = LBound(Cnt) To UBound(Cnt)
            For Ct1 = LBound(Cnt, 2) To UBound(Cnt, 2)
                DispRecord(Ct, Ct1) = Cnt(Ct, Ct1)
            Next
        Next
        DispStack = retval2.Item("1")
        RowCt = retval2.Item("1")
        Dim BD = Split(DispRecord(RowCt, 0), "|PMS|")
        FDate = DispRecord(RowCt, BD(1))
        TDate = DispRecord(RowCt, BD(1) + 1)
        cdt1 = FDate
        cdt2 = TDate
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, objform11, Me), 0)
    End Sub


    ''' <summary>
    ''' Same flow as the CompanyToolStripMenuItem1 handler, with 3 as the trailing
    ''' ProductListing_Main argument.
    ''' </summary>
    Public Sub CompositionToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CompositionToolStripMenuItem.Click
        On Error Resume Next
        Dim FDate As Date
        Dim TDate As Date
        Dim TempVar As String = ""
        Dim Cnt As Object
        Dim Ct As Object
        Dim Ct1 As Object
        Dim RowCt As Integer
        FDate = cdt1
        TDate = cdt2
        Form11Clear()
        Combo1.Visible = False
        Combo2.Visible = False
        Dim objReportSales As New PmsEssReport2Net.ReportEssReport2Net
        Dim objform11 As New Form11New
        retval2 = objReportSales.ProductListing_Main(Me, ADOStrcnn, UseReportDateUniv, FDate, TDate, DispStack, DispRecord, LoginOperator, , , , 3)
        Cnt = retval2.Item("2")
        For Ct = LBound(Cnt) To UBound(Cnt)
            For Ct1 = LBound(Cnt, 2) To UBound(Cnt, 2)
                DispRecord(Ct, Ct1) = Cnt(Ct, Ct1)
            Next
        Next
        DispStack = retval2.Item("1")
        RowCt = retval2.Item("1")
        Dim BD = Split(DispRecord(RowCt, 0), "|PMS|")
        FDate = DispRecord(RowCt, BD(1))
        TDate = DispRecord(RowCt, BD(1) + 1)
        cdt1 = FDate
        cdt2 = TDate
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, objform11, Me), 0)
    End Sub
    ''' <summary>
    ''' Hides the right-hand toolbar panel and gives its width to the grid and the title label.
    ''' </summary>
    Private Sub ToolStripBtnClose_Click(sender As Object, e As EventArgs) Handles ToolStripBtnClose.Click
        On Error Resume Next
        ToolStripContainer1.RightToolStripPanel.Visible = False
        ' The grid grows by ToolBar.Width on every click, whether or not the panel was already
        ' hidden.
        MSHFlexGrid1.Width = MSHFlexGrid1.Width + ToolBar.Width
        ' The label is kept exactly as wide as the grid.
        Label3.Width = MSHFlexGrid1.Width
    End Sub
    ''' <summary>
    ''' Builds the favourite menu, then the frequent menu, both attached to this form.
    ''' </summary>
    Private Sub LoadMenujk()
        On Error Resume Next
        MakeFavoriteMenujk(mnuFavorite, mnuFav1, Me)
        MakeFrequentMenujk(mnuFrequent, mnuFre1, Me)
    End Sub
    ''' <summary>
    ''' HSN summary through RG_CommodityWiseSale_Main. It uses Extra1Clear and the ReportEssNet
    ''' generator instead of Form11Clear and the product generator.
    ''' </summary>
    Public Sub HSNSummaryToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles HSNSummaryToolStripMenuItem.Click
        On Error Resume Next
        Dim Cnt As Object
        Dim Ct As Object
        Dim ct1 As Object
        Dim RowCt As Integer
        '--
        Dim FDate As Date
        Dim TDate As Date
        '--
        Dim TempVar As String = String.Empty
        Dim Title1 As String = String.Empty
        Dim RtnArr() As String
        Dim Ctr As Integer
        '--
        Dim Obj As Object
        Call Extra1Clear()
        Dim objReportSale As New PmsEssReportNet.ReportEssNet
        FDate = cdt1
        TDate = cdt2
        retval2 = objReportSale.RG_CommodityWiseSale_Main(Me, ADOStrcnn, UseReportDateUniv, FDate, TDate, DispStack, DispRecord, LoginOperator)
        Cnt = retval2.Item("2")
        For Ct = LBound(Cnt) To UBound(Cnt)
            For ct1 = LBound(Cnt, 2) To UBound(Cnt, 2)
                DispRecord(Ct, ct1) = Cnt(Ct, ct1)
            Next
        Next

        DispStack = retval2.Item("1")
        RowCt = retval2.Item("1")
        ' Here the metadata string has a third element, which gives the row that holds the dates.
        RtnArr = Split(DispRecord(RowCt, 0), "|PMS|")
        ' For example, with RtnArr = {…, "4", "7"}, the dates come from row 7, columns 4 and 5,
        ' not from the stack row.
        RowCt = Val(RtnArr(2))
        FDate = DispRecord(RowCt, RtnArr(1))
        TDate = DispRecord(RowCt, RtnArr(1) + 1)
        cdt1 = FDate
        cdt2 = TDate
        ' Closes SK_FrmCusparty once the report data has been loaded.
        My.Forms.SK_FrmCusparty.Close()
        ' Obj is passed when NewWinFlag > 0, and Me otherwise.
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, Obj, Me), 0)
    End Sub
    ''' <summary>
    ''' Same flow as the HSN summary handler, but it calls RG_HSNBillCopyDateWise_Main.
    ''' </summary>
    Public Sub HSNBillCopyDateWiseToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles HSNBillCopyDateWiseToolStripMenuItem.Click
        On Error Resume Next
        Dim Cnt As Object
        Dim Ct As Object
        Dim ct1 As Object
        Dim RowCt As Integer
        '--
        Dim FDate As Date
        Dim TDate As Date
        '--
        Dim TempVar As String = String.Empty
        Dim Title1 As String = String.Empty
        Dim RtnArr() As String
        Dim Ctr As Integer
        '--
        Dim Obj As Object
        Call Extra1Clear()
        Dim objReportSale As New PmsEssReportNet.ReportEssNet
        FDate = cdt1
        TDate = cdt2
        retval2 = objReportSale.RG_HSNBillCopyDateWise_Main(Me, ADOStrcnn, UseReportDateUniv, FDate, TDate, DispStack, DispRecord, LoginOperator)
        Cnt = retval2.Item("2")
        For Ct = LBound(Cnt) To UBound(Cnt)
            For ct1 = LBound(Cnt, 2) To UBound(Cnt, 2)
                DispRecord(Ct, ct1) = Cnt(Ct, ct1)
            Next
        Next
        DispStack = retval2.Item("1")
        RowCt = retval2.Item("1")
        RtnArr = Split(DispRecord(RowCt, 0), "|PMS|")
        ' As in the summary handler, element 2 replaces the stack level as the row to read the
        ' dates from.
        RowCt = Val(RtnArr(2))
        FDate = DispRecord(RowCt, RtnArr(1))
        TDate = DispRecord(RowCt, RtnArr(1) + 1)
        cdt1 = FDate
        cdt2 = TDate
        My.Forms.SK_FrmCusparty.Close()
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, Obj, Me), 0)
    End Sub
End Class
