' Runs SQL typed on the Utility form, fills the Utility form's combo boxes, and rewrites product
' tax plans in bulk through the shared pms.Db DAO database. UtilityComboAddTaxPlan loads groups,
' parties and SALE/PURCHASE into the combos that ChangeTaxPlan later reads. ChangeTaxPlan first
' copies the database file to a timestamped .bak, then builds one UPDATE on product's saletax or
' purchasetax. For SALE with the rates box checked, it first calls HandleLessTaxSelections, which
' cuts rates by percentages in stock and prodstockopening and logs to UpdateRate, creating that
' table or adding its missing columns. UpdateExciseFromOldMRP and UtilityComboAddInterChangeRate
' are standalone helpers on the same tables and form.
Imports pmsCommonNet4V2.pms

Imports Microsoft.Office.Interop.Access
Imports System.Data.OleDb
Imports System.Data
Partial Module pmsModServiceMenu

    ''' <summary>
    ''' Executes the contents of Utility.Text1 verbatim as SQL. Because of On Error Resume Next, a
    ''' failing statement raises no error and the record-count message is still shown. No return
    ''' value is ever assigned.
    ''' </summary>
    Public Function SelectedStatement()
        On Error Resume Next
        Dim Statement As String = String.Empty
        Statement = Utility.Text1.Text
        ' Blank or whitespace-only input returns before anything is executed.
        If Statement.Trim.Length = 0 Then Exit Function
        Db.Execute(Statement)
        MessageBox.Show("No. of Records Affected :" & pms.Db.RecordsAffected)
        Exit Function
    End Function

    ''' <summary>
    ''' Fills Combo1 with group names from Mytable7, Combo2 with parties of accounttype 2, and
    ''' Combo5 with SALE/PURCHASE, then shows Frame1 and the form.
    ''' </summary>
    Public Sub UtilityComboAddTaxPlan()
        On Error GoTo err_ex
        Dim rsRs As Dao.Recordset = Nothing
        Dim sqlstr As String = String.Empty
        Utility.Combo1.Items.Clear()
        ' MoveFirst is only called when rows exist. On an empty recordset EOF is already true, so
        ' the loop below adds nothing.
        If pms.Mytable7.RecordCount > 0 Then pms.Mytable7.MoveFirst()
        Do While Not pms.Mytable7.EOF
            Utility.Combo1.Items.Add(pms.Mytable7.Fields("groupname").Value)
            pms.Mytable7.MoveNext()
        Loop

        Utility.Combo2.Items.Clear()
        sqlstr = "select party.* from party where accounttype = 2 " _
        & " order by pname"
        rsRs = pms.Db.OpenRecordset(sqlstr, Dao.RecordsetTypeEnum.dbOpenDynaset)
        If rsRs.RecordCount > 0 Then rsRs.MoveFirst()
Ui_Fi:  Do While Not rsRs.EOF
            ' Three spaces separate the name from the code so ChangeTaxPlan can take the code from
            ' the text after the last space.
            Utility.Combo2.Items.Add(rsRs.Fields("pname").Value & "   " & rsRs.Fields("pcode").Value.ToString.Trim())
            rsRs.MoveNext()
            If rsRs.EOF Then Exit Do
        Loop

        Utility.Frame1.Visible = True

        Utility.Combo5.Items.Clear()
        Utility.Combo5.Items.Add("SALE")
        Utility.Combo5.Items.Add("PURCHASE")

        Utility.Show()

        sqlstr = Nothing
        rsRs = Nothing
        Exit Sub
err_ex:
        ' A lock or update conflict waits 2 seconds and Resume retries the same statement,
        ' repeating for as long as the lock persists. Any other error skips to the following
        ' statement.
        If Err.Description.Contains("currently locked by user") Or Err.Description.Contains("Could not update") Then
            Threading.Thread.Sleep(2000)
            Resume
        End If
        Resume Next
    End Sub

    ''' <summary>
    ''' Backs up the database file, validates the combo selections, updates the tax plan column of
    ''' matching products, and logs the change when UpdateRate exists.
    ''' </summary>
    Public Function ChangeTaxPlan()
        ' The copy sits beside the database and is named from its file name, "_TaxChange_" and the
        ' current timestamp with a .bak extension. A copy made in the same second is overwritten.
        Try
            Dim dbPath As String = pms.Db.Name
            Dim backupDir As String = IO.Path.GetDirectoryName(dbPath)
            Dim dbName As String = IO.Path.GetFileNameWithoutExtension(dbPath)
            Dim extension As String = IO.Path.GetExtension(dbPath)
            Dim backupFile As String = dbName & "_TaxChange_" & Date.Now.ToString("yyyy-MM-dd_HH-mm-ss") & ".bak"
            Dim backupFullPath As String = IO.Path.Combine(backupDir, backupFile)
            IO.File.Copy(dbPath, backupFullPath, True)
        Catch ex As Exception
            MsgBox("Backup failed: " & ex.Message, MsgBoxStyle.Critical)
            ' A failed backup aborts the whole change by jumping to the label at the end of the
            ' function.
            GoTo err_ex
        End Try


        Dim mrp As String = Utility.txtMRP.Text
        Dim saleRate As String = Utility.txtSaleRate.Text
        Dim tradeRate As String = Utility.txtTradeRate.Text
        Dim instantRate As String = Utility.txtInstantRate.Text
        ' This checkbox decides whether HandleLessTaxSelections runs, and it only takes effect for
        ' SALE.
        Dim updateAgain As Boolean = Utility.chkShowRates.Checked

        Dim hsn As String = Utility.hsnselect.Text.Trim()

        Dim sqlstr As String = String.Empty
        Dim srchcolumn As String = String.Empty
        Dim applyfor As String = String.Empty
        Dim newtaxplan As String = String.Empty
        Dim grpName As String = String.Empty
        Dim companyname As String = String.Empty
        Dim companycode As Integer
        Dim strCompname As String = String.Empty
        Dim iStart As Integer
        Dim taxplan As String = String.Empty

        Dim msgtyp As MsgBoxStyle
        Dim ans As MsgBoxResult
        Dim msgwhat As String = String.Empty
        Dim msghead As String = String.Empty

        msgtyp = MsgBoxStyle.Question + MsgBoxStyle.YesNo
        msghead = ("Change TaxPlan In Products").Trim
        msgwhat = msghead + " !!! " & vbCr & "Are You Sure ?"

        ans = MsgBox(msgwhat, msgtyp)
        ' Answering No leaves the database untouched; only the backup has been made.
        If ans = vbNo Then Exit Function

        grpName = Utility.Combo1.Text
        companyname = Utility.Combo2.Text
        companycode = 0
        strCompname = companyname
        If strCompname.Trim.Length > 0 Then
            ' Worked example: "ACME LTD   105" has its last space at index 10, so iStart is 11 and
            ' the substring is "105".
            iStart = strCompname.LastIndexOf(" ") + 1
            ' Val yields 0 when the tail is not numeric, so the product filter becomes company =
            ' 0.
            companycode = Val(strCompname.Substring(iStart))
        End If
        taxplan = Utility.Combo3.Text
        ' With no old plan, a Yes answer continues and changes every product that matches the
        ' group and company filters, whatever plan it currently has. No returns focus to Combo3
        ' and exits.
        If taxplan.Trim.Length = 0 Then
            ans = MsgBox("Please Select Old TaxPlan or" & vbCr & _
            " You Want To Change To Taxes", _
            MsgBoxStyle.YesNo + MsgBoxStyle.Question _
            + MsgBoxStyle.DefaultButton2)
            If ans = vbNo Then Utility.Combo3.Focus() : GoTo err_ex
        End If

        newtaxplan = Utility.Combo4.Text
        If newtaxplan.Trim.Length = 0 Then
            MsgBox("Please Select New TaxPlan")
            Utility.Combo4.Focus()
            Exit Function
        End If

        applyfor = Utility.Combo5.Text
        If applyfor.Trim.Length = 0 Then
            MsgBox("Please Select Applicable For")
            Utility.Combo5.Focus()
            Exit Function
        Else
            ' Combo5 text chooses which product column is both filtered and rewritten: purchasetax
            ' or saletax.
            If applyfor = "PURCHASE" Then
                srchcolumn = "purchasetax"
            ElseIf applyfor = "SALE" Then
                srchcolumn = "saletax"
            End If
        End If


        ' Branch without an old plan. WHERE is chosen by which of group and company are filled,
        ' and the HSN box is ignored here.
        If taxplan.Trim.Length = 0 Then
            sqlstr = "update product set " & srchcolumn & " = " & "'" & newtaxplan.Replace("'", "''") & "'"
            If grpName.Trim.Length = 0 And companyname.Trim.Length = 0 Then
                sqlstr = "update product set " & srchcolumn & " = " & "'" & newtaxplan.Replace("'", "''") & "'"
            ElseIf grpName.Trim.Length > 0 And companyname.Trim.Length = 0 Then
                sqlstr = sqlstr & " where groupname ='" & grpName.Replace("'", "''") & "'"
            ElseIf grpName.Trim.Length = 0 And companyname.Trim.Length > 0 Then
                sqlstr = sqlstr & " where company =" & companycode
            ElseIf grpName.Trim.Length > 0 And companyname.Trim.Length > 0 Then
                sqlstr = sqlstr & " where groupname ='" & grpName.Replace("'", "''") & "' " _
                & " and company = " & companycode.ToString.Trim
            End If

        Else
            ' Branch with an old plan: match it, and also prodpack when an HSN is given. Group and
            ' company filters are appended with AND.
            sqlstr = "update product set " & srchcolumn & " = " & "'" & newtaxplan.Replace("'", "''") & "'" & " where " & srchcolumn & "=" & "'" & taxplan.Replace("'", "''") & "'"
            If hsn.Trim.Length > 0 Then
                sqlstr = sqlstr & " AND prodpack = '" & hsn.Replace("'", "''") & "'"
            End If
            ' Rebuilds the same base string, so with no group or company the statement equals the
            ' one built just above.
            If grpName.Trim.Length = 0 And companyname.Trim.Length = 0 Then
                sqlstr = "update product set " & srchcolumn & " = " & "'" & newtaxplan.Replace("'", "''") & "'" & " where " & srchcolumn & "=" & "'" & taxplan.Replace("'", "''") & "'"
                If hsn.Trim.Length > 0 Then
                    sqlstr = sqlstr & " AND prodpack = '" & hsn.Replace("'", "''") & "'"
                End If
            ElseIf grpName.Trim.Length > 0 And companyname.Trim.Length = 0 Then
                ' Example: SALE, old "GST5", new "GST12", group "SOAPS" gives update product set
                ' saletax = 'GST12' where saletax='GST5' and groupname ='SOAPS'.
                sqlstr = sqlstr & " and groupname ='" & grpName.Replace("'", "''") & "'"
            ElseIf grpName.Trim.Length = 0 And companyname.Trim.Length > 0 Then
                sqlstr = sqlstr & " and company =" & companycode
            ElseIf grpName.Trim.Length > 0 And companyname.Trim.Length > 0 Then
                sqlstr = sqlstr & " and groupname ='" & grpName.Replace("'", "''") & "' " _
                & " and company = " & companycode.ToString.Trim
            End If

        End If
        ' The rate cut runs before the product UPDATE. Its subquery selects products by saletax
        ' equal to the old plan, which they would no longer have afterwards. The rate boxes are
        ' then cleared.
        If applyfor = "SALE" Then
            If updateAgain Then
                HandleLessTaxSelections(taxplan, mrp, saleRate, tradeRate, instantRate, newtaxplan)
                Utility.txtMRP.Text = ""
                Utility.txtSaleRate.Text = ""
                Utility.txtTradeRate.Text = ""
                Utility.txtInstantRate.Text = ""
            End If

        End If

        ' RecordsAffected reports the rows changed by this statement alone.
        Db.Execute(sqlstr)
        MsgBox("No. Of Records Changed : " & Db.RecordsAffected)

        Dim useUpdateRate As Boolean = True
        Dim rsCheck As Dao.Recordset
        ' Opening UpdateRate is used only as an existence test. If it fails, no log row is
        ' written, because this method never creates the table.
        Try
            rsCheck = Db.OpenRecordset("UpdateRate", Dao.RecordsetTypeEnum.dbOpenSnapshot)
            rsCheck.Close()
            rsCheck = Nothing
        Catch ex As Exception
            useUpdateRate = False
        End Try

        If useUpdateRate Then
            Dim safeTaxPlan As String = taxplan.Replace("'", "''")
            Dim safeNewPlan As String = newtaxplan.Replace("'", "''")

            ' The date goes in as an Access #yyyy-MM-dd# literal and the time as text. When
            ' HandleLessTaxSelections ran, this adds a second log row for the same change.
            Dim logSql As String = "INSERT INTO UpdateRate (cdate, ctime, saletax, newtax) VALUES (#" & Date.Now.ToString("yyyy-MM-dd") & "#, '" & Date.Now.ToString("HH:mm:ss") & "', '" & safeTaxPlan & "', '" & safeNewPlan & "')"

            Db.Execute(logSql)
        End If

        sqlstr = Nothing
        srchcolumn = Nothing
        applyfor = Nothing
        newtaxplan = Nothing
        ans = Nothing
        taxplan = Nothing
        companycode = Nothing
        grpName = Nothing
        companyname = Nothing
        strCompname = Nothing
        iStart = Nothing
        msgtyp = Nothing
        msgwhat = Nothing
        msghead = Nothing
' The label sits at the very end, so every GoTo err_ex simply leaves the function.
err_ex:
    End Function

    ''' <summary>
    ''' Lowers each rate whose percentage box is filled, for products whose saletax equals SaleTax
    ''' (and prodpack equals the HSN, if given), in both prodstockopening and stock. It then logs
    ''' the change and resets instrate.
    ''' </summary>
    Private Sub HandleLessTaxSelections(SaleTax As String, mrp As String, saleRate As String, tradeRate As String, instantRate As String, NewTax As String)
        On Error GoTo err_ex
        Dim sql As String
        Dim hsn As String = Utility.hsnselect.Text

        ' The operator is fixed at "-", so every percentage is a reduction.
        Dim operation As String = "-"

        ' === Update stock & prodstockopening ===
        Dim setClauses As String = ""
        Dim whereClauses As String = ""

        If Not String.IsNullOrWhiteSpace(mrp) Then
            ' INT(x*100+0.5)/100 rounds a positive result half-up to 2 decimals. Example: mrp
            ' 99.99 with 12 gives 87.9912, then 8799.62, INT 8799, then 87.99. The percentage text
            ' is inserted unquoted, so it must be a numeric literal.
            setClauses &= $"mrp = INT((mrp {operation} (mrp * {mrp} / 100)) * 100 + 0.5) / 100,"
            ' These conditions are ANDed onto the whole statement, so a row with a null or zero
            ' value in any chosen column is skipped for all columns, not just that one.
            whereClauses &= " AND mrp IS NOT NULL AND mrp <> 0"
        End If

        If Not String.IsNullOrWhiteSpace(saleRate) Then
            setClauses &= $"salerate = INT((salerate {operation} (salerate * {saleRate} / 100)) * 100 + 0.5) / 100,"
            whereClauses &= " AND salerate IS NOT NULL AND salerate <> 0"
        End If

        If Not String.IsNullOrWhiteSpace(tradeRate) Then
            setClauses &= $"traderate = INT((traderate {operation} (traderate * {tradeRate} / 100)) * 100 + 0.5) / 100,"
            whereClauses &= " AND traderate IS NOT NULL AND traderate <> 0"
        End If

        If Not String.IsNullOrWhiteSpace(instantRate) Then
            setClauses &= $"instrate = INT((instrate {operation} (instrate * {instantRate} / 100)) * 100 + 0.5) / 100,"
            whereClauses &= " AND instrate IS NOT NULL AND instrate <> 0"
        End If

        ' Drops the trailing comma left by the last clause before the old* assignments are
        ' appended.
        If setClauses.EndsWith(",") Then setClauses = setClauses.Substring(0, setClauses.Length - 1)

        ' With no percentages entered, nothing is updated or logged.
        If setClauses.Trim.Length = 0 Then Exit Sub

        Dim hsnCondition As String = ""
        If hsn.Trim.Length > 0 Then
            hsnCondition = " AND prodpack = '" & hsn.Trim.Replace("'", "''") & "'"
        End If

        ' Keep the previous rates
        setClauses += ", oldmrp = mrp, oldsalerate = salerate, oldtraderate = traderate, oldinstrate = instrate"

        ' The hsn condition goes inside the subquery on product. whereClauses follows the IN list,
        ' and each clause starts with " AND", so they join correctly.
        sql = "UPDATE prodstockopening SET " & setClauses & " WHERE pno1 IN (SELECT pno1 FROM product WHERE saletax = '" & SaleTax.Replace("'", "''") & "'" & hsnCondition & ")" & whereClauses
        Db.Execute(sql)

        ' The identical SET and filter are applied to stock.
        sql = "UPDATE stock SET " & setClauses & " WHERE pno1 IN (SELECT pno1 FROM product WHERE saletax = '" & SaleTax.Replace("'", "''") & "'" & hsnCondition & ")" & whereClauses
        Db.Execute(sql)

        '=== Log to UpdateRate, creating or completing the table if needed ===
        Dim tableExists As Boolean = True

        ' Opening the table is the existence probe. The error is cleared and the normal handler is
        ' restored right after.
        On Error Resume Next
        Dim rs As Dao.Recordset = Db.OpenRecordset("UpdateRate", Dao.RecordsetTypeEnum.dbOpenSnapshot)
        If Err.Number <> 0 Then
            tableExists = False
            Err.Clear()
        End If
        On Error GoTo err_ex

        Dim logSql As String

        If Not tableExists Then
            ' A missing table is created with every column the insert below needs.
            Dim createSql As String = "CREATE TABLE UpdateRate (" &
            "sno AUTOINCREMENT PRIMARY KEY, " &
            "cdate DATE, " &
            "ctime TEXT(10), " &
            "saletax TEXT(50), " &
            "mrp TEXT(10), " &
            "salerate TEXT(10), " &
            "traderate TEXT(10), " &
            "instrate TEXT(10), " &
            "hsn TEXT(50), " &
            "newtax TEXT(50))"

            Db.Execute(createSql)

        Else
            rs.Close()
            rs = Nothing

            ' For an existing table, each expected column it lacks (names compared
            ' case-insensitively) is added with ALTER TABLE, so older tables accept the full
            ' insert.
            Dim columnsToCheck As New Dictionary(Of String, String) From {
            {"cdate", "DATE"},
            {"ctime", "TEXT(10)"},
            {"saletax", "TEXT(50)"},
            {"mrp", "TEXT(10)"},
            {"salerate", "TEXT(10)"},
            {"traderate", "TEXT(10)"},
            {"instrate", "TEXT(10)"},
            {"hsn", "TEXT(50)"},
            {"newtax", "TEXT(50)"}
        }

            Dim tableDef As Dao.TableDef = Db.TableDefs("UpdateRate")
            Dim existingFields As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)

            For Each f As Dao.Field In tableDef.Fields
                existingFields.Add(f.Name)
            Next

            For Each kvp In columnsToCheck
                If Not existingFields.Contains(kvp.Key) Then
                    Dim alterSql As String = "ALTER TABLE UpdateRate ADD COLUMN " & kvp.Key & " " & kvp.Value
                    Db.Execute(alterSql)
                End If
            Next
        End If

        ' Insert log
        logSql = "INSERT INTO UpdateRate (cdate, ctime, saletax, mrp, salerate, traderate, instrate, hsn, newtax) " &
         "VALUES (#" & Date.Now.ToString("yyyy-MM-dd") & "#, '" & Date.Now.ToString("HH:mm:ss") & "', '" & SaleTax.Replace("'", "''") & "', '" & mrp.Replace("'", "''") & "', '" &
             saleRate.Replace("'", "''") & "', '" & tradeRate.Replace("'", "''") & "', '" & instantRate.Replace("'", "''") & "', '" & hsn.Replace("'", "''") & "', '" & NewTax.Replace("'", "''") & "')"
        ' Percentages and the HSN are stored as text alongside the old and new plans.
        Db.Execute(logSql)

        ' == Instrate = oldmrp update ==
        Dim instResetSqlStock As String = "UPDATE stock SET instrate = oldmrp"

        Dim instResetSqlOpening As String = "UPDATE prodstockopening SET instrate = oldmrp"

        ' Neither statement has a WHERE, so instrate becomes oldmrp in every row of both tables.
        ' This replaces the reduced instrate computed above and also reaches products outside the
        ' selection.
        Db.Execute(instResetSqlStock)
        Db.Execute(instResetSqlOpening)

        Exit Sub

