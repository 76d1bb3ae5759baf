' Runs a mail and SMS settings window in which one 787x432 panel at a time is placed at (41,44).
' The panel is chosen by a row of menu buttons; the active button is painted white and the rest
' light grey. Loading shows the compose view, captions the no-reply checkbox with the first
' company name, then runs the mail loading routines in a fixed sequence. Tag values from two grids
' are dragged into the subject, body and footer rich text boxes or into the template text box. The
' floating tag panels are hidden during a drag and shown again on drop. The save button acts
' according to the selected tab of SSTab1.
Imports System.IO
Imports System.Data.OleDb
Imports PMSWNET.com.telsavia
Partial Public Class JK_FormEmailSetting
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Report type picker on tab 2 of SSTab1; saving that tab is refused while its trimmed text is
    ''' empty.
    ''' </summary>
    Public WithEvents invoicetypeComboBox3 As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Caption is built at load time from the name column of the first company row.
    ''' </summary>
    Public WithEvents cbNoReply As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Made visible at load only when the authorisation PDF exists in the WArea folder; otherwise
    ''' it keeps its designer visibility.
    ''' </summary>
    Public WithEvents lblPDFFileName As System.Windows.Forms.LinkLabel
    ''' <summary>
    ''' Control that starts each tag drag with DoDragDrop; its three drag handlers are also attached
    ''' to the rich text boxes, so those boxes act as drop targets.
    ''' </summary>
    Private WithEvents txtMover As System.Windows.Forms.TextBox

    Private Sub JK_FormEmailSetting_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' With Resume Next, a failing step is skipped and loading goes on; for example, an empty
        ' company table makes Rows(0) throw, and the caption keeps its designer text.
        On Error Resume Next
        LabMenuTxt.Text = "Compose"

        pnlCompose.Location = New Point(41, 44)
        pnlCompose.Size = New Drawing.Size(787, 432)

        PnlSettings.Visible = False
        pnlCompose.Visible = True

        Dim dtAccountaute As New DataTable
        ' The Using block disposes the adapter; Fill opens and closes the connection itself, so
        ' nothing stays open afterwards.
        Using daAccountaute As New OleDb.OleDbDataAdapter("Select * from [company]", ADOStrcnn)
            daAccountaute.Fill(dtAccountaute)
        End Using
        cbNoReply.Text = "Acceptance To Use Of 'noreply@mailer.example' by " & dtAccountaute.Rows(0).Item("name").ToString
        Dim pdf As String = "MailAuthorisation.pdf"
        Dim Fl As String = WArea & "\" & pdf
        If File.Exists(Fl) Then
            lblPDFFileName.Visible = True
        End If

        ' These loaders run in this order on every load; JK_MailDefault gets three Nothing
        ' arguments, the same call the compose button makes.
        JK_LoadMailTag261113()
        JK_AddMailShortCode()
        JK_mailsetting()
        JK_mailsettingForReport()
        JK_getmailsetting()
        JK_MailDefault(Nothing, Nothing, Nothing)
        ' Menu highlight rule: the button of the visible panel is white and every other button is
        ' RGB 242,242,242.
        mbtnTemplates.BackColor = Color.FromArgb(242, 242, 242)
        mbtnContainer.BackColor = Color.FromArgb(242, 242, 242)
        mbtnCompose.BackColor = Color.White
        mbtnHistory.BackColor = Color.FromArgb(242, 242, 242)
        mbtnSettings.BackColor = Color.FromArgb(242, 242, 242)
        Text6.Focus()

    End Sub
    ''' <summary>
    ''' Repeats the compose layout from loading but hides all four other panels, since any of them
    ''' may be showing; only JK_MailDefault is rerun, not the settings loaders.
    ''' </summary>
    Private Sub mbtnCompose_Click(sender As Object, e As EventArgs) Handles mbtnCompose.Click
        On Error Resume Next
        LabMenuTxt.Text = "Compose"

        pnlCompose.Location = New Point(41, 44)
        pnlCompose.Size = New Drawing.Size(787, 432)

        PnlTemplate.Visible = False
        PnlSettings.Visible = False
        pnlContainer.Visible = False
        pnlHistory.Visible = False
        pnlCompose.Visible = True

        JK_MailDefault(Nothing, Nothing, Nothing)
        mbtnTemplates.BackColor = Color.FromArgb(242, 242, 242)
        mbtnContainer.BackColor = Color.FromArgb(242, 242, 242)
        mbtnCompose.BackColor = Color.White
        mbtnHistory.BackColor = Color.FromArgb(242, 242, 242)
        mbtnSettings.BackColor = Color.FromArgb(242, 242, 242)
        Text6.Focus()
    End Sub
    ''' <summary>
    ''' The container list is reloaded with JK_LoadMailContainer on every click, so the grid
    ''' reflects the data at that moment.
    ''' </summary>
    Private Sub mbtnContainer_Click(sender As Object, e As EventArgs) Handles mbtnContainer.Click
        On Error Resume Next

        LabMenuTxt.Text = "Container"

        PnlTemplate.Visible = False
        PnlSettings.Visible = False
        pnlCompose.Visible = False
        pnlHistory.Visible = False

        pnlContainer.Location = New Point(41, 44)
        pnlContainer.Size = New Drawing.Size(787, 432)
        pnlContainer.Visible = True

        mbtnTemplates.BackColor = Color.FromArgb(242, 242, 242)
        mbtnContainer.BackColor = Color.White
        mbtnCompose.BackColor = Color.FromArgb(242, 242, 242)
        mbtnHistory.BackColor = Color.FromArgb(242, 242, 242)
        mbtnSettings.BackColor = Color.FromArgb(242, 242, 242)

        JK_LoadMailContainer()
        DataGridView4.Focus()
    End Sub
    ''' <summary>
    ''' Shows the template panel and reloads its list through JK_LoadTemplate each time it is
    ''' opened.
    ''' </summary>
    Private Sub btnTemplates_Click(sender As Object, e As EventArgs)
        On Error Resume Next

        LabMenuTxt.Text = "Templates"

        PnlTemplate.Location = New Point(41, 44)
        PnlTemplate.Size = New Drawing.Size(787, 432)

        PnlSettings.Visible = False
        pnlCompose.Visible = False
        pnlContainer.Visible = False
        pnlHistory.Visible = False
        PnlTemplate.Visible = True

        mbtnTemplates.BackColor = Color.White
        mbtnContainer.BackColor = Color.FromArgb(242, 242, 242)
        mbtnCompose.BackColor = Color.FromArgb(242, 242, 242)
        mbtnHistory.BackColor = Color.FromArgb(242, 242, 242)
        mbtnSettings.BackColor = Color.FromArgb(242, 242, 242)

        JK_LoadTemplate()
    End Sub
    ''' <summary>
    ''' Opens the settings panel on tab index 1 (the invoice-type tab) and reloads the selectable
    ''' templates before focusing the invoice type box.
    ''' </summary>
    Private Sub btnSettings_Click(sender As Object, e As EventArgs)
        On Error Resume Next

        LabMenuTxt.Text = "Settings"

        PnlSettings.Location = New Point(41, 44)
        PnlSettings.Size = New Drawing.Size(787, 432)

        pnlCompose.Visible = False
        PnlTemplate.Visible = False
        pnlContainer.Visible = False
        pnlHistory.Visible = False
        PnlSettings.Visible = True

        mbtnTemplates.BackColor = Color.FromArgb(242, 242, 242)
        mbtnContainer.BackColor = Color.FromArgb(242, 242, 242)
        mbtnCompose.BackColor = Color.FromArgb(242, 242, 242)
        mbtnHistory.BackColor = Color.FromArgb(242, 242, 242)
        mbtnSettings.BackColor = Color.White

        JK_LoadSelTemplate()
        SSTab1.SelectedIndex = 1
        invoicetypeComboBox.Focus()
    End Sub
    ''' <summary>
    ''' The history panel has no loader here; it is only shown, and the From date picker gets focus.
    ''' </summary>
    Private Sub btnHistory_Click(sender As Object, e As EventArgs)
        On Error Resume Next

        LabMenuTxt.Text = "History"

        pnlHistory.Location = New Point(41, 44)
        pnlHistory.Size = New Drawing.Size(787, 432)

        PnlSettings.Visible = False
        pnlCompose.Visible = False
        pnlContainer.Visible = False
        PnlTemplate.Visible = False
        pnlHistory.Visible = True

        mbtnTemplates.BackColor = Color.FromArgb(242, 242, 242)
        mbtnContainer.BackColor = Color.FromArgb(242, 242, 242)
        mbtnCompose.BackColor = Color.FromArgb(242, 242, 242)
        mbtnHistory.BackColor = Color.White
        mbtnSettings.BackColor = Color.FromArgb(242, 242, 242)
        dtFromDate.Focus()
    End Sub
    ''' <summary>
    ''' Checks, in order, internet access, a non-empty RegistrationNo and then the web service
    ''' answer before opening the recharge page.
    ''' </summary>
    Private Sub btnRecharge_Click(sender As Object, e As EventArgs)
        On Error Resume Next
        ' jkIsConnectedIntx returning 1 is treated as connected; any other value shows the
        ' no-internet message.
        If jkIsConnectedIntx() = 1 Then
            If RegistrationNo = "" Then
                MsgBox("Registration No. Not Found !", MsgBoxStyle.Information)
            Else
                Dim SMSRes As String = String.Empty
                Dim SMSMsg As String = String.Empty
                Dim pmsWS As New com.telsavia.pmsWebService
                ' Sends the registration number, today's date formatted dd/MM/yyyy and True; the
                ' reply is compared as exact text.
                SMSRes = pmsWS.ValidateSmsActivationService(RegistrationNo, Format(Today, "dd/MM/yyyy"), True)
                ' Three outcomes: "LICEXPIRED" reports an expired licence, "OK" opens the payment
                ' page, and any other reply says SMS is not activated.
                If SMSRes = "LICEXPIRED" Then
                    MsgBox("Your license " & RegistrationNo & " has been expired.!" & vbCr &
                               "For details, you may contact to PMS Central Support.", MsgBoxStyle.Information, "PMS SMS Recharge")
                Else
                    If SMSRes = "OK" Then
                        ' The registration number is appended as the Lic query value of the
                        ' recharge payment page opened through NavigateWebUrljk.
                        NavigateWebUrljk("http://payments.example/fl/BuyerInfoPay.aspx?source=Recharge&Activation=N&SType='sms'&Lic=" & RegistrationNo, "")
                    Else
                        MsgBox("SMS facility is not activated in your software !" & vbCr &
                                "For SMS activation, click on Activation Menu.", MsgBoxStyle.Information, "PMS SMS Recharge")
                    End If
                End If
            End If
        Else
            MsgBox("Internet Not available", MsgBoxStyle.SystemModal, "PMS")
        End If
    End Sub
    ''' <summary>
    ''' Saves according to the selected tab: 0 stores the mail/SMS acceptance, 1 the invoice mail
    ''' settings, 2 the report mail settings; any other index does nothing.
    ''' </summary>
    Private Sub btnSetSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetSave.Click
        On Error Resume Next
        If SSTab1.SelectedIndex = 0 Then
            JK_MailSMSAccept()
            MsgBox("Mail Setting has been saved successfully!", MsgBoxStyle.Information, "PMS MAIL/SMS")
        ElseIf SSTab1.SelectedIndex = 1 Then
            ' Blank or whitespace-only invoice type stops the save and returns focus to the box.
            If invoicetypeComboBox.Text.Trim.Length = 0 Then
                MsgBox("Select invoice type.", MsgBoxStyle.Information)
                invoicetypeComboBox.Focus()
                Exit Sub
            End If
            JK_Savemailsetting()
        ElseIf SSTab1.SelectedIndex = 2 Then
            If invoicetypeComboBox3.Text.Trim.Length = 0 Then
                MsgBox("Enter Report type.", MsgBoxStyle.Information)
                invoicetypeComboBox3.Focus()
                Exit Sub
            End If
            JK_SavemailsettingForReport()
            ' Reloads the report settings after saving, so the tab shows what was just stored.
            JK_mailsettingForReport()
        End If
    End Sub
    ''' <summary>
    ''' The window class style is ORed with cs_dropshadow when the form's window is created, so the
    ''' form is created with that class style added.
    ''' </summary>
    Protected Overrides ReadOnly Property CreateParams() As CreateParams
        Get
            Dim cp As CreateParams = MyBase.CreateParams
            cp.ClassStyle = cp.ClassStyle Or cs_dropshadow
            Return cp
        End Get
    End Property
    ''' <summary>
    ''' Toggles the tag panel flp; the link image shows plus while the panel is hidden and minus
    ''' while it is open. BringToFront lets the panel overlay the compose controls.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        On Error Resume Next
        If flp.Visible Then
            LinkLabel1.Image = My.Resources.sms_plus
            flp.Visible = False
        Else
            LinkLabel1.Image = My.Resources.sms_minus
            flp.Visible = True
            flp.BringToFront()
        End If
    End Sub
    ''' <summary>
    ''' Character 13 (Enter) commits the edited grid row through JK_UpdateRecordFromGrid.
    ''' </summary>
    Private Sub dgSmsMgtPhNoSetting_KeyPress(sender As Object, e As KeyPressEventArgs)
        On Error Resume Next
        If Asc(e.KeyChar) = 13 Then
            JK_UpdateRecordFromGrid()
        End If
    End Sub
    Private Sub Text18_TextChanged(eventSender As Object, eventArgs As EventArgs)
        On Error Resume Next
    End Sub
    Private Sub Text18_KeyDown(eventSender As Object, eventArgs As KeyEventArgs)
        On Error Resume Next
        ' Key handling is passed to DateFormatDll.Module1.Keyb, the same helper Button2_KeyDown
        ' uses.
        DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    Private Sub Text18_Validating(eventSender As Object, eventArgs As System.ComponentModel.CancelEventArgs)
        ' Cancel is read and written back unchanged, so validation never blocks leaving the box.
        Dim Cancel As Boolean = eventArgs.Cancel
        On Error Resume Next
        eventArgs.Cancel = Cancel
    End Sub
    ''' <summary>
    ''' Drop target for the subject, body and footer rich text boxes, wired up in the grid MouseDown
    ''' handlers.
    ''' </summary>
    Private Sub txtMover_DragDrop(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles txtMover.DragDrop
        On Error Resume Next

        ' Tag "1" marks a panel that DragEnter hid; clearing it means a later drop will not reopen
        ' a panel the user closed.
        If flp.Tag = "1" Then
            flp.Tag = ""
            flp.Visible = True
        End If
        If flp2.Tag = "1" Then
            flp2.Tag = ""
            flp2.Visible = True
        End If

        ' sender is used late-bound as Object here, which relies on Option Strict being off.
        If e.Data.GetDataPresent(DataFormats.StringFormat) Then
            Dim st As String = String.Empty
            sender.SelectedText = st
            sender.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Starts a tag drag from dgSMSTag on a left press while the current cell is in column 0.
    ''' </summary>
    Private Sub dgSMSTag_MouseDown(sender As Object, e As MouseEventArgs) Handles dgSMSTag.MouseDown
        On Error Resume Next

        If e.Button = MouseButtons.Left And dgSMSTag.CurrentCell.ColumnIndex = 0 Then
            ' The hit test makes the cell under the pointer current, so the dragged value comes
            ' from that cell.
            Dim dgvHti As DataGridView.HitTestInfo = dgSMSTag.HitTest(e.X, e.Y)
            If dgvHti.Type = DataGridViewHitTestType.Cell Then
                dgSMSTag.CurrentCell = dgSMSTag(dgvHti.ColumnIndex, dgvHti.RowIndex)

            End If

            ' Removing before adding keeps exactly one subscription per event; without it each
            ' press would add another handler, and one drop would run several times.
            RemoveHandler subjectRichTextBox.DragOver, AddressOf txtMover_DragOver
            AddHandler subjectRichTextBox.DragOver, AddressOf txtMover_DragOver
            RemoveHandler subjectRichTextBox.DragEnter, AddressOf txtMover_DragEnter
            AddHandler subjectRichTextBox.DragEnter, AddressOf txtMover_DragEnter
            RemoveHandler subjectRichTextBox.DragDrop, AddressOf txtMover_DragDrop
            AddHandler subjectRichTextBox.DragDrop, AddressOf txtMover_DragDrop

            ' AllowDrop must be True, or the rich text box raises no drag events at all.
            subjectRichTextBox.AllowDrop = True

            RemoveHandler matterRichTextBox.DragOver, AddressOf txtMover_DragOver
            AddHandler matterRichTextBox.DragOver, AddressOf txtMover_DragOver
            RemoveHandler matterRichTextBox.DragEnter, AddressOf txtMover_DragEnter
            AddHandler matterRichTextBox.DragEnter, AddressOf txtMover_DragEnter
            RemoveHandler matterRichTextBox.DragDrop, AddressOf txtMover_DragDrop
            AddHandler matterRichTextBox.DragDrop, AddressOf txtMover_DragDrop

            matterRichTextBox.AllowDrop = True

            RemoveHandler footerRichTextBox.DragOver, AddressOf txtMover_DragOver
            AddHandler footerRichTextBox.DragOver, AddressOf txtMover_DragOver
            RemoveHandler footerRichTextBox.DragEnter, AddressOf txtMover_DragEnter
            AddHandler footerRichTextBox.DragEnter, AddressOf txtMover_DragEnter
            RemoveHandler footerRichTextBox.DragDrop, AddressOf txtMover_DragDrop
            AddHandler footerRichTextBox.DragDrop, AddressOf txtMover_DragDrop

            footerRichTextBox.AllowDrop = True
            Dim cellvalue As String = String.Empty
            ' If the cell value is Nothing, ToString throws, Resume Next skips the line, and the
            ' drag carries an empty string.
            cellvalue = dgSMSTag.CurrentCell.Value.ToString()

            ' DoDragDrop blocks until the drop or cancel; the target may take the text as copy or
            ' move.
            txtMover.DoDragDrop((cellvalue).ToString(), DragDropEffects.Copy Or DragDropEffects.Move)
        End If
    End Sub
    ''' <summary>
    ''' Accepts only string data; visible tag panels are hidden and marked with Tag "1" so DragDrop
    ''' can show them again.
    ''' </summary>
    Private Sub txtMover_DragEnter(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles txtMover.DragEnter
        If e.Data.GetDataPresent(DataFormats.StringFormat) Then
            txtMover = CType(sender, TextBox)
            e.Effect = DragDropEffects.Copy Or DragDropEffects.Move

            If flp.Visible = True Then
                flp.Tag = "1"
                flp.Visible = False
            End If
            If flp2.Visible = True Then
                flp2.Tag = "1"
                flp2.Visible = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Moves the caret under the pointer while dragging. For example, a pointer over character
    ''' index 4 puts the caret at 5, just after that character, with an empty selection. Refresh and
    ''' Focus keep the caret visible as it moves.
    ''' </summary>
    Private Sub txtMover_DragOver(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles txtMover.DragOver
        Dim pt As Point = sender.PointToClient(Cursor.Position)
        Dim cursorloc As Integer = sender.GetCharIndexFromPosition(pt)
        e.Effect = DragDropEffects.Move Or DragDropEffects.Copy

        cursorloc = cursorloc + 1
        sender.SelectionStart = cursorloc
        sender.SelectionLength = 0

        sender.Refresh()
        sender.Focus()
    End Sub
    ''' <summary>
    ''' The source grid itself accepts string drags, so the copy/move cursor shows while the pointer
    ''' is still over it.
    ''' </summary>
    Private Sub dgSMSTag_DragEnter(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles dgSMSTag.DragEnter
        If e.Data.GetDataPresent(DataFormats.StringFormat) Then
            e.Effect = DragDropEffects.Move Or DragDropEffects.Copy
        End If
    End Sub
    Private Sub dgSMSTag_DragOver(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles dgSMSTag.DragOver
        If e.Data.GetDataPresent(DataFormats.StringFormat) Then
            e.Effect = DragDropEffects.Move Or DragDropEffects.Copy

        End If
    End Sub
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        On Error Resume Next
        Me.Close()
    End Sub
    ''' <summary>
    ''' Toggles the template tag panel flp1 at a fixed position and size; when it closes, focus goes
    ''' back to TxtContent if that box is visible.
    ''' </summary>
    Private Sub LinkLabel3_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel3.LinkClicked
        On Error Resume Next
        If flp1.Visible Then
            flp1.Visible = False
            LinkLabel3.Image = My.Resources.sms_plus
            If TxtContent.Visible Then TxtContent.Focus()
        Else
            LinkLabel3.Image = My.Resources.sms_minus
            flp1.Location = New Point(476, 39)
            flp1.Size = New Drawing.Size(171, 170)
            flp1.Visible = True
            flp1.BringToFront()
        End If
    End Sub
    ''' <summary>
    ''' Same acceptance rule as dgSMSTag, for the second tag grid.
    ''' </summary>
    Private Sub DataGridView1_DragEnter(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles DataGridView1.DragEnter
        If e.Data.GetDataPresent(DataFormats.StringFormat) Then
            e.Effect = DragDropEffects.Move Or DragDropEffects.Copy
        End If
    End Sub
    Private Sub DataGridView1_DragOver(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles DataGridView1.DragOver
        If e.Data.GetDataPresent(DataFormats.StringFormat) Then
            e.Effect = DragDropEffects.Move Or DragDropEffects.Copy
        End If
    End Sub
    ''' <summary>
    ''' Same drag start as dgSMSTag_MouseDown, with DataGridView1 as the source. The targets are
    ''' still the three rich text boxes; TxtContent has its own drop handlers.
    ''' </summary>
    Private Sub DataGridView1_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDown
        On Error Resume Next

        If e.Button = MouseButtons.Left And DataGridView1.CurrentCell.ColumnIndex = 0 Then
            Dim dgvHti As DataGridView.HitTestInfo = DataGridView1.HitTest(e.X, e.Y)
            If dgvHti.Type = DataGridViewHitTestType.Cell Then
                DataGridView1.CurrentCell = DataGridView1(dgvHti.ColumnIndex, dgvHti.RowIndex)
            End If

            RemoveHandler subjectRichTextBox.DragOver, AddressOf txtMover_DragOver
            AddHandler subjectRichTextBox.DragOver, AddressOf txtMover_DragOver
            RemoveHandler subjectRichTextBox.DragEnter, AddressOf txtMover_DragEnter
            AddHandler subjectRichTextBox.DragEnter, AddressOf txtMover_DragEnter
            RemoveHandler subjectRichTextBox.DragDrop, AddressOf txtMover_DragDrop
            AddHandler subjectRichTextBox.DragDrop, AddressOf txtMover_DragDrop

            subjectRichTextBox.AllowDrop = True

            RemoveHandler matterRichTextBox.DragOver, AddressOf txtMover_DragOver
            AddHandler matterRichTextBox.DragOver, AddressOf txtMover_DragOver
            RemoveHandler matterRichTextBox.DragEnter, AddressOf txtMover_DragEnter
            AddHandler matterRichTextBox.DragEnter, AddressOf txtMover_DragEnter
            RemoveHandler matterRichTextBox.DragDrop, AddressOf txtMover_DragDrop
            AddHandler matterRichTextBox.DragDrop, AddressOf txtMover_DragDrop

            matterRichTextBox.AllowDrop = True

            RemoveHandler footerRichTextBox.DragOver, AddressOf txtMover_DragOver
            AddHandler footerRichTextBox.DragOver, AddressOf txtMover_DragOver
            RemoveHandler footerRichTextBox.DragEnter, AddressOf txtMover_DragEnter
            AddHandler footerRichTextBox.DragEnter, AddressOf txtMover_DragEnter
            RemoveHandler footerRichTextBox.DragDrop, AddressOf txtMover_DragDrop
            AddHandler footerRichTextBox.DragDrop, AddressOf txtMover_DragDrop

            footerRichTextBox.AllowDrop = True
            Dim cellvalue As String = String.Empty
            cellvalue = DataGridView1.CurrentCell.Value.ToString()

            txtMover.DoDragDrop((cellvalue).ToString(), DragDropEffects.Copy Or DragDropEffects.Move)
        End If
    End Sub
    ''' <summary>
    ''' The selection colour shows only while the grid has focus; LostFocus resets it to white,
    ''' which hides the selection.
    ''' </summary>
    Private Sub DataGridView1_GotFocus(sender As Object, e As EventArgs) Handles DataGridView1.GotFocus
        On Error Resume Next
        DataGridView1.RowsDefaultCellStyle.SelectionBackColor = Color.FromArgb(194, 224, 255)
    End Sub
    Private Sub DataGridView1_LostFocus(sender As Object, e As EventArgs) Handles DataGridView1.LostFocus
        On Error Resume Next
        DataGridView1.RowsDefaultCellStyle.SelectionBackColor = Color.White
    End Sub
    ''' <summary>
    ''' Counter shows current length against MaxLength; for example, 12 characters with MaxLength
    ''' 160 gives "Char: 12/160".
    ''' </summary>
    Private Sub TxtContent_TextChanged(eventSender As Object, eventArgs As EventArgs) Handles TxtContent.TextChanged
        On Error Resume Next
        Label8.Text = "Char: " & Len(TxtContent.Text) & "/" & TxtContent.MaxLength
    End Sub
    ''' <summary>
    ''' The dropped string replaces the selection at the caret that DragOver placed. flp1, hidden on
    ''' DragEnter, is shown again whether or not it was open before.
    ''' </summary>
    Private Sub TxtContent_DragDrop(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles TxtContent.DragDrop
        On Error Resume Next
        If e.Data.GetDataPresent(DataFormats.StringFormat) Then
            Dim st As String
            st = e.Data.GetData(DataFormats.StringFormat)
            TxtContent.SelectedText = st
            flp1.Visible = True
            TxtContent.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Hides flp1 during the drag; TxtContent_DragDrop brings it back.
    ''' </summary>
    Private Sub TxtContent_DragEnter(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles TxtContent.DragEnter
        If e.Data.GetDataPresent(DataFormats.StringFormat) Then
            e.Effect = DragDropEffects.Move Or DragDropEffects.Copy
            flp1.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Same caret tracking as txtMover_DragOver, bound directly to TxtContent, so the text goes in
    ''' just after the character under the pointer.
    ''' </summary>
    Private Sub TxtContent_DragOver(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles TxtContent.DragOver
        Dim pt As Point = TxtContent.PointToClient(Cursor.Position)
        Dim cursorloc As Integer = TxtContent.GetCharIndexFromPosition(pt)
        cursorloc = cursorloc + 1
        TxtContent.SelectionStart = cursorloc
        TxtContent.SelectionLength = 0

        TxtContent.Refresh()
        TxtContent.Focus()
    End Sub
    ''' <summary>
    ''' Recomputes the same counter as TextChanged when the box gains focus.
    ''' </summary>
    Private Sub TxtContent_Enter(eventSender As Object, eventArgs As EventArgs) Handles TxtContent.Enter
        Label8.Text = "Char: " & Len(TxtContent.Text) & "/" & TxtContent.MaxLength
    End Sub
    ''' <summary>
    ''' Toggles the add-template panel; hiding it also re-enables PnlTemplate, while showing it
    ''' refreshes the character counter and focuses the name box.
    ''' </summary>
    Private Sub NewTemplateToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NewTemplateToolStripMenuItem.Click
        On Error Resume Next
        If pnlAddTemplate.Visible Then
            pnlAddTemplate.Visible = False
            PnlTemplate.Enabled = True
        Else
            pnlAddTemplate.Location = New Point(48, 119)
            pnlAddTemplate.Size = New Drawing.Size(675, 217)
            pnlAddTemplate.Visible = True

            Label8.Text = "Char: " & Len(TxtContent.Text) & "/" & TxtContent.MaxLength
            pnlAddTemplate.BringToFront()
            txtname.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Cancels adding a template: the panel is hidden, both inputs are cleared and focus returns to
    ''' the template grid.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        On Error Resume Next
        pnlAddTemplate.Visible = False
        txtname.Text = ""
        TxtContent.Text = ""
        DataGridView3.Focus()
    End Sub
    ''' <summary>
    ''' Escape moves focus to Button2 when the content is empty after removing CR+LF pairs and
    ''' trimming, otherwise to Button3. For example, "  " &amp; vbCrLf &amp; " " counts as empty.
    ''' </summary>
    Private Sub txtname_KeyDown(sender As Object, e As KeyEventArgs) Handles txtname.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Escape Then
            If TxtContent.Text.Replace(vbCrLf, "").Trim = "" Then
                Button2.Focus()
            Else
                Button3.Focus()
            End If
        End If
    End Sub
    Private Sub txtname_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtname.KeyPress
        On Error Resume Next
        ' Every typed character is passed to DateFormatDll.Module1.KeyF before the box handles it.
        DateFormatDll.Module1.KeyF(e)
    End Sub
    ''' <summary>
    ''' Same Escape rule as txtname_KeyDown, so both inputs of the add panel behave alike.
    ''' </summary>
    Private Sub TxtContent_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtContent.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Escape Then
            If TxtContent.Text.Replace(vbCrLf, "").Trim = "" Then
                Button2.Focus()
            Else
                Button3.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Escape on Button2 sends focus back to the name box; the key still goes on to Keyb
    ''' afterwards.
    ''' </summary>
    Private Sub Button2_KeyDown(sender As Object, e As KeyEventArgs) Handles Button2.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Escape Then
            txtname.Focus()
        End If

        DateFormatDll.Module1.Keyb(e)
    End Sub
End Class
