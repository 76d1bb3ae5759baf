' Keeps a grid of management persons and their codes for SMS settings on two forms.
' JK_FormSmsSetting's grid is driven through Rows.Add and Item, and PmsFrmMailSms's grid through
' TextMatrix and a settable Rows count. Entries typed into the name and number text boxes are
' appended, copied back for editing, or checked against the grid for a duplicate name. The two
' load routines read the party-code list stored in FiledValue2 of the 'MGTPERSONALFORSMS'
' parameter row, look up each party's name over a temporary ADODB connection built from G_Con's
' connection string, and add one grid row per party. Add, edit and check routines skip failing
' lines, while the load routines log errors to a file and retry lock errors.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports Newtonsoft.Json
Partial Module PMSModMailSMS
#Region "Modified 08Oct19"
    ''' <summary>
    ''' Val turns the number text into a number before it is stored, so "98a" becomes 98 and empty
    ''' text becomes 0. The boxes are then cleared and focus returns to the name box for the next
    ''' entry.
    ''' </summary>
    Public Sub JK_AddNewRecordInGrid()
        On Error Resume Next
        Dim i As Integer

        With JK_FormSmsSetting

            i = .dgSmsMgtPhNoSetting.Rows.Add()

            .dgSmsMgtPhNoSetting.Item(0, i).Value = .Txtmgtperson.Text.Trim()
            .dgSmsMgtPhNoSetting.Item(1, i).Value = Val(.txtmgtPersonNo.Text)

            .Txtmgtperson.Text = ""
            .txtmgtPersonNo.Text = ""

            .Txtmgtperson.Focus()
        End With
        i = Nothing
    End Sub
    ''' <summary>
    ''' Copies the current row (.Row) back into the name and number boxes so it can be edited and
    ''' added again.
    ''' </summary>
    Public Sub rKUpdateRecordFromGrid()
        On Error Resume Next
        Dim i As Integer

        With PmsFrmMailSms

            i = .dgSmsMgtPhNoSetting.Row

            .Txtmgtperson.Text = .dgSmsMgtPhNoSetting.TextMatrix(i, 0)
            .txtmgtPersonNo.Text = .dgSmsMgtPhNoSetting.TextMatrix(i, 1)

            ' Lowering Rows by one drops the grid's last row.
            .dgSmsMgtPhNoSetting.Rows = .dgSmsMgtPhNoSetting.Rows - 1

            .Txtmgtperson.Focus()
        End With
        i = Nothing
    End Sub
    ''' <summary>
    ''' Returns True as soon as a row's first column, trimmed, equals the trimmed name text. If the
    ''' grid has no rows, it returns False.
    ''' </summary>
    Public Function rkCheckDupMgtParty() As Boolean
        On Error Resume Next
        Dim retbol As Boolean
        Dim tmppcode As String = String.Empty
        Dim i As Integer

        With PmsFrmMailSms

            retbol = False
            tmppcode = .Txtmgtperson.Text.Trim

            For i = 0 To .dgSmsMgtPhNoSetting.Rows - 1

                If .dgSmsMgtPhNoSetting.TextMatrix(i, 0).Trim = tmppcode Then
                    retbol = True
                    Exit For
                End If

            Next i
        End With
        tmppcode = Nothing
        i = 0

        Return retbol
    End Function
    ''' <summary>
    ''' Fills PmsFrmMailSms's grid from the stored party codes after clearing it, so calling it
    ''' again does not duplicate rows.
    ''' </summary>
    Public Sub rkMgtLoadInGrid()
        On Error GoTo err_handler
        Dim k As Integer
        Dim str As String = String.Empty
        Dim cntr As Integer
        Dim mgtPSon As String = String.Empty
        Dim cntrSalesRep As Integer
        Dim rsGetPartyMgt As New adodb.Recordset
        Dim rsGetPartyMgt2 As New adodb.Recordset
        Dim gConTemp As New adodb.Connection
        Dim objStackTrace As Object
        Dim myLineNum As String
        Dim myFrame As StackFrame

        With PmsFrmMailSms
            gConTemp.ConnectionString = G_Con.ConnectionString
            gConTemp.Open()

            .dgSmsMgtPhNoSetting.Clear()
            .dgSmsMgtPhNoSetting.ColWidth(0) = 4000
            ' A width of 1 keeps the code column practically out of sight while it still holds
            ' each row's code.
            .dgSmsMgtPhNoSetting.ColWidth(1) = 1

            ' Only the first matching parameter row is read.
            Dim rows1() As DataRow = GetParameter2DataTable("FieldName1='MGTPERSONALFORSMS'", False, 0, False)

            cntr = rows1.Length
            If cntr > 0 Then
                mgtPSon = rows1(0)("FiledValue2").ToString

                str = ""
                ' FiledValue2 is placed into the IN list unchanged, so a stored "101,205" gives
                ' "where pcode in(101,205)".
                str = "select pname,pcode from party where pcode in(" & rows1(0)("FiledValue2").ToString & ")"
                rsGetPartyMgt2.Open(str, gConTemp, adodb.CursorTypeEnum.adOpenStatic, adodb.LockTypeEnum.adLockUnspecified)
                cntr = rsGetPartyMgt2.RecordCount
                ' The static cursor makes RecordCount usable here. Rows are added only when the
                ' query returned records and the stored list is not blank.
                If cntr > 0 And mgtPSon.Trim.Length > 0 Then
                    Do While Not rsGetPartyMgt2.EOF
                        ' Grows the grid by one row and fills index k, which is the new last row.
                        k = .dgSmsMgtPhNoSetting.Rows
                        .dgSmsMgtPhNoSetting.Rows = k + 1
                        .dgSmsMgtPhNoSetting.TextMatrix(k, 0) = rsGetPartyMgt2.Fields("Pname").Value
                        .dgSmsMgtPhNoSetting.TextMatrix(k, 1) = rsGetPartyMgt2.Fields("Pcode").Value
                        rsGetPartyMgt2.MoveNext()
                    Loop
                End If

                ' The recordset is closed only in the branch that opened it.
                If (rsGetPartyMgt2 IsNot Nothing) Then
                    rsGetPartyMgt2.Close()
                End If
            End If

            If (gConTemp IsNot Nothing) Then
                gConTemp.Close()
            End If

        End With

        k = Nothing
        str = Nothing
        cntr = Nothing
        mgtPSon = Nothing
        cntrSalesRep = Nothing
        rsGetPartyMgt = Nothing
        rsGetPartyMgt2 = Nothing
        gConTemp = Nothing
        Exit Sub
' myLineNum keeps the last 8 characters of the stack-trace text. Because each loop pass overwrites
' s, only the last frame's method name is logged.
err_handler:
        objStackTrace = New StackTrace(Err.GetException, True)
        myLineNum = Right(objStackTrace.ToString, 8)
        Dim s As String = String.Empty
        For Each myFrame In objStackTrace.GetFrames
            s = myFrame.GetMethod().Name & vbCrLf
        Next myFrame
        ' Lock and update errors are logged, then after a 2-second wait Resume re-runs the failing
        ' statement, and this repeats for as long as that error occurs. Any other error is logged
        ' and execution continues at the next statement. WriteAllText with False overwrites the
        ' file, so only the latest error stays in it.
        If (Err.Description.Contains("currently locked") Or Err.Description.Contains("Could Not update")) Then
            My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\operation\errorlog\MailSmsSettingSaveErr.txt", _
                                    "  LN: -" & myLineNum & Err.Number.ToString & " -Run Time Ex:(" & Err.Description & ") Fun:" & s & vbCrLf, False)
            System.Threading.Thread.Sleep(2000)
            Resume
        Else
            My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\operation\errorlog\MailSmsSettingSaveErr.txt", _
                                "  LN: -" & myLineNum & Err.Number.ToString & " -Run Time Ex:(" & Err.Description & ") Fun:" & s & vbCrLf, False)
            Resume Next
        End If
    End Sub
    ''' <summary>
    ''' Works like rkMgtLoadInGrid but for JK_FormSmsSetting's grid. The grid is not cleared first,
    ''' so each call appends the parties again.
    ''' </summary>
    Public Sub JK_MgtLoadInGrid()
        On Error GoTo err_handler
        Dim k As Integer
        Dim str As String = String.Empty
        Dim cntr As Integer
        Dim mgtPSon As String = String.Empty
        Dim cntrSalesRep As Integer
        Dim rsGetPartyMgt As New adodb.Recordset
        Dim rsGetPartyMgt2 As New adodb.Recordset
        Dim gConTemp As New adodb.Connection
        Dim objStackTrace As Object
        Dim myLineNum As String
        Dim myFrame As StackFrame

        With JK_FormSmsSetting
            gConTemp.ConnectionString = G_Con.ConnectionString
            gConTemp.Open()

            Dim rows1() As DataRow = GetParameter2DataTable("FieldName1='MGTPERSONALFORSMS'", False, 0, False)

            cntr = rows1.Length
            If cntr > 0 Then
                mgtPSon = rows1(0)("FiledValue2").ToString

                str = ""
                str = "select pname,pcode from party where pcode in(" & rows1(0)("FiledValue2").ToString & ")"
                rsGetPartyMgt2.Open(str, gConTemp, adodb.CursorTypeEnum.adOpenStatic, adodb.LockTypeEnum.adLockUnspecified)
                cntr = rsGetPartyMgt2.RecordCount
                If cntr > 0 And mgtPSon.Trim.Length > 0 Then
                    Do While Not rsGetPartyMgt2.EOF
                        ' Rows.Add returns the index of the row it created, and both cells of that
                        ' row are then set.
                        k = .dgSmsMgtPhNoSetting.Rows.Add()
                        .dgSmsMgtPhNoSetting.Item(0, k).Value = rsGetPartyMgt2.Fields("Pname").Value
                        .dgSmsMgtPhNoSetting.Item(1, k).Value = rsGetPartyMgt2.Fields("Pcode").Value
                        rsGetPartyMgt2.MoveNext()
                    Loop
                End If

                If (rsGetPartyMgt2 IsNot Nothing) Then
                    rsGetPartyMgt2.Close()
                End If
            End If

            If (gConTemp IsNot Nothing) Then
                gConTemp.Close()
            End If

        End With

        k = Nothing
        str = Nothing
        cntr = Nothing
        mgtPSon = Nothing
        cntrSalesRep = Nothing
        rsGetPartyMgt = Nothing
        rsGetPartyMgt2 = Nothing
        gConTemp = Nothing
        Exit Sub
' Error handling here is the same as in rkMgtLoadInGrid and writes to the same log file.
err_handler:
        objStackTrace = New StackTrace(Err.GetException, True)
        myLineNum = Right(objStackTrace.ToString, 8)
        Dim s As String = String.Empty
        For Each myFrame In objStackTrace.GetFrames
            s = myFrame.GetMethod().Name & vbCrLf
        Next myFrame
        If (Err.Description.Contains("currently locked") Or Err.Description.Contains("Could Not update")) Then
            My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\operation\errorlog\MailSmsSettingSaveErr.txt", _
                                    "  LN: -" & myLineNum & Err.Number.ToString & " -Run Time Ex:(" & Err.Description & ") Fun:" & s & vbCrLf, False)
            System.Threading.Thread.Sleep(2000)
            Resume
        Else
            My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\operation\errorlog\MailSmsSettingSaveErr.txt", _
                                "  LN: -" & myLineNum & Err.Number.ToString & " -Run Time Ex:(" & Err.Description & ") Fun:" & s & vbCrLf, False)
            Resume Next
        End If
    End Sub

#End Region
End Module
