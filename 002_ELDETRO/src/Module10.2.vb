' Supports copying Access tables from a source connection into a destination database through ADO
' and DAO. Source tables are opened read-only with retries and reconnects, and they are scanned
' for the first row whose strict business text fields hold disallowed characters. Each source
' value is mapped to a destination value: nulls are either skipped or replaced by a type default,
' and oversized text can be detected beforehand. Destination short-text columns can be widened to
' the source size before copying. Afterwards the destination is checked by row count, by duplicate
' keys on the primary or first usable unique index, and by per-row key presence. Encrypted ACCDB
' sources are opened by trying known passwords until an OLE DB connection succeeds.
Imports ADODB
Imports System.Text
Imports System.Windows.Forms
Imports System.Text.RegularExpressions
Imports System.Globalization
Imports System.Security.Cryptography
Imports System.IO
Imports Ionic.Zip
Imports DAO = Microsoft.Office.Interop.Access.Dao

Partial Module Module10
    ''' <summary>
    ''' Checks characters in order and reports only the first offender: a control character other
    ''' than tab, then a code of 256 or more, then the blocked-character test. Fields not classed as
    ''' strict, Nothing or DBNull values, and blank or whitespace-only text always return False.
    ''' Characters 128 to 255 pass the second test and go on to the blocked-character check.
    ''' </summary>
    Private Function JK_IsSuspiciousBusinessText(ByVal fieldName As String, ByVal fieldValue As Object, ByRef reason As String) As Boolean
        Dim textValue As String

        ' Cleared first so a caller never reads a stale message when False is returned.
        reason = String.Empty
        If Not JK_IsStrictBusinessTextField(fieldName) Then Return False
        If fieldValue Is Nothing OrElse Convert.IsDBNull(fieldValue) Then Return False

        textValue = fieldValue.ToString()
        If textValue.Trim() = String.Empty Then Return False

        For Each c As Char In textValue
            Dim code As Integer = AscW(c)
            ' Tab is the only control character allowed, so embedded CR or LF is flagged; a value
            ' containing a line feed gets the reason "control character 10 found in strict
            ' business field [...]".
            If Char.IsControl(c) AndAlso c <> ControlChars.Tab Then
                reason = "control character " & code.ToString() & " found in strict business field [" & fieldName & "]."
                Return True
            End If
            If code > 255 Then
                reason = "non-ASCII/unexpected Unicode character " & code.ToString() & " found in strict business field [" & fieldName & "]."
                Return True
            End If
            If JK_IsBlockedStrictBusinessTextChar(c) Then
                reason = "blocked # character code " & code.ToString() & " found in strict business field [" & fieldName & "]."
                Return True
            End If
        Next

        Return False
    End Function

    ''' <summary>
    ''' Examines only the recordset's current row, walking fields in ordinal order and stopping at
    ''' the first flagged one. A Nothing recordset or one whose State is not 1 (open) returns False
    ''' without moving the cursor.
    ''' </summary>
    Private Function JK_FindSuspiciousCopyRow(ByVal sourceRs As Recordset, ByRef suspiciousField As String, ByRef suspiciousValue As String, ByRef reason As String) As Boolean
        suspiciousField = String.Empty
        suspiciousValue = String.Empty
        reason = String.Empty

        If sourceRs Is Nothing OrElse sourceRs.State <> 1 Then Return False

        For i As Integer = 0 To sourceRs.Fields.Count - 1
            Dim fieldName As String = sourceRs.Fields(i).Name
            ' The reason string is passed straight through, so the caller receives the message
            ' produced by the character check.
            If JK_IsSuspiciousBusinessText(fieldName, sourceRs.Fields(i).Value, reason) Then
                suspiciousField = fieldName
                suspiciousValue = JK_FormatCopyFieldValue(sourceRs.Fields(i).Value)
                Return True
            End If
        Next

        Return False
    End Function

    ''' <summary>
    ''' Opens its own read-only recordset, walks it from the first row and counts rows from 1, so
    ''' sourceRowNo names the offending row. On a hit it also captures a row snapshot. Open failures
    ''' that remain after the retry logic propagate, because there is only a Finally block here.
    ''' </summary>
    Private Function JK_FindFirstSuspiciousCopySourceRow(ByVal tableName As String, ByVal sourceConnection As Connection, ByVal copyLog As List(Of String), ByRef sourceRowNo As Integer, ByRef suspiciousField As String, ByRef suspiciousValue As String, ByRef reason As String, ByRef rowSnapshot As String) As Boolean
        Dim sourceRs As Recordset = Nothing

        sourceRowNo = 0
        suspiciousField = String.Empty
        suspiciousValue = String.Empty
        reason = String.Empty
        rowSnapshot = String.Empty

        Try
            sourceRs = JK_OpenSourceCopyRecordset(tableName, sourceConnection, copyLog)
            ' An empty table returns before MoveFirst, which would raise on an empty recordset.
            If sourceRs.EOF Then Return False

            sourceRs.MoveFirst()
            Do Until sourceRs.EOF
                sourceRowNo += 1
                If JK_FindSuspiciousCopyRow(sourceRs, suspiciousField, suspiciousValue, reason) Then
                    rowSnapshot = JK_BuildCopyRowSnapshot(sourceRs, 20)
                    Return True
                End If
                sourceRs.MoveNext()
            Loop

            Return False
        Finally
            Try
                If sourceRs IsNot Nothing AndAlso sourceRs.State = 1 Then sourceRs.Close()
            Catch
            End Try
        End Try
    End Function

    ''' <summary>
    ''' Bitmask test that is true only when every bit of the requested attribute is set on the
    ''' field.
    ''' </summary>
    Private Function JK_FieldHasAttribute(ByVal field As Field, ByVal attribute As FieldAttributeEnum) As Boolean
        Return (field.Attributes And CInt(attribute)) = CInt(attribute)
    End Function

    ''' <summary>
    ''' Tries two provider-specific dynamic property names in turn; a missing property raises and
    ''' falls through, and False is returned if neither can be read.
    ''' </summary>
    Private Function JK_IsAutoIncrementField(ByVal field As Field) As Boolean
        Try
            Return CBool(field.Properties("ISAUTOINCREMENT").Value)
        Catch
        End Try

        Try
            Return CBool(field.Properties("AutoIncrement").Value)
        Catch
        End Try

        Return False
    End Function

    ''' <summary>
    ''' Supplies the value written when a null must go into a non-nullable column: False for
    ''' booleans, 0 for numerics, 30 Dec 1899 (the OLE Automation zero date) for dates, and an empty
    ''' string for text. Any other type, such as binary or GUID, returns Nothing, meaning no
    ''' replacement exists.
    ''' </summary>
    Private Function JK_GetCopyNullReplacement(ByVal destField As Field) As Object
        Select Case destField.Type
            Case DataTypeEnum.adBoolean
                Return False
            Case DataTypeEnum.adTinyInt,
                 DataTypeEnum.adSmallInt,
                 DataTypeEnum.adInteger,
                 DataTypeEnum.adBigInt,
                 DataTypeEnum.adUnsignedTinyInt,
                 DataTypeEnum.adUnsignedSmallInt,
                 DataTypeEnum.adUnsignedInt,
                 DataTypeEnum.adUnsignedBigInt,
                 DataTypeEnum.adSingle,
                 DataTypeEnum.adDouble,
                 DataTypeEnum.adCurrency,
                 DataTypeEnum.adDecimal,
                 DataTypeEnum.adNumeric
                Return 0
            Case DataTypeEnum.adDate,
                 DataTypeEnum.adDBDate,
                 DataTypeEnum.adDBTime,
                 DataTypeEnum.adDBTimeStamp
                Return DateSerial(1899, 12, 30)
            Case DataTypeEnum.adBSTR,
                 DataTypeEnum.adChar,
                 DataTypeEnum.adVarChar,
                 DataTypeEnum.adLongVarChar,
                 DataTypeEnum.adWChar,
                 DataTypeEnum.adVarWChar,
                 DataTypeEnum.adLongVarWChar
                Return String.Empty
        End Select

        Return Nothing
    End Function

    ''' <summary>
    ''' Non-null source values pass through unchanged. For a null, auto-increment or nullable
    ''' destinations set skipAssign so the caller leaves the field alone. Otherwise replacedNull is
    ''' set and the type default is returned; a null going into a required Integer yields 0.
    ''' replacedNull can be True while the returned default is Nothing for unlisted types.
    ''' </summary>
    Private Function JK_GetCopyFieldValue(ByVal sourceField As Field, ByVal destField As Field, ByRef skipAssign As Boolean, ByRef replacedNull As Boolean) As Object
        skipAssign = False
        replacedNull = False

        If sourceField.Value Is Nothing OrElse Convert.IsDBNull(sourceField.Value) Then
            If JK_IsAutoIncrementField(destField) OrElse JK_FieldHasAttribute(destField, FieldAttributeEnum.adFldIsNullable) Then
                skipAssign = True
                Return Nothing
            End If

            replacedNull = True
            Return JK_GetCopyNullReplacement(destField)
        End If

        Return sourceField.Value
    End Function

    ''' <summary>
    ''' Only text destinations with a positive DefinedSize are checked, comparing character length
    ''' after ToString. A 60-character value into a 50-character column sets valueLength 60 and
    ''' destinationSize 50 and returns True.
    ''' </summary>
    Private Function JK_ShouldSkipOversizedCopyCell(ByVal sourceField As Field, ByVal destField As Field, ByRef valueLength As Integer, ByRef destinationSize As Integer) As Boolean
        valueLength = 0
        destinationSize = 0

        If sourceField Is Nothing OrElse destField Is Nothing Then Return False
        If sourceField.Value Is Nothing OrElse Convert.IsDBNull(sourceField.Value) Then Return False
        If Not JK_IsAdoTextField(destField.Type) Then Return False

        destinationSize = destField.DefinedSize
        If destinationSize <= 0 Then Return False

        valueLength = sourceField.Value.ToString().Length
        Return valueLength > destinationSize
    End Function

    ''' <summary>
    ''' Close errors are ignored, but the Open that follows reuses the connection's existing
    ''' connection string and lets its errors reach the caller.
    ''' </summary>
    Private Sub JK_ReopenCopyConnection(ByVal connection As Connection)
        Try
            If connection.State = 1 Then connection.Close()
        Catch
        End Try

        connection.Open("", "", "", -1)
    End Sub

    ''' <summary>
    ''' Makes up to three attempts. Each failure is logged with its attempt number and followed by a
    ''' forced reopen of the connection; a failed reopen is logged too and becomes the error that is
    ''' kept.
    ''' </summary>
    Private Function JK_OpenSourceCopyRecordset(ByVal tableName As String, ByVal sourceConnection As Connection, ByVal copyLog As List(Of String)) As Recordset
        Dim lastError As Exception = Nothing

        For attempt As Integer = 1 To 3
            Try
                If sourceConnection.State <> 1 Then
                    sourceConnection.Open("", "", "", -1)
                End If

                Dim sourceRs As New Recordset()
                ' A client-side static read-only cursor supports MoveFirst and the BOF/EOF tests
                ' that the scanning and verification code rely on when walking the rows again.
                sourceRs.CursorLocation = CursorLocationEnum.adUseClient
                sourceRs.Open("SELECT * FROM [" & tableName & "]", sourceConnection, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockReadOnly)
                Return sourceRs
            Catch ex As Exception
                lastError = ex
                copyLog.Add("RETRY TABLE [" & tableName & "] SOURCE OPEN " & attempt.ToString() & " failed. " & ex.Message)
                Try
                    JK_ReopenCopyConnection(sourceConnection)
                Catch refreshEx As Exception
                    lastError = refreshEx
                    copyLog.Add("RETRY TABLE [" & tableName & "] SOURCE REOPEN " & attempt.ToString() & " failed. " & refreshEx.Message)
                End Try
            End Try
        Next

        ' Reached only after all three attempts fail; whichever open or reopen exception came last
        ' is raised.
        Throw lastError
    End Function

    ''' <summary>
    ''' Matches TABLE_NAME case-insensitively against every entry of the unfiltered tables schema
    ''' rowset. Any error, including a failed connection open, yields False; the Finally block still
    ''' closes the rowset after an early Return True.
    ''' </summary>
    Private Function JK_SourceCopyTableExists(ByVal tableName As String, ByVal sourceConnection As Connection) As Boolean
        Dim rs As Recordset = Nothing

        Try
            If sourceConnection.State <> 1 Then sourceConnection.Open("", "", "", -1)

            rs = sourceConnection.OpenSchema(SchemaEnum.adSchemaTables, Reflection.Missing.Value, Reflection.Missing.Value)
            Do Until rs.EOF
                If String.Equals(rs.Fields("TABLE_NAME").Value.ToString(), tableName, StringComparison.OrdinalIgnoreCase) Then Return True
                rs.MoveNext()
            Loop
        Catch
        Finally
            Try
                If rs IsNot Nothing AndAlso rs.State = 1 Then rs.Close()
            Catch
            End Try
        End Try

        Return False
    End Function

    ''' <summary>
    ''' Looking up a missing name raises, and the Catch turns that into False.
    ''' </summary>
    Private Function JK_AdoFieldExists(ByVal fields As Fields, ByVal fieldName As String) As Boolean
        Try
            Dim field As Field = fields(fieldName)
            Return field IsNot Nothing
        Catch
            Return False
        End Try
    End Function

    Private Function JK_DaoFieldExists(ByVal fields As DAO.Fields, ByVal fieldName As String) As Boolean
        Try
            Dim field As DAO.Field = fields(fieldName)
            Return field IsNot Nothing
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Reads the destination TableDef's indexes and keeps an index only if every one of its fields
    ''' exists in the source recordset. A qualifying primary index is returned at once; otherwise
    ''' the first qualifying unique index is returned. If the primary key column is absent from the
    ''' source but a unique index on Code and Branch is present, Code and Branch are returned. The
    ''' list is empty when nothing qualifies.
    ''' </summary>
    Private Function JK_GetAdoCopyKeyFields(ByVal tableDef As DAO.TableDef, ByVal sourceFields As Fields) As List(Of String)
        Dim uniqueFields As New List(Of String)()

        Try
            For Each idx As DAO.Index In tableDef.Indexes
                If idx.Primary OrElse idx.Unique Then
                    Dim fields As New List(Of String)()
                    For Each fld As DAO.Field In idx.Fields
                        If Not JK_AdoFieldExists(sourceFields, fld.Name) Then
                            ' Discards a partially collected index so only fully matched key sets
                            ' survive.
                            fields.Clear()
                            Exit For
                        End If
                        fields.Add(fld.Name)
                    Next

                    If fields.Count > 0 Then
                        If idx.Primary Then Return fields
                        If uniqueFields.Count = 0 Then uniqueFields = fields
                    End If
                End If
            Next
        Catch
        End Try

        Return uniqueFields
    End Function

    ''' <summary>
    ''' Same selection rules as the ADO version, but field existence is checked against a DAO field
    ''' collection.
    ''' </summary>
    Private Function JK_GetDaoCopyKeyFields(ByVal tableDef As DAO.TableDef, ByVal sourceFields As DAO.Fields) As List(Of String)
        Dim uniqueFields As New List(Of String)()

        Try
            For Each idx As DAO.Index In tableDef.Indexes
                If idx.Primary OrElse idx.Unique Then
                    Dim fields As New List(Of String)()
                    For Each fld As DAO.Field In idx.Fields
                        If Not JK_DaoFieldExists(sourceFields, fld.Name) Then
                            fields.Clear()
                            Exit For
                        End If
                        fields.Add(fld.Name)
                    Next

                    If fields.Count > 0 Then
                        If idx.Primary Then Return fields
                        If uniqueFields.Count = 0 Then uniqueFields = fields
                    End If
                End If
            Next
        Catch
        End Try

        Return uniqueFields
    End Function

    ''' <summary>
    ''' Runs three checks, cheapest first: the destination row count equals expectedRows, no key
    ''' value appears more than once, and each source row's key matches exactly one destination row.
    ''' failureMessage describes the first check that failed. Key checks are skipped when no usable
    ''' key exists or expectedRows is 0. The source cursor is left at EOF afterwards.
    ''' </summary>
    Private Function JK_VerifyRecoveredAdoTable(ByVal tableName As String, ByVal tableDef As DAO.TableDef, ByVal sourceRs As Recordset, ByVal destinationConnection As Connection, ByVal expectedRows As Integer, ByRef failureMessage As String, Optional ByVal verifyEverySourceKey As Boolean = True) As Boolean
        failureMessage = String.Empty

        Dim destinationRows As Integer = JK_AdoScalarCount(destinationConnection, "SELECT COUNT(*) FROM " & JK_CopyBracketName(tableName))
        If destinationRows <> expectedRows Then
            failureMessage = "final row-count verification failed. Source " & expectedRows.ToString() & ", destination " & destinationRows.ToString() & "."
            Return False
        End If

        Dim keyFields As List(Of String) = JK_GetAdoCopyKeyFields(tableDef, sourceRs.Fields)
        If keyFields.Count = 0 OrElse expectedRows = 0 Then Return True

        Dim keySelectList As String = String.Join(", ", (From name In keyFields Select JK_CopyBracketName(name)).ToArray())
        ' Groups destination rows by the key columns and counts groups having more than one row.
        ' Two rows sharing ID 7 produce one group, so the count is 1 and verification fails.
        Dim duplicateCmd As String = "SELECT COUNT(*) FROM (SELECT " & keySelectList & " FROM " & JK_CopyBracketName(tableName) & " GROUP BY " & keySelectList & " HAVING COUNT(*) > 1) AS DuplicateKeys"
        If JK_AdoScalarCount(destinationConnection, duplicateCmd) > 0 Then
            failureMessage = "final duplicate-key verification failed."
            Return False
        End If

        ' The per-row stage issues one COUNT query per source row, so callers can skip it on large
        ' tables.
        If Not verifyEverySourceKey Then Return True

        ' BOF and EOF both true means an empty recordset, where MoveFirst would raise.
        If Not (sourceRs.EOF AndAlso sourceRs.BOF) Then sourceRs.MoveFirst()
        Do Until sourceRs.EOF
            Dim matchCount As Integer = JK_AdoScalarCount(destinationConnection, "SELECT COUNT(*) FROM " & JK_CopyBracketName(tableName) & " WHERE " & JK_BuildAdoKeyWhereClause(keyFields, sourceRs))
            If matchCount <> 1 Then
                failureMessage = "final key-presence verification failed at source row; matching destination rows " & matchCount.ToString() & "."
                Return False
            End If
            sourceRs.MoveNext()
        Loop

        Return True
    End Function

    ''' <summary>
    ''' Renders a value as an Access SQL literal. Booleans become -1 or 0, matching how Access
    ''' stores True. Dates are written as #yyyy-MM-dd HH:mm:ss# and numbers in invariant culture, so
    ''' the decimal separator is always a dot. Anything else is quoted with embedded quotes doubled,
    ''' so O'Neil becomes 'O''Neil'.
    ''' </summary>
    Private Function JK_CopySqlValue(ByVal value As Object) As String
        If value Is Nothing OrElse Convert.IsDBNull(value) Then Return "NULL"
        If TypeOf value Is Boolean Then Return If(CBool(value), "-1", "0")
        If TypeOf value Is Date OrElse TypeOf value Is DateTime Then
            Return "#" & CDate(value).ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture) & "#"
        End If
        If TypeOf value Is Byte OrElse TypeOf value Is Short OrElse TypeOf value Is Integer OrElse TypeOf value Is Long OrElse
           TypeOf value Is Single OrElse TypeOf value Is Double OrElse TypeOf value Is Decimal Then
            Return Convert.ToString(value, CultureInfo.InvariantCulture)
        End If
        Return "'" & value.ToString().Replace("'", "''") & "'"
    End Function

    ''' <summary>
    ''' Joins one equality per key field using the current row's values; keys ID and Branch with
    ''' values 5 and N give [ID] = 5 AND [Branch] = 'N'.
    ''' </summary>
    Private Function JK_BuildAdoKeyWhereClause(ByVal keyFields As List(Of String), ByVal sourceRs As Recordset) As String
        Dim clauses As New List(Of String)()
        For Each fieldName As String In keyFields
            clauses.Add("[" & fieldName & "] = " & JK_CopySqlValue(sourceRs.Fields(fieldName).Value))
        Next
        Return String.Join(" AND ", clauses.ToArray())
    End Function

    ''' <summary>
    ''' DAO counterpart that reads the current row of a DAO recordset.
    ''' </summary>
    Private Function JK_BuildDaoKeyWhereClause(ByVal keyFields As List(Of String), ByVal sourceRs As DAO.Recordset) As String
        Dim clauses As New List(Of String)()
        For Each fieldName As String In keyFields
            clauses.Add("[" & fieldName & "] = " & JK_CopySqlValue(sourceRs.Fields(fieldName).Value))
        Next
        Return String.Join(" AND ", clauses.ToArray())
    End Function

    Private Sub JK_DeleteMatchingAdoDestinationRow(ByVal destinationConnection As Connection, ByVal tableName As String, ByVal keyFields As List(Of String), ByVal sourceRs As Recordset)
        ' Without this guard, a keyless table would produce a DELETE statement with an empty WHERE
        ' clause.
        If keyFields Is Nothing OrElse keyFields.Count = 0 Then Exit Sub
        destinationConnection.Execute("DELETE FROM [" & tableName & "] WHERE " & JK_BuildAdoKeyWhereClause(keyFields, sourceRs))
    End Sub

    Private Sub JK_DeleteMatchingDaoDestinationRow(ByVal destinationDb As DAO.Database, ByVal tableName As String, ByVal keyFields As List(Of String), ByVal sourceRs As DAO.Recordset)
        If keyFields Is Nothing OrElse keyFields.Count = 0 Then Exit Sub
        destinationDb.Execute("DELETE FROM [" & tableName & "] WHERE " & JK_BuildDaoKeyWhereClause(keyFields, sourceRs))
    End Sub

    ''' <summary>
    ''' Fills type defaults into destination columns that the source lacks, on the destination
    ''' recordset's current row. Auto-increment and nullable columns are skipped, and types without
    ''' a replacement are left untouched.
    ''' </summary>
    Private Sub JK_ApplyMissingAdoDestinationDefaults(ByVal sourceRs As Recordset, ByVal destRs As Recordset)
        For i As Integer = 0 To destRs.Fields.Count - 1
            Dim destField As Field = destRs.Fields(i)
            If Not JK_AdoFieldExists(sourceRs.Fields, destField.Name) Then
                If JK_IsAutoIncrementField(destField) OrElse JK_FieldHasAttribute(destField, FieldAttributeEnum.adFldIsNullable) Then
                    Continue For
                End If
                Dim replacement As Object = JK_GetCopyNullReplacement(destField)
                If replacement IsNot Nothing Then destField.Value = replacement
            End If
        Next
    End Sub

    ''' <summary>
    ''' Doubles closing brackets so names containing one stay quoted; a]b becomes [a]]b].
    ''' </summary>
    Private Function JK_CopyBracketName(ByVal objectName As String) As String
        Return "[" & objectName.Replace("]", "]]") & "]"
    End Function

    ''' <summary>
    ''' Compares the trimmed, upper-cased type, so "accdb " selects .accdb; any other value,
    ''' including an empty one, selects .mdb.
    ''' </summary>
    Private Function JK_GetBulkSourcePath(ByVal sfile As String, ByVal sourceDbType As String) As String
        If UCase$(Trim$(sourceDbType)) = "ACCDB" Then Return sfile & ".accdb"
        Return sfile & ".mdb"
    End Function

    Private Function JK_GetBulkSourcePassword(ByVal sourceDbType As String) As String
        If UCase$(Trim$(sourceDbType)) = "ACCDB" Then Return D_pwd
        Return D_pwdOD
    End Function

    ''' <summary>
    ''' Ignores empty and duplicate entries while keeping insertion order, so earlier candidates are
    ''' tried first.
    ''' </summary>
    Private Sub JK_AddKnownCopyPassword(ByVal passwords As List(Of String), ByVal password As String)
        If String.IsNullOrEmpty(password) Then Exit Sub
        If Not passwords.Contains(password) Then passwords.Add(password)
    End Sub

    ''' <summary>
    ''' The preferred password comes first, followed by a fixed sequence; duplicates collapse to
    ''' their first position.
    ''' </summary>
    Private Function JK_GetKnownAccdbCopyPasswords(Optional ByVal preferredPassword As String = "") As List(Of String)
        Dim passwords As New List(Of String)()

        JK_AddKnownCopyPassword(passwords, preferredPassword)
        JK_AddKnownCopyPassword(passwords, D_pwdNW)
        JK_AddKnownCopyPassword(passwords, D_pwd_)
        JK_AddKnownCopyPassword(passwords, "CHANGE_ME_DB_PASSWORD")
        JK_AddKnownCopyPassword(passwords, D_pwdODAccdb)
        JK_AddKnownCopyPassword(passwords, D_pwdOD)
        JK_AddKnownCopyPassword(passwords, D_pwd)

        Return passwords
    End Function

    ''' <summary>
    ''' Tries each candidate by opening and closing an ACE 12.0 OLE DB connection and returns the
    ''' first that succeeds. Any open failure, such as a wrong password, a locked file or a missing
    ''' provider, just moves on to the next candidate, so False does not distinguish the cause. A
    ''' blank or missing path returns False without any attempt.
    ''' </summary>
    Private Function JK_DetectAccdbCopyPassword(ByVal dbPath As String, ByRef detectedPassword As String, Optional ByVal preferredPassword As String = "") As Boolean
        detectedPassword = String.Empty
        If String.IsNullOrWhiteSpace(dbPath) OrElse Not File.Exists(dbPath) Then Return False

        For Each candidate In JK_GetKnownAccdbCopyPasswords(preferredPassword)
            Try
                Dim cnStr As String
                If String.IsNullOrEmpty(candidate) Then
                    cnStr = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & dbPath & ";Persist Security Info=False;"
                Else
                    cnStr = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & dbPath & ";Persist Security Info=False;Jet OLEDB:Database Password=" & candidate & ";"
                End If
                Using cn As New OleDb.OleDbConnection(cnStr)
                    cn.Open()
                    cn.Close()
                End Using
                detectedPassword = candidate
                Return True
            Catch
            End Try
        Next

        Return False
    End Function

    ''' <summary>
    ''' Detects the password with D_pwd tried first, throws IOException if no candidate opens the
    ''' file, and otherwise hands the detected password and retry settings to TryOpenAccdb.
    ''' </summary>
    Private Function JK_TryOpenAccdbWithKnownPasswords(ByVal dbPath As String, ByRef detectedPassword As String, Optional ByVal exclusive As Boolean = False, Optional ByVal retries As Integer = 4, Optional ByVal delayMs As Integer = 300) As DAO.Database
        If Not JK_DetectAccdbCopyPassword(dbPath, detectedPassword, D_pwd) Then
            Throw New IOException("Source database could not be opened with known passwords: " & dbPath)
        End If

        Return TryOpenAccdb(dbPath, detectedPassword, exclusive, retries, delayMs)
    End Function

    ''' <summary>
    ''' Produces an external-table reference of the form [T] IN '' [MS
    ''' Access;DATABASE=path;PWD=pwd;] for bulk SQL, doubling single quotes in the path and
    ''' password.
    ''' </summary>
    Private Function JK_GetBulkExternalTableSql(ByVal sourcePath As String, ByVal sourcePwd As String, ByVal tableName As String) As String
        Return JK_CopyBracketName(tableName) & " IN '' [MS Access;DATABASE=" & sourcePath.Replace("'", "''") & ";PWD=" & sourcePwd.Replace("'", "''") & ";]"
    End Function

    ''' <summary>
    ''' Includes the long (memo) text types, unlike the short-text test below.
    ''' </summary>
    Private Function JK_IsAdoTextField(ByVal fieldType As DataTypeEnum) As Boolean
        Select Case fieldType
            Case DataTypeEnum.adBSTR,
                 DataTypeEnum.adChar,
                 DataTypeEnum.adVarChar,
                 DataTypeEnum.adLongVarChar,
                 DataTypeEnum.adWChar,
                 DataTypeEnum.adVarWChar,
                 DataTypeEnum.adLongVarWChar
                Return True
        End Select
        Return False
    End Function

    ''' <summary>
    ''' Leaves out the long variants so memo columns are never considered for resizing.
    ''' </summary>
    Private Function JK_IsAdoShortTextField(ByVal fieldType As DataTypeEnum) As Boolean
        Select Case fieldType
            Case DataTypeEnum.adBSTR,
                 DataTypeEnum.adChar,
                 DataTypeEnum.adVarChar,
                 DataTypeEnum.adWChar,
                 DataTypeEnum.adVarWChar
                Return True
        End Select
        Return False
    End Function

    ''' <summary>
    ''' For columns present in both tables where both sides are short text, records the source size
    ''' whenever it exceeds the destination size; a source of 100 and a destination of 50 gives an
    ''' entry of 100. Keys are case-insensitive. A column whose size cannot be read is skipped.
    ''' </summary>
    Private Function JK_GetDestinationTextFieldExpansions(ByVal sourceFields As Fields, ByVal destinationFields As Fields) As Dictionary(Of String, Integer)
        Dim expansions As New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)

        For i As Integer = 0 To sourceFields.Count - 1
            Dim sourceField As Field = sourceFields.Item(i)
            If Not JK_AdoFieldExists(destinationFields, sourceField.Name) Then Continue For
            Dim destinationField As Field = destinationFields(sourceField.Name)

            If Not JK_IsAdoShortTextField(sourceField.Type) OrElse Not JK_IsAdoShortTextField(destinationField.Type) Then Continue For

            Dim sourceSize As Integer = 0
            Dim destinationSize As Integer = 0
            Try
                sourceSize = sourceField.DefinedSize
                destinationSize = destinationField.DefinedSize
            Catch
                Continue For
            End Try

            ' Non-positive source sizes are ignored, and sizes above 255 throw because Access
            ' short text cannot hold them.
            If sourceSize <= destinationSize OrElse sourceSize <= 0 Then Continue For
            If sourceSize > 255 Then
                Throw New InvalidOperationException("Source text field [" & sourceField.Name & "] requires size " & sourceSize.ToString() & ", which exceeds the Access short-text limit.")
            End If

            expansions(sourceField.Name) = sourceSize
        Next

        Return expansions
    End Function

    ''' <summary>
    ''' Alters and logs one column per entry without catching errors, so a failure stops the loop
    ''' and leaves earlier columns already widened.
    ''' </summary>
    Private Sub JK_ExpandDestinationTextFieldsForCopy(ByVal destinationConnection As Connection, ByVal tableName As String, ByVal expansions As Dictionary(Of String, Integer), ByVal copyLog As List(Of String))
        For Each item In expansions
            destinationConnection.Execute("ALTER TABLE " & JK_CopyBracketName(tableName) & " ALTER COLUMN " & JK_CopyBracketName(item.Key) & " TEXT(" & item.Value.ToString() & ")")
            copyLog.Add("SCHEMA TABLE [" & tableName & "] FIELD [" & item.Key & "] expanded to " & item.Value.ToString() & " characters before copy.")
        Next
    End Sub
End Module
