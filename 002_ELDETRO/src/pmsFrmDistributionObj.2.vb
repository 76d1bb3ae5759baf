' Handles in-cell editing of the grid MSHFlexGrid1 through the overlay text box txtGrd, and shows
' balloon tooltips for the header fields. Pressing Enter on an editable grid cell places txtGrd
' over it with DM_SetcursorForOtherDetailEdit. The txtGrd handlers then set its alignment,
' recompute dependent cells as text changes, commit text on Enter or the arrow keys, move between
' rows, and open selection or master lookup windows. Each handler picks one of two column layouts:
' the purchase-challan layout, used when lblCallerForm.Text is "PURCHALLAN" and pmsIxvalinEnt is
' set, or the general layout. The shared state is the grid's current Row and Col, the labour
' charge totals directlbcharge and indirectlbcharge, and the labourFocus flag.
Imports System.Data.SqlClient
Partial Friend Class pmsFrmDistributionObj
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' In the purchase-challan layout this box is cleared when column 14 is emptied, and on Escape
    ''' its numeric value is copied into column 18 of the current row.
    ''' </summary>
    Public WithEvents txtGridno As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Decides whether the current column is editable and, if it is, places the editor over the
    ''' cell. Columns not listed for the active layout are skipped, so Enter does nothing on them.
    ''' </summary>
    Private Sub MSHFlexGrid1_KeyPressEvent(eventSender As Object, eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent) Handles MSHFlexGrid1.KeyPressEvent
        ' Errors are ignored throughout these handlers: a failing statement is skipped and the
        ' next one runs.
        On Error Resume Next
        If eventArgs.keyAscii = System.Windows.Forms.Keys.Enter Then
            Dim cColPos As Integer = MSHFlexGrid1.Col
            If lblCallerForm.Text = "PURCHALLAN" Then
                If pmsIxvalinEnt Then
                    ' When any labour charge is recorded, column 11 is not editable. For example,
                    ' 0 + 0 gives the wider set 6, 7, 9, 11 and 14, while 150 + 0 drops column 11.
                    If directlbcharge + indirectlbcharge > 0 Then
                        If cColPos = 6 Or cColPos = 7 Or cColPos = 9 Or cColPos = 14 Then


                            DM_SetcursorForOtherDetailEdit(MSHFlexGrid1, txtGrd, Picture1)
                        End If
                    Else
                        If cColPos = 6 Or cColPos = 7 Or cColPos = 9 Or cColPos = 11 Or cColPos = 14 Then


                            DM_SetcursorForOtherDetailEdit(MSHFlexGrid1, txtGrd, Picture1)
                        End If
                    End If
                    ' Returning here keeps the purchase-challan columns from also being checked
                    ' against the general column numbers below.
                    Exit Sub
                End If
            End If

            ' Reached by other callers, and by PURCHALLAN when pmsIxvalinEnt is not set. Column
            ' sets differ by that flag.
            If pmsIxvalinEnt Then
                If cColPos = 5 Or cColPos = 6 Or cColPos = 7 Or cColPos = 9 Or cColPos = 11 Or cColPos = 13 Then
                    DM_SetcursorForOtherDetailEdit(MSHFlexGrid1, txtGrd, Picture1)
                End If
            Else
                If cColPos = 4 Or cColPos = 5 Or cColPos = 7 Or cColPos = 8 Or cColPos = 10 Then
                    DM_SetcursorForOtherDetailEdit(MSHFlexGrid1, txtGrd, Picture1)
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Each tooltip handler builds its text from the caption of the matching txtLabel element, so
    ''' changing a label caption changes the hint. The text box handle is passed as a 32-bit
    ''' integer.
    ''' </summary>
    Private Sub Text25_MouseMove(eventSender As Object, eventArgs As System.Windows.Forms.MouseEventArgs) Handles Text25.MouseMove
        On Error Resume Next
        Dim strData As String = String.Empty
        strData = "Enter " & txtLabel(12).Text & " "
        ShowToolTip(Text25.Handle.ToInt32, strData, "Document Information", mdlToolTip.ToolTipStyleEnum.Tip_Balloon, mdlToolTip.ToolTipTypeEnum.Tip_Info, -1, -1)
    End Sub

    Private Sub Text26_MouseMove(eventSender As Object, eventArgs As System.Windows.Forms.MouseEventArgs) Handles Text26.MouseMove
        On Error Resume Next
        Dim strData As String = String.Empty
        strData = "Enter " & txtLabel(1).Text & " "
        ShowToolTip(Text26.Handle.ToInt32, strData, "Document Information", mdlToolTip.ToolTipStyleEnum.Tip_Balloon, mdlToolTip.ToolTipTypeEnum.Tip_Info, -1, -1)
    End Sub

    Private Sub Text29_MouseMove(eventSender As Object, eventArgs As System.Windows.Forms.MouseEventArgs) Handles Text29.MouseMove
        On Error Resume Next
        Dim strData As String = String.Empty
        strData = "Enter " & txtLabel(11).Text & " "
        ShowToolTip(Text29.Handle.ToInt32, strData, "Document Information", mdlToolTip.ToolTipStyleEnum.Tip_Balloon, mdlToolTip.ToolTipTypeEnum.Tip_Info, -1, -1)
    End Sub

    Private Sub txtAddressOfSupply_MouseMove(eventSender As Object, eventArgs As System.Windows.Forms.MouseEventArgs) Handles txtAddressOfSupply.MouseMove
        On Error Resume Next
        Dim strData As String = String.Empty
        strData = "Enter " & txtLabel(22).Text & "."
        ShowToolTip(txtAddressOfSupply.Handle.ToInt32, strData, "Document Information", mdlToolTip.ToolTipStyleEnum.Tip_Balloon, mdlToolTip.ToolTipTypeEnum.Tip_Info, -1, -1)
    End Sub

    Private Sub txtBank_MouseMove(eventSender As Object, eventArgs As System.Windows.Forms.MouseEventArgs) Handles txtBank.MouseMove
        On Error Resume Next
        Dim strData As String = String.Empty
        strData = "Enter " & txtLabel(13).Text & " "
        ShowToolTip(txtBank.Handle.ToInt32, strData, "Document Information", mdlToolTip.ToolTipStyleEnum.Tip_Balloon, mdlToolTip.ToolTipTypeEnum.Tip_Info, -1, -1)
    End Sub

    Private Sub txtCaseIntact_MouseMove(eventSender As Object, eventArgs As System.Windows.Forms.MouseEventArgs) Handles txtCaseIntact.MouseMove
        On Error Resume Next
        Dim strData As String = String.Empty
        strData = "Enter " & txtLabel(4).Text & " "
        ShowToolTip(txtCaseIntact.Handle.ToInt32, strData, "Document Information", mdlToolTip.ToolTipStyleEnum.Tip_Balloon, mdlToolTip.ToolTipTypeEnum.Tip_Info, -1, -1)
    End Sub

    Private Sub txtChallanNo_MouseMove(eventSender As Object, eventArgs As System.Windows.Forms.MouseEventArgs) Handles txtChallanNo.MouseMove
        On Error Resume Next
        Dim strData As String = String.Empty
        strData = "Enter " & txtLabel(2).Text & " "
        ShowToolTip(txtChallanNo.Handle.ToInt32, strData, "Document Information", mdlToolTip.ToolTipStyleEnum.Tip_Balloon, mdlToolTip.ToolTipTypeEnum.Tip_Info, -1, -1)
    End Sub

    ''' <summary>
    ''' The two delivery fields show fixed text instead of a caption-based prompt.
    ''' </summary>
    Private Sub txtDeliveryAddress_MouseMove(eventSender As Object, eventArgs As System.Windows.Forms.MouseEventArgs) Handles txtDeliveryAddress.MouseMove
        On Error Resume Next
        Dim strData As String = String.Empty
        strData = "Delivery Address (In Case, If Place Of Supply Is Not Delivery Place)"
        ShowToolTip(txtDeliveryAddress.Handle.ToInt32, strData, "Document Information", mdlToolTip.ToolTipStyleEnum.Tip_Balloon, mdlToolTip.ToolTipTypeEnum.Tip_Info, -1, -1)
    End Sub

    Private Sub txtDeliveryState_MouseMove(eventSender As Object, eventArgs As System.Windows.Forms.MouseEventArgs) Handles txtDeliveryState.MouseMove
        On Error Resume Next
        Dim strData As String = String.Empty
        strData = "Delivery State Name (In Case, If Place Of Supply Is Not Delivery Place)"
        ShowToolTip(txtDeliveryState.Handle.ToInt32, strData, "Document Information", mdlToolTip.ToolTipStyleEnum.Tip_Balloon, mdlToolTip.ToolTipTypeEnum.Tip_Info, -1, -1)
    End Sub

    ''' <summary>
    ''' Runs on every keystroke in the editor and recomputes the cells that depend on the column
    ''' being edited. Most inputs are read from grid cells, not from txtGrd, so the values used are
    ''' the ones last written into the grid.
    ''' </summary>
    Private Sub txtGrd_TextChanged(eventSender As Object, eventArgs As System.EventArgs) Handles txtGrd.TextChanged
        On Error Resume Next
        Dim Val1, Val2, k, Val22 As Double
        Dim CurrRow As Integer
        Dim rowvalue As Double = 0
        CurrRow = MSHFlexGrid1.Row
        If lblCallerForm.Text = "PURCHALLAN" Then
            If pmsIxvalinEnt Then
                If MSHFlexGrid1.Col = 6 Or MSHFlexGrid1.Col = 7 Then
                    ' Column 8 is column 5 plus column 7 minus column 6. For example, 100 + 10 - 5
                    ' gives "105.00".
                    k = Val(MSHFlexGrid1.get_TextMatrix(CurrRow, 5)) + Val(MSHFlexGrid1.get_TextMatrix(CurrRow, 7)) - Val(MSHFlexGrid1.get_TextMatrix(CurrRow, 6))
                    MSHFlexGrid1.set_TextMatrix(CurrRow, 8, Format(k, "########0.00"))

                End If

                ' Column 9 may not exceed column 5. The test uses the typed text, and the
                ' remainder in column 10 uses the grid's column 9 cell. For example, a column 5 of
                ' 50 and a column 9 of 20 give a column 10 of "30.00".
                If (MSHFlexGrid1.Col = 9) Then
                    If txtGrd.Text <> "" Then
                        If Val(txtGrd.Text) <= Val(MSHFlexGrid1.get_TextMatrix(CurrRow, 5)) Then
                            Val1 = Val(MSHFlexGrid1.get_TextMatrix(CurrRow, 5)) - Val(MSHFlexGrid1.get_TextMatrix(CurrRow, 9))
                            MSHFlexGrid1.set_TextMatrix(CurrRow, 10, Format(Val1, "########0.00"))
                        Else
                            ' An entry larger than column 5 blanks both split columns, and so does
                            ' an empty entry below.
                            MSHFlexGrid1.set_TextMatrix(CurrRow, 9, "")
                            MSHFlexGrid1.set_TextMatrix(CurrRow, 10, "")
                        End If
                    Else
                        MSHFlexGrid1.set_TextMatrix(CurrRow, 9, "")
                        MSHFlexGrid1.set_TextMatrix(CurrRow, 10, "")
                    End If
                End If
                If MSHFlexGrid1.Col = 9 Or MSHFlexGrid1.Col = 10 Or MSHFlexGrid1.Col = 11 Or MSHFlexGrid1.Col = 12 Then
                    ' Column 13 is column 9 times column 11 plus column 10 times column 12. For
                    ' example, 20*2 + 30*1.5 = 85. CStr stores it unformatted, while KeyDown
                    ' writes the same total with two decimals.
                    rowvalue = Val(Val(MSHFlexGrid1.get_TextMatrix(CurrRow, 9)) * Val(MSHFlexGrid1.get_TextMatrix(CurrRow, 11))) + Val(Val(MSHFlexGrid1.get_TextMatrix(CurrRow, 10)) * Val(MSHFlexGrid1.get_TextMatrix(CurrRow, 12)))
                    MSHFlexGrid1.set_TextMatrix(CurrRow, 13, CStr(rowvalue))
                End If
                If MSHFlexGrid1.Col = 14 Then
                    ' Emptying the column 14 text also clears txtGridno and the code in column 18,
                    ' so no stale code stays behind a blank name.
                    If txtGrd.Text = "" Then
                        txtGridno.Text = ""
                        MSHFlexGrid1.set_TextMatrix(CurrRow, 14, "")
                        MSHFlexGrid1.set_TextMatrix(CurrRow, 18, "")
                    End If

                End If
                ' Stops the general-layout recalculation from running on purchase-challan columns.
                Exit Sub
            End If
        End If
        ' In the general layout, an edit to column 4 or 5 rewrites column 9 from those two cells.
        If MSHFlexGrid1.Col = 4 Or MSHFlexGrid1.Col = 5 Then
            Val1 = Val(MSHFlexGrid1.get_TextMatrix(CurrRow, 5))
            Val2 = Val(MSHFlexGrid1.get_TextMatrix(CurrRow, 4))
            Val22 = CDbl(Val1 = Val2)
            MSHFlexGrid1.set_TextMatrix(CurrRow, 9, CStr(Val22))
        End If


    End Sub

    ''' <summary>
    ''' Double-clicking the loading-type column offers the fixed choices DIRECT and INDIRECT. That
    ''' column is 12 in the purchase-challan layout and 8 otherwise.
    ''' </summary>
    Private Sub txtGrd_DoubleClick(eventSender As Object, eventArgs As System.EventArgs) Handles txtGrd.DoubleClick
        On Error Resume Next
        Dim LocationStr As String = String.Empty
        If lblCallerForm.Text = "PURCHALLAN" Then
            If pmsIxvalinEnt Then
                If MSHFlexGrid1.Col = 12 Then
                    LocationStr = "DIRECT,INDIRECT"
                    ' Set before the selection window opens, in the same way KeyDown sets it
                    ' before the master lookup.
                    labourFocus = True
                    Sk_ModSelection.Sk_SelectionwindowTx(txtGrd, LocationStr, "LOADING TYPE", txtGrd)

                End If
                Exit Sub
            End If
        End If
        If MSHFlexGrid1.Col = 8 Then
            LocationStr = "DIRECT,INDIRECT"
            labourFocus = True
            Sk_ModSelection.Sk_SelectionwindowTx(txtGrd, LocationStr, "LOADING TYPE", txtGrd)
        End If
    End Sub

    ''' <summary>
    ''' Selecting all text on entry lets typing replace the old value. Numeric columns are
    ''' right-aligned and the rest left-aligned.
    ''' </summary>
    Private Sub txtGrd_Enter(eventSender As Object, eventArgs As System.EventArgs) Handles txtGrd.Enter
        On Error Resume Next
        txtGrd.SelectAll()
        Dim cColPos As Integer = MSHFlexGrid1.Col
        If lblCallerForm.Text = "PURCHALLAN" Then
            If pmsIxvalinEnt Then
                ' With labour charges, only column 6 is right-aligned. Without them, columns 8 and
                ' 9 are right-aligned too.
                If directlbcharge + indirectlbcharge > 0 Then
                    If cColPos = 6 Then
                        txtGrd.TextAlign = HorizontalAlignment.Right
                    Else
                        txtGrd.TextAlign = HorizontalAlignment.Left
                    End If
                Else
                    If cColPos = 6 Or cColPos = 8 Or cColPos = 9 Then
                        txtGrd.TextAlign = HorizontalAlignment.Right
                    Else
                        txtGrd.TextAlign = HorizontalAlignment.Left
                    End If
                End If
                Exit Sub
            End If
        End If
        ' General layout: columns 4 and 5 are the numeric ones.
        If cColPos = 4 Or cColPos = 5 Then
            txtGrd.TextAlign = HorizontalAlignment.Right
        Else
            txtGrd.TextAlign = HorizontalAlignment.Left
        End If

    End Sub

    ''' <summary>
    ''' Handles commit and navigation keys in the editor: Enter (13) commits, Up (38) and Down (40)
    ''' commit and move, Escape (27) closes the editor, and F2, Insert or Ctrl+D open the labour
    ''' master lookup.
    ''' </summary>
    Private Sub txtGrd_KeyDown(eventSender As Object, eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtGrd.KeyDown
        On Error Resume Next
        Dim KeyCode As Short = eventArgs.KeyCode
        ' Integer division by &H10000 moves the modifier bits of KeyData down to small numbers:
        ' Shift 1, Ctrl 2, Alt 4. For example, Ctrl+F2 has KeyData &H20071, which gives 2.
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Dim MrwIdx, CurrCol, InsLen As Integer
        Dim mchgtotal, Val1, Val2 As Double
        Dim CurrRow As Integer
        CurrRow = MSHFlexGrid1.Rows
        CurrCol = MSHFlexGrid1.Col
        Dim CurrRow1 As Integer = MSHFlexGrid1.Row
        InsLen = Len(txtGrd.Text)
        ' Enter only writes the text into the cell, and only for the listed columns. Dependent
        ' cells come from TextChanged, not from this commit.
        If KeyCode = 13 Then
            If lblCallerForm.Text = "PURCHALLAN" Then
                If pmsIxvalinEnt Then
                    If directlbcharge + indirectlbcharge > 0 Then
                        ' With labour charges, only columns 9 and 14 are committed on Enter.
                        ' Without them, columns 11 and 12 are committed as well.
                        If CurrCol = 9 Or CurrCol = 14 Then
                            MSHFlexGrid1.set_TextMatrix(MSHFlexGrid1.Row, MSHFlexGrid1.Col, txtGrd.Text)
                        End If
                    Else

                        If CurrCol = 9 Or CurrCol = 11 Or CurrCol = 12 Or CurrCol = 14 Then
                            MSHFlexGrid1.set_TextMatrix(MSHFlexGrid1.Row, MSHFlexGrid1.Col, txtGrd.Text)
                        End If
                    End If
                    ' The purchase-challan branch ends here after Enter, so the key checks below
                    ' never run for it.
                    Exit Sub
                End If
            End If
            If CurrCol = 4 Or CurrCol = 5 Or CurrCol = 10 Or CurrCol = 11 Then

                MSHFlexGrid1.set_TextMatrix(MSHFlexGrid1.Row, MSHFlexGrid1.Col, txtGrd.Text)

            End If
        End If

        If lblCallerForm.Text = "PURCHALLAN" Then
            If pmsIxvalinEnt Then
                ' Up arrow: non-empty text is committed and the dependent cells are recomputed
                ' before the row changes. Empty text leaves the cell as it was.
                If KeyCode = 38 Then
                    If txtGrd.Text <> "" Then
                        MSHFlexGrid1.set_TextMatrix(MSHFlexGrid1.Row, MSHFlexGrid1.Col, txtGrd.Text)
                        MrwIdx = MSHFlexGrid1.Row

                        If MSHFlexGrid1.Col = 9 Then
                            If txtGrd.Text <> "" Then
                                ' The same cap as in TextChanged, but here the remainder subtracts
                                ' the typed text. For example, 50 - 20 writes "30.00" into column
                                ' 10.
                                If Val(txtGrd.Text) <= Val(MSHFlexGrid1.get_TextMatrix(MrwIdx, 5)) Then
                                    Val1 = Val(MSHFlexGrid1.get_TextMatrix(MrwIdx, 5)) - Val(txtGrd.Text)
                                    MSHFlexGrid1.set_TextMatrix(MrwIdx, 10, Format(Val1, "########0.00"))
                                Else
                                    MSHFlexGrid1.set_TextMatrix(MrwIdx, 9, "")
                                    MSHFlexGrid1.set_TextMatrix(MrwIdx, 10, "")
                                End If
                            Else
                                MSHFlexGrid1.set_TextMatrix(MrwIdx, 9, "")
                                MSHFlexGrid1.set_TextMatrix(MrwIdx, 10, "")
                            End If
                        End If

                        If MSHFlexGrid1.Col = 9 Or MSHFlexGrid1.Col = 10 Or MSHFlexGrid1.Col = 11 Or MSHFlexGrid1.Col = 12 Then

                            ' The same column 13 total as in TextChanged, formatted to two
                            ' decimals.
                            mchgtotal = Val(Val(MSHFlexGrid1.get_TextMatrix(MrwIdx, 9)) * Val(MSHFlexGrid1.get_TextMatrix(MrwIdx, 11))) + Val(Val(MSHFlexGrid1.get_TextMatrix(MrwIdx, 10)) * Val(MSHFlexGrid1.get_TextMatrix(MrwIdx, 12)))

                            MSHFlexGrid1.set_TextMatrix(MrwIdx, 13, Format(mchgtotal, "########0.00"))

                        End If
                    End If
                    ' Row 1 is the highest row the editor can move to. On row 1 it stays in place
                    ' and is repositioned over the same cell.
                    If Not CurrRow1 = 1 Then CurrRow1 -= 1
                    MSHFlexGrid1.Row = CurrRow1
                    DM_SetcursorForOtherDetailEdit(MSHFlexGrid1, txtGrd, Picture1)
                End If
                If KeyCode = 40 Then

                    CurrRow1 = MSHFlexGrid1.Row
                    ' Down arrow stops at the last row, Rows - 1, and reads the current row again,
                    ' since the row captured earlier may be stale.
                    If Not CurrRow1 = MSHFlexGrid1.Rows - 1 Then CurrRow1 += 1
                    If txtGrd.Text <> "" Then
                        MSHFlexGrid1.set_TextMatrix(MSHFlexGrid1.Row, MSHFlexGrid1.Col, txtGrd.Text)
                        MrwIdx = MSHFlexGrid1.Row

                        If MSHFlexGrid1.Col = 9 Then
                            If txtGrd.Text <> "" Then
                                If Val(txtGrd.Text) <= Val(MSHFlexGrid1.get_TextMatrix(MrwIdx, 5)) Then
                                    Val1 = Val(MSHFlexGrid1.get_TextMatrix(MrwIdx, 5)) - Val(txtGrd.Text)
                                    MSHFlexGrid1.set_TextMatrix(MrwIdx, 10, Format(Val1, "########0.00"))
                                Else
                                    MSHFlexGrid1.set_TextMatrix(MrwIdx, 9, "")
                                    MSHFlexGrid1.set_TextMatrix(MrwIdx, 10, "")
                                End If
                            Else
                                MSHFlexGrid1.set_TextMatrix(MrwIdx, 9, "")
                                MSHFlexGrid1.set_TextMatrix(MrwIdx, 10, "")
                            End If
                        End If

                        If MSHFlexGrid1.Col = 9 Or MSHFlexGrid1.Col = 10 Or MSHFlexGrid1.Col = 11 Or MSHFlexGrid1.Col = 12 Then

                            mchgtotal = Val(Val(MSHFlexGrid1.get_TextMatrix(MrwIdx, 9)) * Val(MSHFlexGrid1.get_TextMatrix(MrwIdx, 11))) + Val(Val(MSHFlexGrid1.get_TextMatrix(MrwIdx, 10)) * Val(MSHFlexGrid1.get_TextMatrix(MrwIdx, 12)))

                            MSHFlexGrid1.set_TextMatrix(MrwIdx, 13, Format(mchgtotal, "########0.00"))

                        End If
                    End If
                    MSHFlexGrid1.Row = CurrRow1
                    DM_SetcursorForOtherDetailEdit(MSHFlexGrid1, txtGrd, Picture1)
                End If
                ' Escape validates the text against the party table through SK_Strvalidate on
                ' G_Con. When that returns False, the numeric value of txtGridno goes into column
                ' 18 (Val gives 0 for non-numeric text). The editor is then hidden and focus
                ' returns to the grid.
                If KeyCode = 27 Then
                    If pmsIxvalinEnt Then
                        If SK_Strvalidate(txtGrd, txtGridno, "Pcode", "pname", "[party]", G_Con, "") = False Then
                            MSHFlexGrid1.set_TextMatrix(MSHFlexGrid1.Row, 18, CStr(Val(txtGridno.Text)))
                            MSHFlexGrid1.set_TextMatrix(MSHFlexGrid1.Row,
                            MSHFlexGrid1.Col, MSHFlexGrid1.get_TextMatrix(MSHFlexGrid1.Row, MSHFlexGrid1.Col))
                        End If
                    End If
                    txtGrd.Visible = False : MSHFlexGrid1.Focus()
                ElseIf KeyCode = 27 And Not txtGrd.Visible Then
                    SendKeys.Send("{tab}")
                End If

                ' The lookup opens only while the editor is visible, and only in column 14 here or
                ' column 7 in the general layout.
                If txtGrd.Visible = True Then
                    If MSHFlexGrid1.Col = 14 Then
                        ' And binds tighter than Or, so each pair is one key and modifier
                        ' combination: plain F2, Ctrl+F2, Alt+F2, plain Insert, or Ctrl+D.
                        If KeyCode = Keys.F2 And Shift = 0 Or KeyCode = Keys.F2 And Shift = 2 Or KeyCode = Keys.F2 And Shift = 4 Or KeyCode = Keys.Insert And Shift = 0 Or KeyCode = Keys.D And Shift = 2 Then
                            labourFocus = True
                            ' Passes the editor's current selection start and length along with
                            ' the connection and the table and field names for the labour lookup.
                            NMasterCall(eventArgs, Me, ActiveControl, pms.G_Con, txtGrd.SelectionStart, txtGrd.SelectionLength, "labourname", "purchaselabourdetail", "")
                        End If
                    End If
                End If
                ' Ends here so purchase-challan keys never reach the general handlers, which use
                ' other column numbers.
                Exit Sub
            End If
        End If
        ' General Up arrow: an edit to column 4 or 5 writes their product into column 9. For
        ' example, 3 * 12.5 gives "37.50".
        If KeyCode = 38 Then
            If txtGrd.Text <> "" Then
                MSHFlexGrid1.set_TextMatrix(MSHFlexGrid1.Row, MSHFlexGrid1.Col, txtGrd.Text)
                MrwIdx = MSHFlexGrid1.Row
                If MSHFlexGrid1.Col = 4 Or MSHFlexGrid1.Col = 5 Then
                    Val1 = Val(MSHFlexGrid1.get_TextMatrix(MrwIdx, 5))
                    Val2 = Val(MSHFlexGrid1.get_TextMatrix(MrwIdx, 4))
                    mchgtotal = Val1 * Val2
                    MSHFlexGrid1.set_TextMatrix(MrwIdx, 9, Format(mchgtotal, "########0.00"))
                End If
            End If
            If Not CurrRow1 = 1 Then CurrRow1 -= 1
            MSHFlexGrid1.Row = CurrRow1
            DM_SetcursorForOtherDetailEdit(MSHFlexGrid1, txtGrd, Picture1)
        End If
        ' General Down arrow: the same commit and product as Up, then one row down, stopping at
        ' the last row.
        If KeyCode = 40 Then

            CurrRow1 = MSHFlexGrid1.Row
            If Not CurrRow1 = MSHFlexGrid1.Rows - 1 Then CurrRow1 += 1
            If txtGrd.Text <> "" Then
                MSHFlexGrid1.set_TextMatrix(MSHFlexGrid1.Row, MSHFlexGrid1.Col, txtGrd.Text)
                MrwIdx = MSHFlexGrid1.Row
                If MSHFlexGrid1.Col = 4 Or MSHFlexGrid1.Col = 5 Then
                    Val1 = Val(MSHFlexGrid1.get_TextMatrix(MrwIdx, 5))
                    Val2 = Val(MSHFlexGrid1.get_TextMatrix(MrwIdx, 4))
                    mchgtotal = Val1 * Val2
                    MSHFlexGrid1.set_TextMatrix(MrwIdx, 9, Format(mchgtotal, "########0.00"))
                End If
            End If
            MSHFlexGrid1.Row = CurrRow1
            DM_SetcursorForOtherDetailEdit(MSHFlexGrid1, txtGrd, Picture1)
        End If
        ' General Escape validates the same way as the purchase-challan branch, but writes no code
        ' into column 18.
        If KeyCode = 27 Then
            If pmsIxvalinEnt Then
                If SK_Strvalidate(txtGrd, txtGridno, "Pcode", "pname", "[party]", G_Con, "") = False Then
                    MSHFlexGrid1.set_TextMatrix(MSHFlexGrid1.Row,
                    MSHFlexGrid1.Col, MSHFlexGrid1.get_TextMatrix(MSHFlexGrid1.Row, MSHFlexGrid1.Col))
                End If
            End If
            txtGrd.Visible = False : MSHFlexGrid1.Focus()
        ElseIf KeyCode = 27 And Not txtGrd.Visible Then
            SendKeys.Send("{tab}")
        End If

        ' In the general layout, the labour master lookup is tied to column 7.
        If txtGrd.Visible = True Then
            If MSHFlexGrid1.Col = 7 Then
                If KeyCode = Keys.F2 And Shift = 0 Or KeyCode = Keys.F2 And Shift = 2 Or KeyCode = Keys.F2 And Shift = 4 Or KeyCode = Keys.Insert And Shift = 0 Or KeyCode = Keys.D And Shift = 2 Then
                    labourFocus = True
                    NMasterCall(eventArgs, Me, ActiveControl, pms.G_Con, txtGrd.SelectionStart, txtGrd.SelectionLength, "labourname", "purchaselabourdetail", "")
                End If
            End If
        End If
    End Sub
End Class
