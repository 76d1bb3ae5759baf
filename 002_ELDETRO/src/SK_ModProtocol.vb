Option Strict Off
Option Explicit On
''' <summary>
''' Production protocol (batch table) of SK_FrmProtocol, kept in the manufacturing file: batchtable
''' holds the protocol (Sno, name, batch size and unit, item counts, conversion charge),
''' batchtabledetail1 the items taken in (dgIn), batchtabledetail2 the items made (dgOut),
''' batchtabledetail3 the production charges by protocol name (dgPcd) and batchtabledetail4 the
''' manufacturing sections (dgMfg).
''' </summary>
Module SK_ModProtocol

    Private Function MfgCon() As ADODB.Connection
        MfgCon = New ADODB.Connection
        MfgCon.Open(PmsConMfg)
    End Function

    ' Runs a parameterised action query against the manufacturing file.
    Private Sub MfgExec(ByVal P_Con As ADODB.Connection, ByVal P_Sql As String, ByVal ParamArray P_Values() As Object)
        Dim Cmd As New ADODB.Command
        Cmd.ActiveConnection = P_Con
        Cmd.CommandText = P_Sql
        For Each V As Object In P_Values
            Cmd.Parameters.Append(Cmd.CreateParameter("p", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, Math.Max(1, CStr(V).Length), CStr(V)))
        Next
        Cmd.Execute()
    End Sub

    Private Function MfgOpen(ByVal P_Con As ADODB.Connection, ByVal P_Sql As String, ByVal ParamArray P_Values() As Object) As ADODB.Recordset
        Dim Cmd As New ADODB.Command
        Cmd.ActiveConnection = P_Con
        Cmd.CommandText = P_Sql
        For Each V As Object In P_Values
            Cmd.Parameters.Append(Cmd.CreateParameter("p", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, Math.Max(1, CStr(V).Length), CStr(V)))
        Next
        MfgOpen = New ADODB.Recordset
        MfgOpen.Open(Cmd, , ADODB.CursorTypeEnum.adOpenStatic)
    End Function

    Private Sub SetGrid(ByVal P_Grid As DataGridView, ByVal P_Heads As String)
        P_Grid.Rows.Clear()
        P_Grid.Columns.Clear()
        For Each H As String In P_Heads.Split(","c)
            P_Grid.Columns.Add(H.Replace(" ", ""), H)
        Next
        P_Grid.AllowUserToAddRows = False
        P_Grid.ReadOnly = True
        P_Grid.SelectionMode = DataGridViewSelectionMode.FullRowSelect
    End Sub

    ' Item counts and totals shown beside the grids.
    Private Sub ShowTotals(ByVal frm As SK_FrmProtocol)
        Dim T As Double, P As Double
        With frm
            .txtInProduct.Text = .dgIn.Rows.Count
            .txtoutproduct.Text = .dgOut.Rows.Count
            .Txtpcd.Text = .dgPcd.Rows.Count
            For Each R As DataGridViewRow In .dgPcd.Rows
                T += Val(R.Cells(2).Value & "") : P += Val(R.Cells(3).Value & "")
            Next
            .txtPcbTotal.Text = Format(T, "########0.00")
            .txtlbl29.Text = Format(P, "########0.00")
            .txtmfgItems.Text = .dgMfg.Rows.Count
            T = 0
            For Each R As DataGridViewRow In .dgMfg.Rows
                T += Val(R.Cells(2).Value & "")
            Next
            .txtmfgtotal.Text = Format(T, "########0.00")
        End With
    End Sub

    ''' <summary>Clears the protocol screen and offers the next free protocol number.</summary>
    Public Sub Sk_PreparePrtocolForm(ByVal frm As SK_FrmProtocol)
        On Error Resume Next
        Dim Con As ADODB.Connection = MfgCon()
        With frm
            SetGrid(.dgIn, "IN PRODUCT,P.NO,QUANTITY")
            SetGrid(.dgOut, "OUT PRODUCT,P.NO,QUANTITY")
            SetGrid(.dgPcd, "PRODUCTION CHARGE,NO,AMOUNT,PERCENT")
            SetGrid(.dgMfg, "MFG SECTION,NO,VALUE")
            For Each T As TextBox In New TextBox() {.Text2, .Text3, .Text4, .Text5, .Text6, .Text7, .Text8, .Text9, .Text13, .Text14, .Text15, .Text16, .Text17, .Text18, .Text19, .Text21}
                T.Text = ""
            Next
            .Text10.Text = "0" : .Text11.Text = "0"
            .Label15.Text = ""
            .Command2.Text = "&Accept"
            .Text1.Text = SK_NewMultiIntSNo("Sno", "Batchtable", Con, Nothing, "")
            .Check1.Checked = False
            ShowTotals(frm)
        End With
        Con.Close()
    End Sub

    ''' <summary>Packing, group and company of product P_Pno, for the hint line.</summary>
    Public Function SK_ProductSummary(ByVal P_Pno As Object, Optional ByVal P_Type As Integer = 0) As String
        On Error Resume Next
        SK_ProductSummary = ""
        Dim Rs As New ADODB.Recordset
        Dim Cmd As New ADODB.Command
        Cmd.ActiveConnection = G_Con
        Cmd.CommandText = "Select Product.Pack1, Product.Pack2, Product.Groupname, Party.Pname As Company From Product Left Join Party On Product.Company = Party.Pcode Where Val(Product.Pno1) = Val(?)"
        Cmd.Parameters.Append(Cmd.CreateParameter("p", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, Math.Max(1, CStr(P_Pno).Length), CStr(P_Pno)))
        Rs.Open(Cmd, , ADODB.CursorTypeEnum.adOpenStatic)
        If Not Rs.EOF Then
            SK_ProductSummary = "PACKING : " & Rs.Fields("Pack1").Value & " X " & Rs.Fields("Pack2").Value & "   GROUP : " & Rs.Fields("Groupname").Value & "   COMPANY : " & Rs.Fields("Company").Value
        End If
        Rs.Close()
    End Function

    ' Adds a row from name box P_Name, number box P_No and quantity box P_Qty to P_Grid unless the number is already listed.
    Private Sub FillGrid(ByVal frm As SK_FrmProtocol, ByVal P_Grid As DataGridView, ByVal P_Name As TextBox, ByVal P_No As TextBox, ByVal P_Qty As TextBox, ByVal P_Extra As Object, ByVal P_Msg As String)
        If P_Name.Text.Trim = "" Or Val(P_No.Text) = 0 Then
            MsgBox(P_Msg, MsgBoxStyle.Information) : P_Name.Focus() : Exit Sub
        End If
        For Each R As DataGridViewRow In P_Grid.Rows
            If Val(R.Cells(1).Value & "") = Val(P_No.Text) Then MsgBox("Duplicate Not Allowed ???", MsgBoxStyle.Information) : P_Name.Focus() : Exit Sub
        Next
        If P_Extra Is Nothing Then
            P_Grid.Rows.Add(P_Name.Text.Trim, Val(P_No.Text), Format(Val(P_Qty.Text), "########0.0###"))
        Else
            P_Grid.Rows.Add(P_Name.Text.Trim, Val(P_No.Text), Format(Val(P_Qty.Text), "########0.00"), Format(Val(P_Extra.Text), "########0.00"))
            P_Extra.Text = ""
        End If
        P_Name.Text = "" : P_No.Text = "0" : P_Qty.Text = ""
        frm.Check1.Checked = True
        ShowTotals(frm)
        P_Name.Focus()
    End Sub

    Public Sub Sk_FillFindetailgrid(ByVal frm As SK_FrmProtocol)
        On Error Resume Next
        FillGrid(frm, frm.dgIn, frm.Text6, frm.Text10, frm.Text7, Nothing, "Please Select In Product ???")
    End Sub

    Public Sub Sk_FillSindetailgrid(ByVal frm As SK_FrmProtocol)
        On Error Resume Next
        FillGrid(frm, frm.dgOut, frm.Text8, frm.Text11, frm.Text9, Nothing, "Please Select Out Product ???")
    End Sub

    Public Sub Sk_FillProdCostdetailgrid(ByVal frm As SK_FrmProtocol)
        On Error Resume Next
        FillGrid(frm, frm.dgPcd, frm.Text15, frm.Text13, frm.Text14, frm.Text21, "Please Select Production Charge ???")
    End Sub

    Public Sub Sk_FillOthersCostdetailgrid(ByVal frm As SK_FrmProtocol)
        On Error Resume Next
        FillGrid(frm, frm.dgMfg, frm.Text16, frm.Text18, frm.Text17, Nothing, "Please Select MFG Section ???")
    End Sub

    ' Takes the current row back into the entry boxes and removes it.
    Private Sub RemoveRow(ByVal frm As SK_FrmProtocol, ByVal P_Grid As DataGridView, ByVal P_Name As TextBox, ByVal P_No As TextBox, ByVal P_Qty As TextBox, Optional ByVal P_Extra As TextBox = Nothing)
        If P_Grid.CurrentRow Is Nothing Then Exit Sub
        Dim R As DataGridViewRow = P_Grid.CurrentRow
        P_Name.Text = R.Cells(0).Value & ""
        P_No.Text = R.Cells(1).Value & ""
        P_Qty.Text = R.Cells(2).Value & ""
        If P_Extra IsNot Nothing Then P_Extra.Text = R.Cells(3).Value & ""
        P_Grid.Rows.Remove(R)
        frm.Check1.Checked = True
        ShowTotals(frm)
        P_Name.Focus()
    End Sub

    Public Sub Sk_RemoveFindetailgriditem(ByVal frm As SK_FrmProtocol)
        On Error Resume Next
        RemoveRow(frm, frm.dgIn, frm.Text6, frm.Text10, frm.Text7)
    End Sub

    Public Sub Sk_RemoveSindetailgriditem(ByVal frm As SK_FrmProtocol)
        On Error Resume Next
        RemoveRow(frm, frm.dgOut, frm.Text8, frm.Text11, frm.Text9)
    End Sub

    Public Sub Sk_RemoveProdCostdetailgriditem(ByVal frm As SK_FrmProtocol)
        On Error Resume Next
        RemoveRow(frm, frm.dgPcd, frm.Text15, frm.Text13, frm.Text14, frm.Text21)
    End Sub

    Public Sub Sk_RemoveOthersCostdetailgriditem(ByVal frm As SK_FrmProtocol)
        On Error Resume Next
        RemoveRow(frm, frm.dgMfg, frm.Text16, frm.Text18, frm.Text17)
    End Sub

    ''' <summary>True when the protocol is already used by a production start or the manufacturing stock.</summary>
    Public Function SK_ValidProtocol(ByVal P_Name As String) As Boolean
        On Error Resume Next
        Dim Con As ADODB.Connection = MfgCon()
        Dim Rs As ADODB.Recordset = MfgOpen(Con, "Select ProtocolName From Prodstart Where Ltrim(Rtrim(ProtocolName)) = ?", P_Name.Trim)
        SK_ValidProtocol = Not Rs.EOF
        Rs.Close()
        If Not SK_ValidProtocol Then
            Rs = MfgOpen(Con, "Select Protocol From Mfgstockdetail Where Ltrim(Rtrim(Protocol)) = ?", P_Name.Trim)
            SK_ValidProtocol = Not Rs.EOF
            Rs.Close()
        End If
        Con.Close()
    End Function

    ''' <summary>Page Up / Page Down step through the protocols by name (Text2, number in P_Sbox); Insert starts a new one.</summary>
    Public Sub SK_PrevProtocol(ByVal KeyCode As Integer, ByVal P_Sbox As TextBox, ByVal P_Nbox As TextBox, ByVal P_IntFld As String, ByVal P_StrFld As String, ByVal P_Tbl As String, ByVal P_Con As ADODB.Connection)
        On Error Resume Next
        Dim Rs As ADODB.Recordset
        Dim Sel As String = "Select " & P_IntFld & ", " & P_StrFld & " From " & P_Tbl & " Where " & P_StrFld & " Is Not Null"
        Select Case KeyCode
            Case Keys.PageUp
                If P_Nbox.Text.Trim = "" Then
                    Rs = MfgOpen(P_Con, Sel & " Order By " & P_StrFld & " Desc")
                Else
                    Rs = MfgOpen(P_Con, Sel & " And " & P_StrFld & " < ? Order By " & P_StrFld & " Desc", P_Nbox.Text.Trim)
                End If
            Case Keys.PageDown
                If P_Nbox.Text.Trim = "" Then
                    Rs = MfgOpen(P_Con, Sel & " Order By " & P_StrFld)
                Else
                    Rs = MfgOpen(P_Con, Sel & " And " & P_StrFld & " > ? Order By " & P_StrFld, P_Nbox.Text.Trim)
                End If
            Case Keys.Insert
                P_Sbox.Text = SK_NewMultiIntSNo(P_IntFld, P_Tbl, P_Con, Nothing, "")
                P_Nbox.Text = ""
                Exit Sub
            Case Else
                Exit Sub
        End Select
        If Not Rs.EOF Then
            P_Sbox.Text = Rs.Fields(0).Value & ""
            P_Nbox.Text = Rs.Fields(1).Value & ""
        End If
        Rs.Close()
    End Sub

    ''' <summary>Loads the protocol named in Text2 (Accept turns into Modify), or clears the grids for a new name.</summary>
    Public Sub SK_GetBatchtableSno(ByVal frm As SK_FrmProtocol)
        On Error Resume Next
        Dim Con As ADODB.Connection = MfgCon()
        Dim Rs As ADODB.Recordset
        With frm
            SetGrid(.dgIn, "IN PRODUCT,P.NO,QUANTITY")
            SetGrid(.dgOut, "OUT PRODUCT,P.NO,QUANTITY")
            SetGrid(.dgPcd, "PRODUCTION CHARGE,NO,AMOUNT,PERCENT")
            SetGrid(.dgMfg, "MFG SECTION,NO,VALUE")
            .Command2.Text = "&Accept"
            Rs = MfgOpen(Con, "Select * From Batchtable Where Ltrim(Rtrim(Batchtablename)) = ?", .Text2.Text.Trim)
            If Not Rs.EOF Then
                .Text1.Text = Rs.Fields("Sno").Value & ""
                .Text4.Text = Rs.Fields("BatchSizeLt").Value & ""
                .Text3.Text = Rs.Fields("BatchSizeUnit").Value & ""
                .Text5.Text = Rs.Fields("convchargeperunit").Value & ""
                .Command2.Text = "&Modify"
                Rs.Close()
                Rs = MfgOpen(Con, "Select Pno, Batchtablename, Quantity From Batchtabledetail1 Where Val(Sno) = Val(?)", .Text1.Text)
                Do While Not Rs.EOF
                    .dgIn.Rows.Add(Rs.Fields("Batchtablename").Value & "", Val(Rs.Fields("Pno").Value & ""), Format(Val(Rs.Fields("Quantity").Value & ""), "########0.0###"))
                    Rs.MoveNext()
                Loop
                Rs.Close()
                Rs = MfgOpen(Con, "Select Pno, Batchtablename, Quantity From Batchtabledetail2 Where Val(Sno) = Val(?)", .Text1.Text)
                Do While Not Rs.EOF
                    .dgOut.Rows.Add(Rs.Fields("Batchtablename").Value & "", Val(Rs.Fields("Pno").Value & ""), Format(Val(Rs.Fields("Quantity").Value & ""), "########0.0###"))
                    Rs.MoveNext()
                Loop
                Rs.Close()
                Rs = MfgOpen(Con, "Select Prodcharge.Sname, Batchtabledetail3.Pno, Batchtabledetail3.Quantity, Batchtabledetail3.Costpercentage From Batchtabledetail3 Left Join Prodcharge On Val(Batchtabledetail3.Pno) = Val(Prodcharge.Sno) Where Batchtabledetail3.Batchtablename = ?", .Text2.Text.Trim)
                Do While Not Rs.EOF
                    .dgPcd.Rows.Add(Rs.Fields("Sname").Value & "", Val(Rs.Fields("Pno").Value & ""), Format(Val(Rs.Fields("Quantity").Value & ""), "########0.00"), Format(Val(Rs.Fields("Costpercentage").Value & ""), "########0.00"))
                    Rs.MoveNext()
                Loop
                Rs.Close()
                Rs = MfgOpen(Con, "Select Prodsection.ProdSname, Batchtabledetail4.Prodsno From Batchtabledetail4 Left Join Prodsection On Batchtabledetail4.Prodsno = Prodsection.ProdSno Where Batchtabledetail4.Batchtablename = ?", .Text2.Text.Trim)
                Do While Not Rs.EOF
                    .dgMfg.Rows.Add(Rs.Fields("ProdSname").Value & "", Val(Rs.Fields("Prodsno").Value & ""), "")
                    Rs.MoveNext()
                Loop
            End If
            Rs.Close()
            .Check1.Checked = False
            ShowTotals(frm)
        End With
        Con.Close()
    End Sub

    ' Removes every row of protocol P_Sno / P_Name.
    Private Sub DeleteRows(ByVal Con As ADODB.Connection, ByVal P_Sno As String, ByVal P_Name As String)
        MfgExec(Con, "Delete From Batchtabledetail1 Where Val(Sno) = Val(?)", P_Sno)
        MfgExec(Con, "Delete From Batchtabledetail2 Where Val(Sno) = Val(?)", P_Sno)
        MfgExec(Con, "Delete From Batchtabledetail3 Where Batchtablename = ?", P_Name)
        MfgExec(Con, "Delete From Batchtabledetail4 Where Batchtablename = ?", P_Name)
        MfgExec(Con, "Delete From Batchtable Where Val(Sno) = Val(?)", P_Sno)
    End Sub

    ''' <summary>Saves the protocol on the screen under Text1 / Text2.</summary>
    Public Sub SK_AcceptBatchtableSno(ByVal frm As SK_FrmProtocol)
        On Error GoTo ErrAccept
        Dim Con As ADODB.Connection
        Dim Rs As New ADODB.Recordset
        Dim OldName As String = ""
        With frm
            If Val(.Text1.Text) = 0 Then MsgBox("Please Enter Serial No. ???", MsgBoxStyle.Information) : .Text1.Focus() : Exit Sub
            If .Text2.Text.Trim = "" Then MsgBox("Please Enter Protocol Name ???", MsgBoxStyle.Information) : .Text2.Focus() : Exit Sub
            If .dgIn.Rows.Count = 0 Then MsgBox("Please Enter In Product Detail ???", MsgBoxStyle.Information) : .Text6.Focus() : Exit Sub
            If .dgOut.Rows.Count = 0 Then MsgBox("Please Enter Out Product Detail ???", MsgBoxStyle.Information) : .Text8.Focus() : Exit Sub
            Con = MfgCon()
            Rs = MfgOpen(Con, "Select Batchtablename From Batchtable Where Val(Sno) = Val(?)", .Text1.Text)
            If Not Rs.EOF Then OldName = (Rs.Fields(0).Value & "").Trim
            Rs.Close()
            DeleteRows(Con, .Text1.Text, If(OldName = "", .Text2.Text.Trim, OldName))
            Rs = New ADODB.Recordset
            Rs.Open("Select * From Batchtable Where 1 = 0", Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
            Rs.AddNew()
            Rs.Fields("Sno").Value = Val(.Text1.Text).ToString
            Rs.Fields("Batchtablename").Value = .Text2.Text.Trim
            Rs.Fields("BatchSizeLt").Value = .Text4.Text.Trim
            Rs.Fields("BatchSizeUnit").Value = .Text3.Text.Trim
            Rs.Fields("fnoofitems").Value = .dgIn.Rows.Count.ToString
            Rs.Fields("snoofitems").Value = .dgOut.Rows.Count
            Rs.Fields("convchargeperunit").Value = Val(.Text5.Text)
            Rs.Fields("ProductNo").Value = (.dgOut.Rows(0).Cells(1).Value & "")
            Rs.Update()
            Rs.Close()
            Rs.Open("Select * From Batchtabledetail1 Where 1 = 0", Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
            For Each R As DataGridViewRow In .dgIn.Rows
                Rs.AddNew()
                Rs.Fields("Sno").Value = Val(.Text1.Text).ToString
                Rs.Fields("Pno").Value = R.Cells(1).Value & ""
                Rs.Fields("Batchtablename").Value = R.Cells(0).Value & ""
                Rs.Fields("Quantity").Value = Val(R.Cells(2).Value & "")
                Rs.Update()
            Next
            Rs.Close()
            Rs.Open("Select * From Batchtabledetail2 Where 1 = 0", Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
            For Each R As DataGridViewRow In .dgOut.Rows
                Rs.AddNew()
                Rs.Fields("Sno").Value = Val(.Text1.Text).ToString
                Rs.Fields("Pno").Value = R.Cells(1).Value & ""
                Rs.Fields("Batchtablename").Value = R.Cells(0).Value & ""
                Rs.Fields("Quantity").Value = Val(R.Cells(2).Value & "")
                Rs.Fields("Unit").Value = Val(.Text4.Text)
                Rs.Update()
            Next
            Rs.Close()
            Rs.Open("Select * From Batchtabledetail3 Where 1 = 0", Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
            For Each R As DataGridViewRow In .dgPcd.Rows
                Rs.AddNew()
                Rs.Fields("Batchtablename").Value = .Text2.Text.Trim
                Rs.Fields("Pno").Value = R.Cells(1).Value & ""
                Rs.Fields("Quantity").Value = Val(R.Cells(2).Value & "")
                Rs.Fields("Costpercentage").Value = Val(R.Cells(3).Value & "").ToString
                Rs.Update()
            Next
            Rs.Close()
            Rs.Open("Select * From Batchtabledetail4 Where 1 = 0", Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
            For Each R As DataGridViewRow In .dgMfg.Rows
                Rs.AddNew()
                Rs.Fields("Batchtablename").Value = .Text2.Text.Trim
                Rs.Fields("Prodsno").Value = Val(R.Cells(1).Value & "")
                Rs.Update()
            Next
            Rs.Close()
            Con.Close()
            Sk_PreparePrtocolForm(frm)
            .Text2.Focus()
        End With
        Exit Sub
ErrAccept:
        MsgBox("Unable to save the protocol : " & Err.Description, MsgBoxStyle.Exclamation)
    End Sub

    Public Sub SK_DeleteBatchtableSno(ByVal frm As SK_FrmProtocol)
        On Error Resume Next
        Dim Con As ADODB.Connection = MfgCon()
        DeleteRows(Con, frm.Text1.Text, frm.Text2.Text.Trim)
        Con.Close()
        Sk_PreparePrtocolForm(frm)
        frm.Text2.Focus()
    End Sub
End Module
