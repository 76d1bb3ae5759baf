' Runs a Windows Forms data-entry screen with a party entry (Text2 with Text1), a state entry
' (Text20 with Text19), a product entry (Text3), a set of numeric boxes and an ActiveX flex grid
' whose current row shows a party address in Label18. Typed names are checked with
' Sk_Mod_Req_Globalfunction.SK_Strvalidate on Escape, on Enter and in Validating. Pressing Enter
' on a blank or unmatched name opens Sk_ModSelection.Sk_MultiColSelectionWindow with a query to
' pick from. The state picker depends on the party step running first, because it filters on the
' numeric value left in Text1. Escape and A-key combinations move focus between boxes, the grid
' and the two buttons, and each box changes colour on enter and leave. Every handler uses On
' Error, so a failing statement is skipped instead of raised.
Option Strict Off
Option Explicit On

Imports ADODB
Imports DateFormatDll

Partial Friend Class SK_FrmDiscountMaster
    Inherits System.Windows.Forms.Form

	''' <summary>
	''' Controls are declared WithEvents so the Handles clauses below can bind to them; Text1,
	''' Text16 and Text19 receive "0" from the TextChanged handlers when their partner entry is
	''' blanked.
	''' </summary>
	Public WithEvents Command2 As System.Windows.Forms.Button
	Public WithEvents txttaxplan As System.Windows.Forms.TextBox
	Public WithEvents Text22 As System.Windows.Forms.TextBox
	Public WithEvents Text21 As System.Windows.Forms.TextBox
	Public WithEvents Text20 As System.Windows.Forms.TextBox
	Public WithEvents Text19 As System.Windows.Forms.TextBox
	Public WithEvents Text16 As System.Windows.Forms.TextBox
	Public WithEvents Text1 As System.Windows.Forms.TextBox
	Public WithEvents Command1 As System.Windows.Forms.Button
	Public WithEvents Text15 As System.Windows.Forms.TextBox
	Public WithEvents Text14 As System.Windows.Forms.TextBox
	Public WithEvents Text13 As System.Windows.Forms.TextBox
	Public WithEvents Text6 As System.Windows.Forms.TextBox
	Public WithEvents Text7 As System.Windows.Forms.TextBox
	Public WithEvents Text8 As System.Windows.Forms.TextBox
	Public WithEvents Text9 As System.Windows.Forms.TextBox
	Public WithEvents Text10 As System.Windows.Forms.TextBox
	Public WithEvents Text11 As System.Windows.Forms.TextBox
	Public WithEvents Text12 As System.Windows.Forms.TextBox
	Public WithEvents Text3 As System.Windows.Forms.TextBox
	Public WithEvents Text2 As System.Windows.Forms.TextBox
	''' <summary>
	''' Column 0 of each row holds the party name that EnterCell looks up. The focus handlers never
	''' recolour row 0, and focus code always lands on row 1, so row 1 is treated as the first data
	''' row.
	''' </summary>
	Public WithEvents MSHFlexGrid1 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
	''' <summary>
	''' Cleared on every grid selection change.
	''' </summary>
	Public WithEvents Label19 As System.Windows.Forms.Label
	''' <summary>
	''' Shows the address for the party in the current grid row. It keeps its old text when the
	''' lookup finds no matching party.
	''' </summary>
	Public WithEvents Label18 As System.Windows.Forms.Label
	Public WithEvents txtCash2 As System.Windows.Forms.TextBox

    Private Sub MSHFlexGrid1_EnterCell(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.EnterCell
        On Error GoTo ErrorHandler
        Dim sql As String = String.Empty
        Dim rowcount As Integer
        Dim PartyName As String = String.Empty
        ' Column 0 of the current row is used as the name even when the row is 0, so the lookup
        ' below also runs on that row with whatever text it holds.
        PartyName = MSHFlexGrid1.TextMatrix(MSHFlexGrid1.Row, 0)
        PartyName = PartyName
        Dim rsp As Recordset = New Recordset

        ' Only rows above 0 are highlighted; LeaveCell and Leave set the same rows back to White.
        If MSHFlexGrid1.Row > 0 Then
            MSHFlexGrid1.CellBackColor = System.Drawing.Color.Yellow
        End If

        ' Single quotes are doubled before the name is concatenated, so A'B is sent as
        ' pname='A''B'. The address column joins address1, address2 and city with comma-and-space
        ' separators.
        sql = "SELECT party.pname,party.address1+',   '+Party.address2 +',       '+party.city as address FROM party where pname='" & Replace(PartyName, "'", "''") & "'"
        ' A static cursor is opened because ADO gives a real RecordCount for it, while a
        ' forward-only cursor reports -1 and the label would never be filled.
        rsp.Open(sql, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        rowcount = rsp.RecordCount
        ' With no match the label is left as it was; a NULL address clears it instead of raising a
        ' conversion error.
        If rowcount > 0 Then
            If (IsDBNull(rsp.Fields("address").Value) = False) Then
                Label18.Text = rsp.Fields("address").Value
            Else
                Label18.Text = ""
            End If
        End If
        If Not rsp Is Nothing Then
            rsp.Close()
        End If
        sql = Nothing
        rowcount = Nothing
        PartyName = Nothing
        rsp = Nothing
        Exit Sub
' Any failure, including a failed Open, resumes at the following statement. A database error
' therefore never reaches the user, and rowcount stays 0, so the label is not touched.
ErrorHandler:
        Resume Next
    End Sub

    Private Sub MSHFlexGrid1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.Enter

        On Error Resume Next
        If MSHFlexGrid1.Row > 0 Then
            MSHFlexGrid1.CellBackColor = System.Drawing.Color.Yellow
        End If
    End Sub

    ''' <summary>
    ''' Ctrl+A jumps from the grid to Text7, and Escape hands focus to Command2.
    ''' </summary>
    Private Sub MSHFlexGrid1_KeyDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyDownEvent) Handles MSHFlexGrid1.KeyDownEvent
        On Error Resume Next

        ' The control's shift argument is a modifier mask; value 2 is the Ctrl bit in the VB6
        ' convention, so ShiftDown is true for Ctrl, not for Shift.
        Dim ShiftDown As Object = (eventArgs.shift And 2) > 0
        If eventArgs.keyCode = System.Windows.Forms.Keys.A Then
            If ShiftDown Then
                Text7.Focus()
            End If
        End If

        If eventArgs.keyCode = System.Windows.Forms.Keys.Escape Then
            Command2.Focus()
        End If
        ShiftDown = Nothing
    End Sub

    ''' <summary>
    ''' Undoes the Yellow that EnterCell and Enter set, again leaving row 0 alone.
    ''' </summary>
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
    ''' Gives the current cell a fixed OLE colour on every selection change, whatever its row, and
    ''' clears Label19.
    ''' </summary>
    Private Sub MSHFlexGrid1_SelChange(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.SelChange
        On Error Resume Next

        MSHFlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
        Label19.Text = ""
    End Sub

    ''' <summary>
    ''' SelectAll lets a typed value replace the old one. Lime marks the focused numeric box, and
    ''' its Leave handler restores White.
    ''' </summary>
    Private Sub Text10_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text10.Enter
        On Error Resume Next

        Text10.SelectAll()
        Text10.BackColor = System.Drawing.Color.Lime

    End Sub

    ''' <summary>
    ''' Keyb sees every key first; Escape then sends focus back to Text13.
    ''' </summary>
    Private Sub Text10_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text10.KeyDown
        On Error Resume Next

        Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            Text13.Focus()
        End If
    End Sub

    ''' <summary>
    ''' KeyF runs first, then the key code goes through rKeyValidate, and whatever that returns
    ''' becomes the character typed into the box.
    ''' </summary>
    Private Sub Text10_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text10.KeyPress
        On Error Resume Next

        KeyF(eventArgs)
        eventArgs.KeyChar = ChrW(rKeyValidate(Asc(eventArgs.KeyChar)))
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub

    ''' <summary>
    ''' Val keeps only the leading number, so "12.5kg" becomes "12.5", and "abc" or an empty box
    ''' becomes "0".
    ''' </summary>
    Private Sub Text10_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text10.Leave
        On Error Resume Next

        Text10.Text = Val(Text10.Text)
        Text10.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub Text11_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text11.Enter
        On Error Resume Next

        Text11.SelectAll()
        Text11.BackColor = System.Drawing.Color.Lime

    End Sub

    ''' <summary>
    ''' Like Text10, Escape returns focus to Text13.
    ''' </summary>
    Private Sub Text11_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text11.KeyDown
        On Error Resume Next

        Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            Text13.Focus()
        End If
    End Sub

    Private Sub Text11_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text11.KeyPress
        On Error Resume Next

        KeyF(eventArgs)

        eventArgs.KeyChar = ChrW(rKeyValidate(Asc(eventArgs.KeyChar)))
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub

    Private Sub Text11_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text11.Leave
        On Error Resume Next

        Text11.Text = Val(Text11.Text)
        Text11.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub Text12_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text12.Enter
        On Error Resume Next

        Text12.SelectAll()
        Text12.BackColor = System.Drawing.Color.Lime

    End Sub

    ''' <summary>
    ''' Text12 has no Escape branch, so Escape here only reaches Keyb.
    ''' </summary>
    Private Sub Text12_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text12.KeyDown
        On Error Resume Next

        Keyb(eventArgs)
    End Sub

    Private Sub Text12_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text12.KeyPress
        On Error Resume Next

        KeyF(eventArgs)

        ' From Text12 onward, the module-qualified KeyValidate filters the key instead of the
        ' rKeyValidate used by Text10 and Text11.
        eventArgs.KeyChar = ChrW(Sk_Mod_Req_Globalfunction.KeyValidate(Asc(eventArgs.KeyChar)))
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub

    Private Sub Text12_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text12.Leave
        On Error Resume Next

        Text12.Text = Val(Text12.Text)
        Text12.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub Text12_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Text12.MouseMove
        On Error Resume Next

    End Sub

    Private Sub Text13_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text13.Enter
        On Error Resume Next

        Text13.SelectAll()
        Text13.BackColor = System.Drawing.Color.Lime

    End Sub

    ''' <summary>
    ''' Escape from Text13 moves on to Command1, the same as Text14, Text21 and Text22.
    ''' </summary>
    Private Sub Text13_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text13.KeyDown
        On Error Resume Next

        Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            Command1.Focus()
        End If
    End Sub

    Private Sub Text13_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text13.KeyPress
        On Error Resume Next

        KeyF(eventArgs)

        eventArgs.KeyChar = ChrW(Sk_Mod_Req_Globalfunction.KeyValidate(Asc(eventArgs.KeyChar)))
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub

    Private Sub Text13_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text13.Leave
        On Error Resume Next

        Text13.Text = Val(Text13.Text)
        Text13.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub Text14_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text14.Enter
        On Error Resume Next

        Text14.SelectAll()
        Text14.BackColor = System.Drawing.Color.Lime

    End Sub

    Private Sub Text14_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text14.KeyDown
        On Error Resume Next

        Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            Command1.Focus()
        End If
    End Sub

    Private Sub Text14_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text14.KeyPress
        On Error Resume Next

        KeyF(eventArgs)

        eventArgs.KeyChar = ChrW(Sk_Mod_Req_Globalfunction.KeyValidate(Asc(eventArgs.KeyChar)))
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub

    Private Sub Text14_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text14.Leave
        On Error Resume Next

        Text14.Text = Val(Text14.Text)
        Text14.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub Text15_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text15.Enter
        On Error Resume Next

        Text15.SelectAll()
        Text15.BackColor = System.Drawing.Color.Lime

    End Sub

    ''' <summary>
    ''' Text15, like Text12, gives Escape no focus move.
    ''' </summary>
    Private Sub Text15_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text15.KeyDown
        On Error Resume Next

        Keyb(eventArgs)
    End Sub

    Private Sub Text15_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text15.KeyPress
        On Error Resume Next

        KeyF(eventArgs)

        eventArgs.KeyChar = ChrW(Sk_Mod_Req_Globalfunction.KeyValidate(Asc(eventArgs.KeyChar)))
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub

    Private Sub Text15_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text15.Leave
        On Error Resume Next

        Text15.Text = Val(Text15.Text)
        Text15.BackColor = System.Drawing.Color.White
    End Sub

    ''' <summary>
    ''' Blanking the party name, where spaces alone also count after Trim, resets Text1 to "0".
    ''' </summary>
    Private Sub Text2_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.TextChanged
        On Error Resume Next

        If Text2.Text.Trim = "" Then
            Text1.Text = "0"
        End If
    End Sub

    Private Sub Text2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.Enter
        On Error Resume Next

        Text2.SelectAll()
        Text2.BackColor = System.Drawing.Color.Lime

        ' A name waiting in NewPartyNameRplInOutFromMasterCalling is copied in, and the variable
        ' is cleared on every entry, so it is used only on the first focus after being set.
        If pms.NewPartyNameRplInOutFromMasterCalling <> "" Then
            Text2.Text = NewPartyNameRplInOutFromMasterCalling
        End If
        NewPartyNameRplInOutFromMasterCalling = ""
    End Sub

    Private Sub Text2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text2.KeyDown

        On Error Resume Next
        ' This statement replaces the Resume Next above it, so failures jump to ErrorHandler,
        ' which resumes at the following statement.
        On Error GoTo ErrorHandler

        Dim ShiftDown As Object
        Dim GoNext As Boolean
        Dim FIRST_COL1, SECOND_COL1 As System.Windows.Forms.TextBox
        ' This branch tests no modifier, because ShiftDown is never assigned here. Any A key
        ' therefore tries to move to the grid whenever it has more than row 0, unlike Text20,
        ' which needs Shift.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.A Then
            If MSHFlexGrid1.Rows > 1 Then
                ' GoNext starts true for a blank name and is ORed with the validation result.
                ' Blank and matched names both move on, while an unmatched name keeps focus here.
                GoNext = Text2.Text.Trim = ""
                FIRST_COL1 = Text2
                SECOND_COL1 = Text1
                GoNext = Sk_Mod_Req_Globalfunction.SK_Strvalidate(FIRST_COL1, SECOND_COL1, "Pcode", "Pname", "Party", G_Con, "") Or GoNext
                Text1 = SECOND_COL1
                Text2 = FIRST_COL1
                If GoNext Then
                    ' Focus lands on the first data cell, which is marked Yellow as EnterCell
                    ' would mark it.
                    MSHFlexGrid1.Row = 1
                    MSHFlexGrid1.Col = 0
                    MSHFlexGrid1.Focus()
                    MSHFlexGrid1.CellBackColor = System.Drawing.Color.Yellow
                End If
            End If
        End If

        ' Keyb runs for every key, after the A branch has had its turn.
        Keyb(eventArgs)
        ' Escape uses the same blank-or-valid rule, moving to Text6 on success.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            GoNext = Text2.Text.Trim = ""
            SECOND_COL1 = Text2
            FIRST_COL1 = Text1
            GoNext = Sk_Mod_Req_Globalfunction.SK_Strvalidate(SECOND_COL1, FIRST_COL1, "Pcode", "Pname", "Party", G_Con, "") Or GoNext
            Text1 = FIRST_COL1
            Text2 = SECOND_COL1
            If GoNext Then
                Text6.Focus()
            End If
        End If

        ShiftDown = Nothing
        Exit Sub
ErrorHandler:
        Resume Next
    End Sub

    Private Sub Text2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text2.KeyPress
        On Error GoTo ErrorHandler
        Dim RetStr As String
        RetStr = String.Empty
        ' Lowercase ASCII letters, codes 97 to 122, are upper-cased; for example 'm' (109) becomes
        ' 'M' (77).
        If (Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122) Then
            eventArgs.KeyChar = UCase(Chr(Asc(eventArgs.KeyChar)))
        End If

        Dim ColNames As String = String.Empty
        Dim ColSizes As String = String.Empty
        Dim ColFlags As String = String.Empty
        Dim Query As String

        ' Key code 13 is Enter, the only key that can open the picker.
        If Asc(eventArgs.KeyChar) = 13 Then
            Dim retVal As Boolean
            Dim FIRST_COL1 As System.Windows.Forms.TextBox
            Dim SECOND_COL1 As System.Windows.Forms.TextBox
            ' The picker opens when the name is blank or SK_Strvalidate rejects it; a valid name
            ' lets KeyF handle the Enter.
            retVal = Text2.Text.Trim = "" Or Not Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text2, Text1, "Pcode", "Pname", "Party", G_Con, "")
            If retVal Then
                ColNames = "P.CODE,PARTY NAME,ADDRESS1,ADDRESS2,CITY,STATE,GROUP UNDER"
                ColSizes = "1000,3500,3000,3000,2000,2000,2000"
                ColFlags = "1,1,1,1,1,1,1"
                ' Lists only parties with accounttype=1, sorted by name. The LEFT JOIN keeps
                ' parties that have no matching groupaccount row, showing a NULL group.
                Query = "SELECT party.pcode, party.pname, party.address1, party.address2, party.city, party.state, groupaccount.groupname FROM party LEFT JOIN groupaccount ON party.accounttype = groupaccount.groupaccno where accounttype=1 Order By party.pname"
                ' The column names, widths and flags each have seven comma-separated entries, one
                ' for each of the seven selected columns.
                Sk_ModSelection.Sk_MultiColSelectionWindow(Text2, Query, pms.G_Con, Text3, ColNames, ColSizes, ColFlags, 1, 0, Nothing, "", 0, 0, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
                SECOND_COL1 = Text2
                FIRST_COL1 = Text1
                ' Validation runs again on whatever the picker left in Text2, and its return value
                ' is not used.
                Sk_Mod_Req_Globalfunction.SK_Strvalidate(SECOND_COL1, FIRST_COL1, "Pcode", "Pname", "Party", G_Con, "")
                Text1 = FIRST_COL1
                Text2 = SECOND_COL1
            Else
                KeyF(eventArgs)
            End If
        End If
        ' Writes the possibly upper-cased character back as the key that reaches the box.
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))

        RetStr = Nothing
        ColNames = Nothing
        ColSizes = Nothing
        ColFlags = Nothing
        Query = Nothing
        Exit Sub
