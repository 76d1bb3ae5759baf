' Handles operator sign-in and prepares the login screen, both against tables in the shared
' `pms.Db` DAO database. `K_GroupLogin_Accept` checks a typed user name and password against the
' operator table, records the operator in `pms.LoginOperator`, then swaps the login form for the
' display form. `OperatorAddStart` finds the machine name and looks it up in the config table to
' pick an operator. It writes that operator's name into `frmLogin` and moves focus to the password
' box. When the operator table is empty, it first adds five operator rows.
Imports Microsoft.Office.Interop.Access.Dao


Partial Module PmsUtl

    ''' <summary>
    ''' Returns "INVALID" when the name has no match or the name or password check fails, and the
    ''' stored operator name otherwise. When the operator table has no rows, nothing is assigned, so
    ''' the result is Nothing and the forms are left as they are.
    ''' </summary>
    Public Function K_GroupLogin_Accept(ByRef K_frm_log As System.Windows.Forms.Form, ByRef K_Frm_Disp As Object, ByRef K_Uname As String, ByRef K_Pwd As String) As String

        ' Any failing statement is skipped and the next one runs, so an error anywhere can end the
        ' function with no result assigned.
        On Error Resume Next

        Dim K_comappt As String = String.Empty
        Dim K_Matched As Boolean = False
        Dim K_Operatortb As Recordset
        Dim K_sysConfigtb As Recordset

        K_comappt = ""

        ' Table-type recordsets are needed because DAO `Seek` only works on a dbOpenTable
        ' recordset once its `Index` property is set.
        K_Operatortb = pms.Db.OpenRecordset("operator", RecordsetTypeEnum.dbOpenTable)
        K_sysConfigtb = pms.Db.OpenRecordset("operatorright", RecordsetTypeEnum.dbOpenTable)

        With K_Operatortb
            .Index = "UserName"
            If .RecordCount > 0 Then
                .MoveFirst()
                ' `MoveFirst` comes before `Seek`, and `NoMatch` is read straight after it to tell
                ' whether the index found the name.
                .Seek("=", K_Uname)
                If .NoMatch = True Then
                    K_GroupLogin_Accept = "INVALID"
                    Exit Function
                Else
                    K_Matched = False
                    ' The index hit is checked again here. User names are compared after `LTrim`
                    ' and `UCase`, so a stored " admin" matches a typed "Admin". The password is
                    ' compared as stored, with no trimming or case change.
                    K_Matched = (UCase(LTrim(.Fields("Username").Value)) = UCase(LTrim(K_Uname)) And .Fields("password").Value = K_Pwd)
                    If K_Matched = True Then
                        ' The administrator always gets the fixed upper-case name. Example: a
                        ' stored "Administrator" yields `LoginOperator` "ADMINISTRATOR", while a
                        ' stored "Entry" is kept as "Entry".
                        If UCase(.Fields("username").Value) = "ADMINISTRATOR" Then
                            pms.LoginOperator = "ADMINISTRATOR"
                            If Not IsDBNull(.Fields("sno").Value) Then
                                K_comappt = .Fields("sno").Value
                            Else
                                K_comappt = ""
                            End If
                            K_GroupLogin_Accept = pms.LoginOperator

                            ' The login form is closed before the display form is shown.
                            ' `K_Frm_Disp` is typed Object, so `Show` and `Focus` are resolved at
                            ' run time.
                            K_frm_log.Close()
                            K_Frm_Disp.Show()
                            K_Frm_Disp.Focus()
                        Else
                            If Not IsDBNull(.Fields("username").Value) Then
                                pms.LoginOperator = .Fields("username").Value
                            Else
                                pms.LoginOperator = ""
                            End If
                            If Not IsDBNull(.Fields("sno").Value) Then
                                K_comappt = .Fields("sno").Value
                            Else
                                K_comappt = ""
                            End If
                            K_GroupLogin_Accept = pms.LoginOperator

                            K_frm_log.Close()
                            K_Frm_Disp.Show()
                            K_Frm_Disp.Focus()
                        End If
                    Else
                        K_GroupLogin_Accept = "INVALID"
                        Exit Function
                    End If
                End If
            End If
        End With

        ' These lines are reached only after a successful login or when the operator table is
        ' empty, because the "INVALID" paths exit earlier.
        K_Operatortb = Nothing
        K_comappt = Nothing
        K_sysConfigtb = Nothing
    End Function


#Region " OperatorAddStart Method "

    ''' <summary>
    ''' Picks a default user for `frmLogin`. It uses the config row for this computer if one exists,
    ''' otherwise the first config row. If the operator table is empty, it first adds default
    ''' operators.
    ''' </summary>
    Public Sub OperatorAddStart()

        'declaration
        Dim Win_Network As IWshRuntimeLibrary.WshNetwork
        Dim K_OperatorTb As Recordset
        Dim K_SysConfig As Recordset
        Dim K_Compname As String = String.Empty
        On Error Resume Next

        'get computer name of the login 
        '-----------------------------
        K_Compname = ""
        ' The computer name comes from the Windows Script Host network object. It is the key used
        ' to seek the config table's "sysName" index.
        Win_Network = New IWshRuntimeLibrary.WshNetwork
        K_Compname = Win_Network.ComputerName

        'open tables
        '------------
        K_OperatorTb = pms.Db.OpenRecordset("operator", RecordsetTypeEnum.dbOpenTable)
        K_SysConfig = pms.Db.OpenRecordset("config", RecordsetTypeEnum.dbOpenTable)

        With K_OperatorTb

            ' The first lookup needs both tables to hold rows. The config row's "user" value is
            ' then used as an "sno" key into the operator table.
            If K_OperatorTb.RecordCount > 0 Then
                If K_SysConfig.RecordCount > 0 Then
                    K_SysConfig.Index = "sysName"
                    K_SysConfig.MoveFirst()
                    K_SysConfig.Seek("=", K_Compname)
                    If K_SysConfig.NoMatch = False Then
                        'operator table checking for the user set for this computer
                        K_OperatorTb.Index = "sno"
                        K_OperatorTb.Seek("=", K_SysConfig.Fields("user").Value)
                        If K_OperatorTb.NoMatch = False Then

                            If Not IsDBNull(K_OperatorTb.Fields("username").Value) Then
                                frmLogin.UsernameTextBox.Text = K_OperatorTb.Fields("username").Value
                            Else
                                frmLogin.UsernameTextBox.Text = ""
                            End If

                            ' Focus goes to the password box because the user name is already
                            ' filled in.
                            frmLogin.PasswordTextBox.Focus()
                            Exit Sub
                        End If
                    End If
                End If
            End If

            ' This fallback runs when this computer has no config row. Example: the machine is not
            ' listed and the first config row has user 2, so operator sno 2's name is shown.
            If K_SysConfig.RecordCount > 0 Then K_SysConfig.MoveFirst()

            If K_OperatorTb.RecordCount > 0 Then
                K_OperatorTb.Index = "sno"
                K_OperatorTb.Seek("=", K_SysConfig.Fields("user").Value)
                ' If no operator has that sno, the method ends with the login form left unchanged.
                If K_OperatorTb.NoMatch = False Then


                    If Not IsDBNull(K_OperatorTb.Fields("username").Value) Then
                        frmLogin.UsernameTextBox.Text = K_OperatorTb.Fields("username").Value
                    Else
                        frmLogin.UsernameTextBox.Text = ""
                    End If

                    frmLogin.PasswordTextBox.Focus()
                    Exit Sub
                End If
            Else
                K_OperatorTb.AddNew()
                K_OperatorTb.Fields("Sno").Value = 1
                K_OperatorTb.Fields("Date").Value = Date.Now
                K_OperatorTb.Fields("Username").Value = "Entry"
                K_OperatorTb.Fields("password").Value = K_SysConfig.Fields("up1").Value
                K_OperatorTb.Fields("group").Value = 3
                ' Each `AddNew` must be matched by an `Update` before the next `AddNew`; otherwise
                ' the pending row is discarded.
                K_OperatorTb.Update()

                K_OperatorTb.AddNew()
                K_OperatorTb.Fields("Sno").Value = 2
                K_OperatorTb.Fields("Date").Value = Date.Now
                K_OperatorTb.Fields("Username").Value = "Account"
                K_OperatorTb.Fields("password").Value = K_SysConfig.Fields("up2").Value
                K_OperatorTb.Fields("group").Value = 2
                K_OperatorTb.Update()

                K_OperatorTb.AddNew()
                K_OperatorTb.Fields("Sno").Value = 3
                K_OperatorTb.Fields("Date").Value = Date.Now
                K_OperatorTb.Fields("Username").Value = "Administrator"
                K_OperatorTb.Fields("password").Value = K_SysConfig.Fields("up3").Value
                K_OperatorTb.Fields("group").Value = 1
                K_OperatorTb.Update()

                K_OperatorTb.AddNew()
                K_OperatorTb.Fields("Sno").Value = 4
                K_OperatorTb.Fields("Date").Value = Date.Now
                K_OperatorTb.Fields("Username").Value = "Final"
                K_OperatorTb.Fields("password").Value = K_SysConfig.Fields("up4").Value
                K_OperatorTb.Fields("group").Value = 0
                K_OperatorTb.Update()

                K_OperatorTb.AddNew()
                K_OperatorTb.Fields("Sno").Value = 5
                K_OperatorTb.Fields("Date").Value = Date.Now
                K_OperatorTb.Fields("Username").Value = "Programmer"
                K_OperatorTb.Fields("password").Value = K_SysConfig.Fields("up5").Value
                K_OperatorTb.Fields("group").Value = 0
                K_OperatorTb.Update()

                ' The newly added rows are searched by the config row's "user" value, so the
                ' default name appears only when that value is between 1 and 5.
                K_OperatorTb.Index = "sno"
                K_OperatorTb.Seek("=", K_SysConfig.Fields("user").Value)
                If K_OperatorTb.NoMatch = False Then
                    If Not IsDBNull(K_OperatorTb.Fields("username").Value) Then
                        frmLogin.UsernameTextBox.Text = K_OperatorTb.Fields("username").Value
                    Else
                        frmLogin.UsernameTextBox.Text = ""
                    End If

                    frmLogin.PasswordTextBox.Focus()
                End If

                K_OperatorTb.Index = "sno"
                K_OperatorTb.Seek("=", K_SysConfig.Fields("user").Value)
                If K_OperatorTb.NoMatch = False Then
                    If Not IsDBNull(K_OperatorTb.Fields("username").Value) Then
                        frmLogin.UsernameTextBox.Text = K_OperatorTb.Fields("username").Value
                    Else
                        frmLogin.UsernameTextBox.Text = ""
                    End If

                    frmLogin.PasswordTextBox.Focus()
                End If

                'clean the memory location of the pointer of all the tables 
                '-----------------------------------------------------------
                K_OperatorTb = Nothing
                ' The references are released only on the path that seeds the table; the other
                ' paths return or end without reaching these lines.
                K_SysConfig = Nothing
                Win_Network = Nothing
                K_Compname = Nothing

            End If

        End With

    End Sub

#End Region

End Module
