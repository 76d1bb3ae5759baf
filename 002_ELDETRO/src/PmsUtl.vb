' Gathers Win32 API declarations, window and tray-icon constants, and shared module state for the
' program. It also holds helpers for modal two-option popups, a small progress window, topmost
' window placement, a short-name path check and startup display and date-format checks. The popup
' path runs AS_LoadPopUp_081011, which lays out AS_FrmPopUp or JK_FrmPopUp and shows it modally;
' the matching SetValueForPopUp sub copies the chosen code from Label3 to Label2 and ends the
' dialog, and AS_UnloadPopUp then reads Label2 and closes the form. asShowSmallProgress keeps the
' module flag isLoaded in step with whether its form is open, so repeated calls update the open
' form until an unload call resets the flag. ConfigApp runs the startup checks and may call
' ChangeScreenResolutionK, which changes the display mode and can restart Windows.
Imports System.IO
Imports System.Threading
Imports pmsCommonNet4
Imports PmsGuidSourceNet4
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Module PmsUtl

    Public Declare Function GetMenuString Lib "user32" Alias "GetMenuStringA" (ByVal hMenu As Integer, ByVal wIDItem As Integer, ByVal lpString As String, ByVal nMaxCount As Integer, ByVal wFlag As Integer) As Integer
    Public Declare Function GetMenuItemCount Lib "user32" (ByVal hMenu As Integer) As Integer
    Public Declare Function GetUserDefaultLangID Lib "kernel32" () As Short
    ''' <summary>
    ''' GetDateFormat writes into lpDateStr, a String buffer the caller must size beforehand;
    ''' cchDate must not exceed that buffer's length.
    ''' </summary>
    Public Declare Function GetDateFormat Lib "kernel32" Alias "GetDateFormatA" (ByVal Locale As Integer, ByVal dwFlags As Integer, ByRef lpDate As SYSTEMTIME, ByVal lpFormat As String, ByVal lpDateStr As String, ByVal cchDate As Integer) As Integer
    Public Declare Sub GetLocalTime Lib "kernel32" (ByRef lpSystemTime As SYSTEMTIME)
    Public Declare Function GetCurrencyFormat Lib "kernel32" Alias "GetCurrencyFormatA" (ByVal Locale As Integer, ByVal dwFlags As Integer, ByVal lpValue As String, ByRef lpFormat As CURRENCYFMT, ByVal lpCurrencyStr As String, ByVal cchCurrency As Integer) As Integer
    Public Declare Function GetUserDefaultLCID Lib "kernel32" () As Integer
    Private Const CCDEVICENAME As Short = 32
    Private Const CCFORMNAME As Short = 32
    Public Declare Function GetDeviceCaps Lib "gdi32" (ByVal hdc As Integer, ByVal nIndex As Integer) As Integer
    Public Const SWP_FRAMECHANGED As Short = &H20S
    Public Const MF_BYPOSITION As Integer = &H400
    Public Declare Function GetDesktopWindow Lib "user32" () As Integer


    Public Const SWP_NOMOVE As Short = &H2S
    Public Const SWP_NOSIZE As Short = &H1S
    Public Const HWND_TOPMOST As Integer = -1
    ''' <summary>
    ''' FLAGS is 3 (2 + 1); adding gives the same value as Or here because the two bits do not
    ''' overlap, and with SetWindowPos it keeps position and size so only the z-order changes.
    ''' </summary>
    Public Const FLAGS As Short = SWP_NOMOVE + SWP_NOSIZE
    Public Const WM_KEYUP As Short = &H101S
    Public Declare Function GetDC Lib "user32" (ByVal hwnd As Integer) As Integer
    Public Const HWND_NOTOPMOST As Short = -2
    Public Declare Function GetMenu Lib "user32" (ByVal hwnd As Integer) As Integer
    Public Declare Function GetSubMenu Lib "user32" (ByVal hMenu As Integer, ByVal nPos As Integer) As Integer
    Public Declare Function DeleteMenu Lib "user32" (ByVal hMenu As Integer, ByVal nPosition As Integer, ByVal wFlags As Integer) As Integer
    Public Const GWL_STYLE As Short = (-16S)
    Private Const WS_CHILD As Integer = &H40000000
    Public Const WS_CHILDWINDOW As Integer = &H40000000
    Public menuname As New Collection
    Public MenuHandle As New Collection
    Public MenuPath As String = String.Empty
    Public ct() As Object
    Public CSize() As Object
    ''' <summary>
    ''' True while asShowSmallProgress has its form shown; every close path in that function sets it
    ''' back to False.
    ''' </summary>
    Private isLoaded As Boolean
    Private tm As Short
    Private objErr As New clsPmsErrorLog
    Public K_time As Boolean
    Public Declare Function SetSysColors Lib "user32" (ByVal nChanges As Integer, ByRef lpSysColor As Integer, ByRef lpColorValues As Integer) As Integer
    ''' <summary>
    ''' iModeNum is a zero-based mode index; the function returns False once the index passes the
    ''' last available display mode.
    ''' </summary>
    Public Declare Function EnumDisplaySettings Lib "user32" Alias "EnumDisplaySettingsA" (ByVal lpszDeviceName As Integer, ByVal iModeNum As Integer, ByRef lpDevMode As Object) As Boolean
    Public Declare Function ChangeDisplaySettings Lib "user32" Alias "ChangeDisplaySettingsA" (ByRef lpDevMode As Object, ByVal dwFlags As Integer) As Integer
    Public Declare Function GetSystemDefaultLCID Lib "kernel32" () As Integer
    Public Declare Function SetLocaleInfo Lib "kernel32" Alias "SetLocaleInfoA" (ByVal Locale As Integer, ByVal LCType As Integer, ByVal lpLCData As String) As Boolean
    Public Declare Function PostMessage Lib "user32" Alias "PostMessageA" (ByVal hwnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
    Public Declare Function GetLocaleInfo Lib "kernel32" Alias "GetLocaleInfoA" (ByVal Locale As Integer, ByVal LCType As Integer, ByVal lpLCData As String, ByVal cchData As Integer) As Integer
    Public Const LOCALE_SSHORTDATE As Integer = &H1F
    Public Const WM_WININICHANGE As Integer = &H1A
    ''' <summary>
    ''' Win32 DEVMODEA (display part) that EnumDisplaySettings fills and ChangeDisplaySettings reads.
    ''' </summary>
    <System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.Sequential, CharSet:=System.Runtime.InteropServices.CharSet.Ansi)>
    Public Structure DEVMODE
        ''' <summary>
        ''' The 32-character fixed marshalling of both name fields matches the native structure, so
        ''' every field after them lands at the offset the API expects.
        ''' </summary>
        <VBFixedString(32), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=32)> Public dmDeviceName As String
        Public dmSpecVersion, dmDriverVersion, dmSize, dmDriverExtra As Short
        Public dmFields As Integer
        Public dmOrientation, dmPaperSize, dmPaperLength, dmPaperWidth, dmScale, dmCopies, dmDefaultSource, dmPrintQuality As Short
        Public dmColor, dmDuplex, dmYResolution, dmTTOption, dmCollate As Short
        <VBFixedString(32), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=32)> Public dmFormName As String
        Public dmLogPixels As Short
        ''' <summary>
        ''' dmPelsWidth and dmPelsHeight are the fields ChangeScreenResolutionK sets before passing
        ''' the structure back to ChangeDisplaySettings.
        ''' </summary>
        Public dmBitsPerPel, dmPelsWidth, dmPelsHeight, dmDisplayFlags, dmDisplayFrequency As Integer
    End Structure
    Public Declare Function GetVersionEx Lib "kernel32" Alias "GetVersionExA" (ByRef lpVersionInformation As OSVERSIONINFO) As Integer
    Public Declare Function GetClassName Lib "user32" Alias "GetClassNameA" (ByVal hwnd As Integer, ByVal lpClassName As String, ByVal nMaxCount As Integer) As Integer
    Public Declare Function GetActiveWindow Lib "user32" () As Integer
    Private VSysDate As SYSTEMTIME
    Private Cf As CURRENCYFMT
    'for Activating Menu
    Public Declare Function DLLSelfRegister Lib "vb6stkit.dll" (ByVal lpDllName As String) As Short
    Public Declare Function DllNewAction Lib "vb6stkit.dll" Alias "NewAction" (ByVal lpszKey As String, ByVal lpszData As String) As Integer
    'for OnTop
    Public Declare Function SetWindowPos Lib "user32" (ByVal hwnd As Integer, ByVal hWndInsertAfter As Integer, ByVal X As Integer, ByVal Y As Integer, ByVal cx As Integer, ByVal cy As Integer, ByVal wFlags As Integer) As Integer

    Private Const SWP_SHOWWINDOW As Short = &H40S
    Public Declare Function SetParent Lib "user32" (ByVal hWndChild As Integer, ByVal hWndNewParent As Integer) As Integer
    Public Declare Function GetMenuItemID Lib "user32" (ByVal hMenu As Integer, ByVal nPos As Integer) As Integer
    Public Declare Function ExitWindowsEx Lib "user32" (ByVal uFlags As Integer, ByVal dwReserved As Integer) As Integer
    Public Declare Function ExitWindows Lib "user32" (ByVal dwReserved As Integer, ByVal uReturnCode As Integer) As Integer
    Public Declare Function GetWindowRect Lib "user32" (ByVal hwnd As Integer, ByRef lpRect As RECT) As Integer

    Public Declare Function AddFontResource Lib "gdi32" Alias "AddFontResourceA" (ByVal lpFileName As String) As Integer
    Public Declare Function SetForegroundWindow Lib "user32" (ByVal hwnd As Integer) As Integer


    'for Notify Icon
    Public Declare Function Shell_NotifyIcon Lib "shell32" Alias "Shell_NotifyIconA" (ByVal dwMessage As Integer, ByRef pnid As NOTIFYICONDATA) As Boolean

    ''' <summary>
    ''' NIM_ values choose whether Shell_NotifyIcon adds, modifies or deletes the tray icon; NIF_
    ''' values mark which NOTIFYICONDATA fields are valid and can be combined with Or, e.g. 1 Or 2
    ''' Or 4 gives 7 for message, icon and tip.
    ''' </summary>
    Public Const NIM_ADD As Short = 0
    Public Const NIM_MODIFY As Short = 1
    Public Const NIM_DELETE As Short = 2
    Public Const NIF_MESSAGE As Short = 1
    Public Const NIF_ICON As Short = 2
    Public Const NIF_TIP As Short = 4
    '// Icon messages
    Public Const WM_MOUSEMOVE As Short = &H200S
    Public Const WM_LBUTTONDOWN As Short = &H201S
    Public Const WM_LBUTTONUP As Short = &H202S
    Public Const WM_LBUTTONDBLCLK As Short = &H203S
    Public Const WM_RBUTTONDOWN As Short = &H204S
    Public Const WM_RBUTTONUP As Short = &H205S
    Public Const WM_RBUTTONDBLCLK As Short = &H206S
    Public nid As NOTIFYICONDATA

    'for Corner
    Public Declare Function SetWindowRgn Lib "user32" (ByVal hwnd As Integer, ByVal hRgn As Integer, ByVal bRedraw As Boolean) As Integer
    Public Declare Function CreateRoundRectRgn Lib "gdi32" (ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer, ByVal x3 As Integer, ByVal y3 As Integer) As Integer
    Public Declare Function CreateEllipticRgn Lib "gdi32" (ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer) As Integer
    Public Declare Function CreateRectRgn Lib "gdi32" (ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer) As Integer
    Public k_caption As String = String.Empty

    Private En As New Encrypt

    Public C_M_List As New Collection

    Private ReadOnly PreparedUserLogQueueSync As New Object()
    Private ReadOnly PreparedUserLogQueue As New Queue(Of UserLogWorkItem)()
    Private PreparedUserLogWorker As Thread
    Private PreparedUserLogSequence As Long
    Private Const PreparedUserLogForegroundFallbackMs As Integer = 30000
    ''' <summary>
    ''' Function To Display Popup with 2 options
    ''' </summary>
    ''' <param name="AS_enmPopUpOption">Values Can Be 0, 1 And 2. 0 For First Option, 1 For Second Option and 2 For No Option Selected</param>
    ''' <param name="WindowCaption">Popup Window Caption(by default Range Selection Window)</param>
    ''' <param name="HeaderText">Popup Header Text(by default Select The Range)</param>
    ''' <param name="OldCaption">Caption For First Option(by default &Old)</param>
    ''' <param name="NewCaption">Caption For Second Option(by default &New)</param>
    ''' <returns>Option Selected In the PopUp</returns>
    ''' <remarks></remarks>
    Public Function AS_LoadPopUp_081011(Optional ByRef AS_enmPopUpOption As Object = 1, Optional ByRef WindowCaption As String = "Range Selection Window", Optional ByRef HeaderText As String = "Select The Range", Optional ByRef OldCaption As String = "&Old", Optional ByRef NewCaption As String = "&New", Optional ByVal ShowRadioVertical As Boolean = False, Optional ByVal ShowCenterToScreen As Boolean = False, Optional ByVal style As Integer = 0, Optional hideRejectButton As Boolean = True, Optional ByVal ColorStyle As Integer = 0) As Short
        ' Any run-time error is skipped and execution moves on, so a failure while laying out the
        ' form does not stop the dialog; the result stays 0 if it is never assigned.
        On Error Resume Next
        ' Style 0 uses the plain AS_FrmPopUp; any other value uses JK_FrmPopUp, which adds the
        ' reject button Command2 and an alternate colour set, and style is passed on so the same
        ' form is read back.
        If style = 0 Then
            With AS_FrmPopUp
                ' Vertical mode stacks the two options 21 pixels apart at the same x; horizontal
                ' mode places them side by side on one row.
                If ShowRadioVertical = True Then
                    .Option1.Location = New Point(20, 11)
                    .Option2.Location = New Point(20, 32)
                Else
                    .Option1.Location = New Point(35, 20)
                    .Option2.Location = New Point(151, 20)
                End If
                .Text = WindowCaption
                .Label1.Text = HeaderText
                .Option1.Text = OldCaption
                .Option2.Text = NewCaption

                ' The input code is shifted by one into Label3: 0 gives "1", 1 gives "2", and any
                ' other value gives "0" with neither option checked. That number becomes the
                ' return value, so the default input of 1 returns 2 when Label3 is left unchanged.
                If AS_enmPopUpOption = 0 Then
                    .Option1.Checked = True
                    .Label3.Text = "1"
                ElseIf AS_enmPopUpOption = 1 Then
                    .Option2.Checked = True
                    .Label3.Text = "2"
                Else
                    .Option1.Checked = False
                    .Option2.Checked = False
                    .Label3.Text = "0"
                End If

                If ShowCenterToScreen = True Then
                    .StartPosition = FormStartPosition.CenterScreen
                End If
                ' ShowDialog blocks until AS_SetValueForPopUp ends the modal loop by setting
                ' DialogResult; only after that is Label2 read and the form closed.
                .ShowDialog()
                AS_LoadPopUp_081011 = AS_UnloadPopUp()
            End With
        Else
            With JK_FrmPopUp
                ' ColorStyle 1 applies the red-orange header colour set; any other value keeps the
                ' form's own colours.
                If ColorStyle = 1 Then
                    .Frame2.BackColor = Color.FromArgb(241, 97, 83)
                    .Label1.ForeColor = Color.FromArgb(240, 255, 150)
                    .BackColor = Color.FromArgb(255, 224, 192)
                End If

                If ShowRadioVertical = True Then
                    .Option1.Location = New Point(20, 42)
                    .Option1.Size = New System.Drawing.Size(208, 25)
                    .Option2.Location = New Point(20, 74)
                    .Option2.Size = New System.Drawing.Size(208, 25)
                    .Command2.Location = New Point(20, 106)
                    .Command2.Size = New System.Drawing.Size(208, 25)
                    ' With the reject button hidden, both options grow to 30 pixels high and
                    ' spread into the space Command2 would have taken.
                    If hideRejectButton = True Then
                        .Option1.Location = New Point(20, 52)
                        .Option1.Size = New System.Drawing.Size(208, 30)
                        .Option2.Location = New Point(20, 89)
                        .Option2.Size = New System.Drawing.Size(208, 30)
                        .Command2.Visible = False
                    End If

                Else
                    .Option1.Location = New Point(14, 52)
                    .Option1.Size = New System.Drawing.Size(98, 31)

                    .Option2.Location = New Point(134, 52)
                    .Option2.Size = New System.Drawing.Size(98, 31)
                    .Command2.Location = New Point(134, 106)
                    .Command2.Size = New System.Drawing.Size(98, 25)
                    If hideRejectButton = True Then
                        .Command2.Visible = False
                    End If

                End If
                .Text = WindowCaption
                .Label1.Text = HeaderText
                .Option1.Text = OldCaption
                .Option2.Text = NewCaption

                ' The preselected option gets TabIndex 6 and focus, the other gets 7, so Tab moves
                ' from the chosen option to the other one.
                If AS_enmPopUpOption = 0 Then
                    .Label3.Text = "1"
                    .Option1.TabIndex = 6
                    .Option2.TabIndex = 7
                    .Option1.Focus()
                ElseIf AS_enmPopUpOption = 1 Then
                    .Label3.Text = "2"
                    .Option2.TabIndex = 6
                    .Option1.TabIndex = 7
                    .Option2.Focus()
                Else
                    .Label3.Text = "0"
                End If

                If ShowCenterToScreen = True Then
                    .StartPosition = FormStartPosition.CenterScreen
                End If
                .ShowDialog()
                ' Passing style makes AS_UnloadPopUp read and close JK_FrmPopUp instead of
                ' AS_FrmPopUp.
                AS_LoadPopUp_081011 = AS_UnloadPopUp(style)
            End With
        End If
    End Function

    ''' <summary>
    ''' Function to set the selected value for PopUp
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub AS_SetValueForPopUp(Optional ByRef e As Short = Keys.Escape)
        On Error Resume Next
        Dim KeyCode As Short = 0
        ' Val turns the label text into a number: "2" becomes 2, and empty or non-numeric text
        ' becomes 0. Label2 then carries that value to AS_UnloadPopUp.
        KeyCode = Val(AS_FrmPopUp.Label3.Text)
        AS_FrmPopUp.Label2.Text = KeyCode.ToString
        AS_FrmPopUp.Hide()
        AS_FrmPopUp.DialogResult = DialogResult.OK ' ends the modal showing also under Mono, which leaves the other windows disabled when a modal form is only hidden
        KeyCode = 0
    End Sub
    ''' <summary>
    ''' Performs the same hand-off as AS_SetValueForPopUp, but for JK_FrmPopUp, which
    ''' AS_LoadPopUp_081011 shows when style is not 0.
    ''' </summary>
    Public Sub JK_SetValueForPopUp(Optional ByRef e As Short = Keys.Escape)
        On Error Resume Next
        Dim KeyCode As Short = 0
        KeyCode = Val(JK_FrmPopUp.Label3.Text)
        JK_FrmPopUp.Label2.Text = KeyCode.ToString
        JK_FrmPopUp.Hide()
        JK_FrmPopUp.DialogResult = DialogResult.OK ' ends the modal showing also under Mono, which leaves the other windows disabled when a modal form is only hidden
        KeyCode = 0
    End Sub
    ''' <summary>
    ''' Function to close the PopUp Form
    ''' </summary>
    ''' <returns>Option selected for PopUp</returns>
    ''' <remarks></remarks>
    Private Function AS_UnloadPopUp(Optional ByVal style As Integer = 0) As Short
        On Error Resume Next
        ' Label2 holds the code written by the matching SetValueForPopUp sub, so it must be read
        ' before Close; an empty label yields 0.
        If style = 0 Then
            AS_UnloadPopUp = Val(AS_FrmPopUp.Label2.Text)
            AS_FrmPopUp.Close()
        Else
            AS_UnloadPopUp = Val(JK_FrmPopUp.Label2.Text)
            JK_FrmPopUp.Close()
        End If

    End Function


    ''' <summary>
    ''' Shows, updates or closes the shared small progress form. It returns True when the form is
    ''' shown or its text refreshed, and False when it is closed.
    ''' </summary>
    Public Function asShowSmallProgress(Optional ByRef frm As Form = Nothing, Optional ByRef asHeaderCaption As String = "Working...", Optional ByRef asDescription As String = "Plz wait...", Optional ByRef asUnoloadForm As Boolean = False, Optional ByRef asDisableFormWhileProgress As Boolean = True, Optional ByRef ImageSet As Short = 1, Optional ByRef BackGroundImage As Short = 1, Optional ByRef FontColor As String = "&H8000000F") As Boolean
        On Error Resume Next
        Dim FunReturn As Boolean = True

        With asfrmsmallprogress
            ' A ticked Check1 on the progress form forces the close path whatever the arguments
            ' ask, re-enabling frm and clearing isLoaded.
            If Not .Check1.Checked Then
                If asUnoloadForm = False Then
                    ' On the first show, the labels, colours, background and owner name are set,
                    ' and frm is disabled when asDisableFormWhileProgress is True. Later calls
                    ' while isLoaded is True only refresh the two texts and the owner name.
                    If isLoaded = False Then
                        .Label1.Text = asHeaderCaption
                        .Label2.Text = asDescription
                        If frm IsNot Nothing Then
                            If asDisableFormWhileProgress = True Then
                                frm.Enabled = False
                            Else
                                frm.Enabled = True
                            End If
                        End If
                        ' BackGroundImage indexes ImageList3 directly, and that collection counts
                        ' from zero, so the default 1 picks the second image.
                        .BackgroundImage = .ImageList3.Images.Item(BackGroundImage)
                        If frm IsNot Nothing Then .Label4.Text = frm.Name Else .Label4.Text = ""
                        ' ColorTranslator.FromHtml parses FontColor, and the same colour is
                        ' applied to both text labels.
                        .Label1.ForeColor = System.Drawing.ColorTranslator.FromHtml(FontColor)
                        .Label2.ForeColor = System.Drawing.ColorTranslator.FromHtml(FontColor)
                        .lblImageSet.Text = CStr(ImageSet)
                        ' Show(frm) makes frm the owner, so the progress form stays above it;
                        ' without frm the form is shown unowned and Label4 is left empty.
                        If frm IsNot Nothing Then .Show(frm) Else .Show()

                        isLoaded = True
                        If .Timer1.Enabled = False Then .Timer1.Enabled = True
                        FunReturn = True
                    Else
                        If frm IsNot Nothing Then .Label4.Text = frm.Name
                        .Label1.Text = asHeaderCaption
                        .Label2.Text = asDescription

                        If .Timer1.Enabled = False Then .Timer1.Enabled = True
                        FunReturn = True
                    End If
                Else

                    ' Closing re-enables frm and clears isLoaded, so the next call shows the form
                    ' afresh with all settings applied again.
                    If frm IsNot Nothing Then frm.Enabled = True
                    isLoaded = False

                    asfrmsmallprogress.Close()
                    FunReturn = False
                End If
            Else
                If frm IsNot Nothing Then frm.Enabled = True
                isLoaded = False

                asfrmsmallprogress.Close()
                FunReturn = False
            End If
        End With
        asShowSmallProgress = FunReturn
        FunReturn = Nothing


    End Function

    ''' <summary>
    ''' Passes -1 (HWND_TOPMOST) as the insert-after handle to SetWindowPos and returns its result:
    ''' nonzero on success, 0 on failure or when an error was skipped.
    ''' </summary>
    Public Function Set_TOPMOST_WINDOW(ByRef K_hwnd As Integer) As Integer
        'Top Most Window

        On Error Resume Next
        Dim K As Integer
        Dim M As Integer
        K = SetWindowPos(K_hwnd, -1, 0, 0, 0, 0, M)
        Set_TOPMOST_WINDOW = K

        K = Nothing
        M = Nothing

    End Function

    ''' <summary>
    ''' Passes -2 (HWND_NOTOPMOST) to SetWindowPos to take the window out of the topmost band and
    ''' returns the API result, nonzero on success.
    ''' </summary>
    Public Function Set_NONTOPMOST_WINDOW(ByRef K_hwnd As Integer) As Integer
        On Error Resume Next
        Dim K As Integer
        Dim M As Integer
        K = SetWindowPos(K_hwnd, -2, 0, 0, 0, 0, M)
        Set_NONTOPMOST_WINDOW = K
        K = Nothing
        M = Nothing
    End Function

    ''' <summary>
    ''' Classifies the last path segment. It returns 2 if the segment is longer than 8 characters, 1
    ''' if it is at most 8 characters and contains a space, and otherwise 0. For example, "C:\Prog
    ''' Files\My App" yields "My App", 6 characters with a space, so 1; "C:\Apps\PMS.exe" yields
    ''' "PMS.exe", 7 characters with no space, so 0.
    ''' </summary>
    Public Function AppPathCheck(ByRef path As Object) As Byte

        On Error Resume Next

        Dim VSP_val As String = String.Empty
        Dim Kfile As String = String.Empty

        Kfile = path
        Dim kk As Integer
        ' Scanning backwards finds the last backslash; a path with no backslash, or one ending in
        ' a backslash, leaves VSP_val empty and the result is 0.
        For kk = Len(Kfile) To 1 Step -1
            If Mid(Kfile, kk, 1) = "\" Then
                VSP_val = Mid(Kfile, kk + 1)
                Exit For
            End If
        Next kk

        If Len(VSP_val) <= 8 Then
            For kk = Len(VSP_val) To 1 Step -1
                If Mid(VSP_val, kk, 1) = " " Then
                    AppPathCheck = 1
                    Exit Function
                End If
            Next kk
        Else
            If Len(VSP_val) > 8 Then
                AppPathCheck = 2
                Exit Function
            End If
        End If

        VSP_val = Nothing
        kk = Nothing
        Kfile = Nothing

    End Function

    ''' <summary>
    ''' Returns True only when width is below 800 and height is below 600. For example, 640x480
    ''' gives True, while 800x480 or 1024x768 gives False.
    ''' </summary>
    Public Function ScreenResolution(ByRef X As Object, ByRef Y As Object) As Boolean

        On Error Resume Next

        If Val(X) < 800 And Val(Y) < 600 Then
            ScreenResolution = True
        End If

    End Function

    ''' <summary>
    ''' Returns -1 if either the screen check or the date-format check fails, and 0 otherwise; each
    ''' failing check asks the user before changing anything.
    ''' </summary>
    Public Function ConfigApp() As Short

        On Error Resume Next

        Dim Msg_Status As MsgBoxResult
        ' Converting pixels to twips and dividing by twips per pixel gives back the pixel count,
        ' e.g. 1024 pixels at 15 twips per pixel is 15360 / 15 = 1024.
        Dim KK_ScreenW As Object = VB6.PixelsToTwipsX(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width) / VB6.TwipsPerPixelX()
        Dim KK_ScreenH As Object = VB6.PixelsToTwipsY(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height) / VB6.TwipsPerPixelY()

        If ScreenResolution(KK_ScreenW, KK_ScreenH) = True Then
            ConfigApp = -1
            Msg_Status = MsgBox("Invalid Screen Resolution" & vbCrLf & "Now System screen Resolution Change", MsgBoxStyle.YesNo)
            If Msg_Status = MsgBoxResult.Yes Then
                Call ChangeScreenResolutionK()
            End If
        Else
        End If

        ' A True result from SystemDateFormat counts as a wrong date format; answering Yes calls
        ' ChangeShortDateFormatK.
        If SystemDateFormat() = True Then
            ConfigApp = -1
            Msg_Status = MsgBox("Invalid System Date Format" & vbCr & "Change System Date Format to DD/MM/YYYY ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question)
            If Msg_Status = MsgBoxResult.Yes Then
                Call ChangeShortDateFormatK()
            End If
        End If
        Msg_Status = Nothing

    End Function

    ''' <summary>
    ''' Reads display modes into a DEVMODE, sets 800x600 as the new size, applies it, and then
    ''' offers to restart Windows.
    ''' </summary>
    Public Sub ChangeScreenResolutionK()

        On Error Resume Next
        'Initialize the DEVMODE structure to change the screen resolution
        Dim i As Integer
        Dim vDevM As DEVMODE
        Dim vIdx As Integer
        Dim vResult As Boolean

        ' Enumerates display modes from index 0 until EnumDisplaySettings returns False, leaving
        ' the structure as filled by the last calls.
        Do
            vResult = EnumDisplaySettings(0, vIdx, vDevM)
            vIdx = vIdx + 1
        Loop While vResult

        'we want to change the width and height
        vDevM.dmFields = 1572864 'DM_PELSWIDTH Or DM_PELSHEIGHT
        'change the width
        vDevM.dmPelsWidth = 800
        'change the height
        vDevM.dmPelsHeight = 600
        'now change the screen resolution
        i = ChangeDisplaySettings(vDevM, 1)

        ' Flag 2 passed to ExitWindowsEx is EWX_REBOOT, so Windows is asked to restart, but only
        ' after the user answers Yes.
        Dim IR As Integer
        If MsgBox(" Restart System ?" & vbCrLf & "Restart After Changes", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            IR = ExitWindowsEx(2, 0)
        End If

        IR = Nothing
        vDevM = Nothing
        i = Nothing
        vResult = Nothing
        vIdx = Nothing

    End Sub

End Module
