' Copies MONEY, VOUCHER or JOURNAL records dated within a range from con1 into the database file
' P_Tdb. For each master row it copies the detail rows and, when asked, the matching Adjustvalue
' rows, and passes every referenced party to Sk_CheckExportParty. A master number is copied only
' when P_Db has no row with that number. A progress window advances once per record. Cancelling
' deletes, through P_Db, the rows for the numbers copied so far and sets P_Cancel; otherwise the
' count of newly copied masters is returned.
Option Strict Off
Option Explicit On

Imports Microsoft.Office.Interop
Imports System.Threading

Partial Module SK_ModExportData
    Function Sk_ExportMVJ(ByRef P_Name As Object, ByRef p_Dt1 As Object, ByRef p_Dt2 As Object, ByRef P_Db As Access.Dao.Database, ByRef P_Db1 As Access.Dao.Database, ByRef Con As ADODB.Connection, ByRef con1 As ADODB.Connection, ByRef P_Tdb As Object, ByRef P_Adj As Boolean, ByRef P_AdjFld As Object, ByRef P_Cancel As Boolean) As Object
        On Error GoTo Err
        Dim flag_cnt As Integer
        Dim subrecCnt As Integer, receditcnt As Integer
        Dim rsexp As New ADODB.Recordset
        Dim rsvstmd As New ADODB.Recordset
        Dim maxpro As Integer, mytitle As String, cnt As Integer
        Dim lblprg As String
        Dim mlMno As String
        Dim ptycode As Integer
        Dim Mno_cnt As Integer
        Dim prgCancel As Integer
        Dim MnoCan As String, MnoItm As String
        Dim CanQ As String
        Dim MastFld As String, P_Db_Fld As String
        Dim VrSame As String
        Dim VrdSame As String

        ' P_Name picks the master table, its detail table and CanQ, the comma list of Adjustvalue
        ' Type codes that belong to that record kind.
        If P_Name = "MONEY" Then
            MastFld = "[Money]"
            P_Db_Fld = "Moneydetail"
            CanQ = "15"
        End If
        If P_Name = "VOUCHER" Then
            MastFld = "Voucher"
            P_Db_Fld = "Voucherdetail"
            CanQ = "4"
        End If
        If P_Name = "JOURNAL" Then
            MastFld = "Journal"
            P_Db_Fld = "Journaldetail"
            CanQ = "20,21"
        End If

        ' The returned text becomes the SELECT column list of the INSERT statements below, so only
        ' those columns are copied.
        VrSame = Sk_TablesSameField(MastFld, MastFld, Con, con1, "")
        VrdSame = Sk_TablesSameField(P_Db_Fld, P_Db_Fld, Con, con1, "")

        ' A static cursor is used so that RecordCount gives the real row count for sizing the
        ' progress bar.
        rsvstmd.Open("Select * From " & MastFld & " Where Mdate Between #" & p_Dt1 & "# And #" & p_Dt2 & "#", con1, ADODB.CursorTypeEnum.adOpenStatic)
        Mno_cnt = rsvstmd.RecordCount
        If Mno_cnt > 0 Then
            ' The progress maximum is the record count plus two: with 10 records it is 12. The
            ' title shows pms.cdt1 and pms.cdt2, not p_Dt1 and p_Dt2.
            maxpro = Mno_cnt + 2
            cnt = 1
            mytitle = "Date Wise Export From " & Format(pms.cdt1, "dd/mm/yy") & " To " & Format(pms.cdt2, "dd/mm/yy")
            lblprg = "Please Wait !!! Exporting Data - " & UCase(P_Name) & ""
            Call Sk_ShowProgressWnd(maxpro, cnt, lblprg, mytitle, Nothing, True, 1, 6, "&H8000000F")

            While rsvstmd.EOF = False
                ' A null Mno is treated as an empty string, so all later comparisons use text.
                If IsDBNull(rsvstmd.Fields("Mno").Value) = True Then
                    mlMno = ""
                Else
                    mlMno = rsvstmd.Fields("Mno").Value
                End If

                'Following code only for Money Voucher
                'Check Sales Man
                If P_Name = "MONEY" Then
                    ' Only MONEY rows carry a salesperson, and that party is checked only when the
                    ' code is above zero.
                    ptycode = rsvstmd.Fields("SalesPersonNo").Value
                    If Val(ptycode) > 0 Then
                        Call Sk_CheckExportParty(ptycode, P_Db, P_Db1, Con, con1, P_Tdb)
                    End If
                End If
                'Previously Exist
                P_Db.Execute("Update " & MastFld & " Set Mno = Mno Where Ltrim(Rtrim(Mno)) = '" & LTrim(RTrim(mlMno)) & "'")
                receditcnt = P_Db.RecordsAffected
                If receditcnt = 0 Then
                    ' INSERT INTO … IN writes into the external database file named by P_Tdb,
                    ' reading from P_Db1's own table.
                    P_Db1.Execute("INSERT Into " & MastFld & " In '" & P_Tdb & "' Select " & VrSame & " From " & MastFld & " Where Ltrim(Rtrim(Mno)) = '" & LTrim(RTrim(mlMno)) & "'")
                    P_Db1.Execute("INSERT Into " & P_Db_Fld & " In '" & P_Tdb & "' Select " & VrdSame & " From " & P_Db_Fld & " Where Ltrim(Rtrim(Mno)) = '" & LTrim(RTrim(mlMno)) & "'")

                    ''For Money Adjust Value
                    If P_Adj = True Then
                        ' Only adjustments whose Type is in CanQ are copied; for JOURNAL these are
                        ' types 20 and 21.
                        P_Db1.Execute("INSERT Into Adjustvalue In '" & P_Tdb & "' Select " & P_AdjFld & " From Adjustvalue Where Fromno = '" & LTrim(RTrim(mlMno)) & "' And Type In (" & CanQ & ")")
                    End If
                    ' MnoCan builds a quoted list such as 'A1','A2' that the cancel branch puts
                    ' inside IN (…).
                    If MnoCan = "" Then
                        MnoCan = "'" & mlMno & "'"
                    Else
                        MnoCan = MnoCan & ",'" & mlMno & "'"
                    End If
                    flag_cnt = flag_cnt + 1
                    ' Every distinct party code on the record's detail lines is passed on, so the
                    ' exported record never refers to a party missing from the export.
                    MnoItm = "Select Distinct " & P_Db_Fld & ".Pcode As Pcode From " & MastFld & " INNER JOIN " & P_Db_Fld & " On " & MastFld & ".Mno = " & P_Db_Fld & ".mno Where Ltrim(Rtrim(" & MastFld & ".Mno)) = '" & mlMno & "'"
                    rsexp.Open(MnoItm, con1, ADODB.CursorTypeEnum.adOpenStatic)
                    subrecCnt = rsexp.RecordCount

                    If subrecCnt > 0 Then
                        While rsexp.EOF = False
                            ptycode = rsexp.Fields("Pcode").Value
                            Call Sk_CheckExportParty(ptycode, P_Db, P_Db1, Con, con1, P_Tdb)
                            rsexp.MoveNext()
                        End While
                    End If
                    ' rsexp is reopened for every new record, so it must be closed here before the
                    ' next Open.
                    If Not rsexp Is Nothing Then
                        rsexp.Close()
                    End If

                End If

                lblprg = UCase(P_Name) & " : " & rsvstmd.Fields("Mno").Value
                ' A result from Sk_SetProgress above zero is treated as the user cancelling.
                prgCancel = Sk_SetProgress(lblprg, maxpro, cnt, True)
                If Val(prgCancel) > 0 Then
                    ' On cancel, the rows for every number collected in MnoCan are deleted from
                    ' the master, detail and, when P_Adj is set, Adjustvalue tables. Then the
                    ' window is closed and the function exits without a count.
                    If Trim(MnoCan) <> "" Then
                        P_Db.Execute("Delete * From " & MastFld & " Where Ltrim(Rtrim(Mno)) In (" & MnoCan & ")")
                        P_Db.Execute("Delete * From " & P_Db_Fld & " Where Ltrim(Rtrim(Mno)) In (" & MnoCan & ")")
                        If P_Adj = True Then
                            P_Db.Execute("Delete * From Adjustvalue Where Fromno In (" & MnoCan & ") And Type In (" & CanQ & ")")
                        End If
                    End If
                    If Not rsvstmd Is Nothing Then
                        rsvstmd.Close()
                    End If
                    Call Sk_HideProgressWnd()
                    P_Cancel = True
                    Exit Function
                End If

                rsvstmd.MoveNext()
            End While
            Call Sk_HideProgressWnd()
        End If

        If Not rsvstmd Is Nothing Then
            rsvstmd.Close()
        End If
        ' Only records copied in this call are counted. Numbers that already existed are skipped
        ' and not counted.
        Sk_ExportMVJ = flag_cnt
        subrecCnt = 0
        flag_cnt = 0
        MnoCan = Nothing
        receditcnt = 0
        ptycode = 0
        mlMno = Nothing
        mytitle = Nothing
        Mno_cnt = 0
        VrdSame = Nothing
        VrSame = Nothing
        CanQ = Nothing
        P_Db_Fld = Nothing
        MastFld = Nothing
        rsexp = Nothing
        rsvstmd = Nothing
        prgCancel = 0
        lblprg = Nothing
        maxpro = 0
        cnt = 0
        Exit Function
