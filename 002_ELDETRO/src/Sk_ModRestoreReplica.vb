''' <summary>
''' Lists and controls database replicas. Sk_GetReplicaPath reads the backup folder from the Company
''' table and builds the replica root from it. Sk_ReplicaFileToRestore fills a grid on
''' Sk_FrmRestoreReplica with the subfolders under that root whose names begin with a given file
''' name, and picks one to restore. The load, unload and start/stop functions talk to a separately
''' launched executable through the text file REPSET.REP in WArea, which holds one status word such
''' as LOADED, UNLOAD, UNLOADAFTERCOMPLETION or UNLOADSUCCESSFULL.
''' </summary>
Module Sk_ModRestoreReplica
    ''' <summary>
    ''' Holds the base folder last resolved by Sk_GetReplicaPath, without the \REPLICA suffix; the
    ''' parameter of the same name in Sk_ReplicaFileToRestore hides it inside that function.
    ''' </summary>
    Public P_REPLICAPATH As String = String.Empty
    ''' <summary>
    ''' The file path is joined into the Jet 4.0 string unquoted, and the database password comes
    ''' from pms.D_pwd.
    ''' </summary>
    Public Function SK_CnnStr(ByRef P_FIle) As Object
        On Error Resume Next
        Return "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & P_FIle & ";Persist Security Info=False;Jet OLEDB:Database Password=" & pms.D_pwd
    End Function
    ''' <summary>
    ''' Uses the first Company row's BAckupPath, or WArea when that value is null, empty or blank,
    ''' and returns it with \REPLICA appended.
    ''' </summary>
    Public Function Sk_GetReplicaPath() As Object
        On Error Resume Next
        Dim Rs As New ADODB.Recordset
        Dim Rsql As String = String.Empty
        Rsql = "Select * From Company"
        Rs.Open(Rsql, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
        If IsDBNull(Rs.Fields("BAckupPath").Value) = False Then
            If Rs.Fields("BAckupPath").Value.ToString <> "" Then
                P_REPLICAPATH = Rs.Fields("BAckupPath").Value
            Else
                P_REPLICAPATH = WArea
            End If
        Else
            P_REPLICAPATH = WArea
        End If
        If Not Rs Is Nothing Then Rs.Close()
        ' Catches a whitespace-only path, which the non-empty check above lets through.
        If P_REPLICAPATH.Trim = "" Then P_REPLICAPATH = WArea
        ' For example, a BAckupPath of D:\Bak gives D:\Bak\REPLICA, while P_REPLICAPATH keeps
        ' D:\Bak.
        Sk_GetReplicaPath = P_REPLICAPATH & "\REPLICA"
        Rs = Nothing : Rsql = Nothing
    End Function
    ''' <summary>
    ''' Returns the chosen folder name in upper case, or Nothing when no folder matches or nothing
    ''' is chosen. With P_Type 1 the user picks from the form; otherwise the first row after sorting
    ''' is returned.
    ''' </summary>
    Public Function Sk_ReplicaFileToRestore(ByRef P_REPLICAPATH As Object, ByRef P_Filename As Object, Optional ByRef P_Type As Integer = 0) As Object
        On Error GoTo ErrFrm
        Dim I As Integer, J As Integer
        Dim P_Date As String = String.Empty, P_Time As String = String.Empty
        Dim P_msgrow As Integer
        Dim FSO As Object
        Dim Folder As Object, SubFolder As Object, SubFolders As Object
        Dim SubFolders_Name As String = String.Empty, SubFolders_Name_Length As Integer, CheckName As String = String.Empty
        Dim FolderPath As String = String.Empty
        With Sk_FrmRestoreReplica
            .MSHFlexGrid1.Clear()
            ' Row 0 becomes the header and stays non-fixed until data rows exist, so that it can
            ' be filled and sorted correctly.
            .MSHFlexGrid1.Rows = 1
            .MSHFlexGrid1.Cols = 4
            .MSHFlexGrid1.FixedRows = 0
            .MSHFlexGrid1.FixedCols = 1
            .MSHFlexGrid1.set_TextMatrix(0, 0, "NAME")
            .MSHFlexGrid1.set_ColWidth(0, 2500)
            .MSHFlexGrid1.set_ColAlignment(0, 1)
            .MSHFlexGrid1.set_ColAlignmentFixed(0, 1)

            .MSHFlexGrid1.set_TextMatrix(0, 1, "DATE CREATED")
            .MSHFlexGrid1.set_ColWidth(1, 2500)
            .MSHFlexGrid1.set_ColAlignment(1, 1)
            .MSHFlexGrid1.set_ColAlignmentFixed(1, 1)

            .MSHFlexGrid1.set_TextMatrix(0, 2, "SIZE")
            .MSHFlexGrid1.set_ColWidth(2, 2000)
            .MSHFlexGrid1.set_ColAlignment(2, 1)
            .MSHFlexGrid1.set_ColAlignmentFixed(2, 1)

            .MSHFlexGrid1.set_TextMatrix(0, 3, "REPLICA FOR")
            .MSHFlexGrid1.set_ColWidth(3, 2000)
            .MSHFlexGrid1.set_ColAlignment(3, 1)
            .MSHFlexGrid1.set_ColAlignmentFixed(3, 1)

            FSO = CreateObject("Scripting.FilesystemObject")
            FolderPath = P_REPLICAPATH & "\"
            Folder = FSO.GetFolder(FolderPath)
            SubFolders = Folder.SubFolders
            For Each SubFolder In SubFolders
                SubFolders_Name = SubFolder.Name
                SubFolders_Name_Length = P_Filename.ToString.Length
                CheckName = P_Filename & "_"
                ' The prefix match ignores case and needs the underscore. For P_Filename SALES,
                ' the first 6 characters of SALES_01 equal SALES_, so it matches, while SALESX
                ' does not.
                If Left(SubFolders_Name, SubFolders_Name_Length + 1).ToUpper = CheckName.ToUpper Then
                    P_msgrow = .MSHFlexGrid1.Rows
                    .MSHFlexGrid1.Rows = P_msgrow + 1
                    .MSHFlexGrid1.set_TextMatrix(P_msgrow, 0, SubFolders_Name.ToUpper)
                    P_Date = Format(SubFolder.DateCreated, "dd/MM/yyyy")
                    P_Time = Format(SubFolder.DateCreated, "hh:mm:ss tt")
                    .MSHFlexGrid1.set_TextMatrix(P_msgrow, 1, P_Date & "  " & P_Time)
                    .MSHFlexGrid1.set_TextMatrix(P_msgrow, 2, SubFolder.size)
                    .MSHFlexGrid1.set_TextMatrix(P_msgrow, 3, P_Filename)
                End If
            Next
            ' Fixing the header row before Sort = 1 keeps it out of the ascending sort on the name
            ' column.
            If .MSHFlexGrid1.Rows > 1 Then
                .MSHFlexGrid1.FixedRows = 1
                .MSHFlexGrid1.FixedCols = 0
                .MSHFlexGrid1.Col = 0
                .MSHFlexGrid1.Sort = 1
            Else
                ' With no matches the header is not fixed, so its cells are painted in the fixed
                ' colours to still look like a header.
                For J = 0 To (.MSHFlexGrid1.Cols - 1)
                    .MSHFlexGrid1.Row = 0
                    .MSHFlexGrid1.Col = J
                    .MSHFlexGrid1.CellBackColor = .MSHFlexGrid1.BackColorFixed
                    .MSHFlexGrid1.CellForeColor = .MSHFlexGrid1.ForeColorFixed
                Next
            End If
            If P_Type = 1 Then
                .Show()
                ' The form sets Text1 to a positive value when a row is confirmed, and the grid's
                ' current row is the selection.
                If Val(.Text1.Text) > 0 Then
                    I = .MSHFlexGrid1.Row
                    Sk_ReplicaFileToRestore = .MSHFlexGrid1.get_TextMatrix(I, 0)
                End If
            Else
                If .MSHFlexGrid1.Rows > 1 Then
                    Sk_ReplicaFileToRestore = .MSHFlexGrid1.get_TextMatrix(1, 0)
                End If
            End If
        End With
        Sk_FrmRestoreReplica.Close()
        I = Nothing : J = Nothing : P_Date = Nothing : P_Time = Nothing : P_msgrow = Nothing : FSO = Nothing : Folder = Nothing : SubFolder = Nothing : SubFolders = Nothing : SubFolders_Name = Nothing
        SubFolders_Name_Length = Nothing : CheckName = Nothing : FolderPath = Nothing
        Exit Function
' Any error skips only the failing statement. A missing replica folder therefore leaves just the
' header row and a Nothing result.
ErrFrm:
        Resume Next
    End Function
    ''' <summary>
    ''' LOADED is written before the executable starts, so status queries see it as running straight
    ''' away.
    ''' </summary>
    Public Function Sk_LoadReplica(ByRef P_ExePath) As Object
        On Error Resume Next
        Dim P_Sw As String = String.Empty
        P_Sw = "LOADED"
        Call Sk_SetReplicaMessage(P_Sw)
        Shell(P_ExePath, AppWinStyle.NormalFocus)
    End Function
    ''' <summary>
    ''' P_Type 0 asks the replica process to stop after it finishes its current work, and any other
    ''' value asks it to stop at once. Always returns True.
    ''' </summary>
    Public Function Sk_UnLoadReplica(Optional ByRef P_Type As Integer = 0) As Boolean
        On Error Resume Next
        Dim I As Integer, J As Integer
        Dim P_Sw As String = String.Empty
        P_Sw = Sk_GetReplicaMessage()
        If P_Type = 0 Then
            Dim P_SwT As String = "UNLOADAFTERCOMPLETION"
            Call Sk_SetReplicaMessage(P_SwT)
        Else
            Dim P_SwT As String = "UNLOAD"
            Call Sk_SetReplicaMessage(P_SwT)
        End If
        ' Waits only if the process was marked as loaded, polling until it reports
        ' UNLOADSUCCESSFULL or 1,000,000 polls have passed, with no delay between polls.
        If P_Sw = "LOADED" Then
            J = 1 : I = 0
            Do While J <> 10
                P_Sw = Sk_GetReplicaMessage()
                If P_Sw.Trim = "UNLOADSUCCESSFULL" Then
                    J = 10
                End If
                I = I + 1
                If Val(I) > Val("1000000") Then J = 10
            Loop
        End If
        Sk_UnLoadReplica = True
        I = Nothing : J = Nothing : P_Sw = Nothing
    End Function
    ''' <summary>
    ''' Returns the caption for the toggle button. P_Type 0 flips the state, and other values only
    ''' report it. If the status file holds any other word, the result is Nothing.
    ''' </summary>
    Public Function Sk_StartStopReplica(ByRef P_ExePath As String, Optional ByRef P_Type As Integer = 0) As Object
        On Error Resume Next
        Dim P_Sw As String = String.Empty
        P_Sw = Sk_GetReplicaMessage()
        If P_Sw = "LOADED" Then
            If P_Type = 0 Then
                Dim I As Integer = 0
                Call Sk_UnLoadReplica(I)
                Sk_StartStopReplica = "Start Replication"
            Else
                Sk_StartStopReplica = "Stop Replication"
            End If
        ElseIf P_Sw = "UNLOADSUCCESSFULL" Then
            If P_Type = 0 Then
                Call Sk_LoadReplica(P_ExePath)
                Sk_StartStopReplica = "Stop Replication"
            Else
                Sk_StartStopReplica = "Start Replication"
            End If

        End If
        P_Sw = Nothing
    End Function
    Public Function Sk_SetReplicaMessage(ByRef P_Msg As String) As Object
        On Error Resume Next
        ' The old file is deleted before writing so its length matches the new message, because
        ' Sk_GetReplicaMessage sizes its buffer from LOF.
        Dim P_FilePath As String = String.Empty, FSO As New IWshRuntimeLibrary.FileSystemObject
        P_FilePath = WArea & "\REPSET.REP"
        If FSO.FileExists(P_FilePath) Then
            FSO.DeleteFile(P_FilePath)
        End If
        ' Both message functions use file number 1, so their calls must not overlap.
        FileOpen(1, P_FilePath, OpenMode.Binary)
        FilePut(1, P_Msg)
        FileClose(1)
        P_FilePath = Nothing : FSO = Nothing
    End Function
    Public Function Sk_GetReplicaMessage() As Object
        On Error Resume Next
        Dim P_FilePath As String = String.Empty
        Dim Ln As Integer
        Dim Msg As String = String.Empty
        P_FilePath = WArea & "\REPSET.REP"
        FileOpen(1, P_FilePath, OpenMode.Binary)
        Ln = LOF(1)
        ' The buffer is exactly the file length, so the whole stored message is read. Callers
        ' compare it directly, and only the unload loop trims it.
        Msg = Space(Ln)
        FileGet(1, Msg)
        FileClose(1)
        Sk_GetReplicaMessage = Msg
        Ln = Nothing : P_FilePath = Nothing : Msg = Nothing
    End Function
End Module
