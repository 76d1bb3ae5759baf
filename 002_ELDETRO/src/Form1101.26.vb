' Event handlers for a transfer-out entry form. A product typed in TextPrd is looked up in the
' product table; if there is no match, the handler falls back to barcode lookups, and it blocks
' products whose group has billing stopped. Choosing a state writes it to the party row and labels
' the supply intra- or inter-state by comparing it with pms.Mytable1000. The discount amount,
' discount code and four multi-discount boxes feed totals and stored parameters. Every handler
' starts with On Error Resume Next, so a failing statement is skipped and the handler carries on.
Imports ADODB 'ADO
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports DateFormatDll

Partial Friend Class Form1101
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so the Handles clauses below bind to its Enter, KeyDown, KeyPress, Leave
    ''' and Validating events.
    ''' </summary>
    Public WithEvents txtDisAmt As System.Windows.Forms.TextBox
    Public WithEvents txtDiscCode As System.Windows.Forms.TextBox

    Private Sub TextPrd_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles TextPrd.Validating
        On Error Resume Next
        Dim KeywordR As Integer
        Dim StopCount, stopsale As Integer
        Dim pcode As String = String.Empty
        Dim A As String = String.Empty
        Dim SW_RetKey As String = String.Empty
        Dim Asql As String = String.Empty
        Dim Arec As Microsoft.Office.Interop.Access.Dao.Recordset
        ' The seek below uses the number in AccessibleDescription, not the visible text, and this
        ' lookup runs first, before any check of that number.
        SW_RetKey = pms.ProductShowPno1PNameFindTxt(TextPrd, False)
        ' This Sub Is For Products TOut
        A = (TextPrd.Text).Trim
        ' An empty box passes validation with no lookup at all.
        If (A = "") Then

        Else
            pcode = Val(TextPrd.AccessibleDescription)
            ' Seek with "=" on the product1 index positions Mytable8 on the matching row; NoMatch
            ' then tells whether one was found.
            pms.Mytable8.Index = "product1"
            pms.Mytable8.Seek("=", pcode)
            If pms.Mytable8.NoMatch Then
                ' With the barcode parameter off, an unknown code is rejected and Cancel keeps
                ' focus in the box.
                If (GetParameterDataTable("barcodeactive", False, 0) = False) Then
                    MsgBox("Invalid Entry") : eventArgs.Cancel = True
                Else
                    ' Modes 5, -5, 6, 7 and -7 use the batch-aware barcode lookup; any other
                    ' non-zero mode uses asWorkFormBarCodeTOUT(13). In both paths a False result
                    ' cancels validation.
                    If (GetParameterDataTable("BARCODEACTIVE", False, 0) = 5) Or (GetParameterDataTable("BARCODEACTIVE", False, 0) = -5) Or (GetParameterDataTable("BARCODEACTIVE", False, 0) = 6) Or (GetParameterDataTable("BARCODEACTIVE", False, 0) = 7) Or (GetParameterDataTable("BARCODEACTIVE", False, 0) = -7) Then
                        If asWorkForBarCodeTOUT_BATCH_PRODUCT_AND_PRODUCT_BATCH() = False Then eventArgs.Cancel = True
                    Else
                        If asWorkFormBarCodeTOUT(13) = False Then eventArgs.Cancel = True
                    End If
                End If
            Else
                ' pcode is concatenated without quotes, so pno1 is compared as a number.
                Asql = "select stopbilling from [group] inner join product on [group].groupname = product.groupname where product.pno1 = " & pcode
                Arec = pms.Db.OpenRecordset(Asql, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                StopCount = 0 : stopsale = 0
                ' A non-zero count means at least one joined row exists, so reading the flag from
                ' the current row is enough.
                StopCount = Arec.RecordCount
                If StopCount > 0 Then stopsale = Arec.Fields("stopbilling").Value
                ' Any positive stopbilling value shows the message and cancels, so the user cannot
                ' leave the box with that product.
                If stopsale > 0 Then MsgBox("Billing of This Product Group Has Been Stopped ") : eventArgs.Cancel = True
                If KeywordR = 1 Then
                    If Val(Text23.Text) = 0 Then
                        KeywordR = 0
                    End If
                End If
            End If
        End If
        Arec = Nothing : KeywordR = Nothing : StopCount = Nothing : stopsale = Nothing : pcode = Nothing : A = Nothing : SW_RetKey = Nothing : Asql = Nothing
    End Sub
	''' <summary>
	''' Marks the box lime on entry and sets its AccessibleDescription to 0 each time.
	''' </summary>
	Private Sub Textprddetail_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Textprddetail.Enter
		On Error Resume Next
        Textprddetail.BackColor = System.Drawing.Color.Lime
		Textprddetail.AccessibleDescription = 0
	End Sub

    ''' <summary>
    ''' Colours are compared as OLE RGB values, so a named colour and an equal RGB colour match. Red
    ''' goes to Blue and Blue to Magenta. White goes to Lime. Any other colour, Magenta and Lime
    ''' included, goes back to Red, so the steady cycle is Red, Blue, Magenta.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
		On Error Resume Next
		Randomize()
        If System.Drawing.ColorTranslator.ToOle(Command5.BackColor) = System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.Red) Then
            Command5.BackColor = System.Drawing.Color.Blue
        ElseIf System.Drawing.ColorTranslator.ToOle(Command5.BackColor) = System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.Blue) Then
            Command5.BackColor = System.Drawing.Color.Magenta
        ElseIf System.Drawing.ColorTranslator.ToOle(Command5.BackColor) = System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.White) Then
            Command5.BackColor = System.Drawing.Color.Lime
        Else
            Command5.BackColor = System.Drawing.Color.Red
        End If
	End Sub
	Private Sub Timer3_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer3.Tick
		On Error Resume Next
        ' The clock only updates while Command2 reads "&Accept"; under any other caption the shown
        ' time stays fixed. The format is 12-hour, e.g. 14:05:09 shows as 02:05:09 PM.
        If Command2.Text = "&Accept" Then
            txtTime.Text = Format(TimeOfDay, "hh:mm:ss tt")
        End If
	End Sub

    ''' <summary>
    ''' Only box 4 reacts. The picked state name is resolved to its code in box 5, and when a code
    ''' is found the party whose pcode is Val(Text99) is updated with both values.
    ''' </summary>
    Private Sub txtCommon_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtCommon.DoubleClick
        On Error Resume Next
        Dim Index As Integer = txtCommon.GetIndex(eventSender)
        Dim ASQL As String = String.Empty
        If Index = 4 Then
            ASQL = "select Distinct Statename from  StateMaster order by statename"
            Call Sk_Selectionwindow(txtCommon.Item(4), ASQL, "LIST OF STATE", pms.G_Con, Combo9, 0)
            Call SK_Strvalidate(txtCommon.Item(4), txtCommon.Item(5), "StateCode", "statename", "StateMaster", pms.G_Con, "")
            If txtCommon.Item(5).Text <> "" Then
                Dim Cmd As New ADODB.Command
                Cmd.ActiveConnection = pms.G_Con
                Cmd.CommandText = "Update Party Set Statecode=? , [state]=? where pcode=?"
                Cmd.Parameters.Append(Cmd.CreateParameter("Statecode", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, txtCommon.Item(5).Text.Trim))
                Cmd.Parameters.Append(Cmd.CreateParameter("state", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, txtCommon.Item(4).Text.Trim))
                ' Val gives 0 for non-numeric Text99, so no party row would match a pcode of 0
                ' unless one exists.
                Cmd.Parameters.Append(Cmd.CreateParameter("pcode", ADODB.DataTypeEnum.adDouble, ADODB.ParameterDirectionEnum.adParamInput, , Val(Text99.Text.Trim)))
                Cmd.Execute()
                ' A state code equal to the one in Mytable1000 makes the supply intra-state.
                ' Label65 having any text makes it registered. For example, matching codes with an
                ' empty Label65 give "Un-Registered State Supply".
                If pms.Mytable1000.Fields("statecode").Value = txtCommon.Item(5).Text Then
                    Label3.Item(27).Text = "Intra-State Supply"
                    If Label65.Text <> "" Then
                        Label3.Item(13).Text = "Registered State Supply"
                    Else
                        Label3.Item(13).Text = "Un-Registered State Supply"

                    End If
                Else
                    Label3.Item(27).Text = "Inter-State Supply"
                    If Label65.Text <> "" Then
                        Label3.Item(13).Text = "Registered Inter-State Supply"
                    Else
                        Label3.Item(13).Text = "Un-Registered Inter-State Supply"

                    End If
                End If

            End If
        End If
        Index = Nothing
        ASQL = Nothing
    End Sub

    ''' <summary>
    ''' Bound to MouseHover; it always sets the tooltip on box 0, whichever box is hovered.
    ''' </summary>
    Private Sub txtCommon_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtCommon.MouseHover
        On Error Resume Next
        Dim KeywordF As String = String.Empty
        KeywordF = "State Name."
        Call ToolTip1.SetToolTip(txtCommon.Item(0), KeywordF)
        KeywordF = Nothing
    End Sub

    ''' <summary>
    ''' Box 4 must resolve to a StateMaster row or focus stays in it; every other index passes.
    ''' </summary>
    Private Sub txtCommon_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtCommon.Validating
        On Error Resume Next
        Dim Index As Integer = txtCommon.GetIndex(eventSender)
        If Index = 4 Then
            If Not (SK_Strvalidate(txtCommon.Item(4), txtCommon.Item(5), "StateCode", "statename", "StateMaster", pms.G_Con, "")) Then eventArgs.Cancel = True
        End If
        Index = Nothing
    End Sub
    Private Sub txtDisAmt_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtDisAmt.Enter
        On Error Resume Next
        Call TextSelect(txtDisAmt)
        ' The Enter call with True, False pairs with the Leave call with False, True; when Leave's
        ' call returns True, the total is not recomputed.
        Call pmsStopRepeatedExecutionDoubleType(txtDisAmt, True, False)
        txtDisAmt.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub txtDisAmt_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtDisAmt.KeyDown
        On Error Resume Next
        Dim KeywordR As Double
        Dim KeywordS As Double
        Dim KeywordTx As Double
        Dim KeywordTd As Double
        Dim KeywordC As Double
        Dim KeywordP As Double

        ' PageUp jumps back to the product box, PageDown runs Command1's click, and Up is handed
        ' to Keyb.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.PageUp Then TextPrd.Focus()

        If eventArgs.KeyCode = System.Windows.Forms.Keys.PageDown Then Command1_Click(Command1, New System.EventArgs())


        If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then Call Keyb(eventArgs)

        ' Shift+Space turns the percent typed here into an amount. The product of Text8 and Text23
        ' is reduced by Text32 percent, and the box value is taken as a percent of what remains.
        ' For example, 10, 50, 10% and 5 give 500 − 50 = 450, and 5% of that is 22.50.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Space And eventArgs.Shift Then
            KeywordP = Val(Text8.Text)

            KeywordR = Val(Text23.Text)



            KeywordS = Val(Text32.Text)
            KeywordTx = KeywordP * KeywordR * KeywordS / 100
            KeywordTd = KeywordP * KeywordR - KeywordTx
            KeywordC = Val(txtDisAmt.Text)
            ' The format keeps two decimals and at least one integer digit, e.g. 0.5 becomes 0.50.
            txtDisAmt.Text = Format(Val(KeywordTd * KeywordC / 100), "########0.00")
        End If
        KeywordP = Nothing
        KeywordR = Nothing
        KeywordS = Nothing
        KeywordTx = Nothing
        KeywordTd = Nothing
        KeywordC = Nothing
    End Sub
    Private Sub txtDisAmt_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtDisAmt.KeyPress
        On Error Resume Next
        ' The Enter key (code 13) is passed to KeyF.
        If Asc(eventArgs.KeyChar) = 13 Then Call KeyF(eventArgs)
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    Private Sub txtDisAmt_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtDisAmt.Leave
        On Error Resume Next
        txtDisAmt.BackColor = System.Drawing.Color.White
        ' When the paired check returns True, the handler returns early and the transfer-out total
        ' is not recalculated.
        If pmsStopRepeatedExecutionDoubleType(txtDisAmt, False, True) Then Exit Sub
        TransferOutCalTotal(Me)
    End Sub

    Private Sub txtDisAmt_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtDisAmt.Validating

        On Error Resume Next
        ' Empty text is allowed and stays empty; other non-numeric text cancels. Numbers are
        ' reformatted, e.g. "12.5" becomes "12.50".
        If Not IsNumeric(txtDisAmt.Text) Then
            If txtDisAmt.Text.Trim.Length > 0 Then
                eventArgs.Cancel = True
            End If
        Else
            txtDisAmt.Text = Format(Val(txtDisAmt.Text), "########0.00")


        End If
    End Sub
    Private Sub txtDiscCode_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtDiscCode.Enter
        On Error Resume Next

        Call TextSelect(txtDiscCode)
        txtDiscCode.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub txtDiscCode_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtDiscCode.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) = 13 Then
            ' Tag holds the index of the discount box to return to; an empty Tag gives index 0.
            txtDiscCommon.Item(CShort(Val(txtDiscCode.Tag))).Focus()
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub

    Private Sub txtDiscCode_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtDiscCode.KeyUp
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            ' Escape returns to the same box as Enter does.
            txtDiscCommon.Item(CShort(Val(txtDiscCode.Tag))).Focus()
        End If
    End Sub
    Private Sub txtDiscCode_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtDiscCode.Leave
        On Error Resume Next
        ' Zero or empty means no code, so nothing is stored.
        If Val(txtDiscCode.Text) = 0 Then Exit Sub
        ' Out-of-range codes put focus back here before anything is saved. WinForms raises Leave
        ' before Validating, so this check guards the database write below.
        If Val(txtDiscCode.Text) > 5 Or txtDiscCode.Text < 1 Then
            MsgBox("Please enter code number between  1 to 5") : txtDiscCode.Focus() : Exit Sub
        End If
        txtDiscCode.BackColor = System.Drawing.Color.White
        ' Delete then insert keeps a single MultiDiscConvCode row in parameter2. The value is
        ' stored as a number, e.g. "3" becomes 3.
        pms.G_Con.Execute("delete from parameter2 where FieldName1 = 'MultiDiscConvCode'")
        pms.G_Con.Execute("insert into parameter2 (FieldName1,FieldValue1) values ('MultiDiscConvCode'," & Val(txtDiscCode.Text) & ")")
    End Sub
    Private Sub txtDiscCode_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtDiscCode.Validating
        On Error Resume Next
        ' Uses the same 1 to 5 rule as Leave and lets zero or empty pass.
        If Val(txtDiscCode.Text) = 0 Then Exit Sub
        If Val(txtDiscCode.Text) > 5 Or txtDiscCode.Text < 1 Then
            MsgBox("Please enter code number between  1 To 5") : eventArgs.Cancel = True
        End If
    End Sub
    ' As Form3's (sale): the box loses its Enter colour, a percent box drops the tab stop Enter gave it and
    ' keeps only its number, and the combined discount (Text32) is worked out again from boxes 4 to 7.
    Private Sub txtDiscCommon_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtDiscCommon.Leave
        On Error Resume Next
        Dim Index As Short = txtDiscCommon.GetIndex(eventSender)
        txtDiscCommon.Item(Index).BackColor = System.Drawing.Color.White
        Select Case Index
            Case 4, 5, 6, 7
                If saleStopOnDiscount = False Then txtDiscCommon.Item(Index).TabStop = False
                If IsNumeric(txtDiscCommon.Item(Index).Text) Then txtDiscCommon.Item(Index).Text = Val(txtDiscCommon.Item(Index).Text).ToString
                ' Empty or non-numeric boxes count as 0 through Val, and the sale plan text
                ' chooses how the four values combine.
                Text32.Text = dmCalculateMultiDiscountBasedOnPlan(Me, txtSalePlan.Text, Val(txtDiscCommon(4).Text), Val(txtDiscCommon(5).Text), Val(txtDiscCommon(6).Text), Val(txtDiscCommon(7).Text))
        End Select
    End Sub

    ''' <summary>
    ''' Index 0 to 7 are selected and turned lime. Boxes 4 to 7 regain their tab stop unless
    ''' saleStopOnDiscount is set, and Leave removes it again. Boxes 0 to 3 save their numeric value
    ''' in Tag on entry, e.g. "12abc" stores 12.
    ''' </summary>
    Private Sub txtDiscCommon_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtDiscCommon.Enter
        On Error Resume Next
        Dim Index As Short = txtDiscCommon.GetIndex(eventSender)
        txtDiscCommon.Item(Index).SelectAll()

        Select Case Index
            Case 0, 1, 2, 3, 4, 5, 6, 7
                txtDiscCommon.Item(Index).SelectAll()
                txtDiscCommon.Item(Index).BackColor = System.Drawing.Color.Lime
        End Select
        Select Case Index
            Case 4, 5, 6, 7
                If saleStopOnDiscount = False Then txtDiscCommon.Item(Index).TabStop = True
                txtDiscCommon.Item(Index).SelectAll()
                txtDiscCommon.Item(Index).BackColor = System.Drawing.Color.Lime
        End Select
        Select Case Index
            Case 0, 1, 2, 3
                txtDiscCommon.Item(Index).Tag = Val(txtDiscCommon.Item(Index).Text)
        End Select
    End Sub
End Class
