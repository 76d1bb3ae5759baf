' Handles the e-mail settings form's events: key and focus navigation, tab switching, filling in
' server defaults from the sender address, a manual send-details panel, loading mail and SMS
' history, and creating default invoice types. Two template grids act as drag sources. A left
' click in their first column wires drop handlers onto the three "3" text boxes and starts a drag
' of cell text from txtMover, so those boxes accept the drop. Most handlers swallow errors with On
' Error Resume Next. Two instead retry the failing statement every 2 seconds while the error text
' reports a lock. History is read from an XML file beside the executable, and invoice types are
' written to the smsmessagetextsetting table through the shared G_OleCon connection.
Imports System.Xml
Imports DateFormatDll

Partial Public Class JK_FormEmailSetting
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Read by Command7_Click, which copies its checked state into the shared Instant_Sms flag as 1
    ''' or 0.
    ''' </summary>
    Public WithEvents che_InstantMail As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' These three are plain TextBox controls, whatever their names say. They start accepting drops
    ''' only after a grid MouseDown handler attaches the txtMover drag handlers and sets AllowDrop.
    ''' </summary>
    Public WithEvents footerRichTextBox3 As System.Windows.Forms.TextBox
    Public WithEvents matterRichTextBox3 As System.Windows.Forms.TextBox
    Public WithEvents subjectRichTextBox3 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Rebuilds the footer text as the part before the caret, then mystr1, then the part from the
    ''' caret onward. The caret ends up just past mystr1. Only a drag that comes from an MSHFlexGrid
    ''' control changes the text.
    ''' </summary>
    Private Sub footerRichTextBox_DragDrop(ByRef Source As System.Windows.Forms.Control, ByRef X As Single, ByRef Y As Single)
        On Error Resume Next

        Dim mystr As String = String.Empty
        Dim mystr1 As String = String.Empty
        Dim mystr2 As String = String.Empty
        Dim mystr3 As String = String.Empty
        Dim mylen As Integer
        Dim mystr4 As String = String.Empty
        If TypeOf Source Is AxMSHierarchicalFlexGridLib.AxMSHFlexGrid Then
            footerRichTextBox.Focus()
            ' SelectionStart is a 0-based caret position, and Left takes that many characters.
            ' With "abcd" and the caret at 2, mystr2 is "ab".
            mystr2 = Microsoft.VisualBasic.Left(footerRichTextBox.Text, footerRichTextBox.SelectionStart)

            ' Mid is 1-based, so SelectionStart + 1 starts at the caret. With the caret at 2 in
            ' "abcd", mystr3 is "cd".
            If footerRichTextBox.Text <> "" Then
                mystr3 = Microsoft.VisualBasic.Mid(footerRichTextBox.Text, footerRichTextBox.SelectionStart + 1)
            End If
            mylen = footerRichTextBox.SelectionStart
            mystr4 = mystr2 & mystr1 & mystr3
            footerRichTextBox.Text = mystr4
            footerRichTextBox.SelectionStart = mylen + Len(mystr1)
        End If
        mystr = Nothing
        mystr1 = Nothing
        mystr2 = Nothing
        mystr3 = Nothing
        mylen = Nothing
        mystr4 = Nothing

    End Sub

    Private Sub footerRichTextBox_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles footerRichTextBox.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        ' KeyData carries the modifier flags above the low 16 bits. Dividing by &H10000 maps Shift
        ' to 1, Ctrl to 2 and Alt to 4, and adds them when several are held.
        Dim Shift As Integer = eventArgs.KeyData \ &H10000
    End Sub

    Private Sub footerRichTextBox_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles footerRichTextBox.MouseDown

    End Sub

    Private Sub footerCheck_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles footerCheck.KeyPress
        'MODIFIED ON 06-12-2006
        On Error Resume Next
        Call KeyF(eventArgs)

    End Sub


    Private Sub attachmentCheck_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)

        'MODIFIED ON 06-12-2006
        On Error Resume Next
        Call KeyF(eventArgs)

    End Sub

    Private Sub activeCheck_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles activeCheck.KeyPress

        'MODIFIED ON 06-12-2006
        On Error Resume Next
        Call KeyF(eventArgs)

    End Sub

    ''' <summary>
    ''' Runs on every tab change. It calls MailDefault with three empty variables, then puts focus
    ''' on the first input of the tab just selected. Tabs other than 0, 1 and 2 keep the current
    ''' focus.
    ''' </summary>
    Private Sub SSTab1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles SSTab1.SelectedIndexChanged

        On Error Resume Next
        ' A Static local is initialised once, on the first call, and keeps its value between
        ' calls. Each call then overwrites it with the current index.
        Static PreviousTab As Integer = SSTab1.SelectedIndex

        Dim pOutlook = Nothing
        Dim PNameSpace = Nothing
        Dim PStore = Nothing
        MailDefault(pOutlook, PNameSpace, PStore)
        PreviousTab = SSTab1.SelectedIndex
        Select Case SSTab1.SelectedIndex
            Case 0
                Text28.Focus()

            Case 1
                invoicetypeComboBox.Focus()
            Case 2
                invoicetypeComboBox3.Focus()
        End Select


    End Sub

    Private Sub SSTab1_KeyPress(eventSender As Object, eventArgs As KeyPressEventArgs) Handles SSTab1.KeyPress
        On Error Resume Next

        If Asc(eventArgs.KeyChar) = 13 Then
            Select Case SSTab1.SelectedIndex
                Case 0
                Case 1
                Case 2
                Case 3
            End Select
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))

    End Sub


    Private Sub JK_SetMailSettingExtra()

        On Error GoTo Err

        If Not Text28.Text.Contains("@") Then Exit Sub


        If Text28.Text.ToLower.Contains("@gmail.") Then
            'gmail.com
            Text26.Text = "smtp.gmail.com"
            Text25.Text = "pop.gmail.com"
            Check2.CheckState = CheckState.Checked
            Text2.Text = "587"
        ElseIf Text28.Text.ToLower.Contains("@outlook.") Then
            'outlook.com
            Text26.Text = "smtp.live.com"
            Text25.Text = "pop3.live.com"
            Check2.CheckState = CheckState.Checked
            Text2.Text = "25"


        ElseIf Text28.Text.ToLower.Contains("@yahoo.") Then
            'yahoo.com
            Text26.Text = "smtp.mail.yahoo.com"
            Text25.Text = "pop.mail.yahoo.com"
            Check2.CheckState = CheckState.Unchecked
            Text2.Text = "587"

        End If

        Exit Sub
