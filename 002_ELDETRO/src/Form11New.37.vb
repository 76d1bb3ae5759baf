' Handles keyboard, mouse, menu and timer events for a report form built around an MSHFlexGrid and
' two date boxes that hold the shared report period. Grid keys auto-size a column, print, save or
' reload column positions, and freeze leading columns. Selection events paint the cursor cell
' lime, while Enter and Space toggle red or magenta marks. The date boxes check typed dates
' against the financial year bounds in pms.Mytable1000 and write them to pms.cdt1 and pms.cdt2,
' which a timer copies back into the boxes. Two report menu handlers run a report into this form
' or into a new instance, depending on NewWinFlag. They copy the returned array into
' pms.DispRecord and reset pms.cdt1 and pms.cdt2 from dates stored in that array's current row.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Drawing
Imports Microsoft.VisualBasic.Compatibility
Partial Friend Class Form11New
	Inherits System.Windows.Forms.Form
	Implements IAnalyticsReportHost

    ''' <summary>
    ''' Dispatches grid shortcuts: Ctrl+D sizes the current column, Ctrl+P prints, F3 and F4 save
    ''' and reload the column layout, and Left/Right arrows freeze or unfreeze leading columns.
    ''' Because of On Error Resume Next, any step that fails is skipped and the handler carries on.
    ''' </summary>
    Private Sub MSHFlexGrid1_KeyDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyDownEvent) Handles MSHFlexGrid1.KeyDownEvent
        On Error Resume Next
        Dim LCol, a, i As Integer
        Dim LN As Integer
        Dim Sel As Integer = 1
        On Error Resume Next
        ''------------ Column Auto Size
        If eventArgs.keyCode = Keys.D And eventArgs.shift = VB6.ShiftConstants.CtrlMask Then
            LN = MSHFlexGrid1.Rows
            LCol = MSHFlexGrid1.Col
            a = 0
            i = 1
            ' i starts at 1, so a column of blank cells still gets one character of width.
            For a = 0 To LN
                ''----Find max line length for this column
                If Len(LTrim(RTrim(MSHFlexGrid1.TextMatrix(a, LCol)))) > i Then
                    i = Len(LTrim(RTrim(MSHFlexGrid1.TextMatrix(a, LCol))))
                End If
            Next
            ' Width is 135 units per character of the longest trimmed cell: a longest entry of 12
            ' characters gives 1620.
            i = i * 135
            MSHFlexGrid1.ColWidth(LCol) = i
        Else
            ''------------Print Record If Ctrl-P
            If eventArgs.KeyCode = Keys.P And eventArgs.Shift = VB6.ShiftConstants.CtrlMask Then
                PmsUtl.PrintRecordFromReport(Me.MSHFlexGrid1)
            Else
                ''-------------save header position
                If eventArgs.KeyCode = Keys.F3 Then
                    ' The layout is stored under the form caption through pms.G_Con, so forms with
                    ' different captions keep separate layouts; F4 reads back the layout for the
                    ' same caption.
                    Sk_ModSplitgrid.Sk_SaveReportDefColPos(Me.Text, Me.MSHFlexGrid1, pms.G_Con, "", False)
                Else
                    ''-------------Reload header position
                    If eventArgs.KeyCode = Keys.F4 Then
                        Sk_ModSplitgrid.Sk_GetReportDefColPos(Me.Text, Me.MSHFlexGrid1, pms.G_Con)
                    Else
                        ''------------Freeze Column If right or Left Arrow Is PRESSED
                        If eventArgs.KeyCode = Keys.Left Or eventArgs.KeyCode = Keys.Right Then
                            LCol = MSHFlexGrid1.Col
                            ' Sel is the number of leading columns to freeze: 2 when the top-left
                            ' header contains NO, PRODUCT, PARTY, PCODE or NAME (a substring
                            ' match, so "SNO" or "PARTY NAME" count), otherwise 1.
                            If MSHFlexGrid1.TextMatrix(0, 0).ToUpper().Contains("NO") Or MSHFlexGrid1.TextMatrix(0, 0).ToUpper().Contains("PRODUCT") Or MSHFlexGrid1.TextMatrix(0, 0).ToUpper().Contains("PARTY") Or MSHFlexGrid1.TextMatrix(0, 0).ToUpper().Contains("PCODE") Or MSHFlexGrid1.TextMatrix(0, 0).ToUpper().Contains("NAME") Then
                                Sel = 2
                            Else
                                Sel = 1
                            End If
                            ' Pressing Right while on column Sel freezes the Sel leading columns,
                            ' e.g. Sel 2 with the cursor on column 2.
                            If eventArgs.keyCode = Keys.Right And LCol = Sel Then
                                MSHFlexGrid1.FixedCols = Sel
                                If Sel = 1 Then
                                    MSHFlexGrid1.ColAlignmentFixed(0) = 1
                                Else
                                    ' The first assignment is overwritten at once, so column 0's
                                    ' fixed alignment ends as 2 when two columns are frozen and 1
                                    ' when one is.
                                    MSHFlexGrid1.ColAlignmentFixed(0) = 1
                                    MSHFlexGrid1.ColAlignmentFixed(0) = 2
                                End If
                            Else
                                ' Any other arrow press unfreezes when the cursor is at or left of
                                ' column Sel, and keeps Sel columns frozen when it is further
                                ' right; e.g. Left from column 2 with Sel 2 sets FixedCols to 0.
                                If LCol <= Sel Then
                                    MSHFlexGrid1.FixedCols = 0
                                Else
                                    MSHFlexGrid1.FixedCols = Sel
                                    If Sel = 1 Then
                                        MSHFlexGrid1.ColAlignmentFixed(0) = 1
                                    Else
                                        MSHFlexGrid1.ColAlignmentFixed(0) = 1
                                        MSHFlexGrid1.ColAlignmentFixed(0) = 2
                                    End If
                                End If
                            End If
                            ' Runs after every Left or Right press, whether or not the frozen
                            ' columns changed.
                            MSHFlexGrid1.SelectionMode = 0
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter toggles a red mark and Space a magenta mark, switching between that colour and white;
    ''' a cell of any other colour, such as the lime cursor cell, is left as it is.
    ''' </summary>
    Private Sub MSHFlexGrid1_KeyPressEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent) Handles MSHFlexGrid1.KeyPressEvent
        Dim colVar, rowVar As Object
        Dim LtrCol, LtrRow, LtrNewRow As Object
        On Error Resume Next
        If eventArgs.KeyAscii = Keys.Enter Then
            ''============ Mark row
            LtrNewRow = LtrNewRow + 1
            LtrCol = MSHFlexGrid1.Col
            LtrRow = MSHFlexGrid1.Row
            colVar(LtrNewRow) = LtrCol
            ' The current row is set to 1 before the colour test, so the toggle reads and writes
            ' the cell in row 1 of the current column.
            MSHFlexGrid1.Row = 1
            ''-----------if red then white
            If MSHFlexGrid1.CellBackColor.Equals(Color.Red) Then
                MSHFlexGrid1.CellBackColor = ColorTranslator.FromOle(16777215)
            Else
                ''-----------If White, then red
                If ColorTranslator.ToOle(MSHFlexGrid1.CellBackColor) = 16777215 Then
                    MSHFlexGrid1.CellBackColor = Color.Red
                End If
            End If
            ''============ Mark row
        Else
            If eventArgs.keyAscii = Keys.Space Then
                ''===========Mark Row
                LtrNewRow = LtrNewRow + 1
                LtrCol = MSHFlexGrid1.Col
                LtrRow = MSHFlexGrid1.Row
                rowVar(LtrNewRow) = LtrCol
                ' Same row move as the Enter branch, so the magenta toggle also acts on row 1 of
                ' the current column.
                MSHFlexGrid1.Row = 1
                ''-----------if mege then white
                If MSHFlexGrid1.CellBackColor.Equals(Color.Magenta) Then
                    MSHFlexGrid1.CellBackColor = ColorTranslator.FromOle(16777215)
                Else
                    ''-----------If White, then mege
                    If ColorTranslator.ToOle(MSHFlexGrid1.CellBackColor) = 16777215 Then
                        MSHFlexGrid1.CellBackColor = Color.Magenta
                    End If
                End If
                ''============ Mark row
            End If
        End If
    End Sub

    ''' <summary>
    ''' With SelChange this gives a moving highlight: SelChange paints a white cell lime when the
    ''' cursor lands on it, and LeaveCell turns lime back to white when it leaves. Rows 0 and 1 are
    ''' never painted, and red or magenta marks are not touched.
    ''' </summary>
    Public Sub MSHFlexGrid1_LeaveCell(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.LeaveCell
        On Error Resume Next
        If (MSHFlexGrid1.Row > 1) Then
            If (MSHFlexGrid1.CellBackColor.Equals(Color.Lime)) Then
                ''-----------Then Change to White
                MSHFlexGrid1.CellBackColor = Color.White
            End If
        End If
    End Sub

    Private Sub MSHFlexGrid1_MouseDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_MouseDownEvent) Handles MSHFlexGrid1.MouseDownEvent
        On Error Resume Next
        ' Only a left press on header row 0 starts a drag; the column index is sent as text and
        ' also kept in intDragColumn.
        If eventArgs.Button = VB6.MouseButtonConstants.LeftButton And MSHFlexGrid1.MouseRow = 0 Then
            MSHFlexGrid1.AllowDrop = True
            intDragColumn = MSHFlexGrid1.MouseCol
            MSHFlexGrid1.DoDragDrop(intDragColumn.ToString, DragDropEffects.Copy Or DragDropEffects.Scroll)
        End If
    End Sub

    Private Sub MSHFlexGrid1_SelChange(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.SelChange
        On Error Resume Next
        If (MSHFlexGrid1.Row > 1) Then
            If MSHFlexGrid1.CellBackColor.Equals(Color.White) Then
                ''-----------Then Change to Lime Green
                MSHFlexGrid1.CellBackColor = Color.Lime
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the date-range dialog, then turns the shared report period on and ticks the menu item
    ''' so the check mark matches pms.UseReportDateUniv.
    ''' </summary>
    Public Sub PopupMenuChangeDate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles PopupMenuChangeDate.Click
        On Error Resume Next
        Module2.Get_Dialog(0, 0, 0, 0, "report.date-range", "")
        pms.UseReportDateUniv = True
        Me.PopupMenuCurrentReportPeriod.Checked = True

    End Sub

    Public Sub PopupMenuCurrentReportPeriod_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles PopupMenuCurrentReportPeriod.Click
        On Error Resume Next
        ' The flag and check mark always change together, so the tick shows whether the
        ' pms.UseReportDateUniv value passed to the reports is on.
        If Me.PopupMenuCurrentReportPeriod.Checked = False Then
            pms.UseReportDateUniv = True
            Me.PopupMenuCurrentReportPeriod.Checked = True
        Else
            pms.UseReportDateUniv = False
            Me.PopupMenuCurrentReportPeriod.Checked = False
        End If
    End Sub

    Public Sub PopupMenuOpenNew_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles PopupMenuOpenNew.Click
        On Error Resume Next
        ' Checking raises NewWinFlag above zero and unchecking resets it to 0; the report menu
        ' handlers open a new Form11New only while it is above zero.
        If Me.PopupMenuOpenNew.Checked = False Then
            NewWinFlag = NewWinFlag + 1
            Me.PopupMenuOpenNew.Checked = True
        Else
            NewWinFlag = 0
            Me.PopupMenuOpenNew.Checked = False
        End If

    End Sub

    Public Sub PopupMenuUnfreeze_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles PopupMenuUnfreeze.Click
        On Error Resume Next
        Me.MSHFlexGrid1.FixedCols = 0
    End Sub

    ''' <summary>
    ''' Each tick rewrites both boxes from pms.cdt1 and pms.cdt2 as dd/MM/yyyy, so the boxes follow
    ''' the shared dates, including those set by the report handlers.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
        On Error Resume Next
        UseDate1.Text = VB6.Format(pms.cdt1, "dd/MM/yyyy")
        UseDate2.Text = VB6.Format(pms.cdt2, "dd/MM/yyyy")
    End Sub

    Private Sub UseDate1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles UseDate1.Enter
        On Error Resume Next
        Me.UseDate1.SelectAll()
    End Sub

    Private Sub UseDate1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles UseDate1.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        On Error Resume Next
        ' Enter is turned into Tab so focus moves on and the Leave handler runs the date check.
        If KeyAscii = 13 Then SendKeys.Send("{Tab}")
    End Sub

    Private Sub UseDate1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles UseDate1.Leave
        Dim cDate1 As Date
        On Error Resume Next
        ' A non-blank date is read as day/month/year and must lie within yearfrom..yearto of
        ' pms.Mytable1000. Outside that range the box beeps ten times, takes focus back and leaves
        ' pms.cdt1 unchanged. A blank box resets pms.cdt1 to yearfrom.
        If (DateFormatDllClass1_definst.IsMaskDateBlank(UseDate1) = False) Then
            cDate1 = CDate(VB6.Format(UseDate1.Text, "DD/MM/YYYY"))

            If ((cDate1 < pms.Mytable1000.Fields("yearfrom").Value) Or (cDate1 > pms.Mytable1000.Fields("yearto").Value)) Then
                Dim I As Short
                For I = 1 To 10
                    Beep()
                Next
                Me.UseDate1.Focus()
                Exit Sub
            End If
            pms.cdt1 = CDate(cDate1)
        Else
            pms.cdt1 = pms.Mytable1000.Fields("yearfrom").Value
        End If
    End Sub

    Private Sub UseDate2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles UseDate2.Enter
        On Error Resume Next
        Me.UseDate2.SelectAll()
    End Sub

    Private Sub UseDate2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles UseDate2.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        Dim cDate1, cDate2 As Date
        Dim I As Short
        On Error Resume Next
        ' The check runs on Enter in KeyDown, before KeyPress turns the same Enter into Tab. The
        ' end date is compared with the text in UseDate1, not with pms.cdt1, so a 31/03 end before
        ' a 01/04 start of the same year is refused.
        If KeyCode = 13 Then
            If (DateFormatDllClass1_definst.IsMaskDateBlank(UseDate2) = False) Then
                cDate1 = CDate(VB6.Format(UseDate1.Text, "DD/MM/YYYY"))
                cDate2 = CDate(VB6.Format(UseDate2.Text, "DD/MM/YYYY"))
                If cDate2 < cDate1 Then
                    MsgBox("           !! Error !!          " & Chr(13) & "End Date is Less Than Start Date")
                    UseDate2.Focus()
                    Exit Sub
                End If
                ' An end date outside the financial year is replaced in the box by yearto, but
                ' pms.cdt2 is only set on the next Enter that passes both checks.
                If ((cDate2 < pms.Mytable1000.Fields("yearfrom").Value) Or (cDate2 > pms.Mytable1000.Fields("yearto").Value)) Then

                    For I = 1 To 10
                        Beep()
                    Next
                    MsgBox("Range Out From " & Chr(13) & "Current Fin. Year")
                    UseDate2.Text = VB6.Format(pms.Mytable1000.Fields("yearto").Value, "dd/MM/yyyy")
                    UseDate2.Focus()
                    Exit Sub
                End If

                pms.cdt2 = CDate(cDate2)
            Else
                ' A blank end date makes pms.cdt2 the end of the financial year.
                pms.cdt2 = pms.Mytable1000.Fields("yearto").Value
            End If
        End If
    End Sub

    Private Sub UseDate2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles UseDate2.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        On Error Resume Next
        If KeyAscii = 13 Then SendKeys.Send("{Tab}")
    End Sub

    ''' <summary>
    ''' Runs the product-wise detail report into a new Form11New when NewWinFlag &gt; 0. Otherwise
    ''' it runs into this form after clearing it and hiding Combo1 and Combo2. retval2("2") holds
    ''' the result grid and retval2("1") the row index.
    ''' </summary>
    Public Sub BillWiseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error Resume Next
        Dim SqlCode As Object
        Dim Sm, Sn As Object
        Dim tDate1, tDate2 As Date
        tDate1 = pms.cdt1
        tDate2 = pms.cdt2
        Dim ao As New DorlelioEssReportNet.ReportEssNet
        Dim frm1 As New Form11New
        Dim Fopn As New Form11New
        Dim RValues() As String
        Dim LFlag As Integer
        If NewWinFlag > 0 Then
            ' frm1 is replaced by Fopn, so the report goes to the second new instance.
            frm1 = Fopn
            pms.retval2 = ao.ProductWiseSaleReportDetail_Main(frm1, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            SqlCode = pms.retval2("2")
            ''=========LOAD THE ARRAY
            For Sm = LBound(SqlCode, 1) To UBound(SqlCode, 1)
                For Sn = LBound(SqlCode, 2) To UBound(SqlCode, 2)
                    pms.DispRecord(Sm, Sn) = SqlCode(Sm, Sn)
                Next Sn
            Next Sm
            frm1.MSHFlexGrid1.Focus()
        Else
            Call Form11Clear()
            Me.Combo1.Visible = False
            Me.Combo2.Visible = False
            pms.retval2 = ao.ProductWiseSaleReportDetail_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            SqlCode = pms.retval2("2")
            ''=========LOAD THE ARRAY
            For Sm = LBound(SqlCode, 1) To UBound(SqlCode, 1)
                For Sn = LBound(SqlCode, 2) To UBound(SqlCode, 2)
                    pms.DispRecord(Sm, Sn) = SqlCode(Sm, Sn)
                Next Sn
            Next Sm

            Me.MSHFlexGrid1.Focus()
        End If
        ' retval2("1") becomes both pms.DispStack and the row LFlag, whose stored dates become the
        ' shared period.
        pms.DispStack = pms.retval2("1")
        LFlag = CInt(pms.retval2("1"))
        ' The second "|DORLELIO|" piece of column 0 is a column index. The start date is in that
        ' column and the end date in the next. For example, "5" reads columns 5 and 6.
        RValues = VB.Split(pms.DispRecord(LFlag, 0), "|DORLELIO|")
        tDate1 = pms.DispRecord(LFlag, RValues(1))
        tDate2 = pms.DispRecord(LFlag, RValues(1) + 1)
        pms.cdt1 = tDate1
        pms.cdt2 = tDate2
        ' The display board is set up on whichever form received the report.
        Call Sk_ModSplitgrid.JK_SettingDisplayBoard(VB.IIf(NewWinFlag > 0, frm1, Me), 0)
    End Sub

    ''' <summary>
    ''' Same flow as BillWiseToolStripMenuItem_Click, but it runs the product-party analysis report
    ''' instead.
    ''' </summary>
    Public Sub PartyWiseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error Resume Next
        Dim SqlCode As Object
        Dim Sm, Sn As Object
        Dim tDate1, tDate2 As Date
        tDate1 = pms.cdt1
        tDate2 = pms.cdt2
        Dim ao As New DorlelioEssReportNet.ReportEssNet
        Dim frm1 As New Form11New
        Dim Fopn As New Form11New
        Dim RValues() As String
        Dim LFlag As Integer
        If NewWinFlag > 0 Then
            frm1 = Fopn
            pms.retval2 = ao.AnalysisProductParty_Main(frm1, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            SqlCode = pms.retval2("2")
            ''=========LOAD THE ARRAY
            For Sm = LBound(SqlCode, 1) To UBound(SqlCode, 1)
                For Sn = LBound(SqlCode, 2) To UBound(SqlCode, 2)
                    pms.DispRecord(Sm, Sn) = SqlCode(Sm, Sn)
                Next Sn
            Next Sm
            frm1.MSHFlexGrid1.Focus()
        Else
            Call Form11Clear()
            Me.Combo1.Visible = False
            Me.Combo2.Visible = False
            pms.retval2 = ao.AnalysisProductParty_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            SqlCode = pms.retval2("2")
            ''=========LOAD THE ARRAY
            For Sm = LBound(SqlCode, 1) To UBound(SqlCode, 1)
                For Sn = LBound(SqlCode, 2) To UBound(SqlCode, 2)
                    pms.DispRecord(Sm, Sn) = SqlCode(Sm, Sn)
                Next Sn
            Next Sm
            Me.MSHFlexGrid1.Focus()
        End If
        pms.DispStack = pms.retval2("1")
        LFlag = CInt(pms.retval2("1"))
        ' Recovers the period from row LFlag exactly as the bill-wise handler does: the column
        ' named in the second piece of column 0, and the one after it.
        RValues = VB.Split(pms.DispRecord(LFlag, 0), "|DORLELIO|")
        tDate1 = pms.DispRecord(LFlag, RValues(1))
        tDate2 = pms.DispRecord(LFlag, RValues(1) + 1)
        pms.cdt1 = tDate1
        pms.cdt2 = tDate2
        Call Sk_ModSplitgrid.JK_SettingDisplayBoard(VB.IIf(NewWinFlag > 0, frm1, Me), 0)
    End Sub
End Class
