' Maintains the discount rules kept in the Discount table through the discount master form, and
' reads and writes two related settings in the Parameter and Parameter2 tables.
' Sk_ResizeDiscountDetailGrid loads every rule into a 38-column grid. SK_FillDiscountDetailGrid
' validates the form, checks for a duplicate, inserts the row with Sk_Savediscountdetail and
' appends a matching grid row. SK_RemoveDiscountdetailgridItem copies a picked grid row back into
' the form, deletes its stored row and drops it from the grid, so adding it again works as an
' edit. The PendingPartyDiscountEdit flag carries that pick forward, so the next save is logged as
' an edit, or FlushPendingPartyDiscountUserLog logs it as a delete. Column positions in the load
' query, the append and the pick must stay in step.
Imports Microsoft.VisualBasic
Imports System.globalization
Imports System.Data.OleDb
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Module SK_ModDiscountMaster
    ''' <summary>
    ''' Set True only when a grid row is picked and its stored row deleted.
    ''' SK_FillDiscountDetailGrid reads it to log "Party Discount Edit" with code 2 instead of
    ''' "Party Discount Entry" with code 1. FlushPendingPartyDiscountUserLog reads it to log a
    ''' delete with code 3. Both routines reset it to False, so each pick produces exactly one log
    ''' line.
    ''' </summary>
    Private PendingPartyDiscountEdit As Boolean = False

    ''' <summary>The discount master form these routines fill and read (its default instance).</summary>
    Private ReadOnly Property ObjFrmDiscountMaster As SK_FrmDiscountMaster
        Get
            Return SK_FrmDiscountMaster
        End Get
    End Property

    ''' <summary>
    ''' Probes for the cash2 column and adds it as DOUBLE when the probe fails. It is called before
    ''' the grid load, the insert and the cash2 lookup, because all three name cash2. Under Resume
    ''' Next any failed probe leads to the ALTER attempt, and any error from the ALTER itself is
    ''' swallowed too.
    ''' </summary>
    Public Sub Sk_EnsureDiscountCash2Column()
        On Error Resume Next
        Dim rsTemp As New ADODB.Recordset

        ' Top 1 keeps the probe light, since only whether the column resolves matters, not the
        ' data.
        rsTemp.Open("Select Top 1 cash2 From Discount", G_Con, ADODB.CursorTypeEnum.adOpenDynamic)

        ' A nonzero Err here means the select could not run, which this routine treats as a
        ' missing cash2 column. Err is cleared before the ALTER.
        If Err.Number <> 0 Then
            Err.Clear()
            G_Con.Execute("ALTER TABLE Discount ADD COLUMN cash2 DOUBLE")
        End If

        ' In the failure branch the recordset never opened, so Close is guarded by the state
        ' check.
        If rsTemp.State = ADODB.ObjectStateEnum.adStateOpen Then rsTemp.Close()
        rsTemp = Nothing
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from scratch with one row per Discount rule, joined to party, product,
    ''' company, state and the four product levels for display names. Code columns are kept in the
    ''' grid at width 1. They are effectively hidden, but their values stay readable for the pick
    ''' and delete routine.
    ''' </summary>
    Public Sub Sk_ResizeDiscountDetailGrid()

        On Error GoTo ErrGrd
        Dim i As Integer
        Dim SqlStr As String = String.Empty
        Dim rsTemp As ADODB.Recordset
        With ObjFrmDiscountMaster
            ' The query below selects discount.cash2, so the column must exist before it runs.
            Sk_EnsureDiscountCash2Column()
            .MSHFlexGrid1.Clear()
            ' Header plus one blank data row. If the query returns nothing, the blank row is
            ' removed further down, leaving the header only.
            .MSHFlexGrid1.Rows = 2
            .MSHFlexGrid1.Cols = 38
            .MSHFlexGrid1.FixedRows = 1
            .MSHFlexGrid1.FixedCols = 0

            rsTemp = New ADODB.Recordset
            ' The select order fixes grid columns 0 to 37. Columns 0–4 are names, 5–14 are rates
            ' formatted to two decimals, 15–18 are codes, 19–24 are the order-value and quantity
            ' flags and ranges, 25–26 are dates, 27–34 are level names and numbers, 35 is the tax
            ' plan, 36 the remarks and 37 is cash2. Left joins keep a rule whose codes match
            ' nothing, showing a blank name. iif turns the Yes/No flags into 1/0, and a null cash2
            ' shows as "0.00". Example: cash 5 shows as "5.00".
            SqlStr = "" & _
                "SELECT party.pname, product.pname, discount.groupname, party_1.pname," & _
                "state.StateName, " & _
                " Format(discount.cash,'########0.00'), Format(discount.credit,'########0.00'), " & _
                " Format(discount.credit2,'########0.00'), Format(discount.credit3,'########0.00'), " & _
                " Format(discount.credit4,'########0.00'), Format(discount.credit5,'########0.00'), " & _
                " Format(discount.lessby,'########0.00'), Format(discount.Rsdis,'########0.00'), " & _
                " Format(discount.disamt,'########0.00'), Format(discount.cashdis,'########0.00'), " & _
                " party.pcode, product.pno1, party_1.pcode,state.stateno, iif(OrderValuedis=true,1,0) as OrdVal," & _
                "Format(fromAmt,'#######0.00'),Format(ToAmt,'#######0.00'), " & _
                " iif(QuantityValueRange=true,1,0) as QtyValue,Format(fromQty,'#######0.00'),Format(ToQty,'#######0.00'), " & _
                " format(discount.[FromDt],'dd/MM/yyyy'), Format(discount.[Todt],'dd/MM/yyyy'),ProdLevel1.Sname,ProdLevel2.Sname, " & _
                " ProdLevel3.Sname,ProdLevel4.Sname,ProdLevel1.Sno,ProdLevel2.Sno,ProdLevel3.Sno,ProdLevel4.Sno,discount.taxper,discount.remarks," & _
                "Format(iif(isnull(discount.cash2),0,discount.cash2),'########0.00') " & _
                " FROM (((((((discount LEFT JOIN party ON discount.partycode = party.pcode) " & _
                " LEFT JOIN product ON discount.prodcode = product.pno1) " & _
                " LEFT JOIN party AS party_1 ON discount.companycode = party_1.pcode) " & _
                " Left Join State on Discount.statecode = State.Stateno)" & _
                " Left Join ProdLevel1 on Discount.Level1no = ProdLevel1.Sno)" & _
                " Left Join ProdLevel2 on Discount.Level2no = ProdLevel2.Sno)" & _
                " Left Join ProdLevel3 on Discount.Level3no = ProdLevel3.Sno)" & _
                " Left Join ProdLevel4 on Discount.Level4no = ProdLevel4.Sno"

            rsTemp.Open(SqlStr, G_Con, ADODB.CursorTypeEnum.adOpenDynamic)

            ' Binding the recordset fills the data rows. The header captions are written after
            ' binding, so they replace the field-name captions.
            If rsTemp.EOF <> True Then
                .MSHFlexGrid1.Recordset() = rsTemp
            Else
                ' Empty result: drop the blank data row, then paint each header cell with the
                ' grid's fixed colours.
                .MSHFlexGrid1.Rows = .MSHFlexGrid1.Rows - 1
                For i = 0 To .MSHFlexGrid1.Cols - 1
                    .MSHFlexGrid1.Row = 0
                    .MSHFlexGrid1.Col = i
                    .MSHFlexGrid1.CellBackColor = .MSHFlexGrid1.BackColorFixed
                    .MSHFlexGrid1.CellForeColor = .MSHFlexGrid1.ForeColorFixed
                Next
            End If
            ' Captions follow the select order above. Changing one without the query, the append
            ' and the pick would misplace data.
            .MSHFlexGrid1.TextMatrix(0, 0) = "Party Name"
            .MSHFlexGrid1.ColWidth(0) = 3500
            .MSHFlexGrid1.TextMatrix(0, 1) = "Product Name"
            .MSHFlexGrid1.ColWidth(1) = 4200
            .MSHFlexGrid1.TextMatrix(0, 2) = "Group"
            .MSHFlexGrid1.ColWidth(2) = 1500
            .MSHFlexGrid1.TextMatrix(0, 3) = "Company"
            .MSHFlexGrid1.ColWidth(3) = 2000
            .MSHFlexGrid1.TextMatrix(0, 4) = "State"
            .MSHFlexGrid1.ColWidth(4) = 1500
            .MSHFlexGrid1.TextMatrix(0, 5) = "Cash Dis%"
            .MSHFlexGrid1.ColWidth(5) = 1500
            .MSHFlexGrid1.TextMatrix(0, 6) = "Cdt Dis%"
            .MSHFlexGrid1.ColWidth(6) = 1500
            .MSHFlexGrid1.TextMatrix(0, 7) = "Cdt Dis%1"
            .MSHFlexGrid1.ColWidth(7) = 1500
            .MSHFlexGrid1.TextMatrix(0, 8) = "Cdt Dis%2"
            .MSHFlexGrid1.ColWidth(8) = 1500
            .MSHFlexGrid1.TextMatrix(0, 9) = "Cdt Dis%3"
            .MSHFlexGrid1.ColWidth(9) = 1500
            .MSHFlexGrid1.TextMatrix(0, 10) = "Cdt Dis%4"
            .MSHFlexGrid1.ColWidth(10) = 1500
            .MSHFlexGrid1.TextMatrix(0, 11) = "Less By%"
            .MSHFlexGrid1.ColWidth(11) = 1500
            .MSHFlexGrid1.TextMatrix(0, 12) = "Rs.(Qty)"
            .MSHFlexGrid1.ColWidth(12) = 1000
            .MSHFlexGrid1.TextMatrix(0, 13) = "Dis Amt"
            .MSHFlexGrid1.ColWidth(13) = 1500
            .MSHFlexGrid1.TextMatrix(0, 14) = "Dis Amt%"
            .MSHFlexGrid1.ColWidth(14) = 1500
            .MSHFlexGrid1.TextMatrix(0, 15) = "Pcode"
            ' Columns 15–18 and 31–34 hold codes at width 1, so they barely show, yet TextMatrix
            ' can still read them when a row is picked.
            .MSHFlexGrid1.ColWidth(15) = 1
            .MSHFlexGrid1.TextMatrix(0, 16) = "Pno1"
            .MSHFlexGrid1.ColWidth(16) = 1
            .MSHFlexGrid1.TextMatrix(0, 17) = "Compno"
            .MSHFlexGrid1.ColWidth(17) = 1
            .MSHFlexGrid1.TextMatrix(0, 18) = "Stateno"
            .MSHFlexGrid1.ColWidth(18) = 1
            .MSHFlexGrid1.TextMatrix(0, 19) = "Ord. Value"
            .MSHFlexGrid1.ColWidth(19) = 1500
            .MSHFlexGrid1.TextMatrix(0, 20) = "FromAmt"
            .MSHFlexGrid1.ColWidth(20) = 1500
            .MSHFlexGrid1.TextMatrix(0, 21) = "ToAmt"
            .MSHFlexGrid1.ColWidth(21) = 1500
            .MSHFlexGrid1.TextMatrix(0, 22) = "Quantity Range"
            .MSHFlexGrid1.ColWidth(22) = 1500
            .MSHFlexGrid1.TextMatrix(0, 23) = "From Qty"
            .MSHFlexGrid1.ColWidth(23) = 1500
            .MSHFlexGrid1.TextMatrix(0, 24) = "To Qty"
            .MSHFlexGrid1.ColWidth(24) = 1500
            .MSHFlexGrid1.TextMatrix(0, 25) = "From Date"
            .MSHFlexGrid1.ColWidth(25) = 1100
            .MSHFlexGrid1.TextMatrix(0, 26) = "To Date"
            .MSHFlexGrid1.ColWidth(26) = 1100
            .MSHFlexGrid1.TextMatrix(0, 27) = "Level1 Name"
            .MSHFlexGrid1.ColWidth(27) = 2250
            .MSHFlexGrid1.TextMatrix(0, 28) = "Level2 Name"
            .MSHFlexGrid1.ColWidth(28) = 2250
            .MSHFlexGrid1.TextMatrix(0, 29) = "Level3 Name"
            .MSHFlexGrid1.ColWidth(29) = 2250
            .MSHFlexGrid1.TextMatrix(0, 30) = "Level4 Name"
            .MSHFlexGrid1.ColWidth(30) = 2250
            .MSHFlexGrid1.TextMatrix(0, 31) = "Level1No"
            .MSHFlexGrid1.ColWidth(31) = 1
            .MSHFlexGrid1.TextMatrix(0, 32) = "Level2No"
            .MSHFlexGrid1.ColWidth(32) = 1
            .MSHFlexGrid1.TextMatrix(0, 33) = "Level3No"
            .MSHFlexGrid1.ColWidth(33) = 1
            .MSHFlexGrid1.TextMatrix(0, 34) = "Level4No"
            .MSHFlexGrid1.ColWidth(34) = 1
            .MSHFlexGrid1.TextMatrix(0, 35) = "TaxPlan"
            .MSHFlexGrid1.ColWidth(35) = 2000
            .MSHFlexGrid1.TextMatrix(0, 36) = "Remarks"
            .MSHFlexGrid1.ColWidth(36) = 2000
            .MSHFlexGrid1.TextMatrix(0, 37) = "Cash Dis%2"
            .MSHFlexGrid1.ColWidth(37) = 1500

            ' In the flex grid alignment settings, 1 is left-centre and 7 is right-centre. Numeric
            ' data columns are right-aligned and their header cells left-aligned.
            .MSHFlexGrid1.ColAlignment(0) = 1
            .MSHFlexGrid1.ColAlignment(1) = 1
            .MSHFlexGrid1.ColAlignment(2) = 1
            .MSHFlexGrid1.ColAlignment(3) = 1
            .MSHFlexGrid1.ColAlignment(4) = 1
            .MSHFlexGrid1.ColAlignment(5) = 7
            .MSHFlexGrid1.ColAlignment(6) = 7
            .MSHFlexGrid1.ColAlignment(7) = 7
            .MSHFlexGrid1.ColAlignment(8) = 7
            .MSHFlexGrid1.ColAlignment(9) = 7
            .MSHFlexGrid1.ColAlignment(10) = 7
            .MSHFlexGrid1.ColAlignment(11) = 7
            .MSHFlexGrid1.ColAlignment(12) = 7
            .MSHFlexGrid1.ColAlignment(13) = 7
            .MSHFlexGrid1.ColAlignment(14) = 7
            .MSHFlexGrid1.ColAlignment(15) = 7
            .MSHFlexGrid1.ColAlignment(19) = 7
            .MSHFlexGrid1.ColAlignment(20) = 7
            .MSHFlexGrid1.ColAlignment(21) = 7
            .MSHFlexGrid1.ColAlignment(37) = 7
            .MSHFlexGrid1.ColAlignmentFixed(0) = 1
            .MSHFlexGrid1.ColAlignmentFixed(1) = 1
            .MSHFlexGrid1.ColAlignmentFixed(2) = 1
            .MSHFlexGrid1.ColAlignmentFixed(3) = 1
            .MSHFlexGrid1.ColAlignmentFixed(4) = 1
            .MSHFlexGrid1.ColAlignmentFixed(5) = 1
            .MSHFlexGrid1.ColAlignmentFixed(6) = 1
            .MSHFlexGrid1.ColAlignmentFixed(7) = 1
            .MSHFlexGrid1.ColAlignmentFixed(8) = 1
            .MSHFlexGrid1.ColAlignmentFixed(9) = 1
            .MSHFlexGrid1.ColAlignmentFixed(10) = 1
            .MSHFlexGrid1.ColAlignmentFixed(11) = 1
            .MSHFlexGrid1.ColAlignmentFixed(12) = 1
            .MSHFlexGrid1.ColAlignmentFixed(13) = 1
            .MSHFlexGrid1.ColAlignmentFixed(14) = 1
            .MSHFlexGrid1.ColAlignmentFixed(15) = 1
            .MSHFlexGrid1.ColAlignmentFixed(19) = 1
            .MSHFlexGrid1.ColAlignmentFixed(20) = 1
            .MSHFlexGrid1.ColAlignmentFixed(21) = 1
            .MSHFlexGrid1.ColAlignmentFixed(37) = 1
            ' Right-aligns the quantity range columns and left-aligns the quantity and from-date
            ' header cells.
            .MSHFlexGrid1.ColAlignment(23) = 7
            .MSHFlexGrid1.ColAlignment(23) = 7
            .MSHFlexGrid1.ColAlignment(24) = 7
            .MSHFlexGrid1.ColAlignmentFixed(22) = 1
            .MSHFlexGrid1.ColAlignmentFixed(23) = 1
            .MSHFlexGrid1.ColAlignmentFixed(24) = 1
            .MSHFlexGrid1.ColAlignmentFixed(25) = 1
            ' Rows includes the header, so the count is Rows - 1. Example: three rules give Rows =
            ' 4 and the label reads "Total Record(s): 3".
            If .MSHFlexGrid1.Rows > 1 Then
                .Label22.Text = "Total Record(s): " & .MSHFlexGrid1.Rows - 1
            Else
                .Label22.Text = "Total Record(s): 0"
            End If
        End With

        If Not rsTemp Is Nothing Then
            rsTemp.Close()
        End If
        i = 0
        rsTemp = Nothing
        SqlStr = Nothing
        Exit Sub