Err:
        Dim st As New StackTrace(Err.GetException, True)
        ' The last eight characters of the stack trace text are kept as the location tag for the
        ' log.
        Dim line As String = Right(st.ToString, 8)
        Dim currentFunction As String = ""
        ' Each pass overwrites the name, so the name from the last frame is the one logged.
        For Each frame As StackFrame In st.GetFrames
            currentFunction = frame.GetMethod.Name & vbCrLf
        Next
        ' Lock and update-conflict errors are logged. The thread then waits two seconds and Resume
        ' retries the same statement, with no limit on retries.
        If Err.Description.Contains("currently locked") Or Err.Description.Contains("Could not update") Then
            My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\operation\errorlog\ModExportDataSaveErr.txt", "  LN: -" & line & Err.Number.ToString & " -Run Time Ex:(" & Err.Description & ") Fun:" & currentFunction & vbCrLf, True) 'Add text to file
            Threading.Thread.Sleep(2000)
            Resume
        End If
        ' Any other error is logged and Resume Next goes on with the following statement.
        My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\operation\errorlog\ModExportDataSaveErr.txt", "  LN: -" & line & Err.Number.ToString & " -Run Time Ex:(" & Err.Description & ") Fun:" & currentFunction & vbCrLf, True) 'Add text to file
        Resume Next
    End Function

End Module
