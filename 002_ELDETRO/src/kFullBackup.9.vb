' Decides whether an Access database needs to be replaced or rebuilt by comparing it with another
' one through DAO, and rescales grid column widths. JK_ValidateCopyDb and FieldMatchLessK take
' paths without an extension and add ".accdb". If the destination file is missing, they first copy
' the source over it. They then compare the numeric "Document number" user-defined property of the
' two databases, and FieldMatchLessK goes on to compare table fields when neither has a version.
' CompareDataBase walks the tables of two databases in step and hands each pair to CompareTables.
' All of them rely on the module-level passwords D_pwd and D_pwdNW.
Imports System.IO
Imports Microsoft.Office.Interop.Access.Dao
Imports DAO = Microsoft.Office.Interop.Access.Dao

Partial Module KFullBackup
   ''' <summary>
   ''' Returns True when the databases should be treated as different: the destination is only an
   ''' .mdb, either database cannot be opened, the source version is higher, or, when both versions
   ''' are zero, a source table has more fields or a field name the destination lacks. It returns
   ''' False when the destination version is equal or higher, or when every source field is found.
   ''' </summary>
   Public Function FieldMatchLessK(ByRef Ksource As Object, ByRef Kdestination As Object) As Boolean
      'It checks that there is no extra field  in the table of 'KDestination' Database .
      'This function can check for a single field also.
      Dim CheckKDest As Database
      Dim SourceKDb As Database
      Dim Sourceprop As DAO.Property
      Dim Sourceprop1 As DAO.Property
      Dim vernumb As Double
      Dim vernumb1 As Double

      On Error Resume Next
      Dim flnam, flnam1, tablnam As String
      Dim i, j, k As Integer
      Dim CheckKSRSet As DAO.Recordset
      Dim CheckKDRSet As DAO.Recordset
      Dim Scount, Dcount As Integer
      Dim flag As Integer
      flnam = ""
      flnam1 = ""
      tablnam = ""
      Scount = 0
      Dcount = 0
      flag = 0

      ' An .mdb-only destination is reported as True straight away, without opening anything.
      If File.Exists(Kdestination & ".accdb") = False Then
         If File.Exists(Kdestination & ".mdb") Then
            FieldMatchLessK = True
            Exit Function
         End If

      End If

      On Error Resume Next
      Dim DAODBEngine = New DAO.DBEngine
      ' The source is opened with D_pwdNW and the destination with D_pwd, both through the same
      ' new DBEngine, and each open goes through the shared helper.
      If JK_TryOpenDaoWithKnownPasswordsForFieldMatch(DAODBEngine, Ksource & ".accdb", SourceKDb, D_pwdNW) = False Then
         FieldMatchLessK = True
         Exit Function
      End If
      ' The copy happens after the source is open and before the destination is opened, so a
      ' missing destination is opened as a fresh copy of the source. The cache invalidation runs
      ' only when a copy was made.
      If File.Exists(Ksource & ".accdb") Then
         If File.Exists(Kdestination & ".accdb") = False Then
            File.Copy(CStr(Ksource & ".accdb"), CStr(Kdestination & ".accdb"), True)
            JK_InvalidateStartupDatabaseCaches(CStr(Kdestination & ".accdb"))
         End If
      End If
      ' On this failure path the already-open source is closed before returning.
      If JK_TryOpenDaoWithKnownPasswordsForFieldMatch(DAODBEngine, Kdestination & ".accdb", CheckKDest, D_pwd) = False Then
         FieldMatchLessK = True
         SafeCloseDaoDb(SourceKDb)
         Exit Function
      End If
      ' The result is never set on this path, so the function returns False.
      If IsNothing(SourceKDb) Then
         MsgBox("DAO not working." & vbCr & " Update your system first.", MsgBoxStyle.Information)
         Exit Function
      End If

      On Error Resume Next
      Dim sourceProps As DAO.Properties
      Dim destProps As DAO.Properties
      ' The "Document number" property is looked up by scanning the UserDefined properties by
      ' name. If no matching property is found, vernumb keeps its default of 0.
      sourceProps = SourceKDb.Containers("Databases").Documents("UserDefined").Properties
      If Not sourceProps Is Nothing Then
         For Each Sourceprop In sourceProps
            If Sourceprop.Name = "Document number" Then
               Sourceprop = sourceProps("Document number")
               Exit For
            End If
         Next
      End If
      If Not Sourceprop Is Nothing Then
         ' Val reads the leading number of the property's value, so "12" gives 12 and text that
         ' does not start with a number gives 0.
         vernumb = Val(Sourceprop.Value)
      End If

      destProps = CheckKDest.Containers("Databases").Documents("UserDefined").Properties
      If Not destProps Is Nothing Then
         For Each Sourceprop1 In destProps
            If Sourceprop1.Name = "Document number" Then
               Sourceprop1 = destProps("Document number")
               Exit For
            End If
         Next
      End If
      If Not Sourceprop1 Is Nothing Then
         vernumb1 = Val(Sourceprop1.Value)
      End If

      On Error Resume Next
      ' With a source of 5 and a destination of 3 the result is True. With 3 and 5, or 4 and 4,
      ' the sum is not zero, so both databases are closed and the result stays False.
      If vernumb > vernumb1 Then
         FieldMatchLessK = True
         SourceKDb.Close()
         CheckKDest.Close()
         Exit Function
      Else
         ' The field comparison runs only when the two versions add up to zero, as when neither
         ' database has a Document number.
         If vernumb + vernumb1 = 0 Then
            GoTo checknext
         End If
         SourceKDb.Close()
         CheckKDest.Close()
         Exit Function
      End If