ErrorHandler:
        Resume Next
    End Sub

    ''' <summary>
    ''' Text2 leaves with a fixed OLE colour instead of White, and it gets no Val step because it
    ''' holds a name.
    ''' </summary>
    Private Sub Text2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.Leave
        On Error Resume Next

        Text2.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
    End Sub

    Private Sub Text2_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text2.Validating
        On Error Resume Next


        ' Cancel starts from the incoming value, so an earlier cancel is kept. A failed match sets
        ' it, and WinForms then keeps focus in Text2.
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim FIRST_COL1, SECOND_COL1 As System.Windows.Forms.TextBox
        FIRST_COL1 = Text2
        SECOND_COL1 = Text1
        ' Blank text gets no pass here, unlike in the key handlers; the outcome rests entirely on
        ' SK_Strvalidate.
        If Not Sk_Mod_Req_Globalfunction.SK_Strvalidate(FIRST_COL1, SECOND_COL1, "Pcode", "Pname", "Party", G_Con, "") Then
            Cancel = True
        End If
        Text1 = SECOND_COL1
        Text2 = FIRST_COL1
        eventArgs.Cancel = Cancel
    End Sub

    ''' <summary>
    ''' Blanking the state entry resets Text19 to "0", the same way Text2 resets Text1.
    ''' </summary>
    Private Sub Text20_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text20.TextChanged
        On Error Resume Next

        If Text20.Text.Trim = "" Then
            Text19.Text = "0"
        End If
    End Sub

    Private Sub Text20_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text20.Enter
        On Error Resume Next

        Text20.SelectAll()
        Text20.BackColor = System.Drawing.Color.Lime

    End Sub

    Private Sub Text20_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text20.KeyDown
        On Error GoTo ErrorHandler
        Dim ShiftDown As Object
        Dim GoNext As Boolean
        Dim FIRST_COL1, SECOND_COL1 As System.Windows.Forms.TextBox
        ' KeyEventArgs.Shift is a Boolean, and And 2 turns True (-1) into 2 and False into 0.
        ' ShiftDown is therefore true exactly when Shift is held, so Shift+A goes to the grid.
        ShiftDown = (eventArgs.Shift And 2) > 0
        If eventArgs.KeyCode = System.Windows.Forms.Keys.A Then
            If ShiftDown Then
                If MSHFlexGrid1.Rows > 1 Then
                    GoNext = Text20.Text.Trim = ""
                    FIRST_COL1 = Text20
                    SECOND_COL1 = Text19
                    GoNext = Sk_Mod_Req_Globalfunction.SK_Strvalidate(FIRST_COL1, SECOND_COL1, "stateno", "statename", "state", G_Con, "") Or GoNext
                    Text19 = SECOND_COL1
                    Text20 = FIRST_COL1
                    If GoNext Then
                        MSHFlexGrid1.Focus()
                        MSHFlexGrid1.Row = 1
                        MSHFlexGrid1.Col = 0
                        MSHFlexGrid1.CellBackColor = System.Drawing.Color.Yellow
                    End If
                End If
            End If
        End If

        Keyb(eventArgs)
        ' Escape checks the state against stateno/statename in state and moves to Text6 when it is
        ' blank or valid.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            GoNext = Text20.Text.Trim = ""
            SECOND_COL1 = Text20
            FIRST_COL1 = Text19
            GoNext = Sk_Mod_Req_Globalfunction.SK_Strvalidate(SECOND_COL1, FIRST_COL1, "stateno", "statename", "state", G_Con, "") Or GoNext
            Text19 = FIRST_COL1
            Text20 = SECOND_COL1
            If GoNext Then
                Text6.Focus()
            End If
        End If

        ShiftDown = Nothing
        Exit Sub
ErrorHandler:
        Resume Next
    End Sub

    Private Sub Text20_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text20.KeyPress
        On Error GoTo ErrorHandler
        Dim RetStr As String
        RetStr = String.Empty
        If (Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122) Then
            eventArgs.KeyChar = UCase(Chr(Asc(eventArgs.KeyChar)))
        End If

        Dim ColNames As String = String.Empty
        Dim ColSizes As String = String.Empty
        Dim ColFlags As String = String.Empty
        Dim stcode As Integer
        Dim Query As String = String.Empty

        If Asc(eventArgs.KeyChar) = 13 Then
            Dim retVal As Boolean
            Dim FIRST_COL1 As System.Windows.Forms.TextBox
            Dim SECOND_COL1 As System.Windows.Forms.TextBox
            ' With a party entered, the picker is limited to that party's state. With the party
            ' blank, every state is listed.
            If Text2.Text.Trim <> "" Then
                ' The value in Text1 becomes the pcode filter, so "17" gives where party.pcode=17.
                ' Because stcode is an Integer, a fractional value is rounded on conversion.
                stcode = Val(Text1.Text)
                retVal = Text20.Text.Trim = "" Or Not Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text20, Text19, "stateno", "statename", "state", G_Con, "")
                If retVal Then
                    ColNames = "S.CODE,STATE NAME"
                    ColSizes = "1000,3000"
                    ColFlags = "1,1"
                    ' The party is joined to district, area and state through LEFT JOINs, so a
                    ' party missing a link still returns a row whose state columns are NULL.
                    Query = "Select state.stateno,state.statename from ((party left join district on party.partydistrict=district.districtno)  left join area on district.areano=area.areano) left join [state] on area.stateno=[state].stateno  where party.pcode=" & stcode
                    ' This branch hands the picker txttaxplan, while the no-party branch below
                    ' hands it Text6.
                    Sk_ModSelection.Sk_MultiColSelectionWindow(Text20, Query, pms.G_Con, txttaxplan, ColNames, ColSizes, ColFlags, 1, 0, Nothing, "", 0, 0, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
                    SECOND_COL1 = Text20
                    FIRST_COL1 = Text19
                    Sk_Mod_Req_Globalfunction.SK_Strvalidate(SECOND_COL1, FIRST_COL1, "stateno", "statename", "state", G_Con, "")
                    Text19 = FIRST_COL1
                    Text20 = SECOND_COL1
                Else
                    KeyF(eventArgs)
                End If
            Else
                retVal = Text20.Text.Trim = "" Or Not Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text20, Text19, "stateno", "statename", "state", G_Con, "")
                If retVal Then
                    ColNames = "S.CODE,STATE NAME"
                    ColSizes = "1000,3000"
                    ColFlags = "1,1"
                    ' With no party, the query returns the whole state table, unfiltered.
                    Query = "SELECT state.stateno, state.statename from state"
                    Sk_ModSelection.Sk_MultiColSelectionWindow(Text20, Query, pms.G_Con, Text6, ColNames, ColSizes, ColFlags, 1, 0, Nothing, "", 0, 0, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
                    SECOND_COL1 = Text20
                    FIRST_COL1 = Text19
                    Sk_Mod_Req_Globalfunction.SK_Strvalidate(SECOND_COL1, FIRST_COL1, "stateno", "statename", "state", G_Con, "")
                    Text19 = FIRST_COL1
                    Text20 = SECOND_COL1
                Else
                    KeyF(eventArgs)
                End If
            End If
        End If


        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
        RetStr = Nothing
        ColNames = Nothing
        ColSizes = Nothing
        ColFlags = Nothing
        stcode = Nothing
        Query = Nothing
        Exit Sub
ErrorHandler:
        Resume Next
    End Sub

    Private Sub Text20_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text20.Leave
        On Error Resume Next

        Text20.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
    End Sub

    ''' <summary>
    ''' Same check as Text2_Validating, against the state table; a failed match keeps focus in
    ''' Text20.
    ''' </summary>
    Private Sub Text20_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text20.Validating
        On Error Resume Next


        Dim Cancel As Boolean = eventArgs.Cancel
        Dim FIRST_COL1, SECOND_COL1 As System.Windows.Forms.TextBox
        FIRST_COL1 = Text20
        SECOND_COL1 = Text19
        If Not Sk_Mod_Req_Globalfunction.SK_Strvalidate(FIRST_COL1, SECOND_COL1, "stateno", "statename", "state", G_Con, "") Then
            Cancel = True
        End If
        Text19 = SECOND_COL1
        Text20 = FIRST_COL1
        eventArgs.Cancel = Cancel
        eventArgs.Cancel = eventArgs.Cancel
    End Sub

    Private Sub Text21_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text21.Enter
        On Error Resume Next

        Text21.SelectAll()
        Text21.BackColor = System.Drawing.Color.Lime

    End Sub

    ''' <summary>
    ''' Escape from Text21 moves to Command1.
    ''' </summary>
    Private Sub Text21_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text21.KeyDown
        On Error Resume Next

        Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            Command1.Focus()
        End If
    End Sub

    Private Sub Text21_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text21.KeyPress
        On Error Resume Next

        KeyF(eventArgs)

        eventArgs.KeyChar = ChrW(Sk_Mod_Req_Globalfunction.KeyValidate(Asc(eventArgs.KeyChar)))
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub

    Private Sub Text21_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text21.Leave
        On Error Resume Next

        ' Val normalises the entry on leave, so "5%" becomes "5".
        Text21.Text = Val(Text21.Text)
        Text21.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub Text22_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text22.Enter
        On Error Resume Next

        Text22.SelectAll()
        Text22.BackColor = System.Drawing.Color.Lime

    End Sub

    Private Sub Text22_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text22.KeyDown
        On Error Resume Next

        Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            Command1.Focus()
        End If
    End Sub

    Private Sub Text22_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text22.KeyPress
        On Error Resume Next

        KeyF(eventArgs)

        eventArgs.KeyChar = ChrW(Sk_Mod_Req_Globalfunction.KeyValidate(Asc(eventArgs.KeyChar)))
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub

    Private Sub Text22_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text22.Leave
        On Error Resume Next

        Text22.Text = Val(Text22.Text)
        Text22.BackColor = System.Drawing.Color.White
    End Sub

    ''' <summary>
    ''' Blanking the product entry sets Text16 to "0" and re-enables Text6 through Text14 and
    ''' txtCash2. Non-blank text leaves their Enabled state unchanged.
    ''' </summary>
    Private Sub Text3_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text3.TextChanged
        On Error Resume Next

        If Text3.Text.Trim = "" Then
            Text16.Text = "0"
            Text6.Enabled = True
            txtCash2.Enabled = True
            Text7.Enabled = True
            Text8.Enabled = True
            Text9.Enabled = True
            Text10.Enabled = True
            Text11.Enabled = True
            Text12.Enabled = True
            Text13.Enabled = True
            Text14.Enabled = True

        End If
    End Sub

    Private Sub Text3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text3.Enter
        On Error Resume Next

        Text3.SelectAll()
        Text3.BackColor = System.Drawing.Color.Lime

        ' A pending product name is copied in once, and the variable is cleared on every entry, as
        ' with the party name in Text2.
        If pms.NewProductNameFromMasterCalling <> "" Then
            Text3.Text = NewProductNameFromMasterCalling
        End If
        NewProductNameFromMasterCalling = ""
    End Sub

End Class
