' Handles a return-entry form: it validates and stacks return lines, opens order or pack details
' from a grid, shows a saved currency box, and maps function keys to helper routines.
' Command9_Click checks the entry fields in a fixed order. Each accepted line goes into one item
' per parallel list box, running totals are updated, and the inputs are cleared for the next line.
' The Activated, KeyDown, KeyUp and Click handlers reset shared flags and call
' Sk_RevalidateProdSelection. UpdateCurrencyBoxButtonVisibility decides whether btnViewCurrencyBox
' can be used, based on Mytable328 and the payment mode in Combo9.
Partial Class Form1101
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    Public Sub Command9_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command9.Click

        ' Any failing statement is skipped and execution continues with the next line, so a failed
        ' conversion does not stop the handler.
        On Error Resume Next
        Dim dblamnt As Double
        Dim lnCount As Integer
        Dim TmpPos As Integer
        Dim I As Integer
        Dim FrmType As String = ""
        ToutReturnCalAdd(Me, FrmType)
        Dim maxpos As Integer
        ' The checks run top to bottom. The first empty or non-positive field shows a message,
        ' takes focus and ends the handler without adding anything.
        If Combo13.Text.Trim.Length <= 0 Then
            MsgBox("Please Decide The Product Status First")
            Combo13.Focus()
            GoTo Out
        ElseIf Combo8.Text.Trim.Length <= 0 Then
            MsgBox("Please Select The Product First")
            Combo8.Focus()
            GoTo Out
        ElseIf Combo14.Text.Trim.Length <= 0 Then
            MsgBox("Please Select The Tax Plan First")
            Combo14.Focus()
            GoTo Out
        ElseIf ((GetParameterDataTable("godown", False, 0)) = True) AndAlso (Combo16.Text.Trim.Length <= 0) Then
            MsgBox("Please Select The Godown")
            Combo16.Focus()
            Exit Sub
        ElseIf Val(Text76.Text) <= 0 Then
            MsgBox("Please Enter the Rate First")
            Text76.Focus()
            GoTo Out
        ElseIf Val(Text74.Text) <= 0 And Val(Text58.Text) <= 0 Then
            MsgBox("Please Enter the Quantity First")
            Text74.Focus()
            GoTo Out
        ElseIf Text71.Text.Trim.Length <= 0 Then
            MsgBox("Please Enter the Batch No. First")
            Text71.Focus()
            GoTo Out
        Else
            ' Text67 counts accepted lines, and the three totals grow by this line's values.
            Text67.Text = (Val(Text67.Text) + 1).ToString
            Text63.Text = Format(Val(Text63.Text) + Val(Text68.Text), "########0.00")
            Text66.Text = Format(Val(Text66.Text) + Val(Text69.Text), "########0.00")
            Text65.Text = Format(Val(Text65.Text) + Val(Text73.Text), "########0.00")
            ' Net equals Text63 plus Text66 minus Text65. For example, 100.00 + 12.00 - 5.00 gives
            ' 107.00, written with two decimals.
            dblamnt = Val(Text63.Text) + Val(Text66.Text) - Val(Text65.Text)
            Text64.Text = Format(dblamnt, "########0.00")
            ' Every accepted line adds exactly one item to each list, so index i in all lists
            ' describes the same line. Any change here must keep the lists aligned.
            List36.Items.Add(Combo8.Text)
            List32.Items.Add(CStr(Val(Text74.Text)))
            List40.Items.Add(CStr(Val(Text58.Text)))
            List27.Items.Add(Format(Val(Text69.Text), "########0.00"))
            List25.Items.Add(Combo14.Text)
            List21.Items.Add(Combo16.Text)
            List37.Items.Add(Combo13.Text)
            List26.Items.Add(Format(Val(Text68.Text), "########0.00"))
            List24.Items.Add(Text61.Text)
            List33.Items.Add(Format(Val(Text75.Text), "########0.00"))
            ' An unfilled "##/####" mask reduces to "/" once spaces are removed, so an empty
            ' expiry is stored. Otherwise the text goes through CDate and is stored as month/year.
            If MaskEdBox1.Text.Replace(" ", "") = "/" Then
                List30.Items.Add("")
            Else
                List30.Items.Add(Format(CDate(MaskEdBox1.Text), "MM/yyyy"))
            End If
            List34.Items.Add(Format(Val(Text76.Text), "########0.00"))
            List35.Items.Add(Text77.Text)
            List31.Items.Add(LTrim(RTrim(Text71.Text)))
            List38.Items.Add(Format(Val(Text62.Text), "########0.00"))
            List29.Items.Add(Format(Val(Text73.Text), "########0.00"))
            List28.Items.Add(Format(Val(Text72.Text), "########0.00"))
            List39.Items.Add((Text60.Text))
            lstSalesMan.Items.Add(txtSalesReturnSalesMan.Text)
            lnCount = List36.Items.Count
            ' The position defaults to the new line count. For example, the third line added gets
            ' 3.
            TmpPos = lnCount
            ' In Accept mode the position is the line count. In Modify mode it is TxtToutReturnpos
            ' when filled, otherwise one more than the largest stored position. For example,
            ' stored 1, 2 and 5 gives 6.
            If Command2.Text = "&Accept" Then
                ListboxReturnpos.Items.Add(lnCount)
            ElseIf Command2.Text = "&Modify" Then
                If TxtToutReturnpos.Text <> "" Then
                    TmpPos = (TxtToutReturnpos.Text)
                    ListboxReturnpos.Items.Add(TmpPos)
                Else
                    For I = 0 To ListboxReturnpos.Items.Count - 1
                        If maxpos < Val(ListboxReturnpos.Items(I)) Then
                            maxpos = Val(ListboxReturnpos.Items(I))
                        End If
                    Next
                    ListboxReturnpos.Text = maxpos
                    maxpos = maxpos + 1
                    TmpPos = maxpos
                    ListboxReturnpos.Items.Add(maxpos)
                End If
            End If
            TxtToutReturnpos.Text = ""
            Combo8.Text = ""
            Text74.Text = ""
            Text58.Text = ""
            Text69.Text = ""
            Combo14.Text = ""
            Combo16.Text = ""
            Combo13.Text = ""
            Text69.Text = ""
            Text75.Text = ""
            ' The mask is removed before the text is cleared and then reapplied, so the box
            ' empties and is ready for a new "##/####" entry.
            MaskEdBox1.Mask = ""
            MaskEdBox1.Text = ""
            MaskEdBox1.Mask = "##/####"
            Text76.Text = ""
            Text77.Text = ""
            Text71.Text = ""
            Text68.Text = ""
            Text61.Text = ""
            Text72.Text = ""
            Text73.Text = ""
            Text62.Text = ""
            Text60.Text = ""
            txtSalesReturnSalesMan.Text = ""
            txtSalesManCode.Text = ""
            TxtToutReturnpos.Text = ""
            ' Focus returns to Combo13, the first field the checks require.
            Combo13.Focus()
            dblamnt = 0
        End If
