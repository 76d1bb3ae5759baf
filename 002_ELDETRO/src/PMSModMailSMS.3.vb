' Seeds the smsmessagetextsetting table with one row per transaction kind under p_type 1, and
' fills combo boxes on two mail/SMS setting forms from that table and from mailtextsetting. The
' seeding function checks each type and transaction pair and inserts it only when no matching row
' exists, so it can run any number of times without adding duplicates. The list-filling functions
' read whatever rows exist when they run, so seeded names appear in the lists only after
' rKSmsmessagetextsetting has run. All of them share the global connection G_Con. The seeding
' function logs errors to a file and retries lock errors, while the list fillers skip errors
' silently.
Imports Microsoft.Office.Interop
Imports ADODB.DataTypeEnum
Imports ELDETRO.PMSModule
Imports ADODB


Partial Module PMSModMailSMS
    ''' <summary>
    ''' Runs the same check-then-insert step for 18 fixed pairs, 17 with type 'Entry' and one
    ''' 'Outstanding'/'Sale'. The inserted row sets only type, transactions and p_type, so any other
    ''' columns take whatever the table gives them by default. No value is returned explicitly.
    ''' </summary>
    Public Function rKSmsmessagetextsetting()
        ' Any failure jumps to FunctErr, which either retries the failing statement or continues
        ' with the one after it. So one bad pair does not stop the remaining pairs from being
        ' checked.
        On Error GoTo FunctErr
        Dim rsTmp As New ADODB.Recordset
        Dim MRecCount As Integer
        Dim strSQL As String = String.Empty
        strSQL = ""
        strSQL = "Select * from smsmessagetextsetting where  type='Entry' And transactions='Letter Master' And p_type=1"
        ' A static cursor is used because it reports a true RecordCount, which the zero test below
        ' relies on. A forward-only cursor would report -1, and the insert would then never run.
        rsTmp.Open(strSQL, G_Con, ADODB.CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
        MRecCount = rsTmp.RecordCount
        ' Only a count of exactly zero triggers the insert. If a pair already has two or more
        ' rows, nothing is added and nothing is removed.
        If MRecCount = 0 Then
            strSQL = "insert into smsmessagetextsetting(type,transactions,p_type) values('Entry','Letter Master',1)"
            G_Con.Execute(strSQL)
        End If
        ' The recordset object is reused for every pair, so it must be closed before the next
        ' Open. ADO raises an error when Open is called on a recordset that is already open.
        If Not rsTmp Is Nothing Then rsTmp.Close()
        strSQL = ""
        strSQL = "Select * from smsmessagetextsetting where  type='Entry' And transactions='Sale' And p_type=1"
        rsTmp.Open(strSQL, G_Con, ADODB.CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
        MRecCount = rsTmp.RecordCount
        If MRecCount = 0 Then
            strSQL = "insert into smsmessagetextsetting(type,transactions,p_type) values('Entry','Sale',1)"
            G_Con.Execute(strSQL)
        End If
        If Not rsTmp Is Nothing Then rsTmp.Close()
        strSQL = ""
        strSQL = "Select * from smsmessagetextsetting where  type='Entry' And transactions='Purchase' And p_type=1"
        rsTmp.Open(strSQL, G_Con, ADODB.CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
        MRecCount = rsTmp.RecordCount
        If MRecCount = 0 Then
            strSQL = "insert into smsmessagetextsetting(type,transactions,p_type) values('Entry','Purchase',1)"
            G_Con.Execute(strSQL)
        End If
        If Not rsTmp Is Nothing Then rsTmp.Close()
        strSQL = ""
        strSQL = "Select * from smsmessagetextsetting where  type='Entry' And transactions='Transfer Out' And p_type=1"
        rsTmp.Open(strSQL, G_Con, ADODB.CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
        MRecCount = rsTmp.RecordCount
        If MRecCount = 0 Then
            strSQL = "insert into smsmessagetextsetting(type,transactions,p_type) values('Entry','Transfer Out',1)"
            G_Con.Execute(strSQL)
        End If
        If Not rsTmp Is Nothing Then rsTmp.Close()
        strSQL = ""
        strSQL = "Select * from smsmessagetextsetting where  type='Entry' And transactions='Transfer In' And p_type=1"
        rsTmp.Open(strSQL, G_Con, ADODB.CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
        MRecCount = rsTmp.RecordCount
        If MRecCount = 0 Then
            strSQL = "insert into smsmessagetextsetting(type,transactions,p_type) values('Entry','Transfer In',1)"
            G_Con.Execute(strSQL)
        End If
        If Not rsTmp Is Nothing Then rsTmp.Close()
        strSQL = ""
        strSQL = "Select * from smsmessagetextsetting where  type='Entry' And transactions='Credit Note' And p_type=1"
        rsTmp.Open(strSQL, G_Con, ADODB.CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
        MRecCount = rsTmp.RecordCount
        If MRecCount = 0 Then
            strSQL = "insert into smsmessagetextsetting(type,transactions,p_type) values('Entry','Credit Note',1)"
            G_Con.Execute(strSQL)
        End If
        If Not rsTmp Is Nothing Then rsTmp.Close()
        strSQL = ""
        strSQL = "Select * from smsmessagetextsetting where  type='Entry' And transactions='Debit Note' And p_type=1"
        rsTmp.Open(strSQL, G_Con, ADODB.CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
        MRecCount = rsTmp.RecordCount
        If MRecCount = 0 Then
            strSQL = "insert into smsmessagetextsetting(type,transactions,p_type) values('Entry','Debit Note',1)"
            G_Con.Execute(strSQL)
        End If
        If Not rsTmp Is Nothing Then rsTmp.Close()
        strSQL = ""
        strSQL = "Select * from smsmessagetextsetting where  type='Entry' And transactions='Money Receipt' And p_type=1"
        rsTmp.Open(strSQL, G_Con, ADODB.CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
        MRecCount = rsTmp.RecordCount
        If MRecCount = 0 Then
            strSQL = "insert into smsmessagetextsetting(type,transactions,p_type) values('Entry','Money Receipt',1)"
            G_Con.Execute(strSQL)
        End If
        If Not rsTmp Is Nothing Then rsTmp.Close()
        strSQL = ""
        ' This is the only pair seeded with type 'Outstanding'. Its transactions value 'Sale' also
        ' appears in the 'Entry' row above, so the table ends up with two rows named Sale under
        ' p_type 1.
        strSQL = "Select * from smsmessagetextsetting where  type='Outstanding' And transactions='Sale' And p_type=1"
        rsTmp.Open(strSQL, G_Con, ADODB.CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
        MRecCount = rsTmp.RecordCount
        If MRecCount = 0 Then
            strSQL = "insert into smsmessagetextsetting(type,transactions,p_type) values('Outstanding','Sale',1)"
            G_Con.Execute(strSQL)
        End If
        If Not rsTmp Is Nothing Then rsTmp.Close()
        strSQL = ""
        strSQL = "Select * from smsmessagetextsetting where  type='Entry' And transactions='Voucher' And p_type=1"
        rsTmp.Open(strSQL, G_Con, ADODB.CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
        MRecCount = rsTmp.RecordCount
        If MRecCount = 0 Then
            strSQL = "insert into smsmessagetextsetting(type,transactions,p_type) values('Entry','Voucher',1)"
            G_Con.Execute(strSQL)
        End If
        If Not rsTmp Is Nothing Then rsTmp.Close()
        strSQL = ""
        strSQL = "Select * from smsmessagetextsetting where  type='Entry' And transactions='SaleImpExp' And p_type=1"
        rsTmp.Open(strSQL, G_Con, ADODB.CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
        MRecCount = rsTmp.RecordCount
        If MRecCount = 0 Then
            strSQL = "insert into smsmessagetextsetting(type,transactions,p_type) values('Entry','SaleImpExp',1)"
            G_Con.Execute(strSQL)
        End If
        If Not rsTmp Is Nothing Then rsTmp.Close()
        strSQL = ""
        strSQL = "Select * from smsmessagetextsetting where  type='Entry' And transactions='DWM REPORT' And p_type=1"
        rsTmp.Open(strSQL, G_Con, ADODB.CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
        MRecCount = rsTmp.RecordCount
        If MRecCount = 0 Then
            strSQL = "insert into smsmessagetextsetting(type,transactions,p_type) values('Entry','DWM REPORT',1)"
            G_Con.Execute(strSQL)
        End If
        If Not rsTmp Is Nothing Then rsTmp.Close()
        strSQL = ""
        strSQL = "Select * from smsmessagetextsetting where  type='Entry' And transactions='Test' And p_type=1"
        rsTmp.Open(strSQL, G_Con, ADODB.CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
        MRecCount = rsTmp.RecordCount
        If MRecCount = 0 Then
            strSQL = "insert into smsmessagetextsetting(type,transactions,p_type) values('Entry','Test',1)"
            G_Con.Execute(strSQL)
        End If
        If Not rsTmp Is Nothing Then rsTmp.Close()

        strSQL = ""
        strSQL = "Select * from smsmessagetextsetting where  type='Entry' And transactions='LRDISPATCH' And p_type=1"
        rsTmp.Open(strSQL, G_Con, ADODB.CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
        MRecCount = rsTmp.RecordCount
        If MRecCount = 0 Then
            strSQL = "insert into smsmessagetextsetting(type,transactions,p_type) values('Entry','LRDISPATCH',1)"
            G_Con.Execute(strSQL)
        End If
        If Not rsTmp Is Nothing Then rsTmp.Close()
        strSQL = ""
        strSQL = "Select * from smsmessagetextsetting where  type='Entry' And transactions='EMI Entry' And p_type=1"
        rsTmp.Open(strSQL, G_Con, ADODB.CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
        MRecCount = rsTmp.RecordCount
        If MRecCount = 0 Then
            strSQL = "insert into smsmessagetextsetting(type,transactions,p_type) values('Entry','EMI Entry',1)"
            G_Con.Execute(strSQL)
        End If
        If Not rsTmp Is Nothing Then rsTmp.Close()


        strSQL = ""
        strSQL = "Select * from smsmessagetextsetting where  type='Entry' And transactions='EMI Alert' And p_type=1"
        rsTmp.Open(strSQL, G_Con, ADODB.CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
        MRecCount = rsTmp.RecordCount
        If MRecCount = 0 Then
            strSQL = "insert into smsmessagetextsetting(type,transactions,p_type) values('Entry','EMI Alert',1)"
            G_Con.Execute(strSQL)
        End If
        If Not rsTmp Is Nothing Then rsTmp.Close()


        strSQL = ""
        strSQL = "Select * from smsmessagetextsetting where  type='Entry' And transactions='Quotation' And p_type=1"
        rsTmp.Open(strSQL, G_Con, ADODB.CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
        MRecCount = rsTmp.RecordCount
        If MRecCount = 0 Then
            strSQL = "insert into smsmessagetextsetting(type,transactions,p_type) values('Entry','Quotation',1)"
            G_Con.Execute(strSQL)
        End If
        If Not rsTmp Is Nothing Then rsTmp.Close()

        strSQL = ""
        strSQL = "Select * from smsmessagetextsetting where  type='Entry' And transactions='Pack' And p_type=1"
        rsTmp.Open(strSQL, G_Con, ADODB.CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
        MRecCount = rsTmp.RecordCount
        If MRecCount = 0 Then
            strSQL = "insert into smsmessagetextsetting(type,transactions,p_type) values('Entry','Pack',1)"
            G_Con.Execute(strSQL)
        End If
        If Not rsTmp Is Nothing Then rsTmp.Close()

        ' Drops the recordset reference and resets the locals after the last pair has been closed.
        rsTmp = Nothing : MRecCount = 0 : strSQL = Nothing

        ' Keeps the normal path from falling through into the error handler below.
        Exit Function
FunctErr:
        ' Passing True asks for file and line details in the trace. The last eight characters of
        ' its text are then kept as the line marker written after "LN:".
        Dim stTrace As Object = New StackTrace(Err.GetException(), True) 'second parameter true for source info
        Dim stLine As String = Microsoft.VisualBasic.Right(stTrace.ToString, 8)
        Dim strFun As String = ""

        ' strFun is reassigned on each pass, not appended to, so only the name of the method in
        ' the last frame survives the loop.
        For Each sf As StackFrame In stTrace.GetFrames()
            strFun = sf.GetMethod.Name + vbCrLf
        Next
        ' Lock and update-conflict errors are treated as temporary. The handler logs the error,
        ' waits two seconds, then Resume re-runs the same statement. There is no retry limit, so
        ' the function keeps waiting until that statement succeeds.
        If Err.Description.Contains("currently locked") Or Err.Description.Contains("Could Not update") Then
            ' WriteAllText is called with append set to False, so the log file is overwritten each
            ' time and holds only the latest error.
            My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\operation\errorlog\MailSmsSettingSaveErr.txt", "  LN: -" & stLine & Err.Number.ToString & " -Run Time Ex:(" & Err.Description & ")" & " Fun:" & strFun & vbCrLf, False)
            System.Threading.Thread.Sleep(2000)
            Resume
        End If
        ' Any other error is logged the same way. Resume Next then skips the failing statement,
        ' so, for example, a failed insert is dropped and the next pair is still checked.
        My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\operation\errorlog\MailSmsSettingSaveErr.txt", "  LN: -" & stLine & Err.Number.ToString & " -Run Time Ex:(" & Err.Description & ")" & " Fun:" & strFun & vbCrLf, False)
        Resume Next
    End Function
    ''' <summary>
    ''' Fills invoicetypeComboBox on PmsFrmMailSms with the distinct p_type 1 transaction names plus
    ''' 'Outstanding', sorted by name. UNION removes duplicates, so 'Sale' appears once even though
    ''' two seeded rows carry it.
    ''' </summary>
    Public Function mkm_mailsetting()
        On Error Resume Next
        Dim rsTmp As ADODB.Recordset
        Dim FTCNT As Integer
        Dim strSQL As String = String.Empty
        With PmsFrmMailSms
            rsTmp = New ADODB.Recordset
            ' The literal 'Outstanding' is selected from the same table, so it appears only if the
            ' table has at least one row. An empty table yields an empty list.
            strSQL = "Select transactions From smsmessagetextsetting Where p_type =1 " & _
            " union select 'Outstanding' as transactions from smsmessagetextsetting " & _
            " order by transactions"
            ' A static cursor again gives a real RecordCount for the guard below.
            rsTmp.Open(strSQL, G_Con, ADODB.CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
            FTCNT = rsTmp.RecordCount
            ' The list is cleared before the count is tested. If Open fails, Resume Next skips the
            ' RecordCount assignment, FTCNT stays 0, and the combo box is left empty.
            .invoicetypeComboBox.Items.Clear()
            If FTCNT > 0 Then
                Do While Not rsTmp.EOF()
                    .invoicetypeComboBox.Items.Add(rsTmp.Fields("transactions").Value)
                    rsTmp.MoveNext()
                Loop
            End If
        End With
        FTCNT = Nothing : rsTmp = Nothing
    End Function

    ''' <summary>
    ''' Same query and steps as mkm_mailsetting, but it fills invoicetypeComboBox on
    ''' JK_FormEmailSetting. Both forms therefore show the same list when they are filled from the
    ''' same table contents.
    ''' </summary>
    Public Function JK_mailsetting()
        On Error Resume Next
        Dim rsTmp As ADODB.Recordset
        Dim FTCNT As Integer
        Dim strSQL As String = String.Empty
        With JK_FormEmailSetting
            rsTmp = New ADODB.Recordset
            strSQL = "Select transactions From smsmessagetextsetting Where p_type =1 " & _
            " union select 'Outstanding' as transactions from smsmessagetextsetting " & _
            " order by transactions"
            ' Errors here are skipped as in mkm_mailsetting, so a failed Open leaves this combo
            ' box cleared and empty.
            rsTmp.Open(strSQL, G_Con, ADODB.CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
            FTCNT = rsTmp.RecordCount
            .invoicetypeComboBox.Items.Clear()
            If FTCNT > 0 Then
                Do While Not rsTmp.EOF()
                    .invoicetypeComboBox.Items.Add(rsTmp.Fields("transactions").Value)
                    rsTmp.MoveNext()
                Loop
            End If
        End With
        FTCNT = Nothing : rsTmp = Nothing
    End Function

    ''' <summary>
    ''' Fills invoicetypeComboBox3 on JK_FormEmailSetting from mailtextsetting rows with p_type 3,
    ''' ordered by the transaction column. This reads a different table and column name from the two
    ''' functions above.
    ''' </summary>
    Public Function JK_mailsettingForReport()
        On Error Resume Next
        Dim rsTmp As ADODB.Recordset
        Dim FTCNT As Integer
        Dim strSQL As String = String.Empty
        With JK_FormEmailSetting
            rsTmp = New ADODB.Recordset
            strSQL = "Select transaction From mailtextsetting Where p_type =3 " & _
            " order by transaction"
            rsTmp.Open(strSQL, G_Con, ADODB.CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
            FTCNT = rsTmp.RecordCount
            ' Clearing happens before the guard, so any earlier items are removed even when the
            ' query returns nothing.
            .invoicetypeComboBox3.Items.Clear()
            If FTCNT > 0 Then
                ' A blank first entry is added only when rows exist. For example, three rows give
                ' four items with the first one empty, while zero rows give no items at all, not
                ' even the blank.
                .invoicetypeComboBox3.Items.Add("")
                Do While Not rsTmp.EOF()
                    .invoicetypeComboBox3.Items.Add(rsTmp.Fields("transaction").Value)
                    rsTmp.MoveNext()
                Loop
            End If
        End With
        ' Resets the count and drops the recordset reference, as the other list fillers do.
        FTCNT = Nothing : rsTmp = Nothing
    End Function

End Module
