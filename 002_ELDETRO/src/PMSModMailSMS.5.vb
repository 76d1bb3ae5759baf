' Loads the saved SMS settings into the JK_FormSmsSetting form. It reads one row from mailsms into
' two text boxes and four check boxes. Then, for each row of dgSMSMsgSetting, it looks up the
' matching mailsmssetting row and fills the remaining grid columns. Both phases reuse one
' Recordset, so each query must be closed before the next one opens. All errors go to one handler
' that logs them and then either retries the statement or skips it.
Imports System.Net.Mail
Imports ADODB
Imports System.Security.Cryptography
Imports Newtonsoft.Json
Imports ELDETRO.My
Imports CrystalDecisions.Windows.Forms
Imports Microsoft.Office.Interop
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Partial Module PMSModMailSMS
    Public Sub JK_ReadSMSSetting261113()
        On Error GoTo ErrorHandler
        Dim strsqlstring As String = String.Empty
        Dim Cn As New ADODB.Connection
        Cn.ConnectionString = G_Con.ConnectionString
        Cn.Open()
        Dim Rs As New ADODB.Recordset
        With JK_FormSmsSetting
            strsqlstring = "select smsurl,smsfield,iif(smstomgt is null,'',smstomgt) as smsMGT from mailsms "
            Rs.Open(strsqlstring, Cn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            If Rs.RecordCount > 0 Then
                Dim url As String()
                Dim gurl As String = String.Empty
                Dim gapikey As String = String.Empty
                ' The part of smsfield before the first colon goes to Text18 and the part after it
                ' goes to TxtMgt. A value with no colon makes url(1) raise an error, which is
                ' handled by ErrorHandler.
                url = Split(Rs.Fields("smsfield").Value, ":")
                gurl = url(0)
                gapikey = url(1)
                .Text18.Text = gurl
                .TxtMgt.Text = gapikey
                Dim strArr As String()
                If Rs.Fields("smsMGT").Value = "" Then
                    .Check5.Checked = False
                    .Check6.Checked = False
                    .Check7.Checked = False
                    .Check8.Checked = False
                Else
                    ' The four comma-separated flags map in order to Check5 through Check8, and
                    ' only an exact "YES" ticks a box. For example, "YES,NO,YES,NO" checks Check5
                    ' and Check7.
                    strArr = Split(Rs.Fields("smsMGT").Value, ",")
                    If strArr(0) = "YES" Then
                        .Check5.Checked = True
                    Else
                        .Check5.Checked = False
                    End If
                    If strArr(1) = "YES" Then
                        .Check6.Checked = True
                    Else
                        .Check6.Checked = False
                    End If
                    If strArr(2) = "YES" Then
                        .Check7.Checked = True
                    Else
                        .Check7.Checked = False
                    End If
                    If strArr(3) = "YES" Then
                        .Check8.Checked = True
                    Else
                        .Check8.Checked = False
                    End If
                End If
            Else
                .Text18.Text = ""
                .TxtMgt.Text = ""
            End If
            ' The Recordset has to be closed here because the loop below reopens the same object
            ' for every grid row.
            If Not Rs Is Nothing Then
                Rs.Close()
            End If
            Dim i As Integer = 0
            Dim sendtomgt As String = ""
            Dim sendtomrp As String = ""
            Dim str() As String
            For i = 0 To .dgSMSMsgSetting.Rows.Count - 1
                sendtomgt = ""
                sendtomrp = ""
                sendtomgt = .dgSMSMsgSetting.Item(3, i).Value
                ' Grid columns 1, 2 and 3 give the type, form name and series name to match.
                ' Single quotes are doubled so the values stay inside the SQL literals, and a null
                ' seriesname is compared as an empty string.
                strsqlstring = "select * from mailsmssetting where smstype='" & Replace(.dgSMSMsgSetting.Item(1, i).Value & "", "'", "''") & "' and smsformname='" & Replace(.dgSMSMsgSetting.Item(2, i).Value & "", "'", "''") & "' and iif(seriesname is null,'',seriesname)='" & Replace(sendtomgt & "", "'", "''") & "'"
                Rs.Open(strsqlstring, Cn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                If Rs.RecordCount > 0 Then
                    .dgSMSMsgSetting.Item(4, i).Value = IIf(IsDBNull(Rs.Fields("smsoption").Value), "", Rs.Fields("smsoption").Value)
                    .dgSMSMsgSetting.Item(5, i).Value = IIf(IsDBNull(Rs.Fields("smsmessagetext").Value), "", Rs.Fields("smsmessagetext").Value)
                    sendtomrp = IIf(IsDBNull(Rs.Fields("smstomgt").Value), "", Rs.Fields("smstomgt").Value)
                    ' With no stored recipient flags, columns 6 to 10 default to "NO" and column
                    ' 11 defaults to "ALL". Otherwise the six comma-separated parts fill columns 6
                    ' to 11 in order.
                    If sendtomrp = "" Then
                        .dgSMSMsgSetting.Item(6, i).Value = "NO"
                        .dgSMSMsgSetting.Item(7, i).Value = "NO"
                        .dgSMSMsgSetting.Item(8, i).Value = "NO"
                        .dgSMSMsgSetting.Item(9, i).Value = "NO"
                        .dgSMSMsgSetting.Item(10, i).Value = "NO"
                        .dgSMSMsgSetting.Item(11, i).Value = "ALL"
                    Else
                        str = Split(sendtomrp, ",")
                        .dgSMSMsgSetting.Item(6, i).Value = str(0)
                        .dgSMSMsgSetting.Item(7, i).Value = str(1)
                        .dgSMSMsgSetting.Item(8, i).Value = str(2)
                        .dgSMSMsgSetting.Item(9, i).Value = str(3)
                        .dgSMSMsgSetting.Item(10, i).Value = str(4)
                        .dgSMSMsgSetting.Item(11, i).Value = str(5)
                    End If
                    ' Column 0 becomes 1 only when smsSentOption equals 1; any other value gives
                    ' 0.
                    If Rs.Fields("smsSentOption").Value = 1 Then
                        .dgSMSMsgSetting.Item(0, i).Value = 1
                    Else
                        .dgSMSMsgSetting.Item(0, i).Value = 0
                    End If
                    ' A null Instantsms, or any value other than 1, shows as "NO".
                    .dgSMSMsgSetting.Item(12, i).Value = IIf(IsDBNull(Rs.Fields("Instantsms").Value), "NO", IIf(Rs.Fields("Instantsms").Value = 1, "YES", "NO"))
                    .dgSMSMsgSetting.Item(13, i).Value = IIf(IsDBNull(Rs.Fields("SenderName").Value), "", Rs.Fields("SenderName").Value)
                    .dgSMSMsgSetting.Item(14, i).Value = IIf(IsDBNull(Rs.Fields("EntityId").Value), "", Rs.Fields("EntityId").Value)
                    .dgSMSMsgSetting.Item(15, i).Value = IIf(IsDBNull(Rs.Fields("TemplateId").Value), "", Rs.Fields("TemplateId").Value)
                End If
                ' Closing on every pass, whether or not a row matched, lets the next iteration
                ' call Open on the same Recordset.
                Rs.Close()
            Next
        End With
        Cn.Close()
ExitP:
        Exit Sub
ErrorHandler:
        ' The log entry takes the last eight characters of the stack-trace text. Because each loop
        ' pass overwrites funname, it ends up holding only the final frame's method name.
        Dim st = New StackTrace(Err.GetException, True)
        Dim line As String = Strings.Right(st.ToString, 8)
        Dim funname As String = String.Empty
        For Each frame As StackFrame In st.GetFrames
            funname = frame.GetMethod.Name + Chr(13) + Chr(10)
        Next
        ' For lock or update-conflict messages, the error is logged, the code waits two seconds,
        ' and Resume retries the same statement. This repeats for as long as the error recurs.
        If Err.Description.Contains("currently locked") Or Err.Description.Contains("Could Not update") Then
            My.Computer.FileSystem.WriteAllText(System.Windows.Forms.Application.StartupPath & "\operation\errorlog\MailSmsSettingSaveErr.txt", "  LN: -" & line & Err.Number.ToString & " -Run Time Ex:(" & Err.Description & ") Fun:" & funname, True)
            Threading.Thread.Sleep(2000)
            Resume
        End If
        ' Any other error is logged to the same file, and execution continues with the statement
        ' after the one that failed.
        My.Computer.FileSystem.WriteAllText(System.Windows.Forms.Application.StartupPath & "\operation\errorlog\MailSmsSettingSaveErr.txt", "  LN: -" & line & Err.Number.ToString & " -Run Time Ex:(" & Err.Description & ") Fun:" & funname, True)
        Resume Next
    End Sub

End Module
