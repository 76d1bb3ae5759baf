' Shared helper routines used by the program's forms: reminder flashing, library registration,
' printer selection, language font settings, masked date and time validation, operator lookups,
' copying records from another Access file, and stock quantity totals. Many routines query the
' shared ADO connection pms.G_Con or the DAO database pms.Db with SQL built by concatenating
' strings, and run under On Error Resume Next, so a failing statement is skipped and execution
' continues. Reminder state lives in the module fields MyxTime and DisInFlashInMin.
' JK_GetFlashTime loads that state and JK_GetFlashShow then steps it, so JK_GetFlashTime has to
' run first. Printer choice goes from a time-bounded printer enumeration, through
' JK_GetUsablePrinterName or JK_LoadPrinter, into the shared jkPrinterSetting and DefPrinterName.
' The last choices are kept in the registry through GetSetting/SaveSetting and in the
' PRINTERSETTING row of Parameter2.
Imports ADODB
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Module JK_ModTest
    ''' <summary>
    ''' Position in the reminder cycle. JK_GetFlashTime resets it to 1. Each call of JK_GetFlashShow
    ''' that returns True moves it forward, wrapping back to 1 once it reaches DisInFlashInMin.
    ''' </summary>
    Private MyxTime As Integer
    ''' <summary>
    ''' Reminder interval taken from the MeetingReminderIn row of Parameter2 by JK_GetFlashTime.
    ''' While it is 0, JK_GetFlashShow returns False whatever is scheduled for today.
    ''' </summary>
    Private DisInFlashInMin As Integer
    ''' <summary>
    ''' Value name under the PMS\Startup settings section. It holds the "configured|selected" pair
    ''' written by JK_SaveLastSuccessfulPrintDestination and parsed by
    ''' JK_GetLastSuccessfulPrintDestination.
    ''' </summary>
    Private Const JK_LastPrintDestinationSettingName As String = "LASTPRINTDESTINATION"

    ''' <summary>
    ''' First printer name chosen in the session. JK_LoadPrinter and JK_SetTempPrinter fill it only
    ''' while it is blank, and JK_SetDefaultAsPrinter blanks it when it resolves a printer.
    ''' JK_SetTempPrinter falls back to it when no installed printer can be resolved.
    ''' </summary>
    Public DefPrinterName As String = String.Empty
    ''' <summary>
    ''' Shared printer settings object. The printer routines below set its PrinterName to the
    ''' printer they resolve, so code that prints with it uses the latest choice.
    ''' </summary>
    Public jkPrinterSetting As New System.Drawing.Printing.PrinterSettings
    ''' <summary>
    ''' LoadLibrary and FreeLibrary are used by ValidateRegistration to test whether a file in the
    ''' program folder loads as a library.
    ''' </summary>
    Public Declare Function LoadLibrary Lib "kernel32" Alias "LoadLibraryA" (ByVal lpLibFileName As String) As Long
    Public Declare Function FreeLibrary Lib "kernel32" (ByVal hLibModule As Long) As Long
    Public Declare Function GetDesktopWindow Lib "USER" () As Short
    Public Declare Function GetWindowsDirectory Lib "kernel32" Alias "GetWindowsDirectoryA" (ByVal lpBuffer As String, ByVal nSize As Integer) As Integer
    Public Declare Function FlashWindow Lib "user32" (ByVal hwnd As Integer, ByVal bInvert As Integer) As Integer
    Public Declare Function GetCaretBlinkTime Lib "user32" () As Integer

    ''' <summary>
    ''' Loads the reminder interval into DisInFlashInMin and restarts the cycle counter at 1. The
    ''' function result is the fixed value 60000, whatever the stored rows contain. Status 1 and 2
    ''' only add further lookups of other Parameter2 rows.
    ''' </summary>
    Function JK_GetFlashTime(Optional ByRef Status As Integer = 0) As Integer
        On Error Resume Next
        Dim MyRec As New ADODB.Recordset
        ' A static cursor lets Find scan the whole Parameter2 result, and lets Requery reset it
        ' for the later searches.
        MyRec.Open("select FieldName1,FieldValue1,FiledValue2,FiledUsedName from Parameter2", pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        'Code for getting the time of flash
        MyRec.Find("FieldName1='MeetingReminderIn'", 0, SearchDirectionEnum.adSearchForward)
        If Not IsDBNull(MyRec.Fields("FieldValue1").Value) Then
            DisInFlashInMin = MyRec.Fields("FieldValue1").Value
        End If
        If Status = 1 Then
            ' Requery puts the cursor back at the start, so the next forward Find can match a row
            ' that lies before the MeetingReminderIn row.
            MyRec.Requery()
            MyRec.Find("FieldName1='ReminderShowOnStart'", 0, SearchDirectionEnum.adSearchForward)
            If Not IsDBNull(MyRec.Fields("FieldValue1").Value) Then
                If MyRec.Fields("FieldValue1").Value = 1 Then
                End If
            End If
        End If
        If Status = 2 Then
            MyRec.Requery()
            MyRec.Find("FieldName1='ReminderShowOnEnd'", 0, SearchDirectionEnum.adSearchForward)
            If Not IsDBNull(MyRec.Fields("FieldValue1").Value) Then
                If MyRec.Fields("FieldValue1").Value = 1 Then
                End If
            End If
        End If
        MyRec.Close()
        JK_GetFlashTime = 60000
        ' Restarting at 1 means every reload of the interval begins a fresh cycle for
        ' JK_GetFlashShow.
        MyxTime = 1
    End Function

    ''' <summary>
    ''' Returns True when an interval is loaded and today has either a special reminder visible to
    ''' the login operator's group or a continuing meeting. Each True result also advances MyxTime.
    ''' The result starts as True, so only the check near the end turns it False.
    ''' </summary>
    Public Function JK_GetFlashShow() As Boolean
        On Error Resume Next
        JK_GetFlashShow = True
        Dim JK_MyRec2 As New ADODB.Recordset
        Dim JK_MyRec As New ADODB.Recordset
        Dim i As Integer
        Dim strOperatorNo As String
        Dim IntGroupNo As String
        ' First pass: collect the OperatorNo of each SpecialReminder row whose comma-separated
        ' OperatorRightView names the login operator's group.
        JK_MyRec.Open("SELECT * FROM SpecialReminder", pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        strOperatorNo = String.Empty
        IntGroupNo = String.Empty
        If JK_MyRec.RecordCount > 0 Then
            ' The value returned by JK_CodeInt for the login operator goes through Val before
            ' being stored as text. For example, "007" becomes "7", and that text is compared with
            ' each split entry.
            IntGroupNo = Val(JK_CodeInt("UserName", "Sno", pms.LoginOperator, "Operator", pms.G_Con))
            Do While Not JK_MyRec.EOF
                ' Entries are compared as exact text. OperatorRightView "3,7,12" matches group
                ' "7", but an entry written as " 7" with a leading space does not.
                Dim Vch = Split(JK_MyRec.Fields("OperatorRightView").Value, ",")
                For i = 0 To UBound(Vch)
                    If Vch(i) = IntGroupNo Then
                        ' Builds a list such as "4,9" for the SQL IN clause below. Exit For adds
                        ' each reminder row at most once, even if the group is listed twice in it.
                        If strOperatorNo = "" Then
                            strOperatorNo = JK_MyRec.Fields("OperatorNo").Value
                            Exit For
                        Else
                            strOperatorNo = strOperatorNo & "," & JK_MyRec.Fields("OperatorNo").Value
                            Exit For
                        End If
                    End If
                Next
                JK_MyRec.MoveNext()
            Loop
        End If
        JK_MyRec.Close()
        ' Detail rows dated today for the collected operators. Today is written as MM/dd/yyyy
        ' inside # delimiters, which is the Access date literal form.
        JK_MyRec.Open("SELECT * FROM SpecialReminderDetail where OperatorNo in(" & strOperatorNo & ") And Rdate = #" & Format(Today(), "MM/dd/yyyy") & "#", pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        ' Meetings dated today that are still flagged Continue, joined to party for name and
        ' phone. Only the row count of this recordset is used here.
        JK_MyRec2.Open("select Meeting.narration,party.pname,party.phone1,Meeting.mdate,Meeting.sno from Meeting left join party on Meeting.pcode = party.pcode Where Meeting.[Continue]= true And mdate = #" & Format(Today(), "MM/dd/yyyy") & "# order by party.pname ", pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

        ' With no interval loaded, or nothing for today in either query, the flash is off and
        ' MyxTime is left as it was.
        If DisInFlashInMin = 0 Or (JK_MyRec2.RecordCount = 0 And JK_MyRec.RecordCount = 0) Then
            JK_GetFlashShow = False
        Else
            ' Wraps the counter. With DisInFlashInMin 3 and MyxTime starting at 1, successive True
            ' calls set it to 2, 3, 1, 2, and so on.
            If MyxTime >= DisInFlashInMin Then
                MyxTime = 1
            Else
                MyxTime = MyxTime + 1
            End If
        End If
    End Function

#Region "Dll Registration"
    ''' <summary>
    ''' Lists the names of files in the program folder whose FileSystemObject Type text, compared in
    ''' upper case, is "APPLICATION EXTENSION" or "ACTIVEX CONTROL". The names are joined with
    ''' commas and then split back into the returned String array.
    ''' </summary>
    Public Function JK_GetDllList() As String()
        On Error Resume Next
        Dim oFile As IWshRuntimeLibrary.File
        Dim strDllList As String = String.Empty
        Dim strpath As String()
        Dim oFSO As New IWshRuntimeLibrary.FileSystemObject
        For Each oFile In oFSO.GetFolder(My.Application.Info.DirectoryPath).Files
            If UCase(oFile.Type) = "APPLICATION EXTENSION" Or UCase(oFile.Type) = "ACTIVEX CONTROL" Then
                If strDllList = "" Then
                    strDllList = oFile.Name
                Else
                    strDllList = strDllList & "," & oFile.Name
                End If
            End If
        Next
        strpath = Split(strDllList, ",")
        JK_GetDllList = CType(VB6.CopyArray(strpath), String())
    End Function
    ''' <summary>
    ''' Registers one file with regsvr32, but only if .NET 4 was detected. Otherwise it shows a
    ''' warning and returns. The result is Nothing on both paths.
    ''' </summary>
    Public Function JK_DllRegistration(DllName As String, WAreaAppPath As String, RegasmPath As String, Regsvr32Path As String, RegasmPath4 As String, hasNet4 As Boolean)
        If Not hasNet4 Then
            MsgBox("Dot Net Version 4.0 Not Installed.", vbExclamation)
            Return Nothing
        End If
        Dim jk = GetOSMajorVersion()
        ' Code for register the dll's
        Dim path As String = String.Format("{0}\{1}", WAreaAppPath, DllName)
        ' /s suppresses regsvr32's own message boxes, and the hidden window keeps the console out
        ' of view. The path is quoted so that folders with spaces stay a single argument. Shell
        ' starts the process and returns without waiting, so registration may still be running
        ' when this method returns.
        Shell(String.Format("{0} /s ""{1}""", Regsvr32Path, path), AppWinStyle.Hide)
        Return Nothing
    End Function
    ''' <summary>
    ''' Registers each library in the program folder that ValidateRegistration accepts. It then runs
    ''' regsvr32 on four fixed file names from the WAreaAppPath folder. The tool paths and the .NET
    ''' 4 check are worked out once and passed into every JK_DllRegistration call.
    ''' </summary>
    Public Function JK_PerformRegDll()
        Dim LaststrArr As Object
        Dim JKstrArr As String() = JK_GetDllList()
        Dim JKRegasmPath = GetRegasmPath()
        Dim JKRegasmPath4 = GetRegasmPath4()
        Dim jkrsvr32path = GetRegsvr32Path()
        ' Checked once before the loop. When it is False, JK_DllRegistration shows its warning
        ' once for each accepted file instead of registering that file.
        Dim hasInstalledNet4 As Boolean = Class1.JK_detectAcceptCheck("4.0")
        For Each orgfilename As String In JKstrArr
            If ValidateRegistration(orgfilename) Then
                JK_DllRegistration(orgfilename, My.Application.Info.DirectoryPath, JKRegasmPath, jkrsvr32path, JKRegasmPath4, hasInstalledNet4)
            End If
        Next
        ' These four are passed to regsvr32 without the .NET check and without the load test used
        ' for the folder list.
        LaststrArr = {"JKZipLibrary.dll", "EmpService.dll", "datenr.dll", "Ionic.Zip.dll"}
        For Each orgfilename As String In LaststrArr
            Shell(String.Format("{0} /s ""{1}\{2}""", jkrsvr32path, WAreaAppPath, orgfilename), AppWinStyle.Hide)
        Next
        Return Nothing
    End Function
    Private Function GetOSMajorVersion() As Integer
        Return Environment.OSVersion.Version.Major
    End Function
    ''' <summary>
    ''' Asks WMI for Win32_OperatingSystem.BuildNumber and returns the first instance's value as
    ''' text. Any exception, or an empty result, gives "Unknown".
    ''' </summary>
    Private Function GetOSBuildNumber() As String
        Try
            ' Use WMI query to get the OS build number
            Using searcher As New Management.ManagementObjectSearcher("SELECT BuildNumber FROM Win32_OperatingSystem")
                For Each os As Management.ManagementObject In searcher.Get()
                    Return os("BuildNumber").ToString()
                Next
            End Using
        Catch ex As Exception
            Return "Unknown"
        End Try

        Return "Unknown"
    End Function
#End Region

#Region "GetRegasmPath() Function to return the correct RegasmPath"
    ''' <summary>
    ''' Builds the RegAsm path under the v2.0.50727 framework folder of %windir%. The .exe extension
    ''' is left off, and the file's existence is not checked.
    ''' </summary>
    Public Function GetRegasmPath() As String
        Dim result As String = String.Empty
        Dim WindowsPath As String = String.Empty
        WindowsPath = Environ("windir")
        ' for all OS's
        result = WindowsPath & "\Microsoft.NET\Framework\v2.0.50727\RegAsm"
        Return result
    End Function

    ''' <summary>
    ''' Same as GetRegasmPath, but for the v4.0.30319 framework folder.
    ''' </summary>
    Public Function GetRegasmPath4() As String
        Dim result As String = String.Empty
        Dim WindowsPath As String = String.Empty
        WindowsPath = Environ("windir")
        ' for all OS's
        result = WindowsPath & "\Microsoft.NET\Framework\v4.0.30319\RegAsm"
        Return result
    End Function
#End Region
#Region "GetRegsvr32Path() Function to return the correct PMS_Regsvr32Path"
    ''' <summary>
    ''' Prefers the SysWoW64 copy of regsvr32 when regsvr32.exe exists there; on 64-bit Windows that
    ''' is the 32-bit tool that registers 32-bit COM libraries. Otherwise it uses the system32 copy.
    ''' The path is returned without .exe, and Shell adds that when starting the program.
    ''' </summary>
    Public Function GetRegsvr32Path() As String
        Dim result As String = String.Empty
        Dim WindowsPath As String = String.Empty
        WindowsPath = Environ("windir")
        result = WindowsPath & "\SysWoW64\regsvr32"
        If IO.File.Exists(result & ".exe") Then
            result = WindowsPath & "\SysWoW64\regsvr32"
        Else
            result = WindowsPath & "\system32\regsvr32"
        End If
        Return result
    End Function
#End Region
#Region "Validate Registration"
    ''' <summary>
    ''' The result is True only when LoadLibrary loads the file from the WAreaAppPath folder and
    ''' returns a positive handle. Errors in this routine are passed over by On Error Resume Next,
    ''' so the result stays False if the load cannot be attempted.
    ''' </summary>
    Public Function ValidateRegistration(fLname As String)
        On Error Resume Next
        Dim fHandle As Long
        Dim IsReg As Boolean = False
        Dim len4Ext As Boolean = False
        If String.Compare(".dll", fLname.Substring(fLname.LastIndexOf("."), 4), True) <> 0 Then
            len4Ext = True
        ElseIf String.Compare(".DLL", fLname.Substring(fLname.LastIndexOf("."), 4), True) <> 0 Then
            len4Ext = True
        ElseIf String.Compare(".ocx", fLname.Substring(fLname.LastIndexOf("."), 4), True) <> 0 Then
            len4Ext = True
        ElseIf String.Compare(".OCX", fLname.Substring(fLname.LastIndexOf("."), 4), True) <> 0 Then
            len4Ext = True
        End If
        If len4Ext Then
            fHandle = LoadLibrary(WAreaAppPath & "\" & fLname)
            ' The handle is freed straight away, so the check does not leave the library loaded in
            ' this process.
            If fHandle > 0 Then
                FreeLibrary(fHandle)
            End If
            IsReg = (fHandle > 0)
        End If
        Return IsReg
ErrorHand:
        MsgBox(Err.Description, vbInformation)
        Resume Next
    End Function
#End Region

#Region "Printer Load Functions"

    ''' <summary>
    ''' Maps a requested printer name to an installed one. The request is trimmed and compared
    ''' ignoring case; if nothing matches, the first installed printer is used. For example, " front
    ''' desk " with installed {"Label", "Front Desk"} gives "Front Desk", and "Missing" gives
    ''' "Label". Returns empty text when enumeration times out, finds nothing, or throws.
    ''' </summary>
    Private Function JK_GetUsablePrinterName(ByVal preferredName As String) As String
        Dim requested As String = (If(preferredName, String.Empty)).Trim()

        Try
            Dim timedOut As Boolean = False
            ' Enumeration is limited to 3000 ms, so a stalled print spooler cannot hang the
            ' caller.
            Dim printerNames As List(Of String) = JK_GetInstalledPrinterNamesWithTimeout(3000, timedOut)
            If timedOut OrElse printerNames.Count = 0 Then
                Return String.Empty
            End If

            For Each printerName As String In printerNames
                If requested.Length > 0 AndAlso String.Equals(printerName, requested, StringComparison.OrdinalIgnoreCase) Then
                    Return printerName
                End If
            Next

            ' A blank request skips the match loop and also ends up here with the first installed
            ' printer.
            Return printerNames(0)
        Catch
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' Returns the trimmed, non-blank names of installed printers, or an empty list if the work
    ''' does not finish within timeoutMilliseconds. timedOut is True only in the expired-wait case.
    ''' </summary>
    Private Function JK_GetInstalledPrinterNamesWithTimeout(ByVal timeoutMilliseconds As Integer, ByRef timedOut As Boolean) As List(Of String)
        timedOut = False

        Try
            ' The enumeration runs on a thread-pool task, so Wait can give up after the timeout
            ' while the task keeps running in the background.
            Dim enumerationTask As System.Threading.Tasks.Task(Of List(Of String)) = System.Threading.Tasks.Task.Factory.StartNew(CType(
                Function() As List(Of String)
                    Dim values As New List(Of String)()
                    For Each printerName As String In System.Drawing.Printing.PrinterSettings.InstalledPrinters
                        ' Blank names are dropped, so every name in a returned list is non-empty.
                        ' Callers rely on this when they compare against possibly empty saved
                        ' names.
                        Dim cleanedName As String = (If(printerName, String.Empty)).Trim()
                        If cleanedName.Length > 0 Then
                            values.Add(cleanedName)
                        End If
                    Next
                    Return values
                End Function, System.Func(Of List(Of String))))

            ' If the task faults, Wait throws and control goes to the empty Catch. The result is
            ' then an empty list with timedOut still False.
            If enumerationTask.Wait(timeoutMilliseconds) Then
                Return enumerationTask.Result
            End If

            ' Reached only after the wait has expired without the task finishing.
            timedOut = True
        Catch
        End Try

        Return New List(Of String)()
    End Function

    ''' <summary>
    ''' windows is -1 for the Windows printer, which is what CShort gives for a checked box. Any
    ''' other value selects the DOS printer value name.
    ''' </summary>
    Private Function JK_GetLastPrinterSettingName(ByVal windows As Short) As String
        If windows = -1 Then
            Return "LASTWINDOWSPRINTER"
        End If

        Return "LASTDOSPRINTER"
    End Function

    ''' <summary>
    ''' Reads the printer last saved by JK_SaveLastSelectedPrinter from the Visual Basic settings
    ''' store under PMS\Startup. Returns trimmed text, or empty if the value is absent or reading it
    ''' fails.
    ''' </summary>
    Public Function JK_GetLastSelectedPrinter(ByVal windows As Short) As String
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' USEFULL FOR SAVE FROM APP AND GET THIS PRINTER AFTER APP OPEN
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Try
            Return (GetSetting("PMS", "Startup", JK_GetLastPrinterSettingName(windows), String.Empty)).Trim()
        Catch
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' Saves the chosen printer for the same windows kind. A blank name is ignored, so it cannot
    ''' erase an earlier choice. Write errors are swallowed.
    ''' </summary>
    Public Sub JK_SaveLastSelectedPrinter(ByVal windows As Short, ByVal printerName As String)
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' USEFULL FOR SAVE FROM APP AND GET THIS PRINTER AFTER APP OpenS
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Dim selectedPrinterName As String = (If(printerName, String.Empty)).Trim()
        If selectedPrinterName.Length = 0 Then
            Return
        End If

        Try
            SaveSetting("PMS", "Startup", JK_GetLastPrinterSettingName(windows), selectedPrinterName)
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Valid destination codes are 1 to 7 inclusive.
    ''' </summary>
    Private Function JK_IsValidPrintDestination(ByVal destination As Short) As Boolean
        Return destination >= 1 AndAlso destination <= 7
    End Function

    ''' <summary>
    ''' Parses the saved "configured|selected" pair and returns the selected code, or 0 when nothing
    ''' usable is stored. For example, with "2|5" saved, configured 2 gives 5 and configured 3 gives
    ''' 0. With "2|9" saved, the result is 0 because 9 is out of range.
    ''' </summary>
    Public Function JK_GetLastSuccessfulPrintDestination(ByVal configuredPrintDestination As Short) As Short
        Try
            Dim savedValue As String = (GetSetting("PMS", "Startup", JK_LastPrintDestinationSettingName, String.Empty)).Trim()
            Dim parts As String() = savedValue.Split(New Char() {"|"c})

            If parts.Length <> 2 Then
                Return 0
            End If

            Dim savedConfiguredDestination As Short = 0
            Dim savedSelectedDestination As Short = 0

            If Not Short.TryParse(parts(0).Trim(), savedConfiguredDestination) Then
                Return 0
            End If

            If Not Short.TryParse(parts(1).Trim(), savedSelectedDestination) Then
                Return 0
            End If

            If Not JK_IsValidPrintDestination(savedSelectedDestination) Then
                Return 0
            End If

            ' The saved configured code is compared only when the caller's configured code is
            ' itself valid. With "2|5" saved and configured 0, the result is 5.
            If JK_IsValidPrintDestination(configuredPrintDestination) AndAlso savedConfiguredDestination <> configuredPrintDestination Then
                Return 0
            End If

            Return savedSelectedDestination
        Catch
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Stores the pair for selectedPrintDestination, rejecting codes outside 1 to 7. Returns True
    ''' only when reading the value back gives the same selection.
    ''' </summary>
    Public Function JK_SaveLastSuccessfulPrintDestination(ByVal configuredPrintDestination As Short, ByVal selectedPrintDestination As Short) As Boolean
        If Not JK_IsValidPrintDestination(selectedPrintDestination) Then
            Return False
        End If

        Try
            Dim savedValue As String = configuredPrintDestination.ToString() & "|" & selectedPrintDestination.ToString()
            SaveSetting("PMS", "Startup", JK_LastPrintDestinationSettingName, savedValue)
            ' The read-back goes through the getter, so True means the settings store now holds a
            ' pair the getter accepts for this configured value.
            Return JK_GetLastSuccessfulPrintDestination(configuredPrintDestination) = selectedPrintDestination
        Catch
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Fills the combo with installed printers and picks the one to show. The order of preference
    ''' is the printer configured in Parameter2, then the last user selection, then the system
    ''' default, then the first installed printer. The chosen name also becomes
    ''' jkPrinterSetting.PrinterName, and seeds DefPrinterName if that is blank. Each step is logged
    ''' through the dialog with a numbered step code.
    ''' </summary>
    Public Sub JK_LoadPrinter(ByRef rControl As System.Windows.Forms.ComboBox, ByVal PrintDialog As PrintDialog)
        ' Return the printer name to Combo1
        Dim strPrinter As String
        Dim printerNames As List(Of String) = Nothing
        Dim printerEnumerationTimedOut As Boolean = False
        Dim configuredPrinterName As String
        Dim savedPrinterName As String
        Dim selectedPrinterName As String
        Dim Ctr As Integer
        ' The dialog's PrinterListLoading stays True for the whole load and is reset in Finally on
        ' every path, including failures.
        PrintDialog.PrinterListLoading = True
        Try
            PrintDialog.LogSaleModifyPrintDialogStep("900", "JK_LoadPrinter entered; START InstalledPrinters enumeration", "JK_LoadPrinter")
            rControl.Items.Clear()
            ' A timeout does not stop the load. The empty list leaves the combo empty, and the
            ' selection steps below find nothing.
            printerNames = JK_GetInstalledPrinterNamesWithTimeout(3000, printerEnumerationTimedOut)
            If printerEnumerationTimedOut Then
                PrintDialog.LogSaleModifyPrintDialogStep("997", "InstalledPrinters enumeration timed out after 3000 ms; continuing without blocking dialog", "JK_LoadPrinter")
            End If
            Ctr = 0
            For Each strPrinter In printerNames
                Ctr += 1
                PrintDialog.LogSaleModifyPrintDialogStep("901", "Printer loop item=" & Ctr.ToString() & "; name=" & strPrinter, "JK_LoadPrinter")
                rControl.Items.Add(strPrinter)
            Next
            PrintDialog.LogSaleModifyPrintDialogStep("902", "END InstalledPrinters enumeration; count=" & Ctr.ToString(), "JK_LoadPrinter")

            ' CShort(True) is -1 in Visual Basic, so a checked Option14 reads the Windows printer
            ' setting. Unchecked (0) reads the DOS one.
            selectedPrinterName = JK_GetLastSelectedPrinter(CShort(PrintDialog.Option14.Checked))
            PrintDialog.LogSaleModifyPrintDialogStep("909", "Last user-selected printer=" & selectedPrinterName, "JK_LoadPrinter")
            PrintDialog.LogSaleModifyPrintDialogStep("910", "START SetDOSnWinPrinter database query", "JK_LoadPrinter")
            ' SetDOSnWinPrinter returns Nothing when there is no PRINTERSETTING row, and
            ' Convert.ToString turns that into empty text. Empty text matches no installed name,
            ' because blank names were filtered out.
            configuredPrinterName = Convert.ToString(SetDOSnWinPrinter(CShort(PrintDialog.Option14.Checked), "")).Trim()
            PrintDialog.LogSaleModifyPrintDialogStep("911", "END SetDOSnWinPrinter database query; saved=" & configuredPrinterName, "JK_LoadPrinter")

            PrintDialog.LogSaleModifyPrintDialogStep("920", "START selecting saved printer from bounded result", "JK_LoadPrinter")
            savedPrinterName = String.Empty
            ' All matches ignore case but keep the installed spelling. A configured "front desk"
            ' selects the installed "Front Desk".
            For Each strPrinter In printerNames
                If String.Equals(strPrinter, configuredPrinterName, StringComparison.OrdinalIgnoreCase) Then
                    savedPrinterName = strPrinter
                    Exit For
                End If
            Next
            If savedPrinterName.Length = 0 Then
                For Each strPrinter In printerNames
                    If String.Equals(strPrinter, selectedPrinterName, StringComparison.OrdinalIgnoreCase) Then
                        savedPrinterName = strPrinter
                        Exit For
                    End If
                Next
            End If
            If savedPrinterName.Length = 0 Then
                Dim defaultPrinterName As String = String.Empty
                Try
                    ' A new PrinterSettings object names the system default printer. If reading it
                    ' throws, the name stays blank and this step matches nothing.
                    defaultPrinterName = New Drawing.Printing.PrinterSettings().PrinterName
                Catch
                End Try
                For Each strPrinter In printerNames
                    If String.Equals(strPrinter, defaultPrinterName, StringComparison.OrdinalIgnoreCase) Then
                        savedPrinterName = strPrinter
                        Exit For
                    End If
                Next
            End If
            If savedPrinterName.Length = 0 AndAlso printerNames.Count > 0 Then
                savedPrinterName = printerNames(0)
            End If

            ' With no printers at all, the combo text becomes blank and jkPrinterSetting keeps its
            ' previous printer.
            rControl.Text = savedPrinterName
            If savedPrinterName.Length > 0 Then
                ' Here DefPrinterName is only filled when blank; an existing value is not
                ' replaced.
                If DefPrinterName.Trim().Length = 0 Then
                    DefPrinterName = savedPrinterName
                End If
                jkPrinterSetting.PrinterName = savedPrinterName
            End If
            PrintDialog.LogSaleModifyPrintDialogStep("921", "END bounded printer selection; selected=" & rControl.Text, "JK_LoadPrinter")
        Catch ex As Exception
            ' Any exception is logged as step 998 and swallowed, so the dialog can still open with
            ' whatever was loaded so far.
            PrintDialog.LogSaleModifyPrintDialogStep("998", "FAILED safely: " & ex.ToString(), "JK_LoadPrinter")
        Finally
            PrintDialog.PrinterListLoading = False
        End Try
    End Sub

    ''' <summary>
    ''' Points jkPrinterSetting at the installed printer matching DeviceName, or at the first
    ''' installed printer. When none can be resolved, PrinterName is set to empty text. A resolved
    ''' name also blanks DefPrinterName, so the next JK_SetTempPrinter or JK_LoadPrinter call seeds
    ''' it again.
    ''' </summary>
    Public Sub JK_SetDefaultAsPrinter(ByVal DeviceName As String)
        On Error Resume Next
        ' Get The Default Printer Setting and change it
        Dim selectedPrinterName As String = JK_GetUsablePrinterName(DeviceName)

        If selectedPrinterName.Length > 0 Then
            DefPrinterName = String.Empty
        End If
        jkPrinterSetting.PrinterName = selectedPrinterName
    End Sub

    ''' <summary>
    ''' Switches jkPrinterSetting to DeviceName for now and keeps DefPrinterName as the fallback.
    ''' For example, with DefPrinterName blank and "Label" resolved, both become "Label". If a later
    ''' call resolves nothing (say, the enumeration timed out), PrinterName falls back to "Label".
    ''' </summary>
    Public Sub JK_SetTempPrinter(ByVal DeviceName As String)
        On Error Resume Next
        ' Get The Default Printer Setting and change it
        Dim selectedPrinterName As String = JK_GetUsablePrinterName(DeviceName)

        If DefPrinterName.Trim().Length = 0 AndAlso selectedPrinterName.Length > 0 Then
            DefPrinterName = selectedPrinterName
        End If

        If selectedPrinterName.Length = 0 Then
            selectedPrinterName = DefPrinterName
        End If

        jkPrinterSetting.PrinterName = selectedPrinterName
    End Sub
    ''' <summary>
    ''' Reads or writes the printer stored in the Parameter2 PRINTERSETTING row whose FieldValue1 is
    ''' 1. FiledValue2 holds the Windows printer (windows = -1) and FiledUsedName the DOS one. Read
    ''' mode returns the stored value, or Nothing when the row is missing; save mode returns
    ''' Nothing.
    ''' </summary>
    Public Function SetDOSnWinPrinter(ByVal windows As Short, Optional ByVal PrinterName As String = "", Optional ByVal save As Boolean = False)
        On Error Resume Next
        Dim MyRec As New ADODB.Recordset, MyCount As Integer
        Dim selectedPrinterName As String = String.Empty
        If save Then
            ' Save mode stores a resolved installed name, not the raw argument. A name that is not
            ' installed is replaced by the first installed printer, and when no printer can be
            ' listed nothing is written.
            selectedPrinterName = JK_GetUsablePrinterName(PrinterName)
            If selectedPrinterName.Length = 0 Then
                Exit Function
            End If
        End If

        If Not save Then   ' GET PRINITER NAME FROM DB
            ' FieldName1 is trimmed and upper-cased, and FieldValue1 passed through VAL, so
            ' spacing, letter case or a numeric-text value in those fields does not prevent the
            ' match.
            MyRec.Open("select * from Parameter2 where ltrim(rtrim(ucase(FieldName1)))='PRINTERSETTING' AND VAL(FieldValue1)=1", pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
            MyCount = Val(CStr(MyRec.RecordCount))
            If MyCount > 0 Then
                If windows = -1 Then
                    SetDOSnWinPrinter = MyRec.Fields("FiledValue2").Value
                Else
                    SetDOSnWinPrinter = MyRec.Fields("FiledUsedName").Value
                End If
            End If
            MyRec.Close()
        Else  ' SET PRINITER NAME INTO DB
            MyRec.Open("select * from Parameter2 where ltrim(rtrim(ucase(FieldName1)))='PRINTERSETTING' AND VAL(FieldValue1)=1", pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
            ' The count only decides between UPDATE and INSERT. The recordset is closed before
            ' either statement runs.
            MyCount = Val(CStr(MyRec.RecordCount))
            If MyRec.State <> 0 Then
                MyRec.Close()
            End If
            ' Single quotes are doubled, so a name that contains an apostrophe stays inside the
            ' SQL string literal.
            Dim sanitizedPrinterName As String = selectedPrinterName.Replace("'", "''")
            Dim targetColumn As String = If(windows = -1, "FiledValue2", "FiledUsedName")

            If MyCount > 0 Then
                pms.G_Con.Execute("UPDATE Parameter2 SET " & targetColumn & "='" & sanitizedPrinterName & "' WHERE ltrim(rtrim(ucase(FieldName1)))='PRINTERSETTING' AND VAL(FieldValue1)=1")
            Else
                ' A new row sets only the chosen column. The other printer column stays empty
                ' until a save is done with the other windows value.
                pms.G_Con.Execute("INSERT INTO Parameter2(FieldName1,FieldValue1," & targetColumn & ") VALUES ('PRINTERSETTING',1,'" & sanitizedPrinterName & "')")
            End If
        End If

    End Function
#End Region

#Region "Language"

    ''' <summary>
    ''' Returns an empty string. asSetLanguageSetting calls it but then overwrites the value with
    ''' its own argument.
    ''' </summary>
    Public Function asGetLanguageSetting() As String
        On Error Resume Next
        Dim MyStr As String = String.Empty
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' Structure of Desc
        ' [language Number : language String]
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        asGetLanguageSetting = MyStr
    End Function

    ''' <summary>
    ''' Stores a language setting given as "number:font name" in the CurrentLanguage row of
    ''' parameter2, together with a TrueType file name. It returns sSetVal unchanged.
    ''' </summary>
    Public Function asSetLanguageSetting(ByRef TtfFileName, ByRef sSetVal) As String
        On Error Resume Next
        Dim MyStr As String = String.Empty
        Dim retStr As String = String.Empty
        MyStr = asGetLanguageSetting()
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' Structure of Desc
        ' [language Number : language String]
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        MyStr = sSetVal
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' Storing Into DataBase
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Dim MyLen As Short = 0, MyFN As String = String.Empty
        Dim MyFND As String = String.Empty
        MyFN = "MS Sans Serif"
        MyFND = "CurrentLanguage"
        Dim P_TTF As String = String.Empty
        ' An empty TtfFileName falls back to refsan.ttf.
        If TtfFileName <> "" Then
            P_TTF = TtfFileName
        Else
            P_TTF = "refsan.ttf"
        End If
        ' "2:Sample Font" splits into language number 2 and font "Sample Font". Without a colon,
        ' jk(1) fails, On Error Resume Next skips that line, and the font stays MS Sans Serif. An
        ' empty value keeps number 0 and that font.
        If MyStr <> "" Then
            Dim jk() As String
            jk = Split(MyStr, ":")
            MyLen = Val(jk(0))
            MyFN = jk(1)
        End If
        Dim SqlString As String = String.Empty
        ' The write goes through a separate connection opened from the shared connection string
        ' and closed at the end, rather than through pms.G_Con.
        Dim MyCon As New ADODB.Connection, MyRec As New ADODB.Recordset
        MyCon.ConnectionString = pms.G_Con.ConnectionString
        MyCon.Open()
        MyRec.Open("select * from parameter2 where FieldName1='" & MyFND & "'", MyCon, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        Dim MyCount As Short = 0
        MyCount = MyRec.RecordCount
        ' Updates the existing CurrentLanguage row, or inserts one. Font and file names have their
        ' single quotes doubled.
        If MyCount > 0 Then
            SqlString = "Update parameter2 set FieldValue1=" & MyLen & ", FiledValue2='" & Replace(MyFN, "'", "''") & "',FiledUsedName='" & Replace(P_TTF, "'", "''") & "' where FieldName1='" & MyFND & "'"
            MyCon.Execute(SqlString)
        Else
            ' The INSERT names no columns, so it depends on parameter2 having FieldName1,
            ' FieldValue1, FiledValue2 and FiledUsedName as its columns, in that order.
            SqlString = "Insert Into  parameter2 values('" & MyFND & "'," & MyLen & ",'" & Replace(MyFN, "'", "''") & "','" & Replace(P_TTF, "'", "''") & "')"
            MyCon.Execute(SqlString)
        End If
        MyCon.Close()
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' Storing Into DataBase
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        asSetLanguageSetting = MyStr
        Exit Function
ErrorHand:
        MsgBox(Err.Description, vbOKOnly)
        Resume Next
    End Function


    ''' <summary>
    ''' Applies the stored language font to any late-bound object that has a Font property. The
    ''' object is left unchanged when no CurrentLanguage row exists.
    ''' </summary>
    Public Sub asSetLanguageToObject(ByRef obj)
        On Error Resume Next
        ' The result is indexed as rows with named columns; length 0 means no matching row.
        Dim strLanguage = KbModCommonForAll.GetParameter2DataTable("FieldName1='CurrentLanguage'", False, 0, False)
        If strLanguage.Length > 0 Then
            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            ' Changing Font Style To Required On Given Object
            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            obj.Font = VB6.FontChangeName(obj.Font, strLanguage(0)("FiledValue2").ToString)
            obj.Font = VB6.FontChangeSize(obj.Font, 9)
        End If
        ' DoEvents lets pending window messages run, so the font change can be drawn before the
        ' caller continues.
        Application.DoEvents()
        Exit Sub

ErrorHand:
        MsgBox(Err.Description, vbOKOnly)
        Resume Next
    End Sub

    ''' <summary>
    ''' Returns the language number stored in FieldValue1 of the CurrentLanguage row, converted to
    ''' Short, or 0 when there is no row.
    ''' </summary>
    Public Function CheckLanguagePms() As Short
        Dim jkValue As Short = 0
        Dim strLanguage = KbModCommonForAll.GetParameter2DataTable("FieldName1='CurrentLanguage'", False, 0, False)
        If strLanguage.Length > 0 Then
            jkValue = strLanguage(0)("FieldValue1").ToString
        End If
        Return jkValue
    End Function
#End Region

#Region "DateTime"
    ''' <summary>
    ''' Checks a masked box by its Mask. A date mask is checked for day, month and financial-year
    ''' range. A time mask is checked for hour 1-12, minute and second 0-59, and AM/PM. On failure
    ''' it shows a message and moves focus back to the box. Every early Exit Function leaves the
    ''' result at its default False, because IsOK is copied to the result only at the end.
    ''' </summary>
    Public Function JK_ValidateDateTime(ByVal DateTimeMaskedTextBox As System.Windows.Forms.MaskedTextBox) As Boolean
        On Error Resume Next
        Dim MyNum As Short
        Dim md As String = String.Empty, mn As String = String.Empty
        Dim dt As Date = CDate(""), CurrentTime As Object = "", CurrentDate As Object = ""
        Dim IsOK As Boolean = True
        Dim MaskStr As String = String.Empty
        If TypeOf DateTimeMaskedTextBox Is System.Windows.Forms.MaskedTextBox Then
            MaskStr = DateTimeMaskedTextBox.Mask
        End If
        If DateTimeMaskedTextBox.Mask = "##/##/####" Then
            ' Characters 1-2 are the day and 4-5 the month, so text starting 31/04 passes both
            ' range checks. Whether that full date exists is left to IsDate in JK_MskDateValidate.
            MyNum = Left(DateTimeMaskedTextBox.Text, 2)
            If MyNum > 0 And MyNum <= 31 Then
            Else
                MsgBox("Please Enter Valid Date(Between 1-31).", vbInformation)
                DateTimeMaskedTextBox.Focus()
                IsOK = False
                Exit Function
            End If
            MyNum = Mid(DateTimeMaskedTextBox.Text, 4, 2)
            If MyNum > 0 And MyNum <= 12 Then
            Else
                MsgBox("Please Enter Valid Month(Between 1-12).", vbInformation)
                DateTimeMaskedTextBox.Focus()
                IsOK = False
                Exit Function
            End If

            ' Type 1 adds the Company financial-year range check after the IsDate test.
            If JK_MskDateValidate(DateTimeMaskedTextBox, 1) = False Then
                DateTimeMaskedTextBox.Focus()
                IsOK = False
            Else
                If JK_IsNullMskDate(DateTimeMaskedTextBox) <> True Then
                End If
            End If
        ElseIf DateTimeMaskedTextBox.Mask = "##:## >??" Or DateTimeMaskedTextBox.Mask = "##:##:## >??" Then
            ' A fully blank time exits here with the default False result.
            If DateTimeMaskedTextBox.Text = "  :  :     " Or DateTimeMaskedTextBox.Text = "  :     " Then
                Exit Function
            End If
            ' Val turns blanks into 0, so a missing hour fails the 1-12 range.
            MyNum = Val(Left(DateTimeMaskedTextBox.Text, 2))
            If MyNum > 0 And MyNum <= 12 Then
            Else
                MsgBox("Please Enter Valid Hour(Between 1-12).", vbInformation)
                DateTimeMaskedTextBox.Focus()
                IsOK = False
                Exit Function
            End If
            MyNum = Val(Mid(DateTimeMaskedTextBox.Text, 4, 2))
            If MyNum >= 0 And MyNum < 60 Then
            Else
                MsgBox("Please Enter Valid Minute(Between 0-59).", vbInformation)
                DateTimeMaskedTextBox.Focus()
                IsOK = False
                Exit Function
            End If
            ' For "09:30 PM" the hour is at 1-2, the minute at 4-5 and the meridian at 7-8. The
            ' ">" in the mask shows typed letters in upper case, so only "AM" and "PM" need to be
            ' matched.
            If DateTimeMaskedTextBox.Mask = "##:## >??" Then
                md = Trim(Mid(DateTimeMaskedTextBox.Text, 7, 2))
                If md = "AM" Or md = "PM" Then
                Else
                    MsgBox("Please Enter Valid Meridian(AM or PM).", vbInformation)
                    DateTimeMaskedTextBox.Focus()
                    IsOK = False
                End If
            ElseIf DateTimeMaskedTextBox.Mask = "##:##:## >??" Then
                ' With seconds, "09:30:15 AM" has the seconds at 7-8 and the meridian at 10-11.
                MyNum = Val(Mid(DateTimeMaskedTextBox.Text, 7, 2))
                If MyNum >= 0 And MyNum < 60 Then
                Else
                    MsgBox("Please Enter Valid Second(Between 0-59).", vbInformation)
                    DateTimeMaskedTextBox.Focus()
                    IsOK = False
                    Exit Function
                End If
                md = Trim(Mid(DateTimeMaskedTextBox.Text, 10, 2))
                If md = "AM" Or md = "PM" Then
                Else
                    MsgBox("Please Enter Valid Meridian(AM or PM).", vbInformation)
                    DateTimeMaskedTextBox.Focus()
                    IsOK = False
                End If
            End If
        End If
        JK_ValidateDateTime = IsOK
    End Function
    '==============================================
    'For Checking MASKED TEXT BOX Date Is Within Financial Year
    'This Function Check For Financial Year Rule In The Date field
    '==============================================
    Public Function JK_MskDateValidate(ByVal P_Msk As System.Windows.Forms.MaskedTextBox, Optional ByVal P_Type As Integer = 0) As Boolean
        ' The result starts as True, so a blank box passes. Only text that IsDate rejects, or
        ' (with P_Type 1) a date outside the Company year, makes it False.
        On Error Resume Next
        Dim fDate As Object, tDate As Object, MsgStr As String
        Dim oRec As New ADODB.Recordset, RecCo As Short
        JK_MskDateValidate = True
        If JK_IsNullMskDate(P_Msk) = True Then
            Exit Function
        End If
        If IsDate(P_Msk.Text) = False Then
            MsgBox("Not A Valid Date ???", vbInformation)
            JK_MskDateValidate = False
            Exit Function
        End If
        If P_Type = 1 Then
            ' Only the first Company row is read. A date equal to YearFrom or Yearto passes, since
            ' only strictly earlier or later dates fail.
            oRec.Open("Select * From Company", pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
            RecCo = oRec.RecordCount
            If RecCo > 0 Then
                ' The bounds become dd/MM/yyyy text and are compared with the typed date through
                ' late binding. This relies on the session reading that text day-first.
                fDate = Format(oRec.Fields("YearFrom").Value, "dd/MM/yyyy")
                tDate = Format(oRec.Fields("Yearto").Value, "dd/MM/yyyy")
                If CDate(P_Msk.Text) < fDate Or CDate(P_Msk.Text) > tDate Then
                    MsgBox("                  PLEASE !!!" & Chr(13) & "Date In Range of Financial Year.")
                    JK_MskDateValidate = False
                End If
            End If
            oRec.Close()
        End If
    End Function

    ''' <summary>
    ''' Detects an unfilled box by capturing the text an empty mask shows and comparing it with the
    ''' current text. P_Type 1 uses the "##:## &gt;??" time mask; other values use the "##/##/####"
    ''' date mask. The user's text is put back, but the box keeps the mask applied here in place of
    ''' its original one.
    ''' </summary>
    Public Function JK_IsNullMskDate(ByVal P_Msk As System.Windows.Forms.MaskedTextBox, Optional ByVal P_Type As Integer = 0) As Boolean
        On Error Resume Next
        Dim MyNulDate As Boolean = False
        Dim MskText As [String] = [String].Empty, MskNullText As [String] = [String].Empty
        If P_Type = 1 Then
            MskText = P_Msk.Text
            ' The mask is cleared before the text, so the empty text is accepted, then the mask is
            ' reapplied to produce its blank display.
            P_Msk.Mask = ""
            P_Msk.Text = ""
            P_Msk.Mask = "##:## >??"
            MskNullText = P_Msk.Text
            P_Msk.Text = MskText
            If MskText = MskNullText Then
                MyNulDate = True
            End If
        Else
            MskText = P_Msk.Text
            P_Msk.Mask = ""
            P_Msk.Text = ""
            P_Msk.Mask = "##/##/####"
            MskNullText = P_Msk.Text
            P_Msk.Text = MskText
            If MskText = MskNullText Then
                MyNulDate = True
            End If
        End If
        JK_IsNullMskDate = MyNulDate
    End Function

    ''' <summary>
    ''' Same blank test as JK_IsNullMskDate, with a third layout. P_Type 1 is the time mask, 2 the
    ''' full date mask, and any other value the "##/####" month-and-year mask. The box likewise
    ''' keeps the mask used here.
    ''' </summary>
    Public Function JK_IsNullDate(ByVal P_Msk As System.Windows.Forms.MaskedTextBox, Optional ByVal P_Type As Integer = 0) As Boolean
        On Error Resume Next
        Dim MyNulDate As Boolean = False
        Dim MskText As [String] = [String].Empty, MskNullText As [String] = [String].Empty
        If P_Type = 1 Then
            MskText = P_Msk.Text
            P_Msk.Mask = ""
            P_Msk.Text = ""
            P_Msk.Mask = "##:## >??"
            MskNullText = P_Msk.Text
            P_Msk.Text = MskText
            If MskText = MskNullText Then
                MyNulDate = True
            End If
        ElseIf P_Type = 2 Then
            MskText = P_Msk.Text
            P_Msk.Mask = ""
            P_Msk.Text = ""
            P_Msk.Mask = "##/##/####"
            MskNullText = P_Msk.Text
            P_Msk.Text = MskText
            If MskText = MskNullText Then
                MyNulDate = True
            End If
        Else
            MskText = P_Msk.Text
            P_Msk.Mask = ""
            P_Msk.Text = ""
            P_Msk.Mask = "##/####"
            MskNullText = P_Msk.Text
            P_Msk.Text = MskText
            If MskText = MskNullText Then
                MyNulDate = True
            End If
        End If
        JK_IsNullDate = MyNulDate
    End Function
#End Region

#Region "Common"

    ''' <summary>
    ''' Returns the IdleOutTime of the Operator row for the given user name as text, or an empty
    ''' string when there is no row or the value is Null.
    ''' </summary>
    Public Function JK_GetIdleLogOutTime(ByVal LoginOperator As String) As String
        On Error Resume Next
        JK_GetIdleLogOutTime = ""
        Dim JK_MyRec As New ADODB.Recordset
        JK_MyRec.Open("Select * from Operator where UserName = '" & Replace(LoginOperator, "'", "''") & "'", pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        If JK_MyRec.RecordCount > 0 Then
            If Not IsDBNull(JK_MyRec.Fields("IdleOutTime").Value) Then
                JK_GetIdleLogOutTime = JK_MyRec.Fields("IdleOutTime").Value
            End If
        End If
        JK_MyRec.Close()
    End Function

    ''' <summary>
    ''' Returns an empty string when the user name and password match an Operator row, and "Invalid
    ''' Password ???" otherwise. Single quotes in both inputs are doubled so they stay inside the
    ''' SQL literals.
    ''' </summary>
    Public Function JK_LoginAccept(ByVal UserName As String, ByVal Pwd As String) As String
        On Error Resume Next
        JK_LoginAccept = ""
        Dim JK_MyRec As New ADODB.Recordset
        JK_MyRec.Open("Select * from Operator where UserName = '" & Replace(UserName, "'", "''") & "' And password = '" & Replace(Pwd, "'", "''") & "'", pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        If JK_MyRec.RecordCount > 0 Then
            JK_LoginAccept = ""
        Else
            JK_LoginAccept = "Invalid Password ???"
        End If
        JK_MyRec.Close()
    End Function

#Region "Copy Records in table Field wise"
    ''' <summary>
    ''' Copies rows from chosen tables of another .accdb file into the same-named tables of pms.Db,
    ''' matching columns by name. It runs only when Module1.JK_CanRunServerDatabaseMaintenance
    ''' allows it. Each ticked table reports the number of rows it copied.
    ''' </summary>
    Public Function CopyRecordsFromTableFieldWise()
        If Not Module1.JK_CanRunServerDatabaseMaintenance("Copy Database Records", True) Then
            Return Nothing
        End If
        On Error Resume Next
        pms.Menu = -101
        Dim MyStrPath As String = String.Empty
        Dim MyNumTab As Integer
        Dim MyNumField, MyNumRecord As Integer
        Dim dbTableName As String = String.Empty, dbFieldname As String = String.Empty, tbname As String = String.Empty
        Dim dbFieldname1 As String
        Tableopen.CommonDialog1Open.Filter = "Access Files (*.accdb)|*.accdb"
        Tableopen.CommonDialog1Open.FilterIndex = 2
        Tableopen.CommonDialog1Open.InitialDirectory = WArea
        Tableopen.CommonDialog1Open.FileName = "*.accdb"
        Tableopen.CommonDialog1Open.ShowDialog()
        MyStrPath = Tableopen.CommonDialog1Open.FileName
        ' An empty name, or the "*.accdb" placeholder left unchanged, means the dialog was
        ' cancelled.
        If MyStrPath = "" Or UCase(MyStrPath) = UCase("*.accdb") Then Exit Function
        Dim i2 As Integer, NumRec As Integer, i3 As Integer, i As Integer
        Dim sgo As String
        Dim db2 As Microsoft.Office.Interop.Access.Dao.DBEngine
        db2 = New Microsoft.Office.Interop.Access.Dao.DBEngine
        Dim db1Record As Microsoft.Office.Interop.Access.Dao.Database
        Dim db1TableRecord As Microsoft.Office.Interop.Access.Dao.Recordset, db1TableRecord2 As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim TableName As String = String.Empty
        ' The chosen file is opened through DAO with the shared password pms.D_pwd.
        db1Record = db2.Workspaces(0).OpenDatabase(MyStrPath, False, False, ";pwd=" & pms.D_pwd)
        MyNumTab = db1Record.TableDefs.Count
        If Not MyNumTab <> 0 Then Exit Function
        MyNumTab = db1Record.TableDefs.Count
        Dim temp1 As String = String.Empty
        For i3 = 0 To MyNumTab - 1
            TableName = db1Record.TableDefs(i3).Name
            ' Skips the config table, Access system tables (MSys prefix) and a "Conversion Errors"
            ' table. The rest are offered as a comma list.
            If TableName <> "config" And UCase(Left(TableName, 4)) <> "MSYS" And UCase(TableName) <> "CONVERSION ERRORS" Then
                If temp1 = "" Then
                    temp1 = TableName
                Else
                    temp1 = temp1 & "," & TableName
                End If
            End If
        Next
        Sk_LoadCusparty(temp1, 1, "", "4000", "1", 1, pms.G_Con, 0, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, "Select The Range", "")
        ' An unchecked cbCheckReject is treated as cancel: the form closes and nothing is copied.
        If SK_FrmCusparty.cbCheckReject.CheckState = CheckState.Unchecked Then
            SK_FrmCusparty.Close()
            Exit Function
        End If
        For i2 = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
            ' Column 1 of the grid holds the tick (1) and column 2 the table name.
            If SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(i2, 1) = 1 Then

                ' i3 is reused as the copied-row counter for the current table.
                i3 = 0
                sgo = LTrim(RTrim(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(i2, 2)))
                NumRec = 0
                ' The source and target recordsets are opened on the same table name. The target
                ' is qualified with pms.fileName inside pms.Db.
                db1TableRecord = db1Record.OpenRecordset("select " & sgo & ".* from " & MyStrPath & "." & sgo, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                db1TableRecord2 = pms.Db.OpenRecordset("select " & sgo & ".* from " & pms.fileName & ".accdb." & sgo, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

                MyNumRecord = 0
                MyNumRecord = db1TableRecord.RecordCount()
                If (MyNumRecord > 0) Then
                    db1TableRecord.MoveFirst()
                    Do While Not db1TableRecord.EOF
                        Dim jkflag As Integer = 0
                        ' Each source field is copied into the target field of the same name. The
                        ' first match starts the new row with AddNew. Source fields with no
                        ' namesake are skipped, and target-only fields keep their defaults. Source
                        ' {A, B, C} into target {B, C, D} adds a row with B and C set.
                        For NumRec = 0 To db1TableRecord.Fields.Count - 1
                            dbFieldname = db1TableRecord.Fields(NumRec).Name()
                            For i = 0 To db1TableRecord2.Fields.Count - 1
                                dbFieldname1 = db1TableRecord2.Fields(i).Name()
                                If dbFieldname = dbFieldname1 Then
                                    If jkflag = 0 Then
                                        db1TableRecord2.AddNew()
                                        jkflag = 1
                                    End If
                                    db1TableRecord2.Fields(i).Value = db1TableRecord.Fields(NumRec).Value
                                    Exit For
                                End If
                            Next
                        Next
                        ' A row is saved and counted only if at least one field name matched.
                        If jkflag = 1 Then
                            i3 = i3 + 1
                            db1TableRecord2.Update(1, False)
                        End If
                        db1TableRecord.MoveNext()
                    Loop
                End If
                MsgBox("No. of Records Copied into " & sgo & " :- " & i3, MsgBoxStyle.Information)
            End If
        Next i2
        ' A grid with only its first row ends here, without the completion message.
        If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then
            Exit Function
        End If
        SK_FrmCusparty.Close()
        MsgBox("Copy  Of Records Completed", MsgBoxStyle.Information)
        Exit Function
ErrorHand:
        Select Case Err.Number
            Case 3022
                i3 = i3 - 1
                Resume Next
        End Select
        MsgBox(Err.Description & " " & Err.Number, vbInformation)
        Resume Next
    End Function
#End Region

    ''' <summary>
    ''' Stock of product pco before date cdtt. It starts from the prodstockopening quantity and adds
    ''' the year's receipts minus its issues up to the day before cdtt. Gname limits the figures to
    ''' one godown and BATCH_NO to a batch list. For example, opening 100, receipts 30 and 5, and
    ''' issues 12 give 123.
    ''' </summary>
    Function ReturnOpeningStock(ByVal pco As Long, ByVal cdtt As Date, ByVal Con As ADODB.Connection, Optional ByVal Gname As String = "", Optional ByVal BATCH_NO As String = "")
        On Error Resume Next
        Dim qrymain As String = String.Empty, qry1 As String = String.Empty, qry2 As String = String.Empty, qry3 As String = String.Empty, qry4 As String = String.Empty, qry5 As String = String.Empty, qry6 As String = String.Empty, qry7 As String = String.Empty, qry8 As String = String.Empty, qry9 As String = String.Empty, qry10 As String = String.Empty, qry11 As String = String.Empty, qry12 As String = String.Empty, qry13 As String = String.Empty
        Dim qry14 As String = String.Empty, qry15 As String = String.Empty, qry16 As String = String.Empty, qry17 As String = String.Empty, qry18 As String = String.Empty, qry19 As String = String.Empty, qry20 As String = String.Empty, qry21 As String = String.Empty
        Dim qru As String = String.Empty
        Dim apmsrec As New ADODB.Recordset
        Dim strcondition As String = String.Empty

        ' Quotes in the godown name are doubled, because it is placed inside quoted SQL literals.
        Gname = Replace(Gname, "'", "''")

        ' BATCH_NO goes into the IN list exactly as given, so callers pass items already written
        ' as SQL list values.
        If BATCH_NO <> "" Then
            strcondition = " AND BATCHNO IN (" & BATCH_NO & ") "
        Else
            strcondition = ""
        End If

        ' Movement is counted up to the day before cdtt, so transactions dated cdtt itself are
        ' excluded.
        Dim CurrentDate As Date = DateAdd(DateInterval.Day, -1, cdtt)
        Dim temprec1 As New ADODB.Recordset

        qru = "SELECT yearfrom, yearto,prefix From company"
        temprec1.Open(qru, Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

        ' ToDate, despite its name, is the day before the first Company row's YearFrom. It is the
        ' lower bound of the movement range.
        Dim ToDate As Date = DateAdd(DateInterval.Day, -1, CType(temprec1.Fields("yearfrom").Value, Date))
        temprec1.Close()
        If Gname = "" Then
            qru = "select sum(quantity+quantityfree) as temp from prodstockopening where pno1 = " & LTrim(Str(pco)) & strcondition
        Else
            qru = "select sum(quantity+quantityfree) as temp from prodstockopening where pno1 = " & LTrim(Str(pco)) & " And Godownname ='" & Gname & "'" & strcondition
        End If

        apmsrec.Open(qru, Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        Dim currentstock As Double = 0
        If IsDBNull(apmsrec.Fields("Temp").Value) Then
        Else
            currentstock = currentstock + apmsrec.Fields("Temp").Value
        End If
        apmsrec.Close()
        ' CurrentDate < ToDate holds exactly when cdtt is before YearFrom. The opening quantity is
        ' then returned alone.
        If CurrentDate < ToDate Then
            ReturnOpeningStock = currentstock
            Exit Function
        End If
        If Gname = "" Then
            ' Mid on the dates' text takes characters 4-5, 1-2 and 7-10. This turns dd/MM/yyyy
            ' text into the MM-dd-yyyy order of an Access # literal, and relies on the session
            ' formatting dates day-first. Type1 '1' rows add stock: purchase, credit, transfer in,
            ' surplus, replace in, release, challan, and returns of sales, transfers out and
            ' packs. Type1 '2' rows subtract stock: hold, sale, sample, transfer out, debit,
            ' returns of purchases and transfers in, breakage, shortage, replace out and pack.
            qry1 = "select '1' as Type1, sum(qtybilled+qtyfree+qtyrepl) as temp from purchasedetail inner join purchase on purchasedetail.sno = purchase.sno where purchase.sdate between #" & Mid(ToDate, 4, 2) & "-" & Mid(ToDate, 1, 2) & "-" & Mid(ToDate, 7, 4) & "# and #" & Mid(CurrentDate, 4, 2) & "-" & Mid(CurrentDate, 1, 2) & "-" & Mid(CurrentDate, 7, 4) & "# and purchasedetail.pno1 = " & RTrim(LTrim(Str(pco))) & strcondition
            qry2 = "select '1' as Type1, sum(quantity+quantityfree) as temp from creditdetail inner join credit on creditdetail.creditno = credit.creditno where credit.creditdate between #" & Mid(ToDate, 4, 2) & "-" & Mid(ToDate, 1, 2) & "-" & Mid(ToDate, 7, 4) & "# and #" & Mid(CurrentDate, 4, 2) & "-" & Mid(CurrentDate, 1, 2) & "-" & Mid(CurrentDate, 7, 4) & "# and (status='F' and creditdetail.pno1=" & RTrim(LTrim(Str(pco))) & ")" & strcondition
            qry3 = "select '1' as Type1, sum(qtybilled+qtyfree+qtyrepl) as temp from transferindetail inner join transferin on transferindetail.sno = transferin.sno where (sdate between #" & Mid(ToDate, 4, 2) & "-" & Mid(ToDate, 1, 2) & "-" & Mid(ToDate, 7, 4) & "# and #" & Mid(CurrentDate, 4, 2) & "-" & Mid(CurrentDate, 1, 2) & "-" & Mid(CurrentDate, 7, 4) & "# and postinginreport=true) and (pno1 = " & RTrim(LTrim(Str(pco))) & ")" & strcondition
            qry4 = "select '2' as Type1, sum(quantity+freequantity) as temp from holddetail inner join hold on holddetail.invno = hold.invno where invdate between #" & Mid(ToDate, 4, 2) & "-" & Mid(ToDate, 1, 2) & "-" & Mid(ToDate, 7, 4) & "# and #" & Mid(CurrentDate, 4, 2) & "-" & Mid(CurrentDate, 1, 2) & "-" & Mid(CurrentDate, 7, 4) & "# and pno1 = " & RTrim(LTrim(Str(pco))) & strcondition
            qry5 = "select '1' as Type1, sum(quantity+freequantity) as temp from surplusdetail inner join surplus on surplusdetail.invno = surplus.invno where invdate between #" & Mid(ToDate, 4, 2) & "-" & Mid(ToDate, 1, 2) & "-" & Mid(ToDate, 7, 4) & "# and #" & Mid(CurrentDate, 4, 2) & "-" & Mid(CurrentDate, 1, 2) & "-" & Mid(CurrentDate, 7, 4) & "# and pno1 = " & RTrim(LTrim(Str(pco))) & strcondition
            qry6 = "select '2' as Type1,sum(quantity+freequantity+repqty) as temp from saledetail inner join sale on saledetail.invno = sale.invno where sale.invdate between #" & Mid(ToDate, 4, 2) & "-" & Mid(ToDate, 1, 2) & "-" & Mid(ToDate, 7, 4) & "# and #" & Mid(CurrentDate, 4, 2) & "-" & Mid(CurrentDate, 1, 2) & "-" & Mid(CurrentDate, 7, 4) & "# and saledetail.pno1 = " & RTrim(LTrim(Str(pco))) & strcondition
            qry7 = "select '2' as Type1, sum(quantity+freequantity+repqty) as temp from sampledetail inner join sample on sampledetail.invno = sample.invno where (invdate between #" & Mid(ToDate, 4, 2) & "-" & Mid(ToDate, 1, 2) & "-" & Mid(ToDate, 7, 4) & "# and #" & Mid(CurrentDate, 4, 2) & "-" & Mid(CurrentDate, 1, 2) & "-" & Mid(CurrentDate, 7, 4) & "# and postinginreport=true) and (pno1 = " & RTrim(LTrim(Str(pco))) & ")" & strcondition
            qry8 = "select '2' as Type1, sum(quantity+freequantity+repqty) as temp from transferoutdetail inner join transferout on transferoutdetail.invno = transferout.invno where invdate between #" & Mid(ToDate, 4, 2) & "-" & Mid(ToDate, 1, 2) & "-" & Mid(ToDate, 7, 4) & "# and #" & Mid(CurrentDate, 4, 2) & "-" & Mid(CurrentDate, 1, 2) & "-" & Mid(CurrentDate, 7, 4) & "# and postinginreport=true and (pno1 = " & RTrim(LTrim(Str(pco))) & ")" & strcondition
            qry9 = "select '2' as Type1, sum(quantity+quantityfree) as temp from debitdetail inner join debit on debitdetail.creditno = debit.creditno where creditdate between #" & Mid(ToDate, 4, 2) & "-" & Mid(ToDate, 1, 2) & "-" & Mid(ToDate, 7, 4) & "# and #" & Mid(CurrentDate, 4, 2) & "-" & Mid(CurrentDate, 1, 2) & "-" & Mid(CurrentDate, 7, 4) & "# and (status='F' and pno1=" & RTrim(LTrim(Str(pco))) & ")" & strcondition
            qry10 = "select '2' as Type1, sum(quantity+quantityfree) as temp from purreturndetail where (creditno in (select purchase.sno from purchase where sdate between #" & Mid(ToDate, 4, 2) & "-" & Mid(ToDate, 1, 2) & "-" & Mid(ToDate, 7, 4) & "# and #" & Mid(CurrentDate, 4, 2) & "-" & Mid(CurrentDate, 1, 2) & "-" & Mid(CurrentDate, 7, 4) & "#) and (status='F' and pno1=" & RTrim(LTrim(Str(pco))) & "))" & strcondition
            qry11 = "select '2' as Type1, sum(quantity+quantityfree) as temp from tinreturndetail where (creditno in (select transferin.sno from transferin where sdate between #" & Mid(ToDate, 4, 2) & "-" & Mid(ToDate, 1, 2) & "-" & Mid(ToDate, 7, 4) & "# and #" & Mid(CurrentDate, 4, 2) & "-" & Mid(CurrentDate, 1, 2) & "-" & Mid(CurrentDate, 7, 4) & "#) and (status='F' and pno1=" & RTrim(LTrim(Str(pco))) & "))" & strcondition
            qry12 = "select '2' as Type1, sum(quantity+freequantity) as temp from breakagedetail inner join breakage on breakagedetail.invno = breakage.invno where invdate between #" & Mid(ToDate, 4, 2) & "-" & Mid(ToDate, 1, 2) & "-" & Mid(ToDate, 7, 4) & "# and #" & Mid(CurrentDate, 4, 2) & "-" & Mid(CurrentDate, 1, 2) & "-" & Mid(CurrentDate, 7, 4) & "# and pno1 = " & RTrim(LTrim(Str(pco))) & strcondition
            qry13 = "select '2' as Type1, sum(quantity+freequantity) as temp from shortagedetail inner join shortage on shortagedetail.invno = shortage.invno  where ((invdate between #" & Mid(ToDate, 4, 2) & "-" & Mid(ToDate, 1, 2) & "-" & Mid(ToDate, 7, 4) & "# and #" & Mid(CurrentDate, 4, 2) & "-" & Mid(CurrentDate, 1, 2) & "-" & Mid(CurrentDate, 7, 4) & "#) and pno1 = " & RTrim(LTrim(Str(pco))) & ")" & strcondition
            qry14 = "select '1' as Type1,sum(quantity+quantityfree) as temp from replaceindetail inner join replacein on replaceindetail.creditno=replacein.creditno where creditdate between #" & Mid(ToDate, 4, 2) & "-" & Mid(ToDate, 1, 2) & "-" & Mid(ToDate, 7, 4) & "# and #" & Mid(CurrentDate, 4, 2) & "-" & Mid(CurrentDate, 1, 2) & "-" & Mid(CurrentDate, 7, 4) & "# and (status='F' and pno1=" & RTrim(LTrim(Str(pco))) & ")" & strcondition
            qry15 = "select '2' as Type1, sum(quantity+freequantity) as temp from replaceoutdetail inner join replaceout on replaceoutdetail.invno = replaceout.invno where invdate between #" & Mid(ToDate, 4, 2) & "-" & Mid(ToDate, 1, 2) & "-" & Mid(ToDate, 7, 4) & "# and #" & Mid(CurrentDate, 4, 2) & "-" & Mid(CurrentDate, 1, 2) & "-" & Mid(CurrentDate, 7, 4) & "# and pno1 = " & RTrim(LTrim(Str(pco))) & strcondition
            qry16 = "select '1' as Type1, sum(quantity+freequantity) as temp from releasedetail inner join release on releasedetail.invno=release.invno where invdate between #" & Mid(ToDate, 4, 2) & "-" & Mid(ToDate, 1, 2) & "-" & Mid(ToDate, 7, 4) & "# and #" & Mid(CurrentDate, 4, 2) & "-" & Mid(CurrentDate, 1, 2) & "-" & Mid(CurrentDate, 7, 4) & "# and pno1 = " & RTrim(LTrim(Str(pco))) & strcondition

            qry17 = "select '2' as Type1, sum(quantity+freequantity+repqty-convqty) as temp from packdetail inner join pack on packdetail.invno = pack.invno where invdate between #" & Mid(ToDate, 4, 2) & "-" & Mid(ToDate, 1, 2) & "-" & Mid(ToDate, 7, 4) & "# and #" & Mid(CurrentDate, 4, 2) & "-" & Mid(CurrentDate, 1, 2) & "-" & Mid(CurrentDate, 7, 4) & "# and pno1 = " & RTrim(LTrim(Str(pco))) & strcondition

            qry18 = "select '1' as Type1,sum((qtybilled+qtyfree)-convqty) as temp from challandetail inner join challan on challandetail.sno = challan.sno where sdate between #" & Mid(ToDate, 4, 2) & "-" & Mid(ToDate, 1, 2) & "-" & Mid(ToDate, 7, 4) & "# and #" & Mid(CurrentDate, 4, 2) & "-" & Mid(CurrentDate, 1, 2) & "-" & Mid(CurrentDate, 7, 4) & "# and pno1 = " & RTrim(LTrim(Str(pco))) & strcondition

            qry19 = "select '1' as Type1, sum(quantity+quantityfree) as temp from salesreturndetail where (creditno in (select sale.invno from sale where invdate between #" & Mid(ToDate, 4, 2) & "-" & Mid(ToDate, 1, 2) & "-" & Mid(ToDate, 7, 4) & "# and #" & Mid(CurrentDate, 4, 2) & "-" & Mid(CurrentDate, 1, 2) & "-" & Mid(CurrentDate, 7, 4) & "#) and (status='F' and pno1=" & RTrim(LTrim(Str(pco))) & "))" & strcondition
            qry20 = "select '1' as Type1, sum(quantity+quantityfree) as temp from toutreturndetail where (creditno in (select transferout.invno from transferout where invdate between #" & Mid(ToDate, 4, 2) & "-" & Mid(ToDate, 1, 2) & "-" & Mid(ToDate, 7, 4) & "# and #" & Mid(CurrentDate, 4, 2) & "-" & Mid(CurrentDate, 1, 2) & "-" & Mid(CurrentDate, 7, 4) & "#) and (status='F' and pno1=" & RTrim(LTrim(Str(pco))) & "))" & strcondition
            qry21 = "select '1' as Type1, sum(quantity+quantityfree) as temp from packreturndetail where (creditno in (select pack.invno from pack where (invdate between #" & Mid(ToDate, 4, 2) & "-" & Mid(ToDate, 1, 2) & "-" & Mid(ToDate, 7, 4) & "# and #" & Mid(CurrentDate, 4, 2) & "-" & Mid(CurrentDate, 1, 2) & "-" & Mid(CurrentDate, 7, 4) & "#) and convert=false) and (status='F' and pno1=" & RTrim(LTrim(Str(pco))) & "))" & strcondition

        Else
            ' The same 21 queries, each narrowed with godownname equal to the requested godown.
            qry1 = "select '1' as Type1, sum(qtybilled+qtyfree+qtyrepl) as temp from purchasedetail inner join purchase on purchasedetail.sno = purchase.sno where purchase.sdate between #" & Mid(ToDate, 4, 2) & "-" & Mid(ToDate, 1, 2) & "-" & Mid(ToDate, 7, 4) & "# and #" & Mid(CurrentDate, 4, 2) & "-" & Mid(CurrentDate, 1, 2) & "-" & Mid(CurrentDate, 7, 4) & "# and purchasedetail.pno1 = " & RTrim(LTrim(Str(pco))) & " And godownname='" & Gname & "'" & strcondition
            qry2 = "select '1' as Type1, sum(quantity+quantityfree) as temp from creditdetail inner join credit on creditdetail.creditno = credit.creditno where credit.creditdate between #" & Mid(ToDate, 4, 2) & "-" & Mid(ToDate, 1, 2) & "-" & Mid(ToDate, 7, 4) & "# and #" & Mid(CurrentDate, 4, 2) & "-" & Mid(CurrentDate, 1, 2) & "-" & Mid(CurrentDate, 7, 4) & "# and (status='F' and creditdetail.pno1=" & RTrim(LTrim(Str(pco))) & ") And godownname='" & Gname & "'" & strcondition
            qry3 = "select '1' as Type1, sum(qtybilled+qtyfree+qtyrepl) as temp from transferindetail inner join transferin on transferindetail.sno = transferin.sno where (sdate between #" & Mid(ToDate, 4, 2) & "-" & Mid(ToDate, 1, 2) & "-" & Mid(ToDate, 7, 4) & "# and #" & Mid(CurrentDate, 4, 2) & "-" & Mid(CurrentDate, 1, 2) & "-" & Mid(CurrentDate, 7, 4) & "# and postinginreport=true) and (pno1 = " & RTrim(LTrim(Str(pco))) & ") And godownname='" & Gname & "'" & strcondition
            qry4 = "select '2' as Type1, sum(quantity+freequantity) as temp from holddetail inner join hold on holddetail.invno = hold.invno where invdate between #" & Mid(ToDate, 4, 2) & "-" & Mid(ToDate, 1, 2) & "-" & Mid(ToDate, 7, 4) & "# and #" & Mid(CurrentDate, 4, 2) & "-" & Mid(CurrentDate, 1, 2) & "-" & Mid(CurrentDate, 7, 4) & "# and pno1 = " & RTrim(LTrim(Str(pco))) & " And godownname='" & Gname & "'" & strcondition
            qry5 = "select '1' as Type1, sum(quantity+freequantity) as temp from surplusdetail inner join surplus on surplusdetail.invno = surplus.invno where invdate between #" & Mid(ToDate, 4, 2) & "-" & Mid(ToDate, 1, 2) & "-" & Mid(ToDate, 7, 4) & "# and #" & Mid(CurrentDate, 4, 2) & "-" & Mid(CurrentDate, 1, 2) & "-" & Mid(CurrentDate, 7, 4) & "# and pno1 = " & RTrim(LTrim(Str(pco))) & " And godownname='" & Gname & "'" & strcondition
            qry6 = "select '2' as Type1,sum(quantity+freequantity+repqty) as temp from saledetail inner join sale on saledetail.invno = sale.invno where sale.invdate between #" & Mid(ToDate, 4, 2) & "-" & Mid(ToDate, 1, 2) & "-" & Mid(ToDate, 7, 4) & "# and #" & Mid(CurrentDate, 4, 2) & "-" & Mid(CurrentDate, 1, 2) & "-" & Mid(CurrentDate, 7, 4) & "# and saledetail.pno1 = " & RTrim(LTrim(Str(pco))) & " And godownname='" & Gname & "'" & strcondition
            qry7 = "select '2' as Type1, sum(quantity+freequantity+repqty) as temp from sampledetail inner join sample on sampledetail.invno = sample.invno where (invdate between #" & Mid(ToDate, 4, 2) & "-" & Mid(ToDate, 1, 2) & "-" & Mid(ToDate, 7, 4) & "# and #" & Mid(CurrentDate, 4, 2) & "-" & Mid(CurrentDate, 1, 2) & "-" & Mid(CurrentDate, 7, 4) & "# and postinginreport=true) and (pno1 = " & RTrim(LTrim(Str(pco))) & ") And godownname='" & Gname & "'" & strcondition
            qry8 = "select '2' as Type1, sum(quantity+freequantity+repqty) as temp from transferoutdetail inner join transferout on transferoutdetail.invno = transferout.invno where invdate between #" & Mid(ToDate, 4, 2) & "-" & Mid(ToDate, 1, 2) & "-" & Mid(ToDate, 7, 4) & "# and #" & Mid(CurrentDate, 4, 2) & "-" & Mid(CurrentDate, 1, 2) & "-" & Mid(CurrentDate, 7, 4) & "# and postinginreport=true and (pno1 = " & RTrim(LTrim(Str(pco))) & ") And godownname='" & Gname & "'" & strcondition
            qry9 = "select '2' as Type1, sum(quantity+quantityfree) as temp from debitdetail inner join debit on debitdetail.creditno = debit.creditno where creditdate between #" & Mid(ToDate, 4, 2) & "-" & Mid(ToDate, 1, 2) & "-" & Mid(ToDate, 7, 4) & "# and #" & Mid(CurrentDate, 4, 2) & "-" & Mid(CurrentDate, 1, 2) & "-" & Mid(CurrentDate, 7, 4) & "# and (status='F' and pno1=" & RTrim(LTrim(Str(pco))) & ") And godownname='" & Gname & "'" & strcondition
            qry10 = "select '2' as Type1, sum(quantity+quantityfree) as temp from purreturndetail where (creditno in (select purchase.sno from purchase where sdate between #" & Mid(ToDate, 4, 2) & "-" & Mid(ToDate, 1, 2) & "-" & Mid(ToDate, 7, 4) & "# and #" & Mid(CurrentDate, 4, 2) & "-" & Mid(CurrentDate, 1, 2) & "-" & Mid(CurrentDate, 7, 4) & "#) and (status='F' and pno1=" & RTrim(LTrim(Str(pco))) & ")) And godownname='" & Gname & "'" & strcondition
            qry11 = "select '2' as Type1, sum(quantity+quantityfree) as temp from tinreturndetail where (creditno in (select transferin.sno from transferin where sdate between #" & Mid(ToDate, 4, 2) & "-" & Mid(ToDate, 1, 2) & "-" & Mid(ToDate, 7, 4) & "# and #" & Mid(CurrentDate, 4, 2) & "-" & Mid(CurrentDate, 1, 2) & "-" & Mid(CurrentDate, 7, 4) & "#) and (status='F' and pno1=" & RTrim(LTrim(Str(pco))) & ")) And godownname='" & Gname & "'" & strcondition
            qry12 = "select '2' as Type1, sum(quantity+freequantity) as temp from breakagedetail inner join breakage on breakagedetail.invno = breakage.invno where invdate between #" & Mid(ToDate, 4, 2) & "-" & Mid(ToDate, 1, 2) & "-" & Mid(ToDate, 7, 4) & "# and #" & Mid(CurrentDate, 4, 2) & "-" & Mid(CurrentDate, 1, 2) & "-" & Mid(CurrentDate, 7, 4) & "# and pno1 = " & RTrim(LTrim(Str(pco))) & " And godownname='" & Gname & "'" & strcondition
            qry13 = "select '2' as Type1, sum(quantity+freequantity) as temp from shortagedetail inner join shortage on shortagedetail.invno = shortage.invno  where ((invdate between #" & Mid(ToDate, 4, 2) & "-" & Mid(ToDate, 1, 2) & "-" & Mid(ToDate, 7, 4) & "# and #" & Mid(CurrentDate, 4, 2) & "-" & Mid(CurrentDate, 1, 2) & "-" & Mid(CurrentDate, 7, 4) & "#) and pno1 = " & RTrim(LTrim(Str(pco))) & ") And godownname='" & Gname & "'" & strcondition
            qry14 = "select '1' as Type1,sum(quantity+quantityfree) as temp from replaceindetail inner join replacein on replaceindetail.creditno=replacein.creditno where creditdate between #" & Mid(ToDate, 4, 2) & "-" & Mid(ToDate, 1, 2) & "-" & Mid(ToDate, 7, 4) & "# and #" & Mid(CurrentDate, 4, 2) & "-" & Mid(CurrentDate, 1, 2) & "-" & Mid(CurrentDate, 7, 4) & "# and (status='F' and pno1=" & RTrim(LTrim(Str(pco))) & ") And godownname='" & Gname & "'" & strcondition
            qry15 = "select '2' as Type1, sum(quantity+freequantity) as temp from replaceoutdetail inner join replaceout on replaceoutdetail.invno = replaceout.invno where invdate between #" & Mid(ToDate, 4, 2) & "-" & Mid(ToDate, 1, 2) & "-" & Mid(ToDate, 7, 4) & "# and #" & Mid(CurrentDate, 4, 2) & "-" & Mid(CurrentDate, 1, 2) & "-" & Mid(CurrentDate, 7, 4) & "# and pno1 = " & RTrim(LTrim(Str(pco))) & " And godownname='" & Gname & "'" & strcondition
            qry16 = "select '1' as Type1, sum(quantity+freequantity) as temp from releasedetail inner join release on releasedetail.invno=release.invno where invdate between #" & Mid(ToDate, 4, 2) & "-" & Mid(ToDate, 1, 2) & "-" & Mid(ToDate, 7, 4) & "# and #" & Mid(CurrentDate, 4, 2) & "-" & Mid(CurrentDate, 1, 2) & "-" & Mid(CurrentDate, 7, 4) & "# and pno1 = " & RTrim(LTrim(Str(pco))) & " And godownname='" & Gname & "'" & strcondition
            qry17 = "select '2' as Type1, sum(quantity+freequantity+repqty-convqty) as temp from packdetail inner join pack on packdetail.invno = pack.invno where invdate between #" & Mid(ToDate, 4, 2) & "-" & Mid(ToDate, 1, 2) & "-" & Mid(ToDate, 7, 4) & "# and #" & Mid(CurrentDate, 4, 2) & "-" & Mid(CurrentDate, 1, 2) & "-" & Mid(CurrentDate, 7, 4) & "# and pno1 = " & RTrim(LTrim(Str(pco))) & " And godownname='" & Gname & "'" & strcondition

            qry18 = "select '1' as Type1,sum((qtybilled+qtyfree)-convqty) as temp from challandetail inner join challan on challandetail.sno = challan.sno where sdate between #" & Mid(ToDate, 4, 2) & "-" & Mid(ToDate, 1, 2) & "-" & Mid(ToDate, 7, 4) & "# and #" & Mid(CurrentDate, 4, 2) & "-" & Mid(CurrentDate, 1, 2) & "-" & Mid(CurrentDate, 7, 4) & "# and pno1 = " & RTrim(LTrim(Str(pco))) & " And godownname='" & Gname & "'" & strcondition
            qry19 = "select '1' as Type1, sum(quantity+quantityfree) as temp from salesreturndetail where (creditno in (select sale.invno from sale where invdate between #" & Mid(ToDate, 4, 2) & "-" & Mid(ToDate, 1, 2) & "-" & Mid(ToDate, 7, 4) & "# and #" & Mid(CurrentDate, 4, 2) & "-" & Mid(CurrentDate, 1, 2) & "-" & Mid(CurrentDate, 7, 4) & "#) and (status='F' and pno1=" & RTrim(LTrim(Str(pco))) & ")) And godownname='" & Gname & "'" & strcondition
            qry20 = "select '1' as Type1, sum(quantity+quantityfree) as temp from toutreturndetail where (creditno in (select transferout.invno from transferout where invdate between #" & Mid(ToDate, 4, 2) & "-" & Mid(ToDate, 1, 2) & "-" & Mid(ToDate, 7, 4) & "# and #" & Mid(CurrentDate, 4, 2) & "-" & Mid(CurrentDate, 1, 2) & "-" & Mid(CurrentDate, 7, 4) & "#) and (status='F' and pno1=" & RTrim(LTrim(Str(pco))) & ")) And godownname='" & Gname & "'" & strcondition
            qry21 = "select '1' as Type1, sum(quantity+quantityfree) as temp from packreturndetail where (creditno in (select pack.invno from pack where (invdate between #" & Mid(ToDate, 4, 2) & "-" & Mid(ToDate, 1, 2) & "-" & Mid(ToDate, 7, 4) & "# and #" & Mid(CurrentDate, 4, 2) & "-" & Mid(CurrentDate, 1, 2) & "-" & Mid(CurrentDate, 7, 4) & "#) and convert=false) and (status='F' and pno1=" & RTrim(LTrim(Str(pco))) & ")) And godownname='" & Gname & "'" & strcondition

        End If

        ' Each subquery produces one row: a Type1 tag and a summed quantity.
        qrymain = qry1 & " Union " & qry2 & " Union " & qry3 & " Union " & qry4 & " Union " & qry5 & " Union " & qry6 & " Union " & qry7 & " Union " & qry8 & " Union " & qry9 & " Union " & qry10 & " Union " & qry11 & " Union " & qry12 & " Union " & qry13 & " Union " & qry14 & " Union " & qry15 & " Union " & qry16 & " Union " & qry17 & " Union " & qry18 & " Union " & qry19 & " Union " & qry20 & " Union " & qry21
        apmsrec.Open(qrymain, Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        If (Val(apmsrec.RecordCount) > 0) Then
            apmsrec.MoveFirst()
            Do While Not apmsrec.EOF
                If Not IsDBNull(apmsrec.Fields("temp").Value) Then
                    ' A Null sum (no matching rows) is skipped. Otherwise '1' adds and '2'
                    ' subtracts.
                    If apmsrec.Fields("type1").Value = "1" Then
                        currentstock = currentstock + apmsrec.Fields("temp").Value
                    ElseIf apmsrec.Fields("type1").Value = "2" Then
                        currentstock = currentstock - apmsrec.Fields("temp").Value
                    End If
                End If
                apmsrec.MoveNext()
            Loop
        End If
        apmsrec.Close()
        ReturnOpeningStock = currentstock
    End Function
#Region "Stock"

    ''' <summary>
    ''' Total issued quantity of product pco over the date range. It sums hold, sale, posted sample,
    ''' posted transfer-out, finalised debit (status F), breakage, shortage, replace-out and pack
    ''' rows through pms.Db. The result is a Double, or Nothing when the gate below fails.
    ''' </summary>
    Function ReturnIssueStock(ByVal pco As Long, ByVal cdtt As Date, ByVal cdtt1 As Date)
        On Error Resume Next
        ' An index is set on pms.Mytable8 and its NoMatch flag gates the whole computation. When
        ' NoMatch is True the function returns Nothing.
        pms.Mytable8.Index = "product1"
        If Not pms.Mytable8.NoMatch Then
            Dim totrecords As Double = 0
            Dim fromdate As Date = cdtt
            Dim todate As Date = cdtt1
            ' The BETWEEN lower bound is built from cdtt1 (held in todate) and the upper bound
            ' from cdtt (held in fromdate). Mid reorders each date's dd/MM/yyyy text into
            ' MM-dd-yyyy.
            Dim strholddetail As Microsoft.Office.Interop.Access.Dao.Recordset = pms.Db.OpenRecordset("select sum(quantity+freequantity) as temp from " _
                    & pms.fileName & ".holddetail where invno in (select hold.invno from " _
                    & pms.fileName & ".hold where invdate between #" & Mid(todate, 4, 2) & "-" & Mid(todate, 1, 2) & "-" _
                    & Mid(todate, 7, 4) & "# and #" & Mid(fromdate, 4, 2) & "-" & Mid(fromdate, 1, 2) & "-" & Mid(fromdate, 7, 4) _
                    & "#) and pno1 = " & RTrim(LTrim(Str(pco))), Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)


            ' A Null sum means no rows matched, and adds nothing to the total.
            If IsDBNull(strholddetail.Fields.Item("Temp").Value) Then
            Else
                totrecords = totrecords + strholddetail.Fields.Item("Temp").Value
            End If
            strholddetail.Close()
            strholddetail = pms.Db.OpenRecordset("select sum(quantity+freequantity+repqty) as temp from " _
                                   & pms.fileName & ".saledetail where invno in (select sale.invno from " _
                                   & pms.fileName & ".sale where invdate between #" & Mid(todate, 4, 2) & "-" & Mid(todate, 1, 2) & "-" _
                                   & Mid(todate, 7, 4) & "# and #" & Mid(fromdate, 4, 2) & "-" & Mid(fromdate, 1, 2) & "-" & Mid(fromdate, 7, 4) _
                                   & "#) and pno1 = " & RTrim(LTrim(Str(pco))), Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)


            If IsDBNull(strholddetail.Fields.Item("Temp").Value) Then
            Else
                totrecords = totrecords + strholddetail.Fields.Item("Temp").Value
            End If

            strholddetail.Close()
            strholddetail = pms.Db.OpenRecordset("select sum(quantity+freequantity+repqty) as temp from " _
                                     & pms.fileName & ".sampledetail where invno in (select sample.invno from " _
                                     & pms.fileName & ".sample where ((invdate between #" & Mid(todate, 4, 2) & "-" & Mid(todate, 1, 2) & "-" _
                                       & Mid(todate, 7, 4) & "# and #" & Mid(fromdate, 4, 2) & "-" & Mid(fromdate, 1, 2) & "-" & Mid(fromdate, 7, 4) _
                                       & "#) and postinginreport=true) and pno1 = " & RTrim(LTrim(Str(pco))) & ")", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)


            If IsDBNull(strholddetail.Fields.Item("Temp").Value) Then
            Else
                totrecords = totrecords + strholddetail.Fields.Item("Temp").Value
            End If

            strholddetail.Close()
            strholddetail = pms.Db.OpenRecordset("select sum(quantity+freequantity+repqty) as temp from " _
                               & pms.fileName & ".transferoutdetail where invno in (select transferout.invno from " _
                               & pms.fileName & ".transferout where ((invdate between #" & Mid(todate, 4, 2) & "-" & Mid(todate, 1, 2) & "-" _
                               & Mid(todate, 7, 4) & "# and #" & Mid(fromdate, 4, 2) & "-" & Mid(fromdate, 1, 2) & "-" & Mid(fromdate, 7, 4) _
                               & "#) and postinginreport=true) and pno1 = " & RTrim(LTrim(Str(pco))) & ")", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)


            If IsDBNull(strholddetail.Fields.Item("Temp").Value) Then
            Else
                totrecords = totrecords + strholddetail.Fields.Item("Temp").Value
            End If

            strholddetail.Close()
            strholddetail = pms.Db.OpenRecordset("select sum(quantity+quantityfree) as temp from " _
                                     & pms.fileName & ".debitdetail where (creditno in (select debit.creditno from " _
                                     & pms.fileName & ".debit where creditdate between #" & Mid(todate, 4, 2) & "-" & Mid(todate, 1, 2) & "-" _
                                     & Mid(todate, 7, 4) & "# and #" & Mid(fromdate, 4, 2) & "-" & Mid(fromdate, 1, 2) & "-" & Mid(fromdate, 7, 4) _
                                     & "#) and (status='F' and pno1=" & RTrim(LTrim(Str(pco))) & "))", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)


            If IsDBNull(strholddetail.Fields.Item("Temp").Value) Then
            Else
                totrecords = totrecords + strholddetail.Fields.Item("Temp").Value
            End If

            strholddetail.Close()
            strholddetail = pms.Db.OpenRecordset("select sum(quantity+freequantity) as temp from " _
                                      & pms.fileName & ".breakagedetail where invno in (select breakage.invno from " _
                                      & pms.fileName & ".breakage where ((invdate between #" & Mid(todate, 4, 2) & "-" & Mid(todate, 1, 2) & "-" _
                                      & Mid(todate, 7, 4) & "# and #" & Mid(fromdate, 4, 2) & "-" & Mid(fromdate, 1, 2) & "-" & Mid(fromdate, 7, 4) _
                                      & "#)) and pno1 = " & RTrim(LTrim(Str(pco))) & ")", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)


            If IsDBNull(strholddetail.Fields.Item("Temp").Value) Then
            Else
                totrecords = totrecords + strholddetail.Fields.Item("Temp").Value
            End If

            strholddetail.Close()
            strholddetail = pms.Db.OpenRecordset("select sum(quantity+freequantity) as temp from " _
                                      & pms.fileName & ".shortagedetail where invno in (select shortage.invno from " _
                                      & pms.fileName & ".shortage where ((invdate between #" & Mid(todate, 4, 2) & "-" & Mid(todate, 1, 2) & "-" _
                                       & Mid(todate, 7, 4) & "# and #" & Mid(fromdate, 4, 2) & "-" & Mid(fromdate, 1, 2) & "-" & Mid(fromdate, 7, 4) _
                                       & "#)) and pno1 = " & RTrim(LTrim(Str(pco))) & ")", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)


            If IsDBNull(strholddetail.Fields.Item("Temp").Value) Then
            Else
                totrecords = totrecords + strholddetail.Fields.Item("Temp").Value
            End If

            strholddetail.Close()
            strholddetail = pms.Db.OpenRecordset("select sum(quantity+freequantity) as temp from " _
                                      & pms.fileName & ".replaceoutdetail where invno in (select replaceout.invno from " _
                                      & pms.fileName & ".replaceout where invdate between #" & Mid(todate, 4, 2) & "-" & Mid(todate, 1, 2) & "-" _
                                       & Mid(todate, 7, 4) & "# and #" & Mid(fromdate, 4, 2) & "-" & Mid(fromdate, 1, 2) & "-" & Mid(fromdate, 7, 4) _
                                       & "#) and pno1 = " & RTrim(LTrim(Str(pco))), Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)


            If IsDBNull(strholddetail.Fields.Item("Temp").Value) Then
            Else
                totrecords = totrecords + strholddetail.Fields.Item("Temp").Value
            End If

            strholddetail.Close()
            ' Pack rows count quantity, free and replacement quantity, minus the converted
            ' quantity.
            strholddetail = pms.Db.OpenRecordset("select sum(quantity+freequantity+repqty-convqty) as temp from " _
                                     & pms.fileName & ".packdetail where invno in (select pack.invno from " _
                                     & pms.fileName & ".pack where invdate between #" & Mid(todate, 4, 2) & "-" & Mid(todate, 1, 2) & "-" _
                                       & Mid(todate, 7, 4) & "# and #" & Mid(fromdate, 4, 2) & "-" & Mid(fromdate, 1, 2) & "-" & Mid(fromdate, 7, 4) _
                                       & "#) and pno1 = " & RTrim(LTrim(Str(pco))), Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

            If IsDBNull(strholddetail.Fields.Item("Temp").Value) Then
            Else
                totrecords = totrecords + strholddetail.Fields.Item("Temp").Value
            End If

            strholddetail.Close()

            ' Assigned only inside the gate, after all nine sums have been added.
            ReturnIssueStock = totrecords

        End If

    End Function

    ''' <summary>
    ''' Total received quantity of product pco over the same date-range form as ReturnIssueStock. It
    ''' sums purchase, finalised credit, posted transfer-in, surplus, finalised replace-in, release,
    ''' challan, finalised sales-return and finalised transfer-out-return rows. It uses the same
    ''' Mytable8 gate, and returns Nothing when that gate fails.
    ''' </summary>
    Function ReturnReceiveStock(ByVal pco As Long, ByVal cdtt As Date, ByVal cdtt1 As Date)
        On Error Resume Next
        pms.Mytable8.Index = "product1"
        If Not pms.Mytable8.NoMatch Then
            Dim totrecords As Double = 0
            Dim fromdate As Date = cdtt
            Dim todate As Date = cdtt1
            Dim strholddetail As Microsoft.Office.Interop.Access.Dao.Recordset = pms.Db.OpenRecordset("select sum(qtybilled+qtyfree+qtyrepl) as temp from " _
                   & pms.fileName & ".purchasedetail where sno in (select purchase.sno from " _
                   & pms.fileName & ".purchase where sdate between #" & Mid(todate, 4, 2) & "-" & Mid(todate, 1, 2) & "-" _
                   & Mid(todate, 7, 4) & "# and #" & Mid(fromdate, 4, 2) & "-" & Mid(fromdate, 1, 2) & "-" & Mid(fromdate, 7, 4) _
                   & "#) and pno1 = " & RTrim(LTrim(Str(pco))), Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

            If IsDBNull(strholddetail.Fields.Item("Temp").Value) Then
            Else
                totrecords = totrecords + strholddetail.Fields.Item("Temp").Value
            End If

            strholddetail.Close()
            strholddetail = pms.Db.OpenRecordset("select sum(quantity+quantityfree) as temp from " _
                                   & pms.fileName & ".creditdetail where (creditno in (select credit.creditno from " _
                                   & pms.fileName & ".credit where creditdate between #" & Mid(todate, 4, 2) & "-" & Mid(todate, 1, 2) & "-" _
                                   & Mid(todate, 7, 4) & "# and #" & Mid(fromdate, 4, 2) & "-" & Mid(fromdate, 1, 2) & "-" & Mid(fromdate, 7, 4) _
                                   & "#) and (status='F' and pno1=" & RTrim(LTrim(Str(pco))) & "))", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

            If IsDBNull(strholddetail.Fields.Item("Temp").Value) Then
            Else
                totrecords = totrecords + strholddetail.Fields.Item("Temp").Value
            End If


            strholddetail.Close()
            strholddetail = pms.Db.OpenRecordset("select sum(qtybilled+qtyfree+qtyrepl) as temp from " _
                                    & pms.fileName & ".transferindetail where sno in (select transferin.sno from " _
                                    & pms.fileName & ".transferin where ((sdate between #" & Mid(todate, 4, 2) & "-" & Mid(todate, 1, 2) & "-" _
                                    & Mid(todate, 7, 4) & "# and #" & Mid(fromdate, 4, 2) & "-" & Mid(fromdate, 1, 2) & "-" & Mid(fromdate, 7, 4) _
                                    & "#) and postinginreport=true) and pno1 = " & RTrim(LTrim(Str(pco))) & ")", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)


            If IsDBNull(strholddetail.Fields.Item("Temp").Value) Then
            Else
                totrecords = totrecords + strholddetail.Fields.Item("Temp").Value
            End If


            strholddetail.Close()
            strholddetail = pms.Db.OpenRecordset("select sum(quantity+freequantity) as temp from " _
                                     & pms.fileName & ".surplusdetail where invno in (select surplus.invno from " _
                                     & pms.fileName & ".surplus where invdate between #" & Mid(todate, 4, 2) & "-" & Mid(todate, 1, 2) & "-" _
                                       & Mid(todate, 7, 4) & "# and #" & Mid(fromdate, 4, 2) & "-" & Mid(fromdate, 1, 2) & "-" & Mid(fromdate, 7, 4) _
                                       & "#) and pno1 = " & RTrim(LTrim(Str(pco))), Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

            If IsDBNull(strholddetail.Fields.Item("Temp").Value) Then
            Else
                totrecords = totrecords + strholddetail.Fields.Item("Temp").Value
            End If

            strholddetail.Close()
            strholddetail = pms.Db.OpenRecordset("select sum(quantity+quantityfree) as temp from " _
                                    & pms.fileName & ".replaceindetail where (creditno in (select replacein.creditno from " _
                                    & pms.fileName & ".replacein where creditdate between #" & Mid(todate, 4, 2) & "-" & Mid(todate, 1, 2) & "-" _
                                       & Mid(todate, 7, 4) & "# and #" & Mid(fromdate, 4, 2) & "-" & Mid(fromdate, 1, 2) & "-" & Mid(fromdate, 7, 4) _
                                       & "#) and (status='F' and pno1=" & RTrim(LTrim(Str(pco))) & "))", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

            If IsDBNull(strholddetail.Fields.Item("Temp").Value) Then
            Else
                totrecords = totrecords + strholddetail.Fields.Item("Temp").Value
            End If

            strholddetail.Close()
            strholddetail = pms.Db.OpenRecordset("select sum(quantity+freequantity) as temp from " _
                                   & pms.fileName & ".releasedetail where invno in (select release.invno from " _
                                   & pms.fileName & ".release where invdate between #" & Mid(todate, 4, 2) & "-" & Mid(todate, 1, 2) & "-" _
                                     & Mid(todate, 7, 4) & "# and #" & Mid(fromdate, 4, 2) & "-" & Mid(fromdate, 1, 2) & "-" & Mid(fromdate, 7, 4) _
                                     & "#) and pno1 = " & RTrim(LTrim(Str(pco))), Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

            If IsDBNull(strholddetail.Fields.Item("Temp").Value) Then
            Else
                totrecords = totrecords + strholddetail.Fields.Item("Temp").Value
            End If


            strholddetail.Close()
            ' Challan rows count billed quantity less converted quantity.
            strholddetail = pms.Db.OpenRecordset("select sum(qtybilled-convqty) as temp from " _
                                      & pms.fileName & ".challandetail where sno in (select challan.sno from " _
                                      & pms.fileName & ".challan where sdate between #" & Mid(todate, 4, 2) & "-" & Mid(todate, 1, 2) & "-" _
                                        & Mid(todate, 7, 4) & "# and #" & Mid(fromdate, 4, 2) & "-" & Mid(fromdate, 1, 2) & "-" & Mid(fromdate, 7, 4) _
                                        & "#) and pno1 = " & RTrim(LTrim(Str(pco))), Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)


            If IsDBNull(strholddetail.Fields.Item("Temp").Value) Then
            Else
                totrecords = totrecords + strholddetail.Fields.Item("Temp").Value
            End If

            strholddetail.Close()
            strholddetail = pms.Db.OpenRecordset("select sum(quantity+quantityfree) as temp from " _
                                    & pms.fileName & ".salesreturndetail where (creditno in (select sale.invno from " _
                                    & pms.fileName & ".sale where invdate between #" & Mid(todate, 4, 2) & "-" & Mid(todate, 1, 2) & "-" _
                                     & Mid(todate, 7, 4) & "# and #" & Mid(fromdate, 4, 2) & "-" & Mid(fromdate, 1, 2) & "-" & Mid(fromdate, 7, 4) _
                                     & "#) and (status='F' and pno1=" & RTrim(LTrim(Str(pco))) & "))", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

            If IsDBNull(strholddetail.Fields.Item("Temp").Value) Then
            Else
                totrecords = totrecords + strholddetail.Fields.Item("Temp").Value
            End If


            strholddetail.Close()
            strholddetail = pms.Db.OpenRecordset("select sum(quantity+quantityfree) as temp from " _
                                    & pms.fileName & ".toutreturndetail where (creditno in (select transferout.invno from " _
                                    & pms.fileName & ".transferout where invdate between #" & Mid(todate, 4, 2) & "-" & Mid(todate, 1, 2) & "-" _
                                     & Mid(todate, 7, 4) & "# and #" & Mid(fromdate, 4, 2) & "-" & Mid(fromdate, 1, 2) & "-" & Mid(fromdate, 7, 4) _
                                     & "#) and (status='F' and pno1=" & RTrim(LTrim(Str(pco))) & "))", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

            If IsDBNull(strholddetail.Fields.Item("Temp").Value) Then
            Else
                totrecords = totrecords + strholddetail.Fields.Item("Temp").Value
            End If

            strholddetail.Close()

            ' Result after all nine receipt sums; Null sums were left out of the total.
            ReturnReceiveStock = totrecords

        End If

    End Function

#End Region

#End Region

End Module
