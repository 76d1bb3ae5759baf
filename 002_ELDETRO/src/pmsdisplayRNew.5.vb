' Hosts a report display form whose grid `dg` shows report output and offers tools to work on it.
' Toolbar and menu items are told apart by their Tag in one dispatcher, which sorts, freezes or
' exports the grid and saves or restores column layouts. Saved layouts are keyed by the text of
' the grid's third-level parent container. The report menu items each hand this form, the
' connection string and the global period dates `cdt1` and `cdt2` to a
' `PmsEssReportRNet.ReportEssNet` routine, then call `JK_SettingDisplayBoard` for the form. Most
' handlers use `On Error Resume Next`, so a failing statement is skipped and the handler carries
' on.
Imports ADODB
Imports System.IO
Imports AxMSHierarchicalFlexGridLib
Imports System.Drawing.Printing
Imports System.Drawing
Imports System.Data.SqlClient
Imports System.IO.Path
Imports System.Runtime.InteropServices
Partial Friend Class pmsdisplayRNew
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Context menu that opens when the right mouse button is pressed on `ToolStripContainer1`.
    ''' </summary>
    Public WithEvents PopupMenuForm11 As System.Windows.Forms.ContextMenuStrip

#Region "Event Handling"
    ''' <summary>
    ''' Single click handler for the whole grid toolbar menu. It picks its action from the clicked
    ''' item's Tag, not its text. Tags with an empty Case, such as `irow`, `fsumr` and `find`, do
    ''' nothing here.
    ''' </summary>
    Private Sub Toolbar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AscendingToolStripMenuItem.Click, DescendingToolStripMenuItem.Click, ToExcelToolStripMenuItem.Click, ToWordToolStripMenuItem.Click, ToHTMLToolStripMenuItem.Click, ToPDFToolStripMenuItem.Click, FindToolStripMenuItem.Click, ReplaceToolStripMenuItem.Click, SaveDefaultColPosToolStripMenuItem.Click, GetDefaultColPosToolStripMenuItem.Click, EditableToolStripMenuItem.Click, SplitToolStripMenuItem.Click, FreezeToolStripMenuItem.Click, InsertRowToolStripMenuItem.Click, InsertColToolStripMenuItem.Click, RemoveRowToolStripMenuItem.Click, RemoveColToolStripMenuItem.Click, SubTotalToolStripMenuItem.Click, ClearSubTotalToolStripMenuItem.Click, SUMRowToolStripMenuItem.Click, SUMColumnToolStripMenuItem.Click, MaxRowToolStripMenuItem.Click, MaxColumnToolStripMenuItem.Click, MinRowToolStripMenuItem.Click, MinColumnToolStripMenuItem.Click

        ' `DirectCast` is to `ToolStripMenuItem`, so only menu items can raise this handler
        ' without an error, and `On Error Resume Next` is not yet active at this point.
        Dim MM As ToolStripItem = DirectCast(sender, ToolStripMenuItem)
        Dim Ret As Object
        Dim MZan As DataGridView
        Dim MGzan As Object
        Dim SubTotalChecked As Object

        ' From here on, any failing statement, such as a null `CurrentCell` when sorting an empty
        ' grid, is skipped silently.
        On Error Resume Next
        Select Case MM.Tag
            Case "sdefcp"
                ' The layout key is the text of the container three levels above the grid. The
                ' load branch below uses the same key, so saving and loading line up for the same
                ' container.
                Ret = CStr(dg.Parent.Parent.Parent.Text)
                ' The grid goes through a local `DataGridView` variable and is assigned back to
                ' `dg` after the call.
                MZan = dg
                ELDETRO.JK_ModExcelForGridView.Sk_SaveReportDefColPosOnDgv(Ret, MZan, G_Con, "", False)
                dg = MZan
                ' `IIf` evaluates both arms. When `NewWinFlag` is positive the unassigned `MGzan`,
                ' which is Nothing, is passed instead of this form.
                Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, MGzan, Me), 0)
            Case "gdefcp"
                Ret = CStr(dg.Parent.Parent.Parent.Text)
                MZan = dg
                ELDETRO.JK_ModExcelForGridView.Sk_GetReportDefColPosOnDgv(Ret, MZan, G_Con)
                dg = MZan
            Case "EditGrid"
                If MM.Tag <> "" Then
                    MM.Text = "Noneditable"
                    MM.Tag = 1
                    ' Passing True to `BeginEdit` puts the current cell into edit mode with its
                    ' whole content selected.
                    dg.BeginEdit(True)
                Else
                    MM.Tag = ""
                    MM.Text = "Editable"
                    dg.EndEdit()
                End If
            Case "SplitGrid"
                If MM.Tag <> "" Then
                    MM.Tag = 1
                    MM.Text = "Unsplit"
                Else
                    MM.Tag = ""
                    MM.Text = "Split"
                End If
            Case "FreezeGrid"
                If MM.Text = "Unfreeze" Then
                    MM.Text = "Freeze"
                    Dim Ii As Integer
                    Ii = dg.CurrentCell.ColumnIndex
                    dg.Columns.Item(dg.ColumnCount - 1).Frozen = False
                Else
                    MM.Text = "Unfreeze"
                    Dim Ii As Integer
                    Ii = dg.CurrentCell.ColumnIndex
                    ' In a `DataGridView`, freezing a column also freezes every column shown to
                    ' its left. Freezing the third column therefore pins the first three while the
                    ' rest scroll.
                    dg.Columns.Item(Ii).Frozen = True
                End If
            Case "sortasc"
                ' Sorts by the column of the current cell. For column 0 the order comes from
                ' `Dgview_SortCompare` rather than the default comparer.
                dg.Sort(dg.Columns(dg.CurrentCell.ColumnIndex), System.ComponentModel.ListSortDirection.Ascending)
            Case "sortdesc"
                dg.Sort(dg.Columns(dg.CurrentCell.ColumnIndex), System.ComponentModel.ListSortDirection.Descending)
            Case "irow"
            Case "icol"
            Case "rrow"
            Case "rcol"
            Case "stotal"
            Case "ctotal"
                If SubTotalChecked = True Then
                    SubTotalChecked = False
                End If
            Case "fsumr"
            Case "fsumc"
            Case "fmaxr"
            Case "fmaxc"
            Case "fminr"
            Case "fminc"
            Case "chart"
            Case "excel"
                ' Exports the grid to Excel through the shared export module. The numeric
                ' arguments 2 and 1 are passed through as they stand.
                ELDETRO.JK_ModExcelForGridView.JK_CopyToExcelOnDgv(dg, 2, 1, , Me)

            Case "word"
                ELDETRO.JK_ModExcelForGridView.ExportToWordOnDgv(dg)
            Case "html"
                ELDETRO.JK_ModExcelForGridView.ExportToHTMLKOnDgv(dg)
            Case "pdf"
                ' The label shows a literal ampersand as "&&" because WinForms labels treat a
                ' single "&" as a mnemonic marker. Replacing it restores the real title text for
                ' the PDF.
                ELDETRO.JK_ModExcelForGridView.JK_ExportToPDFOnDgv("grid_WithFormat.rpt", dg, lblGSTR.Text.Replace("&&", "&"), 1, 1, 0, 1, 0, "", 0, 1, 1)
            Case "find"
            Case "findnext"

        End Select

    End Sub

    ''' <summary>
    ''' Both the Close button and the Exit toolbar button close through `Command1_Click`.
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click, ToolStripBtnExit.Click
        On Error Resume Next
        Call Command1_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Saves the current column layout under the name typed or chosen in `ComboSavedBox`, with the
    ''' default flag False. The handler has no error trap, so failures surface normally.
    ''' </summary>
    Private Sub MenuOverwriteSetting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuOverwriteSetting.Click
        Dim vstr As Object
        vstr = dg.Parent.Parent.Parent.Text
        ' A grid with one row or fewer counts as "no report shown", and the user is told to
        ' display one first.
        If dg.Rows.Count > 1 Then
        Else
            MsgBox("Please Display Any Report First. !!", MsgBoxStyle.Information, "PMS")
            Exit Sub
        End If
        Dim T As DataGridView = dg
        ELDETRO.JK_ModExcelForGridView.Sk_SaveReportDefColPosOnDgv(vstr, T, G_Con, ComboSavedBox.Text, False)
        dg = T
        ' Clears the combo afterwards so the same name is not reused by accident.
        ComboSavedBox.Text = ""
    End Sub

    ''' <summary>
    ''' Overwriting is disabled for the first combo entry. Any other index, including -1 when
    ''' nothing is selected, enables it.
    ''' </summary>
    Private Sub ComboSavedBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboSavedBox.SelectedIndexChanged
        On Error Resume Next
        If ComboSavedBox.SelectedIndex = 0 Then
            MenuOverwriteSetting.Enabled = False
            Exit Sub
        End If
        MenuOverwriteSetting.Enabled = True
    End Sub


    ''' <summary>
    ''' Same save as `MenuOverwriteSetting_Click`, but it uses the name in `ColReportSavedBox` and
    ''' passes True as the last argument. It then refreshes the display board.
    ''' </summary>
    Private Sub MenuSaveMakeDefaultSetting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuSaveMakeDefaultSetting.Click
        On Error Resume Next
        Dim vstr As Object
        vstr = dg.Parent.Parent.Parent.Text
        If dg.Rows.Count > 1 Then
        Else
            MsgBox("Please Display Any Report First. !!", MsgBoxStyle.Information, "PMS")
            Exit Sub
        End If
        Dim Ccall As Object
        Dim T As DataGridView = dg
        ELDETRO.JK_ModExcelForGridView.Sk_SaveReportDefColPosOnDgv(vstr, T, G_Con, ColReportSavedBox.Text, True)
        dg = T
        ' As in `Toolbar_Click`, `IIf` passes the unassigned `Ccall` (Nothing) when `NewWinFlag`
        ' is positive, and this form otherwise.
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, Ccall, Me), 0)
    End Sub

    ''' <summary>
    ''' This method has no `Handles` clause, so it runs only when wired or called from elsewhere.
    ''' </summary>
    Private Sub ElectronicCreditLedgerOfRegisteredPersonToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error Resume Next
        Dim Ccall As Object
        Dim cdate1 As Date
        Dim cdate2 As Date
        ' The global period dates are copied here and written back after the report. The period is
        ' therefore the same afterwards as it was before.
        cdate1 = cdt1
        cdate2 = cdt2
        Dim MyFolder As New IWshRuntimeLibrary.FileSystemObject
        ' The report needs the `Report_Rpt` folder under `WArea`. Without it the user is told to
        ' create the folder and nothing else happens.
        If MyFolder.FolderExists(WArea & "\Report_Rpt") = False Then

            MsgBox("Report_Rpt Folder Not Found !!!! Create Folder And Paste All Report Rpt File")

            Exit Sub
        End If
        ' Resets `temp333` to exactly one row whose `dinteger` is 1 before the report runs.
        G_Con.Execute("delete from temp333")
        G_Con.Execute("insert into temp333(dinteger)values (1)")

        Dim rssess = New PmsEssReportNet.ReportEssNet
        ' The ledger report runs only when cell (2,1) of the party form's flex grid equals 1. The
        ' party form is closed either way.
        If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(2, 1) = 1 Then
            Call RG_Electronic_Credit_Ledger()
        End If
        cdt1 = cdate1
        cdt2 = cdate2
        SK_FrmCusparty.Close()
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, Ccall, Me), 0) : Exit Sub
    End Sub

    ''' <summary>
    ''' Opens the mail dialog only when the grid has columns. It passes the live grid and the report
    ''' title, and sets this form as the dialog's owner.
    ''' </summary>
    Private Sub ToolStripBtnMail_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripBtnMail.Click
        On Error Resume Next
        If dg.Columns.Count = 0 Then
            MsgBox("Please Open Report First !", MsgBoxStyle.Information, "PMS")
            Exit Sub
        End If
        JK_ToolBarMailBox.Owner = Me
        JK_ToolBarMailBox.tar = dg
        JK_ToolBarMailBox.ReportTitlejk = lblGSTR.Text
        JK_ToolBarMailBox.Show()
    End Sub


    ''' <summary>
    ''' Only the right button opens the popup. It is shown at the mouse position reported by the
    ''' event.
    ''' </summary>
    Private Sub ToolStripContainer1_ContentPanel_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ToolStripContainer1.MouseDown
        If (e.Button = Windows.Forms.MouseButtons.Right) Then
            PopupMenuForm11.Visible = True
            PopupMenuForm11.Show(e.Location)
        End If
    End Sub

#Region "Menu Setting"

    ''' <summary>
    ''' On every repaint, the check mark of the "current report period" item is synced with the
    ''' global `UseReportDateUniv` flag.
    ''' </summary>
    Private Sub pmsdisplayRNew_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        On Error Resume Next
        If UseReportDateUniv = True Then
            PopupMenuCurrentReportPeriod.Checked = True
        Else
            PopupMenuCurrentReportPeriod.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Gives column 0 a numeric sort. As integers "3" comes before "10", whereas plain text
    ''' ordering would put "10" first.
    ''' </summary>
    Private Sub Dgview_SortCompare(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewSortCompareEventArgs) Handles dg.SortCompare
        ''' Only the Sr.No column 
        If e.Column.Index = 0 Then
            ' Try to sort based on the cells in the current column. 
            Try
                ' Equal values yield 1, not 0, so rows with the same number have no fixed order
                ' between them.
                e.SortResult = If(CInt(e.CellValue1) < CInt(e.CellValue2), -1, 1)

                ' If either value cannot convert to Integer, the `Catch` leaves `Handled` False
                ' and the grid falls back to its default comparison.
                e.Handled = True
            Catch ex As Exception
                ' Can't sort in that column, so don't handle it.
            End Try
        End If
    End Sub

    ''' <summary>
    ''' When the grid has more than one row, a lime current cell is turned back to white as the
    ''' cursor leaves it. Cells of any other colour are left alone.
    ''' </summary>
    Private Sub dg_CellLeave(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dg.CellLeave
        On Error Resume Next
        If dg.Rows.Count > 1 Then
            If dg.CurrentCell.Style.BackColor.Equals(Color.Lime) Then
                dg.CurrentCell.Style.BackColor = Color.White
            End If
        End If
    End Sub

    ''' <summary>
    ''' Toggles between white and lime only. A cell styled in any other colour keeps it, so report
    ''' colouring set elsewhere is not overwritten.
    ''' </summary>
    Private Sub dg_CellStateChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellStateChangedEventArgs) Handles dg.CellStateChanged
        'highlight cell when click on cell
        On Error Resume Next
        If dg.Rows.Count > 1 Then
            If dg.CurrentCell.Style.BackColor.Equals(Color.White) Then
                'when back color is white, set it to lime so user can easy find current cell index.
                dg.CurrentCell.Style.BackColor = Color.Lime
            ElseIf dg.CurrentCell.Style.BackColor.Equals(Color.Lime) Then
                'else when user click another cell reset back color to white
                dg.CurrentCell.Style.BackColor = Color.White
            End If
        End If
    End Sub
