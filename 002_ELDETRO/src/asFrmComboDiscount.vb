Partial Friend Class asFrmComboDiscount
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Passed with P_ProdForm to the primary product calls of Sk_ProdSelectionWindowUnv_Optional on
    ''' Load, double-click and Enter. It is reset to 0 in Load before the first of those calls.
    ''' </summary>
    Dim P_PrdCount As Integer            '// Master File Count
    ''' <summary>
    ''' Passed with P_SProdForm to the secondary product calls made in Load and on double-click, and
    ''' reset to 0 in Load.
    ''' </summary>
    Dim P_SPrdCount As Integer            '// Master File Count
    ''' <summary>
    ''' One instance, created with the form, is handed to every primary product selection call, so
    ''' each call reuses the same object.
    ''' </summary>
    Dim P_ProdForm As SK_FrmProdSelectionUnv = New SK_FrmProdSelectionUnv
    ''' <summary>
    ''' A separate instance for the secondary product box, so the primary and secondary selections
    ''' never share one object.
    ''' </summary>
    Dim P_SProdForm As SK_FrmProdSelectionUnv = New SK_FrmProdSelectionUnv
    ''' <summary>
    ''' Stays True only until the first Load, so ResizeSelectionFormjk runs once even if Load is
    ''' raised again.
    ''' </summary>
    Dim AllowResize As Boolean = True
    ''' <summary>
    ''' Saving is allowed only when asCalItems has counted at least one row with a primary product
    ''' name. For example, a plan whose rows all hold only a secondary product leaves
    ''' lblPrimaryItemCount at "0" and cannot be saved.
    ''' </summary>
    Private Sub btnAccept_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnAccept.Click
        '**************************************************************
        '* RIGHT OF ACCEPT/UPDATE THE RECORD                          *
        '**************************************************************
        On Error Resume Next
        Dim X As String = String.Empty 'To Displya Msg
        ' Val returns 0 for both "" and "0", so a label that was never filled also blocks the
        ' save.
        If Val(lblPrimaryItemCount.Text) = 0 Then
            MessageBox.Show("Can not Accept, Please add at least one Item.")
            Return
        End If
        ' Replace strips the access-key marker, so the caption "&Accept" gives "Are you sure to
        ' Accept?" and "&Modify" gives "Are you sure to Modify?".
        X = "Are you sure to " & Replace(btnAccept.Text, "&", "") & "?"
        ' With YesNo buttons the only answers are Yes and No. No leaves the form and the database
        ' untouched.
        If MsgBox(X, CType(MsgBoxStyle.Question + MsgBoxStyle.YesNo, MsgBoxStyle), "Confirm") = MsgBoxResult.No Then
            Exit Sub
        End If
        '
        asSaveUpdateData()
        X = vbNullString
    End Sub

    ''' <summary>
    ''' The checks run in a fixed order, and the first failure moves focus to the box concerned and
    ''' stops. The order is: secondary name needs a quantity, a secondary quantity needs a resolved
    ''' code, at least one product is required, then each named product needs a quantity, and last
    ''' neither product may already be in dg.
    ''' </summary>
    Private Sub btnOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnOK.Click
        On Error Resume Next

        ' Val reads only leading digits, so "SOAP" gives 0 and "5 STAR" gives 5. This test
        ' therefore fires only for names that begin with a number; the check on the trimmed text
        ' further down covers every other name.
        If Val(txtSecondaryProduct.Text) > 0 Then
            If Val(txtSQty.Text) = 0 Then
                MsgBox("Secondary (Free) Product quantity is required!")
                txtSQty.Focus()
                Return
            End If
        End If
        ' A secondary code of 0 means no product is resolved, because
        ' txtSecondaryProduct_TextChanged writes "0" when the name is cleared. For example,
        ' quantity 2 with a blank secondary name stops here.
        If Val(txtSQty.Text) > 0 Then
            If Val(txtSecondaryProductCode.Text) = 0 Then
                MsgBox("Please select Secondary (Free) Product properly!")
                txtSecondaryProduct.Focus()
                Return
            End If
        End If
        ' Rejects a row only when both names are blank, so a row may carry just a primary or just
        ' a secondary product.
        If txtPrimaryProduct.Text.Trim = "" And txtSecondaryProduct.Text.Trim = "" Then
            MsgBox("Any of Primary or Seconday Product is required!", MsgBoxStyle.Information)
            txtPrimaryProduct.Focus()
            Return
        End If

        ' Tests the trimmed text, so a name made only of spaces counts as blank and needs no
        ' quantity.
        If txtPrimaryProduct.Text.Trim <> "" Then
            If Val(txtPQty.Text) = 0 Then
                MsgBox("Primary Product quantity is required!")
                txtPQty.Focus()
                Return
            End If
        End If

        If txtSecondaryProduct.Text.Trim <> "" Then
            If Val(txtSQty.Text) = 0 Then
                MsgBox("Secondary (Free) Product quantity is required!")
                txtSQty.Focus()
                Return
            End If
        End If

        ' res is True when no duplicate exists. Index 1 selects the primary column and 2 the
        ' secondary column inside asCheckDuplicateItemINGrid.
        Dim res As Boolean = True
        Dim Index As Int16 = 1
        'Code to check and prevent duplicate primary item entry in grid 
        res = asCheckDuplicateItemINGrid(Index)

        ' False means the name typed in txtPrimaryProduct already appears in column 0 of some data
        ' row.
        If Not res Then
            MsgBox("Duplicate Primary product is not allowed!")
            txtPrimaryProduct.Focus()
            Return
        End If

        'Code to check and prevent duplicate secondary item entry in grid
        res = True
        ' Index is passed ByRef, so it is set again before the second check.
        Index = 2
        res = asCheckDuplicateItemINGrid(Index)

        If Not res Then
            MsgBox("Duplicate Secondary (Free) product is not allowed!")
            txtSecondaryProduct.Focus()
            Return
        End If

        'Code to add primary and secondary items in grid
        asAddDataInGridONClick()
        ' Focus returns to the primary box ready for the next row, because asAddDataInGridONClick
        ' has already cleared all six boxes.
        txtPrimaryProduct.Focus()
        res = False
    End Sub

    ''' <summary>
    ''' The prompt is built from the button caption with its first character removed by Mid(…, 2). A
    ''' caption like "&amp;Close" gives four spaces, "Close !!! ", a carriage return and "Close This
    ''' Window.". OK closes the form; Cancel does nothing.
    ''' </summary>
    Private Sub btnReject_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnReject.Click
        '**************************************************************
        '* RIGHT OF CLOSE FORM                                        *
        '**************************************************************
        On Error Resume Next
        Dim Msg As MsgBoxResult
        Dim Resp As String = String.Empty
        Dim Resp1 As String = String.Empty
        Dim Style1 As MsgBoxStyle
        '
        Style1 = MsgBoxStyle.OkCancel Or MsgBoxStyle.Question
        Resp1 = btnReject.Text.Trim
        Resp = Space(4) & Mid(Resp1, 2, Len(Resp1)) & " !!! " & Chr(13) & "Close This Window."
        Msg = MsgBox(Resp, Style1)
        '
        If Msg = MsgBoxResult.Ok Then
            ' Turning AutoValidate off before Close stops the Validating handlers of the party and
            ' product boxes from cancelling the close while a box holds a name that does not
            ' resolve.
            Me.AutoValidate = Windows.Forms.AutoValidate.Disable
            Me.Close()
            '
            Msg = 0
            Resp = vbNullString
            Resp1 = vbNullString
            Style1 = 0
        End If
    End Sub

    Private Sub cbActive_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cbActive.KeyPress
        '*************************
        'function-check function key focus
        '***************************************
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)

    End Sub

    ''' <summary>
    ''' Moves the clicked row back into the entry boxes and removes it from dg, so editing a row
    ''' means changing the boxes and pressing OK to append it again. Row 0 is the heading row
    ''' (FixedRows = 1) and is ignored.
    ''' </summary>
    Private Sub dg_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles dg.DblClick
        '**************************************************************
        '* EDITIONG THE DATA OF GRID                                  *
        '**************************************************************
        On Error Resume Next
        Dim CurrentRow As Integer
        Dim RowCount As Integer
        '
        CurrentRow = dg.Row
        '
        If CurrentRow = 0 Then
            Exit Sub
        End If
        '
        txtPrimaryProduct.Text = dg.TextMatrix(CurrentRow, 0)
        txtPrimaryProductCode.Text = dg.TextMatrix(CurrentRow, 4)
        txtPQty.Text = dg.TextMatrix(CurrentRow, 1)
        txtSecondaryProduct.Text = dg.TextMatrix(CurrentRow, 2)
        txtSecondaryProductCode.Text = dg.TextMatrix(CurrentRow, 5)
        txtSQty.Text = dg.TextMatrix(CurrentRow, 3)
        '
        dg.TextMatrix(CurrentRow, 0) = ""
        dg.TextMatrix(CurrentRow, 1) = ""
        dg.TextMatrix(CurrentRow, 2) = ""
        dg.TextMatrix(CurrentRow, 3) = ""
        dg.TextMatrix(CurrentRow, 4) = ""
        dg.TextMatrix(CurrentRow, 5) = ""
        ' Copies each later row up by one, with CurrentRow serving as the destination. Example:
        ' with Rows = 5 and row 2 double-clicked, row 3 goes to 2 and row 4 to 3, and the repeated
        ' last row is then dropped.
        For RowCount = (CurrentRow + 1) To (dg.Rows - 1)
            dg.TextMatrix(CurrentRow, 0) = dg.TextMatrix(RowCount, 0)
            dg.TextMatrix(CurrentRow, 1) = dg.TextMatrix(RowCount, 1)
            dg.TextMatrix(CurrentRow, 2) = dg.TextMatrix(RowCount, 2)
            dg.TextMatrix(CurrentRow, 3) = dg.TextMatrix(RowCount, 3)
            dg.TextMatrix(CurrentRow, 4) = dg.TextMatrix(RowCount, 4)
            dg.TextMatrix(CurrentRow, 5) = dg.TextMatrix(RowCount, 5)
            CurrentRow = CurrentRow + 1
        Next RowCount
        ' Removes the now-duplicated bottom row, keeping the count of data rows equal to dg.Rows −
        ' 1.
        dg.Rows = dg.Rows - 1
        '
        asCalItems()
        '
        CurrentRow = 0
        RowCount = 0
    End Sub

    ''' <summary>
    ''' Order matters here: sizing runs once, the selection hooks are registered for both product
    ''' boxes, a new plan number is written (which reads that plan), and then dg's headings are
    ''' rebuilt.
    ''' </summary>
    Private Sub asFrmComboDiscount_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        If AllowResize = True Then
            Sk_Mod_Req_Globalfunction.ResizeSelectionFormjk(Me, False, 0, 0)
            AllowResize = False
        End If
        ' Both counters are zeroed before they are passed to the selection calls below.
        P_PrdCount = 0
        P_SPrdCount = 0
        ' Passes the primary name box, its code box, the shared connection and txtPQty as the box
        ' that follows the name.
        Sk_ModSelection.Sk_ProdSelectionWindowUnv_Optional(P_ProdForm, txtPrimaryProduct, txtPrimaryProductCode, pms.G_Con, txtPQty, 0, 1, Nothing, P_PrdCount, Nothing, "", 0, "", "", "")
        Sk_ModSelection.Sk_ProdSelectionWindowUnv_Optional(P_SProdForm, txtSecondaryProduct, txtSecondaryProductCode, pms.G_Con, txtSQty, 0, 1, Nothing, P_SPrdCount, Nothing, "", 0, "", "", "")
        ' Setting Text raises TextChanged whenever the value differs, which runs the reservation
        ' and asReadData for this number before the heading rebuild below.
        txtPlanNo.Text = CStr(Sk_Mod_Req_Globalfunction.SK_NewMultiIntSNo("plancode", "combodiscount", pms.G_Con, Nothing, ""))
        '
        Sk_GetPartyProdRateDetailGrid()
        ' With CausesValidation off, focusing or clicking Reject does not trigger Validating on
        ' the box being left, so the user can close while a party or product name is unresolved.
        btnReject.CausesValidation = False
    End Sub
    ''' <summary>
    ''' The seven day names are handed over as one comma-separated string, with txtPrimaryProduct
    ''' passed as the box that follows.
    ''' </summary>
    Private Sub txtDay_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtDay.DoubleClick
        On Error Resume Next
        Dim dayNam As String = String.Empty
        dayNam = "SUNDAY,MONDAY,TUESDAY,WEDNESDAY,THURSDAY,FRIDAY,SATURDAY"
        Sk_ModSelection.Sk_SelectionwindowTx(txtDay, dayNam, "DAY'S LIST", txtPrimaryProduct)

        dayNam = Nothing

    End Sub

    Private Sub txtDay_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtDay.KeyPress
        On Error Resume Next
        Dim dayNam As String = String.Empty
        ' Enter with text already in the box shows the day list again; Enter on an empty box goes
        ' to KeyF instead. Key 13 is the carriage return.
        If Asc(eventArgs.KeyChar) = 13 Then
            If txtDay.Text <> "" Then
                dayNam = "SUNDAY,MONDAY,TUESDAY,WEDNESDAY,THURSDAY,FRIDAY,SATURDAY"
                Sk_ModSelection.Sk_SelectionwindowTx(txtDay, dayNam, "DAY'S LIST", txtPrimaryProduct)
            Else
                DateFormatDll.Module1.KeyF(eventArgs)
            End If
        End If
        dayNam = Nothing
    End Sub

    Private Sub txtFromDate_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtFromDate.KeyPress
        '*************************
        'function-check function key focus
        '***************************************
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub

    ''' <summary>
    ''' Cancel is read and written back unchanged, so the from-date box never holds focus on its own
    ''' account.
    ''' </summary>
    Private Sub txtFromDate_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtFromDate.Validating
        '*************************
        'function-date valiadte 
        '****************************************
        On Error Resume Next
        Dim Cancel As Boolean = eventArgs.Cancel
        eventArgs.Cancel = Cancel
    End Sub

    Private Sub txtFromTime_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtFromTime.KeyPress
        '*************************
        'function-check function key focus
        '***************************************
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
    ''' <summary>
    ''' A blank party name resets the code to "0", so the save writes partycode 0 through Val.
    ''' </summary>
    Private Sub txtPartyName_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtPartyName.TextChanged
        '**************************************************************
        '* Clear Party Code                                           *
        '**************************************************************
        On Error Resume Next
        If txtPartyName.Text.Trim = "" Then
            txtPartyCode.Text = "0"
        End If

    End Sub
    ''' <summary>
    ''' Shows the party list, then calls SK_Strvalidate so the outcome of the selection is checked
    ''' against Party's Pcode and Pname.
    ''' </summary>
    Private Sub txtPartyName_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtPartyName.DoubleClick
        '*************************
        'function=double click window list party
        '***************************************
        On Error Resume Next
        Dim Cmd As String = String.Empty
        Dim Hd As String = String.Empty
        Dim Wt As String = String.Empty
        Dim Ali As String = String.Empty
        Dim GrCmd As String = String.Empty
        '
        Hd = "P.CODE,PARTY NAME,ADDRESS1,ADDRESS2,CITY,STATE,GROUP UNDER"
        Wt = "1000,3000,3000,3000,2000,2000,2000"
        Ali = "1,1,1,1,1,1,1"
        ' Cmd lists only parties with accounttype 1. GrCmd is the same query without that filter,
        ' and both are handed to the selection window.
        Cmd = "SELECT party.pcode, party.pname, party.address1, party.address2, party.city, party.state, groupaccount.groupname FROM party LEFT JOIN groupaccount ON party.accounttype = groupaccount.groupaccno Where Party.Accounttype=1 Order By party.pname"
        GrCmd = "SELECT party.pcode, party.pname, party.address1, party.address2, party.city, party.state, groupaccount.groupname FROM party LEFT JOIN groupaccount ON party.accounttype = groupaccount.groupaccno Order By party.pname"


        Sk_ModSelection.Sk_MultiColSelectionWindow(txtPartyName, Cmd, pms.G_Con, txtDay, Hd, Wt, Ali, 1, 0, Nothing, "PARTY SELECTION WINDOW", 0, 0, GrCmd, 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
        ' The Boolean result of SK_Strvalidate is ignored here; the Validating and KeyDown
        ' handlers use the same call to decide whether the name is accepted.
        Sk_Mod_Req_Globalfunction.SK_Strvalidate(txtPartyName, txtPartyCode, "Pcode", "Pname", "Party", pms.G_Con, "")
        Hd = vbNullString
        Cmd = vbNullString
        Wt = vbNullString
        Ali = vbNullString
        GrCmd = vbNullString

    End Sub

    ''' <summary>
    ''' A party name left in pms.NewPartyNameRplInOutFromMasterCalling is copied in and the field is
    ''' then cleared, so it is applied once only.
    ''' </summary>
    Private Sub txtPartyName_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtPartyName.Enter
        '*************************
        'function=() text selection 
        '***************************************
        On Error Resume Next
        DateFormatDll.Module1.TextSelect(txtPartyName)
        If pms.NewPartyNameRplInOutFromMasterCalling <> "" Then
            txtPartyName.Text = pms.NewPartyNameRplInOutFromMasterCalling
        End If
        pms.NewPartyNameRplInOutFromMasterCalling = ""
    End Sub
    ''' <summary>
    ''' Ctrl+A or F9 jumps to dg's first data cell and Escape goes to dg or Command4, but only when
    ''' SK_Strvalidate accepts the party name.
    ''' </summary>
    Private Sub txtPartyName_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtPartyName.KeyDown
        '*************************
        'function=function key preesd
        '***************************************
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
        ' And binds tighter than Or, so this reads (Ctrl and A) or F9; F9 with any modifier
        ' matches.
        If eventArgs.Control And eventArgs.KeyCode = Keys.A Or eventArgs.KeyCode = Keys.F9 Then
            If Sk_Mod_Req_Globalfunction.SK_Strvalidate(txtPartyName, txtPartyCode, "Pcode", "Pname", "Party", pms.G_Con, "") = True Then
                dg.Focus()
                dg.Row = 1
                dg.Col = 0
                ' The yellow highlight marks the current cell; dg_LostFocus paints it white again.
                dg.CellBackColor = Color.Yellow
            End If
        End If
        If eventArgs.KeyCode = Keys.Escape Then
            If Sk_Mod_Req_Globalfunction.SK_Strvalidate(txtPartyName, txtPartyCode, "Pcode", "Pname", "Party", pms.G_Con, "") = True Then
                ' Rows > 1 means at least one data row exists below the heading; with none, focus
                ' goes to Command4.
                If dg.Rows > 1 Then
                    dg.Focus()
                    dg.Row = 1
                    dg.Col = 0
                    dg.CellBackColor = Color.Yellow
                Else
                    Command4.Focus()
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Lower-case a–z (codes 97–122) are upper-cased. Enter shows the party list when the name is
    ''' blank or does not validate; otherwise the key goes to KeyF.
    ''' </summary>
    Private Sub txtPartyName_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtPartyName.KeyPress
        '*************************
        'function=enter key opens party list
        '***************************************
        On Error Resume Next
        Dim Cmd As String = String.Empty
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            'a-z, all small
            eventArgs.KeyChar = Chr(Asc((UCase(eventArgs.KeyChar))))
        End If
        Dim Hd As String = String.Empty
        Dim Wt As String = String.Empty
        Dim Ali As String = String.Empty
        Dim GrCmd As String = String.Empty
        If Asc(eventArgs.KeyChar) = 13 Then
            ' VB's Or does not short-circuit, so SK_Strvalidate runs even when the box is blank,
            ' and III then forces the list to open.
            Dim III As Boolean = txtPartyName.Text.Trim = ""
            If Not Sk_Mod_Req_Globalfunction.SK_Strvalidate(txtPartyName, txtPartyCode, "Pcode", "Pname", "Party", pms.G_Con, "") Or III Then
                Hd = "P.CODE,PARTY NAME,ADDRESS1,ADDRESS2,CITY,STATE,GROUP UNDER"
                Wt = "1000,3000,3000,3000,2000,2000,2000"
                Ali = "1,1,1,1,1,1,1"
                Cmd = "SELECT party.pcode, party.pname, party.address1, party.address2, party.city, party.state, groupaccount.groupname FROM party LEFT JOIN groupaccount ON party.accounttype = groupaccount.groupaccno Where Party.Accounttype=1 Order By party.pname"
                GrCmd = "SELECT party.pcode, party.pname, party.address1, party.address2, party.city, party.state, groupaccount.groupname FROM party LEFT JOIN groupaccount ON party.accounttype = groupaccount.groupaccno Order By party.pname"
                Sk_ModSelection.Sk_MultiColSelectionWindow(txtPartyName, Cmd, pms.G_Con, txtDay, Hd, Wt, Ali, 1, 0, Nothing, "PARTY SELECTION WINDOW", 0, 0, GrCmd, 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
                Sk_Mod_Req_Globalfunction.SK_Strvalidate(txtPartyName, txtPartyCode, "Pcode", "Pname", "Party", pms.G_Con, "")
            Else
                DateFormatDll.Module1.KeyF(eventArgs)

            End If
        End If
        Hd = vbNullString
        Cmd = vbNullString
        Wt = vbNullString
        Ali = vbNullString
        GrCmd = vbNullString

    End Sub
    ''' <summary>
    ''' Setting Cancel keeps focus in the box until the name validates. Reject and closing the form
    ''' bypass this through CausesValidation and AutoValidate.
    ''' </summary>
    Private Sub txtPartyName_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtPartyName.Validating
        '*************************
        'function=validate party
        '***************************************
        On Error Resume Next
        Dim Cancel As Boolean = eventArgs.Cancel
        '
        If Not Sk_Mod_Req_Globalfunction.SK_Strvalidate(txtPartyName, txtPartyCode, "Pcode", "Pname", "Party", pms.G_Con, "") Then
            Cancel = True
        End If
        '
        eventArgs.Cancel = Cancel
    End Sub

    Private Sub txtPlanName_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtPlanName.Enter
        '**************************************************************
        '* Function      - Handle Enter Button
        '**************************************************************
        On Error Resume Next
        DateFormatDll.Module1.TextSelect(txtPlanName)
    End Sub

    ''' <summary>
    ''' Upper-cases a–z before passing the key to KeyF, so plan names are stored in capitals.
    ''' </summary>
    Private Sub txtPlanName_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtPlanName.KeyPress
        '**************************************************************
        '* Function      - TO Convert Char into Captial.
        '**************************************************************
        On Error Resume Next

        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            'a-z, all small
            eventArgs.KeyChar = UCase(eventArgs.KeyChar)
        End If
        DateFormatDll.Module1.KeyF(eventArgs)

    End Sub
    ''' <summary>
    ''' Runs on every change, including each typed digit, and is also called directly after an
    ''' insert. It passes the plan number and txtPnoTemp to SK_CheckMultiStrSnoDAO, then passes the
    ''' number with this window's handle as text to SK_SavemultiStrSnoDAO, both through pms.Db
    ''' rather than pms.G_Con, and then reloads the plan.
    ''' </summary>
    Public Sub txtPlanNo_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtPlanNo.TextChanged
        '**************************************************************
        '* Function      - Read All Record.
        '**************************************************************
        On Error Resume Next

        Sk_ModGlobalForDAO.SK_CheckMultiStrSnoDAO(txtPlanNo, txtPnoTemp, "plancode", "", "combodiscount", pms.Db, "")
        Sk_ModGlobalForDAO.SK_SavemultiStrSnoDAO(txtPlanNo, "plancode", "combodiscount", pms.Db, CStr(Me.Handle.ToInt32))

        ' asClearObj(1) inside asReadData sets the caption to "&Accept". It becomes "&Modify" only
        ' if a header row exists for this number, so typing an unused number leaves the form ready
        ' for an insert.
        asReadData()


    End Sub
    ''' <summary>
    ''' Escape goes to dg when its current row is a data row, and to the primary product box
    ''' otherwise. F2 shows every plan; the chosen number lands in txtPlanNo, whose TextChanged
    ''' handler then loads that plan.
    ''' </summary>
    Private Sub txtPlanNo_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtPlanNo.KeyDown
        '**************************************************************
        '* Function      - Handle Funciton Key Board Button.
        '**************************************************************
        On Error Resume Next
        Dim SSQL As String = String.Empty 'Save Command
        Dim Headres As String = String.Empty 'Save Headers Name
        Dim HdWt As String = String.Empty 'Save Column Width
        Dim Align As String = String.Empty 'Save Alignment
        Dim ReturnValue As String = String.Empty


        If eventArgs.KeyCode = Keys.Escape Then
            If dg.Row > 0 Then

                dg.Focus()
            Else
                txtPrimaryProduct.Focus()
            End If
        End If


        'FOR SHOW PREVIOUS 
        If eventArgs.KeyCode = Keys.F2 Then
            ' Eight headings, widths and alignments match the eight columns of SSQL in order.
            Headres = "PLAN NO,PLAN NAME,PARTY NAME,FROM DT,TO DT,FROM TM,TO TM,ACTIVE"
            HdWt = "1000,2500,2000,1000,1000,1000,1000,900"
            Align = "1,1,1,1,1,1,1,1"
            ' iif maps isactive 0 to NO and any other value to YES. Dates and times are formatted
            ' in the query only for display in the list.
            SSQL = "SELECT a.plancode,a.planname,b.pname, FORMAT(a.fromdate,'dd/MM/yy') as fdt, format(a.todate,'dd/MM/yy') as Tdt,format(a.fromtime,'HH:MM AM/PM') as fTM,FORMAT(a.totime,'HH:MM AM/PM') as TTM, iif(a.isactive =0,'NO','YES') AS ACT from combodiscount a left join party b on a.partycode = b.pcode order by a.plancode"
            ReturnValue = CStr(Sk_ModSelection.Sk_MultiColSelectionWindow(txtPlanNo, SSQL, pms.G_Con, txtPlanName, Headres, HdWt, Align, 0, 0, Nothing, "PLAN LIST", 1, 1, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", ""))

            SSQL = vbNullString 'Save Command
            Headres = vbNullString 'Save Headers Name
            Align = vbNullString 'Save Alignment
            HdWt = vbNullString 'Save Column Width
            ReturnValue = vbNullString
        End If

        'FOR NEW RECORD
        If eventArgs.KeyCode = Keys.Insert Then

        End If

    End Sub
    Private Sub txtPlanNo_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtPlanNo.KeyPress
        '*************************
        'function-check function key focus
        '***************************************
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)

    End Sub
    ''' <summary>
    ''' Every key release, digits included, is passed to SK_PrevMultiIntSno as an Int16 together
    ''' with the plancode and planname columns of combodiscount.
    ''' </summary>
    Private Sub txtPlanNo_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtPlanNo.KeyUp
        '**************************************************************
        '* Function       - Read Data on key up or down
        '**************************************************************
        On Error Resume Next
        Sk_Mod_Req_Globalfunction.SK_PrevMultiIntSno(CType(eventArgs.KeyCode, Int16), txtPlanNo, "plancode", "planname", "combodiscount", pms.G_Con, DateTime.MinValue, "", 0)

    End Sub
    Private Sub txtPQty_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtPQty.Enter
        '*************************
        'function=txt select
        '***************************************
        On Error Resume Next
        DateFormatDll.Module1.TextSelect(txtPQty)
    End Sub

    Private Sub txtPQty_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtPQty.KeyPress
        '*************************
        'function=function key press
        '***************************************
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)

    End Sub
    ''' <summary>
    ''' Clearing the name resets the code to "0", which is what btnOK and the save read through Val
    ''' when no product is chosen.
    ''' </summary>
    Private Sub txtPrimaryProduct_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtPrimaryProduct.TextChanged
        '**************************************************************
        '* PRIMARY PRODUCT                                            *
        '**************************************************************
        On Error Resume Next
        If txtPrimaryProduct.Text.Trim = "" Then
            txtPrimaryProductCode.Text = "0"
        End If

    End Sub
    ''' <summary>
    ''' Uses the same form instance, counter and next box (txtPQty) as the Load registration.
    ''' </summary>
    Private Sub txtPrimaryProduct_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtPrimaryProduct.DoubleClick
        On Error Resume Next
        Sk_ModSelection.Sk_ProdSelectionWindowUnv_Optional(P_ProdForm, txtPrimaryProduct, txtPrimaryProductCode, pms.G_Con, txtPQty, 0, 1, Nothing, P_PrdCount, Nothing, "", 0, "", "", "")

    End Sub
    ''' <summary>
    ''' pms.NewProductNameFromMasterCalling is shared with the secondary box. Whichever product box
    ''' gains focus first takes the value and clears it. Command8 and Command2 set pms.globalPrdCtr
    ''' before opening product entry.
    ''' </summary>
    Private Sub txtPrimaryProduct_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtPrimaryProduct.Enter
        '**************************************************************
        '* When Enter in field
        '* all text should be select
        '**************************************************************
        '
        On Error Resume Next
        DateFormatDll.Module1.TextSelect(txtPrimaryProduct)
        If pms.NewProductNameFromMasterCalling <> "" Then
            txtPrimaryProduct.Text = pms.NewProductNameFromMasterCalling
        End If
        pms.NewProductNameFromMasterCalling = ""
    End Sub
    Private Sub txtPrimaryProduct_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtPrimaryProduct.KeyDown
        '*************************
        'function=function key press
        '***************************************
        On Error Resume Next
        ' When plan name or party is filled in, Escape goes to btnAccept instead.
        If eventArgs.KeyCode = Keys.Escape Then 'If Esc key is pressed then focus move to the btnReject
            If txtPlanName.Text.Trim = "" And txtPartyName.Text.Trim = "" Then
                btnReject.Focus()
            Else
                btnAccept.Focus()
            End If

        End If
        DateFormatDll.Module1.Keyb(eventArgs)
        ' Same precedence as the party box: (Ctrl and A) or F9. The jump to dg happens only if
        ' SK_StrvalidateProd accepts the name against Product's Pno1 and pname.
        If eventArgs.Control And eventArgs.KeyCode = Keys.A Or eventArgs.KeyCode = Keys.F9 Then
            If Sk_Mod_Req_Globalfunction.SK_StrvalidateProd(txtPrimaryProduct, txtPrimaryProductCode, "Pno1", "pname", "Product", pms.G_Con, "PNo") = True Then
                dg.Row = 1
                dg.Col = 0
                dg.Focus()
                dg.CellBackColor = Color.Yellow
            End If
        End If
    End Sub
    Private Sub txtPrimaryProduct_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtPrimaryProduct.KeyPress
        '*************************
        'function=function key press
        '***************************************
        On Error Resume Next
        'all text should be captials
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            'a-z, all small
            eventArgs.KeyChar = UCase(eventArgs.KeyChar)
        End If

        If Asc(eventArgs.KeyChar) = 13 Then
            Dim III As Boolean = txtPrimaryProduct.Text.Trim = ""
            ' The Or does not short-circuit, so the name is checked even when blank. A blank or
            ' unmatched name opens the product selection; a matched one passes Enter on to KeyF.
            If Not Sk_Mod_Req_Globalfunction.SK_StrvalidateProd(txtPrimaryProduct, txtPrimaryProductCode, "Pno1", "pname", "Product", pms.G_Con, "PNo") Or III Then
                Sk_ModSelection.Sk_ProdSelectionWindowUnv_Optional(P_ProdForm, txtPrimaryProduct, txtPrimaryProductCode, pms.G_Con, txtPQty, 0, 1, Nothing, P_PrdCount, Nothing, "", 0, "", "", "")
            Else
                DateFormatDll.Module1.KeyF(eventArgs)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Keeps focus in the primary box while SK_StrvalidateProd returns False for its contents.
    ''' </summary>
    Private Sub txtPrimaryProduct_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtPrimaryProduct.Validating
        On Error Resume Next
        Dim Cancel As Boolean = eventArgs.Cancel

        If Sk_Mod_Req_Globalfunction.SK_StrvalidateProd(txtPrimaryProduct, txtPrimaryProductCode, "Pno1", "pname", "Product", pms.G_Con, "PNo") = False Then
            Cancel = True
        End If

        eventArgs.Cancel = Cancel

    End Sub
    ''' <summary>
    ''' Writing "0" here is what lets btnOK detect a quantity entered without a secondary product.
    ''' </summary>
    Private Sub txtSecondaryProduct_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtSecondaryProduct.TextChanged
        '**************************************************************
        '* Handle Code and Name When Typing in txtname and Making Zero*
        '**************************************************************
        On Error Resume Next
        If txtSecondaryProduct.Text.Trim = "" Then
            txtSecondaryProductCode.Text = "0"
        End If

    End Sub
    ''' <summary>
    ''' Passes the secondary instance, its counter and txtSQty as the box that follows the name.
    ''' </summary>
    Private Sub txtSECONDARYProduct_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtSecondaryProduct.DoubleClick
        On Error Resume Next
        Sk_ModSelection.Sk_ProdSelectionWindowUnv_Optional(P_SProdForm, txtSecondaryProduct, txtSecondaryProductCode, pms.G_Con, txtSQty, 0, 1, Nothing, P_SPrdCount, Nothing, "", 0, "", "", "")

    End Sub
    ''' <summary>
    ''' Takes and clears the same shared product name field as the primary box.
    ''' </summary>
    Private Sub txtSecondaryProduct_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtSecondaryProduct.Enter
        '**************************************************************
        '* When Enter in field
        '* all text should be select
        '**************************************************************
        '
        On Error Resume Next
        DateFormatDll.Module1.TextSelect(txtSecondaryProduct)
        If pms.NewProductNameFromMasterCalling <> "" Then
            txtSecondaryProduct.Text = pms.NewProductNameFromMasterCalling
        End If
        pms.NewProductNameFromMasterCalling = ""

    End Sub
    ''' <summary>
    ''' Unlike the primary box, Escape has no handling here; only Ctrl+A and F9 move to dg after the
    ''' name validates.
    ''' </summary>
    Private Sub txtSecondaryProduct_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtSecondaryProduct.KeyDown
        '*************************
        'function=function key press
        '***************************************
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
        If eventArgs.Control And eventArgs.KeyCode = Keys.A Or eventArgs.KeyCode = Keys.F9 Then
            If Sk_Mod_Req_Globalfunction.SK_StrvalidateProd(txtSecondaryProduct, txtSecondaryProductCode, "Pno1", "pname", "Product", pms.G_Con, "PNo") = True Then
                dg.Focus()
                dg.Row = 1
                dg.Col = 0
                dg.CellBackColor = Color.Yellow
            End If
        End If
    End Sub
    ''' <summary>
    ''' Upper-cases a–z, then on Enter shows the selection for a blank or unmatched name, or passes
    ''' the key to KeyF.
    ''' </summary>
    Private Sub txtSecondaryProduct_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtSecondaryProduct.KeyPress
        '*************************
        'function=function key press
        '***************************************
        On Error Resume Next
        'all text should be captials
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            'a-z, all small
            eventArgs.KeyChar = UCase(eventArgs.KeyChar)
        End If

        If Asc(eventArgs.KeyChar) = 13 Then
            Dim III As Boolean = txtSecondaryProduct.Text.Trim = ""
            If Not Sk_Mod_Req_Globalfunction.SK_StrvalidateProd(txtSecondaryProduct, txtSecondaryProductCode, "Pno1", "pname", "Product", pms.G_Con, "PNo") Or III Then
                Sk_ModSelection.Sk_ProdSelectionWindowUnv_Optional(P_SProdForm, txtSecondaryProduct, txtSecondaryProductCode, pms.G_Con, txtSQty, 0, 1, Nothing, P_PrdCount, Nothing, "", 0, "", "", "")
            Else
                DateFormatDll.Module1.KeyF(eventArgs)
            End If
        End If

    End Sub
    ''' <summary>
    ''' Keeps focus in the secondary box while SK_StrvalidateProd returns False for its contents.
    ''' </summary>
    Private Sub txtSecondaryProduct_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtSecondaryProduct.Validating
        '*************************
        'function=validate product
        '***************************************
        On Error Resume Next
        Dim Cancel As Boolean = eventArgs.Cancel
        '
        If Sk_Mod_Req_Globalfunction.SK_StrvalidateProd(txtSecondaryProduct, txtSecondaryProductCode, "Pno1", "pname", "Product", pms.G_Con, "PNo") = False Then
            Cancel = True
        End If
        '
        eventArgs.Cancel = Cancel

    End Sub
    ''' <summary>
    ''' Clears dg and rebuilds it as six columns with one heading row and no data rows. asClearObj
    ''' calls this to empty the list, so any rows on screen are lost.
    ''' </summary>
    Public Sub Sk_GetPartyProdRateDetailGrid()
        '*************************
        'function-set up grid columns
        '***************************************
        On Error Resume Next
        Dim Cnt As Integer
        '
        With dg
            .Clear()
            ' Rows is raised to 2 before FixedRows is set because the fixed-row count must stay
            ' below the row count; it then drops back to 1, leaving only the heading.
            .Rows = 2
            .Cols = 6
            .FixedRows = 1
            .FixedCols = 0
            .Rows = .Rows - 1
            ' Cell colours apply to the current cell, so Row and Col are moved across each heading
            ' cell in turn before it is painted.
            For Cnt = 0 To .Cols - 1
                .Row = 0
                .Col = Cnt
                .CellBackColor = .BackColorFixed
                .CellForeColor = .ForeColorFixed
            Next Cnt

            ' Columns 0–3 are shown to the user; columns 4 and 5 hold the product codes that the
            ' save reads with Val.
            .TextMatrix(0, 0) = "Primary Product"
            .ColWidth(0) = 4000
            .ColAlignment(0) = MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignLeftCenter
            .ColAlignmentFixed(0) = MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignLeftCenter


            .TextMatrix(0, 1) = "Primary Qty"
            .ColWidth(1) = 1750
            .ColAlignment(1) = MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignRightCenter
            .ColAlignmentFixed(1) = MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignLeftCenter

            .TextMatrix(0, 2) = "Secondary Product"
            .ColWidth(2) = 4200
            .ColAlignment(2) = MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignLeftCenter
            .ColAlignmentFixed(2) = MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignLeftCenter

            .TextMatrix(0, 3) = "Secondary Qty"
            .ColWidth(3) = 1750
            .ColAlignment(3) = MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignRightCenter
            .ColAlignmentFixed(3) = MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignLeftCenter

            ' Code columns are written by asAddDataInGridONClick and asReadData and never typed
            ' into directly.
            .TextMatrix(0, 4) = "PrimaryPrdCode"
            .ColWidth(4) = 1800
            .ColAlignment(4) = MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignRightCenter
            .ColAlignmentFixed(4) = MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignLeftCenter

            .TextMatrix(0, 5) = "SecondaryPrdCode"
            .ColWidth(5) = 2400
            .ColAlignment(5) = MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignRightCenter
            .ColAlignmentFixed(5) = MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignLeftCenter


        End With
        '
        Cnt = Nothing
    End Sub
    Private Sub txtSQty_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtSQty.Enter
        On Error Resume Next
        DateFormatDll.Module1.TextSelect(txtSQty)
    End Sub

    Private Sub txtSQty_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtSQty.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)

    End Sub
    Private Sub txtToDAte_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtToDAte.KeyPress
        '*************************
        'function-check function key focus
        '***************************************
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
    Private Sub txtToTime_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtToTime.KeyPress
        '*************************
        'function-check function key focus
        '***************************************
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)

    End Sub
    ''' <summary>
    ''' Returns True when the name is blank or absent from the chosen column, and False on the first
    ''' exact match. Ind 1 checks the primary name against column 0; any other value checks the
    ''' secondary name against column 2. Example: "SOAP" already in row 3, column 0, returns False.
    ''' A row being edited was removed by dg_DblClick, so it cannot match itself.
    ''' </summary>
    Private Function asCheckDuplicateItemINGrid(ByRef Ind As Int16) As Boolean
        '*************************
        'function=CheckDuplicate Item in grid
        '***************************************
        On Error Resume Next
        Dim asI As Integer
        Dim ItemName As String = String.Empty, ItemInd As Integer

        If Ind = 1 Then
            ItemName = txtPrimaryProduct.Text
            ItemInd = 0
        Else
            ItemName = txtSecondaryProduct.Text
            ItemInd = 2
        End If
        If ItemName = "" Then
            asCheckDuplicateItemINGrid = True
        Else
            ' Starts at row 1 so the heading text is never compared.
            For asI = 1 To dg.Rows - 1
                If ItemName = dg.TextMatrix(asI, ItemInd) Then
                    asCheckDuplicateItemINGrid = False
                    Exit Function
                End If
            Next asI

            asCheckDuplicateItemINGrid = True
            ItemInd = 0
            asI = 0
            ItemName = vbNullString
        End If

    End Function
    ''' <summary>
    ''' Appends one row at the bottom of dg from the six boxes, clears the boxes and recounts. It
    ''' relies on btnOK_Click having run its checks first.
    ''' </summary>
    Private Sub asAddDataInGridONClick()
        '*************************
        'function-Add data in grid when click ok
        '***************************************
        On Error Resume Next
        Dim mRowIndex As Integer

        dg.Rows = dg.Rows + 1
        mRowIndex = dg.Rows - 1

        dg.TextMatrix(mRowIndex, 0) = txtPrimaryProduct.Text
        dg.TextMatrix(mRowIndex, 1) = txtPQty.Text
        dg.TextMatrix(mRowIndex, 2) = txtSecondaryProduct.Text
        dg.TextMatrix(mRowIndex, 3) = txtSQty.Text

        ' Val turns an empty or non-numeric code into 0, so "" is stored as "0" and "12" as "12".
        dg.TextMatrix(mRowIndex, 4) = CStr(Val(txtPrimaryProductCode.Text))
        dg.TextMatrix(mRowIndex, 5) = CStr(Val(txtSecondaryProductCode.Text))

        ' Both codes are set to "0" explicitly rather than left to the TextChanged handlers, which
        ' fire only when the name actually changes.
        txtPrimaryProduct.Text = ""
        txtPrimaryProductCode.Text = "0"
        txtSecondaryProduct.Text = ""
        txtSecondaryProductCode.Text = "0"
        txtPQty.Text = ""
        txtSQty.Text = ""

        asCalItems()

        mRowIndex = 0
    End Sub
    ''' <summary>
    ''' Counts rows with a non-blank primary name and, separately, rows with a non-blank secondary
    ''' name. Example: rows (A, –), (B, X), (–, Y) give 2 primary and 2 secondary. The primary count
    ''' gates btnAccept_Click.
    ''' </summary>
    Private Sub asCalItems()
        '*************************
        'function-Cal items
        '***************************************
        On Error Resume Next
        Dim i As Integer
        Dim asPItems As Integer, asSItems As Integer  'use to calulate total items in master

        For i = 1 To dg.Rows - 1
            If dg.TextMatrix(i, 0).Trim <> "" Then
                asPItems = asPItems + 1
            End If
            If dg.TextMatrix(i, 2).Trim <> "" Then
                asSItems = asSItems + 1
            End If
        Next
        lblPrimaryItemCount.Text = CStr(asPItems)
        lblSecondaryItemCount.Text = CStr(asSItems)
        '
        asPItems = 0
        i = 0
        asSItems = 0
    End Sub
    ''' <summary>
    ''' Checks plan name, date order and time order, then writes the header, deletes the plan's
    ''' detail rows and inserts one row per filled primary or secondary name. It then logs the
    ''' action and, after an insert, clears the form for the next number. AED is 1 for Accept and 2
    ''' for Modify and selects the log text.
    ''' </summary>
    Private Sub asSaveUpdateData()
        '*************************
        'function-save or update plan
        '*************************
        On Error Resume Next
        Dim ss As String = String.Empty
        Dim AED As Integer = CInt(IIf(btnAccept.Text = "&Accept", 1, 2))
        Dim SSFdt As String = String.Empty
        Dim SSTDt As String = String.Empty
        Dim SSFtime As String = String.Empty
        Dim SSTTime As String = String.Empty
        Dim NULLDT As String = String.Empty
        Dim TmpStr As String = String.Empty
        ' Only an exactly empty plan name is rejected; a name of spaces passes.
        If txtPlanName.Text = "" Then
            MsgBox("Please Enter Plan Name !!!")
            txtPlanName.Focus()
            Exit Sub
        End If
        '
        If Replace(Trim(txtFromDate.Text), " ", "") = "//" Then
            SSFdt = "Null"
        Else
            SSFdt = "#" & Format(CDate(txtFromDate.Text), "MM/dd/yyyy") & "#"
        End If
        If Replace(Trim(txtToDAte.Text), " ", "") = "//" Then
            SSTDt = "Null"
        Else
            SSTDt = "#" & Format(CDate(txtToDAte.Text), "MM/dd/yyyy") & "#"
        End If
        Dim SSFDateKey As String = SSFdt
        Dim SSTDateKey As String = SSTDt
        ' The comparison keys are written year first so that text comparison follows calendar
        ' order. Example: from 05/03/2024 and to 20/02/2024 give "#2024/03/05#" > "#2024/02/20#",
        ' and the save stops.
        If SSFdt <> "Null" Then SSFDateKey = "#" & Format(CDate(txtFromDate.Text), "yyyy/MM/dd") & "#"
        If SSTDt <> "Null" Then SSTDateKey = "#" & Format(CDate(txtToDAte.Text), "yyyy/MM/dd") & "#"
        If SSFDateKey > SSTDateKey Then
            MsgBox("ToDate Grater then FromDate Not Allowed !!!")
            txtFromDate.Focus()
            Exit Sub
        End If
        ' The empty time mask "  :     " reduces to ":" and is stored as Null. Otherwise the box
        ' text is wrapped in # as typed.
        If Replace(Trim(txtFromTime.Text), " ", "") = ":" Then
            SSFtime = "Null"
        Else
            SSFtime = "#" & txtFromTime.Text & "#"
        End If

        If Replace(Trim(txtToTime.Text), " ", "") = ":" Then
            SSTTime = "Null"
        Else
            SSTTime = "#" & txtToTime.Text & "#"
        End If
        Dim SSFTimeKey As String = SSFtime
        Dim SSTTimeKey As String = SSTTime
        ' Keys use 24-hour HH:mm so AM and PM order correctly. Example: from "02:30 PM" and to
        ' "11:00 AM" give "#14:30#" > "#11:00#", and the save stops.
        If SSFtime <> "Null" Then SSFTimeKey = "#" & Format(CDate(txtFromTime.Text), "HH:mm") & "#"
        If SSTTime <> "Null" Then SSTTimeKey = "#" & Format(CDate(txtToTime.Text), "HH:mm") & "#"
        If SSFTimeKey > SSTTimeKey Then
            MsgBox("To Time Grater Then From Time Not Allowed !!!")
            txtFromTime.Focus()
            Exit Sub
        End If

        Dim Tmpbln As Short

        ' CheckState becomes 0 when unchecked, 1 when checked and 2 when indeterminate. asReadData
        ' casts the stored value back to a CheckState.
        Tmpbln = CType(cbActive.CheckState, Short)


        ' The caption decides insert or update. asReadData sets "&Modify" when the plan number
        ' already exists.
        If btnAccept.Text = "&Accept" Then
            ' Single quotes in the plan name and day text are doubled so they stay inside the
            ' quoted SQL literals. Numeric fields go through Val, so non-numeric text becomes 0.
            ss = "Insert into combodiscount (plancode,planname,partycode,fromdate,todate,fromtime,totime,isactive,dayname)values(" & Val(txtPlanNo.Text) & ",'" & Replace(txtPlanName.Text, "'", "''") & "'," & Val(txtPartyCode.Text) & "," & SSFdt & "," & SSTDt & "," & SSFtime & "," & SSTTime & "," & Tmpbln & ",'" & Replace(txtDay.Text, "'", "''") & "')"
        Else
            ss = "Update combodiscount set planname='" & Replace(txtPlanName.Text, "'", "''") & "',partycode =" & Val(txtPartyCode.Text) & ",fromdate=" & SSFdt & ",todate=" & SSTDt & _
            ",fromtime=" & SSFtime & ",totime=" & SSTTime & ",isactive=" & Tmpbln & ",dayname='" & Replace(txtDay.Text, "'", "''") & "' where plancode=" & Val(txtPlanNo.Text)
        End If
        '
        pms.G_Con.Execute(ss)
        ' All detail rows for the plan are removed and rewritten on every save, so the table ends
        ' up matching dg exactly. On a first insert there is nothing to delete.
        ss = "delete * from combodiscountdetail where plancode=" & Val(txtPlanNo.Text)
        '
        pms.G_Con.Execute(ss)


        Dim i As Integer
        ' Primary rows are written with prdtype 1 from columns 4 and 1; the second loop writes
        ' secondary rows with prdtype 2 from columns 5 and 3. Only the type is stored, not the row
        ' a pair shared, so asReadData rebuilds the pairing from row 1 down. Example: (A, –) and
        ' (–, Y) reload as a single row (A, Y).
        For i = 1 To dg.Rows - 1
            If dg.TextMatrix(i, 0).Trim <> "" Then
                ss = "Insert into combodiscountdetail (plancode,pno1,qty,prdtype)values(" & Val(txtPlanNo.Text) & "," & Val(dg.TextMatrix(i, 4)) & "," & Val(dg.TextMatrix(i, 1)) & ",1)"
                pms.G_Con.Execute(ss)
            End If
        Next


        For i = 1 To dg.Rows - 1
            If dg.TextMatrix(i, 2).Trim <> "" Then
                ss = "Insert into combodiscountdetail (plancode,pno1,qty,prdtype)values(" & Val(txtPlanNo.Text) & "," & Val(dg.TextMatrix(i, 5)) & "," & Val(dg.TextMatrix(i, 3)) & ",2)"
                pms.G_Con.Execute(ss)
            End If
        Next
        '

        PmsUtl.WriteUserlog(IIf(AED = 1, "Combo Discount Entry", "Combo Discount Edit"), txtPlanNo.Text.Trim, "MASTERCREATION", "", "", "", "", "", Nothing, AED, 0)


        ' After an insert, everything except the plan number is cleared and the next number is
        ' written. The handler is then called explicitly because assigning Text raises TextChanged
        ' only when the value differs.
        If btnAccept.Text = "&Accept" Then
            asClearObj(1)
            txtPlanNo.Text = CStr(Sk_Mod_Req_Globalfunction.SK_NewMultiIntSNo("plancode", "combodiscount", pms.G_Con, Nothing, ""))
            txtPlanNo_TextChanged(txtPlanNo, New System.EventArgs())
        End If
        txtPlanNo.Focus()

        '
        ss = vbNullString
        SSFdt = vbNullString
        SSTDt = vbNullString
        SSFtime = vbNullString
        SSTTime = vbNullString
        NULLDT = vbNullString
        TmpStr = vbNullString

        Tmpbln = 0
        AED = 0
        i = 0

    End Sub
    ''' <summary>
    ''' tp 0 also clears the plan number; asReadData and the save pass 1 to keep it. The date and
    ''' time masks are restored to the forms the save reads as Null, the caption returns to
    ''' "&amp;Accept" and dg is emptied. Codes are set to "", which Val reads as 0 just like "0".
    ''' </summary>
    Private Sub asClearObj(Optional ByRef tp As Int16 = 0)
        '*************************
        'function- clear obj
        '***************************************
        On Error Resume Next
        txtPlanName.Text = ""
        If tp = 0 Then txtPlanNo.Text = ""
        '
        txtFromDate.Text = "  /  /    "
        txtToDAte.Text = "  /  /    "
        txtFromTime.Text = "  :     "
        txtToTime.Text = "  :     "
        cbActive.CheckState = System.Windows.Forms.CheckState.Unchecked
        txtPartyCode.Text = ""

        txtPartyName.Text = ""
        txtDay.Text = ""

        txtPrimaryProduct.Text = ""
        txtPrimaryProductCode.Text = ""
        txtPQty.Text = ""
        txtSecondaryProduct.Text = ""
        txtSecondaryProductCode.Text = ""
        txtSQty.Text = ""

        btnAccept.Text = "&Accept"
        Sk_GetPartyProdRateDetailGrid()
    End Sub
    ''' <summary>
    ''' Returns the highest plancode plus 1, or 1 when no positive maximum is found. Example: a
    ''' maximum of 7 returns 8. A static cursor is opened so RecordCount holds a real count.
    ''' </summary>
    Private Function asReturnIndexForPlan() As Integer
        '*************************
        'function-return index vr max
        '***************************************
        Dim Sql As String = String.Empty
        Dim rs As New ADODB.Recordset
        '
        Sql = "Select max(plancode) as tot from combodiscount"

        rs.Open(Sql, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
        Dim Ind As Integer = 1
        If rs.RecordCount > 0 Then
            If rs.Fields("tot").Value > 0 Then
                Ind = rs.Fields("tot").Value + 1
            End If
        End If

        If Not rs Is Nothing Then
            rs.Close()
        End If
        asReturnIndexForPlan = Ind
        '
        Sql = vbNullString
        rs = Nothing
    End Function
    ''' <summary>
    ''' Clears the form while keeping the number, then reads the header joined to the party name. If
    ''' a header exists, it fills the boxes and sets the caption to "&amp;Modify". Primary detail
    ''' rows are then appended to dg, and secondary rows are written into column 2 onward from row 1
    ''' down.
    ''' </summary>
    Private Sub asReadData()
        '*************************
        'function-read plan
        '***************************************
        On Error Resume Next
        Dim SSQL As String
        Dim rsTrans As ADODB.Recordset
        Dim PrimaryProductRows As Int16
        Dim LineInd As Integer
        Dim SecondaryProductRows As Integer

        asClearObj(1)
        '
        SSQL = String.Empty
        SSQL = "Select a.*,b.pname from combodiscount a left join party b on a.partycode=b.pcode where a.plancode=" & Val(txtPlanNo.Text)
        rsTrans = New ADODB.Recordset
        rsTrans.Open(SSQL, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
        'Open The Master File

        If rsTrans.RecordCount > 0 Then
            'display header of the form
            If IsDBNull(rsTrans.Fields("planname").Value) Then txtPlanName.Text = "" Else txtPlanName.Text = rsTrans.Fields("planname").Value


            ' Dates are shown as dd/MM/yyyy, the same text form the GotFocus handlers write; a
            ' Null shows the empty mask, which the save turns back into Null.
            If Not IsDBNull(rsTrans.Fields("fromdate").Value) Then txtFromDate.Text = Format(CDate(rsTrans.Fields("fromdate").Value), "dd/MM/yyyy") Else txtFromDate.Text = "  /  /    "
            '
            If Not IsDBNull(rsTrans.Fields("todate").Value) Then txtToDAte.Text = Format(CDate(rsTrans.Fields("todate").Value), "dd/MM/yyyy") Else txtToDAte.Text = "  /  /    "
            '
            If Not IsDBNull(rsTrans.Fields("fromtime").Value) Then txtFromTime.Text = Format(rsTrans.Fields("fromtime").Value, "hh:mm tt") Else txtFromTime.Text = "  :     "
            '
            If Not IsDBNull(rsTrans.Fields("Totime").Value) Then txtToTime.Text = Format(rsTrans.Fields("TOtime").Value, "hh:mm tt") Else txtToTime.Text = "  :     "
            '
            If Not IsDBNull(rsTrans.Fields("isactive").Value) Then cbActive.CheckState = CType(rsTrans.Fields("isactive").Value, System.Windows.Forms.CheckState) Else cbActive.CheckState = System.Windows.Forms.CheckState.Unchecked

            If Not IsDBNull(rsTrans.Fields("pname").Value) Then txtPartyName.Text = rsTrans.Fields("pname").Value Else txtPartyName.Text = ""

            If Not IsDBNull(rsTrans.Fields("partycode").Value) Then txtPartyCode.Text = rsTrans.Fields("partycode").Value Else txtPartyCode.Text = CStr(0)
            If Not IsDBNull(rsTrans.Fields("dayname").Value) Then txtDay.Text = rsTrans.Fields("dayname").Value Else txtDay.Text = ""
            ' This caption change makes the next save an update and stops the date and time boxes
            ' pre-filling on focus.
            btnAccept.Text = "&Modify"
        End If

        If Not rsTrans Is Nothing Then rsTrans.Close()


        SSQL = "SELECT combodiscountdetail.plancode, combodiscountdetail.pno1, product.pname,  combodiscountdetail.qty, combodiscountdetail.prdtype " & _
                         " FROM combodiscountdetail LEFT JOIN product ON combodiscountdetail.pno1 = product.pno1 " & _
                         " where combodiscountdetail.plancode=" & Val(txtPlanNo.Text) & " and combodiscountdetail.prdtype=1"

        rsTrans = New ADODB.Recordset
        rsTrans.Open(SSQL, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
        '
        PrimaryProductRows = CType(rsTrans.RecordCount, Int16)

        If rsTrans.RecordCount > 0 Then
            'Filling Grid Data 
            While Not rsTrans.EOF
                dg.Rows = dg.Rows + 1
                LineInd = dg.Rows - 1
                If Not IsDBNull(rsTrans.Fields("pname").Value) Then
                    dg.TextMatrix(LineInd, 0) = rsTrans.Fields("pname").Value
                Else
                    dg.TextMatrix(LineInd, 0) = ""
                End If

                If Not IsDBNull(rsTrans.Fields("qty").Value) Then
                    dg.TextMatrix(LineInd, 1) = rsTrans.Fields("qty").Value
                Else
                    dg.TextMatrix(LineInd, 1) = CStr(0)
                End If

                If Not IsDBNull(rsTrans.Fields("pno1").Value) Then
                    dg.TextMatrix(LineInd, 4) = CStr(rsTrans.Fields("pno1").Value)
                Else
                    dg.TextMatrix(LineInd, 4) = ""
                End If

                rsTrans.MoveNext()

            End While

        End If

        If Not rsTrans Is Nothing Then rsTrans.Close()

        SSQL = "SELECT combodiscountdetail.plancode, combodiscountdetail.pno1, product.pname,  combodiscountdetail.qty, combodiscountdetail.prdtype " & _
                    " FROM combodiscountdetail LEFT JOIN product ON combodiscountdetail.pno1 = product.pno1 " & _
                    " where combodiscountdetail.plancode=" & Val(txtPlanNo.Text) & " and combodiscountdetail.prdtype=2"

        rsTrans = New ADODB.Recordset
        rsTrans.Open(SSQL, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)

        SecondaryProductRows = rsTrans.RecordCount

        ' dg holds the heading plus one row per primary record. Extra rows are added only when
        ' secondaries outnumber primaries. Example: 2 primary and 3 secondary take Rows from 3 to
        ' 4.
        If SecondaryProductRows > PrimaryProductRows Then
            dg.Rows = dg.Rows + (SecondaryProductRows - PrimaryProductRows)
        End If

        If rsTrans.RecordCount > 0 Then
            'Filling Grid Data 
            LineInd = 1

            ' LineInd starts at 1 and moves down one row per secondary record, filling columns 2,
            ' 3 and 5 beside whichever primary rows already sit there.
            While Not rsTrans.EOF

                If Not IsDBNull(rsTrans.Fields("pname").Value) Then
                    dg.TextMatrix(LineInd, 2) = rsTrans.Fields("pname").Value
                Else
                    dg.TextMatrix(LineInd, 2) = ""
                End If

                If Not IsDBNull(rsTrans.Fields("qty").Value) Then
                    dg.TextMatrix(LineInd, 3) = rsTrans.Fields("qty").Value
                Else
                    dg.TextMatrix(LineInd, 3) = CStr(0)
                End If

                If Not IsDBNull(rsTrans.Fields("pno1").Value) Then
                    dg.TextMatrix(LineInd, 5) = CStr(rsTrans.Fields("pno1").Value)
                Else
                    dg.TextMatrix(LineInd, 5) = ""
                End If

                rsTrans.MoveNext()
                LineInd = LineInd + 1

            End While

        End If

        If Not rsTrans Is Nothing Then rsTrans.Close()

        ' Counts are recomputed from dg, which sets lblPrimaryItemCount for btnAccept_Click's
        ' check.
        asCalItems()

        SSQL = vbNullString
        LineInd = 0
        SecondaryProductRows = 0
        PrimaryProductRows = 0
        rsTrans = Nothing

    End Sub
    ''' <summary>
    ''' Command3, Command2, Command8, btnReject, btnAccept and btnOK each turn red while focused and
    ''' lime when focus leaves, marking the focused button.
    ''' </summary>
    Private Sub Command3_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command3.Enter
        '*************************
        'function-set color when enter cmd 
        '***************************************
        On Error Resume Next

        Command3.BackColor = System.Drawing.Color.Red

    End Sub
    Private Sub Command3_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command3.Leave
        '*************************
        'function-set color when leave cmd
        '***************************************
        On Error Resume Next
        Command3.BackColor = System.Drawing.Color.Lime

    End Sub
    Private Sub Command2_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command2.Enter
        '*************************
        'function-set color when enter cmd
        '***************************************
        On Error Resume Next


        Command2.BackColor = System.Drawing.Color.Red

    End Sub
    Private Sub Command2_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command2.Leave
        '*************************
        'function-set color when leave cmd
        '***************************************
        On Error Resume Next

        Command2.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Command8_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command8.Enter
        '*************************
        'function-set color when enter cmd
        '***************************************
        On Error Resume Next

        Command8.BackColor = System.Drawing.Color.Red

    End Sub

    Private Sub Command8_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command8.Leave
        '*************************
        'function-set color when leave cmd
        '***************************************
        On Error Resume Next

        Command8.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub btnReject_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReject.Enter
        '*************************
        'function-set color when enter cmd
        '***************************************
        On Error Resume Next

        btnReject.BackColor = System.Drawing.Color.Red

    End Sub

    Private Sub btnReject_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReject.Leave
        '*************************
        'function-set color when leave cmd
        '***************************************
        On Error Resume Next

        btnReject.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub btnAccept_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAccept.Enter
        '*************************
        'function-set color when enter cmd
        '***************************************
        On Error Resume Next

        btnAccept.BackColor = System.Drawing.Color.Red

    End Sub

    Private Sub btnAccept_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAccept.Leave
        '*************************
        'function-set color when leave cmd
        '***************************************
        On Error Resume Next

        btnAccept.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub btnOK_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Enter
        '*************************
        'function-set color when enter cmd
        '***************************************
        On Error Resume Next

        btnOK.BackColor = System.Drawing.Color.Red

    End Sub

    Private Sub btnOK_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Leave
        '*************************
        'function-set color when leave cmd
        '***************************************
        On Error Resume Next

        btnOK.BackColor = System.Drawing.Color.Lime
    End Sub
    ''' <summary>
    ''' Sets pms.ProductCre to 1 and points pms.globalPrdCtr at the primary box, then runs the main
    ''' form's product-entry menu handler. This form reads pms.NewProductNameFromMasterCalling the
    ''' next time a product box gains focus.
    ''' </summary>
    Private Sub Command8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command8.Click
        '*************************
        'function-open form
        '***************************************
        On Error Resume Next
        pms.ProductCre = 1
        pms.globalPrdCtr = txtPrimaryProduct
        pms.MDIForm1.mnuprdent_Click(Nothing, New System.EventArgs())
    End Sub
    ''' <summary>
    ''' Same as Command8_Click but points pms.globalPrdCtr at the secondary product box.
    ''' </summary>
    Private Sub Command2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command2.Click
        '*************************
        'function-open form
        '***************************************
        On Error Resume Next
        pms.ProductCre = 1
        pms.globalPrdCtr = txtSecondaryProduct
        pms.MDIForm1.mnuprdent_Click(Nothing, New System.EventArgs())
    End Sub
    ''' <summary>
    ''' Has no On Error Resume Next, so an exception here is not passed over. After the party-entry
    ''' menu handler runs, Form16's Text3 is set, and focus returns to the party box when
    ''' pms.PartyCre is 0.
    ''' </summary>
    Private Sub Command3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command3.Click
        '*************************
        'function-open form
        '***************************************
        pms.MDIForm1.mnupartyent_Click(Nothing, New System.EventArgs())
        My.Forms.Form16.Text3.Text = "PARTY(Sundry Deb) 1"
        If pms.PartyCre = 0 Then
            txtPartyName.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Escape on either action button sends focus back to the plan number box.
    ''' </summary>
    Private Sub btnReject_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles btnReject.KeyDown
        '*************************
        'function-keydown function key
        '***************************************
        On Error Resume Next

        If e.KeyCode = Keys.Escape Then
            txtPlanNo.Focus()
        End If

    End Sub
    Private Sub btnAccept_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles btnAccept.KeyDown
        '*************************
        'function-keydown function key
        '***************************************
        On Error Resume Next

        If e.KeyCode = Keys.Escape Then
            txtPlanNo.Focus()
        End If


    End Sub
    ''' <summary>
    ''' Escape leaves dg for btnAccept when a data row is current and for btnReject otherwise.
    ''' Ctrl+A or F9 returns to the primary box. Other keys build a search text in lbldgSearch,
    ''' which is passed with dg, the current column and Label22 to
    ''' SK_ResetgridtextMultiColWnd_ListGrid.
    ''' </summary>
    Private Sub dg_KeyDownEvent(ByVal sender As Object, ByVal e As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyDownEvent) Handles dg.KeyDownEvent
        '*************************
        'function-keydown function key
        '***************************************
        On Error Resume Next
        If e.keyCode = Keys.Escape Then
            If dg.Row > 0 Then

                btnAccept.Focus()
            Else
                btnReject.Focus()


            End If
        End If

        ' shift is a bit mask where 2 means Ctrl and 0 means no modifier, so this matches Ctrl+A
        ' or a plain F9.
        If ((e.shift = 2 And e.keyCode = Keys.A) Or (e.shift = 0 And e.keyCode = Keys.F9)) Then
            txtPrimaryProduct.Focus()
        End If

        Select Case e.keyCode
            ' Enter, Tab and Escape are listed so they do not fall into Case Else and get added to
            ' the search text.
            Case Keys.Enter

            Case Keys.Tab

            Case Keys.Escape

            Case Keys.Back

                Dim strcons As String
                Dim strConLen As Integer
                Dim StrConLenMin As Integer

                strcons = lbldgSearch.Text.Trim
                strConLen = strcons.Length

                ' Backspace drops the last character, e.g. "SOA" becomes "SO"; on an empty label
                ' it leaves it empty.
                If strConLen > 0 Then
                    StrConLenMin = strConLen - 1
                    lbldgSearch.Text = Mid(lbldgSearch.Text.Trim, 1, StrConLenMin).ToUpper
                End If

                If lbldgSearch.Text.Trim = "" Then
                    lbldgSearch.Text = ""
                End If

                Dim CurCol As Integer = dg.Col
                Sk_ModSelection.SK_ResetgridtextMultiColWnd_ListGrid(dg, lbldgSearch, dg.Col, Label22)
                lbldgSearch.Tag = lbldgSearch.Text


            Case Else

                ' The key code is turned into a character and upper-cased, so typing S then O
                ' gives "SO".
                lbldgSearch.Text = lbldgSearch.Text & Chr(e.keyCode)

                lbldgSearch.Text = lbldgSearch.Text.ToUpper

                If lbldgSearch.Text.Trim = "" Then
                    lbldgSearch.Text = ""
                End If

                Sk_ModSelection.SK_ResetgridtextMultiColWnd_ListGrid(dg, lbldgSearch, dg.Col, Label22)


        End Select


    End Sub
    ''' <summary>
    ''' When the caption is not "&amp;Modify", each visit to the box replaces its text with today's
    ''' date in dd/MM/yyyy form, the form the save parses.
    ''' </summary>
    Private Sub txtFromDate_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFromDate.GotFocus
        '*************************
        'function=() text selection 
        '***************************************
        On Error Resume Next
        DateFormatDll.Module1.TextSelect(txtFromDate)
        If btnAccept.Text <> "&Modify" Then
            txtFromDate.Text = Format(Now, "dd/MM/yyyy")
        End If
    End Sub
    ''' <summary>
    ''' Same pre-fill as the from-date box: today's date unless the plan was read as existing.
    ''' </summary>
    Private Sub txtToDAte_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtToDAte.GotFocus
        '*************************
        'function=() text selection
        '***************************************
        On Error Resume Next
        DateFormatDll.Module1.TextSelect(txtToDAte)
        If btnAccept.Text <> "&Modify" Then
            txtToDAte.Text = Format(Now, "dd/MM/yyyy")
        End If
    End Sub
    ''' <summary>
    ''' Pre-fills the current time as hh:mm tt, e.g. "02:30 PM", unless the caption is
    ''' "&amp;Modify".
    ''' </summary>
    Private Sub txtFromTime_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFromTime.GotFocus
        '*************************
        'function=() text selection
        '***************************************
        On Error Resume Next
        DateFormatDll.Module1.TextSelect(txtFromTime)
        If btnAccept.Text <> "&Modify" Then
            txtFromTime.Text = Format(Now, "hh:mm tt")
        End If
    End Sub
    ''' <summary>
    ''' Same pre-fill as the from-time box.
    ''' </summary>
    Private Sub txtToTime_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtToTime.GotFocus
        '*************************
        'function=() text selection
        '***************************************
        On Error Resume Next
        DateFormatDll.Module1.TextSelect(txtToTime)
        If btnAccept.Text <> "&Modify" Then
            txtToTime.Text = Format(Now, "hh:mm tt")
        End If
    End Sub
    ''' <summary>
    ''' Repeats the SK_CheckMultiStrSnoDAO call from txtPlanNo_TextChanged, with the same arguments
    ''' and pms.Db, when the form closes.
    ''' </summary>
    Private Sub asFrmComboDiscount_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        On Error Resume Next

        Sk_ModGlobalForDAO.SK_CheckMultiStrSnoDAO(txtPlanNo, txtPnoTemp, "plancode", "", "combodiscount", pms.Db, "")
    End Sub
    ''' <summary>
    ''' Undoes the yellow highlight set by the KeyDown handlers on the cell that was current.
    ''' </summary>
    Private Sub dg_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles dg.LostFocus
        On Error Resume Next
        dg.CellBackColor = Color.White
    End Sub
    ''' <summary>
    ''' Alt+R or Alt+F3 runs the same confirmation as clicking Reject. Keys pressed inside child
    ''' controls reach this handler only if the form's KeyPreview is on.
    ''' </summary>
    Private Sub asFrmComboDiscount_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        '*************************
        'function-keydown function key
        '***************************************
        On Error Resume Next

        If (e.Alt = True And (e.KeyCode = Keys.R Or e.KeyCode = Keys.F3)) Then
            btnReject_Click(btnReject, New System.EventArgs())
        Else

        End If

    End Sub
End Class
