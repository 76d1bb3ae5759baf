' Deletes and totals bill adjustment rows in the Adjustvalue table over the shared OLE DB
' connection G_OleCon. Deletion first calls Sk_GetBillAdjDetail_OLE and SK_UPDATETADJBILLS_OLE. It
' then removes the rows whose Fromno is the given document number, using type codes and ToType
' lists chosen by ADJ_TYPE. Validation sums the amount of matching rows, either those the document
' made (Fromno) or those made against it (Tono), and reports whether that total is positive. Both
' functions run under On Error Resume Next, so a failing statement is passed over instead of
' raised.
Imports System.Data.OleDb

Partial Module SK_ModAdjustBillOLE
    ''' <summary>
    ''' Removes the adjustment rows this document made for the given ADJ_TYPE. Errors are skipped
    ''' and the only Return is at the end, so it returns an empty string whether or not the deletes
    ''' succeed; callers cannot detect a failure from the result.
    ''' </summary>
    Public Function Sk_DeleteBillAdjDetail_OLE(ByVal P_Sno As Object, ByVal P_AdType As ADJ_TYPE) As Object
        ' Any failed command is passed over and the next statement still runs, so a partial delete
        ' reports no error to the caller.
        On Error Resume Next

        Dim sql As String = String.Empty
        Dim StrToType As String = String.Empty
        Dim StrAdjToType As String = String.Empty
        ' Concatenating with "" turns Nothing into an empty string and any other value into its
        ' string form; this string is bound to every ? placeholder below.
        Dim StrSno As String = "" & P_Sno
        ' Both calls come ahead of every delete, so they run while this document's Adjustvalue
        ' rows are still present.
        StrAdjToType = Sk_GetBillAdjDetail_OLE(P_Sno, P_AdType, 0, Nothing)
        '--- Updation to other Parent based on Deletion 
        SK_UPDATETADJBILLS_OLE(P_Sno, StrAdjToType, P_AdType, 1)
        ' This first command is never executed; each branch disposes it and builds its own on
        ' G_OleCon. Nothing here opens G_OleCon, so it has to be open already or every delete
        ' fails silently.
        Dim cmd As New OleDbCommand
        If P_AdType = ADJ_TYPE.ADJ_SALE Then
            cmd.Dispose()
            sql = ""
            ' OleDb binds ? placeholders by position, not by name, so "@Fromno" is only a label
            ' and the single parameter fills the single ?. Sale adjustments are stored under type
            ' codes 1 and 11.
            sql = "Delete * From Adjustvalue Where Fromno = ? And Type In (1,11)"
            cmd = New OleDbCommand(sql, G_OleCon)
            cmd.Parameters.AddWithValue("@Fromno", StrSno)
            cmd.ExecuteNonQuery()
            cmd.Dispose()

            sql = ""
            sql = "Delete * From Adjustvalue Where Fromno = ? And Type = (1) And Totype = 'OpeningCR'"
            cmd = New OleDbCommand(sql, G_OleCon)
            cmd.Parameters.AddWithValue("@Fromno", StrSno)
            cmd.ExecuteNonQuery()
        ElseIf P_AdType = ADJ_TYPE.ADJ_TOUT Then
            cmd.Dispose()
            sql = ""
            ' Transfer-out uses codes 31 and 32 and follows the same two-delete pattern as sale.
            sql = "Delete * From Adjustvalue Where Fromno = ? And Type In (31,32)"
            cmd = New OleDbCommand(sql, G_OleCon)
            cmd.Parameters.AddWithValue("@Fromno", StrSno)
            cmd.ExecuteNonQuery()
            cmd.Dispose()

            sql = ""
            sql = "Delete * From Adjustvalue Where Fromno = ? And Type = (31) And Totype = 'OpeningCR'"
            cmd = New OleDbCommand(sql, G_OleCon)
            cmd.Parameters.AddWithValue("@Fromno", StrSno)
            cmd.ExecuteNonQuery()
        ElseIf P_AdType = ADJ_TYPE.ADJ_PUR Then
            cmd.Dispose()
            sql = ""
            ' Purchase uses codes 6 and 7, and its second delete matches 'OpeningDR' rather than
            ' 'OpeningCR'.
            sql = "Delete * From Adjustvalue Where Fromno = ? And Type In (6,7)"
            cmd = New OleDbCommand(sql, G_OleCon)
            cmd.Parameters.AddWithValue("@Fromno", StrSno)
            cmd.ExecuteNonQuery()
            cmd.Dispose()

            sql = ""
            sql = "Delete * From Adjustvalue Where Fromno = ? And Type = (6) And Totype = 'OpeningDR'"
            cmd = New OleDbCommand(sql, G_OleCon)
            cmd.Parameters.AddWithValue("@Fromno", StrSno)
            cmd.ExecuteNonQuery()
        ElseIf P_AdType = ADJ_TYPE.ADJ_TIN Then
            cmd.Dispose()
            sql = ""
            ' Transfer-in uses codes 8 and 9, again with an 'OpeningDR' second delete.
            sql = "Delete * From Adjustvalue Where Fromno = ? And Type In (8,9)"
            cmd = New OleDbCommand(sql, G_OleCon)
            cmd.Parameters.AddWithValue("@Fromno", StrSno)
            cmd.ExecuteNonQuery()
            cmd.Dispose()

            sql = ""
            sql = "Delete * From Adjustvalue Where Fromno = ? And Type = (8) And Totype = 'OpeningDR'"
            cmd = New OleDbCommand(sql, G_OleCon)
            cmd.Parameters.AddWithValue("@Fromno", StrSno)
            cmd.ExecuteNonQuery()
        ElseIf P_AdType = ADJ_TYPE.ADJ_CDT Then
            cmd.Dispose()
            sql = ""
            sql = "Delete * From Adjustvalue Where Fromno = ? And ToType In (" & StrToType & ") And Type = (3)"
            cmd = New OleDbCommand(sql, G_OleCon)
            cmd.Parameters.AddWithValue("@Fromno", StrSno)
            cmd.ExecuteNonQuery()
        ElseIf P_AdType = ADJ_TYPE.ADJ_DBT Then
            cmd.Dispose()
            sql = ""
            sql = "Delete * From Adjustvalue Where Fromno = ? And ToType In (" & StrToType & ") And Type = (11)"
            cmd = New OleDbCommand(sql, G_OleCon)
            cmd.Parameters.AddWithValue("@Fromno", StrSno)
            cmd.ExecuteNonQuery()
        ElseIf P_AdType = ADJ_TYPE.ADJ_MRT Then
            cmd.Dispose()
            sql = ""
            sql = "Delete * From Adjustvalue Where Fromno = ? And ToType In (" & StrToType & ") And Type = (15)"
            cmd = New OleDbCommand(sql, G_OleCon)
            cmd.Parameters.AddWithValue("@Fromno", StrSno)
            cmd.ExecuteNonQuery()
        ElseIf P_AdType = ADJ_TYPE.ADJ_VHR Then
            cmd.Dispose()
            ' The ToType names are joined as quoted literals straight into the IN list, not bound
            ' as parameters; only Fromno is bound. This yields "... ToType In
            ' ('Opening','Purchase',...) And Type = (4)".
            StrToType = "'Opening','Purchase','TransferIn','Journal','Mjournal'"
            sql = ""
            sql = "Delete * From Adjustvalue Where Fromno = ? And ToType In (" & StrToType & ") And Type = (4)"
            cmd = New OleDbCommand(sql, G_OleCon)
            cmd.Parameters.AddWithValue("@Fromno", StrSno)
            cmd.ExecuteNonQuery()
        ElseIf P_AdType = ADJ_TYPE.ADJ_JRNCR Then
            cmd.Dispose()
            StrToType = "'Opening','Distribution','TransferOut','Journal','CreditNote','Voucher'"
            sql = ""
            ' Journal credit rows are stored under type code 20.
            sql = "Delete * From Adjustvalue Where Fromno = ? And ToType In (" & StrToType & ") And Type = (20)"
            cmd = New OleDbCommand(sql, G_OleCon)
            cmd.Parameters.AddWithValue("@Fromno", StrSno)
            cmd.ExecuteNonQuery()
        ElseIf P_AdType = ADJ_TYPE.ADJ_JRNDR Then
            cmd.Dispose()
            StrToType = "'OpeningCR','Purchase','TransferIn','Journal','CreditNote'"
            sql = ""
            ' Journal debit rows are stored under type code 21.
            sql = "Delete * From Adjustvalue Where Fromno = ? And ToType In (" & StrToType & ") And Type = (21)"
            cmd = New OleDbCommand(sql, G_OleCon)
            cmd.Parameters.AddWithValue("@Fromno", StrSno)
            cmd.ExecuteNonQuery()
        ElseIf P_AdType = ADJ_TYPE.ADJ_MJRNCR Then
            cmd.Dispose()
            StrToType = "'Opening','Distribution','TransferOut','Journal','CreditNote'"
            sql = ""
            ' This branch also deletes type code 20, with a ToType list that has no 'Voucher'.
            sql = "Delete * From Adjustvalue Where Fromno = ? And ToType In (" & StrToType & ") And Type = (20)"
            cmd = New OleDbCommand(sql, G_OleCon)
            cmd.Parameters.AddWithValue("@Fromno", StrSno)
            cmd.ExecuteNonQuery()
        ElseIf P_AdType = ADJ_TYPE.ADJ_MJRNDR Then
            cmd.Dispose()
            StrToType = "'OpeningCR','Purchase','TransferIn','Journal','CreditNote'"
            sql = ""
            sql = "Delete * From Adjustvalue Where Fromno = ? And ToType In (" & StrToType & ") And Type = (20)"
            cmd = New OleDbCommand(sql, G_OleCon)
            cmd.Parameters.AddWithValue("@Fromno", StrSno)
            cmd.ExecuteNonQuery()
        End If

        Return ""
    End Function
    ''' <summary>
    ''' Returns True when the summed amount of the selected rows is above zero. It returns False
    ''' otherwise, including when nothing matches or the query fails. P_Type 0 totals the rows this
    ''' document made (Fromno); any other value totals the rows that adjust this document (Tono).
    ''' </summary>
    Public Function Sk_BillAdjValidate_OLE(ByVal P_Sno As Object,
                                      ByRef P_AdType As ADJ_TYPE,
                                      Optional ByVal P_Type As Integer = 0,
                                      Optional ByVal P_AdjAmount As Object = Nothing) As Boolean
        On Error Resume Next

        Dim ErrFlag As Boolean = False
        Dim RsVal As Object
        Dim FilterStr As String = String.Empty
        Dim StrToType As String = String.Empty
        Dim DtTemp As New DataTable
        Dim StrSno As String = "" & P_Sno
        ' In the sale, transfer-out, purchase and transfer-in queries, And binds tighter than Or.
        ' Each WHERE therefore reads as (Fromno = ? And Type In (...)) Or (Fromno = ? And Type =
        ' ... And Totype = ...), and both ? get the same number.
        If P_Type = 0 Then
            If P_AdType = ADJ_TYPE.ADJ_SALE Then
                FilterStr = "Select Sum(amount) As NF From Adjustvalue Where Fromno = ? And Type In (1,11) Or Fromno = ? And Type = (1) And Totype = 'OpeningCR'"
            ElseIf P_AdType = ADJ_TYPE.ADJ_TOUT Then
                FilterStr = "Select Sum(amount) As NF From Adjustvalue Where Fromno = ? And Type In (31,32) Or Fromno = ? And Type = (31) And Totype = 'OpeningCR'"
            ElseIf P_AdType = ADJ_TYPE.ADJ_PUR Then
                FilterStr = "Select Sum(amount) As NF From Adjustvalue Where Fromno = ? And Type In (6,7) Or Fromno = ? And Type = (6) And Totype = 'OpeningDR'"
            ElseIf P_AdType = ADJ_TYPE.ADJ_TIN Then
                FilterStr = "Select Sum(amount) As NF From Adjustvalue Where Fromno = ? And Type In (8,9) Or Fromno = ? And Type = (8) And Totype = 'OpeningDR'"
            ElseIf P_AdType = ADJ_TYPE.ADJ_CDT Then
                StrToType = "'Opening','Distribution','TransferOut','Journal'"
                FilterStr = "Select Sum(amount) As NF From Adjustvalue Where Fromno = ? And ToType In (" & StrToType & ") And Type = (3)"
            ElseIf P_AdType = ADJ_TYPE.ADJ_DBT Then
                StrToType = "'Opening','Purchase','TransferIn'"
                FilterStr = "Select Sum(amount) As NF From Adjustvalue Where Fromno = ? And ToType In (" & StrToType & ") And Type = (11)"
            ElseIf P_AdType = ADJ_TYPE.ADJ_MRT Then
                StrToType = "'Opening','Distribution','TransferOut','Journal','MJournal'"
                FilterStr = "Select Sum(amount) As NF From Adjustvalue Where Fromno = ? And ToType In (" & StrToType & ") And Type = (15)"
            ElseIf P_AdType = ADJ_TYPE.ADJ_VHR Then
                StrToType = "'Opening','Purchase','TransferIn','Journal','MJournal'"
                FilterStr = "Select Sum(amount) As NF From Adjustvalue Where Fromno = ? And ToType In (" & StrToType & ") And Type = (4)"
            ElseIf P_AdType = ADJ_TYPE.ADJ_JRNCR Then
                StrToType = "'Opening','Distribution','TransferOut','Journal','CreditNote','Voucher'"
                FilterStr = "Select Sum(amount) As NF From Adjustvalue Where Fromno = ? And ToType In (" & StrToType & ") And Type = (20)"
            ElseIf P_AdType = ADJ_TYPE.ADJ_JRNDR Then
                StrToType = "'OpeningCR','Purchase','TransferIn','Journal','CreditNote'"
                FilterStr = "Select Sum(amount) As NF From Adjustvalue Where Fromno = ? And ToType In (" & StrToType & ") And Type = (21)"
            ElseIf P_AdType = ADJ_TYPE.ADJ_MJRNCR Then
                StrToType = "'Opening','Distribution','TransferOut','Journal','CreditNote'"
                FilterStr = "Select Sum(amount) As NF From Adjustvalue Where Fromno = ? And ToType In (" & StrToType & ") And Type = (20)"
            ElseIf P_AdType = ADJ_TYPE.ADJ_MJRNDR Then
                StrToType = "'OpeningCR','Purchase','TransferIn','Journal','CreditNote'"
                FilterStr = "Select Sum(amount) As NF From Adjustvalue Where Fromno = ? And ToType In (" & StrToType & ") And Type = (21)"
            End If

        Else
            ' Any nonzero P_Type reaches this branch, but only P_Type = 1 also formats the amount
            ' further down. Matching on Tono totals what other documents have applied against this
            ' one; for example, a purchase sums rows whose ToType is 'Purchase'.
            If P_AdType = ADJ_TYPE.ADJ_SALE Then
                StrToType = "'Distribution','TransferOut'"
                FilterStr = "Select Sum(amount) As NF From Adjustvalue Where Tono = ? And ToType = 'Distribution'"
            ElseIf P_AdType = ADJ_TYPE.ADJ_TOUT Then
                FilterStr = "Select Sum(amount) As NF From Adjustvalue Where Tono = ? And ToType = 'TransferOut'"
            ElseIf P_AdType = ADJ_TYPE.ADJ_PUR Then
                FilterStr = "Select Sum(amount) As NF From Adjustvalue Where Tono = ? And ToType = 'Purchase'"
            ElseIf P_AdType = ADJ_TYPE.ADJ_TIN Then
                FilterStr = "Select Sum(amount) As NF From Adjustvalue Where Tono = ? And ToType = 'TransferIn'"
            ElseIf P_AdType = ADJ_TYPE.ADJ_CDT Then
                FilterStr = "Select Sum(amount) As NF From Adjustvalue Where Tono = ? And Type In (1,31)"
            ElseIf P_AdType = ADJ_TYPE.ADJ_DBT Then
                FilterStr = "Select Sum(amount) As NF From Adjustvalue Where Tono = ? And Type In (6,8)"
            ElseIf P_AdType = ADJ_TYPE.ADJ_MRT Then
                ' Alongside codes 11 and 32, these rows must also have an empty totype.
                FilterStr = "Select Sum(amount) As NF From Adjustvalue Where Tono = ? And Type In (11,32) And totype=''"
            ElseIf P_AdType = ADJ_TYPE.ADJ_VHR Then
                FilterStr = "Select Sum(amount) As NF From Adjustvalue Where Tono = ? And Type In (7,9)"
            ElseIf P_AdType = ADJ_TYPE.ADJ_JRNCR Then
                StrToType = "'OpeningCR','Purchase','TransferIn','Journal','CreditNote','Voucher'"
                FilterStr = "Select Sum(amount) As NF From Adjustvalue Where Tono = ? And ToType In (" & StrToType & ") And Type = (20)"
            ElseIf P_AdType = ADJ_TYPE.ADJ_JRNDR Then
                StrToType = "'Opening','Distribution','TransferOut','Journal','CreditNote'"
                FilterStr = "Select Sum(amount) As NF From Adjustvalue Where Tono = ? And ToType In (" & StrToType & ") And Type = (21)"
            ElseIf P_AdType = ADJ_TYPE.ADJ_MJRNCR Then
                StrToType = "'OpeningCR','Purchase','TransferIn','Journal','CreditNote'"
                FilterStr = "Select Sum(amount) As NF From Adjustvalue Where Tono = ? And ToType In (" & StrToType & ") And Type = (21)"
            ElseIf P_AdType = ADJ_TYPE.ADJ_MJRNDR Then
                StrToType = "'Opening','Distribution','TransferOut','Journal','CreditNote'"
                FilterStr = "Select Sum(amount) As NF From Adjustvalue Where Tono = ? And ToType In (" & StrToType & ") And Type = (20)"
            End If
        End If
        ' If P_AdType matched no branch, FilterStr stays empty. Fill then fails, the error is
        ' skipped, DtTemp has no rows, and the function returns False.
        Dim OleDbDataAdapter1 As New OleDbDataAdapter
        '--- Statement Execution
        If G_OleCon.State = ConnectionState.Closed Then G_OleCon.Open()
        Dim strFil As String = FilterStr
        If FilterStr Is Nothing Then strFil = ""
        If strFil Is Nothing Then strFil = ""
        OleDbDataAdapter1 = New OleDbDataAdapter(strFil, G_OleCon)
        ' Splitting on "?" gives one more piece than there are placeholders, so Length - 1 counts
        ' them. The two-? sale query splits into 3 pieces and gets 2 parameters, each set to
        ' StrSno, while a query without ? gets none.
        For IntPar As Integer = 1 To strFil.Split("?"c).Length - 1
            OleDbDataAdapter1.SelectCommand.Parameters.AddWithValue("@Sno" & IntPar, StrSno)
        Next
        OleDbDataAdapter1.Fill(DtTemp)
        RsVal = DtTemp.Rows.Count
        If DtTemp.Rows.Count > 0 Then
            ' Sum over no matching rows gives a null, whose string is empty, so that case becomes
            ' 0 instead of reaching Val as text.
            If DtTemp.Rows(0)("NF").ToString <> "" Then
                RsVal = DtTemp.Rows(0)("NF").ToString
            Else
                RsVal = 0
            End If
        Else
            RsVal = 0
        End If
        ' Val reads the text as a number: "1250.5" gives 1250.5, which is above 0, so the result
        ' is True. A zero or negative total gives False.
        If Val(RsVal) > 0 Then
            ErrFlag = True
        Else
            ErrFlag = False
        End If
        ' The pattern keeps at least one integer digit and exactly two decimals, so 1250.5 becomes
        ' "1250.50" and 0 becomes "0.00".
        If P_Type = 1 Then P_AdjAmount = Format(Val(RsVal), "########0.00")
        Return ErrFlag
    End Function
End Module
