' Maintains the line-item grid of a reverse-charge voucher entry form and keeps its summary labels
' in step with it. rkAddProductinGrid copies the entry text boxes into a grid row.
' rkAddUpProductFromGrid copies a row back into the boxes and blanks it for editing. Both then
' recount items, re-sum the whole grid into the tax-side labels and adjust running voucher totals.
' The running totals in lbqltotAmt and lbqproddisc change by increments rather than being
' re-summed, so pulling a row back subtracts what adding it had added. A change to lbvoucheramt
' writes its difference from txtdramt into Label28, and that value switches a pulsing warning on
' or off through Timer1.
Imports Microsoft.Office.Interop
Imports Microsoft.Vbe.Interop
Imports System.data.odbc
Imports System.data.oledb
Partial Friend Class pmsFrmRevChargeVhrObjJK
    Inherits System.Windows.Forms.Form
    Public Sub rkAddProductinGrid()
        ' With On Error Resume Next, any failing step, such as a bad grid index, is skipped and
        ' the method carries on with the next statement.
        On Error Resume Next
        ' Product name, quantity and tax plan are required. Blank or all-space input shows a
        ' message, moves focus to that box and leaves the grid untouched. Rate, discount and
        ' amounts are not checked and become 0 through Val when empty.
        If Len(LTrim(RTrim(txtProductName.Text))) <= 0 Then
            MsgBox("Please Select The Product Name") : txtProductName.Focus() : Exit Sub
        End If
        If Len(LTrim(RTrim(txtqty.Text))) <= 0 Then
            MsgBox("Please Enter The Qty") : txtqty.Focus() : Exit Sub
        End If
        If Len(LTrim(RTrim(txttaxplan.Text))) <= 0 Then
            MsgBox("Please Select The Taxplan Name") : txttaxplan.Focus() : Exit Sub
        End If
        Dim i As Int16 = 0
        Dim tamt
        ' An empty txtIndex means a new entry, so a row is appended. A value there is the row
        ' number left by rkAddUpProductFromGrid, so the edited item is written back into the same
        ' row.
        If (txtIndex.Text = "") Then
            i = RkFlexGrid.Rows
            RkFlexGrid.Rows = i + 1
        Else
            i = Val(txtIndex.Text)
        End If

        ' Column layout shared with the other methods: 0 name, 2 HSN, 3 rate, 4 qty, 6 discount, 7
        ' tax plan, 9 discount amount, 10 tax amount, 11 amount, 12 product code, 16 category, 17
        ' the on-amount value. Columns 1, 5, 8, 14 and 15 are kept blank. Numbers are stored as
        ' text with two decimals, so "12.5" becomes "12.50".
        RkFlexGrid.TextMatrix(i, 0) = LTrim(RTrim(txtProductName.Text))
        RkFlexGrid.TextMatrix(i, 1) = ""
        RkFlexGrid.TextMatrix(i, 2) = LTrim(RTrim(txthsnNo.Text))
        RkFlexGrid.TextMatrix(i, 3) = Format(Val(txtRate.Text), "########0.00")       '''' RATE
        RkFlexGrid.TextMatrix(i, 4) = Format(Val(txtqty.Text), "########0.00")          '' QTY
        RkFlexGrid.TextMatrix(i, 5) = ""            '' UPD
        RkFlexGrid.TextMatrix(i, 6) = Format(Val(txtdiscount.Text), "########0.00")
        RkFlexGrid.TextMatrix(i, 7) = LTrim(RTrim(txttaxplan.Text))
        RkFlexGrid.TextMatrix(i, 8) = ""
        RkFlexGrid.TextMatrix(i, 9) = Format(Val(txtDiscAmt.Text), "########0.00")
        RkFlexGrid.TextMatrix(i, 10) = Format(Val(txttaxamt.Text), "########0.00")
        RkFlexGrid.TextMatrix(i, 11) = Format(Val(txtAmount.Text), "########0.00")
        RkFlexGrid.TextMatrix(i, 12) = Val(txtProductCode.Text)
        RkFlexGrid.TextMatrix(i, 13) = "VHR"
        RkFlexGrid.TextMatrix(i, 14) = ""
        RkFlexGrid.TextMatrix(i, 15) = ""
        RkFlexGrid.TextMatrix(i, 16) = Val(txtprodcat.Text)
        RkFlexGrid.TextMatrix(i, 17) = Val(Txtonamount.Text)

        ' Row 0 serves as the header. Once a data row exists it is fixed, so every loop here
        ' starts at row 1.
        If RkFlexGrid.Rows > 1 Then
            RkFlexGrid.FixedRows = 1
        End If
        rKAddItemcount()
        ' Totals are rebuilt from every row on each call. Only rows whose category column reads 0
        ' or 1 count, and blanked rows read 0 through Val and add nothing. lbqgpamt gathers amount
        ' minus discount amount regardless of the check box. The tax-side labels are filled only
        ' when rcmapplicable is checked and stay blank otherwise.
        If RkFlexGrid.Rows > 0 Then

            lbonamt.Text = "" : lbltotAmt.Text = "" : lbltaxamt.Text = "" : lblproddisc.Text = "" : lblroundedoff.Text = "" : lblGross.Text = ""
            lbqgpamt.Text = ""
            ' i is reused as the loop counter because the row just written is no longer needed.
            For i = 1 To RkFlexGrid.Rows - 1
                If Val(RkFlexGrid.TextMatrix(i, 16)) = 1 Or Val(RkFlexGrid.TextMatrix(i, 16)) = 0 Then
                    lbqgpamt.Text = Val(lbqgpamt.Text) + Val(RkFlexGrid.TextMatrix(i, 11)) - Val(RkFlexGrid.TextMatrix(i, 9))
                    If rcmapplicable.Checked = True Then
                        Dim tax As Double = 0
                        Dim tot As Double = 0

                        ' The row's rate, quantity, discount percent and tax plan go to
                        ' pms.TaxCal. Its return value is summed into lbltaxamt, and the value of
                        ' tax after the call is summed into lbonamt.
                        tot = pms.TaxCal(Val(RkFlexGrid.TextMatrix(i, 3)), 0, Val(RkFlexGrid.TextMatrix(i, 4)), 0, Val(RkFlexGrid.TextMatrix(i, 6)), Trim(RkFlexGrid.TextMatrix(i, 7)), 0, 0, 0, 0, 0, 0, tax)
                        lbonamt.Text = Val(lbonamt.Text) + Val(tax) : lbonamt.Text = Format(Val(lbonamt.Text), "########0.00")
                        lbltotAmt.Text = Val(lbltotAmt.Text) + Val(RkFlexGrid.TextMatrix(i, 11)) : lbltotAmt.Text = Format(Val(lbltotAmt.Text), "########0.00")
                        lbltaxamt.Text = Val(lbltaxamt.Text) + Val(tot) : lbltaxamt.Text = Format(Val(lbltaxamt.Text), "########0.00")
                        lblproddisc.Text = Val(lblproddisc.Text) + Val(RkFlexGrid.TextMatrix(i, 9)) : lblproddisc.Text = Format(Val(lblproddisc.Text), "###0.00")
                        ' tamt is the amount plus tax minus discount so far. The rounded-off label
                        ' holds RoundT's result minus tamt: if tamt is 100.40 and RoundT gives
                        ' 100, the label shows -0.40 and lblGross shows 100.00.
                        tamt = Val(lbltotAmt.Text) + Val(lbltaxamt.Text) - Val(lblproddisc.Text)
                        lblroundedoff.Text = Format(Val(pms.RoundT(tamt, "RoundedValuePur") - tamt), "########0.00")
                        lblGross.Text = Format(Val(pms.RoundT(tamt, "RoundedValuePur")), "########0.00")
                    End If
                End If
            Next i
        Else
            lbonamt.Text = "" : lbltotAmt.Text = "" : lbltaxamt.Text = "" : lblproddisc.Text = "" : lblroundedoff.Text = "" : lblGross.Text = ""
        End If


        ' Unlike the loop above, these voucher totals are adjusted by only the item being added.
        ' rkAddUpProductFromGrid subtracts the same amounts when a row is taken back, which keeps
        ' an edited item from being counted twice.
        lbqltotAmt.Text = Val(lbqltotAmt.Text) + Val(txtAmount.Text) : lbqltotAmt.Text = Format(Val(lbqltotAmt.Text), "########0.00")
        lbqproddisc.Text = Val(lbqproddisc.Text) + Val(txtDiscAmt.Text) : lbqproddisc.Text = Format(Val(lbqproddisc.Text), "###0.00")
        tamt = Val(lbqltotAmt.Text) - Val(lbqproddisc.Text)
        lbqroundedoff.Text = Format(Val(pms.RoundT(tamt, "RoundedValuePur") - tamt), "########0.00")
        lbvoucheramt.Text = Format(Val(pms.RoundT(tamt, "RoundedValuePur")), "########0.00")

        ' Clearing txtIndex ends edit mode, so the next add appends a new row.
        txtIndex.Text = ""
        txtProductName.Text = ""
        txtProductCode.Text = 0
        txthsnNo.Text = ""
        txtRate.Text = ""
        txtqty.Text = ""
        txttaxplan.Text = ""
        txtAmount.Text = ""
        txttaxamt.Text = ""
        txtDiscAmt.Text = ""
        txtdiscount.Text = ""
        Txtonamount.Text = ""
        txtprodcat.Text = ""

        ' Marks the voucher as having unsaved changes.
        lblstatusWithoutsave.Text = 1
        txtProductName.Focus()

    End Sub
    ''' <summary>
    ''' Moves the selected grid row back into the entry boxes for editing. The row stays in the grid
    ''' with every cell blanked, and its number is kept in txtIndex so rkAddProductinGrid refills
    ''' that same row.
    ''' </summary>
    Public Sub rkAddUpProductFromGrid()
        On Error Resume Next
        Dim tamt
        Dim Index As Double
        Dim i As Int16
        Index = 0
        i = RkFlexGrid.Row
        ' Row 0 is the header, and a blank name means the row was already emptied; either case
        ' leaves everything unchanged.
        If i > 0 Then
            If RkFlexGrid.TextMatrix(i, 0) = "" Then Exit Sub
            txtProductName.Text = RkFlexGrid.TextMatrix(i, 0)
            txthsnNo.Text = RkFlexGrid.TextMatrix(i, 2)
            txtRate.Text = RkFlexGrid.TextMatrix(i, 3)
            txtqty.Text = RkFlexGrid.TextMatrix(i, 4)
            txtdiscount.Text = RkFlexGrid.TextMatrix(i, 6)
            txttaxplan.Text = RkFlexGrid.TextMatrix(i, 7)
            txtDiscAmt.Text = RkFlexGrid.TextMatrix(i, 9)
            txttaxamt.Text = RkFlexGrid.TextMatrix(i, 10)
            txtAmount.Text = RkFlexGrid.TextMatrix(i, 11)
            txtProductCode.Text = RkFlexGrid.TextMatrix(i, 12)
            txtprodcat.Text = RkFlexGrid.TextMatrix(i, 16)
            Txtonamount.Text = RkFlexGrid.TextMatrix(i, 17)
            txtIndex.Text = i
            RkFlexGrid.TextMatrix(i, 0) = ""
            RkFlexGrid.TextMatrix(i, 1) = ""
            RkFlexGrid.TextMatrix(i, 2) = ""
            RkFlexGrid.TextMatrix(i, 3) = ""
            RkFlexGrid.TextMatrix(i, 4) = ""
            RkFlexGrid.TextMatrix(i, 5) = ""
            RkFlexGrid.TextMatrix(i, 6) = ""
            RkFlexGrid.TextMatrix(i, 7) = ""
            RkFlexGrid.TextMatrix(i, 8) = ""
            RkFlexGrid.TextMatrix(i, 9) = ""
            RkFlexGrid.TextMatrix(i, 10) = ""
            RkFlexGrid.TextMatrix(i, 11) = ""
            RkFlexGrid.TextMatrix(i, 12) = ""
            RkFlexGrid.TextMatrix(i, 13) = ""
            RkFlexGrid.TextMatrix(i, 14) = ""
            RkFlexGrid.TextMatrix(i, 15) = ""
            RkFlexGrid.TextMatrix(i, 16) = ""
            RkFlexGrid.TextMatrix(i, 17) = ""
            rKAddItemcount()
            ' Same full re-sum as in rkAddProductinGrid, where the just-blanked row now
            ' contributes nothing.
            If RkFlexGrid.Rows > 0 Then

                lbonamt.Text = "" : lbltotAmt.Text = "" : lbltaxamt.Text = "" : lblproddisc.Text = "" : lblroundedoff.Text = "" : lblGross.Text = ""
                lbqgpamt.Text = ""
                For i = 1 To RkFlexGrid.Rows - 1
                    If Val(RkFlexGrid.TextMatrix(i, 16)) = 1 Or Val(RkFlexGrid.TextMatrix(i, 16)) = 0 Then
                        lbqgpamt.Text = Val(lbqgpamt.Text) + Val(RkFlexGrid.TextMatrix(i, 11)) - Val(RkFlexGrid.TextMatrix(i, 9))
                        If rcmapplicable.Checked = True Then
                            Dim tax As Double = 0
                            Dim tot As Double = 0

                            tot = pms.TaxCal(Val(RkFlexGrid.TextMatrix(i, 3)), 0, Val(RkFlexGrid.TextMatrix(i, 4)), 0, Val(RkFlexGrid.TextMatrix(i, 6)), Trim(RkFlexGrid.TextMatrix(i, 7)), 0, 0, 0, 0, 0, 0, tax)
                            lbonamt.Text = Val(lbonamt.Text) + Val(tax) : lbonamt.Text = Format(Val(lbonamt.Text), "########0.00")
                            lbltotAmt.Text = Val(lbltotAmt.Text) + Val(RkFlexGrid.TextMatrix(i, 11)) : lbltotAmt.Text = Format(Val(lbltotAmt.Text), "########0.00")
                            lbltaxamt.Text = Val(lbltaxamt.Text) + Val(tot) : lbltaxamt.Text = Format(Val(lbltaxamt.Text), "########0.00")
                            lblproddisc.Text = Val(lblproddisc.Text) + Val(RkFlexGrid.TextMatrix(i, 9)) : lblproddisc.Text = Format(Val(lblproddisc.Text), "###0.00")
                            tamt = Val(lbltotAmt.Text) + Val(lbltaxamt.Text) - Val(lblproddisc.Text)
                            lblroundedoff.Text = Format(Val(pms.RoundT(tamt, "RoundedValuePur") - tamt), "########0.00")
                            lblGross.Text = Format(Val(pms.RoundT(tamt, "RoundedValuePur")), "########0.00")
                        End If
                    End If
                Next i
            Else
                lbonamt.Text = "" : lbltotAmt.Text = "" : lbltaxamt.Text = "" : lblproddisc.Text = "" : lblroundedoff.Text = "" : lblGross.Text = ""
            End If

            ' Takes the item's amount and discount off the running voucher totals, using the
            ' values just copied into the boxes. Totals of 500.00 and 20.00 with an item of 100.00
            ' and 5.00 leave 400.00 and 15.00.
            lbqltotAmt.Text = Val(lbqltotAmt.Text) - Val(txtAmount.Text) : lbqltotAmt.Text = Format(Val(lbqltotAmt.Text), "########0.00")
            lbqproddisc.Text = Val(lbqproddisc.Text) - Val(txtDiscAmt.Text) : lbqproddisc.Text = Format(Val(lbqproddisc.Text), "###0.00")
            tamt = Val(lbqltotAmt.Text) - Val(lbqproddisc.Text)
            lbqroundedoff.Text = Format(Val(pms.RoundT(tamt, "RoundedValuePur") - tamt), "########0.00")
            lbvoucheramt.Text = Format(Val(pms.RoundT(tamt, "RoundedValuePur")), "########0.00")
            txtProductName.Focus()
            Exit Sub
        End If

    End Sub
    ''' <summary>
    ''' Counts rows with a non-zero product code into Label13 and, among those, rows whose category
    ''' column is 1 into Label41. Blanked rows hold "" as their code, which Val reads as 0, so they
    ''' are skipped.
    ''' </summary>
    Public Sub rKAddItemcount()
        On Error Resume Next
        Dim i As Integer
        If Val(RkFlexGrid.Rows) <= 0 Then Exit Sub
        Dim cont As Integer = 0
        Dim ContServ As Integer = 0
        For i = 1 To RkFlexGrid.Rows - 1
            If Val(RkFlexGrid.TextMatrix(i, 12)) = 0 Then Continue For
            cont = cont + 1
            If Val(RkFlexGrid.TextMatrix(i, 16)) = 1 Then
                ContServ = ContServ + 1
            End If
        Next
        Label13.Text = Val(CStr(cont))
        Label41.Text = Val(CStr(ContServ))
    End Sub
    ''' <summary>
    ''' Any change to the tax plan reruns rkProductCalculation, so the entry's amounts follow the
    ''' chosen plan.
    ''' </summary>
    Private Sub txttaxplan_TextChanged(sender As Object, e As System.EventArgs) Handles txttaxplan.TextChanged
        On Error Resume Next
        rkProductCalculation()
    End Sub
    ''' <summary>
    ''' Checking the box rebuilds the tax-side totals from the grid with the same rules as the add
    ''' and edit methods. Unchecking only clears those labels and leaves lbqgpamt and the voucher
    ''' totals as they are.
    ''' </summary>
    Private Sub rcmapplicable_CheckStateChanged(sender As Object, e As System.EventArgs) Handles rcmapplicable.CheckStateChanged
        On Error GoTo ERR1
        If rcmapplicable.Checked = True Then
            Dim i As Integer = 0
            Dim tamt As Double = 0
            If RkFlexGrid.Rows > 0 Then
                lbonamt.Text = "" : lbltotAmt.Text = "" : lbltaxamt.Text = "" : lblproddisc.Text = "" : lblroundedoff.Text = "" : lblGross.Text = ""
                lbqgpamt.Text = ""
                For i = 1 To RkFlexGrid.Rows - 1
                    If Val(RkFlexGrid.TextMatrix(i, 16)) = 1 Or Val(RkFlexGrid.TextMatrix(i, 16)) = 0 Then
                        lbqgpamt.Text = Val(lbqgpamt.Text) + Val(RkFlexGrid.TextMatrix(i, 11)) - Val(RkFlexGrid.TextMatrix(i, 9))
                        If rcmapplicable.Checked = True Then
                            Dim tax As Double = 0
                            Dim tot As Double = 0

                            tot = pms.TaxCal(Val(RkFlexGrid.TextMatrix(i, 3)), 0, Val(RkFlexGrid.TextMatrix(i, 4)), 0, Val(RkFlexGrid.TextMatrix(i, 6)), Trim(RkFlexGrid.TextMatrix(i, 7)), 0, 0, 0, 0, 0, 0, tax)
                            lbonamt.Text = Val(lbonamt.Text) + Val(tax) : lbonamt.Text = Format(Val(lbonamt.Text), "########0.00")
                            lbltotAmt.Text = Val(lbltotAmt.Text) + Val(RkFlexGrid.TextMatrix(i, 11)) : lbltotAmt.Text = Format(Val(lbltotAmt.Text), "########0.00")
                            lbltaxamt.Text = Val(lbltaxamt.Text) + Val(tot) : lbltaxamt.Text = Format(Val(lbltaxamt.Text), "########0.00")
                            lblproddisc.Text = Val(lblproddisc.Text) + Val(RkFlexGrid.TextMatrix(i, 9)) : lblproddisc.Text = Format(Val(lblproddisc.Text), "###0.00")
                            tamt = Val(lbltotAmt.Text) + Val(lbltaxamt.Text) - Val(lblproddisc.Text)
                            lblroundedoff.Text = Format(Val(pms.RoundT(tamt, "RoundedValuePur") - tamt), "########0.00")
                            lblGross.Text = Format(Val(pms.RoundT(tamt, "RoundedValuePur")), "########0.00")
                        End If
                    End If
                Next i
            End If
        Else
            lbonamt.Text = "" : lbltotAmt.Text = "" : lbltaxamt.Text = "" : lblproddisc.Text = "" : lblroundedoff.Text = "" : lblGross.Text = ""
        End If
