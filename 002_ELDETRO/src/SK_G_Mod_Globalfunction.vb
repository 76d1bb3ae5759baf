Imports System.IO
Imports Microsoft.VisualBasic.Compatibility.VB6
Module SK_G_Mod_Globalfunction
    ''' <summary>
    ''' Error logger, used here only by the handler in Sk_Setsearchtext and by the tracker-file call
    ''' at the start of pmsComputerAttendance.
    ''' </summary>
    Private objErr As New clsPmsErrorLog
    ''' <summary>
    ''' TMP_IntSNo holds the serial number seen on the previous SKP_CheckIntTempno call; that method
    ''' checks it against the table before overwriting it with the current text box value.
    ''' </summary>
    Public TMP_IntSNo, TMP_StrNo As Object
    ''' <summary>
    ''' When this is non-empty after SK_MasterForm's dialog closes, it replaces the calling
    ''' control's text; SK_MasterForm never resets it.
    ''' </summary>
    Public txtsachsnValue As String
    ''' <summary>
    ''' Handles one keystroke typed into a search popup: Enter copies column 0 of the current grid
    ''' row into Nbox and hides Container, Esc only hides it, Backspace and printable keys edit the
    ''' search text kept in Slbl and re-run the grid search through PmsUtl.SK_Resetgridtext. It
    ''' always returns Nothing.
    ''' </summary>
    Public Function Sk_Setsearchtext(ByRef frm As Object, ByRef Nbox As TextBox, ByRef Slbl As Label, ByRef KeyAscii As Short, ByRef Container As Object, Optional ByRef jkNobgColor As Object = 0) As Object

        On Error GoTo SaveErr

        Dim mygrid As DataGridView = Nothing
        Dim mygridhier As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid = Nothing
        ' Only a DataGridView or a hierarchical flex grid holding focus is handled; any other
        ' active control returns at once and nothing changes. The DataGridView is forced to
        ' read-only, single, full-row selection so that Enter always picks exactly one whole row.
        If TypeOf (frm.ActiveControl) Is DataGridView Then
            mygrid = frm.ActiveControl
            mygrid.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            mygrid.MultiSelect = False
            mygrid.ReadOnly = True
        ElseIf TypeOf (frm.ActiveControl) Is AxMSHierarchicalFlexGridLib.AxMSHFlexGrid Then
            mygridhier = frm.ActiveControl
        Else
            Return Nothing
        End If

        ' Key codes: 13 Enter, 27 Esc, 8 Backspace, 32 and above printable characters. Any other
        ' code, such as 9 for Tab, falls through and does nothing.
        Select Case KeyAscii
            Case 13
                System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                Dim l_str As Object = Nothing
                If mygrid IsNot Nothing Then
                    ' CurrentCell is Nothing on an empty grid; the -1 then fails the bounds test
                    ' below, l_str stays Nothing and Nbox is set to an empty string.
                    Dim currentRow As Integer = If(mygrid.CurrentCell Is Nothing, -1, mygrid.CurrentCell.RowIndex)
                    If currentRow >= 0 AndAlso currentRow < mygrid.Rows.Count AndAlso mygrid.Columns.Count > 0 Then
                        l_str = mygrid.Rows(currentRow).Cells(0).Value
                    End If
                ElseIf mygridhier IsNot Nothing Then
                    ' With only one row nothing is read and Nbox is cleared. The value comes from
                    ' column 0 of the flex grid's current Row.
                    If mygridhier.Rows > 1 Then
                        l_str = mygridhier.TextMatrix(mygridhier.Row, 0)
                    End If
                End If
                Nbox.Text = If(l_str Is Nothing, "", l_str.ToString())
                Nbox.Focus()
                ' Container arrives as Object; TryCast means a value that is not a Control is
                ' skipped instead of raising an error.
                Dim ctl As Control = TryCast(Container, Control)
                If ctl IsNot Nothing Then
                    ctl.Visible = False
                End If
                System.Windows.Forms.Cursor.Current = Cursors.Default
            Case 27
                System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                Dim ctl As Control = TryCast(Container, Control)
                If ctl IsNot Nothing Then
                    ctl.Visible = False
                End If
                Nbox.Focus()
                System.Windows.Forms.Cursor.Current = Cursors.Default
            Case 8
                System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                Dim LTxt As String
                ' The text is trimmed before the last character is removed, so trailing spaces
                ' count for nothing: "AB " trims to "AB" and becomes "A".
                LTxt = Slbl.Text.Trim()
                ' With empty search text, Backspace neither changes the label nor searches the
                ' grid again.
                If LTxt.Length > 0 Then
                    LTxt = LTxt.Substring(0, LTxt.Length - 1)
                    Slbl.Text = LTxt.ToUpperInvariant()
                    If mygrid IsNot Nothing Then
                        PmsUtl.SK_Resetgridtext(mygrid, Slbl.Text, 0, jkNobgColor)
                    ElseIf mygridhier IsNot Nothing Then
                        PmsUtl.SK_Resetgridtext(mygridhier, Slbl.Text, 0, jkNobgColor)
                    End If
                End If
                System.Windows.Forms.Cursor.Current = Cursors.Default
            Case Is >= 32
                System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                ' The search text is kept in upper case: label "AB" plus key 99 ("c") gives "ABC",
                ' which is then searched in column 0.
                Slbl.Text = (Slbl.Text & ChrW(KeyAscii)).ToUpperInvariant()
                If mygrid IsNot Nothing Then
                    PmsUtl.SK_Resetgridtext(mygrid, Slbl.Text, 0, jkNobgColor)
                ElseIf mygridhier IsNot Nothing Then
                    PmsUtl.SK_Resetgridtext(mygridhier, Slbl.Text, 0, jkNobgColor)
                End If
                System.Windows.Forms.Cursor.Current = Cursors.Default
        End Select
        Return Nothing
