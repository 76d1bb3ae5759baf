' Maintains letter templates in a letter-master table, edits a simpler letter-format table, and
' sends letters to selected parties. The Form1500 routines share the global mode menu1500.
' LetterMasterLoad prepares the form for a mode. LetterMasterRead seeks the number typed in Text1
' and sets the mode to 1001 (new) or 1002 (existing). LetterMasterAdd then adds, edits or deletes
' according to that mode. The letter-format routines follow the same pattern against mytable1600
' and take the letter number from the trailing digits of Combo1. showLetterFormat runs the sending
' workflow: pick a letter and date, pick account types and parties, log one lettersenddetail row
' per party, then build and print or preview each party's letter.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.Win32
Imports System.Management
Module Module18
    Public Sub LetterMasterRead(ByRef frm As Form1500)
        ' On Error Resume Next is in effect for the whole routine, so a failed field read skips
        ' only that assignment and the control keeps whatever it showed before.
        On Error Resume Next
        Dim SSQL As String = String.Empty

        ' Seek works against the current index, so the index is set before the lookup.
        ' LetterMasterAdd sets the same index before its own seeks.
        mytable1500.Index = "LetterMaster1"

        SSQL = frm.Text1.Text
        ' The key is passed as the raw text of Text1. LetterMasterAdd seeks with an Integer built
        ' from the same box.
        mytable1500.Seek("=", SSQL)
        ' A missing number means a new letter. The mode switches to 1001 and LetterMasterLoad
        ' resets the captions, defaults the four header flags to checked and fills in today's
        ' date. Any existing number sets mode 1002, which LetterMasterAdd treats as an edit.
        If mytable1500.NoMatch = True Then
            menu1500 = 1001
            LetterMasterLoad(frm)
        Else
            menu1500 = 1002
        End If
        ' Each flag maps to a fixed checkbox: companyheader to Check1, printheadqtr to Check4,
        ' reportheader to Check2, currentdate to Check3. LetterMasterAdd writes them back with the
        ' same mapping, so both routines must change together.
        If mytable1500.Fields("companyheader").Value = True Then
            frm.Check1.Checked = True
        Else
            frm.Check1.Checked = False
        End If
        If mytable1500.Fields("printheadqtr").Value = True Then
            frm.Check4.Checked = True
        Else
            frm.Check4.Checked = False
        End If
        If mytable1500.Fields("reportheader").Value = True Then
            frm.Check2.Checked = True
        Else
            frm.Check2.Checked = False
        End If
        If mytable1500.Fields("currentdate").Value = True Then
            frm.Check3.Checked = True
        Else
            frm.Check3.Checked = False
        End If


        ' A stored date shows as dd/MM/yyyy and a null date as an empty box. This mirrors
        ' LetterMasterAdd, which stores Nothing when the masked date is blank.
        If IsDBNull(mytable1500.Fields("letterdate").Value) = False Then
            frm.Text20.Text = Format(CDate(mytable1500.Fields("letterdate").Value), "dd/MM/yyyy")
        Else
            frm.Text20.Text = ""
        End If

        ' totypeno holds a comma-separated list of group account numbers. showLetterFormat passes
        ' it through NumericIdList to limit which account types and parties can be chosen.
        If IsDBNull(mytable1500.Fields("totypeno").Value) = False Then
            frm.accno_Text.Text = mytable1500.Fields("totypeno").Value
        Else
            frm.accno_Text.Text = ""
        End If



        If IsDBNull(mytable1500.Fields("totype").Value) = False Then
            frm.Text14.Text = mytable1500.Fields("totype").Value
        Else
            frm.Text14.Text = ""
        End If

        ' The letter body is held as five text blocks (subject, body1, body2, body3, thankingyou),
        ' each followed by a numeric spacing field. The blocks go to RichTextBox1–5 and the
        ' spacings to Text4, Text6, Text8, Text10 and Text12.
        If IsDBNull(mytable1500.Fields("lettername").Value) = False Then
            frm.Text2.Text = mytable1500.Fields("lettername").Value
        Else
            frm.Text2.Text = ""
        End If
        If IsDBNull(mytable1500.Fields("subject").Value) = False Then
            frm.RichTextBox1.Text = mytable1500.Fields("subject").Value
        Else
            frm.RichTextBox1.Text = ""
        End If
        If IsDBNull(mytable1500.Fields("subjectspace").Value) = False Then
            frm.Text4.Text = mytable1500.Fields("subjectspace").Value
        Else
            frm.Text4.Text = ""
        End If
        If IsDBNull(mytable1500.Fields("body1").Value) = False Then
            frm.RichTextBox2.Text = mytable1500.Fields("body1").Value
        Else
            frm.RichTextBox2.Text = ""
        End If
        If IsDBNull(mytable1500.Fields("body1space").Value) = False Then
            frm.Text6.Text = mytable1500.Fields("body1space").Value
        Else
            frm.Text6.Text = ""
        End If
        If IsDBNull(mytable1500.Fields("body2").Value) = False Then
            frm.RichTextBox3.Text = mytable1500.Fields("body2").Value
        Else
            frm.RichTextBox3.Text = ""
        End If
        If IsDBNull(mytable1500.Fields("body2space").Value) = False Then
            frm.Text8.Text = mytable1500.Fields("body2space").Value
        Else
            frm.Text8.Text = ""
        End If

        If IsDBNull(mytable1500.Fields("body3").Value) = False Then
            frm.RichTextBox4.Text = mytable1500.Fields("body3").Value
        Else
            frm.RichTextBox4.Text = ""
        End If
        If IsDBNull(mytable1500.Fields("body3space").Value) = False Then
            frm.Text10.Text = mytable1500.Fields("body3space").Value
        Else
            frm.Text10.Text = ""
        End If
        If IsDBNull(mytable1500.Fields("thankingyou").Value) = False Then
            frm.RichTextBox5.Text = mytable1500.Fields("thankingyou").Value
        Else
            frm.RichTextBox5.Text = ""
        End If
        If IsDBNull(mytable1500.Fields("thankingyouspace").Value) = False Then
            frm.Text12.Text = mytable1500.Fields("thankingyouspace").Value
        Else
            frm.Text12.Text = ""
        End If

        ' reportattach names a report whose grid is printed with the letter. showLetterFormat
        ' looks this name up in the report table to choose the double-report print path.
        If IsDBNull(mytable1500.Fields("reportattach").Value) = False Then
            frm.Text13.Text = mytable1500.Fields("reportattach").Value
        Else
            frm.Text13.Text = ""
        End If
        ' Only an existing record switches the buttons and window title to edit wording. For a new
        ' entry, LetterMasterLoad has already set the Accept captions.
        If menu1500 <> 1001 Then

            frm.Command2.Text = "&Modify"
            frm.Command4.Text = "Modify &Print"
            frm.Text = "Letter Master Edit"
        End If
        SSQL = Nothing
    End Sub

    ''' <summary>
    ''' Resets the entry controls to a blank letter. The spacing boxes receive the number 0, which
    ''' Option Strict Off converts to the text "0", so Val in LetterMasterAdd reads them as zero.
    ''' </summary>
    Public Sub LetterMasterClear(ByRef frm As Form1500)
        On Error Resume Next
        frm.Text2.Text = ""
        frm.Combo2.Text = ""
        frm.RichTextBox1.Text = ""
        frm.Text4.Text = 0
        frm.RichTextBox2.Text = ""
        frm.Text6.Text = 0
        frm.RichTextBox3.Text = ""
        frm.Text8.Text = 0
        frm.RichTextBox4.Text = ""
        frm.Text10.Text = 0
        frm.RichTextBox5.Text = ""
        frm.Text12.Text = 0

        ' The mask is removed while the text is emptied and then restored as ##/##/####. This is
        ' the layout that IsMaskDateBlank in LetterMasterAdd inspects to decide whether the date
        ' is blank.
        frm.Text20.Mask = ""
        frm.Text20.Text = ""
        frm.Text20.Mask = "##/##/####"
        frm.Check1.Checked = False
        frm.Check4.Checked = False
        frm.Check2.Checked = False
        frm.Check3.Checked = False
        frm.Check5.Checked = False
        frm.Check6.Checked = False
        frm.Check7.Checked = False

        frm.Text13.Text = ""
        frm.Text14.Text = ""
        frm.accno_Text.Text = ""


    End Sub
    ''' <summary>
    ''' Applies the mode held in menu1500. 1001 appends a new record numbered from Text1, 1002 edits
    ''' the record with that number, and 1003 deletes it. For add and edit, every form control is
    ''' then copied into the record buffer and committed.
    ''' </summary>
    Public Sub LetterMasterAdd(ByRef frm As Form1500)
        On Error Resume Next
        Dim ssql As String = String.Empty
        mytable1500.Index = "LetterMaster1"
        Dim intVal As Integer
        If menu1500 = 1001 Then
            ' MoveLast runs only when the recordset has rows, because moving on an empty recordset
            ' raises an error.
            If mytable1500.RecordCount > 0 Then
                mytable1500.MoveLast()
            End If
            mytable1500.AddNew()
            ' Val reads the leading number of the text, so "12" and "12 A" both give 12 and an
            ' empty box gives 0.
            intVal = Val(frm.Text1.Text)
            mytable1500.Fields("letterno").Value = intVal
        Else
            If menu1500 = 1002 Then
                ssql = frm.Text1.Text.Trim()
                ' CInt needs a numeric string. A non-numeric entry makes this statement fail and
                ' be skipped, so intVal keeps its initial 0 and the seek then looks for letter 0.
                intVal = CInt(ssql)
                mytable1500.Seek("=", intVal)
                If mytable1500.NoMatch = True Then
                    MsgBox("Invalid Letter No.", MsgBoxStyle.Information)
                    Exit Sub
                End If
                mytable1500.Edit()
            Else
                ' A delete removes the record, writes a user-log entry with action code 3 and
                ' leaves before any field is touched.
                If menu1500 = 1003 Then
                    ssql = frm.Text1.Text.Trim()
                    intVal = CInt(ssql)
                    mytable1500.Seek("=", intVal)
                    If mytable1500.NoMatch = True Then
                        MsgBox("Invalid Letter No.", MsgBoxStyle.Information)
                        Exit Sub
                    End If
                    mytable1500.Delete()
                    WriteUserlog("Letter Master Delete", frm.Text1.Text.Trim(), "MASTERCREATION", "", "", "", "", "", Nothing, 3, 0)
                    Exit Sub
                End If
            End If
        End If
        Dim v As String = String.Empty

        ' From here the same steps serve add and edit, because AddNew or Edit has already put the
        ' recordset into a writable buffer.
        mytable1500.Fields("totype").Value = frm.Text14.Text
        mytable1500.Fields("totypeno").Value = frm.accno_Text.Text

        If frm.Check1.Checked = True Then
            mytable1500.Fields("companyheader").Value = True
        Else
            mytable1500.Fields("companyheader").Value = False
        End If
        If frm.Check4.Checked = True Then
            mytable1500.Fields("printheadqtr").Value = True
        Else
            mytable1500.Fields("printheadqtr").Value = False
        End If
        If frm.Check2.Checked = True Then
            mytable1500.Fields("reportheader").Value = True
        Else
            mytable1500.Fields("reportheader").Value = False
        End If

        If frm.Check3.Checked = True Then
            mytable1500.Fields("currentdate").Value = True
        Else
            mytable1500.Fields("currentdate").Value = False
        End If

        ' A blank mask stores Nothing in letterdate. Otherwise CDate parses the box text and the
        ' date is stored as a dd/MM/yyyy string, for example a box reading 05/03/ plus the year
        ' keeps that same day-first form.
        If DateFormatDll.Module1.IsMaskDateBlank(frm.Text20) = True Then
            mytable1500.Fields("letterdate").Value = Nothing
        Else
            mytable1500.Fields("letterdate").Value = Format(CDate(frm.Text20.Text), "dd/MM/yyyy")
        End If

        mytable1500.Fields("lettername").Value = frm.Text2.Text
        mytable1500.Fields("subject").Value = frm.RichTextBox1.Text
        ' Spacing values go through Val, so "3" stores 3, "3 lines" stores 3 and an empty box
        ' stores 0.
        mytable1500.Fields("subjectspace").Value = Val(frm.Text4.Text)
        mytable1500.Fields("body1").Value = frm.RichTextBox2.Text
        mytable1500.Fields("body1space").Value = Val(frm.Text6.Text)
        mytable1500.Fields("body2").Value = frm.RichTextBox3.Text
        mytable1500.Fields("body2space").Value = Val(frm.Text8.Text)
        mytable1500.Fields("body3").Value = frm.RichTextBox4.Text
        mytable1500.Fields("body3space").Value = Val(frm.Text10.Text)
        mytable1500.Fields("thankingyou").Value = frm.RichTextBox5.Text
        mytable1500.Fields("thankingyouspace").Value = Val(frm.Text12.Text)
        mytable1500.Fields("reportattach").Value = frm.Text13.Text

        ' Update commits the AddNew or Edit buffer. Nothing is written to the table until this
        ' call.
        mytable1500.Update(1, False)
        ' The log entry is labelled Entry with action code 1 for mode 1001, and Edit with action
        ' code 2 otherwise. Deletes logged code 3 earlier.
        WriteUserlog(IIf(menu1500 = 1001, "Letter Master Entry", "Letter Master Edit"), frm.Text1.Text.Trim(), "MASTERCREATION", "", "", "", "", "", Nothing, IIf(menu1500 = 1001, 1, 2), 0)
        ssql = Nothing
        intVal = 0

    End Sub

    ''' <summary>
    ''' Shows the form and arranges it for the mode in menu1500. 1001 prepares a fresh entry in
    ''' Text1 with default flags and today's date. Modes 1002, 1003 and 1006 fill Combo1 with one
    ''' entry per letter, and 1003 also disables the editing frames for delete.
    ''' </summary>
    Public Sub LetterMasterLoad(ByRef frm As Form1500)
        On Error Resume Next
        Dim ssql As String = String.Empty
        frm.Frame8.Visible = False
        frm.Show()
        If menu1500 = 1001 Then
            frm.Text1.Visible = True
            frm.Combo1.Visible = False
            frm.Command2.Text = "&Accept"
            frm.Command4.Text = "Accept &Print"
            frm.Check1.Checked = True
            frm.Check2.Checked = True
            frm.Check3.Checked = True
            frm.Check4.Checked = True
            frm.Text1.Focus()
            frm.Text20.Text = Format(Today, "dd/MM/yyyy")

        ElseIf menu1500 = 1002 Then

            frm.Text1.Visible = True
            frm.Combo1.Visible = False
            frm.Combo1.Focus()
            ' With no letters, mode 1002 leaves the routine at this point. Combo2 is then not
            ' filled, while the other modes still reach the Combo2 lines at the end.
            If mytable1500.RecordCount > 0 Then
                mytable1500.MoveFirst()
            Else
                Exit Sub
            End If
            frm.Combo1.Items.Clear()
            Do While mytable1500.EOF = False
                ssql = " "

                ' Each entry reads "name   number", for example "Reminder   12". Routines that
                ' parse a combo entry take the text after the last space, so the number must stay
                ' last.
                ssql = mytable1500.Fields("lettername").Value & "   "
                ssql = ssql & mytable1500.Fields("letterno").Value.ToString.Trim
                frm.Combo1.Items.Add(ssql)
                mytable1500.MoveNext()
            Loop
        ElseIf menu1500 = 1003 Then
            frm.Text1.Visible = False
            frm.Combo1.Visible = True
            frm.Command2.Text = "&Delete"
            frm.Combo1.Focus()
            frm.Frame2.Enabled = False
            frm.Frame4.Enabled = False
            frm.Text2.Enabled = False
            ' On an empty table MoveFirst is skipped and EOF is already true, so the loop adds
            ' nothing and Combo1 stays empty.
            If mytable1500.RecordCount > 0 Then
                mytable1500.MoveFirst()
            End If

            frm.Combo1.Items.Clear()
            Do While mytable1500.EOF = False
                ssql = " "
                ssql = mytable1500.Fields("lettername").Value + "   "
                ssql = ssql & mytable1500.Fields("letterno").Value.ToString.Trim
                frm.Combo1.Items.Add(ssql)
                mytable1500.MoveNext()
            Loop

        ElseIf menu1500 = 1006 Then
            frm.Text1.Visible = False
            frm.Combo1.Visible = True
            frm.Combo1.Focus()
            If mytable1500.RecordCount > 0 Then
                mytable1500.MoveFirst()
            End If

            frm.Combo1.Items.Clear()
            Do While mytable1500.EOF = False
                ssql = " "
                ssql = mytable1500.Fields("lettername").Value + "   "
                ssql = ssql & mytable1500.Fields("letterno").Value.ToString.Trim
                frm.Combo1.Items.Add(ssql)
                mytable1500.MoveNext()
            Loop
        End If

        ' Combo2 is rebuilt with two fixed entries after every mode branch that does not exit
        ' early.
        frm.Combo2.Items.Clear()
        frm.Combo2.Items.Add("Party  1")
        frm.Combo2.Items.Add("Msr    2")
        ssql = Nothing

    End Sub
    ''' <summary>
    ''' Prepares the form for the letter-format table, mytable1600, according to Nmenu. For 1001 it
    ''' proposes the next letter number; for 1002 and 1003 it fills Combo1 with "name   number"
    ''' entries.
    ''' </summary>
    Public Sub LetterFormatLoad(ByRef Form1600 As Form1500)
        On Error Resume Next
        Dim strVal As String = String.Empty
        Dim Nmenu As Object
        Form1600.Show()
        Dim cno1 As Integer
        If Nmenu = 1001 Then
            Form1600.Text1.Visible = True
            Form1600.Combo1.Visible = False
            cno1 = 1
            ' The proposed number is the letterno of the last record in the recordset's current
            ' order plus one. For example, a last letter 7 gives 8, and an empty table gives 1.
            If mytable1600.RecordCount > 0 Then
                mytable1600.MoveLast()
                cno1 = mytable1600.Fields("letterno").Value
                cno1 = cno1 + 1
                Form1600.Text1.Text = cno1
            Else
                Form1600.Text1.Text = cno1
            End If
            Form1600.Text2.Focus()
        ElseIf Nmenu = 1002 Then
            Form1600.Text1.Visible = False
            Form1600.Combo1.Visible = True
            Form1600.Command1.Text = "&Modify"
            Form1600.Combo1.Focus()
            If mytable1600.RecordCount > 0 Then
                mytable1600.MoveFirst()
            Else
                Exit Sub
            End If
            Form1600.Combo1.Items.Clear()
            Do While mytable1600.EOF = False
                strVal = " "
                strVal = mytable1600.Fields("lettername").Value + "   "
                strVal = strVal & mytable1600.Fields("letterno").Value.ToString.Trim
                Form1600.Combo1.Items.Add(strVal)
                mytable1600.MoveNext()
            Loop
        ElseIf Nmenu = 1003 Then
            Form1600.Text1.Visible = False
            Form1600.Combo1.Visible = True
            Form1600.Command1.Text = "&Delete"
            Form1600.Combo1.Focus()
            If mytable1600.RecordCount > 0 Then
                mytable1600.MoveFirst()
            End If
            Form1600.Combo1.Items.Clear()
            Do While mytable1600.EOF = False
                strVal = " "
                strVal = mytable1600.Fields("lettername").Value + "   "
                strVal = strVal & mytable1600.Fields("letterno").Value.ToString.Trim
                Form1600.Combo1.Items.Add(strVal)
                mytable1600.MoveNext()
            Loop
        End If
        strVal = Nothing
        cno1 = 0
    End Sub

    ''' <summary>
    ''' Returns 1 when the required selector has text and 0 otherwise. On 0 it shows a message and
    ''' moves focus to the blank control. Mode 1001 checks Text1, and modes 1002 and 1003 check
    ''' Combo1.
    ''' </summary>
    Public Function LetterFormatCheck(ByRef Form1600 As Form1500)
        On Error Resume Next
        Dim Nmenu As Object
        If Nmenu = 1001 Then
            If Form1600.Text1.Text.Trim.Length = 0 Then
                MsgBox("Serial No. Cannot Blank")
                Form1600.Text1.Focus()
                LetterFormatCheck = 0
                Exit Function
            End If
        ElseIf Nmenu = 1002 Or Nmenu = 1003 Then
            If Form1600.Combo1.Text.Trim.Length = 0 Then
                MsgBox("Serial No. Cannot Blank")
                Form1600.Combo1.Focus()
                LetterFormatCheck = 0
                Exit Function
            End If
        End If
        LetterFormatCheck = 1
    End Function

    ''' <summary>
    ''' Adds, edits or deletes a letter-format record. Only lettername and letterbody are stored.
    ''' Unlike LetterMasterAdd, no user-log entry is written here.
    ''' </summary>
    Public Sub LetterFormatAdd(ByRef Form1600 As Form1500)
        On Error Resume Next
        Dim Nmenu As Object
        Dim sval As Integer, i As Integer
        Dim ssql As String = String.Empty
        mytable1600.Index = "Letter1"
        Dim intVal As Integer
        If Nmenu = 1001 Then
            If mytable1600.RecordCount > 0 Then
                mytable1600.MoveLast()
            End If
            mytable1600.AddNew()
            intVal = Val(Form1600.Text1.Text)
            mytable1600.Fields("letterno").Value = intVal
        ElseIf Nmenu = 1002 Then
            ssql = Form1600.Combo1.Text.Trim
            ' The number is the text after the last space. For "Reminder   12", LastIndexOf finds
            ' the final space and the substring is "12". If the text has no space, LastIndexOf
            ' returns -1, the start becomes 0 and Val parses the whole string, so "12" gives 12
            ' and "abc" gives 0.
            i = ssql.LastIndexOf(" ") + 1
            sval = Val(ssql.Substring(i))
            intVal = sval
            mytable1600.Seek("=", intVal)
            If mytable1600.NoMatch = True Then
                MsgBox("Invalid Letter No.", MsgBoxStyle.Information)
                Exit Sub
            End If
            mytable1600.Edit()
        ElseIf Nmenu = 1003 Then
            ssql = Form1600.Combo1.Text.Trim
            i = ssql.LastIndexOf(" ") + 1
            sval = Val(ssql.Substring(i))
            intVal = sval
            mytable1600.Seek("=", intVal)
            If mytable1600.NoMatch = True Then
                MsgBox("Invalid Letter No.", MsgBoxStyle.Information)
                Exit Sub
            End If
            ' Delete leaves at once, so the field copy and Update below run only for add and edit.
            mytable1600.Delete()
            Exit Sub
        End If
        mytable1600.Fields("lettername").Value = Form1600.Text2.Text
        mytable1600.Fields("letterbody").Value = Form1600.RichTextBox1.Text
        mytable1600.Update(1, False)

        sval = 0
        i = 0
        ssql = Nothing
        intVal = 0
    End Sub
    ''' <summary>
    ''' Loads the letter format whose number ends the Combo1 text, using the same last-space parsing
    ''' as LetterFormatAdd. It shows the name in Text2 and the body in RichTextBox1, with nulls
    ''' shown as empty text.
    ''' </summary>
    Public Sub LetterFormatRead(ByRef Form1600 As Form1500)
        On Error Resume Next
        Dim intVal As Integer
        Dim sval As Integer, i As Integer
        Dim ssql As String = String.Empty
        mytable1600.Index = "Letter1"
        ssql = Form1600.Combo1.Text.Trim
        i = ssql.LastIndexOf(" ") + 1
        sval = Val(ssql.Substring(i))
        intVal = sval
        mytable1600.Seek("=", intVal)
        If mytable1600.NoMatch = True Then
            MsgBox("Invalid Letter No.", MsgBoxStyle.Information)
            Exit Sub
        End If
        If IsDBNull(mytable1600.Fields("lettername").Value) = False Then
            Form1600.Text2.Text = mytable1600.Fields("lettername").Value
        Else
            Form1600.Text2.Text = ""
        End If
        If IsDBNull(mytable1600.Fields("letterbody").Value) = False Then
            Form1600.RichTextBox1.Text = mytable1600.Fields("letterbody").Value
        Else
            Form1600.RichTextBox1.Text = ""
        End If
        intVal = 0
        sval = 0
        i = 0
        ssql = Nothing
    End Sub
    ''' <summary>
    ''' Resolves a placeholder name to its value for sale record Dno. Data is trimmed and
    ''' upper-cased, so " partyname " matches PARTYNAME. Sale fields come from mytable5, party
    ''' fields from the party found through the sale's pcode, and company fields from the current
    ''' mytable1000 record. An unmatched name leaves the return value unset.
    ''' </summary>
    Public Function Text2Data(ByRef Data, ByRef Dno)
        Dim i As Double
        On Error Resume Next
        Dim S1 As String = String.Empty
        Dim S2 As String = String.Empty
        Dim S4 As String = String.Empty
        mytable5.Index = "sale1"
        mytable3.Index = "party1"
        ' The party seek runs only when the sale is found. Otherwise mytable3 stays wherever it
        ' was last positioned, and party placeholders read that record.
        mytable5.Seek("=", Dno)
        If mytable5.NoMatch = False Then
            If IsDBNull(mytable5.Fields("pcode").Value) = False Then
                S4 = mytable5.Fields("pcode").Value
            Else
                S4 = ""
            End If
            mytable3.Seek("=", S4)
        End If
        Select Case (Data.ToString.Trim.ToUpper)
            Case "DISTINVNO"
                If IsDBNull(mytable1000.Fields("prefix").Value) = False Then
                    S2 = mytable1000.Fields("prefix").Value
                Else
                    S2 = ""
                End If
                If IsDBNull(mytable1000.Fields("suffix").Value) = False Then
                    S1 = mytable1000.Fields("suffix").Value
                Else
                    S1 = ""
                End If
                ' The invoice number is wrapped with the company prefix and suffix when they are
                ' non-empty. For example, prefix "INV/", invoice 45 and suffix "/A" give
                ' "INV/45/A", and with neither set the result is "45".
                If S2 <> "" Then
                    Text2Data = S2 & mytable5.Fields("invno").Value.ToString.Trim
                Else
                    Text2Data = mytable5.Fields("invno").Value.ToString.Trim
                End If
                If S1 <> "" Then
                    Text2Data = Text2Data + S1
                Else
                    Text2Data = Text2Data
                End If

            Case "DISTINVDATE"
                If IsDBNull(mytable5.Fields("invdate").Value) = False Then
                    Text2Data = mytable5.Fields("invdate").Value
                Else
                    Text2Data = ""
                End If
            Case "PARTYNAME"
                If IsDBNull(mytable3.Fields("pname").Value) = False Then
                    Text2Data = mytable3.Fields("pname").Value
                Else
                    Text2Data = ""
                End If
            Case "DISTTRANSPORT"
                If IsDBNull(mytable5.Fields("transport").Value) = False Then
                    Text2Data = mytable5.Fields("transport").Value
                Else
                    Text2Data = ""
                End If
            Case "DISTBANK"
                If IsDBNull(mytable5.Fields("bank").Value) = False Then
                    Text2Data = mytable5.Fields("bank").Value
                Else
                    Text2Data = ""
                End If
            Case "DISTLRNO"
                If IsDBNull(mytable5.Fields("lrno").Value) = False Then
                    Text2Data = mytable5.Fields("lrno").Value
                Else
                    Text2Data = ""
                End If
            Case "DISTLRDATE"
                If IsDBNull(mytable5.Fields("lrdate").Value) = False Then
                    Text2Data = mytable5.Fields("lrdate").Value
                Else
                    Text2Data = ""
                End If

            Case "ADDRESS1"
                If IsDBNull(mytable3.Fields("address1").Value) = False Then
                    Text2Data = mytable3.Fields("address1").Value
                Else
                    Text2Data = ""
                End If

            Case "ADDRESS2"
                If IsDBNull(mytable3.Fields("address2").Value) = False Then
                    Text2Data = mytable3.Fields("address2").Value
                Else
                    Text2Data = ""
                End If
            Case "CITY"
                If IsDBNull(mytable3.Fields("city").Value) = False Then
                    Text2Data = mytable3.Fields("city").Value
                Else
                    Text2Data = ""
                End If
            Case i
            Case "DLNO"
                If IsDBNull(mytable3.Fields("dlno").Value) = False Then
                    Text2Data = mytable3.Fields("dlno").Value
                Else
                    Text2Data = ""
                End If
            Case "BSTNO"
                If IsDBNull(mytable3.Fields("bstno").Value) = False Then
                    Text2Data = mytable3.Fields("bstno").Value
                Else
                    Text2Data = ""
                End If
            Case "CSTNO"
                If IsDBNull(mytable3.Fields("cstno").Value) = False Then
                    Text2Data = mytable3.Fields("cstno").Value
                Else
                    Text2Data = ""
                End If
            Case "DISTGROSS"
                ' The gross amount is rendered with two decimals, so 1234.5 gives "1234.50". A
                ' null gross returns the number 0 rather than an empty string.
                If IsDBNull(mytable5.Fields("gross").Value) = False Then
                    Text2Data = Format(Val(mytable5.Fields("gross").Value.ToString), "########0.00")
                Else
                    Text2Data = 0
                End If
            Case "DISTDUEDATE"

                If IsDBNull(mytable5.Fields("duedate").Value) = False Then
                    Text2Data = mytable5.Fields("duedate").Value
                Else
                    Text2Data = ""
                End If
            Case "COMPANY"
                If IsDBNull(mytable1000.Fields("name").Value) = False Then
                    Text2Data = mytable1000.Fields("name").Value
                Else
                    Text2Data = ""
                End If
            Case "COADDRESS1"
                If IsDBNull(mytable1000.Fields("address1").Value) = False Then
                    Text2Data = mytable1000.Fields("address1").Value
                Else
                    Text2Data = ""
                End If
            Case "COADDRESS2"
                If IsDBNull(mytable1000.Fields("address2").Value) = False Then
                    Text2Data = mytable1000.Fields("address2").Value
                Else
                    Text2Data = ""
                End If
            Case "COCITY"
                If IsDBNull(mytable1000.Fields("city").Value) = False Then
                    Text2Data = mytable1000.Fields("city").Value
                Else
                    Text2Data = ""
                End If
            Case "COSTATE"
                If IsDBNull(mytable1000.Fields("state").Value) = False Then
                    Text2Data = mytable1000.Fields("state").Value
                Else
                    Text2Data = ""
                End If
            Case "COPINCODE"
                If IsDBNull(mytable1000.Fields("pincode").Value) = False Then
                    Text2Data = mytable1000.Fields("pincode").Value
                Else
                    Text2Data = ""
                End If
            Case "COPHONE1"
                If IsDBNull(mytable1000.Fields("phone1").Value) = False Then
                    Text2Data = mytable1000.Fields("phone1").Value
                Else
                    Text2Data = ""
                End If
            Case "CODLNO"
                If IsDBNull(mytable1000.Fields("dlno").Value) = False Then
                    Text2Data = mytable1000.Fields("dlno").Value
                Else
                    Text2Data = ""
                End If
            Case "COCSTNO"
                If IsDBNull(mytable1000.Fields("cstno").Value) = False Then
                    Text2Data = mytable1000.Fields("cstno").Value
                Else
                    Text2Data = ""
                End If
            Case "COBSTNO"
                If IsDBNull(mytable1000.Fields("bstno").Value) = False Then
                    Text2Data = mytable1000.Fields("bstno").Value
                Else
                    Text2Data = ""
                End If
            Case "CONATURE"
                If IsDBNull(mytable1000.Fields("nature").Value) = False Then
                    Text2Data = mytable1000.Fields("nature").Value
                Else
                    Text2Data = ""
                End If
            ' DATE returns today's date as a Date value, not formatted text. The caller decides
            ' how it is shown.
            Case "DATE"
                If IsDBNull(Today) = False Then
                    Text2Data = Today
                Else
                    Text2Data = ""
                End If
        End Select
        i = 0
        S1 = Nothing
        S2 = Nothing
        S4 = Nothing

    End Function

    ''' <summary>
    ''' Looks up the group name of each comma-separated account number in partyid and writes the
    ''' names, joined by commas, to t_box. For example, "3,7" queries groupaccount twice and shows
    ''' the two names as "first,second". The function sets no return value; its result is the text
    ''' box.
    ''' </summary>
    Public Function mkm_lettermastergetpartyname(ByRef partyid As String, ByRef t_box As TextBox)
        On Error Resume Next
        Dim mname As String = String.Empty
        Dim mcount As Integer
        Dim sqlstr As String = String.Empty
        mcount = 0
        Dim aparty() As String
        Dim xval As String = String.Empty

        aparty = Split(partyid, ",")
        Dim rs As New ADODB.Recordset
        For Each xval In aparty
            ' Empty pieces such as the middle of "3,,7" are skipped. Each piece goes through Val
            ' before being placed in the SQL, so only a number reaches the query.
            If xval <> "" Then
                sqlstr = "Select groupname from groupaccount where groupaccno=" & Val(xval) & ""
                rs.Open(sqlstr, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                ' The first found name starts the list and a null name becomes empty text. Later
                ' names are appended after a comma without a null check.
                If mcount = 0 Then
                    If Not IsDBNull(rs.Fields("groupname").Value) Then
                        mname = rs.Fields("groupname").Value
                    Else
                        mname = ""
                    End If
                End If
                If mcount > 0 Then
                    mname = mname & "," + rs.Fields("groupname").Value
                End If
                mcount = 1
            End If
            ' The recordset is closed on every pass so that the same object can be reopened for
            ' the next number.
            If rs IsNot Nothing Then
                rs.Close()
            End If
        Next
        t_box.Text = mname
        mname = Nothing
        mcount = 0
        sqlstr = Nothing
        aparty = Nothing
        xval = Nothing
        rs = Nothing
    End Function
    ''' <summary>
    ''' Inserts one lettersenddetail row for a letter sent to party pcode, then logs it. Text values
    ''' have each apostrophe doubled, so O'Neil is stored intact. frmdate and ToDate are inserted
    ''' without quotes, so callers must pass a SQL literal such as #MM/dd/yyyy# or Null, as
    ''' showLetterFormat does.
    ''' </summary>
    Public Sub mkm_savelettersentdetil(ByRef letterno As Short, ByRef pcode As Short, Optional ByRef lettername As String = "", Optional ByRef refno As Short = 0, Optional ByRef defaultreftext As String = "", Optional ByRef refvalue As String = "", Optional ByRef frmdate As String = "", Optional ByRef ToDate As String = "", Optional ByRef lettersentdate As String = "", Optional ByRef PartyName As String = "")
        On Error Resume Next
        G_Con.Execute("insert into lettersenddetail(letterno,lettername,pcode,lettersentdate,   defaultrefText,refno,refvalue,fromdate,todate) values(" & letterno & ",'" & Replace(lettername, "'", "''") & "',  " & pcode & ",'" & Replace(lettersentdate, "'", "''") & "',  '" & Replace(defaultreftext, "'", "''") & "'," & refno & ",'" & Replace(refvalue, "'", "''") & "'," & frmdate & "," & ToDate & ")")
        ' The log text is the letter number, followed by " - " and the reference only when one is
        ' given. For example, letter 5 with reference "R 12" logs "5 - R 12".
        WriteUserlog("Send Letter Entry", letterno & IIf(refvalue.Trim <> "", " - " & refvalue.Trim, ""), "MASTERCREATION", "", "", "", "", "", Nothing, 1, 0)
    End Sub

    ''' <summary>
    ''' Runs the send-letter workflow. It ensures the OPERATION\MAILDOC folders exist, then asks for
    ''' a letter and date and reads the output choice. It asks for a date range when the attached
    ''' report needs one, takes a reference prefix and number, and asks for account types and
    ''' parties. After confirmation it logs each party, then builds each party's letter header and
    ''' prints or previews it with the attached report grid.
    ''' </summary>
    Public Sub showLetterFormat()
        On Error Resume Next
        Dim i As Integer, j As Integer
        Dim x As Object, L As Object
        Dim ssql As Object, SL As String
        Dim SLet As Object
        Dim STRSQL As Object, Strsql1 As Object
        Dim Yesno As Object
        Dim objRep As Object, CHK1 As Object
        Dim bodybreakup As Object, RET As Object, PROMPT As Object
        Dim ProgressBox As Object, str1 As Object, str2 As Object
        Dim Fsys As New IWshRuntimeLibrary.FileSystemObject
        If Fsys.FolderExists(WArea + "\OPERATION") = False Then
            Fsys.CreateFolder(WArea + "\OPERATION")
        End If
        If Fsys.FolderExists(WArea + "\OPERATION\MAILDOC") = False Then
            Fsys.CreateFolder(WArea + "\OPERATION\MAILDOC")
        End If
        Dim flag As Boolean = False

        Dim mStrSQL As String = String.Empty, mStrsql1 As String = String.Empty
        Dim rs As New ADODB.Recordset

        STRSQL = "select distinct totypeno from lettermaster"
        rs.Open(STRSQL, G_Con, ADODB.CursorTypeEnum.adOpenStatic)
        Dim strPartyid As String = String.Empty
        strPartyid = ""
        ' The date is pre-filled once before the BackDate label, so when validation jumps back the
        ' dialog keeps what the user typed.
        SK_FrmCusparty.Text1.Text = Format(Now, "dd/MM/yyyy")

        Dim strDate As String = ""
