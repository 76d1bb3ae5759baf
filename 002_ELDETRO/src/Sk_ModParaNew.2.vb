' Saves the settings from the Sk_FrmParaNew form into the Parameter2 table. Each setting is one
' row, keyed by the name in fieldName1, with its value in FieldValue1, FiledValue2 or FIELDVALUE3.
' The single method reads each check box, combo box and text box straight off the form and turns
' it into a number or a trimmed text. For each key it counts the rows whose upper-cased fieldName1
' equals the key: with none it inserts a row, otherwise it updates every matching row. Inserts and
' updates all run on one OleDb connection that is opened at the start and closed at the end, with
' no transaction, so a failure partway leaves the earlier keys already saved.
Partial Module SK_ModParaNew
    ''' <summary>
    ''' Takes no arguments and returns nothing; every input is read from controls on Sk_FrmParaNew,
    ''' so the form must hold the values to save before this runs. The body is a long run of
    ''' independent upserts in a fixed order. Each one chooses a value, counts the rows under its
    ''' key and then writes an insert or an update. No block reads what an earlier block wrote, so
    ''' blocks can be reordered or added without affecting the others.
    ''' </summary>
    Public Sub WriteParameter2New_Net()
        ' Holds the rows returned by each lookup. Only Rows.Count is read from it, and only to
        ' choose between insert and update; the column values it returns are never examined.
        Dim dtTemp As New DataTable
        ' Row count from the latest lookup. Zero sends the block to its insert. Any larger value,
        ' including 2 or more when duplicate keys exist, sends it to an update whose WHERE clause
        ' touches every matching row.
        Dim intRecordCnt As Integer
        ' Lookup SQL for the current key. It is handed to pmsFillDataTable together with the
        ' connection string ADOStrcnn rather than run on Cn, except in the last block, which
        ' counts rows on Cn directly.
        Dim strQuery As String = String.Empty
        ' Insert or update statement for the current key. Numbers and codes are concatenated in as
        ' literals; the few free-text values go in through a single positional '?' parameter.
        Dim StrSql As String = String.Empty
        ' One connection, built from ADOStrcnn, carries every insert and update in this method. It
        ' is opened once below and closed only after the last setting, so every statement shares
        ' this one open connection.
        Dim Cn As New OleDb.OleDbConnection(ADOStrcnn)
        ' Replaced with a new command for each statement, so a parameter added for one key is
        ' never present when the next key's SQL runs.
        Dim Cmd As New OleDb.OleDbCommand

        ' Opening here, before any setting is read, means a bad connection string or an
        ' unreachable database fails before anything in Parameter2 changes.
        Cn.Open()

        ' ALLOWADMINAPP is stored as 1 in FieldValue1 when ChkAllowAdminApp is ticked and 0 when
        ' it is cleared. Both branches run the same lookup and differ only in the literal they
        ' write. The row is therefore created on the first save even when the box is cleared, so a
        ' reader can tell a saved 0 from a key that was never saved.
        If Sk_FrmParaNew.ChkAllowedAddMinApp.Checked = True Then
            ' Ucase on the stored name makes the match ignore case. A row saved as 'AllowAdminApp'
            ' is still found and updated instead of being inserted a second time, because the key
            ' literal is already upper case.
            strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='ALLOWADMINAPP'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            ' Worked example: on a table with no ALLOWADMINAPP row the count is 0 and the insert
            ' below runs; on the next save the count is 1 and the update runs instead, leaving one
            ' row.
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' Sets only fieldName1 and FieldValue1. Any other column of the new row gets
                ' whatever default the table defines, which matters to readers that also look at
                ' FiledValue2 or FIELDVALUE3.
                StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('ALLOWADMINAPP',1)"
            Else
                ' The WHERE clause matches every row that carries this key in any casing, so if
                ' duplicates exist they all receive 1 together.
                StrSql = "Update Parameter2 set FieldValue1=1 where  Ucase(fieldName1)='ALLOWADMINAPP'"
            End If
            ' Built on Cn, the connection opened at the top, and not on the connection string the
            ' lookup used.
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            ' Runs at once with no enclosing transaction. If it throws, the keys written above
            ' stay written and no later key in this method is attempted.
            Cmd.ExecuteNonQuery()
        Else
            ' Repeats the ticked branch's lookup. The choice between 0 and 1 has already been made
            ' by the If above, before any row is counted.
            strQuery = "Select * From Parameter2 Where ucase(fieldName1) ='ALLOWADMINAPP'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' Writes 0 so that a cleared box leaves a row behind. This branch spells the
                ' column FieldName1 where the ticked branch spells it fieldName1; both spellings
                ' must name the same column for the two branches to agree.
                StrSql = "Insert Into Parameter2(FieldName1,FieldValue1) Values('ALLOWADMINAPP',0)"
            Else
                ' Turning the box off overwrites a stored 1 with 0 in place; the row itself is
                ' never deleted.
                StrSql = "Update Parameter2 set FieldValue1=0 where Ucase(fieldName1)='ALLOWADMINAPP'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        End If

        ' Starts the next setting with fresh objects. Both are overwritten again before they are
        ' read, so nothing from the ALLOWADMINAPP block reaches this one.
        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' ALLOWAPP follows the same rule, taking 1 or 0 from ChkAllowOrderApp and keeping it in
        ' FieldValue1.
        If Sk_FrmParaNew.ChkAllowOrderApp.Checked = True Then
            strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='ALLOWAPP'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            ' A count of 0 inserts the row, so simply saving the form creates any flag key that is
            ' missing from the table.
            If intRecordCnt = 0 Then
                StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('ALLOWAPP',1)"
            Else
                ' With the key already present, only FieldValue1 is overwritten; other columns of
                ' that row keep their current contents.
                StrSql = "Update Parameter2 set FieldValue1=1 where  Ucase(fieldName1)='ALLOWAPP'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        Else
            strQuery = "Select * From Parameter2 Where ucase(fieldName1) ='ALLOWAPP'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' The cleared state is stored as an explicit 0 row, not as an absent key.
                StrSql = "Insert Into Parameter2(FieldName1,FieldValue1) Values('ALLOWAPP',0)"
            Else
                StrSql = "Update Parameter2 set FieldValue1=0 where Ucase(fieldName1)='ALLOWAPP'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        End If

        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' ALLOWECOM stores 1 in FieldValue1 when ChkAllowECom is ticked and 0 when it is cleared,
        ' inserting the row on first save.
        If Sk_FrmParaNew.ChkAllowECom.Checked = True Then
            strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='ALLOWECOM'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('ALLOWECOM',1)"
            Else
                ' Overwrites FieldValue1 on every row whose upper-cased name is ALLOWECOM.
                StrSql = "Update Parameter2 set FieldValue1=1 where  Ucase(fieldName1)='ALLOWECOM'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        Else
            strQuery = "Select * From Parameter2 Where ucase(fieldName1) ='ALLOWECOM'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                StrSql = "Insert Into Parameter2(FieldName1,FieldValue1) Values('ALLOWECOM',0)"
            Else
                ' Clearing the box rewrites the stored value as 0; the row remains for later saves
                ' to update.
                StrSql = "Update Parameter2 set FieldValue1=0 where Ucase(fieldName1)='ALLOWECOM'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        End If

        ' AUTOSYNCTIME has no check box. It is written on every save from TxtAutosyncTime, so the
        ' lookup below runs unconditionally instead of inside an If.
        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='AUTOSYNCTIME'"
        dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
        intRecordCnt = dtTemp.Rows.Count
        If intRecordCnt = 0 Then
            ' Val reads the leading numeric part of the text and yields 0 for empty or non-numeric
            ' input. For example '15' stores 15, '15 min' stores 15 and a blank box stores 0. The
            ' number is concatenated into the SQL as a literal.
            StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('AUTOSYNCTIME'," & Val(Sk_FrmParaNew.TxtAutosyncTime.Text) & ")"
        Else
            ' The update path applies the same Val conversion, so for any given text the insert
            ' and the update store the same number.
            StrSql = "Update Parameter2 Set FieldValue1=" & Val(Sk_FrmParaNew.TxtAutosyncTime.Text) & " where  Ucase(fieldName1)='AUTOSYNCTIME'"
        End If
        Cmd = New OleDb.OleDbCommand(StrSql, Cn)
        ' Runs on Cn like every other write in this method.
        Cmd.ExecuteNonQuery()

        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' USEMULTIWINDOW takes 1 or 0 from ChkUseMultiWindow into FieldValue1 under the same
        ' count-then-insert-or-update rule.
        If Sk_FrmParaNew.ChkUseMultiWindow.Checked = True Then
            strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='USEMULTIWINDOW'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' The first save with the box ticked creates the row with 1.
                StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('USEMULTIWINDOW',1)"
            Else
                StrSql = "Update Parameter2 set FieldValue1=1 where  Ucase(fieldName1)='USEMULTIWINDOW'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        Else
            strQuery = "Select * From Parameter2 Where ucase(fieldName1) ='USEMULTIWINDOW'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                StrSql = "Insert Into Parameter2(FieldName1,FieldValue1) Values('USEMULTIWINDOW',0)"
            Else
                ' A cleared box stores 0 through the update when the row already exists.
                StrSql = "Update Parameter2 set FieldValue1=0 where Ucase(fieldName1)='USEMULTIWINDOW'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        End If

        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' USESMS stores 1 when ChkUseSms is ticked and 0 otherwise, always in FieldValue1.
        If Sk_FrmParaNew.ChkUseSms.Checked = True Then
            strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='USESMS'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' When no USESMS row exists in any casing, one is added with the value 1.
                StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('USESMS',1)"
            Else
                StrSql = "Update Parameter2 set FieldValue1=1 where  Ucase(fieldName1)='USESMS'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        Else
            strQuery = "Select * From Parameter2 Where ucase(fieldName1) ='USESMS'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                StrSql = "Insert Into Parameter2(FieldName1,FieldValue1) Values('USESMS',0)"
            Else
                ' With an existing row, a cleared box turns its FieldValue1 to 0 without touching
                ' other columns.
                StrSql = "Update Parameter2 set FieldValue1=0 where Ucase(fieldName1)='USESMS'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        End If

        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' USEMAIL mirrors ChkUseMail as 1 or 0 in FieldValue1.
        If Sk_FrmParaNew.ChkUseMail.Checked = True Then
            strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='USEMAIL'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('USEMAIL',1)"
            Else
                ' Updates every USEMAIL row, so duplicates stay consistent with one another.
                StrSql = "Update Parameter2 set FieldValue1=1 where  Ucase(fieldName1)='USEMAIL'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        Else
            strQuery = "Select * From Parameter2 Where ucase(fieldName1) ='USEMAIL'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                StrSql = "Insert Into Parameter2(FieldName1,FieldValue1) Values('USEMAIL',0)"
            Else
                ' Stores 0 when the box is cleared.
                StrSql = "Update Parameter2 set FieldValue1=0 where Ucase(fieldName1)='USEMAIL'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        End If

        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' USEIEMAIL is a separate key from USEMAIL and takes its own 1 or 0 from ChkUseIeMail.
        If Sk_FrmParaNew.ChkUseIeMail.Checked = True Then
            strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='USEIEMAIL'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' The insert runs only when the count above is exactly 0.
                StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('USEIEMAIL',1)"
            Else
                StrSql = "Update Parameter2 set FieldValue1=1 where  Ucase(fieldName1)='USEIEMAIL'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        Else
            strQuery = "Select * From Parameter2 Where ucase(fieldName1) ='USEIEMAIL'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                StrSql = "Insert Into Parameter2(FieldName1,FieldValue1) Values('USEIEMAIL',0)"
            Else
                ' The update runs for a count of 1 or more.
                StrSql = "Update Parameter2 set FieldValue1=0 where Ucase(fieldName1)='USEIEMAIL'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        End If

        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' SHOWSALEOTHERINFO holds 1 or 0 from ChkShowSaleOtherInfo in FieldValue1.
        If Sk_FrmParaNew.ChkShowSaleOtherInfo.Checked = True Then
            strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='SHOWSALEOTHERINFO'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' The new row carries only the key and the flag.
                StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('SHOWSALEOTHERINFO',1)"
            Else
                StrSql = "Update Parameter2 set FieldValue1=1 where  Ucase(fieldName1)='SHOWSALEOTHERINFO'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        Else
            strQuery = "Select * From Parameter2 Where ucase(fieldName1) ='SHOWSALEOTHERINFO'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                StrSql = "Insert Into Parameter2(FieldName1,FieldValue1) Values('SHOWSALEOTHERINFO',0)"
            Else
                ' A stored 1 becomes 0 when the box is cleared.
                StrSql = "Update Parameter2 set FieldValue1=0 where Ucase(fieldName1)='SHOWSALEOTHERINFO'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        End If

        ' Fresh objects before FREQUENTMENUMAX, which has no check box and is written on every
        ' save.
        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' FREQUENTMENUMAX differs from the other numeric settings: its value goes into
        ' FiledValue2, and neither branch writes FieldValue1, so readers of this key must look in
        ' FiledValue2.
        strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='FREQUENTMENUMAX'"
        dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
        intRecordCnt = dtTemp.Rows.Count
        If intRecordCnt = 0 Then
            ' Val of TxtFrequentMenuMax is inserted as a literal; for example '10' stores 10, '10
            ' items' stores 10 and 'abc' stores 0.
            StrSql = "Insert Into Parameter2(fieldName1,FiledValue2) Values('FREQUENTMENUMAX'," & Val(Sk_FrmParaNew.TxtFrequentMenuMax.Text) & ")"
        Else
            ' The update sets only FiledValue2; whatever FieldValue1 holds for this key is left as
            ' it was.
            StrSql = "Update Parameter2 Set FiledValue2=" & Val(Sk_FrmParaNew.TxtFrequentMenuMax.Text) & " where  Ucase(fieldName1)='FREQUENTMENUMAX'"
        End If
        Cmd = New OleDb.OleDbCommand(StrSql, Cn)
        Cmd.ExecuteNonQuery()

        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' PARTYNAMELENGTH keeps two values: the flag from ChkPartyNameLength in FieldValue1 and
        ' the trimmed text of TxtPartyNameLength in FiledValue2. The text is written in both
        ' branches, so a length typed while the box is cleared is still saved.
        If Sk_FrmParaNew.ChkPartyNameLength.Checked = True Then
            strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='PARTYNAMELENGTH'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' The '?' is a positional OleDb placeholder. The one parameter added below fills
                ' it by order, and the name passed to AddWithValue plays no part in the matching.
                StrSql = "Insert Into Parameter2(fieldName1,FieldValue1,FiledValue2) Values('PARTYNAMELENGTH',1,?)"
            Else
                ' The flag is a literal in the SQL and the text comes from the parameter, so one
                ' statement updates both columns together.
                StrSql = "Update Parameter2 Set FieldValue1=1, FiledValue2=? where  Ucase(fieldName1)='PARTYNAMELENGTH'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            ' Bound as the trimmed string rather than converted with Val. Thus ' 30 ' is stored as
            ' '30', and text that is not a number is stored exactly as typed apart from the outer
            ' spaces.
            Cmd.Parameters.AddWithValue("?", Sk_FrmParaNew.TxtPartyNameLength.Text.Trim)
            Cmd.ExecuteNonQuery()
        Else
            strQuery = "Select * From Parameter2 Where ucase(fieldName1) ='PARTYNAMELENGTH'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' The cleared branch inserts 0 for the flag but still saves the typed length text.
                StrSql = "Insert Into Parameter2(fieldName1,FieldValue1,FiledValue2) Values('PARTYNAMELENGTH',0,?)"
            Else
                StrSql = "Update Parameter2 Set FieldValue1=0, FiledValue2=? where  Ucase(fieldName1)='PARTYNAMELENGTH'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            ' Binds the same trimmed text as the ticked branch, so toggling the box never discards
            ' the length.
            Cmd.Parameters.AddWithValue("?", Sk_FrmParaNew.TxtPartyNameLength.Text.Trim)
            Cmd.ExecuteNonQuery()
        End If

        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' CHECKMAXINVOFPARTY turns the combo text into a code: 'AFTER ALERT MESSAGE' gives 1,
        ' 'ALERT MESSAGE AND STOP' gives 2, and any other text gives 0.
        Dim intCheckMaxInvOfParty As Integer
        ' UCase and Trim make the match ignore case and surrounding spaces, so ' after alert
        ' message ' still yields 1, while an empty or unlisted text falls through to 0.
        If UCase(Sk_FrmParaNew.CmbCheckMaxInvOfParty.Text.Trim) = "AFTER ALERT MESSAGE" Then
            intCheckMaxInvOfParty = 1
        ElseIf UCase(Sk_FrmParaNew.CmbCheckMaxInvOfParty.Text.Trim) = "ALERT MESSAGE AND STOP" Then
            intCheckMaxInvOfParty = 2
        Else
            ' The fallback 0 also covers a combo whose text was cleared.
            intCheckMaxInvOfParty = 0
        End If
        ' The lookup does not depend on the chosen code, so it runs once after the mapping.
        strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='CHECKMAXINVOFPARTY'"
        dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
        intRecordCnt = dtTemp.Rows.Count
        If intRecordCnt = 0 Then
            ' Combines both ways of passing values. The code is concatenated as a literal into
            ' FieldValue1, for example 2 for 'ALERT MESSAGE AND STOP', while the trimmed text of
            ' TxtCheckMaxInvOfParty is bound to the single '?' for FiledValue2.
            StrSql = "Insert Into Parameter2(fieldName1,FieldValue1,FiledValue2) Values('CHECKMAXINVOFPARTY'," & intCheckMaxInvOfParty & ",?)"
        Else
            ' The update writes the same pair of columns as the insert, keeping the code and the
            ' text in step.
            StrSql = "Update Parameter2 Set FieldValue1=" & intCheckMaxInvOfParty & ",FiledValue2=? where  Ucase(fieldName1)='CHECKMAXINVOFPARTY'"
        End If
        Cmd = New OleDb.OleDbCommand(StrSql, Cn)
        ' Exactly one parameter is added, matching the one placeholder in whichever statement was
        ' chosen above.
        Cmd.Parameters.AddWithValue("?", Sk_FrmParaNew.TxtCheckMaxInvOfParty.Text.Trim)
        Cmd.ExecuteNonQuery()

        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' SCHEME stores -1 when ChkScheme is ticked, not the 1 most flags here use, and 0 when it
        ' is cleared. Code reading SCHEME must treat -1 as on.
        If Sk_FrmParaNew.ChkScheme.Checked = True Then
            strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='SCHEME'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' The -1 is written as a literal. A reader that tests FieldValue1 = 1 would see
                ' this flag as off.
                StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('SCHEME',-1)"
            Else
                ' Updates every SCHEME row to -1.
                StrSql = "Update Parameter2 set FieldValue1=-1 where  Ucase(fieldName1)='SCHEME'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        Else
            strQuery = "Select * From Parameter2 Where ucase(fieldName1) ='SCHEME'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' A cleared box inserts 0, the same off value the other flags use.
                StrSql = "Insert Into Parameter2(FieldName1,FieldValue1) Values('SCHEME',0)"
            Else
                StrSql = "Update Parameter2 set FieldValue1=0 where Ucase(fieldName1)='SCHEME'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        End If

        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' PRODUCTCOLUMNSIZE is written on every save from Val of TxtProductColumnSize into
        ' FieldValue1; for example '250' stores 250 and a blank box stores 0.
        strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='PRODUCTCOLUMNSIZE'"
        dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
        intRecordCnt = dtTemp.Rows.Count
        If intRecordCnt = 0 Then
            ' A value with a decimal part, such as '120.5', is kept by Val as 120.5 before it is
            ' concatenated.
            StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('PRODUCTCOLUMNSIZE'," & Val(Sk_FrmParaNew.TxtProductColumnSize.Text) & ")"
        Else
            ' Same conversion on the update path.
            StrSql = "Update Parameter2 Set FieldValue1=" & Val(Sk_FrmParaNew.TxtProductColumnSize.Text) & " where  Ucase(fieldName1)='PRODUCTCOLUMNSIZE'"
        End If
        Cmd = New OleDb.OleDbCommand(StrSql, Cn)
        Cmd.ExecuteNonQuery()

        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' SHOWCOMPANYWISEPRODUCT stores 1 or 0 from ChkShowCompanyWiseProduct in FieldValue1.
        If Sk_FrmParaNew.ChkShowCompanyWiseProduct.Checked = True Then
            strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='SHOWCOMPANYWISEPRODUCT'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' Inserted with 1 when the key is absent and the box is ticked.
                StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('SHOWCOMPANYWISEPRODUCT',1)"
            Else
                StrSql = "Update Parameter2 set FieldValue1=1 where  Ucase(fieldName1)='SHOWCOMPANYWISEPRODUCT'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        Else
            strQuery = "Select * From Parameter2 Where ucase(fieldName1) ='SHOWCOMPANYWISEPRODUCT'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                StrSql = "Insert Into Parameter2(FieldName1,FieldValue1) Values('SHOWCOMPANYWISEPRODUCT',0)"
            Else
                ' Set to 0 when the box is cleared and the row exists.
                StrSql = "Update Parameter2 set FieldValue1=0 where Ucase(fieldName1)='SHOWCOMPANYWISEPRODUCT'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        End If

        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' CHECKBATCHPURDATE codes: 'ALERT MESSAGE AND ALLOW' gives 1, 'ALERT MESSAGE BUT NOT
        ' ALLOW' gives 2, and any other text gives 0.
        Dim intCheckBatchPurDate As Integer
        ' Matching is exact after UCase and Trim, so a shortened text such as 'ALERT MESSAGE'
        ' gives 0, not 1.
        If UCase(Sk_FrmParaNew.CmbCheckBatchPurDate.Text.Trim) = "ALERT MESSAGE AND ALLOW" Then
            intCheckBatchPurDate = 1
        ElseIf UCase(Sk_FrmParaNew.CmbCheckBatchPurDate.Text.Trim) = "ALERT MESSAGE BUT NOT ALLOW" Then
            intCheckBatchPurDate = 2
        Else
            intCheckBatchPurDate = 0
        End If
        strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='CHECKBATCHPURDATE'"
        dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
        intRecordCnt = dtTemp.Rows.Count
        If intRecordCnt = 0 Then
            ' Only FieldValue1 is written; no free text goes with this code.
            StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('CHECKBATCHPURDATE'," & intCheckBatchPurDate & ")"
        Else
            ' The code, 0 to 2, is concatenated into the update as a literal.
            StrSql = "Update Parameter2 Set FieldValue1=" & intCheckBatchPurDate & " where  Ucase(fieldName1)='CHECKBATCHPURDATE'"
        End If
        Cmd = New OleDb.OleDbCommand(StrSql, Cn)
        Cmd.ExecuteNonQuery()

        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' SHOWPRODSEARCHOPT stores 1 or 0 from ChkShowProdSearchOpt.
        If Sk_FrmParaNew.ChkShowProdSearchOpt.Checked = True Then
            strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='SHOWPRODSEARCHOPT'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' Creates the row with 1 on the first ticked save.
                StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('SHOWPRODSEARCHOPT',1)"
            Else
                StrSql = "Update Parameter2 set FieldValue1=1 where  Ucase(fieldName1)='SHOWPRODSEARCHOPT'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        Else
            strQuery = "Select * From Parameter2 Where ucase(fieldName1) ='SHOWPRODSEARCHOPT'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                StrSql = "Insert Into Parameter2(FieldName1,FieldValue1) Values('SHOWPRODSEARCHOPT',0)"
            Else
                ' A cleared box rewrites the row as 0.
                StrSql = "Update Parameter2 set FieldValue1=0 where Ucase(fieldName1)='SHOWPRODSEARCHOPT'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        End If

        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' SHOWREALTIMESTOCK stores 1 or 0 from ChkShowRealTimeStock in FieldValue1.
        If Sk_FrmParaNew.ChkShowRealTimeStock.Checked = True Then
            strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='SHOWREALTIMESTOCK'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' Insert path, used only when the count is 0.
                StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('SHOWREALTIMESTOCK',1)"
            Else
                StrSql = "Update Parameter2 set FieldValue1=1 where  Ucase(fieldName1)='SHOWREALTIMESTOCK'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        Else
            strQuery = "Select * From Parameter2 Where ucase(fieldName1) ='SHOWREALTIMESTOCK'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                StrSql = "Insert Into Parameter2(FieldName1,FieldValue1) Values('SHOWREALTIMESTOCK',0)"
            Else
                ' Update path for a cleared box.
                StrSql = "Update Parameter2 set FieldValue1=0 where Ucase(fieldName1)='SHOWREALTIMESTOCK'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        End If

        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' UPDATEPACKCONVERSION stores 1 or 0 from ChkUpdatepackconversion.
        If Sk_FrmParaNew.ChkUpdatepackconversion.Checked = True Then
            strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='UPDATEPACKCONVERSION'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' The first ticked save adds the key with 1.
                StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('UPDATEPACKCONVERSION',1)"
            Else
                StrSql = "Update Parameter2 set FieldValue1=1 where  Ucase(fieldName1)='UPDATEPACKCONVERSION'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        Else
            strQuery = "Select * From Parameter2 Where ucase(fieldName1) ='UPDATEPACKCONVERSION'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                StrSql = "Insert Into Parameter2(FieldName1,FieldValue1) Values('UPDATEPACKCONVERSION',0)"
            Else
                ' A cleared box stores 0 in the existing row.
                StrSql = "Update Parameter2 set FieldValue1=0 where Ucase(fieldName1)='UPDATEPACKCONVERSION'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        End If

        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' QTYDETAILONF2 is stored as a code from 0 to 3 taken from CmbQtyDetailOnF2.
        Dim CURRENTINDEX As Integer
        ' A selected item wins, and its position 0 to 3 is stored as is. The text comparisons
        ' below run only when SelectedIndex is outside that range, such as -1 when nothing is
        ' selected, and they map the typed text to a code. For example, 'show auto latest rate
        ' detail from sale/tout' with no selection gives 2.
        If Sk_FrmParaNew.CmbQtyDetailOnF2.SelectedIndex >= 0 AndAlso Sk_FrmParaNew.CmbQtyDetailOnF2.SelectedIndex <= 3 Then
            CURRENTINDEX = Sk_FrmParaNew.CmbQtyDetailOnF2.SelectedIndex
        ElseIf UCase(Sk_FrmParaNew.CmbQtyDetailOnF2.Text.Trim) = "SHOW AUTO LATEST RATE IN SALE AND TOUT FROM SALE" Then
            CURRENTINDEX = 1
        ElseIf UCase(Sk_FrmParaNew.CmbQtyDetailOnF2.Text.Trim) = "SHOW AUTO LATEST RATE DETAIL FROM SALE IN SALE OR TOUT IN TOUT" Then
            CURRENTINDEX = 3
        ElseIf UCase(Sk_FrmParaNew.CmbQtyDetailOnF2.Text.Trim) = "SHOW AUTO LATEST RATE DETAIL FROM SALE/TOUT" Then
            CURRENTINDEX = 2
        Else
            ' Also reached when an item beyond position 3 is selected and its text matches none of
            ' the three strings.
            CURRENTINDEX = 0
        End If
        strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='QTYDETAILONF2'"
        dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
        intRecordCnt = dtTemp.Rows.Count
        If intRecordCnt = 0 Then
            ' The chosen code is concatenated as a literal into FieldValue1.
            StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('QTYDETAILONF2'," & CURRENTINDEX & ")"
        Else
            StrSql = "Update Parameter2 Set FieldValue1=" & CURRENTINDEX & " where  Ucase(fieldName1)='QTYDETAILONF2'"
        End If
        Cmd = New OleDb.OleDbCommand(StrSql, Cn)
        Cmd.ExecuteNonQuery()

        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' CHECKSALEFREEQTY uses the same two texts as CHECKBATCHPURDATE: 1 for allow after alert,
        ' 2 for alert without allowing, and 0 otherwise.
        Dim intCheckSaleFreeQty As Integer
        If UCase(Sk_FrmParaNew.CmbCheckSaleFreeQty.Text.Trim) = "ALERT MESSAGE AND ALLOW" Then
            intCheckSaleFreeQty = 1
        ElseIf UCase(Sk_FrmParaNew.CmbCheckSaleFreeQty.Text.Trim) = "ALERT MESSAGE BUT NOT ALLOW" Then
            intCheckSaleFreeQty = 2
        Else
            intCheckSaleFreeQty = 0
        End If
        strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='CHECKSALEFREEQTY'"
        dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
        intRecordCnt = dtTemp.Rows.Count
        If intRecordCnt = 0 Then
            ' Creates the key with the mapped code when it is missing.
            StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('CHECKSALEFREEQTY'," & intCheckSaleFreeQty & ")"
        Else
            ' Overwrites the code on every existing CHECKSALEFREEQTY row.
            StrSql = "Update Parameter2 Set FieldValue1=" & intCheckSaleFreeQty & " where  Ucase(fieldName1)='CHECKSALEFREEQTY'"
        End If
        Cmd = New OleDb.OleDbCommand(StrSql, Cn)
        Cmd.ExecuteNonQuery()

        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' FINALSTOCKDELETE stores 1 or 0 from ChkFinalStockDelete.
        If Sk_FrmParaNew.ChkFinalStockDelete.Checked = True Then
            strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='FINALSTOCKDELETE'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' Inserted with 1 when absent and ticked.
                StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('FINALSTOCKDELETE',1)"
            Else
                StrSql = "Update Parameter2 set FieldValue1=1 where  Ucase(fieldName1)='FINALSTOCKDELETE'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        Else
            strQuery = "Select * From Parameter2 Where ucase(fieldName1) ='FINALSTOCKDELETE'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                StrSql = "Insert Into Parameter2(FieldName1,FieldValue1) Values('FINALSTOCKDELETE',0)"
            Else
                ' Set to 0 when cleared.
                StrSql = "Update Parameter2 set FieldValue1=0 where Ucase(fieldName1)='FINALSTOCKDELETE'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        End If

        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' SALEFROMSHOP stores 1 or 0 from ChkSaleFromShop in FieldValue1.
        If Sk_FrmParaNew.ChkSaleFromShop.Checked = True Then
            strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='SALEFROMSHOP'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' First save with the box ticked creates the row.
                StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('SALEFROMSHOP',1)"
            Else
                StrSql = "Update Parameter2 set FieldValue1=1 where  Ucase(fieldName1)='SALEFROMSHOP'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        Else
            strQuery = "Select * From Parameter2 Where ucase(fieldName1) ='SALEFROMSHOP'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                StrSql = "Insert Into Parameter2(FieldName1,FieldValue1) Values('SALEFROMSHOP',0)"
            Else
                ' A cleared box updates the row to 0.
                StrSql = "Update Parameter2 set FieldValue1=0 where Ucase(fieldName1)='SALEFROMSHOP'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        End If

        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' PMSAPPSRATECHANGE is signed: 'FOR RATE INCREASE' gives 1, 'RATE DECREASE' gives -1, and
        ' anything else gives 0, so the sign carries the direction.
        Dim intPMSAppSRateChange As Integer
        If UCase(Sk_FrmParaNew.CmbPmsAppSRateChange.Text.Trim) = "FOR RATE INCREASE" Then
            intPMSAppSRateChange = 1
        ElseIf UCase(Sk_FrmParaNew.CmbPmsAppSRateChange.Text.Trim) = "RATE DECREASE" Then
            intPMSAppSRateChange = -1
        Else
            intPMSAppSRateChange = 0
        End If
        strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='PMSAPPSRATECHANGE'"
        dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
        intRecordCnt = dtTemp.Rows.Count
        If intRecordCnt = 0 Then
            ' A -1 code is concatenated as the literal -1.
            StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('PMSAPPSRATECHANGE'," & intPMSAppSRateChange & ")"
        Else
            StrSql = "Update Parameter2 Set FieldValue1=" & intPMSAppSRateChange & " where  Ucase(fieldName1)='PMSAPPSRATECHANGE'"
        End If
        Cmd = New OleDb.OleDbCommand(StrSql, Cn)
        Cmd.ExecuteNonQuery()

        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' USEEXPDATEINDMY stores 1 or 0 from ChkUseExpDateInDMY.
        If Sk_FrmParaNew.ChkUseExpDateInDMY.Checked = True Then
            strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='USEEXPDATEINDMY'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' Insert with 1 when the key is missing.
                StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('USEEXPDATEINDMY',1)"
            Else
                StrSql = "Update Parameter2 set FieldValue1=1 where  Ucase(fieldName1)='USEEXPDATEINDMY'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        Else
            strQuery = "Select * From Parameter2 Where ucase(fieldName1) ='USEEXPDATEINDMY'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                StrSql = "Insert Into Parameter2(FieldName1,FieldValue1) Values('USEEXPDATEINDMY',0)"
            Else
                ' Update to 0 when the box is cleared.
                StrSql = "Update Parameter2 set FieldValue1=0 where Ucase(fieldName1)='USEEXPDATEINDMY'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        End If

        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' HIDEINVTIME stores 1 or 0 from ChkHideInvTime.
        If Sk_FrmParaNew.ChkHideInvTime.Checked = True Then
            strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='HIDEINVTIME'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' Adds the key with 1 on the first ticked save.
                StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('HIDEINVTIME',1)"
            Else
                StrSql = "Update Parameter2 set FieldValue1=1 where  Ucase(fieldName1)='HIDEINVTIME'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        Else
            strQuery = "Select * From Parameter2 Where ucase(fieldName1) ='HIDEINVTIME'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                StrSql = "Insert Into Parameter2(FieldName1,FieldValue1) Values('HIDEINVTIME',0)"
            Else
                ' Writes 0 into the existing row when cleared.
                StrSql = "Update Parameter2 set FieldValue1=0 where Ucase(fieldName1)='HIDEINVTIME'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        End If

        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' OPENORDERIFSTOCKNILL stores 1 or 0 from ChkOpenOrderIfStockNill in FieldValue1.
        If Sk_FrmParaNew.ChkOpenOrderIfStockNill.Checked = True Then
            strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='OPENORDERIFSTOCKNILL'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' Insert path with 1.
                StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('OPENORDERIFSTOCKNILL',1)"
            Else
                StrSql = "Update Parameter2 set FieldValue1=1 where  Ucase(fieldName1)='OPENORDERIFSTOCKNILL'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        Else
            strQuery = "Select * From Parameter2 Where ucase(fieldName1) ='OPENORDERIFSTOCKNILL'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                StrSql = "Insert Into Parameter2(FieldName1,FieldValue1) Values('OPENORDERIFSTOCKNILL',0)"
            Else
                ' Update path with 0.
                StrSql = "Update Parameter2 set FieldValue1=0 where Ucase(fieldName1)='OPENORDERIFSTOCKNILL'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        End If

        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' COMPAREMRPNETRATE codes: 'ALERT MESSAGE AND ALLOW' gives 1, 'ALERT MESSAGE BUT NOT
        ' ALLOW' gives 2, and any other text gives 0.
        Dim intCompareMrpNetRate As Integer
        If UCase(Sk_FrmParaNew.CmbCompareMrpNetRate.Text.Trim) = "ALERT MESSAGE AND ALLOW" Then
            intCompareMrpNetRate = 1
        ElseIf UCase(Sk_FrmParaNew.CmbCompareMrpNetRate.Text.Trim) = "ALERT MESSAGE BUT NOT ALLOW" Then
            intCompareMrpNetRate = 2
        Else
            intCompareMrpNetRate = 0
        End If
        strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='COMPAREMRPNETRATE'"
        dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
        intRecordCnt = dtTemp.Rows.Count
        If intRecordCnt = 0 Then
            ' Stores the mapped code when the key is absent.
            StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('COMPAREMRPNETRATE'," & intCompareMrpNetRate & ")"
        Else
            ' Rewrites the code in every matching row.
            StrSql = "Update Parameter2 Set FieldValue1=" & intCompareMrpNetRate & " where  Ucase(fieldName1)='COMPAREMRPNETRATE'"
        End If
        Cmd = New OleDb.OleDbCommand(StrSql, Cn)
        Cmd.ExecuteNonQuery()

        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' CREATEPRODIFNOTEXIST stores 1 or 0 from ChkCreateProdIfNotExist.
        If Sk_FrmParaNew.ChkCreateProdIfNotExist.Checked = True Then
            strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='CREATEPRODIFNOTEXIST'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' Created with 1 on the first ticked save.
                StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('CREATEPRODIFNOTEXIST',1)"
            Else
                StrSql = "Update Parameter2 set FieldValue1=1 where  Ucase(fieldName1)='CREATEPRODIFNOTEXIST'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        Else
            strQuery = "Select * From Parameter2 Where ucase(fieldName1) ='CREATEPRODIFNOTEXIST'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                StrSql = "Insert Into Parameter2(FieldName1,FieldValue1) Values('CREATEPRODIFNOTEXIST',0)"
            Else
                ' Reset to 0 when cleared.
                StrSql = "Update Parameter2 set FieldValue1=0 where Ucase(fieldName1)='CREATEPRODIFNOTEXIST'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        End If

        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' BATCHWISETAXPLAN stores 1 or 0 from ChkBatchWiseTaxplan.
        If Sk_FrmParaNew.ChkBatchWiseTaxplan.Checked = True Then
            strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='BATCHWISETAXPLAN'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' Insert with 1.
                StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('BATCHWISETAXPLAN',1)"
            Else
                StrSql = "Update Parameter2 set FieldValue1=1 where  Ucase(fieldName1)='BATCHWISETAXPLAN'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        Else
            strQuery = "Select * From Parameter2 Where ucase(fieldName1) ='BATCHWISETAXPLAN'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                StrSql = "Insert Into Parameter2(FieldName1,FieldValue1) Values('BATCHWISETAXPLAN',0)"
            Else
                ' Update to 0.
                StrSql = "Update Parameter2 set FieldValue1=0 where Ucase(fieldName1)='BATCHWISETAXPLAN'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        End If


        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' GROUPWISEGROSS stores 1 or 0 from ChkGroupWiseGross.
        If Sk_FrmParaNew.ChkGroupWiseGross.Checked = True Then
            strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='GROUPWISEGROSS'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' Adds the key with 1 when absent.
                StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('GROUPWISEGROSS',1)"
            Else
                StrSql = "Update Parameter2 set FieldValue1=1 where  Ucase(fieldName1)='GROUPWISEGROSS'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        Else
            strQuery = "Select * From Parameter2 Where ucase(fieldName1) ='GROUPWISEGROSS'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                StrSql = "Insert Into Parameter2(FieldName1,FieldValue1) Values('GROUPWISEGROSS',0)"
            Else
                ' Writes 0 when cleared.
                StrSql = "Update Parameter2 set FieldValue1=0 where Ucase(fieldName1)='GROUPWISEGROSS'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        End If

        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' MONTHWISEQTY stores 1 or 0 from ChkMonthWiseQty.
        If Sk_FrmParaNew.ChkMonthWiseQty.Checked = True Then
            strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='MONTHWISEQTY'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' Insert with 1 when the key is missing.
                StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('MONTHWISEQTY',1)"
            Else
                StrSql = "Update Parameter2 set FieldValue1=1 where  Ucase(fieldName1)='MONTHWISEQTY'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        Else
            strQuery = "Select * From Parameter2 Where ucase(fieldName1) ='MONTHWISEQTY'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                StrSql = "Insert Into Parameter2(FieldName1,FieldValue1) Values('MONTHWISEQTY',0)"
            Else
                ' Update to 0 for a cleared box.
                StrSql = "Update Parameter2 set FieldValue1=0 where Ucase(fieldName1)='MONTHWISEQTY'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        End If


        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        If Sk_FrmParaNew.ChkOpenOrderIfStockNill.Checked = True Then
            strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='NOTSTOPONINVDATE'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('NOTSTOPONINVDATE',1)"
            Else
                StrSql = "Update Parameter2 set FieldValue1=1 where  Ucase(fieldName1)='NOTSTOPONINVDATE'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        Else
            strQuery = "Select * From Parameter2 Where ucase(fieldName1) ='NOTSTOPONINVDATE'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                StrSql = "Insert Into Parameter2(FieldName1,FieldValue1) Values('NOTSTOPONINVDATE',0)"
            Else
                StrSql = "Update Parameter2 set FieldValue1=0 where Ucase(fieldName1)='NOTSTOPONINVDATE'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        End If

        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' LASTINVGROSS codes: 'SHOW ONLY LAST 3 INVOICE' gives 1, 'SHOW LOGIN WISE LAST INVOICE'
        ' gives 2, and any other text gives 0.
        Dim intUselastInvGross As Integer
        ' The texts must match exactly after upper-casing and trimming; for example 'show only
        ' last 3 invoices', with a trailing 's', gives 0.
        If UCase(Sk_FrmParaNew.CmbLastInvGross.Text.Trim) = "SHOW ONLY LAST 3 INVOICE" Then
            intUselastInvGross = 1
        ElseIf UCase(Sk_FrmParaNew.CmbLastInvGross.Text.Trim) = "SHOW LOGIN WISE LAST INVOICE" Then
            intUselastInvGross = 2
        Else
            intUselastInvGross = 0
        End If
        strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='LASTINVGROSS'"
        dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
        intRecordCnt = dtTemp.Rows.Count
        If intRecordCnt = 0 Then
            ' Inserts the mapped code into FieldValue1.
            StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('LASTINVGROSS'," & intUselastInvGross & ")"
        Else
            ' Updates the code on existing LASTINVGROSS rows.
            StrSql = "Update Parameter2 Set FieldValue1=" & intUselastInvGross & " where  Ucase(fieldName1)='LASTINVGROSS'"
        End If
        Cmd = New OleDb.OleDbCommand(StrSql, Cn)
        Cmd.ExecuteNonQuery()

        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' SHOWORDSHIFT stores 1 or 0 from ChkShowOrdShift.
        If Sk_FrmParaNew.ChkShowOrdShift.Checked = True Then
            strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='SHOWORDSHIFT'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' Insert with 1.
                StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('SHOWORDSHIFT',1)"
            Else
                StrSql = "Update Parameter2 set FieldValue1=1 where  Ucase(fieldName1)='SHOWORDSHIFT'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        Else
            strQuery = "Select * From Parameter2 Where ucase(fieldName1) ='SHOWORDSHIFT'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                StrSql = "Insert Into Parameter2(FieldName1,FieldValue1) Values('SHOWORDSHIFT',0)"
            Else
                ' Update to 0.
                StrSql = "Update Parameter2 set FieldValue1=0 where Ucase(fieldName1)='SHOWORDSHIFT'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        End If

        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' USEMONTHLYGROSS codes: 'ALLOW AFTER MESSAGE' gives 1, 'RESTRICT WITH NO BILLING' gives
        ' 2, and any other text gives 0.
        Dim intUsemonthlygross As Integer
        If UCase(Sk_FrmParaNew.CmbUseMonthlyGross.Text.Trim) = "ALLOW AFTER MESSAGE" Then
            intUsemonthlygross = 1
        ElseIf UCase(Sk_FrmParaNew.CmbUseMonthlyGross.Text.Trim) = "RESTRICT WITH NO BILLING" Then
            intUsemonthlygross = 2
        Else
            intUsemonthlygross = 0
        End If
        strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='USEMONTHLYGROSS'"
        dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
        intRecordCnt = dtTemp.Rows.Count
        If intRecordCnt = 0 Then
            ' Stores the mapped code when the key is missing.
            StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('USEMONTHLYGROSS'," & intUsemonthlygross & ")"
        Else
            ' Overwrites the code in place when the key exists.
            StrSql = "Update Parameter2 Set FieldValue1=" & intUsemonthlygross & " where  Ucase(fieldName1)='USEMONTHLYGROSS'"
        End If
        Cmd = New OleDb.OleDbCommand(StrSql, Cn)
        Cmd.ExecuteNonQuery()

        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' SHOWALLORDERINSALE stores 1 or 0 from ChkShowAllOrderInSale.
        If Sk_FrmParaNew.ChkShowAllOrderInSale.Checked = True Then
            strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='SHOWALLORDERINSALE'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' Insert with 1.
                StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('SHOWALLORDERINSALE',1)"
            Else
                StrSql = "Update Parameter2 set FieldValue1=1 where  Ucase(fieldName1)='SHOWALLORDERINSALE'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        Else
            strQuery = "Select * From Parameter2 Where ucase(fieldName1) ='SHOWALLORDERINSALE'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                StrSql = "Insert Into Parameter2(FieldName1,FieldValue1) Values('SHOWALLORDERINSALE',0)"
            Else
                ' Update to 0.
                StrSql = "Update Parameter2 set FieldValue1=0 where Ucase(fieldName1)='SHOWALLORDERINSALE'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        End If

        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' SALESHOWPARTYMESSAGE stores 1 or 0 from ChkSaleShowPartyMessage; similar keys for other
        ' documents follow further down.
        If Sk_FrmParaNew.ChkSaleShowPartyMessage.Checked = True Then
            strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='SALESHOWPARTYMESSAGE'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' Created with 1 on the first ticked save.
                StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('SALESHOWPARTYMESSAGE',1)"
            Else
                StrSql = "Update Parameter2 set FieldValue1=1 where  Ucase(fieldName1)='SALESHOWPARTYMESSAGE'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        Else
            strQuery = "Select * From Parameter2 Where ucase(fieldName1) ='SALESHOWPARTYMESSAGE'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                StrSql = "Insert Into Parameter2(FieldName1,FieldValue1) Values('SALESHOWPARTYMESSAGE',0)"
            Else
                ' Reset to 0 when cleared.
                StrSql = "Update Parameter2 set FieldValue1=0 where Ucase(fieldName1)='SALESHOWPARTYMESSAGE'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        End If

        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' BLOCKINVOICEIFNOVATFOUND stores 1 or 0 from ChkBlockInvoiceIfNoVatFound.
        If Sk_FrmParaNew.ChkBlockInvoiceIfNoVatFound.Checked = True Then
            strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='BLOCKINVOICEIFNOVATFOUND'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' Insert with 1 when absent.
                StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('BLOCKINVOICEIFNOVATFOUND',1)"
            Else
                StrSql = "Update Parameter2 set FieldValue1=1 where  Ucase(fieldName1)='BLOCKINVOICEIFNOVATFOUND'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        Else
            strQuery = "Select * From Parameter2 Where ucase(fieldName1) ='BLOCKINVOICEIFNOVATFOUND'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                StrSql = "Insert Into Parameter2(FieldName1,FieldValue1) Values('BLOCKINVOICEIFNOVATFOUND',0)"
            Else
                ' Update to 0 when cleared.
                StrSql = "Update Parameter2 set FieldValue1=0 where Ucase(fieldName1)='BLOCKINVOICEIFNOVATFOUND'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        End If

        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' SHOWPENDINGORDER codes: 'SHOW ONLY PENDING ORDER' gives 1, 'SHOW ONLY PENDING PACKING
        ' SLIP' gives 2, 'SHOW PENDING ORDER AND PACKING SLIP' gives 3, and any other text gives
        ' 0.
        Dim intShowPendingOrder As Integer
        If UCase(Sk_FrmParaNew.CmbShowPendingOrder.Text.Trim) = "SHOW ONLY PENDING ORDER" Then
            intShowPendingOrder = 1
        ElseIf UCase(Sk_FrmParaNew.CmbShowPendingOrder.Text.Trim) = "SHOW ONLY PENDING PACKING SLIP" Then
            intShowPendingOrder = 2
        ElseIf UCase(Sk_FrmParaNew.CmbShowPendingOrder.Text.Trim) = "SHOW PENDING ORDER AND PACKING SLIP" Then
            ' Code 3 is the combined case; each text is matched whole, so a partial text matches
            ' none of the three.
            intShowPendingOrder = 3
        Else
            intShowPendingOrder = 0
        End If
        strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='SHOWPENDINGORDER'"
        dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
        intRecordCnt = dtTemp.Rows.Count
        If intRecordCnt = 0 Then
            ' Inserts the code 0 to 3.
            StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('SHOWPENDINGORDER'," & intShowPendingOrder & ")"
        Else
            ' Updates the code 0 to 3.
            StrSql = "Update Parameter2 Set FieldValue1=" & intShowPendingOrder & " where  Ucase(fieldName1)='SHOWPENDINGORDER'"
        End If
        Cmd = New OleDb.OleDbCommand(StrSql, Cn)
        Cmd.ExecuteNonQuery()

        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' SALEFORMSTYLE codes: 'QUICK SALE' gives 1, 'BOTH' gives 2, and any other text, including
        ' the remaining combo choice, gives 0.
        Dim intCSaleFormStyle As Integer
        If UCase(Sk_FrmParaNew.cmbSaleFormStyle.Text.Trim) = "QUICK SALE" Then
            intCSaleFormStyle = 1
        ElseIf UCase(Sk_FrmParaNew.cmbSaleFormStyle.Text.Trim) = "BOTH" Then
            intCSaleFormStyle = 2
        Else
            intCSaleFormStyle = 0
        End If
        strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='SALEFORMSTYLE'"
        dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
        intRecordCnt = dtTemp.Rows.Count
        If intRecordCnt = 0 Then
            ' Inserts the mapped style code.
            StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('SALEFORMSTYLE'," & intCSaleFormStyle & ")"
        Else
            ' Overwrites the style code on existing rows.
            StrSql = "Update Parameter2 Set FieldValue1=" & intCSaleFormStyle & " where  Ucase(fieldName1)='SALEFORMSTYLE'"
        End If
        Cmd = New OleDb.OleDbCommand(StrSql, Cn)
        Cmd.ExecuteNonQuery()

        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' NOMISSINGINVONCLIENT stores 1 or 0 from ChkNoMissingInvonClient.
        If Sk_FrmParaNew.ChkNoMissingInvonClient.Checked = True Then
            strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='NOMISSINGINVONCLIENT'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' Insert with 1.
                StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('NOMISSINGINVONCLIENT',1)"
            Else
                StrSql = "Update Parameter2 set FieldValue1=1 where  Ucase(fieldName1)='NOMISSINGINVONCLIENT'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        Else
            strQuery = "Select * From Parameter2 Where ucase(fieldName1) ='NOMISSINGINVONCLIENT'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                StrSql = "Insert Into Parameter2(FieldName1,FieldValue1) Values('NOMISSINGINVONCLIENT',0)"
            Else
                ' Update to 0.
                StrSql = "Update Parameter2 set FieldValue1=0 where Ucase(fieldName1)='NOMISSINGINVONCLIENT'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        End If


        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' RAISEJOURNALINSALE stores 1 or 0 from ChkRaiseJournalInSale; the matching key for
        ' transfers out is saved later as RAISEJOURNALINTOUT.
        If Sk_FrmParaNew.ChkRaiseJournalInSale.Checked = True Then
            strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='RAISEJOURNALINSALE'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' Created with 1 when absent.
                StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('RAISEJOURNALINSALE',1)"
            Else
                StrSql = "Update Parameter2 set FieldValue1=1 where  Ucase(fieldName1)='RAISEJOURNALINSALE'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        Else
            strQuery = "Select * From Parameter2 Where ucase(fieldName1) ='RAISEJOURNALINSALE'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                StrSql = "Insert Into Parameter2(FieldName1,FieldValue1) Values('RAISEJOURNALINSALE',0)"
            Else
                ' Set to 0 when cleared.
                StrSql = "Update Parameter2 set FieldValue1=0 where Ucase(fieldName1)='RAISEJOURNALINSALE'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        End If

        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' OPRPARTY is written on every save and stored only in FiledValue2; neither branch sets
        ' FieldValue1.
        strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='OPRPARTY'"
        dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
        intRecordCnt = dtTemp.Rows.Count
        If intRecordCnt = 0 Then
            ' The party text enters through the '?' placeholder, so quote characters in it do not
            ' end the SQL string early.
            StrSql = "Insert Into Parameter2(fieldName1,FiledValue2) Values('OPRPARTY',?)"
        Else
            StrSql = "Update Parameter2 Set FiledValue2=? where  Ucase(fieldName1)='OPRPARTY'"
        End If
        Cmd = New OleDb.OleDbCommand(StrSql, Cn)
        ' Unlike the other text settings, the text is bound without Trim, so leading or trailing
        ' spaces typed in txtOprParty are stored as they are.
        Cmd.Parameters.AddWithValue("?", Sk_FrmParaNew.txtOprParty.Text)
        Cmd.ExecuteNonQuery()


        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' SHOWPENDINGQUOTATION stores 1 or 0 from ChkShowPendingQuotation.
        If Sk_FrmParaNew.ChkShowPendingQuotation.Checked = True Then
            strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='SHOWPENDINGQUOTATION'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' Insert with 1.
                StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('SHOWPENDINGQUOTATION',1)"
            Else
                StrSql = "Update Parameter2 set FieldValue1=1 where  Ucase(fieldName1)='SHOWPENDINGQUOTATION'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        Else
            strQuery = "Select * From Parameter2 Where ucase(fieldName1) ='SHOWPENDINGQUOTATION'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                StrSql = "Insert Into Parameter2(FieldName1,FieldValue1) Values('SHOWPENDINGQUOTATION',0)"
            Else
                ' Update to 0.
                StrSql = "Update Parameter2 set FieldValue1=0 where Ucase(fieldName1)='SHOWPENDINGQUOTATION'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        End If

        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' SHOWPACKINSALECTRLE stores 1 or 0 from ChkShowPackinSaleCtrlE.
        If Sk_FrmParaNew.ChkShowPackinSaleCtrlE.Checked = True Then
            strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='SHOWPACKINSALECTRLE'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' Created with 1 on the first ticked save.
                StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('SHOWPACKINSALECTRLE',1)"
            Else
                StrSql = "Update Parameter2 set FieldValue1=1 where  Ucase(fieldName1)='SHOWPACKINSALECTRLE'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        Else
            strQuery = "Select * From Parameter2 Where ucase(fieldName1) ='SHOWPACKINSALECTRLE'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                StrSql = "Insert Into Parameter2(FieldName1,FieldValue1) Values('SHOWPACKINSALECTRLE',0)"
            Else
                ' Reset to 0 when cleared.
                StrSql = "Update Parameter2 set FieldValue1=0 where Ucase(fieldName1)='SHOWPACKINSALECTRLE'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        End If

        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' ASKFOREMPTYHSN codes: 'WARNING ON BLANK HSN' gives 1, 'CONFIRMATION FROM USER ON BLANK
        ' HSN' gives 2, 'RESTRICTION ON BLANK HSN' gives 3, and any other text gives 0.
        Dim intASKForEmptyHSN As Integer
        ' Each text is compared whole after UCase and Trim, so the order of the tests does not
        ' change the result.
        If UCase(Sk_FrmParaNew.CmbAskForEmptyHSN.Text.Trim) = "WARNING ON BLANK HSN" Then
            intASKForEmptyHSN = 1
        ElseIf UCase(Sk_FrmParaNew.CmbAskForEmptyHSN.Text.Trim) = "CONFIRMATION FROM USER ON BLANK HSN" Then
            intASKForEmptyHSN = 2
        ElseIf UCase(Sk_FrmParaNew.CmbAskForEmptyHSN.Text.Trim) = "RESTRICTION ON BLANK HSN" Then
            intASKForEmptyHSN = 3
        Else
            intASKForEmptyHSN = 0
        End If
        strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='ASKFOREMPTYHSN'"
        dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
        intRecordCnt = dtTemp.Rows.Count
        If intRecordCnt = 0 Then
            ' Inserts the code 0 to 3.
            StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('ASKFOREMPTYHSN'," & intASKForEmptyHSN & ")"
        Else
            ' Updates the code 0 to 3.
            StrSql = "Update Parameter2 Set FieldValue1=" & intASKForEmptyHSN & " where  Ucase(fieldName1)='ASKFOREMPTYHSN'"
        End If
        Cmd = New OleDb.OleDbCommand(StrSql, Cn)
        Cmd.ExecuteNonQuery()


        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' BASERATEONTAXCHANGE stores 2 when ChkBaseRateOnTaxChange is ticked and 0 when cleared; 1
        ' is never written by this block.
        If Sk_FrmParaNew.ChkBaseRateOnTaxChange.Checked = True Then
            strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='BASERATEONTAXCHANGE'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' The on value is the literal 2, so a reader testing for 1 would treat this flag
                ' as off.
                StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('BASERATEONTAXCHANGE',2)"
            Else
                StrSql = "Update Parameter2 set FieldValue1=2 where  Ucase(fieldName1)='BASERATEONTAXCHANGE'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        Else
            strQuery = "Select * From Parameter2 Where ucase(fieldName1) ='BASERATEONTAXCHANGE'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                StrSql = "Insert Into Parameter2(FieldName1,FieldValue1) Values('BASERATEONTAXCHANGE',0)"
            Else
                ' Cleared stores 0.
                StrSql = "Update Parameter2 set FieldValue1=0 where Ucase(fieldName1)='BASERATEONTAXCHANGE'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        End If

        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' STOPONSALEAMOUNT stores 1 or 0 from ChkStopOnSaleAmount.
        If Sk_FrmParaNew.ChkStopOnSaleAmount.Checked = True Then
            strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='STOPONSALEAMOUNT'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' Insert with 1.
                StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('STOPONSALEAMOUNT',1)"
            Else
                StrSql = "Update Parameter2 set FieldValue1=1 where  Ucase(fieldName1)='STOPONSALEAMOUNT'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        Else
            strQuery = "Select * From Parameter2 Where ucase(fieldName1) ='STOPONSALEAMOUNT'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                StrSql = "Insert Into Parameter2(FieldName1,FieldValue1) Values('STOPONSALEAMOUNT',0)"
            Else
                ' Update to 0.
                StrSql = "Update Parameter2 set FieldValue1=0 where Ucase(fieldName1)='STOPONSALEAMOUNT'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        End If

        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' STOPONDISCOUNT stores 1 or 0 from ChkStopOnDiscount.
        If Sk_FrmParaNew.ChkStopOnDiscount.Checked = True Then
            strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='STOPONDISCOUNT'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' Created with 1 when absent.
                StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('STOPONDISCOUNT',1)"
            Else
                StrSql = "Update Parameter2 set FieldValue1=1 where  Ucase(fieldName1)='STOPONDISCOUNT'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        Else
            strQuery = "Select * From Parameter2 Where ucase(fieldName1) ='STOPONDISCOUNT'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                StrSql = "Insert Into Parameter2(FieldName1,FieldValue1) Values('STOPONDISCOUNT',0)"
            Else
                ' Reset to 0 when cleared.
                StrSql = "Update Parameter2 set FieldValue1=0 where Ucase(fieldName1)='STOPONDISCOUNT'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        End If

        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' SALEAUTOUPDATERATE codes: 'UPDATE RATE TO BATCH WISE' gives 1, 'UPDATE RATE TO PRODUCT
        ' MASTER' gives 2, the long text naming stock, opening stock and product gives 3, and any
        ' other text gives 0.
        Dim intSaleAutoUpdateRate As Integer
        If UCase(Sk_FrmParaNew.CmbSaleAutoUpdateRate.Text.Trim) = "UPDATE RATE TO BATCH WISE" Then
            intSaleAutoUpdateRate = 1
        ElseIf UCase(Sk_FrmParaNew.CmbSaleAutoUpdateRate.Text.Trim) = "UPDATE RATE TO PRODUCT MASTER" Then
            intSaleAutoUpdateRate = 2
        ElseIf UCase(Sk_FrmParaNew.CmbSaleAutoUpdateRate.Text.Trim) = "UPDATE RATE TO TABLE (STOCK, OPENING STOCK, PRODUCT)" Then
            intSaleAutoUpdateRate = 3
        Else
            intSaleAutoUpdateRate = 0
        End If
        strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='SALEAUTOUPDATERATE'"
        dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
        intRecordCnt = dtTemp.Rows.Count
        If intRecordCnt = 0 Then
            ' Inserts the code 0 to 3.
            StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('SALEAUTOUPDATERATE'," & intSaleAutoUpdateRate & ")"
        Else
            ' Updates the code 0 to 3.
            StrSql = "Update Parameter2 Set FieldValue1=" & intSaleAutoUpdateRate & " where  Ucase(fieldName1)='SALEAUTOUPDATERATE'"
        End If
        Cmd = New OleDb.OleDbCommand(StrSql, Cn)
        Cmd.ExecuteNonQuery()

        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' SALEMRPSTOP stores 1 or 0 from ChkSaleMrpStop; PACKMRPSTOP and TOUTMRPSTOP are saved
        ' from their own boxes further down.
        If Sk_FrmParaNew.ChkSaleMrpStop.Checked = True Then
            strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='SALEMRPSTOP'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' Insert with 1.
                StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('SALEMRPSTOP',1)"
            Else
                StrSql = "Update Parameter2 set FieldValue1=1 where  Ucase(fieldName1)='SALEMRPSTOP'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        Else
            strQuery = "Select * From Parameter2 Where ucase(fieldName1) ='SALEMRPSTOP'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                StrSql = "Insert Into Parameter2(FieldName1,FieldValue1) Values('SALEMRPSTOP',0)"
            Else
                ' Update to 0.
                StrSql = "Update Parameter2 set FieldValue1=0 where Ucase(fieldName1)='SALEMRPSTOP'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        End If

        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' DISPLAYALERTFORHSNSAC stores 1 or 0 from ChkDisplayAlertForHsnSac, separate from the
        ' ASKFOREMPTYHSN code above.
        If Sk_FrmParaNew.ChkDisplayAlertForHsnSac.Checked = True Then
            strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='DISPLAYALERTFORHSNSAC'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' Created with 1 when absent.
                StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('DISPLAYALERTFORHSNSAC',1)"
            Else
                StrSql = "Update Parameter2 set FieldValue1=1 where  Ucase(fieldName1)='DISPLAYALERTFORHSNSAC'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        Else
            strQuery = "Select * From Parameter2 Where ucase(fieldName1) ='DISPLAYALERTFORHSNSAC'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                StrSql = "Insert Into Parameter2(FieldName1,FieldValue1) Values('DISPLAYALERTFORHSNSAC',0)"
            Else
                ' Reset to 0 when cleared.
                StrSql = "Update Parameter2 set FieldValue1=0 where Ucase(fieldName1)='DISPLAYALERTFORHSNSAC'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        End If


        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' BATCHTOPRINTMDISC stores 1 or 0 from ChkBatchToPrintMDisc.
        If Sk_FrmParaNew.ChkBatchToPrintMDisc.Checked = True Then
            strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='BATCHTOPRINTMDISC'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' Insert with 1.
                StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('BATCHTOPRINTMDISC',1)"
            Else
                StrSql = "Update Parameter2 set FieldValue1=1 where  Ucase(fieldName1)='BATCHTOPRINTMDISC'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        Else
            strQuery = "Select * From Parameter2 Where ucase(fieldName1) ='BATCHTOPRINTMDISC'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                StrSql = "Insert Into Parameter2(FieldName1,FieldValue1) Values('BATCHTOPRINTMDISC',0)"
            Else
                ' Update to 0.
                StrSql = "Update Parameter2 set FieldValue1=0 where Ucase(fieldName1)='BATCHTOPRINTMDISC'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        End If


        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' STOPONRATE stores 1 or 0 from ChkStopOnRate.
        If Sk_FrmParaNew.ChkStopOnRate.Checked = True Then
            strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='STOPONRATE'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' Created with 1 on the first ticked save.
                StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('STOPONRATE',1)"
            Else
                StrSql = "Update Parameter2 set FieldValue1=1 where  Ucase(fieldName1)='STOPONRATE'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        Else
            strQuery = "Select * From Parameter2 Where ucase(fieldName1) ='STOPONRATE'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                StrSql = "Insert Into Parameter2(FieldName1,FieldValue1) Values('STOPONRATE',0)"
            Else
                ' Set to 0 when cleared.
                StrSql = "Update Parameter2 set FieldValue1=0 where Ucase(fieldName1)='STOPONRATE'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        End If

        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' MARGINEONSALEVALUE stores 1 or 0 from ChkMargineOnSaleValue.
        If Sk_FrmParaNew.ChkMargineOnSaleValue.Checked = True Then
            strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='MARGINEONSALEVALUE'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' Insert with 1.
                StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('MARGINEONSALEVALUE',1)"
            Else
                StrSql = "Update Parameter2 set FieldValue1=1 where  Ucase(fieldName1)='MARGINEONSALEVALUE'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        Else
            strQuery = "Select * From Parameter2 Where ucase(fieldName1) ='MARGINEONSALEVALUE'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                StrSql = "Insert Into Parameter2(FieldName1,FieldValue1) Values('MARGINEONSALEVALUE',0)"
            Else
                ' Update to 0.
                StrSql = "Update Parameter2 set FieldValue1=0 where Ucase(fieldName1)='MARGINEONSALEVALUE'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        End If

        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' SALEMRPLOCK codes: 'RESTRICTION FOR MANAGER/OPERATOR' gives 1, 'RESTRICTION FOR ALL
        ' USER' gives 2, and any other text gives 0. PACKMRPLOCK and TOUTMRPLOCK below use the
        ' same texts and codes.
        Dim intSaleMrpLock As Integer
        ' The slash is part of the compared text, so 'RESTRICTION FOR MANAGER OPERATOR' without it
        ' gives 0.
        If UCase(Sk_FrmParaNew.CmbSaleMrpLock.Text.Trim) = "RESTRICTION FOR MANAGER/OPERATOR" Then
            intSaleMrpLock = 1
        ElseIf UCase(Sk_FrmParaNew.CmbSaleMrpLock.Text.Trim) = "RESTRICTION FOR ALL USER" Then
            intSaleMrpLock = 2
        Else
            intSaleMrpLock = 0
        End If
        strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='SALEMRPLOCK'"
        dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
        intRecordCnt = dtTemp.Rows.Count
        If intRecordCnt = 0 Then
            ' Inserts the lock code.
            StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('SALEMRPLOCK'," & intSaleMrpLock & ")"
        Else
            ' Overwrites the lock code on existing rows.
            StrSql = "Update Parameter2 Set FieldValue1=" & intSaleMrpLock & " where  Ucase(fieldName1)='SALEMRPLOCK'"
        End If
        Cmd = New OleDb.OleDbCommand(StrSql, Cn)
        Cmd.ExecuteNonQuery()

        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' SHOWCREDITPROD codes: 'SHOW RECORDS FROM SALERETURN(F5)' gives 1, 'SHOW RECORDS FROM
        ' CREDIT NOTE' gives 2, both combined give 3, 'SHOW RECORDS FROM REPLACE IN' gives 4, and
        ' any other text gives 0.
        Dim intShowCreditProd As Integer
        ' Because matching is exact, the combined text, which begins with the first text, is not
        ' caught by the first test and correctly reaches its own branch for 3.
        If UCase(Sk_FrmParaNew.CmbShowCreditProd.Text.Trim) = "SHOW RECORDS FROM SALERETURN(F5)" Then
            intShowCreditProd = 1
        ElseIf UCase(Sk_FrmParaNew.CmbShowCreditProd.Text.Trim) = "SHOW RECORDS FROM CREDIT NOTE" Then
            intShowCreditProd = 2
        ElseIf UCase(Sk_FrmParaNew.CmbShowCreditProd.Text.Trim) = "SHOW RECORDS FROM SALERETURN(F5) AND CREDIT NOTE" Then
            intShowCreditProd = 3
        ElseIf UCase(Sk_FrmParaNew.CmbShowCreditProd.Text.Trim) = "SHOW RECORDS FROM REPLACE IN" Then
            intShowCreditProd = 4
        Else
            intShowCreditProd = 0
        End If
        strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='SHOWCREDITPROD'"
        dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
        intRecordCnt = dtTemp.Rows.Count
        If intRecordCnt = 0 Then
            ' Inserts the code 0 to 4.
            StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('SHOWCREDITPROD'," & intShowCreditProd & ")"
        Else
            ' Updates the code 0 to 4.
            StrSql = "Update Parameter2 Set FieldValue1=" & intShowCreditProd & " where  Ucase(fieldName1)='SHOWCREDITPROD'"
        End If
        Cmd = New OleDb.OleDbCommand(StrSql, Cn)
        Cmd.ExecuteNonQuery()

        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' NOFREEIFSCHEMEDELETE stores 1 or 0 from ChkNoFreeIfSchemeDelete.
        If Sk_FrmParaNew.ChkNoFreeIfSchemeDelete.Checked = True Then
            strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='NOFREEIFSCHEMEDELETE'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' Created with 1 when absent.
                StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('NOFREEIFSCHEMEDELETE',1)"
            Else
                StrSql = "Update Parameter2 set FieldValue1=1 where  Ucase(fieldName1)='NOFREEIFSCHEMEDELETE'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        Else
            strQuery = "Select * From Parameter2 Where ucase(fieldName1) ='NOFREEIFSCHEMEDELETE'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                StrSql = "Insert Into Parameter2(FieldName1,FieldValue1) Values('NOFREEIFSCHEMEDELETE',0)"
            Else
                ' Reset to 0 when cleared.
                StrSql = "Update Parameter2 set FieldValue1=0 where Ucase(fieldName1)='NOFREEIFSCHEMEDELETE'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        End If

        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' CHECKAPPCHAR stores 1 or 0 from ChkCheckAppChar.
        If Sk_FrmParaNew.ChkCheckAppChar.Checked = True Then
            strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='CHECKAPPCHAR'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' Insert with 1.
                StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('CHECKAPPCHAR',1)"
            Else
                StrSql = "Update Parameter2 set FieldValue1=1 where  Ucase(fieldName1)='CHECKAPPCHAR'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        Else
            strQuery = "Select * From Parameter2 Where ucase(fieldName1) ='CHECKAPPCHAR'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                StrSql = "Insert Into Parameter2(FieldName1,FieldValue1) Values('CHECKAPPCHAR',0)"
            Else
                ' Update to 0.
                StrSql = "Update Parameter2 set FieldValue1=0 where Ucase(fieldName1)='CHECKAPPCHAR'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        End If

        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' PACKSHOWPARTYMESSAGE stores 1 or 0 from ChkPackShowPartyMessage, independent of
        ' SALESHOWPARTYMESSAGE.
        If Sk_FrmParaNew.ChkPackShowPartyMessage.Checked = True Then
            strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='PACKSHOWPARTYMESSAGE'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' Created with 1 on the first ticked save.
                StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('PACKSHOWPARTYMESSAGE',1)"
            Else
                StrSql = "Update Parameter2 set FieldValue1=1 where  Ucase(fieldName1)='PACKSHOWPARTYMESSAGE'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        Else
            strQuery = "Select * From Parameter2 Where ucase(fieldName1) ='PACKSHOWPARTYMESSAGE'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                StrSql = "Insert Into Parameter2(FieldName1,FieldValue1) Values('PACKSHOWPARTYMESSAGE',0)"
            Else
                ' Set to 0 when cleared.
                StrSql = "Update Parameter2 set FieldValue1=0 where Ucase(fieldName1)='PACKSHOWPARTYMESSAGE'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        End If

        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' PACKMRPSTOP stores 1 or 0 from ChkPackMrpStop.
        If Sk_FrmParaNew.ChkPackMrpStop.Checked = True Then
            strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='PACKMRPSTOP'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' Insert with 1.
                StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('PACKMRPSTOP',1)"
            Else
                StrSql = "Update Parameter2 set FieldValue1=1 where  Ucase(fieldName1)='PACKMRPSTOP'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        Else
            strQuery = "Select * From Parameter2 Where ucase(fieldName1) ='PACKMRPSTOP'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                StrSql = "Insert Into Parameter2(FieldName1,FieldValue1) Values('PACKMRPSTOP',0)"
            Else
                ' Update to 0.
                StrSql = "Update Parameter2 set FieldValue1=0 where Ucase(fieldName1)='PACKMRPSTOP'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        End If

        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' PACKMRPLOCK maps CmbPackMrplock with the same texts and codes as SALEMRPLOCK: 1 for
        ' manager or operator, 2 for all users, 0 otherwise.
        Dim intPackMrpLock As Integer
        If UCase(Sk_FrmParaNew.CmbPackMrplock.Text.Trim) = "RESTRICTION FOR MANAGER/OPERATOR" Then
            intPackMrpLock = 1
        ElseIf UCase(Sk_FrmParaNew.CmbPackMrplock.Text.Trim) = "RESTRICTION FOR ALL USER" Then
            intPackMrpLock = 2
        Else
            intPackMrpLock = 0
        End If
        strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='PACKMRPLOCK'"
        dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
        intRecordCnt = dtTemp.Rows.Count
        If intRecordCnt = 0 Then
            ' Inserts the lock code.
            StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('PACKMRPLOCK'," & intPackMrpLock & ")"
        Else
            ' Updates the lock code.
            StrSql = "Update Parameter2 Set FieldValue1=" & intPackMrpLock & " where  Ucase(fieldName1)='PACKMRPLOCK'"
        End If
        Cmd = New OleDb.OleDbCommand(StrSql, Cn)
        Cmd.ExecuteNonQuery()

        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' TOUTSHOWPARTYMESSAGE stores 1 or 0 from ChkToutShowPartyMessage.
        If Sk_FrmParaNew.ChkToutShowPartyMessage.Checked = True Then
            strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='TOUTSHOWPARTYMESSAGE'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' Created with 1 when absent.
                StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('TOUTSHOWPARTYMESSAGE',1)"
            Else
                StrSql = "Update Parameter2 set FieldValue1=1 where  Ucase(fieldName1)='TOUTSHOWPARTYMESSAGE'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        Else
            strQuery = "Select * From Parameter2 Where ucase(fieldName1) ='TOUTSHOWPARTYMESSAGE'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                StrSql = "Insert Into Parameter2(FieldName1,FieldValue1) Values('TOUTSHOWPARTYMESSAGE',0)"
            Else
                ' Reset to 0 when cleared.
                StrSql = "Update Parameter2 set FieldValue1=0 where Ucase(fieldName1)='TOUTSHOWPARTYMESSAGE'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        End If

        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' TOUTSTOPONDATE stores 1 or 0 from ChkToutStopOnDate.
        If Sk_FrmParaNew.ChkToutStopOnDate.Checked = True Then
            strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='TOUTSTOPONDATE'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' Insert with 1.
                StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('TOUTSTOPONDATE',1)"
            Else
                StrSql = "Update Parameter2 set FieldValue1=1 where  Ucase(fieldName1)='TOUTSTOPONDATE'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        Else
            strQuery = "Select * From Parameter2 Where ucase(fieldName1) ='TOUTSTOPONDATE'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                StrSql = "Insert Into Parameter2(FieldName1,FieldValue1) Values('TOUTSTOPONDATE',0)"
            Else
                ' Update to 0.
                StrSql = "Update Parameter2 set FieldValue1=0 where Ucase(fieldName1)='TOUTSTOPONDATE'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        End If


        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' RAISEJOURNALINTOUT stores 1 or 0 from ChkRaiseJournalInTout.
        If Sk_FrmParaNew.ChkRaiseJournalInTout.Checked = True Then
            strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='RAISEJOURNALINTOUT'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' Created with 1 on the first ticked save.
                StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('RAISEJOURNALINTOUT',1)"
            Else
                StrSql = "Update Parameter2 set FieldValue1=1 where  Ucase(fieldName1)='RAISEJOURNALINTOUT'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        Else
            strQuery = "Select * From Parameter2 Where ucase(fieldName1) ='RAISEJOURNALINTOUT'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                StrSql = "Insert Into Parameter2(FieldName1,FieldValue1) Values('RAISEJOURNALINTOUT',0)"
            Else
                ' Set to 0 when cleared.
                StrSql = "Update Parameter2 set FieldValue1=0 where Ucase(fieldName1)='RAISEJOURNALINTOUT'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        End If

        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' STOPONRSDISINTOUT stores 1 or 0 from ChkStopOnRsDisInTout.
        If Sk_FrmParaNew.ChkStopOnRsDisInTout.Checked = True Then
            strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='STOPONRSDISINTOUT'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' Insert with 1.
                StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('STOPONRSDISINTOUT',1)"
            Else
                StrSql = "Update Parameter2 set FieldValue1=1 where  Ucase(fieldName1)='STOPONRSDISINTOUT'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        Else
            strQuery = "Select * From Parameter2 Where ucase(fieldName1) ='STOPONRSDISINTOUT'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                StrSql = "Insert Into Parameter2(FieldName1,FieldValue1) Values('STOPONRSDISINTOUT',0)"
            Else
                ' Update to 0.
                StrSql = "Update Parameter2 set FieldValue1=0 where Ucase(fieldName1)='STOPONRSDISINTOUT'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        End If


        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' TOUTMRPSTOP stores 1 or 0 from ChkToutMrpStop.
        If Sk_FrmParaNew.ChkToutMrpStop.Checked = True Then
            strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='TOUTMRPSTOP'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' Created with 1 when absent.
                StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('TOUTMRPSTOP',1)"
            Else
                StrSql = "Update Parameter2 set FieldValue1=1 where  Ucase(fieldName1)='TOUTMRPSTOP'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        Else
            strQuery = "Select * From Parameter2 Where ucase(fieldName1) ='TOUTMRPSTOP'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                StrSql = "Insert Into Parameter2(FieldName1,FieldValue1) Values('TOUTMRPSTOP',0)"
            Else
                ' Reset to 0 when cleared.
                StrSql = "Update Parameter2 set FieldValue1=0 where Ucase(fieldName1)='TOUTMRPSTOP'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        End If


        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' EXPTOPRINT, like SCHEME, stores -1 when ChkExpToPrint is ticked and 0 when cleared, so
        ' -1 is its on value.
        If Sk_FrmParaNew.ChkExpToPrint.Checked = True Then
            strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='EXPTOPRINT'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' The literal -1 goes straight into FieldValue1.
                StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('EXPTOPRINT',-1)"
            Else
                StrSql = "Update Parameter2 set FieldValue1=-1 where  Ucase(fieldName1)='EXPTOPRINT'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        Else
            strQuery = "Select * From Parameter2 Where ucase(fieldName1) ='EXPTOPRINT'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                StrSql = "Insert Into Parameter2(FieldName1,FieldValue1) Values('EXPTOPRINT',0)"
            Else
                ' Cleared stores 0.
                StrSql = "Update Parameter2 set FieldValue1=0 where Ucase(fieldName1)='EXPTOPRINT'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        End If


        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' TOUTMRPLOCK maps cmbToutMrpLock with the same texts as the other MRP locks: 1 for
        ' manager or operator, 2 for all users, 0 otherwise.
        Dim intToutMrpLock As Integer
        If UCase(Sk_FrmParaNew.cmbToutMrpLock.Text.Trim) = "RESTRICTION FOR MANAGER/OPERATOR" Then
            intToutMrpLock = 1
        ElseIf UCase(Sk_FrmParaNew.cmbToutMrpLock.Text.Trim) = "RESTRICTION FOR ALL USER" Then
            intToutMrpLock = 2
        Else
            intToutMrpLock = 0
        End If
        strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='TOUTMRPLOCK'"
        dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
        intRecordCnt = dtTemp.Rows.Count
        If intRecordCnt = 0 Then
            ' Inserts the lock code.
            StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('TOUTMRPLOCK'," & intToutMrpLock & ")"
        Else
            ' Updates the lock code.
            StrSql = "Update Parameter2 Set FieldValue1=" & intToutMrpLock & " where  Ucase(fieldName1)='TOUTMRPLOCK'"
        End If
        Cmd = New OleDb.OleDbCommand(StrSql, Cn)
        Cmd.ExecuteNonQuery()

        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' PURSHOWPARTYMESSAGE stores 1 or 0 from ChkPurShowPartyMessage.
        If Sk_FrmParaNew.ChkPurShowPartyMessage.Checked = True Then
            strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='PURSHOWPARTYMESSAGE'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' Insert with 1.
                StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('PURSHOWPARTYMESSAGE',1)"
            Else
                StrSql = "Update Parameter2 set FieldValue1=1 where  Ucase(fieldName1)='PURSHOWPARTYMESSAGE'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        Else
            strQuery = "Select * From Parameter2 Where ucase(fieldName1) ='PURSHOWPARTYMESSAGE'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                StrSql = "Insert Into Parameter2(FieldName1,FieldValue1) Values('PURSHOWPARTYMESSAGE',0)"
            Else
                ' Update to 0.
                StrSql = "Update Parameter2 set FieldValue1=0 where Ucase(fieldName1)='PURSHOWPARTYMESSAGE'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        End If

        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' DEFAULTCASHCREDITPUR has only two outcomes: 'ACTIVATE CREDIT' gives 2, and every other
        ' text, including empty, gives 1. This block never writes 0.
        Dim intDefaultCashCreditPur As Integer
        If UCase(Sk_FrmParaNew.CmbDefaultCashCreditPur.Text.Trim) = "ACTIVATE CREDIT" Then
            intDefaultCashCreditPur = 2
        Else
            ' The fallback is 1, not 0, so a blank or unmatched combo still records the first
            ' choice.
            intDefaultCashCreditPur = 1
        End If
        strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='DEFAULTCASHCREDITPUR'"
        dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
        intRecordCnt = dtTemp.Rows.Count
        If intRecordCnt = 0 Then
            ' Inserts 1 or 2.
            StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('DEFAULTCASHCREDITPUR'," & intDefaultCashCreditPur & ")"
        Else
            ' Updates to 1 or 2.
            StrSql = "Update Parameter2 Set FieldValue1=" & intDefaultCashCreditPur & " where  Ucase(fieldName1)='DEFAULTCASHCREDITPUR'"
        End If
        Cmd = New OleDb.OleDbCommand(StrSql, Cn)
        Cmd.ExecuteNonQuery()

        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' LOCKINVNOPUR codes: 'LOCK INVOICE NO IN PURCHASE' gives 1, 'LOCK INVOICE NO IN
        ' TRANSFERIN' gives 2, 'LOCK INVOICE BOTH' gives 3, and any other text gives 0.
        Dim intLockinvnopur As Integer
        If UCase(Sk_FrmParaNew.CmbLockInvnoPur.Text.Trim) = "LOCK INVOICE NO IN PURCHASE" Then
            intLockinvnopur = 1
        ElseIf UCase(Sk_FrmParaNew.CmbLockInvnoPur.Text.Trim) = "LOCK INVOICE NO IN TRANSFERIN" Then
            intLockinvnopur = 2
        ElseIf UCase(Sk_FrmParaNew.CmbLockInvnoPur.Text.Trim) = "LOCK INVOICE BOTH" Then
            intLockinvnopur = 3
        Else
            intLockinvnopur = 0
        End If
        strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='LOCKINVNOPUR'"
        dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
        intRecordCnt = dtTemp.Rows.Count
        If intRecordCnt = 0 Then
            ' Inserts the code 0 to 3.
            StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('LOCKINVNOPUR'," & intLockinvnopur & ")"
        Else
            ' Updates the code 0 to 3.
            StrSql = "Update Parameter2 Set FieldValue1=" & intLockinvnopur & " where  Ucase(fieldName1)='LOCKINVNOPUR'"
        End If
        Cmd = New OleDb.OleDbCommand(StrSql, Cn)
        Cmd.ExecuteNonQuery()


        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' SHOWADJ pairs the flag from ChkShowAdj in FieldValue1 with the trimmed text of
        ' TxtShowAdj in FIELDVALUE3, the only setting here that uses that third column.
        If Sk_FrmParaNew.ChkShowAdj.Checked = True Then
            strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='SHOWADJ'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' The text fills the single '?' by position; the flag is a literal.
                StrSql = "Insert Into Parameter2(fieldName1,FieldValue1,FIELDVALUE3) Values('SHOWADJ',1,?)"
            Else
                StrSql = "Update Parameter2 set FieldValue1=1,FIELDVALUE3=? where  Ucase(fieldName1)='SHOWADJ'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            ' The trimmed text is bound in the ticked branch, and the cleared branch below binds
            ' it too, so the text survives toggling the box.
            Cmd.Parameters.AddWithValue("?", Sk_FrmParaNew.TxtShowAdj.Text.Trim)
            Cmd.ExecuteNonQuery()
        Else
            strQuery = "Select * From Parameter2 Where ucase(fieldName1) ='SHOWADJ'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' Cleared inserts 0 and still stores the text in FIELDVALUE3.
                StrSql = "Insert Into Parameter2(FieldName1,FieldValue1,FIELDVALUE3) Values('SHOWADJ',0,?)"
            Else
                ' The update writes both columns, so an edited text is saved even while the flag
                ' is off.
                StrSql = "Update Parameter2 set FieldValue1=0,FIELDVALUE3=? where Ucase(fieldName1)='SHOWADJ'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.Parameters.AddWithValue("?", Sk_FrmParaNew.TxtShowAdj.Text.Trim)
            Cmd.ExecuteNonQuery()
        End If

        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' MFG stores 1 or 0 from ChkMfg in FieldValue1.
        If Sk_FrmParaNew.ChkMfg.Checked = True Then
            strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='MFG'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' Insert with 1.
                StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('MFG',1)"
            Else
                StrSql = "Update Parameter2 set FieldValue1=1 where Ucase(fieldName1)='MFG'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        Else
            strQuery = "Select * From Parameter2 Where ucase(fieldName1) ='MFG'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                StrSql = "Insert Into Parameter2(FieldName1,FieldValue1) Values('MFG',0)"
            Else
                ' Update to 0.
                StrSql = "Update Parameter2 set FieldValue1=0 where Ucase(fieldName1)='MFG'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        End If

        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' SHOWMFGDATEPUR stores 1 or 0 from ChkShowMfgDatePur.
        If Sk_FrmParaNew.ChkShowMfgDatePur.Checked = True Then
            strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='SHOWMFGDATEPUR'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' Created with 1 when absent.
                StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('SHOWMFGDATEPUR',1)"
            Else
                StrSql = "Update Parameter2 set FieldValue1=1 where Ucase(fieldName1)='SHOWMFGDATEPUR'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        Else
            strQuery = "Select * From Parameter2 Where ucase(fieldName1) ='SHOWMFGDATEPUR'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                StrSql = "Insert Into Parameter2(FieldName1,FieldValue1) Values('SHOWMFGDATEPUR',0)"
            Else
                ' Reset to 0 when cleared.
                StrSql = "Update Parameter2 set FieldValue1=0 where Ucase(fieldName1)='SHOWMFGDATEPUR'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        End If

        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' PURDISFORMAT pairs the flag from ChkPurDisFormat in FieldValue1 with the trimmed text of
        ' TxtPurDisFormat in FiledValue2, saving the text whether the box is ticked or not.
        If Sk_FrmParaNew.ChkPurDisFormat.Checked = True Then
            strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='PURDISFORMAT'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' One placeholder for the text; the flag 1 is a literal.
                StrSql = "Insert Into Parameter2(fieldName1,FieldValue1,FiledValue2) Values('PURDISFORMAT',1,?)"
            Else
                StrSql = "Update Parameter2 set FieldValue1=1,FiledValue2=? where  Ucase(fieldName1)='PURDISFORMAT'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            ' Trimmed before binding, so surrounding spaces never reach the table.
            Cmd.Parameters.AddWithValue("?", Sk_FrmParaNew.TxtPurDisFormat.Text.Trim)
            Cmd.ExecuteNonQuery()
        Else
            strQuery = "Select * From Parameter2 Where ucase(fieldName1) ='PURDISFORMAT'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' The cleared branch inserts 0 alongside the same text.
                StrSql = "Insert Into Parameter2(FieldName1,FieldValue1,FiledValue2) Values('PURDISFORMAT',0,?)"
            Else
                ' The update keeps the flag and the text in step.
                StrSql = "Update Parameter2 set FieldValue1=0,FiledValue2=? where Ucase(fieldName1)='PURDISFORMAT'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.Parameters.AddWithValue("?", Sk_FrmParaNew.TxtPurDisFormat.Text.Trim)
            Cmd.ExecuteNonQuery()
        End If


        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' PURRATEDIFF stores 1 or 0 from ChkPurRateDiff.
        If Sk_FrmParaNew.ChkPurRateDiff.Checked = True Then
            strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='PURRATEDIFF'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' Insert with 1.
                StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('PURRATEDIFF',1)"
            Else
                StrSql = "Update Parameter2 set FieldValue1=1 where  Ucase(fieldName1)='PURRATEDIFF'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        Else
            strQuery = "Select * From Parameter2 Where ucase(fieldName1) ='PURRATEDIFF'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                StrSql = "Insert Into Parameter2(FieldName1,FieldValue1) Values('PURRATEDIFF',0)"
            Else
                ' Update to 0.
                StrSql = "Update Parameter2 set FieldValue1=0 where Ucase(fieldName1)='PURRATEDIFF'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        End If

        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' DISTLOCKPUR stores the number of discounts named in the text: 'USE 2 DISCOUNT' gives 2,
        ' 'USE 3 DISCOUNT' gives 3, 'USE 4 DISCOUNT' gives 4, and any other text gives 0. This
        ' block never writes 1.
        Dim inttdisdetl As Integer
        If UCase(Sk_FrmParaNew.Cmbdistlockpur.Text.Trim) = "USE 2 DISCOUNT" Then
            inttdisdetl = 2
        ElseIf UCase(Sk_FrmParaNew.Cmbdistlockpur.Text.Trim) = "USE 3 DISCOUNT" Then
            inttdisdetl = 3
        ElseIf UCase(Sk_FrmParaNew.Cmbdistlockpur.Text.Trim) = "USE 4 DISCOUNT" Then
            inttdisdetl = 4
        Else
            inttdisdetl = 0
        End If
        strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='DISTLOCKPUR'"
        dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
        intRecordCnt = dtTemp.Rows.Count
        If intRecordCnt = 0 Then
            ' Inserts 0, 2, 3 or 4.
            StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('DISTLOCKPUR'," & inttdisdetl & ")"
        Else
            ' Updates to 0, 2, 3 or 4.
            StrSql = "Update Parameter2 Set FieldValue1=" & inttdisdetl & " where  Ucase(fieldName1)='DISTLOCKPUR'"
        End If
        Cmd = New OleDb.OleDbCommand(StrSql, Cn)
        Cmd.ExecuteNonQuery()

        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' The multi-discount code is mapped from CmbMultiDiscConvCode: 'CALCULATE DISCOUNT
        ' RUPEES/QUANTITY' gives 1, 'CALCULATE DISCOUNT RUPEES' gives 2, 'CALCULATE DISCOUNT AFTER
        ' TAX/QTY' gives 3, 'CALCULATE DISCOUNT AFTER TAX.' gives 4, and any other text gives 0.
        Dim intMultiDiscConvCode As Integer
        ' Because matching is exact, 'CALCULATE DISCOUNT RUPEES/QUANTITY' is not taken for the
        ' shorter 'CALCULATE DISCOUNT RUPEES', whatever the order of the tests.
        If UCase(Sk_FrmParaNew.CmbMultiDiscConvCode.Text.Trim) = "CALCULATE DISCOUNT RUPEES/QUANTITY" Then
            intMultiDiscConvCode = 1
        ElseIf UCase(Sk_FrmParaNew.CmbMultiDiscConvCode.Text.Trim) = "CALCULATE DISCOUNT RUPEES" Then
            intMultiDiscConvCode = 2
        ElseIf UCase(Sk_FrmParaNew.CmbMultiDiscConvCode.Text.Trim) = "CALCULATE DISCOUNT AFTER TAX/QTY" Then
            intMultiDiscConvCode = 3
        ElseIf UCase(Sk_FrmParaNew.CmbMultiDiscConvCode.Text.Trim) = "CALCULATE DISCOUNT AFTER TAX." Then
            intMultiDiscConvCode = 4
        Else
            intMultiDiscConvCode = 0
        End If
        strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='MultiDiscConvCode'"
        dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
        intRecordCnt = dtTemp.Rows.Count
        If intRecordCnt = 0 Then
            StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('MultiDiscConvCode'," & intMultiDiscConvCode & ")"
        Else
            StrSql = "Update Parameter2 Set FieldValue1=" & intMultiDiscConvCode & " where  Ucase(fieldName1)='MultiDiscConvCode'"
        End If
        Cmd = New OleDb.OleDbCommand(StrSql, Cn)
        Cmd.ExecuteNonQuery()


        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' DIRECTORINDIRECTLBCHARGE is written on every save and holds two values in one row: the
        ' direct charge and the indirect charge.
        strQuery = "Select * From Parameter2 Where ucase(fieldName1) ='DIRECTORINDIRECTLBCHARGE'"
        dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
        intRecordCnt = dtTemp.Rows.Count
        If intRecordCnt = 0 Then
            ' The direct charge goes into FieldValue1 through Val, so '12.5' stores 12.5 and a
            ' blank box stores 0. The indirect charge goes into FiledValue2 as text bound to the
            ' '?'.
            StrSql = "Insert Into Parameter2(FieldName1,FieldValue1,FiledValue2) Values('DIRECTORINDIRECTLBCHARGE'," & Val(Sk_FrmParaNew.txtDirectLabourCharge.Text) & ",?)"
        Else
            ' The update writes the same two columns with the same conversions as the insert.
            StrSql = "Update Parameter2 set FieldValue1=" & Val(Sk_FrmParaNew.txtDirectLabourCharge.Text) & ",FiledValue2=? where Ucase(fieldName1)='DIRECTORINDIRECTLBCHARGE'"
        End If
        Cmd = New OleDb.OleDbCommand(StrSql, Cn)
        ' The indirect charge is trimmed text, not a number, so a value such as '8 per hour' is
        ' stored whole.
        Cmd.Parameters.AddWithValue("?", Sk_FrmParaNew.txtInDirectLabourCharge.Text.Trim)
        Cmd.ExecuteNonQuery()

        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' TINSHOWPARTYMESSAGE stores 1 or 0 from ChkTinShowPartyMessage.
        If Sk_FrmParaNew.ChkTinShowPartyMessage.Checked = True Then
            strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='TINSHOWPARTYMESSAGE'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' Insert with 1.
                StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('TINSHOWPARTYMESSAGE',1)"
            Else
                StrSql = "Update Parameter2 set FieldValue1=1 where  Ucase(fieldName1)='TINSHOWPARTYMESSAGE'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        Else
            strQuery = "Select * From Parameter2 Where ucase(fieldName1) ='TINSHOWPARTYMESSAGE'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                StrSql = "Insert Into Parameter2(FieldName1,FieldValue1) Values('TINSHOWPARTYMESSAGE',0)"
            Else
                ' Update to 0.
                StrSql = "Update Parameter2 set FieldValue1=0 where Ucase(fieldName1)='TINSHOWPARTYMESSAGE'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        End If

        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' DEFAULTCASHCREDITTIN follows DEFAULTCASHCREDITPUR: 'ACTIVATE CREDIT' gives 2, and any
        ' other text gives 1.
        Dim intDefaultCashCreditTin As Integer
        If UCase(Sk_FrmParaNew.CmbDefaultCashCreditTin.Text.Trim) = "ACTIVATE CREDIT" Then
            intDefaultCashCreditTin = 2
        Else
            intDefaultCashCreditTin = 1
        End If
        strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='DEFAULTCASHCREDITTIN'"
        dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
        intRecordCnt = dtTemp.Rows.Count
        If intRecordCnt = 0 Then
            ' Inserts 1 or 2.
            StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('DEFAULTCASHCREDITTIN'," & intDefaultCashCreditTin & ")"
        Else
            ' Updates to 1 or 2.
            StrSql = "Update Parameter2 Set FieldValue1=" & intDefaultCashCreditTin & " where  Ucase(fieldName1)='DEFAULTCASHCREDITTIN'"
        End If
        Cmd = New OleDb.OleDbCommand(StrSql, Cn)
        Cmd.ExecuteNonQuery()

        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' TINDISFORMAT pairs the flag from ChkTinDisFormat with the trimmed text of
        ' TxtTinDisFormat in FiledValue2, like PURDISFORMAT.
        If Sk_FrmParaNew.ChkTinDisFormat.Checked = True Then
            strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='TINDISFORMAT'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' One placeholder for the text; the flag 1 is a literal.
                StrSql = "Insert Into Parameter2(fieldName1,FieldValue1,FiledValue2) Values('TINDISFORMAT',1,?)"
            Else
                StrSql = "Update Parameter2 set FieldValue1=1,FiledValue2=? where  Ucase(fieldName1)='TINDISFORMAT'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            ' Binds the trimmed format text.
            Cmd.Parameters.AddWithValue("?", Sk_FrmParaNew.TxtTinDisFormat.Text.Trim)
            Cmd.ExecuteNonQuery()
        Else
            strQuery = "Select * From Parameter2 Where ucase(fieldName1) ='TINDISFORMAT'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' Cleared inserts 0 with the text.
                StrSql = "Insert Into Parameter2(FieldName1,FieldValue1,FiledValue2) Values('TINDISFORMAT',0,?)"
            Else
                StrSql = "Update Parameter2 set FieldValue1=0,FiledValue2=? where Ucase(fieldName1)='TINDISFORMAT'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            ' The same text is bound in the cleared branch, so it is kept while the flag is off.
            Cmd.Parameters.AddWithValue("?", Sk_FrmParaNew.TxtTinDisFormat.Text.Trim)
            Cmd.ExecuteNonQuery()
        End If


        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' DEFAULTPRINTSET is written on every save from Val of TxtDefaultPrintSet into
        ' FieldValue1.
        strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='DEFAULTPRINTSET'"
        dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
        intRecordCnt = dtTemp.Rows.Count
        If intRecordCnt = 0 Then
            ' For example '3' stores 3, '3 copies' stores 3 and an empty box stores 0.
            StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('DEFAULTPRINTSET'," & Val(Sk_FrmParaNew.TxtDefaultPrintSet.Text) & ")"
        Else
            ' Same Val conversion on the update path.
            StrSql = "Update Parameter2 Set FieldValue1=" & Val(Sk_FrmParaNew.TxtDefaultPrintSet.Text) & " where  Ucase(fieldName1)='DEFAULTPRINTSET'"
        End If
        Cmd = New OleDb.OleDbCommand(StrSql, Cn)
        Cmd.ExecuteNonQuery()

        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' EXPORTTOEXCELWITHCOMPANYINFO stores 1 or 0 from ChkExportToExcelWithCompanyInfo.
        If Sk_FrmParaNew.ChkExportToExcelWithCompanyInfo.Checked = True Then
            strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='EXPORTTOEXCELWITHCOMPANYINFO'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' Created with 1 when absent.
                StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('EXPORTTOEXCELWITHCOMPANYINFO',1)"
            Else
                StrSql = "Update Parameter2 set FieldValue1=1 where  Ucase(fieldName1)='EXPORTTOEXCELWITHCOMPANYINFO'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        Else
            strQuery = "Select * From Parameter2 Where ucase(fieldName1) ='EXPORTTOEXCELWITHCOMPANYINFO'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                StrSql = "Insert Into Parameter2(FieldName1,FieldValue1) Values('EXPORTTOEXCELWITHCOMPANYINFO',0)"
            Else
                ' Reset to 0 when cleared.
                StrSql = "Update Parameter2 set FieldValue1=0 where Ucase(fieldName1)='EXPORTTOEXCELWITHCOMPANYINFO'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        End If


        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' DEFAULTBATCHSIZE is written on every save from Val of TxtDefaultBatchSize into
        ' FieldValue1.
        strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='DEFAULTBATCHSIZE'"
        dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
        intRecordCnt = dtTemp.Rows.Count
        If intRecordCnt = 0 Then
            ' For example '100' stores 100, and text that does not start with a digit stores 0.
            StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('DEFAULTBATCHSIZE'," & Val(Sk_FrmParaNew.TxtDefaultBatchSize.Text) & ")"
        Else
            ' Same conversion on the update path.
            StrSql = "Update Parameter2 Set FieldValue1=" & Val(Sk_FrmParaNew.TxtDefaultBatchSize.Text) & " where  Ucase(fieldName1)='DEFAULTBATCHSIZE'"
        End If
        Cmd = New OleDb.OleDbCommand(StrSql, Cn)
        Cmd.ExecuteNonQuery()

        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' SHOWADJBILLSALESWISE stores 1 or 0 from ChkShowAdjBillSalesWise.
        If Sk_FrmParaNew.ChkShowAdjBillSalesWise.Checked = True Then
            strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='SHOWADJBILLSALESWISE'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' Insert with 1.
                StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('SHOWADJBILLSALESWISE',1)"
            Else
                StrSql = "Update Parameter2 set FieldValue1=1 where  Ucase(fieldName1)='SHOWADJBILLSALESWISE'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        Else
            strQuery = "Select * From Parameter2 Where ucase(fieldName1) ='SHOWADJBILLSALESWISE'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                StrSql = "Insert Into Parameter2(FieldName1,FieldValue1) Values('SHOWADJBILLSALESWISE',0)"
            Else
                ' Update to 0.
                StrSql = "Update Parameter2 set FieldValue1=0 where Ucase(fieldName1)='SHOWADJBILLSALESWISE'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        End If

        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' RESTRICTMONEYWITHOUTADJ stores 1 or 0 from ChkRestrictMoneyWithOutAdj.
        If Sk_FrmParaNew.ChkRestrictMoneyWithOutAdj.Checked = True Then
            strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='RESTRICTMONEYWITHOUTADJ'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' Created with 1 on the first ticked save.
                StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('RESTRICTMONEYWITHOUTADJ',1)"
            Else
                StrSql = "Update Parameter2 set FieldValue1=1 where  Ucase(fieldName1)='RESTRICTMONEYWITHOUTADJ'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        Else
            strQuery = "Select * From Parameter2 Where ucase(fieldName1) ='RESTRICTMONEYWITHOUTADJ'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                StrSql = "Insert Into Parameter2(FieldName1,FieldValue1) Values('RESTRICTMONEYWITHOUTADJ',0)"
            Else
                ' Set to 0 when cleared.
                StrSql = "Update Parameter2 set FieldValue1=0 where Ucase(fieldName1)='RESTRICTMONEYWITHOUTADJ'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        End If

        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' USETIMEMRT stores 1 or 0 from ChkUseTimeMrt.
        If Sk_FrmParaNew.ChkUseTimeMrt.Checked = True Then
            strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='USETIMEMRT'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' Insert with 1.
                StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('USETIMEMRT',1)"
            Else
                StrSql = "Update Parameter2 set FieldValue1=1 where  Ucase(fieldName1)='USETIMEMRT'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        Else
            strQuery = "Select * From Parameter2 Where ucase(fieldName1) ='USETIMEMRT'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                StrSql = "Insert Into Parameter2(FieldName1,FieldValue1) Values('USETIMEMRT',0)"
            Else
                ' Update to 0.
                StrSql = "Update Parameter2 set FieldValue1=0 where Ucase(fieldName1)='USETIMEMRT'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        End If

        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' SHOWPREVADJJOURNAL stores 1 or 0 from ChkShowPrevAdjJournal.
        If Sk_FrmParaNew.ChkShowPrevAdjJournal.Checked = True Then
            strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='SHOWPREVADJJOURNAL'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' Created with 1 when absent.
                StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('SHOWPREVADJJOURNAL',1)"
            Else
                StrSql = "Update Parameter2 set FieldValue1=1 where  Ucase(fieldName1)='SHOWPREVADJJOURNAL'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        Else
            strQuery = "Select * From Parameter2 Where ucase(fieldName1) ='SHOWPREVADJJOURNAL'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                StrSql = "Insert Into Parameter2(FieldName1,FieldValue1) Values('SHOWPREVADJJOURNAL',0)"
            Else
                ' Reset to 0 when cleared.
                StrSql = "Update Parameter2 set FieldValue1=0 where Ucase(fieldName1)='SHOWPREVADJJOURNAL'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        End If

        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' DLNOCHECKING codes: 'RESTRICT WITH DL NUMBER' gives 2, 'ALLOW AFTER MESSAGE' gives 1,
        ' and any other text gives 0. The higher code is tested first, but since each text is
        ' matched whole, the order does not change the result.
        Dim intDLNOChecking As Integer
        If UCase(Sk_FrmParaNew.CmbDlNoChecking.Text.Trim) = "RESTRICT WITH DL NUMBER" Then
            intDLNOChecking = 2
        ElseIf UCase(Sk_FrmParaNew.CmbDlNoChecking.Text.Trim) = "ALLOW AFTER MESSAGE" Then
            intDLNOChecking = 1
        Else
            intDLNOChecking = 0
        End If
        strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='DLNOCHECKING'"
        dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
        intRecordCnt = dtTemp.Rows.Count
        If intRecordCnt = 0 Then
            ' Inserts the code 0 to 2.
            StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('DLNOCHECKING'," & intDLNOChecking & ")"
        Else
            ' Updates the code 0 to 2.
            StrSql = "Update Parameter2 Set FieldValue1=" & intDLNOChecking & " where  Ucase(fieldName1)='DLNOCHECKING'"
        End If
        Cmd = New OleDb.OleDbCommand(StrSql, Cn)
        Cmd.ExecuteNonQuery()

        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' GSTCREDITLESSREGPARTY stores 1 or 0 from Chkgstcreditlessregparty; the
        ' unregistered-party key is saved separately just below.
        If Sk_FrmParaNew.Chkgstcreditlessregparty.Checked = True Then
            strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='GSTCREDITLESSREGPARTY'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' Insert with 1.
                StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('GSTCREDITLESSREGPARTY',1)"
            Else
                StrSql = "Update Parameter2 set FieldValue1=1 where  Ucase(fieldName1)='GSTCREDITLESSREGPARTY'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        Else
            strQuery = "Select * From Parameter2 Where ucase(fieldName1) ='GSTCREDITLESSREGPARTY'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                StrSql = "Insert Into Parameter2(FieldName1,FieldValue1) Values('GSTCREDITLESSREGPARTY',0)"
            Else
                ' Update to 0.
                StrSql = "Update Parameter2 set FieldValue1=0 where Ucase(fieldName1)='GSTCREDITLESSREGPARTY'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        End If


        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' GSTCREDITLESSUNREGPARTY stores 1 or 0 from Chkgstcreditlessunregparty.
        If Sk_FrmParaNew.Chkgstcreditlessunregparty.Checked = True Then
            strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='GSTCREDITLESSUNREGPARTY'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' Created with 1 when absent.
                StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('GSTCREDITLESSUNREGPARTY',1)"
            Else
                StrSql = "Update Parameter2 set FieldValue1=1 where  Ucase(fieldName1)='GSTCREDITLESSUNREGPARTY'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        Else
            strQuery = "Select * From Parameter2 Where ucase(fieldName1) ='GSTCREDITLESSUNREGPARTY'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                StrSql = "Insert Into Parameter2(FieldName1,FieldValue1) Values('GSTCREDITLESSUNREGPARTY',0)"
            Else
                ' Reset to 0 when cleared.
                StrSql = "Update Parameter2 set FieldValue1=0 where Ucase(fieldName1)='GSTCREDITLESSUNREGPARTY'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        End If

        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' AUTOOLDCOLLECTION stores 1 or 0 from ChkAutoOldCollection.
        If Sk_FrmParaNew.ChkAutoOldCollection.Checked = True Then
            strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='AUTOOLDCOLLECTION'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' Insert with 1.
                StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('AUTOOLDCOLLECTION',1)"
            Else
                StrSql = "Update Parameter2 set FieldValue1=1 where  Ucase(fieldName1)='AUTOOLDCOLLECTION'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        Else
            strQuery = "Select * From Parameter2 Where ucase(fieldName1) ='AUTOOLDCOLLECTION'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                StrSql = "Insert Into Parameter2(FieldName1,FieldValue1) Values('AUTOOLDCOLLECTION',0)"
            Else
                ' Update to 0.
                StrSql = "Update Parameter2 set FieldValue1=0 where Ucase(fieldName1)='AUTOOLDCOLLECTION'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        End If


        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' CREDITSHOWPARTYMESSAGE stores 1 or 0 from ChkCreditShowPartyMessage.
        If Sk_FrmParaNew.ChkCreditShowPartyMessage.Checked = True Then
            strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='CREDITSHOWPARTYMESSAGE'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' Created with 1 on the first ticked save.
                StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('CREDITSHOWPARTYMESSAGE',1)"
            Else
                StrSql = "Update Parameter2 set FieldValue1=1 where  Ucase(fieldName1)='CREDITSHOWPARTYMESSAGE'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        Else
            strQuery = "Select * From Parameter2 Where ucase(fieldName1) ='CREDITSHOWPARTYMESSAGE'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                StrSql = "Insert Into Parameter2(FieldName1,FieldValue1) Values('CREDITSHOWPARTYMESSAGE',0)"
            Else
                ' Set to 0 when cleared.
                StrSql = "Update Parameter2 set FieldValue1=0 where Ucase(fieldName1)='CREDITSHOWPARTYMESSAGE'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        End If

        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' DEBITSHOWPARTYMESSAGE stores 1 or 0 from ChkDebitShowPartyMessage.
        If Sk_FrmParaNew.ChkDebitShowPartyMessage.Checked = True Then
            strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='DEBITSHOWPARTYMESSAGE'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' Insert with 1.
                StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('DEBITSHOWPARTYMESSAGE',1)"
            Else
                StrSql = "Update Parameter2 set FieldValue1=1 where  Ucase(fieldName1)='DEBITSHOWPARTYMESSAGE'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        Else
            strQuery = "Select * From Parameter2 Where ucase(fieldName1) ='DEBITSHOWPARTYMESSAGE'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                StrSql = "Insert Into Parameter2(FieldName1,FieldValue1) Values('DEBITSHOWPARTYMESSAGE',0)"
            Else
                ' Update to 0.
                StrSql = "Update Parameter2 set FieldValue1=0 where Ucase(fieldName1)='DEBITSHOWPARTYMESSAGE'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        End If


        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' CSWISERPLINOUT stores 1 or 0 from ChkCsWiseRplInOut.
        If Sk_FrmParaNew.ChkCsWiseRplInOut.Checked = True Then
            strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='CSWISERPLINOUT'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' Created with 1 when absent.
                StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('CSWISERPLINOUT',1)"
            Else
                StrSql = "Update Parameter2 set FieldValue1=1 where  Ucase(fieldName1)='CSWISERPLINOUT'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        Else
            strQuery = "Select * From Parameter2 Where ucase(fieldName1) ='CSWISERPLINOUT'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                StrSql = "Insert Into Parameter2(FieldName1,FieldValue1) Values('CSWISERPLINOUT',0)"
            Else
                ' Reset to 0 when cleared.
                StrSql = "Update Parameter2 set FieldValue1=0 where Ucase(fieldName1)='CSWISERPLINOUT'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        End If

        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' SHOWQUOTATIONSERIES stores 1 or 0 from ChkShowQuotationSeries.
        If Sk_FrmParaNew.ChkShowQuotationSeries.Checked = True Then
            strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='SHOWQUOTATIONSERIES'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' Insert with 1.
                StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('SHOWQUOTATIONSERIES',1)"
            Else
                StrSql = "Update Parameter2 set FieldValue1=1 where  Ucase(fieldName1)='SHOWQUOTATIONSERIES'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        Else
            strQuery = "Select * From Parameter2 Where ucase(fieldName1) ='SHOWQUOTATIONSERIES'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                StrSql = "Insert Into Parameter2(FieldName1,FieldValue1) Values('SHOWQUOTATIONSERIES',0)"
            Else
                ' Update to 0.
                StrSql = "Update Parameter2 set FieldValue1=0 where Ucase(fieldName1)='SHOWQUOTATIONSERIES'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        End If

        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' QUOTSOMEOPTIONHIDE stores 1 or 0 from ChkQuotSomeOptionHide.
        If Sk_FrmParaNew.ChkQuotSomeOptionHide.Checked = True Then
            strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='QUOTSOMEOPTIONHIDE'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' Created with 1 on the first ticked save.
                StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('QUOTSOMEOPTIONHIDE',1)"
            Else
                StrSql = "Update Parameter2 set FieldValue1=1 where  Ucase(fieldName1)='QUOTSOMEOPTIONHIDE'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        Else
            strQuery = "Select * From Parameter2 Where ucase(fieldName1) ='QUOTSOMEOPTIONHIDE'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                StrSql = "Insert Into Parameter2(FieldName1,FieldValue1) Values('QUOTSOMEOPTIONHIDE',0)"
            Else
                ' Set to 0 when cleared.
                StrSql = "Update Parameter2 set FieldValue1=0 where Ucase(fieldName1)='QUOTSOMEOPTIONHIDE'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        End If


        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' STOCKUPDATEPREVYEAR stores 1 or 0 from ChkStockUpdatePrevYear.
        If Sk_FrmParaNew.ChkStockUpdatePrevYear.Checked = True Then
            strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='STOCKUPDATEPREVYEAR'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' Insert with 1.
                StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('STOCKUPDATEPREVYEAR',1)"
            Else
                StrSql = "Update Parameter2 set FieldValue1=1 where  Ucase(fieldName1)='STOCKUPDATEPREVYEAR'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        Else
            strQuery = "Select * From Parameter2 Where ucase(fieldName1) ='STOCKUPDATEPREVYEAR'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                StrSql = "Insert Into Parameter2(FieldName1,FieldValue1) Values('STOCKUPDATEPREVYEAR',0)"
            Else
                ' Update to 0.
                StrSql = "Update Parameter2 set FieldValue1=0 where Ucase(fieldName1)='STOCKUPDATEPREVYEAR'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        End If


        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' SALEORDERFVNAME stores 1 or 0 from ChkSaleOrderFvName.
        If Sk_FrmParaNew.ChkSaleOrderFvName.Checked = True Then
            strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='SALEORDERFVNAME'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' Created with 1 when absent.
                StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('SALEORDERFVNAME',1)"
            Else
                StrSql = "Update Parameter2 set FieldValue1=1 where  Ucase(fieldName1)='SALEORDERFVNAME'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        Else
            strQuery = "Select * From Parameter2 Where ucase(fieldName1) ='SALEORDERFVNAME'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                StrSql = "Insert Into Parameter2(FieldName1,FieldValue1) Values('SALEORDERFVNAME',0)"
            Else
                ' Reset to 0 when cleared.
                StrSql = "Update Parameter2 set FieldValue1=0 where Ucase(fieldName1)='SALEORDERFVNAME'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        End If

        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' CLEARDUESINBILLCOL stores 1 or 0 from ChkClearDuesInBillCol.
        If Sk_FrmParaNew.ChkClearDuesInBillCol.Checked = True Then
            strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='CLEARDUESINBILLCOL'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' Insert with 1.
                StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('CLEARDUESINBILLCOL',1)"
            Else
                StrSql = "Update Parameter2 set FieldValue1=1 where  Ucase(fieldName1)='CLEARDUESINBILLCOL'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        Else
            strQuery = "Select * From Parameter2 Where ucase(fieldName1) ='CLEARDUESINBILLCOL'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                StrSql = "Insert Into Parameter2(FieldName1,FieldValue1) Values('CLEARDUESINBILLCOL',0)"
            Else
                ' Update to 0.
                StrSql = "Update Parameter2 set FieldValue1=0 where Ucase(fieldName1)='CLEARDUESINBILLCOL'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        End If

        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' COMPANYORDERFORMSTYLE stores 1 or 0 from ChkCompanyOrderFormStyle.
        If Sk_FrmParaNew.ChkCompanyOrderFormStyle.Checked = True Then
            strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='COMPANYORDERFORMSTYLE'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' Created with 1 on the first ticked save.
                StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('COMPANYORDERFORMSTYLE',1)"
            Else
                StrSql = "Update Parameter2 set FieldValue1=1 where  Ucase(fieldName1)='COMPANYORDERFORMSTYLE'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        Else
            strQuery = "Select * From Parameter2 Where ucase(fieldName1) ='COMPANYORDERFORMSTYLE'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                StrSql = "Insert Into Parameter2(FieldName1,FieldValue1) Values('COMPANYORDERFORMSTYLE',0)"
            Else
                ' Set to 0 when cleared.
                StrSql = "Update Parameter2 set FieldValue1=0 where Ucase(fieldName1)='COMPANYORDERFORMSTYLE'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        End If

        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' TAXPLANSTYLE stores 1 or 0 from ChkTaxplanStyle.
        If Sk_FrmParaNew.ChkTaxplanStyle.Checked = True Then
            strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='TAXPLANSTYLE'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' Insert with 1.
                StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('TAXPLANSTYLE',1)"
            Else
                StrSql = "Update Parameter2 set FieldValue1=1 where  Ucase(fieldName1)='TAXPLANSTYLE'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        Else
            strQuery = "Select * From Parameter2 Where ucase(fieldName1) ='TAXPLANSTYLE'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                StrSql = "Insert Into Parameter2(FieldName1,FieldValue1) Values('TAXPLANSTYLE',0)"
            Else
                ' Update to 0.
                StrSql = "Update Parameter2 set FieldValue1=0 where Ucase(fieldName1)='TAXPLANSTYLE'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        End If

        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' MENUALENTSALEORDNO stores 1 or 0 from ChkMenualEntSaleOrdNo; the key is spelled exactly
        ' as written here, and readers must use the same spelling.
        If Sk_FrmParaNew.ChkMenualEntSaleOrdNo.Checked = True Then
            strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='MENUALENTSALEORDNO'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' Created with 1 when absent.
                StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('MENUALENTSALEORDNO',1)"
            Else
                StrSql = "Update Parameter2 set FieldValue1=1 where  Ucase(fieldName1)='MENUALENTSALEORDNO'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        Else
            strQuery = "Select * From Parameter2 Where ucase(fieldName1) ='MENUALENTSALEORDNO'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                StrSql = "Insert Into Parameter2(FieldName1,FieldValue1) Values('MENUALENTSALEORDNO',0)"
            Else
                ' Reset to 0 when cleared.
                StrSql = "Update Parameter2 set FieldValue1=0 where Ucase(fieldName1)='MENUALENTSALEORDNO'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        End If


        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' MANUALORDERSTYLE codes: 'ALERT MESSAGE BUT NOT ALLOW' gives 2, 'ALERT MESSAGE AND ALLOW'
        ' gives 1, and any other text gives 0. These are the same pairs used by CHECKSALEFREEQTY
        ' and COMPAREMRPNETRATE.
        Dim intManualOrderStyle As Integer
        If UCase(Sk_FrmParaNew.CmbManualOrderStyle.Text.Trim) = "ALERT MESSAGE BUT NOT ALLOW" Then
            intManualOrderStyle = 2
        ElseIf UCase(Sk_FrmParaNew.CmbManualOrderStyle.Text.Trim) = "ALERT MESSAGE AND ALLOW" Then
            intManualOrderStyle = 1
        Else
            intManualOrderStyle = 0
        End If
        strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='MANUALORDERSTYLE'"
        dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
        intRecordCnt = dtTemp.Rows.Count
        If intRecordCnt = 0 Then
            ' Inserts the code 0 to 2.
            StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('MANUALORDERSTYLE'," & intManualOrderStyle & ")"
        Else
            ' Updates the code 0 to 2.
            StrSql = "Update Parameter2 Set FieldValue1=" & intManualOrderStyle & " where  Ucase(fieldName1)='MANUALORDERSTYLE'"
        End If
        Cmd = New OleDb.OleDbCommand(StrSql, Cn)
        Cmd.ExecuteNonQuery()

        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' ORDINPARTYTYPE stores 1 or 0 from ChkOrdInPartyType.
        If Sk_FrmParaNew.ChkOrdInPartyType.Checked = True Then
            strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='ORDINPARTYTYPE'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' Insert with 1.
                StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('ORDINPARTYTYPE',1)"
            Else
                StrSql = "Update Parameter2 set FieldValue1=1 where  Ucase(fieldName1)='ORDINPARTYTYPE'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        Else
            strQuery = "Select * From Parameter2 Where ucase(fieldName1) ='ORDINPARTYTYPE'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                StrSql = "Insert Into Parameter2(FieldName1,FieldValue1) Values('ORDINPARTYTYPE',0)"
            Else
                ' Update to 0.
                StrSql = "Update Parameter2 set FieldValue1=0 where Ucase(fieldName1)='ORDINPARTYTYPE'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        End If

        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' HEADQTRREQUIRED stores 1 or 0 from CHKHEADQTRREQUIRED.
        If Sk_FrmParaNew.CHKHEADQTRREQUIRED.Checked = True Then
            strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='HEADQTRREQUIRED'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' Created with 1 on the first ticked save.
                StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('HEADQTRREQUIRED',1)"
            Else
                StrSql = "Update Parameter2 set FieldValue1=1 where  Ucase(fieldName1)='HEADQTRREQUIRED'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        Else
            strQuery = "Select * From Parameter2 Where ucase(fieldName1) ='HEADQTRREQUIRED'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                StrSql = "Insert Into Parameter2(FieldName1,FieldValue1) Values('HEADQTRREQUIRED',0)"
            Else
                ' Set to 0 when cleared.
                StrSql = "Update Parameter2 set FieldValue1=0 where Ucase(fieldName1)='HEADQTRREQUIRED'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        End If

        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' ALLOWDUPBREAKEPROD codes: 'RESTRICT WITH NO DUPLICATE PRODUCT' gives 2, 'ALLOW AFTER
        ' MESSAGE' gives 1, and any other text gives 0.
        Dim intAllowDupBreakeProd As Integer
        If UCase(Sk_FrmParaNew.CmbAllowDupBreakeProd.Text.Trim) = "RESTRICT WITH NO DUPLICATE PRODUCT" Then
            intAllowDupBreakeProd = 2
        ElseIf UCase(Sk_FrmParaNew.CmbAllowDupBreakeProd.Text.Trim) = "ALLOW AFTER MESSAGE" Then
            intAllowDupBreakeProd = 1
        Else
            intAllowDupBreakeProd = 0
        End If
        strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='ALLOWDUPBREAKEPROD'"
        dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
        intRecordCnt = dtTemp.Rows.Count
        If intRecordCnt = 0 Then
            ' Inserts the code 0 to 2.
            StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('ALLOWDUPBREAKEPROD'," & intAllowDupBreakeProd & ")"
        Else
            ' Updates the code 0 to 2.
            StrSql = "Update Parameter2 Set FieldValue1=" & intAllowDupBreakeProd & " where  Ucase(fieldName1)='ALLOWDUPBREAKEPROD'"
        End If
        Cmd = New OleDb.OleDbCommand(StrSql, Cn)
        Cmd.ExecuteNonQuery()

        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' The charge-wise tax code is mapped from CmbShowChargeWiseTax: 'SALERATE-DISC WISE TEX'
        ' gives 2, 'NET RATE WISE TEX' gives 1, and any other text gives 0. The texts are compared
        ' exactly as written, including the hyphen.
        Dim intShowChargeWiseTax As Integer
        If UCase(Sk_FrmParaNew.CmbShowChargeWiseTax.Text.Trim) = "SALERATE-DISC WISE TEX" Then
            intShowChargeWiseTax = 2
        ElseIf UCase(Sk_FrmParaNew.CmbShowChargeWiseTax.Text.Trim) = "NET RATE WISE TEX" Then
            intShowChargeWiseTax = 1
        Else
            intShowChargeWiseTax = 0
        End If
        strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='ShowChargeWiseTax'"
        dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
        intRecordCnt = dtTemp.Rows.Count
        If intRecordCnt = 0 Then
            StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('ShowChargeWiseTax'," & intShowChargeWiseTax & ")"
        Else
            StrSql = "Update Parameter2 Set FieldValue1=" & intShowChargeWiseTax & " where  Ucase(fieldName1)='ShowChargeWiseTax'"
        End If
        Cmd = New OleDb.OleDbCommand(StrSql, Cn)
        Cmd.ExecuteNonQuery()

        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' BATCHANDQTYLOCK stores 1 or 0 from ChkBatchAndQtyLock.
        If Sk_FrmParaNew.ChkBatchAndQtyLock.Checked = True Then
            strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='BATCHANDQTYLOCK'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' Insert with 1.
                StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('BATCHANDQTYLOCK',1)"
            Else
                StrSql = "Update Parameter2 set FieldValue1=1 where  Ucase(fieldName1)='BATCHANDQTYLOCK'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        Else
            strQuery = "Select * From Parameter2 Where ucase(fieldName1) ='BATCHANDQTYLOCK'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                StrSql = "Insert Into Parameter2(FieldName1,FieldValue1) Values('BATCHANDQTYLOCK',0)"
            Else
                ' Update to 0.
                StrSql = "Update Parameter2 set FieldValue1=0 where Ucase(fieldName1)='BATCHANDQTYLOCK'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        End If


        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' USETAXBREAK stores 1 or 0 from chkUseTaxBreak.
        If Sk_FrmParaNew.chkUseTaxBreak.Checked = True Then
            strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='USETAXBREAK'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' Created with 1 when absent.
                StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('USETAXBREAK',1)"
            Else
                StrSql = "Update Parameter2 set FieldValue1=1 where  Ucase(fieldName1)='USETAXBREAK'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        Else
            strQuery = "Select * From Parameter2 Where ucase(fieldName1) ='USETAXBREAK'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                StrSql = "Insert Into Parameter2(FieldName1,FieldValue1) Values('USETAXBREAK',0)"
            Else
                ' Reset to 0 when cleared.
                StrSql = "Update Parameter2 set FieldValue1=0 where Ucase(fieldName1)='USETAXBREAK'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        End If

        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' PRODUCTPNOSTYLE codes: 'CUSTOMISED AUTO BAR CODE GENERATION' gives 3, 'BARCODE WILL AUTO
        ' GENERATED' gives 2, 'ENTRY OF BAR CODE IS COMPULSORY' gives 1, and any other text gives
        ' 0. The trimmed text of TxtProductPnoStyle goes with the code into FiledValue2.
        Dim intProductPnoStyle As Integer
        If UCase(Sk_FrmParaNew.CmbProductPnoStyle.Text.Trim) = "CUSTOMISED AUTO BAR CODE GENERATION" Then
            intProductPnoStyle = 3
        ElseIf UCase(Sk_FrmParaNew.CmbProductPnoStyle.Text.Trim) = "BARCODE WILL AUTO GENERATED" Then
            intProductPnoStyle = 2
        ElseIf UCase(Sk_FrmParaNew.CmbProductPnoStyle.Text.Trim) = "ENTRY OF BAR CODE IS COMPULSORY" Then
            intProductPnoStyle = 1
        Else
            intProductPnoStyle = 0
        End If
        strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='PRODUCTPNOSTYLE'"
        dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
        intRecordCnt = dtTemp.Rows.Count
        If intRecordCnt = 0 Then
            ' The code is a literal in FieldValue1 and the text fills the single '?' for
            ' FiledValue2; for example code 3 is stored with whatever text the box holds.
            StrSql = "Insert Into Parameter2(fieldName1,FieldValue1,FiledValue2) Values('PRODUCTPNOSTYLE'," & intProductPnoStyle & ",?)"
        Else
            ' The update writes both columns, so a changed code or text is saved in one statement.
            StrSql = "Update Parameter2 Set FieldValue1=" & intProductPnoStyle & ",FiledValue2=? where  Ucase(fieldName1)='PRODUCTPNOSTYLE'"
        End If
        Cmd = New OleDb.OleDbCommand(StrSql, Cn)
        ' The text is bound on every save, whatever code was chosen.
        Cmd.Parameters.AddWithValue("?", Sk_FrmParaNew.TxtProductPnoStyle.Text.Trim)
        Cmd.ExecuteNonQuery()

        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' QUOTATIONWITHOUTBATCH stores 1 or 0 from ChkQuotationWithOutBatch.
        If Sk_FrmParaNew.ChkQuotationWithOutBatch.Checked = True Then
            strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='QUOTATIONWITHOUTBATCH'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' Insert with 1.
                StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('QUOTATIONWITHOUTBATCH',1)"
            Else
                StrSql = "Update Parameter2 set FieldValue1=1 where  Ucase(fieldName1)='QUOTATIONWITHOUTBATCH'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        Else
            strQuery = "Select * From Parameter2 Where ucase(fieldName1) ='QUOTATIONWITHOUTBATCH'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                StrSql = "Insert Into Parameter2(FieldName1,FieldValue1) Values('QUOTATIONWITHOUTBATCH',0)"
            Else
                ' Update to 0.
                StrSql = "Update Parameter2 set FieldValue1=0 where Ucase(fieldName1)='QUOTATIONWITHOUTBATCH'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        End If

        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' CHECKCREDITQTY codes: 'ALERT ON SALES RETURN QTY AS PER SALE' gives 2, 'RESTRICTION ON
        ' SALES RETURN QTY AS PER SALE' gives -1, and any other text gives 0. This block never
        ' writes 1.
        Dim intCheckCreditQty As Integer
        If UCase(Sk_FrmParaNew.CmbCheckCreditQty.Text.Trim) = "ALERT ON SALES RETURN QTY AS PER SALE" Then
            intCheckCreditQty = 2
        ElseIf UCase(Sk_FrmParaNew.CmbCheckCreditQty.Text.Trim) = "RESTRICTION ON SALES RETURN QTY AS PER SALE" Then
            ' The restriction is stored as -1, so readers must test for -1 rather than for a
            ' positive code.
            intCheckCreditQty = -1
        Else
            intCheckCreditQty = 0
        End If
        strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='CHECKCREDITQTY'"
        dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
        intRecordCnt = dtTemp.Rows.Count
        If intRecordCnt = 0 Then
            ' Inserts 2, -1 or 0.
            StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('CHECKCREDITQTY'," & intCheckCreditQty & ")"
        Else
            ' Updates to 2, -1 or 0.
            StrSql = "Update Parameter2 Set FieldValue1=" & intCheckCreditQty & " where  Ucase(fieldName1)='CHECKCREDITQTY'"
        End If
        Cmd = New OleDb.OleDbCommand(StrSql, Cn)
        Cmd.ExecuteNonQuery()

        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' OPENINGSCHEMECHECK stores 1 or 0 from ChkOpeningSchemeCheck.
        If Sk_FrmParaNew.ChkOpeningSchemeCheck.Checked = True Then
            strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='OPENINGSCHEMECHECK'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' Created with 1 when absent.
                StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('OPENINGSCHEMECHECK',1)"
            Else
                StrSql = "Update Parameter2 set FieldValue1=1 where  Ucase(fieldName1)='OPENINGSCHEMECHECK'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        Else
            strQuery = "Select * From Parameter2 Where ucase(fieldName1) ='OPENINGSCHEMECHECK'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                StrSql = "Insert Into Parameter2(FieldName1,FieldValue1) Values('OPENINGSCHEMECHECK',0)"
            Else
                ' Reset to 0 when cleared.
                StrSql = "Update Parameter2 set FieldValue1=0 where Ucase(fieldName1)='OPENINGSCHEMECHECK'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        End If

        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' NOSTOPCURTINTOUTTAXPROD stores 1 or 0 from ChkNoStopCurTinToutTaxProd.
        If Sk_FrmParaNew.ChkNoStopCurTinToutTaxProd.Checked = True Then
            strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='NOSTOPCURTINTOUTTAXPROD'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' Insert with 1.
                StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('NOSTOPCURTINTOUTTAXPROD',1)"
            Else
                StrSql = "Update Parameter2 set FieldValue1=1 where  Ucase(fieldName1)='NOSTOPCURTINTOUTTAXPROD'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        Else
            strQuery = "Select * From Parameter2 Where ucase(fieldName1) ='NOSTOPCURTINTOUTTAXPROD'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                StrSql = "Insert Into Parameter2(FieldName1,FieldValue1) Values('NOSTOPCURTINTOUTTAXPROD',0)"
            Else
                ' Update to 0.
                StrSql = "Update Parameter2 set FieldValue1=0 where Ucase(fieldName1)='NOSTOPCURTINTOUTTAXPROD'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        End If

        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' PRODUCTWTCAPTION pairs the flag from ChkProductWtCaption in FieldValue1 with the trimmed
        ' caption text of TxtProductWtCaption in FiledValue2, saved in both branches.
        If Sk_FrmParaNew.ChkProductWtCaption.Checked = True Then
            strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='PRODUCTWTCAPTION'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' The caption fills the single '?'; the flag is a literal.
                StrSql = "Insert Into Parameter2(fieldName1,FieldValue1,FiledValue2) Values('PRODUCTWTCAPTION',1,?)"
            Else
                StrSql = "Update Parameter2 set FieldValue1=1,FiledValue2=? where  Ucase(fieldName1)='PRODUCTWTCAPTION'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            ' Binds the trimmed caption.
            Cmd.Parameters.AddWithValue("?", Sk_FrmParaNew.TxtProductWtCaption.Text.Trim)
            Cmd.ExecuteNonQuery()
        Else
            strQuery = "Select * From Parameter2 Where ucase(fieldName1) ='PRODUCTWTCAPTION'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' Cleared inserts 0 and still stores the caption.
                StrSql = "Insert Into Parameter2(FieldName1,FieldValue1,FiledValue2) Values('PRODUCTWTCAPTION',0,?)"
            Else
                StrSql = "Update Parameter2 set FieldValue1=0,FiledValue2=? where Ucase(fieldName1)='PRODUCTWTCAPTION'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            ' The same caption is bound in the cleared branch, so it is not lost while the flag is
            ' off.
            Cmd.Parameters.AddWithValue("?", Sk_FrmParaNew.TxtProductWtCaption.Text.Trim)
            Cmd.ExecuteNonQuery()
        End If


        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' PRODUCTWTFORMAT stores 1 or 0 from ChkProductWtFormat.
        If Sk_FrmParaNew.ChkProductWtFormat.Checked = True Then
            strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='PRODUCTWTFORMAT'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' Insert with 1.
                StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('PRODUCTWTFORMAT',1)"
            Else
                StrSql = "Update Parameter2 set FieldValue1=1 where  Ucase(fieldName1)='PRODUCTWTFORMAT'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        Else
            strQuery = "Select * From Parameter2 Where ucase(fieldName1) ='PRODUCTWTFORMAT'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                StrSql = "Insert Into Parameter2(FieldName1,FieldValue1) Values('PRODUCTWTFORMAT',0)"
            Else
                ' Update to 0.
                StrSql = "Update Parameter2 set FieldValue1=0 where Ucase(fieldName1)='PRODUCTWTFORMAT'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        End If

        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' PRODUCTCSFORMAT stores 1 or 0 from ChkProductCsFormat.
        If Sk_FrmParaNew.ChkProductCsFormat.Checked = True Then
            strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='PRODUCTCSFORMAT'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' Created with 1 when absent.
                StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('PRODUCTCSFORMAT',1)"
            Else
                StrSql = "Update Parameter2 set FieldValue1=1 where  Ucase(fieldName1)='PRODUCTCSFORMAT'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        Else
            strQuery = "Select * From Parameter2 Where ucase(fieldName1) ='PRODUCTCSFORMAT'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                StrSql = "Insert Into Parameter2(FieldName1,FieldValue1) Values('PRODUCTCSFORMAT',0)"
            Else
                ' Reset to 0 when cleared.
                StrSql = "Update Parameter2 set FieldValue1=0 where Ucase(fieldName1)='PRODUCTCSFORMAT'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        End If

        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' UPDATEEXISTBATCH stores 1 or 0 from ChkUpdateExistBatch.
        If Sk_FrmParaNew.ChkUpdateExistBatch.Checked = True Then
            strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='UPDATEEXISTBATCH'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' Insert with 1.
                StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('UPDATEEXISTBATCH',1)"
            Else
                StrSql = "Update Parameter2 set FieldValue1=1 where  Ucase(fieldName1)='UPDATEEXISTBATCH'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        Else
            strQuery = "Select * From Parameter2 Where ucase(fieldName1) ='UPDATEEXISTBATCH'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                StrSql = "Insert Into Parameter2(FieldName1,FieldValue1) Values('UPDATEEXISTBATCH',0)"
            Else
                ' Update to 0.
                StrSql = "Update Parameter2 set FieldValue1=0 where Ucase(fieldName1)='UPDATEEXISTBATCH'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        End If

        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' USEBALANCEQTY stores 1 or 0 from ChkUseBalanceQty.
        If Sk_FrmParaNew.ChkUseBalanceQty.Checked = True Then
            strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='USEBALANCEQTY'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' Created with 1 on the first ticked save.
                StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('USEBALANCEQTY',1)"
            Else
                StrSql = "Update Parameter2 set FieldValue1=1 where Ucase(fieldName1)='USEBALANCEQTY'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        Else
            strQuery = "Select * From Parameter2 Where ucase(fieldName1) ='USEBALANCEQTY'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                StrSql = "Insert Into Parameter2(FieldName1,FieldValue1) Values('USEBALANCEQTY',0)"
            Else
                ' Set to 0 when cleared.
                StrSql = "Update Parameter2 set FieldValue1=0 where Ucase(fieldName1)='USEBALANCEQTY'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        End If


        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' DELETEALLSTOCKENTRY stores 1 or 0 from ChkDeleteAllStockEntry.
        If Sk_FrmParaNew.ChkDeleteAllStockEntry.Checked = True Then
            strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='DELETEALLSTOCKENTRY'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' Insert with 1.
                StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('DELETEALLSTOCKENTRY',1)"
            Else
                StrSql = "Update Parameter2 set FieldValue1=1 where Ucase(fieldName1)='DELETEALLSTOCKENTRY'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        Else
            strQuery = "Select * From Parameter2 Where ucase(fieldName1) ='DELETEALLSTOCKENTRY'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                StrSql = "Insert Into Parameter2(FieldName1,FieldValue1) Values('DELETEALLSTOCKENTRY',0)"
            Else
                ' Update to 0.
                StrSql = "Update Parameter2 set FieldValue1=0 where Ucase(fieldName1)='DELETEALLSTOCKENTRY'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        End If

        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' SHOWSTOCKFLDFORECOM pairs the flag from ChkShowStockFldForECom in FieldValue1 with the
        ' trimmed text of TxtShowStockFldForECom in FiledValue2.
        If Sk_FrmParaNew.ChkShowStockFldForECom.Checked = True Then
            strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='SHOWSTOCKFLDFORECOM'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' The text fills the single placeholder; the flag is a literal.
                StrSql = "Insert Into Parameter2(fieldName1,FieldValue1,FiledValue2) Values('SHOWSTOCKFLDFORECOM',1,?)"
            Else
                StrSql = "Update Parameter2 set FieldValue1=1,FiledValue2=? where Ucase(fieldName1)='SHOWSTOCKFLDFORECOM'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            ' Binds the trimmed text.
            Cmd.Parameters.AddWithValue("?", Sk_FrmParaNew.TxtShowStockFldForECom.Text.Trim)
            Cmd.ExecuteNonQuery()
        Else
            strQuery = "Select * From Parameter2 Where ucase(fieldName1) ='SHOWSTOCKFLDFORECOM'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' Cleared inserts 0 alongside the same text.
                StrSql = "Insert Into Parameter2(FieldName1,FieldValue1,FiledValue2) Values('SHOWSTOCKFLDFORECOM',0,?)"
            Else
                StrSql = "Update Parameter2 set FieldValue1=0,FiledValue2=? where Ucase(fieldName1)='SHOWSTOCKFLDFORECOM'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            ' Binds the same text in the cleared branch, so it survives toggling.
            Cmd.Parameters.AddWithValue("?", Sk_FrmParaNew.TxtShowStockFldForECom.Text.Trim)
            Cmd.ExecuteNonQuery()
        End If

        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' LESSQTYONBKGEXP stores 1 or 0 from ChkLessQtyOnBkgExp.
        If Sk_FrmParaNew.ChkLessQtyOnBkgExp.Checked = True Then
            strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='LESSQTYONBKGEXP'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' Created with 1 when absent.
                StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('LESSQTYONBKGEXP',1)"
            Else
                StrSql = "Update Parameter2 set FieldValue1=1 where  Ucase(fieldName1)='LESSQTYONBKGEXP'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        Else
            strQuery = "Select * From Parameter2 Where ucase(fieldName1) ='LESSQTYONBKGEXP'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                StrSql = "Insert Into Parameter2(FieldName1,FieldValue1) Values('LESSQTYONBKGEXP',0)"
            Else
                ' Reset to 0 when cleared.
                StrSql = "Update Parameter2 set FieldValue1=0 where Ucase(fieldName1)='LESSQTYONBKGEXP'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        End If


        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' LOOSEPRODUCT stores 1 or 0 from ChkLooseProduct.
        If Sk_FrmParaNew.ChkLooseProduct.Checked = True Then
            strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='LOOSEPRODUCT'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' Insert with 1.
                StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('LOOSEPRODUCT',1)"
            Else
                StrSql = "Update Parameter2 set FieldValue1=1 where  Ucase(fieldName1)='LOOSEPRODUCT'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        Else
            strQuery = "Select * From Parameter2 Where ucase(fieldName1) ='LOOSEPRODUCT'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                StrSql = "Insert Into Parameter2(FieldName1,FieldValue1) Values('LOOSEPRODUCT',0)"
            Else
                ' Update to 0.
                StrSql = "Update Parameter2 set FieldValue1=0 where Ucase(fieldName1)='LOOSEPRODUCT'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        End If


        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' SALEORDERBATCH stores 1 or 0 from ChkSaleOrderBatch.
        If Sk_FrmParaNew.ChkSaleOrderBatch.Checked = True Then
            strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='SALEORDERBATCH'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' Created with 1 on the first ticked save.
                StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('SALEORDERBATCH',1)"
            Else
                StrSql = "Update Parameter2 set FieldValue1=1 where  Ucase(fieldName1)='SALEORDERBATCH'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        Else
            strQuery = "Select * From Parameter2 Where ucase(fieldName1) ='SALEORDERBATCH'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                StrSql = "Insert Into Parameter2(FieldName1,FieldValue1) Values('SALEORDERBATCH',0)"
            Else
                ' Set to 0 when cleared.
                StrSql = "Update Parameter2 set FieldValue1=0 where Ucase(fieldName1)='SALEORDERBATCH'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        End If

        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' USEPOLDARI stores 1 or 0 from ChkUsePoldari.
        If Sk_FrmParaNew.ChkUsePoldari.Checked = True Then
            strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='USEPOLDARI'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' Insert with 1.
                StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('USEPOLDARI',1)"
            Else
                StrSql = "Update Parameter2 set FieldValue1=1 where  Ucase(fieldName1)='USEPOLDARI'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        Else
            strQuery = "Select * From Parameter2 Where ucase(fieldName1) ='USEPOLDARI'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                StrSql = "Insert Into Parameter2(FieldName1,FieldValue1) Values('USEPOLDARI',0)"
            Else
                ' Update to 0.
                StrSql = "Update Parameter2 set FieldValue1=0 where Ucase(fieldName1)='USEPOLDARI'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        End If


        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' COMPANYORDERBATCH stores 1 or 0 from ChkCompanyOrderBatch.
        If Sk_FrmParaNew.ChkCompanyOrderBatch.Checked = True Then
            strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='COMPANYORDERBATCH'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' Created with 1 when absent.
                StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('COMPANYORDERBATCH',1)"
            Else
                StrSql = "Update Parameter2 set FieldValue1=1 where  Ucase(fieldName1)='COMPANYORDERBATCH'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        Else
            strQuery = "Select * From Parameter2 Where ucase(fieldName1) ='COMPANYORDERBATCH'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                StrSql = "Insert Into Parameter2(FieldName1,FieldValue1) Values('COMPANYORDERBATCH',0)"
            Else
                ' Reset to 0 when cleared.
                StrSql = "Update Parameter2 set FieldValue1=0 where Ucase(fieldName1)='COMPANYORDERBATCH'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        End If

        dtTemp = New DataTable
        Cmd = New OleDb.OleDbCommand
        ' SHOWPRODUCTDETAIL stores 1 or 0 from ChkShowProductDetail.
        If Sk_FrmParaNew.ChkShowProductDetail.Checked = True Then
            strQuery = "Select * From Parameter2 Where Ucase(fieldName1) ='SHOWPRODUCTDETAIL'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                ' Insert with 1.
                StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('SHOWPRODUCTDETAIL',1)"
            Else
                StrSql = "Update Parameter2 set FieldValue1=1 where  Ucase(fieldName1)='SHOWPRODUCTDETAIL'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        Else
            strQuery = "Select * From Parameter2 Where ucase(fieldName1) ='SHOWPRODUCTDETAIL'"
            dtTemp = pmsFillDataTable(strQuery, ADOStrcnn)
            intRecordCnt = dtTemp.Rows.Count
            If intRecordCnt = 0 Then
                StrSql = "Insert Into Parameter2(FieldName1,FieldValue1) Values('SHOWPRODUCTDETAIL',0)"
            Else
                ' Update to 0.
                StrSql = "Update Parameter2 set FieldValue1=0 where Ucase(fieldName1)='SHOWPRODUCTDETAIL'"
            End If
            Cmd = New OleDb.OleDbCommand(StrSql, Cn)
            Cmd.ExecuteNonQuery()
        End If

        ' The last setting, CASHBILLINGDISABLEINSALETOUT, counts its rows differently from every
        ' block above.
        Cmd = New OleDb.OleDbCommand
        ' Cleared first, so the count read below is the only one this block acts on.
        intRecordCnt = 0
        ' Asks the database for Count(*) instead of filling a DataTable. The same zero-or-more
        ' test then picks the insert or the update.
        strQuery = "Select Count(*) From Parameter2 Where Ucase(fieldName1) ='CASHBILLINGDISABLEINSALETOUT'"
        ' Runs on the already-open Cn rather than through pmsFillDataTable and the connection
        ' string.
        Cmd = New OleDb.OleDbCommand(strQuery, Cn)
        ' Convert.ToInt32 turns the scalar count into an Integer. A count of 2 or more still
        ' routes to the update, which rewrites every matching row.
        intRecordCnt = Convert.ToInt32(Cmd.ExecuteScalar())
        Dim intCashBillingDisable As Short
        ' Stores the combo's position itself rather than a mapped code. The first item gives 0,
        ' the third gives 2, and no selection gives -1, which CShort keeps as -1.
        intCashBillingDisable = CShort(Sk_FrmParaNew.CmbCashBillingDisable.SelectedIndex)
        If intRecordCnt = 0 Then
            ' The Short is concatenated as a literal, so a missing selection is written as -1 in
            ' FieldValue1.
            StrSql = "Insert Into Parameter2(fieldName1,FieldValue1) Values('CASHBILLINGDISABLEINSALETOUT'," & intCashBillingDisable & ")"
        Else
            ' Overwrites FieldValue1 on every row with this key in any casing.
            StrSql = "Update Parameter2 set FieldValue1=" & intCashBillingDisable & " where  Ucase(fieldName1)='CASHBILLINGDISABLEINSALETOUT'"
        End If
        Cmd = New OleDb.OleDbCommand(StrSql, Cn)
        ' The final write of the method; once it succeeds, every setting on the form has been
        ' saved.
        Cmd.ExecuteNonQuery()

        ' Closed only after all settings are written. The lookups made through pmsFillDataTable
        ' were given the connection string, not Cn.
        Cn.Close()
    End Sub
End Module
