''' <summary>
''' Exports the contacts in the party table either to a CSV or vCard file saved on the desktop, or
''' to a file that is uploaded to a fixed web endpoint and shown as a link and QR code. The
''' constructor builds every card in code, and the Load handler reads saved settings and applies the
''' starting mode. On Generate, the rows are read through ADODB, filtered and de-duplicated off the
''' UI thread, counted, previewed and then turned into CSV or vCard text. The chosen mode then sends
''' that text either to a save dialog or to the temp-file upload path, which ends by drawing the QR
''' image. A busy overlay locks the controls for the whole run.
''' </summary>
Public Class JK_FormBulkContactsExport

    ''' <summary>
    ''' Store that loads and saves the settings object; Reset and Generate both write through it.
    ''' </summary>
    Private ReadOnly _settingsStore As New BulkContactsSettingsStore()
    ''' <summary>
    ''' Settings are loaded in the Load handler, so this is Nothing until the form is shown.
    ''' </summary>
    Private _settings As BulkContactsSettings

    ''' <summary>
    ''' Path of the most recent output: the saved file in desktop mode or the temp copy in mobile
    ''' mode. Reset clears it.
    ''' </summary>
    Private _lastGeneratedFile As String = ""
    ''' <summary>
    ''' Link returned by the last successful upload. It is cleared by a desktop export and by Reset.
    ''' </summary>
    Private _lastGeneratedUrl As String = ""

    Public Sub New()
        ' Layout is suspended so that the many SetBounds and Controls.Add calls made by the
        ' builders are applied in one pass at ResumeLayout.
        Me.SuspendLayout()
        Text = "Bulk Party Contacts Export"
        Name = "JK_FormBulkContactsExport"

        StartPosition = FormStartPosition.CenterScreen
        FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ClientSize = New Size(980, 660)
        BackColor = Color.FromArgb(237, 232, 220)

        BuildHeader()
        BuildLayout()
        ' The Load handler reads settings and calls ModeChanged, so the format and status text
        ' match the default Mobile radio only after the form loads.
        AddHandler Load, AddressOf JK_FormBulkContactsExport_Load
        Me.ResumeLayout(False)
    End Sub

    Private Sub BuildHeader()
        pnlHeader.SetBounds(0, 0, ClientSize.Width, 72)
        pnlHeader.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        pnlHeader.BackColor = Color.FromArgb(29, 79, 147)

        lblTitle.Text = "Bulk Contacts Export"
        lblTitle.ForeColor = Color.White
        lblTitle.Font = New Font("Segoe UI Semibold", 16, FontStyle.Bold)
        lblTitle.AutoSize = True
        lblTitle.Location = New Point(20, 11)

        lblSubTitle.Text = "Desktop offline export and mobile QR download from Party table"
        lblSubTitle.ForeColor = Color.FromArgb(226, 236, 248)
        lblSubTitle.Font = New Font("Segoe UI", 9.8F, FontStyle.Regular)
        lblSubTitle.AutoSize = True
        lblSubTitle.Location = New Point(22, 43)

        pnlHeader.Controls.Add(lblTitle)
        pnlHeader.Controls.Add(lblSubTitle)
        Controls.Add(pnlHeader)
    End Sub

    Private Sub BuildLayout()
        BuildModeCard()
        BuildSummaryCard()
        BuildPreviewCard()
        BuildDesktopResultCard()
        BuildMobileResultCard()
        ' The busy panel is added last, and SetBusy also calls BringToFront, so it draws over the
        ' cards it overlaps.
        BuildBusyOverlay()
        Controls.Add(cardMode)
        Controls.Add(cardSummary)
        Controls.Add(cardPreview)
        Controls.Add(cardDesktopResult)
        Controls.Add(cardMobileResult)
        Controls.Add(pnlBusy)
    End Sub

    Private Sub BuildModeCard()
        SetupCard(cardMode, "1) Export Controls", 14, 84, 472, 188)

        SetupLabel(cardMode, "Mode", 16, 36)

        rdoMobile.Text = "Mobile"
        rdoMobile.SetBounds(140, 34, 80, 22)
        ' Mobile is the default mode. ModeChanged, run from Load, then switches the format to VCF.
        rdoMobile.Checked = True
        rdoMobile.Font = New Font("Segoe UI Semibold", 9, FontStyle.Bold)
        ' Both radios share one handler, so a single mode switch raises it once for the radio
        ' being unchecked and once for the one being checked. Both calls read rdoDesktop, so they
        ' end in the same state.
        AddHandler rdoMobile.CheckedChanged, AddressOf ModeChanged

        rdoDesktop.Text = "Desktop"
        rdoDesktop.SetBounds(232, 34, 86, 22)
        rdoDesktop.Font = New Font("Segoe UI Semibold", 9, FontStyle.Bold)
        AddHandler rdoDesktop.CheckedChanged, AddressOf ModeChanged

        SetupLabel(cardMode, "Format", 16, 70)
        cmbFormat.DropDownStyle = ComboBoxStyle.DropDownList
        cmbFormat.Font = New Font("Segoe UI", 9, FontStyle.Regular)
        ' The item order matters because ModeChanged sets SelectedItem by these exact strings.
        cmbFormat.Items.AddRange(New Object() {"CSV", "VCF"})
        cmbFormat.SetBounds(140, 67, 172, 24)
        cmbFormat.SelectedIndex = 0

        SetupLabel(cardMode, "Party Filter", 16, 104)
        cmbFilter.DropDownStyle = ComboBoxStyle.DropDownList
        cmbFilter.Font = New Font("Segoe UI", 9, FontStyle.Regular)
        ' Only one filter entry exists, and Generate reads every party row whatever is selected
        ' here.
        cmbFilter.Items.AddRange(New Object() {"All Parties"})
        cmbFilter.SetBounds(140, 101, 172, 24)
        cmbFilter.SelectedIndex = 0

        btnGenerate.Text = "Generate"
        btnGenerate.SetBounds(330, 32, 120, 32)
        SetupPrimaryButton(btnGenerate, Color.FromArgb(23, 123, 85))
        AddHandler btnGenerate.Click, AddressOf btnGenerate_Click

        btnReset.Text = "Reset"
        btnReset.SetBounds(330, 71, 120, 32)
        SetupPrimaryButton(btnReset, Color.FromArgb(77, 90, 109))
        AddHandler btnReset.Click, AddressOf btnReset_Click

        btnClose.Text = "Close"
        btnClose.SetBounds(330, 110, 120, 32)
        SetupPrimaryButton(btnClose, Color.FromArgb(58, 76, 102))
        AddHandler btnClose.Click, AddressOf btnClose_Click

        Dim noteLabel As New Label()
        ' This note matches the rule in PrepareContacts, which also skips a row whose phone1
        ' repeats an earlier one.
        noteLabel.Text = "Validation: skip row when pname or phone1 is blank."
        noteLabel.AutoSize = True
        noteLabel.Font = New Font("Segoe UI", 8.8F, FontStyle.Italic)
        noteLabel.ForeColor = Color.FromArgb(77, 86, 101)
        noteLabel.Location = New Point(16, 145)

        cardMode.Controls.AddRange(New Control() {rdoMobile, rdoDesktop, cmbFormat, cmbFilter, btnGenerate, btnReset, btnClose, noteLabel})
    End Sub

    Private Sub BuildSummaryCard()
        SetupCard(cardSummary, "2) Result Summary", 500, 84, 466, 116)

        SetupLabel(cardSummary, "Total Rows", 16, 34)
        ' SetupValueLabel always adds its label to cardSummary, so it is only usable for this
        ' card.
        SetupValueLabel(lblTotalValue, 116, 34, "0")

        SetupLabel(cardSummary, "Exported", 190, 34)
        SetupValueLabel(lblExportValue, 262, 34, "0")

        SetupLabel(cardSummary, "Skipped", 326, 34)
        SetupValueLabel(lblSkippedValue, 393, 34, "0")

        SetupLabel(cardSummary, "Status", 16, 66)
        lblStatusValue.SetBounds(70, 66, 380, 20)
        lblStatusValue.Font = New Font("Segoe UI Semibold", 9, FontStyle.Bold)
        lblStatusValue.ForeColor = Color.FromArgb(29, 79, 147)
        lblStatusValue.Text = "Ready"
        cardSummary.Controls.Add(lblStatusValue)
    End Sub

    Private Sub BuildPreviewCard()
        SetupCard(cardPreview, "3) Contact Preview", 14, 278, 472, 328)

        txtPreview.Multiline = True
        txtPreview.ScrollBars = ScrollBars.Vertical
        txtPreview.ReadOnly = True
        txtPreview.BorderStyle = BorderStyle.FixedSingle
        txtPreview.SetBounds(16, 27, 440, 282)
        txtPreview.Font = New Font("Consolas", 9.2F, FontStyle.Regular)
        txtPreview.BackColor = Color.White

        cardPreview.Controls.Add(txtPreview)
    End Sub

    Private Sub BuildDesktopResultCard()
        SetupCard(cardDesktopResult, "4) Desktop Result", 500, 208, 466, 122)

        SetupLabel(cardDesktopResult, "Output File", 16, 34)
        txtDesktopOutput.SetBounds(116, 31, 312, 23)
        txtDesktopOutput.ReadOnly = True
        txtDesktopOutput.BorderStyle = BorderStyle.FixedSingle
        txtDesktopOutput.BackColor = Color.White

        btnOpenOutputFolder.Text = "Open Folder"
        btnOpenOutputFolder.SetBounds(306, 65, 122, 30)
        SetupPrimaryButton(btnOpenOutputFolder, Color.FromArgb(29, 79, 147))
        AddHandler btnOpenOutputFolder.Click, AddressOf btnOpenOutputFolder_Click

        cardDesktopResult.Controls.AddRange(New Control() {txtDesktopOutput, btnOpenOutputFolder})
    End Sub

    Private Sub BuildMobileResultCard()
        SetupCard(cardMobileResult, "5) Mobile QR Download", 500, 338, 466, 268)

        picQr.SetBounds(16, 28, 164, 164)
        picQr.BorderStyle = BorderStyle.FixedSingle
        picQr.SizeMode = PictureBoxSizeMode.Zoom
        picQr.BackColor = Color.White

        txtMobileUrl.SetBounds(190, 30, 258, 23)
        txtMobileUrl.ReadOnly = True
        txtMobileUrl.BorderStyle = BorderStyle.FixedSingle
        txtMobileUrl.BackColor = Color.White

        btnCopyUrl.Text = "Copy Link"
        btnCopyUrl.SetBounds(190, 63, 120, 32)
        SetupPrimaryButton(btnCopyUrl, Color.FromArgb(68, 93, 130))
        AddHandler btnCopyUrl.Click, AddressOf btnCopyUrl_Click

        btnOpenUrl.Text = "Open Link"
        btnOpenUrl.SetBounds(328, 63, 120, 32)
        SetupPrimaryButton(btnOpenUrl, Color.FromArgb(23, 123, 85))
        AddHandler btnOpenUrl.Click, AddressOf btnOpenUrl_Click

        Dim note As New Label()
        note.Text = "Scan this QR from mobile camera/WhatsApp scanner to open download."
        note.AutoSize = False
        note.SetBounds(16, 200, 432, 44)
        note.Font = New Font("Segoe UI", 8.8F, FontStyle.Italic)
        note.ForeColor = Color.FromArgb(77, 86, 101)

        cardMobileResult.Controls.AddRange(New Control() {picQr, txtMobileUrl, btnCopyUrl, btnOpenUrl, note})
    End Sub

    Private Sub BuildBusyOverlay()
        ' The fixed bounds put the panel roughly over the middle of the 980x660 client area, on
        ' top of parts of several cards.
        pnlBusy.SetBounds(300, 255, 380, 130)
        pnlBusy.Visible = False
        pnlBusy.BackColor = Color.FromArgb(252, 252, 252)
        pnlBusy.BorderStyle = BorderStyle.FixedSingle

        lblBusyTitle.Text = "Please wait"
        lblBusyTitle.AutoSize = True
        lblBusyTitle.Font = New Font("Segoe UI Semibold", 11.5F, FontStyle.Bold)
        lblBusyTitle.ForeColor = Color.FromArgb(29, 79, 147)
        lblBusyTitle.Location = New Point(18, 14)

        lblBusyText.Text = "Generating contacts..."
        lblBusyText.AutoSize = True
        lblBusyText.Font = New Font("Segoe UI", 9.4F, FontStyle.Regular)
        lblBusyText.ForeColor = Color.FromArgb(62, 74, 92)
        lblBusyText.Location = New Point(20, 44)

        prgBusy.SetBounds(22, 78, 334, 14)
        prgBusy.Style = ProgressBarStyle.Marquee
        prgBusy.MarqueeAnimationSpeed = 24

        pnlBusy.Controls.AddRange(New Control() {lblBusyTitle, lblBusyText, prgBusy})
    End Sub

    ''' <summary>
    ''' An empty statusText keeps the previous message, so SetBusy(False) leaves the last text in
    ''' place for the next run.
    ''' </summary>
    Private Sub SetBusy(isBusy As Boolean, Optional statusText As String = "")
        If statusText <> "" Then
            lblBusyText.Text = statusText
        End If

        pnlBusy.Visible = isBusy
        ' The panel is raised even when it is being hidden, which is harmless and keeps it above
        ' the cards for the next show.
        pnlBusy.BringToFront()
        btnGenerate.Enabled = Not isBusy
        btnReset.Enabled = Not isBusy
        btnClose.Enabled = Not isBusy
        ' Disabling cardMode disables all of its children, including the radios and combos. The
        ' three buttons are also disabled one by one.
        cardMode.Enabled = Not isBusy
        UseWaitCursor = isBusy
        ' DoEvents lets the overlay and wait cursor paint before the caller goes on to synchronous
        ' work such as the database read.
        Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub SetupCard(target As GroupBox, title As String, x As Integer, y As Integer,
                          w As Integer, h As Integer)
        target.Text = title
        target.SetBounds(x, y, w, h)
        target.Font = New Font("Segoe UI Semibold", 9.6F, FontStyle.Bold)
        target.ForeColor = Color.FromArgb(31, 56, 92)
        target.BackColor = Color.FromArgb(245, 241, 232)
    End Sub

    ''' <summary>
    ''' Each call creates a new Label, so these captions are not kept in fields and cannot be
    ''' updated later.
    ''' </summary>
    Private Sub SetupLabel(parent As Control, text As String, x As Integer, y As Integer)
        Dim lbl As New Label()
        lbl.Text = text
        lbl.AutoSize = True
        lbl.Location = New Point(x, y)
        lbl.Font = New Font("Segoe UI", 9, FontStyle.Regular)
        lbl.ForeColor = Color.FromArgb(31, 45, 66)
        parent.Controls.Add(lbl)
    End Sub

    Private Sub SetupValueLabel(lbl As Label, x As Integer, y As Integer, value As String)
        lbl.AutoSize = True
        lbl.Location = New Point(x, y)
        lbl.Font = New Font("Segoe UI Semibold", 9.2F, FontStyle.Bold)
        lbl.ForeColor = Color.FromArgb(23, 123, 85)
        lbl.Text = value
        cardSummary.Controls.Add(lbl)
    End Sub

    Private Sub SetupPrimaryButton(btn As Button, backColor As Color)
        btn.FlatStyle = FlatStyle.Flat
        btn.FlatAppearance.BorderSize = 0
        btn.BackColor = backColor
        btn.ForeColor = Color.White
        btn.Font = New Font("Segoe UI Semibold", 9, FontStyle.Bold)
    End Sub

    ''' <summary>
    ''' Settings must be loaded before any Generate or Reset, since both save _settings back through
    ''' the store.
    ''' </summary>
    Private Sub JK_FormBulkContactsExport_Load(sender As Object, e As EventArgs)
        _settings = _settingsStore.Load()
        ModeChanged(Nothing, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Switching mode also switches the format: Desktop turns VCF into CSV, and Mobile turns CSV
    ''' into VCF. Afterwards the user can still pick either format, and Generate follows the combo,
    ''' not the mode.
    ''' </summary>
    Private Sub ModeChanged(sender As Object, e As EventArgs)
        If rdoDesktop.Checked Then
            cardMobileResult.Enabled = False
            ' SelectedIndex below zero covers the case of no selection, so a format is always
            ' chosen after a mode change.
            If cmbFormat.SelectedIndex < 0 OrElse String.Equals(cmbFormat.Text, "VCF", StringComparison.OrdinalIgnoreCase) Then
                cmbFormat.SelectedItem = "CSV"
            End If
            lblStatusValue.Text = "Desktop mode: no internet needed."
        Else
            cardMobileResult.Enabled = True
            If cmbFormat.SelectedIndex < 0 OrElse String.Equals(cmbFormat.Text, "CSV", StringComparison.OrdinalIgnoreCase) Then
                cmbFormat.SelectedItem = "VCF"
            End If
            lblStatusValue.Text = "Mobile mode: file uploads to brilelio server and returns QR link."
        End If
    End Sub

    ''' <summary>
    ''' Each row is either exported or skipped, so Processed.Count + Skipped = allRows.Count. Rows
    ''' missing a name or first phone are skipped, as is any row whose normalized first phone was
    ''' already seen. Because the query orders by pname, the first name alphabetically keeps a
    ''' shared number.
    ''' </summary>
    Private Function PrepareContacts(allRows As List(Of PartyContactRow)) As ContactPrepareResult
        Dim result As New ContactPrepareResult()
        Dim processed As New List(Of PartyContactRow)()
        Dim skipped As Integer = 0
        Dim seenMobiles As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)

        Dim i As Integer
        For i = 0 To allRows.Count - 1
            Dim row = allRows(i)

            If String.IsNullOrWhiteSpace(row.Name) OrElse String.IsNullOrWhiteSpace(row.Mobile1) Then
                skipped += 1
            ElseIf seenMobiles.Contains(row.Mobile1) Then
                skipped += 1
            Else
                seenMobiles.Add(row.Mobile1)
                processed.Add(row)
            End If
        Next

        result.Processed = processed
        result.Skipped = skipped

        Return result
    End Function

    ''' <summary>
    ''' Only the file name and the text are passed in. The encoding is then chosen from the
    ''' extension of the path picked in the dialog, not from the selected format.
    ''' </summary>
    Private Sub GenerateDesktop(fileName As String, outputText As String)
        Dim saveDialog As New SaveFileDialog()
        saveDialog.Title = "Save Contact Export"
        saveDialog.FileName = fileName
        saveDialog.Filter = "CSV Files (*.csv)|*.csv|VCF Files (*.vcf)|*.vcf|All Files (*.*)|*.*"
        saveDialog.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)

        ' On cancel, the earlier output path, link and QR are left as they were.
        If saveDialog.ShowDialog() <> DialogResult.OK Then
            lblStatusValue.Text = "Cancelled"
            Return
        End If

        WriteExportFile(saveDialog.FileName, outputText, saveDialog.FileName.EndsWith(".vcf", StringComparison.OrdinalIgnoreCase))
        _lastGeneratedFile = saveDialog.FileName
        txtDesktopOutput.Text = saveDialog.FileName
        ' A desktop export clears the mobile link and QR so the result cards show only this run's
        ' output.
        txtMobileUrl.Text = ""
        picQr.Image = Nothing
        _lastGeneratedUrl = ""
        lblStatusValue.Text = "Desktop export completed."
    End Sub

    ''' <summary>
    ''' Tries JSON first, using the keys download, url and link in that order. A download value is
    ''' treated as relative and prefixed with the fixed host, using the same scheme as apiUrl. If
    ''' parsing fails or none of the keys is present, a body that is itself an http or https address
    ''' is returned. Otherwise the result is "".
    ''' </summary>
    Private Function ParseUploadUrl(apiUrl As String, responseText As String) As String
        Dim body As String = SafeTrim(responseText)
        If body = "" Then Return ""

        Try
            Dim serializer As New System.Web.Script.Serialization.JavaScriptSerializer()
            Dim json As Dictionary(Of String, Object) = serializer.Deserialize(Of Dictionary(Of String, Object))(body)
            If json IsNot Nothing Then
                If json.ContainsKey("download") Then
                    Dim baseUrl As String = If(apiUrl.StartsWith("https://", StringComparison.OrdinalIgnoreCase), "https://s.brilelio.example", "http://s.brilelio.example")
                    ' For example, {"download":"/f/a.vcf"} returns the host root followed by
                    ' "/f/a.vcf". The value is appended as is, so it must start with a slash to
                    ' form a valid path.
                    Return baseUrl & Convert.ToString(json("download"))
                ElseIf json.ContainsKey("url") Then
                    Return Convert.ToString(json("url"))
                ElseIf json.ContainsKey("link") Then
                    Return Convert.ToString(json("link"))
                End If
            End If
        Catch
        End Try

        If body.StartsWith("http://", StringComparison.OrdinalIgnoreCase) OrElse
           body.StartsWith("https://", StringComparison.OrdinalIgnoreCase) Then
            Return body
        End If

        Return ""
    End Function

    ''' <summary>
    ''' Encodes the text as a 280x280 QR image with a 1-module margin and shows it in picQr, where
    ''' Zoom scaling fits it into the 164-pixel box.
    ''' </summary>
    Private Sub GenerateQr(text As String)
        Dim writer As New ZXing.BarcodeWriter()
        writer.Format = ZXing.BarcodeFormat.QR_CODE
        writer.Options = New ZXing.Common.EncodingOptions With {
            .Height = 280,
            .Width = 280,
            .Margin = 1
        }

        ' The writer output is copied into a new Bitmap, which becomes the only image owned by the
        ' picture box.
        Dim bmp As New Bitmap(writer.Write(text))
        ' The previous image is disposed before replacement so repeated uploads do not keep old
        ' bitmaps alive.
        If picQr.Image IsNot Nothing Then
            picQr.Image.Dispose()
            picQr.Image = Nothing
        End If
        picQr.Image = bmp
    End Sub

    ''' <summary>
    ''' Reads every party row through the shared connection with a static, read-only cursor. It
    ''' trims the text fields and normalizes the three phones as it goes. Rows come back ordered by
    ''' pname, which sets both the preview order and which duplicate wins in PrepareContacts.
    ''' </summary>
    Private Function ReadPartyContacts() As List(Of PartyContactRow)
        Dim list As New List(Of PartyContactRow)()
        Dim rs As ADODB.Recordset = Nothing
        Try
            Dim sql As String = "select pcode,pname,phone1,phone2,phone3,email,city from party order by pname"
            rs = New ADODB.Recordset()
            rs.Open(sql, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockReadOnly)

            While Not rs.EOF
                Dim r As New PartyContactRow()
                r.Code = SafeTrim(ReadField(rs, "pcode"))
                r.Name = SafeTrim(ReadField(rs, "pname"))
                r.Mobile1 = NormalizePhone(ReadField(rs, "phone1"))
                r.Mobile2 = NormalizePhone(ReadField(rs, "phone2"))
                r.Mobile3 = NormalizePhone(ReadField(rs, "phone3"))
                r.Email = SafeTrim(ReadField(rs, "email"))
                r.City = SafeTrim(ReadField(rs, "city"))
                list.Add(r)
                rs.MoveNext()
            End While
        Finally
            If rs IsNot Nothing Then
                ' Close is called only when State is 1, the ADO open state, so a recordset whose
                ' Open failed is not closed again.
                If rs.State = 1 Then rs.Close()
            End If
        End Try

        Return list
    End Function

    ''' <summary>
    ''' Returns "" for a null, DBNull or unreadable field, and also when the field name does not
    ''' exist. A missing column therefore gives blank values instead of an error.
    ''' </summary>
    Private Function ReadField(rs As ADODB.Recordset, fieldName As String) As String
        Try
            Dim v As Object = rs.Fields(fieldName).Value
            If v Is Nothing OrElse Convert.IsDBNull(v) Then Return ""
            Return Convert.ToString(v)
        Catch
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Writes a fixed six-column header and quotes every field, even empty ones. The code column is
    ''' read but not exported. For example, the name A "B" becomes "A ""B""".
    ''' </summary>
    Private Function BuildCsv(rows As List(Of PartyContactRow)) As String
        Dim sb As New System.Text.StringBuilder()
        sb.AppendLine("Name,Mobile1,Mobile2,Mobile3,Email,City")

        Dim i As Integer
        For i = 0 To rows.Count - 1
            Dim r = rows(i)
            sb.Append(EscapeCsv(r.Name)).Append(",")
            sb.Append(EscapeCsv(r.Mobile1)).Append(",")
            sb.Append(EscapeCsv(r.Mobile2)).Append(",")
            sb.Append(EscapeCsv(r.Mobile3)).Append(",")
            sb.Append(EscapeCsv(r.Email)).Append(",")
            sb.Append(EscapeCsv(r.City)).AppendLine()
        Next

        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Emits one vCard 3.0 block per row. FN and N both carry the cleaned name, with N putting it
    ''' in the first component followed by four empty ones. The first phone is always written as
    ''' CELL, while HOME, WORK and EMAIL lines appear only when non-empty. City is not included.
    ''' </summary>
    Private Function BuildVcf(rows As List(Of PartyContactRow)) As String
        Dim sb As New System.Text.StringBuilder()
        Dim i As Integer

        For i = 0 To rows.Count - 1
            Dim r = rows(i)
            Dim safeName As String = BuildSafeDisplayName(r)

            sb.AppendLine("BEGIN:VCARD")
            sb.AppendLine("VERSION:3.0")
            sb.AppendLine("FN:" & EscapeVcf(safeName))
            sb.AppendLine("N:" & EscapeVcf(safeName) & ";;;;")

            ' Mobile1 is never blank here because PrepareContacts drops rows without it.
            sb.AppendLine("TEL;TYPE=CELL,VOICE:" & EscapeVcf(r.Mobile1))
            If r.Mobile2 <> "" Then sb.AppendLine("TEL;TYPE=HOME,VOICE:" & EscapeVcf(r.Mobile2))
            If r.Mobile3 <> "" Then sb.AppendLine("TEL;TYPE=WORK,VOICE:" & EscapeVcf(r.Mobile3))

            If r.Email <> "" Then sb.AppendLine("EMAIL;TYPE=INTERNET:" & EscapeVcf(r.Email))
            sb.AppendLine("END:VCARD")
        Next

        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Replaces CRLF, CR and LF with spaces so a multi-line name cannot break the one-line FN and N
    ''' properties, then falls back to "Contact" if nothing is left.
    ''' </summary>
    Private Function BuildSafeDisplayName(r As PartyContactRow) As String
        Dim name As String = SafeTrim(r.Name)
        name = name.Replace(vbCrLf, " ")
        name = name.Replace(vbCr, " ")
        name = name.Replace(vbLf, " ")
        name = name.Trim()
        If name = "" Then name = "Contact"
        Return name
    End Function

    ''' <summary>
    ''' Lists at most 25 contacts, numbered and padded to two characters. With 40 rows, it lists 25
    ''' and then adds "..." and "15 more contacts not shown.".
    ''' </summary>
    Private Function BuildPreviewText(rows As List(Of PartyContactRow)) As String
        If rows.Count = 0 Then Return "No valid contacts to export."

        Dim sb As New System.Text.StringBuilder()
        Dim maxRows As Integer = Math.Min(rows.Count, 25)
        Dim i As Integer
        For i = 0 To maxRows - 1
            Dim r = rows(i)
            sb.Append((i + 1).ToString().PadLeft(2)).Append(". ")
            sb.Append(r.Name).Append(" | ").Append(r.Mobile1)
            If r.Mobile2 <> "" Then sb.Append(" | ").Append(r.Mobile2)
            sb.AppendLine()
        Next

        If rows.Count > maxRows Then
            sb.AppendLine("...")
            sb.AppendLine((rows.Count - maxRows).ToString() & " more contacts not shown.")
        End If

        Return sb.ToString()
    End Function

    Private Function EscapeCsv(value As String) As String
        If value Is Nothing Then value = ""
        Dim x As String = value.Replace("""", """""")
        Return """" & x & """"
    End Function

    ''' <summary>
    ''' The backslash is escaped first so that the escapes added for ';' and ',' are not doubled.
    ''' For example, "A;B,C" becomes "A\;B\,C". CRLF is replaced before LF so that each line break
    ''' becomes a single "\n".
    ''' </summary>
    Private Function EscapeVcf(value As String) As String
        If value Is Nothing Then Return ""
        Dim x As String = value
        x = x.Replace("\", "\\")
        x = x.Replace(";", "\;")
        x = x.Replace(",", "\,")
        x = x.Replace(vbCrLf, "\n")
        x = x.Replace(vbLf, "\n")
        Return x
    End Function

    ''' <summary>
    ''' Keeps only the digits. Ten digits get "+91" in front, twelve digits starting with "91" get
    ''' "+", and any other non-empty run is returned bare. So "98765 43210" gives "+919876543210",
    ''' and "09876543210" stays "09876543210".
    ''' </summary>
    Private Function NormalizePhone(value As String) As String
        Dim p As String = SafeTrim(value)
        If p = "" Then Return ""

        Dim sb As New System.Text.StringBuilder()
        Dim i As Integer
        For i = 0 To p.Length - 1
            Dim ch As Char = p.Chars(i)
            If Char.IsDigit(ch) Then sb.Append(ch)
        Next

        Dim digits As String = sb.ToString()
        If digits.Length = 10 Then Return "+91" & digits
        If digits.Length = 12 AndAlso digits.StartsWith("91") Then Return "+" & digits
        If digits.Length > 0 Then Return digits
        Return ""
    End Function

    ''' <summary>
    ''' VCF is written as UTF-8 without a byte-order mark, and CSV as UTF-8 with one. An existing
    ''' file at the path is overwritten.
    ''' </summary>
    Private Sub WriteExportFile(path As String, text As String, isVcf As Boolean)
        If isVcf Then
            IO.File.WriteAllText(path, text, New System.Text.UTF8Encoding(False))
        Else
            IO.File.WriteAllText(path, text, New System.Text.UTF8Encoding(True))
        End If
    End Sub

    ''' <summary>
    ''' Takes Object so it can trim both strings and raw field values. Nothing, and a conversion
    ''' that yields Nothing, both give "".
    ''' </summary>
    Private Function SafeTrim(value As Object) As String
        If value Is Nothing Then Return ""
        Dim s As String = Convert.ToString(value)
        If s Is Nothing Then Return ""
        Return s.Trim()
    End Function

    ''' <summary>
    ''' A blank value falls back before upper-casing, so "" with fallback "CSV" gives "CSV", and "
    ''' vcf " gives "VCF".
    ''' </summary>
    Private Function SafeUpper(value As String, fallbackValue As String) As String
        Dim s As String = SafeTrim(value)
        If s = "" Then s = fallbackValue
        Return s.ToUpperInvariant()
    End Function

    ''' <summary>
    ''' Builds the file-name prefix from the registration number. Characters that are invalid in
    ''' file names, and whitespace, become '_', and edge underscores are trimmed. A blank result at
    ''' either stage falls back to "lic50". For example, "AB 12/3" becomes "AB_12_3".
    ''' </summary>
    Private Function GetSafeRegistrationNo() As String
        Dim licNo As String = SafeTrim(asMdlXML.RegistrationNo)
        If licNo = "" Then licNo = "lic50"

        Dim invalid() As Char = IO.Path.GetInvalidFileNameChars()
        Dim sb As New System.Text.StringBuilder()
        Dim i As Integer
        For i = 0 To licNo.Length - 1
            Dim ch As Char = licNo.Chars(i)
            If Array.IndexOf(invalid, ch) >= 0 Then
                sb.Append("_")
            ElseIf Char.IsWhiteSpace(ch) Then
                sb.Append("_")
            Else
                sb.Append(ch)
            End If
        Next

        Dim safeLic As String = sb.ToString().Trim("_"c)
        If safeLic = "" Then safeLic = "lic50"
        Return safeLic
    End Function

    Private Sub SaveSettingsFromUi()
        ' Writes the settings held since Load or the last Reset back to the store. No control
        ' values are copied into them here.
        _settingsStore.Save(_settings)
    End Sub

    Private Sub btnOpenOutputFolder_Click(sender As Object, e As EventArgs)
        Dim target As String = SafeTrim(txtDesktopOutput.Text)
        If target = "" Then Return

        Try
            ' If the text names an existing file, its folder is opened. Otherwise the text itself
            ' is tried as a folder. In mobile mode the box holds the temp copy, so the temp folder
            ' opens.
            Dim folder As String = If(IO.File.Exists(target), IO.Path.GetDirectoryName(target), target)
            If folder <> "" AndAlso IO.Directory.Exists(folder) Then
                Process.Start(folder)
            End If
        Catch
        End Try
    End Sub

    Private Sub btnCopyUrl_Click(sender As Object, e As EventArgs)
        ' The link box is empty until an upload succeeds, so copying is a no-op before that.
        If SafeTrim(txtMobileUrl.Text) = "" Then Return
        Try
            Clipboard.SetText(txtMobileUrl.Text)
            lblStatusValue.Text = "Mobile URL copied."
        Catch
        End Try
    End Sub

    Private Sub btnOpenUrl_Click(sender As Object, e As EventArgs)
        If SafeTrim(txtMobileUrl.Text) = "" Then Return
        Try
            ' The link is handed to the shell, which opens it with the default handler for the
            ' address.
            Process.Start(txtMobileUrl.Text)
        Catch
        End Try
    End Sub

    Private Sub btnReset_Click(sender As Object, e As EventArgs)
        ' Nothing is changed unless the user answers Yes.
        If MsgBox("Reset bulk contact export settings to default?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "PMS") <> MsgBoxResult.Yes Then Return

        ' Defaults are saved right away, so the reset lasts even if the form is closed without
        ' generating.
        _settings = BulkContactsSettings.CreateDefault()
        _settingsStore.Save(_settings)

        ' If Desktop was selected, checking Mobile runs ModeChanged. The status it sets is then
        ' replaced by "Ready" below.
        rdoMobile.Checked = True
        cmbFormat.SelectedItem = "VCF"
        cmbFilter.SelectedIndex = 0

        lblTotalValue.Text = "0"
        lblExportValue.Text = "0"
        lblSkippedValue.Text = "0"
        lblStatusValue.Text = "Ready"

        txtPreview.Text = ""
        txtDesktopOutput.Text = ""
        txtMobileUrl.Text = ""
        _lastGeneratedFile = ""
        _lastGeneratedUrl = ""
        ' The old image is dropped without being disposed, unlike in GenerateQr.
        picQr.Image = Nothing
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs)
        Close()
    End Sub

    ''' <summary>
    ''' Order of steps: lock the UI, save settings, read rows, prepare them on a worker thread, show
    ''' counts and preview, build the text, then export by mode. Any exception, including an upload
    ''' with no link, ends in the Catch with an error box, and Finally always unlocks the UI.
    ''' </summary>
    Private Async Sub btnGenerate_Click(sender As Object, e As EventArgs)
        Try
            SetBusy(True, "Reading party contacts...")
            SaveSettingsFromUi()

            ' The short await returns control to the message loop so the overlay can render before
            ' the database read, which runs on the UI thread.
            Await Task.Delay(60)
            Dim allRows As List(Of PartyContactRow) = ReadPartyContacts()

            SetBusy(True, "Preparing export data...")
            ' Only the in-memory filtering runs on the thread pool. The recordset has been fully
            ' read and closed by this point.
            Dim prepare As ContactPrepareResult = Await Task.Run(Function() PrepareContacts(allRows))
            Dim processedRows As List(Of PartyContactRow) = prepare.Processed
            Dim skippedRows As Integer = prepare.Skipped

            ' These three counts satisfy Total = Exported + Skipped.
            lblTotalValue.Text = allRows.Count.ToString()
            lblExportValue.Text = processedRows.Count.ToString()
            lblSkippedValue.Text = skippedRows.ToString()
            txtPreview.Text = BuildPreviewText(processedRows)

            Dim selectedFormat As String = SafeUpper(cmbFormat.Text, "CSV")
            Dim ext As String = If(selectedFormat = "VCF", ".vcf", ".csv")
            Dim safeLic As String = GetSafeRegistrationNo()
            ' For example, the prefix "AB_12_3" with VCF gives "AB_12_3_Contact.vcf". The same
            ' name is offered in the save dialog and used for the temp copy and the upload.
            Dim fileName As String = safeLic & "_Contact" & ext
            Dim outputText As String = If(selectedFormat = "VCF", BuildVcf(processedRows), BuildCsv(processedRows))

            If rdoDesktop.Checked Then
                ' The overlay is hidden and the controls re-enabled before the modal save dialog
                ' opens. The Finally block's second SetBusy(False) then has no further effect.
                SetBusy(False)
                GenerateDesktop(fileName, outputText)
            Else
                SetBusy(True, "Uploading and generating QR...")
                Await GenerateMobileAsync(fileName, outputText)
            End If
        Catch ex As Exception
            lblStatusValue.Text = "Error"
            MsgBox("Unable to generate contacts export." & vbCrLf & ex.Message, MsgBoxStyle.Critical, "PMS")
        Finally
            SetBusy(False)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the text to a temp file with the export's name, overwriting any earlier run with the
    ''' same name, then uploads that file. An empty result throws, which the Generate handler turns
    ''' into an error message. The link and QR are set only after a successful upload.
    ''' </summary>
    Private Async Function GenerateMobileAsync(fileName As String, outputText As String) As Task
        Dim tempPath As String = IO.Path.Combine(IO.Path.GetTempPath(), fileName)
        WriteExportFile(tempPath, outputText, fileName.EndsWith(".vcf", StringComparison.OrdinalIgnoreCase))
        _lastGeneratedFile = tempPath
        txtDesktopOutput.Text = tempPath

        Dim safeLic As String = GetSafeRegistrationNo()
        ' The content type follows the extension built in Generate, so a .vcf file is sent as
        ' text/vcard and anything else as text/csv.
        Dim contentType As String = If(fileName.EndsWith(".vcf", StringComparison.OrdinalIgnoreCase), "text/vcard", "text/csv")
        Dim uploadedUrl As String = Await UploadToBrilelioAsync(fileName, tempPath, safeLic, contentType)

        If String.IsNullOrWhiteSpace(uploadedUrl) Then
            Throw New Exception("Upload failed. Please check internet and try again.")
        End If

        _lastGeneratedUrl = uploadedUrl
        txtMobileUrl.Text = uploadedUrl
        GenerateQr(uploadedUrl)
        lblStatusValue.Text = "Mobile file created and QR ready."
    End Function

    ''' <summary>
    ''' Tries each endpoint in order and returns the first non-empty link parsed from a successful
    ''' response. A non-success status, a response with no link, or any exception moves on to the
    ''' next endpoint. When all have been tried, it returns "".
    ''' </summary>
    Private Async Function UploadToBrilelioAsync(fileName As String, localPath As String, licno As String, contentType As String) As Task(Of String)
        Dim apiUrls() As String = {"https://s.brilelio.example/FileUpload/Upload"}
        Dim uploadUrl As String

        For Each uploadUrl In apiUrls
            Try
                ' The file is reopened for each attempt because the stream is consumed by the
                ' request and disposed at the end of each loop pass.
                Using fs As New IO.FileStream(localPath, IO.FileMode.Open, IO.FileAccess.Read)
                    Using client As New Net.Http.HttpClient()
                        ' A 60-second limit per attempt. A timeout throws and is caught below like
                        ' any other failure.
                        client.Timeout = TimeSpan.FromSeconds(60)

                        Using content As New Net.Http.MultipartFormDataContent()
                            ' The folder name, file name, registration number and the three
                            ' overwrite flags are sent as plain form fields next to the file part.
                            content.Add(New Net.Http.StringContent("Contact"), "folderName")
                            content.Add(New Net.Http.StringContent(fileName), "fileName")
                            content.Add(New Net.Http.StringContent(licno), "licno")
                            content.Add(New Net.Http.StringContent("true"), "overwrite")
                            content.Add(New Net.Http.StringContent("true"), "replaceExisting")
                            content.Add(New Net.Http.StringContent("1"), "isoverwrite")

                            Dim fileContent As New Net.Http.StreamContent(fs)
                            fileContent.Headers.ContentType = New Net.Http.Headers.MediaTypeHeaderValue(contentType)
                            ' The file part carries the export's file name as its upload name and
                            ' the content type chosen by the caller.
                            content.Add(fileContent, "file", fileName)

                            ' The response is typed as Object, so the Content and
                            ' IsSuccessStatusCode accesses below are resolved at run time.
                            Dim response As Object = Await client.PostAsync(uploadUrl, content)
                            Dim body As String = Await response.Content.ReadAsStringAsync()
                            If response.IsSuccessStatusCode Then
                                Dim url As String = ParseUploadUrl(uploadUrl, body)
                                If url <> "" Then Return url
                            End If
                        End Using
                    End Using
                End Using
            Catch ex As Net.WebException
            Catch ex As IO.IOException
            Catch ex As Exception
            End Try
        Next

        Return ""
    End Function
End Class
