' Helpers for number entry boxes backed by an ADODB connection: PageUp and PageDown step a box to
' the nearest number that has a row, Insert gives the next free number, and a popup lists report
' files just below a box. A table named XXX holds marker rows whose Sno is the table name joined
' to the number, stamped with computer name, operator and an optional window ID. The SK_Savemulti
' functions add such a row when none exists, and SK_CheckMultiIntSno deletes the row keyed by a
' sibling box's number before copying the new number into that box. The module also holds shared
' public settings and Win32 declarations.
Option Strict Off
Option Explicit On
Imports System.IO
Imports ADODB
Partial Module Sk_Mod_Req_Globalfunction


    Private Const SWP_FRAMECHANGED As Short = &H20 'The frame changed: send WM_NCCALCSIZE
    Public Declare Function GetComputerName Lib "kernel32" Alias "GetComputerNameA" (ByVal lpBuffer As String, ByRef nSize As Integer) As Integer

    Public Declare Function GetComputerNameW Lib "kernel32" Alias "GetComputerNameW" (ByRef lpBuffer As Object, ByRef nSize As Integer) As Integer  'As Variant
    Public Const SW_SHOWMAXIMIZED As Short = 3

    Declare Function ShellExecute Lib "shell32.dll" Alias "ShellExecuteA" (ByVal hwnd As Integer, ByVal lpOperation As String, ByVal lpFile As String, ByVal lpParameters As String, ByVal lpDirectory As String, ByVal nShowCmd As Integer) As Integer

    Public Declare Function SetWindowsHook Lib "user32" Alias "SetWindowsHookA" (ByVal nFilterType As Integer, ByVal pfnFilterProc As Integer) As Integer
    Public Declare Function SetWindowsHookEx Lib "user32" Alias "SetWindowsHookExA" (ByVal idHook As Integer, ByVal lpfn As Integer, ByVal hmod As Integer, ByVal dwThreadId As Integer) As Integer
    Declare Sub keybd_event Lib "user32" (ByVal bVk As Byte, ByVal bScan As Byte, ByVal dwFlags As Integer, ByVal dwExtraInfo As Integer)
    Declare Function GetAsyncKeyState Lib "user32" (ByVal vKey As Integer) As Short
    Public dtSaleQtyF2 As New DataSet
    Public Key_g1 As Integer
    Public Key_g2 As Short
    Public asOperatorWisePartyForSaleTOUTPack As String = String.Empty
    Public asOperatorWisePartyForSaleTOUTPackCount As Short
    Public SelCompanyIndex As Integer
    Public pmsSaleInvMaxNo As New Dictionary(Of String, Long)
    Public pmsLockSALEEntry_Reg As Short
    Public pmsLockTOUTEntry_Reg As Short
    Public pmsLockPACKEntry_Reg As Short
    Public pmsLockALL_Reg As Short
    Public pmsLicenseExpired As Boolean

    Public ExFrm As Form
    Public pmsGSTActive As Boolean
    Public pmsIxvalinEnt As Boolean
    Public pmsApplicationId As Integer
    Public schemeUsages As Integer
    Public isBillsOnCloudActive As Boolean
    Public isChangeCompanyThroughMenu As Boolean = False
    Private ReadOnly _orgListResizeProfiles As New Dictionary(Of IntPtr, OrgListResizeProfile)
    Private ReadOnly _loginResizeProfiles As New Dictionary(Of IntPtr, FormResizeProfile)

    ''' <summary>
    ''' Asks for confirmation only when the checkbox is checked, showing MSG followed by "Are You
    ''' Sure ?". Only a Yes answer returns True, and an unchecked box returns True without any
    ''' prompt.
    ''' </summary>
    Public Function SK_UnloadForm(ByRef P_Chk As System.Windows.Forms.CheckBox, Optional ByVal MSG As String = "Reject ???") As Boolean
        On Error Resume Next
        If P_Chk.CheckState = System.Windows.Forms.CheckState.Checked Then
            Dim jkAnswer As Object
            jkAnswer = MsgBox(MSG & vbCr & "Are You Sure ?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question)
            If jkAnswer = MsgBoxResult.Yes Then
                SK_UnloadForm = True
            Else
                SK_UnloadForm = False
            End If
        Else
            SK_UnloadForm = True
        End If
    End Function

#Region "RIGHT-DOWN Function for OrgList "

    ''' <summary>
    ''' Moves P_Nbox to a neighbouring key of Tbl by the number in column Fd1, compared through Val
    ''' in the query. PageUp goes to the next lower number that has a row, PageDown to the next
    ''' higher one, and Insert to one past the maximum. Fd2 is only the column selected while
    ''' probing. Other key codes leave the box unchanged.
    ''' </summary>
    Public Function SK_PrevIntSno(ByRef KeyCode As Short, ByRef P_Nbox As System.Windows.Forms.TextBox, ByVal Fd1 As String, ByVal Fd2 As String, ByVal Tbl As String, ByVal P_Cnn As ADODB.Connection)
        On Error Resume Next
        Dim Maxsv, jkCounter, jkSv As Integer
        Select Case KeyCode
            Case Keys.PageUp
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                Dim P_Rs1 As ADODB.Recordset
                P_Rs1 = New ADODB.Recordset
                P_Rs1.Open("Select Min(val(" & Fd1 & ")) as sv From " & Tbl & " ", P_Cnn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                ' On an empty table the aggregate is Null, so CInt fails. Under Resume Next the
                ' assignment is skipped and Maxsv stays 0, which the next line turns into 1.
                Maxsv = CInt(P_Rs1.Fields(0).Value)
                If Val(Maxsv) <= 0 Then Maxsv = 1
                ' A box already at or below the minimum is set to the minimum instead of being
                ' searched downward.
                If Val(P_Nbox.Text) > Val(Maxsv) Then
                    jkSv = Val(P_Nbox.Text) - 1
                    jkCounter = 0
                    ' Probes one number at a time, closing and reopening the recordset for each
                    ' query. The static cursor makes RecordCount reliable, so the loop ends at the
                    ' first number that has a row. Example: box 7, rows for 3 and 5: probe 6 finds
                    ' nothing, probe 5 finds one row, jkSv is then 4, and the step below restores
                    ' it to 5.
                    Do Until jkCounter > 0
                        P_Rs1.Close()
                        P_Rs1.Open("Select " & Fd2 & "  From " & Tbl & " Where Val(" & Fd1 & ") = '" & jkSv & "'", P_Cnn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                        jkCounter = P_Rs1.RecordCount
                        jkSv = Val(jkSv) - 1
                    Loop
                    ' Undoes the extra decrement made after the matching probe.
                    jkSv = Val(jkSv) + 1
                    P_Nbox.Text = jkSv
                Else
                    P_Nbox.Text = Val(Maxsv)
                End If
                P_Rs1.Close()
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            Case Keys.PageDown
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                Dim P_Rs1 As ADODB.Recordset
                P_Rs1 = New ADODB.Recordset
                P_Rs1.Open("Select Max(val(" & Fd1 & ")) as sv From " & Tbl & " ", P_Cnn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                Maxsv = CInt(P_Rs1.Fields(0).Value)
                If Val(Maxsv) <= 0 Then Maxsv = 1
                ' Mirror of PageUp. Example: box 4, max 9, a row for 6: probes 5 and then 6, jkSv
                ' ends at 7, and the next step sets the box to 6.
                If Val(P_Nbox.Text) < Val(Maxsv) Then
                    jkSv = Val(P_Nbox.Text) + 1
                    jkCounter = 0
                    Do Until jkCounter > 0
                        P_Rs1.Close()
                        P_Rs1.Open("Select " & Fd2 & "  From " & Tbl & " Where Val(" & Fd1 & ") = '" & jkSv & "'", P_Cnn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                        jkCounter = P_Rs1.RecordCount
                        jkSv = Val(jkSv) + 1
                    Loop
                    ' Undoes the extra increment made after the matching probe.
                    jkSv = Val(jkSv) - 1
                    P_Nbox.Text = jkSv
                Else
                    P_Nbox.Text = Val(Maxsv)
                End If
                P_Rs1.Close()
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            Case Keys.Insert
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                Dim P_Rs1 As ADODB.Recordset
                P_Rs1 = New ADODB.Recordset
                P_Rs1.Open("Select max(val(" & Fd1 & ")) as sv From " & Tbl & " ", P_Cnn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                ' With no rows the conversion fails and Maxsv stays 0, so the box becomes 1.
                ' Example: max 41 gives 42.
                Maxsv = CInt(P_Rs1.Fields(0).Value)
                Maxsv = Maxsv + 1
                ' Only a maximum of -1 or lower reaches the Else branch and is replaced by 1.
                If Maxsv > 0 Then
                    P_Nbox.Text = Maxsv
                Else
                    Maxsv = 1
                    P_Nbox.Text = Maxsv
                End If
                P_Rs1.Close()
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        End Select
    End Function
#End Region

#Region "GENREATE NEW INT SNO FOR ORGLIST SAVE OR MASTER SAVE "
    ''' <summary>
    ''' Returns one more than the largest Val(Fd) in Tbl, typed as Object. Example: max 41 returns
    ''' 42. An empty table makes CLng fail under Resume Next, leaving 0, so the result is 1. Nothing
    ''' is written, so the number is not held by this call.
    ''' </summary>
    Public Function SK_NewIntSNo(ByVal Fd As String, ByVal Tbl As String, ByVal P_Cnn As ADODB.Connection)
        On Error Resume Next
        Dim P_Rs1 As ADODB.Recordset
        Dim Maxsv As Long
        P_Rs1 = New ADODB.Recordset
        P_Rs1.Open("Select max(val(" & Fd & ")) as sv From " & Tbl & " ", P_Cnn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        Maxsv = CLng(P_Rs1.Fields(0).Value)
        Maxsv = Maxsv + 1
        If Maxsv > 0 Then
            SK_NewIntSNo = Maxsv
        Else
            Maxsv = 1
            SK_NewIntSNo = Maxsv
        End If
        P_Rs1.Close()
    End Function
#End Region

#Region "FOR DISPLAY REPORT LIST AT CTRL+P PRESSED OF P_NBOX & UPDATE OF REPORT INFILE "
    ''' <summary>
    ''' Fills SK_FrmSelection's grid with the names of the .rpt files in the application directory
    ''' and places the form under P_Nbox. It shows the form modally, and when Text2 comes back as
    ''' zero, it copies Text1 into P_Nbox and moves focus to P_Sbox.
    ''' </summary>
    Public Function Sk_PrintReportList(ByRef P_Nbox As System.Windows.Forms.Control, ByVal P_Sql As Object, ByVal P_Title As Object, ByVal P_Con As ADODB.Connection, ByRef P_Sbox As System.Windows.Forms.Control)
        On Error Resume Next
        Dim jkSql As String
        Dim jkMorerecord, jkCounter As Integer
        Dim P_Rs1 As ADODB.Recordset
        ' Left as Nothing, so the path chosen below is always the application directory.
        Dim rptPath As Object = Nothing

        With SK_FrmSelection
            .Text1.Text = ""
            .Text2.Text = ""
            ' Carries the box's current text into the form; a non-blank value is passed to
            ' SK_Resetgridtext after the grid is filled.
            .Label1.Text = LTrim(RTrim((P_Nbox.Text)))

            ' Set the start position to Manual
            .StartPosition = FormStartPosition.Manual

            ' Get the location of the TextBox P_Nbox relative to the screen
            Dim textBoxLocation As Point = P_Nbox.PointToScreen(New Point(0, P_Nbox.Height + 1)) ' Position the form just below the TextBox
            ' Get the screen's working area (to ensure the form stays within the screen's bounds)
            Dim screenBounds As Rectangle = Screen.PrimaryScreen.WorkingArea

            ' Calculate the initial location of the form
            Dim formLocationX As Integer = textBoxLocation.X
            ' X and Y start at the box's left edge, one pixel below its bottom.
            Dim formLocationY As Integer = textBoxLocation.Y

            ' Check if form would overflow beyond the screen's bottom or right edge
            If formLocationX + .Width > screenBounds.Right Then
                ' If right edge is overflowed, place the form to the left of the TextBox
                formLocationX = Math.Max(screenBounds.Left, screenBounds.Right - .Width)
            End If

            ' Example: Y 700, form height 300, screen bottom 900: 1000 overflows, so Y becomes
            ' 400. Math.Max keeps the form from going above the top of the working area.
            If formLocationY + .Height > screenBounds.Bottom Then
                ' If the form would overflow the bottom edge, move it above the TextBox
                formLocationY = Math.Max(screenBounds.Top, textBoxLocation.Y - .Height)
            End If

            ' Set the form location to adjust dynamically based on TextBox location
            .Location = New Point(formLocationX, formLocationY)

            ' The grid is used as a DataGridView and is rebuilt with one centred column titled by
            ' P_Title on every call.
            With .MSHFlexGrid1
                ' --- STOP THE NEW ROW ---
                .AllowUserToAddRows = False ' Prevents the grid from offering to add a new record.
                .AllowUserToDeleteRows = False ' Good practice with AllowUserToAddRows.
                .ReadOnly = True ' Ensures the data cannot be modified.
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect ' Select the full row for a clean look.
                .MultiSelect = False ' Allow only one row to be selected at a time.
                .RowHeadersVisible = False ' Removes the visual indicator column.
                ' --- Clear any existing columns and rows ---
                .Columns.Clear()
                .Rows.Clear()

                ' --- Create a new column ---
                Dim singleColumn As New DataGridViewTextBoxColumn()
                singleColumn.Name = "Col0"
                singleColumn.HeaderText = P_Title
                singleColumn.Width = 250 ' Set a default width
                singleColumn.HeaderCell.Style.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
                singleColumn.DefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
                .Columns.Add(singleColumn)
            End With

            'report (*.rpt) files are listed from the application directory.
            Dim executionPath As String = If(String.IsNullOrWhiteSpace(rptPath), My.Application.Info.DirectoryPath, rptPath)
            If Directory.Exists(executionPath) Then
                Dim rptFiles As IEnumerable(Of String) = Directory.EnumerateFiles(executionPath, "*.rpt", SearchOption.TopDirectoryOnly)
                For Each rptFile As String In rptFiles
                    Dim labelOnly As String = Path.GetFileNameWithoutExtension(rptFile)
                    ' Each row shows the file name without its extension, in upper case.
                    .MSHFlexGrid1.Rows.Add(labelOnly.ToUpperInvariant)
                Next
            End If

            ' With no report files, a single blank row is added, so the grid is never empty when
            ' shown.
            If .MSHFlexGrid1.Rows.Count = 0 Then
                .MSHFlexGrid1.Rows.Add("")

            End If

            If .Label1.Text.Trim <> "" Then
                Call SK_Resetgridtext(.MSHFlexGrid1, .Label1.Text, 0, 0)
            End If
            jkMorerecord = .MSHFlexGrid1.Rows.Count

            ' Thirteen rows is the visible limit; beyond it the labels report the surplus, e.g. 20
            ' rows shows "7 MORE RECORDS".
            If jkMorerecord > 13 Then
                .Label2.Visible = True
                .Label3.Visible = True
                .Label3.Text = (jkMorerecord - 13).ToString & " MORE RECORDS"
            Else
                .Label2.Visible = False
                .Label3.Visible = False
            End If
            .ShowDialog()
            ' Text2 was cleared before showing, so the result is accepted unless the form set
            ' Text2 to a non-zero value.
            If Val(.Text2.Text) = 0 Then
                P_Nbox.Text = .Text1.Text

                P_Sbox.Focus()
            End If
            .Close()
        End With
    End Function
#End Region

#Region "GENREATE NEW (No,sno) AND SOTRE for MULTILEVEL SELECTION "
    ''' <summary>
    ''' Adds a marker row to XXX for Tbl plus the box number unless one already exists (matched on
    ''' windowid too when given). It returns True whether the row was added or found. A number of
    ''' zero or less exits before any query and returns False.
    ''' </summary>
    Public Function SK_SavemultiIntSno(ByRef P_Nbox As System.Windows.Forms.TextBox, ByVal Fd1 As String, ByVal Tbl As String, ByVal P_Cnn As ADODB.Connection, Optional ByVal jkWindowID As String = "") As Boolean
        On Error GoTo L0
        Dim P_Fdname3 As String = String.Empty
        Dim jkSno As String
        Dim P_Rs1 As ADODB.Recordset = Nothing
        jkSno = String.Empty
        ' The computer name goes into the CL column, and SK_CheckMultiIntSno later compares
        ' against it.
        Dim WshNetwork As New IWshRuntimeLibrary.WshNetwork
        Dim CompName As String = String.Empty
        CompName = WshNetwork.ComputerName

        ' Example: Tbl "ITEM" and box "15" give the key "ITEM15".
        jkSno = Tbl & P_Nbox.Text
        If Val(P_Nbox.Text) <= 0 Then Exit Function
        P_Rs1 = New ADODB.Recordset
        ' A client-side cursor is used so EOF and AddNew work on the fetched rows.
        P_Rs1.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        Dim jkSql As String
        If jkWindowID.Trim = "" Then
            jkSql = "SELECT * FROM XXX WHERE Sno = '" & Replace(jkSno, "'", "''") & "'"
        Else
            jkSql = "SELECT * FROM XXX WHERE Sno = '" & Replace(jkSno, "'", "''") & "' AND windowid = '" & Replace(jkWindowID.Trim, "'", "''") & "'"
        End If

        P_Rs1.Open(jkSql, P_Cnn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)

        If P_Rs1.EOF Then
            P_Rs1.AddNew()
            P_Rs1.Fields("Sno").Value = jkSno
            P_Rs1.Fields("No").Value = P_Nbox.Text
            P_Rs1.Fields("Name").Value = Tbl
            P_Rs1.Fields("CL").Value = CompName
            ' 6th field is date in recordset then change data
            P_Fdname3 = P_Rs1.Fields("Date").Name
            If P_Fdname3.Trim <> "" Then
                P_Rs1.Fields("Date").Value = Format(Today(), "dd/MM/yyyy")
                P_Rs1.Fields("Time").Value = Format(TimeOfDay(), "hh:mm:ss tt")
            End If

            P_Rs1.Fields("loggedinuser").Value = pms.LoginOperator
            P_Rs1.Fields("windowid").Value = jkWindowID

            P_Rs1.Update()
        End If
        SK_SavemultiIntSno = True

        If P_Rs1.State = 1 Then P_Rs1.Close()
        P_Rs1 = Nothing
        Exit Function
