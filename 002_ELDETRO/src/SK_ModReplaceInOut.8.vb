' Manages the outgoing-item lines of the replace in/out form, kept in the grid MSHFlexGrid2.
' SK_FillReplOutdetailgrid checks the entry fields, writes them as a new grid row of columns 0 to
' 21, records the row's multi-unit data, adds the line to the form's running totals and clears the
' fields. Sk_RemoveReplOutdetailGridItem does the reverse for the selected row: it loads the row
' back into the same fields, reloads its multi-unit data, subtracts its amounts from the totals
' and deletes the row. Both routines must use the same column layout and the same totals. Column
' 21 holds the product position that ties a row to its multi-unit data.
Partial Module SK_ModReplaceInOut

	''' <summary>
	''' Each check stops at the first missing or zero field, shows a message and puts focus on that
	''' field, so no row is added until every required value is present.
	''' </summary>
	Sub SK_FillReplOutdetailgrid(ByVal SK_FrmReplaceInOut As SK_FrmReplaceInOut)
		'--------------------------
		Dim i As Integer
		'---------------------------
		On Error Resume Next
		' With On Error Resume Next, a statement that raises an error is skipped and the routine
		' carries on with the next statement.
		With SK_FrmReplaceInOut
			If .Text37.Text.Trim = "" Then
				MsgBox("Please Enter Out No. ???", MsgBoxStyle.Information)
				.Text37.Focus()
                Exit Sub
            ElseIf .Text37.Text = 0 Then
                MsgBox("Out No Cannot Be Zero ???", MsgBoxStyle.Information)
                .Text37.Focus()
                Exit Sub
            ElseIf Replace(.MaskEdBox6.Text, " ", "") = "//" Then
                MsgBox("Please Enter Out Date ???", MsgBoxStyle.Information)
                .MaskEdBox6.Focus()
                Exit Sub
            ElseIf .Text21.Text.Trim = "" Then
                MsgBox("Please Enter Party ???", MsgBoxStyle.Information)
                .Text21.Focus()
                Exit Sub
            ElseIf .txtoutbillingon.Text.Trim = "" Then
                MsgBox("Please Enter Billing On ???", MsgBoxStyle.Information)
                .txtoutbillingon.Focus()
                Exit Sub
            ElseIf .Text53.Text.Trim = "" Then
                MsgBox("Please Enter Particulars ???", MsgBoxStyle.Information)
                .Text53.Focus()
                Exit Sub
            ElseIf .Text56.Text.Trim = "" Then
                MsgBox("Please Enter Batch No. ???", MsgBoxStyle.Information)
                .Text56.Focus()
                Exit Sub
            ElseIf .Text54.Text.Trim = "" Then
                MsgBox("Please Enter Quantity ???", MsgBoxStyle.Information)
                .Text54.Focus()
                Exit Sub
            ElseIf Val(.Text54.Text) = "0" Then
                MsgBox("Quantity Cannot Be Zero ???", MsgBoxStyle.Information)
                .Text54.Focus()
                Exit Sub
            ElseIf .Text46.Text.Trim = "" Then
                MsgBox("Please Enter Tax Plan ???", MsgBoxStyle.Information)
                .Text46.Focus()
                Exit Sub
            ElseIf GetParameterDataTable("godown", False, 0) = True Then
                If .Text40.Text.Trim = "" Then
                    MsgBox("Please Select The Godown Name ???", MsgBoxStyle.Information)
                    .Text40.Focus()
                    Exit Sub
                End If
            End If

            ' The new row's index is the row count before the grid grows. With one fixed header
            ' row, the first data row is 1.
            i = .MSHFlexGrid2.Rows
            .MSHFlexGrid2.Rows = .MSHFlexGrid2.Rows + 1
            .MSHFlexGrid2.set_TextMatrix(i, 0, .Text53.Text)
            .MSHFlexGrid2.set_TextMatrix(i, 1, SK_FrmReplaceInOut.Text56.Text)
            Dim pastedt
            ' An empty mask leaves two separators in day/month/year mode and one in month/year
            ' mode. In either case column 2 stays blank.
            If .MaskEdBox10.Text.Replace(" ", "") = If(pms.UseDateInDMY, "//", "/") Then
                .MSHFlexGrid2.set_TextMatrix(i, 2, "")
            Else
                ' In month/year mode, "01/" is put in front so CDate gets a full date. The result
                ' is then formatted back to month/year only.
                pastedt = Format(CDate((If(pms.UseDateInDMY, "", "01/")) & .MaskEdBox10.Text), If(pms.UseDateInDMY, "dd/MM/yyyy", "MM/yyyy"))
                .MSHFlexGrid2.set_TextMatrix(i, 2, pastedt)
            End If
            ' Amounts are stored with two decimals, so a Val of 12.5 becomes "12.50".
            .MSHFlexGrid2.set_TextMatrix(i, 3, Format(Val(.Text55.Text), "########0.00"))
            .MSHFlexGrid2.set_TextMatrix(i, 4, SK_FrmReplaceInOut.Text54.Text)
            .MSHFlexGrid2.set_TextMatrix(i, 5, SK_FrmReplaceInOut.Text49.Text)
            .MSHFlexGrid2.set_TextMatrix(i, 6, .Text50.Text)
            .MSHFlexGrid2.set_TextMatrix(i, 7, Format(Val(.Text51.Text), "########0.00"))
            .MSHFlexGrid2.set_TextMatrix(i, 8, Format(Val(.Text52.Text), "########0.00"))
            .MSHFlexGrid2.set_TextMatrix(i, 9, Format(Val(.Text42.Text), "########0.00"))
            .MSHFlexGrid2.set_TextMatrix(i, 10, Format(Val(.Text48.Text), "########0.00"))
            .MSHFlexGrid2.set_TextMatrix(i, 11, Format(Val(.Text44.Text), "########0.00"))
            .MSHFlexGrid2.set_TextMatrix(i, 12, .Text46.Text)
            .MSHFlexGrid2.set_TextMatrix(i, 13, Format(Val(.Text45.Text), "########0.00"))
            .MSHFlexGrid2.set_TextMatrix(i, 14, SK_FrmReplaceInOut.Text47.Text)
            .MSHFlexGrid2.set_TextMatrix(i, 15, .Text40.Text)
            .MSHFlexGrid2.set_TextMatrix(i, 16, .Text69.Text)
            .MSHFlexGrid2.set_TextMatrix(i, 17, SK_FrmReplaceInOut.Text78.Text)
            .MSHFlexGrid2.set_TextMatrix(i, 18, SK_FrmReplaceInOut.TxtFixQty.Text)
            .MSHFlexGrid2.set_TextMatrix(i, 19, SK_FrmReplaceInOut.txtFixrate.Text)
            .MSHFlexGrid2.set_TextMatrix(i, 20, SK_FrmReplaceInOut.txtPrdDisc1.Text)
            ' Column 21 is the product position. It defaults to the new row index.
            Dim ProdPos As Integer = i
            ' In Accept mode the position is the row index. In Modify mode the code reuses the
            ' position saved when the row was pulled back out. If none was saved, it uses the
            ' previous row's position plus one, so a previous value of 4 gives 5.
            If SK_FrmReplaceInOut.Command2.Text = "&Accept" Then
                .MSHFlexGrid2.set_TextMatrix(i, 21, i)
            ElseIf SK_FrmReplaceInOut.Command2.Text = "&Modify" Then
                If .txtprodposout.Text <> "" Then
                    ProdPos = .txtprodposout.Text
                    .MSHFlexGrid2.set_TextMatrix(i, 21, ProdPos)
                Else
                    Dim K = i - 1
                    ProdPos = .MSHFlexGrid2.get_TextMatrix(K, 21)
                    ProdPos = ProdPos + 1

                    .MSHFlexGrid2.set_TextMatrix(i, 21, ProdPos)
                End If
            End If
            ' The multi-unit entries are keyed by Text69, the batch number and ProdPos, so the
            ' same position must be used when the row is later loaded back.
            Dim aa As New pmsClsMultiUnit_UC
            aa.dmAddMultiUnit(.PmsUCMultiUnit2, SK_FrmReplaceInOut.dtMUnitrplinoutout, Val(.Text69.Text), SK_FrmReplaceInOut.Text56.Text, ProdPos, SK_FrmReplaceInOut.lblpackout.Text, "Q")

            ' Text66, Text65 and Text64 add up Text52, Text45 and Text44, the values put in
            ' columns 8, 13 and 11. Text63 copies the Text66 total. The removal routine subtracts
            ' exactly these amounts.
            .Text66.Text = Val(.Text66.Text) + Val(.Text52.Text)
            .Text66.Text = Format(Val(.Text66.Text), "########0.00")
            .Text65.Text = Val(.Text65.Text) + Val(.Text45.Text)
            .Text65.Text = Format(Val(.Text65.Text), "########0.00")
            .Text64.Text = Val(.Text64.Text) + Val(.Text44.Text)
            .Text64.Text = Format(Val(.Text64.Text), "########0.00")
            .Text63.Text = Format(Val(.Text66.Text), "########0.00")
            ' Label70 counts the rows. Label89 and Label92 add up the fixed quantity and fixed
            ' rate.
            .Label70.Text = Val(.Label70.Text) + 1
            .Label89.Text = Val(.Label89.Text) + Val(.TxtFixQty.Text)
            .Label92.Text = Val(.Label92.Text) + Val(.txtFixrate.Text)
            ' The entry fields are emptied so the next line can be typed.
            .Text53.Text = ""
            .Text56.Text = ""
            .Text55.Text = ""
            .Text54.Text = ""
            .Text49.Text = ""
            .Text50.Text = ""
            .Text51.Text = ""
            .Text52.Text = ""
            .Text42.Text = ""
            .Text48.Text = ""
            .Text44.Text = ""
            .Text46.Text = ""
            .Text45.Text = ""
            .Text47.Text = ""
            .Text40.Text = ""
            .Text69.Text = ""
            ' The mask is removed before the text is cleared, so no separator literals are left in
            ' the box.
            .MaskEdBox10.Mask = ""
            .MaskEdBox10.Text = ""
            .Text78.Text = ""
            .TxtFixQty.Text = ""
            .txtFixrate.Text = ""
            .txtPrdDisc1.Text = ""
            ' Setting FixedRows to 1 keeps row 0 as the header after the row count changes.
            .MSHFlexGrid2.FixedRows = 1
            .Text53.Focus()
        End With
    End Sub

    ''' <summary>
    ''' Moves the selected row back into the entry fields so it can be edited and added again, and
    ''' takes it off the grid and out of the totals.
    ''' </summary>
    Sub Sk_RemoveReplOutdetailGridItem(SK_FrmReplaceInOut As SK_FrmReplaceInOut)
        '--------------------
        Dim K As Integer
        '--------------------------
        On Error Resume Next
        With SK_FrmReplaceInOut

            ' Row 0 is the header, so the code acts only when a data row is selected.
            K = .MSHFlexGrid2.Row
            If K > 0 Then
                .Text69.Text = SK_FrmReplaceInOut.MSHFlexGrid2.get_TextMatrix(K, 16)
                .Text53.Text = SK_FrmReplaceInOut.MSHFlexGrid2.get_TextMatrix(K, 0)
                .Text56.Text = SK_FrmReplaceInOut.MSHFlexGrid2.get_TextMatrix(K, 1)
                .MaskEdBox10.Text = SK_FrmReplaceInOut.MSHFlexGrid2.get_TextMatrix(K, 2)
                .Text55.Text = SK_FrmReplaceInOut.MSHFlexGrid2.get_TextMatrix(K, 3)
                .Text54.Text = SK_FrmReplaceInOut.MSHFlexGrid2.get_TextMatrix(K, 4)
                .Text49.Text = SK_FrmReplaceInOut.MSHFlexGrid2.get_TextMatrix(K, 5)
                .Text50.Text = SK_FrmReplaceInOut.MSHFlexGrid2.get_TextMatrix(K, 6)
                .Text51.Text = SK_FrmReplaceInOut.MSHFlexGrid2.get_TextMatrix(K, 7)
                .Text52.Text = SK_FrmReplaceInOut.MSHFlexGrid2.get_TextMatrix(K, 8)
                .Text42.Text = SK_FrmReplaceInOut.MSHFlexGrid2.get_TextMatrix(K, 9)
                ' A positive master discount in txtmstrDisc1 replaces the row's stored discount
                ' from column 10.
                If Val(SK_FrmReplaceInOut.txtmstrDisc1.Text) > 0 Then
                    SK_FrmReplaceInOut.Text48.Text = SK_FrmReplaceInOut.txtmstrDisc1.Text
                Else
                    .Text48.Text = SK_FrmReplaceInOut.MSHFlexGrid2.get_TextMatrix(K, 10)
                End If

                .Text44.Text = SK_FrmReplaceInOut.MSHFlexGrid2.get_TextMatrix(K, 11)
                .Text46.Text = SK_FrmReplaceInOut.MSHFlexGrid2.get_TextMatrix(K, 12)
                .Text45.Text = SK_FrmReplaceInOut.MSHFlexGrid2.get_TextMatrix(K, 13)
                .Text47.Text = SK_FrmReplaceInOut.MSHFlexGrid2.get_TextMatrix(K, 14)
                .Text40.Text = SK_FrmReplaceInOut.MSHFlexGrid2.get_TextMatrix(K, 15)
                .Text78.Text = SK_FrmReplaceInOut.MSHFlexGrid2.get_TextMatrix(K, 17)
                .TxtFixQty.Text = SK_FrmReplaceInOut.MSHFlexGrid2.get_TextMatrix(K, 18)
                .txtFixrate.Text = SK_FrmReplaceInOut.MSHFlexGrid2.get_TextMatrix(K, 19)
                .txtPrdDisc1.Text = SK_FrmReplaceInOut.MSHFlexGrid2.get_TextMatrix(K, 20)
                ' The saved position is reused when the line is accepted again in Modify mode.
                .txtprodposout.Text = SK_FrmReplaceInOut.MSHFlexGrid2.get_TextMatrix(K, 21)
                Dim aa As New pmsClsMultiUnit_UC
                ' The two calls differ only in the eleventh argument: True when sectorId is 5,
                ' False otherwise.
                If pms.sectorId = 5 Then
                    aa.dmAddUpMultiUnitList(.PmsUCMultiUnit2, SK_FrmReplaceInOut.Text54, SK_FrmReplaceInOut.dtMUnitrplinoutout, SK_FrmReplaceInOut.MSHFlexGrid2.get_TextMatrix(K, 16), SK_FrmReplaceInOut.MSHFlexGrid2.get_TextMatrix(K, 21), SK_FrmReplaceInOut.MSHFlexGrid2.get_TextMatrix(K, 1), SK_FrmReplaceInOut.lblUnitNoOut.Text, SK_FrmReplaceInOut.txtstriploacationout, False, SK_FrmReplaceInOut.lblpackout.Text, True, .Text49.Name, .Text55.Name, .Text54.Name, Nothing)
                Else
                    aa.dmAddUpMultiUnitList(.PmsUCMultiUnit2, SK_FrmReplaceInOut.Text54, SK_FrmReplaceInOut.dtMUnitrplinoutout, SK_FrmReplaceInOut.MSHFlexGrid2.get_TextMatrix(K, 16), SK_FrmReplaceInOut.MSHFlexGrid2.get_TextMatrix(K, 21), SK_FrmReplaceInOut.MSHFlexGrid2.get_TextMatrix(K, 1), SK_FrmReplaceInOut.lblUnitNoOut.Text, SK_FrmReplaceInOut.txtstriploacationout, False, SK_FrmReplaceInOut.lblpackout.Text, False, .Text49.Name, .Text55.Name, .Text54.Name, Nothing)
                End If

                ' The fields now hold the row's own values, so subtracting them undoes what was
                ' added when the row was filled in.
                .Text66.Text = Val(.Text66.Text) - Val(.Text52.Text)
                .Text66.Text = Format(Val(.Text66.Text), "########0.00")
                .Text65.Text = Val(.Text65.Text) - Val(.Text45.Text)
                .Text65.Text = Format(Val(.Text65.Text), "########0.00")
                .Text64.Text = Val(.Text64.Text) - Val(.Text44.Text)
                .Text64.Text = Format(Val(.Text64.Text), "########0.00")
                .Text63.Text = Format(Val(.Text66.Text), "########0.00")

                .Label70.Text = Val(.Label70.Text) - 1
                .Label89.Text = Val(.Label89.Text) - Val(.TxtFixQty.Text)
                .Label92.Text = Val(.Label92.Text) - Val(.txtFixrate.Text)

                ' The selected row is moved to the last place, and the count is then cut by one to
                ' drop it. For example, with 5 rows and K = 2, the row moves to index 4 and is
                ' removed, and the old rows 3 and 4 become rows 2 and 3.
                .MSHFlexGrid2.set_RowPosition(K, .MSHFlexGrid2.Rows - 1)
                .MSHFlexGrid2.Rows = .MSHFlexGrid2.Rows - 1
                .Text54.Focus()
            End If
        End With

    End Sub
End Module
