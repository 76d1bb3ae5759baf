' Shared helpers for ADODB-backed forms: existence and code lookups, next-number generation,
' prefix-plus-number checks, a startup-folder file search, and operator-rights checks against the
' Operator table. Every function starts with On Error Resume Next, so a failed query or missing
' field does not raise; execution moves on and the function returns whatever result was set
' before. Queries are built by concatenation, with single quotes doubled only in value arguments,
' while table and field names go in as given. Recordsets are opened with cursor type 3 (static),
' so RecordCount holds the real row count.
Imports System.Data.OleDb
Imports System.Drawing.Printing
Partial Module JK_ModUserRightGlobalfunction

    ''' <summary>
    ''' Returns True when Tbl has at least one row whose Fd equals P_No. If the query fails, reading
    ''' RecordCount also fails, i stays 0 and the result is False.
    ''' </summary>
    Public Function RK_StrSnoExist(ByVal P_No As String, ByVal Fd As String, ByVal Tbl As String, ByVal P_Cnn As ADODB.Connection) As Boolean
        On Error Resume Next
        Dim Rs_String As New ADODB.Recordset, i As Integer
        Dim Qstr As String = String.Empty
        ' Doubling quotes lets a value like AB'1 match the stored text; Fd and Tbl must already be
        ' valid column and table names.
        Qstr = "Select *  from " & Tbl & " Where " & Fd & " = '" & Replace(P_No, "'", "''") & "'"
        'String Getint Existing Record
        Rs_String.Open(Qstr, P_Cnn, 3, -1)
        i = Rs_String.RecordCount
        If i > 0 Then
            RK_StrSnoExist = True
        Else
            RK_StrSnoExist = False
        End If
        If Not Rs_String Is Nothing Then
            Rs_String.Close()
        End If
        Rs_String = Nothing
        i = 0
        Qstr = Nothing
    End Function

    ''' <summary>
    ''' Returns True when the form may close. An unchecked P_Chk allows it without asking; a checked
    ''' one asks for confirmation, and only Yes allows it.
    ''' </summary>
    Public Function RK_UnloadForm(ByVal P_Chk As System.Windows.Forms.CheckBox) As Boolean
        On Error Resume Next
        Dim Msg As String = String.Empty
        Dim Y1 As Boolean
        If P_Chk.Checked = True Then
            Msg = MsgBox("Reject ?" & vbCr & "Are You Sure ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo)
            If Msg = vbYes Then Y1 = True Else Y1 = False
        Else
            Y1 = True
        End If
        RK_UnloadForm = Y1
        Msg = Nothing
    End Function
    ''' <summary>
    ''' Checks that P_Seriesno is P_Prf followed by a numeric tail, ignoring case. Example: prefix
    ''' "INV" with "inv0042" gives j=3, K=7, head "inv" and tail "0042", so True. "INV" alone fails
    ''' because K is not greater than j. A blank series number is accepted.
    ''' </summary>
    Public Function RK_PrfSeriesNoValidate(ByVal P_Seriesno As String, ByVal P_Prf As String) As Boolean
        On Error Resume Next
        Dim j As Integer
        Dim K As Integer
        Dim i As String = String.Empty
        Dim J1 As String = String.Empty
        RK_PrfSeriesNoValidate = True
        If P_Seriesno.Trim = "" Then Exit Function
        P_Seriesno = P_Seriesno.Trim
        P_Prf = P_Prf.Trim
        j = P_Prf.Trim.Length
        K = P_Seriesno.Trim.Length
        If K > j Then
            i = Left(P_Seriesno, j)
            J1 = Right(P_Seriesno, K - j)
            If P_Prf.Trim.ToUpper <> i.Trim.ToUpper Then RK_PrfSeriesNoValidate = False
            ' The tail only has to satisfy IsNumeric, so forms such as a decimal also pass.
            If Not IsNumeric(J1) Then RK_PrfSeriesNoValidate = False
        Else
            RK_PrfSeriesNoValidate = False
        End If
        j = 0
        K = 0
        i = Nothing
        J1 = Nothing
    End Function


    ''' <summary>
    ''' Looks through the files directly in the application startup folder for a name equal to
    ''' P_Filename, ignoring case. Subfolders are not searched. Not found, or an error creating the
    ''' FileSystemObject, leaves the result False.
    ''' </summary>
    Public Function RK_FileExists(ByVal P_Filename) As Boolean
        On Error Resume Next
        Dim Fs, F, f1, Fil, s
        Dim J As String = String.Empty
        Fs = CreateObject("Scripting.FilesystemObject")
        s = Application.StartupPath & "" & "\"
        F = Fs.GetFolder(s)
        f1 = F.Files
        For Each Fil In f1
            J = Fil.Name
            If UCase(J) = UCase(P_Filename) Then
                RK_FileExists = True
                Exit For
            End If
        Next

        Fs = Nothing
        F = Nothing
        Fil = Nothing
        f1 = Nothing
        s = Nothing
        J = Nothing
    End Function


    ''' <summary>
    ''' Returns the first selected column (P_Intfield) from the first row whose P_Strfield equals
    ''' P_STRvalue. A database Null gives "". With no matching row the return value is never set, so
    ''' it stays Nothing.
    ''' </summary>
    Public Function JK_CodeInt(ByVal P_Strfield As String, ByVal P_Intfield As String, ByVal P_STRvalue As String, ByVal P_Tblname As String, ByVal P_Cnn As ADODB.Connection) As Object
        On Error Resume Next
        Dim rs_string As New ADODB.Recordset
        Dim i As Integer
        Dim mstrSql As String = String.Empty
        mstrSql = "Select " & P_Intfield & " , " & P_Strfield & " from " & P_Tblname & " Where  " & P_Strfield & "  = '" & Replace(P_STRvalue, "'", "''") & "' "
        'String Getint Existing Record
        rs_string.Open(mstrSql, P_Cnn, 3, -1)
        i = rs_string.RecordCount
        If i > 0 Then
            If IsDBNull(rs_string.Fields(0).Value) Then
                JK_CodeInt = ""
            Else
                JK_CodeInt = rs_string.Fields(0).Value
            End If
        End If
        If Not rs_string Is Nothing Then
            rs_string.Close()
        End If
        rs_string = Nothing
        i = 0
        mstrSql = Nothing
    End Function
    ''' <summary>
    ''' Returns one more than the largest numeric value of Fd in Tbl. Example: max 41 gives 42. On
    ''' an empty table max is Null, so assigning it to i fails and i stays 0. It then becomes 1,
    ''' which is returned.
    ''' </summary>
    Public Function JK_NewIntTempNo(ByVal Fd As String, ByVal Tbl As String) As Object
        On Error Resume Next
        Dim Q As String = String.Empty
        Dim i As Integer
        ' This connection is opened from pms.ADOStrcnn and closed here, not supplied by the
        ' caller.
        Dim Cnn As New ADODB.Connection
        Dim Rs As New ADODB.Recordset
        Cnn.Open(pms.ADOStrcnn)
        Q = "Select max(val(" & Fd & ")) as sv From " & Tbl & " "
        'String Getint Existing Record
        Rs.Open(Q, Cnn, 3, -1)
        i = Rs.Fields(0).Value
        i = i + 1
        If i > 0 Then
            JK_NewIntTempNo = i
        Else
            i = 1
            JK_NewIntTempNo = i
        End If
        If Not Rs Is Nothing Then
            Rs.Close()
        End If
        If Cnn.State = 1 Then
            Cnn.Close()
        End If
        i = 0
        Cnn = Nothing
        Rs = Nothing
        Q = Nothing
    End Function
    ''' <summary>
    ''' Returns KeyCode, or 0 to suppress the key, based on the rights string held in the Tag of the
    ''' first Accept, Modify or Delete button inside a Panel or GroupBox on the form.
    ''' </summary>
    Public Function JK_RightsKeyValidate(ByVal P_Frm As Form, ByVal KeyCode As Object, Optional ByVal P_LastModify As Boolean = False, Optional ByVal Rk_right As String = "")
        On Error Resume Next
        Dim RS As ADODB.Recordset
        Dim Qstr As String = String.Empty
        Dim C As Control
        Dim C1 As Control
        Dim Y As Object = Nothing
        For Each C In P_Frm.Controls
            If TypeOf C Is Panel Or TypeOf C Is GroupBox Then
                For Each C1 In C.Controls
                    If TypeOf C1 Is Button Then
                        If C1.Text = "&Accept" Or C1.Text = "&Modify" Or C1.Text = "&Delete" Or _
                           C1.Text = "Accept" Or C1.Text = "Modify" Or C1.Text = "Delete" Then
                            Y = C1.Tag
                            Exit For
                        End If
                    End If
                Next
            End If
            ' Stops the outer loop once a button tag has been found, so only the first such
            ' container counts.
            If Y <> Nothing Then Exit For
        Next
        Rk_right = Y
        JK_RightsKeyValidate = KeyCode
        RS = New ADODB.Recordset
        Qstr = "Select * From Operator Where Ltrim(Rtrim(UserName)) = '" & pms.LoginOperator.Trim.Replace("'", "''") & "'"
        RS.Open(Qstr, pms.G_Con, 3, -1)
        ' When the logged-in operator may not view records and the tag contains "Modify",
        ' navigation keys and F2 are blocked.
        If RS.Fields("ViewRecords").Value = False Then
            If InStr(Y, "Modify") > 0 Then
                If KeyCode = Keys.PageUp Then
                    JK_RightsKeyValidate = 0
                End If
                If KeyCode = Keys.PageDown Then
                    JK_RightsKeyValidate = 0
                End If
                If KeyCode = Keys.F2 Then
                    JK_RightsKeyValidate = 0
                End If
                If KeyCode = Keys.Up Then
                    JK_RightsKeyValidate = 0
                End If
                If KeyCode = Keys.Down Then
                    JK_RightsKeyValidate = 0
                End If

            End If
        End If
        ' Operators limited to the last record lose F2 regardless of the tag.
        If RS.Fields("Lastmodify").Value = True Then
            If KeyCode = Keys.F2 Then
                JK_RightsKeyValidate = 0
            End If
            P_LastModify = True
        End If

        ' A tag containing "Entry" blocks Insert.
        If InStr(Y, "Entry") > 0 Then
            If KeyCode = Keys.Insert Then
                JK_RightsKeyValidate = 0
            End If
        End If
        If Not RS Is Nothing Then RS.Close()
        Y = Nothing
        RS = Nothing
        Qstr = Nothing
    End Function
    ''' <summary>
    ''' Returns True when P_Operator may work on P_Date. An operator without Lastmodify is always
    ''' allowed. One with Lastmodify is allowed only when P_Date equals the latest P_Dfd value
    ''' stored in P_Tbl.
    ''' </summary>
    Public Function JK_DateWiseRights(ByRef P_Operator As String, ByVal P_Tbl As String, ByVal P_Dfd As String, ByVal P_Date As Date, ByVal P_Frm As Object, ByVal P_Con As ADODB.Connection) As Boolean
        On Error Resume Next
        JK_DateWiseRights = False
        Dim i As Integer
        Dim Qstr As String = String.Empty
        Dim Mdt As String = String.Empty
        Dim Q2 As String = String.Empty
        Dim Rs As New ADODB.Recordset

        Q2 = "Select Max(" & P_Dfd & ") As Mdt From " & P_Tbl & "" & ""
        Rs.Open(Q2, P_Con, 3, -1)
        ' An empty table gives a Null maximum, which is kept as an empty string.
        If Not IsDBNull(Rs.Fields("Mdt").Value) Then
            If Rs.Fields("Mdt").Value <> "" Then
                Mdt = Rs.Fields("Mdt").Value
            Else
                Mdt = ""
            End If
        Else
            Mdt = ""
        End If
        If Not Rs Is Nothing Then Rs.Close()
        If P_Date.ToString.Trim = "" Then Exit Function
        Qstr = "Select * From Operator Where Ltrim(Rtrim(Username)) = '" & P_Operator.Trim.Replace("'", "''") & "'"
        ' The same Recordset object is reused after the close above for the operator lookup.
        Rs.Open(Qstr, P_Con, 3, -1)
        i = Rs.RecordCount
        If i > 0 Then
            If Rs.Fields("Lastmodify").Value = True Then
                ' Mdt is text and is converted for the comparison with P_Date, so any time part
                ' must match too.
                If P_Date = Mdt Then JK_DateWiseRights = True
            End If
            If Rs.Fields("Lastmodify").Value = False Then
                JK_DateWiseRights = True
            End If
        End If
        If Not Rs Is Nothing Then Rs.Close()
        i = 0
        Mdt = Nothing
        Rs = Nothing
        Q2 = Nothing
        Qstr = Nothing
    End Function

End Module
