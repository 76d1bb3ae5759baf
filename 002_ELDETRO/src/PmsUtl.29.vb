' Prepares the operator form for entry, modify or delete, and changes an operator's password, both
' through DAO recordsets opened on pms.Db. K_OperatorLoad fills the party combo with account type
' 30 parties, then sets up FrmOperator by mode code 1, 2 or 3 and fills its serial combos.
' ChangePassNew reads the current user from pms.Mytable100, seeks the target operator by the
' "UserName" index, checks authority and the passwords, and writes the new password. Both run
' under On Error Resume Next, so a failing step does not stop either routine.
Imports System.Windows.Forms
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports Microsoft.Office.Interop.Access

Partial Module PmsUtl

    Public Sub K_OperatorLoad(ByRef MnCheck As Object)
        ' Any failing step, such as reading an empty recordset or a missing control, is skipped
        ' and execution goes on with the next line.
        On Error Resume Next
        Dim pSnoString As Object   'OPERATOR LOADS FOR NEW PARTY ENTRY
        Dim strin As String = String.Empty
        strin = "select party.* from party where accounttype = 30 "
        Dim datatab As Dao.Recordset = pms.Db.OpenRecordset(strin, Dao.RecordsetTypeEnum.dbOpenDynaset)
        ' Combo2 is cleared only when at least one party matches, so an empty result leaves any
        ' earlier items in the list.
        If datatab.RecordCount > 0 Then
            datatab.MoveFirst()
            FrmOperator.Combo2.Clear()
            Do While datatab.EOF = False
                ' Each item is the name, two spaces, then the code with the sign space from Str
                ' trimmed off; name "ABC" with code 12 gives "ABC  12".
                FrmOperator.Combo2.Items.Add(datatab.Fields("pname").Value & "  " & LTrim(Str(datatab.Fields("pcode").Value)))
                datatab.MoveNext()
            Loop
        End If
        ' A mode other than 1, 2 or 3 only refreshes the party list and does not show the form.
        If MnCheck = 1 Then
            FrmOperator.Show()
            FrmOperator.Focus()
            FrmOperator.Text = "Operator Entry"
            FrmOperator.TxtSno.Visible = True
            FrmOperator.cmbSno.Visible = False
            K_ClearOperator()
            K_OperatorComboAdd(FrmOperator.cmbSno, FrmOperator.Combo1)
            ' The new serial comes back through pSnoString by reference and goes into TxtSno;
            ' modify and delete instead pick an existing serial from cmbSno.
            K_OperatorSnoIncreament(pSnoString)
            FrmOperator.TxtSno = pSnoString
            FrmOperator.txtDate.Focus()
        ElseIf MnCheck = 2 Then
            FrmOperator.Show()
            FrmOperator.Focus()
            FrmOperator.Text = "Operator Modify"
            FrmOperator.cmdAccept.Text = "&Modify"
            FrmOperator.TxtSno.Visible = False
            FrmOperator.cmbSno.Visible = True
            K_ClearOperator()
            K_OperatorComboAdd(FrmOperator.cmbSno, FrmOperator.Combo1)
            FrmOperator.cmbSno.Focus()
        ElseIf MnCheck = 3 Then
            FrmOperator.Show()
            FrmOperator.Focus()
            FrmOperator.Text = "Operator Delete"
            FrmOperator.cmdAccept.Text = "&Delete"
            FrmOperator.TxtSno.Visible = False
            FrmOperator.cmbSno.Visible = True
            K_ClearOperator()
            K_OperatorComboAdd(FrmOperator.cmbSno, FrmOperator.Combo1)
            FrmOperator.cmbSno.Focus()
        End If
        pSnoString = Nothing
        strin = Nothing
        datatab = Nothing
    End Sub

    Public Function ChangePassNew(ByRef t1 As Object, ByRef t2 As Object, ByRef t3 As Object, ByRef t4 As Object) As Object
        On Error Resume Next
        ' A table-type recordset is opened because Index and Seek below need one.
        Dim Rs As Dao.Recordset = pms.Db.OpenRecordset("operator", Dao.RecordsetTypeEnum.dbOpenTable)
        Dim opname As Object
        Dim opauth As Object
        Dim group As Object
        Dim Password As Object
        Dim ans As MsgBoxResult
        Dim USERNAME As Object
        Dim namet As Object

        USERNAME = pms.Mytable100.Fields("user").Value

        Rs.Index = "sno"
        Rs.Seek("=", USERNAME)

        If Not IsDBNull(Rs.Fields("group").Value) Then
            group = Rs.Fields("group").Value
        Else
            group = ""
        End If

        ' The second Seek moves this same recordset to the target row, so every field read after
        ' it belongs to the target, not the current user.
        Rs.Index = "UserName"
        namet = t1
        Rs.Seek("=", namet)
        If Rs.NoMatch = True Then
            MsgBox("Invalid User Name", MsgBoxStyle.Exclamation)
            ChangePassNew = 0
            Exit Function
        Else

            If Not IsDBNull(Rs.Fields("sno").Value) Then
                opauth = Rs.Fields("sno").Value
            Else
                opauth = ""
            End If

            If Not IsDBNull(Rs.Fields("group").Value) Then
                opname = Rs.Fields("group").Value
            Else
                opname = ""
            End If

            If Not IsDBNull(Rs.Fields("password").Value) Then
                Password = Rs.Fields("password").Value
            Else
                Password = ""
            End If

            ' Only when the target's sno equals the current user are the old password t2 and the
            ' match of t3 with t4 checked; changing another operator skips both checks.
            If opauth = USERNAME Then
                If t2 <> Password Then
                    MsgBox("Invalid Password", MsgBoxStyle.OkOnly)
                    ChangePassNew = 0
                    Exit Function
                ElseIf t3 <> t4 Then
                    ans = MsgBox("New Password Not Valid", MsgBoxStyle.Exclamation)
                    ChangePassNew = 0
                    Exit Function
                End If
            Else
                ' A target with sno 3 can be changed only by user 3, and one with sno 5 only by
                ' user 5.
                If opauth = 3 And USERNAME <> 3 Then
                    MsgBox("Not Authorised to Change Password", MsgBoxStyle.Information)
                    ChangePassNew = 0
                    Exit Function
                ElseIf USERNAME <> 5 And opauth = 5 Then
                    MsgBox("Not Authorised to Change Password", MsgBoxStyle.Information)
                    ChangePassNew = 0
                    Exit Function
                End If
            End If


            ' The value stored is t4; the function returns the current user's value on success and
            ' 0 on every refusal.
            Rs.Edit()
            Rs.Fields("password").Value = t4
            Rs.Update(1)

            ChangePassNew = USERNAME
            ans = 0
            Password = Nothing
            opname = Nothing
            opauth = Nothing
            group = Nothing
            namet = Nothing
            USERNAME = Nothing
            Rs = Nothing
        End If
    End Function

End Module
