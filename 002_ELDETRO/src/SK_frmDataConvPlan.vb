' Drives a single-record entry screen for the "Sno" serial numbers of the IMPEXDATAPLAN table,
' read and written through G_Con by the SK_ helper routines. Load pre-fills Text1 with a number,
' and every change to Text1 re-runs the check, save and previous-plan lookup in that order. Escape
' or leaving Text1 first asks Sk_MultiIntNoCreatable whether this machine may use the number, then
' saves it, and refreshes from the previous plan once when Check2 is ticked. The buttons delete
' after confirmation, accept, or close, and closing the form consults Check1 through
' SK_UnloadForm. The three buttons take one OLE color on focus and another on leave.
Option Strict Off
Option Explicit On
Imports ADODB
Partial Friend Class SK_frmDataConvPlan
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Passes the key event to KeyF; unlike its neighbours it carries no Handles clause, so nothing
    ''' in this class attaches it to a control.
    ''' </summary>
    Private Sub Combo1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        Dim mSure As MsgBoxResult
        ' On an error, control jumps to Err_Renamed and Resume Next continues at the statement
        ' after the failing one, so this handler runs to its end just as the On Error Resume Next
        ' ones do.
        On Error GoTo Err_Renamed
        mSure = MsgBox("Delete ???" & Chr(13) & "Are You Sure ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo)
        ' Only an explicit Yes reaches SK_DeleteIMPEXDATAPLANno; No or closing the box leaves the
        ' record untouched.
        If mSure = MsgBoxResult.Yes Then
            SK_DeleteIMPEXDATAPLANno()
        End If
        mSure = Nothing
        Exit Sub
Err_Renamed:
        Resume Next
    End Sub
    Private Sub Command1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Enter
        On Error Resume Next
        ' Focus color; the matching Leave handler restores &HFF00, the same value Frame2_MouseMove
        ' applies to all three buttons.
        Command1.BackColor = System.Drawing.ColorTranslator.FromOle(&H80FF)
    End Sub
    Private Sub Command1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Leave
        On Error Resume Next
        Command1.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
    End Sub
    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        On Error GoTo Err_Renamed
        ' Accepting has no confirmation step, unlike Command1's delete.
        SK_AcceptIMPEXDATAPLANno()
        Exit Sub
Err_Renamed:
        Resume Next
    End Sub
    Private Sub Command1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command1.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            ' Escape on any of the three buttons returns focus to Text1, so the number can be
            ' re-entered without tabbing back.
            Text1.Focus()
        End If
    End Sub
    Private Sub Command2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command2.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            Text1.Focus()
        End If
    End Sub
    Private Sub Command3_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command3.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            Text1.Focus()
        End If
    End Sub
    Private Sub Command2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Enter
        On Error Resume Next
        Command2.BackColor = System.Drawing.ColorTranslator.FromOle(&H80FF)
    End Sub
    Private Sub Command2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Leave
        On Error Resume Next
        Command2.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
    End Sub
    Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
        On Error Resume Next
        ' Alt+R and Alt+F3 in the form's KeyDown also route here, so any closing behaviour added
        ' here applies to those shortcuts as well.
        Close()
    End Sub
    Private Sub Command3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Enter
        On Error Resume Next
        Command3.BackColor = System.Drawing.ColorTranslator.FromOle(&H80FF)
    End Sub
    Private Sub Command3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Leave
        On Error Resume Next
        Command3.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
    End Sub
    Private Sub SK_frmDataConvPlan_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        On Error Resume Next
        ' The typed character becomes its character code as a Short and goes to RejectValidate
        ' together with Check1, the same box that SK_UnloadForm reads on close.
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Call RejectValidate(KeyAscii, Check1)
    End Sub
    Private Sub SK_frmDataConvPlan_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        ' Assigning Text1.Text raises TextChanged when the value differs, so the new number is
        ' checked, saved and used for the previous-plan lookup before the form is shown.
        Text1.Text = SK_NewMultiIntSNo("Sno", "IMPEXDATAPLAN", G_Con, Nothing, "")
        ' Tabbing skips Text1 until Text2 first receives focus, which turns TabStop back on.
        Text1.TabStop = False
    End Sub
    Private Sub SK_frmDataConvPlan_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        On Error GoTo Err_Renamed
        ' FormClosed runs after the form has already closed, so returning False here only skips
        ' the final number check and cannot keep the form open.
        If SK_UnloadForm(Check1, "Reject ???") = False Then Exit Sub
        SK_CheckMultiIntSno(Text1, Text5, "Sno", "Sname", "IMPEXDATAPLAN", G_Con, "")
        Exit Sub
Err_Renamed:
        Resume Next
    End Sub
    Private Sub Frame2_MouseMove(ByRef Button As Short, ByRef Shift As Short, ByRef x As Single, ByRef y As Single)
        On Error Resume Next
        Command2.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
        Command1.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
        Command3.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
    End Sub
    Private Sub MSHFlexGrid2_KeyPressEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent) Handles MSHFlexGrid2.KeyPressEvent
        On Error GoTo Err_Renamed
        ' Keys typed in the grid are forwarded with Text1, Label11, Frame6 and a zero argument, so
        ' the search acts on the same number box as the rest of the form.
        Call Sk_Setsearchtext(Me, Text1, Label11, eventArgs.keyAscii, Frame6, 0)
        Exit Sub
