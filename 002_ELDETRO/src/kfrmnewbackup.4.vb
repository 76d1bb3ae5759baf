' Drives the search panels of a backup form: a restore search fills grids with backup files from a
' chosen location, and a delete search lists files for cleanup. Each Search button also acts as
' its own Stop button. On Search, a click validates the folder and the pattern, disables Command8
' and Command5, sets the caption to "Stop" and hands off to K_SearchForRestore or
' K_SearchForDelete. On Stop, it raises the shared K_SearchStop flag and restores the controls.
' SearchBackFileByDef and SearchForCleanByDef run the same flow after forcing the first location
' in their combo. Focus events colour each command button red while it has focus and lime after it
' leaves.
#Region "Imports"
Imports System.IO
Imports System.IO.Directory
Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Imaging
Imports System.Data.OleDb
Imports Microsoft.VisualBasic.Compatibility
#End Region

Partial Friend Class kfrmnewbackup
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Typed folder used by the delete search when it is visible; while it is hidden, ComMyClenPath
    ''' picks the folder instead.
    ''' </summary>
    Public WithEvents drive3 As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' List of preset delete-search locations; its SelectedIndex is mapped onto the array split
    ''' from the application directory.
    ''' </summary>
    Public WithEvents ComMyClenPath As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Receives the delete-search result text; cleared to an empty string each time a delete search
    ''' starts.
    ''' </summary>
    Public WithEvents lbltotald As System.Windows.Forms.Label
    ''' <summary>
    ''' File list repointed to c:\ while K_SearchStop is raised, before each delete search begins.
    ''' </summary>
    Public WithEvents File2 As Microsoft.VisualBasic.Compatibility.VB6.FileListBox

#Region "Backup Interface ******************************************************************"

    ''' <summary>
    ''' Toggles the restore search. The button caption selects the branch, and the comparisons use
    ''' ToUpper, so "Search" and "Stop" match case-insensitively. Under On Error Resume Next, any
    ''' failing statement is skipped and the next one runs, so no error reaches the caller.
    ''' </summary>
    Public Sub Command4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Click
        On Error Resume Next

        Dim kpath() As String
        Dim kpath1 As String = String.Empty
        Dim kpath2 As String = String.Empty
        Dim kpath3 As String = String.Empty
        Dim tmparry() As String
        Dim arrdetail() As String
        Dim arrPath() As String
        Dim New_Instance_No As String = String.Empty
        Dim tmpdetail As Integer

        If Command4.Text.ToUpper = "SEARCH" Then
            ' Builds six candidate folders from one comma-joined string. The order is app folder,
            ' its AutoBackup subfolder, the fixed PMSBack folder, the two text-box paths and
            ' AutoBackupDownloadPath. A comma inside any of these values would shift every later
            ' index.
            kpath = Split(My.Application.Info.DirectoryPath & "," & My.Application.Info.DirectoryPath & "\" & "AutoBackup" & "," & _
            "C:\WINDOWS\PMSBack" & "," & txtcurrentpath.Text & "," & txtAltpath.Text & "," & AutoBackupDownloadPath, ",")

            ' When drive2 is hidden, the folder comes from the ComMypath preset list; otherwise
            ' the path typed in drive2 is used.
            If drive2.Visible = False Then
                If ComMypath.Text <> "" Then
                    kpath1 = ""
                    kpath2 = ""
                    kpath3 = ""
                    ' Each preset index fills one of three slots. Index 1 sets both AutoBackup and
                    ' PMSBack, but only the PMSBack slot is searched below. Index 4 is the
                    ' download path and the only one that also fills MSHFlexGrid3.
                    Select Case (ComMypath.SelectedIndex)
                        Case 0
                            kpath1 = kpath(0)
                        Case 1
                            kpath1 = kpath(1)
                            kpath2 = kpath(2)
                        Case 2
                            kpath1 = kpath(3)
                        Case 3
                            kpath1 = kpath(4)
                        Case 4
                            kpath3 = kpath(5)
                    End Select
                    ' For index 1, a missing PMSBack folder returns focus to the combo and ends
                    ' the click before any control changes.
                    If kpath2 <> "" Then
                        If K_CheckValidPath(kpath2) = False Then
                            ComMypath.Focus()
                            Exit Sub
                        End If
                    End If

                    If kpath3 <> "" Then
                        If K_CheckValidPath(kpath3) = False Then
                        End If
                    End If
                    If kpath1 <> "" Then
                        If K_CheckValidPath(kpath1) = False Then
                        End If
                    End If
                    ' K_CheckPatten returns True for a rejected pattern, which aborts before the
                    ' search state is touched.
                    If K_CheckPatten(txtmatchr.Text) Then
                        MsgBox("In Valid Pattern", MsgBoxStyle.OkOnly)
                        txtmatchr.Focus()
                        Exit Sub
                    End If
                    ' The stop flag stays raised while File1 is repointed to c:\, then is lowered
                    ' so the new search starts unstopped.
                    K_SearchStop = True
                    Me.File1.Path = "c:\"
                    K_SearchStop = False
                    Command8.Enabled = False
                    Command5.Enabled = False
                    lbltotalr.Text = ""
                    ' From here the caption reads "Stop", so the next click takes the stop branch
                    ' below. Setting Rows to 1 keeps only the header row.
                    Command4.Text = "Stop"
                    Me.MSHFlexGrid1.Rows = 1
                    If kpath2 <> "" Then
                        Me.MSHFlexGrid3.Visible = False
                        Me.MSHFlexGrid1.Rows = 1
                        K_SearchForRestore(kpath2)
                    Else
                        If kpath3 <> "" Then
                            Me.MSHFlexGrid3.Visible = True
                            Me.MSHFlexGrid3.Rows = 1
                            Me.MSHFlexGrid1.Rows = 1
                            K_SearchForRestore(kpath3)
                            ' These early exits happen after the caption became "Stop", so
                            ' Command8 and Command5 stay disabled until Stop is clicked.
                            If RegistrationNo = "" Then
                                MsgBox("No Registration found for PMS!", MsgBoxStyle.Information, "PMS Registration")
                                Exit Sub
                            End If
                            If Combo4.Text.Trim = "" Then Exit Sub

                            ' The result is parsed as records separated by "::". Each record holds
                            ' "|"-separated fields: 0 is the file name, 1 a value whose last three
                            ' characters are dropped, and 2, 3 and 4 go straight into the grid.
                            Dim arrListofRestorefile As String = pmslic.jkReturnListOfFileToRestore_MultiReg(Combo4.Text, "")

                            tmparry = Split(arrListofRestorefile, "::")
                            If Combo2.Text.Trim <> "" Then New_Instance_No = Combo2.Text
                            Me.MSHFlexGrid3.Cols = 7
                            For tmpdetail = 0 To UBound(tmparry)
                                arrdetail = Split(tmparry(tmpdetail), "|")
                                ' The grid's database name is the part of the file name before the
                                ' first underscore. For example, "Acc01_bak.zip" gives
                                ' "Acc01.accdb", and the full path kpath3\Acc01_bak.zip goes into
                                ' column 1.
                                arrPath = Split(arrdetail(0), "_")
                                ' With no instance chosen in Combo2, every record is listed;
                                ' otherwise only records whose derived .accdb name equals Combo2
                                ' after trimming and ignoring case. Column 5 is never written.
                                If New_Instance_No = "" Then
                                    Me.MSHFlexGrid3.Rows = MSHFlexGrid3.Rows + 1
                                    Me.MSHFlexGrid3.TextMatrix(Me.MSHFlexGrid3.Rows - 1, 0) = arrPath(0) & ".accdb"
                                    Me.MSHFlexGrid3.TextMatrix(Me.MSHFlexGrid3.Rows - 1, 1) = "" & kpath3 & "\" & arrdetail(0)
                                    Me.MSHFlexGrid3.TextMatrix(Me.MSHFlexGrid3.Rows - 1, 2) = arrdetail(2)
                                    Me.MSHFlexGrid3.TextMatrix(Me.MSHFlexGrid3.Rows - 1, 3) = arrdetail(3)
                                    ' Mid with length minus 3 drops the last three characters, so
                                    ' "ABCDEF" becomes "ABC". A field shorter than three
                                    ' characters raises an error, and Resume Next skips the
                                    ' assignment, leaving the cell blank.
                                    Me.MSHFlexGrid3.TextMatrix(Me.MSHFlexGrid3.Rows - 1, 4) = Mid(arrdetail(1), 1, arrdetail(1).Length - 3)
                                    Me.MSHFlexGrid3.TextMatrix(Me.MSHFlexGrid3.Rows - 1, 6) = arrdetail(4)
                                Else
                                    If (arrPath(0) & ".accdb").Trim.ToUpper = New_Instance_No.Trim.ToUpper Then
                                        Me.MSHFlexGrid3.Rows = MSHFlexGrid3.Rows + 1
                                        Me.MSHFlexGrid3.TextMatrix(Me.MSHFlexGrid3.Rows - 1, 0) = arrPath(0) & ".accdb"
                                        Me.MSHFlexGrid3.TextMatrix(Me.MSHFlexGrid3.Rows - 1, 1) = "" & kpath3 & "\" & arrdetail(0)
                                        Me.MSHFlexGrid3.TextMatrix(Me.MSHFlexGrid3.Rows - 1, 2) = arrdetail(2)
                                        Me.MSHFlexGrid3.TextMatrix(Me.MSHFlexGrid3.Rows - 1, 3) = arrdetail(3)
                                        Me.MSHFlexGrid3.TextMatrix(Me.MSHFlexGrid3.Rows - 1, 4) = Mid(arrdetail(1), 1, arrdetail(1).Length - 3)
                                        Me.MSHFlexGrid3.TextMatrix(Me.MSHFlexGrid3.Rows - 1, 6) = arrdetail(4)
                                    End If
                                End If
                            Next tmpdetail
                            ' Rows minus 1 excludes the header. An empty list still splits into
                            ' one empty record, which adds a row reading ".accdb". Its missing
                            ' fields raise errors that Resume Next skips.
                            lbltotalr.Text = "Total " & Me.MSHFlexGrid3.Rows - 1 & " Files Found"
                        Else
                            Me.MSHFlexGrid3.Visible = False
                            Me.MSHFlexGrid1.Rows = 1
                            K_SearchForRestore(kpath1)
                        End If

                    End If
                End If
            Else
                ' With drive2 visible, a missing folder shows a message and ends the click before
                ' the search state changes.
                If K_CheckValidPath(drive2.Text) = False Then
                    MsgBox("In Valid Path", MsgBoxStyle.OkOnly)
                    drive2.Focus()
                    Exit Sub
                End If
                If K_CheckPatten(txtmatchr.Text) Then
                    MsgBox("In Valid Pattern", MsgBoxStyle.OkOnly)
                    txtmatchr.Focus()
                    Exit Sub
                End If
                K_SearchStop = True
                Me.File1.Path = "c:\"
                K_SearchStop = False
                Command8.Enabled = False
                Command5.Enabled = False
                lbltotalr.Text = ""
                Command4.Text = "Stop"
                Me.MSHFlexGrid1.Rows = 1
                Me.MSHFlexGrid3.Visible = False
                K_SearchForRestore(drive2.Text)

            End If

        Else
            ' Stop raises K_SearchStop for the running search to see, re-enables Command8 and
            ' Command5, and puts the caption back to "Search".
            If Command4.Text.ToUpper = "STOP" Then
                K_SearchStop = True
                Command8.Enabled = True
                Command5.Enabled = True
                Command4.Text = "Search"
            End If
        End If

    End Sub

    ''' <summary>
    ''' Runs the restore search against the first preset location without a click. Errors are caught
    ''' and shown in a message box titled "Restore Search", unlike the Resume Next handling in
    ''' Command4_Click.
    ''' </summary>
    Private Sub SearchBackFileByDef()
        Dim kpath() As String
        Dim kpath1 As String = String.Empty
        Dim kpath2 As String = String.Empty
        Dim kpath3 As String = String.Empty

        Try
            If Command4.Text.ToUpper = "SEARCH" Then
                kpath = Split(My.Application.Info.DirectoryPath & "," & My.Application.Info.DirectoryPath & "\" & "AutoBackup" & "," & _
            "C:\WINDOWS\PMSBack" & "," & txtcurrentpath.Text & "," & txtAltpath.Text & "," & AutoBackupDownloadPath, ",")
                If drive2.Visible = False Then
                    ' Putting item 0's text into the combo selects it when the text matches, so
                    ' SelectedIndex becomes 0 and the app folder is searched.
                    ComMypath.Text = VB6.GetItemString(ComMypath, 0)

                    If ComMypath.Text <> "" Then
                        kpath1 = ""
                        kpath2 = ""
                        kpath3 = ""
                        Select Case (ComMypath.SelectedIndex)
                            Case 0
                                kpath1 = kpath(0)
                            Case 1
                                kpath1 = kpath(1)
                                kpath2 = kpath(2)
                            Case 2
                                kpath1 = kpath(3)
                            Case 3
                                kpath1 = kpath(4)
                            Case 4
                                kpath3 = kpath(5)
                        End Select

                        If kpath2 <> "" Then
                            If K_CheckValidPath(kpath2) = False Then
                                ComMypath.Focus()
                                Exit Sub
                            End If
                        End If

                        If kpath3 <> "" Then
                            K_CheckValidPath(kpath3)

                        End If

                        If kpath1 <> "" Then
                            K_CheckValidPath(kpath1)

                        End If
                        If K_CheckPatten(txtmatchr.Text) Then
                            MsgBox("In Valid Pattern", MsgBoxStyle.OkOnly)
                            txtmatchr.Focus()
                            Exit Sub
                        End If
                        K_SearchStop = True
                        Me.File1.Path = "c:\"
                        K_SearchStop = False
                        Command8.Enabled = False
                        Command5.Enabled = False
                        lbltotalr.Text = ""
                        Command4.Text = "Stop"
                        Me.MSHFlexGrid1.Rows = 1
                        If kpath2 <> "" Then
                            Me.MSHFlexGrid3.Visible = False
                            Me.MSHFlexGrid1.Rows = 1
                            K_SearchForRestore(kpath2)
                        Else
                            ' For index 4 this path only shows MSHFlexGrid3 and searches; the
                            ' licence-based file list is not loaded here.
                            If kpath3 <> "" Then
                                Me.MSHFlexGrid3.Visible = True
                                Me.MSHFlexGrid1.Rows = 1
                                K_SearchForRestore(kpath3)

                            Else
                                Me.MSHFlexGrid3.Visible = False
                                Me.MSHFlexGrid1.Rows = 1
                                K_SearchForRestore(kpath1)
                            End If
                        End If
                    End If

                Else
                    If K_CheckValidPath(drive2.Text) = False Then
                        MsgBox("In Valid Path", MsgBoxStyle.OkOnly)
                        drive2.Focus()
                        Exit Sub
                    End If
                    If K_CheckPatten(txtmatchr.Text) Then
                        MsgBox("In Valid Pattern", MsgBoxStyle.OkOnly)
                        txtmatchr.Focus()
                        Exit Sub
                    End If
                    K_SearchStop = True
                    Me.File1.Path = "c:\"
                    K_SearchStop = False
                    Command8.Enabled = False
                    Command5.Enabled = False
                    lbltotalr.Text = ""
                    Command4.Text = "Stop"
                    Me.MSHFlexGrid1.Rows = 1
                    Me.MSHFlexGrid3.Visible = False
                    K_SearchForRestore(drive2.Text)
                End If

            Else
                If Command4.Text.ToUpper = "STOP" Then
                    K_SearchStop = True
                    Command8.Enabled = True
                    Command5.Enabled = True
                    Command4.Text = "Search"
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Restore Search")
        End Try
    End Sub

    ''' <summary>
    ''' Delete-search counterpart of SearchBackFileByDef, forcing the first cleanup location. Errors
    ''' are caught and shown in a message box titled "Delete Search".
    ''' </summary>
    Private Sub SearchForCleanByDef()
        ' Splitting the application directory on commas normally yields one element, so only index
        ' 0 is in range. A higher index throws and lands in the Catch.
        Dim kpath As String() = Split(My.Application.Info.DirectoryPath, ",")
        Dim kpath1 As String = String.Empty

        Try
            If Command7.Text.ToUpper = "SEARCH" Then

                If drive3.Visible = False Then
                    ComMyClenPath.Text = VB6.GetItemString(ComMyClenPath, 0)

                    If ComMyClenPath.Text <> "" Then

                        Select Case ComMyClenPath.SelectedIndex
                            Case 0
                                kpath1 = kpath(0)
                            Case 1
                                kpath1 = kpath(1)
                            Case 2
                                kpath1 = kpath(2)
                            Case 3
                                kpath1 = kpath(3)
                        End Select

                        ' An empty or missing folder fails here, because Directory.Exists returns
                        ' False for both.
                        If K_CheckValidPath(kpath1) = False Then
                            MsgBox("In Valid Path", MsgBoxStyle.OkOnly)
                            drive3.Focus()
                            Exit Sub
                        End If
                        If K_CheckPatten(txtmatch.Text) Then
                            MsgBox("In Valid Pattern", MsgBoxStyle.OkOnly)
                            txtmatch.Focus()
                            Exit Sub
                        End If
                        ' Same stop-flag bracket as the restore search, but on File2,
                        ' MSHFlexGrid2, lbltotald and Command7.
                        K_SearchStop = True
                        Me.File2.Path = "c:\"
                        K_SearchStop = False
                        Command8.Enabled = False
                        Command5.Enabled = False
                        lbltotald.Text = ""
                        Command7.Text = "Stop"
                        Me.MSHFlexGrid2.Rows = 1
                        K_SearchForDelete(kpath1)
                    End If
                Else

                    If K_CheckValidPath(drive3.Text) = False Then
                        MsgBox("In Valid Path", MsgBoxStyle.OkOnly)
                        drive3.Focus()
                        Exit Sub
                    End If
                    If K_CheckPatten(txtmatch.Text) Then
                        MsgBox("In Valid Pattern", MsgBoxStyle.OkOnly)
                        txtmatch.Focus()
                        Exit Sub
                    End If
                    K_SearchStop = True
                    Me.File2.Path = "c:\"
                    K_SearchStop = False
                    Command8.Enabled = False
                    Command5.Enabled = False
                    lbltotald.Text = ""
                    Command7.Text = "Stop"
                    Me.MSHFlexGrid2.Rows = 1
                    K_SearchForDelete(drive3.Text)
                End If

            Else
                If Command7.Text.ToUpper = "STOP" Then
                    K_SearchStop = True
                    Command8.Enabled = True
                    Command5.Enabled = True
                    Command7.Text = "Search"

                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Delete Search")
        End Try
    End Sub
    Private Sub Command4_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Enter
        On Error Resume Next
        Command4.BackColor = System.Drawing.Color.Red
    End Sub

    Private Sub Command4_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Leave
        On Error Resume Next
        Command4.BackColor = System.Drawing.Color.Lime
    End Sub

    ''' <summary>
    ''' Clears isCopied, turns off validation so the close is not blocked, closes the form and
    ''' returns focus to the organisation list grid.
    ''' </summary>
    Private Sub Command5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command5.Click
        On Error Resume Next

        isCopied = False
        Command5.CausesValidation = False
        Me.Close()
        Sk_FrmOrglist.DataGridView1.Focus()


    End Sub
    Private Sub Command5_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command5.Enter
        On Error Resume Next

        Command5.BackColor = System.Drawing.Color.Red
    End Sub

    Private Sub Command5_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command5.Leave
        On Error Resume Next

        Command5.BackColor = System.Drawing.Color.Lime
    End Sub
    ''' <summary>
    ''' K_CheckBeforeBackup returning True cancels the backup. Otherwise K_EmergencyBackup runs with
    ''' mode 3, and the cursor is reset to the default afterwards.
    ''' </summary>
    Private Sub Command6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Click
        On Error Resume Next

        If K_CheckBeforeBackup(K_CompNo, 1) Then
            Exit Sub
        End If
        Call K_EmergencyBackup(3)
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    Private Sub Command6_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Enter
        On Error Resume Next

        Command6.BackColor = System.Drawing.Color.Red
    End Sub

    Private Sub Command6_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Leave
        On Error Resume Next

        Command6.BackColor = System.Drawing.Color.Lime
    End Sub
    ''' <summary>
    ''' Click handler for the delete search, mirroring SearchForCleanByDef without forcing the first
    ''' location. On Error GoTo with Resume Next continues after any failing statement.
    ''' </summary>
    Public Sub Command7_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command7.Click
        On Error GoTo errhandle

        ' Only index 0 exists when the path has no comma. For a higher index, the read fails and
        ' is skipped, kpath1 stays empty, and the check below shows "In Valid Path".
        Dim kpath As String() = Split(My.Application.Info.DirectoryPath, ",")
        Dim kpath1 As String = String.Empty

        If Command7.Text.ToUpper = "SEARCH" Then

            If drive3.Visible = False Then
                If ComMyClenPath.Text <> "" Then

                    Select Case ComMyClenPath.SelectedIndex
                        Case 0
                            kpath1 = kpath(0)
                        Case 1
                            kpath1 = kpath(1)
                        Case 2
                            kpath1 = kpath(2)
                        Case 3
                            kpath1 = kpath(3)
                    End Select

                    If K_CheckValidPath(kpath1) = False Then
                        MsgBox("In Valid Path", MsgBoxStyle.OkOnly)
                        drive3.Focus()
                        Exit Sub
                    End If
                    If K_CheckPatten(txtmatch.Text) Then
                        MsgBox("In Valid Pattern", MsgBoxStyle.OkOnly)
                        txtmatch.Focus()
                        Exit Sub
                    End If
                    K_SearchStop = True
                    Me.File2.Path = "c:\"
                    K_SearchStop = False
                    Command8.Enabled = False
                    Command5.Enabled = False
                    lbltotald.Text = ""
                    Command7.Text = "Stop"
                    Me.MSHFlexGrid2.Rows = 1
                    K_SearchForDelete(kpath1)
                End If
            Else

                If K_CheckValidPath(drive3.Text) = False Then
                    MsgBox("In Valid Path", MsgBoxStyle.OkOnly)
                    drive3.Focus()
                    Exit Sub
                End If
                If K_CheckPatten(txtmatch.Text) Then
                    MsgBox("In Valid Pattern", MsgBoxStyle.OkOnly)
                    txtmatch.Focus()
                    Exit Sub
                End If
                K_SearchStop = True
                Me.File2.Path = "c:\"
                K_SearchStop = False
                Command8.Enabled = False
                Command5.Enabled = False
                lbltotald.Text = ""
                Command7.Text = "Stop"
                Me.MSHFlexGrid2.Rows = 1
                K_SearchForDelete(drive3.Text)
            End If

        Else
            If Command7.Text.ToUpper = "STOP" Then
                K_SearchStop = True
                Command8.Enabled = True
                Command5.Enabled = True
                Command7.Text = "Search"

            End If
        End If
        ' Leaves before the handler label so normal flow never runs Resume Next.
        Exit Sub
errhandle:
        ' Resumes at the statement after the one that raised the error.
        Resume Next
    End Sub


    ''' <summary>
    ''' Returns whether the argument, converted with CStr, names an existing directory. Nothing
    ''' converts to an empty string and gives False, and a failed conversion is caught and also
    ''' gives False.
    ''' </summary>
    Public Function K_CheckValidPath(ByRef kpath As Object) As Boolean
        Try
            K_CheckValidPath = Directory.Exists(CStr(kpath))
        Catch ex As Exception
            K_CheckValidPath = False
        End Try
    End Function


    ''' <summary>
    ''' Stops a running delete search by replaying a Command7 click, whose stop branch raises
    ''' K_SearchStop and restores the buttons. Only Command7's caption is checked here.
    ''' </summary>
    Public Sub K_CloseALL()
        Try
            If Command7.Text.ToUpper = "STOP" Then

                Command7_Click(Command7, New System.EventArgs())
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Close Backup Form")
        End Try
    End Sub

    ''' <summary>
    ''' Same focus colouring as the other command buttons: red while focused, lime after leaving.
    ''' </summary>
    Private Sub Command7_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command7.Enter
        On Error Resume Next

        Command7.BackColor = System.Drawing.Color.Red
    End Sub
    Private Sub Command7_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command7.Leave
        On Error Resume Next

        Command7.BackColor = System.Drawing.Color.Lime
    End Sub

#End Region

End Class
