' Handles input and saving on a commitment entry form. District and MSR code boxes are checked
' against the district and msr tables, amount boxes are checked and formatted, and typed invoice
' lines are added to MSHFlexGrid1 with a running count and total. In a code box, Enter validates
' the code through SK_Strvalidate; when the box is blank or the code fails,
' Sk_MultiColSelectionWindow opens over the same table and the code is validated again. Text5 to
' Text8 turn lime on Enter and white on Leave, and most boxes route keys through KeyB and KeyF.
' Both accept buttons confirm, log through WriteUserlog, save with CommittAdd, then either reload
' the same number through Text1_TextChanged when Menu331 is 102 or call CommittLoad. Most handlers
' use On Error Resume Next or a Resume Next handler, so a failing step is skipped and the rest
' still runs.
Option Strict Off
Option Explicit On
Imports ADODB
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Partial Friend Class Form331
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the number that both accept buttons log, save, print and reload.
    ''' </summary>
    Public WithEvents Text1 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Its Click is handled by Text9_DoubleClick, and Text9_TextChanged switches its tab stop on
    ''' and off.
    ''' </summary>
    Public WithEvents Command4 As System.Windows.Forms.Button

    Private Sub Text40_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text40.KeyPress
        ' Errors jump to err_handler, which resumes at the next statement, so a failing lookup
        ' does not stop the key from being processed.
        On Error GoTo err_handler
        ' Lowercase ASCII letters, codes 97 to 122, become capitals before anything else sees the
        ' key, so typing "d12" puts "D12" in the box; other characters pass unchanged.
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then eventArgs.KeyChar = UCase(Chr(Asc(eventArgs.KeyChar)))
        Dim tmpstr As String = String.Empty
        Dim Listview1 As String = String.Empty
        Dim lvwWidthSList As String = String.Empty
        Dim lvwWidthTList As String = String.Empty
        ' Only Enter triggers the lookup; any other key falls through with its character,
        ' uppercased if it was a letter.
        If Asc(eventArgs.KeyChar) = Keys.Enter Then
            ' VB's Or evaluates both sides, so SK_Strvalidate runs even for a blank box; a blank
            ' box or a False result both lead to the pick list.
            If Text40.Text.Trim = "" Or SK_Strvalidate(Text40, Text41, "districtno", "districtname", "district", G_Con, "") = False Then
                Listview1 = ""
                lvwWidthSList = ""
                lvwWidthTList = ""
                ' Captions, display widths and width types are comma-separated in the same column
                ' order as the query: "DIST NO" is 1000 wide and "DISTRICT NAME" is 3000 wide.
                Listview1 = "DIST NO,DISTRICT NAME"
                lvwWidthSList = "1000,3000"
                lvwWidthTList = "1,1"
                tmpstr = "Select districtno,districtname From district Order By districtname"
                ' The district list is ordered by name and Text40 is the box the pick is made for;
                ' Text9 is passed as a further control argument.
                Sk_MultiColSelectionWindow(Text40, tmpstr, G_Con, Text9, Listview1, lvwWidthSList, lvwWidthTList, 1, 0, Nothing, "District Details", 0, 0, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
                ' Validation runs again after the pick so that Text41 matches whatever code the
                ' selection left in Text40.
                SK_Strvalidate(Text40, Text41, "districtno", "districtname", "district", G_Con, "")
            Else
                ' A code that is present and validates is passed to KeyF like any other keypress.
                KeyF(eventArgs)
            End If
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
        tmpstr = Nothing
        Listview1 = Nothing
        lvwWidthSList = Nothing
        lvwWidthTList = Nothing
        Exit Sub
err_handler:
        Resume Next
    End Sub

    Private Sub Text40_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text40.Leave
        On Error Resume Next
        ' FromOle reads the value in BGR order, so this is a pale yellow rather than the white
        ' that the amount boxes get on Leave.
        Text40.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
    End Sub

    Private Sub Text40_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text40.Validating
        On Error Resume Next
        ' Cancel keeps focus in Text40 while SK_Strvalidate rejects the district code, so the user
        ' cannot tab out past an unknown code.
        If Not SK_Strvalidate(Text40, Text41, "districtno", "districtname", "district", G_Con, "") Then eventArgs.Cancel = True
    End Sub

    Private Sub Text5_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text5.Enter
        On Error Resume Next
        Text5.SelectAll()
        Text5.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text5_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text5.KeyDown
        On Error Resume Next
        ' KeyB receives the raw KeyDown event, while the KeyPress handler gives the character to
        ' KeyF.
        KeyB(eventArgs)
    End Sub

    Private Sub Text5_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text5.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub

    Private Sub Text5_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text5.Leave
        On Error Resume Next
        Text5.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub Text5_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text5.Validating
        On Error Resume Next
        ' The accepted values are blank, or numeric and not negative; "abc" or "-3" cancels and
        ' holds focus, while an empty box passes untouched.
        If Not IsNumeric(Text5.Text) Then
            If Text5.Text.Trim.Length > 0 Then
                eventArgs.Cancel = True
            End If
        Else
            If Val(Text5.Text) < 0 Then
                eventArgs.Cancel = True
            Else
                ' A valid amount is reduced to two decimals, so "12.5" becomes "12.50" and "7"
                ' becomes "7.00", in the form Command3_Click copies into the grid.
                Text5.Text = Format(Val(Text5.Text), "########0.00")
            End If
        End If
        eventArgs.Cancel = eventArgs.Cancel
    End Sub

    Private Sub Text6_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text6.Enter
        On Error Resume Next
        Text6.SelectAll()
        Text6.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text6_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text6.KeyDown
        On Error Resume Next
        KeyB(eventArgs)
    End Sub

    Private Sub Text6_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text6.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub

    Private Sub Text6_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text6.Leave
        On Error Resume Next
        Text6.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub Text6_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text6.Validating
        On Error Resume Next
        ' Same rules as Text5; this box is also the amount that Command3_Click adds to the running
        ' total in Text8.
        If Not IsNumeric(Text6.Text) Then
            If Text6.Text.Trim.Length > 0 Then
                eventArgs.Cancel = True
            Else
            End If
        Else
            If Val(Text6.Text) < 0 Then
                eventArgs.Cancel = True
            Else
                ' For example, "25.5" becomes "25.50"; the Val of this text is what gets added to
                ' Text8.
                Text6.Text = Format(Val(Text6.Text), "########0.00")
            End If
        End If
        eventArgs.Cancel = eventArgs.Cancel
    End Sub

    ''' <summary>
    ''' Text7 and Text8 have no Validating handlers, because Command3_Click writes the count and
    ''' total into them itself.
    ''' </summary>
    Private Sub Text7_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text7.Enter
        On Error Resume Next
        Text7.SelectAll()
        Text7.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text7_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text7.KeyDown
        On Error Resume Next
        KeyB(eventArgs)
    End Sub

    Private Sub Text7_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text7.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub

    Private Sub Text7_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text7.Leave
        On Error Resume Next
        Text7.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub Text8_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text8.Enter
        On Error Resume Next
        Text8.SelectAll()
        Text8.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text8_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text8.KeyDown
        On Error Resume Next
        KeyB(eventArgs)
    End Sub

    Private Sub Text8_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text8.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub

    Private Sub Text8_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text8.Leave
        On Error Resume Next
        Text8.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub Text9_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text9.TextChanged
        On Error Resume Next
        On Error Resume Next
        ' While Text9 is blank, Command4 is in the tab order so the user can tab to the list
        ' button; once a code is typed, Tab skips it.
        If Text9.Text.Trim = "" Then Command4.TabStop = True Else Command4.TabStop = False
        ' Under Option Strict Off the 0 is stored as "0", so clearing the MSR code leaves no stale
        ' value in Text10.
        If Text9.Text.Trim = "" Then Text10.Text = 0
    End Sub

    ''' <summary>
    ''' Runs for both a double-click on Text9 and Command4.Click, and always opens the MSR list,
    ''' unlike Text9_KeyPress, which opens it only when the code is blank or fails.
    ''' </summary>
    Private Sub Text9_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text9.DoubleClick, Command4.Click
        On Error GoTo err_handler
        Dim tmpstr As String = String.Empty
        Dim Listview1 As String = String.Empty
        Dim lvwWidthSList As String = String.Empty
        Dim lvwWidthTList As String = String.Empty
        Listview1 = ""
        lvwWidthSList = ""
        lvwWidthTList = ""
        Listview1 = "MSR NO,MSR NAME"
        lvwWidthSList = "1000,3000"
        lvwWidthTList = "1,1"
        tmpstr = "Select msrno,msrname From msr Order By msrname"
        ' Takes the same window arguments as the district lookup, but over the msr table and with
        ' Text11 in the slot where the district lookup passes Text9.
        Sk_MultiColSelectionWindow(Text9, tmpstr, G_Con, Text11, Listview1, lvwWidthSList, lvwWidthTList, 1, 0, Nothing, "Msr Details", 0, 0, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
        ' Validation runs after the pick so that Text10 matches the code now in Text9.
        SK_Strvalidate(Text9, Text10, "msrno", "msrname", "msr", G_Con, "")
        tmpstr = Nothing
        Listview1 = Nothing
        lvwWidthSList = Nothing
        lvwWidthTList = Nothing
        Exit Sub
err_handler:
        Resume Next
    End Sub

    Private Sub Text9_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text9.KeyDown
        On Error Resume Next
        KeyB(eventArgs)
    End Sub

    Private Sub Text9_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text9.KeyPress
        On Error GoTo err_handler
        ' Same uppercasing rule as the district box: only codes 97 to 122 change.
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then eventArgs.KeyChar = UCase(Chr(Asc(eventArgs.KeyChar)))
        Dim tmpstr As String = String.Empty
        Dim Listview1 As String = String.Empty
        Dim lvwWidthSList As String = String.Empty
        Dim lvwWidthTList As String = String.Empty
        If Asc(eventArgs.KeyChar) = Keys.Enter Then
            ' Same pattern as the district box: a blank code or a failed validation opens the MSR
            ' list, and a valid code goes to KeyF.
            If Text9.Text.Trim = "" Or SK_Strvalidate(Text9, Text10, "msrno", "msrname", "msr", G_Con, "") = False Then
                Listview1 = ""
                lvwWidthSList = ""
                lvwWidthTList = ""
                Listview1 = "MSR NO,MSR NAME"
                lvwWidthSList = "1000,3000"
                lvwWidthTList = "1,1"
                tmpstr = "Select msrno,msrname From msr Order By msrname"
                Sk_MultiColSelectionWindow(Text9, tmpstr, G_Con, Text11, Listview1, lvwWidthSList, lvwWidthTList, 1, 0, Nothing, "Msr Details", 0, 0, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
                SK_Strvalidate(Text9, Text10, "msrno", "msrname", "msr", G_Con, "")
            Else
                KeyF(eventArgs)
            End If
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
        tmpstr = Nothing
        Listview1 = Nothing
        lvwWidthSList = Nothing
        lvwWidthTList = Nothing
        Exit Sub
err_handler:
        Resume Next
    End Sub

    Private Sub Text9_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text9.Validating
        On Error Resume Next
        ' While the MSR code fails validation, Cancel keeps focus in Text9.
        If Not SK_Strvalidate(Text9, Text10, "msrno", "msrname", "msr", G_Con, "") Then eventArgs.Cancel = True
        eventArgs.Cancel = eventArgs.Cancel
    End Sub

    Private Sub Text103_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text103.GotFocus
        'To select all text while getting the focus.
        On Error Resume Next
        Text103.SelectAll()
    End Sub

    Private Sub Text101_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text101.GotFocus
        'To select all text while getting the focus.
        On Error Resume Next
        Text101.SelectAll()
    End Sub

    Private Sub Form331_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        On Error Resume Next
        ' Only a plain F1 opens help; Ctrl+F1 is ignored here.
        If e.Control = False And e.KeyCode = Keys.F1 Then
            ShowCurrentHelp(Me)
        End If
    End Sub

    Private Sub Text9_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text9.LostFocus
        On Error Resume Next
        ' Same pale colour as Text40_Leave, but set on LostFocus rather than Leave.
        Text9.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
    End Sub

    ''' <summary>
    ''' Shared by Button1 and Command2; whichever is clicked, the prompt is built from Command2's
    ''' caption.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click, Command2.Click
        On Error Resume Next
        Dim Msg As MsgBoxResult
        Dim StrMessage As String = String.Empty
        Dim Btnid As String = String.Empty
        Dim Style As MsgBoxStyle = MsgBoxStyle.OkCancel Or MsgBoxStyle.Question
        Btnid = Command2.Text.Trim
        ' Mid from position 2 drops the first character, so "&Exit" gives four spaces, "Exit !!!
        ' ", a carriage return, then "Close This Window.".
        StrMessage = Space(4) & Mid(Btnid, 2, Btnid.Length) & " !!! " & vbCr & "Close This Window."
        Msg = MsgBox(StrMessage, Style) 'Popup Messagebox
        ' Cancel leaves the form open with nothing changed.
        If Msg = MsgBoxResult.Ok Then
            Me.Close()
        Else
        End If
        Msg = Nothing
        StrMessage = Nothing
        Btnid = Nothing
        Style = Nothing
    End Sub

    Private Sub Form331_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Forces a garbage collection as the form closes; nothing here cancels the close.
        GC.Collect()
    End Sub

    Private Sub BtnAcceptPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAcceptPrint.Click
        On Error GoTo err_handler
        Dim BILLNOW As String = String.Empty
        Dim Msg As Integer
        Dim strRcptNo As String = String.Empty
        Dim Msgtitle As String = String.Empty
        Dim Style As MsgBoxStyle = MsgBoxStyle.YesNo Or MsgBoxStyle.Question
        ' Msg is an Integer compared with vbYes; answering No skips the whole save and the form
        ' keeps its data.
        Msg = MsgBox("Are You Sure", Style, "Entry for Another Invoice")
        If Msg = vbYes Then
            ' The number is captured before CommittAdd runs, and this captured value is what the
            ' log, the print dialog and the reload all use.
            BILLNOW = Text1.Text
            ' The log entry is written before the save, so it exists even if CommittAdd raises and
            ' the handler resumes past it.
            WriteUserlog(Me.Text, BILLNOW, "", "", "", "", "", "", Nothing, 1, 0)
            CommittAdd(Me)
            ' The print dialog follows the save, so it works from the number that was just
            ' written.
            dorlelioShowPrintDialog("COMMITMENT", "", "COMMITMENT", BILLNOW, "00", "", "", False)
            ' With Menu331 at 102 the same number stays on screen; calling Text1_TextChanged
            ' directly makes the reload run even when the assignment did not change the text.
            If Menu331 = 102 Then
                Text1.Text = BILLNOW
                Text1_TextChanged(Text1, New System.EventArgs())
                Text1.Focus()
            Else
                ' Any other value of Menu331 hands the form to CommittLoad instead of reloading
                ' the number.
                CommittLoad(Me)
            End If
        End If
        BILLNOW = Nothing
        Msg = Nothing
        strRcptNo = Nothing
        Msgtitle = Nothing
        Style = Nothing

        Exit Sub