checknext:
      ' Each source table is opened by name in both databases, so the destination must have a
      ' table with the same name.
      If SourceKDb.TableDefs.Count <= 0 Then GoTo closedb
      For i = 0 To SourceKDb.TableDefs.Count - 1
         tablnam = SourceKDb.TableDefs.Item(i).Name
         CheckKSRSet = SourceKDb.OpenRecordset(tablnam, RecordsetTypeEnum.dbOpenTable)
         CheckKDRSet = CheckKDest.OpenRecordset(tablnam, RecordsetTypeEnum.dbOpenTable)
         Scount = CheckKSRSet.Fields.Count
         Dcount = CheckKDRSet.Fields.Count
         ' A destination with at least as many fields is scanned further. A source with more
         ' fields (the Else branch) returns True at once.
         If Scount <= Dcount Then
            For j = 0 To CheckKSRSet.Fields.Count - 1
               flnam = CheckKSRSet.Fields.Item(j).Name
               If IsNothing(flnam) Then
                  MsgBox("DAO not working." & vbCr & " Update your system first.", MsgBoxStyle.Information)
                  CheckKSRSet.Close()
                  CheckKDRSet.Close()
                  SafeCloseDaoDb(SourceKDb)
                  SafeCloseDaoDb(CheckKDest)
                  Exit Function
               End If
               ' The names are compared case-insensitively. flag ends at 0 if a match is found and
               ' at 1 if every destination field differs.
               For k = 0 To CheckKDRSet.Fields.Count - 1
                  flnam1 = CheckKDRSet.Fields.Item(k).Name
                  If flnam.ToUpper = flnam1.ToUpper Then
                     FieldMatchLessK = False
                     flag = 0
                     Exit For
                  Else
                     flag = 1
                  End If
               Next k
               ' The first source field missing from the destination ends the check with True
               ' after closing both recordsets and both databases.
               If flag = 1 Then
                  FieldMatchLessK = True

                  CheckKSRSet.Close()
                  CheckKDRSet.Close()
                  SourceKDb.Close()
                  CheckKDest.Close()
                  Exit Function

               End If
            Next j
         Else
            FieldMatchLessK = True
            CheckKSRSet.Close()
            CheckKDRSet.Close()
            SourceKDb.Close()
            CheckKDest.Close()
            Exit Function
         End If

         ' Both recordsets are closed after each table so the next iteration opens fresh ones.
         CheckKSRSet.Close()
         CheckKDRSet.Close()
         CheckKSRSet = Nothing
         CheckKDRSet = Nothing
      Next
' Reaching this point means every field of every table was found, so the result is the False set
' during the last match.
closedb:
      SourceKDb.Close()
      CheckKDest.Close()
      Exit Function

ers:
      Select Case Err.Number
         Case 3031
            VerPass(0, "ACCDB")
            Resume Next
         Case 3011
            FieldMatchLessK = True
            SourceKDb.Close()
            CheckKDest.Close()
            Exit Function


         Case 3112

            Resume Next

         Case -2147217843
            VerPass(0, "ACCDB")
            Resume Next
      End Select