ErrGrd:
        Exit Sub
    End Sub

    ''' <summary>
    ''' Loads the stop-on-discount and multi-discount settings into the form. frm is late-bound and
    ''' must expose cmdMultiDiscount1 and RadioButton1 to RadioButton4. The two checkboxes are set
    ''' on ELDETRO.SK_FrmDiscountMaster directly.
    ''' </summary>
    Public Sub AvreadDiscountMasterParameter(ByVal frm As Object)
        Dim rstparam As New DataTable
        Dim SQLSTR As String
        Dim flditem As String
        Dim param_count As Integer

        Dim cmd As New OleDb.OleDbCommand
        Dim Conn As New System.Data.OleDb.OleDbConnection(ADOStrcnn)
        Conn.Open()

        SQLSTR = String.Empty
        ' Stop-on-discount is checked only when a Parameter2 row with that field name, compared
        ' upper-cased, has FieldValue1 = 1. No row, or a value of 0, leaves it unchecked.
        SQLSTR = "Select * From Parameter2 Where Ucase(fieldName1) ='STOPONDISCOUNT' And FieldValue1=1"
        rstparam = pmsFillDataTable(SQLSTR, ADOStrcnn)
        param_count = rstparam.Rows.Count

        If param_count > 0 Then
            ELDETRO.SK_FrmDiscountMaster.ChkStopDiscount.Checked = True
        Else
            ELDETRO.SK_FrmDiscountMaster.ChkStopDiscount.Checked = False
        End If

        ' Only the first Parameter row is read for multidiscount.
        SQLSTR = "select * From Parameter"
        rstparam = pmsFillDataTable(SQLSTR, ADOStrcnn)
        param_count = rstparam.Rows.Count

        If param_count > 0 Then
            ' Value mapping: 0 sets "No Activation" and leaves the checkbox and radios as they
            ' are. 2 or -1 gives "2" with RadioButton1, 3 gives RadioButton2, and 4 gives
            ' RadioButton3, each checking the checkbox. Any other value gives "No Activation" with
            ' RadioButton4 and unchecks the box. DiscountParameterUpdate stores the button text,
            ' so a saved "3" reloads as RadioButton2.
            If rstparam.Rows(0)("multidiscount") = 0 Then
                frm.cmdMultiDiscount1.Text = "No Activation"
            ElseIf rstparam.Rows(0)("multidiscount") = 2 Or rstparam.Rows(0)("multidiscount") = -1 Then
                ELDETRO.SK_FrmDiscountMaster.ChkUseMultiDiscount.Checked = True
                frm.cmdMultiDiscount1.Text = "2"
                frm.RadioButton1.Checked = True
            ElseIf rstparam.Rows(0)("multidiscount") = 3 Then
                frm.cmdMultiDiscount1.Text = "3"
                frm.RadioButton2.Checked = True
                ELDETRO.SK_FrmDiscountMaster.ChkUseMultiDiscount.Checked = True
            ElseIf rstparam.Rows(0)("multidiscount") = 4 Then
                frm.cmdMultiDiscount1.Text = "4"
                frm.RadioButton3.Checked = True
                ELDETRO.SK_FrmDiscountMaster.ChkUseMultiDiscount.Checked = True
            Else
                frm.cmdMultiDiscount1.Text = "No Activation"
                frm.RadioButton4.Checked = True
                ELDETRO.SK_FrmDiscountMaster.ChkUseMultiDiscount.Checked = False

            End If
        End If

        Conn.Close()
    End Sub

    ''' <summary>
    ''' Writes the form's discount settings back. The stop flag is written as 1 or 0 into
    ''' Parameter2, inserting the row if none exists and updating it otherwise. multidiscount goes
    ''' to Parameter, and the selected radio button is written as MultiDiscConvCode in Parameter2.
    ''' </summary>
    Public Sub DiscountParameterUpdate()

        Dim SQLSTR As String = String.Empty
        Dim rstparam As New DataTable
        Dim param_count As Integer
        Dim cmd As New OleDb.OleDbCommand
        Dim Conn As New System.Data.OleDb.OleDbConnection(ADOStrcnn)
        Conn.Open()

        Dim frmDis As ELDETRO.SK_FrmDiscountMaster = ELDETRO.SK_FrmDiscountMaster

        If ELDETRO.SK_FrmDiscountMaster.ChkStopDiscount.Checked = True Then
            ' The lookup upper-cases the field name, so an existing row with different casing is
            ' updated rather than duplicated.
            SQLSTR = "Select * From Parameter2 Where Ucase(fieldName1) ='STOPONDISCOUNT'"
            rstparam = pmsFillDataTable(SQLSTR, ADOStrcnn)
            param_count = rstparam.Rows.Count
            If param_count = 0 Then
                SQLSTR = "Insert Into Parameter2(fieldName1,FieldValue1) Values('STOPONDISCOUNT',1)"
            Else
                SQLSTR = "Update Parameter2 set FieldValue1=1 where  Ucase(fieldName1)='STOPONDISCOUNT'"
            End If

            cmd = New OleDb.OleDbCommand(SQLSTR, Conn)
            cmd.ExecuteNonQuery()

        Else
            ' Same insert-or-update as above with value 0, so the row ends up existing either way
            ' after a save.
            SQLSTR = "Select * From Parameter2 Where ucase(fieldName1) ='STOPONDISCOUNT'"
            rstparam = pmsFillDataTable(SQLSTR, ADOStrcnn)
            param_count = rstparam.Rows.Count
            If param_count = 0 Then
                SQLSTR = "Insert Into Parameter2(FieldName1,FieldValue1) Values('STOPONDISCOUNT',0)"
            Else
                SQLSTR = "Update Parameter2 set FieldValue1=0 where Ucase(fieldName1)='STOPONDISCOUNT'"
            End If

            cmd = New OleDb.OleDbCommand(SQLSTR, Conn)
            cmd.ExecuteNonQuery()

        End If

        ' When checked, the text on cmdMultiDiscount1 is stored as the parameter value. This is
        ' the value AvreadDiscountMasterParameter maps back to a radio button. The UPDATE has no
        ' WHERE, so it sets every Parameter row, while the reader only looks at the first.
        If ELDETRO.SK_FrmDiscountMaster.ChkUseMultiDiscount.Checked = True Then
            SQLSTR = "Update Parameter set multidiscount=?"
            cmd = New OleDb.OleDbCommand(SQLSTR, Conn)
            cmd.Parameters.AddWithValue("@multidiscount", frmDis.cmdMultiDiscount1.Text)
            cmd.ExecuteNonQuery()
        Else
            SQLSTR = "Update Parameter set multidiscount=0"
            cmd = New OleDb.OleDbCommand(SQLSTR, Conn)
            cmd.ExecuteNonQuery()
        End If

        ' Radio buttons 1 to 4 map to codes 1 to 4. If none is checked the code stays at the
        ' Integer default of 0.
        Dim multiDisttype As Integer


        If frmDis.RadioButton1.Checked = True Then
            multiDisttype = 1
        ElseIf frmDis.RadioButton2.Checked = True Then
            multiDisttype = 2
        ElseIf frmDis.RadioButton3.Checked = True Then
            multiDisttype = 3
        ElseIf frmDis.RadioButton4.Checked = True Then
            multiDisttype = 4
        End If

        ' Delete then insert keeps a single MultiDiscConvCode row no matter how many existed
        ' before.
        SQLSTR = "delete from parameter2 where FieldName1 = 'MultiDiscConvCode'"
        Using cmd2 = New OleDb.OleDbCommand
            cmd2.Connection = Conn
            cmd2.CommandText = SQLSTR
            param_count = cmd2.ExecuteNonQuery
        End Using

        SQLSTR = "insert into parameter2 (FieldName1,FieldValue1) values ('MultiDiscConvCode'," & multiDisttype & ")"

        Using cmd3 = New OleDb.OleDbCommand
            cmd3.Connection = Conn
            cmd3.CommandText = SQLSTR
            param_count = cmd3.ExecuteNonQuery
        End Using

        frmDis = Nothing
        Conn.Close()
    End Sub

    ''' <summary>
    ''' The add action. It re-enables the rate fields when no product is entered, rejects invalid or
    ''' duplicate keys with a message, then inserts the rule, logs it and appends a grid row.
    ''' Appending avoids reloading the whole grid. The form is then cleared for the next entry, and
    ''' any early exit leaves the form untouched.
    ''' </summary>
    Public Sub SK_FillDiscountDetailGrid()
        On Error GoTo FillDiscountDetailGrid_Err
        Dim RowNo As Integer
       
        With ObjFrmDiscountMaster
            ' With no product name entered, the cash, cash2, credit, less-by, Rs and discount
            ' amount fields are enabled.
            If .Text3.Text = "" Then
                .Text6.Enabled = True
                .txtCash2.Enabled = True
                .Text7.Enabled = True
                .Text8.Enabled = True
                .Text9.Enabled = True
                .Text10.Enabled = True
                .Text11.Enabled = True
                .Text12.Enabled = True
                .Text13.Enabled = True
                .Text14.Enabled = True
            End If

            ' Sk_NoValidDiscountentry returns True for a rejected combination. Nothing is saved
            ' and focus goes to the group field.
            If Sk_NoValidDiscountentry() = True Then
                MsgBox("Please Enter Any One Product/Group Or Company ???", MsgBoxStyle.Information)
                .Text4.Focus()
                Exit Sub
            End If

            ' The key passed matches the columns written by Sk_Savediscountdetail. The IIf results
            ' are Booleans, which the SQL builder concatenates as True/False, and blank numeric
            ' fields become 0 via Val.
            If Sk_DplDiscountdetail(.Text1.Text, .Text16.Text, .Text4.Text, .Text18.Text, .Text19.Text, IIf(.Check2.Checked = True, True, False), Val(.Text22.Text), Val(.Text21.Text), IIf(.cbQuantity.Checked = True, True, False), Val(.txtFromQty.Text), Val(.txtToQty.Text), .txttaxplan.Text) = True Then
                MsgBox("Duplicate Discount Detail Not Allowed ???", MsgBoxStyle.Information)
                .Text2.Focus()
                Exit Sub
            End If

            ' An all-zero rate set only triggers a message, and only when the multidiscount
            ' parameter lookup returns False. In every case execution falls through to the save.
            If Sk_NoCashOrCreditDisper() = True Then
                If GetParameterDataTable("multidiscount", False, 0) = False Then
                    MsgBox("Please Enter Cash Or Credit Dis% ???", MsgBoxStyle.Information)
                End If
            Else
            End If
