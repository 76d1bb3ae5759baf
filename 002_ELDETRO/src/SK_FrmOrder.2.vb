' Handles keyboard and check-box events on the purchase order form and builds two views of a
' product's earlier orders. Order lines live in MSHFlexGrid1. Quantities are typed into Text21 on
' the Picture2 overlay, and Check10 writes them back into the grid. MSHPrevOrd shows previous
' orders in one of two ways: dm_prevOrderReport binds it to an ADO recordset, or
' dmFillPreviousPurchaseOrderHistoryGrid first resets it through
' dmPreparePreviousPurchaseOrderHistoryGrid and then fills it cell by cell from a DAO recordset.
' Every method runs under On Error Resume Next, so a failing statement is skipped and the rest
' still runs.
Imports Microsoft.Office.Interop
Imports DateFormatDll

Partial Friend Class SK_FrmOrder
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Ctrl+D opens the previous purchase order history for the grid's selected row. Masking with
    ''' Keys.KeyCode drops the modifier bits, so Ctrl+Shift+D also matches. Returning True marks the
    ''' key as handled, so no control receives it.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, keyData As Keys) As Boolean
        On Error Resume Next
        If (keyData And Keys.Control) = Keys.Control And (keyData And Keys.KeyCode) = Keys.D Then
            dmShowPreviousPurchaseOrderHistoryForSelectedGridRow()
            Return True
        End If

        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    Private Sub Check10_CheckStateChanged(eventSender As Object, eventArgs As EventArgs) Handles Check10.CheckStateChanged
        On Error Resume Next
        Dim i, J As Integer
        ' Runs only when the box becomes checked (state 1). The reset to 0 at the end raises this
        ' event again, but that call falls through. The current column chooses the cells: column
        ' 6, 8, 10 or 12 gets Text21's text, and companion column 19, 20, 21 or 22 gets the
        ' numeric value of Text18.
        If Check10.CheckState = 1 Then
            i = MSHFlexGrid1.Row
            J = MSHFlexGrid1.Col
            If MSHFlexGrid1.Col = 6 Then
                MSHFlexGrid1.set_TextMatrix(i, 6, Text21.Text)
                MSHFlexGrid1.set_TextMatrix(i, 19, Val(Text18.Text))
                ' SK_OrderSplSel is called only when check column 23 (24, 25 or 26 for the other
                ' columns) evaluates to 0; blank text also gives 0 through Val.
                If Val(MSHFlexGrid1.get_TextMatrix(i, 23)) = 0 Then
                    SK_OrderSplSel(Me, 32, MSHFlexGrid1)
                End If
                Picture2.Visible = False
                ' Before the last row, the overlay editor moves down one row for the next entry.
                ' On the last row, the saved row and column are restored and focus returns to the
                ' grid.
                If i < MSHFlexGrid1.Rows - 1 Then
                    Check9.CheckState = 0
                    MSHFlexGrid1.Row = i + 1
                    SK_SetcursorForOrderQtyEdit(MSHFlexGrid1, Text21, Picture2)
                Else
                    Check9.CheckState = 0 ''false
                    MSHFlexGrid1.Row = i
                    MSHFlexGrid1.Col = J
                    MSHFlexGrid1.Focus()
                End If
            ElseIf MSHFlexGrid1.Col = 8 Then
                MSHFlexGrid1.set_TextMatrix(i, 8, Text21.Text)
                MSHFlexGrid1.set_TextMatrix(i, 20, Val(Text18.Text))
                If Val(MSHFlexGrid1.get_TextMatrix(i, 24)) = 0 Then
                    SK_OrderSplSel(Me, 32, MSHFlexGrid1)
                End If
                Picture2.Visible = False
                If i < MSHFlexGrid1.Rows - 1 Then
                    Check9.CheckState = 0
                    MSHFlexGrid1.Row = i + 1
                    SK_SetcursorForOrderQtyEdit(MSHFlexGrid1, Text21, Picture2)
                Else
                    Check9.CheckState = 0 ''false
                    MSHFlexGrid1.Row = i
                    MSHFlexGrid1.Col = J
                    MSHFlexGrid1.Focus()
                End If
            ElseIf MSHFlexGrid1.Col = 10 Then
                MSHFlexGrid1.set_TextMatrix(i, 10, Text21.Text)
                MSHFlexGrid1.set_TextMatrix(i, 21, Val(Text18.Text))
                If Val(MSHFlexGrid1.get_TextMatrix(i, 25)) = 0 Then
                    SK_OrderSplSel(Me, 32, MSHFlexGrid1)
                End If
                Picture2.Visible = False
                If i < MSHFlexGrid1.Rows - 1 Then
                    Check9.CheckState = 0
                    MSHFlexGrid1.Row = i + 1
                    SK_SetcursorForOrderQtyEdit(MSHFlexGrid1, Text21, Picture2)
                Else
                    Check9.CheckState = 0 ''false
                    MSHFlexGrid1.Row = i
                    MSHFlexGrid1.Col = J
                    MSHFlexGrid1.Focus()
                End If

            ElseIf MSHFlexGrid1.Col = 12 Then
                MSHFlexGrid1.set_TextMatrix(i, 12, Text21.Text)
                MSHFlexGrid1.set_TextMatrix(i, 22, Val(Text18.Text))
                If Val(MSHFlexGrid1.get_TextMatrix(i, 26)) = 0 Then
                    SK_OrderSplSel(Me, 32, MSHFlexGrid1)
                End If
                Picture2.Visible = False
                If i < MSHFlexGrid1.Rows - 1 Then
                    Check9.CheckState = 0
                    MSHFlexGrid1.Row = i + 1
                    SK_SetcursorForOrderQtyEdit(MSHFlexGrid1, Text21, Picture2)
                Else
                    Check9.CheckState = 0 ''false
                    MSHFlexGrid1.Row = i
                    MSHFlexGrid1.Col = J
                    MSHFlexGrid1.Focus()
                End If
            End If
            ' Clearing the box lets the next commit raise CheckStateChanged again.
            Check10.CheckState = 0 ''false
        End If
        i = 0
        J = 0
    End Sub

    Private Sub Check3_KeyDown(eventSender As Object, eventArgs As KeyEventArgs) Handles Check3.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        On Error Resume Next

        ' 27 is the Escape key code. Escape moves focus back to whichever of Option4 to Option8 or
        ' rbPurNetRate is checked. Unlike the other check-box key handlers, this one does not call
        ' keyb first.
        If KeyCode = 27 Then
            If Option4.Checked Then Option4.Focus()
            If Option5.Checked Then Option5.Focus()
            If Option6.Checked Then Option6.Focus()
            If Option7.Checked Then Option7.Focus()
            If Option8.Checked Then Option8.Focus()
            If rbPurNetRate.Checked Then rbPurNetRate.Focus()
        End If
    End Sub

    Private Sub Check3_KeyPress(eventSender As Object, eventArgs As KeyPressEventArgs) Handles Check3.KeyPress
        On Error Resume Next
        keyf(eventArgs)
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub

    Private Sub Check4_CheckStateChanged(eventSender As Object, eventArgs As EventArgs) Handles Check4.CheckStateChanged
        On Error Resume Next
        ' Unchecked disables both masked date boxes and both pickers. Any other state,
        ' indeterminate included, enables them and resets both boxes to today's date as
        ' dd/MM/yyyy, discarding any range typed earlier.
        If Check4.CheckState = 0 Then
            MaskEdBox3.Enabled = False
            MaskEdBox4.Enabled = False
            DateTimePicker1.Enabled = False
            DateTimePicker2.Enabled = False
        Else
            MaskEdBox3.Enabled = True
            MaskEdBox4.Enabled = True
            DateTimePicker1.Enabled = True
            DateTimePicker2.Enabled = True
            MaskEdBox3.Text = Format(Now, "dd/MM/yyyy")
            MaskEdBox4.Text = Format(Now, "dd/MM/yyyy")
        End If
    End Sub

    Private Sub Check4_KeyDown(eventSender As Object, eventArgs As KeyEventArgs) Handles Check4.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        On Error Resume Next
        ' keyb runs before the Escape test, so it sees every key, Escape included.
        keyb(eventArgs)
        If KeyCode = 27 Then
            If Option4.Checked Then Option4.Focus()
            If Option5.Checked Then Option5.Focus()
            If Option6.Checked Then Option6.Focus()
            If Option7.Checked Then Option7.Focus()
            If Option8.Checked Then Option8.Focus()
            If rbPurNetRate.Checked Then rbPurNetRate.Focus()
        End If
    End Sub

    Private Sub Check4_KeyPress(eventSender As Object, eventArgs As KeyPressEventArgs) Handles Check4.KeyPress
        On Error Resume Next
        keyf(eventArgs)
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub

    Private Sub Check5_CheckStateChanged(eventSender As Object, eventArgs As EventArgs) Handles Check5.CheckStateChanged
        On Error Resume Next
        ' Tested through Checked, so an indeterminate state also enables the three inputs.
        If Check5.Checked = False Then
            MaskEdBox2.Enabled = False
            Text3.Enabled = False
            Text4.Enabled = False
        Else
            MaskEdBox2.Enabled = True
            Text3.Enabled = True
            Text4.Enabled = True
        End If

    End Sub

    Private Sub Check5_KeyDown(eventSender As Object, eventArgs As KeyEventArgs) Handles Check5.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        On Error Resume Next
        keyb(eventArgs)
        If KeyCode = 27 Then
            If Option4.Checked Then Option4.Focus()
            If Option5.Checked Then Option5.Focus()
            If Option6.Checked Then Option6.Focus()
            If Option7.Checked Then Option7.Focus()
            If Option8.Checked Then Option8.Focus()
            If rbPurNetRate.Checked Then rbPurNetRate.Focus()
        End If
    End Sub

    Private Sub Check5_KeyPress(eventSender As Object, eventArgs As KeyPressEventArgs) Handles Check5.KeyPress
        On Error Resume Next
        keyf(eventArgs)
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub

    Private Sub Check6_CheckStateChanged(eventSender As Object, eventArgs As EventArgs) Handles Check6.CheckStateChanged
        On Error Resume Next
        If Check6.CheckState = 0 Then
            Text14.Enabled = False
        Else
            Text14.Enabled = True
        End If
    End Sub

    Private Sub Check6_KeyDown(eventSender As Object, eventArgs As KeyEventArgs) Handles Check6.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        On Error Resume Next

        keyb(eventArgs)
        If KeyCode = 27 Then
            If Option4.Checked Then Option4.Focus()
            If Option5.Checked Then Option5.Focus()
            If Option6.Checked Then Option6.Focus()
            If Option7.Checked Then Option7.Focus()
            If Option8.Checked Then Option8.Focus()
            If rbPurNetRate.Checked Then rbPurNetRate.Focus()
        End If
    End Sub

    Private Sub Check6_KeyPress(eventSender As Object, eventArgs As KeyPressEventArgs) Handles Check6.KeyPress
        On Error Resume Next
        keyf(eventArgs)
    End Sub

    Private Sub Check8_CheckStateChanged(eventSender As Object, eventArgs As EventArgs) Handles Check8.CheckStateChanged
        On Error Resume Next
        If Check8.CheckState = 0 Then
            Text15.Enabled = False
        Else
            Text15.Enabled = True
        End If
    End Sub

    Private Sub Check8_KeyDown(eventSender As Object, eventArgs As KeyEventArgs) Handles Check8.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        On Error Resume Next
        keyb(eventArgs)
        If KeyCode = 27 Then
            If Option4.Checked Then Option4.Focus()
            If Option5.Checked Then Option5.Focus()
            If Option6.Checked Then Option6.Focus()
            If Option7.Checked Then Option7.Focus()
            If Option8.Checked Then Option8.Focus()
            If rbPurNetRate.Checked Then rbPurNetRate.Focus()
        End If
    End Sub

    Private Sub Check8_KeyPress(eventSender As Object, eventArgs As KeyPressEventArgs) Handles Check8.KeyPress
        On Error Resume Next
        keyf(eventArgs)
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub

    Private Sub chkBySale_CheckStateChanged(eventSender As Object, eventArgs As EventArgs) Handles chkBySale.CheckStateChanged
        On Error Resume Next
        ' Toggles the same two masked boxes as Check4 but leaves the pickers and the box text
        ' unchanged.
        If chkBySale.CheckState = 0 Then
            MaskEdBox3.Enabled = False
            MaskEdBox4.Enabled = False
        Else
            MaskEdBox3.Enabled = True
            MaskEdBox4.Enabled = True
        End If
    End Sub

    Private Sub chkPrdFilter_CheckStateChanged(eventSender As Object, eventArgs As EventArgs) Handles chkPrdFilter.CheckStateChanged
        On Error Resume Next
        Dim rs As ADODB.Recordset = New ADODB.Recordset
        Dim strSQL As String = String.Empty

        ' The setting is a single parameter2 row keyed by FieldName1. The static cursor gives a
        ' usable RecordCount, and the pessimistic lock lets the row be edited in place. An
        ' existing row gets 1 or 0 from the check state; if no row exists, one is inserted with
        ' value 1 whatever the state. If Open fails, the later calls fail too and are skipped, so
        ' nothing is saved and no message appears.
        strSQL = "select FieldValue1,FieldName1 from parameter2 where FieldName1='PURORDPRODUCTFILTER'"
        rs.Open(strSQL, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
        If rs.RecordCount > 0 Then
            If chkPrdFilter.CheckState = CheckState.Checked Then
                rs.Fields("FieldValue1").Value = 1
            Else
                rs.Fields("FieldValue1").Value = 0
            End If
            rs.Update()
        Else
            rs.AddNew()
            rs.Fields("FieldName1").Value = "PURORDPRODUCTFILTER"
            rs.Fields("FieldValue1").Value = 1
            rs.Update()
        End If
        rs = Nothing
        strSQL = Nothing
    End Sub

    Private Sub cmbPerson_KeyPress(eventSender As Object, eventArgs As KeyPressEventArgs)
        On Error Resume Next
        keyf(eventArgs)
    End Sub

    Private Sub Command1_Click(eventSender As Object, eventArgs As EventArgs) Handles Command1.Click
        On Error Resume Next
        Dim lstvalue As New List(Of PmsUtl.UserLogModel)
        Dim yn As MsgBoxResult = MsgBox("Delete  !!!" & Chr(13) & "Are you Sure ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question)
        If yn = MsgBoxResult.Yes Then 'if selected option is Yes delete the row
            ' JK_DeleteAll is called only when Command2 does not carry the &Accept caption. Both
            ' it and JK_RejectAll receive the order number from Text1, the table name and the
            ' form's window handle as a string.
            If Command2.Text <> "&Accept" Then
                pmsessgballPOrder.JK_DeleteAll(Text1.Text, "companyorder", CStr(Me.Handle.ToInt32()))
            End If
            ' lstvalue goes to Sk_DeleteOrderSNo first. The same list is then passed to the user
            ' log, together with the gross, tax, discount and adjustment figures read from the
            ' text boxes.
            Sk_DeleteOrderSNo(Me, lstvalue)
            PmsUtl.WriteUserlog_Thread("Purchase Order Delete", Text1.Text, "PURCHASE ORDER", Val(txtGross.Text),
            Val(txtProdTAx.Text), Val(txtPrdDis.Text), Val(txtOtherAdj.Text), "", lstvalue, 3, 2401)
            pmsessgballPOrder.JK_RejectAll(Text1.Text, "companyorder", CStr(Me.Handle.ToInt32()), 1, Nothing)
        End If
        yn = Nothing
    End Sub

    Private Sub Command1_Enter(eventSender As Object, eventArgs As EventArgs) Handles Command1.Enter
        On Error Resume Next
        ' OLE colours are stored as blue-green-red, so &H80FF& gives orange while the button has
        ' focus and &HFF00 on Leave gives green.
        Command1.BackColor = ColorTranslator.FromOle(&H80FF&)
    End Sub

    Private Sub Command1_Leave(eventSender As Object, eventArgs As EventArgs) Handles Command1.Leave
        On Error Resume Next
        Command1.BackColor = ColorTranslator.FromOle(&HFF00)
    End Sub

    Private Sub Command1_KeyDown(eventSender As Object, eventArgs As KeyEventArgs) Handles Command1.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        On Error Resume Next
        If KeyCode = 27 Then Text1.Focus()
    End Sub

    Private Sub Command1_MouseDown(eventSender As Object, eventArgs As MouseEventArgs) Handles Command1.MouseDown
        On Error Resume Next
        If eventArgs.Button = MouseButtons.Right Then
            ' A right click shows the favourites menu, passing this screen's caption text, a
            ' handler name and "MDI".
            asShowFavouritMenu(Me, "Purchase Order Entry", "mnupurorderform_Click",
            "MDI")
        End If
    End Sub

    Public Sub Command10_Click(eventSender As Object, eventArgs As EventArgs) Handles Command10.Click
        On Error Resume Next
        Dim ds As Double
        Dim i As Integer
        ' The row data is read as text and converted with Val, then CInt rounds it to the nearest
        ' integer to form the product number for the report.
        ds = Val(CStr(MSHFlexGrid1.get_RowData(MSHFlexGrid1.Rows)))
        i = CInt(ds)
        dm_prevOrderReport(i)
        ds = i
    End Sub

    Private Sub dm_prevOrderReport(ByRef Pno1 As Integer)
        On Error Resume Next
        Dim cmdstr As String = String.Empty
        Dim Rs As New ADODB.Recordset
        Dim Cmd As New ADODB.Command
        Dim fromDate As Date
        Dim toDate As Date
        Label39.Text = "Latest Order Report"
        ' Both masked boxes must be filled and must parse exactly as dd/MM/yyyy in the invariant
        ' culture. A blank mask reduces to "//" once spaces are removed. Any failure shows a
        ' message, focuses the box and leaves the grid unchanged.
        If Replace(MaskEdBox5.Text, " ", "") = "//" Then
            MsgBox("Please enter proper date.")
            MaskEdBox5.Focus()
            Exit Sub
        End If
        If Replace(MaskEdBox6.Text, " ", "") = "//" Then
            MsgBox("Please enter proper date.")
            MaskEdBox6.Focus()
            Exit Sub
        End If
        If Not Date.TryParseExact(MaskEdBox5.Text.Trim, "dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, fromDate) Then
            MsgBox("Please enter proper date.")
            MaskEdBox5.Focus()
            Exit Sub
        End If
        If Not Date.TryParseExact(MaskEdBox6.Text.Trim, "dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, toDate) Then
            MsgBox("Please enter proper date.")
            MaskEdBox6.Focus()
            Exit Sub
        End If
        MSHPrevOrd.Cols = 8
        With MSHPrevOrd
            ' A width of 10 for column 0 keeps the fixed column almost hidden.
            .set_ColWidth(0, 10)
            .set_ColWidth(1, 1000)
            .set_ColWidth(2, 1200)
            .set_ColWidth(3, 600)
            .set_ColWidth(4, 600)
            .set_ColWidth(5, 1000)
            .set_ColWidth(6, 1000)
            .set_ColWidth(7, 1500)
            .set_ColWidth(8, 1500)
        End With
        ' Product and party codes are joined into the text as numbers, with Val turning a blank
        ' party box into 0. The two dates go in as ADO parameters, which are matched to the ?
        ' marks by position, so FromDate must be appended before ToDate. Rows come newest first.
        cmdstr = "SELECT companyorderdetail.sno as SNO, format(companyorder.date,'dd/mm/yyyy') as [DATE],  format(companyorderdetail.rate,'0.00') as RATE, " &
                  "companyorderdetail.quantity as QTY, companyorderdetail.free as [FREE QTY], format(companyorderdetail.amount,'0.00') as AMT, " &
                  "companyorderdetail.packing as PACK, companyorderdetail.godownname as GODOWN FROM product RIGHT JOIN (companyorderdetail LEFT JOIN companyorder" &
                  " ON companyorderdetail.sno = companyorder.sno) ON product.pno1 = companyorderdetail.pno1 where companyorderdetail.pno1 = " & Pno1 &
                  " and companyorder.pcode = " & Val(Text16.Text) & " and (companyorder.[date] between ? and ?) order by companyorder.date desc"
        Cmd.ActiveConnection = pms.G_Con
        Cmd.CommandText = cmdstr
        Cmd.CommandType = ADODB.CommandTypeEnum.adCmdText
        Cmd.Parameters.Append(Cmd.CreateParameter("FromDate", ADODB.DataTypeEnum.adDate, ADODB.ParameterDirectionEnum.adParamInput, 0, fromDate))
        Cmd.Parameters.Append(Cmd.CreateParameter("ToDate", ADODB.DataTypeEnum.adDate, ADODB.ParameterDirectionEnum.adParamInput, 0, toDate))
        Rs.Open(Cmd, , ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
        ' The recordset is bound directly, so the grid takes its headings and columns from the
        ' query's aliases.
        MSHPrevOrd.DataSource = Rs
        cmdstr = Nothing
        Cmd = Nothing
        Rs = Nothing
    End Sub

    ''' <summary>
    ''' Lists every order line for one product across all parties, with the order date and party
    ''' name. The left join keeps lines whose party code has no party row, leaving pname empty.
    ''' Sorting by val(COD.sno) is numeric: sno values 9 and 10 come out as 10 then 9, where a text
    ''' sort would put 9 first.
    ''' </summary>
    Private Function dmPurchaseOrderHistorySql(productNo As Integer) As String
        On Error Resume Next

        Return "select COD.sno,COD.quantity,COD.free,COD.mrp,COD.rate,COD.discountper,COD.netrate,CO.[date],CO.pcode,PT.pname from ((companyorderdetail as COD inner join companyorder as CO " &
               "on COD.sno = CO.sno) left join party as PT on CO.pcode = PT.pcode) where COD.pno1 = " & productNo & " order by val(COD.sno) desc"
    End Function

    Private Sub dmPreparePreviousPurchaseOrderHistoryGrid()
        On Error Resume Next

        ' Dropping the data binding lets the grid be written cell by cell. It is left with a
        ' header row and one blank data row, which the filler reuses before adding rows.
        Me.MSHPrevOrd.DataSource = Nothing
        Me.MSHPrevOrd.Cols = 10
        Me.MSHPrevOrd.Rows = 2
        With Me.MSHPrevOrd
            .FixedRows = 1
            .FixedCols = 0
            .set_TextMatrix(0, 0, "S. No.")
            .set_TextMatrix(0, 1, "Order Date")
            .set_TextMatrix(0, 2, "Quantity")
            .set_TextMatrix(0, 3, "Free")
            .set_TextMatrix(0, 4, "MRP")
            .set_TextMatrix(0, 5, "Rate")
            .set_TextMatrix(0, 6, "Disc.%")
            .set_TextMatrix(0, 7, "Party Name")
            .set_TextMatrix(0, 8, "Net Rate")
            .set_TextMatrix(0, 9, "Net Disc.")

            .set_ColWidth(0, 900)
            .set_ColWidth(1, 1200)
            .set_ColWidth(2, 1200)
            .set_ColWidth(3, 900)
            .set_ColWidth(4, 1000)
            .set_ColWidth(5, 1000)
            .set_ColWidth(6, 1000)
            .set_ColWidth(7, 2200)
            .set_ColWidth(8, 1100)
            .set_ColWidth(9, 1100)
        End With
    End Sub

    ''' <summary>
    ''' Returns a field as text and turns a database null into an empty string, so callers can pass
    ''' the result straight to Val or Trim.
    ''' </summary>
    Private Function dmFieldText(rs As Access.Dao.Recordset, fieldName As String) As String
        On Error Resume Next

        If IsDBNull(rs.Fields(fieldName).Value) Then Return ""

        Return rs.Fields(fieldName).Value.ToString
    End Function

    ''' <summary>
    ''' Reads from the recordset's current position to EOF. It writes one grid row per record
    ''' starting at row 1, then a Total row beneath them.
    ''' </summary>
    Private Sub dmFillPreviousPurchaseOrderHistoryGrid(rs As Access.Dao.Recordset)
        On Error Resume Next

        dmPreparePreviousPurchaseOrderHistoryGrid()

        Dim i As Integer = 1
        Dim QTy As Double
        Dim frQty As Double
        Dim rate As Double
        Dim netRate As Double
        Dim netDisc As Double

        With Me.MSHPrevOrd

            Do Until rs.EOF
                ' The grid starts with two rows, so row 1 is reused and each later record adds
                ' one. Three records fill rows 1 to 3 and leave the grid with four rows before the
                ' total.
                If Not (i < .Rows) Then .Rows = .Rows + 1

                rate = Val(dmFieldText(rs, "rate"))
                netRate = Val(dmFieldText(rs, "netrate"))
                netDisc = 0
                ' Net discount is the percentage by which the net rate falls below the rate: rate
                ' 50 and net rate 45 give 100 - 90 = 10.00. A zero rate leaves it at 0 instead of
                ' dividing by zero.
                If Not rate = 0 Then
                    netDisc = 100 - ((netRate / rate) * 100)
                End If

                .set_TextMatrix(i, 0, dmFieldText(rs, "sno"))
                ' The date cell is filled only when the field is non-empty, so a null date leaves
                ' it blank rather than reaching CDate.
                If Not dmFieldText(rs, "date").Trim = "" Then .set_TextMatrix(i, 1, Format(CDate(rs.Fields("date").Value), "dd/MM/yyyy"))
                .set_TextMatrix(i, 2, Format(Val(dmFieldText(rs, "quantity")), "########0.0"))
                .set_TextMatrix(i, 3, Format(Val(dmFieldText(rs, "free")), "########0.0"))
                .set_TextMatrix(i, 4, Format(Val(dmFieldText(rs, "mrp")), "########0.00"))
                .set_TextMatrix(i, 5, DecimalUpto24Num(rate))
                .set_TextMatrix(i, 6, Format(Val(dmFieldText(rs, "discountper")), "########0.00"))
                .set_TextMatrix(i, 7, dmFieldText(rs, "pname"))
                .set_TextMatrix(i, 8, Format((netRate), "########0.00"))
                .set_TextMatrix(i, 9, Format(netDisc, "########0.00"))

                ' Only quantity and free are totalled; the other columns get no total.
                QTy = QTy + Val(dmFieldText(rs, "quantity"))
                frQty = frQty + Val(dmFieldText(rs, "free"))

                i = i + 1
                rs.MoveNext()
            Loop

            ' The total goes on the row after the last record, and a row is added if needed. With
            ' three records it lands on row 4 of five rows; with none, it reuses row 1.
            If Not (i < .Rows) Then .Rows = .Rows + 1

            .set_TextMatrix(i, 1, "Total")
            .set_TextMatrix(i, 2, Format(QTy, "########0.0"))
            .set_TextMatrix(i, 3, Format(frQty, "########0.0"))
        End With

        i = Nothing
        QTy = Nothing
        frQty = Nothing
        rate = Nothing
        netRate = Nothing
        netDisc = Nothing
    End Sub

    ''' <summary>
    ''' Returns 0 for the header row or any index past the last row. The product number comes from
    ''' the row data. When that is zero or negative, it falls back to the text in column 34, so a
    ''' row whose row data was never set can still be identified.
    ''' </summary>
    Private Function dmGridRowProductNo(rowIndex As Integer) As Integer
        On Error Resume Next

        dmGridRowProductNo = 0
        If rowIndex < 1 Or rowIndex > MSHFlexGrid1.Rows - 1 Then Exit Function

        dmGridRowProductNo = Val(MSHFlexGrid1.get_RowData(rowIndex))

        If dmGridRowProductNo <= 0 Then
            dmGridRowProductNo = Val(MSHFlexGrid1.get_TextMatrix(rowIndex, 34))
        End If
    End Function

    Private Function dmIsOrderProductRow(rowIndex As Integer) As Boolean
        On Error Resume Next

        ' A row counts as a product line only when it has a positive product number and a
        ' non-blank first column. And evaluates both sides, so column 0 is read even when the
        ' number is 0.
        Return dmGridRowProductNo(rowIndex) > 0 And Not MSHFlexGrid1.get_TextMatrix(rowIndex, 0).ToString.Trim = ""
    End Function
End Class