#End Region
#End Region

#Region "Menu Click"

    ''' <summary>
    ''' Every report handler from here on follows the same pattern. It reads the global period,
    ''' builds a `ReportEssNet`, runs one report into this form, then refreshes the display board
    ''' with flag 0.
    ''' </summary>
    Private Sub AreaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AreaToolStripMenuItem.Click
        On Error GoTo er1
        On Error Resume Next
        Dim c1 As Object
        Dim c2 As Object
        ' `CDate` turns the global period bounds into dates before they reach the report routine.
        ' A value that cannot convert is skipped under `Resume Next`.
        c1 = CDate(cdt1)
        c2 = CDate(cdt2)
        Dim RssShortL As PmsEssReportRNet.ReportEssNet = New PmsEssReportRNet.ReportEssNet
        RssShortL = New PmsEssReportRNet.ReportEssNet
        ' The arguments are this form, the ADO connection string, whether to use the universal
        ' report date, the two dates, the `DispStack` and `DispRecord` settings, and the logged-in
        ' operator, followed by two empty strings.
        RssShortL.AreaList(Me, ADOStrcnn, UseReportDateUniv, c1, c2, DispStack, DispRecord, LoginOperator, "", "")
        Call JK_SettingDisplayBoard(Me, 0)
        Exit Sub
er1:
        MsgBox(Err.Description)
        Resume Next
    End Sub
    ''' <summary>
    ''' Empties any grid passed in. The data source is released first, because `Rows.Clear` on a
    ''' data-bound `DataGridView` raises an error. Columns are removed last.
    ''' </summary>
    Public Sub dgClear(ByRef dg)
        On Error Resume Next
        dg.DataSource = Nothing
        dg.Rows.Clear()
        dg.Columns.Clear()
    End Sub

    ''' <summary>
    ''' Runs the head list report for the current period into this form.
    ''' </summary>
    Private Sub HeadQuaterToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HeadQuaterToolStripMenuItem.Click

        On Error GoTo er1
        On Error Resume Next
        Dim c1 As Object
        Dim c2 As Object
        c1 = CDate(cdt1)
        c2 = CDate(cdt2)
        Dim RssShortL As PmsEssReportRNet.ReportEssNet = New PmsEssReportRNet.ReportEssNet
        RssShortL = New PmsEssReportRNet.ReportEssNet
        RssShortL.HeadList(Me, ADOStrcnn, UseReportDateUniv, c1, c2, DispStack, DispRecord, LoginOperator, "", "")
        Call JK_SettingDisplayBoard(Me, 0)
        Exit Sub
