' Maintains voucher types for the multi-voucher form. Each type is a vchtype row keyed by sno, and
' its credit and debit accounts are child rows in VchCrtypedetail and VchDrtypedetail under the
' same sno. Setup fills the shortcut list and proposes a number. Loading by number fills the form
' and sets the command caption to accept or modify. Saving validates the form, rewrites the child
' rows from the two list boxes, then inserts or edits the header row; deleting is refused while
' journal rows use the type's name. Work runs on the shared G_Con connection, and most routines
' share an error handler that retries lock errors.
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports DateFormatDll

Module SK_ModVchtypeMaster

    ''' <summary>
    ''' Resets the form for a new entry by selecting Option1, putting 1 in Text6, filling the
    ''' shortcut combo and asking SK_NewMultiIntSNo for the next sno in vchtype. On Error Resume
    ''' Next means a failing step is skipped and the later steps still run.
    ''' </summary>
    Sub Sk_PrepareMultiVchForm(ByRef Mform As SK_FrmMultiVchType)
        On Error Resume Next
        With Mform
            .Option1.Checked = True
            ' Text6 is what save writes to the Entype column, so a new entry starts as entry type
            ' 1, in step with Option1.
            .Text6.Text = 1
            SKP_AddShortcutKeys(.Combo1)
            .Text1.Text = SK_NewMultiIntSNo("sno", "Vchtype", G_Con, Nothing, "")
        End With
    End Sub

    ''' <summary>
    ''' Returns True when the trimmed length of Text3 differs from the trimmed length of the prefix
    ''' on the first vchtype row, and puts the required length in P_Fx. For example, a stored prefix
    ''' "AB " trims to 2 and Text3 "ABC" has length 3, so the result is True and P_Fx is 2. An empty
    ''' table returns False, so any prefix length is accepted. The query has no ORDER BY, so which
    ''' row is first is up to the database.
    ''' </summary>
    Function Sk_FalsePrefix(ByRef Mform As Object, ByRef P_Fx As Object) As Boolean
        On Error GoTo L0
        Dim P_Prefix As String = String.Empty
        Dim Len_Prf As Integer
        Dim Z As Integer
        Dim Len_Box As Integer
        Dim Rs As ADODB.Recordset
        Dim Sql As String = String.Empty
        With Mform
            Sk_FalsePrefix = False
            Rs = New ADODB.Recordset
            Sql = "Select prefix From vchtype"
            ' A static cursor is used so RecordCount gives the real row count rather than -1.
            Rs.Open(Sql, G_Con, ADODB.CursorTypeEnum.adOpenStatic)
            Z = Rs.RecordCount
            If Z > 0 Then
                Rs.MoveFirst()
                P_Prefix = CType(Rs.Fields(0).Value, String)
                Len_Prf = P_Prefix.Trim.Length
                Len_Box = .Text3.Text.ToString.Trim.Length
                If Not Val(Len_Box) = Val(Len_Prf) Then
                    Sk_FalsePrefix = True
                    P_Fx = Len_Prf
                End If
            End If
            If Not Rs Is Nothing Then
                Rs.Close()
            End If
        End With
        Exit Function
