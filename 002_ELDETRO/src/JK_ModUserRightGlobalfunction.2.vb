' Helpers for numbered data-entry forms. JK_PrevMultiIntSno turns a navigation key into a
' neighbouring record number, loads it into the number box and then calls JK_SetModifyRights with
' flags chosen from the operator's rights text and, when a date column is given, from
' JK_DateWiseRights. RK_ValidReportFile checks that a report file name ends in RPT and exists in
' its folder or in the application startup folder. RK_MultiIntNoCreatable and
' RK_MultiStrNoCreatable decide whether the typed number may be used, by checking the target table
' and then table XXX for an entry held by another computer name.
Imports ADODB
Imports System.IO
Imports System.Math
Imports Microsoft.Office.Interop


Partial Module JK_ModUserRightGlobalfunction


    ''' <summary>
    ''' Fd2 and P_Date matter only on some paths: P_Date is passed on only for the Insert key, and
    ''' Dfd, when not blank, names a date column that changes both the sort order and the rights
    ''' check.
    ''' </summary>
    Function JK_PrevMultiIntSno(ByVal KeyCode As Integer, ByVal P_Nbox As TextBox, ByVal Fd1 As String, ByVal Fd2 As String, ByVal Tbl As String, ByVal P_Cnn As ADODB.Connection, Optional ByVal P_Date As Date = #12:00:00 AM#, Optional ByVal Dfd As String = "", Optional ByVal P_Insert As Long = 0)
        ' Any failing step is skipped and the next statement runs, so a failed query ends the call
        ' without raising an error to the caller.
        On Error Resume Next
        Dim F_count As Integer
        Dim L_Rights As String = String.Empty
        Dim L_Sql As String = String.Empty
        Dim L_Sql1 As String = String.Empty
        Dim L_Sql2 As String = String.Empty
        Dim L_Sql3 As String = String.Empty
        Dim L_Sql4 As String = String.Empty

        ' The returned key code replaces the pressed one, so the branches below act on the
        ' validated key, and L_Rights is later searched for the text "Modify" or "Entry".
        KeyCode = JK_RightsKeyValidate(P_Nbox.FindForm, KeyCode, (False), L_Rights)

        Dim L_NboxValue As String = String.Empty
        Dim LStDate As String = String.Empty
        Dim L_Rs As New ADODB.Recordset
        L_NboxValue = P_Nbox.Text

        If KeyCode = Keys.PageUp Or KeyCode = Keys.Up Then 'Page Up
            If Dfd.Trim <> "" Then
                ' With a date column the ten candidates are sorted by date first and number
                ' second, both descending, so the "previous" record is the latest-dated one below
                ' the current number, not simply the next lower number.
                L_Sql = "Select Top 10 [" & Fd1 & "]," & Dfd & " From " & Tbl & " Where  val([" & Fd1 & "]) < (" & Val(L_NboxValue) & ") Order By " & Dfd & " DESC,[" & Fd1 & "] DESC"
                L_Rs.Open(L_Sql, P_Cnn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
            Else
                ' Example: with the box at 25 and numbers 1 to 30 stored, this returns 24, 23 down
                ' to 15.
                L_Sql1 = "Select Top 10 [" & Fd1 & "] From " & Tbl & " Where val([" & Fd1 & "]) < (" & Val(L_NboxValue) & ") Order By [" & Fd1 & "] DESC"
                L_Rs.Open(L_Sql1, P_Cnn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
            End If
            ' Up keeps the first row (24 in the example), while PageUp moves to the last of up to
            ' ten rows (15), a jump of up to ten records; with fewer rows it stops at the last one
            ' found.
            If KeyCode = Keys.PageUp Then L_Rs.MoveLast()
            If L_Rs.EOF = False Then
                If Dfd.Trim <> "" Then
                    LStDate = L_Rs.Fields(Dfd & "").Value
                    ' The box is only updated when date-wise rights allow the found record's date;
                    ' otherwise the old number and the current rights stay as they were.
                    If JK_DateWiseRights(LoginOperator, Tbl, Dfd, LStDate, P_Nbox.FindForm, P_Cnn) = True Then
                        If (Not IsDBNull(L_Rs.Fields(Fd1 & "").Value)) Then
                            If L_Rs.Fields(Fd1 & "").Value.ToString <> "" Then
                                P_Nbox.Text = L_Rs.Fields(Fd1 & "").Value
                            Else
                                P_Nbox.Text = ""
                            End If
                        Else
                            P_Nbox.Text = ""
                        End If
                        JK_SetModifyRights(P_Nbox.FindForm, (1), True, LStDate, Dfd, Tbl)
                    Else
                    End If
                Else
                    If Not IsDBNull(L_Rs.Fields(Fd1 & "").Value) Then
                        If L_Rs.Fields(Fd1 & "").Value <> "" Then
                            P_Nbox.Text = L_Rs.Fields(Fd1 & "").Value
                        Else
                            P_Nbox.Text = ""
                        End If
                    Else
                        P_Nbox.Text = ""
                    End If
                    ' Without a date column the flags depend only on the rights text: with
                    ' "Modify" the call gets (0, False), and without it (1, True).
                    If InStr(L_Rights, "Modify") > 0 Then
                        JK_SetModifyRights(P_Nbox.FindForm, (0), False, #12:00:00 AM#, "", "")
                    Else
                        JK_SetModifyRights(P_Nbox.FindForm, (1), True, #12:00:00 AM#, "", "")
                    End If
                End If
            End If
            If L_Rs Is Nothing = False Then L_Rs.Close()
        ElseIf KeyCode = Keys.PageDown Or KeyCode = Keys.Down Then 'Page Down
            If Dfd.Trim <> "" Then
                ' Mirror of the Page Up query: numbers above the current one in ascending order,
                ' so Down takes the nearest higher number and PageDown the tenth, or the last if
                ' fewer exist.
                L_Sql2 = "Select Top 10 [" & Fd1 & "]," & Dfd & " From " & Tbl & " Where val([" & Fd1 & "]) > (" & Val(L_NboxValue) & ") Order By " & Dfd & ",[" & Fd1 & "]"
                L_Rs.Open(L_Sql2, P_Cnn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
            Else
                L_Sql3 = "Select Top 10 [" & Fd1 & "] From " & Tbl & " Where val([" & Fd1 & "]) > (" & Val(L_NboxValue) & ") Order By [" & Fd1 & "]"
                L_Rs.Open(L_Sql3, P_Cnn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
            End If
            If KeyCode = Keys.PageDown Then L_Rs.MoveLast()
            If L_Rs.EOF = False Then
                If Dfd.Trim <> "" Then
                    ' A null date is passed on as an empty string rather than being read directly.
                    If (IsDBNull(L_Rs.Fields(Dfd & "").Value)) Then
                        LStDate = ""
                    Else
                        LStDate = L_Rs.Fields(Dfd & "").Value
                    End If
                    If JK_DateWiseRights(LoginOperator, Tbl, Dfd, LStDate, P_Nbox.FindForm, P_Cnn) = True Then
                        If Not IsDBNull(L_Rs.Fields(Fd1 & "").Value) Then
                            If L_Rs.Fields(Fd1 & "").Value.ToString <> "" Then
                                P_Nbox.Text = L_Rs.Fields(Fd1 & "").Value
                            Else
                                P_Nbox.Text = ""
                            End If
                        Else
                            P_Nbox.Text = ""
                        End If
                        JK_SetModifyRights(P_Nbox.FindForm, (1), True, LStDate, Dfd, Tbl)
                    Else
                    End If
                Else
                    If Not IsDBNull(L_Rs.Fields(Fd1 & "").Value) Then
                        If L_Rs.Fields(Fd1 & "").Value.ToString <> "" Then
                            P_Nbox.Text = L_Rs.Fields(Fd1 & "").Value
                        Else
                            P_Nbox.Text = ""
                        End If
                    Else
                        P_Nbox.Text = ""
                    End If
                    If InStr(L_Rights, "Modify") > 0 Then
                        JK_SetModifyRights(P_Nbox.FindForm, (0), False, #12:00:00 AM#, "", "")
                    Else
                        JK_SetModifyRights(P_Nbox.FindForm, (1), True, #12:00:00 AM#, "", "")
                    End If

                End If
            End If
            If L_Rs Is Nothing = False Then L_Rs.Close()
        ElseIf KeyCode = Keys.Insert Then
            ' Insert only creates a new number when P_Insert is zero; any other value leaves the
            ' box unchanged.
            If P_Insert = 0 Then
                P_Nbox.Text = SK_NewMultiIntSNo(Fd1, Tbl, P_Cnn, P_Date, Dfd)
                JK_SetModifyRights(P_Nbox.FindForm, (1), False, #12:00:00 AM#, "", "")
            End If
        Else
            ' Any other key re-checks the number already typed, matching on its numeric value so
            ' that "007" and "7" find the same row.
            If Dfd.Trim <> "" Then
                L_Sql4 = "Select * From " & Tbl & " Where val([" & Fd1 & "]) = (" & Val(P_Nbox.Text) & ")"
                L_Rs.Open(L_Sql4, P_Cnn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                F_count = L_Rs.RecordCount

                If F_count > 0 Then
                    If IsDBNull(L_Rs.Fields(Dfd & "").Value) Then
                        LStDate = ""
                    Else
                        LStDate = L_Rs.Fields(Dfd & "").Value
                    End If
                    If JK_DateWiseRights(LoginOperator, Tbl, Dfd, LStDate, P_Nbox.FindForm, P_Cnn) <> True Then
                        JK_SetModifyRights(P_Nbox.FindForm, (0), False, LStDate, Dfd, Tbl)
                    Else
                        JK_SetModifyRights(P_Nbox.FindForm, (1), True, LStDate, Dfd, Tbl)
                    End If
                Else
                    ' No stored record means a new entry, so rights are set to (0, True) with an
                    ' empty date.
                    JK_SetModifyRights(P_Nbox.FindForm, (0), True, LStDate, Dfd, Tbl)
                End If
                If L_Rs Is Nothing = False Then L_Rs.Close()
            Else
                ' "Modify" is tested before "Entry", so an operator whose rights text holds both
                ' gets the Modify setting.
                If InStr(L_Rights, "Modify") > 0 Then
                    JK_SetModifyRights(P_Nbox.FindForm, (0), False, #12:00:00 AM#, "", "")
                ElseIf InStr(L_Rights, "Entry") > 0 Then
                    JK_SetModifyRights(P_Nbox.FindForm, (0), True, #12:00:00 AM#, "", "")
                Else
                    JK_SetModifyRights(P_Nbox.FindForm, (1), True, #12:00:00 AM#, "", "")
                End If
            End If
        End If

    End Function

    ''' <summary>
    ''' Returns True for a blank name, False for a name not ending in RPT, and True only when a file
    ''' of that name is found; if no file matches, the result stays at its default of False.
    ''' </summary>
    Function RK_ValidReportFile(ByVal P_Filename As String) As Boolean
        On Error Resume Next
        Dim FSO As Object
        Dim SubFolder As Object
        Dim File As Object
        Dim Files As Object
        Dim L_Name As String = String.Empty
        Dim L_FolderPath As String = String.Empty
        Dim L_FilePath As String = String.Empty
        Dim L_FileName As String = String.Empty
        Dim L_ExtName As String = String.Empty
        Dim i, J As Integer
        Dim L_CheckChar As String = String.Empty
        P_Filename = P_Filename.Trim
        Dim L_PathAvailable As Boolean

        If P_Filename.Trim <> "" Then
            P_Filename = P_Filename.Trim
            ' The last three characters are compared in upper case, so "Sales.RPT" and "sales.rpt"
            ' both pass.
            L_ExtName = Right(P_Filename, 3)
            If L_ExtName.ToUpper = "RPT" Then
                FSO = CreateObject("Scripting.FilesystemObject")
                i = P_Filename.Trim.Length
                ' Scans from the end to find the last backslash. Example: "C:\Rep\Sales.rpt" has
                ' length 16 and its last backslash at position 7, giving file name Right(…, 9) =
                ' "Sales.rpt" and folder "C:\Rep\".
                For J = i To 1 Step -1
                    L_CheckChar = Mid(P_Filename, J, 1)
                    If L_CheckChar = "\" Then
                        L_FileName = Right(P_Filename, i - J)
                        L_FilePath = Left(P_Filename, J)
                        L_PathAvailable = True
                        Exit For
                    End If
                Next J
                If L_PathAvailable = True Then
                    L_FolderPath = L_FilePath
                Else
                    ' A bare file name is looked for in the application startup folder.
                    L_FolderPath = Application.StartupPath & "\"
                End If
                If L_PathAvailable = False Then L_FileName = P_Filename
                SubFolder = FSO.GetFolder(L_FolderPath)
                Files = SubFolder.Files

                For Each File In Files
                    L_Name = File.Name
                    ' Names are compared in upper case, so the search ignores case.
                    If L_Name.ToUpper = L_FileName.ToUpper Then
                        If L_PathAvailable = False Then P_Filename = Application.StartupPath & "\" & L_FileName
                        RK_ValidReportFile = True
                        Exit For
                    End If
                Next
            Else
                RK_ValidReportFile = False
            End If
        Else
            RK_ValidReportFile = True
        End If
        L_Name = Nothing
        L_FolderPath = Nothing
        L_FilePath = Nothing
        L_FileName = Nothing
        L_ExtName = Nothing
        i = Nothing
        J = Nothing
        L_CheckChar = Nothing
        L_PathAvailable = Nothing
        FSO = Nothing
        SubFolder = Nothing
        File = Nothing
        Files = Nothing
    End Function
    ''' <summary>
    ''' Returns True unless the number is not yet in P_Tbl and table XXX holds a row for it whose CL
    ''' value differs from this computer's name.
    ''' </summary>
    Function RK_MultiIntNoCreatable(ByVal P_Nbox As TextBox, ByVal P_Fd1 As String, ByVal P_Fd2 As String, ByVal P_Tbl As String, ByVal P_Cnn As Connection, ByVal P_Cl As String) As Boolean
        On Error Resume Next
        Dim L_CompName As String = String.Empty
        Dim L_Sno As String = String.Empty
        Dim F_count As Integer
        Dim L_ClSysName As String = String.Empty
        Dim L_Rs As ADODB.Recordset
        Dim L_Sql As String = String.Empty
        Dim L_Sql1 As String = String.Empty
        Dim L_WshNetwork As New IWshRuntimeLibrary.WshNetwork
        L_CompName = L_WshNetwork.ComputerName
        RK_MultiIntNoCreatable = True
        ' Text with a numeric value of zero or less, including blank text, skips all checks and
        ' counts as usable.
        If Val(P_Nbox.Text) > 0 Then
            L_Rs = New ADODB.Recordset
            ' Matches on the numeric value of P_Fd1, so stored "0105" matches typed "105".
            L_Sql1 = "Select * From  " & P_Tbl & " Where VAl(" & P_Fd1 & ") = '" & P_Nbox.Text.Replace("'", "''") & "'"
            L_Rs.Open(L_Sql1, P_Cnn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
            F_count = L_Rs.RecordCount
            If L_Rs Is Nothing = False Then L_Rs.Close()
            ' An existing record in the table leaves the result True; only numbers not yet saved
            ' are checked against XXX.
            If F_count = 0 Then
                ' The lookup key is the table name followed by the typed text, e.g. table "Sales"
                ' and text "105" give "Sales105".
                L_Sno = P_Tbl & P_Nbox.Text
                L_Sql = "Select * From  XXX Where Sno = '" & L_Sno.Replace("'", "''") & "'"
                L_Rs.Open(L_Sql, P_Cnn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                F_count = L_Rs.RecordCount
                If F_count > 0 Then
                    ' A null CL leaves L_ClSysName empty, which never equals a non-blank computer
                    ' name, so such a row also returns False.
                    If Not IsDBNull(L_Rs.Fields("CL").Value) Then
                        If (L_Rs.Fields("CL").Value) <> "" Then
                            L_ClSysName = CStr(L_Rs.Fields("CL").Value)
                        Else
                            L_ClSysName = ""
                        End If
                    End If
                    ' Both names are trimmed before comparing, so trailing spaces in CL do not
                    ' cause a mismatch.
                    If L_ClSysName.Trim <> L_CompName.Trim Then
                        P_Cl = L_ClSysName
                        RK_MultiIntNoCreatable = False
                    End If
                End If
                If L_Rs Is Nothing = False Then L_Rs.Close()
            End If
        Else
            RK_MultiIntNoCreatable = True
        End If
        L_CompName = Nothing
        L_Sno = Nothing
        F_count = Nothing
        L_ClSysName = Nothing
        L_WshNetwork = Nothing
        L_Rs = Nothing
        L_Sql = Nothing
        L_Sql1 = Nothing
    End Function
    ''' <summary>
    ''' Same check as RK_MultiIntNoCreatable, but the number is matched as text against P_Fd1, so
    ''' "0105" and "105" count as different numbers.
    ''' </summary>
    Function RK_MultiStrNoCreatable(ByVal P_Nbox As TextBox, ByVal P_Fd1 As String, ByVal P_Fd2 As String, ByVal P_Tbl As String, ByVal P_Cnn As Connection, ByVal P_Cl As String) As Boolean
        On Error Resume Next
        Dim L_CompName As String = String.Empty
        Dim L_Sno As String = String.Empty
        Dim F_count As Integer
        Dim L_ClSysName As String = String.Empty
        Dim L_Rs As New ADODB.Recordset
        Dim L_Sql As String = String.Empty
        Dim L_Sql1 As String = String.Empty
        Dim L_WshNetwork As New IWshRuntimeLibrary.WshNetwork
        L_CompName = L_WshNetwork.ComputerName
        RK_MultiStrNoCreatable = True
        ' Blank or all-space text skips the checks and returns True.
        If P_Nbox.Text.Trim <> "" Then
            L_Sql1 = "Select * From  " & P_Tbl & " Where " & P_Fd1 & " = '" & P_Nbox.Text.Replace("'", "''") & "'"
            L_Rs.Open(L_Sql1, P_Cnn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
            F_count = L_Rs.RecordCount
            If L_Rs Is Nothing = False Then L_Rs.Close()
            If F_count = 0 Then
                ' Example: table "Orders" and text "A12" give the XXX key "OrdersA12".
                L_Sno = P_Tbl & P_Nbox.Text
                L_Sql = "Select * From  XXX Where Sno = '" & L_Sno.Replace("'", "''") & "'"
                L_Rs.Open(L_Sql, P_Cnn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                F_count = L_Rs.RecordCount
                If F_count > 0 Then
                    If Not IsDBNull(L_Rs.Fields("CL").Value) Then
                        If (L_Rs.Fields("CL").Value) <> "" Then
                            L_ClSysName = CStr(L_Rs.Fields("CL").Value)
                        Else
                            L_ClSysName = ""
                        End If
                    End If
                    ' A row held by the same computer keeps the result True; any other name,
                    ' including an empty one, returns False.
                    If L_ClSysName.Trim <> L_CompName.Trim Then
                        P_Cl = L_ClSysName
                        RK_MultiStrNoCreatable = False
                    End If
                End If
                If L_Rs Is Nothing = False Then L_Rs.Close()

            End If
        Else
            RK_MultiStrNoCreatable = True
        End If
        L_CompName = Nothing
        L_Sno = Nothing
        F_count = Nothing
        L_ClSysName = Nothing
        L_WshNetwork = Nothing
        L_Rs = Nothing
        L_Sql = Nothing
        L_Sql1 = Nothing
    End Function
End Module
