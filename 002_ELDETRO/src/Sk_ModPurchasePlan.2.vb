' Saves, reloads and deletes purchase plans, keyed on the trimmed plan name in Text1, through the
' shared connection pms.G_Con. dmSavePurchasePlanDetail replaces every PurchasePlanDetail row for
' the plan with the non-blank rows of MSHFlexGrid1. dmAddUpGridValue copies the selected grid row
' into the edit text boxes, splitting a leading sign off each percentage, and then blanks that
' row. Sk_DeletePurchasePlan removes the plan from Purchaseplan, PurchasePlanDetail and
' PurchasePlanCompany. Each routine uses On Error Resume Next, so a failing statement is skipped
' and the routine carries on instead of raising to its caller.
Imports ADODB
Imports pmsCommon
Imports pmsCommonNet4v2

Partial Module Sk_ModPurchasePlan

    Public Sub dmSavePurchasePlanDetail(ByRef Mform As Object)
        On Error GoTo ErrH
        Dim RowInd As Integer = 0
        Dim mval As String = String.Empty
        Dim Nrow As Integer
        Dim rs As New ADODB.Recordset
        Dim frm = Mform

        ' The name is trimmed and its single quotes are doubled so it fits inside the SQL literal.
        ' Stored PlanName values are trimmed too, so padded values still match.
        mval = "Select * From PurchasePlanDetail Where Ltrim(Rtrim(PlanName)) = '" & Mform.Text1.Text.ToString.Trim.Replace("'", "''") & "'"
        ' A static cursor supplies the RecordCount used as the loop bound below. The pessimistic
        ' lock lets this same recordset delete and add rows.
        rs.Open(mval, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
        If rs.RecordCount > 0 Then
            Nrow = rs.RecordCount
            rs.MoveFirst()
            ' The loop runs exactly the count taken before deleting. Each pass deletes the current
            ' row and moves to the next, so every existing detail row is gone before the new rows
            ' are added and a repeat save does not duplicate them.
            For RowInd = 1 To Nrow
                rs.Delete(AffectEnum.adAffectCurrent)
                rs.MoveNext()
            Next RowInd
        End If

        ' Row 0 is the grid header, so data rows start at 1.
        For RowInd = 1 To Mform.MSHFlexGrid1.Rows - 1
            ' A row is skipped only when both column 8 and column 1 are empty. If either holds
            ' text, the row is saved.
            If Mform.MSHFlexGrid1.get_TextMatrix(RowInd, 8) = "" And Mform.MSHFlexGrid1.get_TextMatrix(RowInd, 1) = "" Then
            Else
                rs.AddNew()
                rs.Fields("planName").Value = Mform.Text1.Text.ToString.Trim
                ' Val reads the leading number, so "12A" is stored as 12, and text with no leading
                ' number becomes 0.
                rs.Fields("CmpCode").Value = Val(Mform.MSHFlexGrid1.get_TextMatrix(RowInd, 8))
                rs.Fields("GroupName").Value = Mform.MSHFlexGrid1.get_TextMatrix(RowInd, 1)
                rs.Fields("SRateName").Value = Mform.MSHFlexGrid1.get_TextMatrix(RowInd, 2)
                ' Percentages are stored as the grid text, including any leading "+" or "-".
                rs.Fields("SRatePer").Value = Mform.MSHFlexGrid1.get_TextMatrix(RowInd, 3)
                rs.Fields("TrateName").Value = Mform.MSHFlexGrid1.get_TextMatrix(RowInd, 4)
                rs.Fields("TratePer").Value = Mform.MSHFlexGrid1.get_TextMatrix(RowInd, 5)
                rs.Fields("InstRateName").Value = Mform.MSHFlexGrid1.get_TextMatrix(RowInd, 6)
                rs.Fields("InstRatePer").Value = Mform.MSHFlexGrid1.get_TextMatrix(RowInd, 7)
                ' The MRP values come from columns 9 and 10, after column 8, so the grid's column
                ' order differs from the field order.
                rs.Fields("MrpRateName").Value = Mform.MSHFlexGrid1.get_TextMatrix(RowInd, 9)
                rs.Fields("MrpRatePer").Value = Mform.MSHFlexGrid1.get_TextMatrix(RowInd, 10)
                rs.Update()
            End If

        Next RowInd

        frm = Nothing
        RowInd = Nothing
        mval = Nothing
        Nrow = Nothing
        Exit Sub
ErrH:
        Resume Next
    End Sub
    Public Sub dmAddUpGridValue(ByVal Sk_FrmPurchasePlan As Sk_FrmPurchasePlan)
        On Error GoTo ErrH
        Dim RowInd As Integer
        Dim intRow As Integer
        Dim tmpstr1 As String = String.Empty
        Dim tmpstr2 As String = String.Empty
        With Sk_FrmPurchasePlan
            ' The selected grid row is passed through txtInd, and intRow is read back from it.
            .txtInd.Text = .MSHFlexGrid1.Row
            ' Selecting the header row loads nothing and leaves the grid unchanged.
            If .txtInd.Text = 0 Then
                Exit Sub
            End If
            intRow = .txtInd.Text
            .Text12.Text = .MSHFlexGrid1.get_TextMatrix(intRow, 0)
            .Text13.Text = .MSHFlexGrid1.get_TextMatrix(intRow, 1)
            .Text2.Text = .MSHFlexGrid1.get_TextMatrix(intRow, 2)
            tmpstr1 = .MSHFlexGrid1.get_TextMatrix(intRow, 3)
            ' A leading sign is split off, so "+12.5" puts "+" in Text3 and "12.5" in Text4.
            If Mid(tmpstr1, 1, 1) = "+" Or Mid(tmpstr1, 1, 1) = "-" Then
                tmpstr2 = Mid(tmpstr1, 1, 1)
                ' When Mid is asked for more characters than remain, it returns the rest of the
                ' string.
                tmpstr1 = Mid(tmpstr1, 2, tmpstr1.Length)
            End If
            .Text3.Text = tmpstr2
            .Text4.Text = tmpstr1
            .Text7.Text = .MSHFlexGrid1.get_TextMatrix(intRow, 4)
            tmpstr1 = .MSHFlexGrid1.get_TextMatrix(intRow, 5)
            If Mid(tmpstr1, 1, 1) = "+" Or Mid(tmpstr1, 1, 1) = "-" Then
                tmpstr2 = Mid(tmpstr1, 1, 1)
                tmpstr1 = Mid(tmpstr1, 2, tmpstr1.Length)
            End If
            .Text6.Text = tmpstr2
            .Text5.Text = tmpstr1
            .Text10.Text = .MSHFlexGrid1.get_TextMatrix(intRow, 6)
            tmpstr1 = .MSHFlexGrid1.get_TextMatrix(intRow, 7)
            If Mid(tmpstr1, 1, 1) = "+" Or Mid(tmpstr1, 1, 1) = "-" Then
                tmpstr2 = Mid(tmpstr1, 1, 1)
                tmpstr1 = Mid(tmpstr1, 2, tmpstr1.Length)
            End If
            .Text9.Text = tmpstr2
            .Text8.Text = tmpstr1
            .Text14.Text = .MSHFlexGrid1.get_TextMatrix(intRow, 8)
            tmpstr1 = .MSHFlexGrid1.get_TextMatrix(intRow, 10)
            If Mid(tmpstr1, 1, 1) = "+" Or Mid(tmpstr1, 1, 1) = "-" Then
                tmpstr2 = Mid(tmpstr1, 1, 1)
                tmpstr1 = Mid(tmpstr1, 2, tmpstr1.Length)
            End If
            ' Column 9 holds the MRP name and column 10 its percentage, which was read and split
            ' just above.
            .Text18.Text = .MSHFlexGrid1.get_TextMatrix(intRow, 9)
            .Text19.Text = tmpstr2
            .Text20.Text = tmpstr1
            ' Every column of the row is blanked, so columns 1 and 8 become empty and
            ' dmSavePurchasePlanDetail skips this row on the next save.
            For RowInd = 0 To .MSHFlexGrid1.Cols - 1
                .MSHFlexGrid1.set_TextMatrix(intRow, RowInd, "")
            Next RowInd
        End With
        Sk_FrmPurchasePlan = Nothing
        RowInd = Nothing
        intRow = Nothing
        tmpstr1 = Nothing
        tmpstr2 = Nothing
        Exit Sub
ErrH:
        Resume Next
    End Sub
    Public Sub Sk_DeletePurchasePlan(ByRef Mform As Object)
        On Error GoTo ErrH
        Dim mstrName As String = String.Empty
        Dim intRow As Integer
        Dim mNewVryCode As String = String.Empty
        Dim intcountRow As Integer, rss As Integer
        Dim mSQLString As String = String.Empty
        Dim rcd As Integer
        Dim rs As New ADODB.Recordset
        Dim RsDetail As New ADODB.Recordset

        mSQLString = "Select * From Purchaseplan Where Ltrim(Rtrim(Name)) = '" & Mform.Text1.Text.ToString.Trim.Replace("'", "''") & "'"
        rs.Open(mSQLString, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)

        rcd = rs.RecordCount
        If rcd > 0 Then
            ' Only the current matching header row is deleted, and the log entry is written only
            ' when a match existed.
            rs.Delete(AffectEnum.adAffectCurrent)
            Call PmsUtl.WriteUserlog("Cursor Movement Plan (Purchase) Delete", Mform.Text1.Text.ToString.Trim, "PURCHASE", "", "", "", "", "", Nothing, 3, 0)
        End If
        If rs IsNot Nothing Then
            rs.Close()
        End If

        mSQLString = "Select * From PurchasePlanDetail Where Ltrim(Rtrim(PlanName)) = '" & Mform.Text1.Text.ToString.Trim.Replace("'", "''") & "'"
        If RsDetail IsNot Nothing Then
            If RsDetail.State = ObjectStateEnum.adStateOpen Then
                RsDetail.Close()
            End If
            RsDetail = Nothing
        End If

        ' A new recordset is opened on the detail query with the same static, pessimistic settings
        ' used for the delete loop.
        RsDetail = New ADODB.Recordset
        RsDetail.Open(mSQLString, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
        If RsDetail.RecordCount > 0 Then
            rss = RsDetail.RecordCount
            RsDetail.MoveFirst()
            ' The detail rows are deleted by the same count-then-delete loop that
            ' dmSavePurchasePlanDetail uses.
            For intcountRow = 1 To rss
                RsDetail.Delete(AffectEnum.adAffectCurrent)
                RsDetail.MoveNext()
            Next intcountRow
        End If

        If RsDetail IsNot Nothing Then
            RsDetail.Close()
        End If

        mSQLString = "Select * From PurchasePlanCompany Where Ltrim(Rtrim(PlanName)) = '" & Mform.Text1.Text.ToString.Trim.Replace("'", "''") & "'"
        If rs IsNot Nothing Then
            If rs.State = ObjectStateEnum.adStateOpen Then
                rs.Close()
            End If
            rs = Nothing
        End If

        rs = New ADODB.Recordset
        rs.Open(mSQLString, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
        rcd = rs.RecordCount
        If rcd > 0 Then
            rs.MoveFirst()
            ' Company rows are deleted until EOF is reached, rather than over a stored count.
            Do While Not rs.EOF
                rs.Delete(AffectEnum.adAffectCurrent)
                rs.MoveNext()
            Loop
        End If

        ' Text1 is blanked and then set back to the same name, so the text box registers two
        ' changes even though its value ends up unchanged.
        mstrName = Mform.Text1.Text
        Mform.Text1.Text = ""
        Mform.Text1.Text = mstrName

        Mform = Nothing
        mstrName = Nothing
        intRow = Nothing
        mNewVryCode = Nothing
        intcountRow = Nothing
        rss = Nothing
        mSQLString = Nothing
        rcd = Nothing
        rs = Nothing
        RsDetail = Nothing
        Exit Sub
ErrH:
        Resume Next

    End Sub
End Module
