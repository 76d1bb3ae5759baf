' Maintains a four-level hierarchy stored in the dsm, rsm, asm and msr tables, where each child
' row holds its parent's number, and mirrors it in TreeView1 of SK_FrmDRAMSR. Tree node keys are a
' level letter (D, R, A or M) followed by the record number. SK_GetDRASMMSR builds the whole tree,
' and the SK_Get…no routines load one record into the form boxes and set the Accept or Modify
' caption that the SK_AcceptNew… routines later branch on. Accepting at a lower level revalidates
' and saves every level above it first, parents before children, and adds tree nodes in the same
' order. The save routines can create or update a linked Party row through the party functions and
' store the code they return as pcode; every routine shares G_Con and runs under On Error Resume
' Next.
Imports ADODB

Module SK_ModDSMRSMASM
    ''' <summary>
    ''' Rebuilds the whole tree from one four-way inner join sorted by names, so a DSM, RSM or ASM
    ''' without a complete chain down to an MSR does not appear. Rows are read in order, and a node
    ''' is added at a level only when that level's name differs from the previous row's. This works
    ''' because the sort keeps equal names together.
    ''' </summary>
    Public Sub SK_GetDRASMMSR()
        ' With Resume Next, a failing step is skipped and execution goes on with the next
        ' statement, so the tree can end up partly built instead of raising an error. Examples are
        ' a Find that matches no node, or a null name passed to CStr.
        On Error Resume Next
        ' keydasm, Keyrdsm and Keyasmr hold the previous row's DSM, RSM and ASM names. KeyDsm,
        ' keyrsm and KeyASm hold the node key of the current parent at each level.
        Dim KeyMsr As String
        Dim KeyASm As String
        Dim keyrsm As String
        Dim keydasm As String
        Dim Keyasmr As String
        Dim asmn As String
        Dim Keyrdsm As String
        Dim RsmN As String
        Dim KeyDsm As String
        Dim dsmn As String
        Dim Cnt As Integer
        Dim myRs As Adodb.Recordset
        Dim NodeTxt As TreeNode
        Dim sql As String

        With SK_FrmDRAMSR
            ' The four joining-date boxes are reset to today's date in dd/MM/yyyy form whenever
            ' the tree is rebuilt, so today is the default date for a new entry.
            .MaskEdBox2.Text = Format(Today, "dd/MM/yyyy")
            .MaskEdBox3.Text = Format(Today, "dd/MM/yyyy")
            .MaskEdBox4.Text = Format(Today, "dd/MM/yyyy")
            .MaskEdBox5.Text = Format(Today, "dd/MM/yyyy")

            .TreeView1.Nodes.Clear()
            myRs = New Adodb.Recordset
            sql = "SELECT dsm.dsmname As dsmname , dsm.dsmno As dsmno, rsm.rsmname As rsmname, rsm.rsmno As rsmno, asm.asmname As asmname, asm.asmno As asmno, msr.msrname As msrname, msr.msrno As msrno FROM ((dsm INNER JOIN rsm ON dsm.dsmno = rsm.dsmno) INNER JOIN asm ON rsm.rsmno = asm.rsmno) INNER JOIN msr ON asm.asmno = msr.asmno Order By dsm.dsmname,rsm.rsmname,asm.asmname,msr.msrname"
            ' A static cursor is used so that RecordCount returns the real number of rows rather
            ' than -1.
            myRs.Open(sql, G_Con, Adodb.CursorTypeEnum.adOpenStatic)
            Cnt = myRs.RecordCount
            If Cnt > 0 Then
                While Not myRs.EOF
                    If IsDBNull(myRs.Fields("dsmname").Value) Then
                        dsmn = ""
                    Else
                        dsmn = CStr(myRs.Fields("dsmname").Value)
                    End If

                    ' A change of DSM name starts a new root node and clears the remembered RSM
                    ' and ASM names. Because of that, an RSM with the same name as the last one
                    ' under the previous DSM is still added under the new DSM. Example: rows
                    ' East/North and West/North produce two separate North nodes.
                    If dsmn <> keydasm Then  'Key for Dsm
                        KeyDsm = "D" & myRs.Fields("dsmno").Value
                        ' Keys are the letter plus the number, e.g. dsmno 4 gives D4.
                        ' SK_GetTreeviewNdetail later strips the letter off to recover the number.
                        NodeTxt = .TreeView1.Nodes.Add(KeyDsm, CStr(myRs.Fields("dsmname").Value))
                        NodeTxt.ImageIndex = 1
                        NodeTxt.SelectedImageIndex = 2
                        RsmN = ""
                        Keyrdsm = ""
                        asmn = ""
                        Keyasmr = ""

                    End If

                    ' The name is remembered only after the comparison, so the next row is
                    ' compared against this one.
                    If IsDBNull(myRs.Fields("dsmname").Value) Then
                        keydasm = ""
                    Else
                        keydasm = CStr(myRs.Fields("dsmname").Value)
                    End If

                    If IsDBNull(myRs.Fields("rsmname").Value) Then
                        RsmN = ""
                    Else
                        RsmN = CStr(myRs.Fields("rsmname").Value)
                    End If

                    If RsmN <> Keyrdsm Then  'Key for Rsm
                        keyrsm = "R" & myRs.Fields("rsmno").Value
                        ' Find searches the whole tree (second argument True) for the current DSM
                        ' key and adds the RSM under the first match. KeyDsm still holds the key
                        ' from the last row that started a DSM.
                        NodeTxt = .TreeView1.Nodes.Find(KeyDsm, True)(0).Nodes.Add(keyrsm, CStr(myRs.Fields("rsmname").Value))
                        NodeTxt.ImageIndex = 1
                        NodeTxt.SelectedImageIndex = 2
                        asmn = ""
                        Keyasmr = ""
                    End If

                    If IsDBNull(myRs.Fields("rsmname").Value) Then
                        Keyrdsm = ""
                    Else
                        Keyrdsm = CStr(myRs.Fields("rsmname").Value)
                    End If

                    If IsDBNull(myRs.Fields("asmname").Value) Then  'Key for Asm
                        asmn = ""
                    Else
                        asmn = CStr(myRs.Fields("asmname").Value)
                    End If

                    ' Example: two rows for ASM Alpha with MSRs X and Y give one Alpha node. On
                    ' the second row Alpha equals Keyasmr, so this block is skipped and only Y is
                    ' added under the key still held in KeyASm.
                    If asmn <> Keyasmr Then
                        KeyASm = "A" & myRs.Fields("asmno").Value
                        NodeTxt = .TreeView1.Nodes.Find(keyrsm, True)(0).Nodes.Add(KeyASm, CStr(myRs.Fields("asmname").Value))
                        NodeTxt.ImageIndex = 1
                        NodeTxt.SelectedImageIndex = 2
                    End If

                    If IsDBNull(myRs.Fields("asmname").Value) Then
                        Keyasmr = ""
                    Else
                        Keyasmr = CStr(myRs.Fields("asmname").Value)
                    End If

                    ' Each row adds one MSR leaf, using image 3 for both the normal and the
                    ' selected state, instead of the 1/2 pair used by the upper levels.
                    KeyMsr = "M" & myRs.Fields("msrno").Value  'Key for Msr
                    NodeTxt = .TreeView1.Nodes.Find(KeyASm, True)(0).Nodes.Add(KeyMsr, CStr(myRs.Fields("msrname").Value))
                    NodeTxt.ImageIndex = 3
                    NodeTxt.SelectedImageIndex = 3
                    myRs.MoveNext()
                End While
            End If
            ' The recordset is closed inside the With block. The assignments below only reset
            ' locals and have no effect beyond this call.
            If Not myRs Is Nothing Then myRs.Close()
        End With

        KeyMsr = vbNullString
        KeyASm = vbNullString
        keyrsm = vbNullString
        keydasm = vbNullString
        Keyasmr = vbNullString
        asmn = vbNullString
        Keyrdsm = vbNullString
        RsmN = vbNullString
        KeyDsm = vbNullString
        dsmn = vbNullString
        ' Assigning Nothing to an Integer sets it to 0.
        Cnt = Nothing
        myRs = Nothing
        NodeTxt = Nothing
        sql = vbNullString
    End Sub

    ''' <summary>
    ''' Looks up the DSM whose number is typed in Text1 and fills the name, joining date, party code
    ''' and account box from it. A found row enables Command1 and sets Command2's caption to Modify.
    ''' No row disables Command1 and sets the caption to Accept, and SK_AcceptNewDSMNO reads that
    ''' caption to choose its path.
    ''' </summary>
    Public Sub SK_GetDSMno()

        On Error Resume Next
        Dim Keynm As String
        Dim Cnt As Integer
        Dim myRs As Adodb.Recordset
        Dim sql As String

        With SK_FrmDRAMSR
            ' Dependent boxes are cleared first so values from a previously shown DSM never remain
            ' when the new number has no row. The party code box starts at 0, which the party
            ' functions treat as no code yet.
            .Text2.Text = ""
            .Check3.Checked = False
            .txtpcodepartydsmno.Text = 0
            .ChkpartydsmAc.Checked = False

            myRs = New Adodb.Recordset
            ' Val turns the typed text into a number, so 12ab queries 12 and non-numeric text
            ' queries 0.
            sql = "Select dsmno ,dsmname ,dateofjoin,pcode,accountstatus from dsm where dsmno = (" & Val(.Text1.Text) & ")"

            myRs.Open(sql, G_Con, Adodb.CursorTypeEnum.adOpenStatic)

            Cnt = myRs.RecordCount

            If Cnt > 0 Then
                .Command1.Enabled = True
                .Command2.Text = "Modify"

                ' Field indexes follow the SELECT column order: 1 is dsmname, 2 is dateofjoin and
                ' 3 is pcode.
                If Not IsDBNull(myRs.Fields(1).Value) Then
                    .Text2.Text = myRs.Fields(1).Value
                Else
                    .Text2.Text = ""
                End If

                If Not IsDBNull(myRs.Fields(2).Value) Then
                    ' The stored date is reformatted to dd/MM/yyyy to fit the mask that the save
                    ' and validation code test.
                    .MaskEdBox2.Text = Format(CDate(myRs.Fields(2).Value), "dd/MM/yyyy")
                Else
                    .MaskEdBox2.Text = ""
                End If
                '----------------------------------------------Party----------------------
                If Not IsDBNull(myRs.Fields(3).Value) Then
                    .txtpcodepartydsmno.Text = myRs.Fields(3).Value
                Else
                    .txtpcodepartydsmno.Text = ""
                End If

                ' The account box is only ever set here, never cleared, which is why it was reset
                ' to unchecked above.
                If myRs.Fields("accountstatus").Value = True Then
                    .ChkpartydsmAc.Checked = True
                End If
                ' The node key is rebuilt from the raw box text, so it matches a tree key only
                ' when the number is typed the same way, e.g. 5 and not 05.
                Keynm = "D" & .Text1.Text
                .TreeView1.Nodes(Keynm).Expand()
                .TreeView1.Nodes(Keynm).EnsureVisible()
                .TreeView1.Nodes(Keynm).Checked = True
            Else
                .Command1.Enabled = False
                .Command2.Text = "Accept"


            End If
            If Not myRs Is Nothing Then myRs.Close()
        End With
        Keynm = vbNullString
        Cnt = Nothing
        myRs = Nothing
        sql = vbNullString
    End Sub

    ''' <summary>
    ''' Follows the DSM lookup for an RSM typed in Text4. It also copies the parent dsmno into
    ''' Text1, so the DSM part of the form points at the RSM's owner.
    ''' </summary>
    Public Sub SK_GetRSMno()
        On Error Resume Next
        Dim Keynm As String
        Dim Cnt As Integer
        Dim myRs As Adodb.Recordset
        Dim sql As String

        With SK_FrmDRAMSR
            .Text3.Text = ""
            .Check3.Checked = False
            .txtpcodersmpartyno.Text = 0
            .Chkrsmparty.Checked = False

            myRs = New Adodb.Recordset
            sql = "Select rsmno ,rsmname , dsmno , dateofjoin,pcode,accountstatus from rsm where rsmno = (" & Val(.Text4.Text) & ")"

            myRs.Open(sql, G_Con, Adodb.CursorTypeEnum.adOpenStatic)

            Cnt = myRs.RecordCount

            If Cnt > 0 Then
                .Command5.Enabled = True
                .Command6.Text = "Modify"

                If Not IsDBNull(myRs.Fields(1).Value) Then
                    .Text3.Text = myRs.Fields(1).Value
                Else
                    .Text3.Text = ""
                End If

                ' In this column list index 2 is dsmno and index 3 is dateofjoin, so the indexes
                ' differ from the DSM lookup.
                If Not IsDBNull(myRs.Fields(3).Value) Then
                    .MaskEdBox3.Text = myRs.Fields(3).Value
                Else
                    .MaskEdBox3.Text = ""
                End If

                If Not IsDBNull(myRs.Fields(2).Value) Then
                    .Text1.Text = myRs.Fields(2).Value
                Else
                    .Text1.Text = ""
                End If
                '----------------------------------------------Party----------------------
                If Not IsDBNull(myRs.Fields(4).Value) Then
                    .txtpcodersmpartyno.Text = myRs.Fields(4).Value
                Else
                    .txtpcodersmpartyno.Text = ""
                End If

                If myRs.Fields("accountstatus").Value = True Then
                    .Chkrsmparty.Checked = True
                End If
                Keynm = "R" & .Text4.Text
                .TreeView1.Nodes(Keynm).Expand()
                .TreeView1.Nodes(Keynm).EnsureVisible()
                ' This lookup makes the found node the selected node, whereas the DSM lookup
                ' checks its node.
                .TreeView1.SelectedNode = .TreeView1.Nodes(Keynm)
            Else
                .Command5.Enabled = False
                .Command6.Text = "Accept"
            End If
            If Not myRs Is Nothing Then myRs.Close()
        End With
        Keynm = vbNullString
        Cnt = Nothing
        myRs = Nothing
        sql = vbNullString
    End Sub

    ''' <summary>
    ''' Loads the ASM numbered in Text6 into Text5, MaskEdBox4 and the ASM party controls, and
    ''' copies its rsmno into Text4.
    ''' </summary>
    Public Sub SK_GetASMno()
        On Error Resume Next
        Dim Keynm As String
        Dim Cnt As Integer
        Dim myRs As Adodb.Recordset
        Dim sql As String

        With SK_FrmDRAMSR
            .Text5.Text = ""
            .Check3.Checked = False
            .txtpcodeasmpartyno.Text = 0
            .Chkasmparty.Checked = False

            myRs = New Adodb.Recordset
            sql = "Select asmno ,asmname ,rsmno , dateofjoin,pcode,accountstatus from asm where asmno = " & Val(.Text6.Text.Trim) & ""

            myRs.Open(sql, G_Con, Adodb.CursorTypeEnum.adOpenStatic)

            Cnt = myRs.RecordCount

            If Cnt > 0 Then
                .Command8.Enabled = True
                .Command9.Text = "Modify"


                If Not IsDBNull(myRs.Fields(1).Value) Then
                    .Text5.Text = myRs.Fields(1).Value
                Else
                    .Text5.Text = ""
                End If

                If Not IsDBNull(myRs.Fields(3).Value) Then
                    .MaskEdBox4.Text = myRs.Fields(3).Value
                Else
                    .MaskEdBox4.Text = ""
                End If

                If Not IsDBNull(myRs.Fields(2).Value) Then
                    .Text4.Text = myRs.Fields(2).Value
                Else
                    .Text4.Text = ""

                End If
                '----------------------------------------------Party----------------------
                If Not IsDBNull(myRs.Fields(4).Value) Then
                    .txtpcodeasmpartyno.Text = myRs.Fields(4).Value
                Else
                    .txtpcodeasmpartyno.Text = ""
                End If

                If myRs.Fields("accountstatus").Value = True Then
                    .Chkasmparty.Checked = True
                End If
                Keynm = "A" & .Text6.Text
                .TreeView1.Nodes(Keynm).Expand()
                .TreeView1.Nodes(Keynm).EnsureVisible()
                .TreeView1.SelectedNode = .TreeView1.Nodes(Keynm)
            Else
                .Command8.Enabled = False
                .Command9.Text = "Accept"
            End If
            If Not myRs Is Nothing Then myRs.Close()
        End With
        Keynm = vbNullString
        Cnt = Nothing
        myRs = Nothing
        sql = vbNullString
    End Sub

    ''' <summary>
    ''' Loads the MSR numbered in Text10, putting its party code into Text7 and its asmno into
    ''' Text6. Its account state is shown in Check2, which is re-enabled before the lookup.
    ''' </summary>
    Public Sub SK_GetMSRno()
        On Error Resume Next
        Dim Keynm As String
        Dim Cnt As Integer
        Dim myRs As Adodb.Recordset
        Dim sql As String

        With SK_FrmDRAMSR
            .Text11.Text = ""
            ' Text7 starts at 0, so a new MSR saved with Check2 ticked asks
            ' SK_SaveMSRAccountInformation to allocate a party code.
            .Text7.Text = "0"
            .Check2.Enabled = True
            .Check2.Checked = False
            .Check3.Checked = False

            myRs = New Adodb.Recordset
            ' Columns are msrno, msrname, asmno, dateofjoin, accountstatus and Pcode, so Fields(5)
            ' is the party code and Fields(2) the parent ASM.
            sql = "Select msrno ,msrname ,asmno , dateofjoin ,accountstatus,Pcode from msr where msrno = (" & Val(.Text10.Text.Trim) & ")"

            myRs.Open(sql, G_Con, Adodb.CursorTypeEnum.adOpenStatic)

            Cnt = myRs.RecordCount

            If Cnt > 0 Then
                .Command7.Enabled = True
                .Command4.Text = "Modify"

                If Not IsDBNull(myRs.Fields(1).Value) Then
                    .Text11.Text = myRs.Fields(1).Value
                Else
                    .Text11.Text = ""
                End If

                If Not IsDBNull(myRs.Fields(3).Value) Then
                    .MaskEdBox5.Text = myRs.Fields(3).Value
                Else
                    .MaskEdBox5.Text = ""
                End If

                If myRs.Fields("accountstatus").Value = True Then
                    .Check2.Checked = True
                End If

                If Not IsDBNull(myRs.Fields(5).Value) Then
                    .Text7.Text = myRs.Fields(5).Value
                Else
                    .Text7.Text = ""
                End If

                If Not IsDBNull(myRs.Fields(2).Value) Then
                    .Text6.Text = myRs.Fields(2).Value
                Else
                    .Text6.Text = ""

                End If

                Keynm = "S" & .Text10.Text
                .TreeView1.Nodes(Keynm).Expand()
                .TreeView1.Nodes(Keynm).EnsureVisible()
                .TreeView1.SelectedNode = .TreeView1.Nodes(Keynm)
            Else
                .Command7.Enabled = False
                .Command4.Text = "Accept"
            End If
            If Not myRs Is Nothing Then myRs.Close()
        End With
        Keynm = vbNullString
        Cnt = Nothing
        myRs = Nothing
        sql = vbNullString
    End Sub

    ''' <summary>
    ''' Turns the selected node's key back into a number in the box for its level, reversing the
    ''' letter-plus-number keys. Example: key R12 has length 3, so Chk is R, Right takes the last 2
    ''' characters, and 12 goes into Text4.
    ''' </summary>
    Public Sub SK_GetTreeviewNdetail()
        On Error Resume Next
        Dim Keynm As String
        Dim Chk As String
        Dim Cnt As Integer
        Dim NodeTxt As New TreeNode

        With SK_FrmDRAMSR
            NodeTxt = .TreeView1.SelectedNode
            ' With no selection there is nothing to parse, so the routine returns before Cnt - 1
            ' is used.
            If NodeTxt Is Nothing Then Exit Sub
            Cnt = NodeTxt.Name.Trim.Length

            Chk = Left(Trim(NodeTxt.Name), 1)
            Keynm = Right(Trim(NodeTxt.Name), Cnt - 1)

            ' A key starting with any other letter leaves every box unchanged.
            Select Case Chk
                Case "D"
                    .Text1.Text = Keynm
                Case "R"
                    .Text4.Text = Keynm
                Case "A"
                    .Text6.Text = Keynm
                Case "M"
                    .Text10.Text = Keynm
            End Select
        End With


        Keynm = vbNullString
        Chk = vbNullString
        Cnt = Nothing
        NodeTxt = Nothing
    End Sub

    ''' <summary>
    ''' Inserts or updates the dsm row numbered in Text1. When no row exists, AddNew is used and the
    ''' number is set; an existing row is edited in place. A blank name or an empty date mask leaves
    ''' the stored value unchanged, while the account status and party code are always rewritten.
    ''' </summary>
    Public Sub SK_SaveNewDSMNO()
        On Error Resume Next
        Dim Cnt As Integer

        Dim myRs As Adodb.Recordset
        Dim sql As String

        With SK_FrmDRAMSR

            myRs = New Adodb.Recordset
            sql = "Select dsmno ,dsmname ,dateofjoin,pcode,accountstatus from dsm where dsmno = (" & Val(.Text1.Text) & ")"
            ' A pessimistic lock on a static cursor gives an updatable recordset, and its
            ' RecordCount tells an insert from an update.
            myRs.Open(sql, G_Con, Adodb.CursorTypeEnum.adOpenStatic, Adodb.LockTypeEnum.adLockPessimistic)
            Cnt = myRs.RecordCount

            If Cnt = 0 Then
                myRs.AddNew()
            End If

            If Cnt = 0 Then
                ' The key is written only for a new row, so an existing row's number is never
                ' changed here.
                myRs.Fields(0).Value = .Text1.Text.Trim
            End If

            If .Text2.Text.Trim <> "" Then myRs.Fields(1).Value = .Text2.Text.Trim

            ' Removing spaces from an unfilled dd/MM/yyyy mask leaves only the two slashes: '  /
            ' /    ' becomes '//', meaning no date was entered.
            If Replace(.MaskEdBox2.Text, " ", "") <> "//" Then myRs.Fields(2).Value = .MaskEdBox2.Text
            '----------------------------------------PartyNo--Status--------
            If .ChkpartydsmAc.Checked = True Then
                myRs.Fields(4).Value = True
            Else
                myRs.Fields(4).Value = False
            End If

            ' The party function reads the same checkbox. When it is unticked the function returns
            ' 0, so the saved pcode becomes 0; when it is ticked, the existing or newly allocated
            ' code is returned.
            myRs.Fields(3).Value = RkAutoImportInPartyFromDsm(Val(.txtpcodepartydsmno.Text))
            ' New rows are committed with Update, and existing rows with UpdateBatch limited to
            ' the current record.
            If Cnt = 0 Then
                myRs.Update()
            Else
                myRs.UpdateBatch(Adodb.AffectEnum.adAffectCurrent)
            End If
            If Cnt = 0 Then
                myRs.Update()
            Else
                myRs.UpdateBatch(Adodb.AffectEnum.adAffectCurrent)
            End If
            If Not myRs Is Nothing Then myRs.Close()
        End With

        Cnt = Nothing
        myRs = Nothing
        sql = vbNullString
    End Sub

    ''' <summary>
    ''' Creates or refreshes the Party row linked to a DSM when ChkpartydsmAc is ticked, and returns
    ''' its code. A code of 0 means there is none yet, so a new one is taken from SK_NewMultiIntSNo.
    ''' An existing party row only has its name replaced, while a new one also gets the code,
    ''' creation date and account type.
    ''' </summary>
    Public Function RkAutoImportInPartyFromDsm(ByVal P_Sn) As Object
        On Error Resume Next
        Dim RSPM As New ADODB.Recordset
        Dim RecPresent As Integer = 0
        Dim sSQL As String = ""
        Dim strPname As String = ""
        Dim StrDeleteVat As String

        With SK_FrmDRAMSR
            If .ChkpartydsmAc.Checked = True Then
                If Val(P_Sn) = 0 Then
                    ' Example: if SK_NewMultiIntSNo returns 57, strPname becomes Party57, and a
                    ' non-blank strPname later marks that this call allocated the code.
                    P_Sn = SK_NewMultiIntSNo("pcode", "Party", G_Con)
                    strPname = "Party" & P_Sn
                End If

                sSQL = "select * from party  where pcode=" & Val(P_Sn) & ""
                RSPM.Open(sSQL, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                RecPresent = RSPM.RecordCount

                If RecPresent = 0 Then
                    RSPM.AddNew()
                End If

                If RecPresent = 0 Then RSPM("Pcode").Value = Val(P_Sn)
                ' The party name follows the DSM name box on every save, so renaming a DSM also
                ' renames its party.
                RSPM("Pname").Value = .Text2.Text.Trim
                If RecPresent = 0 Then
                    If Replace(.MaskEdBox2.Text, " ", "") <> "//" Then
                        RSPM("Cdate").Value = .MaskEdBox2.Text
                    End If
                    RSPM("accounttype").Value = 30
                End If

                If RecPresent = 0 Then
                    RSPM.Update()
                Else
                    RSPM.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                End If

                If RecPresent = 0 Then
                    RSPM.Update()
                Else
                    RSPM.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                End If

                ' The recordset is closed before the delete so the same object can run the second
                ' statement.
                If Not RSPM Is Nothing Then RSPM.Close()

                ' Only when this call allocated the code, the XXX row whose trimmed Sno equals the
                ' Party-plus-code text (e.g. Party57) is removed.
                If strPname.Trim <> "" Then
                    StrDeleteVat = "Delete * From XXX Where ltrim(rtrim(Sno)) = '" & strPname.Trim & "'"
                    RSPM.Open(StrDeleteVat, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                End If

                ' P_Sn is ByVal, so a newly allocated code reaches the caller only through this
                ' return value.
                RkAutoImportInPartyFromDsm = Val(P_Sn)
            Else
                ' When the box is unticked, nothing in Party is touched and 0 is returned, which
                ' unlinks the DSM from any party on save.
                RkAutoImportInPartyFromDsm = 0
            End If

        End With
        RSPM = Nothing
        RecPresent = Nothing
        sSQL = vbNullString
        strPname = vbNullString
        StrDeleteVat = vbNullString
    End Function

    ''' <summary>
    ''' Insert-or-update for the rsm row numbered in Text4, following the DSM save. It also stores
    ''' the parent number from Text1 in dsmno.
    ''' </summary>
    Public Sub SK_SaveNewRSMNO()
        On Error Resume Next
        Dim Cnt As Integer

        Dim myRs As Adodb.Recordset
        Dim sql As String

        With SK_FrmDRAMSR

            myRs = New Adodb.Recordset
            sql = "Select rsmno ,rsmname ,dateofjoin , dsmno,pcode,accountstatus from rsm where rsmno = (" & Val(.Text4.Text) & ")"
            myRs.Open(sql, G_Con, Adodb.CursorTypeEnum.adOpenStatic, Adodb.LockTypeEnum.adLockPessimistic)
            Cnt = myRs.RecordCount

            If Cnt = 0 Then
                myRs.AddNew()
            End If

            If Cnt = 0 Then
                myRs.Fields(0).Value = .Text4.Text.Trim
            End If

            If .Text3.Text.Trim <> "" Then myRs.Fields(1).Value = .Text3.Text.Trim

            If Replace(.MaskEdBox3.Text, " ", "") <> "//" Then myRs.Fields(2).Value = .MaskEdBox3.Text

            ' Index 3 is dsmno in this column list and is rewritten on every save, so a different
            ' number in Text1 moves the RSM to that DSM. A blank box stores 0 through Val.
            myRs.Fields(3).Value = Val(.Text1.Text)
            '----------------------------------------PartyNo--Status--------
            If .Chkrsmparty.Checked = True Then
                myRs.Fields(5).Value = True
            Else
                myRs.Fields(5).Value = False
            End If

            ' RkAutoImportInPartyFromRsm works from Chkrsmparty, Text3 and MaskEdBox3, the RSM
            ' versions of the DSM party controls.
            myRs.Fields(4).Value = RkAutoImportInPartyFromRsm(Val(.txtpcodersmpartyno.Text))


            If Cnt = 0 Then
                myRs.Update()
            Else
                myRs.UpdateBatch(Adodb.AffectEnum.adAffectCurrent)
            End If
            If Cnt = 0 Then
                myRs.Update()
            Else
                myRs.UpdateBatch(Adodb.AffectEnum.adAffectCurrent)
            End If
            If Not myRs Is Nothing Then myRs.Close()
        End With

        Cnt = Nothing
        myRs = Nothing
        sql = vbNullString
    End Sub

    ''' <summary>
    ''' Same steps as the DSM party function, driven by Chkrsmparty. It takes the party name from
    ''' the RSM name box Text3 and a new party's creation date from MaskEdBox3.
    ''' </summary>
    Public Function RkAutoImportInPartyFromRsm(ByVal P_Sn) As Object
        On Error Resume Next
        Dim RSPM As New ADODB.Recordset
        Dim RecPresent As Integer = 0
        Dim sSQL As String = ""
        Dim strPname As String = ""
        Dim StrDeleteVat As String

        With SK_FrmDRAMSR
            If .Chkrsmparty.Checked = True Then
                If Val(P_Sn) = 0 Then
                    P_Sn = SK_NewMultiIntSNo("pcode", "Party", G_Con)
                    strPname = "Party" & P_Sn
                End If

                sSQL = "select * from party  where pcode=" & Val(P_Sn) & ""
                RSPM.Open(sSQL, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                RecPresent = RSPM.RecordCount

                If RecPresent = 0 Then
                    RSPM.AddNew()
                End If

                If RecPresent = 0 Then RSPM("Pcode").Value = Val(P_Sn)
                RSPM("Pname").Value = .Text3.Text.Trim
                If RecPresent = 0 Then
                    If Replace(.MaskEdBox3.Text, " ", "") <> "//" Then
                        RSPM("Cdate").Value = .MaskEdBox3.Text
                    End If
                    RSPM("accounttype").Value = 30
                End If

                If RecPresent = 0 Then
                    RSPM.Update()
                Else
                    RSPM.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                End If

                If RecPresent = 0 Then
                    RSPM.Update()
                Else
                    RSPM.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                End If

                If Not RSPM Is Nothing Then RSPM.Close()

                If LTrim(RTrim(strPname)) <> "" Then
                    StrDeleteVat = "Delete * From XXX Where ltrim(rtrim(Sno)) = '" & strPname.Trim & "'"
                    RSPM.Open(StrDeleteVat, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                End If

                RkAutoImportInPartyFromRsm = Val(P_Sn)
            Else
                RkAutoImportInPartyFromRsm = 0
            End If
        End With
        RSPM = Nothing
        RecPresent = Nothing
        sSQL = vbNullString
        strPname = vbNullString
        StrDeleteVat = vbNullString
    End Function

    ''' <summary>
    ''' Insert-or-update for the asm row numbered in Text6, storing the parent rsmno taken from
    ''' Text4.
    ''' </summary>
    Public Sub SK_SaveNewASMNO()
        On Error Resume Next
        Dim Cnt As Integer

        Dim myRs As Adodb.Recordset
        Dim sql As String

        With SK_FrmDRAMSR

            myRs = New Adodb.Recordset
            sql = "Select asmno ,asmname ,dateofjoin , rsmno,pcode,accountstatus from asm where asmno = (" & Val(.Text6.Text) & ")"
            myRs.Open(sql, G_Con, Adodb.CursorTypeEnum.adOpenStatic, Adodb.LockTypeEnum.adLockPessimistic)
            Cnt = myRs.RecordCount

            If Cnt = 0 Then
                myRs.AddNew()
            End If

            If Cnt = 0 Then
                myRs.Fields(0).Value = .Text6.Text.Trim
            End If

            If .Text5.Text.Trim <> "" Then myRs.Fields(1).Value = .Text5.Text.Trim

            If Replace(.MaskEdBox4.Text, " ", "") <> "//" Then myRs.Fields(2).Value = .MaskEdBox4.Text

            myRs.Fields(3).Value = Val(.Text4.Text)
            ' The party code is fetched before the status is set. The order does not matter
            ' because RkAutoImportInPartyFromAsm reads Chkasmparty itself.
            myRs.Fields(4).Value = RkAutoImportInPartyFromAsm(Val(.txtpcodeasmpartyno.Text))

            '----------------------------------------PartyNo--Status--------
            If .Chkasmparty.Checked = True Then
                myRs.Fields(5).Value = True
            Else
                myRs.Fields(5).Value = False
            End If


            If Cnt = 0 Then
                myRs.Update()
            Else
                myRs.UpdateBatch(Adodb.AffectEnum.adAffectCurrent)
            End If
            If Cnt = 0 Then
                myRs.Update()
            Else
                myRs.UpdateBatch(Adodb.AffectEnum.adAffectCurrent)
            End If
            If Not myRs Is Nothing Then myRs.Close()
        End With

        Cnt = Nothing
        myRs = Nothing
        sql = vbNullString
    End Sub

    ''' <summary>
    ''' Party link for an ASM, driven by Chkasmparty, named from Text5 and dated from MaskEdBox4;
    ''' otherwise the same steps as the DSM version.
    ''' </summary>
    Public Function RkAutoImportInPartyFromAsm(ByVal P_Sn) As Object
        On Error Resume Next
        Dim RSPM As New ADODB.Recordset
        Dim RecPresent As Integer = 0
        Dim sSQL As String = ""
        Dim strPname As String = ""
        Dim StrDeleteVat As String

        With SK_FrmDRAMSR
            If .Chkasmparty.Checked = True Then
                If Val(P_Sn) = 0 Then
                    P_Sn = SK_NewMultiIntSNo("pcode", "Party", G_Con)
                    strPname = "Party" & P_Sn
                End If

                sSQL = "select * from party  where pcode=" & Val(P_Sn) & ""
                RSPM.Open(sSQL, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                RecPresent = RSPM.RecordCount

                If RecPresent = 0 Then
                    RSPM.AddNew()
                End If

                If RecPresent = 0 Then RSPM("Pcode").Value = Val(P_Sn)
                RSPM("Pname").Value = .Text5.Text.Trim
                If RecPresent = 0 Then
                    If Replace(.MaskEdBox4.Text, " ", "") <> "//" Then
                        RSPM("Cdate").Value = .MaskEdBox4.Text
                    End If
                    RSPM("accounttype").Value = 30
                End If

                If RecPresent = 0 Then
                    RSPM.Update()
                Else
                    RSPM.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                End If

                If RecPresent = 0 Then
                    RSPM.Update()
                Else
                    RSPM.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                End If

                If Not RSPM Is Nothing Then RSPM.Close()

                If strPname.Trim <> "" Then
                    StrDeleteVat = "Delete * From XXX Where ltrim(rtrim(Sno)) = '" & strPname.Trim & "'"
                    RSPM.Open(StrDeleteVat, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                End If

                RkAutoImportInPartyFromAsm = Val(P_Sn)
            Else
                RkAutoImportInPartyFromAsm = 0
            End If
        End With
        RSPM = Nothing
        RecPresent = Nothing
        sSQL = vbNullString
        strPname = vbNullString
        StrDeleteVat = vbNullString
    End Function

    ''' <summary>
    ''' Insert-or-update for the msr row numbered in Text10. It stores asmno from Text6,
    ''' accountstatus from Check2, and the party code returned by SK_SaveMSRAccountInformation. The
    ''' parameter has the same name as the form type, so inside this method every control read comes
    ''' from the instance passed in.
    ''' </summary>
    Public Sub SK_SaveNewMSRNO(ByVal SK_FrmDRAMSR As SK_FrmDRAMSR)
        On Error Resume Next
        Dim Cnt As Integer

        Dim myRs As Adodb.Recordset
        Dim sql As String

        With SK_FrmDRAMSR

            myRs = New Adodb.Recordset
            ' This column order puts accountstatus at index 4 and Pcode at index 5, the reverse of
            ' the dsm, rsm and asm saves.
            sql = "Select msrno ,msrname ,dateofjoin , asmno , accountstatus ,Pcode from msr where msrno = (" & Val(.Text10.Text) & ")"
            myRs.Open(sql, G_Con, Adodb.CursorTypeEnum.adOpenStatic, Adodb.LockTypeEnum.adLockPessimistic)
            Cnt = myRs.RecordCount

            If Cnt = 0 Then
                myRs.AddNew()
            End If

            If Cnt = 0 Then
                myRs.Fields(0).Value = .Text10.Text.Trim
            End If

            If .Text11.Text.Trim <> "" Then myRs.Fields(1).Value = .Text11.Text.Trim

            If Replace(.MaskEdBox5.Text, " ", "") <> "//" Then myRs.Fields(2).Value = .MaskEdBox5.Text

            myRs.Fields(3).Value = Val(.Text6.Text)
            If .Check2.Checked = True Then
                myRs.Fields(4).Value = True
            Else
                myRs.Fields(4).Value = False
            End If
            ' Val produces a temporary value, so although the parameter is ByRef, a newly
            ' allocated code does not flow back into Text7. It is stored only through the returned
            ' value.
            myRs.Fields(5).Value = SK_SaveMSRAccountInformation(Val(.Text7.Text))

            If Cnt = 0 Then
                myRs.Update()
            Else
                myRs.UpdateBatch(Adodb.AffectEnum.adAffectCurrent)
            End If
            If Cnt = 0 Then
                myRs.Update()
            Else
                myRs.UpdateBatch(Adodb.AffectEnum.adAffectCurrent)
            End If
            If Not myRs Is Nothing Then myRs.Close()

        End With

        Cnt = Nothing
        myRs = Nothing
        sql = vbNullString
    End Sub

    ''' <summary>
    ''' MSR version of the party functions, driven by Check2, named from Text11 and dated from
    ''' MaskEdBox5. It reads the controls through the form's default instance, not through a
    ''' parameter.
    ''' </summary>
    Public Function SK_SaveMSRAccountInformation(ByRef P_PCODE) As Object
        On Error Resume Next
        Dim RecPresent As Integer
        Dim strPname As String = ""
        Dim RSPM As ADODB.Recordset
        Dim sSQL As String = ""
        Dim StrDeleteVat As String
        With SK_FrmDRAMSR


            If .Check2.Checked = True Then

                RSPM = New ADODB.Recordset
                If Val(P_PCODE) = 0 Then
                    ' When no code is given, a new one is allocated and Party plus that code is
                    ' kept for the XXX cleanup below.
                    P_PCODE = SK_NewMultiIntSNo("Pcode", "Party", G_Con)
                    strPname = "Party" & P_PCODE
                End If

                sSQL = "Select * From Party Where Pcode = (" & Val(P_PCODE) & ")"
                RSPM.Open(sSQL, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                RecPresent = RSPM.RecordCount

                If RecPresent = 0 Then
                    RSPM.AddNew()
                End If

                If RecPresent = 0 Then RSPM("Pcode").Value = Val(P_PCODE)
                ' Surrounding spaces are trimmed from the MSR name before it becomes the party
                ' name, whether the party row is new or existing.
                RSPM("Pname").Value = LTrim(RTrim(.Text11.Text))
                If RecPresent = 0 Then
                    If Replace(.MaskEdBox5.Text, " ", "") <> "//" Then
                        RSPM.Fields("CDate").Value = .MaskEdBox5.Text
                    End If
                    RSPM.Fields("Accounttype").Value = 30
                End If

                If RecPresent = 0 Then
                    RSPM.Update()
                Else
                    RSPM.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                End If

                If RecPresent = 0 Then
                    RSPM.Update()
                Else
                    RSPM.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                End If

                If LTrim(RTrim(strPname)) <> "" Then
                    StrDeleteVat = "Delete * From XXX Where ltrim(rtrim(Sno)) = '" & LTrim(RTrim(strPname)) & "'"
                    RSPM.Open(StrDeleteVat, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                End If

                SK_SaveMSRAccountInformation = Val(P_PCODE)
            Else
                SK_SaveMSRAccountInformation = 0
            End If
        End With
        If Not RSPM Is Nothing Then RSPM.Close()
        RecPresent = 0
        strPname = vbNullString
        RSPM = Nothing
        sSQL = vbNullString
        StrDeleteVat = vbNullString
    End Function

    ''' <summary>
    ''' Validates the DSM fields, saves them and adds the root node. Command2's caption then decides
    ''' whether to prepare the next number or confirm a change. Any failed check shows a message,
    ''' focuses the offending box and returns before anything is written.
    ''' </summary>
    Public Sub SK_AcceptNewDSMNO(ByVal SK_FrmDRAMSR As SK_FrmDRAMSR)
        On Error Resume Next
        Dim Treekey As String

        With SK_FrmDRAMSR

            If LTrim(RTrim(.Text1.Text)) = "" Then
                MsgBox("Please Enter D.S.M No. ???", MsgBoxStyle.Information)
                .Text1.Focus()
                Exit Sub
            End If

            ' Val returns 0 for non-numeric text such as abc, so this check also rejects numbers
            ' that are not numeric.
            If Val(.Text1.Text) = "0" Then
                MsgBox("D.S.M No. Cannot be Zero ???", MsgBoxStyle.Information)
                .Text1.Focus()
                Exit Sub
            End If

            If LTrim(RTrim(.Text2.Text)) = "" Then
                MsgBox("Please Enter D.S.M Name ???", MsgBoxStyle.Information)
                .Text2.Focus()
                Exit Sub
            End If

            If Replace(.MaskEdBox2.Text, " ", "") = "//" Then
                MsgBox("Please Enter Joining Date ???", MsgBoxStyle.Information)
                .MaskEdBox2.Focus()
                Exit Sub
            End If

            ' SK_DplRecord receives the number and name columns, the table, and the typed number
            ' and name. A True result blocks the save.
            If SK_DplRecord("dsmno", "dsmname", "dsm", .Text1.Text, .Text2.Text, G_Con) = True Then
                MsgBox("Duplicate D.S.M Name Not Allowed ???", MsgBoxStyle.Information)
                .Text2.Focus()
                Exit Sub
            End If

            ' The record is written and the node added before the Accept or Modify prompt.
            ' Answering No there only skips the follow-up steps; it does not undo the save.
            SK_SaveNewDSMNO()
            Treekey = "D" & LTrim(RTrim(.Text1.Text))
            ' An empty parent key is passed, making the DSM a root node of the tree.
            SK_G_Mod_Globalfunction.Sk_AddTviewNode(SK_FrmDRAMSR.TreeView1, "", SK_FrmDRAMSR.Text2.Text, Treekey, 1, 2)
            If .Command2.Text = "Accept" Then
                Dim ans As MsgBoxResult
                ans = MsgBox("Accept ???" & Chr(13) & "Are You Sure ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question)
                If ans = MsgBoxResult.Yes Then
                    ' After a confirmed new entry, Text1 gets the next number from
                    ' SK_NewMultiIntSNo, which also receives the joining date and the dateofjoin
                    ' column. The name box is cleared for the next DSM.
                    .Text1.Text = SK_NewMultiIntSNo("dsmno", "dsm", G_Con, .MaskEdBox2.Text, "dateofjoin")
                    .Text2.Focus()
                    .Text2.Text = ""
                Else
                    Exit Sub
                End If
            ElseIf .Command2.Text = "Modify" Then
                Dim ans As MsgBoxResult
                ans = MsgBox("Modify ???" & Chr(13) & "Are You Sure ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question)
                If ans = MsgBoxResult.Yes Then
                    .Text1.Focus()
                Else
                    Exit Sub
                End If
            End If

        End With
        Treekey = vbNullString
    End Sub

    ''' <summary>
    ''' Deletes the DSM numbered in Text1 after confirmation, but only when no rsm row references
    ''' it. Otherwise the user is told to delete the RSMs first.
    ''' </summary>
    Public Sub SK_DeletePrevDSMNO(ByVal SK_FrmDRAMSR As SK_FrmDRAMSR)
        On Error Resume Next
        Dim RecCnt As Integer
        Dim tmp As String
        Dim RecPresent As Integer
        Dim ans As MsgBoxResult
        Dim RecNo As Integer
        Dim RSSP As ADODB.Recordset
        Dim sql As String

        With SK_FrmDRAMSR
            RSSP = New ADODB.Recordset
            Dim SSQL As String
            SSQL = "Select * from rsm where dsmno = " & Val(.Text1.Text)
            RSSP.Open(SSQL, G_Con, ADODB.CursorTypeEnum.adOpenStatic)
            RecNo = RSSP.RecordCount

            ' The child-count recordset is closed so the same object can be reopened for the
            ' delete.
            If Not RSSP Is Nothing Then RSSP.Close()

            If RecNo = 0 Then
                ans = MsgBox("Delete ???" & Chr(13) & "Are You Sure ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question)
                If ans = MsgBoxResult.Yes Then
                    sql = "Select * from dsm where dsmno = " & Val(.Text1.Text) & ""
                    RSSP.Open(sql, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                    RecPresent = RSSP.RecordCount
                    ' Delete removes the current row, which right after Open is the first match.
                    ' When there is no match nothing is deleted, but the node removal below still
                    ' runs.
                    If RecPresent > 0 Then RSSP.Delete()
                    If Not RSSP Is Nothing Then RSSP.Close()
                    tmp = "D" & .Text1.Text
                    .TreeView1.Nodes.RemoveByKey(tmp)
                    ' RecCnt is an Integer, so the text passes through a number: 0012 comes back
                    ' as 12. Clearing the box and then restoring it changes its text twice, so
                    ' text-changed notification fires even though the number looks the same.
                    RecCnt = .Text1.Text
                    .Text1.Text = ""
                    .Text1.Text = RecCnt
                    .Text1.Focus()
                End If
            Else
                MsgBox("First Delete All R.S.M Under It ???", MsgBoxStyle.Information)

            End If
        End With

        RecCnt = Nothing
        tmp = vbNullString
        RecPresent = Nothing
        ans = Nothing
        RecNo = Nothing
        RSSP = Nothing
        sql = vbNullString
    End Sub

    ''' <summary>
    ''' Validates the RSM fields and then its parent DSM's fields, and checks both names for
    ''' duplicates. It saves the DSM before the RSM so the parent row exists, then adds the D node
    ''' and the R node under it.
    ''' </summary>
    Public Sub SK_AcceptNewRSMNO(ByVal SK_FrmDRAMSR As SK_FrmDRAMSR)
        On Error Resume Next
        Dim TreeKey1 As String
        Dim Treekey As String

        With SK_FrmDRAMSR
            If .Text4.Text.Trim = "" Then
                MsgBox("Please Enter R.S.M No. ???", MsgBoxStyle.Information)
                .Text4.Focus()
                Exit Sub
            End If

            ' Val gives 0 for blank or non-numeric text, so this check rejects those as well as
            ' negative numbers.
            If Val(.Text4.Text) <= "0" Then
                MsgBox("R.S.M No. Cannot Be Zero Or Less Than Zero ???", MsgBoxStyle.Information)
                .Text4.Focus()
                Exit Sub
            End If

            If .Text3.Text.Trim = "" Then
                MsgBox("Please Enter R.S.M Name ???", MsgBoxStyle.Information)
                .Text3.Focus()
                Exit Sub
            End If

            If Replace(.MaskEdBox3.Text, " ", "") = "//" Then
                MsgBox("Please Enter Joining Date ???", MsgBoxStyle.Information)
                .MaskEdBox3.Focus()
                Exit Sub
            End If

            If .Text1.Text.Trim = "" Then
                MsgBox("Please Enter D.S.M No. ???", MsgBoxStyle.Information)
                .Text1.Focus()
                Exit Sub
            End If

            If Val(.Text1.Text) <= "0" Then
                MsgBox("D.S.M No. Cannot Be Zero Or Less Than Zero", MsgBoxStyle.OkOnly)
                .Text1.Focus()
                Exit Sub
            End If

            If .Text2.Text.Trim = "" Then
                MsgBox("Please Enter D.S.M Name ???", MsgBoxStyle.Information)
                .Text2.Focus()
                Exit Sub
            End If

            If Replace(.MaskEdBox2.Text, " ", "") = "//" Then
                MsgBox("Please Enter Joining Date ???", MsgBoxStyle.Information)
                .MaskEdBox2.Focus()
                Exit Sub
            End If

            If SK_DplRecord("dsmno", "dsmname", "dsm", .Text1.Text, .Text2.Text, G_Con) = True Then
                MsgBox("Duplicate D.S.M Name Not Allowed ???", MsgBoxStyle.Information)
                .Text2.Focus()
                Exit Sub
            End If

            ' The RSM duplicate check runs after the DSM one, so when both fail only the DSM
            ' message is shown.
            If SK_DplRecord("rsmno", "rsmname", "rsm", .Text4.Text, .Text3.Text, G_Con) = True Then
                MsgBox("Duplicate R.S.M Name Not Allowed ???", MsgBoxStyle.Information)
                .Text3.Focus()
                Exit Sub
            End If

            SK_SaveNewDSMNO()
            SK_SaveNewRSMNO()
            Treekey = "D" & .Text1.Text
            SK_G_Mod_Globalfunction.Sk_AddTviewNode(SK_FrmDRAMSR.TreeView1, "", SK_FrmDRAMSR.Text2.Text, Treekey, 1, 2)
            TreeKey1 = "R" & .Text4.Text
            ' The DSM key is passed as the parent, placing the R node under D plus Text1.
            SK_G_Mod_Globalfunction.Sk_AddTviewNode(SK_FrmDRAMSR.TreeView1, Treekey, SK_FrmDRAMSR.Text3.Text, TreeKey1, 1, 2)

            ' Answering No on Accept leaves the number and name boxes as they are.
            If .Command6.Text = "Accept" Then
                Dim ans As MsgBoxResult
                ans = MsgBox("Accept ???" & Chr(13) & "Are You Sure ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question)
                If ans = MsgBoxResult.Yes Then
                    .Text4.Text = SK_NewMultiIntSNo("rsmno", "rsm", G_Con, .MaskEdBox3.Text, "dateofjoin")
                    .Text3.Focus()
                    .Text3.Text = ""
                End If
            ElseIf .Command6.Text = "Modify" Then
                Dim ans As MsgBoxResult
                ans = MsgBox("Modify ???" & Chr(13) & "Are You Sure ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question)
                If ans = MsgBoxResult.Yes Then
                    .Text4.Focus()
                Else
                    Exit Sub
                End If
            End If

        End With
        TreeKey1 = vbNullString
        Treekey = vbNullString
    End Sub

    ''' <summary>
    ''' Deletes the RSM numbered in Text4 when no asm row points to it. It then removes the R node
    ''' and reapplies the number to Text4, as the DSM delete does.
    ''' </summary>
    Public Sub SK_DeletePrevRSMNO(ByVal SK_FrmDRAMSR As SK_FrmDRAMSR)
        On Error Resume Next
        Dim RecCnt As Integer
        Dim sCm As String
        Dim RecPresent As Integer
        Dim ans As MsgBoxResult
        Dim RecNo As Integer
        Dim RSSP As ADODB.Recordset
        Dim sql As String
        Dim SSQL As String

        With SK_FrmDRAMSR
            RSSP = New ADODB.Recordset
            ' The number of ASMs under this RSM decides whether the delete is allowed at all.
            SSQL = "Select * from asm where rsmno = " & Val(.Text4.Text)
            RSSP.Open(SSQL, G_Con, ADODB.CursorTypeEnum.adOpenStatic)
            RecNo = RSSP.RecordCount
            If Not RSSP Is Nothing Then RSSP.Close()

            If RecNo = 0 Then
                ans = MsgBox("Delete ???" & Chr(13) & "Are You Sure ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question)
                If ans = MsgBoxResult.Yes Then
                    sql = "Select * from rsm where rsmno = " & Val(.Text4.Text) & ""
                    RSSP.Open(sql, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                    RecPresent = RSSP.RecordCount
                    If RecPresent > 0 Then RSSP.Delete()
                    If Not RSSP Is Nothing Then RSSP.Close()
                    sCm = "R" & .Text4.Text
                    .TreeView1.Nodes.RemoveByKey(sCm)
                    RecCnt = .Text4.Text
                    .Text4.Text = ""
                    .Text4.Text = RecCnt
                    .Text4.Focus()
                End If
            Else
                MsgBox("First Remove All A.S.M Under This R.S.M !!!", MsgBoxStyle.Information)
            End If
        End With

        RecCnt = Nothing
        sCm = vbNullString
        RecPresent = Nothing
        ans = Nothing
        RecNo = Nothing
        RSSP = Nothing
        sql = vbNullString
        SSQL = vbNullString
    End Sub

    ''' <summary>
    ''' Three-level version of the accept. ASM, RSM and DSM fields are checked in that order,
    ''' duplicate names are refused at all three levels, and the rows are saved top-down. The D, R
    ''' and A nodes are added in the same order, and Command9's caption selects Accept or Modify.
    ''' </summary>
    Public Sub SK_AcceptNewASMNO()
        On Error Resume Next
        Dim TreeKey2 As String
        Dim TreeKey1 As String
        Dim Treekey As String
        Dim ans As MsgBoxResult

        With SK_FrmDRAMSR
            If .Text6.Text.Trim = "" Then
                MsgBox("Please Enter A.S.M No. ???", MsgBoxStyle.Information)
                .Text6.Focus()
                Exit Sub
            End If

            If Val(.Text6.Text) <= "0" Then
                MsgBox("A.S.M No. Cannot Be Zero Or Less Than Zero ???", MsgBoxStyle.Information)
                .Text6.Focus()
                Exit Sub
            End If

            If .Text5.Text.Trim = "" Then
                MsgBox("Please Enter A.S.M Name ???", MsgBoxStyle.Information)
                .Text5.Focus()
                Exit Sub
            End If

            If Replace(.MaskEdBox4.Text, " ", "") = "//" Then
                MsgBox("Please Enter Joining Date ???", MsgBoxStyle.Information)
                .MaskEdBox4.Focus()
                Exit Sub
            End If

            If .Text4.Text.Trim = "" Then
                MsgBox("Please Enter R.S.M No. ???", MsgBoxStyle.Information)
                .Text4.Focus()
                Exit Sub
            End If

            If Val(.Text4.Text) <= "0" Then
                MsgBox("R.S.M No. Cannot Be Zero Or Less Than Zero ???", MsgBoxStyle.Information)
                .Text4.Focus()
                Exit Sub
            End If

            If .Text3.Text.Trim = "" Then
                MsgBox("Please Enter R.S.M Name ???", MsgBoxStyle.Information)
                .Text3.Focus()
                Exit Sub
            End If

            If Replace(.MaskEdBox3.Text, " ", "") = "//" Then
                MsgBox("Please Enter Joining Date ???", MsgBoxStyle.Information)
                .MaskEdBox3.Focus()
                Exit Sub
            End If

            If .Text1.Text.Trim = "" Then
                MsgBox("Please Enter D.S.M No. ???", MsgBoxStyle.Information)
                .Text1.Focus()
                Exit Sub
            End If

            If Val(.Text1.Text) <= "0" Then
                MsgBox("D.S.M No. Cannot Be Zero Or Less Than Zero ???", MsgBoxStyle.Information)
                .Text1.Focus()
                Exit Sub
            End If

            If .Text2.Text.Trim = "" Then
                MsgBox("Please Enter D.S.M Name ???", MsgBoxStyle.Information)
                .Text2.Focus()
                Exit Sub
            End If

            If Replace(.MaskEdBox2.Text, " ", "") = "//" Then
                MsgBox("Please Enter Joining Date ???", MsgBoxStyle.Information)
                .MaskEdBox2.Focus()
                Exit Sub
            End If

            If SK_DplRecord("dsmno", "dsmname", "dsm", .Text1.Text, .Text2.Text, G_Con) = True Then
                MsgBox("Duplicate D.S.M Name Not Allowed ???", MsgBoxStyle.Information)
                .Text2.Focus()
                Exit Sub
            End If

            If SK_DplRecord("rsmno", "rsmname", "rsm", .Text4.Text, .Text3.Text, G_Con) = True Then
                MsgBox("Duplicate R.S.M Name Not Allowed ???", MsgBoxStyle.Information)
                .Text3.Focus()
                Exit Sub
            End If

            If SK_DplRecord("asmno", "asmname", "asm", .Text6.Text, .Text5.Text, G_Con) = True Then
                MsgBox("Duplicate A.S.M Name Not Allowed ???", MsgBoxStyle.Information)
                .Text5.Focus()
                Exit Sub
            End If

            ' Saving the upper levels again means edits made in the DSM and RSM boxes are stored
            ' too, not only the ASM.
            SK_SaveNewDSMNO()
            SK_SaveNewRSMNO()
            SK_SaveNewASMNO()

            Treekey = "D" & .Text1.Text
            SK_G_Mod_Globalfunction.Sk_AddTviewNode(SK_FrmDRAMSR.TreeView1, "", SK_FrmDRAMSR.Text2.Text, Treekey, 1, 2)

            TreeKey1 = "R" & .Text4.Text
            SK_G_Mod_Globalfunction.Sk_AddTviewNode(SK_FrmDRAMSR.TreeView1, Treekey, SK_FrmDRAMSR.Text3.Text, TreeKey1, 1, 2)

            TreeKey2 = "A" & .Text6.Text
            SK_G_Mod_Globalfunction.Sk_AddTviewNode(SK_FrmDRAMSR.TreeView1, TreeKey1, SK_FrmDRAMSR.Text5.Text, TreeKey2, 1, 2)

            If .Command9.Text = "Accept" Then
                ans = MsgBox("Accept ???" & Chr(13) & "Are You Sure ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question)
                If ans = MsgBoxResult.Yes Then
                    ' After a confirmed Accept, the next ASM number is loaded into Text6 and the
                    ' name box is cleared.
                    .Text6.Text = SK_NewMultiIntSNo("asmno", "asm", G_Con, .MaskEdBox4.Text, "dateofjoin")
                    .Text5.Focus()
                    .Text5.Text = ""
                End If
            ElseIf .Command9.Text = "Modify" Then
                ans = MsgBox("Modify ???" & Chr(13) & "Are You Sure ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question)
                If ans = MsgBoxResult.Yes Then
                    .Text6.Focus()
                End If
            End If


        End With

        TreeKey2 = vbNullString
        TreeKey1 = vbNullString
        Treekey = vbNullString
        ans = Nothing
    End Sub

    ''' <summary>
    ''' Deletes the ASM numbered in Text6 only when no msr row references it.
    ''' </summary>
    Public Sub SK_DeletePrevASMNO()
        On Error Resume Next
        Dim RecCnt As Integer
        Dim sCm As String
        Dim RecPresent As Integer
        Dim ans As MsgBoxResult
        Dim RecNo As Integer
        Dim RSSP As ADODB.Recordset
        Dim SSQL As String
        Dim sql As String

        With SK_FrmDRAMSR
            RSSP = New ADODB.Recordset
            ' The count of MSRs under this ASM gates the delete; any non-zero count shows a
            ' message instead.
            SSQL = "Select * from msr where asmno = " & Val(.Text6.Text)
            RSSP.Open(SSQL, G_Con, ADODB.CursorTypeEnum.adOpenStatic)
            RecNo = RSSP.RecordCount

            If Not RSSP Is Nothing Then RSSP.Close()

            If RecNo = 0 Then
                ans = MsgBox("Delete ???" & Chr(13) & "Are You Sure ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question)
                If ans = MsgBoxResult.Yes Then
                    ' The row to delete is chosen by the trimmed number in Text6.
                    sql = "Select asmno ,asmname ,dateofjoin , rsmno from asm where asmno = " & Val(LTrim(RTrim(.Text6.Text))) & ""
                    RSSP.Open(sql, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                    RecPresent = RSSP.RecordCount
                    If RecPresent > 0 Then RSSP.Delete()
                    If Not RSSP Is Nothing Then RSSP.Close()
                    sCm = "A" & .Text1.Text
                    .TreeView1.Nodes.RemoveByKey(sCm)
                    RecCnt = .Text6.Text
                    .Text6.Text = ""
                    .Text6.Text = RecCnt
                    .Text6.Focus()
                End If
            Else
                MsgBox("First Remove All M.S.R Under This A.S.M !!!", MsgBoxStyle.Information)
            End If
        End With

        RecCnt = Nothing
        sCm = vbNullString
        RecPresent = Nothing
        ans = Nothing
        RecNo = Nothing
        RSSP = Nothing
        SSQL = vbNullString
        sql = vbNullString
    End Sub

    ''' <summary>
    ''' Four-level accept: MSR, ASM, RSM and DSM fields are checked in that order, and duplicate
    ''' names are refused at every level. The four rows are then saved, and their nodes added from
    ''' DSM down to MSR.
    ''' </summary>
    Public Sub SK_AcceptNewMSRNO()
        On Error Resume Next
        Dim TreeKey As String
        Dim TreeKey1 As String
        Dim TreeKey2 As String
        Dim Treekey3 As String
        Dim ans As MsgBoxResult


        With SK_FrmDRAMSR
            If .Text10.Text.Trim = "" Then
                MsgBox("Please Enter M.S.R No. ???", MsgBoxStyle.Information)
                .Text10.Focus()
                Exit Sub
            End If

            If Val(.Text10.Text) <= "0" Then
                MsgBox("M.S.R No. Cannot Be Zero Or Less Than Zero ???", MsgBoxStyle.Information)
                .Text10.Focus()
                Exit Sub
            End If

            If .Text11.Text.Trim = "" Then
                MsgBox("Please Enter M.S.R Name ???", MsgBoxStyle.Information)
                .Text11.Focus()
                Exit Sub
            End If

            If Replace(.MaskEdBox5.Text, " ", "") = "//" Then
                MsgBox("Please Enter Joining Date ???", MsgBoxStyle.Information)
                .MaskEdBox5.Focus()
                Exit Sub
            End If

            If .Text6.Text.Trim = "" Then
                MsgBox("Please Enter A.S.M No. ???", MsgBoxStyle.Information)
                .Text6.Focus()
                Exit Sub
            End If

            If Val(.Text6.Text) <= "0" Then
                MsgBox("A.S.M No. Cannot Be Zero Or Less Than Zero ???", MsgBoxStyle.Information)
                .Text6.Focus()
                Exit Sub
            End If

            If .Text5.Text.Trim = "" Then
                MsgBox("Please Enter A.S.M Name ???", MsgBoxStyle.Information)
                .Text5.Focus()
                Exit Sub
            End If

            If Replace(.MaskEdBox4.Text, " ", "") = "//" Then
                MsgBox("Please Enter Joining Date ???", MsgBoxStyle.Information)
                .MaskEdBox4.Focus()
                Exit Sub
            End If

            If .Text4.Text.Trim = "" Then
                MsgBox("Please Enter R.S.M No. ???", MsgBoxStyle.Information)
                .Text4.Focus()
                Exit Sub
            End If

            If Val(.Text4.Text) <= "0" Then
                MsgBox("R.S.M No. Cannot Be Zero Or Less Than Zero ???", MsgBoxStyle.Information)
                .Text4.Focus()
                Exit Sub
            End If

            If .Text3.Text.Trim = "" Then
                MsgBox("Please Enter R.S.M Name ???", MsgBoxStyle.Information)
                .Text3.Focus()
                Exit Sub
            End If

            If Replace(.MaskEdBox3.Text, " ", "") = "//" Then
                MsgBox("Please Enter Joining Date ???", MsgBoxStyle.Information)
                .MaskEdBox3.Focus()
                Exit Sub
            End If

            If LTrim(RTrim(.Text1.Text)) = "" Then
                MsgBox("Please Enter D.S.M No. ???", MsgBoxStyle.Information)
                .Text1.Focus()
                Exit Sub
            End If

            If Val(.Text1.Text) <= "0" Then
                MsgBox("D.S.M No. Cannot Be Zero Or Less Than Zero ???", MsgBoxStyle.Information)
                .Text1.Focus()
                Exit Sub
            End If

            If LTrim(RTrim(.Text2.Text)) = "" Then
                MsgBox("Please Enter D.S.M Name ???", MsgBoxStyle.Information)
                .Text2.Focus()
                Exit Sub
            End If

            If Replace(.MaskEdBox2.Text, " ", "") = "//" Then
                MsgBox("Please Enter Joining Date ???", MsgBoxStyle.Information)
                .MaskEdBox2.Focus()
                Exit Sub
            End If

            If SK_DplRecord("dsmno", "dsmname", "dsm", .Text1.Text, .Text2.Text, G_Con) = True Then
                MsgBox("Duplicate D.S.M Name Not Allowed ???", MsgBoxStyle.Information)
                .Text2.Focus()
                Exit Sub
            End If

            If SK_DplRecord("rsmno", "rsmname", "rsm", .Text4.Text, .Text3.Text, G_Con) = True Then
                MsgBox("Duplicate R.S.M Name Not Allowed ???", MsgBoxStyle.Information)
                .Text3.Focus()
                Exit Sub
            End If

            If SK_DplRecord("asmno", "asmname", "asm", .Text6.Text, .Text5.Text, G_Con) = True Then
                MsgBox("Duplicate A.S.M Name Not Allowed ???", MsgBoxStyle.Information)
                .Text5.Focus()
                Exit Sub
            End If


            If SK_DplRecord("msrno", "msrname", "msr", .Text10.Text, .Text11.Text, G_Con) = True Then
                MsgBox("Duplicate A.S.M Name Not Allowed ???", MsgBoxStyle.Information)
                .Text11.Focus()
                Exit Sub
            End If

            SK_SaveNewDSMNO()

            SK_SaveNewRSMNO()
            SK_SaveNewASMNO()
            ' Only the MSR save takes the form as an argument. It is given the default instance,
            ' the same one the other saves read.
            SK_SaveNewMSRNO(SK_FrmDRAMSR)

            Treekey3 = "D" & .Text1.Text
            SK_G_Mod_Globalfunction.Sk_AddTviewNode(SK_FrmDRAMSR.TreeView1, "", SK_FrmDRAMSR.Text2.Text, Treekey3, 1, 2)

            TreeKey2 = "R" & .Text4.Text
            SK_G_Mod_Globalfunction.Sk_AddTviewNode(SK_FrmDRAMSR.TreeView1, Treekey3, SK_FrmDRAMSR.Text3.Text, TreeKey2, 1, 2)

            TreeKey1 = "A" & .Text6.Text
            SK_G_Mod_Globalfunction.Sk_AddTviewNode(SK_FrmDRAMSR.TreeView1, TreeKey2, SK_FrmDRAMSR.Text5.Text, TreeKey1, 1, 2)

            TreeKey = "M" & .Text10.Text
            ' Here the MSR node gets images 1 and 2, while the full rebuild and SK_InsertNewMSR
            ' give MSR nodes image 3.
            SK_G_Mod_Globalfunction.Sk_AddTviewNode(SK_FrmDRAMSR.TreeView1, TreeKey1, SK_FrmDRAMSR.Text11.Text, TreeKey, 1, 2)

            If .Command4.Text = "Accept" Then
                ans = MsgBox("Accept ???" & Chr(13) & "Are You Sure ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question)
                If ans = MsgBoxResult.Yes Then
                    ' Unlike the other levels, the name box is not cleared after the next MSR
                    ' number is loaded.
                    .Text10.Text = SK_NewMultiIntSNo("msrno", "msr", G_Con, .MaskEdBox5.Text, "dateofjoin")
                    .Text11.Focus()
                End If
            ElseIf .Command4.Text = "Modify" Then
                ans = MsgBox("Modify ???" & Chr(13) & "Are You Sure ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question)
                If ans = MsgBoxResult.Yes Then
                    .Text10.Focus()
                End If
            End If

        End With

        TreeKey = vbNullString
        TreeKey1 = vbNullString
        TreeKey2 = vbNullString
        Treekey3 = vbNullString
        ans = Nothing
    End Sub

    ''' <summary>
    ''' Deletes the MSR numbered in Text10 only when partysharedetail has no rows for it. This check
    ''' is on party sharing, not on child records.
    ''' </summary>
    Public Sub SK_DeletePrevMSRNO()
        On Error Resume Next
        Dim RecCnt As Integer
        Dim sCm As String
        Dim ans As MsgBoxResult
        Dim RecNo As Integer
        Dim RecPresent As Integer
        Dim RSSP As ADODB.Recordset
        Dim sql As String

        With SK_FrmDRAMSR
            RSSP = New ADODB.Recordset
            Dim SSQL As String
            SSQL = "Select * from partysharedetail where msrno = " & Val(.Text10.Text)
            RSSP.Open(SSQL, G_Con, ADODB.CursorTypeEnum.adOpenStatic)
            RecNo = RSSP.RecordCount

            If Not RSSP Is Nothing Then RSSP.Close()

            If RecNo = 0 Then
                ans = MsgBox("Delete M.S.R ???" & Chr(13) & "Are You Sure ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question)
                If ans = MsgBoxResult.Yes Then
                    ' The MSR row is selected by number through a locked static recordset so that
                    ' Delete can act on it.
                    sql = "Select msrno ,msrname ,dateofjoin , asmno from msr where msrno = " & Val(.Text10.Text) & ""
                    RSSP.Open(sql, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                    RecPresent = RSSP.RecordCount
                    If RecPresent > 0 Then RSSP.Delete()
                    If Not RSSP Is Nothing Then RSSP.Close()
                    sCm = "M" & .Text10.Text
                    .TreeView1.Nodes.RemoveByKey(sCm)
                    RecCnt = .Text10.Text
                    .Text10.Text = ""
                    .Text10.Text = RecCnt
                    .Text10.Focus()
                End If
            Else
                MsgBox("Please First Remove All Party Sharing ???", MsgBoxStyle.Information)
            End If
        End With

        RecCnt = Nothing
        sCm = vbNullString
        ans = Nothing
        RecNo = Nothing
        RecPresent = Nothing
        RSSP = Nothing
        sql = vbNullString
    End Sub

    ''' <summary>
    ''' Quick-add of a DSM by name. It prompts with Sk_Massagebox, takes the next number, adds a
    ''' root node D plus that number, and inserts a row dated today. An empty answer does nothing.
    ''' </summary>
    Public Sub Sk_InsertNDSM()
        On Error Resume Next
        Dim SnoKey As String
        Dim TmpString As String
        Dim Cnt As String
        Dim CmpName As String
        Dim CmpCode As String
        Dim Rs_SK_Mergecode As ADODB.Recordset
        Dim NodeTxt As TreeNode
        Dim sql As String
        Dim sql1 As String

        With SK_FrmDRAMSR

            Rs_SK_Mergecode = New ADODB.Recordset
            CmpName = Sk_Massagebox("Enter New DSM Name", "D.S.P_M")

            If CmpName <> "" Then
                CmpCode = SK_NewMultiIntSNo("dsmno", "dsm", G_Con)

                ' A duplicate name only skips the node and the insert; the XXX cleanup below still
                ' runs.
                If SK_DplRecord("dsmno", "dsmname", "dsm", CmpCode, CmpName, G_Con) = True Then
                    MsgBox("Duplicate D.S.M Name Not Allowed ???", MsgBoxStyle.Information)
                Else
                    Cnt = "D" & CmpCode
                    TmpString = CmpName
                    ' The tree node is added before the database row is written.
                    NodeTxt = .TreeView1.Nodes.Add(Cnt, TmpString)
                    NodeTxt.ImageIndex = 1
                    NodeTxt.SelectedImageIndex = 2
                    NodeTxt.EnsureVisible()

                    ' The query by the new number is opened only to get an updatable recordset for
                    ' AddNew.
                    sql = "Select dsmno ,dsmname ,dateofjoin from dsm Where dsmno = (" & Val(CmpCode) & ")"
                    Rs_SK_Mergecode.Open(sql, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                    Rs_SK_Mergecode.AddNew()
                    Rs_SK_Mergecode.Fields(0).Value = CmpCode
                    Rs_SK_Mergecode.Fields(1).Value = CmpName
                    ' The date is stored as dd/MM/yyyy text, the same form the mask boxes use.
                    Rs_SK_Mergecode.Fields(2).Value = Format(Today, "dd/MM/yyyy")
                    Rs_SK_Mergecode.Update()

                    If Not Rs_SK_Mergecode Is Nothing Then Rs_SK_Mergecode.Close()
                End If

                ' Example: number 14 gives the Sno dsm14, and that XXX row is removed.
                SnoKey = "dsm" & CmpCode
                sql1 = "Delete * From XXX Where Ltrim(Rtrim(Sno)) = '" & SnoKey.Trim & "'"
                Rs_SK_Mergecode.Open(sql1, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
            End If
        End With

        SnoKey = vbNullString
        TmpString = vbNullString
        Cnt = vbNullString
        CmpName = vbNullString
        CmpCode = vbNullString
        Rs_SK_Mergecode = Nothing
        NodeTxt = Nothing
        sql = vbNullString
        sql1 = vbNullString
    End Sub

    ''' <summary>
    ''' Adds an RSM under the DSM identified by Source, a node key. A D key is used directly. An R
    ''' key is resolved by looking up that RSM's dsmno, so the new RSM becomes its sibling. Example:
    ''' Source R7 whose row has dsmno 3 gives KeyTag 3 and parent key D3.
    ''' </summary>
    Public Sub SK_InsertNewRSM(ByRef Source)
        On Error Resume Next
        Dim SnoKey As String
        Dim Word1 As String
        Dim word As String
        Dim TmpString As String
        Dim MyKey As String
        Dim KeyTag As String
        Dim Cnt As Integer
        Dim CmpName As String
        Dim RSMNo As String
        Dim RSMRs As ADODB.Recordset
        Dim NodeTxt As TreeNode
        Dim sql As String
        Dim sql2 As String
        Dim sql1 As String

        With SK_FrmDRAMSR

            CmpName = Sk_Massagebox("Enter New R.S.M Name", "R.S.M")

            If CmpName <> "" Then
                RSMRs = New ADODB.Recordset
                ' Any other leading letter leaves MyKey and KeyTag empty.
                Select Case Left(Trim(Source), 1)
                    Case "D"
                        Cnt = Source.ToString.Trim.Length
                        KeyTag = Right(Trim(Source), Cnt - 1)
                        MyKey = Source

                    Case "R"

                        Cnt = Source.ToString.Trim.Length
                        TmpString = Right(Trim(Source), Cnt - 1)
                        sql = "Select rsmno ,rsmname ,dateofjoin , dsmno from rsm where rsmno = (" & Val(TmpString) & ")"
                        RSMRs.Open(sql, G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                        ' Index 3 is dsmno in this column list, so KeyTag becomes the parent DSM
                        ' number.
                        KeyTag = RSMRs.Fields(3).Value
                        If Not RSMRs Is Nothing Then RSMRs.Close()
                        MyKey = "D" & KeyTag

                End Select

                RSMNo = SK_NewMultiIntSNo("rsmno", "rsm", G_Con)

                If SK_DplRecord("rsmno", "rsmname", "rsm", RSMNo, CmpName, G_Con) = True Then
                    MsgBox("Duplicate R.S.M Name Not Allowed ???", MsgBoxStyle.Information)
                Else
                    word = "R" & RSMNo
                    Word1 = CmpName
                    ' The parent node is searched across the whole tree, and the new node is added
                    ' under the first match.
                    NodeTxt = .TreeView1.Nodes.Find(MyKey, True)(0).Nodes.Add(word, Word1)
                    NodeTxt.ImageIndex = 1
                    NodeTxt.SelectedImageIndex = 2
                    NodeTxt.EnsureVisible()

                    sql2 = "Select rsmno ,rsmname ,dateofjoin , dsmno from rsm Where rsmno = (" & Val(RSMNo) & ")"
                    RSMRs.Open(sql2, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                    RSMRs.AddNew()
                    RSMRs.Fields(0).Value = RSMNo
                    RSMRs.Fields(1).Value = CmpName
                    RSMRs.Fields(2).Value = Format(Today, "dd/MM/yyyy")
                    ' KeyTag supplies the parent dsmno, converted with Val.
                    RSMRs.Fields(3).Value = Val(KeyTag)
                    RSMRs.Update()

                    If Not RSMRs Is Nothing Then RSMRs.Close()
                End If

                ' The XXX cleanup uses the prefix rsm plus the new number, e.g. rsm9, and runs
                ' whether or not the insert happened.
                SnoKey = "rsm" & RSMNo
                sql1 = "Delete * From XXX Where Ltrim(Rtrim(Sno)) = '" & SnoKey.Trim & "'"
                RSMRs.Open(sql1, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
            End If
        End With
        SnoKey = vbNullString
        Word1 = vbNullString
        word = vbNullString
        TmpString = vbNullString
        MyKey = vbNullString
        KeyTag = vbNullString
        Cnt = Nothing
        CmpName = vbNullString
        RSMNo = vbNullString
        RSMRs = Nothing
        NodeTxt = Nothing
        sql = vbNullString
        sql2 = vbNullString
        sql1 = vbNullString
    End Sub

    ''' <summary>
    ''' Adds an ASM under an RSM, taken either from an R key or from the parent of an A key. The
    ''' duplicate check here uses SK_DuplicateRecord, which takes no connection argument, instead of
    ''' SK_DplRecord.
    ''' </summary>
    Public Sub SK_InsertNewASM(ByRef Source)
        On Error Resume Next
        Dim SnoKey As String
        Dim Word1 As String
        Dim word As String
        Dim TmpString As String
        Dim MyKey As String
        Dim KeyTag As String
        Dim Cnt As Integer
        Dim CmpName As String
        Dim ASMNo As String
        Dim ASMRs As ADODB.Recordset
        Dim NodeTxt As TreeNode
        Dim sql As String
        Dim sql2 As String
        Dim sql1 As String

        With SK_FrmDRAMSR

            CmpName = Sk_Massagebox("Enter New A.S.M Name", "A.S.M")

            If CmpName <> "" Then
                ASMRs = New ADODB.Recordset
                Select Case Left(Trim(Source), 1)
                    Case "R"
                        Cnt = Source.ToString.Trim.Length
                        KeyTag = Right(Trim(Source), Cnt - 1)
                        MyKey = Source

                    Case "A"
                        Cnt = Source.ToString.Trim.Length
                        TmpString = Right(Trim(Source), Cnt - 1)
                        sql = "Select asmno ,asmname ,dateofjoin , rsmno from asm where asmno = (" & Val(TmpString) & ")"
                        ASMRs.Open(sql, G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                        ' Index 3 is rsmno here, so the new ASM is placed under the same RSM as
                        ' the selected one.
                        KeyTag = ASMRs.Fields(3).Value
                        MyKey = "R" & KeyTag
                        If Not ASMRs Is Nothing Then ASMRs.Close()
                End Select


                ASMNo = SK_NewMultiIntSNo("asmno", "asm", G_Con)
                If SK_DuplicateRecord("asmno", "asmname", "asm", ASMNo, CmpName) = True Then
                    MsgBox("Duplicate A.S.M Name Not Allowed ???", MsgBoxStyle.Information)
                Else
                    word = "A" & ASMNo
                    Word1 = CmpName
                    NodeTxt = .TreeView1.Nodes.Find(MyKey, True)(0).Nodes.Add(word, Word1)
                    NodeTxt.ImageIndex = 1
                    NodeTxt.SelectedImageIndex = 2
                    NodeTxt.EnsureVisible()

                    sql2 = "Select asmno ,asmname ,dateofjoin , rsmno from asm Where asmno = (" & Val(ASMNo) & ")"
                    ASMRs.Open(sql2, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                    ASMRs.AddNew()
                    ASMRs.Fields(0).Value = ASMNo
                    ASMRs.Fields(1).Value = CmpName
                    ASMRs.Fields(2).Value = Format(Today, "dd/MM/yyyy")
                    ASMRs.Fields(3).Value = Val(KeyTag)
                    ASMRs.Update()

                    If Not ASMRs Is Nothing Then ASMRs.Close()
                End If

                ' Example: ASM number 6 gives the Sno asm6, and that XXX row is removed.
                SnoKey = "asm" & ASMNo
                sql1 = "Delete * From XXX Where Ltrim(Rtrim(Sno)) = '" & SnoKey.Trim & "'"
                ASMRs.Open(sql1, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
            End If

        End With

        SnoKey = vbNullString
        Word1 = vbNullString
        word = vbNullString
        TmpString = vbNullString
        MyKey = vbNullString
        KeyTag = vbNullString
        Cnt = Nothing
        CmpName = vbNullString
        ASMNo = vbNullString
        ASMRs = Nothing
        NodeTxt = Nothing
        sql = vbNullString
        sql2 = vbNullString
        sql1 = vbNullString
    End Sub

    ''' <summary>
    ''' Adds an MSR under an ASM, taken either from an A key or from the parent of an M key. The
    ''' node gets image 3, as in the tree rebuild, and the XXX row with Sno msr plus the new number
    ''' is removed.
    ''' </summary>
    Public Sub SK_InsertNewMSR(ByRef Source)
        On Error Resume Next

        Dim SnoKey As String
        Dim Word1 As String
        Dim word As String
        Dim TmpString As String
        Dim MyKey As String
        Dim KeyTag As String
        Dim Cnt As Integer
        Dim CmpName As String
        Dim MSRNo As String
        Dim MSRRs As ADODB.Recordset
        Dim NodeTxt As TreeNode
        Dim sql As String
        Dim sql2 As String
        Dim sql1 As String

        With SK_FrmDRAMSR

            CmpName = Sk_Massagebox("Enter New M.S.R Name", "M.S.R")
            If CmpName <> "" Then
                MSRRs = New ADODB.Recordset
                Select Case Left(Trim(Source), 1)
                    Case "A"
                        Cnt = Source.ToString.Trim.Length
                        KeyTag = Right(Trim(Source), Cnt - 1)
                        MyKey = Source

                    Case "M"
                        Cnt = Source.ToString.Trim.Length
                        TmpString = Right(Trim(Source), Cnt - 1)
                        sql = "Select msrno ,msrname ,dateofjoin , asmno from msr where msrno = (" & Val(TmpString) & ")"
                        MSRRs.Open(sql, G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                        ' Index 3 is asmno here, so an M key resolves to the ASM that owns the
                        ' selected MSR.
                        KeyTag = MSRRs.Fields(3).Value
                        If Not MSRRs Is Nothing Then MSRRs.Close()
                        MyKey = "A" & KeyTag
                End Select


                MSRNo = SK_NewMultiIntSNo("msrno", "msr", G_Con)

                If SK_DuplicateRecord("msrno", "msrname", "msr", MSRNo, CmpName) = True Then
                    MsgBox("Duplicate M.S.R Name Not Allowed ???", MsgBoxStyle.Information)
                Else
                    word = "M" & MSRNo
                    Word1 = CmpName
                    NodeTxt = .TreeView1.Nodes.Find(MyKey, True)(0).Nodes.Add(word, Word1)
                    NodeTxt.ImageIndex = 3
                    NodeTxt.SelectedImageIndex = 3
                    NodeTxt.EnsureVisible()

                    sql2 = "Select msrno ,msrname ,dateofjoin , asmno from msr Where msrno = (" & Val(MSRNo) & ")"
                    MSRRs.Open(sql2, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                    MSRRs.AddNew()
                    MSRRs.Fields(0).Value = MSRNo
                    MSRRs.Fields(1).Value = CmpName
                    MSRRs.Fields(2).Value = Format(Today, "dd/MM/yyyy")
                    MSRRs.Fields(3).Value = Val(KeyTag)
                    MSRRs.Update()

                    If Not MSRRs Is Nothing Then MSRRs.Close()
                End If

                SnoKey = "msr" & MSRNo
                sql1 = "Delete * From XXX Where Ltrim(Rtrim(Sno)) = '" & SnoKey.Trim & "'"
                MSRRs.Open(sql1, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
            End If

        End With

        SnoKey = vbNullString
        Word1 = vbNullString
        word = vbNullString
        TmpString = vbNullString
        MyKey = vbNullString
        KeyTag = vbNullString
        Cnt = Nothing
        CmpName = vbNullString
        MSRNo = vbNullString
        MSRRs = Nothing
        NodeTxt = Nothing
        sql = vbNullString
        sql2 = vbNullString
        sql1 = vbNullString
    End Sub

    ''' <summary>
    ''' Deletes one hierarchy entry chosen by a letter-plus-number value read from the tree. D, R
    ''' and A entries are refused while child rows reference them, and the message reports how many.
    ''' An M entry is deleted after confirmation with no child check. After a delete, tree item Y is
    ''' removed; after a refusal, it is selected and scrolled into view.
    ''' </summary>
    Public Sub RemoveDSMRSMASMMSR()
        On Error Resume Next
        Dim RecPresent As Integer
        Dim ans As MsgBoxResult
        Dim RecP As Integer
        Dim CmpCode As String
        Dim Strt As String
        Dim GrpCode As Integer
        Dim X As Integer
        Dim Y As Object
        Dim RSRU As New ADODB.Recordset
        Dim sql As String
        Dim sql1 As String
        Dim sql2 As String
        Dim sql3 As String
        Dim sql4 As String
        Dim sql5 As String
        Dim TmpString As String

        With SK_FrmDRAMSR

            Y = .TreeView1.SelectedImageIndex
            X = .TreeView1.ImageKey
            ' X is split the same way as the node keys: the first character gives the level and
            ' the rest gives the number.
            GrpCode = X.ToString.Trim.Length
            Strt = Left(Trim(X), 1)
            CmpCode = Right(Trim(X), GrpCode - 1)

            Select Case Strt

                Case "D"
                    ' Counts the RSMs under this DSM; e.g. a count of 2 shows Cannot Remove , It
                    ' has 2 R.S.M.
                    sql = "Select rsmno ,rsmname ,dateofjoin , dsmno from rsm where dsmno = (" & Val(CmpCode) & ")"
                    RSRU.Open(sql, G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                    RecP = RSRU.RecordCount
                    If Not RSRU Is Nothing Then RSRU.Close()

                    If RecP = 0 Then
                        ans = MsgBox("Delete M.S.R ???" & Chr(13) & "Are You Sure ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question)
                        If ans = MsgBoxResult.Yes Then
                            sql1 = "Select dsmno ,dsmname ,dateofjoin  from dsm where dsmno = (" & Val(CmpCode) & ")"
                            RSRU.Open(sql1, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                            RecPresent = RSRU.RecordCount
                            If RecPresent > 0 Then RSRU.Delete()
                            If Not RSRU Is Nothing Then RSRU.Close()
                            .TreeView1.Nodes.Remove(Y)
                        End If
                    Else
                        MsgBox("Cannot Remove , It has " & RecP & " R.S.M")
                        .TreeView1.Nodes.Item(Y).Selected = True
                        .TreeView1.Nodes.Item(Y).EnsureVisible()
                    End If

                Case "R"
                    ' Counts the ASMs under this RSM; only a count of 0 leads to the confirmation
                    ' prompt.
                    sql2 = "Select asmno ,asmname ,dateofjoin , rsmno from asm where rsmno = (" & Val(CmpCode) & ")"
                    RSRU.Open(sql2, G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                    RecP = RSRU.RecordCount
                    If Not RSRU Is Nothing Then RSRU.Close()
                    If RecP = 0 Then
                        ans = MsgBox("Delete M.S.R ???" & Chr(13) & "Are You Sure ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question)
                        If ans = MsgBoxResult.Yes Then
                            sql3 = "Select rsmno ,rsmname ,dateofjoin , dsmno from rsm where rsmno = (" & Val(CmpCode) & ")"
                            RSRU.Open(sql3, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                            RecPresent = RSRU.RecordCount
                            If RecPresent > 0 Then RSRU.Delete()
                            If Not RSRU Is Nothing Then RSRU.Close()
                            .TreeView1.Nodes.Remove(Y)
                        End If
                    Else
                        MsgBox("Cannot Remove , It has " & RecP & " A.S.M")
                        .TreeView1.Nodes.Item(Y).Selected = True
                        .TreeView1.Nodes.Item(Y).EnsureVisible()
                    End If

                Case "A"
                    ' Counts the MSRs under this ASM before the delete is offered.
                    sql4 = "Select msrno ,msrname ,dateofjoin , asmno from msr where asmno = (" & Val(CmpCode) & ")"
                    RSRU.Open(sql4, G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                    RecP = RSRU.RecordCount
                    If Not RSRU Is Nothing Then RSRU.Close()
                    If RecP = 0 Then
                        ans = MsgBox("Delete M.S.R ???" & Chr(13) & "Are You Sure ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question)
                        If ans = MsgBoxResult.Yes Then
                            sql5 = "Select asmno ,asmname ,dateofjoin , rsmno from asm where asmno = (" & Val(CmpCode) & ")"
                            RSRU.Open(sql5, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                            RecPresent = RSRU.RecordCount
                            If RecPresent > 0 Then RSRU.Delete()
                            If Not RSRU Is Nothing Then RSRU.Close()
                            .TreeView1.Nodes.Remove(Y)
                        End If
                    Else
                        MsgBox("Cannot Remove , It has " & RecP & " M.S.R")
                        .TreeView1.Nodes.Item(Y).Selected = True
                        .TreeView1.Nodes.Item(Y).EnsureVisible()
                    End If

                Case "M"
                    ans = MsgBox("Delete M.S.R ???" & Chr(13) & "Are You Sure ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question)
                    If ans = MsgBoxResult.Yes Then
                        TmpString = "Select msrno ,msrname ,dateofjoin , asmno from msr where msrno = (" & Val(CmpCode) & ")"
                        RSRU.Open(TmpString, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                        RecPresent = RSRU.RecordCount
                        If RecPresent > 0 Then RSRU.Delete()
                        If Not RSRU Is Nothing Then RSRU.Close()
                        .TreeView1.Nodes.Remove(Y)
                    End If

            End Select

        End With
        RecPresent = Nothing
        ans = Nothing
        RecP = Nothing
        CmpCode = vbNullString
        Strt = vbNullString
        GrpCode = Nothing
        X = Nothing
        Y = Nothing
        RSRU = Nothing
        sql = vbNullString
        sql1 = vbNullString
        sql2 = vbNullString
        sql3 = vbNullString
        sql4 = vbNullString
        sql5 = vbNullString
        TmpString = vbNullString
    End Sub

    ''' <summary>
    ''' Lists every named DSM in MSHFlexGrid1, ordered by name, and shows Frame10 around the grid.
    ''' Text13 is set to D, the letter the tree keys use for this level.
    ''' </summary>
    Public Sub Sk_DSMGrid()
        On Error Resume Next
        Dim myRs As ADODB.Recordset
        Dim sql As String

        With SK_FrmDRAMSR
            .Label1.Text = ""
            .Text13.Text = "D"
            .MSHFlexGrid1.Clear()
            ' Two rows with one fixed row leave a header and one empty body row when the query
            ' returns nothing.
            .MSHFlexGrid1.Rows = 2
            .MSHFlexGrid1.Cols = 3
            .MSHFlexGrid1.FixedRows = 1
            .MSHFlexGrid1.FixedCols = 0
            myRs = New ADODB.Recordset
            sql = "Select dsmno ,dsmname ,dateofjoin from dsm Where dsmname is not null order BY dsmname"
            myRs.Open(sql, G_Con, ADODB.CursorTypeEnum.adOpenDynamic)

            ' The recordset is bound only when it has rows; an empty result keeps the blank grid.
            If Not myRs.EOF Then
                .MSHFlexGrid1.Recordset = myRs
            End If

            If Not myRs Is Nothing Then myRs.Close()

            ' Column 0 holds the number, 1 the name and 2 the joining date, matching the SELECT
            ' order.
            .MSHFlexGrid1.TextMatrix(0, 0) = "NO"
            .MSHFlexGrid1.ColWidth(0) = 550
            .MSHFlexGrid1.ColAlignment(0) = 1
            .MSHFlexGrid1.ColAlignmentFixed(0) = 1

            .MSHFlexGrid1.TextMatrix(0, 1) = "DSM NAME"
            .MSHFlexGrid1.ColWidth(1) = 2600
            .MSHFlexGrid1.ColAlignment(1) = 1
            .MSHFlexGrid1.ColAlignmentFixed(1) = 1

            .MSHFlexGrid1.TextMatrix(0, 2) = "JOINING DATE"
            .MSHFlexGrid1.ColWidth(2) = 1
            .MSHFlexGrid1.ColAlignment(2) = 1
            .MSHFlexGrid1.ColAlignmentFixed(2) = 1


            With .Frame10
                .Height = 425
                .Left = 528
                .Top = -8
                .Width = 241
                .Visible = True
            End With

            ' Column 1 of the current row becomes the current cell and gets a back colour, so the
            ' name column is highlighted when the grid takes focus.
            .MSHFlexGrid1.Col = 1
            .MSHFlexGrid1.Focus()
            .MSHFlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
        End With

        myRs = Nothing
        sql = vbNullString
    End Sub

    ''' <summary>
    ''' Same grid for rsm rows, with Text13 set to R.
    ''' </summary>
    Public Sub Sk_RSMGrid()
        On Error Resume Next
        Dim myRs As ADODB.Recordset
        Dim sql As String

        With SK_FrmDRAMSR
            .Label1.Text = ""
            .Text13.Text = "R"
            .MSHFlexGrid1.Clear()
            .MSHFlexGrid1.Rows = 2
            .MSHFlexGrid1.Cols = 3

            .MSHFlexGrid1.FixedRows = 1
            .MSHFlexGrid1.FixedCols = 0

            myRs = New ADODB.Recordset
            sql = "Select rsmno ,rsmname ,dateofjoin from rsm Where rsmname is not null order BY rsmname"
            myRs.Open(sql, G_Con, ADODB.CursorTypeEnum.adOpenDynamic)

            If Not myRs.EOF Then
                .MSHFlexGrid1.Recordset = myRs
            End If

            If Not myRs Is Nothing Then myRs.Close()

            .MSHFlexGrid1.TextMatrix(0, 0) = "NO"
            .MSHFlexGrid1.ColWidth(0) = 550
            .MSHFlexGrid1.ColAlignment(0) = 1
            .MSHFlexGrid1.ColAlignmentFixed(0) = 1

            .MSHFlexGrid1.TextMatrix(0, 1) = "RSM NAME"
            .MSHFlexGrid1.ColWidth(1) = 2600
            .MSHFlexGrid1.ColAlignment(1) = 1
            .MSHFlexGrid1.ColAlignmentFixed(1) = 1

            .MSHFlexGrid1.TextMatrix(0, 2) = "JOINING DATE"
            .MSHFlexGrid1.ColWidth(2) = 1
            .MSHFlexGrid1.ColAlignment(2) = 1
            .MSHFlexGrid1.ColAlignmentFixed(2) = 1

            With .Frame10
                .Height = 425
                .Left = 528
                .Top = -8
                .Width = 241
                .Visible = True
            End With

            .MSHFlexGrid1.Col = 1
            .MSHFlexGrid1.Focus()
            .MSHFlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
        End With
        myRs = Nothing
        sql = vbNullString

    End Sub

    ''' <summary>
    ''' Same grid for asm rows, with Text13 set to A.
    ''' </summary>
    Public Sub Sk_ASMGrid()
        On Error Resume Next
        Dim myRs As ADODB.Recordset
        Dim sql As String

        With SK_FrmDRAMSR
            .Label1.Text = ""
            .Text13.Text = "A"
            .MSHFlexGrid1.Clear()
            .MSHFlexGrid1.Rows = 2
            .MSHFlexGrid1.Cols = 3

            .MSHFlexGrid1.FixedRows = 1
            .MSHFlexGrid1.FixedCols = 0

            myRs = New ADODB.Recordset
            sql = "Select asmno ,asmname ,dateofjoin from asm Where asmname is not null order BY asmname"
            myRs.Open(sql, G_Con, ADODB.CursorTypeEnum.adOpenDynamic)

            If Not myRs.EOF Then
                .MSHFlexGrid1.Recordset = myRs
            End If

            If Not myRs Is Nothing Then myRs.Close()

            .MSHFlexGrid1.TextMatrix(0, 0) = "NO"
            .MSHFlexGrid1.ColWidth(0) = 550
            .MSHFlexGrid1.ColAlignment(0) = 1
            .MSHFlexGrid1.ColAlignmentFixed(0) = 1

            .MSHFlexGrid1.TextMatrix(0, 1) = "ASM NAME"
            .MSHFlexGrid1.ColWidth(1) = 2600
            .MSHFlexGrid1.ColAlignment(1) = 1
            .MSHFlexGrid1.ColAlignmentFixed(1) = 1

            .MSHFlexGrid1.TextMatrix(0, 2) = "JOINING DATE"
            .MSHFlexGrid1.ColWidth(2) = 1
            .MSHFlexGrid1.ColAlignment(2) = 1
            .MSHFlexGrid1.ColAlignmentFixed(2) = 1

            With .Frame10
                .Height = 425
                .Left = 528
                .Top = -8
                .Width = 241
                .Visible = True
            End With

            .MSHFlexGrid1.Col = 1
            .MSHFlexGrid1.Focus()
            .MSHFlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
        End With

        myRs = Nothing
        sql = vbNullString
    End Sub

    ''' <summary>
    ''' Same grid for msr rows, with Text13 set to M.
    ''' </summary>
    Public Sub Sk_MSRGrid()
        On Error Resume Next
        Dim myRs As ADODB.Recordset
        Dim sql As String

        With SK_FrmDRAMSR
            .Label1.Text = ""
            .Text13.Text = "M"
            .MSHFlexGrid1.Clear()
            .MSHFlexGrid1.Rows = 2
            .MSHFlexGrid1.Cols = 3

            .MSHFlexGrid1.FixedRows = 1
            .MSHFlexGrid1.FixedCols = 0

            myRs = New ADODB.Recordset
            sql = "Select msrno ,msrname ,dateofjoin from msr Where msrname is not null order BY msrname"
            myRs.Open(sql, G_Con, ADODB.CursorTypeEnum.adOpenDynamic)

            If Not myRs.EOF Then
                .MSHFlexGrid1.Recordset = myRs
            End If

            If Not myRs Is Nothing Then myRs.Close()
            .MSHFlexGrid1.TextMatrix(0, 0) = "NO"
            .MSHFlexGrid1.ColWidth(0) = 550
            .MSHFlexGrid1.ColAlignment(0) = 1
            .MSHFlexGrid1.ColAlignmentFixed(0) = 1

            .MSHFlexGrid1.TextMatrix(0, 1) = "MSR NAME"
            .MSHFlexGrid1.ColWidth(1) = 2600
            .MSHFlexGrid1.ColAlignment(1) = 1
            .MSHFlexGrid1.ColAlignmentFixed(1) = 1

            .MSHFlexGrid1.TextMatrix(0, 2) = "JOINING DATE"
            .MSHFlexGrid1.ColWidth(2) = 1
            .MSHFlexGrid1.ColAlignment(2) = 1
            .MSHFlexGrid1.ColAlignmentFixed(2) = 1

            With .Frame10
                .Height = 425
                .Left = 528
                .Top = -8
                .Width = 241
                .Visible = True
            End With

            .MSHFlexGrid1.Col = 1
            .MSHFlexGrid1.Focus()
            .MSHFlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
        End With

        myRs = Nothing
        sql = vbNullString
    End Sub

End Module
