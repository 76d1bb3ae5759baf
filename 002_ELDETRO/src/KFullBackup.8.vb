' Supports the backup and restore screens with shared helpers. Two routines read the master table
' of pms.accdb and fill form combo boxes with each record's name and data file name. Two functions
' scan a flex grid for rows painted red to decide what to restore. The remaining helpers validate
' wildcard file patterns, sort arrays, pick the next numbered ".tm" file suffix, expand short
' paths, match files against delete patterns and open an Access database by trying known
' passwords. K_FindTMValue relies on BSort's descending numeric mode, and most routines use On
' Error Resume Next, so a failed step is skipped silently.
Imports Microsoft.Office.Interop.Access.Dao
Imports Dao = Microsoft.Office.Interop.Access.Dao

Partial Module KFullBackup
    ''' <summary>
    ''' Fills four combo boxes on kfrmnewbackup from the master table, all in upper case. Combo1 and
    ''' Combo8 get each record's name, and Combo2 and Combo5 get its data file name. Every box
    ''' starts with one blank entry, so index n refers to the same record in all four. An error such
    ''' as a missing database or a wrong password is skipped and can leave the boxes only partly
    ''' filled.
    ''' </summary>
    Public Sub K_FileNameAdd()
        On Error Resume Next
        Dim tmp, tmpnew, kstring6 As String
        Dim db As Dao.Database
        Dim rs As Dao.Recordset

        tmp = ""
        tmpnew = ""
        ' DAO receives the password held in pms.D_pwd through the ";pwd=" connect string, and the
        ' database opens read-write.
        db = DAODBEngine_definst.Workspaces(0).OpenDatabase(WArea & "\pms.accdb", Options:=False, ReadOnly:=False, Connect:=";pwd=" & pms.D_pwd)
        rs = db.OpenRecordset("select master.* from master", Dao.RecordsetTypeEnum.dbOpenDynaset)
        With ELDETRO.kfrmnewbackup
            .Combo1.Items.Clear()
            .Combo2.Items.Clear()
            .Combo8.Items.Clear()
            .Combo5.Items.Clear()
            .Combo1.Items.Add(UCase(""))
            .Combo2.Items.Add(UCase(""))
            .Combo8.Items.Add(UCase(""))
            .Combo5.Items.Add(UCase(""))
            If rs.RecordCount > 0 Then
                rs.MoveFirst()
                Do While Not rs.EOF
                    ' InStrRev gives the position of the last backslash, or 0 when there is none,
                    ' so the Mid below keeps only the file part. Example: "D:\DATA\SHOP01" has its
                    ' last backslash at 8, Mid from 9 gives "SHOP01", and the box shows
                    ' "SHOP01.ACCDB". A datafile with no backslash is used whole.
                    kstring6 = InStrRev(rs.Fields("datafile").Value, "\")
                    tmp = Mid(rs.Fields("name").Value, 1)
                    tmpnew = Mid(rs.Fields("datafile").Value, kstring6 + 1) & ".accdb"
                    .Combo1.Items.Add(tmp.ToUpper)
                    .Combo2.Items.Add(tmpnew.ToUpper)
                    .Combo8.Items.Add(tmp.ToUpper)
                    .Combo5.Items.Add(tmpnew.ToUpper)
                    rs.MoveNext()
                    kstring6 = 0
                    tmp = ""
                Loop
            End If
        End With
        tmpnew = Nothing
        tmp = Nothing
        kstring6 = Nothing
        db = Nothing
        rs = Nothing
    End Sub
    ''' <summary>
    ''' Reads the same source as K_FileNameAdd but fills only two boxes on
    ''' JK_FrmCloudBackupAndRestore. Combo1 starts with "NONE" and Combo2 with a blank, so the two
    ''' stay aligned by index with one entry per master record after the first.
    ''' </summary>
    Public Sub JK_FileNameAdd()
        On Error Resume Next
        Dim tmp, tmpnew, kstring6 As String
        Dim db As Dao.Database
        Dim rs As Dao.Recordset
        tmp = ""
        tmpnew = ""
        db = DAODBEngine_definst.Workspaces(0).OpenDatabase(WArea & "\pms.accdb", Options:=False, ReadOnly:=False, Connect:=";pwd=" & pms.D_pwd)
        rs = db.OpenRecordset("select master.* from master", RecordsetTypeEnum.dbOpenDynaset)
        With ELDETRO.JK_FrmCloudBackupAndRestore
            .Combo1.Items.Clear()
            .Combo2.Items.Clear()
            .Combo1.Items.Add(UCase("None"))
            .Combo2.Items.Add(UCase(""))
            If rs.RecordCount > 0 Then
                rs.MoveFirst()
                Do While Not rs.EOF
                    kstring6 = InStrRev(rs.Fields("datafile").Value, "\")
                    tmp = Mid(rs.Fields("name").Value, 1)
                    tmpnew = Mid(rs.Fields("datafile").Value, kstring6 + 1) & ".accdb"
                    .Combo1.Items.Add(tmp.ToUpper)
                    .Combo2.Items.Add(tmpnew.ToUpper)
                    rs.MoveNext()
                    kstring6 = 0
                    tmp = ""
                Loop
            End If
        End With
        tmpnew = Nothing
        tmp = Nothing
        kstring6 = Nothing
        db = Nothing
        rs = Nothing
    End Sub

    ''' <summary>
    ''' Checks rows 1 to Rows-1, never row 0. Setting target.Row moves the grid's current cell, so
    ''' CellBackColor reads the current column of that row. Returns 3 when the grid has no rows, 2
    ''' when one or more rows are red, and 0 when no row is red or an exception occurs. The grid is
    ''' left on the last row examined.
    ''' </summary>
    Public Function K_RestoreForSingle(ByRef target As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid) As Byte
        Try
            If target.Rows = 0 Then Return 3
            Dim LineNo As Integer
            Dim ColorCheck As Integer
            For LineNo = 1 To target.Rows - 1
                target.Row = LineNo
                If target.CellBackColor.Equals(Color.Red) Then
                    ColorCheck += 1
                    ' Stops at the second red row, since further rows cannot change the result.
                    If ColorCheck > 1 Then
                        Return 2
                    End If
                End If
            Next

            If ColorCheck = 0 Then
                Return 0
            Else
                Return 2
            End If
        Catch ex As Exception
            Return 0
        End Try

    End Function

    ''' <summary>
    ''' Cloud backup row marker helper.
    ''' ------------------------------------------------------------------
    ''' PURPOSE:
    '''   Restore list me RED colored row detect karta hai.
    '''
    ''' LOGIC:
    '''   1. Har row ka CellBackColor check hota hai.
    '''   2. First RED row ko pick karke uska row index return kiya jata hai.
    '''
    ''' RETURN:
    '''    >0 -> RED row index
    '''     0 -> grid me koi row nahi
    '''    -1 -> no RED row / error
    ''' ------------------------------------------------------------------
    ''' </summary>
    Public Function JK_RestoreForSingleCloud(ByRef target As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid) As Integer
        Try
            Dim LineNo As Integer
            Dim ColorCheck As Short = -1
            If target.Rows = 0 Then Return 0
            ' Row 0 is skipped, so a grid with a single row returns -1. Setting target.Row also
            ' leaves the grid's current row on the red row found, or on the last row when none is
            ' red.
            For LineNo = 1 To target.Rows - 1
                target.Row = LineNo
                If target.CellBackColor.Equals(Color.Red) Then
                    ColorCheck = LineNo
                    Return ColorCheck
                End If
            Next
            Return ColorCheck
        Catch ex As Exception
            Return -1
        End Try

    End Function
    ''' <summary>
    ''' Trims the text, writes it back to the caller's variable and checks it as a name.extension
    ''' pattern. Returns False for blank text and when no check fires. Returns True when there is no
    ''' dot, when a part without "*" starts or ends with a space, when a space sits next to a "*"
    ''' that is not the part's first character, or when an extension without "*" has more than five
    ''' characters. Examples: "*.doc" gives False, "ab *.txt" gives True and "abc.abcdef" gives
    ''' True.
    ''' </summary>
    Public Function K_CheckPatten(ByRef target As Object) As Boolean
        On Error Resume Next
        Dim a, j As Integer
        Dim tmp() As String
        If target.ToString.Trim = "" Then
            K_CheckPatten = False
            Exit Function
        End If
        target = target.ToString.Trim
        a = InStr(1, target, ".")
        If a <= 0 Then
            K_CheckPatten = True
            Exit Function
        End If
        ' A dot was found, so Split yields at least two parts and tmp(1) exists. Only the first
        ' two parts are examined.
        tmp = Split(target, ".")
        j = InStr(1, tmp(0), "*")
        If j <= 0 Then
            If Left(tmp(0), 1) = " " Then
                K_CheckPatten = True
                Exit Function
            End If
            If Right(tmp(0), 1) = " " Then
                K_CheckPatten = True
                Exit Function
            End If
        Else
            ' When "*" is the first character, no neighbour check runs, so "* a.txt" passes both
            ' parts and returns False.
            If j > 1 Then
                If Mid(tmp(0), j - 1, 1) = " " Then
                    K_CheckPatten = True
                    Exit Function
                End If
                If Len(tmp(0)) > j Then
                    If Mid(tmp(0), j + 1, 1) = " " Then
                        K_CheckPatten = True
                        Exit Function
                    End If
                End If
            End If
        End If

        j = InStr(1, tmp(1), "*")
        If j <= 0 Then
            If Len(tmp(1)) > 5 Then
                K_CheckPatten = True
                Exit Function
            End If
            If Left(tmp(1), 1) = " " Then
                K_CheckPatten = True
                Exit Function
            End If
            If Right(tmp(1), 1) = " " Then
                K_CheckPatten = True
                Exit Function
            End If
        Else
            If j > 1 Then
                If Mid(tmp(1), j - 1, 1) = " " Then
                    K_CheckPatten = True
                    Exit Function
                End If
                If Len(tmp(1)) > j Then
                    If Mid(tmp(1), j + 1, 1) = " " Then
                        K_CheckPatten = True
                        Exit Function
                    End If
                End If
            End If
        End If
        j = Nothing
        tmp = Nothing
        a = Nothing
    End Function

    ''' <summary>
    ''' Exchange-sorts lst in place when it is an array and leaves anything else untouched. With
    ''' ForStr False, elements compare by Val and are written back as numbers, so {"3","10","2"}
    ''' ascending becomes 2, 3, 10 instead of text order. Order Nothing or 1 and above sorts
    ''' ascending; any other value, including negatives, sorts descending. With ForStr True, StrComp
    ''' text mode ignores case.
    ''' </summary>
    Public Sub BSort(ByRef lst As Object, Optional ByRef Order As Object = Nothing, Optional ByRef ForStr As Boolean = False)
        On Error Resume Next
        Dim TempVar As Object, i As Integer, j As Integer
        Dim TO_Do As String = ""
        Dim Flg_Ex As Integer = 0
        If IsArray(lst) And Not ForStr Then
            If IsNothing(Order) Or (Order >= 1) Then
                TO_Do = "Ascending Order"
            Else
                If Order = 0 Then
                    TO_Do = "Descending Order"
                End If
                ' This is the descending numeric pass. The Exit Sub keeps the ascending pass below
                ' from undoing it.
                For i = LBound(lst) To UBound(lst)
                    For j = i + 1 To UBound(lst)
                        If Val(lst(j)) > Val(lst(i)) Then
                            TempVar = Val(lst(j))
                            lst(j) = Val(lst(i))
                            lst(i) = Val(TempVar)
                            Flg_Ex = 1
                        End If
                    Next
                Next
                Exit Sub
            End If

            For i = LBound(lst) To UBound(lst)
                For j = i + 1 To UBound(lst)
                    If Val(lst(j)) < Val(lst(i)) Then
                        TempVar = Val(lst(j))
                        lst(j) = Val(lst(i))
                        lst(i) = Val(TempVar)
                    End If
                Next
            Next
        ElseIf IsArray(lst) And ForStr Then
            If IsNothing(Order) Or (Order >= 1) Then
                TO_Do = "Ascending Order"
                For i = LBound(lst) To UBound(lst)
                    For j = i + 1 To UBound(lst)
                        If StrComp(lst(j), lst(i), vbTextCompare) < 0 Then
                            TempVar = lst(j)
                            lst(j) = lst(i)
                            lst(i) = TempVar
                        End If
                    Next
                Next
            Else
                If Order = 0 Then
                    TO_Do = "Descending Order"
                End If
                For i = LBound(lst) To UBound(lst)
                    For j = i + 1 To UBound(lst)
                        ' Swaps whenever lst(j) is not less than lst(i), so text-equal items such
                        ' as "abc" and "ABC" also trade places.
                        If Not StrComp(lst(j), lst(i), vbTextCompare) < 0 Then
                            TempVar = lst(j)
                            lst(j) = lst(i)
                            lst(i) = TempVar
                        End If
                    Next
                Next
            End If
        End If
        TempVar = 0
        i = 0
        j = 0
        TO_Do = Nothing
        Flg_Ex = 0
    End Sub

    ''' <summary>
    ''' Lists the files in kpath matching kfile &amp; ".tm*". Returns one more than the highest
    ''' number after the "M" in their extensions, or 1 when that highest number is 0 or less.
    ''' Example: DATA.TM1 and DATA.TM3 give 1 and 3, BSort puts 3 first, and the result is 4.
    ''' </summary>
    Public Function K_FindTMValue(ByRef target As Microsoft.VisualBasic.Compatibility.VB6.FileListBox, ByRef kpath As Object, ByRef kfile As Object) As Short
        On Error Resume Next
        Dim tmp() As String
        Dim KP As String = String.Empty, i As Integer
        Dim kpat As String = String.Empty
        target.Path = "c:\"
        target.Path = kpath
        kpat = kfile & ".tm*"
        target.Pattern = kpat
        ' The upper bound of Count-1 gives exactly one slot per listed file.
        Dim arrNo(target.Items.Count - 1) As String
        For i = 0 To target.Items.Count - 1
            KP = target.Items(i).ToString.ToUpper
            tmp = Split(KP, ".")
            tmp(1) = tmp(1).ToUpper
            ' Names are upper-cased, so in "TM12" the first "M" is at position 2 and Mid from 3
            ' yields "12". A bare "TM" yields 0.
            arrNo(i) = Val(Mid(tmp(1), InStr(1, tmp(1), "M") + 1))
        Next
        ' Order 0 selects BSort's descending numeric pass, which puts the largest value at index
        ' 0.
        BSort(arrNo, 0, False)
        If arrNo(0) <= 0 Then
            K_FindTMValue = 1
        Else
            K_FindTMValue = Val(CStr(arrNo(0) + 1))
            tmp = Nothing
            KP = Nothing
            i = Nothing
            kpat = Nothing
            arrNo = Nothing
        End If

    End Function

    ''' <summary>
    ''' Rebuilds a path such as "C:\PROGRA~1" one component at a time. A trailing backslash is
    ''' added, and for each backslash after the drive root, the prefix before it goes to Dir, which
    ''' returns the matching entry's name as stored on disk, such as "Program Files". Hidden, system
    ''' and directory entries are included. Returns "" as soon as a component is not found. Expects
    ''' a drive letter, colon and backslash, since the search starts at position 4 and the result
    ''' keeps the first two characters.
    ''' </summary>
    Public Function GetLongFilename(ByVal sShortName As String) As String
        On Error Resume Next
        Dim sTemp As String = String.Empty
        Dim currPath As String = String.Empty
        sShortName = sShortName & "\"
        Dim iPosStart As Short = InStr(4, sShortName, "\")
        Do While iPosStart <> 0
            ' Dir keeps one shared search state, so this call restarts any Dir listing a caller
            ' has in progress.
            currPath = Dir(Left(sShortName, iPosStart - 1), FileAttribute.Hidden Or FileAttribute.System Or FileAttribute.Directory)
            If currPath = "" Then
                GetLongFilename = ""
                Exit Function
            End If
            sTemp = sTemp & "\" & currPath
            iPosStart = InStr(iPosStart + 1, sShortName, "\")
        Loop
        GetLongFilename = Left(sShortName, 2) & sTemp
        sTemp = Nothing
        currPath = Nothing
        iPosStart = Nothing
    End Function

    ''' <summary>
    ''' Returns True when target's text matches any of the Like patterns, compared upper-cased so
    ''' case is ignored. Also returns True when DPTR is non-blank and target does not match it;
    ''' otherwise returns False. Example: "B.DOC" with no matching pattern and DPTR "A*" gives True,
    ''' and with a blank DPTR gives False.
    ''' </summary>
    Public Function FileCheckForDelete(ByRef target As Object, ByRef DPTR As String, ByVal ParamArray pattern() As Object) As Boolean
        On Error Resume Next
        Dim c As String = String.Empty
        Dim d As String = String.Empty
        For Each i As Object In pattern
            d = i
            c = target.ToString.ToUpper
            d = d.ToUpper
            If c Like d Then Return True
        Next
        If DPTR.Trim.Length > 0 Then
            If target.ToString.ToUpper Like DPTR.ToUpper Then
            Else
                Return True
            End If
        End If
        c = Nothing
        d = Nothing
    End Function

    ''' <summary>
    ''' Tries the cached password for dbPath first, and if it fails to open the file, drops that
    ''' cache entry. Then tries each candidate from pms in order, remembers the first that opens and
    ''' returns the database through openedDb. When none opens, the path is marked failed with the
    ''' last error message and False is returned without this call setting openedDb.
    ''' </summary>
    Private Function JK_TryOpenDaoWithKnownPasswordsForFieldMatch(ByVal eng As Microsoft.Office.Interop.Access.Dao.DBEngine, ByVal dbPath As String, ByRef openedDb As Microsoft.Office.Interop.Access.Dao.Database, Optional ByVal preferredPassword As String = "") As Boolean
        Dim candidates As List(Of AccdbPasswordCandidate) = pms.JK_GetKnownAccdbPasswordCandidates(preferredPassword)
        Dim resolvedPassword As String = String.Empty
        Dim resolvedSource As String = String.Empty
        Dim lastErr As String

        If AccdbPasswordCache.TryGetPassword(dbPath, candidates, resolvedPassword, resolvedSource) Then
            Try
                ' An empty password opens with an empty connect string rather than ";pwd=" alone.
                openedDb = eng.OpenDatabase(dbPath, False, False, If(resolvedPassword = "", "", ";pwd=" & resolvedPassword))
                Return True
            Catch
                AccdbPasswordCache.Invalidate(dbPath)
            End Try
        End If

        lastErr = String.Empty
        For Each candidate As AccdbPasswordCandidate In candidates
            Try
                openedDb = eng.OpenDatabase(dbPath, False, False, If(candidate.Password = "", "", ";pwd=" & candidate.Password))
                AccdbPasswordCache.Remember(dbPath, candidate)
                Return True
            Catch ex As Exception
                lastErr = ex.Message
            End Try
        Next

        AccdbPasswordCache.MarkFailed(dbPath, lastErr)
        Return False
    End Function

End Module
