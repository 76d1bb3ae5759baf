' Manages the SMS template list, the outgoing message queue, the party phone picker and the
' sent-message history for this form. Templates and queued messages are read from and deleted in
' the smsTemplate and SmsContainer tables through pms.ADOStrcnn4, and party phones come from the
' party table through pms.ADOStrcnn. History and SMS activation go to the pmsWebService web
' service, and each of those calls is preceded by the jkIsConnectedIntx internet check. Row
' selection in each grid lives in a check column at index 0, which the delete handlers scan before
' reloading the grid.
Imports System.Windows.Forms
Imports System.Threading
Imports System.Net
Imports PMSWNET.com.telsavia
Partial Public Class JK_FormSmsSetting
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds DataGridView3 by hand from smsTemplate, one grid row per record, with column 0 as
    ''' an unchecked selection box. Columns 1 to 7 map to Sno, Name, Content, SenderName, EntityId,
    ''' TemplateId and MdDate. Errors are swallowed, so a failed open or query leaves the grid
    ''' cleared.
    ''' </summary>
    Private Sub JK_LoadTemplate()
        On Error Resume Next
        Dim i As Integer, j As Integer
        Dim rsMsgTemp As New ADODB.Recordset
        Dim mysql As String = String.Empty
        ' Clears first so the grid never holds stale rows after a reload, such as the one after a
        ' delete.
        DataGridView3.Rows.Clear()
        mysql = "Select * From smsTemplate"
        Dim someConnection As New ADODB.Connection()
        someConnection.Open(pms.ADOStrcnn4)
        rsMsgTemp = someConnection.Execute(mysql, , ADODB.ExecuteOptionEnum.adAsyncFetchNonBlocking)
        ' ADO reports -1 when the record count is not known in advance, as with the forward-only
        ' cursor Execute returns. The rows are walked until EOF only in that case.
        j = rsMsgTemp.RecordCount
        If j = -1 Then
            While Not rsMsgTemp.EOF
                i = DataGridView3.Rows.Add()
                DataGridView3.Item(0, i).Value = False
                DataGridView3.Item(1, i).Value = rsMsgTemp.Fields("Sno").Value
                DataGridView3.Item(2, i).Value = rsMsgTemp.Fields("Name").Value
                DataGridView3.Item(3, i).Value = rsMsgTemp.Fields("Content").Value
                DataGridView3.Item(4, i).Value = rsMsgTemp.Fields("SenderName").Value
                DataGridView3.Item(5, i).Value = rsMsgTemp.Fields("EntityId").Value
                DataGridView3.Item(6, i).Value = rsMsgTemp.Fields("TemplateId").Value
                ' Formats MdDate as day, abbreviated month and two-digit year, followed by the
                ' AM/PM designator.
                DataGridView3.Item(7, i).Value = Format(rsMsgTemp.Fields("MdDate").Value, "dd MMM yy tt")
                rsMsgTemp.MoveNext()
            End While
        End If
        rsMsgTemp.Close()
        someConnection.Close()
        i = 0
        j = 0
        rsMsgTemp = Nothing
    End Sub
    ''' <summary>
    ''' Deletes every checked template by its Sno on a single connection, then reloads the grid. The
    ''' message shown depends on whether any row was checked.
    ''' </summary>
    Private Sub DeleteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteToolStripMenuItem.Click
        On Error Resume Next

        Dim r, lastRow As Integer

        If DataGridView3.RowCount > 0 Then
            Dim chkStatus As Boolean = False
            Dim someConnection As New ADODB.Connection()
            someConnection.Open(pms.ADOStrcnn4)

            lastRow = DataGridView3.RowCount - 1
            For r = 0 To lastRow
                ' The check cell holds True or False. In Visual Basic, True compares equal to -1,
                ' so checked rows match here.
                If DataGridView3.Rows(r).Cells(0).Value = -1 Then
                    ' Sno is converted with CLng before being concatenated, so only a number
                    ' reaches the SQL text.
                    someConnection.Execute("delete * from smsTemplate where Sno=" & CLng(DataGridView3.Rows(r).Cells(1).Value))
                    chkStatus = True
                End If
            Next r

            ' The updater XML file is removed after every delete pass, even when no row was
            ' checked. Any error, such as a missing file, is skipped by On Error Resume Next.
            IO.File.Delete(My.Application.Info.DirectoryPath & "\OPERATION\SMSMAIL\smsTemplateUpdater.xml")

            someConnection.Close()
            ' The reload runs before the message box, so the user already sees the updated list
            ' when the box appears.
            JK_LoadTemplate()
            If chkStatus Then
                MsgBox("Templates deleted successfully.", MsgBoxStyle.Information, "PMS")
            Else
                MsgBox("Select template first.", MsgBoxStyle.Information, "PMS")
            End If

            DataGridView3.Focus()
        Else
            MsgBox("No any template is available.", MsgBoxStyle.Information, "PMS")
        End If
    End Sub

    ''' <summary>
    ''' Toggles the selection box in column 0 by hand on each content click. This is the flag that
    ''' DeleteToolStripMenuItem_Click later scans.
    ''' </summary>
    Private Sub DataGridView3_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView3.CellContentClick
        If e.ColumnIndex = 0 Then
            If DataGridView3.Item(0, e.RowIndex).Value = True Then
                DataGridView3.Item(0, e.RowIndex).Value = False
            Else
                DataGridView3.Item(0, e.RowIndex).Value = True
            End If
        End If
    End Sub
    Private Sub DataGridView3_CellEndEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView3.CellEndEdit
        On Error Resume Next
        If DataGridView3.RowCount > 0 Then
            Dim someConnection As New ADODB.Connection()
            someConnection.Open(pms.ADOStrcnn4)
            If e.ColumnIndex = 2 Then ' Name
            ElseIf e.ColumnIndex = 3 Then 'Content
            End If
            someConnection.Close()
        End If
    End Sub

    ''' <summary>
    ''' Enter on the Name (2) or Content (3) column starts editing instead of moving to the next
    ''' row. e.Handled stops the grid's default Enter navigation.
    ''' </summary>
    Private Sub DataGridView3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGridView3.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Enter And DataGridView3.CurrentCell.ColumnIndex = 2 Then
            e.Handled = True
            DataGridView3.BeginEdit(False)
        ElseIf e.KeyCode = Keys.Enter And DataGridView3.CurrentCell.ColumnIndex = 3 Then
            e.Handled = True
            DataGridView3.BeginEdit(False)
        End If
    End Sub
    Private Sub DataGridView3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView3.GotFocus
        On Error Resume Next
        ' Selection is highlighted in light blue only while the grid has focus. The LostFocus
        ' handler resets it to white, and the other grids in this form use the same pair.
        DataGridView3.RowsDefaultCellStyle.SelectionBackColor = Color.FromArgb(194, 224, 255)
    End Sub
    Private Sub DataGridView3_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView3.LostFocus
        On Error Resume Next
        Label8.Text = ""
        DataGridView3.RowsDefaultCellStyle.SelectionBackColor = Color.White
    End Sub


    Private Sub DataGridView3_CellEnter(ByVal sender As Object, ByVal e As Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView3.CellEnter
        On Error Resume Next
        If e.ColumnIndex = 5 Then Label11.Text = "Char: " & Len(DataGridView3.Item(3, e.RowIndex).Value.ToString()) & "/" & 140 Else Label11.Text = ""
    End Sub
    Private Sub DataGridView3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView3.Click
        On Error Resume Next
        If DataGridView3.ColumnCount > 3 And DataGridView3.ColumnCount > 0 Then
            ' Shows the length of the current row's Content text against a 140-character guide.
            ' For example, a 95-character template shows "Char: 95/140".
            Label11.Text = "Char: " & Len(DataGridView3.Item(3, DataGridView3.CurrentRow.Index).Value.ToString()) & "/140"
        End If

    End Sub
    ''' <summary>
    ''' Turns the grid's text editor into a multiline box that accepts Enter. Together with the
    ''' KeyDown handler, this lets template text contain line breaks.
    ''' </summary>
    Private Sub DataGridView3_EditingControlShowing(ByVal sender As System.Object, ByVal e As Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles DataGridView3.EditingControlShowing

        On Error Resume Next
        If TypeOf e.Control Is TextBox Then
            Dim t As TextBox = CType(e.Control, TextBox)
            t.Multiline = True
            t.AcceptsReturn = True
        End If
    End Sub

    ''' <summary>
    ''' Same manual check toggle as DataGridView3, for the message queue grid, whose column 0 is the
    ''' chk column.
    ''' </summary>
    Private Sub DataGridView4_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView4.CellContentClick
        If e.ColumnIndex = 0 Then
            If DataGridView4.Item(0, e.RowIndex).Value = True Then
                DataGridView4.Item(0, e.RowIndex).Value = False
            Else
                DataGridView4.Item(0, e.RowIndex).Value = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Requires a live internet check, then removes every checked row in SmsContainer by its sno
    ''' and reloads the queue. With nothing checked it only shows a message.
    ''' </summary>
    Private Sub mnusendMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnusendMenuItem.Click
        On Error Resume Next

        If jkIsConnectedIntx() = 1 Then
        Else : MsgBox("Internet Not available", MsgBoxStyle.SystemModal, "PMS") : Exit Sub
        End If

        ' From here on, errors go to L0 instead of being skipped, so a locked database can be
        ' retried.
        On Error GoTo L0
        Dim chkStatus As Boolean = False
        Dim r, lastRow As Integer

        If DataGridView4.RowCount > 0 Then
            Dim someConnection As New ADODB.Connection()
            someConnection.Open(pms.ADOStrcnn4)

            lastRow = DataGridView4.RowCount - 1

            For r = 0 To lastRow
                If DataGridView4.Rows(r).Cells(0).Value = True Then
                    chkStatus = True
                    Dim xmlUt As New pmsCommonNet4.xmlUtility
                    ' Column 7 is sno in the JK_LoadsmsContainer query (chk=0 … sno=7).
                    someConnection.Execute("delete * from SmsContainer where sno=" & CLng(DataGridView4.Item(7, r).Value))

                End If
            Next r
            someConnection.Close()
            If chkStatus Then
                JK_LoadsmsContainer()
            Else
                MsgBox("No Any Message Selected To Send !", MsgBoxStyle.Information)
            End If
            DataGridView4.Focus()
        Else
            MsgBox("No Any Message Available To Send !", MsgBoxStyle.Information)
        End If
        Exit Sub
' When Access reports a lock or an update conflict, the handler waits two seconds and Resume
' re-runs the failing statement. This repeats for as long as the error recurs. Any other error
' continues at the following statement.
L0:
        If Err.Description.Contains("currently locked by user") Or Err.Description.Contains("Could not update") Then
            Thread.Sleep(2000)
            Resume
        End If
        Resume Next
    End Sub


    ''' <summary>
    ''' Binds DataGridView4 to SmsContainer, newest sno first. The literal '0' column gives each row
    ''' an initially unchecked selection value at index 0, and the header check box is reset to
    ''' match.
    ''' </summary>
    Private Sub JK_LoadsmsContainer()
        On Error Resume Next


        chkdgv4.Checked = False
        Dim mysql As String = String.Empty

        mysql = "Select '0' as chk, smsFrom, pName, msgText, phone, msgType, cDate, sno From SmsContainer order by sno desc"
        Dim dtb As New DataTable
        Dim _OleDbSADPt As New OleDb.OleDbDataAdapter(mysql, pms.ADOStrcnn4)
        _OleDbSADPt.Fill(dtb)
        DataGridView4.DataSource = dtb
        _OleDbSADPt.Dispose()
    End Sub
    ''' <summary>
    ''' Binds DgSelTemplate to the templates in name order. Columns 0 to 4 are Name, Content,
    ''' SenderName, EntityID and TemplateID, which the mouse and double-click handlers index into.
    ''' </summary>
    Private Sub JK_LoadSelTemplate()
        On Error Resume Next

        Dim mysql As String = String.Empty
        mysql = "Select Name,Content,SenderName,EntityID,TemplateID From smsTemplate order by Name Asc"
        Dim dtbTemp As New DataTable
        Dim _OleDbSADPtTemp As New OleDb.OleDbDataAdapter(mysql, pms.ADOStrcnn4)
        _OleDbSADPtTemp.Fill(dtbTemp)
        DgSelTemplate.DataSource = dtbTemp
        _OleDbSADPtTemp.Dispose()

    End Sub

    ''' <summary>
    ''' Fills DataGridView6 with parties and their three phone numbers, with only the chk column
    ''' editable. With an account-type list, it keeps only parties in those types that have at least
    ''' one non-empty phone. Without one, it lists every party. Text18 chooses which phone check box
    ''' starts ticked.
    ''' </summary>
    Private Sub JK_LoadPartySelection(Optional ByVal asPartyAccount As String = "")
        On Error Resume Next

        ChecPhone1.Enabled = True : ChecPhone2.Enabled = True : ChecPhone3.Enabled = True
        ChecPhone2.CheckState = CheckState.Unchecked : ChecPhone3.CheckState = CheckState.Unchecked : ChecPhone1.CheckState = CheckState.Unchecked

        If Text18.Text.Trim.ToUpper = "PHONE1" Then
            ChecPhone1.CheckState = CheckState.Checked
        ElseIf Text18.Text.Trim.ToUpper = "PHONE2" Then
            ChecPhone2.CheckState = CheckState.Checked
        ElseIf Text18.Text.Trim.ToUpper = "PHONE3" Then
            ChecPhone3.CheckState = CheckState.Checked
        End If

        TxtFromDate.Text = "" : TxtToDate.Text = ""
        chkdgv4.Checked = False
        DataGridView6.Tag = "A"


        Dim mysql As String = String.Empty
        If asPartyAccount <> "" Then
            ' asPartyAccount is placed verbatim inside IN (...), so it must already be a
            ' comma-separated list of values in valid SQL form. iif(isnull(x),'',x) treats Null
            ' and empty phones alike.
            mysql = "Select 'false' as chk, pName ,PHONE1, PHONE2,PHONE3 From party where ( iif(isnull(phone1),'',phone1)<>''  or iif(isnull(phone2),'',phone2)<>''  or iif(isnull(phone3),'',phone3)<>'' ) and accounttype in (" & asPartyAccount & ")  order by pName"
        Else
            mysql = "Select 'false' as chk, pName ,phone1 as PHONE1, phone2 as PHONE2, phone3 as PHONE3 From party order by pName Asc"
        End If


        Dim dtb As New DataTable
        ' Party data uses pms.ADOStrcnn rather than the ADOStrcnn4 connection used for the SMS
        ' tables.
        Dim _OleDbSADPt As New OleDb.OleDbDataAdapter(mysql, pms.ADOStrcnn)
        _OleDbSADPt.Fill(dtb)
        DataGridView6.DataSource = dtb
        For Each Col As DataGridViewColumn In DataGridView6.Columns
            If Col.DataPropertyName = "chk" Then
                Col.ReadOnly = False
            Else
                Col.ReadOnly = True
            End If
        Next
        ' Puts the cursor on the first check cell. With no rows, this fails silently under On
        ' Error Resume Next.
        DataGridView6.CurrentCell = DataGridView6(0, 0)
        DataGridView6.Focus()
        _OleDbSADPt.Dispose()
    End Sub


    ''' <summary>
    ''' Fetches the sent-message history for this registration from the web service and binds it to
    ''' DataGridView2. Failures leave the grid as it was.
    ''' </summary>
    Private Sub JK_LoadsmsHistory()
        Try
            If jkIsConnectedIntx() = 1 Then
            Else : MsgBox("Internet Not available", MsgBoxStyle.SystemModal, "PMS") : Exit Sub
            End If
        Catch ex As Exception
        End Try
        Try
            Dim wsPMSPayment As New com.telsavia.pmsWebService
            Dim dt As DataTable = New DataTable
            Dim gMdt As Date = dtFromDate.Value.Date
            ' The upper bound is the day after the chosen end date, so the whole end day is
            ' covered. For example, choosing day 3 to day 5 queries from the start of day 3 to the
            ' start of day 6.
            Dim gMToDt As Date = DateAdd(DateInterval.Day, 1, dtToDate.Value.Date)


            Dim SMSorEMail As Integer = 0
            ' The selected index of cbOrderBy is passed as the SMS-or-email selector argument.
            SMSorEMail = cbOrderBy.SelectedIndex
            dt = wsPMSPayment.asGetClientsSMSDetails(asMdlXML.RegistrationNo, 3, 0, SMSorEMail, gMdt, gMToDt)
            DataGridView2.DataSource = dt
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Asks the web service to validate SMS activation for the registration number, with today's
    ''' date as dd/MM/yyyy. "LICEXPIRED" only informs the user, and "OK" enables SMS in PARAMETER2.
    ''' "FAILED" opens the payment page in the browser.
    ''' </summary>
    Private Sub mnuActivation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuActivation.Click
        On Error Resume Next
        If jkIsConnectedIntx() = 1 Then
            If asMdlXML.RegistrationNo = "" Then
                MsgBox("Registration No. Not Found !", MsgBoxStyle.Information)
            Else
                Dim jkString As String = String.Empty
                Dim mysql As String = String.Empty
                Dim pmsService As New com.telsavia.pmsWebService
                jkString = pmsService.ValidateSmsActivationService(asMdlXML.RegistrationNo, Format(Today, "dd/MM/yyyy"), True)
                If jkString = "LICEXPIRED" Then
                    MsgBox("Your license " & asMdlXML.RegistrationNo & " has been expired!" & Chr(13) & _
                           "For details, you may contact to PMS Central Support.", MsgBoxStyle.Information, "PMS SMS Activation")
                ElseIf jkString = "OK" Then

                    ' Deleting before inserting keeps a single USESMS row. UCASE makes the match
                    ' ignore the case of the stored field name.
                    mysql = "Delete * from parameter2 where UCASE(fieldname1)='USESMS'"
                    pms.G_Con.Execute(mysql)
                    mysql = "INSERT INTO PARAMETER2 (FIELDNAME1,FIELDVALUE1)VALUES('USESMS',1)"
                    pms.G_Con.Execute(mysql)

                    ' The setting is only written here. The message asks for a restart for it to
                    ' take effect.
                    MsgBox("SMS facility has been activated sucessfully!" & Chr(13) & _
                           "For details, you may contact to PMS Central Support." & Chr(13) & Chr(13) &
                           "Please restart your PMS Software to change effect.", MsgBoxStyle.Information, "PMS SMS Activation")
                Else
                    If jkString = "FAILED" Then
                        NavigateWebUrljk("http://vendor.example/fl/BuyerInfoPay.aspx?source=Activation&Activation=Y&SType='sms'&Lic=" & asMdlXML.RegistrationNo, "")
                    End If
                    pmsService = Nothing
                End If

            End If
        Else : MsgBox("Internet Not available", MsgBoxStyle.SystemModal, "PMS")
        End If
    End Sub

    ''' <summary>
    ''' Opens url with the named browser executable when one is given, and falls back to the system
    ''' default handler if that launch throws.
    ''' </summary>
    Private Sub NavigateWebUrljk(url As String, Optional browser As String = "")
        If browser <> "" Then
            Try
                Process.Start(browser, url)
            Catch ex As Exception
                Process.Start(url)  'start with default brower
            End Try


        Else : Process.Start(url)
        End If

    End Sub

    ''' <summary>
    ''' Returns 1 when an HTTP request to a well-known public site gets any response, and 0 on any
    ''' exception, such as no network or a timeout. Callers compare against 1.
    ''' </summary>
    Public Function jkIsConnectedIntx() As Integer

        Dim objUrl As New System.Uri("http://www.google.com/")
        Dim objWebReq As System.Net.WebRequest = WebRequest.Create(objUrl)
        Dim objResp As System.Net.WebResponse
        Try
            objResp = objWebReq.GetResponse
            objResp.Close()
            objWebReq = Nothing

            Return 1
        Catch ex As Exception
            Return 0
        End Try

    End Function

    ''' <summary>
    ''' Removes every checked queued message by sno (column 7) and reloads the grid. It uses the
    ''' same lock-retry error handler as mnusendMenuItem_Click.
    ''' </summary>
    Private Sub mnudeleteMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnudeleteMenuItem.Click
        On Error GoTo L0
        Dim chkStatus As Boolean = False
        Dim r, lastRow As Integer
        If DataGridView4.RowCount > 0 Then
            Dim someConnection As New ADODB.Connection()
            Dim rs As New ADODB.Recordset
            someConnection.Open(pms.ADOStrcnn4)

            lastRow = DataGridView4.RowCount - 1

            For r = 0 To lastRow
                If DataGridView4.Rows(r).Cells(0).Value = True Then
                    chkStatus = True
                    someConnection.Execute("delete * from SmsContainer where sno=" & CLng(DataGridView4.Item(7, r).Value))
                End If
            Next r
            someConnection.Close()
            If chkStatus Then
                JK_LoadsmsContainer()
            Else
                MsgBox("No Any Message Selected To Delete !", MsgBoxStyle.Information)
            End If
            DataGridView4.Focus()

        Else
            MsgBox("No Any Message Available To Delete !", MsgBoxStyle.Information)
        End If

        Exit Sub
L0:
        If Err.Description.Contains("currently locked by user") Or Err.Description.Contains("Could not update") Then
            Thread.Sleep(2000)
            Resume
        End If
        Resume Next
    End Sub


    Private Sub mnuRefreshMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRefreshMenuItem.Click
        On Error Resume Next
        JK_LoadsmsContainer()
    End Sub
    Private Sub btnShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShow.Click
        On Error Resume Next
        JK_LoadsmsHistory()
        cbOrderBy.Focus()
    End Sub

    Private Sub DataGridView4_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView4.GotFocus
        On Error Resume Next
        DataGridView4.RowsDefaultCellStyle.SelectionBackColor = Color.FromArgb(194, 224, 255)
    End Sub
    Private Sub DataGridView4_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView4.LostFocus
        On Error Resume Next
        DataGridView4.RowsDefaultCellStyle.SelectionBackColor = Color.White
    End Sub
    Private Sub DataGridView2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView2.GotFocus
        On Error Resume Next
        DataGridView2.RowsDefaultCellStyle.SelectionBackColor = Color.FromArgb(194, 224, 255)
    End Sub
    Private Sub DataGridView2_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView2.LostFocus
        On Error Resume Next
        DataGridView2.RowsDefaultCellStyle.SelectionBackColor = Color.White
    End Sub

    ''' <summary>
    ''' Shows or hides the template picker panel flp2 and swaps the plus/minus icon. Collapsing it
    ''' returns focus to the message box txtMover.
    ''' </summary>
    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        On Error Resume Next

        If flp2.Visible Then
            LinkLabel2.Image = My.Resources.sms_plus
            flp2.Visible = False
            If txtMover.Visible Then txtMover.Focus()
        Else
            LinkLabel2.Image = My.Resources.sms_minus
            flp2.Visible = True : flp2.BringToFront()

        End If
    End Sub

    ''' <summary>
    ''' Double-clicking a template name inserts that name into txtMover at the character under the
    ''' mouse pointer, one position past the index the text box reports.
    ''' </summary>
    Private Sub DgSelTemplate_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DgSelTemplate.CellDoubleClick
        On Error Resume Next

        If DgSelTemplate.CurrentCell.ColumnIndex = 0 Then
            Dim rpoint As Point = txtMover.PointToClient(Cursor.Position)
            Dim index As Integer = txtMover.GetCharIndexFromPosition(rpoint)
            index = index + 1
            txtMover.SelectionStart = index
            txtMover.SelectionLength = 0
            txtMover.SelectedText = DgSelTemplate.CurrentCell.Value.ToString()
            txtMover.Refresh()
        End If

    End Sub
    Private Sub DgSelTemplate_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles DgSelTemplate.DragEnter
        If e.Data.GetDataPresent(DataFormats.StringFormat) Then
            e.Effect = DragDropEffects.Copy
        End If
    End Sub
    Private Sub DgSelTemplate_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles DgSelTemplate.DragOver
        If e.Data.GetDataPresent(DataFormats.StringFormat) Then
            e.Effect = DragDropEffects.Copy
        End If
    End Sub
    Private Sub DgSelTemplate_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles DgSelTemplate.GotFocus
        On Error Resume Next
        DgSelTemplate.RowsDefaultCellStyle.SelectionBackColor = Color.FromArgb(194, 224, 255)
    End Sub
    Private Sub DgSelTemplate_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles DgSelTemplate.LostFocus
        On Error Resume Next
        DgSelTemplate.RowsDefaultCellStyle.SelectionBackColor = Color.White
    End Sub
    ''' <summary>
    ''' Left-pressing in the Name column starts a copy drag of that row's Content text (column 1)
    ''' into txtMover.
    ''' </summary>
    Private Sub DgSelTemplate_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DgSelTemplate.MouseDown
        On Error Resume Next
        If e.Button = MouseButtons.Left And DgSelTemplate.CurrentCell.ColumnIndex = 0 Then

            Dim hti As DataGridView.HitTestInfo = Me.DgSelTemplate.HitTest(e.X, e.Y)
            If (hti.Type = DataGridViewHitTestType.Cell) Then
                Me.DgSelTemplate.CurrentCell = Me.DgSelTemplate(hti.ColumnIndex, hti.RowIndex)
            End If

            txtMover.AllowDrop = True

            Dim seMsg As String = String.Empty
            seMsg = Me.DgSelTemplate(1, hti.RowIndex).Value.ToString() 'Content
            ' DoDragDrop does not return until the drag ends. Only then are the row's sender name,
            ' entity ID and template ID stored in the form-level fields, so they describe the
            ' template that was dragged.
            txtMover.DoDragDrop(seMsg.ToString, DragDropEffects.Copy Or DragDropEffects.Scroll)
            senderNamedrgCell = Me.DgSelTemplate(2, hti.RowIndex).Value.ToString()
            EntityIddrgCell = Me.DgSelTemplate(3, hti.RowIndex).Value.ToString()
            TemplateIddrgCell = Me.DgSelTemplate(4, hti.RowIndex).Value.ToString()
        End If

    End Sub

    ''' <summary>
    ''' The header check box sets every row's check cell in the message queue to its own state.
    ''' </summary>
    Private Sub chkdgv4_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkdgv4.CheckStateChanged
        On Error Resume Next
        Dim i As Integer
        If chkdgv4.CheckState = CheckState.Checked Then
            For i = 0 To DataGridView4.RowCount - 1
                DataGridView4.Item(0, i).Value = True
            Next
        Else
            For i = 0 To DataGridView4.RowCount - 1
                DataGridView4.Item(0, i).Value = False
            Next
        End If
    End Sub

    Private Sub DataGridView4_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles DataGridView4.Scroll
        If e.ScrollOrientation = ScrollOrientation.HorizontalScroll Then
            ' The header check box sits over column 0, so it is hidden whenever the grid is
            ' scrolled horizontally away from the left edge.
            If e.NewValue > 0 Then chkdgv4.Visible = False Else chkdgv4.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Toggles the party picker panel fl3. Opening it clears the account-group filter, reloads all
    ''' parties, and places the panel at a fixed position and size. Closing it returns focus to the
    ''' mobile numbers box.
    ''' </summary>
    Private Sub LLabInsertParty_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LLabInsertParty.LinkClicked
        On Error Resume Next
        If fl3.Visible Then
            LLabInsertParty.Image = My.Resources.sms_plus
            fl3.Visible = False
            If txtPMobileNos.Visible Then txtPMobileNos.Focus()
        Else
            TxtAcGroup.Text = ""
            RadCheck1.Checked = True
            JK_LoadPartySelection()
            LLabInsertParty.Image = My.Resources.sms_minus
            fl3.Location = New Point(350, 144)
            fl3.Size = New Size(431, 280)
            fl3.Visible = True : fl3.BringToFront()
            If RadCheck1.Checked = True Then
                RadCheck1.Focus()
            Else
                RadCheck2.Focus()

            End If
        End If
    End Sub
    ''' <summary>
    ''' Accepts string drags as copies, the same way DgSelTemplate does.
    ''' </summary>
    Private Sub DataGridView6_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles DataGridView6.DragEnter
        If e.Data.GetDataPresent(DataFormats.StringFormat) Then
            e.Effect = DragDropEffects.Copy
        End If
    End Sub
    Private Sub DataGridView6_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles DataGridView6.DragOver
        If e.Data.GetDataPresent(DataFormats.StringFormat) Then
            e.Effect = DragDropEffects.Copy
        End If
    End Sub

    Private Sub DataGridView6_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView6.GotFocus
        On Error Resume Next
        DataGridView6.RowsDefaultCellStyle.SelectionBackColor = Color.FromArgb(194, 224, 255)
    End Sub
    Private Sub DataGridView6_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView6.LostFocus
        On Error Resume Next
        DataGridView6.RowsDefaultCellStyle.SelectionBackColor = Color.White
    End Sub

End Class