' Normal flow leaves through Return Nothing above and never reaches this label. After an error is
' logged, Resume Next continues with the statement after the one that failed, so the remaining
' steps still run.
SaveErr:
        objErr.pmsRuntimeExceptionTracker(Err(), "Sk_g_modglobalfunctionSaveErr", True)
        Resume Next
    End Function
    ''' <summary>
    ''' Compares P_Txt with every list item case-insensitively through UCase and stops at the first
    ''' match; an empty list gives False.
    ''' </summary>
    Public Function SK_ExistsinList(ByRef P_Txt As String, ByRef P_lst As ListBox) As Boolean
        On Error Resume Next
        SK_ExistsinList = False
        Dim j As Integer
        For j = 0 To P_lst.Items.Count - 1
            If UCase(P_Txt) = UCase(GetItemString(P_lst, j)) Then
                SK_ExistsinList = True
                Exit For
            End If
        Next j
        j = 0
    End Function
    ''' <summary>
    ''' Navigates serial numbers held as text in field Fd1 of table Tbl for whatever control has
    ''' focus on frm. Key 33 (Page Up) moves to the previous number that has a row, 34 (Page Down)
    ''' to the next one, and 45 (Insert) proposes the highest number plus one. Each key opens and
    ''' closes its own connection.
    ''' </summary>
    Public Function SK_ShowPrevIntSno(ByRef KeyCode As Short, ByRef frm As Form, ByRef Fd1 As String, ByRef Fd2 As String, ByRef Tbl As String) As Object
        On Error Resume Next
        Select Case KeyCode
            Case 33
                System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                Dim oCnn As ADODB.Connection
                Dim oRs As ADODB.Recordset
                oCnn = New ADODB.Connection
                oCnn.Open(pms.ADOStrcnn)
                oRs = New ADODB.Recordset
                ' Min is taken over Val(Fd1) so text codes are compared as numbers. An empty
                ' result becomes 0 and is then raised to 1, so 1 is the lowest value the box can
                ' be set to.
                oRs.Open("Select Min(val(" & Fd1 & ")) as sv From " & Tbl & " ", oCnn, ADODB.CursorTypeEnum.adOpenStatic)
                Dim jkSrNo As Integer
                If oRs.Fields(0).Value.ToString <> "" Then
                    jkSrNo = oRs.Fields(0).Value
                Else
                    jkSrNo = 0
                End If
                If jkSrNo <= 0 Then
                    jkSrNo = 1
                End If
                ' The box only steps down when it is above the minimum; otherwise it is snapped to
                ' the minimum.
                If Val(frm.ActiveControl.Text) > Val(jkSrNo) Then
                    Dim jkSno As Integer = Val(frm.ActiveControl.Text) - 1
                    Dim jkCount As Integer = 0
                    ' Tries candidates one at a time downward until a row has that number; Fd2 is
                    ' selected only so RecordCount can be read. The decrement runs after each
                    ' query, so the loop ends one below the match, and +1 below puts it back.
                    ' Example: box 10, rows for 7 and 10, tries 9, 8, then 7 (found), leaves 6,
                    ' shows 7.
                    Do While jkCount <= 0
                        oRs.Close()
                        oRs.Open("Select " & Fd2 & "  From " & Tbl & " Where Val(" & Fd1 & ") = '" & CStr(jkSno) & "'", oCnn, ADODB.CursorTypeEnum.adOpenStatic)
                        jkCount = oRs.RecordCount
                        jkSno = Val(jkSno) - 1
                    Loop
                    jkSno = Val(jkSno) + 1
                    frm.ActiveControl.Text = CStr(jkSno)
                Else
                    frm.ActiveControl.Text = Val(jkSrNo).ToString
                End If
                oRs.Close()
                oCnn.Close()
                System.Windows.Forms.Cursor.Current = Cursors.Default
            Case 34
                System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                Dim oCnn As ADODB.Connection
                Dim oRs As ADODB.Recordset
                oCnn = New ADODB.Connection
                oCnn.Open(pms.ADOStrcnn)
                oRs = New ADODB.Recordset
                ' Mirror of Page Up using the maximum. Example: box 3, maximum 8, rows for 5 and
                ' 8: it tries 4, then finds 5 and shows 5.
                oRs.Open("Select Max(val(" & Fd1 & ")) as sv From " & Tbl & " ", oCnn, ADODB.CursorTypeEnum.adOpenStatic)
                Dim jkSrNo As Integer
                If oRs.Fields(0).Value.ToString <> "" Then
                    jkSrNo = oRs.Fields(0).Value
                Else
                    jkSrNo = 0
                End If
                If jkSrNo <= 0 Then
                    jkSrNo = 1
                End If
                If Val(frm.ActiveControl.Text) < Val(jkSrNo) Then
                    Dim jkSno As Integer = Val(frm.ActiveControl.Text) + 1
                    Dim jkCount As Integer = 0
                    Do While jkCount <= 0
                        oRs.Close()
                        oRs.Open("Select " & Fd2 & "  From " & Tbl & " Where Val(" & Fd1 & ") = '" & CStr(jkSno) & "'", oCnn, ADODB.CursorTypeEnum.adOpenStatic)
                        jkCount = oRs.RecordCount
                        jkSno = Val(jkSno) + 1
                    Loop
                    jkSno = Val(jkSno) - 1
                    frm.ActiveControl.Text = CStr(jkSno)
                Else
                    frm.ActiveControl.Text = CStr(Val(jkSrNo))
                End If
                oRs.Close()
                oCnn.Close()
                System.Windows.Forms.Cursor.Current = Cursors.Default
            Case 45
                System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                Dim oCnn As ADODB.Connection
                Dim oRs As ADODB.Recordset
                oCnn = New ADODB.Connection
                oCnn.Open(pms.ADOStrcnn)
                oRs = New ADODB.Recordset
                oRs.Open("Select max(val(" & Fd1 & ")) as sv From " & Tbl & " ", oCnn, ADODB.CursorTypeEnum.adOpenStatic)
                Dim jkSrNo As Integer
                ' On an empty table Max returns null, the assignment fails and is skipped, jkSrNo
                ' stays 0 and the box shows 1. A maximum of 41 shows 42.
                jkSrNo = oRs.Fields(0).Value
                jkSrNo = jkSrNo + 1
                If jkSrNo > 0 Then
                    frm.ActiveControl.Text = jkSrNo
                Else
                    jkSrNo = 1
                    frm.ActiveControl.Text = jkSrNo
                End If
                oRs.Close()
                oCnn.Close()
                System.Windows.Forms.Cursor.Current = Cursors.Default
        End Select
    End Function
    ''' <summary>
    ''' Returns the maximum Val(Fd) in Tbl plus one, with the same fallback to 1 as the Insert key
    ''' above, but queries the shared pms.G_Con, which it does not open or close.
    ''' </summary>
    Public Function SKP_NewIntTempNo(ByRef Fd As String, ByRef Tbl As String) As Object
        On Error Resume Next
        Dim l_Rs As ADODB.Recordset
        Dim ITmp As Integer
        Dim Qstr1 As String = String.Empty
        Qstr1 = String.Empty
        l_Rs = New ADODB.Recordset
        Qstr1 = "Select max(val(" & Fd & ")) as sv From " & Tbl & " "
        l_Rs.Open(Qstr1, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
        ITmp = l_Rs.Fields(0).Value
        ITmp = ITmp + 1
        If ITmp > 0 Then
            SKP_NewIntTempNo = ITmp
        Else
            ITmp = 1
            SKP_NewIntTempNo = ITmp
        End If
        If l_Rs IsNot Nothing Then
            l_Rs.Close()
        End If
        ITmp = 0
        l_Rs = Nothing
        Qstr1 = Nothing
    End Function
    ''' <summary>
    ''' Looks up the row whose Val(Fd1) equals the previous TMP_IntSNo and deletes it when its Fd2
    ''' value is 0; only then does it record Nbox.Text as the new TMP_IntSNo. The read has to come
    ''' before the overwrite, because the check is always made on the previously stored number.
    ''' </summary>
    Public Function SKP_CheckIntTempno(ByRef Nbox As TextBox, ByRef Fd1 As String, ByRef Fd2 As String, ByRef Tbl As String) As Object
        On Error Resume Next
        Dim l_Rs As ADODB.Recordset
        Dim ITmp, ICnt As Integer
        Dim l_Qry As String = String.Empty
        Dim ChkNum As String = String.Empty
        ChkNum = TMP_IntSNo
        Dim l_Con As ADODB.Connection
        l_Con = New ADODB.Connection
        l_Con.Open(pms.ADOStrcnn)

        l_Rs = New ADODB.Recordset
        l_Qry = "Select " & Fd1 & " , " & Fd2 & "  from " & Tbl & " Where Val(" & Fd1 & ") = '" & Replace(ChkNum, "'", "''") & "'"
        ' A pessimistic lock is requested so that the Delete below can act on the current row;
        ' only the first matching row is checked.
        l_Rs.Open(l_Qry, l_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
        ICnt = l_Rs.RecordCount
        If ICnt > 0 Then
            ITmp = l_Rs.Fields(1).Value
            If Val(ITmp) = 0 Then
                l_Rs.Delete(ADODB.AffectEnum.adAffectCurrent)
            End If
        End If
        TMP_IntSNo = Nbox.Text
        If l_Rs IsNot Nothing Then
            l_Rs.Close()
        End If
        If l_Con IsNot Nothing Then
            l_Con.Close()
        End If
        ITmp = 0
        ICnt = 0
        l_Rs = Nothing
        l_Con = Nothing
        l_Qry = Nothing
        ChkNum = Nothing
    End Function
    ''' <summary>
    ''' Builds the next free text code from the combo text: LCutting drops everything from the last
    ''' space onward, and the remaining prefix gets a number appended with no space between them.
    ''' Rows starting with the prefix are counted, and numbers from count+1 upward are tried until
    ''' one is not present in the table.
    ''' </summary>
    Public Function SKP_NewStringTempNo(ByRef Nbox As ComboBox, ByRef Fd As String, ByRef Tbl As String) As Object
        On Error Resume Next
        Dim ITmp As Integer
        Dim SNewStr As String = String.Empty
        Dim SCntStr As String = String.Empty
        Dim SCheckStr As String = String.Empty
        Dim ICnt, J, K As Integer
        Dim l_Rs As ADODB.Recordset
        Dim l_Con As ADODB.Connection
        Dim Qstr1, Qstr2 As String
        Qstr1 = String.Empty
        Qstr2 = String.Empty
        Dim SQstr As String = String.Empty
        Dim strvalue As String = String.Empty
        Qstr1 = Nbox.Text
        ' Text with no space gives LCutting's empty result, the pattern becomes just "%", every
        ' row is counted, and the result is a bare number.
        strvalue = LCutting(Qstr1)
        SQstr = strvalue & "%"
        l_Con = New ADODB.Connection
        l_Con.Open(pms.ADOStrcnn)
        l_Rs = New ADODB.Recordset
        SCheckStr = "Select " & Fd & " from " & Tbl & " Where " & Fd & " Like '" & Replace(SQstr, "'", "''") & "'"
        l_Rs.Open(SCheckStr, l_Con, ADODB.CursorTypeEnum.adOpenStatic)
        ICnt = l_Rs.RecordCount
        ' Example: combo "ITEM 3", prefix "ITEM", table holds ITEM1, ITEM2 and ITEM3: count 2,
        ' tries ITEM3 (found), then ITEM4 (absent), and returns "ITEM4".
        If ICnt > 0 Then
            J = 1
            K = ICnt + 1
            Do While Val(J) <> 0
                SCntStr = strvalue & CStr(K)
                If l_Rs IsNot Nothing Then
                    l_Rs.Close()
                End If
                Qstr2 = "Select " & Fd & " from " & Tbl & " Where " & Fd & " = '" & Replace(SCntStr, "'", "''") & "'"
                l_Rs.Open(Qstr2, l_Con, ADODB.CursorTypeEnum.adOpenStatic)
                J = l_Rs.RecordCount
                K = K + 1
            Loop
            ' K has already been advanced past the candidate that returned no rows, so K - 1 is
            ' the free number.
            ITmp = K - 1
            SKP_NewStringTempNo = CStr(strvalue & ITmp)
        Else
            ' No row matched, so RecordCount is 0 and the result is the prefix followed by 1.
            ITmp = l_Rs.RecordCount + 1
            SKP_NewStringTempNo = CStr(strvalue & ITmp)
        End If
        If l_Rs IsNot Nothing Then
            l_Rs.Close()
        End If
        If l_Con IsNot Nothing Then
            l_Con.Close()
        End If
        ITmp = 0
        SNewStr = Nothing
        SCntStr = Nothing
        SCheckStr = Nothing
        ICnt = 0
        J = 0
        K = 0
        l_Rs = Nothing
        l_Con = Nothing
        Qstr1 = Nothing
        Qstr2 = Nothing
        SQstr = Nothing
        strvalue = Nothing

    End Function
    ''' <summary>
    ''' Returns the text before the last space: "RED APPLE 12" gives "RED APPLE". A trailing space
    ''' gives everything before it. With no space the result is never assigned, so Nothing comes
    ''' back.
    ''' </summary>
    Public Function LCutting(ByRef tx As Object) As Object
        On Error Resume Next
        Dim I, P As Integer
        Dim sl As Integer
        Dim Str As String = String.Empty
        Dim SlStr As String = String.Empty
        Dim tstr As String
        tstr = tx
        SlStr = tstr
        sl = SlStr.Length
        For I = sl To 1 Step -1
            Str = Mid(tstr, I, 1)
            If Str = " " Then
                P = I - 1
                LCutting = Left(tstr, P)
                Exit For
            End If
        Next
        Str = Nothing
        I = 0
        P = 0
        sl = 0
        SlStr = Nothing
        tstr = Nothing
    End Function
    ''' <summary>
    ''' Returns the text after the last space: "RED APPLE 12" gives "12", and a trailing space gives
    ''' "". With no space the result is Nothing. SK_RefreshCmbList uses it to recover the number
    ''' part of combined "name number" items.
    ''' </summary>
    Public Function RCutting(ByRef tx As Object) As Object
        On Error Resume Next
        Dim I, P As Integer
        Dim sl As Integer
        Dim Str As String = String.Empty
        Dim SlStr As String = String.Empty
        SlStr = tx
        sl = SlStr.Length
        For I = sl To 1 Step -1
            Str = Mid(SlStr, I, 1)
            If Str = " " Then
                P = I - 1
                RCutting = Right(SlStr, sl - I)
                Exit For
            End If
        Next
        Str = Nothing
        I = 0
        P = 0
        sl = 0
        SlStr = Nothing
    End Function
    ''' <summary>
    ''' Looks up the P_Strfield value of the first row whose Val(P_Intfield) equals P_Intvalue, on a
    ''' connection opened from P_Cnnstring. With no match the result is left unassigned, so Nothing
    ''' comes back.
    ''' </summary>
    Public Function SK_IntCodeString(ByRef P_Strfield As String, ByRef P_Intfield As String, ByRef P_Intvalue As String, ByRef P_Tblname As String, ByRef P_Cnnstring As Object) As Object
        On Error Resume Next
        Dim SQry As String = String.Empty
        Dim l_Con As ADODB.Connection
        Dim l_Rs As ADODB.Recordset
        Dim K_count As Integer
        l_Con = New ADODB.Connection
        l_Con.Open(P_Cnnstring)
        l_Rs = New ADODB.Recordset
        SQry = "Select " & P_Strfield & " , " & P_Intfield & " from " & P_Tblname & " Where Val( " & P_Intfield & " ) = '" & Replace(P_Intvalue, "'", "''") & "' "
        l_Rs.Open(SQry, l_Con, ADODB.CursorTypeEnum.adOpenStatic)
        K_count = l_Rs.RecordCount
        If K_count > 0 Then
            SK_IntCodeString = (l_Rs.Fields(0).Value)
        End If
        If l_Rs IsNot Nothing Then
            l_Rs.Close()
        End If
        If l_Con IsNot Nothing Then
            l_Con.Close()
        End If
        K_count = 0
        SQry = Nothing
        l_Con = Nothing
        l_Rs = Nothing
    End Function
    ''' <summary>
    ''' Reports True when a row with name P_Rvalue exists under a code other than P_Intvalue, so
    ''' saving a record under its own code is not flagged. Example: "STEEL" stored as code 4:
    ''' checking code 4 gives False, code 7 gives True. Only the first matching row is compared.
    ''' </summary>
    Public Function SK_DuplicateRecord(ByRef P_Intfield As String, ByRef P_RName As String, ByRef P_Tbl As String, ByRef P_Intvalue As String, ByRef P_Rvalue As String) As Boolean
        On Error Resume Next
        Dim SQry As String = String.Empty
        Dim l_Con As ADODB.Connection
        Dim l_Rs As ADODB.Recordset
        Dim K_count As Integer
        Dim ITmp As Integer
        SK_DuplicateRecord = False
        l_Con = New ADODB.Connection
        l_Con.Open(pms.ADOStrcnn)
        l_Rs = New ADODB.Recordset
        SQry = "Select " & P_Intfield & " from " & P_Tbl & " Where " & P_RName & " = '" & Replace(P_Rvalue, "'", "''") & "'"
        l_Rs.Open(SQry, l_Con, ADODB.CursorTypeEnum.adOpenStatic)
        K_count = l_Rs.RecordCount
        If K_count > 0 Then
            ITmp = l_Rs.Fields(0).Value
            If Val(ITmp) <> Val(P_Intvalue) Then
                SK_DuplicateRecord = True
            End If
        End If
        If l_Rs IsNot Nothing Then
            l_Rs.Close()
        End If
        If l_Con IsNot Nothing Then
            l_Con.Close()
        End If
        K_count = 0
        ITmp = 0
        l_Rs = Nothing
        l_Con = Nothing
        SQry = Nothing
    End Function
    ''' <summary>
    ''' InputBox returns an empty string on Cancel, so Cancel and an empty entry both give "".
    ''' </summary>
    Public Function SK_Massagebox(ByRef sString As String, ByRef sTitle As String) As String
        On Error Resume Next
        Dim sResult As String = String.Empty
        sResult = InputBox(sString, sTitle)
        If Not String.IsNullOrEmpty(sResult) Then
            Return sResult
        End If
        Return ""
    End Function
    ''' <summary>
    ''' Scans only the root-level nodes, comparing Name with P_Key case-insensitively, so a key that
    ''' exists only on a child node reports False.
    ''' </summary>
    Public Function SK_NodeExists(ByRef P_Tvw As TreeView, ByRef P_Key As Object) As Boolean
        On Error Resume Next
        Dim SKey As String = String.Empty
        SK_NodeExists = False
        Dim J As Integer
        For J = 0 To P_Tvw.Nodes.Count - 1
            SKey = P_Tvw.Nodes(J).Name
            If UCase(SKey) = UCase(P_Key) Then
                SK_NodeExists = True
                Exit For
            End If
        Next
        SKey = Nothing
        J = 0
    End Function
    ''' <summary>
    ''' Adds a node keyed P_Key with text P_Text, at the root when P_Parent is "" and otherwise
    ''' under the first node Find locates by key at any depth. If SK_NodeExists already reports the
    ''' key, only that node's text is updated. Image indexes are set only when above 0, so 0 keeps
    ''' the tree's default image.
    ''' </summary>
    Public Function Sk_AddTviewNode(ByRef P_Tvw As TreeView, ByRef P_Parent As Object, ByRef P_Text As Object, ByRef P_Key As Object, Optional ByRef P_IMG As Int32 = 0, Optional ByRef P_ExtImg As Int32 = 0) As Object
        On Error Resume Next
        Dim JNode As TreeNode
        If SK_NodeExists(P_Tvw, P_Key) = False Then
            If P_Parent = "" Then
                JNode = P_Tvw.Nodes.Add(P_Key, P_Text)
            Else
                JNode = P_Tvw.Nodes.Find(P_Parent, True)(0).Nodes.Add(P_Key, P_Text)
            End If
            If P_IMG > 0 Then
                JNode.ImageIndex = P_IMG
            End If
            If P_ExtImg > 0 Then
                JNode.SelectedImageIndex = P_ExtImg
            End If
            ' Expands and scrolls to the parent, or to the new node itself when it is at the root,
            ' looking either one up by key in the root collection.
            If P_Parent <> "" Then
                P_Tvw.Nodes.Item(P_Parent).Expand()
                P_Tvw.Nodes.Item(P_Parent).EnsureVisible()
            Else
                P_Tvw.Nodes.Item(P_Key).Expand()
                P_Tvw.Nodes.Item(P_Key).EnsureVisible()
            End If
        Else
            P_Tvw.Nodes.Item(P_Key).Text = P_Text
            P_Tvw.Nodes.Item(P_Key).Expand()
            P_Tvw.Nodes.Item(P_Key).EnsureVisible()
        End If
    End Function
    ''' <summary>
    ''' Matches the combo text case-insensitively against its items. On a match it copies the item's
    ''' data value into P_Tbox, rewrites the combo text in the item's own spelling and returns True.
    ''' With no match it returns False and P_Tbox stays cleared. An empty combo returns True with
    ''' P_Tbox cleared.
    ''' </summary>
    Public Function SK_Cmbtextvalidate(ByRef P_Ncombo As ComboBox, ByRef P_Tbox As TextBox) As Boolean
        On Error Resume Next
        Dim J As Integer
        If P_Ncombo.Text <> "" Then
            SK_Cmbtextvalidate = False
            P_Tbox.Text = ""
            For J = 0 To P_Ncombo.Items.Count - 1
                If P_Ncombo.Text.ToUpper = GetItemString(P_Ncombo, J).ToUpper Then
                    P_Tbox.Text = GetItemData(P_Ncombo, J)
                    P_Ncombo.Text = GetItemString(P_Ncombo, J)
                    SK_Cmbtextvalidate = True
                    Exit For
                End If
            Next J
        Else
            SK_Cmbtextvalidate = True
            P_Tbox.Text = ""
        End If
        J = 0
    End Function
    ''' <summary>
    ''' Same lookup as SK_IntCodeString, but it selects only the string field and takes its
    ''' arguments ByVal, so the caller's variables cannot be changed.
    ''' </summary>
    Public Function SKP_IntCodeString(ByVal P_Strfield As String, ByVal P_Intfield As String, ByVal P_Intvalue As String, ByVal P_Tblname As String, ByVal P_Cnnstring As Object) As Object
        On Error Resume Next
        Dim SQry As String = String.Empty
        Dim l_Con As ADODB.Connection
        Dim l_Rs As ADODB.Recordset
        Dim K_count As Integer
        l_Con = New ADODB.Connection
        l_Con.Open(P_Cnnstring)
        l_Rs = New ADODB.Recordset
        SQry = "Select " & P_Strfield & "  from " & P_Tblname & " Where Val( " & P_Intfield & " ) = '" & Replace(P_Intvalue, "'", "''") & "' "
        l_Rs.Open(SQry, l_Con, ADODB.CursorTypeEnum.adOpenStatic)
        K_count = l_Rs.RecordCount
        If K_count > 0 Then
            SKP_IntCodeString = (l_Rs.Fields(0).Value)
        End If
        If l_Rs IsNot Nothing Then
            l_Rs.Close()
        End If
        If l_Con IsNot Nothing Then
            l_Con.Close()
        End If
        K_count = 0
        SQry = Nothing
        l_Con = Nothing
        l_Rs = Nothing
    End Function
    ''' <summary>
    ''' Brings the combo into line with the non-null P_Strfield values in P_Tblname by comparing
    ''' counts. When the table has more rows, missing values are added; when it has fewer, one stale
    ''' item is removed per call. Equal counts change nothing, even if the contents differ. The
    ''' return value starts as the current combo text and becomes the last value added.
    ''' </summary>
    Public Function SK_RefreshCmbList(ByRef P_cmb As ComboBox, ByRef P_Strfield As String, ByRef P_Tblname As String, Optional ByRef P_Intfield As String = "", Optional ByRef P_Type As Int32 = 0) As Object
        On Error GoTo SaveErr
        Dim StrTmp As String = String.Empty
        Dim K_count As Integer
        Dim oRsTmp1 As Integer
        Dim sql As String = String.Empty
        Dim Qstr As String = String.Empty
        Dim rsCount, rsCmbCount As Integer
        Dim Qstr1 As String = String.Empty
        Dim Qstr2 As String = String.Empty
        Dim Qstr3 As String = String.Empty
        Dim Qstr4 As String = String.Empty
        Dim Qstr5 As String = String.Empty
        Dim bln As Boolean
        Dim l_Con As ADODB.Connection
        l_Con = New ADODB.Connection
        l_Con.Open(pms.ADOStrcnn)
        Dim oRs As ADODB.Recordset
        oRs = New ADODB.Recordset
        Qstr = "Select " & P_Strfield & " from " & P_Tblname & " Where " & P_Strfield & " is not null"
        oRs.Open(Qstr, l_Con, ADODB.CursorTypeEnum.adOpenStatic)
        rsCount = oRs.RecordCount
        rsCmbCount = P_cmb.Items.Count
        SK_RefreshCmbList = P_cmb.Text
        If Val(rsCount) > Val(rsCmbCount) Then
            ' Three item formats: name only when no P_Intfield is given; "name number" built in
            ' SQL when P_Type > 0; otherwise the name shown with P_Intfield stored as the item's
            ' data.
            If P_Intfield = "" Then
                If oRs IsNot Nothing Then
                    oRs.Close()
                End If
                Qstr1 = "Select " & P_Strfield & " from " & P_Tblname & " Where " & P_Strfield & " is not null Order By " & P_Strfield & ""
                oRs.Open(Qstr1, l_Con, ADODB.CursorTypeEnum.adOpenStatic)
                While Not oRs.EOF
                    StrTmp = CStr(oRs.Fields(0).Value)
                    bln = False
                    For rsCmbCount = 0 To P_cmb.Items.Count - 1
                        If StrTmp.ToUpper = GetItemString(P_cmb, rsCmbCount).ToUpper Then
                            bln = True
                            Exit For
                        End If
                    Next
                    If bln = False Then
                        P_cmb.Items.Add(oRs.Fields(0).Value)
                        SK_RefreshCmbList = oRs.Fields(0).Value
                    End If
                    oRs.MoveNext()
                End While
            Else
                If P_Type > 0 Then
                    If oRs IsNot Nothing Then
                        oRs.Close()
                    End If
                    ' These combined strings are later split again with RCutting, which takes the
                    ' text after the last space as the number.
                    Qstr3 = "Select " & P_Strfield & " +  ' ' + Str(" & P_Intfield & ") from " & P_Tblname & " Where " & P_Strfield & " is not null Order By " & P_Strfield & ""
                    oRs.Open(Qstr3, l_Con, ADODB.CursorTypeEnum.adOpenStatic)
                    While Not oRs.EOF
                        StrTmp = CStr(oRs.Fields(0).Value)
                        bln = False
                        For rsCmbCount = 0 To P_cmb.Items.Count - 1
                            If StrTmp.ToUpper = GetItemString(P_cmb, rsCmbCount).ToUpper Then
                                bln = True
                                Exit For
                            End If
                        Next
                        If bln = False Then
                            P_cmb.Items.Add(oRs.Fields(0).Value)
                            SK_RefreshCmbList = oRs.Fields(0).Value
                        End If
                        oRs.MoveNext()
                    End While
                Else
                    If oRs IsNot Nothing Then
                        oRs.Close()
                    End If
                    Qstr2 = "Select " & P_Strfield & " , " & P_Intfield & " from " & P_Tblname & " Where " & P_Strfield & " is not null Order By " & P_Strfield & ""
                    oRs.Open(Qstr2, l_Con, ADODB.CursorTypeEnum.adOpenStatic)
                    While Not oRs.EOF
                        StrTmp = CStr(oRs.Fields(0).Value)
                        bln = False
                        For rsCmbCount = 0 To P_cmb.Items.Count - 1
                            If StrTmp.ToUpper = GetItemString(P_cmb, rsCmbCount).ToUpper Then
                                bln = True
                                Exit For
                            End If
                        Next
                        If bln = False Then
                            K_count = P_cmb.Items.Count
                            ' Inserting at index Items.Count places the item at the end, and
                            ' SetItemData then stores the code at that same index so the two stay
                            ' paired.
                            P_cmb.Items.Insert(K_count, oRs.Fields(0).Value)
                            SetItemData(P_cmb, K_count, oRs.Fields(1).Value)
                            SK_RefreshCmbList = oRs.Fields(0).Value
                        End If
                        oRs.MoveNext()
                    End While
                End If
            End If
        End If
        ' Each pass queries the table for one item and removes the first item with no matching
        ' row, then leaves the loop through Exit For. Leaving right after RemoveAt keeps the loop
        ' from going on with indexes that the removal has shifted.
        If Val(rsCount) < Val(rsCmbCount) Then
            If P_Intfield = "" Then
                For rsCmbCount = 0 To P_cmb.Items.Count - 1
                    bln = True
                    If oRs IsNot Nothing Then
                        oRs.Close()
                    End If
                    Qstr4 = "Select " & P_Strfield & " from " & P_Tblname & " Where " & P_Strfield & " = '" & Replace(GetItemString(P_cmb, rsCmbCount), "'", "''") & "' Order By " & P_Strfield & ""
                    oRs.Open(Qstr4, l_Con, ADODB.CursorTypeEnum.adOpenStatic)
                    oRsTmp1 = oRs.RecordCount
                    If oRsTmp1 = 0 Then
                        P_cmb.Items.RemoveAt(rsCmbCount)
                        Exit For
                    End If
                Next rsCmbCount
            Else
                If P_Type > 0 Then
                    For rsCmbCount = 0 To P_cmb.Items.Count - 1
                        bln = True
                        If oRs IsNot Nothing Then
                            oRs.Close()
                        End If
                        ' Combined items are matched on the number part alone, which RCutting
                        ' takes from after the last space.
                        sql = "Select " & P_Strfield & " from " & P_Tblname & " Where " & P_Intfield & " = '" & Replace(RCutting(GetItemString(P_cmb, rsCmbCount)), "'", "''") & "' Order By " & P_Strfield & ""
                        oRs.Open(sql, l_Con, ADODB.CursorTypeEnum.adOpenStatic)
                        oRsTmp1 = oRs.RecordCount
                        If oRsTmp1 = 0 Then
                            P_cmb.Items.RemoveAt(rsCmbCount)
                            Exit For
                        End If
                    Next rsCmbCount
                Else
                    For rsCmbCount = 0 To P_cmb.Items.Count - 1
                        bln = True
                        If oRs IsNot Nothing Then
                            oRs.Close()
                        End If
                        Qstr5 = "Select " & P_Strfield & " from " & P_Tblname & " Where " & P_Strfield & " = '" & Replace(GetItemString(P_cmb, rsCmbCount), "'", "''") & "' Order By " & P_Strfield & ""
                        oRs.Open(Qstr5, l_Con, ADODB.CursorTypeEnum.adOpenStatic)
                        oRsTmp1 = oRs.RecordCount
                        If oRsTmp1 = 0 Then
                            P_cmb.Items.RemoveAt(rsCmbCount)
                            Exit For
                        End If
                    Next rsCmbCount
                End If
            End If
        End If
        If oRs IsNot Nothing Then
            oRs.Close()
        End If
        If l_Con IsNot Nothing Then
            l_Con.Close()
        End If
        oRsTmp1 = 0
        K_count = 0
        rsCount = 0
        StrTmp = Nothing
        sql = Nothing
        Qstr = Nothing
        rsCmbCount = 0
        Qstr1 = Nothing
        Qstr2 = Nothing
        Qstr3 = Nothing
        Qstr4 = Nothing
        Qstr5 = Nothing
        bln = Nothing
        l_Con = Nothing
        oRs = Nothing
        Exit Function
' Any error is ignored, and execution goes on with the next statement.
SaveErr:
        Resume Next
    End Function
    ''' <summary>
    ''' Completes a dd/MM/yyyy masked date: any part that is blank or zero is taken from today, then
    ''' DateSerial rebuilds the date and the box is reformatted. Entering only day 5 gives day 5 of
    ''' the current month and year. A mask with nothing typed shows "//" once spaces are removed and
    ''' is left alone.
    ''' </summary>
    Public Function Sk_Fulldate(ByRef P_Dbox As MaskedTextBox) As Object
        On Error Resume Next
        Dim P_Datevar As Date
        Dim Temp_Date As Date
        Dim P_Hr, P_Mn, P_Yr As Integer
        If Replace(P_Dbox.Text, " ", "") <> "//" Then
            P_Hr = Mid$(P_Dbox.Text, 1, 2).Trim()
            P_Mn = Mid$(P_Dbox.Text, 4, 2).Trim()
            P_Yr = Mid$(P_Dbox.Text, 7, 4).Trim()
            ' Today's parts are later cut from this Date's string form at positions 1, 4 and 7,
            ' which assumes the current culture writes dates as day/month/year.
            Temp_Date = CDate(Format(Today, "dd/MM/yyyy"))
            If Val(P_Hr) = 0 Then
                P_Hr = Mid$(Temp_Date, 1, 2)
            End If
            If Val(P_Mn) = 0 Then
                P_Mn = Mid$(Temp_Date, 4, 2)
            End If
            If Val(P_Yr) = 0 Then
                P_Yr = Mid$(Temp_Date, 7, 4)
            End If
            ' DateSerial rolls overflowing values forward, so day 32 with month 1 becomes the 1st
            ' of month 2.
            P_Datevar = DateSerial(P_Yr, P_Mn, P_Hr)
            P_Dbox.Text = Format(P_Datevar, "dd/MM/yyyy")
        End If
        P_Datevar = Nothing
        Temp_Date = Nothing
        P_Hr = 0
        P_Mn = 0
        P_Yr = 0
    End Function
    ''' <summary>
    ''' Searches column 1 of a flex grid (rows from 1 upward) for the first cell that starts with
    ''' P_Tx, compared case-insensitively, and makes that row the top, current and highlighted cell.
    ''' Example: "ST" over rows APPLE and STEEL picks STEEL. Empty text re-sorts and returns to row
    ''' 1.
    ''' </summary>
    Public Function SK_Resetgridtext2(ByRef P_Tgt As Object, ByRef P_Tx As Object) As Object
        On Error Resume Next
        Dim TotTxt As String = String.Empty
        Dim CellText As String = String.Empty
        Dim ColTxt As String = String.Empty
        Dim Row, Col, LiLen, CrLen As Integer
        If P_Tx <> "" Then
            ' The previous highlight is reset to the normal colour first, and the grid is sorted
            ' before the scan, so the match is the first one in sorted order.
            P_Tgt.CellBackColor = ColorTranslator.FromOle(&H80000005)
            P_Tgt.Sort = 1
            P_Tgt.Refresh()
            CrLen = P_Tgt.Rows
            Col = 1
            For Row = 1 To CrLen - 1
                ' Only the first LiLen characters of each cell are compared, where LiLen is the
                ' trimmed length of the search text.
                LiLen = P_Tx.ToString.Trim.Length
                ColTxt = P_Tgt.get_TextMatrix(Row, Col)
                CellText = P_Tx
                TotTxt = Left(ColTxt, LiLen)
                If CellText.ToUpper = TotTxt.ToUpper Then
                    P_Tgt.TopRow = Row
                    P_Tgt.Row = Row
                    P_Tgt.Col = Col
                    P_Tgt.CellBackColor = ColorTranslator.FromOle(&HFF00)
                    Exit For
                End If
            Next Row
        Else
            P_Tgt.CellBackColor = ColorTranslator.FromOle(&H80000005)
            P_Tgt.Sort = 0
            P_Tgt.Refresh()
            P_Tgt.Sort = 1
            P_Tgt.Refresh()
            P_Tgt.TopRow = 1
            P_Tgt.Row = 1
            P_Tgt.CellBackColor = ColorTranslator.FromOle(&HFF00)
        End If
        TotTxt = Nothing
        CellText = Nothing
        ColTxt = Nothing
        Row = 0
        Col = 0
        LiLen = 0
        CrLen = 0
    End Function
    ''' <summary>
    ''' Accepts only digits, ".", "-", Backspace and Enter; any other key becomes 0. Because the
    ''' argument is ByRef, the caller's variable is zeroed as well as the return value. Key 65 ("A")
    ''' gives 0, while 46 (".") is kept.
    ''' </summary>
    Function KeyValidateOtherAdj(ByRef Intkeyvalue As Short) As Short
        On Error Resume Next
        Dim STRValid As String = String.Empty
        STRValid = "0123456789.-" & vbBack & vbCr & ""
        If InStr(STRValid, Chr(Intkeyvalue)) = 0 Then
            Intkeyvalue = 0
        End If
        KeyValidateOtherAdj = Intkeyvalue
        STRValid = Nothing
    End Function
    ''' <summary>
    ''' Turns a single quote into 0 and passes every other key through, again changing the caller's
    ''' ByRef variable too.
    ''' </summary>
    Function KeyValidateCreteria(ByRef Intkeyvalue As Short) As Short
        On Error Resume Next
        Dim STRValid As String = String.Empty
        STRValid = "'"
        If InStr(STRValid, Chr(Intkeyvalue)) > 0 Then
            Intkeyvalue = 0
        End If
        KeyValidateCreteria = Intkeyvalue
        STRValid = Nothing
    End Function
    ''' <summary>
    ''' Shows P_Frm modally on behalf of P_Ctrl and then puts the focus back on that control.
    ''' TabStop is turned on for the duration so the control can take focus, and its original
    ''' setting is restored at the end. P_Type = 1 centres the form on the primary screen by
    ''' converting to twips and back.
    ''' </summary>
    Public Function SK_MasterForm(ByRef P_Ctrl As Control, ByRef P_Frm As Form, Optional ByRef P_Type As Int32 = 0) As Object
        On Error Resume Next
        Dim l_Lbl As String
        Dim l_Ctrl As Form
        Dim l_tab As Boolean = P_Ctrl.TabStop
        If P_Ctrl.TabStop = False Then
            P_Ctrl.TabStop = True
        End If
        l_Lbl = P_Ctrl.Text
        l_Ctrl = P_Frm
        If P_Type = 1 Then
            P_Frm.Top = TwipsToPixelsY((PixelsToTwipsY(Screen.PrimaryScreen.Bounds.Height) - PixelsToTwipsY(P_Frm.Height)) / 2)
            P_Frm.Left = TwipsToPixelsX((PixelsToTwipsX(Screen.PrimaryScreen.Bounds.Width) - PixelsToTwipsX(P_Frm.Width)) / 2)
        End If
        P_Frm.ShowDialog()
        ' A non-blank original text is written back after the dialog, so changes made meanwhile
        ' are undone, unless txtsachsnValue is non-empty, which takes priority because it is
        ' applied afterwards.
        If l_Lbl.Trim <> "" Then
            P_Ctrl.Text = l_Lbl.Trim()
        End If
        If Not txtsachsnValue Is Nothing Then
            If txtsachsnValue.Length > 0 Then
                P_Ctrl.Text = txtsachsnValue
            End If
        End If
        l_Lbl = ""
        P_Ctrl.Focus()
        If l_tab = False Then
            P_Ctrl.TabStop = False
        End If
        l_tab = False
        l_Lbl = Nothing
    End Function
    ''' <summary>
    ''' Kills every process with the given name and returns the executable path of the last one
    ''' killed. Any exception, such as MainModule being inaccessible, returns "", even if some
    ''' processes were already killed.
    ''' </summary>
    Public Function KillProcessByNamejk(ByVal Pname As String) As String
        Try
            Dim temp As String = String.Empty
            For Each p As Process In Process.GetProcessesByName(Pname)
                temp = p.MainModule.FileName
                p.Kill()
            Next
            Return temp
        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Writes today's short date into the daily marker file; a write failure is ignored, so the
    ''' cleanup simply runs again on the next call.
    ''' </summary>
    Private Sub WritePmsAttendanceMarker(ByVal markerPath As String)
        Try
            File.WriteAllText(markerPath, Now.ToShortDateString().Trim())
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Reports whether the cleanup statement ran without an exception, so the marker is only
    ''' written after a successful cleanup.
    ''' </summary>
    Private Function TryRunPmsAttendanceDailyCleanup(ByVal commandText As String) As Boolean
        Try
            pms.G_Con.Execute(commandText)
            Return True
        Catch
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Records this computer as logged in. The first time on each day, it also clears CompAtt rows
    ''' whose login date is not today. With useinsert False it only removes this computer's rows
    ''' from CompAtt, CompActParty and CompActProd and inserts nothing.
    ''' </summary>
    Public Sub pmsComputerAttendance(Optional ByVal useinsert As Boolean = True)
        On Error GoTo err_
        objErr.pmsDeleteExceptionTrackerFilejk("pmsComputerAttendance")
        Dim l_str As String = String.Empty
        If useinsert = True Then
            Dim pmsattendanceFile As String = String.Empty
            Dim markerfolder As String = String.Empty
            pmsattendanceFile = Application.StartupPath & "\OPERATION\cmpatt"
            If Directory.Exists(pmsattendanceFile) = False Then
                Directory.CreateDirectory(pmsattendanceFile)
            End If
            Dim di As New IO.DirectoryInfo(pmsattendanceFile)
            markerfolder = String.Empty
            markerfolder = pmsattendanceFile
            ' The marker is named after today's date as ddMMyyyy.txt, and every other file in the
            ' folder is deleted, so only today's marker survives.
            pmsattendanceFile = pmsattendanceFile & "\" & Format(Now, "ddMMyyyy") & ".txt"
            Dim aryFi As IO.FileInfo() = di.GetFiles()
            Dim fi As IO.FileInfo
            For Each fi In aryFi
                If fi.FullName.ToLower <> pmsattendanceFile.ToLower Then
                    fi.Delete()
                End If
            Next
            ' A missing marker means today's cleanup has not yet succeeded. Comparing formatted
            ' dates drops the time of day, so every row logged today is kept.
            If File.Exists(pmsattendanceFile) = False Then
                Dim markerSql As String = "delete from compatt where cdate(format(logindate,'yyyy-MM-dd'))<>cdate(format(now,'yyyy-MM-dd'))"
                If TryRunPmsAttendanceDailyCleanup(markerSql) Then
                    WritePmsAttendanceMarker(pmsattendanceFile)
                End If
            End If
            ' This computer's earlier rows are removed before the new CompAtt row goes in, so each
            ' computer has at most one current login row. The name is upper-cased the same way
            ' everywhere.
            l_str = "Delete from CompAtt where CompName='" & My.Computer.Name.ToUpper & "'"
            pms.G_Con.Execute(l_str)
            l_str = "Delete from CompActParty where CompName='" & My.Computer.Name.ToUpper & "'"
            pms.G_Con.Execute(l_str)
            l_str = "Delete from CompActProd where CompName='" & My.Computer.Name.ToUpper & "'"
            pms.G_Con.Execute(l_str)
        Else
            l_str = "Delete from CompAtt where CompName='" & My.Computer.Name.ToUpper() & "'"
            pms.G_Con.Execute(l_str)
            l_str = "Delete from CompActParty where CompName='" & My.Computer.Name.ToUpper() & "'"
            pms.G_Con.Execute(l_str)
            l_str = "Delete from CompActProd where CompName='" & My.Computer.Name.ToUpper() & "'"
            pms.G_Con.Execute(l_str)
        End If
        If useinsert = True Then
            ' The login time is written as a #MM/dd/yyyy hh:mm:ss tt# date literal, with the month
            ' first.
            l_str = "insert into  CompAtt( CompName,LoginDate)values ('" & My.Computer.Name.ToUpper & "',#" & Format(Now, "MM/dd/yyyy hh:mm:ss tt") & "#)"
            pms.G_Con.Execute(l_str)
        End If
        Exit Sub
err_:
        Resume Next
    End Sub
    ''' <summary>
    ''' Records a product activity. If CompActProd is empty, CompProd is cleared first. The empty
    ''' check must come before pmsComputerActivity, because that call fills CompActProd with every
    ''' logged-in computer. Then the pno1/activity row is inserted.
    ''' </summary>
    Public Sub pmsComputerProdActivity(ByVal pno1 As Integer, ByVal invmode As String)
        Dim L_Str As String = String.Empty
        Dim ldt As New DataTable
        Dim da As New System.Data.OleDb.OleDbDataAdapter("select * from CompActProd", pms.ADOStrcnn)

        da.Fill(ldt)
        If ldt.Rows.Count = 0 Then
            L_Str = "delete from CompProd"
            pms.G_Con.Execute(L_Str)
        End If
        pmsComputerActivity("CompActProd")
        L_Str = "insert into CompProd(pno1,Activity)values (" & pno1 & ",'" & Replace(invmode, "'", "''") & "')"

        pms.G_Con.Execute(L_Str)

    End Sub
    ''' <summary>
    ''' Copies into the given table each CompAtt computer name that is not already there, so
    ''' repeated calls add no duplicates. tbl is placed directly into the statement as a table name.
    ''' </summary>
    Public Sub pmsComputerActivity(ByVal tbl As String)
        Dim L_Str As String = ""
        Dim ldt As New DataTable


        L_Str = "insert into " & tbl & "(CompName) Select CompName From CompAtt where CompName Not In (Select CompName From " & tbl & ")"
        pms.G_Con.Execute(L_Str)
        ldt.Dispose()
    End Sub
    ''' <summary>
    ''' Same sequence as pmsComputerProdActivity, using CompActParty and CompParty, with pcode
    ''' inserted as a number.
    ''' </summary>
    Public Sub pmsComputerPartyActivity(ByVal pcode As Long, ByVal invmode As String)
        Dim L_Str As String = String.Empty
        Dim ldt As New DataTable
        Dim da As New System.Data.OleDb.OleDbDataAdapter("select * from CompActParty", pms.ADOStrcnn)

        da.Fill(ldt)
        If ldt.Rows.Count = 0 Then
            L_Str = "delete from CompParty"
            pms.G_Con.Execute(L_Str)
        End If
        pmsComputerActivity("CompActParty")
        L_Str = "insert into CompParty(pcode,Activity)values (" & pcode & ",'" & Replace(invmode, "'", "''") & "')"
        pms.G_Con.Execute(L_Str)

    End Sub

End Module