er1:
        MsgBox(Err.Description)
        Resume Next
    End Sub

    ''' <summary>
    ''' Runs the discount list report with the same period, connection and display settings.
    ''' </summary>
    Private Sub DiscountToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DiscountToolStripMenuItem.Click

        On Error GoTo er1
        On Error Resume Next
        Dim c1 As Object
        Dim c2 As Object
        c1 = CDate(cdt1)
        c2 = CDate(cdt2)
        Dim RssShortL As PmsEssReportRNet.ReportEssNet = New PmsEssReportRNet.ReportEssNet
        RssShortL = New PmsEssReportRNet.ReportEssNet
        RssShortL.DiscountList(Me, ADOStrcnn, UseReportDateUniv, c1, c2, DispStack, DispRecord, LoginOperator, "", "")
        Call JK_SettingDisplayBoard(Me, 0)
        Exit Sub
er1:
        MsgBox(Err.Description)
        Resume Next
    End Sub

    ''' <summary>
    ''' Runs the scheme list report with the same period, connection and display settings.
    ''' </summary>
    Private Sub SchemeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SchemeToolStripMenuItem.Click

        On Error GoTo er1
        On Error Resume Next
        Dim c1 As Object
        Dim c2 As Object
        c1 = CDate(cdt1)
        c2 = CDate(cdt2)
        Dim RssShortL As PmsEssReportRNet.ReportEssNet = New PmsEssReportRNet.ReportEssNet
        RssShortL = New PmsEssReportRNet.ReportEssNet
        RssShortL.SchemeList(Me, ADOStrcnn, UseReportDateUniv, c1, c2, DispStack, DispRecord, LoginOperator, "", "")
        Call JK_SettingDisplayBoard(Me, 0)
        Exit Sub
