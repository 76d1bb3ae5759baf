Option Strict Off
Option Explicit On

Imports System.Collections.Generic
Imports System.IO

' The recently used menus and the program restart, reached through the main window's pmsRmapp.
' The members are Shared, so they work through that field whether or not an object was made.
Namespace Global.PmsRmAppNet4

    Public Class Main

        ''' <summary>Most entries kept in the recent-menu file.</summary>
        Public Const RecentMenuLimit As Integer = 20

        ''' <summary>The recent-menu file under the program folder.</summary>
        Public Shared Function RecentMenuFile(ByVal folder As String) As String
            Return Path.Combine(folder, "RecentMenu.rmw")
        End Function

        ''' <summary>
        ''' Records a menu command in the recent-menu file (folder\RecentMenu.rmw): one line per
        ''' command, "caption TAB handler TAB main form TAB type TAB time", newest first, each
        ''' handler once, at most RecentMenuLimit lines. A blank caption keeps the caption stored
        ''' before for the same handler.
        ''' </summary>
        Public Shared Sub jkWriteRmwFiles(ByVal menuName As String, ByVal methodName As String, ByVal folder As String,
                                          ByVal mainForm As String, Optional ByVal menuType As Integer = 1)
            Try
                Dim entries As List(Of String()) = ReadRecentMenus(folder)
                Dim caption As String = If(menuName, "").Trim()
                Dim old As String() = entries.Find(Function(e) String.Equals(e(1), methodName, StringComparison.OrdinalIgnoreCase))
                If caption = "" AndAlso old IsNot Nothing Then caption = old(0)
                entries.RemoveAll(Function(e) String.Equals(e(1), methodName, StringComparison.OrdinalIgnoreCase))
                entries.Insert(0, New String() {caption, methodName, mainForm, CStr(menuType), Now.ToString("yyyy-MM-dd HH:mm:ss")})
                If entries.Count > RecentMenuLimit Then entries.RemoveRange(RecentMenuLimit, entries.Count - RecentMenuLimit)
                Directory.CreateDirectory(folder)
                File.WriteAllLines(RecentMenuFile(folder), entries.ConvertAll(Function(e) String.Join(vbTab, e)).ToArray())
            Catch ex As Exception
                ' A recent-menu file that cannot be written never stops the menu command.
                Debug.WriteLine("Recent menu not written: " & ex.Message)
            End Try
        End Sub

        ''' <summary>
        ''' The recent-menu file's entries, newest first: caption, handler, main form, type, time.
        ''' </summary>
        Public Shared Function ReadRecentMenus(ByVal folder As String) As List(Of String())
            Dim entries As New List(Of String())
            Dim file As String = RecentMenuFile(folder)
            If Not System.IO.File.Exists(file) Then Return entries
            For Each line As String In System.IO.File.ReadAllLines(file)
                Dim parts As String() = line.Split(ControlChars.Tab)
                If parts.Length >= 5 AndAlso parts(1) <> "" Then entries.Add(parts)
            Next
            Return entries
        End Function

        ''' <summary>
        ''' Starts a new copy of the program; the caller then closes this one.
        ''' </summary>
        Public Shared Function RestartPro() As Boolean
            Return Global.ELDETRO.common.StartPmsApplicationRestart(False)
        End Function

    End Class

End Namespace
