Option Strict Off
Option Explicit On
''' <summary>
''' Storage of the custom QC screens drawn on Sk_FrmPartyQCmaster: QCmaster holds the screen
''' (Sno, Formname, Prefix, Startno, Reportfilename), QCmasterdetail one row per control and
''' QCMastergriddata the fixed cell texts of each grid, in the form Sk_ModPartyQCEntry reads back.
''' On the designer, List1-6 and List16 keep the indexes of the live TXT, LBL, CMB, CMD, MSK, MSH
''' and MTXT controls; the heading lists (List12-15, List18), the combo link lists (List7-9) and
''' the grid lists (List10-11) are kept by index - 1 and never shrink.
''' </summary>
Module Sk_ModPartyQCMaster

    ' Runs a parameterised action query against the company file.
    Private Sub QCExec(ByVal P_Sql As String, ByVal ParamArray P_Values() As Object)
        Dim Cmd As New ADODB.Command
        Cmd.ActiveConnection = G_Con
        Cmd.CommandText = P_Sql
        For Each V As Object In P_Values
            Cmd.Parameters.Append(Cmd.CreateParameter("p", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, Math.Max(1, CStr(V).Length), CStr(V)))
        Next
        Cmd.Execute()
    End Sub

    ''' <summary>True when index P_Ind is in P_List.</summary>
    Public Function Sk_Ctrllist(ByVal P_Ind As Integer, ByVal P_List As ListBox) As Boolean
        For Each Itm As Object In P_List.Items
            If Val(Itm) = P_Ind Then Return True
        Next
        Return False
    End Function

    Public Sub Sk_RemoveCtrlList(ByVal P_Ind As Integer, ByVal P_List As ListBox)
        For I As Integer = P_List.Items.Count - 1 To 0 Step -1
            If Val(P_List.Items(I)) = P_Ind Then P_List.Items.RemoveAt(I)
        Next
    End Sub

    ''' <summary>Unloads every drawn control and empties the lists.</summary>
    Public Sub Sk_ClearCtrlList()
        On Error Resume Next
        With Sk_FrmPartyQCmaster
            For Each Itm As Object In .List1.Items : .Text5.Unload(CShort(Itm)) : Next
            For Each Itm As Object In .List2.Items : .Label5.Unload(CShort(Itm)) : Next
            For Each Itm As Object In .List3.Items : .Combo1.Unload(CShort(Itm)) : Next
            For Each Itm As Object In .List4.Items : .Command5.Unload(CShort(Itm)) : Next
            For Each Itm As Object In .List5.Items : .MaskEdBox1.Unload(CShort(Itm)) : Next
            For Each Itm As Object In .List6.Items : .MSHFlexGrid1.Unload(CShort(Itm)) : Next
            For Each Itm As Object In .List16.Items : .Text24.Unload(CShort(Itm)) : Next
            For Each L As ListBox In New ListBox() {.List1, .List2, .List3, .List4, .List5, .List6, .List7, .List8, .List9, .List10, .List11, .List12, .List13, .List14, .List15, .List16, .List18}
                L.Items.Clear()
            Next
            .Combo3.Text = "" : .Combo4.Text = "" : .Combo5.Text = ""
        End With
    End Sub

    ''' <summary>Table names of the company file for the combo link (Combo3).</summary>
    Public Sub Sk_GetCmbLinkTables()
        On Error Resume Next
        Dim Rs As ADODB.Recordset = G_Con.OpenSchema(ADODB.SchemaEnum.adSchemaTables)
        With Sk_FrmPartyQCmaster
            .Combo3.Items.Clear()
            Do While Not Rs.EOF
                If CStr(Rs.Fields("TABLE_TYPE").Value) = "TABLE" And Not CStr(Rs.Fields("TABLE_NAME").Value).ToUpper.StartsWith("MSYS") Then .Combo3.Items.Add(Rs.Fields("TABLE_NAME").Value)
                Rs.MoveNext()
            Loop
        End With
        Rs.Close()
    End Sub

    ''' <summary>Field names of table P_Table into P_Cmb.</summary>
    Public Sub Sk_GetTableFields(ByVal P_Table As String, ByVal P_Cmb As ComboBox)
        On Error Resume Next
        P_Cmb.Items.Clear()
        If P_Table = "" Then Exit Sub
        Dim Rs As New ADODB.Recordset
        Rs.Open("Select * From [" & P_Table.Replace("]", "") & "] Where 1 = 0", G_Con, ADODB.CursorTypeEnum.adOpenStatic)
        For I As Integer = 0 To Rs.Fields.Count - 1
            P_Cmb.Items.Add(Rs.Fields(I).Name)
        Next
        Rs.Close()
    End Sub

    ' Combo P_Ind: its table, link (stored) field and view (shown) field.
    Public Sub Sk_GetCmbLinkDetail(ByVal P_Ind As Integer)
        On Error Resume Next
        With Sk_FrmPartyQCmaster
            .Combo3.Text = VB6.GetItemString(.List7, P_Ind - 1).Trim
            Sk_GetTableFields(.Combo3.Text, .Combo4)
            Sk_GetTableFields(.Combo3.Text, .Combo5)
            .Combo4.Text = VB6.GetItemString(.List8, P_Ind - 1).Trim
            .Combo5.Text = VB6.GetItemString(.List9, P_Ind - 1).Trim
        End With
    End Sub

    Public Sub Sk_SetCmbLinkDetail(ByVal P_Ind As Integer)
        On Error Resume Next
        With Sk_FrmPartyQCmaster
            VB6.SetItemString(.List7, P_Ind - 1, .Combo3.Text.Trim)
            VB6.SetItemString(.List8, P_Ind - 1, .Combo4.Text.Trim)
            VB6.SetItemString(.List9, P_Ind - 1, .Combo5.Text.Trim)
        End With
    End Sub

    Public Sub Sk_DelCmbLinkDetail(ByVal P_Ind As Integer)
        On Error Resume Next
        With Sk_FrmPartyQCmaster
            VB6.SetItemString(.List7, P_Ind - 1, " ")
            VB6.SetItemString(.List8, P_Ind - 1, " ")
            VB6.SetItemString(.List9, P_Ind - 1, " ")
        End With
    End Sub

    Public Sub Sk_DelMshFixedDetail(ByVal P_Ind As Integer)
        On Error Resume Next
        With Sk_FrmPartyQCmaster
            VB6.SetItemString(.List10, P_Ind - 1, "0")
            VB6.SetItemString(.List11, P_Ind - 1, "0")
        End With
    End Sub

    ''' <summary>Keys allowed in a view text (the heading a value is stored under): letters, digits and _.</summary>
    Public Function KeyValidateQCmasterViewtext(ByVal KeyAscii As Short) As Short
        If Char.IsLetterOrDigit(ChrW(KeyAscii)) Or KeyAscii = Asc("_") Or KeyAscii = 8 Or KeyAscii = 13 Then Return KeyAscii
        Return 0
    End Function

    ' Puts the edit box P_Nbox (inside P_Container) over the current cell of a drawn grid.
    Public Sub SK_SetcursorQCMasterGrid(ByVal P_Tgt As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByVal P_Nbox As TextBox, ByVal P_Container As Control)
        On Error Resume Next
        P_Mrow = P_Tgt.Row : P_Mcol = P_Tgt.Col
        P_Nbox.Text = P_Tgt.get_TextMatrix(P_Mrow, P_Mcol)
        P_Container.Parent = P_Tgt.Parent
        P_Container.SetBounds(P_Tgt.Left + VB6.TwipsToPixelsX(P_Tgt.CellLeft), P_Tgt.Top + VB6.TwipsToPixelsY(P_Tgt.CellTop), VB6.TwipsToPixelsX(P_Tgt.CellWidth), VB6.TwipsToPixelsY(P_Tgt.CellHeight))
        P_Nbox.SetBounds(0, 0, P_Container.Width, P_Container.Height)
        P_Container.Visible = True
        P_Container.BringToFront()
        P_Nbox.Visible = True
        P_Nbox.Focus()
    End Sub

    ' Arrow keys and Enter keep the typed text in the cell and move on; Escape leaves the grid editor.
    Public Sub SK_MovetoQCMasterGrid(ByVal KeyCode As Integer, ByVal P_Tgt As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByVal P_Nbox As TextBox, ByVal P_Container As Control)
        On Error Resume Next
        Dim R As Integer = P_Tgt.Row, C As Integer = P_Tgt.Col
        Select Case KeyCode
            Case Keys.Up : R -= 1
            Case Keys.Down, Keys.Enter : R += 1
            Case Keys.Left : C -= 1
            Case Keys.Right : C += 1
            Case Keys.Escape
                P_Container.Visible = False
                P_Tgt.Focus()
                Exit Sub
            Case Else
                Exit Sub
        End Select
        P_Tgt.set_TextMatrix(P_Tgt.Row, P_Tgt.Col, P_Nbox.Text)
        If R < 0 Or R > P_Tgt.Rows - 1 Or C < 0 Or C > P_Tgt.Cols - 1 Then Exit Sub
        P_Tgt.Row = R : P_Tgt.Col = C
        SK_SetcursorQCMasterGrid(P_Tgt, P_Nbox, P_Container)
    End Sub

    ''' <summary>F2 list of the saved screens in MSHFlexGrid2 (Frame6); Enter there takes the number into Text1.</summary>
    Public Sub SK_QCmasterGrid()
        On Error Resume Next
        Dim Rs As New ADODB.Recordset
        With Sk_FrmPartyQCmaster
            .Label11.Text = ""
            .MSHFlexGrid2.Clear()
            .MSHFlexGrid2.Rows = 2
            .MSHFlexGrid2.Cols = 2
            .MSHFlexGrid2.FixedRows = 1
            .MSHFlexGrid2.FixedCols = 0
            Rs.Open("Select Sno, Formname From QCmaster Order By Val(Sno)", G_Con, ADODB.CursorTypeEnum.adOpenStatic)
            If Rs.RecordCount > 0 Then .MSHFlexGrid2.Recordset = Rs
            Rs.Close()
            .MSHFlexGrid2.set_TextMatrix(0, 0, "NO.")
            .MSHFlexGrid2.set_TextMatrix(0, 1, "FORM NAME")
            .MSHFlexGrid2.set_ColWidth(0, 800)
            .MSHFlexGrid2.set_ColWidth(1, 4000)
            .Frame6.Visible = True
            .Frame6.BringToFront()
            .MSHFlexGrid2.Focus()
        End With
    End Sub

    Public Sub SK_DeleteQCmasterno()
        On Error Resume Next
        With Sk_FrmPartyQCmaster
            QCExec("Delete From QCMastergriddata Where Val(Sno) = Val(?)", .Text1.Text.Trim)
            QCExec("Delete From QCmasterdetail Where Val(Sno) = Val(?)", .Text1.Text.Trim)
            QCExec("Delete From QCmaster Where Val(Sno) = Val(?)", .Text1.Text.Trim)
            .Text1.Text = SK_NewIntSNo("Sno", "[QCmaster]", G_Con)
            .Text1.Focus()
        End With
    End Sub

    ' One QCmasterdetail row for control P_Ctl of kind P_Type.
    Private Sub AddDetail(ByVal Rs As ADODB.Recordset, ByVal P_Sno As String, ByVal P_Type As String, ByVal P_Ctl As Control, ByVal P_Design As String, ByVal P_View As String)
        Rs.AddNew()
        Rs.Fields("Sno").Value = P_Sno
        Rs.Fields("Type").Value = P_Type
        Rs.Fields("Designtext").Value = P_Design
        Rs.Fields("Viewtext").Value = P_View.Trim
        Rs.Fields("Left").Value = P_Ctl.Left
        Rs.Fields("Top").Value = P_Ctl.Top
        Rs.Fields("Height").Value = P_Ctl.Height
        Rs.Fields("Width").Value = P_Ctl.Width
        Rs.Fields("Tabindex").Value = P_Ctl.TabIndex
    End Sub

    ''' <summary>
    ''' Saves the screen under Text1: the header, every live control and the texts of each grid.
    ''' The counters are the next free index of each kind, as the designer keeps them.
    ''' </summary>
    Public Sub SK_AcceptQCmasterno(ByRef P_TxtId As Integer, ByRef P_LblId As Integer, ByRef P_MskId As Integer, ByRef P_CmbId As Integer, ByRef P_CmdId As Integer, ByRef P_MshId As Integer, ByRef P_MTxtId As Integer)
        On Error GoTo ErrAccept
        Dim Rs As New ADODB.Recordset, Rg As New ADODB.Recordset
        Dim Sno As String, I As Integer
        With Sk_FrmPartyQCmaster
            Sno = .Text1.Text.Trim
            If Val(Sno) = 0 Then MsgBox("Please Enter No. ???", MsgBoxStyle.Information) : .Text1.Focus() : Exit Sub
            If .Text2.Text.Trim = "" Then MsgBox("Please Enter Form Name ???", MsgBoxStyle.Information) : .Text2.Focus() : Exit Sub
            QCExec("Delete From QCMastergriddata Where Val(Sno) = Val(?)", Sno)
            QCExec("Delete From QCmasterdetail Where Val(Sno) = Val(?)", Sno)
            QCExec("Delete From QCmaster Where Val(Sno) = Val(?)", Sno)
            Rs.Open("Select * From QCmaster Where 1 = 0", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
            Rs.AddNew()
            Rs.Fields("Sno").Value = Sno
            Rs.Fields("Formname").Value = .Text2.Text.Trim
            Rs.Fields("Startno").Value = Val(.Text3.Text).ToString
            Rs.Fields("Prefix").Value = .Text4.Text.Trim
            Rs.Fields("Reportfilename").Value = .Text22.Text.Trim
            Rs.Update()
            Rs.Close()
            Rs.Open("Select * From QCmasterdetail Where 1 = 0", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
            Rg.Open("Select * From QCMastergriddata Where 1 = 0", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
            For Each Itm As Object In .List1.Items
                I = Val(Itm)
                AddDetail(Rs, Sno, "TXT", .Text5(I), .Text5(I).Text, VB6.GetItemString(.List12, I - 1))
                Rs.Fields("Alignment").Value = CInt(.Text5(I).TextAlign)
                Rs.Update()
            Next
            For Each Itm As Object In .List16.Items
                I = Val(Itm)
                AddDetail(Rs, Sno, "MTXT", .Text24(I), .Text24(I).Text, VB6.GetItemString(.List18, I - 1))
                Rs.Fields("Alignment").Value = CInt(.Text24(I).TextAlign)
                Rs.Update()
            Next
            For Each Itm As Object In .List2.Items
                I = Val(Itm)
                AddDetail(Rs, Sno, "LBL", .Label5(I), .Label5(I).Text, "")
                Rs.Fields("Alignment").Value = CInt(.Label5(I).TextAlign)
                Rs.Update()
            Next
            For Each Itm As Object In .List4.Items
                I = Val(Itm)
                AddDetail(Rs, Sno, "CMD", .Command5(I), .Command5(I).Text, "")
                Rs.Update()
            Next
            For Each Itm As Object In .List5.Items
                I = Val(Itm)
                AddDetail(Rs, Sno, "MSK", .MaskEdBox1(I), .MaskEdBox1(I).Mask, VB6.GetItemString(.List14, I - 1))
                Rs.Update()
            Next
            For Each Itm As Object In .List3.Items
                I = Val(Itm)
                AddDetail(Rs, Sno, "CMB", .Combo1(I), "", VB6.GetItemString(.List13, I - 1))
                Rs.Fields("CmbTable").Value = VB6.GetItemString(.List7, I - 1).Trim
                Rs.Fields("CmbLinkFld").Value = VB6.GetItemString(.List8, I - 1).Trim
                Rs.Fields("CmbViewFld").Value = VB6.GetItemString(.List9, I - 1).Trim
                Rs.Update()
            Next
            For Each Itm As Object In .List6.Items
                I = Val(Itm)
                Dim G As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid = .MSHFlexGrid1(I)
                AddDetail(Rs, Sno, "MSH", G, "", VB6.GetItemString(.List15, I - 1))
                Rs.Fields("Rows").Value = G.Rows
                Rs.Fields("Cols").Value = G.Cols
                Rs.Fields("Fixedrows").Value = G.FixedRows
                Rs.Fields("Fixedcols").Value = G.FixedCols
                Rs.Fields("Gridno").Value = I
                Rs.Update()
                For R As Integer = 0 To G.Rows - 1
                    For C As Integer = 0 To G.Cols - 1
                        If G.get_TextMatrix(R, C) <> "" Or R = 0 Then
                            Rg.AddNew()
                            Rg.Fields("Sno").Value = Sno
                            Rg.Fields("Gridno").Value = I
                            Rg.Fields("Grow").Value = R
                            Rg.Fields("Gcol").Value = C
                            Rg.Fields("Gtext").Value = G.get_TextMatrix(R, C)
                            Rg.Fields("Gwidth").Value = G.get_ColWidth(C)
                            Rg.Update()
                        End If
                    Next
                Next
            Next
            Rs.Close()
            Rg.Close()
            .Check2.CheckState = CheckState.Unchecked
            .Text1.Text = SK_NewIntSNo("Sno", "[QCmaster]", G_Con)
            .Text1.Focus()
        End With
        Exit Sub
ErrAccept:
        MsgBox("Unable to save QC form : " & Err.Description, MsgBoxStyle.Exclamation)
    End Sub

    ' Loads one control row into the next free element of its array on Picture7.
    Private Function LoadOne(ByVal P_Arr As Object, ByRef P_Id As Integer, ByVal P_Live As ListBox, ByVal Rs As ADODB.Recordset) As Control
        P_Arr.Load(CShort(P_Id))
        Dim Ctl As Control = P_Arr(CShort(P_Id))
        Ctl.Parent = Sk_FrmPartyQCmaster.Picture7
        Ctl.SetBounds(Val(Rs.Fields("Left").Value & ""), Val(Rs.Fields("Top").Value & ""), Val(Rs.Fields("Width").Value & ""), Val(Rs.Fields("Height").Value & ""))
        Ctl.TabIndex = Val(Rs.Fields("Tabindex").Value & "")
        Ctl.Visible = True
        P_Live.Items.Add(P_Id)
        P_Id += 1
        Return Ctl
    End Function

    ' Keeps the index - 1 lists in step with a newly loaded control.
    Private Sub PadList(ByVal P_List As ListBox, ByVal P_Id As Integer, ByVal P_Value As String)
        Do While P_List.Items.Count < P_Id - 1
            P_List.Items.Add(" ")
        Loop
        P_List.Items.Add(P_Value)
    End Sub

    ''' <summary>
    ''' Shows the screen saved under Text1 (Accept turns into Modify) after clearing the designer;
    ''' the counters come back as the next free index of each kind.
    ''' </summary>
    Public Sub SK_GetPrevQCmasterno(ByRef P_TxtId As Integer, ByRef P_LblId As Integer, ByRef P_MskId As Integer, ByRef P_CmbId As Integer, ByRef P_CmdId As Integer, ByRef P_MshId As Integer, ByRef P_MTxtId As Integer)
        On Error Resume Next
        Dim Rs As New ADODB.Recordset, Rg As ADODB.Recordset
        Dim Cmd As New ADODB.Command
        Dim Ctl As Control, View As String
        Sk_ClearCtrlList()
        P_TxtId = 1 : P_LblId = 1 : P_MskId = 1 : P_CmbId = 1 : P_CmdId = 1 : P_MshId = 1 : P_MTxtId = 1
        With Sk_FrmPartyQCmaster
            .Text2.Text = "" : .Text3.Text = "" : .Text4.Text = "" : .Text22.Text = ""
            .Command2.Text = "&Accept"
            Cmd.ActiveConnection = G_Con
            Cmd.CommandText = "Select * From QCmaster Where Val(Sno) = Val(?)"
            Cmd.Parameters.Append(Cmd.CreateParameter("p", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, Math.Max(1, .Text1.Text.Trim.Length), .Text1.Text.Trim))
            Rs.Open(Cmd, , ADODB.CursorTypeEnum.adOpenStatic)
            If Rs.RecordCount = 0 Then Rs.Close() : Exit Sub
            .Text2.Text = Rs.Fields("Formname").Value & ""
            .Text3.Text = Rs.Fields("Startno").Value & ""
            .Text4.Text = Rs.Fields("Prefix").Value & ""
            .Text22.Text = Rs.Fields("Reportfilename").Value & ""
            .Command2.Text = "&Modify"
            Rs.Close()
            Cmd.CommandText = "Select * From QCmasterdetail Where Val(Sno) = Val(?) Order By Val(Tabindex)"
            Rs.Open(Cmd, , ADODB.CursorTypeEnum.adOpenStatic)
            Do While Not Rs.EOF
                View = Rs.Fields("Viewtext").Value & ""
                Select Case Rs.Fields("Type").Value & ""
                    Case "TXT"
                        PadList(.List12, P_TxtId, View)
                        Ctl = LoadOne(.Text5, P_TxtId, .List1, Rs)
                        Ctl.Text = Rs.Fields("Designtext").Value & ""
                        CType(Ctl, TextBox).TextAlign = Val(Rs.Fields("Alignment").Value & "")
                    Case "MTXT"
                        PadList(.List18, P_MTxtId, View)
                        Ctl = LoadOne(.Text24, P_MTxtId, .List16, Rs)
                        Ctl.Text = Rs.Fields("Designtext").Value & ""
                        CType(Ctl, TextBox).TextAlign = Val(Rs.Fields("Alignment").Value & "")
                    Case "LBL"
                        Ctl = LoadOne(.Label5, P_LblId, .List2, Rs)
                        Ctl.Text = Rs.Fields("Designtext").Value & ""
                        CType(Ctl, Label).TextAlign = Val(Rs.Fields("Alignment").Value & "")
                    Case "CMD"
                        Ctl = LoadOne(.Command5, P_CmdId, .List4, Rs)
                        Ctl.Text = Rs.Fields("Designtext").Value & ""
                    Case "MSK"
                        PadList(.List14, P_MskId, View)
                        Ctl = LoadOne(.MaskEdBox1, P_MskId, .List5, Rs)
                        CType(Ctl, MaskedTextBox).Mask = Rs.Fields("Designtext").Value & ""
                    Case "CMB"
                        PadList(.List13, P_CmbId, View)
                        PadList(.List7, P_CmbId, Rs.Fields("CmbTable").Value & " ")
                        PadList(.List8, P_CmbId, Rs.Fields("CmbLinkFld").Value & " ")
                        PadList(.List9, P_CmbId, Rs.Fields("CmbViewFld").Value & " ")
                        Ctl = LoadOne(.Combo1, P_CmbId, .List3, Rs)
                        Ctl.Text = "ComboBox" & (P_CmbId - 1)
                    Case "MSH"
                        PadList(.List15, P_MshId, View)
                        PadList(.List10, P_MshId, "0")
                        PadList(.List11, P_MshId, "0")
                        Dim G As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid = LoadOne(.MSHFlexGrid1, P_MshId, .List6, Rs)
                        G.Rows = Val(Rs.Fields("Rows").Value & "")
                        G.Cols = Val(Rs.Fields("Cols").Value & "")
                        G.FixedRows = Val(Rs.Fields("Fixedrows").Value & "")
                        G.FixedCols = Val(Rs.Fields("Fixedcols").Value & "")
                        Rg = New ADODB.Recordset
                        Rg.Open("Select * From QCMastergriddata Where Val(Sno) = " & Val(.Text1.Text) & " And Val(Gridno) = " & Val(Rs.Fields("Gridno").Value & ""), G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                        Do While Not Rg.EOF
                            G.set_TextMatrix(Val(Rg.Fields("Grow").Value & ""), Val(Rg.Fields("Gcol").Value & ""), Rg.Fields("Gtext").Value & "")
                            If Val(Rg.Fields("Gwidth").Value & "") > 0 Then G.set_ColWidth(Val(Rg.Fields("Gcol").Value & ""), Val(Rg.Fields("Gwidth").Value & ""))
                            Rg.MoveNext()
                        Loop
                        Rg.Close()
                End Select
                Rs.MoveNext()
            Loop
            Rs.Close()
        End With
    End Sub
End Module
