' Fills and configures flex grids that list backup files for restore or cleaning, and moves the
' files marked in a grid to the Recycle Bin. K_GridSetting lays out the header row and appends a
' near-invisible DateTime column after the requested columns. K_FileInGrid and
' JK_AvaliableForRestore_Zip then append one row per file with name, folder, date, time and size
' in MB. K_FileInGrid takes its files from a file list box, and JK_AvaliableForRestore_Zip takes
' Access database entries found inside zip archives. K_DeleteFile acts on rows whose cell
' background is red, which it treats as the selection mark. The listing routines exit early while
' the shared K_SearchStop flag is set, and K_DeleteFile clears that flag when it finishes.
Imports Microsoft.VisualBasic.Compatibility
Imports System.IO
Imports System.Math
Imports CrystalDecisions.Shared
Imports System.Data.OleDb

Partial Module KFullBackup
    ''' <summary>
    ''' Scans each zip archive directly inside fdl, not its subfolders, through the Windows Shell
    ''' namespace, and adds a row to kfrmnewbackup.MSHFlexGrid1 for every Access database entry
    ''' inside. kfor picks the progress label that shows the current archive: 0 uses lbltotalr, 1
    ''' uses lbltotald, and any other value updates neither.
    ''' </summary>
    Public Sub JK_AvaliableForRestore_Zip(ByRef fdl As IWshRuntimeLibrary.Folder, ByRef kfor As Short)

        Dim i, rr As Integer
        Dim size As Double
        Dim fld, f1, pp As String
        fld = String.Empty
        f1 = String.Empty
        pp = String.Empty
        If K_SearchStop = True Then
            Exit Sub
        End If
        Dim FsO As New IWshRuntimeLibrary.FileSystemObject
        Dim fc As IWshRuntimeLibrary.Folder
        Dim f As IWshRuntimeLibrary.File
        Dim shellAppType As Object
        Dim folder As Object
        Dim folderitems As Object
        Dim Item As Object
        pp = fdl
        f1 = fdl
        For Each f In fdl.Files
            ' Matching uses the shell's display type text, so only files that Windows reports with
            ' exactly this type are opened.
            If f.Type = "Compressed (zipped) Folder" Then

                ' The Shell namespace lets the archive's entries be enumerated like a folder
                ' without extracting them; Item.path, ModifyDate and size below describe the
                ' entry, not the zip file.
                shellAppType = CreateObject("shell.Application")
                folder = shellAppType.NameSpace(f.Path)
                folderitems = folder.Items


                For Each Item In folderitems
                    ' With a non-blank Combo2, only entries whose path contains that text,
                    ' compared case-insensitively, are considered; with a blank one every Access
                    ' entry is listed. Apart from that filter, the two branches do the same work.
                    If kfrmnewbackup.Combo2.Text.Trim <> "" Then

                        If InStr(Item.path.ToString.ToUpper, kfrmnewbackup.Combo2.Text.ToUpper) > 0 Then
                            ' Either of the two display type names counts as an Access database.
                            If Item.Type.ToString.ToUpper = "Microsoft Access Database".ToUpper Or Item.Type.ToString.ToUpper = "Microsoft Office Access Database".ToUpper Then

                                fld = f.Path
                                If kfor = 0 Then kfrmnewbackup.lbltotalr.Text = fld
                                If kfor = 1 Then kfrmnewbackup.lbltotald.Text = fld
                                ' DoEvents lets queued UI events run, so a change to K_SearchStop
                                ' made by another handler can be seen at the check just below.
                                Application.DoEvents()

                                rr = f.Attributes
                                ' The attributes tested belong to the zip file, not the entry, and
                                ' are compared as whole values rather than bit flags. A match
                                ' skips only this entry, so each later entry of the same archive
                                ' is tested and skipped the same way.
                                If rr = 4 Or rr = 22 Or rr = 8 Then GoTo abc
                                If K_SearchStop = True Then
                                    Exit Sub
                                End If
                                With kfrmnewbackup
                                    ' Each match grows the grid by one row and fills that row by
                                    ' index Rows - 1.
                                    .MSHFlexGrid1.Rows = .MSHFlexGrid1.Rows + 1
                                    .MSHFlexGrid1.TextMatrix(.MSHFlexGrid1.Rows - 1, 0) = Item.path
                                    .MSHFlexGrid1.TextMatrix(.MSHFlexGrid1.Rows - 1, 1) = f.Path
                                    ' Rows whose folder path contains this fixed backup location
                                    ' get white text in the Path column.
                                    If InStr(fdl.Path, "C:\WINDOWS\PMSBack") > 0 Then
                                        .MSHFlexGrid1.Row = .MSHFlexGrid1.Rows - 1
                                        .MSHFlexGrid1.Col = 1
                                        .MSHFlexGrid1.CellForeColor = Color.White
                                    Else
                                    End If
                                    .MSHFlexGrid1.TextMatrix(.MSHFlexGrid1.Rows - 1, 2) = Format(Item.ModifyDate, "dd/MM/yyyy")
                                    .MSHFlexGrid1.TextMatrix(.MSHFlexGrid1.Rows - 1, 3) = CDate(Format(Item.ModifyDate, "hh:nn:ss"))
                                    ' Size goes from bytes to KB to MB by two divisions by 1024;
                                    ' for example 3,145,728 bytes gives 3072, then 3, shown as
                                    ' 3.000.
                                    size = Format(Item.size / 1024, "")
                                    size = Format(size / 1024, "")
                                    .MSHFlexGrid1.TextMatrix(.MSHFlexGrid1.Rows - 1, 4) = Format(size, "0.000")
                                    If i = 1 Then
                                        .MSHFlexGrid1.Row = .MSHFlexGrid1.Rows - 1
                                        .MSHFlexGrid1.Col = 5
                                        .MSHFlexGrid1.CellPicture = kfrmnewbackup.Image3.Image
                                        .MSHFlexGrid1.CellBackColor = .MSHFlexGrid1.BackColorFixed
                                    End If
                                    ' Setting FixedRows after each append keeps row 0 as the
                                    ' header, and the increment above ensures there is at least
                                    ' one data row below it.
                                    .MSHFlexGrid1.FixedRows = 1

                                End With
                            End If
                        End If
                    Else
                        If Item.Type.ToString.ToUpper = "Microsoft Access Database".ToUpper Or Item.Type.ToString.ToUpper = "Microsoft Office Access Database".ToUpper Then

                            fld = f.Path
                            If kfor = 0 Then kfrmnewbackup.lbltotalr.Text = fld
                            If kfor = 1 Then kfrmnewbackup.lbltotald.Text = fld
                            Application.DoEvents()
                            rr = f.Attributes
                            If rr = 4 Or rr = 22 Or rr = 8 Then GoTo abc
                            If K_SearchStop = True Then
                                Exit Sub
                            End If
                            With kfrmnewbackup
                                .MSHFlexGrid1.Rows = .MSHFlexGrid1.Rows + 1
                                .MSHFlexGrid1.TextMatrix(.MSHFlexGrid1.Rows - 1, 0) = Item.path
                                .MSHFlexGrid1.TextMatrix(.MSHFlexGrid1.Rows - 1, 1) = f.Path
                                If InStr(fdl.Path, "C:\WINDOWS\PMSBack") > 0 Then
                                    .MSHFlexGrid1.Row = .MSHFlexGrid1.Rows - 1
                                    .MSHFlexGrid1.Col = 1
                                    .MSHFlexGrid1.CellForeColor = Color.White
                                Else
                                End If
                                .MSHFlexGrid1.TextMatrix(.MSHFlexGrid1.Rows - 1, 2) = Format(Item.ModifyDate, "dd/MM/yyyy")
                                .MSHFlexGrid1.TextMatrix(.MSHFlexGrid1.Rows - 1, 3) = CDate(Format(Item.ModifyDate, "hh:nn:ss"))
                                size = Format(Item.size / 1024, "")
                                size = Format(size / 1024, "")
                                .MSHFlexGrid1.TextMatrix(.MSHFlexGrid1.Rows - 1, 4) = Format(size, "0.000")
                                If i = 1 Then
                                    .MSHFlexGrid1.Row = .MSHFlexGrid1.Rows - 1
                                    .MSHFlexGrid1.Col = 5
                                    .MSHFlexGrid1.CellPicture = kfrmnewbackup.Image3.Image
                                    .MSHFlexGrid1.CellBackColor = .MSHFlexGrid1.BackColorFixed
                                End If
                                .MSHFlexGrid1.FixedRows = 1

                            End With
                        End If
                    End If

