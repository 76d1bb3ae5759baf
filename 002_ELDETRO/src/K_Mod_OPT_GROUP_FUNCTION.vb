' Handles operator login and trims menu rights against the application database. K_Login_Accept
' checks the user name and password through OleDb and records which computer the operator used in
' the config table. It then stamps company.rdlog with an encrypted timestamp, depending on the
' PMSVERSION_ rows in parameter2. Next it reads the operator's group number through
' jk_Return_Group and opens either the new or the old MDI form. K_Group_Menu_Search walks the DAO
' rights tables to remove tree nodes (group) or uncheck them (operator), calling itself from
' operator to group, and K_Delete_From_Menu_Collection keeps PmsUtl.C_M_List in step. The module
' fields oprPcode and oprGroup are filled during login and group lookup and stay shared across
' calls.
Option Strict Off
Option Explicit On

Module K_Mod_OPT_GROUP_FUNCTION

    ''' <summary>
    ''' This key and version pair names the remembered design choice in StartupWorkRegistry, so both
    ''' helpers below must pass the same pair.
    ''' </summary>
    Private Const NewDesignPreferenceTaskKey As String = "UserInterface.NewDesignSelected"
    Private Const NewDesignPreferenceVersion As Integer = 1
    ''' <summary>
    ''' Set from operator.pcode when a login succeeds in K_Login_Accept.
    ''' </summary>
    Public oprPcode As Integer
    ''' <summary>
    ''' Caches the group name found by K_Return_Group; once it is non-blank, every later
    ''' K_Return_Group call returns it whatever name is passed.
    ''' </summary>
    Public oprGroup As String = String.Empty

    ''' <summary>
    ''' Any exception raised by the registry is treated as "not remembered", so the caller gets
    ''' False instead of an error.
    ''' </summary>
    Private Function IsNewDesignRemembered() As Boolean
        Try
            Return StartupWorkRegistry.IsCompleted(NewDesignPreferenceTaskKey, NewDesignPreferenceVersion)
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Failures are swallowed so a registry problem cannot stop the login sequence that calls this.
    ''' </summary>
    Private Sub RememberNewDesign()
        Try
            StartupWorkRegistry.MarkCompleted(NewDesignPreferenceTaskKey, NewDesignPreferenceVersion, "New")
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' For GROUP, K_Group is a group number and matching nodes are removed, together with their
    ''' entries in the menu collection. For OPERATOR, K_Group is an operator sno; matching nodes are
    ''' unchecked, and then the operator's group is searched the same way. Nodes are matched on the
    ''' rights text against the node FullPath, ignoring case.
    ''' </summary>
    Public Sub K_Group_Menu_Search(ByRef K_TView As System.Windows.Forms.TreeView, ByRef K_Group As String, Optional ByRef K_For As String = "OPERATOR")
        'To find operator or group rights
        'K_For-Group or Operator
        '  If K_For=GROUP then k_group= group no to search
        '   else k_group = operator no
        On Error Resume Next
        Dim K_Fname As String = String.Empty
        Dim K_Mem_Col_Key As String = String.Empty
        Dim K_No As Integer, K_Count As Integer, K_No1 As Integer, K_Operator_Group_No As Integer
        Dim K_GroupRs, K_OptRigRs As Microsoft.Office.Interop.Access.Dao.Recordset
        ' The group seek passes the string as given, while the operator seek converts it with Val;
        ' for example "12" becomes 12 and "abc" becomes 0, which normally finds no row.
        If K_For.ToUpper = "GROUP" Then
            K_GroupRs = pms.Db.OpenRecordset("operatorgroup", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
            K_OptRigRs = pms.Db.OpenRecordset("operatorgroupright", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
            K_GroupRs.Index = "operatorgroup1" : K_OptRigRs.Index = "sno"
            K_GroupRs.Seek("=", K_Group)
        ElseIf K_For.ToUpper = "OPERATOR" Then
            K_GroupRs = pms.Db.OpenRecordset("operator", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
            K_OptRigRs = pms.Db.OpenRecordset("operatorright", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
            K_GroupRs.Index = "sno" : K_OptRigRs.Index = "sno"
            K_GroupRs.Seek("=", Val(K_Group))
        End If
        K_OptRigRs.MoveFirst()
        If Not K_GroupRs.NoMatch Then
            K_No1 = K_GroupRs.Fields("sno").Value
            If K_For.ToUpper = "OPERATOR" Then
                If Not IsDBNull(K_GroupRs.Fields("group").Value) Then
                    K_Operator_Group_No = K_GroupRs.Fields("group").Value
                Else
                    K_Operator_Group_No = 0
                End If
            End If
            ' The sno index orders the rights rows by sno, so after this seek all rows for one
            ' group or operator are consecutive and the loop below reads them until sno changes.
            K_OptRigRs.Seek("=", K_No1)
            If Not K_OptRigRs.NoMatch Then
                K_Count = 0
                ' Each rights row scans the nodes from the start and stops at the first match, so
                ' at most one node is affected per rights row.
                Do While K_OptRigRs.Fields("sno").Value = K_No1
                    K_No = 1
                    Do While K_No <= K_TView.Nodes.Count
                        If K_OptRigRs.Fields("rights").Value.ToString.ToUpper = K_TView.Nodes.Item(K_No).FullPath.ToUpper Then
                            ' The node Tag holds the key stored in the form's menu collection,
                            ' which is why it is passed to K_Delete_From_Menu_Collection together
                            ' with the upper-cased form name.
                            K_Mem_Col_Key = K_TView.Nodes.Item(K_No).Tag
                            K_Fname = UCase(K_OptRigRs.Fields("formname").Value)
                            If K_For.ToUpper = "GROUP" Then
                                K_Delete_From_Menu_Collection(K_Mem_Col_Key, K_Fname)
                                ' Exit Do follows right after RemoveAt, so the shifted indexes
                                ' never matter for this row; the next rights row restarts its scan
                                ' at 1.
                                K_TView.Nodes.RemoveAt(K_No)
                                K_Count = K_Count + 1
                                Exit Do
                            ElseIf K_For.ToUpper = "OPERATOR" Then
                                K_TView.Nodes.Item(K_No).Checked = False
                                K_Count = K_Count + 1
                                Exit Do
                            End If
                        End If
                        K_No = K_No + 1
                    Loop
                    K_OptRigRs.MoveNext()
                    ' Checking EOF after MoveNext stops the loop before Fields is read past the
                    ' last record, which the sno test alone would not do.
                    If K_OptRigRs.EOF Then Exit Do
                Loop
                ' A null group on the operator row becomes 0 here, so the recursive call seeks
                ' group "0" and changes nothing unless such a group row exists.
                If K_For.ToUpper = "OPERATOR" Then
                    'this condition is to find the group rights in case of operator
                    K_Group_Menu_Search(K_TView, K_Operator_Group_No.ToString, "GROUP")
                End If
            End If
        End If
        K_Fname = vbNullString : K_Mem_Col_Key = vbNullString
        K_No = 0 : K_Count = 0 : K_No1 = 0 : K_Operator_Group_No = 0
        K_GroupRs = Nothing
        K_OptRigRs = Nothing
    End Sub
    ''' <summary>
    ''' Returns "INVALID" when no operator row has the name and "PWD" when the password differs. On
    ''' success it returns the operator name, which is set before the menu style is chosen, so the
    ''' restart path also returns that name. K_Frm_Disp receives the new MDI form.
    ''' </summary>
    Public Function K_Login_Accept(ByRef K_frm_log As frmLogin, ByRef K_Frm_Disp As Object, ByVal K_Uname As String, ByVal K_Pwd As String) As String
        On Error Resume Next
        Dim K_No As Integer
        Dim K_Wshnet As New IWshRuntimeLibrary.WshNetwork
        Dim K_Wcnm As String = String.Empty
        Dim cn As New OleDb.OleDbConnection
        cn.ConnectionString = pms.ADOStrcnn
        ' The user name is passed as a parameter, and only the first row returned is read below.
        Dim cm As New OleDb.OleDbCommand("select * from operator where UserName = ?", cn)
        cm.Parameters.AddWithValue("?", If(K_Uname, String.Empty))
        cn.Open()
        Dim cmd As OleDb.OleDbCommand
        Dim dr As OleDb.OleDbDataReader = cm.ExecuteReader()
        Dim K_Sql1 As String = String.Empty
        Dim K_blnRunQry As Boolean
        Dim K_Enc As New PmsGuidSourceNet4.Encrypt
        Dim k_Excstr As String = String.Empty
        Dim K_version As Double
        Dim K_blnHasRows1, K_blnVrs11, K_blnVrs111 As Boolean
        Dim K_Sql2 As String = String.Empty
        Dim drrChk, drr As OleDb.OleDbDataReader
        With dr
            K_Wcnm = K_Wshnet.ComputerName
            If .HasRows = False Then Return "INVALID"
            If .HasRows Then
                .Read()
                ' The name check trims and upper-cases both sides, while the password comparison
                ' is exact and case-sensitive.
                If .Item("Username").ToString.Trim.ToUpper = K_Uname.Trim.ToUpper Then
                    If .Item("password").ToString = K_Pwd Then
                        pms.LoginOperator = .Item("username").ToString
                        ' The operator's sno is what gets written into config.user for this
                        ' computer.
                        Dim K_OperRg_Sno As Integer = .Item("sno").ToString
                        oprPcode = .Item("pcode").ToString
                        'find the system from which the operator logged in and store the operator against it
                        cmd = New OleDb.OleDbCommand("select * from [config] where [sysName]=?", cn)
                        cmd.Parameters.AddWithValue("?", K_Wcnm.Trim)
                        Dim drn As OleDb.OleDbDataReader = cmd.ExecuteReader
                        Dim cmUpdate As OleDb.OleDbCommand
                        If drn.HasRows Then
                            drn.Read()
                            cmUpdate = New OleDb.OleDbCommand("update [config] set [user]=" & K_OperRg_Sno & " where [sysName]=?", cn)
                            cmUpdate.Parameters.AddWithValue("?", K_Wcnm.Trim)
                            cmUpdate.ExecuteNonQuery()
                            cmUpdate.Dispose()
                        Else
                            cmUpdate = New OleDb.OleDbCommand("insert into [config] ([user],[sysName]) values (" & K_OperRg_Sno & ",?)", cn)
                            cmUpdate.Parameters.AddWithValue("?", K_Wcnm.Trim)
                            cmUpdate.ExecuteNonQuery()
                            cmUpdate.Dispose()
                        End If
                        If drn IsNot Nothing Then
                            drn.Close()
                        End If
                        cmd.Dispose() : cmUpdate = Nothing

                        K_Login_Accept = pms.LoginOperator

                        ' Lastmodify is converted through its string form, for example "True"
                        ' becomes True.
                        pms.PMS_UserLastModify = CBool(.Item("Lastmodify").ToString)
                        ' iif turns a null rdlog into '', so the empty-string test below catches
                        ' both null and empty.
                        K_Sql1 = "Select iif(rdlog is null,'', rdlog) as vl from company"
                        cmd = New OleDb.OleDbCommand(K_Sql1, cn)
                        drr = cmd.ExecuteReader()
                        K_blnRunQry = drr.HasRows
                        If K_blnRunQry Then
                            k_Excstr = ""
                            ' The timestamp string is passed through the Encrypt class before it
                            ' is stored; only the encrypted form reaches the database.
                            k_Excstr = Format(Now, "ddMMyyyy hhMMss00")
                            k_Excstr = K_Enc.encryption(k_Excstr)
                            drr.Read()
                            ' An empty rdlog is always stamped; otherwise the version rows decide
                            ' whether to overwrite it.
                            If drr("vl").ToString = "" Then
                                K_Sql1 = "Update company set rdlog=?"
                                Dim K_cmd As New OleDb.OleDbCommand(K_Sql1, cn)
                                K_cmd.Parameters.AddWithValue("?", If(k_Excstr, String.Empty))
                                K_cmd.ExecuteNonQuery() : K_cmd.Dispose()
                            Else
                                ' Builds a number from Major.Minor; for example Major 10 and Minor
                                ' 5 give Val("10.5") = 10.5, which is greater than 10.49, while
                                ' Minor 49 gives exactly 10.49.
                                K_version = Val(My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor)

                                ' Takes the text after the 11-character prefix PMSVERSION_ as a
                                ' number, for example PMSVERSION_10.49 gives 10.49, sorted
                                ' ascending.
                                K_Sql1 = "select val(mid(fieldname1,12,len(fieldname1))) as Vers from parameter2 where left(ucase(fieldname1),11)='PMSVERSION_' order by val(mid(fieldname1,12,len(fieldname1)))"
                                Dim K_cmdChk As New OleDb.OleDbCommand(K_Sql1, cn)
                                drrChk = K_cmdChk.ExecuteReader()
                                Dim blnHasRows As Boolean = drrChk.HasRows
                                Dim blnVrs1 As Boolean = False
                                Dim blnVrs11 As Boolean = False
                                If blnHasRows Then
                                    ' blnVrs1 marks a row equal to 10.49, and blnVrs11 marks any
                                    ' higher row. Because the rows are ascending, the loop can
                                    ' stop at the first higher value.
                                    While drrChk.Read()
                                        If Val(drrChk("vers").ToString) = 10.49 Then
                                            blnVrs1 = True
                                        End If
                                        If Val(drrChk("vers").ToString) > 10.49 Then
                                            blnVrs11 = True
                                            Exit While
                                        End If
                                    End While
                                End If
                                drrChk.Close() : K_cmdChk.Dispose()
                                ' If a 10.49 row exists, nothing is written. Running exactly 10.49
                                ' with a higher row present jumps to Label1 without writing, and
                                ' with no higher row it stamps rdlog. Running above 10.49 stamps
                                ' only if some row lies above 10.49 and at or below the running
                                ' version. Running below 10.49 writes nothing.
                                If Not blnVrs1 Then
                                    If K_version = 10.49 Then
                                        If blnVrs11 Then
                                            GoTo Label1
                                        Else
                                            K_Sql1 = "Update company set rdlog=?"
                                            Dim K_cmdVrs1 As New OleDb.OleDbCommand(K_Sql1, cn)
                                            K_cmdVrs1.Parameters.AddWithValue("?", If(k_Excstr, String.Empty))
                                            K_cmdVrs1.ExecuteNonQuery() : K_cmdVrs1.Dispose()
                                        End If
                                    ElseIf K_version > 10.49 Then
                                        K_Sql2 = "PMSVERSION_" & Format(Val(My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor), "00.00")

                                        K_Sql1 = "select val(mid(fieldname1,12,len(fieldname1))) as Vers from parameter2  where (val(mid(fieldname1,12,len(fieldname1)))>10.49 and val(mid(fieldname1,12,len(fieldname1)))<=?)  AND left(ucase(fieldname1),11)='PMSVERSION_'"
                                        Dim K_cmdVrs2 As New OleDb.OleDbCommand(K_Sql1, cn)
                                        K_cmdVrs2.Parameters.AddWithValue("?", K_version)
                                        Dim drVrs2 As OleDb.OleDbDataReader = K_cmdVrs2.ExecuteReader()
                                        K_blnVrs111 = False
                                        K_blnVrs111 = drVrs2.HasRows
                                        If K_blnVrs111 Then
                                            If Not blnVrs1 Then
                                                K_Sql1 = "Update company set rdlog=?"
                                                Dim K_cmdvrs3 As New OleDb.OleDbCommand(K_Sql1, cn)
                                                K_cmdvrs3.Parameters.AddWithValue("?", If(k_Excstr, String.Empty))
                                                K_cmdvrs3.ExecuteNonQuery() : K_cmdvrs3.Dispose()
                                            End If
                                        End If
                                        drVrs2.Close() : K_cmdVrs2.Dispose()
                                    End If
                                End If
                            End If
' Both the GoTo and the normal path arrive here, so drr is closed in either case.
Label1:
                            drr.Close()
                        End If
                        ' The OleDb connection is released here; the rest of the login uses
                        ' pms.G_Con and pms.Db.
                        cmd.Dispose() : cm.Dispose() : cn.Dispose()
                        Dim K_Set_Top As Integer = 0, K_Set_Buttn As Integer = 0, blnShowNewStyleMenu As Boolean

                        K_Set_Top = 0 : K_No = 0
                        ' jk_Return_Group takes its argument ByRef As Object, so the name travels
                        ' through an Object variable and is copied back afterwards.
                        Dim K_Return_Gr As Object = pms.LoginOperator
                        ' K_Set_Top briefly holds the group number. An operator with no group, or
                        ' a name that is not found, gives Nothing or 0, which reads as 0 here.
                        K_Set_Top = jk_Return_Group(K_Return_Gr)
                        pms.LoginOperator = CType(K_Return_Gr, String)
                        If K_Set_Top > 0 Then   'Group no of user is not 0 
                            Dim K_Rs As New ADODB.Recordset
                            ' Cursor type 3 is a static cursor, so RecordCount is available for
                            ' the count query.
                            K_Rs.Open("Select count (*) as Tot from OperatorRight", pms.G_Con, 3)
                            If K_Rs.RecordCount > 0 Then
                                K_Set_Buttn = K_Rs.Fields("Tot").Value
                            End If
                            K_Rs.Close()
                            ' Any operatorright rows for a grouped operator clear the old-style
                            ' flag, and K_Set_Buttn is reused below to decide what FIELDVALUE3
                            ' holds.
                            If K_Set_Buttn > 0 Then
                                JK_ModUserRightGlobalfunction.ShowOldStyleMenu = False
                            End If
                        End If
                        blnShowNewStyleMenu = False : K_No = 0
                        K_Set_Top = 0
                        ' Because blnFirstTime is True here, both branches below set K_Set_Top to
                        ' 2 without showing the popup, so the new design is taken.
                        Dim blnFirstTime As Boolean = True
                        RememberNewDesign()
                        'parameter2 row VERIFIEDMENURIGHT keeps the menu style choice
                        Dim K_recMenuRight As ADODB.Recordset
                        Dim K_RecCount As Integer
                        K_RecCount = 0
                        K_Set_Top = 0
                        Dim K_MSGBOX_TEXT As String, K_MSGBOX_TITLE As String, K_MSGBOX_BTN1 As String, K_MSGBOX_BTN2 As String
                        K_recMenuRight = New ADODB.Recordset
                        K_recMenuRight = New ADODB.Recordset
                        ' The recordset is opened with a static cursor and lock type 2 so that
                        ' AddNew and UpdateBatch can write the row.
                        K_recMenuRight.Open("select * from parameter2 where UCASE(FieldName1)='VERIFIEDMENURIGHT'", pms.G_Con, 3, 2)
                        K_RecCount = K_recMenuRight.RecordCount
                        ' A missing row is created with default values. FIELDVALUE3 becomes "10"
                        ' when operatorright has rows and "1" otherwise when the new design is
                        ' chosen. FiledUsedName becomes "1" only for the old design with no rights
                        ' rows.
                        If K_RecCount = 0 Then
                            K_recMenuRight.AddNew()
                            K_recMenuRight.Fields("FieldName1").Value = "VERIFIEDMENURIGHT"
                            K_recMenuRight.Fields("FiledValue2").Value = "10"
                            K_recMenuRight.Fields("FIELDVALUE3").Value = "0"
                            K_recMenuRight.Fields("FiledUsedName").Value = "0"
                            If blnFirstTime Then
                                K_Set_Top = 2
                            Else
                                K_Return_Gr = PmsUtl.AS_enmPopUpOption.OptionNew
                                K_MSGBOX_TEXT = "PMS"
                                K_MSGBOX_TITLE = "PMS Style"
                                K_MSGBOX_BTN1 = "&Old Design"
                                K_MSGBOX_BTN2 = "&New Design"
                                ' A popup result of 2 means new design and 1 means old design; any
                                ' other value leads to the restart below.
                                K_Set_Top = PmsUtl.AS_LoadPopUp_081011(K_Return_Gr, K_MSGBOX_TEXT, K_MSGBOX_TITLE, K_MSGBOX_BTN1, K_MSGBOX_BTN2, True, True, 1, True, 0)
                            End If
                            If K_Set_Top = 2 Then
                                If Not blnFirstTime Then
                                    RememberNewDesign()
                                End If
                                If K_Set_Buttn > 0 Then
                                    K_recMenuRight.Fields("FIELDVALUE3").Value = "10"
                                Else
                                    K_recMenuRight.Fields("FIELDVALUE3").Value = "1"
                                End If
                            Else
                                'old style chosen while no access level is set
                                If K_Set_Buttn <= 0 Then K_recMenuRight.Fields("FiledUsedName").Value = "1"
                            End If
                            ' Writes the added row, including whichever FIELDVALUE3 or
                            ' FiledUsedName value was set above.
                            K_recMenuRight.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                        Else
                            If blnFirstTime Then
                                K_Set_Top = 2
                            Else
                                K_Return_Gr = PmsUtl.AS_enmPopUpOption.OptionNew
                                K_MSGBOX_TITLE = "PMS"
                                K_MSGBOX_TEXT = "PMS Style"
                                K_MSGBOX_BTN1 = "&Old Design"
                                K_MSGBOX_BTN2 = "&New Design"
                                K_Set_Top = PmsUtl.AS_LoadPopUp_081011(K_Return_Gr, K_MSGBOX_TITLE, K_MSGBOX_TEXT, K_MSGBOX_BTN1, K_MSGBOX_BTN2, True, True, 1, True, 0)

                                If K_Set_Top = 2 Then
                                    RememberNewDesign()
                                    If K_Set_Buttn > 0 Then
                                        K_recMenuRight.Fields("FIELDVALUE3").Value = 10
                                    Else
                                        ' For example, a stored "1" becomes "2", and a non-numeric
                                        ' value counts as 0 and becomes "1".
                                        K_recMenuRight.Fields("FIELDVALUE3").Value = CStr(Val(K_recMenuRight.Fields("FIELDVALUE3").Value) + 1)  'adding to as user can set new style from options form 
                                    End If
                                    K_recMenuRight.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                                End If
                            End If
                        End If
                        K_recMenuRight.Close()

                        ' Only the new design refreshes the old rights from the login form and
                        ' checks the menu list on the new MDI form. The old design just creates
                        ' its form, and any other answer restarts the application instead of
                        ' showing a form.
                        If K_Set_Top = 2 Then 'New Style
                            JK_ModUserRightGlobalfunction.ShowOldStyleMenu = False
                            K_Frm_Disp = New MDIFormNew
                            ' Both designs give their form the same Name, so the name is the same
                            ' whichever design is chosen.
                            K_Frm_Disp.Name = "MDIForm1"
                            JK_ModUserRightGlobalfunction.RefreshOldRights(K_frm_log)
                            JK_ModUserRightGlobalfunction.VerifyListOfMenuOnMDI(K_Frm_Disp)
                        ElseIf K_Set_Top = 1 Then 'Old Style
                            K_Frm_Disp = New MDIFormOld
                            K_Frm_Disp.Name = "MDIForm1"
                        Else 'No answer, restart
                            common.StartPmsApplicationRestart(False, "--pms-restart=1", False)
                            Exit Function
                        End If
                        ' The form is stored in pms.MDIForm1 before it is shown, so code run
                        ' during Show or Focus can reach it there.
                        pms.MDIForm1 = K_Frm_Disp
                        K_Frm_Disp.Show()
                        If Val(K_frm_log.Tag) = 1 Then K_frm_log.Tag = 0 'For future use
                        K_Frm_Disp.Focus()
                        ' K_Frm_Disp is typed Object, so Timer8 is found by late binding at run
                        ' time on whichever form class was created.
                        K_Frm_Disp.Timer8.Enabled = True

                    Else
                        K_Login_Accept = "PWD"
                        Exit Function
                    End If
                End If
            End If
            ' Reached after a successful login, after the style branch has shown the form.
            cm.Dispose() : cn.Dispose()
            K_No = 0 : K_Wshnet = Nothing : K_Wcnm = Nothing : cn = Nothing : cm = Nothing : cmd = Nothing : dr = Nothing
            K_Sql1 = Nothing : K_blnRunQry = Nothing : k_Excstr = Nothing : K_version = Nothing
            K_blnHasRows1 = False : K_blnVrs11 = False : K_blnVrs111 = False : K_Sql2 = Nothing : drrChk = Nothing : drr = Nothing
        End With
    End Function
    ''' <summary>
    ''' Returns the operator's group name. A group number above 0 is looked up in operatorgroup for
    ''' its groupname, and a null or 0 group gives "admin". An unknown user name returns Nothing and
    ''' leaves oprGroup unchanged.
    ''' </summary>
    Public Function K_Return_Group(ByRef K_Uname As Object) As Object
        'return group no in which the operator of K_uname is combine
        On Error Resume Next
        Dim K_No As Integer, K_Count As Integer, K_Operator_Group_No As Integer
        Dim K_GroupRs, K_OptRigRs As Microsoft.Office.Interop.Access.Dao.Recordset
        ' The cached name short-circuits the table reads, so the K_Uname argument is ignored once
        ' oprGroup is set.
        If oprGroup.Trim <> "" Then
            Return oprGroup
        End If
        K_GroupRs = pms.Db.OpenRecordset("operator", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        K_OptRigRs = pms.Db.OpenRecordset("operatorgroup", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        K_OptRigRs.Index = "operatorgroup1"
        K_GroupRs.Index = "username"
        K_GroupRs.Seek("=", K_Uname)
        If Not K_GroupRs.NoMatch Then
            K_Operator_Group_No = CInt(IIf(IsDBNull(K_GroupRs.Fields("group").Value), 0, K_GroupRs.Fields("group").Value))
            If K_Operator_Group_No > 0 Then
                ' The seek uses the raw group field value on the operatorgroup1 index, the same
                ' index K_Group_Menu_Search uses to find a group by number.
                K_OptRigRs.Seek("=", K_GroupRs.Fields("group").Value)
                K_Return_Group = K_OptRigRs.Fields("groupname").Value
                oprGroup = K_OptRigRs.Fields("groupname").Value
            Else
                K_Return_Group = "admin"
                oprGroup = "admin"
            End If
        End If
        K_GroupRs = Nothing : K_OptRigRs = Nothing : K_No = Nothing : K_Count = Nothing : K_Operator_Group_No = Nothing
    End Function
    ''' <summary>
    ''' Unlike K_Return_Group, this returns the group number itself, 0 for a null or zero group, and
    ''' Nothing for an unknown user name, and it keeps no cache.
    ''' </summary>
    Public Function jk_Return_Group(ByRef K_Uname As Object) As Object
        'return group no in which the operator of K_uname is combine
        On Error Resume Next
        Dim K_No As Integer, K_Count As Integer, K_Operator_Group_No As Integer
        Dim K_GroupRs, K_OptRigRs As Microsoft.Office.Interop.Access.Dao.Recordset
        K_GroupRs = pms.Db.OpenRecordset("operator", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        K_OptRigRs = pms.Db.OpenRecordset("operatorgroup", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        K_OptRigRs.Index = "operatorgroup1"
        K_GroupRs.Index = "username"
        K_GroupRs.Seek("=", K_Uname)
        If Not K_GroupRs.NoMatch Then
            K_Operator_Group_No = CInt(IIf(IsDBNull(K_GroupRs.Fields("group").Value), 0, K_GroupRs.Fields("group").Value))
            If K_Operator_Group_No > 0 Then
                jk_Return_Group = K_GroupRs.Fields("group").Value
            Else
                jk_Return_Group = 0
            End If
        End If
        K_GroupRs = Nothing : K_OptRigRs = Nothing : K_No = Nothing : K_Count = Nothing : K_Operator_Group_No = Nothing
    End Function
    ''' <summary>
    ''' Searches the items of menu handle hnd by position, where 1024 is the Win32 MF_BYPOSITION
    ''' flag, and compares their text ignoring case. On a match it replaces hnd with that item's
    ''' submenu handle and returns "index,1", so repeated calls walk down a menu path; with no match
    ''' it returns Nothing and leaves hnd unchanged.
    ''' </summary>
    Public Function MenuFind2(ByRef hnd As Object, ByRef mnu As Object) As Object
        'finds the position of the menu item mnu in menu hnd and sets hnd to its sub menu
        On Error Resume Next
        Dim K_No As Integer, K_Count As Integer
        Dim K_Name As String = String.Empty
        Dim K_nameSize As Integer, K_MenuSize As Integer
        Dim K_Buffer As String = String.Empty
        K_MenuSize = PmsUtl.GetMenuItemCount(hnd)
        K_Buffer = Space(255)
        If K_MenuSize > 0 Then
            For K_No = 0 To K_MenuSize - 1
                Dim ret As Integer
                K_nameSize = PmsUtl.GetMenuString(hnd, K_No, K_Buffer, 255, 1024)
                ' GetMenuString returns the number of characters copied, so only that many are
                ' taken from the 255-space buffer before trimming.
                K_Name = Trim(Mid(K_Buffer, 1, K_nameSize))
                If mnu.ToString.ToUpper = K_Name.ToUpper Then
                    ret = PmsUtl.GetSubMenu(hnd, K_No)
                    hnd = ret
                    MenuFind2 = K_No & ",1"
                    Exit For
                End If
            Next
        End If
        K_No = 0 : K_Count = 0 : K_Name = Nothing : K_nameSize = 0 : K_MenuSize = 0 : K_Buffer = Nothing
    End Function
    ''' <summary>
    ''' Scans from the end for the last space; for example "File Open Recent" gives "File Open", and
    ''' a string with no space gives an empty string.
    ''' </summary>
    Public Function FindStrK(ByRef st As String) As String
        'find the part of string before the last blank
        On Error Resume Next
        Dim str As String = String.Empty
        Dim i, k As Integer
        k = st.Length
        For i = k To 1 Step -1
            If Mid(st, i, 1) = " " Then
                str = Mid(st, 1, i - 1)
                Exit For
            End If
        Next
        FindStrK = str
        str = vbNullString : i = 0 : k = 0
    End Function
    ''' <summary>
    ''' Returns the text before the first backslash; for example "Accounts\Ledger" gives "Accounts",
    ''' and a string with no backslash gives an empty string.
    ''' </summary>
    Public Function Find_Form_name(ByRef tar As String) As String
        On Error Resume Next
        Dim s_n As String = String.Empty
        Dim i, j As Integer
        j = tar.Length
        For i = 1 To j
            If Mid(tar, i, 1) = "\" Then
                s_n = Mid(tar, 1, i - 1)
                Exit For
            End If
        Next i
        Find_Form_name = s_n
        s_n = vbNullString : i = 0 : j = 0

    End Function
    ''' <summary>
    ''' PmsUtl.C_M_List maps an upper-cased form name to a Collection of menu keys. The first key
    ''' that matches K_No, ignoring case, is removed, and then the collection is stored again under
    ''' the same form name.
    ''' </summary>
    Public Sub K_Delete_From_Menu_Collection(ByRef K_No As Object, ByRef K_Fname As Object)
        On Error Resume Next
        Dim K_Temp_col As Collection, oset As Integer, K_Count As Integer
        K_Temp_col = PmsUtl.C_M_List.Item(K_Fname.ToString.ToUpper)
        K_Count = K_Temp_col.Count
        For oset = 1 To K_Count
            If K_No.ToString.ToUpper = K_Temp_col.Item(oset).ToString.ToUpper Then
                ' Exit For follows the removal because the later indexes shift down and K_Count no
                ' longer matches the collection size.
                K_Temp_col.Remove(oset)
                ' The entry is removed and added again under the same key; a Collection Add
                ' without a position places the re-added entry last in C_M_List.
                PmsUtl.C_M_List.Remove(K_Fname.ToString.ToUpper)
                PmsUtl.C_M_List.Add(K_Temp_col, K_Fname.ToString.ToUpper)
                Exit For
            End If
        Next oset
        K_Temp_col = Nothing : oset = 0 : K_Count = 0
    End Sub
End Module