' Errors whose text mentions a lock or a failed update pause 2 seconds and rerun the same
' statement with Resume. This repeats for as long as the error keeps coming back. Any other error
' goes on with the next statement.
Err:


        If (Err.Description.Contains("currently locked by user") Or Err.Description.Contains("Could not update")) = True Then
            System.Threading.Thread.Sleep(2000)
            Resume
        End If
        Resume Next

    End Sub


    Private Sub Check1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Check1.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub

    Private Sub Check1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Check1.KeyPress

        'MODIFIED ON 06-12-2006
        On Error Resume Next
        Call KeyF(eventArgs)
    End Sub

    ''' <summary>
    ''' Resets the shared curRow and curCol to 1 and 2 on every key press the form receives.
    ''' </summary>
    Private Sub JK_FormEmailSetting_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        On Error Resume Next
        curRow = 1
        curCol = 2
    End Sub


    ''' <summary>
    ''' Checks the address, subject and message fields in that order. It stops at the first one that
    ''' is blank after trimming and gives that field focus. When all three are filled, it copies the
    ''' trimmed values and flags into locals, updates Instant_Sms, and clears the four entry fields.
    ''' </summary>
    Private Sub Command7_Click(sender As Object, e As EventArgs) Handles Command7.Click
        '   MODIFIED ON 06-12-2006
        On Error GoTo Err

        Dim sub1 As String = String.Empty
        Dim txt As String = String.Empty
        Dim assign As String = String.Empty
        Dim ableBills As String = "0"

        Dim accountType As String = String.Empty
        Dim password As String = String.Empty
        Dim server As String = String.Empty

        Dim attachment As String = String.Empty
        Dim emailid As String = String.Empty
        Dim matter As String = String.Empty
        Dim Subject As String = String.Empty

        If Text6.Text.Trim.Length = 0 Then
            MsgBox("Enter Email Address")
            Text6.Focus()
            Exit Sub
        End If

        If Text20.Text.Trim.Length = 0 Then
            MsgBox("Enter Subject")
            Text20.Focus()
            Exit Sub
        End If

        If Text10.Text.Trim.Length = 0 Then
            MsgBox("Enter Message")
            Text10.Focus()
            Exit Sub
        End If


        emailid = Text6.Text.Trim
        Subject = Text20.Text.Trim
        matter = Text10.Text.Trim
        attachment = Text9.Text.Trim

        accountType = Text3.Text.Trim
        password = Text4.Text.Trim
        server = Text12.Text.Trim


        ' CheckState value 1 is Checked, so ableBills becomes "1" only for a checked box. An
        ' Indeterminate box gives "0".
        If Check1.CheckState = 1 Then
            ableBills = "1"
        Else
            ableBills = "0"
        End If

        ' Val reads the leading number, and a nonzero result counts as True. "12" or "7abc" sets
        ' assign, while "", "0" and "abc" leave it empty.
        If Val(Text1.Text) Then assign = Text1.Text

        If che_InstantMail.CheckState = 1 Then Instant_Sms = 1 Else Instant_Sms = 0

        Text6.Text = ""
        Text20.Text = ""
        Text10.Text = ""
        Text9.Text = ""
        Exit Sub
