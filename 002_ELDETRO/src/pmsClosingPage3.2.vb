' Performs the final step of a financial-year closing for an Access-based accounting database, all
' inside one Next-button handler. The handler marks the current company as closing and copies its
' .accdb file to the next numbered file. It registers that copy as the new default company in the
' master database and switches the shared G_Con connection to it. Working on the copy, it rebuilds
' opening stock, carries unpaid bills and account balances forward as openings according to the
' form's check boxes, swaps the year range and empties every clearable table. It then checks that
' no document rows are left, writes log files and a settings row, and opens the next closing page.
' A closing already started and named in fileRead skips straight to that final check.
Imports ADODB
Imports System.IO
Partial Public Class pmsClosingPage3
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Control moves through labels and GoTo jumps, not nested calls. A fresh closing starts at
    ''' closingStart and passes through ab to qw21, where the check and the logs run. The resume
    ''' path jumps directly to qw21. zya is taken when the master row's closing flag is already
    ''' True. The steps hand state to one another through shared variables such as G_Con, pmsG_con,
    ''' fileName, Newmdb, dmFileContent, ClosingFlag and the pmscl recordsets, so changing the order
    ''' of steps changes what each one sees.
    ''' </summary>
    Private Sub btnNext_Click_1(sender As Object, e As EventArgs)
        Dim Acode As String
        ' d1 and d2 receive yearfrom and yearto from the old file's company row. These dates bound
        ' every balance computed below. Near the end both variables are reused to hold the current
        ' range while it is swapped.
        Dim d1, d2 As Object
        ' g1 receives the old database path, which is stored in the TEMP table before the stock
        ' steps and read back after them.
        Dim g1 As String
        Dim getMdb() As String
        ' This gate runs before any file, connection or table is touched, so a refused closing
        ' leaves everything as it was.
        If JK_CanRunServerDatabaseMaintenance("Financial Year Closing", True) = False Then
            Return
        End If
        ' From here on, any statement that raises an error is skipped and execution continues with
        ' the next line. A failed open, query, copy or conversion does not stop the closing, and
        ' later steps run with whatever state was left.
        On Error Resume Next
        Dim Fpath As String = String.Empty
        Dim OldNo As String = String.Empty
        ' This is the resume case. fileRead(2) is split on "-" and the text after the first hyphen
        ' is taken as the target file name. For example, "X-\pms4" gives OldNo "\pms4", and the
        ' handler then looks for WArea & "\pms4.accdb".
        If fileRead.Length > 2 Then
            If fileRead(2) <> "" Then
                Fpath = fileRead(2).ToString
                Dim spath() As String
                spath = Split(Fpath, "-")
                ' If the text has no hyphen, index 1 does not exist. The error is skipped and
                ' OldNo keeps its empty value, so the file check below looks for WArea & ".accdb".
                OldNo = spath(1).ToString.Trim
                ' Resuming happens only when that numbered file exists. Otherwise the code falls
                ' through to a full closing of the current company.
                If File.Exists(WArea & OldNo & ".accdb") Then
                    ' ACE OLEDB 12.0 connection to the password-protected file. D_pwd is appended
                    ' unquoted after "Database Password=".
                    Constr = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & WArea & OldNo & ".accdb;Persist Security Info=False;Jet OLEDB:Database Password=" & D_pwd
                    ' State 1 is adStateOpen. The connection is closed before reopening because
                    ' ADO will not open a Connection that is already open.
                    If G_Con.State = 1 Then G_Con.Close()
                    ' fileName is kept without the extension, the same form used for bbk1New and
                    ' pms.fileName later.
                    fileName = WArea & OldNo
                    G_Con.Open(Constr)
                    pmsclDbopen()
                    ' Skips all closing work. Only the leftover-document check, the stock XML
                    ' reload, the logs and the page change run against the resumed file.
                    GoTo qw21
                End If
            End If
        End If
