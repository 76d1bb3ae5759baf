Option Strict Off
Option Explicit On
''' <summary>
''' Saving, deleting, reading and listing for the product group master (SK_frmGroupmaster, table
''' [group]) and the account group master (SK_frmGroupAccountmaster, table groupaccount).
''' </summary>
Module SK_ModGroupMaster

    ''' <summary>Opens a recordset on G_Con for P_Sql with its ? values taken in order.</summary>
    Private Function Sk_GrpOpen(ByVal P_Sql As String, ByVal ParamArray P_Values() As Object) As ADODB.Recordset
        Dim Cmd As New ADODB.Command
        Cmd.ActiveConnection = G_Con
        Cmd.CommandText = P_Sql
        Cmd.CommandType = ADODB.CommandTypeEnum.adCmdText
        For Each V As Object In P_Values
            If TypeOf V Is String Then
                Cmd.Parameters.Append(Cmd.CreateParameter("P", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, Math.Max(Len(V), 1), V))
            Else
                Cmd.Parameters.Append(Cmd.CreateParameter("P", ADODB.DataTypeEnum.adDouble, ADODB.ParameterDirectionEnum.adParamInput, 0, V))
            End If
        Next
        Dim Rs As New ADODB.Recordset
        Rs.Open(Cmd, , ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
        Return Rs
    End Function

    ''' <summary>Fills the search grid: number in column 0 (Sk_Setsearchtext takes it), then name.</summary>
    Private Sub Sk_GrpFillGrid(ByVal P_Grid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByVal P_Sql As String, ByVal P_Head0 As String, ByVal P_Head1 As String)
        Dim Rs As ADODB.Recordset = Sk_GrpOpen(P_Sql)
        Dim R As Integer = 0
        P_Grid.Clear()
        P_Grid.Cols = 2
        P_Grid.Rows = 2
        P_Grid.FixedRows = 1
        P_Grid.FixedCols = 0
        P_Grid.set_TextMatrix(0, 0, P_Head0)
        P_Grid.set_TextMatrix(0, 1, P_Head1)
        P_Grid.set_ColWidth(0, 800)
        P_Grid.set_ColWidth(1, 3500)
        Do While Not Rs.EOF
            R = R + 1
            If R >= P_Grid.Rows Then P_Grid.Rows = R + 1
            P_Grid.set_TextMatrix(R, 0, Rs.Fields(0).Value & "")
            P_Grid.set_TextMatrix(R, 1, Rs.Fields(1).Value & "")
            Rs.MoveNext()
        Loop
        Rs.Close()
        If P_Grid.Rows > 1 Then P_Grid.Row = 1
    End Sub

#Region "Product group"

    Public Sub Sk_GroupGrid(ByVal frm As SK_frmGroupmaster)
        On Error Resume Next
        Sk_GrpFillGrid(frm.MSHFlexGrid2, "Select gno, groupname From [group] Order By groupname", "NO.", "GROUP NAME")
    End Sub

    ''' <summary>
    ''' Shows group Text1: a stored group switches to modify and fills the fields, a new number to
    ''' accept with empty fields.
    ''' </summary>
    Public Sub SK_GetPrevGroupno(ByVal frm As SK_frmGroupmaster)
        On Error Resume Next
        Dim Rs As ADODB.Recordset = Sk_GrpOpen("Select * From [group] Where gno = ?", Val(frm.Text1.Text))
        With frm
            If Rs.RecordCount > 0 Then
                .Command2.Text = "&Modify"
                .Command1.Enabled = True
                .Text2.Text = Rs.Fields("groupname").Value & ""
                .Text4.Text = Rs.Fields("SpecialRemarks").Value & ""
                .Text66.Text = Rs.Fields("billingon").Value & ""
                .txtGrouppos.Text = IIf(Val(Rs.Fields("Grppos").Value & "") > 0, Val(Rs.Fields("Grppos").Value & ""), "")
                .Check3.Checked = (Val(Rs.Fields("allownegativestock").Value & "") <> 0)
                .Check4.Checked = (Val(Rs.Fields("stopbilling").Value & "") <> 0)
            Else
                .Command2.Text = "&Accept"
                .Command1.Enabled = False
                .Text2.Text = ""
                .Text4.Text = ""
                .Text66.Text = ""
                .txtGrouppos.Text = ""
                .Check3.Checked = False
                .Check4.Checked = False
            End If
        End With
        Rs.Close()
    End Sub

    ''' <summary>
    ''' Saves group Text1 (name, special remarks, billing on, position, negative stock allowed as
    ''' -1, billing stopped as 1). A new group moves on to the next free number.
    ''' </summary>
    Public Sub SK_AcceptGroupno(ByVal frm As SK_frmGroupmaster)
        On Error Resume Next
        With frm
            If Val(.Text1.Text) = 0 Then
                MsgBox("Please Enter No. !!!", MsgBoxStyle.Information)
                .Text1.Focus()
                Exit Sub
            End If
            If .Text2.Text.Trim = "" Then
                MsgBox("Please Enter Name !!!", MsgBoxStyle.Information)
                .Text2.Focus()
                Exit Sub
            End If
            If SK_DplRecord("gno", "groupname", "[group]", .Text1.Text, .Text2.Text.Trim, G_Con) = True Then
                MsgBox("Duplicate Group Name Not Allowed ???", MsgBoxStyle.Information)
                .Text2.Focus()
                Exit Sub
            End If
            Dim Rs As ADODB.Recordset = Sk_GrpOpen("Select * From [group] Where gno = ?", Val(.Text1.Text))
            If Rs.RecordCount = 0 Then
                Rs.AddNew()
                Rs.Fields("gno").Value = Val(.Text1.Text)
            End If
            Rs.Fields("groupname").Value = .Text2.Text.Trim
            Rs.Fields("SpecialRemarks").Value = .Text4.Text.Trim
            Rs.Fields("billingon").Value = .Text66.Text.Trim
            Rs.Fields("Grppos").Value = Val(.txtGrouppos.Text)
            Rs.Fields("allownegativestock").Value = IIf(.Check3.Checked, "-1", "0")
            Rs.Fields("stopbilling").Value = IIf(.Check4.Checked, "1", "0")
            Rs.Update()
            Rs.Close()
            Sk_GroupGrid(frm)
            If .Command2.Text = "&Accept" Then
                .Text1.Text = SK_NewMultiIntSNo("gno", "[group]", G_Con, Nothing, "")
                .Text2.Focus()
            Else
                .Text1.Focus()
            End If
        End With
    End Sub

    ''' <summary>
    ''' Deletes group Text1 after confirmation, unless a product still belongs to it.
    ''' </summary>
    Public Sub SK_DeleteGroupno(ByVal frm As SK_frmGroupmaster)
        On Error Resume Next
        With frm
            Dim Rs As ADODB.Recordset = Sk_GrpOpen("Select Count(*) As N From product Where groupname = ?", .Text2.Text.Trim)
            If Val(Rs.Fields("N").Value & "") > 0 Then
                Rs.Close()
                MsgBox("Can Not Delete Group." & vbCr & "  Products Exist !", MsgBoxStyle.Critical)
                .Text1.Focus()
                Exit Sub
            End If
            Rs.Close()
            If MsgBox("Delete ???" & vbCr & "Are You Sure ?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) <> MsgBoxResult.Yes Then Exit Sub
            Rs = Sk_GrpOpen("Select * From [group] Where gno = ?", Val(.Text1.Text))
            If Rs.RecordCount > 0 Then Rs.Delete(ADODB.AffectEnum.adAffectCurrent)
            Rs.Close()
            Sk_GroupGrid(frm)
            .Text1.Text = SK_NewMultiIntSNo("gno", "[group]", G_Con, Nothing, "")
            .Text2.Focus()
        End With
    End Sub

#End Region

#Region "Account group"

    ''' <summary>
    ''' Lists the account groups in the search frame; a choice goes to the number (Text6 "G") or to
    ''' the Under group (Text6 "U").
    ''' </summary>
    Public Sub Sk_GroupAccountGrid(ByVal frm As SK_frmGroupAccountmaster)
        On Error Resume Next
        Sk_GrpFillGrid(frm.MSHFlexGrid2, "Select groupaccno, groupname From groupaccount Order By groupname", "NO.", "GROUP NAME")
        frm.Label11.Text = ""
        frm.Frame6.Visible = True
        frm.Frame6.BringToFront()
        frm.MSHFlexGrid2.Focus()
    End Sub

    Public Sub SK_GetPrevGroupAccountno(ByVal frm As SK_frmGroupAccountmaster)
        On Error Resume Next
        Dim Rs As ADODB.Recordset = Sk_GrpOpen("Select * From groupaccount Where groupaccno = ?", Val(frm.Text1.Text))
        With frm
            If Rs.RecordCount > 0 Then
                .Command2.Text = "&Modify"
                .Command1.Enabled = True
                .Text2.Text = Rs.Fields("groupname").Value & ""
                .Text5.Text = IIf(Val(Rs.Fields("groupunder").Value & "") > 0, Val(Rs.Fields("groupunder").Value & ""), "")
                If .Text5.Text = "" Then .Text4.Text = ""
            Else
                .Command2.Text = "&Accept"
                .Command1.Enabled = False
                .Text2.Text = ""
                .Text4.Text = ""
                .Text5.Text = ""
            End If
        End With
        Rs.Close()
    End Sub

    ''' <summary>
    ''' Saves account group Text1 with its name and the group it is under (Text5). A new group
    ''' moves on to the next free number.
    ''' </summary>
    Public Sub SK_AcceptGroupAccountno(ByVal frm As SK_frmGroupAccountmaster)
        On Error Resume Next
        With frm
            If Val(.Text1.Text) = 0 Then
                MsgBox("Please Enter No. !!!", MsgBoxStyle.Information)
                .Text1.Focus()
                Exit Sub
            End If
            If .Text2.Text.Trim = "" Then
                MsgBox("Please Enter Name !!!", MsgBoxStyle.Information)
                .Text2.Focus()
                Exit Sub
            End If
            If SK_DplRecord("groupaccno", "groupname", "groupaccount", .Text1.Text, .Text2.Text.Trim, G_Con) = True Then
                MsgBox("Duplicate Group Name Not Allowed ???", MsgBoxStyle.Information)
                .Text2.Focus()
                Exit Sub
            End If
            Dim Rs As ADODB.Recordset = Sk_GrpOpen("Select * From groupaccount Where groupaccno = ?", Val(.Text1.Text))
            If Rs.RecordCount = 0 Then
                Rs.AddNew()
                Rs.Fields("groupaccno").Value = Val(.Text1.Text)
            End If
            Rs.Fields("groupname").Value = .Text2.Text.Trim
            Rs.Fields("groupunder").Value = Val(.Text5.Text)
            Rs.Update()
            Rs.Close()
            .Frame6.Visible = False
            If .Command2.Text = "&Accept" Then
                .Text1.Text = SK_NewMultiIntSNo("groupaccno", "GroupAccount", G_Con, Nothing, "")
                .Text2.Focus()
            Else
                .Text1.Focus()
            End If
        End With
    End Sub

    ''' <summary>
    ''' Deletes account group Text1 (the screen has already checked that no party uses it) and
    ''' moves on to the next free number.
    ''' </summary>
    Public Sub SK_DeleteGroupAccountno(ByVal frm As SK_frmGroupAccountmaster)
        On Error Resume Next
        With frm
            Dim Rs As ADODB.Recordset = Sk_GrpOpen("Select * From groupaccount Where groupaccno = ?", Val(.Text1.Text))
            If Rs.RecordCount > 0 Then Rs.Delete(ADODB.AffectEnum.adAffectCurrent)
            Rs.Close()
            .Text1.Text = SK_NewMultiIntSNo("groupaccno", "GroupAccount", G_Con, Nothing, "")
            .Text2.Focus()
        End With
    End Sub

#End Region

End Module