skipCashDiscountCheck:
            Sk_Savediscountdetail()
            ' Text1 holds the party code. Code 2 with "Edit" follows a pick, and code 1 with
            ' "Entry" is used otherwise. The flag is cleared straight after, so later saves log as
            ' entries.
            WriteUserlog(IIf(PendingPartyDiscountEdit, "Party Discount Edit", "Party Discount Entry"), Trim(ObjFrmDiscountMaster.Text1.Text), "MASTERCREATION", "", "", "", "", "", Nothing, IIf(PendingPartyDiscountEdit, 2, 1), 0)
            PendingPartyDiscountEdit = False

            ' Rows counts from zero including the header, so the old Rows is the index of the new
            ' last row. Example: header plus 3 rules gives Rows = 4, the new row goes at index 4
            ' and Rows becomes 5.
            RowNo = .MSHFlexGrid1.Rows

            .MSHFlexGrid1.Rows = (RowNo + 1)
            ' Cells are filled in the load query's column order. Numbers pass through Val, so an
            ' appended "5" shows as 5 rather than the "5.00" a reload would show.
            .MSHFlexGrid1.TextMatrix(RowNo, 0) = .Text2.Text.Trim
            .MSHFlexGrid1.TextMatrix(RowNo, 1) = .Text3.Text.Trim
            .MSHFlexGrid1.TextMatrix(RowNo, 2) = .Text4.Text.Trim
            .MSHFlexGrid1.TextMatrix(RowNo, 3) = .Text5.Text.Trim
            .MSHFlexGrid1.TextMatrix(RowNo, 4) = .Text20.Text.Trim
            .MSHFlexGrid1.TextMatrix(RowNo, 5) = Val(.Text6.Text)
            .MSHFlexGrid1.TextMatrix(RowNo, 6) = Val(.Text7.Text)
            .MSHFlexGrid1.TextMatrix(RowNo, 7) = Val(.Text8.Text)
            .MSHFlexGrid1.TextMatrix(RowNo, 8) = Val(.Text9.Text)
            .MSHFlexGrid1.TextMatrix(RowNo, 9) = Val(.Text10.Text)
            .MSHFlexGrid1.TextMatrix(RowNo, 10) = Val(.Text11.Text)
            .MSHFlexGrid1.TextMatrix(RowNo, 11) = Val(.Text12.Text)
            .MSHFlexGrid1.TextMatrix(RowNo, 12) = Val(.Text13.Text)
            .MSHFlexGrid1.TextMatrix(RowNo, 13) = Val(.Text14.Text)
            .MSHFlexGrid1.TextMatrix(RowNo, 14) = Val(.Text15.Text)

            .MSHFlexGrid1.TextMatrix(RowNo, 15) = Val(.Text1.Text)
            .MSHFlexGrid1.TextMatrix(RowNo, 16) = Val(.Text16.Text)
            .MSHFlexGrid1.TextMatrix(RowNo, 17) = Val(.Text18.Text)
            .MSHFlexGrid1.TextMatrix(RowNo, 18) = Val(.Text19.Text)

            'ADDITIONAL COLUMN
            .MSHFlexGrid1.TextMatrix(RowNo, 19) = Val(.Check2.Checked)
            ' Order-value amount range. From goes in column 20 and To in column 21, matching the
            ' load query.
            .MSHFlexGrid1.TextMatrix(RowNo, 20) = Val(.Text22.Text)
            .MSHFlexGrid1.TextMatrix(RowNo, 21) = Val(.Text21.Text)

            ' Column 22 is later read back as checked when its Val is nonzero.
            .MSHFlexGrid1.TextMatrix(RowNo, 22) = Val(.cbQuantity.Checked)
            .MSHFlexGrid1.TextMatrix(RowNo, 23) = Val(.txtFromQty.Text)
            .MSHFlexGrid1.TextMatrix(RowNo, 24) = Val(.txtToQty.Text)
            ' An untouched date mask reads as slashes and spaces, which becomes "//" once spaces
            ' are stripped. In that case the date cell is left blank.
            If Replace(.MaskFromDate.Text, " ", "") <> "//" Then
                .MSHFlexGrid1.TextMatrix(RowNo, 25) = .MaskFromDate.Text
            End If
            If Replace(.MaskToDate.Text, " ", "") <> "//" Then
                .MSHFlexGrid1.TextMatrix(RowNo, 26) = .MaskToDate.Text
            End If
            .MSHFlexGrid1.TextMatrix(RowNo, 27) = Trim(.txtlabel1.Text)
            .MSHFlexGrid1.TextMatrix(RowNo, 28) = Trim(.txtlabel2.Text)
            .MSHFlexGrid1.TextMatrix(RowNo, 29) = Trim(.txtLabel3.Text)
            .MSHFlexGrid1.TextMatrix(RowNo, 30) = Trim(.txtLabel4.Text)
            .MSHFlexGrid1.TextMatrix(RowNo, 31) = Val(.txtlabel1No.Text)
            .MSHFlexGrid1.TextMatrix(RowNo, 32) = Val(.txtlabel2No.Text)
            .MSHFlexGrid1.TextMatrix(RowNo, 33) = Val(.txtlabel3No.Text)
            .MSHFlexGrid1.TextMatrix(RowNo, 34) = Val(.txtlabel4No.Text)
            .MSHFlexGrid1.TextMatrix(RowNo, 35) = Trim(.txttaxplan.Text)
            .MSHFlexGrid1.TextMatrix(RowNo, 36) = .txtbxRemark.Text.Trim
            .MSHFlexGrid1.TextMatrix(RowNo, 37) = Val(.txtCash2.Text)

            .txtlabel1.Text = ""
            .txtlabel2.Text = ""
            .txtLabel3.Text = ""
            .txtLabel4.Text = ""
            .txtlabel1No.Text = ""
            .txtlabel2No.Text = ""
            .txtlabel3No.Text = ""
            .txtlabel4No.Text = ""
            .txttaxplan.Text = ""

            ' The mask is removed while the text is cleared and then put back, leaving an empty
            ' "##/##/####" entry.
            .MaskFromDate.Mask = ""
            .MaskFromDate.Text = ""
            .MaskFromDate.Mask = "##/##/####"

            .MaskToDate.Mask = ""
            .MaskToDate.Text = ""
            .MaskToDate.Mask = "##/##/####"

            .Text1.Text = ""
            .Text2.Text = ""
            .Text3.Text = ""
            .Text4.Text = ""
            .Text5.Text = ""
            .Text6.Text = ""
            .txtCash2.Text = ""
            .Text7.Text = ""
            .Text8.Text = ""
            .Text9.Text = ""
            .Text10.Text = ""
            .Text11.Text = ""
            .Text12.Text = ""
            .Text13.Text = ""
            .Text14.Text = ""
            .Text15.Text = ""
            .Text16.Text = ""
            .Text17.Text = ""
            .Text18.Text = ""
            .Text20.Text = ""
            .Text19.Text = ""
            .Text22.Text = ""
            .Text21.Text = ""
            .txtbxRemark.Text = ""

            .Check2.Checked = False
            .cbQuantity.Checked = False
            .txtFromQty.Text = ""
            .txtToQty.Text = ""
            .txtFromQty.Visible = False
            .txtToQty.Visible = False
            ' After the append there is always a data row, so the header row is re-marked as fixed
            ' and the count shows Rows - 1.
            If .MSHFlexGrid1.Rows > 1 Then
                .MSHFlexGrid1.FixedRows = 1
                .Label22.Text = "Total Record(s): " & .MSHFlexGrid1.Rows - 1
            Else
                .Label22.Text = "Total Record(s): 0"
            End If
            .Text2.Focus()

        End With
