' Lets the floating text box Text21 act as an in-place cell editor over MSHFlexGrid1, with
' behaviour that depends on the RdbProductModification radio button. Escape hides the editor. Up
' and Down write the typed text into the current cell, and in stock-opening mode also refill
' dependent price columns. They then pass the form to a modify routine and move the editor one
' row. Ctrl+E, F12 or Space replaces the editor text with a rate from Sk_RateWithoutTax_250310,
' taken from column 7 or 10.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Friend Class Sk_FrmProdStockOpening
    Inherits System.Windows.Forms.Form

    Private Sub Text21_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text21.KeyDown
        ' Together with Resume Next at the label, any statement that raises an error is skipped
        ' and the handler carries on with the following statement.
        On Error GoTo Err_Renamed
        Dim KeyCode As Short = eventArgs.KeyCode
        ' Modifier flags sit above bit 16 of KeyData, so integer division leaves them alone: Shift
        ' gives 1, Control gives 2 and Alt gives 4. For example, Ctrl+E is &H20045, and &H20045 \
        ' &H10000 = 2.
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        ' There is no Exit Sub here, but no later branch matches Escape, so nothing else runs.
        If KeyCode = System.Windows.Forms.Keys.Escape Then
            Picture2.Visible = False
            MSHFlexGrid1.Focus()
            Text21.Visible = False
        End If
        If RdbProductModification.Checked = True Then
            ' In product-modification mode only columns 0 to 12 and 16 to 18 respond to arrows;
            ' keys in other columns leave the grid untouched.
            If MSHFlexGrid1.Col = 0 Or MSHFlexGrid1.Col = 1 Or MSHFlexGrid1.Col = 2 Or MSHFlexGrid1.Col = 3 Or MSHFlexGrid1.Col = 4 Or MSHFlexGrid1.Col = 5 Or MSHFlexGrid1.Col = 6 Or MSHFlexGrid1.Col = 7 Or MSHFlexGrid1.Col = 8 Or MSHFlexGrid1.Col = 9 Or MSHFlexGrid1.Col = 10 Or MSHFlexGrid1.Col = 11 Or MSHFlexGrid1.Col = 12 Or MSHFlexGrid1.Col = 16 Or MSHFlexGrid1.Col = 17 Or MSHFlexGrid1.Col = 18 Then
                If KeyCode = System.Windows.Forms.Keys.Down Then
                    Dim lRow As Integer = MSHFlexGrid1.Row
                    Dim lCol As Integer = MSHFlexGrid1.Col
                    ' The cell is written before RK_ModifyProductNo is called, so that routine
                    ' reads the edited value from the grid.
                    MSHFlexGrid1.TextMatrix(lRow, lCol) = Text21.Text
                    Call RK_ModifyProductNo(Me)
                    ' Rows - 1 is the last row index, so on the last row the value is saved but
                    ' the editor stays put.
                    If lRow < MSHFlexGrid1.Rows - 1 Then
                        ' Row has not changed yet, so this writes into the same cell as TextMatrix
                        ' did above.
                        MSHFlexGrid1.Text = Text21.Text
                        If lRow = MSHFlexGrid1.Rows Then
                            MSHFlexGrid1.Row = lRow
                        Else
                            MSHFlexGrid1.Row = lRow + 1
                        End If
                        ' Called after Row has moved, so it works from the new row.
                        Call RK_SetcursorForProdEdit(MSHFlexGrid1, Text21, Picture2)

                    End If
                ElseIf KeyCode = System.Windows.Forms.Keys.Up Then
                    Dim lRow As Integer = MSHFlexGrid1.Row
                    Dim lCol As Integer = MSHFlexGrid1.Col
                    MSHFlexGrid1.TextMatrix(lRow, lCol) = Text21.Text
                    Call RK_ModifyProductNo(Me)
                    ' Moving up stops at row 1, so the editor never lands on row 0.
                    If lRow > 1 Then
                        MSHFlexGrid1.Text = Text21.Text
                        MSHFlexGrid1.Row = lRow - 1
                        Call RK_SetcursorForProdEdit(MSHFlexGrid1, Text21, Picture2)
                    End If
                End If
            End If

        Else

            ' Stock-opening mode has its own set of arrow-editable columns.
            If MSHFlexGrid1.Col = 1 Or MSHFlexGrid1.Col = 3 Or MSHFlexGrid1.Col = 4 Or MSHFlexGrid1.Col = 5 Or MSHFlexGrid1.Col = 6 Or MSHFlexGrid1.Col = 7 Or MSHFlexGrid1.Col = 10 Or MSHFlexGrid1.Col = 12 Or MSHFlexGrid1.Col = 11 Or MSHFlexGrid1.Col = 16 Or MSHFlexGrid1.Col = 17 Or MSHFlexGrid1.Col = 23 Or MSHFlexGrid1.Col = 24 Or MSHFlexGrid1.Col = 26 Or MSHFlexGrid1.Col = 27 Or MSHFlexGrid1.Col = 31 Or MSHFlexGrid1.Col = 32 Or MSHFlexGrid1.Col = 33 Or MSHFlexGrid1.Col = 34 Then
                If KeyCode = System.Windows.Forms.Keys.Down Then
                    Dim lRow As Integer = MSHFlexGrid1.Row
                    Dim lCol As Integer = MSHFlexGrid1.Col
                    MSHFlexGrid1.TextMatrix(lRow, lCol) = Text21.Text
                    ' For PMSR, a value typed into column 10 is kept in column 22, and column 10
                    ' becomes column 22 minus column 13. For example, typing 100 with 5 in column
                    ' 13 leaves "100" in column 22 and "95.00" in column 10.
                    If asProjectType() = "PMSR" Then
                        If lCol = 10 Then
                            MSHFlexGrid1.TextMatrix(lRow, 22) = MSHFlexGrid1.TextMatrix(lRow, 10) 'SP
                            MSHFlexGrid1.TextMatrix(lRow, 10) = Val(MSHFlexGrid1.TextMatrix(lRow, 22)) - Val(MSHFlexGrid1.TextMatrix(lRow, 13))
                            MSHFlexGrid1.TextMatrix(lRow, 10) = Format(Val(MSHFlexGrid1.TextMatrix(lRow, 10)), "########0.00")
                        End If
                        If lCol = 13 Then 'disc
                            ' The column 10 value is rebuilt from the stored column 22, not from
                            ' what column 10 currently shows.
                            MSHFlexGrid1.TextMatrix(lRow, 10) = Val(MSHFlexGrid1.TextMatrix(lRow, 22)) - Val(MSHFlexGrid1.TextMatrix(lRow, 13))
                            MSHFlexGrid1.TextMatrix(lRow, 10) = Format(Val(MSHFlexGrid1.TextMatrix(lRow, 10)), "########0.00")
                        End If
                        If lCol = 10 Or lCol = 12 Or lCol = 13 Or lCol = 2 Or lCol = 3 Or lCol = 11 Or lCol = 6 Then 'SPNet
                            ' Column 14 is refilled from twelve row values passed to
                            ' Sk_GetProdStockOpNetRate, with "0" as its second argument.
                            MSHFlexGrid1.TextMatrix(lRow, 14) = Sk_GetProdStockOpNetRate(MSHFlexGrid1.TextMatrix(lRow, 10), "0", MSHFlexGrid1.TextMatrix(lRow, 12), MSHFlexGrid1.TextMatrix(lRow, 13), MSHFlexGrid1.TextMatrix(lRow, 3), MSHFlexGrid1.TextMatrix(lRow, 5), MSHFlexGrid1.TextMatrix(lRow, 11), MSHFlexGrid1.TextMatrix(lRow, 15), MSHFlexGrid1.TextMatrix(lRow, 6), MSHFlexGrid1.TextMatrix(lRow, 18), MSHFlexGrid1.TextMatrix(lRow, 19), MSHFlexGrid1.TextMatrix(lRow, 20))
                        End If
                    Else
                        ' Other project types fill column 14 through Sk_GetProdStockOpNetRatePmsw,
                        ' which receives typed values instead of raw cell text.
                        If lCol = 10 Or lCol = 6 Or lCol = 18 Or lCol = 12 Or lCol = 3 Or lCol = 4 Or lCol = 11 Then 'SPNet
                            Dim SP As Double = Val(MSHFlexGrid1.TextMatrix(lRow, 10))
                            ' This uses implicit conversion, not Val, so non-numeric text raises
                            ' an error instead of becoming 0, and the error handler moves on to
                            ' the next line.
                            Dim DiscP As Double = MSHFlexGrid1.TextMatrix(lRow, 6)
                            Dim TaxCat As String = Trim(MSHFlexGrid1.TextMatrix(lRow, 18))
                            Dim disc As Double = Val(MSHFlexGrid1.TextMatrix(lRow, 12))
                            Dim CentralTaxP As Double = Val(MSHFlexGrid1.TextMatrix(lRow, 3))
                            Dim StateTaxP As Double = Val(MSHFlexGrid1.TextMatrix(lRow, 4))
                            Dim Unit As String = MSHFlexGrid1.TextMatrix(lRow, 11)
                            ' Converting to Long rounds away any fractional part of column 15.
                            Dim CessP As Long = MSHFlexGrid1.TextMatrix(lRow, 15)
                            Dim SPNet As Double = Sk_GetProdStockOpNetRatePmsw(SP, DiscP, TaxCat, disc, CentralTaxP, StateTaxP, Unit, CessP)
                            MSHFlexGrid1.TextMatrix(lRow, 14) = SPNet
                        End If
                    End If
                    ' Columns 3, 4 and 5 pass 1 as the second argument; any other column uses the
                    ' routine's default. Col still equals lCol here.
                    If MSHFlexGrid1.Col = 3 Or MSHFlexGrid1.Col = 4 Or MSHFlexGrid1.Col = 5 Then
                        Call SK_ModifyProdStockOpening(Me, 1)
                    Else
                        Call SK_ModifyProdStockOpening(Me)
                    End If

                    ' Same row-advance rule as in product-modification mode.
                    If lRow < MSHFlexGrid1.Rows - 1 Then
                        MSHFlexGrid1.Text = Text21.Text
                        If lRow = MSHFlexGrid1.Rows Then
                            MSHFlexGrid1.Row = lRow
                        Else
                            MSHFlexGrid1.Row = lRow + 1
                        End If
                        ' The stock-opening cursor routine also receives Text13 and Text14.
                        Call SK_SetcursorForProdStockOpeningEdit(MSHFlexGrid1, Text21, Picture2, Text13, Text14)

                    End If
                ElseIf KeyCode = System.Windows.Forms.Keys.Up Then
                    Dim lRow As Integer = MSHFlexGrid1.Row
                    Dim lCol As Integer = MSHFlexGrid1.Col
                    ' The Up key repeats the Down key's commit and recalculation, then moves one
                    ' row up.
                    MSHFlexGrid1.TextMatrix(lRow, lCol) = Text21.Text
                    If asProjectType() = "PMSR" Then
                        If lCol = 10 Then
                            MSHFlexGrid1.TextMatrix(lRow, 22) = MSHFlexGrid1.TextMatrix(lRow, 10) 'SP
                            MSHFlexGrid1.TextMatrix(lRow, 10) = Val(MSHFlexGrid1.TextMatrix(lRow, 22)) - Val(MSHFlexGrid1.TextMatrix(lRow, 13))
                            MSHFlexGrid1.TextMatrix(lRow, 10) = Format(Val(MSHFlexGrid1.TextMatrix(lRow, 10)), "########0.00")
                        End If
                        If lCol = 13 Then 'disc
                            MSHFlexGrid1.TextMatrix(lRow, 10) = Val(MSHFlexGrid1.TextMatrix(lRow, 22)) - Val(MSHFlexGrid1.TextMatrix(lRow, 13))
                            MSHFlexGrid1.TextMatrix(lRow, 10) = Format(Val(MSHFlexGrid1.TextMatrix(lRow, 10)), "########0.00")
                        End If
                        If lCol = 10 Or lCol = 12 Or lCol = 13 Or lCol = 2 Or lCol = 3 Or lCol = 11 Or lCol = 6 Then 'SPNet
                            MSHFlexGrid1.TextMatrix(lRow, 14) = Sk_GetProdStockOpNetRate(MSHFlexGrid1.TextMatrix(lRow, 10), "0", MSHFlexGrid1.TextMatrix(lRow, 12), MSHFlexGrid1.TextMatrix(lRow, 13), MSHFlexGrid1.TextMatrix(lRow, 3), MSHFlexGrid1.TextMatrix(lRow, 5), MSHFlexGrid1.TextMatrix(lRow, 11), MSHFlexGrid1.TextMatrix(lRow, 15), MSHFlexGrid1.TextMatrix(lRow, 6), MSHFlexGrid1.TextMatrix(lRow, 18), MSHFlexGrid1.TextMatrix(lRow, 19), MSHFlexGrid1.TextMatrix(lRow, 20))
                        End If
                    Else
                        If lCol = 10 Or lCol = 6 Or lCol = 18 Or lCol = 12 Or lCol = 3 Or lCol = 4 Or lCol = 11 Then 'SPNet
                            Dim SP As Double = Val(MSHFlexGrid1.TextMatrix(lRow, 10))
                            Dim DiscP As Double = MSHFlexGrid1.TextMatrix(lRow, 6)
                            Dim TaxCat As String = Trim(MSHFlexGrid1.TextMatrix(lRow, 18))
                            Dim disc As Double = Val(MSHFlexGrid1.TextMatrix(lRow, 12))
                            Dim CentralTaxP As Double = Val(MSHFlexGrid1.TextMatrix(lRow, 3))
                            Dim StateTaxP As Double = Val(MSHFlexGrid1.TextMatrix(lRow, 4))
                            Dim Unit As String = MSHFlexGrid1.TextMatrix(lRow, 11)
                            Dim CessP As Long = MSHFlexGrid1.TextMatrix(lRow, 15)
                            Dim SPNet As Double = Sk_GetProdStockOpNetRatePmsw(SP, DiscP, TaxCat, disc, CentralTaxP, StateTaxP, Unit, CessP)
                            MSHFlexGrid1.TextMatrix(lRow, 14) = SPNet
                        End If
                    End If
                    If MSHFlexGrid1.Col = 3 Or MSHFlexGrid1.Col = 4 Or MSHFlexGrid1.Col = 5 Then
                        Call SK_ModifyProdStockOpening(Me, 1)
                    Else
                        Call SK_ModifyProdStockOpening(Me)
                    End If
                    ' As with Down, the value is saved before the move, so pressing Up on row 1
                    ' still commits the edit.
                    If lRow > 1 Then
                        MSHFlexGrid1.Text = Text21.Text
                        MSHFlexGrid1.Row = lRow - 1
                        Call SK_SetcursorForProdStockOpeningEdit(MSHFlexGrid1, Text21, Picture2, Text13, Text14)
                    End If
                End If
            End If
        End If
        ' This block runs in both modes and for any column, but it only changes anything when the
        ' column is 7 or 10.
        If (Shift = 2 And KeyCode = System.Windows.Forms.Keys.E) Or (Shift = 0 And KeyCode = System.Windows.Forms.Keys.F12) Or (Shift = 0 And KeyCode = System.Windows.Forms.Keys.Space) Then
            Dim lRow, lCol As Integer
            Dim tax, rate, typ, taxpercent As Double
            Dim Unit As String
            lRow = MSHFlexGrid1.Row
            lCol = MSHFlexGrid1.Col
            ' The typed text is committed first, so the value read back below is the one just
            ' entered.
            MSHFlexGrid1.TextMatrix(lRow, lCol) = Text21.Text
            ' Column 18 is passed as the unit and column 6 as the tax percentage.
            Unit = Trim(MSHFlexGrid1.TextMatrix(lRow, 18))
            taxpercent = Val(MSHFlexGrid1.TextMatrix(lRow, 6))
            If lCol = 7 Then
                tax = Val(MSHFlexGrid1.TextMatrix(lRow, 7))
                ' A zero, negative or non-numeric value exits without touching the editor, though
                ' the cell has already received the typed text.
                If tax <= 0 Then Exit Sub
                typ = tax
                typ = Sk_RateWithoutTax_250310(typ, Unit, taxpercent)
                ' Only the editor text changes; the cell keeps the tax-inclusive figure until the
                ' next arrow key commits the editor.
                Text21.Text = DecimalUpto24Num(typ)
            End If
            If lCol = 10 Then
                rate = Val(MSHFlexGrid1.TextMatrix(lRow, 10))
                If rate <= 0 Then Exit Sub
                typ = rate
                typ = Sk_RateWithoutTax_250310(typ, Unit, taxpercent)
                Text21.Text = DecimalUpto24Num(typ)
            End If

        End If

        ' Keeps normal flow from falling into the error label.
        Exit Sub
Err_Renamed:
        Resume Next
    End Sub

End Class
