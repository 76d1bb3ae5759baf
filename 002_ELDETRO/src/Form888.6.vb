' Handles the journal form's text boxes: lime highlighting on entry, key routing, upper-casing,
' and checks of dates and journal numbers against the journal table in the shared DAO database
' pms.Db. The behaviour depends on the shared mode pms.Menu888 and on the prodid field of
' pms.Mytable1000. With prodid 2, journal numbers run across the whole table; with prodid 3, they
' restart for each date in Text2. Text2_Validating proposes the next number into Text10, and
' Text10_Validating reads Text2 again to check the date-and-number pair, so it relies on Text2
' already holding a date. Every handler except Text13_KeyPress starts with On Error Resume Next,
' so a failing query or conversion moves on to the next statement instead of raising.
Imports Microsoft.Office.Interop.Access.Dao
Imports DateFormatDll.Module1
Imports ELDETRO.pms

Partial Friend Class Form888
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Checks the journal number in Text10. Blank text passes, and non-numeric or negative text
    ''' sets Cancel. A positive number is looked up in journal according to pms.Menu888 and prodid.
    ''' Zero skips every lookup, because each branch needs ne &gt; 0.
    ''' </summary>
    Private Sub Text10_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text10.Validating
        On Error Resume Next
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim Mytable As Recordset
        Dim ne As Integer
        Dim cm As Date
        Dim mysql As String = String.Empty
        Dim mysql1 As String = String.Empty
        Dim mysql2 As String = String.Empty
        If Not IsNumeric(Text10.Text) Then
            If Text10.Text.Trim.Length > 0 Then
                Cancel = True
            End If
        Else
            If Val(Text10.Text) < 0 Then
                Cancel = True
            Else
                ' In mode 8011 the number must not exist yet. With prodid 2 that means no journal
                ' row anywhere has this numberd, which matches the table-wide max + 1 that
                ' Text2_Validating proposes.
                If pms.Menu888 = 8011 Then
                    If pms.Mytable1000.Fields("prodid").Value = 2 Then
                        ' Assigning Val's Double to an Integer rounds, so "12.7" becomes ne = 13
                        ' before the lookup.
                        ne = Val(Text10.Text)
                        If ne > 0 Then
                            mysql = "select journal.* from journal where numberd=" & ne.ToString.Trim
                            Mytable = pms.Db.OpenRecordset(mysql, RecordsetTypeEnum.dbOpenDynaset)
                            If Mytable.RecordCount > 0 Then
                                MsgBox("Duplicate Entry Not Allowed")
                                Cancel = True
                            End If
                        End If
                    ElseIf pms.Mytable1000.Fields("prodid").Value = 3 Then
                        ne = Val(Text10.Text)
                        If ne > 0 Then
                            ' The Mid positions below assume cm turns into dd/MM/yyyy text when it
                            ' is converted to a string.
                            cm = Format(CDate(Text2.Text), "dd/MM/yyyy")
                            ' Reorders the day, month and year pieces into a #MM-DD-YYYY# Jet date
                            ' literal. For example, text that reads DD/MM/YYYY gives #MM-DD-YYYY#,
                            ' because Mid(4,2) is the month, Mid(1,2) the day and Mid(7,4) the
                            ' year.
                            mysql1 = "select journal.* from journal where ((mdate=#" & Mid(cm, 4, 2).ToString & "-" & Mid(cm, 1, 2).ToString & "-" & Mid(cm, 7, 4).ToString & "#)" & " and " & "(numberd=" & ne.ToString.Trim & "))"
                            Mytable = pms.Db.OpenRecordset(mysql1, RecordsetTypeEnum.dbOpenDynaset)
                            If Mytable.RecordCount > 0 Then
                                MsgBox("Duplicate Entry Not Allowed")
                                Cancel = True
                            End If
                        End If
                    End If
                ElseIf pms.Menu888 = 8012 Or pms.Menu888 = 8013 Then
                    If Text1.Visible = False Then
                        ne = Val(Text10.Text)
                        If ne > 0 Then
                            cm = Format(CDate(Text2.Text), "dd/MM/yyyy")
                            mysql2 = "select journal.* from journal where ((mdate=#" & Mid(cm, 4, 2).ToString & "-" & Mid(cm, 1, 2).ToString & "-" & Mid(cm, 7, 4).ToString & "#)" & " and " & "(numberd=" & ne.ToString.Trim & "))"
                            Mytable = pms.Db.OpenRecordset(mysql2, RecordsetTypeEnum.dbOpenDynaset)
                            If Mytable.RecordCount > 0 Then
                                Mytable.MoveFirst()
                            Else
                                MsgBox("Journal No. Not Found")
                                JournalSerial(Me)
                                Cancel = True
                            End If
                        End If
                    End If
                End If
            End If
        End If
        Cancel = False : Mytable = Nothing : ne = 0 : cm = Nothing : mysql = Nothing : mysql1 = Nothing : mysql2 = Nothing
        eventArgs.Cancel = Cancel
    End Sub
    ''' <summary>
    ''' Selects the text and turns the box lime while it has focus; the Leave handler turns it white
    ''' again. Text12, Text13, Text14, Text15, Text2 and Text202 repeat the same Enter/Leave pair.
    ''' </summary>
    Private Sub Text11_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text11.Enter
        On Error Resume Next
        TextSelect(Text11)
        Text11.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text11_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text11.KeyDown
        On Error Resume Next
        ' Escape sends focus to Text58 before Keyb handles the key. Text12, Text13 and Text202
        ' follow the same pattern.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            Text58.Focus()
        End If
        Keyb(eventArgs)
    End Sub
    Private Sub Text11_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text11.KeyPress
        On Error Resume Next
        ' Upper-cases only ASCII a–z (codes 97–122), so KeyF sees the upper-case letter. Accented
        ' and other characters pass through unchanged.
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar)).ToString.ToUpper()
        KeyF(eventArgs)
        ' Passes the key through Asc and Chr, which convert using the system ANSI code page.
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    Private Sub Text11_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text11.Leave
        On Error Resume Next
        Text11.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text12_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text12.Enter
        On Error Resume Next
        TextSelect(Text12)
        Text12.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text12_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text12.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            Text58.Focus()
        End If
        Keyb(eventArgs)
    End Sub
    Private Sub Text12_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text12.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub
    Private Sub Text12_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text12.Leave
        On Error Resume Next
        ' Clears the selection made by TextSelect on entry, so no text stays highlighted after
        ' focus moves on.
        Text12.SelectionLength = 0
        Text12.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text12_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text12.Validating
        On Error Resume Next
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim Valid_Date, MaskEmpty As Boolean
        ' Sk_MaskDateConversion normalises the masked text first. A non-date that is not a blank
        ' mask sets eventArgs.Cancel and takes focus back. A date is passed to pms.DateCheck and
        ' then rewritten by pms.DateFormat.
        Text12.Text = Sk_MaskDateConversion(Text12.Text) : If Not IsDate(Text12.Text) Then
            MaskEmpty = IsMaskDateBlank(Text12) : If Not MaskEmpty Then eventArgs.Cancel = True : Text12.Focus()
        Else
            Valid_Date = pms.DateCheck(Text12) : If Valid_Date = 1 Then eventArgs.Cancel = True
            Text12.Text = pms.DateFormat(Text12)
        End If
        eventArgs.Cancel = Cancel
        Cancel = False : Valid_Date = False : MaskEmpty = False
    End Sub
    Private Sub Text13_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text13.Enter
        On Error Resume Next
        TextSelect(Text13)
        Text13.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text13_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text13.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            Text58.Focus()
        End If
        Keyb(eventArgs)
        ' After Keyb, every key also goes to NMasterCall together with the caret position, the
        ' text length, pms.G_Con and the names "bank" and "journal".
        NMasterCall(eventArgs, Me, Text13, pms.G_Con, Text13.SelectionStart, Text13.Text.Length, "bank", "journal", "")
    End Sub
    ''' <summary>
    ''' This handler has no On Error Resume Next, so an error from KeyF or from the Asc/Chr
    ''' conversions is not suppressed here.
    ''' </summary>
    Private Sub Text13_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text13.KeyPress
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar)).ToString.ToUpper()
        KeyF(eventArgs)
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    Private Sub Text13_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text13.Leave
        On Error Resume Next
        Text13.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text14_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text14.Enter
        On Error Resume Next
        TextSelect(Text14)
        Text14.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text14_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text14.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            Text58.Focus()
        End If
        ' Up arrow sends Shift+Tab to move focus back one control. Text14 never calls Keyb; Text17
        ' handles Up the same way.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then
            System.Windows.Forms.SendKeys.Send("+{Tab}")
        End If
    End Sub
    Private Sub Text14_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text14.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar)).ToString.ToUpper()
        KeyF(eventArgs)
    End Sub
    Private Sub Text14_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text14.Leave
        On Error Resume Next
        Text14.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text15_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text15.Enter
        On Error Resume Next
        TextSelect(Text15)
        Text15.BackColor = System.Drawing.Color.Lime
        ' Fills in the journalremarks value from pms.Mytable327 only when the box is empty, so
        ' text already typed is never replaced.
        If Text15.Text.Trim.Length = 0 Then
            If pms.Mytable327.Fields("journalremarks").Value <> "" Then
                Text15.Text = pms.Mytable327.Fields("journalremarks").Value.ToString.Trim
            End If
        End If
    End Sub
    Private Sub Text15_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text15.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            ' Escape goes to Command1 when MSHFlexGrid1 has more than one row, and to Command2
            ' otherwise.
            If MSHFlexGrid1.Rows > 1 Then
                Command1.Focus()
            Else
                Command2.Focus()
            End If
        End If
        Keyb(eventArgs)
        ' And binds tighter than Or, so this condition reads: F2 with any modifiers, or Insert, or
        ' Ctrl+D. The F2-with-Control and F2-with-Alt terms add nothing beyond plain F2.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 Or eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Control Or eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Alt Or eventArgs.KeyCode = System.Windows.Forms.Keys.Insert Or eventArgs.KeyCode = System.Windows.Forms.Keys.D And eventArgs.Control Then
            GetNMaster(eventArgs.KeyCode, eventArgs, Me, Text15)
        End If
        ' Shift+F2 has already met the condition above, so it runs GetNMaster and then replaces
        ' Text15 with the SK_GetNarration_PMS result for the current selection.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Shift Then
            Text15.Text = SK_GetNarration_PMS("JOURNAL", "narration", Text15, Text15.SelectedText, 0)
        End If
    End Sub
    Private Sub Text15_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text15.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar)).ToString.ToUpper()
        KeyF(eventArgs)
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    Private Sub Text15_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text15.Leave
        On Error Resume Next
        Text15.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text15_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Text15.MouseMove
        On Error Resume Next
        Dim Button As Integer = eventArgs.Button \ &H100000
        Dim X As Single = Compatibility.VB6.PixelsToTwipsX(eventArgs.X)
        Dim Y As Single = Compatibility.VB6.PixelsToTwipsY(eventArgs.Y)
    End Sub
    Private Sub Text17_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text17.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then
            System.Windows.Forms.SendKeys.Send("+{Tab}")
        End If
    End Sub
    Private Sub Text17_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text17.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub
    Private Sub Text18_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text18.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub
    Private Sub Text18_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text18.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub
    Private Sub Text19_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text19.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub
    Private Sub Text19_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text19.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub
    Private Sub Text2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.Enter
        On Error Resume Next
        TextSelect(Text2)
        Text2.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text2.KeyDown
        On Error Resume Next
        Dim KeyCode As Integer = eventArgs.KeyCode
        ' Keys.Next is Page Down, which jumps straight to Text60.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Next Then
            Text60.Focus()
        End If
        Keyb(eventArgs)
    End Sub
    Private Sub Text2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text2.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub
    Private Sub Text2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.Leave
        On Error Resume Next
        Text2.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text2_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text2.Validating
        On Error Resume Next
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim MyPW As Recordset
        Dim MaskEmpty As Boolean
        Dim mysql As String = String.Empty
        Dim nY As Integer
        Dim TempDate As Date
        ' Normalises and checks the date in the same way as Text12_Validating. In mode 8011 it
        ' also proposes the next journal number into Text10, overwriting whatever Text10 held.
        Text2.Text = Sk_MaskDateConversion(Text2.Text) : If Not IsDate(Text2.Text) Then
            MaskEmpty = IsMaskDateBlank(Text2) : If Not MaskEmpty Then Cancel = True : Text2.Focus()
        Else
            nY = pms.DateCheck(Text2)
            If nY = 1 Then Cancel = True
            Text2.Text = pms.DateFormat(Text2)
            If pms.Menu888 = 8011 Then
                If pms.Mytable1000.Fields("prodid").Value = 2 Then
                    mysql = "select max(numberd) as pw from journal"
                    MyPW = pms.Db.OpenRecordset(mysql, RecordsetTypeEnum.dbOpenDynaset)
                    ' For example, a table-wide maximum of 41 puts "42" in Text10; if the maximum
                    ' is not positive, Text10 gets "1".
                    If MyPW.Fields("pw").Value > 0 Then
                        Text10.Text = (Val(MyPW.Fields("pw").Value.ToString) + 1).ToString
                    Else
                        Text10.Text = "1"
                    End If
                ElseIf pms.Mytable1000.Fields("prodid").Value = 3 Then
                    ' Hides Text1 and shows Text10. Text10_Validating checks Text1.Visible before
                    ' its mode 8012/8013 lookup.
                    Text1.Visible = False
                    Text10.Visible = True
                    Text2.Focus()
                    TempDate = Format(CDate(Text2.Text), "dd/MM/yyyy")
                    ' Takes the maximum numberd for this date only, building the Jet literal from
                    ' TempDate's text with the same dd/MM/yyyy positions as Text10_Validating.
                    ' This gives each date its own sequence starting at 1.
                    mysql = "select max(numberd) as pw from journal where mdate=#" & Mid(TempDate.ToString, 4, 2) & "-" & Mid(TempDate.ToString, 1, 2) & "-" & Mid(TempDate.ToString, 7, 4) & "#"
                    MyPW = pms.Db.OpenRecordset(mysql, RecordsetTypeEnum.dbOpenDynaset)
                    If MyPW.Fields("pw").Value > 0 Then
                        Text10.Text = (MyPW.Fields("pw").Value + 1).ToString
                    Else
                        Text10.Text = "1"
                    End If
                End If
            End If
        End If
        Cancel = False : MyPW = Nothing : nY = 0 : MaskEmpty = False : TempDate = Nothing : mysql = Nothing
        eventArgs.Cancel = Cancel
    End Sub
    Private Sub Text20_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text20.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub
    Private Sub Text20_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text20.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub
    Private Sub Text202_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text202.Enter
        On Error Resume Next
        TextSelect(Text202)
        Text202.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text202_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text202.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            Text58.Focus()
        End If
        Keyb(eventArgs)
    End Sub
    Private Sub Text202_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text202.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub
    Private Sub Text202_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text202.Leave
        On Error Resume Next
        Text202.SelectionLength = 0
        Text202.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text202_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text202.Validating
        On Error Resume Next
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim Valid_Date, MaskEmpty As Boolean
        ' Follows the same date normalisation and checks as Text12_Validating, applied to Text202.
        Text202.Text = Sk_MaskDateConversion(Text202.Text) : If Not IsDate(Text202.Text) Then
            MaskEmpty = IsMaskDateBlank(Text202) : If Not MaskEmpty Then eventArgs.Cancel = True : Text202.Focus()
        Else
            Valid_Date = pms.DateCheck(Text202) : If Valid_Date = 1 Then eventArgs.Cancel = True
            Text202.Text = pms.DateFormat(Text202)
        End If
        eventArgs.Cancel = Cancel
        Cancel = False : Valid_Date = False : MaskEmpty = False
    End Sub
    Private Sub Text21_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text21.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub
    Private Sub Text21_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text21.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub
    Private Sub Text23_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text23.TextChanged
        On Error Resume Next
        ' While Text23 is blank, Command8 is a tab stop and Text56 is reset to "0"; once Text23
        ' has text, Command8 leaves the tab order.
        If Text23.Text.Trim = "" Then
            Command8.TabStop = True
        Else
            Command8.TabStop = False
        End If
        If Text23.Text.Trim = "" Then
            Text56.Text = "0"
        End If
    End Sub
    Private Sub Text23_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text23.DoubleClick
        On Error Resume Next
        Dim strhead As String = String.Empty
        Dim strwidth As String = String.Empty
        Dim StrSql As String = String.Empty
        Dim strheadColalign As String = String.Empty
        ' Builds the column headings, widths and alignments for the party pick list opened below.
        strhead = "PCODE,PARTYNAME,ADDRESS1,ADDRESS2,CITY,STATE"
        strwidth = "1000,2200,1200,1200,1200,1200"
        strheadColalign = "1,1,1,1,1"
        ' Lists only parties whose Accounttype is 30 and whose StaffPerson is 2 or 0, ordered by
        ' name.
        StrSql = "SELECT PCODE,PNAME,address1,address2,city,state FROM PARTY where Accounttype=30 And (StaffPerson=2 Or StaffPerson=0) order By PNAME"
        Sk_MultiColSelectionWindow(Text23, StrSql, pms.G_Con, Command1, strhead, strwidth, strheadColalign, 1, 0, Nothing, "LIST OF PARTY", 0, 1, StrSql, 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
        ' After the pick list closes, passes Text23 and Text56 with the pcode and pname columns of
        ' party to SK_Strvalidate. Text56 is the same box that Text23_TextChanged resets to "0".
        SK_Strvalidate(Text23, Text56, "pcode", "pname", "party", pms.G_Con, "")
        strhead = Nothing
        strwidth = Nothing
        strheadColalign = Nothing
        StrSql = Nothing
    End Sub

End Class
