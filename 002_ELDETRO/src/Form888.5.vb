' Event handlers for a journal-entry form: the number box Text1 loads, reserves and validates a
' journal number, the grid MSHFlexGrid1 hands a row back to the edit boxes for re-entry, and the
' lists List19 and List2 open adjustment handling in P_ModJournal. Record loading, clearing and
' balance work all live in P_ModJournal, which receives the whole form. The number-reservation
' helpers in Sk_ModGlobalForDAO and pmsessgballJournal are always given the form's window handle
' as a string, so calls from different handlers on one form share one key. The grid handlers
' switch the shared pms.Mytable3 index to a party-name index and reset it on exit, and pms.Menu888
' decides where Escape sends focus.
Option Strict Off
Option Explicit On
Partial Friend Class Form888
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Text58, Text3, Text4 and Text5 receive columns 0 to 3 of a grid row taken back for editing,
    ''' and Text7 is decremented by one for each row removed.
    ''' </summary>
    Public WithEvents Text58 As System.Windows.Forms.TextBox
    Public WithEvents Text7 As System.Windows.Forms.TextBox
    Public WithEvents Text5 As System.Windows.Forms.TextBox
    Public WithEvents Text4 As System.Windows.Forms.TextBox
    Public WithEvents Text3 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Button1 is one of two controls that Text1_Validating lets take focus without checking the
    ''' number.
    ''' </summary>
    Public WithEvents Button1 As System.Windows.Forms.Button

    Private Sub Form888_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        ' MouseButtons values are bit flags, so integer division by &H100000 maps Right (&H200000)
        ' to 2 and Left (&H100000) to 1; only a right click opens the favourites menu.
        Dim Button As Integer = eventArgs.Button \ &H100000
        On Error Resume Next
        If Button = 2 Then
            Sk_Mod_Req_Globalfunction.asShowFavouritMenu(Me, "Journal", "mnuaccjouent_Click", "MDI")
        End If
    End Sub

    Private Sub Form888_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        On Error Resume Next
        ' Closing runs the same number check as a text change, keyed by this form's handle string,
        ' before PmsUtl.UpLoadStack.
        Sk_ModGlobalForDAO.SK_CheckMultiStrSnoDAO(Text1, Text78, "mno", "", "Journal", pms.Db, Me.Handle.ToInt32.ToString)
        PmsUtl.UpLoadStack()
    End Sub

    Private Sub List19_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles List19.DoubleClick
        On Error Resume Next
        ' A double-click and Enter both run JournalSaleAdj, so mouse and keyboard act the same.
        P_ModJournal.JournalSaleAdj(Me)
    End Sub

    Private Sub List19_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles List19.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        On Error Resume Next
        If KeyAscii = 13 Then
            P_ModJournal.JournalSaleAdj(Me)
        End If

        ' Writing the code back through Chr lets a KeyAscii of zero suppress the key via Handled.
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub List2_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles List2.DoubleClick
        On Error Resume Next
        ' List2 is the payment-side twin of List19 and calls JournalSaleAdjPayment instead.
        P_ModJournal.JournalSaleAdjPayment(Me)
    End Sub

    Private Sub List2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles List2.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        On Error Resume Next
        If KeyAscii = 13 Then
            P_ModJournal.JournalSaleAdjPayment(Me)
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
        KeyAscii = 0
    End Sub
    ''' <summary>
    ''' Moves the clicked grid row into the edit boxes and deletes it from the grid, unless that
    ''' party already has adjustment entries, which must be removed first.
    ''' </summary>
    Private Sub MSHFlexGrid1_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.DblClick
        Dim i As Integer
        Dim Ans As MsgBoxResult
        Dim Party As String
        Dim Row As Integer
        On Error Resume Next
        Party = String.Empty
        ' Party names are looked up by the "Party2" index, and the handler ends by resetting
        ' "Party1", so other code sees the usual index again.
        pms.Mytable3.Index = "Party2"

        If MSHFlexGrid1.Rows > 0 Then
            Row = MSHFlexGrid1.Row
            Party = MSHFlexGrid1.TextMatrix(Row, 1)
            pms.Mytable3.Seek("=", Party)
            ' NoMatch False means the party was found; if it is not found, the account-type checks
            ' are skipped and the row is still taken.
            If pms.Mytable3.NoMatch = False Then
                ' Account type 1 is blocked while List2 has entries, type 2 while List19 has
                ' entries; the matching frame is shown and focus goes to its combo.
                If pms.Mytable3.Fields("accounttype").Value = 1 Then
                    If List2.Items.Count > 0 Then
                        Frame2.Visible = True
                        Ans = MsgBox("Please Delete Adjustment " & Chr(13) & "Before Party Modification")
                        Combo5.Focus()
                        ' The jump skips the row move but still reaches the index reset at Line.
                        GoTo Line
                    End If
                ElseIf pms.Mytable3.Fields("accounttype").Value = 2 Then
                    If List19.Items.Count > 0 Then
                        Frame6.Visible = True
                        Ans = MsgBox("Please Delete Adjustment " & Chr(13) & "Before Company Modification")
                        Combo7.Focus()
                        GoTo Line
                    End If
                End If
            End If
            Text58.Text = MSHFlexGrid1.TextMatrix(Row, 0)
            Text3.Text = MSHFlexGrid1.TextMatrix(Row, 1)
            Text4.Text = MSHFlexGrid1.TextMatrix(Row, 2)
            Text5.Text = MSHFlexGrid1.TextMatrix(Row, 3)

            MSHFlexGrid1.TextMatrix(Row, 0) = ""
            MSHFlexGrid1.TextMatrix(Row, 1) = ""
            MSHFlexGrid1.TextMatrix(Row, 2) = ""
            MSHFlexGrid1.TextMatrix(Row, 3) = ""
            ' Text7 is treated as a row count and lowered by one for the removed row.
            Text7.Text = Val(Text7.Text) - 1
            ' Rows below the removed one shift up by one. With 5 rows and Row 2, rows 3 and 4 copy
            ' into 2 and 3, then Rows drops to 4; when Row is the last row the loop does not run
            ' and the cleared row is simply dropped.
            For i = Row To MSHFlexGrid1.Rows - 2
                MSHFlexGrid1.TextMatrix(i, 0) = MSHFlexGrid1.TextMatrix(i + 1, 0)
                MSHFlexGrid1.TextMatrix(i, 1) = MSHFlexGrid1.TextMatrix(i + 1, 1)
                MSHFlexGrid1.TextMatrix(i, 2) = MSHFlexGrid1.TextMatrix(i + 1, 2)
                MSHFlexGrid1.TextMatrix(i, 3) = MSHFlexGrid1.TextMatrix(i + 1, 3)
            Next i
            MSHFlexGrid1.Rows = MSHFlexGrid1.Rows - 1
            ' Balances are recomputed only after the grid has lost the row.
            P_ModJournal.SetBalanceJ(Me)
        End If
