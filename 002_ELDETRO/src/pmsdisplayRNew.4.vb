' Runs a report grid form. Its keyboard shortcuts print the grid, export it, post or unpost
' entries and save or reload column layouts. Two masked date boxes edit the shared report range
' cdt1/cdt2, and checks keep that range inside the financial year in Mytable1000. A timer copies
' cdt1/cdt2 back into the boxes. Saved column layouts are stored in the Report table, keyed by the
' form caption, and the combo box, make-default check and delete button manage them.
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Friend Class pmsdisplayRNew
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Range end and start boxes; Timer1_Tick keeps their text in step with cdt2 and cdt1, so a
    ''' rejected entry is overwritten with the last accepted date.
    ''' </summary>
    Public WithEvents UseDate2 As MaskedTextBox
    Public WithEvents UseDate1 As MaskedTextBox
    Public WithEvents Frame2 As Panel
    Public WithEvents lblGSTR As Label
    Public WithEvents PopupMenuOpenNew As ToolStripMenuItem
    Public WithEvents PopupMenuCurrentReportPeriod As ToolStripMenuItem

    ''' <summary>
    ''' Branch order matters because modified keys are tested before plain ones: Shift+F4 opens the
    ''' calculator before plain F4 can load column positions. F12 matches with or without modifiers,
    ''' while Shift+F2 is excluded and matches no later branch, so it does nothing.
    ''' </summary>
    Private Sub Form11_KeyDown(eventSender As Object, eventArgs As KeyEventArgs) Handles Me.KeyDown

        Dim firstrowno As Object, lastrowno As Object, CountRows As Object
        On Error Resume Next
        If eventArgs.KeyCode = Keys.F12 Then 'Print Grid Direct
            MenuDisp = 100
            firstrowno = dg.CurrentRow 'print current row
            CountRows = dg.SelectedRows.Count 'print selectred rows ctrl+... rows
            ' The print dialog reads the source form through this shared variable, and it gets the
            ' current row and selected-row count through its two labels.
            PTempFormforPrint = Me
            PrintDialog.Show()
            PrintDialog.Label14.Text = firstrowno
            PrintDialog.Label15.Text = CountRows
            Exit Sub
        ElseIf eventArgs.Control And eventArgs.KeyCode = Keys.F9 Then 'Export to Excel Sheet 
            MenuDisp = 100
            Dim rsComp As ADODB.Recordset
            rsComp = New ADODB.Recordset
            Dim rone As Integer = 0
            ' Any parameter2 row with this name and a value above zero switches the export to the
            ' variant that adds company details from Mytable1000; zero rows gives the plain grid
            ' export.
            rsComp.Open("select * from parameter2 where FieldName1=ucase('ExportToExcelWithCompanyInfo') AND FieldValue1>0", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
            rone = rsComp.RecordCount
            rsComp.Close()
            If rone = 0 Then
                DateFormatDll.Module1.ExportToExcel(dg)
            Else
                DateFormatDll.Module1.ExportToExcelWithCompInfo(dg, Mytable1000)
            End If
            Exit Sub
        ElseIf eventArgs.KeyCode = Keys.F8 Then ' F8 : For Letter Printing
            Menu1500 = 1006
            LetterMasterLoad(Form1500)
            Exit Sub
        ElseIf eventArgs.Control And eventArgs.KeyCode = Keys.F5 Then 'Posting Menu Item
            PostingInReport()
            Exit Sub
        ElseIf eventArgs.Shift And eventArgs.KeyCode = Keys.F5 Then 'UnPosting Menu Item
            UnPostingInReport()
            Exit Sub
        ElseIf eventArgs.KeyCode = Keys.D And eventArgs.Control Then
            If Menu_Renamed = -9998 Or Menu_Renamed = -9999 Then ' Gstr3b=-9998,,Form Gstr1=-9999
            End If
            Exit Sub
        ElseIf eventArgs.Shift And eventArgs.KeyCode = Keys.F4 Then 'Customize Print
            FrmCalc.ShowDialog()
            Exit Sub
        ElseIf Not eventArgs.Shift And eventArgs.KeyCode = Keys.F2 Then

            ' Sets the shared range to one below yearfrom and one above yearto, which moves it
            ' just outside the financial year.
            cdt1 = Mytable1000.Fields!yearfrom.Value - 1
            cdt2 = Mytable1000.Fields!yearto.Value + 1
            Exit Sub

        ElseIf eventArgs.KeyCode = Keys.F3 Then
            ' F3 saves the current column order under the form caption; F4 below restores it.
            Call Sk_SaveReportDefColPosOnDgv(Me.Text, Me.dg, G_Con, "", False)
            Exit Sub
        ElseIf eventArgs.KeyCode = Keys.F4 Then ' Change Column Position
            Call Sk_GetReportDefColPosOnDgv(Me.Text, Me.dg, G_Con)
            Exit Sub
        End If
        Exit Sub
ERR_Renamed:
        MsgBox(Err.Description)
        Resume Next
    End Sub

    ''' <summary>
    ''' Builds the favourite and frequent menu lists for this form; errors are ignored so a menu
    ''' failure does not stop loading.
    ''' </summary>
    Private Sub LoadMenujk()
        On Error Resume Next
        Call MakeFavoriteMenujk(mnuFavorite, mnuFav1, Me)
        Call MakeFrequentMenujk(mnuFrequent, mnuFre1, Me, True, 0)
    End Sub
    Private Sub Form11_Load(eventSender As Object, eventArgs As EventArgs) Handles Me.Load
        Dim FillSectionwise As Integer
        Dim Authentication As Object
        Dim SSWd1 As String
        Dim Sswd As Integer
        Dim Percentage As Double
        Dim Component11 As Object
        On Error Resume Next

        Call LoadMenujk()

        MDIForm1.Text = My.Application.Info.Title & " ( " + Mytable1000.Fields!companyinfo.Value + " )"

        GrdPrint = 0
        KeyPreview = True
        GrdPrintnew = 0
        ' A nonzero group for the logged-in operator makes the operator-menu loader apply that
        ' operator's rights to this form.
        Authentication = jk_Return_Group(LoginOperator)
        If Authentication <> 0 Then
            Call PmsUserRightsNet4.Sk_ModOperator.SK_LoadOperatorMenu(LoginOperator, Me, G_Con)
        End If
        '  '   //------- for setting default date as today's date
        If Not (IsDate(cdt1)) Or CStr(cdt1) = "12:00:00 AM" Then
            cdt1 = Format(Today, "dd/MM/yyyy")
            cdt2 = Format(Today, "dd/MM/yyyy")
        End If

        UseDate1.Text = cdt1
        UseDate2.Text = cdt2

        Dim Dalta As Double, TwipXep As Object
        ' VB6 PixelsToTwipsX divided by TwipsPerPixelX gives the screen width back in pixels. The
        ' grid grows by the percentage that width exceeds 800, for example 1280 gives 1280*100/800
        ' = 160, so Dalta is 60 and a 1000-wide grid becomes 1600 minus the toolbar width.
        If (Not (VB6.PixelsToTwipsX(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width) / VB6.TwipsPerPixelX = 800) And Not (VB6.PixelsToTwipsY(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height) / VB6.TwipsPerPixelY = 600)) Or VB6.PixelsToTwipsX(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width) / VB6.TwipsPerPixelX > 800 Then
            TwipXep = VB6.PixelsToTwipsX(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width) / VB6.TwipsPerPixelX
            Dalta = (TwipXep * 100) / 800
            Dalta = Dalta - 100
            dg.Width = dg.Width + (dg.Width * Dalta / 100) - ToolBar.Width
            lblGSTR.Width = dg.Width
            ' Keeps Frame2 aligned with the new right edge of the grid.
            Frame2.Location = New Point(dg.Width - Frame2.Width + 20, Frame2.Location.Y)
        End If
        Call asResizeForm(Me, True, 0, 0)

        '  '   //// below code for PMS-7484
        If LastServerDetectDays > 97 And LastServerDetectDays <= 104 Then
        ElseIf LastServerDetectDays >= 105 And LastServerDetectDays <= 112 Then
        ElseIf LastServerDetectDays >= 113 And LastServerDetectDays <= 120 Then
        ElseIf LastServerDetectDays > 120 Then
        End If

        If pmsLicenseExpired = True Then

        End If

Form11_Load_Exit:
    End Sub
    ''' <summary>
    ''' After the range dialog closes, the form switches to the universal report period and shows
    ''' that with the check mark.
    ''' </summary>
    Public Sub PopupMenuChangeDate_Click(eventSender As Object, eventArgs As EventArgs) Handles PopupMenuChangeDate.Click
        On Error Resume Next
        Call Get_Dialog(0, 0, 0, 0, "report.date-range", "")
        UseReportDateUniv = True
        PopupMenuCurrentReportPeriod.Checked = True
    End Sub
    ''' <summary>
    ''' The check mark always mirrors UseReportDateUniv, and each click flips both.
    ''' </summary>
    Public Sub PopupMenuCurrentReportPeriod_Click(eventSender As Object, eventArgs As EventArgs) Handles PopupMenuCurrentReportPeriod.Click
        On Error Resume Next
        If Not PopupMenuCurrentReportPeriod.Checked Then
            UseReportDateUniv = True
            PopupMenuCurrentReportPeriod.Checked = True
        Else
            UseReportDateUniv = False
            PopupMenuCurrentReportPeriod.Checked = False
        End If
    End Sub
    ''' <summary>
    ''' Checking raises NewWinFlag by one, and unchecking resets it to zero rather than
    ''' decrementing.
    ''' </summary>
    Public Sub PopupMenuOpenNew_Click(eventSender As Object, eventArgs As EventArgs) Handles PopupMenuOpenNew.Click
        On Error Resume Next
        If Not PopupMenuOpenNew.Checked Then
            NewWinFlag = NewWinFlag + 1
            PopupMenuOpenNew.Checked = True
        Else
            NewWinFlag = 0
            PopupMenuOpenNew.Checked = False
        End If
    End Sub
    ''' <summary>
    ''' In a DataGridView, unfreezing a column also unfreezes the columns after it, so clearing
    ''' column 0 releases every frozen column.
    ''' </summary>
    Public Sub PopupMenuUnfreeze_Click(eventSender As Object, eventArgs As EventArgs) Handles PopupMenuUnfreeze.Click
        On Error Resume Next
        dg.Columns(0).Frozen = True
        dg.Columns(0).Frozen = False
    End Sub
    ''' <summary>
    ''' Reformats the shared dates as dd/MM/yyyy on every tick, so the boxes show cdt1/cdt2 whatever
    ''' was last typed.
    ''' </summary>
    Private Sub Timer1_Tick(eventSender As Object, eventArgs As EventArgs) Handles Timer1.Tick
        On Error Resume Next
        UseDate1.Text = Format(cdt1, "dd/MM/yyyy")
        UseDate2.Text = Format(cdt2, "dd/MM/yyyy")
    End Sub
    Private Sub UseDate1_Enter(eventSender As Object, eventArgs As EventArgs) Handles UseDate1.Enter
        On Error Resume Next
        UseDate1.SelectAll()
    End Sub
    ''' <summary>
    ''' Enter is turned into Tab so focus leaves the box and UseDate1_Leave validates the date.
    ''' </summary>
    Private Sub UseDate1_KeyPress(eventSender As Object, eventArgs As KeyPressEventArgs) Handles UseDate1.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        On Error Resume Next
        If KeyAscii = 13 Then
            SendKeys.Send("{Tab}")
        End If
    End Sub
    Private Sub UseDate1_Leave(eventSender As Object, eventArgs As EventArgs) Handles UseDate1.Leave
        Dim tmpdate As Date
        On Error Resume Next
        Dim cancel1 As Boolean
        Dim Timeinfo As Date
        ' A blank mask resets the start to the year start. A date outside yearfrom..yearto beeps
        ' ten times and refocuses, leaving cdt1 unchanged.
        If DateFormatDllClass1_definst.IsMaskDateBlank(UseDate1) = False Then
            tmpdate = VB6.Format(UseDate1.Text, "DD/MM/YYYY")
            If tmpdate < Mytable1000.Fields!yearfrom.Value Or tmpdate > Mytable1000.Fields!yearto.Value Then
                Dim sa As Short
                For sa = 1 To 10
                    Beep()
                Next sa
                UseDate1.Focus()
            Else
                cdt1 = tmpdate
            End If
        Else
            cdt1 = Mytable1000.Fields!yearfrom.Value
        End If
    End Sub
    Private Sub UseDate2_Enter(eventSender As Object, eventArgs As EventArgs) Handles UseDate2.Enter
        On Error Resume Next
        UseDate2.SelectAll()
    End Sub
    ''' <summary>
    ''' Validates the end date only on Enter, before UseDate2_KeyPress sends Tab. It compares
    ''' against the text in UseDate1, not cdt1.
    ''' </summary>
    Private Sub UseDate2_KeyDown(eventSender As Object, eventArgs As KeyEventArgs) Handles UseDate2.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Dim Cancel As Boolean
        On Error Resume Next
        If KeyCode = 13 Then
            If DateFormatDllClass1_definst.IsMaskDateBlank(UseDate2) = False Then
                Dim tmpdate, tmpdate1 As Date
                tmpdate = VB6.Format(UseDate1.Text, "DD/MM/YYYY")
                tmpdate1 = VB6.Format(UseDate2.Text, "DD/MM/YYYY")
                ' An end date before the start is rejected with a message, and cdt2 keeps its old
                ' value.
                If tmpdate1 < tmpdate Then
                    MsgBox("           !! Error !!          " & vbCr & "End Date is Less Than Start Date")
                    UseDate2.Focus()
                    Exit Sub
                End If
                If tmpdate1 < Mytable1000.Fields!yearfrom.Value Or tmpdate1 > Mytable1000.Fields!yearto.Value Then
                    Dim SA As Short
                    For SA = 1 To 10
                        Beep()
                    Next SA
                    MsgBox("Range Out From " & vbCr & "Current Fin. Year")
                    ' An end date outside the financial year is replaced in the box by yearto, but
                    ' cdt2 is not updated here.
                    UseDate2.Text = VB6.Format((Mytable1000.Fields!yearto.Value), "dd/MM/yyyy")
                    UseDate2.Focus()
                    Exit Sub
                Else
                    cdt2 = tmpdate1
                End If
            Else
                ' A blank end box falls back to the year end.
                cdt2 = Mytable1000.Fields!yearto.Value
            End If
        End If
    End Sub
    Private Sub UseDate2_KeyPress(eventSender As Object, eventArgs As KeyPressEventArgs) Handles UseDate2.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        On Error Resume Next
        If KeyAscii = 13 Then
            SendKeys.Send("{Tab}")
        End If
    End Sub
    ''' <summary>
    ''' A named selection enables make-default and loads that saved layout with mode 1. An empty
    ''' selection disables make-default and reloads with mode 0.
    ''' </summary>
    Private Sub ColReportSavedBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ColReportSavedBox.SelectedIndexChanged
        Dim ss As String = Me.Text
        If ColReportSavedBox.Text.Trim().Length > 0 Then
            SettingMakeDefault.Enabled = True
            Call JK_GetReportDefColPosCustomizeOnDgv(ss, Me.dg, G_Con, 1, ColReportSavedBox.Text)
        Else
            SettingMakeDefault.Enabled = False
            ss = Me.Text
            Call JK_GetReportDefColPosCustomizeOnDgv(ss, Me.dg, G_Con, 0, ColReportSavedBox.Text.Trim())
        End If
    End Sub
    ''' <summary>
    ''' Saved layouts are keyed by the caption, so a caption change invalidates the listed names and
    ''' the list is cleared.
    ''' </summary>
    Private Sub Form11_TextChanged(sender As Object, e As EventArgs) Handles Me.TextChanged
        On Error Resume Next
        ColReportSavedBox.Items.Clear()
        SettingMakeDefault.Enabled = False
        ColReportSavedBox.Enabled = True
    End Sub
    ''' <summary>
    ''' Deletion is refused while the make-default box is checked, so a default layout cannot be
    ''' removed directly.
    ''' </summary>
    Private Sub DelSetting_Click(sender As Object, e As EventArgs) Handles DelSetting.Click
        On Error Resume Next
        Dim PmsRno As Long
        Dim PmsFN As String = ""
        Dim Pmsa As String = ""
        Dim PmsReset1 As Integer = 0
        If Me.SettingMakeDefault.CheckState = CheckState.Checked Then
            MsgBox("Please unchecked make default setting first. ", MsgBoxStyle.Information, "PMS")
        Else
            Pmsa = Me.ColReportSavedBox.SelectedItem.ToString.Trim()
            If Pmsa = "" Then
                MsgBox("Please select any Saved Setting " & vbCrLf & "to perform delete operation.", MsgBoxStyle.Information, "PMS")
            Else
                Dim ss As MsgBoxResult = MsgBox("Delete selected setting." & Chr(13) & "Are You Sure ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question)
                If ss = MsgBoxResult.No Then
                    Exit Sub
                End If
                PmsFN = Me.ColReportSavedBox.SelectedItem.ToString.Trim()
                Pmsa = Me.Text
                ' The grid is reloaded in mode 0 before the saved layout is deleted, so the layout
                ' being removed is no longer the one in view.
                Call JK_GetReportDefColPosCustomizeOnDgv(Pmsa, Me.dg, G_Con, 0, ColReportSavedBox.Text.Trim())
                ColReportSavedBox.Items.RemoveAt(ColReportSavedBox.SelectedIndex)
                Dim rs1 As ADODB.Recordset
                rs1 = New ADODB.Recordset
                ' Matches rows for this caption whose xreportname equals the selected name, using
                ' reportname when xreportname is null; doubling quotes keeps names containing
                ' apostrophes valid in the SQL.
                rs1.Open("delete * From Report Where reportname = '" & Replace(LTrim(RTrim(Pmsa.Trim())), "'", "''") & "' and iif(isnull(xreportname),reportname,xreportname)='" & Replace(LTrim(RTrim(PmsFN)), "'", "''") & "'", G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockUnspecified)
                rs1.Close()
                ' Once the last saved name is removed, the controls return to their initial state.
                If ColReportSavedBox.Items.Count = 0 Then
                    Me.ColReportSavedBox.Enabled = True
                    Me.ColReportSavedBox.Items.Clear()
                    Me.SettingMakeDefault.Enabled = False
                    Me.SettingMakeDefault.CheckState = CheckState.Unchecked

                End If
                Me.ColReportSavedBox.Text = ""
            End If
        End If
    End Sub
    ''' <summary>
    ''' The check state is flipped in code, and while checked the combo box is locked so the chosen
    ''' default cannot change under it.
    ''' </summary>
    Private Sub SettingMakeDefault_Click(sender As Object, e As EventArgs) Handles SettingMakeDefault.Click
        On Error Resume Next
        Dim PmsFy As Boolean = False
        Dim PmsReset As Integer = 0
        If Me.SettingMakeDefault.CheckState = CheckState.Unchecked Then
            Me.SettingMakeDefault.CheckState = CheckState.Checked
        Else
            Me.SettingMakeDefault.CheckState = CheckState.Unchecked
        End If
        If Me.SettingMakeDefault.CheckState = CheckState.Checked Then
            PmsFy = True
            Me.ColReportSavedBox.Enabled = False
        Else
            PmsFy = False
            Me.ColReportSavedBox.Enabled = True
        End If
        Dim rs1 As ADODB.Recordset
        rs1 = New ADODB.Recordset
        rs1.Open("Select reportname, xreportname, Defaultapply From Report Where reportname = '" & Replace(LTrim(RTrim(Me.Text.Trim())), "'", "''") & "'", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
        PmsReset = rs1.RecordCount
        If PmsReset > 0 Then
            ' Every row for this report is rewritten, with the selected name getting the new flag
            ' and all others False, so at most one layout per report is marked default.
            While rs1.EOF = False
                If Me.ColReportSavedBox.Text.Trim.Equals(rs1.Fields("xreportname").Value.ToString.Trim) Then
                    rs1.Fields("Defaultapply").Value = PmsFy
                Else
                    rs1.Fields("Defaultapply").Value = False
                End If
                rs1.MoveNext()
            End While
        End If
        If PmsReset > 0 Then rs1.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
        If PmsReset > 0 Then rs1.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
        rs1.Close()
    End Sub
    Private Sub Form11_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        On Error Resume Next
        Dim A As Object
        Dim IsMailClosed, DontOpen As Boolean
        IsMailClosed = False
        DontOpen = False
        ' During drill-down, an empty stack ends drill-down, and a non-empty stack sets DontOpen.
        ' MenuDisp is reset only when neither drill-down nor DontOpen remains.
        If drildownvar = True Then
            If upstackmodify = True And DispStack > 0 Then
            End If
            If DispStack <= 0 And Not IsMailClosed Then drildownvar = False : DontOpen = False
            If DispStack > 0 Then DontOpen = True
        End If
        If Not DontOpen And Not drildownvar Then MenuDisp = 0
        If (Me.ToolStripContainer1 IsNot Nothing) Then
            ' ToList takes a copy first, because disposing a hosted print dialog removes it from
            ' the Controls collection being enumerated.
            For Each A In Me.ToolStripContainer1.ContentPanel.Controls.OfType(Of PrintDialog)().ToList()
                A.[Close]()
                A.[Dispose]()
            Next
        End If
    End Sub
    ''' <summary>
    ''' Hides the right toolbar panel and gives its width back to the grid, and the GSTR label
    ''' follows the grid width.
    ''' </summary>
    Private Sub ToolStripBtnClose_Click(sender As Object, e As EventArgs) Handles ToolStripBtnClose.Click
        On Error Resume Next
        Me.ToolStripContainer1.RightToolStripPanel.Visible = False
        dg.Width = dg.Width + Me.ToolBar.Width
        lblGSTR.Width = dg.Width
    End Sub
End Class
