''' <summary>
''' Builds a fixed-size settings dialog in code for WhatsApp sharing options, loads those options
''' through a WhatsAppSettingsStore into a WhatsAppControlPanelSettings object, and writes edits
''' back when Save is clicked. Data moves from the store to _data to the controls on Load and Reset,
''' and from the controls to _data to the store on Save; ApplyDataToUI and ReadUIToData copy every
''' field between the object and the controls. Every preview refresh first copies the controls into
''' _data, then composes an invoice message and a report message from the body template, the checked
''' field lines, each section's Link option and the footer. The Preview button opens a modal popup
''' that copies those composed texts and lists the selected send items and attachments for each
''' section.
''' </summary>
Public Class JK_FormWhatsAppSetting

    ''' <summary>
    ''' Handles loading and saving, and after Load exposes LastLoadState, LastLoadError and
    ''' JsonPath, which ShowJsonLoadStatus reads to decide what to tell the user.
    ''' </summary>
    Private ReadOnly _store As New WhatsAppSettingsStore()
    ''' <summary>
    ''' Stays Nothing until the Load event fills it, and ReadUIToData, ApplyDataToUI and
    ''' BuildFinalMessage all dereference it, so none of them may run before Load. It is edited in
    ''' place, so each preview refresh changes it even when nothing is saved.
    ''' </summary>
    Private _data As WhatsAppControlPanelSettings

    Public Sub New()
        MyBase.New()
        ' Layout is suspended while every control is created and positioned, then resumed once at
        ' the end; settings are read later in the Load handler wired below, so the constructor
        ' only builds controls.
        Me.SuspendLayout()
        Me.Text = "WhatsApp Sharing Control Panel"
        Me.Name = "JK_FormWhatsAppSetting"
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Size = New Size(940, 620)
        ' Size and MinimumSize match and the border is FixedDialog, so the user cannot resize the
        ' 940x620 window that the absolute coordinates below assume.
        Me.MinimumSize = New Size(940, 620)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.BackColor = Color.FromArgb(236, 232, 223)

        ' pnlDashboard is added to Controls before the footer panel, so WinForms docks the bottom
        ' footer first and the Fill panel takes the remaining space instead of sliding under the
        ' footer.
        BuildDashboard()
        BuildFooter()
        AddHandler Me.Load, AddressOf JK_FormWhatsAppSetting_Load
        Me.ResumeLayout(False)
    End Sub

    Private Sub BuildDashboard()
        ' AutoScroll is off, so every card must fit inside the fixed client area through its
        ' absolute coordinates.
        pnlDashboard.Dock = DockStyle.Fill
        pnlDashboard.BackColor = Color.FromArgb(236, 232, 223)
        pnlDashboard.AutoScroll = False
        pnlDashboard.Padding = New Padding(8, 10, 8, 8)

        BuildDefaultTab()
        BuildInvoiceTab()
        BuildReportTab()

        Me.Controls.Add(pnlDashboard)
    End Sub

    ''' <summary>
    ''' Returns a styled GroupBox at absolute coordinates and leaves adding it to the caller. The
    ''' columns are x 8 and 302 at width 286, giving 8+286+8=302, then 302+286+8=596 for the right
    ''' column, whose width of 328 ends at 924, inside the 940-wide form.
    ''' </summary>
    Private Function CreateCard(ByVal title As String, ByVal x As Integer, ByVal y As Integer, ByVal w As Integer, ByVal h As Integer) As GroupBox
        Dim gb As New GroupBox()
        gb.Text = title
        gb.Font = New Font("Segoe UI Semibold", 9.6!, FontStyle.Bold)
        gb.BackColor = Color.FromArgb(246, 243, 236)
        gb.ForeColor = Color.FromArgb(31, 56, 92)
        gb.SetBounds(x, y, w, h)
        Return gb
    End Function

    Private Sub BuildDefaultTab()
        Dim gbDefault = CreateCard("1) Default (Apply On All)", 8, 8, 286, 340)
        Dim gbMsg = CreateCard("2) Include In Message", 302, 8, 286, 470)

        ' y steps down the card: 34 for the enable box, 66 for send mode, 100 for auto send and
        ' 134 for the message block. Each label sits 6 pixels below its row's control so its text
        ' lines up with the combo box.
        Dim y As Integer = 34
        SetupCheck(chkEnableWhatsAppShare, "Enable WhatsApp Share", 16, y)
        gbDefault.Controls.Add(chkEnableWhatsAppShare)
        y += 32

        SetupLabel(gbDefault, "Send Mode", 16, y + 6)
        cmbSendMode.DropDownStyle = ComboBoxStyle.DropDownList
        cmbSendMode.Items.Clear()
        ' Item order matters: when the stored mode does not match, ApplyDataToUI falls back to
        ' index 1, which is Web here.
        cmbSendMode.Items.AddRange(New Object() {"Desktop", "Web", "API"})
        cmbSendMode.SetBounds(150, y, 118, 26)
        cmbSendMode.Font = New Font("Segoe UI", 9.0!, FontStyle.Regular)
        gbDefault.Controls.Add(cmbSendMode)
        y += 34

        SetupCheck(chkAutoSendEnabled, "Auto Send Enabled", 16, y)
        gbDefault.Controls.Add(chkAutoSendEnabled)
        y += 34

        ' From y=134 the positions are offsets: label at 140, text box from 158 to 268, footer
        ' label at 274 and footer box from 292 to 316, which fits inside the 340-high card.
        SetupLabel(gbDefault, "Message Text", 16, y + 6)
        txtBodyTemplate.Multiline = True
        txtBodyTemplate.ScrollBars = ScrollBars.Vertical
        SetupText(txtBodyTemplate, 16, y + 24, 252, 110)
        gbDefault.Controls.Add(txtBodyTemplate)

        SetupLabel(gbDefault, "Footer Message", 16, y + 140)
        SetupText(txtFooterText, 16, y + 158, 252, 24)
        gbDefault.Controls.Add(txtFooterText)

        ' Seven rows 32 pixels apart run from 34 to 226. Every call passes Nothing as the text
        ' box, so only the check box is placed on each row.
        Dim iy As Integer = 34
        AddFieldWithOptionalText(gbMsg, chkPartyName, Nothing, "Party Name", iy) : iy += 32
        AddFieldWithOptionalText(gbMsg, chkInvoiceNo, Nothing, "Invoice No", iy) : iy += 32
        AddFieldWithOptionalText(gbMsg, chkInvoiceDate, Nothing, "Invoice Date", iy) : iy += 32
        AddFieldWithOptionalText(gbMsg, chkBillAmount, Nothing, "Bill Amount", iy) : iy += 32
        AddFieldWithOptionalText(gbMsg, chkPartyLedgerBalance, Nothing, "Party Ledger Balance", iy) : iy += 32
        AddFieldWithOptionalText(gbMsg, chkCompanyName, Nothing, "Company Name", iy) : iy += 32
        AddFieldWithOptionalText(gbMsg, chkSenderName, Nothing, "Sender/User Name", iy) : iy += 32

        pnlDashboard.Controls.Add(gbDefault)
        pnlDashboard.Controls.Add(gbMsg)
    End Sub

    Private Sub BuildInvoiceTab()
        Dim gbInvoice = CreateCard("3) Invoice Options", 596, 8, 328, 178)

        ' Three rows 30 pixels apart end at 88, leaving room for the rule label at 120.
        SetupCheck(chkInvoiceSendText, "Text Message", 16, 28)
        SetupCheck(chkInvoiceSendPdf, "PDF", 16, 58)
        SetupCheck(chkInvoiceSendLink, "Link", 16, 88)

        Dim lblInvoiceRule As New Label()
        lblInvoiceRule.Text = "Rule: checked options are sent."
        lblInvoiceRule.Font = New System.Drawing.Font("Segoe UI", 8.8!, System.Drawing.FontStyle.Regular)
        lblInvoiceRule.ForeColor = Color.FromArgb(85, 96, 113)
        lblInvoiceRule.AutoSize = True
        lblInvoiceRule.Location = New System.Drawing.Point(16, 120)

        ' The check boxes were only configured above; adding them here is what puts them in this
        ' card.
        gbInvoice.Controls.AddRange(New Control() {chkInvoiceSendText, chkInvoiceSendPdf, chkInvoiceSendLink, lblInvoiceRule})
        pnlDashboard.Controls.Add(gbInvoice)
    End Sub

    Private Sub BuildReportTab()
        Dim gbReport = CreateCard("4) Report Options", 596, 194, 328, 186)

        ' Two columns at x 16 and 160, each with rows at 28, 56 and 84, keep the rule label at 120
        ' and the hint at 146 below the last row.
        SetupCheck(chkReportSendText, "Text Message", 16, 28)
        SetupCheck(chkReportSendPdf, "PDF", 16, 56)
        SetupCheck(chkReportSendExcel, "EXCEL", 16, 84)
        SetupCheck(chkReportSendDocx, "DOCX", 160, 28)
        SetupCheck(chkReportSendCsv, "CSV", 160, 56)
        SetupCheck(chkReportSendLink, "Link", 160, 84)

        Dim lblReportRule As New Label()
        lblReportRule.Text = "Rule: checked options are sent."
        lblReportRule.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular)
        lblReportRule.ForeColor = Color.FromArgb(85, 96, 113)
        lblReportRule.AutoSize = True
        lblReportRule.Location = New System.Drawing.Point(16, 120)

        gbReport.Controls.Add(lblReportRule)
        gbReport.Controls.AddRange(New Control() {chkReportSendText, chkReportSendPdf, chkReportSendExcel, chkReportSendDocx, chkReportSendCsv, chkReportSendLink})

        Dim lblTemplateHint As New Label()
        lblTemplateHint.Text = "Use Preview button to see invoice and report message output."
        lblTemplateHint.Font = New Font("Segoe UI", 8.8!, FontStyle.Italic)
        lblTemplateHint.ForeColor = Color.FromArgb(87, 99, 117)
        lblTemplateHint.AutoSize = True
        lblTemplateHint.Location = New Point(16, 146)
        gbReport.Controls.Add(lblTemplateHint)

        pnlDashboard.Controls.Add(gbReport)
    End Sub

    Private Sub BuildFooter()
        Dim pnlFooter As New Panel()
        pnlFooter.Dock = DockStyle.Bottom
        pnlFooter.Height = 52
        pnlFooter.BackColor = Color.FromArgb(216, 209, 194)

        ' Buttons start at x 16 and step by 112, which is the 94-pixel width plus an 18-pixel gap.
        SetupFooterButton(btnReset, "Reset", 16, Color.FromArgb(75, 88, 108))
        SetupFooterButton(btnSave, "Save", 128, Color.FromArgb(24, 120, 70))
        SetupFooterButton(btnPreview, "Preview", 240, Color.FromArgb(24, 100, 177))
        SetupFooterButton(btnClose, "Close", 352, Color.FromArgb(58, 76, 102))

        AddHandler btnReset.Click, AddressOf btnReset_Click
        AddHandler btnSave.Click, AddressOf btnSave_Click
        ' The Preview button's handler refreshes the preview with sample values and then opens the
        ' popup.
        AddHandler btnPreview.Click, AddressOf btnPreviewMessage_Click
        AddHandler btnClose.Click, AddressOf btnClose_Click

        pnlFooter.Controls.AddRange(New Control() {btnReset, btnSave, btnPreview, btnClose})
        Me.Controls.Add(pnlFooter)
    End Sub

    ''' <summary>
    ''' Uses a fixed y of 10, so each 30-pixel button leaves 10 pixels above and 12 below inside the
    ''' 52-pixel footer.
    ''' </summary>
    Private Sub SetupFooterButton(ByVal btn As Button, ByVal text As String, ByVal x As Integer, ByVal clr As Color)
        btn.Text = text
        btn.SetBounds(x, 10, 94, 30)
        btn.Font = New Font("Segoe UI Semibold", 9.75!, FontStyle.Bold)
        btn.FlatStyle = FlatStyle.Flat
        btn.FlatAppearance.BorderSize = 0
        btn.BackColor = clr
        btn.ForeColor = Color.White
    End Sub

    ''' <summary>
    ''' Creates a new label and adds it to the parent straight away; no reference is kept, so the
    ''' label text cannot be changed later.
    ''' </summary>
    Private Sub SetupLabel(ByVal parent As Control, ByVal text As String, ByVal x As Integer, ByVal y As Integer)
        Dim L As New Label
        L.Text = text
        L.Font = New Font("Segoe UI", 9.0!, FontStyle.Regular)
        L.ForeColor = Color.FromArgb(31, 45, 66)
        L.AutoSize = True
        L.Location = New Point(x, y)
        parent.Controls.Add(L)
    End Sub

    ''' <summary>
    ''' Sets position and style only; the caller adds the text box to its parent.
    ''' </summary>
    Private Sub SetupText(ByVal txt As TextBox, ByVal x As Integer, ByVal y As Integer, ByVal w As Integer, ByVal h As Integer)
        txt.SetBounds(x, y, w, h)
        txt.Font = New Font("Segoe UI", 8.7!, System.Drawing.FontStyle.Regular)
        txt.BorderStyle = BorderStyle.FixedSingle
    End Sub

    ''' <summary>
    ''' AutoSize makes the width follow the caption, so only the location is fixed; the caller adds
    ''' the box to its parent.
    ''' </summary>
    Private Sub SetupCheck(ByVal chk As CheckBox, ByVal text As String, ByVal x As Integer, ByVal y As Integer)
        chk.Text = text
        chk.AutoSize = True
        chk.Location = New Point(x, y)
        chk.Font = New Font("Segoe UI", 8.8!, FontStyle.Regular)
    End Sub

    ''' <summary>
    ''' With a text box, the box goes at x 136 and 3 pixels above the check box row at a width of
    ''' 132, ending at 268 like the other inputs; with Nothing, only the check box is placed.
    ''' </summary>
    Private Sub AddFieldWithOptionalText(ByVal parent As Control, ByVal chk As CheckBox, ByVal txt As TextBox, ByVal caption As String, ByVal y As Integer)
        SetupCheck(chk, caption, 20, y)
        parent.Controls.Add(chk)
        If txt IsNot Nothing Then
            SetupText(txt, 136, y - 3, 132, 22)
            parent.Controls.Add(txt)
        End If
    End Sub

    Private Sub JK_FormWhatsAppSetting_Load(ByVal sender As Object, ByVal e As EventArgs)
        ' The order is required: _data must exist before ApplyDataToUI, and ApplyDataToUI must
        ' fill the controls before RefreshPreview, because RefreshPreview copies the controls back
        ' into _data and would otherwise overwrite the loaded values with the controls' empty
        ' initial state.
        _data = _store.Load()
        ApplyDataToUI()
        ShowJsonLoadStatus()
        RefreshPreview(True)
    End Sub

    Private Sub ShowJsonLoadStatus()
        ' Reports the outcome of the most recent _store.Load; a successful load shows nothing, and
        ' any state not listed here also shows nothing.
        Select Case _store.LastLoadState
            Case WhatsAppSettingsStore.LoadState.LoadedFromFile
                ' Loaded successfully - no alert.
            Case WhatsAppSettingsStore.LoadState.FileMissing
                ' Nothing is written here; only btnSave_Click calls _store.Save, which is why the
                ' message points the user to Save.
                MsgBox("Settings JSON file not found." & vbCrLf & _
                       "Default values are loaded. Click Save to create JSON file." & vbCrLf & _
                       _store.JsonPath, MsgBoxStyle.Information, "PMS")
            Case WhatsAppSettingsStore.LoadState.InvalidJson
                MsgBox("Settings JSON file is invalid/corrupt." & vbCrLf & _
                       "Default values are loaded. Please review and Save again." & vbCrLf & _
                       _store.JsonPath, MsgBoxStyle.Exclamation, "PMS")
            Case WhatsAppSettingsStore.LoadState.ReadError
                ' For a read error the message shows the store's error text instead of the file
                ' path.
                MsgBox("Unable to read settings JSON." & vbCrLf & _
                       _store.LastLoadError, MsgBoxStyle.Exclamation, "PMS")
        End Select
    End Sub

    Private Sub btnPreviewMessage_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' The popup copies txtPreviewInvoice and txtPreviewReport as they stand, so they are
        ' refreshed first, with True, which replaces any placeholders a previous Save left there.
        RefreshPreview(True)
        ShowPreviewPopup()
    End Sub

    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' Reads the controls into _data before saving so the file holds what is on screen. An
            ' exception from reading, saving or previewing lands in the Catch, and by then _data
            ' may already hold the edits in memory.
            ReadUIToData()
            _store.Save(_data)
            ' After a save the preview is rebuilt with placeholders instead of sample values, so
            ' the template tokens stay visible.
            RefreshPreview(False)
            MsgBox("WhatsApp settings saved successfully.", MsgBoxStyle.Information, "PMS")
        Catch ex As Exception
            MsgBox("Unable to save WhatsApp settings." & vbCrLf & ex.Message, MsgBoxStyle.Critical, "PMS")
        End Try
    End Sub

    Private Sub btnReset_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim ans = MsgBox("Reset WhatsApp settings to default values?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "PMS")
        If ans <> MsgBoxResult.Yes Then Exit Sub
        ' Only the in-memory copy and the controls are reset; the JSON file keeps its contents
        ' until Save is clicked.
        _data = WhatsAppControlPanelSettings.CreateDefault()
        ApplyDataToUI()
        ' ApplyDataToUI must run before RefreshPreview, because the refresh reads the controls
        ' back into _data and would otherwise replace the fresh defaults with the old control
        ' values.
        RefreshPreview(True)
    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As EventArgs)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Pushes every field of _data into its control as the inverse of ReadUIToData, so a field
    ''' added to one of them must also be added to the other.
    ''' </summary>
    Private Sub ApplyDataToUI()
        Dim d As WhatsAppControlPanelSettings = _data

        chkEnableWhatsAppShare.Checked = d.DefaultSection.EnableWhatsAppShare
        chkAutoSendEnabled.Checked = d.DefaultSection.AutoSendEnabled
        ' SelectedItem finds the list item equal to the stored string, with case counting. A value
        ' not in the list, such as lower-case web, an empty string or Nothing, leaves
        ' SelectedIndex at -1, and the next line picks index 1, which is Web.
        cmbSendMode.SelectedItem = d.DefaultSection.SendMode
        If cmbSendMode.SelectedIndex < 0 Then cmbSendMode.SelectedIndex = 1

        txtBodyTemplate.Text = d.DefaultSection.BodyTemplate
        txtFooterText.Text = d.DefaultSection.FooterText

        chkPartyName.Checked = d.DefaultSection.MessageFields.PartyName
        chkInvoiceNo.Checked = d.DefaultSection.MessageFields.InvoiceNo
        chkInvoiceDate.Checked = d.DefaultSection.MessageFields.InvoiceDate
        chkBillAmount.Checked = d.DefaultSection.MessageFields.BillAmount
        chkPartyLedgerBalance.Checked = d.DefaultSection.MessageFields.PartyLedgerBalance
        chkCompanyName.Checked = d.DefaultSection.MessageFields.CompanyName
        chkSenderName.Checked = d.DefaultSection.MessageFields.SenderUserName

        chkInvoiceSendText.Checked = d.InvoiceSection.SendTextMessage
        chkInvoiceSendPdf.Checked = d.InvoiceSection.SendPdf
        chkInvoiceSendLink.Checked = d.InvoiceSection.SendLink

        chkReportSendText.Checked = d.ReportSection.SendTextMessage
        chkReportSendPdf.Checked = d.ReportSection.SendPdf
        chkReportSendExcel.Checked = d.ReportSection.SendExcel
        chkReportSendDocx.Checked = d.ReportSection.SendDocx
        chkReportSendCsv.Checked = d.ReportSection.SendCsv
        chkReportSendLink.Checked = d.ReportSection.SendLink
    End Sub

    Private Sub ReadUIToData()
        ' Writes into the object already held in _data instead of creating a new one, so it needs
        ' Load to have run, and every caller, the previews included, changes the in-memory
        ' settings.
        Dim d As WhatsAppControlPanelSettings = _data

        d.DefaultSection.EnableWhatsAppShare = chkEnableWhatsAppShare.Checked
        d.DefaultSection.AutoSendEnabled = chkAutoSendEnabled.Checked
        ' With a DropDownList the text is either a listed item or empty when nothing is selected,
        ' and SafeStr turns empty into Web, the same default ApplyDataToUI picks.
        d.DefaultSection.SendMode = SafeStr(cmbSendMode.Text, "Web")
        d.DefaultSection.BodyTemplate = txtBodyTemplate.Text
        ' The footer is trimmed when stored, while the body template keeps its leading and
        ' trailing whitespace and line breaks.
        d.DefaultSection.FooterText = txtFooterText.Text.Trim()

        d.DefaultSection.MessageFields.PartyName = chkPartyName.Checked
        d.DefaultSection.MessageFields.InvoiceNo = chkInvoiceNo.Checked
        d.DefaultSection.MessageFields.InvoiceDate = chkInvoiceDate.Checked
        d.DefaultSection.MessageFields.BillAmount = chkBillAmount.Checked
        d.DefaultSection.MessageFields.PartyLedgerBalance = chkPartyLedgerBalance.Checked
        d.DefaultSection.MessageFields.CompanyName = chkCompanyName.Checked
        d.DefaultSection.MessageFields.SenderUserName = chkSenderName.Checked

        d.InvoiceSection.SendTextMessage = chkInvoiceSendText.Checked
        d.InvoiceSection.SendPdf = chkInvoiceSendPdf.Checked
        d.InvoiceSection.SendLink = chkInvoiceSendLink.Checked

        d.ReportSection.SendTextMessage = chkReportSendText.Checked
        d.ReportSection.SendPdf = chkReportSendPdf.Checked
        d.ReportSection.SendExcel = chkReportSendExcel.Checked
        d.ReportSection.SendDocx = chkReportSendDocx.Checked
        d.ReportSection.SendCsv = chkReportSendCsv.Checked
        d.ReportSection.SendLink = chkReportSendLink.Checked
    End Sub

    ''' <summary>
    ''' Returns the fallback for Nothing, empty or whitespace-only input, so "  " gives the
    ''' fallback; any other value comes back untrimmed.
    ''' </summary>
    Private Function SafeStr(ByVal value As String, ByVal fallback As String) As String
        If String.IsNullOrWhiteSpace(value) Then Return fallback
        Return value
    End Function

    ''' <summary>
    ''' When useSampleData is True, the six slots get fixed demo values. When it is False, each slot
    ''' gets its own token text, so ReplaceTokens writes {PARTY_NAME} back over {PARTY_NAME} and the
    ''' preview shows the template's placeholders unchanged. It starts with ReadUIToData so the
    ''' template and footer in _data match the controls.
    ''' </summary>
    Private Sub RefreshPreview(ByVal useSampleData As Boolean)
        ReadUIToData()

        Dim sampleParty As String = If(useSampleData, "Sunrise Traders", "{PARTY_NAME}")
        Dim sampleInvNo As String = If(useSampleData, "SL-10295", "{INV_NO}")
        Dim sampleInvDate As String = If(useSampleData, "09-May-2026", "{INV_DATE}")
        Dim sampleBill As String = If(useSampleData, "25,440.00", "{BILL_AMT}")
        Dim sampleLedger As String = If(useSampleData, "9,850.00", "{LEDGER_BAL}")
        Dim sampleLink As String = If(useSampleData, "https://erp.local/invoice/SL-10295", "{LINK}")

        ' The invoice and report texts share every part except the Link line, which follows each
        ' section's own Link check box.
        txtPreviewInvoice.Text = BuildFinalMessage(True, sampleParty, sampleInvNo, sampleInvDate, sampleBill, sampleLedger, sampleLink)
        txtPreviewReport.Text = BuildFinalMessage(False, sampleParty, sampleInvNo, sampleInvDate, sampleBill, sampleLedger, sampleLink)

        ' These labels show the same lists the popup later rebuilds, joined with " + ".
        lblInvoiceSendItems.Text = "Selected Send Items: " & BuildSendItemsInvoice()
        lblReportSendItems.Text = "Selected Send Items: " & BuildSendItemsReport()

    End Sub

    ''' <summary>
    ''' Runs plain String.Replace calls one after another, matching exact case. Each call scans the
    ''' output of the one before, so a value that itself contains a later token, such as a party
    ''' value holding {LINK}, also has that token replaced. {CUSTOM_NOTE} is always removed because
    ''' no value is supplied for it, and any other brace token stays as written.
    ''' </summary>
    Private Function ReplaceTokens(ByVal templateText As String, ByVal party As String, ByVal invNo As String, ByVal invDate As String, ByVal billAmt As String, ByVal ledger As String, ByVal link As String) As String
        Dim outText As String = templateText
        outText = outText.Replace("{PARTY_NAME}", party)
        outText = outText.Replace("{INV_NO}", invNo)
        outText = outText.Replace("{INV_DATE}", invDate)
        outText = outText.Replace("{BILL_AMT}", billAmt)
        outText = outText.Replace("{LEDGER_BAL}", ledger)
        outText = outText.Replace("{LINK}", link)
        outText = outText.Replace("{CUSTOM_NOTE}", "")
        Return outText
    End Function

    ''' <summary>
    ''' Builds the message lines in a fixed order: the template with its tokens replaced, the
    ''' checked field lines, the Link line for the section, then a blank line and the footer. For
    ''' example, template "Hi {PARTY_NAME}", Party and Bill Amount checked, no link and footer
    ''' "Thanks" give four lines: the greeting, "Party: " plus the name, "Bill Amount: " plus the
    ''' amount, an empty line, then "Thanks".
    ''' </summary>
    Private Function BuildFinalMessage(ByVal isInvoice As Boolean, ByVal sampleParty As String, ByVal sampleInvNo As String, ByVal sampleInvDate As String, ByVal sampleBill As String, ByVal sampleLedger As String, ByVal sampleLink As String) As String
        Dim lines As New List(Of String)

        Dim template As String = _data.DefaultSection.BodyTemplate
        ' A template that is blank after trimming adds no line, but a non-blank template is used
        ' untrimmed.
        If template.Trim() <> "" Then
            lines.Add(ReplaceTokens(template, sampleParty, sampleInvNo, sampleInvDate, sampleBill, sampleLedger, sampleLink))
        End If

        ' These lines read the check boxes directly instead of _data; the two agree because
        ' RefreshPreview runs ReadUIToData first. The company and user lines use fixed demo text
        ' instead of the passed values.
        If chkPartyName.Checked Then lines.Add("Party: " & sampleParty)
        If chkInvoiceNo.Checked Then lines.Add("Invoice No: " & sampleInvNo)
        If chkInvoiceDate.Checked Then lines.Add("Invoice Date: " & sampleInvDate)
        If chkBillAmount.Checked Then lines.Add("Bill Amount: " & sampleBill)
        If chkPartyLedgerBalance.Checked Then lines.Add("Ledger Balance: " & sampleLedger)
        If chkCompanyName.Checked Then lines.Add("Company: Demo Trading Co.")
        If chkSenderName.Checked Then lines.Add("User: Admin")

        ' The Link line depends only on the section's Link check box, not on its Text Message box.
        If isInvoice AndAlso chkInvoiceSendLink.Checked Then lines.Add("Link: " & sampleLink)
        If (Not isInvoice) AndAlso chkReportSendLink.Checked Then lines.Add("Link: " & sampleLink)

        ' The separating blank line is added only when something comes before the footer, so a
        ' message made only of a footer has no leading empty line.
        If _data.DefaultSection.FooterText.Trim() <> "" Then
            If lines.Count > 0 Then lines.Add("")
            lines.Add(_data.DefaultSection.FooterText.Trim())
        End If

        ' Joining with CRLF puts one entry per line in a multiline TextBox; with no template,
        ' fields, link or footer the result is an empty string.
        Return String.Join(vbCrLf, lines)
    End Function

    ''' <summary>
    ''' Lists the checked invoice send options in a fixed order joined by " + ", so Text and PDF
    ''' give "Text + PDF", and none checked gives "None".
    ''' </summary>
    Private Function BuildSendItemsInvoice() As String
        Dim items As New List(Of String)
        If chkInvoiceSendText.Checked Then items.Add("Text")
        If chkInvoiceSendPdf.Checked Then items.Add("PDF")
        If chkInvoiceSendLink.Checked Then items.Add("Link")
        If items.Count = 0 Then Return "None"
        Return String.Join(" + ", items.ToArray())
    End Function

    ''' <summary>
    ''' Uses the same rule as the invoice list, in a fixed order that does not depend on the
    ''' two-column layout; Excel is spelled with lower case here.
    ''' </summary>
    Private Function BuildSendItemsReport() As String
        Dim items As New List(Of String)
        If chkReportSendText.Checked Then items.Add("Text")
        If chkReportSendPdf.Checked Then items.Add("PDF")
        If chkReportSendExcel.Checked Then items.Add("Excel")
        If chkReportSendDocx.Checked Then items.Add("DOCX")
        If chkReportSendCsv.Checked Then items.Add("CSV")
        If chkReportSendLink.Checked Then items.Add("Link")
        If items.Count = 0 Then Return "None"
        Return String.Join(" + ", items.ToArray())
    End Function

    ''' <summary>
    ''' Leaves out the text message and joins with a comma, so PDF and Link give "PDF, Link", and
    ''' Text alone gives "None".
    ''' </summary>
    Private Function BuildAttachmentItemsInvoice() As String
        Dim items As New List(Of String)
        If chkInvoiceSendPdf.Checked Then items.Add("PDF")
        If chkInvoiceSendLink.Checked Then items.Add("Link")
        If items.Count = 0 Then Return "None"
        Return String.Join(", ", items.ToArray())
    End Function

    ''' <summary>
    ''' Leaves out the text message like the invoice version; EXCEL is upper case here, unlike the
    ''' send-items list.
    ''' </summary>
    Private Function BuildAttachmentItemsReport() As String
        Dim items As New List(Of String)
        If chkReportSendPdf.Checked Then items.Add("PDF")
        If chkReportSendExcel.Checked Then items.Add("EXCEL")
        If chkReportSendDocx.Checked Then items.Add("DOCX")
        If chkReportSendCsv.Checked Then items.Add("CSV")
        If chkReportSendLink.Checked Then items.Add("Link")
        If items.Count = 0 Then Return "None"
        Return String.Join(", ", items.ToArray())
    End Function

    ''' <summary>
    ''' Builds a new popup form on each call. The message bodies are copied from the preview text
    ''' boxes, so RefreshPreview must run first, while the send-item and attachment lines are
    ''' rebuilt from the check boxes when the popup opens.
    ''' </summary>
    Private Sub ShowPreviewPopup()
        Dim pop As New Form()
        pop.Text = "WhatsApp Preview"
        pop.StartPosition = FormStartPosition.CenterParent
        pop.Size = New Size(980, 700)
        pop.FormBorderStyle = FormBorderStyle.FixedDialog
        pop.MaximizeBox = False
        pop.MinimizeBox = False
        pop.BackColor = Color.FromArgb(240, 236, 227)

        Dim pnlPopupHeader As New Panel()
        ' The header spans the popup's full 980-pixel width at 72 pixels high, and the cards start
        ' below it at y 86.
        pnlPopupHeader.SetBounds(0, 0, 980, 72)
        pnlPopupHeader.BackColor = Color.FromArgb(29, 82, 151)

        Dim lblPopupTitle As New Label()
        lblPopupTitle.Text = "WhatsApp Message Preview"
        lblPopupTitle.Font = New Font("Segoe UI Semibold", 14.0!, FontStyle.Bold)
        lblPopupTitle.ForeColor = Color.White
        lblPopupTitle.AutoSize = True
        lblPopupTitle.Location = New Point(18, 12)

        Dim lblPopupSub As New Label()
        lblPopupSub.Text = "Final message output and selected attachments for Invoice and Report"
        lblPopupSub.Font = New Font("Segoe UI", 9.0!, FontStyle.Regular)
        lblPopupSub.ForeColor = Color.FromArgb(225, 235, 250)
        lblPopupSub.AutoSize = True
        lblPopupSub.Location = New Point(19, 42)

        pnlPopupHeader.Controls.AddRange(New Control() {lblPopupTitle, lblPopupSub})

        Dim pnlInvoiceCard As New Panel()
        ' The two cards sit at x 18 and 496 with a width of 460, so 18+460+18=496 and the right
        ' card ends at 956.
        pnlInvoiceCard.SetBounds(18, 86, 460, 530)
        pnlInvoiceCard.BorderStyle = BorderStyle.FixedSingle
        pnlInvoiceCard.BackColor = Color.White

        Dim pnlReportCard As New Panel()
        pnlReportCard.SetBounds(496, 86, 460, 530)
        pnlReportCard.BorderStyle = BorderStyle.FixedSingle
        pnlReportCard.BackColor = Color.White

        Dim lblInvoiceTitle As New Label()
        lblInvoiceTitle.Text = "🧾 Invoice Message"
        lblInvoiceTitle.Font = New Font("Segoe UI Semibold", 11.0!, FontStyle.Bold)
        lblInvoiceTitle.ForeColor = Color.FromArgb(31, 56, 92)
        lblInvoiceTitle.AutoSize = True
        lblInvoiceTitle.Location = New Point(14, 12)

        Dim lblInvoiceItems As New Label()
        lblInvoiceItems.Text = "Send Items: " & BuildSendItemsInvoice()
        lblInvoiceItems.AutoSize = True
        lblInvoiceItems.Font = New Font("Segoe UI", 8.8!, FontStyle.Regular)
        lblInvoiceItems.ForeColor = Color.FromArgb(45, 45, 45)
        lblInvoiceItems.BackColor = Color.FromArgb(234, 243, 255)
        lblInvoiceItems.Padding = New Padding(8, 4, 8, 4)
        lblInvoiceItems.Location = New Point(16, 44)

        Dim lblInvoiceAttachments As New Label()
        lblInvoiceAttachments.Text = "📎 Attachments: " & BuildAttachmentItemsInvoice()
        lblInvoiceAttachments.AutoSize = True
        lblInvoiceAttachments.Font = New Font("Segoe UI", 8.8!, FontStyle.Regular)
        lblInvoiceAttachments.ForeColor = Color.FromArgb(45, 45, 45)
        lblInvoiceAttachments.BackColor = Color.FromArgb(233, 248, 239)
        lblInvoiceAttachments.Padding = New Padding(8, 4, 8, 4)
        lblInvoiceAttachments.Location = New Point(16, 74)

        Dim txtInvoicePopup As New TextBox()
        txtInvoicePopup.Multiline = True
        txtInvoicePopup.ReadOnly = True
        txtInvoicePopup.ScrollBars = ScrollBars.Vertical
        ' At 426x400 from (16,108), the text box ends at 442 across and 508 down, inside the
        ' 460x530 card.
        txtInvoicePopup.SetBounds(16, 108, 426, 400)
        txtInvoicePopup.Font = New Font("Segoe UI", 9.5!, FontStyle.Regular)
        txtInvoicePopup.BackColor = Color.FromArgb(250, 250, 250)
        txtInvoicePopup.BorderStyle = BorderStyle.FixedSingle
        txtInvoicePopup.Text = txtPreviewInvoice.Text

        Dim lblReportTitle As New Label()
        lblReportTitle.Text = "📊 Report Message"
        lblReportTitle.Font = New Font("Segoe UI Semibold", 11.0!, FontStyle.Bold)
        lblReportTitle.ForeColor = Color.FromArgb(31, 56, 92)
        lblReportTitle.AutoSize = True
        lblReportTitle.Location = New Point(14, 12)

        Dim lblReportItems As New Label()
        lblReportItems.Text = "Send Items: " & BuildSendItemsReport()
        lblReportItems.AutoSize = True
        lblReportItems.Font = New Font("Segoe UI", 8.8!, FontStyle.Regular)
        lblReportItems.ForeColor = Color.FromArgb(45, 45, 45)
        lblReportItems.BackColor = Color.FromArgb(234, 243, 255)
        lblReportItems.Padding = New Padding(8, 4, 8, 4)
        lblReportItems.Location = New Point(16, 44)

        Dim lblReportAttachments As New Label()
        lblReportAttachments.Text = "📎 Attachments: " & BuildAttachmentItemsReport()
        lblReportAttachments.AutoSize = True
        lblReportAttachments.Font = New Font("Segoe UI", 8.8!, FontStyle.Regular)
        lblReportAttachments.ForeColor = Color.FromArgb(45, 45, 45)
        lblReportAttachments.BackColor = Color.FromArgb(233, 248, 239)
        lblReportAttachments.Padding = New Padding(8, 4, 8, 4)
        lblReportAttachments.Location = New Point(16, 74)

        Dim txtReportPopup As New TextBox()
        txtReportPopup.Multiline = True
        txtReportPopup.ReadOnly = True
        txtReportPopup.ScrollBars = ScrollBars.Vertical
        txtReportPopup.SetBounds(16, 108, 426, 400)
        txtReportPopup.Font = New Font("Segoe UI", 9.5!, FontStyle.Regular)
        txtReportPopup.BackColor = Color.FromArgb(250, 250, 250)
        txtReportPopup.BorderStyle = BorderStyle.FixedSingle
        txtReportPopup.Text = txtPreviewReport.Text

        Dim btnClosePop As New Button()
        btnClosePop.Text = "Close"
        btnClosePop.SetBounds(862, 625, 94, 32)
        btnClosePop.FlatStyle = FlatStyle.Flat
        btnClosePop.FlatAppearance.BorderSize = 0
        btnClosePop.BackColor = Color.FromArgb(58, 76, 102)
        btnClosePop.ForeColor = Color.White
        btnClosePop.Font = New Font("Segoe UI Semibold", 9.2!, FontStyle.Bold)
        ' The lambda captures pop, so this button closes only this popup, and ShowDialog below
        ' then returns.
        AddHandler btnClosePop.Click, Sub() pop.Close()

        pnlInvoiceCard.Controls.AddRange(New Control() {lblInvoiceTitle, lblInvoiceItems, lblInvoiceAttachments, txtInvoicePopup})
        pnlReportCard.Controls.AddRange(New Control() {lblReportTitle, lblReportItems, lblReportAttachments, txtReportPopup})

        pop.Controls.AddRange(New Control() {pnlPopupHeader, pnlInvoiceCard, pnlReportCard, btnClosePop})
        ' ShowDialog blocks until the popup closes; passing Me makes this form the owner, which
        ' CenterParent uses to centre the popup over it.
        pop.ShowDialog(Me)
    End Sub

End Class