ERR1:
        Resume Next
    End Sub
    ''' <summary>
    ''' Hides rather than closes the form, so the entered rows and totals survive; Lblstatus is set
    ''' to 0 to record that the form was left this way.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As System.EventArgs) Handles Button2.Click
        On Error Resume Next
        Lblstatus.Text = 0
        Me.Hide()
    End Sub
    ''' <summary>
    ''' The button turns red while it has focus, and Button2_Leave sets it back to lime.
    ''' </summary>
    Private Sub Button2_Enter(sender As Object, e As System.EventArgs) Handles Button2.Enter
        On Error Resume Next
        Button2.BackColor = Color.Red
    End Sub
    ''' <summary>
    ''' Escape on any of the three buttons: with at least one data row and the voucher form's
    ''' Command1 showing Modify, focus moves to the grid's first data cell, which is marked lime.
    ''' Otherwise focus returns to the product name box.
    ''' </summary>
    Private Sub Button2_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Button2.KeyDown, Command1.KeyDown, Command2.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Escape Then
            If RkFlexGrid.Rows > 1 Then
                If P_ModVoucher.Form7.Command1.Text = "&Modify" Then
                    RkFlexGrid.BringToFront()
                    RkFlexGrid.Focus()
                    RkFlexGrid.Row = 1
                    RkFlexGrid.Col = 0
                    RkFlexGrid.CellBackColor = Color.Lime
                Else
                    txtProductName.Focus()
                    Exit Sub
                End If
            Else
                txtProductName.Focus()
                Exit Sub
            End If

            Exit Sub
        End If
    End Sub
    Private Sub Button2_Leave(sender As Object, e As System.EventArgs) Handles Button2.Leave
        On Error Resume Next
        Button2.BackColor = Color.Lime
    End Sub
    ''' <summary>
    ''' Puts the cursor in the product name box each time the form appears, so entry can start at
    ''' once.
    ''' </summary>
    Private Sub pmsFrmRevChargeVhrObjJK_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        txtProductName.Focus()
    End Sub

    ''' <summary>
    ''' Grows Label29's font by 2 points per tick and drops back to 12 once it reaches 16. While the
    ''' timer runs, this gives a pulsing 12, 14, 16 cycle.
    ''' </summary>
    Private Sub Timer1_Tick(sender As System.Object, e As System.EventArgs) Handles Timer1.Tick
        On Error Resume Next
        If Label29.Font.Size >= 16 Then
            Label29.Font = New System.Drawing.Font("Courier New", 12, FontStyle.Bold)
        Else
            Label29.Font = New System.Drawing.Font("Courier New", Label29.Font.Size + 2, FontStyle.Bold)
        End If
    End Sub
    ''' <summary>
    ''' Any non-zero difference, positive or negative, shows both labels and starts the pulsing.
    ''' Exactly zero hides them and stops the timer.
    ''' </summary>
    Private Sub Label28_TextChanged(sender As Object, e As System.EventArgs) Handles Label28.TextChanged
        On Error Resume Next
        If Val(Label28.Text) > 0 Then
            Timer1.Enabled = True
            Label29.Visible = True
            Label28.Visible = True
        ElseIf Val(Label28.Text) < 0 Then
            Timer1.Enabled = True
            Label29.Visible = True
            Label28.Visible = True
        Else
            Timer1.Enabled = False
            Label29.Visible = False
            Label28.Visible = False
        End If
        Exit Sub
    End Sub

    ''' <summary>
    ''' The gap is computed only when txtdramt holds a positive amount. 1000.00 against a voucher of
    ''' 950.00 gives 50.00 and "VOUCHER AMT TO REMAIN"; against 1050.00 it gives -50.00 and "VOUCHER
    ''' AMT TO REFUND". A zero difference also gets the refund text, but Label28_TextChanged hides
    ''' it.
    ''' </summary>
    Private Sub lbvoucheramt_TextChanged(sender As Object, e As System.EventArgs) Handles lbvoucheramt.TextChanged
        On Error Resume Next
        If Val(txtdramt.Text) > 0 Then
            Label28.Text = Format(Val(txtdramt.Text) - Val(lbvoucheramt.Text), "########0.00")
            If Val(Label28.Text) > 0 Then
                Label29.Text = "VOUCHER AMT TO REMAIN"
            Else
                Label29.Text = "VOUCHER AMT TO REFUND"
            End If
        Else
            ' Setting "0.00" hides the warning and stops the timer through Label28_TextChanged.
            Label28.Text = "0.00"
        End If
    End Sub
End Class
