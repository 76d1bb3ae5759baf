''' <summary>
''' Keeps the rate plans in the PartyProdRate table in step with a rate-plan form's grid, and looks
''' up the rate for a party, product and quantity or amount. The grid loader fills the grid from the
''' table. The add routine checks the text boxes, saves a record and appends a grid row. Picking a
''' row copies it into the text boxes and deletes its stored record, so adding it back acts as an
''' edit. A module flag links that pick to the next add, logged as an edit, or to the flush routine,
''' logged as a delete. The lookup tries four queries in turn, from party-specific ranges to
''' all-party defaults.
''' </summary>
Module Sk_ModPartyProdRate
    ''' <summary>
    ''' Set when a picked row's stored record has been deleted and is waiting to be re-added; the
    ''' add routine clears it after logging an edit, and the flush routine clears it after logging a
    ''' delete.
    ''' </summary>
    Dim PendingPartyProdRateEdit As Boolean = False


    ''' <summary>
    ''' Rebuilds the grid from the table. Rows are set to 0 and then 2 so that a header row and one
    ''' data row exist before the recordset is bound.
    ''' </summary>
    Public Sub Sk_GetPartyProdRateDetailGrid(ByVal Sk_FrmPartyProdRate As Sk_FrmPartyProdRate)
        ' Any error resumes at the next statement, so a failed query leaves the grid with its
        ' header and no data instead of raising.
        On Error GoTo Err_Renamed
        Dim i As Integer
        Dim RsTmp As ADODB.Recordset
        Dim sqy1 As String = ""
        With Sk_FrmPartyProdRate
            'Fill Grid From  Table
            .MSHFlexGrid1.Rows = 0 : .MSHFlexGrid1.Rows = 2 : .MSHFlexGrid1.Cols = 11
            .MSHFlexGrid1.FixedRows = 1 : .MSHFlexGrid1.FixedCols = 0
            RsTmp = New ADODB.Recordset
            ' The rate column gets as many decimal zeros as the "decimalupto" parameter, e.g. a
            ' parameter of 3 gives "########0.000" and shows 12.5 as 12.500.
            Dim decup As String = "########0." & New String("0"c, CInt(KbModCommonForAll.GetParameterDataTable("decimalupto", False, 0)))
            ' The column order here is the layout that the add and pick routines read by index:
            ' 0-1 names, 2-3 quantity range, 4-5 amount range, 6 rate, 7-8 discounts, 9 party
            ' code, 10 product number. The left joins keep plans whose party code (for example 0)
            ' has no matching party, and those show a blank name.
            sqy1 = "SELECT party.pname,Product.Pname,Format(PartyProdRate.FromQty,'########0.0###'),Format(PartyProdRate.ToQty,'########0.0###'),Format(PartyProdRate.FromAmt,'########0.00'),Format(PartyProdRate.ToAmt,'########0.00'), Format(PartyProdRate.Rate,'" & decup & "'), Format(PartyProdRate.DisOnPcs,'########0.00'), Format(PartyProdRate.DisAmt,'########0.00'), party.pcode,Product.Pno1 FROM (PartyProdRate LEFT JOIN party ON PartyProdRate.Pcode = party.pcode) Left Join Product On PartyProdRate.pno1 = Product.Pno1 Order By Party.Pname,Product.Pname"
            RsTmp.Open(sqy1, pms.G_Con, ADODB.CursorTypeEnum.adOpenDynamic)
            If Not RsTmp.EOF Then
                .MSHFlexGrid1.Recordset = RsTmp
            Else
                ' With no records, the spare data row is dropped so only the header remains, and
                ' the header cells are painted in the fixed colours.
                .MSHFlexGrid1.Rows = .MSHFlexGrid1.Rows - 1
                For i = 0 To .MSHFlexGrid1.Cols - 1
                    .MSHFlexGrid1.Row = 0
                    .MSHFlexGrid1.Col = i
                    .MSHFlexGrid1.CellBackColor = .MSHFlexGrid1.BackColorFixed
                    .MSHFlexGrid1.CellForeColor = .MSHFlexGrid1.ForeColorFixed
                Next
            End If
            .MSHFlexGrid1.TextMatrix(0, 0) = "Party Name" : .MSHFlexGrid1.ColWidth(0) = 3050
            ' In MSHFlexGrid, alignment 1 is left-centre and 7 is right-centre, so names sit on
            ' the left and numbers on the right.
            .MSHFlexGrid1.ColAlignment(0) = 1 : .MSHFlexGrid1.ColAlignmentFixed(0) = 1
            .MSHFlexGrid1.TextMatrix(0, 1) = "Product Name" : .MSHFlexGrid1.ColWidth(1) = 3000
            .MSHFlexGrid1.ColAlignment(1) = 1 : .MSHFlexGrid1.ColAlignmentFixed(1) = 1
            .MSHFlexGrid1.TextMatrix(0, 2) = "FromQty" : .MSHFlexGrid1.ColWidth(2) = 850
            .MSHFlexGrid1.ColAlignment(2) = 7 : .MSHFlexGrid1.ColAlignmentFixed(2) = 1
            .MSHFlexGrid1.TextMatrix(0, 3) = "To Qty" : .MSHFlexGrid1.ColWidth(3) = 850
            .MSHFlexGrid1.ColAlignment(3) = 7 : .MSHFlexGrid1.ColAlignmentFixed(3) = 1
            .MSHFlexGrid1.TextMatrix(0, 4) = "FromAmt" : .MSHFlexGrid1.ColWidth(4) = 900
            .MSHFlexGrid1.ColAlignment(4) = 7 : .MSHFlexGrid1.ColAlignmentFixed(4) = 1
            .MSHFlexGrid1.TextMatrix(0, 5) = "ToAmt" : .MSHFlexGrid1.ColWidth(5) = 900
            .MSHFlexGrid1.ColAlignment(5) = 7 : .MSHFlexGrid1.ColAlignmentFixed(5) = 1
            .MSHFlexGrid1.TextMatrix(0, 6) = "Rate" : .MSHFlexGrid1.ColWidth(6) = 1200
            .MSHFlexGrid1.ColAlignment(6) = 7 : .MSHFlexGrid1.ColAlignmentFixed(6) = 1
            .MSHFlexGrid1.TextMatrix(0, 7) = "DisInPcs" : .MSHFlexGrid1.ColWidth(7) = 900
            .MSHFlexGrid1.ColAlignment(7) = 7 : .MSHFlexGrid1.ColAlignmentFixed(7) = 1
            .MSHFlexGrid1.TextMatrix(0, 8) = "DisAmt" : .MSHFlexGrid1.ColWidth(8) = 900
            .MSHFlexGrid1.ColAlignment(8) = 7 : .MSHFlexGrid1.ColAlignmentFixed(8) = 1
            ' A width of 1 hides the code columns while TextMatrix can still read them when a row
            ' is picked for editing.
            .MSHFlexGrid1.TextMatrix(0, 9) = "Pcode" : .MSHFlexGrid1.ColWidth(9) = 1
            .MSHFlexGrid1.TextMatrix(0, 10) = "Pno1" : .MSHFlexGrid1.ColWidth(10) = 1
        End With
        i = 0 : RsTmp = Nothing : sqy1 = Nothing
        Exit Sub
