' Drives a modal footer-detail dialog for an invoice. Sk_Footerdetail loads header values and
' amount breakdowns into the form, shows it, and returns the total the user built up. While the
' dialog is open, Sk_FillFooterGrid adds validated entry rows to MSHFlexGrid1, and
' Sk_RemoveFooterGridItem pulls a row back into the entry fields. Both keep Text12 as the running
' sum of the grid's amount column. KeyValidateNegative filters keystrokes to signed decimal input,
' and every routine runs under On Error Resume Next, so a failing statement is skipped rather than
' ending the routine.
#Region " Code "

Imports ADODB
Partial Module Sk_ModFooterdetail

    Public Function Sk_Footerdetail(ByRef P_Frm As Object, ByRef P_Mno As Object, ByRef P_Date As Object, ByRef P_PCODE As Object, Optional ByRef P_Ncodes As String = "", Optional ByRef K_Amount As Double = 0, Optional ByRef K_Tax As Double = 0, Optional ByRef K_ProdDis As Double = 0, Optional ByRef K_CashDis As Double = 0, Optional ByRef K_Frt As Double = 0, Optional ByRef K_Excise As Double = 0, Optional ByRef K_MrptoMrp As Double = 0, Optional ByVal isLoyExists As Boolean = False, Optional ByVal cardTypeName As String = "", Optional ByVal CardTypeCode As Integer = 0, Optional ByVal CustCardNo As String = "", Optional ByVal custCardSrlNo As Integer = 0, Optional ByVal CardValidity As String = "", Optional ByVal LoyalityAcPcode As Integer = 0, Optional ByVal LoyalityAcName As String = "", Optional ByVal EntryMode As String = "")
        On Error Resume Next
        Dim I As Integer
        Dim RsHead As String = String.Empty
        Dim SrlNo As String = String.Empty
        Dim RsVdtl As ADODB.Recordset

        With P_Frm

            ' Loyalty card details are shown on the second tab only when a card exists, with their
            ' codes kept in the Tag properties beside the display text.
            If isLoyExists = True Then
                .TabPage2.Visible = True
                .lblInvDate.Text = Format(CDate(P_Date), "dd/MM/yyyy")
                .lblPcode.text = P_PCODE
                .lblFCardNo.text = CustCardNo
                .lblFCardNo.Tag = custCardSrlNo.ToString
                .lblCardTypeName.Text = cardTypeName
                .lblCardTypeName.tag = CardTypeCode
                .lblValidUpto.text = CardValidity
                .lblLoyalityAc.text = LoyalityAcName
                .lblLoyalityAc.tag = LoyalityAcPcode.ToString
                .lblEntryMode.Text = EntryMode
            Else
                .TabPage2.Visible = False
            End If

            RsVdtl = New ADODB.Recordset
            .Text1.Text = P_Mno
            .MaskEdBox1.Text = Format(CDate(P_Date), "dd/MM/yyyy")
            .Text7.Text = P_PCODE
            ' The party name is looked up in the Party table by the numeric code just placed in
            ' Text7.
            .Text2.Text = SK_CodeStr("Pname", "Pcode", Val(.Text7.Text), "Party", G_Con)


            .Text13.Text = K_Amount
            .Text14.Text = K_ProdDis
            .Text15.Text = K_Tax
            .Text16.Text = K_CashDis
            .Text17.Text = K_Frt
            .Text18.Text = K_Excise
            .Text19.Text = K_MrptoMrp


            ' ShowDialog blocks until the form closes, so the Text12 read next holds the total
            ' left by the grid add and remove calls made while it was open.
            P_Frm.ShowDialog()
            ' The result has two decimals and no grouping, so 1234.5 becomes "1234.50" and an
            ' empty Text12 gives "0.00".
            Sk_Footerdetail = Format(Val(.Text12.Text), "########0.00")


        End With
        I = Nothing
        RsVdtl = Nothing
        RsHead = Nothing
        SrlNo = Nothing
    End Function

    Public Function KeyValidateNegative(ByRef Intkeyvalue As Short) As Short
        On Error Resume Next
        Dim Pass As String = String.Empty
        ' The allowed set is digits, point, minus, backspace (8) and Enter (13).
        Pass = "0123456789.-" & Chr(8) & Chr(13)
        ' Any other key becomes 0, both in the return value and in the caller's ByRef variable, so
        ' "a" (97) yields 0.
        If InStr(Pass, Chr(Intkeyvalue)) = 0 Then Intkeyvalue = 0
        KeyValidateNegative = Intkeyvalue
        Pass = Nothing
    End Function
    Public Function Sk_FillFooterGrid(ByRef P_Frm As SK_FrmFooterdetail)
        On Error Resume Next

        Dim I As Integer
        With P_Frm
            If .TextParty.Text.Trim = "" Then
                MsgBox("Please Enter Account ???", MsgBoxStyle.Information)
                .TextParty.Focus()
                Exit Function
            End If
            If .Text6.Text = "" Then
                MsgBox("Please Enter Amount ???", MsgBoxStyle.Information)
                .Text6.Focus()
                Exit Function
            End If
            ' Val reads "0.00" and non-numeric text as 0, so both are rejected here.
            If Val(.Text6.Text) = Val("0") Then
                MsgBox("Amount Cannot Be Zero ???", MsgBoxStyle.Information)
                .Text6.Focus()
                Exit Function
            End If
            ' Row indexes start at 0 with row 0 as the header, so the current row count is the
            ' index of the new row.
            I = .MSHFlexGrid1.Rows
            .MSHFlexGrid1.Rows = I + 1
            .MSHFlexGrid1.set_TextMatrix(I, 0, .TextParty.Text.Trim)
            .MSHFlexGrid1.set_TextMatrix(I, 1, Format(Val(.Text4.Text), "########0.00"))
            .MSHFlexGrid1.set_TextMatrix(I, 2, Val(.Text5.Text))
            .MSHFlexGrid1.set_TextMatrix(I, 3, Format(Val(.Text6.Text), "########0.00"))
            .MSHFlexGrid1.set_TextMatrix(I, 4, .Text8.Text.ToString.Trim)
            .MSHFlexGrid1.set_TextMatrix(I, 5, Val(.txtPcode.Text))

            ' The new amount is added to the running total, so 100 plus 25.5 gives 125.5.
            .Text12.Text = Val(.Text12.Text) + Val(.Text6.Text)


            .TextParty.Clear()
            .txtPcode.Clear()
            .Text5.Text = ""
            .Text6.Text = ""
            .Text8.Text = ""
            .Text3.Text = ""
            ' Text4 is refilled from Text10 so that the next entry starts with that default.
            .Text4.Text = Format(Val(.Text10.Text), "########0.00")

            ' The header row is frozen only once a data row exists below it.
            If .MSHFlexGrid1.Rows > 1 Then .MSHFlexGrid1.FixedRows = 1
            .TextParty.Focus()

        End With
        I = 0

    End Function

    Public Function Sk_RemoveFooterGridItem(ByRef P_Frm As SK_FrmFooterdetail)
        On Error Resume Next

        Dim I As Integer
        With P_Frm
            I = .MSHFlexGrid1.Row
            ' Row 0 is the header and is never taken. Rows marked in column 4 as a sales return or
            ' an MRP-to-MRP replacement also stay in the grid.
            If I > 0 And (.MSHFlexGrid1.get_TextMatrix(I, 4) <> "BY SALES RETURN" And .MSHFlexGrid1.get_TextMatrix(I, 4) <> "MRPTOMRP REPLACEMENT") Then
                ' The row's values go back into the entry fields so the user can edit them and add
                ' the row again.
                .TextParty.Text = .MSHFlexGrid1.get_TextMatrix(I, 0)
                .Text4.Text = .MSHFlexGrid1.get_TextMatrix(I, 1)
                .Text5.Text = .MSHFlexGrid1.get_TextMatrix(I, 2)
                .Text6.Text = .MSHFlexGrid1.get_TextMatrix(I, 3)
                .Text8.Text = .MSHFlexGrid1.get_TextMatrix(I, 4)
                .txtPcode.Text = .MSHFlexGrid1.get_TextMatrix(I, 5)
                If .MSHFlexGrid1.get_TextMatrix(I, 5).ToString.Substring(0, 14) = "LOYALTY POINT:" Then
                    .txtRPoints.Text = ""
                    .LblUAmount.Text = "0.00"
                End If

                ' The amount just reloaded into Text6 is subtracted, which reverses its addition
                ' in Sk_FillFooterGrid.
                .Text12.Text = Val(.Text12.Text) - Val(.Text6.Text)
                ' The selected row is moved to the end, and shrinking Rows then drops it while the
                ' other rows keep their order.
                .MSHFlexGrid1.set_RowPosition(I, .MSHFlexGrid1.Rows - 1)
                .MSHFlexGrid1.Rows = .MSHFlexGrid1.Rows - 1
                .TextParty.Focus()
            End If
        End With
        I = 0

    End Function
End Module
#End Region
