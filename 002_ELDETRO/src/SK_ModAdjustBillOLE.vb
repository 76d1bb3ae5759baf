' Saves the bill adjustment links for one source document into the Adjustvalue table over the
' shared OleDb connection G_OleCon. Unless the action is an accept, it first clears the document's
' earlier links, through Sk_DeleteBillAdjDetail_OLE and then through its own deletes for the given
' type, so saving again replaces rows instead of adding copies. It then reads the pending links
' from a label's text, inserts one row for each entry with a positive amount, and finally passes
' the same text to SK_UPDATETADJBILLS_OLE. The adjustment type decides which rows are cleared,
' either by fixed Type codes or by a Type code plus a list of ToType values.
Imports System.Data.OleDb
Imports Microsoft.Office.Interop.Access.Dao

Partial Module SK_ModAdjustBillOLE
    ''' <summary>
    ''' P_Sno becomes Fromno on every deleted and inserted row. P_Lbl.Text holds four sections
    ''' separated by "::", each a comma list with one item per link, in the order Tono, amount, type
    ''' code, ToType.
    ''' </summary>
    Function Sk_SaveBillAdjDetail_OLE(ByVal P_Sno As Object, ByVal P_Lbl As Label, ByVal P_AdType As ADJ_TYPE, ByVal P_Db As Database, Optional ByVal Action As String = "&MODIFY") As Object

        ' A statement that raises an error is skipped and execution carries on, so a failed delete
        ' or insert does not stop the later steps and nothing is reported to the caller.
        On Error Resume Next

        Dim FreeBal As Object
        Dim Amt As Object
        Dim Stype As Object
        Dim J As Integer
        Dim ArrType() As String
        Dim ArrAmt() As String
        Dim ArrFreeBal() As String
        Dim ArrStypes() As String
        Dim ArrLbl() As Object
        Dim SubStr As String = String.Empty
        ' Created only so the first Dispose in each branch has an object; each statement below
        ' builds a fresh command on G_OleCon.
        Dim CmdAdj As OleDbCommand = New OleDbCommand

        ' SubStr lists the ToType values whose old rows are cleared for the kinds that filter by
        ' ToType; for sale, transfer out, purchase and transfer in it stays empty because those
        ' deletes use fixed Type codes.
        If P_AdType = ADJ_TYPE.ADJ_SALE Then
        ElseIf P_AdType = ADJ_TYPE.ADJ_TOUT Then
        ElseIf P_AdType = ADJ_TYPE.ADJ_PUR Then
        ElseIf P_AdType = ADJ_TYPE.ADJ_TIN Then
        ElseIf P_AdType = ADJ_TYPE.ADJ_CDT Then
            SubStr = "'Opening','Distribution','TransferOut','Journal'"
        ElseIf P_AdType = ADJ_TYPE.ADJ_DBT Then
            SubStr = "'Opening','Purchase','TransferIn'"
        ElseIf P_AdType = ADJ_TYPE.ADJ_MRT Then
            SubStr = "'Opening','Distribution','TransferOut','Journal','MJournal'"
        ElseIf P_AdType = ADJ_TYPE.ADJ_VHR Then
            SubStr = "'Opening','Purchase','TransferIn','Journal','MJournal'"
        ElseIf P_AdType = ADJ_TYPE.ADJ_JRNCR Then
            SubStr = "'Opening','Distribution','TransferOut','Journal','CreditNote','Voucher'"
        ElseIf P_AdType = ADJ_TYPE.ADJ_JRNDR Then
            SubStr = "'OpeningCR','Purchase','TransferIn','Journal','CreditNote'"
        ElseIf P_AdType = ADJ_TYPE.ADJ_MJRNCR Then
            SubStr = "'Opening','Distribution','TransferOut','Journal','CreditNote'"
        ElseIf P_AdType = ADJ_TYPE.ADJ_MJRNDR Then
            SubStr = "'OpeningCR','Purchase','TransferIn','Journal','CreditNote'"
        End If
        ' The connection is opened here if needed and left open, and every command below runs on
        ' it.
        If G_OleCon.State = ConnectionState.Closed Then G_OleCon.Open()
        ' The comparison is trimmed and case-insensitive, so " &accept " also skips all deletes
        ' and only adds rows on top of the existing ones.
        If UCase(Trim(Action)) <> "&ACCEPT" Then
            ' The shared delete routine runs first, and the branch below then removes further
            ' Adjustvalue rows for this Fromno by the codes tied to P_AdType.
            Call Sk_DeleteBillAdjDetail_OLE(P_Sno, P_AdType)
            If P_AdType = ADJ_TYPE.ADJ_SALE Then
                CmdAdj.Dispose()
                Dim S As String = String.Empty
                ' OleDb binds ? placeholders by position, so the @Fromno name is only a label.
                ' CStr(P_Sno & "") turns a Nothing serial into an empty string.
                S = "Delete * From Adjustvalue Where Fromno = ? And Type In (1,11)"
                CmdAdj = New OleDbCommand(S, G_OleCon)
                CmdAdj.Parameters.AddWithValue("@Fromno", CStr(P_Sno & ""))
                CmdAdj.ExecuteNonQuery()
                CmdAdj.Dispose()
                'JVAT/OBR/OPENING
                Dim S2 As String = String.Empty
                S2 = "Delete * From Adjustvalue Where Fromno = ? And Type = (1) And Totype = 'OpeningCR'"
                CmdAdj = New OleDbCommand(S2, G_OleCon)
                CmdAdj.Parameters.AddWithValue("@Fromno", CStr(P_Sno & ""))
                CmdAdj.ExecuteNonQuery()
            ElseIf P_AdType = ADJ_TYPE.ADJ_TOUT Then
                CmdAdj.Dispose()
                Dim S As String = String.Empty
                S = "Delete * From Adjustvalue Where Fromno = ? And Type In (31,32)"
                CmdAdj = New OleDbCommand(S, G_OleCon)
                CmdAdj.Parameters.AddWithValue("@Fromno", CStr(P_Sno & ""))
                CmdAdj.ExecuteNonQuery()
                CmdAdj.Dispose()
                'JVAT/OBR/OPENING
                Dim S2 As String = String.Empty
                S2 = "Delete * From Adjustvalue Where Fromno = ? And Type = (31) And Totype = 'OpeningCR'"
                CmdAdj = New OleDbCommand(S2, G_OleCon)
                CmdAdj.Parameters.AddWithValue("@Fromno", CStr(P_Sno & ""))
                CmdAdj.ExecuteNonQuery()
            ElseIf P_AdType = ADJ_TYPE.ADJ_PUR Then
                CmdAdj.Dispose()
                Dim S As String = String.Empty
                S = "Delete * From Adjustvalue Where Fromno = ? And Type In (6,7)"
                CmdAdj = New OleDbCommand(S, G_OleCon)
                CmdAdj.Parameters.AddWithValue("@Fromno", CStr(P_Sno & ""))
                CmdAdj.ExecuteNonQuery()
                CmdAdj.Dispose()
                'OBR/OPENING
                Dim S2 As String = String.Empty
                ' Purchase and transfer in clear OpeningDR links, where sale and transfer out
                ' clear OpeningCR ones.
                S2 = "Delete * From Adjustvalue Where Fromno = ? And Type = (6) And Totype = 'OpeningDR'"
                CmdAdj = New OleDbCommand(S2, G_OleCon)
                CmdAdj.Parameters.AddWithValue("@Fromno", CStr(P_Sno & ""))
                CmdAdj.ExecuteNonQuery()
            ElseIf P_AdType = ADJ_TYPE.ADJ_TIN Then
                CmdAdj.Dispose()
                Dim S As String = String.Empty
                S = "Delete * From Adjustvalue Where Fromno = ? And Type In (8,9)"
                CmdAdj = New OleDbCommand(S, G_OleCon)
                CmdAdj.Parameters.AddWithValue("@Fromno", CStr(P_Sno & ""))
                CmdAdj.ExecuteNonQuery()
                CmdAdj.Dispose()
                Dim S2 As String = String.Empty
                S2 = "Delete * From Adjustvalue Where Fromno = ? And Type = (8) And Totype = 'OpeningDR'"
                CmdAdj = New OleDbCommand(S2, G_OleCon)
                CmdAdj.Parameters.AddWithValue("@Fromno", CStr(P_Sno & ""))
                CmdAdj.ExecuteNonQuery()
            ElseIf P_AdType = ADJ_TYPE.ADJ_CDT Then
                CmdAdj.Dispose()
                Dim S As String = String.Empty
                ' Unlike the branches above, this one narrows by ToType from SubStr as well as by
                ' Type, so type 3 rows pointing at any ToType outside the list remain.
                S = "Delete * From Adjustvalue Where Fromno = ? And ToType In (" & SubStr & ") And Type = (3)"
                CmdAdj = New OleDbCommand(S, G_OleCon)
                CmdAdj.Parameters.AddWithValue("@Fromno", CStr(P_Sno & ""))
                CmdAdj.ExecuteNonQuery()
            ElseIf P_AdType = ADJ_TYPE.ADJ_DBT Then
                CmdAdj.Dispose()
                Dim S As String = String.Empty
                S = "Delete * From Adjustvalue Where Fromno = ? And ToType In (" & SubStr & ") And Type = (11)"
                CmdAdj = New OleDbCommand(S, G_OleCon)
                CmdAdj.Parameters.AddWithValue("@Fromno", CStr(P_Sno & ""))
                CmdAdj.ExecuteNonQuery()
            ElseIf P_AdType = ADJ_TYPE.ADJ_MRT Then
                CmdAdj.Dispose()
                Dim S As String = String.Empty
                S = "Delete * From Adjustvalue Where Fromno = ? And ToType In (" & SubStr & ") And Type = (15)"
                CmdAdj = New OleDbCommand(S, G_OleCon)
                CmdAdj.Parameters.AddWithValue("@Fromno", CStr(P_Sno & ""))
                CmdAdj.ExecuteNonQuery()
            ElseIf P_AdType = ADJ_TYPE.ADJ_VHR Then
                CmdAdj.Dispose()
                Dim S As String = String.Empty
                S = "Delete * From Adjustvalue Where Fromno = ? And ToType In (" & SubStr & ") And Type = (4)"
                CmdAdj = New OleDbCommand(S, G_OleCon)
                CmdAdj.Parameters.AddWithValue("@Fromno", CStr(P_Sno & ""))
                CmdAdj.ExecuteNonQuery()
            ElseIf P_AdType = ADJ_TYPE.ADJ_JRNCR Then
                CmdAdj.Dispose()
                Dim S As String = String.Empty
                S = "Delete * From Adjustvalue Where Fromno = ? And ToType In (" & SubStr & ") And Type = (20)"
                CmdAdj = New OleDbCommand(S, G_OleCon)
                CmdAdj.Parameters.AddWithValue("@Fromno", CStr(P_Sno & ""))
                CmdAdj.ExecuteNonQuery()
            ElseIf P_AdType = ADJ_TYPE.ADJ_JRNDR Then
                CmdAdj.Dispose()
                Dim S As String = String.Empty
                S = "Delete * From Adjustvalue Where Fromno = ? And ToType In (" & SubStr & ") And Type = (21)"
                CmdAdj = New OleDbCommand(S, G_OleCon)
                CmdAdj.Parameters.AddWithValue("@Fromno", CStr(P_Sno & ""))
                CmdAdj.ExecuteNonQuery()
            ElseIf P_AdType = ADJ_TYPE.ADJ_MJRNCR Then
                CmdAdj.Dispose()
                Dim S As String = String.Empty
                ' Uses the same Type code 20 as ADJ_JRNCR and differs only in the ToType list,
                ' which lacks 'Voucher'.
                S = "Delete * From Adjustvalue Where Fromno = ? And ToType In (" & SubStr & ") And Type = (20)"
                CmdAdj = New OleDbCommand(S, G_OleCon)
                CmdAdj.Parameters.AddWithValue("@Fromno", CStr(P_Sno & ""))
                CmdAdj.ExecuteNonQuery()
            ElseIf P_AdType = ADJ_TYPE.ADJ_MJRNDR Then
                CmdAdj.Dispose()
                Dim S As String = String.Empty
                ' Same Type 21 and same ToType list as ADJ_JRNDR, so both kinds clear the same
                ' rows.
                S = "Delete * From Adjustvalue Where Fromno = ? And ToType In (" & SubStr & ") And Type = (21)"
                CmdAdj = New OleDbCommand(S, G_OleCon)
                CmdAdj.Parameters.AddWithValue("@Fromno", CStr(P_Sno & ""))
                CmdAdj.ExecuteNonQuery()
            End If
        End If
        ' Nothing is inserted or passed on when the label is blank, so a modify with an empty
        ' label leaves the document with its links cleared.
        If LTrim(RTrim(P_Lbl.Text)) <> "" Then
            ' Example: "B7,B9::250,0::3,3::Opening,Journal" gives Tono items B7 and B9, amounts
            ' 250 and 0, types 3 and 3, and ToType items Opening and Journal.
            ArrLbl = Split(P_Lbl.Text, "::")
            ArrAmt = Split(ArrLbl(0), ",")
            ArrFreeBal = Split(ArrLbl(1), ",")
            ArrType = Split(ArrLbl(2), ",")
            ArrStypes = Split(ArrLbl(3), ",")
            ' ArrAmt sets the loop range, and the other three lists are read at the same index, so
            ' all four sections are expected to have the same item count.
            For J = LBound(ArrAmt) To UBound(ArrAmt)
                Amt = ArrAmt(J)
                FreeBal = ArrFreeBal(J)
                Stype = ArrType(J)
                ' SubStr is reused here to carry this entry's ToType; its value from the delete
                ' step is no longer needed.
                SubStr = ArrStypes(J)
                'Account Credit Opening and Reveerse Ledgers
                If LTrim(RTrim(Amt)) <> "" And Val(FreeBal) > 0 Then
                    CmdAdj.Dispose()
                    Dim S As String = String.Empty
                    ' Parameters are added in the order of the column list because the ?
                    ' placeholders are matched by position, not by name.
                    S = "insert into adjustvalue(Fromno,Tono,Amount,Type,ToType) values(?,?,?,?,?)"
                    CmdAdj = New OleDbCommand(S, G_OleCon)
                    CmdAdj.Parameters.AddWithValue("@Fromno", CStr(P_Sno & ""))
                    CmdAdj.Parameters.AddWithValue("@Tono", CStr(Amt & ""))
                    ' Amount and Type go in as the numbers Val returns, and ToType as text.
                    CmdAdj.Parameters.AddWithValue("@Amount", Val(FreeBal))
                    CmdAdj.Parameters.AddWithValue("@Type", Val(Stype))
                    CmdAdj.Parameters.AddWithValue("@ToType", SubStr & "")
                    CmdAdj.ExecuteNonQuery()
                End If
            Next
            ' Runs once after all inserts and receives the whole label text, with 0 as the last
            ' argument.
            Call SK_UPDATETADJBILLS_OLE(P_Sno, P_Lbl.Text, P_AdType, 0)
        End If
    End Function
End Module