CloseCmd:

        RowNo = 0
Exit Sub
FillDiscountDetailGrid_Err:
        Exit Sub
    End Sub


    '=============================================================================================
    Public Sub SK_RemoveDiscountdetailgridItem()
        ' Takes the grid's current row, ignoring row 0, which is the header. It copies all 38
        ' cells back into the form fields and deletes the matching Discount row. It then removes
        ' the row from the grid. Saving again through SK_FillDiscountDetailGrid re-inserts it as
        ' an edit. If it is not saved, FlushPendingPartyDiscountUserLog logs the removal as a
        ' delete.
        On Error Resume Next
        Dim i As Integer
        Dim RowNo As Integer
        ' This handler replaces the Resume Next set just above.
        On Error GoTo Removegriditem_Err
        With ObjFrmDiscountMaster
            RowNo = .MSHFlexGrid1.Row

            If RowNo > 0 Then
                ' Reverses the column mapping used when appending and loading, so field and column
                ' indices must stay paired.
                .Text2.Text = .MSHFlexGrid1.TextMatrix(RowNo, 0)
                .Text3.Text = .MSHFlexGrid1.TextMatrix(RowNo, 1)
                .Text4.Text = .MSHFlexGrid1.TextMatrix(RowNo, 2)
                .Text5.Text = .MSHFlexGrid1.TextMatrix(RowNo, 3)
                .Text20.Text = .MSHFlexGrid1.TextMatrix(RowNo, 4)
                .Text6.Text = .MSHFlexGrid1.TextMatrix(RowNo, 5)
                .Text7.Text = .MSHFlexGrid1.TextMatrix(RowNo, 6)
                .Text8.Text = .MSHFlexGrid1.TextMatrix(RowNo, 7)
                .Text9.Text = .MSHFlexGrid1.TextMatrix(RowNo, 8)
                .Text10.Text = .MSHFlexGrid1.TextMatrix(RowNo, 9)
                .Text11.Text = .MSHFlexGrid1.TextMatrix(RowNo, 10)
                .Text12.Text = .MSHFlexGrid1.TextMatrix(RowNo, 11)
                .Text13.Text = .MSHFlexGrid1.TextMatrix(RowNo, 12)
                .Text14.Text = .MSHFlexGrid1.TextMatrix(RowNo, 13)
                .Text15.Text = .MSHFlexGrid1.TextMatrix(RowNo, 14)

                .Text1.Text = .MSHFlexGrid1.TextMatrix(RowNo, 15)
                .Text16.Text = .MSHFlexGrid1.TextMatrix(RowNo, 16)
                .Text18.Text = .MSHFlexGrid1.TextMatrix(RowNo, 17)
                .Text19.Text = .MSHFlexGrid1.TextMatrix(RowNo, 18)

                ' Column 19 holds 1 or 0 from the query, which converts implicitly to the checkbox
                ' state.
                .Check2.Checked = .MSHFlexGrid1.TextMatrix(RowNo, 19)

                .Text22.Text = (.MSHFlexGrid1.TextMatrix(RowNo, 20))
                .Text21.Text = (.MSHFlexGrid1.TextMatrix(RowNo, 21))
                ' Any nonzero quantity-range flag checks the box, so both 1 and -1 count as on.
                .cbQuantity.Checked = Not (Val(.MSHFlexGrid1.TextMatrix(RowNo, 22)) = 0)
                .txtFromQty.Text = (.MSHFlexGrid1.TextMatrix(RowNo, 23))
                .txtToQty.Text = (.MSHFlexGrid1.TextMatrix(RowNo, 24))
                .MaskFromDate.Text = .MSHFlexGrid1.TextMatrix(RowNo, 25)
                .MaskToDate.Text = .MSHFlexGrid1.TextMatrix(RowNo, 26)
                .txtlabel1.Text = .MSHFlexGrid1.TextMatrix(RowNo, 27)
                .txtlabel2.Text = .MSHFlexGrid1.TextMatrix(RowNo, 28)
                .txtLabel3.Text = .MSHFlexGrid1.TextMatrix(RowNo, 29)
                .txtLabel4.Text = .MSHFlexGrid1.TextMatrix(RowNo, 30)
                .txtlabel1No.Text = .MSHFlexGrid1.TextMatrix(RowNo, 31)
                .txtlabel2No.Text = .MSHFlexGrid1.TextMatrix(RowNo, 32)
                .txtlabel3No.Text = .MSHFlexGrid1.TextMatrix(RowNo, 33)
                .txtlabel4No.Text = .MSHFlexGrid1.TextMatrix(RowNo, 34)
                .txttaxplan.Text = .MSHFlexGrid1.TextMatrix(RowNo, 35)
                .txtbxRemark.Text = .MSHFlexGrid1.TextMatrix(RowNo, 36)
                .txtCash2.Text = .MSHFlexGrid1.TextMatrix(RowNo, 37)

                ' Set before the delete, so the next save or flush logs this pick.
                PendingPartyDiscountEdit = True

                ' Matching uses party, product, company, state, group (only when given), and the
                ' order-value and quantity flags and ranges. Tax plan is not used. Only the first
                ' matching row is deleted.
                Sk_RemoveDiscountdetail(.Text1.Text, .Text16.Text, .Text4.Text, .Text18.Text, .Text19.Text, IIf(.Check2.Checked = True, True, False), Val(.Text22.Text), Val(.Text21.Text), IIf(.cbQuantity.Checked = True, True, False), Val(.txtFromQty.Text), Val(.txtToQty.Text))
                Call getDiscountDataTable()

                ' The picked row is moved to the end, then removed by shrinking Rows. Example:
                ' with Rows = 5 and row 2 picked, row 2 moves to index 4, Rows becomes 4, and the
                ' rows after it move up by one.
                .MSHFlexGrid1.RowPosition(RowNo) = .MSHFlexGrid1.Rows - 1
                .MSHFlexGrid1.Rows = .MSHFlexGrid1.Rows - 1
                If .MSHFlexGrid1.Rows > 1 Then
                    .MSHFlexGrid1.FixedRows = 1
                    .Label22.Text = "Total Record(s): " & .MSHFlexGrid1.Rows - 1
                Else
                    .Label22.Text = "Total Record(s): 0"
                End If
                ' With only the header left, the header cells are repainted in fixed colours, as
                ' the load routine does for an empty table.
                If .MSHFlexGrid1.Rows = 1 Then
                    For i = 0 To .MSHFlexGrid1.Cols(1)
                        .MSHFlexGrid1.Row = 0
                        .MSHFlexGrid1.Col = i
                        .MSHFlexGrid1.CellBackColor = .MSHFlexGrid1.BackColorFixed
                        .MSHFlexGrid1.CellForeColor = .MSHFlexGrid1.ForeColorFixed
                    Next
                End If

                .Text2.Focus()
            End If

        End With
        i = 0
        RowNo = 0
