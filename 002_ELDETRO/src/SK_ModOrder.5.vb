' Handles the Space and F3 keys on the order grid's four purchase tax selector columns, 7, 9, 11
' and 13. Each selector is paired with the column to its right and backed by a hidden flag column,
' 29 to 32, that holds 1 or 0. Space works on the current row only: it clears the other three
' selectors, toggles the chosen one, and then revalidates and recalculates through
' dmValidateBouncedProductBySupp and PurOrderCal. F3 works on a whole column from row 1 down,
' keeps a column-level on/off state in the grid's ColData, and ends with SK_RefreshMshSelection.
' Both paths move the grid cursor and put it back on the starting cell at the end.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports pmsCommonNet4v2.pmsCommonData
Imports PmsGuidSourceNet4v2.PmsGuidSourceData
Imports pmsMarqueeNet4v2.pmsCommonMarquee
Imports pmsMarqueeNet4v2.pmsCommonMarquee.clsApplication
Imports PmsGstValidationDll.clsPmsGstUpDn
Imports PmsGstValidationDll.clsPmsGstValidation
Imports PmsGstValidationDll.clsPmsGstErrSort
Imports System.Dynamic
Imports PmsGstValidationDll.enumGst
Imports pmsClosing.clsPMSClosing

Partial Module Sk_ModOrder
    ''' <summary>
    ''' P_Frm is late bound and must expose Image1 and Image2, whose images mark a selector as off
    ''' and on. KeyCode is compared with Keys values, so any other key skips both cases and only
    ''' reaches the cursor restore at the end. The function never assigns its result, so callers get
    ''' Nothing.
    ''' </summary>
    Function SK_OrderSplSel(ByRef P_Frm As Object, ByRef KeyCode As Object, ByRef P_Tgt As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid) As Object
        ' With On Error Resume Next, a failing statement is skipped and execution goes on with the
        ' next one, so a bad cell value or a missing form member does not stop the remaining cell
        ' updates.
        On Error Resume Next
        Dim G_iRow, G_iCol As Integer
        ' The starting cell is saved because both key paths move the cursor to paint other cells,
        ' and the end of the function returns it here.
        G_iRow = P_Tgt.Row
        G_iCol = P_Tgt.Col

        Select Case KeyCode
            ' Space makes the four selectors act as a radio group within the row. The pair the
            ' cell belongs to (7/8, 9/10, 11/12 or 13/14) picks the selector and its flag column
            ' (29, 30, 31 or 32). Example: row 3 has flag 29 set, and Space is pressed in column
            ' 10 with text there. Flags 29, 31 and 32 become 0 and flag 30 goes from 0 to 1, so at
            ' most one flag in the row is 1.
            Case System.Windows.Forms.Keys.Space
                '**** Purchase Tax Radio Buttons PurTaxPer
                If G_iCol = 7 Or G_iCol = 8 Then
                    ' A selector can change only when the even column of its pair holds text.
                    ' Otherwise the user is asked for a supplier name and focus goes back to the
                    ' original cell.
                    If P_Tgt.get_TextMatrix(G_iRow, 8).Trim <> "" Then
                        ' In single fill mode, CellPicture and CellBackColor affect only the
                        ' current cell, so changing Col while Row stays put paints one cell of the
                        ' current row at a time.
                        P_Tgt.Col = 9
                        P_Tgt.CellPicture = P_Frm.Image1.image
                        P_Tgt.CellBackColor = P_Tgt.BackColorFixed
                        ' The flag columns hold the row's state as text, so each picture reset is
                        ' paired with writing 0 to the matching flag to keep display and data in
                        ' step.
                        P_Tgt.set_TextMatrix(G_iRow, 30, 0)

                        P_Tgt.Col = 11
                        P_Tgt.CellPicture = P_Frm.Image1.image
                        P_Tgt.CellBackColor = P_Tgt.BackColorFixed
                        P_Tgt.set_TextMatrix(G_iRow, 31, 0)

                        P_Tgt.Col = 13
                        P_Tgt.CellPicture = P_Frm.Image1.image
                        P_Tgt.CellBackColor = P_Tgt.BackColorFixed
                        P_Tgt.set_TextMatrix(G_iRow, 32, 0)

                        ' The flag is compared with 0. A flag of 0 turns the selector on (Image2
                        ' on red), and any other value turns it off (Image1 on the fixed back
                        ' color), so pressing Space twice on the same selector clears it.
                        If P_Tgt.get_TextMatrix(G_iRow, 29) = 0 Then
                            P_Tgt.Col = 7
                            P_Tgt.CellPicture = P_Frm.Image2.image
                            P_Tgt.CellBackColor = Color.Red
                            P_Tgt.set_TextMatrix(G_iRow, 29, 1)
                        Else
                            P_Tgt.Col = 7
                            P_Tgt.CellPicture = P_Frm.Image1.image
                            P_Tgt.CellBackColor = P_Tgt.BackColorFixed
                            P_Tgt.set_TextMatrix(G_iRow, 29, 0)
                        End If
                    Else
                        ' Nothing in the row changes on this path, but control still reaches the
                        ' validation and recalculation calls after the If block.
                        MsgBox("Please Enter Supplier Name ???", MsgBoxStyle.Information)
                        P_Tgt.Row = G_iRow
                        P_Tgt.Col = G_iCol
                        P_Tgt.Focus()
                    End If
                ElseIf G_iCol = 9 Or G_iCol = 10 Then
                    '*** Purchase Tax Radio Buttons PurTax1Per
                    If P_Tgt.get_TextMatrix(G_iRow, 10).Trim <> "" Then
                        ' Same pattern as the column 7 branch with the roles shifted: selectors 7,
                        ' 11 and 13 and flags 29, 31 and 32 are cleared, and then selector 9
                        ' toggles flag 30 based on its current value.
                        P_Tgt.Col = 7
                        P_Tgt.CellPicture = P_Frm.Image1.image
                        P_Tgt.CellBackColor = P_Tgt.BackColorFixed
                        P_Tgt.set_TextMatrix(G_iRow, 29, 0)

                        P_Tgt.Col = 11
                        P_Tgt.CellPicture = P_Frm.Image1.image
                        P_Tgt.CellBackColor = P_Tgt.BackColorFixed
                        P_Tgt.set_TextMatrix(G_iRow, 31, 0)
                        P_Tgt.Col = 13
                        P_Tgt.CellPicture = P_Frm.Image1.image
                        P_Tgt.CellBackColor = P_Tgt.BackColorFixed
                        P_Tgt.set_TextMatrix(G_iRow, 32, 0)
                        If P_Tgt.get_TextMatrix(G_iRow, 30) = 0 Then
                            P_Tgt.Col = 9
                            P_Tgt.CellPicture = P_Frm.Image2.image
                            P_Tgt.CellBackColor = Color.Red
                            P_Tgt.set_TextMatrix(G_iRow, 30, 1)
                        Else
                            P_Tgt.Col = 9
                            P_Tgt.CellPicture = P_Frm.Image1.image
                            P_Tgt.CellBackColor = P_Tgt.BackColorFixed
                            P_Tgt.set_TextMatrix(G_iRow, 30, 0)
                        End If
                    Else
                        MsgBox("Please Enter Supplier Name ???", MsgBoxStyle.Information)
                        P_Tgt.Row = G_iRow
                        P_Tgt.Col = G_iCol
                        P_Tgt.Focus()
                    End If
                    '*** Purchase Tax Radio Buttons PurTax2Per
                ElseIf G_iCol = 11 Or G_iCol = 12 Then
                    ' Selectors 7, 9 and 13 and flags 29, 30 and 32 are cleared before selector 11
                    ' toggles flag 31.
                    If P_Tgt.get_TextMatrix(G_iRow, 12).Trim <> "" Then
                        P_Tgt.Col = 7
                        P_Tgt.CellPicture = P_Frm.Image1.image
                        P_Tgt.CellBackColor = P_Tgt.BackColorFixed
                        P_Tgt.set_TextMatrix(G_iRow, 29, 0)

                        P_Tgt.Col = 9
                        P_Tgt.CellPicture = P_Frm.Image1.image
                        P_Tgt.CellBackColor = P_Tgt.BackColorFixed
                        P_Tgt.set_TextMatrix(G_iRow, 30, 0)

                        P_Tgt.Col = 13
                        P_Tgt.CellPicture = P_Frm.Image1.image
                        P_Tgt.CellBackColor = P_Tgt.BackColorFixed
                        P_Tgt.set_TextMatrix(G_iRow, 32, 0)

                        If P_Tgt.get_TextMatrix(G_iRow, 31) = 0 Then
                            P_Tgt.Col = 11
                            P_Tgt.CellPicture = P_Frm.Image2.image
                            P_Tgt.CellBackColor = Color.Red
                            P_Tgt.set_TextMatrix(G_iRow, 31, 1)
                        Else
                            P_Tgt.Col = 11
                            P_Tgt.CellPicture = P_Frm.Image1.image
                            P_Tgt.CellBackColor = P_Tgt.BackColorFixed
                            P_Tgt.set_TextMatrix(G_iRow, 31, 0)
                        End If
                    Else
                        MsgBox("Please Enter Supplier Name ???", MsgBoxStyle.Information)
                        P_Tgt.Row = G_iRow
                        P_Tgt.Col = G_iCol
                        P_Tgt.Focus()
                    End If
                ElseIf G_iCol = 13 Or G_iCol = 14 Then
                    '*** Purchase Tax Radio Buttons PurRevCharge
                    If P_Tgt.get_TextMatrix(G_iRow, 14).Trim <> "" Then
                        ' Selectors 7, 9 and 11 and flags 29 to 31 are cleared before selector 13
                        ' toggles flag 32.
                        P_Tgt.Col = 7
                        P_Tgt.CellPicture = P_Frm.Image1.image
                        P_Tgt.CellBackColor = P_Tgt.BackColorFixed
                        P_Tgt.set_TextMatrix(G_iRow, 29, 0)
                        P_Tgt.Col = 9
                        P_Tgt.CellPicture = P_Frm.Image1.image
                        P_Tgt.CellBackColor = P_Tgt.BackColorFixed
                        P_Tgt.set_TextMatrix(G_iRow, 30, 0)
                        P_Tgt.Col = 11
                        P_Tgt.CellPicture = P_Frm.Image1.image
                        P_Tgt.CellBackColor = P_Tgt.BackColorFixed
                        P_Tgt.set_TextMatrix(G_iRow, 31, 0)

                        ' This branch reads the flag through Val, which turns empty or non-numeric
                        ' text into 0, so a blank flag cell counts as off and gets switched on.
                        If Val(P_Tgt.get_TextMatrix(G_iRow, 32)) = 0 Then
                            P_Tgt.Col = 13
                            P_Tgt.CellPicture = P_Frm.Image2.image
                            P_Tgt.CellBackColor = Color.Red
                            P_Tgt.set_TextMatrix(G_iRow, 32, 1)
                        Else
                            P_Tgt.Col = 13
                            P_Tgt.CellPicture = P_Frm.Image1.image
                            P_Tgt.CellBackColor = P_Tgt.BackColorFixed
                            P_Tgt.set_TextMatrix(G_iRow, 32, 0)
                        End If
                    Else
                        MsgBox("Please Enter Supplier Name ???", MsgBoxStyle.Information)
                        P_Tgt.Row = G_iRow
                        P_Tgt.Col = G_iCol
                        P_Tgt.Focus()

                    End If
                End If

                ' These run after every Space press, whichever branch was taken, including the
                ' prompt path and cells outside columns 7 to 14. They receive the SK_FrmOrder form
                ' rather than P_Frm, and PurOrderCal gets the saved row number, so the
                ' recalculation targets the row the user was on.
                dmValidateBouncedProductBySupp(SK_FrmOrder)
                PurOrderCal(SK_FrmOrder, Val(G_iRow), SK_FrmOrder)


            ' F3 applies one selector to a whole column. ColData(7), (9), (11) and (13) hold a
            ' column-level 0/1 state separate from the per-row flags. If the chosen column's state
            ' is 0, it becomes the only column at 1, and every data row gets that selector on and
            ' the other three off. If the state is already 1, only that selector and its flag
            ' column are cleared and its state goes back to 0. Unlike Space, F3 checks no name
            ' columns and calls neither dmValidateBouncedProductBySupp nor PurOrderCal.
            Case System.Windows.Forms.Keys.F3
                '**** Purchase tax at row 1 and col 7
                G_iRow = P_Tgt.Row
                G_iCol = P_Tgt.Col

                If G_iCol = 7 Or G_iCol = 8 Then
                    If P_Tgt.get_ColData(7) = 0 Then
                        ' Repeat fill makes CellPicture, CellBackColor and Text apply to every
                        ' cell in the Row..RowSel by Col..ColSel range, so each block below paints
                        ' one whole column in a single assignment. Single fill is restored once
                        ' the columns are painted.
                        P_Tgt.FillStyle = MSHierarchicalFlexGridLib.FillStyleSettings.flexFillRepeat
                        P_Tgt.set_ColData(7, 1)
                        P_Tgt.set_ColData(9, 0)
                        P_Tgt.set_ColData(11, 0)
                        P_Tgt.set_ColData(13, 0)

                        ' The range starts at row 1 and runs to Rows - 1, so row 0 keeps its
                        ' content. With a 10-row grid, rows 1 to 9 change.
                        P_Tgt.Row = 1
                        P_Tgt.Col = 7
                        P_Tgt.RowSel = P_Tgt.Rows - 1
                        P_Tgt.ColSel = 7
                        P_Tgt.CellPicture = P_Frm.Image2.image
                        P_Tgt.CellPictureAlignment = 4
                        P_Tgt.CellBackColor = Color.Red
                        ' The flag column gets the same range treatment, so every data row's flag
                        ' 29 reads 1, matching what Space would set row by row.
                        P_Tgt.Row = 1
                        P_Tgt.Col = 29
                        P_Tgt.RowSel = P_Tgt.Rows - 1
                        P_Tgt.ColSel = 29
                        P_Tgt.Text = 1

                        P_Tgt.Row = 1
                        P_Tgt.Col = 9
                        P_Tgt.RowSel = P_Tgt.Rows - 1
                        P_Tgt.ColSel = 9
                        P_Tgt.CellPicture = P_Frm.Image1.image
                        P_Tgt.CellPictureAlignment = 4
                        P_Tgt.CellBackColor = P_Tgt.BackColorFixed
                        P_Tgt.Row = 1
                        P_Tgt.Col = 30
                        P_Tgt.RowSel = P_Tgt.Rows - 1
                        P_Tgt.ColSel = 30
                        P_Tgt.Text = "0"

                        P_Tgt.Row = 1
                        P_Tgt.Col = 11
                        P_Tgt.RowSel = P_Tgt.Rows - 1
                        P_Tgt.ColSel = 11
                        P_Tgt.CellPicture = P_Frm.Image1.image
                        P_Tgt.CellPictureAlignment = 4
                        P_Tgt.CellBackColor = P_Tgt.BackColorFixed
                        P_Tgt.Row = 1
                        P_Tgt.Col = 31
                        P_Tgt.RowSel = P_Tgt.Rows - 1
                        P_Tgt.ColSel = 31
                        P_Tgt.Text = "0"


                        P_Tgt.Row = 1
                        P_Tgt.Col = 13
                        P_Tgt.RowSel = P_Tgt.Rows - 1
                        P_Tgt.ColSel = 13
                        P_Tgt.CellPicture = P_Frm.Image1.image
                        P_Tgt.CellPictureAlignment = 4
                        P_Tgt.CellBackColor = P_Tgt.BackColorFixed
                        P_Tgt.Row = 1
                        P_Tgt.Col = 32
                        P_Tgt.RowSel = P_Tgt.Rows - 1
                        P_Tgt.ColSel = 32
                        P_Tgt.Text = "0"
                        ' Single fill is restored after all four columns are painted, so later
                        ' CellPicture and CellBackColor assignments affect one cell again.
                        P_Tgt.FillStyle = MSHierarchicalFlexGridLib.FillStyleSettings.flexFillSingle

                    Else
                        ' Turning the column off resets only selector 7 and flag 29. The other
                        ' columns and their ColData keep their values.
                        P_Tgt.FillStyle = MSHierarchicalFlexGridLib.FillStyleSettings.flexFillRepeat

                        P_Tgt.Row = 1
                        P_Tgt.Col = 7
                        P_Tgt.RowSel = P_Tgt.Rows - 1
                        P_Tgt.ColSel = 7
                        P_Tgt.CellPicture = P_Frm.Image1.image
                        P_Tgt.CellPictureAlignment = 4
                        P_Tgt.CellBackColor = P_Tgt.BackColorFixed
                        P_Tgt.Row = 1
                        P_Tgt.Col = 29
                        P_Tgt.RowSel = P_Tgt.Rows - 1
                        P_Tgt.ColSel = 29
                        P_Tgt.Text = "0"
                        P_Tgt.FillStyle = MSHierarchicalFlexGridLib.FillStyleSettings.flexFillSingle
                        P_Tgt.set_ColData(7, 0)

                    End If
                    ' Called after either outcome with the same form and grid this function
                    ' received.
                    SK_RefreshMshSelection(P_Frm, P_Tgt)

                    '***  Purchase Row 1 and Col 9
                ElseIf G_iCol = 9 Or G_iCol = 10 Then
                    ' Same scheme for column 9: ColData(9) becomes the only column state at 1, and
                    ' flag 30 is set on all data rows while flags 29, 31 and 32 are written as 0.
                    If P_Tgt.get_ColData(9) = 0 Then
                        P_Tgt.FillStyle = MSHierarchicalFlexGridLib.FillStyleSettings.flexFillRepeat
                        P_Tgt.set_ColData(7, 0)
                        P_Tgt.set_ColData(9, 1)
                        P_Tgt.set_ColData(11, 0)
                        P_Tgt.set_ColData(13, 0)

                        P_Tgt.Row = 1
                        P_Tgt.Col = 7
                        P_Tgt.RowSel = P_Tgt.Rows - 1
                        P_Tgt.ColSel = 7
                        P_Tgt.CellPicture = P_Frm.Image1.image
                        P_Tgt.CellPictureAlignment = 4
                        P_Tgt.CellBackColor = P_Tgt.BackColorFixed
                        P_Tgt.Row = 1
                        P_Tgt.Col = 29
                        P_Tgt.RowSel = P_Tgt.Rows - 1
                        P_Tgt.ColSel = 29
                        P_Tgt.Text = "0"

                        P_Tgt.Row = 1
                        P_Tgt.Col = 9
                        P_Tgt.RowSel = P_Tgt.Rows - 1
                        P_Tgt.ColSel = 9
                        P_Tgt.CellPicture = P_Frm.Image2.image
                        P_Tgt.CellPictureAlignment = 4
                        P_Tgt.CellBackColor = Color.Red
                        P_Tgt.Row = 1
                        P_Tgt.Col = 30
                        P_Tgt.RowSel = P_Tgt.Rows - 1
                        P_Tgt.ColSel = 30
                        P_Tgt.Text = 1

                        P_Tgt.Row = 1
                        P_Tgt.Col = 11
                        P_Tgt.RowSel = P_Tgt.Rows - 1
                        P_Tgt.ColSel = 11
                        P_Tgt.CellPicture = P_Frm.Image1.image
                        P_Tgt.CellPictureAlignment = 4
                        P_Tgt.CellBackColor = P_Tgt.BackColorFixed
                        P_Tgt.Row = 1
                        P_Tgt.Col = 31
                        P_Tgt.RowSel = P_Tgt.Rows - 1
                        P_Tgt.ColSel = 31
                        P_Tgt.Text = "0"


                        P_Tgt.Row = 1
                        P_Tgt.Col = 13
                        P_Tgt.RowSel = P_Tgt.Rows - 1
                        P_Tgt.ColSel = 13
                        P_Tgt.CellPicture = P_Frm.Image1.image
                        P_Tgt.CellPictureAlignment = 4
                        P_Tgt.CellBackColor = P_Tgt.BackColorFixed
                        P_Tgt.Row = 1
                        P_Tgt.Col = 32
                        P_Tgt.RowSel = P_Tgt.Rows - 1
                        P_Tgt.ColSel = 32
                        P_Tgt.Text = "0"
                        P_Tgt.FillStyle = MSHierarchicalFlexGridLib.FillStyleSettings.flexFillSingle
                    Else
                        ' The off path for column 9 resets only selector 9, flag 30 and
                        ' ColData(9).
                        P_Tgt.FillStyle = MSHierarchicalFlexGridLib.FillStyleSettings.flexFillRepeat

                        P_Tgt.Row = 1
                        P_Tgt.Col = 9
                        P_Tgt.RowSel = P_Tgt.Rows - 1
                        P_Tgt.ColSel = 9
                        P_Tgt.CellPicture = P_Frm.Image1.image
                        P_Tgt.CellPictureAlignment = 4
                        P_Tgt.CellBackColor = P_Tgt.BackColorFixed
                        P_Tgt.Row = 1
                        P_Tgt.Col = 30
                        P_Tgt.RowSel = P_Tgt.Rows - 1
                        P_Tgt.ColSel = 30
                        P_Tgt.Text = "0"
                        P_Tgt.FillStyle = MSHierarchicalFlexGridLib.FillStyleSettings.flexFillSingle
                        P_Tgt.set_ColData(9, 0)
                    End If
                    SK_RefreshMshSelection(P_Frm, P_Tgt)
                Else
                    '*** Purchase Row 1 and Col 11

                    If G_iCol = 11 Or G_iCol = 12 Then
                        ' Column 11 turns on with flag 31 across all data rows, and the other
                        ' three selectors are painted off.
                        If P_Tgt.get_ColData(11) = 0 Then
                            P_Tgt.FillStyle = MSHierarchicalFlexGridLib.FillStyleSettings.flexFillRepeat
                            P_Tgt.set_ColData(7, 0)
                            P_Tgt.set_ColData(9, 0)
                            P_Tgt.set_ColData(11, 1)
                            P_Tgt.set_ColData(13, 0)

                            P_Tgt.Row = 1
                            P_Tgt.Col = 7
                            P_Tgt.RowSel = P_Tgt.Rows - 1
                            P_Tgt.ColSel = 7
                            P_Tgt.CellPicture = P_Frm.Image1.image
                            P_Tgt.CellPictureAlignment = 4
                            P_Tgt.CellBackColor = P_Tgt.BackColorFixed
                            P_Tgt.Row = 1
                            P_Tgt.Col = 29
                            P_Tgt.RowSel = P_Tgt.Rows - 1
                            P_Tgt.ColSel = 29
                            P_Tgt.Text = "0"

                            P_Tgt.Row = 1
                            P_Tgt.Col = 9
                            P_Tgt.RowSel = P_Tgt.Rows - 1
                            P_Tgt.ColSel = 9
                            P_Tgt.CellPicture = P_Frm.Image1.image
                            P_Tgt.CellPictureAlignment = 4
                            P_Tgt.CellBackColor = P_Tgt.BackColorFixed
                            P_Tgt.Row = 1
                            P_Tgt.Col = 30
                            P_Tgt.RowSel = P_Tgt.Rows - 1
                            P_Tgt.ColSel = 30
                            P_Tgt.Text = "0"
                            P_Tgt.Row = 1
                            P_Tgt.Col = 11
                            P_Tgt.RowSel = P_Tgt.Rows - 1
                            P_Tgt.ColSel = 11
                            P_Tgt.CellPicture = P_Frm.Image2.image
                            P_Tgt.CellPictureAlignment = 4
                            P_Tgt.CellBackColor = Color.Red
                            ' This range runs from column 32 to ColSel 31, so flag columns 31 and
                            ' 32 both receive 1. The column 13 block that follows writes "0" over
                            ' column 32, leaving flag 31 at 1 and flag 32 at 0, so that block has
                            ' to stay after this one.
                            P_Tgt.Row = 1
                            P_Tgt.Col = 32
                            P_Tgt.RowSel = P_Tgt.Rows - 1
                            P_Tgt.ColSel = 31
                            P_Tgt.Text = 1


                            P_Tgt.Row = 1
                            P_Tgt.Col = 13
                            P_Tgt.RowSel = P_Tgt.Rows - 1
                            P_Tgt.ColSel = 13
                            P_Tgt.CellPicture = P_Frm.Image1.image
                            P_Tgt.CellPictureAlignment = 4
                            P_Tgt.CellBackColor = P_Tgt.BackColorFixed
                            P_Tgt.Row = 1
                            P_Tgt.Col = 32
                            P_Tgt.RowSel = P_Tgt.Rows - 1
                            P_Tgt.ColSel = 32
                            P_Tgt.Text = "0"
                            P_Tgt.FillStyle = MSHierarchicalFlexGridLib.FillStyleSettings.flexFillSingle
                        Else
                            ' The off path for column 11 resets only selector 11, flag 31 and
                            ' ColData(11).
                            P_Tgt.FillStyle = MSHierarchicalFlexGridLib.FillStyleSettings.flexFillRepeat

                            P_Tgt.Row = 1
                            P_Tgt.Col = 11
                            P_Tgt.RowSel = P_Tgt.Rows - 1
                            P_Tgt.ColSel = 11
                            P_Tgt.CellPicture = P_Frm.Image1.image
                            P_Tgt.CellPictureAlignment = 4
                            P_Tgt.CellBackColor = P_Tgt.BackColorFixed
                            P_Tgt.Row = 1
                            P_Tgt.Col = 31
                            P_Tgt.RowSel = P_Tgt.Rows - 1
                            P_Tgt.ColSel = 31
                            P_Tgt.Text = "0"
                            P_Tgt.FillStyle = MSHierarchicalFlexGridLib.FillStyleSettings.flexFillSingle
                            P_Tgt.set_ColData(11, 0)
                        End If
                        SK_RefreshMshSelection(P_Frm, P_Tgt)
                    Else
                        '*** Purchase Tax RevCharge Row 1 and Col 13

                        If G_iCol = 13 Or G_iCol = 14 Then
                            ' Column 13 turns on with flag 32, and selectors 7, 9 and 11 with
                            ' flags 29 to 31 are cleared on all data rows.
                            If P_Tgt.get_ColData(13) = 0 Then
                                P_Tgt.FillStyle = MSHierarchicalFlexGridLib.FillStyleSettings.flexFillRepeat
                                P_Tgt.set_ColData(7, 0)
                                P_Tgt.set_ColData(9, 0)
                                P_Tgt.set_ColData(11, 0)
                                P_Tgt.set_ColData(13, 1)

                                P_Tgt.Row = 1
                                P_Tgt.Col = 7
                                P_Tgt.RowSel = P_Tgt.Rows - 1
                                P_Tgt.ColSel = 7
                                P_Tgt.CellPicture = P_Frm.Image1.image
                                P_Tgt.CellPictureAlignment = 4
                                P_Tgt.CellBackColor = P_Tgt.BackColorFixed
                                P_Tgt.Row = 1
                                P_Tgt.Col = 29
                                P_Tgt.RowSel = P_Tgt.Rows - 1
                                P_Tgt.ColSel = 29
                                P_Tgt.Text = "0"

                                P_Tgt.Row = 1
                                P_Tgt.Col = 9
                                P_Tgt.RowSel = P_Tgt.Rows - 1
                                P_Tgt.ColSel = 9
                                P_Tgt.CellPicture = P_Frm.Image1.image
                                P_Tgt.CellPictureAlignment = 4
                                P_Tgt.CellBackColor = P_Tgt.BackColorFixed
                                P_Tgt.Row = 1
                                P_Tgt.Col = 30
                                P_Tgt.RowSel = P_Tgt.Rows - 1
                                P_Tgt.ColSel = 30
                                P_Tgt.Text = "0"

                                P_Tgt.Row = 1
                                P_Tgt.Col = 11
                                P_Tgt.RowSel = P_Tgt.Rows - 1
                                P_Tgt.ColSel = 11
                                P_Tgt.CellPicture = P_Frm.Image1.image
                                P_Tgt.CellPictureAlignment = 4
                                P_Tgt.CellBackColor = P_Tgt.BackColorFixed
                                P_Tgt.Row = 1
                                P_Tgt.Col = 31
                                P_Tgt.RowSel = P_Tgt.Rows - 1
                                P_Tgt.ColSel = 31
                                P_Tgt.Text = "0"

                                P_Tgt.Row = 1
                                P_Tgt.Col = 13
                                P_Tgt.RowSel = P_Tgt.Rows - 1
                                P_Tgt.ColSel = 13
                                P_Tgt.CellPicture = P_Frm.Image2.image
                                P_Tgt.CellPictureAlignment = 4
                                P_Tgt.CellBackColor = Color.Red
                                P_Tgt.Row = 1
                                P_Tgt.Col = 32
                                P_Tgt.RowSel = P_Tgt.Rows - 1
                                P_Tgt.ColSel = 32
                                P_Tgt.Text = 1
                                P_Tgt.FillStyle = MSHierarchicalFlexGridLib.FillStyleSettings.flexFillSingle
                            Else
                                ' The off path for column 13 resets only selector 13, flag 32 and
                                ' ColData(13).
                                P_Tgt.FillStyle = MSHierarchicalFlexGridLib.FillStyleSettings.flexFillRepeat

                                P_Tgt.Row = 1
                                P_Tgt.Col = 13
                                P_Tgt.RowSel = P_Tgt.Rows - 1
                                P_Tgt.ColSel = 13
                                P_Tgt.CellPicture = P_Frm.Image1.image
                                P_Tgt.CellPictureAlignment = 4
                                P_Tgt.CellBackColor = P_Tgt.BackColorFixed
                                P_Tgt.Row = 1
                                P_Tgt.Col = 32
                                P_Tgt.RowSel = P_Tgt.Rows - 1
                                P_Tgt.ColSel = 32
                                P_Tgt.Text = "0"
                                P_Tgt.FillStyle = MSHierarchicalFlexGridLib.FillStyleSettings.flexFillSingle
                                P_Tgt.set_ColData(13, 0)
                            End If
                            SK_RefreshMshSelection(P_Frm, P_Tgt)
                        End If
                    End If
                End If
        End Select


        ' Puts the cursor back on the cell where the key was pressed, because both paths leave Row
        ' and Col on the last cell they painted. After F3, that is row 1.
        P_Tgt.Row = G_iRow
        P_Tgt.Col = G_iCol

        G_iCol = 0
        G_iRow = 0

    End Function

End Module