out:
    End Sub
    ''' <summary>
    ''' Acts only on grid index 1. A clicked cell containing "ORD" loads order details, and "PACK"
    ''' loads pack details. "ORD" is tested first, so a cell with both text values takes the order
    ''' path.
    ''' </summary>
    Private Sub FLX1_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles FLX1.DblClick

        On Error Resume Next
        Dim Index As Integer = FLX1.GetIndex(eventSender)
        Dim chk As Integer
        Dim i, j As Integer
        Dim Strng$ = ""
        Dim instr1 As Integer
        If Index = 1 Then
            Strng = ""
            i = FLX1.Item(1).Row
            j = FLX1.Item(1).Col
            Strng = FLX1.Item(1).TextMatrix(i, j)
            instr1 = 0
            instr1 = InStr(Strng, "ALL")
            If InStr(Strng, "ORD") > 0 Then
                ' chk is 1 when Combo9 reads CASH in any case and 2 otherwise. It is passed to the
                ' detail loader with the party code from TextParty and Text6 reformatted as
                ' dd/MM/yyyy.
                If Combo9.Text.Trim.ToUpper = "CASH" Then
                    chk = 1
                Else
                    chk = 2
                End If
                TextOrd.Text = Sk_GetPartyOrderDetail_100710_Grid(Me, asGetTOUTPartyCode((TextParty.Text)), Format(CDate(Text6.Text), "dd/MM/yyyy"), chk, Text20, Text12, Text40, Text4, Text52, Text14, ListGrid, "SALE", Combo17, 1, Combo25.Text, Nothing, Nothing)
            ElseIf InStr(Strng, "PACK") > 0 Then
                If Combo9.Text.Trim.ToUpper = "CASH" Then
                    chk = 1
                Else
                    chk = 2
                End If
                P_GetPartyPackDetail_210511_Grid(Me, asGetTOUTPartyCode((TextParty.Text)), Format(CDate(Text6.Text), "dd/MM/yyyy"), chk, Text20, Text12, Text40, Text4, Text52, Text14, ListGrid, ConvGrid, Text5, "TOUT", 1, Nothing)
            End If
        End If
        Index = 0
        chk = Nothing
        i = Nothing
        j = Nothing
        Strng = Nothing
        instr1 = Nothing
    End Sub
    ''' <summary>
    ''' Runs each time the form becomes active. It resets lval, Check9 and PartyChBox, then
    ''' recalculates the currency box button.
    ''' </summary>
    Private Sub Form1101_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated
        On Error Resume Next
        lval = 0
        Check9.CheckState = System.Windows.Forms.CheckState.Unchecked
        PartyChBox = False
        UpdateCurrencyBoxButtonVisibility()
    End Sub
    Private Sub Form1101_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Click
        On Error Resume Next
        Sk_RevalidateProdSelection(Me, TextPrd, Check8)
    End Sub
    ''' <summary>
    ''' Opens the currency box only after three gates pass: Command2 reads Modify (ampersand
    ''' removed, case ignored), Combo9 reads Cash, and RsCollectionDetail has rows for this invoice.
    ''' An exception is logged with the method and form names instead of being shown.
    ''' </summary>
    Private Sub btnViewCurrencyBox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnViewCurrencyBox.Click
        Try
            If Not String.Equals(Command2.Text.Replace("&", "").Trim(), "Modify", StringComparison.OrdinalIgnoreCase) Then
                MsgBox("Currency Box can be viewed only in Modify mode.", MsgBoxStyle.Information, "Currency Box")
                Exit Sub
            End If
            If Not String.Equals(Combo9.Text.Trim(), "Cash", StringComparison.OrdinalIgnoreCase) Then
                MsgBox("Currency Box is available only for Cash invoices.", MsgBoxStyle.Information, "Currency Box")
                Exit Sub
            End If

            ' Single quotes in the invoice number are doubled so the value stays inside the SQL
            ' string literal. Invtype is matched in upper case against 'TOUT'.
            Dim PaymentTable As DataTable = pmsFillDataTable("SELECT CAmount FROM RsCollectionDetail WHERE Invno='" & Text5.Text.Trim.Replace("'", "''") & "' AND UCASE(Invtype)='TOUT'", G_Con.ConnectionString)
            If PaymentTable.Rows.Count = 0 Then
                MsgBox("No payment detail is saved for this invoice.", MsgBoxStyle.Information, "Currency Box")
                Exit Sub
            End If

            Dim PaymentAmount As Double = 0
            Dim ObjCurrencyBox As New SK_ModInvAmnt
            PaymentAmount = ObjCurrencyBox.pmsShowCurrencyBox(G_Con, Trim(Text5.Text), Val(Text14.Text), Mytable328.Fields("showCurrencyBox").Value, "TOUT", PaymentAmount, asToutPartyCode(TextParty.Text), txtMobileNo.Text, False, 0, 0, "", True)
        Catch ex As Exception
            GlobalErrorHandler.LogMessage("btnViewCurrencyBox_Click failed: " & ex.Message, "btnViewCurrencyBox_Click", Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' The button starts hidden. It is shown only when Mytable328 exists, its showCurrencyBox field
    ''' is above zero and Combo9 reads CASH. Enabled always follows Visible.
    ''' </summary>
    Private Sub UpdateCurrencyBoxButtonVisibility()
        On Error Resume Next
        btnViewCurrencyBox.Visible = False
        If Mytable328 Is Nothing Then Exit Sub

        btnViewCurrencyBox.Visible = (Val(Mytable328.Fields("showCurrencyBox").Value) > 0) AndAlso _
            String.Equals(Combo9.Text.Trim(), "CASH", StringComparison.OrdinalIgnoreCase)
        btnViewCurrencyBox.Enabled = btnViewCurrencyBox.Visible
    End Sub
    Private Sub Form1101_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        On Error Resume Next
        ' F1 without Ctrl opens help for this form.
        If eventArgs.Control = False And eventArgs.KeyCode = System.Windows.Forms.Keys.F1 Then GlobalHelpLauncher.ShowCurrentHelp(Me)

        Dim dblF10 As Double

        ' Shift+F5 disables Frame5 and Shape3 item 8 and shows Frame7 at 618,200. Escape without
        ' Shift reverses this.
        If eventArgs.Shift And eventArgs.KeyCode = System.Windows.Forms.Keys.F5 Then 'shift-F5 (Rate Differences)
            Frame5.Enabled = False
            Shape3.Item(8).Enabled = False
            Frame7.Left = 618
            Frame7.Top = 200
            Frame7.Visible = True
            Check1.Focus()
        ElseIf eventArgs.KeyCode = System.Windows.Forms.Keys.F5 And Not eventArgs.Control And Not eventArgs.Alt And Not eventArgs.Shift Then
            dblF10 = 0
            ' When the lock list contains "T-OUT", no call is made and dblF10 stays 0.
            If Not getF5ReturnLock().Contains("T-OUT") Then
                dblF10 = PmsCallReturnF5(Me, frmToutF5, Text5.Text, Val(TextParty.AccessibleDescription), "TOUT", Combo9.Text.Trim, TextParty.Text.Trim, Command2.Text, Text6.Text, "", txtCommon(5).Text)
            End If
            ' The result is stored negated. For example, 250 becomes "-250.00", and a locked call
            ' gives "0.00".
            Text31.Text = Format(Val(dblF10) * -1, "########0.00")
        End If

        If eventArgs.KeyCode = System.Windows.Forms.Keys.F8 And eventArgs.Control = False Then
            ' Margin display runs only when saleprofitcontrol is 1 or 2. Plain F8 uses the full
            ' view and Ctrl+F8 the short view.
            If GetParameterDataTable("saleprofitcontrol", False, 0) = 1 Or GetParameterDataTable("saleprofitcontrol", False, 0) = 2 Then
                MarginOnBill(Me, frmToutF5)
            End If
        End If

        If eventArgs.KeyCode = System.Windows.Forms.Keys.F8 And eventArgs.Control = True Then
            If GetParameterDataTable("saleprofitcontrol", False, 0) = 1 Or GetParameterDataTable("saleprofitcontrol", False, 0) = 2 Then
                MarginOnBillShort(Me, frmToutF5)
            End If
        ElseIf eventArgs.KeyCode = Keys.F4 Then
            ' F4 toggles the information panel. It loads it when Frame10 is hidden and otherwise
            ' hides Frame10, bringing PmsSaleQuantityF2F3 to the front if it is open.
            If Not Frame10.Visible = True Then
                TransferOutHotInformation(Me)
                If PmsSaleQuantityF2F3.Visible = True Then
                    PmsSaleQuantityF2F3.BringToFront()
                End If
            ElseIf Frame10.Visible = True Then
                Frame10.Visible = False
            End If
        ElseIf eventArgs.Alt And (eventArgs.KeyCode = System.Windows.Forms.Keys.R Or eventArgs.KeyCode = System.Windows.Forms.Keys.F3) Then
            ' Alt+R and Alt+F3 return before product revalidation and Escape handling.
            Exit Sub
        End If

        Sk_RevalidateProdSelection(Me, TextPrd, Check8)

        ' Escape without Ctrl hides Frame8 and moves focus to Text1. Without Shift it also closes
        ' Frame7, moves it to 765,265 and re-enables Frame5.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape And Not eventArgs.Control Then
            If Frame8.Visible = True Then
                Frame8.Visible = False
                Text1.Focus()
            End If
        End If

        If (eventArgs.Shift = False) Then
            If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
                If Frame7.Visible = True Then
                    Frame7.Visible = False
                    Frame5.Enabled = True
                    Shape3.Item(8).Enabled = True
                    Frame7.Left = 765
                    Frame7.Top = 265
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' PartyChBox stays set only while TextParty has focus. If ActiveControl is Nothing, the
    ''' comparison fails and is skipped.
    ''' </summary>
    Private Sub Form1101_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp

        On Error Resume Next
        Sk_RevalidateProdSelection(Me, TextPrd, Check8)
        If Me.ActiveControl.Name <> TextParty.Name Then
            PartyChBox = False
        End If

    End Sub
    ''' <summary>
    ''' Sizes the form to MDIForm1, prepares discount, unit and display settings from parameters,
    ''' and stores key hints in Me.Tag.
    ''' </summary>
    Private Sub Form1101_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        On Error Resume Next
        Dim strHelp, strPopupHelp, strCommand, strYesKey, strNoKey As String
        Dim strscheme As String
        p_cl = My.Computer.Name.ToString
        asCheckSchemeOnLostFocus = True
        ConvGrid.Visible = False

        Me.Width = pms.MDIForm1.Width
        Me.Height = pms.MDIForm1.Height
        Me.Top = pms.MDIForm1.Top
        Me.Left = pms.MDIForm1.Left
        ' With CausesValidation off, clicking Command3 does not raise validation on the focused
        ' control.
        Command3.CausesValidation = False
        Frame11.Left = 1
        Frame11.Top = 195
        dmUseLevelOfMultiDiscount_TOUT(Me)

        P_PrdCount = 0
        asShowComapnyWiseProductInInvoiceMethod()

        Check9.CheckState = System.Windows.Forms.CheckState.Unchecked

        strCommand = "Sales Return" & ":" & "{F5}" & ":" & "Form1101"
        strNoKey = "CNote Adj." & ":" & "{F3}" & ":" & "textparty"
        strYesKey = "Party Ledger" & ":" & "^e" & ":" & "textparty"
        strscheme = "Party Outs." & ":" & "^d" & ":" & "textparty"

        strPopupHelp = "V.V.I " & ":" & "{F4}" & ":" & "form1101"
        ' Each hint is "label:key:control", and hints are joined by "::".
        Me.Tag = strCommand & "::" & strNoKey & "::" & strYesKey & "::" & strscheme & "::" & strPopupHelp
        pmsFrmOtherInfoTout.lblOtherInfoType.Text = "TOUT"
        asLastInvGross.asShowLastFinishedInvoiceAndGross(G_Con.ConnectionString, FLX1.Item(2), "TOUT", LoginOperator, True)
        asResizeForm(Me, False, 0, 0)
        ' A non-zero multidiscount parameter makes Text32 read-only.
        If GetParameterDataTable("multidiscount", False, 0) <> 0 Then Text32.ReadOnly = True Else Text32.ReadOnly = False

        Dim Row() As DataRow
        Row = GetParameter2DataTable("fieldname1='USECOMPOUNDUNIT'", False, 0, False)
        ' useMultiUnit changes only when a USECOMPOUNDUNIT row exists. It then takes that row's
        ' FieldValue1 as a number.
        If Row.Length > 0 Then useMultiUnit = Val(Row(0).Item("FieldValue1").ToString)
        calculateDiscountOnMRPAlert()
        Me.BackColor = Color.FromArgb(255, 224, 192)
        asRefreshToutRetailBillSeriesFlag()
        asSetPatientInfoVisibilityForTOUT()
        strHelp = Nothing
        strPopupHelp = Nothing
        strCommand = Nothing
        strYesKey = Nothing
        strNoKey = Nothing
        strscheme = Nothing

    End Sub

#End Region
End Class
