' Positions a floating in-cell editor over the current cell of a hierarchical flex grid. Columns 9
' and 10 get the masked date box, and every other column gets the plain text box. Both editors sit
' inside one container panel whose Tag records the starting text. When the column is out of view,
' the editors are hidden and focus returns to the grid.
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Module Sk_ModBillCollection


    Function SK_SetcursorBillDues(ByRef P_Tgt As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByRef P_Nbox As TextBox, ByRef P_Container As Panel, ByRef P_Msk As MaskedTextBox)
        On Error GoTo ERR_Renamed
        Dim Row, Col As Integer
        Dim LRS As Object
        Col = P_Tgt.Col
        Row = P_Tgt.Row
        ' With one row or fewer there is only the header row, so no cell is edited.
        If P_Tgt.Rows <= 1 Then Exit Function
        Dim myRow, myCol As Integer
        myRow = Row : myCol = Col
        ' Re-selecting the cell makes CellWidth, CellTop, CellLeft and CellHeight describe this
        ' cell.
        P_Tgt.Row = myRow : P_Tgt.Col = myCol
        If myCol = 9 Or myCol = 10 Then
            If P_Tgt.TextMatrix(myRow, myCol).ToString.Trim <> "" Then
                ' CDate parses the stored date, and the result is shown as day/month/year; text
                ' that does not parse raises an error, which the handler skips with Resume Next.
                P_Msk.Text = Format(CDate(P_Tgt.TextMatrix(myRow, myCol)), "dd/MM/yyyy")
            Else
                ' Dropping the mask first lets the text be fully emptied before the date mask is
                ' restored.
                P_Msk.Mask = ""
                P_Msk.Text = ""
                P_Msk.Mask = "##/##/####"
            End If
            If P_Tgt.ColIsVisible(myCol) = True Then
                ' Grid metrics are in twips, and the container sits 120 twips below and 60 twips
                ' right of the cell; at 15 twips per pixel, a 1500-twip cell gives a
                ' 100-pixel-wide container.
                P_Container.Width = VB6.TwipsToPixelsX(P_Tgt.CellWidth)
                P_Container.Top = VB6.TwipsToPixelsY(P_Tgt.CellTop + 120)
                P_Container.Left = VB6.TwipsToPixelsX(P_Tgt.CellLeft + 60)
                P_Container.Height = VB6.TwipsToPixelsY(P_Tgt.CellHeight - 20)
                ' The editor is inset 40 by 20 twips and made 80 by 40 twips smaller, so it stays
                ' inside the container's edges.
                P_Msk.SetBounds(VB6.TwipsToPixelsX(40), VB6.TwipsToPixelsY(20), VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(P_Container.Width) - 80), VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(P_Container.Height) - 40))

                P_Container.Visible = True
                P_Msk.Visible = True
                P_Nbox.Visible = False
                ' An empty mask displays only its separators, so a blank date leaves Tag
                ' unchanged.
                If Replace(P_Msk.Text, " ", "") <> "//" Then P_Container.Tag = P_Msk.Text
                LRS.value = 1
                P_Msk.Focus()
            Else
                P_Container.Visible = False
                P_Msk.Visible = False
                P_Nbox.Visible = False
                P_Tgt.Focus()
            End If
        Else

            P_Nbox.Text = P_Tgt.TextMatrix(myRow, myCol)

            If P_Tgt.ColIsVisible(myCol) = True Then
                P_Container.Width = VB6.TwipsToPixelsX(P_Tgt.CellWidth)
                P_Container.Top = VB6.TwipsToPixelsY(P_Tgt.CellTop + 120)
                P_Container.Left = VB6.TwipsToPixelsX(P_Tgt.CellLeft + 60)
                P_Container.Height = VB6.TwipsToPixelsY(P_Tgt.CellHeight - 20)
                P_Nbox.SetBounds(VB6.TwipsToPixelsX(40), VB6.TwipsToPixelsY(20), VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(P_Container.Width) - 80), VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(P_Container.Height) - 40))

                ' Columns 5 and 6 are right-aligned, and column 7 gets its own background colour.
                If myCol = 5 Or myCol = 6 Then
                    P_Nbox.TextAlign = HorizontalAlignment.Right
                    P_Nbox.BackColor = System.Drawing.ColorTranslator.FromOle(&H80000005)
                ElseIf myCol = 7 Then
                    P_Nbox.TextAlign = HorizontalAlignment.Left
                    P_Nbox.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
                Else
                    P_Nbox.TextAlign = HorizontalAlignment.Left
                    P_Nbox.BackColor = System.Drawing.ColorTranslator.FromOle(&H80000005)
                End If
                P_Container.Visible = True
                P_Nbox.Visible = True
                P_Msk.Visible = False
                ' Tag keeps the text shown when editing began.
                P_Container.Tag = P_Nbox.Text
                LRS.value = 1

                P_Nbox.Focus()
            Else
                P_Container.Visible = False
                P_Nbox.Visible = False
                P_Msk.Visible = False
                P_Tgt.Focus()
            End If
        End If
        LRS = Nothing
        myRow = 0 : myCol = 0 : Col = 0 : Row = 0
        Exit Function
ERR_Renamed:
        ' Any runtime error continues at the following statement, so this routine never raises.
        Resume Next
    End Function

End Module