er1:
        MsgBox(Err.Description)
        Resume Next

    End Sub

    ''' <summary>
    ''' Runs the party bill-wise report for the period. The handler is Public, so other code can
    ''' also call it.
    ''' </summary>
    Public Sub BillWiseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BillWiseToolStripMenuItem.Click

        On Error GoTo er1
        On Error Resume Next
        Dim c1 As Object
        Dim c2 As Object
        c1 = CDate(cdt1)
        c2 = CDate(cdt2)
        Dim RssShortL As PmsEssReportRNet.ReportEssNet = New PmsEssReportRNet.ReportEssNet
        RssShortL = New PmsEssReportRNet.ReportEssNet

        RssShortL.SK_DoctorSalePartyBillWise_MAIN(Me, ADOStrcnn, UseReportDateUniv, c1, c2, DispStack, DispRecord, LoginOperator, "", "")
        Call JK_SettingDisplayBoard(Me, 0)
        Exit Sub
er1:
        MsgBox(Err.Description)
        Resume Next
    End Sub

    ''' <summary>
    ''' Runs the product-wise report for the period. Like the other Public handlers here, it can be
    ''' called directly as well as from its menu item.
    ''' </summary>
    Public Sub ProductWiseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProductWiseToolStripMenuItem.Click
        On Error GoTo er1
        On Error Resume Next
        Dim c1 As Object
        Dim c2 As Object
        c1 = CDate(cdt1)
        c2 = CDate(cdt2)
        Dim RssShortL As PmsEssReportRNet.ReportEssNet = New PmsEssReportRNet.ReportEssNet
        RssShortL = New PmsEssReportRNet.ReportEssNet
        RssShortL.SK_DoctorSaleProductWise_MAIN(Me, ADOStrcnn, UseReportDateUniv, c1, c2, DispStack, DispRecord, LoginOperator, "", "")
        Call JK_SettingDisplayBoard(Me, 0)
        Exit Sub
