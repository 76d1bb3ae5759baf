' Handles the events of a data-entry form: masked date boxes, a batch picker grid, a product grid
' and a bills list. Each handler starts with On Error Resume Next, so a failing statement is
' skipped and the handler carries on with the following one. Most work is passed to shared
' routines that receive Me, the pms globals, or KbModCommonForAll parameter lookups. Keyboard
' shortcuts (Shift+F5, Ctrl+F5, Ctrl+D, Ctrl+A, F9, Insert, Delete, Escape) move data between the
' date boxes and grids. On close, the form hands control back to a form recorded in the pms
' display stack.
Option Strict Off
Option Explicit On
Imports pmsCommonNet4v2.PmsCommonClass
Imports DateFormatDll

Partial Friend Class Form1001
	Inherits System.Windows.Forms.Form



	''' <summary>
	''' Sets up product selection and sizing, then reads the compound-unit switch from the parameter
	''' table.
	''' </summary>
	Private Sub Form1001_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

		On Error Resume Next


		' Sets the product counter to zero before it is passed to the selection routine below.
		P_PrdCount = 0


		Call Sk_ModSelection.Sk_ProdSelectionWindowUnv_Optional(P_ProdForm, txtPrdName, txtpno, pms.G_Con, Text4, 0, KbModCommonForAll.GetParameterDataTable("prodselection", False, 0), Text4, P_PrdCount, Nothing, "", 0, "", "", "")

        asResizeForm(Me, False, 0, 0)

        Dim drRows As DataRow()

        ' Looks up the parameter row whose fieldname1 is USECOMPOUNDUNIT; only the first matching
        ' row is used.
        drRows = KbModCommonForAll.GetParameter2DataTable("fieldname1='USECOMPOUNDUNIT'", False, 0, False)

        ' If no row matches, useMultiUnit keeps whatever value it already had. If a row exists,
        ' Val turns text such as "1" into 1 and non-numeric text into 0.
        If drRows.Length > 0 Then
            useMultiUnit = Val(drRows(0).Item("FieldValue1").ToString)
        End If

    End Sub
    ''' <summary>
    ''' On close, the form first runs the sno check against companyorder, then handles drill-down
    ''' navigation if it is active.
    ''' </summary>
    Private Sub Form1001_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        On Error Resume Next


        Call Sk_ModGlobalForDAO.SK_CheckMultiIntSnoDAO(Text1, Text21, "sno", "", "companyorder", pms.Db, Handle.ToInt32)


        ' The drill-down path only applies when pms.drildownvar is set; otherwise closing does
        ' nothing more.
        If pms.drildownvar = True Then
            ' The form is hidden, and DoEvents lets the hide repaint before the stack handling
            ' runs.
            Me.Hide()
            Application.DoEvents()
            If pms.upstackmodify = True Then
                ' When upstackmodify is set, the result of UpLoadStack is stored and the display
                ' stack is left untouched.
                pms.checkUpLoadStack = UpLoadStack()
                pms.chkvar = True
            Else
                If pms.drildownvar = True Then
                    ' Steps the stack index back one level, then brings the form stored at column
                    ' 1 of that level to the front, maximized. For example, with DispStack at 3 it
                    ' reactivates DispRecord(2, 1).
                    pms.DispStack = pms.DispStack - 1
                    Dim lfrmchkform As Form
                    lfrmchkform = pms.DispRecord((pms.DispStack), 1)
                    lfrmchkform.BringToFront()
                    lfrmchkform.WindowState = FormWindowState.Maximized
                    pms.chkvar = True
                End If
            End If
        End If

    End Sub
    Private Sub List1_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)
        On Error Resume Next


        ' And binds tighter than Or, so this matches Ctrl+A (Shift = 2) or F9 with no modifier.
        If Shift = 2 And KeyCode = System.Windows.Forms.Keys.A Or KeyCode = System.Windows.Forms.Keys.F9 And Shift = 0 Then
            txtPrdName.Focus()
        End If

    End Sub
    Private Sub lblPrdName_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lblPrdName.Click
		On Error Resume Next

		Dim Index As Short = lblPrdName.GetIndex(eventSender)
		
		
		' Clicking the label only hides the previous-orders frame; the Index value is read but not
		' used.
		framePrvOrd.Visible = False
		
	End Sub
    Private Sub lblPrdNameaa_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lblPrdNameaa.Click
        On Error Resume Next

		Dim Index As Short = lblPrdNameaa.GetIndex(eventSender)


        ' Exports the previous-orders grid, passing Label39's text as the export heading
        ' information.
        Call Sk_ModSelection.asExportToExcelInformation(MSHPrevOrd, Label39.Text, "")

    End Sub
    Private Sub MaskEdBox1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox1.Enter
        On Error Resume Next

        ' Selects the text and, when the mask is blank, fills it from Text2. This box is the only
        ' one seeded this way on entry.
        MaskEdBox1.SelectAll()
        If IsMaskDateBlank(MaskEdBox1) = True Then MaskEdBox1.Text = Text2.Text
		MaskEdBox1.BackColor = System.Drawing.Color.Lime
		
	End Sub
    Private Sub MaskEdBox1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MaskEdBox1.KeyDown
        On Error Resume Next
        Keyb(eventArgs)

        ' Key code 116 is Keys.F5, so Shift+F5 rebuilds the grid structure and then runs order
        ' generation, in that order.
        If eventArgs.KeyCode = 116 And eventArgs.Shift Then
            dm_CompanyOrderInGridStructure(Me)
            OrderGeneration(Me)
        End If
    End Sub
    Private Sub MaskEdBox1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MaskEdBox1.KeyPress
        On Error Resume Next
        ' Every key press goes to KeyF here, unlike MaskEdBox5 and Option1, which forward only
        ' Return.
        KeyF(eventArgs)
    End Sub
    Private Sub MaskEdBox1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox1.Leave
        On Error Resume Next


        MaskEdBox1.BackColor = System.Drawing.Color.White

    End Sub
    Private Sub MaskEdBox1_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles MaskEdBox1.Validating
        On Error Resume Next

        ' Unlike the other date boxes, this text is not passed through Sk_MaskDateConversion
        ' before it is tested.
        If IsDate(MaskEdBox1.Text) = False Then
            ' In a single-line If, both statements after Then run only when the condition holds. A
            ' partly typed, non-date entry keeps focus, but a completely blank mask is allowed to
            ' leave.
            If IsMaskDateBlank(MaskEdBox1) = False Then eventArgs.Cancel = True : MaskEdBox1.Focus()
        Else
            If pms.DateCheck(MaskEdBox1) = 1 Then
                eventArgs.Cancel = True
            End If
            MaskEdBox1.Text = pms.DateFormat(MaskEdBox1)
        End If

    End Sub
    Private Sub MaskEdBox2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox2.Enter

        On Error Resume Next

        MaskEdBox2.SelectAll()
        MaskEdBox2.BackColor = System.Drawing.Color.Lime

    End Sub
    Private Sub MaskEdBox2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MaskEdBox2.KeyPress
        On Error Resume Next
        KeyF(eventArgs)

    End Sub
    Private Sub MaskEdBox2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox2.Leave

        On Error Resume Next

        MaskEdBox2.BackColor = System.Drawing.Color.White

    End Sub
    Private Sub MaskEdBox2_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles MaskEdBox2.Validating
        On Error Resume Next


        ' The typed text is converted before the date test, so the test and the reformat below
        ' both work on the converted form.
        MaskEdBox2.Text = Sk_MaskDateConversion(MaskEdBox2.Text)

        If IsDate(MaskEdBox2.Text) = False Then
            If IsMaskDateBlank(MaskEdBox2) = False Then eventArgs.Cancel = True : MaskEdBox2.Focus()
        Else
            If pms.DateCheck(MaskEdBox2) = 1 Then
                eventArgs.Cancel = True
            End If
            MaskEdBox2.Text = pms.DateFormat(MaskEdBox2)
        End If

    End Sub
    Private Sub MaskEdBox3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox3.Enter

        On Error Resume Next


        ' Uses TextSelect here, where the sibling boxes call SelectAll directly.
        TextSelect(MaskEdBox3)

        MaskEdBox3.BackColor = System.Drawing.Color.Lime

    End Sub
    Private Sub MaskEdBox3_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MaskEdBox3.KeyDown

        On Error Resume Next

        Keyb(eventArgs)
        ' Ctrl+F5 reloads the bills list for the period from MaskEdBox2 to MaskEdBox3. It first
        ' clears Text20 and sets the three total boxes to 0 before the routine refills them.
        If eventArgs.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.F5 Then
            dm_CompanyOrderInGridStructure(Me)
            Text20.Text = ""
            Text8.Text = CStr(0)
            Text10.Text = CStr(0)
            Text9.Text = CStr(0)
            ' If either date box holds text CDate cannot parse, evaluating the arguments raises an
            ' error. On Error Resume Next then skips the whole call, so the totals stay at 0.
            Sk_GetSalesmanBillsForPeriod(Label35, Cutting(Combo5), CDate(MaskEdBox2.Text), CDate(MaskEdBox3.Text), MSHFlexList, Text8, Text10, Text9, 1)
            ' Copied after the call, so Text3 takes whatever the routine left in Label35.
            Text3.Text = Label35.Text
        End If

    End Sub
    Private Sub MaskEdBox3_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MaskEdBox3.KeyPress
        On Error Resume Next
        KeyF(eventArgs)

    End Sub
    Private Sub MaskEdBox3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox3.Leave

        On Error Resume Next

        MaskEdBox3.BackColor = System.Drawing.Color.White

    End Sub
    Private Sub MaskEdBox3_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles MaskEdBox3.Validating

        On Error Resume Next

        MaskEdBox3.Text = Sk_MaskDateConversion(MaskEdBox3.Text)

        If IsDate(MaskEdBox3.Text) = False Then
            If IsMaskDateBlank(MaskEdBox3) = False Then eventArgs.Cancel = True : MaskEdBox3.Focus()
        Else
            ' Same rule as the other date boxes: a DateCheck of 1 blocks leaving, but the text is
            ' still reformatted.
            If pms.DateCheck(MaskEdBox3) = 1 Then eventArgs.Cancel = True
            MaskEdBox3.Text = pms.DateFormat(MaskEdBox3)
        End If

    End Sub
    Private Sub MaskEdBox4_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox4.Enter

        On Error Resume Next


        MaskEdBox4.SelectAll()

        MaskEdBox4.BackColor = System.Drawing.Color.Lime

    End Sub
    Private Sub MaskEdBox4_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MaskEdBox4.KeyPress
        On Error Resume Next
        KeyF(eventArgs)

    End Sub
    Private Sub MaskEdBox4_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox4.Leave

        On Error Resume Next

        MaskEdBox4.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub MaskEdBox4_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles MaskEdBox4.Validating

        On Error Resume Next

        MaskEdBox4.Text = Sk_MaskDateConversion(MaskEdBox4.Text)

        If IsDate(MaskEdBox4.Text) = False Then
            If IsMaskDateBlank(MaskEdBox4) = False Then eventArgs.Cancel = True : MaskEdBox4.Focus()
        Else
            If pms.DateCheck(MaskEdBox4) = 1 Then
                eventArgs.Cancel = True
            End If
            MaskEdBox4.Text = pms.DateFormat(MaskEdBox4)
        End If

    End Sub
    Private Sub MaskEdBox5_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox5.Enter

        On Error Resume Next

        MaskEdBox5.BackColor = System.Drawing.Color.Lime

    End Sub
    Private Sub MaskEdBox5_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MaskEdBox5.KeyPress

        On Error Resume Next


        ' Only Return is forwarded to KeyF; other characters are left to the masked box.
        If Asc(eventArgs.KeyChar) = System.Windows.Forms.Keys.Return Then
            KeyF(eventArgs)
        End If

    End Sub
    Private Sub MaskEdBox5_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox5.Leave

        On Error Resume Next


        MaskEdBox5.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub MaskEdBox5_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles MaskEdBox5.Validating

        On Error Resume Next


        MaskEdBox5.Text = Sk_MaskDateConversion(MaskEdBox5.Text)

        If IsDate(MaskEdBox5.Text) = False Then
            If IsMaskDateBlank(MaskEdBox5) = False Then eventArgs.Cancel = True : MaskEdBox5.Focus()
        Else
            If pms.DateCheck(MaskEdBox5) = 1 Then
                eventArgs.Cancel = True
            End If
            MaskEdBox5.Text = pms.DateFormat(MaskEdBox5)
        End If


    End Sub
    ''' <summary>
    ''' Enter on the batch grid takes the product number in column 0 of the current row. It then
    ''' fills rate, batch number and MRP from that row and the matching stock record.
    ''' </summary>
    Private Sub MSHFLEXBATCH_KeyPressEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent) Handles MSHFLEXBATCH.KeyPressEvent

        On Error Resume Next


        Dim MyRecordset14 As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim StrBatchMRP As String = String.Empty
        Dim varpno As Object
        Dim ROW As Integer
        Dim Col As Integer
        Dim intPno As Integer

        If eventArgs.keyAscii = System.Windows.Forms.Keys.Enter Then


            Col = 0

            MSHFLEXBATCH.Col = Col
            ROW = MSHFLEXBATCH.Row
            intPno = Val(MSHFLEXBATCH.Text)

            If intPno <= 0 Then Exit Sub

            If Col = 0 Then
                MSHFLEXBATCH.Col = 0
                MSHFLEXBATCH.Row = ROW
                varpno = MSHFLEXBATCH.Text
                varpno = Val(varpno)
                If Val(varpno) > 0 Then
                    ' Positions Mytable8 on the product number by an equality seek. The result is
                    ' not read in this handler.
                    pms.Mytable8.Seek("=", Val(varpno))


                    ' The column layout depends on the useexpdate parameter. When it is set, the
                    ' batch is in column 3, the rate in column 5 and the MRP in column 7.
                    If GetParameterDataTable("useexpdate", False, 0) = True Then
                        StrBatchMRP = MSHFLEXBATCH.TextMatrix(ROW, 3).Trim
                        ' Single quotes in the batch text are doubled, so a batch such as A'1 is
                        ' matched as 'A''1' in the SQL literal.
                        MyRecordset14 = pms.Db.OpenRecordset("select stock.* from stock where (pno1=" & varpno.ToString.Trim & " and batchno='" & StrBatchMRP.Trim.Replace("'", "''") & "')", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                        If MyRecordset14.RecordCount > 0 Then MyRecordset14.MoveFirst()
                        ' When PurRateStyle is 2 or 3, the stock record's ActualRate is used if it
                        ' is above 0. Otherwise the rate falls back to column 5 of the grid.
                        If GetParameterDataTable("PurRateStyle", False, 0) = 2 Or GetParameterDataTable("PurRateStyle", False, 0) = 3 Then
                            If MyRecordset14.Fields("ActualRate").Value > 0 Then
                                Text6.Text = pms.DecimalUpto24Num(MyRecordset14.Fields("ActualRate").Value)
                            Else
                                Text6.Text = pms.DecimalUpto24Num(MSHFLEXBATCH.TextMatrix(ROW, 5))
                            End If
                        Else
                            Text6.Text = pms.DecimalUpto24Num(MSHFLEXBATCH.TextMatrix(ROW, 5))
                        End If
                        txtBatchno.Text = MSHFLEXBATCH.TextMatrix(ROW, 3)
                        TxtMrp.Text = pms.DecimalUpto24Num(MSHFLEXBATCH.TextMatrix(ROW, 7))
                    Else
                        ' When useexpdate is not set, the MRP comes from column 6 and the batch
                        ' from column 2. The rate always comes from the stock record's
                        ' purchaserate field.
                        TxtMrp.Text = pms.DecimalUpto24Num(MSHFLEXBATCH.TextMatrix(ROW, 6))
                        StrBatchMRP = MSHFLEXBATCH.TextMatrix(ROW, 2).Trim
                        MyRecordset14 = pms.Db.OpenRecordset("select stock.* from stock where (pno1=" & varpno.ToString.Trim & " and batchno='" & StrBatchMRP.Trim.Replace("'", "''") & "')", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                        If MyRecordset14.RecordCount > 0 Then MyRecordset14.MoveFirst()
                        Text6.Text = pms.DecimalUpto24Num(MyRecordset14.Fields("purchaserate").Value)
                        txtBatchno.Text = MSHFLEXBATCH.TextMatrix(ROW, 2)
                    End If
                    ' The grid is cleared only after a row has been used.
                    MSHFLEXBATCH.Clear()
                End If
            End If
        End If
        frameBatch.Visible = False
        Text4.Focus()

        MyRecordset14 = Nothing : StrBatchMRP = Nothing : varpno = Nothing : ROW = Nothing : Col = Nothing : intPno = Nothing
    End Sub
    Private Sub MSHFlexGrid1_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.DblClick

        On Error Resume Next
        Dim R As Object
        ' Double-clicking asks for confirmation, and the product-grid row is removed only on Yes.
        R = MsgBox("Remove Item ???" & Chr(13) & "Are You Sure ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question)
        If R = MsgBoxResult.Yes Then
            SK_RemoveProductgridItem(Me)
        End If

    End Sub
    Private Sub MSHFlexGrid1_EnterCell(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.EnterCell
        On Error Resume Next

        ' The colour is given as an OLE colour number and converted with ColorTranslator.FromOle.
        MSHFlexGrid1.CellBackColor = ColorTranslator.FromOle(12648447)
    End Sub
    Private Sub MSHFlexGrid1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.Enter
        On Error Resume Next

        MSHFlexGrid1.CellBackColor = ColorTranslator.FromOle(12648447)
    End Sub
    Private Sub MSHFlexGrid1_KeyDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyDownEvent) Handles MSHFlexGrid1.KeyDownEvent

        On Error Resume Next

        ' Ctrl+D (shift 2 with D) re-enables Frame1 to Frame6 and makes sure Text4 is enabled
        ' before it takes focus. In both branches the product grid is then hidden.
        If eventArgs.shift = 2 And eventArgs.keyCode = System.Windows.Forms.Keys.D Then
            Frame1.Enabled = True
            Frame2.Enabled = True
            Frame3.Enabled = True
            Frame4.Enabled = True
            Frame5.Enabled = True
            Frame6.Enabled = True
            If Text4.Enabled = True Then
                Text4.Focus()
                MSHFlexGrid1.Visible = False
            Else
                Text4.Enabled = True
                Text4.Focus()
                MSHFlexGrid1.Visible = False
            End If
        End If
        If eventArgs.keyCode = System.Windows.Forms.Keys.Delete Then
            SK_DeletefromProductgrid(Me)
        End If
        If eventArgs.keyCode = System.Windows.Forms.Keys.Insert Then
            ' Insert transfers the grid to the list only when a calculation basis is chosen in
            ' Combo3. Otherwise it prompts, moves focus to Combo3 and checks chkTmp.
            If Combo3.Text = "" Then
                MsgBox("Please select calculation on.")
                Combo3.Focus()
                chkTmp.CheckState = System.Windows.Forms.CheckState.Checked
            Else
                SK_Transfertolist(Me)
            End If
        End If
    End Sub
    Private Sub MSHFlexGrid1_KeyPressEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent) Handles MSHFlexGrid1.KeyPressEvent
        On Error Resume Next


        ' Escape moves focus to Text15 and hides the grid; both statements belong to the
        ' single-line If.
        If eventArgs.keyAscii = System.Windows.Forms.Keys.Escape Then Text15.Focus() : MSHFlexGrid1.Visible = False
        If eventArgs.keyAscii = System.Windows.Forms.Keys.Enter Then
            Dim R As Object
            R = MsgBox("Remove Item ???" & Chr(13) & "Are You Sure ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question)
            If R = MsgBoxResult.Yes Then
                SK_RemoveProductgridItem(Me)
            End If
        End If
        ' This runs for every key, including Escape and Enter after their handling above. The code
        ' returned by KeyValidate replaces the key before SK_WritetoProductgrid receives it.
        eventArgs.keyAscii = KeyValidate(eventArgs.keyAscii)
        SK_WritetoProductgrid(eventArgs.keyAscii, Me)
    End Sub
    Private Sub MSHFlexGrid1_LeaveCell(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.LeaveCell
        On Error Resume Next

        ' Resets the cell to its normal background when the cursor leaves, undoing the colour set
        ' on EnterCell.
        MSHFlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(&H80000005)

    End Sub
    Private Sub MSHFlexList_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexList.DblClick

        On Error Resume Next

        dm_CompanyItemAddUp(Me)
        rKCompanyOrdercountItem(Me)
    End Sub
    Private Sub MSHFlexList_EnterCell(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexList.EnterCell
        On Error Resume Next

        ' Row 0 is skipped, so the top row is never recoloured on enter or leave.
        If MSHFlexList.Row = 0 Then
            Exit Sub
        End If
        MSHFlexList.CellBackColor = System.Drawing.Color.Lime

    End Sub

    Private Sub MSHFlexList_KeyDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyDownEvent) Handles MSHFlexList.KeyDownEvent
        On Error Resume Next
        If eventArgs.keyCode = System.Windows.Forms.Keys.Enter Then

            dm_CompanyItemAddUp(Me)
        End If

        ' Precedence makes this Ctrl+A or F9 with no modifier. Either one moves focus to the
        ' product name and clears chkF9.
        If eventArgs.shift = 2 And eventArgs.keyCode = System.Windows.Forms.Keys.A Or eventArgs.keyCode = System.Windows.Forms.Keys.F9 And eventArgs.shift = 0 Then
            txtPrdName.Focus()
            chkF9.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If

        If eventArgs.keyCode = System.Windows.Forms.Keys.Escape Then
            Command2.Focus()
        End If

    End Sub
    Private Sub MSHFlexList_LeaveCell(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexList.LeaveCell
        On Error Resume Next

        If MSHFlexList.Row = 0 Then
            Exit Sub
        End If
        MSHFlexList.CellBackColor = System.Drawing.Color.White
    End Sub
    Private Sub Option1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Option1.KeyPress
        On Error Resume Next

        ' Only Return is passed to KeyF from this option button.
        If Asc(eventArgs.KeyChar) = System.Windows.Forms.Keys.Return Then
            KeyF(eventArgs)
        End If
    End Sub

    Private Sub Option1_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Option1.MouseMove
    End Sub

End Class
