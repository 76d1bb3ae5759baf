' Event handlers for a data-entry form: a pop-up product grid that fills the line fields, a set of
' list boxes and lookup grids, and numeric and date text boxes. Picking a product in Grid1 with
' Enter copies that row's cells into TextPrd, Text13, Text43, Text8 and, if expiry dates are on,
' Text21. It then clears and hides the grid and moves focus to Text23. Most text boxes share one
' chain: Enter selects the text, KeyDown goes through Keyb, KeyPress goes through KeyF, and
' Validating blocks bad input. The handlers run under On Error Resume Next, so a failing statement
' is skipped and the next one runs.
Option Strict Off
Option Explicit On

Imports AxMSHierarchicalFlexGridLib
Imports DateFormatDll.Module1
Imports VB = Microsoft.VisualBasic
Imports ELDETRO.Sk_ModGlobalForDAO

Partial Friend Class Form305
	Inherits System.Windows.Forms.Form
	
    ''' <summary>
    ''' Escape (key code 27) hides the product grid and returns focus to TextPrd. The grid's rows
    ''' are left as they are, so it can be shown again without refilling.
    ''' </summary>
    Private Sub Grid1_KeyDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyDownEvent) Handles Grid1.KeyDownEvent
        Dim KeyCode As Short = eventArgs.keyCode
        Dim Shift As Short = eventArgs.shift
        On Error Resume Next
        If KeyCode = 27 Then
            TextPrd.Focus()
            Grid1.Visible = False
        End If
    End Sub
	
    ''' <summary>
    ''' Enter picks the grid's current row. The product number is read from column 0 of that row,
    ''' and later columns are copied into the line fields. The column layout depends on the
    ''' "useexpdate" parameter: with it, an extra column at index 3 shifts the other values one
    ''' place right. Afterwards the grid is cleared, so whatever shows it again has to repopulate
    ''' it.
    ''' </summary>
    Private Sub Grid1_KeyPressEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent) Handles Grid1.KeyPressEvent
        Dim KeyAscii As Short = eventArgs.keyAscii
        On Error Resume Next
        Dim TextCombo3 As String = String.Empty
        Dim TextPrdtext As String = String.Empty
        Dim textproduct As String = String.Empty
        If KeyAscii = 13 Then
            Dim col As Integer
            Dim row As Integer
            col = 0
            ' The row is saved before Col is changed, so the same row is read again after the
            ' column switch. Setting Col to 0 makes Grid1.Text return the product number cell.
            row = Grid1.Row
            Grid1.Col = col
            Dim tmp_Sta As Double = VB.Val(Grid1.Text)
            ' Val gives 0 for a blank or non-numeric cell, so such a row ends the handler here.
            ' The grid stays visible and no field is touched.
            If tmp_Sta <= 0 Then Exit Sub
            If col > 0 Then Exit Sub

            If col = 0 Then
                Dim inti As Short
                Grid1.Col = 0
                Grid1.Row = row
                textproduct = Grid1.Text
                If VB.Val(textproduct) > 0 Then
                    ' Seeks pms.Mytable8 on the product number, so the table is positioned on that
                    ' product for code that reads it later. The result of the seek is not checked
                    ' here.
                    pms.Mytable8.Seek("=", VB.Val(textproduct))
                    ' Column 1 holds the product's text, which goes into TextPrd. TextCombo3 joins
                    ' that text and the product number with three spaces between them.
                    TextPrdtext = Grid1.get_TextMatrix(row, 1)
                    TextCombo3 = TextPrdtext & "   " & textproduct
                    TextPrd.Text = TextPrdtext
                    ' With expiry dates on, the row reads: column 3 is the expiry value for
                    ' Text21, column 4 goes to Text13, column 7 to Text8 and column 8 to Text43.
                    ' Text21 is later validated as a month/year date.
                    If GetParameterDataTable("useexpdate", False, 0) = True Then
                        inti = 3
                        Text21.Text = Grid1.get_TextMatrix(row, 3)
                        Text13.Text = Grid1.get_TextMatrix(row, 4)
                        ' The format pattern rounds to two decimals. A cell of 12.5 shows "12.50",
                        ' 1234.567 shows "1234.57", and a non-numeric cell shows "0.00" because
                        ' Val returns 0.
                        Text43.Text = VB.Format(VB.Val(Grid1.get_TextMatrix(row, 8)), "##########0.00")
                        ' Text8 takes the raw cell text as converted by pms.DecimalUpto24Num; no
                        ' format pattern is applied here.
                        Text8.Text = pms.DecimalUpto24Num(Grid1.get_TextMatrix(row, 7))
                    Else
                        ' Without expiry dates, every column is one place lower: column 3 goes to
                        ' Text13, column 6 to Text8 and column 7 to Text43. Text21 is not touched.
                        Text13.Text = Grid1.get_TextMatrix(row, 3)
                        Text43.Text = VB.Format(VB.Val(Grid1.get_TextMatrix(row, 7)), "########0.00")
                        Text8.Text = pms.DecimalUpto24Num(Grid1.get_TextMatrix(row, 6))
                    End If

                    ' Clear runs only after every value has been copied out; moving it earlier
                    ' would leave the text boxes blank.
                    Grid1.Clear()
                End If
            End If
            ' After a pick, focus moves on to Text23 for the next entry. Otherwise it returns to
            ' TextPrd. The grid is hidden in both cases.
            If VB.Val(textproduct) > 0 Then
                Text23.Focus()
                Grid1.Visible = False
            Else
                TextPrd.Focus()
                Grid1.Visible = False
            End If
        End If
        TextCombo3 = Nothing : TextPrdtext = Nothing : textproduct = Nothing
    End Sub
	
	
    ''' <summary>
    ''' Double-click here, Enter in List1_KeyPress, and double-click or Enter on MSHFlexList all
    ''' pass this form to SampleListProdAddUp. That routine adds the chosen list entry.
    ''' </summary>
    Private Sub List1_DblClick()
        On Error Resume Next
        SampleListProdAddUp(Me)
    End Sub
	
	
	Private Sub List1_KeyPress(ByRef KeyAscii As Integer)
		On Error Resume Next
		If KeyAscii = 13 Then
            SampleListProdAddUp(Me)
		End If
	End Sub
	
	
    ''' <summary>
    ''' A Shift value of 2 is the Ctrl modifier and key code 65 is 'A', so Ctrl+A returns focus to
    ''' TextPrd.
    ''' </summary>
    Private Sub List1_KeyUp(ByRef KeyCode As Integer, ByRef Shift As Integer)
        On Error Resume Next
        If Shift = 2 And KeyCode = 65 Then
            TextPrd.Focus()
        End If
    End Sub
	
    ''' <summary>
    ''' Double-clicking an entry in List14 passes the form to SamplePaymentListAddUp.
    ''' </summary>
    Private Sub List14_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles List14.DoubleClick
        On Error Resume Next
        SamplePaymentListAddUp(Me)
    End Sub
	
    ''' <summary>
    ''' Keeps List13's selection in step with List14. KeyDown fires before List14 moves, so List13
    ''' is set one past or one before List14's current index, where List14 is about to land. For
    ''' example, List14 at 2 with Down sets List13 to 3. On the first item, Up gives -1, which
    ''' clears List13's selection. Past the last item the assignment raises an error, which Resume
    ''' Next skips.
    ''' </summary>
    Private Sub List14_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles List14.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        ' Dividing KeyData by &H10000 leaves only the modifier bits: 1 for Shift, 2 for Ctrl and 4
        ' for Alt.
        Dim Shift As Integer = eventArgs.KeyData \ &H10000
        Dim I As Integer
        On Error Resume Next
        If KeyCode = System.Windows.Forms.Keys.Down Then
            I = List14.SelectedIndex
            List13.SelectedIndex = I + 1
        End If
        If KeyCode = System.Windows.Forms.Keys.Up Then
            I = List14.SelectedIndex
            List13.SelectedIndex = I - 1
        End If
        I = 0
    End Sub
	
    Private Sub List14_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles List14.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
	
    Private Sub List14_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles List14.KeyUp
        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Shift As Integer = eventArgs.KeyData \ &H10000
        On Error Resume Next
        ' Comparison binds tighter than And, so this reads Control And (KeyCode = 65), meaning
        ' Ctrl+A, which jumps to Combo6.
        If eventArgs.Control And KeyCode = 65 Then
            Combo6.Focus()
        End If
    End Sub
	
    ''' <summary>
    ''' Double-clicking an entry in List19 passes the form to SampleCreditListAddUp.
    ''' </summary>
    Private Sub List19_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles List19.DoubleClick
        On Error Resume Next
        SampleCreditListAddUp(Me)
    End Sub
	
    ''' <summary>
    ''' Same look-ahead pairing as List14 and List13, here keeping List20 one step in line with
    ''' List19 on Up and Down.
    ''' </summary>
    Private Sub List19_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles List19.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Shift As Integer = eventArgs.KeyData \ &H10000
        Dim I As Integer
        On Error Resume Next
        If KeyCode = System.Windows.Forms.Keys.Down Then
            I = List19.SelectedIndex
            List20.SelectedIndex = I + 1
        End If
        If KeyCode = System.Windows.Forms.Keys.Up Then
            I = List19.SelectedIndex
            List20.SelectedIndex = I - 1
        End If
        I = 0
    End Sub
	
    Private Sub List19_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles List19.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
	
    Private Sub List19_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles List19.KeyUp
        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Shift As Integer = eventArgs.KeyData \ &H10000
        On Error Resume Next
        ' Ctrl+A in List19 jumps to Combo3.
        If eventArgs.Control And KeyCode = 65 Then
            Combo3.Focus()
        End If
    End Sub
	
    ''' <summary>
    ''' Escape closes MSHFlexGrid1. It first sets focus to TextPrd, then makes Combo2 and Combo10
    ''' enabled and Text8 editable again. Those three lines run before the three If blocks below, so
    ''' the blocks see the controls already restored and focus stays on TextPrd. The grid is hidden
    ''' last.
    ''' </summary>
    Private Sub MSHFlexGrid1_KeyUpEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyUpEvent) Handles MSHFlexGrid1.KeyUpEvent
        Dim KeyCode As Short = eventArgs.keyCode
        Dim Shift As Short = eventArgs.shift
        On Error Resume Next
        If KeyCode = 27 Then
            TextPrd.Focus()
            If Combo2.Enabled = False Then Combo2.Enabled = True
            If Text8.ReadOnly = True Then Text8.ReadOnly = False
            If Combo10.Enabled = False Then Combo10.Enabled = True
            If Combo2.Enabled = False Then
                Combo2.Enabled = True
                Combo2.Focus()
                If Text8.ReadOnly = True Then Text8.ReadOnly = False
                If Combo10.Enabled = False Then Combo10.Enabled = True
            End If
            If Text8.ReadOnly = True Then
                Text8.ReadOnly = False
                Text8.Focus()
                If Combo2.Enabled = False Then Combo2.Enabled = True
                If Combo10.Enabled = False Then Combo10.Enabled = True
            End If
            If Combo10.Enabled = False Then
                Combo10.Enabled = True
                Combo10.Focus()
                If Combo2.Enabled = False Then Combo2.Enabled = True
                If Combo10.Enabled = False Then Combo10.Enabled = True
            End If
            MSHFlexGrid1.Visible = False
        End If
    End Sub
	
    Private Sub MSHFlexList_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexList.DblClick
        On Error Resume Next
        SampleListProdAddUp(Me)
    End Sub
	
    ''' <summary>
    ''' EnterCell paints the current cell lime and LeaveCell repaints it white. Together they keep
    ''' only the cell under the cursor highlighted.
    ''' </summary>
    Private Sub MSHFlexList_EnterCell(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexList.EnterCell
        On Error Resume Next
        With MSHFlexList
            .CellBackColor = System.Drawing.Color.Lime
        End With
    End Sub
	
    Private Sub MSHFlexList_KeyDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyDownEvent) Handles MSHFlexList.KeyDownEvent
        Dim KeyCode As Short = eventArgs.keyCode
        Dim Shift As Short = eventArgs.shift
        On Error Resume Next
        ' F9 (120) or the bare 'A' key (65) returns to TextPrd and resets txtListSta to 0. Escape
        ' (27) moves focus to Command2.
        If KeyCode = 120 Or KeyCode = 65 Then TextPrd.Focus() : txtListSta.Text = 0
        If KeyCode = 27 Then Command2.Focus()
    End Sub
	
    Private Sub MSHFlexList_KeyPressEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent) Handles MSHFlexList.KeyPressEvent
        Dim KeyAscii As Short = eventArgs.keyAscii
        On Error Resume Next
        If KeyAscii = 13 Then SampleListProdAddUp(Me)
    End Sub
	
    Private Sub MSHFlexList_LeaveCell(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexList.LeaveCell
        On Error Resume Next
        With MSHFlexList
            .CellBackColor = System.Drawing.Color.White
        End With
    End Sub
	
    Private Sub Text1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Enter
        On Error Resume Next
        TextSelect(Text1)
        Text1.BackColor = System.Drawing.Color.Lime
    End Sub
	
	Private Sub Text1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Shift As Integer = eventArgs.KeyData \ &H10000
        On Error Resume Next
        ' Keyb sees every key before the shortcuts below are checked.
        Keyb(eventArgs)
        ' PageUp (33) goes back to TextPrd and PageDown (34) jumps to Command1.
        If KeyCode = 33 Then TextPrd.Focus()
        If KeyCode = 34 Then Command1.Focus()
        ' And binds tighter than Or, so this is true for Ctrl+D, or for F11 (122) with or without
        ' modifiers. Either one shows GroupBox1 and focuses Textprddetail.
        If eventArgs.Control And KeyCode = 68 Or KeyCode = 122 Then
            GroupBox1.Visible = True
            Textprddetail.Focus()
        End If
    End Sub
	
    Private Sub Text1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text1.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
	
    ''' <summary>
    ''' Text10, Text11 and Text12 each rerun SampleCalTotal on every text change, including changes
    ''' made by code. So the total follows each keystroke.
    ''' </summary>
    Private Sub Text10_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text10.TextChanged
        On Error Resume Next
        SampleCalTotal(Me)
    End Sub
	
    Private Sub Text10_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text10.Enter
        On Error Resume Next
        TextSelect(Text10)
    End Sub
	
    Private Sub Text10_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text10.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Shift As Integer = eventArgs.KeyData \ &H10000
        On Error Resume Next
        Keyb(eventArgs)
    End Sub
	
    Private Sub Text10_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text10.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
	
    ''' <summary>
    ''' Blank or whitespace-only input passes; only non-blank, non-numeric text cancels and keeps
    ''' focus in the box. For example, "12a" is refused and "" is accepted. Cancel starts from the
    ''' incoming value, so an earlier cancel is never undone. Text11, Text12 and Text14 use the same
    ''' rule.
    ''' </summary>
    Private Sub Text10_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text10.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        On Error Resume Next
        If Not VB.IsNumeric(Text10.Text) Then
            If Text10.Text.Trim().Length > 0 Then Cancel = True
        End If
        eventArgs.Cancel = Cancel
    End Sub
	
    Private Sub Text11_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text11.TextChanged
        On Error Resume Next
        SampleCalTotal(Me)
    End Sub
	
    Private Sub Text11_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text11.Enter
        On Error Resume Next
        TextSelect(Text11)
    End Sub
	
	Private Sub Text11_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text11.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Shift As Integer = eventArgs.KeyData \ &H10000
        On Error Resume Next
        Keyb(eventArgs)
    End Sub
	
    Private Sub Text11_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text11.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
	
    Private Sub Text11_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text11.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        On Error Resume Next
        If Not VB.IsNumeric(Text11.Text) Then
            If Text11.Text.Trim().Length > 0 Then Cancel = True
        End If
        eventArgs.Cancel = Cancel
    End Sub
	
    Private Sub Text12_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text12.TextChanged
        On Error Resume Next
        SampleCalTotal(Me)
    End Sub
	
    Private Sub Text12_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text12.Enter
        On Error Resume Next
        TextSelect(Text12)
        ' When Text9 already holds a value above zero, entering Text12 sends focus straight on to
        ' Command1, so Text12 is skipped.
        If Val(Text9.Text) > 0 Then
            Command1.Focus()
        End If
    End Sub
	
    Private Sub Text12_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text12.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Shift As Integer = eventArgs.KeyData \ &H10000
        On Error Resume Next
        Keyb(eventArgs)
    End Sub
	
    Private Sub Text12_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text12.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
	
    Private Sub Text12_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text12.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        On Error Resume Next
        If Not VB.IsNumeric(Text12.Text) Then
            If Text12.Text.Trim().Length > 0 Then Cancel = True
        End If
        eventArgs.Cancel = Cancel
    End Sub
	
    Private Sub Text13_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text13.Enter
        On Error Resume Next
        TextSelect(Text13)
        Text13.BackColor = System.Drawing.Color.Lime
        ' An empty Text13 sends focus back to TextPrd, so this field can only be worked on once a
        ' product pick has filled it.
        If Text13.Text.Trim().Length = 0 Then
            TextPrd.Focus()
        End If
    End Sub
	
	Private Sub Text13_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text13.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Shift As Integer = eventArgs.KeyData \ &H10000
        On Error Resume Next
        Keyb(eventArgs)
        If KeyCode = 33 Then TextPrd.Focus()
        If KeyCode = 34 Then Command1.Focus()
    End Sub
	
    ''' <summary>
    ''' Lowercase letters a to z (codes 97 to 122) are shifted down by 32 before KeyF sees them. For
    ''' example, 'b' (98) becomes 'B' (66).
    ''' </summary>
    Private Sub Text13_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text13.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        On Error Resume Next
        If KeyAscii >= 97 And KeyAscii <= 122 Then
            KeyAscii = KeyAscii - 32
            eventArgs.KeyChar = Chr(KeyAscii)
        End If
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
	
	Private Sub Text14_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text14.Enter
		On Error Resume Next
		TextSelect(Text14)
	End Sub
	
    Private Sub Text14_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text14.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Shift As Integer = eventArgs.KeyData \ &H10000
        On Error Resume Next
        Keyb(eventArgs)
    End Sub
	
    Private Sub Text14_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text14.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
	
	Private Sub Text14_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text14.Validating
		Dim Cancel As Boolean = eventArgs.Cancel
		On Error Resume Next
		If Not VB.IsNumeric(Text14.Text) Then
			If Text14.Text.Trim().Length > 0 Then Cancel = True
		End If
		eventArgs.Cancel = Cancel
	End Sub
	
    Private Sub Text15_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text15.Enter
        On Error Resume Next
        TextSelect(Text15)
    End Sub
	
    Private Sub Text15_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text15.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
	
	''' <summary>
	''' A value that is not a date is accepted only when IsMaskDateBlank reports the mask as blank.
	''' Otherwise input is cancelled and focus is kept. A valid date is left as typed, unlike
	''' Text17, Text18 and Text22, which also run DateCheck and reformat.
	''' </summary>
	Private Sub Text15_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text15.Validating
		Dim Cancel As Boolean = eventArgs.Cancel
		On Error Resume Next
        Dim I As Boolean
        If Not IsDate(Text15.Text) Then
			I = IsMaskDateBlank(Text15)
			If Not I Then
				Cancel = True
				Text15.Focus()
			End If
		End If
		eventArgs.Cancel = Cancel
		I = False
	End Sub
	
    Private Sub Text16_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text16.Enter
        On Error Resume Next
        TextSelect(Text16)
    End Sub
	
    Private Sub Text16_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text16.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Shift As Integer = eventArgs.KeyData \ &H10000
        On Error Resume Next
        Keyb(eventArgs)
        ' Calls GetNMaster, passing the key, the event, this form and Text16, for F2, for Insert
        ' when Shift is not held, and for Ctrl+D. Keyb has already seen the key.
        If KeyCode = System.Windows.Forms.Keys.F2 Or (KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Control) Or (KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Shift = 4) Or (KeyCode = System.Windows.Forms.Keys.Insert And eventArgs.Shift = 0) Or (KeyCode = System.Windows.Forms.Keys.D And eventArgs.Control) Then Call GetNMaster(KeyCode, eventArgs, Me, Text16)
    End Sub
	
    Private Sub Text16_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text16.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        On Error Resume Next
        ' Uppercases a to z typed into Text16, in the same way as Text13.
        If KeyAscii >= 97 And KeyAscii <= 122 Then
            KeyAscii = KeyAscii - 32
            eventArgs.KeyChar = Chr(KeyAscii)
        End If
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
	
    Private Sub Text17_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text17.Enter
        On Error Resume Next
        TextSelect(Text17)
    End Sub
	
    Private Sub Text17_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text17.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Shift As Integer = eventArgs.KeyData \ &H10000
        On Error Resume Next
        Keyb(eventArgs)
    End Sub
	
    Private Sub Text17_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text17.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
	
    ''' <summary>
    ''' A non-date is handled as in Text15. A real date goes through pms.DateCheck, and a return of
    ''' 1 cancels. The text is still rewritten by pms.DateFormat whether or not it was cancelled.
    ''' Text18 and Text22 follow the same steps.
    ''' </summary>
    Private Sub Text17_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text17.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim T As Boolean
        Dim TFDate As Integer
        On Error Resume Next
        If Not IsDate(Text17.Text) Then
            T = IsMaskDateBlank(Text17)
            If Not T Then
                Cancel = True
                Text17.Focus()
            End If
        Else
            TFDate = pms.DateCheck(Text17)
            If TFDate = 1 Then Cancel = True
            Text17.Text = pms.DateFormat(Text17)
        End If
        eventArgs.Cancel = Cancel
        TFDate = 0 : T = False
    End Sub
	
    Private Sub Text18_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text18.Enter
        On Error Resume Next
        TextSelect(Text18)
    End Sub
	
    Private Sub Text18_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text18.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Shift As Integer = eventArgs.KeyData \ &H10000
        On Error Resume Next
        Keyb(eventArgs)
    End Sub
	
    Private Sub Text18_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text18.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
	
    Private Sub Text18_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text18.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim T As Boolean
        Dim TFDate As Integer
        On Error Resume Next
        If Not IsDate(Text18.Text) Then
            T = IsMaskDateBlank(Text18)
            If Not T Then
                Cancel = True
                Text18.Focus()
            End If
        Else
            TFDate = pms.DateCheck(Text18)
            If TFDate = 1 Then Cancel = True
            Text18.Text = pms.DateFormat(Text18)
        End If
        eventArgs.Cancel = Cancel
        TFDate = 0 : T = False
    End Sub
	
    Private Sub Text19_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text19.Enter
        Dim I As Integer
        On Error Resume Next
        TextSelect(Text19)
        Text19.BackColor = System.Drawing.Color.Lime
    End Sub
	
	''' <summary>
	''' Ctrl+D (68) raises Text23 just enough to make Text19 plus Text23 a whole number. For
	''' example, with Text19 = 2.3 and Text23 = 1.4, z is 3.7, so Text23 becomes 1.4 + 1 - 0.7 = 1.7
	''' and the sum is 4. A sum that is already whole is left alone.
	''' </summary>
	Private Sub Text19_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text19.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Shift As Integer = eventArgs.KeyData \ &H10000
        Dim z As Double
        On Error Resume Next
        If eventArgs.Control And KeyCode = 68 Then
            z = VB.Val(Text19.Text) + VB.Val(Text23.Text)
            If z <> Math.Round(z) Then
                Text23.Text = VB.Val(Text23.Text) + 1 - (z - Int(z))
            End If
        End If
        Keyb(eventArgs)
        If KeyCode = 33 Then TextPrd.Focus()
        ' PageDown validates Text19 with a throwaway CancelEventArgs, which normalises the number
        ' but ignores any cancel. It then runs Command1_Click directly instead of moving focus.
        If KeyCode = 34 Then Text19_Validating(Text19, New System.ComponentModel.CancelEventArgs(False)) : Command1_Click(Command1, New System.EventArgs())
    End Sub
	
    Private Sub Text19_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text19.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
	
    Private Sub Text19_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text19.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        On Error Resume Next
        If Not VB.IsNumeric(Text19.Text) Then
            If Text19.Text.Trim().Length > 0 Then Cancel = True
        Else
            ' Rewriting through Val normalises the number, so "007.50" becomes "7.5".
            Text19.Text = VB.Val(Text19.Text).ToString
        End If
        eventArgs.Cancel = Cancel
    End Sub
	
    Private Sub Text2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.Enter
        On Error Resume Next
        TextSelect(Text2)
    End Sub
	
    Private Sub Text2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text2.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
	
    Private Sub Text20_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text20.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
	
	Private Sub Text21_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text21.Enter
		On Error Resume Next
		TextSelect(Text21)
		Text21.BackColor = System.Drawing.Color.Lime
	End Sub
	
	Private Sub Text21_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text21.KeyDown
		Dim KeyCode As Integer = eventArgs.KeyCode
		Dim Shift As Integer = eventArgs.KeyData \ &H10000
        On Error Resume Next
        Keyb(eventArgs)
        If KeyCode = 33 Then TextPrd.Focus()
		If KeyCode = 34 Then Command1.Focus()
	End Sub
	
	Private Sub Text21_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text21.KeyPress
		' KeyAscii is read here, but Text21 has no uppercasing step; keys go straight to KeyF.
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
	End Sub
	
	Private Sub Text21_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text21.Validating
		Dim Cancel As Boolean = eventArgs.Cancel
        Dim ISdatetext As String = String.Empty
        Dim I As Boolean
        On Error Resume Next
        ' Text21 holds a month/year value. When pms.UseDateInDMY is False, "01/" is placed in
        ' front so IsDate sees a full date. For example, "06/27" is tested as "01/06/27". In DMY
        ' mode the text is tested as typed.
        ISdatetext = IIf(pms.UseDateInDMY, "", "01/")
        ISdatetext = ISdatetext & Text21.Text
        If Not IsDate(ISdatetext) Then
            ' A value that is not a date is accepted only if IsMaskDateBlankExp treats the mask as
            ' blank for the current date mode. A valid value is passed to Sk_ValidMSKDateMMYY.
            I = IsMaskDateBlankExp(Text21, pms.UseDateInDMY)
            If Not I Then
                Cancel = True
                Text21.Focus()
            End If
        Else
            Call PmsUtl.Sk_ValidMSKDateMMYY(Text21)
        End If
        eventArgs.Cancel = Cancel
        I = False
        ISdatetext = String.Empty
	End Sub
	
	Private Sub Text22_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text22.Enter
		On Error Resume Next
		TextSelect(Text22)
	End Sub
	
    Private Sub Text22_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text22.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Shift As Integer = eventArgs.KeyData \ &H10000
        On Error Resume Next
        Keyb(eventArgs)
    End Sub
	
    Private Sub Text22_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text22.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
	
    Private Sub Text22_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text22.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim T As Boolean
        Dim TFDate As Integer
        On Error Resume Next
        If Not IsDate(Text22.Text) Then
            T = IsMaskDateBlank(Text22)
            If Not T Then
                Cancel = True
                Text22.Focus()
            End If
        Else
            TFDate = pms.DateCheck(Text22)
            If TFDate = 1 Then Cancel = True
            Text22.Text = pms.DateFormat(Text22)
        End If
        eventArgs.Cancel = Cancel
        TFDate = 0 : T = False
    End Sub
	
    Private Sub Text23_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text23.Enter
        Dim aRecordSet As Integer
        On Error Resume Next
        TextSelect(Text23)
        Text23.BackColor = System.Drawing.Color.Lime
        aRecordSet = 0
        ' When Text41 holds a value above zero, entering Text23 overwrites Text8 with that number,
        ' replacing what the product pick put there.
        If Val(Text41.Text) > 0 Then Text8.Text = VB.Val(Text41.Text)
        aRecordSet = 0
    End Sub
End Class
