' Drives a report form's grid, MSHFlexGrid1, from its toolbar and menus, saves and restores the
' grid's column layouts, and loads the MSR-wise sale credit report. Toolbar_Click chooses a grid
' helper by the clicked item's Tag, and several toggles keep their state in that Tag or in the
' item's Text. Column layouts are filed under the text of the grid's third ancestor container,
' which is the form-level caption these handlers pass to the layout helpers. The report handler
' fills DispRecord from the report object's result, then updates dispstack and the shared dates
' cdt1/cdt2 for later reports.
Option Strict Off
Option Explicit On
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Word
Imports AxMSHierarchicalFlexGridLib
Imports MSHierarchicalFlexGridLib
Imports Newtonsoft.Json
Imports System.Web.Script.Serialization
Imports System.Net.Http
Imports System.Net.Http.Headers

Imports Ionic.Zip
Imports pmsCommonNet4v2.PmsMod
Imports System.Data.OleDb


Partial Friend Class Form111New
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' One handler serves every grid menu item, and the item's Tag string picks the action; a Tag
    ''' that matches no Case does nothing. On Error Resume Next follows the cast, so a failing
    ''' helper is skipped and execution continues rather than raising.
    ''' </summary>
    Private Sub Toolbar_Click(
                ByVal sender As Object, ByVal e As System.EventArgs) _
                Handles _
                    AscendingToolStripMenuItem.Click, _
                    DescendingToolStripMenuItem.Click, _
                    ToWordToolStripMenuItem.Click, _
                    ToHTMLToolStripMenuItem.Click,
                    ToPDFToolStripMenuItem.Click, _
                    FindToolStripMenuItem.Click, _
                    ReplaceToolStripMenuItem.Click, _
                    SaveDefaultColPosToolStripMenuItem.Click, _
                    GetDefaultColPosToolStripMenuItem.Click, _
                    EditableToolStripMenuItem.Click, _
                    SplitToolStripMenuItem.Click, _
                    FreezeToolStripMenuItem.Click, _
                    InsertColToolStripMenuItem.Click, _
                    InsertRowToolStripMenuItem.Click, _
                    RemoveRowToolStripMenuItem.Click, _
                    RemoveColToolStripMenuItem.Click, _
                    SubTotalToolStripMenuItem.Click, _
                    ClearSubTotalToolStripMenuItem.Click, _
                    SUMRowToolStripMenuItem.Click, _
                    SUMColumnToolStripMenuItem.Click, _
                    MaxRowToolStripMenuItem.Click, _
                    MaxColumnToolStripMenuItem.Click, _
                    MinRowToolStripMenuItem.Click, _
                    MinColumnToolStripMenuItem.Click, _
                    ToExcelToolStripMenuItem.Click

        Dim offsetval As Object
        Dim I, J
        Dim yn
        Dim stotal, mnu
        Dim Mitem As System.Windows.Forms.ToolStripItem
        Mitem = CType(sender, System.Windows.Forms.ToolStripMenuItem)
        On Error Resume Next
        Select Case Mitem.Tag
            Case "sdefcp"
                ' Saves the current layout under the form caption with an empty setting name and
                ' False, unlike the named save (False) and the save-and-make-default (True)
                ' handlers below.
                Call Sk_SaveReportDefColPos(MSHFlexGrid1.Parent.Parent.Parent.Text, MSHFlexGrid1, pms.G_Con, "", False)
            Case "gdefcp"
                Call Sk_GetReportDefColPos(MSHFlexGrid1.Parent.Parent.Parent.Text, MSHFlexGrid1, pms.G_Con)
            ' Toggle: the value returned by the show helper replaces the Tag and is later passed
            ' to the hide helper, and the caption flips between "Editable" and "Noneditable".
            Case "EditGrid"
                If Mitem.Tag <> "" Then
                    Mitem.Tag = Sk_ShowGridEditWnd(MSHFlexGrid1, 0)
                    Mitem.Text = "Noneditable"
                Else
                    Call SK_HideGridEditWnd(Mitem.Tag)
                    Mitem.Tag = 0
                    Mitem.Text = "Editable"
                End If
            ' Same toggle pattern as editing: the Tag holds what SK_ShowSplitWnd returns until
            ' SK_HideSplitWnd receives it.
            Case "SplitGrid"
                If Mitem.Tag <> "" Then
                    Mitem.Tag = SK_ShowSplitWnd(MSHFlexGrid1, Nothing, 0)
                    Mitem.Text = "Unsplit"
                Else
                    Call SK_HideSplitWnd(Mitem.Tag)
                    Mitem.Tag = 0
                    Mitem.Text = "Split"
                End If
            ' The freeze helpers return the caption to show next, so the menu text itself records
            ' whether the grid is frozen.
            Case "FreezeGrid"
                If Mitem.Text = "Unfreeze" Then
                    Mitem.Text = Sk_UnFreezGridWnd(MSHFlexGrid1)
                Else
                    Mitem.Text = Sk_FreezGridWnd(MSHFlexGrid1)
                End If
            ' Sorts on the current column; the third argument is 0 for ascending and 1 for
            ' descending.
            Case "sortasc"
                Call SortK(MSHFlexGrid1, MSHFlexGrid1.Col, 0, False)
            Case "sortdesc"
                Call SortK(MSHFlexGrid1, MSHFlexGrid1.Col, 1, False)
            Case "irow"
                Call InsertRowK(MSHFlexGrid1, MSHFlexGrid1.Row, True, False, Nothing, 1)
            Case "icol"
                Call InsertColK(MSHFlexGrid1, MSHFlexGrid1.Col, "New", Nothing, 1)
            Case "rrow"
                Call RemoveRowK(MSHFlexGrid1, MSHFlexGrid1.Row, 1)
            Case "rcol"
                Call RemoveColK(MSHFlexGrid1, MSHFlexGrid1.Col, 1)
            ' S_Total_Selection's result is passed to SubTotalK, and "E" aborts. When Row equals
            ' RowSel, the last SubTotalK argument is Nothing; when a row range is selected, it is
            ' 1.
            Case "stotal"
                yn = S_Total_Selection(MSHFlexGrid1)
                s = yn
                If s = "E" Or I = False Then Exit Sub
                If stotal = False Then
                    If MSHFlexGrid1.Row = MSHFlexGrid1.RowSel Then
                        Call SortK(MSHFlexGrid1, MSHFlexGrid1.Col, 0, False)
                        Call SubTotalK(MSHFlexGrid1, MSHFlexGrid1.Col, 0, s, Nothing)
                        stotal = True
                    ElseIf MSHFlexGrid1.Row <> MSHFlexGrid1.RowSel Then
                        Call SortK(MSHFlexGrid1, MSHFlexGrid1.Col, 0, False)
                        Call SubTotalK(MSHFlexGrid1, MSHFlexGrid1.Col, 0, s, 1)
                        stotal = True
                    End If
                Else
                    ' When subtotals are already present, DefaultDataInGridK reloads the plain
                    ' data first, so new subtotals are not stacked on old ones.
                    If MSHFlexGrid1.Row = MSHFlexGrid1.RowSel Then
                        Call DefaultDataInGridK(MSHFlexGrid1)
                        stotal = True
                        Call SortK(MSHFlexGrid1, MSHFlexGrid1.Col, 0, False)
                        Call SubTotalK(MSHFlexGrid1, MSHFlexGrid1.Col, 0, s, Nothing)
                    ElseIf MSHFlexGrid1.Row <> MSHFlexGrid1.RowSel Then
                        ' Row and RowSel are saved before the reload and put back afterward, so
                        ' the user's selected range still drives the new subtotals.
                        offsetval = MSHFlexGrid1.Row
                        J = MSHFlexGrid1.RowSel
                        Call DefaultDataInGridK(MSHFlexGrid1)
                        MSHFlexGrid1.Row = offsetval
                        MSHFlexGrid1.RowSel = J
                        Call SortK(MSHFlexGrid1, MSHFlexGrid1, 0, False)
                        Call SubTotalK(MSHFlexGrid1, MSHFlexGrid1.Col, 0, s, 1)
                        stotal = True
                    End If
                End If
            ' Clearing only reloads default data when the stotal flag says subtotals were applied.
            Case "ctotal"
                If stotal = True Then
                    Call DefaultDataInGridK(MSHFlexGrid1)
                    stotal = False
                End If
            ' Each summary item passes a function name ("sum", "max" or "min") and a direction
            ' ("ROW" or "COLUMN") to one shared helper with the same labels.
            Case "fsumr"
                Call SelectedSummery(MSHFlexGrid1, "sum", "ROW", "Total", "R Total", True, True)
            Case "fsumc"
                Call SelectedSummery(MSHFlexGrid1, "sum", "COLUMN", "Total", "R Total", True, True)
            Case "fmaxr"
                Call SelectedSummery(MSHFlexGrid1, "max", "ROW", "Total", "R Total", True, True)
            Case "fmaxc"
                Call SelectedSummery(MSHFlexGrid1, "max", "COLUMN", "Total", "R Total", True, True)
            Case "fminr"
                Call SelectedSummery(MSHFlexGrid1, "min", "ROW", "Total", "R Total", True, True)
            Case "fminc"
                Call SelectedSummery(MSHFlexGrid1, "min", "COLUMN", "Total", "R Total", True, True)
            Case "chart"
                Call ShowChartK(MSHFlexGrid1, kfrmchart.MSChart1, mnu, "CHART", True, True, False, "", False, 1, 4, 5)
            Case "excel"
                Call CopyToExcel(MSHFlexGrid1, 2, 1, Nothing, Me, False, "", False, "", False)
            Case "word"
                Call ExportToWord(MSHFlexGrid1)
            Case "html"
                Call ExportToHTMLK(MSHFlexGrid1)
            Case "pdf"
                ' In a WinForms label, "&&" displays a single ampersand, so it is collapsed back
                ' to "&" before the label text is used as the PDF title.
                JK_ExportToPDF("grid_WithFormat.rpt", MSHFlexGrid1, Label3.Text.Replace("&&", "&"), 1, 1, 0, 1, 0, "", 0, 1, 1)
            Case "find"
                ' The find dialog works on whichever grid is stored in kfrmToolBar.KGrid, so this
                ' grid is assigned before the modal dialog opens.
                kfrmToolBar.KGrid = MSHFlexGrid1
                kfrmfind.ShowDialog()
            Case "findnext"
                Sk_ShowReplaceWindow(MSHFlexGrid1)
        End Select
    End Sub
    ''' <summary>
    ''' Hides the right-hand toolbar panel and widens the grid by the toolbar's width to fill the
    ''' freed space.
    ''' </summary>
    Private Sub ToolStripBtnClose_Click(
        ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles _
            ToolStripBtnClose.Click
        On Error Resume Next
        ToolStripContainer1.RightToolStripPanel.Visible = False
        MSHFlexGrid1.Width = MSHFlexGrid1.Width + ToolBar.Width
    End Sub

    ''' <summary>
    ''' The exit button reuses Command1_Click's closing logic.
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripBtnExit.Click
        On Error Resume Next
        Call Command1_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Overwrites a named column setting. It refuses a grid with no rows, or one whose top-left
    ''' cell is blank, since that means no report is shown.
    ''' </summary>
    Private Sub MenuOverwriteSetting_Click(
        ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles _
            MenuOverwriteSetting.Click
        Dim offsetval As Object
        offsetval = MSHFlexGrid1.Parent.Parent.Parent.Text
        If MSHFlexGrid1.Rows > 0 Then
            If MSHFlexGrid1.TextMatrix(0, 0) = "" Then
                MsgBox("Please Display Any Report First. !!", MsgBoxStyle.Information, "PMS")
                Exit Sub
            End If
        Else
            MsgBox("Please Display Any Report First. !!", MsgBoxStyle.Information, "PMS")
            Exit Sub
        End If
        Call Sk_SaveReportDefColPos(offsetval, MSHFlexGrid1, pms.G_Con, ComboSavedBox.Text, False)
        ' The name is cleared after saving, so a second click does not silently reuse it.
        ComboSavedBox.Text = ""
    End Sub

    Private Sub ComboSavedBox_SelectedIndexChanged(
        ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles _
            ComboSavedBox.SelectedIndexChanged
        On Error Resume Next
        ' The first combo entry cannot be overwritten, so selecting it disables the overwrite
        ' menu; any other index enables it.
        If ComboSavedBox.SelectedIndex = 0 Then
            MenuOverwriteSetting.Enabled = False
            Exit Sub
        End If
        MenuOverwriteSetting.Enabled = True
    End Sub

    ''' <summary>
    ''' Saves the layout under the name in ColReportSavedBox with True, then refreshes the display
    ''' board. IIf passes JK when NewWinFlag is positive and this form otherwise.
    ''' </summary>
    Private Sub MenuSaveMakeDefaultSetting_Click(
        ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles _
            MenuSaveMakeDefaultSetting.Click
        On Error Resume Next
        Dim offsetval As Object, JK
        offsetval = MSHFlexGrid1.Parent.Parent.Parent.Text
        If MSHFlexGrid1.Rows > 0 Then
            If MSHFlexGrid1.TextMatrix(0, 0) = "" Then
                MsgBox("Please Display Any Report First. !!", MsgBoxStyle.Information, "PMS")
                Exit Sub
            End If
        Else
            MsgBox("Please Display Any Report First. !!", MsgBoxStyle.Information, "PMS")
            Exit Sub
        End If
        Call Sk_SaveReportDefColPos(offsetval, MSHFlexGrid1, pms.G_Con, ColReportSavedBox.Text, True)
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, JK, Me), 0)
    End Sub

    ''' <summary>
    ''' Runs the MSR-wise sale credit report for the shared date range cdt1 to cdt2. With NewWinFlag
    ''' positive it targets a new Form111New; otherwise this form is cleared and its combos hidden
    ''' first. The result is read by the keys "1" and "2".
    ''' </summary>
    Public Sub MSRSaleCreditToolStripMenuItem_Click(
        sender As Object, e As EventArgs) _
        Handles _
            mnumgtcriticalmsranalmsrsalecredit.Click
        On Error Resume Next
        Dim Retval1, v, p
        Dim ttl() As String
        Dim n As Integer
        Dim tdt1, tdt2 As Date
        tdt1 = cdt1
        tdt2 = cdt2
        Dim objmgtcls As New PmsMGTReportNet4.PmsMGTReportNet4

        ' When the new-window branch runs, form2New is set to form2NewOwn, so both names then
        ' refer to one form; IIf at the end refreshes that form.
        Dim form2New As Form111New = New Form111New
        Dim form2NewOwn As Form111New = New Form111New
        If (NewWinFlag > 0) Then
            form2New = form2NewOwn
            retval2 = objmgtcls.Sk_MSRWiseSaleCredit_100210_Main(form2New, pms.ADOStrcnn, UseReportDateUniv, tdt1, tdt2, dispstack, DispRecord, LoginOperator)
            ' Item "2" is a two-dimensional array, copied element by element into DispRecord at
            ' the same indices. The bounds come from the result itself, so DispRecord must be at
            ' least that large.
            Retval1 = retval2("2")
            For v = LBound(Retval1) To UBound(Retval1)
                For p = LBound(Retval1, 2) To UBound(Retval1, 2)
                    DispRecord(v, p) = Retval1(v, p)
                Next
            Next
            form2NewOwn.MSHFlexGrid1.Focus()
        Else
            Call Form111Clear()
            Combo1.Visible = False : Combo2.Visible = False
            retval2 = objmgtcls.Sk_MSRWiseSaleCredit_100210_Main(Me, pms.ADOStrcnn, UseReportDateUniv, tdt1, tdt2, dispstack, DispRecord, LoginOperator)

            Retval1 = retval2("2")
            For v = LBound(Retval1) To UBound(Retval1)
                For p = LBound(Retval1, 2) To UBound(Retval1, 2)
                    DispRecord(v, p) = Retval1(v, p)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        ' Item "1" becomes dispstack and also the DispRecord row, n, that describes this report.
        dispstack = retval2("1")
        n = CInt(retval2("1"))
        ' Column 0 of row n holds text split on "|PMS|". Its second piece is the column index of
        ' the from-date, and the to-date sits in the next column. For example, "x|PMS|5" reads the
        ' dates from columns 5 and 6.
        ttl = Split(DispRecord(n, 0), "|PMS|")
        tdt1 = DispRecord(n, ttl(1))
        tdt2 = DispRecord(n, ttl(1) + 1)
        ' Writes the dates back to the shared range, so the next report starts from the range this
        ' one used.
        cdt1 = tdt1
        cdt2 = tdt2
        Sk_ModSplitgrid.JK_SettingDisplayBoard(IIf(NewWinFlag > 0, form2New, Me), 0)
    End Sub

End Class
