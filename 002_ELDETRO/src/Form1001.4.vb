' Drives the company-order entry screen: it validates the party, adds product lines to the order
' grid, saves, prints, deletes or abandons an order, opens the product and party creation screens,
' and lists earlier orders of the current product for the current party. Saving, printing, closing
' and deleting all identify the order by the number in Text1 (closing uses Text21) and pair their
' database work with the pmsessgballCompanyOrder calls JK_AcceptAll, JK_DeleteAll or JK_RejectAll,
' keyed on that number and the form handle. The handlers share state kept outside this file: the
' DAO tables Mytable3, Mytable1001 and Mytable900, and the module-level upstackmodify and
' Menu1001. Every handler starts with On Error Resume Next, so a failing step is skipped and the
' steps after it still run.
Option Strict Off
Option Explicit On
Partial Friend Class Form1001
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	''' <summary>
	''' Accepts the party only if the number after the last space in the combo text exists in
	''' Mytable3. For example, "ABC TRADERS 42" has its last space at position 12, so Mid from 13
	''' gives "42" and k = 42. With no space the loop ends with r = 0, Mid then takes the whole
	''' text, and Val turns non-numeric text into 0. Empty text passes without a lookup.
	''' </summary>
	Private Sub Combo5_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Combo5.Validating
        On Error Resume Next

        Dim m As String = String.Empty
        ' Seek matches against the current index, so the index is set before k is looked up.
        Mytable3.Index = "party1"

        m = Combo5.Text
        If m = "" Then Exit Sub
        Dim L As Integer = Len(m)
        Dim r As Integer = L
        For r = L To 1 Step -1
            If Mid(m, r, 1) = " " Then Exit For
        Next
        Dim k As Integer = CInt(Val(Mid(m, r + 1, Len(m))))

        Mytable3.Seek("=", k)
        If Mytable3.NoMatch Then
            MsgBox("Invalid Entry")
            ' Cancelling the Validating event keeps the focus in Combo5 until a valid party is
            ' entered.
            eventArgs.Cancel = True
        End If

        r = 0
        m = vbNullString
        k = 0
    End Sub
    ''' <summary>
    ''' Adds the current product line to the order grid after three checks: a product number is
    ''' present, Text4 or Text5 holds a nonzero quantity, and a godown name is given when the
    ''' "godown" parameter is on. The line amount is quantity times rate, for example 12 × 3.5 = 42.
    ''' </summary>
    Overloads Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        On Error Resume Next

        If txtpno.Text = "" Then
            MsgBox("Please Enter Product")
            txtPrdName.Focus()
            Exit Sub
        End If

        Frame6.Visible = False
        ' The line is rejected only when both are zero, so Text4 = 0 with Text5 = 5 is accepted.
        If (Val(Text4.Text) = 0) And (Val(Text5.Text) = 0) Then
            MsgBox("Please Check Qty.")
            Text4.Focus()
            Exit Sub
        End If


        If GetParameterDataTable("godown", False, 0) = True Then
            If Text19.Text.Trim = "" Then
                MsgBox("Please Select The Godown Name")
                Text19.Focus()
                Exit Sub
            End If
        End If

        ' The amount is filled in before the helper calls, which receive the whole form.
        Text7.Text = Val(Text4.Text) * Val(Text6.Text)


        ' The line is calculated, then written into the grid, then the item count is updated, in
        ' that order.
        Call CompanyorderInCal(Me)
        Call dm_CompanyaddOrderToGrid(Me)
        Call rKCompanyOrdercountItem(Me)

        'CLEARING. CONTROL..

        txtPrdName.Text = ""
        txtpno.Text = ""
        Text4.Text = "0"
        Text19.Text = ""
        Text5.Text = "0"
        Text6.Text = "0"
        Text7.Text = "0"
        Text20.Text = " "
        Text15.Text = ""
        txtBatchno.Text = ""
        CmbTax.Text = "" 'To Clear tax % on After Add
        txtDisc.Text = "" 'To Clear Disc % On After Add
        txtTaxAmt.Text = "0"
        txtDiscAmt.Text = "0"
        txtNetAmt.Text = "0"
        txtNetRate.Text = "0"
        TextBox1.Text = ""
        TextBox2.Text = ""
        TxtMrp.Text = ""
        ' With chkF9 checked, the focus goes to MSHFlexList. The first data row is selected when
        ' MSHFlexGrid1 has a header row plus at least one row, and column 0 is highlighted.
        ' Otherwise the focus returns to the product name for the next line.
        If chkF9.CheckState = 1 Then
            Me.MSHFlexList.Focus()
            If MSHFlexGrid1.Rows >= 2 Then
                MSHFlexList.Row = 1
            End If
            MSHFlexList.Col = 0
            MSHFlexList.CellBackColor = System.Drawing.Color.Lime
        Else
            txtPrdName.Focus()
        End If
        ' The totals are recalculated last, after the new line is in the grid and the inputs are
        ' cleared.
        Call DM_CalculateTotalQty(Me)
        Call rKCompanyorderCalcTotal(Me)
    End Sub

    Private Sub Command1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Enter
        On Error Resume Next

        Command1.BackColor = System.Drawing.Color.Red
    End Sub

    Private Sub Command1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Leave
        On Error Resume Next

        Command1.BackColor = System.Drawing.Color.Lime
    End Sub

    ''' <summary>
    ''' Saves the order when CompanyOrderCheck returns nonzero. The prompt is built from the button
    ''' caption with its first character (the &amp; accelerator) dropped, so "&amp;Accept" gives "
    ''' Accept !!! ", a carriage return, then "Are You Sure ?". Style 36 is Yes/No buttons plus the
    ''' question icon.
    ''' </summary>
    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        On Error Resume Next

        Dim msg As Object = Nothing
        Dim currItem As Integer = CompanyOrderCheck(Me)

        If currItem = 0 Then Exit Sub

        Dim d As String = String.Empty
        Dim Msgg2 As String = String.Empty

        Dim mrslt As Object

        Dim Msgg2c As Object
        Msgg2c = 36
        d = (Command2.Text).Trim
        Msgg2 = Space(4) & Mid(d, 2, (d.Length)) & " !!! " & Chr(13) & "Are You Sure ?"
        mrslt = MsgBox(Msgg2, Msgg2c)
        If mrslt = vbYes Then
            ' In Accept mode, JK_AcceptAll runs before CompanyOrderAdd saves the order.
            If (Command2.Text) = "&Accept" Then
                msg = Text1.Text

                pmsessgballCompanyOrder.JK_AcceptAll(Text1.Text, "companyorder", Me.Handle.ToInt32())
            Else
                msg = Text1.Text
            End If

            ' upstackmodify is set from the caption mode before CompanyOrderAdd runs.
            If (Command2.Text) = "&Modify" Then
                upstackmodify = True
            Else
                upstackmodify = False
            End If

            ' In both branches msg takes the order number, which the user log records before the
            ' save.
            If Menu1001 = 1001 Then
                msg = Text1.Text
            Else
                msg = Text1.Text
            End If
            Call WriteUserlog(Me.Text, msg, "", "", "", "", "", "", Nothing, 1, 0)

            Call CompanyOrderAdd(pmsFrmOtherInfoPurOrder, Me)

            asPrepairSMSForOrderOut()

            txtParty.Focus()

        End If


        ' This runs whether or not the user confirmed. With Menu1001 = 1002 the same order is
        ' shown again by putting msg back in Text1 and raising Text1_TextChanged. Otherwise the
        ' form is cleared and loaded with 0.
        If Menu1001 = 1002 Then
            Text1.Text = msg
            Text1_TextChanged(Text5, New System.EventArgs())
            Text1.Focus()
        Else
            Call CompanyOrderClear(Me)
            Call CompanyOrderLoad(0, Me)
        End If
        If (Command2.Text) = "&Accept" Then
            txtParty.Focus()
        End If
        ' When the form was opened from sales, it closes after the save.
        If chkOpenFromSale.Checked = True Then
            Me.Close()
        End If
        msg = Nothing : mrslt = Nothing : Msgg2 = vbNullString : d = vbNullString : Msgg2c = Nothing
    End Sub

    Private Sub Command2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Enter

        On Error Resume Next

        Command2.BackColor = System.Drawing.Color.Red
    End Sub

    Private Sub Command2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Command2.KeyPress
        On Error Resume Next
        ' Esc (character 27) sends the focus to Combo1 when it is shown, otherwise to the party
        ' box. The key character is then assigned back unchanged.
        If Asc(eventArgs.KeyChar) = 27 Then
            If Combo1.Visible = True Then
                Combo1.Focus()
            Else
                Me.txtParty.Focus()
            End If
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub

    Private Sub Command2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Leave

        On Error Resume Next
        Command2.BackColor = System.Drawing.Color.Lime
    End Sub

    ''' <summary>
    ''' Follows the same confirm, accept and save steps as Command2, then prints the order form.
    ''' When the "invoiceformatselection" parameter is off, it looks for the ORDERFORM row in
    ''' Mytable900. When the parameter is on, it opens the print dialog for ORDERFORM with the order
    ''' number instead.
    ''' </summary>
    Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
        On Error Resume Next

        Dim nNOofCopy As Object
        Dim currItem As Object = CompanyOrderCheck(Me)
        Dim rs As Object = Nothing

        If Not currItem = 0 Then
            Dim Msgg2 As Object
            Dim res As Object
            Msgg2 = 36
            res = MsgBox("Are You Sure", Msgg2, "Purchase Order")

            If res = vbYes Then
                Dim tmisg As Object
                If (Command2.Text) = "&Accept" Then
                    tmisg = Text1.Text
                    pmsessgballCompanyOrder.JK_AcceptAll(Text1.Text, "companyorder", Me.Handle.ToInt32())
                Else
                    tmisg = Text1.Text
                End If
                If (Command2.Text) = "&Modify" Then
                    upstackmodify = True
                Else
                    upstackmodify = False
                End If
                Call WriteUserlog(Me.Text, tmisg, "", "", "", "", "", "", Nothing, 1, 0)

                Call CompanyOrderAdd(pmsFrmOtherInfoPurOrder, Me)

                asPrepairSMSForOrderOut()

                Mytable900.MoveFirst()

                If GetParameterDataTable("invoiceformatselection", False, 0) = False Then
                    If Mytable900.RecordCount > 0 Then
                        Mytable900.MoveFirst()
                        ' Exit Do leaves Mytable900 on the matching row, so invoiceprintno is read
                        ' from that row. nNOofCopy stays unset when no row matches.
                        Do Until Mytable900.EOF
                            If Mytable900.Fields("recordname").Value.ToString.Trim.ToUpper = "ORDERFORM" Then
                                nNOofCopy = 1
                                Exit Do
                            End If
                            Mytable900.MoveNext()
                        Loop
                    End If
                    If nNOofCopy = 1 Then
                        rs = Mytable900.Fields("invoiceprintno").Value
                        Select Case rs
                            Case 1
                            Case 203
                            Case 4444
                        End Select
                    End If
                Else
                    Call dorlelioShowPrintDialog("ORDERFORM", "ORDERFORM", "ORDERFORM", tmisg, "00", "", "", False)
                End If

                ' Shows the same order again in menu 1002, otherwise loads a new one. Unlike
                ' Command2, the form is not cleared first.
                If Menu1001 = 1002 Then
                    Text1.Text = tmisg
                    Text1_TextChanged(Text5, New System.EventArgs())
                    Text1.Focus()
                Else
                    Call CompanyOrderLoad(0, Me)
                End If


            End If
            ' The close-from-sales check runs whenever an order was present, whatever the answer
            ' to the prompt.
            If chkOpenFromSale.Checked = True Then
                Me.Close()
            End If
        End If
    End Sub
    Private Sub Command3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Enter
        On Error Resume Next
        Command3.BackColor = System.Drawing.Color.Red
    End Sub

    Private Sub Command3_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Command3.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) = 27 Then
            If Combo1.Visible = True Then
                Combo1.Focus()
            Else
                txtParty.Focus()
            End If
        End If
    End Sub

    Private Sub Command3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Leave
        On Error Resume Next
        Command3.BackColor = System.Drawing.Color.Lime
    End Sub
    ''' <summary>
    ''' Abandons the order after confirmation and closes the form. Style 33 is OK/Cancel plus the
    ''' question icon. JK_RejectAll is keyed on Text21 rather than Text1.
    ''' </summary>
    Private Sub Command4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Click
        On Error Resume Next

        Dim msg As Object
        Dim msg2 As String = String.Empty
        Dim Msg2a As Object
        Msg2a = 33
        Dim d As Object = (Command4.Text).Trim
        msg2 = Space(4) & Mid(d, 2, d.ToString.Length) & " !!! " & Chr(13) & "Close This Window."
        msg = MsgBox(msg2, Msg2a)
        If msg = vbOK Then
            pmsessgballCompanyOrder.JK_RejectAll(Text21.Text, "companyorder", Me.Handle.ToInt32(), 1, Nothing)
            Me.Close()

        End If
    End Sub

    Private Sub Command4_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Enter
        On Error Resume Next
        Command4.BackColor = System.Drawing.Color.Red
    End Sub

    ''' <summary>
    ''' KeyDown fires before KeyPress, so when Combo1 is visible the KeyPress handler below moves
    ''' the focus on to Text1.
    ''' </summary>
    Private Sub Command4_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command4.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = 27 Then
            txtParty.Focus()
        End If
    End Sub

    Private Sub Command4_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Command4.KeyPress
        On Error Resume Next

        ' On this button, Esc goes to Text1 rather than Combo1 when Combo1 is visible.
        If Asc(eventArgs.KeyChar) = 27 Then
            If Combo1.Visible = True Then
                Text1.Focus()
            Else
                Me.txtParty.Focus()
            End If
        End If
    End Sub

    Private Sub Command4_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Leave

        On Error Resume Next
        Command4.BackColor = System.Drawing.Color.Lime
    End Sub

    ''' <summary>
    ''' Deletes the saved order whose number is in Text1. SK_PrevMultiStrSnoDAOAll runs before the
    ''' confirmation prompt, so it runs even if the user answers No. Outside Accept mode,
    ''' JK_DeleteAll runs first. The header row is then found in Mytable1001, and the detail rows,
    ''' bill details and header are removed in that order.
    ''' </summary>
    Private Sub Command5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command5.Click
        On Error Resume Next

        pmsessgballCompanyOrder.SK_PrevMultiStrSnoDAOAll(Me, 0, Text1, "", "sno", "", "companyorder", pms.Db, Text2.Text, "date", 0, 0, 0, Text21.Text, 0, "", Me.Handle.ToInt32(), False)

        Dim rs1 As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim dbNo As Integer
        Dim CONo As Integer
        Dim YesNo As Object
        Dim Msg As Object
        Dim Msg1 As Object
        Dim Msg1a As Object
        Msg1a = 36
        Dim c As Object = (Command5.Text).Trim
        Msg1 = Space(4) & Mid(c, 2, c.ToString.Length) & " !!! " & Chr(13) & "Are You Sure ?"
        YesNo = MsgBox(Msg1, Msg1a)
        If YesNo = vbYes Then
            If Command2.Text <> "&Accept" Then
                pmsessgballCompanyOrder.JK_DeleteAll(Text1.Text, "companyorder", Me.Handle.ToInt32())
            End If
            ' With Option Strict Off the text converts implicitly. If the text is non-numeric the
            ' assignment fails, it is skipped, and dbNo stays 0.
            dbNo = Text1.Text.Trim
            CONo = Val(dbNo)
            Mytable1001.Seek("=", CONo)
            If Mytable1001.NoMatch = True Then
                MsgBox("Invalid Order No.")
                ' No detail rows are deleted when the order number is not found.
                Exit Sub
            Else
                rs1 = Db.OpenRecordset("select companyorderdetail.* from companyorderdetail where sno = " & CONo.ToString.Trim, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                If rs1.RecordCount > 0 Then
                    rs1.MoveFirst()
                    ' Each detail row with this sno is deleted, and the cursor then moves past it.
                    Do Until rs1.EOF
                        rs1.Delete()
                        rs1.MoveNext()
                    Loop
                End If
                ' Label35 shows whatever Sk_DeleteCompOrderBilldetails returns for this order
                ' number.
                Label35.Text = SK_ModSalesmanBills.Sk_DeleteCompOrderBilldetails(CONo)

                ' Mytable1001 is still on the row that Seek found, so this removes the order
                ' header after its details.
                Mytable1001.Delete()

                pmsessgballCompanyOrder.JK_RejectAll(Text1.Text, "companyorder", Me.Handle.ToInt32(), 1, Nothing)

                If cmdAddlInfo.Visible = True Then
                    ' When the additional-info button is shown, the other-info form is handled
                    ' with mode 2 and then read back with mode 1, both under "PURORDER".
                    Call asSaveOtherInfoForm(pmsFrmOtherInfoPurOrder, Text1.Text, "PURORDER", 2)
                End If

                Dim concomp As pmsClsMultiUnit_UC
                If cmdAddlInfo.Visible = True Then
                    Call asReadOtherInfoForm(pmsFrmOtherInfoPurOrder, Text1.Text, "PURORDER", 1)
                End If


                ' The multi-unit rows for this order are removed only for sector 5 or when
                ' multi-unit is enabled.
                If sectorId = 5 Or useMultiUnit = 1 Then
                    concomp = New pmsClsMultiUnit_UC
                    concomp.dmDeleteMultiUnitWithOutStockUpdate(dtMUnitPOrd, (Text1.Text), 2401, 2)
                End If

                ' Raising Text1_TextChanged refreshes the form for the number still in Text1.
                Text1_TextChanged(Text1, New System.EventArgs())

            End If
        End If
        rs1 = Nothing
        Msg = Nothing
        CONo = 0
        dbNo = 0
        YesNo = Nothing
        Msg1 = Nothing
        c = Nothing
        Msg1a = Nothing
    End Sub
    Private Sub Command5_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command5.Enter
        On Error Resume Next
        Command5.BackColor = System.Drawing.Color.Red
    End Sub

    Private Sub Command5_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command5.Leave
        On Error Resume Next
        Command5.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Command5_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Command5.MouseMove
    End Sub
    Private Sub Command6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Click
        On Error Resume Next
        ' Sets ProductCre and points globalPrdCtr at txtPrdName before invoking the product-entry
        ' menu handler.
        ProductCre = 1

        globalPrdCtr = Me.txtPrdName

        MDIForm1.mnuprdent_Click(Nothing, New System.EventArgs())


    End Sub

    Private Sub Command7_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command7.Click
        On Error Resume Next

        ' Form16 is attached as a child, and the header fields lose their tab stops, before the
        ' party-entry menu is clicked.
        ToChild(Me.Handle.ToInt32(), Form16.Handle.ToInt32())
        PartyCre = 1
        Text1.TabStop = False
        Text2.TabStop = False
        MaskEdBox2.TabStop = False
        MaskEdBox3.TabStop = False
        Option1.TabStop = False
        Option2.TabStop = False
        Option3.TabStop = False
        PCommand5.TabStop = False

        globalPartyCtr = Me.txtParty
        MDIForm1.mnupartyent.PerformClick()

        ' After the party screen opens, its group is preset to "COMPANY(Sundry Cre)" with group
        ' number 2.
        Form16.Combo2.Text = "COMPANY(Sundry Cre)"
        Form16.TxtgroupNo.Text = 2
    End Sub

    ''' <summary>
    ''' Lists earlier lines of the current product for the current party between the two dates,
    ''' newest first. The text "  /  /    " is the date mask with nothing typed, so either date left
    ''' blank stops the search.
    ''' </summary>
    Sub Command9_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command9.Click
        On Error Resume Next

        Dim rsttr As String = String.Empty

        If (MaskEdBox4.Text = "  /  /    ") Then
            MsgBox("Please enter proper date.")
            MaskEdBox4.Focus()
            Exit Sub
        End If

        If (MaskEdBox5.Text = "  /  /    ") Then
            MsgBox("Please enter proper date.")
            MaskEdBox5.Focus()
            Exit Sub
        End If


        ' The grid is cleared and its structure reset before it is rebound to a new recordset.
        MSHPrevOrd.Clear()
        MSHPrevOrd.ClearStructure()

        MSHPrevOrd.Rows = 2
        MSHPrevOrd.Cols = 8

        With MSHPrevOrd
            .set_ColWidth(0, 10)
            .set_ColWidth(1, 1000)
            .set_ColWidth(2, 1200)
            .set_ColWidth(3, 600)
            .set_ColWidth(4, 600)
            .set_ColWidth(5, 1200)
            .set_ColWidth(6, 1000)
            .set_ColWidth(7, 1500)
            .set_ColWidth(8, 1500)
        End With


        Dim O_rs As New ADODB.Recordset

        ' Access SQL date literals between # signs use month/day/year order, so each entered date
        ' is parsed with CDate and reformatted as MM/dd/yyyy. Detail rows come first through the
        ' RIGHT and LEFT joins, and the pcode and date filters apply to the joined companyorder
        ' row.
        rsttr = "SELECT companyorderdetail.sno as SNO, format(companyorder.date,'dd/MM/yyyy') as [DATE], " &
                "companyorderdetail.rate as RATE, companyorderdetail.quantity as QTY, " &
                "companyorderdetail.free as [FREE QTY], " &
                "companyorderdetail.amount as AMT, companyorderdetail.packing as PACK, " &
                "companyorderdetail.godownname as GODOWN " &
                "FROM product RIGHT JOIN (companyorderdetail LEFT JOIN companyorder ON companyorderdetail.sno = companyorder.sno) ON product.pno1 = companyorderdetail.pno1 " &
                "where companyorderdetail.pno1 = " & Val(txtpno.Text) & " and companyorder.pcode = " & Val(txtPartyNo.Text) &
                " and (companyorder.[date] between #" & Format(CDate(MaskEdBox4.Text), "MM/dd/yyyy") & "# and #" & Format(CDate(MaskEdBox5.Text), "MM/dd/yyyy") & "#) " &
                "order by companyorder.date desc"

        ' A static cursor is opened on G_Con and bound directly as the grid's data source.
        O_rs.Open(rsttr, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
        MSHPrevOrd.DataSource = O_rs

    End Sub

    Private Sub Form1001_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Click
        On Error Resume Next

        ' A click anywhere on the form rechecks the product selection in txtPrdName against
        ' Check8.
        Sk_RevalidateProdSelection(Me, txtPrdName, Check8)
    End Sub

    Private Sub Form1001_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        On Error Resume Next
        ' Esc on the form hides the three pop-up frames.
        If eventArgs.KeyCode = 27 Then
            Frame6.Visible = False
            framePrvOrd.Visible = False
            asFrameF2.Visible = False
        End If
    End Sub

#End Region
End Class
