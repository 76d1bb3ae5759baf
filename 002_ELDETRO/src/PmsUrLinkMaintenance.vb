' Checks, and optionally repairs, the linked tables in a company Access database so that each name
' in a fixed list is a DAO link to the same-named table in a given PMSUR database file. Two public
' entry points share one routine that opens both files through DAO and checks every listed table.
' When repair is allowed and a table fails its check, the routine re-points or creates the link
' and then verifies it again. Problems are collected rather than thrown, a final guard checks that
' companyorderdetail is not linked to PMSUR, and a short summary is appended to an existing
' errorloga.txt marker file.
Option Strict On
Option Explicit On

Imports System.Reflection
Imports System.Runtime.InteropServices

Public Module PmsUrLinkMaintenance
    ''' <summary>
    ''' Tables the company database must link to PMSUR. All name comparisons against this list
    ''' ignore case, and its length is written to the diagnostic as PMSUR_CONTRACT.
    ''' </summary>
    Private ReadOnly RequiredPmsUrLinkedTables() As String = {
        "AppUser", "CompActParty", "CompActProd", "CompAtt", "CompChemical",
        "CompChemicalContraInddetail", "CompChemicalDosagedetail",
        "CompChemicalInddetail", "CompChemicalSideeffectdetail",
        "CompContraInd", "CompDiagnosis", "Compdosage", "CompDrugGroup",
        "CompParty", "CompProd", "CompSideeffect", "DiagDoneMaster",
        "DiagMaster", "doctorprescription", "Dosage", "EcommerceTableList",
        "InDetailVariety", "internalpara", "medicineRecommended",
        "OutDetailVariety", "patient", "PrecautionMaster",
        "prescriptionDiagnosisDetail", "ProblemMaster",
        "purchaseDetailVariety", "RegularCust", "RegularCustdetail",
        "saleDetailVariety", "stockVariety", "Userlog", "userlogproduct"
    }

    ''' <summary>
    ''' Check-only mode: the company database is opened read-only and nothing is changed.
    ''' </summary>
    Public Function JK_VerifyPmsUrLinks(ByVal companyPath As String,
                                        ByVal pmsUrPath As String,
                                        ByRef failure As String) As Boolean
        Return JK_VerifyOrRepairPmsUrLinks(companyPath, pmsUrPath, failure, False)
    End Function

    ''' <summary>
    ''' Repair mode: each failing link is fixed and then verified again, and only links that pass
    ''' the second check count as repaired.
    ''' </summary>
    Public Function JK_RepairAndVerifyPmsUrLinks(ByVal companyPath As String,
                                                 ByVal pmsUrPath As String,
                                                 ByRef failure As String) As Boolean
        Return JK_VerifyOrRepairPmsUrLinks(companyPath, pmsUrPath, failure, True)
    End Function

    ''' <summary>
    ''' Returns True only when no problem was recorded; otherwise failure holds every problem
    ''' message joined by newlines.
    ''' </summary>
    Private Function JK_VerifyOrRepairPmsUrLinks(ByVal companyPath As String,
                                                 ByVal pmsUrPath As String,
                                                 ByRef failure As String,
                                                 ByVal allowRepair As Boolean) As Boolean
        ' Both paths get ".accdb" appended if it is missing and are made absolute, so
        ' "C:\data\pms" becomes "C:\data\pms.accdb".
        Dim companyAccdbPath As String = NormalizeAccdbPath(companyPath)
        Dim pmsUrAccdbPath As String = NormalizeAccdbPath(pmsUrPath)
        failure = String.Empty

        ' These checks run before any COM object is created, and their early returns also skip the
        ' diagnostic write.
        If Not System.IO.File.Exists(companyAccdbPath) Then
            failure = "PMS database not found: " & companyAccdbPath
            Return False
        End If
        If Not System.IO.File.Exists(pmsUrAccdbPath) Then
            failure = "PMSUR database not found: " & pmsUrAccdbPath
            Return False
        End If

        ' Each file gets its own password lookup, because the same value is later put into both
        ' the open call and any new link's Connect string.
        Dim companyPassword As String = pms.JK_GetRuntimeAccdbPassword(companyAccdbPath, pms.D_pwd)
        Dim pmsUrPassword As String = pms.JK_GetRuntimeAccdbPassword(pmsUrAccdbPath, pms.D_pwd)
        Dim engine As Microsoft.Office.Interop.Access.Dao.DBEngine = Nothing
        Dim workspace As Microsoft.Office.Interop.Access.Dao.Workspace = Nothing
        Dim companyDatabase As Microsoft.Office.Interop.Access.Dao.Database = Nothing
        Dim pmsUrDatabase As Microsoft.Office.Interop.Access.Dao.Database = Nothing
        Dim problems As New List(Of String)
        Dim repairedCount As Integer = 0

        Try
            engine = New Microsoft.Office.Interop.Access.Dao.DBEngine()
            workspace = engine.Workspaces(0)
            ' The third OpenDatabase argument is read-only, so the company file is writable only
            ' in repair mode, while PMSUR is always opened read-only and non-exclusive.
            companyDatabase = workspace.OpenDatabase(companyAccdbPath, False, Not allowRepair,
                                                     BuildDaoPasswordSegment(companyPassword))
            pmsUrDatabase = workspace.OpenDatabase(pmsUrAccdbPath, False, True,
                                                   BuildDaoPasswordSegment(pmsUrPassword))

            ' Holds the real PMSUR table names, matched without regard to case and with MSys
            ' system tables left out.
            Dim availablePmsUrTables As HashSet(Of String) = ReadTableNames(pmsUrDatabase)
            For Each tableName As String In RequiredPmsUrLinkedTables
                Try
                    ' If PMSUR lacks the source table, no repair is attempted in either mode; the
                    ' message only tells apart a company link that already targets this PMSUR file
                    ' from a table with no such link.
                    If Not availablePmsUrTables.Contains(tableName) Then
                        Dim missingLink As Microsoft.Office.Interop.Access.Dao.TableDef = FindTableDef(companyDatabase, tableName)
                        Try
                            If missingLink IsNot Nothing AndAlso
                               JK_IsPmsUrDataSource(missingLink.Connect, pmsUrAccdbPath) Then
                                problems.Add("Existing PMSUR link has no matching table in " & pmsUrAccdbPath & ": " & tableName)
                            Else
                                problems.Add("Required PMSUR source table is missing: " & tableName)
                            End If
                        Finally
                            ' Runs even when no TableDef was found, because ReleaseComObject
                            ' ignores Nothing.
                            ReleaseComObject(missingLink)
                        End Try
                        Continue For
                    End If

                    Dim problem As String = String.Empty
                    ' Links that already pass are skipped, so repair only ever touches failing
                    ' entries.
                    If VerifyPmsUrTableLink(companyDatabase, tableName, pmsUrAccdbPath, problem) Then
                        Continue For
                    End If
                    If Not allowRepair Then
                        problems.Add(problem)
                        Continue For
                    End If

                    Dim repairProblem As String = String.Empty
                    ' A failed repair is recorded and the loop moves on, leaving that table as it
                    ' was.
                    If Not RepairPmsUrTableLink(companyDatabase, tableName, pmsUrAccdbPath, pmsUrPassword, repairProblem) Then
                        problems.Add(repairProblem)
                        Continue For
                    End If

                    ' The same problem variable is reused, so after a repair it holds the message
                    ' from this second check, not the first.
                    If Not VerifyPmsUrTableLink(companyDatabase, tableName, pmsUrAccdbPath, problem) Then
                        problems.Add(problem)
                    Else
                        repairedCount += 1
                    End If
                Catch ex As Exception
                    problems.Add("PMSUR link maintenance failed for '" & tableName &
                                 "'; continuing with the next table: " & ex.Message)
                End Try
            Next

            Dim companyOrderProblem As String = String.Empty
            ' This guard runs after the loop in both modes, and its result only adds a problem.
            If Not VerifyCompanyOrderDetailRemainsLocal(companyDatabase, pmsUrAccdbPath, companyOrderProblem) Then
                problems.Add(companyOrderProblem)
            End If
        Catch ex As Exception
            problems.Add("PMSUR link maintenance failed: " & ex.Message)
        Finally
            ' Databases are closed before their COM objects are released, and close errors are
            ' swallowed so the releases still run. Release goes in reverse order of creation:
            ' PMSUR, company, workspace, engine.
            If pmsUrDatabase IsNot Nothing Then
                Try : pmsUrDatabase.Close() : Catch : End Try
            End If
            If companyDatabase IsNot Nothing Then
                Try : companyDatabase.Close() : Catch : End Try
            End If
            ReleaseComObject(pmsUrDatabase)
            ReleaseComObject(companyDatabase)
            ReleaseComObject(workspace)
            ReleaseComObject(engine)
        End Try

        ' Written after cleanup, whether the run passed or failed.
        WritePmsUrLinkDiagnostic(companyAccdbPath, pmsUrAccdbPath, allowRepair, repairedCount, problems)
        If problems.Count > 0 Then
            failure = String.Join(Environment.NewLine, problems.ToArray())
            Return False
        End If
        Return True
    End Function

    Private Function ReadTableNames(ByVal database As Microsoft.Office.Interop.Access.Dao.Database) As HashSet(Of String)
        ' Each TableDef is released right after its name is read, so walking the collection does
        ' not hold COM references.
        Dim result As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        For index As Integer = 0 To database.TableDefs.Count - 1
            Dim tableDef As Microsoft.Office.Interop.Access.Dao.TableDef = Nothing
            Try
                tableDef = database.TableDefs(index)
                If Not tableDef.Name.StartsWith("MSys", StringComparison.OrdinalIgnoreCase) Then
                    result.Add(tableDef.Name)
                End If
            Finally
                ReleaseComObject(tableDef)
            End Try
        Next
        Return result
    End Function

    Private Function VerifyPmsUrTableLink(ByVal database As Microsoft.Office.Interop.Access.Dao.Database,
                                          ByVal tableName As String,
                                          ByVal pmsUrAccdbPath As String,
                                          ByRef failure As String) As Boolean
        ' Four checks run in order (link exists, it is linked and not local, its DATABASE is this
        ' PMSUR file, its remote name matches), and the first one that fails gives the message.
        Dim tableDef As Microsoft.Office.Interop.Access.Dao.TableDef = FindTableDef(database, tableName)
        Try
            If tableDef Is Nothing Then
                failure = "Required PMSUR link is missing: " & tableName
                Return False
            End If

            If String.IsNullOrWhiteSpace(tableDef.Connect) Then
                failure = "PMSUR contract table is local in the company database and was not replaced: " & tableName
                Return False
            End If

            If Not JK_IsPmsUrDataSource(tableDef.Connect, pmsUrAccdbPath) Then
                failure = "PMSUR link '" & tableName & "' points to " &
                          GetLinkDataSource(tableDef.Connect) & " instead of " & pmsUrAccdbPath
                Return False
            End If

            ' A link whose remote name differs only in case still passes.
            If Not String.Equals(tableDef.SourceTableName, tableName, StringComparison.OrdinalIgnoreCase) Then
                failure = "PMSUR link '" & tableName & "' has an invalid remote table name."
                Return False
            End If

            Return True
        Finally
            ReleaseComObject(tableDef)
        End Try
    End Function

    Private Function RepairPmsUrTableLink(ByVal database As Microsoft.Office.Interop.Access.Dao.Database,
                                          ByVal tableName As String,
                                          ByVal pmsUrAccdbPath As String,
                                          ByVal pmsUrPassword As String,
                                          ByRef failure As String) As Boolean
        Dim existingTableDef As Microsoft.Office.Interop.Access.Dao.TableDef = FindTableDef(database, tableName)
        Try
            ' A local table of the same name is never overwritten or dropped, because that would
            ' lose its rows.
            If existingTableDef IsNot Nothing AndAlso String.IsNullOrWhiteSpace(existingTableDef.Connect) Then
                failure = "PMSUR contract table is local in the company database; automatic repair was stopped to protect data: " & tableName
                Return False
            End If

            ' For path C:\d\pmsur.accdb and password p this gives
            ' ";DATABASE=C:\d\pmsur.accdb;PWD=p"; with an empty password the PWD part is left out.
            Dim requiredConnect As String = ";DATABASE=" & pmsUrAccdbPath & BuildDaoPasswordSegment(pmsUrPassword)
            If existingTableDef IsNot Nothing Then
                ' A link to a differently named remote table is left in place and reported, not
                ' deleted and recreated.
                If Not String.Equals(existingTableDef.SourceTableName, tableName, StringComparison.OrdinalIgnoreCase) Then
                    failure = "PMSUR link source-table name is invalid and was not deleted: " &
                              tableName & " -> " & existingTableDef.SourceTableName
                    Return False
                End If

                ' The existing link is re-pointed in place instead of being deleted. Its old
                ' Connect is kept so a failed RefreshLink can be rolled back; errors during
                ' rollback are swallowed so the original error is the one reported.
                Dim previousConnect As String = existingTableDef.Connect
                Try
                    existingTableDef.Connect = requiredConnect
                    existingTableDef.RefreshLink()
                    database.TableDefs.Refresh()
                    Return True
                Catch ex As Exception
                    Try
                        existingTableDef.Connect = previousConnect
                        existingTableDef.RefreshLink()
                        database.TableDefs.Refresh()
                    Catch
                    End Try
                    failure = "PMSUR link repair failed for '" & tableName & "': " & ex.Message
                    Return False
                End Try
            End If

            ' Reached only when no TableDef of that name exists. The new link uses the same local
            ' and remote name, and it must be appended before RefreshLink can run on it.
            Dim createdLink As Microsoft.Office.Interop.Access.Dao.TableDef = Nothing
            Try
                createdLink = database.CreateTableDef(tableName, Missing.Value, Missing.Value, Missing.Value)
                createdLink.Connect = requiredConnect
                createdLink.SourceTableName = tableName
                database.TableDefs.Append(createdLink)
                createdLink.RefreshLink()
                database.TableDefs.Refresh()
                Return True
            Finally
                ReleaseComObject(createdLink)
            End Try
        Catch ex As Exception
            failure = "PMSUR link repair failed for '" & tableName & "': " & ex.Message
            Return False
        Finally
            ReleaseComObject(existingTableDef)
        End Try
    End Function

    Private Function VerifyCompanyOrderDetailRemainsLocal(ByVal database As Microsoft.Office.Interop.Access.Dao.Database,
                                                          ByVal pmsUrAccdbPath As String,
                                                          ByRef failure As String) As Boolean
        ' A missing table, a local table, or a table linked to another file all pass; only a link
        ' into this PMSUR file is reported, and it is left untouched.
        Dim tableDef As Microsoft.Office.Interop.Access.Dao.TableDef = FindTableDef(database, "companyorderdetail")
        Try
            If tableDef Is Nothing Then Return True
            If JK_IsPmsUrDataSource(tableDef.Connect, pmsUrAccdbPath) Then
                failure = "companyorderdetail is local to PMS but is currently linked to PMSUR; automatic deletion was skipped to protect data."
                Return False
            End If
            Return True
        Finally
            ReleaseComObject(tableDef)
        End Try
    End Function

    ''' <summary>
    ''' Returns Nothing when the table is absent and rethrows any other error. A deleted-record
    ''' error leads to one refresh of the collection and a single retry.
    ''' </summary>
    Private Function FindTableDef(ByVal database As Microsoft.Office.Interop.Access.Dao.Database,
                                  ByVal tableName As String) As Microsoft.Office.Interop.Access.Dao.TableDef
        Try
            Return database.TableDefs(tableName)
        Catch ex As Exception
            If IsMissingTableDefError(ex) Then
                Return Nothing
            End If
            ' The bare Throw rethrows the caught exception with its original stack trace.
            If Not IsDeletedDaoRecordError(ex) Then Throw
        End Try

        ' A just-removed Access link object may remain bound to the collection cache
        ' until the collection is refreshed.  In ACE this can surface as a deleted-
        ' record error instead of "item not found".  Refresh and probe once more.
        Try
            database.TableDefs.Refresh()
        Catch ex As Exception
            If Not IsDeletedDaoRecordError(ex) Then Throw
        End Try

        Try
            Return database.TableDefs(tableName)
        Catch ex As Exception
            If IsMissingTableDefError(ex) Then
                Return Nothing
            End If
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Detection works by searching the message text for these phrases, ignoring case. An error
    ''' worded any other way is treated as a real failure and rethrown by FindTableDef.
    ''' </summary>
    Private Function IsMissingTableDefError(ByVal ex As Exception) As Boolean
        Dim message As String = If(ex.Message, String.Empty)
        Return message.IndexOf("item not found", StringComparison.OrdinalIgnoreCase) >= 0 OrElse
               message.IndexOf("cannot find the input table", StringComparison.OrdinalIgnoreCase) >= 0 OrElse
               message.IndexOf("does not exist", StringComparison.OrdinalIgnoreCase) >= 0
    End Function

    Private Function IsDeletedDaoRecordError(ByVal ex As Exception) As Boolean
        Dim message As String = If(ex.Message, String.Empty)
        Return message.IndexOf("record is deleted", StringComparison.OrdinalIgnoreCase) >= 0
    End Function

    ''' <summary>
    ''' Empty or local Connect text has no DATABASE part, so it never matches. Paths are compared
    ''' after normalizing, so ";DATABASE=C:\x\..\y\pmsur.accdb" matches "C:\y\pmsur.accdb".
    ''' </summary>
    Private Function JK_IsPmsUrDataSource(ByVal connectText As String,
                                          ByVal expectedPmsUrPath As String) As Boolean
        Dim dataSource As String = GetLinkDataSource(connectText)
        If String.IsNullOrWhiteSpace(dataSource) Then Return False
        Return String.Equals(NormalizeFilePath(dataSource),
                             NormalizeFilePath(expectedPmsUrPath),
                             StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Returns the trimmed value of the first segment whose key is DATABASE. Segments with no '='
    ''' or with '=' first are skipped, and a value keeps any later '=' characters.
    ''' </summary>
    Private Function GetLinkDataSource(ByVal connectText As String) As String
        If String.IsNullOrWhiteSpace(connectText) Then Return String.Empty
        Dim parts As String() = connectText.Split(";"c)
        For Each part As String In parts
            Dim separatorIndex As Integer = part.IndexOf("="c)
            If separatorIndex <= 0 Then Continue For
            Dim key As String = part.Substring(0, separatorIndex).Trim()
            If key.Equals("DATABASE", StringComparison.OrdinalIgnoreCase) Then
                Return part.Substring(separatorIndex + 1).Trim()
            End If
        Next
        Return String.Empty
    End Function

    ''' <summary>
    ''' Empty input stays empty, so File.Exists fails and the caller reports a "not found" message
    ''' with a blank path.
    ''' </summary>
    Private Function NormalizeAccdbPath(ByVal filePath As String) As String
        If String.IsNullOrWhiteSpace(filePath) Then Return String.Empty
        filePath = filePath.Trim()
        If Not filePath.EndsWith(".accdb", StringComparison.OrdinalIgnoreCase) Then
            filePath &= ".accdb"
        End If
        Return NormalizeFilePath(filePath)
    End Function

    ''' <summary>
    ''' Relative paths resolve against the current directory, and trailing separators are trimmed.
    ''' If GetFullPath throws, for example on invalid characters, the trimmed input is returned
    ''' unchanged.
    ''' </summary>
    Private Function NormalizeFilePath(ByVal filePath As String) As String
        If String.IsNullOrWhiteSpace(filePath) Then Return String.Empty
        Try
            Return IO.Path.GetFullPath(filePath.Trim()).TrimEnd(
                IO.Path.DirectorySeparatorChar,
                IO.Path.AltDirectorySeparatorChar)
        Catch
            Return filePath.Trim()
        End Try
    End Function

    ''' <summary>
    ''' A null or empty password gives no segment, so the open call and the link carry no PWD part.
    ''' </summary>
    Private Function BuildDaoPasswordSegment(ByVal password As String) As String
        If String.IsNullOrEmpty(password) Then Return String.Empty
        Return ";PWD=" & password
    End Function

    ''' <summary>
    ''' FinalReleaseComObject drops every runtime-callable-wrapper reference at once. Failures are
    ''' ignored, and values that are not COM objects are skipped.
    ''' </summary>
    Private Sub ReleaseComObject(ByVal value As Object)
        If value Is Nothing OrElse Not Marshal.IsComObject(value) Then Return
        Try
            Marshal.FinalReleaseComObject(value)
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Diagnostics are written only when errorloga.txt already exists. The company database's
    ''' folder is checked first, then the application folder; an empty result turns logging off.
    ''' </summary>
    Private Function JK_FindLinkDiagnosticsMarker(ByVal companyAccdbPath As String) As String
        Dim candidatePaths As String() = {
            IO.Path.Combine(IO.Path.GetDirectoryName(companyAccdbPath), "errorloga.txt"),
            IO.Path.Combine(My.Application.Info.DirectoryPath, "errorloga.txt")
        }
        For Each candidatePath As String In candidatePaths
            If IO.File.Exists(candidatePath) Then Return candidatePath
        Next
        Return String.Empty
    End Function

    ''' <summary>
    ''' Appends a timestamped block with both paths, the mode and the counts. Any I/O error is
    ''' swallowed, so logging can never change the result of the check.
    ''' </summary>
    Private Sub WritePmsUrLinkDiagnostic(ByVal companyAccdbPath As String,
                                         ByVal pmsUrAccdbPath As String,
                                         ByVal allowRepair As Boolean,
                                         ByVal repairedCount As Integer,
                                         ByVal failures As List(Of String))
        Try
            Dim markerPath As String = JK_FindLinkDiagnosticsMarker(companyAccdbPath)
            If markerPath = String.Empty Then Return

            Dim text As String = Environment.NewLine &
                                 "PMS LINK SOURCE DIAGNOSTIC " & DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") & Environment.NewLine &
                                 "PMS=" & companyAccdbPath & Environment.NewLine &
                                 "PMSUR=" & pmsUrAccdbPath & Environment.NewLine &
                                 "PMSUR_CONTRACT=" & RequiredPmsUrLinkedTables.Length.ToString() & Environment.NewLine &
                                 "REPAIR=" & allowRepair.ToString() & "; REPAIRED=" & repairedCount.ToString() &
                                 "; FAILURES=" & failures.Count.ToString() & Environment.NewLine
            IO.File.AppendAllText(markerPath, text)
        Catch
        End Try
    End Sub
End Module
