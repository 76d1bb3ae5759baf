' Drives a report window whose results sit in the flex grid MSHFlexGrid1, reacting to keys,
' buttons and menu items. Pressing Enter in a combo resets the grid to two rows and focuses its
' first data cell, while the buttons pop the drill-down stack or close the form, open print and
' toolbar windows tied to the grid, or sort it. Form-level keys print, export to Excel, set a menu
' code or open a calculator, and Load sets captions, operator menus and layout. State is shared
' through module pms (MenuDisp, drildownvar, chkvar, cdt1 and cdt2) and the form's dispstack
' counter, which Command1 lowers one level per click. Many menu items show a message naming a new
' menu path, and the check-list item fills this form or a fresh Form111 through an external report
' object.
#Region "Imports Directives"
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Net.Http
Imports Newtonsoft.Json
Imports Microsoft.VisualBasic.Compatibility
Imports System.Data.OleDb
#End Region

Partial Friend Class Form111
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' These controls are declared WithEvents so Handles clauses can bind them, and ComboBox1 is
    ''' listed in Combo1_KeyPress's Handles clause, so both combos share that Enter logic.
    ''' </summary>
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Public WithEvents SettingBox As System.Windows.Forms.GroupBox
    Public WithEvents DelSetting As System.Windows.Forms.Button
    Public WithEvents SettingMakeDefault As System.Windows.Forms.CheckBox
    Public WithEvents ColReportSavedBox As System.Windows.Forms.CheckedListBox

    'NewWinFlag ->NEW WINDOW FLAG
    'dispstack->FOR DECIDING THE VALUE OF stk FOR STACK STRUCTURE

    Private Sub Combo1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Combo1.KeyPress, ComboBox1.KeyPress
        ' With Resume Next any failing grid or focus call is skipped and the handler carries on,
        ' so a failure never stops the key from being processed.
        On Error Resume Next
        ' KeyAscii mirrors the VB6 key-press pattern: it is written back to KeyChar at exit_sub,
        ' and a value of 0 marks the key as handled. Here it is never changed, so the same
        ' character goes back.
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        ' While Combo2 is on screen every key is redirected, focus moves to Combo2 and the jump to
        ' exit_sub leaves the grid untouched.
        If Combo2.Visible Then
            Combo2.Focus()
            GoTo exit_sub
        End If
        ' Enter (13) first clears the grid structure and leaves two rows, the header and one empty
        ' data row, before the menu code in pms.Menu_Renamed is tested.
        If KeyAscii = 13 Then
            MSHFlexGrid1.ClearStructure()
            MSHFlexGrid1.Rows = 2
            ' Each listed menu code jumps to error_on_flag, and a code matching none falls through
            ' to the same label, so every Enter ends at the focus step. A code that needs other
            ' behaviour must get its own statements before the label.
            If pms.Menu_Renamed = 11498 Then
                GoTo error_on_flag
            End If
            If pms.Menu_Renamed = 11193 Then
                GoTo error_on_flag
            End If
            If pms.Menu_Renamed = 20592 Then
                GoTo error_on_flag
            End If
            If pms.Menu_Renamed = 1111 Then
                GoTo error_on_flag
            End If
            If pms.Menu_Renamed = 1112 Then
                GoTo error_on_flag
            End If
            If pms.Menu_Renamed = 1113 Then
                GoTo error_on_flag
            End If
            If pms.Menu_Renamed = 1115 Then
                GoTo error_on_flag
            End If
            If pms.Menu_Renamed = 1123 Then
                GoTo error_on_flag
            End If
            If pms.Menu_Renamed = 1126 Then
                GoTo error_on_flag
            End If
            If pms.Menu_Renamed = 1129 Then
                GoTo error_on_flag
            End If
            If pms.Menu_Renamed = 1134 Then
                GoTo error_on_flag
            End If
            If pms.Menu_Renamed = 1136 Then
                GoTo error_on_flag
            End If
            If pms.Menu_Renamed = 1137 Then
                GoTo error_on_flag
            End If
            If pms.Menu_Renamed = 1139 Then
                GoTo error_on_flag
            End If
            If pms.Menu_Renamed = 1140 Then
                GoTo error_on_flag
            End If
            If pms.Menu_Renamed = 1142 Then
                GoTo error_on_flag
            End If
            If pms.Menu_Renamed = 1143 Then
                GoTo error_on_flag
            End If
            If pms.Menu_Renamed = 1145 Then
                GoTo error_on_flag
            End If
            If pms.Menu_Renamed = 1146 Then
                GoTo error_on_flag
            End If
            If pms.Menu_Renamed = 1148 Then
                GoTo error_on_flag
            End If
            If pms.Menu_Renamed = 1151 Then
                GoTo error_on_flag
            End If
            If pms.Menu_Renamed = 1152 Then
                GoTo error_on_flag
            End If
            If pms.Menu_Renamed = 1154 Then
                GoTo error_on_flag
            End If
            If pms.Menu_Renamed = 1155 Then
                GoTo error_on_flag
            End If
            If pms.Menu_Renamed = 1156 Then
                GoTo error_on_flag
            End If
            If pms.Menu_Renamed = 1158 Then
                GoTo error_on_flag
            End If
            If pms.Menu_Renamed = 1159 Then
                GoTo error_on_flag
            End If
            If pms.Menu_Renamed = 1161 Then
                GoTo error_on_flag
            End If
            If pms.Menu_Renamed = 1169 Then
                GoTo error_on_flag
            End If
            If pms.Menu_Renamed = 1170 Then
                GoTo error_on_flag
            End If
            If pms.Menu_Renamed = 1172 Then
                GoTo error_on_flag
            End If
            If pms.Menu_Renamed = 1173 Then
                GoTo error_on_flag
            End If
            If pms.Menu_Renamed = 1175 Then
                GoTo error_on_flag
            End If
            If pms.Menu_Renamed = 1176 Then
                GoTo error_on_flag
            End If
            If pms.Menu_Renamed = 1177 Then
                GoTo error_on_flag
            End If
            If pms.Menu_Renamed = 1179 Then
                GoTo error_on_flag
            End If
            If pms.Menu_Renamed = 2061 Then
                GoTo error_on_flag
            End If
            If pms.Menu_Renamed = 8601 Then
                GoTo error_on_flag
            End If
            If pms.Menu_Renamed = 9600 Then
                GoTo error_on_flag
            End If
            If pms.Menu_Renamed = 9700 Then
                GoTo error_on_flag
            End If
            If pms.Menu_Renamed = 9601 Then
                GoTo error_on_flag
            End If
            If pms.Menu_Renamed = 9602 Then
                GoTo error_on_flag
            End If
            If pms.Menu_Renamed = 2063 Then
                GoTo error_on_flag
            End If
            If pms.Menu_Renamed = 2065 Then
                GoTo error_on_flag
            End If
            If pms.Menu_Renamed = 20522 Then
                GoTo error_on_flag
            End If
            If pms.Menu_Renamed = 11777 Then
                GoTo error_on_flag
            End If
            If pms.Menu_Renamed = 11779 Then
                GoTo error_on_flag
            End If
            If pms.Menu_Renamed = 11780 Then
                GoTo error_on_flag
            End If
            If pms.Menu_Renamed = 11781 Then
                GoTo error_on_flag
            End If
            If pms.Menu_Renamed = 321 Then
                GoTo error_on_flag
            End If
            If pms.Menu_Renamed = 322 Then
                GoTo error_on_flag
            End If
            If pms.Menu_Renamed = 323 Then
                GoTo error_on_flag
            End If
            If pms.Menu_Renamed = 2072 Then
                GoTo error_on_flag
            End If
            If pms.Menu_Renamed = 2071 Then
                GoTo error_on_flag
            End If
            If pms.Menu_Renamed = -9998 Then
                GoTo error_on_flag
            End If
            If pms.Menu_Renamed = -9999 Then
                GoTo error_on_flag
            End If
            If pms.Menu_Renamed = 1170 Then
                GoTo error_on_flag
            End If
            If pms.Menu_Renamed = 1169 Then
                GoTo error_on_flag
            End If
            If pms.Menu_Renamed = 1171 Then
                GoTo error_on_flag
            End If
