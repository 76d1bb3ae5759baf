' Handles keyboard and mouse input on a form whose grids and text boxes hold SMS and mail message
' settings. txtMover works as an in-place editor for dgSMSMsgSetting: Enter on some columns opens
' a fixed option list, and Enter, Down or Up writes the text back to the current cell and moves
' the row. txtPAcGroup opens a group or head-quarter picker chosen by TxtMessageType, fills
' txtPAcGroupNo and reloads the party list into dg. Clicking or pressing Space in column 0 of dg
' toggles a 0/1 flag whose column depends on the active report or message type, and swaps the cell
' picture between Image7 (1) and Image6 (0). asSetMailSettingExtra fills host, port and Check2
' from the text after "@" in Text28.
Imports Microsoft
Imports Microsoft.Vbe.Interop
Imports Microsoft.Vbe.Interop.Forms
Imports Microsoft.VisualBasic.PowerPacks
Imports VB = Microsoft.VisualBasic
Imports ADODB
Imports DateFormatDll.Module1
Partial Friend Class PmsFrmMailSms
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents, but in this class only its Col is read, in txtPAcGroup_TextChanged.
    ''' </summary>
    Public WithEvents MSHFlexGrid1 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid

    ''' <summary>
    ''' The text is written to the grid cell only when Down, Up or Enter moves away. Escape hides
    ''' the box without writing its text back. Because of On Error Resume Next, any step that fails
    ''' is skipped and the rest still runs.
    ''' </summary>
    Private Sub txtMover_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtMover.KeyDown
        On Error Resume Next
        Dim KeyCode As Short = eventArgs.KeyCode
        ' Dividing KeyData by &H10000 moves the modifier bits down to the low bits. For example,
        ' Shift+A has KeyData &H10041, which gives 1.
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Dim ctr As Integer
        Dim MFields, Table As String

        ' Each option list below is a comma-separated string. For column 4, the string ends with a
        ' blank item after the last comma.
        If dgSMSMsgSetting.Col = 4 Then
            If KeyCode = System.Windows.Forms.Keys.Enter Then
                Sk_ModSelection.Sk_SelectionwindowTx(txtMover, ("Entry,Modify,Both,Never, "), ("SMS Sending Option"), txtMover)
            End If
        End If
        ' Columns 6 to 9 share the NO/YES list with a trailing blank item. Column 10 offers
        ' NO/YES/BOTH and has no blank item.
        If dgSMSMsgSetting.Col = 6 Or dgSMSMsgSetting.Col = 7 Or dgSMSMsgSetting.Col = 8 Or dgSMSMsgSetting.Col = 9 Then
            If KeyCode = System.Windows.Forms.Keys.Enter Then
                Sk_ModSelection.Sk_SelectionwindowTx(txtMover, ("NO,YES, "), ("SMS TO MGT PERSONAL"), txtMover)
            End If
        End If

        If dgSMSMsgSetting.Col = 10 Then
            If KeyCode = System.Windows.Forms.Keys.Enter Then
                Sk_ModSelection.Sk_SelectionwindowTx(txtMover, ("NO,YES,BOTH"), ("SMS TO MGT PERSONAL"), txtMover)
            End If
        End If

        MFields = String.Empty
        Table = String.Empty

        ' For column 11, the list depends on the text in columns 1 and 2 of the same row. That
        ' text is trimmed and upper-cased, so "entry" and "Sale " still match. Only ENTRY rows for
        ' SALE, PURCHASE, TRANSFER OUT or TRANSFER IN get the ALL/CASH/CREDIT list; any other row
        ' shows no list.
        If dgSMSMsgSetting.Col = 11 Then
            If KeyCode = System.Windows.Forms.Keys.Enter Then

                MFields = dgSMSMsgSetting.get_TextMatrix(dgSMSMsgSetting.Row, 1).Trim.ToUpper
                Table = dgSMSMsgSetting.get_TextMatrix(dgSMSMsgSetting.Row, 2).Trim.ToUpper

                If MFields = "ENTRY" And Table = "SALE" Then
                    Sk_ModSelection.Sk_SelectionwindowTx(txtMover, ("ALL,CASH,CREDIT"), ("SMS TO INVTYPE"), txtMover)
                ElseIf MFields = "ENTRY" And Table = "PURCHASE" Then
                    Sk_ModSelection.Sk_SelectionwindowTx(txtMover, ("ALL,CASH,CREDIT"), ("SMS TO INVTYPE"), txtMover)
                ElseIf MFields = "ENTRY" And Table = "TRANSFER OUT" Then
                    Sk_ModSelection.Sk_SelectionwindowTx(txtMover, ("ALL,CASH,CREDIT"), ("SMS TO INVTYPE"), txtMover)
                ElseIf MFields = "ENTRY" And Table = "TRANSFER IN" Then
                    Sk_ModSelection.Sk_SelectionwindowTx(txtMover, ("ALL,CASH,CREDIT"), ("SMS TO INVTYPE"), txtMover)
                End If
            End If
        End If

        ' Escape only hides the editor and returns focus. The text is not copied to the cell, and
        ' the Down/Up branches below do not match this key.
        If KeyCode = System.Windows.Forms.Keys.Escape Then
            dgSMSMsgSetting.Focus()
            txtMover.Visible = False
        End If

        ' Setting dgSMSMsgSetting.Text writes the cell at the current Row and Col before the row
        ' moves. The row advances by one unless it is already the last row (Rows - 1). Example:
        ' with 5 rows, Row 3 becomes 4, and Row 4 stays at 4. Enter reaches this branch after any
        ' option list above has been opened.
        If KeyCode = System.Windows.Forms.Keys.Down Or KeyCode = System.Windows.Forms.Keys.Enter Then
            ctr = dgSMSMsgSetting.Row
            If ctr < (dgSMSMsgSetting.Rows - 1) Then
                dgSMSMsgSetting.Text = txtMover.Text
                dgSMSMsgSetting.Row = ctr + 1
                txtMover.Text = ""
                txtMover.Visible = False
                dgSMSMsgSetting.Focus()
            Else
                dgSMSMsgSetting.Text = txtMover.Text
                dgSMSMsgSetting.Row = ctr
                txtMover.Text = ""
                txtMover.Visible = False
                dgSMSMsgSetting.Focus()
            End If

        ElseIf KeyCode = System.Windows.Forms.Keys.Up Or KeyCode = System.Windows.Forms.Keys.Enter Then
            ctr = dgSMSMsgSetting.Row
            If ctr > 0 Then
                dgSMSMsgSetting.Text = txtMover.Text
                dgSMSMsgSetting.Row = ctr - 1
                txtMover.Text = ""
                txtMover.Visible = False
                dgSMSMsgSetting.Focus()
            End If
        End If

        ' The grid position after any move is stored in curRow and curCol.
        curRow = dgSMSMsgSetting.Row
        curCol = dgSMSMsgSetting.Col

        ctr = 0
        MFields = Nothing
        Table = Nothing

    End Sub

    ''' <summary>
    ''' Each text change while MSHFlexGrid1 is on column 23 calls SK_PrepareProdStockOpeningForm
    ''' with this form and an empty string.
    ''' </summary>
    Private Sub txtPAcGroup_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtPAcGroup.TextChanged
        If MSHFlexGrid1.Col = 23 Then
            SK_ModProdStockOpening.SK_PrepareProdStockOpeningForm(Me, "")
        End If
    End Sub

    ''' <summary>
    ''' Double-click runs the same picker logic as Enter in txtPAcGroup_KeyPress. The
    ''' multi-selection window gets the query, a caption, the connection pms.G_Con and
    ''' txtPAcGroupNo. SK_MultiStrvalidate is then called with the number column, name column and
    ''' table. Finally the party list in dg is rebuilt from txtPAcGroupNo.Text.
    ''' </summary>
    Private Sub txtPAcGroup_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtPAcGroup.DoubleClick
        On Error Resume Next
        Dim MSql As String = String.Empty

        If TxtMessageType.Text.Trim = "ACCOUNT GROUP WISE" Then

            MSql = "Select groupname As B From [groupaccount] Order By groupname"
            Sk_ModSelection.Sk_MultiSelectionwindow(txtPAcGroup, MSql, ("ACCOUNT GROUP LIST"), pms.G_Con, txtPAcGroupNo, Nothing)
            Sk_ModSelection.SK_MultiStrvalidate(txtPAcGroup, txtPAcGroupNo, ("groupaccno"), ("groupname"), ("[groupACCOUNT]"), pms.G_Con)

            ' IIf(Check3.Checked = True, True, False) simply passes the check box state as a
            ' Boolean.
            asShowPartyListForMessage(dg, Image6, IIf(Check3.Checked = True, True, False), txtPAcGroupNo.Text)

        ElseIf Trim(TxtMessageType.Text) = "HQTR WISE" Then

            MSql = "Select districtname As B From district Order By districtname"
            Sk_ModSelection.Sk_MultiSelectionwindow(txtPAcGroup, MSql, ("HEAD QUATER LIST"), pms.G_Con, txtPAcGroupNo, Nothing)
            Sk_ModSelection.SK_MultiStrvalidate(txtPAcGroup, txtPAcGroupNo, ("districtno"), ("districtname"), ("district"), pms.G_Con)
            rkShowPartyHqtrListForMessage(dg, Image6, IIf(Check3.Checked = True, True, False), txtPAcGroupNo.Text)

        End If

        ' Any other TxtMessageType value leaves the boxes and dg untouched.
        MSql = Nothing

    End Sub

    Private Sub txtPAcGroup_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtPAcGroup.KeyDown
        On Error Resume Next
        ' All key-down handling is passed to Keyb.
        DateFormatDll.Module1.Keyb(eventArgs)

    End Sub

    Private Sub txtPAcGroup_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtPAcGroup.KeyPress
        On Error Resume Next
        Dim MSql As String = String.Empty

        ' Key code 13 is Enter. Other keys skip the picker and only pass through the KeyChar
        ' assignment below.
        If Asc(eventArgs.KeyChar) = 13 Then
            If TxtMessageType.Text.Trim = "ACCOUNT GROUP WISE" Then
                MSql = "Select groupname As B From [groupaccount] Order By groupname"
                Sk_ModSelection.Sk_MultiSelectionwindow(txtPAcGroup, MSql, ("ACCOUNT GROUP LIST"), pms.G_Con, txtPAcGroupNo, Nothing)
                Sk_ModSelection.SK_MultiStrvalidate(txtPAcGroup, txtPAcGroupNo, ("groupaccno"), ("groupname"), ("[groupACCOUNT]"), pms.G_Con)

                asShowPartyListForMessage(dg, Image6, IIf(Check3.Checked = True, True, False), txtPAcGroupNo.Text)

            ElseIf TxtMessageType.Text.Trim = "HQTR WISE" Then

                MSql = "Select districtname As B From district Order By districtname"
                Sk_ModSelection.Sk_MultiSelectionwindow(txtPAcGroup, MSql, ("HEAD QUATER LIST"), pms.G_Con, txtPAcGroupNo, Nothing)
                Sk_ModSelection.SK_MultiStrvalidate(txtPAcGroup, txtPAcGroupNo, ("districtno"), ("districtname"), ("district"), pms.G_Con)

                rkShowPartyHqtrListForMessage(dg, Image6, IIf(Check3.Checked = True, True, False), txtPAcGroupNo.Text)
            End If
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
        MSql = Nothing

    End Sub

    ''' <summary>
    ''' The length test runs before the new character is added. Example: at 139 characters a key is
    ''' accepted, giving 140; at 140 the next key is replaced with Chr(0). The test runs on key
    ''' presses only.
    ''' </summary>
    Private Sub txtPMessage_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtPMessage.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
        If txtPMessage.Text.Length > 139 Then
            eventArgs.KeyChar = Chr(0)
        End If

        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub

    Private Sub txtPMessage_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtPMessage.TextChanged
        On Error Resume Next
        ' The counter is updated on every text change, including changes not made by typing, and
        ' is shown against the same 140 limit.
        Label49.Text = "Char: " & txtPMessage.Text.Length & "/140"

    End Sub

    Private Sub txtPmessage1_KeyPressEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMicrosoft.Vbe.Interop.Forms.MdcTextEvents_KeyPressEvent) Handles txtPMessage1.KeyPressEvent
        On Error Resume Next
        ' This ActiveX text box reports the key as keyAscii, which is passed straight to KeyF.
        DateFormatDll.Module1.KeyF(eventArgs.keyAscii)

    End Sub

    Private Sub txtPMobileNos_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtPMobileNos.KeyPress
        On Error Resume Next
        ' The mobile numbers box uses the same KeyF key handling as the message box.
        DateFormatDll.Module1.KeyF(eventArgs)
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub

    ''' <summary>
    ''' Each block pairs a mode with its flag column. For Text23: SALES OUTSTANDING uses 19 and
    ''' SALEINVOICEWISE OUTSTANDING uses 15. For TxtInvoiceType: SALE, TOUT or MONEY RECIEPT use 8,
    ''' and EMI ALERT uses 14. For TxtMessageType: ACCOUNT GROUP WISE or HQTR WISE use 18, and
    ''' COUNTER SALE uses 13. The blocks are not exclusive. If two conditions hold, both flags on
    ''' the row toggle, and the picture set by the later block is the one left in the cell.
    ''' </summary>
    Private Sub dg_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles dg.ClickEvent
        On Error GoTo ERR1

        If Text23.Text.ToUpper = "SALES OUTSTANDING" Then

            ' Row 0 is skipped, and only a click whose MouseCol is 0 toggles. Val of a blank flag
            ' cell is 0, so a blank row reads as unset: the first click writes 1 and shows Image7,
            ' and the next writes 0 and shows Image6.
            If dg.Row > 0 Then
                If dg.MouseCol = 0 Then
                    dg.Col = 0
                    If Val(dg.get_TextMatrix(dg.Row, 19)) = 0 Then
                        dg.CellPicture = Image7.Image
                        dg.set_TextMatrix(dg.Row, 19, 1)
                    Else
                        dg.CellPicture = Image6.Image
                        dg.set_TextMatrix(dg.Row, 19, 0)
                    End If
                End If
            End If
        End If

        If Text23.Text.ToUpper = "SALEINVOICEWISE OUTSTANDING" Then

            If dg.Row > 0 Then
                If dg.MouseCol = 0 Then
                    dg.Col = 0
                    If Val(dg.get_TextMatrix(dg.Row, 15)) = 0 Then
                        dg.CellPicture = Image7.Image
                        dg.set_TextMatrix(dg.Row, 15, 1)
                    Else
                        dg.CellPicture = Image6.Image
                        dg.set_TextMatrix(dg.Row, 15, 0)
                    End If
                End If
            End If
        End If

        ' The text is upper-cased before the compare, so "Sale" also matches.
        If TxtInvoiceType.Text.ToUpper = "SALE" Or TxtInvoiceType.Text.ToUpper = "TOUT" Or TxtInvoiceType.Text.ToUpper = "MONEY RECIEPT" Then

            If dg.Row > 0 Then
                If dg.MouseCol = 0 Then
                    dg.Col = 0
                    If Val(dg.get_TextMatrix(dg.Row, 8)) = 0 Then
                        dg.CellPicture = Image7.Image
                        dg.set_TextMatrix(dg.Row, 8, 1)
                    Else
                        dg.CellPicture = Image6.Image
                        dg.set_TextMatrix(dg.Row, 8, 0)
                    End If
                End If
            End If
        End If

        If TxtInvoiceType.Text.ToUpper = "EMI ALERT" Then

            If dg.Row > 0 Then
                If dg.MouseCol = 0 Then
                    dg.Col = 0
                    If Val(dg.get_TextMatrix(dg.Row, 14)) = 0 Then
                        dg.CellPicture = Image7.Image
                        dg.set_TextMatrix(dg.Row, 14, 1)
                    Else
                        dg.CellPicture = Image6.Image
                        dg.set_TextMatrix(dg.Row, 14, 0)
                    End If
                End If
            End If
        End If

        ' TxtMessageType is trimmed but not upper-cased, so these compares are case-sensitive.
        If TxtMessageType.Text.Trim = "ACCOUNT GROUP WISE" Or TxtMessageType.Text.Trim = "HQTR WISE" Then

            If dg.Row > 0 Then
                If dg.MouseCol = 0 Then
                    dg.Col = 0
                    If Val(dg.get_TextMatrix(dg.Row, 18)) = 0 Then
                        dg.CellPicture = Image7.Image
                        dg.set_TextMatrix(dg.Row, 18, 1)
                    Else
                        dg.CellPicture = Image6.Image
                        dg.set_TextMatrix(dg.Row, 18, 0)
                    End If
                End If
            End If

        End If

        If TxtMessageType.Text.Trim = "COUNTER SALE" Then

            If dg.Row > 0 Then
                If dg.MouseCol = 0 Then
                    dg.Col = 0
                    If Val(dg.get_TextMatrix(dg.Row, 13)) = 0 Then
                        dg.CellPicture = Image7.Image
                        dg.set_TextMatrix(dg.Row, 13, 1)
                    Else
                        dg.CellPicture = Image6.Image
                        dg.set_TextMatrix(dg.Row, 13, 0)
                    End If
                End If
            End If

        End If

        ' Exit Sub keeps normal flow from falling into ERR1.
        Dim ierr As Integer = 0
        Exit Sub