Exit Sub
Removegriditem_Err:
        Exit Sub
    End Sub

    '=============================================================================================
    Public Sub Sk_Savediscountdetail()
        ' Inserts one Discount row from the form through an updatable recordset. Optimistic
        ' locking lets AddNew and Update write it. Blank code and rate fields become 0 via Val,
        ' and group, tax plan and remarks are stored trimmed.
        On Error GoTo Savediscountdetail_Err
        Dim rsDiscount As ADODB.Recordset
        Dim sqlstr As String = String.Empty

        With ObjFrmDiscountMaster
            ' cash2 is written below, so the column must exist before the recordset opens.
            Call Sk_EnsureDiscountCash2Column()
            rsDiscount = New ADODB.Recordset
            sqlstr = "Select * From Discount"

            ' The whole table is opened only to get an updatable recordset for AddNew. No existing
            ' row is read.
            rsDiscount.Open(sqlstr, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            rsDiscount.AddNew()

            rsDiscount.Fields("Partycode").Value = Val(.Text1.Text)
            rsDiscount.Fields("Prodcode").Value = Val(.Text16.Text)
            rsDiscount.Fields("Groupname").Value = .Text4.Text.Trim
            rsDiscount.Fields("Companycode").Value = Val(.Text18.Text)
            rsDiscount.Fields("statecode").Value = Val(.Text19.Text)

            rsDiscount.Fields("cash").Value = Val(.Text6.Text)
            ' cash2 is saved alongside the other rates and is also counted by
            ' Sk_NoCashOrCreditDisper.
            rsDiscount.Fields("cash2").Value = Val(.txtCash2.Text)
            rsDiscount.Fields("credit").Value = Val(.Text7.Text)
            rsDiscount.Fields("credit2").Value = Val(.Text8.Text)
            rsDiscount.Fields("credit3").Value = Val(.Text9.Text)
            rsDiscount.Fields("credit4").Value = Val(.Text10.Text)
            rsDiscount.Fields("credit5").Value = Val(.Text11.Text)
            rsDiscount.Fields("lessby").Value = Val(.Text12.Text)
            rsDiscount.Fields("Rsdis").Value = Val(.Text13.Text)
            rsDiscount.Fields("disamt").Value = Val(.Text14.Text)
            rsDiscount.Fields("cashdis").Value = Val(.Text15.Text)
            ' The checkboxes are stored as Yes/No flags. The load query turns them back into 1/0.
            If .Check2.Checked = True Then
                rsDiscount.Fields("OrderValueDis").Value = True
            Else
                rsDiscount.Fields("OrderValueDis").Value = False
            End If

            rsDiscount.Fields("FromAmt").Value = Val(.Text22.Text)
            rsDiscount.Fields("ToAmt").Value = Val(.Text21.Text)
            If .cbQuantity.Checked = True Then
                rsDiscount.Fields("QuantityValueRange").Value = True
            Else
                rsDiscount.Fields("QuantityValueRange").Value = False
            End If

            rsDiscount.Fields("FromQty").Value = Val(.txtFromQty.Text)
            rsDiscount.Fields("ToQty").Value = Val(.txtToQty.Text)

            Dim FromDate1 As String = String.Empty
            FromDate1 = .MaskFromDate.Text
            ' A mask with no digits entered stores NULL. Otherwise the masked text is assigned to
            ' the date field.
            If Replace(FromDate1.ToString, " ", "") <> "//" Then
                rsDiscount.Fields("FromDt").Value = .MaskFromDate.Text
            Else
                rsDiscount.Fields("FromDt").Value = DBNull.Value
            End If
            Dim ToDate1 As String = String.Empty
            ToDate1 = .MaskToDate.Text
            If Replace(ToDate1.ToString, " ", "") <> "//" Then
                rsDiscount.Fields("ToDt").Value = .MaskToDate.Text
            Else
                rsDiscount.Fields("ToDt").Value = DBNull.Value
            End If

            rsDiscount.Fields("Level1no").Value = Val(.txtlabel1No.Text)
            rsDiscount.Fields("Level2no").Value = Val(.txtlabel2No.Text)
            rsDiscount.Fields("Level3no").Value = Val(.txtlabel3No.Text)
            rsDiscount.Fields("Level4no").Value = Val(.txtlabel4No.Text)
            ' Stored as trimmed text, which is how Sk_DplDiscountdetail compares it.
            rsDiscount.Fields("taxper").Value = Trim(.txttaxplan.Text)
            rsDiscount.Fields("remarks").Value = Trim(.txtbxRemark.Text)
            rsDiscount.Update()

        End With

        If Not rsDiscount Is Nothing Then
            rsDiscount.Close()
        End If
        rsDiscount = Nothing
' The label is also reached after a normal save, so both paths end here.
Savediscountdetail_Err:
        Exit Sub
    End Sub

    '=============================================================================================
    Public Function Sk_RemoveDiscountdetail(ByRef P_PCODE As Object, ByRef P_Pno As Object, ByRef P_Grp As Object, ByRef P_Comp As Object, ByRef P_STATE As Object, ByRef P_OrdVal As Object, ByRef P_FAmt As Object, ByRef p_tamt As Object, ByRef QtyShow As Object, ByRef FromQty As Object, ByRef ToQty As Object)
        ' Deletes the first Discount row matching the given key. Stored codes are wrapped in Val
        ' and compared with the quoted number. Str produces a "." decimal and a leading space for
        ' positives, which LTrim removes. Example: Str(12.5) gives " 12.5", which becomes "12.5".
        ' Booleans are concatenated as True or False.
        On Error Resume Next
        Dim FltrStr As String = String.Empty
        Dim rsDiscount As ADODB.Recordset
        Dim RecCount As Integer
        On Error GoTo RemoveDiscountdetail_Err
        With ObjFrmDiscountMaster
            rsDiscount = New ADODB.Recordset
            FltrStr = ""
            ' When a group is given, the trimmed group must match, with quotes doubled. Without
            ' one, the group column is not checked at all.
            If P_Grp.ToString.Trim <> "" Then
                FltrStr = "Select * From Discount Where VAl(Partycode) = '" & Val(P_PCODE) & "' And VAl(Prodcode) = '" & Val(P_Pno) & "' And Ltrim(Rtrim(Groupname)) = '" & Replace(LTrim(RTrim(P_Grp)), "'", "''") & "' And VAl(Companycode) = '" & Val(P_Comp) & "' And statecode = " & LTrim(Str(Val(P_STATE))) & " And OrderValueDis = " & P_OrdVal & " And FromAmt = " & LTrim(Str(Val(P_FAmt))) & " And ToAmt = " & LTrim(Str(Val(p_tamt))) & " and QuantityValueRange=" & Trim(QtyShow) & " and Fromqty=" & Trim(Val(FromQty)) & " and ToQty=" & Trim(Val(ToQty))
            Else
                FltrStr = "Select * From Discount Where VAl(Partycode) = '" & Val(P_PCODE) & "' And VAl(Prodcode) = '" & Val(P_Pno) & "' And VAl(Companycode) = '" & Val(P_Comp) & "' And statecode = " & LTrim(Str(Val(P_STATE))) & " And OrderValueDis = " & P_OrdVal & " And FromAmt = " & LTrim(Str(Val(P_FAmt))) & " And ToAmt = " & LTrim(Str(Val(p_tamt))) & " and QuantityValueRange=" & Trim(QtyShow) & " and Fromqty=" & Trim(Val(FromQty)) & " and ToQty=" & Trim(Val(ToQty))
            End If
            rsDiscount.Open(FltrStr, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

            ' The first matching row is deleted only when the recordset reports a positive count.
            RecCount = rsDiscount.RecordCount
            If RecCount > 0 Then
                rsDiscount.Delete()
            End If


        End With
        If Not rsDiscount Is Nothing Then
            rsDiscount.Close()
        End If
        RecCount = 0
        rsDiscount = Nothing
        FltrStr = Nothing
RemoveDiscountdetail_Err:
        Exit Function
    End Function

    ''' <summary>
    ''' Returns True when a rule with the same key already exists. The key covers party, product,
    ''' group, company, state, order-value flag and range, quantity flag and range, and tax plan.
    ''' Resume Next means a failing statement is skipped, so a query that cannot run leaves
    ''' Fl_Duplicate False and is reported as no duplicate.
    ''' </summary>
    Public Function Sk_DplDiscountdetail(ByRef P_PCODE As Object, ByRef P_Pno As Object, ByRef P_Grp As Object, ByRef P_Comp As Object, ByRef P_STATE As Object, ByRef P_OrdVal As Object, ByRef P_FAmt As Object, ByRef p_tamt As Object, ByRef QtyShow As Object, ByRef FromQty As Object, ByRef ToQty As Object, ByVal Tax As String) As Boolean
        Dim FltrStr As String = String.Empty
        Dim rsDiscount As ADODB.Recordset
        Dim RecCount As Integer
        On Error GoTo DuplicateDiscountdetail_Err
        Dim Fl_Duplicate As Boolean = False
        With ObjFrmDiscountMaster
            rsDiscount = New ADODB.Recordset
            FltrStr = ""
            If P_Grp.ToString.Trim <> "" Then
                FltrStr = "Select * From Discount Where VAl(Partycode) = '" & Val(P_PCODE) & "' And VAl(Prodcode) = '" & Val(P_Pno) & "' And Ltrim(Rtrim(Groupname)) = '" & Replace(LTrim(RTrim(P_Grp)), "'", "''") & "' And VAl(Companycode) = '" & Val(P_Comp) & "' And Statecode = " & LTrim(Str(Val(P_STATE))) & " And OrderValueDis = " & P_OrdVal & " And FromAmt = " & LTrim(Str(Val(P_FAmt))) & " And ToAmt = " & LTrim(Str(Val(p_tamt))) & " and QuantityValueRange=" & Trim(QtyShow) & " and FromQty=" & Trim(Val(FromQty)) & " and ToQty=" & Trim(Val(ToQty)) & " and taxper = '" & Replace(Trim(Tax), "'", "''") & "'"
            Else
                ' With no group given, only rows whose trimmed group is empty count as duplicates.
                ' A group-level rule therefore never blocks a rule without a group.
                FltrStr = "Select * From Discount Where VAl(Partycode) = '" & Val(P_PCODE) & "' And VAl(Prodcode) = '" & Val(P_Pno) & "' And len(ltrim(rtrim(groupname)))= 0 And VAl(Companycode) = '" & Val(P_Comp) & "' And statecode = " & LTrim(Str(Val(P_STATE))) & " And OrderValueDis = " & P_OrdVal & " And FromAmt = " & LTrim(Str(Val(P_FAmt))) & " And ToAmt = " & LTrim(Str(Val(p_tamt))) & " and QuantityValueRange=" & Trim(QtyShow) & " and FromQty=" & Trim(Val(FromQty)) & " and ToQty=" & Trim(Val(ToQty)) & " and taxper = '" & Replace(Trim(Tax), "'", "''") & "'"

            End If

            rsDiscount.Open(FltrStr, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

            RecCount = rsDiscount.RecordCount
            
            If RecCount > 0 Then Fl_Duplicate = True
        End With
        If Not rsDiscount Is Nothing Then rsDiscount.Close()
        RecCount = 0
        rsDiscount = Nothing
        FltrStr = Nothing
        Return Fl_Duplicate
DuplicateDiscountdetail_Err:
        Resume Next
    End Function

    ''' <summary>
    ''' Returns True when the entry must be rejected, meaning more than one of product, group and
    ''' company is filled. Examples: product plus group is True, product plus company is True, and
    ''' group plus company without a product is True. Product alone, group alone, company alone, or
    ''' none of them gives False.
    ''' </summary>
    Public Function Sk_NoValidDiscountentry() As Boolean
        On Error Resume Next

        Dim FlStatus As Boolean
        With ObjFrmDiscountMaster
            FlStatus = False

            If .Text3.Text.Trim <> "" Then
                If .Text4.Text.Trim <> "" Then
                    FlStatus = True
                End If
                If .Text5.Text.Trim <> "" Then
                    FlStatus = True
                End If
            Else
                If .Text4.Text.Trim <> "" Then
                    If .Text5.Text.Trim <> "" Then
                        FlStatus = True
                    End If
                End If
            End If
        End With

        Return FlStatus

    End Function

    ''' <summary>
    ''' Adds the eleven rate fields and returns True only when the sum is exactly 0. Blank fields
    ''' count as 0. Example: cash 5 and Less By -5 sum to 0, so this returns True even though rates
    ''' were entered.
    ''' </summary>
    Public Function Sk_NoCashOrCreditDisper() As Boolean
        On Error Resume Next

        Dim FlStatus As Boolean
        Dim TotDisPer As Double
        With ObjFrmDiscountMaster
            FlStatus = False

            TotDisPer = Val(.Text6.Text) + Val(.txtCash2.Text) + Val(.Text7.Text) + Val(.Text8.Text) + Val(.Text9.Text) + Val(.Text10.Text) + Val(.Text11.Text) + Val(.Text12.Text) + Val(.Text13.Text) + Val(.Text14.Text) + Val(.Text15.Text)
            If Val(TotDisPer) = 0 Then
                FlStatus = True
            End If
        End With

        TotDisPer = 0

        Return FlStatus
    End Function

    ''' <summary>
    ''' Returns the cash rate of the first rule matching party, product and company, plus the
    ''' trimmed group when one is given, as text with two decimals. Example: a stored 7.5 returns
    ''' "7.50". No match returns "0.00". On an error the function exits unassigned and returns
    ''' Nothing. Without a group, any group's row can be the first match.
    ''' </summary>
    Public Function Sk_ReturnCashDisPer(ByRef P_PCODE As Object, ByRef P_Pno As Object, ByRef P_Grp As Object, ByRef P_Comp As Object)
        On Error GoTo ReturnCashDisPer_Err
        Dim FltrStr As String = String.Empty
        Dim mstrStr As String = String.Empty
        Dim rsDiscount As ADODB.Recordset
        Dim RecCount As Integer

        rsDiscount = New ADODB.Recordset

        If P_Grp.ToString.Trim <> "" Then
            FltrStr = "Select * From Discount Where VAl(Partycode) = '" & Val(P_PCODE) & "' And VAl(Prodcode) = '" & Val(P_Pno) & "' And Ltrim(Rtrim(Groupname)) = '" & Replace(LTrim(RTrim(P_Grp)), "'", "''") & "' And VAl(Companycode) = '" & Val(P_Comp) & "'"
            rsDiscount.Open(FltrStr, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        Else
            mstrStr = "Select * From Discount Where VAl(Partycode) = '" & Val(P_PCODE) & "' And VAl(Prodcode) = '" & Val(P_Pno) & "' And VAl(Companycode) = '" & Val(P_Comp) & "'"
            rsDiscount.Open(mstrStr, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        End If
        RecCount = rsDiscount.RecordCount
        If RecCount > 0 Then
            Sk_ReturnCashDisPer = Format(Val(rsDiscount.Fields("cash").Value.ToString), "########0.00")
        Else
            Sk_ReturnCashDisPer = "0.00"
        End If

        If Not rsDiscount Is Nothing Then
            rsDiscount.Close()
        End If
        RecCount = 0
        rsDiscount = Nothing
ReturnCashDisPer_Err:
        Exit Function
    End Function
    ''' <summary>
    ''' Same lookup as Sk_ReturnCashDisPer but reads cash2, ensuring the column exists first. A NULL
    ''' cash2 turns into an empty string through ToString, then 0 through Val, so it returns "0.00".
    ''' </summary>
    Public Function Sk_ReturnCash2DisPer(ByRef P_PCODE As Object, ByRef P_Pno As Object, ByRef P_Grp As Object, ByRef P_Comp As Object)
        On Error GoTo ReturnCash2DisPer_Err
        Dim FltrStr As String = String.Empty
        Dim mstrStr As String = String.Empty
        Dim rsDiscount As ADODB.Recordset
        Dim RecCount As Integer

        Call Sk_EnsureDiscountCash2Column()

        rsDiscount = New ADODB.Recordset

        If P_Grp.ToString.Trim <> "" Then
            FltrStr = "Select * From Discount Where VAl(Partycode) = '" & Val(P_PCODE) & "' And VAl(Prodcode) = '" & Val(P_Pno) & "' And Ltrim(Rtrim(Groupname)) = '" & Replace(LTrim(RTrim(P_Grp)), "'", "''") & "' And VAl(Companycode) = '" & Val(P_Comp) & "'"
            rsDiscount.Open(FltrStr, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        Else
            mstrStr = "Select * From Discount Where VAl(Partycode) = '" & Val(P_PCODE) & "' And VAl(Prodcode) = '" & Val(P_Pno) & "' And VAl(Companycode) = '" & Val(P_Comp) & "'"
            rsDiscount.Open(mstrStr, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        End If

        RecCount = rsDiscount.RecordCount
        If RecCount > 0 Then
            Sk_ReturnCash2DisPer = Format(Val(rsDiscount.Fields("cash2").Value.ToString), "########0.00")
        Else
            Sk_ReturnCash2DisPer = "0.00"
        End If

        If Not rsDiscount Is Nothing Then
            rsDiscount.Close()
        End If

        RecCount = 0
        rsDiscount = Nothing
ReturnCash2DisPer_Err:
        Exit Function
    End Function

    ''' <summary>
    ''' Closes out a pick that was never re-saved by logging "Party Discount Delete" with code 3.
    ''' The party code is taken from Text1 at call time. The flag is then cleared, so repeated calls
    ''' log only once per pick.
    ''' </summary>
    Public Sub FlushPendingPartyDiscountUserLog()
        On Error Resume Next
        With ObjFrmDiscountMaster
            If PendingPartyDiscountEdit Then
                WriteUserlog("Party Discount Delete", Trim(.Text1.Text), "MASTERCREATION", "", "", "", "", "", Nothing, 3, 0)
                PendingPartyDiscountEdit = False
            End If
        End With
    End Sub

End Module
