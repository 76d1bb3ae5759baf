' Helpers for data-entry forms that work with integer serial numbers stored in ADODB tables.
' SK_MissingIntSno finds the first gap in one day's numbering, SK_IntSnoExist tests whether a
' number is present, and SK_PrevMultiIntSno moves a serial-number TextBox to a neighbouring
' record, or fills it with a new number, when a navigation key is pressed.
' Sk_MultiIntNoCreatable_No decides whether a new number may be taken on this computer. Text
' cleanup, checkbox marking and report-file lookup complete the set. Each routine opens its own
' static recordset (cursor type 3) so RecordCount can be read, and uses On Error Resume Next, so a
' failed step is skipped rather than raised.
Option Strict Off
Option Explicit On
Imports ADODB
Partial Module Sk_Mod_Req_Globalfunction
    ''' <summary>
    ''' Returns the lowest unused value of Fd among rows whose Dfd date formats to P_Date. It
    ''' compares row counts with the expected count of a contiguous range, halving the range, then
    ''' scans the last few numbers one by one.
    ''' </summary>
    Public Function SK_MissingIntSno(ByVal P_Date As Object, ByVal Dfd As String, ByVal Fd As String, ByVal Tbl As String, ByVal P_Cnn As ADODB.Connection) As Integer
        '-------------------------------------------------------------
        'Returns
        '        0 = Recordset found
        '       >0 = Intno is returned
        '-------------------------------------------------------------
        On Error Resume Next
        Dim twohalf As String = String.Empty
        Dim prvtwohalf As String = String.Empty
        Dim r As Integer
        Dim reccount As String = String.Empty
        Dim recsbw As String = String.Empty
        Dim sv As String = String.Empty
        Dim sv1 As String = String.Empty
        Dim rs As New ADODB.Recordset
        ' The query returns one row even when no rows match, with empty Min and Max, which ends
        ' the function with 0.
        rs.Open("Select Min(val(" & Fd & ")) as sv,Max(val(" & Fd & ")) as sv1 From " & Tbl & " Where Format(" & Dfd & ",'dd/MM/yyyy') = '" & Replace(P_Date & "", "'", "''") & "'", P_Cnn, 3)
        If rs.Fields(0).Value.ToString <> "" Then
            sv = rs.Fields(0).Value.ToString
            sv1 = rs.Fields(1).Value.ToString
        Else
            rs.Close()
            Exit Function
        End If
        rs.Close()
        ' If no number is missing, the count of numbers between min and max inclusive equals the
        ' row count.
        recsbw = Val(sv1) - Val(sv) + 1
        rs.Open("Select * From " & Tbl & " Where Format(" & Dfd & ",'dd/MM/yyyy') = '" & Replace(P_Date & "", "'", "''") & "' And Val(" & Fd & ") Between " & sv & " And " & sv1 & "", P_Cnn, 3)
        reccount = rs.RecordCount
        rs.Close()
        If Val(reccount) = Val(recsbw) Then
            Exit Function
        End If
        ' Halving example: min 1, max 20, 19 rows, 12 missing. [1,11] holds 11 rows, so sv becomes
        ' 11. [11,16] holds 5 of 6, so sv1 becomes 16. [11,14] holds 3 of 4, so sv1 becomes 14 and
        ' the range width 4 ends the loop.
        Do Until recsbw < 5
            prvtwohalf = sv
            twohalf = recsbw / 2
            twohalf = Fix(Val(twohalf))
            twohalf = Val(sv) + Val(twohalf)
            recsbw = Val(twohalf) - Val(prvtwohalf) + 1
            rs.Open("Select * From " & Tbl & " Where Format(" & Dfd & ",'dd/MM/yyyy') = '" & Replace(P_Date & "", "'", "''") & "' And Val(" & Fd & ") Between " & prvtwohalf & " And " & twohalf & "", P_Cnn, 3)
            reccount = rs.RecordCount
            rs.Close()
            If Val(reccount) = Val(recsbw) Then
                ' A full lower half moves the search to the upper half; the shared endpoint
                ' twohalf is kept as the new start.
                sv = twohalf
                recsbw = Val(sv1) - Val(sv) + 1
            Else
                sv = prvtwohalf
                sv1 = twohalf
                recsbw = Val(sv1) - Val(sv) + 1
            End If
        Loop
        ' This scan queries the whole table by number only, without the date condition, and stops
        ' before reaching sv1. If every number it checks exists, the result stays 0.
        Do Until Val(sv) = Val(sv1)
            rs.Open("Select * From " & Tbl & " Where Val(" & Fd & ") = '" & sv & "'", P_Cnn, 3)
            r = rs.RecordCount
            If r = 0 Then
                ' sv is a String, and Option Strict Off converts it to the Integer result.
                SK_MissingIntSno = sv
                rs.Close()
                Exit Do
            Else
                rs.Close()
                sv = sv + 1
            End If
        Loop
    End Function
    ''' <summary>
    ''' Returns True when any row's numeric value of Fd equals P_No. If the query fails, r keeps its
    ''' default of 0 and the result is False.
    ''' </summary>
    Public Function SK_IntSnoExist(ByVal P_No As Object, ByVal Fd As String, ByVal Tbl As String, ByVal P_Cnn As ADODB.Connection) As Boolean
        On Error Resume Next
        Dim rs As New ADODB.Recordset
        Dim r As Integer
        rs.Open("Select *  from " & Tbl & " Where Val(" & Fd & ") = '" & Replace(P_No & "", "'", "''") & "'", P_Cnn, 3)
        r = rs.RecordCount
        If r > 0 Then
            SK_IntSnoExist = True
        Else
            SK_IntSnoExist = False
        End If
        rs.Close()
    End Function
    ''' <summary>
    ''' Handles a key press in a serial-number TextBox. Up and Down show the neighbouring number,
    ''' PageUp and PageDown jump up to ten records, Insert fills in a new number, and any other key
    ''' only refreshes modify rights for the current number. Fd1 is compared numerically.
    ''' </summary>
    Public Function SK_PrevMultiIntSno(ByRef KeyCode As Short, ByRef P_Nbox As TextBox, ByVal Fd1 As String, ByVal Fd2 As String, ByVal Tbl As String, ByVal P_Cnn As ADODB.Connection, Optional ByRef P_Date As Date = Nothing, Optional ByRef Dfd As String = "", Optional ByRef P_Insert As Integer = 0)
        'fd1 is numeric and fd2 is charactor
        On Error Resume Next
        ' The key may be replaced by Sk_RightsKeyValidate before any branch is chosen.
        KeyCode = Sk_RightsKeyValidate(P_Nbox.FindForm, KeyCode, False)
        Dim rs As New ADODB.Recordset
        Dim r As Object
        Dim P_Val As Object = P_Nbox.Text
        If KeyCode = System.Windows.Forms.Keys.PageUp Or KeyCode = System.Windows.Forms.Keys.Up Then
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            rs = New ADODB.Recordset
            If LTrim(RTrim(Dfd)) <> "" Then
                ' When a date field is given, records are ordered by date first, so the neighbour
                ' is the nearest record by date, then by number.
                rs.Open("Select Top 10 [" & Fd1 & "]," & Dfd & " From " & Tbl & " Where [" & Fd1 & "] < (" & Val(P_Val) & ") Order By " & Dfd & " DESC,[" & Fd1 & "] DESC", P_Cnn, 3)
            Else
                rs.Open("Select Top 10 [" & Fd1 & "] From " & Tbl & " Where [" & Fd1 & "] < (" & Val(P_Val) & ") Order By [" & Fd1 & "] DESC", P_Cnn, 3)
            End If
            ' Up keeps the first of the ten rows, which is the nearest lower number. PageUp moves
            ' to the last row, up to ten records back.
            If KeyCode = System.Windows.Forms.Keys.PageUp Then rs.MoveLast()

            If LTrim(RTrim(Dfd)) <> "" Then
                ' The TextBox changes only if the operator has rights for the target record's
                ' date.
                If Sk_DateWiseRights(pms.LoginOperator, Tbl, Dfd, rs.Fields(Dfd).Value, P_Nbox.FindForm, P_Cnn) = True Then
                    If CStr(rs.Fields(Fd1).Value) <> "" Then
                        P_Nbox.Text = rs.Fields(Fd1).Value
                    End If
                End If

            Else
                If CStr(rs.Fields(Fd1).Value) <> "" Then P_Nbox.Text = rs.Fields(Fd1).Value
                Call Sk_SetModifyRights(P_Nbox.FindForm, 1, False, Date.MinValue, Dfd, Tbl, False)
            End If
            rs.Close()
            System.Windows.Forms.Cursor.Current = Cursors.Default
        ElseIf KeyCode = System.Windows.Forms.Keys.PageDown Or KeyCode = System.Windows.Forms.Keys.Down Then
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            rs = New ADODB.Recordset
            If LTrim(RTrim(Dfd)) <> "" Then
                rs.Open("Select Top 10 [" & Fd1 & "]," & Dfd & " From " & Tbl & " Where [" & Fd1 & "] > (" & Val(P_Val) & ") Order By " & Dfd & ",[" & Fd1 & "]", P_Cnn, 3)
            Else
                rs.Open("Select Top 10 [" & Fd1 & "] From " & Tbl & " Where [" & Fd1 & "] > (" & Val(P_Val) & ") Order By [" & Fd1 & "]", P_Cnn, 3)
            End If
            If KeyCode = System.Windows.Forms.Keys.PageDown Then rs.MoveLast()

            If LTrim(RTrim(Dfd)) <> "" Then
                If Sk_DateWiseRights(pms.LoginOperator, Tbl, Dfd, rs.Fields(Dfd).Value, P_Nbox.FindForm, P_Cnn) = True Then
                    If CStr(rs.Fields(Fd1).Value) <> "" Then P_Nbox.Text = rs.Fields(Fd1).Value
                End If
            Else
                If CStr(rs.Fields(Fd1).Value) <> "" Then P_Nbox.Text = rs.Fields(Fd1).Value
                Call Sk_SetModifyRights(P_Nbox.FindForm, 1, False, Date.MinValue, Dfd, Tbl, False)
            End If
            rs.Close()
            System.Windows.Forms.Cursor.Current = Cursors.Default
        ElseIf KeyCode = System.Windows.Forms.Keys.Insert Then
            ' A non-zero P_Insert leaves the Insert key without effect.
            If P_Insert = 0 Then
                P_Nbox.Text = SK_NewMultiIntSNo(Fd1, Tbl, P_Cnn, P_Date, Dfd)

                Call Sk_SetModifyRights(P_Nbox.FindForm, 1, False, Date.MinValue, "", "", False)
            End If
        Else
            ' Other keys look up the typed number and pass that record's date to
            ' Sk_SetModifyRights. Both results of the date-rights check lead to the same call.
            rs = New ADODB.Recordset
            If LTrim(RTrim(Dfd)) <> "" Then
                rs.Open("Select * From " & Tbl & " Where [" & Fd1 & "] = (" & Val(P_Nbox.Text) & ")", P_Cnn, 3)
                r = rs.RecordCount
                If r > 0 Then
                    If Sk_DateWiseRights(pms.LoginOperator, Tbl, Dfd, rs.Fields(Dfd).Value, P_Nbox.FindForm, P_Cnn) = False Then
                        Call Sk_SetModifyRights(P_Nbox.FindForm, 1, False, rs.Fields(Dfd).Value, Dfd, Tbl, False)
                    Else
                        Call Sk_SetModifyRights(P_Nbox.FindForm, 1, False, rs.Fields(Dfd).Value, Dfd, Tbl, False)
                    End If
                Else
                    Call Sk_SetModifyRights(P_Nbox.FindForm, 1, False, rs.Fields(Dfd).Value, Dfd, Tbl, False)
                End If
                rs.Close()
            Else
                Call Sk_SetModifyRights(P_Nbox.FindForm, 1, False, Date.MinValue, Dfd, Tbl, False)
            End If
        End If
    End Function
    ''' <summary>
    ''' Trims the text, then removes trailing characters that are outside the letters, digits and
    ''' punctuation in chk. Spaces, line breaks, quotes and brackets fall outside that set. For
    ''' example, "AB12" followed by a line break becomes "AB12". Text made only of such characters
    ''' becomes empty.
    ''' </summary>
    Public Function Sk_ResetMultiLineText(ByRef P_Nbox As TextBox)
        'Reset tailing characters if it does not contains text or alphanumeric
        On Error Resume Next
        Dim P_Valid As String = String.Empty
        Dim N As Long
        Dim F As String = String.Empty
        Dim X As Integer
        Dim Chr As String = String.Empty
        Dim chk As String = String.Empty
        If LTrim(RTrim(P_Nbox.Text)) <> "" Then
            chk = "ABCDEFGHIJKLMNOPQRSTUVWXYZ123456789,./?';:]}=+\|-_)(*&^%$#@!`~0"
            Chr = LTrim(RTrim(P_Nbox.Text))
            X = Len(Chr)
            F = Chr
            ' Walks back from the end and stops at the first character found in chk. F keeps
            ' everything before the last rejected character.
            For N = X To 1 Step -1
                P_Valid = Mid(Chr, N, 1)
                If InStr(chk, UCase(P_Valid)) = 0 Then
                    F = Left(Chr, N - 1)
                Else
                    Exit For
                End If
            Next
            P_Nbox.Text = F
        End If
    End Function
    ''' <summary>
    ''' Ticks the checkbox when the key's character, uppercased, is a letter, digit or listed
    ''' punctuation mark. It never clears the checkbox.
    ''' </summary>
    Public Function RejectValidate(ByRef Intkeyvalue As Short, ByRef P_Chk As CheckBox)
        On Error Resume Next
        Dim chk As String = String.Empty
        chk = "ABCDEFGHIJKLMNOPQRSTUVWXYZ123456789,./?';:]}=+\|-_)(*&^%$#@!`~0"
        If InStr(chk, UCase(Chr(Intkeyvalue))) > 0 Then
            P_Chk.CheckState = System.Windows.Forms.CheckState.Checked
        End If
    End Function
    ''' <summary>
    ''' Returns True for an empty name. Otherwise the name must end in RPT, in any case, and a file
    ''' with that name must exist in the given folder, or in Module1.WArea when no folder is given.
    ''' </summary>
    Public Function Sk_ValidReportFile(ByVal P_Filename As Object) As Boolean
        On Error Resume Next
        Dim Fld As String = String.Empty
        Dim T As Object
        Dim Str As String = String.Empty
        Dim chr As String = String.Empty
        Dim X, N As Integer
        P_Filename = LTrim(RTrim(P_Filename))
        If LTrim(RTrim(P_Filename)) <> "" Then
            P_Filename = LTrim(RTrim(P_Filename))
            Dim t1 As String
            t1 = Right(P_Filename, 3)
            ' Only the last three characters are checked, so no dot is required before RPT.
            If UCase(t1) = "RPT" Then

                Dim FG As Object
                Dim fso As Object = CreateObject("Scripting.FilesystemObject")
                Dim PathFound As Boolean
                Dim F1 As String
                N = Len(Trim(P_Filename))
                ' Splits at the last backslash: Str keeps the folder with its trailing backslash
                ' and F1 keeps the file name.
                For X = N To 1 Step -1
                    chr = Mid(P_Filename, X, 1)
                    If chr = "\" Then
                        F1 = Right(P_Filename, N - X)
                        Str = Left(P_Filename, X)
                        PathFound = True
                        Exit For
                    End If
                Next

                If PathFound Then
                    Fld = Str
                Else
                    Fld = Module1.WArea + "\"
                End If

                If PathFound = False Then F1 = P_Filename
                ' Names are compared case-insensitively against each file in the folder. If
                ' nothing matches, the result stays False.
                For Each FG In fso.GetFolder(Fld).Files

                    T = FG.Name
                    If UCase(T) = UCase(F1) Then
                        If PathFound = False Then P_Filename = Module1.WArea + "\" & F1
                        Sk_ValidReportFile = True
                        Exit For
                    End If
                Next
            Else
                Sk_ValidReportFile = False
            End If
        Else
            Sk_ValidReportFile = True
        End If
    End Function
    ''' <summary>
    ''' Decides whether number P_Nb may be created on this computer. Queries run on pms.G_Con rather
    ''' than P_Cnn.
    ''' </summary>
    Public Function Sk_MultiIntNoCreatable_No(ByVal P_Nb As Object, ByVal P_Fd1 As String, ByVal P_Fd2 As String, ByVal P_Tbl As String, ByVal P_Cnn As ADODB.Connection, ByVal P_Cl As Object) As Boolean
        On Error Resume Next
        Dim P_Str As String = String.Empty
        Dim r As Integer
        Dim W As New IWshRuntimeLibrary.WshNetwork
        Dim CpC As String = String.Empty
        Dim Sno1 As String
        CpC = W.ComputerName

        Sk_MultiIntNoCreatable_No = True 'True False Overwrites
        ' Zero, negative or non-numeric input can never be created.
        If Val(P_Nb) > 0 Then
            Dim rs As New ADODB.Recordset
            rs.Open("Select * From  " & P_Tbl & " Where VAl(" & P_Fd1 & ") = '" & Replace(P_Nb & "", "'", "''") & "'", pms.G_Con, 3)
            r = rs.RecordCount
            rs.Close()
            ' A number already present in the table leaves the result True. Only an unused number
            ' is checked against XXX.
            If r = 0 Then
                Sno1 = P_Tbl & P_Nb
                ' The XXX key joins the table name and the number, so table Sales and number 15
                ' give Sales15.
                rs.Open("Select * From  XXX Where Sno = '" & Replace(Sno1, "'", "''") & "'", pms.G_Con, 3)
                r = rs.RecordCount
                If r > 0 Then
                    If CStr(rs.Fields("CL").Value) <> "" Then P_Str = rs.Fields("CL").Value
                    ' The number is refused when XXX holds a row for it whose CL value differs
                    ' from this computer's network name.
                    If LTrim(RTrim(P_Str)) <> LTrim(RTrim(CpC)) Then
                        P_Cl = P_Str
                        Sk_MultiIntNoCreatable_No = False
                    End If
                End If
                rs.Close()
            End If
        Else
            Sk_MultiIntNoCreatable_No = False
        End If
    End Function
End Module