er1:
        MsgBox(Err.Description)
        Resume Next
    End Sub

    ''' <summary>
    ''' Runs the company-wise report into this form with the current period and display settings.
    ''' </summary>
    Public Sub CompanyWiseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CompanyWiseToolStripMenuItem.Click
        On Error GoTo er1
        On Error Resume Next
        Dim c1 As Object
        Dim c2 As Object
        c1 = CDate(cdt1)
        c2 = CDate(cdt2)
        Dim RssShortL As PmsEssReportRNet.ReportEssNet = New PmsEssReportRNet.ReportEssNet
        RssShortL = New PmsEssReportRNet.ReportEssNet
        RssShortL.ar_RefByReportCompanyWise(Me, ADOStrcnn, UseReportDateUniv, c1, c2, DispStack, DispRecord, LoginOperator, "", "")
        Call JK_SettingDisplayBoard(Me, 0)
        Exit Sub
er1:
        MsgBox(Err.Description)
        Resume Next
    End Sub

    ''' <summary>
    ''' Runs the party commission report into this form for the current period.
    ''' </summary>
    Public Sub CommissionProductToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommissionProductToolStripMenuItem.Click
        On Error GoTo er1
        On Error Resume Next
        Dim c1 As Object
        Dim c2 As Object
        c1 = CDate(cdt1)
        c2 = CDate(cdt2)
        Dim RssShortL As PmsEssReportRNet.ReportEssNet = New PmsEssReportRNet.ReportEssNet
        RssShortL = New PmsEssReportRNet.ReportEssNet
        RssShortL.SK_DoctorSalesCommissionParty(Me, ADOStrcnn, UseReportDateUniv, c1, c2, DispStack, DispRecord, LoginOperator, "", "")
        Call JK_SettingDisplayBoard(Me, 0)
        Exit Sub