Line:
        pms.Mytable3.Index = "Party1"
        i = Nothing
        Ans = Nothing
        Party = Nothing
        Row = Nothing
    End Sub

    Private Sub MSHFlexGrid1_KeyDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyDownEvent) Handles MSHFlexGrid1.KeyDownEvent
        Dim KeyCode As Integer = eventArgs.keyCode
        Dim Shift As Integer = eventArgs.shift
        On Error Resume Next
        ' And binds tighter than Or, so this tests Ctrl+A (Shift mask 2) or F9 with no modifier;
        ' either sends focus to Text58.
        If KeyCode = System.Windows.Forms.Keys.A And Shift = 2 Or KeyCode = System.Windows.Forms.Keys.F9 And Shift = 0 Then
            Text58.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Enter does the same row take-back as a double-click, but the blocked case opens the other
    ''' frame and combo; Escape, when pms.Menu888 is 8012, moves on to whichever adjustment list
    ''' holds entries.
    ''' </summary>
    Private Sub MSHFlexGrid1_KeyPressEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent) Handles MSHFlexGrid1.KeyPressEvent
        Dim KeyAscii As Integer = eventArgs.keyAscii
        Dim I As Integer
        Dim Party As String
        Dim Row As Integer
        On Error Resume Next
        Party = String.Empty
        pms.Mytable3.Index = "party2"
        If KeyAscii = 13 Then
            If MSHFlexGrid1.Rows > 0 Then
                Row = MSHFlexGrid1.Row
                Party = MSHFlexGrid1.TextMatrix(Row, 1)
                pms.Mytable3.Seek("=", Party)
                If pms.Mytable3.NoMatch = False Then

                    If pms.Mytable3.Fields("accounttype").Value = 1 Then
                        If List2.Items.Count > 0 Then
                            Frame6.Visible = True
                            MsgBox("Please Delete Adjustment " & Chr(13) & "Before Party Modification")
                            Combo7.Focus()
                            GoTo Line
                        End If

                    ElseIf pms.Mytable3.Fields("accounttype").Value = 2 Then
                        If List19.Items.Count > 0 Then
                            Frame2.Visible = True
                            MsgBox("Please Delete Adjustment " & Chr(13) & "Before Company Modification")
                            Combo5.Focus()
                            GoTo Line
                        End If
                    End If
                End If
                Text58.Text = MSHFlexGrid1.TextMatrix(Row, 0)
                Text3.Text = MSHFlexGrid1.TextMatrix(Row, 1)
                Text4.Text = MSHFlexGrid1.TextMatrix(Row, 2)
                Text5.Text = MSHFlexGrid1.TextMatrix(Row, 3)

                MSHFlexGrid1.TextMatrix(Row, 0) = ""
                MSHFlexGrid1.TextMatrix(Row, 1) = ""
                MSHFlexGrid1.TextMatrix(Row, 2) = ""
                MSHFlexGrid1.TextMatrix(Row, 3) = ""
                Text7.Text = Val(Text7.Text) - 1
                For I = Row To MSHFlexGrid1.Rows - 2
                    MSHFlexGrid1.TextMatrix(I, 0) = MSHFlexGrid1.TextMatrix(I + 1, 0)
                    MSHFlexGrid1.TextMatrix(I, 1) = MSHFlexGrid1.TextMatrix(I + 1, 1)
                    MSHFlexGrid1.TextMatrix(I, 2) = MSHFlexGrid1.TextMatrix(I + 1, 2)
                    MSHFlexGrid1.TextMatrix(I, 3) = MSHFlexGrid1.TextMatrix(I + 1, 3)
                Next I
                MSHFlexGrid1.Rows = MSHFlexGrid1.Rows - 1
                P_ModJournal.SetBalanceJ(Me)
            End If
            ' Focus goes to Text3 after Enter whether or not a row was moved; the blocked path
            ' jumps past this line.
            Text3.Focus()
        ElseIf KeyAscii = 27 And (pms.Menu888 = 8012) Then
            If List19.Items.Count > 0 Then
                Frame2.Visible = True
                Combo2.Focus()
            ElseIf List2.Items.Count > 0 Then
                Frame6.Visible = True
                Combo6.Focus()
            Else
                Command1.Enabled = True
                Command3.Enabled = True
                Text15.Focus()
            End If
        End If
        ' Runs for every key except the blocked Enter path, passing key code 0 rather than the
        ' pressed key.
        pmsessgballJournal.SK_PrevMultiStrSnoDAOAll(Me, 0, Text1, "", "mno", "", "journal", pms.Db, Text2.Text, "mdate", 0, 0, 0, Text78.Text, 0, "", CStr(Me.Handle.ToInt32), False)
Line:
        pms.Mytable3.Index = "party1"
        I = Nothing
        Party = Nothing
        Row = Nothing
    End Sub

    ''' <summary>
    ''' Not wired to an event; Text1_TextChanged calls it. The form is cleared before the record is
    ''' read so fields from the previous journal do not remain.
    ''' </summary>
    Private Sub Text1_Change()
        On Error Resume Next
        Sk_ModGlobalForDAO.SK_CheckMultiStrSnoDAO(Text1, Text78, "mno", "", "Journal", pms.Db, Me.Handle.ToInt32.ToString)
        Sk_ModGlobalForDAO.SK_SavemultiStrSnoDAO(Text1, "mno", "Journal", pms.Db, Me.Handle.ToInt32.ToString)
        P_ModJournal.JournalClear(Me)
        P_ModJournal.JournalRecordRead(Me)
    End Sub

    Public Sub Text1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.TextChanged
        Dim P_Sr As String
        ' Both paths carry on the same way whatever Command1's caption is.
        If Command1.Text <> "&Modify" Then

        End If
        ' A positive number in Text78 is handed to JK_RejectAll before the new number is handled.
        If Val(Text78.Text) > 0 Then
            pmsessgballJournal.JK_RejectAll(Text78.Text, "journal", Me.Handle.ToInt32.ToString, 1, Text1)
        End If

        P_Sr = String.Empty
        P_Sr = Text1.Text.ToLower().Trim()
        ' Both sides are lowercased, so "  Please Wait... " trims and lowers to "please wait..."
        ' and matches; that placeholder only clears the form and stops.
        If P_Sr = "Please Wait...".ToLower() OrElse Text = "" Then
            Sk_ModGlobalForDAO.SK_CheckMultiStrSnoDAO(Text1, Text78, "mno", "", "journal", pms.Db, Me.Handle.ToInt32.ToString)
            P_ModJournal.JournalClear(Me)
            Exit Sub
        End If

        Sk_ModGlobalForDAO.Sk_SetModifyRights(Me, 0, False, Date.MinValue, "", "", False)
        ' Modify rights are reset before the record for the new number is loaded.
        Text1_Change()
        ' A Tag of 2 sends focus on to Text2 once; clearing the tag stops it repeating on later
        ' changes.
        If Val(Text1.Tag) = 2 Then
            Text2.Focus()
            Text1.Tag = ""
        End If
        P_Sr = Nothing
    End Sub

    Private Sub Text1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Enter
        On Error Resume Next
        DateFormatDll.Module1.TextSelect(Text1)
        ' Lime marks the focused box; Text1_Leave sets it back to white.
        Text1.BackColor = System.Drawing.Color.Lime
        If Text1.Text.Trim.Length < 0 Then Exit Sub
        Text1.SelectionStart = 0
        Text1.SelectionLength = Len(Text1.Text)
    End Sub

    Private Sub Text1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        On Error Resume Next
        ' P_Cl starts as this machine's name, is passed to the reservation check and is shown in
        ' the refusal message.
        P_Cl = My.Computer.Name
        If KeyCode = System.Windows.Forms.Keys.Escape Then
            ' A False result means the number cannot be used here, so the user stays in Text1.
            If Sk_ModGlobalForDAO.Sk_MultiStrNoCreatableDAO(Text1, "mno", "", "Journal", pms.Db, P_Cl, "", CStr(Me.Handle.ToInt32)) = False Then
                MsgBox("Please Try Other Reg No !!!" & vbCr & "Reg No Reserved By " & P_Cl & " ???", MsgBoxStyle.Information)
                Text1.Focus()
            Else
                ' When the save call returns False the form is cleared and reloaded before moving
                ' to Text60; otherwise focus moves straight there.
                If Sk_ModGlobalForDAO.SK_SavemultiStrSnoDAO(Text1, "mno", "Journal", pms.Db, CStr(Me.Handle.ToInt32)) = False Then
                    P_ModJournal.JournalClear(Me)
                    P_ModJournal.JournalRecordRead(Me)
                    Text60.Focus()
                Else
                    Text60.Focus()
                End If
            End If
        End If
        KeyCode = 0
    End Sub

    Private Sub Text1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text1.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        On Error Resume Next
        ' KeyValidate works on an Int16, so the code is copied in and read back, and the key used
        ' below is whatever KeyValidate leaves in KeyAscii1.
        Dim KeyAscii1 As Int16
        KeyAscii1 = KeyAscii
        Sk_Mod_Req_Globalfunction.KeyValidate(KeyAscii1)
        KeyAscii = KeyAscii1
        If KeyAscii = 13 Then
            If KeyAscii = 13 Then
                ' Enter is turned into Tab so focus moves to the next control.
                SendKeys.Send("{tab}")
            End If
        ElseIf KeyAscii = 27 Then
            ' When DrpCm is set, Escape only clears the flag, so one Escape is consumed without
            ' moving focus.
            If DrpCm = True Then
                DrpCm = False
            Else
                ' For pms.Menu888 8011 Escape goes to Text58; otherwise it selects cell 0,0 of the
                ' grid and focuses it.
                If pms.Menu888 = 8011 Then
                    Text58.Focus()
                Else
                    MSHFlexGrid1.Row = 0
                    MSHFlexGrid1.Col = 0
                    MSHFlexGrid1.Focus()
                End If
            End If
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
        KeyAscii = 0
    End Sub

    Private Sub Text1_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyUp

        On Error Resume Next
        Dim P_Ti As String
        Dim P_Tj As String
        Dim P_Tw As String
        Dim P_Str As String

        If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 Then
            ' F2 reaches SK_PrevMultiStrSnoDAOAll twice: here with the F2 code, and again at the
            ' end of the handler.
            pmsessgballJournal.SK_PrevMultiStrSnoDAOAll(Me, eventArgs.KeyCode, Text1, "", "mno", "", "journal", pms.Db, Text2.Text, "mdate", 0, 0, 0, Text78.Text, 0, "", CStr(Me.Handle.ToInt32), False)
        End If
        ' Insert fills Text2 with today's date as day/month/four-digit year.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Insert Then Text2.Text = Format(Today, "dd/MM/yyyy")
        P_Ti = String.Empty
        P_Tj = String.Empty
        P_Tw = String.Empty
        P_Str = String.Empty
        If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 Then
            ' P_Tj holds column captions, P_Tw column widths and P_Str per-column settings for the
            ' selection window.
            P_Tj = "MNO,MDATE,PARTY,PTYPE,CCDATE,MOPNO,MOPPAY,MOPBANK,GROSS,NARRATION,ITEM,CLRDATE,SALESMAN,SALESPERSONNO"
            P_Tw = "900,900,3000,900,900,1100,1200,1300,1500,2950,800,1"
            P_Str = "1,1,1,1,1,1,1,1,1,1,7,1,1,1"

            ' Lists journals with the summed debit of detail rows whose DRAMOUNT is above zero and
            ' one party name per journal via Last; the nested IIf maps mop C, H, D and E to Cash,
            ' Cheque, D.Draft and ECS, and any other code to CARD.
            P_Ti = "SELECT journal.mno, Format(journal.mdate, 'dd/mm/yy'), last(PARTY.PNAME), iif(journal.mop = 'C', 'Cash', iif(journal.mop = 'H', 'Cheque', iif(journal.mop = 'D','D.Draft', iIf(journal.mop = 'E', 'ECS', 'CARD')))) AS PAYMENTTYPE, Format(journal.mopdate, 'dd/mm/yy'), journal.mopno, journal.moppay, journal.mopbank, sum(JOURNALDETAIL.DRAMOUNT) as dramount, journal.narration, journal.noofitem, Format(journal.cleardate, 'dd/mm/yy') FROM ((journal LEFT OUTER JOIN JOURNALDETAIL ON JOURNAL.MNO = JOURNALDETAIL.MNO) LEFT OUTER JOIN PARTY ON JOURNALDETAIL.PCODE = PARTY.PCODE) Where JOURNALDETAIL.DRAMOUNT > 0  group by [journal].mno,[journal].MDATE, [journal].NARRATION,[journal].MOP ,  [journal].MOPNO,[journal].MOPDATE, [journal].MOPBANK, [journal].MOPPAY,  [journal].CLEARDATE, [journal].NOOFITEM"
            ' VAL sorts numbers as numbers, so "10" follows "9" instead of coming between "1" and
            ' "2"; the "comboascdsc" parameter being True gives ascending order.
            If KbModCommonForAll.GetParameterDataTable("comboascdsc", False, 0) = True Then
                P_Ti = P_Ti & " ORDER BY VAL(journal.mno) asc"
            Else
                P_Ti = P_Ti & " ORDER BY VAL(journal.mno) desc"
            End If
            Sk_ModSelection.Sk_MultiColSelectionWindow(Text1, P_Ti, pms.G_Con, Text2, P_Tj, P_Tw, P_Str, 1, 0, Nothing, "LIST Of JOURNAL", 1, 1, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
        End If
        ' Called for every key released in Text1, including F2 after the selection window.
        pmsessgballJournal.SK_PrevMultiStrSnoDAOAll(Me, eventArgs.KeyCode, Text1, "", "mno", "", "journal", pms.Db, Text2.Text, "mdate", 0, 0, 0, Text78.Text, 0, "", CStr(Me.Handle.ToInt32), False)
        P_Ti = Nothing
        P_Tj = Nothing
        P_Tw = Nothing
        P_Str = Nothing
    End Sub

    Private Sub Text1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Leave
        Dim P_Sql As String
        On Error Resume Next
        P_Sql = String.Empty
        Text1.BackColor = System.Drawing.Color.White
        ' The duplicate check runs only while Command2 is captioned "&Accept".
        If Command2.Text = "&Accept" Then
            ' Single quotes are doubled to keep the SQL literal intact, so O'Neil becomes O''Neil.
            P_Sql = "select [journal].* from journal " & "where mno ='" & Replace(Text1.Text, "'", "''") & "'"
            Dim ADodd As Microsoft.Office.Interop.Access.Dao.Recordset

            ADodd = pms.Db.OpenRecordset(P_Sql, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            If ADodd.RecordCount > 0 Then
                MsgBox("Rec. No. Already Exist ")
                Text5.Focus()
            End If

        End If
        P_Sql = Nothing
    End Sub

    Private Sub Text1_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text1.Validating
        Dim P_Stk As Boolean
        On Error Resume Next
        P_Cl = My.Computer.Name
        ' P_Stk starts from the incoming Cancel, so an earlier cancel is kept unless a check below
        ' sets it.
        P_Stk = eventArgs.Cancel
        ' Moving to Command2 or Button1 skips every check, so those buttons can take focus even
        ' with an invalid number.
        If ActiveControl.Name.ToUpper = "Command2".ToUpper Then
            Exit Sub
        End If
        If ActiveControl.Name.ToUpper = "Button1".ToUpper Then
            Exit Sub
        End If

        ' An unavailable number cancels validation at once, before the numeric rules run.
        If Sk_ModGlobalForDAO.Sk_MultiStrNoCreatableDAO(Text1, "mno", "", "journal", pms.Db, P_Cl, "", CStr(Me.Handle.ToInt32)) = False Then
            MsgBox("Please Try Other Reg No !!!" & vbCr & "Reg No Reserved By " & P_Cl & " ???", MsgBoxStyle.Information)
            eventArgs.Cancel = True
            Exit Sub
        Else
            If Sk_ModGlobalForDAO.SK_SavemultiStrSnoDAO(Text1, "mno", "journal", pms.Db, CStr(Me.Handle.ToInt32)) = False Then
                P_ModJournal.JournalClear(Me)
                P_ModJournal.JournalRecordRead(Me)
            End If
        End If
        ' Empty text passes, non-numeric text fails, and numbers must be above zero: "" passes,
        ' "abc" fails, "0" and "-3" fail, "12" passes.
        If IsNumeric(Text1.Text) = False Then
            If Text1.Text.Trim.Length > 0 Then
                P_Stk = True
            End If
        Else
            If Val(Text1.Text) <= 0 Then
                P_Stk = True
            End If
        End If
        eventArgs.Cancel = P_Stk
        If P_Stk = True Then
            Text1.Focus()
        End If
        eventArgs.Cancel = P_Stk
    End Sub

    Private Sub Text10_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text10.Enter
        On Error Resume Next
        DateFormatDll.Module1.TextSelect(Text10)
        Text10.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text10_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text10.KeyDown
        On Error Resume Next
        ' Key handling for Text10 is left entirely to DateFormatDll.Module1, here for KeyDown and
        ' below for KeyPress.
        DateFormatDll.Module1.Keyb(eventArgs)
    End Sub

    Private Sub Text10_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text10.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub

    Private Sub Text10_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text10.Leave
        On Error Resume Next
        Text10.BackColor = System.Drawing.Color.White
    End Sub

End Class
