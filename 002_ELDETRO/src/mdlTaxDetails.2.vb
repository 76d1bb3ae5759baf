' Keeps the tax-account detail tables of the separate tax database in step with parties: for a
' party code it adds, renames or drops a group of six Double amount columns in each of twelve tax
' tables, then re-links each table. A separate check decides whether an account code may be
' deleted. It looks for references through the given connection, then in every company data file
' in the company list, opened through DAO with the shared password. Compacting the tax database
' writes a compacted copy to the work area, keeps the old file as a backup and swaps the copy into
' place. Column names depend only on the party code and the party name with dots turned to '@' and
' spaces removed, so the same code and name always yield the same six columns.
Imports ELDETRO.PmsUtl
Imports System.Data.OleDb
Imports System.IO
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Access
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.Office.Interop.Access.Dao
Imports PmsRmAppNet4V2.PmsNet4Utl

Partial Module mdlTaxDetails


    ''' <summary>
    ''' Maps a tax table name to a starting position of 0 or 1. The Sale, Tout and Debit tables give
    ''' 0, the other nine listed names give 1, and any name not listed falls through to the Integer
    ''' default of 0.
    ''' </summary>
    Private Function GetInitialProdPositionjk(ByVal invType As String) As Integer
        If invType = "Sale_TaxAc" Then
            GetInitialProdPositionjk = 0
        ElseIf invType = "Tout_TaxAc" Then
            GetInitialProdPositionjk = 0
        ElseIf invType = "Pack_TaxAc" Then
            GetInitialProdPositionjk = 1
        ElseIf invType = "Pur_TaxAc" Then
            GetInitialProdPositionjk = 1
        ElseIf invType = "Tin_TaxAc" Then
            GetInitialProdPositionjk = 1
        ElseIf invType = "Chal_TaxAc" Then
            GetInitialProdPositionjk = 1
        ElseIf invType = "Credit_TaxAc" Then
            GetInitialProdPositionjk = 1
        ElseIf invType = "Debit_TaxAc" Then
            GetInitialProdPositionjk = 0
        ElseIf invType = "SaleReturn_TaxAc" Then
            GetInitialProdPositionjk = 1
        ElseIf invType = "PurReturn_TaxAc" Then
            GetInitialProdPositionjk = 1
        ElseIf invType = "ToutReturn_TaxAc" Then
            GetInitialProdPositionjk = 1
        ElseIf invType = "TinReturn_TaxAc" Then
            GetInitialProdPositionjk = 1
        End If
    End Function

    ''' <summary>
    ''' Returns True only when the account code is found by none of six queries (tax plan account,
    ''' money, voucher, journal, M journal and footer details): first through Con, then in each
    ''' company data file. The first hit jumps to l2 and returns False. Codes of 10 or below return
    ''' False at once: pcode 7 never reaches a query, while pcode 25 with one moneydetail row
    ''' returns False after the second query.
    ''' </summary>
    Public Function RequiredToDelTaxAcFieldJK(ByVal pcode As Long, ByVal Con As OleDbConnection) As Boolean

        ' Any runtime error shows its description, and Resume Next carries on with the following
        ' statement, so a failing query or unreadable data file is skipped rather than ending the
        ' check. Because flgExists is only set just before a jump to l2, a skipped step counts as
        ' no reference found.
        On Error GoTo L1
        Dim strSql As String = String.Empty
        Dim datafile As Object           ''''for  check in our device     
        Dim DataFile1 As Object
        Dim DBPath1 As Object
        Dim DBName As Object
        Dim ServerDBPath1 As Object
        Dim ServerDBPath As Object
        Dim FileMdbS As Object         '' for multiaccess database client
        Dim FileMdb As Object

        Dim flgExists As Boolean = False ''''flag to check exists

        Dim Cmd As OleDbCommand
        Dim dR As OleDbDataReader

        Dim dtUnit As New DataTable


        If pcode <= 10 Then Return False
        strSql = "select taxname from taxplan where account = " & Val(pcode)
        Cmd = New OleDbCommand(strSql, Con)
        dR = Cmd.ExecuteReader
        If Not IsNothing(dR) Then
            If dR.HasRows() Then
                flgExists = True
                GoTo l2 '''' return false if any module has been linked up
            End If
        End If

        strSql = String.Empty
        strSql = "select pcode from moneydetail where pcode = " & Val(pcode)
        Cmd = New OleDbCommand(strSql, Con)
        dR = Cmd.ExecuteReader
        If Not IsNothing(dR) Then
            If dR.HasRows() Then
                flgExists = True
                GoTo l2 '''' return false if any module has been linked up
            End If
        End If

        strSql = String.Empty
        strSql = "select pcode from voucherdetail where pcode = " & Val(pcode)
        Cmd = New OleDbCommand(strSql, Con)
        dR = Cmd.ExecuteReader
        If Not IsNothing(dR) Then
            If dR.HasRows() Then
                flgExists = True
                GoTo l2 '''' return false if any module has been linked up
            End If
        End If

        strSql = String.Empty
        strSql = "select pcode from journaldetail where pcode = " & Val(pcode)
        Cmd = New OleDbCommand(strSql, Con)
        dR = Cmd.ExecuteReader
        If Not IsNothing(dR) Then
            If dR.HasRows() Then
                flgExists = True
                GoTo l2 '''' return false if any module has been linked up
            End If
        End If

        strSql = String.Empty
        strSql = "select pcode from Mjournaldetail where pcode = " & Val(pcode)
        Cmd = New OleDbCommand(strSql, Con)
        dR = Cmd.ExecuteReader
        If Not IsNothing(dR) Then
            If dR.HasRows() Then
                flgExists = True
                GoTo l2 '''' return false if any module has been linked up
            End If
        End If

        strSql = String.Empty
        strSql = "select pcode from Footerdetail where pcode = " & Val(pcode)
        Cmd = New OleDbCommand(strSql, Con)
        dR = Cmd.ExecuteReader
        If Not IsNothing(dR) Then
            If dR.HasRows() Then
                flgExists = True
                GoTo l2 '''' return false if any module has been linked up
            End If
        End If


        ' Every company's data file is scanned too, newest company number first, so a reference in
        ' any company blocks deletion; the list is read through pms.ADOStrcnn rather than Con.
        strSql = "select companylist.datafile from  companylist  order by companyno desc"

        dtUnit = KbModCommonForAll.pmsFillDataTable(strSql, pms.ADOStrcnn)


        For Each dRow As DataRow In dtUnit.Rows
            datafile = ""

            If Not IsDBNull(dRow("datafile")) Then
                datafile = dRow("datafile")
            End If

            ' The stored data file name is appended to the work area path. A row with a null name
            ' leaves datafile empty, and the path is only used if a matching .accdb file exists.
            FileMdb = WArea & datafile


            If File.Exists(FileMdb & ".accdb") Then

                Dim dBS As Dao.Database
                ' Opened shared and not read-only, with the common password; each exit path below
                ' closes this database before jumping to l2 or moving on to the next company.
                dBS = DAODBEngine_definst.Workspaces(0).OpenDatabase(FileMdb & ".accdb", False, False, ";pwd=" & pms.D_pwd & "")

                If dBS Is Nothing Then
                    GoTo l2
                End If

                Dim recArrItem As Dao.Recordset

                recArrItem = dBS.OpenRecordset("select taxname from taxplan where account = " & Val(pcode))
                ' A record counts only when RecordCount is above zero and the first field compares
                ' equal to True; otherwise the recordset is closed and the next table is tried.
                If recArrItem.RecordCount > 0 Then
                    If recArrItem.Fields(0).Value = True Then
                        flgExists = True
                        recArrItem.Close()
                        dBS.Close()
                        GoTo l2
                    End If
                    recArrItem.Close()
                End If

                recArrItem = dBS.OpenRecordset("select pcode from moneydetail where pcode = " & Val(pcode))
                If recArrItem.RecordCount > 0 Then
                    If recArrItem.Fields(0).Value = True Then
                        flgExists = True
                        recArrItem.Close()
                        dBS.Close()
                        GoTo l2
                    End If
                    recArrItem.Close()
                End If

                recArrItem = dBS.OpenRecordset("select pcode from voucherdetail where pcode = " & Val(pcode))
                If recArrItem.RecordCount > 0 Then
                    If recArrItem.Fields(0).Value = True Then
                        flgExists = True
                        recArrItem.Close()
                        dBS.Close()
                        GoTo l2
                    End If
                    recArrItem.Close()
                End If

                recArrItem = dBS.OpenRecordset("select pcode from journaldetail where pcode = " & Val(pcode))
                If recArrItem.RecordCount > 0 Then
                    If recArrItem.Fields(0).Value = True Then
                        flgExists = True
                        recArrItem.Close()
                        dBS.Close()
                        GoTo l2
                    End If
                    recArrItem.Close()
                End If
                recArrItem = dBS.OpenRecordset("select pcode from Mjournaldetail where pcode = " & Val(pcode))
                If recArrItem.RecordCount > 0 Then
                    If recArrItem.Fields(0).Value = True Then
                        flgExists = True
                        recArrItem.Close()
                        dBS.Close()
                        GoTo l2
                    End If
                    recArrItem.Close()
                End If

                recArrItem = dBS.OpenRecordset("select pcode from Footerdetail where pcode = " & Val(pcode))
                If recArrItem.RecordCount > 0 Then
                    If recArrItem.Fields(0).Value = True Then
                        flgExists = True
                        recArrItem.Close()
                        dBS.Close()
                        GoTo l2
                    End If
                    recArrItem.Close()
                End If

                dBS.Close()

            End If

        Next

