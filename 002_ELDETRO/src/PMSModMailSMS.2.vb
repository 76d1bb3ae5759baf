' Loads SMS and mail short-code tags into the settings form grids and wraps SMS sending with a
' retry count. The loaders read every smsshortcode row with type 1 through the shared pms.G_Con
' connection. They copy shortcode, description, type and InvoiceType into two or three grids on
' one form. RkAddSmsShortCode then merges the DefaultShortCodes list into the PmsFrmMailSms grids,
' adding only codes not already listed. Loaders run under On Error Resume Next, while the other
' routines log failures to MailSmsSettingSaveErr.txt under the startup folder and retry after two
' seconds when the error text mentions a lock or a failed update.
Imports ADODB

Partial Module PMSModMailSMS

    ''' <summary>
    ''' Returns a retry count. tmpstring is cleared before every InStr check for "OK", so each pass
    ''' goes back to SendAgain with Retur one higher until Retur passes 25, and 26 is returned. An
    ''' error 8002 instead returns 1.
    ''' </summary>
    Public Function SendSMSMobile(Optional ByRef MobileNo As Object = Nothing, Optional ByRef SmsMessage As Object = Nothing, Optional ByRef PortNo As Object = Nothing) As Short
        On Error GoTo Err2
Tr1:
        ' Err2 covers only the statements before Tr1; from here on every error goes to Err1.
        On Error GoTo Err1
        Dim tmpstring, TmpStr As String
        Dim Tryst1 As Integer
        Dim Retur As Integer
        Dim tstminu As Integer
        Dim tmpShellId As Object
        Dim tmpSHellId1 As Object
        Dim tmpCounter As Integer
        Dim Chkdoneonce As Boolean

        Dim F As PmsFrmMailSms
        F = PmsFrmMailSms

        tmpCounter = 1

        tmpSHellId1 = SmsMessage
SendAgain:
        ' Retur starts at 0 and grows by one per failed pass, so the 26th failure returns 26.
        If (Retur > 25) Then
            SendSMSMobile = Retur
            Exit Function
        End If

        tmpstring = ""
        tstminu = 2
        tmpShellId = DateAndTime.Timer
        Tryst1 = 1

        ' TmpStr is a String, so InStr's position is kept as text and compared numerically in the
        ' loop test; "0" means no "OK" was found.
        TmpStr = InStr(tmpstring.Trim, "OK")
        Do Until TmpStr > 0
            Retur = Retur + 1
            GoTo SendAgain
        Loop

        F = Nothing
        tmpstring = Nothing
        TmpStr = Nothing
        Tryst1 = Nothing
        Retur = Nothing
        tstminu = Nothing
        tmpShellId = Nothing
        tmpSHellId1 = Nothing
        tmpCounter = Nothing
        Chkdoneonce = Nothing
        Exit Function
' Every trapped error is shown first. Only error 8002 returns 1; error 9 and all others continue
' at the statement after the failure.
Err1:
        MsgBox(Err.Number & " " & Err.Description)

        Select Case Err.Number

            Case 9

            Case 8002
                MsgBox(Err.Description)
                SendSMSMobile = 1
                Exit Function
            Case Else
        End Select
        Resume Next
        Resume
Err2:
        ' LN keeps the last eight characters of the stack trace text. FName ends up holding only
        ' the last frame's method name, because each pass of the loop overwrites it.
        Dim trace As Object = New StackTrace(Err.GetException, True)
        Dim LN As String = Right(trace.ToString, 8)
        Dim FName As String = String.Empty
        For Each T As StackFrame In trace.GetFrames()
            FName = T.GetMethod.Name & vbCrLf
        Next
        ' Lock and update failures are treated as transient: the log file is overwritten (append
        ' is False), the thread waits two seconds, and Resume reruns the failing statement for as
        ' long as the error recurs. Any other error is logged the same way and skipped.
        If Err.Description.Contains("currently locked") Or Err.Description.Contains("Could Not update") Then
            My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\operation" & "\errorlog\" & "MailSmsSettingSaveErr.txt", "  LN: -" & LN & Err.Number.ToString() & " -Run Time Ex:(" & Err.Description & ") Fun:" & FName & vbCrLf, False)
            System.Threading.Thread.Sleep(2000)
            Resume
        End If
        My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\operation" & "\errorlog\" & "MailSmsSettingSaveErr.txt", "  LN: -" & LN & Err.Number.ToString() & " -Run Time Ex:(" & Err.Description & ") Fun:" & FName & vbCrLf, False)
        Resume Next
    End Function

    ''' <summary>
    ''' Reads the smsurl and smsfield settings from mailsms for SMSLocation. With no declared return
    ''' type its value is an Object, and the Exit Function right after the handler is set returns it
    ''' as Nothing.
    ''' </summary>
    Function CheckForSMS(ByRef SMSLocation As Object, ByRef P_Inv As Object, ByRef EntryOnly As Object)
        On Error GoTo err1
        Exit Function

        ' Node runs, and a working area on a UNC path (starting with \\), skip the database
        ' lookup.
        If RunFromNode Or Mid(WArea, 1, 2) = "\\" Then
            Exit Function
        End If
        Dim Tmpstr As Integer
        Dim L_Rs As New Recordset
        Dim L_Data As Object, L_Strsql As String = String.Empty, L_Len As Integer = 0, L_counter As Integer = 0
        L_Strsql = "select smsurl, smsfield from mailsms"
        ' A static cursor is used so RecordCount reports the real row count rather than -1.
        L_Rs.Open(L_Strsql, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        L_Len = L_Rs.RecordCount()
        If L_Len > 0 Then
            L_counter = 0
            If L_counter = 1 Then
                Tmpstr = InStr(L_Data, SMSLocation)
                If Tmpstr > 0 Then
                End If
            End If
        End If
        If Not L_Rs Is Nothing Then
            L_Rs.Close()
        End If
        Tmpstr = Nothing
        L_Data = Nothing
        L_Len = Nothing
        L_counter = Nothing
        Exit Function
err1:
        ' Same logging and retry-on-lock handling as in SendSMSMobile.
        Dim trace As Object = New StackTrace(Err.GetException, True)
        Dim LN As String = Right(trace.ToString, 8)
        Dim FName As String = String.Empty
        For Each T As StackFrame In trace.GetFrames()
            FName = T.GetMethod.Name & vbCrLf
        Next
        If Err.Description.Contains("currently locked") Or Err.Description.Contains("Could Not update") Then
            My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\operation" & "\errorlog\" & "MailSmsSettingSaveErr.txt", "  LN: -" & LN & Err.Number.ToString() & " -Run Time Ex:(" & Err.Description & ") Fun:" & FName & vbCrLf, False)
            System.Threading.Thread.Sleep(2000)
            Resume
        End If
        My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\operation" & "\errorlog\" & "MailSmsSettingSaveErr.txt", "  LN: -" & LN & Err.Number.ToString() & " -Run Time Ex:(" & Err.Description & ") Fun:" & FName & vbCrLf, False)
        Resume Next
    End Function

    ''' <summary>
    ''' Fills both PmsFrmMailSms grids with the type 1 short codes. Rows are appended after whatever
    ''' the grids already hold, so a second call lists each code twice.
    ''' </summary>
    Public Function asLoadSMSTag261113()
        On Error Resume Next

        Dim RwIndx, cnt As Integer
        Dim Rs As ADODB.Recordset
        Dim RecCnt As Integer
        With PmsFrmMailSms
            .dgSMSTag.ColWidth(0) = 2100
            .dgSMSTag.ColWidth(1) = 3760
            .MSHFlexGrid1.ColWidth(0) = 2100
            .MSHFlexGrid1.ColWidth(1) = 3760
            ' A width of 1 keeps the type and InvoiceType columns practically hidden while their
            ' values stay readable through TextMatrix.
            .dgSMSTag.ColWidth(2) = 1
            .dgSMSTag.ColWidth(3) = 1
            .MSHFlexGrid1.ColWidth(2) = 1
            .MSHFlexGrid1.ColWidth(3) = 1

            Rs = New ADODB.Recordset
            Dim Sqlstr As String = String.Empty
            Sqlstr = "Select * From smsshortcode Where type =1"
            Rs.Open(Sqlstr, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
            RecCnt = Rs.RecordCount

            If RecCnt > 0 Then
                Do While Rs.EOF = False
                    ' Rows is the count before growth, so it is the index of the new row; a grid
                    ' holding 3 rows puts the next code at index 3.
                    RwIndx = .dgSMSTag.Rows
                    .dgSMSTag.Rows = RwIndx + 1
                    .dgSMSTag.TextMatrix(RwIndx, 0) = Rs.Fields("shortcode").Value
                    .dgSMSTag.TextMatrix(RwIndx, 1) = Rs.Fields("description").Value
                    .dgSMSTag.TextMatrix(RwIndx, 2) = Rs.Fields("type").Value
                    .dgSMSTag.TextMatrix(RwIndx, 3) = Rs.Fields("InvoiceType").Value

                    RwIndx = .MSHFlexGrid1.Rows
                    .MSHFlexGrid1.Rows = RwIndx + 1
                    .MSHFlexGrid1.TextMatrix(RwIndx, 0) = Rs.Fields("shortcode").Value
                    .MSHFlexGrid1.TextMatrix(RwIndx, 1) = Rs.Fields("description").Value
                    .MSHFlexGrid1.TextMatrix(RwIndx, 2) = Rs.Fields("type").Value
                    .MSHFlexGrid1.TextMatrix(RwIndx, 3) = Rs.Fields("InvoiceType").Value
                    Rs.MoveNext()
                Loop
            End If

            ' CellFontBold applies to the current cell, so Row and Col are set first; this bolds
            ' column 0 of every row, row 0 included.
            For cnt = 0 To .dgSMSTag.Rows - 1
                .dgSMSTag.Col = 0
                .dgSMSTag.Row = cnt
                .dgSMSTag.CellFontBold = True
            Next
            For cnt = 0 To .MSHFlexGrid1.Rows - 1
                .MSHFlexGrid1.Col = 0
                .MSHFlexGrid1.Row = cnt
                .MSHFlexGrid1.CellFontBold = True
            Next
        End With
        cnt = Nothing
        RwIndx = Nothing
        RecCnt = Nothing
        Rs = Nothing
    End Function


    ''' <summary>
    ''' Fills the two DataGridViews on JK_FormSmsSetting with the type 1 short codes, appending
    ''' after any existing rows.
    ''' </summary>
    Public Function JK_LoadSMSTag261113()
        On Error Resume Next
        Dim RwIndx, cnt As Integer
        Dim Rs As New ADODB.Recordset
        Dim Sqlstr As String = String.Empty
        Dim RecCnt As Integer
        With JK_FormSmsSetting
            Sqlstr = "Select * From smsshortcode Where type =1"
            Rs.Open(Sqlstr, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
            RecCnt = Rs.RecordCount

            If RecCnt > 0 Then
                Do While Rs.EOF = False
                    ' Rows.Add returns the new row's index, and DataGridView1 is written at that
                    ' same index. Both grids must start with equal row counts, or the values land
                    ' in the wrong row or fail and are skipped by On Error Resume Next.
                    RwIndx = .dgSMSTag.Rows.Add
                    .dgSMSTag(0, RwIndx).Value = Rs.Fields("shortcode").Value
                    .dgSMSTag(1, RwIndx).Value = Rs.Fields("description").Value
                    .dgSMSTag(2, RwIndx).Value = Rs.Fields("type").Value
                    .dgSMSTag(3, RwIndx).Value = Rs.Fields("InvoiceType").Value

                    .DataGridView1.Rows.Add()

                    .DataGridView1(0, RwIndx).Value = Rs.Fields("shortcode").Value
                    .DataGridView1(1, RwIndx).Value = Rs.Fields("description").Value
                    .DataGridView1(2, RwIndx).Value = Rs.Fields("type").Value
                    .DataGridView1(3, RwIndx).Value = Rs.Fields("InvoiceType").Value

                    Rs.MoveNext()

                Loop
            End If
        End With
        cnt = Nothing
        RwIndx = Nothing
        RecCnt = Nothing
        Rs = Nothing
    End Function


    ''' <summary>
    ''' Loads the same type 1 short codes into the three tag grids of JK_FormEmailSetting, appending
    ''' after any existing rows.
    ''' </summary>
    Public Function JK_LoadMailTag261113()
        On Error Resume Next
        Dim RwIndx, cnt As Integer

        Dim Rs As New ADODB.Recordset
        Dim Sqlstr As String = String.Empty
        Dim RecCnt As Integer
        With JK_FormEmailSetting

            Sqlstr = "Select * From smsshortcode Where type =1"
            Rs.Open(Sqlstr, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
            RecCnt = Rs.RecordCount

            If RecCnt > 0 Then
                Do While Rs.EOF = False
                    RwIndx = .dgSMSTag.Rows.Add

                    .dgSMSTag(0, RwIndx).Value = Rs.Fields("shortcode").Value
                    .dgSMSTag(1, RwIndx).Value = Rs.Fields("description").Value
                    .dgSMSTag(2, RwIndx).Value = Rs.Fields("type").Value
                    .dgSMSTag(3, RwIndx).Value = Rs.Fields("InvoiceType").Value

                    .DataGridView1.Rows.Add()

                    .DataGridView1(0, RwIndx).Value = Rs.Fields("shortcode").Value
                    .DataGridView1(1, RwIndx).Value = Rs.Fields("description").Value
                    .DataGridView1(2, RwIndx).Value = Rs.Fields("type").Value
                    .DataGridView1(3, RwIndx).Value = Rs.Fields("InvoiceType").Value

                    ' dgSMSTag3 is also indexed with dgSMSTag's new row index, so it too must
                    ' start with the same row count.
                    .dgSMSTag3.Rows.Add()

                    .dgSMSTag3(0, RwIndx).Value = Rs.Fields("shortcode").Value
                    .dgSMSTag3(1, RwIndx).Value = Rs.Fields("description").Value
                    .dgSMSTag3(2, RwIndx).Value = Rs.Fields("type").Value
                    .dgSMSTag3(3, RwIndx).Value = Rs.Fields("InvoiceType").Value
                    Rs.MoveNext()
                Loop
            End If
        End With
        cnt = Nothing
        RwIndx = Nothing
        RecCnt = Nothing
        Rs = Nothing
    End Function

    ''' <summary>
    ''' Merges DefaultShortCodes into both PmsFrmMailSms grids. Entries are separated by ":" and
    ''' hold four comma-separated fields: code, description, type and InvoiceType. For example,
    ''' "X,Y,1,0" becomes one row.
    ''' </summary>
    Public Sub RkAddSmsShortCode()
        On Error Resume Next
        Dim StrSms As String = String.Empty
        StrSms = DefaultShortCodes
        Dim Arr_Msg1 As String() = Split(StrSms, ":")
        Dim Cnt1 As Integer, Cnt2 As Integer
        Dim Arr_Msg2 As String(), I As Boolean
        With PmsFrmMailSms
            For Cnt1 = LBound(Arr_Msg1) To UBound(Arr_Msg1)
                Arr_Msg2 = Split(Arr_Msg1(Cnt1), ",")
                I = False
                For Cnt2 = 0 To .dgSMSTag.Rows - 1
                    ' Codes match case-insensitively against the trimmed grid text, so "abc"
                    ' matches " ABC".
                    If UCase(Arr_Msg2(0)) = UCase(Trim(.dgSMSTag.TextMatrix(Cnt2, 0))) Then
                        I = True
                        Exit For
                    End If
                Next
                If I = False Then
                    ' The row is added before its cells are filled. An entry with fewer than four
                    ' fields raises an index error at the missing field, which On Error Resume
                    ' Next skips, leaving those cells empty.
                    .dgSMSTag.Rows = .dgSMSTag.Rows + 1
                    .dgSMSTag.TextMatrix(.dgSMSTag.Rows - 1, 0) = Arr_Msg2(0)
                    .dgSMSTag.TextMatrix(.dgSMSTag.Rows - 1, 1) = Arr_Msg2(1)
                    .dgSMSTag.TextMatrix(.dgSMSTag.Rows - 1, 2) = Arr_Msg2(2)
                    .dgSMSTag.TextMatrix(.dgSMSTag.Rows - 1, 3) = Arr_Msg2(3)
                End If
                For Cnt2 = 0 To .MSHFlexGrid1.Rows - 1
                    If UCase(Arr_Msg2(0)) = UCase(Trim(.MSHFlexGrid1.TextMatrix(Cnt2, 0))) Then
                        I = True
                        Exit For
                    End If
                Next
                If I = False Then
                    .MSHFlexGrid1.Rows = .MSHFlexGrid1.Rows + 1
                    .MSHFlexGrid1.TextMatrix(.MSHFlexGrid1.Rows - 1, 0) = Arr_Msg2(0)
                    .MSHFlexGrid1.TextMatrix(.MSHFlexGrid1.Rows - 1, 1) = Arr_Msg2(1)
                    .MSHFlexGrid1.TextMatrix(.MSHFlexGrid1.Rows - 1, 2) = Arr_Msg2(2)
                    .MSHFlexGrid1.TextMatrix(.MSHFlexGrid1.Rows - 1, 3) = Arr_Msg2(3)
                End If
            Next
        End With
        StrSms = Nothing
        Cnt1 = Nothing
        Cnt2 = Nothing
        I = Nothing
    End Sub

End Module