ers1:
      SourceKDb.Close()
      CheckKDest.Close()
      MsgBox(Err.Description, MsgBoxStyle.Information)
      MsgBox("DAO not working." & vbCr & " Update your system first.", MsgBoxStyle.Information)
      Exit Function
   End Function
   ''' <summary>
   ''' Returns True when the destination is only an .mdb or when the source version is greater than
   ''' or equal to the destination version, and False when the destination version is higher. Unlike
   ''' FieldMatchLessK, it does not compare fields.
   ''' </summary>
   Public Function JK_ValidateCopyDb(ByRef Ksource As Object, ByRef Kdestination As Object) As Boolean
      'this function checks version number for the KDestinatiom and the KSource dbs
      'and do function according to that.
      On Error Resume Next
      Dim sourceFile As String
      Dim destFile As String
      Dim destFileMdb As String
      Dim SourceDB1 As Database
      Dim Destination1DB1 As Database
      Dim i As Integer
      Dim flag As Integer
      Dim scount As Integer
      i = 0
      flag = 0
      scount = 0

      ' CopyDbVersionHelper builds the full paths from the extension-less arguments.
      sourceFile = CopyDbVersionHelper.JK_GetCopyDbPathWithExtension(Ksource, ".accdb")
      destFile = CopyDbVersionHelper.JK_GetCopyDbPathWithExtension(Kdestination, ".accdb")
      destFileMdb = CopyDbVersionHelper.JK_GetCopyDbPathWithExtension(Kdestination, ".mdb")
      ' A destination that exists only as .mdb is accepted as True without being opened.
      If File.Exists(destFile) = False Then
         If File.Exists(destFileMdb) Then
            JK_ValidateCopyDb = True
            Exit Function
         End If
      End If

      On Error Resume Next
      ' A missing .accdb destination is created as a copy of the source before either file is
      ' opened.
      If File.Exists(sourceFile) Then
         If File.Exists(destFile) = False Then
            File.Copy(sourceFile, destFile, True)
         End If
      End If

      ' Both databases are opened on the shared DAODBEngine_definst workspace with D_pwd.
      SourceDB1 = DAODBEngine_definst.Workspaces(0).OpenDatabase(sourceFile, False, False, ";pwd=" & D_pwd)
      Destination1DB1 = DAODBEngine_definst.Workspaces(0).OpenDatabase(destFile, False, False, ";pwd=" & D_pwd)
      ' If the source did not open, the function leaves with its default result of False.
      If IsNothing(SourceDB1) Then GoTo closedb

      On Error Resume Next
      Dim sourcepropD As DAO.Properties
      Dim sourcepropS As DAO.Properties
      Dim oSourceProperty As DAO.Property
      Dim oDestinationProperty As DAO.Property
      Dim sourceValueRaw As Object = Nothing
      Dim destinationValueRaw As Object = Nothing
      Dim sourceVersion As Double
      Dim destinationVersion As Double

      ' Both properties are read by name. Under Resume Next a failed lookup leaves the raw value
      ' as Nothing, which is then passed to the helper as it is.
      sourcepropD = SourceDB1.Containers("Databases").Documents("UserDefined").Properties
      oSourceProperty = sourcepropD("Document number")
      If oSourceProperty IsNot Nothing Then
         sourceValueRaw = oSourceProperty.Value
      End If

      sourcepropS = Destination1DB1.Containers("Databases").Documents("UserDefined").Properties
      oDestinationProperty = sourcepropS("Document number")
      If oDestinationProperty IsNot Nothing Then
         destinationValueRaw = oDestinationProperty.Value
      End If
      sourceVersion = CopyDbVersionHelper.JK_NormalizeCopyDbDocumentVersion(sourceValueRaw)
      destinationVersion = CopyDbVersionHelper.JK_NormalizeCopyDbDocumentVersion(destinationValueRaw)

      On Error Resume Next
      ' With a source of 5 and a destination of 3, or 4 and 4, the result is True. With 2 and 4 it
      ' is False.
      If sourceVersion >= destinationVersion Then
         JK_ValidateCopyDb = True
         SourceDB1.Close()
         Destination1DB1.Close()
         Exit Function
      Else
         If sourceVersion + destinationVersion = 0 Then
            JK_ValidateCopyDb = True
         Else
            JK_ValidateCopyDb = False
            SourceDB1.Close()
            Destination1DB1.Close()
            Exit Function
         End If
         Exit Function
      End If

      Select Case Err.Number
         Case 3011
            JK_ValidateCopyDb = True
            SourceDB1.Close()
            Destination1DB1.Close()
            Exit Function
         Case Else
            JK_ValidateCopyDb = True
            SourceDB1.Close()
            Destination1DB1.Close()
            MsgBox(Err.Description, MsgBoxStyle.Information)
            Exit Function
      End Select
closedb:
      Exit Function
   End Function
   ''' <summary>
   ''' Returns 0 when the paired tables match, 1 when a table of the first database is absent from
   ''' the second or CompareTables reports 1, and 2 when a table of the second is absent from the
   ''' first or CompareTables reports 2. The cursor is reset to the default on every exit.
   ''' </summary>
   Public Function CompareDataBase(ByRef StartDbPath As String, ByRef OldDbPath As String) As Short
      'this function compares two v tables for that if any extra field is removed from it or otherwise
      Dim dbIndex As Integer
      Dim compareDbs(1) As DAO.Database
      Dim tableIndex(1) As Integer
      Dim compareTableDefs(1) As DAO.TableDef
      Dim dbPaths(1) As String
      Dim tableResult As Integer
      Dim skipTable As Integer
      Dim foundTable As DAO.TableDef

      skipTable = 0
      CompareDataBase = 0
      dbPaths(0) = StartDbPath
      dbPaths(1) = OldDbPath
      ' Resume Next is switched on only after the first OpenDatabase call.
      For dbIndex = 0 To 1
         compareDbs(dbIndex) = DAODBEngine_definst.Workspaces(0).OpenDatabase(dbPaths(dbIndex), False, False, ";pwd=" & D_pwd)
         On Error Resume Next
         tableIndex(dbIndex) = 0
         compareTableDefs(dbIndex) = compareDbs(dbIndex).TableDefs(0)
      Next dbIndex

      ' Tables are paired by position and the walk stops at the shorter collection, so tables
      ' beyond that count are never looked at. The fields are compared between tables at the same
      ' index, not between tables of the same name.
      Do While tableIndex(0) < compareDbs(0).TableDefs.Count And tableIndex(1) < compareDbs(1).TableDefs.Count
         compareTableDefs(0) = compareDbs(0).TableDefs(tableIndex(0))
         compareTableDefs(1) = compareDbs(1).TableDefs(tableIndex(1))
         ' A pair where either name starts with "msys", in any case, skips CompareTables.
         ' tableResult then keeps its earlier value, which can only be 0 by this point.
         If LCase(Left(compareTableDefs(0).Name, 4)) = "msys" Then
            skipTable = 1
         ElseIf LCase(Left(compareTableDefs(1).Name, 4)) = "msys" Then
            skipTable = 1
         Else
            ' Under Resume Next a failed lookup by name leaves foundTable unchanged, so it is
            ' reset to Nothing before each lookup for the Is Nothing test to detect a missing
            ' table.
            foundTable = compareDbs(1).TableDefs(compareTableDefs(0).Name)
            If foundTable Is Nothing Then
               tableResult = 1
               CompareDataBase = 1
               Cursor.Current = Cursors.Default
               Exit Function
            End If
            foundTable = Nothing
            skipTable = 0
            foundTable = compareDbs(0).TableDefs(compareTableDefs(1).Name)
            If foundTable Is Nothing Then
               tableResult = 2
               CompareDataBase = 2
               Cursor.Current = Cursors.Default
               Exit Function
            End If
            foundTable = Nothing
            skipTable = 0
         End If
         If skipTable = 0 Then
            tableResult = CompareTables(compareTableDefs)
         End If
         If tableResult = 2 Then
            CompareDataBase = tableResult
            Cursor.Current = Cursors.Default
            Exit Function
         End If
         If tableResult = 1 Then
            CompareDataBase = tableResult
            Cursor.Current = Cursors.Default
            Exit Function
         End If
         If CompareDataBase = 0 Then
            CompareDataBase = tableResult
         End If
         tableIndex(0) = tableIndex(0) + 1
         tableIndex(1) = tableIndex(1) + 1
      Loop
      compareDbs(0).Close()
      compareDbs(1).Close()
      Cursor.Current = Cursors.Default
      Exit Function

