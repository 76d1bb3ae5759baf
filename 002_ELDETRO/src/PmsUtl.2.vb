' Windows helper routines: the short date format is read and set through the locale API, and the
' display colour count, free drive space, subfolder existence and OS major version are queried.
' Timestamps are parsed out of strings and ranked, either in a temporary DAO table or pairwise,
' and a combo box's text is checked against its list. Characters are filtered against a DAO table.
' Module state is shared through VSysDate, WArea, pms.fileName, pms.Db and DAODBEngine_definst.
' Every member uses On Error Resume Next, so a failing call is skipped and execution carries on,
' often leaving a default result.
Imports System.Reflection

Partial Module PmsUtl


    ''' <summary>
    ''' Returns a boxed 1 after showing a message when the new short date format cannot be written,
    ''' or 0 after it is written and announced.
    ''' </summary>
    Public Function ChangeShortDateFormatK() As Object
        'changes windows short date format
        On Error Resume Next
        Dim ReturnValue As Object
        Dim temp As Integer

        ' Runs SetDefaultDateFormatK in read mode (op type 1) before the format is overwritten.
        SetDefaultDateFormatK(1)
        temp = GetSystemDefaultLCID()
        ' Writes the short date pattern for the system default LCID, not the user LCID.
        If SetLocaleInfo(temp, LOCALE_SSHORTDATE, "dd/MM/yyyy") = False Then
            MsgBox("Date Format Changed Failed")
            ReturnValue = 1
        Else
            ' Broadcasts WM_WININICHANGE to all top-level windows so running programs pick up the
            ' changed locale setting.
            PostMessage(&HFFFF, WM_WININICHANGE, 0, 0)
            ReturnValue = 0
            temp = 0
        End If

        ChangeShortDateFormatK = ReturnValue
    End Function

    ''' <summary>
    ''' Returns False for LCIDs 1033 and 2057, because Exit Function runs before the assignment. Any
    ''' other value returns True.
    ''' </summary>
    Public Function SystemLanguage(ByRef Language As Object) As Boolean
        'Assumes GB or US if language is set to UK or US
        'if different update system date in windowsXP to British date format dd/mm/yyyy

        On Error Resume Next

        If Language = 1033 Or Language = 2057 Then Exit Function

        SystemLanguage = True

    End Function

    ''' <summary>
    ''' Returns True when the current short date text does not match the dd/MM/yyyy form of today's
    ''' date, and False when it does.
    ''' </summary>
    Public Function SystemDateFormat() As Boolean
        On Error Resume Next

        Dim i As Integer
        Dim retStr As String
        Dim sysDate As String
        Dim VDDateFormat As String
        Dim lpFormat As String
        Dim ApplDateFormat As String

        ' Fills VSysDate with the local time, and GetDateFormat then formats that date.
        GetLocalTime(VSysDate)

        ' A default date string without '/' as its third character cannot be two-digit-day
        ' dd/MM/yyyy, so it is reported as differing without calling the API.
        If Mid(Date.Now.ToString(), 3, 1) <> "/" Then
            SystemDateFormat = True
        Else
            sysDate = Format(Date.Now(), "dd/MM/yyyy")

            VDDateFormat = Space(255)

            ' Flag 1 with a null lpFormat asks for the user locale's own short date pattern,
            ' written into the 255-space buffer. At most 50 characters may be written.
            i = GetDateFormat(GetUserDefaultLCID(), 1, VSysDate, lpFormat, VDDateFormat, 50)

            retStr = LTrim(RTrim(VDDateFormat))
            ' After the spaces are trimmed, the last character left is the terminator the API
            ' wrote, so it is cut off before comparing.
            retStr = Mid(retStr, 1, Len(retStr) - 1)

            ' A day-of-month of 5 appears as 05 in sysDate but as 5 under a d/M/yyyy locale
            ' pattern, so the strings differ and True is returned.
            If sysDate <> retStr Then
                SystemDateFormat = True
            Else
                SystemDateFormat = False
            End If

            i = Nothing
            retStr = Nothing
            sysDate = Nothing
            VDDateFormat = Nothing
            lpFormat = Nothing
            ApplDateFormat = Nothing
        End If

    End Function

    Public Function ReturnColor() As Single
        On Error Resume Next

        Dim hdc As Integer
        Dim nBitsPerPixel As Integer
        Dim nPlanes As Integer

        hdc = GetDC(GetDesktopWindow)
        nBitsPerPixel = GetDeviceCaps(hdc, 14)
        nPlanes = GetDeviceCaps(hdc, 12)

        ' Raises 2 to the product of the two device-capability values read from the desktop DC. A
        ' display reporting 32 and 1 gives 2^32, about 4.29e9, held in a Single.
        ReturnColor = 2 ^ (GetDeviceCaps(hdc, 14) * GetDeviceCaps(hdc, 12))

        nPlanes = Nothing
        nBitsPerPixel = Nothing
        hdc = Nothing

    End Function

    ''' <summary>
    ''' Returns True when the drive holding WArea has less space than the threshold. If a file is
    ''' given, twice its scaled size is added both to the free space and to the threshold.
    ''' </summary>
    Public Function FreeDriveSpace(Optional ByVal f1 As String = "") As Boolean
        On Error Resume Next
        Dim area1 As String = String.Empty
        Dim drv As Object
        Dim fs As IWshRuntimeLibrary.FileSystemObject
        Dim J, K As Integer
        Dim L As String = String.Empty
        Dim freespace1, totalspace1, reqspace As Single
        Dim sFreeSpace As String = String.Empty
        reqspace = 0

        area1 = WArea
        fs = New IWshRuntimeLibrary.FileSystemObject

        If f1.Trim.Length > 0 Then
            ' Doubles the file size, then divides it by MF_BYPOSITION and again by 1024.
            reqspace = FormatNumber(((fs.GetFile(f1).Size * 2) / MF_BYPOSITION), 0)
            reqspace = FormatNumber(reqspace / 1024, -1)
        End If

        drv = fs.GetDrive(fs.GetDriveName(area1))
        ' The free space on the drive named by fs.GetDriveName(WArea) is scaled by 1024 and
        ' formatted with the regional default decimals.
        freespace1 = FormatNumber(drv.FreeSpace + (reqspace / 1024), 0)
        sFreeSpace = FormatNumber((freespace1 / 1024), -1)
        totalspace1 = FormatNumber(drv.TotalSize / MF_BYPOSITION, 0)
        L = FormatNumber(totalspace1 / 1024, -1)
        J = Len(sFreeSpace)
        ' Scans from the right for the last '.', then keeps the text up to and including it, so
        ' only the whole part remains. For example, "146.48" becomes 146. Without a '.',
        ' freespace1 keeps its unscaled value.
        For K = J To 1 Step -1
            If Mid(sFreeSpace, K, 1) = "." Then
                freespace1 = Mid(sFreeSpace, 1, K)
                Exit For
            End If
        Next

        ' With no file given, 146 is below 150, so the function returns True. If it is not below,
        ' the result stays False.
        If freespace1 < 150 + reqspace Then
            FreeDriveSpace = True
        End If

        K = Nothing
        L = Nothing
        area1 = Nothing
        drv = Nothing
        sFreeSpace = Nothing
        freespace1 = Nothing
        totalspace1 = Nothing

    End Function

    ''' <summary>
    ''' Looks for target2 among the direct subfolders of target1, ignoring case, through a
    ''' late-bound Scripting.FileSystemObject. Nested folders are not searched.
    ''' </summary>
    Public Function FolderExist(ByRef target1 As Object, ByRef target2 As Object) As Boolean
        On Error Resume Next
        Dim i, fldObj, objFSO, CurrentFolder As Object

        'as target2 (string for testing) is convert to upper case adjust targetfolder to upper case
        Dim FLD As Integer

        objFSO = CreateObject("scripting.filesystemobject", "")

        'search for target folder
        CurrentFolder = objFSO.GetFolder(target1)
        fldObj = CurrentFolder.SubFolders

        ' A match sets FLD to 1 and stops the scan. A later non-matching folder cannot reset it,
        ' because the loop exits at once.
        For Each i In fldObj
            If UCase(i.Name) = UCase(target2) Then
                FLD = 1
                Exit For
            Else
                FLD = 0
            End If
        Next

        If FLD = 1 Then FolderExist = True Else FolderExist = False

        'releasing
        FLD = Nothing
        i = Nothing
        fldObj = Nothing
        CurrentFolder = Nothing
        objFSO = Nothing


    End Function

    ''' <summary>
    ''' Each entry must hold 12 digits in day, month, year, hour, minute order. The function returns
    ''' the first value in the ktemp1 index order, formatted back into the same digit layout.
    ''' </summary>
    Public Function FileSort1(ByRef FileLst As Object) As String
        On Error Resume Next
        Dim I As Integer
        Dim F1 As String

        F1 = String.Empty

        Dim db As Microsoft.Office.Interop.Access.Dao.Database
        ' Opens the database file pms.fileName through DAO, then creates the work table ktemp with
        ' one date field and a non-unique index on it.
        db = DAODBEngine_definst.Workspaces(0).OpenDatabase(pms.fileName, False, False, Missing.Value)
        Dim td1 As Microsoft.Office.Interop.Access.Dao.TableDef
        td1 = db.CreateTableDef("ktemp", Missing.Value, Missing.Value, Missing.Value)
        '// Create a field in the tabledef.
        Dim fld1 As Microsoft.Office.Interop.Access.Dao.Field
        fld1 = td1.CreateField("field1", Microsoft.Office.Interop.Access.Dao.DataTypeEnum.dbDate, Missing.Value)
        '// Create an index object in the tabledef.
        Dim idx As Microsoft.Office.Interop.Access.Dao.Index
        idx = td1.CreateIndex("ktemp1")
        '// Append the field to the index.
        idx.Fields.Append(idx.CreateField("field1", Missing.Value, Missing.Value))
        idx.Unique = False
        idx.Primary = False
        '/Append the field object to the tabledef collection.
        td1.Fields.Append(fld1)
        '//Append the index object to the tabledef collection.
        td1.Indexes.Append(idx)
        '//Append the tabledef object to the databases collection.
        db.TableDefs.Append(td1)

        Dim rs As Microsoft.Office.Interop.Access.Dao.Recordset
        rs = db.OpenRecordset("ktemp", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable, Missing.Value, Missing.Value)

        ' Empties ktemp so that only this call's rows are ranked, even when the table already
        ' existed and the append above failed.
        db.Execute("delete * from ktemp", Missing.Value)

        For I = UBound(FileLst) To LBound(FileLst) Step -1
            ' Splits the entry by position: characters 1-2 day, 3-4 month, 5-8 year, 9-10 hour,
            ' 11-12 minute. It builds "dd/MM/yyyy hh:mm" from them.
            F1 = Mid(FileLst(I), 1, 2) & "/" & Mid(FileLst(I), 3, 2) & "/" & Mid(FileLst(I), 5, 4) & " " & Mid(FileLst(I), 9, 2) & ":" & Mid(FileLst(I), 11, 2)
            rs.AddNew()
            rs.Fields("field1").Value = Format(CDate(F1), "dd/MM/yyyy hh:mm")
            rs.Update()
            F1 = ""
        Next

        ' The index must be set before MoveFirst on this table-type recordset. Without it,
        ' MoveFirst would land on insertion order rather than date order.
        rs.Index = "ktemp1"
        rs.MoveFirst()

        FileSort1 = Format(rs.Fields(0).Value, "ddMMyyyyhhmm")

        If rs IsNot Nothing Then rs.Close()
        rs = Nothing


        ' Drops ktemp after the recordset is closed, so the table does not persist in the file
        ' between calls.
        db.TableDefs.Delete("ktemp")
        If db IsNot Nothing Then db.Close()
        db = Nothing

        F1 = Nothing

        td1 = Nothing
        fld1 = Nothing
        idx = Nothing

    End Function

    ''' <summary>
    ''' F1 and F2 each carry 12 digits (day, month, year, hour, minute) after their first '_'. When
    ''' F2's stamp is chosen, F1 is overwritten with it through ByRef. If neither branch assigns a
    ''' result, the return value is Nothing.
    ''' </summary>
    Public Function FileSort(ByRef F1 As String, ByRef F2 As String) As String
        'compares 2 file creation times to seek the earlier time

        On Error Resume Next
        Dim TempFile1 As String
        Dim TempFile2 As String
        Dim I As Integer
        Dim Date1 As String
        Dim Time1 As String
        Dim Date2 As Date
        Dim Time2 As String

        TempFile2 = String.Empty

        I = InStr(F1, "_")
        TempFile2 = InStr(F2, "_")
        ' InStr gives the position of '_', and each field is read at a fixed offset after it.
        ' TempFile2 holds this position as a string.
        Date1 = CDate(Mid(F1, I + 1, 2) & "/" & Mid(F1, I + 3, 2) & "/" & Mid(F1, I + 5, 4))
        Time1 = Mid(F1, I + 9, 2) & ":" & Mid(F1, I + 11, 2)
        Date2 = CDate(Mid(F2, TempFile2 + 1, 2) & "/" & Mid(F2, TempFile2 + 3, 2) & "/" & Mid(F2, TempFile2 + 5, 4))
        Time2 = Mid(F2, TempFile2 + 9, 2) & ":" & Mid(F2, TempFile2 + 11, 2)

        'when file with the earlier date is found return it
        If System.DateTime.FromOADate(CDate(Date1).ToOADate - Date2.ToOADate) > System.DateTime.FromOADate(0) Then
            ' This branch runs when Date1's day is later than Date2's, because the whole-day
            ' OADate difference is then positive. The time of day is not considered here.
            Time2 = Mid(Time2, 1, 2) & Mid(Time2, 4, 2)
            ' Takes characters 1-2, 4-5 and 7-10 of Date2's culture string. This yields ddMMyyyy
            ' only when dates print as dd/MM/yyyy.
            TempFile1 = Mid(CStr(Date2), 1, 2) & Mid(CStr(Date2), 4, 2) & Mid(CStr(Date2), 7, 4)
            F1 = TempFile1 & Time2
            FileSort = F1
        Else
            ' On the same day, F2's stamp is returned only when its hh:mm is at least one minute
            ' after F1's.
            If DateDiff(DateInterval.Day, CDate(Date1), Date2) = 0 Then
                'Files created on the same date are compared on the basis of their times
                If DateDiff(DateInterval.Minute, CDate(Format(CDate(Time1), "hh:mm")), CDate(Format(CDate(Time2), "hh:mm"))) > 0 Then
                    Time2 = Mid(Time2, 1, 2) & Mid(Time2, 4, 2)
                    TempFile1 = Mid(CStr(Date2), 1, 2) & Mid(CStr(Date2), 4, 2) & Mid(CStr(Date2), 7, 4)
                    F1 = TempFile1 & Time2
                    FileSort = F1
                End If
            End If
        End If

        TempFile1 = Nothing
        TempFile2 = Nothing
        I = Nothing
        Date1 = Nothing
        Time1 = Nothing
        Date2 = Nothing
        Time2 = Nothing
    End Function


    ''' <summary>
    ''' Returns True when the text is not valid. For example, with items "Red" and "Blue" and no
    ''' selection, " red " matches and gives False, while "Green" gives True.
    ''' </summary>
    Public Function ComboValidate(ByRef Ctl As System.Windows.Forms.ComboBox) As Boolean
        'This function validates selected item in combo boxV38.01
        On Error Resume Next
        Dim Result As Boolean
        Dim I As Integer
        Dim ListCount As Integer
        ComboValidate = False

        ' With no selected index, the typed text is compared to every item after trimming and
        ' uppercasing.
        If Ctl.SelectedIndex < 0 Then
            ListCount = Ctl.Items.Count

            For I = 0 To ListCount - 1
                If Trim(UCase(Ctl.Text)) = Trim(UCase(CStr(Ctl.Items(I).ToString))) Then
                    Result = True
                    Exit For
                End If
            Next
        Else
            ' With an item selected, the text must equal that item exactly, including case and
            ' spaces.
            If Ctl.Text = Ctl.SelectedItem.ToString Then Result = True
        End If

        If Result = False Then
            ComboValidate = True
        End If

        I = Nothing
        ListCount = Nothing
        Result = Nothing

    End Function


    ''' <summary>
    ''' Returns everything after the last space. Text with no space, or ending in a space, gives an
    ''' empty string. For example, "Widget ABC12" gives "ABC12".
    ''' </summary>
    Public Function FindCode(ByRef st As String) As String
        'This function returns the code after the last space so that only the code is validated
        On Error Resume Next
        Dim I As Integer
        Dim TempString As String
        Dim K As Integer
        TempString = String.Empty

        K = Len(st)
        For I = K To 1 Step -1
            If (Mid(st, I, 1) = " ") Then
                TempString = Mid(st, I + 1)
                Exit For
            End If
        Next

        FindCode = TempString

        I = Nothing
        TempString = Nothing
        K = Nothing

    End Function

    ''' <summary>
    ''' Op type 1 reads the short date pattern of the system default LCID into a local buffer. Op
    ''' type 0 writes DefaultDateFormat and broadcasts the change. Other values do nothing.
    ''' </summary>
    Public Sub SetDefaultDateFormatK(ByRef OpType As Byte)
        'This funcion sets Windows Control Panel- Settings- International SettingsV38.01
        'to dd/mm/yyyy from default dd/mm/yy
        'in 1 op type gets and writes existing date format to DefaultDateFormat
        'in 0 op type reads DefaultDateFormat and writes to windows
        On Error Resume Next
        Dim ReturnValue As Object
        Dim LangID As Integer
        Dim UserDateFormat As String
        Dim DefaultDateFormat As String

        LangID = GetSystemDefaultLCID()

        If OpType = 1 Then
            'Read Date Format
            UserDateFormat = Space(255)
            ReturnValue = GetLocaleInfo(LangID, LOCALE_SSHORTDATE, UserDateFormat, 255)
        ElseIf OpType = 0 Then
            'Set Date Format
            If SetLocaleInfo(LangID, LOCALE_SSHORTDATE, DefaultDateFormat) = False Then Exit Sub
            ' Runs only after SetLocaleInfo succeeds, because a failed write exits the sub first.
            PostMessage(&HFFFF, WM_WININICHANGE, 0, 0)
        End If

        ReturnValue = Nothing
        LangID = Nothing
        UserDateFormat = Nothing
        DefaultDateFormat = Nothing

    End Sub

    Public Function WindowsVersion() As Short
        On Error Resume Next

        Dim Result As OSVERSIONINFO
        Dim I As Integer

        ' GetVersionEx needs the structure size filled in before the call. If the call fails,
        ' dwMajorVersion is still zero and 0 is returned.
        Result.dwOSVersionInfoSize = Len(Result)
        I = GetVersionEx(Result)
        WindowsVersion = Result.dwMajorVersion

        I = Nothing
    End Function

    Public Sub ChangeSystemColorXP()
        On Error Resume Next

        Dim X As Object

        ' Starts the desk.cpl applet on page 4 through rundll32, minimized with focus. Shell
        ' returns without waiting for the window.
        X = Shell("Rundll32.exe shell32.dll,Control_RunDLL desk.cpl, ,4", AppWinStyle.MinimizedFocus, False)

        ' SendWait delivers each key to whichever window holds focus at that moment: Tab, End,
        ' Alt+A, then Enter.
        SendKeys.SendWait("{TAB}")
        SendKeys.SendWait("{END}")
        SendKeys.SendWait("%{A}")
        SendKeys.SendWait("{ENTER}")
    End Sub

    ''' <summary>
    ''' Rebuilds target from the invalidchar table. Spaces and characters listed singly in kchar are
    ''' kept, while any other character is dropped or swapped for K_Replace_Char. Two-character
    ''' kchar entries are then scanned for as pairs.
    ''' </summary>
    Public Function K_Check_Invalid_Char1(ByRef target As Object, Optional ByRef K_Replace_Char As String = "") As String

        '''''This Function Checks Invalid Caracters''''''''''''''''
        '''''Invalid Character List Is Saved In Funcbkd.mdb""""""""""''''''

        On Error Resume Next
        Dim Target_Temp As String
        Dim Z, m1, Temp_Counter As Integer
        Dim K_Arr() As String
        Dim Each_Char, G_String As String
        Dim Each_Char1, Invalid_Char_String As String
        Dim SpaceLeft As Integer
        Dim Invalid_Char, Invalid_Char_Temp As String
        Dim Valid_Char As String
        Dim rsTBL As Microsoft.Office.Interop.Access.Dao.Recordset
        rsTBL = Nothing

        Dim rsTBL1 As Microsoft.Office.Interop.Access.Dao.Recordset
        rsTBL1 = Nothing

        Target_Temp = String.Empty
        Temp_Counter = 0
        Each_Char = String.Empty
        G_String = String.Empty
        Each_Char1 = String.Empty
        Invalid_Char_String = String.Empty
        Invalid_Char = String.Empty
        Invalid_Char_Temp = String.Empty
        Valid_Char = String.Empty

        rsTBL = pms.Db.OpenRecordset("invalidchar", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        rsTBL1 = pms.Db.OpenRecordset("invalidchar", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)

        '''Create Invalid Character List''''''''''''''''''''''''''''
        rsTBL.MoveFirst()
        While rsTBL.EOF <> True

            ' One-character kchar values form the kept-character list, and two-character values
            ' form the comma-joined pair list. Values of other lengths are ignored.
            If Len(rsTBL.Fields.Item("kchar").Value) = 1 Then
                Invalid_Char_Temp = Invalid_Char_Temp & rsTBL.Fields.Item("kchar").Value
            ElseIf Len(rsTBL.Fields.Item("kchar").Value) = 2 Then
                Invalid_Char = Invalid_Char & rsTBL.Fields.Item("kchar").Value & ","
            End If

            rsTBL.MoveNext()
        End While
        ' Removes the trailing comma, so the split below produces no empty final entry.
        If Len(Invalid_Char) > 2 Then
            If InStr(Invalid_Char, ",") > 0 Then Invalid_Char = Mid(Invalid_Char, 1, Len(Invalid_Char) - 1)
        End If
        Valid_Char = Invalid_Char_Temp

        SpaceLeft = Len(target)
        For m1 = 1 To SpaceLeft
            If Not Asc(Mid(target, m1, 1)) = 32 Then
                Each_Char = Mid(target, m1, 1)
                If (InStr(1, Valid_Char, Each_Char)) > 0 Then
                    G_String = G_String & Mid(target, m1, 1)
                Else
                    Invalid_Char_String = Invalid_Char_String & Mid(target, m1, 1)
                    ' Without K_Replace_Char, a rejected character is dropped outright. With it,
                    ' each rejected character becomes one copy of the replacement.
                    If K_Replace_Char <> "" Then G_String = G_String & K_Replace_Char
                End If
            Else
                If Asc(Mid(target, m1, 1)) = 32 Then
                    G_String = G_String & Mid(target, m1, 1)
                End If
            End If

        Next
        ' When no pair entries exist, Split returns a single empty entry that matches no
        ' two-character slice, so the pass copies G_String unchanged.
        K_Arr = Split(Invalid_Char, ",", , CompareMethod.Binary)
        For Z = LBound(K_Arr) To UBound(K_Arr)
            For m1 = 1 To Len(G_String)

                ' Compares each two-character slice case-insensitively. A match sets Temp_Counter,
                ' so the next position appends the character one further on instead of its own.
                Each_Char1 = UCase(Mid(G_String, m1, 2))
                If UCase(K_Arr(Z)) = Each_Char1 Then
                    Temp_Counter = 1
                Else
                    Target_Temp = Target_Temp & Mid(G_String, m1 + Temp_Counter, 1)
                    Temp_Counter = 0
                End If
            Next m1
            G_String = Target_Temp
            Target_Temp = ""
        Next Z

        ' Returns the text after all pair passes. Each pass works on the previous pass's output.
        K_Check_Invalid_Char1 = G_String

        Target_Temp = Nothing
        K_Arr = Nothing
        Each_Char = Nothing
        G_String = Nothing
        Each_Char1 = Nothing
        Invalid_Char_String = Nothing
        Invalid_Char = Nothing
        Invalid_Char_Temp = Nothing
        Valid_Char = Nothing

        rsTBL = Nothing
        rsTBL1 = Nothing

    End Function

End Module