L0:
        ' On an error whose text mentions a lock or a failed update, the handler waits two seconds
        ' and Resume runs the same statement again, repeating for as long as the error comes back.
        ' Any other error goes on to the next statement, so the function returns whatever value it
        ' held at that point.
        If Err.Description.Contains("currently locked by user") Or Err.Description.Contains("Could not update") Then
            Threading.Thread.Sleep(2000)
            Resume
        End If
        Resume Next
    End Function


    ''' <summary>
    ''' Runs the checks in a fixed order; the first one that fails shows a message, focuses the
    ''' field at fault and leaves without writing. After confirmation, it deletes this sno's credit
    ''' and debit detail rows, re-adds one row per list line and then inserts or updates the vchtype
    ''' header. The detail rows are rewritten before the header is saved.
    ''' </summary>
    Sub Sk_savevchtype(ByRef Mform As SK_FrmMultiVchType)
        On Error GoTo L0
        Dim Rs_Vch As ADODB.Recordset
        Dim Z_Voucher As Integer
        Dim Mno As Integer
        Dim Z As Integer
        Dim Ans As MsgBoxResult
        Dim Msg As String = String.Empty
        Dim Bodymsg As String = String.Empty
        Dim ChkMsg As MsgBoxStyle
        Dim Sp() As String
        Dim Sp1() As String
        Dim Sql As String = String.Empty
        Dim Sqd As String = String.Empty
        Dim Sqa As String = String.Empty
        Dim Sqc As String = String.Empty
        Dim Sql_Voucher As String = String.Empty
        Dim P_Fx As Integer
        With Mform
            If .Text1.Text = "" Then
                MsgBox("Please Enter No. ???", MsgBoxStyle.Exclamation)
                .Text1.Focus()
                Exit Sub
            End If
            If Val(.Text1.Text) = 0 Then
                MsgBox("No. Cannot Be Zero ???", MsgBoxStyle.Exclamation)
                .Text1.Focus()
                Exit Sub
            End If
            If .Text2.Text = "" Then
                MsgBox("Please Enter Voucher Type Name !!!", MsgBoxStyle.Exclamation)
                .Text2.Focus()
                Exit Sub
            End If
            ' SK_DplRecord is given the key column, the checked column, the table, the current sno
            ' and the new value. A True result is read as another record already holding that
            ' value, so the record being edited can keep its own name.
            If SK_DplRecord("Sno", "Vchname", "Vchtype", .Text1.Text, .Text2.Text, G_Con) Then
                MsgBox("Duplicate Voucher Type Name Not Allowed ???", MsgBoxStyle.Exclamation)
                .Text2.Focus()
                Exit Sub
            End If
            If SK_DplRecord("Sno", "Prefix", "Vchtype", .Text1.Text, .Text3.Text, G_Con) Then
                MsgBox("Duplicate Prefix Not Allowed ???", MsgBoxStyle.Exclamation)
                .Text3.Focus()
                Exit Sub
            End If
            ' P_Fx is filled ByRef by Sk_FalsePrefix with the prefix length that the first stored
            ' row requires, and the message shows it.
            If Sk_FalsePrefix(Mform, P_Fx) Then
                MsgBox("Prefix Cannot Be More/Less Than " & Val(P_Fx) & " Character ???", MsgBoxStyle.Exclamation)
                .Text3.Focus()
                Exit Sub
            End If
            If .Text4.Text = "" Then
                MsgBox("Please Enter Start No. !!!", MsgBoxStyle.Exclamation)
                .Text4.Focus()
                Exit Sub
            End If
            If .Combo1.Text = "" Then
                MsgBox("Please Enter/Select Valid Shortcut !!!", MsgBoxStyle.Exclamation)
                .Combo1.Focus()
                Exit Sub
            End If
            ' Only entry types 1 and 2 (Option1 or Option2) require an opposite account in Text10;
            ' see SK_ValidAcCount.
            If SK_ValidAcCount(Mform) = False Then
                MsgBox("Please Enter/Select Valid Account !!!", MsgBoxStyle.Exclamation)
                .Text10.Focus()
                Exit Sub
            End If
            ' The shortcut check comes last, after the account check, and its message has no style
            ' argument, so it shows as a plain box.
            If SK_DplRecord("Sno", "Shortcut", "Vchtype", .Text1.Text, .Combo1.Text, G_Con) Then
                MsgBox("Duplicate Shortcut Not Allowed")
                .Combo1.Focus()
                Exit Sub
            End If
            ChkMsg = MsgBoxStyle.YesNo + MsgBoxStyle.Question
            Bodymsg = .Command2.Text.Trim
            ' Mid from position 2 drops the leading '&' of the caption. "&Accept" gives four
            ' spaces, then "Accept !!! ", a carriage return and "Are You Sure ?".
            Msg = Space(4) + Mid(Bodymsg, 2, Len(Bodymsg)) + " !!! " + Chr(13) + "Are You Sure ?"
            Ans = MsgBox(Msg, ChkMsg)
            If Ans <> MsgBoxResult.Yes Then
                Exit Sub
            End If
            Rs_Vch = New ADODB.Recordset
            ' Existing credit-side rows for this sno are removed first, so the List1 contents
            ' fully replace them rather than adding to them.
            Sql = "Select * From VchCrtypedetail Where Val(sno) = '" & Replace(.Text1.Text, "'", "''") & "'"
            Rs_Vch.Open(Sql, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
            Z = Rs_Vch.RecordCount
            If Z > 0 Then
                ' Each row is deleted in turn on the optimistic-lock cursor, and MoveNext steps
                ' past the deleted row until EOF.
                Do Until Rs_Vch.EOF
                    Rs_Vch.Delete()
                    Rs_Vch.MoveNext()
                Loop
            End If

            ' The one Recordset object is closed and opened again for each step, so every Open
            ' below must follow a Close.
            If Not Rs_Vch Is Nothing Then
                Rs_Vch.Close()
            End If

            Sqd = "Select * From VchDrtypedetail Where Val(sno) = '" & Replace(.Text1.Text, "'", "''") & "'"
            Rs_Vch.Open(Sqd, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
            Z = Rs_Vch.RecordCount
            If Z > 0 Then
                Do Until Rs_Vch.EOF
                    Rs_Vch.Delete()
                    Rs_Vch.MoveNext()
                Loop
            End If
            If Not Rs_Vch Is Nothing Then
                Rs_Vch.Close()
            End If

            ' Each non-blank List1 line is split on four spaces and only element 1 is stored as
            ' Account. "CASH    1001" stores "1001". Only the text between the first and second
            ' four-space runs is saved.
            If .List1.Items.Count > 0 Then
                For Mno = 0 To .List1.Items.Count - 1
                    If Not .List1.Items(Mno).ToString().Trim = "" Then
                        Sqa = "Select * From VchCrtypedetail"
                        ' The whole table is opened just to append one row, then closed again,
                        ' once for each list line.
                        Rs_Vch.Open(Sqa, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
                        Rs_Vch.AddNew()
                        Sp1 = Split(.List1.Items(Mno).ToString(), "    ")
                        Rs_Vch.Fields("Sno").Value = .Text1.Text
                        Rs_Vch.Fields("Account").Value = Sp1(1)
                        Rs_Vch.Update()
                        If Not Rs_Vch Is Nothing Then
                            Rs_Vch.Close()
                        End If
                    End If
                Next
            End If

            ' Same pattern as the credit side, writing each non-blank List2 line's account part
            ' into VchDrtypedetail.
            If .List2.Items.Count > 0 Then
                For Mno = 0 To .List2.Items.Count - 1
                    If Not .List2.Items(Mno).ToString().Trim = "" Then
                        Sqc = "Select * From VchDrtypedetail"
                        Rs_Vch.Open(Sqc, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
                        Rs_Vch.AddNew()
                        Rs_Vch.Fields("Sno").Value = .Text1.Text
                        Sp = Split(.List2.Items(Mno).ToString(), "    ")
                        Rs_Vch.Fields("Account").Value = Sp(1)
                        Rs_Vch.Update()
                        If Not Rs_Vch Is Nothing Then
                            Rs_Vch.Close()
                        End If
                    End If
                Next
            End If
            ' When no header row has this sno, a new row is added and Sno is set; otherwise the
            ' found row is edited in place. Each text column is written only when its box is not
            ' empty, so clearing a box while editing keeps the stored value.
            Sql_Voucher = "Select * From vchtype Where Val(sno) = '" & Replace(.Text1.Text, "'", "''") & "'"
            Rs_Vch.Open(Sql_Voucher, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
            Z_Voucher = Rs_Vch.RecordCount
            If Z_Voucher = 0 Then
                Rs_Vch.AddNew()
            End If
            If Z_Voucher = 0 Then
                Rs_Vch.Fields("Sno").Value = .Text1.Text
            End If
            If Not .Text2.Text = "" Then
                Rs_Vch.Fields("VchName").Value = .Text2.Text
            End If
            If Not .Text3.Text = "" Then
                Rs_Vch.Fields("prefix").Value = .Text3.Text
            End If
            If Not .Text4.Text = "" Then
                Rs_Vch.Fields("startno").Value = .Text4.Text
            End If
            If Not .Text6.Text = "" Then
                Rs_Vch.Fields("Entype").Value = .Text6.Text
            End If
            ' "(None)" means no shortcut, so Shortcut is left as it was. The check at the start
            ' only rejects an empty combo, so "(None)" passes it.
            If Not .Combo1.Text = "(None)" Then
                Rs_Vch.Fields("Shortcut").Value = .Combo1.Text
            End If
            If Not .Text5.Text = "" Then
                Rs_Vch.Fields("type").Value = .Text5.Text
            End If

            ' Askmop is always written from Check3, unlike the text columns, so unchecking it does
            ' clear the flag on an edited row.
            If .Check3.Checked = False Then
                Rs_Vch.Fields("Askmop").Value = False
            Else
                Rs_Vch.Fields("Askmop").Value = True
            End If

            ' New rows are committed with Update; existing rows with UpdateBatch limited to the
            ' current record.
            If Z_Voucher = 0 Then
                Rs_Vch.Update()
            Else
                Rs_Vch.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
            End If

            If Z_Voucher = 0 Then
                Rs_Vch.Update()
            Else
                Rs_Vch.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
            End If
            ' The log entry is labelled entry or edit and coded 1 or 2 by whether a header row
            ' existed before the save. On delete the code is 3.
            WriteUserlog(IIf(Z_Voucher = 0, "Multi Voucher Type Entry", "Multi Voucher Type Edit"), .Text2.Text.Trim(), "MASTERCREATION", "", "", "", "", "", Nothing, IIf(Z_Voucher = 0, 1, 2), 0)

            If Not Rs_Vch Is Nothing Then
                Rs_Vch.Close()
            End If
            ' The caption is "&Accept" only when the load found no record. After saving a new
            ' type, Text1 moves on to the next free number; after a modify it keeps the same
            ' number.
            If .Command2.Text = "&Accept" Then
                .Text1.Text = SK_NewMultiIntSNo("sno", "Vchtype", G_Con, Nothing, "")
            End If
            .Text1.Focus()
        End With
        Exit Sub
L0:
        If Err.Description.Contains("currently locked by user") Or Err.Description.Contains("Could not update") Then
            Threading.Thread.Sleep(2000)
            Resume
        End If
        Resume Next
    End Sub

    ''' <summary>
    ''' Loads the voucher type whose sno is in Text1. All fields are reset to defaults first, so an
    ''' unknown number leaves a blank form with the "&amp;Accept" caption. Each list line is built
    ''' as code, four spaces, account, which is the form save splits again.
    ''' </summary>
    Sub SKV_GetVChtypesno(ByRef Mform As SK_FrmMultiVchType)
        On Error GoTo L0
        Dim P_Code As String = ""
        Dim Cnt As Integer
        Dim Z As Integer
        Dim Rs_Vchtype As ADODB.Recordset
        Dim sqlstr As String = String.Empty
        Dim Sqlstr1 As String = String.Empty
        Dim Sqlstr2 As String = String.Empty
        With Mform
            .Text10.Text = ""
            .Text5.Text = ""
            .Combo1.Text = "(None)"
            .Text2.Text = ""
            .Text3.Text = ""
            .Text4.Text = "1"
            .List1.Items.Clear()
            .List2.Items.Clear()
            .Check3.Checked = True
            .Check1.Checked = False
            Rs_Vchtype = New ADODB.Recordset
            sqlstr = "Select * From VchCrtypedetail Where Val(sno) = '" & Replace(.Text1.Text, "'", "''") & "'"
            Rs_Vchtype.Open(sqlstr, G_Con, ADODB.CursorTypeEnum.adOpenStatic)
            Z = Rs_Vchtype.RecordCount
            If Z > 0 Then
                Cnt = 0
                Do Until Rs_Vchtype.EOF
                    ' SK_CodeStr is called with groupname, groupaccno, the stored account and
                    ' groupaccount. Accounts for which it returns blank are not listed, and
                    ' because save rewrites detail rows only from the lists, a later save will not
                    ' keep them.
                    P_Code = SK_CodeStr("groupname", "groupaccno", CType(Rs_Vchtype.Fields("Account").Value, String), "groupaccount", G_Con)
                    If Not LTrim(RTrim(P_Code)) = "" Then
                        .List1.Items.Add(P_Code & "    " & Rs_Vchtype.Fields("Account").Value)
                        Cnt = Cnt + 1
                    End If
                    Rs_Vchtype.MoveNext()
                Loop
            End If
            If Not Rs_Vchtype Is Nothing Then
                Rs_Vchtype.Close()
            End If
            Sqlstr1 = "Select * From VchDrtypedetail Where Val(sno) = '" & Replace(.Text1.Text, "'", "''") & "'"
            Rs_Vchtype.Open(Sqlstr1, G_Con, ADODB.CursorTypeEnum.adOpenStatic)
            Z = Rs_Vchtype.RecordCount
            If Z > 0 Then
                Cnt = 0
                Do Until Rs_Vchtype.EOF
                    Dim P_item As New ListViewItem
                    ' The debit side is filled the same way into List2, with the same rule that a
                    ' blank lookup result is left out.
                    P_Code = SK_CodeStr("groupname", "groupaccno", CType(Rs_Vchtype.Fields("Account").Value, String), "groupaccount", G_Con)
                    If Not P_Code.Trim = "" Then
                        P_item.Text = P_Code
                        If Not IsDBNull(Rs_Vchtype.Fields("Account").Value) Then
                            P_item.Tag = Rs_Vchtype.Fields("Account").Value
                        Else
                            P_item.Tag = ""
                        End If
                        .List2.Items.Add(P_Code & "    " & Rs_Vchtype.Fields("Account").Value)
                        Cnt = Cnt + 1
                    End If
                    Rs_Vchtype.MoveNext()
                Loop
            End If

            If Not Rs_Vchtype Is Nothing Then
                Rs_Vchtype.Close()
            End If
            If Not IsNothing(Rs_Vchtype) Then
                If Rs_Vchtype.State = 1 Then
                    Rs_Vchtype.Close()
                End If
            End If
            ' The header row is read last. When found, each text field is set from its column, and
            ' a DBNull or empty value leaves the box blank.
            Sqlstr2 = "Select * From vchtype Where Val(Sno) = '" & Replace(.Text1.Text, "'", "''") & "'"
            Rs_Vchtype.Open(Sqlstr2, G_Con, ADODB.CursorTypeEnum.adOpenStatic)
            Z = Rs_Vchtype.RecordCount
            If Z > 0 Then
                If Not IsDBNull(Rs_Vchtype.Fields("Shortcut").Value) Then
                    If Not Rs_Vchtype.Fields("Shortcut").Value.ToString = "" Then
                        .Combo1.Text = Rs_Vchtype.Fields("Shortcut").Value
                    Else
                        .Combo1.Text = ""
                    End If
                Else
                    .Combo1.Text = ""
                End If
                If Not IsDBNull(Rs_Vchtype.Fields("VchName").Value) Then
                    If Rs_Vchtype.Fields("VchName").Value <> "" Then
                        .Text2.Text = Rs_Vchtype.Fields("VchName").Value
                    Else
                        .Text2.Text = ""
                    End If
                Else
                    .Text2.Text = ""
                End If
                If Not IsDBNull(Rs_Vchtype.Fields("prefix").Value) Then
                    If Rs_Vchtype.Fields("prefix").Value <> "" Then
                        .Text3.Text = Rs_Vchtype.Fields("prefix").Value
                    Else
                        .Text3.Text = ""
                    End If
                Else
                    .Text3.Text = ""
                End If
                If Not IsDBNull(Rs_Vchtype.Fields("startno").Value) Then
                    If Rs_Vchtype.Fields("startno").Value <> "" Then
                        .Text4.Text = Rs_Vchtype.Fields("startno").Value
                    Else
                        .Text4.Text = ""
                    End If
                Else
                    .Text4.Text = ""
                End If
                ' Entype values 1, 2 and 3 select Option1, Option2 and Option3. Any other value
                ' leaves whichever option was already checked.
                If Rs_Vchtype.Fields("Entype").Value = 1 Then
                    .Option1.Checked = True
                End If
                If Rs_Vchtype.Fields("Entype").Value = 2 Then
                    .Option2.Checked = True
                End If

                If Rs_Vchtype.Fields("Entype").Value = 3 Then
                    .Option3.Checked = True
                End If


                ' The type column holds a party code. Text10 shows the party name looked up in
                ' Party by pcode, and Text5 keeps the raw code, which save writes back.
                If Rs_Vchtype.Fields("type").Value <> "" Then
                    .Text10.Text = SK_CodeStr("pname", "pcode", Rs_Vchtype.Fields("Type").Value, "Party", G_Con)
                End If
                If Not IsDBNull(Rs_Vchtype.Fields("type").Value) Then
                    If Rs_Vchtype.Fields("type").Value.ToString <> "" Then
                        .Text5.Text = Rs_Vchtype.Fields("type").Value
                    Else
                        .Text5.Text = ""
                    End If
                Else
                    .Text5.Text = ""
                End If
                If Rs_Vchtype.Fields("Askmop").Value = True Then
                    .Check3.Checked = True
                Else
                    .Check3.Checked = False
                End If
                ' The caption set here drives save: its text goes into the confirmation prompt,
                ' and "&Accept" makes save propose a new number afterwards.
                .Command2.Text = "&Modify"
            Else
                .Command2.Text = "&Accept"
            End If
            If Not Rs_Vchtype Is Nothing Then
                Rs_Vchtype.Close()
            End If
        End With
        Exit Sub
L0:
        If Err.Description.Contains("currently locked by user") Or Err.Description.Contains("Could not update") Then
            Threading.Thread.Sleep(2000)
            Resume
        End If
        Resume Next
    End Sub

    ''' <summary>
    ''' Returns False when any MJournaldetail row's type equals the VchName of the vchtype row with
    ''' this sno. The link is by name, not by number. The result starts as True, so it stays True
    ''' when no rows match.
    ''' </summary>
    Function Sk_Vchtypecandelete(ByRef Mform As Object) As Boolean
        On Error GoTo L0
        Dim Z As Integer
        Dim Rs As ADODB.Recordset
        Dim Strsql As String = String.Empty
        With Mform
            Sk_Vchtypecandelete = True
            Rs = New ADODB.Recordset
            Strsql = "Select * From MJournaldetail INNER JOIN vchtype On Mjournaldetail.type = vchtype.Vchname Where Val(vchtype.sno) = '" & Replace(.Text1.Text, "'", "''") & "'"
            Rs.Open(Strsql, G_Con, ADODB.CursorTypeEnum.adOpenStatic)
            Z = Rs.RecordCount
            If Z > 0 Then
                Sk_Vchtypecandelete = False
            End If
            If Not Rs Is Nothing Then
                Rs.Close()
            End If
        End With
        Exit Function
L0:
        If Err.Description.Contains("currently locked by user") Or Err.Description.Contains("Could not update") Then
            Threading.Thread.Sleep(2000)
            Resume
        End If
        Resume Next
    End Function

    ''' <summary>
    ''' After the usage check and a confirmation, deletes the credit and debit detail rows, then the
    ''' header row, and logs with code 3. The form keeps the same number afterwards.
    ''' </summary>
    Sub Sk_DeleteVch(ByRef Mform As Object)
        On Error GoTo L0
        Dim P_Sno As String
        Dim Ans As String = String.Empty
        Dim Z As Integer
        Dim Rs_Vchtype As ADODB.Recordset
        Dim Sql As String = String.Empty
        Dim Sqni As String = String.Empty
        Dim Sql1 As String = String.Empty
        With Mform
            ' The usage check runs before the prompt, so a type still used by journal entries
            ' never reaches the confirmation.
            If Sk_Vchtypecandelete(Mform) = False Then
                MsgBox("Cannot Delete !!!" & Chr(13) & "First Delete All Voucher Entry For That Type ???", MsgBoxStyle.Information)
                .Text1.Focus()
                Exit Sub
            End If
            Ans = MsgBox("Delete ???" & Chr(13) & "Are You Sure ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo)
            If Ans = MsgBoxResult.Yes Then
                Rs_Vchtype = New ADODB.Recordset
                Sql = "Select * From VchCrtypedetail Where Val(sno) = '" & Replace(.Text1.Text, "'", "''") & "'"
                Rs_Vchtype.Open(Sql, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
                Z = Rs_Vchtype.RecordCount
                If Z > 0 Then
                    Do Until Rs_Vchtype.EOF
                        Rs_Vchtype.Delete()
                        Rs_Vchtype.MoveNext()
                    Loop
                End If
                If Not Rs_Vchtype Is Nothing Then
                    Rs_Vchtype.Close()
                End If
                Sqni = "Select * From VchDrtypedetail Where Val(sno) = '" & Replace(.Text1.Text, "'", "''") & "'"
                Rs_Vchtype.Open(Sqni, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
                Z = Rs_Vchtype.RecordCount
                If Z > 0 Then
                    Do Until Rs_Vchtype.EOF
                        Rs_Vchtype.Delete()
                        Rs_Vchtype.MoveNext()
                    Loop
                End If
                If Not Rs_Vchtype Is Nothing Then
                    Rs_Vchtype.Close()
                End If
                Sql1 = "Select * From vchtype Where Val(sno) = '" & Replace(.Text1.Text, "'", "''") & "'"
                Rs_Vchtype.Open(Sql1, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
                Z = Rs_Vchtype.RecordCount
                If Z > 0 Then
                    ' Only the current row, the first match, is deleted from vchtype.
                    Rs_Vchtype.Delete()
                End If
                WriteUserlog("Multi Voucher Type Delete", .Text2.Text.Trim, "MASTERCREATION", "", "", "", "", "", Nothing, 3, 0)
                If Not Rs_Vchtype Is Nothing Then
                    Rs_Vchtype.Close()
                End If
                ' Text1 is blanked and then set back to the same number, so its text really
                ' changes twice. Assigning equal text alone would not count as a change to the
                ' control.
                P_Sno = .Text1.Text
                .Text1.Text = ""
                .Text1.Text = P_Sno
                .Text2.Focus()
            End If
        End With
        Exit Sub
L0:
        If Err.Description.Contains("currently locked by user") Or Err.Description.Contains("Could not update") Then
            Threading.Thread.Sleep(2000)
            Resume
        End If
        Resume Next
    End Sub

    ''' <summary>
    ''' Clears the combo and fills it with "(None)" followed by a fixed set of key names in display
    ''' order, then selects "(None)". Whatever text is chosen is stored as is in vchtype.Shortcut,
    ''' and duplicates across types are refused at save.
    ''' </summary>
    Public Function SKP_AddShortcutKeys(ByRef P_Ncombo As ComboBox)

        On Error Resume Next
        P_Ncombo.Items.Clear()
        P_Ncombo.Items.Add("(None)")
        P_Ncombo.Items.Add("Ctrl+B")
        P_Ncombo.Items.Add("Ctrl+D")
        P_Ncombo.Items.Add("Ctrl+E")
        P_Ncombo.Items.Add("Ctrl+F")
        P_Ncombo.Items.Add("Ctrl+G")
        P_Ncombo.Items.Add("Ctrl+H")
        P_Ncombo.Items.Add("Ctrl+I")
        P_Ncombo.Items.Add("Ctrl+J")
        P_Ncombo.Items.Add("Ctrl+K")
        P_Ncombo.Items.Add("Ctrl+L")
        P_Ncombo.Items.Add("Ctrl+M")
        P_Ncombo.Items.Add("Ctrl+N")
        P_Ncombo.Items.Add("Ctrl+O")
        P_Ncombo.Items.Add("Ctrl+P")
        P_Ncombo.Items.Add("Ctrl+Q")
        P_Ncombo.Items.Add("Ctrl+R")
        P_Ncombo.Items.Add("Ctrl+S")
        P_Ncombo.Items.Add("Ctrl+T")
        P_Ncombo.Items.Add("Ctrl+U")
        P_Ncombo.Items.Add("Ctrl+W")
        P_Ncombo.Items.Add("Ctrl+Y")
        P_Ncombo.Items.Add("Ctrl+Z")
        P_Ncombo.Items.Add("Alt+B")
        P_Ncombo.Items.Add("Alt+C")
        P_Ncombo.Items.Add("Alt+E")
        P_Ncombo.Items.Add("Alt+F")
        P_Ncombo.Items.Add("Alt+G")
        P_Ncombo.Items.Add("Alt+H")
        P_Ncombo.Items.Add("Alt+I")
        P_Ncombo.Items.Add("Alt+J")
        P_Ncombo.Items.Add("Alt+K")
        P_Ncombo.Items.Add("Alt+L")
        P_Ncombo.Items.Add("Alt+N")
        P_Ncombo.Items.Add("Alt+O")
        P_Ncombo.Items.Add("Alt+Q")
        P_Ncombo.Items.Add("Alt+S")
        P_Ncombo.Items.Add("Alt+T")
        P_Ncombo.Items.Add("Alt+U")
        P_Ncombo.Items.Add("Alt+V")
        P_Ncombo.Items.Add("Alt+W")
        P_Ncombo.Items.Add("Alt+X")
        P_Ncombo.Items.Add("Alt+Y")
        P_Ncombo.Items.Add("Alt+Z")
        P_Ncombo.Items.Add("Shift+A")
        P_Ncombo.Items.Add("Shift+B")
        P_Ncombo.Items.Add("Shift+C")
        P_Ncombo.Items.Add("Shift+D")
        P_Ncombo.Items.Add("Shift+E")
        P_Ncombo.Items.Add("Shift+F")
        P_Ncombo.Items.Add("Shift+G")
        P_Ncombo.Items.Add("Shift+H")
        P_Ncombo.Items.Add("Shift+I")
        P_Ncombo.Items.Add("Shift+J")
        P_Ncombo.Items.Add("Shift+K")
        P_Ncombo.Items.Add("Shift+L")
        P_Ncombo.Items.Add("Shift+M")
        P_Ncombo.Items.Add("Shift+N")
        P_Ncombo.Items.Add("Shift+O")
        P_Ncombo.Items.Add("Shift+P")
        P_Ncombo.Items.Add("Shift+Q")
        P_Ncombo.Items.Add("Shift+R")
        P_Ncombo.Items.Add("Shift+S")
        P_Ncombo.Items.Add("Shift+T")
        P_Ncombo.Items.Add("Shift+U")
        P_Ncombo.Items.Add("Shift+V")
        P_Ncombo.Items.Add("Shift+W")
        P_Ncombo.Items.Add("Shift+X")
        P_Ncombo.Items.Add("Shift+Y")
        P_Ncombo.Items.Add("Shift+Z")
        P_Ncombo.Items.Add("F3")
        P_Ncombo.Items.Add("F4")
        P_Ncombo.Items.Add("F5")
        P_Ncombo.Items.Add("F6")
        P_Ncombo.Items.Add("F7")
        P_Ncombo.Items.Add("F8")
        P_Ncombo.Items.Add("F9")
        P_Ncombo.Items.Add("F10")
        P_Ncombo.Items.Add("F11")
        P_Ncombo.Items.Add("F12")
        P_Ncombo.Items.Add("Ctrl+F1")
        P_Ncombo.Items.Add("Ctrl+F2")
        P_Ncombo.Items.Add("Ctrl+F3")
        P_Ncombo.Items.Add("Ctrl+F4")
        P_Ncombo.Items.Add("Ctrl+F5")
        P_Ncombo.Items.Add("Ctrl+F6")
        P_Ncombo.Items.Add("Ctrl+F7")
        P_Ncombo.Items.Add("Ctrl+F8")
        P_Ncombo.Items.Add("Ctrl+F9")
        P_Ncombo.Items.Add("Ctrl+F10")
        P_Ncombo.Items.Add("Ctrl+F11")
        P_Ncombo.Items.Add("Ctrl+F12")
        P_Ncombo.Items.Add("Alt+F1")
        P_Ncombo.Items.Add("Alt+F2")
        P_Ncombo.Items.Add("Alt+F3")
        P_Ncombo.Items.Add("Alt+F4")
        P_Ncombo.Items.Add("Alt+F5")
        P_Ncombo.Items.Add("Alt+F6")
        P_Ncombo.Items.Add("Alt+F7")
        P_Ncombo.Items.Add("Alt+F8")
        P_Ncombo.Items.Add("Alt+F9")
        P_Ncombo.Items.Add("Alt+F10")
        P_Ncombo.Items.Add("Alt+F11")
        P_Ncombo.Items.Add("Alt+F12")
        P_Ncombo.Items.Add("Shift+F1")
        P_Ncombo.Items.Add("Shift+F2")
        P_Ncombo.Items.Add("Shift+F3")
        P_Ncombo.Items.Add("Shift+F4")
        P_Ncombo.Items.Add("Shift+F5")
        P_Ncombo.Items.Add("Shift+F6")
        P_Ncombo.Items.Add("Shift+F7")
        P_Ncombo.Items.Add("Shift+F8")
        P_Ncombo.Items.Add("Shift+F9")
        P_Ncombo.Items.Add("Shift+F10")
        P_Ncombo.Items.Add("Shift+F11")
        P_Ncombo.Items.Add("Shift+F12")
        P_Ncombo.Items.Add("Alt+Insert")
        P_Ncombo.Items.Add("Alt+Del")
        P_Ncombo.Items.Add("Alt+Home")
        P_Ncombo.Items.Add("Alt+End")
        P_Ncombo.Items.Add("Shift+Insert")
        P_Ncombo.Items.Add("Shift+Del")
        P_Ncombo.Items.Add("Shift+Home")
        P_Ncombo.Items.Add("Shift+End")
        P_Ncombo.Items.Add("Ctrl+Insert")
        P_Ncombo.Items.Add("Ctrl+Del")
        P_Ncombo.Items.Add("Ctrl+Home")
        P_Ncombo.Items.Add("Ctrl+End")
        P_Ncombo.Items.Add("Home")
        P_Ncombo.Items.Add("End")
        ' Starting on "(None)" means a type saved without picking a key gets no Shortcut value
        ' written.
        P_Ncombo.Text = "(None)"

    End Function
    ''' <summary>
    ''' Expects an item to be selected in P_lst. It copies the line's full text into P_cmb, puts the
    ''' Cutting1 result of that text into P_Nbox, removes the line and focuses P_cmb, so the entry
    ''' can be edited and added again.
    ''' </summary>
    Public Function SK_RemoveListItem(ByRef P_lst As ListBox, ByRef P_cmb As TextBox, ByRef P_Nbox As TextBox)
        Dim Indx As Object
        Indx = P_lst.SelectedIndex
        P_cmb.Text = VB6.GetItemString(P_lst, Indx)
        P_Nbox.Text = Cutting1(VB6.GetItemString(P_lst, Indx))
        P_lst.Items.RemoveAt(Indx)
        P_cmb.Focus()
    End Function
    ''' <summary>
    ''' Builds a line as P_cmb text, four spaces and P_Nbox text, the same format that save splits
    ''' on. An empty P_cmb adds nothing. A line already in the list, as judged by SK_ExistsinList,
    ''' is refused with a message.
    ''' </summary>
    Public Function SK_AddAccountItems(ByRef P_lst As ListBox, ByRef P_cmb As TextBox, ByRef P_Nbox As TextBox)
        Dim Indx As Object
        Dim Prd As String
        On Error GoTo L0
        If P_cmb.Text <> "" Then
            Prd = P_cmb.Text & "    " & P_Nbox.Text
            If SK_ExistsinList(Prd, P_lst) Then
                MsgBox("Duplicate Not Allowed ???", MsgBoxStyle.Information)
            Else
                ' Indx holds Nothing here, which converts to index 0, so each new line goes to the
                ' top of the list. P_cmb is then cleared for the next entry, while P_Nbox keeps
                ' its text.
                P_lst.Items.Insert(Indx, P_cmb.Text & "    " & P_Nbox.Text)
                P_cmb.Text = ""
                P_cmb.Focus()
            End If
        End If
        Exit Function
L0:
        If Err.Description.Contains("currently locked by user") Or Err.Description.Contains("Could not update") Then
            Threading.Thread.Sleep(2000)
            Resume
        End If
        Resume Next
    End Function

    ''' <summary>
    ''' True unless Option1 or Option2 is checked while Text10 is empty. With Option3 checked, an
    ''' empty Text10 still gives True. On Error Resume Next means a failing access leaves the value
    ''' as it was, starting from True.
    ''' </summary>
    Public Function SK_ValidAcCount(ByRef Mform As Object) As Boolean
        On Error Resume Next
        With Mform
            SK_ValidAcCount = True
            If .Option1.Checked = True Then
                If .Text10.Text = "" Then
                    SK_ValidAcCount = False
                End If
            Else
                If .Option2.Checked = True Then
                    If .Text10.Text = "" Then
                        SK_ValidAcCount = False
                    End If
                End If
            End If
        End With
    End Function

    ''' <summary>
    ''' Shows every voucher type in MSHFlexGrid2 inside Frame6. Six SELECTs cover each pair of
    ''' Entype 1, 2, 3 and AskMop true or false, labelling the entry type as CR ONLY, DR ONLY or
    ''' CR/DR BOTH and Mop as YES or NO. Rows with another Entype, or with AskMop neither true nor
    ''' false, match none of them and are not shown.
    ''' </summary>
    Sub Sk_VchTypeGrid(ByRef Mform As Object)
        On Error GoTo L0
        Dim Str1, Str2, Str3, Str4, Str5, Str6 As String
        Dim Rs_Voucher As ADODB.Recordset
        Dim Sqlstr As String = String.Empty
        With Mform
            .Label11.Text = ""
            ' The LEFT JOIN keeps types whose type code matches no Party row, showing them with a
            ' blank opposite account.
            Str5 = "SELECT vchtype.sno, vchtype.VchName As VchName, vchtype.prefix, vchtype.startno, 'CR ONLY' As Type, Party.Pname As Optype, vchtype.Shortcut, 'YES' As Mop FROM vchtype LEFT JOIN Party On Vchtype.Type = Party.Pcode Where Val(vchtype.Entype) = '1' and vchtype.AskMop = true"
            Str4 = "SELECT vchtype.sno, vchtype.VchName As VchName, vchtype.prefix, vchtype.startno, 'DR ONLY' As Type, Party.Pname As Optype, vchtype.Shortcut, 'YES' As Mop FROM vchtype LEFT JOIN Party On Vchtype.Type = Party.Pcode Where Val(vchtype.Entype) = '2' and vchtype.AskMop = true"
            Str3 = "SELECT vchtype.sno, vchtype.VchName As VchName, vchtype.prefix, vchtype.startno, 'CR/DR BOTH' As Type, Party.Pname As Optype, vchtype.Shortcut, 'YES' As Mop FROM vchtype LEFT JOIN Party On Vchtype.Type = Party.Pcode Where Val(vchtype.Entype) = '3' and vchtype.AskMop = true"
            Str2 = "SELECT vchtype.sno, vchtype.VchName As VchName, vchtype.prefix, vchtype.startno, 'CR ONLY' As Type, Party.Pname As Optype, vchtype.Shortcut, 'NO' As Mop FROM vchtype LEFT JOIN Party On Vchtype.Type = Party.Pcode Where Val(vchtype.Entype) = '1' and vchtype.AskMop = false"
            Str1 = "SELECT vchtype.sno, vchtype.VchName As VchName, vchtype.prefix, vchtype.startno, 'DR ONLY' As Type, Party.Pname As Optype, vchtype.Shortcut, 'NO' As Mop FROM vchtype LEFT JOIN Party On Vchtype.Type = Party.Pcode Where Val(vchtype.Entype) = '2' and vchtype.AskMop = false"
            Str6 = "SELECT vchtype.sno, vchtype.VchName As VchName, vchtype.prefix, vchtype.startno, 'CR/DR BOTH' As Type, Party.Pname As Optype, vchtype.Shortcut, 'NO' As Mop FROM vchtype LEFT JOIN Party On Vchtype.Type = Party.Pcode Where Val(vchtype.Entype) = '3' and vchtype.AskMop = false"
            ' The grid is reset to two rows and eleven columns with one fixed header row before
            ' binding, so a table with no matching rows shows just the headers and one empty row.
            .MSHFlexGrid2.Clear()
            .MSHFlexGrid2.Rows = 2
            .MSHFlexGrid2.set_Cols(11)
            .MSHFlexGrid2.FixedRows = 1
            .MSHFlexGrid2.FixedCols = 0
            Rs_Voucher = New ADODB.Recordset
            ' The union is sorted by VchName across all six parts. UNION also drops identical
            ' rows, which cannot occur while sno differs.
            Sqlstr = Str5 & " UNION " & Str4 & " UNION " & Str3 & " UNION " & Str2 & " UNION " & Str1 & " UNION " & Str6 & " order By VchName"
            Rs_Voucher.Open(Sqlstr, G_Con, ADODB.CursorTypeEnum.adOpenDynamic)
            ' The recordset is bound only when it has rows.
            If Not Rs_Voucher.EOF Then
                .MSHFlexGrid2.Recordset = Rs_Voucher
            End If
            If Not Rs_Voucher Is Nothing Then
                Rs_Voucher.Close()
            End If

            ' The headers are written after binding so they, rather than the query's field names,
            ' are the ones shown. Only the first eight columns get headings and widths.
            .MSHFlexGrid2.set_TextMatrix(0, 0, "TYPE NO")
            .MSHFlexGrid2.set_ColWidth(0, 1000)
            .MSHFlexGrid2.set_ColAlignmentFixed(0, 1)
            .MSHFlexGrid2.set_ColAlignment(0, 1)
            .MSHFlexGrid2.set_TextMatrix(0, 1, "TYPE NAME")
            .MSHFlexGrid2.set_ColWidth(1, 2500)
            .MSHFlexGrid2.set_ColAlignment(1, 1)
            .MSHFlexGrid2.set_ColAlignmentFixed(1, 1)
            .MSHFlexGrid2.set_TextMatrix(0, 2, "PREFIX")
            .MSHFlexGrid2.set_ColWidth(2, 1000)
            .MSHFlexGrid2.set_ColAlignment(2, 1)
            .MSHFlexGrid2.set_ColAlignmentFixed(2, 1)
            .MSHFlexGrid2.set_TextMatrix(0, 3, "START NO")
            .MSHFlexGrid2.set_ColWidth(3, 1500)
            .MSHFlexGrid2.set_ColAlignment(3, 7)
            .MSHFlexGrid2.set_ColAlignmentFixed(3, 1)
            .MSHFlexGrid2.set_TextMatrix(0, 4, "ENTRY TYPE")
            .MSHFlexGrid2.set_ColWidth(4, 2000)
            .MSHFlexGrid2.set_ColAlignment(4, 1)
            .MSHFlexGrid2.set_ColAlignmentFixed(4, 1)
            .MSHFlexGrid2.set_TextMatrix(0, 5, "OPPOSITE ACCOUNT")
            .MSHFlexGrid2.set_ColWidth(5, 3000)
            .MSHFlexGrid2.set_ColAlignment(5, 1)
            .MSHFlexGrid2.set_ColAlignmentFixed(5, 1)
            .MSHFlexGrid2.set_TextMatrix(0, 6, "SHORTCUT")
            .MSHFlexGrid2.set_ColWidth(6, 2000)
            .MSHFlexGrid2.set_ColAlignment(6, 1)
            .MSHFlexGrid2.set_ColAlignmentFixed(6, 1)
            .MSHFlexGrid2.set_TextMatrix(0, 7, "ASK FOR MOP")
            .MSHFlexGrid2.set_ColWidth(7, 1800)
            .MSHFlexGrid2.set_ColAlignment(7, 1)
            .MSHFlexGrid2.set_ColAlignmentFixed(7, 1)

            ' Frame6 is placed at fixed coordinates and made visible, so the list shows as a panel
            ' over the form.
            With .Frame6
                .Height = 261.0
                .Left = 132.0
                .Top = 4.0
                .Width = 497.0
                .Visible = True
            End With
            ' Focus goes to the grid on its first column, the type number.
            .MSHFlexGrid2.Col = 0
            .MSHFlexGrid2.Focus()
        End With
        Exit Sub
L0:
        If Err.Description.Contains("currently locked by user") Or Err.Description.Contains("Could not update") Then
            Threading.Thread.Sleep(2000)
            Resume
        End If
        Resume Next
    End Sub

End Module
