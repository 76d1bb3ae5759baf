' Handles the keyboard, focus and tab events of a tabbed settings form with many single-value text
' boxes and a grid (Rk_FlexGrid1) listing Parameter2 entries. Most text boxes follow one pattern:
' on Enter they save their back color in the shared Bckcolor field, turn lime and show help text
' in Label5, and on Leave they restore the saved color and clear Label5. Because a single field
' holds the saved color, each restore depends on Enter and Leave alternating for one box at a
' time. Several Escape handlers move focus forward to a control on a later tab, and
' SSTab1_SelectedIndexChanged focuses each tab's first control. The grid supports add (Ctrl+D),
' edit (F2) and confirmed delete (Delete), plus a typed search string kept in Label87(2).
Imports System.Windows.Forms
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.Math
Imports System.Data.SqlClient
Imports DateFormatDll
Partial Friend Class Sk_FrmPara
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Marks the current cell lime when the grid gains focus. Row 0 is excluded, so that row never
    ''' takes the highlight; LeaveCell and Leave turn the cell white again, and SelChange reapplies
    ''' the lime.
    ''' </summary>
    Private Sub Rk_FlexGrid1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Rk_FlexGrid1.Enter
        On Error Resume Next
        If Rk_FlexGrid1.Row > 0 Then
            Rk_FlexGrid1.CellBackColor = System.Drawing.Color.Lime
        End If
    End Sub

    ''' <summary>
    ''' Key codes are Windows virtual keys: 27 is Escape, 68 is D, 113 is F2 and 46 is Delete. A
    ''' shift value of 2 is the Ctrl mask, so Ctrl+D opens the add dialog and F2 edits the current
    ''' row.
    ''' </summary>
    Private Sub Rk_FlexGrid1_KeyDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyDownEvent) Handles Rk_FlexGrid1.KeyDownEvent
        On Error Resume Next

        If eventArgs.keyCode = 27 Then
            cmdAcptPara.Focus()
        End If

        If eventArgs.shift = 2 And eventArgs.keyCode = 68 Then
            Rk_AddNewParameter2()
        End If

        If eventArgs.keyCode = 113 Then
            ' CShort caps the row at 32767; a larger row would fail to convert, and On Error
            ' Resume Next would then skip the edit call.
            Call rK_EditParameter2(CShort(Rk_FlexGrid1.Row))
        End If
        If eventArgs.shift = 2 And eventArgs.keyCode = 69 Then
        End If
        Dim KeyVar As MsgBoxResult
        If eventArgs.keyCode = 46 Then
            ' DefaultButton2 makes No the default, so pressing Enter on the prompt cancels the
            ' delete.
            KeyVar = MsgBox(" DELETE PARAMETER2 " & vbCr & " Are You Sure ? ", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "PARAMETER2")
            If KeyVar = MsgBoxResult.Yes Then
                ' The row test comes after the confirmation, so row 0 is never passed to the
                ' delete even when the user answers Yes.
                If Rk_FlexGrid1.Row > 0 Then
                    Sk_ModPara.Rk_DeleteParameterName(Rk_FlexGrid1.Row)
                    ' Runs only after Rk_DeleteParameterName has been called, inside the same Row
                    ' > 0 branch.
                    GetParameter2DataTable("", True, 300, False)
                End If
            End If
        End If
        KeyVar = Nothing
    End Sub

    ''' <summary>
    ''' ShowDialog is modal and blocks until Rk_FrmParameter closes, so the repositioning below runs
    ''' only afterwards. It selects column 0 of the grid's last row and sets TopRow to that row so
    ''' it scrolls to the top of the view. For example, with 10 rows, Row and TopRow both become 9.
    ''' </summary>
    Private Sub Rk_AddNewParameter2()
        On Error Resume Next
        Rk_FrmParameter.ShowDialog()
        Rk_FrmParameter.Close()
        Rk_FlexGrid1.Row = Rk_FlexGrid1.Rows - 1
        Rk_FlexGrid1.Col = 0
        Rk_FlexGrid1.TopRow = Rk_FlexGrid1.Rows - 1
        Rk_FlexGrid1.BringToFront()
        Rk_FlexGrid1.Focus()
    End Sub

    ''' <summary>
    ''' Builds an uppercase search string in Label87(2) from the typed keys. After each change, it
    ''' passes that string, the current column and Label87(3) to
    ''' SK_ResetgridtextMultiColWnd_ListGrid. Enter (13) also calls Rk_SetTextboxLocatin before the
    ''' Select runs.
    ''' </summary>
    Private Sub Rk_FlexGrid1_KeyPressEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent) Handles Rk_FlexGrid1.KeyPressEvent
        On Error Resume Next
        If eventArgs.keyAscii = 13 Then
            Call Rk_SetTextboxLocatin()
        End If
        Dim KeyStr As Integer
        Dim KeyLen As Integer
        Dim KeyLen2 As Integer
        Select Case eventArgs.keyAscii
            ' Enter, Tab (9) and Escape (27) leave the search string unchanged.
            Case 13, 9, 27
            ' Backspace (8) trims the text and then drops its last character. For example, "ABC"
            ' has length 3, and Left(..., 2) gives "AB". An empty string skips the shortening but
            ' still repeats the grid call.
            Case 8
                KeyLen = Label87(2).Text.Trim.Length
                If KeyLen > 0 Then
                    KeyLen2 = KeyLen - 1
                    Label87(2).Text = Microsoft.VisualBasic.Left(Trim(Label87(2).Text), KeyLen2)
                    Label87(2).Text = Label87(2).Text.ToUpper
                End If
                ' Text that is only whitespace is stored as an empty string.
                If Label87(2).Text.Trim = "" Then
                    Label87(2).Text = ""
                End If
                KeyStr = Rk_FlexGrid1.Col
                Call SK_ResetgridtextMultiColWnd_ListGrid(Rk_FlexGrid1, Label87(2), Rk_FlexGrid1.Col, Label87(3))
                ' After a backspace, Tag holds the shortened text; after a typed character, Tag is
                ' cleared instead.
                Label87(2).Tag = Label87(2).Text

            Case Else
                ' Any other key is appended as its character and the result is uppercased. For
                ' example, "AB" plus "c" becomes "ABC". A space typed into an empty string leaves
                ' only whitespace, which the next check resets to "".
                Label87(2).Text = Label87(2).Text & Chr(eventArgs.keyAscii)
                Label87(2).Text = Label87(2).Text.ToUpper
                If Label87(2).Text.Trim = "" Then
                    Label87(2).Text = ""
                End If
                Call SK_ResetgridtextMultiColWnd_ListGrid(Rk_FlexGrid1, Label87(2), Rk_FlexGrid1.Col, Label87(3))
                Label87(2).Tag = ""
        End Select
        KeyStr = 0
        KeyLen2 = 0
        KeyLen = 0
    End Sub


    ''' <summary>
    ''' Restores the normal white background when the cursor leaves a cell. As in Enter, row 0 is
    ''' left alone.
    ''' </summary>
    Private Sub Rk_FlexGrid1_LeaveCell(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Rk_FlexGrid1.LeaveCell
        On Error Resume Next
        If Rk_FlexGrid1.Row > 0 Then
            Rk_FlexGrid1.CellBackColor = System.Drawing.Color.White
        End If
    End Sub

    Private Sub Rk_FlexGrid1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Rk_FlexGrid1.Leave
        On Error Resume Next
        If Rk_FlexGrid1.Row > 0 Then
            Rk_FlexGrid1.CellBackColor = System.Drawing.Color.White
        End If
        ' Clears whatever help text a text box left in Label5.
        Label5.Text = ""
    End Sub

    Private Sub Rk_FlexGrid1_SelChange(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Rk_FlexGrid1.SelChange
        On Error Resume Next
        ' &HFF00 read as an OLE color (BGR byte order) is pure green, the same lime used in the
        ' Enter handler.
        Rk_FlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
        ' Clears the search string, so each new selection starts a fresh search.
        Label87(2).Text = ""
    End Sub

    Private Sub SSTab1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SSTab1.SelectedIndexChanged
        On Error Resume Next
        Static Pretab As Integer = SSTab1.SelectedIndex

        ' Moves focus to one fixed control on each tab; an index outside 0 to 11 moves focus
        ' nowhere.
        Select Case SSTab1.SelectedIndex
            Case 0
                txtDec.Focus()
            Case 1
                cmbDistStock.Focus()
            Case 2
                TxBatchtoPrint.Focus()
            Case 3
                TxtPurrateStyle.Focus()
            Case 4
                chkStopOnCompanyTin.Focus()
            Case 5
                cmbDefPdestn.Focus()
            Case 6
                txTRptWord.Focus()
            Case 7
                txtOSage1.Focus()
            Case 8
                TxtAppAutoconversion.Focus()
            Case 9
                TxtChallanAutoConversion.Focus()
            Case 10
                txtbarcodeactive.Focus()
            Case 11
                ' For the grid tab, it selects column 0 of row 1, the first row below row 0.
                Rk_FlexGrid1.Row = 1
                Rk_FlexGrid1.Col = 0
                Rk_FlexGrid1.BringToFront()
                Rk_FlexGrid1.Focus()
        End Select
        Pretab = SSTab1.SelectedIndex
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
    ''' Double-clicking txtCommon(0) opens Sk_SelectionwindowTx with a comma-separated list of the
    ''' four multi-discount choices, a title and chkDisTotal. Only index 0 is handled.
    ''' </summary>
    Private Sub txtCommon_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtCommon.DoubleClick
        On Error Resume Next
        Dim Index As Integer = txtCommon.GetIndex(eventSender)
        Dim KeyData As String = String.Empty
        Select Case Index
            Case 0
                KeyData = "Multi Discount: OFF,Multi Discount: ON (2 Disc),Multi Discount: ON (3 Disc),Multi Discount: ON (4 Disc)"
                Call Sk_SelectionwindowTx(txtCommon(0), KeyData, "MULTI DISCOUNT STYLE", chkDisTotal)
                ' If the box is still empty after the selection window closes, it falls back to
                ' "Multi Discount: OFF", so a double-click never leaves it blank.
                If txtCommon(0).Text.Trim = "" Then
                    txtCommon(0).Text = "Multi Discount: OFF"
                End If
        End Select
        Index = Nothing
        KeyData = Nothing
    End Sub


    Private Sub TxBatchtoPrint_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxBatchtoPrint.Enter
        On Error Resume Next
        TxBatchtoPrint.SelectAll()
        ' Switching to tab 2 fires SelectedIndexChanged when focus arrives from another tab, and
        ' that handler targets TxBatchtoPrint itself for tab 2.
        SSTab1.SelectedIndex = 2
        ' The color is saved as an OLE integer before it is overwritten. Reversing these two lines
        ' would save lime, and Leave would then restore lime.
        Bckcolor = System.Drawing.ColorTranslator.ToOle(TxBatchtoPrint.BackColor)
        TxBatchtoPrint.BackColor = System.Drawing.Color.Lime
        Label5.Text = "BATCH TO PRINT:->" & vbCr & _
        "CUSTOMER ACCORDING FOR BATCHTOPRINT NAMECOLUMNFOR CHANGED OPTION."
    End Sub

    Private Sub TxBatchtoPrint_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxBatchtoPrint.KeyDown
        On Error Resume Next
        ' Keyb runs first on every key, and the Escape test comes after it.
        Call Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            ' Escape jumps to TxtPurrateStyle, the control that SelectedIndexChanged focuses for
            ' tab 3, so Escape steps forward one tab.
            TxtPurrateStyle.Focus()
        End If
    End Sub

    Private Sub TxBatchtoPrint_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxBatchtoPrint.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
    End Sub

    Private Sub TxBatchtoPrint_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxBatchtoPrint.Leave
        ' CInt turns the saved OLE value back into an integer for FromOle. The color restored is
        ' whatever the most recent Enter saved.
        TxBatchtoPrint.BackColor = System.Drawing.ColorTranslator.FromOle(CInt(Bckcolor))
        Label5.Text = ""
    End Sub

    ''' <summary>
    ''' Same save, highlight and help pattern as TxBatchtoPrint, but without switching tabs.
    ''' </summary>
    Private Sub TxPurReportWord_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxPurReportWord.Enter
        On Error Resume Next
        TxPurReportWord.SelectAll()
        Bckcolor = System.Drawing.ColorTranslator.ToOle(TxPurReportWord.BackColor)
        TxPurReportWord.BackColor = System.Drawing.Color.Lime
        Label5.Text = "PURCHASE REPORT WORD:->" & vbCr & _
        "CUSTOMER ACCORDING FOR PUR INVOICE NO NAMECOLUMNFOR CHANGED OPTION IN REPORTS."
    End Sub

    Private Sub TxPurReportWord_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxPurReportWord.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub


    ''' <summary>
    ''' All typed characters go through KeyF with no extra filtering here.
    ''' </summary>
    Private Sub TxPurReportWord_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxPurReportWord.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
    End Sub

    Private Sub TxPurReportWord_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxPurReportWord.Leave
        On Error Resume Next
        TxPurReportWord.BackColor = System.Drawing.ColorTranslator.FromOle(CInt(Bckcolor))
        Label5.Text = ""
    End Sub

    ''' <summary>
    ''' Same save, highlight and help pattern; Leave restores the color from Bckcolor.
    ''' </summary>
    Private Sub TxSaleReportWord_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxSaleReportWord.Enter
        On Error Resume Next
        TxSaleReportWord.SelectAll()
        Bckcolor = System.Drawing.ColorTranslator.ToOle(TxSaleReportWord.BackColor)
        TxSaleReportWord.BackColor = System.Drawing.Color.Lime
        Label5.Text = "SALE REPORT WORD:->" & vbCr & _
        "CUSTOMER ACCORDING FOR BILL NO NAMECOLUMNFOR CHANGED OPTION IN REPORTS."
    End Sub

    Private Sub TxSaleReportWord_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxSaleReportWord.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub

    Private Sub TxSaleReportWord_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxSaleReportWord.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
    End Sub

    Private Sub TxSaleReportWord_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxSaleReportWord.Leave
        On Error Resume Next
        TxSaleReportWord.BackColor = System.Drawing.ColorTranslator.FromOle(CInt(Bckcolor))
        Label5.Text = ""
    End Sub

    Private Sub TxtAppAutoconversion_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtAppAutoconversion.Enter
        On Error Resume Next
        TxtAppAutoconversion.SelectAll()
        ' Switching to tab 8 makes SelectedIndexChanged target this same box.
        SSTab1.SelectedIndex = 8
        Bckcolor = System.Drawing.ColorTranslator.ToOle(TxtAppAutoconversion.BackColor)
        TxtAppAutoconversion.BackColor = System.Drawing.Color.Lime
        Label5.Text = "APP AUT0 CONVERSION:->" & vbCr & _
        "(-1) FOR AUTO CONVERT FOR BILL DURING PACKING CHALLAN/SLIP (0) FOR NO CON."
    End Sub

    Private Sub TxtAppAutoconversion_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtAppAutoconversion.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            ' Escape moves to TxtChallanAutoConversion, the control focused for tab 9.
            TxtChallanAutoConversion.Focus()
        End If
    End Sub

    Private Sub TxtAppAutoconversion_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtAppAutoconversion.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
    End Sub

    Private Sub TxtAppAutoconversion_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtAppAutoconversion.Leave
        On Error Resume Next
        TxtAppAutoconversion.BackColor = System.Drawing.ColorTranslator.FromOle(CInt(Bckcolor))
        Label5.Text = ""
    End Sub

    ''' <summary>
    ''' Same save, highlight and help pattern; this box does not switch tabs.
    ''' </summary>
    Private Sub TxtAppBatchChar_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtAppBatchChar.Enter
        On Error Resume Next
        TxtAppBatchChar.SelectAll()
        Bckcolor = System.Drawing.ColorTranslator.ToOle(TxtAppBatchChar.BackColor)
        TxtAppBatchChar.BackColor = System.Drawing.Color.Lime
        Label5.Text = "APP BATCH CHAR:->" & vbCr & _
        "DEFINE FOR ROUGH PRODUCT FOR INDICATE FOR CHARACTER FILUP IN."
    End Sub

    Private Sub TxtAppBatchChar_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtAppBatchChar.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)

    End Sub

    Private Sub TxtAppBatchChar_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtAppBatchChar.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
    End Sub

    Private Sub TxtAppBatchChar_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtAppBatchChar.Leave
        On Error Resume Next
        TxtAppBatchChar.BackColor = System.Drawing.ColorTranslator.FromOle(CInt(Bckcolor))
        Label5.Text = ""
    End Sub

    Private Sub txtbarcodeactive_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtbarcodeactive.Enter
        On Error Resume Next
        txtbarcodeactive.SelectAll()
        ' Switching to tab 10 targets this same box through SelectedIndexChanged. Unlike most
        ' boxes, this one writes no help text to Label5.
        SSTab1.SelectedIndex = 10
        Bckcolor = System.Drawing.ColorTranslator.ToOle(txtbarcodeactive.BackColor)
        txtbarcodeactive.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub txtbarcodeactive_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtbarcodeactive.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            ' Selecting tab 11 runs SelectedIndexChanged, which positions and focuses the grid.
            ' The SSTab1.Focus call that follows then moves focus to the tab control itself.
            SSTab1.SelectedIndex = 11
            SSTab1.Focus()
        End If

    End Sub

    Private Sub txtbarcodeactive_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtbarcodeactive.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
    End Sub

    Private Sub txtbarcodeactive_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtbarcodeactive.Leave
        On Error Resume Next
        ' Restores the color only; there is no Label5 text to clear because Enter set none.
        txtbarcodeactive.BackColor = System.Drawing.ColorTranslator.FromOle(CInt(Bckcolor))
    End Sub

    ''' <summary>
    ''' Same save, highlight and help pattern as the other text boxes.
    ''' </summary>
    Private Sub txtBatchPname_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtBatchPname.Enter
        On Error Resume Next
        txtBatchPname.SelectAll()
        Bckcolor = System.Drawing.ColorTranslator.ToOle(txtBatchPname.BackColor)
        txtBatchPname.BackColor = System.Drawing.Color.Lime
        Label5.Text = "BATCH PRINT NAME:->" & vbCr & _
        "CUSTOMER ACCORDING FOR BATCH NAMECOLUMNFOR CHANGED OPTION."
    End Sub

    Private Sub txtBatchPname_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtBatchPname.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub

    Private Sub txtBatchPname_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtBatchPname.KeyPress
        On Error Resume Next
        ' Character 46 is a period. It is swallowed by Handled = True, and KeyF never sees it.
        If eventArgs.KeyChar = Chr(46) Then
            eventArgs.Handled = True
        Else
            Call KeyF(eventArgs)
        End If
    End Sub

    Private Sub txtBatchPname_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtBatchPname.Leave
        On Error Resume Next
        txtBatchPname.BackColor = System.Drawing.ColorTranslator.FromOle(CInt(Bckcolor))
        Label5.Text = ""
    End Sub

    ''' <summary>
    ''' Same save, highlight and help pattern; the key filtering differs in KeyPress.
    ''' </summary>
    Private Sub txtbillseriessize_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtbillseriessize.Enter
        On Error Resume Next
        txtbillseriessize.SelectAll()
        Bckcolor = System.Drawing.ColorTranslator.ToOle(txtbillseriessize.BackColor)
        txtbillseriessize.BackColor = System.Drawing.Color.Lime
        Label5.Text = "BILL SERIES:->" & vbCr & _
        "1,2,3,4,5,…BILL SERIES MAKING ACCORDING TO FILUP FOR BILL SERIES SIZE."
    End Sub

    Private Sub txtbillseriessize_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtbillseriessize.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub

    Private Sub txtbillseriessize_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtbillseriessize.KeyPress
        On Error Resume Next
        ' KeyF sees the original character first.
        Call KeyF(eventArgs)
        ' Then KeyValidate's returned code, converted back with ChrW, replaces the character that
        ' reaches the box.
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
    End Sub


    Private Sub txtbillseriessize_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtbillseriessize.Leave
        On Error Resume Next
        txtbillseriessize.BackColor = System.Drawing.ColorTranslator.FromOle(CInt(Bckcolor))
        Label5.Text = ""
    End Sub

    ''' <summary>
    ''' Same save, highlight and help pattern; KeyPress only forwards to KeyF.
    ''' </summary>
    Private Sub TxtBookNo_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtBookNo.Enter
        On Error Resume Next
        TxtBookNo.SelectAll()
        Bckcolor = System.Drawing.ColorTranslator.ToOle(TxtBookNo.BackColor)
        TxtBookNo.BackColor = System.Drawing.Color.Lime
        Label5.Text = "BOOKNO:->" & vbCr & _
        "DURING SALE ENTRY DEFINE FOR BOOK NO IN FILUP FOR 20,50,60...."
    End Sub

    Private Sub TxtBookNo_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtBookNo.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub

    Private Sub TxtBookNo_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtBookNo.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
    End Sub

    Private Sub TxtBookNo_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtBookNo.Leave
        On Error Resume Next
        TxtBookNo.BackColor = System.Drawing.ColorTranslator.FromOle(CInt(Bckcolor))
        Label5.Text = ""
    End Sub

    ''' <summary>
    ''' Same save, highlight and help pattern; KeyPress only forwards to KeyF.
    ''' </summary>
    Private Sub txtcentraltaxname_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtcentraltaxname.Enter
        On Error Resume Next
        txtcentraltaxname.SelectAll()
        Bckcolor = System.Drawing.ColorTranslator.ToOle(txtcentraltaxname.BackColor)
        txtcentraltaxname.BackColor = System.Drawing.Color.Lime
        Label5.Text = "CENTRAL TAX NAME:->" & vbCr & _
        "COMPANY CREATION FOR CHANGE CENTRAL TAX NAME AS.(CST) (CAT) ETC."
    End Sub

    Private Sub txtcentraltaxname_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtcentraltaxname.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub

    Private Sub txtcentraltaxname_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtcentraltaxname.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
    End Sub

    Private Sub txtcentraltaxname_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtcentraltaxname.Leave
        On Error Resume Next
        txtcentraltaxname.BackColor = System.Drawing.ColorTranslator.FromOle(CInt(Bckcolor))
        Label5.Text = ""
    End Sub

    Private Sub TxtChallanAutoConversion_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtChallanAutoConversion.Enter
        On Error Resume Next
        TxtChallanAutoConversion.SelectAll()
        ' Switching to tab 9 targets this same box through SelectedIndexChanged.
        SSTab1.SelectedIndex = 9
        Bckcolor = System.Drawing.ColorTranslator.ToOle(TxtChallanAutoConversion.BackColor)
        TxtChallanAutoConversion.BackColor = System.Drawing.Color.Lime
        Label5.Text = "CHALLAN AUTO CONVERSTION:->" & vbCr & _
        "(-1) FOR AUTO CONVERT FOR BILL DURING CHALLAN (0) FOR NO CON."
    End Sub

    Private Sub TxtChallanAutoConversion_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtChallanAutoConversion.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            ' Escape moves to txtbarcodeactive, the control focused for tab 10.
            txtbarcodeactive.Focus()
        End If
    End Sub

    Private Sub TxtChallanAutoConversion_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtChallanAutoConversion.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
    End Sub

    Private Sub TxtChallanAutoConversion_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtChallanAutoConversion.Leave
        On Error Resume Next
        TxtChallanAutoConversion.BackColor = System.Drawing.ColorTranslator.FromOle(CInt(Bckcolor))
        Label5.Text = ""
    End Sub

    ''' <summary>
    ''' Saves and highlights like the other boxes, but shows no help text and does not switch tabs.
    ''' </summary>
    Private Sub txtClStVal_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtClStVal.Enter
        On Error Resume Next
        txtClStVal.SelectAll()
        Bckcolor = System.Drawing.ColorTranslator.ToOle(txtClStVal.BackColor)
        txtClStVal.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub txtClStVal_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtClStVal.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            ' Escape moves to cmbDistStock, the control focused for tab 1.
            cmbDistStock.Focus()
        End If

    End Sub

    Private Sub txtClStVal_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtClStVal.KeyPress
        On Error Resume Next

        Call KeyF(eventArgs)
        ' As in txtbillseriessize, KeyF handles the raw key first, and then KeyValidate decides
        ' the character that is kept.
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
    End Sub

    Private Sub txtClStVal_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtClStVal.Leave
        On Error Resume Next
        txtClStVal.BackColor = System.Drawing.ColorTranslator.FromOle(CInt(Bckcolor))
    End Sub

    ''' <summary>
    ''' Shows help listing the four choices that the Escape handler accepts. Unlike the other boxes,
    ''' it neither saves Bckcolor nor changes the back color.
    ''' </summary>
    Private Sub txtCommon_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtCommon.Enter
        On Error Resume Next
        Dim Index As Integer = txtCommon.GetIndex(eventSender)
        txtCommon(Index).SelectAll()
        Label5.Text = "Multi Discount" & vbCr & _
                "(1)Multi Discount: OFF:- Multi Discount box will not show." & vbCr & _
                "(2)Multi Discount: ON (2 Disc):-Multi Discount will be open Two text Box." & vbCr & _
                "(3)Multi Discount: ON (3 Disc):-Multi Discount will be open Three text Box." & vbCr & _
                "(4)Multi Discount: ON (4 Disc):-Multi Discount will be open Four text Box."
        Index = Nothing
    End Sub

    ''' <summary>
    ''' Escape in txtCommon(0) compares the text case-insensitively with the four choices and moves
    ''' focus to cmdAcptPara on any match.
    ''' </summary>
    Private Sub txtCommon_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtCommon.KeyDown
        On Error Resume Next
        Dim index As Integer = txtCommon.GetIndex(eventSender)
        Dim KVar As Boolean

        Select Case index
            Case 0

                If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
                    ' With an empty box or unrecognised text, Escape leaves focus where it is;
                    ' KVar is set but not read again.
                    If txtCommon(0).Text <> "" Then
                        If UCase(txtCommon(0).Text) = UCase("Multi Discount: OFF") Then
                            cmdAcptPara.Focus()
                        ElseIf UCase(txtCommon(0).Text) = UCase("Multi Discount: ON (2 Disc)") Then
                            cmdAcptPara.Focus()
                        ElseIf UCase(txtCommon(0).Text) = UCase("Multi Discount: ON (3 Disc)") Then
                            cmdAcptPara.Focus()
                        ElseIf UCase(txtCommon(0).Text) = UCase("Multi Discount: ON (4 Disc)") Then
                            cmdAcptPara.Focus()
                        ElseIf txtCommon(0).Text = "" Then
                            cmdAcptPara.Focus()
                        Else
                            KVar = True
                        End If
                    End If

                End If

        End Select

        index = Nothing
        KVar = Nothing

    End Sub


End Class
