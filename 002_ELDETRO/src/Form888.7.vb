' Handles keyboard, focus and validation events for a form whose records go to the "journal"
' table. Dr/Cr is picked from a popup list in Text58, and payment type is picked in Text60. The
' Dr/Cr value decides which of Text4 and Text5 can be edited. A payment type of Cash disables a
' group of labels and boxes. Enter and Escape move focus along a fixed chain, and Command1 and
' Command3 are enabled only once Text6 and Text8 hold equal positive amounts. On closing, the
' journal number routines are called with this window's handle, and in drill-down mode the
' previous form on the display stack comes back to the front.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Partial Friend Class Form888
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Text6 and Text8 are compared with Val in the Text58 handlers, and each must pass IsNumeric
	''' before focus can leave it.
	''' </summary>
	Public WithEvents Text6 As System.Windows.Forms.TextBox
	Public WithEvents Text8 As System.Windows.Forms.TextBox
	
	''' <summary>
	''' Ctrl+A or F9 sends focus straight to the grid, after the shared Keyb handling has seen the
	''' key.
	''' </summary>
	Private Sub Text58_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text58.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
        If (eventArgs.KeyCode = System.Windows.Forms.Keys.A And eventArgs.Control) Or eventArgs.KeyCode = System.Windows.Forms.Keys.F9 Then
            MSHFlexGrid1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Enter on an empty box opens the Dr/Cr list. Escape leaves the box unless DrpCm is set, in
    ''' which case it only clears DrpCm.
    ''' </summary>
    Private Sub Text58_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text58.KeyPress
        On Error Resume Next
        ' The key code is captured before the lowercase-to-uppercase change below, so the Enter
        ' and Escape tests and the final KeyChar assignment use the key as typed.
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        Dim Result As String
        Result = String.Empty
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar)).ToString.ToUpper
        End If

        Dim f As String
        f = String.Empty
        If KeyAscii = 13 Then
            If Text58.Text.Trim = "" Then

                f = "Dr,Cr"

                Call sk_selectionwindowTx(Text58, f, "LIST OF DR/CR", Text3)
                ' If nothing was chosen from the list, the entry can only finish when both amounts
                ' match and are positive. For example, 500 and 500 enables the commands, while 0
                ' and 0 or 500 and 400 sends focus back here.
                If Text58.Text.Trim.Length = 0 Then
                    If Val(Text6.Text) = Val(Text8.Text) And Val(Text8.Text) > 0 Then
                        Command1.Enabled = True
                        Command3.Enabled = True
                        Text15.Focus()
                    Else
                        Text58.Focus()
                    End If
                Else
                    Result = Text58.Text.ToUpper
                    ' A typed value other than DR or CR keeps focus in this box, and the
                    ' Validating handler also refuses to let focus go.
                    If Result = "DR" Or Result = "CR" Then
                        Text3.Focus()
                    Else
                        Text58.Focus()
                    End If
                End If
            Else
                DateFormatDll.Module1.KeyF(eventArgs)
            End If
        End If
        If KeyAscii = 27 Then
            If DrpCm = True Then
                DrpCm = False
            Else
                If Val(Text6.Text) = Val(Text8.Text) And Val(Text8.Text) > 0 Then
                    Command1.Enabled = True
                    Command3.Enabled = True
                    Text15.Focus()
                Else
                    Text15.Focus()
                End If

            End If
        End If
        ' This call runs on every key press, not only on Enter or Escape.
        Sk_ModGlobalForDAO.SK_PrevMultiStrSnoDAO(0, Text1, "", "mno", "", "journal", pms.Db, Text2.Text, "mdate", 0, 0, 0, False, "")
        eventArgs.KeyChar = Chr(KeyAscii)
        ' A key code of 0 is marked handled so the box ignores it.
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
        KeyAscii = 0
        Result = Nothing
    End Sub

    Private Sub Text58_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text58.Leave
        On Error Resume Next
        Text58.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
    End Sub
    Private Sub Text58_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text58.Validating
        On Error Resume Next
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim AA As String
        AA = String.Empty
        AA = Text58.Text.ToUpper
        ' Only one side of the entry stays editable: DR enables Text4 and clears Text5, and CR
        ' does the reverse. The comparison uses the uppercased text, so "dr" counts as DR.
        If AA = "DR" Then
            Text5.Enabled = False
            Text5.Text = ""
            Text4.Enabled = True
        Else
            If AA = "CR" Then
                Text4.Enabled = False
                Text4.Text = ""
                Text5.Enabled = True
            Else
                ' Empty text disables and clears both amounts but is still accepted. Any other
                ' text does the same and also cancels validation, so focus stays here.
                If AA.ToString.Trim = "" Then
                    Text4.Enabled = False
                    Text4.Text = ""
                    Text5.Text = ""
                    Text5.Enabled = False
                Else
                    Text4.Enabled = False
                    Text4.Text = ""
                    Text5.Text = ""
                    Text5.Enabled = False
                    Cancel = True
                End If
            End If
        End If
        eventArgs.Cancel = Cancel
        Cancel = False
        AA = Nothing
    End Sub
    Private Sub Text6_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text6.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        ' IsNumeric is False for an empty string, so the box cannot be left blank.
        If IsNumeric(Text6.Text) = False Then Cancel = True
        eventArgs.Cancel = Cancel
        Cancel = False
    End Sub
    Private Sub Text60_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text60.TextChanged
        On Error Resume Next
        ' Everything is re-enabled first, so switching away from Cash restores the fields that an
        ' earlier Cash value disabled.
        Label12.Enabled = True
        Label13.Enabled = True
        Label14.Enabled = True
        Label15.Enabled = True
        Label18.Enabled = True
        Text11.Enabled = True
        Text12.Enabled = True
        Text202.Enabled = True
        Text13.Enabled = True
        Text14.Enabled = True
        ' The test trims and uppercases the text, so " cash " also counts as Cash.
        If Text60.Text.Trim.ToUpper = "CASH" Then
            Label12.Enabled = False
            Label13.Enabled = False
            Label14.Enabled = False
            Label15.Enabled = False
            Label18.Enabled = False
            Text11.Enabled = False
            Text12.Enabled = False
            Text202.Enabled = False
            Text13.Enabled = False
            Text14.Enabled = False
        End If
    End Sub

    Private Sub Text60_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text60.DoubleClick
        On Error Resume Next
        Dim AA As String
        AA = String.Empty
        AA = "Cash,Cheque,D.Draft,ECS,CARD"
        Call sk_selectionwindowTx(Text60, AA, "LIST OF PAYMENT TYPE", Text11)
        AA = Nothing
    End Sub
    Private Sub Text60_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text60.Enter
        On Error Resume Next
        Dim AA As String
        DateFormatDll.Module1.TextSelect(Text60)
        Text60.BackColor = System.Drawing.Color.Lime
        AA = String.Empty
        ' ShowpaymentType is not cleared in this file, so the list opens automatically only on the
        ' first entry into this box. Later entries rely on Enter or a double-click.
        If ShowpaymentType = True Then GoTo EventExitSub
        ShowpaymentType = True
        If Text60.Text.Trim = "" Then

            AA = "Cash,Cheque,D.Draft,ECS,CARD"
            Call sk_selectionwindowTx(Text60, AA, "LIST OF PAYMENT TYPE", Text11)
        End If
