' Edits cells of MSHFlexGrid1 through the txtGrd overlay box and keeps the derived columns of the
' edited row up to date. Enter commits the typed value, Leave recomputes amounts, and Validating
' rejects bad numbers or labour names and fills a rate from the loading type. The grid's current
' Row and Col pick the target cell. A PURCHALLAN caller with pmsIxvalinEnt set uses a wider column
' layout, and every other caller uses the standard one. Text25, Text26 and Text29 get highlight,
' duplicate-check and shortcut-key handling.
Imports DateFormatDll

Partial Friend Class pmsFrmDistributionObj
    Inherits System.Windows.Forms.Form
#Region "Labour Charges Part"
#End Region
#Region "pms Code"
    ''' <summary>
    ''' Handles Enter in the overlay box by committing it to the current cell and recomputing that
    ''' row. The uppercasing below changes only the local KeyAscii, never eventArgs.KeyChar, so
    ''' typed letters reach the box unchanged. Any failing statement is skipped under On Error
    ''' Resume Next, so a bad cell index leaves the row partly updated and raises no error.
    ''' </summary>
    Private Sub txtGrd_KeyPress(eventSender As System.Object, eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtGrd.KeyPress
        On Error Resume Next
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        Dim selection As String = String.Empty


        If KeyAscii >= 97 And KeyAscii <= 122 Then
            KeyAscii = KeyAscii - 32
        End If
        If KeyAscii = Keys.Return Then
            Dim i, j, llcol, TOTENT, QTY1, TQTY1, TQTY, TOTPENDING As Integer
            Dim LPCODE As String
            Dim Bale, TBALE, invno As Integer
            Dim llrow, llrate, txtdisamt, lQty, lTotal, lAmount As Double
            Dim mTQty As Double
            Dim llcol2 As Integer
            Dim lamt, qty1loc, qty2loc, ltmsg1, ltmsg2, LRTRIM As Double
            Dim RCVAMT, RATE1, GAMOUNT, NETAMOUNT As Double
            Dim lcPorder As String
            Dim POQTY, RCVQTY As Double
            Dim I1 As Integer
            Dim GSTTAX_TYPE As String
            Dim loadingamt, grswt, NEWGRSWT, NEWBALE As Double
            Dim lrow As Integer
            Dim LngUnit As Integer
            Dim llrate1, lQty1, lamount1 As Double
            Dim drow, Recbtn As Integer
            Dim T_Sr, FirmGstnNo As String
            Dim invdate As Date
            Dim SlType As String


            i = MSHFlexGrid1.Row
            j = MSHFlexGrid1.Col

            ' PURCHALLAN with pmsIxvalinEnt uses its own column layout. Loading type is in 12,
            ' labour name in 14 with its code in 18, quantities and rates in 9 to 12, and the
            ' amount in 13. The Exit Sub below keeps the standard layout from also running.
            If lblCallerForm.Text = "PURCHALLAN" Then
                If Sk_Mod_Req_Globalfunction.pmsIxvalinEnt = True Then
                    If MSHFlexGrid1.Col = 12 Then
                        selection = "DIRECT,INDIRECT"
                        ' The flag is raised only for the duration of the selection window call
                        ' and lowered straight after it.
                        labourFocus = True
                        Sk_SelectionwindowTx(txtGrd, selection, "LOADING TYPE", txtGrd)
                        labourFocus = False
                    End If
                    If MSHFlexGrid1.Col = 14 Then
                        If Sk_Mod_Req_Globalfunction.pmsIxvalinEnt = True Then
                            ' The list opens when the box is blank or the typed name fails the
                            ' party lookup. SK_Strvalidate then runs again on the picked name, so
                            ' txtGridno matches it before its value is copied into column 18.
                            If LTrim(RTrim(txtGrd.Text)) = "" Or Not SK_Strvalidate(txtGrd, txtGridno, "Pcode", "pname", "[party]", G_Con, "") = True Then
                                selection = "select pname from party where accounttype=30 and pcode <> " & LOADINGAC_party & "  order by pname"
                                Sk_Selectionwindow(txtGrd, selection, "LABOUR NAME LIST", G_Con, txtGrd, 0)
                                SK_Strvalidate(txtGrd, txtGridno, "Pcode", "pname", "[party]", G_Con, "")
                            End If
                        End If
                    End If
                    If Not txtGrd.Text = "" Then
                        j = MSHFlexGrid1.Col
                        Select Case j
                            ' A non-numeric entry that is not blank becomes 0, and a negative one
                            ' also becomes 0. A numeric entry of zero or more passes unchanged.
                            Case 9, 10, 11, 12
                                If Not IsNumeric(txtGrd.Text) Then
                                    If Len(LTrim(RTrim(txtGrd.Text))) > 0 Then
                                        txtGrd.Text = CStr(0)
                                    End If
                                Else
                                    If Val(txtGrd.Text) < 0 Then
                                        txtGrd.Text = CStr(0)
                                    End If
                                End If
                        End Select
                        MSHFlexGrid1.TextMatrix(MSHFlexGrid1.Row, MSHFlexGrid1.Col) = txtGrd.Text

                        If MSHFlexGrid1.Col = 14 Then
                            ' The numeric code from txtGridno goes into hidden column 18 beside
                            ' the name. A non-numeric code is stored as 0 by Val.
                            MSHFlexGrid1.TextMatrix(MSHFlexGrid1.Row, 18) = CStr(Val(txtGridno.Text))
                            MSHFlexGrid1.TextMatrix(MSHFlexGrid1.Row, MSHFlexGrid1.Col) = txtGrd.Text
                        End If


                        i = MSHFlexGrid1.Row
                        If MSHFlexGrid1.Col = 6 Or MSHFlexGrid1.Col = 7 Then
                            ' Column 8 is column 5 plus column 7 minus column 6. For example, 100
                            ' + 20 - 30 gives "90.00".
                            ltmsg1 = Val(MSHFlexGrid1.TextMatrix(i, 5)) + Val(MSHFlexGrid1.TextMatrix(i, 7)) - Val(MSHFlexGrid1.TextMatrix(i, 6))
                            MSHFlexGrid1.TextMatrix(i, 8) = Format(ltmsg1, "########0.00")
                        End If

                        If MSHFlexGrid1.Col = 9 Then
                            If Not txtGrd.Text = "" Then
                                ' When the column 9 value is more than column 8, both column 9 and
                                ' column 10 are blanked, undoing the cell write just made above.
                                If Val(txtGrd.Text) <= Val(MSHFlexGrid1.TextMatrix(i, 8)) Then
                                    ltmsg2 = Val(MSHFlexGrid1.TextMatrix(i, 8)) - Val(txtGrd.Text)
                                Else
                                    MSHFlexGrid1.TextMatrix(i, 9) = ""
                                    MSHFlexGrid1.TextMatrix(i, 10) = ""
                                End If
                            Else
                                MSHFlexGrid1.TextMatrix(i, 9) = ""
                                MSHFlexGrid1.TextMatrix(i, 10) = ""
                            End If
                        End If

                        If MSHFlexGrid1.Col = 9 Or MSHFlexGrid1.Col = 10 Or MSHFlexGrid1.Col = 11 Or MSHFlexGrid1.Col = 12 Then
                            ' Column 13 is column 9 times column 11 plus column 10 times column
                            ' 12. For example, 10 × 5 + 4 × 2.5 gives "60.00". Blank cells count
                            ' as 0 through Val.
                            lamt = Val(Val(MSHFlexGrid1.TextMatrix(i, 9)) * Val(MSHFlexGrid1.TextMatrix(i, 11))) + Val(Val(MSHFlexGrid1.TextMatrix(i, 10)) * Val(MSHFlexGrid1.TextMatrix(i, 12)))
                            MSHFlexGrid1.TextMatrix(i, 13) = Format(lamt, "########0.00")
                        End If

                        txtGrd.Visible = False
                    End If
                    ' Leaving here stops the standard-layout code below from also acting on the
                    ' same column numbers, which mean different things in that layout.
                    Exit Sub
                End If
            End If


            ' In the standard layout, column 8 takes the loading type and column 7 takes the
            ' labour name.
            If MSHFlexGrid1.Col = 8 Then
                selection = "DIRECT,INDIRECT"
                labourFocus = True
                Sk_SelectionwindowTx(txtGrd, selection, "LOADING TYPE", txtGrd)
                labourFocus = False
            End If

            If MSHFlexGrid1.Col = 7 Then
                If Sk_Mod_Req_Globalfunction.pmsIxvalinEnt = True Then
                    If LTrim(RTrim(txtGrd.Text)) = "" Or Not SK_Strvalidate(txtGrd, txtGridno, "Pcode", "pname", "[party]", G_Con, "") = True Then
                        selection = "select pname from party where accounttype=30 and pcode <> " & LOADINGAC_party & "  order by pname"
                        Sk_Selectionwindow(txtGrd, selection, "LABOUR NAME LIST", G_Con, txtGrd, 0)
                        SK_Strvalidate(txtGrd, txtGridno, "Pcode", "pname", "[party]", G_Con, "")
                    End If
                End If
            End If

            If Not txtGrd.Text = "" Then
                j = MSHFlexGrid1.Col
                Select Case j
                    ' Only the rate and quantity columns, 4 and 5, are sanitised. Text in any
                    ' other column is stored as typed.
                    Case 4, 5
                        If Not IsNumeric(txtGrd.Text) Then
                            If Len(LTrim(RTrim(txtGrd.Text))) > 0 Then
                                txtGrd.Text = CStr(0)
                            End If
                        Else
                            If Val(txtGrd.Text) < 0 Then
                                txtGrd.Text = CStr(0)
                            End If
                        End If
                End Select

                ' The cell is written only when the box is not empty, so pressing Enter on an
                ' empty box leaves the old cell value and keeps the box visible.
                MSHFlexGrid1.TextMatrix(MSHFlexGrid1.Row, MSHFlexGrid1.Col) = txtGrd.Text

                If MSHFlexGrid1.Col = 7 Then
                    ' The party code for the chosen labour name goes into column 11.
                    MSHFlexGrid1.TextMatrix(MSHFlexGrid1.Row, 11) = CStr(Val(txtGridno.Text))
                    MSHFlexGrid1.TextMatrix(MSHFlexGrid1.Row, MSHFlexGrid1.Col) = txtGrd.Text
                End If

                i = MSHFlexGrid1.Row
                If MSHFlexGrid1.Col = 4 Or MSHFlexGrid1.Col = 5 Then
                    lQty = Val(MSHFlexGrid1.TextMatrix(i, 5))
                    llrate = Val(MSHFlexGrid1.TextMatrix(i, 4))
                    ' The amount is column 5 times column 4. For example, a quantity of 8 at a
                    ' rate of 12.5 puts "100.00" in column 6.
                    lAmount = lQty * llrate
                    MSHFlexGrid1.TextMatrix(i, 6) = Format(lAmount, "########0.00")
                End If
                txtGrd.Visible = False
            End If

        End If
    End Sub
    ''' <summary>
    ''' Recomputes derived columns when focus leaves the overlay box. The arithmetic reads committed
    ''' grid cells rather than txtGrd, so a value typed without pressing Enter is not part of the
    ''' result. The only exception is the column 9 comparison.
    ''' </summary>
    Private Sub txtGrd_Leave(eventSender As System.Object, eventArgs As System.EventArgs) Handles txtGrd.Leave
        On Error Resume Next
        Dim lrow As Integer
        Dim llrate, lqty, lamount As Double
        lrow = MSHFlexGrid1.Row
        Dim ltmsg1, ltmsg2, lamt As Double

        If lblCallerForm.Text = "PURCHALLAN" Then
            If Sk_Mod_Req_Globalfunction.pmsIxvalinEnt = True Then
                If MSHFlexGrid1.Col = 6 Or MSHFlexGrid1.Col = 7 Then
                    ltmsg1 = Val(MSHFlexGrid1.TextMatrix(lrow, 5)) + Val(MSHFlexGrid1.TextMatrix(lrow, 7)) - Val(MSHFlexGrid1.TextMatrix(lrow, 6))
                    MSHFlexGrid1.TextMatrix(lrow, 8) = Format(ltmsg1, "########0.00")
                End If

                If MSHFlexGrid1.Col = 9 Then
                    If Not txtGrd.Text = "" Then
                        If Val(txtGrd.Text) <= Val(MSHFlexGrid1.TextMatrix(lrow, 8)) Then
                            ' Column 10 gets the rest of column 8 after column 9. For example, 90
                            ' - 25 gives "65.00". A column 9 value larger than column 8 clears
                            ' both columns instead.
                            ltmsg2 = Val(MSHFlexGrid1.TextMatrix(lrow, 8)) - Val(MSHFlexGrid1.TextMatrix(lrow, 9))
                            MSHFlexGrid1.TextMatrix(lrow, 10) = Format(ltmsg2, "########0.00")
                        Else
                            MSHFlexGrid1.TextMatrix(lrow, 9) = ""
                            MSHFlexGrid1.TextMatrix(lrow, 10) = ""
                        End If
                    Else
                        MSHFlexGrid1.TextMatrix(lrow, 9) = ""
                        MSHFlexGrid1.TextMatrix(lrow, 10) = ""
                    End If
                End If

                If MSHFlexGrid1.Col = 9 Or MSHFlexGrid1.Col = 10 Or MSHFlexGrid1.Col = 11 Or MSHFlexGrid1.Col = 12 Then
                    lamt = Val(Val(MSHFlexGrid1.TextMatrix(lrow, 9)) * Val(MSHFlexGrid1.TextMatrix(lrow, 11))) + Val(Val(MSHFlexGrid1.TextMatrix(lrow, 10)) * Val(MSHFlexGrid1.TextMatrix(lrow, 12)))
                    MSHFlexGrid1.TextMatrix(lrow, 13) = Format(lamt, "########0.00")
                    txtGrd.Visible = False
                    ' The exit fires only for columns 9 to 12. Leaving from other columns of the
                    ' PURCHALLAN layout falls through to the standard check below, which matches
                    ' only columns 4 and 5.
                    Exit Sub
                End If
            End If
        End If

        If MSHFlexGrid1.Col = 4 Or MSHFlexGrid1.Col = 5 Then
            lqty = Val(MSHFlexGrid1.TextMatrix(lrow, 5))
            llrate = Val(MSHFlexGrid1.TextMatrix(lrow, 4))
            lamount = lqty * llrate
            ' In this handler the standard-layout amount is written to column 9.
            MSHFlexGrid1.TextMatrix(lrow, 9) = Format(lamount, "########0.00")
            txtGrd.Visible = False
        End If


    End Sub
    ''' <summary>
    ''' Validates the overlay box before focus may leave it. Setting eventArgs.Cancel keeps focus in
    ''' the box after a bad number has been reset to 0 or a labour name has failed. A valid value
    ''' sends focus back to the grid.
    ''' </summary>
    Private Sub txtGrd_Validating(eventSender As System.Object, eventArgs As System.ComponentModel.CancelEventArgs) Handles txtGrd.Validating
        On Error Resume Next
        Dim lcol, lrow As Integer

        lcol = MSHFlexGrid1.Col
        lrow = MSHFlexGrid1.Row
        If lblCallerForm.Text = "PURCHALLAN" Then
            If Sk_Mod_Req_Globalfunction.pmsIxvalinEnt = True Then
                If lcol = 9 Or lcol = 10 Or lcol = 11 Or lcol = 12 Then
                    If Not IsNumeric(txtGrd.Text) Then
                        If Len(LTrim(RTrim(txtGrd.Text))) > 0 Then
                            ' A non-numeric, non-blank entry is replaced with 0 and focus is held
                            ' so the user sees the correction. A blank entry passes.
                            txtGrd.Text = CStr(0)
                            eventArgs.Cancel = True
                        End If
                    Else
                        If Val(txtGrd.Text) < 0 Then
                            txtGrd.Text = CStr(0)
                            eventArgs.Cancel = True
                        Else
                            MSHFlexGrid1.Focus()
                        End If
                    End If
                End If

                If lcol = 11 Then
                    If Sk_Mod_Req_Globalfunction.pmsIxvalinEnt = True Then
                        ' A name that is not found clears the box and both the name and code cells
                        ' of the row (14 and 18), so no stale code stays behind.
                        If Not SK_Strvalidate(txtGrd, txtGridno, "Pcode", "pname", "[party]", G_Con, "") = True Then
                            txtGrd.Text = ""
                            MSHFlexGrid1.TextMatrix(lrow, 14) = ""
                            MSHFlexGrid1.TextMatrix(lrow, 18) = ""
                            eventArgs.Cancel = True
                        Else
                            MSHFlexGrid1.Focus()
                        End If
                    End If
                End If

                On Error Resume Next
                Dim lrw As Integer
                lrw = MSHFlexGrid1.Row
                ' Choosing DIRECT or INDIRECT copies the matching configured labour rate into
                ' column 5 and sets column 9 to column 4 times that rate. For example, a rate of
                ' 2.5 with 40 in column 4 gives "100". A rate of zero or less leaves the row
                ' untouched.
                If lcol = 12 Then
                    If txtGrd.Text = "DIRECT" Then
                        If directlbcharge > 0 Then
                            MSHFlexGrid1.TextMatrix(lrw, 5) = CStr(directlbcharge)
                            MSHFlexGrid1.TextMatrix(lrw, 9) = CStr(Val(MSHFlexGrid1.TextMatrix(lrw, 4)) * Val(MSHFlexGrid1.TextMatrix(lrw, 5)))
                        End If
                    ElseIf txtGrd.Text = "INDIRECT" Then
                        If indirectlbcharge > 0 Then
                            MSHFlexGrid1.TextMatrix(lrw, 5) = CStr(indirectlbcharge)
                            MSHFlexGrid1.TextMatrix(lrw, 9) = CStr(Val(MSHFlexGrid1.TextMatrix(lrw, 4)) * Val(MSHFlexGrid1.TextMatrix(lrw, 5)))
                        End If
                    End If
                End If
                MSHFlexGrid1.Focus()
                ' This exit always runs for a PURCHALLAN caller with the flag set, so none of the
                ' standard-layout checks below apply to it.
                Exit Sub
            End If
        End If
        If lcol = 4 Or lcol = 5 Then                    'FOR LABOUR CHARGES ENTRY
            If Not IsNumeric(txtGrd.Text) Then
                If Len(LTrim(RTrim(txtGrd.Text))) > 0 Then
                    txtGrd.Text = CStr(0)
                    eventArgs.Cancel = True
                End If
            Else
                If Val(txtGrd.Text) < 0 Then
                    txtGrd.Text = CStr(0)
                    eventArgs.Cancel = True
                Else
                    MSHFlexGrid1.Focus()
                End If
            End If
        End If
        ' In the standard layout, column 10 holds the labour name checked against the party table.
        ' A failure only holds focus and does not clear anything.
        If lcol = 10 Then
            If Sk_Mod_Req_Globalfunction.pmsIxvalinEnt = True Then
                If Not SK_Strvalidate(txtGrd, txtGridno, "Pcode", "pname", "[party]", G_Con, "") = True Then
                    eventArgs.Cancel = True
                Else
                    MSHFlexGrid1.Focus()
                End If
            End If
        End If
        On Error Resume Next
        Dim lrw1 As Integer
        lrw1 = MSHFlexGrid1.Row
        ' Same rate fill as the PURCHALLAN branch, but keyed on column 11 in this layout.
        If lcol = 11 Then
            If txtGrd.Text = "DIRECT" Then
                If directlbcharge > 0 Then
                    MSHFlexGrid1.TextMatrix(lrw1, 5) = CStr(directlbcharge)
                    MSHFlexGrid1.TextMatrix(lrw1, 9) = CStr(Val(MSHFlexGrid1.TextMatrix(lrw1, 4)) * Val(MSHFlexGrid1.TextMatrix(lrw1, 5)))
                End If
            ElseIf txtGrd.Text = "INDIRECT" Then
                If indirectlbcharge > 0 Then
                    MSHFlexGrid1.TextMatrix(lrw1, 5) = CStr(indirectlbcharge)
                    MSHFlexGrid1.TextMatrix(lrw1, 9) = CStr(Val(MSHFlexGrid1.TextMatrix(lrw1, 4)) * Val(MSHFlexGrid1.TextMatrix(lrw1, 5)))
                End If
            End If
        End If
        MSHFlexGrid1.Focus()
        Exit Sub
    End Sub
    Private Sub Text25_Enter(eventSender As System.Object, eventArgs As System.EventArgs) Handles Text25.Enter
        On Error Resume Next
        ' Shows the focused box in lime and selects its text so the next keystroke replaces it.
        ' Leave restores white.
        ActiveControl.BackColor = Color.Lime
        Text25.SelectAll()
    End Sub
    Private Sub Text25_KeyPress(eventSender As System.Object, eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text25.KeyPress
        On Error Resume Next
        Dim B As Short
        B = Asc(eventArgs.KeyChar)
        If B >= 97 And B <= 122 Then B = B - 32
        ' Enter is handed to KeyF with the same event arguments. The uppercased B is used only for
        ' this comparison.
        If B = Keys.Return Then KeyF(eventArgs)
        ' The typed character is replaced by whatever KeyValidateSpecialChar returns for its code.
        eventArgs.KeyChar = ChrW(KeyValidateSpecialChar(Asc(eventArgs.KeyChar)))
    End Sub
    Private Sub Text25_Leave(eventSender As System.Object, eventArgs As System.EventArgs) Handles Text25.Leave
        On Error Resume Next
        Text25.BackColor = Color.White
    End Sub
    Private Sub Text26_Enter(eventSender As System.Object, eventArgs As System.EventArgs) Handles Text26.Enter
        On Error Resume Next
        ActiveControl.BackColor = Color.Lime
        Text26.SelectAll()
    End Sub
    Private Sub Text26_KeyPress(eventSender As System.Object, eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text26.KeyPress
        On Error Resume Next
        Dim B As Short
        B = Asc(eventArgs.KeyChar)
        If B >= 97 And B <= 122 Then B = B - 32
        If B = Keys.Return Then KeyF(eventArgs)
        eventArgs.KeyChar = ChrW(KeyValidateSpecialChar(Asc(eventArgs.KeyChar)))
    End Sub
    Private Sub Text26_Leave(eventSender As System.Object, eventArgs As System.EventArgs) Handles Text26.Leave
        On Error Resume Next
        Text26.BackColor = Color.White
    End Sub
    ''' <summary>
    ''' For the PACK caller only, warns when the entered number already exists in the pack table and
    ''' lets the user decide whether to keep it.
    ''' </summary>
    Private Sub Text26_Validating(eventSender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles Text26.Validating
        On Error Resume Next
        Dim Qry As String = String.Empty
        Dim csr As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim RCount As Short
        Dim Msg As String = String.Empty
        If LTrim(RTrim(Text26.Text)) <> "" And lblCallerForm.Text = "PACK" Then
            ' Single quotes are doubled so a quote in the entry cannot break the SQL string.
            Qry = "select lrno,invno from pack where lrno='" & Replace(LTrim(RTrim(Text26.Text)), "'", "''") & "'"
            csr = Db.OpenRecordset(Qry, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            RCount = csr.RecordCount
            ' The test only needs to know whether any row matched. The message shows the invno of
            ' the first matching record.
            If RCount > 0 Then
                Msg = "Duplicate " & txtLabel(1).Text & " Found at Sale Challan No " & csr.Fields("invno").Value & "." & Chr(13) & "Do you want to continue?"
                ' Any answer other than Yes cancels validation and keeps focus in Text26.
                If Not MsgBox(Msg, MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.Yes Then
                    csr.Close()
                    e.Cancel = True
                End If
            End If
            csr.Close()
        End If
    End Sub
    Private Sub Text29_Enter(eventSender As System.Object, eventArgs As System.EventArgs) Handles Text29.Enter
        On Error Resume Next
        Text29.SelectAll()
    End Sub
    ''' <summary>
    ''' Maps shortcut keys to lookup helpers and replaces the box text with their result. Each
    ''' helper is passed the caller form, this control's name, the current text and the length of
    ''' the selection.
    ''' </summary>
    Private Sub Text29_KeyDown(eventSender As System.Object, eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text29.KeyDown
        On Error Resume Next
        Dim KeyCode As Short = eventArgs.KeyCode
        ' Integer-dividing the key data by &H10000 leaves the modifier bits: 1 for Shift, 2 for
        ' Control and 4 for Alt. Ctrl+Shift gives 3, which matches no branch below.
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        If KeyCode = System.Windows.Forms.Keys.F2 And Shift = 2 Then
            Text29.Text = NMasterCallForm_PMS(lblCallerForm.Text, Text29.Name, Text29.Text, Len(Text29.SelectedText))
            Text29.Focus()
        ElseIf KeyCode = System.Windows.Forms.Keys.F2 And Shift = 4 Then
            Text29.Text = NMasterCallAll_PMS(lblCallerForm.Text, Text29.Name, Text29.Text, Len(Text29.SelectedText))
            Text29.Focus()
        ElseIf KeyCode = System.Windows.Forms.Keys.F2 And Shift = 0 Then
            Text29.Text = NMasterCall_PMS(lblCallerForm.Text, Text29.Name, Text29.Text, Len(Text29.SelectedText))
            Text29.Focus()
        ElseIf KeyCode = 45 And Shift = 0 Then
            Call SK_Savenmasterdetail(lblCallerForm.Text, Text29.Name, Text29.Text)
            Text29.Focus()
        ElseIf KeyCode = System.Windows.Forms.Keys.D And Shift = 2 Then
            Text29.Text = NMasterCallAll_Master(lblCallerForm.Text, Text29.Name, Text29.Text, Len(Text29.SelectedText))
            Text29.Focus()
        End If
    End Sub
#End Region
End Class