er1:
        MsgBox(Err.Description)
        Resume Next
    End Sub


    ''' <summary>
    ''' Runs the commission report grouped as `SK_DoctorSalesCommissionGrpComp` defines, using the
    ''' same argument list as the other handlers.
    ''' </summary>
    Public Sub CommissionToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommissionToolStripMenuItem.Click
        On Error GoTo er1
        On Error Resume Next
        Dim c1 As Object
        Dim c2 As Object
        c1 = CDate(cdt1)
        c2 = CDate(cdt2)
        Dim RssShortL As PmsEssReportRNet.ReportEssNet = New PmsEssReportRNet.ReportEssNet
        RssShortL = New PmsEssReportRNet.ReportEssNet
        RssShortL.SK_DoctorSalesCommissionGrpComp(Me, ADOStrcnn, UseReportDateUniv, c1, c2, DispStack, DispRecord, LoginOperator, "", "")
        Call JK_SettingDisplayBoard(Me, 0)
        Exit Sub
er1:
        MsgBox(Err.Description)
        Resume Next
    End Sub


    ''' <summary>
    ''' Runs the product composition detail report for the current period.
    ''' </summary>
    Public Sub ProductDetailToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProductDetailToolStripMenuItem.Click
        On Error GoTo er1
        On Error Resume Next
        Dim c1 As Object
        Dim c2 As Object
        c1 = CDate(cdt1)
        c2 = CDate(cdt2)
        Dim RssShortL As PmsEssReportRNet.ReportEssNet = New PmsEssReportRNet.ReportEssNet
        RssShortL = New PmsEssReportRNet.ReportEssNet
        RssShortL.Sk_ProdCompositionDetail_100210(Me, ADOStrcnn, UseReportDateUniv, c1, c2, DispStack, DispRecord, LoginOperator, "", "")
        Call JK_SettingDisplayBoard(Me, 0)
        Exit Sub
er1:
        MsgBox(Err.Description)
        Resume Next
    End Sub


    ''' <summary>
    ''' Runs the company-wise short list report for the current period.
    ''' </summary>
    Public Sub CompanyWiseToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CompanyWiseToolStripMenuItem1.Click

        On Error GoTo er1
        On Error Resume Next
        Dim c1 As Object
        Dim c2 As Object
        c1 = CDate(cdt1)
        c2 = CDate(cdt2)
        Dim RssShortL As PmsEssReportRNet.ReportEssNet = New PmsEssReportRNet.ReportEssNet
        RssShortL = New PmsEssReportRNet.ReportEssNet
        RssShortL.ar_ShortListProdCompany_Main(Me, ADOStrcnn, UseReportDateUniv, c1, c2, DispStack, DispRecord, LoginOperator, "", "")
        Call JK_SettingDisplayBoard(Me, 0)
        Exit Sub
