' Manages the message templates, the outgoing mail queue and the sent-mail history on this form,
' each in its own grid, using the database reached through ADOStrcnn4. Templates are added from
' the name and content boxes, edited in place in DataGridView3 and removed by ticking rows. Each
' of these changes is written at once, and JK_LoadTemplate then reloads the grid. The queue grid
' DataGridView4 and the template pick lists are filled through OleDb data adapters, while the
' history grid takes a table from asReadXMLFileForHistory and filters and sorts it by the chosen
' dates and order. Templates can be dragged from DgSelTemplate into the subject, matter and footer
' boxes, and a menu item checks the registration through a web service before switching mail on in
' parameter2.
Imports ADODB
Imports System.IO

Partial Public Class JK_FormEmailSetting
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Saves a new template from txtname and TxtContent, then clears both boxes and reloads
    ''' DataGridView3 so the new row appears with its assigned Sno.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        On Error Resume Next
        If txtname.Text.Trim = "" Then
            MsgBox("Please Enter Name ???", vbInformation)
            txtname.Focus()
            Exit Sub
        End If
        ' Line breaks are removed before trimming, so content made only of blank lines counts as
        ' empty and is rejected.
        If TxtContent.Text.Replace(vbCrLf, "").Trim = "" Then
            MsgBox("Please Enter Content ???", vbInformation)
            TxtContent.Focus()
            Exit Sub
        End If
        Dim idR As ADODB.Recordset
        Dim CmdC As ADODB.Connection

        idR = New ADODB.RecordsetClass
        cmdC = New Connection
        cmdC.Open(ADOStrcnn4)
        ' Works out the next Sno in the database itself: an empty table gives max(sno) as null, so
        ' the result is 1, and a highest Sno of 7 gives 8.
        idR = cmdC.Execute("select iif(isnull(max(sno)),1,max(sno)+1)  from smsTemplate ")

        ' Single quotes are doubled so that names and content containing apostrophes stay inside
        ' the SQL string literals. MdDate is written as the current date and time in local text
        ' form.
        CmdC.Execute("insert into smsTemplate([Sno],[Name],[Content],[MdDate]) values (" & idR.Fields(0).Value & ",'" & txtname.Text.Replace("'", "''") & "','" & TxtContent.Text.Replace("'", "''") & "','" & Date.Now & "')")

        idR.Close()
        cmdC.Close()
        txtname.Text = ""
        TxtContent.Text = ""

        JK_LoadTemplate()
        txtname.Focus()

    End Sub
    ''' <summary>
    ''' Escape sends focus back to the name box before the key is passed on to the shared Keyb
    ''' handler.
    ''' </summary>
    Private Sub Button3_KeyDown(sender As Object, e As KeyEventArgs) Handles Button3.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Escape Then
            txtname.Focus()
        End If
        DateFormatDll.Module1.Keyb(e)
    End Sub


    ''' <summary>
    ''' Rebuilds DataGridView3 from smsTemplate, one row per template. Column 0 is the unticked
    ''' selection box, column 1 Sno, column 2 Name, column 3 Content and column 4 the formatted
    ''' modification date; the delete and edit handlers depend on this column order.
    ''' </summary>
    Private Sub JK_LoadTemplate()
        On Error Resume Next
        Dim i As Integer
        Dim gookYet As Integer
        Dim rsLoad As ADODB.Recordset
        Dim strSql As String = String.Empty
        rsLoad = New ADODB.Recordset
        DataGridView3.Rows.Clear()

        strSql = "Select * From smsTemplate"

        Dim CmdC As ADODB.Connection
        CmdC = New Connection
        CmdC.Open(ADOStrcnn4)
        rsLoad = CmdC.Execute(strSql, , 64)
        gookYet = rsLoad.RecordCount

        ' Rows are read only when RecordCount reports -1, which is the value ADO gives for the
        ' forward-only recordset that Connection.Execute returns.
        If gookYet = -1 Then

            Do While Not rsLoad.EOF
                i = DataGridView3.Rows.Add
                DataGridView3(0, i).Value = False
                DataGridView3(1, i).Value = rsLoad.Fields("Sno").Value
                DataGridView3(2, i).Value = rsLoad.Fields("Name").Value
                DataGridView3(3, i).Value = rsLoad.Fields("Content").Value
                DataGridView3(4, i).Value = Format(rsLoad.Fields("MdDate").Value, "dd MMM yy tt")

                rsLoad.MoveNext()
            Loop

        End If
        rsLoad.Close()
        CmdC.Close()

        i = 0
        gookYet = 0
        rsLoad = Nothing
    End Sub

    ''' <summary>
    ''' Deletes every ticked template by its Sno in column 1, then reloads the grid and says whether
    ''' anything was selected.
    ''' </summary>
    Private Sub DeleteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteToolStripMenuItem.Click
        On Error Resume Next
        If DataGridView3.RowCount > 0 Then
            Dim iSdeleted As Boolean = False

            Dim cmdC As ADODB.Connection
            cmdC = New Connection
            cmdC.Open(ADOStrcnn4)

            For i As Integer = 0 To DataGridView3.RowCount - 1
                ' VB compares a Boolean True with -1 as equal, so this matches rows whose tick box
                ' was set to True by the CellContentClick handler.
                If DataGridView3.Rows(i).Cells(0).Value = -1 Then
                    cmdC.Execute("delete * from smsTemplate where Sno=" & DataGridView3.Rows(i).Cells(1).Value)
                    iSdeleted = True
                End If
            Next
            ' This file under the application folder is removed on every run of the delete,
            ' whether or not any template was ticked; File.Delete does not fail when the file is
            ' absent.
            File.Delete(My.Application.Info.DirectoryPath & "\OPERATION\SMSMAIL\" & "smsTemplateUpdater.xml")
            cmdC.Close()
            JK_LoadTemplate()
            If iSdeleted Then
                MsgBox("Templates deleted successfully.", vbInformation, "PMS")
            Else
                MsgBox("Select template first.", vbInformation, "PMS")
            End If


            DataGridView3.Focus()

        Else
            MsgBox("No any template is available.", vbInformation, "PMS")
        End If
    End Sub

    ''' <summary>
    ''' Flips the tick value by code when the box in column 0 is clicked, so the cell value changes
    ''' at once instead of waiting for the edit to be committed.
    ''' </summary>
    Private Sub DataGridView3_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView3.CellContentClick
        If e.ColumnIndex = 0 Then
            If DataGridView3(0, e.RowIndex).Value = True Then
                DataGridView3(0, e.RowIndex).Value = False
            Else
                DataGridView3(0, e.RowIndex).Value = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes an edited Name (column 2) or Content (column 3) straight back to its row, matched by
    ''' the Sno in column 1, and refreshes MdDate. Edits to any other column are not saved.
    ''' </summary>
    Private Sub DataGridView3_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView3.CellEndEdit
        On Error Resume Next
        If DataGridView3.RowCount > 0 Then


            Dim cmdC As ADODB.Connection
            cmdC = New Connection
            cmdC.Open(ADOStrcnn4)


            If e.ColumnIndex = 2 Then
                ' Appending "" turns an empty cell into an empty string before the quotes are
                ' doubled. Option 128 tells ADO the statement returns no records.
                cmdC.Execute("update smsTemplate set [Name]='" & (DataGridView3.Rows(e.RowIndex).Cells(2).Value & "").Replace("'", "''") &
                             "', MdDate ='" & Date.Now & "' where Sno=" & DataGridView3.Rows(e.RowIndex).Cells(1).Value, , 128)
            ElseIf e.ColumnIndex = 3 Then
                cmdC.Execute("update smsTemplate set [Content]='" & (DataGridView3.Rows(e.RowIndex).Cells(3).Value & "").Replace("'", "''") &
                             "', MdDate ='" & Date.Now & "' where Sno=" & DataGridView3.Rows(e.RowIndex).Cells(1).Value, , 128)
            End If

            cmdC.Close()
        End If

    End Sub

    ''' <summary>
    ''' Enter on a Name or Content cell starts editing instead of moving down a row; marking the key
    ''' as handled stops the grid's default move.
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
        DataGridView3.RowsDefaultCellStyle.SelectionBackColor = Color.FromArgb(194, 224, 255)
    End Sub

    Private Sub DataGridView3_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView3.LostFocus
        On Error Resume Next
        Label8.Text = ""
        DataGridView3.RowsDefaultCellStyle.SelectionBackColor = Color.White
    End Sub

    Private Sub DataGridView3_CellEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView3.CellEnter
        On Error Resume Next
        ' Shows the content length of the current row against a limit of 140 when column 5 is
        ' entered; for content "Hello" the label reads "Char: 5/140".
        If e.ColumnIndex = 5 Then
            Label11.Text = "Char: " & Len(DataGridView3(3, e.RowIndex).Value.ToString) & "/" & 140
        Else
            Label11.Text = ""
        End If

    End Sub

    Private Sub DataGridView3_Click(sender As Object, e As EventArgs) Handles DataGridView3.Click
        On Error Resume Next
        ' The check for more than three columns ensures that column 3, which holds the content,
        ' exists before its length is read for the current row.
        If DataGridView3.ColumnCount > 3 And DataGridView3.ColumnCount > 0 Then
            Label11.Text = "Char: " & Len(DataGridView3(3, DataGridView3.CurrentRow.Index).Value.ToString) & "/140"
        End If
    End Sub

    Private Sub DataGridView3_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles DataGridView3.EditingControlShowing
        On Error Resume Next
        ' Works together with the Enter handling above: Enter opens the editor, and inside the
        ' editor Enter then adds a line instead of ending the edit.
        If TypeOf e.Control Is TextBox Then
            Dim dataGridViewTextBox = DirectCast(e.Control, Windows.Forms.TextBox)
            ' Allow the Return key to enter a newline
            dataGridViewTextBox.Multiline = True
            dataGridViewTextBox.AcceptsReturn = True
        End If
    End Sub

    ''' <summary>
    ''' Same click-to-toggle tick handling as for DataGridView3, here for the queue grid.
    ''' </summary>
    Private Sub DataGridView4_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView4.CellContentClick
        If e.ColumnIndex = 0 Then
            If DataGridView4(0, e.RowIndex).Value = True Then
                DataGridView4(0, e.RowIndex).Value = False
            Else
                DataGridView4(0, e.RowIndex).Value = True
            End If
        End If
    End Sub

    Private Sub mnusendMenuItem_Click(sender As Object, e As EventArgs) Handles mnusendMenuItem.Click
        On Error Resume Next
        ' The connection test runs before any error trap is set, so without a working connection
        ' nothing in the queue is touched.
        If jkIsConnectedIntx() = 0 Then
            MsgBox("Internet Not available", MsgBoxStyle.SystemModal, "PMS")
            Exit Sub
        End If
        On Error GoTo err1
        Dim iSselected As Boolean = False
        If DataGridView4.RowCount > 0 Then


            Dim cmdC As ADODB.Connection
            cmdC = New Connection
            cmdC.Open(ADOStrcnn4)

            For i As Integer = 0 To DataGridView4.RowCount - 1
                If DataGridView4.Rows(i).Cells(0).Value = True Then
                    iSselected = True
                    Dim XMLC As New pmsCommonNet4.xmlUtility
                    ' Column 10 of DataGridView4 holds sno, because it is the eleventh field in
                    ' the query used by JK_LoadMailContainer.
                    cmdC.Execute("delete * from MailContainer where sno=" & DataGridView4(10, i).Value)
                End If
            Next

            cmdC.Close()
            If iSselected Then
                JK_LoadMailContainer()
            Else
                MsgBox("No Any Message Selected To Send !", MsgBoxStyle.Information)
            End If
            DataGridView4.Focus()
        Else
            MsgBox("No Any Message Available To Send !", MsgBoxStyle.Information)
        End If
        Exit Sub
' For lock or update errors, waits two seconds and uses Resume to run the failing statement again,
' so it keeps retrying for as long as that message recurs. Any other error skips to the next
' statement.
err1:
        If Err.Description.Contains("currently locked by user") Or Err.Description.Contains("Could not update") Then
            Threading.Thread.Sleep(2000)
            Resume
        End If
        Resume Next
    End Sub

    ''' <summary>
    ''' Unticks the select-all box, then fills DataGridView4 from MailContainer with the newest sno
    ''' first. The constant '0' gives a leading chk column that starts unticked.
    ''' </summary>
    Private Sub JK_LoadMailContainer()
        On Error Resume Next
        chkdgv4.Checked = False

        Dim strSql As String = String.Empty
        strSql = "Select '0' as chk, smsFrom, pName, Mailmatter, Pemail, Mailsubject, Mailfooter, Attaddress, msgType, cDate, sno From MailContainer order by sno desc"

        Dim dtSrc As New DataTable
        Dim da As System.Data.OleDb.OleDbDataAdapter
        da = New System.Data.OleDb.OleDbDataAdapter(strSql, ADOStrcnn4)
        da.Fill(dtSrc)
        ' Binding a new DataTable replaces the grid's rows and columns as a whole, so the ticks
        ' from before the reload are gone.
        DataGridView4.DataSource = dtSrc
        da.Dispose()
    End Sub

    ''' <summary>
    ''' Both pick lists are bound to the same DataTable, so they show the same rows, ordered by
    ''' name. Column 1 is Content, which is the text the drag code sends.
    ''' </summary>
    Private Sub JK_LoadSelTemplate()
        On Error Resume Next
        Dim strSql As String = String.Empty

        strSql = "Select Name,Content From smsTemplate order by Name Asc"

        Dim dtSrc As New DataTable
        Dim da As System.Data.OleDb.OleDbDataAdapter
        da = New System.Data.OleDb.OleDbDataAdapter(strSql, ADOStrcnn4)
        da.Fill(dtSrc)
        DgSelTemplate.DataSource = dtSrc
        DgSelTemplate3.DataSource = dtSrc
        da.Dispose()
    End Sub

    ''' <summary>
    ''' Shows the history table filtered to the chosen date range and sorted by the order chosen in
    ''' cbOrderBy; any exception is caught and ignored.
    ''' </summary>
    Private Sub JK_LoadMailHistory()
        Try
            Dim dtXML As New DataTable

            Dim dtFD_History As Date
            dtFD_History = dtFromDate.Value.Date

            Dim dtTD_History As Date
            ' One day is added to the end date so the whole last day is included: choosing the
            ' same day D for both gives the range from D 00:00 to the next day 00:00.
            dtTD_History = DateAdd(DateInterval.Day, 1, dtToDate.Value.Date)

            Dim orderBy As Integer = 0

            orderBy = cbOrderBy.SelectedIndex


            dtXML = asReadXMLFileForHistory(1)
            Dim strOrderBY As String = String.Empty
            ' The sort is chosen by the combo's text; any text not listed here falls back to sno
            ' descending.
            If cbOrderBy.Text = "Date Wise Descending" Then
                strOrderBY = " [DATE TIME] desc"
            ElseIf cbOrderBy.Text = "Date Wise Ascending" Then
                strOrderBY = " [DATE TIME] Asc"
            ElseIf cbOrderBy.Text = "Received Email Wise" Then
                strOrderBY = " [EMAIL TO] Asc"
            ElseIf cbOrderBy.Text = "Status Wise" Then
                strOrderBY = " [STATUS] Asc"
            ElseIf cbOrderBy.Text = "Operator Wise" Then
                strOrderBY = " [OPERATOR] Asc"
            Else
                strOrderBY = " [sno] desc"
            End If

            ' DataView filter expressions read #...# date literals month first, so the dates are
            ' formatted as MM/dd/yyyy whatever the local date format.
            dtXML.DefaultView.RowFilter = "[DATE TIME] >= #" & Format(dtFD_History, "MM/dd/yyyy") & "# AND [DATE TIME] <= #" & Format(dtTD_History, "MM/dd/yyyy") & "#"
            dtXML.DefaultView.Sort = strOrderBY
            ' A grid bound to a DataTable shows its DefaultView, so the row filter and sort set
            ' above apply to what is displayed.
            DataGridView2.DataSource = dtXML

            DataGridView2.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Activates mail in two web service calls. A FAILED reply to the first call stops with a
    ''' licence message. An OK reply to the second call stores USEMAIL=1 in parameter2, while a
    ''' FAILED reply opens a payment page in the browser.
    ''' </summary>
    Private Sub mnuActivation_Click(sender As Object, e As EventArgs) Handles mnuActivation.Click
        On Error Resume Next
        If jkIsConnectedIntx() = 1 Then

            If asMdlXML.RegistrationNo = "" Then
                MsgBox("Registration No. Not Found !", vbInformation)
                Exit Sub
            End If
            Dim StrSQL As String = String.Empty
            Dim webClass As New ELDETRO.com.telsavia.pmsWebService
            ' The current date is sent as dd/MM/yyyy text together with the registration number.
            StrSQL = webClass.asWSCheckServices(10, asMdlXML.RegistrationNo, "" & Format(Today, "dd/MM/yyyy") & "", True)
            If StrSQL = "FAILED" Then
                MsgBox("Your license " + asMdlXML.RegistrationNo + " is either expired or not valid!" & vbCr & "For details, you may contact to PMS central support.", vbInformation, "PMS MAIL Activation")
                Exit Sub
            End If

            StrSQL = ""
            StrSQL = webClass.asWSCheckServices(5, asMdlXML.RegistrationNo, "" & Format(Today, "dd/MM/yyyy") & "", True)
            If StrSQL = "OK" Then
                Dim CmdStr As String = String.Empty
                ' The existing USEMAIL row is deleted before the insert, whatever its letter case,
                ' so parameter2 keeps a single row for it.
                CmdStr = "Delete * from parameter2 where UCASE(fieldname1)='USEMAIL'"
                G_Con.Execute(CmdStr)
                CmdStr = "INSERT INTO PARAMETER2 (FIELDNAME1,FIELDVALUE1)VALUES('USEMAIL',1)"
                G_Con.Execute(CmdStr)

                MsgBox("MAIL facility has been activated sucessfully!" & vbCr & "For details, you may contact to PMS central support." & vbCr & vbCr & "Please restart your PMS Software to change effect.", vbInformation, "PMS MAIL Activation")
            Else
                If StrSQL = "FAILED" Then
                    NavigateWebUrljk("http://pms-licensing.example/fl/BuyerInfoPay.aspx?source=Activation&Activation=Y&SType='mail'&Lic=" & asMdlXML.RegistrationNo & "")
                End If
                webClass = Nothing
            End If
        Else
            MsgBox("Internet Not available", MsgBoxStyle.SystemModal, "PMS")
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Opens a URL. With a browser path it first tries that program with the URL as argument and
    ''' falls back to the system default handler if starting it fails.
    ''' </summary>
    Private Sub NavigateWebUrljk(ByVal url As String, Optional ByVal browser As String = "")
        If browser <> "" Then
            Try
                System.Diagnostics.Process.Start(browser, url)
            Catch ex As Exception
                System.Diagnostics.Process.Start(url)
            End Try
        Else
            System.Diagnostics.Process.Start(url)
        End If
    End Sub


    ''' <summary>
    ''' Returns 1 if a web request to a fixed public address gets a response and 0 if anything
    ''' throws, including a timeout, a name lookup failure or an HTTP error status. The call blocks
    ''' the form until it finishes.
    ''' </summary>
    Public Function jkIsConnectedIntx() As Integer
        Dim address As System.Uri = New Uri("http://www.google.com/")
        Dim request As System.Net.WebRequest = System.Net.WebRequest.Create(address)
        Dim response As System.Net.WebResponse
        Try
            response = request.GetResponse
            response.Close()
            request = Nothing
            jkIsConnectedIntx = 1
        Catch ex As Exception
            jkIsConnectedIntx = 0
        End Try
    End Function

    ''' <summary>
    ''' Deletes the ticked queue rows by the sno in column 10 and reloads the queue, retrying locked
    ''' writes in the same way as the send item.
    ''' </summary>
    Private Sub mnudeleteMenuItem_Click(sender As Object, e As EventArgs) Handles mnudeleteMenuItem.Click

        On Error GoTo err1
        Dim iSselected As Boolean = False
        If DataGridView4.RowCount > 0 Then
            Dim cmdC As ADODB.Connection
            Dim rsC As ADODB.Recordset

            cmdC = New Connection
            rsC = New ADODB.Recordset
            cmdC.Open(ADOStrcnn4)

            For i As Integer = 0 To DataGridView4.RowCount - 1
                If DataGridView4.Rows(i).Cells(0).Value = True Then
                    iSselected = True
                    cmdC.Execute("delete * from MailContainer where sno=" & DataGridView4(10, i).Value)
                End If
            Next

            cmdC.Close()
            If iSselected Then
                JK_LoadMailContainer()
            Else
                MsgBox("No Any Message Selected To Delete !", MsgBoxStyle.Information)
            End If
            DataGridView4.Focus()
        Else
            MsgBox("No Any Message Available To Delete !", MsgBoxStyle.Information)
        End If
        Exit Sub
' Lock and update errors are retried every two seconds through Resume, and other errors continue
' with the next statement.
err1:
        If Err.Description.Contains("currently locked by user") Or Err.Description.Contains("Could not update") Then
            Threading.Thread.Sleep(2000)
            Resume
        End If
        Resume Next
    End Sub

    Private Sub mnuRefreshMenuItem_Click(sender As Object, e As EventArgs) Handles mnuRefreshMenuItem.Click
        On Error Resume Next
        JK_LoadMailContainer()
    End Sub

    Private Sub btnShow_Click(sender As Object, e As EventArgs) Handles btnShow.Click
        On Error Resume Next
        JK_LoadMailHistory()
        cbOrderBy.Focus()
    End Sub

    ''' <summary>
    ''' The light blue selection colour is used only while the grid has focus, so only the focused
    ''' grid shows a highlighted row.
    ''' </summary>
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

    Private Sub LinkLabel2_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        On Error Resume Next
        ' Shows or hides the flp2 panel and switches the link's image between plus and minus.
        ' BringToFront draws the panel above any control it overlaps.
        If flp2.Visible = True Then
            LinkLabel2.Image = My.Resources.sms_plus
            flp2.Visible = False
        Else
            LinkLabel2.Image = My.Resources.sms_minus
            flp2.Visible = True
            flp2.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' The template grid shows a copy or move cursor only for string data, which is what the drag
    ''' started in its MouseDown carries.
    ''' </summary>
    Private Sub DgSelTemplate_DragEnter(sender As Object, e As DragEventArgs) Handles DgSelTemplate.DragEnter
        If (e.Data.GetDataPresent(DataFormats.StringFormat)) Then
            e.Effect = DragDropEffects.Copy Or DragDropEffects.Move
        End If
    End Sub

    Private Sub DgSelTemplate_DragOver(sender As Object, e As DragEventArgs) Handles DgSelTemplate.DragOver
        If (e.Data.GetDataPresent(DataFormats.StringFormat)) Then
            e.Effect = DragDropEffects.Copy Or DragDropEffects.Move
        End If
    End Sub

    Private Sub DgSelTemplate_GotFocus(sender As Object, e As EventArgs) Handles DgSelTemplate.GotFocus
        On Error Resume Next
        DgSelTemplate.RowsDefaultCellStyle.SelectionBackColor = Color.FromArgb(194, 224, 255)
    End Sub

    Private Sub DgSelTemplate_LostFocus(sender As Object, e As EventArgs) Handles DgSelTemplate.LostFocus
        On Error Resume Next
        DgSelTemplate.RowsDefaultCellStyle.SelectionBackColor = Color.White
    End Sub

    Private Sub DgSelTemplate_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DgSelTemplate.MouseDown
        On Error Resume Next
        ' A drag starts only on a left click while the current cell is in the first column. The
        ' hit test then moves the current cell to the cell under the mouse.
        If (e.Button = Windows.Forms.MouseButtons.Left And DgSelTemplate.CurrentCell.ColumnIndex = 0) Then
            Dim hti = DgSelTemplate.HitTest(e.X, e.Y)
            If hti.Type = DataGridViewHitTestType.Cell Then
                DgSelTemplate.CurrentCell = DgSelTemplate(hti.ColumnIndex, hti.RowIndex)
            End If

            ' Each handler is removed before it is added so that repeated clicks do not attach it
            ' twice; removing a handler that is not attached does nothing. The same is done for
            ' all three target boxes.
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

            Dim str As String = String.Empty
            ' The dragged text is the Content column of the clicked row, not the template name
            ' shown in column 0.
            str = DgSelTemplate(1, hti.RowIndex).Value.ToString
            txtMover.DoDragDrop(str.ToString, DragDropEffects.Copy Or DragDropEffects.Move)

        End If


    End Sub

    ''' <summary>
    ''' The select-all box sets every row's tick in the queue grid to match its own state. It also
    ''' clears all ticks when JK_LoadMailContainer unticks it before a reload.
    ''' </summary>
    Private Sub chkdgv4_CheckStateChanged(sender As Object, e As EventArgs) Handles chkdgv4.CheckStateChanged
        On Error Resume Next
        If chkdgv4.CheckState = CheckState.Checked Then
            For i As Integer = 0 To DataGridView4.RowCount - 1
                DataGridView4(0, i).Value = True
            Next
        Else
            For i As Integer = 0 To DataGridView4.RowCount - 1
                DataGridView4(0, i).Value = False
            Next
        End If
    End Sub

End Class
