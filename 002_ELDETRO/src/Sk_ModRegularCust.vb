Option Strict Off
Option Explicit On
''' <summary>
''' Saving, deleting and reading of the regular customer entry (Sk_FrmRegularCust): header in
''' RegularCust (Sno, Sdate, pcode, Doctorno, Remarks), products in RegularCustdetail (Sno, Pno1,
''' Quantity, ForDays). Grid columns: product, dose qty, for days, discount%, product number.
''' </summary>
Module Sk_ModRegularCust

    Private Function Sk_RcOpen(ByVal P_Sql As String, ByVal P_Sno As String) As ADODB.Recordset
        Dim Cmd As New ADODB.Command
        Cmd.ActiveConnection = G_Con
        Cmd.CommandText = P_Sql
        Cmd.CommandType = ADODB.CommandTypeEnum.adCmdText
        Cmd.Parameters.Append(Cmd.CreateParameter("P_Sno", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, Math.Max(Len(P_Sno), 1), P_Sno))
        Dim Rs As New ADODB.Recordset
        Rs.Open(Cmd, , ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
        Return Rs
    End Function

    ''' <summary>Header row and empty detail grid.</summary>
    Private Sub Sk_RcGridHead(ByVal frm As Sk_FrmRegularCust)
        Dim Heads() As String = {"PRODUCT NAME", "DOSE QTY", "FOR DAYS", "DISC%", ""}
        Dim Widths() As Integer = {4000, 1200, 1200, 1000, 0}
        With frm.MSHFlexGrid1
            .Clear()
            .Cols = 5
            .Rows = 1
            .FixedCols = 0
            For I As Integer = 0 To 4
                .set_TextMatrix(0, I, Heads(I))
                .set_ColWidth(I, Widths(I))
            Next
        End With
    End Sub

    Private Sub Sk_RcClearItem(ByVal frm As Sk_FrmRegularCust)
        frm.Text4.Text = ""
        frm.Text12.Text = ""
        frm.txtproductcode.Text = ""
        frm.Text5.Text = ""
        frm.Text6.Text = ""
        frm.Text7.Text = ""
    End Sub

    ''' <summary>First state of the screen: next free serial, today's date, empty grid.</summary>
    Public Sub SK_PrepareRegularCustForm(ByVal frm As Sk_FrmRegularCust)
        On Error Resume Next
        Sk_RcGridHead(frm)
        Sk_RcClearItem(frm)
        frm.MaskEdBox1.Text = Format(Today, "dd/MM/yyyy")
        frm.Text1.Text = SK_NewMultiIntSNo("Sno", "RegularCust", G_Con, Nothing, "")
    End Sub

    ''' <summary>OK: the product line being entered goes into the grid.</summary>
    Public Sub SK_FillRegularCustdetail(ByVal frm As Sk_FrmRegularCust)
        On Error Resume Next
        With frm
            If .Text4.Text.Trim = "" Or Val(.Text12.Text) = 0 Then
                MsgBox("Please Select The Product !!!", MsgBoxStyle.Information)
                .Text4.Focus()
                Exit Sub
            End If
            If Val(.Text5.Text) = 0 Then
                MsgBox("Dose Qty Can not be Zero", MsgBoxStyle.Information)
                .Text5.Focus()
                Exit Sub
            End If
            Dim R As Integer = .MSHFlexGrid1.Rows
            .MSHFlexGrid1.Rows = R + 1
            .MSHFlexGrid1.FixedRows = 1
            .MSHFlexGrid1.set_TextMatrix(R, 0, .Text4.Text.Trim)
            .MSHFlexGrid1.set_TextMatrix(R, 1, Val(.Text5.Text))
            .MSHFlexGrid1.set_TextMatrix(R, 2, Val(.Text7.Text))
            .MSHFlexGrid1.set_TextMatrix(R, 3, Format(Val(.Text6.Text), "##0.00"))
            .MSHFlexGrid1.set_TextMatrix(R, 4, Val(.Text12.Text))
            Sk_RcClearItem(frm)
            .Text4.Focus()
        End With
    End Sub

    ''' <summary>The current grid line is taken back into the entry boxes and removed from the grid.</summary>
    Public Sub SK_RemoveRegularCustdetailItem(ByVal frm As Sk_FrmRegularCust)
        On Error Resume Next
        With frm
            Dim R As Integer = .MSHFlexGrid1.Row
            If R < 1 Or R >= .MSHFlexGrid1.Rows Then Exit Sub
            .Text4.Text = .MSHFlexGrid1.get_TextMatrix(R, 0)
            .Text12.Text = .MSHFlexGrid1.get_TextMatrix(R, 4)
            .Text5.Text = .MSHFlexGrid1.get_TextMatrix(R, 1)
            .Text7.Text = .MSHFlexGrid1.get_TextMatrix(R, 2)
            .Text6.Text = .MSHFlexGrid1.get_TextMatrix(R, 3)
            If .MSHFlexGrid1.Rows > 2 Then
                .MSHFlexGrid1.RemoveItem(R)
            Else
                .MSHFlexGrid1.Rows = 1
            End If
            .Text5.Focus()
        End With
    End Sub

    ''' <summary>
    ''' Saves serial Text1: customer (Text10), entry date, doctor (Text11), remarks and the grid
    ''' lines. P_Caller is the screen (Accept) or 1 from the hidden Accept Print button, which saves
    ''' the open screen the same way. A new entry moves on to the next free serial.
    ''' </summary>
    Public Sub Sk_AcceptRegularCustno(ByVal P_Caller As Object, ByVal P_Extra As Object)
        On Error Resume Next
        Dim frm As Sk_FrmRegularCust = TryCast(P_Caller, Sk_FrmRegularCust)
        If frm Is Nothing Then frm = Sk_FrmRegularCust
        With frm
            If Val(.Text1.Text) = 0 Then
                MsgBox("Please Enter Serial No. !!!", MsgBoxStyle.Information)
                .Text1.Focus()
                Exit Sub
            End If
            If Val(.Text10.Text) = 0 Then
                MsgBox("Please Select The Customer !!!", MsgBoxStyle.Information)
                .Text2.Focus()
                Exit Sub
            End If
            If .MSHFlexGrid1.Rows < 2 Then
                MsgBox("Please Enter Product Detail ???", MsgBoxStyle.Information)
                .Text4.Focus()
                Exit Sub
            End If
            If MsgBox(Space(4) & Mid(.Command2.Text, 2) & " !!! " & vbCr & "Are You Sure ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) <> MsgBoxResult.Yes Then Exit Sub
            Dim Sno As String = .Text1.Text.Trim
            Dim Rs As ADODB.Recordset = Sk_RcOpen("Select * From RegularCust Where Sno = ?", Sno)
            If Rs.RecordCount = 0 Then
                Rs.AddNew()
                Rs.Fields("Sno").Value = Sno
            End If
            Rs.Fields("Sdate").Value = If(IsDate(.MaskEdBox1.Text), CDate(.MaskEdBox1.Text), Today)
            Rs.Fields("pcode").Value = Val(.Text10.Text)
            Rs.Fields("Doctorno").Value = Val(.Text11.Text)
            Rs.Fields("Remarks").Value = .Text8.Text.Trim
            Rs.Update()
            Rs.Close()
            Rs = Sk_RcOpen("Select * From RegularCustdetail Where Sno = ?", Sno)
            Do While Not Rs.EOF
                Rs.Delete(ADODB.AffectEnum.adAffectCurrent)
                Rs.MoveNext()
            Loop
            For I As Integer = 1 To .MSHFlexGrid1.Rows - 1
                Rs.AddNew()
                Rs.Fields("Sno").Value = Sno
                Rs.Fields("Pno1").Value = Val(.MSHFlexGrid1.get_TextMatrix(I, 4))
                Rs.Fields("Quantity").Value = Val(.MSHFlexGrid1.get_TextMatrix(I, 1))
                Rs.Fields("ForDays").Value = Val(.MSHFlexGrid1.get_TextMatrix(I, 2))
                Rs.Update()
            Next
            Rs.Close()
            If .Command2.Text = "&Accept" Then
                .Text1.Text = SK_NewMultiIntSNo("Sno", "RegularCust", G_Con, Nothing, "")
                .Text2.Focus()
            Else
                .Text1.Focus()
            End If
        End With
    End Sub

    ''' <summary>Deletes serial Text1 with its products after confirmation.</summary>
    Public Sub Sk_DeleteRegularCustno(ByVal frm As Sk_FrmRegularCust)
        On Error Resume Next
        With frm
            If MsgBox("Delete ???" & vbCr & "Are You Sure ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) <> MsgBoxResult.Yes Then Exit Sub
            Dim Sno As String = .Text1.Text.Trim
            For Each T As String In New String() {"RegularCustdetail", "RegularCust"}
                Dim Rs As ADODB.Recordset = Sk_RcOpen("Select * From " & T & " Where Sno = ?", Sno)
                Do While Not Rs.EOF
                    Rs.Delete(ADODB.AffectEnum.adAffectCurrent)
                    Rs.MoveNext()
                Loop
                Rs.Close()
            Next
            .Text1.Text = SK_NewMultiIntSNo("Sno", "RegularCust", G_Con, Nothing, "")
            .Text2.Focus()
        End With
    End Sub

    ''' <summary>
    ''' Shows serial Text1: a stored entry switches to modify and fills header and grid, a new
    ''' serial to accept with empty fields.
    ''' </summary>
    Public Sub Sk_GetRegularCustno(ByVal frm As Sk_FrmRegularCust)
        On Error Resume Next
        Dim Sno As String = frm.Text1.Text.Trim
        Dim Rs As ADODB.Recordset = Sk_RcOpen("Select RegularCust.*, Party.Pname As PartyName, Doctor.Pname As DoctorName From (RegularCust Left Join Party On RegularCust.pcode = Party.Pcode) Left Join Doctor On RegularCust.Doctorno = Doctor.Sno Where RegularCust.Sno = ?", Sno)
        Sk_RcGridHead(frm)
        Sk_RcClearItem(frm)
        With frm
            If Rs.RecordCount > 0 Then
                .Command2.Text = "&Modify"
                .Command3.Enabled = True
                .MaskEdBox1.Text = Format(Rs.Fields("Sdate").Value, "dd/MM/yyyy")
                .Text10.Text = Rs.Fields("pcode").Value & ""
                .Text2.Text = Rs.Fields("PartyName").Value & ""
                .Text11.Text = IIf(Val(Rs.Fields("Doctorno").Value & "") > 0, Rs.Fields("Doctorno").Value & "", "")
                .Text3.Text = Rs.Fields("DoctorName").Value & ""
                .Text8.Text = Rs.Fields("Remarks").Value & ""
                Rs.Close()
                Rs = Sk_RcOpen("Select RegularCustdetail.*, Product.Pname From RegularCustdetail Left Join Product On RegularCustdetail.Pno1 = Product.Pno1 Where RegularCustdetail.Sno = ?", Sno)
                Do While Not Rs.EOF
                    Dim R As Integer = .MSHFlexGrid1.Rows
                    .MSHFlexGrid1.Rows = R + 1
                    .MSHFlexGrid1.FixedRows = 1
                    .MSHFlexGrid1.set_TextMatrix(R, 0, Rs.Fields("Pname").Value & "")
                    .MSHFlexGrid1.set_TextMatrix(R, 1, Val(Rs.Fields("Quantity").Value & ""))
                    .MSHFlexGrid1.set_TextMatrix(R, 2, Val(Rs.Fields("ForDays").Value & ""))
                    .MSHFlexGrid1.set_TextMatrix(R, 3, "")
                    .MSHFlexGrid1.set_TextMatrix(R, 4, Val(Rs.Fields("Pno1").Value & ""))
                    Rs.MoveNext()
                Loop
            Else
                .Command2.Text = "&Accept"
                .Command3.Enabled = False
                .Text2.Text = ""
                .Text10.Text = ""
                .Text3.Text = ""
                .Text11.Text = ""
                .Text8.Text = ""
                .MaskEdBox1.Text = Format(Today, "dd/MM/yyyy")
            End If
        End With
        Rs.Close()
    End Sub

End Module
