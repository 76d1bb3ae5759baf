' Holds the event handlers for an order entry form: supplier selection and checking, two
' keyboard-driven entry boxes, and an in-grid editor for supplier and tax cells of MSHFlexGrid1.
' Each text box turns Lime while it has focus and resets on Leave. Choosing a supplier in Text2
' checks it against the Party table, stores its numeric code in Text2.Tag and Text16, then clears
' and refills List1 through Sk_ModOrder. Text21 reads MSHFlexGrid1's current Row and Col to decide
' which cells to write. Command2's caption chooses the mode passed to the amount routines that
' refill the total boxes.
Option Strict Off
Option Explicit On
Partial Friend Class SK_FrmOrder
    Inherits System.Windows.Forms.Form


    ' Leave event of TextOrderLevel
    Private Sub TextOrderLevel_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextOrderLevel.Leave
        ' Every handler here starts with On Error Resume Next, so a failing line is skipped
        ' silently and the handler carries on.
        On Error Resume Next
        ' FromOle reads the value as BGR, so &HC0FFFF is red FF, green FF, blue C0, a light
        ' yellow; Text2_Leave uses the same idle colour.
        TextOrderLevel.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
    End Sub

    ' TextChanged event of Text12
    Private Sub Text12_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text12.TextChanged
        On Error Resume Next
        ' Each edit of Text12 reruns the shared check against the companyorder table's Sno and
        ' Pcode columns, with Text13 passed as the companion box.
        SK_CheckMultiIntSno(Text12, Text13, "Sno", "Pcode", "companyorder", G_Con, "")
    End Sub

    ' Enter event of Text14
    Private Sub Text14_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text14.Enter
        On Error Resume Next
        ' Selecting all lets the first typed key replace the old value; the Lime colour marks
        ' focus until Text14_Leave sets white again.
        Text14.SelectAll()
        Text14.BackColor = System.Drawing.Color.Lime
    End Sub

    ' KeyDown event of Text14
    Private Sub Text14_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text14.KeyDown
        On Error Resume Next
        ' Keyb sees every key first; only Escape gets extra handling below.
        DateFormatDll.Module1.Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            ' Escape unwinds the grid first: with data rows present, setting Rows to 1 drops them
            ' all (for example 5 rows become 1) and focus moves to the grid; a second Escape, with
            ' only one row left, moves focus to Text7.
            If MSHFlexGrid1.Rows > 1 Then
                MSHFlexGrid1.Rows = 1
                MSHFlexGrid1.get_Cols(1)
                ' OLE &HFF00 is green FF with red and blue zero, so the current cell turns pure
                ' green.
                MSHFlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
                MSHFlexGrid1.Focus()
            Else
                Text7.Focus()
            End If
        End If
    End Sub

    ' KeyPress event of Text14
    Private Sub Text14_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text14.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
        ' KeyValidate receives the character code and its result replaces the typed key; the next
        ' line converts the character back through Asc and Chr.
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub

    ' Leave event of Text14
    Private Sub Text14_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text14.Leave
        On Error Resume Next
        Text14.BackColor = System.Drawing.Color.White
    End Sub

    ' Enter event of Text15
    Private Sub Text15_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text15.Enter
        On Error Resume Next
        Text15.SelectAll()
        Text15.BackColor = System.Drawing.Color.Lime
    End Sub

    ' KeyDown event of Text15
    Private Sub Text15_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text15.KeyDown
        On Error Resume Next
        ' Same Escape handling as Text14_KeyDown; a change to one should be made to the other as
        ' well.
        DateFormatDll.Module1.Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            If MSHFlexGrid1.Rows > 1 Then
                MSHFlexGrid1.Rows = 1
                MSHFlexGrid1.get_Cols(1)
                MSHFlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
                MSHFlexGrid1.Focus()
            Else
                Text7.Focus()
            End If
        End If
    End Sub

    ' KeyPress event of Text15
    Private Sub Text15_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text15.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
        ' Filtered through KeyValidate exactly as in Text14_KeyPress.
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub

    ' Leave event of Text15
    Private Sub Text15_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text15.Leave
        On Error Resume Next
        Text15.BackColor = System.Drawing.Color.White
    End Sub

    ' TextChanged event of Text2
    Private Sub Text2_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.TextChanged
        On Error Resume Next
        ' Command7 is a tab stop only while the supplier box is blank, so Tab reaches it only when
        ' no supplier is entered.
        If Text2.Text.Trim = "" Then
            Command7.TabStop = True
        Else
            Command7.TabStop = False
        End If
        ' This test is not trimmed, so text made only of spaces keeps the name, code, Tag, list
        ' and order-level selection; only a truly empty box clears them.
        If Text2.Text = "" Then
            Text6.Clear()
            Text16.Clear()
            Text2.Tag = ""
            List1.Items.Clear()
            Sk_ModOrder.SK_ClearOrderLevelSelection(Me)
        End If
    End Sub

    ' DoubleClick event of Text2
    Private Sub Text2_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.DoubleClick
        On Error Resume Next
        Dim Bsql As String = String.Empty
        Dim Fields As String = String.Empty
        Dim Dwth As String = String.Empty
        Dim Align As String = String.Empty

        ' Fields, Dwth and Align are comma lists of seven entries each, one per column of the
        ' SELECT below; adding a column means changing all four together.
        Fields = "P.CODE,PARTY NAME,ADDRESS1,ADDRESS2,CITY,STATE,GROUP UNDER"
        Dwth = "1000,4000,3000,3000,2000,2000,2000"
        Align = "1,1,1,1,1,1,1"
        ' Only parties with accounttype 2 are listed; the LEFT JOIN keeps parties with no matching
        ' groupaccount row, showing an empty group name.
        Bsql = "SELECT party.pcode, party.pname, party.address1, party.address2, party.city, party.state, groupaccount.groupname FROM party LEFT JOIN groupaccount ON party.accounttype = groupaccount.groupaccno Where Party.accounttype = 2 Order By party.pname"

        ' Text2 is passed to the picker as its target, and the following lines read Text2 back.
        Sk_MultiColSelectionWindow(Text2, Bsql, G_Con, txtSalesPer, Fields, Dwth, Align, 1, 0, Nothing, "LIST OF SUPPLIERS", 0, 0, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
        ' After the check, Text6 is read as a number; Val turns a blank or non-numeric Text6 into
        ' 0, so Tag and Text16 become 0.
        SK_Strvalidate(Text2, Text6, "Pcode", "Pname", "Party", G_Con, "")
        Text2.Tag = Val(Text6.Text)
        ' Blanking Text16 before assigning makes its text change even when the new code equals the
        ' old one.
        Text16.Text = ""
        Text16.Text = Text2.Tag
        List1.Items.Clear()
        ' The old list and order-level selection are cleared before the refill, so entries for the
        ' previous supplier cannot stay behind.
        Sk_ModOrder.SK_ClearOrderLevelSelection(Me)
        'Fill Item Component List
        Sk_ModOrder.SK_FillOrderCompListFilteredBySupplier(Me)
        ' If the box is still empty after the picker, the freshly filled list is cleared again.
        If Text2.Text = "" Then
            List1.Items.Clear()
            Sk_ModOrder.SK_ClearOrderLevelSelection(Me)
        End If

        Bsql = Nothing
        Fields = Nothing
        Dwth = Nothing
        Align = Nothing
    End Sub

    ' Enter event of Text2
    Private Sub Text2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.Enter
        On Error Resume Next
        Dim Temp As Object = Nothing
        Text2.SelectAll()
        If Temp <> "" Then
            Text2.Text = Temp
        End If
        Temp = ""
        ' Entering the supplier box turns tab stops back on for Text1 and MaskEdBox1.
        If Text1.TabStop = False Then
            Text1.TabStop = True
        End If
        If MaskEdBox1.TabStop = False Then
            MaskEdBox1.TabStop = True
        End If
        Text2.BackColor = System.Drawing.Color.Lime
    End Sub

    ' KeyDown event of Text2
    Private Sub Text2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text2.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
    End Sub

    ' KeyPress event of Text2
    Private Sub Text2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text2.KeyPress
        On Error Resume Next
        Dim BSql As String = String.Empty
        Dim Fields As String = String.Empty
        Dim Dwth As String = String.Empty
        Dim Align As String = String.Empty
        ' Lower-case a to z are shifted to upper case as they are typed; digits and other keys
        ' pass through unchanged.
        If Asc(eventArgs.KeyChar) >= Asc("a") And Asc(eventArgs.KeyChar) <= Asc("z") Then eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar)).ToString.ToUpper

        ' On Enter, a blank or unrecognised supplier opens the same picker as a double-click; a
        ' recognised one lets KeyF handle the Enter key.
        If Asc(eventArgs.KeyChar) = 13 Then
            ' Or evaluates both sides, so SK_Strvalidate runs even when the box is blank.
            If Text2.Text.Trim = "" Or SK_Strvalidate(Text2, Text6, "Pcode", "Pname", "Party", G_Con, "") = False Then

                Fields = "P.CODE,PARTY NAME,ADDRESS1,ADDRESS2,CITY,STATE,GROUP UNDER"
                Dwth = "1000,4000,3000,3000,2000,2000,2000"
                Align = "1,1,1,1,1,1,1"
                BSql = "SELECT party.pcode, party.pname, party.address1, party.address2, party.city, party.state, groupaccount.groupname FROM party LEFT JOIN groupaccount ON party.accounttype = groupaccount.groupaccno Where Party.accounttype = 2 Order By party.pname"

                Sk_MultiColSelectionWindow(Text2, BSql, G_Con, txtSalesPer, Fields, Dwth, Align, 1, 0, Nothing, "LIST OF SUPPLIERS", 0, 0, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
                SK_Strvalidate(Text2, Text6, "Pcode", "Pname", "Party", G_Con, "")
                Text2.Tag = Val(Text6.Text)
                Text16.Text = ""
                Text16.Text = Text2.Tag
                List1.Items.Clear()
                Sk_ModOrder.SK_ClearOrderLevelSelection(Me)
                'Fill Item Component List
                Sk_ModOrder.SK_FillOrderCompListFilteredBySupplier(Me)
            Else
                DateFormatDll.Module1.KeyF(eventArgs)
            End If
        End If
        ' KeyPress runs before the typed character reaches the box, so this test sees the text as
        ' it was before the key.
        If Text2.Text = "" Then
            List1.Items.Clear()
            Sk_ModOrder.SK_ClearOrderLevelSelection(Me)
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
        BSql = Nothing
        Fields = Nothing
        Dwth = Nothing
        Align = Nothing
    End Sub

    ' Leave event of Text2
    Private Sub Text2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.Leave
        On Error Resume Next
        ' Same light-yellow idle colour as TextOrderLevel_Leave.
        Text2.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
    End Sub

    ' Validating event of Text2
    Private Sub Text2_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text2.Validating
        On Error Resume Next
        ' Setting Cancel keeps focus in Text2 until the check passes, so the user cannot tab away
        ' from an unrecognised supplier.
        If SK_Strvalidate(Text2, Text6, "Pcode", "Pname", "Party", G_Con, "") = False Then
            eventArgs.Cancel = True
        End If
    End Sub

    ' TextChanged event of Text21
    Private Sub Text21_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text21.TextChanged
        On Error Resume Next
        Dim LInt As Integer
        Dim GAmount As Double

        ' Text21 edits grid cells; only the supplier columns 8, 10, 12 and 14 are written back,
        ' each with its party code in a matching column: 8 to 25, 10 to 26, 12 to 27, 14 to 28.
        If MSHFlexGrid1.Col = 8 Or MSHFlexGrid1.Col = 10 Or MSHFlexGrid1.Col = 12 Or MSHFlexGrid1.Col = 14 Then
            LInt = MSHFlexGrid1.Row
            If MSHFlexGrid1.Col = 8 Then
                ' The name goes only into a cell that passes the check; for example, a valid name
                ' typed in column 8 of row 3 puts Val(Text18) in (3,25) and the name in (3,8).
                If Text21.Text.Trim <> "" And SK_Strvalidate(Text21, Text18, "Pcode", "pname", "Party", G_Con, "") = True Then MSHFlexGrid1.set_TextMatrix(LInt, 25, Val(Text18.Text)) : MSHFlexGrid1.set_TextMatrix(LInt, 8, Text21.Text)
            ElseIf MSHFlexGrid1.Col = 10 Then
                If Text21.Text.Trim <> "" And SK_Strvalidate(Text21, Text18, "Pcode", "pname", "Party", G_Con, "") = True Then MSHFlexGrid1.set_TextMatrix(LInt, 26, Val(Text18.Text)) : MSHFlexGrid1.set_TextMatrix(LInt, 10, Text21.Text)
            ElseIf MSHFlexGrid1.Col = 12 Then
                If Text21.Text.Trim <> "" And SK_Strvalidate(Text21, Text18, "Pcode", "pname", "Party", G_Con, "") = True Then MSHFlexGrid1.set_TextMatrix(LInt, 27, Val(Text18.Text)) : MSHFlexGrid1.set_TextMatrix(LInt, 12, Text21.Text)
            ElseIf MSHFlexGrid1.Col = 14 Then
                If Text21.Text.Trim <> "" And SK_Strvalidate(Text21, Text18, "Pcode", "pname", "Party", G_Con, "") = True Then MSHFlexGrid1.set_TextMatrix(LInt, 28, Val(Text18.Text)) : MSHFlexGrid1.set_TextMatrix(LInt, 14, Text21.Text)
            End If
        End If

        ' Command2's caption picks the mode string; the same four grid columns, 18, 23, 22 and 20,
        ' are totalled into txtGrossAmt, txtGross, txtPrdDis and txtProdTAx in both modes.
        If Command2.Text = "&Modify" Then
            GAmount = Sk_ModOrder.dm_CalculateGross_Amount("Modify", 18, Me)
            ' "########0.00" always gives two decimals and at least one whole digit, so 1234.5
            ' shows as 1234.50 and 0 as 0.00.
            txtGrossAmt.Text = Format(Val(GAmount), "########0.00")
            GAmount = 0

            GAmount = Sk_ModOrder.dm_CalculateGross_Amount("Modify", 23, Me)
            txtGross.Text = Format(Val(GAmount), "########0.00")
            GAmount = 0

            GAmount = Sk_ModOrder.dm_CalculateGross_Amount("Modify", 22, Me)
            txtPrdDis.Text = Format(Val(GAmount), "########0.00")
            GAmount = 0

            GAmount = Sk_ModOrder.dm_CalculateGross_Amount("Modify", 20, Me)
            txtProdTAx.Text = Format(Val(GAmount), "########0.00")
        End If

        If Command2.Text = "&Accept" Then
            GAmount = Sk_ModOrder.dm_CalculateGross_Amount("Accept", 18, Me)
            txtGrossAmt.Text = Format(Val(GAmount), "########0.00")
            GAmount = 0

            GAmount = Sk_ModOrder.dm_CalculateGross_Amount("Accept", 23, Me)
            txtGross.Text = Format(Val(GAmount), "########0.00")
            GAmount = 0

            GAmount = Sk_ModOrder.dm_CalculateGross_Amount("Accept", 22, Me)
            txtPrdDis.Text = Format(Val(GAmount), "########0.00")
            GAmount = 0

            GAmount = Sk_ModOrder.dm_CalculateGross_Amount("Accept", 20, Me)
            txtProdTAx.Text = Format(Val(GAmount), "########0.00")


            ' In Accept mode, column 18 of row LInt is set to column 4 times column 16 (for
            ' example 3 and 12.5 give 37.5, stored as 37.50), and then PurOrderCal recomputes that
            ' row.
            LInt = MSHFlexGrid1.Rows
            MSHFlexGrid1.set_TextMatrix(LInt, 18, Val(MSHFlexGrid1.get_TextMatrix(LInt, 4)) * Val(MSHFlexGrid1.get_TextMatrix(LInt, 16)))
            MSHFlexGrid1.set_TextMatrix(LInt, 18, Format(Val(MSHFlexGrid1.get_TextMatrix(LInt, 18)), "########0.00"))
            Sk_ModOrder.PurOrderCal(CType(Me, Object), CType(Val(LInt), Short), CType(Me, Object))
        End If
        LInt = 0
        GAmount = 0
    End Sub

    Private Sub Text21_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text21.DoubleClick
        On Error Resume Next
        Dim Bsql As String = String.Empty
        Dim Prd As Integer
        Dim LInt As Integer
        ' Double-click opens a picker for the current supplier cell and writes back with the same
        ' column pairs as Text21_TextChanged.
        If MSHFlexGrid1.Col = 8 Or MSHFlexGrid1.Col = 10 Or MSHFlexGrid1.Col = 12 Or MSHFlexGrid1.Col = 14 Then
            LInt = MSHFlexGrid1.Row
            If MSHFlexGrid1.Col = 8 Then
                ' The row's RowData holds the product number that the query filters on; it is
                ' joined into the SQL text as a number.
                Prd = MSHFlexGrid1.get_RowData(LInt)
                ' UNION merges suppliers from purchases, transfers in, direct product-supplier
                ' links and links through the product's company, removing duplicate names.
                Bsql = "Select Distinct Party.pname From (Party INNER JOIN Purchase On Party.Pcode = Purchase.Pcode) INNER JOIN Purchasedetail On Purchasedetail.Sno = Purchase.Sno Where Purchasedetail.Pno1 = (" & Prd & ")" & " UNION " & "Select Distinct Party.pname From (Party INNER JOIN Transferin On Party.Pcode = Transferin.Pcode) INNER JOIN Transferindetail On Transferindetail.Sno = Transferin.Sno Where Transferindetail.Pno1 = (" & Prd & ")" & " UNION " & "Select Distinct Party.pname From (Party INNER JOIN Prodsupplier On Party.Pcode = Prodsupplier.Pcode) INNER JOIN Product On Prodsupplier.Pno1 = Product.Pno1 Where Product.Pno1 = (" & Prd & ")" & " UNION " & "Select Distinct Party.pname From (Party INNER JOIN Prodsupplier On Party.Pcode = Prodsupplier.Pcode) INNER JOIN Product On Prodsupplier.Company = Product.Company Where Product.Pno1 = (" & Prd & ")"
                Sk_Selectionwindow(Text21, Bsql, "SUPPLIER LIST", G_Con, Text21, 0)
                If Text21.Text.Trim <> "" And SK_Strvalidate(Text21, Text18, "Pcode", "pname", "Party", G_Con, "") = True Then MSHFlexGrid1.set_TextMatrix(LInt, 25, Val(Text18.Text)) : MSHFlexGrid1.set_TextMatrix(LInt, 8, Text21.Text)

            ElseIf MSHFlexGrid1.Col = 10 Then
                ' Columns 10, 12 and 14 list every party flagged Supplier, not only those tied to
                ' the row's product.
                Bsql = "Select pname As B From Party Where Supplier = True Order By pname"
                Sk_Selectionwindow(Text21, Bsql, "SUPPLIER LIST", G_Con, Text21, 0)
                If Text21.Text.Trim <> "" And SK_Strvalidate(Text21, Text18, "Pcode", "pname", "Party", G_Con, "") = True Then MSHFlexGrid1.set_TextMatrix(LInt, 26, Val(Text18.Text)) : MSHFlexGrid1.set_TextMatrix(LInt, 10, Text21.Text)

            ElseIf MSHFlexGrid1.Col = 12 Then
                Bsql = "Select pname As B From Party Where Supplier = True Order By pname"
                Sk_Selectionwindow(Text21, Bsql, "SUPPLIER LIST", G_Con, Text21, 0)
                If Text21.Text.Trim <> "" And SK_Strvalidate(Text21, Text18, "Pcode", "pname", "Party", G_Con, "") = True Then MSHFlexGrid1.set_TextMatrix(LInt, 27, Val(Text18.Text)) : MSHFlexGrid1.set_TextMatrix(LInt, 12, Text21.Text)

            ElseIf MSHFlexGrid1.Col = 14 Then
                Bsql = "Select pname As B From Party Where Supplier = True Order By pname "
                Sk_Selectionwindow(Text21, Bsql, "SUPPLIER LIST", G_Con, Text21, 0)
                If Text21.Text.Trim <> "" And SK_Strvalidate(Text21, Text18, "Pcode", "pname", "Party", G_Con, "") = True Then MSHFlexGrid1.set_TextMatrix(LInt, 28, Val(Text18.Text)) : MSHFlexGrid1.set_TextMatrix(LInt, 14, Text21.Text)
            ElseIf MSHFlexGrid1.Col = 19 Then
                If Text21.Text.Trim = "" Or SK_Strvalidate(Text21, Text18, "taxname", "taxname", "taxplan", G_Con, "") = False Then
                    Bsql = "select taxplan.taxname from taxplan where orderby = 1 and applicablefor=2"
                    Sk_Selectionwindow(Text21, Bsql, "TAX LIST", G_Con, Text21, 0)
                    If Text21.Text.Trim <> "" And SK_Strvalidate(Text21, Text18, "taxname", "taxname", "taxplan", G_Con, "") = True Then MSHFlexGrid1.set_TextMatrix(LInt, 19, Text21.Text)
                    Sk_ModOrder.PurOrderCal(CType(Me, Object), CType(Val(LInt), Short), CType(Me, Object))
                End If

            End If
        End If
        Prd = 0
        Bsql = Nothing
        LInt = 0
    End Sub

End Class
