' Handles events of a sale-entry form. A right-click sets checkmarks on a shared popup menu from
' stored parameter rows and the BILLSERIES table. Closing stops timers, disposes child lookup
' forms and releases the invoice through pmsessgb. Clicks and keys on the item grid drive editing
' and deletion of entered lines. A side panel, Frame2, shows product/batch information loaded
' after a timer delay; the hotInfo routines share the hotInfo fields, and a request version number
' lets them discard a load that finishes after party, product or batch changed. isFormClosing, set
' first on close, makes those routines stop early.
Option Strict Off
Option Explicit On
Partial Friend Class Form3

    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Laid over a document control for in-place editing by Label80_Click; while it is visible, a
    ''' second label click does nothing.
    ''' </summary>
    Public WithEvents txtEditText As TextBox
    ''' <summary>
    ''' Holds packing conversion links: columns 0 to 3 are matched against a row's conversion id,
    ''' product code, batch and quantity in ListGrid_DblClick, and columns 0 to 6 are blanked on a
    ''' match.
    ''' </summary>
    Public WithEvents ConvGrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    ''' <summary>
    ''' Hosts the information placeholder label; clicking it hides the panel.
    ''' </summary>
    Public WithEvents Frame2 As Panel
    ''' <summary>
    ''' Acts only on the right button. Each menu item is checked only when its parameter row exists
    ''' and fieldvalue1 equals 1. On Error Resume Next makes a failing query or conversion skip that
    ''' step, and the rest still runs.
    ''' </summary>
    Private Sub Form3_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        On Error Resume Next
        Dim rs As ADODB.Recordset = New ADODB.Recordset
        Dim rowscash As Short

        If eventArgs.Button = Windows.Forms.MouseButtons.Right Then

            ' Only the first returned row decides: fieldvalue1 of 1 checks the item, while 0 or 2
            ' unchecks it.
            Dim results() As DataRow = GetParameter2DataTable("fieldname1='SALESTOPONSERIES'", False, 0, False)
            rowscash = results.Length

            If rowscash > 0 Then

                If results(0).Item("fieldvalue1") = 1 Then PopupMenuFrm1.mnuStopCursorOnBillSeries.Checked = True Else PopupMenuFrm1.mnuStopCursorOnBillSeries.Checked = False


            Else
                PopupMenuFrm1.mnuStopCursorOnBillSeries.Checked = False
            End If

            rs = New ADODB.Recordset
            ' A static cursor gives a real RecordCount. With no SALE bill series, the item is
            ' forced unchecked and disabled so it cannot be turned on.
            rs.Open("SELECT * FROM BILLSERIES WHERE BILLTYPE='SALE'", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

            If rs.RecordCount = 0 Then
                PopupMenuFrm1.mnuStopCursorOnBillSeries.Checked = False
                PopupMenuFrm1.mnuStopCursorOnBillSeries.Enabled = False
            Else
                PopupMenuFrm1.mnuStopCursorOnBillSeries.Enabled = True
            End If

            rs.Close()
            rowscash = 0
            results = GetParameter2DataTable("fieldname1='SALEDPACKCONVERTER'", False, 0, False)
            rowscash = results.Length

            If rowscash > 0 Then
                If results(0).Item("fieldvalue1") = 1 Then PopupMenuFrm1.mnuAutoShowDPackConverter.Checked = True Else PopupMenuFrm1.mnuAutoShowDPackConverter.Checked = False
            Else
                PopupMenuFrm1.mnuAutoShowDPackConverter.Checked = False
            End If

            rs.Close()
            rowscash = 0
            results = GetParameter2DataTable("fieldname1='SALEALLOWONLYPARTYENTRY'", False, 0, False)
            rowscash = results.Length

            If rowscash > 0 Then

                If results(0).Item("fieldvalue1") = 1 Then PopupMenuFrm1.mnuAllowOnlyPartyInPartyBox.Checked = True Else PopupMenuFrm1.mnuAllowOnlyPartyInPartyBox.Checked = False
            Else
                PopupMenuFrm1.mnuAllowOnlyPartyInPartyBox.Checked = False
            End If

            ' The flags start at 0, so a parameter row that is absent or not equal to 1 leaves its
            ' menu item unchecked.
            Dim rowsbothexadj, rowsbothotadj As Object
            Dim rowsbothcash As Short
            rowsbothexadj = 0
            rowsbothotadj = 0
            rowsbothcash = 0
            rowscash = 0

            ' One query fetches all three parameters, and the loop maps each row to its flag by
            ' upper-cased fieldname1, so name case in the table does not matter. For example, rows
            ' SALESTOPONEXTADJ=1 and salestoponcashdis=1 set the extra-adjustment and cash flags
            ' and leave the other-adjustment flag 0.
            results = GetParameter2DataTable("fieldname1 IN ('SALESTOPONEXTADJ','SALESTOPONOTHADJ','SALESTOPONCASHDIS')", False, 0, False)
            rowscash = results.Length
            If rowscash > 0 Then
                For Each dr1 As DataRow In results
                    If dr1.Item("fieldvalue1") = 1 And UCase(dr1.Item("fieldname1")) = "SALESTOPONEXTADJ" Then
                        rowsbothexadj = 1
                    ElseIf dr1.Item("fieldvalue1") = 1 And UCase(dr1.Item("fieldname1")) = "SALESTOPONOTHADJ" Then
                        rowsbothotadj = 1
                    ElseIf dr1.Item("fieldvalue1") = 1 And UCase(dr1.Item("fieldname1")) = "SALESTOPONCASHDIS" Then
                        rowsbothcash = 1
                    End If
                Next
            End If

            rs.Close()


            If rowsbothexadj = 1 Then PopupMenuFrm1.mnuStopCursorOnExtraAdjustment.Checked = True Else PopupMenuFrm1.mnuStopCursorOnExtraAdjustment.Checked = False
            If rowsbothotadj = 1 Then PopupMenuFrm1.mnuStopCursorOnOtherAdj.Checked = True Else PopupMenuFrm1.mnuStopCursorOnOtherAdj.Checked = False
            If rowsbothcash = 1 Then PopupMenuFrm1.mnuStopCursorOnCashDiscount.Checked = True Else PopupMenuFrm1.mnuStopCursorOnCashDiscount.Checked = False
            ' Runs after all checkmarks are set, passing this form, the caption "Sale Entry", a
            ' handler name and "MDI".
            asShowFavouritMenu(Me, "Sale Entry", "mnusaleent_Click", "MDI")
        End If
    End Sub
    ''' <summary>
    ''' isFormClosing is set before anything else so the panel routines exit early. Incrementing the
    ''' two request versions makes any pending quantity or rate request stale before its timer is
    ''' stopped.
    ''' </summary>
    Private Sub Form3_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        On Error Resume Next
        isFormClosing = True
        autoQtyF2RequestVersion += 1
        tmfQtyF2.Stop()
        autoRateDetailRequestVersion += 1
        If autoRateDetailTimer IsNot Nothing Then
            autoRateDetailTimer.Stop()
        End If
        dmResetHotInformationRequest()
        DisposeFlotingReportDispatcher()
        ' For CloseReason None, the close is allowed and the invoice is released with the bill
        ' number, Combo17 text and this window's handle as a string.
        If eventArgs.CloseReason = System.Windows.Forms.CloseReason.None Then
            eventArgs.Cancel = False
            pmsessgb.JK_RejectSale(Text5.Text, Combo17.Text, CStr(Handle.ToInt32), 1, "")
        End If
        If JK_ProdForm IsNot Nothing Then
            JK_ProdForm.Dispose()
        End If
        If JK_PartyForm IsNot Nothing Then
            JK_PartyForm.Dispose()
        End If
        If JK_FrmSelectionF2 IsNot Nothing Then
            JK_FrmSelectionF2.Dispose()
        End If
        ' References are cleared after disposal so later code on this form sees Nothing rather
        ' than a disposed object.
        Party = Nothing
        Product = Nothing
        JK_FrmSelectionF2 = Nothing
        biometricClass = Nothing
        ' In drill-down, the form is hidden and pending messages are processed. Then either the
        ' upload stack is run, or the display stack is stepped back to bring the previous form
        ' forward.
        If drildownvar = True Then 'G001 - 20/11/2018
            Me.Hide()
            System.Windows.Forms.Application.DoEvents()
            If upstackmodify = True Then
                checkUpLoadStack = UpLoadStack()
                chkvar = True
            Else
                If drildownvar = True Then
                    ' DispStack is decremented before the lookup, so DispRecord(DispStack, 1)
                    ' returns the entry one level lower, which is then maximized.
                    DispStack = DispStack - 1
                    Dim F As System.Windows.Forms.Form
                    F = DispRecord(DispStack, 1)
                    F.BringToFront()
                    F.WindowState = Windows.Forms.FormWindowState.Maximized
                    chkvar = True
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Makes the same release call as the close handlers, with bill number, Combo17 text and handle
    ''' string.
    ''' </summary>
    Private Sub Form_Terminate_Renamed()

        On Error Resume Next
        pmsessgb.JK_RejectSale(Text5.Text, Combo17.Text, CStr(Handle.ToInt32), 1, "")
        Exit Sub


    End Sub
    ''' <summary>
    ''' Repeats the dispatcher disposal and invoice release with the same arguments as FormClosing,
    ''' then calls jkMemoryCleaner.FlushMem.
    ''' </summary>
    Private Sub Form3_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        On Error Resume Next
        DisposeFlotingReportDispatcher()
        pmsessgb.JK_RejectSale(Text5.Text, Combo17.Text, CStr(Handle.ToInt32), 1, "")
        Dim jk As New jkMemoryCleaner
        jk.FlushMem()
    End Sub
    ''' <summary>
    ''' For each grid row, the quantity is the sum of columns 4, 5 and 6, with blanks read as 0 by
    ''' Val. It is passed with the product code from column 23 and the batch from column 1. For
    ''' example, 10, 2 and a blank give 12.
    ''' </summary>
    Private Function asRemoveSaleStock()
        On Error Resume Next
        Dim sgQty As Double
        Dim I As Short
        For I = 0 To ListGrid.Rows - 1
            sgQty = CDbl(Val(ListGrid.get_TextMatrix(I, 4))) + CDbl(Val(ListGrid.get_TextMatrix(I, 5))) + CDbl(Val(ListGrid.get_TextMatrix(I, 6)))
            asUpdateFakeStockQuantity(CInt(Val(ListGrid.get_TextMatrix(I, 23))), ListGrid.get_TextMatrix(I, 1), sgQty, 1)
        Next

    End Function
    ''' <summary>
    ''' The party and product codes come from the AccessibleDescription of TextParty and TextPrd,
    ''' and the batch from Text13. With no product code above 0 or a blank batch, all panel state is
    ''' reset and Frame2 is hidden.
    ''' </summary>
    Public Sub dmPrepareHotInformation()
        On Error Resume Next
        If isFormClosing Then Exit Sub

        Dim newPartyCode As Long = Val(TextParty.AccessibleDescription)
        Dim newProductCode As Long = Val(TextPrd.AccessibleDescription)
        Dim newBatchNo As String = Text13.Text.Trim()

        If newProductCode <= 0 OrElse newBatchNo = "" Then
            dmResetHotInformationRequest()
            Exit Sub
        End If

        dmInitializeHotInformationRequest()

        ' The key changes when any of the three values differs. Batch is compared ignoring case,
        ' so "b12" and "B12" count as the same. A new key raises the version so a load in flight
        ' is discarded, clears the loaded flag, and stops the timer so the delay starts over.
        If newPartyCode <> hotInfoPartyCode OrElse newProductCode <> hotInfoProductCode OrElse Not String.Equals(newBatchNo, hotInfoBatchNo, StringComparison.OrdinalIgnoreCase) Then
            hotInfoRequestVersion += 1
            hotInfoPartyCode = newPartyCode
            hotInfoProductCode = newProductCode
            hotInfoBatchNo = newBatchNo
            hotInfoLoaded = False
            hotInfoLoadInProgress = False
            hotInfoDelayTimer.Stop()
        End If

        Frame2.Visible = True
        Frame2.BringToFront()

        ' A loaded key just hides the placeholder. Otherwise the "Preparing" text shows and the
        ' timer is started only when not already running, so calls during the wait keep the
        ' current countdown.
        If hotInfoLoaded Then
            hotInfoPlaceholder.Visible = False
        Else
            hotInfoPlaceholder.Text = "Preparing V.V.I. information..."
            hotInfoPlaceholder.Visible = True
            hotInfoPlaceholder.BringToFront()

            If Not hotInfoDelayTimer.Enabled Then
                hotInfoDelayTimer.Start()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Creates the timer and placeholder lazily on first use. The Is Nothing checks mean the Tick
    ''' handler is attached once and the label is added to Frame2 once, where it fills the panel.
    ''' </summary>
    Private Sub dmInitializeHotInformationRequest()
        If hotInfoDelayTimer Is Nothing Then
            hotInfoDelayTimer = New System.Windows.Forms.Timer()
            hotInfoDelayTimer.Interval = HotInfoAutoDelayMs
            AddHandler hotInfoDelayTimer.Tick, AddressOf dmHotInformationDelayTick
        End If

        If hotInfoPlaceholder Is Nothing Then
            hotInfoPlaceholder = New System.Windows.Forms.Label()
            hotInfoPlaceholder.Name = "lblHotInformationPlaceholder"
            hotInfoPlaceholder.Dock = System.Windows.Forms.DockStyle.Fill
            hotInfoPlaceholder.BackColor = System.Drawing.Color.LightYellow
            hotInfoPlaceholder.ForeColor = System.Drawing.Color.DimGray
            hotInfoPlaceholder.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            hotInfoPlaceholder.Cursor = System.Windows.Forms.Cursors.Default
            Frame2.Controls.Add(hotInfoPlaceholder)
        End If
    End Sub

    ''' <summary>
    ''' Stopping first makes the timer fire a single load per countdown.
    ''' </summary>
    Private Sub dmHotInformationDelayTick(ByVal sender As Object, ByVal e As System.EventArgs)
        hotInfoDelayTimer.Stop()
        dmLoadHotInformationNow()
    End Sub

    ''' <summary>
    ''' hotInfoLoadInProgress blocks re-entry while a load runs. dmPrepareHotInformation first
    ''' re-reads the current fields; if it resets them, the product-code check below exits.
    ''' </summary>
    Private Sub dmLoadHotInformationNow()
        If isFormClosing OrElse hotInfoLoadInProgress Then Exit Sub

        dmPrepareHotInformation()
        hotInfoDelayTimer.Stop()

        If hotInfoLoaded OrElse hotInfoProductCode <= 0 OrElse hotInfoBatchNo = "" Then
            Exit Sub
        End If

        ' A snapshot of the key is taken so the load's result can be checked against the fields
        ' after it returns.
        Dim requestVersion As Integer = hotInfoRequestVersion
        Dim requestPartyCode As Long = hotInfoPartyCode
        Dim requestProductCode As Long = hotInfoProductCode
        Dim requestBatchNo As String = hotInfoBatchNo

        hotInfoLoadInProgress = True
        hotInfoPlaceholder.Text = "Loading V.V.I. information..."
        ' Refresh paints the "Loading" text before DistributionHotInformation runs within this
        ' call.
        hotInfoPlaceholder.Refresh()

        Try
            DistributionHotInformation(Me, True)

            ' The result is kept only if nothing changed during the load. For example, if the
            ' batch went from B1 to B2, Text13 no longer matches requestBatchNo, hotInfoLoaded
            ' stays False and the placeholder stays visible.
            If isFormClosing OrElse requestVersion <> hotInfoRequestVersion OrElse
               Val(TextParty.AccessibleDescription) <> requestPartyCode OrElse
               Val(TextPrd.AccessibleDescription) <> requestProductCode OrElse
               Not String.Equals(Text13.Text.Trim(), requestBatchNo, StringComparison.OrdinalIgnoreCase) Then
                Exit Sub
            End If

            hotInfoLoaded = True
            hotInfoPlaceholder.Visible = False
        Catch
        Finally
            ' Runs on every path, including the early exit and a swallowed exception, so a later
            ' tick can load again.
            hotInfoLoadInProgress = False
        End Try
    End Sub


    ''' <summary>
    ''' Raising the version invalidates any load still running. Frame2 is hidden only when the form
    ''' is not closing.
    ''' </summary>
    Private Sub dmResetHotInformationRequest()
        hotInfoRequestVersion += 1
        hotInfoLoadInProgress = False
        hotInfoLoaded = False
        hotInfoPartyCode = 0
        hotInfoProductCode = 0
        hotInfoBatchNo = ""

        If hotInfoDelayTimer IsNot Nothing Then
            hotInfoDelayTimer.Stop()
        End If

        If hotInfoPlaceholder IsNot Nothing Then
            hotInfoPlaceholder.Visible = False
        End If

        If Not isFormClosing Then
            Frame2.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Only hides the panel; the hotInfo state is kept, so the next prepare call shows it again.
    ''' </summary>
    Private Sub Frame2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Frame2.Click
        On Error Resume Next
        Frame2.Visible = False
    End Sub
    ''' <summary>
    ''' Allowed only for the operator group "admin", compared trimmed and lower-cased, or the
    ''' operator "Programmer". Indexes 0 to 3 set MasCtrlName; any other index does nothing.
    ''' </summary>
    Private Sub Label80_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label80.Click
        On Error GoTo errhandler
        Dim Index As Short = Label80.GetIndex(eventSender)
        Dim G_group As String

        G_group = K_Mod_OPT_GROUP_FUNCTION.K_Return_Group(LoginOperator)

        If Trim(LCase(G_group)) = "admin" Or LoginOperator = "Programmer" Then
            If txtEditText.Visible = True Then Exit Sub
            If Index = 0 Then
                MasCtrlName = "Label80-0"
            ElseIf Index = 1 Then
                MasCtrlName = "Label80-1"
            ElseIf Index = 2 Then
                MasCtrlName = "Label80-2"
            ElseIf Index = 3 Then
                MasCtrlName = "Label80-3"
            Else
                Exit Sub
            End If

            ' The edit box is placed over the control found for the item name, matches its size,
            ' and is filled with its current value. If no control is found, nothing is shown.
            Dim itemName As String = GetDistributionFieldNameFromLegacyLabel()
            Dim ctl As Control = GetDistributionDocumentControl(itemName)
            If ctl Is Nothing Then Exit Sub

            txtEditText.Visible = True
            txtEditText.Top = ctl.Top
            txtEditText.Left = ctl.Left
            txtEditText.Width = ctl.Width
            txtEditText.Height = ctl.Height
            txtEditText.Text = GetDistributionDocumentValue(itemName)
            txtEditText.Focus()
        End If
        Exit Sub
