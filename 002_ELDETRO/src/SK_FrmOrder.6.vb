' Edits cells of the order grid MSHFlexGrid1 through the floating text box Text21. On entry to a
' supplier column (8, 10, 12, 14) or the tax column (19), a selection window is filled from a
' query, the choice is validated against Party or taxplan, and the grid row is updated. Supplier
' codes go into columns 25 to 28. Check9 works as a flag that suppresses the picker until Escape
' clears it. Key handling writes the editor text back to the grid, recomputes column 16 and moves
' the editor between rows.
Option Strict Off
Option Explicit On

Imports pmsCommonNet4v2.PmsCommonModuleNet4v2
Imports PmsGuidSourceNet4v2.PmsGUIDSourceModuleNet4v2
Imports PmsEngToHinConverterNet4v2.HindiNet4v2

Partial Friend Class SK_FrmOrder
    Inherits System.Windows.Forms.Form

    Private Sub Text21_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text21.Enter
        ' Every runtime error in this handler is ignored, so a failed lookup or grid access just
        ' continues with the next statement.
        On Error Resume Next
        Dim sTemp As String = String.Empty
        Dim cCol As Integer
        Dim billRno As Integer
        Dim amount As Double

        Text21.SelectAll()

        ' The picker logic applies only to these five columns; other columns just get the text
        ' selected and the gross check below.
        If ((MSHFlexGrid1.Col = 8) Or (MSHFlexGrid1.Col = 10) Or (MSHFlexGrid1.Col = 12) Or (MSHFlexGrid1.Col = 14) Or (MSHFlexGrid1.Col = 19)) Then
            billRno = MSHFlexGrid1.Row

            ' While Check9 is checked the picker is skipped, so re-entering the box does not
            ' reopen the list; Escape in Text21_KeyDown unchecks it again.
            If Check9.CheckState = System.Windows.Forms.CheckState.Unchecked Then
                If MSHFlexGrid1.Col = 8 Then
                    ' The row's RowData is used as the Pno1 value that filters the supplier query.
                    cCol = MSHFlexGrid1.get_RowData(billRno)
                    Check9.CheckState = System.Windows.Forms.CheckState.Checked
                    ' The four UNION branches gather party names linked to this product through
                    ' purchases, transfers in, direct product suppliers, and suppliers of the
                    ' product's company; UNION drops names found by more than one branch.
                    sTemp = "Select Distinct Party.pname From (Party INNER JOIN Purchase On Party.Pcode = Purchase.Pcode) INNER JOIN Purchasedetail On Purchasedetail.Sno = Purchase.Sno Where Purchasedetail.Pno1 = (" & cCol & ")" & " UNION " & "Select Distinct Party.pname From (Party INNER JOIN Transferin On Party.Pcode = Transferin.Pcode) INNER JOIN Transferindetail On Transferindetail.Sno = Transferin.Sno Where Transferindetail.Pno1 = (" & cCol & ")" & " UNION " & "Select Distinct Party.pname From (Party INNER JOIN Prodsupplier On Party.Pcode = Prodsupplier.Pcode) INNER JOIN Product On Prodsupplier.Pno1 = Product.Pno1 Where Product.Pno1 = (" & cCol & ")" & " UNION " & "Select Distinct Party.pname From (Party INNER JOIN Prodsupplier On Party.Pcode = Prodsupplier.Pcode) INNER JOIN Product On Prodsupplier.Company = Product.Company Where Product.Pno1 = (" & cCol & ")"
                    Sk_ModSelection.Sk_Selectionwindow(Text21, sTemp, "SUPPLIER LIST", pms.G_Con, Text21, 0)
                    Check9.CheckState = System.Windows.Forms.CheckState.Checked
                    ' After a successful validation, Text18 is read as the matching Pcode and
                    ' stored beside the name, here in hidden column 25 next to name column 8.
                    If Text21.Text.Trim <> "" And SK_Strvalidate(Text21, Text18, "Pcode", "pname", "Party", pms.G_Con, "") Then
                        MSHFlexGrid1.set_TextMatrix(billRno, 25, Val(Text18.Text))
                        MSHFlexGrid1.set_TextMatrix(billRno, 8, Text21.Text)
                    End If
                ElseIf MSHFlexGrid1.Col = 10 Then
                    Check9.CheckState = System.Windows.Forms.CheckState.Checked
                    ' Columns 10, 12 and 14 all list parties with accounttype 2 and keep their
                    ' codes in columns 26, 27 and 28 respectively.
                    sTemp = "Select pname As B From Party Where accounttype=2 Order By pname"
                    Sk_ModSelection.Sk_Selectionwindow(Text21, sTemp, "SUPPLIER LIST", pms.G_Con, Text21, 0)
                    If Text21.Text.Trim <> "" And SK_Strvalidate(Text21, Text18, "Pcode", "pname", "Party", pms.G_Con, "") Then
                        MSHFlexGrid1.set_TextMatrix(billRno, 26, Val(Text18.Text))
                        MSHFlexGrid1.set_TextMatrix(billRno, 10, Text21.Text)
                    End If
                ElseIf MSHFlexGrid1.Col = 12 Then
                    Check9.CheckState = System.Windows.Forms.CheckState.Checked
                    sTemp = "Select pname As B From Party Where accounttype=2 Order By pname"
                    Sk_ModSelection.Sk_Selectionwindow(Text21, sTemp, "SUPPLIER LIST", pms.G_Con, Text21, 0)
                    If Text21.Text.Trim <> "" And SK_Strvalidate(Text21, Text18, "Pcode", "pname", "Party", pms.G_Con, "") Then
                        MSHFlexGrid1.set_TextMatrix(billRno, 27, Val(Text18.Text))
                        MSHFlexGrid1.set_TextMatrix(billRno, 12, Text21.Text)
                    End If
                ElseIf MSHFlexGrid1.Col = 14 Then
                    Check9.CheckState = System.Windows.Forms.CheckState.Checked
                    sTemp = "Select pname As B From Party Where accounttype=2 Order By pname "
                    Sk_ModSelection.Sk_Selectionwindow(Text21, sTemp, "SUPPLIER LIST", pms.G_Con, Text21, 0)
                    If Text21.Text.Trim <> "" And SK_Strvalidate(Text21, Text18, "Pcode", "pname", "Party", pms.G_Con, "") Then
                        MSHFlexGrid1.set_TextMatrix(billRno, 28, Val(Text18.Text))
                        MSHFlexGrid1.set_TextMatrix(billRno, 14, Text21.Text)
                    End If
                ElseIf MSHFlexGrid1.Col = 19 Then
                    Check9.CheckState = System.Windows.Forms.CheckState.Checked
                    ' The tax column stores only the tax name, validated against taxplan.taxname;
                    ' no code column is written.
                    sTemp = "select taxplan.taxname from taxplan where orderby = 1 and applicablefor=2"
                    Sk_ModSelection.Sk_Selectionwindow(Text21, sTemp, "TAX LIST", pms.G_Con, Text21, 0)
                    If Text21.Text.Trim <> "" And SK_Strvalidate(Text21, Text18, "taxname", "taxname", "taxplan", pms.G_Con, "") Then
                        MSHFlexGrid1.set_TextMatrix(billRno, 19, Text21.Text)
                    End If
                End If
            End If
        End If
        ' This runs for every column, not just picker columns, whenever the button caption shows
        ' the form is in modify mode.
        If Command2.Text = "&Modify" Then
            amount = Sk_ModOrder.dm_CalculateGross_Amount("Modify", 17, Me)
            txtGrossAmt.Text = Format(amount, "#######0.00")
        End If
        amount = Nothing
        sTemp = Nothing
        billRno = Nothing
        cCol = Nothing
    End Sub

    Private Sub Text21_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text21.KeyDown
        On Error Resume Next
        Dim i As Integer
        Dim cCol As Integer
        Dim Tamt As Double

        ' Ctrl+D opens the purchase order history for the selected row; SuppressKeyPress stops the
        ' letter from being typed into the box.
        If eventArgs.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.D Then
            dmShowPreviousPurchaseOrderHistoryForSelectedGridRow()
            eventArgs.SuppressKeyPress = True
        Else
            ' Escape hides the editor and Picture2 and clears Check9 so the next entry can show
            ' the picker again.
            If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
                MSHFlexGrid1.Focus()
                Text21.Visible = False
                Picture2.Visible = False
                Check9.CheckState = System.Windows.Forms.CheckState.Unchecked
            End If
        End If
        ' In column 4, F2 opens the quantity panel for the row's RowData product, and F3 copies
        ' the value from that panel's grid cell (0, 7) into column 16.
        If MSHFlexGrid1.Col = 4 Then
            If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 Then
                cCol = MSHFlexGrid1.get_RowData(MSHFlexGrid1.Row)
                Sk_ModOrder.asLoadSaleQtyF2_ORD_New(Me, Me.asFrameF2, Me.asGridQtyF2, "saleautoshowqtyf2", Text21, cCol)
            ElseIf eventArgs.KeyCode = System.Windows.Forms.Keys.F3 Then
                Tamt = Val(Me.asGridQtyF2.get_TextMatrix(0, 7))
                ' Zero or non-numeric panel values leave column 16 unchanged; the panel is hidden
                ' either way.
                If Tamt > 0 Then
                    MSHFlexGrid1.set_TextMatrix(MSHFlexGrid1.Row, 16, Format(Tamt, "##0.00#######"))
                End If
                Me.asFrameF2.Visible = False
            End If
        End If

        If MSHFlexGrid1.Col = 4 Or MSHFlexGrid1.Col = 5 Or MSHFlexGrid1.Col = 6 Or MSHFlexGrid1.Col = 8 _
           Or MSHFlexGrid1.Col = 10 Or MSHFlexGrid1.Col = 12 Or MSHFlexGrid1.Col = 14 Then

            If eventArgs.KeyCode = System.Windows.Forms.Keys.Down Then
                i = MSHFlexGrid1.Row
                ' Down is ignored on the last grid row.
                If i < MSHFlexGrid1.Rows - 1 Then
                    ' The editor text is committed to the current cell before the amount is
                    ' recalculated, so an edit to column 4 or 14 counts in the new total.
                    MSHFlexGrid1.Text = Text21.Text
                    ' Column 16 becomes column 4 times column 14, then is reformatted with two
                    ' decimals; for example 3 and 12.5 give "37.50", and a non-numeric cell counts
                    ' as 0.
                    MSHFlexGrid1.set_TextMatrix(i, 16, Val(MSHFlexGrid1.get_TextMatrix(i, 4)) * Val(MSHFlexGrid1.get_TextMatrix(i, 14)))
                    MSHFlexGrid1.set_TextMatrix(i, 16, Format(Val(MSHFlexGrid1.get_TextMatrix(i, 16)), "########0.00"))
                    MSHFlexGrid1.Row = i + 1
                    ' The editor is repositioned only after Row changes, so it lands on the new
                    ' row.
                    Sk_ModOrder.SK_SetcursorForOrderQtyEdit(MSHFlexGrid1, Text21, Picture2)
                End If
            ElseIf eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then
                i = MSHFlexGrid1.Row
                ' Up cannot move above row 1.
                If i > 1 Then
                    MSHFlexGrid1.Text = Text21.Text
                    MSHFlexGrid1.set_TextMatrix(i, 16, Val(MSHFlexGrid1.get_TextMatrix(i, 4)) * Val(MSHFlexGrid1.get_TextMatrix(i, 14)))
                    MSHFlexGrid1.set_TextMatrix(i, 16, Format(Val(MSHFlexGrid1.get_TextMatrix(i, 16)), "########0.00"))
                    MSHFlexGrid1.Row = i - 1
                    Text18.Focus()
                    Sk_ModOrder.SK_SetcursorForOrderQtyEdit(MSHFlexGrid1, Text21, Picture2)
                End If
            End If
        End If

        Tamt = Nothing
        i = Nothing
        cCol = Nothing
    End Sub
End Class
