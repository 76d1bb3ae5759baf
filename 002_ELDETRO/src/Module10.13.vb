' Rebuilds the user-rights Access database from a blank template and swaps it into place, and
' creates the tax database from its template when that file is missing. CopyDBUrMaster runs a
' guarded sequence: a node check, password detection, exclusive-access probes, the template copy,
' the data copy through JK_Copymaster, then a swap that keeps a backup. The two tax routines
' differ in the flag they pass to the node check and in whether startup caches are invalidated.
' Every template is resolved under WArea.
Imports System.Data.OleDb
Imports Microsoft.Office.Interop.Excel
Imports Microsoft.Office.Interop
Imports System.Drawing.Printing
Imports System
Imports Microsoft.Office.Interop.Access

Imports Microsoft.Win32
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Net.Mail
Imports System.IO
Imports System.IO.File
Imports System.IO.FileStream
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports Microsoft.VisualBasic
Imports System.Security.Cryptography
Imports System.Management
Imports ADODB
Partial Module Module10

    ''' <summary>
    ''' sMaster is a path without extension, so ".accdb" is appended to it. The rebuilt copy is
    ''' WArea\blankur.accdb. Any failure returns False with JK_LastCopyDbError set.
    ''' </summary>
    Public Function CopyDBUrMaster() As Boolean
        Dim sMaster As String = pms.file4
        Dim sWorkArea As String = Path.Combine(WArea, "blankur")
        Dim freshDb As String = sWorkArea & ".accdb"

        Try
            If JK_BlockDatabaseCopyAtNode("User-rights database refresh", False) Then
                JK_LastCopyDbError = "User-rights database refresh is allowed only on the server."
                Return False
            End If

            Dim activeDb As String = sMaster & ".accdb"
            Dim templateDb As String = Path.Combine(WArea, "st_pmsur.accdb")

            If Not File.Exists(activeDb) Then
                Throw New FileNotFoundException("PMSUR source database not found.", activeDb)
            End If

            If Not File.Exists(templateDb) Then
                Throw New FileNotFoundException("PMSUR template database not found.", templateDb)
            End If

            Dim sourcePwd As String = String.Empty
            If Not JK_DetectAccdbCopyPassword(activeDb, sourcePwd, pms.D_pwd) Then
                Throw New IOException("PMSUR source database could not be opened with a known password: " & activeDb)
            End If

            ' Handles are released before the probe so that connections held by this program do
            ' not make the live file look busy.
            JK_ReleaseDatabaseFileHandles(activeDb, freshDb)

            Dim busyDetails As String = String.Empty
            If Not JK_ProbeAccdbExclusiveAccess(activeDb, sourcePwd, busyDetails, 4, 400) Then
                Throw New IOException("PMSUR refresh stopped before copy. " & busyDetails)
            End If

            File.Copy(templateDb, freshDb, True)

            ' A ".Old" snapshot of the live file is taken before any data moves. Overwrite is
            ' False, so the copy depends on the helper returning an unused name.
            Dim oldFile As String = JK_GetUniqueBackupPath(sMaster, ".Old")
            File.Copy(activeDb, oldFile, False)

            ' The data is copied with the password detected on the source. If the copy fails, the
            ' partly filled file is set aside rather than left in the work area.
            If Not JK_Copymaster(sMaster, sWorkArea, Nothing, False, "Copy UR Data", "ACCDB", "", True, sourcePwd) Then
                If File.Exists(freshDb) Then
                    JK_PreserveFailedCopyDatabase(freshDb)
                End If
                Return False
            End If

            ' The probe runs again because the copy step may have left the live file open, and the
            ' file must be free before it is replaced.
            JK_ReleaseDatabaseFileHandles(activeDb, freshDb)

            If Not JK_ProbeAccdbExclusiveAccess(activeDb, sourcePwd, busyDetails, 4, 400) Then
                Throw New IOException("PMSUR refresh stopped before database replacement. " & busyDetails)
            End If

            ' The copy gets its own password detection, since it came from the template and not
            ' from the source.
            Dim copiedPwd As String = String.Empty
            If Not JK_DetectAccdbCopyPassword(freshDb, copiedPwd, pms.D_pwd) Then
                Throw New IOException("PMSUR copied database could not be opened with a known password: " & freshDb)
            End If

            If Not JK_ProbeAccdbExclusiveAccess(freshDb, copiedPwd, busyDetails, 4, 400) Then
                Throw New IOException("PMSUR copied database is not ready for replacement. " & busyDetails)
            End If

            Dim backupFile As String = JK_GetUniqueBackupPath(sMaster, ".bak")
            JK_SwapDatabaseWithBackup(freshDb, activeDb, backupFile, 10, 1000)

            ' The swap result is checked separately so that a live file missing after the swap
            ' becomes an exception and goes through the cleanup below.
            If Not JK_EnsureLiveDatabaseAfterSwap(activeDb, freshDb, backupFile) Then
                Throw New IOException("Failed to swap PMSUR database into place: " & activeDb)
            End If

            ' Cached startup state for this path is dropped so that later reads see the new file.
            pms.JK_InvalidateStartupDatabaseCaches(activeDb)
            Return True
        Catch ex As Exception
            JK_LastCopyDbError = "PMSUR database refresh failed for " & sMaster & ": " & ex.Message
            GlobalErrorHandler.LogMessage(JK_LastCopyDbError, "CopyDBUrMaster", "company.vb")
            If File.Exists(freshDb) Then
                JK_PreserveFailedCopyDatabase(freshDb)
            End If
            Return False
        End Try
    End Function
    Public Sub CopyTaxDatabaseMain(Optional ByVal allow As Integer = 0)
        ' With On Error Resume Next, a failed copy is skipped silently and the caller gets no
        ' signal.
        On Error Resume Next
        If JK_BlockDatabaseCopyAtNode("Tax database refresh", False) Then Exit Sub
        If pms.fileTaxDB = "" Then
            MsgBox("fileTaxDB IS BLANK", MsgBoxStyle.Information)
            Exit Sub
        End If

        Dim fs As New IWshRuntimeLibrary.FileSystemObject

        Dim sblank As String = JK_GetTemplateAccdbPath("st_pmstax")

        ' An existing tax database is never overwritten. The template is copied only when the file
        ' is absent.
        If Not fs.FileExists(pms.fileTaxDB & ".accdb") Then
            fs.CopyFile(sblank, pms.fileTaxDB & ".accdb", True)
            pms.JK_InvalidateStartupDatabaseCaches(pms.fileTaxDB & ".accdb")
        End If
        fs = Nothing
    End Sub

    Public Sub CopyDBTaxMaster()
        On Error Resume Next
        ' Unlike CopyTaxDatabaseMain, this passes True to the node check and leaves the startup
        ' caches untouched.
        If JK_BlockDatabaseCopyAtNode("Tax database refresh", True) Then Exit Sub
        If pms.fileTaxDB = "" Then
            MsgBox("fileTaxDB IS BLANK", MsgBoxStyle.Information)
            Exit Sub
        End If
        Dim fs As New IWshRuntimeLibrary.FileSystemObject

        Dim sblank As String = JK_GetTemplateAccdbPath("st_pmstax")

        If Not fs.FileExists(pms.fileTaxDB & ".accdb") Then
            fs.CopyFile(sblank, pms.fileTaxDB & ".accdb", True)
        End If
        fs = Nothing
    End Sub

    ' The blank template databases (st_pmsw, st_pmsur, st_pmstax ...) are kept in WArea.
    Private Function JK_GetTemplateAccdbPath(ByVal templateName As String) As String
        Return Path.Combine(WArea, templateName & ".accdb")
    End Function

End Module
