' Stores the Today's Business Result preferences as key=value lines in a UTF-8 text file. The
' public members convert between the close-report mode enum, date stamps or flags and their stored
' strings. Every read loads the whole file again. Every write loads the file, changes one key and
' rewrites the whole file. Exceptions are swallowed, so failed reads return the caller's default
' and failed writes are lost without notice.
Imports System.IO
Imports System.Text

Public Module MdlTodaysBusinessResultSettings
    Private Const SettingsFileName As String = "TodaysBusinessResult.settings"
    Private Const KeyAnnouncementDismissed As String = "AnnouncementDismissed"
    Private Const KeyCloseMode As String = "CloseMode"
    Private Const KeyLastCloseShownDate As String = "LastCloseShownDate"

    Public Function GetTodaysBusinessCloseMode() As TodaysBusinessCloseReportMode
        ' A missing file or key gives "Always". Matching ignores surrounding spaces and case, so "
        ' oncetoday " maps to OnceToday, and any unrecognised text also falls back to Always.
        Dim rawMode As String = ReadSetting(KeyCloseMode, "Always")
        Select Case rawMode.Trim().ToUpperInvariant()
            Case "ONCETODAY"
                Return TodaysBusinessCloseReportMode.OnceToday
            Case "NEVER"
                Return TodaysBusinessCloseReportMode.Never
            Case "AFTERSIXPM"
                Return TodaysBusinessCloseReportMode.AfterSixPm
            Case Else
                Return TodaysBusinessCloseReportMode.Always
        End Select
    End Function

    ''' <summary>
    ''' This writes the exact spellings that GetTodaysBusinessCloseMode parses back. Any value
    ''' outside the three named modes is stored as "Always".
    ''' </summary>
    Public Sub SaveTodaysBusinessCloseMode(mode As TodaysBusinessCloseReportMode)
        Select Case mode
            Case TodaysBusinessCloseReportMode.OnceToday
                WriteSetting(KeyCloseMode, "OnceToday")
            Case TodaysBusinessCloseReportMode.Never
                WriteSetting(KeyCloseMode, "Never")
            Case TodaysBusinessCloseReportMode.AfterSixPm
                WriteSetting(KeyCloseMode, "AfterSixPm")
            Case Else
                WriteSetting(KeyCloseMode, "Always")
        End Select
    End Sub

    Public Function ShouldShowTodaysBusinessReportOnClose() As Boolean
        Dim mode As TodaysBusinessCloseReportMode = GetTodaysBusinessCloseMode()
        If mode = TodaysBusinessCloseReportMode.Never Then
            Return False
        End If
        If mode = TodaysBusinessCloseReportMode.AfterSixPm Then
            ' This uses the local clock hour. At 17:59 the hour is 17, giving False; from 18:00
            ' through 23:59 it gives True, and after midnight it gives False again.
            Return DateTime.Now.Hour >= 18
        End If
        If mode = TodaysBusinessCloseReportMode.Always Then
            Return True
        End If

        ' Only OnceToday reaches this point. It shows the report unless the stored stamp equals
        ' today's yyyyMMdd stamp. The stamp changes only through
        ' MarkTodaysBusinessCloseReportShown, so callers must call it after showing the report, or
        ' the report appears on every close.
        Dim lastShownDate As String = ReadSetting(KeyLastCloseShownDate, "")
        Return Not String.Equals(lastShownDate, DateTime.Today.ToString("yyyyMMdd"), StringComparison.OrdinalIgnoreCase)
    End Function

    Public Sub MarkTodaysBusinessCloseReportShown()
        WriteSetting(KeyLastCloseShownDate, DateTime.Today.ToString("yyyyMMdd"))
    End Sub

    Public Function ShouldShowTodaysBusinessAnnouncement() As Boolean
        ' Only the exact text "1" counts as dismissed. Any other stored value, or a missing one,
        ' shows the announcement.
        Return ReadSetting(KeyAnnouncementDismissed, "0") <> "1"
    End Function

    Public Sub DismissTodaysBusinessAnnouncement()
        WriteSetting(KeyAnnouncementDismissed, "1")
    End Sub

    ''' <summary>
    ''' If loading the file throws, the default is returned, so an unreadable file behaves like an
    ''' unset key.
    ''' </summary>
    Private Function ReadSetting(key As String, defaultValue As String) As String
        Try
            Dim settings As Dictionary(Of String, String) = LoadSettings()
            If settings.ContainsKey(key) Then
                Return settings(key)
            End If
        Catch
        End Try

        Return defaultValue
    End Function

    Private Sub WriteSetting(key As String, value As String)
        Try
            ' Reloading before the write keeps every other key in the file.
            Dim settings As Dictionary(Of String, String) = LoadSettings()
            settings(key) = value
            SaveSettings(settings)
        Catch
        End Try
    End Sub

    Private Function LoadSettings() As Dictionary(Of String, String)
        ' Keys are case-insensitive, so "closemode" and "CloseMode" refer to the same entry.
        Dim settings As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Dim settingsPath As String = SettingsFilePath()
        If Not File.Exists(settingsPath) Then
            Return settings
        End If

        Dim lines As String() = File.ReadAllLines(settingsPath, Encoding.UTF8)
        For Each line As String In lines
            ' The line splits at the first '=', so a value may itself contain '='. Lines with no
            ' '=', or starting with one, are skipped. For a repeated key, the last line wins.
            Dim separatorIndex As Integer = line.IndexOf("="c)
            If separatorIndex <= 0 Then
                Continue For
            End If

            Dim key As String = line.Substring(0, separatorIndex).Trim()
            Dim value As String = line.Substring(separatorIndex + 1).Trim()
            If key.Length > 0 Then
                settings(key) = value
            End If
        Next

        Return settings
    End Function

    Private Sub SaveSettings(settings As Dictionary(Of String, String))
        Dim settingsPath As String = SettingsFilePath()
        Dim directoryPath As String = Path.GetDirectoryName(settingsPath)
        If Not Directory.Exists(directoryPath) Then
            Directory.CreateDirectory(directoryPath)
        End If

        ' The False argument overwrites the file instead of appending, so the file always holds
        ' exactly the current dictionary.
        Using writer As New StreamWriter(settingsPath, False, Encoding.UTF8)
            For Each item As KeyValuePair(Of String, String) In settings
                writer.WriteLine(item.Key & "=" & item.Value)
            Next
        End Using
    End Sub

    Private Function SettingsFilePath() As String
        Try
            ' The per-user ApplicationData folder under PMSWNET is preferred. The executable's
            ' startup folder is used only when that path is blank or the lookup throws.
            Dim appDataPath As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
            If appDataPath.Trim().Length > 0 Then
                Return Path.Combine(appDataPath, "PMSWNET", SettingsFileName)
            End If
        Catch
        End Try

        Return Path.Combine(Application.StartupPath, SettingsFileName)
    End Function
End Module
