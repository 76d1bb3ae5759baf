' Event handlers for a form that sets up and previews mail and SMS messages, built around several
' MSHFlexGrid controls and rich text boxes. The main grid dg changes its meaning with the Text23
' caption and the TxtInvoiceType and TxtMessageType texts, and each mode keeps a 0/1 selection
' flag in its own column while a picture in column 0 shows that state. The dgSMSMsgSetting grid is
' edited through the shared txtMover box and the Sk_SelectionwindowTx picker, and it tracks the
' cell being edited in the form-level curRow and curCol. Tag grids start drags or copy text toward
' the message boxes. Load runs a fixed chain of setup routines, and several handlers share a
' CheckError pattern that waits and retries on record-lock errors and skips any other error.
Imports System.ComponentModel
Imports System.Drawing
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.Xml.Serialization
Imports DateFormatDll.Module1
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6.Support

Partial Friend Class PmsFrmMailSms
    Inherits System.Windows.Forms.Form


#Region "Event Routines"
    ''' <summary>
    ''' Shows the double-clicked row of dg as a multi-line message box. It runs only when the Text23
    ''' caption is "INVOICE BULK SMS" and the invoice type is SALE, TOUT, MONEY RECIEPT or VOUCHER,
    ''' compared without regard to case.
    ''' </summary>
    Private Sub dg_DblClick(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles dg.DblClick
        On Error GoTo CheckError
        Dim strSMS As String = String.Empty
        Dim MnoDesc As String = String.Empty
        Dim mDate As String = String.Empty
        Dim PartyDesc As String = String.Empty
        Dim Vamnt As String = String.Empty
        Dim Phno As String = String.Empty
        Dim SMSDesc As String = String.Empty
        Dim i As Integer
        If Me.Text23.Text.ToUpper = "INVOICE BULK SMS" Then
            If TxtInvoiceType.Text.ToUpper = "SALE" Or TxtInvoiceType.Text.ToUpper = "TOUT" Or TxtInvoiceType.Text.ToUpper = "MONEY RECIEPT" Or TxtInvoiceType.Text.ToUpper = "VOUCHER" Then
                strSMS = ""
                MnoDesc = ""
                mDate = ""
                PartyDesc = ""
                Vamnt = ""
                Phno = ""
                SMSDesc = ""
                ' Double-clicks on column 0, the selection-picture column, show nothing. Data
                ' comes from columns 1 (number), 2 (date), 3 (party), 4 (amount), 5 (phone) and 7
                ' (message), and column 6 is never read.
                If dg.Col > 0 Then
                    i = dg.Row
                    ' Only the labels differ between money receipts and invoices. For example, a
                    ' receipt row with "12" in column 1 gives "Mno: 12", and an invoice row gives
                    ' "InvNo: 12".
                    If TxtInvoiceType.Text.ToUpper = "MONEY RECIEPT" Then
                        MnoDesc = "Mno: " & dg.TextMatrix(i, 1)
                        mDate = "MDate: " & dg.TextMatrix(i, 2)
                        Vamnt = "Amount: " & dg.TextMatrix(i, 4)
                    Else
                        MnoDesc = "InvNo: " & dg.TextMatrix(i, 1)
                        mDate = "InvDate: " & dg.TextMatrix(i, 2)
                        Vamnt = "Gross: " & dg.TextMatrix(i, 4)
                    End If
                    PartyDesc = "Party Name: " & dg.TextMatrix(i, 3)
                    Phno = "Phone No: " & dg.TextMatrix(i, 5)
                    SMSDesc = "Message: " & dg.TextMatrix(i, 7)
                    ' Each part except the last is followed by a space and a newline, so the box
                    ' shows six lines in a fixed order.
                    strSMS = MnoDesc & " " & vbNewLine & mDate & " " & vbNewLine & PartyDesc & " " & vbNewLine & Vamnt & " " & vbNewLine & Phno & " " & vbNewLine & SMSDesc
                    MsgBox(strSMS)
                End If
            End If
        End If
        strSMS = vbNullString
        MnoDesc = vbNullString
        mDate = vbNullString
        PartyDesc = vbNullString
        Vamnt = vbNullString
        Phno = vbNullString
        SMSDesc = vbNullString
        i = 0
        Exit Sub
' When the error text mentions a locked record or "Could not update", the handler waits two
' seconds and Resume runs the failing statement again, with no retry limit. Any other error is
' skipped by Resume Next, and execution continues at the following statement.
CheckError:
        If (Err.Description.Contains("currently locked by user") = True) Or (Err.Description.Contains("Could not update") = True) Then
            Threading.Thread.Sleep(2000)
            Resume
        Else
            Resume Next
        End If
    End Sub
    Private Sub dg_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles dg.Enter
        On Error Resume Next
    End Sub
    ''' <summary>
    ''' F3 sets or clears the selection flag on every data row of dg. Without a modifier, each row
    ''' whose flag is 0 gets the Image7 picture and flag 1. With any modifier (the shift argument is
    ''' a bitmask, so Ctrl or Alt count too), every row gets Image6 and flag 0. Row 0 is the header
    ''' and is skipped.
    ''' </summary>
    Private Sub dg_KeyDownEvent(ByVal eventSender As Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyDownEvent) Handles dg.KeyDownEvent
        On Error GoTo CheckError
        Dim CndI As Integer
        If eventArgs.keyCode = System.Windows.Forms.Keys.F3 Then
            ' The flag column depends on the mode: 19 for sales outstanding, 15 for invoice-wise
            ' outstanding, 8 for sale/tout/receipt, 14 for EMI alert, 18 for group or HQ-wise and
            ' 13 for counter sale. The blocks are separate Ifs, so when more than one condition
            ' matches, each matching column is set in the same key press.
            If Me.Text23.Text.ToUpper = "SALES OUTSTANDING" Then
                If eventArgs.shift = 0 Then
                    For CndI = 1 To dg.Rows - 1
                        ' Moving the current cell to column 0 of the row is what makes CellPicture
                        ' and CellPictureAlignment apply to that row. After the loop the grid's
                        ' current row is the last row.
                        dg.Col = 0
                        dg.Row = CndI

                        ' Val returns 0 for empty or non-numeric text, so such rows are treated as
                        ' unmarked and get marked.
                        If Val(dg.TextMatrix(dg.Row, 19)) = 0 Then
                            dg.CellPicture = Image7.Image
                            ' An alignment of 4 centers the picture in the cell. It is used for
                            ' every picture set here.
                            dg.CellPictureAlignment = 4
                            dg.TextMatrix(dg.Row, 19) = 1
                        End If
                    Next
                Else
                    For CndI = 1 To dg.Rows - 1
                        dg.Col = 0
                        dg.Row = CndI
                        dg.CellPicture = Image6.Image
                        dg.CellPictureAlignment = 4
                        dg.TextMatrix(dg.Row, 19) = 0
                    Next
                End If
            End If

            If Me.Text23.Text.ToUpper = "SALEINVOICEWISE OUTSTANDING" Then
                If eventArgs.shift = 0 Then
                    For CndI = 1 To dg.Rows - 1
                        dg.Col = 0
                        dg.Row = CndI

                        If Val(dg.TextMatrix(dg.Row, 15)) = 0 Then
                            dg.CellPicture = Image7.Image
                            dg.CellPictureAlignment = 4
                            dg.TextMatrix(dg.Row, 15) = 1
                        End If
                    Next
                Else
                    For CndI = 1 To dg.Rows - 1
                        dg.Col = 0
                        dg.Row = CndI
                        dg.CellPicture = Image6.Image
                        dg.CellPictureAlignment = 4
                        dg.TextMatrix(dg.Row, 15) = 0
                    Next
                End If
            End If

            ' VOUCHER is absent from this list, unlike in dg_DblClick, so F3 does not toggle the
            ' column 8 flags when the invoice type is VOUCHER.
            If TxtInvoiceType.Text.ToUpper = "SALE" Or TxtInvoiceType.Text.ToUpper = "TOUT" Or TxtInvoiceType.Text.ToUpper = "MONEY RECIEPT" Then
                If eventArgs.shift = 0 Then
                    For CndI = 1 To dg.Rows - 1
                        dg.Col = 0
                        dg.Row = CndI

                        If Val(dg.TextMatrix(dg.Row, 8)) = 0 Then
                            dg.CellPicture = Image7.Image
                            dg.CellPictureAlignment = 4
                            dg.TextMatrix(dg.Row, 8) = 1
                        End If
                    Next
                Else
                    For CndI = 1 To dg.Rows - 1
                        dg.Col = 0
                        dg.Row = CndI
                        dg.CellPicture = Image6.Image
                        dg.CellPictureAlignment = 4
                        dg.TextMatrix(dg.Row, 8) = 0
                    Next
                End If
            End If
            'EMI ALERT
            If TxtInvoiceType.Text.ToUpper = "EMI ALERT" Then
                If eventArgs.shift = 0 Then
                    For CndI = 1 To dg.Rows - 1
                        dg.Col = 0
                        dg.Row = CndI

                        If Val(dg.TextMatrix(dg.Row, 14)) = 0 Then
                            dg.CellPicture = Image7.Image
                            dg.CellPictureAlignment = 4
                            dg.TextMatrix(dg.Row, 14) = 1
                        End If
                    Next
                Else
                    For CndI = 1 To dg.Rows - 1
                        dg.Col = 0
                        dg.Row = CndI
                        dg.CellPicture = Image6.Image
                        dg.CellPictureAlignment = 4
                        dg.TextMatrix(dg.Row, 14) = 0
                    Next
                End If
            End If

            ' These message-type checks trim the text but do not change its case, while the
            ' invoice-type checks above compare in upper case.
            If TxtMessageType.Text.Trim = "ACCOUNT GROUP WISE" Or TxtMessageType.Text.Trim = "HQTR WISE" Then
                If eventArgs.shift = 0 Then
                    For CndI = 1 To dg.Rows - 1
                        dg.Col = 0
                        dg.Row = CndI

                        If Val(dg.TextMatrix(dg.Row, 18)) = 0 Then
                            dg.CellPicture = Image7.Image
                            dg.CellPictureAlignment = 4
                            dg.TextMatrix(dg.Row, 18) = 1
                        End If
                    Next
                Else
                    For CndI = 1 To dg.Rows - 1
                        dg.Col = 0
                        dg.Row = CndI
                        dg.CellPicture = Image6.Image
                        dg.CellPictureAlignment = 4
                        dg.TextMatrix(dg.Row, 18) = 0
                    Next
                End If
            End If

            If TxtMessageType.Text.Trim = "COUNTER SALE" Then
                If eventArgs.shift = 0 Then
                    For CndI = 1 To dg.Rows - 1
                        dg.Col = 0
                        dg.Row = CndI

                        If Val(dg.TextMatrix(dg.Row, 13)) = 0 Then
                            dg.CellPicture = Image7.Image
                            dg.CellPictureAlignment = 4
                            dg.TextMatrix(dg.Row, 13) = 1
                        End If
                    Next
                Else
                    For CndI = 1 To dg.Rows - 1
                        dg.Col = 0
                        dg.Row = CndI
                        dg.CellPicture = Image6.Image
                        dg.CellPictureAlignment = 4
                        dg.TextMatrix(dg.Row, 13) = 0
                    Next
                End If
            End If

        End If
        CndI = 0
        Exit Sub
' Same wait-and-retry handling as dg_DblClick. A retried Resume repeats only the statement that
' failed, so a partly finished loop continues from where it stopped.
CheckError:
        If (Err.Description.Contains("currently locked by user") = True) Or (Err.Description.Contains("Could not update") = True) Then
            Threading.Thread.Sleep(2000)
            Resume
        Else
            Resume Next
        End If
    End Sub
    Private Sub dg_MouseMoveEvent(ByVal eventSender As Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_MouseMoveEvent) Handles dg.MouseMoveEvent
        On Error Resume Next
    End Sub
    ''' <summary>
    ''' Double-click and Enter (keyAscii 13) both save the edited phone-setting row through
    ''' rKUpdateRecordFromGrid.
    ''' </summary>
    Private Sub dgSmsMgtPhNoSetting_DblClick(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles dgSmsMgtPhNoSetting.DblClick
        On Error Resume Next
        rKUpdateRecordFromGrid()
    End Sub
    Private Sub dgSmsMgtPhNoSetting_KeyPressEvent(ByVal eventSender As Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent) Handles dgSmsMgtPhNoSetting.KeyPressEvent
        On Error Resume Next
        If eventArgs.keyAscii = 13 Then
            rKUpdateRecordFromGrid()
        End If

    End Sub
    ''' <summary>
    ''' A click on column 0 toggles the row's flag in column 12, showing Image3 when it becomes 1
    ''' and Image2 when it becomes 0. The toggle leaves Col at 0, so the block below runs only for
    ''' clicks beyond column 4.
    ''' </summary>
    Private Sub dgSMSMsgSetting_ClickEvent(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles dgSMSMsgSetting.ClickEvent
        On Error Resume Next
        If dgSMSMsgSetting.Col = 0 Then
            If Val(dgSMSMsgSetting.TextMatrix(dgSMSMsgSetting.Row, 12)) = 0 Then
                dgSMSMsgSetting.Col = 0
                dgSMSMsgSetting.CellPicture = Image3.Image
                dgSMSMsgSetting.CellPictureAlignment = 4
                dgSMSMsgSetting.TextMatrix(dgSMSMsgSetting.Row, 12) = 1
            Else
                dgSMSMsgSetting.Col = 0
                dgSMSMsgSetting.CellPicture = Image2.Image
                dgSMSMsgSetting.CellPictureAlignment = 4
                dgSMSMsgSetting.TextMatrix(dgSMSMsgSetting.Row, 12) = 0
            End If
        End If
        If dgSMSMsgSetting.Col > 4 Then

            ' Calling the key-press handler with keyAscii 13 simulates Enter, which places
            ' txtMover over the clicked cell.
            dgSMSMsgSetting_KeyPressEvent(dgSMSMsgSetting, New AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent(13))
            ' The counter compares the length of the column 5 message text with
            ' txtMover.MaxLength. For example, a 42-character message with a MaxLength of 160
            ' shows "Char: 42/160".
            lblSMSSettingCharCount.Text = "Char: " & Len(dgSMSMsgSetting.TextMatrix(dgSMSMsgSetting.Row, 5)) & "/" & txtMover.MaxLength
            ' The clicked cell is kept in curCol and curRow so the rest of the form knows which
            ' cell txtMover is editing.
            curCol = dgSMSMsgSetting.Col
            curRow = dgSMSMsgSetting.Row
        End If

    End Sub
    ''' <summary>
    ''' Column 4 is filled from a picker offering Entry, Modify, Both and Never, and any column
    ''' beyond 5 is filled from a NO/YES picker. The chosen value is read from txtMover after the
    ''' picker returns, then txtMover is cleared and hidden.
    ''' </summary>
    Private Sub dgSMSMsgSetting_DblClick(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles dgSMSMsgSetting.DblClick
        On Error Resume Next
        Dim lRow As Integer
        If dgSMSMsgSetting.Col = 4 Then
            setTextBoxLocationSMSMsgSetting261113()
            Sk_SelectionwindowTx(txtMover, "Entry,Modify,Both,Never, ", "SMS Sending Option", txtMover)
            lRow = dgSMSMsgSetting.Row
            ' After writing the value, the cursor moves down one row so the next double-click
            ' edits the following row. On the last row it stays put.
            If lRow < dgSMSMsgSetting.Rows - 1 Then
                dgSMSMsgSetting.Text = txtMover.Text
                dgSMSMsgSetting.Row = lRow + 1
                txtMover.Text = ""
                txtMover.Visible = False
                dgSMSMsgSetting.Focus()
            Else
                dgSMSMsgSetting.Text = txtMover.Text
                dgSMSMsgSetting.Row = lRow
                txtMover.Text = ""
                txtMover.Visible = False
                dgSMSMsgSetting.Focus()
            End If
        End If

        ' Moving the row in the column 4 block does not change Col, so at most one of these picker
        ' blocks runs per double-click.
        If dgSMSMsgSetting.Col > 5 Then
            setTextBoxLocationSMSMsgSetting261113()
            Sk_SelectionwindowTx(txtMover, "NO,YES,", "SMS TO MGT PERSONALS", txtMover)
            lRow = dgSMSMsgSetting.Row
            If lRow < dgSMSMsgSetting.Rows - 1 Then
                dgSMSMsgSetting.Text = txtMover.Text
                dgSMSMsgSetting.Row = lRow + 1
                txtMover.Text = ""
                txtMover.Visible = False
                dgSMSMsgSetting.Focus()
            Else
                dgSMSMsgSetting.Text = txtMover.Text
                dgSMSMsgSetting.Row = lRow
                txtMover.Text = ""
                txtMover.Visible = False
                dgSMSMsgSetting.Focus()
            End If
        End If
        ' Column 5 holds the message text. It is edited through txtMover by simulating Enter, and
        ' the edited cell is recorded in curCol and curRow.
        If dgSMSMsgSetting.Col = 5 Then
            dgSMSMsgSetting_KeyPressEvent(dgSMSMsgSetting, New AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent(13))
            lblSMSSettingCharCount.Text = "Char: " & Len(dgSMSMsgSetting.TextMatrix(dgSMSMsgSetting.Row, 5)) & "/" & txtMover.Text
            curCol = dgSMSMsgSetting.Col
            curRow = dgSMSMsgSetting.Row
        End If
        lRow = 0
    End Sub
    ''' <summary>
    ''' The character counter is shown only while the current cell is in column 5, the message text
    ''' column, and is cleared for every other cell.
    ''' </summary>
    Private Sub dgSMSMsgSetting_EnterCell(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles dgSMSMsgSetting.EnterCell
        If dgSMSMsgSetting.Col = 5 Then
            lblSMSSettingCharCount.Text = "Char: " & Len(dgSMSMsgSetting.TextMatrix(dgSMSMsgSetting.Row, 5)) & "/" & txtMover.MaxLength
        Else
            lblSMSSettingCharCount.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Enter repositions txtMover over the current cell. Space on column 0 toggles the column 12
    ''' flag with the same pictures as a click, so keyboard and mouse give the same result.
    ''' </summary>
    Private Sub dgSMSMsgSetting_KeyPressEvent(ByVal eventSender As Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent) Handles dgSMSMsgSetting.KeyPressEvent
        If eventArgs.keyAscii = 13 Then
            setTextBoxLocationSMSMsgSetting261113()
        End If
        If eventArgs.keyAscii = 32 Then
            If dgSMSMsgSetting.Col = 0 Then
                If Val(dgSMSMsgSetting.TextMatrix(dgSMSMsgSetting.Row, 12)) = 0 Then
                    dgSMSMsgSetting.Col = 0
                    dgSMSMsgSetting.CellPicture = Image3.Image
                    dgSMSMsgSetting.CellPictureAlignment = 4
                    dgSMSMsgSetting.TextMatrix(dgSMSMsgSetting.Row, 12) = 1
                Else
                    dgSMSMsgSetting.Col = 0
                    dgSMSMsgSetting.CellPicture = Image2.Image
                    dgSMSMsgSetting.CellPictureAlignment = 4
                    dgSMSMsgSetting.TextMatrix(dgSMSMsgSetting.Row, 12) = 0
                End If
            End If
        End If

    End Sub
    Private Sub dgSMSMsgSetting_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles dgSMSMsgSetting.Leave
        lblSMSSettingCharCount.Text = ""
    End Sub
    ''' <summary>
    ''' Pressing the left mouse button (button 1) starts a drag whose data is the dgSMSTag grid
    ''' itself. The DragDrop routines below accept a flex grid as the drag source.
    ''' </summary>
    Private Sub dgSMSTag_MouseDownEvent(ByVal eventSender As Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_MouseDownEvent) Handles dgSMSTag.MouseDownEvent
        On Error Resume Next
        Dim frow As Integer
        Dim fCol As Integer

        frow = dgSMSTag.Row
        fCol = 0

        If eventArgs.button = 1 Then
            dgSMSTag.DoDragDrop(dgSMSTag, DragDropEffects.All)
        End If

        frow = 0
        fCol = 0
    End Sub
    ''' <summary>
    ''' Releasing the left button also starts the drag, so a plain click without movement still
    ''' begins a drag.
    ''' </summary>
    Private Sub dgSMSTag_MouseUpEvent(ByVal eventSender As Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_MouseUpEvent) Handles dgSMSTag.MouseUpEvent
        If eventArgs.button = 1 Then
            Me.dgSMSTag.DoDragDrop(dgSMSTag, DragDropEffects.All)
        End If
    End Sub
    ''' <summary>
    ''' footerCheck and Option3 to Option6 all hand their key presses to the same KeyF routine.
    ''' </summary>
    Private Sub footerCheck_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles footerCheck.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub
    ''' <summary>
    ''' Inserts FileName at the caret when the drag source is a flex grid. Left takes the
    ''' SelectionStart characters before the caret, and the 1-based Mid from SelectionStart + 1
    ''' takes the rest. For example, the text "Dear X" with the caret at 5 splits into "Dear " and
    ''' "X".
    ''' </summary>
    Private Sub footerRichTextBox_DragDrop(ByRef Source As System.Windows.Forms.Control, ByRef X As Single, ByRef Y As Single)
        On Error Resume Next
        Dim FilterIndex As String = String.Empty
        Dim FileName As String = String.Empty
        Dim temp As String = String.Empty
        Dim temp1 As String = String.Empty
        Dim Fn As Integer
        Dim SelStart As String = String.Empty
        If TypeOf Source Is AxMSHierarchicalFlexGridLib.AxMSHFlexGrid Then
            footerRichTextBox.Focus()
            temp = Microsoft.VisualBasic.Left(footerRichTextBox.Text, footerRichTextBox.SelectionStart)
            If Not footerRichTextBox.Text = "" Then
                temp1 = Microsoft.VisualBasic.Mid(footerRichTextBox.Text, footerRichTextBox.SelectionStart + 1)
            End If
            ' The caret is saved before Text is replaced, because assigning Text resets the
            ' selection. It is then restored to just after the inserted text.
            Fn = footerRichTextBox.SelectionStart
            SelStart = temp + FileName + temp1
            footerRichTextBox.Text = SelStart
            footerRichTextBox.SelectionStart = Fn + Len(FileName)
        End If
        FilterIndex = vbNullString
        FileName = vbNullString
        temp = vbNullString
        temp1 = vbNullString
        Fn = 0
        SelStart = vbNullString
    End Sub
    ''' <summary>
    ''' Dividing KeyData by &amp;H10000 moves the modifier bits down, so Shift gives 1, Ctrl gives 2
    ''' and Alt gives 4, in the style of a VB6 Shift argument.
    ''' </summary>
    Private Sub footerRichTextBox_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles footerRichTextBox.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Shift As Integer = eventArgs.KeyData \ &H10000
    End Sub
    ''' <summary>
    ''' Any key press that reaches the form resets the tracked edit cell to row 1, column 2.
    ''' </summary>
    Private Sub PmsFrmMailSms_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        On Error Resume Next
        curRow = 1
        curCol = 2
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    ''' <summary>
    ''' The setup routines run in this order: SMS text settings, message settings, tags, short codes
    ''' and SMS settings, then mail settings, the management grid and mail defaults. On Error Resume
    ''' Next lets a failing routine be skipped without stopping the rest.
    ''' </summary>
    Private Sub PmsFrmMailSms_Load(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MyBase.Load
        On Error Resume Next
        rKSmsmessagetextsetting()
        asSMSMessageSetting261113()
        asLoadSMSTag261113()
        RkAddSmsShortCode()
        asReadSMSSetting261113()

        mkm_mailsetting()
        rkMgtLoadInGrid()

        synemex_getmailsetting()
        MailDefault()
        ' With CausesValidation off, clicking Command5 does not raise validation on the control
        ' that has focus.
        Command5.CausesValidation = False
    End Sub
    Private Sub PmsFrmMailSms_FormClosed(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        On Error Resume Next
    End Sub
    ''' <summary>
    ''' Changing the invoice type reloads the record-name list and the mail settings for that type.
    ''' </summary>
    Private Sub invoicetypeComboBox_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles invoicetypeComboBox.SelectedIndexChanged
        On Error Resume Next
        mkm_getRecordName()
        synemex_getmailsetting()
    End Sub
    ''' <summary>
    ''' Enter moves focus along the mail entry chain: invoice type, then mail option, then record
    ''' name, then subject.
    ''' </summary>
    Private Sub invoicetypeComboBox_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles invoicetypeComboBox.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) = 13 Then
            Me.mailoptionComboBox.Focus()
        Else
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    ''' <summary>
    ''' Mail settings are saved only when the invoice type is not blank after trimming. Otherwise
    ''' the user is told to select one and focus returns to the combo.
    ''' </summary>
    Private Sub mailAccept_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mailAccept.Click
        On Error Resume Next
        If invoicetypeComboBox.Text.Trim.Length = 0 Then
            MsgBox("Select invoice type.", MsgBoxStyle.Information)
            invoicetypeComboBox.Focus()
            Exit Sub
        End If
        mkm_Savemailsetting()
    End Sub
    Private Sub mailoptionComboBox_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles mailoptionComboBox.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) = 13 Then
            Me.recordNameCombo.Focus()
        Else
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    ''' <summary>
    ''' Works the same way as footerRichTextBox_DragDrop, applied to the message body box.
    ''' </summary>
    Private Sub matterRichTextBox_DragDrop(ByRef Source As System.Windows.Forms.Control, ByRef X As Single, ByRef Y As Single)
        On Error Resume Next
        Dim FilterIndex As String = String.Empty
        Dim FileName As String = String.Empty
        Dim temp As String = String.Empty
        Dim temp1 As String = String.Empty
        Dim Fn As Integer
        Dim SelStart As String = String.Empty
        If TypeOf Source Is AxMSHierarchicalFlexGridLib.AxMSHFlexGrid Then
            matterRichTextBox.Focus()
            temp = Microsoft.VisualBasic.Left(matterRichTextBox.Text, matterRichTextBox.SelectionStart)
            If Not matterRichTextBox.Text = "" Then
                temp1 = Microsoft.VisualBasic.Mid(matterRichTextBox.Text, matterRichTextBox.SelectionStart + 1)
            End If
            Fn = matterRichTextBox.SelectionStart
            SelStart = temp + FileName + temp1
            matterRichTextBox.Text = SelStart
            matterRichTextBox.SelectionStart = Fn + Len(FileName)
        End If
        FilterIndex = vbNullString
        FileName = vbNullString
        temp = vbNullString
        temp1 = vbNullString
        Fn = 0
        SelStart = vbNullString
    End Sub
    Private Sub matterRichTextBox_MouseDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles matterRichTextBox.MouseDown
        ' MouseButtons.Left is &H100000, so dividing by it gives 1 for left, 2 for right and 4 for
        ' middle. X and Y are converted from pixels to twips, VB6 style.
        Dim Button As Integer = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
        Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)
    End Sub
    ''' <summary>
    ''' A left click copies column 0 of the current row into copyRichTextBox and places that box's
    ''' Rtf string on the clipboard. SetText stores it as plain text, so the clipboard holds the RTF
    ''' markup rather than formatted text.
    ''' </summary>
    Private Sub MSHFlexGrid1_MouseDownEvent(ByVal eventSender As Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_MouseDownEvent) Handles MSHFlexGrid1.MouseDownEvent
        On Error Resume Next
        Dim frow As Integer
        Dim fCol As Integer

        frow = MSHFlexGrid1.Row
        fCol = 0

        If eventArgs.button = 1 Then
            copyRichTextBox.Text = MSHFlexGrid1.TextMatrix(MSHFlexGrid1.Row, 0)
            My.Computer.Clipboard.SetText(copyRichTextBox.Rtf)

        End If

        fCol = 0
        frow = 0
    End Sub
    Private Sub MSHFlexGrid1_MouseUpEvent(ByVal eventSender As Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_MouseUpEvent) Handles MSHFlexGrid1.MouseUpEvent
        If eventArgs.button = 1 Then
        End If
    End Sub
    Private Sub Option3_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Option3.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub
    Private Sub Option4_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Option4.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub
    Private Sub Option5_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Option5.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub
    Private Sub Option6_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Option6.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub
    Private Sub recordNameCombo_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles recordNameCombo.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) = 13 Then
            Me.subjectRichTextBox.Focus()
        Else
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    ''' <summary>
    ''' Every tab change reapplies MailDefault. The Static PreviousTab is initialized once, on the
    ''' first call, to the index at that moment, and it then keeps the latest index across calls.
    ''' </summary>
    Private Sub SSTab1_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles SSTab1.SelectedIndexChanged
        On Error Resume Next
        Static PreviousTab As Integer = SSTab1.SelectedIndex
        MailDefault()
        PreviousTab = SSTab1.SelectedIndex
    End Sub
    Private Sub SSTab1_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles SSTab1.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) = 13 Then
            Select Case Me.SSTab1.SelectedIndex
                Case 0
                    If TxtInvoiceType.Visible = True Then
                    Else
                    End If
                Case 1
                Case 2
                Case 3
            End Select
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    ''' <summary>
    ''' Works the same way as footerRichTextBox_DragDrop, applied to the subject box.
    ''' </summary>
    Private Sub subjectRichTextBox_DragDrop(ByRef Source As System.Windows.Forms.Control, ByRef X As Single, ByRef Y As Single)
        On Error Resume Next
        Dim FilterIndex As String = String.Empty
        Dim FileName As String = String.Empty
        Dim temp As String = String.Empty
        Dim temp1 As String = String.Empty
        Dim Fn As Integer
        Dim SelStart As String = String.Empty
        If TypeOf Source Is AxMSHierarchicalFlexGridLib.AxMSHFlexGrid Then
            subjectRichTextBox.Focus()
            temp = Microsoft.VisualBasic.Left(subjectRichTextBox.Text, subjectRichTextBox.SelectionStart)
            If Not subjectRichTextBox.Text = "" Then
                temp1 = Microsoft.VisualBasic.Mid(subjectRichTextBox.Text, subjectRichTextBox.SelectionStart + 1)
            End If
            Fn = subjectRichTextBox.SelectionStart
            SelStart = temp + FileName + temp1
            subjectRichTextBox.Text = SelStart
            subjectRichTextBox.SelectionStart = Fn + Len(FileName)
        End If
        FilterIndex = vbNullString
        FileName = vbNullString
        temp = vbNullString
        temp1 = vbNullString
        Fn = 0
        SelStart = vbNullString
    End Sub
    ''' <summary>
    ''' Selecting all text on entry means that typing replaces the old value instead of adding to
    ''' it.
    ''' </summary>
    Private Sub Text1_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Text1.Enter
        On Error Resume Next
        Text1.SelectAll()
    End Sub

#End Region

End Class