BackDate:
        mStrSQL = "Select lettername, letterno,FORMAT(letterdate,'dd/MM/yyyy') AS dt,totypeno,reportattach from lettermaster order by lettername"
        mStrsql1 = "select pname, pcode from party order by pname"
        strDate = SK_FrmCusparty.Text1.Text
        ' The letter grid lists name, code, date, type and report. Checked rows show in grid
        ' column 1, and the later reads take the name from column 2, the code from column 3, the
        ' type ids from column 5 and the report name from column 6. TYPE and REPORT are given
        ' width 1 but are still read.
        SK_LoadCusparty(mStrSQL, 0, "LETTER NAME,CODE,DATE,TYPE,REPORT", "3000,1000,1200,1,1", "1,1,1,1,1", 2, G_Con, 1, "Letter Date (dd/MM/yyyy format)", "", "|SL|PDF FORMAT, DOC FORMAT, DOS FORMAT", 1, "Select TYPE", "3000", "1", 2, G_Con, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, "Select The Range", "")
        '**Here For Validating Letter Name.
        Dim sdate As String = String.Empty
        If SK_FrmCusparty.cbCheckReject.Checked = True Then
            ' A run continues only if at least one letter row is checked. Otherwise a message is
            ' shown and the dialog is reopened at BackDate.
            j = 0
            For i = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
                If SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(i, 1) = 1 Then
                    j = 1
                    Exit For
                End If
            Next
            If j = 0 Then
                MsgBox("Select Letter Name.", vbInformation, "Information")
                GoTo BackDate
            End If
            '** Here Validating Date As Per Format.
            If SK_FrmCusparty.Text1.Text = "" Then
                MsgBox("Enter Letter Date.", vbInformation, "Information")
                GoTo BackDate
            ElseIf SK_FrmCusparty.Text1.Text <> "" Then
                ' CDate on text that is not a date makes this statement fail and be skipped, so
                ' sdate stays empty and the user is sent back to re-enter the date.
                sdate = IIf(CDate(SK_FrmCusparty.Text1.Text).ToOADate <> 0, VB.Format(SK_FrmCusparty.Text1.Text, "dd/MM/yyyy"), "")
                If sdate = "" Then
                    MsgBox("Enter Date In dd/MM/yyyy Format.", vbInformation, "Information")
                    GoTo BackDate
                End If
            End If
        End If

        If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then
            Exit Sub
        End If
        Dim cl As Integer, rw As Integer, ps As Integer
        ' Rows 1, 2 and 3 of the second grid set cl, rw or ps. Each test overwrites all three
        ' flags, so if several rows are checked the last one wins. ps = 1 selects text printing;
        ' otherwise cl and rw are handed to Sk_GridPrintPreview.
        If SK_FrmCusparty.MSHFlexGrid2.get_TextMatrix(1, 1) = 1 Then
            cl = 1
            rw = 0
            ps = 0
        End If
        If SK_FrmCusparty.MSHFlexGrid2.get_TextMatrix(2, 1) = 1 Then
            cl = 0
            rw = 1
            ps = 0
        End If
        If SK_FrmCusparty.MSHFlexGrid2.get_TextMatrix(3, 1) = 1 Then
            cl = 0
            rw = 0
            ps = 1
        End If
        '** Reject The Form.
        If SK_FrmCusparty.cbCheckReject.Checked = False Then
            SK_FrmCusparty.Close()
            Exit Sub
        End If
        Dim vmstrDate As String = String.Empty
        Dim sLetName As String = String.Empty
        Dim sValue As String = String.Empty
        Dim LetterNo As Integer
        ' Only the first checked letter row is used; any later checked rows are ignored.
        For i = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
            If SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(i, 1) = 1 Then
                LetterNo = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(i, 3)
                sLetName = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(i, 2)
                strPartyid = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(i, 5)
                sValue = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(i, 6)
                Exit For
            End If
        Next
        SK_FrmCusparty.Close()
        If rs IsNot Nothing Then
            rs.Close()
        End If
        ' objRep is created only when DotNetVal is "4.0". The collection and outstanding report
        ' calls further down go through it.
        If DotNetVal = "4.0" Then
            objRep = New PmsEssReportNet.ReportEssNet
        End If
        Dim extraFrm As New Extra1
        Dim extraFrm2 As New Extra1
        extraFrm = extraFrm2
        Dim ffrom As String = String.Empty
        Dim fupto As String = String.Empty
        Dim sd1 As DateTime, sd2 As DateTime
        If sValue <> "" Then
            ' These report names need no date range, so the inserted fromdate and todate become
            ' SQL Null. Any other attached report triggers the date-range dialog, whose results
            ' arrive in cdt1 and cdt2.
            If sValue = "Bill Wise Sale Report All" Or sValue = "Salesman Wise Outstandings" Or sValue = "Salesman Wise Collection Detail" Or sValue = "Company Wise Collection Report" Or sValue = "Sales & Stock Statement Report Group Wise" Or sValue = "Sales & Stock Statement Report Company Wise" Or sValue = "Sales & Stock Statement Report All" Or sValue = "Collection Report For Party" Or sValue = "Collection Report All" Then
                ffrom = "Null"
                fupto = "Null"
            Else
                Get_Dialog(0, 0, 0, 0, "report.date-range", "")

                sd1 = cdt1
                sd2 = cdt2
                ' The range is written as a month-first literal inside # marks, for example day 5
                ' of month 3 gives #03/05/ followed by the year. mkm_savelettersentdetil inserts
                ' it unquoted.
                ffrom = "#" + Format(cdt1, "MM/dd/yyyy") + "#"
                fupto = "#" + Format(cdt2, "MM/dd/yyyy") + "#"
            End If
        Else
            ffrom = "Null"
            fupto = "Null"
        End If

        Dim manualref As String = String.Empty

        manualref = ""
        Dim mdr() As DataRow
        '** Getting Manual Letter Reference Number.
        mdr = GetParameter2DataTable("fieldname1 ='MANUALLETTERREF'", False, 0, False)
        If mdr.Length > 0 Then
            If Not IsDBNull(mdr(0).Item("filedvalue2").ToString) Then
                manualref = mdr(0).Item("filedvalue2").ToString()
            Else
                manualref = ""
            End If
        End If

        Dim iRef As Integer = 0
        ' The suggested reference number is one more than the highest refno already sent. An empty
        ' table gives 1 and a maximum of 41 gives 42. The number is shown in the dialog, where the
        ' user may change it.
        mStrSQL = "select iif(max(refno) is null,0,max(refno))+1 as tot from lettersenddetail"
        rs.Open(mStrSQL, G_Con, ADODB.CursorTypeEnum.adOpenStatic)
        If rs.RecordCount > 0 Then
            If Not IsDBNull(rs.Fields("tot").Value) Then
                iRef = rs.Fields("tot").Value
            Else
                iRef = ""
            End If
        End If
        If rs IsNot Nothing Then
            rs.Close()
        End If
        Dim CFORMAT As String
        Dim x1 As Integer
