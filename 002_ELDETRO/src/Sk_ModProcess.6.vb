Option Strict Off
Option Explicit On
Partial Module Sk_ModProcess
    ''' <summary>Name of product P_Pno1 in the company file ("" when not found).</summary>
    Public Function Sk_ProcessProductName(ByVal P_Pno1 As Object) As String
        On Error Resume Next
        Sk_ProcessProductName = ""
        Dim Rs As New ADODB.Recordset
        Dim Cmd As New ADODB.Command
        Cmd.ActiveConnection = G_Con
        Cmd.CommandText = "Select Pname From Product Where Val(Pno1) = Val(?)"
        Cmd.Parameters.Append(Cmd.CreateParameter("p", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, Math.Max(1, CStr(P_Pno1).Length), CStr(P_Pno1)))
        Rs.Open(Cmd, , ADODB.CursorTypeEnum.adOpenStatic)
        If Not Rs.EOF Then Sk_ProcessProductName = Rs.Fields("Pname").Value & ""
        Rs.Close()
    End Function
    ''' <summary>
    ''' Empties the processing screen for a new or reloaded entry: every entry box except the
    ''' processing number (Text1), both detail grids and the Accept mode of the buttons.
    ''' </summary>
    Public Sub ClearProcess(ByVal frm As Object)
        On Error Resume Next
        Dim Pending As New Stack(Of Control)
        Pending.Push(frm)
        Do While Pending.Count > 0
            For Each C As Control In Pending.Pop().Controls
                If (TypeOf C Is TextBox Or TypeOf C Is MaskedTextBox) And C.Name <> "Text1" Then C.Text = ""
                If C.HasChildren Then Pending.Push(C)
            Next
        Loop
        frm.dgIn.Rows.Clear()
        frm.dgOut.Rows.Clear()
        frm.Command1.Text = "&Accept"
        frm.Command2.Text = "Accept &Print"
    End Sub

    ' Item counts, quantities and amounts of both grids: in items/qty/amount into Text7, Text9 and Text26,
    ' out items/qty/amount into Text8, Text10 and Text27 (amount = rate x qty).
    Public Sub qtyin(ByVal frm As Object)
        On Error Resume Next
        Dim Q As Double, A As Double
        For I As Integer = 0 To frm.dgIn.Rows.Count - 1
            Q += Val(frm.dgIn(5, I).Value & "") : A += Val(frm.dgIn(4, I).Value & "") * Val(frm.dgIn(5, I).Value & "")
        Next
        frm.Text7.Text = frm.dgIn.Rows.Count
        frm.Text9.Text = Format(Q, "########0.00##")
        frm.Text26.Text = Format(A, "########0.00##")
        Q = 0 : A = 0
        For I As Integer = 0 To frm.dgOut.Rows.Count - 1
            Q += Val(frm.dgOut(4, I).Value & "") : A += Val(frm.dgOut(3, I).Value & "") * Val(frm.dgOut(4, I).Value & "")
        Next
        frm.Text8.Text = frm.dgOut.Rows.Count
        frm.Text10.Text = Format(Q, "########0.00##")
        frm.Text27.Text = Format(A, "########0.00##")
    End Sub

    ' Adds the input line (product Text33/Text35, batch Text20, AR no Text31, rate Text21, qty Text3, godown Text42) to dgIn.
    Public Sub addprocesslist1(ByVal frm As Object)
        On Error Resume Next
        If Val(frm.Text35.Text) = 0 Or frm.Text33.Text.Trim = "" Then MsgBox("Please Select In Product ???", MsgBoxStyle.Information) : frm.Text33.Focus() : Exit Sub
        If Val(frm.Text3.Text) = 0 Then MsgBox("Please Enter Quantity ???", MsgBoxStyle.Information) : frm.Text3.Focus() : Exit Sub
        frm.dgIn.Rows.Add(Val(frm.Text35.Text), frm.Text33.Text.Trim, frm.Text20.Text.Trim, Val(frm.Text31.Text), Format(Val(frm.Text21.Text), "########0.00"), Val(frm.Text3.Text), frm.Text42.Text.Trim)
        For Each T As Object In New Object() {frm.Text33, frm.Text35, frm.Text20, frm.Text31, frm.Text21, frm.Text3}
            T.Text = ""
        Next
        frm.Check1.Checked = True
        qtyin(frm)
        frm.Text33.Focus()
    End Sub

    ' Adds the output line (product Text37/Text36, batch Text23, rate Text22, qty Text4, godown Text43) to dgOut.
    Public Sub addprocesslist2(ByVal frm As Object)
        On Error Resume Next
        If Val(frm.Text36.Text) = 0 Or frm.Text37.Text.Trim = "" Then MsgBox("Please Select Out Product ???", MsgBoxStyle.Information) : frm.Text37.Focus() : Exit Sub
        If frm.Text23.Text.Trim = "" Then MsgBox("Please Enter Batch No. ???", MsgBoxStyle.Information) : frm.Text23.Focus() : Exit Sub
        If Val(frm.Text4.Text) = 0 Then MsgBox("Please Enter Quantity ???", MsgBoxStyle.Information) : frm.Text4.Focus() : Exit Sub
        frm.dgOut.Rows.Add(Val(frm.Text36.Text), frm.Text37.Text.Trim, frm.Text23.Text.Trim, Format(Val(frm.Text22.Text), "########0.00"), Val(frm.Text4.Text), frm.Text43.Text.Trim)
        For Each T As Object In New Object() {frm.Text37, frm.Text36, frm.Text23, frm.Text22, frm.Text4}
            T.Text = ""
        Next
        frm.Check1.Checked = True
        qtyin(frm)
        frm.Text37.Focus()
    End Sub

    ''' <summary>
    ''' Product pick list of the input products of the protocol named in P_Box (batchtabledetail1 of
    ''' the manufacturing file): name, code, product number, packing, company, group and unit.
    ''' </summary>
    Public Function KbGetInSql(ByVal P_Box As Object) As String
        On Error Resume Next
        Dim Pnos As String = "0"
        Dim Rs As New ADODB.Recordset
        Dim Cn As New ADODB.Connection
        Dim Cmd As New ADODB.Command
        Cn.Open(PmsConMfg)
        Cmd.ActiveConnection = Cn
        Cmd.CommandText = "Select Batchtabledetail1.Pno From Batchtabledetail1 Inner Join Batchtable On Val(Batchtabledetail1.Sno) = Val(Batchtable.Sno) Where Ltrim(Rtrim(Batchtable.Batchtablename)) = ?"
        Cmd.Parameters.Append(Cmd.CreateParameter("p", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, Math.Max(1, CStr(P_Box.Text).Trim.Length), CStr(P_Box.Text).Trim))
        Rs.Open(Cmd, , ADODB.CursorTypeEnum.adOpenStatic)
        Do While Not Rs.EOF
            Pnos = Pnos & "," & Val(Rs.Fields(0).Value & "")
            Rs.MoveNext()
        Loop
        Rs.Close()
        Cn.Close()
        ' The name comes first: the pick list hands column 0 back to the product box.
        Return "Select Product.Pname, Product.Pno, Product.Pno1, Ltrim(Rtrim(Str(Product.Pack1)))+' X '+Ltrim(Rtrim(Str(Product.Pack2))), Party.Pname, Product.Groupname, Unit.Unitname From (Product Left Join Party On Product.Company = Party.Pcode) Left Join Unit On Product.Unit = Unit.Unitno Where Product.Pno1 In (" & Pnos & ") Order By Product.Pname"
    End Function

    ''' <summary>Takes protocol, batch, batch size and dates of the production start in Text32 onto the processing screen.</summary>
    Public Sub ReadProdStartno(ByVal frm As Object)
        On Error Resume Next
        If Val(frm.Text32.Text) = 0 Then Exit Sub
        Dim Rs As New ADODB.Recordset
        Dim Cn As New ADODB.Connection
        Dim Cmd As New ADODB.Command
        Cn.Open(PmsConMfg)
        Cmd.ActiveConnection = Cn
        Cmd.CommandText = "Select * From Prodstart Where Val(Sno) = Val(?)"
        Cmd.Parameters.Append(Cmd.CreateParameter("p", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, Math.Max(1, CStr(frm.Text32.Text).Trim.Length), CStr(frm.Text32.Text).Trim))
        Rs.Open(Cmd, , ADODB.CursorTypeEnum.adOpenStatic)
        If Not Rs.EOF Then
            frm.Text41.Text = Rs.Fields("ProtocolName").Value & ""
            frm.Text11.Text = Rs.Fields("Batchno").Value & ""
            frm.Text12.Text = Rs.Fields("BatchSize").Value & ""
            If Not IsDBNull(Rs.Fields("Mfgdate").Value) Then frm.txtMfgdate.Text = Format(Rs.Fields("Mfgdate").Value, "MM/yyyy")
            If Not IsDBNull(Rs.Fields("Expdate").Value) Then frm.txtExpdate.Text = Format(Rs.Fields("Expdate").Value, "MM/yyyy")
            SK_Strvalidate(frm.Text41, frm.Text40, "sno", "batchtablename", "batchtable", Cn, "")
        End If
        Rs.Close()
        Cn.Close()
    End Sub

    ' Month box (MM/yyyy) as the last day of that month; Null when blank.
    Private Function MonthEnd(ByVal P_Text As String) As Object
        If P_Text.Trim.Replace("/", "").Length = 0 Then Return DBNull.Value
        Dim Y As Integer = Val(P_Text.Substring(3, 4)), M As Integer = Val(P_Text.Substring(0, 2))
        Return New Date(Y, M, Date.DaysInMonth(Y, M))
    End Function

    ''' <summary>
    ''' Saves a new processing entry (Accept): the header, the input and output lines, then the stock
    ''' effect (inputs leave stock, outputs enter it with the expiry and rate). Returns 0 when the entry
    ''' is incomplete.
    ''' </summary>
    Public Function processadd(ByVal frm As Object) As Integer
        On Error Resume Next
        processadd = 0
        If Val(frm.Text1.Text) = 0 Then frm.Text1.Focus() : Exit Function
        If frm.Text41.Text.Trim = "" Then MsgBox("Please Select Protocol ???", MsgBoxStyle.Information) : frm.Text41.Focus() : Exit Function
        If Not IsDate(frm.txtproddate.Text) Then MsgBox("Please Enter Date ???", MsgBoxStyle.Information) : frm.txtproddate.Focus() : Exit Function
        If frm.dgIn.Rows.Count < 1 Or frm.dgOut.Rows.Count < 1 Then MsgBox("Please Enter In And Out Detail ???", MsgBoxStyle.Information) : frm.Text33.Focus() : Exit Function
        Dim Cn As New ADODB.Connection
        Dim Rs As New ADODB.Recordset, Rp As ADODB.Recordset
        Dim Expdate As Object = MonthEnd(frm.txtExpdate.Text)
        Cn.Open(PmsConMfg)
        Rs.Open("Select * From Processing Where 1 = 0", Cn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
        Rs.AddNew()
        Rs.Fields("processingname").Value = Trim(frm.Text1.Text)
        Rs.Fields("dateofprocessing").Value = CDate(frm.txtproddate.Text)
        Rs.Fields("batchno").Value = frm.Text11.Text
        Rs.Fields("batchsizelt").Value = frm.Text12.Text
        Rs.Fields("batchsizeunit").Value = frm.Text13.Text
        Rs.Fields("mfgdate").Value = MonthEnd(frm.txtMfgdate.Text)
        Rs.Fields("expdate").Value = Expdate
        Rs.Fields("rnorm").Value = frm.Text14.Text
        Rs.Fields("rnopm").Value = frm.Text15.Text
        Rs.Fields("planforprocessing").Value = Trim(frm.Text41.Text)
        Rs.Fields("workman").Value = Val(frm.Text38.Text)
        Rs.Fields("naration").Value = Trim(frm.Text5.Text)
        Rs.Fields("remarks").Value = Trim(frm.Text6.Text)
        Rs.Fields("inqty").Value = Val(frm.Text7.Text)
        Rs.Fields("FromAmount").Value = Val(frm.Text26.Text)
        Rs.Fields("outqty").Value = Val(frm.Text8.Text)
        Rs.Fields("ToAmount").Value = Val(frm.Text27.Text)
        Rs.Fields("inquantity").Value = Val(frm.Text9.Text)
        Rs.Fields("outquantity").Value = Val(frm.Text10.Text)
        Rs.Fields("prodloss").Value = Val(frm.Text16.Text)
        Rs.Fields("rejqty").Value = Val(frm.Text17.Text)
        Rs.Fields("rejrate").Value = Val(frm.Text24.Text)
        Rs.Fields("psqty").Value = Val(frm.Text25.Text)
        Rs.Fields("mfgcost").Value = Val(frm.Text18.Text)
        Rs.Fields("othercost").Value = Val(frm.Text28.Text)
        Rs.Fields("othercostper").Value = Val(frm.Text46.Text)
        Rs.Fields("totalcost").Value = Val(frm.Text29.Text)
        Rs.Fields("totalhrs").Value = Val(frm.Text30.Text)
        Rs.Fields("prodno").Value = Val(frm.Text32.Text)
        Rs.Fields("qcqty").Value = Val(frm.Text19.Text)
        Rs.Update()
        Rs.Close()
        Rs.Open("Select * From ProcessingInDetail Where 1 = 0", Cn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
        For I As Integer = 0 To frm.dgIn.Rows.Count - 1
            Rs.AddNew()
            Rs.Fields("processingname").Value = Trim(frm.Text1.Text)
            Rs.Fields("inpno1").Value = Val(frm.dgIn(0, I).Value & "")
            Rs.Fields("batchno").Value = frm.dgIn(2, I).Value & ""
            Rs.Fields("arno").Value = Val(frm.dgIn(3, I).Value & "")
            Rs.Fields("rate").Value = Val(frm.dgIn(4, I).Value & "")
            Rs.Fields("inpno1qty").Value = Val(frm.dgIn(5, I).Value & "")
            Rs.Fields("Godownname").Value = frm.dgIn(6, I).Value & ""
            Rs.Update()
        Next
        Rs.Close()
        Rs.Open("Select * From ProcessingOutDetail Where 1 = 0", Cn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
        For I As Integer = 0 To frm.dgOut.Rows.Count - 1
            Rs.AddNew()
            Rs.Fields("processingname").Value = Trim(frm.Text1.Text)
            Rs.Fields("outpno1").Value = Val(frm.dgOut(0, I).Value & "")
            Rs.Fields("batchno").Value = frm.dgOut(2, I).Value & ""
            Rs.Fields("rate").Value = Val(frm.dgOut(3, I).Value & "")
            Rs.Fields("outpno1qty").Value = Val(frm.dgOut(4, I).Value & "")
            Rs.Fields("GodownName").Value = frm.dgOut(5, I).Value & ""
            Rs.Update()
        Next
        Rs.Close()
        ' Stock: inputs go out, outputs come in; a missing batch row is made (inputs negative).
        For Each Side As Object In New Object() {frm.dgIn, frm.dgOut}
            Dim IsIn As Boolean = Side Is frm.dgIn
            For I As Integer = 0 To Side.Rows.Count - 1
                Dim Pno As Double = Val(Side(0, I).Value & ""), Batch As String = (Side(2, I).Value & "").Trim
                Dim Qty As Double = Val(Side(If(IsIn, 5, 4), I).Value & ""), Rate As Double = Val(Side(If(IsIn, 4, 3), I).Value & "")
                Rs = New ADODB.Recordset
                Rs.Open("Select * From Stock Where Pno1 = " & Pno & " And Ltrim(Rtrim(Batchno)) = '" & Batch.Replace("'", "''") & "'", Cn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                If Rs.RecordCount = 0 Then
                    Rp = New ADODB.Recordset
                    Rp.Open("Select * From Product Where Pno1 = " & Pno, Cn, ADODB.CursorTypeEnum.adOpenStatic)
                    If Rp.RecordCount > 0 Then
                        Rs.AddNew()
                        Rs.Fields("pno1").Value = Pno
                        Rs.Fields("pno2").Value = 0
                        Rs.Fields("batchno").Value = Batch
                        Rs.Fields("quantity").Value = If(IsIn, -Qty, Qty)
                        If Not IsIn Then
                            Rs.Fields("expdate").Value = Expdate
                            Rs.Fields("purchaserate").Value = Rate : Rs.Fields("netrate").Value = Rate
                            Rs.Fields("salerate").Value = Rp.Fields("salerate").Value : Rs.Fields("traderate").Value = Rp.Fields("traderate").Value
                            Rs.Fields("mrp").Value = Rp.Fields("mrp").Value : Rs.Fields("instrate").Value = Rp.Fields("instrate").Value
                        End If
                        Rs.Update()
                    End If
                    Rp.Close()
                Else
                    Rs.Fields("quantity").Value = Rs.Fields("quantity").Value + If(IsIn, -Qty, Qty)
                    If Not IsIn Then
                        Rs.Fields("expdate").Value = Expdate
                        Rs.Fields("purchaserate").Value = Rate : Rs.Fields("netrate").Value = Rate
                    End If
                    Rs.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                End If
                Rs.Close()
            Next
        Next
        Cn.Close()
        processadd = 1
    End Function

    ''' <summary>Pick list of the production starts in P_Sql (Sk_ProdStartRSource); the start number goes into P_Nbox.</summary>
    Public Function Sk_ProdStartSelectionwindow(ByVal P_Nbox As Object, ByVal P_Sql As String, ByVal P_Sbox As Object, ByVal P_Con As Object, Optional ByVal P_Type As Integer = 0) As Object
        Return Sk_MultiColSelectionWindow(P_Nbox, P_Sql, P_Con, P_Sbox, "NO.,DATE,PRODUCT,GROUP,BATCH NO,BATCH SIZE,MFG,EXP,BMR NO,COMM. DATE,COMPLETE DATE,PROTOCOL", "800,1100,3000,1800,1200,1100,900,900,900,1100,1300,2500", "1,1,1,1,1,7,1,1,1,1,1,1", 0, 0, Nothing, "PRODUCTION START LIST")
    End Function

    ''' <summary>Pick list of the requisition slips (rqtable of the manufacturing file) for the R.No. boxes (P_Type 0 raw, 1 packing material).</summary>
    Public Sub SKP_SelectRqTableSno(ByVal P_Nbox As Object, ByVal frm As Object, ByVal P_Type As Integer)
        On Error Resume Next
        Dim Cn As New ADODB.Connection
        Cn.Open(PmsConMfg)
        Sk_MultiColSelectionWindow(P_Nbox, "Select Sno, Sname From Rqtable Order By Val(Sno)", Cn, P_Nbox, "NO.,NAME", "1000,4000", "1,1", 0, 0, Nothing, If(P_Type = 0, "RAW MATERIAL REQUISITION", "PACKING MATERIAL REQUISITION"))
        Cn.Close()
    End Sub

    ''' <summary>
    ''' Clears the processing screen for a conversion from a production start: the heading boxes
    ''' (except the processing and production start numbers) and the output lines, keeping the
    ''' input lines, whose totals are recounted.
    ''' </summary>
    Public Sub ClearProcessMfgConv(ByVal frm As Object)
        On Error Resume Next
        For Each T As Object In New Object() {frm.Text11, frm.Text12, frm.Text13, frm.txtMfgdate, frm.txtExpdate, frm.Text14, frm.Text15, frm.Text41, frm.Text40, frm.Text5, frm.Text6, frm.Text16, frm.Text17, frm.Text18, frm.Text19, frm.Text24, frm.Text25, frm.Text28, frm.Text29, frm.Text30, frm.Text46}
            T.Text = ""
        Next
        frm.dgOut.Rows.Clear()
        qtyin(frm)
    End Sub

    ' Hovering over a detail grid makes the row under the pointer the current one.
    Private Sub HoverSelect(ByVal P_Grid As DataGridView)
        Dim Hit As DataGridView.HitTestInfo = P_Grid.HitTest(P_Grid.PointToClient(Cursor.Position).X, P_Grid.PointToClient(Cursor.Position).Y)
        If Hit.RowIndex >= 0 And Hit.ColumnIndex >= 0 Then P_Grid.CurrentCell = P_Grid(Hit.ColumnIndex, Hit.RowIndex)
    End Sub

    Public Sub listprocessselect(ByVal frm As Object)
        On Error Resume Next
        HoverSelect(frm.dgIn)
    End Sub

    Public Sub list1processselect()
        On Error Resume Next
        HoverSelect(Sk_frmProcess.dgOut)
    End Sub

    ' Down/Up in dgOut: the grid moves its current row itself; these select the row it moves to.
    Public Sub list1processselect1()
        On Error Resume Next
        Sk_frmProcess.dgOut.Rows(Sk_frmProcess.dgOut.CurrentRow.Index + 1).Selected = True
    End Sub

    Public Sub list1processselect2()
        On Error Resume Next
        Sk_frmProcess.dgOut.Rows(Sk_frmProcess.dgOut.CurrentRow.Index - 1).Selected = True
    End Sub

    ''' <summary>
    ''' AR (QC report) number last entered for batch P_Batchno of product P_Pno1 on a processing
    ''' input line (processingindetail.arno); 0 when none.
    ''' </summary>
    Public Function Sk_QcreportNo(ByVal P_Pno1 As Object, ByVal P_Batchno As Object) As Integer
        Using Con As New OleDb.OleDbConnection(PmsConMfg)
            Con.Open()
            Dim Cmd As New OleDb.OleDbCommand("Select Max(arno) From processingindetail Where inpno1 = ? And batchno = ?", Con)
            Cmd.Parameters.AddWithValue("?", Val(P_Pno1))
            Cmd.Parameters.AddWithValue("?", CStr(P_Batchno))
            Return CInt(Val(Cmd.ExecuteScalar() & ""))
        End Using
    End Function
End Module
