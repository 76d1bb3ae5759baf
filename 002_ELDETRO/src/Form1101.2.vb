' Event handlers and helpers for the transfer-out (TOUT) entry screen: tax plan pickers, godown
' pickers, the reason picker and the patient-info panel. On Enter, each picker counts the matching
' database rows and rebuilds its items only when that count differs from its item count. On
' Validating, typed names that are not recognised are rejected. On Leave, rates or totals are
' recalculated. An Enter keypress is passed to KeyF. useBillSeriesForRetailTout is set by
' asRefreshToutRetailBillSeriesFlag and read by asSetPatientInfoVisibilityForTOUT, so the flag
' should be refreshed before visibility is applied. The visibility routine then drives
' asApplyPatientInfoLayoutForTOUT, which tracks its state in asToutPatientLayoutExpanded.
Option Strict Off
Option Explicit On

Imports ADODB
Imports Microsoft.Office.Interop
Imports DateFormatDll

Partial Friend Class Form1101
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The flag is reset to False before the query, so a failed query or missing row leaves it
    ''' False. Only the default SALE bill series is read, and only a retailUse value of exactly 1
    ''' sets it True: "1" gives Val 1, so True; "2" or DBNull leaves False.
    ''' </summary>
    Private Sub asRefreshToutRetailBillSeriesFlag()
        On Error Resume Next
        Dim mtemp As ADODB.Recordset = New ADODB.Recordset
        useBillSeriesForRetailTout = False
        ' A static cursor is used because ADO reports a real RecordCount for it, and the check
        ' below depends on that count.
        mtemp.Open("select retailUse from BillSeries where BillType='SALE' and isdefault>0", pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        If mtemp.RecordCount > 0 Then
            mtemp.MoveFirst()
            If IsDBNull(mtemp.Fields("retailUse").Value) = False Then useBillSeriesForRetailTout = (Val(mtemp.Fields("retailUse").Value.ToString) = 1)
        End If
        ' The recordset is closed only if it reached the open state, since errors are resumed past
        ' and Open may not have succeeded.
        If mtemp.State = ADODB.ObjectStateEnum.adStateOpen Then mtemp.Close()
        mtemp = Nothing
    End Sub
    ''' <summary>
    ''' The guard makes a repeat call with the same state do nothing, so the shift is never applied
    ''' twice. Example: with delta 40, expanding moves a control at Top 120 to 160 and grows Frame5
    ''' by 40; collapsing subtracts 40 again and returns it to 120.
    ''' </summary>
    Private Sub asApplyPatientInfoLayoutForTOUT(ByVal expandLayout As Boolean)
        On Error Resume Next
        If expandLayout = asToutPatientLayoutExpanded Then
            Exit Sub
        End If

        Dim delta As Integer = asToutPatientLayoutDelta
        If expandLayout = False Then
            delta = -delta
        End If
        ' PmsUCPatient1 is the panel being shown or hidden, so it keeps its place. Controls above
        ' Top 100 form the fixed top row. Everything else in Frame5 shifts.
        For Each ctlTmp As System.Windows.Forms.Control In Frame5.Controls
            If (ctlTmp Is Nothing) Then
                'skip
            ElseIf (ctlTmp Is PmsUCPatient1) Then
                'skip - dont move
            ElseIf (ctlTmp.Top < 100) Then
                'skip moving the first 100 pixel aligned controls
            Else
                ctlTmp.Top = ctlTmp.Top + delta
            End If
        Next
        ' Frame6 and FrameTaxDesc move by the same delta so they stay in the same position
        ' relative to the resized Frame5.
        Frame5.Height = Frame5.Height + delta
        Frame6.Top = Frame6.Top + delta
        FrameTaxDesc.Top = FrameTaxDesc.Top + delta
        ' The new state is stored so the next call can tell whether a shift is needed.
        asToutPatientLayoutExpanded = expandLayout
    End Sub
    ''' <summary>
    ''' Sets bold Arial fonts on three labels, then decides visibility. The panel shows when
    ''' pms.sectorId is 5 or when the retail bill-series flag is set.
    ''' </summary>
    Private Sub asSetPatientInfoVisibilityForTOUT()
        On Error Resume Next
        If (PmsUCPatient1 Is Nothing) Then
            Exit Sub
        End If
        PmsUCPatient1.lblRefBy.Font = New System.Drawing.Font("Arial", 9.75!, Drawing.FontStyle.Bold, Drawing.GraphicsUnit.Point, CType(0, Byte))
        PmsUCPatient1.lblHName.Font = New System.Drawing.Font("Arial", 9.75!, Drawing.FontStyle.Bold, Drawing.GraphicsUnit.Point, CType(0, Byte))
        PmsUCPatient1.lblWard.Font = New System.Drawing.Font("Arial", 9.75!, Drawing.FontStyle.Bold, Drawing.GraphicsUnit.Point, CType(0, Byte))
        ' These labels receive the Name property of the TextPrd and TextParty controls, not the
        ' text typed into them.
        PmsUCPatient1.lblPageDown.Text = TextPrd.Name
        PmsUCPatient1.lblPageUp.Text = TextParty.Name
        Dim showInfo As Boolean = (pms.sectorId = 5) Or useBillSeriesForRetailTout
        PmsUCPatient1.Visible = showInfo
        If showInfo Then PmsUCPatient1.BringToFront()


        ' The layout expands exactly when the panel is visible, so a hidden panel leaves no empty
        ' gap in Frame5.
        asApplyPatientInfoLayoutForTOUT(showInfo)
    End Sub
    ''' <summary>
    ''' Escape closes the Frame7 overlay, re-enables Frame5 and puts focus on Command2. Check2 below
    ''' does the same.
    ''' </summary>
    Private Sub Check1_KeyDown(sender As Object, e As KeyEventArgs) Handles Check1.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Escape Then
            Frame5.Enabled = True
            Frame7.Visible = False
            Command2.Focus()
        End If
    End Sub
    Private Sub Check2_KeyDown(sender As Object, e As KeyEventArgs) Handles Check2.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Escape Then
            Frame5.Enabled = True
            Frame7.Visible = False
            Command2.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Comparing Asc of the character with Keys.Enter works because the Enter key code and the
    ''' carriage-return character code are both 13.
    ''' </summary>
    Private Sub Check1_KeyPress(sender As Object, EventArgs As KeyPressEventArgs) Handles Check1.KeyPress
        On Error Resume Next
        If Asc(EventArgs.KeyChar) = System.Windows.Forms.Keys.Enter Then
            KeyF(EventArgs)
        End If
    End Sub
    Private Sub Check2_KeyPress(sender As Object, EventArgs As KeyPressEventArgs) Handles Check2.KeyPress
        On Error Resume Next
        If Asc(EventArgs.KeyChar) = System.Windows.Forms.Keys.Enter Then
            KeyF(EventArgs)
        End If
    End Sub
    Private Sub cmbSeriesName_Enter(eventSender As Object, eventArgs As EventArgs) Handles cmbSeriesName.Enter
        On Error Resume Next
        cmbSeriesName.SelectAll()
        cmbSeriesName.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub cmbSeriesName_KeyPress(eventSender As Object, eventArgs As KeyPressEventArgs) Handles cmbSeriesName.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) = System.Windows.Forms.Keys.Enter Then
            KeyF(eventArgs)
        End If
        ' The character is assigned back through Chr(Asc(...)), which leaves ordinary characters
        ' of the current code page unchanged.
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    Private Sub cmdAddlInfo_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdAddlInfo.Click
        On Error Resume Next
        ' lblOtherInfoType is set to "TOUT" before ShowDialog, so the dialog has it while it runs.
        ' Because ShowDialog blocks, the Text1.Focus call happens only after the dialog closes.
        pmsFrmOtherInfoTout = New ELDETRO.JK_FrmSaleOtherInfo
        cmdAddlInfo.TabStop = True
        pmsFrmOtherInfoTout.lblOtherInfoType.Text = "TOUT"
        pmsFrmOtherInfoTout.ShowDialog()
        pmsFrmOtherInfoTout.Text1.Focus()
    End Sub

    ''' <summary>
    ''' When batch-wise tax plans are on and no sale plan is in use (hidden or empty), the rate in
    ''' Text8 is recalculated on every text change. If txtCommon(2) no longer matches the new Text8,
    ''' its Tag is set to 1.
    ''' </summary>
    Private Sub Combo10_TextChanged(eventSender As Object, eventArgs As EventArgs) Handles Combo10.TextChanged
        On Error Resume Next
        If BatchWiseTaxPlan = True Then
            If txtSalePlan.Visible = False Or txtSalePlan.Text = "" Then
                Call SaleRateInclusiveRateSale(Combo10.Text, Text8, Val(TextPrd.AccessibleDescription), Text13, TextParty, Val(Text43.Text), Nothing, "", 0)
                If Val(txtCommon(2).Text) <> Val(Text8.Text) Then txtCommon(2).Tag = 1
            End If
        End If
    End Sub
    ''' <summary>
    ''' Reads the BASERATEONTAXCHANGE parameter. Mode 1 or 2 copies a positive Label300 rate into
    ''' Text8 before recalculating. Mode 1 leaves asDoNotClearScheme False and mode 2 sets it True.
    ''' Example: mode 2 with Label300 "55.5" gives Text8 55.5, the flag True, then a recalculation.
    ''' Other positive modes recalculate without touching Text8 or the flag. A missing, null or zero
    ''' value skips the recalculation and clears the flag.
    ''' </summary>
    Private Sub Combo10_SelectedIndexChanged(eventSender As Object, eventArgs As EventArgs) Handles Combo10.SelectedIndexChanged
        On Error Resume Next

        Dim mValue As String = String.Empty
        Dim mDataRows() As DataRow
        Dim mCount As Integer
        mDataRows = GetParameter2DataTable("fieldname1='BASERATEONTAXCHANGE'", False, 0, False)
        mCount = mDataRows.Length
        If mCount > 0 Then
            ' mCount first holds the number of rows found and from here on holds the parameter's
            ' mode.
            mCount = 0
            If IsDBNull(mDataRows(0)("FIELDVALUE1")) Then
            Else
                If CDbl(mDataRows(0)("FIELDVALUE1").ToString) > 0 Then
                    mCount = mDataRows(0)("FIELDVALUE1")
                End If
            End If
        End If
        If mCount > 0 Then
            If mCount = 1 Then

                If Val(Label300.Text) > 0 Then
                    asDoNotClearScheme = False
                    Text8.Text = Label300.Text
                Else
                    asDoNotClearScheme = False
                End If
            ElseIf mCount = 2 Then

                If Val(Label300.Text) > 0 Then
                    asDoNotClearScheme = True
                    Text8.Text = Label300.Text
                Else
                    asDoNotClearScheme = True
                End If
            End If

            ' The recalculation runs for any positive mode. The Tag update below follows the same
            ' rule as in Combo10_TextChanged.
            Call SaleRateInclusiveRateSale(Combo10.Text, Text8, Val(TextPrd.AccessibleDescription), Text13, TextParty, Val(Text43.Text), Nothing, "", 0)
            If Val(txtCommon(2).Text) <> Val(Text8.Text) Then txtCommon(2).Tag = 1
        Else
            asDoNotClearScheme = False
        End If
        mValue = Nothing
        mCount = Nothing
    End Sub
    Private Sub Combo10_Enter(eventSender As Object, eventArgs As EventArgs) Handles Combo10.Enter
        On Error Resume Next
        Dim sqlstr As String = String.Empty
        Dim sqlstr1 As String = String.Empty

        Dim i As Integer
        Dim cnt As Integer
        ' The list is dropped down before any refill, so the items appear as soon as they are
        ' loaded.
        Combo10.DroppedDown = True
        i = 0
        sqlstr = "select count(*) as p1 from taxplan where (orderby = 1  and applicablefor=1)"
        mytemp = Db.OpenRecordset(sqlstr, Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        cnt = mytemp.Fields("p1").Value
        ' The list is rebuilt only when the number of qualifying tax plans differs from the
        ' current item count, which avoids a reload on every entry.
        If Combo10.Items.Count = cnt Then
        Else
            Combo10.Items.Clear()
            sqlstr1 = "select taxname from taxplan where orderby = 1 and applicablefor=1"
            mytemp = Db.OpenRecordset(sqlstr1, Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            Do While mytemp.EOF = False
                Combo10.Items.Add(mytemp.Fields("taxname").Value)
                mytemp.MoveNext()
            Loop
        End If

        ' A name returned from master creation is matched case-insensitively against the list and
        ' selected if found. If it is not found, nothing is preselected.
        If NewTaxNameFromMasterCalling <> "" Then
            For i = 0 To Combo10.Items.Count - 1
                If Combo10.Items.Item(i).ToString.ToUpper = NewTaxNameFromMasterCalling.ToUpper Then
                    Combo10.Text = NewTaxNameFromMasterCalling
                    Combo10.SelectAll()
                    Call DropCombo(Combo10, 0)
                    Exit For
                End If
            Next
        Else
            Combo10.SelectAll()
            Call DropCombo(Combo10, 0)
        End If
        ' Both master-calling values are cleared so the preselection happens only on the first
        ' entry after a master is created.
        NewTaxNameFromMasterCalling = ""

        NewTaxNameCre = 0
        i = Nothing
        cnt = Nothing
        sqlstr = Nothing
        sqlstr1 = Nothing
    End Sub
    Private Sub Combo10_KeyDown(eventSender As Object, eventArgs As KeyEventArgs) Handles Combo10.KeyDown
        On Error Resume Next
        Dim objGeneral As clsPmsFormInformations
        ' And binds tighter than Or, so this reads as Ctrl+D or Shift+F11. Either combination
        ' opens the tax details for this form.
        If eventArgs.Control And eventArgs.KeyCode = Keys.D Or eventArgs.Shift And eventArgs.KeyCode = Keys.F11 Then
            objGeneral = New clsPmsFormInformations()
            objGeneral.pmsTaxDetails(Me)
        End If
        ' Every key, not only the shortcut above, is also passed to asCreateBatchTOUT with the
        ' shift state and key code.
        Call asCreateBatchTOUT((eventArgs.Shift = True), eventArgs.KeyCode, False)
    End Sub
    Private Sub Combo10_KeyPress(eventSender As Object, eventArgs As KeyPressEventArgs) Handles Combo10.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) = System.Windows.Forms.Keys.Enter Then
            KeyF(eventArgs)
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    Private Sub Combo10_Leave(eventSender As Object, eventArgs As EventArgs) Handles Combo10.Leave
        On Error Resume Next
        ' On Leave, the rate is recalculated unless a sale plan is active. Totals are then
        ' recalculated in either case and the dropdown is closed.
        If txtSalePlan.Visible = False Or txtSalePlan.Text = "" Then
            Call SaleRateInclusiveRateSale(Combo10.Text, Text8, Val(TextPrd.AccessibleDescription), Text13, TextParty, Val(Text43.Text), Nothing, "", 0)
        End If

        Call TransferOutCalTotal(Me)
        Combo10.DroppedDown = False
    End Sub
    Private Sub Combo10_Validating(eventSender As Object, eventArgs As System.ComponentModel.CancelEventArgs) Handles Combo10.Validating
        On Error Resume Next
        Dim mTaxPlanName As String = String.Empty
        Dim sqlstr As String = String.Empty

        ' An empty tax plan is allowed. Any other name must pass dmValidateTaxPlan as a sale plan,
        ' or focus stays in the combo through Cancel.
        mTaxPlanName = Combo10.Text.Trim
        If mTaxPlanName = "" Then Exit Sub
        Dim mType As taxplanType = taxplanType.sale
        If dmValidateTaxPlan(mType, mTaxPlanName) = False Then
            MsgBox("Invalid Entry")
            eventArgs.Cancel = True
        End If
        sqlstr = Nothing
        mTaxPlanName = Nothing
    End Sub
    Private Sub Combo13_SelectedIndexChanged(eventSender As Object, eventArgs As EventArgs) Handles Combo13.SelectedIndexChanged
        On Error Resume Next
        ' Command9 becomes enabled on any selection. Text75 and List33 are enabled only for the
        ' exact text "Price Diff.".
        Command9.Enabled = True
        If Combo13.Text = "Price Diff." Then
            Text75.Enabled = True
            List33.Enabled = True
        Else
            Text75.Enabled = False
            List33.Enabled = False
        End If
    End Sub
    Private Sub Combo13_Enter(eventSender As Object, eventArgs As EventArgs) Handles Combo13.Enter
        On Error Resume Next
        Call DropCombo(Combo13, 0)
    End Sub
    Private Sub Combo13_KeyDown(eventSender As Object, eventArgs As KeyEventArgs) Handles Combo13.KeyDown
        On Error Resume Next
        ' Ctrl+A or Shift+F9 jumps to List37 and selects its first entry, but only if the list has
        ' items.
        If eventArgs.Control And eventArgs.KeyCode = Keys.A Or eventArgs.Shift And eventArgs.KeyCode = Keys.F9 Then
            If List37.Items.Count > 0 Then
                List37.Focus()
                List37.SetSelected(0, True)
            End If
        End If
    End Sub
    Private Sub Combo13_KeyPress(eventSender As Object, eventArgs As KeyPressEventArgs) Handles Combo13.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) = System.Windows.Forms.Keys.Enter Then
            ' Pressing Enter with no reason chosen skips ahead to Text64 instead of going to KeyF.
            If Combo13.Text.Trim = "" Then
                Text64.Focus()
            Else
                KeyF(eventArgs)
            End If
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    Private Sub Combo13_Validating(eventSender As Object, eventArgs As System.ComponentModel.CancelEventArgs) Handles Combo13.Validating
        On Error Resume Next
        Dim mValue As String = String.Empty
        ' Only the four listed reasons or an empty value are accepted. The text is trimmed and the
        ' comparison ignores case.
        mValue = Combo13.Text.Trim.ToLower
        If mValue = "Breakage".ToLower Then
        ElseIf mValue = "Expired".ToLower Then
        ElseIf mValue = "Price Diff.".ToLower Then
        ElseIf mValue = "Sale Return".ToLower Then
        ElseIf mValue = "" Then
        Else
            MsgBox("Invalid Entry")
            eventArgs.Cancel = True
        End If
        mValue = Nothing
    End Sub
    Private Sub Combo14_Enter(eventSender As Object, eventArgs As EventArgs) Handles Combo14.Enter
        On Error Resume Next
        Dim i As Integer
        Dim cnt As Integer
        Dim sqlstr As String = String.Empty
        Dim sqlstr1 As String = String.Empty
        i = 0
        ' Uses the same count-then-refill logic as Combo10_Enter, with the same tax plan filter.
        ' After that it drops the list and selects the text in Text14.
        sqlstr = "select count(*) as p1 from taxplan where (orderby = 1  and applicablefor=1)"
        mytemp = Db.OpenRecordset(sqlstr, Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        cnt = mytemp.Fields("p1").Value
        If Combo14.Items.Count = cnt Then
        Else
            Combo14.Items.Clear()
            sqlstr1 = "select taxname from taxplan where orderby = 1 and applicablefor=1"
            mytemp = Db.OpenRecordset(sqlstr1, Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            Do While mytemp.EOF = False
                Combo14.Items.Add(mytemp.Fields("taxname").Value)
                mytemp.MoveNext()
            Loop
        End If
        Call DropCombo(Combo14, 0)
        Call TextSelect(Text14)
        i = Nothing
        cnt = Nothing
        sqlstr1 = Nothing
        sqlstr = Nothing
    End Sub
    Private Sub Combo14_KeyPress(eventSender As Object, eventArgs As KeyPressEventArgs) Handles Combo14.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) = System.Windows.Forms.Keys.Enter Then
            KeyF(eventArgs)
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    Private Sub Combo14_Leave(eventSender As Object, eventArgs As EventArgs) Handles Combo14.Leave
        On Error Resume Next
        ' Leaving the combo recalculates the return with ToutReturnCalAdd.
        Call ToutReturnCalAdd(Me, "")
    End Sub
    Private Sub Combo14_Validating(eventSender As Object, eventArgs As System.ComponentModel.CancelEventArgs) Handles Combo14.Validating
        On Error Resume Next
        Dim mvalue As String = String.Empty
        ' The index must be set before Seek. Seek uses the taxplan1 index to find an exact match
        ' on the trimmed name, and an empty value is allowed.
        Mytable70.Index = "taxplan1"
        mvalue = Combo14.Text.Trim
        If mvalue = "" Then
        Else
            Mytable70.Seek("=", mvalue)
            If Mytable70.NoMatch = True Then
                MsgBox("Invalid Entry")
                eventArgs.Cancel = True
            End If
        End If
        mvalue = Nothing
    End Sub
    Private Sub Combo15_Enter(eventSender As Object, eventArgs As EventArgs) Handles Combo15.Enter
        On Error Resume Next
        Dim i As Integer
        Dim cnt As Integer
        Dim sqlstr As String = String.Empty
        Dim sqlstr1 As String = String.Empty
        Dim sqlstr2 As String = String.Empty
        ' A godown already chosen is kept, so the list is loaded and the defaults are applied only
        ' while the combo is empty.
        If Combo15.Text.Trim <> "" Then
            Exit Sub
        End If

        i = 0
        sqlstr = "select count(*) as p1 from godown"
        mytemp = Db.OpenRecordset(sqlstr, Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        cnt = mytemp.Fields("p1").Value
        If Combo15.Items.Count = cnt Then
        Else
            Combo15.Items.Clear()
            ' When useToutFromShop is set, only godowns marked as shop are listed.
            If useToutFromShop = False Then
                sqlstr1 = "select godownname from godown order by godown.godownname"
                mytemp = Db.OpenRecordset(sqlstr1, Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            Else
                sqlstr2 = "Select godownname from godown where godown.shop=True order by godown.godownname"
                mytemp = Db.OpenRecordset(sqlstr2, Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            End If
            Do While mytemp.EOF = False
                Combo15.Items.Add(mytemp.Fields("godownname").Value)
                If mytemp.Fields("Shop").Value = True Then Combo15.Tag = mytemp.Fields("godownname").Value
                mytemp.MoveNext()
            Loop
        End If

        ' A godown just created from the master is matched case-insensitively and selected. The
        ' value is cleared afterwards so this happens only once.
        If NewGodownNameFromMasterCalling <> "" Then
            For i = 0 To Combo15.Items.Count - 1	'(newly added for godown at master calling )
                If Combo15.Items.Item(i).ToString.ToUpper = NewGodownNameFromMasterCalling.ToUpper Then
                    Combo15.Text = NewGodownNameFromMasterCalling
                    Combo15.SelectAll()
                    Call DropCombo(Combo15, 0)
                    Exit For
                End If
            Next
        Else
            Combo15.SelectAll()
            Call DropCombo(Combo15, 0)
        End If

        ' If still nothing is chosen, the first godown becomes the default.
        If Combo15.Text = "" And Combo15.Items.Count > 0 Then Combo15.SelectedIndex = 0
        Combo15.SelectAll()
        NewGodownNameFromMasterCalling = ""
        i = Nothing
        cnt = Nothing
        sqlstr = Nothing
        sqlstr1 = Nothing
        sqlstr2 = Nothing
    End Sub
    Private Sub Combo15_KeyDown(eventSender As Object, eventArgs As KeyEventArgs) Handles Combo15.KeyDown
        On Error Resume Next
        ' Keys are first passed to asCreateBatchTOUT. Insert then clicks Command20.
        Call asCreateBatchTOUT((eventArgs.Shift = True), eventArgs.KeyCode, False)
        If eventArgs.KeyCode = Keys.Insert Then Command20.PerformClick()
    End Sub
    Private Sub Combo15_KeyPress(eventSender As Object, eventArgs As KeyPressEventArgs) Handles Combo15.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) = System.Windows.Forms.Keys.Enter Then
            KeyF(eventArgs)
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    Private Sub Combo15_Validating(eventSender As Object, eventArgs As System.ComponentModel.CancelEventArgs) Handles Combo15.Validating
        On Error Resume Next
        Dim cancel As Boolean
        ' GodownValidTrue returning True means the name is rejected. The message is shown and
        ' focus is held in the combo.
        cancel = GodownValidTrue(Combo15)
        If cancel Then
            MsgBox("Invalid Godown Name")
            eventArgs.Cancel = True
        End If
        cancel = False
    End Sub
    Private Sub Combo16_Enter(eventSender As Object, eventArgs As EventArgs) Handles Combo16.Enter
        On Error Resume Next
        Dim i As Integer
        Dim cnt As Integer
        Dim mStr As String = String.Empty
        Dim mStr1 As String = String.Empty
        Dim mqry As String = String.Empty
        Dim mqry1 As String = String.Empty

        i = 0
        ' The count query and the list query use the same shop filter, so the comparison between
        ' the count and the item count lines up with what would be loaded.
        If useToutFromShop = False Then
            mStr = "select count(*) as p1 from godown"
            mytemp = Db.OpenRecordset(mStr, Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        Else
            mStr1 = "select count(*) as p1 from godown where shop=true"
            mytemp = Db.OpenRecordset(mStr1, Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        End If

        cnt = mytemp.Fields("p1").Value
        If Combo16.Items.Count = cnt Then
        Else
            Combo16.Items.Clear()
            If useToutFromShop = False Then
                mqry = "select godownname from godown  order by godownname"
                mytemp = Db.OpenRecordset(mqry, Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            Else
                mqry1 = "select godownname from godown where shop=true order by godownname"
                mytemp = Db.OpenRecordset(mqry1, Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            End If
            Do While mytemp.EOF = False
                Combo16.Items.Add(mytemp.Fields("godownname").Value)
                mytemp.MoveNext()
            Loop
        End If
        ' The list drops down on every entry, whether or not it was reloaded.
        Call DropCombo(Combo16, 0)
        i = Nothing
        cnt = Nothing
        mStr = Nothing
        mStr1 = Nothing
        mqry = Nothing
        mqry1 = Nothing
    End Sub
    Private Sub Combo16_KeyPress(eventSender As Object, eventArgs As KeyPressEventArgs) Handles Combo16.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) = System.Windows.Forms.Keys.Enter Then
            KeyF(eventArgs)
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
End Class
