' Handles the SMS settings form's phone-number dragging, the message length counter, the template
' download and the date inputs. Dragging spans four handlers: MouseDown on DataGridView6 builds a
' comma-separated number string and calls DoDragDrop, DragEnter accepts text and hides fl3,
' DragOver moves the caret to the end, and DragDrop appends the text with a separator and shows
' fl3 again. The fl3.Tag value "1" is the only state passed from DragEnter to DragDrop. Template
' download rewrites the smsTemplate table from an XML file and then calls JK_LoadTemplate. Date
' boxes pass keys to KeyF and Keyb and check Enter-confirmed dates against fDatejk and tDatejk.
Imports System.Data.OleDb
Imports System.IO
Imports System.Net
Imports System.Xml
Imports DateFormatDll
Partial Public Class JK_FormSmsSetting
    Inherits System.Windows.Forms.Form

#Region "AddedRunTime"
    ''' <summary>
    ''' Builds the text dragged into txtPMobileNos. Only a left press on a cell past column 0 starts
    ''' a drag. For every row whose column 0 is True, columns 2, 3 and 4 are read when ChecPhone1,
    ''' ChecPhone2 and ChecPhone3 are checked, and only values whose trimmed length is exactly 10
    ''' are kept. Example: two ticked rows with ChecPhone1 set and column 2 values 9876543210 and
    ''' 9123456780 give "9876543210, 9123456780". If no ticked row yields a number, only the pressed
    ''' row is read.
    ''' </summary>
    Private Sub DataGridView6_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView6.MouseDown
        ' Any runtime error resumes at the next statement instead of ending the handler.
        On Error Resume Next
        Dim hti As DataGridView.HitTestInfo = DataGridView6.HitTest(e.X, e.Y)

        If hti.Type = DataGridViewHitTestType.Cell Then
            If e.Button = MouseButtons.Left And hti.ColumnIndex > 0 Then
                If hti.Type = DataGridViewHitTestType.Cell Then
                    ' Makes the pressed cell current before the drag loop starts.
                    DataGridView6.CurrentCell = DataGridView6(hti.ColumnIndex, hti.RowIndex)
                End If
                ' Drop must be allowed on the target box, or its DragEnter and DragDrop handlers
                ' never run.
                txtPMobileNos.AllowDrop = True

                ' Accumulates the accepted numbers, separated by ", ".
                Dim isel As String = String.Empty

                For i As Integer = 0 To DataGridView6.RowCount - 1
                    If DataGridView6(0, i).Value = True Then

                        ' An empty isel takes the first number as it is; later numbers are
                        ' appended after ", ", so the result never starts with a separator.
                        If ChecPhone1.Checked Then
                            If isel = "" Then
                                If Not IsDBNull(DataGridView6(2, i).Value) Then
                                    ' The length test uses the trimmed value, but the untrimmed
                                    ' ToString text is what gets appended.
                                    If DataGridView6(2, i).Value.ToString().Trim() <> "" And DataGridView6(2, i).Value.ToString().Trim().Length() = 10 Then
                                        isel = DataGridView6(2, i).Value.ToString()
                                    End If
                                End If
                            Else
                                If Not IsDBNull(DataGridView6(2, i).Value) Then
                                    If DataGridView6(2, i).Value.ToString().Trim() <> "" And DataGridView6(2, i).Value.ToString().Trim().Length() = 10 Then
                                        isel = isel & ", " & DataGridView6(2, i).Value.ToString()
                                    End If
                                End If
                            End If
                        End If

                        ' Same rule as above, applied to the second phone column.
                        If ChecPhone2.Checked Then
                            If isel = "" Then
                                If Not IsDBNull(DataGridView6(3, i).Value) Then
                                    If DataGridView6(3, i).Value.ToString().Trim() <> "" And DataGridView6(3, i).Value.ToString().Trim().Length() = 10 Then
                                        isel = DataGridView6(3, i).Value.ToString()
                                    End If
                                End If
                            Else
                                If Not IsDBNull(DataGridView6(3, i).Value) Then
                                    If DataGridView6(3, i).Value.ToString().Trim() <> "" And DataGridView6(3, i).Value.ToString().Trim().Length() = 10 Then
                                        isel = isel & ", " & DataGridView6(3, i).Value.ToString()
                                    End If
                                End If
                            End If
                        End If
                        ' Same rule again, applied to the third phone column.
                        If ChecPhone3.Checked Then
                            If isel = "" Then
                                If Not IsDBNull(DataGridView6(4, i).Value) Then
                                    If DataGridView6(4, i).Value.ToString().Trim() <> "" And DataGridView6(4, i).Value.ToString().Trim().Length() = 10 Then
                                        isel = DataGridView6(4, i).Value.ToString()
                                    End If
                                End If
                            Else
                                If Not IsDBNull(DataGridView6(4, i).Value) Then
                                    If DataGridView6(4, i).Value.ToString().Trim() <> "" And DataGridView6(4, i).Value.ToString().Trim().Length() = 10 Then
                                        isel = isel & ", " & DataGridView6(4, i).Value.ToString()
                                    End If
                                End If
                            End If
                        End If

                    End If

                Next
                ' Fallback: when no ticked row gave a number, the row under the pointer supplies
                ' the numbers with the same column and length rules.
                If isel = "" Then
                    Dim rindex = hti.RowIndex
                    If ChecPhone1.Checked Then
                        If isel = "" Then
                            If Not IsDBNull(DataGridView6(2, rindex).Value) Then
                                If DataGridView6(2, rindex).Value.ToString().Trim() <> "" And DataGridView6(2, rindex).Value.ToString().Trim().Length() = 10 Then
                                    isel = DataGridView6(2, rindex).Value.ToString()
                                End If
                            End If
                        Else
                            If Not IsDBNull(DataGridView6(2, rindex).Value) Then
                                If DataGridView6(2, rindex).Value.ToString().Trim() <> "" And DataGridView6(2, rindex).Value.ToString().Trim().Length() = 10 Then
                                    isel = isel & ", " & DataGridView6(2, rindex).Value.ToString()
                                End If
                            End If
                        End If
                    End If

                    If ChecPhone2.Checked Then
                        If isel = "" Then
                            If Not IsDBNull(DataGridView6(3, rindex).Value) Then
                                If DataGridView6(3, rindex).Value.ToString().Trim() <> "" And DataGridView6(3, rindex).Value.ToString().Trim().Length() = 10 Then
                                    isel = DataGridView6(3, rindex).Value.ToString()
                                End If
                            End If
                        Else
                            If Not IsDBNull(DataGridView6(3, rindex).Value) Then
                                If DataGridView6(3, rindex).Value.ToString().Trim() <> "" And DataGridView6(3, rindex).Value.ToString().Trim().Length() = 10 Then
                                    isel = isel & ", " & DataGridView6(3, rindex).Value.ToString()
                                End If
                            End If
                        End If
                    End If
                    If ChecPhone3.Checked Then
                        If isel = "" Then
                            If Not IsDBNull(DataGridView6(4, rindex).Value) Then
                                If DataGridView6(4, rindex).Value.ToString().Trim() <> "" And DataGridView6(4, rindex).Value.ToString().Trim().Length() = 10 Then
                                    isel = DataGridView6(4, rindex).Value.ToString()
                                End If
                            End If
                        Else
                            If Not IsDBNull(DataGridView6(4, rindex).Value) Then
                                If DataGridView6(4, rindex).Value.ToString().Trim() <> "" And DataGridView6(4, rindex).Value.ToString().Trim().Length() = 10 Then
                                    isel = isel & ", " & DataGridView6(4, rindex).Value.ToString()
                                End If
                            End If
                        End If
                    End If

                End If

                ' DoDragDrop runs a modal drag loop until the drop or a cancel. When no value
                ' qualifies, the dragged string is empty.
                txtPMobileNos.DoDragDrop(isel.ToString(), DragDropEffects.Copy Or DragDropEffects.Scroll)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Shows the current length against MaxLength. For example, 45 characters with MaxLength 160
    ''' show "Characters:  45/160".
    ''' </summary>
    Private Sub txtPMessage_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtPMessage.TextChanged
        On Error Resume Next
        LabCharacters.Text = "Characters:  " & Len(txtPMessage.Text) & "/" & txtPMessage.MaxLength

    End Sub
    ''' <summary>
    ''' Tag "1" means DragEnter hid fl3, so the panel is shown again here. The dropped text replaces
    ''' the selection, which DragOver has set to an empty selection at the end of the text.
    ''' </summary>
    Private Sub txtPMobileNos_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles txtPMobileNos.DragDrop
        On Error Resume Next
        If fl3.Tag = "1" Then
            fl3.Tag = ""
            fl3.Visible = True
        End If
        If e.Data.GetDataPresent(DataFormats.StringFormat) Then
            Dim droppedText As String = CType(e.Data.GetData(DataFormats.StringFormat), String)
            ' Text that is blank apart from line breaks and spaces gets the dropped numbers alone.
            ' Otherwise the separator is completed to ", ". For example, text ending in "," gets "
            ' " plus the dropped numbers, and text ending in a digit gets ", " plus the dropped
            ' numbers.
            If txtPMobileNos.Text.Replace(vbNewLine, "").Trim.Length > 0 Then
                If txtPMobileNos.Text.EndsWith(", ") Then
                    txtPMobileNos.SelectedText = droppedText
                Else
                    If txtPMobileNos.Text.EndsWith(",") Then
                        txtPMobileNos.SelectedText = " " + droppedText
                    Else
                        txtPMobileNos.SelectedText = ", " + droppedText
                    End If
                End If
            Else
                txtPMobileNos.SelectedText = droppedText
            End If
            ' Focus goes back to the box so the user can keep typing after the inserted numbers.
            txtPMobileNos.Focus()
        End If

    End Sub
    ''' <summary>
    ''' Refreshes the same counter on entry, so the label matches this box's text when focus
    ''' arrives.
    ''' </summary>
    Private Sub txtPMessage_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtPMessage.Enter
        On Error Resume Next
        LabCharacters.Text = "Characters:  " & Len(txtPMessage.Text) & "/" & txtPMessage.MaxLength

    End Sub
    ''' <summary>
    ''' Only string data sets the Copy effect. Other data leaves the effect unset, so it cannot be
    ''' dropped. fl3 is hidden while the drag is over the box, and Tag "1" records that DragDrop
    ''' should show it again.
    ''' </summary>
    Private Sub txtPMobileNos_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles txtPMobileNos.DragEnter
        If e.Data.GetDataPresent(DataFormats.StringFormat) Then
            e.Effect = DragDropEffects.Copy
            If fl3.Visible = True Then
                fl3.Tag = "1"
                fl3.Visible = False
            End If
        End If

    End Sub
    ''' <summary>
    ''' DragOver fires repeatedly during the drag. Each call puts the caret at the end with no
    ''' selection, so a drop always appends, wherever the pointer is.
    ''' </summary>
    Private Sub txtPMobileNos_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles txtPMobileNos.DragOver
        On Error Resume Next

        Dim l As Integer = txtPMobileNos.Text.Length
        txtPMobileNos.SelectionStart = l
        txtPMobileNos.SelectionLength = 0

        txtPMobileNos.Refresh()
        txtPMobileNos.Focus()
    End Sub
    ''' <summary>
    ''' Refreshes SMS templates from a remote XML file. It compares the remote size against the
    ''' local copy, downloads the file, clears smsTemplate, inserts one row per template element,
    ''' then reloads the form's template list through JK_LoadTemplate.
    ''' </summary>
    Private Sub DownloadToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DownloadToolStripMenuItem.Click
        Dim gconSms As OleDbConnection
        Dim strSql As String

        Try
            ' A zero result only shows a message. Execution still continues to the download
            ' attempt.
            If jkIsConnectedIntx() = 0 Then
                MsgBox("Internet Not available", MsgBoxStyle.SystemModal, "PMS")
            End If
        Catch ax As Exception
            MsgBox(ax.Message, MsgBoxStyle.Information, "PMS")
        End Try

        Try
            Dim filePathTemp As String = My.Application.Info.DirectoryPath & "\" & "OPERATION\SMSMAIL\smsTemplateUpdater.xml"

            Dim urlNew As String = "http://updates.example/db/smsTemplateUpdater.xml"

            ' Holds the local file size in bytes, or 0 when there is no local file.
            Dim fileExists As Integer = 0

            If IO.File.Exists(filePathTemp) Then
                fileExists = File.ReadAllBytes(filePathTemp).Length
            End If
            Dim fileNew = 0
            Try
                Dim reque As WebRequest = HttpWebRequest.Create(urlNew)
                ' A HEAD request returns headers only, so ContentLength gives the remote size
                ' without the body. For example, remote 5000 bytes against local 4800 deletes the
                ' local copy. A remote size below the local size keeps it. Any failure here ends
                ' the handler without a message.
                reque.Method = "head"
                Dim respons = reque.GetResponse
                fileNew = respons.contentlength
                If fileNew >= fileExists Then
                    If IO.File.Exists(filePathTemp) Then
                        IO.File.Delete(filePathTemp)
                    End If
                End If
                respons.close()
            Catch lx As Exception
                Exit Sub
            End Try

            Dim wc As New System.Net.WebClient()

            Dim serveruril As New Uri(urlNew)

            ' The download runs asynchronously, and the empty loop below waits until the WebClient
            ' is no longer busy before the file is read.
            wc.DownloadFileAsync(serveruril, filePathTemp)

            While wc.IsBusy = True
            End While

            gconSms = New OleDbConnection(pms.ADOStrcnn4)
            gconSms.Open()

            ' The table is changed only when a file is present after the download step.
            If IO.File.Exists(filePathTemp) = True Then

                ' Every existing template row is deleted before the rows from the file are
                ' inserted.
                strSql = "Delete from smsTemplate"
                Dim gOleDbCommand As New OleDbCommand(strSql, gconSms)
                gOleDbCommand.ExecuteNonQuery()
                gOleDbCommand.Dispose()
                gconSms.Close()

                Dim delrowno = -1
                Dim Sno As Integer = 0
                Dim temptable As New DataTable
                gconSms = New OleDbConnection(pms.ADOStrcnn4)
                gconSms.Open()
                Dim dadepartwise As OleDbDataAdapter = New OleDbDataAdapter("select [name] from smsTemplate", gconSms)
                dadepartwise.Fill(temptable)
                dadepartwise.Dispose()
                Dim view As DataView = temptable.DefaultView
                ' DataView.Find searches on the sort key, so the view must be sorted by Name
                ' before Find is called below.
                view.Sort = "Name"
                Dim nam As String = ""
                Dim sendernames As String
                Dim entityIds As String
                Dim entityTemplateids As String
                Dim textMessages As String

                ' Two readers over the same file: XmlReader streams the element names, while the
                ' XDocument is used to look up the child values of each template element.
                Dim xtr As XmlReader = XmlReader.Create(filePathTemp)
                Dim xmldc As System.Xml.Linq.XDocument = System.Xml.Linq.XDocument.Load(filePathTemp)
                Dim na As String = ""

                While (xtr.Read())
                    Select Case xtr.NodeType
                        Case XmlNodeType.Element
                            na = xtr.Name.ToString().ToLower()
                            ' Names in this list are the container and field elements and are
                            ' skipped, compared in lower case. Every other element name is taken
                            ' as a template name. Its child fields are then read by the exact
                            ' upper-case names MESSAGE, SENDERNAME, ENTITYID and TEMPLATEID.
                            If na = "updater" Or na = "version" Or na = "message" Or na = "sendername" Or na = "entityid" Or na = "templateid" Then
                            Else
                                sendernames = ""
                                entityIds = ""
                                entityTemplateids = ""
                                nam = ""
                                textMessages = ""

                                nam = xtr.Name.ToString()
                                ' Takes the first element with this name anywhere in the document.
                                ' A repeated name therefore reads the first element's values
                                ' again.
                                Dim p = (From el In xmldc.Descendants(nam) Select el).FirstOrDefault()

                                If p IsNot Nothing Then
                                    ' The ?. operator gives Nothing when a child field is missing.
                                    ' The insert below turns Nothing into an empty string.
                                    textMessages = p.Element("MESSAGE")?.Value()
                                    sendernames = p.Element("SENDERNAME")?.Value()
                                    entityIds = p.Element("ENTITYID")?.Value()
                                    entityTemplateids = p.Element("TEMPLATEID")?.Value()
                                End If

                                ' The file writes angle brackets as "##" and "@@". For example,
                                ' "Dear ##NAME@@" is stored as "Dear <NAME>".
                                textMessages = Replace(textMessages, "##", "<")
                                textMessages = Replace(textMessages, "@@", ">")
                                delrowno = view.Find(nam)

                                If delrowno = -1 Then

                                    ' The next serial number is the current maximum plus 1, so an
                                    ' empty table starts at 1.
                                    Dim smsSnoCommand4sms As New OleDbCommand("select iif(isnull(max(sno)),0,max(sno)) +1 from smsTemplate", gconSms)
                                    Sno = CInt(smsSnoCommand4sms.ExecuteScalar())
                                    smsSnoCommand4sms.Dispose()

                                    ' OleDb binds ? placeholders by position, so the AddWithValue
                                    ' calls must stay in column order. Their names are not used
                                    ' for matching.
                                    strSql = "insert into smsTemplate(Sno,Name,Content,MdDate,SenderName,EntityId,TemplateId)values(?,?,?,?,?,?,?)"
                                    Dim smsOleDbCommand4sms As New OleDbCommand(strSql, gconSms)
                                    smsOleDbCommand4sms.Parameters.AddWithValue("@Sno", Sno)
                                    smsOleDbCommand4sms.Parameters.AddWithValue("@Name", If(nam, ""))
                                    smsOleDbCommand4sms.Parameters.AddWithValue("@Content", If(textMessages, ""))
                                    ' MdDate is stored as text in the current culture's date
                                    ' format.
                                    smsOleDbCommand4sms.Parameters.AddWithValue("@MdDate", CStr(Date.Now))
                                    smsOleDbCommand4sms.Parameters.AddWithValue("@SenderName", If(sendernames, ""))
                                    smsOleDbCommand4sms.Parameters.AddWithValue("@EntityId", If(entityIds, ""))
                                    smsOleDbCommand4sms.Parameters.AddWithValue("@TemplateId", If(entityTemplateids, ""))
                                    smsOleDbCommand4sms.ExecuteNonQuery()
                                    smsOleDbCommand4sms.Dispose()
                                End If

                            End If
                    End Select

                End While
                xtr.Close()
            End If

            gconSms.Dispose()
            ' The list is reloaded only after all inserts succeed. Any exception skips it and
            ' shows the message in the Catch.
            JK_LoadTemplate()
            MsgBox("Templates downloaded successfully.", MsgBoxStyle.Information, "PMS")

        Catch exab As System.Exception
            gconSms.Dispose()
            MsgBox(exab.Message, MsgBoxStyle.Information, "PMS")
        End Try
    End Sub
    ''' <summary>
    ''' Key handling for the date pickers and the order combo is passed to the shared KeyF and Keyb
    ''' routines.
    ''' </summary>
    Private Sub dtFromDate_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dtFromDate.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub
    Private Sub dtFromDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dtFromDate.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub
    Private Sub cbOrderBy_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cbOrderBy.KeyPress
        On Error Resume Next
        KeyF(e)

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
    ''' Shows column 1 as a date with a 12-hour clock. For example, a time of 14:05:09 shows as
    ''' "02:05:09 PM". A value that cannot be converted raises an error, which is swallowed, so the
    ''' cell keeps its default display.
    ''' </summary>
    Private Sub DataGridView2_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles DataGridView2.CellFormatting
        Try
            If e.ColumnIndex = 1 Then
                If e.Value IsNot Nothing Then
                    e.Value = Format(CDate(e.Value), "dd/MM/yyyy hh:mm:ss tt")
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' "  /  /    " is the empty mask text, so a blank box passes. Any other text must parse as a
    ''' date, or validation is cancelled and focus stays in the box.
    ''' </summary>
    Private Sub TxtFromDate_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TxtFromDate.Validating
        If TxtFromDate.Text <> "  /  /    " Then
            If IsDate(TxtFromDate.Text) = False Then
                MsgBox("Not A Valid Date ???", MsgBoxStyle.Information)
                TxtFromDate.Focus()
                e.Cancel = True
                Exit Sub
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same validation rule as TxtFromDate.
    ''' </summary>
    Private Sub TxtToDate_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TxtToDate.Validating
        If TxtToDate.Text <> "  /  /    " Then
            If IsDate(TxtToDate.Text) = False Then
                MsgBox("Not A Valid Date ???", MsgBoxStyle.Information)
                TxtToDate.Focus()
                e.Cancel = True
                Exit Sub
            End If
        End If
    End Sub
    Private Sub TxtFromDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtFromDate.KeyDown
        On Error Resume Next
        Keyb(e)
        ' Escape returns focus to the contact grid after Keyb has handled the key.
        If e.KeyCode = Keys.Escape Then
            DataGridView6.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Enter (character 13) checks the from date against the financial-year bounds fDatejk and
    ''' tDatejk. A blank mask is filled with the start date. A full 10-character entry is compared
    ''' directly. A shorter entry is first expanded by Sk_MaskDateConversion and checked by
    ''' asCheckProperDate against TxtToDate, then compared. Any failure shows a message, selects the
    ''' text and returns before KeyF.
    ''' </summary>
    Private Sub TxtFromDate_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtFromDate.KeyPress
        On Error Resume Next
        Dim strMsg As String = String.Empty
        If Asc(e.KeyChar) = 13 Then
            Dim cfyearStartdate As Date = Nothing
            Dim cfyearEnddate As Date = Nothing

            cfyearStartdate = fDatejk
            cfyearEnddate = tDatejk

            ' Trimming the empty mask "  /  /    " leaves "/  /", which is the blank test used
            ' here.
            If TxtFromDate.Text.Trim = "/  /" Then
                TxtFromDate.Text = cfyearStartdate
            End If
            If TxtFromDate.Text.Trim <> "/  /" Then
                If TxtFromDate.Text.Trim.Length = 10 Then
                    If cfyearStartdate > CType(TxtFromDate.Text, Date) Then
                        strMsg = "From Date Is Less Than Start Of Fin Year."
                        MsgBox(strMsg, MsgBoxStyle.Information, "SMS Setting")
                        TxtFromDate.SelectAll()
                        TxtFromDate.Focus()
                        Return
                    End If

                    If cfyearEnddate < CType(TxtFromDate.Text, Date) Then
                        strMsg = "From Date Is Greater Than End Of Fin Year."
                        MsgBox(strMsg, MsgBoxStyle.Information, "SMS Setting")
                        TxtFromDate.SelectAll()
                        TxtFromDate.Focus()
                        Return
                    End If
                Else
                    TxtFromDate.Text = PmsUtl.Sk_MaskDateConversion(TxtFromDate.Text)
                    If IsMaskDateBlank(TxtFromDate) = False Then
                        Dim fintocheck As String = String.Empty
                        ' A False result also returns a message through fintocheck, and that
                        ' message is shown as it is.
                        Dim fint As Boolean = asCheckProperDate(TxtFromDate.Text.Trim, TxtToDate.Text.Trim, 1, fintocheck)
                        If fint = False Then
                            strMsg = fintocheck
                            MsgBox(strMsg, MsgBoxStyle.Information, "SMS Setting")
                            TxtFromDate.Focus()
                            TxtFromDate.SelectAll()
                            Return
                        End If
                    End If

                    If cfyearEnddate < CType(TxtFromDate.Text, Date) Then
                        strMsg = "From Date Is Greater Than End Of Fin Year."
                        MsgBox(strMsg, MsgBoxStyle.Information, "SMS Setting")
                        TxtFromDate.SelectAll()
                        TxtFromDate.Focus()
                        Return
                    End If
                    If cfyearStartdate > CType(TxtFromDate.Text, Date) Then
                        strMsg = "From Date Is Less Than Start Of Fin Year."
                        MsgBox(strMsg, MsgBoxStyle.Information, "SMS Setting")
                        TxtFromDate.SelectAll()
                        TxtFromDate.Focus()
                        Return
                    End If
                End If
            End If
        End If
        ' Other keys reach here, and so does Enter once all checks pass, so KeyF and KeyValidate
        ' see only accepted input.
        KeyF(e)
        Sk_Mod_Req_Globalfunction.KeyValidate(Asc(e.KeyChar))

    End Sub
#End Region
End Class
