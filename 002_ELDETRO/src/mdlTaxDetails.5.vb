' Keeps the main database's linked tables pointed at the tax database and prepares column metadata
' for tax-account tables. The link routines take one named table or list the tax tables, resolve
' the tax database path, and compare each table's current "Link Datasource" with that path. They
' rebuild the link through ADOX only when it is absent or different. CreateCommandTaxAcjk fills
' the shared TaxAcClm, TaxAcParameter and tblTaxDetails from a tax table's columns,
' TaxplanVerificationjk splits multi-rate tax accounts into one party per rate, and
' IsAllTableAvailableForTaxAc checks that named tables exist in the tax database.
Imports ADODB
Imports ADOX
Imports System.Data
Imports System.Data.OleDb
Imports System
Imports System.Runtime.InteropServices
Imports System.IO
Partial Module mdlTaxDetails
    ''' <summary>
    ''' Links TableToLink from the tax database into fileName.accdb. The tax database is dbpath, or
    ''' fileTaxDB when dbpath is empty, both given without ".accdb". A link already pointing at the
    ''' resolved tax file is left untouched; otherwise the old entry is dropped and a fresh link is
    ''' appended.
    ''' </summary>
    Public Sub CreateLinkTablejk(ByVal TableToLink As String, Optional ByVal dbpath As String = "")
        Try
            ' Relinking either activity table can change its schema, so the cached schema is
            ' invalidated first; the name check ignores case.
            If String.Equals(TableToLink, "CompActParty", StringComparison.OrdinalIgnoreCase) OrElse
               String.Equals(TableToLink, "CompActProd", StringComparison.OrdinalIgnoreCase) Then
                KbModCommonForAll.InvalidateActivityTableSchemaCache()
            End If
            Dim RuntimeP, Provider As String
            Dim catGstJK As ADOX.Catalog
            Dim tblJK As ADOX.Table
            Dim AlreadyExists As Boolean
            Dim LinkSOURCE As String

            ' Main-database password, used only to open the catalog; Provider is overwritten below
            ' with the tax database's own password.
            RuntimeP = JK_GetRuntimeAccdbPassword(fileName & ".accdb", D_pwd)
            Provider = D_pwd
            Dim myProvider As String = "MS Access"

            ' FOR TAX DB
            catGstJK = New ADOX.Catalog
            tblJK = New ADOX.Table

            AlreadyExists = False
            LinkSOURCE = String.Empty
            Dim StrConn As String = JK_BuildAccdbConnectionString(fileName & ".accdb", RuntimeP, "")
            catGstJK.let_ActiveConnection(StrConn)

            Dim TaxDBFileName As String = String.Empty
            Try
                If dbpath = "" Then
                    TaxDBFileName = fileTaxDB
                Else
                    TaxDBFileName = dbpath
                End If
                ' When not RunFromNode, the drive part is replaced by the machine name to give a
                ' UNC path, e.g. "D:\Acc\Tax" on machine PC1 becomes "\\PC1\Acc\Tax". With no
                ' colon, IndexOf returns -1 and the whole path follows the machine name.
                If Not RunFromNode Then
                    If dbpath = "" Then
                        TaxDBFileName = "\\" & My.Computer.Name & fileTaxDB.Substring(fileTaxDB.IndexOf(":") + 1)
                    Else
                        TaxDBFileName = "\\" & My.Computer.Name & dbpath.Substring(dbpath.IndexOf(":") + 1)
                    End If
                    ' If the UNC file cannot be seen, fall back to the local path so the link
                    ' still targets a file that exists.
                    If Not File.Exists(TaxDBFileName & ".accdb") Then
                        If dbpath = "" Then
                            TaxDBFileName = fileTaxDB
                        Else
                            TaxDBFileName = dbpath
                        End If
                    End If
                End If
            Catch ex As Exception
                If dbpath = "" Then
                    TaxDBFileName = fileTaxDB
                Else
                    TaxDBFileName = dbpath
                End If
            End Try
            ' The link provider string carries the tax file's password; an empty one keeps the
            ' plain "MS Access" provider.
            Provider = JK_GetRuntimeAccdbPassword(TaxDBFileName & ".accdb", D_pwd)
            If Provider.Trim.Length > 0 Then
                myProvider = "MS Access;PWD=" & Provider
            End If

            Try
                Try
                    If catGstJK.Tables.Count > 0 Then
                        ' Reading this property on a table that is not linked can throw; the inner
                        ' Catch then leaves LinkSOURCE empty.
                        If TableExists(catGstJK, TableToLink) Then LinkSOURCE = catGstJK.Tables(TableToLink).Properties("jet OLEDB:Link Datasource").Value
                    End If
                Catch ex As Exception
                End Try

                ' AlreadyExists = True here means the link must be rebuilt: no source was read, or
                ' it differs from TaxDBFileName.accdb (case-sensitive). Only an exact match
                ' reaches the early exit.
                If LinkSOURCE.Trim = "" Then
                    AlreadyExists = True
                Else
                    If Not LinkSOURCE.Equals(TaxDBFileName & ".accdb") Then
                        AlreadyExists = True
                    End If
                    If Not AlreadyExists Then
                        catGstJK.Tables.Refresh()
                        catGstJK = Nothing
                        tblJK = Nothing
                        Exit Sub
                    End If
                End If
            Catch ex As Exception
            End Try
            ' Nothing is changed unless the remote table is found in the tax file and the catalog
            ' is connected, so the current table is not deleted when the source is missing.
            If Not TaxLinkSourceExists(TableToLink, TaxDBFileName, Provider) Then
                Exit Sub
            End If

            If Not CatalogHasActiveConnection(catGstJK) Then
                Exit Sub
            End If
            tblJK.Name = TableToLink
            tblJK.ParentCatalog = catGstJK
            ' Create Link together with the three Link properties makes Append create a linked
            ' table, with the same name locally and remotely.
            tblJK.Properties("jet OLEDB:Create Link").Value = True

            tblJK.Properties("jet OLEDB:Link Provider String").Value = myProvider
            tblJK.Properties("jet OLEDB:Link Datasource").Value = TaxDBFileName & ".accdb"
            tblJK.Properties("jet OLEDB:Remote Table Name").Value = TableToLink

            ' The old entry is removed first because Append fails on a name the catalog already
            ' holds.
            Try
                If TableExists(catGstJK, TableToLink) Then
                    catGstJK.Tables.Delete(TableToLink)
                End If
            Catch ex As Exception
            End Try
            Try
                catGstJK.Tables.Append(tblJK)
            Catch ex As Exception
            End Try
            catGstJK.Tables.Refresh()
            catGstJK = Nothing
            tblJK = Nothing
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Relinks every tax-database table whose name contains "_TaxAc" (case-sensitive) into G_Con.
    ''' It uses the same skip-if-already-linked-here rule as the single-table overload, but takes
    ''' D_pwd as the link password and has no dbpath override.
    ''' </summary>
    Public Sub CreateLinkTablejk()
        Dim JKTabSchema As DataTable = Nothing
        Try
            Dim GstBackConJK As New OleDbConnection
            GstBackConJK.ConnectionString = ADOStrcnn5_TaxDB
            GstBackConJK.Open()
            ' Restricting TABLE_TYPE to "TABLE" lists user tables only; column 2 of this schema
            ' rowset is TABLE_NAME. If the open fails, JKTabSchema stays Nothing and the loop
            ' throws into the outer Catch, so nothing is linked.
            JKTabSchema = GstBackConJK.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, New Object() {Nothing, Nothing, Nothing, "TABLE"})
            GstBackConJK.Close()
        Catch ex As Exception
        End Try
        Try
            Dim tbname As String = String.Empty
            Dim LinkSOURCE As String = String.Empty
            Try
                LinkSOURCE = fileTaxDB
                If Not RunFromNode Then
                    ' Same resolution as the other overload: the drive is replaced by \\machine
                    ' name, and the local path is used if that UNC file does not exist.
                    LinkSOURCE = "\\" & My.Computer.Name & fileTaxDB.Substring(fileTaxDB.IndexOf(":") + 1)
                    If Not File.Exists(LinkSOURCE & ".accdb") Then
                        LinkSOURCE = fileTaxDB
                    End If
                End If
            Catch ex As Exception
                LinkSOURCE = fileTaxDB
            End Try

            For I As Integer = 0 To JKTabSchema.Rows.Count - 1
                tbname = ""
                tbname = JKTabSchema.Rows(I).Item(2).ToString
                If (tbname.Contains("_TaxAc")) Then
                    Dim Provider As String = "MS Access"
                    If D_pwd.Trim.Length > 0 Then
                        Provider = "MS Access;PWD=" & D_pwd
                    End If
                    Dim catGstJK As New ADOX.Catalog
                    Dim tblJK As New ADOX.Table
                    ' A fresh catalog and table are made for each matching name and are released
                    ' on every Continue For path.
                    catGstJK.ActiveConnection = G_Con
                    Try

                        Dim AlreadyExists As Boolean = False
                        Dim LinkDB As String = String.Empty

                        Try
                            If TableExists(catGstJK, tbname) Then
                                LinkDB = catGstJK.Tables(tbname).Properties("jet OLEDB:Link Datasource").Value
                            End If
                        Catch ex As Exception
                        End Try
                        ' True again means relink; only a link already on LinkSOURCE.accdb skips
                        ' to the next table.
                        If LinkDB.Trim = "" Then
                            AlreadyExists = True
                        Else
                            If Not LinkDB.Equals(LinkSOURCE & ".accdb") Then
                                AlreadyExists = True
                            End If
                            If Not AlreadyExists Then
                                catGstJK.Tables.Refresh()
                                catGstJK = Nothing
                                tblJK = Nothing
                                Continue For

                            End If
                        End If
                    Catch ex As Exception
                    End Try
                    ' Passes an empty password argument, unlike the single-table overload, which
                    ' passes the tax file's password.
                    If Not TaxLinkSourceExists(tbname, LinkSOURCE, "") Then
                        catGstJK = Nothing
                        tblJK = Nothing
                        Continue For
                    End If
                    If Not CatalogHasActiveConnection(catGstJK) Then
                        catGstJK = Nothing
                        tblJK = Nothing
                        Continue For
                    End If
                    tblJK.Name = tbname
                    tblJK.ParentCatalog = catGstJK
                    tblJK.Properties("jet OLEDB:Create Link").Value = True
                    tblJK.Properties("jet OLEDB:Link Provider String").Value = Provider
                    tblJK.Properties("jet OLEDB:Link Datasource").Value = LinkSOURCE & ".accdb"
                    tblJK.Properties("jet OLEDB:Remote Table Name").Value = tbname

                    Try
                        If TableExists(catGstJK, tbname) Then
                            catGstJK.Tables.Delete(tbname)
                        End If
                    Catch ex As Exception
                    End Try
                    Try
                        catGstJK.Tables.Append(tblJK)
                    Catch ex As Exception
                    End Try
                    catGstJK.Tables.Refresh()
                    catGstJK = Nothing
                    tblJK = Nothing
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub
    Public Sub CreateCommandTaxAcjk(ByVal TableName As String)
        Dim AllClm As String = String.Empty
        Dim AllParam As String = String.Empty
        Dim JKTabSchema As DataTable = Nothing

        Try
            Dim GstBackConJK As New OleDbConnection
            GstBackConJK.ConnectionString = ADOStrcnn5_TaxDB
            GstBackConJK.Open()
            JKTabSchema = GstBackConJK.GetOleDbSchemaTable(OleDbSchemaGuid.Columns, New Object() {Nothing, Nothing, TableName, Nothing})
            GstBackConJK.Close()
        Catch ex As Exception
            Exit Sub
        End Try

        Dim DefView As DataView
        DefView = JKTabSchema.DefaultView
        ' Column 3 of the Columns rowset is COLUMN_NAME; sorting by ORDINAL_POSITION makes both
        ' lists follow the table's definition order.
        DefView.Sort = "ORDINAL_POSITION Asc"
        Try
            tblTaxDetails = New DataTable
            tblTaxDetails.TableName = "tblTaxDetails"
            tblTaxDetails.Columns.Add("InvNo", GetType(String))
            tblTaxDetails.Columns.Add("pno1", GetType(Integer))
            tblTaxDetails.Columns.Add("BatchNo", GetType(String))
            tblTaxDetails.Columns.Add("ProdPos", GetType(Integer))
            For I As Integer = 0 To DefView.Count - 1
                ' Example: columns InvNo, pno1, BatchNo, ProdPos, CGST give "[InvNo], [pno1],
                ' [BatchNo], [ProdPos], [CGST]" and "[@InvNo], [@pno1], [@BatchNo], [@ProdPos],
                ' [@CGST]".
                If AllClm = String.Empty Then
                    AllClm = "[" & DefView.Item(I)(3).ToString.Trim & "]"
                    AllParam = "[@" & DefView.Item(I)(3).ToString.Trim & "]"
                Else
                    AllClm = AllClm & ", " & "[" & DefView.Item(I)(3).ToString.Trim & "]"
                    AllParam = AllParam & ", " & "[@" & DefView.Item(I)(3).ToString.Trim & "]"
                End If

                ' Positions 0–3 are taken to be the four fixed columns added above; only the fifth
                ' column onward is added, typed Double, so in the example CGST becomes a Double
                ' column.
                If I > 3 Then
                    tblTaxDetails.Columns.Add(DefView.Item(I)(3).ToString.Trim, GetType(Double))
                End If
            Next

            ' These are assigned only after the loop finishes, so an exception mid-loop leaves
            ' them unchanged while tblTaxDetails has already been replaced.
            TaxAcClm = AllClm
            TaxAcParameter = AllParam
        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Links tax-database user tables into G_Con's database, pointing at fileTaxDB.accdb directly
    ''' with no UNC resolution. It stops at the first table found already linked to that file and
    ''' does not check the remaining tables.
    ''' </summary>
    Public Sub CheckAndCreateLinkTablejk()
        Dim JKTabSchema As DataTable = Nothing
        Try
            Dim GstBackConJK As New OleDbConnection
            GstBackConJK.ConnectionString = ADOStrcnn5_TaxDB
            GstBackConJK.Open()
            JKTabSchema = GstBackConJK.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, New Object() {Nothing, Nothing, Nothing, "TABLE"})
            GstBackConJK.Close()
        Catch ex As Exception
        End Try
        Try
            ' If the schema could not be read, JKTabSchema is Nothing, the exception is caught,
            ' and nothing is linked.
            If JKTabSchema.Rows.Count > 0 Then
                Dim tbname As String = String.Empty
                Dim catG As New ADOX.Catalog
                catG.let_ActiveConnection(G_Con.ConnectionString)
                Dim tbls As ADOX.Table
                For i As Integer = 0 To JKTabSchema.Rows.Count - 1
                    tbname = ""
                    tbname = JKTabSchema.Rows(i).Item(2).ToString
                    ' Both sides are upper-cased, so the path comparison ignores case; AndAlso
                    ' reads the property only when the table exists.
                    If TableExists(catG, tbname) AndAlso catG.Tables(tbname).Properties("jet OLEDB:Link Datasource").Value.ToUpper = fileTaxDB.ToUpper & ".accdb".ToUpper Then
                        Exit Sub
                    End If
                    Dim Provider As String = "MS Access"
                    If D_pwd.Trim.Length > 0 Then
                        Provider = "MS Access;PWD=" & D_pwd
                    End If
                    ' No existing entry is deleted first, so Append fails silently for a name
                    ' already in the catalog, such as a local table or one linked elsewhere.
                    tbls = New ADOX.Table
                    tbls.Name = tbname
                    tbls.let_ParentCatalog(catG)
                    tbls.Properties("jet OLEDB:Create Link").Value = True
                    tbls.Properties("jet OLEDB:Link Provider String").Value = Provider
                    tbls.Properties("jet OLEDB:Link Datasource").Value = fileTaxDB & ".accdb"
                    tbls.Properties("jet OLEDB:Remote Table Name").Value = tbname
                    Try
                        catG.Tables.Append(tbls)
                    Catch ex As Exception
                    End Try
                    catG.Tables.Refresh()
                Next
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' For each party with accounttype 20, gives every taxplan rate its own account. The first
    ''' percent returned keeps the original account, and each further percent gets a new party to
    ''' which its taxplan rows are moved. On Error Resume Next skips any failing statement and
    ''' continues.
    ''' </summary>
    Private Sub TaxplanVerificationjk(ByVal Conjk As OleDb.OleDbConnection)
        On Error Resume Next
        Dim ODCjk1, ODCjk2 As OleDb.OleDbCommand
        Dim PercentJK As Boolean = False
        Dim ACodeJK As Long = 0, ret As Integer = 0
        Dim ODR As OleDb.OleDbDataReader
        Dim TableJK As New DataTable
        TableJK.Clear()
        TableJK = New DataTable


        ' PartyTableAll is loaded through KbPartyThreadTsk when it is missing or empty, before it
        ' is filtered.
        If PartyTableAll Is Nothing Then
            KbPartyThreadTsk(Nothing, "", 1, "", 0)
        Else
            If PartyTableAll.Rows.Count = 0 Then
                KbPartyThreadTsk(Nothing, "", 1, "", 0)
            End If
        End If
        TableJK = pmsReturnDataFromDatatable(PartyTableAll, "accounttype=20", "")
        If TableJK Is Nothing Then Exit Sub
        For Each DRJK As DataRow In TableJK.Rows
            PercentJK = False
            ' The account is the party row's first column, concatenated into the SQL; GROUP BY
            ' yields one row per distinct percent.
            ODCjk1 = New OleDb.OleDbCommand("select percent from taxplan where account=" & DRJK(0) & " group by percent", Conjk)
            ODR = ODCjk1.ExecuteReader
            If ODR.HasRows Then
                PercentJK = False
                While ODR.Read
                    ' PercentJK is False only for the first percent read, so that rate stays on
                    ' the original account.
                    If PercentJK Then
                        ' The new code is max(pcode)+1 read fresh each time, so successive inserts
                        ' get successive codes.
                        ODCjk2 = New OleDb.OleDbCommand("select max(pcode)+1 as npcode from party", Conjk)
                        ACodeJK = CLng(ODCjk2.ExecuteScalar)
                        ODCjk2.Dispose()
                        ODCjk2 = New OleDb.OleDbCommand("insert into party (pcode, pname, accounttype)values(" & ACodeJK & ",?,20)", Conjk)
                        ' Example: account 501 with second-column value "GST" and rates 5, 12, 18.
                        ' Rate 5 stays on 501, rate 12 gets new party "GST12_PMS" with its taxplan
                        ' rows moved, and rate 18 gets "GST18_PMS" with the next code.
                        ODCjk2.Parameters.AddWithValue("@pname", DRJK(1) & ODR(0) & "_PMS")
                        ret = ODCjk2.ExecuteNonQuery
                        If ret > 0 Then
                            ODCjk2.Dispose()
                            ' Rows are moved only when the insert reported a row, so taxplan is
                            ' repointed only to a party code that was created.
                            ODCjk2 = New OleDb.OleDbCommand("update taxplan set account=" & ACodeJK & " where account=" & DRJK(0) & " and percent=" & ODR(0), Conjk)
                            ODCjk2.ExecuteNonQuery()
                        End If
                        ODCjk2.Dispose()
                    Else
                        PercentJK = True
                    End If
                End While
            End If
            ODR.Close()
            ODCjk1.Dispose()
        Next
        TableJK.Dispose()
    End Sub
    ''' <summary>
    ''' Returns True when every name in tblList is a user table of the tax database. An empty schema
    ''' gives False, and an empty list gives True.
    ''' </summary>
    Private Function IsAllTableAvailableForTaxAc(ByVal tblList As ArrayList)
        Dim JKTabSchema As DataTable = Nothing
        Dim bol As Boolean = True
        Try
            Dim GstBackConJK As New OleDbConnection
            GstBackConJK.ConnectionString = ADOStrcnn5_TaxDB
            GstBackConJK.Open()
            JKTabSchema = GstBackConJK.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, New Object() {Nothing, Nothing, Nothing, "TABLE"})
            GstBackConJK.Close()
        Catch ex As Exception
        End Try
        Try
            If JKTabSchema.Rows.Count = 0 Then
                bol = False
                Return bol
            End If
        Catch ex As Exception
        End Try
        Try
            Dim ExtractName As String = JKTabSchema.Columns(2).ColumnName
            Dim DefView As DataView
            ' The view is sorted on the table-name column because Find searches the sort key.
            DefView = New DataView(JKTabSchema, ExtractName + " is not null", ExtractName + " ASC", DataViewRowState.CurrentRows)
            For I As Integer = 0 To tblList.Count - 1
                ' Returns False at the first name not found.
                If DefView.Find(tblList(I)) = -1 Then bol = False : Return bol
            Next
        Catch ex As Exception

        End Try
        Return bol
    End Function
End Module
