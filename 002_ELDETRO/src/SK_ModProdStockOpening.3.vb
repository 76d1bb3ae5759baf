' Opens an in-place editor over the grid's current cell for product stock opening entry. The
' single function checks that the current column may be edited, then prepares the editor: a date
' mask for a masked box, or an unlimited length for a text box. It loads the cell's text,
' positions the panel over the cell and sets alignment and length limits by column. It copies two
' quantity columns into the qty boxes, then shows and focuses the editor. The caller must set the
' grid's Row and Col to the target cell first.
Imports System.Data.OleDb
Imports PMSWNET.GlobalModule
Imports pmsCommonNet4v2
Imports PmsPartyModificationNet4v2
Imports PmsEngToHinConverterNet4v2
Imports ADODB
Imports MSHierarchicalFlexGridLib
Imports AxMSHierarchicalFlexGridLib
Imports Microsoft.Office.Interop
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6.Support


Partial Module SK_ModProdStockOpening

#Region "Methods"

#Region "Grid"

    ''' <summary>
    ''' Sets cursor to specified cell of grid for edit. 
    ''' </summary>
    ''' <param name="P_Tgt">Grid.</param>
    ''' <param name="P_Nbox">Textbox to be used for data entry.</param>
    ''' <param name="P_Container">Panel for textbox,box 1(and box 2).</param>
    ''' <param name="P_Qbox1">First qty textbox.</param>
    ''' <param name="P_Qbox2">Second qty textbox.</param>
    ''' <remarks></remarks>
    Function SK_SetcursorForProdStockOpeningEdit(ByRef P_Tgt As AxMSHFlexGrid, ByRef P_Nbox As Object, ByRef P_Container As Panel, ByRef P_Qbox1 As TextBox, ByRef P_Qbox2 As TextBox) As Object
        ' Because P_Nbox is late-bound Object, a missing property raises an error here, which is
        ' skipped silently. No return value is ever assigned, so the function returns Nothing.
        On Error Resume Next
        Dim I, J As Integer
        Dim tRow, tCol As Integer
        ' Nothing is shown unless the grid has rows beyond the header, the current column is not
        ' 0, and it is not one of columns 14, 15, 16, 21, 23, 24 or 25.
        If (P_Tgt.Rows > 1 And P_Tgt.Col > 0) And P_Tgt.Col <> 14 And P_Tgt.Col <> 15 And P_Tgt.Col <> 16 And P_Tgt.Col <> 21 And P_Tgt.Col <> 23 And P_Tgt.Col <> 24 And P_Tgt.Col <> 25 Then
            If TypeOf P_Nbox Is MaskedTextBox Then
                ' The mask is cleared before the text is emptied so that the old mask cannot
                ' reject the change. The new mask depends on pms.UseDateInDMY.
                P_Nbox.mask = ""
                P_Nbox.Text = ""
                If pms.UseDateInDMY = True Then
                    P_Nbox.mask = "##/##/####"
                Else
                    P_Nbox.mask = "##/####"
                End If
            Else
                ' Zero removes the length limit. A text box then gets its column-specific limit
                ' further down.
                P_Nbox.MaxLength = 0
            End If
            ' The editor and its panel get the same back colour, so the panel border blends with
            ' the box.
            P_Nbox.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0E0FF)
            P_Container.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0E0FF)

            tCol = P_Tgt.Col
            tRow = P_Tgt.Row
            I = tRow
            J = tCol
            P_Tgt.Row = I

            P_Tgt.Col = J
            ' For column 2, an empty cell gets a seven-character placeholder shaped like the
            ' "##/####" mask, so the blank slots line up.
            If Val(tCol) = 2 Then

                If P_Tgt.TextMatrix(I, J) = "" Then
                    P_Nbox.Text = "  /    "
                Else
                    P_Nbox.Text = P_Tgt.TextMatrix(I, J)
                End If
            Else
                P_Nbox.Text = P_Tgt.TextMatrix(I, J)
            End If

            ' Cell metrics are in twips and are converted to pixels. The panel is offset 170 twips
            ' down and 40 twips right of the cell.
            P_Container.Width = VB6.TwipsToPixelsX(P_Tgt.CellWidth)
            P_Container.Top = VB6.TwipsToPixelsY(P_Tgt.CellTop + 170)
            P_Container.Left = VB6.TwipsToPixelsX(P_Tgt.CellLeft + 40)
            P_Container.Height = VB6.TwipsToPixelsY(P_Tgt.CellHeight)
            ' The editor sits 40 twips in and 20 twips down inside the panel, and shrinks by 80
            ' twips in width and 40 in height. For example, a 1200-twip-wide panel yields a
            ' 1120-twip-wide editor.
            P_Nbox.SetBounds(VB6.TwipsToPixelsX(40), VB6.TwipsToPixelsY(20), VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(P_Container.Width) - 80), VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(P_Container.Height) - 40))
            ' Only a plain TextBox gets alignment and a length limit. A masked box keeps the
            ' length its mask allows.
            If TypeOf P_Nbox Is TextBox Then
                ' TextAlign 0 is left and 1 is right. The listed columns are left-aligned and
                ' every other column is right-aligned.
                If tCol = 2 Or tCol = 11 Or tCol = 16 Or tCol = 17 Or tCol = 23 Or tCol = 24 Or tCol = 26 Or tCol = 27 Or tCol = 36 Or tCol = 37 Or tCol = 38 Or tCol = 39 Or tCol = 40 Or tCol = 41 Or tCol = 42 Or tCol = 43 Or tCol = 44 Or tCol = 45 Or tCol = 46 Then
                    P_Nbox.TextAlign = 0
                Else
                    P_Nbox.TextAlign = 1
                End If

                ' Columns 38 to 40 allow 50 characters and columns 41 to 45 allow 250. Columns 36,
                ' 37, 46 and any other column allow 100.
                If tCol = 36 Then ' lot no referance
                    P_Nbox.MaxLength = 100
                Else
                    If tCol = 37 Then ' size
                        P_Nbox.MaxLength = 100
                    Else
                        If tCol = 38 Then ' tagno
                            P_Nbox.MaxLength = 50
                        Else
                            If tCol = 39 Then ' Artiseal
                                P_Nbox.MaxLength = 50
                            Else
                                If tCol = 40 Then ' designno
                                    P_Nbox.MaxLength = 50
                                Else
                                    If tCol = 41 Then ' colorcode
                                        P_Nbox.MaxLength = 250
                                    Else
                                        If tCol = 42 Then
                                            P_Nbox.MaxLength = 250
                                        Else
                                            If tCol = 43 Then
                                                P_Nbox.MaxLength = 250
                                            Else
                                                If tCol = 44 Then
                                                    P_Nbox.MaxLength = 250
                                                Else
                                                    If tCol = 45 Then
                                                        P_Nbox.MaxLength = 250
                                                    Else
                                                        If tCol = 46 Then ' ponoctrlno
                                                            P_Nbox.MaxLength = 100
                                                        Else
                                                            P_Nbox.MaxLength = 100
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
            ' The first qty box always takes column 3. The second takes column 5 when the project
            ' type is "PMSR", otherwise column 4.
            P_Qbox1.Text = P_Tgt.TextMatrix(I, 3)

            If asProjectType() = "PMSR" Then
                P_Qbox2.Text = P_Tgt.TextMatrix(I, 5)
            Else
                P_Qbox2.Text = P_Tgt.TextMatrix(I, 4)
            End If

            ' The panel is made visible before Focus is called, because focus cannot go to a
            ' control inside a hidden panel.
            P_Container.Visible = True
            P_Nbox.Visible = True
            P_Nbox.Focus()
        End If
        tCol = 0
        tRow = 0
        I = 0
        J = 0
    End Function

#End Region

#End Region
End Module
