' Handles keyboard, focus and text-change events for two boxes on a transfer-out entry form:
' Text45, a numeric entry box, and Text5, the invoice number. Text45 opens the multi-discount or
' multi-unit panels from key presses, runs the discount routines and recalculates totals when
' focus leaves, and rejects non-numeric or negative text. Text5 reserves and releases invoice
' numbers, clears the form and loads the record into it, its grids, the return form and the tax
' forms. Command2's caption ("&Accept" or "&Modify") serves as the form's mode, and Text78 keeps
' the previous number so its reservation can be released. Every handler uses On Error Resume Next,
' so a failing statement is skipped and the next one runs.
Imports System.ComponentModel
Imports ADODB

Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.VisualBasic.Compatibility.VB6

Imports VB = Microsoft.VisualBasic
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Access.Dao
Imports DateFormatDll


Partial Friend Class Form1101
    Inherits System.Windows.Forms.Form

    '====================================================local variable to get if visible click on any object of form or not

    '=========================================local control for temp use

    Public WithEvents _txtDiscCommon_4 As System.Windows.Forms.TextBox


    Private Sub Text45_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text45.KeyPress
        On Error Resume Next
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        ' The key is replaced by the result of KeyValidateSpecialChar, so every later check sees
        ' the filtered character, not the raw keystroke.
        eventArgs.KeyChar = ChrW(KeyValidateSpecialChar(KeyAscii))

        If Asc(eventArgs.KeyChar) = 13 Then

            ' A nonzero "multidiscount" parameter makes Enter open the discount panel instead of
            ' passing the key to KeyF.
            If GetParameterDataTable("multidiscount", False, 0) <> 0 Then
                If saleStopOnDiscount = False Then
                    ' Discount boxes 4 to 7 leave the tab order only when saleStopOnDiscount is
                    ' False and the first of them is still a tab stop.
                    If _txtDiscCommon_4.TabStop Then
                        txtDiscCommon.Item(4).TabStop = False
                        txtDiscCommon.Item(5).TabStop = False
                        txtDiscCommon.Item(6).TabStop = False
                        txtDiscCommon.Item(7).TabStop = False
                    End If
                End If

                pnlDiscConv.Visible = True
                pnlMultiDisc.Visible = True
                ' ShowToutSalesPerson 2 puts the panel at y 51, and ShowToutSalesPerson -1 or
                ' multidiscount 1 puts it at y 101; for example ShowToutSalesPerson 0 with
                ' multidiscount 2 leaves the panel where it was.
                If GetParameterDataTable("ShowToutSalesPerson", False, 0) = 2 Then
                    pnlMultiDisc.Location = New System.Drawing.Point(567, 51)
                ElseIf GetParameterDataTable("ShowToutSalesPerson", False, 0) = -1 Or GetParameterDataTable("multidiscount", False, 0) = 1 Then
                    pnlMultiDisc.Location = New System.Drawing.Point(567, 101)
                End If

                pnlMultiDisc.BringToFront()
                txtDiscCommon.Item(4).Focus()

            Else
                KeyF(eventArgs)
            End If

        End If

        ' This test also runs after the Enter branch, but a carriage return is not numeric, so
        ' only digit keys reach the multi-unit panel.
        If IsNumeric(eventArgs.KeyChar) Then

            If sectorId = 5 Or useMultiUnit = 1 Then

                Dim multiUnitSale As String = String.Empty
                Dim objMultiUnit As New pmsClsMultiUnit_UC
                Dim at As String = String.Empty
                ' The control name passed to the loader is Text32's when Text32 is a tab stop,
                ' otherwise Text1's.
                If Text32.TabStop Then
                    at = Text32.Name
                Else
                    at = Text1.Name
                End If
                multiUnitSale = objMultiUnit.dmLoadMultiUnitPanelForRetail(Text45, txtStripBoxLocation, PmsUCMultiUnit1, Val(lblUnitNo.Text), CLng(TextPrd.AccessibleDescription), Text13.Text, dtMUnitTout, False, Text51.Text, at, Text19.Name, Text45.Name, "R", txtMUnitShow)

                ' A "Y" result marks the key handled, so the digit is not typed into Text45.
                If multiUnitSale = "Y" Then
                    eventArgs.Handled = True
                End If
                ' Text23 turns white whenever this branch runs, whatever the loader returned.
                Text23.BackColor = Color.White
            End If

        End If
    End Sub


    Private Sub Text45_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text45.Leave
        On Error Resume Next
        Text45.BackColor = Color.White
        ' When pmsStopRepeatedExecutionDoubleType returns True, the discount and total steps are
        ' skipped.
        If pmsStopRepeatedExecutionDoubleType(Text45, False, True) Then GoTo EventExitSubLine
        Dim ret As Boolean
        ' Mode 1 with Text9's value runs first, and mode 2 with Text23's value runs only if mode 1
        ' returns False.
        ret = asGeneralQtyAmountDiscountTOUT_180713(Me, Val(Text9.Text), 1)
        If Not ret Then
            ret = asGeneralQtyAmountDiscountTOUT_180713(Me, Val(Text23.Text), 2)
        End If
        ' Totals are recalculated whatever either discount call returned.
        TransferOutCalTotal(Me)
        ret = False