err_ex:
        ' No transaction is used, so statements already executed stay applied. Because the error
        ' is handled here, ChangeTaxPlan goes on to its product update.
        MsgBox("Error in HandleLessTaxSelections: " & Err.Description, MsgBoxStyle.Critical)
    End Sub


    ''' <summary>
    ''' Performs the same unfiltered instrate = oldmrp reset on stock and prodstockopening as
    ''' HandleLessTaxSelections, on its own, followed by a confirmation message.
    ''' </summary>
    Public Function UpdateExciseFromOldMRP()
        On Error GoTo err_ex

        ' Update instrate in stock
        Dim updateInstrateSqlStock As String = "UPDATE stock SET instrate = oldmrp"
        Db.Execute(updateInstrateSqlStock)

        ' Update instrate in prodstockopening
        Dim updateInstrateSqlOpening As String = "UPDATE prodstockopening SET instrate = oldmrp"
        Db.Execute(updateInstrateSqlOpening)

        MsgBox("Instrate updated from oldmrp in both tables.", MsgBoxStyle.Information)
        Exit Function

err_ex:
        MsgBox("Error during update: " & Err.Description, MsgBoxStyle.Critical)
        Exit Function
    End Function

    ''' <summary>
    ''' Fills Combo1 and Combo2 like UtilityComboAddTaxPlan, shows Frame2, and puts the same six
    ''' rate names into Combo6 and Combo7. Combo8 is cleared but left empty, and the form is not
    ''' shown here.
    ''' </summary>
    Public Sub UtilityComboAddInterChangeRate()
        On Error Resume Next
        Dim rsRs As Dao.Recordset = Nothing
        Dim sqlstr As String = String.Empty
        Utility.Combo1.Items.Clear()
        ' The group list comes from the shared Mytable7 recordset, which is rewound first so each
        ' call lists every group.
        If pms.Mytable7.RecordCount > 0 Then pms.Mytable7.MoveFirst()
        Do While Not pms.Mytable7.EOF
            Utility.Combo1.Items.Add(pms.Mytable7.Fields("groupname").Value)
            pms.Mytable7.MoveNext()
        Loop

        Utility.Combo2.Items.Clear()
        sqlstr = "select party.* from party where accounttype = 2 " _
        & " order by pname"
        rsRs = pms.Db.OpenRecordset(sqlstr, Dao.RecordsetTypeEnum.dbOpenDynaset)
        If rsRs.RecordCount > 0 Then rsRs.MoveFirst()

Ui_Fi:  Do While Not rsRs.EOF
            Utility.Combo2.Items.Add(rsRs.Fields("pname").Value & "   " & rsRs.Fields("pcode").Value).ToString.Trim()
            rsRs.MoveNext()
            If rsRs.EOF Then Exit Do
        Loop

        Utility.Frame2.Visible = True


        Utility.Combo6.Items.Clear()
        Utility.Combo7.Items.Clear()
        Utility.Combo8.Items.Clear()

        Utility.Combo6.Items.Add("SaleRate")
        Utility.Combo6.Items.Add("TradeRate")
        Utility.Combo6.Items.Add("InstRate")
        Utility.Combo6.Items.Add("PurchaseRate")
        Utility.Combo6.Items.Add("NetRate")
        Utility.Combo6.Items.Add("MRP")

        Utility.Combo7.Items.Add("SaleRate")
        Utility.Combo7.Items.Add("TradeRate")
        Utility.Combo7.Items.Add("InstRate")
        Utility.Combo7.Items.Add("PurchaseRate")
        Utility.Combo7.Items.Add("NetRate")
        Utility.Combo7.Items.Add("MRP")

        rsRs = Nothing
        sqlstr = Nothing
    End Sub

End Module
