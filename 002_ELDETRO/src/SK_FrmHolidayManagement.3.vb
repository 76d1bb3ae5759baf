' Handles keyboard, focus and mouse events for the holiday management form. The form has four flex
' grids whose double-click or Enter calls a row-removal routine, date boxes that check their text
' on leaving, and a contact card (Frame16) that takes the place of the special-date grid's frame
' (Frame18). Focused inputs change colour and change back on leave, and grid cells turn yellow
' while current. Ctrl+A or F9 in a grid jumps to its date box, while Escape in any card field or
' button closes the card and returns focus to MSHFlexGrid5. Party code and party name are linked,
' because changing partyno_TXT looks the name up in the party table, and most handlers run under
' On Error Resume Next, so a failing step is skipped and the rest still runs.
Option Strict Off
Option Explicit On

Imports ADODB
Imports System.Collections.Generic
Imports DateFormatDll
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6


Partial Friend Class Sk_FrmHolidayManagement
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Keyb sees the raw key first; Escape then sends focus back to ListView1, the same place
    ''' MSHFlexGrid5 sends it on Escape.
    ''' </summary>
    Private Sub MaskEdBox6_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MaskEdBox6.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then ListView1.Focus()
    End Sub


    Private Sub MaskEdBox6_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MaskEdBox6.KeyPress
        On Error Resume Next
        ' Enter (13) calls Sk_Fulldate on the box before KeyF sees the key, so the date text is
        ' worked on while the key is still Enter.
        If Asc(eventArgs.KeyChar) = 13 Then
            Call Sk_Fulldate(MaskEdBox6)
        End If
        Call KeyF(eventArgs)
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub


    Private Sub MaskEdBox6_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox6.Leave
        On Error Resume Next
        MaskEdBox6.BackColor = System.Drawing.Color.White
    End Sub
    ''' <summary>
    ''' Setting Cancel keeps focus in the box. Text that is not a date passes only when
    ''' IsMaskDateBlank reports the mask empty. A real date passes unless pms.DateCheck returns 1.
    ''' </summary>
    Private Sub MaskEdBox6_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles MaskEdBox6.Validating
        On Error Resume Next
        Dim flag As Integer

        If Not IsDate(MaskEdBox6.Text) Then
            If Not IsMaskDateBlank(MaskEdBox6) Then eventArgs.Cancel = True
        Else
            flag = pms.DateCheck(MaskEdBox6)
            If flag = 1 Then
                eventArgs.Cancel = True
            End If
            ' This also runs when DateCheck returned 1, so a rejected date is still shown in
            ' pms.DateFormat's form while focus stays in the box.
            MaskEdBox6.Text = pms.DateFormat(MaskEdBox6)
        End If
        flag = 0
    End Sub


    ''' <summary>
    ''' Lime marks the card field that has focus, and each field's Leave handler sets it back to
    ''' white.
    ''' </summary>
    Private Sub mobile1_TXT_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mobile1_TXT.Enter

        On Error Resume Next
        mobile1_TXT.BackColor = System.Drawing.Color.Lime
    End Sub


    ''' <summary>
    ''' The number fields (mobile, phone and pincode) share one order: KeyF first, then the Escape
    ''' check, then the key is replaced through the validation function.
    ''' </summary>
    Private Sub mobile1_TXT_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles mobile1_TXT.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
        ' Escape (27) abandons the card. mkm_Lost_Focus and mkm_contactbook_clear run, Frame16 is
        ' hidden, Frame18 is shown and MSHFlexGrid5 takes focus. The same steps recur in the
        ' KeyPress handler of each card field and button below.
        If Asc(eventArgs.KeyChar) = 27 Then
            Call mkm_Lost_Focus()
            Call mkm_contactbook_clear()
            Frame16.Visible = False
            Frame18.Visible = True
            MSHFlexGrid5.Focus()
        End If
        ' ChrW of the returned code replaces the typed key, so KeyValidateOnlyNumeric alone
        ' decides which character the box receives.
        eventArgs.KeyChar = ChrW(KeyValidateOnlyNumeric(Asc(eventArgs.KeyChar)))
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub


    Private Sub mobile1_TXT_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mobile1_TXT.Leave
        mobile1_TXT.BackColor = System.Drawing.Color.White
    End Sub


    Private Sub mobile2_TXT_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mobile2_TXT.Enter
        mobile2_TXT.BackColor = System.Drawing.Color.Lime
    End Sub


    Private Sub mobile2_TXT_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles mobile2_TXT.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
        If Asc(eventArgs.KeyChar) = 27 Then
            Call mkm_Lost_Focus()
            Call mkm_contactbook_clear()
            Frame16.Visible = False
            Frame18.Visible = True
            MSHFlexGrid5.Focus()
        End If
        eventArgs.KeyChar = ChrW(KeyValidateOnlyNumeric(Asc(eventArgs.KeyChar)))
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    Private Sub mobile2_TXT_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mobile2_TXT.Leave
        On Error Resume Next
        mobile2_TXT.BackColor = System.Drawing.Color.White
    End Sub

    ''' <summary>
    ''' Double-click and Enter (keyAscii 13) both call the same removal routine. Grids 3, 4 and 5
    ''' pair their own routine with the same two triggers.
    ''' </summary>
    Private Sub MSHFlexGrid1_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.DblClick
        On Error Resume Next
        Call Sk_RemoveMeetingdetailGridItem()
    End Sub
    Private Sub MSHFlexGrid1_KeyPressEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent) Handles MSHFlexGrid1.KeyPressEvent
        On Error Resume Next
        If eventArgs.keyAscii = 13 Then
            Call Sk_RemoveMeetingdetailGridItem()
        End If
    End Sub
    ''' <summary>
    ''' Row 0 is never recoloured. From row 1 on, the current cell is yellow while the grid holds it
    ''' and turns white again on LeaveCell or Leave.
    ''' </summary>
    Private Sub MSHFlexGrid1_EnterCell(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.EnterCell
        On Error Resume Next
        If MSHFlexGrid1.Row > 0 Then MSHFlexGrid1.CellBackColor = System.Drawing.Color.Yellow
    End Sub
    Private Sub MSHFlexGrid1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.Enter
        On Error Resume Next
        If MSHFlexGrid1.Row > 0 Then MSHFlexGrid1.CellBackColor = System.Drawing.Color.Yellow
    End Sub


    ''' <summary>
    ''' Ctrl+A or F9 moves focus to MaskEdBox1, and Escape (27) moves it to Command2.
    ''' </summary>
    Private Sub MSHFlexGrid1_KeyDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyDownEvent) Handles MSHFlexGrid1.KeyDownEvent
        On Error Resume Next
        Dim shift As Object
        ' Bit 2 of the flex grid's shift mask is the Ctrl key, so shift is True only while Ctrl is
        ' held; with Option Strict Off the Object is then combined with the key test by And.
        shift = (eventArgs.shift And 2) > 0
        If shift And eventArgs.keyCode = System.Windows.Forms.Keys.A Then
            MaskEdBox1.Focus()
        End If
        ' Key code 120 is F9, which works with or without modifiers.
        If eventArgs.keyCode = 120 Then
            MaskEdBox1.Focus()
        End If
        If eventArgs.keyCode = 27 Then
            Command2.Focus()
        End If
        shift = Nothing
    End Sub

    Private Sub MSHFlexGrid1_LeaveCell(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.LeaveCell
        On Error Resume Next
        If MSHFlexGrid1.Row > 0 Then MSHFlexGrid1.CellBackColor = System.Drawing.Color.White
    End Sub
    Private Sub MSHFlexGrid1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.Leave
        On Error Resume Next
        If MSHFlexGrid1.Row > 0 Then MSHFlexGrid1.CellBackColor = System.Drawing.Color.White
    End Sub

    Private Sub MSHFlexGrid1_MouseMoveEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_MouseMoveEvent) Handles MSHFlexGrid1.MouseMoveEvent
        On Error Resume Next
    End Sub


    ''' <summary>
    ''' Clicking or entering the grid while column 1 is current calls SK_Setcursor with Text8 and
    ''' Picture4. Any other column does nothing.
    ''' </summary>
    Private Sub MSHFlexGrid2_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid2.ClickEvent
        On Error Resume Next
        If MSHFlexGrid2.Col = 1 Then Call SK_Setcursor(MSHFlexGrid2, Text8, Picture4)

    End Sub

    Private Sub MSHFlexGrid2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid2.Enter
        On Error Resume Next
        If MSHFlexGrid2.Col = 1 Then Call SK_Setcursor(MSHFlexGrid2, Text8, Picture4)

    End Sub

    Private Sub MSHFlexGrid2_MouseMoveEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_MouseMoveEvent) Handles MSHFlexGrid2.MouseMoveEvent
        On Error Resume Next
    End Sub


    Private Sub MSHFlexGrid3_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid3.DblClick
        On Error Resume Next
        Call Sk_RemoveWeeklyHolidayGridItem()
    End Sub
    Private Sub MSHFlexGrid3_KeyPressEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent) Handles MSHFlexGrid3.KeyPressEvent
        On Error Resume Next
        If eventArgs.keyAscii = 13 Then
            Call Sk_RemoveWeeklyHolidayGridItem()
        End If
    End Sub

    Private Sub MSHFlexGrid3_EnterCell(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid3.EnterCell
        On Error Resume Next
        If MSHFlexGrid3.Row > 0 Then MSHFlexGrid3.CellBackColor = System.Drawing.Color.Yellow
    End Sub
    Private Sub MSHFlexGrid3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid3.Enter
        On Error Resume Next
        If MSHFlexGrid3.Row > 0 Then MSHFlexGrid3.CellBackColor = System.Drawing.Color.Yellow
    End Sub

    ''' <summary>
    ''' Ctrl+A or F9 go to MaskEdBox2, and Escape goes to MaskEdBox3, the box that MSHFlexGrid4
    ''' jumps to.
    ''' </summary>
    Private Sub MSHFlexGrid3_KeyDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyDownEvent) Handles MSHFlexGrid3.KeyDownEvent
        On Error Resume Next
        Dim shift As Object
        shift = (eventArgs.shift And 2) > 0
        If shift And eventArgs.keyCode = System.Windows.Forms.Keys.A Then
            MaskEdBox2.Focus()
        End If
        If eventArgs.keyCode = 120 Then
            MaskEdBox2.Focus()
        End If
        If eventArgs.keyCode = 27 Then
            MaskEdBox3.Focus()
        End If
        shift = Nothing
    End Sub
    Private Sub MSHFlexGrid3_LeaveCell(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid3.LeaveCell
        On Error Resume Next
        If MSHFlexGrid3.Row > 0 Then MSHFlexGrid3.CellBackColor = System.Drawing.Color.White
    End Sub
    Private Sub MSHFlexGrid3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid3.Leave
        On Error Resume Next
        If MSHFlexGrid3.Row > 0 Then MSHFlexGrid3.CellBackColor = System.Drawing.Color.White
    End Sub
    Private Sub MSHFlexGrid3_MouseMoveEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_MouseMoveEvent) Handles MSHFlexGrid3.MouseMoveEvent
        On Error Resume Next
    End Sub

    Private Sub MSHFlexGrid4_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid4.DblClick
        On Error Resume Next
        Call Sk_RemoveNationalHolidayGridItem()
    End Sub

    Private Sub MSHFlexGrid4_KeyPressEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent) Handles MSHFlexGrid4.KeyPressEvent
        On Error Resume Next
        If eventArgs.keyAscii = 13 Then
            Call Sk_RemoveNationalHolidayGridItem()
        End If
    End Sub

    Private Sub MSHFlexGrid4_EnterCell(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid4.EnterCell
        On Error Resume Next
        If MSHFlexGrid4.Row > 0 Then MSHFlexGrid4.CellBackColor = System.Drawing.Color.Yellow
    End Sub

    Private Sub MSHFlexGrid4_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid4.Enter
        On Error Resume Next
        If MSHFlexGrid4.Row > 0 Then MSHFlexGrid4.CellBackColor = System.Drawing.Color.Yellow
    End Sub

    ''' <summary>
    ''' There is no Escape branch here, so Escape on MSHFlexGrid4 leaves focus where it is; Ctrl+A
    ''' and F9 go to MaskEdBox3.
    ''' </summary>
    Private Sub MSHFlexGrid4_KeyDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyDownEvent) Handles MSHFlexGrid4.KeyDownEvent
        On Error Resume Next
        Dim shift As Object
        shift = (eventArgs.shift And 2) > 0
        If shift And eventArgs.keyCode = System.Windows.Forms.Keys.A Then
            MaskEdBox3.Focus()
        End If
        If eventArgs.keyCode = 120 Then
            MaskEdBox3.Focus()
        End If
        shift = Nothing
    End Sub

    Private Sub MSHFlexGrid4_LeaveCell(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid4.LeaveCell
        On Error Resume Next
        If MSHFlexGrid4.Row > 0 Then MSHFlexGrid4.CellBackColor = System.Drawing.Color.White
    End Sub
    Private Sub MSHFlexGrid4_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid4.Leave
        On Error Resume Next
        If MSHFlexGrid4.Row > 0 Then MSHFlexGrid4.CellBackColor = System.Drawing.Color.White
    End Sub

    Private Sub MSHFlexGrid4_MouseMoveEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_MouseMoveEvent) Handles MSHFlexGrid4.MouseMoveEvent
        On Error Resume Next
    End Sub

    ''' <summary>
    ''' MSHFlexGrid5 drops its current row through JK_RemoveSpecialDateEntryGridItem on double-click
    ''' and, through KeyPress, on Enter.
    ''' </summary>
    Private Sub MSHFlexGrid5_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid5.DblClick
        On Error Resume Next
        Call JK_RemoveSpecialDateEntryGridItem()
    End Sub

    Private Sub MSHFlexGrid5_EnterCell(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid5.EnterCell
        On Error Resume Next
        If MSHFlexGrid5.Row > 0 Then MSHFlexGrid5.CellBackColor = System.Drawing.Color.Yellow
    End Sub

    Private Sub MSHFlexGrid5_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid5.Enter
        On Error Resume Next
        If MSHFlexGrid5.Row > 0 Then MSHFlexGrid5.CellBackColor = System.Drawing.Color.Yellow
    End Sub

    ''' <summary>
    ''' Ctrl+A and F9 go to MaskEdBox6, and Escape goes to ListView1, matching MaskEdBox6's own
    ''' Escape.
    ''' </summary>
    Private Sub MSHFlexGrid5_KeyDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyDownEvent) Handles MSHFlexGrid5.KeyDownEvent
        On Error Resume Next
        Dim shift As Object
        shift = (eventArgs.shift And 2) > 0
        If shift And eventArgs.keyCode = System.Windows.Forms.Keys.A Then
            MaskEdBox6.Focus()
        End If
        If eventArgs.keyCode = 120 Then
            MaskEdBox6.Focus()
        End If

        If eventArgs.keyCode = 27 Then
            ListView1.Focus()
        End If
        shift = Nothing
    End Sub
    Private Sub MSHFlexGrid5_KeyPressEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent) Handles MSHFlexGrid5.KeyPressEvent
        On Error Resume Next
        If eventArgs.keyAscii = 13 Then
            Call JK_RemoveSpecialDateEntryGridItem()
        End If
    End Sub
    ''' <summary>
    ''' Releasing F3 (114) or numpad plus (107) on MSHFlexGrid5 opens the contact card for the
    ''' current row. Frame18 is hidden so the card takes the grid's place.
    ''' </summary>
    Private Sub MSHFlexGrid5_KeyUpEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyUpEvent) Handles MSHFlexGrid5.KeyUpEvent
        Dim row As Integer
        On Error Resume Next
        If eventArgs.keyCode = 107 Or eventArgs.keyCode = 114 Then
            ' The frame is sized to 9375 by 5235 twips and placed 180 twips from the top. Each
            ' size is converted to pixels, since the WinForms frame is measured in pixels.
            Frame16.Width = VB6.TwipsToPixelsX(9375)
            Frame16.Height = VB6.TwipsToPixelsY(5235)
            Frame16.Left = 0
            Frame16.Top = VB6.TwipsToPixelsY(180)

            Frame16.Visible = True
            Frame18.Visible = False
            ' The columns map to fields as 5 to slno_TXT, 6 to operatorno_TXT, 2 to name_TXT, 4 to
            ' contactno_TXT and 3 to address_TXT. They must be filled before the call below, which
            ' reads two of them back.
            row = MSHFlexGrid5.Row

            slno_TXT.Text = MSHFlexGrid5.get_TextMatrix(row, 5)
            operatorno_TXT.Text = MSHFlexGrid5.get_TextMatrix(row, 6)
            name_TXT.Text = MSHFlexGrid5.get_TextMatrix(row, 2)
            contactno_TXT.Text = MSHFlexGrid5.get_TextMatrix(row, 4)
            address_TXT.Text = MSHFlexGrid5.get_TextMatrix(row, 3)

            ' Val gives 0 for empty or non-numeric text, so a row with blank columns 6 and 5
            ' passes 0 and 0. Focus then goes to contacttype_COMBO.
            Call mkm_get_contact_detail(Val(operatorno_TXT.Text), Val(slno_TXT.Text))
            contacttype_COMBO.Focus()
        End If
        row = 0
    End Sub
    Private Sub MSHFlexGrid5_LeaveCell(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid5.LeaveCell
        On Error Resume Next
        If MSHFlexGrid5.Row > 0 Then MSHFlexGrid5.CellBackColor = System.Drawing.Color.White
    End Sub
    Private Sub MSHFlexGrid5_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid5.Leave
        On Error Resume Next
        If MSHFlexGrid5.Row > 0 Then MSHFlexGrid5.CellBackColor = System.Drawing.Color.White
    End Sub

    Private Sub MSHFlexGrid5_MouseMoveEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_MouseMoveEvent) Handles MSHFlexGrid5.MouseMoveEvent
        On Error Resume Next
    End Sub

    Private Sub name_TXT_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles name_TXT.Enter
        On Error Resume Next
        name_TXT.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub name_TXT_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles name_TXT.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
        ' UCase turns every typed letter to upper case. Escape (27) has no case, so the check
        ' after it still matches.
        eventArgs.KeyChar = UCase(Chr(Asc(eventArgs.KeyChar)))
        If Asc(eventArgs.KeyChar) = 27 Then
            Call mkm_Lost_Focus()
            Call mkm_contactbook_clear()
            Frame16.Visible = False
            Frame18.Visible = True
            MSHFlexGrid5.Focus()
        End If
    End Sub
    Private Sub name_TXT_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles name_TXT.Leave
        On Error Resume Next
        name_TXT.BackColor = System.Drawing.Color.White
    End Sub
    ''' <summary>
    ''' Copies partyno_TXT into party_no_txt, then opens Sk_PartySelectionwindow with partyno_TXT,
    ''' name_TXT, a query listing pcode first and sorted by pname, and pms.G_Con. Focus then moves
    ''' to city_TXT. If the picker changes partyno_TXT, partyno_TXT_TextChanged fills party_TXT with
    ''' the matching name.
    ''' </summary>
    Private Sub party_TXT_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles party_TXT.DoubleClick
        Dim select_qry As String = String.Empty

        On Error Resume Next

        party_no_txt.Text = partyno_TXT.Text
        select_qry = "SELECT pcode, pname,address1,address2,city,state from party order by pname"
        Call Sk_PartySelectionwindow(Me.partyno_TXT, select_qry, "A/C NAME LIST", pms.G_Con, Me.name_TXT)
        Me.city_TXT.Focus()
        select_qry = Nothing
    End Sub
    Private Sub party_TXT_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles party_TXT.Enter
        On Error Resume Next
        party_TXT.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub party_TXT_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles party_TXT.KeyPress
        Dim select_qry As String = String.Empty

        On Error Resume Next
        ' Enter (13) runs the same picker steps as a double-click.
        If Asc(eventArgs.KeyChar) = 13 Then
            party_no_txt.Text = partyno_TXT.Text
            select_qry = "SELECT pcode, pname,address1,address2,city,state from party order by pname"
            Call Sk_PartySelectionwindow(Me.partyno_TXT, select_qry, "A/C NAME LIST", pms.G_Con, Me.name_TXT)
            Me.city_TXT.Focus()
        End If

        If Asc(eventArgs.KeyChar) = 27 Then
            Call mkm_Lost_Focus()
            Call mkm_contactbook_clear()
            Frame16.Visible = False
            Frame18.Visible = True
            MSHFlexGrid5.Focus()
        End If

        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
        select_qry = Nothing
    End Sub
    Private Sub party_TXT_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles party_TXT.KeyUp
        'If the delete key is pressed, clear the text
        On Error Resume Next
        ' Setting partyno_TXT to "0" fires partyno_TXT_TextChanged, which looks up pcode 0. If no
        ' party has that code, the lookup fails and party_TXT keeps its text. If partyno_TXT
        ' already reads "0", no change event fires at all.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Delete Then
            party_no_txt.Text = ""
            partyno_TXT.Text = "0"
        End If
    End Sub
    Private Sub party_TXT_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles party_TXT.Leave
        On Error Resume Next
        ' FromOle reads &HC0FFFF as blue C0, green FF and red FF, a light yellow, so this field
        ' does not return to the white the other fields use.
        party_TXT.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
    End Sub

    ''' <summary>
    ''' Whenever partyno_TXT changes, this looks up the party's pname with a query that binds pcode
    ''' as a double, so "12" is sent as 12.0.
    ''' </summary>
    Private Sub partyno_TXT_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles partyno_TXT.TextChanged
        On Error Resume Next
        Dim rs As ADODB.Recordset = New ADODB.Recordset
        Dim select_qry As String = String.Empty
        Dim cmd As ADODB.Command = New ADODB.Command
        select_qry = "Select pname from party where pcode=?"
        cmd.ActiveConnection = pms.G_Con
        cmd.CommandText = select_qry
        ' CDbl fails on empty or non-numeric text, and Resume Next then skips this line. If the
        ' final read of pname fails, party_TXT keeps its previous text.
        cmd.Parameters.Append(cmd.CreateParameter("pcode", ADODB.DataTypeEnum.adDouble, ADODB.ParameterDirectionEnum.adParamInput, , CDbl(partyno_TXT.Text)))
        rs.Open(cmd, , ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
        ' When no party matches, the recordset is empty and reading pname raises an error. Resume
        ' Next skips the assignment, so party_TXT is left unchanged.
        party_TXT.Text = rs("pname").Value
        rs = Nothing
    End Sub
    Private Sub phone1_TXT_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles phone1_TXT.Enter
        On Error Resume Next
        phone1_TXT.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub phone1_TXT_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles phone1_TXT.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
        If Asc(eventArgs.KeyChar) = 27 Then
            Call mkm_Lost_Focus()
            Call mkm_contactbook_clear()
            Frame16.Visible = False
            Frame18.Visible = True
            MSHFlexGrid5.Focus()
        End If
        eventArgs.KeyChar = ChrW(KeyValidateOnlyNumeric(Asc(eventArgs.KeyChar)))
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    Private Sub phone1_TXT_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles phone1_TXT.Leave
        On Error Resume Next
        phone1_TXT.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub phone2_TXT_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles phone2_TXT.Enter
        On Error Resume Next
        phone2_TXT.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub phone2_TXT_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles phone2_TXT.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
        If Asc(eventArgs.KeyChar) = 27 Then
            Call mkm_Lost_Focus()
            Call mkm_contactbook_clear()
            Frame16.Visible = False
            Frame18.Visible = True
            MSHFlexGrid5.Focus()
        End If
        ' phone2 filters keys through KeyValidate instead of KeyValidateOnlyNumeric, so its
        ' accepted keys follow KeyValidate's rules rather than those of the other number fields.
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    Private Sub phone2_TXT_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles phone2_TXT.Leave
        On Error Resume Next
        phone2_TXT.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub pincode_TXT_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pincode_TXT.Enter
        On Error Resume Next
        pincode_TXT.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub pincode_TXT_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles pincode_TXT.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
        If Asc(eventArgs.KeyChar) = 27 Then
            Call mkm_Lost_Focus()
            Call mkm_contactbook_clear()
            Frame16.Visible = False
            Frame18.Visible = True
            MSHFlexGrid5.Focus()
        End If
        eventArgs.KeyChar = ChrW(KeyValidateOnlyNumeric(Asc(eventArgs.KeyChar)))
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    Private Sub pincode_TXT_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pincode_TXT.Leave
        On Error Resume Next
        pincode_TXT.BackColor = System.Drawing.Color.White
    End Sub
    ''' <summary>
    ''' Unlike Escape, the Reject click does not call mkm_contactbook_clear, so the card's fields
    ''' keep their values when the card is hidden.
    ''' </summary>
    Private Sub reject_BTN_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles reject_BTN.Click
        On Error Resume Next
        Call mkm_Lost_Focus()
        Frame16.Visible = False
        Frame18.Visible = True
        MSHFlexGrid5.Focus()

    End Sub
    ''' <summary>
    ''' Accept and Reject turn red on focus and lime on leave. Text fields instead go lime on focus
    ''' and white on leave.
    ''' </summary>
    Private Sub reject_BTN_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles reject_BTN.Enter
        On Error Resume Next
        reject_BTN.BackColor = System.Drawing.Color.Red
    End Sub
    Private Sub reject_BTN_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles reject_BTN.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) = 27 Then
            Call mkm_Lost_Focus()
            Call mkm_contactbook_clear()
            Frame16.Visible = False
            Frame18.Visible = True
            MSHFlexGrid5.Focus()
        End If

        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    Private Sub reject_BTN_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles reject_BTN.Leave
        On Error Resume Next
        reject_BTN.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub reject_BTN_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles reject_BTN.MouseMove
        On Error Resume Next
    End Sub

    Private Sub remove_BTN_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles remove_BTN.Click
        On Error Resume Next
        filename_TXT.Text = ""
        ext_TXT.Text = ""
        contactimage.Image = Nothing
    End Sub
    Private Sub remove_BTN_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles remove_BTN.Enter
        On Error Resume Next
        remove_BTN.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub remove_BTN_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles remove_BTN.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
        If Asc(eventArgs.KeyChar) = 27 Then
            Call mkm_Lost_Focus()
            Call mkm_contactbook_clear()
            Frame16.Visible = False
            Frame18.Visible = True
            MSHFlexGrid5.Focus()
        End If

        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub

    Private Sub address_TXT_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles address_TXT.Enter
        On Error Resume Next
        address_TXT.BackColor = System.Drawing.Color.Lime
    End Sub
    ''' <summary>
    ''' Address and city take any key, with only KeyF and the Escape path applied; unlike name_TXT,
    ''' their case is kept.
    ''' </summary>
    Private Sub address_TXT_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles address_TXT.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
        If Asc(eventArgs.KeyChar) = 27 Then
            Call mkm_Lost_Focus()
            Call mkm_contactbook_clear()
            Frame16.Visible = False
            Frame18.Visible = True
            MSHFlexGrid5.Focus()
        End If
    End Sub
    Private Sub address_TXT_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles address_TXT.Leave
        On Error Resume Next
        address_TXT.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub city_TXT_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles city_TXT.Enter
        On Error Resume Next
        city_TXT.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub city_TXT_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles city_TXT.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
        If Asc(eventArgs.KeyChar) = 27 Then
            Call mkm_Lost_Focus()
            Call mkm_contactbook_clear()
            Frame16.Visible = False
            Frame18.Visible = True
            MSHFlexGrid5.Focus()
        End If
    End Sub
    Private Sub city_TXT_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles city_TXT.Leave
        On Error Resume Next
        city_TXT.BackColor = System.Drawing.Color.White
    End Sub

    ''' <summary>
    ''' Saves the card: "&Accept" inserts it and "&Modify" updates it (mkm_save_contact_detail turns
    ''' the caption to "&Modify" after an insert), so the card stays open for further changes.
    ''' </summary>
    Private Sub accept_BTN_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles accept_BTN.Click
        On Error Resume Next
        Call mkm_Lost_Focus()
        Call mkm_save_contact_detail(accept_BTN.Text)
    End Sub
    Private Sub accept_BTN_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles accept_BTN.Enter
        On Error Resume Next
        accept_BTN.BackColor = System.Drawing.Color.Red
    End Sub
    Private Sub accept_BTN_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles accept_BTN.KeyPress
        On Error Resume Next
        ' Escape here closes the card without calling mkm_save_contact_detail, through the same
        ' steps as the fields.
        If Asc(eventArgs.KeyChar) = 27 Then
            Call mkm_Lost_Focus()
            Call mkm_contactbook_clear()
            Frame16.Visible = False
            Frame18.Visible = True
            MSHFlexGrid5.Focus()
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    Private Sub accept_BTN_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles accept_BTN.Leave
        On Error Resume Next
        accept_BTN.BackColor = System.Drawing.Color.Lime
    End Sub

    ''' <summary>
    ''' Picks the card's image. Only the form's image fields are filled, as remove_BTN only clears
    ''' them; mkm_save_contact_detail copies the file into the contactimage folder on save.
    ''' </summary>
    Private Sub browse_BTN_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles browse_BTN.Click
        On Error Resume Next
        ' Cancelling the dialog returns before anything is set, so the current image fields stay
        ' as they were.
        If imageDialogOpen.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
        filename_TXT.Text = imageDialogOpen.FileName
        ' ext_TXT gets the text after the last dot. For "D:\pics\card.jpeg", InStrRev returns 13,
        ' and Mid from 14 yields "jpeg". A name with no dot gives 0, so Mid from 1 copies the
        ' whole path.
        ext_TXT.Text = Mid(imageDialogOpen.FileName, InStrRev(imageDialogOpen.FileName, ".") + 1)
        ' If the file cannot be loaded, Resume Next leaves filename_TXT and ext_TXT already set
        ' while the preview keeps its earlier image.
        contactimage.Image = Image.FromFile(imageDialogOpen.FileName)
    End Sub
    Private Sub browse_BTN_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles browse_BTN.Enter
        On Error Resume Next
        browse_BTN.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub browse_BTN_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles browse_BTN.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
        If Asc(eventArgs.KeyChar) = 27 Then
            Call mkm_Lost_Focus()
            Call mkm_contactbook_clear()
            Frame16.Visible = False
            Frame18.Visible = True
            MSHFlexGrid5.Focus()
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    Private Sub browse_BTN_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles browse_BTN.Leave
        On Error Resume Next
        ' &HC0C0C0 is a light grey in OLE colour form, so Browse goes back to grey rather than the
        ' lime used on focus.
        browse_BTN.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0C0C0)
    End Sub
End Class
