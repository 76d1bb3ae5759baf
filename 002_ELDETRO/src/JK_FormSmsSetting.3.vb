' Drives an SMS settings form. Enter on column 5 of dgSMSMsgSetting lays the floating txtMover box
' over that cell, and txtKeyDown writes the text back on Enter. Tag strings are dragged or
' double-clicked from dgSMSTag and DataGridView1 into txtMover or TxtContent, and character-count
' labels follow each box. Flagged rows of the dg flex grid are passed to the invoice SMS routine.
' Promotional messages go to each valid number in a comma-separated list. New templates are saved
' to smsTemplate. The drag handlers share state: DragEnter hides the flp and flp2 panels and marks
' Tag "1", DragOver moves the caret, and DragDrop inserts the text and shows only the marked
' panels again.
Imports DateFormatDll
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Public Class JK_FormSmsSetting
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows "Char: n/max" while the current dgSMSMsgSetting cell is in column 5, and is blank
    ''' otherwise or once the grid loses focus.
    ''' </summary>
    Public WithEvents lblSMSSettingCharCount As System.Windows.Forms.Label
    ''' <summary>
    ''' Flex grid read by asPrepairSMSForSalesOutstanding: row 0 is skipped, column 19 holding 1
    ''' selects a row, and columns 1 to 18 supply that row's SMS fields.
    ''' </summary>
    Public WithEvents dg As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid

    ''' <summary>
    ''' Counts characters only while the edited cell is in column 5, so 45 characters with a
    ''' MaxLength of 160 reads "Char: 45/160".
    ''' </summary>
    Private Sub txtMover_TextChanged(ByVal eventSender As System.Object, ByVal e As System.EventArgs) Handles txtMover.TextChanged
        On Error Resume Next
        If dgSMSMsgSetting.CurrentCell.ColumnIndex = 5 Then
            lblSMSSettingCharCount.Text = "Char: " & Len(txtMover.Text) & "/" & txtMover.MaxLength
        Else
            lblSMSSettingCharCount.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' Shows flp and flp2 again only if txtMover_DragEnter hid them and set Tag to "1". The Tag is
    ''' cleared so a later drop does not reshow a panel the user closed. The dropped string replaces
    ''' the selection at the caret that txtMover_DragOver placed.
    ''' </summary>
    Private Sub txtMover_DragDrop(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles txtMover.DragDrop
        On Error Resume Next
        If flp.Tag = "1" Then
            flp.Tag = ""
            flp.Visible = True
        End If
        If flp2.Tag = "1" Then
            flp2.Tag = ""
            flp2.Visible = True
        End If
        If e.Data.GetDataPresent(DataFormats.StringFormat) = True Then
            ' INSERT SELECTED TEXT AT INSERTION POINT
            Dim Str As String
            Str = CType(e.Data.GetData(DataFormats.StringFormat), String)
            txtMover.SelectedText = Str
            txtMover.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Sets the same count as TextChanged so the label is right when the box opens, before any
    ''' typing; this handler has no On Error, so it needs a current cell.
    ''' </summary>
    Private Sub txtMover_Enter(ByVal eventSender As System.Object, ByVal e As System.EventArgs) Handles txtMover.Enter
        If dgSMSMsgSetting.CurrentCell.ColumnIndex = 5 Then
            lblSMSSettingCharCount.Text = "Char: " & Len(txtMover.Text) & "/" & txtMover.MaxLength

        Else
            lblSMSSettingCharCount.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Commits or abandons the overlay edit started by dgSMSMsgSetting_KeyDown. Escape hides the
    ''' box without writing back, and the leftover text is overwritten the next time the box opens.
    ''' </summary>
    Private Sub txtMover_KeyDown(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtMover.KeyDown
        Dim i As Integer
        Dim exp As String = String.Empty
        Dim fld As String = String.Empty

        If e.KeyCode = Keys.Escape Then
            dgSMSMsgSetting.Focus()
            txtMover.Visible = False
        End If

        ' Only Enter without Shift commits the text, so Shift+Enter falls through every branch and
        ' leaves the box open.
        If e.Shift = False And e.KeyCode = Keys.Enter Then
            i = dgSMSMsgSetting.CurrentRow.Index
            ' RowCount - 1 is the last row index. With RowCount 5, i = 3 moves the current cell to
            ' row 4 in the same column, while i = 4 writes back and stays on row 4.
            If i < dgSMSMsgSetting.RowCount() - 1 Then
                dgSMSMsgSetting.CurrentCell.Value = txtMover.Text()

                ' The three form-level values senderNamedrgCell, EntityIddrgCell and
                ' TemplateIddrgCell go into columns 13, 14 and 15 of the edited row, together with
                ' the message text.
                dgSMSMsgSetting.Rows(i).Cells(13).Value = senderNamedrgCell
                dgSMSMsgSetting.Rows(i).Cells(14).Value = EntityIddrgCell
                dgSMSMsgSetting.Rows(i).Cells(15).Value = TemplateIddrgCell

                ' Setting CurrentCell raises CellEnter, which refreshes the character label for
                ' the newly selected cell.
                dgSMSMsgSetting.CurrentCell = dgSMSMsgSetting.Item(dgSMSMsgSetting.CurrentCell.ColumnIndex, i + 1)
                ' Clearing and hiding the box keeps stale text from showing over a different cell.
                txtMover.Text = ""
                txtMover.Visible = False
                dgSMSMsgSetting.Focus()
            Else
                dgSMSMsgSetting.CurrentCell.Value = txtMover.Text()

                dgSMSMsgSetting.Rows(i).Cells(13).Value = senderNamedrgCell
                dgSMSMsgSetting.Rows(i).Cells(14).Value = EntityIddrgCell
                dgSMSMsgSetting.Rows(i).Cells(15).Value = TemplateIddrgCell

                dgSMSMsgSetting.CurrentCell = dgSMSMsgSetting.Item(dgSMSMsgSetting.CurrentCell.ColumnIndex, i)
                txtMover.Text = ""
                txtMover.Visible = False
                dgSMSMsgSetting.Focus()
            End If
        ElseIf e.Shift = False And e.KeyCode = Keys.Enter Then
            i = dgSMSMsgSetting.CurrentRow.Index
            If i > 0 Then
                dgSMSMsgSetting.CurrentCell.Value = txtMover.Text()

                dgSMSMsgSetting.Rows(i).Cells(13).Value = senderNamedrgCell
                dgSMSMsgSetting.Rows(i).Cells(14).Value = EntityIddrgCell
                dgSMSMsgSetting.Rows(i).Cells(15).Value = TemplateIddrgCell

                dgSMSMsgSetting.CurrentCell = dgSMSMsgSetting.Item(dgSMSMsgSetting.CurrentCell.ColumnIndex, i - 1)
                txtMover.Text = ""
                txtMover.Visible = False
                dgSMSMsgSetting.Focus()
            End If
        ElseIf e.Shift = False And e.KeyCode = Keys.Delete OrElse e.Shift = False And e.KeyCode = Keys.Back Then
            i = dgSMSMsgSetting.CurrentRow.Index
            If i > 0 Then

                dgSMSMsgSetting.Rows(i).Cells(13).Value = ""
                dgSMSMsgSetting.Rows(i).Cells(14).Value = ""
                dgSMSMsgSetting.Rows(i).Cells(15).Value = ""


            End If
        End If

        ' Runs after every key, so after a commit curRow and curCol hold the newly selected cell.
        curRow = dgSMSMsgSetting.CurrentRow.Index
        curCol = dgSMSMsgSetting.CurrentCell.ColumnIndex
        i = Nothing
        exp = Nothing
        fld = Nothing


    End Sub

    ''' <summary>
    ''' Clears the count label when focus leaves the grid, because no cell is being edited then.
    ''' </summary>
    Private Sub dgSMSMsgSetting_Leave(sender As Object, e As EventArgs) Handles dgSMSMsgSetting.Leave
        On Error Resume Next
        lblSMSSettingCharCount.Text = ""

    End Sub

    ''' <summary>
    ''' Reads the length straight from the column 5 cell value, since the overlay is not open yet.
    ''' It uses txtMover.MaxLength as the limit so both ways of showing the count agree.
    ''' </summary>
    Private Sub dgSMSMsgSetting_CellEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgSMSMsgSetting.CellEnter
        On Error Resume Next
        If e.ColumnIndex = 5 Then
            lblSMSSettingCharCount.Text = "Char: " & Len(dgSMSMsgSetting(5, e.RowIndex).Value.ToString()) & "/" & txtMover.MaxLength

        Else
            lblSMSSettingCharCount.Text = ""

        End If
    End Sub

    ''' <summary>
    ''' Any key on the grid hides the overlay first, so an open edit left by a mouse click is
    ''' dropped.
    ''' </summary>
    Private Sub dgSMSMsgSetting_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgSMSMsgSetting.KeyDown
        On Error Resume Next
        txtMover.Visible = False
        ' For columns other than 5, Enter starts normal in-place editing, and Handled suppresses
        ' the grid's default move to the next row.
        If e.KeyCode = Keys.Enter And dgSMSMsgSetting.CurrentCell.ColumnIndex <> 5 Then
            e.Handled = True
            dgSMSMsgSetting.BeginEdit(False)

            ' Columns 13, 14 and 15 set Handled back to False, so Enter there also performs the
            ' grid's default move after BeginEdit.
            If e.KeyCode = Keys.Enter And dgSMSMsgSetting.CurrentCell.ColumnIndex = 13 Then
                e.Handled = False

            ElseIf e.KeyCode = Keys.Enter And dgSMSMsgSetting.CurrentCell.ColumnIndex = 14 Then
                e.Handled = False
            ElseIf e.KeyCode = Keys.Enter And dgSMSMsgSetting.CurrentCell.ColumnIndex = 15 Then
                e.Handled = False

            End If

        ElseIf e.KeyCode = Keys.Enter And dgSMSMsgSetting.CurrentCell.ColumnIndex = 5 Then
            ' Column 5 is edited through txtMover instead of in place, so the grid must not act on
            ' this Enter.
            e.Handled = True

            Dim r As System.Drawing.Rectangle

            ' The display rectangle is relative to the grid. Adding Left and Top converts it to
            ' the grid container's coordinates, so a cell at (120, 44) in a grid at Left 10, Top
            ' 50 puts the box at (130, 94).
            r = dgSMSMsgSetting.GetCellDisplayRectangle(dgSMSMsgSetting.CurrentCell.ColumnIndex, dgSMSMsgSetting.CurrentRow.Index, False)

            r.X += dgSMSMsgSetting.Left
            r.Y += dgSMSMsgSetting.Top

            txtMover.Location = r.Location

            txtMover.Visible = True

            ' Only the location is set, so the box keeps its designed size whatever the cell width
            ' is.
            txtMover.Text = dgSMSMsgSetting.CurrentCell.Value.ToString()


            txtMover.Focus()

        End If

    End Sub

    ''' <summary>
    ''' Returns i, which is incremented for every data row before the column 19 check. With dg.Rows
    ''' = 6, rows 1 to 5 are visited and 5 is returned even if only two rows are flagged. It returns
    ''' 0 when UseSMS is False or the grid has only its header row.
    ''' </summary>
    Private Function asPrepairSMSForSalesOutstanding() As Integer
        On Error Resume Next
        Dim i As Integer
        Dim strPartyName As String = String.Empty
        Dim strtmpName As String = String.Empty
        Dim vCode As String = String.Empty
        Dim strPartyCode As String = String.Empty
        Dim iEntryID, iSelMenu As Integer
        Dim mPmtAmount, mAmount, mBalanceDue, mTotalInvoiceAmount As Double
        Dim mAmount1 As String = String.Empty
        Dim MVarPmtAmount, mPmtAmount1 As Double
        Dim MobileNos As String = String.Empty
        Dim strBillNo As String = String.Empty
        Dim strInvDate As String = String.Empty
        Dim strDueDate As String = String.Empty
        Dim strStateCode As String = String.Empty
        Dim strStateName As String = String.Empty
        Dim strRouteName As String = String.Empty
        Dim strCustHindi As String = String.Empty
        Dim strCustEnglish As String = String.Empty
        Dim strMarkaKA As String = String.Empty
        Dim strTransportName As String = String.Empty
        Dim strTrasnportCity As String = String.Empty
        Dim strDispatchFrom As String = String.Empty
        Dim strBillQty As String = String.Empty
        Dim strFreeQty As String = String.Empty
        Dim strRunningCaption As String = String.Empty
        Dim strNarration As String = String.Empty
        Dim strTmpNarration As String = String.Empty
        Dim strPayMode As String = String.Empty
        Dim mtax1 As String = String.Empty
        Dim DispatchTo As String = String.Empty
        Dim mPartyGstNo As String = String.Empty
        Dim MVarTransMode1 As String = String.Empty
        Dim strDospatchTo As String = String.Empty
        i = 0
        Dim invAmt, invQty As Double
        Dim strformName As String = String.Empty
        Dim xRow As Integer

        If asMdlXML.UseSMS = True Then
            strformName = "Outstanding"
            strRunningCaption = "Sale"
            strTmpNarration = ""
            strPartyName = ""
            strtmpName = ""
            mPartyGstNo = ""
            iSelMenu = 0

            ' Starts at 1 because row 0 of the flex grid is the header.
            For xRow = 1 To dg.Rows - 1
                i = i + 1
                dg.Col = 0
                dg.Row = xRow
                ' Val turns "1" into 1 and blank or non-numeric text into 0, so only rows marked 1
                ' are sent.
                If Val(dg.get_TextMatrix(xRow, 19)) = 1 Then
                    ' Every per-row value is reset here so nothing from an earlier flagged row
                    ' leaks into this one.
                    strRunningCaption = ""
                    strTmpNarration = ""
                    strDospatchTo = ""
                    strtmpName = ""
                    iSelMenu = 0
                    strPartyCode = ""
                    iEntryID = 0
                    MobileNos = ""
                    strBillNo = ""
                    strInvDate = ""
                    strDueDate = ""
                    strStateCode = ""
                    strStateName = ""
                    strRouteName = ""
                    strCustHindi = ""
                    strCustEnglish = ""
                    strMarkaKA = ""
                    strTransportName = ""
                    strTrasnportCity = ""
                    strDispatchFrom = ""
                    strBillQty = ""
                    strFreeQty = ""
                    strRunningCaption = ""
                    mPmtAmount = 0.0 : mAmount = 0.0
                    invAmt = 0.0 : invQty = 0.0

                    strPartyCode = dg.get_TextMatrix(xRow, 2)
                    ' Converts cell text to Integer implicitly. If the text is not numeric, On
                    ' Error Resume Next skips the assignment and iEntryID keeps the 0 set above.
                    iEntryID = dg.get_TextMatrix(xRow, 1)
                    ' Column 3 is read four times; the payment amount and the formatted amount and
                    ' quantity arguments all come from it.
                    mAmount = Val(dg.get_TextMatrix(xRow, 3))
                    mPmtAmount = Val(dg.get_TextMatrix(xRow, 3))
                    invAmt = Val(dg.get_TextMatrix(xRow, 3))
                    invQty = Val(dg.get_TextMatrix(xRow, 3))
                    MobileNos = dg.get_TextMatrix(xRow, 4)
                    strBillNo = dg.get_TextMatrix(xRow, 5)
                    strInvDate = dg.get_TextMatrix(xRow, 6)
                    strDueDate = dg.get_TextMatrix(xRow, 7)
                    strStateCode = dg.get_TextMatrix(xRow, 8)
                    strStateName = dg.get_TextMatrix(xRow, 9)
                    strRouteName = dg.get_TextMatrix(xRow, 10)
                    strCustHindi = dg.get_TextMatrix(xRow, 11)
                    strCustEnglish = dg.get_TextMatrix(xRow, 12)
                    strMarkaKA = dg.get_TextMatrix(xRow, 13)
                    strTransportName = dg.get_TextMatrix(xRow, 14)
                    strTrasnportCity = dg.get_TextMatrix(xRow, 15)
                    strDispatchFrom = dg.get_TextMatrix(xRow, 16)
                    strBillQty = dg.get_TextMatrix(xRow, 17)
                    strFreeQty = dg.get_TextMatrix(xRow, 18)

                    ' Party name, narration and many trailing arguments are passed empty, with
                    ' "ACCEPT" as a fixed value. The format "#######0.00##" keeps two to four
                    ' decimals, so 1234.5 becomes "1234.50" and 12.34567 becomes "12.3457".
                    PMSModMailSMS.asSendSMSFromInvoices(SK_ModAdjustBill.ADJ_TYPE.ADJ_SALE, iEntryID, strformName, strRunningCaption, strTmpNarration, strPartyName, strtmpName, vCode, strPartyCode, mPmtAmount, mBalanceDue, mTotalInvoiceAmount, MVarPmtAmount, mPmtAmount1, iSelMenu, "", strNarration, mPartyGstNo, strTmpNarration, 0,
                                                        "", strRouteName, strDueDate, strStateCode, strStateName, MobileNos, strBillNo, strInvDate, strCustHindi, strFreeQty, strCustEnglish, strMarkaKA, strTrasnportCity, strDispatchFrom, strBillQty, strTransportName, VB6.Format(invAmt, "#######0.00##"), VB6.Format(invQty, "#######0.00##"), strPayMode, MVarTransMode1, DispatchTo, "ACCEPT",
                                                        "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "", False, 0, "", "", "", "", "", "")

                End If
            Next
        End If


        ' The return value is set here; clearing the locals afterwards does not change it.
        asPrepairSMSForSalesOutstanding = i
        i = Nothing
        strPartyName = Nothing
        strtmpName = Nothing
        vCode = Nothing
        strPartyCode = Nothing
        iEntryID = Nothing
        iSelMenu = Nothing
        mPmtAmount = Nothing
        mAmount = Nothing
        mBalanceDue = Nothing
        mTotalInvoiceAmount = Nothing
        mAmount1 = Nothing
        MVarPmtAmount = Nothing
        mPmtAmount1 = Nothing
        MobileNos = Nothing
        strBillNo = Nothing
        strInvDate = Nothing
        strDueDate = Nothing
        strStateCode = Nothing
        strStateName = Nothing
        strRouteName = Nothing
        strCustHindi = Nothing
        strCustEnglish = Nothing
        strMarkaKA = Nothing
        strTransportName = Nothing
        strTrasnportCity = Nothing
        strDispatchFrom = Nothing
        strBillQty = Nothing
        strFreeQty = Nothing
        strRunningCaption = Nothing
        strNarration = Nothing
        strTmpNarration = Nothing
        strPayMode = Nothing
        mtax1 = Nothing
        DispatchTo = Nothing
        mPartyGstNo = Nothing
        MVarTransMode1 = Nothing
        strDospatchTo = Nothing
        invAmt = Nothing
        invQty = Nothing
        strformName = Nothing
        xRow = Nothing

    End Function

    ''' <summary>
    ''' Checks the message text, splits txtPMobileNos into numbers, queues one message per valid
    ''' number through asSMSXMLFile, and returns how many were queued. If the message is blank it
    ''' leaves before the assignment, so the result is the Integer default 0.
    ''' </summary>
    Private Function JK_PrepairPromotionalSMS_101115() As Integer
        On Error Resume Next
        Dim e As Integer
        Dim mNarr As String
        Dim iRecd As Integer = 0
        Dim mobileNo As String = String.Empty : mNarr = String.Empty
        mNarr = txtPMessage.Text
        If mNarr.Trim = "" Then
            MsgBox("Sorry! Please enter Message text To be sent.", MsgBoxStyle.Information, "Invalid MSG Text")
            txtPMessage.Focus()
            Exit Function
        Else

            asMdlXML.UseSMS = True
            Dim mMob() As String
            Dim rws As Integer

            If asMdlXML.UseSMS = True Then
                If txtPMobileNos.Text.Trim <> "" Then
                    ' Splits on ", " first and falls back to "," only when that gives one piece.
                    ' "9876543210, 9123456789" splits on the first try, and
                    ' "9876543210,9123456789" on the second. In "a, b,c" the first split finds two
                    ' pieces, so "b,c" stays as one entry.
                    mMob = Split(txtPMobileNos.Text, ", ", , )
                    If mMob.Length = 1 Then
                        mMob = Split(txtPMobileNos.Text, ",", , )
                    End If
                    For rws = LBound(mMob) To UBound(mMob)
                        mobileNo = ""
                        mobileNo = mMob(rws)

                        ' An entry is kept only if it is non-blank, exactly 10 characters once
                        ' trimmed, and numeric; any other entry is skipped without being counted.
                        If mobileNo.Trim = "" Then
                            Continue For
                        ElseIf mobileNo.Trim().Length = 10 Then
                        Else
                            Continue For
                        End If
                        If IsNumeric(mobileNo) = False Then
                            Continue For
                        Else
                            ' iRecd counts only numbers that pass every check, and it becomes the
                            ' count reported by Command9_Click.
                            iRecd = iRecd + 1
                        End If

                        ' Each valid number is passed twice, with the literals "PROM" and
                        ' "Compose" as the remaining fixed arguments.
                        asMdlXML.asSMSXMLFile(mobileNo, mNarr, "", "", "", "", "PROM", mobileNo, "Compose")

                    Next
                End If
            End If

            JK_PrepairPromotionalSMS_101115 = iRecd
            iRecd = Nothing
            mobileNo = Nothing
            mNarr = Nothing
            e = Nothing
            mMob = Nothing
            rws = Nothing

            Exit Function


            If Err.Description.Contains("currently locked by user") = True Or Err.Description.Contains("Could not update") = True Then
                System.Threading.Thread.Sleep(2000)
                Resume
            End If
            Resume Next

        End If

    End Function


    ''' <summary>
    ''' Clears both input boxes only when at least one message was queued. After a blank message or
    ''' an all-invalid list, the inputs stay as they are for correction.
    ''' </summary>
    Private Sub Command9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command9.Click
        '^^Promotional, For SMS Chage
        Dim tmpRecd As Integer = JK_PrepairPromotionalSMS_101115()
        If tmpRecd > 0 Then
            MsgBox(tmpRecd & " Messages sent to the party.", MsgBoxStyle.Information, "Message")
            txtPMobileNos.Text = ""
            txtPMessage.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' The column 0 check uses the cell that was current before this click, and the hit test then
    ''' moves the selection to the clicked cell. The drag carries the value of the clicked cell,
    ''' with txtMover as the drag source.
    ''' </summary>
    Private Sub dgSMSTag_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgSMSTag.MouseDown
        On Error Resume Next
        If e.Button = Windows.Forms.MouseButtons.Left And dgSMSTag.CurrentCell.ColumnIndex = 0 Then
            Dim hti As DataGridView.HitTestInfo = dgSMSTag.HitTest(e.X, e.Y)

            If hti.Type = DataGridViewHitTestType.Cell Then
                dgSMSTag.CurrentCell = dgSMSTag.Item(hti.ColumnIndex, hti.RowIndex)
            End If

            txtMover.AllowDrop = True

            Dim str As String = String.Empty
            str = dgSMSTag.CurrentCell.Value.ToString()
            ' DoDragDrop does not return until the drag ends, so the DragEnter, DragOver and
            ' DragDrop handlers all run inside this call.
            txtMover.DoDragDrop(str.ToString, DragDropEffects.Copy Or DragDropEffects.Scroll)
        End If
    End Sub

    ''' <summary>
    ''' Hides the visible flp and flp2 panels so they do not cover the box during the drag. Tag "1"
    ''' records which ones txtMover_DragDrop must show again.
    ''' </summary>
    Private Sub txtMover_DragEnter(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles txtMover.DragEnter
        If e.Data.GetDataPresent(DataFormats.StringFormat) = True Then
            e.Effect = DragDropEffects.Copy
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
    ''' Fires again and again while the drag moves, keeping the caret at the drop point.
    ''' GetCharIndexFromPosition returns the nearest character index and the +1 puts the caret after
    ''' it, so hovering over index 3 gives SelectionStart 4.
    ''' </summary>
    Private Sub txtMover_DragOver(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles txtMover.DragOver
        Dim pt As Point = txtMover.PointToClient(Cursor.Position)
        Dim i As Integer = txtMover.GetCharIndexFromPosition(pt)
        i = i + 1
        txtMover.SelectionStart = i
        txtMover.SelectionLength = 0
        txtMover.Refresh()
        txtMover.Focus()

    End Sub
    ''' <summary>
    ''' Shows the copy cursor while a string is dragged over the tag grid itself.
    ''' </summary>
    Private Sub dgSMSTag_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles dgSMSTag.DragEnter
        If e.Data.GetDataPresent(DataFormats.StringFormat) = True Then
            e.Effect = DragDropEffects.Copy
        End If
    End Sub

    Private Sub dgSMSTag_DragOver(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles dgSMSTag.DragOver
        If e.Data.GetDataPresent(DataFormats.StringFormat) = True Then
            e.Effect = DragDropEffects.Copy
        End If
    End Sub

    ''' <summary>
    ''' A scroll moves the cell away from the fixed overlay, so the box is cleared and hidden
    ''' instead of following it.
    ''' </summary>
    Private Sub dgSMSMsgSetting_Scroll(sender As Object, e As System.Windows.Forms.ScrollEventArgs) Handles dgSMSMsgSetting.Scroll
        On Error Resume Next
        txtMover.Text = ""
        txtMover.Visible = False

    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        On Error Resume Next
        Me.Close()
    End Sub

    ''' <summary>
    ''' Double-clicking a column 0 tag inserts it into txtMover without dragging. The mouse is over
    ''' the tag grid at this point, so the insertion index comes from the txtMover character nearest
    ''' to the mouse.
    ''' </summary>
    Private Sub dgSMSTag_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgSMSTag.CellDoubleClick
        On Error Resume Next
        If dgSMSTag.CurrentCell.ColumnIndex = 0 Then

            Dim pt As Point = txtMover.PointToClient(Cursor.Position)
            Dim i As Integer = txtMover.GetCharIndexFromPosition(pt)
            i = i + 1
            txtMover.SelectionStart = i
            txtMover.SelectionLength = 0
            txtMover.SelectedText = dgSMSTag.CurrentCell.Value.ToString
            txtMover.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Toggles the flp1 panel at a fixed location and size and swaps the plus and minus icons.
    ''' Closing it returns focus to TxtContent if that box is showing.
    ''' </summary>
    Private Sub LinkLabel3_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel3.LinkClicked
        On Error Resume Next
        If flp1.Visible = True Then
            flp1.Visible = False
            LinkLabel3.Image = My.Resources.sms_plus
            If TxtContent.Visible = True Then
                TxtContent.Focus()
            End If
        Else
            LinkLabel3.Image = My.Resources.sms_minus
            flp1.Location = New Point(476, 39)
            flp1.Size = New Size(171, 170)
            flp1.Visible = True
            flp1.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' Shows the copy cursor while a string is dragged over DataGridView1.
    ''' </summary>
    Private Sub DataGridView1_DragEnter(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles DataGridView1.DragEnter
        If e.Data.GetDataPresent(DataFormats.StringFormat) = True Then
            e.Effect = DragDropEffects.Copy
        End If
    End Sub

    Private Sub DataGridView1_DragOver(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles DataGridView1.DragOver
        If e.Data.GetDataPresent(DataFormats.StringFormat) = True Then
            e.Effect = DragDropEffects.Copy
        End If
    End Sub

    ''' <summary>
    ''' Starts a drag of a column 0 value from DataGridView1 toward TxtContent, enabling
    ''' TxtContent.AllowDrop first. As with dgSMSTag, txtMover is the drag source.
    ''' </summary>
    Private Sub DataGridView1_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDown
        On Error Resume Next
        If e.Button = Windows.Forms.MouseButtons.Left And DataGridView1.CurrentCell.ColumnIndex = 0 Then
            Dim hti As DataGridView.HitTestInfo = DataGridView1.HitTest(e.X, e.Y)

            If hti.Type = DataGridViewHitTestType.Cell Then
                DataGridView1.CurrentCell = DataGridView1.Item(hti.ColumnIndex, hti.RowIndex)
            End If

            TxtContent.AllowDrop = True

            Dim str As String = String.Empty
            str = DataGridView1.CurrentCell.Value.ToString()
            txtMover.DoDragDrop(str.ToString, DragDropEffects.Copy Or DragDropEffects.Scroll)
        End If
    End Sub

    ''' <summary>
    ''' Selected rows get a light blue background only while the grid has focus.
    ''' </summary>
    Private Sub DataGridView1_GotFocus(sender As Object, e As System.EventArgs) Handles DataGridView1.GotFocus
        On Error Resume Next
        DataGridView1.RowsDefaultCellStyle.SelectionBackColor = Color.FromArgb(194, 224, 255)
    End Sub

    ''' <summary>
    ''' Resets the selection color to white when focus leaves the grid.
    ''' </summary>
    Private Sub DataGridView1_LostFocus(sender As Object, e As System.EventArgs) Handles DataGridView1.LostFocus
        On Error Resume Next
        DataGridView1.RowsDefaultCellStyle.SelectionBackColor = Color.White
    End Sub

    ''' <summary>
    ''' Updates Label8 for TxtContent in the same "Char: n/max" form used for txtMover.
    ''' </summary>
    Private Sub TxtContent_TextChanged(ByVal eventSender As System.Object, ByVal e As System.EventArgs) Handles TxtContent.TextChanged
        On Error Resume Next
        Label8.Text = "Char: " & Len(TxtContent.Text) & "/" & TxtContent.MaxLength
    End Sub

    ''' <summary>
    ''' Inserts the dropped text at the caret set by TxtContent_DragOver. Unlike the txtMover path,
    ''' it always shows flp1 again.
    ''' </summary>
    Private Sub TxtContent_DragDrop(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles TxtContent.DragDrop
        On Error Resume Next
        If e.Data.GetDataPresent(DataFormats.StringFormat) = True Then
            ' INSERT SELECTED TEXT AT INSERTION POINT
            Dim Str As String
            Str = CType(e.Data.GetData(DataFormats.StringFormat), String)
            TxtContent.SelectedText = Str
            flp1.Visible = True
            TxtContent.Focus()

        End If
    End Sub

    ''' <summary>
    ''' Hides flp1 for the whole drag so it cannot cover the drop area.
    ''' </summary>
    Private Sub TxtContent_DragEnter(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles TxtContent.DragEnter
        If e.Data.GetDataPresent(DataFormats.StringFormat) = True Then
            e.Effect = DragDropEffects.Copy
            flp1.Visible = False
        End If


    End Sub

    ''' <summary>
    ''' Uses the same nearest-index +1 caret placement as txtMover_DragOver.
    ''' </summary>
    Private Sub TxtContent_DragOver(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles TxtContent.DragOver
        Dim pt As Point = TxtContent.PointToClient(Cursor.Position)
        Dim i As Integer = TxtContent.GetCharIndexFromPosition(pt)
        i = i + 1
        TxtContent.SelectionStart = i
        TxtContent.SelectionLength = 0
        TxtContent.Refresh()
        TxtContent.Focus()


    End Sub

    ''' <summary>
    ''' Refreshes the count on entry, because TextChanged has not fired yet for text that is already
    ''' there.
    ''' </summary>
    Private Sub TxtContent_Enter(ByVal eventSender As System.Object, ByVal e As System.EventArgs) Handles TxtContent.Enter
        Label8.Text = "Char: " & Len(TxtContent.Text) & "/" & TxtContent.MaxLength

    End Sub

    ''' <summary>
    ''' Toggles the add-template panel. Hiding it re-enables PnlTemplate, and showing it sets a
    ''' fixed position and size, refreshes the count and focuses the name box.
    ''' </summary>
    Private Sub NewTemplateToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles NewTemplateToolStripMenuItem.Click
        On Error Resume Next
        If pnlAddTemplate.Visible = True Then
            pnlAddTemplate.Visible = False
            PnlTemplate.Enabled = True
        Else
            pnlAddTemplate.Location = New Point(48, 119)
            pnlAddTemplate.Size = New Size(675, 217)
            pnlAddTemplate.Visible = True
            Label8.Text = "Char: " & Len(TxtContent.Text) & "/" & TxtContent.MaxLength
            pnlAddTemplate.BringToFront()
            txtname.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Cancels the new template by hiding the panel, discarding both inputs and returning focus to
    ''' DataGridView3.
    ''' </summary>
    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        On Error Resume Next
        pnlAddTemplate.Visible = False
        txtname.Text = ""
        TxtContent.Text = ""
        DataGridView3.Focus()
    End Sub

    ''' <summary>
    ''' Escape moves focus to Button2 (cancel) when the content is empty after removing CRLF pairs
    ''' and trimming, and to Button3 (save) otherwise.
    ''' </summary>
    Private Sub txtname_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtname.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Escape Then
            If TxtContent.Text.Replace(vbCrLf, "").Trim = "" Then
                Button2.Focus()
            Else
                Button3.Focus()
            End If
        End If
    End Sub

    Private Sub txtname_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtname.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    ''' <summary>
    ''' Uses the same Escape rule as txtname_KeyDown so both input boxes behave the same way.
    ''' </summary>
    Private Sub TxtContent_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtContent.KeyDown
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
    ''' Key code 27 is Escape, which sends focus back to the name box before Keyb handles the key.
    ''' </summary>
    Private Sub Button2_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Button2.KeyDown
        On Error Resume Next
        If e.KeyCode = 27 Then
            txtname.Focus()
        End If
        Keyb(e)
    End Sub

    ''' <summary>
    ''' Saves a template after checking that the name and the CRLF-stripped content are not blank.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button3.Click
        On Error Resume Next
        If txtname.Text.Trim = "" Then
            MsgBox("Please Enter Name ???", vbInformation)
            txtname.Focus()
            Exit Sub
        ElseIf TxtContent.Text.Replace(vbCrLf, "").Trim = "" Then
            MsgBox("Please Enter Content ???", vbInformation)
            TxtContent.Focus()
            Exit Sub
        End If

        Dim rs As New ADODB.Recordset
        Dim con As New ADODB.Connection
        con.Open(ADOStrcnn4)
        ' The next Sno is the largest existing Sno plus one, or 1 when the table is empty; a
        ' maximum of 7 gives 8.
        rs = con.Execute("select iif(isnull(max(sno)),1,max(sno)+1)  from smsTemplate ")

        Dim cmd As New ADODB.Command
        cmd.ActiveConnection = con
        ' Name and content are bound as the two ? parameters in order. Sno comes from the query
        ' above, and MdDate is the text of Date.Now in the current culture's format.
        cmd.CommandText = "insert into smsTemplate([Sno],[Name],[Content],[MdDate]) values (" & rs.Fields(0).Value & ",?,?,'" & Date.Now & "')"
        ' The declared parameter size follows the text length, with a minimum of 1.
        cmd.Parameters.Append(cmd.CreateParameter("pName", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, Math.Max(1, txtname.Text.Length), txtname.Text))
        cmd.Parameters.Append(cmd.CreateParameter("pContent", ADODB.DataTypeEnum.adLongVarWChar, ADODB.ParameterDirectionEnum.adParamInput, Math.Max(1, TxtContent.Text.Length), TxtContent.Text))
        cmd.Execute()

        rs.Close()
        con.Close()
        txtname.Text = ""
        TxtContent.Text = ""
        ' Runs after the connection is closed and the inputs are cleared, so the form is ready for
        ' another template.
        JK_LoadTemplate()
        txtname.Focus()
    End Sub

    ''' <summary>
    ''' Same Escape handling as Button2_KeyDown: focus returns to the name box, then Keyb handles
    ''' the key.
    ''' </summary>
    Private Sub Button3_KeyDown(sender As Object, e As KeyEventArgs) Handles Button3.KeyDown
        On Error Resume Next
        If e.KeyCode = 27 Then
            txtname.Focus()
        End If
        Keyb(e)
    End Sub
End Class
