' Detects user idleness from the system's last-input tick and starts a screen saver once idle
' seconds reach WaitTime. It also builds a list of existing slide files under WArea\PPS from a
' Festival query. Settings live in a one-row sSaverSetting table: AcceptScreenSaverSetting
' validates frmScreenSaverSetting and writes that row, and getScreenSaverSetting reads it back
' into the form. getScreenSaverSaverList turns the row into the Festival SQL and sets WaitTime,
' isON, P_PRIORITY and the TimerSaver timer. LoadScreenSaverjk needs that SQL, isON and P_PRIORITY
' to be set first, and caches its list after the first non-empty read.
Option Strict Off
Option Explicit On
Module modScreenSaver
    Public sIndexjk As Integer
    Public eIndexjk As Integer


    Declare Function timeGetTime Lib "winmm.dll" () As Long
    Declare Function GetTickCount Lib "kernel32" () As Long

    Declare Function TerminateProcess Lib "kernel32" (ByVal hProcess As Integer, ByVal uExitCode As Integer) As Integer
    ''' <summary>
    ''' Stays 0 until LoadScreenSaverjk has walked a non-empty Festival result, then becomes 1 so
    ''' later calls return the cached ImageListjk without querying; this module only ever sets it to
    ''' 1.
    ''' </summary>
    Private LoadScreenSaverState As Integer = 0
    Public IdleCtr As Integer

    ''' <summary>
    ''' Set by CheckIdle when the idle threshold is crossed, so the screen saver starts once per
    ''' idle period; cleared only by CheckIdleStop.
    ''' </summary>
    Public isIdle As Boolean
    ''' <summary>
    ''' Mirrors the isActive column, set by getScreenSaverSaverList; LoadScreenSaverjk builds no
    ''' list while it is False.
    ''' </summary>
    Public isON As Boolean

    ''' <summary>
    ''' Layout passed to GetLastInputInfo: cbSize must hold the structure's marshalled size (8 bytes
    ''' for two Integers) and dwTime receives the tick count, in milliseconds, of the last keyboard
    ''' or mouse input.
    ''' </summary>
    Public Structure LASTINPUTINFO
        Public cbSize As Integer
        Public dwTime As Integer
    End Structure

    Public Declare Function GetLastInputInfo Lib "User32.dll" (ByRef plii As LASTINPUTINFO) As Boolean

    ''' <summary>
    ''' Returns whole seconds since the last user input; if GetLastInputInfo fails the function
    ''' falls through and returns 0, which callers read as not idle.
    ''' </summary>
    Function fnIdleTime() As Integer
        On Error Resume Next
        Dim lastMovementInSeconds As Integer
        Dim lastInput As LASTINPUTINFO
        lastInput = New LASTINPUTINFO
        ' The API requires cbSize to be filled in before the call.
        lastInput.cbSize = System.Runtime.InteropServices.Marshal.SizeOf(lastInput)

        If GetLastInputInfo(lastInput) = True Then
            lastMovementInSeconds = Environment.TickCount - lastInput.dwTime
            ' The millisecond difference divided by 1000 gives a Double, which Option Strict Off
            ' rounds to Integer with banker's rounding: 2500 ms gives 2, 3500 ms gives 4.
            fnIdleTime = lastMovementInSeconds / 1000
            lastInput = Nothing
            Exit Function
        End If
        lastInput = Nothing

    End Function
    Declare Function GetAsyncKeyState Lib "user32" (ByVal vKey As Integer) As Short
    ''' <summary>
    ''' Compares idle seconds with WaitTime, which getScreenSaverSaverList sets in seconds; with
    ''' WaitTime 300 this fires at the first check after five idle minutes. isIdle stops later
    ''' checks from starting it again until CheckIdleStop clears it.
    ''' </summary>
    Public Sub CheckIdle()
        On Error Resume Next
        If fnIdleTime() >= WaitTime And isIdle = False Then
            isIdle = True
            ' Splitting on a space yields a one-element array holding "/s" as the argument list.
            StartScreenSaver(Split("/s", " "))
        End If
    End Sub

    ''' <summary>
    ''' Clears isIdle only when input happened within the last 3 seconds and GetAsyncKeyState for
    ''' key code 32 returns exactly 1. In the Win32 API that means the low bit (pressed since the
    ''' previous query) is set and the high bit (held down now) is clear. Any other input leaves
    ''' isIdle True.
    ''' </summary>
    Public Sub CheckIdleStop()
        On Error Resume Next
        Dim R As Integer
        If fnIdleTime() < 3 And isIdle = True Then
            R = GetAsyncKeyState(32)
            If R = 1 Then
                isIdle = False
            End If
        End If
        R = Nothing
    End Sub

    ''' <summary>
    ''' Full paths of slide files collected by LoadScreenSaverjk; entries are only ever added, so
    ''' the list acts as a cache for the module's lifetime.
    ''' </summary>
    Dim ImageListjk As New ArrayList
    ''' <summary>
    ''' Festival query text returned by getScreenSaverSaverList and assigned in
    ''' AcceptScreenSaverSetting; LoadScreenSaverjk opens it unchanged.
    ''' </summary>
    Public strSqlFestival As String = String.Empty

    ''' <summary>
    ''' Returns slide paths for festivals whose display window includes today. The first call that
    ''' finds Festival rows while isON is True fills ImageListjk, and later calls return that same
    ''' list. When isON is False or the query is empty, the current, possibly empty, list is
    ''' returned and the next call queries again.
    ''' </summary>
    Public Function LoadScreenSaverjk() As String()
        On Error Resume Next
        If LoadScreenSaverState = 1 Then
            Return ImageListjk.ToArray(GetType(String))
        End If
        Dim strFileLocation As String = String.Empty
        Dim dtFestDate As Date
        Dim strFestDate As String = String.Empty
        Dim priorityStartDate As Date
        Dim priorityEndDate As Date
        Dim rsTmp As ADODB.Recordset
        rsTmp = New ADODB.Recordset
        If isON = True Then
            rsTmp.Open(strSqlFestival, pms.G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            If rsTmp.RecordCount > 0 Then

                Do Until rsTmp.EOF

                    If Not IsDBNull(rsTmp.Fields("FestDate").Value) Then
                        strFestDate = Format(rsTmp.Fields("FestDate").Value, "dd,mmmm")
                    Else
                        strFestDate = ""
                    End If
                    ' FestType 1 is treated as a yearly event: the stored date is moved forward by
                    ' the whole years between it and today, so a date eight years back lands on
                    ' the same day and month this year. A null FestDate falls back to Date.Now in
                    ' both branches.
                    If rsTmp.Fields("FestType").Value = 1 Then
                        dtFestDate = DateAdd(DateInterval.Year, DateDiff(DateInterval.Year, IIf(IsDBNull(rsTmp.Fields("FestDate").Value), Date.Now, rsTmp.Fields("FestDate").Value), Today), IIf(IsDBNull(rsTmp.Fields("FestDate").Value), Date.Now, rsTmp.Fields("FestDate").Value))
                    Else
                        dtFestDate = IIf(IsDBNull(rsTmp.Fields("FestDate").Value), Date.Now, rsTmp.Fields("FestDate").Value)
                    End If
                    ' Each priority level gets an inclusive window around the festival date,
                    ' computed in OADate day units. Level 1 runs from 6 days before to 4 after,
                    ' level 2 from 4 before to 2 after, and level 3 from 2 before to 1 after. With
                    ' P_PRIORITY 2, a festival on day D shows from D-4 through D+2.
                    If rsTmp.Fields("Priority").Value = P_PRIORITY And P_PRIORITY = 1 Then
                        priorityStartDate = Date.FromOADate(dtFestDate.ToOADate - 6)
                        priorityEndDate = Date.FromOADate(dtFestDate.ToOADate + 4)
                        If Today >= priorityStartDate And Today <= priorityEndDate Then
                            ' A row is added only if its file exists under WArea\PPS, so a missing
                            ' file drops that festival without any message.
                            If System.IO.File.Exists(WArea & "\PPS\" & rsTmp.Fields("PPTLocation").Value) = True Then
                                ImageListjk.Add(WArea & "\PPS\" & rsTmp.Fields("PPTLocation").Value)
                            End If
                        End If
                    ElseIf rsTmp.Fields("Priority").Value = P_PRIORITY And P_PRIORITY = 2 Then
                        priorityStartDate = Date.FromOADate(dtFestDate.ToOADate - 4)
                        priorityEndDate = Date.FromOADate(dtFestDate.ToOADate + 2)
                        If Today >= priorityStartDate And Today <= priorityEndDate Then
                            If System.IO.File.Exists(WArea & "\PPS\" & rsTmp.Fields("PPTLocation").Value) = True Then
                                ImageListjk.Add(WArea & "\PPS\" & rsTmp.Fields("PPTLocation").Value)
                            End If
                        End If
                    ElseIf rsTmp.Fields("Priority").Value = P_PRIORITY And P_PRIORITY = 3 Then
                        priorityStartDate = Date.FromOADate(dtFestDate.ToOADate - 2)
                        priorityEndDate = Date.FromOADate(dtFestDate.ToOADate + 1)
                        If Today >= priorityStartDate And Today <= priorityEndDate Then
                            If System.IO.File.Exists(WArea & "\PPS\" & rsTmp.Fields("PPTLocation").Value) = True Then
                                ImageListjk.Add(WArea & "\PPS\" & rsTmp.Fields("PPTLocation").Value)
                            End If
                        End If
                    Else
                        strFileLocation = My.Application.Info.DirectoryPath & "\PPS\" + rsTmp.Fields("PPTLocation").Value
                        If System.IO.File.Exists(WArea & "\PPS\" & rsTmp.Fields("PPTLocation").Value) = True Then
                            ImageListjk.Add(WArea & "\PPS\" & rsTmp.Fields("PPTLocation").Value)
                        End If
                    End If
                    rsTmp.MoveNext()
                Loop
                ' Set only after a non-empty result, so an empty query is retried on the next
                ' call.
                LoadScreenSaverState = 1
            End If
        End If
        Return ImageListjk.ToArray(GetType(String))
    End Function

    ''' <summary>
    ''' Validates frmScreenSaverSetting and replaces the sSaverSetting row with the form's values.
    ''' Each enabled filter needs its value filled in; a failed check shows a message, focuses the
    ''' control and exits before the table is touched. After saving, it regenerates strSqlFestival
    ''' through getScreenSaverSaverList. Any exception is shown in a message box.
    ''' </summary>
    Public Sub AcceptScreenSaverSetting()
        Try
            Dim rsOutput As ADODB.Recordset
            Dim strQry As String = String.Empty
            Dim strSQL As String = String.Empty


            With frmScreenSaverSetting

                If .chkDateWise.Checked = True Then
                    ' An empty masked date box reads "  /  /    ", so stripping spaces leaves "//"
                    ' for an unfilled date.
                    If Replace(.MaskEdBox1.Text, " ", "") = "//" Then
                        MsgBox("Please Enter From Date. ???", MsgBoxStyle.Information)
                        .MaskEdBox1.Focus()
                        Exit Sub
                    ElseIf Replace(.MaskEdBox2.Text, " ", "") = "//" Then
                        MsgBox("Please Enter To Date. ???", MsgBoxStyle.Information)
                        .MaskEdBox2.Focus()
                        Exit Sub
                    End If
                End If

                If .chkReligionWise.Checked = True Then
                    If .txtReligion.Text.Trim = "" Then
                        MsgBox("Please Select Religion. ???", MsgBoxStyle.Information)
                        .txtReligion.Focus()
                        Exit Sub
                    End If
                End If

                If .chkStateWise.Checked = True Then
                    If .txtState.Text.Trim = "" Then
                        MsgBox("Please Select State. ???", MsgBoxStyle.Information)
                        .txtState.Focus()
                        Exit Sub
                    End If
                End If

                If .chkPriority.Checked = True Then
                    If .txtPriorityAll.Text.Trim = "" Then
                        MsgBox("Please Select Priority. ???", MsgBoxStyle.Information)
                        .txtPriorityAll.Focus()
                        Exit Sub
                    End If
                End If
                ' With Option Strict Off the numeric Val result is compared against "0" after
                ' conversion, so a zero or non-numeric minute entry stops here without saving.
                If (Val(.txtMin1.Value)) = "0" Then
                    MsgBox("Minute Cannot Be Zero ???", MsgBoxStyle.Information)
                    .txtMin1.Focus()
                Else
                    rsOutput = New ADODB.Recordset
                    strQry = "Select * From sSaverSetting"
                    rsOutput.Open(strQry, pms.G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                    ' Delete removes only the current row; the table is used as a one-row store,
                    ' and getScreenSaverSetting and getScreenSaverSaverList only read it when
                    ' exactly one row exists.
                    If rsOutput.RecordCount > 0 Then
                        rsOutput.Delete()
                    End If
                    If Not rsOutput Is Nothing Then rsOutput.Close()
                    ' Reopened so AddNew works on a fresh recordset after the deletion.
                    strSQL = "Select * From sSaverSetting"
                    rsOutput.Open(strSQL, pms.G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                    rsOutput.AddNew()
                    If .chkDateWise.Checked = True Then
                        rsOutput.Fields("DateWise").Value = True
                    Else
                        rsOutput.Fields("DateWise").Value = False
                    End If
                    Dim strCheck As String = String.Empty
                    strCheck = .MaskEdBox1.Text
                    ' A blank date is stored as NULL; otherwise the text is parsed by CDate and
                    ' written back as MM/dd/yyyy text.
                    If Replace(strCheck.ToString, " ", "") = "//" Then
                        rsOutput.Fields("FromDate").Value = DBNull.Value
                    Else
                        rsOutput.Fields("FromDate").Value = Format(CDate(.MaskEdBox1.Text), "MM/dd/yyyy")
                    End If

                    Dim strCheck1 As String = String.Empty
                    strCheck1 = .MaskEdBox2.Text
                    If Replace(strCheck1.ToString, " ", "") = "//" Then
                        rsOutput.Fields("ToDate").Value = DBNull.Value
                    Else
                        rsOutput.Fields("ToDate").Value = Format(CDate(.MaskEdBox2.Text), "MM/dd/yyyy")
                    End If

                    If .chkReligionWise.Checked = True Then
                        rsOutput.Fields("ReligionWise").Value = True
                    Else
                        rsOutput.Fields("ReligionWise").Value = False
                    End If
                    rsOutput.Fields("Religion").Value = .txtReligion.Text.Trim
                    If .chkStateWise.Checked = True Then
                        rsOutput.Fields("StateWise").Value = True
                    Else
                        rsOutput.Fields("StateWise").Value = False
                    End If
                    If .chkPriority.Checked = True Then
                        rsOutput.Fields("isPriority").Value = True
                    Else
                        rsOutput.Fields("isPriority").Value = False
                    End If
                    ' AllPriority is left unset on the new row when the priority box is empty.
                    If Not .txtPriorityAll.Text.Trim = "" Then
                        rsOutput.Fields("AllPriority").Value = Val(.txtPriorityAll.Text)
                    End If
                    rsOutput.Fields("State").Value = .txtState.Text.Trim
                    rsOutput.Fields("WaitTime").Value = Val(.txtMin1.Value)
                    ' If neither option is checked, isActive is left unset on the new row.
                    If .optON.Checked = True Then
                        rsOutput.Fields("isActive").Value = True
                    ElseIf .optOFF.Checked = True Then
                        rsOutput.Fields("isActive").Value = False
                    End If
                    rsOutput.Update()
                    If Not rsOutput Is Nothing Then rsOutput.Close()
                    ' Rebuilding here also applies the new WaitTime, isON and timer state at once,
                    ' since getScreenSaverSaverList sets them as side effects.
                    strSqlFestival = getScreenSaverSaverList()
                    MsgBox("Setting Saved!", MsgBoxStyle.Information, "Screen Saver Setting!!!")
                End If
            End With
            Try
                strQry = Nothing
                strSQL = Nothing
                rsOutput = Nothing
            Catch ex As Exception

            End Try
        Catch Ex As Exception
            MsgBox(Ex.Message, MsgBoxStyle.Information, "Screen Saver Setting!!!")
        End Try
    End Sub
    ''' <summary>
    ''' Loads the sSaverSetting row into frmScreenSaverSetting, leaving the form untouched unless
    ''' the table holds exactly one row. Dates show as dd/MM/yyyy, and a NULL date shows the empty
    ''' mask "  /  /    ".
    ''' </summary>
    Public Sub getScreenSaverSetting()
        On Error Resume Next
        Dim strQry As String = String.Empty
        Dim rsOutput As ADODB.Recordset
        With frmScreenSaverSetting
            rsOutput = New ADODB.Recordset
            strQry = "Select * From sSaverSetting"
            rsOutput.Open(strQry, pms.G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            If rsOutput.RecordCount = 1 Then
                If rsOutput.Fields("DateWise").Value = True Then
                    .chkDateWise.Checked = True
                Else
                    .chkDateWise.Checked = False
                End If
                If IsDBNull(rsOutput.Fields("FromDate").Value) Then
                    .MaskEdBox1.Text = "  /  /    "
                Else
                    .MaskEdBox1.Text = Format(CDate(rsOutput.Fields("FromDate").Value), "dd/MM/yyyy")
                End If
                If IsDBNull(rsOutput.Fields("ToDate").Value) Then
                    .MaskEdBox2.Text = "  /  /    "
                Else
                    .MaskEdBox2.Text = Format(CDate(rsOutput.Fields("ToDate").Value), "dd/MM/yyyy")
                End If
                If rsOutput.Fields("ReligionWise").Value = True Then
                    .chkReligionWise.Checked = True
                Else
                    .chkReligionWise.Checked = False
                End If
                If Not IsDBNull(rsOutput.Fields("Religion").Value) Then
                    .txtReligion.Text = rsOutput.Fields("Religion").Value
                Else
                    .txtReligion.Text = ""
                End If
                If rsOutput.Fields("StateWise").Value = True Then
                    .chkStateWise.Checked = True
                Else
                    .chkStateWise.Checked = False
                End If
                If Not IsDBNull(rsOutput.Fields("State").Value) Then
                    .txtState.Text = rsOutput.Fields("State").Value
                Else
                    .txtState.Text = ""
                End If
                ' P_PRIORITY takes allPriority only when the priority filter is on, otherwise 0,
                ' and 0 displays as an empty priority box.
                If rsOutput.Fields("isPriority").Value = True Then
                    .chkPriority.Checked = True
                    If Not IsDBNull(rsOutput.Fields("allPriority").Value) Then
                        P_PRIORITY = rsOutput.Fields("allPriority").Value
                    Else
                        P_PRIORITY = ""
                    End If
                Else
                    .chkPriority.Checked = False
                    P_PRIORITY = 0
                End If
                If Not P_PRIORITY = 0 Then
                    .txtPriorityAll.Text = P_PRIORITY
                Else
                    .txtPriorityAll.Text = ""
                End If
                If Not IsDBNull(rsOutput.Fields("WaitTime").Value) Then
                    .txtMin1.Value = rsOutput.Fields("WaitTime").Value
                Else
                    .txtMin1.Value = ""
                End If
                ' Keeps the UpDown control in step with the minute value just loaded.
                .UpDown1.Text = Val(.txtMin1.Value)
                If rsOutput.Fields("isActive").Value = True Then
                    .optON.Checked = True
                Else
                    If rsOutput.Fields("isActive").Value = False Then
                        .optOFF.Checked = True
                    End If
                End If
                ' The recordset is closed only inside this one-row branch.
                If Not rsOutput Is Nothing Then rsOutput.Close()
            End If
        End With
        strQry = Nothing
        rsOutput = Nothing
    End Sub
    ''' <summary>
    ''' Builds the Festival SELECT from the sSaverSetting row and returns it as text, typed Object
    ''' since no return type is declared. As side effects it sets P_PRIORITY, WaitTime and isON, and
    ''' starts or stops MDIForm1.TimerSaver at a 1000 ms interval. Filters are appended in a fixed
    ''' order: date range, religion, state, priority, then ORDER BY FestDate.
    ''' </summary>
    Public Function getScreenSaverSaverList()
        On Error Resume Next
        Dim strTodate As String = String.Empty
        Dim strFromDate As String = String.Empty
        Dim strQry As String = String.Empty
        Dim strSQL As String = String.Empty
        Dim rsTmp As ADODB.Recordset
        rsTmp = New ADODB.Recordset
        strSQL = "Select * From sSaverSetting"
        rsTmp.Open(strSQL, pms.G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        strQry = "Select * From Festival"
        ' P_PRIORITY is read from allPriority before the row-count check; the priority filter
        ' appended near the end depends on it.
        If Not IsDBNull(rsTmp.Fields("allPriority").Value) Then
            P_PRIORITY = rsTmp.Fields("allPriority").Value
        Else
            P_PRIORITY = ""
        End If
        If rsTmp.RecordCount = 1 Then

            ' " Where " is added when any of the four flags is set, and each later filter brings
            ' its own leading " AND ".
            If rsTmp.Fields("DateWise").Value = True Or rsTmp.Fields("ReligionWise").Value = True Or rsTmp.Fields("StateWise").Value = True Or rsTmp.Fields("isPriority").Value = True Then
                strQry = strQry & " Where "
            End If

            If rsTmp.Fields("DateWise").Value = True Then
                If Not IsDBNull(rsTmp.Fields("FromDate").Value) Then
                    strFromDate = Format(rsTmp.Fields("FromDate").Value, "dd/MM/yyyy")
                Else
                    strFromDate = ""
                End If
                If Not IsDBNull(rsTmp.Fields("ToDate").Value) Then
                    strTodate = Format(rsTmp.Fields("ToDate").Value, "dd/MM/yyyy")
                Else
                    strTodate = ""
                End If
                ' Dates go in as dd/MM/yyyy inside # delimiters, and rows with a null FestDate
                ' always pass the date filter.
                strQry = strQry & " ((FestDate >= #" & strFromDate & "# AND FestDate <= #" & strTodate & "#) Or  FestDate is null) "
            End If
            If rsTmp.Fields("ReligionWise").Value = True Then
                ' A stored value of "ALL" skips the filter; single quotes in the value are doubled
                ' before it goes into the SQL string.
                If Not rsTmp.Fields("Religion").Value = "ALL" Then
                    strQry = strQry & " AND "
                    strQry = strQry & "  LTrim(RTrim(Religion)) = '" & Replace(rsTmp.Fields("Religion").Value.ToString().Trim, "'", "''") & "' "
                End If
            End If

            If rsTmp.Fields("StateWise").Value = True Then
                If Not rsTmp.Fields("State").Value = "ALL" Then
                    If rsTmp.Fields("StateWise").Value = True Then
                        strQry = strQry & " AND "
                    End If
                    strQry = strQry + " LTrim(RTrim(State)) = '" & Replace(LTrim(RTrim(rsTmp.Fields("State").Value)), "'", "''") & "' "
                End If
            End If

            ' Stored minutes become seconds for comparison with fnIdleTime: 5 gives 300, and zero
            ' or a negative value falls back to 180.
            If rsTmp.Fields("WaitTime").Value <= 0 Then
                WaitTime = 180
            Else
                WaitTime = rsTmp.Fields("WaitTime").Value * 60
            End If
            If rsTmp.Fields("isActive").Value = True Then
                isON = True
                pms.MDIForm1.TimerSaver.Interval = 1000
                pms.MDIForm1.TimerSaver.Start()
            ElseIf rsTmp.Fields("isActive").Value = False Then
                isON = False
                pms.MDIForm1.TimerSaver.Interval = 1000
                pms.MDIForm1.TimerSaver.Stop()
            End If
            If Not rsTmp Is Nothing Then rsTmp.Close()

        End If
        ' With DateWise on, a religion chosen and P_PRIORITY 2, the text becomes the Festival
        ' select, then " Where ", the date clause, the religion clause, " AND Priority = 2" and
        ' finally " ORDER BY FestDate".
        If P_PRIORITY <> 0 Then
            strQry = strQry & " AND Priority = " & P_PRIORITY
        End If
        strQry = strQry & " ORDER BY FestDate"
        getScreenSaverSaverList = strQry
        strTodate = Nothing
        strFromDate = Nothing
        strQry = Nothing
        strSQL = Nothing
        rsTmp = Nothing
    End Function
    ''' <summary>
    ''' P_PRIORITY is the priority level used both as the SQL filter and to choose the date window
    ''' in LoadScreenSaverjk; 0 means no priority filter.
    ''' </summary>
    Private P_PRIORITY As Short, P_PRIORITYDATE As Short, P_PRIORITYRELIGION As Short, P_PRIORITYSTATE As Short
    ''' <summary>
    ''' Idle threshold in seconds, set by getScreenSaverSaverList and compared against fnIdleTime in
    ''' CheckIdle.
    ''' </summary>
    Public WaitTime As Long
    Private P_Max As Integer, LI As Integer, P_arr(200) As Integer

End Module