Err:


        If (Err.Description.Contains("currently locked by user") Or Err.Description.Contains("Could not update")) = True Then
            System.Threading.Thread.Sleep(2000)
            Resume
        End If
        Resume Next
    End Sub

    Private Sub Text26_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Text26.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub
    ''' <summary>
    ''' Builds a history table from xmlMailSMSHistory.xml in the startup folder. A tp of 0 reads the
    ''' SMS nodes into 7 columns, and any other value reads the MAIL nodes into 9 columns. The
    ''' method has no error handler, so a missing or malformed file, or a date that cannot be
    ''' parsed, throws to the caller.
    ''' </summary>
    Function asReadXMLFileForHistory(ByVal tp As Integer) As DataTable
        Dim path As String = Application.StartupPath & "\xmlMailSMSHistory.xml"
        Dim xmldoc As New XmlDocument()
        Dim nodeList As XmlNodeList
        xmldoc.Load(path)
        Dim xmlrt As XmlElement = xmldoc.DocumentElement
        Dim dt As New DataTable

        If tp = 0 Then '//SMS
            nodeList = xmlrt.SelectNodes("/PMSSMS/SMS")
            dt.Columns.Add(New DataColumn("SNO", GetType(String)))
            dt.Columns.Add(New DataColumn("DATE TIME", GetType(DateTime)))
            dt.Columns.Add(New DataColumn("MOBILENO", GetType(String)))
            dt.Columns.Add(New DataColumn("SMSTEXT", GetType(String)))
            dt.Columns.Add(New DataColumn("STATUS", GetType(String)))
            dt.Columns.Add(New DataColumn("OPERATOR", GetType(String)))
            dt.Columns.Add(New DataColumn("COMPUTER", GetType(String)))
        Else   '//Mail
            nodeList = xmlrt.SelectNodes("/PMSSMS/MAIL")

            dt.Columns.Add(New DataColumn("SNO", GetType(String)))
            dt.Columns.Add(New DataColumn("DATE TIME", GetType(DateTime)))
            dt.Columns.Add(New DataColumn("EMAIL TO", GetType(String)))
            dt.Columns.Add(New DataColumn("SUBJECT", GetType(String)))
            dt.Columns.Add(New DataColumn("MATTER", GetType(String)))
            dt.Columns.Add(New DataColumn("ATT", GetType(String)))
            dt.Columns.Add(New DataColumn("STATUS", GetType(String)))
            dt.Columns.Add(New DataColumn("OPERATOR", GetType(String)))
            dt.Columns.Add(New DataColumn("COMPUTER", GetType(String)))
        End If
        Dim cnt As Long = 0
        ' Nodes without children are skipped and take no number, so SNO counts only the rows
        ' actually added. If the first and third nodes have children, their rows get "1" and "2".
        For Each xmlChld As XmlNode In nodeList
            If (xmlChld.HasChildNodes) Then
                cnt = cnt + 1
                Dim dr As DataRow
                dr = dt.NewRow
                ' All nine children are read before the type is checked, so every selected node,
                ' SMS ones included, needs at least nine child nodes. Otherwise Item returns
                ' Nothing and InnerText fails.
                Dim to1 As String = xmlChld.ChildNodes.Item(0).InnerText
                Dim Frm As String = xmlChld.ChildNodes.Item(1).InnerText
                Dim Subject As String = xmlChld.ChildNodes.Item(2).InnerText
                Dim matter As String = xmlChld.ChildNodes.Item(3).InnerText
                Dim attachment As String = xmlChld.ChildNodes.Item(4).InnerText
                Dim Status As String = xmlChld.ChildNodes.Item(5).InnerText
                Dim op As String = xmlChld.ChildNodes.Item(6).InnerText
                Dim pc As String = xmlChld.ChildNodes.Item(7).InnerText
                Dim Type As String = xmlChld.ChildNodes.Item(8).InnerText
                Dim strType As String = String.Empty
                strType = xmlChld.Name
                ' The node name always matches the path chosen by tp, so this branch follows tp.
                ' MAIL takes its date from child 8 and its recipient, subject and body from
                ' children 0, 1 and 2. Child 3 is not placed in the row.
                If strType = "MAIL" Then
                    dr(0) = cnt.ToString
                    dr(1) = xmlChld.ChildNodes.Item(8).InnerText
                    dr(2) = xmlChld.ChildNodes.Item(0).InnerText
                    dr(3) = xmlChld.ChildNodes.Item(1).InnerText
                    dr(4) = xmlChld.ChildNodes.Item(2).InnerText
                    dr(5) = xmlChld.ChildNodes.Item(4).InnerText
                    dr(6) = xmlChld.ChildNodes.Item(5).InnerText
                    dr(7) = xmlChld.ChildNodes.Item(6).InnerText
                    dr(8) = xmlChld.ChildNodes.Item(7).InnerText
                Else
                    ' SMS nodes take the date from child 5 and the number, text, status, operator
                    ' and computer from children 0 to 4. The DateTime column converts the text on
                    ' assignment.
                    dr(0) = cnt.ToString
                    dr(1) = xmlChld.ChildNodes.Item(5).InnerText
                    dr(2) = xmlChld.ChildNodes.Item(0).InnerText
                    dr(3) = xmlChld.ChildNodes.Item(1).InnerText
                    dr(4) = xmlChld.ChildNodes.Item(2).InnerText
                    dr(5) = xmlChld.ChildNodes.Item(3).InnerText
                    dr(6) = xmlChld.ChildNodes.Item(4).InnerText
                End If
                dt.Rows.Add(dr)
            End If
        Next
        Return dt
    End Function

    ''' <summary>
    ''' Toggles the flp3 panel. The icon shows plus while the panel is hidden and minus while it is
    ''' shown. BringToFront keeps the opened panel above any overlapping controls.
    ''' </summary>
    Private Sub LinkLabel4_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel4.LinkClicked
        On Error Resume Next
        If flp3.Visible = True Then
            LinkLabel4.Image = My.Resources.sms_plus
            flp3.Visible = False
        Else
            LinkLabel4.Image = My.Resources.sms_minus
            flp3.Visible = True
            flp3.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' Same toggle as LinkLabel4, applied to flp4.
    ''' </summary>
    Private Sub LinkLabel5_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel5.LinkClicked
        On Error Resume Next
        If flp4.Visible = True Then
            LinkLabel5.Image = My.Resources.sms_plus
            flp4.Visible = False
        Else
            LinkLabel5.Image = My.Resources.sms_minus
            flp4.Visible = True
            flp4.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' Accepts only string data, offering both copy and move, so other drag formats show the
    ''' no-drop cursor over the grid.
    ''' </summary>
    Private Sub DgSelTemplate3_DragEnter(sender As Object, e As DragEventArgs) Handles DgSelTemplate3.DragEnter
        If e.Data.GetDataPresent(DataFormats.StringFormat) Then
            e.Effect = DragDropEffects.Copy Or DragDropEffects.Move
        End If
    End Sub

    Private Sub DgSelTemplate3_DragOver(sender As Object, e As DragEventArgs) Handles DgSelTemplate3.DragOver
        If e.Data.GetDataPresent(DataFormats.StringFormat) Then
            e.Effect = DragDropEffects.Copy Or DragDropEffects.Move
        End If
    End Sub

    ''' <summary>
    ''' Highlights the selection in light blue while the grid has focus. LostFocus sets it back to
    ''' white, which hides the selection when focus leaves.
    ''' </summary>
    Private Sub DgSelTemplate3_GotFocus(sender As Object, e As EventArgs) Handles DgSelTemplate3.GotFocus
        On Error Resume Next
        DgSelTemplate3.RowsDefaultCellStyle.SelectionBackColor = Color.FromArgb(194, 224, 255)
    End Sub

    Private Sub DgSelTemplate3_LostFocus(sender As Object, e As EventArgs) Handles DgSelTemplate3.LostFocus
        On Error Resume Next
        DgSelTemplate3.RowsDefaultCellStyle.SelectionBackColor = Color.White
    End Sub

    ''' <summary>
    ''' A drag starts only on a left click while the current cell is in column 0. This check runs
    ''' before the hit test, so it uses the cell that was current before this click.
    ''' </summary>
    Private Sub DgSelTemplate3_MouseDown(sender As Object, e As MouseEventArgs) Handles DgSelTemplate3.MouseDown
        On Error Resume Next
        Dim hti As DataGridView.HitTestInfo
        If e.Button = Windows.Forms.MouseButtons.Left And DgSelTemplate3.CurrentCell.ColumnIndex = 0 Then
            hti = DgSelTemplate3.HitTest(e.X, e.Y)
            If hti.Type = DataGridViewHitTestType.Cell Then DgSelTemplate3.CurrentCell = DgSelTemplate3(hti.ColumnIndex, hti.RowIndex)
            ' Each drag event is removed before it is added, so repeated clicks leave exactly one
            ' subscription. Otherwise every click would stack one more handler, and one drop would
            ' run txtMover_DragDrop several times.
            RemoveHandler subjectRichTextBox3.DragOver, AddressOf txtMover_DragOver
            AddHandler subjectRichTextBox3.DragOver, AddressOf txtMover_DragOver

            RemoveHandler subjectRichTextBox3.DragEnter, AddressOf txtMover_DragEnter
            AddHandler subjectRichTextBox3.DragEnter, AddressOf txtMover_DragEnter

            RemoveHandler subjectRichTextBox3.DragDrop, AddressOf txtMover_DragDrop
            AddHandler subjectRichTextBox3.DragDrop, AddressOf txtMover_DragDrop

            subjectRichTextBox3.AllowDrop = True

            RemoveHandler matterRichTextBox3.DragOver, AddressOf txtMover_DragOver
            AddHandler matterRichTextBox3.DragOver, AddressOf txtMover_DragOver

            RemoveHandler matterRichTextBox3.DragEnter, AddressOf txtMover_DragEnter
            AddHandler matterRichTextBox3.DragEnter, AddressOf txtMover_DragEnter

            RemoveHandler matterRichTextBox3.DragDrop, AddressOf txtMover_DragDrop
            AddHandler matterRichTextBox3.DragDrop, AddressOf txtMover_DragDrop
            matterRichTextBox3.AllowDrop = True

            RemoveHandler footerRichTextBox3.DragOver, AddressOf txtMover_DragOver
            AddHandler footerRichTextBox3.DragOver, AddressOf txtMover_DragOver

            RemoveHandler footerRichTextBox3.DragEnter, AddressOf txtMover_DragEnter
            AddHandler footerRichTextBox3.DragEnter, AddressOf txtMover_DragEnter

            RemoveHandler footerRichTextBox3.DragDrop, AddressOf txtMover_DragDrop
            AddHandler footerRichTextBox3.DragDrop, AddressOf txtMover_DragDrop
            footerRichTextBox3.AllowDrop = True

            Dim delitem As String = String.Empty
            ' The drag carries the text in column 1 of the clicked row, not the clicked cell
            ' itself, and starts from txtMover.
            delitem = DgSelTemplate3.Item(1, hti.RowIndex).Value.ToString
            Me.txtMover.DoDragDrop(delitem.ToString, DragDropEffects.Move Or DragDropEffects.Copy)
        End If
    End Sub

    Private Sub dgSMSTag3_DragEnter(sender As Object, e As DragEventArgs) Handles dgSMSTag3.DragEnter
        If e.Data.GetDataPresent(DataFormats.StringFormat) Then
            e.Effect = DragDropEffects.Copy Or DragDropEffects.Move
        End If
    End Sub

    Private Sub dgSMSTag3_DragOver(sender As Object, e As DragEventArgs) Handles dgSMSTag3.DragOver
        If e.Data.GetDataPresent(DataFormats.StringFormat) Then
            e.Effect = DragDropEffects.Copy Or DragDropEffects.Move
        End If
    End Sub

    ''' <summary>
    ''' Works like DgSelTemplate3_MouseDown. The difference is that the drag carries the value of
    ''' the cell that the hit test made current, whatever its column.
    ''' </summary>
    Private Sub dgSMSTag3_MouseDown(sender As Object, e As MouseEventArgs) Handles dgSMSTag3.MouseDown
        On Error Resume Next
        Dim hti As DataGridView.HitTestInfo
        If e.Button = Windows.Forms.MouseButtons.Left And dgSMSTag3.CurrentCell.ColumnIndex = 0 Then
            hti = dgSMSTag3.HitTest(e.X, e.Y)
            If hti.Type = DataGridViewHitTestType.Cell Then dgSMSTag3.CurrentCell = dgSMSTag3(hti.ColumnIndex, hti.RowIndex)

            RemoveHandler subjectRichTextBox3.DragOver, AddressOf txtMover_DragOver
            AddHandler subjectRichTextBox3.DragOver, AddressOf txtMover_DragOver

            RemoveHandler subjectRichTextBox3.DragEnter, AddressOf txtMover_DragEnter
            AddHandler subjectRichTextBox3.DragEnter, AddressOf txtMover_DragEnter

            RemoveHandler subjectRichTextBox3.DragDrop, AddressOf txtMover_DragDrop
            AddHandler subjectRichTextBox3.DragDrop, AddressOf txtMover_DragDrop

            subjectRichTextBox3.AllowDrop = True

            RemoveHandler matterRichTextBox3.DragOver, AddressOf txtMover_DragOver
            AddHandler matterRichTextBox3.DragOver, AddressOf txtMover_DragOver

            RemoveHandler matterRichTextBox3.DragEnter, AddressOf txtMover_DragEnter
            AddHandler matterRichTextBox3.DragEnter, AddressOf txtMover_DragEnter

            RemoveHandler matterRichTextBox3.DragDrop, AddressOf txtMover_DragDrop
            AddHandler matterRichTextBox3.DragDrop, AddressOf txtMover_DragDrop
            matterRichTextBox3.AllowDrop = True

            RemoveHandler footerRichTextBox3.DragOver, AddressOf txtMover_DragOver
            AddHandler footerRichTextBox3.DragOver, AddressOf txtMover_DragOver

            RemoveHandler footerRichTextBox3.DragEnter, AddressOf txtMover_DragEnter
            AddHandler footerRichTextBox3.DragEnter, AddressOf txtMover_DragEnter

            RemoveHandler footerRichTextBox3.DragDrop, AddressOf txtMover_DragDrop
            AddHandler footerRichTextBox3.DragDrop, AddressOf txtMover_DragDrop
            footerRichTextBox3.AllowDrop = True

            Dim delitem As String = String.Empty
            delitem = dgSMSTag3.CurrentCell.Value.ToString
            Me.txtMover.DoDragDrop(delitem.ToString, DragDropEffects.Move Or DragDropEffects.Copy)
        End If
    End Sub


    ''' <summary>
    ''' Every selection change calls JK_getmailsettingForReport, and its errors are ignored.
    ''' </summary>
    Private Sub invoicetypeComboBox3_SelectedIndexChanged(sender As Object, e As EventArgs) Handles invoicetypeComboBox3.SelectedIndexChanged
        On Error Resume Next

        JK_getmailsettingForReport()
    End Sub


    Private Sub invoicetypeComboBox3_KeyPress(sender As Object, e As KeyPressEventArgs) Handles invoicetypeComboBox3.KeyPress
        On Error Resume Next
        ' Character code 13 is Enter. Pressing it moves focus on to the subject box.
        If Asc(e.KeyChar) = 13 Then subjectRichTextBox3.Focus()
    End Sub


    ''' <summary>
    ''' Runs the delete and then JK_mailsettingForReport, in that order. Because of On Error Resume
    ''' Next, a failure in the first call does not stop the second.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        On Error Resume Next
        JK_DeleteSelectedmailsettingForReport()
        JK_mailsettingForReport()

    End Sub


    Private Sub cbNoReply_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles cbNoReply.CheckedChanged

    End Sub


    ''' <summary>
    ''' Opens MailAuthorisation.pdf from the WArea folder with its associated program. If the file
    ''' is not there, nothing happens and no message appears.
    ''' </summary>
    Private Sub lblPDFFileName_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblPDFFileName.LinkClicked
        Dim vPDFName As String = "MailAuthorisation.pdf"
        Dim vPath As String = WArea & "\" & vPDFName
        If IO.File.Exists(vPath) Then
            Process.Start(vPath)
        End If
    End Sub
    Private Sub lnkCreateDefaultInvoiceType_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkCreateDefaultInvoiceType.LinkClicked
        CreateDefaultInvoiceType()
    End Sub
    ''' <summary>
    ''' Asks whether to delete every smsmessagetextsetting row with p_type 1. It then adds any of
    ''' the 20 built-in type and transaction pairs that are not already present. The connection
    ''' G_OleCon must already be open, and database errors throw to the caller.
    ''' </summary>
    Sub CreateDefaultInvoiceType()
        If MsgBox("Do You Want To Delete Previous Invoice Type", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Dim strQuery As String = ""
            strQuery = "delete * from smsmessagetextsetting where p_type=1 "
            Dim cmd As New OleDb.OleDbCommand
            cmd = New OleDb.OleDbCommand(strQuery, G_OleCon)
            cmd.ExecuteNonQuery()
        End If

        ' The p_type values are stored as text here and converted with CInt when passed as
        ' parameters.
        Dim DT As New DataTable
        DT.Columns.Add("type")
        DT.Columns.Add("transactions")
        DT.Columns.Add("p_type")
        Dim Dr As DataRow

        Dr = DT.NewRow
        Dr(0) = "VAS"
        Dr(1) = "Bills On Cloud"
        Dr(2) = "1"
        DT.Rows.Add(Dr)

        Dr = DT.NewRow
        Dr(0) = "ENTRY"
        Dr(1) = "DWM REPORT"
        Dr(2) = "1"
        DT.Rows.Add(Dr)

        Dr = DT.NewRow
        Dr(0) = "ENTRY"
        Dr(1) = "Sale"
        Dr(2) = "1"
        DT.Rows.Add(Dr)

        Dr = DT.NewRow
        Dr(0) = "ENTRY"
        Dr(1) = "Purchase"
        Dr(2) = "1"
        DT.Rows.Add(Dr)

        Dr = DT.NewRow
        Dr(0) = "ENTRY"
        Dr(1) = "Transfer Out"
        Dr(2) = "1"
        DT.Rows.Add(Dr)

        Dr = DT.NewRow
        Dr(0) = "ENTRY"
        Dr(1) = "Transfer In"
        Dr(2) = "1"
        DT.Rows.Add(Dr)

        Dr = DT.NewRow
        Dr(0) = "ENTRY"
        Dr(1) = "Credit Note"
        Dr(2) = "1"
        DT.Rows.Add(Dr)

        Dr = DT.NewRow
        Dr(0) = "ENTRY"
        Dr(1) = "Debit Note"
        Dr(2) = "1"
        DT.Rows.Add(Dr)

        Dr = DT.NewRow
        Dr(0) = "ENTRY"
        Dr(1) = "Money Receipt"
        Dr(2) = "1"
        DT.Rows.Add(Dr)

        Dr = DT.NewRow
        Dr(0) = "Outstanding"
        Dr(1) = "Sale"
        Dr(2) = "1"
        DT.Rows.Add(Dr)

        Dr = DT.NewRow
        Dr(0) = "ENTRY"
        Dr(1) = "Voucher"
        Dr(2) = "1"
        DT.Rows.Add(Dr)

        Dr = DT.NewRow
        Dr(0) = "ENTRY"
        Dr(1) = "SaleImpExp"
        Dr(2) = "1"
        DT.Rows.Add(Dr)

        Dr = DT.NewRow
        Dr(0) = "ENTRY"
        Dr(1) = "Letter Master"
        Dr(2) = "1"
        DT.Rows.Add(Dr)

        Dr = DT.NewRow
        Dr(0) = "ENTRY"
        Dr(1) = "LRDISPATCH"
        Dr(2) = "1"
        DT.Rows.Add(Dr)

        Dr = DT.NewRow
        Dr(0) = "ENTRY"
        Dr(1) = "EMI Entry"
        Dr(2) = "1"
        DT.Rows.Add(Dr)

        Dr = DT.NewRow
        Dr(0) = "ENTRY"
        Dr(1) = "EMI Alert"
        Dr(2) = "1"
        DT.Rows.Add(Dr)

        Dr = DT.NewRow
        Dr(0) = "ENTRY"
        Dr(1) = "Quotation"
        Dr(2) = "1"
        DT.Rows.Add(Dr)

        Dr = DT.NewRow
        Dr(0) = "ENTRY"
        Dr(1) = "Pack"
        Dr(2) = "1"
        DT.Rows.Add(Dr)

        Dr = DT.NewRow
        Dr(0) = "ENTRY"
        Dr(1) = "Sample"
        Dr(2) = "1"
        DT.Rows.Add(Dr)

        Dr = DT.NewRow
        Dr(0) = "ENTRY"
        Dr(1) = "Sale Order"
        Dr(2) = "1"
        DT.Rows.Add(Dr)


        Dim k As Integer = 0
        ' OleDb placeholders are positional, so the AddWithValue calls must follow the order of
        ' the ? marks. The "@" names are ignored.
        For i As Integer = 0 To DT.Rows.Count - 1
            Dim type As String = ""
            Dim Transactions As String = ""
            Dim p_type As String = ""
            type = DT.Rows(i)("type").ToString
            Transactions = DT.Rows(i)("transactions").ToString
            p_type = DT.Rows(i)("p_type").ToString

            Dim strQuery As String = ""
            strQuery = "select * from smsmessagetextsetting where type=? and transactions=? and p_type=?"
            Dim da As New OleDb.OleDbDataAdapter
            da = New OleDb.OleDbDataAdapter(strQuery, G_OleCon)
            da.SelectCommand.Parameters.AddWithValue("@type", type)
            da.SelectCommand.Parameters.AddWithValue("@transactions", Transactions)
            da.SelectCommand.Parameters.AddWithValue("@p_type", CInt(p_type))
            Dim dtExisting As New DataTable
            da.Fill(dtExisting)
            ' A row is inserted only when no match exists, so running this again without deleting
            ' adds nothing. If the user answers No and 18 pairs already exist, k ends at 2. If the
            ' user answers Yes, all 20 are recreated and k ends at 20.
            If dtExisting.Rows.Count = 0 Then

                Dim strQuery1 As String = ""
                strQuery1 = "insert into smsmessagetextsetting([type],[transactions],[p_type]) values(?,?,?)"
                Dim cmd As New OleDb.OleDbCommand
                cmd = New OleDb.OleDbCommand(strQuery1, G_OleCon)
                cmd.Parameters.AddWithValue("@type", type)
                cmd.Parameters.AddWithValue("@transactions", Transactions)
                cmd.Parameters.AddWithValue("@p_type", CInt(p_type))
                cmd.ExecuteNonQuery()
                k = k + 1
            End If
        Next
        MessageBox.Show(k & " Setting Created Successfully.")

    End Sub
End Class