err_handler:
        Resume Next
    End Sub

    ' Add: the invoice line typed above (type, invoice no. and date, invoice, paid and outstanding amounts, commitment
    ' amount and date) goes into the grid's next row, in the columns CommittEditRead fills and CommittAdd saves; the
    ' item count and the committed amount follow the grid. (The "..." buttons open the MSR and Head Qtr. lists, as a
    ' double-click on those boxes does.)
    Private Sub Command3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command3.Click
        On Error Resume Next
        ' Rows are numbered from 0, so the current count is the index of the new row: with 3 rows
        ' the line goes into row 3 and Rows becomes 4.
        Dim R As Integer = MSHFlexGrid1.Rows
        Dim Cells() As String = {Text11.Text, Text12.Text, Text102.Text, Text3.Text, Text4.Text, Text5.Text, Text6.Text, Text103.Text}
        ' Cols is set to 8 on every add so that the eight values, indexes 0 to 7, always fit.
        MSHFlexGrid1.Cols = 8
        MSHFlexGrid1.Rows = R + 1
        For C As Integer = 0 To 7
            MSHFlexGrid1.set_TextMatrix(R, C, Cells(C).Trim)
        Next
        ' This is the grid's total Rows after the add, so any fixed rows of the grid are counted
        ' in it as well.
        Text7.Text = MSHFlexGrid1.Rows
        ' Val reads both boxes, so a blank counts as 0; a total of "150.00" plus a commitment of
        ' "25.50" gives "175.50".
        Text8.Text = Format(Val(Text8.Text) + Val(Text6.Text), "########0.00")
        Text12.Text = ""                                    ' its TextChanged empties the rest of the line
        Text12.Focus()
    End Sub

    ''' <summary>
    ''' Accept: the same save as BtnAcceptPrint_Click without the printed slip.
    ''' </summary>
    Private Sub Command1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command1.Click
        On Error GoTo err_handler
        Dim BILLNOW As String = String.Empty
        ' Same confirmation as the print button; answering No leaves everything as it is.
        If MsgBox("Are You Sure", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Entry for Another Invoice") = vbYes Then
            BILLNOW = Text1.Text
            ' As in the print flow, the log entry comes before CommittAdd and uses the number
            ' captured from Text1.
            WriteUserlog(Me.Text, BILLNOW, "", "", "", "", "", "", Nothing, 1, 0)
            CommittAdd(Me)
            ' Nothing runs between the save and this branch, so a reload through Text1_TextChanged
            ' follows CommittAdd at once.
            If Menu331 = 102 Then
                Text1.Text = BILLNOW
                Text1_TextChanged(Text1, New System.EventArgs())
                Text1.Focus()
            Else
                CommittLoad(Me)
            End If
        End If
        Exit Sub
err_handler:
        Resume Next
    End Sub

End Class