Err_Renamed:
        Resume Next
    End Sub
    Private Sub MSHFlexGrid2_LeaveCell(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid2.LeaveCell
        On Error Resume Next
        ' LeaveCell repaints the cell being left before SelChange colors the new one, so only the
        ' current cell keeps the highlight.
        MSHFlexGrid2.CellBackColor = System.Drawing.ColorTranslator.FromOle(&H80000005)
    End Sub
    Private Sub MSHFlexGrid2_SelChange(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid2.SelChange
        On Error Resume Next
        MSHFlexGrid2.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
    End Sub
    Private Sub Text1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.TextChanged
        On Error GoTo Err_Renamed
        ' The three calls run on every keystroke or programmatic change; because errors resume at
        ' the next statement, a failing check does not stop the save or the lookup.
        SK_CheckMultiIntSno(Text1, Text5, "Sno", "Sname", "IMPEXDATAPLAN", G_Con, "")
        SK_SavemultiIntSno(Text1, "Sno", "IMPEXDATAPLAN", G_Con, "")
        SK_GetPrevIMPEXDATAPLANno()
        Exit Sub
Err_Renamed:
        Resume Next
    End Sub
    Private Sub Text1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Enter
        On Error Resume Next
        Text1.SelectAll()
    End Sub
    Private Sub Text1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyDown
        Dim ChildSubStockKey As String
        On Error GoTo Err_Renamed
        ' The key starts as this computer's name and goes to Sk_MultiIntNoCreatable; whatever it
        ' holds afterwards is what the refusal message names.
        ChildSubStockKey = String.Empty
        ChildSubStockKey = My.Computer.Name
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            ' Escape is the commit key here: a refused number keeps focus in Text1, and an
            ' accepted one is saved before focus moves on.
            If Sk_MultiIntNoCreatable(Me.ActiveControl, "Sno", "Sname", "IMPEXDATAPLAN", G_Con, ChildSubStockKey, "", "") = False Then
                MsgBox("Please Try Other No !!!" & Chr(13) & "No Reserved By " & ChildSubStockKey & " ???", MsgBoxStyle.Information)
                Text1.Focus()
            Else
                If SK_SavemultiIntSno(Text1, "Sno", "IMPEXDATAPLAN", G_Con, "") = True Then
                    ' Check2 is cleared straight after the refresh, so the previous plan is pulled
                    ' in once per tick rather than on every later commit.
                    If Check2.CheckState = System.Windows.Forms.CheckState.Checked Then
                        SK_GetPrevIMPEXDATAPLANno()
                        Check2.CheckState = System.Windows.Forms.CheckState.Unchecked
                    End If
                    ' Focus goes to Accept only when Text2 has non-blank text; for example, a
                    ' Text2 of three spaces trims to "" and focus goes to Close instead.
                    If LTrim(RTrim(Text2.Text)) <> "" Then
                        Command2.Focus()
                    Else
                        Command3.Focus()
                    End If
                End If
            End If
        End If
        ChildSubStockKey = vbNullString
        Exit Sub
Err_Renamed:
        Resume Next
    End Sub
    Private Sub Text1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text1.KeyPress
        Dim KeyAscii As Short
        On Error GoTo Err_Renamed
        ' The key passes through three filters in order: KeyF, then KeyValidate, which may replace
        ' the character, then SK_SerialNoValidate, which sees the replaced character and receives
        ' Check2.
        Call DateFormatDll.Module1.KeyF(eventArgs)
        KeyAscii = Asc(eventArgs.KeyChar)
        eventArgs.KeyChar = ChrW(KeyValidate(KeyAscii))
        KeyAscii = Asc(eventArgs.KeyChar)
        Call SK_SerialNoValidate(KeyAscii, Check2)
        Exit Sub
Err_Renamed:
        Resume Next
    End Sub
    Private Sub Text1_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyUp
        On Error GoTo Err_Renamed
        ' Every key release in Text1 goes to SK_PrevMultiIntSno with Date.MinValue, an empty
        ' string and 0 as its last arguments; F2 additionally opens the IMPEXDATAPLAN grid.
        Call SK_PrevMultiIntSno(eventArgs.KeyCode, Text1, "Sno", "Sname", "IMPEXDATAPLAN", G_Con, Date.MinValue, "", 0)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 Then
            Sk_IMPEXDATAPLANGrid()
        End If
        Exit Sub
Err_Renamed:
        Resume Next
    End Sub
    Private Sub Text1_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text1.Validating
        Dim ChildSubStockKey As String
        On Error GoTo Err_Renamed
        ChildSubStockKey = String.Empty
        ChildSubStockKey = My.Computer.Name
        ' Mirrors the Escape path in Text1_KeyDown, but on refusal or a failed save it sets
        ' Cancel, which keeps focus in Text1 instead of moving it.
        If Sk_MultiIntNoCreatable(Text1, "Sno", "Sname", "IMPEXDATAPLAN", G_Con, ChildSubStockKey, "", "") = False Then
            MsgBox("Please Try Other No !!!" & Chr(13) & "No Reserved By " & ChildSubStockKey & " ???", MsgBoxStyle.Information)
            eventArgs.Cancel = True
        Else
            If SK_SavemultiIntSno(Text1, "Sno", "IMPEXDATAPLAN", G_Con, "") = False Then
                eventArgs.Cancel = True
            Else
                ' Same one-shot refresh as the Escape path: the previous plan is loaded only after
                ' a successful save, and Check2 is then unticked.
                If Check2.CheckState = System.Windows.Forms.CheckState.Checked Then
                    SK_GetPrevIMPEXDATAPLANno()
                    Check2.CheckState = System.Windows.Forms.CheckState.Unchecked
                End If
            End If
        End If
        ChildSubStockKey = vbNullString
        Exit Sub
Err_Renamed:
        Resume Next
    End Sub
    Private Sub Text2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.Enter
        On Error Resume Next
        Text2.SelectAll()
        ' Restores the tab stop that Load removed, so Text1 can be tabbed into again after the
        ' user has reached Text2.
        If Text1.TabStop = False Then
            Text1.TabStop = True
        End If
    End Sub
    Private Sub Text2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text2.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    Private Sub Text2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text2.KeyPress
        On Error Resume Next
        ' Codes 97 to 122 are the ASCII letters a to z, so "q" (113) becomes "Q"; digits,
        ' punctuation and letters outside that range pass through unchanged before KeyF sees the
        ' key.
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = CChar(eventArgs.KeyChar.ToString().ToUpper())
        End If
        Call DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
    Private Sub Text5_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text5.Enter
        On Error Resume Next
        Text5.SelectAll()
    End Sub
    Private Sub Text5_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text5.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    Private Sub Text5_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text5.KeyPress
        On Error Resume Next
        ' Same a-to-z uppercasing as Text2, followed by KeyF, so both text boxes receive
        ' upper-case input.
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = CChar(eventArgs.KeyChar.ToString().ToUpper())
        End If
        Call DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
    Private Sub SK_frmDataConvPlan_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        On Error Resume Next
        ' Alt with R or with F3 reuses Command3's handler and closes the form; without Alt,
        ' neither key does anything here.
        If (e.Alt = True And (e.KeyCode = Keys.R Or e.KeyCode = Keys.F3)) Then
            Call Command3_Click(Command3, New System.EventArgs())
        End If
    End Sub
End Class
