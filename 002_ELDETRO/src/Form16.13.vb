' Event handlers for Form16, a party-entry form. TxtgroupNo drives the layout: each change
' re-reads a fingerprint flag from the parameter2 table, then shows, hides and re-stacks panels
' for the entered group number, and it always ends by calling
' UpdateInvestmentSalesmanAssignmentVisibility. DgParty gets a type-ahead search whose typed text
' builds up in Label43 and goes to JKSearchInDataGrid on each key press. The biometric button
' opens JK_FrmBiometricDetail for the current Pcode and name. On closing, the form deletes
' biometric rows for a Pcode that has no Party row. Most text boxes turn lime with all text
' selected on focus, turn white on leaving, pass keys to Keyb/KeyF, and many uppercase typed
' letters.
Imports System.Data.OleDb
Imports DateFormatDll

Partial Friend Class Form16
    Inherits System.Windows.Forms.Form
#Region "Handles"


    ''' <summary>
    ''' Up arrow sends Shift+Tab, so focus moves to the previous control in tab order; this handler
    ''' does not call Keyb, so every other key keeps its default behaviour.
    ''' </summary>
    Private Sub TxtSalesPerson_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSalesPerson.KeyDown
        On Error Resume Next
        If e.KeyCode = System.Windows.Forms.Keys.Up Then
            SendKeys.Send("+{Tab}")
        End If
    End Sub

    ''' <summary>
    ''' Only delegates to Keyb; unlike its neighbours it has no On Error Resume Next, so an error
    ''' raised in Keyb reaches the caller.
    ''' </summary>
    Private Sub txtSez_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSez.KeyDown
        Keyb(e)
    End Sub

    Private Sub TxtStatus_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtStatus.KeyDown
        On Error Resume Next
        If e.KeyCode = System.Windows.Forms.Keys.Up Then
            SendKeys.Send("+{Tab}")
        End If
    End Sub


    ''' <summary>
    ''' Runs on every keystroke in TxtgroupNo, so the parameter2 query and the whole panel layout
    ''' are redone on each edit. Under On Error Resume Next a failed Open leaves RowCount at its
    ''' default 0 (reading RecordCount on a closed recordset raises an error that is skipped), so
    ''' the biometric button ends up hidden when the flag cannot be read.
    ''' </summary>
    Private Sub TxtgroupNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtgroupNo.TextChanged
        On Error Resume Next
        Dim groupNo As Integer
        Dim groupName As Integer
        Dim Tstr As String = String.Empty
        Dim Ustr As String = String.Empty
        Dim myRs As ADODB.Recordset = New ADODB.Recordset
        Dim Str As String = String.Empty
        Dim RowCount As Integer
        Dim isAllow As Boolean = False
        ' Returns a row only when the USEFINGERPRINT setting exists with value 1; ucase makes the
        ' field-name match case-insensitive on the database side.
        Str = "Select FieldValue1 from parameter2 where ucase(FieldName1)='USEFINGERPRINT' And FieldValue1=1"
        ' Cursor type 3 is the ADO static cursor and lock type 2 is pessimistic locking; a static
        ' cursor reports a real RecordCount, whereas a forward-only cursor would report -1 and the
        ' flag would never count as set.
        myRs.Open(Str, G_Con, 3, 2)
        RowCount = myRs.RecordCount
        ' isAllow keeps the flag for the group branches below, because the recordset is closed and
        ' replaced before they run.
        If RowCount > 0 Then
            isAllow = True
            btn_biometric.Visible = True
        Else
            isAllow = False
            btn_biometric.Visible = False
        End If
        If Not myRs Is Nothing Then myRs.Close()
        myRs = New ADODB.Recordset : Str = "" : RowCount = 0
        ' Val reads leading digits and gives 0 for empty or non-numeric text, so clearing the box
        ' or typing letters leaves the panels as they were; for example "2A" gives 2 and is
        ' treated as group 2.
        If Val(TxtgroupNo.Text) > 0 Then
            Tstr = CStr(Val(TxtgroupNo.Text))
            If Tstr = "" Then
                Exit Sub
            End If
            ' Val returns a Double that is rounded on assignment to the Integer, so "1.6" gives
            ' group 2 and "2.5" gives group 2 (rounding to even).
            groupNo = Val(TxtgroupNo.Text)
            ' Group 1 shows the full layout. Panel18 is placed 3 pixels under Panel3 and then
            ' Panel17 10 pixels under Panel18. Panel18 must move first because Panel17's position
            ' is read from Panel18's new Bottom.
            If groupNo = 1 Then
                Panel2.Visible = True
                Panel3.Visible = True
                checkSupplier.Visible = False
                PnlManagement.Visible = False
                Frame8.Visible = True
                Panel19.Visible = True
                Panel4.Visible = True
                Panel18.Visible = True
                Panel17.Visible = True
                Dim pos1 As New System.Drawing.Point(Panel3.Left - 0, Panel3.Bottom + 3)
                Panel18.Location = pos1
                Panel18.Visible = True
                Dim pos As New System.Drawing.Point(Panel18.Left - 0, Panel18.Bottom + 10)
                Panel17.Location = pos
                Panel17.Visible = True
                If isAllow Then
                    btn_biometric.Visible = True
                End If
            ElseIf groupNo = 2 Then
                checkSupplier.Visible = True
                PnlManagement.Visible = False
                Dim pos1 As New System.Drawing.Point(Panel3.Left - 0, Panel3.Top - 0)
                Panel18.Location = pos1
                Panel18.Visible = True
                Dim pos As New System.Drawing.Point(Panel18.Left - 0, Panel18.Bottom - 0)
                Panel17.Location = pos
                Panel17.Visible = True
                Panel3.Visible = False
                Panel18.Visible = True
                Panel4.Visible = True
                Panel17.Visible = True
                Panel2.Visible = True
                Frame8.Visible = True
                If isAllow Then
                    btn_biometric.Visible = True
                End If
                ' Group 2 hides the billing, MSR-info and Command5/Command7 controls; the block at
                ' the end of the method shows them again for every other group number.
                Label14.Visible = False
                Label30.Visible = False
                TxtBillingOn.Visible = False
                Panel19.Visible = True
                ' The head-quarter field is shown for group 2 only when RkChkCompanyWiseHqtr
                ' returns 1; any other return value hides both label and text box.
                If RkChkCompanyWiseHqtr() = 1 Then
                    LblheadQtr.Visible = True
                    TxtHeadQtr.Visible = True
                Else
                    TxtHeadQtr.Visible = False
                    LblheadQtr.Visible = False
                End If

                TxtMsrInfo.Visible = False
                Command5.Visible = False
                Command7.Visible = False
                ' Switching to group 2 empties the DgParty rows and unchecks Check1, so no rows
                ' from an earlier selection remain.
                DgParty.Rows.Clear()
                Check1.Checked = False

            ElseIf groupNo = 30 Then
                ' Group 30 shows PnlManagement and Panel2/Frame8/Panel19 and hides the
                ' Panel3/18/4/17 stack and Frame5; the biometric button follows the fingerprint
                ' flag as in groups 1 and 2.
                checkSupplier.Visible = False
                PnlManagement.Visible = True
                Panel3.Visible = False
                Panel2.Visible = True
                Frame8.Visible = True
                Frame5.Visible = False
                Panel18.Visible = False
                Panel4.Visible = False
                Panel17.Visible = False
                Panel19.Visible = True
                If isAllow Then
                    btn_biometric.Visible = True
                End If
            ElseIf groupNo = 8 Then
                ' Groups 8, 18, 23, 24, 22 and 17 all get the same reduced layout with only Panel2
                ' of these controls visible. btn_biometric is not touched in these branches, so it
                ' keeps the visibility set from the fingerprint flag above.
                checkSupplier.Visible = False
                Panel3.Visible = False
                Panel19.Visible = False
                Panel2.Visible = True
                Frame8.Visible = False
                Frame5.Visible = False
                Panel18.Visible = False
                Panel4.Visible = False
                Panel17.Visible = False
            ElseIf groupNo = 18 Then

                checkSupplier.Visible = False
                Panel3.Visible = False
                Panel19.Visible = False
                Panel2.Visible = True
                Frame8.Visible = False
                Frame5.Visible = False
                Panel18.Visible = False
                Panel4.Visible = False
                Panel17.Visible = False

            ElseIf groupNo = 23 Then
                checkSupplier.Visible = False
                Panel3.Visible = False
                Panel19.Visible = False
                Panel2.Visible = True
                Frame8.Visible = False
                Frame5.Visible = False
                Panel18.Visible = False
                Panel4.Visible = False
                Panel17.Visible = False
            ElseIf groupNo = 24 Then
                checkSupplier.Visible = False
                Panel3.Visible = False
                Panel19.Visible = False
                Panel2.Visible = True
                Frame8.Visible = False
                Frame5.Visible = False
                Panel18.Visible = False
                Panel4.Visible = False
                Panel17.Visible = False
            ElseIf groupNo = 22 Then
                checkSupplier.Visible = False
                Panel3.Visible = False
                Panel19.Visible = False
                Panel2.Visible = True
                Frame8.Visible = False
                Frame5.Visible = False
                Panel18.Visible = False
                Panel4.Visible = False
                Panel17.Visible = False
            ElseIf groupNo = 17 Then
                checkSupplier.Visible = False
                Panel3.Visible = False
                Panel19.Visible = False
                Panel2.Visible = True
                Frame8.Visible = False
                Frame5.Visible = False
                Panel18.Visible = False
                Panel4.Visible = False
                Panel17.Visible = False
            Else
                ' Any other positive group number hides every panel in this set, PnlManagement and
                ' the biometric button, whatever the fingerprint flag says.
                checkSupplier.Visible = False
                Panel3.Visible = False
                Panel2.Visible = False
                Frame8.Visible = False
                btn_biometric.Visible = False

                Panel19.Visible = False
                PnlManagement.Visible = False
                Panel18.Visible = False
                Panel4.Visible = False
                Panel17.Visible = False
                Frame5.Visible = False
            End If
            ' Runs after the branch for every group except 2. It hides checkSupplier again and
            ' re-shows the controls that the group-2 branch hides, so switching from 2 to another
            ' group restores them. LblheadQtr and TxtHeadQtr are shown here without checking
            ' RkChkCompanyWiseHqtr.
            If Not (groupNo = 2) Then
                checkSupplier.Visible = False
                Label14.Visible = True
                LblheadQtr.Visible = True
                Label30.Visible = True
                TxtBillingOn.Visible = True
                TxtHeadQtr.Visible = True
                TxtMsrInfo.Visible = True
                Command5.Visible = True
                Command7.Visible = True
            End If
        End If
        ' Called whether or not the group number was valid, so it also runs when the box is
        ' cleared or holds non-numeric text.
        Call UpdateInvestmentSalesmanAssignmentVisibility()

        ' Resetting the locals has no effect outside this method; the recordset reference is
        ' dropped, and it was never opened again after being recreated.
        groupNo = 0
        groupName = 0
        Tstr = Nothing
        Ustr = Nothing
        myRs = Nothing : Str = Nothing
        RowCount = 0
        isAllow = False

    End Sub

    ''' <summary>
    ''' Escape in the grid moves focus to Command1 when the grid has rows and to Command2 when it is
    ''' empty.
    ''' </summary>
    Private Sub DgParty_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DgParty.KeyUp
        On Error Resume Next
        If e.KeyCode = System.Windows.Forms.Keys.Escape Then
            If DgParty.Rows.Count > 0 Then
                Command1.Focus()
            Else
                Command2.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' LostFocus and Leave both clear the grid selection, so no highlighted row stays behind when
    ''' focus moves elsewhere.
    ''' </summary>
    Private Sub DgParty_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles DgParty.LostFocus
        On Error Resume Next
        DgParty.ClearSelection()
    End Sub

    Private Sub DgParty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles DgParty.Leave
        On Error Resume Next
        DgParty.ClearSelection()
    End Sub


    ''' <summary>
    ''' After a new data source is bound, the grid's automatic selection of a first row is cleared,
    ''' so the grid starts with nothing highlighted.
    ''' </summary>
    Private Sub DgParty_DataSourceChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DgParty.DataSourceChanged
        On Error Resume Next

        DgParty.ClearSelection()
    End Sub

    ''' <summary>
    ''' The name in Text2 is checked before the Pcode in Text1, so with both empty only the name
    ''' message appears. When both are filled, the same default JK_FrmBiometricDetail instance is
    ''' set up as an MDI child of MDIForm1, given the Pcode and name, and shown.
    ''' </summary>
    Private Sub btn_biometric_Click(sender As System.Object, e As System.EventArgs) Handles btn_biometric.Click
        On Error Resume Next

        If Text2.Text.Trim() = "" Then
            MsgBox("Please enter Name", MsgBoxStyle.Information, "PMS")
            Text2.Focus()
        ElseIf Text1.Text.Trim() = "" Then
            MsgBox("Please enter Pcode", MsgBoxStyle.Information, "PMS")
            Text1.Focus()
            Exit Sub
        Else
            JK_FrmBiometricDetail.MdiParent = MDIForm1
            JK_FrmBiometricDetail.WindowState = FormWindowState.Normal
            JK_FrmBiometricDetail.txtpcode.Text = Text1.Text
            JK_FrmBiometricDetail.txtpname.Text = Text2.Text
            JK_FrmBiometricDetail.Show()
        End If
    End Sub

    ''' <summary>
    ''' When no Party row exists for the Pcode in Text1, deletes every PartyBiometricDetail row for
    ''' that Pcode, so biometric data captured for a party that was never saved is removed. The two
    ''' statements use different connection strings (ADOStrcnn and ADOStrcnn4). Errors are skipped
    ''' and e.Cancel is never set, so a failure here never stops the form from closing.
    ''' </summary>
    Private Sub Form16_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        On Error Resume Next

        Dim ConnectionAdoNet As New OleDbConnection(ADOStrcnn)
        Dim COmmandAdoNet As OleDbCommand
        Dim DataReaderAdoNet As OleDbDataReader

        ConnectionAdoNet.Open()
        ' Val turns the Pcode into a number before it goes into the SQL text; an empty box gives
        ' 0, and "15X" gives 15, so the lookup and delete use Pcode=15.
        Dim SqlStr As String = "select pname from Party where Pcode=" & Val(Text1.Text)
        COmmandAdoNet = New OleDbCommand(SqlStr, ConnectionAdoNet)
        DataReaderAdoNet = COmmandAdoNet.ExecuteReader()

        ' HasRows is read before the reader is closed; in both branches the reader, command and
        ' connection are disposed before the method returns.
        If Not DataReaderAdoNet.HasRows Then

            DataReaderAdoNet.Close()
            COmmandAdoNet.Dispose()
            ConnectionAdoNet.Dispose()
            ConnectionAdoNet = New OleDbConnection(ADOStrcnn4)
            ConnectionAdoNet.Open()
            COmmandAdoNet = New OleDbCommand()
            ' "delete * from" is the Jet/Access form of DELETE; it removes every detail row for
            ' the Pcode, not just one.
            SqlStr = "delete * from PartyBiometricDetail where Pcode=" & Val(Text1.Text)
            COmmandAdoNet = New OleDbCommand(SqlStr, ConnectionAdoNet)
            COmmandAdoNet.ExecuteNonQuery()
            COmmandAdoNet.Dispose()
            ConnectionAdoNet.Dispose()

        Else

            DataReaderAdoNet.Close()
            COmmandAdoNet.Dispose()
            ConnectionAdoNet.Dispose()

        End If

    End Sub

    ''' <summary>
    ''' Accepts only "Continue", "Dis Continue" or an empty box. The text is trimmed and lower-cased
    ''' first, so " CONTINUE " passes, but "Discontinue" (no space) fails. On failure e.Cancel keeps
    ''' focus in the box until the entry is corrected or cleared.
    ''' </summary>
    Private Sub TxtStatus_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TxtStatus.Validating
        On Error Resume Next
        Dim TStr As String = String.Empty
        TStr = TxtStatus.Text.Trim.ToLower
        If TStr = "Continue".ToLower Then Exit Sub
        If TStr = "Dis Continue".ToLower Then Exit Sub
        If TStr = "" Then
            Exit Sub
        Else
            MsgBox("Invalid Entry")
            e.Cancel = True
            TxtStatus.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Type-ahead search in the grid. Label43 holds the text typed so far, in upper case. Backspace
    ''' removes its last character; any other key appends the uppercased character. The result is
    ''' passed with the current column index to JKSearchInDataGrid.
    ''' </summary>
    Private Sub DgParty_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DgParty.KeyPress
        On Error Resume Next
        If e.KeyChar = ChrW(8) Then
            ' Assigning an empty string to the Char KeyChar gives ChrW(0), which both swallows the
            ' backspace and stops it from being appended at the end of the method.
            e.KeyChar = ""
            Dim z As Integer = Len(Label43.Text)
            ' With nothing typed yet, a backspace ends the handler before the search runs.
            If z > 0 Then
            Else
                Exit Sub
            End If
            ' The first (length - 1) characters are kept, so "ABC" becomes "AB"; the shortened
            ' text goes through CurText and is trimmed again before it is stored in Label43.
            z = Len(Label43.Text) - 1
            CurText = Mid(Trim(Label43.Text), 1, z)
            Label43.Text = Trim(CurText)
        End If

        ' Characters are appended uppercased, so "AB" followed by the key c gives "ABC"; after a
        ' backspace KeyChar is ChrW(0) and nothing is added.
        If e.KeyChar <> ChrW(0) Then Label43.Text = Label43.Text & UCase(e.KeyChar)
        ' The search uses the column of the current cell; if the grid has no current cell the
        ' error is skipped and no search runs.
        JKSearchInDataGrid(DgParty, Label43, DgParty.CurrentCell.ColumnIndex)
    End Sub
    ''' <summary>
    ''' Same focus pattern as the other inputs below: lime background with all text selected on
    ''' entry, so typing replaces the old value, and white again on LostFocus.
    ''' </summary>
    Private Sub TxtPartyRange_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPartyRange.GotFocus
        On Error Resume Next
        TxtPartyRange.BackColor = System.Drawing.Color.Lime
        TxtPartyRange.SelectAll()
    End Sub

    Private Sub TxtPartyRange_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPartyRange.LostFocus
        On Error Resume Next
        TxtPartyRange.BackColor = System.Drawing.Color.White
    End Sub

    ''' <summary>
    ''' KeyF sees the character as typed, before it is changed. Only ASCII a–z are uppercased;
    ''' digits, punctuation and letters outside that range pass through unchanged. The same pattern
    ''' repeats in the other KeyPress handlers that uppercase.
    ''' </summary>
    Private Sub TxtPartyRange_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtPartyRange.KeyPress
        On Error Resume Next
        KeyF(e)
        If Asc(e.KeyChar) >= Asc("a") And Asc(e.KeyChar) <= Asc("z") Then
            e.KeyChar = CChar(e.KeyChar.ToString.ToUpper)
        End If
    End Sub

    ''' <summary>
    ''' Keyb runs first; Escape then sends focus back to ChKReferenceNo.
    ''' </summary>
    Private Sub TxtPartyRange_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtPartyRange.KeyDown
        On Error Resume Next
        Keyb(e)
        If e.KeyCode = System.Windows.Forms.Keys.Escape Then
            ChKReferenceNo.Focus()
        End If
    End Sub

    Private Sub MaskedDateofBirth_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MaskedDateofBirth.GotFocus
        On Error Resume Next
        MaskedDateofBirth.BackColor = System.Drawing.Color.Lime
        MaskedDateofBirth.SelectAll()
    End Sub

    Private Sub MaskedDateofBirth_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MaskedDateofBirth.LostFocus
        On Error Resume Next
        MaskedDateofBirth.BackColor = System.Drawing.Color.White
    End Sub

    ''' <summary>
    ''' The date masks pass keys to KeyF and Keyb without uppercasing, since they take only the
    ''' masked date characters.
    ''' </summary>
    Private Sub MaskedDateofBirth_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MaskedDateofBirth.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub MaskedDateofBirth_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MaskedDateofBirth.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    ''' <summary>
    ''' Same lime/white focus pattern as MaskedDateofBirth, with SelectAll so a new date overwrites
    ''' the whole mask.
    ''' </summary>
    Private Sub MaskedImportantDate_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MaskedImportantDate.GotFocus
        On Error Resume Next
        MaskedImportantDate.BackColor = System.Drawing.Color.Lime
        MaskedImportantDate.SelectAll()
    End Sub
    Private Sub MaskedImportantDate_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MaskedImportantDate.LostFocus
        On Error Resume Next
        MaskedImportantDate.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub MaskedImportantDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MaskedImportantDate.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    Private Sub MaskedImportantDate_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MaskedImportantDate.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    ''' <summary>
    ''' Division uses the full pattern: focus colouring, Keyb on KeyDown, KeyF plus ASCII
    ''' uppercasing on KeyPress.
    ''' </summary>
    Private Sub TxtDivision_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDivision.GotFocus
        On Error Resume Next
        TxtDivision.BackColor = System.Drawing.Color.Lime
        TxtDivision.SelectAll()
    End Sub

    Private Sub TxtDivision_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDivision.LostFocus
        On Error Resume Next
        TxtDivision.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub TxtDivision_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtDivision.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    Private Sub TxtDivision_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDivision.KeyPress
        On Error Resume Next
        KeyF(e)
        If Asc(e.KeyChar) >= Asc("a") And Asc(e.KeyChar) <= Asc("z") Then
            e.KeyChar = CChar(e.KeyChar.ToString.ToUpper)
        End If
    End Sub

    ''' <summary>
    ''' The ECC field follows the same colouring, Keyb/KeyF and uppercasing pattern as TxtDivision.
    ''' </summary>
    Private Sub TxtEcc_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtEcc.GotFocus
        On Error Resume Next
        TxtEcc.BackColor = System.Drawing.Color.Lime
        TxtEcc.SelectAll()
    End Sub

    Private Sub TxtEcc_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtEcc.LostFocus
        On Error Resume Next
        TxtEcc.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub TxtEcc_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtEcc.KeyPress
        On Error Resume Next
        KeyF(e)
        If Asc(e.KeyChar) >= Asc("a") And Asc(e.KeyChar) <= Asc("z") Then
            e.KeyChar = CChar(e.KeyChar.ToString.ToUpper)
        End If
    End Sub

    Private Sub TxtEcc_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtEcc.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub


    Private Sub TxtCommissionRate_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCommissionRate.GotFocus
        On Error Resume Next
        TxtCommissionRate.BackColor = System.Drawing.Color.Lime
        TxtCommissionRate.SelectAll()
    End Sub

    Private Sub TxtCommissionRate_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCommissionRate.LostFocus
        On Error Resume Next
        TxtCommissionRate.BackColor = System.Drawing.Color.White
    End Sub

    ''' <summary>
    ''' The commission rate is passed to KeyF with no uppercasing, unlike the text fields around it.
    ''' </summary>
    Private Sub TxtCommissionRate_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCommissionRate.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub TxtCommissionRate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCommissionRate.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    ''' <summary>
    ''' The TIN field gets the same focus colouring and ASCII uppercasing as the other text fields.
    ''' </summary>
    Private Sub TxtTinNo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTinNo.GotFocus
        On Error Resume Next
        TxtTinNo.BackColor = System.Drawing.Color.Lime
        TxtTinNo.SelectAll()
    End Sub

    Private Sub TxtTinNo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTinNo.LostFocus
        On Error Resume Next
        TxtTinNo.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub TxtTinNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTinNo.KeyPress
        On Error Resume Next
        KeyF(e)
        If Asc(e.KeyChar) >= Asc("a") And Asc(e.KeyChar) <= Asc("z") Then
            e.KeyChar = CChar(e.KeyChar.ToString.ToUpper)
        End If
    End Sub

    Private Sub TxtTinNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTinNo.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    ''' <summary>
    ''' First bank address line: focus colouring, KeyF and uppercasing; its KeyDown adds an Escape
    ''' jump.
    ''' </summary>
    Private Sub TxtBankAddress1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBankAddress1.GotFocus
        On Error Resume Next
        TxtBankAddress1.BackColor = System.Drawing.Color.Lime
        TxtBankAddress1.SelectAll()
    End Sub

    Private Sub TxtBankAddress1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBankAddress1.LostFocus
        On Error Resume Next
        TxtBankAddress1.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub TxtBankAddress1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtBankAddress1.KeyPress
        On Error Resume Next
        KeyF(e)
        If Asc(e.KeyChar) >= Asc("a") And Asc(e.KeyChar) <= Asc("z") Then
            e.KeyChar = CChar(e.KeyChar.ToString.ToUpper)
        End If
    End Sub

    ''' <summary>
    ''' Keyb runs first; Escape then moves focus back to TxtPartyRange.
    ''' </summary>
    Private Sub TxtBankAddress1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtBankAddress1.KeyDown
        On Error Resume Next
        Keyb(e)
        If e.KeyCode = System.Windows.Forms.Keys.Escape Then
            TxtPartyRange.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Second bank address line: same pattern as the first, without an Escape jump.
    ''' </summary>
    Private Sub TxtBankAddress2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBankAddress2.GotFocus
        On Error Resume Next
        TxtBankAddress2.BackColor = System.Drawing.Color.Lime
        TxtBankAddress2.SelectAll()
    End Sub

    Private Sub TxtBankAddress2_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBankAddress2.LostFocus
        On Error Resume Next
        TxtBankAddress2.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub TxtBankAddress2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtBankAddress2.KeyPress
        On Error Resume Next
        KeyF(e)
        If Asc(e.KeyChar) >= Asc("a") And Asc(e.KeyChar) <= Asc("z") Then
            e.KeyChar = CChar(e.KeyChar.ToString.ToUpper)
        End If
    End Sub

    Private Sub TxtBankAddress2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtBankAddress2.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    Private Sub TxtBankCity_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBankCity.GotFocus
        On Error Resume Next
        TxtBankCity.BackColor = System.Drawing.Color.Lime
        TxtBankCity.SelectAll()
    End Sub

    Private Sub TxtBankCity_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBankCity.LostFocus
        On Error Resume Next
        TxtBankCity.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub TxtBankCity_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtBankCity.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    ''' <summary>
    ''' The bank city is uppercased like the address lines after KeyF has handled the key.
    ''' </summary>
    Private Sub TxtBankCity_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtBankCity.KeyPress
        On Error Resume Next
        KeyF(e)

        If Asc(e.KeyChar) >= Asc("a") And Asc(e.KeyChar) <= Asc("z") Then
            e.KeyChar = CChar(e.KeyChar.ToString.ToUpper)
        End If
    End Sub

    ''' <summary>
    ''' The bank pin code keeps the colouring and Keyb/KeyF handling but is not uppercased.
    ''' </summary>
    Private Sub TxtBankPinCode_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBankPinCode.GotFocus
        On Error Resume Next
        TxtBankPinCode.BackColor = System.Drawing.Color.Lime
        TxtBankPinCode.SelectAll()
    End Sub

    Private Sub TxtBankPinCode_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBankPinCode.LostFocus
        On Error Resume Next
        TxtBankPinCode.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub TxtBankPinCode_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtBankPinCode.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    Private Sub TxtBankPinCode_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtBankPinCode.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    ''' <summary>
    ''' First consignee address line: focus colouring and uppercasing like the bank address.
    ''' </summary>
    Private Sub TxtConsigAdd1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtConsigAdd1.GotFocus
        On Error Resume Next
        TxtConsigAdd1.BackColor = System.Drawing.Color.Lime
        TxtConsigAdd1.SelectAll()
    End Sub

    Private Sub TxtConsigAdd1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtConsigAdd1.LostFocus
        On Error Resume Next
        TxtConsigAdd1.BackColor = System.Drawing.Color.White
    End Sub

    ''' <summary>
    ''' Keyb runs first; Escape then moves focus back to TxtDestination.
    ''' </summary>
    Private Sub TxtConsigAdd1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtConsigAdd1.KeyDown
        On Error Resume Next
        Keyb(e)
        If e.KeyCode = System.Windows.Forms.Keys.Escape Then
            TxtDestination.Focus()
        End If
    End Sub

    Private Sub TxtConsigAdd1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtConsigAdd1.KeyPress
        On Error Resume Next
        KeyF(e)
        If Asc(e.KeyChar) >= Asc("a") And Asc(e.KeyChar) <= Asc("z") Then
            e.KeyChar = CChar(e.KeyChar.ToString.ToUpper)
        End If
    End Sub

    ''' <summary>
    ''' Second consignee address line: same colouring, KeyF and uppercasing pattern, without an
    ''' Escape jump.
    ''' </summary>
    Private Sub TxtConsigAdd2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtConsigAdd2.GotFocus
        On Error Resume Next
        TxtConsigAdd2.BackColor = System.Drawing.Color.Lime
        TxtConsigAdd2.SelectAll()
    End Sub

    Private Sub TxtConsigAdd2_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtConsigAdd2.LostFocus
        On Error Resume Next
        TxtConsigAdd2.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub TxtConsigAdd2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtConsigAdd2.KeyPress
        On Error Resume Next
        KeyF(e)
        If Asc(e.KeyChar) >= Asc("a") And Asc(e.KeyChar) <= Asc("z") Then
            e.KeyChar = CChar(e.KeyChar.ToString.ToUpper)
        End If
    End Sub

    Private Sub TxtConsigAdd2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtConsigAdd2.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    ''' <summary>
    ''' The consignee city is coloured on focus and uppercased on KeyPress like the bank city.
    ''' </summary>
    Private Sub TxtConsigCity_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtConsigCity.GotFocus
        On Error Resume Next
        TxtConsigCity.BackColor = System.Drawing.Color.Lime
        TxtConsigCity.SelectAll()
    End Sub

    Private Sub TxtConsigCity_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtConsigCity.LostFocus
        On Error Resume Next
        TxtConsigCity.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub TxtConsigCity_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtConsigCity.KeyPress
        On Error Resume Next
        KeyF(e)
        If Asc(e.KeyChar) >= Asc("a") And Asc(e.KeyChar) <= Asc("z") Then
            e.KeyChar = CChar(e.KeyChar.ToString.ToUpper)
        End If
    End Sub

    Private Sub TxtConsigCity_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtConsigCity.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    ''' <summary>
    ''' The consignee pin code, like the bank pin code, passes keys to KeyF and Keyb without
    ''' uppercasing.
    ''' </summary>
    Private Sub TxtConsigPinCode_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtConsigPinCode.GotFocus
        On Error Resume Next
        TxtConsigPinCode.BackColor = System.Drawing.Color.Lime
        TxtConsigPinCode.SelectAll()
    End Sub

    Private Sub TxtConsigPinCode_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtConsigPinCode.LostFocus
        On Error Resume Next
        TxtConsigPinCode.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub TxtConsigPinCode_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtConsigPinCode.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub TxtConsigPinCode_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtConsigPinCode.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub


    ''' <summary>
    ''' The destination field is lime with its text selected on focus and white on leaving.
    ''' </summary>
    Private Sub TxtDestination_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDestination.GotFocus
        On Error Resume Next
        TxtDestination.BackColor = System.Drawing.Color.Lime
        TxtDestination.SelectAll()
    End Sub

    Private Sub TxtDestination_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDestination.LostFocus
        On Error Resume Next
        TxtDestination.BackColor = System.Drawing.Color.White
    End Sub

    ''' <summary>
    ''' KeyF handles each key first, then ASCII a–z is uppercased as in the other address fields.
    ''' </summary>
    Private Sub TxtDestination_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDestination.KeyPress
        On Error Resume Next
        KeyF(e)
        If Asc(e.KeyChar) >= Asc("a") And Asc(e.KeyChar) <= Asc("z") Then
            e.KeyChar = CChar(e.KeyChar.ToString.ToUpper)
        End If
    End Sub


#End Region


End Class