EventExitSub:
        AA = Nothing
    End Sub
    Private Sub Text60_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text60.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
        ' Escape steps focus back to the Dr/Cr box.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then Text58.Focus()
    End Sub

    Private Sub Text60_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text60.KeyPress
        On Error Resume Next
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar)).ToString.ToUpper
        End If
        Dim ctl As System.Windows.Forms.Control
        Dim f As String
        f = String.Empty
        ' Enter on an empty box opens the payment type list. With text present, the key goes to
        ' the shared KeyF handling instead.
        If KeyAscii = 13 Then
            If Text60.Text.Trim = "" Then
                f = "Cash,Cheque,D.Draft,ECS,CARD"
                Call sk_selectionwindowTx(Text60, f, "LIST OF PAYMENT TYPE", Text11)

            Else
                DateFormatDll.Module1.KeyF(eventArgs)
            End If

        End If
        KeyAscii = 0
        ctl = Nothing
        f = Nothing
    End Sub
    Private Sub Text60_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text60.Leave
        On Error Resume Next
        Text60.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
    End Sub
    Private Sub Text60_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text60.Validating
        On Error Resume Next
        Dim Cancel As Boolean = eventArgs.Cancel
        eventArgs.Cancel = Cancel
        Cancel = False
    End Sub
    Private Sub Text8_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text8.Validating
        On Error Resume Next
        Dim Cancel As Boolean = eventArgs.Cancel
        ' Same rule as Text6: the text must parse as a number, and empty text fails.
        If IsNumeric(Text8.Text) = False Then
            Cancel = True
        End If
        eventArgs.Cancel = Cancel
        Cancel = False
    End Sub

    Private Sub Timer1_Timer()
        On Error Resume Next

        Randomize()
        l = Int(l * Rnd() + 10000)

    End Sub

    Private Sub Text9_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text9.KeyDown
        On Error Resume Next

        DateFormatDll.Module1.Keyb(eventArgs)

    End Sub
    Private Sub Text9_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text9.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub

    Private Sub MSHFlexGrid1_LeaveCell(ByVal sender As Object, ByVal e As System.EventArgs) Handles MSHFlexGrid1.LeaveCell
        On Error Resume Next

        ' Only a highlighted cell is reset, so other colours in the grid are kept.
        If MSHFlexGrid1.CellBackColor.Equals(System.Drawing.Color.Lime) Then

            MSHFlexGrid1.CellBackColor = System.Drawing.Color.White
        End If
    End Sub
    Private Sub MSHFlexGrid1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MSHFlexGrid1.Leave
        On Error Resume Next

        MSHFlexGrid1.CellBackColor = System.Drawing.Color.White

    End Sub
    Private Sub MSHFlexGrid1_EnterCell(ByVal sender As Object, ByVal e As System.EventArgs) Handles MSHFlexGrid1.EnterCell
        On Error Resume Next

        ' Entering a cell that is already highlighted turns it white, so entering it again toggles
        ' the highlight.
        If MSHFlexGrid1.CellBackColor.Equals(System.Drawing.Color.Lime) Then
            MSHFlexGrid1.CellBackColor = System.Drawing.Color.White
        Else
            MSHFlexGrid1.CellBackColor = System.Drawing.Color.Lime
        End If
        If MSHFlexGrid1.Col = 0 Then

        End If
    End Sub
    Private Sub MSHFlexGrid1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.Enter
        On Error Resume Next
        ' Scroll bars are turned on and the grid is raised above overlapping controls each time it
        ' takes focus.
        MSHFlexGrid1.ScrollBars = MSHierarchicalFlexGridLib.ScrollBarsSettings.flexScrollBarBoth
        MSHFlexGrid1.BringToFront()
        MSHFlexGrid1.CellBackColor = System.Drawing.Color.Lime

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        On Error Resume Next
        Dim Response As MsgBoxResult
        Dim Message, s As String
        Dim Style As MsgBoxStyle
        Message = String.Empty
        s = String.Empty
        Style = MsgBoxStyle.OkCancel Or MsgBoxStyle.Question
        s = Button1.Text.Trim
        ' Mid from position 2 drops the first character of the button caption. For example,
        ' "&Exit" becomes "Exit", giving "    Exit !!! " followed by a line break and "Close This
        ' Window."
        Message = Space(4) & Mid(s, 2, s.Length) & " !!! " & vbCr & "Close This Window."
        Response = MsgBox(Message, Style)
        ' The form closes only on OK. Cancel leaves it open.
        If Response = MsgBoxResult.Ok Then
            Me.Close()
        End If
        Response = 0
        Message = Nothing
        s = Nothing
        Style = vbOKOnly
    End Sub

    Private Sub Form888_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        On Error Resume Next
        ' Both journal calls get this window's handle, so their work is tied to this instance of
        ' the form.
        SK_CheckMultiStrSnoDAO(Text1, Text78, "mno", "", "journal", pms.Db, Handle.ToInt32.ToString)
        pmsessgballJournal.JK_RejectAll(Text1.Text, "journal", Handle.ToInt32, 1, Nothing)
        ' In drill-down mode the form is hidden, and DoEvents lets the hide take effect before
        ' another form is brought forward.
        If drildownvar = True Then
            Me.Hide()
            System.Windows.Forms.Application.DoEvents()
            If upstackmodify = True Then
                checkUpLoadStack = UpLoadStack()
                chkvar = True
            ElseIf drildownvar = True Then
                ' The stack counter is decremented before it is used as an index. With DispStack
                ' at 3, the form stored at DispRecord(2, 1) is brought to the front and maximised.
                DispStack = DispStack - 1
                Dim frmf As System.Windows.Forms.Form = DispRecord(DispStack, 1)
                frmf.BringToFront()
                frmf.WindowState = System.Windows.Forms.FormWindowState.Maximized
                chkvar = True
            End If
        End If

        lblJournalSno = Nothing
        System.GC.Collect()
    End Sub

    ''' <summary>
    ''' Text12, Text202 and Text2 select all their text on focus, so typing replaces the old value.
    ''' </summary>
    Private Sub Text12_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text12.GotFocus
        On Error Resume Next
        Text12.SelectAll()
        Text12.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text202_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text202.GotFocus
        On Error Resume Next
        Text202.SelectAll()
        Text202.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text2.GotFocus
        On Error Resume Next
        Text2.SelectAll()
        Text2.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text58_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text58.LostFocus
        Text2.BackColor = System.Drawing.Color.White
    End Sub

End Class