Err_Renamed:
        Resume Next
    End Sub

    ''' <summary>
    ''' Runs the checks in order; the first one that fails shows a message, moves focus to the field
    ''' and saves nothing.
    ''' </summary>
    Public Sub SK_FillPartyProdRateDetailGrid(ByVal Sk_FrmPartyProdRate As Sk_FrmPartyProdRate)
        On Error GoTo Err_Renamed
        Dim i As Integer
        With Sk_FrmPartyProdRate
            ' The rate may be blank only when a discount in pieces or a discount amount is given.
            If .Text7.Text.Trim = "" And (Val(.Text9.Text) = 0 And Val(.Text10.Text) = 0) Then
                MsgBox("Please Enter Product Rate ???", MsgBoxStyle.Information)
                .Text7.Focus()
            ElseIf Val(.Text7.Text) = "0" And (Val(.Text9.Text) = 0 And Val(.Text10.Text) = 0) Then
                MsgBox("Product Rate Cannot Be Zero ???", MsgBoxStyle.Information)
                .Text7.Focus()
            ' At least one of the party name and the product name is needed.
            ElseIf .Text1.Text.Trim = "" And .Text2.Text.Trim = "" Then
                MsgBox("Please Enter Party/Product ???", MsgBoxStyle.Information)
                .Text1.Focus()
            ElseIf Val(.Text6.Text) < Val(.Text5.Text) Then
                MsgBox("To-Qty Cannot Be Less Than From-Qty ???", MsgBoxStyle.Information)
                .Text6.Focus()
            ElseIf (Val(.Text5.Text) > 0 Or Val(.Text6.Text) > 0) And (Val(.Text11.Text) > 0 Or Val(.Text12.Text) > 0) Then
                MsgBox("From To-Qty or From-To Amt Cannot Be Given At a Time ???", MsgBoxStyle.Information)
                If Val(.Text5.Text) > 0 Then
                    .Text5.Focus()
                Else
                    .Text11.Focus()
                End If
            ElseIf Val(.Text9.Text) <> 0 And Val(.Text10.Text) <> 0 Then
                MsgBox("Discount in Pcs And Discount in Amt Cannot Be Given At a Time ???", MsgBoxStyle.Information)
                If Val(.Text10.Text) > 0 Then
                    .Text10.Focus()
                Else
                    .Text9.Focus()
                End If
            ElseIf Sk_DplPartyProdRate(Val(.Text3.Text), Val(.Text4.Text), Val(.Text5.Text), Val(.Text6.Text), Val(.Text9.Text), Val(.Text10.Text), Val(.Text11.Text), Val(.Text12.Text)) = True Then
                MsgBox("Duplicate Not Allowed ???", MsgBoxStyle.Information)
                .Text1.Focus()
            ElseIf Val(.Text12.Text) < Val(.Text11.Text) Then
                MsgBox("To Amt Cannot Be Less Than From Amt ???", MsgBoxStyle.Information)
                .Text12.Focus()
            Else
                ' Saves first, then logs action 2 (edit) if a picked row is being re-added or 1
                ' (entry) otherwise. Clearing the flag stops a later flush from logging a delete.
                Sk_SavePartyProdRatedetail(Sk_FrmPartyProdRate)
                PmsUtl.WriteUserlog(IIf(PendingPartyProdRateEdit, "Party Product Rate Plan Edit", "Party Product Rate Plan Entry"), .Text3.Text.Trim, "MASTERCREATION", "", "", "", "", "", Nothing, IIf(PendingPartyProdRateEdit, 2, 1), 0)
                PendingPartyProdRateEdit = False
                ' Appends the row in the same column layout and number formats as the grid loader,
                ' so picking it again gives the same values back through Val.
                i = .MSHFlexGrid1.Rows : .MSHFlexGrid1.Rows = i + 1
                .MSHFlexGrid1.TextMatrix(i, 0) = .Text1.Text.Trim
                .MSHFlexGrid1.TextMatrix(i, 1) = .Text2.Text.Trim
                .MSHFlexGrid1.TextMatrix(i, 2) = Format(Val(.Text5.Text), "########0.0###")
                .MSHFlexGrid1.TextMatrix(i, 3) = Format(Val(.Text6.Text), "########0.0###")
                .MSHFlexGrid1.TextMatrix(i, 4) = Format(Val(.Text11.Text), "########0.00")
                .MSHFlexGrid1.TextMatrix(i, 5) = Format(Val(.Text12.Text), "########0.00")
                .MSHFlexGrid1.TextMatrix(i, 6) = pms.DecimalUpto24(.Text7)
                .MSHFlexGrid1.TextMatrix(i, 7) = Format(Val(.Text9.Text), "########0.00")
                .MSHFlexGrid1.TextMatrix(i, 8) = Format(Val(.Text10.Text), "########0.00")
                .MSHFlexGrid1.TextMatrix(i, 9) = Val(.Text3.Text)
                .MSHFlexGrid1.TextMatrix(i, 10) = Val(.Text4.Text)
                ' Empties every input for the next plan; Text3 and Text4 hold the party code and
                ' product number behind the two names.
                .Text1.Text = "" : .Text2.Text = ""
                .Text3.Text = "" : .Text4.Text = ""
                .Text5.Text = "" : .Text6.Text = "" : .Text7.Text = ""
                .Text9.Text = "" : .Text10.Text = ""
                .Text11.Text = "" : .Text12.Text = ""
                If .MSHFlexGrid1.Rows > 1 Then .MSHFlexGrid1.FixedRows = 1
                .Text1.Focus()
            End If
        End With
        i = 0
        Exit Sub
