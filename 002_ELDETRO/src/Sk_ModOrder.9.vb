' Lets users edit an order grid in place and remove rows from it. One routine floats a text box,
' held in a panel, over the grid's current cell and loads it with that cell's text. The other
' routine removes a row after a yes/no prompt and selects a nearby row. On Error Resume Next means
' any failing step is skipped without being reported.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports ELDETRO.Pms_Ewaybill
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Module Sk_ModOrder

    ''' <summary>
    ''' Acts only when the grid has a row after row 0 and the current column is 4, 5, 6, 8, 10, 12,
    ''' 14, 16, 17, 19 or 21.
    ''' </summary>
    Public Function SK_SetcursorForOrderQtyEdit(ByRef P_Tgt As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByRef P_Nbox As System.Windows.Forms.TextBox, ByRef P_Container As Panel)
        On Error Resume Next

        ' These are locals, so each call starts them at 0.
        Dim P_PrevCol As Integer
        Dim P_PrevRow As Integer

        Dim P_CurCol As Integer
        Dim P_CurRow As Integer


        If P_Tgt.Rows > 1 Then
            If P_Tgt.Col = 4 Or P_Tgt.Col = 5 Or P_Tgt.Col = 6 Or P_Tgt.Col = 8 Or P_Tgt.Col = 10 Or P_Tgt.Col = 12 Or P_Tgt.Col = 14 Or P_Tgt.Col = 16 Or P_Tgt.Col = 17 Or P_Tgt.Col = 19 Or P_Tgt.Col = 21 Then

                P_Nbox.MaxLength = 0
                P_Nbox.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0E0FF)

                P_Container.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0E0FF)

                P_Nbox.TextAlign = 1
                P_CurCol = P_Tgt.Col
                P_CurRow = P_Tgt.Row

                If P_Container.Visible = True Then
                    P_Tgt.set_TextMatrix(P_PrevRow, P_PrevCol, P_Nbox.Text)
                End If
                P_PrevRow = P_CurRow
                P_PrevCol = P_CurCol

                P_Tgt.Row = P_PrevRow
                P_Tgt.Col = P_PrevCol

                If P_PrevCol = 4 Or P_PrevCol = 8 Or P_PrevCol = 10 Or P_PrevCol = 12 Or P_PrevCol = 14 Then
                    P_Nbox.BackColor = Color.Yellow
                End If
                ' The panel turns yellow for every editable column. The box turns yellow only for
                ' columns 4, 8, 10, 12 and 14, and other columns keep the colour set above.
                P_Container.BackColor = Color.Yellow

                P_Nbox.TextAlign = 0

                P_Nbox.Text = P_Tgt.get_TextMatrix(P_PrevRow, P_PrevCol)
                ' Grid cell sizes are in twips and are converted to pixels. Top is moved down 210
                ' twips from the cell.
                P_Container.Width = VB6.TwipsToPixelsX(P_Tgt.CellWidth)
                P_Container.Top = VB6.TwipsToPixelsY(P_Tgt.CellTop + 210)
                P_Container.Left = VB6.TwipsToPixelsX(P_Tgt.CellLeft + 0)
                P_Container.Height = VB6.TwipsToPixelsY(P_Tgt.CellHeight)

                ' The box is inset 40 twips on the left and 20 at the top. It is 80 twips narrower
                ' and 40 shorter than the panel, so a 1200-twip panel gives a 1120-twip box.
                P_Nbox.SetBounds(VB6.TwipsToPixelsX(40), VB6.TwipsToPixelsY(20), VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(P_Container.Width) - 80), VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(P_Container.Height) - 40))


                P_Container.Visible = True
                P_Nbox.Visible = True
                P_Nbox.Focus()
            End If
        End If

        P_PrevCol = 0
        P_PrevRow = 0
        P_CurCol = 0
        P_CurRow = 0
    End Function

    Public Function Sk_RemoveOrderGridProduct(SK_FrmOrder As SK_FrmOrder, ByRef P_Row As Object)
        On Error Resume Next

        Dim Buttonclick As MsgBoxResult

        With SK_FrmOrder
            Buttonclick = MsgBox("Remove The Current Record From Grid  !!!" & Chr(13) & "Are you Sure ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo)
            If Buttonclick = vbYes Then
                ' Moves the chosen row to the end, and shrinking Rows then drops it while the
                ' other rows keep their order. For example, with 5 rows, row 2 moves to index 4
                ' and Rows becomes 4.
                .MSHFlexGrid1.set_RowPosition(CInt(P_Row), (.MSHFlexGrid1.Rows - 1))
                .MSHFlexGrid1.Rows = .MSHFlexGrid1.Rows - 1
                ' If the removed row was the last one, the selection steps back. With P_Row 4 and
                ' Rows now 4, row 3 is selected.
                If P_Row < .MSHFlexGrid1.Rows Then
                    .MSHFlexGrid1.Row = CInt(P_Row)
                Else
                    .MSHFlexGrid1.Row = CInt(P_Row - 1)
                End If

                ' Colours the newly selected cell green.
                .MSHFlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
                .MSHFlexGrid1.Focus()
            End If
        End With
        Buttonclick = 0
    End Function


End Module