' Common exit: every reference found sets flgExists before jumping here, so the result is False
' for a linked account and True when the loops finish without a hit.
l2:


        If flgExists Then
            Return False
        End If

        Return True

L1:
        MsgBox(Err.Description, vbInformation)
        Resume Next

    End Function


    ''' <summary>
    ''' Adds (Remove = 0), renames (Remove = 2) or drops (any other value) the six Double columns
    ''' for party pcode in each of the twelve tax tables, then calls CreateLinkTablejk for each
    ''' table processed. Example: Pname "A.B Traders" and pcode "101" give 101_SALE_AMT_A@BTraders,
    ''' 101_NET_SALE_A@BTraders, 101_ON_AMT_A@BTraders, 101_ON_AMT_FR_A@BTraders, 101_A@BTraders and
    ''' 101_A@BTraders_FR.
    ''' </summary>
    Public Sub AddRemoveFieldForTaxAcDetailsTable(ByVal Pname As String, ByVal pcode As String, Optional ByVal Remove As Integer = 0)
        Dim con As New OleDbConnection()
        Dim con1 As New OleDbConnection()

        Dim cmd As OleDbCommand
        Dim dR As OleDbDataReader

        Dim TableName1 As String = String.Empty

        Dim strSql As String = String.Empty
        Dim strSql1 As String = String.Empty
        Dim strSql3 As String = String.Empty
        Dim strSql4 As String = String.Empty
        Dim strSql5 As String = String.Empty
        Dim Condition As String = String.Empty

        Dim PlainAmt As String = String.Empty
        Dim NsAmt As String = String.Empty

        Dim ServicecoAmt As String = String.Empty
        Dim ServiceFAmt As String = String.Empty

        Dim OnAmt As String = String.Empty
        Dim OnAmtFor As String = String.Empty

        Dim getPcode As String = String.Empty
        Dim getPname As String = String.Empty
        Dim getPname_A As String = String.Empty

        Dim PlainAmt_A As String = String.Empty
        Dim NsAmt_A As String = String.Empty

        Dim ServicecoAmt_A As String = String.Empty
        Dim ServiceFAmt_A As String = String.Empty

        Dim OnAmt_A As String = String.Empty
        Dim OnAmtFor_A As String = String.Empty

        Try
            ' con1 reaches the main data through pms.ADOStrcnn and is used only to read the
            ' party's stored name; con is the tax database that gets altered. If either open
            ' fails, both are closed, yet the loop still runs and its statements raise errors that
            ' the per-table catches handle.
            con1.ConnectionString = pms.ADOStrcnn


            con1.Open()

            con.ConnectionString = pms.ADOStrcnn5_TaxDB

            con.Open()
        Catch ex As Exception
            con.Close()
            con1.Close()
        End Try
        ' The order of this list matters: each pass rewrites the previous pass's SQL by replacing
        ' the previous entry's name with the current one.
        Dim FinArr As New ArrayList
        Try
            FinArr.Add("Sale_TaxAc")
            FinArr.Add("Tout_TaxAc")
            FinArr.Add("Pack_TaxAc")

            FinArr.Add("Pur_TaxAc")
            FinArr.Add("Tin_TaxAc")
            FinArr.Add("Chal_TaxAc")

            FinArr.Add("Credit_TaxAc")
            FinArr.Add("Debit_TaxAc")

            FinArr.Add("SaleReturn_TaxAc")
            FinArr.Add("PurReturn_TaxAc")
            FinArr.Add("ToutReturn_TaxAc")
            FinArr.Add("TinReturn_TaxAc")

        Catch ex As Exception


        End Try
        For i As Integer = 0 To FinArr.Count - 1
            Condition = FinArr(i)
            ' TableName1 holds the previous table's name, which is the text the reuse branch below
            ' replaces.
            If i > 0 Then
                TableName1 = FinArr(i - 1)
            Else
                TableName1 = ""
            End If

            Try
                ' Probe that the table can be read. A failure is only caught and disposed here;
                ' the ALTER below is still attempted, and its error is then reported by the
                ' message box.
                cmd = New OleDbCommand("SELECT * FROM " & Condition, con)
                dR = cmd.ExecuteReader

                If IsNothing(dR) = True Then
                    cmd.Dispose()
                    Continue For
                Else
                    dR.Close()
                    cmd.Dispose()

                End If
            Catch ex As Exception     ''If table does not exists then an error occurs the control goes to this catch section of code

                cmd.Dispose()
            End Try

            ' SQL is built once, on the first pass that gets this far. Later passes take the else
            ' branch and only swap the table name, since the column names do not depend on the
            ' table.
            If strSql = "" Then
                ''''' Add Mode code 
                If Remove = 0 Then
                    strSql = "ALTER TABLE " & Condition & " ADD COLUMN "
                    getPcode = pcode
                    ' Dots become '@' and spaces are removed, so 'A.B Traders' becomes
                    ' 'A@BTraders'.
                    getPname = Replace(Pname, ".", "@")
                    getPname = Replace(getPname, " ", "")


                    PlainAmt = getPcode & "_SALE_AMT_" & getPname.Trim
                    NsAmt = getPcode & "_NET_SALE_" & getPname.Trim
                    ServicecoAmt = getPcode & "_ON_AMT_" & getPname.Trim
                    ServiceFAmt = getPcode & "_ON_AMT_FR_" & getPname.Trim

                    OnAmt = getPcode & "_" & getPname.Trim
                    OnAmtFor = getPcode & "_" & getPname.Trim & "_FR"

                    strSql = strSql & " [" & PlainAmt & "] Double, [" & NsAmt & "] Double, [" & ServicecoAmt & "] Double, [" & ServiceFAmt & "] Double, [" & OnAmt & "] Double, [" & OnAmtFor & "] Double"

                ElseIf Remove = 2 Then
                    Try
                        ''''Getting getPNAME
                        cmd = New OleDbCommand("SELECT pname FROM party where pcode=?", con1)
                        cmd.Parameters.AddWithValue("?", Val(pcode))
                        dR = cmd.ExecuteReader

                        If IsNothing(dR) = True Then
                            cmd.Dispose()
                            Continue For
                        Else

                            ' When no party row matches, getPname_A stays empty and the old column
                            ' names end with the bare prefix, for example 101_SALE_AMT_.
                            If dR.HasRows Then
                                dR.Read()
                                getPname_A = dR(0)
                                getPname_A = Replace(getPname_A, ".", "@")
                                getPname_A = Replace(getPname_A, " ", "")
                            End If
                            dR.Close()
                            cmd.Dispose()

                        End If
                    Catch ex As Exception

                    End Try

                    ''''Deleting Columns
                    strSql1 = "ALTER TABLE " & Condition & " DROP COLUMN  "

                    getPcode = pcode

                    PlainAmt_A = getPcode & "_SALE_AMT_" & getPname_A.Trim
                    NsAmt_A = getPcode & "_NET_SALE_" & getPname_A.Trim
                    ServicecoAmt_A = getPcode & "_ON_AMT_" & getPname_A.Trim
                    ServiceFAmt_A = getPcode & "_ON_AMT_FR_" & getPname_A.Trim

                    OnAmt_A = getPcode & "_" & getPname_A.Trim
                    OnAmtFor_A = getPcode & "_" & getPname_A.Trim & "_FR"

                    strSql1 = strSql1 & " [" & PlainAmt_A & "], [" & NsAmt_A & "], [" & ServicecoAmt_A & "], [" & ServiceFAmt_A & "], [" & OnAmt_A & "], [" & OnAmtFor_A & "]"

                    strSql = "ALTER TABLE " & Condition & " ADD COLUMN "
                    getPcode = pcode
                    getPname = Replace(Pname, ".", "@")
                    getPname = Replace(getPname, " ", "")

                    ' Equal names, ignoring case, mean there is nothing to rename. strSql is
                    ' already set at this point, so later passes reach the else branch, repeat
                    ' this comparison and skip every table.
                    If getPname_A.ToUpper = getPname.ToUpper Then
                        Continue For
                    End If

                    PlainAmt = getPcode & "_SALE_AMT_" & getPname.Trim
                    NsAmt = getPcode & "_NET_SALE_" & getPname.Trim
                    ServicecoAmt = getPcode & "_ON_AMT_" & getPname.Trim
                    ServiceFAmt = getPcode & "_ON_AMT_FR_" & getPname.Trim

                    OnAmt = getPcode & "_" & getPname.Trim
                    OnAmtFor = getPcode & "_" & getPname.Trim & "_FR"

                    strSql = strSql & " [" & PlainAmt & "] Double, [" & NsAmt & "] Double, [" & ServicecoAmt & "] Double, [" & ServiceFAmt & "] Double, [" & OnAmt & "] Double, [" & OnAmtFor & "] Double"

                    ' Copies each old column into its new counterpart for every row, pairing them
                    ' by position, e.g. 101_SALE_AMT_Old into 101_SALE_AMT_New.
                    strSql3 = "UPDATE " & Condition & " SET "
                    strSql3 = strSql3 & " [" & PlainAmt & "]=[" & PlainAmt_A & "], [" & NsAmt & "]=[" & NsAmt_A & "], [" & ServicecoAmt & "]=[" & ServicecoAmt_A & "], [" & ServiceFAmt & "]=[" & ServiceFAmt_A & "], [" & OnAmt & "]=[" & OnAmt_A & "], [" & OnAmtFor & "]=[" & OnAmtFor_A & "]"
                Else
                    ''''' delete Mode code 
                    ''''Deleting Columns
                    strSql = "ALTER TABLE " & Condition & " DROP COLUMN  "

                    ' Drop mode names the columns from the Pname passed in, so it must be the name
                    ' the columns were created with.
                    getPcode = pcode
                    getPname = Replace(Pname, ".", "@")
                    getPname = Replace(getPname, " ", "")


                    PlainAmt = getPcode & "_SALE_AMT_" & getPname.Trim
                    NsAmt = getPcode & "_NET_SALE_" & getPname.Trim
                    ServicecoAmt = getPcode & "_ON_AMT_" & getPname.Trim
                    ServiceFAmt = getPcode & "_ON_AMT_FR_" & getPname.Trim

                    OnAmt = getPcode & "_" & getPname.Trim
                    OnAmtFor = getPcode & "_" & getPname.Trim & "_FR"

                    strSql = strSql & " [" & PlainAmt & "], [" & NsAmt & "], [" & ServicecoAmt & "], [" & ServiceFAmt & "], [" & OnAmt & "], [" & OnAmtFor & "]"

                End If
            Else
                If Remove = 2 Then
                    If getPname_A.ToUpper = getPname.ToUpper Then
                        Continue For
                    End If
                    ' Swaps every occurrence of the previous table name for the current one in all
                    ' three statements, e.g. 'ALTER TABLE Sale_TaxAc' becomes 'ALTER TABLE
                    ' Tout_TaxAc'.
                    strSql = Replace(strSql, TableName1, Condition)
                    strSql1 = Replace(strSql1, TableName1, Condition)
                    strSql3 = Replace(strSql3, TableName1, Condition)
                Else
                    strSql = Replace(strSql, TableName1, Condition)

                End If
            End If


            Try
                ' Add the new columns, copy the values, then drop the old ones. Dropping first
                ' would lose the amounts, and copying before the add would name columns that do
                ' not exist yet. One Try covers all three, so each step runs only if the one
                ' before did not throw.
                If Remove = 2 Then
                    cmd = New OleDbCommand(strSql, con)
                    cmd.ExecuteNonQuery()
                    cmd.Dispose()

                    cmd = New OleDbCommand(strSql3, con)
                    cmd.ExecuteNonQuery()
                    cmd.Dispose()

                    cmd = New OleDbCommand(strSql1, con)
                    cmd.ExecuteNonQuery()
                Else
                    cmd = New OleDbCommand(strSql, con)
                    cmd.ExecuteNonQuery()
                End If
            Catch ex As Exception
                ' Errors are shown per table and the loop carries on, so one failing table does
                ' not stop the others from being altered.
                MessageBox.Show(ex.Message)

            End Try
            ' Runs after each table that reaches this point, whether or not its statements
            ' succeeded; passes skipped by Continue For are not re-linked.
            CreateLinkTablejk(Condition, "")
            cmd.Dispose()
        Next
        Try

            cmd.Dispose()

            con.Close()
            con1.Close()

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Compacts the tax database into WArea\temp.accdb, renames the original to
    ''' &lt;name&gt;_BackUp.accdb and puts the compacted copy under the original name. It then
    ''' closes the default workspaces, logs the repair and updates the utility form. Nothing runs
    ''' unless the maintenance check allows it, and any exception ends the routine silently with no
    ''' message.
    ''' </summary>
    Public Sub CompactAndRepairTaxDatabase()

        If Not JK_CanRunServerDatabaseMaintenance("Tax Database Repair", True) Then Return

        Dim temp_FnmBal, i, tempstr As Object
        Dim FnmBal, FnmBal1, SlAcPr, ItAcPr As Object
        Dim FileNameDB, FromClassOffSet, ToClassOffSet, tempstring As Object
        Try

            temp_FnmBal = Mid(pms.fileTaxDB, (i + 4))

            tempstring = tempstring & Chr(13) & "6.  Compacting Database Start: " & Format(Now, "hh:mm:ss")

            Try
                ' Any previous temp file is removed first because compacting will not write over
                ' an existing destination; a failed delete is ignored.
                File.Delete(WArea & "\temp.accdb")
            Catch ex As Exception

            End Try

            ' When a password is set it is passed for both the source and the compacted copy, so
            ' the new file keeps the same password.
            If Len(pms.D_pwd) > 0 Then
                pms.AccessApplication_definst.CompactDatabase(pms.fileTaxDB & ".accdb", WArea & "\temp.accdb", ";pwd=" & pms.D_pwd, , ";pwd=" & pms.D_pwd)
            Else
                pms.AccessApplication_definst.CompactDatabase(pms.fileTaxDB & ".accdb", WArea & "\temp.accdb")
            End If

            tempstring = tempstring & Chr(13) & "7.  Compacting Database End: " & Format(Now, "hh:mm:ss")

            ' The renames happen only after compaction has returned, so an error during compaction
            ' leaves the original file untouched under its own name.
            Rename(pms.fileTaxDB & ".accdb", pms.fileTaxDB & "_BackUp.accdb")
            Rename(WArea & "\temp.accdb", pms.fileTaxDB & ".accdb")

            DAODBEngine_definst.Workspaces(0).Close()
            pms.AccessApplication_definst.Workspaces(0).Close()

            ' The log records only the file name after the last backslash plus .accdb, e.g. a base
            ' path ending in \Tax01 logs Tax01.accdb.
            PmsUtl.WriteUserlog("REPAIR DB", pms.fileTaxDB.Substring(pms.fileTaxDB.LastIndexOf("\") + 1) & ".accdb", "", "", "", "", "", "", Nothing, 1, 0)
            FrmMultiUtility.lblMessage.Text = "DataBase Repaired Successfully."
            FrmMultiUtility.pnlWait.Visible = False
            ' DoEvents lets the form repaint the message and the hidden wait panel before control
            ' returns.
            Application.DoEvents()

        Catch ex As Exception

        End Try


    End Sub


End Module