ErrorHandler:
      MsgBox(Err.Description & "  " & Err.Number, MsgBoxStyle.OkOnly)
      CompareDataBase = 3
      If compareDbs(0) Is Nothing Then
         MsgBox("Error " & Err.Number & " opening database " & dbPaths(0) & vbCrLf & Err.Description, MsgBoxStyle.OkOnly)
      Else
         CompareDataBase = 3
         MsgBox("Error " & Err.Number & " opening database " & dbPaths(1) & vbCrLf & Err.Description, MsgBoxStyle.OkOnly)
         compareDbs(0).Close()
      End If
      Cursor.Current = Cursors.Default
      Exit Function
   End Function
   ''' <summary>
   ''' Returns 2 when the first table has fewer fields and 1 when it has more. With equal counts it
   ''' returns 1 when a field name, matched ignoring case, is missing from the second table or has a
   ''' different DAO type, and 0 otherwise.
   ''' </summary>
   Public Function CompareTables(ByRef table_def() As DAO.TableDef) As Short
      On Error Resume Next

      Dim stdboutd1 As Integer
      Dim flnam As Object
      Dim flnam1 As String
      Dim i, j As Integer
      Dim flag As Boolean
      Dim scount As Integer
      flnam = ""
      flnam1 = ""
      flag = False
      scount = 0
      stdboutd1 = 0

      If table_def(0).Fields.Count < table_def(1).Fields.Count Then
         stdboutd1 = 2
         CompareTables = stdboutd1
      Else

         If table_def(0).Fields.Count > table_def(1).Fields.Count Then
            stdboutd1 = 1
            CompareTables = stdboutd1
         Else


            stdboutd1 = 0
            'Compare to see Fields are added or not
            If table_def(0).Fields.Count <= table_def(1).Fields.Count Then
               ' Each field of the first table is searched for by name in the second table.
               For i = 0 To table_def(0).Fields.Count - 1
                  flnam = table_def(0).Fields.Item(i).Name

                  For j = 0 To table_def(1).Fields.Count - 1
                     flnam1 = table_def(1).Fields.Item(j).Name
                     If flnam.ToString.ToUpper = flnam1.ToString.ToUpper Then
                        flag = False
                        scount = 0
                        ' A name match with a different Type jumps to checkcount with flag set,
                        ' giving 1. For example, "ID" as Long against "id" as Text gives 1.
                        If table_def(0).Fields.Item(i).Type = table_def(1).Fields.Item(j).Type Then

                        Else
                           flag = True
                           GoTo checkcount

                        End If
                        Exit For
                     Else

                        scount = 1
                     End If
                  Next

                  ' scount is still 1 only when no field in the second table matched, because a
                  ' match resets it to 0 before leaving the inner loop.
                  If scount = 1 Then
                     stdboutd1 = 1
                     CompareTables = stdboutd1
                     Exit Function
                  End If
               Next
            Else
               stdboutd1 = 2
               CompareTables = stdboutd1
               Exit Function
            End If
checkcount:
            If flag = True Then stdboutd1 = 1
            ' Len of an Integer gives its size in bytes, 4, so the result is always assigned here.
            If Len(stdboutd1) > 0 Then
               CompareTables = stdboutd1
            Else
               Exit Function
            End If
         End If
      End If
   End Function
''' <summary>
''' Scales every column width in an MSHierarchicalFlexGrid by the given ratio.
''' </summary>
''' <param name="grid">The grid whose column widths are scaled.</param>
''' <param name="scaleFactor">Width multiplier (e.g. 1.5 for 150% DPI). A value of 1 is a no-op.</param>
   Friend Sub ScaleMshFlexGridColumnWidths(ByVal grid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByVal scaleFactor As Double)
      ' A missing grid and a zero, negative, NaN or infinite factor all leave the widths
      ' unchanged.
      If grid Is Nothing OrElse scaleFactor <= 0.0# OrElse Double.IsNaN(scaleFactor) OrElse Double.IsInfinity(scaleFactor) Then Return

      Dim nCols As Integer = grid.Cols
      For colIdx As Integer = 0 To nCols - 1
         Dim w As Integer = grid.ColWidth(colIdx)
         ' Negative column widths are left unchanged.
         If w < 0 Then Continue For
         Dim w2 As Double = CDbl(w) * scaleFactor
         ' Skip widths that cannot be represented.
         If Double.IsNaN(w2) OrElse Double.IsInfinity(w2) OrElse w2 > Integer.MaxValue Then Continue For
         ' Rounding goes away from zero, so 1001 × 1.5 = 1501.5 becomes 1502, and 1440 × 1.5 gives
         ' exactly 2160.
         Dim w3 As Integer = CInt(Math.Round(w2, MidpointRounding.AwayFromZero))
         If w3 < 0 Then Continue For
         grid.ColWidth(colIdx) = w3
      Next
   End Sub
End Module
