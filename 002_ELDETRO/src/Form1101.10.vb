' Handles the mouse, keyboard and close events of the Form1101 transfer-out entry window.
' Right-clicks read three switches from the parameter2 table into the shared PopupMenuFrm1 menu
' and show or hide the expiry-print controls. Grid1 lists stock batches for the product held in
' TextPrd: Enter copies a row's batch, MRP, chosen rate and scheme into the entry boxes, and
' admins can edit rate cells through the floating FText box and save them to the stock table with
' F3. When the "useexpdate" parameter is on, every grid column after the batch shifts right by
' one. Closing the form while Command2 still reads "&Accept" deletes the temporary invoice rows
' and passes each ListGrid quantity back to asUpdateFakeStockQuantity.
Option Strict Off
Option Explicit On
Imports System.Drawing.Printing
Imports ADODB
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports DateFormatDll
Partial Friend Class Form1101
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Panel that hides itself when clicked.
    ''' </summary>
    Public WithEvents Frame10 As System.Windows.Forms.Panel
    ''' <summary>
    ''' Floating text box that Grid1_KeyDownEvent moves over a rate cell so an admin can type a new
    ''' value.
    ''' </summary>
    Public WithEvents FText As System.Windows.Forms.TextBox
    Private Sub Form1101_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        ' Errors are ignored, so the handler keeps going if the query or a filter fails.
        On Error Resume Next
        Dim Y As Integer
        Dim Y_rs As New ADODB.Recordset
        Dim Y2 As String = String.Empty
        Dim Y2cnt As Integer = 0
        ' One query loads all three switches. The field names are upper-cased so the later Filter
        ' comparisons against upper-case names match however the names are stored.
        Y2 = "select ucase(fieldname1) as fldname,FieldValue1 from parameter2 where ucase(fieldname1) in ('EXPTOPRINT','TOUTDPACKCONVERTER','SALEALLOWONLYPARTYENTRY')"
        Y_rs.Open(Y2, PMS.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
        ' The Filter narrows the same static recordset to one switch, so RecordCount then counts
        ' rows for that name only.
        Y_rs.Filter = "fldname = 'EXPTOPRINT'"
        Y2cnt = Y_rs.RecordCount
        If Y2cnt > 0 Then
            ' EXPTOPRINT counts as on only when its value is -1 (VB True). The other two switches
            ' below compare with 1 instead, so a stored 1 here means off.
            If Y_rs.Fields("FieldValue1").Value = -1 Then
                PopupMenuFrm1.pmsexptoprint.Checked = True
                MaskEdBox2.Visible = True
                Label36.Visible = True
            Else
                PopupMenuFrm1.pmsexptoprint.Checked = False
                MaskEdBox2.Visible = False
                Label36.Visible = False
            End If
        Else
            ' A missing EXPTOPRINT row is treated as off and hides the expiry box and its label.
            PopupMenuFrm1.pmsexptoprint.Checked = False
            MaskEdBox2.Visible = False
            Label36.Visible = False
        End If
        ' The filter is cleared before the next filter is applied to the same recordset.
        Y_rs.Filter = ""
        Dim lsGroup As String = String.Empty
        ' The group name is trimmed and compared without regard to case. The "Programmer" login
        ' name must match exactly.
        lsGroup = K_Mod_OPT_GROUP_FUNCTION.K_Return_Group(PMS.LoginOperator)
        If lsGroup.Trim.ToLower = "admin" Or PMS.LoginOperator = "Programmer" Then
            If eventArgs.Button = System.Windows.Forms.MouseButtons.Right Then
                If PopupMenuFrm1.mnupopupmenu4Format.Visible Then
                    If PopupMenuFrm1.mnupopupmenu4Format.Visible = False Then
                        PopupMenuFrm1.pmsexptoprint.Visible = True
                        PopupMenuFrm1.pmsmfg.Visible = False
                        PopupMenuFrm1.mnu4Scheme.Visible = False
                        PopupMenuFrm1.mnu4Purchase.Visible = False
                        PopupMenuFrm1.mnu4NetRate.Visible = False
                    End If
                End If
            End If
        End If
        ' TOUTDPACKCONVERTER is ticked only when its value is exactly 1. If the row is missing,
        ' the menu item is unticked.
        Y_rs.Filter = "fldname = 'TOUTDPACKCONVERTER'"
        Y = Y_rs.RecordCount
        If Y > 0 Then
            If Y_rs.Fields("fieldvalue1").Value = 1 Then
                PopupMenuFrm1.mnuTOUTAutoShowDPackConverter.Checked = True
            Else
                PopupMenuFrm1.mnuTOUTAutoShowDPackConverter.Checked = False
            End If
        Else
            PopupMenuFrm1.mnuTOUTAutoShowDPackConverter.Checked = False
        End If
        ' SALEALLOWONLYPARTYENTRY follows the same rule: ticked only for the value 1.
        Y_rs.Filter = "fldname = 'SALEALLOWONLYPARTYENTRY'"
        Y = Y_rs.RecordCount
        If Y > 0 Then
            If Y_rs.Fields("fieldvalue1").Value = 1 Then
                PopupMenuFrm1.mnuAllowOnlyPartyInPartyBox.Checked = True
            Else
                PopupMenuFrm1.mnuAllowOnlyPartyInPartyBox.Checked = False
            End If
        Else
            PopupMenuFrm1.mnuAllowOnlyPartyInPartyBox.Checked = False
        End If
        If Y_rs IsNot Nothing Then
            Y_rs.Close()
        End If
        If eventArgs.Button = System.Windows.Forms.MouseButtons.Right Then
            ' On a right-click, the favourites menu opens for this entry after the menu ticks
            ' above have been set.
            asShowFavouritMenu(Me, "TransferOUT Entry", "mnusetttraoutent_Click", "MDI")
        End If
        ' Each local is reset to Nothing before the handler returns.
        Y = Nothing
        Y_rs = Nothing
        Y2 = Nothing
        Y2cnt = Nothing
        lsGroup = Nothing
    End Sub
    Private Sub Form1101_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        On Error Resume Next
        SK_CheckMultiStrSnoDAO(Text5, Text78, "invno", "", "transferout", pms.Db, "")
        UpLoadStack()
        ' Cleanup runs only while Command2's caption is still "&Accept". Single quotes in
        ' asCurTOUTInvNo are doubled so the invoice number stays one SQL string literal.
        If Command2.Text = "&Accept" Then
            G_Con.Execute("delete from tempinvoiceTOUT where itype='TOUT' AND invno='" & Replace(asCurTOUTInvNo, "'", "''") & "'")
            ' The temporary rows are deleted first, and then the stock for each grid line is
            ' handed back.
            asRemoveSaleStock()
        End If
    End Sub
    ''' <summary>
    ''' Walks every ListGrid row and, for rows whose column 32 reads zero, calls
    ''' asUpdateFakeStockQuantity with column 23, the column 1 text, the summed quantity and the
    ''' flag 1.
    ''' </summary>
    Private Function asRemoveSaleStock()
        On Error Resume Next
        Dim Cnt1 As Integer, g As Integer, loopcount As Double
        For Cnt1 = 0 To ListGrid.Rows - 1
            ' Val turns a blank or non-numeric cell into 0, so an empty column 32 is treated the
            ' same as 0 and the row is processed.
            g = Val(ListGrid.TextMatrix(Cnt1, 32))
            If g = 0 Then
                ' The quantity is the sum of columns 4, 5 and 6. For example, cells 2, 1 and 0.5
                ' give 3.5, which is kept as a Double.
                loopcount = Val(ListGrid.TextMatrix(Cnt1, 4)) + Val(ListGrid.TextMatrix(Cnt1, 5)) + Val(ListGrid.TextMatrix(Cnt1, 6))
                asUpdateFakeStockQuantity(Val(ListGrid.TextMatrix(Cnt1, 23)), ListGrid.TextMatrix(Cnt1, 1), loopcount, 1)
            End If
        Next Cnt1
        Cnt1 = Nothing : g = Nothing : loopcount = Nothing
    End Function
    Private Sub Frame10_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Frame10.Click
        On Error Resume Next
        Frame10.Visible = False
    End Sub
    ''' <summary>
    ''' The admin right-click rule from Form1101_MouseDown, applied to Frame5. This copy leaves
    ''' pmsmfg untouched.
    ''' </summary>
    Private Sub Frame5_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Frame5.MouseDown
        On Error Resume Next
        Dim lsGroup As String = String.Empty
        lsGroup = K_Mod_OPT_GROUP_FUNCTION.K_Return_Group(PMS.LoginOperator)
        If lsGroup.Trim.ToLower = "admin" Or PMS.LoginOperator = "Programmer" Then
            If eventArgs.Button = System.Windows.Forms.MouseButtons.Right Then
                If PopupMenuFrm1.mnupopupmenu4Format.Visible = False Then
                    PopupMenuFrm1.pmsexptoprint.Visible = True
                    PopupMenuFrm1.mnu4Scheme.Visible = False
                    PopupMenuFrm1.mnu4Purchase.Visible = False
                    PopupMenuFrm1.mnu4NetRate.Visible = False
                End If
            End If
        End If
        lsGroup = Nothing
    End Sub
    Private Sub FText_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles FText.Enter
        On Error Resume Next
        ' Selection is handled by TextSelect when the box gains focus.
        TextSelect((FText))
    End Sub
    Private Sub FText_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles FText.KeyDown
        On Error Resume Next
        Dim KeyDatacancel As Boolean
        Dim X As Integer
        ' Escape keeps the typed value, reformats it and sends focus back to Grid1 on the same
        ' column.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape And FText.Visible = True And KeyDatacancel = False Then
            ' The format gives at least one integer digit and exactly two decimals. For example,
            ' "12.5" becomes "12.50" and non-numeric text becomes "0.00" through Val.
            FText.Text = Format(Val(FText.Text), "########0.00")
            X = Grid1.Col
            Grid1.Focus()
            Grid1.Col = X
            Grid1.Focus()
            KeyDatacancel = True
        End If
        KeyDatacancel = Nothing : X = Nothing
    End Sub
    Private Sub FText_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles FText.KeyPress
        On Error Resume Next
        Dim X As Integer
        Dim KeyDatacancel As Boolean
        ' Blank or numeric text lets Enter commit. Non-blank text that is not numeric blocks the
        ' commit below.
        If IsNumeric((FText.Text)) = False Then
            If FText.Text.Trim.Length > 0 Then
                KeyDatacancel = True
            End If
        Else
            KeyDatacancel = False
        End If
        ' Enter commits the formatted value and moves the grid to the next column (X + 1), unlike
        ' Escape, which stays on the same column.
        If Asc(eventArgs.KeyChar) = System.Windows.Forms.Keys.Return And FText.Visible = True And KeyDatacancel = False Then
            FText.Text = Format(Val(FText.Text), "########0.00")
            X = Grid1.Col
            Grid1.Focus()
            Grid1.Col = X + 1
            Grid1.Focus()
            KeyDatacancel = True
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
        ' A NUL key character is marked handled so it is not passed on to the text box.
        If (Asc(eventArgs.KeyChar) = 0) Then
            eventArgs.Handled = True
        End If
        KeyDatacancel = Nothing : X = Nothing
    End Sub
    Private Sub Grid1_KeyDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyDownEvent) Handles Grid1.KeyDownEvent
        On Error Resume Next
        Dim lsqueryString As String = String.Empty
        Dim lnMrp, lnTradeRate, lnblankRate, lnSaleRate, lncolumn, i, mprd As Integer, lnInstRate As Integer
        Dim lsTransferInBatchNo As String = String.Empty
        Dim b_SchemeColumnEnable As Boolean
        Dim lsGroup As String = String.Empty
        ' Escape with shift reported as -1 ticks Check9, returns focus to the product box TextPrd
        ' and hides the batch grid.
        If eventArgs.keyCode = System.Windows.Forms.Keys.Escape And eventArgs.shift = -1 Then
            Check9.CheckState = System.Windows.Forms.CheckState.Checked
            TextPrd.Focus()
            Grid1.Visible = False
        ElseIf eventArgs.keyCode = System.Windows.Forms.Keys.Space Then
            ' The space bar opens cell editing for the admin group only. Unlike the menu handlers,
            ' there is no "Programmer" exception here.
            lsGroup = K_Mod_OPT_GROUP_FUNCTION.K_Return_Group(PMS.LoginOperator)
            If lsGroup.Trim.ToLower = "admin" Then
                If b_SchemeColumnEnable = True Then
                    b_SchemeColumnEnable = False
                    Grid1.SelectionMode = MSHierarchicalFlexGridLib.SelectionModeSettings.flexSelectionByRow
                    If GetParameterDataTable("useexpdate", False, 0) = True Then
                        lncolumn = Grid1.Row
                        lnSaleRate = Grid1.Col
                        ' With expiry dates on, the editable columns are 4, 6, 7 and 8 (MRP, sale,
                        ' trade and institution rate, matching the F3 save below). Any other
                        ' column leaves FText hidden.
                        If lnSaleRate = 4 Or lnSaleRate = 6 Or lnSaleRate = 7 Or lnSaleRate = 8 Then
                            FText.Text = Grid1.Text
                            FText.SelectionStart = 1
                            ' CellLeft and CellTop are in twips relative to the grid. The grid's
                            ' pixel position is converted to twips and added, then the total is
                            ' converted back to pixels, so FText sits exactly over the current
                            ' cell.
                            FText.SetBounds(VB6.TwipsToPixelsX(Grid1.CellLeft + VB6.PixelsToTwipsX(Grid1.Left)), VB6.TwipsToPixelsY(Grid1.CellTop + VB6.PixelsToTwipsY(Grid1.Top)), VB6.TwipsToPixelsX(Grid1.CellWidth), VB6.TwipsToPixelsY(Grid1.CellHeight))
                            FText.Visible = True
                            FText.BringToFront()
                            FText.Focus()
                        End If
                    Else
                        lncolumn = Grid1.Row
                        lnSaleRate = Grid1.Col
                        ' Without expiry dates, every column moves left by one, so the editable
                        ' rate columns are 3, 5, 6 and 7.
                        If lnSaleRate = 3 Or lnSaleRate = 5 Or lnSaleRate = 6 Or lnSaleRate = 7 Then
                            FText.Text = Grid1.Text
                            FText.SelectionStart = 1
                            FText.SetBounds(VB6.TwipsToPixelsX(Grid1.CellLeft + VB6.PixelsToTwipsX(Grid1.Left)), VB6.TwipsToPixelsY(Grid1.CellTop + VB6.PixelsToTwipsY(Grid1.Top)), VB6.TwipsToPixelsX(Grid1.CellWidth), VB6.TwipsToPixelsY(Grid1.CellHeight))
                            FText.Visible = True
                            FText.BringToFront()
                            FText.Focus()
                        End If
                    End If
                Else
                    Grid1.SelectionMode = MSHierarchicalFlexGridLib.SelectionModeSettings.flexSelectionFree
                    b_SchemeColumnEnable = True
                    If GetParameterDataTable("useexpdate", False, 0) = True Then
                        lncolumn = Grid1.Row
                        lnSaleRate = Grid1.Col
                        If lnSaleRate = 4 Or lnSaleRate = 6 Or lnSaleRate = 7 Or lnSaleRate = 8 Then
                            FText.Text = Grid1.Text
                            FText.SelectionStart = 1
                            FText.SetBounds(VB6.TwipsToPixelsX(Grid1.CellLeft + VB6.PixelsToTwipsX(Grid1.Left)), VB6.TwipsToPixelsY(Grid1.CellTop + VB6.PixelsToTwipsY(Grid1.Top)), VB6.TwipsToPixelsX(Grid1.CellWidth), VB6.TwipsToPixelsY(Grid1.CellHeight))
                            FText.Visible = True
                            FText.BringToFront()
                            FText.Focus()
                        End If
                    Else
                        lncolumn = Grid1.Row
                        lnSaleRate = Grid1.Col
                        If lnSaleRate = 3 Or lnSaleRate = 5 Or lnSaleRate = 6 Or lnSaleRate = 7 Then
                            FText.Text = Grid1.Text
                            FText.SelectionStart = 1
                            FText.SetBounds(VB6.TwipsToPixelsX(Grid1.CellLeft + VB6.PixelsToTwipsX(Grid1.Left)), VB6.TwipsToPixelsY(Grid1.CellTop + VB6.PixelsToTwipsY(Grid1.Top)), VB6.TwipsToPixelsX(Grid1.CellWidth), VB6.TwipsToPixelsY(Grid1.CellHeight))
                            FText.Visible = True
                            FText.BringToFront()
                            FText.Focus()
                        End If
                    End If
                End If
            End If
        ElseIf eventArgs.keyCode = 114 And eventArgs.shift = 0 Then
            lsGroup = K_Mod_OPT_GROUP_FUNCTION.K_Return_Group(PMS.LoginOperator)
            If lsGroup.Trim.ToLower = "admin" Then
                b_SchemeColumnEnable = False
                Grid1.SelectionMode = MSHierarchicalFlexGridLib.SelectionModeSettings.flexSelectionByRow
                If GetParameterDataTable("useexpdate", False, 0) = True Then
                    ' The loop runs from row 1 to Rows - 2, so it skips header row 0 and the
                    ' grid's last row.
                    For i = 1 To Grid1.Rows - 2
                        ' The product number pno1 comes from TextPrd.AccessibleDescription, and
                        ' the batch is matched by the column 1 text.
                        mprd = Val(TextPrd.AccessibleDescription)
                        lsTransferInBatchNo = Grid1.TextMatrix(i, 1)
                        lnMrp = Val(Grid1.TextMatrix(i, 4))
                        lnSaleRate = Val(Grid1.TextMatrix(i, 6))
                        lnTradeRate = Val(Grid1.TextMatrix(i, 7))
                        lnInstRate = Val(Grid1.TextMatrix(i, 8))
                        ' Only the batch number is quote-escaped. The rates are Integer values
                        ' turned into text, so they are written into the statement directly.
                        lsqueryString = "update stock set mrp = " & lnMrp.ToString.Trim & ",  salerate = " & lnSaleRate.ToString.Trim & ", traderate = " & lnTradeRate.ToString.Trim & ", instrate = " & lnInstRate.ToString.Trim & " where pno1 = " & mprd.ToString.Trim & " and batchno = '" & Replace(lsTransferInBatchNo.Trim, "'", "''") & "'"
                        db.Execute(lsqueryString)
                    Next i
                Else
                    ' Same save with the columns shifted left by one: MRP in 3, sale rate in 5,
                    ' trade rate in 6 and institution rate in 7.
                    For i = 1 To Grid1.Rows - 2
                        mprd = Val(TextPrd.AccessibleDescription)
                        lsTransferInBatchNo = Grid1.TextMatrix(i, 1)
                        lnMrp = Val(Grid1.TextMatrix(i, 3))
                        lnSaleRate = Val(Grid1.TextMatrix(i, 5))
                        lnTradeRate = Val(Grid1.TextMatrix(i, 6))
                        lnInstRate = Val(Grid1.TextMatrix(i, 7))
                        lsqueryString = "update stock set mrp = " & lnMrp.ToString.Trim & ",  salerate = " & lnSaleRate.ToString.Trim & ", traderate = " & lnTradeRate.ToString.Trim & ", instrate = " & lnInstRate.ToString.Trim & " where pno1 = " & mprd.ToString.Trim & " and batchno = '" & Replace(lsTransferInBatchNo.Trim, "'", "''") & "'"
                        db.Execute(lsqueryString)
                    Next i
                End If
            End If
        End If
        ' Runs after every key: Left and Right switch the grid to free cell selection so single
        ' rate cells can be reached, and every other key returns it to whole-row selection.
        If eventArgs.keyCode = System.Windows.Forms.Keys.Left Or eventArgs.keyCode = System.Windows.Forms.Keys.Right Then
            Grid1.SelectionMode = MSHierarchicalFlexGridLib.SelectionModeSettings.flexSelectionFree
        Else
            Grid1.SelectionMode = MSHierarchicalFlexGridLib.SelectionModeSettings.flexSelectionByRow
        End If
        lsqueryString = Nothing : lnMrp = Nothing : lnTradeRate = Nothing : lnblankRate = Nothing : lnSaleRate = Nothing : lncolumn = Nothing : i = Nothing : mprd = Nothing : lnInstRate = Nothing
        lsTransferInBatchNo = Nothing
        b_SchemeColumnEnable = Nothing
        lsGroup = Nothing
    End Sub
    Private Sub Grid1_KeyPressEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent) Handles Grid1.KeyPressEvent
        On Error Resume Next
        Dim loPos, z, mprd, mss As Integer
        Dim sval As String = String.Empty
        Dim mval As Double
        If eventArgs.keyAscii = 13 Then ' enter
            mss = 0
            Grid1.Cols = mss
            z = Grid1.Rows
            loPos = Val(Grid1.Text)
            If mss > 0 Then
                Exit Sub
            End If
            mprd = Val(TextPrd.AccessibleDescription)
            ' If the batch cell of row z is blank, the handler leaves without changing the entry
            ' fields.
            If Grid1.TextMatrix(z, 1).Trim.Length = 0 Then
                Exit Sub
            End If
            Text13.Text = Grid1.TextMatrix(z, 1)
            ' Column layout with expiry dates: MRP 4, scheme 5, sale 6, trade 7, inst 8, purchase
            ' 9. Without expiry dates, each of these is one column lower.
            If GetParameterDataTable("useexpdate", False, 0) = True Then
                Text43.Text = Format(Val(Grid1.TextMatrix(z, 4)), "########0.00")
                ' Combo25 names which rate goes into Text8. Any unrecognised choice falls back to
                ' the sale rate, so "purchaserate" reads column 9 here and an empty choice reads
                ' column 6.
                If Combo25.Text.Trim.ToLower = "salerate" Then
                    Text8.Text = pms.DecimalUpto24Num(Val(Grid1.TextMatrix(z, 6)))
                ElseIf Combo25.Text.Trim.ToLower = "traderate" Then
                    Text8.Text = pms.DecimalUpto24Num(Val(Grid1.TextMatrix(z, 7)))
                ElseIf Combo25.Text.Trim.ToLower = "instrate" Then
                    Text8.Text = pms.DecimalUpto24Num(Val(Grid1.TextMatrix(z, 8)))
                ElseIf Combo25.Text.Trim.ToLower = "mrp" Then
                    Text8.Text = pms.DecimalUpto24Num(Val(Grid1.TextMatrix(z, 4)))
                ElseIf Combo25.Text.Trim.ToLower = "purchaserate" Then
                    Text8.Text = pms.DecimalUpto24Num(Val(Grid1.TextMatrix(z, 9)))
                Else
                    Text8.Text = pms.DecimalUpto24Num(Val(Grid1.TextMatrix(z, 6)))
                End If
            Else
                Text43.Text = Format(Val(Grid1.TextMatrix(z, 3)), "########0.00")
                If Combo25.Text.Trim.ToLower = "salerate" Then
                    Text8.Text = pms.DecimalUpto24Num(Val(Grid1.TextMatrix(z, 5)))
                ElseIf Combo25.Text.Trim.ToLower = "traderate" Then
                    Text8.Text = pms.DecimalUpto24Num(Val(Grid1.TextMatrix(z, 6)))
                ElseIf Combo25.Text.Trim.ToLower = "instrate" Then
                    Text8.Text = pms.DecimalUpto24Num(Val(Grid1.TextMatrix(z, 7)))
                ElseIf Combo25.Text.Trim.ToLower = "mrp" Then
                    Text8.Text = pms.DecimalUpto24Num(Val(Grid1.TextMatrix(z, 3)))
                ElseIf Combo25.Text.Trim.ToLower = "purchaserate" Then
                    Text8.Text = pms.DecimalUpto24Num(Val(Grid1.TextMatrix(z, 8)))
                Else
                    Text8.Text = pms.DecimalUpto24Num(Val(Grid1.TextMatrix(z, 5)))
                End If
            End If
            ' The scheme cell is copied only when SchemeAutoSale is on. Otherwise the scheme box
            ' is cleared.
            If GetParameterDataTable("SchemeAutoSale", False, 0) = True Then
                If GetParameterDataTable("useexpdate", False, 0) = True Then
                    Text42.Text = Grid1.TextMatrix(z, 5).Trim
                Else
                    Text42.Text = Grid1.TextMatrix(z, 4).Trim
                End If
            Else
                Text42.Text = ""
            End If
            ' The grid is cleared only after every needed value has been copied out of it.
            Grid1.Clear()
            Dim tmpparameterrows() As DataRow
            ' Label300 is refreshed from the rate now in Text8 and the Combo10 selection.
            Label300.Text = Sk_RateWithTax(Val(Text8.Text), Combo10.Text, mval)
            ' If a toutmrpstop row exists with value 1, the cursor stops on the MRP box. Any other
            ' value turns MRP into a non-tab stop, and the cursor then goes to Text8 if
            ' "tstoponrate" is on, or otherwise to the cleared Text23.
            tmpparameterrows = GetParameter2DataTable("FieldName1='toutmrpstop'", False, 0, False)
            If tmpparameterrows.Length > 0 Then
                If tmpparameterrows(0).Item("fieldvalue1") = 1 Then
                    Text43.TabStop = True
                    Text43.Focus()
                Else
                    Text43.TabStop = False
                    If GetParameterDataTable("tstoponrate", False, 0) = True Then
                        Text23.Text = ""
                        Text8.Focus()
                    Else
                        Text23.Text = ""
                        Text23.Focus()
                    End If
                End If
            Else
                ' A missing toutmrpstop row is handled like a value other than 1, except that
                ' Text43's TabStop is left unchanged.
                If GetParameterDataTable("tstoponrate", False, 0) = True Then
                    Text23.Text = ""
                    Text8.Focus()
                Else
                    Text23.Text = ""
                    Text23.Focus()
                End If
            End If
            Grid1.Visible = False
            ' With "touthotinfo" on, the form is passed to TransferOutHotInformation after the
            ' grid closes.
            If GetParameterDataTable("touthotinfo", False, 0) = True Then
                TransferOutHotInformation(Me)
            End If
        End If
        loPos = Nothing
        z = Nothing
        mprd = Nothing
        mss = Nothing
        sval = Nothing
        mval = Nothing
    End Sub
End Class
