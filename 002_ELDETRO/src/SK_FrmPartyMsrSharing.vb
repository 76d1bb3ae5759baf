' A data-entry form that collects a date, a name looked up in the msr table, a party looked up in
' the Party table and an amount, and passes the whole form to shared Sk_ helpers to fill, trim,
' resize and accept a flex grid. Each lookup box works the same way: Enter on a blank or unmatched
' value opens a pick list, and SK_Strvalidate then checks the text against its table and is given
' a paired box. Escape moves focus backwards through the fields, and Ctrl+A or F9 moves into the
' grid. Nearly every handler uses On Error Resume Next, so a failing helper or database call is
' skipped silently and the next statement runs.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports DateFormatDll
Partial Friend Class SK_FrmPartyMsrSharing
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' The fill button hands the whole form to Sk_FillPartyMSRgrid, so the helper reads the entry
    ''' fields and the grid straight from the form.
    ''' </summary>
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        On Error Resume Next
        Sk_FillPartyMSRgrid(Me)
    End Sub
	
	''' <summary>
	''' Accepting is left entirely to Sk_AcceptPartyMsrSharing, which receives the form itself
	''' rather than separate values.
	''' </summary>
	Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
        On Error Resume Next
        Sk_AcceptPartyMsrSharing(Me)
	End Sub
	
	''' <summary>
	''' KeyData keeps the modifier keys in its high word, so dividing by &amp;H10000 gives 1 for
	''' Shift, 2 for Ctrl and 4 for Alt. Here only Escape is used, and it moves focus back to Text1.
	''' </summary>
	Private Sub Command3_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command3.KeyDown
		On Error Resume Next
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		If KeyCode = System.Windows.Forms.Keys.Escape Then Text1.Focus()
	End Sub
	
	''' <summary>
	''' The Enter and Leave handlers of both buttons switch the back colour between two OLE colour
	''' values, so the focused button stands out.
	''' </summary>
	Private Sub Command3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Enter
		
		On Error Resume Next
		Command3.BackColor = System.Drawing.ColorTranslator.FromOle(&H80FF)
	End Sub
	
	Private Sub Command3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Leave
		
		On Error Resume Next
		Command3.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
	End Sub
	
	''' <summary>
	''' Closing raises FormClosed, where SK_UnloadForm is consulted with Check1.
	''' </summary>
	Private Sub Command5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command5.Click
        On Error Resume Next
        Me.Close()
	End Sub
	
	Private Sub Command5_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command5.KeyDown
		On Error Resume Next
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		If KeyCode = System.Windows.Forms.Keys.Escape Then Text1.Focus()
	End Sub
	
	Private Sub Command5_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command5.Enter
		
		
		On Error Resume Next
		Command5.BackColor = System.Drawing.ColorTranslator.FromOle(&H80FF)
	End Sub
	
	Private Sub Command5_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command5.Leave
		
		
		On Error Resume Next
		Command5.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
	End Sub
	
	''' <summary>
	''' RejectValidate receives the key code together with Check1. A code that comes back as 0 marks
	''' the key as handled, so the character is dropped.
	''' </summary>
	Private Sub SK_FrmPartyMsrSharing_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
		On Error Resume Next
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        RejectValidate(KeyAscii, Check1)
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	''' <summary>
	''' The date starts as today's date in dd/MM/yyyy form, e.g. 05/03/2024, and is left out of the
	''' tab order until Text2 or Text4 first gets focus.
	''' </summary>
	Private Sub SK_FrmPartyMsrSharing_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        Me.BackColor = System.Drawing.Color.FromArgb(192, 192, 255)
		MaskEdBox1.Text = Format(Today, "dd/MM/yyyy")
		MaskEdBox1.TabStop = False
        Sk_ResizePartyMSRgrid(Me)
	End Sub
	
	Private Sub SK_FrmPartyMsrSharing_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        On Error Resume Next
        Dim Cancel As Boolean
        If SK_UnloadForm(Check1, "Reject ???") = False Then Cancel = True
    End Sub

    ''' <summary>
    ''' The box turns Lime while focused and White again in Leave. The text box handlers use the
    ''' same pattern.
    ''' </summary>
    Private Sub MaskEdBox1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox1.Enter
        On Error Resume Next
        TextSelect(MaskEdBox1)
        MaskEdBox1.BackColor = System.Drawing.Color.Lime
    End Sub

    ''' <summary>
    ''' Keyb handles the shared navigation keys before this handler checks for Escape, which sends
    ''' focus to the MSR box.
    ''' </summary>
    Private Sub MaskEdBox1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MaskEdBox1.KeyDown
        On Error Resume Next
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Keyb(eventArgs)
        If KeyCode = System.Windows.Forms.Keys.Escape Then Text2.Focus()
    End Sub

    ''' <summary>
    ''' Pressing Enter first passes the active control to Sk_Fulldate and then hands the key to
    ''' KeyF. KeyChar is then rebuilt from the code that was read before those calls.
    ''' </summary>
    Private Sub MaskEdBox1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MaskEdBox1.KeyPress
        On Error Resume Next
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii = 13 Then Sk_Fulldate(Me.ActiveControl)
        KeyF(eventArgs)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub MaskEdBox1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox1.Leave
        On Error Resume Next
        MaskEdBox1.BackColor = System.Drawing.Color.White
    End Sub

    ''' <summary>
    ''' A blank mask passes validation so the date can be left empty. Text that is not a date and
    ''' not blank keeps focus in the box. A real date is still refused when DateCheck returns 1, and
    ''' in every case it is rewritten through DateFormat.
    ''' </summary>
    Private Sub MaskEdBox1_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles MaskEdBox1.Validating
        On Error Resume Next
        Dim Cancel As Boolean = eventArgs.Cancel
        If (IsDate(MaskEdBox1.Text) = False) Then
            If (IsMaskDateBlank(MaskEdBox1) = False) Then
                Cancel = True
            End If
        Else
            If DateCheck(MaskEdBox1) = 1 Then Cancel = True
            MaskEdBox1.Text = DateFormat(MaskEdBox1)
        End If
        eventArgs.Cancel = Cancel
    End Sub

    ''' <summary>
    ''' A double click, or Enter in the grid below, removes an item through
    ''' Sk_RemovePartyMSRgridItem. The helper works out which row from the form's grid.
    ''' </summary>
    Private Sub MSHFlexGrid1_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.DblClick
        On Error Resume Next
        Sk_RemovePartyMSRgridItem(Me)
    End Sub

    Private Sub MSHFlexGrid1_KeyPressEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent) Handles MSHFlexGrid1.KeyPressEvent
        On Error Resume Next
        If eventArgs.keyAscii = 13 Then
            Sk_RemovePartyMSRgridItem(Me)
        End If
    End Sub

    ''' <summary>
    ''' Row 0 is left alone so the top row is never painted. Any other current cell is shown in
    ''' Yellow while the grid or cell has focus, and LeaveCell and Leave set it back to White.
    ''' </summary>
    Private Sub MSHFlexGrid1_EnterCell(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.EnterCell
        On Error Resume Next
        If MSHFlexGrid1.Row > 0 Then
            MSHFlexGrid1.CellBackColor = System.Drawing.Color.Yellow
        End If
    End Sub

    Private Sub MSHFlexGrid1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.Enter
        On Error Resume Next
        If MSHFlexGrid1.Row > 0 Then
            MSHFlexGrid1.CellBackColor = System.Drawing.Color.Yellow
        End If
    End Sub

    ''' <summary>
    ''' The grid's shift argument uses the same bit mask, so bit 2 means Ctrl: Ctrl+A (key code 65)
    ''' returns to the MSR box, and Escape (27) moves on to the accept button.
    ''' </summary>
    Private Sub MSHFlexGrid1_KeyDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyDownEvent) Handles MSHFlexGrid1.KeyDownEvent
        On Error Resume Next
        Dim temp As Object
        temp = (eventArgs.shift And 2) > 0
        If eventArgs.keyCode = 65 Then
            If CBool(temp) = True Then
                Text2.Focus()
            End If
        End If
        If eventArgs.keyCode = 27 Then
            Command3.Focus()
        End If
    End Sub

    Private Sub MSHFlexGrid1_LeaveCell(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.LeaveCell
        On Error Resume Next
        If MSHFlexGrid1.Row > 0 Then
            MSHFlexGrid1.CellBackColor = System.Drawing.Color.White
        End If
    End Sub

    Private Sub MSHFlexGrid1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.Leave
        On Error Resume Next
        If MSHFlexGrid1.Row > 0 Then
            MSHFlexGrid1.CellBackColor = System.Drawing.Color.White
        End If
    End Sub

    ''' <summary>
    ''' Opens the MSR pick list, ordered by name, over Text2. SK_Strvalidate then checks the chosen
    ''' name against msrname and is given Text1 as its paired box.
    ''' </summary>
    Private Sub Text2_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.DoubleClick
        On Error Resume Next
        Dim Selection As String = String.Empty
        Selection = "Select msrname As B From msr Order By msrname"
        Sk_Selectionwindow(Text2, Selection, "MSR LIST", G_Con, Text3, 0)
        SK_Strvalidate(Text2, Text1, "msrno", "msrname", "msr", G_Con, "")
    End Sub

    ''' <summary>
    ''' Reaching this box puts the date and party boxes back in the tab order that the form load
    ''' took them out of.
    ''' </summary>
    Private Sub Text2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.Enter
        On Error Resume Next
        TextSelect(Text2)
        If MaskEdBox1.TabStop = False Then
            MaskEdBox1.TabStop = True
        End If
        If Text4.TabStop = False Then
            Text4.TabStop = True
        End If
        Text2.BackColor = System.Drawing.Color.Lime
    End Sub

    ''' <summary>
    ''' The Ctrl test is built as in the other handlers: Ctrl+A gives KeyData \ &amp;H10000 = 2, and
    ''' (2 And 2) &gt; 0 is True.
    ''' </summary>
    Private Sub Text2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text2.KeyDown
        On Error Resume Next
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Dim temp As Object
        Keyb(eventArgs)
        temp = (Shift And 2) > 0 ' use Shift & 1 to check shift state
        ' In VB, = binds tighter than And, so this reads as (Ctrl held And key is A) Or F9. The
        ' jump only happens when the grid has at least one row below row 0. It then places the
        ' cursor on row 1, column 0 and paints that cell as EnterCell would.
        If (temp And KeyCode = System.Windows.Forms.Keys.A) Or KeyCode = System.Windows.Forms.Keys.F9 Then
            If MSHFlexGrid1.Rows > 1 Then
                ' VB's Or does not short-circuit, so SK_Strvalidate runs even when the box is
                ' blank. Its result matters only when the box has text.
                If VB.LTrim(VB.RTrim(Text2.Text)) = "" Or SK_Strvalidate(Text2, Text1, "msrno", "msrname", "msr", G_Con, "") Then
                    MSHFlexGrid1.Focus()
                    MSHFlexGrid1.Row = 1
                    MSHFlexGrid1.Col = 0
                    MSHFlexGrid1.CellBackColor = System.Drawing.Color.Yellow
                End If
            End If
        End If
        If KeyCode = System.Windows.Forms.Keys.Escape Then
            If VB.LTrim(VB.RTrim(Text2.Text)) = "" Or SK_Strvalidate(Text2, Text1, "msrno", "msrname", "msr", G_Con, "") Then Command3.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Lowercase letters 97 to 122 are raised to capitals, e.g. "m" (109) becomes "M" (77), so what
    ''' is typed matches the case used by the lookup.
    ''' </summary>
    Private Sub Text2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text2.KeyPress
        On Error Resume Next
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Dim Selection As String = String.Empty
        If (KeyAscii >= 97 And KeyAscii <= 122) Then
            KeyAscii = Asc(UCase(Chr(KeyAscii)))
        End If
        ' Enter opens the pick list when the box is blank or its text fails the lookup. Only a
        ' valid name lets KeyF handle Enter as usual.
        If KeyAscii = 13 Then
            If VB.LTrim(VB.RTrim(Text2.Text)) = "" Or SK_Strvalidate(Text2, Text1, "msrno", "msrname", "msr", G_Con, "") = False Then
                Selection = "Select msrname As B From msr Order By msrname"
                Sk_Selectionwindow(Text2, Selection, "MSR LIST", G_Con, Text3, 0)
                SK_Strvalidate(Text2, Text1, "msrno", "msrname", "msr", G_Con, "")
            Else
                KeyF(eventArgs)
            End If
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If

    End Sub

    Private Sub Text2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.Leave
        On Error Resume Next
        Text2.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
    End Sub

    ''' <summary>
    ''' Focus cannot leave the box while SK_Strvalidate returns False for its text.
    ''' </summary>
    Private Sub Text2_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text2.Validating
        On Error Resume Next
        Dim Cancel As Boolean = eventArgs.Cancel
        If SK_Strvalidate(Text2, Text1, "msrno", "msrname", "msr", G_Con, "") = False Then Cancel = True
        eventArgs.Cancel = Cancel
    End Sub

    Private Sub Text3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text3.Enter
        On Error Resume Next
        TextSelect(Text3)
        Text3.BackColor = System.Drawing.Color.Lime
    End Sub

    ''' <summary>
    ''' The key code and shift values are worked out here but not used. Only Keyb acts on the key.
    ''' </summary>
    Private Sub Text3_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text3.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        On Error Resume Next
        Keyb(eventArgs)
    End Sub

    ''' <summary>
    ''' KeyF sees the key first, then KeyValidate filters the code. A code of 0 from it suppresses
    ''' the character.
    ''' </summary>
    Private Sub Text3_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text3.KeyPress
        On Error Resume Next
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        KeyF(eventArgs)
        KeyAscii = KeyValidate(KeyAscii)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The entry is reformatted to two decimals on leaving: "12.5" becomes "12.50", and text that
    ''' Val cannot read, e.g. "abc", becomes "0.00".
    ''' </summary>
    Private Sub Text3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text3.Leave
        On Error Resume Next
        Text3.Text = Format(Val(Text3.Text), "########0.00")
        Text3.BackColor = System.Drawing.Color.White
    End Sub

    ''' <summary>
    ''' The party pick list shows seven columns. The heading, width and hide strings each hold seven
    ''' comma-separated entries, one per selected field in the same order, so a column added to the
    ''' query needs an entry in all three. The LEFT JOIN keeps parties that have no matching
    ''' groupaccount row.
    ''' </summary>
    Private Sub Text4_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text4.DoubleClick
        On Error Resume Next
        Dim Selection As String = String.Empty
        Dim mheading As String = "P.CODE,PARTY NAME,ADDRESS1,ADDRESS2,CITY,STATE,GROUP UNDER"
        Dim mwidth As String = "1000,3000,3000,3000,2000,2000,2000"
        Dim mhide As String = "1,1,1,1,1,1,1"
        Selection = "SELECT party.pcode, party.pname, party.address1, party.address2, party.city, party.state, groupaccount.groupname FROM party LEFT JOIN groupaccount ON party.accounttype = groupaccount.groupaccno Order By party.pname"
        Sk_MultiColSelectionWindow(Text4, Selection, G_Con, Text2, mheading, mwidth, mhide, 1, 0, Nothing, "", 0, 0, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
        ' The chosen party is checked against Pname in Party, with Text5 as the paired box.
        SK_Strvalidate(Text4, Text5, "Pcode", "Pname", "Party", G_Con, "")
    End Sub

    Private Sub Text4_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text4.Enter
        On Error Resume Next
        TextSelect(Text4)
        If MaskEdBox1.TabStop = False Then
            MaskEdBox1.TabStop = True
        End If
        Text4.BackColor = System.Drawing.Color.Lime
    End Sub

    ''' <summary>
    ''' Escape steps back to the MSR box, but only when the party box is blank or holds a valid
    ''' party.
    ''' </summary>
    Private Sub Text4_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text4.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        On Error Resume Next
        Keyb(eventArgs)
        If KeyCode = System.Windows.Forms.Keys.Escape Then
            If VB.LTrim(VB.RTrim(Text4.Text)) = "" Or SK_Strvalidate(Text4, Text5, "Pcode", "Pname", "Party", G_Con, "") Then Text2.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Uses the same uppercase and Enter rules as the MSR box. A blank or unknown party opens the
    ''' multi-column list, and a valid one lets KeyF handle Enter.
    ''' </summary>
    Private Sub Text4_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text4.KeyPress
        On Error Resume Next
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If (KeyAscii >= 97 And KeyAscii <= 122) Then
            KeyAscii = Asc(UCase(Chr(KeyAscii)))
        End If
        Dim Selection As Object
        Dim mheading As String = String.Empty
        Dim mwidth As String = String.Empty
        Dim mhide As String = String.Empty
        If KeyAscii = 13 Then
            If VB.LTrim(VB.RTrim(Text4.Text)) = "" Or SK_Strvalidate(Text4, Text5, "Pcode", "Pname", "Party", G_Con, "") = False Then
                mheading = "P.CODE,PARTY NAME,ADDRESS1,ADDRESS2,CITY,STATE,GROUP UNDER"
                mwidth = "1000,3000,3000,3000,2000,2000,2000"
                mhide = "1,1,1,1,1,1,1"
                Selection = "SELECT party.pcode, party.pname, party.address1, party.address2, party.city, party.state, groupaccount.groupname FROM party LEFT JOIN groupaccount ON party.accounttype = groupaccount.groupaccno Order By party.pname"
                Sk_MultiColSelectionWindow(Text4, Selection, G_Con, Text2, mheading, mwidth, mhide, 1, 0, Nothing, "", 0, 0, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
                SK_Strvalidate(Text4, Text5, "Pcode", "Pname", "Party", G_Con, "")
            Else
                KeyF(eventArgs)
            End If
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If

    End Sub

    Private Sub Text4_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text4.Leave
        Text4.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
    End Sub

    ''' <summary>
    ''' On Error is set after reading Cancel. A party that fails SK_Strvalidate keeps focus in the
    ''' box.
    ''' </summary>
    Private Sub Text4_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text4.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        On Error Resume Next
        If SK_Strvalidate(Text4, Text5, "Pcode", "Pname", "Party", G_Con, "") = False Then Cancel = True
        eventArgs.Cancel = Cancel
    End Sub

    ''' <summary>
    ''' Text5 is the box paired with the party box in every SK_Strvalidate call here. Whenever its
    ''' text changes, Sk_ResizePartyMSRgrid runs again, just as it does at form load.
    ''' </summary>
    Private Sub Text5_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text5.TextChanged
        On Error Resume Next
        Sk_ResizePartyMSRgrid(Me)
    End Sub
End Class
