' Sets up the invoice payment dialog when it loads. It compacts and widens the layout, adds a
' settings button and a UPI QR panel at runtime, makes sure the WALLET and UPI ledger groups
' exist, reads the auto-denomination flag, prefills the amount and restores the first saved
' payment row. The payment mode typed in Text10 decides what is shown: CASH shows or hides the
' currency tray from a stored setting, and UPI shows a QR built from the company UPI ID, a short
' bill reference and the amount. Opening the default account master enlarges this form, and the
' FormClosed handler restores it; the two share the expanded flag, the saved bounds and the
' pending-creation flag. The Company table gets its UPI ID column on demand, before that column is
' read or written.
Imports System.Drawing
Imports System.Windows.Forms
Imports System.IO.Ports
Imports System.Data.OleDb
Imports PmsUserRightsNet4v2
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Partial Public Class SK_FrmInvCamnt
    Inherits System.Windows.Forms.Form

    Private Sub Form_Load() Handles MyBase.Load
        ' On Error Resume Next
        Dim qur, sRecCt
        Dim dt As New DataTable

        ' Runs first so the controls read later in this method (Text10, txtInvAmt,
        ' lblOldPaidAmount, the grid) already hold the invoice values.
        Call asLoadInvAmnt(Me)

        CompactPaymentHeaderLayout()
        PreparePaymentQrLayout()
        EnsureFormSettingsButton()
        ' Comes after PreparePaymentQrLayout because the QR panel is placed at a fixed x of 760
        ' inside Frame1, which that call widens to at least 968 pixels.
        EnsureUpiQrControls()

        dgvPaymentInfo.ClearSelection()

        ' A blank mode falls back to CASH before the account info, cash tray and QR panel read it
        ' below.
        If Trim(Text10.Text) = "" Then Text10.Text = "CASH"

        Text10.SelectAll()
        Text10.Focus()
        Me.ActiveControl = Text10

        mpCreateAccountGroupWalletUpi()


        dt = New DataTable
        qur = "Select * From Parameter2 Where Ucase(fieldName1) ='AUTODENOMINATION' And FieldValue1=1"

        dt = KbModCommonForAll.pmsFillDataTable(qur, pms.ADOStrcnn)
        sRecCt = dt.Rows.Count

        ' Any Parameter2 row with AUTODENOMINATION set to 1 checks the box; when there is no such
        ' row it is cleared.
        If sRecCt > 0 Then
            chkAutoCurrencyDeno.Checked = True
        Else
            chkAutoCurrencyDeno.Checked = False
        End If

        ' In view-only mode the amount is left blank and no balance is calculated.
        If Convert.ToString(Me.Tag) = "CURRENCY_VIEW_ONLY" Then
            txtAmount.Text = ""
        Else
            ' Once something was already paid, the amount is reset to the invoice total only when
            ' the two differ by at least 1 in either direction. For example, paid 500 against an
            ' invoice of 500.40 leaves txtAmount as it is. A zero old payment always copies the
            ' total, and a negative one matches neither branch.
            If Val(lblOldPaidAmount.Text) > 0 Then
                If Val(txtInvAmt.Text.Trim) - Val(lblOldPaidAmount.Text) >= 1 Then
                    txtAmount.Text = txtInvAmt.Text.Trim
                    Call mpCalculateBalance(1)
                ElseIf Val(lblOldPaidAmount.Text) - Val(txtInvAmt.Text.Trim) >= 1 Then
                    txtAmount.Text = txtInvAmt.Text.Trim
                    Call mpCalculateBalance(1)
                End If
            ElseIf Val(lblOldPaidAmount.Text) = 0 Then
                txtAmount.Text = txtInvAmt.Text.Trim
                Call mpCalculateBalance(1)
            End If
        End If

        ' Runs after the amount is set so the cash tray matches the mode now in Text10.
        EnableCashTrayForCurrentMode()

        ' Placed after the amount prefill because the UPI URI reads txtAmount for its am
        ' parameter.
        RefreshUpiQrPanel()

        Call ShowDefaultAccInfoMulti(Me, IIf(LTrim(RTrim(Text10.Text)) = "", "CASH", Text10.Text), 1)


        ' When the grid is bound to a saved payment table, only its first row is used to restore
        ' mode, amounts and account.
        If dgvPaymentInfo.DataSource IsNot Nothing Then

            Dim dtPaymentInfo As DataTable = TryCast(dgvPaymentInfo.DataSource, DataTable)

            If dtPaymentInfo IsNot Nothing AndAlso dtPaymentInfo.Rows.Count > 0 Then

                Dim loadedMode As String = dtPaymentInfo.Rows(0)("Mode").ToString().ToUpper()
                ' The LOADMODE marker is set only for the duration of this assignment and cleared
                ' right after it.
                Text10.Tag = "LOADMODE"
                Text10.Text = loadedMode
                Text10.Tag = ""

                ' Load amounts
                txtAmtReceived.Text = Format(Val(dtPaymentInfo.Rows(0)("Amt Received").ToString()), "########0.00")
                txtAmtRefund.Text = Format(Val(dtPaymentInfo.Rows(0)("Amt Refund").ToString()), "########0.00")

                ' Refreshed for the loaded mode before the saved code is selected, so the
                ' selection below is applied to the refreshed combo.
                ShowDefaultAccInfoMulti(Me, loadedMode, 1)

                ' Load account code
                If Trim(dtPaymentInfo.Rows(0)("Code").ToString()) <> "" AndAlso Val(dtPaymentInfo.Rows(0)("Code").ToString()) <> 0 Then
                    cmbDefAcc.SelectedValue = Val(dtPaymentInfo.Rows(0)("Code").ToString())
                    lblDefAccCode.Text = dtPaymentInfo.Rows(0)("Code").ToString()

                    Dim selectedItemView As DataRowView = cmbDefAcc.SelectedItem
                    If selectedItemView IsNot Nothing Then
                        Dim accountName = selectedItemView("text").ToString
                        ' The placeholder item whose text is SELECT shows as an empty label rather
                        ' than as an account name.
                        If accountName.ToUpper <> "SELECT" Then
                            lblDefAcc.Text = accountName
                        Else
                            lblDefAcc.Text = ""
                        End If
                    End If


                End If
            End If
        End If
    End Sub

    Private Sub Form_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        PositionFormSettingsButton()
    End Sub

    Private Sub Form_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        PositionFormSettingsButton()
    End Sub

    ''' <summary>
    ''' Hides Picture2 and pulls up every direct child of the form that sits at or below its bottom
    ''' edge. For example, with Picture2 at Top 0 and Height 60, the threshold is 59 and a control
    ''' at Top 80 moves to 20. The client height shrinks by the same offset but not below 420. A
    ''' second call exits early because Picture2 is then hidden.
    ''' </summary>
    Private Sub CompactPaymentHeaderLayout()
        ' On Error Resume Next
        If Picture2 Is Nothing OrElse Picture2.Visible = False Then Exit Sub

        Dim offset As Integer = Picture2.Height
        Dim threshold As Integer = Picture2.Bottom - 1

        Picture2.Visible = False

        For Each ctl As Control In Me.Controls
            If ctl Is Picture2 Then Continue For

            If ctl.Top >= threshold Then
                ctl.Top = Math.Max(0, ctl.Top - offset)
            End If
        Next

        Me.ClientSize = New Size(Me.ClientSize.Width, Math.Max(420, Me.ClientSize.Height - offset))
    End Sub

    ''' <summary>
    ''' Makes the client area at least 980 wide and derives the minimum child widths from that:
    ''' GroupBox1 951, Frame1 968, Panel1 962. Panel2 is pushed right to stay 8 pixels inside
    ''' Frame1's right edge, and the default account panel fills the space to its left, at least 460
    ''' wide, sitting 4 pixels above Panel2.
    ''' </summary>
    Private Sub PreparePaymentQrLayout()
        ' On Error Resume Next
        HideLegacyOffscreenFields()

        Dim preferredWidth As Integer = 980
        If Me.ClientSize.Width < preferredWidth Then
            Me.ClientSize = New Size(preferredWidth, Me.ClientSize.Height)
        End If

        GroupBox1.Width = Math.Max(GroupBox1.Width, preferredWidth - 29)
        Frame1.Width = Math.Max(Frame1.Width, preferredWidth - 12)
        Panel1.Width = Math.Max(Panel1.Width, preferredWidth - 18)
        Panel2.Left = Math.Max(Panel2.Left, Frame1.Width - Panel2.Width - 8)

        pnlDefAccountInfo.Left = 2
        pnlDefAccountInfo.Width = Math.Max(460, Panel2.Left - pnlDefAccountInfo.Left - 4)
        pnlDefAccountInfo.Top = Math.Max(0, Panel2.Top - pnlDefAccountInfo.Height - 4)
        pnlDefAccountInfo.BringToFront()
        cmbDefAcc.BringToFront()

    End Sub

    ''' <summary>
    ''' View-only mode blocks opening the account master.
    ''' </summary>
    Private Sub btnDefaultAccount_Click(sender As Object, e As EventArgs) Handles btnDefaultAccount.Click
        ' On Error Resume Next
        If Convert.ToString(Me.Tag) = "CURRENCY_VIEW_ONLY" Then Exit Sub

        OpenDefaultAccountMaster()
    End Sub

    ''' <summary>
    ''' Only CASH and the bank-style modes (CHEQUE, DRAFT, ECS, CARD) map to a group number; any
    ''' other mode, UPI and WALLET included, returns without opening anything.
    ''' </summary>
    Private Sub OpenDefaultAccountMaster()
        ' On Error Resume Next
        Dim mode As String = Trim(Text10.Text).ToUpperInvariant()

        Dim groupAccNo As Integer
        Select Case mode
            Case "CASH"
                groupAccNo = 16
            Case "CHEQUE", "DRAFT", "ECS", "CARD"
                groupAccNo = 17
            Case Else
                Exit Sub
        End Select

        ' Falls back to CASH or BANKS when no groupaccount row has that number.
        Dim defaultAccount As String = If(groupAccNo = 16, "CASH", "BANKS")
        Dim dtGroup As DataTable = KbModCommonForAll.pmsFillDataTable("select groupname from groupaccount where groupaccno=" & groupAccNo, pms.ADOStrcnn)
        If dtGroup IsNot Nothing AndAlso dtGroup.Rows.Count > 0 Then
            defaultAccount = Trim(dtGroup.Rows(0)("groupname").ToString())
        End If

        ' Set before the form grows and cleared only in RestoreCurrencyBoxAfterAccountMaster, so
        ' it stays true while the master is open.
        defaultBankAccountCreationPending = True
        ExpandCurrencyBoxForAccountMaster()

        ToChild(Me.Handle.ToInt32, CInt(Form16.Handle))

        PartyCre = 1
        globalPartyCtr = cmbDefAcc
        Menu16 = 701
        Form16.MdiParent = Me
        ' Removing before adding keeps exactly one subscription when the master is opened
        ' repeatedly, so the restore runs once per close.
        RemoveHandler Form16.FormClosed, AddressOf DefaultAccountMaster_FormClosed
        AddHandler Form16.FormClosed, AddressOf DefaultAccountMaster_FormClosed
        Form16.Combo2.Enabled = False
        Form16.Command1.Text = "&Accept"
        PartyLoad(Form16)
        Form16.AutoSize = False
        Form16.Combo2.Text = defaultAccount
        Form16.TxtgroupNo.Text = groupAccNo.ToString()
        ' The child is sized to this form's client area less 8 pixels, at least 760 by 420, with
        ' Panel9 pinned 4 pixels above its bottom.
        Dim preferredWidth As Integer = Math.Max(760, Me.ClientSize.Width - 8)
        Dim preferredHeight As Integer = Math.Max(420, Me.ClientSize.Height - 8)
        Form16.ClientSize = New Size(preferredWidth, preferredHeight)
        Form16.Panel9.Top = Math.Max(0, Form16.ClientSize.Height - Form16.Panel9.Height - 4)
        Form16.Panel9.Visible = True
        Form16.Panel9.BringToFront()
        Form16.Command1.Visible = True
        Form16.Command2.Visible = True
        Form16.Command1.BringToFront()
        Form16.Command2.BringToFront()
        focusFlagCur = True

    End Sub
    ''' <summary>
    ''' The guard keeps the first saved bounds from being overwritten by a second open. The new size
    ''' is capped by the screen's working area, and Left and Top are pulled back so the form stays
    ''' inside it. For example, on a working area from 0 to 1366, a Left of 500 with width 1040
    ''' becomes min(500, 326) = 326.
    ''' </summary>
    Private Sub ExpandCurrencyBoxForAccountMaster()
        If currencyBoxExpandedForAccountMaster Then Exit Sub

        currencyBoxBoundsBeforeAccountMaster = Me.Bounds
        currencyBoxExpandedForAccountMaster = True

        Dim screenBounds As Rectangle = Screen.FromControl(Me).WorkingArea
        Dim preferredWidth As Integer = Math.Min(1040, screenBounds.Width)
        Dim preferredHeight As Integer = Math.Min(720, screenBounds.Height)
        Dim preferredLeft As Integer = Math.Max(screenBounds.Left, Math.Min(Me.Left, screenBounds.Right - preferredWidth))
        Dim preferredTop As Integer = Math.Max(screenBounds.Top, Math.Min(Me.Top, screenBounds.Bottom - preferredHeight))

        Me.Bounds = New Rectangle(preferredLeft, preferredTop, preferredWidth, preferredHeight)

    End Sub

    Private Sub DefaultAccountMaster_FormClosed(sender As Object, e As FormClosedEventArgs)
        RestoreCurrencyBoxAfterAccountMaster()
    End Sub

    ''' <summary>
    ''' Does nothing unless the form was expanded first. Otherwise it puts back the saved bounds,
    ''' clears both flags and reloads the account combo and default account info for the current
    ''' mode.
    ''' </summary>
    Private Sub RestoreCurrencyBoxAfterAccountMaster()
        If currencyBoxExpandedForAccountMaster = False Then Exit Sub

        Me.Bounds = currencyBoxBoundsBeforeAccountMaster
        currencyBoxExpandedForAccountMaster = False
        defaultBankAccountCreationPending = False
        Call mpAccDetailsCombo(Me, Text10.Text)
        Call ShowDefaultAccInfoMulti(Me, Text10.Text, 1)
        cmbDefAcc.BringToFront()
        cmbDefAcc.Focus()

    End Sub

    Private Sub HideLegacyOffscreenFields()
        cbClosed.Visible = False
        lblPartyCode.Visible = False
        lblPartyName.Visible = False
        lblPartyMobile.Visible = False
        lblIsJRL.Visible = False
        lblEMINo.Visible = False
        lblShowType.Visible = False
        lblDocType.Visible = False
        lblTotAmtReceived.Visible = False
        lblTotAmtRefund.Visible = False
        lblTotAmountCollected.Visible = False
        lblEditMode.Visible = False

    End Sub

    ''' <summary>
    ''' Uses the shared connection and opens it if it is closed. Disposing the command at the end of
    ''' the Using block leaves that connection open.
    ''' </summary>
    Public Sub mpCreateAccountGroupWalletUpi()
        ' On Error Resume Next

        Using cmd As New OleDbCommand()
            cmd.Connection = pms.G_OleCon
            If pms.G_OleCon.State = ConnectionState.Closed Then
                pms.G_OleCon.Open()
            End If

            EnsureAccountGroupExists(cmd, 36, "WALLET", "A", 17, "B")
            EnsureAccountGroupExists(cmd, 37, "UPI", "A", 17, "B")
        End Using
    End Sub

    ''' <summary>
    ''' Upsert keyed by groupaccno: a missing row is inserted. An existing row whose name differs,
    ''' ignoring case, gets all four fields overwritten. A matching name leaves type, under and book
    ''' untouched even if they differ. A NULL groupname reads as an empty string, not Nothing, so it
    ''' takes the update path. OleDb binds parameters by position, so the AddWithValue order must
    ''' follow the placeholder order in each statement.
    ''' </summary>
    Private Sub EnsureAccountGroupExists(cmd As OleDbCommand, groupAccNo As Integer, groupName As String, groupType As String, groupUnder As Integer, accountBook As String)
        cmd.CommandText = "SELECT groupname FROM groupaccount WHERE groupaccno = @groupAccNo"
        cmd.Parameters.Clear()
        cmd.Parameters.AddWithValue("@groupAccNo", groupAccNo)
        Dim existingName = cmd.ExecuteScalar()?.ToString()

        If existingName IsNot Nothing Then
            If Not String.Equals(CStr(existingName), groupName, StringComparison.OrdinalIgnoreCase) Then
                cmd.CommandText = "UPDATE groupaccount SET groupname=@name, grouptype=@type, groupunder=@under, accountbook=@book WHERE groupaccno=@accno"
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@name", groupName)
                cmd.Parameters.AddWithValue("@type", groupType)
                cmd.Parameters.AddWithValue("@under", groupUnder)
                cmd.Parameters.AddWithValue("@book", accountBook)
                cmd.Parameters.AddWithValue("@accno", groupAccNo)
                cmd.ExecuteNonQuery()
            End If
        Else
            cmd.CommandText = "INSERT INTO groupaccount(groupaccno,groupname,grouptype,groupunder,accountbook) VALUES(@accno,@name,@type,@under,@book)"
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@accno", groupAccNo)
            cmd.Parameters.AddWithValue("@name", groupName)
            cmd.Parameters.AddWithValue("@type", groupType)
            cmd.Parameters.AddWithValue("@under", groupUnder)
            cmd.Parameters.AddWithValue("@book", accountBook)
            cmd.ExecuteNonQuery()
        End If
    End Sub

    ''' <summary>
    ''' Builds the panel once; later calls return at once because pnlUpiQr is already set. The
    ''' button starts centred over the picture area and stays hidden until RefreshUpiQrPanel places
    ''' it.
    ''' </summary>
    Private Sub EnsureUpiQrControls()
        If pnlUpiQr IsNot Nothing Then Exit Sub

        pnlUpiQr = New Panel()
        pnlUpiQr.Name = "pnlUpiQr"
        pnlUpiQr.BorderStyle = BorderStyle.FixedSingle
        pnlUpiQr.BackColor = Color.White
        pnlUpiQr.Location = New Point(760, 75)
        pnlUpiQr.Size = New Size(190, 236)
        pnlUpiQr.Visible = False

        picUpiQr = New PictureBox()
        picUpiQr.Name = "picUpiQr"
        picUpiQr.Location = New Point(6, 6)
        picUpiQr.Size = New Size(176, 176)
        picUpiQr.SizeMode = PictureBoxSizeMode.Zoom
        picUpiQr.BackColor = Color.White

        lblUpiQrInfo = New Label()
        lblUpiQrInfo.Name = "lblUpiQrInfo"
        lblUpiQrInfo.Location = New Point(6, 186)
        lblUpiQrInfo.Size = New Size(176, 24)
        lblUpiQrInfo.Font = New Font("Microsoft Sans Serif", 8.25!, FontStyle.Bold)
        lblUpiQrInfo.TextAlign = ContentAlignment.MiddleCenter
        lblUpiQrInfo.Text = "UPI QR"

        btnSetUpiId = New Button()
        btnSetUpiId.Name = "btnSetUpiId"
        btnSetUpiId.Location = New Point(32, 98)
        btnSetUpiId.Size = New Size(126, 34)
        btnSetUpiId.Text = "Set UPI ID"
        btnSetUpiId.Font = New Font("Microsoft Sans Serif", 8.25!, FontStyle.Regular)
        btnSetUpiId.Visible = False
        AddHandler btnSetUpiId.Click, AddressOf btnSetUpiId_Click

        lblUpiQrRef = New Label()
        lblUpiQrRef.Name = "lblUpiQrRef"
        lblUpiQrRef.Location = New Point(6, 212)
        lblUpiQrRef.Size = New Size(176, 18)
        lblUpiQrRef.TextAlign = ContentAlignment.MiddleCenter
        lblUpiQrRef.Font = New Font("Microsoft Sans Serif", 8.25!, FontStyle.Bold)
        lblUpiQrRef.Visible = False

        pnlUpiQr.Controls.Add(picUpiQr)
        pnlUpiQr.Controls.Add(lblUpiQrInfo)
        pnlUpiQr.Controls.Add(btnSetUpiId)
        pnlUpiQr.Controls.Add(lblUpiQrRef)
        Frame1.Controls.Add(pnlUpiQr)
        pnlUpiQr.BringToFront()

    End Sub

    ''' <summary>
    ''' On a repeat call the existing button is only repositioned. The top-right anchor, together
    ''' with the Shown and Resize handlers, keeps it at the right edge as the form changes size.
    ''' </summary>
    Private Sub EnsureFormSettingsButton()
        If btnFormSettings IsNot Nothing Then
            PositionFormSettingsButton()
            btnFormSettings.BringToFront()
            Exit Sub
        End If

        btnFormSettings = New Button()
        btnFormSettings.Name = "btnFormSettings"
        PmsSettingButtonHelper.ConfigureSettingButton(btnFormSettings, ToolTip1, "Payment form settings", Color.FromArgb(245, 245, 245))

        PositionFormSettingsButton()
        btnFormSettings.Anchor = AnchorStyles.Top Or AnchorStyles.Right

        AddHandler btnFormSettings.Click, AddressOf btnFormSettings_Click
        Me.Controls.Add(btnFormSettings)
        PositionFormSettingsButton()
        btnFormSettings.BringToFront()
    End Sub

    Private Sub PositionFormSettingsButton()
        If btnFormSettings Is Nothing Then Exit Sub

        ' Keeps the button 8 pixels from the right edge at top 2, never nearer the left edge than
        ' x 4.
        btnFormSettings.Location = New Point(Math.Max(4, Me.ClientSize.Width - btnFormSettings.Width - 8), 2)
    End Sub

    Private Sub btnFormSettings_Click(sender As Object, e As EventArgs)
        ShowFormSpecificSettings()
    End Sub

    Private Sub ShowFormSpecificSettings()
        ' On Error Resume Next
        Using frmSettings As New SK_FrmInvCamntSetting()
            ' The cash tray is re-applied only when the settings dialog closes with OK.
            If frmSettings.ShowDialog(Me) = DialogResult.OK Then
                EnableCashTrayForCurrentMode()
            End If
        End Using
    End Sub

    Friend Function IsCashTrayOpenEnabled() As Boolean
        Return SK_FrmInvCamntSetting.ReadCashTrayOpenEnabled()
    End Function

    ''' <summary>
    ''' For any mode other than CASH, Frame2 is shown and the currency controls are left as they
    ''' are. For CASH with the tray disabled, the currency entries are switched off but the received
    ''' and refund boxes are re-enabled for manual entry.
    ''' </summary>
    Private Sub EnableCashTrayForCurrentMode()
        ' On Error Resume Next
        If Trim(Text10.Text).ToUpper = "CASH" Then
            If IsCashTrayOpenEnabled() Then
                Frame2.Visible = True
                Call mpEnableDisableCurrency(Me, 1)
            Else
                Frame2.Visible = False
                Call mpEnableDisableCurrency(Me, 0)
                txtAmtReceived.Enabled = True
                txtAmtRefund.Enabled = True
            End If
        Else
            Frame2.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' The panel shows only for UPI. Without a stored ID, the old QR image is disposed, the
    ''' reference label is shown and a large Set UPI ID button sits over the picture. With an ID,
    ''' the reference moves into the info label, a slim Change UPI ID button takes the bottom strip
    ''' at y 212, and a fresh QR is generated.
    ''' </summary>
    Private Sub RefreshUpiQrPanel()
        ' On Error Resume Next
        EnsureUpiQrControls()

        If Trim(Text10.Text).ToUpper <> "UPI" Then
            pnlUpiQr.Visible = False
            Exit Sub
        End If

        pnlUpiQr.Visible = True

        Dim upiId As String = ReadCompanyUpiId()
        Dim shortRef As String = BuildShortUpiBillRef()
        lblUpiQrRef.Text = shortRef

        If Trim(upiId) = "" Then
            If picUpiQr.Image IsNot Nothing Then
                picUpiQr.Image.Dispose()
                picUpiQr.Image = Nothing
            End If
            lblUpiQrRef.Visible = True
            lblUpiQrInfo.Text = "UPI ID missing"
            btnSetUpiId.Location = New Point(32, 98)
            btnSetUpiId.Size = New Size(126, 34)
            btnSetUpiId.Text = "Set UPI ID"
            btnSetUpiId.Visible = True
            btnSetUpiId.BringToFront()
        Else
            lblUpiQrRef.Visible = False
            lblUpiQrInfo.Text = shortRef
            btnSetUpiId.Location = New Point(32, 212)
            btnSetUpiId.Size = New Size(126, 18)
            btnSetUpiId.Text = "Change UPI ID"
            btnSetUpiId.Visible = True
            btnSetUpiId.BringToFront()
            GenerateUpiQrImage(BuildUpiPayUri(upiId, shortRef))
        End If
    End Sub

    ''' <summary>
    ''' The column is ensured before it is selected. No Company row or a NULL value gives an empty
    ''' string.
    ''' </summary>
    Private Function ReadCompanyUpiId() As String
        ' On Error Resume Next
        EnsureCompanyUpiIdField()

        Dim dt As DataTable = KbModCommonForAll.pmsFillDataTable("Select top 1 Bank1UPIID From Company", pms.ADOStrcnn)
        If dt.Rows.Count = 0 Then Return ""
        If IsDBNull(dt.Rows(0)("Bank1UPIID")) Then Return ""
        Return Trim(dt.Rows(0)("Bank1UPIID").ToString())
    End Function

    ''' <summary>
    ''' The update has no WHERE clause, so every row in Company receives the same UPI ID.
    ''' </summary>
    Private Sub SaveCompanyUpiId(upiId As String)
        ' On Error Resume Next
        EnsureCompanyUpiIdField()

        Using connection As New OleDbConnection(pms.ADOStrcnn)
            connection.Open()
            Using cmd As New OleDbCommand("Update Company Set Bank1UPIID=@upiid", connection)
                cmd.Parameters.AddWithValue("@upiid", upiId)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' The restriction array is catalog, schema, table, column. Any returned row means Bank1UPIID
    ''' exists; otherwise it is added as Text(100).
    ''' </summary>
    Private Sub EnsureCompanyUpiIdField()
        ' On Error Resume Next
        Using connection As New OleDbConnection(pms.ADOStrcnn)
            connection.Open()
            Dim schemaTable As DataTable = connection.GetOleDbSchemaTable(OleDbSchemaGuid.Columns, New Object() {Nothing, Nothing, "Company", "Bank1UPIID"})
            If schemaTable IsNot Nothing AndAlso schemaTable.Rows.Count > 0 Then Exit Sub

            Using cmd As New OleDbCommand("Alter Table Company Add Column Bank1UPIID Text(100)", connection)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Spaces are stripped from the bill number, and a number already containing - or / is returned
    ''' as it is. Otherwise a one-letter code is prefixed: SALE gives S, TOUT or TRANSFEROUT gives
    ''' T, any other type its first letter, and a blank type B. For example, " 12 34" with SALE
    ''' gives "S-1234", while a blank bill with a blank type gives "B-0".
    ''' </summary>
    Private Function BuildShortUpiBillRef() As String
        Dim billNo As String = Trim(Text1.Text).Replace(" ", "")
        If billNo = "" Then billNo = "0"
        If billNo.Contains("-") OrElse billNo.Contains("/") Then Return billNo

        Dim docType As String = Trim(lblDocType.Text).ToUpper()
        Dim docCode As String = ""

        If docType = "SALE" Then
            docCode = "S"
        ElseIf docType = "TOUT" OrElse docType = "TRANSFEROUT" Then
            docCode = "T"
        ElseIf docType <> "" Then
            docCode = docType.Substring(0, 1)
        Else
            docCode = "B"
        End If

        Return docCode & "-" & billNo
    End Function

    ''' <summary>
    ''' The payee name falls back to PMS when the company row is missing, NULL or blank. The ID,
    ''' name and reference are URI-escaped, and the currency is fixed to INR. The amount is added
    ''' only when positive, with two decimals, e.g. txtAmount "1500" adds "&amp;am=1500.00".
    ''' </summary>
    Private Function BuildUpiPayUri(upiId As String, shortRef As String) As String
        Dim companyName As String = "PMS"

        ' On Error Resume Next
        Dim dtCompany As DataTable = KbModCommonForAll.pmsFillDataTable("Select top 1 cname From Company", pms.ADOStrcnn)
        If dtCompany.Rows.Count > 0 AndAlso Not IsDBNull(dtCompany.Rows(0)("cname")) Then
            companyName = Trim(dtCompany.Rows(0)("cname").ToString())
        End If
        If companyName = "" Then companyName = "PMS"

        Dim payUri As String = "upi://pay?pa=" & Uri.EscapeDataString(Trim(upiId)) & "&pn=" & Uri.EscapeDataString(companyName) & "&cu=INR&tn=" & Uri.EscapeDataString(shortRef)
        If Val(txtAmount.Text) > 0 Then
            payUri &= "&am=" & Format(Val(txtAmount.Text), "########0.00")
        End If
        Return payUri
    End Function

    ''' <summary>
    ''' Renders a 320 by 320 QR with a 1-module margin; the PictureBox zooms it into its 176-pixel
    ''' box. The previous image is disposed before the new bitmap replaces it.
    ''' </summary>
    Private Sub GenerateUpiQrImage(qrText As String)
        ' On Error Resume Next
        Dim writer As New ZXing.BarcodeWriter()
        writer.Format = ZXing.BarcodeFormat.QR_CODE
        writer.Options = New ZXing.Common.EncodingOptions() With {.Height = 320, .Width = 320, .Margin = 1}

        Dim bitmap As New Bitmap(writer.Write(qrText))
        If picUpiQr.Image IsNot Nothing Then
            picUpiQr.Image.Dispose()
            picUpiQr.Image = Nothing
        End If
        picUpiQr.Image = bitmap
    End Sub

    Private Sub btnSetUpiId_Click(sender As Object, e As EventArgs)
        ' On Error Resume Next
        Dim existingUpi As String = ReadCompanyUpiId()
        ' InputBox returns an empty string on Cancel, and that case, like a blank entry, leaves
        ' the stored ID unchanged.
        Dim newUpi As String = InputBox("Enter company UPI ID", "Set UPI ID", existingUpi)
        newUpi = Trim(newUpi)

        If newUpi = "" Then Exit Sub

        SaveCompanyUpiId(newUpi)
        RefreshUpiQrPanel()
    End Sub

    Private Sub Label5_Change(sender As Object, e As EventArgs) Handles Label5.TextChanged
        ' On Error Resume Next
        If Val(Label5.Text) <> 0 Then
            cmdMakeEMI.Visible = True
        Else
            cmdMakeEMI.Visible = False
        End If
    End Sub

    Private Sub Label5_MouseMove(sender As Object, e As MouseEventArgs) Handles Label5.MouseMove
        ' On Error Resume Next
        Dim toolHelp As String = String.Empty
        toolHelp = "Total amount still balanced."
    End Sub

    Private Sub MaskEdBox2_GotFocus(sender As Object, e As EventArgs) Handles MaskEdBox2.GotFocus
        ' On Error Resume Next
        Call modinvamt.TextSelect(ActiveControl)
    End Sub

    ''' <summary>
    ''' Keyb sees the key first. Escape then moves focus to OK, and Page Down (Keys.Next) clicks it.
    ''' </summary>
    Private Sub MaskEdBox2_KeyDown(sender As Object, e As KeyEventArgs) Handles MaskEdBox2.KeyDown
        ' On Error Resume Next
        DateFormatDll.Module1.Keyb(e)
        If e.KeyCode = Keys.Escape Then
            btnOk.Focus()
        End If
        If (e.KeyCode = Keys.Next) Then
            btnOk.PerformClick()
        End If
    End Sub

    Private Sub MaskEdBox2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles MaskEdBox2.KeyPress
        ' On Error Resume Next
        DateFormatDll.Module1.KeyF(e)
        ' The character code is passed to KeyValidate after KeyF has handled the event.
        Dim charAsc As Short = Asc(e.KeyChar)
        Sk_Mod_Req_Globalfunction.KeyValidate(charAsc)
    End Sub

End Class
