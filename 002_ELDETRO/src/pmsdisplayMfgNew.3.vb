' Part of a Windows Forms report window that shows data in the grid dg and responds to toolbar
' buttons and function keys. On load it builds the favourite and frequent menus, applies operator
' menu rights when the operator belongs to a group, fills the date boxes from the shared cdt1/cdt2
' values and widens the grid on wider screens. Closing walks back through the shared drill-down
' stack (DispStack, DispRecord, drildownvar), so nested drill-down views are unwound before the
' form itself closes. Printing, export, sorting and column-layout saving all act on dg's current
' row, selection or columns.
Imports System.Data.SqlClient
Imports System.Data
Imports System.Windows.Forms.DataVisualization.Charting
Imports ADODB
Imports System.ComponentModel
Partial Class pmsdisplayMfgNew
	Inherits System.Windows.Forms.Form
    Public WithEvents ProductionPlanningToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ProductionStartReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ProductionStartProcessToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents RawMaterialToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents PackingMaterialToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents FinishedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents IntimationSlipToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents IntimationSlipPendingCompletedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ReleaseOrderToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents RawMaterialToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents PackMaterialToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents FinishedGoodsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ProductionToolStripMenuItem1 As ToolStripMenuItem

    ''' <summary>
    ''' Returns the non-blank lines of MfgSelectionAutoKeys.txt in the startup folder as a string
    ''' array typed as Object. For example, the lines "A", "", " ", "B" give {"A","B"}. It returns
    ''' Nothing when the file is absent, every line is blank or reading throws, so callers must test
    ''' for Nothing before casting.
    ''' </summary>
    Private Function MfgSelectionAutoKeys() As Object
        Try
            Dim P_Path As String = System.IO.Path.Combine(Application.StartupPath, "MfgSelectionAutoKeys.txt")
            If Not System.IO.File.Exists(P_Path) Then Return Nothing
            Dim P_Data = System.IO.File.ReadAllLines(P_Path)
            Dim P_ValidData = P_Data.Where(Function(P_Line) Not String.IsNullOrWhiteSpace(P_Line)).ToArray
            If P_ValidData.Length = 0 Then Return Nothing
            Return P_ValidData
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Creates Form4 and loads it through ProductLoad. It is docked as an MDI child when this form
    ''' is an MDI container; otherwise this form becomes its owner.
    ''' </summary>
    Private Sub OpenProductMasterFromRequisitionSelection(ByVal owner As Form)
        On Error Resume Next
        Menu4 = 501
        Dim frmobj4 As New Form4
        If Me.IsMdiContainer Then
            frmobj4.MdiParent = Me
        Else
            frmobj4.Owner = Me
        End If

        ' BringToFront is called both before and after ProductLoad so the form is still on top
        ' once loading has finished.
        frmobj4.BringToFront()
        ProductLoad(frmobj4, 0)
        frmobj4.BringToFront()
    End Sub
    ''' <summary>
    ''' When drill-down is active, the form is hidden and either reloads the previous level through
    ''' UpLoadStack or just steps DispStack down; it only really closes when the top record is
    ''' "Ledger " or no levels remain. For example, with DispStack 2, upstackmodify False and a
    ''' non-Ledger top, DispStack becomes 1 and the form stays hidden. With DispStack 1 it becomes
    ''' 0, drill-down mode ends and the form closes.
    ''' </summary>
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        Dim s As New System.Text.StringBuilder
        s.Append("Closing 1" & vbNewLine)
        Dim upstk As Boolean = False
        Dim drildw As Boolean = False
        If drildownvar = True Then
            s.Append("Closing 2" & vbNewLine)
            Me.Hide()
            ' DoEvents lets the hide take effect on screen before the stack work runs.
            Application.DoEvents()
            If upstackmodify = True And Not DispStack <= 0 Then
                s.Append("Closing 3" & vbNewLine)
                ' The match includes the trailing space. This branch has no Return, so UpLoadStack
                ' still runs after Close.
                If DispRecord(DispStack, 0) = "Ledger " Then
                    Combo1.Visible = False
                    Me.Close()
                    MenuDisp = 0
                End If
                upstk = UpLoadStack()
            Else
                s.Append("Closing 4" & vbNewLine)
                If DispRecord(DispStack, 0) = "Ledger " Then
                    Combo1.Visible = False
                    Me.Close()
                    MenuDisp = 0
                    Return
                End If
                s.Append("Closing 5" & vbNewLine)
                ' The decrement happens only while DispStack is 0 or more, so the counter stops at
                ' -1.
                If Not DispStack < 0 Then
                    DispStack = DispStack - 1
                End If
                upstk = False
            End If
            ' Ending drill-down mode here is what lets the final check below close the form.
            If DispStack <= 0 And upstk = False Then
                s.Append("Closing 6" & vbNewLine)
                drildownvar = False
                drildw = False
            End If
            s.Append("Closing 7" & vbNewLine)
            If DispStack > 0 Then drildw = True
        End If

        s.Append("Closing 8" & vbNewLine)
        If Not (drildw) And Not (drildownvar) Then
            s.Append("Closing 8-1" & vbNewLine)
            Combo1.Visible = False
            s.Append("Closing 9" & vbNewLine)
            s.Clear()
            MenuDisp = 0
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Does nothing if a PrintDialog is already in the content panel. Otherwise it passes the
    ''' current row index, the selected row count and the grid title through the dialog's labels,
    ''' and "1" marks printing from the grid. With no current row, On Error Resume Next skips the
    ''' assignment and currentr stays 0.
    ''' </summary>
    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ToolStripBtnPrint.Click
        On Error Resume Next
        If ToolStripContainer1.ContentPanel.Controls.OfType(Of PrintDialog).Any Then Exit Sub
        MenuDisp = 100
        Dim currentr As Integer
        Dim srow As Integer
        currentr = dg.CurrentRow.Index
        srow = dg.SelectedRows.Count
        Dim frmobj As New PrintDialog
        frmobj.Label14.Text = currentr
        frmobj.Label15.Text = srow
        frmobj.lblTitle.Text = lblGSTR.Text
        frmobj.lbltoShowPrintFromdg.Text = "1"
        frmobj.BringToFront()
        frmobj.Show(Me)
    End Sub
    Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
        On Error Resume Next

        ' Acts only while the right panel is hidden, so repeated clicks do not keep shrinking the
        ' grid by the toolbar width.
        If Not ToolStripContainer1.RightToolStripPanel.Visible Then
            dg.Width = dg.Width - ToolBar.Width
            lblGSTR.Width = dg.Width
            ToolStripContainer1.RightToolStripPanel.Visible = True
            dg.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Sorts on the column of the current cell; if neither option button is checked, nothing
    ''' happens.
    ''' </summary>
    Private Sub Command7_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command7.Click
        On Error Resume Next
        If OptionButton1.Checked Then
            dg.Sort(dg.Columns.Item(dg.CurrentCell.ColumnIndex), ListSortDirection.Ascending)
        ElseIf OptionButton2.Checked Then
            dg.Sort(dg.Columns.Item(dg.CurrentCell.ColumnIndex), ListSortDirection.Descending)
        End If
    End Sub
    ''' <summary>
    ''' Receives keys before child controls because Load sets KeyPreview.
    ''' </summary>
    Private Sub FormMfgNew_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        On Error Resume Next

        If eventArgs.KeyCode = System.Windows.Forms.Keys.F12 Then
            MenuDisp = 100
            Dim CurrentRow As Object
            Dim srow As Object
            CurrentRow = dg.CurrentRow.Index
            srow = dg.SelectedRows.Count
            PTempFormforPrint = Me
            PrintDialog.Show()
            PrintDialog.Label14.Text = CurrentRow
            PrintDialog.Label15.Text = srow
        ElseIf eventArgs.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.F9 Then
            MenuDisp = 100
            Dim pmytable10001 As ADODB.Recordset = New ADODB.Recordset
            Dim Recordcount As Int32 = 0
            ' A static cursor is used so RecordCount is reliable. If no row enables
            ' ExportToExcelWithCompanyInfo, a plain export is done; otherwise the company record
            ' Mytable1000 is included.
            pmytable10001.Open("select * from parameter2 where FieldName1=ucase('ExportToExcelWithCompanyInfo') AND FieldValue1>0", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
            Recordcount = pmytable10001.RecordCount
            pmytable10001.Close()
            If Recordcount = 0 Then
                Call DateFormatDll.ExportToExcel(dg)
            Else
                Call DateFormatDll.ExportToExcelWithCompInfo(dg, Mytable1000)
            End If

        ElseIf eventArgs.KeyCode = System.Windows.Forms.Keys.F8 Then
            Menu1500 = 1006
            LetterMasterLoad(Form1500)

        ElseIf eventArgs.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.F5 Then
            PostingInReport()

        ElseIf eventArgs.Shift And eventArgs.KeyCode = System.Windows.Forms.Keys.F5 Then
            UnPostingInReport()
        ElseIf eventArgs.KeyCode = System.Windows.Forms.Keys.D And eventArgs.Control Then
            If Menu_Renamed = -9998 Or Menu_Renamed = -9999 Then
            End If
        ElseIf eventArgs.Shift And eventArgs.KeyCode = System.Windows.Forms.Keys.F4 Then
            ' This branch is tested before the plain F4 branch, so Shift+F4 opens the calculator
            ' and never restores column positions.
            FrmCalc.ShowDialog()
        ElseIf eventArgs.Shift = 0 And eventArgs.KeyCode = System.Windows.Forms.Keys.F2 Then 'Project Year
            ' Widens the range to one below the company's yearfrom and one above its yearto.
            cdt1 = Mytable1000.Fields("yearfrom").Value - 1
            cdt2 = Mytable1000.Fields("yearto").Value + 1
        ElseIf eventArgs.KeyCode = System.Windows.Forms.Keys.F3 Then
            ' F3 saves and F4 restores dg column positions, keyed by the window caption Me.Text.
            Sk_SaveReportDefColPosOnDgv(Me.Text, dg, G_Con, "", False)
        ElseIf eventArgs.KeyCode = System.Windows.Forms.Keys.F4 Then
            Sk_GetReportDefColPosOnDgv(Me.Text, dg, G_Con)
        End If


        ' Keeps the normal path from falling into the Labelerr handler.
        Exit Sub
Labelerr:
        MsgBox(Err.Description)
        Resume Next
    End Sub
    Private Sub LoadMenujk()
        On Error Resume Next

        MakeFavoriteMenujk(Me.mnuFavorite, mnuFav1, Me)
        MakeFrequentMenujk(Me.mnuFrequent, mnuFre1, Me, True, 0)
    End Sub
    Private Sub FormMfgNew_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Load
        On Error Resume Next

        LoadMenujk()

        MDIForm1.Text = My.Application.Info.Title & " ( " + Mytable1000.Fields("companyinfo").Value + " )"
        GrdPrint = 0
        Me.KeyPreview = True
        GrdPrintnew = 0
        Dim rightgroup, lo As Object
        ' LoginOperator goes through a local Object, and whatever lo holds after each call is
        ' written back.
        lo = LoginOperator
        rightgroup = jk_Return_Group(lo)
        LoginOperator = lo
        ' A nonzero group makes this form's menus follow that operator's rights.
        If rightgroup <> 0 Then
            lo = LoginOperator
            PmsUserRightsNet4.SK_LoadOperatorMenu(lo, Me, G_Con)
            LoginOperator = lo
        End If

        ' Both dates reset to today as dd/MM/yyyy when cdt1 is not a date or holds only the
        ' default midnight time.
        If Not IsDate(cdt1) Or CStr(cdt1) = "12:00:00 AM" Then
            cdt1 = Format(Today, "dd/MM/yyyy")
            cdt2 = Format(Today, "dd/MM/yyyy")
        End If
        UseDate1.Text = cdt1
        UseDate2.Text = cdt2
        'v6.0 resizing
        If (Not ((VB6.PixelsToTwipsX(Screen.PrimaryScreen.Bounds.Width) / VB6.TwipsPerPixelX()) = 800) And Not (VB6.PixelsToTwipsY(Screen.PrimaryScreen.Bounds.Height) / VB6.TwipsPerPixelY() = 600)) Or (VB6.PixelsToTwipsX(Screen.PrimaryScreen.Bounds.Width) / VB6.TwipsPerPixelX() > 800) Then
            Dim currscreen, odscreen As Object
            Dim pctincrease As Double
            currscreen = VB6.PixelsToTwipsX(Screen.PrimaryScreen.Bounds.Width) / VB6.TwipsPerPixelX()
            odscreen = 800
            pctincrease = currscreen * 100 / odscreen
            pctincrease = pctincrease - 100
            dg.Width = dg.Width + (dg.Width * pctincrease / 100) - ToolBar.Width
            lblGSTR.Width = dg.Width
            Frame2.Location = New System.Drawing.Point(((dg.Width) - Frame2.Width) + 20, Frame2.Location.Y)
        End If
        Call asResizeForm(Me, True, 0, 0)

        If LastServerDetectDays > 97 And LastServerDetectDays <= 104 Then
        ElseIf LastServerDetectDays >= 105 And LastServerDetectDays <= 112 Then
        ElseIf LastServerDetectDays >= 113 And LastServerDetectDays <= 120 Then
        ElseIf LastServerDetectDays > 120 Then

        End If
        If pmsLicenseExpired Then
        End If
    End Sub
End Class