EventExitSubLine:
        Exit Sub
    End Sub

    ''' <summary>
    ''' Cancel keeps focus in Text45: "abc" and "-2" are refused, while "" or spaces pass because
    ''' IsNumeric is False and the trimmed length is zero.
    ''' </summary>
    Public Sub Text45_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text45.Validating

        On Error Resume Next
        Dim inpRate As Double
        If IsNumeric(Text45.Text) = False Then

            If Text45.Text.Trim.Length > 0 Then

                eventArgs.Cancel = True

            End If
        Else

            inpRate = Val(Text45.Text)

            If inpRate < 0 Then

                eventArgs.Cancel = True

            End If
        End If

    End Sub

    Private Sub Text5_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text5.TextChanged
        On Error Resume Next
        Dim intMUser As Integer
        ' An AccessibleDescription of "1" acts as a one-shot flag, and each flagged branch clears
        ' it so the next text change takes the normal load path.
        If Text5.AccessibleDescription = "1" And Command2.Text = "&Accept" Then
            If Not Text5.AccessibleDescription Is Nothing Then
                With Mytable1101
                    .Index = "sale1"
                    ' The trimmed number is sought on index "sale1", and reservations are accepted
                    ' and a new number fetched only when it matches.
                    .Seek("=", VB.LTrim(VB.RTrim(Text5.Text)))

                    If .NoMatch = False Then

                        pmsessgballTransferout.JK_AcceptAll(Text5.Text, "transferout", Me.Handle.ToInt32)

                        ' Blocks the UI thread for half a second between accepting and fetching
                        ' the next number.
                        System.Threading.Thread.Sleep(500)

                        ' Assigning Text5.Text raises this handler again while the flag is still
                        ' "1", and if Text6 is not a date, CDate fails and the assignment is
                        ' skipped.
                        Text5.Text = pmsessgballTransferout.JK_MissingStrSnoOnlyAll(CDate(Text6.Text), "invdate", "", "invno", Me.Handle.ToInt32, "transferout")
                    End If
                End With
                ' Any earlier number held in Text78 is released, and Text78 then takes the current
                ' number.
                If Text78.Text.Trim <> "" Then

                    pmsessgballTransferout.JK_RejectAll(Text78.Text, "transferout", Me.Handle.ToInt32, 1, Text5)
                End If
                Text78.Text = Text5.Text
                Text78.AccessibleDescription = ""
                Text5.AccessibleDescription = ""
                Exit Sub
            End If
        ElseIf Text5.AccessibleDescription = "1" And Command2.Text = "&Modify" Then
            TransferOutClear(Me) '''Your Custum Function For Cleaning The Object
            Command2.Text = "&Accept" 'FOR Modify BUTTON
            Command4.Text = "Accept &Print"
            Text78.Text = Text5.Text
            Text5.AccessibleDescription = ""
            Text78.AccessibleDescription = ""

            Exit Sub
        End If

        If Text5.Text = "" Then

            ' An empty number releases the reservation, clears the form and restores the accept
            ' captions.
            pmsessgballTransferout.JK_RejectAll(Text5.Text, "transferout", Me.Handle.ToInt32, 1, Text78)
            TransferOutClear(Me)
            Command2.Text = "&Accept"
            Command4.Text = "Accept &Print"

        Else
            ' The four loaders run only while Combo9 has no items.
            If Combo9.Items.Count = 0 Then
                ' False converts to 0 here, so this is true when the parameter is 0.
                If GetParameterDataTable("tstoponmastertax", False, 0) = False Then
                    Combo7.TabStop = False
                End If

                asCheckBillSeries_TOUT(Me)
                asLoadRsDiscControls_TOUT(Me)
                asLoadGodown_TOUT(Me)
                P_ComboAddTransferOut(Me)

            End If

            ' Val reads only a leading number, so a previous number such as "A12" gives 0 and is
            ' not released here.
            If Val(Text78.Text) > 0 Then

                pmsessgballTransferout.JK_RejectAll(Text78.Text, "transferout", Me.Handle.ToInt32, 1, Text5)
            End If


            ' A non-empty NewProductNameFromMasterCalling stops the handler after the previous
            ' number is released, before anything loads.
            If NewProductNameFromMasterCalling <> "" Then
                Exit Sub
            End If
            Dim LNum As Integer
            LNum = Val(Text20.Text) ' "LNum = JK_lrec"
            If Text5.Text.Trim.Length > 0 Then
                ' Temporary TOUT rows for the previous number are deleted only when Text20
                ' evaluates to 0 and both Text5 and Text78 are non-blank.
                If LNum = 0 Then
                    If Text78.Text.Trim.Length > 0 Then

                        ' The previous number is passed as the pInvNo parameter instead of being
                        ' joined into the SQL text.
                        Dim qdDelete As QueryDef = Db.CreateQueryDef("", "PARAMETERS pInvNo Text(255); Delete * from tempInvoicetout where itype='TOUT' AND invno=[pInvNo]")
                        qdDelete.Parameters("pInvNo").Value = Trim(Text78.Text)
                        qdDelete.Execute()
                        qdDelete.Close()
                    End If
                End If
            End If

            ' The number is checked and saved first, then all three control sets are cleared
            ' before TransferOutEditRead fills them.
            Call SK_CheckMultiStrSnoDAOForSale(Text5, Text78, "invno", "", "transferout", Db, Me.Handle.ToInt32)

            Call SK_SavemultiStrSnoDAO(Text5, "invno", "transferout", Db, Me.Handle.ToInt32())

            TransferOutClear(Me)
            Rk_ReturnClear(frmToutF5)
            Transferout_ToutControlClear(pmsFrmTransferoutObjectControls)

            TransferOutEditRead(Me, Text5.Text, pmsFrmOtherInfoTout, pmsFrmTransferoutObjectControls, frmToutF5)


            ''===================for multi unit==============
            If sectorId = 5 Or useMultiUnit = 1 Then

                Dim multiUnitSale As String = String.Empty
                Dim objMultiUnit As New pmsClsMultiUnit_UC
                ' For each ListGrid row, the Q, F and R strings found by columns 23, 1 and 24 are
                ' appended to columns 4, 5 and 6.
                objMultiUnit.dmReadMultiUnit(dtMUnitTout, Text5.Text, 3301, SaleUnitDetailsType.TransferOut, False)
                For lval1 As Integer = 0 To ListGrid.Rows - 1
                    multiUnitSale = objMultiUnit.getTabStripQtyInfo(dtMUnitTout, ListGrid.TextMatrix(lval1, 23), ListGrid.TextMatrix(lval1, 1), ListGrid.TextMatrix(lval1, 24), "Q")
                    ' Val drops any earlier suffix: a cell "10x" reread with "x" becomes 10 & "x"
                    ' = "10x" again.
                    ListGrid.TextMatrix(lval1, 4) = Val(ListGrid.TextMatrix(lval1, 4)) & multiUnitSale
                    multiUnitSale = objMultiUnit.getTabStripQtyInfo(dtMUnitTout, ListGrid.TextMatrix(lval1, 23), ListGrid.TextMatrix(lval1, 1), ListGrid.TextMatrix(lval1, 24), "F")
                    ListGrid.TextMatrix(lval1, 5) = Val(ListGrid.TextMatrix(lval1, 5)) & multiUnitSale
                    multiUnitSale = objMultiUnit.getTabStripQtyInfo(dtMUnitTout, ListGrid.TextMatrix(lval1, 23), ListGrid.TextMatrix(lval1, 1), ListGrid.TextMatrix(lval1, 24), "R")
                    ListGrid.TextMatrix(lval1, 6) = Val(ListGrid.TextMatrix(lval1, 6)) & multiUnitSale
                Next
            End If

            ''========for  combo assemble products
            If frmToutF5.LblCallerForm.Text = "TOUT" Then

                If sectorId = 5 Or useMultiUnit = 1 Then
                    Dim objMultiUnit As New pmsClsMultiUnit_UC
                    objMultiUnit.dmReadMultiUnit(frmToutF5.dtMUnitF5, frmToutF5.LblInvNo.Text.Trim, 3302, SaleUnitDetailsType.SaleReturn, False)
                    Dim multiUnitSale As String = String.Empty
                    For lval2 As Integer = 0 To frmToutF5.Grid2.Rows.Count - 1
                        multiUnitSale = objMultiUnit.getTabStripQtyInfo(frmToutF5.dtMUnitF5, frmToutF5.Grid2.Item(1, lval2).Value, frmToutF5.Grid2.Item(3, lval2).Value, frmToutF5.Grid2.Item(22, lval2).Value, "Q")
                        frmToutF5.Grid2.Item(5, lval2).Value = Val(frmToutF5.Grid2.Item(5, lval2).Value) & multiUnitSale
                        multiUnitSale = objMultiUnit.getTabStripQtyInfo(frmToutF5.dtMUnitF5, frmToutF5.Grid2.Item(1, lval2).Value, frmToutF5.Grid2.Item(3, lval2).Value, frmToutF5.Grid2.Item(22, lval2).Value, "F")
                        frmToutF5.Grid2.Item(6, lval2).Value = Val(frmToutF5.Grid2.Item(6, lval2).Value) & multiUnitSale
                    Next
                End If


            End If
            'Modified on 161011
            pmsReadTaxACDetails(pmsFrmTaxDetail_TOUT, "TOUT", Text5.Text, TextParty.Text)
            ' Tax details are read for both the transfer-out ("TOUT") and its return ("TOUTRET")
            ' under the same number and party.
            pmsReadTaxACDetails(frmToutF5.pmsFrmTaxDetail_RETURN, "TOUTRET", Text5.Text, TextParty.Text)

            TOutTaxClassification(Me)

            dmChangeFrmCaption(Me, IIf(Command2.Text = "&Accept", "T. Sale Entry", "T. Sale Edit"), "INV NO", " " & Text5.Text, TextParty.Text)

            ' The series name and True are passed only while the series combo is visible,
            ' otherwise empty strings and False.
            If cmbSeriesName.Visible = True Then
                pmsessgballTransferout.SK_PrevMultiStrSnoDAOAll(Me, 0, Text5, cmbSeriesName.Text, "Invno", "", "transferout", Db, Text6.Text, "Invdate", 0, 0, 0, Text78.Text, 0, cmbSeriesName.Text, Me.Handle.ToInt32, True)
            Else
                pmsessgballTransferout.SK_PrevMultiStrSnoDAOAll(Me, 0, Text5, "", "Invno", "", "transferout", Db, Text6.Text, "Invdate", 0, 0, 0, Text78.Text, 0, "", Me.Handle.ToInt32, False)
            End If
            ' Command18 is enabled exactly when Command2 is.
            If Command2.Enabled = True Then
                Command18.Enabled = True
            Else
                Command18.Enabled = False
            End If

            asCurTOUTInvNo = Text5.Text.Trim
            LNum = 0
            intMUser = 0
        End If
    End Sub

    Private Sub Text5_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text5.KeyDown
        On Error Resume Next
        Dim intc As Integer
        If eventArgs.KeyCode = Keys.Escape Then
            ' A False result means the number cannot be taken, and the message shows p_cl as its
            ' holder.
            If Sk_MultiStrNoCreatableDAO(Text5, "Invno", "", "transferout", Db, p_cl, "", Me.Handle.ToInt32) = False Then
                MsgBox("Please Try Other Reg No !!!" & vbCr & "Reg No Reserved By " & p_cl & " ???", MsgBoxStyle.Information)
                Text5.Focus()
            Else

                ' On False the record is reloaded and focus goes to TextPrd, and on True focus
                ' moves to TextParty.
                If SK_SavemultiStrSnoDAO(Text5, "Invno", "transferout", Db, Me.Handle.ToInt32()) = False Then
                    TransferOutClear(Me)
                    Rk_ReturnClear(frmToutF5)
                    Transferout_ToutControlClear(pmsFrmTransferoutObjectControls)
                    TransferOutEditRead(Me, Text5.Text, pmsFrmOtherInfoTout, pmsFrmTransferoutObjectControls, frmToutF5)
                    TextPrd.Focus()
                Else
                    TextParty.Focus()
                End If
            End If
        End If

        If eventArgs.KeyCode = Keys.E And eventArgs.Control Then
            TempCtrl = Text5
            intc = Sk_GetBillPaymentDetail(Text5.Text, "TOUT")
        End If

        ''''''''''''''    New Transfer Out No  ''''''''''''''''''''
        If eventArgs.KeyCode = Keys.D And eventArgs.Control Or eventArgs.KeyCode = Keys.F11 Then
            Text5.Text = SKP_NewLRNo(Text5.Text, "invno", "transferout")
        End If
        intc = 0
    End Sub

    Private Sub Text5_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text5.KeyPress
        On Error Resume Next
        ''Note:- Convert All Character To Capital While Typing
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar) - 32)
        End If

        ''Note:- Block the illigal tilt Sign Cast
        'Oblique = 96 ,Patit Lekh = 34 ,TOD or Single trick = 39 ,comma = 44 { " ' , }
        If Asc(eventArgs.KeyChar) = 34 Or Asc(eventArgs.KeyChar) = 39 Or Asc(eventArgs.KeyChar) = 44 Or Asc(eventArgs.KeyChar) = 96 Then
            ' A blocked character becomes Chr(0), which KeyValidate then receives.
            eventArgs.KeyChar = Chr(0)
        End If

        ''Note:- Use the Your Default Key Fuction
        If Asc(eventArgs.KeyChar) = 13 Then
            KeyF(eventArgs)
        End If
        ' KeyValidate runs after the Enter check, and its result is what the Escape test below
        ' sees.
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))

        ' Code 27 is Escape: accept mode goes to TextParty, modify mode to Command17, any other
        ' caption to ListGrid at row lval - 1.
        If Asc(eventArgs.KeyChar) = 27 Then
            If Command2.Text = "&Accept" Then
                TextParty.Focus()
            ElseIf Command2.Text = "&Modify" Then
                Command17.Focus()
            Else
                ListGrid.Row = lval - 1
                ListGrid.BringToFront()
                ListGrid.Focus()
            End If
        End If
    End Sub

End Class