errhandler:
        MsgBox(Err.Description)
    End Sub
    ''' <summary>
    ''' Reuses the form's F5 key handling by calling Form3_KeyDown with an F5 key event.
    ''' </summary>
    Private Sub lblSalesReturnClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lblSalesReturnClose.Click
        Dim Index As Short = lblSalesReturnClose.GetIndex(eventSender)
        On Error Resume Next
        Form3_KeyDown(lblSalesReturnClose, New System.Windows.Forms.KeyEventArgs(System.Windows.Forms.Keys.F5))
    End Sub

    ''' <summary>
    ''' Only clicks in column 0 make the cell bold.
    ''' </summary>
    Private Sub ListGrid_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ListGrid.ClickEvent
        On Error Resume Next
        If ListGrid.Col = 0 Then ListGrid.CellFontBold = True
    End Sub
    ''' <summary>
    ''' lval holds the one-based row and Itempos the zero-based row. The invoice lock is checked
    ''' first, with key "sale" plus the bill number and this window's handle. A row with a blank
    ''' product name in column 0 is ignored.
    ''' </summary>
    Private Sub ListGrid_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ListGrid.DblClick
        'whethe product is free or not NEW START....
        On Error Resume Next
        ListGrid.BringToFront()

        lval = ListGrid.Row + 1
        Itempos = ListGrid.Row
        If asCheckUsedInvoice("sale" & Text5.Text, CStr(Handle.ToInt32)) = True Then
            MsgBox("Current Invoice is being used by another window or another user!" & Chr(13) & "Operation denied.", MsgBoxStyle.Information, "Invalid Operation")
            Exit Sub
        End If

        Dim pp As Short = ListGrid.Row

        If Trim(ListGrid.get_TextMatrix(pp, 0)) = "" Then Exit Sub

        ' A non-blank column 35 marks a free product whose parent is the row above. The prompt
        ' defaults to No, and answering No cancels the edit.
        If Trim(ListGrid.get_TextMatrix(Itempos, 35)) <> "" Then
            Dim msg2 As String = "Caution!!!" & Chr(13) &
                         "Product Name: " & ListGrid.get_TextMatrix(Itempos, 0) & " is free with Product Name: " & ListGrid.get_TextMatrix(Itempos - 1, 0) & Chr(13) &
                         "If you edit this free product then the scheme will be removed from Product Name: " & ListGrid.get_TextMatrix(Itempos - 1, 0) & Chr(13) &
                         "and Product Name (which is free): " & ListGrid.get_TextMatrix(Itempos, 0) & " will be treated as normal product!" & Chr(13) & Chr(13) &
                         "Continue ?"
            If MsgBox(msg2, MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Information, "Product Removal Caution") = MsgBoxResult.No Then
                Exit Sub
            End If
        End If


        ' The bound check ensures a next row exists. When the user continues, blanking that row's
        ' column 35 unlinks its free product from this one.
        If ListGrid.Rows > Itempos + 1 Then
            If Trim(ListGrid.get_TextMatrix(Itempos + 1, 35)) <> "" Then
                Dim msg As String = "Caution!!!" & Chr(13) & _
                             "Product Name: " & ListGrid.get_TextMatrix(Itempos, 0) & " has a free product Product Name: " & ListGrid.get_TextMatrix(Itempos + 1, 0) & Chr(13) & _
                            "If you edit this product then the scheme link will be removed and shceme could not be availed for the selected product!" & Chr(13) & Chr(13) & _
                            "Continue ?"
                If MsgBox(msg, MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Information, "Product Removal Caution") = MsgBoxResult.No Then
                    Exit Sub
                End If
                ListGrid.set_TextMatrix(Itempos + 1, 35, "")
            End If
        End If
        'J1 Start

        If pmsIxvalinEnt = True Then
            ' A non-blank column 58 holds a quotation number; such rows cannot be edited at all.
            pp = ListGrid.Row

            If Trim(ListGrid.get_TextMatrix(pp, 58)) <> "" Then
                Dim msg As String = "Caution!!! You can not edit." & Chr(13) &
                           "Product Name: " & ListGrid.get_TextMatrix(pp, 0) & " and Batch No: " & ListGrid.get_TextMatrix(pp, 1) & Chr(13) &
                          "which you want to edit has been converted from Quotation No (" & Trim(ListGrid.get_TextMatrix(pp, 58)) & ")."
                MsgBox(msg)
                Exit Sub
            End If

        End If
        'J1 End

        If Val(lblPackConversion.Text) = 1 Then
            pp = ListGrid.Row
            ' Column 32 holds the packing/challan id, and only values above 0 are linked rows.
            Dim j As Integer = CInt(Val(ListGrid.get_TextMatrix(pp, 32)))

            If j > 0 Then


                Dim msg As String = "Caution!!!" & Chr(13) & _
                                "Product Name: " & ListGrid.get_TextMatrix(pp, 0) & " and Batch No: " & ListGrid.get_TextMatrix(pp, 1) & Chr(13) & _
                                "which you want to edit has been converted from Packing/Challan. " & Chr(13) & Chr(13) & _
                                "If you edit this product then its link with Packing/Challan will be removed " & Chr(13) & _
                                "and while Accepting/Modifying, Stock will be manipulated." & Chr(13) & Chr(13) & _
                                 "Continue ?"
                If MsgBox(msg, MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Information, "Packing/Challan Product Manipulation") = MsgBoxResult.No Then
                    Exit Sub
                End If

                j = CInt(Val(ListGrid.get_TextMatrix(pp, 32)))
                ' The quantity in column 4 is a match key but is zeroed when the button reads
                ' "&Accept". ConvGrid rows must then match id, product, batch and that quantity,
                ' for example id 7, product 105, batch "B1", quantity 0.
                Dim sldscid As Double = Val(ListGrid.get_TextMatrix(pp, 4))
                If Command2.Text = "&Accept" Then sldscid = 0

                Dim billNo As String = Trim(Text5.Text)
                Dim billType As String = "SALE"
                Dim prodCode As Integer = CInt(Val(ListGrid.get_TextMatrix(pp, 23)))
                Dim batchNo As String = ListGrid.get_TextMatrix(pp, 1)
                asManipulatePacking(j, sldscid, billNo, billType, prodCode, batchNo)

                For I As Short = 0 To ConvGrid.Rows - 1

                    If j = Val(ConvGrid.get_TextMatrix(I, 0)) And prodCode = Val(ConvGrid.get_TextMatrix(I, 1)) And batchNo = ConvGrid.get_TextMatrix(I, 2) And sldscid = Val(ConvGrid.get_TextMatrix(I, 3)) Then
                        ConvGrid.set_TextMatrix(I, 0, "")
                        ConvGrid.set_TextMatrix(I, 1, "")
                        ConvGrid.set_TextMatrix(I, 2, "")
                        ConvGrid.set_TextMatrix(I, 3, "")
                        ConvGrid.set_TextMatrix(I, 4, "")
                        ConvGrid.set_TextMatrix(I, 5, "")
                        ConvGrid.set_TextMatrix(I, 6, "")

                    End If
                Next

                ' Blanking columns 32 and 36 removes the row's packing link, so a second
                ' double-click skips this branch.
                ListGrid.set_TextMatrix(pp, 32, "")
                ListGrid.set_TextMatrix(pp, 36, "")
            End If

        End If
        ' Reached only when every caution above was accepted or did not apply.
        DistributionListProdAddUp(Me)
        If Val(pms.ShowCustomerInfo(1)) > 0 Then
            asRemoveAddedProductsFromFrequentProduct(Me, CInt(Val(TextPrd.AccessibleDescription)), 1)

        End If

        ' Prodmodi_List is set only while editing an existing bill, shown by the "&Modify" button
        ' text.
        If Command2.Text = "&Modify" Then
            Prodmodi_List = 1
        End If
        'whethe product is free or not NEW END....
    End Sub
    Private Sub ListGrid_EnterCell(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ListGrid.EnterCell
        On Error Resume Next
        If ListGrid.Col = 0 Then ListGrid.CellFontBold = True
    End Sub
    Private Sub ListGrid_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ListGrid.Enter
        On Error Resume Next
        ListGrid.ScrollBars = MSHierarchicalFlexGridLib.ScrollBarsSettings.flexScrollBarBoth
        ListGrid.BringToFront()
        Label22.Visible = True
    End Sub
    ''' <summary>
    ''' And binds tighter than Or, so focus moves to the product box on Ctrl+A (shift 2, key 65) or
    ''' on plain F9 (key 120), with lval reset to 0. Plain Delete removes the row.
    ''' </summary>
    Private Sub ListGrid_KeyDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyDownEvent) Handles ListGrid.KeyDownEvent
        On Error Resume Next
        If eventArgs.shift = 2 And eventArgs.keyCode = 65 Or eventArgs.shift = 0 And eventArgs.keyCode = 120 Then TextPrd.Focus() : lval = 0 'J3

        If eventArgs.shift = 0 And eventArgs.keyCode = 46 Then
            DistributionListProdDelete(Me)
        End If

        ' Left arrow in column 1 unfreezes column 0; any other left or right move keeps column 0
        ' fixed.
        If eventArgs.keyCode = 37 Or eventArgs.keyCode = 39 Then
            Dim colpos As Integer
            colpos = ListGrid.Col

            If eventArgs.keyCode = 37 And colpos = 1 Then
                ListGrid.FixedCols = 0
            Else
                ListGrid.FixedCols = 1
                ListGrid.set_ColAlignmentFixed(0, 1)
            End If

            ListGrid.SelectionMode = MSHierarchicalFlexGridLib.SelectionModeSettings.flexSelectionFree
        End If

        ' Ctrl+1 (key 49 with shift 2) sorts the grid with Sort set to 1.
        If eventArgs.keyCode = 49 And eventArgs.shift = 2 Then
            ListGrid.Sort = 1
        End If

    End Sub

End Class