L0:
        ' Cancels an AddNew still pending and closes the recordset before reporting failure.
        If Not P_Rs1 Is Nothing Then
            If P_Rs1.EditMode = ADODB.EditModeEnum.adEditInProgress Then P_Rs1.CancelUpdate()
            If P_Rs1.State = 1 Then P_Rs1.Close()
        End If
        P_Rs1 = Nothing
        SK_SavemultiIntSno = 0      'Define to save record in ORGLIST
    End Function
#End Region

#Region "STORE NO VALUE AS STR (No,sno) IN INDCORPNAME TABLE and Use check existance by reindexing data of org list "
    ''' <summary>
    ''' Same marker insert as the integer version but for a plain value. It adds a row only when XXX
    ''' has no row for the key and SK_StrSnoExist returns False, and it writes no date, time,
    ''' operator or window ID. Blank input returns False, and an existing row returns True.
    ''' </summary>
    Public Function SK_SavemultiStrSno_No(ByVal P_Nb As Object, ByVal Fd1 As String, ByVal Tbl As String, ByVal P_Cnn As ADODB.Connection)
        On Error Resume Next
        Dim jkSno As String = String.Empty
        Dim jkCount As Integer
        Dim jkrs1 As ADODB.Recordset
        Dim WshNetwork As New IWshRuntimeLibrary.WshNetwork
        Dim CompName As String = String.Empty
        CompName = WshNetwork.ComputerName
        If LTrim(RTrim(P_Nb)) <> "" Then
            jkSno = Tbl & P_Nb
            jkrs1 = New ADODB.Recordset
            jkrs1.Open("Select *  from XXX Where Sno = '" & Replace(jkSno, "'", "''") & "'", P_Cnn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
            jkCount = jkrs1.RecordCount
            If jkCount = "0" Then
                If SK_StrSnoExist(P_Nb, Fd1, Tbl, P_Cnn) = False Then
                    ' Errors are trapped to L0 only from here, so a failure during AddNew or
                    ' Update cancels the edit and returns False. Earlier failures are skipped by
                    ' Resume Next.
                    On Error GoTo L0
                    jkrs1.AddNew()
                    jkrs1.Fields("Sno").Value = jkSno
                    jkrs1.Fields("No").Value = P_Nb
                    jkrs1.Fields("Name").Value = Tbl
                    jkrs1.Fields("CL").Value = CompName
                    jkrs1.Update()
                    SK_SavemultiStrSno_No = True
                Else
                    SK_SavemultiStrSno_No = True
                End If
            Else
                SK_SavemultiStrSno_No = True
            End If
            jkrs1.Close()
        Else
            SK_SavemultiStrSno_No = False
        End If
        Exit Function
L0:
        jkrs1.CancelUpdate()
        jkrs1.Close()
        SK_SavemultiStrSno_No = False
    End Function
#End Region

#Region "STORE SNO VALUE AS STR (No,sno) IN INDCORPNAME TABLE "
    ''' <summary>
    ''' Like SK_SavemultiIntSno, but any non-blank box text is accepted, not just a positive number,
    ''' so non-numeric keys get marker rows too. It returns True when a row is added or already
    ''' exists, and False for blank text or when the insert fails.
    ''' </summary>
    Public Function SK_SavemultiStrSno(ByRef P_Nbox As System.Windows.Forms.TextBox, ByVal Fd1 As String, ByVal Tbl As String, ByVal P_Cnn As ADODB.Connection, Optional ByVal jkWindowID As String = "")
        On Error Resume Next
        Dim P_Fdname3 As String = String.Empty
        Dim jkSno As String
        Dim jkCount As Integer
        Dim jkrs1 As ADODB.Recordset
        jkSno = String.Empty
        Dim WshNetwork As New IWshRuntimeLibrary.WshNetwork
        Dim CompName As String = String.Empty
        CompName = WshNetwork.ComputerName

        If LTrim(RTrim(P_Nbox.Text)) <> "" Then
            jkSno = Tbl & P_Nbox.Text
            jkrs1 = New ADODB.Recordset
            If jkWindowID.Trim = "" Then
                jkrs1.Open("Select *  from XXX Where Sno = '" & Replace(jkSno, "'", "''") & "'", P_Cnn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
            Else
                jkrs1.Open("Select *  from XXX Where Sno = '" & Replace(jkSno, "'", "''") & "' and windowid ='" & Replace(jkWindowID.Trim, "'", "''") & "'", P_Cnn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
            End If

            jkCount = jkrs1.RecordCount

            If jkCount = 0 Then
                ' The L0 handler is active only for the insert. A missing Date column therefore
                ' returns False, and nothing is written for the new row.
                On Error GoTo L0
                jkrs1.AddNew()
                jkrs1.Fields("Sno").Value = jkSno
                jkrs1.Fields("No").Value = P_Nbox.Text
                jkrs1.Fields("Name").Value = Tbl
                jkrs1.Fields("CL").Value = CompName
                P_Fdname3 = ""
                P_Fdname3 = jkrs1.Fields("Date").Name
                If LTrim(RTrim(P_Fdname3)) <> "" Then
                    jkrs1.Fields("Date").Value = Format(Today(), "dd/MM/yyyy")
                    jkrs1.Fields("Time").Value = Format(TimeOfDay(), "hh:mm:ss tt")
                End If
                jkrs1.Fields("loggedinuser").Value = pms.LoginOperator
                jkrs1.Fields("windowid").Value = jkWindowID
                jkrs1.Update()
                SK_SavemultiStrSno = True
            Else
                SK_SavemultiStrSno = True
            End If
            jkrs1.Close()
        Else
            SK_SavemultiStrSno = False
        End If
        Exit Function
L0:
        jkrs1.CancelUpdate()
        jkrs1.Close()
        SK_SavemultiStrSno = False
    End Function
#End Region


    ''' <summary>
    ''' Releases the marker row for the number previously held in P_Sbox, then copies Nbox's number
    ''' into P_Sbox. The row is deleted only when its CL equals this computer's name. If both window
    ''' IDs are set but differ, the function closes and exits without updating P_Sbox. A row from
    ''' another computer is kept, but the copy still happens.
    ''' </summary>
    Public Function SK_CheckMultiIntSno(ByRef Nbox As System.Windows.Forms.TextBox, ByRef P_Sbox As System.Windows.Forms.TextBox, ByVal Fd1 As String, ByVal Fd2 As String, ByVal Tbl As String, ByVal P_Cnn As ADODB.Connection, Optional ByVal jkWindowID As String = "")

        On Error Resume Next
        Dim clName As String = String.Empty
        Dim jkcount As Integer
        Dim rs_org As ADODB.Recordset
        Dim jkSno As String = String.Empty
        Dim jkNo As Object
        Dim CompName As String = String.Empty
        Dim ScalledwindowID As String = String.Empty
        Dim WshNetwork As New IWshRuntimeLibrary.WshNetwork
        CompName = WshNetwork.ComputerName
        jkNo = P_Sbox.Text
        ' The key is built from P_Sbox, not Nbox, so it names the number recorded by the previous
        ' call.
        jkSno = Tbl & jkNo

        rs_org = New ADODB.Recordset
        ' The lookup does not filter on windowid; the window check happens on the fetched row
        ' below.
        rs_org.Open("Select * from XXX Where Sno = '" & Replace(jkSno, "'", "''") & "'", P_Cnn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)

        jkcount = rs_org.RecordCount

        If jkcount > 0 Then
            'Check the computer name and window ID of the stored record.

            If rs_org.Fields("CL").Value.ToString <> "" Then
                ' CL is trimmed so padded values still match the computer name.
                clName = LTrim(RTrim(rs_org.Fields("CL").Value))
            End If

            ScalledwindowID = rs_org.Fields("windowid").Value.ToString

            If LTrim(RTrim(clName)) = LTrim(RTrim(CompName)) Then
                ' If either window ID is blank, the rows match on computer name alone and the row
                ' is deleted.
                If jkWindowID.Trim <> "" And ScalledwindowID <> "" Then
                    If jkWindowID.Trim = ScalledwindowID.Trim Then
                        rs_org.Delete()
                    Else
                        rs_org.Close()
                        Exit Function
                    End If

                Else
                    rs_org.Delete()
                End If
            End If
        End If
        ' Storing the new number here makes it the key the next call will release.
        P_Sbox.Text = Nbox.Text

        rs_org.Close()
    End Function


End Module
