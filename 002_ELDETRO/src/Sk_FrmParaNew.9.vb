' Keyboard, focus and highlight handling for a tabbed settings form that also holds a grid list of
' parameter rows. Most text boxes follow one pattern. On Enter they select their text, save their
' back color into the shared field Bckcolor as an OLE integer, paint themselves lime and put help
' text in Label5. On Leave they restore the color from Bckcolor and clear Label5, so each Enter
' must be followed by its own Leave before another box's Enter overwrites the saved color.
' Keystrokes first pass through DateFormatDll.Module1.Keyb or KeyF, and numeric boxes also pass
' through KeyValidate. The grid supports add, edit, confirmed delete with reload, and a typed
' search buffer kept in Label87(2).
Partial Friend Class Sk_FrmParaNew
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    ''' <summary>
    ''' Paints the current cell lime when the grid gets focus. The Row &gt; 0 test keeps header row
    ''' 0 from being recolored, and LeaveCell and Leave turn cells back to white.
    ''' </summary>
    Private Sub Rk_FlexGrid1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Rk_FlexGrid1.Enter
        On Error Resume Next
        If Rk_FlexGrid1.Row > 0 Then
            Rk_FlexGrid1.CellBackColor = System.Drawing.Color.Lime
        End If
    End Sub

    ''' <summary>
    ''' Each key test is a separate If, so the keystroke is checked against all of them in turn. In
    ''' the grid's key event arguments, a shift mask of 2 means Ctrl is held, so Ctrl+D adds a
    ''' parameter and F2 edits the current row. The row number is narrowed to Short with CShort
    ''' before the edit call.
    ''' </summary>
    Private Sub Rk_FlexGrid1_KeyDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyDownEvent) Handles Rk_FlexGrid1.KeyDownEvent
        On Error Resume Next
        Dim Response As MsgBoxResult

        If eventArgs.keyCode = System.Windows.Forms.Keys.Escape Then
            cmdAcptPara.Focus()
        End If
        If eventArgs.shift = 2 And eventArgs.keyCode = System.Windows.Forms.Keys.D Then
            Call Rk_AddNewParameter2()
        End If
        If eventArgs.keyCode = System.Windows.Forms.Keys.F2 Then
            Call rK_EditParameter2(CShort(Rk_FlexGrid1.Row))
        End If
        If eventArgs.shift = 2 And eventArgs.keyCode = System.Windows.Forms.Keys.E Then
        End If
        If eventArgs.keyCode = System.Windows.Forms.Keys.Delete Then
            ' DefaultButton2 makes No the default choice, so pressing Enter on the prompt cancels
            ' the delete.
            Response = MsgBox(" DELETE PARAMETER2 " & vbCr & " Are You Sure ? ", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, "PARAMETER2")
            If Response = MsgBoxResult.Yes Then
                ' The row is checked only after confirmation, so a Yes on header row 0 deletes
                ' nothing. After a delete, GetParameter2DataTable is called again so the grid
                ' shows the table without the removed row.
                If Rk_FlexGrid1.Row > 0 Then
                    Call Rk_DeleteParameterNameNew(Rk_FlexGrid1.Row)
                    Call GetParameter2DataTable("", True, 500, False)
                End If
            End If
        End If
        Response = 0
    End Sub
    ''' <summary>
    ''' Sets lbltype on Rk_FrmParameter to "1" before showing it modally. ShowDialog blocks until
    ''' the dialog is dismissed, so the grid steps that follow run only after it returns.
    ''' </summary>
    Private Sub Rk_AddNewParameter2()
        On Error Resume Next
        Rk_FrmParameter.lbltype.Text = "1"
        Rk_FrmParameter.ShowDialog()
        Rk_FrmParameter.Close()
        ' Selects column 0 of whatever row is last once the dialog returns, and scrolls that row
        ' to the top. For example, with Rows = 12, Row and TopRow both become 11.
        Rk_FlexGrid1.Row = Rk_FlexGrid1.Rows - 1
        Rk_FlexGrid1.Col = 0
        Rk_FlexGrid1.TopRow = Rk_FlexGrid1.Rows - 1
        Rk_FlexGrid1.BringToFront()
        Rk_FlexGrid1.Focus()
    End Sub
    ''' <summary>
    ''' Builds an uppercase search string in Label87(2), one keystroke at a time, and asks
    ''' SK_ResetgridtextMultiColWnd_ListGrid to position the grid by that string in the current
    ''' column, with Label87(3) as a further argument.
    ''' </summary>
    Private Sub Rk_FlexGrid1_KeyPressEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent) Handles Rk_FlexGrid1.KeyPressEvent
        On Error Resume Next
        Dim RS As Integer
        Dim Lnew As Integer
        Dim Ltemp As Integer

        ' Enter (code 13) first repositions the edit textbox through Rk_SetTextboxLocatin. It then
        ' reaches the empty Enter case below, so it is never added to the search text.
        If eventArgs.keyAscii = 13 Then
            Rk_SetTextboxLocatin()
        End If

        Select Case eventArgs.keyAscii

            ' Keys.Enter, Tab, Escape and Back have the values 13, 9, 27 and 8, which match their
            ' character codes, so keyAscii can be compared with them directly. The empty cases
            ' keep these keys out of the buffer.
            Case System.Windows.Forms.Keys.Enter

            Case System.Windows.Forms.Keys.Tab

            Case System.Windows.Forms.Keys.Escape

            ' Backspace drops the last character of the trimmed buffer. For example, "ABC" gives
            ' Ltemp = 3 and Lnew = 2, which leaves "AB". An empty buffer is left as it is, and the
            ' grid search still runs with whatever text remains.
            Case System.Windows.Forms.Keys.Back
                Ltemp = Label87(2).Text.Trim.Length
                If Ltemp > 0 Then
                    Lnew = Ltemp - 1
                    Label87(2).Text = Microsoft.VisualBasic.Left(Trim(Label87(2).Text), Lnew)
                    Label87(2).Text = Label87(2).Text.ToUpper
                End If
                If Label87(2).Text.Trim = "" Then Label87(2).Text = ""
                RS = Rk_FlexGrid1.Col
                Call SK_ResetgridtextMultiColWnd_ListGrid(Rk_FlexGrid1, Label87(2), Rk_FlexGrid1.Col, Label87(3))
                ' After a backspace, Tag stores the shortened text. Typing any other character
                ' clears Tag.
                Label87(2).Tag = Label87(2).Text

            ' Any other character is appended and the buffer is uppercased, so typing a then b
            ' gives "AB". A buffer of only spaces trims to nothing and is reset to "" before the
            ' search runs.
            Case Else
                Label87(2).Text = Label87(2).Text & Chr(eventArgs.keyAscii)
                Label87(2).Text = Label87(2).Text.ToUpper
                If Label87(2).Text.Trim = "" Then Label87(2).Text = ""
                Call SK_ResetgridtextMultiColWnd_ListGrid(Rk_FlexGrid1, Label87(2), Rk_FlexGrid1.Col, Label87(3))
                Label87(2).Tag = ""
        End Select
        RS = 0
        Lnew = 0
        Ltemp = 0
    End Sub
    ''' <summary>
    ''' Returns the cell being left to white. This pairs with the lime painted by Enter and
    ''' SelChange, so only the active cell stays highlighted. The header row is skipped.
    ''' </summary>
    Private Sub Rk_FlexGrid1_LeaveCell(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Rk_FlexGrid1.LeaveCell
        On Error Resume Next
        If Rk_FlexGrid1.Row > 0 Then
            Rk_FlexGrid1.CellBackColor = System.Drawing.Color.White
        End If
    End Sub

    ''' <summary>
    ''' Besides un-highlighting the current cell, clears the Label5 help text when focus leaves the
    ''' grid.
    ''' </summary>
    Private Sub Rk_FlexGrid1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Rk_FlexGrid1.Leave
        On Error Resume Next
        If Rk_FlexGrid1.Row > 0 Then
            Rk_FlexGrid1.CellBackColor = System.Drawing.Color.White
        End If
        Label5.Text = ""
    End Sub

    ''' <summary>
    ''' FromOle reads &amp;HFF00 in OLE blue-green-red order: green 255, red 0, blue 0, which is the
    ''' same color as Lime. This handler has no Row &gt; 0 guard. Clearing Label87(2) makes every
    ''' new selection start an empty search string.
    ''' </summary>
    Private Sub Rk_FlexGrid1_SelChange(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Rk_FlexGrid1.SelChange
        On Error Resume Next
        Rk_FlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
        Label87(2).Text = ""
    End Sub
    ''' <summary>
    ''' Moves focus to a chosen control on each tab page, for indexes 0 to 12. Page 12 selects row
    ''' 1, column 0 (the first data row under the header) and focuses the grid. Any other index
    ''' changes no focus.
    ''' </summary>
    Private Sub SSTab1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SSTab1.SelectedIndexChanged
        On Error Resume Next

        Static IM As Integer = SSTab1.SelectedIndex

        Select Case SSTab1.SelectedIndex
            Case 0
                ChkAllowedAddMinApp.Focus()
            Case 1
                ChkHideInvTime.Focus()
            Case 2
                ChkSetfocusoninvno.Focus()
            Case 3
                TxtAppBatchChar.Focus()
            Case 4
                Chktostoponextrafield.Focus()
            Case 5
                CmbLockInvnoPur.Focus()
            Case 6
                ChkChallanAutoConversion.Focus()
            Case 7
                chkStopOnCompanyTin.Focus()
            Case 8
                cmbDefPdestn.Focus()
            Case 9
                txTRptWord.Focus()
            Case 10
                txtOSage1.Focus()
            Case 11
                txtlocaltaxname.Focus()
            Case 12
                Rk_FlexGrid1.Row = 1
                Rk_FlexGrid1.Col = 0
                Rk_FlexGrid1.BringToFront()
                Rk_FlexGrid1.Focus()
        End Select
        IM = SSTab1.SelectedIndex
    End Sub

    Private Sub SSTab1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles SSTab1.KeyPress
        On Error Resume Next

        If Asc(eventArgs.KeyChar) = 13 Then
            Select Case SSTab1.SelectedIndex
                Case 0
                Case 1
                Case 2
                Case 3
                Case 4
                Case 5
                Case 6
                Case 7
                Case 8
                Case 9
                Case 10
                Case 11
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Switches to tab 0 before highlighting. If that changes the tab, SelectedIndexChanged runs
    ''' and its case 0 calls ChkAllowedAddMinApp.Focus(). The back color is saved with ToOle before
    ''' the lime paint, so Leave restores the original color and not lime.
    ''' </summary>
    Private Sub TxBatchtoPrint_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxBatchtoPrint.Enter
        On Error Resume Next

        TxBatchtoPrint.SelectAll()
        SSTab1.SelectedIndex = 0
        Bckcolor = System.Drawing.ColorTranslator.ToOle(TxBatchtoPrint.BackColor)
        TxBatchtoPrint.BackColor = System.Drawing.Color.Lime
        Label5.Text = "BATCH TO PRINT:->" & vbCr & "CUSTOMER ACCORDING FOR BATCHTOPRINT NAMECOLUMNFOR CHANGED OPTION."
    End Sub
    ''' <summary>
    ''' Keyb handles the key first. Escape then sends focus to TxtPurrateStyle.
    ''' </summary>
    Private Sub TxBatchtoPrint_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxBatchtoPrint.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then TxtPurrateStyle.Focus()
    End Sub
    ''' <summary>
    ''' Every key typed in this box goes through DateFormatDll.Module1.KeyF before the text box uses
    ''' it.
    ''' </summary>
    Private Sub TxBatchtoPrint_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxBatchtoPrint.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
    ''' <summary>
    ''' Converts the saved OLE integer back with FromOle. The value is whatever the most recent
    ''' Enter handler stored in Bckcolor.
    ''' </summary>
    Private Sub TxBatchtoPrint_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxBatchtoPrint.Leave
        TxBatchtoPrint.BackColor = System.Drawing.ColorTranslator.FromOle(Bckcolor)
        Label5.Text = ""
    End Sub
    ''' <summary>
    ''' Same highlight pattern as the other boxes, but it does not switch tabs, so focus stays on
    ''' whichever page is showing.
    ''' </summary>
    Private Sub TxPurReportWord_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxPurReportWord.Enter
        On Error Resume Next

        TxPurReportWord.SelectAll()
        Bckcolor = System.Drawing.ColorTranslator.ToOle(TxPurReportWord.BackColor)
        TxPurReportWord.BackColor = System.Drawing.Color.Lime
        Label5.Text = "Pur Inv. no Name Column Change In Report :" & vbCr & _
"Customer According For Pur Invoice No Name Column For Changed Option In Reports."
    End Sub
    Private Sub TxPurReportWord_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxPurReportWord.KeyDown
        On Error Resume Next

        DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    Private Sub TxPurReportWord_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxPurReportWord.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
    Private Sub TxPurReportWord_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxPurReportWord.Leave
        On Error Resume Next
        TxPurReportWord.BackColor = System.Drawing.ColorTranslator.FromOle(Bckcolor)
        Label5.Text = ""
    End Sub
    ''' <summary>
    ''' Saves the color, highlights the box and shows help for the sale bill number column word,
    ''' using the shared Bckcolor slot.
    ''' </summary>
    Private Sub TxSaleReportWord_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxSaleReportWord.Enter
        On Error Resume Next

        TxSaleReportWord.SelectAll()
        Bckcolor = System.Drawing.ColorTranslator.ToOle(TxSaleReportWord.BackColor)
        TxSaleReportWord.BackColor = System.Drawing.Color.Lime
        Label5.Text = "Sale Bill No Name Column Change In Report :" & vbCr & _
"Customer According For Bill No Name Column For Changed Option In Reports."
    End Sub
    Private Sub TxSaleReportWord_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxSaleReportWord.KeyDown
        On Error Resume Next

        DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    Private Sub TxSaleReportWord_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxSaleReportWord.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
    Private Sub TxSaleReportWord_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxSaleReportWord.Leave
        On Error Resume Next
        TxSaleReportWord.BackColor = System.Drawing.ColorTranslator.FromOle(Bckcolor)
        Label5.Text = ""
    End Sub
    ''' <summary>
    ''' Highlights the box and shows the packing-challan auto-conversion help text.
    ''' </summary>
    Private Sub TxtAppAutoconversion_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtAppAutoconversion.Enter
        On Error Resume Next
        TxtAppAutoconversion.SelectAll()
        Bckcolor = System.Drawing.ColorTranslator.ToOle(TxtAppAutoconversion.BackColor)
        TxtAppAutoconversion.BackColor = System.Drawing.Color.Lime
        Label5.Text = "APP AUT0 CONVERSION:->" & vbCr & "Check True The CheckBox For Auto  Convert Of Bill During Packing Challan."
    End Sub
    Private Sub TxtAppAutoconversion_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtAppAutoconversion.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
        ' Key code 27 is Escape. It starts a chain: this box goes to TxtChallanAutoConversion,
        ' whose Escape goes to txtbarcodeactive, whose Escape goes to tab 11.
        If eventArgs.KeyCode = 27 Then TxtChallanAutoConversion.Focus()
    End Sub
    Private Sub TxtAppAutoconversion_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtAppAutoconversion.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
    Private Sub TxtAppAutoconversion_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtAppAutoconversion.Leave
        On Error Resume Next
        TxtAppAutoconversion.BackColor = System.Drawing.ColorTranslator.FromOle(Bckcolor)
        Label5.Text = ""
    End Sub
    ''' <summary>
    ''' Highlights the box and shows the batch-character help. This box is also the focus target
    ''' when tab 3 is selected.
    ''' </summary>
    Private Sub TxtAppBatchChar_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtAppBatchChar.Enter
        On Error Resume Next
        TxtAppBatchChar.SelectAll()
        Bckcolor = System.Drawing.ColorTranslator.ToOle(TxtAppBatchChar.BackColor)
        TxtAppBatchChar.BackColor = System.Drawing.Color.Lime
        Label5.Text = "APP BATCH CHAR:->" & vbCr & "DEFINE FOR ROUGH PRODUCT FOR INDICATE FOR CHARACTER FILUP IN."
    End Sub
    Private Sub TxtAppBatchChar_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtAppBatchChar.KeyDown
        On Error Resume Next

        DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    Private Sub TxtAppBatchChar_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtAppBatchChar.KeyPress
        On Error Resume Next

        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
    Private Sub TxtAppBatchChar_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtAppBatchChar.Leave
        On Error Resume Next

        TxtAppBatchChar.BackColor = System.Drawing.ColorTranslator.FromOle(Bckcolor)
        Label5.Text = ""
    End Sub
    ''' <summary>
    ''' The help text says a value of 0 turns barcode handling off and any value above 0 turns it
    ''' on.
    ''' </summary>
    Private Sub txtbarcodeactive_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtbarcodeactive.Enter
        On Error Resume Next

        txtbarcodeactive.SelectAll()
        Bckcolor = System.Drawing.ColorTranslator.ToOle(txtbarcodeactive.BackColor)
        txtbarcodeactive.BackColor = System.Drawing.Color.Lime
        Label5.Text = "Bar Code Active :" & vbCr & _
"If BarCodeActive=0 Then Barcode Will Not Activated In Program." & vbCr & _
"If Value Of BarCodeActive > 0 Then Barcode Will Activated In Program."
    End Sub
    Private Sub txtbarcodeactive_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtbarcodeactive.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
        ' In a single-line If, the statements joined by the colon all belong to the If, so both
        ' the tab switch to 11 and the focus move happen only on Escape.
        If eventArgs.KeyCode = 27 Then SSTab1.SelectedIndex = 11 : SSTab1.Focus()
    End Sub
    Private Sub txtbarcodeactive_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtbarcodeactive.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
    ''' <summary>
    ''' Restores the back color but leaves Label5 as it is, so the barcode help stays visible until
    ''' another control's Enter replaces it.
    ''' </summary>
    Private Sub txtbarcodeactive_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtbarcodeactive.Leave
        On Error Resume Next
        txtbarcodeactive.BackColor = System.Drawing.ColorTranslator.FromOle(Bckcolor)
    End Sub
    ''' <summary>
    ''' Highlights the box and shows help for the batch print name column.
    ''' </summary>
    Private Sub txtBatchPname_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtBatchPname.Enter
        On Error Resume Next
        txtBatchPname.SelectAll()
        Bckcolor = System.Drawing.ColorTranslator.ToOle(txtBatchPname.BackColor)
        txtBatchPname.BackColor = System.Drawing.Color.Lime
        Label5.Text = "BATCH PRINT NAME:->" & vbCr & "CUSTOMER ACCORDING FOR BATCH NAMECOLUMNFOR CHANGED OPTION."
    End Sub
    Private Sub txtBatchPname_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtBatchPname.KeyDown
        On Error Resume Next

        DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    Private Sub txtBatchPname_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtBatchPname.KeyPress
        On Error Resume Next

        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
    Private Sub txtBatchPname_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtBatchPname.Leave
        On Error Resume Next

        txtBatchPname.BackColor = System.Drawing.ColorTranslator.FromOle(Bckcolor)
        Label5.Text = ""
    End Sub
    ''' <summary>
    ''' Highlights the box and shows help for the bill series size.
    ''' </summary>
    Private Sub txtbillseriessize_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtbillseriessize.Enter
        On Error Resume Next
        txtbillseriessize.SelectAll()
        Bckcolor = System.Drawing.ColorTranslator.ToOle(txtbillseriessize.BackColor)
        txtbillseriessize.BackColor = System.Drawing.Color.Lime
        Label5.Text = "Set The Size Of Bill Series :" & vbCr & _
"1,2,3,4,5,…Bill Series Making According To Fill Up For Bill Series Size."
    End Sub
    Private Sub txtbillseriessize_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtbillseriessize.KeyDown
        On Error Resume Next

        DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    ''' <summary>
    ''' KeyF runs first. The key's character code is then passed to KeyValidate, and ChrW of the
    ''' returned code is written back to KeyChar, so the box receives whatever character KeyValidate
    ''' returns instead of the typed one.
    ''' </summary>
    Private Sub txtbillseriessize_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtbillseriessize.KeyPress
        On Error Resume Next

        DateFormatDll.Module1.KeyF(eventArgs)
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
    End Sub
    Private Sub txtbillseriessize_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtbillseriessize.Leave
        On Error Resume Next

        txtbillseriessize.BackColor = System.Drawing.ColorTranslator.FromOle(Bckcolor)
        Label5.Text = ""
    End Sub
    ''' <summary>
    ''' Highlights the box and shows help for the book number used during sale entry.
    ''' </summary>
    Private Sub TxtBookNo_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtBookNo.Enter
        On Error Resume Next

        TxtBookNo.SelectAll()
        Bckcolor = System.Drawing.ColorTranslator.ToOle(TxtBookNo.BackColor)
        TxtBookNo.BackColor = System.Drawing.Color.Lime
        Label5.Text = "BOOKNO:->" & vbCr & "DURING SALE ENTRY DEFINE FOR BOOK NO IN FILUP FOR 20,50,60...."
    End Sub
    Private Sub TxtBookNo_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtBookNo.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    Private Sub TxtBookNo_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtBookNo.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
    Private Sub TxtBookNo_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtBookNo.Leave
        On Error Resume Next

        TxtBookNo.BackColor = System.Drawing.ColorTranslator.FromOle(Bckcolor)
        Label5.Text = ""
    End Sub
    ''' <summary>
    ''' Highlights the box and shows help for renaming the central tax.
    ''' </summary>
    Private Sub txtcentraltaxname_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtcentraltaxname.Enter
        On Error Resume Next

        txtcentraltaxname.SelectAll()
        Bckcolor = System.Drawing.ColorTranslator.ToOle(txtcentraltaxname.BackColor)
        txtcentraltaxname.BackColor = System.Drawing.Color.Lime
        Label5.Text = "CENTRAL TAX NAME:->" & vbCr & "COMPANY CREATION FOR CHANGE CENTRAL TAX NAME AS.(CST) (CAT) ETC."
    End Sub
    Private Sub txtcentraltaxname_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtcentraltaxname.KeyDown
        On Error Resume Next

        DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    Private Sub txtcentraltaxname_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtcentraltaxname.KeyPress
        On Error Resume Next

        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
    Private Sub txtcentraltaxname_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtcentraltaxname.Leave
        On Error Resume Next

        txtcentraltaxname.BackColor = System.Drawing.ColorTranslator.FromOle(Bckcolor)
        Label5.Text = ""
    End Sub
    ''' <summary>
    ''' Switches to tab 10 before highlighting. If the index actually changes, SelectedIndexChanged
    ''' runs and its case 10 calls txtOSage1.Focus().
    ''' </summary>
    Private Sub TxtChallanAutoConversion_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtChallanAutoConversion.Enter
        On Error Resume Next

        TxtChallanAutoConversion.SelectAll()
        SSTab1.SelectedIndex = 10
        Bckcolor = System.Drawing.ColorTranslator.ToOle(TxtChallanAutoConversion.BackColor)
        TxtChallanAutoConversion.BackColor = System.Drawing.Color.Lime
        Label5.Text = "CHALLAN AUTO CONVERSTION:->" & vbCr & _
"Check True The CheckBox To Auto Convert Bill During Purchase Challan Entry"
    End Sub
    Private Sub TxtChallanAutoConversion_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtChallanAutoConversion.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
        ' Escape moves focus to txtbarcodeactive, continuing the Escape chain that ends on tab 11.
        If eventArgs.KeyCode = 27 Then
            txtbarcodeactive.Focus()
        End If
    End Sub
    Private Sub TxtChallanAutoConversion_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtChallanAutoConversion.KeyPress
        On Error Resume Next

        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
    Private Sub TxtChallanAutoConversion_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtChallanAutoConversion.Leave
        On Error Resume Next

        TxtChallanAutoConversion.BackColor = System.Drawing.ColorTranslator.FromOle(Bckcolor)
        Label5.Text = ""
    End Sub
    ''' <summary>
    ''' Highlights the box and shows a prompt for the closing stock value. Escape sends focus to
    ''' cmbDistStock.
    ''' </summary>
    Private Sub txtClStVal_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtClStVal.Enter
        On Error Resume Next

        txtClStVal.SelectAll()
        Bckcolor = System.Drawing.ColorTranslator.ToOle(txtClStVal.BackColor)
        txtClStVal.BackColor = System.Drawing.Color.Lime
        Label5.Text = "ENTER CLOSING STOCK VALUE"
    End Sub
    Private Sub txtClStVal_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtClStVal.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
        If eventArgs.KeyCode = 27 Then cmbDistStock.Focus()
    End Sub
    ''' <summary>
    ''' Numeric entry: KeyF runs first, then KeyValidate's result replaces the typed character, in
    ''' the same order as the other numeric boxes.
    ''' </summary>
    Private Sub txtClStVal_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtClStVal.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
    End Sub
    Private Sub txtClStVal_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtClStVal.Leave
        On Error Resume Next

        txtClStVal.BackColor = System.Drawing.ColorTranslator.FromOle(Bckcolor)
        Label5.Text = ""
    End Sub
    ''' <summary>
    ''' Highlights the box and shows a prompt for the credit stock value. Like the closing stock
    ''' box, Escape goes to cmbDistStock.
    ''' </summary>
    Private Sub txtCrStVal_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtCrStVal.Enter
        On Error Resume Next

        txtCrStVal.SelectAll()
        Bckcolor = System.Drawing.ColorTranslator.ToOle(txtCrStVal.BackColor)
        txtCrStVal.BackColor = System.Drawing.Color.Lime
        Label5.Text = "ENTER CREDIT STOCK VALUE"
    End Sub
    Private Sub txtCrStVal_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtCrStVal.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
        If eventArgs.KeyCode = 27 Then cmbDistStock.Focus()
    End Sub
    ''' <summary>
    ''' KeyValidate screens each character after KeyF, and its returned code becomes the key the box
    ''' receives.
    ''' </summary>
    Private Sub txtCrStVal_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtCrStVal.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
    End Sub
    Private Sub txtCrStVal_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtCrStVal.Leave
        On Error Resume Next

        txtCrStVal.BackColor = System.Drawing.ColorTranslator.FromOle(Bckcolor)
        Label5.Text = ""
    End Sub
    ''' <summary>
    ''' Switches to tab 0, which can trigger the tab handler's focus move to ChkAllowedAddMinApp if
    ''' the index changes. The help text explains that a value of 2 to 5 sets the number of digits
    ''' kept after the decimal point in calculations, for example 2 gives 12.23.
    ''' </summary>
    Private Sub txtDec_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtDec.Enter
        On Error Resume Next

        txtDec.SelectAll()
        SSTab1.SelectedIndex = 0
        Bckcolor = System.Drawing.ColorTranslator.ToOle(txtDec.BackColor)
        txtDec.BackColor = System.Drawing.Color.Lime
        Label5.Text = "FILL NUMBER OF DIGIT AFTER DECIMAL FOR  CALCULATION." & vbCr & _
"IF YOU GIVE VALUE (2) THEN CALCULATION  PERFORM ON TWO DIGIT AFTER  DECIMAL.(Eg:-12.23,15.36 etc)" & vbCr & _
"IF YOU GIVE VALUE (3) THEN CALCULATION  PERFORM ON THREE DIGIT AFTER  DECIMAL.(Eg:-12.230,15.361 etc)" & vbCr & _
"IF YOU GIVE VALUE (4) THEN CALCULATION  PERFORM ON FOUR DIGIT AFTER  DECIMAL.(Eg:-12.2312,15.3632 etc)" & vbCr & _
"IF YOU GIVE VALUE (5) THEN CALCULATION  PERFORM ON FIVE DIGIT AFTER  DECIMAL.(Eg:-12.23124,15.36327 etc)"
    End Sub
    ''' <summary>
    ''' Escape sends focus to cmbDistStock, the same target as the two stock value boxes.
    ''' </summary>
    Private Sub txtDec_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtDec.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
        If eventArgs.KeyCode = 27 Then cmbDistStock.Focus()
    End Sub
    ''' <summary>
    ''' The decimal-places field uses the same KeyF-then-KeyValidate order as the other numeric
    ''' boxes, so KeyValidate's result is the character that reaches the box.
    ''' </summary>
    Private Sub txtDec_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtDec.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
    End Sub
#End Region
End Class