er1:
        MsgBox(Err.Description)
        Resume Next
    End Sub

    ''' <summary>
    ''' Runs the all-products short list report. The period dates are passed in the same way as for
    ''' the others.
    ''' </summary>
    Public Sub CurrentToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CurrentToolStripMenuItem.Click
        On Error GoTo er1
        On Error Resume Next
        Dim c1 As Object
        Dim c2 As Object
        c1 = CDate(cdt1)
        c2 = CDate(cdt2)
        Dim RssShortL As PmsEssReportRNet.ReportEssNet = New PmsEssReportRNet.ReportEssNet
        RssShortL = New PmsEssReportRNet.ReportEssNet

        RssShortL.ar_ShortListProdAllUptoDate(Me, ADOStrcnn, UseReportDateUniv, c1, c2, DispStack, DispRecord, LoginOperator, "", "")
        Call JK_SettingDisplayBoard(Me, 0)
        Exit Sub
er1:
        MsgBox(Err.Description)
        Resume Next
    End Sub

    ''' <summary>
    ''' Runs the party breakage report for the current period, then refreshes the display board.
    ''' </summary>
    Public Sub SupplierToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SupplierToolStripMenuItem1.Click

        On Error GoTo er1
        On Error Resume Next
        Dim c1 As Object
        Dim c2 As Object
        c1 = CDate(cdt1)
        c2 = CDate(cdt2)
        Dim RssShortL As PmsEssReportRNet.ReportEssNet = New PmsEssReportRNet.ReportEssNet
        RssShortL = New PmsEssReportRNet.ReportEssNet
        RssShortL.ar_BreakageReportParty_Main(Me, ADOStrcnn, UseReportDateUniv, c1, c2, DispStack, DispRecord, LoginOperator, "", "")
        Call JK_SettingDisplayBoard(Me, 0)
        Exit Sub
er1:
        MsgBox(Err.Description)
        Resume Next
    End Sub

#End Region

End Class
