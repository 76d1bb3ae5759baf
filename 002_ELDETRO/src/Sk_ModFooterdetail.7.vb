' Supports the footer detail grid and its account pickers. Sk_FillFooterGridAutomatically works
' out a percentage of an amount for a party code, appends it as a six-column grid row and returns
' the value. The two pick routines open a selection window over Party rows limited by account
' type, copy the chosen code and name back into the form, and then validate them against the party
' table. dmCheckAccountOtherThanRequiredInFooterDetail scans saved footerdetail rows for parties
' outside the account types offered by the general picker, and warns if it finds any.
Partial Module Sk_ModFooterdetail

#Region "SK Code Start Here"

    Public Function Sk_FillFooterGridAutomatically(ByRef P_Frm As Object, ByVal pcode As Integer, ByVal OnAmt As Decimal, ByVal percentage As Decimal, ByVal remarks As String) As Decimal
        On Error Resume Next

        Dim Sk_MRow As Integer = 0
        Dim partyname As String = String.Empty
        Dim pvtdt As New DataTable


        Dim percentageAmt As Decimal
        ' The party name comes from the in-memory PartyTableAll filtered on pcode. With no match
        ' the function shows a message and exits, returning 0 and adding no row.
        pvtdt = pmsReturnDataFromDatatable(PartyTableAll, "pcode=" & pcode, "")


        If pvtdt.Rows.Count > 0 Then
            partyname = pvtdt.Rows(0)("pname").ToString
        Else
            MessageBox.Show("Please check that you have configured valid account for TCS.")
            Exit Function
        End If

        ' The percentage is a rate out of 100; for example, OnAmt 10000 at percentage 1 gives 100.
        percentageAmt = OnAmt * (percentage / 100)

        ' The row is appended at the old row count, so existing rows keep their places.
        Sk_MRow = P_Frm.MSHFlexGrid1.Rows
        P_Frm.MSHFlexGrid1.Rows = Sk_MRow + 1


        P_Frm.MSHFlexGrid1.TextMatrix(Sk_MRow, 0) = partyname
        P_Frm.MSHFlexGrid1.TextMatrix(Sk_MRow, 1) = Format(Val(OnAmt), "########0.00")
        P_Frm.MSHFlexGrid1.TextMatrix(Sk_MRow, 2) = Val(percentage)
        P_Frm.MSHFlexGrid1.TextMatrix(Sk_MRow, 3) = (DecimalUpto24Num(percentageAmt))
        P_Frm.MSHFlexGrid1.TextMatrix(Sk_MRow, 4) = remarks
        ' Column 5 holds the party code behind the name shown in column 0.
        P_Frm.MSHFlexGrid1.TextMatrix(Sk_MRow, 5) = pcode

        ' Text12 gets the unrounded amount, while the grid cell and the return value pass it
        ' through DecimalUpto24Num.
        P_Frm.Text12.Text = percentageAmt

        Sk_MRow = Nothing
        Return DecimalUpto24Num(percentageAmt)

    End Function
    Public Sub dmAccountListForFooterDetail(ByRef frm As Object)
        On Error Resume Next

        Dim tmpStr As String = String.Empty
        Dim Pstr As String = String.Empty
        Dim CaptionPass As String = String.Empty
        Dim ColPass As String = String.Empty
        Dim ColWidthPass As String = String.Empty
        Dim ColAlignPass As String = String.Empty
        Dim FormatPass As String = String.Empty
        Dim FontPass As String = String.Empty
        Dim GroupStr As String = String.Empty
        Dim CondStr As String = String.Empty
        Dim tmpRowStr() As String
        Dim tmpColStr() As String
        Dim tmpRowColStr() As String
        Dim RowCnt As Integer
        Dim pass As String = String.Empty

        ColPass = "P.CODE,PARTY NAME"
        ColWidthPass = "1000,5000"
        ColAlignPass = "1,1"
        ' These five account types are the same set that
        ' dmCheckAccountOtherThanRequiredInFooterDetail treats as allowed, so the picker and the
        ' check agree.
        Pstr = "Select Party.Pcode As Pcode,Party.Pname As Party From Party " _
        & " where Party.accounttype In(9,10,11,15,20)" _
        & " Order By Party.Pname"


        FontPass = "MS Sans Serif;10,0,0,0,1"

        tmpStr = Sk_MultiColSelectionWindow(frm.TextParty, Pstr, G_Con, frm.txtPcode, ColPass, ColWidthPass, ColAlignPass, 1, 0, Nothing, "ACCOUNT SELECTION WINDOW", 1, 0, Pstr, 1, frm.Text4, "", "", 0, "", 0, 0, False, FontPass, "")
        ' The window returns the chosen row as one string. Part 2 is the party name and part 1 the
        ' code, following the column order in Pstr.
        frm.TextParty.Text = pms.Sk_MultiListSelectionReturn(tmpStr, 2)
        frm.txtPcode.Text = pms.Sk_MultiListSelectionReturn(tmpStr, 1)
        SK_Strvalidate(frm.TextParty, frm.txtPcode, "pcode", "pname", "party", G_Con, "")
        tmpStr = Nothing
        Pstr = Nothing
        CaptionPass = Nothing
        ColPass = Nothing
        ColWidthPass = Nothing
        ColAlignPass = Nothing
        FormatPass = Nothing
        FontPass = Nothing
        GroupStr = Nothing
        CondStr = Nothing
        tmpRowStr = Nothing
        tmpColStr = Nothing
        tmpRowColStr = Nothing
        RowCnt = 0
        pass = Nothing

    End Sub
    Public Sub dmAccountListForTCSFooterDetail(ByRef frm As Object)
        On Error Resume Next

        Dim tmpStr As String = String.Empty
        Dim Pstr As String = String.Empty
        Dim CaptionPass As String = String.Empty
        Dim ColPass As String = String.Empty
        Dim ColWidthPass As String = String.Empty
        Dim ColAlignPass As String = String.Empty
        Dim FormatPass As String = String.Empty
        Dim FontPass As String = String.Empty
        Dim GroupStr As String = String.Empty
        Dim CondStr As String = String.Empty
        Dim tmpRowStr() As String
        Dim tmpColStr() As String
        Dim tmpRowColStr() As String
        Dim RowCnt As Integer
        Dim pass As String = String.Empty

        ColPass = "P.CODE,PARTY NAME"
        ColWidthPass = "1000,5000"
        ColAlignPass = "1,1"
        ' Only type 20 accounts qualify, and any party already used as an account in taxplan is
        ' left out.
        Pstr = "Select Party.Pcode As Pcode,Party.Pname As Party From Party " _
        & " where Party.accounttype =20" _
        & " and party.pcode not in(select account from taxplan)" _
        & " Order By Party.Pname"


        FontPass = "MS Sans Serif;10,0,0,0,1"

        tmpStr = Sk_MultiColSelectionWindow(frm.txtTcsParty, Pstr, G_Con, frm.txtTcsPcode, ColPass, ColWidthPass, ColAlignPass, 1, 0, Nothing, "ACCOUNT SELECTION WINDOW", 1, 0, Pstr, 1, frm.txtTcsPer, "", "", 0, "", 0, 0, False, FontPass, "")
        frm.txtTcsPcode.Text = pms.Sk_MultiListSelectionReturn(tmpStr, 1)
        frm.txtTcsParty.Text = pms.Sk_MultiListSelectionReturn(tmpStr, 2)

        SK_Strvalidate(frm.txtTcsParty, frm.txtTcsPcode, "pcode", "pname", "party", G_Con, "")
        tmpStr = Nothing
        Pstr = Nothing
        CaptionPass = Nothing
        ColPass = Nothing
        ColWidthPass = Nothing
        ColAlignPass = Nothing
        FormatPass = Nothing
        FontPass = Nothing
        GroupStr = Nothing
        CondStr = Nothing
        tmpRowStr = Nothing
        tmpColStr = Nothing
        tmpRowColStr = Nothing
        RowCnt = 0
        pass = Nothing

    End Sub
    Public Sub dmCheckAccountOtherThanRequiredInFooterDetail()

        Dim Sk_Sql1 As String = String.Empty
        Dim tmpDt As New DataTable, Lcount As Integer, SqlAdp As OleDb.OleDbDataAdapter
        Dim Mestr As String = String.Empty
        ' A footerdetail row whose code has no party gets a null accounttype, which NOT IN does
        ' not match, so only linked parties of another type are counted.
        Sk_Sql1 = "select A.pcode from footerdetail as A left join party as B on A.pcode = B.pcode where B.accounttype not  in(9,10,11,15,20)"

        ' This reads through an OleDb adapter on ADOStrcnn rather than the ADO connection G_Con.
        ' Because there is no error handler, any failure reaches the caller.
        SqlAdp = New OleDb.OleDbDataAdapter(Sk_Sql1, ADOStrcnn)
        SqlAdp.Fill(tmpDt)


        ' One warning is shown no matter how many rows match.
        If tmpDt.Rows.Count > 0 Then
            Mestr = "There Are Few Accounts Saved In Extra Adjustment Other Than" + Environment.NewLine + _
                    "MISC EXP.(ASSET), EXPENSES(DIRECT), EXPENSES(INDIRECT),DUTIES & TAXES And INCOME." + Environment.NewLine + _
                    "Please Correct That Bill, Other Wise Report Will Not Show Proper."
            Lcount = ShowCustomeMsgBoxJK(Mestr, "&OK", "Extra Adjustment", "", "1", JK_ModCustomeMsgBox.enmMsgBoxStyle.MsgInfo, 0, Nothing, Nothing, "", False, 3)
        End If

    End Sub

#End Region 'SK Code End Here

End Module
