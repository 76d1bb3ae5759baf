' Removes and checks the rows of the Adjustvalue table that link one bill or voucher to others,
' through a DAO database handle passed in by the caller. Each adjustment kind from
' SK_ModAdjustBill.ADJ_TYPE maps to its own numeric Type codes and ToType labels. The delete
' routine and the source-side branch of the validate routine use matching filters, so a kind's
' rows can be counted before they are removed. Every document number is passed through
' SkSqlTextDAO before it is put into query text. Both public routines run under On Error Resume
' Next, so a failing statement is skipped rather than raised.
Partial Module SK_ModAdjustBillDAO
    ''' <summary>
    ''' Clears the adjustments recorded against document P_Sno for the given kind and always returns
    ''' an empty string. The lookup and the update call run before any delete, so anything they read
    ''' from Adjustvalue is read before rows are removed. Because of On Error Resume Next, a failed
    ''' lookup, update or delete does not stop the statements after it.
    ''' </summary>
    Public Function Sk_DeleteBillAdjDetailDAO(ByRef P_Sno As Object, ByRef P_AdType As SK_ModAdjustBill.ADJ_TYPE, ByRef P_Db As Microsoft.Office.Interop.Access.Dao.Database) As Object
        On Error Resume Next
        Dim TType As String
        Dim ToAccountNo As String
        ' Called with P_Type 0 and no amount; its string result is kept only to be handed on in
        ' the next call.
        ToAccountNo = Sk_GetBillAdjDetailDAO(P_Sno, P_AdType, P_Db, 0, Nothing)
        ' The account value from the lookup and a fourth argument of 1 go to the update routine
        ' before any Adjustvalue row is deleted.
        SK_UPDATETADJBILLSDAO(P_Sno, ToAccountNo, P_AdType, 1, P_Db)
        If P_AdType = SK_ModAdjustBill.ADJ_TYPE.ADJ_SALE Then
            ' Rows are matched on Fromno, the side where this document is the source; Type codes 1
            ' and 11 belong to the sale kind, the same filter Sk_BillAdjValidateDAO sums when
            ' P_Type is 0.
            P_Db.Execute("Delete * From Adjustvalue Where Fromno = '" & SkSqlTextDAO(P_Sno) & "' And Type In (1,11)")
            P_Db.Execute("Delete * From Adjustvalue Where Fromno = '" & SkSqlTextDAO(P_Sno) & "' And Type = (1) And Totype = 'OpeningCR'")
        ElseIf P_AdType = SK_ModAdjustBill.ADJ_TYPE.ADJ_TOUT Then
            ' Transfer-out uses codes 31 and 32, with 31 also paired with an OpeningCR target.
            P_Db.Execute("Delete * From Adjustvalue Where Fromno = '" & SkSqlTextDAO(P_Sno) & "' And Type In (31,32)")
            P_Db.Execute("Delete * From Adjustvalue Where Fromno = '" & SkSqlTextDAO(P_Sno) & "' And Type = (31) And Totype = 'OpeningCR'")
        ElseIf P_AdType = SK_ModAdjustBill.ADJ_TYPE.ADJ_PUR Then
            ' Purchase and transfer-in (below) pair with OpeningDR rather than OpeningCR, using
            ' codes 6/7 and 8/9.
            P_Db.Execute("Delete * From Adjustvalue Where Fromno = '" & SkSqlTextDAO(P_Sno) & "' And Type In (6,7)")
            P_Db.Execute("Delete * From Adjustvalue Where Fromno = '" & SkSqlTextDAO(P_Sno) & "' And Type = (6) And Totype = 'OpeningDR'")
        ElseIf P_AdType = SK_ModAdjustBill.ADJ_TYPE.ADJ_TIN Then
            P_Db.Execute("Delete * From Adjustvalue Where Fromno = '" & SkSqlTextDAO(P_Sno) & "' And Type In (8,9)")
            P_Db.Execute("Delete * From Adjustvalue Where Fromno = '" & SkSqlTextDAO(P_Sno) & "' And Type = (8) And Totype = 'OpeningDR'")
        ElseIf P_AdType = SK_ModAdjustBill.ADJ_TYPE.ADJ_CDT Then
            ' TType holds a quoted, comma-separated list that is dropped straight into an In
            ' clause, so each entry must keep its own single quotes; a row is deleted only when
            ' both its ToType and the single Type code match.
            TType = "'Opening','Distribution','TransferOut','Journal'"
            P_Db.Execute("Delete * From Adjustvalue Where Fromno = '" & SkSqlTextDAO(P_Sno) & "' And ToType In (" & TType & ") And Type = (3)")
        ElseIf P_AdType = SK_ModAdjustBill.ADJ_TYPE.ADJ_DBT Then
            TType = "'Opening','Purchase','TransferIn'"
            P_Db.Execute("Delete * From Adjustvalue Where Fromno = '" & SkSqlTextDAO(P_Sno) & "' And ToType In (" & TType & ") And Type = (11)")
        ElseIf P_AdType = SK_ModAdjustBill.ADJ_TYPE.ADJ_MRT Then
            TType = "'Opening','Distribution','TransferOut','Journal','MJournal'"
            P_Db.Execute("Delete * From Adjustvalue Where Fromno = '" & SkSqlTextDAO(P_Sno) & "' And ToType In (" & TType & ") And Type = (15)")
        ElseIf P_AdType = SK_ModAdjustBill.ADJ_TYPE.ADJ_VHR Then
            TType = "'Opening','Purchase','TransferIn','Journal','Mjournal'"
            P_Db.Execute("Delete * From Adjustvalue Where Fromno = '" & SkSqlTextDAO(P_Sno) & "' And ToType In (" & TType & ") And Type = (4)")
        ElseIf P_AdType = SK_ModAdjustBill.ADJ_TYPE.ADJ_JRNCR Then
            ' The ADJ_JRNCR list includes Voucher; ADJ_MJRNCR below shares Type 20 but leaves
            ' Voucher out, so Type 20 rows aimed at a Voucher are kept by an ADJ_MJRNCR delete.
            TType = "'Opening','Distribution','TransferOut','Journal','CreditNote','Voucher'"
            P_Db.Execute("Delete * From Adjustvalue Where Fromno = '" & SkSqlTextDAO(P_Sno) & "' And ToType In (" & TType & ") And Type = (20)")
        ElseIf P_AdType = SK_ModAdjustBill.ADJ_TYPE.ADJ_JRNDR Then
            ' The debit-side journal kinds list OpeningCR instead of Opening and use Type 21.
            TType = "'OpeningCR','Purchase','TransferIn','Journal','CreditNote'"
            P_Db.Execute("Delete * From Adjustvalue Where Fromno = '" & SkSqlTextDAO(P_Sno) & "' And ToType In (" & TType & ") And Type = (21)")
        ElseIf P_AdType = SK_ModAdjustBill.ADJ_TYPE.ADJ_MJRNCR Then
            TType = "'Opening','Distribution','TransferOut','Journal','CreditNote'"
            P_Db.Execute("Delete * From Adjustvalue Where Fromno = '" & SkSqlTextDAO(P_Sno) & "' And ToType In (" & TType & ") And Type = (20)")
        ElseIf P_AdType = SK_ModAdjustBill.ADJ_TYPE.ADJ_MJRNDR Then
            TType = "'OpeningCR','Purchase','TransferIn','Journal','CreditNote'"
            P_Db.Execute("Delete * From Adjustvalue Where Fromno = '" & SkSqlTextDAO(P_Sno) & "' And ToType In (" & TType & ") And Type = (21)")
        End If
        ' The result carries no status, so callers cannot tell from it whether any delete
        ' succeeded.
        Sk_DeleteBillAdjDetailDAO = ""
    End Function
    ''' <summary>
    ''' Returns True when the summed amount of the matching Adjustvalue rows is above zero. P_Type 0
    ''' looks at rows where P_Sno is the source (Fromno); any other P_Type looks at rows where P_Sno
    ''' is the target (Tono). Only P_Type 1 also writes the total back through P_AdjAmount.
    ''' </summary>
    Public Function Sk_BillAdjValidateDAO(ByRef P_Sno As Object, ByRef P_AdType As SK_ModAdjustBill.ADJ_TYPE, ByRef P_Db As Microsoft.Office.Interop.Access.Dao.Database, Optional ByRef P_Type As Integer = 0, Optional ByRef P_AdjAmount As Object = Nothing) As Boolean
        On Error Resume Next
        Dim RsTrn As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim ToAccountNo As String
        Dim StrSql As String
        Dim Tmp As Object
        If P_Type = 0 Then
            If P_AdType = SK_ModAdjustBill.ADJ_TYPE.ADJ_SALE Then
                ' And binds tighter than Or, so this reads (Fromno match And Type 1 or 11) Or
                ' (Fromno match And Type 1 And OpeningCR); a row meeting both halves is still
                ' summed once because the filter is tested row by row.
                StrSql = "Select Sum(amount) As NF From Adjustvalue Where Fromno = '" & SkSqlTextDAO(P_Sno) & "' And Type In (1,11) Or Fromno = '" & SkSqlTextDAO(P_Sno) & "' And Type = (1) And Totype = 'OpeningCR'"
            ElseIf P_AdType = SK_ModAdjustBill.ADJ_TYPE.ADJ_TOUT Then
                StrSql = "Select Sum(amount) As NF From Adjustvalue Where Fromno = '" & SkSqlTextDAO(P_Sno) & "' And Type In (31,32) Or Fromno = '" & SkSqlTextDAO(P_Sno) & "' And Type = (31) And Totype = 'OpeningCR'"
            ElseIf P_AdType = SK_ModAdjustBill.ADJ_TYPE.ADJ_PUR Then
                StrSql = "Select Sum(amount) As NF From Adjustvalue Where Fromno = '" & SkSqlTextDAO(P_Sno) & "' And Type In (6,7) Or Fromno = '" & SkSqlTextDAO(P_Sno) & "' And Type = (6) And Totype = 'OpeningDR'"
            ElseIf P_AdType = SK_ModAdjustBill.ADJ_TYPE.ADJ_TIN Then
                StrSql = "Select Sum(amount) As NF From Adjustvalue Where Fromno = '" & SkSqlTextDAO(P_Sno) & "' And Type In (8,9) Or Fromno = '" & SkSqlTextDAO(P_Sno) & "' And Type = (8) And Totype = 'OpeningDR'"
            ElseIf P_AdType = SK_ModAdjustBill.ADJ_TYPE.ADJ_CDT Then
                ' ToAccountNo is reused here only as the quoted ToType list for the In clause.
                ToAccountNo = "'Opening','Distribution','TransferOut','Journal'"
                StrSql = "Select Sum(amount) As NF From Adjustvalue Where Fromno = '" & SkSqlTextDAO(P_Sno) & "' And ToType In (" & ToAccountNo & ") And Type = (3)"
            ElseIf P_AdType = SK_ModAdjustBill.ADJ_TYPE.ADJ_DBT Then
                ToAccountNo = "'Opening','Purchase','TransferIn'"
                StrSql = "Select Sum(amount) As NF From Adjustvalue Where Fromno = '" & SkSqlTextDAO(P_Sno) & "' And ToType In (" & ToAccountNo & ") And Type = (11)"
            ElseIf P_AdType = SK_ModAdjustBill.ADJ_TYPE.ADJ_MRT Then
                ToAccountNo = "'Opening','Distribution','TransferOut','Journal','MJournal'"
                StrSql = "Select Sum(amount) As NF From Adjustvalue Where Fromno = '" & SkSqlTextDAO(P_Sno) & "' And ToType In (" & ToAccountNo & ") And Type = (15)"
            ElseIf P_AdType = SK_ModAdjustBill.ADJ_TYPE.ADJ_VHR Then
                ToAccountNo = "'Opening','Purchase','TransferIn','Journal','MJournal'"
                StrSql = "Select Sum(amount) As NF From Adjustvalue Where Fromno = '" & SkSqlTextDAO(P_Sno) & "' And ToType In (" & ToAccountNo & ") And Type = (4)"
            ElseIf P_AdType = SK_ModAdjustBill.ADJ_TYPE.ADJ_JRNCR Then
                ToAccountNo = "'Opening','Distribution','TransferOut','Journal','CreditNote','Voucher'"
                StrSql = "Select Sum(amount) As NF From Adjustvalue Where Fromno = '" & SkSqlTextDAO(P_Sno) & "' And ToType In (" & ToAccountNo & ") And Type = (20)"
            ElseIf P_AdType = SK_ModAdjustBill.ADJ_TYPE.ADJ_JRNDR Then
                ToAccountNo = "'OpeningCR','Purchase','TransferIn','Journal','CreditNote'"
                StrSql = "Select Sum(amount) As NF From Adjustvalue Where Fromno = '" & SkSqlTextDAO(P_Sno) & "' And ToType In (" & ToAccountNo & ") And Type = (21)"
            ElseIf P_AdType = SK_ModAdjustBill.ADJ_TYPE.ADJ_MJRNCR Then
                ToAccountNo = "'Opening','Distribution','TransferOut','Journal','CreditNote'"
                StrSql = "Select Sum(amount) As NF From Adjustvalue Where Fromno = '" & SkSqlTextDAO(P_Sno) & "' And ToType In (" & ToAccountNo & ") And Type = (20)"
            ElseIf P_AdType = SK_ModAdjustBill.ADJ_TYPE.ADJ_MJRNDR Then
                ToAccountNo = "'OpeningCR','Purchase','TransferIn','Journal','CreditNote'"
                StrSql = "Select Sum(amount) As NF From Adjustvalue Where Fromno = '" & SkSqlTextDAO(P_Sno) & "' And ToType In (" & ToAccountNo & ") And Type = (21)"
            End If
        Else
            If P_AdType = SK_ModAdjustBill.ADJ_TYPE.ADJ_SALE Then
                ToAccountNo = "'Distribution','TransferOut'"
                ' The target-side sale, transfer-out, purchase and transfer-in lookups filter by
                ' ToType label alone, with no Type code.
                StrSql = "Select Sum(amount) As NF From Adjustvalue Where Tono = '" & SkSqlTextDAO(P_Sno) & "' And ToType = 'Distribution'"
            ElseIf P_AdType = SK_ModAdjustBill.ADJ_TYPE.ADJ_TOUT Then
                StrSql = "Select Sum(amount) As NF From Adjustvalue Where Tono = '" & SkSqlTextDAO(P_Sno) & "' And ToType = 'TransferOut'"
            ElseIf P_AdType = SK_ModAdjustBill.ADJ_TYPE.ADJ_PUR Then
                StrSql = "Select Sum(amount) As NF From Adjustvalue Where Tono = '" & SkSqlTextDAO(P_Sno) & "' And ToType = 'Purchase'"
            ElseIf P_AdType = SK_ModAdjustBill.ADJ_TYPE.ADJ_TIN Then
                StrSql = "Select Sum(amount) As NF From Adjustvalue Where Tono = '" & SkSqlTextDAO(P_Sno) & "' And ToType = 'TransferIn'"
            ElseIf P_AdType = SK_ModAdjustBill.ADJ_TYPE.ADJ_CDT Then
                ' Credit notes are checked against rows of Type 1 and 31 that point at P_Sno, the
                ' same codes the sale and transfer-out deletes remove from the source side.
                StrSql = "Select Sum(amount) As NF From Adjustvalue Where Tono = '" & SkSqlTextDAO(P_Sno) & "' And Type In (1,31)"
            ElseIf P_AdType = SK_ModAdjustBill.ADJ_TYPE.ADJ_DBT Then
                StrSql = "Select Sum(amount) As NF From Adjustvalue Where Tono = '" & SkSqlTextDAO(P_Sno) & "' And Type In (6,8)"
            ElseIf P_AdType = SK_ModAdjustBill.ADJ_TYPE.ADJ_MRT Then
                ' Only rows with an empty ToType count here.
                StrSql = "Select Sum(amount) As NF From Adjustvalue Where Tono = '" & SkSqlTextDAO(P_Sno) & "' And Type In (11,32) And totype=''"
            ElseIf P_AdType = SK_ModAdjustBill.ADJ_TYPE.ADJ_VHR Then
                StrSql = "Select Sum(amount) As NF From Adjustvalue Where Tono = '" & SkSqlTextDAO(P_Sno) & "' And Type In (7,9)"
            ElseIf P_AdType = SK_ModAdjustBill.ADJ_TYPE.ADJ_JRNCR Then
                ToAccountNo = "'OpeningCR','Purchase','TransferIn','Journal','CreditNote','Voucher'"
                ' On the target side the ToType lists are swapped between the credit and debit
                ' journal kinds; for example, ADJ_JRNCR checks OpeningCR, Purchase, TransferIn and
                ' the other listed labels with Type 20.
                StrSql = "Select Sum(amount) As NF From Adjustvalue Where Tono = '" & SkSqlTextDAO(P_Sno) & "' And ToType In (" & ToAccountNo & ") And Type = (20)"
            ElseIf P_AdType = SK_ModAdjustBill.ADJ_TYPE.ADJ_JRNDR Then
                ToAccountNo = "'Opening','Distribution','TransferOut','Journal','CreditNote'"
                StrSql = "Select Sum(amount) As NF From Adjustvalue Where Tono = '" & SkSqlTextDAO(P_Sno) & "' And ToType In (" & ToAccountNo & ") And Type = (21)"
            ElseIf P_AdType = SK_ModAdjustBill.ADJ_TYPE.ADJ_MJRNCR Then
                ToAccountNo = "'OpeningCR','Purchase','TransferIn','Journal','CreditNote'"
                ' ADJ_MJRNCR checks Type 21 here and ADJ_MJRNDR checks Type 20, the reverse of the
                ' codes each uses on the source side.
                StrSql = "Select Sum(amount) As NF From Adjustvalue Where Tono = '" & SkSqlTextDAO(P_Sno) & "' And ToType In (" & ToAccountNo & ") And Type = (21)"
            ElseIf P_AdType = SK_ModAdjustBill.ADJ_TYPE.ADJ_MJRNDR Then
                ToAccountNo = "'Opening','Distribution','TransferOut','Journal','CreditNote'"
                StrSql = "Select Sum(amount) As NF From Adjustvalue Where Tono = '" & SkSqlTextDAO(P_Sno) & "' And ToType In (" & ToAccountNo & ") And Type = (20)"
            End If
        End If
        ' A Sum query yields one row even when nothing matches, so RecordCount is then 1; the
        ' outer Else covers a recordset with no rows.
        RsTrn = P_Db.OpenRecordset(StrSql)
        If RsTrn.RecordCount > 0 Then
            ' With no matching rows Sum gives Null, which arrives as DBNull whose ToString is
            ' empty, so Tmp falls back to 0.
            If RsTrn.Fields("NF").Value.ToString <> "" Then
                Tmp = RsTrn.Fields("NF").Value
            Else
                Tmp = 0
            End If
        Else
            Tmp = 0
        End If
        ' Val turns the total into a Double, so a zero or negative net total returns False; for
        ' example, amounts of 50 and -50 sum to 0.
        If Val(Tmp) > 0 Then
            Sk_BillAdjValidateDAO = True
        Else
            Sk_BillAdjValidateDAO = False
        End If
        RsTrn.Close()
        If P_Type = 1 Then
            ' The total gets two fixed decimals and no group separators, so 1234.5 becomes
            ' 1234.50.
            P_AdjAmount = Format(Val(Tmp), "########0.00")
        End If
    End Function
    ''' <summary>
    ''' Doubles every single quote so a value can sit inside a quoted SQL literal; for example, A'1
    ''' becomes A''1. Joining the value with an empty string turns Nothing into an empty string.
    ''' </summary>
    Private Function SkSqlTextDAO(ByVal P_Value As Object) As String
        Return Replace(P_Value & "", "'", "''")
    End Function
End Module
