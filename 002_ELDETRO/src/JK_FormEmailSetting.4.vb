' Handles events for a form that configures outgoing mail and SMS templates. Most text boxes and
' checkboxes pass keystrokes to the shared KeyF (KeyPress) and Keyb (KeyDown) helpers, and many
' text boxes select all their text when they get focus. Combo boxes move focus with Enter in a
' fixed order: invoice type, mail option, record name, subject. Picking one of the preset SMTP
' hosts fills in the matching incoming host in Text25, the Check2 state and the port in Text2. A
' menu command fetches an XML template file over HTTP when the remote file is larger than the
' local copy, inserts each template whose name is not yet in the smsTemplate table, and then
' reloads the template list.
Option Strict Off
Option Explicit On

Imports System.Management
Imports Microsoft.VisualBasic.Compatibility
Imports System
Imports System.IO
Imports System.Xml
Imports Microsoft.Office.Interop
Imports System.Data.OleDb
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports AxMSHierarchicalFlexGridLib
Imports DateFormatDll

Partial Public Class JK_FormEmailSetting
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Hides chkdgv4 once the grid is scrolled horizontally away from its left edge, and shows it
    ''' again when the offset returns to 0. Vertical scrolling never changes it.
    ''' </summary>
    Private Sub DataGridView4_Scroll(sender As Object, e As ScrollEventArgs) Handles DataGridView4.Scroll
        If e.ScrollOrientation = ScrollOrientation.HorizontalScroll Then

            If e.NewValue > 0 Then
                chkdgv4.Visible = False

            Else
                chkdgv4.Visible = True
            End If

        End If
    End Sub

    ''' <summary>
    ''' Downloads the template file if it has grown, then adds only the template names that are not
    ''' already stored. Existing rows are never changed.
    ''' </summary>
    Private Sub DownloadToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DownloadToolStripMenuItem.Click
        Dim THCONNECTION As OleDbConnection
        Try

            ' A result of 0 only shows a message. Execution still goes on to the HEAD request
            ' below, and that request leaves silently if it fails.
            If jkIsConnectedIntx() = 0 Then
                MsgBox("Internet Not available", MsgBoxStyle.SystemModal, "PMS")

            End If


        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "PMS")
        End Try

        Try
            ' Local copy under the application folder. Its byte length is the baseline that the
            ' remote size is compared with.
            Dim tmpFilePath As String = My.Application.Info.DirectoryPath + "\OPERATION\SMSMAIL\smsTemplateUpdater.xml"
            Dim remoteFilePath As String = "http://updates.example/db/smsTemplateUpdater.xml"
            Dim fileSize As Integer = 0
            ' With no local file the size stays 0, so any remote file with a positive length is
            ' downloaded.
            If System.IO.File.Exists(tmpFilePath) Then
                fileSize = System.IO.File.ReadAllBytes(tmpFilePath).Length
            End If
            Try
                Dim wrq As Net.WebRequest
                Dim wrs As Object
                wrq = Net.HttpWebRequest.Create(remoteFilePath)
                ' A HEAD request returns only headers, so ContentLength gives the remote size
                ' without moving the body. Example: local 2048 bytes and remote 2048 means up to
                ' date; remote 2100 means download. A changed file of equal or smaller size also
                ' counts as up to date.
                wrq.Method = "HEAD"
                wrs = wrq.GetResponse
                ' wrs is typed Object, so ContentLength and Close are resolved at run time, which
                ' Option Strict Off permits.
                If wrs.ContentLength <= fileSize Then
                    wrs.Close()
                    MsgBox("Template is up-to-date.", MsgBoxStyle.Information, "PMS")
                    Exit Sub
                Else
                    wrs.Close()

                End If

            Catch ex As Exception
                ' Any failure of the size check, such as no network or an HTTP error, ends the
                ' command with no message.
                Exit Sub
            End Try

            Dim client As Net.WebClient = New Net.WebClient()
            Dim url As Uri = New Uri(remoteFilePath)
            ' The download overwrites the local copy. The loop spins until IsBusy turns False, so
            ' the XML reader below opens only the finished file.
            client.DownloadFileAsync(url, tmpFilePath)
            While client.IsBusy = True
            End While

            Dim sno1 As Integer = -1
            Dim sn As Integer = 0

            ' Loads every existing template name into a DataView sorted on Name, so that Find can
            ' look up each XML element name by that sort key.
            Dim tbl As DataTable = New DataTable()
            THCONNECTION = New OleDbConnection(ADOStrcnn4)
            THCONNECTION.Open()
            Dim dadadap As OleDbDataAdapter
            dadadap = New OleDbDataAdapter("select [name] from smsTemplate", THCONNECTION)
            dadadap.Fill(tbl)
            dadadap.Dispose()
            Dim dataView As DataView = tbl.DefaultView
            dataView.Sort = "Name"

            Dim xmltxtrdr As XmlReader
            ' Setting XmlResolver to Nothing stops the reader from fetching external resources
            ' such as DTDs that the file might reference.
            xmltxtrdr = New XmlTextReader(tmpFilePath) With {.XmlResolver = Nothing}
            Dim cct As OleDbCommand
            While xmltxtrdr.Read()
                Select Case xmltxtrdr.NodeType
                    Case XmlNodeType.Element

                        ' The container elements "updater" and "version" are skipped, compared
                        ' case-insensitively. Continue While only moves to the next node, so the
                        ' elements nested inside them are still read.
                        If xmltxtrdr.Name.ToString.ToLower = "updater" Or xmltxtrdr.Name.ToString.ToLower = "version" Then
                            Continue While
                        End If
                        Dim rec As String = xmltxtrdr.Name.ToString
                        ' ReadInnerXml returns the element's content as text and moves past its
                        ' end tag, so the next Read reaches the following sibling. The markers are
                        ' then turned into angle brackets; for example "Dear ##b@@" becomes "Dear
                        ' <b>".
                        Dim val As String = xmltxtrdr.ReadInnerXml().ToString
                        val = Replace(val, "##", "<")
                        val = Replace(val, "@@", ">")

                        ' The element name as written in the XML is the template name. Rows
                        ' inserted here are not added to dataView, so a name that appears twice in
                        ' the file is inserted once for each occurrence.
                        sno1 = dataView.Find(rec)
                        If sno1 = -1 Then
                            ' The new Sno is the largest existing Sno plus 1, or 1 when the table
                            ' is empty because iif maps a null max to 0. Example: a max of 7 gives
                            ' 8.
                            cct = New OleDbCommand("select iif(isnull(max(sno)),0,max(sno)) +1 from smsTemplate", THCONNECTION)
                            sn = cct.ExecuteScalar()
                            cct.Dispose()
                            ' OleDb placeholders are positional, so the four parameters must be
                            ' added in the same order as the columns. The @ names do not affect
                            ' binding.
                            cct = New OleDbCommand("insert into smsTemplate(Sno,Name,Content,MdDate)values(?,?,?,?)", THCONNECTION)
                            cct.Parameters.AddWithValue("@Sno", sn)
                            cct.Parameters.AddWithValue("@Name", rec)
                            cct.Parameters.AddWithValue("@Content", val)
                            ' MdDate is stored as text, using the current culture's date and time
                            ' format.
                            cct.Parameters.AddWithValue("@MdDate", CStr(Date.Now))
                            cct.ExecuteNonQuery()
                            cct.Dispose()
                        End If
                End Select
            End While
            THCONNECTION.Dispose()

            ' Runs only after every element has been processed and the connection is disposed.
            JK_LoadTemplate()

            MsgBox("Templates downloaded successfully.", MsgBoxStyle.Information, "PMS")

        Catch ex As Exception
            THCONNECTION.Dispose()
            MsgBox(ex.Message, MsgBoxStyle.Information, "PMS")
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Key handling for the date pickers goes to the shared KeyF and Keyb helpers. On Error Resume
    ''' Next keeps any error they raise from reaching the user.
    ''' </summary>
    Private Sub dtFromDate_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dtFromDate.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub dtFromDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dtFromDate.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub
    Private Sub cbOrderBy_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbOrderBy.SelectedIndexChanged

    End Sub

    Private Sub cbOrderBy_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cbOrderBy.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub dtToDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtToDate.ValueChanged
    End Sub

    Private Sub dtToDate_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dtToDate.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub
    Private Sub dtToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dtToDate.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub


    ''' <summary>
    ''' Shows column 1 as day/month/year with a 12-hour clock; for example a time of 14:05:09
    ''' displays as 02:05:09 PM. A DBNull or any value CDate cannot convert throws, is caught, and
    ''' stays unformatted.
    ''' </summary>
    Private Sub DataGridView2_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles DataGridView2.CellFormatting

        Try
            If e.ColumnIndex = 1 Then
                If e.Value Is Nothing Then
                Else
                    e.Value = Format(CDate(e.Value), "dd/MM/yyyy hh:mm:ss tt")
                End If
            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub Text6_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text6.TextChanged
        On Error Resume Next
    End Sub

    ''' <summary>
    ''' Double-clicking hands Text6 to PMSModMailSMS.AddEmailFromParty, the same routine Enter uses
    ''' when the box is blank.
    ''' </summary>
    Private Sub Text6_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text6.DoubleClick
        On Error Resume Next
        PMSModMailSMS.AddEmailFromParty(Text6)

    End Sub

    Private Sub Text6_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text6.Enter
        On Error Resume Next
        Text6.SelectAll()
    End Sub

    Private Sub Text6_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text6.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
        ' On Escape, focus jumps to Command7 if Text20 is blank or if Sk_Strvalidate returns True
        ' for Text6/Text5 against the district columns.
        If (eventArgs.KeyCode = System.Windows.Forms.Keys.Escape) Then
            Dim bval As Boolean
            Dim rval As Boolean
            bval = Text20.Text.Trim() = ""
            rval = Sk_Strvalidate(Text6, Text5, "districtno", "districtname", "district", G_Con, "")
            If bval = True Or rval = True Then
                Command7.Focus()
            End If
        End If
    End Sub

    Private Sub Text6_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text6.KeyPress
        On Error Resume Next
        ' Uppercase A–Z (codes 65–90) is lowercased as it is typed; for example 'A' (65) becomes
        ' 'a'. Enter on a blank box opens the party e-mail picker, and otherwise KeyF handles
        ' Enter.
        If (Asc(eventArgs.KeyChar) >= 65 And Asc(eventArgs.KeyChar) <= 90) Then eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar)).ToString().ToLower()
        If (Asc(eventArgs.KeyChar) = 13) Then
            If Text6.Text.Trim() = String.Empty Then

                PMSModMailSMS.AddEmailFromParty(Text6)

            Else
                KeyF(eventArgs)
            End If
        End If
    End Sub

    Private Sub Text6_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text6.Validating
        On Error Resume Next
    End Sub
    Private Sub Text20_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text20.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
        If (eventArgs.KeyCode = System.Windows.Forms.Keys.Escape) Then
            Dim bval As Boolean
            Dim rval As Boolean
            bval = Text20.Text.Trim() = ""
            ' Same Escape rule as Text6, but Sk_Strvalidate checks the Text20/Text19 pair against
            ' the msr columns.
            rval = Sk_Strvalidate(Text20, Text19, "msrno", "msrname", "msr", G_Con, "")
            If bval = True Or rval = True Then
                Command7.Focus()
            End If
        End If
    End Sub

    Private Sub Text20_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text20.KeyPress
        On Error Resume Next
        If (Asc(eventArgs.KeyChar) = 13) Then
            KeyF(eventArgs)
        End If

    End Sub


    Private Sub Text9_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text9.Enter
        On Error Resume Next
        Text9.SelectAll()

    End Sub
    Private Sub Text9_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text9.KeyDown
        On Error Resume Next
        ' Dividing KeyData by &H10000 yields the modifier mask: 1 for Shift, 2 for Control, 4 for
        ' Alt.
        Dim shift As Short = eventArgs.KeyData \ &H10000
        Keyb(eventArgs)
        If (eventArgs.KeyCode = System.Windows.Forms.Keys.Escape) Then

            Command7.Focus()

        End If

    End Sub
    Private Sub Text9_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text9.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub
    ''' <summary>
    ''' The filter offers one entry that matches .xls, .pdf and .txt, and the dialog starts in
    ''' WArea. An empty file name exits without touching Text9.
    ''' </summary>
    Private Sub Command8_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command8.Click
        On Error Resume Next
        Dim strfilename As String
        strfilename = String.Empty
        CommonDialog1Open.Filter = "*.xls,*.pdf,*.txt|*.xls;*.pdf;*.txt"
        CommonDialog1Open.InitialDirectory = WArea
        If CommonDialog1Open.ShowDialog <> 0 Then strfilename = CommonDialog1Open.FileName
        If strfilename = "" Then Exit Sub

        If strfilename <> "" Then
            Text9.Text = strfilename
        End If
        strfilename = vbNullString

    End Sub
    Private Sub Text10_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text10.TextChanged
        On Error Resume Next
    End Sub
    Private Sub Text10_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text10.Enter
        On Error Resume Next
        Text10.SelectAll()
    End Sub

    Private Sub Text10_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text10.KeyDown
        On Error Resume Next
        Dim KeyCode As Integer = eventArgs.KeyCode
        Select Case KeyCode
            Case System.Windows.Forms.Keys.Escape
                Command7.Focus()
        End Select
    End Sub

    Private Sub Text10_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text10.KeyPress
        On Error Resume Next
        ' Asc then Chr sends the typed character through the current ANSI code page.
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub

    Private Sub Text10_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text10.Leave
        On Error Resume Next
        ' Positive amounts are reformatted to two decimals when focus leaves: "12.5" becomes
        ' "12.50" and "12abc" becomes "12.00", because Val stops at the first non-numeric
        ' character. Zero, negative and wholly non-numeric text, such as "abc" (Val 0), is left as
        ' typed.
        If Val(Text10.Text) > 0 Then
            Text10.Text = Format(Val(Text10.Text), "########0.00")
        End If
    End Sub
    Private Sub Text3_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text3.TextChanged
        On Error Resume Next
    End Sub
    Private Sub Text3_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text3.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub
    Private Sub Text4_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text4.TextChanged
        On Error Resume Next
    End Sub
    Private Sub Text4_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text4.DoubleClick
        On Error Resume Next
        Dim B As String
        B = String.Empty
        B = "Select Areaname As B From Area Order By Areaname"
        B = vbNullString
    End Sub
    Private Sub Text4_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text4.Enter
        On Error Resume Next
        Text4.SelectAll()
    End Sub

    Private Sub Text4_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text4.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
        If (eventArgs.KeyCode = System.Windows.Forms.Keys.Escape) Then
        End If
    End Sub

    ''' <summary>
    ''' Only Enter goes to KeyF here. Other keys just take the ANSI round trip through Asc and Chr.
    ''' </summary>
    Private Sub Text4_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text4.KeyPress
        On Error Resume Next
        If (Asc(eventArgs.KeyChar) = 13) Then
            KeyF(eventArgs)
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub

    Private Sub Text4_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text4.Validating
        On Error Resume Next
    End Sub

    Private Sub Text12_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text12.Enter
        On Error Resume Next
        Text12.SelectAll()
    End Sub
    Private Sub Text12_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text12.KeyDown
        On Error Resume Next
        ' The modifier mask is computed the same way as in Text9_KeyDown. Bit 2 tested below is
        ' Control.
        Dim shift As Short = eventArgs.KeyData \ &H10000
        If (eventArgs.KeyCode = System.Windows.Forms.Keys.Up) Then

        ElseIf (eventArgs.KeyCode = System.Windows.Forms.Keys.Down) Then
        ElseIf (eventArgs.KeyCode = System.Windows.Forms.Keys.Left) Then
        ElseIf (eventArgs.KeyCode = System.Windows.Forms.Keys.Right) Then
        ElseIf (eventArgs.KeyCode = System.Windows.Forms.Keys.Escape) Then
        End If
        ' Under Option Strict Off, And and Or are bitwise and And binds tighter than Or, so this
        ' reads as (Control with D) or F11.
        Dim ctrlPressed As Object = (shift And 2) > 0
        If ctrlPressed And eventArgs.KeyCode = System.Windows.Forms.Keys.D Or eventArgs.KeyCode = System.Windows.Forms.Keys.F11 Then
        End If
        shift = 0
        ctrlPressed = Nothing
    End Sub

    Private Sub Text12_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text12.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub
    Private Sub Text1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Enter
        On Error Resume Next
        Text1.SelectAll()
    End Sub
    Private Sub Text1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
        If (eventArgs.KeyCode = System.Windows.Forms.Keys.Escape) Then
        End If
    End Sub
    Private Sub Text1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text1.KeyPress
        On Error Resume Next
        If (Asc(eventArgs.KeyChar) = 13) Then
            KeyF(eventArgs)
        End If
        ' The character code returned by KeyValidate replaces the typed character, which then
        ' takes the ANSI round trip. Enter is passed to KeyF before this filtering.
        eventArgs.KeyChar = ChrW(Sk_Mod_Req_Globalfunction.KeyValidate(Asc(eventArgs.KeyChar)))
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub

    Private Sub Text1_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text1.Validating
        On Error Resume Next
    End Sub

    Private Sub Text28_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text28.Enter
        On Error Resume Next
        Text28.SelectAll()
    End Sub
    Private Sub Text28_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text28.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub
    Private Sub Text28_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text28.KeyPress
        On Error Resume Next
        ' Enter first calls JK_SetMailSettingExtra and then lets KeyF handle the same key, so the
        ' extra settings are applied before any move KeyF makes.
        If (Asc(eventArgs.KeyChar) = 13) Then

            JK_SetMailSettingExtra()

        End If
        KeyF(eventArgs)

    End Sub
    Private Sub Text27_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text27.Enter
        On Error Resume Next
        Text27.SelectAll()
    End Sub
    Private Sub Text27_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text27.KeyDown
        On Error Resume Next
        Keyb(eventArgs)

    End Sub
    Private Sub Text27_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text27.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub
    ''' <summary>
    ''' Offers the three preset SMTP hosts as a comma-separated list in a selection window that
    ''' writes its choice back into Text26. The chosen host then sets its incoming host, the Check2
    ''' state and the port; for example the second preset gives port 25 with Check2 checked. A host
    ''' that is not in the list leaves those fields unchanged.
    ''' </summary>
    Private Sub Text26_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text26.DoubleClick
        On Error Resume Next
        Dim [cStr] As String

        [cStr] = String.Empty
        [cStr] = "smtp.gmail.com,smtp.live.com,smtp.mail.yahoo.com"
        Sk_SelectionwindowTx(Text26, [cStr], "DEFAULT SMTP SERVERS", Text26)

        If Text26.Text.Trim() = "smtp.gmail.com" Then
            Text25.Text = "pop.gmail.com"
            Check2.CheckState = CheckState.Checked
            ' The Integer is converted to text on assignment, which Option Strict Off allows.
            Text2.Text = 587

        ElseIf Text26.Text.Trim() = "smtp.live.com" Then
            Text25.Text = "pop3.live.com"
            Check2.CheckState = CheckState.Checked
            Text2.Text = 25

        ElseIf Text26.Text.Trim() = "smtp.mail.yahoo.com" Then
            Text25.Text = "pop.mail.yahoo.com"
            Check2.CheckState = CheckState.Unchecked
            Text2.Text = 587

        End If
    End Sub
    Private Sub Text26_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text26.Enter
        On Error Resume Next
        Text26.SelectAll()
    End Sub

    Private Sub Text26_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text26.KeyDown
        On Error Resume Next
        Dim [cStr] As String

        [cStr] = String.Empty
        ' F11 without Shift opens the same preset list and mapping as a double-click, so both
        ' copies must be edited together. Keyb still runs afterwards for every key.
        If eventArgs.Shift = False And eventArgs.KeyCode = System.Windows.Forms.Keys.F11 Then
            [cStr] = "smtp.gmail.com,smtp.live.com,smtp.mail.yahoo.com"
            Sk_SelectionwindowTx(Text26, [cStr], "DEFAULT SMTP SERVERS", Text26)
            If Text26.Text.Trim() = "smtp.gmail.com" Then
                Text25.Text = "pop.gmail.com"
                Check2.CheckState = CheckState.Checked
                Text2.Text = 587

            ElseIf Text26.Text.Trim() = "smtp.live.com" Then
                Text25.Text = "pop3.live.com"
                Check2.CheckState = CheckState.Checked
                Text2.Text = 25

            ElseIf Text26.Text.Trim() = "smtp.mail.yahoo.com" Then
                Text25.Text = "pop.mail.yahoo.com"
                Check2.CheckState = CheckState.Unchecked
                Text2.Text = 587

            End If
        End If
        Keyb(eventArgs)
        [cStr] = vbNullString
    End Sub

    Private Sub Text25_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text25.Enter
        On Error Resume Next
        Text25.SelectAll()
    End Sub
    Private Sub Text25_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text25.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub
    Private Sub Text25_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text25.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub
    Private Sub Text2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.Enter
        On Error Resume Next
        Text2.SelectAll()
    End Sub
    Private Sub Text2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text2.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub
    Private Sub Text2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text2.KeyPress
        On Error Resume Next
        ' The port box filters the character through KeyValidate, lets KeyF act on the result, and
        ' then applies the ANSI round trip.
        eventArgs.KeyChar = ChrW(Sk_Mod_Req_Globalfunction.KeyValidate(Asc(eventArgs.KeyChar)))
        KeyF(eventArgs)
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    Private Sub Check2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Check2.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub

    Private Sub Check2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Check2.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub
    Private Sub Option6_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Option6.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub
    Private Sub Option5_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Option5.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub
    Private Sub Check4_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Check4.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub

    ''' <summary>
    ''' Changing the invoice type reloads the record names and then the mail settings through
    ''' PMSModMailSMS. The settings load comes second, after the names.
    ''' </summary>
    Private Sub invoicetypeComboBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles invoicetypeComboBox.SelectedIndexChanged
        On Error Resume Next
        PMSModMailSMS.JK_getRecordName()
        PMSModMailSMS.JK_getmailsetting()

    End Sub

    Private Sub invoicetypeComboBox_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles invoicetypeComboBox.KeyPress
        On Error Resume Next
        ' Enter moves focus to the mail option box, which moves on to the record name box, which
        ' moves on to the subject box.
        If (Asc(eventArgs.KeyChar) = 13) Then
            mailoptionComboBox.Focus()
        Else
        End If

        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))

    End Sub

    Private Sub mailoptionComboBox_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles mailoptionComboBox.KeyPress
        On Error Resume Next
        If (Asc(eventArgs.KeyChar) = 13) Then
            recordNameCombo.Focus()
        Else
        End If
    End Sub

    Private Sub recordNameCombo_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles recordNameCombo.KeyPress
        On Error Resume Next
        If (Asc(eventArgs.KeyChar) = 13) Then
            subjectRichTextBox.Focus()
        Else
        End If
    End Sub



    ''' <summary>
    ''' This routine has no Handles clause, so it runs only when called directly, and only for an
    ''' AxMSHFlexGrid source. It splits the subject at the caret and puts strText between the two
    ''' parts. Example: "Hello" with the caret at 2 gives left "He" (Left takes 2 characters) and
    ''' right "llo" (Mid is 1-based, so it starts at position 3). The caret is then placed after the
    ''' inserted text.
    ''' </summary>
    Private Sub subjectRichTextBox_DragDrop(ByRef Source As System.Windows.Forms.Control, ByRef X As Single, ByRef Y As Single)
        On Error Resume Next
        Dim temp As String = String.Empty
        Dim strText As String = String.Empty
        Dim leftStr As String = String.Empty
        Dim rightStr As String = String.Empty
        Dim curPosition As Integer
        Dim finalStr As String = String.Empty


        If TypeOf Source Is AxMSHFlexGrid Then
            subjectRichTextBox.Focus()
            leftStr = Microsoft.VisualBasic.Left(subjectRichTextBox.Text, subjectRichTextBox.SelectionStart)
            If subjectRichTextBox.Text <> "" Then _
              rightStr = Microsoft.VisualBasic.Mid(subjectRichTextBox.Text, subjectRichTextBox.SelectionStart + 1)
            curPosition = subjectRichTextBox.SelectionStart
            finalStr = leftStr & strText & rightStr
            subjectRichTextBox.Text = finalStr
            subjectRichTextBox.SelectionStart = curPosition + Microsoft.VisualBasic.Len(strText)
        End If

        temp = vbNullString
        strText = vbNullString
        leftStr = vbNullString
        rightStr = vbNullString
        curPosition = 0
        finalStr = vbNullString
    End Sub

    Private Sub subjectRichTextBox_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles subjectRichTextBox.KeyDown
        On Error Resume Next
    End Sub
    Private Sub subjectRichTextBox_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles subjectRichTextBox.MouseDown
        On Error Resume Next
    End Sub
    ''' <summary>
    ''' Same insert-at-caret logic as the subject routine, applied to the message body. It also has
    ''' no Handles clause and acts only for an AxMSHFlexGrid source.
    ''' </summary>
    Private Sub matterRichTextBox_DragDrop(ByRef Source As System.Windows.Forms.Control, ByRef X As Single, ByRef Y As Single)
        On Error Resume Next
        Dim temp As String = String.Empty
        Dim strText As String = String.Empty
        Dim leftStr As String = String.Empty
        Dim rightStr As String = String.Empty
        Dim curPosition As Integer
        Dim finalStr As String = String.Empty


        If TypeOf Source Is AxMSHFlexGrid Then
            matterRichTextBox.Focus()
            leftStr = Microsoft.VisualBasic.Left(matterRichTextBox.Text, matterRichTextBox.SelectionStart)
            If matterRichTextBox.Text <> "" Then _
              rightStr = Microsoft.VisualBasic.Mid(matterRichTextBox.Text, matterRichTextBox.SelectionStart + 1)
            curPosition = matterRichTextBox.SelectionStart
            finalStr = leftStr & strText & rightStr
            matterRichTextBox.Text = finalStr
            matterRichTextBox.SelectionStart = curPosition + Microsoft.VisualBasic.Len(strText)
        End If

        temp = vbNullString
        strText = vbNullString
        leftStr = vbNullString
        rightStr = vbNullString
        curPosition = 0
        finalStr = vbNullString
    End Sub
    Private Sub matterRichTextBox_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles matterRichTextBox.MouseDown
        ' Converts .NET mouse and modifier flags into VB6-style numbers: MouseButtons.Left
        ' (&H100000) becomes 1, Right becomes 2, and Shift, Control and Alt become 1, 2 and 4. The
        ' pixel coordinates are converted to twips.
        Dim Button As Integer = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
        Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)

    End Sub

End Class
