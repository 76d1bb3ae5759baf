' Event handlers for a journal-entry window in which each row of MSHFlexGrid1 holds a Dr or Cr
' marker in column 0, a party name in column 1 and amounts in columns 2 and 3. Combo7 picks a
' document type, and pressing Enter on it fills Combo6 with that party's document numbers that are
' not fully paid, using the first debit row of the grid. Command1 validates, confirms, saves,
' writes the user log and reloads the form. Command10 and Command11 pass the debit-side or
' credit-side party and amount to the bill-adjustment routine. The form-level variable gross is
' shared by these handlers, and pms.Mytable3's index is switched during lookups.
Option Strict Off
Option Explicit On
Imports Microsoft.Office.Interop.Access.Dao
Imports Microsoft.VisualBasic.Compatibility
Imports DateFormatDll
Imports pmsConstant
Imports pmsEnums

Imports System.Math
Imports PmsUtl.UserLogModel
Imports Newtonsoft.Json

Partial Friend Class Form888
    Inherits System.Windows.Forms.Form

	''' <summary>
	''' Gets focus back when Escape in Combo6 closes the selection panel and re-enables the frames.
	''' </summary>
	Public WithEvents Text15 As System.Windows.Forms.TextBox
	''' <summary>
	''' Sent to SK_PrevMultiStrSnoDAOAll along with the journal number and date, both on Command1
	''' click and when Command1 loses focus.
	''' </summary>
	Public WithEvents Text78 As System.Windows.Forms.TextBox
	''' <summary>
	''' Journal date; paired with the column name "mdate" for SK_PrevMultiStrSnoDAOAll and passed as
	''' the date to Sk_AdjustBillDAO.
	''' </summary>
	Public WithEvents Text2 As System.Windows.Forms.MaskedTextBox
	Public WithEvents Text10 As System.Windows.Forms.TextBox
	''' <summary>
	''' Journal number; paired with column "mno" of table "journal", passed to JK_AcceptAll and
	''' written back after a save in menu mode 8012.
	''' </summary>
	Public WithEvents Text1 As System.Windows.Forms.TextBox
	Public WithEvents Frame5 As System.Windows.Forms.GroupBox
	Public WithEvents Command11 As System.Windows.Forms.Button
	Public WithEvents Command10 As System.Windows.Forms.Button
	Public WithEvents Command1 As System.Windows.Forms.Button
	Public WithEvents Command2 As System.Windows.Forms.Button
	Public WithEvents Command3 As System.Windows.Forms.Button
	Public WithEvents Frame4 As System.Windows.Forms.Panel
	''' <summary>
	''' Hidden when Escape is pressed in Combo6 while DrpCm is False.
	''' </summary>
	Public WithEvents Frame6 As System.Windows.Forms.GroupBox
	''' <summary>
	''' Receives the debit-side adjustment from Command10; LabelAdj below receives the credit-side
	''' one from Command11.
	''' </summary>
	Public WithEvents LabelAdj1 As System.Windows.Forms.Label
	Public WithEvents LabelAdj As System.Windows.Forms.Label

    Private Sub Combo6_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo6.Enter
        On Error Resume Next
        DropCombo(Combo6)
    End Sub
	
	
	
    ''' <summary>
    ''' And binds tighter than Or, so the test reads (Ctrl and A) or F9: F9 alone also moves focus
    ''' to List2, selects item 0 and then sets the current index to 1.
    ''' </summary>
    Private Sub Combo6_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Combo6.KeyDown
        On Error Resume Next
        If eventArgs.Control And eventArgs.KeyCode = 65 Or eventArgs.KeyCode = 120 Then
            List2.Focus()
            List2.SetSelected(0, True)
            Me.List2.SelectedIndex = 1
        End If
        ' With Escape, a set DrpCm flag is only cleared; otherwise the panel closes, the four
        ' frames are enabled and focus returns to Text15.
        If eventArgs.KeyCode = 27 Then
            If DrpCm = True Then
                DrpCm = False
            Else
                Frame1.Enabled = True
                Frame3.Enabled = True
                Frame4.Enabled = True
                Frame5.Enabled = True
                Text15.Focus()
                Frame6.Visible = False
            End If
        End If
    End Sub
	
	
    Private Sub Combo6_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Combo6.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub

    Private Sub Combo2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo2.Enter
        On Error Resume Next
        DropCombo(Combo2)
    End Sub

    Private Sub Combo2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Combo2.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub

    Private Sub Combo5_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo5.Enter
        On Error Resume Next
        DropCombo(Combo5)
    End Sub

    Private Sub Combo7_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo7.Enter
        On Error Resume Next
        ' The document type stays locked once a number is typed in Combo6 or List2 has items, so
        ' the chosen bills cannot be mixed with another type.
        If Combo6.Text.Trim.Length > 0 Or List2.Items.Count > 0 Then
            Combo7.Enabled = False
        Else
            Combo7.Enabled = True
            DropCombo(Combo7)
        End If
    End Sub

    ''' <summary>
    ''' On Enter, finds the first debit row whose party exists, keeps its amount in gross, and lists
    ''' that party's open documents of the type chosen in Combo7.
    ''' </summary>
    Private Sub Combo7_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Combo7.KeyPress
        On Error Resume Next
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        Dim myRs4 As Recordset
        Dim pcodeinopening As String
        Dim sql As String
        Dim i As Integer
        Dim pcode As String
        Dim acode As String
        Dim pcodeinopeningcr As String
        Dim sqltransferin As String
        Dim sqljournal As String
        Dim sqlcredit As String
        ' Index "party2" is used so Seek matches the names in grid column 1; the index goes back
        ' to "party1" at the end of every key press, not only Enter.
        pms.Mytable3.Index = "party2"
        If KeyAscii = 13 Then
            ' Rows are scanned top to bottom and the loop stops at the first Dr row that is found;
            ' e.g. row 0 Cr, row 1 Dr with 500 in column 2 gives acode = row 1's pname and gross =
            ' 500.
            For i = 0 To MSHFlexGrid1.Rows - 1
                pms.Mytable3.Seek("=", MSHFlexGrid1.get_TextMatrix(i, 1).Trim)
                If pms.Mytable3.NoMatch = False Then
                    If MSHFlexGrid1.get_TextMatrix(i, 0).Trim = "Dr" Then
                        acode = pms.Mytable3.Fields("pname").Value
                        gross = Val(MSHFlexGrid1.get_TextMatrix(i, 2))
                        Exit For
                    End If
                End If
            Next
            ' A second Seek by the found name supplies pcode; if nothing matched, no branch runs
            ' and Combo6 keeps its earlier items.
            pms.Mytable3.Seek("=", acode)
            If Not pms.Mytable3.NoMatch Then
                pcode = pms.Mytable3.Fields("pcode").Value
                ' Each branch picks the table, its number column and its outstanding test:
                ' purchase.sno (paid < invamt), openingbalance.no1 with type Purchase or Credit
                ' (paid < cramount), posted transferin.sno, journaldetail.mno and credit.creditno
                ' (paid < gross). Any other text in Combo7 loads nothing.
                If Combo7.Text.Trim = "Purchase" Then
                    sql = "select purchase.* from purchase where ((paid < invamt) and (pcode =" & pcode.ToString.Trim & ")) order by sno"
                    myRs4 = pms.Db.OpenRecordset(sql, RecordsetTypeEnum.dbOpenDynaset)
                    ' MoveFirst runs only when rows exist; on an empty result EOF is already true,
                    ' so Combo6 is left empty after Clear.
                    If myRs4.RecordCount > 0 Then myRs4.MoveFirst()
                    Combo6.Items.Clear()
                    While Not myRs4.EOF
                        Me.Combo6.Items.Add(myRs4.Fields("sno").Value.ToString.Trim)
                        myRs4.MoveNext()
                    End While
                ElseIf Combo7.Text.Trim = "Opening" Then
                    pcodeinopening = "select openingbalance.* from openingbalance where (((paid < cramount) and (pcode =" & pcode.ToString.Trim & ") and type='Purchase')) order by no1"
                    myRs4 = pms.Db.OpenRecordset(pcodeinopening, RecordsetTypeEnum.dbOpenDynaset)
                    If myRs4.RecordCount > 0 Then myRs4.MoveFirst()
                    Combo6.Items.Clear()
                    While Not myRs4.EOF
                        Me.Combo6.Items.Add(myRs4.Fields("no1").Value.ToString.Trim)
                        myRs4.MoveNext()
                    End While
                ElseIf Combo7.Text.Trim = "OpeningCR" Then
                    pcodeinopeningcr = "select openingbalance.* from openingbalance where (((paid < cramount) and (pcode =" & pcode.ToString.Trim & ") and type='Credit')) order by no1"
                    myRs4 = pms.Db.OpenRecordset(pcodeinopeningcr, RecordsetTypeEnum.dbOpenDynaset)
                    If myRs4.RecordCount > 0 Then myRs4.MoveFirst()
                    Combo6.Items.Clear()
                    While Not myRs4.EOF
                        Me.Combo6.Items.Add(myRs4.Fields("no1").Value.ToString.Trim)
                        myRs4.MoveNext()
                    End While
                ElseIf Combo7.Text.Trim = "TransferIn" Then
                    sqltransferin = "select transferin.* from transferin where ((paid < invamt) and (pcode =" & pcode.ToString.Trim & ")) and postinginaccount = true order by sno"
                    myRs4 = pms.Db.OpenRecordset(sqltransferin, RecordsetTypeEnum.dbOpenDynaset)
                    If myRs4.RecordCount > 0 Then myRs4.MoveFirst()
                    Combo6.Items.Clear()
                    While Not myRs4.EOF
                        Me.Combo6.Items.Add(myRs4.Fields("sno").Value.ToString.Trim)
                        myRs4.MoveNext()
                    End While
                ElseIf Combo7.Text.Trim = "Journal" Then
                    ' Sorting by val(mno) gives numeric order, e.g. 2 before 10, unlike the text
                    ' order of a plain sort.
                    sqljournal = "select journaldetail.* from journaldetail where paid < cramount and pcode =" & pcode.Trim & " order by val(mno)"
                    myRs4 = pms.Db.OpenRecordset(sqljournal, RecordsetTypeEnum.dbOpenDynaset)
                    If myRs4.RecordCount > 0 Then myRs4.MoveFirst()
                    Combo6.Items.Clear()
                    While Not myRs4.EOF
                        Me.Combo6.Items.Add(myRs4.Fields("mno").Value.ToString.Trim)
                        myRs4.MoveNext()
                    End While
                ElseIf Combo7.Text.Trim = "CreditNote" Then
                    sqlcredit = "select credit.* from credit where ((paid < gross) and (pcode =" & pcode.Trim & ")) order by val(creditno)"
                    myRs4 = pms.Db.OpenRecordset(sqlcredit, RecordsetTypeEnum.dbOpenDynaset)
                    If myRs4.RecordCount > 0 Then myRs4.MoveFirst()
                    Combo6.Items.Clear()
                    While Not myRs4.EOF
                        Me.Combo6.Items.Add(myRs4.Fields("creditno").Value.ToString.Trim)
                        myRs4.MoveNext()
                    End While
                End If
            End If
        End If
        ' Focus moves to Combo6 after any key, not just Enter.
        Combo6.Focus()
        pms.Mytable3.Index = "party1"
        ' KeyAscii is not set to 0 in this handler before this test, so the typed character
        ' reaches Combo7 unchanged.
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
        KeyAscii = 0
        pcode = Nothing
        acode = Nothing
        i = 0
        sql = Nothing
        pcodeinopening = Nothing
        pcodeinopeningcr = Nothing
        sqltransferin = Nothing
        sqljournal = Nothing
        sqlcredit = Nothing
	End Sub

    ''' <summary>
    ''' Saves the journal after validation and a Yes/No confirmation, then logs the action and
    ''' reloads the form.
    ''' </summary>
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        On Error Resume Next
        Dim CpyTextValue As String
        Dim myMsgboxResult As MsgBoxResult
        Dim msg As String
        Dim Temp As String
        Dim Style As MsgBoxStyle
        Dim X As Integer
        Dim uservalidationlog As New List(Of PmsUtl.UserLogModel)

        ' The same SK_PrevMultiStrSnoDAOAll call with journal, mno and mdate also runs when
        ' Command1 loses focus.
        pmsessgballJournal.SK_PrevMultiStrSnoDAOAll(Me, 0, Me.Text1, "", "mno", "", "journal", pms.Db, Me.Text2.Text, "mdate", 0, 0, 0, Text78.Text, 0, "", CStr(Me.Handle.ToInt32()), False)
        '*************************************
        If Command1.Enabled = True Then
            ' JournalCheck returning 2 stops the save before any prompt.
            X = JournalCheck(Me)
            If X = 2 Then Exit Sub

            Style = MsgBoxStyle.Question + MsgBoxStyle.YesNo
            Temp = Command1.Text.Trim
            ' Mid from position 2 drops the first caption character, e.g. "&Save" gives "Save", so
            ' the prompt reads "    Save !!!" followed by "Are You Sure ?".
            msg = Space(4) & Mid(Temp, 2, Temp.Length) & " !!! " & vbCr & "Are You Sure ?"
            myMsgboxResult = MsgBox(msg, Style)
            If myMsgboxResult = MsgBoxResult.Yes Then
                ' The number is copied before saving because JournalLoad runs afterwards; the copy
                ' feeds the user log and the restore in mode 8012.
                CpyTextValue = Me.Text1.Text

                ' In accept mode JK_AcceptAll runs on this journal number with table "journal" and
                ' the window handle as text, before JournalReceiptAdd.
                If Command1.Text = "&Accept" Then
                    CpyTextValue = Me.Text1.Text
                    pmsessgballJournal.JK_AcceptAll(Me.Text1.Text, "journal", CStr(Me.Handle.ToInt32()))

                Else
                    CpyTextValue = Me.Text1.Text
                End If

                ' JournalReceiptAdd fills uservalidationlog, so the log call must follow it; the
                ' action code is 1 when the caption without "&" is Accept and 2 otherwise.
                JournalReceiptAdd(Me, uservalidationlog)
                    PmsUtl.WriteUserlog_Thread(
                                  Me.Text,
                                  CpyTextValue,
                                  "",
                                  "",
                                  "",
                                  "",
                                  "",
                                  "",
                                  uservalidationlog,
                                  IIf(Command1.Text.Replace("&", "") = "Accept", 1, 2),
                                 5201
                              )
                ' After the reload, Command1 and Command3 are disabled so the same entry cannot be
                ' saved twice from this state.
                JournalLoad(0, Me, "", Nothing)

                Command1.Enabled = False
                Command3.Enabled = False
                ' In menu mode 8012 the saved number is put back and Text1_Change is called so the
                ' entry shows again.
                If pms.Menu888 = 8012 Then
                    Text1.Text = CpyTextValue
                    Text1_Change()
                    Text1.Focus()
                End If
            Else

            End If
            CpyTextValue = Nothing
            myMsgboxResult = Nothing
            msg = Nothing
            Temp = Nothing
            Style = Nothing
            X = 0
        End If

    End Sub

    ''' <summary>
    ''' Command buttons turn red on focus and lime when they lose it.
    ''' </summary>
    Private Sub Command1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Enter
        On Error Resume Next
        Command1.BackColor = System.Drawing.Color.Red
    End Sub

    Private Sub Command1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command1.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            Text1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Escape returns focus to Text1 in menu modes 8012 and 8013 or when prodid in Mytable1000 is
    ''' 1, otherwise to Text10.
    ''' </summary>
    Private Sub Command1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Command1.KeyPress
        On Error Resume Next
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        If KeyAscii = 27 Then
            If (pms.Menu888 = 8012) Or (pms.Menu888 = 8013) Then
                Text1.Focus()
            Else
                If pms.Mytable1000.Fields("prodid").Value = 1 Then
                    Text1.Focus()
                Else
                    Text10.Focus()
                End If
            End If
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
        KeyAscii = 0
    End Sub

    Private Sub Command1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Leave
        On Error Resume Next
        Command1.BackColor = System.Drawing.Color.Lime
        pmsessgballJournal.SK_PrevMultiStrSnoDAOAll(Me, 0, Me.Text1, "", "mno", "", "journal", pms.Db, Me.Text2.Text, "mdate", 0, 0, 0, Text78.Text, 0, "", CStr(Me.Handle.ToInt32()), False)
    End Sub


    ''' <summary>
    ''' Dividing by &amp;H100000 turns the MouseButtons flag into 1, 2, 4 style values (Left
    ''' &amp;H100000 gives 1, Right &amp;H200000 gives 2); it is multiplied back and the point is
    ''' converted to twips and back to pixels before it goes to Form888_MouseDown with 0 clicks.
    ''' </summary>
    Private Sub Command1_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Command1.MouseDown
        On Error Resume Next
        Dim Button As Integer = eventArgs.Button \ &H100000
        Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
        Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)
        Form888_MouseDown(Me, New System.Windows.Forms.MouseEventArgs(Button * &H100000, 0, VB6.TwipsToPixelsX(X), VB6.TwipsToPixelsY(Y), 0))
        Button = 0
        X = 0
        Y = 0
    End Sub

    Private Sub Command1_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Command1.MouseMove
        On Error Resume Next
        Dim Button As Integer = eventArgs.Button \ &H100000
        Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
        Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)
    End Sub

    ''' <summary>
    ''' Finds the first Dr grid row whose party exists and adjusts bills for that party code and the
    ''' amount in column 2.
    ''' </summary>
    Private Sub Command10_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command10.Click
        On Error Resume Next
        Dim myrs1 As New ADODB.Recordset
        Dim myRs2 As Integer
        Dim sql As String
        Dim Pname As String
        Dim i As Integer
        Dim pcode As Integer


        For i = 0 To MSHFlexGrid1.Rows - 1

            ' Single quotes are doubled so a name containing an apostrophe stays inside the SQL
            ' string.
            sql = "select * from party where pname='" + MSHFlexGrid1.get_TextMatrix(i, 1).Trim.Replace("'", "''") + "' "
            ' ADO cursor type 3 (static) and lock type 2 (pessimistic); the static cursor is what
            ' gives RecordCount a usable value.
            myrs1.Open(sql, pms.G_Con, 3, 2)
            myRs2 = myrs1.RecordCount

            ' A party found on a Cr row is skipped and the loop goes on; if no Dr row matches,
            ' pcode stays 0.
            If myRs2 > 0 Then
                If MSHFlexGrid1.get_TextMatrix(i, 0).Trim = "Dr" Then
                    If (IsDBNull(myrs1.Fields("pname").Value)) Then
                        Pname = ""
                    Else
                        Pname = myrs1.Fields("pname").Value
                    End If
                    pcode = myrs1.Fields("pcode").Value
                    gross = Val(MSHFlexGrid1.get_TextMatrix(i, 2))
                    Exit For
                End If
            End If
            myrs1.Close()
        Next i

        ' ADJ_JRNDR selects the debit side, and the result goes to LabelAdj1.
        SK_ModAdjustBillDAO.Sk_AdjustBillDAO(Text1.Text, pcode, Text2.Text, gross, LabelAdj1, SK_ModAdjustBill.ADJ_TYPE.ADJ_JRNDR, pms.Db, False, 0, 0)
        i = 0
        myrs1 = Nothing
        myRs2 = 0
        sql = Nothing
        Pname = Nothing
        pcode = 0
    End Sub

    Private Sub Command10_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command10.Enter
        On Error Resume Next
        Command10.BackColor = System.Drawing.Color.Red
    End Sub

    Private Sub Command10_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command10.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            Text1.Focus()
        End If
    End Sub

    Private Sub Command10_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command10.Leave
        On Error Resume Next
        Command10.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Command10_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Command10.MouseDown
        On Error Resume Next
        Dim Button As Integer = eventArgs.Button \ &H100000
        Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
        Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)
        Form888_MouseDown(Me, New System.Windows.Forms.MouseEventArgs(Button * &H100000, 0, VB6.TwipsToPixelsX(X), VB6.TwipsToPixelsY(Y), 0))
        Button = 0
        X = 0
        Y = 0
    End Sub

    Private Sub Command10_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Command10.MouseMove
        On Error Resume Next
        Dim Button As Integer = eventArgs.Button \ &H100000
        Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
        Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)
    End Sub

    ''' <summary>
    ''' Credit-side twin of Command10: only Cr rows are queried, and the adjustment is written to
    ''' LabelAdj with ADJ_JRNCR.
    ''' </summary>
    Private Sub Command11_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command11.Click
        On Error Resume Next
        Dim myrs1 As New ADODB.Recordset
        Dim sql As String
        Dim myRs2 As Integer
        Dim i As Integer
        Dim Pname As String
        Dim pcode As Integer


        For i = 0 To MSHFlexGrid1.Rows - 1
            If (MSHFlexGrid1.get_TextMatrix(i, 0) = "Cr") Then
                sql = "select * from party where pname='" + MSHFlexGrid1.get_TextMatrix(i, 1).Trim.Replace("'", "''") + "' "
                myrs1.Open(sql, pms.G_Con, 3, 2)
                myRs2 = myrs1.RecordCount

                If myRs2 > 0 Then
                    If (IsDBNull(myrs1.Fields("pname").Value)) Then
                        Pname = ""
                    Else
                        Pname = myrs1.Fields("pname").Value
                    End If
                    pcode = myrs1.Fields("pcode").Value
                    ' Column 3 is taken first and column 2 only when that yields 0; e.g. empty
                    ' column 3 and "750" in column 2 give gross 750.
                    gross = Val(MSHFlexGrid1.get_TextMatrix(i, 3))
                    If gross = 0 Then
                        gross = Val(MSHFlexGrid1.get_TextMatrix(i, 2))
                    End If
                    Exit For
                End If
                myrs1.Close()
            End If
        Next i

        SK_ModAdjustBillDAO.Sk_AdjustBillDAO(Text1.Text, pcode, Text2.Text, gross, LabelAdj, SK_ModAdjustBill.ADJ_TYPE.ADJ_JRNCR, pms.Db, False, 0, 0)
    End Sub

    Private Sub Command11_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command11.Enter
        On Error Resume Next
        Command11.BackColor = System.Drawing.Color.Red
    End Sub

    Private Sub Command11_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command11.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            Text1.Focus()
        End If
    End Sub

    Private Sub Command11_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command11.Leave
        On Error Resume Next
        Command11.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Command11_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Command11.MouseDown
        On Error Resume Next
        Dim Button As Integer = eventArgs.Button \ &H100000
        Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
        Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)
        Form888_MouseDown(Me, New System.Windows.Forms.MouseEventArgs(Button * &H100000, 0, VB6.TwipsToPixelsX(X), VB6.TwipsToPixelsY(Y), 0))
        Button = 0
        X = 0
        Y = 0
    End Sub

    Private Sub Command11_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Command11.MouseMove
        On Error Resume Next
        Dim Button As Integer = eventArgs.Button \ &H100000
        Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
        Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)
        Button = 0
        X = 0
        Y = 0
    End Sub

    ''' <summary>
    ''' Closes the window after OK; on Cancel, focus goes to Text1 only when it is empty.
    ''' </summary>
    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        On Error Resume Next
        Dim myMsgboxResult As MsgBoxResult
        Dim MsgString As String
        Dim Temp As String
        Dim Style As MsgBoxStyle
        Style = MsgBoxStyle.Question + MsgBoxStyle.OkCancel
        Temp = Command2.Text.Trim
        MsgString = Space(4) & Mid(Temp, 2, Temp.Length) & " !!! " & vbCr & "Close This Window."
        myMsgboxResult = MsgBox(MsgString, Style)
        If myMsgboxResult = MsgBoxResult.Ok Then
            Me.Close()
        Else
            If Text1.Text = "" Then
                Text1.Focus()
            End If
        End If
        myMsgboxResult = Nothing
        MsgString = Nothing
        Temp = Nothing
        Style = Nothing
    End Sub

    Private Sub Command2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Enter
        On Error Resume Next
        Command2.BackColor = System.Drawing.Color.Red
    End Sub

    Private Sub Command2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command2.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub

End Class