Err_Renamed:
        Resume Next
    End Sub


    ''' <summary>
    ''' Moves the selected row into the text boxes for editing and deletes its stored record at
    ''' once; the plan returns to the table only if the user adds it again.
    ''' </summary>
    Public Sub SK_RemovePartyProdRategridItem(ByVal Sk_FrmPartyProdRate As Sk_FrmPartyProdRate)
        On Error GoTo Err_Renamed
        Dim i, cnt As Integer
        With Sk_FrmPartyProdRate
            cnt = .MSHFlexGrid1.Row
            ' Row 0 is the header, so nothing happens unless a data row is selected.
            If cnt > 0 Then
                .Text1.Text = .MSHFlexGrid1.TextMatrix(cnt, 0)
                .Text2.Text = .MSHFlexGrid1.TextMatrix(cnt, 1)
                .Text5.Text = .MSHFlexGrid1.TextMatrix(cnt, 2)
                .Text6.Text = .MSHFlexGrid1.TextMatrix(cnt, 3)
                .Text11.Text = .MSHFlexGrid1.TextMatrix(cnt, 4)
                .Text12.Text = .MSHFlexGrid1.TextMatrix(cnt, 5)
                .Text7.Text = .MSHFlexGrid1.TextMatrix(cnt, 6)
                .Text9.Text = .MSHFlexGrid1.TextMatrix(cnt, 7)
                .Text10.Text = .MSHFlexGrid1.TextMatrix(cnt, 8)
                .Text3.Text = .MSHFlexGrid1.TextMatrix(cnt, 9)
                .Text4.Text = .MSHFlexGrid1.TextMatrix(cnt, 10)
                PendingPartyProdRateEdit = True 'Don't Remove
                ' The grid shows formatted text, and Val turns it back into numbers, e.g. "10.0"
                ' into 10, so the exact-match delete finds the stored record.
                Sk_RemovePartyProdRatedetail(.Text3.Text, .Text4.Text, Val(.Text5.Text), Val(.Text6.Text), Val(.Text9.Text), Val(.Text10.Text), Val(.Text11.Text), Val(.Text12.Text))
                ' Moving the selected row to the bottom and then cutting one row removes it and
                ' leaves the other rows in order.
                .MSHFlexGrid1.RowPosition(cnt) = .MSHFlexGrid1.Rows - 1
                .MSHFlexGrid1.Rows = .MSHFlexGrid1.Rows - 1
                If .MSHFlexGrid1.Rows > 1 Then .MSHFlexGrid1.FixedRows = 1
                ' With only the header left, the header cells are repainted in the fixed colours,
                ' as the grid loader does for an empty table.
                If .MSHFlexGrid1.Rows = 1 Then
                    For i = 0 To .MSHFlexGrid1.Cols - 1
                        .MSHFlexGrid1.Row = 0
                        .MSHFlexGrid1.Col = i
                        .MSHFlexGrid1.CellBackColor = .MSHFlexGrid1.BackColorFixed
                        .MSHFlexGrid1.CellForeColor = .MSHFlexGrid1.ForeColorFixed
                    Next
                End If
                .Text1.Focus()
            End If
        End With
        i = 0 : cnt = 0
        Exit Sub