error_on_flag:
            ' Because Rows was just set to 2, this test normally holds, and focus lands on row 1,
            ' column 0, the first cell under the header.
            If MSHFlexGrid1.Rows > 1 Then
                MSHFlexGrid1.Row = 1
                MSHFlexGrid1.Col = 0
                MSHFlexGrid1.Focus()
            End If
        End If
exit_sub:
        ' Writing KeyChar back keeps the key unchanged. Handled is set only when the key itself
        ' was the null character, because KeyAscii stays as read.
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub Combo2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Combo2.KeyPress
        On Error Resume Next
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Dim intindex As Object
        If KeyAscii = 13 Then
            ' Case 15555 hides Combo2, and case -9999 reveals List1 only when Combo2 holds no text
            ' after trimming both ends.
            Select Case intindex
                Case 15555
                    Combo2.Visible = False

                Case -9999

                    ' LTrim and RTrim together strip leading and trailing spaces, so text of
                    ' spaces alone counts as empty and shows List1.
                    If Len(LTrim(RTrim(Combo2.Text))) = 0 Then
                        List1.Visible = True
                    Else

                    End If

            End Select
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        On Error Resume Next
        ' In drill-down mode a click steps back one level. The result of PmsUtl.UpLoadStack is
        ' stored in pms.checkUpLoadStack, dispstack drops by one but never below zero, and chkvar
        ' ends True, so the form stays open on that click.
        If pms.drildownvar = True Then
            ' At depth 0 both flags are cleared before the stack call, yet chkvar is set True
            ' again at the end. For example, dispstack 0 leaves drildownvar False and chkvar True,
            ' so the close test below fails on this click. With dispstack 2 the click leaves 1 and
            ' the form open.
            If dispstack = 0 Then
                pms.drildownvar = False
                pms.chkvar = False
            End If
            pms.checkUpLoadStack = PmsUtl.UpLoadStack()
            If dispstack > 0 Then dispstack = dispstack - 1
            pms.chkvar = True
        End If
        ' The form closes only when both flags are False, and MenuDisp is reset to 0 after Close.
        If pms.chkvar = False And pms.drildownvar = False Then
            Combo1.Visible = False
            Me.Close()
            pms.MenuDisp = 0
        End If

    End Sub

    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        On Error Resume Next
        Dim temprow As Object
        Dim temprowsel As Object

        ' MenuDisp is set to 1000 before the print window opens, as the F12 and Ctrl+F9 keys also
        ' do.
        pms.MenuDisp = 1000
        temprow = MSHFlexGrid1.Row
        temprowsel = MSHFlexGrid1.RowSel
        ' A new PrintDialog instance receives the current row and the selection end as label text,
        ' the grid itself, and Label3's title. It is owned by this form and shown modeless, so the
        ' grid stays usable.
        Dim fPrint As New PrintDialog
        With fPrint
            .Label14.Text = temprow
            .Label15.Text = temprowsel
            .PTempFormforPrint = MSHFlexGrid1
            .lblTitle.Text = Label3.Text
            .Owner = Me
            .Show()
        End With
    End Sub

    Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
        On Error Resume Next
        Dim fToolBar As New kfrmToolBar
        ' Both window handles are passed to ToChild as Int32 values before the toolbar gets
        ' references to this form and its grid and is shown. Focus then returns to the grid.
        ToChild(Me.Handle.ToInt32, fToolBar.Handle.ToInt32)
        fToolBar.myfrm = Me
        fToolBar.KGrid = MSHFlexGrid1
        fToolBar.Show()
        MSHFlexGrid1.Focus()
    End Sub

    Private Sub Command7_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command7.Click
        On Error Resume Next
        Dim Colno As Object
        ' The alignment of the current column picks the sort codes, 3 or 4 for alignment 7 and 5
        ' or 6 for any other alignment, with OptionButton1 giving the first code and OptionButton2
        ' the second.
        Colno = MSHFlexGrid1.ColAlignment(MSHFlexGrid1.Col)
        ' When no rows are selected beyond the current one, the selection is stretched to Rows -
        ' 3. For example, Rows 50 and Row 1 give RowSel 47, leaving the last three rows outside
        ' the selection.
        If MSHFlexGrid1.RowSel <> MSHFlexGrid1.Row Then
        Else
            MSHFlexGrid1.RowSel = MSHFlexGrid1.Rows - 3
        End If

        ' If neither option button is checked, Sortvar keeps its default of 0, and that value is
        ' assigned to Sort.
        Dim Sortvar As Short
        If Colno = 7 Then
            If OptionButton1.Checked = True Then
                Sortvar = 3
            ElseIf OptionButton2.Checked = True Then
                Sortvar = 4
            End If
        Else
            If OptionButton1.Checked = True Then
                Sortvar = 5
            ElseIf OptionButton2.Checked = True Then
                Sortvar = 6
            End If
        End If
        MSHFlexGrid1.Sort = Sortvar
    End Sub

    Private Sub Form111_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        On Error Resume Next
        ' These keys reach the form even when a child control has focus, because Load sets
        ' KeyPreview. F12 uses the default PrintDialog instance, shows it first and then fills its
        ' row labels, without handing it the grid as Command2 does.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.F12 Then
            pms.MenuDisp = 1000
            Dim temprow As Object
            Dim temprowsel As Object
            temprow = MSHFlexGrid1.Row
            temprowsel = MSHFlexGrid1.RowSel
            PrintDialog.Show()
            PrintDialog.Label14.Text = temprow
            PrintDialog.Label15.Text = temprowsel
        ElseIf eventArgs.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.F9 Then
            pms.MenuDisp = 1000
            Dim rowcount As Integer = 0
            ' Ctrl+F9 looks up parameter rows whose FieldName1 is ExportToExcelWithCompanyInfo and
            ' whose FieldValue1 is above zero. With no such row the grid is exported plainly,
            ' otherwise it is exported with company data from pms.Mytable1000.
            Dim Rows() As DataRow = GetParameter2DataTable("FieldName1='ExportToExcelWithCompanyInfo' AND FieldValue1>0", False, 0, False)
            rowcount = Rows.Length
            If rowcount = 0 Then
                DateFormatDll.Module1.ExportToExcel(MSHFlexGrid1)
            Else
                DateFormatDll.Module1.ExportToExcelWithCompInfo(MSHFlexGrid1, pms.Mytable1000)
            End If
        ElseIf eventArgs.KeyCode = System.Windows.Forms.Keys.F8 Then
            ' F8 only sets pms.Menu1500 to 1006, and Shift+F4 opens FrmCalc modally.
            pms.Menu1500 = 1006
        ElseIf eventArgs.Shift And eventArgs.KeyCode = System.Windows.Forms.Keys.F4 Then
            FrmCalc.ShowDialog()
        End If
    End Sub

    Private Sub List1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles List1.KeyDown
        On Error Resume Next

        Dim KeyCode As Short = eventArgs.KeyCode
        ' Dividing KeyData by &H10000 moves the modifier bits down, giving 1 for Shift, 2 for
        ' Control and 4 for Alt. Combinations add up, so Ctrl+Shift gives 3 and matches no branch
        ' below.
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Dim I As Object

        ' KeyCode 114 is F3, which checks every item when pressed alone, clears every item with
        ' Shift, and toggles every item with Ctrl. Each loop also moves SelectedIndex, so the last
        ' item ends up selected. An empty list skips the loops.
        If KeyCode = 114 And Shift = 1 Then
            For I = 0 To List1.Items.Count - 1
                List1.SelectedIndex = I
                If List1.GetItemChecked(I) = True Then
                    List1.SetItemChecked(I, False)
                End If
            Next
        ElseIf KeyCode = 114 And Shift = 0 Then
            For I = 0 To List1.Items.Count - 1
                List1.SelectedIndex = I
                List1.SetItemChecked(I, True)
            Next
        ElseIf KeyCode = 114 And Shift = 2 Then
            For I = 0 To List1.Items.Count - 1
                List1.SelectedIndex = I
                If List1.GetItemChecked(I) = True Then
                    List1.SetItemChecked(I, False)
                Else
                    List1.SetItemChecked(I, True)
                End If
            Next
        End If
    End Sub

    Private Sub List1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles List1.KeyPress
        On Error Resume Next

        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Dim Listindex As Object
        If KeyAscii = 13 Then

            ' No case body here does anything, so Enter falls through to the usual write-back of
            ' KeyChar.
            Select Case Listindex
                Case -9999
            End Select
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If

    End Sub

    Public Sub mnu2checklist_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnu2checklist.Click
        On Error Resume Next
        Dim tempdate As Date
        Dim tempdate1 As Date
        ' The report dates pms.cdt1 and pms.cdt2 are copied first and written back at the end, so
        ' they hold their old values after the report call whatever it changes.
        tempdate = pms.cdt1
        tempdate1 = pms.cdt2
        Dim obj As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim myform As New Form111
        Dim myform2 As New Form111

        ' With NewWinFlag above zero the report goes to a separate Form111 (myform is pointed at
        ' myform2), and focus is set on that form's grid. Otherwise this form is cleared through
        ' pms.Form111Clear, its combos are hidden, and the report is drawn into Me.
        If NewWinFlag > 0 Then
            myform = myform2
            ' CheckListMgt receives the target form, the connection string, the date setting, both
            ' dates, the current dispstack, the record setting and the operator, followed by two
            ' empty strings and 0.
            Call obj.CheckListMgt(myform, pms.ADOStrcnn, pms.UseReportDateUniv, tempdate, tempdate1, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            myform2.MSHFlexGrid1.Focus()

        Else
            Call pms.Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False

            Call obj.CheckListMgt(Me, pms.ADOStrcnn, pms.UseReportDateUniv, tempdate, tempdate1, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            MSHFlexGrid1.Focus()
        End If
        pms.cdt1 = tempdate
        pms.cdt2 = tempdate1
    End Sub

    Public Sub mnu2dataenttarmodi_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnu2dataenttarmodi.Click
        On Error Resume Next
        Dim i As Object
        i = 2074
        ' Each handler of this kind opens nothing and shows an information box naming the menu
        ' path where the item now sits, with Chr(13) breaking the line.
        MsgBox("THIS ITEM HAS MOVED TO  " & Chr(13) & "'UTILITY > OTHER UTILITY > MANAGEMENT UTILITIES > TRAGET ENTRY'", MsgBoxStyle.Information)
    End Sub

    Public Sub mnu2datafooterparty_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnu2datafooterparty.Click
        On Error Resume Next

        ' The default instance of Sk_FrmFoterpartydetail is shown modeless.
        Sk_FrmFoterpartydetail.Show()
    End Sub

    Public Sub mnu2dataheadtarget_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnu2dataheadtarget.Click
        MsgBox("THIS ITEM HAS MOVED TO  " & Chr(13) & "'UTILITY > OTHER UTILITY > MANAGEMENT UTILITIES > HEAD QTR TARGET'", MsgBoxStyle.Information)
    End Sub

    Public Sub mnu2datainvedel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnu2datainvedel.Click
        On Error Resume Next
        ' Before the message, pms.Menu82 is set to 2083, the one state change among these
        ' message-only handlers.
        pms.Menu82 = 2083
        MsgBox("THIS ITEM HAS MOVED TO  " & Chr(13) & "'UTILITY > OTHER UTILITY > MANAGEMENT UTILITIES > INVENTORY'", MsgBoxStyle.Information)
    End Sub

    Public Sub mnu2datainvent_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnu2datainvent.Click
        MsgBox("THIS ITEM HAS MOVED TO  " & Chr(13) & "'UTILITY > OTHER UTILITY > MANAGEMENT UTILITIES > INVENTORY'", MsgBoxStyle.Information)
    End Sub

    Public Sub mnu2datainvmodi_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnu2datainvmodi.Click
        MsgBox("THIS ITEM HAS MOVED TO  " & Chr(13) & "'UTILITY > OTHER UTILITY > MANAGEMENT UTILITIES > INVENTORY'", MsgBoxStyle.Information)
    End Sub

    Public Sub mnu2datalrentry_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnu2datalrentry.Click
        MsgBox("THIS ITEM HAS MOVED TO  " & Chr(13) & "'UTILITY > OTHER UTILITY > MANAGEMENT UTILITIES > LR DETAILS > LR ENTRY'", MsgBoxStyle.Information)
    End Sub

    Public Sub mnu2datamgthierarchyshare_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnu2datamgthierarchyshare.Click
        MsgBox("THIS ITEM HAS MOVED TO  " & Chr(13) & "'UTILITY > OTHER UTILITY > MANAGEMENT UTILITIES > MGT./PARTY SHARING'", MsgBoxStyle.Information)
    End Sub

    Public Sub mnu2datamsrgift_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnu2datamsrgift.Click
        MsgBox("THIS ITEM HAS MOVED TO  " & Chr(13) & "'UTILITY > OTHER UTILITY > MANAGEMENT UTILITIES > MSR GIFT DETAIL'", MsgBoxStyle.Information)
    End Sub

    Public Sub mnu2datapartyinventory_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnu2datapartyinventory.Click
        MsgBox("THIS ITEM HAS MOVED TO  " & Chr(13) & "'UTILITY > OTHER UTILITY > MANAGEMENT UTILITIES > PARTY INVENTORY'", MsgBoxStyle.Information)
    End Sub

    Public Sub mnu2datapartyshadel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnu2datapartyshadel.Click
        MsgBox("THIS ITEM HAS MOVED TO  " & Chr(13) & "'UTILITY > OTHER UTILITY > MANAGEMENT UTILITIES > PARTY SHARING'", MsgBoxStyle.Information)
    End Sub

    Public Sub mnu2datapartyshaent_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnu2datapartyshaent.Click
        MsgBox("THIS ITEM HAS MOVED TO  " & Chr(13) & "'UTILITY > OTHER UTILITY > MANAGEMENT UTILITIES > PARTY SHARING'", MsgBoxStyle.Information)
    End Sub

    Public Sub mnu2datapartyshamodi_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnu2datapartyshamodi.Click
        MsgBox("THIS ITEM HAS MOVED TO  " & Chr(13) & "'UTILITY > OTHER UTILITY > MANAGEMENT UTILITIES > PARTY SHARING'", MsgBoxStyle.Information)
    End Sub

    Public Sub mnu2datatardel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnu2datatardel.Click
        MsgBox("THIS ITEM HAS MOVED TO  " & Chr(13) & "'UTILITY > OTHER UTILITY > MANAGEMENT UTILITIES > TRAGET ENTRY'", MsgBoxStyle.Information)
    End Sub

    Public Sub mnu2enttarent_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnu2enttarent.Click
        MsgBox("THIS ITEM HAS MOVED TO  " & Chr(13) & "'UTILITY > OTHER UTILITY > MANAGEMENT UTILITIES > TRAGET ENTRY'", MsgBoxStyle.Information)
    End Sub

    Public Sub mnu2Mgtheirarchy_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnu2Mgtheirarchy.Click
        MsgBox("THIS ITEM HAS MOVED TO  " & Chr(13) & "'UTILITY > OTHER UTILITY > MANAGEMENT UTILITIES > MGT HEIRARCHY'", MsgBoxStyle.Information)
    End Sub

    Private Sub Form111_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        ' The MDI parent and this form both get the application title with the companyinfo field
        ' of pms.Mytable1000 in brackets. An error in reading the field skips that caption under
        ' Resume Next.
        pms.MDIForm1.Text = My.Application.Info.Title & " ( " + pms.Mytable1000.Fields("companyinfo").Value + " )"
        Me.Text = My.Application.Info.Title & " ( " & pms.Mytable1000.Fields("companyinfo").Value & " )"
        pms.GrdPrint = 0
        ' KeyPreview lets Form111_KeyDown see F8, F9, F12 and Shift+F4 before the focused control
        ' does.
        Me.KeyPreview = True
        Dim MI2 As Object
        ' A nonzero group from jk_Return_Group for the login operator makes the operator's menu
        ' rights load onto this form through pms.G_Con. A zero group leaves the menus as designed.
        MI2 = K_Mod_OPT_GROUP_FUNCTION.jk_Return_Group(pms.LoginOperator)
        If MI2 <> 0 Then
            Call PmsUserRightsNet4.Sk_ModOperator.SK_LoadOperatorMenu(pms.LoginOperator, Me, pms.G_Con)
        End If
        Call asResizeForm(Me, True, 0, 0)
    End Sub
End Class