BACKLt:
        ' Only the account types listed on the chosen letter, and parties belonging to them, are
        ' offered. NumericIdList turns the stored list into plain numbers before it is placed in
        ' both queries.
        mStrSQL = "select groupname,groupaccno from groupaccount where groupaccno in (" & NumericIdList(strPartyid) & ") order by groupname asc"
        mStrsql1 = "select pname,pcode,accounttype ,email from party where accounttype in (" & NumericIdList(strPartyid) + ") order by pname::2=1"
        CFORMAT = String.Empty
        ' The reference caption shows the prefix when one exists, for example "Manual Ref.[ABC]".
        ' Without a prefix it shows a generic label.
        If manualref = "" Then
            CFORMAT = "Letter Manual Ref. "
        Else
            CFORMAT = "Manual Ref.[" & manualref + "]"
        End If
        SK_FrmCusparty.Text1.Text = iRef
        ' Party Wise Age Wise Outstanding gets a different party column set and a caption for
        ' Check1, whose state is captured right after the dialog closes.
        If sValue = "Party Wise Age Wise Outstanding" Then
            SK_LoadCusparty(mStrSQL, 0, "ACCOUNT TYPE,CODE", "2500,1000", "1,1", 2, G_Con, 1, CFORMAT, "Effected By Clear Date", mStrsql1, 0, "PARTY,CODE,EMAIL", "2500,1000,3000", "1,1,1", 1, G_Con, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, "Select The Range", "")
        Else
            SK_LoadCusparty(mStrSQL, 0, "ACCOUNT TYPE,CODE", "2500,1000", "1,1", 2, G_Con, 1, CFORMAT, "", mStrsql1, 0, "PARTY,CODE,ACCTYPE,EMAIL", "3500,1000,1000,3000", "1,1,1,1", 1, G_Con, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, "Select The Range", "")
        End If
        If SK_FrmCusparty.Check1.Checked = True Then
            CHK1 = 1
        Else
            CHK1 = 0
        End If
        ' The second dialog is reopened at BACKLt until an account type and a party are checked
        ' and the reference is a whole number above zero, unless the user rejects the form.
        If SK_FrmCusparty.cbCheckReject.Checked = True Then
            j = 0
            x1 = 0
            For i = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
                If SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(i, 1) = 1 Then
                    j = 1
                    Exit For
                End If
            Next
            If j = 0 Then
                MsgBox("Select Account Type.", vbInformation, "Information")
                GoTo BACKLt
            End If

            For i = 1 To SK_FrmCusparty.MSHFlexGrid2.Rows - 1
                If SK_FrmCusparty.MSHFlexGrid2.get_TextMatrix(i, 1) = 1 Then
                    x1 = 1
                    Exit For
                End If
            Next
            If x1 = 0 Then
                MsgBox("Select Party.", vbInformation, "Information")
                GoTo BACKLt
            End If

            '** Here Validating Letter Reference Number.
            If SK_FrmCusparty.Text1.Text = "" Then
                MsgBox("Enter Letter Reference Number.", vbInformation, "Information")
                GoTo BACKLt
            ElseIf SK_FrmCusparty.Text1.Text <> "" Then
                If IsNumeric(SK_FrmCusparty.Text1.Text) = True Then
                    If CInt(SK_FrmCusparty.Text1.Text) <= 0 Then
                        MsgBox("Letter Reference Should Be Numeric Value And" & vbCr & "Should Be Greater Than Zero(0).", vbInformation, "Information")
                        GoTo BACKLt
                    End If
                Else
                    MsgBox("Letter Reference Should Be Numeric Value And" & vbCr & "Should Be Greater Than Zero(0).", vbInformation, "Information")
                    GoTo BACKLt
                End If
            End If
        End If

        '*** Reject The Form.
        If SK_FrmCusparty.cbCheckReject.Checked = False Then
            SK_FrmCusparty.Close()
            Exit Sub
        End If


        Dim EffectAdWi As Boolean = SK_FrmCusparty.Check1.Checked
        Dim Partyark As String = String.Empty
        Dim si As Integer
        For i = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
            If SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(i, 1) = 1 Then
                si = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(i, 3) '** Account Type No..
                Exit For
            End If
        Next
        Dim strParty As String = String.Empty
        ' The code column of every checked party row is joined with commas. For example, rows with
        ' codes 11 and 14 give "11,14", which drives both the logging loop and the printing loop.
        For i = 1 To SK_FrmCusparty.MSHFlexGrid2.Rows - 1
            If SK_FrmCusparty.MSHFlexGrid2.get_TextMatrix(i, 1) = 1 Then
                If strParty = "" Then
                    strParty = SK_FrmCusparty.MSHFlexGrid2.get_TextMatrix(i, 3)
                Else
                    strParty = strParty & "," & SK_FrmCusparty.MSHFlexGrid2.get_TextMatrix(i, 3)
                End If
            End If
        Next
        Dim slno As String = String.Empty
        Dim refno As Integer

        If SK_FrmCusparty.Text1.Text <> "" Then
            refno = Val(SK_FrmCusparty.Text1.Text)
            slno = manualref
        Else
            refno = 0
        End If

        ' 36 is the MsgBox style Yes/No (4) plus the question icon (32). The prompt drops the
        ' first character of the dialog button caption, so "&Accept" becomes "    Accept !!!"
        ' followed by the question.
        bodybreakup = 36
        RET = SK_FrmCusparty.Command1.Text.Trim
        PROMPT = Space(4) & Mid(RET, 2, Len(RET)) & " !!! " & vbCr & "Are You Sure ?"
        common.ans = MsgBox(PROMPT, bodybreakup)
        Dim refvalue As String = String.Empty
        Dim strarray() As String
        Dim rs1 As ADODB.Recordset

        If common.ans = vbYes Then
            strarray = Split(strParty, ",")
            rs1 = New ADODB.Recordset
            ' One log row is written per party and the reference number rises by one each time.
            ' For example, starting at 15 with three parties stores 15, 16 and 17. Str puts a
            ' leading space before a positive number, so the reference text becomes the prefix, a
            ' space, then " 15".
            For Each refvalue In strarray
                If refvalue <> "" Then
                    If SK_FrmCusparty.Text1.Text <> "" Then
                        slno = manualref & " " & Str(refno)
                    Else
                        slno = manualref.Trim
                    End If
                    mkm_savelettersentdetil(Val(CStr(LetterNo)), Val(refvalue), sLetName, refno, manualref, slno, ffrom, fupto, strDate, "")
                    If refno <> 0 Then
                        refno = refno + 1
                    End If
                End If
            Next
        End If
        '** Protected Any Data
        Dim anyt_Head As String, anyt_sHead As String, anyt_LetterDate As String
        Dim anyt_rs As ADODB.Recordset
        Dim anyt_gethd1 As String, anyt_Bd1 As String, anyt_Bd2 As String
        Dim anyt_Bd3 As String, anyt_TH As String, anyt_th1 As String
        Dim anyt_gethd2 As String
        Dim anyt_CrChk As Boolean, anyt_HdChk As Boolean, anyt_CdChk As Boolean, anyt_PHQTR As Boolean
        Dim Any_HdChk As Integer, Any_ACHD As Integer

        anyt_Head = String.Empty : anyt_sHead = String.Empty
        anyt_LetterDate = String.Empty : anyt_rs = New ADODB.Recordset
        SL = String.Empty : anyt_gethd1 = String.Empty
        anyt_Bd1 = String.Empty : anyt_Bd2 = String.Empty
        anyt_Bd3 = String.Empty : anyt_TH = String.Empty
        anyt_th1 = String.Empty : anyt_gethd2 = String.Empty
        anyt_gethd1 = Format(strDate, "dd-MM-yy")
        ' The chosen letter's master row supplies the header flags, the attached report name, the
        ' stored letter date and the five text blocks used for every party below.
        anyt_gethd2 = "select * from lettermaster where letterno=" & LetterNo
        anyt_rs.Open(anyt_gethd2, G_Con, ADODB.CursorTypeEnum.adOpenStatic)
        If anyt_rs.RecordCount > 0 Then
            If IsDBNull(anyt_rs.Fields("companyheader").Value) = False Then
                anyt_CrChk = anyt_rs.Fields("companyheader").Value
            Else
                anyt_CrChk = False
            End If
            ' Any_HdChk and Any_ACHD become 1 only when the company-header or report-header flag
            ' is set; otherwise they keep 0. These integer forms are what Sk_GridPrintPreview
            ' receives.
            If anyt_CrChk = True Then
                Any_HdChk = 1
            End If
            If IsDBNull(anyt_rs.Fields("reportheader").Value) = False Then
                anyt_HdChk = anyt_rs.Fields("reportheader").Value
            Else
                anyt_HdChk = False
            End If
            If anyt_HdChk = True Then
                Any_ACHD = 1
            End If
            If IsDBNull(anyt_rs.Fields("currentdate").Value) = False Then
                anyt_CdChk = anyt_rs.Fields("currentdate").Value
            Else
                anyt_CdChk = ""
            End If

            If IsDBNull(anyt_rs.Fields("reportattach").Value) = False Then
                anyt_sHead = LTrim(RTrim(anyt_rs.Fields("reportattach").Value))
            Else
                anyt_sHead = ""
            End If
            If IsDBNull(anyt_rs.Fields("letterdate").Value) = False Then
                anyt_LetterDate = Format(CDate(anyt_rs.Fields("letterdate").Value), "dd/MM/yyyy")
            Else
                anyt_LetterDate = ""
            End If
            If IsDBNull(anyt_rs.Fields("printheadqtr").Value) = False Then
                anyt_PHQTR = anyt_rs.Fields("printheadqtr").Value
            Else
                anyt_PHQTR = False
            End If

            ' The preview arguments shift the text blocks along: subject goes to anyt_Bd1, body1
            ' to anyt_Bd2, body2 to anyt_Bd3, body3 to anyt_TH and thankingyou to anyt_th1.
            anyt_Bd1 = IIf(IsDBNull(anyt_rs.Fields("Subject").Value), "", anyt_rs.Fields("Subject").Value)
            anyt_Bd2 = IIf(IsDBNull(anyt_rs.Fields("body1").Value), "", anyt_rs.Fields("body1").Value)
            anyt_Bd3 = IIf(IsDBNull(anyt_rs.Fields("body2").Value), "", anyt_rs.Fields("body2").Value)
            anyt_TH = IIf(IsDBNull(anyt_rs.Fields("body3").Value), "", anyt_rs.Fields("body3").Value)
            anyt_th1 = IIf(IsDBNull(anyt_rs.Fields("thankingyou").Value), "", anyt_rs.Fields("thankingyou").Value)
        End If
        Dim flag2 As Boolean = False
        Dim pagesize As Integer = 72, i3 As Integer = 1, i4 As Integer = 0
        Dim i2 As Integer = 2, any_fm As Integer
        Dim GTotalCR As Boolean
        ' The # literals were only needed for the insert above, so the range is now re-formatted
        ' as plain month-first text. cdt1 and cdt2 are read even when no range was asked for, in
        ' which case they keep their earlier values.
        ffrom = Format(cdt1, "MM/dd/yyyy")
        fupto = Format(cdt2, "MM/dd/yyyy")
        Dim afrom As Object = cdt1
        Dim aupto As Object = cdt2
        Dim Hd As Boolean = False, flgHD2 As Boolean = False
        Dim objColCur As Object = True
        Dim biflg As Boolean = False

        ' biflg marks reports whose grid is read from Extra1 instead of Form11. The two collection
        ' reports fill Form11 once here, before the per-party loop.
        If sValue = "Sales & Stock Statement Report Group Wise" Then
            objColCur = False
        ElseIf sValue = "Sales & Stock Statement Report Company Wise" Then
            objColCur = False
        ElseIf sValue = "Sales & Stock Statement Report All" Then
            objColCur = False
        ElseIf sValue = "Collection Report For Party" Then
            objRep.IncomeReportParty_MaiN(Form11, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, , , 1)
            objColCur = False
        ElseIf sValue = "Collection Report All" Then
            objColCur = False
        ElseIf sValue = "Company Wise Collection Report" Then
            objRep.Sk_CollectionCompanyWise_MAIN(Form11, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, , , 1)
            objColCur = False
        ElseIf sValue = "Salesman Wise Collection Detail" Then
            biflg = True
            objColCur = False
        ElseIf sValue = "Salesman Wise Outstandings" Then
            biflg = True
            objColCur = False
        ElseIf sValue = "Bill Wise Sale Report All" Then
            biflg = True
            objColCur = False
        End If

        Strsql1 = String.Empty
        If anyt_rs.State = 1 Then
            If anyt_rs IsNot Nothing Then
                anyt_rs.Close()
            End If
        End If

        ' Hd becomes true only when the letter's attached report name exists in the report table.
        ' That choice decides between the double-report and all-report print routines and loads
        ' the report's saved column layout.
        Strsql1 = "select reportname from report where reportname='" & Replace(anyt_sHead, "'", "''") & "'"
        anyt_rs.Open(Strsql1, G_Con, ADODB.CursorTypeEnum.adOpenStatic)
        If anyt_rs.RecordCount > 0 Then
            Hd = True
        End If
        Dim Strprogress As String = String.Empty
        Dim iTotal As Integer, iCurrent As Integer
        ' Each pass handles one party code from the confirmed list. It builds the header text,
        ' updates the progress window, prepares the grid and prints or previews that party's
        ' letter.
        For y As Integer = 0 To UBound(strarray)
            L = strarray(y)
            mytable3.Index = "party1"
            mytable3.Seek("=", L)
            If IsDBNull(mytable3.Fields("pname").Value) = False Then
                SL = mytable3.Fields("pname").Value
            Else
                SL = ""
            End If

            ' The header is four or five lines. The first holds the letter name, 20 spaces and the
            ' letter date; then come "M/S " and the party name, the party's address1, its city
            ' and, when printheadqtr is set and the district is found, a "Head Qtr" line.
            SLet = "Letter Name : " & sLetName & Space(20) & "Letter Date : " & anyt_LetterDate
            SLet = SLet & vbCr & "M/S " & SL

            SLet = SLet & vbCr & mytable3.Fields("address1").Value

            SLet = SLet & vbCr & mytable3.Fields("city").Value
            mytable52.Index = "district1"
            If anyt_PHQTR = True Then
                mytable52.Seek("=", mytable3.Fields("partydistrict").Value)
                If mytable52.NoMatch = False Then
                    SLet = SLet & vbCr & "Head Qtr : " & mytable52.Fields("districtname").Value
                End If
            End If
            '*** Label Display.
            ProgressBox = "Preparing " & SL & " Letter Report On " & anyt_gethd1
            ' Progress is counted from zero. With three parties iTotal is 2 and iCurrent runs 0,
            ' 1, 2.
            iTotal = UBound(strarray)
            iCurrent = y
            Sk_ShowProgressWnd(iTotal, iCurrent, "Please Wait !!! Preparing Report.....", ProgressBox, Nothing, True, 1, 6, "&H8000000F")
            Strprogress = "Gathering Information....."
            Yesno = Sk_SetProgress(Strprogress, iTotal, iCurrent, True)
            ' A positive value from Sk_SetProgress hides the window and ends the whole run, so
            ' later parties are not printed.
            If Val(Yesno) > 0 Then
                Sk_HideProgressWnd()
                Exit Sub
            End If

            ' In print mode the letter format is written first, and its returned value x is later
            ' added to the grid print result before the second part is written.
            If ps = 1 Then
                x = RG_PrintLetterFormat(LetterNo, L, anyt_CrChk, anyt_LetterDate)
            End If
            If UCase(sValue) = "LEDGER" Then
            ElseIf UCase(sValue) = UCase("Sale Outstanding Payment Date Wise") Then
                ' This report is rebuilt for each party L with the chosen range, so Form11 holds
                ' that party's figures before the grid is printed.
                Form11Clear(Nothing)
                str1 = Format(cdt1, "MM/dd/yyyy")
                str2 = Format(cdt2, "MM/dd/yyyy")

                objRep.RG_SaleOutStandingPayDate(Form11, ADOStrcnn, UseReportDateUniv, afrom, aupto, DispStack, DispRecord, LoginOperator, 1, L, str1, str2, 3)
            End If
            If Hd = True Then
                If flgHD2 = False Then
                    If biflg = False Then
                        Sk_GetReportDefColPos(anyt_sHead, Form11.MSHFlexGrid1, G_Con)
                    Else
                        Sk_GetReportDefColPos(anyt_sHead, Extra1.MSHFlexGrid1, G_Con)
                    End If
                Else
                    If biflg = False Then
                        Sk_GetReportDefColPos(anyt_sHead, extraFrm.MSHFlexGrid1, G_Con)
                    Else
                        Sk_GetReportDefColPos(anyt_sHead, Extra1.MSHFlexGrid1, G_Con)
                    End If
                End If
                If flgHD2 = True Then
                    If ps = 1 Then
                        If biflg = False Then
                            common.s = GridPrintDoubleReport(False, anyt_HdChk, i2, GTotalCR, i4, anyt_Head, pagesize, i3, flag2, extraFrm.MSHFlexGrid1, x)
                        Else
                            common.s = GridPrintDoubleReport(False, anyt_HdChk, i2, GTotalCR, i4, anyt_Head, pagesize, i3, flag2, Extra1.MSHFlexGrid1, x)
                        End If
                    Else
                        If biflg = False Then
                            Sk_GridPrintPreview("Gridletter.RPT", extraFrm.MSHFlexGrid1, SLet, Any_HdChk, Any_ACHD, 1, 1, 1, 1, 10, Val(CStr(i2)), 1, rw, cl, LetterNo, SL, anyt_gethd1, anyt_Bd1, anyt_Bd2, anyt_Bd3, anyt_TH, anyt_th1, 0)
                        Else
                            Sk_GridPrintPreview("Gridletter.RPT", Extra1.MSHFlexGrid1, SLet, Any_HdChk, Any_ACHD, 1, 1, 1, 1, 10, Val(CStr(i2)), 1, rw, cl, LetterNo, SL, anyt_gethd1, anyt_Bd1, anyt_Bd2, anyt_Bd3, anyt_TH, anyt_th1, 0)
                        End If
                    End If
                Else
                    If ps = 1 Then
                        If biflg = False Then
                            common.s = GridPrintDoubleReport(False, anyt_HdChk, i2, GTotalCR, i4, anyt_Head, pagesize, i3, flag2, Form11.MSHFlexGrid1, x)
                        Else
                            common.s = GridPrintDoubleReport(False, anyt_HdChk, i2, GTotalCR, i4, anyt_Head, pagesize, i3, flag2, Extra1.MSHFlexGrid1, x)
                        End If
                    Else
                        If biflg = False Then
                            Sk_GridPrintPreview("Gridletter.RPT", Form11.MSHFlexGrid1, SLet, Any_HdChk, Any_ACHD, 1, 1, 1, 1, 10, Val(CStr(i2)), 1, rw, cl, LetterNo, SL, anyt_gethd1, anyt_Bd1, anyt_Bd2, anyt_Bd3, anyt_TH, anyt_th1, 0)
                        Else
                            Sk_GridPrintPreview("Gridletter.RPT", Extra1.MSHFlexGrid1, SLet, Any_HdChk, Any_ACHD, 1, 1, 1, 1, 10, Val(CStr(i2)), 1, rw, cl, LetterNo, SL, anyt_gethd1, anyt_Bd1, anyt_Bd2, anyt_Bd3, anyt_TH, anyt_th1, 0)
                        End If
                    End If
                End If
            Else
                If flgHD2 = True Then
                    If ps = 1 Then
                        If biflg = False Then
                            common.s = GridPrintAllReport(False, anyt_HdChk, i2, GTotalCR, i4, anyt_Head, pagesize, i3, flag2, extraFrm.MSHFlexGrid1, x)
                        Else
                            common.s = GridPrintAllReport(False, anyt_HdChk, i2, GTotalCR, i4, anyt_Head, pagesize, i3, flag2, Extra1.MSHFlexGrid1, x)
                        End If
                    Else
                        If biflg = False Then
                            Sk_GridPrintPreview("Gridletter.RPT", extraFrm.MSHFlexGrid1, SLet, Any_HdChk, Any_ACHD, 1, 1, 1, 0, 10, Val(CStr(i2)), 1, rw, cl, LetterNo, SL, anyt_gethd1, anyt_Bd1, anyt_Bd2, anyt_Bd3, anyt_TH, anyt_th1, 0)
                        Else
                            Sk_GridPrintPreview("Gridletter.RPT", Extra1.MSHFlexGrid1, SLet, Any_HdChk, Any_ACHD, 1, 1, 1, 0, 10, Val(CStr(i2)), 1, rw, cl, LetterNo, SL, anyt_gethd1, anyt_Bd1, anyt_Bd2, anyt_Bd3, anyt_TH, anyt_th1, 0)
                        End If
                    End If
                Else
                    If ps = 1 Then
                        If biflg = False Then
                            common.s = GridPrintAllReport(False, anyt_HdChk, i2, GTotalCR, i4, anyt_Head, pagesize, i3, flag2, Form11.MSHFlexGrid1, x)
                        Else
                            common.s = GridPrintAllReport(False, anyt_HdChk, i2, GTotalCR, i4, anyt_Head, pagesize, i3, flag2, Extra1.MSHFlexGrid1, x)
                        End If
                    Else
                        If biflg = False Then
                            Sk_GridPrintPreview("Gridletter.RPT", Form11.MSHFlexGrid1, SLet, Any_HdChk, Any_ACHD, 1, 1, 1, 1, 10, Val(CStr(i2)), 1, rw, cl, LetterNo, SL, anyt_gethd1, anyt_Bd1, anyt_Bd2, anyt_Bd3, anyt_TH, anyt_th1, 0)
                        Else
                            Sk_GridPrintPreview("Gridletter.RPT", Extra1.MSHFlexGrid1, SLet, Any_HdChk, Any_ACHD, 1, 1, 1, 1, 10, Val(CStr(i2)), 1, rw, cl, LetterNo, SL, anyt_gethd1, anyt_Bd1, anyt_Bd2, anyt_Bd3, anyt_TH, anyt_th1, 0)
                        End If
                    End If
                End If
            End If
            If ps = 1 Then
                ' The printed text lands in print.txt and is then renamed into the Letters folder
                ' as letter number, the first 20 characters of the party name, the letter date and
                ' the current time. The time format hh-ss is the 12-hour hour and the seconds, for
                ' example 4_ABC Traders_dd-MM-yy_03-27.txt.
                ssql = RG_PrintLetterFormatSecond(common.s + x, pagesize, sLetName, LetterNo)
                If PFile.Trim.Length = 0 Then
                    PFile = "\print.txt"
                End If
                ffrom = anyt_gethd1 & "_" & VB.Format(Date.Now, "hh-ss")
                PFile = "\Letters\" & CStr(LetterNo) & "_" & VB.Left(SL, 20) & "_" & ffrom & ".txt"
                Rename(WAreaAppPath & "\print.txt", WAreaAppPath & PFile)

                Sk_HideProgressWnd()
                ' The preview opens modally, so each party's letter is shown and closed before the
                ' next party is prepared.
                Preview.ShowDialog()
            End If
        Next
        ' After the loop the progress window is hidden and both report forms are closed, whether
        ' or not anything was printed.
        Sk_HideProgressWnd()
        Form11.Close()
        SK_FrmCusparty.Close()

        Fsys = Nothing
        flag = False
        mStrSQL = Nothing
        mStrsql1 = Nothing
        rs = Nothing
        strPartyid = Nothing
        j = Nothing
        sdate = Nothing
        cl = Nothing
        rw = Nothing
        ps = Nothing
        vmstrDate = Nothing
        sLetName = Nothing
        LetterNo = Nothing
        sValue = Nothing
        sd1 = Nothing
        sd2 = Nothing
        ffrom = Nothing
        fupto = Nothing
        manualref = Nothing
        iRef = Nothing
        CFORMAT = Nothing
        x1 = Nothing
        any_fm = Nothing
        EffectAdWi = False
        si = Nothing
        Partyark = Nothing
        strParty = Nothing
        slno = Nothing
        refno = Nothing
        strarray = Nothing
        refvalue = Nothing
        rs1 = Nothing
        anyt_CrChk = False
        anyt_HdChk = False
        GTotalCR = False
        i4 = Nothing
        i2 = Nothing
        pagesize = Nothing
        anyt_Head = Nothing
        i3 = Nothing
        flag2 = False
        flgHD2 = False
        anyt_CdChk = False
        anyt_sHead = Nothing
        Hd = False
        anyt_LetterDate = Nothing
        anyt_rs = Nothing
        anyt_PHQTR = False
        SL = Nothing
        anyt_gethd1 = Nothing
        anyt_Bd1 = Nothing
        anyt_Bd2 = Nothing
        anyt_Bd3 = Nothing
        anyt_TH = Nothing
        anyt_th1 = Nothing
        Any_HdChk = Nothing
        Any_ACHD = Nothing
        anyt_gethd2 = Nothing
        biflg = False
        Strsql1 = Nothing
        Strprogress = Nothing
        iTotal = Nothing
        iCurrent = Nothing
        anyt_rs = Nothing
        rs = Nothing
    End Sub
    ''' <summary>
    ''' Sets the two column widths of dgSMSTag, then appends one row per smsshortcode record of type
    ''' 1, with the short code and its description and null values shown as empty text. The grid is
    ''' not cleared first, so each call adds another set of rows.
    ''' </summary>
    Public Function mkm_Loadshortcode(ByRef frm As Form1500)
        On Error Resume Next
        Dim i As Integer, k As Integer, j As Integer
        Dim STRSQL As String = String.Empty
        Dim rs As ADODB.Recordset
        With frm
            .dgSMSTag.Columns(0).Width = 140
            .dgSMSTag.Columns(1).Width = 354
            rs = New ADODB.Recordset
            STRSQL = "Select * From smsshortcode Where type =1"
            rs.Open(STRSQL, G_Con, ADODB.CursorTypeEnum.adOpenStatic)
            k = rs.RecordCount
            If k > 0 Then
                Do While Not rs.EOF
                    .dgSMSTag.Rows.Add()
                    i = .dgSMSTag.RowCount - 1
                    If Not IsDBNull(rs.Fields("shortcode").Value) Then
                        .dgSMSTag.Item(0, i).Value = rs.Fields("shortcode").Value.ToString
                    Else
                        .dgSMSTag.Item(0, i).Value = ""
                    End If
                    If Not IsDBNull(rs.Fields("description").Value) Then
                        .dgSMSTag.Item(1, i).Value = rs.Fields("description").Value.ToString
                    Else
                        .dgSMSTag.Item(1, i).Value = ""
                    End If
                    rs.MoveNext()
                Loop
            End If
        End With
        i = Nothing
        j = Nothing
        k = Nothing
        STRSQL = Nothing
        rs = Nothing
    End Function
    ''' <summary>
    ''' Rebuilds a comma-separated id list from plain numbers. Blank pieces are dropped and each
    ''' remaining piece goes through Val, so "3, 7,,x" gives "3,7,0" and an empty input gives an
    ''' empty string. The invariant culture keeps a decimal such as 2.5 as "2.5", so no comma
    ''' appears inside a number.
    ''' </summary>
    Private Function NumericIdList(ByVal ids As String) As String
        Dim parts As New System.Collections.Generic.List(Of String)
        For Each item As String In Split(ids, ",")
            If item.Trim <> "" Then
                parts.Add(Val(item).ToString(System.Globalization.CultureInfo.InvariantCulture))
            End If
        Next
        Return String.Join(",", parts)
    End Function

    ''' <summary>
    ''' Writes the given value into RichTextBox1 on pms.MDIForm1 and returns that control's Text.
    ''' That control's previous contents are replaced on every call.
    ''' </summary>
    Public Function mkm_rtftoplanetext(ByVal text_rtf)
        On Error Resume Next
        Dim text_txt As String = String.Empty
        With pms.MDIForm1
            .RichTextBox1.Text = text_rtf
            text_txt = .RichTextBox1.Text
        End With
        mkm_rtftoplanetext = text_txt
        text_txt = Nothing
    End Function

End Module