Err_Renamed:
        Resume Next
    End Sub

    ''' <summary>
    ''' Opens the table with a pessimistic lock only to append one record. Every field goes through
    ''' Val, so a blank text box is stored as 0.
    ''' </summary>
    Public Sub Sk_SavePartyProdRatedetail(ByVal Sk_FrmPartyProdRate As Sk_FrmPartyProdRate)
        On Error GoTo Err_Renamed
        Dim RsTmp As ADODB.Recordset
        Dim sqy1 As String = String.Empty
        With Sk_FrmPartyProdRate
            RsTmp = New ADODB.Recordset
            'Save New Party Product Detail
            sqy1 = "Select * From PartyProdRate"
            RsTmp.Open(sqy1, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
            RsTmp.AddNew()
            RsTmp.Fields("Pcode").Value = Val(.Text3.Text)
            RsTmp.Fields("Pno1").Value = Val(.Text4.Text)
            RsTmp.Fields("FromQty").Value = Val(.Text5.Text)
            RsTmp.Fields("ToQty").Value = Val(.Text6.Text)
            RsTmp.Fields("FromAmt").Value = Val(.Text11.Text)
            RsTmp.Fields("ToAmt").Value = Val(.Text12.Text)
            RsTmp.Fields("Rate").Value = Val(.Text7.Text)
            RsTmp.Fields("DisonPcs").Value = Val(.Text9.Text)
            RsTmp.Fields("DisAmt").Value = Val(.Text10.Text)
            RsTmp.Update()
            If RsTmp IsNot Nothing Then If RsTmp.State = ADODB.ObjectStateEnum.adStateOpen Then RsTmp.Close()
        End With
        RsTmp = Nothing
        Exit Sub
Err_Renamed:
        Resume Next
    End Sub

    ''' <summary>
    ''' Deletes the current record, the first one that matches all eight values exactly. If several
    ''' identical plans exist only one is removed, and with no match nothing is deleted. No return
    ''' value is set.
    ''' </summary>
    Public Function Sk_RemovePartyProdRatedetail(ByRef P_PCODE As Object, ByRef P_Pno As Object, ByRef P_Qty1 As Object, ByRef P_Qty2 As Object, ByRef DisOnPcs As Object, ByRef disamt As Object, ByRef P_FAmt As Object, ByRef p_tamt As Object) As Object
        On Error GoTo Err_Renamed
        Dim i As Integer
        Dim RsTmp As New ADODB.Recordset
        Dim sqy1 As String = String.Empty
        sqy1 = "Select * From PartyProdRate Where Pcode = (" & Val(P_PCODE) & ") And Pno1 = (" & Val(P_Pno) & ") And FromQty = (" & Val(P_Qty1) & ") And ToQty = (" & Val(P_Qty2) & ") And DisOnPcs = (" & Val(DisOnPcs) & ") And DisAmt = (" & Val(disamt) & ") And FromAmt = (" & Val(P_FAmt) & ") And ToAmt = (" & Val(p_tamt) & ")"
        RsTmp.Open(sqy1, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
        i = RsTmp.RecordCount
        If i > 0 Then Call RsTmp.Delete()
        If RsTmp IsNot Nothing Then If RsTmp.State = ADODB.ObjectStateEnum.adStateOpen Then RsTmp.Close()
        i = 0 : RsTmp = Nothing : sqy1 = Nothing
        Exit Function
Err_Renamed:
        Resume Next
    End Function
    Public Function Sk_DplPartyProdRate(ByRef P_PCODE As Object, ByRef P_Pno As Object, ByRef P_Qty1 As Object, ByRef P_Qty2 As Object, ByRef DisOnPcs As Object, ByRef disamt As Object, ByRef P_FAmt As Object, ByRef p_tamt As Object) As Boolean
        On Error GoTo Err_Renamed
        ' This later statement replaces the GoTo handler, so errors here resume at the next
        ' statement.
        On Error Resume Next
        Sk_DplPartyProdRate = False
        Dim i As Integer
        Dim RsTmp As New ADODB.Recordset
        Dim sqy1 As String = String.Empty
        ' The quantity test finds stored ranges that overlap the requested one: stored 1-10
        ' overlaps a requested 5-20 because 1 <= 20 and 10 >= 5. The discount and amount columns
        ' are tested with >= against the new values.
        sqy1 = "Select * From PartyProdRate Where Pcode = (" & Val(P_PCODE) & ") And Pno1 = (" & Val(P_Pno) & ") And FromQty <= (" & Val(P_Qty2) & ") And ToQty >= (" & Val(P_Qty1) & ") And DisOnPcs >= (" & Val(DisOnPcs) & ") And disamt >= (" & Val(disamt) & ") And FromAmt >= (" & Val(P_FAmt) & ") And ToAmt >= (" & Val(p_tamt) & ") "
        RsTmp.Open(sqy1, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
        If i > 0 Then
            Sk_DplPartyProdRate = True
        End If
        If RsTmp IsNot Nothing Then RsTmp.Close()
        i = 0 : RsTmp = Nothing : sqy1 = Nothing
        Exit Function
Err_Renamed:
        Resume Next
    End Function
    ''' <summary>
    ''' Returns the rate as a two-decimal string and hands the two discounts back through the ByRef
    ''' arguments. Each stage reads only the first matching record, rounded to two decimals.
    ''' </summary>
    Public Function Sk_PartyWiseProdRate(Optional ByRef P_PCODE As Integer = 0, Optional ByRef P_Pno As Integer = 0, Optional ByRef P_Qty As Integer = 0, Optional ByRef P_DisOnPcs As Object = Nothing, Optional ByRef P_DisAmt As Object = Nothing, Optional ByRef P_Amt As Object = Nothing) As Object
        On Error GoTo Err_renamed
        Dim j As Double, k As Integer
        Dim sqy1 As String = String.Empty
        Dim RsTmp As New ADODB.Recordset
        ' Stage 1: the party's own plan for this product whose quantity range holds the quantity,
        ' or whose amount range holds the amount. In SQL, AND binds tighter than OR, so the amount
        ' bounds pair up together. E.g. a quantity of 5 matches a plan of 1-10.
        sqy1 = "Select * From PartyProdRate Where Pcode = (" & Val(P_PCODE) & ") And Pno1 = (" & Val(P_Pno) & ") And ((FromQty <= (" & Val(P_Qty) & ") And ToQty >= (" & Val(P_Qty) & ")) Or (FromAmt <= (" & Val(P_Amt) & ")) And (ToAmt >= (" & Val(P_Amt) & ")))"
        RsTmp.Open(sqy1, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
        k = RsTmp.RecordCount
        If k > 0 Then
            j = Format(Val(RsTmp.Fields("Rate").Value.ToString), "########0.00")
            P_DisOnPcs = Format(Val(RsTmp.Fields("disonpcs").Value.ToString), "########0.00")
            P_DisAmt = Format(Val(RsTmp.Fields("disamt").Value.ToString), "########0.00")
        End If
        If RsTmp IsNot Nothing Then RsTmp.Close()
        ' Each later stage runs only while the rate and both discounts are still zero. Stage 2 is
        ' the party's plan for the product with all ranges zero, which applies at any quantity.
        If Val(j) = 0 And Val(P_DisOnPcs) = 0 And P_DisAmt = 0 Then
            sqy1 = "Select * From PartyProdRate Where Pcode = (" & Val(P_PCODE) & ") And Pno1 = (" & Val(P_Pno) & ") And FromQty = (0) And ToQty = (0) And FromAmt = (0) And ToAmt = (0)"
            RsTmp.Open(sqy1, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
            k = RsTmp.RecordCount
            If k > 0 Then
                j = Format(Val(RsTmp.Fields("Rate").Value.ToString), "########0.00")
                P_DisOnPcs = Format(Val(RsTmp.Fields("disonpcs").Value.ToString), "########0.00")
                P_DisAmt = Format(Val(RsTmp.Fields("disamt").Value.ToString), "########0.00")
            End If
            If RsTmp IsNot Nothing Then If RsTmp.State = ADODB.ObjectStateEnum.adStateOpen Then RsTmp.Close()
        End If
        If Val(j) = 0 And Val(P_DisOnPcs) = 0 And P_DisAmt = 0 Then
            ' Stage 3 repeats stage 1 for party code 0, the plans that apply to every party.
            sqy1 = "Select * From PartyProdRate Where Pcode = (0) And Pno1 = (" & Val(P_Pno) & ") And ((FromQty <= (" & Val(P_Qty) & ") And ToQty >= (" & Val(P_Qty) & ")) Or (FromAmt <= (" & Val(P_Amt) & ")) And (ToAmt >= (" & Val(P_Amt) & ")))"
            RsTmp.Open(sqy1, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
            k = RsTmp.RecordCount
            If k > 0 Then
                j = Format(Val(RsTmp.Fields("Rate").Value.ToString), "########0.00")
                P_DisOnPcs = Format(Val(RsTmp.Fields("disonpcs").Value.ToString), "########0.00")
                P_DisAmt = Format(Val(RsTmp.Fields("disamt").Value.ToString), "########0.00")
            End If
            If RsTmp IsNot Nothing Then If RsTmp.State = ADODB.ObjectStateEnum.adStateOpen Then RsTmp.Close()
        End If
        If Val(j) = 0 And Val(P_DisOnPcs) = 0 And P_DisAmt = 0 Then
            ' Stage 4 is the all-party plan for the product with no ranges, the last fallback.
            sqy1 = "Select * From PartyProdRate Where Pcode = (0) And Pno1 = (" & Val(P_Pno) & ") And FromQty = (0) And ToQty = (0) And FromAmt = (0) And ToAmt = (0)"
            RsTmp.Open(sqy1, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
            k = RsTmp.RecordCount
            If k > 0 Then
                j = Format(Val(RsTmp.Fields("Rate").Value.ToString), "########0.00")
                P_DisOnPcs = Format(Val(RsTmp.Fields("disonpcs").Value.ToString), "########0.00")
                P_DisAmt = Format(Val(RsTmp.Fields("disamt").Value.ToString), "########0.00")
            End If
            If RsTmp IsNot Nothing Then RsTmp.Close()
        End If
        ' If no stage matched, the result is "0.00" and the discounts keep whatever the caller
        ' passed in.
        Sk_PartyWiseProdRate = Format(Val(j), "########0.00")
        Exit Function
        j = 0 : k = 0 : sqy1 = Nothing : RsTmp = Nothing
        MsgBox(Err.Description)
        Resume Next
Err_renamed:
        Resume Next
    End Function
    ''' <summary>
    ''' Logs action 3 (delete) for the party code still in Text3 when a picked row was never added
    ''' back, since its record is already gone from the table.
    ''' </summary>
    Public Sub FlushPendingPartyProdRateUserLog(ByVal Sk_FrmPartyProdRate As Sk_FrmPartyProdRate)
        On Error Resume Next
        With Sk_FrmPartyProdRate
            If PendingPartyProdRateEdit = True Then
                PmsUtl.WriteUserlog("Party Product Rate Plan Delete", .Text3.Text.Trim, "MASTERCREATION", "", "", "", "", "", Nothing, 3, 0)
                PendingPartyProdRateEdit = False
            End If
        End With
    End Sub

    ''' <summary>
    ''' Opens its own connection and lists the distinct party codes that have rate plans, showing
    ''' code 0 as "Blank". Returns -1 when the selection grid has no data rows, or else the codes of
    ''' the ticked rows joined by commas, e.g. "3,7". Returns an empty string when nothing is
    ''' ticked.
    ''' </summary>
    Public Function Select_party151112() As Object
        On Error Resume Next
        On Error GoTo Err_Renamed
        Dim i, j As Integer
        Dim PartyCodeCollection As String = String.Empty
        Dim partycodecollection1 As String = String.Empty
        Dim k As Integer = 0
        Dim p_widt, p_filed, selmatrx, ordby As String
        Dim adoConnOpen As ADODB.Connection
        adoConnOpen = New ADODB.Connection() : Call adoConnOpen.Open(pms.ADOStrcnn, "", "", -1)
        ordby = "select distinct(iif(PartyProdRate.Pcode=0,'Blank',party.pname)) as pname,(PartyProdRate.Pcode) from (PartyProdRate left join party on party.pcode=PartyProdRate.Pcode)"
        selmatrx = "Select Pcode, pname"
        p_widt = "2000,2000" : p_filed = "1,1"
        Call Sk_LoadCusparty(ordby, 0, selmatrx, p_widt, p_filed, 2, adoConnOpen, 0, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, "Select The Range", "")
        ' A grid with only the header row means there were no plans to choose from.
        If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then Select_party151112 = -1 : Exit Function
        For i = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
            ' Column 1 holds 1 for a ticked row, and column 3 holds the party code that is added
            ' to the list.
            If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 1) = 1 Then
                If partycodecollection1 = "" Then
                    partycodecollection1 = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 3)
                Else
                    partycodecollection1 = partycodecollection1 & "," & SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 3)
                End If
                j = j + 1 : k = k + 1
            End If
        Next
        PartyCodeCollection = partycodecollection1
        Select_party151112 = PartyCodeCollection
        PartyCodeCollection = Nothing : k = Nothing : j = Nothing : partycodecollection1 = Nothing : i = Nothing : p_filed = Nothing : p_widt = Nothing : selmatrx = Nothing : ordby = Nothing : adoConnOpen = Nothing
        Exit Function
Err_Renamed:
        Resume Next
    End Function

End Module