closingStart:
        ' dmFileContent collects a readable trace of every decision. It is written to an hourly
        ' log file once the closing finishes.
        dmFileContent &= vbCrLf & "-------------------------------<Closing>--------------------------------"
        lblProg.Text = "Financial Year Closing Start..."
        lblProg.Update()
        pmsFileName = WArea & "\"
        pmsclDbopen()
        Dim mytable As New ADODB.Recordset
        ' State 0 means the master connection is closed. The default pms.accdb path is built only
        ' when pmsConstr is empty, so a connection string set earlier is reused as is.
        If pmsG_con.State = 0 Then
            If pmsConstr = "" Then
                pmsConstr = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & WArea & "\pms.accdb;Persist Security Info=False;Jet OLEDB:Database Password=" & D_pwd
            End If
            pmsG_con.Open(pmsConstr)
        End If
        ' Cursor type 1 (keyset) gives a usable RecordCount and supports the MoveLast/AddNew
        ' below. The pessimistic lock holds each master row while it is edited.
        mytable.Open("master", pmsG_con, 1, LockTypeEnum.adLockPessimistic)
        ' The closing flag decides the route. False starts a new closing. True means this company
        ' has already been marked, and control goes to zya, which sends the user back to the
        ' previous page.
        If pmsclMytable1000!closing = False Then
            lblProg.Text = "Preparing New Company..."
            Application.DoEvents()
            lblProg.Update()
            Dim a1 As String = String.Empty
            Dim bbk As String = String.Empty
            Dim bbk2 As String = String.Empty
            a1 = fileName & ".accdb"
            bbk = WArea
            Dim a
            ' Builds the base company name by cutting off a trailing year tag. For example, "ABC
            ' Pharma (23-24)" becomes "ABC Pharma", and the new year tag is added later.
            a = LTrim(RTrim(pmsclMytable1000!companyinfo))
            ' YearTo is the two-digit closing year plus a hyphen; a year ending in 2024 gives
            ' "24-". It prefixes every carried-forward bill number below, for example "S24-105".
            YearTo = Format(pmsclMytable1000!yearto, "yy") & "-"
            flag = 0
            aqq = ""
            rr = a
            ' An empty company name ends the handler before any flag, file or master row is
            ' changed.
            If rr = "" Then Exit Sub
            mm = Len(rr)
            ' The scan stops at the first digit that comes directly after "(". Any other character
            ' resets flag to 0, so "(A" does not count. In "ABC Pharma (23-24)" the loop exits
            ' with ii on the "2", and Mid(rr, 1, ii - 1) keeps "ABC Pharma (".
            For ii = 1 To mm
                aqq = Mid(rr, ii, 1)
                If IsNumeric(aqq) And flag = 1 Then
                    Exit For
                End If
                flag = 0
                If aqq = "(" Then
                    flag = 1
                End If
            Next
            ' flag is 1 after the loop in only two cases: the loop exited early, or the text ends
            ' in "(". In the second case ii is past the end, and the whole text is kept.
            If flag = 1 Then
                a = Mid(rr, 1, ii - 1)
            End If
            Dim z3 As String = String.Empty
            z3 = Strings.Right(Trim(a), 1)
            ' Removes every trailing "(" and the spaces before it. For example, "ABC Pharma ("
            ' becomes "ABC Pharma", and "X ((" becomes "X".
            Do While z3 = "("
                a = Trim(Mid(a, 1, Len(a) - 1))
                z3 = Strings.Right(Trim(a), 1)
            Loop
            ' A result longer than 40 characters is replaced by the first 40 characters of the
            ' original trimmed text, not of the cut name.
            If Len(a) > 40 Then
                a = Mid(rr, 1, 40)
            End If
            tt = 0
            ' Finds the highest company number in use. Mid(xx, 5) drops the first four characters
            ' of the datafile value, so "\PMS3" gives 3. Across "\PMS1", "\PMS3" and "\PMS2", tt
            ' ends at 3.
            If mytable.RecordCount > 0 Then
                mytable.MoveFirst()
                Do While Not mytable.EOF
                    xx = mytable("datafile").Value
                    xx1 = CInt(Val(Mid(xx, 5)))
                    If xx1 > tt Then
                        tt = xx1
                    End If
                    mytable.MoveNext()
                Loop
            Else
                ' With no master rows there is nothing to number from, so the handler exits before
                ' any change.
                Exit Sub
            End If
            Fromdate = Format(pmsclMytable1000!yearfrom, "dd/MM/yyyy")
            ToDate = Format(pmsclMytable1000!yearto, "dd/MM/yyyy")
            ' The new year's range comes from the two text boxes. CDate needs text that the
            ' current culture reads as a date. The results are stored as dd/MM/yyyy strings.
            fromdate1 = Format(CDate(txtNfinfromyear.Text), "dd/MM/yyyy")
            todate1 = Format(CDate(txtNfintoyear.Text), "dd/MM/yyyy")
            ' The new company number is one more than the highest in use; with tt 3 the new file
            ' is \pms4.accdb.
            tt = tt + 1
            Dim CopyDB As String = String.Empty
            ' The Int16 conversion limits the company number to 32767. The routine's returned text
            ' is added to the log.
            CopyDB = CopyAndDeleteSupportiveDatabases(Convert.ToInt16(tt))
            dmFileContent &= vbCrLf & "Other Data Base Work Continued" & vbCrLf & CopyDB
            ' Str puts a leading space before positive numbers: Str(4) is " 4". The trims turn it
            ' into "4", giving "\pms4". bbk1 is the full path with .accdb, and bbk1New is the same
            ' path without the extension.
            Newmdb = "\pms" & LTrim(RTrim(Str(tt)))
            bbk1 = bbk & "\pms" & LTrim(RTrim(Str(tt))) & ".accdb"
            bbk1New = bbk & "\pms" & LTrim(RTrim(Str(tt)))
            ' The closing flag is saved before the file copy, so the copy also starts with closing
            ' True. Any run that finds this flag set takes the zya branch. The flag is cleared
            ' near the end of the closing.
            pmsclMytable1000!closing = True
            pmsclMytable1000.Update()
            Dim xb As Date
            xb = pmsclMytable1000!yearto
            ' getoldMdb keeps only the last path segment of fileName with a leading backslash. For
            ' example, "D:\Data\pms3" gives "\pms3". It is stored as the old data file reference
            ' in both databases.
            getMdb = Split(fileName, "\")
            getoldMdb = "\" & getMdb(getMdb.Length - 1)
            ' An existing file of the new number is not overwritten. A repeat run with the same
            ' number reuses whatever is already there.
            If File.Exists(bbk1) = False Then
                File.Copy(a1, bbk1)
            End If
            ' Blocks the UI thread, checking once a second, and does not continue until the new
            ' file exists.
            Do Until System.IO.File.Exists(bbk1)
                System.Threading.Thread.Sleep(1000)
            Loop
            ' Clears DefaultCompany on every master row. The row added next sets it back to True,
            ' leaving the new company as the single default.
            rjstr = "Update Master set DefaultCompany=false"
            pmsG_con.Execute(rjstr)
            If mytable.RecordCount > 0 Then
                mytable.MoveLast()
                mytable.AddNew()
                ' Builds the display name from the new range's years. Str(2024) gives " 2024",
                ' which trims to "2024", and Mid(…, 3, 2) gives "24". A range from 2024 to 2025
                ' turns "ABC Pharma" into "ABC Pharma (24-25)".
                a = a + " (" + Mid(LTrim(RTrim(Str(Year(fromdate1)))), 3, 2) + "-" + Mid(LTrim(RTrim(Str(Year(todate1)))), 3, 2) + ")"
                lblNewbranch.Text = a
                mytable.Fields("name").Value = a
                mytable.Fields("companyno").Value = tt
                ' The stored datafile "\PMS4" has the same shape the number scan above reads. On
                ' the next closing, Mid from position 5 returns 4.
                mytable.Fields("datafile").Value = "\PMS" & LTrim(RTrim(Str(tt)))
                mytable.Fields("appstyle").Value = 0
                mytable.Fields("DefaultCompany").Value = True
                mytable.Update()
            End If
            ' The current file is logged before pms.fileName is pointed at the new copy.
            dmFileContent &= vbCrLf & "Datafile : " & pms.fileName & ""
            pms.fileName = bbk1New
            ' G_Con still points at the old file here. Deleting before inserting keeps exactly one
            ' NEXTCLOSING row, which records the successor file and its number.
            rjstr = "delete * from Parameter2 where FieldName1='NEXTCLOSING'"
            G_Con.Execute(rjstr)
            rjstr = "insert into Parameter2(FieldName1, FIELDVALUE3, FiledUsedName) " & "values('NEXTCLOSING','" & Newmdb & "','" & tt & "')"
            G_Con.Execute(rjstr)
            ' Records the move as one pipe-delimited value, for example
            ' "COMPANYNO-4||OLD-\pms3||NEW-\pms4||DATE-…||TIME-…". Single quotes in the old name
            ' are doubled so the SQL literal stays intact.
            rjstr = "insert into parameter2(FieldName1, FIELDVALUE3) values(" & "'CLOSINGINFO', " & "'COMPANYNO-" & tt & "||OLD-" & Replace(getoldMdb, "'", "''") & "||NEW-" & Newmdb & "||DATE-" & Format(Now, "dd/MM/yyyy") & "||TIME-" & Format(Now, "hh:mm:ss tt") & "')"
            G_Con.Execute(rjstr)

            dmFileContent &= vbCrLf & "New Datafile : " & pms.fileName & "" & vbCrLf & "Database : " & getoldMdb & "" & vbCrLf & "New Datebase : " & Newmdb & ""

            ' The master recordset and the old connection are closed. G_Con is then reopened on
            ' the new copy, and every G_Con statement after this point changes the new year's
            ' file.
            mytable.Close()
            G_Con.Close()
            Constr = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & pms.fileName & ".accdb;Persist Security Info=False;Jet OLEDB:Database Password=" & D_pwd
            If G_Con.State = 1 Then G_Con.Close()
            G_Con.Open(Constr)
            ' pmsclDbopen is called again only after G_Con points at the copy. Later steps read
            ' and write the pmscl recordsets after this call.
            pmsclDbopen()
            bbk1 = bbk1
            mytable = New ADODB.Recordset
            ' Static cursor (3). The first company row of the copy receives the new name and year
            ' range, and OldDataFile points back to the file it was copied from.
            mytable.Open("select * from company", G_Con, 3, LockTypeEnum.adLockPessimistic)
            If mytable.RecordCount > 0 Then
                mytable.MoveFirst()
                mytable.Fields("companyinfo").Value = a
                mytable.Fields("Pyearfrom").Value = fromdate1
                mytable.Fields("Pyearto").Value = todate1
                mytable.Fields("OldDataFile").Value = getoldMdb
                mytable.Update()
            End If

            ' The copy was made from the old file, so it can carry that file's NEXTCLOSING and
            ' CLOSINGINFO rows. Both kinds are removed, and one fresh CLOSINGINFO row describes
            ' this closing.
            rjstr = "delete * from Parameter2 where FieldName1='NEXTCLOSING'"
            G_Con.Execute(rjstr)
            rjstr = "delete * from parameter2 where FieldName1='CLOSINGINFO'"
            G_Con.Execute(rjstr)
            rjstr = "insert into parameter2(FieldName1, FIELDVALUE3) values(" & "'CLOSINGINFO', " & "'COMPANYNO-" & tt & "||OLD-" & Replace(getoldMdb, "'", "''") & "||NEW-" & Newmdb & "||DATE-" & Format(Now, "dd/MM/yyyy") & "||TIME-" & Format(Now, "hh:mm:ss tt") & "')"
            G_Con.Execute(rjstr)

            dmFileContent &= vbCrLf & "Company : " & a & "" & vbCrLf & "Previous Year From : " & fromdate1 & "" & vbCrLf & "Previous Year To : " & todate1 & "" & vbCrLf & "Backup Path : " & destFileName & "" & vbCrLf & "Previous Datefile : " & getoldMdb & ""

            Dim ccq As String = String.Empty
            ' TEMP is emptied and then given exactly one row holding the old file's path. That
            ' path is read back after the stock steps to open the old file for its year range.
            ccq = "DELETE * FROM TEMP"
            G_Con.Execute(ccq)
            ccq = "iNSERT INTO TEMP (DSTRING) VALUES('" & Replace(a1, "'", "''") & "')"
            G_Con.Execute(ccq)
            asFirstClosingStep = 1
            YearTo = Format(pmsclMytable1000!yearto, "yy") & "-"
            ' Stck 1 means the user confirmed the current stock, so it is copied across as is.
            ' Stck 2 runs a stock check and skips the row-by-row rebuild.
            If chkCurrentstock.Checked = True Then
                dmFileContent &= vbCrLf & "Current Stock Is Correct"
                Stck = 1
            Else
                dmFileContent &= vbCrLf & "Current Stock Is Not Correct" & vbCrLf & "Stock Verification is being Processing."
                Stck = 2
                lblProg.Text = "Stock Verification is being Processing..."
                Application.DoEvents()
                lblProg.Update()
            End If
            If Stck = 2 Then
                ' Only project types "PMSW" and "PMSR" have a stock check here. Any other type
                ' runs no check even when Stck is 2. The progress bar is visible only while a
                ' check runs.
                If chkasProjectType = "PMSW" Then
                    pbar.Visible = True
                    StockLedgerProductCheckPMSW()
                    pbar.Visible = False
                End If
                If chkasProjectType = "PMSR" Then
                    pbar.Visible = True
                    StockLedgerProductCheckPMSR()
                    pbar.Visible = False
                End If
            End If
            ' With confirmed stock, the opening stock table in the new file is emptied first, so
            ' the loop below fills it only from the stock source rows.
            If Stck <> 2 Then
                sql1 = "delete * from prodstockopening"
                pms.G_Con.Execute(sql1)
            End If
            If Stck = 2 Then
                GoTo qd
            End If
            ' Copies every pmsclMytable2 row into pmsclMytable319. If the merge function returns
            ' True, the row is treated as folded into an existing opening row for the same pno1
            ' and batchno, and nothing is added.
            pmsclDbopen()
            Dim v2 As Integer
            Dim xp As Integer
            v2 = dtStockverify.Rows.Count
            xp = 0
            pmsclMytable2.MoveFirst()
            Do Until pmsclMytable2.EOF
                lblProg.Text = "Preparing Stock is being processed..."
                Application.DoEvents()
                lblProg.Update()
                Dim Mult1 As Object = Nothing
                Dim Mult2 As Object = Nothing
                Dim MultSen As Boolean = False
                ' Only PMSR passes strip and tablet quantities to the merge. MultSen tells it to
                ' use them. Other types pass Nothing and False.
                If chkasProjectType = "PMSR" Then
                    Mult1 = pmsclMytable2!QuantityStrip.Value
                    Mult2 = pmsclMytable2!QuantityTab.Value
                    MultSen = True
                End If
                Dim flag As Boolean
                flag = pmsMergeDuplicateProdStockOpeningRow(pmsclMytable2!pno1.Value, pmsclMytable2!batchno.Value, pmsclMytable2!quantity.Value, Nothing, False, Mult1, Mult2, MultSen)
                If flag = False Then
                    pmsclMytable319.AddNew()
                    pmsclMytable319!pno1 = pmsclMytable2!pno1.Value
                    pmsclMytable319!batchno = pmsclMytable2!batchno.Value
                    pmsclMytable319!expdate = pmsclMytable2!expdate.Value
                    pmsclMytable319!quantity = pmsclMytable2!quantity.Value
                    pmsclMytable319!purchaserate = pmsclMytable2!purchaserate.Value
                    pmsclMytable319!salerate = pmsclMytable2!salerate.Value
                    pmsclMytable319!instrate = pmsclMytable2!instrate.Value
                    pmsclMytable319!netrate = pmsclMytable2!netrate.Value
                    pmsclMytable319!excise = pmsclMytable2!excise.Value
                    pmsclMytable319!cstsuffered = pmsclMytable2!cstsuffered.Value
                    ' The discount is stored as a two-decimal string. For example, 12.5 is written
                    ' as "12.50".
                    pmsclMytable319!discount = Format(pmsclMytable2!discount.Value, "########0.00")
                    pmsclMytable319!scheme = pmsclMytable2!scheme.Value
                    pmsclMytable319!mrp = pmsclMytable2!mrp.Value
                    pmsclMytable319!traderate = pmsclMytable2!traderate.Value
                    pmsclMytable319!saletax = pmsclMytable2!saletax.Value
                    pmsclMytable319!purchasetax = pmsclMytable2!purchasetax.Value
                    pmsclMytable319!touttax = pmsclMytable2!touttax.Value
                    pmsclMytable319!tintax = pmsclMytable2!tintax.Value
                    ' Strip and tablet columns are copied only for PMSR, matching what the merge
                    ' was given.
                    If chkasProjectType = "PMSR" Then
                        pmsclMytable319!QuantityStrip = pmsclMytable2!QuantityStrip.Value
                        pmsclMytable319!QuantityTab = pmsclMytable2!QuantityTab.Value
                    End If
                    pmsclMytable319.Update()
                    pmsclMytable319.Update()
                End If
qw:
                xp = xp + 1
                pmsclMytable2.MoveNext()
            Loop
' The stock-check path skipped the rebuild, so the pmscl recordsets are reopened here before the
' bill steps use them.
qd:
            If Stck = 2 Then
                pmsclDbopen()
            End If
            lblProg.Text = ""
            Application.DoEvents()
            lblProg.Update()
            Dim xUw As New ADODB.Recordset
            ' Reads back the old file path stored in TEMP. It is read through pms.G_Con, which
            ' points at the new file.
            xUw.Open("select dstring from temp", pms.G_Con, 3, LockTypeEnum.adLockPessimistic)
            g1 = xUw("dstring").Value
            Dim dbEngine As Microsoft.Office.Interop.Access.Dao.DBEngine
            dbEngine = New Microsoft.Office.Interop.Access.Dao.DBEngine()
            Dim Connect As ADODB.Connection
            Connect = New ADODB.Connection
            Dim conStr1 As String = String.Empty
            ' A separate connection is used so that G_Con stays on the new file while the old
            ' file's company row is read.
            conStr1 = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & g1 & ";Persist Security Info=False;Jet OLEDB:Database Password=" & D_pwd
            Connect.Open(conStr1)
            oldfile.Open("SELECT * FROM [company]", Connect, 3, -1)
            ' d1 and d2 are the closed year's start and end. Balances use d2 plus one day as the
            ' cutoff, and the period-total functions use d1 to d2.
            d1 = oldfile.Fields("yearfrom").Value
            d2 = oldfile.Fields("yearto").Value
            ddd1 = pmsclMytable1000!pyearfrom
            ddd2 = pmsclMytable1000!pyearto
            Connect.Close()
        Else
            GoTo zya
        End If

ab:
        ' AA records which carry-forward method applies, and later checks override earlier ones.
        ' Party alone gives 1, supplier alone gives 2, both give 3, and account-wise gives 4
        ' whatever else is ticked. Every ticked box still adds its own log line.
        AA = 0
        dmFileContent &= vbCrLf & "Bill Adjustment Status - "
        If chkbwoparty.Checked Then AA = 1 : dmFileContent &= vbCrLf & "Bill Wise Opening(Party)"
        If chkbwocompany.Checked Then AA = 2 : dmFileContent &= vbCrLf & "Bill Wise Opening(Supplier/Company)"
        If chkbwoparty.Checked And chkbwocompany.Checked Then AA = 3 : dmFileContent &= vbCrLf & "Both, Bill Wise Opening(Party) and Bill Wise Opening(Supplier/Company)"
        If chkacwiseclosing.Checked Then AA = 4 : dmFileContent &= vbCrLf & "Account Wise Closing Balance."
        If AA < 1 And AA > 4 Then
            GoTo ab
        End If

        lblProg.Text = "Bill Adjustment is being processed..."
        Application.DoEvents()
        lblProg.Update()
        ' Bill-wise carry-forward (AA 1 to 3) first prunes the existing opening bills, then adds
        ' every unpaid document as a new opening bill, then recalculates party openings from those
        ' bills.
        If AA = 1 Or AA = 2 Or AA = 3 Then
            CrAmount = 0
            drAmount = 0
            lblProg.Text = "Bill Adjustment is being processed [Opening Balance]..."
            Application.DoEvents()
            lblProg.Update()
            ' For each opening bill, a fully paid one is deleted. A partly paid one is cut to its
            ' unpaid part, with paid reset to 0 and gross set to the new amount. For example,
            ' debit 1000 with 400 paid becomes debit 600, paid 0, gross 600. A bill whose paid
            ' amount is above its amount is left unchanged.
            If pmsclMytable323.RecordCount > 0 Then
                pmsclMytable323.MoveFirst()
                Do Until pmsclMytable323.EOF
                    If pmsclMytable323!pcode = 660 Then
                        Dim Ax As String = String.Empty
                        Ax = ""
                    End If
                    If pmsclMytable323!DrAmount > 0 Then
                        If pmsclMytable323!drAmount = pmsclMytable323!paid Then
                            pmsclMytable323.Delete(1)
                        Else
                            If pmsclMytable323!drAmount > pmsclMytable323!paid Then
                                pmsclMytable323!drAmount = Format(pmsclMytable323!drAmount - pmsclMytable323!paid, "########0.00")
                                drAmount = drAmount + (pmsclMytable323!drAmount - pmsclMytable323!paid)
                                pmsclMytable323!paid = "0"
                                pmsclMytable323!gross = Format(pmsclMytable323!drAmount, "########0.00")
                                ' adAffectCurrent writes back only the row under the cursor.
                                pmsclMytable323.UpdateBatch(AffectEnum.adAffectCurrent)
                                pmsclMytable323.UpdateBatch(AffectEnum.adAffectCurrent)
                            End If
                        End If
                    Else
                        ' Rows with no debit amount go through the same steps on their credit
                        ' amount.
                        If pmsclMytable323!crAmount > 0 Then
                            If pmsclMytable323!crAmount = pmsclMytable323!paid Then
                                pmsclMytable323.Delete(1)
                            Else
                                If pmsclMytable323!crAmount > pmsclMytable323!paid Then
                                    pmsclMytable323!crAmount = Format(pmsclMytable323!crAmount - pmsclMytable323!paid, "########0.00")
                                    CrAmount = CrAmount + (pmsclMytable323!crAmount - pmsclMytable323!paid)
                                    pmsclMytable323!paid = "0"
                                    pmsclMytable323!gross = Format(pmsclMytable323!crAmount, "########0.00")
                                    pmsclMytable323.UpdateBatch(AffectEnum.adAffectCurrent)
                                    pmsclMytable323.UpdateBatch(AffectEnum.adAffectCurrent)
                                End If
                            End If
                        End If
                    End If
                    pmsclMytable323.MoveNext()
                Loop
            End If
            Dim sql As String = String.Empty
            Dim sql1 As String = String.Empty
            ' Party side (AA 1 or 3): each sale still partly unpaid becomes a "Distribution"
            ' opening bill for its gross minus paid. The party's billwisedetail flag is set to 1.
            ' For example, gross 5000 with 1200 paid carries 3800 as "S24-<invno>".
            If AA = 1 Or AA = 3 Then
                lblProg.Text = "Bill Adjustment is being processed [Sale Invoice]..."
                Application.DoEvents()
                lblProg.Update()
                If pmsclMytable5.RecordCount > 0 Then
                    pmsclMytable5.MoveFirst()
                    If pmsclMytable5.RecordCount > 0 Then pmsclMytable5.MoveFirst()
                    Do Until pmsclMytable5.EOF
                        If pmsclMytable5!pcode = 660 Then
                            Dim Pq = ""
                        End If
                        If pmsclMytable5!Gross > pmsclMytable5!paid Then
                            sql = "Update party set billwisedetail=1 where pcode=" & pmsclMytable5!pcode
                            G_Con.Execute(sql)
                            flag = 0
                            za1 = "S" & YearTo & pmsclMytable5!invno
                            pmsclMytable323.AddNew()
                            pmsclMytable323!type = "Distribution"
                            pmsclMytable323!no1 = za1
                            pmsclMytable323!pcode = pmsclMytable5!pcode
                            pmsclMytable323!date = pmsclMytable5!invdate
                            pmsclMytable323!Duedate = pmsclMytable5!Duedate
                            pmsclMytable323!dramount = Format(pmsclMytable5!Gross - pmsclMytable5!paid, "########0.00")
                            drAmount = drAmount + (pmsclMytable5!Gross - pmsclMytable5!paid)
                            pmsclMytable323!narration = pmsclMytable5!remarks + " No.:" + pmsclMytable5!invno
                            pmsclMytable323!SalesPersonNo = pmsclMytable5!SalesPersonNo
                            pmsclMytable323!Gross = pmsclMytable5!Gross
                            pmsclMytable323.UpdateBatch(AffectEnum.adAffectCurrent)
                            pmsclMytable323.UpdateBatch(AffectEnum.adAffectCurrent)
                        End If
                        pmsclMytable5.MoveNext()
                    Loop
                Else
                End If
            End If
            If AA = 1 Or AA = 3 Then
                lblProg.Text = "Bill Adjustment is being processed [TOUT Invoice]..."
                Application.DoEvents()
                lblProg.Update()

                If pmsclMytable1101.RecordCount > 0 Then
                    pmsclMytable1101.MoveFirst()
                    If pmsclMytable1101.RecordCount > 0 Then pmsclMytable1101.MoveFirst()
                    Do Until pmsclMytable1101.EOF
                        If pmsclMytable1101!pcode = 517 Then
                            Dim pdf = ""
                        End If
                        ' TOUT invoices are carried only when they were posted to accounts. The
                        ' prefix "ST" keeps their numbers apart from sale bills with the same
                        ' number.
                        If pmsclMytable1101!Gross > pmsclMytable1101!paid And pmsclMytable1101!postinginaccount = True Then
                            sql = "Update party set billwisedetail=1 where pcode=" & pmsclMytable1101!pcode
                            G_Con.Execute(sql)
                            flag = 0
                            za1 = "ST" & YearTo & pmsclMytable1101!invno
                            pmsclMytable323.AddNew()
                            pmsclMytable323!type = "Distribution"
                            pmsclMytable323!no1 = za1
                            pmsclMytable323!pcode = pmsclMytable1101!pcode
                            pmsclMytable323!date = pmsclMytable1101!invdate
                            ' The due date is copied only when the invoice has one, so the new
                            ' bill's due date stays unset otherwise.
                            If IsDBNull(pmsclMytable1101!Duedate.Value) = False Then pmsclMytable323!Duedate = pmsclMytable1101!Duedate
                            pmsclMytable323!dramount = Format(pmsclMytable1101!Gross - pmsclMytable1101!paid, "########0.00")
                            drAmount = drAmount + (pmsclMytable1101!Gross - pmsclMytable1101!paid)
                            pmsclMytable323!narration = pmsclMytable1101!remarks + " No.:" + pmsclMytable1101!invno
                            pmsclMytable323!SalesPersonNo = pmsclMytable1101!salespersonno
                            pmsclMytable323!Gross = pmsclMytable1101!gross
                            pmsclMytable323.UpdateBatch(AffectEnum.adAffectCurrent)
                            pmsclMytable323.UpdateBatch(AffectEnum.adAffectCurrent)
                        End If
                        pmsclMytable1101.MoveNext()
                    Loop
                Else
                End If
            End If
            If AA = 1 Or AA = 3 Then
                'CreditNoteInvoice
                lblProg.Text = "Bill Adjustment is being processed [Credit Note Invoice]..."
                Application.DoEvents()
                lblProg.Update()
                If pmsclMytable18.RecordCount > 0 Then
                    pmsclMytable18.MoveFirst()
                    If pmsclMytable18.RecordCount > 0 Then pmsclMytable18.MoveFirst()
                    Do Until pmsclMytable18.EOF
                        If pmsclMytable18!pcode = 517 Then
                            Dim pdf = ""
                        End If
                        ' Unpaid credit notes become "Credit" opening bills prefixed "C", and the
                        ' unpaid part goes to cramount instead of dramount.
                        If pmsclMytable18!Gross > pmsclMytable18!paid And pmsclMytable18!postinginaccount = True Then
                            sql = "Update party set billwisedetail=1 where pcode=" & pmsclMytable18!pcode
                            G_Con.Execute(sql)
                            flag = 0
                            za1 = "C" & YearTo & pmsclMytable18!creditno
                            pmsclMytable323.AddNew()
                            pmsclMytable323!type = "Credit"
                            pmsclMytable323!no1 = za1
                            pmsclMytable323!pcode = pmsclMytable18!pcode
                            pmsclMytable323!date = pmsclMytable18!creditdate
                            pmsclMytable323!Cramount = Format(pmsclMytable18!Gross - pmsclMytable18!paid, "########0.00")
                            CrAmount = CrAmount + (pmsclMytable18!Gross - pmsclMytable18!paid)
                            pmsclMytable323!narration = pmsclMytable18!remarks + " No.:" + pmsclMytable18!creditno
                            pmsclMytable323!Gross = pmsclMytable18!gross
                            pmsclMytable323.UpdateBatch(AffectEnum.adAffectCurrent)
                            pmsclMytable323.UpdateBatch(AffectEnum.adAffectCurrent)
                        End If
                        pmsclMytable18.MoveNext()
                    Loop
                Else
                End If
            End If
            If AA = 1 Or AA = 3 Then
                lblProg.Text = "Bill Adjustment is being processed [Money Receipt]..."
                Application.DoEvents()
                lblProg.Update()
                mty = New ADODB.Recordset
                ' Money receipts with a credit amount are carried as "Credit" bills prefixed "M".
                ' Here gross is the receipt's full credit amount.
                mty.Open("select moneydetail.* from moneydetail where cramount>0 ORDER BY PCODE", pms.G_Con, 3, LockTypeEnum.adLockPessimistic)
                If mty.RecordCount > 0 Then
                    mty.MoveFirst()
                    If mty.RecordCount > 0 Then mty.MoveFirst()
                    Do Until mty.EOF
                        If mty!pcode = 517 Then
                            Dim pdf = ""
                        End If
                        If mty!Cramount > mty!paid Then
                            sql = "Update party set billwisedetail=1 where pcode=" & mty!pcode
                            G_Con.Execute(sql)
                            flag = 0
                            za1 = "M" & YearTo & mty!mno
                            pmsclMytable323.AddNew()
                            pmsclMytable323!type = "Credit"
                            pmsclMytable323!no1 = za1
                            pmsclMytable323!pcode = mty!pcode
                            pmsclMytable323!date = mty!mdate
                            pmsclMytable323!Cramount = Format(mty!Cramount - mty!paid, "########0.00")
                            CrAmount = CrAmount + (mty!Cramount - mty!paid)
                            pmsclMytable323!Gross = mty!Cramount
                            pmsclMytable323.UpdateBatch(AffectEnum.adAffectCurrent)
                            pmsclMytable323.UpdateBatch(AffectEnum.adAffectCurrent)
                        End If
                        mty.MoveNext()
                    Loop
                Else
                End If
                mty.Close()
            End If
            If AA = 1 Or AA = 2 Or AA = 3 Then
                lblProg.Text = "Bill Adjustment is being processed [Journal Cr]..."
                Application.DoEvents()
                lblProg.Update()
                mty = New ADODB.Recordset
                ' Journal credit lines are carried for any bill-wise choice, but only for parties
                ' whose accounttype is 1 or 2. The prefix is "JC".
                mty.Open("select journaldetail.* from journaldetail where (cramount>0 and (pcode in (select party.pcode from party   where (accounttype=1 or accounttype=2))))", pms.G_Con, 3, LockTypeEnum.adLockPessimistic)
                If mty.RecordCount > 0 Then
                    mty.MoveFirst()
                    If mty.RecordCount > 0 Then mty.MoveFirst()
                    Do Until mty.EOF
                        If mty!pcode = 765 Then
                            Dim pdf = ""
                        End If
                        If mty!Cramount > mty!paid Then
                            sql = "Update party set billwisedetail=1 where pcode=" & mty!pcode
                            G_Con.Execute(sql)
                            flag = 0
                            za1 = "JC" & YearTo & mty!mno
                            pmsclMytable323.AddNew()
                            pmsclMytable323!type = "Credit"
                            pmsclMytable323!no1 = za1
                            pmsclMytable323!pcode = mty!pcode
                            pmsclMytable323!date = mty!mdate
                            pmsclMytable323!Cramount = Format(mty!Cramount - mty!paid, "########0.00")
                            CrAmount = CrAmount + (mty!Cramount - mty!paid)
                            pmsclMytable323!Gross = mty!Cramount
                            pmsclMytable323.UpdateBatch(AffectEnum.adAffectCurrent)
                            pmsclMytable323.UpdateBatch(AffectEnum.adAffectCurrent)
                        End If
                        mty.MoveNext()
                    Loop
                Else
                End If
                mty.Close()
            End If
            If AA = 1 Or AA = 2 Or AA = 3 Then
                lblProg.Text = "Bill Adjustment is being processed [Journal Dr]..."
                Application.DoEvents()
                lblProg.Update()
                mty = New ADODB.Recordset
                ' Journal debit lines for the same parties become "Distribution" bills prefixed
                ' "JD". The narration holds only the journal number.
                mty.Open("select journaldetail.* from journaldetail where (dramount>0 and (pcode in (select party.pcode from party where (accounttype=1 or accounttype=2))))", pms.G_Con, 3, LockTypeEnum.adLockPessimistic)
                If mty.RecordCount > 0 Then
                    mty.MoveFirst()
                    If mty.RecordCount > 0 Then mty.MoveFirst()
                    Do Until mty.EOF
                        If mty!pcode = 765 Then
                            Dim pdf = ""
                        End If
                        If mty!drAmount > mty!paid Then
                            sql = "Update party set billwisedetail=1 where pcode=" & mty!pcode
                            G_Con.Execute(sql)
                            flag = 0
                            za1 = "JD" & YearTo & mty!mno
                            pmsclMytable323.AddNew()
                            pmsclMytable323!type = "Distribution"
                            pmsclMytable323!no1 = za1
                            pmsclMytable323!pcode = mty!pcode
                            pmsclMytable323!date = mty!mdate
                            pmsclMytable323!dramount = Format(mty!dramount - mty!paid, "########0.00")
                            drAmount = drAmount + (mty!dramount - mty!paid)
                            pmsclMytable323!narration = "No.:" + mty!mno
                            pmsclMytable323!Gross = mty!dramount
                            pmsclMytable323.UpdateBatch(AffectEnum.adAffectCurrent)
                            pmsclMytable323.UpdateBatch(AffectEnum.adAffectCurrent)
                        End If
                        mty.MoveNext()
                    Loop
                Else
                End If
                mty.Close()
                lblProg.Text = "Bill Adjustment is being processed [Voucher]..."
                Application.DoEvents()
                lblProg.Update()
                mty = New ADODB.Recordset
                ' Voucher debit lines for parties of type 1 or 2 run inside the same AA 1-to-3
                ' block. They become "Distribution" bills prefixed "VH".
                mty.Open("select voucherdetail.* from voucherdetail where (dramount>0 and (pcode in (select party.pcode from party where (accounttype=1 or accounttype=2))))", pms.G_Con, 3, LockTypeEnum.adLockPessimistic)
                If mty.RecordCount > 0 Then
                    mty.MoveFirst()
                    If mty.RecordCount > 0 Then mty.MoveFirst()
                    Do Until mty.EOF
                        If mty!dramount > mty!paid Then
                            sql = "Update party set billwisedetail=1 where pcode=" & mty!pcode
                            G_Con.Execute(sql)
                            flag = 0
                            za1 = "VH" & YearTo & mty!mno
                            pmsclMytable323.AddNew()
                            pmsclMytable323!type = "Distribution"
                            pmsclMytable323!no1 = za1
                            pmsclMytable323!pcode = mty!pcode
                            pmsclMytable323!date = mty!mdate
                            pmsclMytable323!dramount = Format(mty!dramount - mty!paid, "########0.00")
                            drAmount = drAmount + (mty!dramount - mty!paid)
                            pmsclMytable323!narration = "No.:" + mty!mno
                            pmsclMytable323!Gross = mty!dramount
                            pmsclMytable323.UpdateBatch(AffectEnum.adAffectCurrent)
                            pmsclMytable323.UpdateBatch(AffectEnum.adAffectCurrent)
                        End If
                        mty.MoveNext()
                    Loop
                Else
                End If
                mty.Close()
            End If
            ' Supplier side (AA 2 or 3): purchases become "Purchase" opening bills prefixed "B". A
            ' purchase is selected by gross greater than paid, but the amount carried is invamt
            ' minus paid, and gross is set to invamt.
            If AA = 2 Or AA = 3 Then
                'Bill Purchase Invoice
                lblProg.Text = "Bill Adjustment is being processed [Purchase Invoice]..."
                Application.DoEvents()
                lblProg.Update()
                If pmsclMytable.RecordCount > 0 Then
                    pmsclMytable.MoveFirst()
                    If pmsclMytable.RecordCount > 0 Then pmsclMytable.MoveFirst()
                    Do Until pmsclMytable.EOF
                        If pmsclMytable!Gross > pmsclMytable!paid Then
                            sql = "Update party set billwisedetail=1 where pcode=" & pmsclMytable!pcode
                            G_Con.Execute(sql)
                            flag = 0
                            za1 = "B" & YearTo & pmsclMytable!sno
                            pmsclMytable323.AddNew()
                            pmsclMytable323!type = "Purchase"
                            pmsclMytable323!no1 = za1
                            pmsclMytable323!pcode = pmsclMytable!pcode
                            pmsclMytable323!date = pmsclMytable!invdate
                            pmsclMytable323!Duedate = pmsclMytable!Duedate
                            pmsclMytable323!Cramount = Format(pmsclMytable!invamt - pmsclMytable!paid, "########0.00")
                            CrAmount = CrAmount + (pmsclMytable!invamt - pmsclMytable!paid)
                            pmsclMytable323!narration = pmsclMytable!remarks + "No.:" + pmsclMytable!sno
                            pmsclMytable323!Gross = pmsclMytable!invamt
                            pmsclMytable323.UpdateBatch(AffectEnum.adAffectCurrent)
                            pmsclMytable323.UpdateBatch(AffectEnum.adAffectCurrent)
                        End If
                        pmsclMytable.MoveNext()
                    Loop
                Else
                End If
            End If
            ' TIN purchases follow the same rules with prefix "BT", but only when posted to
            ' accounts.
            If AA = 2 Or AA = 3 Then
                'Bill TIN Purchase Invoice
                lblProg.Text = "Bill Adjustment is being processed [TIN]..."
                Application.DoEvents()
                lblProg.Update()
                If pmsclMytable1201.RecordCount > 0 Then
                    pmsclMytable1201.MoveFirst()
                    If pmsclMytable1201.RecordCount > 0 Then pmsclMytable1201.MoveFirst()
                    Do Until pmsclMytable1201.EOF
                        If pmsclMytable1201!Gross > pmsclMytable1201!paid And pmsclMytable1201!postinginaccount = True Then
                            sql = "Update party set billwisedetail=1 where pcode=" & pmsclMytable1201!pcode
                            G_Con.Execute(sql)
                            flag = 0
                            za1 = "BT" & YearTo & pmsclMytable1201!sno
                            pmsclMytable323.AddNew()
                            pmsclMytable323!type = "Purchase"
                            pmsclMytable323!no1 = za1
                            pmsclMytable323!pcode = pmsclMytable1201!pcode
                            pmsclMytable323!date = pmsclMytable1201!invdate
                            pmsclMytable323!Duedate = pmsclMytable1201!Duedate
                            pmsclMytable323!Cramount = Format(pmsclMytable1201!invamt - pmsclMytable1201!paid, "########0.00")
                            CrAmount = CrAmount + (pmsclMytable1201!invamt - pmsclMytable1201!paid)
                            pmsclMytable323!narration = pmsclMytable1201!remarks + "No.:" + pmsclMytable1201!sno
                            pmsclMytable323!Gross = pmsclMytable1201!invamt
                            pmsclMytable323.UpdateBatch(AffectEnum.adAffectCurrent)
                            pmsclMytable323.UpdateBatch(AffectEnum.adAffectCurrent)
                        End If
                        pmsclMytable1201.MoveNext()
                    Loop
                Else
                End If
            End If
            ' Posted debit notes with an unpaid part become "Debit" opening bills prefixed "D",
            ' with the remainder in dramount.
            If AA = 2 Or AA = 3 Then
                'Debit Note
                lblProg.Text = "Bill Adjustment is being processed [Debit Note]..."
                Application.DoEvents()
                lblProg.Update()
                If pmsclMytable1300.RecordCount > 0 Then
                    pmsclMytable1300.MoveFirst()
                    If pmsclMytable1300.RecordCount > 0 Then pmsclMytable1300.MoveFirst()
                    Do Until pmsclMytable1300.EOF
                        If pmsclMytable1300!Gross > pmsclMytable1300!paid And pmsclMytable1300!postinginaccount = True Then
                            sql = "Update party set billwisedetail=1 where pcode=" & pmsclMytable1300!pcode
                            G_Con.Execute(sql)
                            flag = 0
                            za1 = "D" & YearTo & pmsclMytable1300!creditno
                            pmsclMytable323.AddNew()
                            pmsclMytable323!type = "Debit"
                            pmsclMytable323!no1 = za1
                            pmsclMytable323!pcode = pmsclMytable1300!pcode
                            pmsclMytable323!date = pmsclMytable1300!creditdate
                            pmsclMytable323!DrAmount = Format(pmsclMytable1300!Gross - pmsclMytable1300!paid, "########0.00")
                            drAmount = drAmount + (pmsclMytable1300!Gross - pmsclMytable1300!paid)
                            pmsclMytable323!narration = pmsclMytable1300!remarks + " No.:" + pmsclMytable1300!creditno
                            pmsclMytable323!Gross = pmsclMytable1300!gross
                            pmsclMytable323.UpdateBatch(AffectEnum.adAffectCurrent)
                            pmsclMytable323.UpdateBatch(AffectEnum.adAffectCurrent)
                        End If
                        pmsclMytable1300.MoveNext()
                    Loop
                Else
                End If
            End If
            ' For every account of type 1 or 2, the opening credit and debit are set to the totals
            ' of its opening bills. For example, credit bills of 300 and 200 give cropening
            ' "500.00". An account with no bills gets 0 on both sides.
            If pmsclMytable3.RecordCount > 0 Then
                pmsclMytable3.MoveFirst()
nxt:
                lblProg.Text = "Bill Adjustment is being processed [Opng Updation]..."
                Application.DoEvents()
                lblProg.Update()
                Do Until pmsclMytable3.EOF
                    Dim aqr As Integer
                    aqr = CInt(Val((pmsclMytable3!accounttype.Value).ToString))
                    If aqr = 1 Or aqr = 2 Then
                        drAmount = 0
                        CrAmount = 0
                        Acode = pmsclMytable3!pcode
                        If Acode = 517 Then
                            Dim v3 As String = String.Empty
                            v3 = ""
                        End If
                        mytemp321c = New ADODB.Recordset
                        ' Str gives the code a leading space, which is trimmed before it goes into
                        ' the query. SUM returns Null when the party has no rows, which is why the
                        ' value is checked before use.
                        mytemp321c.Open("select sum(cramount) as qs from openingbalance where pcode=" & LTrim(RTrim(Str(Acode))), pms.G_Con, 3, LockTypeEnum.adLockOptimistic)
                        If IsDBNull(mytemp321c.Fields("qs").Value) = False Then
                            CrAmount = Val(Format(mytemp321c.Fields("qs").Value, "########0.00"))
                        End If
                        If CrAmount > 0 Then
                            pmsclMytable3!cropening = Format(CrAmount, "########0.00")
                            pmsclMytable3.UpdateBatch(AffectEnum.adAffectCurrent)
                            pmsclMytable3.UpdateBatch(AffectEnum.adAffectCurrent)
                        Else
                            pmsclMytable3!cropening = Format(CrAmount, "########0.00")
                            pmsclMytable3.UpdateBatch(AffectEnum.adAffectCurrent)
                            pmsclMytable3.UpdateBatch(AffectEnum.adAffectCurrent)
                        End If
                        mytemp321c.Close()
                        mytemp321d = New ADODB.Recordset
                        mytemp321d.Open("select sum(dramount) as qs from openingbalance where pcode=" & LTrim(RTrim(Str(Acode))), pms.G_Con, 3, LockTypeEnum.adLockOptimistic)
                        If IsDBNull(mytemp321d.Fields("qs").Value) = False Then
                            drAmount = Val(Format(mytemp321d.Fields("qs").Value, "########0.00"))
                        End If
                        If drAmount > 0 Then
                            pmsclMytable3!dropening = Format(drAmount, "########0.00")
                            pmsclMytable3.UpdateBatch(AffectEnum.adAffectCurrent)
                            pmsclMytable3.UpdateBatch(AffectEnum.adAffectCurrent)
                        Else
                            pmsclMytable3!dropening = Format(drAmount, "########0.00")
                            pmsclMytable3.UpdateBatch(AffectEnum.adAffectCurrent)
                            pmsclMytable3.UpdateBatch(AffectEnum.adAffectCurrent)
                        End If
                        mytemp321d.Close()
                    End If
                    pmsclMytable3.MoveNext()
                Loop
            End If
            ' Only one type gets a running balance here. Party bill-wise (AA 1) rebalances type 2
            ' accounts, and supplier bill-wise (AA 2) rebalances type 1. With both (AA 3), both
            ' types already have bill-based openings, so this step is skipped.
            partyclose = New ADODB.Recordset
            If AA = 1 Then
                sql = "select party.* from party where accounttype =2 order by pcode"
                lblProg.Text = "Bill Adjustment is being processed [Acc=2]..."
                Application.DoEvents()
                lblProg.Update()
            ElseIf AA = 2 Then
                lblProg.Text = "Bill Adjustment is being processed [Acc=1]..."
                Application.DoEvents()
                lblProg.Update()
                sql = "select party.* from party where accounttype =1 order by pcode"
            Else
                GoTo xyza
            End If
            partyclose.Open(sql, pms.G_Con, 3, LockTypeEnum.adLockPessimistic)
            If partyclose.RecordCount > 0 Then partyclose.MoveFirst()
            Do While Not partyclose.EOF
                PC = partyclose!pcode.Value
                If PC = 517 Then
                    Dim as1 As String
                    as1 = String.Empty
                    as1 = ""
                End If
                ' The balance is taken as of the day after the closed year ends. For example, d2
                ' of 31/03/2024 gives 01/04/2024.
                balance = ReturnBalance(PC, CDate(d2).AddDays(1), 1, 1, Nothing, Nothing)
                ' A positive or zero balance becomes a debit opening and a negative one a credit
                ' opening, with the other side zeroed. For example, -750.5 is stored as cropening
                ' 750.50 and dropening 0.
                If balance >= 0 Then
                    partyclose!dropening = Val(Format(balance, "#########0.00"))
                    partyclose!cropening = 0
                ElseIf balance < 0 Then
                    partyclose!cropening = Val(Format(balance * (-1), "########0.00"))
                    partyclose!dropening = 0
                End If
                partyclose.UpdateBatch(AffectEnum.adAffectCurrent)
                partyclose.UpdateBatch(AffectEnum.adAffectCurrent)
                partyclose.MoveNext()
            Loop
            partyclose.Close()
xyza:
            lblProg.Text = "Bill Adjustment is being processed [Other Than 1/2]..."
            Application.DoEvents()
            lblProg.Update()
            partyclose = New ADODB.Recordset
            ' Second pass over every account whose group has account book 'B' or whose group
            ' number is 30. Types 1 and 2 are skipped because they were handled above.
            partyclose.Open("select party.* from party where accounttype in (select groupaccount.groupaccno from groupaccount where accountbook = 'B' or groupaccno = 30 )", pms.G_Con, 3, LockTypeEnum.adLockPessimistic)
            If partyclose.RecordCount > 0 Then partyclose.MoveFirst()
            Do While Not partyclose.EOF
                PC = partyclose!pcode.Value
                If PC = 517 Then
                    Dim abd As String = String.Empty
                    abd = ""
                End If
                If partyclose!accounttype = 1 Or partyclose!accounttype = 2 Then
                Else
                    If partyclose!accounttype = 12 Or partyclose!accounttype = 13 Then
                        balance = ReturnBalance(PC, CDate(d2).AddDays(1), 1, 1, Nothing, Nothing)
                    ElseIf partyclose!accounttype = 20 Then
                    Else
                        ' pcode 8, 9 and 10 get totals for the period d1 to d2 from their own
                        ' functions. Other accounts get a balance up to the day after d2.
                        If PC = 8 Then
                            balance = ReturnRoundBalance(PC, CDate(d1), CDate(d2), Nothing, Nothing)
                        ElseIf PC = 9 Then
                            balance = ReturnDiscountBalance(PC, CDate(d1), CDate(d2), Nothing, Nothing)
                        ElseIf PC = 10 Then
                            balance = ReturnFreightBalance(PC, CDate(d1), CDate(d2), Nothing, Nothing)
                        ElseIf PC = 4 Then
                        Else
                            balance = ReturnBalance(PC, CDate(d2).AddDays(1), 1, 1, Nothing, Nothing)
                        End If
                    End If
                    If balance >= 0 Then
                        partyclose!dropening = Val(Format(balance, "#########0.00"))
                        partyclose!cropening = 0
                    ElseIf balance < 0 Then
                        partyclose!cropening = Val(Format(balance * (-1), "########0.00"))
                        partyclose!dropening = 0
                    End If
                    partyclose.UpdateBatch(AffectEnum.adAffectCurrent)
                    partyclose.UpdateBatch(AffectEnum.adAffectCurrent)
                End If
                partyclose.MoveNext()
            Loop
            partyclose.Close()
        ElseIf AA = 4 Then
            lblProg.Text = ""
            lblProg.Text = "Account Wise Closing Process Started...."
            lblProg.Update()
            ' pmsclMytable3 is closed before its rows are rewritten through a fresh recordset.
            pmsclMytable3.Close()
            sql1 = "delete * from openingbalance"
            G_Con.Execute(sql1)
            balance = 0
            partyclose = New ADODB.Recordset
            partyclose.Open("Select party.* from party where accounttype=1 Or accounttype=2 ", pms.G_Con, 3, LockTypeEnum.adLockPessimistic)
            Dim ii As Integer = 0
            ii = partyclose.RecordCount
            If ii > 0 Then partyclose.MoveFirst()
            Dim t1 As Integer = 0
            Do While Not partyclose.EOF
                t1 = t1 + 1
                ' Progress is t1 as a share of the account count, rounded to a whole percent. For
                ' example, account 50 of 200 shows "[50/200    25%]". With no accounts the loop
                ' body never runs, so no division by zero happens.
                Dim PerSingle As Integer = CInt(Val(Format((t1 * 100) / ii, "###0")))
                lblProg.Text = "Account Wise Closing Process Started....[" & t1.ToString & "/" & ii.ToString & "    " & PerSingle.ToString & "%]"
                lblProg.Update()
                PC = partyclose!pcode
                balance = ReturnBalance(PC, CDate(d2).AddDays(1), 1, 1, Nothing, Nothing)
                If balance >= 0 Then
                    partyclose!dropening = Format(balance, "#########0.00")
                    partyclose!cropening = 0
                ElseIf balance < 0 Then
                    partyclose!cropening = Format(balance * (-1), "########0.00")
                    partyclose!dropening = 0
                End If
                partyclose.Update()
                partyclose.MoveNext()
            Loop
            partyclose.Close()
            ' Same group rule as the bill-wise pass, written as an inner join and ordered by code.
            ' Here type 20 and pcode 4 are given an explicit zero opening.
            rjstr = "Select party.* from party inner join groupaccount on party.accounttype=groupaccount.groupaccno where groupaccount.accountbook = 'B' or groupaccount.groupaccno = 30 order by party.pcode"
            partyclose1 = New ADODB.Recordset
            partyclose1.Open(rjstr, pms.G_Con, 3, LockTypeEnum.adLockPessimistic)
            Dim iss As Integer = 0
            iss = partyclose1.RecordCount
            If iss > 0 Then partyclose1.MoveFirst()
            Do While Not partyclose1.EOF
                PC = partyclose1!pcode.Value
                If partyclose1!accounttype = 1 Or partyclose1!accounttype = 2 Then
                Else
                    If partyclose1!accounttype = 12 Or partyclose1!accounttype = 13 Then
                        balance = ReturnBalance(PC, CDate(d2).AddDays(1), 1, 1, Nothing, Nothing)
                    ElseIf partyclose1!accounttype = 20 Then
                        balance = 0
                    Else
                        If PC = 8 Then
                            balance = ReturnRoundBalance(PC, CDate(d1), CDate(d2), Nothing, Nothing)
                        ElseIf PC = 9 Then
                            balance = ReturnDiscountBalance(PC, CDate(d1), CDate(d2), Nothing, Nothing)
                        ElseIf PC = 10 Then
                            balance = ReturnFreightBalance(PC, CDate(d1), CDate(d2), Nothing, Nothing)
                        ElseIf PC = 4 Then
                            balance = 0
                        Else
                            balance = ReturnBalance(PC, CDate(d2).AddDays(1), 1, 1, Nothing, Nothing)
                        End If
                    End If
                    If balance >= 0 Then
                        partyclose1!dropening = Format(balance, "#########0.00")
                        partyclose1!cropening = 0
                    ElseIf balance < 0 Then
                        partyclose1!cropening = Format(balance * (-1), "########0.00")
                        partyclose1!dropening = 0
                    End If
                    partyclose1.Update()
                End If
                partyclose1.MoveNext()
            Loop
            partyclose1.Close()
        End If
        lblProg.Text = "Preparing..."
        Application.DoEvents()
        lblProg.Update()
        ' Clears the closing flag and swaps the year fields. The current yearfrom and yearto move
        ' into pyearfrom and pyearto, and the previous P values become the current range.
        pmsclMytable1000!closing = False
        d1 = pmsclMytable1000!yearfrom
        d2 = pmsclMytable1000!yearto
        pmsclMytable1000!yearfrom = pmsclMytable1000!pyearfrom
        pmsclMytable1000!yearto = pmsclMytable1000!pyearto
        pmsclMytable1000!pyearfrom = d1
        pmsclMytable1000!pyearto = d2
        pmsclMytable1000.Update()
        Dim rs As ADODB.Recordset
        rs = New ADODB.Recordset
        ' Lists the tables in the database behind pms.G_Con, including system tables, which are
        ' filtered out below.
        rs = pms.G_Con.OpenSchema(SchemaEnum.adSchemaTables)
        rs.MoveFirst()

        Dim arr As New ArrayList

        ' NotClearableTables supplies the tables whose rows are kept. Every other user table in
        ' the new file is emptied.
        arr = NotClearableTables()

        Do While Not rs.EOF
            b1 = rs!table_name.Value
            ' Tables whose names start with MSys are Access system tables and are never deleted
            ' from.
            If Strings.Left(UCase(b1), 4) <> "MSYS" Then
                ' The name is searched in upper case, so entries in the keep list only match if
                ' they are in upper case too.
                If arr.IndexOf(b1.ToUpper) = -1 Then
                    s = "delete * from [" & b1 & "]"
                    G_Con.Execute(s)
                End If
            End If
            rs.MoveNext()
        Loop
qw21:
        Dim rs1 As New ADODB.Recordset
        ' After the clearing, all of these document and detail tables should be empty. Any row
        ' returned by this union means the closing did not finish and decides the message shown at
        ' the end. The resume path runs the same check.
        rjstr = "select invno as inv from sale union all select invno as inv from saledetail union all select sno as inv from purchase union all select sno as inv from purchasedetail union all select invno as inv from transferout union all select invno as inv from transferoutdetail union all  select sno as inv from transferin union all select sno as inv from transferindetail union all  select mno as inv from voucher union all select mno as inv from voucherdetail union all select mno as inv from journal union all select mno as inv from journaldetail union all select creditno as inv from credit union all select creditno as inv from creditdetail union all select creditno as inv from debit union all select creditno as inv from debitdetail"
        rs1.Open(rjstr, pms.G_Con, 3, LockTypeEnum.adLockPessimistic)
        dmFileContent &= vbCrLf & "------------------------------------------------------------------------"
        ' On the resume path, the resumed file name is recorded in ClosingFlag and becomes Newmdb.
        If fileRead.Length > 2 Then
            If fileRead(2) <> "" Then
                lblProg.Text = "Please Waite..."
                Application.DoEvents()
                lblProg.Update()
                ClosingFlag &= ":PMS:3-" & OldNo & ""
                Newmdb = OldNo
                ' When stock was not confirmed and no verification rows are in memory, they are
                ' reloaded from the file's saved opening statement XML. If that XML is missing,
                ' control jumps to closingStart and runs a full closing against the current
                ' connection.
                If chkCurrentstock.Checked = False Then
                    If dtStockverify.Rows.Count = 0 Then
                        dtStockverify = New DataTable
                        dtStockverify.TableName = "tbl"
                        If File.Exists(WArea & "\" & Newmdb & "_OPENINGSTATEMENT_CLOSING.xml") Then
                            dtStockverify.ReadXml(WArea & "\" & Newmdb & "_OPENINGSTATEMENT_CLOSING.xml")
                        Else
                            GoTo closingStart
                        End If
                    End If
                End If
                lblProg.Text = ""
                Application.DoEvents()
                lblProg.Update()
            Else
                ClosingFlag &= ":PMS:3-" & Newmdb & ""
            End If
        Else
            ClosingFlag &= ":PMS:3-" & Newmdb & ""
        End If
        ' WriteAllText with False overwrites the file. The closing marker goes next to the old
        ' file's base name.
        My.Computer.FileSystem.WriteAllText(getoldMdbTemp & "_CLOSINGLOG.txt", ClosingFlag, False)
        ' The trace file name uses the day and 12-hour clock hour. For example, 5 March 2024 at
        ' 14:xx gives "_CLOSINGLOG_0503202402.txt". A second run in the same hour replaces it. The
        ' path has no folder, so it lands in the current directory.
        My.Computer.FileSystem.WriteAllText("_CLOSINGLOG_" & Format(Now, "ddMMyyyyhh") & ".txt", dmFileContent, False)
        Dim k1 As String = String.Empty
        ' Records the four choices in a fixed order: stock confirmed, party bill-wise, supplier
        ' bill-wise, account-wise. For example, stock and party ticked gives
        ' "1|PMS|1|PMS|0|PMS|0|PMS|".
        If chkCurrentstock.Checked = True Then
            k1 = "1" & "|" & "PMS" & "|"
        Else
            k1 = "0" & "|" & "PMS" & "|"
        End If
        If chkbwoparty.Checked = True Then
            k1 &= "1" & "|" & "PMS" & "|"
        Else
            k1 &= "0" & "|" & "PMS" & "|"
        End If
        If chkbwocompany.Checked = True Then
            k1 &= "1" & "|" & "PMS" & "|"
        Else
            k1 &= "0" & "|" & "PMS" & "|"
        End If
        If chkacwiseclosing.Checked = True Then
            k1 &= "1" & "|" & "PMS" & "|"
        Else
            k1 &= "0" & "|" & "PMS" & "|"
        End If
        ' The settings string goes into the new file's parameter2 under CLOSINGSETTINGLOG. The
        ' column names are used exactly as given.
        rjstr = "insert into parameter2(FieldName1, FieldValue1, FiledValue2) " & "values('CLOSINGSETTINGLOG',1,'" & k1 & "')"
        G_Con.Execute(rjstr)
        ' Both outcomes move on to the next page. They differ only in the status text and in
        ' blocking the UI for 5 seconds instead of 1.
        If rs1.RecordCount > 0 Then
            lblProg.Text = "Financial Year Closing Can't Successed Proper.."
            Application.DoEvents()
            lblProg.Update()
            System.Threading.Thread.Sleep(5000)
            Me.Hide()
            pmsClosingPage4.Show()
        Else
            lblProg.Text = "Financial Year Closing Successed..."
            Application.DoEvents()
            lblProg.Update()
            System.Threading.Thread.Sleep(1000)
            Me.Hide()
            pmsClosingPage4.Show()
        End If
        Exit Sub
' Reached when the master row already had the closing flag set. No data changes; the previous page
' is shown again with a prompt to re-close.
zya:
        lblProg.Text = ""
        lblProg.Update()
        Me.Hide()
        pmsClosingPage2.lblProg.Text = "You Have Closed Financial Year If You Want To Continue Reclosing, Click On Next Button."
        pmsClosingPage2.Show()
    End Sub
End Class
