' Event handlers for a stock-hold entry screen: they check and add item lines, save or delete the
' hold, and show which button has focus. Command1_Click validates the line fields and, when the
' Parameter table disallows negative billing, compares the requested quantity with stock. It then
' writes the line into ListGrid and clears the inputs for the next item. Command2_Click confirms,
' saves or deletes the whole hold through HoldAdd or HoldDelete, logs the action and replaces the
' additional-info dialog. Command2's caption, "&Accept" or "&Modify", is shared state that also
' drives the stock and row-position logic in Command1_Click.
Imports CrystalDecisions.Shared
Imports PmsCommonNet4
Imports PHARMA.PRT_Kit
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Friend Class Form3107
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Labels the shared additional-info dialog "HOLD" and shows it modally; Command2_Click passes
    ''' this same instance to HoldAdd and then replaces it, so whatever is entered here is saved
    ''' with the hold.
    ''' </summary>
    Private Sub cmdAddlInfo_Click(sender As Object, e As EventArgs) Handles cmdAddlInfo.Click
        On Error Resume Next
        cmdAddlInfo.TabStop = True
        pmsFrmOtherInfohold.lblOtherInfoType.Text = "HOLD"
        pmsFrmOtherInfohold.ShowDialog()
        ' Runs only after the modal dialog has closed.
        pmsFrmOtherInfohold.Text1.Focus()
    End Sub

    ''' <summary>
    ''' Red marks the focused button; the Leave handler restores lime.
    ''' </summary>
    Private Sub cmdAddlInfo_Enter(sender As Object, e As EventArgs) Handles cmdAddlInfo.Enter
        On Error Resume Next
        cmdAddlInfo.BackColor = Color.Red
    End Sub

    Private Sub cmdAddlInfo_Leave(sender As Object, e As EventArgs) Handles cmdAddlInfo.Leave
        On Error Resume Next
        cmdAddlInfo.BackColor = Color.Lime
    End Sub

    Private Sub Command1_MouseDown(sender As Object, e As MouseEventArgs) Handles Command1.MouseDown
        On Error Resume Next
        ' Forwards the click to the form's own MouseDown handler, scaling the button value and
        ' converting the coordinates through the VB6 compatibility helpers with fixed scale
        ' arguments, so pressing a button acts like pressing the form.
        Form3107_MouseDown(Me, New MouseEventArgs(e.Button * &H100000, 0, CInt(VB6.ToPixelsUserX(e.X, 500, 2.87503E+09, 808)), CInt(VB6.ToPixelsUserHeight(e.Y, 35413, 443)), 0))
    End Sub
    Private Sub Command2_MouseDown(sender As Object, e As MouseEventArgs) Handles Command2.MouseDown
        On Error Resume Next
        Form3107_MouseDown(Me, New MouseEventArgs(e.Button * &H100000, 0, CInt(VB6.ToPixelsUserX(e.X, 500, 2.87503E+09, 808)), CInt(VB6.ToPixelsUserHeight(e.Y, 35413, 443)), 0))
    End Sub

    Private Sub Command3_MouseDown(sender As Object, e As MouseEventArgs) Handles Command3.MouseDown
        On Error Resume Next
        Form3107_MouseDown(Me, New MouseEventArgs(e.Button * &H100000, 0, CInt(VB6.ToPixelsUserX(e.X, 500, 2.87503E+09, 808)), CInt(VB6.ToPixelsUserHeight(e.Y, 35413, 443)), 0))
    End Sub

    ''' <summary>
    ''' A single handler serves both Command4 and Command7.
    ''' </summary>
    Private Sub Command4_MouseDown(sender As Object, e As MouseEventArgs) Handles Command4.MouseDown, Command7.MouseDown
        On Error Resume Next
        Form3107_MouseDown(Me, New MouseEventArgs(e.Button * &H100000, 0, CInt(VB6.ToPixelsUserX(e.X, 500, 2.87503E+09, 808)), CInt(VB6.ToPixelsUserHeight(e.Y, 35413, 443)), 0))
    End Sub

    ''' <summary>
    ''' Sets the ProductCre flag and hands the TextPrd control to pms.globalPrdCtr before invoking
    ''' the product entry menu handler directly, so the product screen opens with a reference to
    ''' this form's product box.
    ''' </summary>
    Private Sub Command6_Click(sender As Object, e As EventArgs) Handles Command6.Click
        On Error Resume Next
        pms.ProductCre = 1
        pms.globalPrdCtr = TextPrd
        pms.MDIForm1.mnuprdent_Click(Nothing, New EventArgs())
    End Sub

    Private Sub Command6_Enter(sender As Object, e As EventArgs) Handles Command6.Enter
        On Error Resume Next
        Command6.BackColor = Color.Red
    End Sub

    Private Sub Command6_Leave(sender As Object, e As EventArgs) Handles Command6.Leave
        On Error Resume Next
        Command6.BackColor = Color.Lime
    End Sub

    Private Sub Command6_MouseDown(sender As Object, e As MouseEventArgs) Handles Command6.MouseDown
        On Error Resume Next
        Form3107_MouseDown(Me, New MouseEventArgs(e.Button * &H100000, 0, CInt(VB6.ToPixelsUserX(e.X, 500, 2.87503E+09, 808)), CInt(VB6.ToPixelsUserHeight(e.Y, 35413, 443)), 0))
    End Sub

    ''' <summary>
    ''' Gives the conversion Main object the shared connection and Mytable328, then passes a
    ''' pmsgodownmaster instance to SK_MasterForm with Command7 as the calling control.
    ''' </summary>
    Private Sub Command7_Click(sender As Object, e As EventArgs) Handles Command7.Click
        On Error Resume Next
        Dim ConMaster As New PmsConversionNet4.Main
        ConMaster.G_conJK = pms.G_Con
        ConMaster.Mytable328JK = pms.Mytable328
        Dim ClsSelMaster As New PmsConversionNet4.pmsgodownmaster
        SK_G_Mod_Globalfunction.SK_MasterForm(Command7, ClsSelMaster, 1)
    End Sub

    Private Sub Check1_KeyUp(sender As Object, e As KeyEventArgs) Handles Check1.KeyUp
        On Error Resume Next
        ' Shift+Escape closes Frame7, re-enables Frame2 and Frame5 and returns focus to Command2;
        ' Check2 handles the key the same way.
        If e.KeyCode = Keys.Escape And e.Shift Then
            Frame2.Enabled = True
            Frame7.Visible = False
            Command2.Focus()
            Frame5.Enabled = True
        End If

    End Sub

    Private Sub Check2_KeyUp(sender As Object, e As KeyEventArgs) Handles Check2.KeyUp
        On Error Resume Next
        If e.KeyCode = Keys.Escape And e.Shift Then
            Frame2.Enabled = True
            Frame5.Enabled = True
            Frame7.Visible = False
            Command2.Focus()


        End If
    End Sub

    ''' <summary>
    ''' Adds one item line to ListGrid, or overwrites one. An empty Text11 appends a new row, and
    ''' otherwise Text11 holds the index of the row to replace.
    ''' </summary>
    Public Sub Command1_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles Command1.Click
        On Error Resume Next
        Dim Index, iOpBal, i, J, J1 As Integer
        Dim pub_err, mycod, MyBatch, RowBname, RowBno, RowPrdCD As String
        Dim RowIndex As Double
        Dim st, pbatch, text_51, MyFld1, outsiteval As String
        Dim MnRv5, MyRws, UsageCheck As Double
        Dim selctadd As String = String.Empty
        Dim RsStock, rsHoldDetail, RsTSt, rsParam As New ADODB.Recordset
        If rsParam.State = 1 Then rsParam.Close()
        selctadd = "Select * from Parameter"
        ' The Parameter recordset is read only for its negativebilling flag further down.
        rsParam.Open(selctadd, pms.G_Con, ADODB.CursorTypeEnum.adOpenDynamic)
        Check9.CheckState = System.Windows.Forms.CheckState.Unchecked
        ' Product, a non-zero total of quantity plus free quantity, and batch are required. The
        ' two rate checks only warn: with Text23 "5" and Text8 "0" the message "Rate Zero" appears
        ' and the line is still added.
        If TextPrd.Text = "" Then
            MsgBox("Product Column Can not be Blank")
            TextPrd.Focus()
            Exit Sub
        End If

        If Val(Text23.Text) + Val(Text19.Text) = 0 Then
            MsgBox("Quantity Column Can not be Zero")
            Text23.Focus()
            Exit Sub
        End If
        If Text13.Text = "" Then
            MsgBox("Please Enter The Batch No.")
            Text13.Focus()
            Exit Sub
        End If
        If Text23.Text.Length <> 0 Then
            If Not Text8.Text.Length > 0 Then
                MsgBox("Rate  Zero")
            End If
        End If
        If Val(Text23.Text) <> 0 Then
            If Val(Text8.Text) <= 0 Then
                MsgBox("Rate Zero")
            End If
        End If
        ' Godown is mandatory only when the "godown" parameter is on.
        If GetParameterDataTable("godown", False, 0) = True Then
            If Text7.Text.Trim.Length = 0 Then
                MsgBox("Please Select The Godown")
                Text7.Focus()
                Exit Sub
            End If
        End If
        HoldCalTotal(Me)

        ' Stock is checked only when negative billing is disallowed.
        If rsParam.Fields("negativebilling").Value = False Then
            RowPrdCD = TextPrd.Text
            If RowPrdCD = "" Then Exit Sub
            RowBname = TextPrd.AccessibleDescription
            pbatch = Text13.Text.Trim
            Dim ItemRateNew As Double = Val(Text23.Text) + Val(Text19.Text)
            If RsStock.State = 1 Then RsStock.Close()
            ' Stock is looked up by the product number in TextPrd.AccessibleDescription and the
            ' batch. Str adds a leading space to positive numbers, which LTrim removes, and single
            ' quotes in the batch are doubled.
            selctadd = "select stock.* from stock where (pno1=" & LTrim(Str(Val(RowBname))) & " and batchno='" & Replace(pbatch, "'", "''") & "')"
            RsStock.Open(selctadd, pms.G_Con, ADODB.CursorTypeEnum.adOpenDynamic)


            ' In Modify mode, the quantity plus free quantity already stored in holddetail for
            ' this hold number (Text5), product and batch is added to the stock quantity before
            ' the comparison.
            If Command2.Text = "&Modify" Then
                MyRws = Val(Text5.Text)
                If rsHoldDetail.State = 1 Then rsHoldDetail.Close()
                MyFld1 = "select sum(quantity+freequantity) as qas1 from holddetail where ((pno1=" & LTrim(Str(Val(RowBname))) & " and batchno='" & Replace(pbatch, "'", "''") & "') and invno=" & LTrim(MyRws) & ")"

                rsHoldDetail.Open(MyFld1, pms.G_Con, ADODB.CursorTypeEnum.adOpenDynamic)

                If Not IsDBNull(rsHoldDetail.Fields("qas1").Value) Then UsageCheck = CDbl(rsHoldDetail.Fields("qas1").Value)

            Else
                UsageCheck = 0
            End If
            ' AvlStk is rounded to two decimals. Example: stock 8 with 2 already held gives 10; a
            ' request of 12 fails, and Text23 becomes 10, or "10.5" if AvlStk were 10.5.
            Dim AvlStk As Double = CDbl(RsStock.Fields("quantity").Value) + UsageCheck
            AvlStk = CDbl(Format(Val(AvlStk), "########0.00"))
            If AvlStk < ItemRateNew Then
                MsgBox("Negative Billing !!!!!")
                If Int(AvlStk) = AvlStk Then
                    Text23.Text = AvlStk
                Else
                    Text23.Text = Format(Val(AvlStk), "########0.0")
                End If
                Text23.Focus()
                Exit Sub
            End If

            Dim eIndex As Integer = ListGrid.Rows - 1
            Dim MyCr As Integer = ListGrid.Rows - 1
            Dim MyDr, oldQty As Double
            oldQty = 0
            While (MyDr < MyCr)
                ListGrid.Row = MyDr
                mycod = ListGrid.get_TextMatrix(eIndex, 0)
                RowPrdCD = Val(TextPrd.AccessibleDescription)
                RowBno = ListGrid.get_TextMatrix(eIndex, 2)
                If RowBname = RowPrdCD And pbatch = RowBno Then
                    oldQty += Val(ListGrid.get_TextMatrix(eIndex, 5)) + Val(ListGrid.get_TextMatrix(eIndex, 6))
                End If

                MyDr = MyDr + 1
            End While
            ' A second comparison also counts oldQty gathered from the grid. With AvlStk 10 and
            ' oldQty 4, Text23 is reset to 6.
            If AvlStk < ItemRateNew + oldQty Then
                MsgBox("Negative Billing")
                Text23.Text = AvlStk - oldQty : Text23.Focus() : Exit Sub
            End If

        End If
        Dim Cap As String
        If Text11.Text = "" Then
            Index = ListGrid.Rows - 1
            Index = Index + 1
            ListGrid.Rows = ListGrid.Rows + 1
        Else
            Index = Val(Text11.Text)
        End If
        ' Text20 counts the lines added, and Text12 accumulates the line amount: "100.00" plus
        ' Text9 "25.5" gives "125.50".
        Text20.Text = CStr(Val(Text20.Text) + 1)
        Text12.Text = Format(Val(Text12.Text) + Val(Text9.Text), "########0.00")
        ' Grid columns: 0 product, 1 Text51, 2 batch, 3 date, 4 Text43, 5 quantity, 6 free
        ' quantity, 7 rate, 8 amount, 9 godown, 10 Text70, 11 Text1, 12 product position.
        ListGrid.set_TextMatrix(Index, 0, TextPrd.Text)
        ListGrid.set_TextMatrix(Index, 10, Text70.Text)
        ListGrid.set_TextMatrix(Index, 6, CStr(Val(Text19.Text)))
        ListGrid.set_TextMatrix(Index, 2, Text13.Text.Trim)
        ListGrid.set_TextMatrix(Index, 5, CStr(Val(Text23.Text)))
        ListGrid.set_TextMatrix(Index, 9, Text7.Text)
        ListGrid.set_TextMatrix(Index, 7, CStr(Val(Text8.Text)))
        ListGrid.set_TextMatrix(Index, 8, Format(Val(Text9.Text), "########0.00"))
        ' Column 3 is written only for a valid date, so on an overwritten row an invalid entry
        ' leaves the old cell text in place.
        If IsDate(Text21.Text) = True Then ListGrid.set_TextMatrix(Index, 3, Text21.Text)
        ListGrid.set_TextMatrix(Index, 11, Text1.Text)
        ListGrid.set_TextMatrix(Index, 4, Format(Val(Text43.Text), "########0.00"))
        ListGrid.set_TextMatrix(Index, 1, Text51.Text)

        Dim PrdRow As Integer = Index


        ' Column 12 holds the product position. Accept stores the row index. Modify uses
        ' txtProdPos when it is set, otherwise the previous row's position plus one: if row 3
        ' holds 3, row 4 gets 4.
        If Command2.Text = "&Accept" Then
            ListGrid.set_TextMatrix(Index, 12, Index)
        ElseIf Command2.Text = "&Modify" Then
            If txtProdPos.Text <> "" Then
                PrdRow = txtProdPos.Text
                ListGrid.set_TextMatrix(Index, 12, PrdRow)
            Else
                Dim xprw As Integer = Index - 1
                PrdRow = ListGrid.get_TextMatrix(xprw, 12)
                PrdRow = PrdRow + 1
                ListGrid.set_TextMatrix(Index, 12, PrdRow)
            End If
        End If
        ' Cleared here so a position from txtProdPos applies to this one line only.
        txtProdPos.Text = ""

        ' For sector 5 or multi-unit use, the units are recorded in dtMUnitHold under product,
        ' batch and PrdRow, and tab-strip text is appended to the quantity and free columns. This
        ' must run before Text13 is cleared because it reads the batch from it.
        If pms.sectorId = 5 Or useMultiUnit = 1 Then
            Dim pmsclsmultiUnit As New pmsClsMultiUnit_UC
            Call pmsclsmultiUnit.dmAddMultiUnit(PmsUCMultiUnit1, dtMUnitHold, Val(TextPrd.AccessibleDescription), Text13.Text, PrdRow, lblPack.Text, "Q")
            Dim tabstr As String = String.Empty
            tabstr = pmsclsmultiUnit.getTabStripQtyInfo(dtMUnitHold, Val(TextPrd.AccessibleDescription), Text13.Text, PrdRow, "Q")
            ListGrid.set_TextMatrix(Index, 5, Val(Text23.Text) & tabstr)
            tabstr = pmsclsmultiUnit.getTabStripQtyInfo(dtMUnitHold, Val(TextPrd.AccessibleDescription), Text13.Text, PrdRow, "F")
            ListGrid.set_TextMatrix(Index, 6, Val(Text19.Text) & tabstr)
        End If

        Text13.Text = ""
        Text23.Text = ""
        Text7.Text = ""
        Text8.Text = ""
        Text9.Text = ""
        Text19.Text = ""
        ' The mask is removed around the reset, then reapplied to match pms.UseDateInDMY: a
        ' day-month-year pattern or a month-year pattern.
        Text21.Mask = ""
        Text21.Text = ""
        Text21.Mask = If(pms.UseDateInDMY, "##/##/####", "##/####")
        Text43.Text = ""
        Text51.Text = ""
        TextPrd.Text = ""
        Text70.Text = ""

        Text11.Text = ""
        TextPrd.Focus()
        ' When Label44 has text, the number after its last space is read as a product number:
        ' "Item 1234" gives i at the "1" and RowBname "1234". Row Index is then overwritten with
        ' the label text, Label46's value as free quantity, the batch and expiry from RsStock, and
        ' blanks elsewhere, and Text20 counts one more line.
        If (Me.Label44.Text).Length > 0 Then
            Cap = Label44.Text
            If Cap = "" Then Exit Sub
            i = Cap.LastIndexOf(" ") + 1
            RowBname = Val(Cap.Substring(i))
            If RsTSt.State = 1 Then RsTSt.Close()
            selctadd = "select stock.* from stock where (pno1=" & LTrim(RowBname) & " and quantity>0)"
            RsTSt.Open(selctadd, pms.G_Con, ADODB.CursorTypeEnum.adOpenDynamic)
            ListGrid.set_TextMatrix(Index, 0, Cap)
            ListGrid.set_TextMatrix(Index, 6, Val(Label46.Text))
            ListGrid.set_TextMatrix(Index, 2, RsStock.Fields("batchno").Value)

            ListGrid.set_TextMatrix(Index, 5, "")
            ListGrid.set_TextMatrix(Index, 7, "")


            ListGrid.set_TextMatrix(Index, 8, "")

            If IsDate(RsStock.Fields("expdate").Value) = True Then
                If IsDBNull(RsStock.Fields("expdate").Value) = True Then
                    ListGrid.set_TextMatrix(Index, 3, "")
                Else
                    ' Expiry is formatted as dd/MM/yyyy or MM/yyyy following the same date setting
                    ' as the Text21 mask.
                    ListGrid.set_TextMatrix(Index, 3, Format(CDate(RsStock.Fields("expdate").Value), If(pms.UseDateInDMY, "dd/MM/yyyy", "MM/yyyy")))
                End If
            End If

            ListGrid.set_TextMatrix(Index, 11, "")
            ListGrid.set_TextMatrix(Index, 4, "")
            ListGrid.set_TextMatrix(Index, 1, "")


            Text20.Text = CStr(Val(Text20.Text) + 1)

        End If

        If Check5.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            ListGrid.Rows = ListGrid.Rows
        End If

        Check5.CheckState = System.Windows.Forms.CheckState.Unchecked
        ' With data rows present, the fixed header and selection colours are set. Otherwise the
        ' loop visits each header cell, colours it and bolds the font.
        If ListGrid.Rows > 1 Then
            ListGrid.Font = VB6.FontChangeBold(ListGrid.Font, False)
            ListGrid.FontFixed = VB6.FontChangeBold(ListGrid.FontFixed, True)
            ListGrid.FixedRows = 1
            ListGrid.BackColorFixed = ColorTranslator.FromOle(&HFFFFC0)
            ListGrid.BackColorSel = ColorTranslator.FromOle(&H8000000D)
            ListGrid.ForeColorFixed = ColorTranslator.FromOle(&HFFFFC0)
            ListGrid.ForeColor = ColorTranslator.FromOle(&H80000012)
            ListGrid.ForeColorFixed = ColorTranslator.FromOle(&H80000012)
            ListGrid.ForeColorSel = ColorTranslator.FromOle(&H8000000E)
        Else
            For J = 0 To ListGrid.Cols
                ListGrid.Row = 0
                ListGrid.Col = J
                ListGrid.CellBackColor = ColorTranslator.FromOle(&HFFFFC0)
                ListGrid.Font = VB6.FontChangeBold(ListGrid.Font, True)

            Next
        End If

        Index = 0 : J = 0
        pub_err = vbNullString
        mycod = vbNullString
        MyBatch = vbNullString
        RowBname = vbNullString
        RowIndex = 0 : RowBno = vbNullString
        iOpBal = 0 : i = 0 : J1 = 0
        st = vbNullString : pbatch = vbNullString : text_51 = vbNullString
        MyFld1 = vbNullString : outsiteval = vbNullString
        MnRv5 = 0 : MyRws = 0 : UsageCheck = 0 : RowPrdCD = vbNullString
        selctadd = vbNullString

    End Sub


    ''' <summary>
    ''' If the godown box is visible and empty, focus goes straight back to it, so the add button
    ''' cannot be reached by tabbing past a missing godown.
    ''' </summary>
    Private Sub Command1_Enter(sender As Object, e As System.EventArgs) Handles Command1.Enter
        On Error Resume Next
        Command1.BackColor = Color.Red
        If Text7.Visible = True Then
            If Text7.Text.Length = 0 Then
                Text7.Focus()
                Exit Sub
            End If
        End If

    End Sub

    Private Sub Command1_Leave(sender As Object, e As System.EventArgs) Handles Command1.Leave
        On Error Resume Next
        Command1.BackColor = Color.Lime
    End Sub

    ''' <summary>
    ''' Accept / Modify / Delete (Menu3107 201, 202, 203) after the usual confirmation, as on the
    ''' release screen: HoldAdd saves the hold (HoldDelete removes it), the action is logged, and a
    ''' new entry leaves the screen ready for the next one.
    ''' </summary>
    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        On Error Resume Next
        Dim lblMsg As String = Command2.Text.Trim
        ' Mid from position 2 drops the leading "&", so "&Accept" asks "Accept !!! Are You Sure
        ' ?". Any answer other than Yes aborts.
        If MsgBox(Space(4) & Mid(lblMsg, 2, lblMsg.Length) & " !!! " & vbCr & "Are You Sure ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title & "(" & Me.Text & ")") <> MsgBoxResult.Yes Then Exit Sub
        Dim itemPmsUserLg As New List(Of PmsUtl.UserLogModel)
        Dim HoldNo As String = Text5.Text
        ' On Accept, JK_AcceptAll is called with the hold number before the save.
        If Command2.Text = "&Accept" Then Call pmsessgballHold.JK_AcceptAll(Text5.Text, "hold", Me.Handle.ToInt32)
        ' upstackmodify is true only in Modify mode.
        pms.upstackmodify = (Command2.Text = "&Modify")
        ' The user log action code is 3 for a delete, 1 for a new entry and 2 for an edit, all
        ' recorded as transaction type Hold.
        If pms.Menu3107 = 203 Then
            Call HoldDelete(Me, itemPmsUserLg)
            Call PmsUtl.WriteUserlog_Thread("Stock Hold Delete", HoldNo, "HOLD", Val(Text14.Text), "", "", "", "", itemPmsUserLg, 3, pmsEssGbTranType.Hold)
        Else
            Call HoldAdd(Me, pmsFrmOtherInfohold, itemPmsUserLg)
            Call PmsUtl.WriteUserlog_Thread(IIf(Command2.Text = "&Accept", "Stock Hold Entry", "Stock Hold Edit"), HoldNo, "HOLD", Val(Text14.Text), "", "", "", "", itemPmsUserLg, IIf(Command2.Text = "&Accept", 1, 2), pmsEssGbTranType.Hold)
        End If
        ' The dialog is closed and replaced with a new instance, so the next hold starts with an
        ' empty form.
        pmsFrmOtherInfohold.Close()
        pmsFrmOtherInfohold = New JK_FrmSaleOtherInfo
        ' After a Modify the screen keeps its contents; for the other modes it is cleared and
        ' reloaded.
        If pms.Menu3107 <> 202 Then
            Call HoldClear(Me)
            Call HoldLoad(Me)
        End If
    End Sub

    Private Sub CommandButton_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Enter, Command3.Enter, Command4.Enter, Command5.Enter, Command7.Enter
        On Error Resume Next
        ' The focused button turns Red and turns back on Leave, as for Command1.
        CType(eventSender, System.Windows.Forms.Button).BackColor = Color.Red
    End Sub
    Private Sub CommandButton_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Leave, Command3.Leave, Command4.Leave, Command5.Leave, Command7.Leave
        On Error Resume Next
        CType(eventSender, System.Windows.Forms.Button).BackColor = Color.Lime
    End Sub
End Class
