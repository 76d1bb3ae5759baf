''' <summary>
''' Maintains the BMRSteps table of numbered step names through a form that holds the serial number
''' in Text1, the name in Text2, the action button Command2 and the grid dgF2. GetBMRStepsno loads
''' the name for a serial number and labels Command2 Accept or Modify. AcceptBMRStepsno validates
''' the input, rejects a name held by another serial number, then inserts or updates the row. If the
''' button read Accept, it then puts the value from SK_NewMultiIntSNo into Text1. DeleteBMRStepsno
''' removes a step only when no BMRdetail row uses it and the user confirms. Each routine opens and
''' closes its own connection with PmsConMfg.
''' </summary>
Module SK_ModStepmaster
    ''' <summary>
    ''' Checks run in order: empty serial, serial "0", empty name, then duplicate name. Only the
    ''' exact text "0" is rejected, so "00" passes. With On Error Resume Next, a failing statement
    ''' is skipped and the routine carries on.
    ''' </summary>
    Public Sub AcceptBMRStepsno(FRM)
        On Error Resume Next
        Dim ADORS As ADODB.Recordset
        Dim ch As String
        Dim ADOXCN As ADODB.Connection

        Dim pass As String
        pass = String.Empty
        ADORS = New ADODB.Recordset
        If FRM.Text1.Text = "" Then
            MsgBox("Please Enter Serial No. ???", MsgBoxStyle.Exclamation)
            FRM.Text1.Focus()
            Exit Sub
        End If
        If FRM.Text1.Text = "0" Then
            MsgBox("Serial No. Cannot be Zero ???", MsgBoxStyle.Exclamation)
            FRM.Text1.Focus()
            Exit Sub
        End If

        If FRM.Text2.Text = "" Then
            MsgBox("Please Enter Name ???", MsgBoxStyle.Exclamation)
            FRM.Text2.Focus()
            Exit Sub
        End If
        If DuplicateBMRSteps(FRM) = True Then
            MsgBox("Duplicate Name Not Allowed ???", MsgBoxStyle.Exclamation)
            FRM.Text2.Focus()
            Exit Sub
        End If
        ADORS = New ADODB.Recordset
        ADOXCN = New ADODB.Connection
        ADOXCN.Open(PmsConMfg)
        ' The stored Sno goes through Val, so a stored value with leading zeros or spaces can
        ' still match the typed number.
        pass = "Select Sno , Sname from BMRSteps Where Val(Sno) = ?"
        Dim CmdSel As New ADODB.Command
        CmdSel.ActiveConnection = ADOXCN
        CmdSel.CommandText = pass
        CmdSel.Parameters.Append(CmdSel.CreateParameter("Sno", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, LTrim(RTrim((FRM.Text1.Text)))))
        ADORS.Open(CmdSel, , ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
        ' A count of zero means the serial number is new and a row is appended. Otherwise the
        ' first matching row is edited in place and its Sno is left unchanged.
        ch = ADORS.RecordCount
        If ch = 0 Then
            ADORS.AddNew()
        End If
        If ch = 0 Then
            ADORS.Fields(0).Value = LTrim(RTrim((FRM.Text1.Text)))
        End If
        ' A name of only spaces passes the empty check above but trims to "" here. A new row then
        ' gets only its Sno.
        If LTrim(RTrim((FRM.Text2.Text))) <> "" Then
            ADORS.Fields(1).Value = LTrim(RTrim((FRM.Text2.Text)))
        End If

        If ch = 0 Then
            ADORS.Update()
        Else
            ADORS.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
        End If

        If ch = 0 Then
            ADORS.Update()
        Else
            ADORS.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
        End If
        ADORS.Close()
        ' Command2 reads Accept only when GetBMRStepsno found no named row. This is checked before
        ' ADOXCN closes because SK_NewMultiIntSNo is given that connection.
        If FRM.Command2.text = "&Accept" Then
            FRM.Text1.Text = SK_NewMultiIntSNo("Sno", "BMRSteps", ADOXCN, Nothing, "")
        End If
        ADOXCN.Close()
        FRM.Text1.Focus()

    End Sub
    ''' <summary>
    ''' Returns True only when a row with the trimmed name exists and its Sno differs numerically
    ''' from Text1. Example: "Mixing" stored under 3 gives False for Text1 "3", which is editing the
    ''' same row, and True for Text1 "4". Only the first matching row is compared.
    ''' </summary>
    Public Function DuplicateBMRSteps(FRM) As Boolean
        On Error Resume Next
        Dim ADORS As ADODB.Recordset
        Dim sno As Integer
        Dim ADOXCN As ADODB.Connection
        Dim cn As Integer
        Dim pass As String
        ADORS = New ADODB.Recordset
        pass = String.Empty
        DuplicateBMRSteps = False
        ADORS = New ADODB.Recordset
        ADOXCN = New ADODB.Connection
        ADOXCN.Open(PmsConMfg)
        pass = "Select Sno , Sname from BMRSteps Where Sname = ?"
        Dim CmdSel As New ADODB.Command
        CmdSel.ActiveConnection = ADOXCN
        CmdSel.CommandText = pass
        CmdSel.Parameters.Append(CmdSel.CreateParameter("Sname", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, LTrim(RTrim((FRM.Text2.Text)))))
        ADORS.Open(CmdSel, , ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
        ' If the open fails, errors are skipped and cn stays 0, so the function returns False.
        cn = ADORS.RecordCount
        If cn > 0 Then
            sno = ADORS.Fields(0).Value
            If Val(sno) <> Val(FRM.Text1.Text) Then
                DuplicateBMRSteps = True
            End If
        End If
        ADORS.Close()
        ADOXCN.Close()
    End Function

    Public Sub DeleteBMRStepsno(FRM)
        On Error Resume Next
        Dim ADORS As ADODB.Recordset
        Dim SQLstring As String
        Dim DeletedNo As Integer
        Dim cn As Integer
        Dim ADOXCN As ADODB.Connection
        Dim RtnStr As Boolean
        ADORS = New ADODB.Recordset
        ' The BMRdetail usage check comes before the confirmation, so a step still in use never
        ' reaches the prompt.
        RtnStr = Sk_BMRStepnoDelPermission(FRM.Text1.Text)
        If RtnStr = True Then
            SQLstring = MsgBox("Delete  !!!" & Chr(13) & _
                     "Are you Sure ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo)
            If SQLstring = vbYes Then
                ADORS = New ADODB.Recordset
                ADOXCN = New ADODB.Connection
                ADOXCN.Open(PmsConMfg)
                Dim CmdSel As New ADODB.Command
                CmdSel.ActiveConnection = ADOXCN
                CmdSel.CommandText = "Select Sno , Sname from BMRSteps Where Val(Sno) = ?"
                CmdSel.Parameters.Append(CmdSel.CreateParameter("Sno", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, LTrim(RTrim((FRM.Text1.Text)))))
                ADORS.Open(CmdSel, , ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                cn = ADORS.RecordCount
                ' Only the first row whose Sno matches numerically is deleted.
                If cn > 0 Then
                    ADORS.Delete(ADODB.AffectEnum.adAffectCurrent)
                End If
                ADORS.Close()
                ADOXCN.Close()
                ' Passing the text through an Integer normalises it. For example, "05" is written
                ' back as "5".
                DeletedNo = FRM.Text1.Text
                FRM.Text1.Text = ""
                FRM.Text1.Text = DeletedNo
                FRM.Text1.Focus()
            End If
        Else
            MsgBox("Please First Delete Protocol BMR Detail Using This Step ???", MsgBoxStyle.Information)
        End If
    End Sub

    ''' <summary>
    ''' Text2 and Command2 are reset before the lookup, so a serial number with no row leaves an
    ''' empty name and the Accept caption.
    ''' </summary>
    Public Sub GetBMRStepsno(FRM)
        On Error Resume Next
        FRM.Text2.Text = ""
        FRM.Check1.text = 0
        FRM.Command2.text = "&Accept"
        Dim SrNo As Integer
        Dim ADORS As ADODB.Recordset
        ADORS = New ADODB.Recordset
        Dim ADOXCN As ADODB.Connection
        ADOXCN = New ADODB.Connection
        ADOXCN.Open(PmsConMfg)
        Dim CmdSel As New ADODB.Command
        CmdSel.ActiveConnection = ADOXCN
        CmdSel.CommandText = "Select [Sno] , [Sname] from BMRSteps Where Val([Sno]) = ?"
        CmdSel.Parameters.Append(CmdSel.CreateParameter("Sno", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, LTrim(RTrim((FRM.Text1.Text)))))
        ADORS.Open(CmdSel, , ADODB.CursorTypeEnum.adOpenStatic)
        SrNo = ADORS.RecordCount
        If SrNo > 0 Then
            ' A row whose name is empty is treated like a missing row and keeps Accept, so saving
            ' it runs the new-entry path.
            If ADORS.Fields(1).Value <> "" Then
                FRM.Text2.Text = ADORS.Fields(1).Value
                FRM.Command2.text = "&Modify"
            Else
                FRM.Command2.text = "&Accept"
            End If
        End If
        ADORS.Close()
        ADOXCN.Close()
    End Sub

    ''' <summary>
    ''' Appends one dgF2 row per BMRSteps record to whatever the grid already holds. A null Sno
    ''' shows as 0 and a null name as blank. Unlike the other routines, this one has no error
    ''' handler.
    ''' </summary>
    Public Sub ShowBMRStepsnogrid(FRM)
        Dim Rs_Grid1 As ADODB.Recordset
        Dim RecCntGrid1 As Integer
        Rs_Grid1 = New ADODB.Recordset
        Dim ADOXCN As ADODB.Connection
        ADOXCN = New ADODB.Connection
        ADOXCN.Open(PmsConMfg)
        Dim StrSql As String
        StrSql = String.Empty
        StrSql = "Select Sno , Sname from BMRSteps"
        Rs_Grid1.Open(StrSql, ADOXCN, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
        RecCntGrid1 = Rs_Grid1.RecordCount
        Dim Colcounter As Integer
        If RecCntGrid1 > 0 Then
            Do While Rs_Grid1.EOF = False
                FRM.dgF2.Rows.Add()
                ' The row just added is the last one, at RowCount minus 1.
                Colcounter = FRM.dgF2.RowCount - 1
                If IsDBNull((Rs_Grid1.Fields("Sno").Value)) = False Then
                    FRM.dgF2(0, Colcounter).Value = Rs_Grid1.Fields("Sno").Value
                Else
                    FRM.dgF2(0, Colcounter).Value = 0
                End If
                If IsDBNull((Rs_Grid1.Fields("Sname").Value)) = False Then
                    FRM.dgF2(1, Colcounter).Value = Rs_Grid1.Fields("Sname").Value
                Else
                    FRM.dgF2(1, Colcounter).Value = ""
                End If
                Rs_Grid1.MoveNext()
                If Rs_Grid1.EOF = True Then
                    Exit Do
                Else
                    Colcounter = 0
                End If
            Loop
        End If
        If Not Rs_Grid1 Is Nothing Then Rs_Grid1.Close()
        ADOXCN.Close()
    End Sub
    ''' <summary>
    ''' Returns True when no BMRdetail row has a Stepno whose numeric value equals P_Sno. The result
    ''' is set to True before the count runs, and any positive count turns it False.
    ''' </summary>
    Public Function Sk_BMRStepnoDelPermission(ByRef P_Sno) As Boolean

        On Error Resume Next
        Dim Strsql As String
        Dim Conn As OleDb.OleDbConnection
        Conn = New OleDb.OleDbConnection(PmsConMfg)
        Conn.Open()
        Strsql = "Select COUNT(*) From BMRdetail Where Val(Stepno) = ?"
        ' The count runs on the G_OleCon connection, with P_Sno passed as text.
        Dim CMDSno As New OleDb.OleDbCommand(Strsql, G_OleCon)
        CMDSno.Parameters.AddWithValue("Stepno", CStr(P_Sno))
        Dim cntScalar As Integer
        Sk_BMRStepnoDelPermission = True
        cntScalar = CMDSno.ExecuteScalar
        If cntScalar > 0 Then
            Sk_BMRStepnoDelPermission = False
        End If
        CMDSno.Dispose()
        Conn.Close()
    End Function
End Module
