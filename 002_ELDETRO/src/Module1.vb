' Module-wide settings plus helpers for path checks, text cleaning and HTML padding. WArea and
' RunFromNode must be set before the path checks run, because those checks compare against the
' work area folder. JK_CanRunServerDatabaseMaintenance allows an operation only when the running
' install folder is that work area. The path functions require database files to sit beneath it.
' K_Change_Text_File rewrites a file line by line through K_Check_Invalid_Char1, which reads its
' character rules from the invalidchar table via pms.db.
Option Explicit On

Imports Microsoft.Office.Interop
Imports System.IO
Module Module1
    Public LastServerDetectDays As Short
    Public WArea As String
    Public WAreaAppPath As String
    Public RunFromNode As Boolean
    Public MasterFile As String
    ''' <summary>
    ''' Both paths are resolved to full form, stripped of trailing separators and compared
    ''' case-insensitively, so "C:\PMS\" matches "c:\pms". When RunFromNode is True the result is
    ''' always False.
    ''' </summary>
    Public Function JK_CanRunServerDatabaseMaintenance(ByVal operationName As String, Optional ByVal showMessage As Boolean = True) As Boolean
        Dim loadedApplicationPath As String = String.Empty
        Dim serverDataPath As String = String.Empty
        Try
            loadedApplicationPath = Path.GetFullPath(My.Application.Info.DirectoryPath).TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar)
            serverDataPath = Path.GetFullPath(If(WArea, String.Empty)).TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar)
        Catch ex As Exception
        End Try
        ' If path resolution throws (for example, WArea is empty), the catch leaves the paths
        ' empty or unequal, so the check fails rather than erroring.
        Dim loadedApplicationIsServerInstall As Boolean = RunFromNode = False AndAlso loadedApplicationPath.Length > 0 AndAlso String.Equals(loadedApplicationPath, serverDataPath, StringComparison.OrdinalIgnoreCase)
        If Not loadedApplicationIsServerInstall AndAlso showMessage = True Then MsgBox(operationName & " is a server-only database operation." & vbCr & "Run it from the PMS installation located with the databases:" & vbCr & WArea, MsgBoxStyle.Information, "PMS: Server operation required")
        Return loadedApplicationIsServerInstall
    End Function
    Public Function JK_IsOperationalDatabasePathInWorkArea(ByVal databasePath As String) As Boolean
        Try
            If String.IsNullOrWhiteSpace(WArea) OrElse String.IsNullOrWhiteSpace(databasePath) Then Return False
            ' The trailing separator forces the match to stop at a folder boundary, so a work area
            ' of "C:\Data" does not accept "C:\DataOld\x.mdb".
            Dim workAreaPath As String = Path.GetFullPath(WArea).TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar) & Path.DirectorySeparatorChar
            Dim targetDatabasePath As String = Path.GetFullPath(databasePath)
            Return targetDatabasePath.StartsWith(workAreaPath, StringComparison.OrdinalIgnoreCase)
        Catch
            ' Any path that cannot be resolved counts as outside the work area.
            Return False
        End Try
    End Function
    Public Function JK_AreOperationalDatabasePathsInWorkArea(ByVal ParamArray databasePaths As String()) As Boolean
        ' An empty or missing list returns False instead of an automatic True. Otherwise, every
        ' path must pass.
        If databasePaths Is Nothing OrElse databasePaths.Length = 0 Then Return False
        For Each databasePath As String In databasePaths
            If JK_IsOperationalDatabasePathInWorkArea(databasePath) = False Then Return False
        Next
        Return True
    End Function

    ''' <summary>
    ''' Rewrites the file in place by copying it through a temporary file and filtering each line.
    ''' Errors are skipped silently under On Error Resume Next.
    ''' </summary>
    Public Sub K_Change_Text_File(ByRef fname As String)
        On Error Resume Next
        Dim temp_file As String
        Dim fs As Object
        Dim rfile, data, wfile As Object
        Dim kk As String
        ' The folder is taken up to the last backslash, so fname must contain one. The temporary
        ' name kk1.txt is fixed within that folder.
        temp_file = Mid(fname, 1, InStrRev(fname, "\") - 1) & "\kk1.txt"
        fs = CreateObject("Scripting.FileSystemObject")
        kk = fname
        rfile = fs.OpenTextFile(fname)
        wfile = System.IO.File.CreateText(temp_file)
        Do
            If rfile.AtEndOfStream = True Then Exit Do
            data = rfile.readline
            data = K_Check_Invalid_Char1(data)
            wfile.writeline(data)
            data = ""
        Loop
        rfile.close()
        ' The original file is deleted before the temporary copy is renamed to take its name.
        System.IO.File.Delete(fname)
        wfile.close()
        Rename(temp_file, fname)
        fs = Nothing
    End Sub
    ''' <summary>
    ''' One-character kchar entries form the set of allowed characters. Any other character is
    ''' dropped, or swapped for K_Replace_Char when one is given, while spaces always pass.
    ''' Two-character entries are sequences stripped in a second pass.
    ''' </summary>
    Public Function K_Check_Invalid_Char1(ByRef target As Object, Optional ByRef K_Replace_Char As String = "") As String
        On Error Resume Next
        Dim B As Object
        Dim rs As Object
        Dim k, J, A As Object
        Dim D, L As Object
        Dim as1 As Object
        Dim s As Object
        Dim i1 As Object
        Dim j1 As Object
        Dim k1, Result, find_found, sp_word, se_word As Object
        Dim sort1 As String = String.Empty
        rs = pms.db.OpenRecordset("invalidchar", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        as1 = pms.db.OpenRecordset("invalidchar", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        rs.MoveFirst()
        Do While rs.EOF = False
            If Len(rs.Fields("kchar").Value) = 1 Then
                se_word = se_word & rs.Fields("kchar").Value
            ElseIf Len(rs.Fields("kchar").Value) = 2 Then
                sp_word = sp_word & rs.Fields("kchar").Value & ","
            End If
            rs.MoveNext()
        Loop
        ' Removes the trailing comma so Split does not yield an empty final entry.
        If Len(sp_word) > 2 Then
            If InStr(sp_word, ",") > 0 Then
                sp_word = Mid(sp_word, 1, Len(sp_word) - 1)
            End If
        End If
        sort1 = se_word
        For k1 = 1 To Len(target)
            If Asc(Mid(target, k1, 1)) <> 32 Then
                find_found = Mid(target, k1, 1)
                If InStr(1, sort1, find_found) > 0 Then
                    Result = Result & Mid(target, k1, 1)
                Else
                    D = D & Mid(target, k1, 1)
                    If K_Replace_Char <> "" Then
                        Result = Result & K_Replace_Char
                    End If
                End If
            Else
                If Asc(Mid(target, k1, 1)) = 32 Then
                    Result = Result & Mid(target, k1, 1)
                End If
            End If
        Next
        B = Split(sp_word, ",")
        For i1 = LBound(B) To UBound(B)
            ' Comparison is case-insensitive on uppercased pairs. When a pair matches, s becomes 1
            ' so the next copy step takes the character one position further on. k then replaces
            ' Result before the next pair is processed.
            For j1 = 1 To Len(Result)
                D = UCase(Mid(Result, j1, 2))
                If UCase(B(i1)) = D Then
                    s = 1
                Else
                    k = k & Mid(Result, j1 + s, 1)
                    s = 0
                End If
            Next j1
            Result = k
            k = ""
        Next
        K_Check_Invalid_Char1 = Result
    End Function
    ''' <summary>
    ''' Returns sp repetitions of "&amp;nbsp;", so 3 gives "&amp;nbsp;&amp;nbsp;&amp;nbsp;". A value
    ''' of zero or less yields an empty string.
    ''' </summary>
    Public Function RG_FillSpace(ByVal sp As Integer) As String
        On Error Resume Next
        Dim kw As Integer
        Dim tw As String = String.Empty
        For kw = 1 To sp
            If tw = "" Then
                tw = "&nbsp;"
            Else
                tw = tw & "&nbsp;"
            End If
        Next
        Return tw
    End Function
End Module