' If the error message contains one of the two lock phrases, the handler waits two seconds and
' Resume reruns the failing statement. This repeats as long as the message keeps matching. Any
' other error is skipped with Resume Next.
ERR1:
        If Err.Description.Contains("currently locked by user") Or Err.Description.Contains("Could not update") Then
            System.Threading.Thread.Sleep(2000)
            Resume
        End If
        Resume Next
    End Sub

    ''' <summary>
    ''' This uses the same mode-to-column mapping as dg_ClickEvent, but Space (32) on column 0 does
    ''' the toggle. Unlike the click, it does not check Row &gt; 0, and it also sets
    ''' CellPictureAlignment after each picture change.
    ''' </summary>
    Private Sub dg_KeyPressEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent) Handles dg.KeyPressEvent
        On Error GoTo ERR1

        If Text23.Text.ToUpper = "SALES OUTSTANDING" Then

            If eventArgs.keyAscii = 32 Then
                If dg.Col = 0 Then
                    If Val(dg.get_TextMatrix(dg.Row, 19)) = 0 Then
                        dg.Col = 0
                        dg.CellPicture = Image7.Image
                        dg.CellPictureAlignment = 4
                        dg.set_TextMatrix(dg.Row, 19, 1)
                    Else
                        dg.Col = 0
                        dg.CellPicture = Image6.Image
                        dg.CellPictureAlignment = 4
                        dg.set_TextMatrix(dg.Row, 19, 0)
                    End If
                End If
            End If
        End If

        If Text23.Text.ToUpper = "SALEINVOICEWISE OUTSTANDING" Then

            If eventArgs.keyAscii = 32 Then
                If dg.Col = 0 Then
                    If Val(dg.get_TextMatrix(dg.Row, 15)) = 0 Then
                        dg.Col = 0
                        dg.CellPicture = Image7.Image
                        dg.CellPictureAlignment = 4
                        dg.set_TextMatrix(dg.Row, 15, 1)
                    Else
                        dg.Col = 0
                        dg.CellPicture = Image6.Image
                        dg.CellPictureAlignment = 4
                        dg.set_TextMatrix(dg.Row, 15, 0)
                    End If
                End If
            End If
        End If

        ' TxtInvoiceType is upper-cased here, so any casing of SALE, TOUT or MONEY RECIEPT toggles
        ' column 8.
        If TxtInvoiceType.Text.ToUpper = "SALE" Or TxtInvoiceType.Text.ToUpper = "TOUT" Or TxtInvoiceType.Text.ToUpper = "MONEY RECIEPT" Then

            If eventArgs.keyAscii = 32 Then
                If dg.Col = 0 Then
                    If Val(dg.get_TextMatrix(dg.Row, 8)) = 0 Then
                        dg.Col = 0
                        dg.CellPicture = Image7.Image
                        dg.CellPictureAlignment = 4
                        dg.set_TextMatrix(dg.Row, 8, 1)
                    Else
                        dg.Col = 0
                        dg.CellPicture = Image6.Image
                        dg.CellPictureAlignment = 4
                        dg.set_TextMatrix(dg.Row, 8, 0)
                    End If
                End If
            End If
        End If

        If TxtInvoiceType.Text.ToUpper = "EMI ALERT" Then

            If eventArgs.keyAscii = 32 Then
                If dg.Col = 0 Then
                    If Val(dg.get_TextMatrix(dg.Row, 14)) = 0 Then
                        dg.Col = 0
                        dg.CellPicture = Image7.Image
                        dg.CellPictureAlignment = 4
                        dg.set_TextMatrix(dg.Row, 14, 1)
                    Else
                        dg.Col = 0
                        dg.CellPicture = Image6.Image
                        dg.CellPictureAlignment = 4
                        dg.set_TextMatrix(dg.Row, 14, 0)
                    End If
                End If
            End If
        End If

        If TxtMessageType.Text.Trim = "ACCOUNT GROUP WISE" Or TxtMessageType.Text.Trim = "HQTR WISE" Then

            If eventArgs.keyAscii = 32 Then
                If dg.Col = 0 Then
                    If Val(dg.get_TextMatrix(dg.Row, 18)) = 0 Then
                        dg.Col = 0
                        dg.CellPicture = Image7.Image
                        dg.CellPictureAlignment = 4
                        dg.set_TextMatrix(dg.Row, 18, 1)
                    Else
                        dg.Col = 0
                        dg.CellPicture = Image6.Image
                        dg.CellPictureAlignment = 4
                        dg.set_TextMatrix(dg.Row, 18, 0)
                    End If
                End If
            End If
        End If

        If TxtMessageType.Text.Trim = "COUNTER SALE" Then

            If eventArgs.keyAscii = 32 Then
                If dg.Col = 0 Then
                    If Val(dg.get_TextMatrix(dg.Row, 13)) = 0 Then
                        dg.Col = 0
                        dg.CellPicture = Image7.Image
                        dg.CellPictureAlignment = 4
                        dg.set_TextMatrix(dg.Row, 13, 1)
                    Else
                        dg.Col = 0
                        dg.CellPicture = Image6.Image
                        dg.CellPictureAlignment = 4
                        dg.set_TextMatrix(dg.Row, 13, 0)
                    End If
                End If
            End If

        End If
        Exit Sub
' Same retry rule as in dg_ClickEvent: two-second waits on lock messages, otherwise the statement
' is skipped.
ERR1:
        If Err.Description.Contains("currently locked by user") Or Err.Description.Contains("Could not update") Then
            System.Threading.Thread.Sleep(2000)
            Resume
        End If
        Resume Next
    End Sub

    ''' <summary>
    ''' The cell being left gets &amp;H80000005. That OLE value has the high bit set, so it names
    ''' system colour index 5, the window background. Column 0 is left alone so its tick pictures
    ''' keep their background.
    ''' </summary>
    Private Sub dg_LeaveCell(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles dg.LeaveCell
        On Error Resume Next
        If dg.Col > 0 Then
            dg.CellBackColor = System.Drawing.ColorTranslator.FromOle(&H80000005)
        End If
    End Sub

    ''' <summary>
    ''' The newly selected cell, except in column 0, gets the fixed OLE colour &amp;HFF00.
    ''' dg_LeaveCell resets it when the selection moves on.
    ''' </summary>
    Private Sub dg_SelChange(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles dg.SelChange
        On Error Resume Next

        If dg.Col > 0 Then
            dg.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
        End If
    End Sub

    Private Sub asSetMailSettingExtra()
        On Error GoTo ERR1
        Dim mPassword As String = String.Empty
        Dim isplitArr() As String
        Dim mDomainName As String = String.Empty

        mPassword = Text28.Text

        If InStr(mPassword, "@", ) = 0 Then
            GoTo Skip1
        End If

        ' If the text contains more than one "@", only the part between the first and second one
        ' is tested.
        isplitArr = Split(mPassword, "@")
        If UBound(isplitArr) < 1 Then GoTo Skip1

        mDomainName = isplitArr(1).Trim.ToUpper
        If InStr(mDomainName, "GMAIL") > 0 Then
            Text26.Text = "smtp.gmail.com"
            ' Port and Check2 state are set together for each domain. This one and the next use
            ' 587, with Check2 checked here and unchecked there. The third uses 25 with Check2
            ' checked.
            Text2.Text = "587"
            Check2.CheckState = System.Windows.Forms.CheckState.Checked
            GoTo Skip1
        End If
        If InStr(mDomainName, "YAHOO") > 0 Then
            Text26.Text = "smtp.mail.yahoo.com"
            Text2.Text = "587"
            Check2.CheckState = System.Windows.Forms.CheckState.Unchecked
            GoTo Skip1
        End If

        If InStr(mDomainName, "LIVE") > 0 Then
            Text26.Text = "smtp.live.com"
            Text2.Text = "25"
            Check2.CheckState = System.Windows.Forms.CheckState.Checked
            GoTo Skip1
        End If

' Every path, matched or not, ends here and releases the locals before Exit Sub.
Skip1:
        mPassword = Nothing
        isplitArr = Nothing
        mDomainName = Nothing
        Exit Sub
' Same lock-retry rule as in the grid handlers: two-second waits while the message matches,
' otherwise Resume Next.
ERR1:
        If Err.Description.Contains("currently locked by user") Or Err.Description.Contains("Could not update") Then
            System.Threading.Thread.Sleep(2000)
            Resume
        End If
        Resume Next
    End Sub


End Class