' Jump target for the attribute skip, so skipping moves straight to the next entry of the same
' archive.
abc:
                Next
            End If
        Next
        FsO = Nothing
        fc = Nothing
        f = Nothing
    End Sub

    ''' <summary>
    ''' Copies every non-empty file shown in a FileListBox into target, one row each, then sorts on
    ''' the hidden last column. With rk = 1, each added row also gets kfrmnewbackup.Image3 in column
    ''' 5.
    ''' </summary>
    Public Sub K_FileInGrid(ByRef target As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByRef target1 As Compatibility.VB6.FileListBox, Optional ByRef rk As Object = 0)
        ' Under On Error Resume Next a failing statement is skipped and execution carries on with
        ' the next one, so errors never reach the caller.
        On Error Resume Next
        If K_SearchStop = True Then
            Exit Sub
        End If

        Dim size As Double
        Dim objfldr As Object
        Dim obj As Object
        obj = CreateObject("Scripting.FileSystemObject")
        Dim i As Integer
        With kfrmnewbackup
            For i = 0 To target1.Items.Count - 1
                objfldr = obj.GetFile(target1.Path & "\" & target1.Items(i))
                ' Zero-byte files are left out of the grid.
                If objfldr.size > 0 Then

                    target.Rows = target.Rows + 1
                    target.TextMatrix(target.Rows - 1, 0) = target1.Items(i)
                    target.TextMatrix(target.Rows - 1, 1) = target1.Path
                    If InStr(target1.Path, "C:\WINDOWS\PMSBack") > 0 Then
                        target.Row = target.Rows - 1
                        target.Col = 1
                        target.CellForeColor = Color.White
                    Else
                    End If
                    objfldr = obj.GetFile(target1.Path & "\" & target1.Items(i))
                    target.TextMatrix(target.Rows - 1, 2) = Format(objfldr.DateLastModified, "dd/MM/yyyy")
                    ' The last column, kept near-invisible by K_GridSetting, holds a year-first
                    ' digit string that the sort below uses as its key.
                    target.TextMatrix(target.Rows - 1, target.Cols - 1) = Format(objfldr.DateLastModified, "yyyyMMddhhmmss")
                    target.TextMatrix(target.Rows - 1, 3) = CDate(Format(objfldr.DateLastModified, "hh:mm:ss"))
                    size = Format(objfldr.size / 1024, "")
                    size = Format(size / 1024, "")
                    target.TextMatrix(target.Rows - 1, 4) = Format(size, "0.000")
                    If rk = 1 Then
                        target.Row = target.Rows - 1
                        target.Col = 5
                        target.CellPicture = kfrmnewbackup.Image3.Image
                        target.CellBackColor = target.BackColorFixed
                    End If
                    target.FixedRows = 1
                Else

                End If
            Next
            ' Each pass selects a row and the last column and applies Sort mode 2, so ordering is
            ' keyed on the DateTime string.
            For i = 0 To target.Rows - 1
                target.Row = i
                target.Col = target.Cols - 1
                target.Sort = 2
            Next
        End With
    End Sub
    ''' <summary>
    ''' Resets target to its header row and lays out rcol columns plus a DateTime column at index
    ''' rcol. When rcol is above 5 and rk above 1, column 5 gets an untitled narrow header; rk = 2
    ''' also adds LIC NO at column 6. For example, rcol = 7 with rk = 2 gives columns 0 to 6 plus
    ''' DateTime at 7.
    ''' </summary>
    Public Sub K_GridSetting(ByRef target As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, Optional ByRef rcol As Object = 5, Optional ByRef rk As Object = 0)
        ' Errors such as writing to column 6 when rcol is below 7 are skipped silently.
        On Error Resume Next
        ' Rows = 1 discards all data rows, so calling this after a grid has been filled empties
        ' it.
        target.Rows = 1
        target.Cols = rcol
        target.TextMatrix(0, 0) = "Name"
        target.TextMatrix(0, 1) = "Path"
        target.TextMatrix(0, 2) = "Date"
        target.TextMatrix(0, 3) = "Time"
        target.TextMatrix(0, 4) = "Size In MB"
        If rcol > 5 And rk > 1 Then
            target.TextMatrix(0, 5) = " "
        End If
        If rk = 2 Then
            target.TextMatrix(0, 6) = "LIC NO"
        End If
        target.ColWidth(0) = 3200
        target.ColWidth(1) = 5000
        target.ColWidth(2) = 1200
        target.ColWidth(3) = 1200
        target.ColWidth(4) = 1000
        If rcol > 5 And rk > 1 Then
            ' Path is narrowed whenever the extra columns are shown, leaving room for them.
            target.ColWidth(1) = 4640
            target.ColWidth(5) = 350
        End If
        If rk = 2 Then
            target.ColWidth(1) = 4640
            target.ColWidth(6) = 1000
        End If
        ' Adding the extra column last gives it index rcol, which makes it target.Cols - 1, the
        ' column where K_FileInGrid writes its sort key; a width of 1 keeps it out of sight.
        target.Cols = rcol + 1
        target.TextMatrix(0, rcol) = "DateTime"
        target.ColWidth(rcol) = 1

        Dim i As Integer
        ' Every header cell, DateTime included, gets the fixed-row colours and alignment 1.
        For i = 0 To target.Cols - 1
            target.Row = 0
            target.Col = i
            target.CellBackColor = target.BackColorFixed
            target.CellForeColor = target.ForeColorFixed
            target.set_ColAlignment(i, 1)
        Next
    End Sub
    ''' <summary>
    ''' Moves the file of each red-marked row to the Recycle Bin after one confirmation, passing
    ''' over files that K_CheckWindowsFile flags or that FileCheckForDelete rejects for the listed
    ''' patterns.
    ''' </summary>
    Public Sub K_DeleteFile(ByRef target As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid)
        Dim rm As String = String.Empty
        Dim i As Integer
        Dim fln As String = String.Empty
        Dim fln1 As String = String.Empty
        Dim k As Integer
        Dim obj As Object
        Dim doDelete As MsgBoxResult
        Dim rc, res As Integer
        Dim FsO As New IWshRuntimeLibrary.FileSystemObject
        Dim file As IWshRuntimeLibrary.File
        ' The result of K_RestoreForSingle gates the operation: 0 and 3 stop with a message before
        ' anything is counted.
        rc = K_RestoreForSingle(target)
        If rc = 0 Then
            MsgBox("Select any file by press F2 Key")
            Exit Sub
        End If
        If rc = 3 Then
            MsgBox("For Search files click on Search Button")
            Exit Sub
        End If
        res = -1


        Dim selectedFiles As Integer = 0
        Dim selectedMegabytes As Double = 0
        Dim row As Integer
        ' CellBackColor reads the cell at the current Row and Col, so the red test inspects
        ' whichever column is current in each row.
        For row = 1 To target.Rows - 1
            target.Row = row
            If target.CellBackColor.Equals(System.Drawing.Color.Red) Then
                selectedFiles += 1
                Dim fileMb As Double
                ' Column 4 holds the size text written by the fill routines; a cell that does not
                ' parse adds nothing, so the total shown can be lower than the real one.
                If Double.TryParse(target.TextMatrix(row, 4), fileMb) Then selectedMegabytes += fileMb
            End If
        Next row

        If selectedFiles = 0 Then
            MsgBox("Press F2 to select one or more files first.", MsgBoxStyle.Information, "PMS Cleaning")
            Exit Sub
        End If

        ' The prompt reports the count and total; for example, two files of 1.5 and 0.25 MB show
        ' as 2 file(s) and 1.75 MB.
        doDelete = MsgBox("Move " & selectedFiles.ToString & " selected file(s) (" & selectedMegabytes.ToString("0.###") & " MB) to the Recycle Bin?" & vbCrLf & vbCrLf & "Only files visible in the selected date range are eligible. Existing folders are never removed.", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Confirm safe cleaning")
        If doDelete = MsgBoxResult.Yes Then
            obj = CreateObject("Scripting.FileSystemObject")
            For i = 1 To target.Rows - 1
                target.Row = i
                If target.CellBackColor.Equals(System.Drawing.Color.Red) Then
                    ' The full path joins the Path and Name columns with a backslash.
                    fln1 = target.TextMatrix(i, 1) & "\" & target.TextMatrix(i, 0)
                    fln = target.TextMatrix(i, 0)

                    If K_CheckWindowsFile(fln, target.TextMatrix(i, 1)) = False Then

                        If FileCheckForDelete(fln, "", "*.tmr", "*.txt", "*.tmp", "*.log", "*.bak", "*.old", "b*.accdb") = True Then
                            ' FileSystemObject.GetFile raises an error if fln1 no longer exists,
                            ' and with no error handler here that error leaves this method.
                            file = FsO.GetFile(fln1)
                            Dim cleanupError As String = String.Empty
                            ' On success the red mark is cleared across the row, so the row is no
                            ' longer counted as selected, and every column after Name is replaced
                            ' with the status text.
                            If TryMoveCleaningFileToRecycleBin(fln1, cleanupError) Then
                                For k = 0 To target.Cols - 1
                                    target.Col = k
                                    target.Row = i
                                    target.CellBackColor = Color.White
                                    If k > 0 Then target.TextMatrix(i, k) = "Moved to Recycle Bin"
                                Next
                            Else
                                ' A failed move is reported, and the loop continues with the next
                                ' marked row.
                                MsgBox("Could not move " & fln & " to the Recycle Bin." & vbCrLf & cleanupError, MsgBoxStyle.Exclamation, "Cleaning stopped safely")
                            End If
                        Else
                            rm = MsgBox("You Can Not Delete  [" & fln & "]" & vbCrLf & "Do You Want To Cancel ?", MsgBoxStyle.OkCancel Or MsgBoxStyle.Question)
                            ' MsgBox returns 2 for Cancel, which stops processing of the remaining
                            ' rows; OK continues with the next one.
                            If rm = 2 Then
                                Exit For
                            End If
                        End If
                    Else
                        rm = MsgBox("You Can Not Delete  [" & fln & "]" & vbCrLf & "Do You Want To Cancel ?", MsgBoxStyle.OkCancel Or MsgBoxStyle.Question)
                        If rm = 2 Then
                            Exit For
                        End If
                    End If
                End If
            Next
            ' Reached whether the loop finished or was cancelled; the shared stop flag is cleared
            ' so the next search can run.
            K_SearchStop = False
            K_CheckUnCheckFile(target, 1)
            System.Windows.Forms.Cursor.Current = Cursors.Default
        ElseIf doDelete = MsgBoxResult.No Then
            System.Windows.Forms.Cursor.Current = Cursors.Default
        Else
        End If

    End Sub
End Module
