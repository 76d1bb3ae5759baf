' Shows a drop-down suggestion list under a text box as the user types, and sizes and places a
' popup panel inside its form. Rk_AutoComplete is called once per key with the text box, a table,
' a field and an open ADODB connection. It fills the shared Sk_FrmMList grid from prefix matches,
' docks that form as a child window just under the box, and sets the box's Tag to "20". On later
' calls it uses that Tag to move the highlight with the arrow keys, close the list, or refresh the
' list and close it once the text matches a row exactly. The dmPlaceSaleQtyF2Popup helpers size a
' panel to fit its grid, then clamp its position to the form and above a minimum top.
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Module Sk_Mod_Req_Globalfunction
    Function Rk_AutoComplete _
    (ByRef P_Nbox As TextBox, ByVal P_Fld As Object, ByVal P_Tbl As Object, ByVal P_Con As ADODB.Connection, Optional ByRef KeyCode As Short = 0)

        ' Any failing call is skipped and the next line runs, so a bad table or field name gives
        ' no suggestions instead of an error.
        On Error Resume Next
        Dim Nfl As Double
        Dim pos As Double
        Dim vpos As Double
        Dim pnt5 As String = String.Empty
        Dim hl As Integer
        Dim lpos As Double
        Dim tpos As Double
        Dim wh As Double
        Dim ht As Double
        Dim rsrh As Double
        Dim vrsrh As Double
        Dim rwe As RECT
        Dim pware As RECT
        Dim NfldC As Integer
        Dim F_Len As Integer
        Dim Tl_ht As Double
        Dim RWht As Double
        Dim rst9 As New ADODB.Recordset
        Dim TMclm As Integer
        TMclm = 0

        ' Tag "20" means the list is already open; without it the function checks whether to open
        ' the list.
        If P_Nbox.Tag <> "20" Then
            If LTrim(RTrim(P_Nbox.Text)) <> "" Then

                ' Cursor type 3 (static) is used so that RecordCount returns a real count; the
                ' list opens only when the trimmed text matches no row exactly.
                rst9.Open("Select * From " & P_Tbl & " Where Ltrim(Rtrim(" & P_Fld & ")) = '" & Replace(LTrim(RTrim(P_Nbox.Text)), "'", "''") & "'", P_Con, 3, -1)
                hl = rst9.RecordCount
                rst9.Close()
                If hl = 0 Then
                    pnt5 = P_Nbox.Text & "%"
                    ' Counts prefix matches; the text plus "%" becomes a LIKE pattern, with single
                    ' quotes doubled so they stay inside the SQL literal.
                    rst9.Open("Select Count(" & P_Fld & ") As Nfl From " & P_Tbl & " Where Ltrim(Rtrim(" & P_Fld & ")) Like '" & Replace(pnt5, "'", "''") & "'", P_Con, 2, -1)
                    If (rst9.Fields.Item("Nfl").Value).ToString <> "" Then
                        Nfl = rst9.Fields.Item("Nfl").Value
                    Else
                        Nfl = 0
                    End If
                    rst9.Close()

                    If (Val(Nfl) > 0) Then
                        Sk_FrmMList.MSHFlexGrid1.Rows = 1
                        RWht = Sk_FrmMList.MSHFlexGrid1.get_RowHeight(0)
                        ' List height in twips: more than four matches is capped at 1550,
                        ' otherwise rows × header-row height + 100, e.g. 3 matches with a 240-twip
                        ' row give 820.
                        If (Val(Nfl) > 4) Then
                            Tl_ht = 1550
                        Else
                            Tl_ht = (Val(RWht) * Val(Nfl)) + 100
                        End If
                        rst9.Open("Select " & P_Fld & " As Pn From " & P_Tbl & " Where Ltrim(Rtrim(" & P_Fld & ")) Like '" & Replace(pnt5, "'", "''") & "' Order By " & P_Fld & "", P_Con, 2, -1)
                        If rst9.EOF = False Then Sk_FrmMList.MSHFlexGrid1.Recordset = rst9
                        rst9.Close()
                        ' Both rectangles are screen window rectangles, so their difference gives
                        ' the box's offset within the form's outer window.
                        GetWindowRect(P_Nbox.Handle.ToInt32(), rwe)
                        GetWindowRect(P_Nbox.FindForm().Handle.ToInt32(), pware)

                        tpos = rwe.bottom - pware.Top - 25

                        lpos = rwe.Left_Renamed - pware.Left_Renamed - 5

                        ' Converting pixels to twips and then dividing by twips-per-pixel gives
                        ' pixels again, so wh is the box width in pixels; ht turns the twip height
                        ' into pixels.
                        wh = VB6.PixelsToTwipsX(P_Nbox.Width) / VB6.TwipsPerPixelX
                        ht = Val(Tl_ht) / VB6.TwipsPerPixelX

                        ' pos and vpos are the offsets in twips. They are compared with the screen
                        ' size minus a margin so the list can flip left or upward near the screen
                        ' edge.
                        pos = lpos * VB6.TwipsPerPixelX
                        rsrh = VB6.PixelsToTwipsX(Screen.PrimaryScreen.Bounds.Width) - 3100
                        vpos = tpos * VB6.TwipsPerPixelX
                        vrsrh = VB6.PixelsToTwipsY(Screen.PrimaryScreen.Bounds.Height) - 2950

                        If Val(pos) > Val(rsrh) Then lpos = (Val(pos) - VB6.PixelsToTwipsX(P_Nbox.Width)) / VB6.TwipsPerPixelX
                        If Val(vpos) > Val(vrsrh) Then tpos = (Val(vpos) - Val(Tl_ht)) / VB6.TwipsPerPixelX


                        Sk_FrmMList.MSHFlexGrid1.set_ColWidth(0, 2950)
                        Sk_FrmMList.MSHFlexGrid1.set_ColAlignment(0, 1)

                        ' Style index -16 with &H40000000 makes the list form a child window, so
                        ' SetParent can embed it in the text box's form and the list moves with
                        ' it.
                        SetWindowLong(Sk_FrmMList.Handle.ToInt32(), -16, &H40000000)
                        SetParent(Sk_FrmMList.Handle.ToInt32(), P_Nbox.FindForm().Handle.ToInt32())
                        SetWindowPos(Sk_FrmMList.Handle.ToInt32(), 0, lpos, tpos, wh, ht, &H20)

                        SK_ResetMlisttext(Sk_FrmMList.MSHFlexGrid1, P_Nbox.Text)
                        Sk_FrmMList.Label1.Text = P_Nbox.Name
                        Sk_FrmMList.Show()
                        ' Focus goes back to the text box so typing continues there. The caret is
                        ' placed after the last character, and Tag "20" sends later keys to the
                        ' else branch.
                        P_Nbox.Focus()
                        P_Nbox.Tag = "20"
                        F_Len = Len(P_Nbox.Text)
                        P_Nbox.SelectionStart = F_Len + 1
                    End If
                End If
            End If
            ' The result is the key code only on this path and on the refresh path below. Enter,
            ' Escape and the arrow keys leave the result unset.
            Rk_AutoComplete = KeyCode
        Else
            If KeyCode = 13 Then
                Exit Function
            End If
            ' Escape closes the list but leaves Tag at "20".
            If KeyCode = 27 Then '***** Escape key
                Sk_FrmMList.Timer1.Enabled = False
                Sk_FrmMList.Close()
                F_Len = Len(P_Nbox.Text)
                P_Nbox.SelectionStart = F_Len + 1
            Else
                ' Down arrow: the list timer is stopped while the highlight colour moves from the
                ' current row to the next. If the new row is not visible, TopRow scrolls by one.
                ' Nothing moves past the last row.
                If KeyCode = 40 Then
                    Sk_FrmMList.Timer1.Enabled = False
                    NfldC = Sk_FrmMList.MSHFlexGrid1.Row
                    If NfldC < Sk_FrmMList.MSHFlexGrid1.Rows - 1 Then
                        Sk_FrmMList.MSHFlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(&H80000005)

                        Sk_FrmMList.MSHFlexGrid1.Row = NfldC + 1
                        Sk_FrmMList.MSHFlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
                    End If
                    If Sk_FrmMList.MSHFlexGrid1.get_RowIsVisible(Sk_FrmMList.MSHFlexGrid1.Row) = False Then
                        Sk_FrmMList.MSHFlexGrid1.TopRow = Sk_FrmMList.MSHFlexGrid1.TopRow + 1
                    End If
                    F_Len = Len(P_Nbox.Text)
                    P_Nbox.SelectionStart = F_Len + 1
                    Sk_FrmMList.Timer1.Enabled = True
                Else
                    ' Up arrow mirrors Down: nothing happens on row 0, and the grid scrolls up one
                    ' row when needed.
                    If KeyCode = 38 Then
                        Sk_FrmMList.Timer1.Enabled = False
                        NfldC = Sk_FrmMList.MSHFlexGrid1.Row
                        If NfldC > 0 Then
                            Sk_FrmMList.MSHFlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(&H80000005)
                            Sk_FrmMList.MSHFlexGrid1.Row = NfldC - 1
                            Sk_FrmMList.MSHFlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
                            If Sk_FrmMList.MSHFlexGrid1.get_RowIsVisible(Sk_FrmMList.MSHFlexGrid1.Row) = False Then
                                Sk_FrmMList.MSHFlexGrid1.TopRow = Sk_FrmMList.MSHFlexGrid1.TopRow - 1
                            End If
                        End If
                        F_Len = Len(P_Nbox.Text)
                        P_Nbox.SelectionStart = F_Len + 1
                        Sk_FrmMList.Timer1.Enabled = True
                    Else
                        ' Any other key refreshes the list text, then checks for an exact match.
                        ' This check compares the field untrimmed, unlike the first lookup.
                        Sk_FrmMList.Timer1.Enabled = False
                        SK_ResetMlisttext(Sk_FrmMList.MSHFlexGrid1, P_Nbox.Text)
                        rst9.Open("Select * From " & P_Tbl & " Where " & P_Fld & " = '" & Replace(P_Nbox.Text, "'", "''") & "'", P_Con, 3, -1)
                        hl = rst9.RecordCount
                        rst9.Close()
                        Sk_FrmMList.Timer1.Enabled = True
                        If hl > 0 Then
                            Sk_FrmMList.Close()
                            P_Nbox.Tag = ""
                        End If
                        ' Clearing Tag on an exact match or on empty text lets the next key start
                        ' a new lookup.
                        If LTrim(RTrim(P_Nbox.Text)) = "" Then
                            Sk_FrmMList.Close()
                            P_Nbox.Tag = ""
                        End If
                        Rk_AutoComplete = KeyCode
                    End If
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Gives the screen coordinates of the point one pixel below the box's bottom-left corner; the
    ''' result is not form-client coordinates.
    ''' </summary>
    Public Function pmsObjectClientLocation(ByVal obj As TextBox) As System.Drawing.Point
        Dim pnt16 As System.Drawing.Point
        Dim pnt9 As System.Drawing.Point
        pnt9 = obj.PointToScreen(New Point(0, 0))
        pnt16 = New Point(pnt9.X, pnt9.Y + obj.Height + 1)

        pmsObjectClientLocation = pnt16
    End Function

    ''' <summary>
    ''' Sums the column widths in twips and adds a 420-twip margin, then converts to pixels. For
    ''' example, columns of 1000 and 1500 give 2920 twips, about 195 px at 15 twips per pixel. The
    ''' width is then raised to at least the grid's right edge + 3, and at least 440.
    ''' </summary>
    Private Function dmGetSaleQtyF2RequiredWidth(ByVal asGrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid) As Integer

        Dim calcWidth As Integer = 0
        Dim colIdx As Integer

        For colIdx = 0 To asGrid.Cols - 1
            calcWidth = calcWidth + asGrid.get_ColWidth(colIdx)
        Next colIdx

        calcWidth = calcWidth + 420

        Dim rightEdge As Integer = asGrid.Left + asGrid.Width + 3
        dmGetSaleQtyF2RequiredWidth = CInt(Math.Max(Math.Max(VB6.TwipsToPixelsX(calcWidth), CDbl(rightEdge)), 440.0))

    End Function

    ''' <summary>
    ''' Height is the largest of three values: the panel's current height, 2200 twips in pixels
    ''' (about 147 at 15 twips per pixel), and the grid's bottom edge + 8. The panel never shrinks
    ''' below its current height.
    ''' </summary>
    Private Function dmGetSaleQtyF2RequiredHeight(ByVal frameContainer As System.Windows.Forms.Panel, ByVal asGrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid) As Integer

        Dim minHeight As Integer = CInt(VB6.TwipsToPixelsY(2200))
        Dim gridBottom As Integer = asGrid.Top + asGrid.Height + 4
        Dim required As Integer = Math.Max(frameContainer.Height, minHeight)
        required = Math.Max(required, gridBottom + 4)
        dmGetSaleQtyF2RequiredHeight = required

    End Function

    ''' <summary>
    ''' Calculates the minimum Y (in form-client pixels) at which the popup
    ''' frame's top edge must sit so it does not overlap the pack grid header
    ''' or the first data row.  Returns 0 when no constraint applies.
    ''' </summary>
    Private Function dmGetSaleQtyF2MinimumTop(ByVal frm As Object, ByVal callingFrom As String) As Integer

        Dim pcolcd As Integer
        Dim head As Integer

        If callingFrom <> "PACK" Then
            dmGetSaleQtyF2MinimumTop = 0
        Else
            ' frm is late-bound, so a form without MSHFlexGrid1 raises an error, which the Catch
            ' turns into "no constraint".
            Try
                pcolcd = CInt(frm.MSHFlexGrid1.Top)
                head = CInt(frm.MSHFlexGrid1.get_RowHeight(0))

                ' A negative header row height is treated as zero so the minimum top is never
                ' above the grid's top.
                If head < 0 Then
                    head = 0
                End If

                dmGetSaleQtyF2MinimumTop = pcolcd + head + 2
            Catch
                dmGetSaleQtyF2MinimumTop = 0
            End Try
        End If

    End Function

    Private Sub dmPlaceSaleQtyF2Popup(ByVal frm As Object, ByVal sender As System.Windows.Forms.TextBox, ByVal frameContainer As System.Windows.Forms.Panel, ByVal asGrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByVal callingFrom As String)

        ' Without a containing form there are no client coordinates to place in, so nothing is
        ' changed.
        Dim parentForm As System.Windows.Forms.Form = sender.FindForm()
        If parentForm Is Nothing Then
            Exit Sub
        End If

        Dim requiredWidth As Integer = dmGetSaleQtyF2RequiredWidth(asGrid)
        Dim requiredHeight As Integer = dmGetSaleQtyF2RequiredHeight(frameContainer, asGrid)
        ' Starting point is 6 px left of the box and 2 px below its bottom, converted from the
        ' box's coordinates to the form's client area.
        Dim targetPoint As Point = parentForm.PointToClient(sender.PointToScreen(New Point(-6, sender.Height + 2)))
        Dim targetX As Integer = targetPoint.X
        Dim targetY As Integer = targetPoint.Y
        Dim formWidth As Integer = parentForm.ClientSize.Width
        Dim formHeight As Integer = parentForm.ClientSize.Height

        ' If the panel would cross the right edge, it is right-aligned with a 6 px gap. The
        ' following clamp keeps a panel wider than the form at x = 0.
        If targetX + requiredWidth > formWidth Then
            targetX = formWidth - requiredWidth - 6
        End If

        If targetX < 0 Then
            targetX = 0
        End If

        ' On bottom overflow the panel moves above the box: targetPoint.Y is boxTop + boxHeight +
        ' 2, so subtracting height + boxHeight + 4 puts the panel's bottom 2 px above the box's
        ' top.
        If targetY + requiredHeight > formHeight Then
            targetY = targetPoint.Y - requiredHeight - sender.Height - 4
        End If

        If targetY < 0 Then
            targetY = 0
        End If

        ' The PACK minimum top is applied last, so it overrides the upward flip and the zero clamp
        ' even if the panel then runs past the form's bottom.
        Dim minimumTop As Integer = dmGetSaleQtyF2MinimumTop(frm, callingFrom)

        If minimumTop > 0 AndAlso targetY < minimumTop Then
            targetY = minimumTop
        End If

        ' Position and size are set in one call, using the form-client coordinates computed above.
        frameContainer.SetBounds(targetX, targetY, requiredWidth, requiredHeight)

    End Sub


End Module
